' A dialog that shows the heat exchangers and unmatched streams extracted from the selected
' analysis modules. It lets the user tick which ones to keep and merge unmatched streams into
' groups. RefreshForm splits marrExchangers into two grids: matched exchangers, and unmatched
' streams without a group. It then adds one combined row per group, recalculated by the boiler,
' compressed-air or refrigeration controller. Grouping and group editing go through
' frmGroupUnmatched, tag the member entries with the group name and refresh the grids. Grid edits
' only change the Selected flag of entries in marrExchangers. After OK the caller reads
' ExchangersInfo and Groups.
#Region "Imports"

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util.UtilModule
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Util.Form
Imports GalviNor.Units

#End Region

Namespace HeatExchange.PinchI
Public Class frmHeatExchangerExtraction

#Region "Constants"

    ''' <summary>
    ''' Resource identifiers passed to ResourcesUtil.GetString in UpdateFormLabels to build the
    ''' localized captions.
    ''' </summary>
    Const STR_OK As Int32 = 3604
    Const STR_CANCEL As Int32 = 3605
    Const STR_HEAT_EXCHANGERS As Int32 = 7100
    Const STR_HEAT_EXCHANGERS_EXTRACTION As Int32 = 7600
    Const STR_CURRENT_MODE As Int32 = 7601
    Const STR_UNMATCHED_STREAMS As Int32 = 7602
    Const STR_GROUP_UNMATCHED_STREAMS As Int32 = 7603
    Const STR_COMPRESSED_AIR_UNMATCHED_STREAM_DIRECT As Int32 = 7604

#End Region

#Region "Variables"

    ''' <summary>
    ''' Supplies the current ModuleList and, through MainController, the per-module calculation
    ''' controllers and the colour theme.
    ''' </summary>
    Private mobjcontroller As AnalyseGlobaleController = Nothing
    ''' <summary>
    ''' Full extracted list, matched and unmatched. Grid edits change it in place, and ReExtractData
    ''' and EditGroup replace it with a new list.
    ''' </summary>
    Private marrExchangers As New ExchangerList
    ''' <summary>
    ''' Rebuilt on each RefreshForm from the unmatched entries of marrExchangers, grouped ones
    ''' included. It is the candidate list handed to the grouping dialog.
    ''' </summary>
    Private marrUnmatched As New ExchangerList
    Private marrGroups As New GroupList
    ''' <summary>
    ''' Chooses the proposed or the existing calculation in every group computation and group
    ''' filter.
    ''' </summary>
    Private mboolIsProposed As Boolean = False
    ''' <summary>
    ''' Raised in the Load handler so that ReExtractData returns at once while the checkbox is being
    ''' synced.
    ''' </summary>
    Private mboolIsLoading As Boolean = False

#End Region

