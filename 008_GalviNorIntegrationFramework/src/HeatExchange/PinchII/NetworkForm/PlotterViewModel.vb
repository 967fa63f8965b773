' Abstract view model behind one plot of temperature (vertical axis) against heat load (horizontal
' axis). Each subclass builds its curves in CreateCurves, and this base class supplies the axis
' captions, the legend, the tracker readouts, screenshots and the print preview around them. The
' constructor checks and stores a points calculator service, the stream list and a unit manager,
' then calls CreateCurves. UpdateCurves later asks the calculator to recompute, disposes the old
' curves and builds new ones. The view is attached afterwards through SetPlotter, and members that
' forward to it test it for Nothing first. Tracker readouts turn the tracker position into a
' temperature and list the streams or stream groups whose temperature range contains it.
Imports GalviNor.Units

Namespace HeatExchange.PinchII.NetworkForm

    ''' <summary>
    ''' Subclasses must supply CreateCurves, GetPlotterType and Name. ViewModelBase supplies
    ''' RaisePropertyChanged, which the setters here call with property names written as strings, so
    ''' renaming a property means updating those strings too.
    ''' </summary>
    Public MustInherit Class PlotterViewModel
        Inherits GalaSoft.MvvmLight.ViewModelBase
        Implements IDisposable
        Implements ClientModel.IPlotter
#Region "Constants"
        ''' <summary>
        ''' Message displayed when a pointCalculatorService is null on Constructor (DI).
        ''' </summary>
        Public Const ARGUMENT_NULL_EXCEPTION_POINTS_CALCULATOR_SERVICE As String =
            "A pointCalculatorService shouldn't be null when injected as parameter for a PlotterVM"
        ''' <summary>
        ''' Message displayed when a stream is null on Constructor (DI).
        ''' </summary>
        Public Const ARGUMENT_NULL_EXCEPTION_STREAMS As String =
            "A stream shouldn't be null when injected as parameter for a PlotterVM"
        ''' <summary>
        ''' Message displayed when a unitManager is null on Constructor (DI).
        ''' </summary>
        Public Const ARGUMENT_NULL_EXCEPTION_UNIT_MANAGER As String =
            "An UnitManager shouldn't be null when injected as parameter for a PlotterVM"
#End Region
#Region "Constants for languages resources"
        ''' <summary>
        ''' Resource ids passed to ResourcesUtil.GetString for the localized tracker readout headers
        ''' and the messages shown when no stream matches.
        ''' </summary>
        Private Const STR_LSTSTREAMS_COLD As Integer = 7030
        Private Const STR_LSTSTREAMS_COLD_EMPTY As Integer = 7035
        Private Const STR_LSTSTREAMS_HOT As Integer = 7029
        Private Const STR_LSTSTREAMS_HOT_EMPTY As Integer = 7031

        ''' <summary>
        ''' Resource ids for the localized orientation names that become the keys of
        ''' TrackerOrientationDictionary.
        ''' </summary>
        Private Const STR_HORIZONTAL As Integer = 7033
        Private Const STR_VERTICAL As Integer = 7032
        Private Const STR_DISABLED As Integer = 7034

