' A WPF user control that draws the curves of a PlotterViewModel as DynamicDataDisplay line graphs
' and lets the view model drive it through IPlotterView. When the DataContext changes, it saves
' the viewport of the old view model and unsubscribes from it. It then attaches to the new view
' model, subscribes to its Curves collection and rebuilds every line graph. Graph removal and
' addition are queued with BeginInvoke on the plotter's dispatcher, so they run in the order they
' were requested. Mouse moves turn the cursor position into data coordinates for the tracker, and
' the hot and cold stream lists can be dragged around by changing their margins.
#Region "Imports"

Imports System.IO
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports System.ComponentModel
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports Microsoft.Research.DynamicDataDisplay
Imports Microsoft.Research.DynamicDataDisplay.DataSources
Imports Microsoft.Research.DynamicDataDisplay.Charts
Imports Microsoft.Research.DynamicDataDisplay.Filters
Imports Microsoft.Research.DynamicDataDisplay.Charts.Axes
Imports Microsoft.Research.DynamicDataDisplay.Common
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm.ClientModel

#End Region

Namespace HeatExchange.PinchII.NetworkForm.UI
Partial Public Class Plotter
    Inherits UserControl
    Implements IPlotterView

#Region "Instances Variables"


#End Region

#Region "Properties"

    Private _PlotterVM As PlotterViewModel
    ''' <summary>
    ''' The setter first hides both cursor lines and then shows only the line that matches the
    ''' orientation; Disabled leaves both hidden. An unknown value throws only after the field is
    ''' stored and both lines are hidden.
    ''' </summary>
    Public Property TrackerOrientation As CurvesEnum.TrackerOrientation Implements IPlotterView.TrackerOrientation
        Get
            Return _TrackerOrientation
        End Get
        Set(value As CurvesEnum.TrackerOrientation)
            _TrackerOrientation = value
            CursorGraph.ShowHorizontalLine = False
            CursorGraph.ShowVerticalLine = False
            If _TrackerOrientation = CurvesEnum.TrackerOrientation.Vertical Then
                CursorGraph.ShowVerticalLine = True
            ElseIf _TrackerOrientation = CurvesEnum.TrackerOrientation.Horizontal Then
                CursorGraph.ShowHorizontalLine = True
            ElseIf _TrackerOrientation = CurvesEnum.TrackerOrientation.Disabled Then
                CursorGraph.ShowHorizontalLine = False
                CursorGraph.ShowVerticalLine = False
            Else
                Throw New NotImplementedException("Type d'orientation du curseur invalide.")
            End If
        End Set
    End Property
    Private _TrackerOrientation As CurvesEnum.TrackerOrientation

    ''' <summary>
    ''' Holds the cursor position in data coordinates, which HandleMouseMove writes; the setter
    ''' raises no change notification.
    ''' </summary>
    Public Property TrackerLocation As Point Implements IPlotterView.TrackerLocation
        Get
            Return _TrackerLocation
        End Get
        Set(value As Point)
            _TrackerLocation = value
        End Set
    End Property
    Private _TrackerLocation As Point

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Initializes a new instance of the <see cref="Plotter"/> class.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()

        _CurrentDispatcher = Application.Current.Dispatcher
        plotter.Viewport.ClipToBoundsFactor = 1.01
        Me.SetStyle()
        ' The lambda ignores the event arguments; HandleDataContextChanged reads Me.DataContext
        ' itself.
        AddHandler Me.DataContextChanged, Sub() Me.HandleDataContextChanged()
        Me.SetStyle()
    End Sub
#End Region

    Private _CurrentDispatcher As System.Windows.Threading.Dispatcher

#Region "Private Methods"

    ''' <summary>
    ''' Holds the stream list being dragged, and is Nothing whenever no drag is in progress.
    ''' </summary>
    Private _ActivatedList As ItemsControl = Nothing
    ''' <summary>
    ''' The last mouse position relative to LayoutRoot, used as the reference point for the next
    ''' drag step.
    ''' </summary>
    Private _CursorPosition As Point
    Private _Locker As Object = New Object()
    ''' <summary>
    ''' A pure add (NewItems only) appends one graph per new curve. Any change with OldItems,
    ''' including Replace, rebuilds everything once per old item: removing two curves queues clear,
    ''' add-all, clear, add-all, and because the queue runs in order the result is a single set. A
    ''' Reset, which has neither list, only clears the plotter.
    ''' </summary>
    Private Sub HandleChange(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If CType(e.NewItems, IList) IsNot Nothing AndAlso CType(e.OldItems, IList) Is Nothing Then
            For Each item As ICurve In CType(e.NewItems, IList)

                ' Highlight curves are cast to HighlightCurveViewModel and the rest to
                ' CurveViewModel; an ICurve of any other class throws InvalidCastException.
                If TypeOf (item) Is IHighlightCurve Then
                    Me.addLineGraph(item.DataSource, item.Name, CType(item, HighlightCurveViewModel).CurveColor, CType(item, HighlightCurveViewModel).LineThickness)
                Else
                    Me.addLineGraph(item.DataSource, item.Name, CType(item, CurveViewModel).CurveColor, CType(item, CurveViewModel).LineThickness)
                End If
            Next

        ElseIf CType(e.OldItems, IList) IsNot Nothing Then
            For Each item As ICurve In CType(e.OldItems, IList)
                Me.RemoveAllCurvesFromPlotter()
                Me.AddCurves()
            Next
        Else
            Me.RemoveAllCurvesFromPlotter()
        End If
    End Sub
    Private Sub HandleDataContextChanged()
        ' The action is invoked synchronously right below, so all of this runs on the thread that
        ' raised DataContextChanged.
        Dim currentUI As Action = Sub()

                                      If _PlotterVM IsNot Nothing Then
                                          ' Storing the visible rectangle on the outgoing view
                                          ' model lets a later reattach restore the same zoom.
                                          _PlotterVM.LastVisibleRectangle = plotter.Visible
                                          ' Unsubscribing stops collection changes on the old view
                                          ' model from editing this plotter.
                                          RemoveHandler _PlotterVM.Curves.CollectionChanged, AddressOf HandleChange
                                      End If


                                      _PlotterVM = TryCast(Me.DataContext, PlotterViewModel)
                                      ' A context that is not a PlotterViewModel returns here,
                                      ' leaving the existing line graphs in place.
                                      If _PlotterVM Is Nothing Then Return
                                      _PlotterVM.SetPlotter(Me)
                                      ' Assigning the property to itself runs the view model's
                                      ' setter again, now that SetPlotter has given it this view.
                                      _PlotterVM.SelectedTrackerOrientation = _PlotterVM.SelectedTrackerOrientation

                                      AddHandler _PlotterVM.Curves.CollectionChanged, AddressOf HandleChange

                                      ' The clear is queued before the adds that AddCurves queues,
                                      ' so the old graphs are gone before the new ones appear.
                                      RemoveAllCurvesFromPlotter()
                                      AddCurves()


                                      Dim lastVisibleRect As Rect = _PlotterVM.LastVisibleRectangle
                                      ' Comparing a Rect to Nothing compares it with the default
                                      ' Rect, with zero position and size. A view model that has
                                      ' never stored a rectangle therefore gets a fit-to-view here
                                      ' and a zoom reset below.
                                      If lastVisibleRect = Nothing Then
                                          plotter.Viewport.FitToView()
                                      Else
                                          plotter.Visible = lastVisibleRect

                                      End If


                                      SetColors()
                                      If lastVisibleRect = Nothing Then ResetPlotterZoom()
                                  End Sub
        currentUI.Invoke()
    End Sub
    Private Sub HandleMouseMove(ByVal sender As Object, ByVal e As System.Windows.Input.MouseEventArgs)
        ' The cursor graph's screen position is mapped through the viewport transform into data
        ' space. This needs _PlotterVM to be set, or the next line throws.
        Me.TrackerLocation = plotter.Viewport.Transform.ScreenToData(Me.CursorGraph.Position)
        _PlotterVM.UpdateTrackerInfo()
    End Sub
    Private Sub AddCurves()

        For Each vm As ICurve In _PlotterVM.Curves
            If TypeOf (vm) Is IHighlightCurve Then
                Me.addLineGraph(vm.DataSource, vm.Name, CType(vm, HighlightCurveViewModel).CurveColor, CType(vm, HighlightCurveViewModel).LineThickness)
            Else
                Me.addLineGraph(vm.DataSource, vm.Name, CType(vm, CurveViewModel).CurveColor, CType(vm, CurveViewModel).LineThickness)
            End If
        Next
    End Sub

    Private Sub addLineGraph(ByVal source As IPointDataSource,
                             ByVal name As String,
                             ByVal curveColor As Color,
                             ByVal lineThickness As Double)
        ' Queued on the plotter's dispatcher, so callers on any thread keep their order relative
        ' to the queued clears in RemoveAllCurvesFromPlotter.
        plotter.Dispatcher.BeginInvoke(New Action(Sub()

                                                      Dim lineGraph As New LineGraph(source)
                                                      ' The PenDescription carries the curve name into the
                                                      ' legend entry.
                                                      lineGraph.Description = New PenDescription(name)
                                                      lineGraph.LinePen = New Pen(New SolidColorBrush(curveColor), lineThickness)

                                                      plotter.Children.Add(lineGraph)
                                                  End Sub), New Object() {})
    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Copies the current plotter screenshot to the clipboard.
    ''' </summary>
    Public Sub CopyScreenshotToClipboard() Implements IPlotterView.CopyScreenshotToClipboard
        Dim screenBitmap As RenderTargetBitmap = Me.GetScreenshot()
        System.Windows.Clipboard.Clear()
        System.Windows.Clipboard.SetImage(screenBitmap)
    End Sub

    ''' <summary>
    ''' Gets the screenshot.
    ''' </summary>
    ''' <returns></returns>
    Public Function GetScreenshot() As RenderTargetBitmap Implements IPlotterView.GetScreenshot
        ' Forces layout so ActualWidth and ActualHeight are current before sizing the bitmap.
        Me.UpdateLayout()
        ' A Graphics object for the desktop window supplies the screen DPI. The horizontal value
        ' is used for both axes: at 120 DPI, a 400 by 300 control becomes a 500 by 375 pixel
        ' bitmap.
        Dim currentDisplay As System.Drawing.Graphics = System.Drawing.Graphics.FromHwnd(IntPtr.Zero)
        Dim currentDpiWidth As Double = currentDisplay.DpiX
        currentDisplay.Dispose()
        Dim screenBitmap As New RenderTargetBitmap(CInt(Me.ActualWidth * (currentDpiWidth / 96)),
                                                   CInt(Me.ActualHeight * (currentDpiWidth / 96)),
                                                   currentDpiWidth,
                                                   currentDpiWidth,
                                                   PixelFormats.Pbgra32)
        ' Renders the whole control, including the stream lists, whereas SaveScreenshotToStream
        ' delegates to the chart alone.
        screenBitmap.Render(Me)
        Return screenBitmap
    End Function

    ''' <summary>
    ''' Sets the style.
    ''' </summary>
    Private Sub SetStyle()
        CursorGraph.ShowVerticalLine = True
        CursorGraph.ShowHorizontalLine = False
        ' The built-in legend is kept hidden and is never shown or hidden automatically.
        plotter.Legend.AutoShowAndHide = False
        plotter.LegendVisible = False

        plotter.VerticalAxis = New FakeVerticalNumericAxis()
        plotter.HorizontalAxis = New FakeHorizontalNumericAxis()
    End Sub

    Private Sub SetColors()
        If _PlotterVM IsNot Nothing Then
            ' Maximized mode uses plain white. Otherwise the main grid gets a flat tint and the
            ' central grid a 45-degree gradient from white to that same tint.
            If _PlotterVM.IsMaximized Then
                Dim bg As New SolidColorBrush(Colors.White)
                plotter.MainGrid.Background = bg
                plotter.CentralGrid.Background = bg
            Else
                Dim bg As New SolidColorBrush(Color.FromRgb(&HEC, &HEF, &HF5))
                plotter.MainGrid.Background = bg
                Dim backgroundMain As New LinearGradientBrush(Color.FromRgb(&HFF, &HFF, &HFF), Color.FromRgb(&HEC, &HEF, &HF5), 45)
                plotter.CentralGrid.Background = backgroundMain
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes all curves from plotter.
    ''' </summary>
    Private Sub RemoveAllCurvesFromPlotter()

        Dim currentUI As Action = Sub()

                                      ' Line graphs are gathered into a separate list first,
                                      ' because removing from Children while enumerating it would
                                      ' invalidate the enumeration.
                                      Dim currentLineGraphes As New List(Of LineGraph)
                                      For Each obj As IPlotterElement In plotter.Children
                                          If TypeOf (obj) Is LineGraph Then
                                              currentLineGraphes.Add(TryCast(obj, LineGraph))
                                          End If
                                      Next

                                      For Each obj As LineGraph In currentLineGraphes
                                          plotter.Children.Remove(obj)
                                      Next

                                      plotter.UpdateLayout()
                                  End Sub
        ' Only queued, not run here; the graphs are still present when this method returns.
        plotter.Dispatcher.BeginInvoke(currentUI, New Object() {})

    End Sub

    ''' <summary>
    ''' Resets the plotter zoom.
    ''' </summary>
    Public Sub ResetPlotterZoom() Implements IPlotterView.ResetPlotterZoom
        plotter.FitToView()
    End Sub

    ''' <summary>
    ''' Saves the current screenshot to a stream in the specified file extension format.
    ''' </summary>
    ''' <param name="stream">The stream.</param>
    ''' <param name="fileExtension">The extension format to wich save the screenshot.</param>
    Public Sub SaveScreenshotToStream(ByVal stream As System.IO.Stream, ByVal fileExtension As String) Implements IPlotterView.SaveScreenshotToStream
        plotter.SaveScreenshotToStream(stream, fileExtension)
    End Sub

#End Region

#Region "Legend Item Drag and Drop"

    Private Sub lstStreams_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles lstHotStreams.MouseLeftButtonDown, lstColdStreams.MouseLeftButtonDown
        _ActivatedList = CType(sender, ItemsControl)
        ' The position is taken relative to LayoutRoot, the same frame the margins move in.
        _CursorPosition = Mouse.GetPosition(LayoutRoot)
        ' Capturing the mouse keeps move and up events going to the list even after the cursor
        ' leaves it.
        Mouse.Capture(_ActivatedList)
    End Sub

    Public Sub lstStreams_MouseMove(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles lstHotStreams.MouseMove, lstColdStreams.MouseMove
        If _ActivatedList IsNot Nothing Then
            Dim CursorLocation As Point = Mouse.GetPosition(LayoutRoot)
            Dim thick As New Thickness

            ' The margin shifts by the cursor delta. With a left margin of 10 and the cursor
            ' moving from x 50 to x 58, the new left margin is 18.
            thick.Left = _ActivatedList.Margin.Left + CursorLocation.X - _CursorPosition.X
            thick.Top = _ActivatedList.Margin.Top + CursorLocation.Y - _CursorPosition.Y

            _ActivatedList.Margin = thick

            ' Calling the mouse-down handler resets the reference point to the current cursor
            ' position, so each move applies only the new delta; it also re-captures the mouse.
            lstStreams_MouseDown(sender, Nothing)
        End If
    End Sub
    Private Sub lstStreams_MouseUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles lstHotStreams.MouseLeftButtonUp, lstColdStreams.MouseLeftButtonUp
        If _ActivatedList IsNot Nothing Then
            _ActivatedList = Nothing
            ' Assigning Nothing resets the point to (0, 0); the next mouse-down overwrites it
            ' anyway.
            _CursorPosition = Nothing
            Mouse.Capture(Nothing)
        End If
    End Sub

#End Region

#Region "Mouve Cursor"

    Private Sub lstColdStreams_MouseEnter(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles lstColdStreams.MouseEnter
        ' Shows the move cursor while the pointer is over a draggable list, and the arrow again
        ' when it leaves.
        Me.Cursor = Cursors.SizeAll
    End Sub

    Private Sub lstColdStreams_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles lstColdStreams.MouseLeave
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub lstHotStreams_MouseEnter(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles lstHotStreams.MouseEnter
        Me.Cursor = Cursors.SizeAll
    End Sub

    Private Sub lstHotStreams_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles lstHotStreams.MouseLeave
        Me.Cursor = Cursors.Arrow
    End Sub

#End Region


End Class
End Namespace
