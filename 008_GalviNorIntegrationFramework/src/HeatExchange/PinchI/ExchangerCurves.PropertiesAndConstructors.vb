' Holds the state, public properties and constructors of a user control that draws hot and cold
' heat-exchange curves for a set of process streams. Assigning a controller triggers a fixed
' sequence: load exchangers and streams, attach event handlers, build the graphs, then hook the
' graph mouse and zoom events. If there are no streams, it falls back to the composite curve. The
' temperature-difference setters convert the value to the controller's default temperature unit,
' write it to their text box and refresh the form. The curve and case setters mirror their value
' into the matching combo box.
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Util
Imports System.Windows.Forms.DataVisualization.Charting
Imports GalviNor.Integration.Framework.BaseFramework.ColorPalette

Namespace HeatExchange.PinchI
Partial Public Class ExchangerCurves
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The four graph indexes start at -1, a value no zero-based list position can take.
    ''' </summary>
    Private intIndexGraph1 As Integer = -1
    Private intIndexGraph2 As Integer = -1
    Private intIndexGraph3 As Integer = -1
    Private intIndexGraph4 As Integer = -1

#Region " Properties "

    Public ReadOnly Property IsLoading() As Boolean
        Get
            Return mboolIsLoading
        End Get
    End Property


    ''' <summary>
    ''' The default temperature-difference domain runs from 0 to 100 degrees Celsius in 1-degree
    ''' steps.
    ''' </summary>
    Private mdecDTMinimum As New GalviNor.Units.DeltaTemperature(Decimal.Zero, GalviNor.Units.DeltaTemperature.Unit.Celsius)
    Private mdecDTMaximum As New GalviNor.Units.DeltaTemperature(New Decimal(100), GalviNor.Units.DeltaTemperature.Unit.Celsius)
    Private mdecDTSteps As New GalviNor.Units.DeltaTemperature(Decimal.One, GalviNor.Units.DeltaTemperature.Unit.Celsius)

    ''' <summary>
    ''' The SelectedGraphic property reads and writes only the enum field below, not this integer.
    ''' </summary>
    Private mintSelectedGraphic As Integer = 1

    Private menumSelectedGraphic As GalviNor.Integration.Framework.BaseFramework.Parser.CurveType = BaseFramework.Parser.CurveType.Composite

    Private menumCaseAnalysed As GalviNor.Integration.Framework.BaseFramework.Parser.enumCaseAnalysed = BaseFramework.Parser.enumCaseAnalysed.BaseCase

    Private menumScreenSize As GalviNor.Integration.Framework.BaseFramework.enumScreenSize = BaseFramework.enumScreenSize.Normal

    Private marrCompositeCurvePinchPoints As New PinchPoint.PinchPointCollection
    Private mdecHotStartingPoint As Decimal = Decimal.Zero

    Private marrCache As New BaseFramework.CachedValue(Of Object)


    Public Property Streams() As Stream.ProcessStreams
        Get
            Return marrStreams
        End Get
        Set(value As Stream.ProcessStreams)
            marrStreams = value
        End Set
    End Property

    Public Property Controller() As AnalyseGlobaleController
        Get
            Return mobjController
        End Get
        Set(value As AnalyseGlobaleController)
            mobjController = value
            ' A Nothing controller skips all wiring, but the container renaming below still runs.
            If (Not mobjController Is Nothing) Then
                UpdateExchangersAndStreams()
                AddEventHandlers()
                InitializeGraphs()
                ' Removing each handler before adding it keeps exactly one subscription when a
                ' controller is assigned again, or assigned after the two-argument constructor has
                ' already attached them. RemoveHandler on a handler that is not attached does
                ' nothing.
                RemoveHandler mobjGraphs.GraphMouseMove, AddressOf GraphMouseMove
                RemoveHandler mobjGraphs.GraphZoomChanged, AddressOf GraphZoomChanged
                AddHandler mobjGraphs.GraphMouseMove, AddressOf GraphMouseMove
                AddHandler mobjGraphs.GraphZoomChanged, AddressOf GraphZoomChanged
                ' With an empty stream collection, the composite curve is shown so the graph area
                ' is not left blank.
                If (marrStreams.Count <= 0) Then
                    ShowGraph(BaseFramework.Parser.CurveType.Composite)
                End If
            End If
            RenameContainerNameOccur()
        End Set
    End Property

    Public Property SelectedGraphic() As BaseFramework.Parser.CurveType
        Get
            Return menumSelectedGraphic
        End Get
        Set(value As BaseFramework.Parser.CurveType)
            menumSelectedGraphic = value
            cboCurveType.SelectedItem = BaseFramework.Parser.CurveTypeToString(menumSelectedGraphic)
            ' The change handler is called directly, so the view updates even when setting the
            ' combo box raises no change event, for example when the same item is already
            ' selected.
            SelectedCurveChanged(Nothing, EventArgs.Empty)
        End Set
    End Property


    Public Property CaseAnalysed() As BaseFramework.Parser.enumCaseAnalysed
        Get
            Return menumCaseAnalysed
        End Get

        Set(value As BaseFramework.Parser.enumCaseAnalysed)
            menumCaseAnalysed = value
            ' Unlike SelectedGraphic, no refresh is triggered here; only the combo box is updated.
            cboCaseAnalysed.SelectedItem = BaseFramework.Parser.CaseAnalysedToString(menumCaseAnalysed)
        End Set
    End Property

    Public Property ScreenSize() As GalviNor.Integration.Framework.BaseFramework.enumScreenSize
        Get
            Return menumScreenSize
        End Get
        Set(value As GalviNor.Integration.Framework.BaseFramework.enumScreenSize)
            ' The value is only stored; nothing is laid out again when it changes.
            menumScreenSize = value
        End Set
    End Property
    Public Property DTMinimum() As GalviNor.Units.DeltaTemperature
        Get
            Return mdecDTMinimum
        End Get

        Set(value As GalviNor.Units.DeltaTemperature)
            mdecDTMinimum = value
            ' A controller must be assigned before this setter runs, because the display unit
            ' comes from its default temperature unit. The value is rounded to whole numbers, so
            ' 12.6 is shown as 13.
            tbDTMinimum.Text = FormatNumber(CType(mdecDTMinimum, Units.AMeasure).Value(CType(mobjController.DefaultUnits.Item(Units.enumUnitType.Temperature), Units.AUnit)), 0)
            RefreshForm()
        End Set
    End Property
    Public Property DTMaximum() As GalviNor.Units.DeltaTemperature
        Get
            Return mdecDTMaximum
        End Get
        Set(value As GalviNor.Units.DeltaTemperature)
            mdecDTMaximum = value
            tbDTMaximum.Text = FormatNumber(CType(mdecDTMaximum, Units.AMeasure).Value(CType(mobjController.DefaultUnits.Item(Units.enumUnitType.Temperature), Units.AUnit)), 0)
            RefreshForm()
        End Set
    End Property
    Public Property DTSteps() As GalviNor.Units.DeltaTemperature
        Get
            Return mdecDTSteps
        End Get
        Set(value As GalviNor.Units.DeltaTemperature)
            mdecDTSteps = value
            tbDTSteps.Text = FormatNumber(CType(mdecDTSteps, Units.AMeasure).Value(CType(mobjController.DefaultUnits.Item(Units.enumUnitType.Temperature), Units.AUnit)), 0)
            RefreshForm()
        End Set
    End Property

    ''' <summary>
    ''' The radio button's checked state is the only storage for this flag, and GetIncludeEffluent
    ''' reads it back from the same control.
    ''' </summary>
    Public Sub SetIncludeEffluent(IncludeEffluent As Boolean)
        rbIncludeUnmatchedEffluent.Checked = IncludeEffluent
    End Sub

    Public Function GetIncludeEffluent() As Boolean
        Return rbIncludeUnmatchedEffluent.Checked
    End Function

