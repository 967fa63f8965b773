' Coordinates the compressed-air part of the application. The controller keeps a base-case and a
' proposed-case CompressionModel, and it gives each model's room the heat recovery streams of the
' main controller. It also owns a CompressionUnitManager and a CompressionResultsBuilder; each
' place that replaces the unit manager also points the results builder at it. A controller is
' either built fresh from the main controller or rebuilt from a bare instance read by the XML
' serializer, in which case models are copied, the unit manager is taken over and everything is
' validated. ShowCompressorTypeWarningBoxForOilcooler lets the user turn a compressor into a screw
' oil-injected one.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.Utility
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.CustomControls
Imports GalviNor.Physics.Refrigerants
Imports SandDock
Imports System.Windows.Media
Imports System.Windows
Imports System.Windows.Media.Media3D
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl.DataGrid
Imports GalviNor.Integration.Framework.BaseFramework.Interface
Imports GalviNor.Integration.Framework.BaseFramework.View.Compressor
Imports GalviNor.Integration.Framework.BaseFramework.ModelComponents
Imports GalviNor.Integration.Framework.BaseFramework.ViewModel
Imports System.Windows.Controls
Imports GalviNor.Util.Collections

Namespace Compression
    <Serializable()> Partial Public Class CompressionController
        Inherits GalviNor.Integration.Framework.BaseFramework.Controller.AComplexUtilityController
        Implements ICompressionResultsBuilderToControllerTunnel

