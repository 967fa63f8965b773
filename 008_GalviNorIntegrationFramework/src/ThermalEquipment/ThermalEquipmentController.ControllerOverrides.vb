' Implements the thermal equipment controller's overrides of its utility controller base: it
' deletes, renames, looks up and validates equipment, builds the navigation tree and responds to
' toolbox and tree clicks. Equipment lives in two models, a base case and a proposed case. Most
' operations repeat the same steps on each model that exists, passing flags that tell the heat
' recovery side which case is meant. Open editor forms are kept in marrForms by equipment name and
' shown as tabbed documents titled with that name, so deleting or renaming closes both the form
' and the tab before the trees are refreshed. Furnace streams are named by appending localized
' suffixes to the equipment name, which lets Delete rebuild those names.
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.ListHelpers
Imports GalviNor.Integration.Framework.BaseFramework.Results
Imports GalviNor.Integration.Framework.HeatExchange.AIRSystemCalculatorHelper
Imports GalviNor.Integration.Framework.HeatExchange.AIRSystemWrapper
Imports GalviNor.Integration.Framework.HeatExchange.Equipment
Imports GalviNor.Integration.Framework.HeatExchange.Equipment.Economizer
Imports GalviNor.Integration.Framework.HeatExchange.ExchangerBuilder
Imports GalviNor.Integration.Framework.HeatExchange.FluegasCalculator
Imports GalviNor.Integration.Framework.HeatExchange.FluegasWrapper
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery.Tunnel
Imports GalviNor.Integration.Framework.HeatExchange.HeatResult
Imports GalviNor.Integration.Framework.HeatExchange.Results
Imports GalviNor.Integration.Framework.HeatExchange.ThermalSystem
Imports GalviNor.Integration.Framework.HeatExchange.UnitOperation
Imports GalviNor.Integration.Framework.ThermalEquipment.Boiler
Imports GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace
Imports GalviNor.Integration.Framework.ThermalEquipment.Liquid_Heater
Imports GalviNor.Integration.Framework.ThermalEquipment.ThermalEquipment_Model
Imports GalviNor.Integration.Framework.ThermalEquipment.Solid_Dryer
Imports GalviNor.Units
Imports GalviNor.Combustion
Imports GalviNor.Integration.LanguageResources

Imports GalviNor.Integration.Framework.Boiler_Room

Namespace ThermalEquipment

#Region " ThermalEquipmentController "
    Partial Public Class ThermalEquipmentController
        Inherits AComplexUtilityController

#Region " Member"


#End Region

