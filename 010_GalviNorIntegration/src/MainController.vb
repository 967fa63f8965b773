' Drives the main window's start-up and holds the application-wide state that the module
' controllers share. The constructor sets the interface and unit language from saved settings
' before any window exists. ShowMain then shows a splash screen, builds the MDI form and docking
' wrapper, and creates three module controllers and the general information up front. It goes on
' to build menus, toolbars, docking and navigation, optionally loads the default file, and blocks
' in ShowDialog until the user closes the window. The remaining module controllers are created on
' first access, through their properties or through GetInterControllerTunnel. Members that read
' mfrmMain or mobjSandDockWrapper only work after ShowMain has created them.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.ThermalEquipment
Imports GalviNor.Integration.Framework.Refrigeration
Imports GalviNor.Integration.Framework.Compression
Imports GalviNor.Integration.Framework.Boiler_Room
Imports GalviNor.Integration.Framework.FileVersion
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery
Imports GalviNor.Integration.Framework.HeatExchange.PinchI
Imports GalviNor.Integration.Framework.Libraries_Common
Imports GalviNor.Integration.Framework.GeneralInfo
Imports GalviNor.Integration.Framework.HeatExchange.PinchII
Imports GalviNor.Integration.Framework.ToolsOptions
Imports GalviNor.Integration.LanguageResources
Imports SandDock
Imports TD.SandBar
Imports TD.SandDock
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Xml.Serialization


Partial Public Class MainController
    Inherits GalviNor.Integration.Framework.BaseFramework.BaseMainController
    Implements IDisposable

