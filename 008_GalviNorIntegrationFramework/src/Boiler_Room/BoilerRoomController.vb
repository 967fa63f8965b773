' Runs the boiler-room module of the integration framework: it holds a BoilerroomProject with a
' base and a proposed boiler room, and it opens each piece of equipment as a tabbed document in
' the main controller's docking manager. Open forms are kept in marrForms, keyed by equipment name
' or results-summary title, so a second request brings the existing tab forward instead of
' building a new one. A controller read from a project file is rebuilt by the two-argument
' constructor. That constructor adopts the saved project and unit manager, links each room back to
' this controller, and hooks the primary proposed boiler to CalculateMainBoilerModifiedProduction.
' It then calls LoadAllEquipment, which sends every equipment name through LoadEquipment to the
' loader for its type. ReloadInfo rebuilds both rooms, and the proposed room must come after the
' base, since it may be built from the base.
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Boiler_Room.Diagram_Viewer
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.HeatExchange.Stream.BoilerStreams
Imports GalviNor.Integration.LanguageResources
Imports TD.SandDock
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System

Namespace Boiler_Room

    Partial Public Class BoilerRoomController
        Inherits AUtilityController
        Implements IHRToBoilerTunnel, IDeaeratorFormController, IEconomizerFormController, IBoilerFormController, IWaterheaterFormController, IFlashCondenserFormController

#Region "Variables"

        ''' <summary>
        ''' Hashtable of open forms, keyed by the form's name. Each value is an Equipmentform whose
        ''' Form and boilerform members are read when a tab is reused, closed or disposed.
        ''' Hashtable.Add throws on a duplicate key, so callers remove a stale entry before adding
        ''' again.
        ''' </summary>
        Protected marrForms As Hashtable
        ''' <summary>
        ''' Scenario forms are closed and cleared together with marrForms in CloseAllForms, but
        ''' ResetOpenWindows leaves them untouched.
        ''' </summary>
        Protected marrScenarioForms As Hashtable
        ''' <summary>
        ''' Declared WithEvents so that project events can be handled here. InitializeValues first
        ''' sets it to an empty project, and the two-argument constructor replaces that with the
        ''' saved project.
        ''' </summary>
        Private WithEvents mobjBoilerRoomProject As Boilerroom_System.BoilerroomProject
        ''' <summary>
        ''' Decimal caches, one for the base room and one for the proposed room, are created fresh
        ''' in InitializeValues on every construction.
        ''' </summary>
        Private marrBaseDecimalCache As CachedValue(Of Decimal)
        Private marrProposedDecimalCache As CachedValue(Of Decimal)

        Private marrRefTreeNodes As New List(Of TreeNode)
        Private marrRefMenuItem As New List(Of ToolStripMenuItem)

        ''' <summary>
        ''' The setter only swaps the reference. It does not set mobjController on the rooms or take
        ''' new hash snapshots; the two-argument constructor does that for the project it adopts.
        ''' </summary>
        Public Property Project As BoilerroomProject
            Get
                Return mobjBoilerRoomProject
            End Get
            Set(ByVal value As BoilerroomProject)
                mobjBoilerRoomProject = value
            End Set
        End Property

        Private mboolIsClosing As Boolean = False
        ''' <summary>
        ''' Excluded from XML serialization, so a controller read from a file always starts with
        ''' IsClosing False.
        ''' </summary>
        <XmlIgnore()>
        Public Property IsClosing As Boolean
            Get
                Return mboolIsClosing
            End Get
            Set(ByVal value As Boolean)
                mboolIsClosing = value
            End Set
        End Property

        <XmlIgnore()>
        Public ReadOnly Property GeneralInformations As GeneralInfo.GeneralInformations Implements Boiler_Room.IWaterheaterFormController.GeneralInformations
            Get
                ' Delegates directly to the main controller, with no Nothing check of its own.
                Return _MainController.GeneralInformations
            End Get
        End Property

        Public ReadOnly Property HelpProvider As HelpProvider
            Get
                Return _MainController.HelpProvider
            End Get
        End Property
        ''' <summary>
        ''' While True, LoadDiagram returns at once without building or showing a diagram viewer.
        ''' </summary>
        Private mboolIsLoadingBoiler As Boolean = False
        Private mboolShowingDeaeratorDialog As Boolean = False
        <System.Xml.Serialization.XmlIgnore()> Public DeaeratorDialogForm As frmDeaeratorResults = Nothing
        ''' <summary>
        ''' Holds the last viewer created by LoadDiagram. It is excluded from XML serialization, so
        ''' it is never saved with the project.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> Public DiagramViewerForm As frmDiagramViewer = Nothing

        ''' <summary>
        ''' Snapshots of each room's GetHashCode(False), taken in the two-argument constructor. Each
        ''' stays 0 when its room is absent.
        ''' </summary>
        Private mintBaseBoilerRoomHashCode As Integer = 0
        Private mintProposedBoilerRoomHashCode As Integer = 0

        Private mobjCalculBoilerCache As New CachedValue(Of structBoilerActualResults)()

        ''' <summary>
        ''' Starts True. The flag is only stored and exposed through RaiseTreeChangedOnReload.
        ''' </summary>
        Private boolRaiseTreeChangedOnReload As Boolean = True
        Public Property RaiseTreeChangedOnReload As Boolean
            Get
                Return boolRaiseTreeChangedOnReload
            End Get
            Set(ByVal value As Boolean)
                boolRaiseTreeChangedOnReload = value
            End Set
        End Property

        ''' <summary>
        ''' Looks up the heat-recovery controller through the main controller's indexer, passing
        ''' this type and HeatRecoveryController, and casts the result to IBoilerToHRTunnel. It
        ''' returns Nothing when the module runs without a main controller.
        ''' </summary>
        Public ReadOnly Property HeatRecoveryTunnel As HeatExchange.HeatRecovery.Tunnel.IBoilerToHRTunnel Implements IBoilerFormController.HeatRecoveryTunnel
            Get
                If _MainController Is Nothing Then
                    Return Nothing
                Else
                    Return CType(_MainController(Me.GetType(), GetType(HeatExchange.HeatRecovery.HeatRecoveryController)), HeatExchange.HeatRecovery.Tunnel.IBoilerToHRTunnel)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Shared thresholds of 25 °C and 5 kW. Each is built once and the same instance is
        ''' returned to every caller.
        ''' </summary>
        Public Shared ReadOnly Property BlowdownMinimumTemperature As Temperature = New Temperature(25, Temperature.Unit.Celsius)
        Public Shared ReadOnly Property EconomizerMinimumEnergy As HeatLoad = New HeatLoad(5, HeatLoad.Unit.KiloWatt)

        Private mboolDisposed As Boolean
        ''' <summary>
        ''' A shared 20 °C reference, built once like the thresholds above.
        ''' </summary>
        Public Shared ReadOnly Property REFERENCE_TEMPERATURE_BELOW_DEWPOINT As Temperature = New Temperature(20, Temperature.Unit.Celsius)
        ''' <summary>
        ''' Public Shared fields that are not ReadOnly, so every controller instance uses the same
        ''' property objects, and a reassignment affects all of them.
        ''' </summary>
        Public Shared SteamProp As New AirSteam.SteamProperties
        Public Shared AirProp As New AirSteam.AirProperties
