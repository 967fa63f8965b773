Imports System.Text
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units

Namespace Refrigeration
    ''' <summary>
    ''' The Refrigeration Controller prepares the Refrigeration View for its display and acts upon user's interation with it.
    ''' 
    ''' This class contains all methods commons to refrigeration Views.
    ''' </summary>
    <Serializable()> _
    Partial Public Class RefrigerationController
        Inherits AComplexUtilityController
        Implements IRefrigerationResultsBuilderToControllerTunnel

        ''' <summary>
        ''' These values are resource string identifiers passed to ResourcesUtil.GetString, not
        ''' quantities.
        ''' </summary>
        Private Const STR_COST_PER_YR As Integer = 109
        Private Const STR_REFRIGERATION As Integer = 525
        Private Const STR_MESS_BOX_ENTER_NEW_NAME As Integer = 1034
        Private Const STR_MESS_BOX_RENAMING As Integer = 1035
        Private Const STR_MESS_BOX_NEW_NAME_ALREADY_IN_USE As Integer = 1036
        Private Const STR_MENU_HEAT_RECOVERY As Integer = 1038
        Private Const STR_MESS_BOX_DELETE As Integer = 1061
        Private Const STR_MESS_BOX_DELETE_TITLE As Integer = 1062
        Private Const STR_RESULTS_SUMMARY As Integer = 1081
        Private Const STR_HEAT_RECOVERY_DOTS As Integer = 1088
        Private Const STR_RESULTS_SUMMARY_DOTS As Integer = 1089
        Private Const STR_NEW_HEAT_RECOVERY_DOTS As Integer = 1100
        Private Const STR_PROCESS_STREAM_INIT_TEMP As Integer = 1319
        Private Const STR_PROCESS_STREAM_FINAL_TEMP As Integer = 1320
        Private Const STR_PROCESS_STREAM_FLOW_RATE As Integer = 1321
        Private Const STR_STREAM_NAME As Integer = 1324
        Private Const STR_HEAT_RECOVERY_SMALL As Integer = 5011
        Private Const STR_HEAT_RECOVERED As Integer = 1803
        Private Const STR_BASE_CASE_NOT_EXIST_FOR_THIS_EQUIPMENT As Integer = 2000
        Private Const STR_COPY_EQUIPMENT_PROPOSE_TO_BASE As Integer = 2001
        Private Const STR_COPY_PROPOSED_TO_BASE As Integer = 2002
        Private Const STR_PROPOSED_CASE_NOT_EXIST_FOR_THIS_EQUIPMENT As Integer = 2003
        Private Const STR_COPY_EQUIPMENT_BASE_TO_PROPOSED As Integer = 2004
        Private Const STR_COPY_BASE_TO_PROPOSED As Integer = 2005
        Private Const STR_DIALBOX_WARN_OILCOOLING_TYPE_CONFLICT_TITLE As Integer = 2006
        Private Const STR_DIALBOX_OILCOOLING_TYPE_FOR_COMPRESSOR As Integer = 2007
        Private Const STR_DIALBOX_IS_SET_TO As Integer = 2008
        Private Const STR_DIALBOX_NO_HEAT_POTENTIAL_FROM_OIL_FOR_OIL_COOLING_TYPE As Integer = 2009
        Private Const STR_DIALBOX_IF_HEAT_RECOVERY_SYSTEM_IN_PLACE_OIL_COOLING_CHANGE_COOLING_TYPE As Integer = 2010
        Private Const STR_DIALBOXCHOICE_DONT_MODIFY_OIL_COOLING_TYPE_FOR_COMPRESSOR As Integer = 2011
        Private Const STR_DIALBOXCHOICE_SET_OIL_COOLING_TYPE_AS As Integer = 2012
        Private Const STR_DIALBOXCHOICE_AND_UNLINKED As Integer = 2013
        Private Const STR_DIALBOXCHOICE_OF_THIS_COMPRESSOR As Integer = 2014
        Private Const STR_DIALBOX_WARN_TYPE_COMPRESSOR_CONFLICT_TITLE As Integer = 2015
        Private Const STR_DIALBOX_COMPRESSOR_TYPE_FOR As Integer = 2016
        Private Const STR_DIALBOX_RECIPROCATING_FOR_THIS_COMPRESSOR_NO_HEAT_RECOVERY_CAN_BE_PERF_ON_THE_OIL As Integer = 2017
        Private Const STR_DIALBOXCHOICE_DONT_MODIFY_COMPRESSOR_TYPE As Integer = 2018
        Private Const STR_DIALBOXCHOICE_SET_COMPRESSOR_TYPE_AS As Integer = 2019
        Private Const STR_DIALBOXCHOICE_AND_OIL_COOLING_TYPE_AS As Integer = 2020
        Private Const STR_DIALBOXCHOICE_IS As Integer = 2021
        Private Const STR_DIALBOXCHOICE_FOR_THIS_COMPRESSOR_NO_HEAT_RECOVERY_CAN_BE_PERF_ON_THE_OIL As Integer = 2022
        Private Const STR_DIALBOXCHOICE_AND_UNLINKED_2 As Integer = 2023
        Private Const STR_DIALBOX_WARN_TYPE_REFRIGERANT_CONFLICT_TITLE As Integer = 2024
        Private Const STR_DIALBOX_THERE_HEAT_RECOVERY_EQUIPMENT_THAT_USES_COMPRESSOR As Integer = 2025
        Private Const STR_DIALBOX_WITH_ANOTHER_REFRIGERANT_TYPE_IF_YOU_CHANGE_REGRGERANT_TYPE_THERE_WILL_BE_CONFLICTS_FOR_THIS_EQUIPMENT As Integer = 2026
        Private Const STR_DIALBOXCHOICE_DONT_MODIFY_REFRIGERANT_TYPE As Integer = 2027
        Private Const STR_DIALBOXCHOICE_SET_REFRIGERANT_TYPE_AS As Integer = 2028
        Private Const STR_DIALBOXCHOICE_AND_UNLINKED_THIS_COMPRESSOR_OF_ALL_EQUIPMENTS As Integer = 2029
        Private Const STR_MENU_COMPRESSOR As Integer = 2030
        Private Const STR_MENU_DESUPERHEATER_CONDENSER As Integer = 2031
        Private Const STR_MENU_OIL_COOLER As Integer = 2032
        Private Const STR_MENU_SUBCOOLER As Integer = 2033
        Private Const STR_MENU_SUPERCHARGER As Integer = 2034
        Private Const STR_TMAX_PROCESS_STREAM As Integer = 2035
        Private Const STR_FLOW_RATE_FOR As Integer = 2036
        Private Const STR_COOLING_LOAD As Integer = 2037
        Private Const STR_MAIN_CONDENSER_LOAD As Integer = 2038
        Private Const STR_POWER_USAGE_AT_COMPRESSOR_SHAFT As Integer = 2039
        Private Const STR_POWER_USAGE_INCLUDING_MOTOR_LOOSES As Integer = 2040
        Private Const STR_ELECTRICITY_COST As Integer = 2041
        Private Const STR_REMAINING_ENERGY_AVAILABLE As Integer = 2042
        Private Const STR_REMAINING_ENERGY_AVAILABLE_SUPERHEAT As Integer = 2043
        Private Const STR_REMAINING_ENERGY_AVAILABLE_OIL As Integer = 2044
        Private Const STR_MESS_BOX_DELETE_REFRIGERATION_ROOM As Integer = 2045
        Private Const STR_MESS_BOX_DELETE_ALL_COMPRESSOR As Integer = 2046
        Private Const STR_MESS_BOX_DELETE_ALL_DESUPERHEATERS As Integer = 2047
        Private Const STR_MESS_BOX_DELETE_ALL_OIL_COOLERS As Integer = 2048
        Private Const STR_MESS_BOX_DELETE_ALL_SUBCOOLERS As Integer = 2049

        Private Const STR_REFRIGERATION_RESULTS As Integer = 2050
        Private Const STR_COMPRESSORS As Integer = 2051
        Private Const STR_DESUPERHEATERS As Integer = 2052
        Private Const STR_OIL_COOLERS As Integer = 2053
        Private Const STR_SUBCOOLERS As Integer = 2054
        Private Const STR_SUPERCHARGERS As Integer = 2055

        Private Const STR_COMPRESSOR_DOTS As Integer = 2056
        Private Const STR_DESUPERHEATER_DOTS As Integer = 2057
        Private Const STR_OIL_COOLER_DOTS As Integer = 2058
        Private Const STR_SUBCOOLER_DOTS As Integer = 2059
        Private Const STR_SUPERCHARGER_DOTS As Integer = 2060
        Private Const STR_DESUPERHEATER As Integer = 2061
        Private Const STR_OIL_COOLER As Integer = 2062
        Private Const STR_SUBCOOLER As Integer = 2063
        Private Const STR_SUPERCHARGER As Integer = 2064
        Private Const STR_RESULTS_SUMMARY_SMALL As Integer = 2065

        Private Const STR_NEW_COMPRESSOR_DOTS As Integer = 2066
        Private Const STR_NEW_DESUPERHEATER_DOTS As Integer = 2067
        Private Const STR_NEW_OIL_COOLER_DOTS As Integer = 2068
        Private Const STR_NEW_SUBCOOLER_DOTS As Integer = 2069
        Private Const STR_NEW_SUPERCHARGER_DOTS As Integer = 2070

        Private Const STR_RE_COMPRESSED_REFRIGERANT As Integer = 2071
        Private Const STR_HOT_OIL As Integer = 2072
        Private Const STR_LIQUID_REFRIGERANT As Integer = 2073
        Private Const STR_REFRIGERANT_SUPERHEAT As Integer = 2074
        ''' <summary>
        ''' These identifiers are public, so code outside this class can read them.
        ''' </summary>
        Public Const STR_HOT_OIL_BRACKETS As Integer = 2075
        Public Const STR_REMAINING_ENERGY_IN_OIL_BRACKETS As Integer = 2076
        Public Const STR_SUPERHEAT_BRACKETS As Integer = 2077
        Public Const STR_REMAINING_SUPERHEAT_BRACKETS As Integer = 2078
        Public Const STR_REMAINING_CONDENSATION_BRACKETS As Integer = 2079
        Private Const STR_DIALBOX_NAME_OF_NEW_DESUPERHEATER As Integer = 2080
        Private Const STR_DIALBOX_NEW_DESUPERHEATER_TITLE As Integer = 2081
        Private Const STR_DIALBOX_NAME_OF_NEW_OIL_COOLER As Integer = 2082
        Private Const STR_DIALBOX_NEW_OIL_COOLER_TITLE As Integer = 2083
        Private Const STR_DIALBOX_NAME_OF_NEW_SUBCOOLER As Integer = 2084
        Private Const STR_DIALBOX_NEW_SUBCOOLER_TITLE As Integer = 2085
        Private Const STR_DIALBOX_NAME_OF_NEW_SUPERCHARGER As Integer = 2086
        Private Const STR_DIALBOX_NEW_SUPERCHARGER_TITLE As Integer = 2087
        Private Const STR_REFRIGERANT_CONDENSATION As Integer = 2089
        Private Const STR_CONDENSATION_BRACKETS As Integer = 2090
        Private Const STR_COMPRESSOR As Integer = 2200

        Private Const STR_BASE_SMALL As Integer = 3101
        Private Const STR_PROPOSED_SMALL As Integer = 3102

        Private Const STR_DIALBOX_NAME_OF_NEW_COMPRESSOR As Integer = 3103
        Private Const STR_DIALBOX_NEW_COMPRESSOR_TITLE As Integer = 3104

        Private Const STR_BRACKET_STEP As Integer = 3115
        Private Const STR_WARNING As Integer = 3120
        Private Const STR_COPY As Integer = 14162

        ''' <summary>
        ''' This flag is set at the end of Dispose and keeps the models from being disposed twice.
        ''' </summary>
        Private Disposed As Boolean = False

#Region "Contructor and destructor"

        ''' <summary>
        ''' For the XML serializer, which reads the controller of a project file into a bare one;
        ''' New(RefrigerationData, MainController) then builds the working controller from it.
        ''' </summary>
        Public Sub New()
            MyBase.New(Nothing)
        End Sub

        ''' <summary>
        ''' Empty constructor. This constructor initializes needful datas to display Refrigeration view. 
        ''' It also creates Refrigeration base case and proposed case by default.
        ''' </summary>
        ''' <param name="MainController">Mandatory for the BaseUtilityController constructor.</param>
        Public Sub New(ByVal MainController As BaseFramework.BaseMainController)
            'Step 1 in the contructor of the current view controller
            MyBase.New(MainController)
            'Step 2 Creating the equipment factory.
            mobjEquipmentFactory = RefrigerationFactory.GetFactory()
            'Step 3
            mobjModelBase = New RefrigerationModel(Me)
            ' The base and proposed cases use two separate models, so an edit to one does not
            ' affect the other.
            mobjModelProposed = New RefrigerationModel(Me)
            'Step 4
            CType(mobjModelBase.Room, RefrigerationRoom).Streams = _MainController.GetAllHeatRecoveryStreams(False)
            ' True requests the streams for the proposed case, and False the streams for the base
            ' case.
            CType(mobjModelProposed.Room, RefrigerationRoom).Streams = _MainController.GetAllHeatRecoveryStreams(True)
            mobjDockingManager = _MainController.DockingManager
            InitializeUnitManager()

            'Step 8
            ' EventHandler added to the current equipment controller objects, in this same controller class
            AddEventHandlers()

        End Sub

        ''' <summary>
        ''' Constructor. Initialize all needful datas from RefrigerationData sent in parameter. 
        ''' It's called when the framework deserializes data.
        ''' </summary>
        ''' <param name="RefrigerationData">Data sent from the framework when it deserializes a refrigeration project.</param>
        ''' <param name="MainController">Mandatory for the BaseUtilityController constructor.</param>
        Public Sub New(ByVal RefrigerationData As RefrigerationController, ByVal MainController As BaseFramework.BaseMainController)
            ' The chained constructor first builds fresh default models, streams and a unit
            ' manager. The code below then swaps in the saved data, so the defaults exist only
            ' briefly.
            Me.New(MainController)
            Me.mobjDockingManager = Me._MainController.DockingManager

            If RefrigerationData IsNot Nothing Then

                ' EventHandler removed from the current equipment controller objects, in this same controller class
                RefrigerationData.RemoveEventHandlers()

                ' Step 9 Dispose disposable objects and replace them by the deserialized models
                If Me.mobjModelBase IsNot Nothing And TypeOf Me.mobjModelBase Is IDisposable Then
                    ' The default model made by the chained constructor is disposed before it is
                    ' replaced by the restored copy. This keeps two models from being attached to
                    ' this controller at once.
                    DirectCast(Me.mobjModelBase, IDisposable).Dispose()
                End If
                ' The restored model is built from the deserialized one but bound to this
                ' controller, not to the deserialized controller that produced it.
                mobjModelBase = New RefrigerationModel(DirectCast(RefrigerationData.ModelBase, RefrigerationModel), Me)

                If Me.mobjModelProposed IsNot Nothing And TypeOf Me.mobjModelProposed Is IDisposable Then
                    DirectCast(Me.mobjModelProposed, IDisposable).Dispose()
                End If
                mobjModelProposed = New RefrigerationModel(DirectCast(RefrigerationData.ModelProposed, RefrigerationModel), Me)

                'Step 11
                CType(mobjModelBase.Room, RefrigerationRoom).Streams = _MainController.GetAllHeatRecoveryStreams(False)
                CType(mobjModelProposed.Room, RefrigerationRoom).Streams = _MainController.GetAllHeatRecoveryStreams(True)

                'Step 12
                mobjUnitManager = RefrigerationData.UnitManager

                'Step 13
                If mobjUnitManager Is Nothing Then
                    ' Projects saved without a unit manager get a new one here.
                    ' InitializeUnitManager also sets up the results builder, so the line after
                    ' the next one builds that builder a second time.
                    InitializeUnitManager()
                End If

                'Step 14
                mobjUnitManager.MainController = _MainController
                ' The results builder is rebuilt so that it uses the restored unit manager rather
                ' than the default one created by the chained constructor.
                mobjResultsBuilder = New RefrigerationResultsBuilder(mobjUnitManager, Me)

                'Step 15
                ' Only for the results tree
                Me.marrExpandedTreeNodes = RefrigerationData.ExpandedTreeNodes
            End If

            ' EventHandler added to the current equipment controller objects, in this same controller class
            AddEventHandlers()

            ' Validation runs after the event handlers are attached, and it runs even when no
            ' saved data was passed in.
            ValidateAll()

        End Sub

        ''' <summary>
        ''' Releases the resources held by the controller.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' Models, the copy box and the unit manager are disposed only on the first call made
            ' with disposing set to True.
            If Disposed = False Then
                If disposing Then
                    ' EventHandler removed from the current equipment controller objects in this same controller class

                    ' properly dispose the saved datas using the models
                    RemoveEventHandlers()
                    If Me.mobjControllerCopyBox IsNot Nothing Then Me.mobjControllerCopyBox.Dispose()
                    If Me.mobjModelBase IsNot Nothing Then DirectCast(Me.mobjModelBase, RefrigerationModel).Dispose()
                    If Me.mobjModelProposed IsNot Nothing Then DirectCast(Me.mobjModelProposed, RefrigerationModel).Dispose()
                    If mobjUnitManager IsNot Nothing Then Me.mobjUnitManager.Dispose()

                End If
            End If

            ' The base class is disposed before the fields below are cleared, so it can still
            ' reach the models and the main controller while it runs.
            MyBase.Dispose(disposing)

            mobjEquipmentFactory = Nothing
            mobjModelBase = Nothing
            mobjModelProposed = Nothing
            mobjResultsBuilder = Nothing
            mobjUnitManager = Nothing
            _MainController = Nothing
            Disposed = True

        End Sub

        ''' <summary>
        ''' Public selector for the Dispose with a parameter
        ''' </summary>
        Public Overrides Sub Dispose()
            Dispose(True)
            ' Cleanup has already been done here, so the finalizer is skipped.
            GC.SuppressFinalize(Me)
        End Sub

#End Region   'Dispose, Destructor and Constructor

#Region "Initializers"

        ''' <summary>
        ''' Method needing to be called first (in the controller constructor) to prepare datas for Refrigeration View.
        ''' </summary>
        Protected Overrides Sub InitializeUnitManager()
            ' A new unit manager is created on every call. The results builder is created only
            ' once; later calls point the existing builder at the new unit manager.
            mobjUnitManager = New RefrigerationUnitManager(Me._MainController)
            If mobjResultsBuilder Is Nothing Then
                InitializeResultsBuilder()
            Else
                mobjResultsBuilder.UnitManager = mobjUnitManager
            End If
        End Sub

        Protected Overrides Sub InitializeResultsBuilder()
            mobjResultsBuilder = New RefrigerationResultsBuilder(mobjUnitManager, Me)
        End Sub