#Region " Members "

    Private _IsRestartProcessActivated As Boolean = False

    Private _IsRestarting As Boolean = False

    ''' <summary>
    ''' The language the session started with, captured once in the constructor from My.Settings.
    ''' Unlike Language, it does not follow later changes to the saved setting, so the two can be
    ''' compared.
    ''' </summary>
    Private _InitialLanguageSelected As LanguageSelection

    ''' <summary>
    ''' time in milliseconds
    ''' </summary>
    Const SPLASH_SCREEN_DELAY As Integer = 3000

    Private mboolDisposed As Boolean = False
    Private mboolIsPrintable As Boolean = False

    ''' <summary>
    ''' Main MDI form. It is Nothing until ShowMain creates it, and MainForm, DockingManager,
    ''' HelpProvider and SaveUserSettings all depend on it.
    ''' </summary>
    Private mfrmMain As frmMainMDI
    Private mfrmErrorLog As frmErrorLog
    Private mCurrentFocusForm As Form

    Private mstrVerticalMenuSelectedItemName As String = ""

    ''' <summary>
    ''' Backing fields for the controller properties below. Each getter creates its controller on
    ''' first read if the field is still Nothing, and the setters replace the instance outright.
    ''' </summary>
    Private mobjBoilerController As BoilerRoomController
    Private mobjThermalEquipmentController As ThermalEquipmentController
    Private mobjRefrigerationController As RefrigerationController
    Private mobjCompressionController As CompressionController
    Private mobjProcessStreamController As Framework.ProcessStreamController
    Private mobjHeatRecoveryController As HeatRecoveryController
    Private mobjPinchIIController As PinchIIController
    Private mobjModuleGlobalController As AnalyseGlobaleController
    Private mobjToolsOptionsController As IToolsOptionsController


    ''' <summary>
    ''' Backing field of DefaultFilename; it starts as an empty path.
    ''' </summary>
    Private mstrDefaultFilePath As String = ""

    Private mobjGeneralInformations As GeneralInformations
    ''' <summary>
    ''' Created in ShowMain right after the main form, from that form's docking manager.
    ''' ChangeSelectedTab, DockingManager and ShowStartPage all go through it.
    ''' </summary>
    Private mobjSandDockWrapper As SandDockWrapper

    Private mobjInsertMenuItem As MenuButtonItem

    Private mboolIsDeserializing As Boolean = False

    Private mobjMenuComponentsItem As ToolStripMenuItem

    Private mobjMenuErrorListItem As MenuButtonItem


    Private mobjMenuStandardItem As MenuButtonItem
    Private mobjMenuThermalEquipmentItem As MenuButtonItem
    Private mobjMenuBoilerItem As MenuButtonItem
    Private mobjMenuRefrigerationItem As MenuButtonItem
    Private mobjMenuCompressedAirItem As MenuButtonItem

    Private mobjExpandedNodeList As New List(Of String)

    Private mboolIsInitializingMenu As Boolean = False
    Private mboolIsRefreshingVisibility As Boolean = False

    ''' <summary>
    ''' Per-module menu button lists, created empty with the controller so they can be appended to
    ''' without null checks.
    ''' </summary>
    Private marrBoilerToolStripMenuItem As New List(Of MenuButtonItem)
    Private marrRefrigerationToolStripMenuItem As New List(Of MenuButtonItem)
    Private marrCompressedAirToolStripMenuItem As New List(Of MenuButtonItem)
    ''' <summary>
    ''' Backing field of OpenDefaultFilename. ShowMain reads it once, so it must be True before
    ''' ShowMain runs for Deserialize to happen during start-up.
    ''' </summary>
    Private mboolOpenDefaultFilename As Boolean = False

    ''' <summary>
    ''' Starts from the assembly version as Version.ToString() formats it, which has four
    ''' dot-separated parts; the VersionNumber setter can replace it.
    ''' </summary>
    Private mstrVersionNumber As String = My.Application.Info.Version.ToString()
    'There is some error reading a file from a different location
    Private mstrCommandLineArguments As String = ""

    ''' <summary>
    ''' Filled once at the end of ShowMain from GetApplicationHashCode, after any default file has
    ''' been loaded, so it records the application as start-up left it.
    ''' </summary>
    Private mintApplicationHashCode As Integer = 0

    ''' <summary>
    ''' Created in ShowMain and given a configuration path built from the user application-data
    ''' folder, a backslash and the product name.
    ''' </summary>
    Private mobjVisibilityManager As VisibilityManager

    Private menumColorTheme As GalviNor.Util.Form.ColorThemeType = GalviNor.Util.Form.ColorThemeType.Auto
    Private marrOpenTabs As List(Of String) = New List(Of String)

    Private mboolAdmin As Boolean = True

    Private mboolDebugTrace As Boolean = False

    ''' <summary>
    ''' Reset to False in ShowMain after the optional default file load, so work done during
    ''' start-up does not leave it set.
    ''' </summary>
    Private mboolIsHxToolAltered As Boolean = False

    Public expirationYear As Integer = 2026
    Public expirationMonth As Integer = 12

    Const NUMBER_OF_MODULE As Integer = 8

    'keep if changer for other language

    'Ribbon Toolbar index
    Const TOOLBAR_CONFIG_FILENAME As String = "ToolBarConfig.xml"
    Const DOCKING_CONFIG_FILENAME As String = "DockingConfig.xml"

    ''' <summary>
    ''' Declared with Dim rather than Const, so these toolbar indexes are ordinary instance fields
    ''' rather than compile-time constants.
    ''' </summary>
    Dim MODULE_TOOLBAR_BOILER_INDEX As Integer = 1
    Dim MODULE_TOOLBAR_REFRIGERATION_INDEX As Integer = 2
    Dim MODULE_TOOLBAR_COMPRESSEDAIR_INDEX As Integer = 3
    Dim MODULE_TOOLBAR_PLANT_INFORMATIONS_INDEX As Integer = 4
    Dim MODULE_TOOLBAR_ANALYSE_GLOBALE As Integer = 5

    'Ribbon Toolbar Panel ID
    Const STR_FILE_READING_ERROR As Integer = 597
    ''' <summary>
    ''' Integer IDs of localized strings, looked up through ResourcesUtil.GetString as ShowStartPage
    ''' does with STR_START_PAGE. Changing a value changes which text appears.
    ''' </summary>
    Const STR_ERROR_LIST As Integer = 133
    Const STR_MENU_SAVING_DOTS As Integer = 502
    Const STR_MENU_FILE As Integer = 504
    Const STR_MENU_NEW As Integer = 505
    Const STR_MENU_OPEN As Integer = 506
    Const STR_MENU_RECENT_FILES As Integer = 30051
    Const STR_MENU_SAVE As Integer = 507
    Const STR_SAVE_AS As Integer = 508
    Const STR_IMPORT As Integer = 509
    Const STR_HEAT_EXCHANGERS_DOTS As Integer = 510
    Const STR_UNMATCHED_STREAMS_DOTS As Integer = 511
    Const STR_MENU_PRINT As Integer = 512
    Const STR_PRINT_PREVIEW_SHORTCUT As Integer = 513
    Const STR_SET_FILE_ASSOCIATION As Integer = 514
    Const STR_EXIT As Integer = 515
    Const STR_MENU_VIEW As Integer = 516
    Const STR_MENU_CASE As Integer = 517
    Const STR_MENU_ERROR_LIST As Integer = 518
    Const STR_TOOLBARS As Integer = 519
    Const STR_STANDARD As Integer = 520
    Const STR_CURRENT_MODULE As Integer = 521
    Const STR_MODULES As Integer = 522
    Const STR_BOILER As Integer = 523
    Const STR_BOILERS As Integer = 606
    Const STR_MENU_TOOLS As Integer = 526
    Const STR_MENU_PLANT_INFORMATION_DOTS As Integer = 527
    Const STR_PROCESS_HEATING_COOLING As Integer = 528
    Const STR_EXTRACT_DATA_FROM_UTILITY_SYSTEMS As Integer = 529
    Const STR_UNIT As Integer = 530
    Const STR_MENU_SI As Integer = 531
    Const STR_MENU_IMPERIAL As Integer = 532
    Const STR_LANGUAGE As Integer = 533
    Const STR_MENU_ENGLISH As Integer = 534
    Const STR_MENU_FRENCH As Integer = 535
    Const STR_OPTIONS_DOTS As Integer = 536
    Const STR_MENU_WINDOW As Integer = 537
    Const STR_MENU_CASCADE As Integer = 538
    Const STR_MENU_TILE_VERTICAL As Integer = 539
    Const STR_MENU_TILE_HORIZONTAL As Integer = 540
    Const STR_MENU_CLOSE_ALL As Integer = 541
    Const STR_MENU_HELP As Integer = 542
    Const STR_MENU_HOW_DO_I As Integer = 543
    Const STR_MENU_SEARCH As Integer = 544
    Const STR_MENU_CONTENT As Integer = 545
    Const STR_MENU_INDEX As Integer = 546
    Const STR_MENU_ABOUT As Integer = 547
    Const STR_MESSBOX_COPY_PROJECT_BASE_CASE_TO_PROPOSE_CASE As Integer = 549
    Const STR_MESSBOX_COPY_PROJECT_BASE_CASE_TO_PROPOSE_CASE_TITLE As Integer = 550
    Const STR_MESSBOX_COPY_PROJECT_PROPOSE_CASE_TO_BASE_CASE As Integer = 551
    Const STR_MESSBOX_COPY_PROJECT_PROPOSE_CASE_TO_BASE_CASE_TITLE As Integer = 552
    Const STR_STATUS As Integer = 553
    Const STR_MESSBOX_FEATURE_NOT_AVAILABLE As Integer = 554
    Const STR_MESSBOX_FEATURE_NOT_AVAILABLE_TITLE As Integer = 555
    Const STR_DELETE As Integer = 557
    Const STR_BASE_TO_PROPOSE As Integer = 559
    Const STR_PROPOSE_TO_BASE As Integer = 560
    Const STR_PLANT_INFORMATION_DOTS As Integer = 561
    Const STR_OPEN_DOTS As Integer = 562
    Const STR_RENAME As Integer = 563
    Const STR_BLOWDOWN As Integer = 564
    Const STR_FEEDWATER As Integer = 565
    Const STR_HELP As Integer = 566
    Const STR_EXPLORER As Integer = 567
    Const STR_NAVIGATION_PANE As Integer = 30008
    Const STR_SAVE_CHANGE_TO_PROJECT = 568
    Const STR_SAVE_CHANGE_TO_FILE = 569
    Const STR_MENU_COMPRESSED_AIR As Integer = 570
    Const STR_MENU_REFRIGERATION As Integer = 571
    Const STR_GENERATE_REPORT As Integer = 574
    Const STR_DO_YOU_WANT_TO_CONTINUE As Integer = 580
    Const STR_INTEGRATION_HELP As Integer = 593
    Const STR_OPEN As Integer = 594
    Const STR_SAVE As Integer = 595
    Const STR_ERROR_READING_FILE As Integer = 600
    Const STR_ERROR_WRITING_FILE As Integer = 601
    Const STR_ERROR_FILE_READONLY As Integer = 602
    Const STR_ERROR_FILE_READONLY_TITLE As Integer = 603
    Const STR_PUT_BACK_READ_ONLY As Integer = 604
    Const STR_READ_ONLY As Integer = 605
    Const STR_RESTART_NOW As Integer = 613
    Const STR_NEW As Integer = 3304
    ''' <summary>
    ''' Written in hexadecimal but used the same way as the decimal IDs around it; only the integer
    ''' value matters.
    ''' </summary>
    Const STR_BASE_SMALL As Integer = &H384
    Const STR_PROPOSED_SMALL As Integer = &H385
    Const STR_MENU_BOILER As Integer = 606
    Const STR_UTILITY_HEAT_RECOVERY As Integer = 5009

    Const STR_START_PAGE As Integer = 30050

    Private Const STR_HXTOOL_TITLE_ERROR As Integer = 609
    Private Const STR_HXTOOL_NOT_INSTALLED_ERROR As Integer = 610
    Private Const STR_HXTOOL_ALREADY_RUNNING_ERROR As Integer = 611

    Private Const STR_AS_NEW_EQUIPMENT As Integer = 612

    ''' <summary>
    ''' Standard Win32 message bounds: 512 to 525 is the mouse message range and 256 to 264 the
    ''' keyboard range, given as the min/max filter pair PeekMessage takes.
    ''' </summary>
    Private Const WM_MOUSEFIRST As UInteger = 512
    Private Const WM_MOUSELAST As UInteger = 525
    Private Const WM_KEYFIRST As UInteger = 256
    Private Const WM_KEYLAST As UInteger = 264
    ''' <summary>
    ''' PM_REMOVE makes PeekMessage take a matched message off the queue instead of only inspecting
    ''' it.
    ''' </summary>
    Private Const PM_REMOVE As Integer = 1

    Private mboolIsSelectingNavigationPaneTab As Boolean = False

    Private mDefaultUnitTemperature As GalviNor.Units.Temperature
    Private mDefaultUnitDeltaTemperature As GalviNor.Units.DeltaTemperature
    Private mDefaultUnitPressure As GalviNor.Units.Pressure
    Private mDefaultUnitPressureDrop As GalviNor.Units.PressureDrop
    Private mDefaultUnitSurface As GalviNor.Units.Surface
    Private mDefaultUnitSurfaceCost As GalviNor.Units.SurfaceCost
    Private mDefaultUnitDensity As GalviNor.Units.Density
    Private mDefaultUnitElectricPower As GalviNor.Units.ElectricPower
    Private mDefaultUnitEnergyCost As GalviNor.Units.EnergyCost
    Private mDefaultUnitCoolingLoad As GalviNor.Units.CoolingLoad
    Private mDefaultUnitMass As GalviNor.Units.Mass
    Private mDefaultUnitMassFlow As GalviNor.Units.MassFlow
    Private mDefaultUnitMolecularWeight As GalviNor.Units.MolecularWeight
    Private mDefaultUnitHeatLoad As GalviNor.Units.HeatLoad
    Private mDefaultHeatTransferCoefficient As GalviNor.Units.HeatTransferCoefficient
    Private mDefaultUnitHeatCapacityFlowRate As GalviNor.Units.HeatCapacityFlowRate
    Private mDefaultUnitHeatLoadPerMass As GalviNor.Units.HeatLoadPerMass
    Private mDefaultUnitSpecificHeat As GalviNor.Units.SpecificHeat
    Private mDefaultUnitSpecificConsumptionCompressedAir As GalviNor.Units.SpecificConsumptionCompressedAir
    Private mDefaultUnitSteamProduction As GalviNor.Units.SteamProduction
    Private mDefaultUnitSpecificConsumptionRefrigeration As GalviNor.Units.SpecificConsumptionRefrigeration
    Private mDefaultUnitVolumeFlowLiquid As GalviNor.Units.VolumeFlowLiquid
    Private mDefaultUnitVolumeFlowGas As GalviNor.Units.VolumeFlowGas
    Private mDefaultUnitMassCost As GalviNor.Units.MassCost
    Private mDefaultUnitLatentHeat As GalviNor.Units.LatentHeat
    Private mDefaultUnitLength As GalviNor.Units.Length
    Private mDefaultUnitMassCostTime As GalviNor.Units.MassCostTime
    Private mDefaultUnitFuelConsumption As GalviNor.Units.FuelConsumption
    Private mDefaultUnitHumidity As AirSteam.Units.Humidity
    Private mDefaultUnitDryWet As GalviNor.Units.DryWet

    ''' <summary>
    ''' Win32 PeekMessage fills lpMsg with the first queued message whose ID lies between
    ''' wMsgFilterMin and wMsgFilterMax and returns False when there is none. An hWnd of IntPtr.Zero
    ''' covers every window of the calling thread. Called with PM_REMOVE and the mouse or key ranges
    ''' above, it can drain pending input.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="PeekMessage", CharSet:=CharSet.Auto, SetLastError:=True)>
    Private Shared Function PeekMessage(ByRef lpMsg As NativeMessage, ByVal hWnd As IntPtr, ByVal wMsgFilterMin As UInteger, ByVal wMsgFilterMax As UInteger, ByVal flags As UInteger) As Boolean
    End Function