#End Region
#Region "Private/Protected Fields"
        ''' <summary>
        ''' Set once by the constructor. When True, the tracker readouts shift the curve temperature
        ''' by each stream's DT before testing it against that stream's own range; when False they
        ''' compare the unshifted temperature.
        ''' </summary>
        Private _IsIndividualDT As Boolean = False
        ''' <summary>
        ''' The current plotterView.
        ''' </summary>
        Protected _plotter As UI.IPlotterView

        ''' <summary>
        ''' The service to calculate the points of the curve.
        ''' </summary>
        Private _CalculatorService As ClientModel.IPointsCalculatorService

        ''' <summary>
        ''' A collection of curves. Represent curves showed in for this plotter.
        ''' </summary>
        Protected _Curves As New System.Collections.ObjectModel.ObservableCollection(Of ClientModel.ICurve)
        ''' <summary>
        ''' A text. Represent the title of the horizontal axis on the plotter.
        ''' </summary>
        Protected _HorizontalAxisText As String

        ''' <summary>
        ''' The measure (status) unit on the horizontal axis.
        ''' </summary>
        Private _HorizontalAxisUnit As String

        ''' <summary>
        ''' If the Plotter is in it's maximized state/window
        ''' </summary>
        Private _IsMaximized As Boolean = False


        ''' <summary>
        ''' Only stored and returned here; nothing in this class reads it or raises a change
        ''' notification for it.
        ''' </summary>
        Private _LastVisibleRectangle As System.Windows.Rect

        ''' <summary>
        ''' Represents the information of the streams from droplist and StreamForm to display on tracker
        ''' </summary>
        Private _Streams As List(Of Model.PinchStreamInfo)

        ''' <summary>
        ''' Define the list of Units acceptable by the application
        ''' </summary>
        Private _UnitManager As PinchIIUnitManager
        ''' <summary>
        ''' A text. Represent the title of the vertical axis on the plotter.
        ''' </summary>
        Protected _VerticalAxisText As String
        ''' <summary>
        ''' The measure (status) unit on the vertical axis.
        ''' </summary>
        Private _VerticalAxisUnit As String
#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Used to show legend on plotter based on query messages from PlotterViewModels
        ''' </summary>
        Private _Legend As IList(Of LegendItemViewModel)
        ''' <summary>
        ''' Built on the first read and cached from then on. Curves added later, including those
        ''' rebuilt by UpdateCurves, do not change it, though their names stay the same if
        ''' CreateCurves produces the same curves.
        ''' </summary>
        Public ReadOnly Property Legend() As System.Collections.Generic.IList(Of LegendItemViewModel)
            Get
                'legend is generated once (it is assumed curves are not added/removed afterwards)
                If _Legend Is Nothing Then
                    'Generating legend
                    _Legend = New List(Of LegendItemViewModel)
                    ' Highlight curves are left out, so the legend gets one entry per ordinary
                    ' curve, in the order of Curves at the time of the first read.
                    For Each curve As ClientModel.ICurve In Curves.Where(Function(current) Not TypeOf current Is ClientModel.IHighlightCurve)
                        _Legend.Add(New LegendItemViewModel(curve.Name))
                    Next
                End If

                Return _Legend
            End Get
        End Property

#End Region
#Region "Properties implementing IPlotter"

        ''' <summary>
        ''' A service to calculate the points of a curve.
        ''' </summary>
        Public ReadOnly Property CalculatorService As ClientModel.IPointsCalculatorService Implements ClientModel.IPlotter.CalculatorService
            Get
                Return _CalculatorService
            End Get
        End Property
        ''' <summary>
        ''' A collection of curves. Represent curves displayed for this plotter.
        ''' </summary>
        Public ReadOnly Property Curves As System.Collections.ObjectModel.ObservableCollection(Of ClientModel.ICurve)
            Get
                Return _Curves
            End Get
        End Property
        ''' <summary>
        ''' A text. Represent the title of the horizontal axis on the plotter.
        ''' </summary>
        Public ReadOnly Property HorizontalAxisText As String
            Get
                ' The caption is joined directly to the unit in parentheses, with no space added:
                ' a text of "Load" and a unit of "kW" give "Load(kW)". While no unit is set, the
                ' result ends in "()".
                Return _HorizontalAxisText & "(" & _HorizontalAxisUnit & ")"
            End Get
        End Property

        ''' <summary>
        ''' The measure (status) unit on the horizontal axis.
        ''' </summary>
        Public Property HorizontalAxisUnit As String Implements ClientModel.IPlotter.HorizontalAxisUnit
            Get
                Return _HorizontalAxisUnit
            End Get
            Set(value As String)
                ' Only the composed caption is announced, because HorizontalAxisText is what the
                ' view shows. Bindings to HorizontalAxisUnit itself receive no notification from
                ' this setter.
                _HorizontalAxisUnit = value
                RaisePropertyChanged("HorizontalAxisText")
            End Set
        End Property
        Public Property IsMaximized As Boolean
            Get
                Return _IsMaximized
            End Get
            Set(value As Boolean)
                ' PlotterBackgroundColor is derived from this flag, so both names are raised to
                ' keep the view in step.
                _IsMaximized = value
                RaisePropertyChanged("IsMaximized")
                RaisePropertyChanged("PlotterBackgroundColor")
            End Set
        End Property


        Public ReadOnly Property PlotterBackgroundColor As String
            Get
                If IsMaximized Then
                    Return "White"
                Else
                    ' Color.ToString gives the system control colour as an #AARRGGBB hex string,
                    ' so both branches return text that can be parsed as a colour.
                    Return (System.Windows.SystemColors.ControlColor.ToString())
                End If
            End Get
        End Property

        ''' <summary>
        ''' Used to specify the last min/max X-axis, Y-axis of a window.
        ''' When we maximize a window, we make sure to set back the same viewport when going back to normal
        ''' So that we do not make up the user
        ''' </summary>
        Public Property LastVisibleRectangle As System.Windows.Rect
            Set(value As System.Windows.Rect)
                _LastVisibleRectangle = value
            End Set
            Get
                Return _LastVisibleRectangle
            End Get
        End Property
        ''' <summary>
        ''' Returns four comma-separated values. GrandComposite gets "9000,9000,0,0" in both states.
        ''' Every other plotter type gets "0,0,17,33" when maximized and "0,0,17,29" otherwise, so
        ''' only the last value changes. Assigned values are ignored.
        ''' </summary>
        Public Property LegendMargin As String
            Get
                If IsMaximized Then
                    If GetPlotterType.Equals(CurvesEnum.PlotterType.Composite) Then
                        Return "0,0,17,33"
                    ElseIf GetPlotterType.Equals(CurvesEnum.PlotterType.GrandComposite) Then
                        Return "9000,9000,0,0"
                    End If
                    Return "0,0,17,33"
                Else
                    If GetPlotterType.Equals(CurvesEnum.PlotterType.Composite) Then
                        Return "0,0,17,29"
                    ElseIf GetPlotterType.Equals(CurvesEnum.PlotterType.GrandComposite) Then
                        Return "9000,9000,0,0"
                    End If
                    Return "0,0,17,29"
                End If
            End Get
            Set(value As String)

            End Set
        End Property

        ''' <summary>
        ''' Represents the information of the streams from droplist and StreamForm to display on tracker
        ''' </summary>
        Public Property Streams As List(Of Model.PinchStreamInfo) Implements ClientModel.IPlotter.Streams
            Get
                ' Created lazily, so a caller never receives Nothing, even after Dispose has
                ' cleared the field.
                If _Streams Is Nothing Then
                    _Streams = New List(Of Model.PinchStreamInfo)
                End If
                Return _Streams
            End Get
            Set(value As List(Of Model.PinchStreamInfo))
                ' Each item in the old list is disposed and the list is emptied before the new
                ' list replaces it. Anyone still holding the old list sees it empty, with its
                ' items disposed.
                If Not _Streams Is Nothing Then
                    For Each psi As Model.PinchStreamInfo In _Streams
                        psi.Dispose()
                    Next
                    _Streams.Clear()
                End If
                _Streams = value
            End Set
        End Property
        ''' <summary>
        ''' A couple (X,y) that the tracker pass on whether Vertically on Horizontally.
        ''' </summary>
        Public Property TrackerLocation As System.Windows.Point Implements ClientModel.IPlotter.TrackerLocation

            Get

                ' Reads and writes go straight to the view. Without a view, reads give (0,0) and
                ' writes are dropped. The tracker readouts therefore use (0,0) while no view is
                ' attached.
                If _plotter IsNot Nothing Then
                    Return _plotter.TrackerLocation
                End If
                Return New System.Windows.Point(0, 0)
            End Get
            Set(value As System.Windows.Point)

                If _plotter IsNot Nothing Then
                    _plotter.TrackerLocation = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Define the list of Units acceptable by the application
        ''' </summary>
        Public Property UnitManager As PinchIIUnitManager
            Get
                Return _UnitManager
            End Get
            Set(value As PinchIIUnitManager)
                ' Assigning Nothing is ignored, so the current manager and axis units stay as they
                ' are.
                If value Is Nothing Then
                    Exit Property
                End If
                _UnitManager = value
                ' The axis units are reset to the new manager's defaults through their property
                ' setters, which also raise the change notifications for both axis captions.
                HorizontalAxisUnit = UnitManager.DefaultHeatLoadUnit.ToString
                VerticalAxisUnit = UnitManager.DefaultTemperatureUnit.ToString

                RaisePropertyChanged("UnitManager")
            End Set
        End Property
        ''' <summary>
        ''' A text. Represent the title of the vertical axis on the plotter.
        ''' </summary>
        Public ReadOnly Property VerticalAxisText As String
            Get
                Return _VerticalAxisText & "(" & _VerticalAxisUnit & ")"
            End Get
        End Property

        ''' <summary>
        ''' The measure (status) unit on the vertical axis.
        ''' </summary>
        Public Property VerticalAxisUnit As String Implements ClientModel.IPlotter.VerticalAxisUnit
            Get
                Return _VerticalAxisUnit
            End Get
            Set(value As String)
                _VerticalAxisUnit = value
                RaisePropertyChanged("VerticalAxisText")
            End Set
        End Property