#Region " Properties"
        ''' <summary>
        ''' Removes the named equipment from the base model and then from the proposed model, each
        ''' only if that model exists and holds the name, and cleans up the streams, forms and tabs
        ''' that depend on it. An empty name returns at once, and a name found in neither model
        ''' changes nothing.
        ''' </summary>
        Public Overrides Sub Delete(ByVal Name As String)
            If UtilModule.IsNullOrEmptyString(Name) Then Return

            Dim objEquipement As IEquipment = Nothing
            If (Not mobjModelBase Is Nothing) Then
                objEquipement = mobjModelBase.GetEquipment(Name)
                If Not objEquipement Is Nothing Then

                    ' A direct furnace owns three heat recovery streams named by equipment name
                    ' plus a localized suffix (combustion air, load, other air). Each one is
                    ' deleted from the base case only (True, False), and listeners are told with
                    ' IsProposed False so views drop it.
                    If TypeOf objEquipement Is Direct_Furnace.IDirectFurnace Then
                        mobjModelBase.DeleteEquipment(Name)
                        HeatRecoveryTunnel.DeleteStream(String.Concat(objEquipement.Name, ResourcesUtil.GetString(STR_STREAM_COMBUSTION_AIR)), True, False)
                        RaiseUpdateStream(String.Concat(objEquipement.Name, ResourcesUtil.GetString(STR_STREAM_COMBUSTION_AIR)), False)
                        HeatRecoveryTunnel.DeleteStream(String.Concat(objEquipement.Name, ResourcesUtil.GetString(STR_STREAM_LOAD)), True, False)
                        RaiseUpdateStream(String.Concat(objEquipement.Name, ResourcesUtil.GetString(STR_STREAM_LOAD)), False)
                        HeatRecoveryTunnel.DeleteStream(String.Concat(objEquipement.Name, ResourcesUtil.GetString(STR_STREAM_OTHER_AIR)), True, False)
                        RaiseUpdateStream(String.Concat(objEquipement.Name, ResourcesUtil.GetString(STR_STREAM_OTHER_AIR)), False)
                    ElseIf TypeOf objEquipement Is Economizer.IFurnaceEconomizer Then
                        Dim objEconomizer As Economizer.FurnaceEconomizer = objEquipement
                        If Not UtilModule.IsNullOrEmptyString(objEconomizer.StreamName) Then
                            _MainController.HeatRecoveryController.RemoveDivisionFrom(objEquipement.Name, objEconomizer.StreamName, False)
                            RaiseUpdateStream(objEconomizer.StreamName, False)
                        End If
                        mobjModelBase.DeleteEquipment(Name)
                    End If

                    ' Runs for every equipment type, so types other than furnace and economizer
                    ' are only taken out of the Equipments list here.
                    mobjModelBase.Equipments.Remove(objEquipement)

                    ' marrForms is shared by both cases and keyed by name, so a form closed during
                    ' the base pass is no longer found in the proposed pass.
                    If marrForms.ContainsKey(objEquipement.Name) Then
                        Dim objEqForm As Equipmentform = marrForms(objEquipement.Name)
                        objEqForm.Form.Close()
                        marrForms.Remove(objEquipement.Name)

                        Dim objDockControls As TD.SandDock.DockControl() = mobjDockingManager.GetDockControls()

                        ' The docked tab is matched by its title against the requested name, and
                        ' only the first matching tabbed document is closed.
                        For Each objDockControl As TD.SandDock.DockControl In objDockControls
                            If TypeOf objDockControl Is TD.SandDock.TabbedDocument Then
                                If objDockControl.Text = Name Then
                                    CType(objDockControl, TD.SandDock.TabbedDocument).Close()
                                    Exit For
                                End If
                            End If
                        Next
                    End If

                    _MainController.RefreshTrees()
                End If
            End If

            If (Not mobjModelProposed Is Nothing) Then
                objEquipement = mobjModelProposed.GetEquipment(Name)
                If Not objEquipement Is Nothing Then
                    ' Mirror of the base-case branch: the flags are swapped to (False, True) and
                    ' RaiseUpdateStream gets True, so only proposed-case streams and divisions are
                    ' affected.
                    If TypeOf objEquipement Is Direct_Furnace.IDirectFurnace Then
                        mobjModelProposed.DeleteEquipment(Name)
                        HeatRecoveryTunnel.DeleteStream(String.Concat(objEquipement.Name, ResourcesUtil.GetString(STR_STREAM_COMBUSTION_AIR)), False, True)
                        RaiseUpdateStream(String.Concat(objEquipement.Name, ResourcesUtil.GetString(STR_STREAM_COMBUSTION_AIR)), True)
                        HeatRecoveryTunnel.DeleteStream(String.Concat(objEquipement.Name, ResourcesUtil.GetString(STR_STREAM_LOAD)), False, True)
                        RaiseUpdateStream(String.Concat(objEquipement.Name, ResourcesUtil.GetString(STR_STREAM_LOAD)), True)
                        HeatRecoveryTunnel.DeleteStream(String.Concat(objEquipement.Name, ResourcesUtil.GetString(STR_STREAM_OTHER_AIR)), False, True)
                        RaiseUpdateStream(String.Concat(objEquipement.Name, ResourcesUtil.GetString(STR_STREAM_OTHER_AIR)), True)
                    ElseIf TypeOf objEquipement Is Economizer.IFurnaceEconomizer Then
                        Dim objEconomizer As Economizer.FurnaceEconomizer = objEquipement
                        If Not UtilModule.IsNullOrEmptyString(objEconomizer.StreamName) Then
                            _MainController.HeatRecoveryController.RemoveDivisionFrom(objEquipement.Name, objEconomizer.StreamName, True)
                            RaiseUpdateStream(objEconomizer.StreamName, True)
                        End If
                        mobjModelProposed.DeleteEquipment(Name)
                    End If

                    mobjModelProposed.Equipments.Remove(objEquipement)

                    If marrForms.ContainsKey(objEquipement.Name) Then
                        Dim objEqForm As Equipmentform = marrForms(objEquipement.Name)
                        objEqForm.Form.Close()
                        marrForms.Remove(objEquipement.Name)

                        Dim objDockControls As TD.SandDock.DockControl() = mobjDockingManager.GetDockControls()

                        For Each objDockControl As TD.SandDock.DockControl In objDockControls
                            If TypeOf objDockControl Is TD.SandDock.TabbedDocument Then
                                If objDockControl.Text = Name Then
                                    CType(objDockControl, TD.SandDock.TabbedDocument).Close()
                                    Exit For
                                End If
                            End If
                        Next
                    End If

                    _MainController.RefreshTrees()
                End If
            End If

        End Sub

        ''' <summary>
        ''' Picks the model by IsProposed and returns Nothing when that model has not been created;
        ''' otherwise the model's own lookup decides the result.
        ''' </summary>
        Public Overrides Function GetEquipment(Name As String, IsProposed As Boolean) As BaseEquipment
            If IsProposed Then
                If Not mobjModelProposed Is Nothing Then Return mobjModelProposed.GetEquipment(Name)
            Else
                If Not mobjModelBase Is Nothing Then Return mobjModelBase.GetEquipment(Name)
            End If

            Return Nothing
        End Function

        ''' <summary>
        ''' Builds a new borderless tree each time it is called and stores it in mobjControllerTree.
        ''' Double-click opens an item, and expand and collapse update folder icons and the
        ''' remembered expanded nodes.
        ''' </summary>
        Public Overrides Function InitializeControllerTree() As Control
            mobjControllerTree = New TreeView()
            mobjControllerTree.BorderStyle = BorderStyle.None
            mobjControllerTree.ForeColor = Util.Form.ColorTheme.TreeView_ForeColor(_MainController.ColorTheme)
            AddHandler mobjControllerTree.DoubleClick, AddressOf ShowControllerTreeItem
            AddHandler mobjControllerTree.AfterExpand, AddressOf TreeViewHelper.UpdateExpandedNodesIcon
            AddHandler mobjControllerTree.AfterExpand, AddressOf RefreshExpandedTreeNodesList
            AddHandler mobjControllerTree.AfterCollapse, AddressOf TreeViewHelper.UpdateExpandedNodesIcon

            ' Images are added under keys from EquipmentTypetoImageKey, so tree nodes refer to
            ' them by the same key for thermal equipment, stream, results summary, open and closed
            ' folder, and furnace economizer.
            Dim objImageList As New ImageList()
            objImageList.ImageSize = New System.Drawing.Size(16, 16)
            objImageList.ColorDepth = ColorDepth.Depth32Bit
            objImageList.Images.Add(Framework.BaseFramework.BaseMainController.EquipmentTypetoImageKey(Framework.BaseFramework.BaseEquipmentType.THERMAL_EQUIPMENT, Framework.BaseFramework.enumImageSize._16x16pixel), Framework.BaseFramework.BaseMainController.EquipmentTypetoImage(Framework.BaseFramework.BaseEquipmentType.THERMAL_EQUIPMENT, Framework.BaseFramework.enumImageSize._16x16pixel))
            objImageList.Images.Add(Framework.BaseFramework.BaseMainController.EquipmentTypetoImageKey(Framework.BaseFramework.BaseEquipmentType.STREAM, Framework.BaseFramework.enumImageSize._16x16pixel), Framework.BaseFramework.BaseMainController.EquipmentTypetoImage(Framework.BaseFramework.BaseEquipmentType.STREAM, Framework.BaseFramework.enumImageSize._16x16pixel))
            objImageList.Images.Add(Framework.BaseFramework.BaseMainController.EquipmentTypetoImageKey(Framework.BaseFramework.BaseEquipmentType.RESULTS_SUMMARY, Framework.BaseFramework.enumImageSize._16x16pixel), Framework.BaseFramework.BaseMainController.EquipmentTypetoImage(Framework.BaseFramework.BaseEquipmentType.RESULTS_SUMMARY, Framework.BaseFramework.enumImageSize._16x16pixel))
            objImageList.Images.Add(Framework.BaseFramework.BaseMainController.EquipmentTypetoImageKey(Framework.BaseFramework.BaseEquipmentType.FOLDER_CLOSED, Framework.BaseFramework.enumImageSize._16x16pixel), Framework.BaseFramework.BaseMainController.EquipmentTypetoImage(Framework.BaseFramework.BaseEquipmentType.FOLDER_CLOSED, Framework.BaseFramework.enumImageSize._16x16pixel))
            objImageList.Images.Add(Framework.BaseFramework.BaseMainController.EquipmentTypetoImageKey(Framework.BaseFramework.BaseEquipmentType.FOLDER_OPEN, Framework.BaseFramework.enumImageSize._16x16pixel), Framework.BaseFramework.BaseMainController.EquipmentTypetoImage(Framework.BaseFramework.BaseEquipmentType.FOLDER_OPEN, Framework.BaseFramework.enumImageSize._16x16pixel))
            objImageList.Images.Add(Framework.BaseFramework.BaseMainController.EquipmentTypetoImageKey(Framework.BaseFramework.BaseEquipmentType.FURNACEECONOMIZER, Framework.BaseFramework.enumImageSize._16x16pixel), Framework.BaseFramework.BaseMainController.EquipmentTypetoImage(Framework.BaseFramework.BaseEquipmentType.FURNACEECONOMIZER, Framework.BaseFramework.enumImageSize._16x16pixel))

            mobjControllerTree.ImageList = objImageList

            Return mobjControllerTree
        End Function

        ''' <summary>
        ''' IsProposed is not consulted: a name is rejected if either model already contains it,
        ''' which keeps names unique across both cases, so one name can index marrForms and tab
        ''' titles.
        ''' </summary>
        Public Overrides Function IsValidName(ByVal Name As String, ByVal IsProposed As Boolean) As Boolean

            If Not mobjModelBase Is Nothing Then
                If mobjModelBase.Contains(Name) Then Return False
            End If
            If Not mobjModelProposed Is Nothing Then
                If mobjModelProposed.Contains(Name) Then Return False
            End If

            Return True

        End Function

        ''' <summary>
        ''' The economizer and results summary buttons are enabled only while at least one thermal
        ''' equipment exists. Items are looked up by their localized captions, and a missing item is
        ''' skipped.
        ''' </summary>
        Public Overrides Sub RefreshControllerToolBox()
            If (mobjControllerToolBox Is Nothing) Then Return

            Dim containEquipment As Boolean = ContainAtLeastOneThermalEquipment()

            If mobjControllerToolBox.Items.ContainsKey(ResourcesUtil.GetString(STR_ECONOMIZER)) Then mobjControllerToolBox.Items(
                ResourcesUtil.GetString(STR_ECONOMIZER)).Enabled = containEquipment
            If mobjControllerToolBox.Items.ContainsKey(ResourcesUtil.GetString(STR_RESULT_SUMMARY)) Then mobjControllerToolBox.Items(
                ResourcesUtil.GetString(STR_RESULT_SUMMARY)).Enabled = containEquipment

            mobjControllerToolBox.Refresh()

        End Sub

        ''' <summary>
        ''' Interactive rename, offered only when a form for OldName is open. The prompt repeats
        ''' until the user enters a name the main controller accepts or cancels with an empty entry,
        ''' which returns without changes.
        ''' </summary>
        Public Overrides Sub Rename(ByVal OldName As String)
            If UtilModule.IsNullOrEmptyString(OldName) Then Return

            If marrForms.ContainsKey(OldName) Then
                Dim strName As String = ""
                While strName = ""

                    strName = CustomControl.InputBox.GetInput(ResourcesUtil.GetString(
                        STR_INPUT_BOX_ENTER_NEW_NAME_EQUIPMENT), ResourcesUtil.GetString(STR_INPUT_BOX_RENAME_TITLE) & OldName, OldName, False, _MainController.ColorTheme)
                    If strName = "" Then Return
                    ' On success the rename closes the old form and tab, so the equipment form is
                    ' loaded again under the new name.
                    If _MainController.IsValidName(strName, True) Then
                        Rename(OldName, strName)
                        LoadEquipment(strName, False)
                    Else
                        ' Resetting strName keeps the While loop running, so the prompt reappears
                        ' after the failure message.
                        strName = ""
                        MessageBox.Show(ResourcesUtil.GetString(
                            1048),
                            ResourcesUtil.GetString(
                            STR_RENAME_FAILED_TITLE), MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    End If

                End While
            End If

        End Sub

        ''' <summary>
        ''' Renames the equipment in each existing model. If a form was open, it closes that form,
        ''' runs the FormClosed bookkeeping for the old name, closes the tab titled with the old
        ''' name and refreshes the trees; callers reopen the form under the new name.
        ''' </summary>
        Public Overrides Sub Rename(ByVal OldName As String, ByVal NewName As String)
            Dim objErrorStack As New Stack(Of ValidationItem)
            objErrorStack.Push(New ValidationItem(OldName & ResourcesUtil.GetString(900), BaseEquipmentType.NONE)) 'Load Tab doit avoir nom temp
            objErrorStack.Push(New ValidationItem(OldName & ResourcesUtil.GetString(901), BaseEquipmentType.NONE)) 'Form tab doit avoir nom temp

            If Not mobjModelBase Is Nothing Then mobjModelBase.RenameEquipment(OldName, NewName)
            If Not mobjModelProposed Is Nothing Then mobjModelProposed.RenameEquipment(OldName, NewName)

            If marrForms.ContainsKey(OldName) Then
                Dim objForm As Equipmentform = marrForms(OldName)
                objForm.Form.Close()
                FormClosed(OldName)
                Dim tab As TD.SandDock.TabbedDocument = Nothing
                'close Form
                For Each objDockControl As TD.SandDock.DockControl In mobjDockingManager.GetDockControls()
                    If TypeOf objDockControl Is TD.SandDock.TabbedDocument Then
                        tab = objDockControl
                        If tab.Text = OldName Then
                            tab.Close()
                            Exit For
                        End If
                    End If
                Next
                _MainController.RefreshTrees()
            End If
        End Sub

        ''' <summary>
        ''' An item type of "node" followed by the localized results summary prefix opens the
        ''' results view, honoring OpenBeside. Every other item type is treated as an equipment name
        ''' and shown.
        ''' </summary>
        Public Overrides Sub ShowControllerTreeItem(ByVal ItemName As String, ByVal ItemType As String, ByVal OpenBeside As Boolean)
            Select Case ItemType
                Case "node" & ResourcesUtil.GetString(STR_RESULT_SUMMARY_NODE_PREFIX)
                    AddThermalEquipmentResults(OpenBeside)
                Case Else
                    ShowEquipment(ItemName)
            End Select
        End Sub

        ''' <summary>
        ''' Dispatches on the localized toolbox caption, so captions must match the resource strings
        ''' used to build the toolbox. Unknown captions do nothing.
        ''' </summary>
        Public Overrides Sub ToolBoxItem_Click(ByVal ItemName As String)
            Select Case ItemName
                Case ResourcesUtil.GetString(STR_THERMALEQUIPMENT)
                    AddNewThermalEquipment()
                Case ResourcesUtil.GetString(STR_ECONOMIZER)
                    AddNewEconomizer()
                Case ResourcesUtil.GetString(STR_RESULT_SUMMARY)
                    AddThermalEquipmentResults(False)
            End Select
        End Sub

        ''' <summary>
        ''' Upper temperature limit a heat recovery stream may reach at the given equipment. A
        ''' missing equipment yields a Temperature built from Decimal.MaxValue, so it imposes no
        ''' practical limit.
        ''' </summary>
        Public Overrides Function CalculateTMax(StreamName As String, EquipmentName As String, IsProposedCase As Boolean) As Units.Temperature Implements IHRToUtilityControllerTunnel.CalculateTMax

            Dim equi As BaseEquipment = Nothing
            If Not IsProposedCase Then
                equi = mobjModelBase.GetEquipment(EquipmentName)
            Else
                equi = mobjModelProposed.GetEquipment(EquipmentName)
            End If

            If equi Is Nothing Then Return New Units.Temperature(Decimal.MaxValue)

            If equi.EquipmentType = BaseEquipmentType.FURNACEECONOMIZER Then
                ' For an economizer, the limit is the last stage flue gas temperature from the
                ' indirect-contact condensing calculation, less a 15 degree margin. For example,
                ' 60 °C gives 45 °C. At or below -258 °C the result is set to -273 °C, so the
                ' margin never pushes the value below that.
                Dim fluePropList As FluegasPropertiesList = CondensingEconomizerIndirectContact(equi, IsProposedCase, True)
                Dim tmpTo As Decimal = fluePropList.LastStageTemperature.Value(Units.Temperature.Unit.Celsius)
                If tmpTo > -258 Then
                    tmpTo -= 15
                Else
                    tmpTo = -273
                End If

                Return New Units.Temperature(tmpTo, Units.Temperature.Unit.Celsius)
            Else
                ' Other equipment types take the limit their own model computes.
                If IsProposedCase Then
                    Return mobjModelProposed.GetMaxTemperature(EquipmentName)
                Else
                    Return mobjModelBase.GetMaxTemperature(EquipmentName)
                End If
            End If

        End Function

        ''' <summary>
        ''' Reacts only to proposed-case streams whose name ends with the combustion air suffix. The
        ''' furnace name is recovered from the stream name, and an empty result ends the handler.
        ''' </summary>
        Private Sub ThermalEquipmentController_EquipmentChanged(StreamName As String, IsProposed As Boolean)
            Dim equipmentName As String = ExtractEquipmentNameFromStreamName(StreamName)

            If Not UtilModule.IsNullOrEmptyString(equipmentName) Then
                If StreamName.EndsWith(ResourcesUtil.GetString(STR_STREAM_COMBUSTION_AIR)) And IsProposed Then
                    Dim theEquipement As ThermalEquipment.Direct_Furnace.IDirectFurnace = mobjModelProposed.GetEquipment(equipmentName)

                    If theEquipement Is Nothing Then Return
                    ' Re-checks all three furnace streams against the changed one. The room is
                    ' recalculated and the furnace form updated only if the furnace has burners,
                    ' and the form is then updated by name in every case.
                    VerifyFurnaceCombustionAirStream(theEquipement, IsProposed)
                    VerifyFurnaceLoadStream(theEquipement, IsProposed)
                    VerifyFurnaceOtherAirstream(theEquipement, IsProposed)
                    If (theEquipement.Burners.Count > 0) Then
                        mobjModelProposed.Room.CalculateRoom()
                        UpdateForm(theEquipement, IsProposed)
                    End If
                    UpdateForm(equipmentName, IsProposed)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Called by the furnace when the DeleteStream is called.
        ''' It is a way for the HeatRecoveryTunnel to delete the owned HeatRecovery stream.
        ''' </summary>
        Private Sub Model_DeleteStream(sender As Object, e As ThermalEquipment_Model.DeleteStreamEventArgs)
            ' The sender identifies the case: the base model deletes only base-case heat recovery
            ' streams (True, False) and the proposed model only proposed-case ones (False, True),
            ' and only when the tunnel holds such a stream.
            If (sender Is mobjModelBase) Then
                If (HeatRecoveryTunnel.ContainHeatRecoveryStream(e.StreamName, False)) Then
                    Console.Out.WriteLine("Deleting base stream " & e.StreamName)
                    HeatRecoveryTunnel.DeleteStream(e.StreamName, True, False)
                End If
            End If
            If (sender Is mobjModelProposed) Then
                If (HeatRecoveryTunnel.ContainHeatRecoveryStream(e.StreamName, True)) Then
                    Console.Out.WriteLine("Deleting proposed stream " & e.StreamName)
                    HeatRecoveryTunnel.DeleteStream(e.StreamName, False, True)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Model UpdateStream events are wired to this method when models are created, so
        ''' model-side stream changes are forwarded to the controller's listeners.
        ''' </summary>
        Public Overrides Sub Update_Stream(ByVal StreamName As String, ByVal IsProposed As Boolean)
            RaiseUpdateStream(StreamName, IsProposed)
        End Sub

        Public Overrides Function CalculateNTU_EquipmentTout(ByVal EquipmentName As String) As Units.Temperature
            Return Nothing
        End Function

        Public Overrides Function CalculateNTU_StreamTout(ByVal EquipmentName As String) As Units.Temperature
            Return Nothing
        End Function

        Public Overrides Function GenerateHeatExchangers(ByVal IsProposed As Boolean) As ExchangerList
            Return Nothing
        End Function

        ''' <summary>
        ''' Returns an empty list rather than Nothing, so callers can enumerate the result directly.
        ''' </summary>
        Public Overrides Function GenerateUtilityEquipmentList(ByVal StreamName As String, ByVal IsProposedCase As Boolean) As System.Collections.Generic.List(Of String)
            Return New List(Of String)
        End Function


#End Region

#Region " Methods "

        ''' <summary>
        ''' Threads one stack through both models, so base-case items are pushed first and
        ''' proposed-case items on top. Both models must exist.
        ''' </summary>
        Public Overrides Function ValidateAll(Optional ByVal ErrorStack As System.Collections.Generic.Stack(Of ValidationItem) = Nothing) As System.Collections.Generic.Stack(Of ValidationItem)
            ErrorStack = mobjModelBase.ValidateAll(ErrorStack)
            ErrorStack = mobjModelProposed.ValidateAll(ErrorStack)
            Return ErrorStack
        End Function

        Protected Overrides Sub InitializeUnitManager()
            mobjUnitManager = New ThermalEquipmentUnitManager(_MainController)
        End Sub

        Protected Overrides Sub InitializeResultsBuilder()

        End Sub

        Public Overrides Sub UpdateEquipment(ByVal Equipment As BaseEquipment, ByRef Model As Model.AUtilityModel, Optional ByVal CheckIfEqual As Boolean = True)

        End Sub

        Public Overrides Sub DeleteAll()

        End Sub

        ''' <summary>
        ''' Only direct furnaces and furnace economizers are created here, each through its
        ''' interactive dialog; any other type returns Nothing.
        ''' </summary>
        Public Overrides Function NewEquipment(ByVal Type As BaseEquipmentType, Optional ByVal DisplayFormImmediately As Boolean = True) As CustomControl.StructInput
            Select Case Type
                Case BaseEquipmentType.DIRECTFURNANCE
                    Return AddNewThermalEquipment()
                Case BaseEquipmentType.FURNACEECONOMIZER
                    Return AddNewEconomizer()
                Case Else
                    Return Nothing
            End Select
        End Function

        Public Overrides Sub NewStream()

        End Sub

        ''' <summary>
        ''' A heat recovery stream is only requested when at least one thermal equipment exists and
        ''' the main controller has a heat recovery controller.
        ''' </summary>
        Public Overrides Sub NewHeatRecoveryStream()
            If Not ContainAtLeastOneThermalEquipment() Then Return
            If _MainController.HeatRecoveryController Is Nothing Then Return
            _MainController.CreateNewHeatRecoveryStream()
        End Sub

        Public Overrides Sub DeleteCollection(ByVal CollectionType As BaseEquipmentType)

        End Sub

        Public Overrides Sub ShowDefaultForm()

        End Sub

        ''' <summary>
        ''' Ask for the name for a new economizer and create it in the Basecase Model and/or the ProposedModel
        ''' </summary>
        Public Function AddNewEconomizer() As CustomControl.StructInput
            ' Loops until a name is valid. Cancelling the dialog or declining the retry prompt
            ' returns an empty StructInput, and nothing is created.
            Dim strName As String = ""
            Dim objReturnValue As New CustomControl.StructInput
            While UtilModule.IsNullOrEmptyString(strName)

                objReturnValue = CustomControl.InputBox.GetInputAndCaseType(
                    ResourcesUtil.GetString(
                    STR_DIAL_BOX_NEW_CONDENSING_ECONOMIZER), ResourcesUtil.GetString(
                    STR_DIAL_BOX_NEW_CONDENSING_ECONOMIZER_TITLE), strName)

                strName = objReturnValue.Name
                If (UtilModule.IsNullOrEmptyString(strName)) Then
                    Return New CustomControl.StructInput
                Else
                    ' Validity is checked through the main controller, and clearing strName here
                    ' routes an invalid name into the retry question.
                    If Not _MainController.IsValidName(strName, False) Then strName = ""
                    If UtilModule.IsNullOrEmptyString(strName) Then
                        If DialogResult.Yes = MessageBox.Show(ResourcesUtil.GetString(STR_DIAL_BOX_INVALID_NAME_RETRY),
                                                          ResourcesUtil.GetString(
                                                            STR_DIAL_BOX_INVALID_NAME_TITLE), MessageBoxButtons.YesNo) Then
                            strName = ""
                        Else
                            Return New CustomControl.StructInput
                        End If
                    End If
                End If
            End While

            ' A model is created the first time an equipment is added to its case, and its
            ' UpdateStream event is wired to Update_Stream. Each case gets its own
            ' FurnaceEconomizer instance, so editing one case does not change the other.
            If objReturnValue.IsBase Then
                If (mobjModelBase Is Nothing) Then
                    mobjModelBase = New ThermalEquipmentModel(False)
                    AddHandler mobjModelBase.UpdateStream, AddressOf Update_Stream
                End If
                Dim heFurnace As Economizer.IFurnaceEconomizer = New Economizer.FurnaceEconomizer(strName)
                mobjModelBase.UpdateEquipment(heFurnace)
                EconomizerListChanged(False, "")
                FurnaceListChanged(False, "")
            End If
            If objReturnValue.IsProposed Then
                If (mobjModelProposed Is Nothing) Then
                    mobjModelProposed = New ThermalEquipmentModel(True)
                    AddHandler mobjModelProposed.UpdateStream, AddressOf Update_Stream
                End If
                Dim heFurnace As Economizer.IFurnaceEconomizer = New Economizer.FurnaceEconomizer(strName)
                mobjModelProposed.UpdateEquipment(heFurnace)
                EconomizerListChanged(True, "")
                FurnaceListChanged(True, "")
            End If

            ' After creation, the economizer form opens, the tree is rebuilt, listeners learn of
            ' the new name, and the navigation pane switches to the thermal equipment module.
            LoadEconomizer(strName, False)
            RaiseControllerTreeChanged()
            RaiseNewEquipmentCreated(strName)
            _MainController.SelectNavigationPaneTab(enumModuleType.ThermalEquipment)  'send cursor to appropriate module

            Return objReturnValue
        End Function
#End Region

    End Class
#End Region

End Namespace
