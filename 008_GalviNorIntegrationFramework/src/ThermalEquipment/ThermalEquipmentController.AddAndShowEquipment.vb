' Creates thermal equipment, keeps the economizer and furnace link lists in step, and opens the
' matching docked forms for the base and proposed designs. AddNewThermalEquipment asks for a name
' and a design, builds each design's model and room on first use, and adds a direct furnace.
' AddNextEconomizer builds on AddNewEconomizer and pushes the link updates into the economizer
' form. ShowEquipment and the results view first reuse a docked tab whose text matches a key in
' marrForms, and only then create a new one; LoadEquipment picks the form by equipment type. Each
' preheating Show method first makes the heat recovery tunnel hold the furnace's stream, then
' flags it displayable and rebuilds the tree before showing it.
Imports System.Collections.Generic
Imports System.Linq
Imports GalviNor.Integration.Framework.Annual_Report
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.BaseList(Of GalviNor.Integration.Framework.BaseFramework.BaseEquipment)
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.BaseFramework.Model.IModel
Imports GalviNor.Integration.Framework.Boiler_Room
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery.Tunnel
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Stream.FurnaceStreams
Imports GalviNor.Integration.Framework.Plant_View
Imports GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace
Imports GalviNor.Integration.Framework.ThermalEquipment.Economizer
Imports GalviNor.Integration.Framework.ThermalEquipment.ThermalEquipment_Model
Imports GalviNor.Integration.Framework.ThermalEquipment.ThermalEquipment_Room
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Integration.Framework.BaseFramework.Controller

Namespace ThermalEquipment


    Partial Public Class ThermalEquipmentController
        Inherits AComplexUtilityController
        Implements IHRToFurnaceTunnel

#Region "Variables"

#End Region

#Region " IDisposable Support "

#End Region

#Region "Local String constants"
#End Region