#Region "Properties"

    ''' <summary>
    ''' Returns the current list object. After a re-extraction or a group edit, this is not the list
    ''' given to the constructor.
    ''' </summary>
    Public ReadOnly Property ExchangersInfo() As ExchangerList
        Get
            Return marrExchangers
        End Get
    End Property

    Public ReadOnly Property Groups() As GroupList
        Get
            Return marrGroups
        End Get
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Fields are assigned before InitializeComponent, but the grids are first filled in the Load
    ''' handler through RefreshForm.
    ''' </summary>
    Public Sub New(ByVal Controller As AnalyseGlobaleController, ByVal Exchangers As ExchangerList, ByVal Groups As GroupList, ByVal IsProposed As Boolean, Optional ByVal ColorTheme As ColorThemeType = ColorThemeType.Default)
        mobjcontroller = Controller
        marrExchangers = Exchangers
        marrGroups = New GroupList(Groups)
        mboolIsProposed = IsProposed
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        DefaultBehavior.DefaultBehavior.InitializeForm(CType(Me, Form))
        InitializeEventHandlers()
        ChangeRender(ColorTheme)
    End Sub

    Private Sub InitializeEventHandlers()
        AddHandler cmdCancel.Click, AddressOf cmdCancel_Click
        AddHandler cmdOK.Click, AddressOf cmdOK_Click
        AddHandler cmdGroup.Click, AddressOf cmdGroup_Click
        ' Every click on the checkbox re-runs the whole extraction with the new direct-extraction
        ' setting.
        AddHandler chkUnmatchedCompressedAir.Click, Sub() ReExtractData()
        AddHandler ExchangerGrid.RowUpdated, AddressOf ExchangerUpdated
        AddHandler UnmatchedStreamGrid.RowUpdated, AddressOf UnmatchedStreamUpdated
        AddHandler UnmatchedStreamGrid.StreamDoubleClick, AddressOf UnmatchedStreamDoubleClick
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Rebuilds both grids and marrUnmatched from scratch, so it is safe to call after any change
    ''' to marrExchangers or marrGroups. Example: one matched entry and two unmatched entries, one
    ''' of which has GroupName "G1". The exchanger grid gets one row, the stream grid gets one row,
    ''' and marrUnmatched gets two entries.
    ''' </summary>
    Public Sub RefreshForm()
        Dim intHeatExchangerCount As Int32 = 0
        Dim intUnmacthedExchangerCount As Int32 = 0
        Dim grp As structExchanger = Nothing

        ExchangerGrid.ClearList()
        UnmatchedStreamGrid.ClearList()
        marrUnmatched.Clear()

        For Each objExchanger As structExchanger In marrExchangers
            If Not objExchanger.IsUnmatchedStream Then
                ExchangerGrid.AddExchanger(objExchanger)
                intHeatExchangerCount += 1
            Else
                ' Grouped streams stay out of the grid because their group's combined row stands
                ' for them, but they still count as unmatched candidates.
                If objExchanger.GroupName = "" Then
                    UnmatchedStreamGrid.AddStream(objExchanger)
                End If

                marrUnmatched.Add(objExchanger)
                intUnmacthedExchangerCount += 1
            End If
        Next

        ' Only groups whose source module is still in the module list are shown. Each one is
        ' recalculated first so its duty and temperatures follow the current members.
        For Each group As StreamGroup In marrGroups
            If mobjcontroller.ModuleList.Contains(group.SourceModule) Then
                RecalculateGroupExchanger(group, mboolIsProposed)

                grp = group.Exchanger
                grp.IsExtractedExchanger = True
                UnmatchedStreamGrid.AddStream(grp)
            End If
        Next

        UpdateFormLabels()
    End Sub

#Region "Remove group management"


    ''' <summary>
    ''' Returns True when Name equals the name of a group or the ExchangerName of any group member.
    ''' Only groups from current modules with the same proposed state as this dialog are searched.
    ''' </summary>
    Private Function IsInAGroup(ByVal Name As String) As Boolean
        For Each o As StreamGroup In marrGroups
            If mobjcontroller.ModuleList.Contains(o.SourceModule) And o.SourceModule.IsProposed = mboolIsProposed Then
                If o.Name.Equals(Name) Then Return True
                For Each oo As structExchanger In o.ExchangerList
                    If Name.Equals(oo.ExchangerName) Then Return True
                Next

            End If
        Next

        Return False
    End Function


#End Region

