' Builds and shows the editing form for one named piece of thermal equipment, and joins or
' detaches the controller's model and main-controller events. A load method looks up the base and
' proposed equipment by name, fills the form, attaches handlers, then passes it to
' AddEquipmentForm. AddEquipmentForm keeps the form in marrForms under its name, replacing any
' earlier one, and opens it as a tab when a docking manager exists. AddEventHandlers and
' RemoveEventHandlers must stay mirror images so that every subscription made is later undone.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.Boiler_Room
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace
Imports GalviNor.Integration.Framework.ThermalEquipment.Economizer

Namespace ThermalEquipment

    Partial Public Class ThermalEquipmentController

#Region "Equipment forms"

        ''' <summary>
        ''' Builds the form of a direct furnace: the base and proposed furnaces of that name (either
        ''' may be missing), the controller's handlers, then the tab.
        ''' </summary>
        Private Sub LoadDirectFurnace(ByVal Name As String, Optional ByVal OpenBeside As Boolean = False)
            Dim frm As New frmDirectFurnace(Me)
            frm.Name = Name
            frm.Text = Name
            ' A name missing from a model gives -1, which leaves that side's Base or Proposed
            ' unset. CType throws if the equipment under that name is not a DirectFurnace.
            frm.BaseRoomIndex = Me.mobjModelBase.Equipments.IndexOf(Name)
            frm.ProposedRoomIndex = Me.mobjModelProposed.Equipments.IndexOf(Name)
            If frm.BaseRoomIndex > -1 Then frm.Base = CType(Me.mobjModelBase.Equipments(frm.BaseRoomIndex), DirectFurnace)
            If frm.ProposedRoomIndex > -1 Then frm.Proposed = CType(Me.mobjModelProposed.Equipments(frm.ProposedRoomIndex), DirectFurnace)

            ' Handlers are attached before AddEquipmentForm opens the form, so events raised once
            ' the form is shown already reach the controller.
            AddHandler frm.ValidationError, AddressOf ThermalEquipmentController_ValidationError
            AddHandler frm.UpdateObject, AddressOf DirectFurnace_UpdateObject
            ' The same form is passed twice: AddEquipmentForm reads it back as the Form to host
            ' and as the BoilerForm for its printable flag.
            AddEquipmentForm(New Equipmentform(frm, frm, BaseEquipmentType.DIRECTFURNANCE), BaseEquipmentType.DIRECTFURNANCE, OpenBeside)
        End Sub

        ''' <summary>
        ''' Builds the form of a furnace economizer, with the furnaces and economizers whose flue
        ''' gas it can take.
        ''' </summary>
        Private Sub LoadEconomizer(ByVal Name As String, Optional ByVal OpenBeside As Boolean = False)
            Dim frm As New frmEconomizer(Me)
            frm.Name = Name
            frm.Text = Name
            frm.BaseRoomIndex = Me.mobjModelBase.Equipments.IndexOf(Name)
            frm.ProposedRoomIndex = Me.mobjModelProposed.Equipments.IndexOf(Name)
            If frm.BaseRoomIndex > -1 Then frm.Base = CType(Me.mobjModelBase.Equipments(frm.BaseRoomIndex), FurnaceEconomizer)
            If frm.ProposedRoomIndex > -1 Then frm.Proposed = CType(Me.mobjModelProposed.Equipments(frm.ProposedRoomIndex), FurnaceEconomizer)
            ' The lists are filled only after Base and Proposed are assigned, once for each
            ' Boolean value.
            UpdateFurnaceList(frm, False)
            UpdateFurnaceList(frm, True)
            UpdateEconomizerList(frm, False)
            UpdateEconomizerList(frm, True)

            AddHandler frm.ValidationError, AddressOf ThermalEquipmentController_ValidationError
            ' ValueUpdated is reached through the IBoilerForm(Of FurnaceEconomizer) interface
            ' cast, not through a member of frmEconomizer itself.
            AddHandler CType(frm, IBoilerForm(Of FurnaceEconomizer)).ValueUpdated, AddressOf Economizer_UpdateObject
            AddHandler frm.FurnaceLinkUpdated, AddressOf EconomizerChildForm_FurnaceLinkUpdated
            AddHandler frm.EconomizerLinkUpdated, AddressOf EconomizerChildForm_EconomizerLinkUpdated
            AddEquipmentForm(New Equipmentform(frm, frm, BaseEquipmentType.FURNACEECONOMIZER), BaseEquipmentType.FURNACEECONOMIZER, OpenBeside)
        End Sub

        ''' <summary>
        ''' Keeps the form under its name (a form kept before under that name is released) and opens
        ''' it as a tabbed document when a docking manager is there.
        ''' </summary>
        Private Sub AddEquipmentForm(ByVal EquipmentForm As Equipmentform, ByVal EquipmentType As BaseEquipmentType, ByVal OpenBeside As Boolean)
            Dim frm As Form = EquipmentForm.Form
            ' The focus handler is attached even when the form is never docked, because the form
            ' is still kept in marrForms.
            AddHandler frm.GotFocus, AddressOf ThermalEquipmentController_FormGotFocus
            ' Forms are keyed by name, so loading a name again releases the earlier form. It is
            ' removed first so that Add below does not meet an existing key, and it is disposed
            ' only if not already disposed.
            If marrForms.Contains(frm.Name) Then
                Dim OldForm As Form = CType(marrForms(frm.Name), Equipmentform).Form
                marrForms.Remove(frm.Name)
                If OldForm IsNot Nothing AndAlso Not OldForm.IsDisposed Then OldForm.Dispose()
            End If
            marrForms.Add(frm.Name, EquipmentForm)

            ' Without a docking manager the form is stored but not shown, and
            ' CurrentFormIsPrintable is left unchanged.
            If mobjDockingManager Is Nothing Then Return
            ' Fill docking makes the form take the whole tab area.
            frm.Dock = DockStyle.Fill
            Dim TabDoc As New TD.SandDock.TabbedDocument(mobjDockingManager, frm, frm.Name)
            TabDoc.Tag = "equipmentNode"
            TabDoc.TabImage = BaseMainController.EquipmentTypetoImage(EquipmentType, enumImageSize._16x16pixel)
            ' OpenBeside picks the OnScreenSelect open method. Otherwise the plain Open call is
            ' used.
            If OpenBeside Then
                TabDoc.OpenDocument(TD.SandDock.WindowOpenMethod.OnScreenSelect)
            Else
                TabDoc.Open()
            End If
            ' The printable flag follows the form opened most recently.
            _MainController.CurrentFormIsPrintable = EquipmentForm.BoilerForm.IsPrintable
        End Sub

#End Region

#Region "Event handlers"

        ''' <summary>
        ''' Joins the models' stream and equipment events and the main controller's general
        ''' information to this controller's handlers.
        ''' </summary>
        Protected Overrides Sub AddEventHandlers()
            ' The base class subscribes its own handlers first. Each model is checked for Nothing,
            ' so a controller holding only one model still works.
            MyBase.AddEventHandlers()
            If mobjModelBase IsNot Nothing Then
                AddHandler mobjModelBase.UpdateStream, AddressOf Update_Stream
                AddHandler CType(mobjModelBase, ThermalEquipment_Model.ThermalEquipmentModel).DeleteStream, AddressOf Model_DeleteStream
                ' Base and proposed EquipmentUpdated go to separate handlers, so each handler
                ' knows which case changed without inspecting the sender.
                AddHandler CType(mobjModelBase, Model.IEquipmentsModel).EquipmentUpdated, AddressOf EconomizerChildForm_BaseEquipmentChanged
            End If
            If mobjModelProposed IsNot Nothing Then
                AddHandler mobjModelProposed.UpdateStream, AddressOf Update_Stream
                AddHandler CType(mobjModelProposed, ThermalEquipment_Model.ThermalEquipmentModel).DeleteStream, AddressOf Model_DeleteStream
                AddHandler CType(mobjModelProposed, Model.IEquipmentsModel).EquipmentUpdated, AddressOf EconomizerChildForm_ProposedEquipmentchanged
            End If
            If _MainController IsNot Nothing Then
                AddHandler _MainController.GeneralInformationChanged, AddressOf MainController_GeneralInformationChanged
            End If
        End Sub

        ''' <summary>
        ''' Every AddHandler in AddEventHandlers has its matching RemoveHandler here. Keep both
        ''' lists in step when an event is added or removed, or the models and main controller keep
        ''' calling into this controller after detach.
        ''' </summary>
        Protected Overrides Sub RemoveEventHandlers()
            MyBase.RemoveEventHandlers()
            If mobjModelBase IsNot Nothing Then
                RemoveHandler mobjModelBase.UpdateStream, AddressOf Update_Stream
                RemoveHandler CType(mobjModelBase, ThermalEquipment_Model.ThermalEquipmentModel).DeleteStream, AddressOf Model_DeleteStream
                RemoveHandler CType(mobjModelBase, Model.IEquipmentsModel).EquipmentUpdated, AddressOf EconomizerChildForm_BaseEquipmentChanged
            End If
            If mobjModelProposed IsNot Nothing Then
                RemoveHandler mobjModelProposed.UpdateStream, AddressOf Update_Stream
                RemoveHandler CType(mobjModelProposed, ThermalEquipment_Model.ThermalEquipmentModel).DeleteStream, AddressOf Model_DeleteStream
                RemoveHandler CType(mobjModelProposed, Model.IEquipmentsModel).EquipmentUpdated, AddressOf EconomizerChildForm_ProposedEquipmentchanged
            End If
            If _MainController IsNot Nothing Then
                RemoveHandler _MainController.GeneralInformationChanged, AddressOf MainController_GeneralInformationChanged
            End If
        End Sub

#End Region

    End Class

End Namespace