#Region " Local String constants "
#End Region

        ''' <summary>
        ''' Creates a new economizer through AddNewEconomizer and links it to the named equipment in
        ''' each design the user chose. For each chosen design, the link update goes through the
        ''' economizer form's handler and a stream update is raised for Name. When a form is given,
        ''' its economizer list and that design's side are also refreshed. An empty Name, or a
        ''' prompt that returns an empty new name, ends the call before anything changes.
        ''' </summary>
        Public Overloads Sub AddNextEconomizer(ByVal Name As String, ByVal frm As Boiler_Room.Boilerroom_System.IBoilerForm, ByVal IsProposed As Boolean)
            If Util.IsNullOrEmptyString(Name) Then Exit Sub
            Dim mstructNewName As New BaseFramework.CustomControl.StructInput()
            Dim llstNames As New List(Of String)
            mstructNewName = AddNewEconomizer()
            If Util.IsNullOrEmptyString(mstructNewName.Name) Then Exit Sub
            ' Name is the only entry in the link list, so the new economizer is linked to exactly
            ' this one piece of equipment.
            llstNames.Add(Name)
            If Not mstructNewName.Equals(Nothing) Then
                Dim LinkUpdate As Boiler_Room.Boilerroom_System.LinkUpdatedArg
                ' Base and proposed are checked separately and do not exclude each other, so an
                ' economizer created in both designs gets both links, base first.
                If mstructNewName.IsBase Then
                    LinkUpdate = New Boiler_Room.Boilerroom_System.LinkUpdatedArg(llstNames, mstructNewName.Name, False)
                    ' The handler is called directly with Me as sender, so the link takes the same
                    ' path as a link update from the economizer form.
                    EconomizerChildForm_EconomizerLinkUpdated(Me, LinkUpdate)
                    Me.RaiseUpdateStream(Name, False)    'Add stream link
                    If Not frm Is Nothing Then
                        ' The list is rebuilt before RefreshBase, so the refreshed side shows the
                        ' new link.
                        UpdateEconomizerList(frm, False)
                        frm.RefreshBase()
                    End If
                End If
                If mstructNewName.IsProposed Then
                    LinkUpdate = New Boiler_Room.Boilerroom_System.LinkUpdatedArg(llstNames, mstructNewName.Name, True)
                    EconomizerChildForm_EconomizerLinkUpdated(Me, LinkUpdate)
                    Me.RaiseUpdateStream(Name, True)
                    If Not frm Is Nothing Then
                        UpdateEconomizerList(frm, True)
                        frm.RefreshProposed()
                    End If
                End If
            End If
            ' The whole form is refreshed even when neither design flag was set.
            If Not frm Is Nothing Then frm.RefreshForm()
        End Sub
        ''' <summary>
        ''' get the furnace name that can be selected
        ''' </summary>
        ''' <param name="frm"></param>
        ''' <remarks></remarks>
        Public Sub UpdateFurnaceList(ByVal frm As GalviNor.Integration.Framework.ThermalEquipment.Economizer.frmEconomizer, ByVal IsProposed As Boolean)
            ' IsLoading is True while the checkable lists are replaced and is set back to False
            ' only at the end.
            frm.IsLoading = True

            Dim mlstFilter As IList(Of BaseEquipment)
            Dim mcheckFurnaces As Integration.Framework.BaseFramework.CustomControl.CheckableEquipments
            ' The design flag picks both the form's list control and the model that fills it; the
            ' proposed branch reads mobjModelProposed, so that model has to exist for this call.
            If Not IsProposed Then
                mcheckFurnaces = frm.BaseFurnaces
                mcheckFurnaces.AllItems.Clear()
                ' The model's equipment is narrowed by DirectFurnace.IsFilter before any names are
                ' taken.
                mlstFilter = Me.mobjModelBase.Equipments.Filter(AddressOf ThermalEquipment.Direct_Furnace.DirectFurnace.IsFilter)

            Else
                mcheckFurnaces = frm.ProposedFurnaces
                mcheckFurnaces.AllItems.Clear()
                mlstFilter = Me.mobjModelProposed.Equipments.Filter(AddressOf ThermalEquipment.Direct_Furnace.DirectFurnace.IsFilter)
            End If
            ' AllItems and CheckedItems come from the same filtered set and the form's Name; they
            ' differ only in the filter mode passed to NameList.
            mcheckFurnaces.AllItems = ThermalEquipment.Direct_Furnace.DirectFurnace.NameList(mlstFilter, BaseFramework.enumNameFilterType.NoEconomizer, frm.Name)
            mcheckFurnaces.CheckedItems = ThermalEquipment.Direct_Furnace.DirectFurnace.NameList(mlstFilter, BaseFramework.enumNameFilterType.EconomizerName, frm.Name)
            frm.IsLoading = False
        End Sub
        ''' <summary>
        ''' get equipment name list that can be selected for economizer
        ''' </summary>
        ''' <param name="frm"></param>
        ''' <remarks></remarks>
        Public Sub UpdateEconomizerList(ByVal frm As GalviNor.Integration.Framework.ThermalEquipment.Economizer.frmEconomizer, ByVal IsProposed As Boolean)
            ' Follows the same steps as UpdateFurnaceList, but filters the model with
            ' FurnaceEconomizer.IsFilter and takes the names from Economizers.
            frm.IsLoading = True
            Dim mlstFilter As IList(Of BaseEquipment)
            Dim mcheckEconomizers As Integration.Framework.BaseFramework.CustomControl.CheckableEquipments
            If Not IsProposed Then
                mcheckEconomizers = frm.BaseEconomizers
                mcheckEconomizers.AllItems.Clear()
                mlstFilter = Me.mobjModelBase.Equipments.Filter(AddressOf ThermalEquipment.Economizer.FurnaceEconomizer.IsFilter)

            Else
                mcheckEconomizers = frm.ProposedEconomizers
                mcheckEconomizers.AllItems.Clear()
                mlstFilter = Me.mobjModelProposed.Equipments.Filter(AddressOf ThermalEquipment.Economizer.FurnaceEconomizer.IsFilter)
            End If
            mcheckEconomizers.AllItems = ThermalEquipment.Economizer.Economizers.NameList(mlstFilter, BaseFramework.enumNameFilterType.NoEconomizer, frm.Name)
            ' Unlike the furnace list, this one also gets DisabledItems from
            ' GenerateExclusionList, built from the same filtered set and form name and set before
            ' CheckedItems.
            mcheckEconomizers.DisabledItems = ThermalEquipment.Economizer.Economizers.GenerateExclusionList(mlstFilter, frm.Name)
            mcheckEconomizers.CheckedItems = ThermalEquipment.Economizer.Economizers.NameList(mlstFilter, BaseFramework.enumNameFilterType.EconomizerName, frm.Name)
            frm.IsLoading = False
        End Sub

        ''' <summary>
        ''' Asks for a name and a design choice, creates the chosen equipment in each selected
        ''' design, then opens its form and refreshes the trees. The returned struct carries the
        ''' entered name, and an empty name tells the caller that nothing was created.
        ''' </summary>
        Public Function AddNewThermalEquipment() As BaseFramework.CustomControl.StructInput
            Dim mstrName As String = ""
            Dim mstructNewName As New BaseFramework.CustomControl.StructInputChoice
            Dim LLST As New List(Of String)()
            ' The choice list holds a single entry, the known-fuel direct oven, and that entry is
            ' also the starting choice.
            LLST.Add(GetString(STR_DIRECTOVEN_KNOWN_FUEL))

            mstructNewName.Choice = GetString(STR_DIRECTOVEN_KNOWN_FUEL)
            ' Loops until a valid name is entered. An empty entry returns at once. A name rejected
            ' by IsValidName for the chosen design asks whether to try again, and No returns the
            ' struct as it stands.
            While Util.IsNullOrEmptyString(mstrName)
                mstructNewName = BaseFramework.CustomControl.ChoiceInputBox.GetInputAndCaseType(GetString(STR_NEW_THERMALEQUIPMENT_TITLE), GetString(STR_NEW_THERMALEQUIPMENT_LABEL), LLST, "", 0)
                mstrName = mstructNewName.Name

                If Util.IsNullOrEmptyString(mstrName) Then Return mstructNewName.ToStructInput()
                If Not _MainController.IsValidName(mstrName, mstructNewName.IsProposed) Then mstrName = ""
                If Util.IsNullOrEmptyString(mstrName) Then
                    If DialogResult.Yes = MessageBox.Show(GetString(STR_PLEASE_ENTER_ANOTHER_NAME), GetString(1048), MessageBoxButtons.YesNo) Then
                        mstrName = ""
                    Else
                        Return mstructNewName.ToStructInput()
                    End If
                End If

            End While

            ' Each chosen design's model is created on first use. The UpdateStream handler is
            ' attached only when the model is built here, so later calls do not attach it twice.
            If mstructNewName.IsBase Then
                If mobjModelBase Is Nothing Then
                    mobjModelBase = New ThermalEquipmentModel(False)
                    AddHandler mobjModelBase.UpdateStream, AddressOf Me.Update_Stream
                End If
                ' A model without a room gets a new one, even when the model already existed.
                If mobjModelBase.Room Is Nothing Then
                    mobjModelBase.Room = New ThermalEquipmentRoom()
                End If
            End If

            If mstructNewName.IsProposed Then
                If mobjModelProposed Is Nothing Then
                    mobjModelProposed = New ThermalEquipmentModel(True)
                    AddHandler mobjModelProposed.UpdateStream, AddressOf Me.Update_Stream
                End If
                If mobjModelProposed.Room Is Nothing Then
                    mobjModelProposed.Room = New ThermalEquipmentRoom()
                End If
            End If

            Select Case mstructNewName.Choice
                Case GetString(STR_DIRECTOVEN_KNOWN_FUEL)
                    Dim oven As Direct_Furnace.IDirectFurnace = Nothing

                    ' Base and proposed each get their own DirectFurnace instance with one
                    ' BurnerInformation, so the two designs never share a furnace object.
                    If mstructNewName.IsBase Then
                        oven = New DirectFurnace(mstrName)
                        oven.Burners.Add(New BurnerInformation)
                        Me.mobjModelBase.UpdateEquipment(oven)
                        FurnaceListChanged(False, "")
                    End If

                    If mstructNewName.IsProposed Then
                        oven = New DirectFurnace(mstrName)
                        oven.Burners.Add(New BurnerInformation)
                        Me.mobjModelProposed.UpdateEquipment(oven)
                        FurnaceListChanged(True, "")
                    End If
                    ' The furnace form is opened by name with OpenBeside False, after both designs
                    ' have been updated.
                    LoadDirectFurnace(mstrName, False)

                Case Else

            End Select

            'Raise Event
            Me.RaiseControllerTreeChanged()
            ' These events, the tab selection and the tree refresh run for any choice, the empty
            ' Case Else included.
            Me.RaiseNewEquipmentCreated(mstrName)

            ' select the thermal equipment tab in the parent tree view. 
            _MainController.SelectNavigationPaneTab(Integration.Framework.BaseFramework.enumModuleType.ThermalEquipment)
            _MainController.RefreshTrees()

            Return mstructNewName.ToStructInput()
        End Function
