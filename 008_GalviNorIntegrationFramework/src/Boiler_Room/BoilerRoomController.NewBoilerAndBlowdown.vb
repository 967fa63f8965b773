' Adds new boiler-room equipment (steam boilers, water or oil heaters, blowdowns and flash
' condensers) to the boiler-room project, and removes combustion-air entries. Each creator follows
' the same path: it loops on a name dialog until `_MainController.IsValidName` accepts the name or
' the user gives up. It then adds a separately constructed object to the base room, the proposed
' room or both, as the dialog's IsBase/IsProposed flags say, creating both rooms together if they
' do not exist yet. After that it calls `UpdateNames`, loads the new item, raises the tree-changed
' and new-equipment notifications, and switches the navigation pane to the Boiler tab.
#Region "Imports"

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Util.UtilModule

#End Region

Namespace Boiler_Room

    Partial Public Class BoilerRoomController
        Inherits BaseFramework.Controller.AUtilityController
        Implements IHRToBoilerTunnel, IDeaeratorFormController,
        IEconomizerFormController, IBoilerFormController, IWaterheaterFormController, IFlashCondenserFormController

        ''' <summary>
        ''' Add new Boiler or Waterheater
        ''' </summary>
        Public Function AddNewBoilerOrWaterHeater() As String
            ' Holds the entered name and also drives the loop: the loop repeats only while it is
            ' empty. It is also passed back as the dialog's default text, which after a rejected
            ' name has been cleared, so each retry opens with an empty box.
            Dim strEquipmentName As String = ""
            Dim structChoice As New CustomControl.StructInputChoice
            structChoice.Choice = ""

            'temporary list, what to put
            Dim lstChoices As New List(Of String)
            ' The order of these entries matters. The overload taking an EquipmentType preselects
            ' by index: 0 is the steam boiler, 1 is the `GetString(1904)` entry and 2 is the
            ' `GetString(1952)` entry.
            lstChoices.Add(GetString(STR_STEAM_BOILER))
            lstChoices.Add(GetString(1904))
            lstChoices.Add(GetString(1952))

            ' Leaves the loop only with a name that `IsValidName` accepted; cancelling or
            ' declining to retry returns "" before anything is created.
            While strEquipmentName = ""

                'Note, valid character are restricted in CheckValidName()
                structChoice = CustomControl.ChoiceInputBox.GetInputAndCaseType(
                    GetString(STR_DIAL_BOX_NEW_STEAM_BOILER),
                    GetString(STR_DIAL_BOX_NEW_STEAM_BOILER_TITLE),
                    lstChoices,
                    strEquipmentName,
                    0)
                strEquipmentName = structChoice.Name
                ' An empty name from the dialog is treated as cancel, so the method returns ""
                ' with no equipment added and no events raised.
                If IsNullOrEmptyString(strEquipmentName) Then Return ""
                ' A rejected name is cleared here, which sends the flow into the retry prompt
                ' below.
                If Not _MainController.IsValidName(strEquipmentName, False) Then
                    strEquipmentName = ""
                End If


                If strEquipmentName.Equals("") Then
                    ' Answering Yes keeps the name empty so the loop shows the dialog again; any
                    ' other answer abandons creation and returns "".
                    If DialogResult.Yes = MessageBox.Show(
                        GetString(STR_DIAL_BOX_ABORT_NEW_STEAM_BOILER),
                        GetString(STR_INVALID_NAME_OR_ALREADY_USED),
                        MessageBoxButtons.YesNo) Then
                        strEquipmentName = ""
                    Else
                        Return ""
                    End If
                End If
            End While

            ' The choice is compared with the localized text rather than an index, so only the
            ' steam-boiler entry builds a Boiler; both other entries take the water-heater branch.
            If structChoice.Choice = GetString(STR_STEAM_BOILER) Then
                Dim newBoiler As Boiler_System.IBoiler = Nothing
                ' IsBase and IsProposed are tested independently, so a choice of both adds two
                ' distinct Boiler objects with the same name, one to each room.
                If structChoice.IsBase Then
                    ' The rooms are created as a pair, so code after this block can rely on both
                    ' BaseBoilerroom and ProposedBoilerroom being present.
                    If mobjBoilerRoomProject.BaseBoilerroom Is Nothing Then
                        mobjBoilerRoomProject.BaseBoilerroom = New Boilerroom(Me)
                        mobjBoilerRoomProject.ProposedBoilerroom = New Boilerroom(Me)
                    End If
                    newBoiler = New Boiler(strEquipmentName)

                    mobjBoilerRoomProject.BaseBoilerroom.Boilers.Add(newBoiler)
                    ' `UpdateNames` runs right after each add so the room's name lists include the
                    ' new boiler before `BoilerListChanged` and `LoadBoiler` use them.
                    mobjBoilerRoomProject.BaseBoilerroom.UpdateNames()
                    BoilerListChanged(False, "")

                End If
                If structChoice.IsProposed Then
                    If mobjBoilerRoomProject.ProposedBoilerroom Is Nothing Then
                        mobjBoilerRoomProject.BaseBoilerroom = New Boilerroom(Me)
                        mobjBoilerRoomProject.ProposedBoilerroom = New Boilerroom(Me)
                    End If
                    newBoiler = New Boiler(strEquipmentName)
                    ' Applies only to the first proposed boiler when the base room already has
                    ' boilers. For example, with 2 base boilers and 0 proposed ones, this boiler
                    ' becomes the primary boiler with its production delegated to
                    ' `CalculateMainBoilerModifiedProduction`. A second proposed boiler sees a
                    ' count of 1 and is created as an ordinary boiler.
                    If mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Count = 0 And mobjBoilerRoomProject.BaseBoilerroom.Boilers.Count > 0 Then
                        'When the project is upgraded to this version and the first boiler is created.
                        'Assume that this boiler is the main boiler from the base boiler room.
                        newBoiler.IsSpecialCase = True
                        newBoiler.SetSpecialCaseBoilerProduction(AddressOf Me.CalculateMainBoilerModifiedProduction)
                        mobjBoilerRoomProject.PrimaryBoilerName = strEquipmentName
                    End If

                    mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Add(newBoiler)
                    mobjBoilerRoomProject.ProposedBoilerroom.UpdateNames()
                    BoilerListChanged(True, "")

                End If
                ' The new boiler is loaded by name, so the room entries above must already be in
                ' place. The notifications that follow let the tree and other listeners see the
                ' new item.
                LoadBoiler(strEquipmentName, False, True)
                RaiseControllerTreeChanged()
                RaiseNewEquipmentCreated(strEquipmentName)
                ' The heat-recovery streams are refreshed once per side that received the boiler:
                ' False for base and True for proposed, the same flag meaning that
                ' `DeleteCombustionAir` passes on.
                If structChoice.IsBase Then _MainController.UpdateHeatRecoveryStream("", False)
                If structChoice.IsProposed Then _MainController.UpdateHeatRecoveryStream("", True)
                _MainController.SelectNavigationPaneTab(enumModuleType.Boiler)
                ' The boiler-room entry is refreshed in the disabled-equipment view only when
                ' `ContainMoreThanOneBoiler` reports false.
                If Not ContainMoreThanOneBoiler() Then
                    _MainController.RefreshDisabledEquipment(BaseEquipmentType.BOILERROOM)
                End If
            Else
                ' Every non-steam choice arrives here; the content type and the specific heat
                ' values are set from which list entry was chosen.
                Dim newBoiler As WaterHeater_System.WaterHeater = Nothing
                If structChoice.IsBase Then
                    If mobjBoilerRoomProject.BaseBoilerroom Is Nothing Then
                        mobjBoilerRoomProject.BaseBoilerroom = New Boilerroom(Me)
                        mobjBoilerRoomProject.ProposedBoilerroom = New Boilerroom(Me)
                    End If
                    newBoiler = New WaterHeater_System.WaterHeater(strEquipmentName)

                    ' Only the `GetString(1904)` entry gives Water content. Anything else, which
                    ' in practice is the `GetString(1952)` entry, gives Oil content and overrides
                    ' both inlet and outlet Cp with 2.5 kJ/(kg·°C).
                    If structChoice.Choice.Equals(GetString(1904)) Then
                        newBoiler.ContentType = WaterHeater_System.enumWaterHeaterContentType.Water
                    Else
                        newBoiler.ContentType = WaterHeater_System.enumWaterHeaterContentType.Oil
                        newBoiler.FlowCpIn = New Units.SpecificHeat(2.5D, Units.SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                        newBoiler.FlowCpOut = New Units.SpecificHeat(2.5D, Units.SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                    End If
                    ' Water heaters go into the room's WaterHeaters collection, not Boilers, so
                    ' `BoilerListChanged` is not called on this branch.
                    mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters.Add(newBoiler)
                    mobjBoilerRoomProject.BaseBoilerroom.UpdateNames()
                End If
                If structChoice.IsProposed Then
                    If mobjBoilerRoomProject.ProposedBoilerroom Is Nothing Then
                        mobjBoilerRoomProject.BaseBoilerroom = New Boilerroom(Me)
                        mobjBoilerRoomProject.ProposedBoilerroom = New Boilerroom(Me)
                    End If
                    newBoiler = New WaterHeater_System.WaterHeater(strEquipmentName)
                    If structChoice.Choice.Equals(GetString(1904)) Then
                        newBoiler.ContentType = WaterHeater_System.enumWaterHeaterContentType.Water
                    Else
                        newBoiler.ContentType = WaterHeater_System.enumWaterHeaterContentType.Oil
                        newBoiler.FlowCpIn = New Units.SpecificHeat(2.5D, Units.SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                        newBoiler.FlowCpOut = New Units.SpecificHeat(2.5D, Units.SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                    End If
                    mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaters.Add(newBoiler)
                    mobjBoilerRoomProject.ProposedBoilerroom.UpdateNames()
                End If
                ' Loaded with `LoadWaterHeater` rather than `LoadBoiler` because the item lives in
                ' the WaterHeaters collection.
                LoadWaterHeater(strEquipmentName, False, True)
                RaiseControllerTreeChanged()
                RaiseNewEquipmentCreated(strEquipmentName)
                If structChoice.IsBase Then _MainController.UpdateHeatRecoveryStream("", False)
                If structChoice.IsProposed Then _MainController.UpdateHeatRecoveryStream("", True)
                _MainController.SelectNavigationPaneTab(enumModuleType.Boiler)
                If Not ContainMoreThanOneBoiler() Then
                    _MainController.RefreshDisabledEquipment(BaseEquipmentType.BOILERROOM)
                End If
            End If

            ' Returns the accepted name, which is non-empty here because the loop exits only on a
            ' validated name.
            Return strEquipmentName

        End Function
        ''' <summary>
        ''' Behaves the same as the parameterless overload except that the dialog opens with the
        ''' list entry matching EquipmentType preselected.
        ''' </summary>
        Public Function AddNewBoilerOrWaterHeater(EquipmentType As BaseEquipmentType) As String
            Dim strEquipmentName As String = ""
            Dim structChoice As New CustomControl.StructInputChoice
            structChoice.Choice = ""

            'temporary list, what to put
            Dim lstChoices As New List(Of String)
            lstChoices.Add(GetString(STR_STEAM_BOILER))
            lstChoices.Add(GetString(1904))
            lstChoices.Add(GetString(1952))
            Dim StartIndex = 0
            ' For example, HOT_WATER_BOILER gives StartIndex 1 and preselects `GetString(1904)`,
            ' while THERMAL_OIL_BOILER gives 2. Any other type, including a steam boiler, keeps 0.
            If EquipmentType = BaseEquipmentType.HOT_WATER_BOILER Then StartIndex = 1
            If EquipmentType = BaseEquipmentType.THERMAL_OIL_BOILER Then StartIndex = 2

            While strEquipmentName = ""

                'Note, valid character are restricted in CheckValidName()
                structChoice = CustomControl.ChoiceInputBox.GetInputAndCaseType(
                    GetString(STR_DIAL_BOX_NEW_STEAM_BOILER),
                    GetString(STR_DIAL_BOX_NEW_STEAM_BOILER_TITLE),
                    lstChoices,
                    strEquipmentName,
                    StartIndex)
                strEquipmentName = structChoice.Name
                ' Cancelling the dialog returns "" before any room is touched.
                If IsNullOrEmptyString(strEquipmentName) Then Return ""
                If Not _MainController.IsValidName(strEquipmentName, False) Then
                    strEquipmentName = ""
                End If


                If strEquipmentName.Equals("") Then
                    ' Yes retries with an empty name; any other answer returns "".
                    If DialogResult.Yes = MessageBox.Show(
                        GetString(STR_DIAL_BOX_ABORT_NEW_STEAM_BOILER),
                        GetString(STR_INVALID_NAME_OR_ALREADY_USED),
                        MessageBoxButtons.YesNo) Then
                        strEquipmentName = ""
                    Else
                        Return ""
                    End If
                End If
            End While

            ' The preselection only sets the starting entry; the built type still follows the
            ' entry the user finally selected.
            If structChoice.Choice = GetString(STR_STEAM_BOILER) Then
                Dim newBoiler As Boiler_System.IBoiler = Nothing
                If structChoice.IsBase Then
                    If mobjBoilerRoomProject.BaseBoilerroom Is Nothing Then
                        mobjBoilerRoomProject.BaseBoilerroom = New Boilerroom(Me)
                        mobjBoilerRoomProject.ProposedBoilerroom = New Boilerroom(Me)
                    End If
                    newBoiler = New Boiler(strEquipmentName)

                    mobjBoilerRoomProject.BaseBoilerroom.Boilers.Add(newBoiler)
                    mobjBoilerRoomProject.BaseBoilerroom.UpdateNames()
                    BoilerListChanged(False, "")

                End If
                If structChoice.IsProposed Then
                    If mobjBoilerRoomProject.ProposedBoilerroom Is Nothing Then
                        mobjBoilerRoomProject.BaseBoilerroom = New Boilerroom(Me)
                        mobjBoilerRoomProject.ProposedBoilerroom = New Boilerroom(Me)
                    End If
                    newBoiler = New Boiler(strEquipmentName)
                    ' Gives the first proposed boiler the main-boiler production when base boilers
                    ' already exist, as in the parameterless overload.
                    If mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Count = 0 And mobjBoilerRoomProject.BaseBoilerroom.Boilers.Count > 0 Then
                        'When the project is upgraded to this version and the first boiler is created.
                        'Assume that this boiler is the main boiler from the base boiler room.
                        newBoiler.IsSpecialCase = True
                        newBoiler.SetSpecialCaseBoilerProduction(AddressOf Me.CalculateMainBoilerModifiedProduction)
                        mobjBoilerRoomProject.PrimaryBoilerName = strEquipmentName
                    End If

                    mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Add(newBoiler)
                    mobjBoilerRoomProject.ProposedBoilerroom.UpdateNames()
                    BoilerListChanged(True, "")

                End If
                ' The room entries must be added first, because `LoadBoiler` looks the boiler up
                ' by name.
                LoadBoiler(strEquipmentName, False, True)
                RaiseControllerTreeChanged()
                RaiseNewEquipmentCreated(strEquipmentName)
                If structChoice.IsBase Then _MainController.UpdateHeatRecoveryStream("", False)
                If structChoice.IsProposed Then _MainController.UpdateHeatRecoveryStream("", True)
                _MainController.SelectNavigationPaneTab(enumModuleType.Boiler)
                If Not ContainMoreThanOneBoiler() Then
                    _MainController.RefreshDisabledEquipment(BaseEquipmentType.BOILERROOM)
                End If
            Else
                Dim newBoiler As WaterHeater_System.WaterHeater = Nothing
                If structChoice.IsBase Then
                    If mobjBoilerRoomProject.BaseBoilerroom Is Nothing Then
                        mobjBoilerRoomProject.BaseBoilerroom = New Boilerroom(Me)
                        mobjBoilerRoomProject.ProposedBoilerroom = New Boilerroom(Me)
                    End If
                    newBoiler = New WaterHeater_System.WaterHeater(strEquipmentName)

                    ' Water content for the `GetString(1904)` entry; otherwise Oil content with Cp
                    ' set to 2.5 kJ/(kg·°C) at both inlet and outlet.
                    If structChoice.Choice.Equals(GetString(1904)) Then
                        newBoiler.ContentType = WaterHeater_System.enumWaterHeaterContentType.Water
                    Else
                        newBoiler.ContentType = WaterHeater_System.enumWaterHeaterContentType.Oil
                        newBoiler.FlowCpIn = New Units.SpecificHeat(2.5D, Units.SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                        newBoiler.FlowCpOut = New Units.SpecificHeat(2.5D, Units.SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                    End If
                    mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters.Add(newBoiler)
                    mobjBoilerRoomProject.BaseBoilerroom.UpdateNames()
                End If
                If structChoice.IsProposed Then
                    If mobjBoilerRoomProject.ProposedBoilerroom Is Nothing Then
                        mobjBoilerRoomProject.BaseBoilerroom = New Boilerroom(Me)
                        mobjBoilerRoomProject.ProposedBoilerroom = New Boilerroom(Me)
                    End If
                    newBoiler = New WaterHeater_System.WaterHeater(strEquipmentName)
                    If structChoice.Choice.Equals(GetString(1904)) Then
                        newBoiler.ContentType = WaterHeater_System.enumWaterHeaterContentType.Water
                    Else
                        newBoiler.ContentType = WaterHeater_System.enumWaterHeaterContentType.Oil
                        newBoiler.FlowCpIn = New Units.SpecificHeat(2.5D, Units.SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                        newBoiler.FlowCpOut = New Units.SpecificHeat(2.5D, Units.SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                    End If
                    mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaters.Add(newBoiler)
                    mobjBoilerRoomProject.ProposedBoilerroom.UpdateNames()
                End If
                ' After loading, the same notifications and per-side stream refresh run as on the
                ' boiler branch.
                LoadWaterHeater(strEquipmentName, False, True)
                RaiseControllerTreeChanged()
                RaiseNewEquipmentCreated(strEquipmentName)
                If structChoice.IsBase Then _MainController.UpdateHeatRecoveryStream("", False)
                If structChoice.IsProposed Then _MainController.UpdateHeatRecoveryStream("", True)
                _MainController.SelectNavigationPaneTab(enumModuleType.Boiler)
                If Not ContainMoreThanOneBoiler() Then
                    _MainController.RefreshDisabledEquipment(BaseEquipmentType.BOILERROOM)
                End If
            End If

            ' A non-empty, validated name is returned only when creation went through.
            Return strEquipmentName

        End Function

        ''' <summary>
        ''' Removes the named item from the chosen room together with the heat-recovery stream of
        ''' the same name, then redraws the trees.
        ''' </summary>
        Public Sub DeleteCombustionAir(ByVal Name As String, ByVal IsProposed As Boolean)

            ' The equipment is deleted before its stream, and the trees are refreshed last so they
            ' show both removals.
            Me.DeleteEquipment(Name, IsProposed)
            _MainController.DeleteHeatRecoveryStream(Name, IsProposed)
            _MainController.RefreshTrees()

        End Sub

        ''' <summary>
        ''' Add new blowdown to boilerroom from boiler room controller
        ''' </summary>
        Public Function AddNewBlowdown() As CustomControl.StructInput
            ' The name again serves as the loop sentinel and as the dialog's default text.
            Dim strEquipmentName As String = ""
            Dim structChoice As New CustomControl.StructInput
            ' These flags record whether any boiler was given this blowdown, so the cache for that
            ' room is reset only when needed.
            Dim boolBaseChange, boolProposedChange As Boolean
            boolBaseChange = False
            boolProposedChange = False

            While strEquipmentName = ""
                'Note, valid character are restricted in CheckValidName()
                structChoice = CustomControl.InputBox.GetInputAndCaseType(
                    GetString(STR_DIAL_BOX_NEW_BLOWDOWN_HEAT_RECOVERY),
                    GetString(STR_DIAL_BOX_NEW_BLOWDOWN_HEAT_RECOVERY_TITLE),
                    strEquipmentName)
                strEquipmentName = structChoice.Name
                ' Cancel returns Nothing instead of a filled StructInput, so callers must check
                ' for it.
                If IsNullOrEmptyString(strEquipmentName) Then Return Nothing
                If Not _MainController.IsValidName(strEquipmentName, False) Then
                    strEquipmentName = ""
                End If

                If strEquipmentName.Equals("") Then
                    ' Yes repeats the dialog with an empty name; any other answer returns Nothing
                    ' and nothing is created.
                    If DialogResult.Yes = MessageBox.Show(
                        GetString(STR_DIAL_BOX_INVALID_NAME_RETRY),
                        GetString(STR_DIAL_BOX_INVALID_NAME_TITLE),
                        MessageBoxButtons.YesNo) Then
                        strEquipmentName = ""
                    Else
                        Return Nothing
                    End If
                End If
            End While

            ' Reused for both rooms; -1 means the boiler name was not found in the collection.
            Dim iSelectBoiler As Integer = -1

            If structChoice.IsBase Then
                If mobjBoilerRoomProject.BaseBoilerroom Is Nothing Then
                    mobjBoilerRoomProject.BaseBoilerroom = New Boilerroom(Me)
                    mobjBoilerRoomProject.ProposedBoilerroom = New Boilerroom(Me)
                End If
                ' Each selected room gets its own Blowdown instance with zero numeric values,
                ' empty strings and the OtherHeatRecovery flash setting. Its name must already be
                ' added before the loop below assigns it to boilers.
                mobjBoilerRoomProject.BaseBoilerroom.Blowdowns.Add(
                    New Blowdown_System.Blowdown(strEquipmentName, 0, 0, True, "", "",
                    Nothing, "", enumFlashUtilisation.OtherHeatRecovery, True))
                mobjBoilerRoomProject.BaseBoilerroom.UpdateNames()
                ' Every boiler that `NameList` returns under the NoBlowdown filter is pointed at
                ' the new blowdown. If it returns three names, all three get this `BlowdownName`.
                For Each strBoiler As String In mobjBoilerRoomProject.BaseBoilerroom.Boilers.NameList(enumNameFilterType.NoBlowdown)
                    iSelectBoiler = mobjBoilerRoomProject.BaseBoilerroom.Boilers.IndexOf(strBoiler)

                    ' The index is checked before use because `IndexOf` may return -1 for a listed
                    ' name.
                    If iSelectBoiler > -1 Then
                        mobjBoilerRoomProject.BaseBoilerroom.Boilers(iSelectBoiler).BlowdownName = strEquipmentName
                    End If
                    ' The flag is set for each listed name even when the lookup failed, so any
                    ' non-empty list leads to a cache reset.
                    boolBaseChange = True
                Next
            End If
            If structChoice.IsProposed Then
                If mobjBoilerRoomProject.ProposedBoilerroom Is Nothing Then
                    mobjBoilerRoomProject.BaseBoilerroom = New Boilerroom(Me)
                    mobjBoilerRoomProject.ProposedBoilerroom = New Boilerroom(Me)
                End If
                mobjBoilerRoomProject.ProposedBoilerroom.Blowdowns.Add(
                    New Blowdown_System.Blowdown(strEquipmentName, 0, 0, True, "", "",
                    Nothing, "", enumFlashUtilisation.OtherHeatRecovery, True))
                mobjBoilerRoomProject.ProposedBoilerroom.UpdateNames()

                ' Same assignment for the proposed room: listed boilers are linked to the new
                ' blowdown by name.
                For Each strBoiler As String In mobjBoilerRoomProject.ProposedBoilerroom.Boilers.NameList(enumNameFilterType.NoBlowdown)
                    iSelectBoiler = mobjBoilerRoomProject.ProposedBoilerroom.Boilers.IndexOf(strBoiler)
                    If iSelectBoiler > -1 Then
                        mobjBoilerRoomProject.ProposedBoilerroom.Boilers(iSelectBoiler).BlowdownName = strEquipmentName
                    End If
                    boolProposedChange = True
                Next
            End If
            'this is done to prevent automatic dislay of change in blowdown name in boilertree
            If boolBaseChange Then ResetCache(False)
            ' One `ResetCache` call per room whose boilers were relinked; the Boolean selects the
            ' proposed room when True.
            If boolProposedChange Then ResetCache(True)
            ' Loading happens after the boilers are relinked and the caches reset, so the loaded
            ' state already includes the new links.
            LoadBlowdown(strEquipmentName, False, True)
            RaiseControllerTreeChanged()
            RaiseNewEquipmentCreated(strEquipmentName)
            _MainController.SelectNavigationPaneTab(enumModuleType.Boiler)

            ' Returns the dialog result, so the caller gets both the name and the
            ' IsBase/IsProposed choice.
            Return structChoice

        End Function

        ''' <summary>
        ''' Add new flash condenser to boilerroom from boiler room controller
        ''' </summary>
        Public Function AddNewFlashCondenser() As CustomControl.StructInput
            ' Same name loop and room handling as `AddNewBlowdown`, but no boilers are linked and
            ' no cache is reset.
            Dim strEquipmentName As String = ""
            Dim structChoice As New CustomControl.StructInput

            While strEquipmentName = ""
                'Note, valid character are restricted in CheckValidName()
                structChoice = CustomControl.InputBox.GetInputAndCaseType(
                    GetString(STR_DIAL_BOX_NEW_FLASH_RECOVERY),
                    GetString(STR_DIAL_BOX_NEW_FLASH_RECOVERY_TITLE),
                    strEquipmentName)
                strEquipmentName = structChoice.Name
                If IsNullOrEmptyString(strEquipmentName) Then Return Nothing
                If Not _MainController.IsValidName(strEquipmentName, False) Then
                    strEquipmentName = ""
                End If

                ' Checks with `IsNullOrEmptyString` rather than comparing to "". After the earlier
                ' early return this can only be true when the name was cleared as invalid.
                If IsNullOrEmptyString(strEquipmentName) Then
                    If DialogResult.Yes = MessageBox.Show(
                        GetString(STR_DIAL_BOX_INVALID_NAME_RETRY),
                        GetString(STR_DIAL_BOX_INVALID_NAME_TITLE),
                        MessageBoxButtons.YesNo) Then
                        strEquipmentName = ""
                    Else
                        Return Nothing
                    End If
                End If
            End While


            ' Each selected room gets its own FlashCondenser under the same name; both rooms are
            ' created together if missing.
            If structChoice.IsBase Then
                If mobjBoilerRoomProject.BaseBoilerroom Is Nothing Then
                    mobjBoilerRoomProject.BaseBoilerroom = New Boilerroom(Me)
                    mobjBoilerRoomProject.ProposedBoilerroom = New Boilerroom(Me)
                End If
                mobjBoilerRoomProject.BaseBoilerroom.FlashCondensers.Add(
                    New FlashCondenser_System.FlashCondenser(strEquipmentName))
                mobjBoilerRoomProject.BaseBoilerroom.UpdateNames()
            End If
            If structChoice.IsProposed Then
                If mobjBoilerRoomProject.ProposedBoilerroom Is Nothing Then
                    mobjBoilerRoomProject.BaseBoilerroom = New Boilerroom(Me)
                    mobjBoilerRoomProject.ProposedBoilerroom = New Boilerroom(Me)
                End If
                mobjBoilerRoomProject.ProposedBoilerroom.FlashCondensers.Add(
                    New FlashCondenser_System.FlashCondenser(strEquipmentName))
                mobjBoilerRoomProject.ProposedBoilerroom.UpdateNames()
            End If

            ' Both collections are updated before loading, so `LoadFlashCondenser` can find the
            ' item by name.
            LoadFlashCondenser(strEquipmentName, False, True)
            RaiseControllerTreeChanged()
            RaiseNewEquipmentCreated(strEquipmentName)
            _MainController.SelectNavigationPaneTab(enumModuleType.Boiler)


            ' Returns the dialog result, or Nothing if the user cancelled above.
            Return structChoice

        End Function

        ''' <summary>
        ''' Has the standard event-handler signature so it can be attached to a UI event; it calls
        ''' `AddNewDeaerator` with an empty string.
        ''' </summary>
        Private Sub EventAddNewDeaerator(ByVal sender As Object, ByVal e As System.EventArgs)
            AddNewDeaerator("")
        End Sub


    End Class

End Namespace
