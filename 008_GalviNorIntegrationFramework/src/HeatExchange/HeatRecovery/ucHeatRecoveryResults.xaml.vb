' Shows one stream's heat recovery results as rows of line nodes: a flow-rate row that appears
' only for furnace loop elements, then total heat recovery, hot utility and annual cost rows. The
' control is built with a controller and a stream name. RefreshForm looks the stream up in both
' the base and proposed models, asks the controller's results builder for each row's node, and
' then reapplies the labels.
Imports System.Windows
Imports GalviNor.Integration.LanguageResources

Namespace HeatExchange.HeatRecovery
Public Class ucHeatRecoveryResults
    Inherits ucResults

#Region "Variables"
    Private Const STR_TOTAL_HEAT_RECOVERY As Integer = 1093
    Private mstrStreamName As String = ""

#End Region

#Region "Properties"
    Public Property StreamName As String
        Get
            Return mstrStreamName
        End Get
        Set(value As String)
            mstrStreamName = value
        End Set
    End Property
#End Region

#Region "Constructor"

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

        ChangeRender(Nothing)
    End Sub

    ''' <summary>
    ''' Me.New runs first so InitializeComponent has created the rows before the controller and
    ''' stream name are stored; event handlers are attached last, once _Controller is set.
    ''' </summary>
    Public Sub New(ByRef Controller As HeatRecoveryController, ByVal StreamName As String)
        Me.New()
        _Controller = Controller
        mstrStreamName = StreamName
        AddEventHandlers()
    End Sub

#End Region

#Region "Methods"

    Public Overrides Sub RefreshForm()
        ' A control made with the parameterless constructor has no controller, so a refresh leaves
        ' every row untouched.
        If _Controller Is Nothing Then
            Return
        End If
        Dim _stB = _Controller.ModelBase.Equipments.Find(mstrStreamName)
        Dim _stP = _Controller.ModelProposed.Equipments.Find(mstrStreamName)

        ' The row shows if either model holds a furnace loop element under this name; a Find
        ' result of Nothing fails both TypeOf tests, so a name missing from both models collapses
        ' the row.
        If (TypeOf _stB Is Stream.FurnaceStreams.FurnaceLoopElement) _
            Or (TypeOf _stP Is Stream.FurnaceStreams.FurnaceLoopElement) Then
            ' CType throws unless the controller's ResultsBuilder is a HeatRecoveryResultsBuilder;
            ' every row passes the same stream name with its own fixed field code.
            LineStreamFlowRate.Node = CType(_Controller.ResultsBuilder, HeatRecoveryResultsBuilder).BuildLine(3, mstrStreamName)
            LineStreamFlowRate.Visibility = Visibility.Visible
        Else
            LineStreamFlowRate.Visibility = Visibility.Collapsed
        End If
        LineTotalHeatRecovery.Node = CType(_Controller.ResultsBuilder, HeatRecoveryResultsBuilder).BuildLine(102, mstrStreamName)
        LineHotUtility.Node = CType(_Controller.ResultsBuilder, HeatRecoveryResultsBuilder).BuildLine(104, mstrStreamName)
        LineHotProutAnnualCost.Node = CType(_Controller.ResultsBuilder, HeatRecoveryResultsBuilder).BuildLine(105, mstrStreamName)

        ' Labels are set again on each refresh, so a language change shows up on the next
        ' RefreshForm.
        UpdateFormLabels()
    End Sub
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