#Region " CONSTANTS "

        ''' <summary>
        ''' Resource string keys, each passed to GetString to get the localized text of dialog
        ''' titles, messages, choices and labels. Private keys are reachable from every part of this
        ''' partial class but not from other types.
        ''' </summary>
        Private Const STR_COST_PER_YR As Integer = 109,
                        STR_CFM As Integer = 111,
                        STR_COMPRESSED_AIR As Integer = 524,
                        STR_INTERCOOLER As Integer = 987,
                        STR_AFTERCOOLER As Integer = 988,
                        STR_MESS_BOX_ENTER_NEW_NAME As Integer = 1034,
                        STR_MESS_BOX_RENAMING As Integer = 1035,
                        STR_MESS_BOX_NEW_NAME_ALREADY_IN_USE As Integer = 1036,
                        STR_MESS_BOX_DELETE As Integer = 1061,
                        STR_MESS_BOX_DELETE_TITLE As Integer = 1062,
                        STR_RESULTS_SUMMARY As Integer = 1081,
                        STR_HEAT_RECOVERY_DOTS As Integer = 1088,
                        STR_RESULTS_SUMMARY_DOTS As Integer = 1089,
                        STR_NEW_HEAT_RECOVERY_DOTS As Integer = 1100,
                        STR_PROCESS_STREAM_INIT_TEMP As Integer = 1319,
                        STR_PROCESS_STREAM_FINAL_TEMP As Integer = 1320,
                        STR_PROCESS_STREAM_FLOW_RATE As Integer = 1321,
                        STR_STREAM_NAME As Integer = 1324,
                        STR_HEAT_RECOVERY_SMALL As Integer = 5011,
                        STR_HEAT_RECOVERED As Integer = 1803,
                        STR_DIALBOXCHOICE_AND_UNLINKED As Integer = 2013,
                        STR_DIALBOXCHOICE_OF_THIS_COMPRESSOR As Integer = 2014,
                        STR_DIALBOX_WARN_TYPE_COMPRESSOR_CONFLICT_TITLE As Integer = 2015,
                        STR_DIALBOX_COMPRESSOR_TYPE_FOR As Integer = 2016,
                        STR_DIALBOXCHOICE_DONT_MODIFY_COMPRESSOR_TYPE As Integer = 2018,
                        STR_DIALBOXCHOICE_SET_COMPRESSOR_TYPE_AS As Integer = 2019,
                        STR_DIALBOXCHOICE_IS As Integer = 2021,
                        STR_DIALBOXCHOICE_FOR_THIS_COMPRESSOR_NO_HEAT_RECOVERY_CAN_BE_PERF_ON_THE_OIL As Integer = 2022,
                        STR_TMAX_PROCESS_STREAM As Integer = 2035,
                        STR_ELECTRICITY_COST As Integer = 2041,
                        STR_REMAINING_ENERGY_AVAILABLE As Integer = 2042,
                        STR_MESS_BOX_DELETE_ALL_COMPRESSOR As Integer = 2046,
                        STR_COMPRESSORS As Integer = 2051,
                        STR_COMPRESSOR_DOTS As Integer = 2056,
                        STR_OIL_COOLER As Integer = 2062,
                        STR_RESULTS_SUMMARY_SMALL As Integer = 2065,
                        STR_NEW_COMPRESSOR_DOTS As Integer = 2066,
                        STR_COMPRESSOR As Integer = 2200,
                        STR_OIL_RETURN_TEMP As Integer = 2227,
                        STR_OIL_FLOW_RATE As Integer = 2405

        ''' <summary>
        ''' These keys are Public, so other types can fetch the same stage and cooling labels
        ''' through GetString without repeating the numbers.
        ''' </summary>
        Public Const STR_COOLINGSYSTEM_COMPRESSOR_STAGE As Integer = 3000,
                        STR_COMPRESSOR_STAGE As Integer = 3001,
                        STR_UNMATCHED_AIRCOOLING As Integer = 3002,
                        STR_UNMATCHED_WATERCOOLING As Integer = 3003,
                        STR_LABEL_HOTOIL As Integer = 3004

        ''' <summary>
        ''' Many of these keys hold sentence fragments rather than whole sentences. Dialog messages
        ''' are built by joining several fragments with equipment names and type strings, as
        ''' ShowCompressorTypeWarningBoxForOilcooler does, so the fragments must read correctly when
        ''' joined in each language.
        ''' </summary>
        Private Const STR_DIALBOX_FOR_THIS_COMPRESSOR_NO_HEAT_RECOVERY_CAN_BE_PERF As Integer = 3005,
                        STR_DIALBOX_WARN_COOLING_TYPE_CONFLICT_TITLE As Integer = 3006,
                        STR_DIALBOX_THE_AFTERCOOLER_COOLING_TYPE_FOR_COMPRESSOR As Integer = 3007,
                        STR_DIALBOX_IS_INVALID_BECAUSE_COMPRESSOR_ALREADY_LINKED_WITH_CENTRALIZED_AFTERCOOLER As Integer = 3008,
                        STR_DIALBOXCHOICE_DONT_MODIFY_AFTERCOOLER_COOLING_TYPE As Integer = 3009,
                        STR_DIALBOXCHOICE_SET_AFTERCOOLER_COOLING_TYPE_AS As Integer = 3010,
                        STR_DIALBOXCHOICE_AND_UNLINKED_THE_CENTRALIZED_AFTERCOOLER As Integer = 3011,
                        STR_DIALBOX_THIS_COOLING_TYPE_IS_INVALID_BECAUSE_COMPRESSOR_ALREADY_LINKED_WITH_AFTERCOOLER As Integer = 3012,
                        STR_DIALBOX_IS_INVALID_BECAUSE_COMPRESSOR_ALREADY_LINKED_WITH_AFTERCOOLER_WHO_USED_DIFFERENT_COOLING_TYPE As Integer = 3013,
                        STR_DIALBOXCHOICE_AND_UNLINKED_THE_AFTERCOOLER As Integer = 3014,
                        STR_DIALBOX_THE_COOLING_TYPE_FOR_CENTRALIZED_AFTERCOOLER As Integer = 3015,
                        STR_DIALBOX_IS_INVALID As Integer = 3016,
                        STR_DIALBOXCHOICE_DONT_MODIFY_CENTRALIZED_AFTERCOOLER_COOLING_TYPE As Integer = 3017,
                        STR_DIALBOXCHOICE_SET_CENTRALIZED_AFTERCOOLER_COOLING_TYPE_AS As Integer = 3018,
                        STR_DIALBOXCHOICE_AND_UNLINKED_THE_COOLING_SYSTEM As Integer = 3019,
                        STR_DIALBOXCHOICE_OF_THIS_CENTRALIZED_AFTERCOOLER As Integer = 3020,
                        STR_DIALBOX_THE_OIL_COOLER_COOLING_TYPE_FOR_COMPRESSOR As Integer = 3021,
                        STR_DIALBOX_IS_INVALID_BECAUSE_COMPRESSOR_ALREADY_LINKED_WITH_OIL_COOLER_WHO_USED_DIFFERENT_COOLING_TYPE As Integer = 3022,
                        STR_DIALBOXCHOICE_DONT_MODIFY_OIL_COOLER_COOLING_TYPE As Integer = 3023,
                        STR_DIALBOXCHOICE_SET_OIL_COOLER_COOLING_TYPE_AS As Integer = 3024,
                        STR_DIALBOXCHOICE_AND_UNLINKED_THE_OIL_COOLER As Integer = 3025,
                        STR_DIALBOX_THE_COOLING_TYPE_FOR_THIS_INTERCOOLER_MUST_BE_SAME_AS_OTHER_EQUIPMENT_ALREADY_SELECTED As Integer = 3026,
                        STR_DIALBOXCHOICE_DONT_MODIFY_INTERCOOLER_COOLING_TYPE_AND_UNLINKED_THIS_INTERCOOLER_OF As Integer = 3027,
                        STR_DIALBOXCHOICE_SET_COOLING_TYPE_OF_INTERCOOLER_STAGE As Integer = 3028,
                        STR_DIALBOXCHOICE_AS As Integer = 3029,
                        STR_DIALBOXCHOICE_IN_COMPRESSOR As Integer = 3030,
                        STR_DIALBOX_THE_COOLING_TYPE_FOR_THIS_OIL_COOLING_MUST_BE_SAME_AS_OTHER_EQUIPMENT_ALREADY_SELECTED As Integer = 3031,
                        STR_DIALBOXCHOICE_DONT_MODIFY_OIL_COOLER_COOLING_TYPE_AND_UNLINKED_THIS_OIL_COOLER_OF As Integer = 3032,
                        STR_DIALBOX_THE_COOLING_TYPE_FOR_THIS_AFTERCOOLER_MUST_BE_SAME_AS_OTHER_EQUIPMENT_ALREADY_SELECTED As Integer = 3033,
                        STR_DIALBOXCHOICE_SET_COOLING_TYPE_OF_AFTERCOOLER_AS As Integer = 3034,
                        STR_DIALBOXCHOICE_DONT_MODIFY_AFTERCOOLER_COOLING_TYPE_AND_UNLINKED_THIS_AFTERCOOLER_OF As Integer = 3035,
                        STR_DIALBOX_THE_CENTRALIZED_AFTERCOOLER_COOLING_TYPE_IN As Integer = 3036,
                        STR_DIALBOX_MUST_BE_SAME_FOR_THIS_COOLING_SYSTEM As Integer = 3037,
                        STR_DIALBOXCHOICE_DONT_MODIFY_CENTRALIZED_AFTERCOOLER_COOLING_TYPE_AND_UNLINKED_THIS_COOLING_SYSTEM_OF As Integer = 3038,
                        STR_DIALBOXCHOICE_SET_COOLING_TYPE_OF_CENTRALIZED_AFTERCOOLER_AS As Integer = 3039,
                        STR_DIALBOX_MUST_BE_SAME_FOR_THIS_AFTERCOOLER As Integer = 3040,
                        STR_DIALBOXCHOICE_DONT_MODIFY_COOLING_TYPE_AND_UNLINKED_THIS_AFTERCOOLER_OF As Integer = 3041,
                        STR_DIALBOXCHOICE_IN_CENTRALIZED_AFTERCOOLER As Integer = 3042,
                        STR_DIALBOX_THE_COOLING_TYPE_FOR_COMPRESSOR As Integer = 3043,
                        STR_DIALBOX_AT_STAGE As Integer = 3044,
                        STR_DIALBOX_IS_INVALID_BECAUSE_THIS_STAGE_ALREADY_LINKED_WITH_INTERCOOLER As Integer = 3045,
                        STR_DIALBOX_AND_THIS_INTERCOOLER_USE_ANOTHER_COOLING_TYPE As Integer = 3046,
                        STR_DIALBOXCHOICE_DONT_MODIFY_COOLING_TYPE_FOR_STAGE As Integer = 3047,
                        STR_DIALBOXCHOICE_SET_COOLING_TYPE_AS As Integer = 3048,
                        STR_DIALBOXCHOICE_FOR_STAGE As Integer = 3049,
                        STR_DIALBOXCHOICE_AND_UNLINK_THIS_STAGE_OF_INTERCOOLER As Integer = 3050,
                        STR_DIALBOX_IS_INVALID_BECAUSE_THIS_STAGE_ALREADY_LINKED_WITH_COOLING_SYSTEM_THAT_USED_DIFFERENT_COOLING_TYPE As Integer = 3051,
                        STR_DIALBOXCHOICE_AND_UNLINKED_THIS_STAGE_OF_COOLING_SYSTEM As Integer = 3052,
                        STR_DIALBOXCHOICE_SET_COOLING_TYPE_OF_OIL_COOLER_AS As Integer = 3053,
                        STR_DIALBOX_THE_INTERCOOLER_COOLING_TYPE_FOR_COMPRESSOR As Integer = 3054,
                        STR_DIALBOXCHOICE_DONT_MODIFY_INTERCOOLER_COOLING_TYPE As Integer = 3055,
                        STR_DIALBOXCHOICE_SET_INTERCOOLER_COOLING_TYPE_AS As Integer = 3056,
                        STR_DIALBOX_IS_INVALID_BECAUSE_AFTERCOOLER_ALREADY_LINKED_WITH_CENTRALIZED_AFTERCOOLER As Integer = 3057,
                        STR_DIALBOXCHOICE_AND_UNLINKED_THIS_STAGE_OF_CENTRALIZED_AFTERCOOLER As Integer = 3058,
                        STR_DIALBOX_FOR_INDIRECT_HEAT_RECOVERY_COOLING_SYSTEM_THE_COOLING_TYPE_MUST_BE_WATER As Integer = 3059,
                        STR_DIALBOXCHOICE_UNLINKED As Integer = 3060,
                        STR_DIALBOXCHOICE_OF_THIS_COOLING_SYSTEM As Integer = 3061,
                        STR_DIALBOXCHOICE_SET_COOLING_TYPE_OF_CENTRALIZED_AFTERCOOLER As Integer = 3062,
                        STR_DIALBOXCHOICE_AS_WATER As Integer = 3063,
                        STR_DIALBOXCHOICE_SET_AFTERCOOLER_COOLING_TYPE_OF As Integer = 3064,
                        STR_DIALBOXCHOICE_TO_WATER As Integer = 3065,
                        STR_DIALBOXCHOICE_SET_INTERCOOLER_COOLING_TYPE_OF_STAGE As Integer = 3066,
                        STR_DIALBOXCHOICE_OF_COMPRESSOR As Integer = 3067,
                        STR_DIALBOXCHOICE_SET_OIL_COOLER_COOLING_TYPE_OF As Integer = 3068,
                        STR_DIALBOX_LET_THE_COOLING_SYSTEM_AS_DIRECT_HEAT_RECOVERY As Integer = 3069,
                        STR_DIALBOXCHOICE_SET_COOLING_SYSTEM_AS_INDIRECT_HEAT_RECOVERY_AND_UNLINKED_EVRY_EQUIPMENT_OF_THIS_COOLING_SYSTEM As Integer = 3070,
                        STR_COOLING_SYSTEM As Integer = 3071,
                        STR_COOLING_SYSTEM_DOTS As Integer = 3072,
                        STR_COOLING_SYSTEM_DOTS_SMALL As Integer = 3073,
                        STR_COOLING_SYSTEM_SMALL As Integer = 3074,
                        STR_NEW_COOLING_SYSTEM_DOTS As Integer = 3075,
                        STR_AIR_DELIVERY As Integer = 3076,
                        STR_AVERAGE_POWER_USAGE As Integer = 3077,
                        STR_ENERGY_AVAILABLE_IN_AIR As Integer = 3078,
                        STR_ENERGY_AVAILABLE_IN_OIL As Integer = 3079,
                        STR_DISCHARGE_TEMP As Integer = 3080,
                        STR_STAGE_UPPER As Integer = 3081,
                        STR_POWER_USAGE As Integer = 3082,
                        STR_AVERAGE_SHAFT_POWER_USAGE As Integer = 3083,
                        STR_AVERAGE_MOTOR_POWER_USAGE As Integer = 3084,
                        STR_FULL_LOAD_SHAFT_POWER_USAGE As Integer = 3085,
                        STR_FULL_LOAD_MOTOR_POWER_USAGE As Integer = 3086,
                        STR_IDEAL_FULL_LOAD_SHAFT_POWER_USAGE As Integer = 3087,
                        STR_AVERAGE_AIR_DELIVERY As Integer = 3088,
                        STR_FULL_LOAD_AIR_DELIVERY As Integer = 3089,
                        STR_COOLING_WATER_AIR_FLOW_RATE As Integer = 3090,
                        STR_ENERGY_AVAILABLE As Integer = 3091,
                        STR_INITIAL_COMPRESSED_AIR_TEMP As Integer = 3092,
                        STR_FINAL_COMPRESSED_AIR_TEMP As Integer = 3093,
                        STR_ALL_STAGES_IN_BRACKETS As Integer = 3094,
                        STR_FINAL_COOLING_WATER_AIR_TEMP As Integer = 3096,
                        STR_AIR_FLOW_RATE As Integer = 3097,
                        STR_INITIAL_OIL_TEMP As Integer = 3098,
                        STR_LMTD_IN_HEAT_EXCHANGER As Integer = 3099,
                        STR_EQUIPMENT_NOT_REQUIRED As Integer = 3100,
                        STR_BASE_SMALL As Integer = 3101,
                        STR_PROPOSED_SMALL As Integer = 3102,
                        STR_DIALBOX_NAME_OF_NEW_COMPRESSOR As Integer = 3103,
                        STR_DIALBOX_NEW_COMPRESSOR_TITLE As Integer = 3104,
                        STR_DIALBOX_NAME_OF_NEW_CENTRALIZED_AFTERCOOLER As Integer = 3105,
                        STR_DIALBOX_ADD_CENTRALIZED_AFTERCOOLER_TITLE As Integer = 3106,
                        STR_DIALBOX_NAME_OF_NEW_COOLING_SYSTEM As Integer = 3107,
                        STR_DIALBOX_NEW_COOLING_SYSTEM_TITLE As Integer = 3108,
                        STR_IN_BASE_CASE_QUESTION As Integer = 3109,
                        STR_IN_PROPOSED_CASE_QUESTION As Integer = 3110,
                        STR_MESS_BOX_DELETE_COMPRESSED_AIR_ROOM As Integer = 3111,
                        STR_MESS_BOX_DELETE_ALL_COOLING_SYSTEMS As Integer = 3112,
                        STR_COMPRESSED_AIR_RESULTS As Integer = 3113,
                        STR_COMPRESSOR_COOLING_WATER As Integer = 3114,
                        STR_BRACKET_STEP As Integer = 3115,
                        STR_OIL_COOLER_STAGE_BRACKETS As Integer = 3116,
                        STR_BRACKET_INTER As Integer = 3117,
                        STR_INLET_COOLING_WATER_AIR_TEMP As Integer = 3118,
                        STR_OUTLET_COOLING_WATER_AIR_TEMP As Integer = 3119,
                        STR_WARNING As Integer = 3120,
                        STR_COMPRESSED_AIR_SYSTEM As Integer = 3121,
                        STR_COPY As Integer = 14162

#End Region

        ''' <summary>
        ''' Backing field of DirectExtraction; it starts True, so a new controller reports direct
        ''' extraction until a caller sets it otherwise.
        ''' </summary>
        Private mboolDirectExtraction As Boolean = True

        Private marrDecimalCache As New GalviNor.Integration.Framework.BaseFramework.CachedValue(Of Object)

        Public Event CopyBaseToProposedOccur As CopyBaseToProposedOccurEventHandler
        Public Event CopyProposedToBaseOccur As CopyProposedToBaseOccurEventHandler


        ''' <summary>
        ''' Set at the end of Dispose(Boolean). It stops the handler removal and the disposal of the
        ''' models and unit manager from running a second time when Dispose is called again.
        ''' </summary>
        Private Disposed As Boolean = False

        Private FormDiagramViewer As frmDiagramViewerComp = Nothing

#Region " NEW "
        ''' <summary>
        ''' For the XML serializer, which reads the controller of a project file into a bare one;
        ''' New(CompressionData, MainController) then builds the working controller from it.
        ''' </summary>
        Public Sub New()
            MyBase.New(Nothing)
        End Sub

        ''' <summary>
        ''' Builds a working controller with fresh base and proposed models. The base constructor
        ''' stores MainController as _MainController before this body reads streams and the docking
        ''' manager from it, and the models must exist before their rooms can receive streams.
        ''' </summary>
        Public Sub New(ByVal MainController As GalviNor.Integration.Framework.BaseFramework.BaseMainController)
            MyBase.New(MainController)

            ' ShowCompressorTypeWarningBoxForOilcooler later uses this factory to create its
            ' fallback compressor.
            mobjEquipmentFactory = CompressionFactory.GetFactory

            mobjModelBase = New CompressionModel(Me)
            mobjModelProposed = New CompressionModel(Me)

            ' The base room gets the streams fetched with False and the proposed room the streams
            ' fetched with True, so each case has its own set of heat recovery streams. Both casts
            ' require the models' rooms to be CompressionRoom instances.
            DirectCast(mobjModelBase.Room, CompressionRoom).Streams = _MainController.GetAllHeatRecoveryStreams(False)
            DirectCast(mobjModelProposed.Room, CompressionRoom).Streams = _MainController.GetAllHeatRecoveryStreams(True)

            mobjDockingManager = _MainController.DockingManager

            ' Creates the unit manager and, when no results builder exists yet, a results builder
            ' bound to it; see InitializeUnitManager.
            InitializeUnitManager()


            AddEventHandlers()
        End Sub

        ''' <summary>
        ''' Rebuilds a working controller from CompressionData, the bare instance the XML serializer
        ''' produces. Me.New first creates default models, a unit manager and a results builder.
        ''' When CompressionData is present, these are replaced by copies of its models and by its
        ''' own unit manager, and the controller is validated at the end. CompressionData loses its
        ''' event handlers and its unit manager in the process.
        ''' </summary>
        Public Sub New(ByVal CompressionData As CompressionController, ByVal MainController As GalviNor.Integration.Framework.BaseFramework.BaseMainController)
            Me.New(MainController)

            mobjDockingManager = _MainController.DockingManager

            ' With Nothing, the controller keeps what Me.New built and is still validated below.
            If CompressionData IsNot Nothing Then
                ' Detaches the source's event handlers first; from here on the source only
                ' supplies data to copy or take over.
                CompressionData.RemoveEventHandlers()
                ' The default base model from Me.New is disposed, then replaced by a copy of the
                ' source's base model that also receives Me; the proposed model gets the same
                ' treatment just below.
                If mobjModelBase IsNot Nothing And TypeOf mobjModelBase Is IDisposable Then DirectCast(mobjModelBase, IDisposable).Dispose()
                mobjModelBase = New CompressionModel(DirectCast(CompressionData.ModelBase, CompressionModel), Me)

                If mobjModelProposed IsNot Nothing And TypeOf mobjModelProposed Is IDisposable Then DirectCast(mobjModelProposed, IDisposable).Dispose()
                mobjModelProposed = New CompressionModel(DirectCast(CompressionData.ModelProposed, CompressionModel), Me)

                ' Streams are assigned again on the replacement models from the current main
                ' controller, base with False and proposed with True, as in New(MainController).
                DirectCast(mobjModelBase.Room, CompressionRoom).Streams = _MainController.GetAllHeatRecoveryStreams(False)
                DirectCast(mobjModelProposed.Room, CompressionRoom).Streams = _MainController.GetAllHeatRecoveryStreams(True)

                ' The unit manager created by Me.New is disposed, which also detaches it from the
                ' main controller, before the source's unit manager replaces it. The source then
                ' drops its reference, so only this controller owns and disposes that unit manager.
                If mobjUnitManager IsNot Nothing Then mobjUnitManager.Dispose()
                mobjUnitManager = CompressionData.UnitManager
                CompressionData.mobjUnitManager = Nothing
                ' A fresh unit manager is created only when the source had none. At that point
                ' mobjUnitManager is Nothing, so InitializeUnitManager has no old instance to
                ' detach, and the results builder it makes or rebinds is replaced just below
                ' anyway.
                If mobjUnitManager Is Nothing Then InitializeUnitManager()
                ' The main controller is set on the unit manager in every case, whether it was
                ' adopted or newly created.
                mobjUnitManager.MainController = _MainController

                ' Rebuilt unconditionally so that the results builder works through the unit
                ' manager now held, whichever branch produced it.
                mobjResultsBuilder = New CompressionResultsBuilder(mobjUnitManager, Me)
                marrExpandedTreeNodes = CompressionData.ExpandedTreeNodes

            End If
            ' Runs whether or not CompressionData was given, after the models and unit manager
            ' have reached their final state.
            AddEventHandlers()


            ' Runs last on both paths, so it sees the final models, unit manager and results
            ' builder.
            ValidateAll()
        End Sub
#Region " IDisposable Support "

        ' IDisposable
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' Managed cleanup happens only on the first call with disposing True. A later call
            ' goes straight to the base Dispose and the field clearing below.
            If Not Disposed Then
                If disposing Then
                    ' Make sure to remove everything that had an event (ex: collection_CollectionCahnge
                    ' or property_PropertyChanged) attach to it or to any of it childs
                    RemoveEventHandlers()

                    ' Each owned object is disposed only if present. The models are cast to
                    ' CompressionModel here, so they must be of that type whenever set.
                    If mobjControllerCopyBox IsNot Nothing Then mobjControllerCopyBox.Dispose()
                    If mobjModelBase IsNot Nothing Then DirectCast(mobjModelBase, CompressionModel).Dispose()
                    If mobjModelProposed IsNot Nothing Then DirectCast(mobjModelProposed, CompressionModel).Dispose()
                    If mobjUnitManager IsNot Nothing Then mobjUnitManager.Dispose()
                End If
            End If
            ' MyBase.Dispose runs on every call, including repeated calls and calls with disposing
            ' False.
            MyBase.Dispose(disposing)

            ' These fields are cleared after MyBase.Dispose, so the base class can still use them
            ' while it disposes. Afterwards the controller holds none of its factory, models,
            ' results builder, unit manager or main controller.
            mobjEquipmentFactory = Nothing
            mobjModelBase = Nothing
            mobjModelProposed = Nothing
            mobjResultsBuilder = Nothing
            mobjUnitManager = Nothing
            _MainController = Nothing

            ' Set only after every field is cleared.
            Me.Disposed = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Overrides Sub Dispose()
            ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
            Dispose(True)
            ' Dispose(True) has already done all the cleanup, so finalization is suppressed.
            GC.SuppressFinalize(Me)
        End Sub
#End Region

#End Region

#Region " Business "
        ''' <summary>
        ''' Replaces the unit manager with a new one for the current _MainController. The old
        ''' instance is detached by clearing its MainController, but it is not disposed here.
        ''' </summary>
        Protected Overrides Sub InitializeUnitManager()
            If mobjUnitManager IsNot Nothing Then mobjUnitManager.MainController = Nothing
            mobjUnitManager = New CompressionUnitManager(_MainController)
            ' An existing results builder is kept and pointed at the new unit manager; a new
            ' builder is made only when none exists yet.
            If mobjResultsBuilder Is Nothing Then
                InitializeResultsBuilder()
            Else
                mobjResultsBuilder.UnitManager = mobjUnitManager
            End If
        End Sub

        ''' <summary>
        ''' The builder takes the current unit manager and Me, so a unit manager must be set before
        ''' this runs; InitializeUnitManager calls it only after assigning one.
        ''' </summary>
        Protected Overrides Sub InitializeResultsBuilder()
            mobjResultsBuilder = New CompressionResultsBuilder(mobjUnitManager, Me)
        End Sub

#End Region

#Region " CONTROLLER PROPERTIES "
        ''' <summary>
        ''' Plain stored flag that starts True; the setter keeps whatever value it is given.
        ''' </summary>
        Public Property DirectExtraction() As Boolean
            Get
                Return mboolDirectExtraction
            End Get
            Set(ByVal value As Boolean)
                mboolDirectExtraction = value
            End Set
        End Property
