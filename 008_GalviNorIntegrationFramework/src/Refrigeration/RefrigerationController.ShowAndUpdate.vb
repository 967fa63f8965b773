' Manages the refrigeration equipment of a base model and a proposed model (mobjModelBase,
' mobjModelProposed) and keeps the docked UI in step with them through _MainController and
' mobjDockingManager. Equipment forms and the results form open as tabbed documents, and an
' existing tab is reused when ChangeSelectedTab finds one. Each model is changed first (delete,
' update, link change), and only afterwards are the controller tree or the open forms refreshed,
' so the UI always reads the new model state. Superchargers are removed from both models as one
' action, and each removal is recorded in an error log.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports GalviNor.Util.UtilModule
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Equipment
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.Controller


Namespace Refrigeration
Partial Public Class RefrigerationController
    Inherits AComplexUtilityController
    Implements IRefrigerationResultsBuilderToControllerTunnel

#Region "Constants"

#End Region

#Region "Methods"

#Region "public"
#Disable Warning BC42301 ' Balise <GroupRef> non valide dans les commentaires XML :
    ''' <summary>
    ''' Delete Superchargers.
    ''' </summary>
    ''' <param name="ShowMessageBox">if set to <c>true</c> [show message box].</param>
#Enable Warning BC42301 ' Balise <GroupRef> non valide dans les commentaires XML :
    ''' <summary>
    ''' When ShowMessageBox is False the deletion runs without asking; when True, only a Yes answer
    ''' lets it go on.
    ''' </summary>
    Public Sub DeleteSuperchargers(Optional ByVal ShowMessageBox As Boolean = True)

        Dim MessageBoxResult As StructModeMessageBox
        ' One stack collects entries for both models. The whole stack is passed to AddErrorLog
        ' after each push, so on the second deletion it holds two items.
        Dim stk As New Stack(Of ValidationItem)
        If ShowMessageBox Then
            MessageBoxResult = ModeMessageBox.Show("Are you sure you want to delete all the superchargers?", "Delete", False, _MainController.ColorTheme)
            If MessageBoxResult.Result <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If
        End If

        If Not mobjModelBase Is Nothing Then
            ' The loop counts down from the last index, so if DeleteEquipment removes an item from
            ' this same list, the items still to be visited keep their positions.
            For i As Integer = mobjModelBase.Room.Equipments.Count - 1 To 0 Step -1

                Dim equip As BaseEquipment = mobjModelBase.Room.Equipments(i)

                If TypeOf equip Is Supercharger Then
                    mobjModelBase.DeleteEquipment(equip.Name)
                    _MainController.CloseTabbedDocument(equip.Name)
                    ' False marks the base side here; the proposed loop below passes True for the
                    ' same call.
                    _MainController.RemoveDivisionFromAllStream(equip.Name, False)
                    ' The entry text is the equipment name plus resource string 900; the proposed
                    ' loop uses 901 so the two sides give different messages.
                    stk.Push(
                        New ValidationItem(equip.Name + ResourcesUtil.GetString(900), "", -1,
                                           BaseEquipmentType.NONE))
                    _MainController.AddErrorLog(stk)
                End If
            Next
        End If
        ' The proposed model is handled on its own. A supercharger with the same name in both
        ' models is deleted from each, and the close-tab call runs once per model.
        If Not mobjModelProposed Is Nothing Then
            For i As Integer = mobjModelProposed.Room.Equipments.Count - 1 To 0 Step -1

                Dim equip As BaseEquipment = mobjModelProposed.Room.Equipments(i)

                If TypeOf equip Is Supercharger Then
                    mobjModelProposed.DeleteEquipment(equip.Name)
                    _MainController.CloseTabbedDocument(equip.Name)
                    _MainController.RemoveDivisionFromAllStream(equip.Name, True)
                    stk.Push(
                        New ValidationItem(equip.Name + ResourcesUtil.GetString(901), "", -1,
                                           BaseEquipmentType.NONE))
                    _MainController.AddErrorLog(stk)
                End If
            Next
        End If
        ' Raised once at the end, even when nothing was deleted or both models are Nothing.
        RaiseControllerTreeChanged()
    End Sub

    ''' <summary>
    ''' Renames the specified utility.
    ''' </summary>
    ''' <param name="EquipmentName">Old utility name.</param>
    Public Overrides Sub Rename(ByVal EquipmentName As String)
        ' Despite its name, True means "ask again". The loop repeats only while the entered name
        ' is already in use.
        Dim boolDone As Boolean = True
        While boolDone
            Dim TempNameNew As String = InputBox.GetInput(ResourcesUtil.GetString(STR_MESS_BOX_ENTER_NEW_NAME) & EquipmentName, ResourcesUtil.GetString(STR_MESS_BOX_RENAMING), "", False, _MainController.ColorTheme)
            ' Or evaluates both Contains calls, so both models must be non-null here, unlike in
            ' DeleteSuperchargers.
            boolDone = (mobjModelBase.Contains(TempNameNew) Or mobjModelProposed.Contains(TempNameNew))
            ' Typing the current name does not count as a clash. boolDone becomes False, and
            ' because the text is not empty, control reaches the Else branch, which calls Rename
            ' with identical old and new names.
            If TempNameNew = EquipmentName Then
                boolDone = False
            End If
            If boolDone Then
                MessageBox.Show(ResourcesUtil.GetString(STR_MESS_BOX_NEW_NAME_ALREADY_IN_USE), ResourcesUtil.GetString(STR_WARNING), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ElseIf String.IsNullOrEmpty(TempNameNew) Then
                boolDone = False
            Else
                boolDone = False
                ' The two-argument overload does the actual rename once a free name has been
                ' chosen.
                Rename(EquipmentName, TempNameNew)
            End If
        End While
    End Sub

    ''' <summary>
    ''' Shows the refrigeration results global.
    ''' </summary>
    ''' <param name="sender">The sender.</param>
    ''' <param name="e">The <see cref="System.EventArgs" /> instance containing the event data.</param>
    Private Sub ShowGlobalResults_Click(sender As Object, e As EventArgs)
        ' A click always opens the results in the normal position, never beside the current tab.
        ShowGlobalResults(False)
    End Sub

    Public Overloads Sub ShowGlobalResults(Optional ByVal OpenBeside As Boolean = False)
        ' A True result is taken to mean the results tab already exists and is now selected, so no
        ' second copy is built.
        Dim ToolBoxOpen As Boolean = _MainController.ChangeSelectedTab(ResourcesUtil.GetString(STR_REFRIGERATION_RESULTS))

        If Not ToolBoxOpen Then
            Try
                ' The results form receives this controller and both models, so it can read base
                ' and proposed values side by side.
                Dim UserControl As Form = New frmRefrigerationResults(Me, mobjModelBase, mobjModelProposed)
                UserControl.Text = ResourcesUtil.GetString(STR_REFRIGERATION_RESULTS)
                ' Name, Text and the tab title all use the same resource string that
                ' ChangeSelectedTab looks up on the next call.
                UserControl.Name = ResourcesUtil.GetString(STR_REFRIGERATION_RESULTS)
                UserControl.Dock = DockStyle.Fill

                Dim newWindow As TD.SandDock.TabbedDocument = New TD.SandDock.TabbedDocument(mobjDockingManager, UserControl, ResourcesUtil.GetString(STR_REFRIGERATION_RESULTS))
                newWindow.Tag = "nodeResultsSummary_Refrigeration"
                newWindow.TabImage = BaseMainController.EquipmentTypetoImage(BaseEquipmentType.RESULTS_SUMMARY, enumImageSize._16x16pixel)
                If OpenBeside Then
                    ' OpenBeside places the tab with OnScreenSelect; otherwise Open uses the
                    ' default placement.
                    newWindow.OpenDocument(TD.SandDock.WindowOpenMethod.OnScreenSelect)
                Else
                    newWindow.Open()
                End If
            Catch ex As Exception
                ' Any failure while building the form is only appended to the exception log. No
                ' tab appears, and the caller is not told.
                ExceptionAppend(ex)
            End Try
        End If
    End Sub

    Public Overrides Sub ShowEquipment(Name As String, OpenBeside As Boolean)
        Dim EquipmentType As BaseEquipmentType
        Dim EquipBase As BaseEquipment = Nothing
        Dim EquipProposed As BaseEquipment = Nothing
        Dim EquipForm As Form = Nothing

        ' Names that do not belong to this controller are ignored.
        If Not ContainEquipment(Name) Then
            Exit Sub
        End If

        ' If a tab with this name is already open it has just been selected, so no new form is
        ' created.
        If _MainController.ChangeSelectedTab(Name) Then
            Exit Sub
        End If

        EquipBase = mobjModelBase.GetEquipment(Name)
        EquipProposed = mobjModelProposed.GetEquipment(Name)

        ' A name found in neither model opens nothing.
        If EquipBase Is Nothing And EquipProposed Is Nothing Then Exit Sub

        ' When both models hold the name, the base equipment decides the type and so which form is
        ' built.
        If EquipBase IsNot Nothing Then
            EquipmentType = EquipBase.EquipmentType
        ElseIf EquipProposed IsNot Nothing Then
            EquipmentType = EquipProposed.EquipmentType
        Else
            EquipmentType = BaseEquipmentType.NONE
        End If

        ' Only these five refrigeration types have a form; any other type leaves EquipForm as
        ' Nothing, and nothing opens.
        Select Case EquipmentType
            Case BaseEquipmentType.COMPRESSORREFRIGERATION
                EquipForm = New frmCompressor(Me, mobjModelBase, mobjModelProposed, EquipBase, EquipProposed)
            Case BaseEquipmentType.DESUPERHEATER
                EquipForm = New frmDesuperheater(Me, mobjModelBase, mobjModelProposed, EquipBase, EquipProposed)
            Case BaseEquipmentType.OILCOOLERREFRIGERATION
                EquipForm = New frmOilcooler(Me, mobjModelBase, mobjModelProposed, EquipBase, EquipProposed)
            Case BaseEquipmentType.SUBCOOLER
                EquipForm = New frmSubcooler(Me, mobjModelBase, mobjModelProposed, EquipBase, EquipProposed)
            Case BaseEquipmentType.SUPERCHARGER
                EquipForm = New frmSupercharger(Me, mobjModelBase, mobjModelProposed, EquipBase, EquipProposed)
            Case Else
                EquipForm = Nothing
        End Select

        If EquipForm IsNot Nothing Then
            ' This check makes the IEquipmentForm casts below valid; a form that fails it is never
            ' docked.
            If TypeOf EquipForm Is IEquipmentForm Then
                EquipForm.Name = Name
                EquipForm.Dock = DockStyle.Fill
                Dim newWindow As New TD.SandDock.TabbedDocument(mobjDockingManager, EquipForm, Name)
                newWindow.Tag = "equipmentNode"

                Dim equipImport As BaseEquipmentType

                ' The tab icon comes from the form's own equipment, base first, then proposed. If
                ' both are Nothing, equipImport keeps the enum's default value.
                If CType(EquipForm, IEquipmentForm).EquipmentBase IsNot Nothing Then
                    equipImport = CType(EquipForm, IEquipmentForm).EquipmentBase.EquipmentType
                ElseIf CType(EquipForm, IEquipmentForm).EquipmentProposed IsNot Nothing Then
                    equipImport = CType(EquipForm, IEquipmentForm).EquipmentProposed.EquipmentType
                End If
                newWindow.TabImage = BaseMainController.EquipmentTypetoImage(equipImport, enumImageSize._16x16pixel)

                If OpenBeside Then
                    newWindow.OpenDocument(TD.SandDock.WindowOpenMethod.OnScreenSelect)
                Else
                    newWindow.Open()
                End If
                ' Handlers are attached only after the window has been opened.
                CType(EquipForm, IEquipmentForm).AddEventHandlers()
            End If
        End If
    End Sub

    Public Overrides Sub Update_Stream(StreamName As String, IsProposed As Boolean)
        ' Only forwards the stream update as an event; no model is changed here.
        RaiseUpdateStream(StreamName, IsProposed)
    End Sub

    ''' <summary>
    ''' Updates the equipment.
    ''' </summary>
    ''' <param name="Equipment">The equipment.</param>
    ''' <param name="Model">The model.</param>
    ''' <param name="CheckIfEqual">if set to <c>true</c> [check if equal].</param>
    Public Overrides Sub UpdateEquipment(ByVal Equipment As BaseEquipment, ByRef Model As Model.AUtilityModel, Optional ByVal CheckIfEqual As Boolean = True)
        Dim boolNewEquip As Boolean = False
        ' Nothing is ignored silently.
        If Equipment Is Nothing Then
            Exit Sub
        End If

        ' Equipment counts as new when its name is absent from the target model; only new
        ' equipment triggers the tree refresh below.
        If Model.Equipments.Contains(Equipment.Name) = False Then
            boolNewEquip = True
        Else
            Dim TempEquip As BaseEquipment = Model.Equipments.Find(Equipment.Name)
            ' With CheckIfEqual, an update equal to the stored item is skipped, so no model write
            ' and no events happen. Types outside these five always fall through to the update.
            If CheckIfEqual = True Then
                If TypeOf (Equipment) Is Compressor Then
                    If CType(Equipment, Compressor).Equals(TempEquip) Then
                        Exit Sub
                    End If
                ElseIf TypeOf (Equipment) Is Desuperheater Then
                    If CType(Equipment, Desuperheater).Equals(TempEquip) Then
                        Exit Sub
                    End If
                ElseIf TypeOf (Equipment) Is Oilcooler Then
                    If CType(Equipment, Oilcooler).Equals(TempEquip) Then
                        Exit Sub
                    End If
                ElseIf TypeOf (Equipment) Is Subcooler Then
                    If CType(Equipment, Subcooler).Equals(TempEquip) Then
                        Exit Sub
                    End If
                ElseIf TypeOf (Equipment) Is Supercharger Then
                    If CType(Equipment, Supercharger).Equals(TempEquip) Then
                        Exit Sub
                    End If
                End If
            End If
        End If
        ' This runs for new items and for changed ones; the same call handles both cases.
        Model.UpdateEquipment(Equipment)

        ' Only new equipment changes the tree. Edits to existing equipment leave it untouched.
        If boolNewEquip Then
            RaiseControllerTreeChanged()
            ' And evaluates both operands. For example, adding a first compressor makes
            ' ContainMoreThanOneCompressor False, so the refrigeration room entry is refreshed;
            ' adding a second one skips it.
            If TypeOf (Equipment) Is Compressor And Not ContainMoreThanOneCompressor() Then
                _MainController.RefreshDisabledEquipment(BaseEquipmentType.REFRIGERATIONROOM)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Compressors the link changed.
    ''' </summary>
    ''' <param name="CompressorName">Name of the compressor.</param>
    ''' <param name="EquipmentName">Name of the equipment.</param>
    ''' <param name="IsLinked">if set to <c>true</c> [is linked].</param>
    ''' <param name="IsProposed">if set to <c>true</c> [is proposed].</param>
    Public Sub CompressorLinkChanged(ByVal CompressorName As String, ByVal EquipmentName As String, ByVal IsLinked As Boolean, ByVal IsProposed As Boolean)
        ' IsProposed chooses which model gets the link change and is also passed on to
        ' CompressorLinkUpdate. The model is cast to RefrigerationModel, so it must be one.
        If IsProposed = False Then
            RefrigerationModel(mobjModelBase).CompressorLinkUpdate(CompressorName, EquipmentName, IsLinked, IsProposed)
        Else
            RefrigerationModel(mobjModelProposed).CompressorLinkUpdate(CompressorName, EquipmentName, IsLinked, IsProposed)
        End If

        ' The model is updated first; then every open tabbed document whose first child control is
        ' a known equipment form re-reads its lists. This relies on each such tab having at least
        ' one child control.
        For Each docControl As TD.SandDock.DockControl In OpenDockControls()
            If TypeOf docControl Is TD.SandDock.TabbedDocument Then
                ' Desuperheater and supercharger forms refresh both compressor lists and both
                ' desuperheater lists; oilcooler and subcooler forms refresh only the compressor
                ' lists.
                If TypeOf (CType(docControl, TD.SandDock.TabbedDocument)).Controls.Item(0) Is frmDesuperheater Then
                    CType(CType(docControl, TD.SandDock.TabbedDocument).Controls.Item(0), frmDesuperheater).RefreshBaseCompressorsList()
                    CType(CType(docControl, TD.SandDock.TabbedDocument).Controls.Item(0), frmDesuperheater).RefreshProposedCompressorsList()
                    CType(CType(docControl, TD.SandDock.TabbedDocument).Controls.Item(0), frmDesuperheater).RefreshBaseDesuperheaterList()
                    CType(CType(docControl, TD.SandDock.TabbedDocument).Controls.Item(0), frmDesuperheater).RefreshProposedDesuperheaterList()
                ElseIf TypeOf (CType(docControl, TD.SandDock.TabbedDocument).Controls.Item(0)) Is frmOilcooler Then
                    CType(CType(docControl, TD.SandDock.TabbedDocument).Controls.Item(0), frmOilcooler).RefreshBaseCompressorsList()
                    CType(CType(docControl, TD.SandDock.TabbedDocument).Controls.Item(0), frmOilcooler).RefreshProposedCompressorsList()
                ElseIf TypeOf (CType(docControl, TD.SandDock.TabbedDocument).Controls.Item(0)) Is frmSubcooler Then
                    CType(CType(docControl, TD.SandDock.TabbedDocument).Controls.Item(0), frmSubcooler).RefreshBaseCompressorsList()
                    CType(CType(docControl, TD.SandDock.TabbedDocument).Controls.Item(0), frmSubcooler).RefreshProposedCompressorsList()
                ElseIf TypeOf (CType(docControl, TD.SandDock.TabbedDocument).Controls.Item(0)) Is frmSupercharger Then
                    CType(CType(docControl, TD.SandDock.TabbedDocument).Controls.Item(0), frmSupercharger).RefreshBaseCompressorsList()
                    CType(CType(docControl, TD.SandDock.TabbedDocument).Controls.Item(0), frmSupercharger).RefreshProposedCompressorsList()
                    CType(CType(docControl, TD.SandDock.TabbedDocument).Controls.Item(0), frmSupercharger).RefreshBaseDesuperheaterList()
                    CType(CType(docControl, TD.SandDock.TabbedDocument).Controls.Item(0), frmSupercharger).RefreshProposedDesuperheaterList()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Desuperheaters the link changed.
    ''' </summary>
    ''' <param name="DesuperheaterName">Name of the desuperheater.</param>
    ''' <param name="EquipmentName">Name of the equipment.</param>
    ''' <param name="IsLinked">if set to <c>true</c> [is linked].</param>
    ''' <param name="IsProposed">if set to <c>true</c> [is proposed].</param>
    Public Sub DesuperheaterLinkChanged(ByVal DesuperheaterName As String, ByVal EquipmentName As String, ByVal IsLinked As Boolean, ByVal IsProposed As Boolean)
        ' Same pattern as CompressorLinkChanged: IsProposed picks the model and is also passed
        ' through.
        If IsProposed = False Then
            RefrigerationModel(mobjModelBase).DesuperheaterLinkUpdate(DesuperheaterName, EquipmentName, IsLinked, IsProposed)
        Else
            RefrigerationModel(mobjModelProposed).DesuperheaterLinkUpdate(DesuperheaterName, EquipmentName, IsLinked, IsProposed)
        End If

        ' Only desuperheater and supercharger forms are refreshed here; other open forms keep the
        ' lists they already show.
        For Each docControl As TD.SandDock.DockControl In OpenDockControls()
            If TypeOf docControl Is TD.SandDock.TabbedDocument Then
                If TypeOf (CType(docControl, TD.SandDock.TabbedDocument).Controls.Item(0)) Is frmDesuperheater Then
                    CType(CType(docControl, TD.SandDock.TabbedDocument).Controls.Item(0), frmDesuperheater).RefreshBaseDesuperheaterList()
                    CType(CType(docControl, TD.SandDock.TabbedDocument).Controls.Item(0), frmDesuperheater).RefreshBaseCompressorsList()
                    CType(CType(docControl, TD.SandDock.TabbedDocument).Controls.Item(0), frmDesuperheater).RefreshProposedDesuperheaterList()
                    CType(CType(docControl, TD.SandDock.TabbedDocument).Controls.Item(0), frmDesuperheater).RefreshProposedCompressorsList()
                ElseIf TypeOf (CType(docControl, TD.SandDock.TabbedDocument).Controls.Item(0)) Is frmSupercharger Then
                    CType(CType(docControl, TD.SandDock.TabbedDocument).Controls.Item(0), frmSupercharger).RefreshBaseDesuperheaterList()
                    CType(CType(docControl, TD.SandDock.TabbedDocument).Controls.Item(0), frmSupercharger).RefreshBaseCompressorsList()
                    CType(CType(docControl, TD.SandDock.TabbedDocument).Controls.Item(0), frmSupercharger).RefreshProposedDesuperheaterList()
                    CType(CType(docControl, TD.SandDock.TabbedDocument).Controls.Item(0), frmSupercharger).RefreshProposedCompressorsList()
                End If
            End If
        Next
    End Sub

    Public Overrides Sub ShowDefaultForm()
        'Verify if a form associated with this controller is currently opened
        For Each DocumentToTest As TD.SandDock.DockControl In OpenDockControls()
            If TypeOf DocumentToTest Is TD.SandDock.TabbedDocument Then
                ' A tab counts as belonging to this controller when its text names one of its
                ' equipment items; the first such tab found is shown.
                If ContainEquipment(DocumentToTest.Text) Then
                    DirectCast(DocumentToTest, TD.SandDock.TabbedDocument).Show()
                    Exit Sub
                End If
            End If
        Next

        ' Fixed priority order: compressors, then desuperheaters, oilcoolers, subcoolers and
        ' superchargers. The first ShowFirstEquipment call that returns True ends the search; if
        ' none does, nothing opens.
        If ShowFirstEquipment(BaseEquipmentType.COMPRESSORREFRIGERATION) Then
            Exit Sub
        End If
        If ShowFirstEquipment(BaseEquipmentType.DESUPERHEATER) Then
            Exit Sub
        End If
        If ShowFirstEquipment(BaseEquipmentType.OILCOOLERREFRIGERATION) Then
            Exit Sub
        End If
        If ShowFirstEquipment(BaseEquipmentType.SUBCOOLER) Then
            Exit Sub
        End If
        If ShowFirstEquipment(BaseEquipmentType.SUPERCHARGER) Then
            Exit Sub
        End If
    End Sub

    Public Sub ShowDiagram(ByRef FormCompressor As frmCompressor, ByRef ModelBase As RefrigerationModel, ByRef ModelProposed As RefrigerationModel, ByVal BaseEquip As Compressor, ByVal ProposedEquip As Compressor)
        Dim frmDiagramViewer As frmDiagramViewerRef

        ' The viewer receives the calling compressor form along with both models and both
        ' compressors; the ByRef arguments are only passed on, never reassigned here.
        frmDiagramViewer = New frmDiagramViewerRef(Me, FormCompressor, ModelBase, ModelProposed, BaseEquip, ProposedEquip)
        ' ShowDialog is modal, so this call blocks until the diagram viewer closes.
        frmDiagramViewer.ShowDialog()
    End Sub

#End Region
#End Region

End Class
End Namespace
