' Shows the details of one heat exchanger, looked up by name in the controller. It displays the
' exchanger's duty and, for its hot and cold streams, the fluid type, initial and final
' temperature and flow rate, each converted to the controller's default units. The constructor
' stores the controller and the exchanger name, wires the Close button, translates the static
' captions and applies the colour theme. The value labels are filled only later, when the Load
' event calls RefreshForm. RefreshForm can be called again to re-read the data; labels for an
' exchanger or stream that is not found keep their previous text.
Imports System.Windows.Forms
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Util.Form

Namespace HeatExchange.PinchI
Public Class frmDetails
    Inherits System.Windows.Forms.Form
    Implements IMultiLangualForm

    '---------------------------------------------------------------------------------------------------------
    ' Textes
    '---------------------------------------------------------------------------------------------------------
    Private Const STR_DUTY As Integer = 956
    Private Const STR_HOT_STREAM As Integer = 966
    Private Const STR_COLD_STREAM As Integer = 967
    Private Const STR_INIT_TEMP As Integer = 1304
    Private Const STR_FLOW_RATE As Integer = 1306
    Private Const STR_FINAL_TEMP As Integer = 1413
    Private Const STR_STREAM_TYPE_SMALL As Integer = 7300
    Private Const STR_CLOSE As Integer = 7301

    ''' <summary>
    ''' Source of the exchanger list, the stream list, the default units and the main controller's
    ''' colour theme; set once in the constructor and read on every refresh.
    ''' </summary>
    Private mobjController As AnalyseGlobaleController = Nothing
    ''' <summary>
    ''' Used as the exchanger lookup key, as the window title and as the owner key when looking up
    ''' the two streams.
    ''' </summary>
    Private mstrExchangerName As String

    Public Sub New(ByVal Controller As AnalyseGlobaleController, ByVal ExchangerName As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        Util.Form.DefaultBehavior.DefaultBehavior.InitializeForm(Me)
        InitializeComponent()

        ' The side panels take the hot and cold curve colours so the columns match the curves
        ' drawn elsewhere.
        PanelHot.BackColor = Util.Form.DefaultBehavior.DefaultBehavior.HOT_CURVE_COLOR
        PanelCold.BackColor = Util.Form.DefaultBehavior.DefaultBehavior.COLD_CURVE_COLOR

        'Add any initialization after the InitializeComponent() call.
        mobjController = Controller
        mstrExchangerName = ExchangerName
        ' Handlers and captions are set after InitializeComponent because the controls must exist
        ' first; numeric values wait for Load.
        Me.AddEventHandlers()
        Me.UpdateFormLabels()

        ' Only the form background and the Close button are themed; see ChangeRender.
        Me.ChangeRender(Controller.MainController.ColorTheme)
    End Sub

    Private Sub AddEventHandlers() Implements IForm.AddEventHandlers
        AddHandler cmdClose.Click, AddressOf Close_Form
    End Sub

    Private Sub RemoveEventHandlers() Implements IForm.RemoveEventHandlers

    End Sub

    Public Sub RefreshForm() Implements IForm.RefreshForm
        Dim objExchanger As HeatExchanger.HeatExchanger
        Dim objStream As ProcessStream

        ' When no exchanger has this name, the whole block below is skipped and only the title is
        ' updated.
        objExchanger = mobjController.HeatExchangers.Find(mstrExchangerName)

        ' The title is set before the lookup result is checked, so it shows the name even for a
        ' missing exchanger.
        Me.Text = mstrExchangerName

        If Not objExchanger Is Nothing Then

            ' Duty is read in the default HeatLoad unit; its unit symbol is written further down
            ' from the same default-unit entry, so value and symbol stay consistent.
            lblDuty.Text = Util.UtilModule.FormatNumber(objExchanger.Duty.Value(mobjController.DefaultUnits.Item(Units.enumUnitType.HeatLoad)), 1, Nothing)
            lbHotStream.Text = ResourcesUtil.GetString(STR_HOT_STREAM, LanguageSelection.Default) & " - " & objExchanger.HotStreamName
            lbColdStream.Text = ResourcesUtil.GetString(STR_COLD_STREAM, LanguageSelection.Default) & " - " & objExchanger.ColdStreamName

            'Retrieving hot stream info
            objStream = mobjController.AllStreams.Find(mstrExchangerName, objExchanger.HotStreamName)
            If Not objStream Is Nothing Then
                lblHotStreamType.Text = Stream.StreamType.StreamTypeToString(objStream.FluidType)
                ' For a utility stream, both temperature labels show Decimal.MaxValue formatted
                ' instead of the stream's own temperatures. Its flow rate is still shown.
                If ProcessStream.IsUtility(objStream.FluidType) Then
                    lblHotInitialTemperature.Text = Util.UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
                    lblHotFinalTemperature.Text = Util.UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)

                Else
                    lblHotInitialTemperature.Text = Util.UtilModule.FormatNumber(objStream.InitialTemperature.Value(mobjController.DefaultUnits.Item(Units.enumUnitType.Temperature)), 1, Nothing)
                    lblHotFinalTemperature.Text = Util.UtilModule.FormatNumber(objStream.FinalTemperature.Value(mobjController.DefaultUnits.Item(Units.enumUnitType.Temperature)), 1, Nothing)
                End If
                lblHotFlowRate.Text = Util.UtilModule.FormatNumber(objStream.FlowRate.Value(mobjController.DefaultUnits.Item(Units.enumUnitType.massFlow)), 1, Nothing)
            End If

            'Retrieving cold stream info
            objStream = mobjController.AllStreams.Find(mstrExchangerName, objExchanger.ColdStreamName)
            If Not objStream Is Nothing Then
                lblColdStreamType.Text = Stream.StreamType.StreamTypeToString(objStream.FluidType)
                If ProcessStream.IsUtility(objStream.FluidType) Then
                    lblColdInitialTemperature.Text = Util.UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
                    lblColdFinalTemperature.Text = Util.UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
                Else
                    lblColdInitialTemperature.Text = Util.UtilModule.FormatNumber(objStream.InitialTemperature.Value(mobjController.DefaultUnits.Item(Units.enumUnitType.Temperature)), 1, Nothing)
                    lblColdFinalTemperature.Text = Util.UtilModule.FormatNumber(objStream.FinalTemperature.Value(mobjController.DefaultUnits.Item(Units.enumUnitType.Temperature)), 1, Nothing)
                End If
                lblColdFlowRate.Text = Util.UtilModule.FormatNumber(objStream.FlowRate.Value(mobjController.DefaultUnits.Item(Units.enumUnitType.massFlow)), 1, Nothing)
            End If

            'Retrieving stream units
            lblHotInitialTemperatureUnit.Text = mobjController.DefaultUnits.Item(Units.enumUnitType.Temperature).Symbol
            lblHotFinalTemperatureUnit.Text = mobjController.DefaultUnits.Item(Units.enumUnitType.Temperature).Symbol
            lbFlowRateHotUnit.Text = mobjController.DefaultUnits.Item(Units.enumUnitType.massFlow).Symbol

            lblXColdInitialTemperatureUnit.Text = mobjController.DefaultUnits.Item(Units.enumUnitType.Temperature).Symbol
            lblXColdFinalTemperatureUnit.Text = mobjController.DefaultUnits.Item(Units.enumUnitType.Temperature).Symbol
            lbFlowRateColdUnit.Text = mobjController.DefaultUnits.Item(Units.enumUnitType.massFlow).Symbol

            'Retrieving exchanger units
            lblXDutyUnit.Text = mobjController.DefaultUnits.Item(Units.enumUnitType.HeatLoad).Symbol

        End If
    End Sub

    ''' <summary>
    ''' Sets only the fixed captions and the Close text; the value labels are not touched here. It
    ''' is called once, from the constructor.
    ''' </summary>
    Private Sub UpdateFormLabels() Implements IMultiLangualForm.UpdateFormLabels
        ' Translate texts
        lblXHotStreamType.Text = ResourcesUtil.GetString(STR_STREAM_TYPE_SMALL, LanguageSelection.Default)
        lblXHotTemperatureIn.Text = ResourcesUtil.GetString(STR_INIT_TEMP, LanguageSelection.Default)
        lblXHotTemperatureOut.Text = ResourcesUtil.GetString(STR_FINAL_TEMP, LanguageSelection.Default)
        lblXHotFlowRate.Text = ResourcesUtil.GetString(STR_FLOW_RATE, LanguageSelection.Default)

        lblXColdStreamType.Text = ResourcesUtil.GetString(STR_STREAM_TYPE_SMALL, LanguageSelection.Default)
        lblXColdTemperatureIn.Text = ResourcesUtil.GetString(STR_INIT_TEMP, LanguageSelection.Default)
        lblXColdTemperatureOut.Text = ResourcesUtil.GetString(STR_FINAL_TEMP, LanguageSelection.Default)
        lblXColdFlowRate.Text = ResourcesUtil.GetString(STR_FLOW_RATE, LanguageSelection.Default)

        lblXDuty.Text = ResourcesUtil.GetString(STR_DUTY, LanguageSelection.Default)
        cmdClose.Text = ResourcesUtil.GetString(STR_CLOSE, LanguageSelection.Default)
    End Sub

    ''' <summary>
    ''' Applies the theme passed in. The constructor passes the main controller's current
    ''' ColorTheme.
    ''' </summary>
    Private Sub ChangeRender(ByVal ColorTheme As ColorThemeType)
        Me.BackColor = Util.Form.ColorTheme.WindowColor(ColorTheme)
        Util.Form.ColorTheme.ApplyThemeTo(cmdClose, ColorTheme)
    End Sub

    Private Sub Close_Form(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub


    ''' <summary>
    ''' The first fill of the value labels happens here rather than in the constructor, once the
    ''' form is loading for display.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.RefreshForm()
    End Sub


End Class
End Namespace
