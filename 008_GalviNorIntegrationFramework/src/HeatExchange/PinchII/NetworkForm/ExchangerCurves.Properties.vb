' Holds the display state and public settings of a user control that plots exchanger curves: the
' curve type, the screen size, a temperature difference range with a step count, and the
' highlighted exchanger. Each setter stores its value in a backing field first. It then writes the
' value into the matching text box or combo box and calls a refresh or drawing routine, so those
' routines read the new value. The private constructor builds the controls first, then sets
' colours, layout and the starting text-box values.
Imports GalviNor.Units
Imports GalviNor.Util.Form
Imports GalviNor.Util.Form.DefaultBehavior
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm

    Partial Public Class ExchangerCurves
        Inherits System.Windows.Forms.UserControl
        Implements ICloneable

        Private WithEvents ToolBar1 As TD.SandBar.ToolBar
        Private WithEvents SandBarManager1 As TD.SandBar.SandBarManager
        Private WithEvents leftSandBarDock As TD.SandBar.ToolBarContainer
        Private WithEvents rightSandBarDock As TD.SandBar.ToolBarContainer
        Private WithEvents bottomSandBarDock As TD.SandBar.ToolBarContainer
        Private WithEvents topSandBarDock As TD.SandBar.ToolBarContainer

        Private _IndexGraph1 As Integer = -1
        Private _IndexGraph2 As Integer = -1
        Private _IndexGraph3 As Integer = -1
        Private _IndexGraph4 As Integer = -1
        ''' <summary>
        ''' The default range is 0 to 100 Celsius; the DTMinimum and DTMaximum setters replace these
        ''' values.
        ''' </summary>
        Private _DeltaTMinimum As DeltaTemperature = New DeltaTemperature(0D, DeltaTemperature.Unit.Celsius)
        Private _DeltaTMaximum As DeltaTemperature = New DeltaTemperature(100D, DeltaTemperature.Unit.Celsius)
        ''' <summary>
        ''' Stored as Integer, although the DTSteps property exposes it as Decimal.
        ''' </summary>
        Private _DeltaTSteps As Integer = 1
        Private _IndexSelectedGraphic As Integer = 1
        Private _TypeSelectedGraphic As BaseFramework.Parser.CurveType = BaseFramework.Parser.CurveType.Composite
        Private _ScreenSize As BaseFramework.enumScreenSize = BaseFramework.enumScreenSize.Normal
        Private _AnalysisType As InputDataFormatUtil.InputDataFormat = InputDataFormatUtil.InputDataFormat.HeatExchangers
        Private _CompositeCurvePoints As New List(Of PinchPoint)
        Private _HotStartingPoint As Temperature = New Temperature(0D, Temperature.Unit.Celsius)
        ''' <summary>
        ''' The setters' Nothing checks fall back to BaseUnit, so with this default both branches
        ''' show the same unit.
        ''' </summary>
        Private _DTUnit As DeltaTemperature.Unit = DeltaTemperature.Unit.BaseUnit
        Private _HighlightedExchangerID As Guid = Guid.Empty

        Public ReadOnly Property IsLoading() As Boolean
            Get
                Return _IsLoading
            End Get
        End Property

        Public Property SelectedGraphic() As BaseFramework.Parser.CurveType
            Get
                Return _TypeSelectedGraphic
            End Get
            Set(ByVal value As BaseFramework.Parser.CurveType)
                ' The field is assigned before the combo box and the handler are touched, so both
                ' see the new curve type.
                _TypeSelectedGraphic = value
                cboCurveType.SelectedItem = BaseFramework.Parser.CurveTypeToString(_TypeSelectedGraphic)
                ' The handler is called directly with a Nothing sender, so it must not depend on
                ' the sender.
                SelectedCurveChanged(Nothing, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>
        ''' A FullScreen assignment subscribes DeltaTMinChanged to Validating at most once, and
        ''' each other assignment removes that subscription.
        ''' </summary>
        Public Property ScreenSize() As BaseFramework.enumScreenSize
            Get
                Return _ScreenSize
            End Get
            Set(ByVal value As BaseFramework.enumScreenSize)
                _ScreenSize = value
                If value = BaseFramework.enumScreenSize.FullScreen Then
                    RemoveHandler tbDTMin.Validating, AddressOf DeltaTMinChanged
                    AddHandler tbDTMin.Validating, AddressOf DeltaTMinChanged
                Else
                    RemoveHandler tbDTMin.Validating, AddressOf DeltaTMinChanged
                End If
            End Set
        End Property

        Public Property DTMinimum() As DeltaTemperature
            Get
                Return _DeltaTMinimum
            End Get
            Set(ByVal value As DeltaTemperature)
                ' Only the text box shows zero decimals; the stored value keeps full precision.
                _DeltaTMinimum = value
                If _DTUnit IsNot Nothing Then
                    tbDTMinimum.Text = GalviNor.Util.FormatNumber(_DeltaTMinimum.Value(_DTUnit), 0)
                Else
                    tbDTMinimum.Text = GalviNor.Util.FormatNumber(_DeltaTMinimum.Value(DeltaTemperature.Unit.BaseUnit), 0)
                End If
                ' Every range or step assignment redraws the form, so setting all three properties
                ' causes three refreshes.
                RefreshForm()
            End Set
        End Property

        Public Property DTMaximum() As DeltaTemperature
            Get
                Return _DeltaTMaximum
            End Get
            Set(ByVal value As DeltaTemperature)
                _DeltaTMaximum = value
                ' The maximum is shown in the same unit as the minimum, falling back to BaseUnit
                ' when no display unit is set.
                tbDTMaximum.Text = GalviNor.Util.FormatNumber(_DeltaTMaximum.Value(If(_DTUnit IsNot Nothing, _DTUnit, DeltaTemperature.Unit.BaseUnit)), 0)
                RefreshForm()
            End Set
        End Property

        Public Property DTSteps() As Decimal
            Get
                Return _DeltaTSteps
            End Get
            Set(ByVal value As Decimal)
                ' CInt rounds halves to the nearest even number, so 2.5 becomes 2 and 3.5 becomes
                ' 4.
                _DeltaTSteps = CInt(value)
                ' The text is built from the rounded integer, so the box shows the value that was
                ' actually stored.
                tbDTSteps.Text = GalviNor.Util.FormatNumber(CDec(_DeltaTSteps), 0)
                RefreshForm()
            End Set
        End Property

        Public Property HighlightedExchangerID() As Guid
            Get
                Return _HighlightedExchangerID
            End Get
            Set(ByVal value As Guid)
                ' The field is set before the redraw so the composite curve drawing can use the
                ' new ID; the list selection follows afterwards.
                _HighlightedExchangerID = value
                AffichageCourbecomposite()
                SelectExchanger(value)
            End Set
        End Property

        Public Sub SetIncludeEffluent(ByVal IncludeEffluent As Boolean)
            rbIncludeUnmatchedEffluent.Checked = IncludeEffluent
        End Sub

        ''' <summary>
        ''' Reads the radio button itself rather than a field, so the result always matches what the
        ''' user sees.
        ''' </summary>
        Public Function GetIncludeEffluent() As Boolean
            Return rbIncludeUnmatchedEffluent.Checked
        End Function

        ''' <summary>
        ''' Being Private, this constructor lets only code inside the class create instances.
        ''' </summary>
        Private Sub New()
            InitializeComponent()
            ' These initialisers run after InitializeComponent because they work on controls it
            ' creates.
            InitializeCboUnits()
            InitializeCombobox()
            InitializeContextMenu()
            Me.lstExchangers.Sorted = True

            '--initialize color by default
            Me.panelHot.BackColor = HOT_CURVE_COLOR()
            Me.panelCold.BackColor = COLD_CURVE_COLOR()
            Me.lbSource.ForeColor = HOT_CURVE_COLOR()
            Me.lbDemand.ForeColor = COLD_CURVE_COLOR()
            Me.lstSource.ForeColor = HOT_CURVE_COLOR()
            Me.lstDemand.ForeColor = COLD_CURVE_COLOR()
            cmdFullScreen1.Image = GalviNor.Util.Image.AddColorFilter(cmdFullScreen1.Image, ColorTheme.Heading2_ForeColor, 255)
            cmdFullScreen2.Image = GalviNor.Util.Image.AddColorFilter(cmdFullScreen2.Image, ColorTheme.Heading2_ForeColor, 255)

            ' Caches the exchanger tab page, chosen by the index GetExchangerTabIndex returns.
            _TabExchanger = TabSelector.TabPages(GetExchangerTabIndex())

            ' The curve-type panel takes over the case-analysed panel's position, and that panel
            ' is hidden.
            PanelCurveType.Top = PanelCaseAnalysed.Top
            PanelCurveType.Left = PanelCaseAnalysed.Left
            PanelCaseAnalysed.Visible = False
            PanelDomainInterval.Location = New System.Drawing.Point(209, 0)
            PanelDTMin.Location = New System.Drawing.Point(374, 0)

            ' The text boxes are filled directly instead of through the property setters, so no
            ' RefreshForm call happens during construction.
            Me.tbDTMaximum.Text = GalviNor.Util.FormatNumber(DTMaximum.Value(DeltaTemperature.Unit.BaseUnit), 0)
            Me.tbDTMinimum.Text = GalviNor.Util.FormatNumber(DTMinimum.Value(DeltaTemperature.Unit.BaseUnit), 0)
            ' Uses ToString rather than FormatNumber, unlike the DTSteps setter.
            Me.tbDTSteps.Text = _DeltaTSteps.ToString

        End Sub

    End Class

End Namespace