#Region "Results"
        ''' <summary>
        ''' Overview of all the base and proposed for a given project
        ''' </summary>
        ''' <param name="OpenBeside"></param>
        ''' <remarks></remarks>
        Private Sub AddThermalEquipmentResults(Optional ByVal OpenBeside As Boolean = False)
            ' An existing entry in marrForms is reused only while a tabbed document with the same
            ' text is still docked; that tab is reopened and its stored form's printable flag is
            ' copied.
            If marrForms.Contains(GetString(STR_THERMAL_EQUIPMENT_RESULTS)) Then
                Dim dockCtrl = mobjDockingManager.GetDockControls()
                For Each ctrl In dockCtrl
                    If TypeOf ctrl Is TD.SandDock.TabbedDocument Then
                        If (DirectCast(ctrl, TD.SandDock.DockControl)).Text = GetString(STR_THERMAL_EQUIPMENT_RESULTS) Then
                            ctrl.Open()
                            _MainController.CurrentFormIsPrintable = CType(marrForms.Item(GetString(STR_THERMAL_EQUIPMENT_RESULTS)).boilerform, Boiler_Room.Boilerroom_System.IBoilerForm).IsPrintable
                            Exit Sub
                        End If
                    End If
                Next
            End If

            ' A model may not exist yet; the summary opens if
            ' at least one design has a room, and the missing side is passed on as Nothing.
            If ((mobjModelBase Is Nothing OrElse mobjModelBase.Room Is Nothing) AndAlso (mobjModelProposed Is Nothing OrElse mobjModelProposed.Room Is Nothing)) Then
                Return
            End If

            Dim Inventorysummary As New Direct_Furnace.frmFurnaceResults(Me, _MainController)
            Inventorysummary.Dock = DockStyle.Fill
            DirectCast(Inventorysummary, Windows.Forms.Form).Text = GetString(STR_THERMAL_EQUIPMENT_RESULT_TITLE)
            Inventorysummary.Name = GetString(STR_RESULT_SUMMARY)
            ' A missing model or room is passed as Nothing, so the results form can receive one
            ' side as Nothing while the other has a room.
            Inventorysummary.Base = If(Me.mobjModelBase Is Nothing, Nothing, Me.mobjModelBase.Room)
            Inventorysummary.Proposed = If(Me.mobjModelProposed Is Nothing, Nothing, Me.mobjModelProposed.Room)
            AddHandler Inventorysummary.GotFocus, AddressOf Me.ThermalEquipmentController_FormGotFocus
            AddHandler Inventorysummary.Disposed, AddressOf Me.ThermalEquipmentController_Disposed
            ' The tab text is the results title, the same text searched for above, so a later call
            ' finds and reopens this tab.
            Dim Tabctrl As New TD.SandDock.TabbedDocument(mobjDockingManager, Inventorysummary, GetString(STR_THERMAL_EQUIPMENT_RESULTS))
            Tabctrl.Tag = String.Concat("node", GetString(STR_RESULT_SUMMARY_NODE_PREFIX))
            Tabctrl.TabImage = BaseMainController.EquipmentTypetoImage(BaseEquipmentType.RESULTS_SUMMARY, enumImageSize._16x16pixel)
            ' With OpenBeside the tab opens through OnScreenSelect; otherwise it uses the plain
            ' Open.
            If OpenBeside Then
                Tabctrl.OpenDocument(TD.SandDock.WindowOpenMethod.OnScreenSelect)
            Else
                Tabctrl.Open()
            End If
            ' An entry left behind when its tab was no longer docked is removed first, so the key
            ' then holds only the new form.
            If marrForms.Contains(GetString(STR_THERMAL_EQUIPMENT_RESULTS)) Then
                marrForms.Remove(GetString(STR_THERMAL_EQUIPMENT_RESULTS))
            End If
            _MainController.CurrentFormIsPrintable = Inventorysummary.IsPrintable
            marrForms.Add(GetString(STR_THERMAL_EQUIPMENT_RESULTS), New Boiler_Room.Equipmentform(Inventorysummary, Inventorysummary))
        End Sub
#End Region
        ''' <summary>
        ''' Delegates to the overload with OpenBeside False.
        ''' </summary>
        Public Overrides Sub ShowEquipment(EquipmentName As String)
            Me.ShowEquipment(EquipmentName, False)
        End Sub
        ''' <summary>
        ''' When marrForms has the key, reopens a docked tab whose text equals Name. Otherwise, if
        ''' either design contains Name, builds the form through LoadEquipment.
        ''' </summary>
        Public Overloads Overrides Sub ShowEquipment(Name As String, OpenBeside As Boolean)
            'Check if open
            If marrForms.Contains(Name) Then
                Dim dockCtrl = mobjDockingManager.GetDockControls()
                For Each ctrl In dockCtrl
                    If TypeOf ctrl Is TD.SandDock.TabbedDocument Then
                        If (DirectCast(ctrl, TD.SandDock.DockControl)).Text = Name Then
                            ctrl.Open()
                            Exit Sub
                        End If
                    End If
                Next
            End If
            ' Names found in neither design are ignored; a model that does not exist yet
            ' contains nothing.
            If (Not ((Me.mobjModelBase IsNot Nothing AndAlso Me.mobjModelBase.Contains(Name)) OrElse (Me.mobjModelProposed IsNot Nothing AndAlso Me.mobjModelProposed.Contains(Name)))) Then
                Exit Sub
            Else
                LoadEquipment(Name, OpenBeside)
            End If
        End Sub

        ''' <summary>
        ''' The base model is searched first, so when a name exists in both designs the base
        ''' equipment's type chooses the loader. The loader receives only the name.
        ''' </summary>
        Private Sub LoadEquipment(Name As String, Optional OpenBeside As Boolean = False)
            ' Go get it in mobjModelBase or Proposed
            '--------------------------------------
            Dim mEquipBase As BaseEquipment = Nothing

            If Me.mobjModelBase IsNot Nothing AndAlso Me.mobjModelBase.Contains(Name) Then
                mEquipBase = Me.mobjModelBase.GetEquipment(Name)
                If mEquipBase IsNot Nothing Then
                    Select Case mEquipBase.EquipmentType
                        Case BaseEquipmentType.DIRECTFURNANCE
                            LoadDirectFurnace(Name, OpenBeside)
                        Case BaseEquipmentType.FURNACEECONOMIZER
                            LoadEconomizer(Name, OpenBeside)
                        ' Types other than direct furnace and furnace economizer open nothing.
                        Case Else
                            Exit Sub
                    End Select
                End If

            ElseIf Me.mobjModelProposed IsNot Nothing AndAlso Me.mobjModelProposed.Contains(Name) Then
                mEquipBase = Me.mobjModelProposed.GetEquipment(Name)
                If mEquipBase IsNot Nothing Then
                    Select Case mEquipBase.EquipmentType
                        Case BaseEquipmentType.DIRECTFURNANCE
                            LoadDirectFurnace(Name, OpenBeside)
                        Case BaseEquipmentType.FURNACEECONOMIZER
                            LoadEconomizer(Name, OpenBeside)
                        Case Else
                            Exit Sub
                    End Select
                End If
            End If
        End Sub
        <Obsolete()> Private Sub LoadIndirectDryer(Name As String, OpenBeside As Boolean)

        End Sub

        <Obsolete()> Private Sub LoadIndirectFurnace(Name As String, OpenBeside As Boolean)

        End Sub