#End Region

#Region "Constructors"

        ''' <summary>
        ''' InitializeValues must run first. The unit manager setup and the event handlers below
        ''' expect the form tables and an empty project to exist.
        ''' </summary>
        ''' <summary>
        ''' For the XML serializer, which reads the controller of a project file into a bare one;
        ''' New(BoilerControllerData, MainController) then builds the working controller from it.
        ''' </summary>
        Public Sub New()
            ' With no main controller, the constructor below leaves mobjDockingManager unset.
            Me.New(CType(Nothing, BaseMainController))
        End Sub

        Public Sub New(ByVal MainModuleController As BaseMainController)
            ' _MainController comes from the base class. The checks below assume MyBase.New has
            ' run first.
            MyBase.New(MainModuleController)

            InitializeValues()
            InitializeUnitManager()

            ' mboolDisposed is reset only after the values and the unit manager are in place.
            mboolDisposed = False

            ' The docking manager is copied only when a main controller exists. AddBoilerResults,
            ' LoadEquipment and ShowDefaultForm all enumerate it.
            If _MainController IsNot Nothing Then
                mobjDockingManager = _MainController.DockingManager
            End If

            AddEventHandlers()
        End Sub

        Private Sub InitializeValues()
            marrForms = New Hashtable
            marrScenarioForms = New Hashtable
            ' A placeholder project built with Nothing arguments, so the later steps have a
            ' project to read even before saved data is adopted.
            mobjBoilerRoomProject = New BoilerroomProject(Nothing, Nothing)
            marrBaseDecimalCache = New CachedValue(Of Decimal)()
            marrProposedDecimalCache = New CachedValue(Of Decimal)()

        End Sub

        ''' <summary>
        ''' The steps run in order: adopt the saved project, swap in the saved unit manager, restore
        ''' the expanded tree nodes, link the rooms back to this controller, hook the primary
        ''' boiler, and only then load every piece of equipment. The loaders rely on the rooms and
        ''' the unit manager already being set.
        ''' </summary>
        Public Sub New(ByVal BoilerControllerData As BoilerRoomController, ByVal MainController As BaseMainController)
            Me.New(MainController)
            If BoilerControllerData IsNot Nothing Then
                mobjBoilerRoomProject = BoilerControllerData.Project
            End If
            ' Unlike the one-argument constructor, this reads DockingManager without a Nothing
            ' check, so this overload needs a main controller.
            mobjDockingManager = _MainController.DockingManager

            ' The unit manager made by Me.New is detached from the main controller before the
            ' saved unit manager takes its place; without saved data it stays.
            If mobjUnitManager IsNot Nothing Then
                mobjUnitManager.MainController = Nothing
            End If
            If BoilerControllerData IsNot Nothing Then mobjUnitManager = BoilerControllerData.UnitManager
            ' Whichever unit manager is now in place, saved or freshly made, must be a
            ' BoilerUnitManager, and it is marked initialized.
            CType(mobjUnitManager, BoilerUnitManager).IsInitialized = True
            ' Default units are set only when the saved data carried no project.
            If Project Is Nothing Then
                UnitUtil.InitializeDefaultUnits()
            End If
            ' The surviving unit manager is attached to the main controller passed in.
            mobjUnitManager.MainController = MainController


            If BoilerControllerData IsNot Nothing Then marrExpandedTreeNodes = BoilerControllerData.ExpandedTreeNodes

            ' mobjController gives each room a route back to this controller. The hash snapshot
            ' records the room's state as loaded.
            If (mobjBoilerRoomProject.BaseBoilerroom IsNot Nothing) Then
                mobjBoilerRoomProject.BaseBoilerroom.mobjController = Me
                mintBaseBoilerRoomHashCode = mobjBoilerRoomProject.BaseBoilerroom.GetHashCode(False)
            End If
            If (mobjBoilerRoomProject.ProposedBoilerroom IsNot Nothing) Then
                mobjBoilerRoomProject.ProposedBoilerroom.mobjController = Me
                mintProposedBoilerRoomHashCode = mobjBoilerRoomProject.ProposedBoilerroom.GetHashCode(False)
            End If

            ' Runs only when a primary boiler name is set and a proposed room exists. The boiler
            ' is looked up by name in the proposed room only. Unlike ReloadInfo, this step sets
            ' the production delegate but does not set IsSpecialCase.
            If (Not UtilModule.IsNullOrEmptyString(mobjBoilerRoomProject.PrimaryBoilerName) And mobjBoilerRoomProject.ProposedBoilerroom IsNot Nothing) Then
                Dim MainBoiler As IBoiler = mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Find(mobjBoilerRoomProject.PrimaryBoilerName)

                If MainBoiler IsNot Nothing Then
                    MainBoiler.SetSpecialCaseBoilerProduction(New IBoiler.SpecialCaseBoilerProduction(AddressOf CalculateMainBoilerModifiedProduction))
                End If
            End If


            ' Runs last, so every loader sees the adopted project, the linked rooms and the hooked
            ' primary boiler.
            LoadAllEquipment()
        End Sub

        Private Sub RenameMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            RenameCurrentForm()
        End Sub