#End Region


#Region " Property "

    ''' <summary>
    ''' Interface to get access to form of type MainMDI
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property MainForm() As Form
        Get
            ' Nothing until ShowMain has built the form.
            Return mfrmMain
        End Get
    End Property

    <XmlIgnore()> _
    Public Overrides ReadOnly Property DockingManager() As SandDockManager
        Get
            ' Tests the form rather than the wrapper. ShowMain creates the wrapper on the line
            ' after the form, so outside that step the two are set together.
            If (mfrmMain Is Nothing) Then
                Return Nothing
            Else
                Return mobjSandDockWrapper.DockingManager
            End If
        End Get
    End Property

    ''' <summary>
    ''' GalviNor.Integration Version format X.Y.ZZZZ
    ''' X represent physically divided version 
    ''' Y represent a major change based on a committee who may approve it or not
    ''' ZZZZ represent on error resolve verion linked to Team System number
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property VersionNumber() As String
        Get
            Return mstrVersionNumber
        End Get
        Set(ByVal Value As String)
            mstrVersionNumber = Value
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore keeps XmlSerializer from writing or reading this property, so restart state stays
    ''' with the running session. Public read/write properties without the attribute, such as
    ''' VersionNumber and DefaultFilename, are included.
    ''' </summary>
    <XmlIgnore()> Property IsRestartProcessActivated() As Boolean 'Used to show the restart process is triggered 

        Get
            Return _IsRestartProcessActivated
        End Get
        Set(ByVal value As Boolean)
            _IsRestartProcessActivated = value
        End Set
    End Property

    <XmlIgnore()> Property IsRestarting() As Boolean 'Used to show the restart process is triggered 

        Get
            Return _IsRestarting
        End Get
        Set(ByVal value As Boolean)
            _IsRestarting = value
        End Set
    End Property

    <XmlIgnore()> Property InitialLanguageSelected() As LanguageSelection

        Get
            Return _InitialLanguageSelected
        End Get
        Set(ByVal value As LanguageSelection)
            _InitialLanguageSelected = value
        End Set
    End Property

    Public Overrides Property BoilerController() As BoilerRoomController
        Get
            ' Lazy creation: the first read builds the controller. The progress call sits outside
            ' the If, so every read, not just the first, reports another 12.5 to the loading bar.
            If (mobjBoilerController Is Nothing) Then InitializeBoilerController()
            UpdateLoadingProgressBar(12.5)
            Return mobjBoilerController
        End Get
        Set(ByVal Value As BoilerRoomController)
            mobjBoilerController = Value
        End Set
    End Property

    Public Overrides Property CompressionController() As CompressionController
        Get
            ' Same lazy pattern as BoilerController; each read again reports 12.5 to the loading
            ' bar. ShowMain also creates this one up front.
            If (mobjCompressionController Is Nothing) Then InitializeCompressedAirController()
            UpdateLoadingProgressBar(12.5)
            Return mobjCompressionController
        End Get
        Set(ByVal Value As CompressionController)
            mobjCompressionController = Value
        End Set
    End Property

    Public Overrides Property GeneralInformations() As GeneralInformations
        Get
            ' Unlike most controller getters, this one reports no loading progress; ShowMain
            ' creates the object up front as well.
            If (mobjGeneralInformations Is Nothing) Then
                InitializeGeneralInformations()
            End If
            Return mobjGeneralInformations
        End Get
        Set(ByVal Value As GeneralInformations)
            mobjGeneralInformations = Value
        End Set
    End Property

    Public Overrides Property HeatRecoveryController() As HeatRecoveryController
        Get
            If (mobjHeatRecoveryController Is Nothing) Then InitializeHeatRecoveryController()
            UpdateLoadingProgressBar(12.5)
            Return mobjHeatRecoveryController
        End Get
        Set(ByVal Value As HeatRecoveryController)
            mobjHeatRecoveryController = Value
        End Set
    End Property

    Public Overrides Property ModuleGlobalController() As AnalyseGlobaleController
        Get
            ' Created lazily like the others, but without a loading-bar step.
            If (mobjModuleGlobalController Is Nothing) Then InitializeModuleGlobalController()
            Return mobjModuleGlobalController
        End Get
        Set(ByVal Value As AnalyseGlobaleController)
            mobjModuleGlobalController = Value
        End Set
    End Property


    Public Overrides Property PinchIIController() As PinchIIController
        Get
            ' Only created here or through the tunnel; ShowMain never builds it up front.
            If (mobjPinchIIController Is Nothing) Then InitializePinchIIController()
            UpdateLoadingProgressBar(12.5)
            Return mobjPinchIIController
        End Get
        Set(ByVal Value As PinchIIController)
            mobjPinchIIController = Value
        End Set
    End Property

    Public Overrides Property ProcessStreamController() As Framework.ProcessStreamController
        Get
            ' Only created on first read; each read still reports 12.5 to the loading bar.
            If (mobjProcessStreamController Is Nothing) Then InitializeProcessStreamController()
            UpdateLoadingProgressBar(12.5)
            Return mobjProcessStreamController
        End Get
        Set(ByVal Value As Framework.ProcessStreamController)
            mobjProcessStreamController = Value
        End Set
    End Property

    Public Overrides Property RefrigerationController() As RefrigerationController
        Get
            If (mobjRefrigerationController Is Nothing) Then InitializeRefrigerationController()
            UpdateLoadingProgressBar(12.5)
            Return mobjRefrigerationController
        End Get
        Set(ByVal Value As RefrigerationController)
            mobjRefrigerationController = Value
        End Set
    End Property

    Public Overrides Property ThermalEquipmentController() As ThermalEquipmentController
        Get
            ' Also created by GetInterControllerTunnel when heat recovery asks for it. That path
            ' skips the loading-bar step taken here.
            If (mobjThermalEquipmentController Is Nothing) Then InitializeThermalEquipmentController()
            UpdateLoadingProgressBar(12.5)
            Return mobjThermalEquipmentController
        End Get
        Set(ByVal Value As ThermalEquipmentController)
            mobjThermalEquipmentController = Value
        End Set
    End Property

    Public Property DefaultFilename() As String
        Get
            Return mstrDefaultFilePath
        End Get
        Set(ByVal Value As String)
            mstrDefaultFilePath = Value
        End Set
    End Property

    Public Property OpenDefaultFilename() As Boolean
        Get
            Return mboolOpenDefaultFilename
        End Get
        Set(value As Boolean)
            mboolOpenDefaultFilename = value
        End Set
    End Property

    'There is some error reading a file from a different location
    ''' <summary>
    ''' Gets or sets the stored command line arguments when running the program from the command line.
    ''' </summary>
    <XmlIgnore()> Public Property CommandLineArguments() As String
        Get
            Return mstrCommandLineArguments
        End Get
        Set(ByVal Value As String)
            mstrCommandLineArguments = Value
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore applies because this property has no field: the getter reads
    ''' My.Settings.DefaultLanguage on every call.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides Property Language() As LanguageResources.LanguageSelection
        Get
            ' Return selected language using My.Settings
            Return CType(My.Settings.DefaultLanguage, LanguageSelection)
        End Get
        Set(value As LanguageSelection)
            ' Persist selected language into My.Settings
            My.Settings.DefaultLanguage = CType(value, Integer)
            ' Saving at once makes the new language survive to the next start, while
            ' InitialLanguageSelected keeps this session's starting language.
            My.Settings.Save()
        End Set
    End Property

    Public Overrides Property Admin() As Boolean
        Get
            Return mboolAdmin
        End Get
        Set(ByVal value As Boolean)
            mboolAdmin = value
        End Set
    End Property

    Public Overrides Property DebugTrace() As Boolean
        Get
            Return mboolDebugTrace
        End Get
        Set(ByVal value As Boolean)
            mboolDebugTrace = value
        End Set
    End Property

    Public Overrides ReadOnly Property HelpProvider() As HelpProvider
        Get
            ' Dereferences the main form directly, so this throws NullReferenceException if read
            ' before ShowMain creates the form.
            Return mfrmMain.HelpProvider
        End Get
    End Property

    Public Overrides Property CurrentFormIsPrintable() As Boolean
        Get
            Return mboolIsPrintable
        End Get
        Set(ByVal Value As Boolean)
            ' Only a real change triggers InitializeMenuBar. Setting the same value again leaves
            ' the menu bar untouched.
            If (mboolIsPrintable <> Value) Then
                mboolIsPrintable = Value
                InitializeMenuBar()
            End If
        End Set
    End Property

    Public Overrides Property ColorTheme() As GalviNor.Util.Form.ColorThemeType
        Get
            Return menumColorTheme
        End Get
        Set(ByVal value As GalviNor.Util.Form.ColorThemeType)
            menumColorTheme = value
        End Set
    End Property

    Public Property OpenTabs() As List(Of String)
        Get
            ' Returns the field itself rather than a copy, so callers that change the list change
            ' this controller's list.
            Return marrOpenTabs
        End Get
        Set(ByVal value As List(Of String))
            marrOpenTabs = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the inter controller tunnel
    ''' between two controllers
    ''' </summary>
    ''' <param name="From">Emitter</param>
    ''' <param name="To">Receiver</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Default Overrides ReadOnly Property GetInterControllerTunnel(ByVal From As Type, ByVal [To] As Type) As Framework.BaseFramework.Controller.IInterControllerTunnel
        Get
            ' Only four directed pairs are wired: heat recovery to boiler room or thermal
            ' equipment, and boiler room or thermal equipment back to heat recovery. Equals
            ' compares exact types, so a subclass matches nothing. For example,
            ' From=BoilerRoomController and To=HeatRecoveryController fails the first two tests on
            ' From and matches the third, which creates heat recovery if needed and returns it.
            If From.Equals(GetType(HeatRecoveryController)) And [To].Equals(GetType(BoilerRoomController)) Then
                If (mobjBoilerController Is Nothing) Then InitializeBoilerController()
                Return mobjBoilerController
            ElseIf From.Equals(GetType(HeatRecoveryController)) And [To].Equals(GetType(ThermalEquipmentController)) Then
                If (mobjThermalEquipmentController Is Nothing) Then InitializeThermalEquipmentController()
                Return mobjThermalEquipmentController
            ElseIf From.Equals(GetType(BoilerRoomController)) And [To].Equals(GetType(HeatRecoveryController)) Then
                If (mobjHeatRecoveryController Is Nothing) Then InitializeHeatRecoveryController()
                Return mobjHeatRecoveryController
            ElseIf From.Equals(GetType(ThermalEquipmentController)) And [To].Equals(GetType(HeatRecoveryController)) Then
                If (mobjHeatRecoveryController Is Nothing) Then InitializeHeatRecoveryController()
                Return mobjHeatRecoveryController
            Else
                ' Any other pair, including boiler room to thermal equipment or a type paired with
                ' itself, gets Nothing, so callers must handle a missing tunnel.
                Return Nothing
            End If
        End Get
    End Property