#Region "HRTunnel"
        ''' <summary>
        ''' Creates the furnace's load stream in the tunnel for the given design when no stream
        ''' named LoadPreheatingStreamName exists, so repeated calls add it at most once.
        ''' </summary>
        Private Sub VerifyFurnaceLoadStream(Furnace As IDirectFurnace, IsProposed As Boolean)
            If Not Me.HeatRecoveryTunnel.ContainHeatRecoveryStream(Furnace.LoadPreheatingStreamName, IsProposed) Then
                Me.HeatRecoveryTunnel.CreateNewFurnaceLoadStream(Furnace.Name, IsProposed)
            End If
        End Sub

        ''' <summary>
        ''' Keeps the other-air stream in line with IsInjectingAir: the stream is created when the
        ''' furnace injects air and the stream is missing, and deleted when the furnace does not
        ''' inject air and the stream is present.
        ''' </summary>
        Private Sub VerifyFurnaceOtherAirstream(Furnace As IDirectFurnace, IsProposed As Boolean)
            If Furnace.IsInjectingAir Then
                If Not Me.HeatRecoveryTunnel.ContainHeatRecoveryStream(Furnace.OtherAirPreheatingStreamName, IsProposed) Then
                    Me.HeatRecoveryTunnel.CreateNewOtherAirStream(Furnace.Name, IsProposed)
                End If
            Else
                If Me.HeatRecoveryTunnel.ContainHeatRecoveryStream(Furnace.Name & GetString(STR_STREAM_OTHER_AIR), IsProposed) Then
                    ' DeleteStream receives the design flag twice, once negated, for the same
                    ' design that was used in the check.
                    Me.HeatRecoveryTunnel.DeleteStream(Furnace.OtherAirPreheatingStreamName, Not IsProposed, IsProposed)
                End If
            End If
        End Sub


        ''' <summary>
        ''' Uses the same rule keyed on burners: one or more burners needs a combustion-air stream,
        ''' and zero burners removes it. For example, a furnace from AddNewThermalEquipment starts
        ''' with one burner, so its stream is created on first show.
        ''' </summary>
        Private Sub VerifyFurnaceCombustionAirStream(Furnace As IDirectFurnace, IsProposed As Boolean)
            If Furnace.Burners.Count > 0 Then
                If Not Me.HeatRecoveryTunnel.ContainHeatRecoveryStream(Furnace.CombustionAirPreheatingStreamName, IsProposed) Then
                    Me.HeatRecoveryTunnel.CreateNewCombustionAirStream(Furnace.Name, IsProposed)
                End If
            Else
                If Me.HeatRecoveryTunnel.ContainHeatRecoveryStream(Furnace.CombustionAirPreheatingStreamName, IsProposed) Then
                    Me.HeatRecoveryTunnel.DeleteStream(Furnace.CombustionAirPreheatingStreamName, Not IsProposed, IsProposed)
                End If

            End If
        End Sub

        ''' <summary>
        ''' Looks up the furnace in the chosen design and stops if it is absent. Otherwise it makes
        ''' sure the load stream exists, marks it displayable, rebuilds the controller tree and
        ''' shows the stream under the furnace name plus the load suffix.
        ''' </summary>
        Public Sub ShowLoadPreheating(ByVal FurnaceName As String, ByVal IsProposed As Boolean)
            'Verify that it is not a wasteStream
            Dim objEquip As IEquipment = Nothing
            If IsProposed Then
                objEquip = mobjModelProposed.GetEquipment(FurnaceName)
            Else
                objEquip = mobjModelBase.GetEquipment(FurnaceName)
            End If

            If objEquip Is Nothing Then
                Exit Sub
            End If
            ' Verification runs before GetFurnaceLoadStream, so the lookup has a stream to return
            ' even on the first call.
            Me.VerifyFurnaceLoadStream(objEquip, IsProposed)
            Dim objStream As FurnaceLoadStream
            objStream = HeatRecoveryTunnel.GetFurnaceLoadStream(FurnaceName, IsProposed)
            ' CanBeDisplayed is set before PopulateControllerTree, so the rebuilt tree is built
            ' after the flag has changed.
            objStream.CanBeDisplayed = True
            Me.PopulateControllerTree()
            Me.HeatRecoveryTunnel.ShowHeatRecoveryStream(FurnaceName + GetString(STR_STREAM_LOAD))
        End Sub

        ''' <summary>
        ''' Same steps as ShowLoadPreheating, but for the other-air stream, shown under the furnace
        ''' name plus the other-air suffix.
        ''' </summary>
        Public Sub ShowOtherairPreheating(ByVal FurnaceName As String, ByVal IsProposed As Boolean)
            'Verify that it is not a wasteStream
            Dim objEquip As IEquipment = Nothing
            If IsProposed Then
                objEquip = mobjModelProposed.GetEquipment(FurnaceName)
            Else
                objEquip = mobjModelBase.GetEquipment(FurnaceName)
            End If
            If objEquip Is Nothing Then
                Exit Sub
            End If
            Me.VerifyFurnaceOtherAirstream(objEquip, IsProposed)
            Dim objStream As OtherAirStream
            objStream = HeatRecoveryTunnel.GetOtherAirStream(FurnaceName, IsProposed)
            objStream.CanBeDisplayed = True
            Me.PopulateControllerTree()
            Me.HeatRecoveryTunnel.ShowHeatRecoveryStream(FurnaceName + GetString(STR_STREAM_OTHER_AIR))
        End Sub

        ''' <summary>
        ''' Same steps as ShowLoadPreheating, but for the combustion-air stream, which the verify
        ''' step keeps only while the furnace has burners.
        ''' </summary>
        Public Sub ShowCombustionAirPreheating(ByVal FurnaceName As String, ByVal IsProposed As Boolean)
            'Verify that it is not a wasteStream
            Dim objEquip As IEquipment = Nothing
            If IsProposed Then
                objEquip = mobjModelProposed.GetEquipment(FurnaceName)
            Else
                objEquip = mobjModelBase.GetEquipment(FurnaceName)
            End If
            If objEquip Is Nothing Then
                Exit Sub
            End If
            Me.VerifyFurnaceCombustionAirStream(objEquip, IsProposed)
            Dim objStream As CombustionAirStream
            objStream = HeatRecoveryTunnel.GetCombustionAirStream(FurnaceName, IsProposed)
            objStream.CanBeDisplayed = True
            Me.PopulateControllerTree()
            Me.HeatRecoveryTunnel.ShowHeatRecoveryStream(FurnaceName + GetString(STR_STREAM_COMBUSTION_AIR))
        End Sub
#End Region

        ''' <summary>
        ''' Gives a form the same Text and Name, a sizable border and the normal window state; it is
        ''' Shared because it touches no controller state.
        ''' </summary>
        Private Shared Sub SetFormDefaultValues(ByVal frm As Windows.Forms.Form, ByVal Name As String)
            frm.Text = Name
            frm.Name = Name
            frm.FormBorderStyle = FormBorderStyle.Sizable
            frm.WindowState = FormWindowState.Normal
        End Sub
    End Class

End Namespace