#End Region

        ''' <summary>
        ''' Returns False when the module has no main controller, so it can be called during
        ''' standalone construction.
        ''' </summary>
        Public Function IsTabbedDocumentVisible(ByVal Name As String) As Boolean Implements Boiler_Room.IGenericFormController.IsTabbedDocumentVisible
            If _MainController Is Nothing Then
                Return False
            Else
                Return _MainController.IsTabbedDocumentVisible(Name)
            End If
        End Function


        ''' <summary>
        ''' Opens the summary in the normal way, not beside the current tab.
        ''' </summary>
        Private Sub ShowResultsSummary_Click()
            AddBoilerResults()
        End Sub

        ''' <summary>
        ''' Reuses the summary tab when marrForms has the key and a tab with the same text is still
        ''' docked. Otherwise it builds a new frmBoilerResults fed by new Boilerroom objects made
        ''' from each room, docks it, and stores it in marrForms under the title from
        ''' ResourcesUtil.GetString(1033).
        ''' </summary>
        Public Sub AddBoilerResults(Optional OpenBeside As Boolean = False)

            ' If the key exists but no docked tab carries that text, the loop ends without
            ' returning and a fresh form is built below.
            If marrForms.Contains(ResourcesUtil.GetString(1033)) Then
                For Each Doc As DockControl In mobjDockingManager.GetDockControls
                    If TypeOf Doc Is TabbedDocument Then
                        If CType(Doc, TabbedDocument).Text = ResourcesUtil.GetString(1033) Then
                            Doc.Open()
                            _MainController.CurrentFormIsPrintable = CType(marrForms.Item(ResourcesUtil.GetString(1033)).boilerform, IBoilerForm).IsPrintable
                            Return
                        End If
                    End If
                Next
            End If
            ' When neither room exists there is nothing to summarize, and no tab or marrForms
            ' entry is created.
            If mobjBoilerRoomProject.BaseBoilerroom Is Nothing And mobjBoilerRoomProject.ProposedBoilerroom Is Nothing Then
                Return
            End If
            Dim dlg As New frmBoilerResults(mobjBoilerRoomProject, Me, _MainController)
            dlg.Dock = DockStyle.Fill
            dlg.Text = ResourcesUtil.GetString(1033)
            dlg.Name = ResourcesUtil.GetString(1033)

            dlg.Base = New Boilerroom_System.Boilerroom(mobjBoilerRoomProject.BaseBoilerroom, True)
            dlg.Proposed = New Boilerroom_System.Boilerroom(mobjBoilerRoomProject.ProposedBoilerroom, True)
            AddHandler dlg.GotFocus, AddressOf BoilerResultsController_FormGotFocus

            Dim TabDoc As New TabbedDocument(mobjDockingManager, dlg, ResourcesUtil.GetString(1033))
            TabDoc.Tag = "nodeResultsSummary_Boiler"
            TabDoc.TabImage = BaseMainController.EquipmentTypetoImage(BaseEquipmentType.RESULTS_SUMMARY, enumImageSize._16x16pixel)
            ' OpenBeside opens the tab with WindowOpenMethod.OnScreenSelect; otherwise the tab
            ' opens in the default way.
            If OpenBeside Then
                TabDoc.OpenDocument(WindowOpenMethod.OnScreenSelect)
            Else
                TabDoc.Open()
            End If

            ' The old entry is removed first, because Hashtable.Add would throw on the existing
            ' key.
            If marrForms.Contains(ResourcesUtil.GetString(1033)) Then
                marrForms.Remove(ResourcesUtil.GetString(1033))
            End If

            _MainController.CurrentFormIsPrintable = dlg.IsPrintable
            marrForms.Add(ResourcesUtil.GetString(1033), New Equipmentform(dlg, dlg))
        End Sub
        ''' <summary>
        ''' Builds a new diagram viewer for the given base and proposed boiler, deaerator and
        ''' feedwater objects. It hands the viewer back to the caller through the ByRef parameter
        ''' and also keeps it in DiagramViewerForm. Deaerator changes from the viewer flow to
        ''' DeaeratorChildForm_ObjectUpdated, and ShowDialog blocks until the viewer closes.
        ''' </summary>
        Public Sub LoadDiagram(ByRef diagramViewer As frmDiagramViewer, ByVal Name As String, ByRef boilerFrm As frmBoiler, ByRef baseBoiler As IBoiler, ByRef baseDeaerator As IDeaerator, ByRef BaseFeedwater As FeedwaterStream, ByRef ProposedBoiler As IBoiler, ByRef ProposedDeaerator As IDeaerator, ByRef ProposedFeedwater As FeedwaterStream) Implements IBoilerFormController.LoadDiagram
            If mboolIsLoadingBoiler Then
                Exit Sub
            End If
            diagramViewer = New frmDiagramViewer(Me, boilerFrm, baseBoiler, baseDeaerator, BaseFeedwater, ProposedBoiler, ProposedDeaerator, ProposedFeedwater)
            DiagramViewerForm = diagramViewer
            AddHandler DiagramViewerForm.DeaeratorUpdated, AddressOf DeaeratorChildForm_ObjectUpdated

            SetFormDefaultValues(DiagramViewerForm, Name)
            ' Must follow SetFormDefaultValues, which sets a sizable border that this line
            ' replaces with a fixed dialog border.
            DiagramViewerForm.FormBorderStyle = FormBorderStyle.FixedDialog

            DiagramViewerForm.ShowDialog()
        End Sub
        ''' <summary>
        ''' Closes every form in marrForms, then disposes any form that Close left undisposed. It
        ''' then empties the table and forces a garbage collection. Scenario forms are not touched.
        ''' </summary>
        Public Sub ResetOpenWindows()
            For Each frm As Equipmentform In marrForms.Values
                frm.Form.Close()
                If Not frm.Form.IsDisposed Then
                    frm.Form.Dispose()
                End If
            Next
            marrForms.Clear()
            GC.Collect()
        End Sub
        ''' <summary>
        ''' Loads each type in this order: boiler, deaerator, economizer, blowdown, water heater,
        ''' flash condenser. The base room's types come first, then the proposed room's. Every call
        ''' passes OpenBeside False and open False. Nothing is loaded when BaseRoom is Nothing.
        ''' </summary>
        Public Sub LoadAllEquipment()

            Dim key As String
            If mobjBoilerRoomProject.BaseRoom IsNot Nothing Then
                For Each key In mobjBoilerRoomProject.BaseRoom.GetEquipmentNames(BaseEquipmentType.BOILER)
                    LoadEquipment(key, False, False)
                Next

                For Each key In mobjBoilerRoomProject.BaseRoom.GetEquipmentNames(BaseEquipmentType.DEAERATOR)
                    LoadEquipment(key, False, False)
                Next

                For Each key In mobjBoilerRoomProject.BaseRoom.GetEquipmentNames(BaseEquipmentType.ECONOMIZER)
                    LoadEquipment(key, False, False)
                Next

                For Each key In mobjBoilerRoomProject.BaseRoom.GetEquipmentNames(BaseEquipmentType.BLOWDOWN)
                    LoadEquipment(key, False, False)
                Next

                For Each key In mobjBoilerRoomProject.BaseRoom.GetEquipmentNames(BaseEquipmentType.WATERHEATER)
                    LoadEquipment(key, False, False)
                Next

                For Each key In mobjBoilerRoomProject.BaseRoom.GetEquipmentNames(BaseEquipmentType.FLASHCONDENSER)
                    LoadEquipment(key, False, False)
                Next

                For Each key In mobjBoilerRoomProject.ProposedRoom.GetEquipmentNames(BaseEquipmentType.BOILER)
                    LoadEquipment(key, False, False)
                Next

                For Each key In mobjBoilerRoomProject.ProposedRoom.GetEquipmentNames(BaseEquipmentType.DEAERATOR)
                    LoadEquipment(key, False, False)
                Next

                For Each key In mobjBoilerRoomProject.ProposedRoom.GetEquipmentNames(BaseEquipmentType.ECONOMIZER)
                    LoadEquipment(key, False, False)
                Next

                For Each key In mobjBoilerRoomProject.ProposedRoom.GetEquipmentNames(BaseEquipmentType.BLOWDOWN)
                    LoadEquipment(key, False, False)
                Next

                For Each key In mobjBoilerRoomProject.ProposedRoom.GetEquipmentNames(BaseEquipmentType.WATERHEATER)
                    LoadEquipment(key, False, False)
                Next

                For Each key In mobjBoilerRoomProject.ProposedRoom.GetEquipmentNames(BaseEquipmentType.FLASHCONDENSER)
                    LoadEquipment(key, False, False)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Dispatches one equipment name to the loader for its type. The base room is searched
        ''' first, and the proposed room is searched only when the base room's type lookup matched
        ''' none of the listed cases.
        ''' </summary>
        Public Sub LoadEquipment(ByVal Name As String, Optional OpenBeside As Boolean = False, Optional open As Boolean = True)
            ' The parsed name is used both as the marrForms key and as the tab text compared
            ' below.
            Name = ParseEquipmentName(Name)

            ' An already-open tab is refreshed, opened and reported to the main controller as the
            ' current printable form. If the key exists but no tab matches, loading continues as
            ' for a new form.
            If marrForms.Contains(Name) Then
                For Each Doc As DockControl In mobjDockingManager.GetDockControls
                    If TypeOf Doc Is TabbedDocument Then
                        If CType(Doc, TabbedDocument).Text = Name Then
                            Doc.Refresh()
                            Doc.Open()
                            _MainController.CurrentFormIsPrintable = CType(marrForms.Item(Name).boilerform, IBoilerForm).IsPrintable
                            Exit Sub
                        End If
                    End If
                Next

            End If

            ' Each matched case exits, so a name that resolves in the base room is never also
            ' looked up in the proposed room. The deaerator loader takes no OpenBeside argument.
            If mobjBoilerRoomProject.BaseBoilerroom IsNot Nothing Then
                Select Case mobjBoilerRoomProject.BaseBoilerroom.FindEquipmentType(Name)
                    Case BaseEquipmentType.BOILER
                        LoadBoiler(Name, OpenBeside, open)
                        Exit Sub
                    Case BaseEquipmentType.BLOWDOWN
                        LoadBlowdown(Name, OpenBeside, open)
                        Exit Sub
                    Case BaseEquipmentType.FLASHCONDENSER
                        LoadFlashCondenser(Name, OpenBeside, open)
                        Exit Sub
                    Case BaseEquipmentType.DEAERATOR
                        LoadDeaerator(Name, open)
                        Exit Sub
                    Case BaseEquipmentType.ECONOMIZER
                        LoadEconomizer(Name, OpenBeside, open)
                        Exit Sub
                    Case BaseEquipmentType.WATERHEATER
                        LoadWaterHeater(Name, OpenBeside, open)
                        Exit Sub
                End Select
            End If
            ' A Select Case runs at most one branch, so this block needs no Exit Sub.
            If mobjBoilerRoomProject.ProposedBoilerroom IsNot Nothing Then
                Select Case mobjBoilerRoomProject.ProposedBoilerroom.FindEquipmentType(Name)
                    Case BaseEquipmentType.BOILER
                        LoadBoiler(Name, OpenBeside, open)

                    Case BaseEquipmentType.BLOWDOWN
                        LoadBlowdown(Name, OpenBeside, open)
                    Case BaseEquipmentType.FLASHCONDENSER
                        LoadFlashCondenser(Name, OpenBeside, open)
                    Case BaseEquipmentType.DEAERATOR
                        LoadDeaerator(Name, open)
                    Case BaseEquipmentType.ECONOMIZER
                        LoadEconomizer(Name, OpenBeside, open)
                    Case BaseEquipmentType.WATERHEATER
                        LoadWaterHeater(Name, OpenBeside, open)
                End Select
            End If
        End Sub

        ''' <summary>
        ''' Finds the boiler by name, reads its DeaeratorName, and returns that deaerator's index in
        ''' the same room. For example, a boiler at index 2 naming deaerator "D1", which sits at
        ''' index 0, returns 0. The result is -1 when the boiler is missing; otherwise it is
        ''' whatever Deaerators.IndexOf returns. The chosen room must not be Nothing.
        ''' </summary>
        Private Function GetDeaeratorIndexFromBoilerName(ByVal BoilerName As String, ByVal IsProposed As Boolean) As Integer
            Dim Index As Integer = -1
            Dim DeaeratorName As String = ""

            If IsProposed Then
                Index = mobjBoilerRoomProject.ProposedBoilerroom.Boilers.IndexOf(BoilerName)
                If Index = -1 Then
                    Return -1
                Else
                    DeaeratorName = mobjBoilerRoomProject.ProposedBoilerroom.Boilers(Index).DeaeratorName
                    Return mobjBoilerRoomProject.ProposedBoilerroom.Deaerators.IndexOf(DeaeratorName)
                End If


            Else
                Index = mobjBoilerRoomProject.BaseBoilerroom.Boilers.IndexOf(BoilerName)
                If Index = -1 Then
                    Return -1
                Else
                    DeaeratorName = mobjBoilerRoomProject.BaseBoilerroom.Boilers(Index).DeaeratorName
                    Return mobjBoilerRoomProject.BaseBoilerroom.Deaerators.IndexOf(DeaeratorName)
                End If
            End If

        End Function

        ''' <summary>
        ''' The caption becomes the STR_STEAM_BOILER string followed by " - " and the name. The name
        ''' also becomes the form's Name, and the form is set to sizable and normal window state.
        ''' </summary>
        Private Shared Sub SetFormDefaultValues(ByVal frm As System.Windows.Forms.Form, ByVal Name As String)
            frm.Text = ResourcesUtil.GetString(STR_STEAM_BOILER) & " - " & Name
            frm.Name = Name
            frm.FormBorderStyle = FormBorderStyle.Sizable
            frm.WindowState = FormWindowState.Normal
        End Sub

        ''' <summary>
        ''' Rebuilds both rooms as new Boilerroom objects. With no base and no proposed room, the
        ''' base is a new room named "". With only a proposed room, the base is built from it with
        ''' False. Otherwise the base is rebuilt from itself with True. The base is handled first
        ''' because a missing proposed room is then built from the new base. Each room is then
        ''' checked with ValidateIntegrity.
        ''' </summary>
        Public Sub ReloadInfo()
            If mobjBoilerRoomProject.BaseBoilerroom Is Nothing Then
                If mobjBoilerRoomProject.ProposedBoilerroom Is Nothing Then
                    mobjBoilerRoomProject.BaseBoilerroom = New Boilerroom_System.Boilerroom("", Me)
                Else
                    mobjBoilerRoomProject.BaseBoilerroom = New Boilerroom_System.Boilerroom(mobjBoilerRoomProject.ProposedBoilerroom, False)
                End If
            Else

                mobjBoilerRoomProject.BaseBoilerroom = New Boilerroom_System.Boilerroom(mobjBoilerRoomProject.BaseBoilerroom, True)

            End If
            mobjBoilerRoomProject.BaseBoilerroom.ValidateIntegrity()

            If mobjBoilerRoomProject.ProposedBoilerroom Is Nothing Then
                mobjBoilerRoomProject.ProposedBoilerroom = New Boilerroom_System.Boilerroom(mobjBoilerRoomProject.BaseBoilerroom, True)
            ElseIf mobjBoilerRoomProject.ProposedBoilerroom IsNot Nothing Then
                mobjBoilerRoomProject.ProposedBoilerroom = New Boilerroom_System.Boilerroom(mobjBoilerRoomProject.ProposedBoilerroom, True)
                ' The rebuilt proposed room holds new boiler objects, so the primary boiler is
                ' flagged as a special case again and its production delegate is reattached.
                If Not UtilModule.IsNullOrEmptyString(mobjBoilerRoomProject.PrimaryBoilerName) Then
                    Dim MainBoiler As IBoiler = mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Find(mobjBoilerRoomProject.PrimaryBoilerName)

                    If MainBoiler IsNot Nothing Then
                        MainBoiler.IsSpecialCase = True
                        MainBoiler.SetSpecialCaseBoilerProduction(New IBoiler.SpecialCaseBoilerProduction(AddressOf CalculateMainBoilerModifiedProduction))
                    End If
                End If
            End If

            mobjBoilerRoomProject.ProposedBoilerroom.ValidateIntegrity()
        End Sub


        ''' <summary>
        ''' An open tab of this module is brought forward; otherwise the first equipment by type is shown.
        ''' </summary>
        Public Overrides Sub ShowDefaultForm()
            ' Brings forward the first docked tab whose text ContainEquipment recognizes, and
            ' stops there.
            For Each Doc As DockControl In mobjDockingManager.GetDockControls
                If TypeOf Doc Is TabbedDocument Then
                    If ContainEquipment(Doc.Text) Then
                        Doc.Show()
                        Exit Sub
                    End If
                End If
            Next


            ' Equipment types are tried in this order: boiler, deaerator, blowdown, economizer,
            ' flash condenser, water heater. The first type that has any unit wins.
            If ShowFirstEquipment(BaseEquipmentType.BOILER) Then
                Return
            ElseIf ShowFirstEquipment(BaseEquipmentType.DEAERATOR) Then
                Return
            ElseIf ShowFirstEquipment(BaseEquipmentType.BLOWDOWN) Then
                Return
            ElseIf ShowFirstEquipment(BaseEquipmentType.ECONOMIZER) Then
                Return
            ElseIf ShowFirstEquipment(BaseEquipmentType.FLASHCONDENSER) Then
                Return
            ElseIf ShowFirstEquipment(BaseEquipmentType.WATERHEATER) Then
                Return
            End If
        End Sub

        ''' <summary>
        ''' For the given type, the base room's first unit is opened if there is one; otherwise the
        ''' proposed room's first unit is. For example, with no base boilers and proposed boilers
        ''' "B2" and "B3", BOILER opens "B2" and returns True. It returns False when neither room
        ''' has a unit of that type, or when the type is not listed.
        ''' </summary>
        Private Function ShowFirstEquipment(ByVal EquipementType As BaseEquipmentType) As Boolean
            Select Case EquipementType
                Case BaseEquipmentType.BOILER
                    If mobjBoilerRoomProject.BaseBoilerroom IsNot Nothing Then
                        If mobjBoilerRoomProject.BaseBoilerroom.Boilers.Count > 0 Then
                            LoadEquipment(mobjBoilerRoomProject.BaseBoilerroom.Boilers(0).Name)
                            Return True
                        End If
                    End If

                    If mobjBoilerRoomProject.ProposedBoilerroom IsNot Nothing Then
                        If mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Count > 0 Then
                            LoadEquipment(mobjBoilerRoomProject.ProposedBoilerroom.Boilers(0).Name)
                            Return True
                        End If
                    End If

                Case BaseEquipmentType.DEAERATOR
                    If mobjBoilerRoomProject.BaseBoilerroom IsNot Nothing Then
                        If mobjBoilerRoomProject.BaseBoilerroom.Deaerators.Count > 0 Then
                            LoadEquipment(mobjBoilerRoomProject.BaseBoilerroom.Deaerators(0).Name)
                            Return True
                        End If
                    End If

                    If mobjBoilerRoomProject.ProposedBoilerroom IsNot Nothing Then
                        If mobjBoilerRoomProject.ProposedBoilerroom.Deaerators.Count > 0 Then
                            LoadEquipment(mobjBoilerRoomProject.ProposedBoilerroom.Deaerators(0).Name)
                            Return True
                        End If
                    End If


                Case BaseEquipmentType.BLOWDOWN

                    If mobjBoilerRoomProject.BaseBoilerroom IsNot Nothing Then
                        If mobjBoilerRoomProject.BaseBoilerroom.Blowdowns.Count > 0 Then
                            LoadEquipment(mobjBoilerRoomProject.BaseBoilerroom.Blowdowns(0).Name)
                            Return True
                        End If
                    End If

                    If mobjBoilerRoomProject.ProposedBoilerroom IsNot Nothing Then
                        If mobjBoilerRoomProject.ProposedBoilerroom.Blowdowns.Count > 0 Then
                            LoadEquipment(mobjBoilerRoomProject.ProposedBoilerroom.Blowdowns(0).Name)
                            Return True
                        End If
                    End If


                Case BaseEquipmentType.ECONOMIZER
                    If mobjBoilerRoomProject.BaseBoilerroom IsNot Nothing Then
                        If mobjBoilerRoomProject.BaseBoilerroom.Economizers.Count > 0 Then
                            LoadEquipment(mobjBoilerRoomProject.BaseBoilerroom.Economizers(0).Name)
                            Return True
                        End If
                    End If

                    If mobjBoilerRoomProject.ProposedBoilerroom IsNot Nothing Then
                        If mobjBoilerRoomProject.ProposedBoilerroom.Economizers.Count > 0 Then
                            LoadEquipment(mobjBoilerRoomProject.ProposedBoilerroom.Economizers(0).Name)
                            Return True
                        End If
                    End If

                Case BaseEquipmentType.FLASHCONDENSER
                    If mobjBoilerRoomProject.BaseBoilerroom IsNot Nothing Then
                        If mobjBoilerRoomProject.BaseBoilerroom.FlashCondensers.Count > 0 Then
                            LoadEquipment(mobjBoilerRoomProject.BaseBoilerroom.FlashCondensers(0).Name)
                            Return True
                        End If
                    End If

                    If mobjBoilerRoomProject.ProposedBoilerroom IsNot Nothing Then
                        If mobjBoilerRoomProject.ProposedBoilerroom.FlashCondensers.Count > 0 Then
                            LoadEquipment(mobjBoilerRoomProject.ProposedBoilerroom.FlashCondensers(0).Name)
                            Return True
                        End If
                    End If

                Case BaseEquipmentType.WATERHEATER
                    If mobjBoilerRoomProject.BaseBoilerroom IsNot Nothing Then
                        If mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters.Count > 0 Then
                            LoadEquipment(mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters(0).Name)
                            Return True
                        End If
                    End If

                    If mobjBoilerRoomProject.ProposedBoilerroom IsNot Nothing Then
                        If mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaters.Count > 0 Then
                            LoadEquipment(mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaters(0).Name)
                            Return True
                        End If
                    End If

            End Select

            Return False
        End Function

        ''' <summary>
        ''' Closes the forms in both tables without disposing them, then empties both tables.
        ''' </summary>
        Public Sub CloseAllForms()
            If marrForms IsNot Nothing Then
                For Each frm As Equipmentform In marrForms.Values
                    frm.Form.Close()
                Next
                marrForms.Clear()
                ' Dropping the base room means a later ReloadInfo rebuilds the base from the
                ' proposed room, or as an empty room if the proposed room is also Nothing.
                mobjBoilerRoomProject.BaseBoilerroom = Nothing
            End If

            If marrScenarioForms IsNot Nothing Then
                For Each frm As Equipmentform In marrScenarioForms.Values
                    frm.Form.Close()
                Next
                marrScenarioForms.Clear()
            End If
        End Sub
    End Class
End Namespace
