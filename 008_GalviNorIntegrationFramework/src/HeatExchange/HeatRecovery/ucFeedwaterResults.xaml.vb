' Code-behind for a WPF results panel that shows base and proposed figures for one feedwater
' stream in the heat recovery study. The second constructor stores the controller and the
' feedwater name and attaches event handlers. RefreshForm then resolves the related make-up and
' condensate return streams through the controller's IHRViewToControllerTunnel, asks the
' HeatRecoveryResultsBuilder for each displayed row, and finishes with the localized labels. Until
' a controller is supplied, RefreshForm does nothing, so the parameterless constructor alone
' yields an empty panel.
Imports GalviNor.Integration.Framework.HeatExchange.Stream.BoilerStreams
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery.Vue
Imports System.Windows
Imports System.Windows.Controls
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery.Tunnel

Namespace HeatExchange.HeatRecovery
Partial Public Class ucFeedwaterResults
    Inherits ucResults
#Region "Constants"
    ''' <summary>
    ''' Resource id for the total heat recovery caption, resolved with ResourcesUtil.GetString in
    ''' UpdateFormLabels.
    ''' </summary>
    Private Const STR_TOTAL_HEAT_RECOVERY As Integer = 1093 'Total heat Recovery
#End Region
#Region "Attributes"
    ''' <summary>
    ''' Name of the feedwater equipment this panel shows. It is the lookup key for the related
    ''' streams and for the result lines.
    ''' </summary>
    Private mstrFeedwaterName As String = ""
#End Region
#Region "Properties"
    Public Property StreamName() As String
        Get
            Return mstrFeedwaterName
        End Get
        Set(ByVal value As String)
            mstrFeedwaterName = value
        End Set
    End Property
#End Region
#Region "Constructor"
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' The theme is applied right after InitializeComponent, so every construction path gets
        ' it, including the chained call from the second constructor.
        ChangeRender(Util.Form.ColorThemeType.Zallanex)
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' Me.New() runs first, so the controls and theme exist before the controller and name are
    ''' stored and AddEventHandlers is called.
    ''' </summary>
    Public Sub New(ByRef Controller As HeatRecoveryController, FeedwaterName As String)
        'Call default constructor
        Me.New()
        _Controller = Controller
        mstrFeedwaterName = FeedwaterName
        AddEventHandlers()
    End Sub

    Public Overrides Sub RefreshForm()
        ' Leaves the panel untouched when it was built with the parameterless constructor, which
        ' never sets _Controller.
        If _Controller Is Nothing Then Return
        'Get Equipment into individual variable to make the code more readable
        Dim EquipmentBase As BaseEquipment = _Controller.ModelBase.Equipments.Find(mstrFeedwaterName)
        Dim EquipmentProposed As BaseEquipment = _Controller.ModelProposed.Equipments.Find(mstrFeedwaterName)

        ' Each stream is requested twice, with False and then True as the first argument, and the
        ' results are kept as the base and proposed variants. Either result may be Nothing, which
        ' the checks below handle.
        Dim MakeUpStreamBase As MakeUpStream = CType(_Controller, IHRViewToControllerTunnel).GetMakeUpStream(False, "", mstrFeedwaterName)
        Dim MakeUpStreamProposed As MakeUpStream = CType(_Controller, IHRViewToControllerTunnel).GetMakeUpStream(True, "", mstrFeedwaterName)

        Dim CondensateReturnStreamBase As CondensateReturnStream = CType(_Controller, IHRViewToControllerTunnel).GetCondensateReturnStream(False, "", mstrFeedwaterName)
        Dim CondensateReturnStreamProposed As CondensateReturnStream = CType(_Controller, IHRViewToControllerTunnel).GetCondensateReturnStream(True, "", mstrFeedwaterName)

        Dim CondensateReturnStreamName As String = ""
        Dim MakeUpStreamName As String = ""

        'From StreamName to the real stream name...
        If Not CondensateReturnStreamBase Is Nothing Then
            CondensateReturnStreamName = CondensateReturnStreamBase.Name
        End If
        If Not CondensateReturnStreamProposed Is Nothing Then
            CondensateReturnStreamName = CondensateReturnStreamProposed.Name
        End If
        If Not MakeUpStreamBase Is Nothing Then
            MakeUpStreamName = MakeUpStreamBase.Name
        End If
        If Not MakeUpStreamProposed Is Nothing Then
            MakeUpStreamName = MakeUpStreamProposed.Name
        End If

        ' Each numeric first argument is passed to BuildLine unchanged. The make-up and
        ' heat-in-condensate rows use the resolved stream names, while the feedwater rows use
        ' mstrFeedwaterName. The last row reuses code 102 with the condensate return name, which
        ' lines it up with the feedwater heat-recovered row.
        LineMakeUpFlow.Node = CType(_Controller.ResultsBuilder, HeatRecoveryResultsBuilder).BuildLine(3, MakeUpStreamName)
        LineFeedwaterFlow.Node = CType(_Controller.ResultsBuilder, HeatRecoveryResultsBuilder).BuildLine(3, mstrFeedwaterName)
        LineFeedwaterTout.Node = CType(_Controller.ResultsBuilder, HeatRecoveryResultsBuilder).BuildLine(1, mstrFeedwaterName)
        LineFeedwaterEnergyRequiredToReach.Node = CType(_Controller.ResultsBuilder, HeatRecoveryResultsBuilder).BuildLine(306, mstrFeedwaterName)
        LineFeedwaterHeatRecovered.Node = CType(_Controller.ResultsBuilder, HeatRecoveryResultsBuilder).BuildLine(102, mstrFeedwaterName)
        LineHeatInCondensateReturn.Node = CType(_Controller.ResultsBuilder, HeatRecoveryResultsBuilder).BuildLine(102, CondensateReturnStreamName)
    
        ' Labels are reset on every refresh, not only at construction, so they always follow the
        ' current ResourcesUtil strings.
        UpdateFormLabels()
    End Sub
    ''' <summary>
    ''' Sets only the caption text. The figures themselves come from the line nodes assigned in
    ''' RefreshForm.
    ''' </summary>
    Protected Overrides Sub UpdateFormLabels()
        lbTotalHeatRecovery.Text = ResourcesUtil.GetString(STR_TOTAL_HEAT_RECOVERY)
        lbUnit.Text = ResourcesUtil.GetString(STR_UNIT)
        lbBase.Text = ResourcesUtil.GetString(STR_BASE)
        lbProposed.Text = ResourcesUtil.GetString(STR_PROPOSED)
        lbDifference.Text = ResourcesUtil.GetString(STR_DIFFERENCE)
    End Sub
#End Region
End Class
End Namespace