#End Region
#Region "Public Constructors"
        ''' <summary>
        ''' Leaves every dependency unset and does not call CreateCurves. A unit manager must be
        ''' assigned before either tracker readout is read, because both read DefaultTemperatureUnit
        ''' from it.
        ''' </summary>
        Protected Sub New()
        End Sub
        ''' <summary>
        ''' Constructs the plotterVM.
        ''' Also creates its curve properly.
        ''' </summary>
        ''' <param name="pointsCalculatorService">The calculator service that will calculate the points of the curve.</param>
        Protected Sub New(
            pointsCalculatorService As ClientModel.IPointsCalculatorService,
            streams As List(Of Model.PinchStreamInfo),
            unitManager As PinchIIUnitManager,
            isIndividualDT As Boolean
            )
            ' Each of the three dependencies is checked before anything is stored, so a failed
            ' construction leaves no partial state behind. The constant texts are passed as the
            ' only argument of ArgumentNullException.
            If pointsCalculatorService Is Nothing Then
                Throw New ArgumentNullException(ARGUMENT_NULL_EXCEPTION_POINTS_CALCULATOR_SERVICE)
            End If
            If streams Is Nothing Then
                Throw New ArgumentNullException(ARGUMENT_NULL_EXCEPTION_STREAMS)
            End If
            If unitManager Is Nothing Then
                Throw New ArgumentNullException(ARGUMENT_NULL_EXCEPTION_UNIT_MANAGER)
            End If

            _CalculatorService = pointsCalculatorService
            _Streams = streams
            ' Assigns the field directly instead of going through the UnitManager property, so the
            ' axis units are not taken from the manager here. They change only through that
            ' property or through the axis-unit setters.
            _UnitManager = unitManager
            _IsIndividualDT = isIndividualDT
            ' CreateCurves runs inside this base constructor, before any subclass constructor body
            ' or field initializer runs, so an override can rely only on the state stored just
            ' above. The tracker orientation is set afterwards, while no view is attached yet, so
            ' only the field and the change notifications take effect.
            Me.CreateCurves()

            'by default we select the vertical line as a tracker.
            Me.SelectedTrackerOrientation = CurvesEnum.TrackerOrientation.Vertical

        End Sub
#End Region
#Region "Abstract Methods"
        ''' <summary>
        ''' Create the curve than could be showed in this plotter.
        ''' </summary>
        ''' <remarks>This method will be implemented by a subclass that represent a type of plotter</remarks>
        Public MustOverride Sub CreateCurves()

        ''' <summary>
        ''' Read by LegendMargin to choose the legend margins for the Composite and GrandComposite
        ''' layouts.
        ''' </summary>
        Public MustOverride ReadOnly Property GetPlotterType As CurvesEnum.PlotterType Implements ClientModel.IPlotter.GetPlotterType
        ''' <summary>
        ''' Yields the plotter name. Should match a member of NetworkForm.CurvesEnum.TypesOfPlotter.
        ''' </summary>
        ''' <value>A plotter name.</value>
        ''' <remarks>
        ''' The name can be a unique id but given it is written on the .xml, it must be correct 
        ''' for localisation purpose.
        ''' </remarks>
        Public MustOverride ReadOnly Property Name As String Implements ClientModel.IPlotter.Name

