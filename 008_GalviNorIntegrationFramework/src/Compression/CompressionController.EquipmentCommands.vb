' Handles equipment commands for the compression module: creating, deleting, renaming, copying and
' opening compressors, cooling systems and centralized aftercoolers. Each command works on two
' models at once, the base model and the proposed model, and asks the user which one to act on
' through input or mode dialogs. After a model changes, the code closes or opens tabbed documents
' in the SandDock docking manager and notifies the main controller. It then raises the
' controller's tree and creation events. Both model fields and the main controller are shared by
' every method here, and bulk deletes and the base-to-proposed copy walk both models in turn.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Util


Namespace Compression

    Partial Public Class CompressionController
        Inherits BaseFramework.Controller.AComplexUtilityController
        Implements ICompressionResultsBuilderToControllerTunnel

#Region "   Declarations"


#End Region


#Region "   Equipment Management"

        ''' <summary>
        ''' Prompts for a unique name and creates the equipment in the base model, the proposed
        ''' model or both, as the dialog chose. It returns the filled input structure, or a default
        ''' one when the type is refused or the user gives no name.
        ''' </summary>
        Public Overrides Function NewEquipment(ByVal Type As GalviNor.Integration.Framework.BaseFramework.BaseEquipmentType, Optional ByVal DisplayFormImmediately As Boolean = True) As CustomControl.StructInput

            'Name of the equipment to add
            Dim strName As String = Nothing
            Dim strTitle As String = Nothing
            ' Holds the result throughout: before any prompt it is a default structure, which is
            ' what the refused-type branches return.
            Dim Empty As New CustomControl.StructInput

            ' Only compressor types, centralized aftercoolers and cooling systems can be created
            ' here. The last two are refused until the room holds at least one compressor, and
            ' every other type returns at once without prompting.
            Select Case Type
                Case BaseEquipmentType.COMPRESSORREFRIGERATION, BaseEquipmentType.COMPRESSORCOMPRESSEDAIR
                    strName = LanguageResources.ResourcesUtil.GetString(STR_DIALBOX_NAME_OF_NEW_COMPRESSOR, LanguageResources.LanguageSelection.Current)
                    strTitle = LanguageResources.ResourcesUtil.GetString(STR_DIALBOX_NEW_COMPRESSOR_TITLE, LanguageResources.LanguageSelection.Current)
                Case BaseEquipmentType.CENTRALIZEDAFTERCOOLER
                    If Not Me.ContainAtLeastOneCompressor() Then Return Empty
                    strName = LanguageResources.ResourcesUtil.GetString(STR_DIALBOX_NAME_OF_NEW_CENTRALIZED_AFTERCOOLER, LanguageResources.LanguageSelection.Current)
                    strTitle = LanguageResources.ResourcesUtil.GetString(STR_DIALBOX_ADD_CENTRALIZED_AFTERCOOLER_TITLE, LanguageResources.LanguageSelection.Current)
                Case BaseEquipmentType.COOLINGSYSTEM
                    If Not Me.ContainAtLeastOneCompressor() Then Return Empty
                    strName = LanguageResources.ResourcesUtil.GetString(STR_DIALBOX_NAME_OF_NEW_COOLING_SYSTEM, LanguageResources.LanguageSelection.Current)
                    strTitle = LanguageResources.ResourcesUtil.GetString(STR_DIALBOX_NEW_COOLING_SYSTEM_TITLE, LanguageResources.LanguageSelection.Current)
                Case Else
                    strName = Nothing
                    strTitle = Nothing
                    Return Empty
            End Select

            ' Loops until a name is accepted or the prompt comes back empty, re-asking after each
            ' conflict.
            Dim bInList As Boolean = True
            While (bInList)

                ' Besides the name, the answer carries IsBase and IsProposed flags, which decide
                ' below which models receive the new equipment.
                Empty = CustomControl.InputBox.GetInputAndCaseType(strName, strTitle, "")
                ' An empty answer ends the command at once, so no form is shown even when
                ' DisplayFormImmediately is true.
                If UtilModule.IsNullOrEmptyString(Empty.Name) Then Return Empty


                ' Ensure that no such room exist
                bInList = Not (_MainController.IsValidName(Empty.Name, False) And _MainController.IsValidName(Empty.Name, True))

                ' A name also counts as taken when any open tabbed document hosts a form whose
                ' Text equals it. This catches tabs the model validity check would miss.
                Dim dControls() As TD.SandDock.DockControl = OpenDockControls()
                For Each dc As TD.SandDock.DockControl In dControls
                    If TypeOf dc Is TD.SandDock.TabbedDocument Then
                        If TypeOf CType(dc, TD.SandDock.TabbedDocument).Controls.Item(0) Is System.Windows.Forms.Form Then
                            Dim frm As System.Windows.Forms.Form = CType(CType(dc, TD.SandDock.TabbedDocument).Controls.Item(0), System.Windows.Forms.Form)
                            If frm.Text = Empty.Name Then bInList = True
                        End If
                    End If
                Next

                ' On conflict the warning is shown and bInList stays true, so the loop prompts
                ' again.
                If bInList Then
                    MessageBox.Show(LanguageResources.ResourcesUtil.GetString(STR_MESS_BOX_NEW_NAME_ALREADY_IN_USE, LanguageResources.LanguageSelection.Current), LanguageResources.ResourcesUtil.GetString(STR_WARNING, LanguageResources.LanguageSelection.Current), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ElseIf String.IsNullOrEmpty(Empty.Name) Then
                    bInList = False
                Else
                    bInList = False
                    ' The factory is called once per chosen model, so base and proposed each
                    ' receive their own instance with the same name.
                    If Empty.IsBase Then Me.UpdateEquipment(mobjEquipmentFactory.CreateEquipment(Type, Empty.Name), False, True)
                    ' A compressor created in the proposed model is flagged to base its
                    ' calculation on the base case, the same flag CopyBaseToProposed sets on every
                    ' proposed compressor.
                    If Empty.IsProposed Then
                        Dim oEquipementToAdd As BaseEquipment = mobjEquipmentFactory.CreateEquipment(Type, Empty.Name)
                        If TypeOf (oEquipementToAdd) Is Compressor Then
                            DirectCast(oEquipementToAdd, Compressor).IsCalculBasedOnBaseCase = True
                        End If
                        Me.UpdateEquipment(oEquipementToAdd, True, True)
                    End If
                    'bring focus on the tab corresponding to this controller
                    _MainController.SelectNavigationPaneTab(enumModuleType.Compression)
                    'raise event
                    Me.RaiseNewEquipmentCreated(Empty.Name)
                End If
            End While


            ' Runs only after a successful creation, because every empty-name path has already
            ' returned.
            If (DisplayFormImmediately) Then
                Me.ShowEquipment(Empty.Name)
            End If


            ' Callers can read IsBase and IsProposed here to know which models received the
            ' equipment.
            Return Empty

        End Function

        ''' <summary>
        ''' Always creates the compressed-air compressor type and opens its form right away.
        ''' </summary>
        Public Sub NewCompressor()

            Me.NewEquipment(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, True)
        End Sub

        Public Sub NewCoolingSystem()

            Me.NewEquipment(BaseEquipmentType.COOLINGSYSTEM, True)
        End Sub
        ''' <summary>
        ''' Stream creation is delegated to the main controller and only allowed once a compressor
        ''' exists.
        ''' </summary>
        Public Overrides Sub NewStream()
            If Not Me.ContainAtLeastOneCompressor() Then Exit Sub
            _MainController.CreateNewHeatRecoveryStream()
        End Sub
        ''' <summary>
        ''' Same as NewStream, but it also exits quietly when the main controller has no heat
        ''' recovery controller.
        ''' </summary>
        Public Overrides Sub NewHeatRecoveryStream()

            If Not Me.ContainAtLeastOneCompressor() Then Exit Sub
            If _MainController.HeatRecoveryController Is Nothing Then Exit Sub
            _MainController.CreateNewHeatRecoveryStream()

        End Sub

        ''' <summary>
        ''' The dialog offers a base or proposed choice only when the name exists in both models.
        ''' Any answer other than Yes cancels.
        ''' </summary>
        Public Overrides Sub Delete(ByVal Name As String)
            ' True only when the name exists in both models; it is passed to the dialog to enable
            ' the base/proposed choice.
            Dim DeleteInCompare As Boolean = False

            If String.IsNullOrEmpty(Name) Then Exit Sub

            'Ensure name is present in both model
            If mobjModelBase.Contains(Name) And mobjModelProposed.Contains(Name) Then
                DeleteInCompare = True
            End If

            ' The prompt text is the localized delete message with the equipment name appended.
            Dim oResultMessageBox = CustomControl.ModeMessageBox.Show(LanguageResources.ResourcesUtil.GetString(STR_MESS_BOX_DELETE, LanguageResources.LanguageSelection.Current) & Name, LanguageResources.ResourcesUtil.GetString(STR_MESS_BOX_DELETE_TITLE, LanguageResources.LanguageSelection.Current), DeleteInCompare, _MainController.ColorTheme)
            If oResultMessageBox.Result <> DialogResult.Yes Then Exit Sub
            Me.Delete(Name, oResultMessageBox.IsBase, oResultMessageBox.IsProposed)
            ' When the last compressor is gone, the compressed-air room entry in the main
            ' controller is refreshed so its disabled state can change.
            If Me.ContainNoCompressor() Then
                Me._MainController.RefreshDisabledEquipment(BaseEquipmentType.COMPRESSEDAIRROOM)
            End If
        End Sub
        ''' <summary>
        ''' Deletes through the base controller in the chosen models, then runs the same
        ''' no-compressor refresh, so callers that skip the dialog still get it.
        ''' </summary>
        Public Overrides Sub Delete(ByVal Name As String, DeleteInBase As Boolean, DeleteInProposed As Boolean)
            MyBase.Delete(Name, DeleteInBase, DeleteInProposed)
            If Me.ContainNoCompressor() Then
                Me._MainController.RefreshDisabledEquipment(BaseEquipmentType.COMPRESSEDAIRROOM)
            End If
        End Sub

        ''' <summary>
        ''' One confirmation covers everything, and the two bulk deletes are then called with their
        ''' own prompts turned off.
        ''' </summary>
        Public Overrides Sub DeleteAll()
            Dim oResultMessageBox As CustomControl.StructModeMessageBox = CustomControl.ModeMessageBox.Show(LanguageResources.ResourcesUtil.GetString(STR_MESS_BOX_DELETE_COMPRESSED_AIR_ROOM, LanguageResources.LanguageSelection.Current), LanguageResources.ResourcesUtil.GetString(STR_MESS_BOX_DELETE_TITLE, LanguageResources.LanguageSelection.Current), False, Me._MainController.ColorTheme)
            If oResultMessageBox.Result <> DialogResult.Yes Then Exit Sub

            Me.DeleteCompressors(False)
            Me.DeleteCoolingSystems(False)

        End Sub
        ''' <summary>
        ''' Each bulk delete shows its own confirmation here, and types other than compressors and
        ''' cooling systems are ignored.
        ''' </summary>
        Public Overrides Sub DeleteCollection(CollectionType As BaseEquipmentType)
            Select Case CollectionType
                Case BaseEquipmentType.COMPRESSORREFRIGERATION, BaseEquipmentType.COMPRESSORCOMPRESSEDAIR
                    Me.DeleteCompressors(True)
                Case BaseEquipmentType.COOLINGSYSTEM
                    Me.DeleteCoolingSystems(True)
            End Select
        End Sub

        ''' <summary>
        ''' Removes every compressor from both models, closes their tabs, detaches them from all
        ''' streams and logs one validation item per removal.
        ''' </summary>
        Public Sub DeleteCompressors(Optional ByVal ShowMessageBox As Boolean = True)
            Dim base_ErrorLog As New Stack(Of ValidationItem)

            If ShowMessageBox Then
                Dim oResultMessageBox As CustomControl.StructModeMessageBox = CustomControl.ModeMessageBox.Show(LanguageResources.ResourcesUtil.GetString(STR_MESS_BOX_DELETE_ALL_COMPRESSOR, LanguageResources.LanguageSelection.Current), LanguageResources.ResourcesUtil.GetString(STR_MESS_BOX_DELETE_TITLE, LanguageResources.LanguageSelection.Current), False, Me._MainController.ColorTheme)
                If oResultMessageBox.Result <> DialogResult.Yes Then Exit Sub
            End If
            ' Each model is processed only when it is not Nothing, so a missing proposed model is
            ' simply skipped.
            Dim oEquipment As BaseEquipment
            If Not Me.mobjModelBase Is Nothing Then
                ' Walks from the last index down so that, if deleting removes the item from this
                ' list, indices not yet visited do not shift.
                For i As Integer = mobjModelBase.Room.Equipments.Count - 1 To 0 Step -1
                    oEquipment = mobjModelBase.Room.Equipments(i)
                    If TypeOf oEquipment Is Compressor Then
                        mobjModelBase.DeleteEquipment(oEquipment.Name)
                        Me._MainController.CloseTabbedDocument(oEquipment.Name)
                        Me._MainController.RemoveDivisionFromAllStream(oEquipment.Name, False)
                        ' Base-model removals use resource string 900 after the name and
                        ' proposed-model removals use 901. The false/true flag given to
                        ' RemoveDivisionFromAllStream follows the same base/proposed split.
                        base_ErrorLog.Push(New ValidationItem(oEquipment.Name & LanguageResources.ResourcesUtil.GetString(900, LanguageResources.LanguageSelection.Current), "", -1, BaseEquipmentType.NONE))
                        ' The same stack is passed after every push, so each call receives all
                        ' items pushed so far in this method, not just the newest one.
                        Me._MainController.AddErrorLog(base_ErrorLog)
                    End If
                Next
            End If

            '-------------------------------------------------------------------------
            If Not Me.mobjModelProposed Is Nothing Then
                For i As Integer = mobjModelProposed.Room.Equipments.Count - 1 To 0 Step -1
                    oEquipment = mobjModelProposed.Room.Equipments(i)

                    If TypeOf oEquipment Is Compressor Then
                        mobjModelProposed.DeleteEquipment(oEquipment.Name)
                        Me._MainController.CloseTabbedDocument(oEquipment.Name)
                        Me._MainController.RemoveDivisionFromAllStream(oEquipment.Name, True)
                        base_ErrorLog.Push(New ValidationItem(oEquipment.Name & LanguageResources.ResourcesUtil.GetString(901, LanguageResources.LanguageSelection.Current), "", -1, BaseEquipmentType.NONE))
                        Me._MainController.AddErrorLog(base_ErrorLog)
                    End If
                Next
            End If
            ' Raised once after both models are processed, rather than once per deleted item.
            Me.RaiseControllerTreeChanged()
            If Me.ContainNoCompressor() Then
                Me._MainController.RefreshDisabledEquipment(BaseEquipmentType.COMPRESSEDAIRROOM)
            End If
        End Sub
        ''' <summary>
        ''' Same two-model walk as DeleteCompressors, but for cooling systems. It ends without the
        ''' compressed-air room refresh, since cooling systems do not change the compressor count.
        ''' </summary>
        Public Sub DeleteCoolingSystems(Optional ByVal ShowMessageBox As Boolean = True)
            Dim base_ErrorLog As New Stack(Of ValidationItem)
            If ShowMessageBox Then
                Dim oResultMessageBox As CustomControl.StructModeMessageBox = CustomControl.ModeMessageBox.Show(LanguageResources.ResourcesUtil.GetString(STR_MESS_BOX_DELETE_ALL_COOLING_SYSTEMS, LanguageResources.LanguageSelection.Current), LanguageResources.ResourcesUtil.GetString(STR_MESS_BOX_DELETE_TITLE, LanguageResources.LanguageSelection.Current), False, Me._MainController.ColorTheme)
                If oResultMessageBox.Result <> DialogResult.Yes Then Exit Sub
            End If
            Dim oEquipment As BaseEquipment
            If Not mobjModelBase Is Nothing Then
                For i As Integer = mobjModelBase.Room.Equipments.Count - 1 To 0 Step -1
                    oEquipment = Me.mobjModelBase.Room.Equipments(i)
                    If TypeOf oEquipment Is CoolingSystem Then
                        Me.mobjModelBase.DeleteEquipment(oEquipment.Name)
                        Me._MainController.CloseTabbedDocument(oEquipment.Name)
                        Me._MainController.RemoveDivisionFromAllStream(oEquipment.Name, False)
                        base_ErrorLog.Push(New ValidationItem(oEquipment.Name & LanguageResources.ResourcesUtil.GetString(900, LanguageResources.LanguageSelection.Current), "", -1, BaseEquipmentType.NONE))
                        Me._MainController.AddErrorLog(base_ErrorLog)
                    End If
                Next
            End If

            '-------------------------------------------------------------------------
            If Not mobjModelProposed Is Nothing Then
                For i As Integer = mobjModelProposed.Room.Equipments.Count - 1 To 0 Step -1
                    oEquipment = mobjModelProposed.Room.Equipments(i)
                    If TypeOf oEquipment Is CoolingSystem Then
                        mobjModelProposed.DeleteEquipment(oEquipment.Name)
                        Me._MainController.CloseTabbedDocument(oEquipment.Name)
                        Me._MainController.RemoveDivisionFromAllStream(oEquipment.Name, True)
                        base_ErrorLog.Push(New ValidationItem(oEquipment.Name & LanguageResources.ResourcesUtil.GetString(901, LanguageResources.LanguageSelection.Current), "", -1, BaseEquipmentType.NONE))
                        Me._MainController.AddErrorLog(base_ErrorLog)
                    End If
                Next
            End If
            ' Raised even when nothing matched, as long as the confirmation was accepted or
            ' skipped.
            RaiseControllerTreeChanged()
        End Sub

        ''' <summary>
        ''' Prompts until the new name is free in both models, unchanged, or empty. Only a
        ''' non-empty, different name reaches the two-argument Rename.
        ''' </summary>
        Public Overrides Sub Rename(ByVal EquipmentName As String)

            Dim bInList As Boolean = True
            Dim strNewName As String

            While bInList

                ' The prompt shows the current name appended to the localized request text.
                strNewName = CustomControl.InputBox.GetInput(LanguageResources.ResourcesUtil.GetString(STR_MESS_BOX_ENTER_NEW_NAME, LanguageResources.LanguageSelection.Current) & EquipmentName, LanguageResources.ResourcesUtil.GetString(STR_MESS_BOX_RENAMING, LanguageResources.LanguageSelection.Current), "", False, _MainController.ColorTheme)

                ' A name is taken when either model contains it. Both model fields must be set,
                ' because neither is checked for Nothing here.
                bInList = (mobjModelBase.Contains(strNewName) Or mobjModelProposed.Contains(strNewName))

                ' Entering the current name is not treated as a conflict. It falls through to the
                ' rename call with identical old and new names.
                If strNewName = EquipmentName Then
                    bInList = False
                End If

                If bInList Then
                    MessageBox.Show(LanguageResources.ResourcesUtil.GetString(STR_MESS_BOX_NEW_NAME_ALREADY_IN_USE, LanguageResources.LanguageSelection.Current), LanguageResources.ResourcesUtil.GetString(STR_WARNING, LanguageResources.LanguageSelection.Current), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ElseIf String.IsNullOrEmpty(strNewName) Then
                    bInList = False
                Else
                    bInList = False
                    Me.Rename(EquipmentName, strNewName)
                End If
            End While

        End Sub

        ''' <summary>
        ''' Opens the compressor diagram viewer modally; ShowDialog blocks until the user closes it.
        ''' </summary>
        Public Sub ShowDiagram(ByRef formCompressor As frmCompressor, ByRef ModelBase As CompressionModel, ByRef ModelProposed As CompressionModel, ByRef EquipBase As Compressor, ByRef EquipProposed As Compressor)

            FormDiagramViewer = New frmDiagramViewerComp(Me, formCompressor, ModelBase, ModelProposed, EquipBase, EquipProposed)
            FormDiagramViewer.ShowDialog()

        End Sub

        ''' <summary>
        ''' Opens the equipment's form in a new docked tab, or just selects its tab when one is
        ''' already open.
        ''' </summary>
        Public Overrides Sub ShowEquipment(ByVal Name As String, ByVal OpenBeside As Boolean)

            ' Names not held by this controller are ignored.
            If Not ContainEquipment(Name) Then Exit Sub

            ' When an existing tab with this name can be selected, no second form is built.
            If _MainController.ChangeSelectedTab(Name) Then Exit Sub

            ' Retrieve compressor
            Dim oEquipmentBase As BaseEquipment = Me.mobjModelBase.GetEquipment(Name)
            Dim oEquipmentProposed As BaseEquipment = Me.mobjModelProposed.GetEquipment(Name)
            ' Either model may lack the equipment; the form receives both references, one of which
            ' may be Nothing.
            If oEquipmentBase Is Nothing And oEquipmentProposed Is Nothing Then Exit Sub

            ' The type is read from the base equipment first and from the proposed one only when
            ' base is missing.
            Dim oTypeOfEquipment As BaseEquipmentType = BaseEquipmentType.NONE
            If oEquipmentBase IsNot Nothing Then
                oTypeOfEquipment = oEquipmentBase.EquipmentType
            ElseIf oEquipmentProposed IsNot Nothing Then
                oTypeOfEquipment = oEquipmentProposed.EquipmentType
            End If

            Dim frm As System.Windows.Forms.Form = Nothing
            ' Compressors, cooling systems and centralized aftercoolers have a form; any other type
            ' opens no tab.
            Select Case oTypeOfEquipment
                Case BaseEquipmentType.COMPRESSORCOMPRESSEDAIR
                    frm = New frmCompressor(Me, mobjModelBase, mobjModelProposed, oEquipmentBase, oEquipmentProposed)
                Case BaseEquipmentType.COOLINGSYSTEM
                    frm = New frmCoolingSystem(Me, mobjModelBase, mobjModelProposed, oEquipmentBase, oEquipmentProposed)
                Case BaseEquipmentType.CENTRALIZEDAFTERCOOLER
                    frm = New frmCentralizedAftercooler(Me, mobjModelBase, mobjModelProposed, oEquipmentBase, oEquipmentProposed)
                Case Else
                    frm = Nothing
            End Select

            ' Refrigeration compressors and every other type outside the three cases reach here
            ' with no form, so no tab opens.
            If frm IsNot Nothing Then
                frm.Name = Name
                frm.Dock = DockStyle.Fill

                ' Add tab in sanddock
                Dim docTab As New TD.SandDock.TabbedDocument(Me.mobjDockingManager, frm, Name)
                ' The tab caption is the equipment name, which is what ChangeSelectedTab and
                ' ShowDefaultForm match against.
                docTab.Tag = "equipmentNode"

                ' Set tab image
                Dim oRet As BaseEquipmentType
                ' The icon type comes from the form's base equipment, else its proposed equipment.
                ' If both are Nothing, oRet keeps its default value.
                If CType(frm, IEquipmentForm).EquipmentBase IsNot Nothing Then
                    oRet = CType(frm, IEquipmentForm).EquipmentBase.EquipmentType
                ElseIf CType(frm, IEquipmentForm).EquipmentProposed IsNot Nothing Then
                    oRet = CType(frm, IEquipmentForm).EquipmentProposed.EquipmentType
                End If
                docTab.TabImage = BaseMainController.EquipmentTypetoImage(oRet, enumImageSize._16x16pixel)

                ' OpenBeside uses the on-screen-select open method; otherwise the tab opens in the
                ' default way.
                If (OpenBeside) Then
                    docTab.OpenDocument(TD.SandDock.WindowOpenMethod.OnScreenSelect)
                Else
                    docTab.Open()
                End If
                ' Handlers are attached only after the tab is open and only for forms that
                ' implement the equipment form interface.
                If TypeOf frm Is IEquipmentForm Then
                    DirectCast(frm, IEquipmentForm).AddEventHandlers()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Click handler that opens the results tab in the default way, not beside the current one.
        ''' </summary>
        Private Sub ShowGlobalResults_Click(sender As Object, e As EventArgs)
            Me.ShowGlobalResults(False)
        End Sub

        ''' <summary>
        ''' Opens, or reselects, the single compressed-air results tab, which is identified by its
        ''' localized title.
        ''' </summary>
        Public Sub ShowGlobalResults(Optional OpenBeside As Boolean = False)

            ' A true return means a tab with that title exists and is now selected, so no
            ' duplicate results form is made.
            Dim bReturn As Boolean = Me._MainController.ChangeSelectedTab(LanguageResources.ResourcesUtil.GetString(STR_COMPRESSED_AIR_RESULTS, LanguageResources.LanguageSelection.Current))
            If bReturn Then Exit Sub

            Dim frm As System.Windows.Forms.Form
            ' The results form gets both models, and CopyBaseToProposed later repoints its
            ' proposed model when that model is rebuilt.
            frm = New frmCompressionResults(Me, mobjModelBase, mobjModelProposed)
            frm.Name = LanguageResources.ResourcesUtil.GetString(STR_COMPRESSED_AIR_RESULTS, LanguageResources.LanguageSelection.Current)
            frm.Dock = DockStyle.Fill

            ' Add tab in sanddock
            Dim docTab As New TD.SandDock.TabbedDocument(Me.mobjDockingManager, frm, LanguageResources.ResourcesUtil.GetString(STR_COMPRESSED_AIR_RESULTS, LanguageResources.LanguageSelection.Current))
            ' This tag marks the tab as the results summary rather than an equipment tab, which
            ' use a different tag.
            docTab.Tag = "nodeResultsSummary_CompressedAir"
            docTab.TabImage = BaseMainController.EquipmentTypetoImage(BaseEquipmentType.RESULTS_SUMMARY, enumImageSize._16x16pixel)

            If (OpenBeside) Then
                docTab.OpenDocument(TD.SandDock.WindowOpenMethod.OnScreenSelect)
            Else
                docTab.Open()
            End If

        End Sub

        ''' <summary>
        ''' Prefers an already open tab for this controller's equipment and only opens a new form
        ''' when there is none.
        ''' </summary>
        Public Overrides Sub ShowDefaultForm()

            ' The first open tabbed document whose caption names equipment of this controller is
            ' brought forward, and the search stops there.
            For Each dc As TD.SandDock.DockControl In OpenDockControls()
                If TypeOf dc Is TD.SandDock.TabbedDocument Then
                    If Me.ContainEquipment(dc.Text) Then
                        CType(dc, TD.SandDock.TabbedDocument).Show()
                        Exit Sub
                    End If
                End If
            Next

            ' Otherwise shows a compressor, or a cooling system when no compressor could be shown.
            If Not Me.ShowFirstEquipment(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR) Then
                ' Runs only when no compressor form could be shown, for example when there are no
                ' compressors.
                Me.ShowFirstEquipment(BaseEquipmentType.COOLINGSYSTEM)
            End If

        End Sub

        ''' <summary>
        ''' Duplicates a base-model compressor under a generated name and a fresh GUID, then opens
        ''' it.
        ''' </summary>
        Public Overrides Sub CopyAsNewEquipment(equipmentName As String)
            ' The search covers the base model only, so a compressor that exists only in the
            ' proposed model cannot be copied.
            Dim eq As Compressor = mobjModelBase.Equipments.Find(equipmentName)
            If eq IsNot Nothing Then
                Dim newname As String = GetNewEquipmentName(eq.Name)
                ' The copy constructor is given False as its second argument; a new GUID and name
                ' are set right after so the copy does not share identity with the source.
                Dim eq2 As New Compressor(eq, False)
                eq2.GUID = Guid.NewGuid()
                eq2.Name = newname

                ' These are the same arguments NewEquipment uses for a base-case item, so the copy
                ' is added to the base model only.
                Me.UpdateEquipment(eq2, False, True)
                RaiseNewEquipmentCreated(newname)
                Me.ShowEquipment(newname)
            End If
        End Sub
        ''' <summary>
        ''' Builds a copy name that is not used by any base-model equipment, appending a numbered
        ''' suffix when needed.
        ''' </summary>
        Private Function GetNewEquipmentName(ByVal currentName As String) As String
            Dim lstOfNames As New List(Of String)
            ' Only base-model names are collected, and duplicates are skipped while collecting.
            For Each eq As BaseEquipment In mobjModelBase.Equipments
                If Not lstOfNames.Contains(eq.Name) Then
                    lstOfNames.Add(eq.Name)
                End If
            Next

            ' First tries the name, then " - ", then the localized copy text, with no number.
            Dim newName As String = currentName & String.Format(" - {0}", LanguageResources.ResourcesUtil.GetString(STR_COPY, LanguageResources.LanguageSelection.Current))
            If lstOfNames.Contains(newName) Then
                ' The counter is incremented before its first use, so numbering starts at 2. For a
                ' name A whose plain copy name is taken, the candidates are A - copy(2), A -
                ' copy(3), and so on until one is free.
                Dim i As Integer = 1
                Dim newNameFormat As String = currentName & " - " & LanguageResources.ResourcesUtil.GetString(STR_COPY, LanguageResources.LanguageSelection.Current) & "({0:0})"
                While lstOfNames.Contains(newName)
                    i += 1
                    newName = String.Format(newNameFormat, i)
                End While
            End If
            Return newName
        End Function
        ''' <summary>
        ''' Rebuilds the proposed model from the base model, flags every compressor to compute from
        ''' the base case, and brings open tabs in line with the new model.
        ''' </summary>
        Public Overrides Sub CopyBaseToProposed(ByVal CopyHeatRecovery As Boolean)

            ' Turn off events
            Me.RemoveEventHandlers()


            ' The old proposed model is disposed when it supports IDisposable, then cleared before
            ' the replacement is built.
            If Me.mobjModelProposed IsNot Nothing Then
                If TypeOf CType(Me.mobjModelProposed, Object) Is IDisposable Then
                    DirectCast(CType(Me.mobjModelProposed, Object), IDisposable).Dispose()
                End If
                Me.mobjModelProposed = Nothing
            End If
            ' The new proposed model is constructed from the base model, and its room is then
            ' given the heat recovery streams the main controller returns for the proposed side.
            mobjModelProposed = New CompressionModel(mobjModelBase, Me)
            DirectCast(mobjModelProposed.Room, CompressionRoom).Streams = Me._MainController.GetAllHeatRecoveryStreams(True)

            ' Set all compressor IsBasedOnBaseCase property to True 
            Dim oEquipment As BaseEquipment
            Dim oCompressor As Compressor
            ' Non-compressor equipment is skipped; compressors that are already flagged are left
            ' as they are.
            For Each oEquipment In mobjModelProposed.Equipments
                oCompressor = TryCast(oEquipment, Compressor)
                If oCompressor Is Nothing Then
                    Continue For
                Else
                    If oCompressor.IsCalculBasedOnBaseCase Then
                        'do Nothing
                    Else
                        oCompressor.IsCalculBasedOnBaseCase = True
                    End If
                End If
            Next


            ' Re-activate events
            Me.AddEventHandlers()

            'Close tab for equipment that do not exist in base model
            Dim dControls() As TD.SandDock.DockControl = OpenDockControls()
            ' Walks every open tabbed document, looking for compression forms among each tab's
            ' controls.
            For Each dc As TD.SandDock.DockControl In dControls
                If TypeOf dc Is TD.SandDock.TabbedDocument Then
                    Dim tab As TD.SandDock.TabbedDocument = CType(dc, TD.SandDock.TabbedDocument)
                    For Each c As Control In tab.Controls
                        If TypeOf c Is ICompressionForm Then
                            If TypeOf c Is AEquipmentForm Then
                                ' An equipment form with no base equipment shows something that
                                ' does not exist in the rebuilt proposed model, so its tab is
                                ' closed.
                                If CType(c, AEquipmentForm).EquipmentBase Is Nothing Then
                                    ' Leaves the loop over this tab's controls, since the tab has
                                    ' just been closed.
                                    tab.Close()
                                    Exit For
                                End If
                            End If
                            ' Results forms stay open but are pointed at the newly built proposed
                            ' model.
                            If TypeOf c Is AResultsForm Then
                                CType(c, AResultsForm).ModelProposed = mobjModelProposed
                            End If
                        End If
                    Next
                End If
            Next

            ' When requested, each heat recovery stream named in the base room is copied to the
            ' proposed side through the main controller.
            If CopyHeatRecovery = True Then
                Dim list As List(Of String) = DirectCast(mobjModelBase.Room, CompressionRoom).GetHeatRecoveryStreamNames()
                For Each s As String In list
                    _MainController.CopyStreamBaseToProposed(s)
                Next
            End If

            ' Listeners are told of the tree change first, and then the copy event is raised.
            Me.RaiseControllerTreeChanged()
            RaiseEvent CopyBaseToProposedOccur()
        End Sub

#End Region


    End Class

End Namespace