#End Region

#Region "Getters and Setters"

#Region "Rooms"

        ''' <summary>
        ''' This returns Nothing when there is no base model or when its room is not a
        ''' RefrigerationRoom, so callers must check for Nothing.
        ''' </summary>
        Public ReadOnly Property BaseRoom() As RefrigerationRoom
            Get
                If mobjModelBase Is Nothing Then
                    Return Nothing
                ElseIf Not TypeOf mobjModelBase.Room Is RefrigerationRoom Then
                    Return Nothing
                Else
                    Return DirectCast(mobjModelBase.Room, RefrigerationRoom)
                End If
            End Get
        End Property

        ''' <summary>
        ''' This returns Nothing under the same conditions as BaseRoom, but for the proposed model.
        ''' </summary>
        Public ReadOnly Property ProposedRoom() As RefrigerationRoom
            Get
                If mobjModelProposed Is Nothing Then
                    Return Nothing
                ElseIf Not TypeOf mobjModelProposed.Room Is RefrigerationRoom Then
                    Return Nothing
                Else
                    Return DirectCast(mobjModelProposed.Room, RefrigerationRoom)
                End If
            End Get
        End Property

#End Region

#End Region

#Region "re-Initialize Panels from Proposed case"
        ''' <summary>
        ''' Cover equipment panel that can't be copied because there is no base case equipment for it
        ''' </summary>
        ''' <param name="BordurePanel">The outside panel to cover</param>
        ''' <param name="isProposedCase">If cover as a base case equipment that can't be copied or proposed case equipment that can't be copied as base case</param>
        Public Sub InitializeUnactivePanel(ByRef BordurePanel As Windows.Forms.Panel, ByVal isProposedCase As Boolean)
            ' The outside panel is enabled first, so the cover and its message can be shown even
            ' on a panel that had been disabled.
            BordurePanel.Enabled = True

            Dim _PanelTemp As System.Windows.Forms.Panel

            '1. Check if is a panel on the outside panel
            For Each ctrl As Windows.Forms.Control In BordurePanel.Controls
                ' Searching if a panel is already existing on the BordurePanel and return if existing
                If ctrl.Tag = "UnactivePanel" Then
                    If (TypeOf ctrl Is Windows.Forms.Panel) Then
                        ctrl.Enabled = True
                    End If
                    Return
                End If
            Next

            _PanelTemp = New Windows.Forms.Panel()
            '!!IMPORTANT!! these three lines must be in this order otherwise the control wont render needed item without hiding them
            _PanelTemp.Margin = New Windows.Forms.Padding(0)
            BordurePanel.Controls.Add(_PanelTemp)
            ' The cover leaves a 2 pixel margin on the left and right and a 20 pixel strip at the
            ' top of the outside panel. For example, a 300 x 200 panel gets a 296 x 179 cover at
            ' (2, 20), so its right edge is at 298 and its bottom at 199.
            _PanelTemp.Size = New System.Drawing.Size(BordurePanel.Width - 4, BordurePanel.Height - 21)
            _PanelTemp.Location = New System.Drawing.Point(2, 20)

            _PanelTemp.BackColor = System.Drawing.Color.White
            _PanelTemp.Tag = "UnactivePanel"
            ' BringToFront puts the cover above the equipment controls that were already on the
            ' outside panel, so they are hidden behind it.
            _PanelTemp.BringToFront()
            Dim _Lab As Windows.Forms.Label

            ' For the base case the label says the base case equipment does not exist. For the
            ' proposed case it says the proposed case equipment does not exist.
            If (Not isProposedCase) Then
                _Lab = New System.Windows.Forms.Label()
                _PanelTemp.Controls.Add(_Lab)
                _Lab.Text = ResourcesUtil.GetString(STR_BASE_CASE_NOT_EXIST_FOR_THIS_EQUIPMENT, LanguageSelection.System)
                _Lab.BackColor = System.Drawing.Color.Transparent
                ' The label takes the full size of the cover, so long translated text wraps inside
                ' it. It is placed 10 pixels down from the top of the cover.
                _Lab.Width = _PanelTemp.Width
                _Lab.Height = _PanelTemp.Height
                _Lab.TextAlign = System.Drawing.ContentAlignment.TopCenter
                _Lab.Location = New System.Drawing.Point(0, 10)
            Else
                _Lab = New System.Windows.Forms.Label()
                _PanelTemp.Controls.Add(_Lab)
                _Lab.Text = ResourcesUtil.GetString(STR_PROPOSED_CASE_NOT_EXIST_FOR_THIS_EQUIPMENT, LanguageSelection.System)
                _Lab.BackColor = System.Drawing.Color.Transparent
                _Lab.Width = _PanelTemp.Width
                _Lab.Height = _PanelTemp.Height
                _Lab.TextAlign = System.Drawing.ContentAlignment.TopCenter
                _Lab.Location = New System.Drawing.Point(0, 10)
            End If
        End Sub

        ''' <summary>
        ''' Remove the underacthive forms on the equipments
        ''' </summary>
        ''' <param name="bordurePanel">The outside panel</param>
        Public Sub RemoveUnactivePanel(ByRef bordurePanel As Windows.Forms.Panel)
            ' Only controls tagged by InitializeUnactivePanel are removed. Other child controls
            ' stay on the outside panel.
            For Each ctrl As Windows.Forms.Control In bordurePanel.Controls
                ' Searching if a panel is already existing on the BordurePanel and remove it
                If ctrl.Tag = "UnactivePanel" Then
                    bordurePanel.Controls.Remove(ctrl)
                End If
            Next
            ' With the cover gone, the outside panel is set to AutoSize so it sizes itself to its
            ' remaining equipment controls.
            bordurePanel.AutoSize = True
        End Sub

        ''' <summary>
        ''' Shows the choice dialog about the oil cooling type of the compressor linked to an oil cooler,
        ''' and applies the oil cooling type chosen by the user.
        ''' </summary>
        ''' <param name="CompressorName">Name of the compressor linked to the oil cooler</param>
        ''' <param name="IsProposed">True to look in the proposed case, false for the base case</param>
        ''' <returns>0 if the oil cooling type is unchanged. 1 if it is set to Thermosiphon. 2 if it is set to External Cooler</returns>
        Public Function ShowOilCoolingWarningBoxForOilcooler(ByVal CompressorName As String, ByVal IsProposed As Boolean) As Integer
            If GalviNor.Util.UtilModule.IsNullOrEmptyString(CompressorName) Then
                ' An empty or missing compressor name returns 0, which callers cannot tell apart
                ' from the user keeping the current type.
                Return Nothing
            End If

            Dim _Comp As Compressor = Nothing
            Dim _RefModel As RefrigerationModel
            If IsProposed = False Then
                _RefModel = DirectCast(Me.mobjModelBase, RefrigerationModel)
            Else
                _RefModel = DirectCast(Me.mobjModelProposed, RefrigerationModel)
            End If

            Dim _Equip As BaseEquipment = _RefModel.Equipments.Find(CompressorName)

            If TypeOf _Equip Is Compressor Then
                _Comp = DirectCast(_Equip, Compressor)
            End If

            If _Comp Is Nothing Then
                Return Nothing
            End If

            ' The oil cooling type is turned into text here and parsed back below to pick the
            ' message.
            Dim _CompType As String = Parser.OilcoolingTypeToString(_Comp.Oil_Cooling)

            Dim _dialBoxTitle As String
            'Message Thermosiphon
            _dialBoxTitle = ResourcesUtil.GetString(STR_DIALBOX_WARN_OILCOOLING_TYPE_CONFLICT_TITLE, LanguageSelection.System)

            Dim _message As String = ""
            ' Liquid injection gets its own message, because with that type there is no heat to
            ' recover from the oil.
            If Parser.ParseOilcoolingType(_CompType) = Parser.OilcoolingType.LiquidInjection Then
                _message = ResourcesUtil.GetString(STR_DIALBOX_OILCOOLING_TYPE_FOR_COMPRESSOR, LanguageSelection.System) & CompressorName & _
                                 ResourcesUtil.GetString(STR_DIALBOX_IS_SET_TO, LanguageSelection.System) & Parser.OilcoolingTypeToString(Parser.OilcoolingType.LiquidInjection) & _
                                 ResourcesUtil.GetString(STR_DIALBOX_NO_HEAT_POTENTIAL_FROM_OIL_FOR_OIL_COOLING_TYPE, LanguageSelection.System)
            Else
                _message = ResourcesUtil.GetString(STR_DIALBOX_OILCOOLING_TYPE_FOR_COMPRESSOR, LanguageSelection.System) & CompressorName & _
                                 ResourcesUtil.GetString(STR_DIALBOX_IS_SET_TO, LanguageSelection.System) & _CompType & _
                                 ResourcesUtil.GetString(STR_DIALBOX_IF_HEAT_RECOVERY_SYSTEM_IN_PLACE_OIL_COOLING_CHANGE_COOLING_TYPE, LanguageSelection.System)
            End If

            ' The order of these options is the index returned by the dialog: 0 keeps the type, 1
            ' sets Thermosiphon and 2 sets External Cooler. Adding or reordering options changes
            ' the meaning of the Select Case below.
            Dim _MessageBoxOpts As New System.Collections.Generic.List(Of String)
            _MessageBoxOpts.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_DONT_MODIFY_OIL_COOLING_TYPE_FOR_COMPRESSOR, LanguageSelection.System))
            _MessageBoxOpts.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_SET_OIL_COOLING_TYPE_AS, LanguageSelection.System) & _
                                Parser.OilcoolingTypeToString(Parser.OilcoolingType.Thermosiphon))
            _MessageBoxOpts.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_SET_OIL_COOLING_TYPE_AS, LanguageSelection.System) & _
                                Parser.OilcoolingTypeToString(Parser.OilcoolingType.ExternalCooler))

            ' The dialog gets its title, message and option list here. The index of the chosen
            ' option is read on the next call.
            Dim _messageBox As New DescisionDialogBox(_dialBoxTitle, _message, _MessageBoxOpts)

            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            ' MessageBox auto capture the index of selected item
            Dim _messageCancel As Integer = _messageBox.GetSelectedIndex()

            Select Case (_messageCancel)
                ' + -----------------------------------------------------------------------------------------
                ' + Dont modify the oil cooling type
                Case 0
                    Return 0

                    ' + -----------------------------------------------------------------------------------------
                    ' + Set Thermosiphon as the oil cooling type of the compressor
                Case 1
                    _Comp.Oil_Cooling = Parser.OilcoolingType.Thermosiphon
                    ' The compressor is changed in place and then pushed back through
                    ' UpdateEquipment, so the model reflects the new oil cooling type.
                    UpdateEquipment(_Comp, _RefModel, True)
                    Return 1

                    ' + -----------------------------------------------------------------------------------------
                    ' + Set External Cooler as the oil cooling type of the compressor
                Case 2
                    _Comp.Oil_Cooling = Parser.OilcoolingType.ExternalCooler
                    UpdateEquipment(_Comp, _RefModel, True)
                    Return 2

                ' Any other index is treated like "don't modify" and leaves the compressor
                ' untouched.
                Case Else
                    Return 0

            End Select
        End Function
        ''' <summary>
        ''' Shows the choice dialog about the oil cooling type of a compressor and its linked oil cooler.
        ''' </summary>
        ''' <param name="Compressor">Looking compressor</param>
        ''' <param name="IsProposed">True if checking the proposed case, false for the base case</param>
        ''' <returns>0 if the oil cooling type is kept unchanged. 1 if the user chose to set it and unlink the oil cooler</returns>
        Public Function ShowOilCoolingWarningBoxForCompressor(ByVal Compressor As Compressor, ByVal IsProposed As Boolean) As Integer

            If Compressor Is Nothing Then
                ' Return Nothing in an Integer function gives 0, the same value as the "unchanged"
                ' answer.
                Return Nothing
            Else
                Dim _Desup As Oilcooler = Nothing
                Dim _RefModel As RefrigerationModel
                If IsProposed = False Then
                    _RefModel = DirectCast(Me.mobjModelBase, RefrigerationModel)
                Else
                    _RefModel = DirectCast(Me.mobjModelProposed, RefrigerationModel)
                End If

                If _RefModel IsNot Nothing Then
                    ' Contains is checked before Find, so _Desup stays Nothing when the compressor
                    ' names no oil cooler that exists in this model.
                    If _RefModel.Contains(Compressor.OilCoolerName) Then
                        Dim _Equip As BaseEquipment = _RefModel.Equipments.Find(Compressor.OilCoolerName)
                        If TypeOf _Equip Is Oilcooler Then
                            _Desup = DirectCast(_Equip, Oilcooler)
                        End If
                    End If
                End If


                'Message Type Compression Cycle
                Dim _dialBoxTitle As String = ResourcesUtil.GetString(STR_DIALBOX_WARN_OILCOOLING_TYPE_CONFLICT_TITLE, LanguageSelection.System)
                Dim _message As String = ResourcesUtil.GetString(STR_DIALBOX_OILCOOLING_TYPE_FOR_COMPRESSOR, LanguageSelection.System) & Compressor.Name & _
                                        ResourcesUtil.GetString(STR_DIALBOX_IS_SET_TO, LanguageSelection.System) & Parser.OilcoolingTypeToString(Compressor.Oil_Cooling) & _
                                        ResourcesUtil.GetString(STR_DIALBOX_IF_HEAT_RECOVERY_SYSTEM_IN_PLACE_OIL_COOLING_CHANGE_COOLING_TYPE, LanguageSelection.System)

                Dim _MessageBoxOpts As New System.Collections.Generic.List(Of String)
                _MessageBoxOpts.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_DONT_MODIFY_OIL_COOLING_TYPE_FOR_COMPRESSOR, LanguageSelection.System))
                ' The option text names the compressor's current oil cooling type, not a new one.
                ' Choosing it keeps that type and unlinks the oil cooler.
                _MessageBoxOpts.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_SET_OIL_COOLING_TYPE_AS, LanguageSelection.System) & Parser.OilcoolingTypeToString(Compressor.Oil_Cooling) & _
                                    ResourcesUtil.GetString(STR_DIALBOXCHOICE_AND_UNLINKED, LanguageSelection.System) & If(_Desup IsNot Nothing, _Desup.Name, Compressor.OilCoolerName) & ResourcesUtil.GetString(STR_DIALBOXCHOICE_OF_THIS_COMPRESSOR, LanguageSelection.System))
                Dim _messageBox As New DescisionDialogBox(_dialBoxTitle, _message, _MessageBoxOpts)

                '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                ' MessageBox auto capture the index of selected item
                Dim _messageCancel As Integer = _messageBox.GetSelectedIndex()

                Select Case (_messageCancel)
                    ' + -----------------------------------------------------------------------------------------
                    ' + Dont modify the oil cooling type
                    Case 0
                        Return 0

                        ' + -----------------------------------------------------------------------------------------
                        ' + Set the oil cooling type and unlink the oil cooler
                    Case 1
                        ' This branch changes neither the compressor nor the oil cooler. The
                        ' returned value 1 is the only result of the user's choice.
                        Return 1

                    Case Else
                        Return 0

                End Select

            End If
        End Function

#End Region
    End Class


End Namespace