#End Region
#Region "IPlotter Implementation"
        ''' <summary>
        ''' Sends a screenshot to the clipboard.
        ''' </summary>
        Public Sub CopyScreenshotToClipboard() Implements ClientModel.IPlotter.CopyScreenshotToClipboard
            ' Without an attached view the copy request is dropped silently.
            If _plotter IsNot Nothing Then
                _plotter.CopyScreenshotToClipboard()
            End If
        End Sub
        ''' <summary>
        ''' yields a screenshot.
        ''' </summary>
        ''' <returns>The screenshot</returns>
        Public Function GetScreenshot() As System.Windows.Media.Imaging.RenderTargetBitmap Implements ClientModel.IPlotter.GetScreenshot
            ' Returns Nothing while no view is attached. OpenPrintPreview uses this result
            ' directly.
            If _plotter Is Nothing Then Return Nothing
            Return _plotter.GetScreenshot()
        End Function

        ''' <summary>
        ''' Checks if a number belongs to a set of values, given min and max.
        ''' </summary>
        ''' <param name="askingIfIsBetween">The number to check for.</param>
        ''' <param name="valueA">One of the min or max parameters of the set [min,max].</param>
        ''' <param name="valueB">One of the min or max parameters of the set [min,max].</param>
        ''' <returns>True if it belongs, false otherwise</returns>
        Protected Function IsNumberBetween(askingIfIsBetween As Double, valueA As Double, valueB As Double) As Boolean
            ' The bounds can come in either order, and both ends count as inside.
            ' IsNumberBetween(5, 10, 0) and IsNumberBetween(5, 0, 10) both return True.
            ' IsNumberBetween(10, 0, 10) is True, and IsNumberBetween(10.1, 0, 10) is False.
            If valueA >= valueB Then
                If valueA >= askingIfIsBetween And askingIfIsBetween >= valueB Then
                    Return True
                End If
            Else
                If valueB >= askingIfIsBetween And askingIfIsBetween >= valueA Then
                    Return True
                End If
            End If
            Return False
        End Function

        ''' <summary>
        ''' Opens a dialog showing a print preview of the plotter.
        ''' </summary>
        Public Sub OpenPrintPreview()

            ' The screenshot goes through these steps: encoded as PNG into memory, decoded by GDI+
            ' onto a bitmap of pixel size, capped to 1050 units high, then to 674 units wide minus
            ' 20, scaled by DPI, and finally shown in a dialog.
            Dim screenshot As System.Windows.Media.Imaging.RenderTargetBitmap = GetScreenshot()

            Dim encoder As System.Windows.Media.Imaging.BitmapEncoder = New System.Windows.Media.Imaging.PngBitmapEncoder()
            Dim memoryStream As New System.IO.MemoryStream
            ' RenderTargetBitmap.Width and Height are in 1/96-inch units, so multiplying them by
            ' DpiX/96 gives pixel sizes. At 144 DPI the ratio is 1.5, and a 400-unit-wide
            ' screenshot becomes a 600-pixel-wide bitmap.
            Dim DpiRatio As Double = screenshot.DpiX / 96


            ' Encoding to PNG in memory is how the WPF bitmap is handed to System.Drawing, which
            ' can only load it from a stream.
            encoder.Frames.Add(System.Windows.Media.Imaging.BitmapFrame.Create(screenshot))
            encoder.Save(memoryStream)

            'Scale the bitmap
            Dim scaledBM As New System.Drawing.Bitmap(Convert.ToInt32(screenshot.Width * DpiRatio), Convert.ToInt32(screenshot.Height * DpiRatio))
            Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(scaledBM)

            ' Image.FromStream needs its stream to stay open for the image's lifetime, so
            ' memoryStream is disposed only further down, after sourceImage has been released.
            Using sourceImage As System.Drawing.Image = System.Drawing.Image.FromStream(memoryStream)
                g.DrawImage(sourceImage, 0, 0)
            End Using
            g.Dispose()

            'Resize Now
            Dim percent As Double = scaledBM.Width / scaledBM.Height

            ' Height is capped first and the aspect ratio is kept. At a ratio of 1, an 800×1200
            ' bitmap has percent 0.667 and becomes 700×1050. The width check below then brings it
            ' to 654×981.
            If scaledBM.Height > (1050 * DpiRatio) Then
                Dim newHeight As Double = (1050 * DpiRatio)
                Dim newWidth As Double = (1050 * DpiRatio) * percent
                Dim resizedBM As System.Drawing.Bitmap = ResizeBitmap(scaledBM, newWidth, newHeight)
                scaledBM.Dispose()
                scaledBM = resizedBM

            End If

            ' Width is capped after the height, using the same aspect ratio. Because this check
            ' runs second, a bitmap that is too wide ends up within the width limit. Its height
            ' then shrinks below what the first cap allowed.
            If scaledBM.Width > (674 * DpiRatio) - 20 Then
                Dim newWidth As Double = (674 * DpiRatio) - 20
                Dim newHeight As Double = ((674 * DpiRatio) - 20) / percent
                Dim resizedBM As System.Drawing.Bitmap = ResizeBitmap(scaledBM, newWidth, newHeight)
                scaledBM.Dispose()
                scaledBM = resizedBM
            End If

            ' The PNG bytes are no longer needed once sourceImage has been drawn and released.
            memoryStream.Dispose()

            'Shows the preview
            Dim _view As IDialogView = New UI.DialogView
            ' scaledBM is disposed as soon as ShowDialog returns.
            Dim _vm As New PrintPreviewViewModel(scaledBM)
            _view.ShowDialog(_vm, "Print Preview", False)

            scaledBM.Dispose()
        End Sub
        ''' <summary>
        ''' The Double sizes are converted with CType, which rounds to the nearest integer, with .5
        ''' going to the even value. The source is drawn one pixel wider and taller than the target.
        ''' </summary>
        Private Function ResizeBitmap(bm_source As System.Drawing.Bitmap, wantedWidth As Double, wantedHeight As Double) As System.Drawing.Bitmap
            Dim bm_out As System.Drawing.Bitmap = New System.Drawing.Bitmap(CType(wantedWidth, Integer), CType(wantedHeight, Integer))
            Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bm_out)
            g.DrawImage(bm_source, 0, 0, (bm_out.Width + 1), (bm_out.Height + 1))
            g.Dispose()
            Return bm_out
        End Function

        ''' <summary>
        ''' Rotates 90 degrees clockwise by copying pixels one at a time into a bitmap whose width
        ''' and height are swapped. Pixel (x,y) of a w×h source goes to (h−y−1, x). With a 2×3
        ''' source, (0,0) lands at (2,0), the top-right corner.
        ''' </summary>
        Private Function RotateBitmap(bm_in As System.Drawing.Bitmap) As System.Drawing.Bitmap
            Dim w As Integer = bm_in.Width
            Dim h As Integer = bm_in.Height
            Dim x As Integer
            Dim y As Integer
            Dim bm_out As System.Drawing.Bitmap =
            New System.Drawing.Bitmap(h, w)
            For x = 0 To w - 1
                For y = 0 To h - 1
                    bm_out.SetPixel(h - y - 1, x, bm_in.GetPixel(x, y))
                Next
            Next
            Return bm_out
        End Function

        ''' <summary>
        ''' Inform the interface that new Dataviewrow information
        ''' </summary>
        Public Overridable Sub UpdateTrackerInfo()
            ' Raising these names makes bound views read the readout getters again, and those
            ' getters in turn raise the matching Has…Streams visibility notifications.
            RaisePropertyChanged("TrackerPositionHotStreams")
            RaisePropertyChanged("TrackerPositionColdStreams")
        End Sub
        ''' <summary>
        ''' Reset the zoom of the plotterView.
        ''' </summary>
        Public Sub ResetPlotterZoom() Implements ClientModel.IPlotter.ResetPlotterZoom
            If _plotter IsNot Nothing Then
                _plotter.ResetPlotterZoom()
            End If
        End Sub
        ''' <summary>
        ''' Saves a screenshot in a stream of the specified type.
        ''' </summary>
        ''' <param name="stream">The stream to put the screenshot in.</param>
        ''' <param name="fileExtension">The type of image to use.</param>
        Public Sub SaveScreenshotToStream(stream As IO.Stream, fileExtension As String) Implements ClientModel.IPlotter.SaveScreenshotToStream
            If _plotter IsNot Nothing Then
                _plotter.SaveScreenshotToStream(stream, fileExtension)
            End If
        End Sub
        ''' <summary>
        ''' Sets the PlotterView. 
        ''' </summary>
        ''' <param name="plotter">The Plotter to set.</param>
        Public Sub SetPlotter(ByRef plotter As UI.IPlotterView)
            ' Only stores the view. The current tracker orientation is not pushed to it; the view
            ' receives an orientation only on the next SelectedTrackerOrientation assignment.
            _plotter = plotter
        End Sub
        ''' <summary>
        ''' Updates the curves. Delegates to the pointsCalculatorService.
        ''' </summary>
        ''' <param name="includeWastedHeat"></param>
        Public Sub UpdateCurves(includeWastedHeat As Boolean) Implements ClientModel.IPlotter.UpdateCurves
            ' The points are recalculated before the old curves are disposed and removed, so a
            ' subclass that builds its curves from this service's points gets the new ones in
            ' CreateCurves. The cached Legend is not rebuilt.
            CalculatorService.CalculatePoints(includeWastedHeat)
            For Each valueCurve As ClientModel.ICurve In Me.Curves
                valueCurve.Dispose()
            Next
            Me.Curves.Clear()
            Me.CreateCurves()

        End Sub

#End Region
#Region "Tracker information"

        ''' <summary>
        ''' Holds the most recent cold readout, which HasTrackerPositionColdStreams reads. It is set
        ''' only when the TrackerPositionColdStreams getter runs.
        ''' </summary>
        Private _LastTrackerPositionColdStreams As List(Of String)
        ''' <summary>
        ''' The name(s) of the cold stream(s) at tracker position orientation Vertical.
        ''' </summary>
        Public ReadOnly Property TrackerPositionColdStreams() As List(Of String)
            Get
                Dim listOfCurves As New List(Of String)
                ' Stays 0 if Curves holds no cold curve, so the readout then treats 0 as the curve
                ' temperature.
                Dim yAxisAtTracker As Double
                'tracker orientation vertical 
                If SelectedTrackerOrientation = CurvesEnum.TrackerOrientation.Vertical Then
                    ' Every cold curve is sampled at the tracker's X. Only the last cold curve in
                    ' Curves decides the temperature used.
                    For Each currentCurve As ClientModel.ICurve In Me.Curves
                        If TypeOf currentCurve Is ClientModel.IColdCurve Then
                            yAxisAtTracker = currentCurve.GetYAtX(TrackerLocation.X)
                        End If
                    Next
                    ' Double.Equals treats NaN as equal to itself, unlike the = operator, so this
                    ' test does catch a NaN from GetYAtX. When it is NaN, the list stays empty and
                    ' is replaced further down.
                    If Not yAxisAtTracker.Equals(Double.NaN) Then
                        ' The header shows the curve temperature in the default temperature unit,
                        ' rounded by Convert.ToInt32 to the nearest integer with .5 going to the
                        ' even value: 72.5 gives 72 and 73.5 gives 74.
                        listOfCurves.Add(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_LSTSTREAMS_COLD) & " " & Convert.ToInt32(yAxisAtTracker).ToString() & _UnitManager.DefaultTemperatureUnit.Symbol)
                        For Each psi As Model.PinchStreamInfo In Streams
                            ' A stream that belongs to a group is tested against the group's
                            ' temperature range and listed under the group's name. Contains keeps
                            ' each group name from appearing more than once when several of its
                            ' streams match.
                            If Not psi.Group Is Nothing Then
                                If _IsIndividualDT Then
                                    ' With individual DT, the curve temperature is converted to
                                    ' Celsius and the stream's DT is subtracted. If the default
                                    ' unit is Celsius, a reading of 100 with DT 10 gives 90: a
                                    ' group spanning 20–95 °C is listed, and one spanning 95–150
                                    ' °C is not.
                                    If psi.IsColdStream And IsNumberBetween((Temperature.Convert(yAxisAtTracker, UnitManager.DefaultTemperatureUnit, Temperature.Unit.Celsius) - psi.DT.Value(Temperature.Unit.Celsius)), psi.Group.InitialTemperature.Value(Temperature.Unit.Celsius), psi.Group.FinalTemperature.Value(Temperature.Unit.Celsius)) Then
                                        If Not listOfCurves.Contains(psi.Group.Name) Then
                                            listOfCurves.Add(psi.Group.Name)
                                        End If
                                    End If
                                Else
                                    ' Without individual DT, the stream's range is converted into
                                    ' the default temperature unit instead, and the unshifted
                                    ' curve temperature is compared with it.
                                    If psi.IsColdStream And IsNumberBetween(yAxisAtTracker, Temperature.Convert(psi.Group.InitialTemperature.Value(Temperature.Unit.Celsius), Temperature.Unit.Celsius, UnitManager.DefaultTemperatureUnit), Temperature.Convert(psi.Group.FinalTemperature.Value(Temperature.Unit.Celsius), Temperature.Unit.Celsius, UnitManager.DefaultTemperatureUnit)) Then
                                        If Not listOfCurves.Contains(psi.Group.Name) Then
                                            listOfCurves.Add(psi.Group.Name)
                                        End If
                                    End If
                                End If
                            Else
                                If _IsIndividualDT Then
                                    If psi.IsColdStream And IsNumberBetween((Temperature.Convert(yAxisAtTracker, UnitManager.DefaultTemperatureUnit, Temperature.Unit.Celsius) - psi.DT.Value(Temperature.Unit.Celsius)), psi.Stream.InitialTemperature.Value(Temperature.Unit.Celsius), psi.Stream.FinalTemperature.Value(Temperature.Unit.Celsius)) Then
                                        If Not listOfCurves.Contains(psi.Stream.Name) Then
                                            listOfCurves.Add(psi.Stream.Name)
                                        End If
                                    End If
                                Else
                                    If psi.IsColdStream And IsNumberBetween(yAxisAtTracker, Temperature.Convert(psi.Stream.InitialTemperature.Value(Temperature.Unit.Celsius), Temperature.Unit.Celsius, UnitManager.DefaultTemperatureUnit), Temperature.Convert(psi.Stream.FinalTemperature.Value(Temperature.Unit.Celsius), Temperature.Unit.Celsius, UnitManager.DefaultTemperatureUnit)) Then
                                        If Not listOfCurves.Contains(psi.Stream.Name) Then
                                            listOfCurves.Add(psi.Stream.Name)
                                        End If
                                    End If
                                End If

                            End If
                        Next

                    End If
                ElseIf SelectedTrackerOrientation = CurvesEnum.TrackerOrientation.Horizontal Then
                    'tracker orientation Horizontal 
                    listOfCurves.Add(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_LSTSTREAMS_COLD) & " " & Convert.ToInt32(TrackerLocation.Y).ToString() & _UnitManager.DefaultTemperatureUnit.Symbol)

                    ' A horizontal tracker gives the temperature directly from its Y coordinate,
                    ' so no curve is sampled and no NaN check is needed. The header line is always
                    ' added first.
                    For Each psi As Model.PinchStreamInfo In Streams
                        If Not psi.Group Is Nothing Then
                            If _IsIndividualDT Then
                                If psi.IsColdStream And IsNumberBetween((Temperature.Convert(TrackerLocation.Y, UnitManager.DefaultTemperatureUnit, Temperature.Unit.Celsius) - psi.DT.Value(Temperature.Unit.Celsius)), psi.Group.InitialTemperature.Value(Temperature.Unit.Celsius), psi.Group.FinalTemperature.Value(Temperature.Unit.Celsius)) Then
                                    If Not listOfCurves.Contains(psi.Group.Name) Then
                                        listOfCurves.Add(psi.Group.Name)
                                    End If
                                End If
                            Else
                                ' In the horizontal case without individual DT, the comparison is
                                ' made in Celsius, by converting the tracker's Y to Celsius rather
                                ' than converting the stream range as the vertical case does.
                                If psi.IsColdStream And IsNumberBetween(Temperature.Convert(TrackerLocation.Y, UnitManager.DefaultTemperatureUnit, Temperature.Unit.Celsius), psi.Group.InitialTemperature.Value(Temperature.Unit.Celsius), psi.Group.FinalTemperature.Value(Temperature.Unit.Celsius)) Then
                                    If Not listOfCurves.Contains(psi.Group.Name) Then
                                        listOfCurves.Add(psi.Group.Name)
                                    End If
                                End If
                            End If

                        Else
                            If _IsIndividualDT Then
                                If psi.IsColdStream And IsNumberBetween((Temperature.Convert(TrackerLocation.Y, UnitManager.DefaultTemperatureUnit, Temperature.Unit.Celsius) - psi.DT.Value(Temperature.Unit.Celsius)), psi.Stream.InitialTemperature.Value(Temperature.Unit.Celsius), psi.Stream.FinalTemperature.Value(Temperature.Unit.Celsius)) Then
                                    If Not listOfCurves.Contains(psi.Stream.Name) Then
                                        listOfCurves.Add(psi.Stream.Name)
                                    End If
                                End If
                            Else
                                If psi.IsColdStream And IsNumberBetween(Temperature.Convert(TrackerLocation.Y, UnitManager.DefaultTemperatureUnit, Temperature.Unit.Celsius), psi.Stream.InitialTemperature.Value(Temperature.Unit.Celsius), psi.Stream.FinalTemperature.Value(Temperature.Unit.Celsius)) Then
                                    If Not listOfCurves.Contains(psi.Stream.Name) Then
                                        listOfCurves.Add(psi.Stream.Name)
                                    End If
                                End If
                            End If

                        End If

                    Next

                Else
                    'nothing.
                End If
                ' The header is always the first entry, so fewer than two entries means no stream
                ' matched, or the vertical curve gave NaN. The list is then replaced by the single
                ' empty-readout message. When the tracker is disabled, the list stays empty.
                If listOfCurves.Count < 2 And Not SelectedTrackerOrientation = CurvesEnum.TrackerOrientation.Disabled Then
                    listOfCurves.Clear()
                    listOfCurves.Add(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_LSTSTREAMS_COLD_EMPTY))
                End If
                ' The result is cached before the visibility notification is raised, so
                ' HasTrackerPositionColdStreams reads this list when the view queries it.
                Me._LastTrackerPositionColdStreams = listOfCurves
                RaisePropertyChanged("HasTrackerPositionColdStreams")
                Return listOfCurves

            End Get
        End Property

        ''' <summary>
        ''' Holds the most recent hot readout for HasTrackerPositionHotStreams. It mirrors the cold
        ''' case, with hot curves and hot streams.
        ''' </summary>
        Private _LastTrackerPositionHotStreams As List(Of String)
        ''' <summary>
        ''' Curves around the (X,Y) values of the points that the TrackerLocation try. 
        ''' </summary>
        Public ReadOnly Property TrackerPositionHotStreams() As List(Of String)
            Get
                Dim listOfCurves As New List(Of String)
                Dim yAxisAtTracker As Double
                'tracker orientation vertical 
                If SelectedTrackerOrientation = CurvesEnum.TrackerOrientation.Vertical Then

                    For Each currentCurve As ClientModel.ICurve In Me.Curves
                        If TypeOf currentCurve Is ClientModel.IHotCurve Then
                            ' As on the cold side, only the last hot curve in Curves decides the
                            ' temperature. If there is no hot curve, the temperature stays 0.
                            yAxisAtTracker = currentCurve.GetYAtX(TrackerLocation.X)
                        End If
                    Next
                    If Not yAxisAtTracker.Equals(Double.NaN) Then

                        listOfCurves.Add(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_LSTSTREAMS_HOT) & " " & Convert.ToInt32(yAxisAtTracker).ToString() & _UnitManager.DefaultTemperatureUnit.Symbol)
                        For Each psi As Model.PinchStreamInfo In Streams

                            If Not psi.Group Is Nothing Then
                                If _IsIndividualDT Then
                                    ' For hot streams the DT is added instead of subtracted. With
                                    ' a Celsius default unit, a reading of 100 and DT 10 give 110:
                                    ' a group spanning 150–105 °C is listed, and one spanning
                                    ' 100–60 °C is not.
                                    If psi.IsHotStream And IsNumberBetween((Temperature.Convert(yAxisAtTracker, UnitManager.DefaultTemperatureUnit, Temperature.Unit.Celsius) + psi.DT.Value(Temperature.Unit.Celsius)), psi.Group.InitialTemperature.Value(Temperature.Unit.Celsius), psi.Group.FinalTemperature.Value(Temperature.Unit.Celsius)) Then
                                        If Not listOfCurves.Contains(psi.Group.Name) Then
                                            listOfCurves.Add(psi.Group.Name)
                                        End If
                                    End If
                                Else
                                    If psi.IsHotStream And IsNumberBetween(yAxisAtTracker, Temperature.Convert(psi.Group.InitialTemperature.Value(Temperature.Unit.Celsius), Temperature.Unit.Celsius, UnitManager.DefaultTemperatureUnit), Temperature.Convert(psi.Group.FinalTemperature.Value(Temperature.Unit.Celsius), Temperature.Unit.Celsius, UnitManager.DefaultTemperatureUnit)) Then
                                        If Not listOfCurves.Contains(psi.Group.Name) Then
                                            listOfCurves.Add(psi.Group.Name)
                                        End If
                                    End If
                                End If



                            Else
                                If _IsIndividualDT Then
                                    If psi.IsHotStream And IsNumberBetween((Temperature.Convert(yAxisAtTracker, UnitManager.DefaultTemperatureUnit, Temperature.Unit.Celsius) + psi.DT.Value(Temperature.Unit.Celsius)), psi.Stream.InitialTemperature.Value(Temperature.Unit.Celsius), psi.Stream.FinalTemperature.Value(Temperature.Unit.Celsius)) Then
                                        If Not listOfCurves.Contains(psi.Stream.Name) Then
                                            listOfCurves.Add(psi.Stream.Name)
                                        End If
                                    End If
                                Else
                                    If psi.IsHotStream And IsNumberBetween(yAxisAtTracker, Temperature.Convert(psi.Stream.InitialTemperature.Value(Temperature.Unit.Celsius), Temperature.Unit.Celsius, UnitManager.DefaultTemperatureUnit), Temperature.Convert(psi.Stream.FinalTemperature.Value(Temperature.Unit.Celsius), Temperature.Unit.Celsius, UnitManager.DefaultTemperatureUnit)) Then
                                        If Not listOfCurves.Contains(psi.Stream.Name) Then
                                            listOfCurves.Add(psi.Stream.Name)
                                        End If
                                    End If
                                End If

                            End If

                        Next
                    End If
                ElseIf SelectedTrackerOrientation = CurvesEnum.TrackerOrientation.Horizontal Then
                    'tracker orientation Horizontal 
                    listOfCurves.Add(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_LSTSTREAMS_HOT) & " " & Convert.ToInt32(TrackerLocation.Y).ToString() & _UnitManager.DefaultTemperatureUnit.Symbol)
                    For Each psi As Model.PinchStreamInfo In Streams

                        If Not psi.Group Is Nothing Then
                            If _IsIndividualDT Then
                                If psi.IsHotStream And IsNumberBetween((Temperature.Convert(TrackerLocation.Y, UnitManager.DefaultTemperatureUnit, Temperature.Unit.Celsius) + psi.DT.Value(Temperature.Unit.Celsius)), psi.Group.InitialTemperature.Value(Temperature.Unit.Celsius), psi.Group.FinalTemperature.Value(Temperature.Unit.Celsius)) Then
                                    If Not listOfCurves.Contains(psi.Group.Name) Then
                                        listOfCurves.Add(psi.Group.Name)
                                    End If
                                End If
                            Else
                                If psi.IsHotStream And IsNumberBetween(Temperature.Convert(TrackerLocation.Y, UnitManager.DefaultTemperatureUnit, Temperature.Unit.Celsius), psi.Group.InitialTemperature.Value(Temperature.Unit.Celsius), psi.Group.FinalTemperature.Value(Temperature.Unit.Celsius)) Then
                                    If Not listOfCurves.Contains(psi.Group.Name) Then
                                        listOfCurves.Add(psi.Group.Name)
                                    End If
                                End If
                            End If

                        Else
                            If _IsIndividualDT Then
                                If psi.IsHotStream And IsNumberBetween((Temperature.Convert(TrackerLocation.Y, UnitManager.DefaultTemperatureUnit, Temperature.Unit.Celsius) + psi.DT.Value(Temperature.Unit.Celsius)), psi.Stream.InitialTemperature.Value(Temperature.Unit.Celsius), psi.Stream.FinalTemperature.Value(Temperature.Unit.Celsius)) Then
                                    If Not listOfCurves.Contains(psi.Stream.Name) Then
                                        listOfCurves.Add(psi.Stream.Name)
                                    End If
                                End If
                            Else
                                If psi.IsHotStream And IsNumberBetween(Temperature.Convert(TrackerLocation.Y, UnitManager.DefaultTemperatureUnit, Temperature.Unit.Celsius), psi.Stream.InitialTemperature.Value(Temperature.Unit.Celsius), psi.Stream.FinalTemperature.Value(Temperature.Unit.Celsius)) Then
                                    If Not listOfCurves.Contains(psi.Stream.Name) Then
                                        listOfCurves.Add(psi.Stream.Name)
                                    End If
                                End If
                            End If

                        End If

                    Next

                Else
                    'nothing.
                End If
                ' As on the cold side, a list that holds only the header, or nothing, becomes the
                ' single empty-readout message unless the tracker is disabled.
                If listOfCurves.Count < 2 And Not SelectedTrackerOrientation = CurvesEnum.TrackerOrientation.Disabled Then
                    listOfCurves.Clear()
                    listOfCurves.Add(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_LSTSTREAMS_HOT_EMPTY))
                End If
                Me._LastTrackerPositionHotStreams = listOfCurves
                RaisePropertyChanged("HasTrackerPositionHotStreams")
                Return listOfCurves

            End Get
        End Property

        ''' <summary>
        ''' Hidden until the hot readout has been computed at least once. After that it is Visible
        ''' whenever the last readout had any entry, including the empty-readout message; a disabled
        ''' tracker produces an empty list and so Hidden.
        ''' </summary>
        Public ReadOnly Property HasTrackerPositionHotStreams As System.Windows.Visibility
            Get
                If _LastTrackerPositionHotStreams Is Nothing Then
                    Return System.Windows.Visibility.Hidden
                End If
                If _LastTrackerPositionHotStreams.Count > 0 Then
                    Return System.Windows.Visibility.Visible
                Else
                    Return System.Windows.Visibility.Hidden
                End If

            End Get
        End Property

        ''' <summary>
        ''' Follows the same rules as the hot flag, based on the last cold readout.
        ''' </summary>
        Public ReadOnly Property HasTrackerPositionColdStreams As System.Windows.Visibility
            Get
                If _LastTrackerPositionColdStreams Is Nothing Then
                    Return System.Windows.Visibility.Hidden
                End If

                If _LastTrackerPositionColdStreams.Count > 0 Then
                    Return System.Windows.Visibility.Visible
                End If
                Return System.Windows.Visibility.Hidden
            End Get
        End Property
        ''' <summary>
        ''' A new dictionary is built on every read, so its keys follow the current resource
        ''' strings. Each localized name maps to one of the three orientations.
        ''' </summary>
        Public ReadOnly Property TrackerOrientationDictionary As System.Collections.Generic.Dictionary(Of String, CurvesEnum.TrackerOrientation)
            Get
                Return New Dictionary(Of String, CurvesEnum.TrackerOrientation) From {{GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_VERTICAL), CurvesEnum.TrackerOrientation.Vertical}, {GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_HORIZONTAL), CurvesEnum.TrackerOrientation.Horizontal}, {GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_DISABLED), CurvesEnum.TrackerOrientation.Disabled}}

            End Get
        End Property

        Private _SelectedTrackerOrientation As CurvesEnum.TrackerOrientation

        Public Property SelectedTrackerOrientation As CurvesEnum.TrackerOrientation Implements ClientModel.IPlotter.SelectedTrackerOrientation
            Get

                Return _SelectedTrackerOrientation
            End Get
            Set(value As CurvesEnum.TrackerOrientation)
                ' The orientation is pushed to the view when one is attached. Both readouts are
                ' then announced so they are recomputed for the new orientation.
                _SelectedTrackerOrientation = value
                If _plotter IsNot Nothing Then
                    _plotter.TrackerOrientation = value
                End If

                RaisePropertyChanged("SelectedTrackerOrientation")
                RaisePropertyChanged("TrackerPositionColdStreams")
                RaisePropertyChanged("TrackerPositionHotStreams")
            End Set
        End Property

#End Region
#Region "Implementing IDisposable"

        ' To detect redundant calls
        Private disposedValue As Boolean

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            ' On the first call with disposing True, the calculator service is disposed and the
            ' stream list is cleared. On any first call, the references are then dropped.
            ' disposedValue makes later calls do nothing.
            If Not Me.disposedValue Then
                If disposing Then
                    If Me._CalculatorService IsNot Nothing Then
                        Me._CalculatorService.Dispose()
                    End If
                    If _Streams IsNot Nothing Then
                        _Streams.Clear()
                    End If

                End If

                Me._CalculatorService = Nothing
                _Streams = Nothing
                _UnitManager = Nothing
            End If
            Me.disposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
            ' SuppressFinalize is called even though this class declares no finalizer; it has no
            ' effect unless a subclass adds one.
            GC.SuppressFinalize(Me)
        End Sub

#End Region

    End Class
End Namespace
