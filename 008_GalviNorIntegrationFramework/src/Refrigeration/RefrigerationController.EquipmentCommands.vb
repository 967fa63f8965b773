' Handles the refrigeration module's equipment commands on its two models, the base case and the
' proposed case. It copies a whole model or a single item between them, creates named equipment
' through an input dialog, and deletes single items, one equipment type or the whole room. Each
' change follows one pattern: update mobjModelBase or mobjModelProposed, then bring the open
' tabbed documents, the heat recovery streams held by _MainController and the controller tree in
' line with it. Whole-model copies detach event handlers before the model is replaced and reattach
' them afterwards. Desuperheaters, oil coolers, subcoolers, superchargers and streams can only be
' created while a compressor exists, and compressors these commands put into the proposed model
' are flagged to calculate from the base case.
Imports System.Windows.Forms
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports TD.SandDock
Namespace Refrigeration
    Partial Public Class RefrigerationController
        Inherits AComplexUtilityController
        Implements IRefrigerationResultsBuilderToControllerTunnel

        ''' <summary>
        ''' Builds a copy name that no base-model equipment uses yet. The first candidate is
        ''' currentName, then " - ", then the localized copy word. If that is taken, a counter
        ''' starting at 1 is added in parentheses right after the word, with no space, and rises
        ''' until the name is free. Example: with "A" and "A - &lt;copy&gt;" present, "A" yields "A
        ''' - &lt;copy&gt;(1)"; if that exists too, "A - &lt;copy&gt;(2)". Only
        ''' mobjModelBase.Equipments is searched, so names held only by the proposed model are not
        ''' avoided.
        ''' </summary>
        Private Function GetNewEquipmentName(ByVal currentName As String) As String
            Dim names As New List(Of String) 'Used to store names to look at in the for each loop
            Dim newName As String

            For Each equip As BaseEquipment In mobjModelBase.Equipments
                ' Duplicates are skipped, but the list is only used for Contains lookups, so this
                ' affects only its size.
                If Not (names.Contains(equip.Name)) Then
                    names.Add(equip.Name)
                End If
            Next
            newName = currentName & String.Format(" - {0}", (ResourcesUtil.GetString(STR_COPY)))
            If names.Contains(newName) Then
                Dim maskName As String
                Dim i As Integer = 1
                ' The {0:0} placeholder formats the counter as a whole number with no decimals.
                maskName = currentName & " - " & ResourcesUtil.GetString(STR_COPY) & "({0:0})"
                Do While names.Contains(newName)
                    newName = String.Format(maskName, i)

                    i = i + 1
                Loop
            End If
            Return newName
        End Function

        ''' <summary>
        ''' Replaces the proposed model with a new RefrigerationModel built from the base model and
        ''' then updates the open forms. When CopyHeatRecovery is True, it also copies every heat
        ''' recovery stream named in BaseRoom to the proposed side through _MainController. The
        ''' controller tree event is raised once after the model swap and again at the end, after
        ''' the streams are copied.
        ''' </summary>
        Public Overrides Sub CopyBaseToProposed(ByVal CopyHeatRecovery As Boolean)
            Dim name As String

            ' Handlers come off before mobjModelProposed is swapped and go back on afterwards, so
            ' AddEventHandlers runs against the new model rather than the discarded one.
            RemoveEventHandlers()
            mobjModelProposed = Nothing
            mobjModelProposed = New RefrigerationModel(CType(mobjModelBase, RefrigerationModel), Me)
            ' Proposed streams are loaded from _MainController both before and after the tree
            ' change event. True is paired with ProposedRoom here, while CopyProposedToBase pairs
            ' False with BaseRoom.
            ProposedRoom.Streams = _MainController.GetAllHeatRecoveryStreams(True)
            'Update isBaseCase field for all compressors
            For Each item As BaseEquipment In mobjModelProposed.Equipments
                If TypeOf (item) Is Compressor Then

                    CType(item, Compressor).IsCalculBasedOnBaseCase = True
                End If
            Next
            AddEventHandlers()
            RaiseControllerTreeChanged()
            ProposedRoom.Streams = _MainController.GetAllHeatRecoveryStreams(True)
            ' Each open tabbed document is checked so that its forms keep matching the replaced
            ' model.
            Dim lobjDocs() As DockControl = OpenDockControls()
            For Each lobjDoc As DockControl In lobjDocs
                If TypeOf lobjDoc Is TabbedDocument Then
                    Dim lobjTabbedDoc As TabbedDocument = CType(lobjDoc, TabbedDocument)
                    For Each ctrl As Control In lobjTabbedDoc.Controls
                        'Change the equipment_form ModelBase or ModelPorposed if open to match the change
                        If TypeOf ctrl Is IRefrigerationForm Then
                            If TypeOf ctrl Is AEquipmentForm Then
                                ' An equipment form with no base equipment shows an item that is
                                ' absent from the base model the new proposed model was built
                                ' from, so its tab is closed. Exit For stops scanning the controls
                                ' of the document that was just closed.
                                If CType(ctrl, AEquipmentForm).EquipmentBase Is Nothing Then
                                    lobjTabbedDoc.Close()
                                    Exit For
                                End If
                            End If
                            ' Results forms stay open and are pointed at the new proposed model
                            ' instance.
                            If TypeOf ctrl Is AResultsForm Then
                                CType(ctrl, AResultsForm).ModelProposed = mobjModelProposed
                            End If
                        End If
                    Next
                End If
            Next
            'Copy heat recovery streams
            If CopyHeatRecovery Then
                ' Stream names are read from BaseRoom, and each stream is copied by name.
                Dim lstNames As List(Of String) = BaseRoom.GetHeatRecoveryStreamNames()
                For Each name In lstNames
                    _MainController.CopyStreamBaseToProposed(name)
                Next
            End If
            RaiseControllerTreeChanged()
        End Sub

        ''' <summary>
        ''' Works like CopyBaseToProposed in the other direction. The base model is rebuilt from the
        ''' proposed one, forms whose EquipmentProposed is Nothing are closed, results forms receive
        ''' the new base model, and ProposedRoom's streams are copied to base when requested. Unlike
        ''' the other direction, no compressor flag is set.
        ''' </summary>
        Public Overrides Sub CopyProposedToBase(ByVal CopyHeatRecovery As Boolean)
            Dim name As String

            RemoveEventHandlers()
            mobjModelBase = Nothing
            mobjModelBase = New RefrigerationModel(CType(mobjModelProposed, RefrigerationModel), Me)
            BaseRoom.Streams = _MainController.GetAllHeatRecoveryStreams(False)
            'base case update
            AddEventHandlers()
            RaiseControllerTreeChanged()
            BaseRoom.Streams = _MainController.GetAllHeatRecoveryStreams(False)
            Dim lobjDocs() As DockControl = OpenDockControls()
            For Each lobjDoc As DockControl In lobjDocs
                If TypeOf lobjDoc Is TabbedDocument Then
                    Dim lobjTabbedDoc As TabbedDocument = CType(lobjDoc, TabbedDocument)
                    For Each ctrl As Control In lobjTabbedDoc.Controls
                        'Change the equipment_form ModelBase or ModelPorposed if open to match the change
                        If TypeOf ctrl Is IRefrigerationForm Then
                            If TypeOf ctrl Is AEquipmentForm Then
                                If CType(ctrl, AEquipmentForm).EquipmentProposed Is Nothing Then
                                    lobjTabbedDoc.Close()
                                    Exit For
                                End If
                            End If
                            If TypeOf ctrl Is AResultsForm Then
                                CType(ctrl, AResultsForm).ModelBase = mobjModelBase
                            End If
                        End If
                    Next
                End If
            Next
            'Copy heat recovery streams
            If CopyHeatRecovery Then
                Dim lstNames As List(Of String) = ProposedRoom.GetHeatRecoveryStreamNames()
                For Each name In lstNames
                    _MainController.CopyStreamProposedToBase(name)
                Next
            End If
            RaiseControllerTreeChanged()
        End Sub

        ''' <summary>
        ''' The base class performs the copy first. The proposed item is then found by name, cloned,
        ''' flagged if it is a compressor, and handed to UpdateEquipment. This relies on MyBase
        ''' having placed an item with that name in the proposed model, because equip is
        ''' dereferenced without a null check.
        ''' </summary>
        Public Overrides Sub CopyEquipmentBaseToProposed(ByVal EquipmentName As String, ByVal isBulkCopying As Boolean)

            MyBase.CopyEquipmentBaseToProposed(EquipmentName, isBulkCopying)

            Dim equip As BaseEquipment = mobjModelProposed.Equipments.Find(EquipmentName)
            equip = CType(equip.Clone(), BaseEquipment)
            'Update isBaseCase field for all compressors
            If TypeOf (equip) Is Compressor Then
                CType(equip, Compressor).IsCalculBasedOnBaseCase = True
            End If

            ' The first flag is True, which is the value this file passes whenever it updates
            ' proposed equipment; False is passed for base.
            UpdateEquipment(equip, True, True)
        End Sub


        ''' <summary>
        ''' Asks the user for a name and target models, creates the equipment in each chosen model,
        ''' and returns the dialog input. Desuperheaters, oil coolers, subcoolers and superchargers
        ''' require an existing compressor; otherwise Nothing is returned before any dialog appears.
        ''' Compressors and unlisted types skip that check, and unlisted types get a dialog with no
        ''' message or title. The dialog repeats until the name is free or the user enters nothing.
        ''' </summary>
        Public Overrides Function NewEquipment(ByVal Type As BaseEquipmentType, Optional ByVal DisplayFormImmediately As Boolean = True) As StructInput
            Dim Message As String = Nothing
            Dim Title As String = Nothing
            Dim returnValue As StructInput
            Select Case Type
                Case BaseEquipmentType.COMPRESSORREFRIGERATION, BaseEquipmentType.COMPRESSORCOMPRESSEDAIR
                    Message = ResourcesUtil.GetString(STR_DIALBOX_NAME_OF_NEW_COMPRESSOR)
                    Title = ResourcesUtil.GetString(STR_DIALBOX_NEW_COMPRESSOR_TITLE)
                Case BaseEquipmentType.DESUPERHEATER
                    If Not ContainAtLeastOneCompressor() Then
                        Return Nothing
                    End If
                    Message = ResourcesUtil.GetString(STR_DIALBOX_NAME_OF_NEW_DESUPERHEATER)
                    Title = ResourcesUtil.GetString(STR_DIALBOX_NEW_DESUPERHEATER_TITLE)
                Case BaseEquipmentType.OILCOOLERREFRIGERATION
                    If Not ContainAtLeastOneCompressor() Then
                        Return Nothing
                    End If
                    Message = ResourcesUtil.GetString(STR_DIALBOX_NAME_OF_NEW_OIL_COOLER)
                    Title = ResourcesUtil.GetString(STR_DIALBOX_NEW_OIL_COOLER_TITLE)
                Case BaseEquipmentType.SUBCOOLER
                    If Not ContainAtLeastOneCompressor() Then
                        Return Nothing
                    End If
                    Message = ResourcesUtil.GetString(STR_DIALBOX_NAME_OF_NEW_SUBCOOLER)
                    Title = ResourcesUtil.GetString(STR_DIALBOX_NEW_SUBCOOLER_TITLE)
                Case BaseEquipmentType.SUPERCHARGER
                    If Not ContainAtLeastOneCompressor() Then
                        Return Nothing
                    End If
                    Message = ResourcesUtil.GetString(STR_DIALBOX_NAME_OF_NEW_SUPERCHARGER)
                    Title = ResourcesUtil.GetString(STR_DIALBOX_NEW_SUPERCHARGER_TITLE)
                Case Else
                    Message = Nothing
                    Title = Nothing
            End Select

            Dim restartDialogBox As Boolean = True

            While restartDialogBox
                ' A null or empty name ends the method with Nothing and creates no equipment.
                returnValue = InputBox.GetInputAndCaseType(Message, Title, "")
                If UtilModule.IsNullOrEmptyString(returnValue.Name) Then
                    Return Nothing
                End If
                ' The name must pass IsValidName with both False and True. And evaluates both
                ' calls, and a failure in either one restarts the dialog.
                restartDialogBox = Not (_MainController.IsValidName(returnValue.Name, False) And _MainController.IsValidName(returnValue.Name, True))
                'Check is name correspond to an open tab
                Dim lobjDocs As DockControl() = OpenDockControls()
                For Each lobjDoc As DockControl In lobjDocs
                    If TypeOf lobjDoc Is TabbedDocument Then
                        Dim lobjtabbed As TabbedDocument = CType(lobjDoc, TabbedDocument)
                        ' Only the first control of each tab is inspected. A Form whose caption
                        ' equals the entered name also forces a restart, even when IsValidName
                        ' accepted the name.
                        If TypeOf lobjtabbed.Controls.Item(0) Is Form Then
                            If CType(lobjtabbed.Controls.Item(0), Form).Text = returnValue.Name Then
                                restartDialogBox = True
                            End If
                        End If
                    End If
                Next

                ' On a clash the user is warned and the loop asks again; otherwise the loop ends
                ' after the equipment is created.
                If restartDialogBox Then
                    MessageBox.Show(ResourcesUtil.GetString(STR_MESS_BOX_NEW_NAME_ALREADY_IN_USE), ResourcesUtil.GetString(STR_WARNING), System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    If String.IsNullOrEmpty(returnValue.Name) Then
                        restartDialogBox = False
                    Else
                        restartDialogBox = False
                        ' Base and proposed each get a separate CreateEquipment call. Only the
                        ' proposed compressor is flagged to calculate from the base case.
                        If returnValue.IsBase Then
                            UpdateEquipment(mobjEquipmentFactory.CreateEquipment(Type, returnValue.Name), False, True)
                        End If
                        If returnValue.IsProposed Then
                            Dim newEquip As BaseEquipment = mobjEquipmentFactory.CreateEquipment(Type, returnValue.Name)
                            'Update isBaseCase field for all compressors
                            If TypeOf (newEquip) Is Compressor Then
                                CType(newEquip, Compressor).IsCalculBasedOnBaseCase = True
                            End If
                            UpdateEquipment(newEquip, True, True)
                        End If
                        ' These two steps run even when neither IsBase nor IsProposed was chosen,
                        ' so the navigation tab is selected and the creation event is raised
                        ' without any equipment being added.
                        _MainController.SelectNavigationPaneTab(enumModuleType.Refrigeration)
                        RaiseNewEquipmentCreated(returnValue.Name)
                    End If
                End If
            End While

            ' returnValue.Name is non-empty at this point, because empty input has already
            ' returned.
            If DisplayFormImmediately Then
                ShowEquipment(returnValue.Name)
            End If

            Return returnValue
        End Function

        ''' <summary>
        ''' Each of these shortcuts passes its type to NewEquipment, shows the form immediately and
        ''' discards the returned input.
        ''' </summary>
        Public Sub NewCompressor()
            NewEquipment(BaseEquipmentType.COMPRESSORREFRIGERATION)
        End Sub

        Public Sub NewDesuperheater()
            NewEquipment(BaseEquipmentType.DESUPERHEATER)
        End Sub

        Public Sub NewOilcooler()
            NewEquipment(BaseEquipmentType.OILCOOLERREFRIGERATION)
        End Sub

        Public Sub NewSubcooler()
            NewEquipment(BaseEquipmentType.SUBCOOLER)
        End Sub

        Public Sub NewSupercharger()
            NewEquipment(BaseEquipmentType.SUPERCHARGER)
        End Sub

        ''' <summary>
        ''' Stream creation requires a compressor. Unlike NewHeatRecoveryStream, this method does
        ''' not check that a heat recovery controller exists.
        ''' </summary>
        Public Overrides Sub NewStream()
            If Not ContainAtLeastOneCompressor() Then
                Exit Sub
            End If
            _MainController.CreateNewHeatRecoveryStream()
        End Sub

        Public Overrides Sub NewHeatRecoveryStream()

            If Not ContainAtLeastOneCompressor() Then
                Exit Sub
            End If

            ' Also exits without any message when _MainController has no heat recovery controller.
            If _MainController.HeatRecoveryController Is Nothing Then Exit Sub

            _MainController.CreateNewHeatRecoveryStream()
        End Sub


        ''' <summary>
        ''' Confirms the deletion of one item and forwards the user's choice of models to the
        ''' three-argument overload. DeleteInBase is True only when both models contain the name,
        ''' and it is passed to the dialog as its third argument.
        ''' </summary>
        Public Overrides Sub Delete(ByVal Name As String)

            Dim DeleteInBase As Boolean = False

            ' A null or empty name does nothing and shows no dialog.
            If String.IsNullOrEmpty(Name) Then
                Exit Sub
            End If
            If (mobjModelBase.Contains(Name) And mobjModelProposed.Contains(Name)) Then
                DeleteInBase = True
            End If

            Dim msgSelection As StructModeMessageBox
            msgSelection = ModeMessageBox.Show(ResourcesUtil.GetString(STR_MESS_BOX_DELETE) & Name, ResourcesUtil.GetString(STR_MESS_BOX_DELETE_TITLE), DeleteInBase, _MainController.ColorTheme)

            ' Only No cancels. Any other result goes ahead with the base and proposed choices
            ' taken from the dialog.
            If msgSelection.Result = DialogResult.No Then Exit Sub

            Delete(Name, msgSelection.IsBase, msgSelection.IsProposed)

        End Sub

        ''' <summary>
        ''' After the base class removes the item, the refrigeration room entry is refreshed through
        ''' _MainController once no compressor remains. Creating the other equipment types depends
        ''' on having a compressor.
        ''' </summary>
        Public Overrides Sub Delete(ByVal Name As String, ByVal DeleteInBase As Boolean, ByVal DeleteInProposed As Boolean)

            MyBase.Delete(Name, DeleteInBase, DeleteInProposed)

            If ContainNoCompressor() Then
                _MainController.RefreshDisabledEquipment(BaseEquipmentType.REFRIGERATIONROOM)
            End If
        End Sub

        ''' <summary>
        ''' A single confirmation covers the whole room, and only Yes continues. Each collection
        ''' deleter is then called with False so it shows no prompt of its own. Compressors go
        ''' first, and DeleteCompressors refreshes the disabled-equipment state itself once none
        ''' remain.
        ''' </summary>
        Public Overrides Sub DeleteAll()
            Dim Response As StructModeMessageBox
            Response = ModeMessageBox.Show(ResourcesUtil.GetString(STR_MESS_BOX_DELETE_REFRIGERATION_ROOM), ResourcesUtil.GetString(STR_MESS_BOX_DELETE_TITLE), False, _MainController.ColorTheme)
            If Response.Result <> DialogResult.Yes Then Exit Sub
            DeleteCompressors(False)
            DeleteDesuperheaters(False)
            DeleteOilcoolers(False)
            DeleteSubcoolers(False)
            DeleteSuperchargers(False)
        End Sub

        ''' <summary>
        ''' Maps an equipment type to its collection deleter, and each deleter asks for
        ''' confirmation. The compressed-air compressor and oil cooler types map to the
        ''' refrigeration deleters; any other type does nothing.
        ''' </summary>
        Public Overrides Sub DeleteCollection(ByVal CollectionType As BaseEquipmentType)

            Select Case CollectionType
                Case BaseEquipmentType.COMPRESSORREFRIGERATION, BaseEquipmentType.COMPRESSORCOMPRESSEDAIR
                    DeleteCompressors()
                Case BaseEquipmentType.DESUPERHEATER
                    DeleteDesuperheaters()
                Case BaseEquipmentType.OILCOOLERREFRIGERATION, BaseEquipmentType.OILCOOLERCOMPRESSEDAIR
                    DeleteOilcoolers()
                Case BaseEquipmentType.SUBCOOLER
                    DeleteSubcoolers()
                Case BaseEquipmentType.SUPERCHARGER
                    DeleteSuperchargers()
            End Select

        End Sub


        ''' <summary>
        ''' Removes every compressor from both models. For each deletion it closes the item's tab,
        ''' removes the item from all stream divisions and logs a message. Both loops run from the
        ''' last index down to 0, so indices still to be visited stay valid as items are deleted.
        ''' </summary>
        Public Sub DeleteCompressors(Optional ByVal ShowMessageBox As Boolean = True)
            Dim Response As StructModeMessageBox = New StructModeMessageBox
            Dim validationItemStack As New Stack(Of ValidationItem)
            If ShowMessageBox Then
                Response = ModeMessageBox.Show(ResourcesUtil.GetString(STR_MESS_BOX_DELETE_ALL_COMPRESSOR), ResourcesUtil.GetString(STR_MESS_BOX_DELETE_TITLE), False, _MainController.ColorTheme)
                ' Declining the prompt skips everything, including the tree refresh.
                If Response.Result <> DialogResult.Yes Then Exit Sub
            End If
            Dim i As Integer
            ' Each model is skipped when it is Nothing, so one side can be cleared while the other
            ' is absent.
            If mobjModelBase IsNot Nothing Then
                For i = mobjModelBase.Room.Equipments.Count - 1 To 0 Step -1
                    Dim item As BaseEquipment = mobjModelBase.Room.Equipments(i)
                    If TypeOf item Is Compressor Then
                        mobjModelBase.DeleteEquipment(item.Name)
                        _MainController.CloseTabbedDocument(item.Name)
                        ' False targets base-side streams here, and True targets proposed-side
                        ' streams in the second loop, matching how GetAllHeatRecoveryStreams is
                        ' called for each room.
                        _MainController.RemoveDivisionFromAllStream(item.Name, False)
                        ' The text after the name comes from resource 900 for base entries and 901
                        ' for proposed ones. The stack is shared by both loops and passed whole to
                        ' AddErrorLog after every push, so each call receives every entry pushed
                        ' so far.
                        validationItemStack.Push(New ValidationItem(item.Name & ResourcesUtil.GetString(900), "", -1, BaseEquipmentType.NONE))
                        _MainController.AddErrorLog(validationItemStack)
                    End If
                Next
            End If
            If mobjModelProposed IsNot Nothing Then
                For i = mobjModelProposed.Room.Equipments.Count - 1 To 0 Step -1
                    Dim item As BaseEquipment = mobjModelProposed.Room.Equipments(i)
                    If TypeOf item Is Compressor Then
                        mobjModelProposed.DeleteEquipment(item.Name)
                        _MainController.CloseTabbedDocument(item.Name)
                        _MainController.RemoveDivisionFromAllStream(item.Name, True)
                        validationItemStack.Push(New ValidationItem(item.Name & ResourcesUtil.GetString(901), "", -1, BaseEquipmentType.NONE))
                        _MainController.AddErrorLog(validationItemStack)
                    End If
                Next
            End If
            RaiseControllerTreeChanged()
            ' Among the type deleters in this file, only compressor deletion runs this check,
            ' since removing other types cannot change whether a compressor exists.
            If ContainNoCompressor() Then
                _MainController.RefreshDisabledEquipment(BaseEquipmentType.REFRIGERATIONROOM)
            End If
        End Sub

        ''' <summary>
        ''' Follows the same steps as DeleteCompressors but selects Desuperheater items, with the
        ''' same backward loops, shared log stack and base/proposed stream flags. It ends with the
        ''' tree refresh and no compressor check.
        ''' </summary>
        Public Sub DeleteDesuperheaters(Optional ByVal ShowMessageBox As Boolean = True)
            Dim Response As StructModeMessageBox
            Dim validationItemStack As New Stack(Of ValidationItem)
            If ShowMessageBox Then
                Response = ModeMessageBox.Show(ResourcesUtil.GetString(STR_MESS_BOX_DELETE_ALL_DESUPERHEATERS), ResourcesUtil.GetString(STR_MESS_BOX_DELETE_TITLE), False, _MainController.ColorTheme)
                If Response.Result <> DialogResult.Yes Then Exit Sub
            End If
            Dim i As Integer
            If mobjModelBase IsNot Nothing Then
                For i = mobjModelBase.Room.Equipments.Count - 1 To 0 Step -1
                    Dim item As BaseEquipment = mobjModelBase.Room.Equipments(i)
                    If TypeOf item Is Desuperheater Then
                        mobjModelBase.DeleteEquipment(item.Name)
                        _MainController.CloseTabbedDocument(item.Name)
                        _MainController.RemoveDivisionFromAllStream(item.Name, False)
                        validationItemStack.Push(New ValidationItem(item.Name & ResourcesUtil.GetString(900), "", -1, BaseEquipmentType.NONE))
                        _MainController.AddErrorLog(validationItemStack)
                    End If
                Next
            End If
            If mobjModelProposed IsNot Nothing Then
                For i = mobjModelProposed.Room.Equipments.Count - 1 To 0 Step -1
                    Dim item As BaseEquipment = mobjModelProposed.Room.Equipments(i)
                    If TypeOf item Is Desuperheater Then
                        mobjModelProposed.DeleteEquipment(item.Name)
                        _MainController.CloseTabbedDocument(item.Name)
                        _MainController.RemoveDivisionFromAllStream(item.Name, True)
                        validationItemStack.Push(New ValidationItem(item.Name & ResourcesUtil.GetString(901), "", -1, BaseEquipmentType.NONE))
                        _MainController.AddErrorLog(validationItemStack)
                    End If
                Next
            End If
            RaiseControllerTreeChanged()
        End Sub

        ''' <summary>
        ''' Follows the same steps as DeleteDesuperheaters but matches Oilcooler items. Only this
        ''' type's deletion prompt is shown, and only when ShowMessageBox is True.
        ''' </summary>
        Public Sub DeleteOilcoolers(Optional ByVal ShowMessageBox As Boolean = True)
            Dim Response As StructModeMessageBox
            Dim validationItemStack As New Stack(Of ValidationItem)
            If ShowMessageBox Then
                Response = ModeMessageBox.Show(ResourcesUtil.GetString(STR_MESS_BOX_DELETE_ALL_OIL_COOLERS), ResourcesUtil.GetString(STR_MESS_BOX_DELETE_TITLE), False, _MainController.ColorTheme)
                If Response.Result <> DialogResult.Yes Then Exit Sub
            End If
            Dim i As Integer
            If mobjModelBase IsNot Nothing Then
                For i = mobjModelBase.Room.Equipments.Count - 1 To 0 Step -1
                    Dim item As BaseEquipment = mobjModelBase.Room.Equipments(i)
                    If TypeOf item Is Oilcooler Then
                        mobjModelBase.DeleteEquipment(item.Name)
                        _MainController.CloseTabbedDocument(item.Name)
                        _MainController.RemoveDivisionFromAllStream(item.Name, False)
                        validationItemStack.Push(New ValidationItem(item.Name & ResourcesUtil.GetString(900), "", -1, BaseEquipmentType.NONE))
                        _MainController.AddErrorLog(validationItemStack)
                    End If
                Next
            End If
            If mobjModelProposed IsNot Nothing Then
                For i = mobjModelProposed.Room.Equipments.Count - 1 To 0 Step -1
                    Dim item As BaseEquipment = mobjModelProposed.Room.Equipments(i)
                    If TypeOf item Is Oilcooler Then
                        mobjModelProposed.DeleteEquipment(item.Name)
                        _MainController.CloseTabbedDocument(item.Name)
                        _MainController.RemoveDivisionFromAllStream(item.Name, True)
                        validationItemStack.Push(New ValidationItem(item.Name & ResourcesUtil.GetString(901), "", -1, BaseEquipmentType.NONE))
                        _MainController.AddErrorLog(validationItemStack)
                    End If
                Next
            End If
            RaiseControllerTreeChanged()
        End Sub
        ''' <summary>
        ''' Follows the same steps as DeleteDesuperheaters but matches Subcooler items. Skipping a
        ''' model that is Nothing lets the proposed side be cleared even when no base model exists.
        ''' </summary>
        Public Sub DeleteSubcoolers(Optional ByVal ShowMessageBox As Boolean = True)
            Dim Response As StructModeMessageBox
            Dim validationItemStack As New Stack(Of ValidationItem)
            If ShowMessageBox Then
                Response = ModeMessageBox.Show(ResourcesUtil.GetString(STR_MESS_BOX_DELETE_ALL_SUBCOOLERS), ResourcesUtil.GetString(STR_MESS_BOX_DELETE_TITLE), False, _MainController.ColorTheme)
                If Response.Result <> DialogResult.Yes Then Exit Sub
            End If
            Dim i As Integer
            If mobjModelBase IsNot Nothing Then
                For i = mobjModelBase.Room.Equipments.Count - 1 To 0 Step -1
                    Dim item As BaseEquipment = mobjModelBase.Room.Equipments(i)
                    If TypeOf item Is Subcooler Then
                        mobjModelBase.DeleteEquipment(item.Name)
                        _MainController.CloseTabbedDocument(item.Name)
                        _MainController.RemoveDivisionFromAllStream(item.Name, False)
                        validationItemStack.Push(New ValidationItem(item.Name & ResourcesUtil.GetString(900), "", -1, BaseEquipmentType.NONE))
                        _MainController.AddErrorLog(validationItemStack)
                    End If
                Next
            End If
            If mobjModelProposed IsNot Nothing Then
                For i = mobjModelProposed.Room.Equipments.Count - 1 To 0 Step -1
                    Dim item As BaseEquipment = mobjModelProposed.Room.Equipments(i)
                    If TypeOf item Is Subcooler Then
                        mobjModelProposed.DeleteEquipment(item.Name)
                        _MainController.CloseTabbedDocument(item.Name)
                        _MainController.RemoveDivisionFromAllStream(item.Name, True)
                        validationItemStack.Push(New ValidationItem(item.Name & ResourcesUtil.GetString(901), "", -1, BaseEquipmentType.NONE))
                        _MainController.AddErrorLog(validationItemStack)
                    End If
                Next
            End If
            RaiseControllerTreeChanged()
        End Sub
    End Class
End Namespace