#Region "Recalculate groups"

    ''' <summary>
    ''' Keeps the group's existing exchanger and asks the module controller chosen by
    ''' SystemSelection to compute a fresh one from the members. It then copies only the group name,
    ''' duty, hot temperatures and hot fluid type onto the kept exchanger. Names and flags set when
    ''' the group was created survive. If no case matches, the kept values stay and only GroupName
    ''' is set.
    ''' </summary>
    Private Sub RecalculateGroupExchanger(ByVal Group As StreamGroup, ByVal IsProposed As Boolean)
        Dim grp As structExchanger = Group.Exchanger

        Select Case Group.SourceModule.HeatRecoveryModule
            Case Parser.enumHeatRecoveryModule.Boiler
                Select Case Group.SystemSelection
                    Case enumSystemSelection.BlowdownFlash
                        Group.Exchanger = mobjcontroller.MainController.BoilerController.CalculateGroupBlowdownRemainingFlash(Group.ExchangerList, IsProposed)
                    Case enumSystemSelection.BlowdownLiquid
                        Group.Exchanger = mobjcontroller.MainController.BoilerController.CalculateGroupBlowdownRemainingLiquid(Group.ExchangerList, IsProposed)
                    Case enumSystemSelection.BoilerPreheater
                        Group.Exchanger = mobjcontroller.MainController.BoilerController.CalculateGroupBoilerPreheater(Group.ExchangerList, IsProposed)
                    Case enumSystemSelection.FluegasAbove
                        Group.Exchanger = mobjcontroller.MainController.BoilerController.CalculateGroupFluegasAbove(Group.ExchangerList, IsProposed)
                    Case enumSystemSelection.FlueGasBelow
                        Group.Exchanger = mobjcontroller.MainController.BoilerController.CalculateGroupFluegasBelow(Group.ExchangerList, IsProposed)
                    Case enumSystemSelection.FluegasAbove Or enumSystemSelection.FlueGasBelow
                End Select

            Case Parser.enumHeatRecoveryModule.CompressedAir
                Select Case Group.SystemSelection
                    Case enumSystemSelection.CompressorAir
                        Group.Exchanger = mobjcontroller.MainController.CompressionController.CalculateGroupCompressorAir(Group.ExchangerList, IsProposed)
                    Case enumSystemSelection.CompressorOil
                        Group.Exchanger = mobjcontroller.MainController.CompressionController.CalculateGroupCompressorOil(Group.ExchangerList, IsProposed)
                End Select

            Case Parser.enumHeatRecoveryModule.Refrigeration
                Select Case Group.SystemSelection
                    Case enumSystemSelection.HotOil
                        Group.Exchanger = mobjcontroller.MainController.RefrigerationController.CalculateGroupHotOil(Group.ExchangerList, IsProposed)
                    Case enumSystemSelection.Superheated
                        Group.Exchanger = mobjcontroller.MainController.RefrigerationController.CalculateGroupSuperheat(Group.ExchangerList, IsProposed)
                    Case enumSystemSelection.Condensing
                        Group.Exchanger = mobjcontroller.MainController.RefrigerationController.CalculateGroupCondensing(Group.ExchangerList, IsProposed)
                End Select
        End Select

        grp.GroupName = Group.Name
        grp.Duty = Group.Exchanger.Duty
        grp.HotInitialTemperature = Group.Exchanger.HotInitialTemperature
        grp.HotFinalTemperature = Group.Exchanger.HotFinalTemperature
        grp.HotFluidType = Group.Exchanger.HotFluidType
        Group.Exchanger = grp
    End Sub

#End Region

#Region "Events Callbacks"

    ''' <summary>
    ''' Does nothing while loading. The new extraction replaces the current list only when it is not
    ''' Nothing and the current list is not empty. Missing data is filled and group filtering
    ''' against the existing groups runs before the grids are rebuilt.
    ''' </summary>
    Private Sub ReExtractData()
        If mboolIsLoading Then Exit Sub
        If mobjcontroller.MainController.CompressionController IsNot Nothing Then mobjcontroller.MainController.CompressionController.DirectExtraction = chkUnmatchedCompressedAir.Checked

        Dim ExchangerData As ExchangerList = mobjcontroller.MainController.ExtractHeatExchangers(mobjcontroller.ModuleList)

        If ExchangerData IsNot Nothing AndAlso marrExchangers.Count > 0 Then
            mobjcontroller.FillMissingExchangerData(ExchangerData)
            mobjcontroller.GroupFiltering(ExchangerData, marrGroups, mboolIsProposed)
            marrExchangers = ExchangerData
            RefreshForm()
        End If
    End Sub

    ''' <summary>
    ''' Creates a new group from the unmatched candidates; passing -1 as the index means no existing
    ''' group is being edited. The combined exchanger is computed by the controller matching the
    ''' chosen module and system. A localized suffix is attached, and the member entries are tagged
    ''' before the group is added.
    ''' </summary>
    Private Sub cmdGroup_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim exc As ExchangerList = marrUnmatched
        Dim grp As New structExchanger

        Using frm As New frmGroupUnmatched(exc, marrGroups, mboolIsProposed, -1, mobjcontroller.MainController.ColorTheme)
        If frm.ShowDialog(Me) = DialogResult.OK Then
            Dim obj As structExchanger
            Dim grpIn As StreamGroup

            If frm.SelectedExchangers.Count > 0 Then
                ' The dialog's group is wrapped in a new StreamGroup, and all further changes go
                ' to this wrapper.
                grpIn = New StreamGroup(frm.Group)

                Dim oExchSelected As ExchangerList = frm.SelectedExchangers()

                If Not oExchSelected.Count >= 1 Then Exit Sub

                Select Case frm.ModuleSelection
                    Case Parser.enumHeatRecoveryModule.Boiler
                        Select Case grpIn.SystemSelection
                            Case enumSystemSelection.FluegasAbove
                                grp = mobjcontroller.MainController.BoilerController.CalculateGroupFluegasAbove(grpIn.ExchangerList, mboolIsProposed)
                                grpIn.Suffix = ResourcesUtil.GetString(1137, LanguageSelection.Primary)
                            Case enumSystemSelection.FlueGasBelow
                                grp = mobjcontroller.MainController.BoilerController.CalculateGroupFluegasBelow(grpIn.ExchangerList, mboolIsProposed)
                                grpIn.Suffix = ResourcesUtil.GetString(1138, LanguageSelection.Primary)
                            Case enumSystemSelection.BlowdownFlash
                                grp = mobjcontroller.MainController.BoilerController.CalculateGroupBlowdownRemainingFlash(grpIn.ExchangerList, mboolIsProposed)
                                grpIn.Suffix = ResourcesUtil.GetString(1127, LanguageSelection.Primary)
                            Case enumSystemSelection.BlowdownLiquid
                                grp = mobjcontroller.MainController.BoilerController.CalculateGroupBlowdownRemainingLiquid(grpIn.ExchangerList, mboolIsProposed)
                                ' Some suffixes join two resource strings with a "|" separator.
                                grpIn.Suffix = ResourcesUtil.GetString(1128, LanguageSelection.Primary) & "|" & ResourcesUtil.GetString(1131, LanguageSelection.Primary)
                            Case enumSystemSelection.FluegasAbove Or enumSystemSelection.FlueGasBelow
                        End Select

                    Case Parser.enumHeatRecoveryModule.CompressedAir
                        Select Case grpIn.SystemSelection
                            Case enumSystemSelection.CompressorAir
                                grp = mobjcontroller.MainController.CompressionController.CalculateGroupCompressorAir(grpIn.ExchangerList, mboolIsProposed)
                                grpIn.Suffix = ResourcesUtil.GetString(3002, LanguageSelection.Primary)
                            Case enumSystemSelection.CompressorOil
                                grp = mobjcontroller.MainController.CompressionController.CalculateGroupCompressorOil(grpIn.ExchangerList, mboolIsProposed)
                                grpIn.Suffix = ResourcesUtil.GetString(3004, LanguageSelection.Primary)
                        End Select

                    Case Parser.enumHeatRecoveryModule.Refrigeration
                        Select Case grpIn.SystemSelection
                            Case enumSystemSelection.Superheated
                                grp = mobjcontroller.MainController.RefrigerationController.CalculateGroupSuperheat(grpIn.ExchangerList, mboolIsProposed)
                                grpIn.Suffix = ResourcesUtil.GetString(2077, LanguageSelection.Primary)
                            Case enumSystemSelection.HotOil
                                grp = mobjcontroller.MainController.RefrigerationController.CalculateGroupHotOil(grpIn.ExchangerList, mboolIsProposed)
                                grpIn.Suffix = ResourcesUtil.GetString(2075, LanguageSelection.Primary) & "|" & ResourcesUtil.GetString(2076, LanguageSelection.Primary)
                            Case enumSystemSelection.Condensing
                                grp = mobjcontroller.MainController.RefrigerationController.CalculateGroupCondensing(grpIn.ExchangerList, mboolIsProposed)
                                grpIn.Suffix = ResourcesUtil.GetString(2079, LanguageSelection.Primary)
                        End Select
                End Select

                ' If no case above matched the module and system, grp is still the default value
                ' and the group is dropped. An example is a refrigeration module with
                ' SystemSelection CompressorAir. A result with an invalid duty or hot temperature
                ' is dropped too.
                If grp.Equals(New structExchanger) Then Exit Sub
                If TestForNaN(grp) Then Exit Sub

                ' GroupName stays empty on the combined row itself, and its names are set to the
                ' group name. This lets a double-click on the row find the group in
                ' UnmatchedStreamDoubleClick.
                grp.GroupName = ""
                grp.HotStreamName = grpIn.Name
                grp.ExchangerName = grpIn.Name
                grp.HotFluidType = grpIn.Exchanger.HotFluidType
                grp.IsUnmatchedStream = True
                grp.IsExtractedExchanger = True
                grp.SystemSelection = grpIn.SystemSelection
                grp.Selected = True
                grpIn.Exchanger = grp

                ' Tags every entry of the full list whose HotStreamName equals a member's, whether
                ' matched or unmatched. Each entry is read out by index, changed, and written back
                ' by index.
                For Each o As structExchanger In grpIn.ExchangerList
                    For i As Int32 = 0 To marrExchangers.Count - 1
                        obj = marrExchangers(i)
                        If obj.HotStreamName.Equals(o.HotStreamName) Then
                            obj.GroupName = grpIn.Name
                            marrExchangers(i) = obj
                        End If
                    Next
                Next

                marrGroups.Add(grpIn)

                RefreshForm()
            End If
        End If
        End Using
    End Sub

    ''' <summary>
    ''' Opens the grouping dialog on the full list with the group's index. On OK it adopts the
    ''' dialog's Groups and Exchangers lists. The index found in the old group list is then used on
    ''' the returned one, so the dialog must keep the group order.
    ''' </summary>
    Private Sub EditGroup(ByVal Group As StreamGroup)
        Dim intSelection As Int32 = marrGroups.IndexOf(Group)

        If intSelection > -1 Then
            Using frm As New frmGroupUnmatched(marrExchangers, marrGroups, mboolIsProposed, intSelection, mobjcontroller.MainController.ColorTheme)
            If frm.ShowDialog(Me) = DialogResult.OK Then
                marrGroups = frm.Groups
                marrExchangers = frm.Exchangers
                ' A group with no members is left as the dialog returned it. Otherwise its members
                ' become the dialog's selection and its exchanger is recalculated.
                If frm.Group.ExchangerList.Count > 0 Then
                    marrGroups(intSelection).ExchangerList = New ExchangerList(frm.SelectedExchangers)
                    RecalculateGroupExchanger(marrGroups(intSelection), mboolIsProposed)
                    If frm.RecalculateGroup Then
                        ' Example: after RecalculateGroup, a duty of 0.4 is below 1, so the group
                        ' is removed.
                        If marrGroups(intSelection).Exchanger.Duty < 1 Then marrGroups.RemoveAt(intSelection)
                    End If
                End If
                RefreshForm()
            End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Finds the first group whose name equals the clicked stream's name. Rows that match no group
    ''' do nothing.
    ''' </summary>
    Private Sub UnmatchedStreamDoubleClick(ByVal StreamInfo As structStreamGridInfo)
        For Each objStreamGroup As StreamGroup In marrGroups
            If objStreamGroup.Name.Equals(StreamInfo.StreamName) Then
                EditGroup(objStreamGroup)
                Exit For
            End If
        Next

    End Sub

#End Region

#Region "Utils"

    ''' <summary>
    ''' Returns True as soon as the duty, the hot initial temperature or the hot final temperature
    ''' fails IsValidNumber.
    ''' </summary>
    Private Function TestForNaN(ByVal Exchanger As structExchanger) As Boolean
        If Not IsValidNumber(Exchanger.Duty) Then Return True
        If Not IsValidNumber(Exchanger.HotInitialTemperature) Then Return True
        If Not IsValidNumber(Exchanger.HotFinalTemperature) Then Return True
        Return False
    End Function

#End Region

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closings with reason None are cancelled, and every other closing goes ahead.
    ''' </summary>
    Private Sub frmHeatExchangerExtraction_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Select Case e.CloseReason
            Case CloseReason.None
                e.Cancel = True
        End Select
    End Sub

    Private Sub frmHeatExchangerExtraction_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mboolIsLoading = True
        ' The checkbox is synced from the controller's current setting, then hidden.
        If mobjcontroller.MainController.CompressionController IsNot Nothing Then chkUnmatchedCompressedAir.Checked = mobjcontroller.MainController.CompressionController.DirectExtraction
        chkUnmatchedCompressedAir.Visible = False
        mboolIsLoading = False

        RefreshForm()
    End Sub

    ''' <summary>
    ''' Returns True when any module in the current module list is the compressed-air module.
    ''' </summary>
    Private Function ContainsCompressedAir() As Boolean
        For Each objStruct As Parser.structModuleSelection In mobjcontroller.ModuleList
            If objStruct.HeatRecoveryModule = Parser.enumHeatRecoveryModule.CompressedAir Then Return True
        Next

        Return False
    End Function

    ''' <summary>
    ''' Copies the first entry with the same ExchangerName and changes only its Selected flag on the
    ''' copy. The old entry is removed and the copy appended, so the edited entry moves to the end
    ''' of the list. The loop exits right after the change so that it does not keep enumerating the
    ''' modified list.
    ''' </summary>
    Private Sub ExchangerUpdated(ByVal Exchanger As structExchanger)
        If marrExchangers Is Nothing Then Exit Sub

        For Each objExchanger As structExchanger In marrExchangers
            If objExchanger.ExchangerName = Exchanger.ExchangerName Then
                Dim exc As New structExchanger(objExchanger)
                exc.Selected = Exchanger.Selected

                marrExchangers.Remove(objExchanger)
                marrExchangers.Add(exc)
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Same copy, remove and append as ExchangerUpdated, but only unmatched entries are searched.
    ''' They match on either the hot or the cold stream name, and Selected comes from the stream's
    ''' ModuleGlobalChecked flag.
    ''' </summary>
    Private Sub UnmatchedStreamUpdated(ByVal Stream As ProcessStream)
        If marrExchangers Is Nothing Then Exit Sub

        For Each objExchanger As structExchanger In marrExchangers
            If objExchanger.IsUnmatchedStream Then
                If objExchanger.HotStreamName = Stream.Name Or objExchanger.ColdStreamName = Stream.Name Then
                    Dim exc As New structExchanger(objExchanger)
                    exc.Selected = Stream.ModuleGlobalChecked

                    marrExchangers.Remove(objExchanger)
                    marrExchangers.Add(exc)
                    Exit For
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' All captions come from the primary language resources and are re-read on every RefreshForm.
    ''' </summary>
    Private Sub UpdateFormLabels()
        Me.Text = ResourcesUtil.GetString(STR_HEAT_EXCHANGERS_EXTRACTION, LanguageSelection.Primary)
        panelHeatExchangers.HeaderTitle = ResourcesUtil.GetString(STR_HEAT_EXCHANGERS, LanguageSelection.Primary)
        panelStreams.HeaderTitle = ResourcesUtil.GetString(STR_UNMATCHED_STREAMS, LanguageSelection.Primary)
        cmdGroup.Text = ResourcesUtil.GetString(STR_GROUP_UNMATCHED_STREAMS, LanguageSelection.Primary)
        chkUnmatchedCompressedAir.Text = ResourcesUtil.GetString(STR_COMPRESSED_AIR_UNMATCHED_STREAM_DIRECT, LanguageSelection.Primary)
        cmdOK.Text = ResourcesUtil.GetString(STR_OK, LanguageSelection.Primary)
        cmdCancel.Text = ResourcesUtil.GetString(STR_CANCEL, LanguageSelection.Primary)
    End Sub

    ''' <summary>
    ''' Sets the form background, then applies the theme to the form and its child controls.
    ''' </summary>
    Private Sub ChangeRender(ByVal ColorTheme As ColorThemeType)
        Me.BackColor = GalviNor.Util.Form.ColorTheme.WindowColor(ColorTheme)
        GalviNor.Util.Form.ColorTheme.ApplyThemeTo(CType(Me, Control), ColorTheme)
    End Sub

#End Region

End Class
End Namespace