#End Region

    ''' <summary>
    ''' The parameterless constructor sets up controls and colours only; no controller exists yet.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        InitializeCboUnits()
        InitializeCombobox()
        lstExchangers.Sorted = True
        panelHot.BackColor = Util.Form.DefaultBehavior.DefaultBehavior.HOT_CURVE_COLOR()
        panelCold.BackColor = Util.Form.DefaultBehavior.DefaultBehavior.COLD_CURVE_COLOR()
        lbSource.ForeColor = Util.Form.DefaultBehavior.DefaultBehavior.HOT_CURVE_COLOR()
        lbDemand.ForeColor = Util.Form.DefaultBehavior.DefaultBehavior.COLD_CURVE_COLOR()
        lstSource.ForeColor = Util.Form.DefaultBehavior.DefaultBehavior.HOT_CURVE_COLOR()
        lstDemand.ForeColor = Util.Form.DefaultBehavior.DefaultBehavior.COLD_CURVE_COLOR()
        ' The exchanger tab page is captured by index so it can be referred to later.
        mtabExchanger = TabSelector.TabPages(GetExchangerTabIndex())
        PanelDomainInterval.Location = New Point(215, 0)
        PanelDTMin.Location = New Point(374, 0)
        ' With no controller yet, the default temperature-difference values are formatted through
        ' the units utility rather than a controller's default units.
        tbDTMaximum.Text = Units.UnitUtil.FormatNumber(mdecDTMaximum, 0, Nothing)
        tbDTMinimum.Text = Units.UnitUtil.FormatNumber(mdecDTMinimum, 0, Nothing)
        tbDTSteps.Text = Units.UnitUtil.FormatNumber(mdecDTSteps, 0, Nothing)
    End Sub

    ''' <summary>
    ''' The controller is stored before UpdateExchangersAndStreams runs, and the screen size is
    ''' stored before InitializeGraphs, so both are in place when they are needed.
    ''' </summary>
    Public Sub New(ByVal Controller As AnalyseGlobaleController, ByVal ScreenSize As GalviNor.Integration.Framework.BaseFramework.enumScreenSize)
        Me.New()
        mobjController = Controller
        UpdateExchangersAndStreams()
        menumScreenSize = ScreenSize
        AddEventHandlers()
        InitializeGraphs()
        If (marrStreams.Count <= 0) Then
            ShowGraph(BaseFramework.Parser.CurveType.Composite)
        End If
        RenameContainerNameOccur()
        ' The cursor guide line defaults to vertical.
        cboCursorLine.ComboBox.SelectedItem = GuideLine.GuideLineOrientationToString(GuideLine.GuideLineOrientation.Vertical)
        ' These graph mouse handlers are attached here, and also when a controller is assigned
        ' through the Controller property.
        AddHandler mobjGraphs.GraphMouseMove, AddressOf GraphMouseMove
        AddHandler mobjGraphs.GraphZoomChanged, AddressOf GraphZoomChanged
    End Sub
End Class
End Namespace