#End Region


#Region " Constructor/Destructor "

    Public Sub New()
        ' The resource language, the units library language, RestoreDefaultUnitsSetting and
        ' SetLanguage run in that order, all driven by the same saved setting.
        ResourcesUtil.SetLanguage(CType(My.Settings.DefaultLanguage, LanguageSelection))
        ' Only an exact match with English selects English for the units library; any other saved
        ' value selects French.
        If (My.Settings.DefaultLanguage = CType(LanguageSelection.LanguageEnglish, Integer)) Then
            GalviNor.Units.Language.SetLanguage(LanguageSelection.LanguageEnglish)
        Else
            GalviNor.Units.Language.SetLanguage(LanguageSelection.LanguageFrench)
        End If
        RestoreDefaultUnitsSetting()
        SetLanguage(CType(My.Settings.DefaultLanguage, LanguageSelection))
        ' The language the session started with: changing to another one asks for a restart.
        InitialLanguageSelected = CType(My.Settings.DefaultLanguage, LanguageSelection)
    End Sub

#End Region

    Public Overrides Sub ShowMain()
        ' The splash form is created before visual styles are enabled but shown only after the
        ' serializer cache is built, so that work happens before anything appears.
        Dim objSplashForm As New SplashScreen
        Application.EnableVisualStyles()

        ' Import serialization cache
        Framework.BaseFramework.SerializerCache.MakeCache()

        objSplashForm.Show()

        ' DoEvents lets the splash screen paint before the long synchronous set-up below keeps the
        ' UI thread busy.
        Application.DoEvents()

        ' Starts a helper process when present. It is not waited on, so start-up continues
        ' immediately.
        FindThisGams()
        ' The form receives this controller, so its code can call back into it.
        mfrmMain = New frmMainMDI(Me)
        Application.DoEvents()

        UpdateApplicationMainTitle()

        mobjSandDockWrapper = New SandDockWrapper(mfrmMain.SandDockManager1)

        mobjVisibilityManager = New VisibilityManager
        mobjVisibilityManager.LoadConfigFile(Application.UserAppDataPath & "\" & Application.ProductName)

        ' From here on, closing, tab-change and navigation-pane events of the main form are routed
        ' to this controller.
        AddHandler mfrmMain.FormClosing, AddressOf ApplicationClosing
        AddHandler mfrmMain.ActiveTabbedDocumentChanged, AddressOf ActiveTabbedDocumentChanged
        AddHandler mfrmMain.NavigationPaneTabChanged, AddressOf NavigationPane_TabChanged

        ' Only boiler, compressed air, refrigeration and general information are created up front;
        ' every other controller waits for its first property or tunnel access.
        InitializeBoilerController()

        InitializeCompressedAirController()
        InitializeRefrigerationController()

        InitializeGeneralInformations()

        'Docking Menu 
        InitializeMenuBar()
        InitializeEquipmentToolBar()
        ' The bars' layout kept at the last close (SaveConfigFile), once the module bars exist.
        LoadToolBarConfigFile()
        ' Docking menus are built after the menu bar and toolbars and before their event handlers
        ' are attached.
        InitializerDockingMenu()

        'Add Event Handler to the toolbar
        InitializeToolBarEventHandlers()

        'Add the visibility event handler
        AddVisibilityEventHandler()

        ' Status bar and toolbar visibility are refreshed only after menus, toolbars and handlers
        ' exist; the tree and navigation pane follow.
        RefreshStatusBar()

        RefreshToolBarVisibility()

        'The arborescence
        InitializerArborescence()
        InitializeNavigationPane(False)

        ' Runs while the splash is still visible, and only when OpenDefaultFilename was set before
        ' ShowMain.
        If (mboolOpenDefaultFilename) Then
            Me.Deserialize()
        End If

        mboolIsHxToolAltered = False

        ' Taken after every set-up step, including the optional file load.
        mintApplicationHashCode = GetApplicationHashCode()

        'Wait minimum three seconds before closing the SplashScreen and displaying the startup page
        Threading.Thread.Sleep(SPLASH_SCREEN_DELAY)
        ' The sleep runs on the UI thread after all loading is done, so the splash stays up for
        ' the load time plus the full 3000 ms and does not repaint meanwhile.
        objSplashForm.Close()

        Try
            ' Opens the start page as a tab before the main window is shown; Nothing and
            ' EventArgs.Empty satisfy its event-handler signature.
            ShowStartPage(Nothing, EventArgs.Empty)
            ' ShowDialog blocks until the main window closes, so ShowMain returns only at the end
            ' of the session; Dispose then releases the form.
            mfrmMain.ShowDialog()
            mfrmMain.Dispose()

        Catch ex As Exception
            ' The exception is logged, then rethrown with a bare Throw, which keeps the original
            ' stack trace.
            GalviNor.Util.UtilModule.ExceptionAppend(ex)
            Throw

        End Try
    End Sub

    Private Shared Sub FindThisGams()
        ' Resolves against the current working directory, not the executable's folder, so the
        ' helper is found only when the process starts in that directory.
        Dim lstrGams As String = System.IO.Path.GetFullPath(".")
        ' Nothing happens unless both the subfolder and the executable exist.
        If System.IO.Directory.Exists(lstrGams + "\GAMS") Then
            If System.IO.File.Exists(lstrGams + "\GAMS\findthisgams.exe") Then
                Dim p As New System.Diagnostics.Process
                Dim psi As New System.Diagnostics.ProcessStartInfo

                ' The helper runs hidden with the -q argument and redirected standard output,
                ' without shell execution.
                psi.FileName = lstrGams + "\GAMS\findthisgams.exe"
                psi.Arguments = "-q"
                psi.UseShellExecute = False
                psi.RedirectStandardOutput = True
                psi.CreateNoWindow = True

                p = System.Diagnostics.Process.Start(psi)
            End If
        End If
    End Sub

    Private Sub ShowStartPage(sender As Object, e As EventArgs)

        'Check if the window is already open
        For Each ldockControl As DockControl In mobjSandDockWrapper.DockingManager.GetDockControls()
            ' Finds an existing start-page tab by its caption in the current language. If one
            ' exists it is reopened instead of creating a second copy.
            If TypeOf ldockControl Is TabbedDocument Then
                If ldockControl.Text = ResourcesUtil.GetString(STR_START_PAGE) Then
                    ldockControl.Open()
                    Return
                End If
            End If
        Next

        ' Otherwise the StartPage control fills a new host form, which becomes a tabbed document
        ' under the same caption so the search above finds it next time.
        Dim lForm As New Form
        Dim lStartPage As New StartPage(Me)

        lStartPage.Dock = DockStyle.Fill

        lForm.Controls.Add(lStartPage)

        Dim Document As New TabbedDocument(mobjSandDockWrapper.DockingManager, lForm, ResourcesUtil.GetString(STR_START_PAGE))
        Document.Open()

    End Sub

    Public Overrides Function ChangeSelectedTab(ByVal TabName As String) As Boolean

        ' Before ShowMain creates the wrapper there are no tabs to select, so the result is False.
        If mobjSandDockWrapper Is Nothing Then
            Return False
        Else
            Return mobjSandDockWrapper.ChangeSelectedTab(TabName)
        End If

    End Function


    Public Sub SaveUserSettings()
        ' Does nothing before the main form exists. State, position and size are taken as the form
        ' reports them, and Save writes them to user settings right away.
        If mfrmMain IsNot Nothing Then
            My.Settings.MainWindowState = mfrmMain.WindowState
            My.Settings.MainWindowLocationX = mfrmMain.Location.X
            My.Settings.MainWindowLocationY = mfrmMain.Location.Y
            My.Settings.MainWindowSizeHeight = mfrmMain.Height
            My.Settings.MainWindowSizeWidth = mfrmMain.Width

            My.Settings.Save()
        End If
    End Sub

End Class