#End Region

        ''' <summary>
        ''' Asks the user whether a compressor should become a screw oil-injected compressor with
        ''' load/unload modulation. It returns 1 when that change was made and 0 otherwise. A null
        ''' or empty name returns 0 without a dialog, because the return value is never assigned on
        ''' that path. isProposedCase chooses the model that is searched and later updated.
        ''' </summary>
        Public Function ShowCompressorTypeWarningBoxForOilcooler(
                                                ByVal CompressorName As String,
                                                ByVal CoolingType As GalviNor.Integration.Framework.BaseFramework.Parser.enumCoolingType,
                                                ByVal isProposedCase As Boolean) As Integer

            If Not GalviNor.Util.UtilModule.IsNullOrEmptyString(CompressorName) Then
                ' Fallback compressor from the factory, used when the name is not found in the
                ' chosen model or names equipment that is not a Compressor. In that case the
                ' dialog shows this new compressor's type, and a conversion changes it and passes
                ' it to UpdateEquipment.
                Dim objCompressor As Compressor = DirectCast(mobjEquipmentFactory.CreateEquipment(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR), Compressor)
                Dim CompressionModel As CompressionModel
                If isProposedCase = False Then
                    CompressionModel = DirectCast(mobjModelBase, CompressionModel)
                Else
                    CompressionModel = DirectCast(mobjModelProposed, CompressionModel)
                End If
                ' The name is normalized through the model's ParseCompressorName before lookup,
                ' and the parsed form is the one that appears in the message.
                CompressorName = CompressionModel.ParseCompressorName(CompressorName)
                ' A None cooling type is treated as Water. The value matters only for the stage
                ' added when the user converts the compressor.
                If CoolingType = GalviNor.Integration.Framework.BaseFramework.Parser.enumCoolingType.None Then
                    CoolingType = GalviNor.Integration.Framework.BaseFramework.Parser.enumCoolingType.Water
                End If

                ' Contains is checked before Find, so a missing name keeps the fallback
                ' compressor. Equipment of another type under that name also keeps it.
                If CompressionModel IsNot Nothing Then
                    If CompressionModel.Contains(CompressorName) Then
                        Dim objEquipment As BaseEquipment = CompressionModel.Equipments.Find(CompressorName)
                        If TypeOf objEquipment Is Compressor Then
                            objCompressor = DirectCast(objEquipment, Compressor)
                        End If
                    End If
                End If
                ' Reached only when the factory gave Nothing (DirectCast of Nothing yields
                ' Nothing); it returns 0 without a dialog.
                If objCompressor Is Nothing Then
                    ShowCompressorTypeWarningBoxForOilcooler = 0
                Else
                    Dim TitleString As String = GetString(STR_DIALBOX_WARN_TYPE_COMPRESSOR_CONFLICT_TITLE)
                    ' The STR_DIALBOX_COMPRESSOR_TYPE_FOR fragment, the parsed name, the
                    ' STR_DIALBOXCHOICE_IS fragment, the current type's display string and the
                    ' closing fragment are joined with no added spaces, so any spacing must come
                    ' from the resource strings.
                    Dim MessageString As String = GetString(STR_DIALBOX_COMPRESSOR_TYPE_FOR) & CompressorName & GetString(STR_DIALBOXCHOICE_IS) &
                                              GalviNor.Integration.Framework.BaseFramework.Parser.CompressorTypeToString(objCompressor.Type_Compressor) _
                                              & GetString(STR_DIALBOX_FOR_THIS_COMPRESSOR_NO_HEAT_RECOVERY_CAN_BE_PERF)

                    ' The order of the choices sets the indexes read below: 0 keeps the type and 1
                    ' converts to ScrewOilInjected.
                    Dim listOfChoices As New List(Of String)
                    listOfChoices.Add(GetString(STR_DIALBOXCHOICE_DONT_MODIFY_COMPRESSOR_TYPE))
                    listOfChoices.Add(GetString(STR_DIALBOXCHOICE_SET_COMPRESSOR_TYPE_AS) &
                         GalviNor.Integration.Framework.BaseFramework.Parser.CompressorTypeToString(GalviNor.Integration.Framework.BaseFramework.Parser.CompressorType.ScrewOilInjected))

                    Dim objForm As New DescisionDialogBox(TitleString, MessageString, listOfChoices)
                    ' Any index other than 1 leaves the compressor untouched and returns 0.
                    Select Case objForm.GetSelectedIndex
                        Case 0  ' Don't change type, abort asociation
                            ShowCompressorTypeWarningBoxForOilcooler = 0
                        Case 1  ' Auto set Screw Oil-Injected
                            ' A conversion sets both the type and LoadUnload modulation, then adds
                            ' one stage that carries the cooling type and the compressor's name.
                            objCompressor.Type_Compressor = GalviNor.Integration.Framework.BaseFramework.Parser.CompressorType.ScrewOilInjected
                            objCompressor.ModulationStrategy = GalviNor.Integration.Framework.BaseFramework.Parser.ModulationStrategy.LoadUnload

                            Dim objCompressorStage As New CompressorStage
                            objCompressorStage.CoolingType = CoolingType
                            objCompressorStage.Name = objCompressor.Name
                            ' The stage goes into the CompressorStage collection under key -2. If
                            ' the caller passed CoolingType None, this stage becomes Water-cooled
                            ' because of the substitution above.
                            objCompressor.CompressorStage.Add(-2, objCompressorStage)

                            ' The changed compressor is passed to UpdateEquipment together with
                            ' the model chosen by isProposedCase.
                            UpdateEquipment(objCompressor, CompressionModel, True)
                            ShowCompressorTypeWarningBoxForOilcooler = 1
                        Case Else
                            ShowCompressorTypeWarningBoxForOilcooler = 0
                    End Select
                End If
            End If
        End Function

    End Class
End Namespace
