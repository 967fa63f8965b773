' Builds one form per boiler-room equipment and joins it to this controller. Each Load method
' creates the form and uses RoomIndex to find the equipment of that name in the base and proposed
' rooms. It fills the form's pick lists, joins the form's events to the controller's handlers, and
' passes the form to AddEquipmentForm. That method keeps it in marrForms under its name, which is
' the store the update routines search, and can open it as a tab. The last region joins and
' removes the main controller's events as a matched pair.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System
Imports GalviNor.Integration.Framework.Boiler_Room.Blowdown_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer_System
Imports GalviNor.Integration.Framework.Boiler_Room.FlashCondenser_System
Imports GalviNor.Integration.Framework.Boiler_Room.WaterHeater_System
Imports TD.SandDock

Namespace Boiler_Room

    Partial Public Class BoilerRoomController

#Region "Equipment forms"

        ''' <summary>
        ''' Builds the form of a boiler: the base and proposed boilers of that name (either may be
        ''' missing), the controller's handlers, then the tab when open is True.
        ''' </summary>
        Private Sub LoadBoiler(ByVal Name As String, Optional ByVal OpenBeside As Boolean = False, Optional ByVal open As Boolean = True)
            ' The form gets this controller so it can call back into it. Name and Text both take
            ' the equipment name, and marrForms is keyed by that Name.
            Dim frm As New frmBoiler(Me)
            frm.Name = Name
            frm.Text = Name
            ' RoomIndex gives -1 when the room or the name is missing, so the guarded lines below
            ' leave Base or Proposed unset. A boiler that exists only in the proposed room gets
            ' only Proposed.
            frm.BaseRoomIndex = RoomIndex(BaseEquipmentType.BOILER, Name, False)
            frm.ProposedRoomIndex = RoomIndex(BaseEquipmentType.BOILER, Name, True)
            If frm.BaseRoomIndex > -1 Then frm.Base = mobjBoilerRoomProject.BaseBoilerroom.Boilers(frm.BaseRoomIndex)
            If frm.ProposedRoomIndex > -1 Then frm.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.Boilers(frm.ProposedRoomIndex)
            ' The boiler list is filled once per case, base first and then proposed, after Base
            ' and Proposed are assigned.
            UpdateBoilerList(frm, False)
            UpdateBoilerList(frm, True)

            AddHandler frm.ValidationError, AddressOf ChildForm_ValidationError
            ' frmBoiler exposes ValueUpdated through both IBoilerForm(Of Boiler) and
            ' IBoilerForm(Of BoilerCombustion). Each cast picks one of the two events, so boiler
            ' edits and combustion-air edits reach separate handlers.
            AddHandler CType(frm, IBoilerForm(Of Boiler)).ValueUpdated, AddressOf BoilerChildForm_ObjectUpdated
            AddHandler CType(frm, IBoilerForm(Of BoilerCombustion)).ValueUpdated, AddressOf CombustionAirChildForm_ObjectUpdated
            ' A deaerator change raised from a boiler form goes to the same handler the deaerator
            ' form uses.
            AddHandler frm.DeaeratorUpdated, AddressOf DeaeratorChildForm_ObjectUpdated
            ' The second argument is the IBoilerForm view of the same form object, stored with it
            ' in the Equipmentform wrapper.
            AddEquipmentForm(New Equipmentform(frm, CType(frm, IBoilerForm(Of Boiler))), BaseEquipmentType.BOILER, OpenBeside, open)
        End Sub

        ''' <summary>
        ''' Builds the form of a hot-water or thermal-oil heater.
        ''' </summary>
        Private Sub LoadWaterHeater(ByVal Name As String, Optional ByVal OpenBeside As Boolean = False, Optional ByVal open As Boolean = True)
            Dim frm As New frmWaterHeater(Me)
            frm.Name = Name
            frm.Text = Name
            frm.BaseRoomIndex = RoomIndex(BaseEquipmentType.WATERHEATER, Name, False)
            frm.ProposedRoomIndex = RoomIndex(BaseEquipmentType.WATERHEATER, Name, True)
            If frm.BaseRoomIndex > -1 Then frm.Base = mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters(frm.BaseRoomIndex)
            If frm.ProposedRoomIndex > -1 Then frm.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaters(frm.ProposedRoomIndex)

            AddHandler frm.ValidationError, AddressOf ChildForm_ValidationError
            ' A water heater raises separate events for heater values and for combustion values,
            ' and each has its own handler.
            AddHandler frm.WaterHeaterUpdated, AddressOf WaterheaterChildform_ObjectUpdated
            AddHandler frm.CombustionUpdated, AddressOf WaterheaterChildformCombustion_ObjectUpdated
            AddEquipmentForm(New Equipmentform(frm, CType(frm, IBoilerForm(Of WaterHeater))), BaseEquipmentType.WATERHEATER, OpenBeside, open)
        End Sub

        ''' <summary>
        ''' Builds the form of a blowdown heat recovery, with the boilers it can serve and the
        ''' deaerators it can feed.
        ''' </summary>
        Private Sub LoadBlowdown(ByVal Name As String, Optional ByVal OpenBeside As Boolean = False, Optional ByVal open As Boolean = True)
            Dim frm As New frmBlowdown(Me)
            frm.Name = Name
            frm.Text = Name
            frm.BaseRoomIndex = RoomIndex(BaseEquipmentType.BLOWDOWN, Name, False)
            frm.ProposedRoomIndex = RoomIndex(BaseEquipmentType.BLOWDOWN, Name, True)
            If frm.BaseRoomIndex > -1 Then frm.Base = mobjBoilerRoomProject.BaseBoilerroom.Blowdowns(frm.BaseRoomIndex)
            If frm.ProposedRoomIndex > -1 Then frm.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.Blowdowns(frm.ProposedRoomIndex)
            ' A blowdown form gets both the deaerator list and the boiler list, each filled for
            ' the base and the proposed case.
            UpdateDeaeratorList(frm, False)
            UpdateDeaeratorList(frm, True)
            UpdateBoilerList(frm, False)
            UpdateBoilerList(frm, True)

            AddHandler frm.ValidationError, AddressOf ChildForm_ValidationError
            AddHandler CType(frm, IBoilerForm(Of Blowdown)).ValueUpdated, AddressOf BlowdownChildForm_ObjectUpdated
            ' Changes to boiler links come through BoilerLinkUpdated, apart from ValueUpdated, so
            ' link changes and value changes are handled separately.
            AddHandler frm.BoilerLinkUpdated, AddressOf BlowdownChildForm_BoilerLinkUpdated
            AddEquipmentForm(New Equipmentform(frm, CType(frm, IBoilerForm(Of Blowdown))), BaseEquipmentType.BLOWDOWN, OpenBeside, open)
        End Sub

        ''' <summary>
        ''' Builds the form of a deaerator, with the boilers it can serve. Deaerators always open
        ''' the default way.
        ''' </summary>
        Public Sub LoadDeaerator(ByVal Name As String, Optional ByVal open As Boolean = True) Implements IBoilerFormController.LoadDeaerator
            Dim frm As New frmDeaerator(Me)
            frm.Name = Name
            frm.Text = Name
            frm.BaseRoomIndex = RoomIndex(BaseEquipmentType.DEAERATOR, Name, False)
            frm.ProposedRoomIndex = RoomIndex(BaseEquipmentType.DEAERATOR, Name, True)
            If frm.BaseRoomIndex > -1 Then frm.Base = mobjBoilerRoomProject.BaseBoilerroom.Deaerators(frm.BaseRoomIndex)
            If frm.ProposedRoomIndex > -1 Then frm.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.Deaerators(frm.ProposedRoomIndex)
            UpdateBoilerList(frm, False)
            UpdateBoilerList(frm, True)

            AddHandler frm.ValidationError, AddressOf ChildForm_ValidationError
            AddHandler frm.ObjectUpdated, AddressOf DeaeratorChildForm_ObjectUpdated
            AddHandler frm.BoilerLinkUpdated, AddressOf DeaeratorChildForm_BoilerLinkUpdated
            ' OpenBeside is fixed to False here, so a deaerator tab always opens through
            ' TabDoc.Open and never through on-screen select.
            AddEquipmentForm(New Equipmentform(frm, CType(frm, IBoilerForm(Of Deaerator))), BaseEquipmentType.DEAERATOR, False, open)
        End Sub

        ''' <summary>
        ''' Builds the form of a condensing economizer, with the boilers and economizers whose flue
        ''' gas it can take.
        ''' </summary>
        Private Sub LoadEconomizer(ByVal Name As String, Optional ByVal OpenBeside As Boolean = False, Optional ByVal open As Boolean = True)
            Dim frm As New frmEconomizer(Me)
            frm.Name = Name
            frm.Text = Name
            frm.BaseRoomIndex = RoomIndex(BaseEquipmentType.ECONOMIZER, Name, False)
            frm.ProposedRoomIndex = RoomIndex(BaseEquipmentType.ECONOMIZER, Name, True)
            If frm.BaseRoomIndex > -1 Then frm.Base = mobjBoilerRoomProject.BaseBoilerroom.Economizers(frm.BaseRoomIndex)
            If frm.ProposedRoomIndex > -1 Then frm.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.Economizers(frm.ProposedRoomIndex)
            ' The economizer list comes before the boiler list, so the form can choose either kind
            ' of flue-gas source.
            UpdateEconomizerList(frm, False)
            UpdateEconomizerList(frm, True)
            UpdateBoilerList(frm, False)
            UpdateBoilerList(frm, True)

            AddHandler frm.ValidationError, AddressOf ChildForm_ValidationError
            AddHandler frm.ObjectUpdated, AddressOf EconomizerChildform_ObjectUpdated
            ' The economizer form raises three events: value changes, connector-link changes and
            ' economizer-link changes.
            AddHandler frm.ConnectorLinkUpdated, AddressOf EconomizerChildForm_ConnectorLinkUpdated
            AddHandler frm.EconomizerLinkUpdated, AddressOf EconomizerChildForm_EconomizerLinkUpdated
            AddEquipmentForm(New Equipmentform(frm, CType(frm, IBoilerForm(Of Economizer))), BaseEquipmentType.ECONOMIZER, OpenBeside, open)
        End Sub

        ''' <summary>
        ''' Builds the form of a flash condenser, with the deaerators it can feed.
        ''' </summary>
        Private Sub LoadFlashCondenser(ByVal Name As String, Optional ByVal OpenBeside As Boolean = False, Optional ByVal open As Boolean = True)
            Dim frm As New frmFlashCondenser(Me)
            frm.Name = Name
            frm.Text = Name
            frm.BaseRoomIndex = RoomIndex(BaseEquipmentType.FLASHCONDENSER, Name, False)
            frm.ProposedRoomIndex = RoomIndex(BaseEquipmentType.FLASHCONDENSER, Name, True)
            If frm.BaseRoomIndex > -1 Then frm.Base = mobjBoilerRoomProject.BaseBoilerroom.FlashCondensers(frm.BaseRoomIndex)
            If frm.ProposedRoomIndex > -1 Then frm.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.FlashCondensers(frm.ProposedRoomIndex)
            UpdateDeaeratorList(frm, False)
            UpdateDeaeratorList(frm, True)

            ' ValidationError is joined through the IBoilerForm cast, so the handler is attached
            ' to the interface's event.
            AddHandler CType(frm, IBoilerForm).ValidationError, AddressOf ChildForm_ValidationError
            AddHandler frm.ObjectUpdated, AddressOf FlashCondenserChildForm_ObjectUpdated
            AddEquipmentForm(New Equipmentform(frm, CType(frm, IBoilerForm(Of FlashCondenser))), BaseEquipmentType.FLASHCONDENSER, OpenBeside, open)
        End Sub

        ''' <summary>
        ''' Index of the named equipment in one room, -1 when the room or the equipment is missing.
        ''' </summary>
        Private Function RoomIndex(ByVal EquipmentType As BaseEquipmentType, ByVal Name As String, ByVal IsProposed As Boolean) As Integer
            ' mobjBoilerRoomProject(IsProposed) selects the room. When that room is Nothing, -1 is
            ' returned before any equipment list is read.
            If mobjBoilerRoomProject(IsProposed) Is Nothing Then Return -1
            ' The room is indexed by equipment type to get that type's list, and the IndexOf
            ' result is converted to Integer.
            Return CInt(mobjBoilerRoomProject(IsProposed)(EquipmentType).IndexOf(Name))
        End Function

        ''' <summary>
        ''' Keeps the form under its name (a form kept before under that name is released) and, when
        ''' open is True and a docking manager is there, opens it as a tabbed document beside the
        ''' others or the default way.
        ''' </summary>
        Private Sub AddEquipmentForm(ByVal EquipmentForm As Equipmentform, ByVal EquipmentType As BaseEquipmentType, ByVal OpenBeside As Boolean, ByVal open As Boolean)
            Dim frm As Form = EquipmentForm.Form
            ' GotFocus is joined before the form is stored, so every stored form has it, including
            ' forms that are never opened.
            AddHandler frm.GotFocus, AddressOf BoilerController_FormGotFocus
            ' If a form is already stored under this name, its entry is removed and the form is
            ' disposed unless it is already disposed. This keeps one form per name, and the key is
            ' free when the new entry is added.
            If marrForms.Contains(frm.Name) Then
                Dim OldForm As Form = CType(marrForms(frm.Name), Equipmentform).Form
                marrForms.Remove(frm.Name)
                If OldForm IsNot Nothing AndAlso Not OldForm.IsDisposed Then OldForm.Dispose()
            End If
            marrForms.Add(frm.Name, EquipmentForm)

            ' When open is False or there is no docking manager, the form stays in marrForms but
            ' is never shown, and CurrentFormIsPrintable is left as it was.
            If Not open OrElse mobjDockingManager Is Nothing Then Return
            ' Fill docking makes the form fill its tab document.
            frm.Dock = DockStyle.Fill
            Dim TabDoc As New TabbedDocument(mobjDockingManager, frm, frm.Name)
            TabDoc.Tag = "equipmentNode"
            TabDoc.TabImage = BaseMainController.EquipmentTypetoImage(EquipmentType, enumImageSize._16x16pixel)
            ' OpenBeside chooses between OpenDocument with OnScreenSelect and the default Open.
            If OpenBeside Then
                TabDoc.OpenDocument(WindowOpenMethod.OnScreenSelect)
            Else
                TabDoc.Open()
            End If
            ' Once the tab is open, the printable flag follows the newly opened form.
            _MainController.CurrentFormIsPrintable = EquipmentForm.BoilerForm.IsPrintable
        End Sub

#End Region

#Region "Main controller events"

        ''' <summary>
        ''' Joins the main controller's general information, options and copy-done events to this
        ''' controller's handlers.
        ''' </summary>
        Protected Overrides Sub AddEventHandlers()
            ' The base handlers are joined first, and the main controller's handlers are skipped
            ' when there is no main controller.
            MyBase.AddEventHandlers()
            If _MainController Is Nothing Then Return
            AddHandler _MainController.GeneralInformationChanged, AddressOf MainController_GeneralInformationChanged
            AddHandler _MainController.SettingOptionsChanged, AddressOf MainController_SettingOptions_Changed
            AddHandler _MainController.CopyBaseToProposedDone, AddressOf MainController_CopyBaseToProposedDone
            AddHandler _MainController.CopyProposedToBaseDone, AddressOf MainController_CopyProposedToBaseDone
        End Sub

        ''' <summary>
        ''' This removes the same four handlers that AddEventHandlers joins. The two lists must stay
        ''' in step, or a handler stays attached to the main controller.
        ''' </summary>
        Protected Overrides Sub RemoveEventHandlers()
            MyBase.RemoveEventHandlers()
            If _MainController Is Nothing Then Return
            RemoveHandler _MainController.GeneralInformationChanged, AddressOf MainController_GeneralInformationChanged
            RemoveHandler _MainController.SettingOptionsChanged, AddressOf MainController_SettingOptions_Changed
            RemoveHandler _MainController.CopyBaseToProposedDone, AddressOf MainController_CopyBaseToProposedDone
            RemoveHandler _MainController.CopyProposedToBaseDone, AddressOf MainController_CopyProposedToBaseDone
        End Sub

#End Region

    End Class

End Namespace
