' Lets the user edit the exchanger settings of an NTU calculator and reports the result through an
' event. The public constructor fills the combo boxes, selects the strings for the calculator's
' current values and localizes all captions. Choosing an exchanger type shows only the panel that
' belongs to it. OK parses the selections back into values, writes them into the held calculator,
' raises NTUCalculatorChanged with a calculator built from it, and closes the form. Cancel only
' closes, so no event is raised.
Imports GalviNor.Util.Form
Imports GalviNor.Integration.LanguageResources

Public Class frmHxDefinition

#Region "Events"

    ''' <summary>
    ''' Raised only from OkClick. The argument is a new calculator constructed from the edited one,
    ''' not the held instance.
    ''' </summary>
    Public Event NTUCalculatorChanged(ByVal NTUCalculator As HeatExchange.HeatExchanger.NTU.NTUCalculator)

#End Region

#Region "Class members"

    ''' <summary>
    ''' Holds either the instance passed to the constructor or a new default one when Nothing was
    ''' passed. OkClick writes into it directly, so a caller's instance is changed in place.
    ''' </summary>
    Private mobjNTUCalculator As HeatExchange.HeatExchanger.NTU.NTUCalculator

#End Region

#Region "Constants"


    ''' <summary>
    ''' Resource string IDs that UpdateFormLabels passes to ResourcesUtil.GetString with the current
    ''' language.
    ''' </summary>
    Private Const STR_SHELL_AND_TUBE As Integer = 959
    Private Const STR_HX_TYPE_SMALL As Integer = 1311
    Private Const STR_OK As Integer = 3604
    Private Const STR_CANCEL As Integer = 3605

    Private Const STR_HEAT_EXCHANGER_DEFINITION As Integer = 9200
    Private Const STR_CONCENTRIC_TUBE As Integer = 9201
    Private Const STR_FLOW_ARRANGEMENT_SMALL As Integer = 9202
    Private Const STR_NBR_OF_SHELL_PASSES_SMALL As Integer = 9203
    Private Const STR_CROSS_FLOW As Integer = 9204
    Private Const STR_MIXED_STREAM_SMALL As Integer = 9205

#End Region

#Region "Constructor"

    ''' <summary>
    ''' This constructor is private, so the form can only be created through the one that takes a
    ''' calculator. The lists are filled here first, because the public constructor's SelectedItem
    ''' assignments are matched against items already in the lists.
    ''' </summary>
    Private Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        DefaultBehavior.DefaultBehavior.InitializeForm(Me)
        ' The handlers are attached before the public constructor sets cboHxType.SelectedItem.
        ' That assignment therefore fires HxTypeChanged, which shows the right panel when the form
        ' opens.
        InitializeEventHandler()
        InitializeCombobox()
    End Sub

    Public Sub New(ByVal NTUCalculator As HeatExchange.HeatExchanger.NTU.NTUCalculator)
        Me.New()

        mobjNTUCalculator = NTUCalculator

        If (mobjNTUCalculator Is Nothing) Then
            mobjNTUCalculator = New HeatExchange.HeatExchanger.NTU.NTUCalculator()
        End If

        ' Each value goes through the same ToString helper that filled the list, so the string can
        ' match an existing item.
        cboHxType.SelectedItem = HeatExchange.HeatExchanger.ModuleExchanger.HxTypeToString(mobjNTUCalculator.HxType)
        cboFlowArrangement.SelectedItem = HeatExchange.HeatExchanger.ModuleExchanger.FlowArrangementToString(mobjNTUCalculator.FlowArrangement)
        cboMixedStream.SelectedItem = HeatExchange.HeatExchanger.ModuleExchanger.MixedStreamToString(mobjNTUCalculator.MixedStream)
        tbShellPasses.Value = mobjNTUCalculator.ShellPasses

        UpdateFormLabels()
    End Sub

#End Region

#Region "Initialisation"

    Private Sub InitializeEventHandler()
        AddHandler cboHxType.MouseWheel, AddressOf DefaultBehavior.DefaultBehavior.Combobox_MouseWheel
        AddHandler cboFlowArrangement.MouseWheel, AddressOf DefaultBehavior.DefaultBehavior.Combobox_MouseWheel
        AddHandler cboMixedStream.MouseWheel, AddressOf DefaultBehavior.DefaultBehavior.Combobox_MouseWheel

        AddHandler Me.cboHxType.SelectedIndexChanged, AddressOf HxTypeChanged
        AddHandler Me.cmdCancel.Click, AddressOf CancelClick
        AddHandler Me.cmdOk.Click, AddressOf OkClick
    End Sub

    ''' <summary>
    ''' Four exchanger types are offered. Plate has no panel, so selecting it hides all three
    ''' panels.
    ''' </summary>
    Private Sub InitializeCombobox()
        cboHxType.Items.Clear()
        cboHxType.Items.Add(HeatExchange.HeatExchanger.ModuleExchanger.HxTypeToString(HeatExchange.HeatExchanger.enumHxType.ConcentricTube))
        cboHxType.Items.Add(HeatExchange.HeatExchanger.ModuleExchanger.HxTypeToString(HeatExchange.HeatExchanger.enumHxType.ShellAndTube))
        cboHxType.Items.Add(HeatExchange.HeatExchanger.ModuleExchanger.HxTypeToString(HeatExchange.HeatExchanger.enumHxType.CrossFlow))
        cboHxType.Items.Add(HeatExchange.HeatExchanger.ModuleExchanger.HxTypeToString(HeatExchange.HeatExchanger.enumHxType.Plate))

        cboFlowArrangement.Items.Clear()
        cboFlowArrangement.Items.Add(HeatExchange.HeatExchanger.ModuleExchanger.FlowArrangementToString(HeatExchange.HeatExchanger.enumFlowArrangement.ParallelFlow))
        cboFlowArrangement.Items.Add(HeatExchange.HeatExchanger.ModuleExchanger.FlowArrangementToString(HeatExchange.HeatExchanger.enumFlowArrangement.CounterFlow))

        cboMixedStream.Items.Clear()
        cboMixedStream.Items.Add(HeatExchange.HeatExchanger.ModuleExchanger.MixedStreamToString(HeatExchange.HeatExchanger.enumMixedStream.HotStream))
        cboMixedStream.Items.Add(HeatExchange.HeatExchanger.ModuleExchanger.MixedStreamToString(HeatExchange.HeatExchanger.enumMixedStream.ColdStream))
    End Sub

    ''' <summary>
    ''' Called only from the constructor, so a language change made while the form is open is not
    ''' reflected.
    ''' </summary>
    Private Sub UpdateFormLabels()
        Me.Text = ResourcesUtil.GetString(STR_HEAT_EXCHANGER_DEFINITION, LanguageSelection.Current)
        Me.Label1.Text = ResourcesUtil.GetString(STR_HX_TYPE_SMALL, LanguageSelection.Current)
        Me.panelConcentricTube.Text = ResourcesUtil.GetString(STR_CONCENTRIC_TUBE, LanguageSelection.Current)
        Me.Label2.Text = ResourcesUtil.GetString(STR_FLOW_ARRANGEMENT_SMALL, LanguageSelection.Current)
        Me.panelShellAndTube.Text = ResourcesUtil.GetString(STR_SHELL_AND_TUBE, LanguageSelection.Current)
        Me.Label4.Text = ResourcesUtil.GetString(STR_NBR_OF_SHELL_PASSES_SMALL, LanguageSelection.Current)
        Me.panelCrossFlow.Text = ResourcesUtil.GetString(STR_CROSS_FLOW, LanguageSelection.Current)
        Me.Label6.Text = ResourcesUtil.GetString(STR_MIXED_STREAM_SMALL, LanguageSelection.Current)

        Me.cmdOk.Text = ResourcesUtil.GetString(STR_OK, LanguageSelection.Current)
        Me.cmdCancel.Text = ResourcesUtil.GetString(STR_CANCEL, LanguageSelection.Current)
    End Sub

#End Region

#Region "Event Handler"

    Private Sub CancelClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub OkClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The Parse helpers reverse the ToString helpers used to fill the lists. All four settings
        ' are saved, including ones whose panel is hidden.
        mobjNTUCalculator.HxType = HeatExchange.HeatExchanger.ModuleExchanger.ParseHxType(CStr(cboHxType.SelectedItem))
        mobjNTUCalculator.FlowArrangement = HeatExchange.HeatExchanger.ModuleExchanger.ParseFlowArrangement(CStr(cboFlowArrangement.SelectedItem))
        mobjNTUCalculator.MixedStream = HeatExchange.HeatExchanger.ModuleExchanger.ParseMixedStream(CStr(cboMixedStream.SelectedItem))
        ' If Value is fractional, Convert.ToInt32 rounds to the nearest integer with ties going to
        ' even, so 2.5 becomes 2.
        mobjNTUCalculator.ShellPasses = Convert.ToInt32(tbShellPasses.Value)

        RaiseEvent NTUCalculatorChanged(New HeatExchange.HeatExchanger.NTU.NTUCalculator(mobjNTUCalculator))

        Me.Close()
    End Sub

    Private Sub HxTypeChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Hiding every panel first keeps at most one visible. A type with no matching Case, such
        ' as Plate, leaves all three hidden.
        Me.panelConcentricTube.Visible = False
        Me.panelShellAndTube.Visible = False
        Me.panelCrossFlow.Visible = False

        Select Case HeatExchange.HeatExchanger.ModuleExchanger.ParseHxType(CStr(Me.cboHxType.SelectedItem))
            Case HeatExchange.HeatExchanger.enumHxType.ConcentricTube
                Me.panelConcentricTube.Visible = True
            Case HeatExchange.HeatExchanger.enumHxType.ShellAndTube
                Me.panelShellAndTube.Visible = True
            Case HeatExchange.HeatExchanger.enumHxType.CrossFlow
                Me.panelCrossFlow.Visible = True
        End Select
    End Sub

#End Region

End Class
