' Declares the state, constants and events of a controller that gathers heat exchanger and process
' stream data for pinch analysis and reports changes to the user interface. The class inherits
' AUIController and can compare ProcessStream objects because it implements IComparer(Of
' ProcessStream). It holds the extracted exchangers and streams, the pinch points, a DllCanPinch
' object, the selected modules, the result units and several form controls, so the instance itself
' is the shared state that these members work on. Events let subscribers react when streams,
' exchangers, diagnoses, the minimum temperature difference or exchanger comments change, or when
' items are validated. Dummy streams are set 1 degree apart, 1000 to 999 for hot and -100 to -99
' for cold, so a hot dummy cools and a cold dummy warms.
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports System.Xaml
Imports System.Collections.Generic
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.HeatExchange.PinchI.PinchPoint
Imports GalviNor.Integration.Framework.HeatExchange.PinchI.CanPinch
Imports GalviNor.Integration.Framework.UtilitySystem
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Util
Imports GalviNor.Units.Common
Imports GalviNor.Util.Collections
Imports GalviNor.Util.Extensions

Namespace HeatExchange.PinchI

  ''' <summary>
  ''' Analyse Global controlles with its subclasses and the configuration file linked to it.
  ''' </summary>
  Partial Public Class AnalyseGlobaleController
    Inherits AUIController
    Implements IComparer(Of ProcessStream)

#Region "Event declarations"


    ''' <summary>
    ''' Each event has its own handler delegate type, so a subscriber must match that delegate's
    ''' signature and not a shared one.
    ''' </summary>
    Public Event ModuleInformationUpdated As ModuleInformationUpdatedEventHandler
    Public Event HeatExchangersUpdated As HeatExchangersUpdatedEventHandler
    Public Event StreamsUpdated As StreamsUpdatedEventHandler
    Public Event DiagnosisListUpdated As DiagnosisListUpdatedEventHandler
    Public Event ExchangerValidated As ExchangerValidatedEventHandler
    Public Event UnmatchedStreamValidated As UnmatchedStreamValidatedEventHandler
    Public Event DeltaTUpdated As DeltaTUpdatedEventHandler
    Public Event DeltaTValidated As DeltaTValidatedEventHandler
    Public Event ExchangerCommentChanged As ExchangerCommentChangedEventHandler
    Public Event IncludeEffluentChanged As IncludeEffluentChangedEventHandler


#End Region

#Region "Class members"

    ''' <summary>
    ''' Compile-time name string for the controller; its text is "ModuleGlobalController" and not
    ''' the class name.
    ''' </summary>
    Private Const mstrName As String = "ModuleGlobalController"

    ''' <summary>
    ''' Integer keys named after messages, titles and labels; they are Private, so only code inside
    ''' this class can refer to them by name.
    ''' </summary>
    Private Const STR_EXTRACT_DATA_FROM_UTILITY_SYSTEMS As Integer = 529
    Private Const STR_MINIMUM_TEMP_APPROACH_OUTSIDE_EXPECTED_RANGE_OPERATION As Integer = 2133
    Private Const STR_MINIMUM_TEMP_APPROACH_INVALID As Integer = 2134
    Private Const STR_BRACKET_STEP As Integer = 3115
    ''' <summary>
    ''' These two keys name no subject, unlike the field-specific keys around them.
    ''' </summary>
    Private Const _IS_INVALID As Integer = 3202
    Private Const _IS_OUTSIDE_OF_THE_EXPECTED_RANGE As Integer = 3203
    Private Const STR_DUTY_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 7104
    Private Const STR_DUTY_IS_INVALID As Integer = 7105
    Private Const STR_HOT_INITIAL_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 7108
    Private Const STR_HOT_INITIAL_TEMP_IS_INVALID As Integer = 7109
    Private Const STR_HOT_FINAL_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 7110
    Private Const STR_HOT_FINAL_TEMP_IS_INVALID As Integer = 7111
    Private Const STR_COLD_INITIAL_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 7114
    Private Const STR_COLD_INITIAL_TEMP_IS_INVALID As Integer = 7115
    Private Const STR_COLD_FINAL_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 7116
    Private Const STR_COLD_FINAL_TEMP_IS_INVALID As Integer = 7117
    Private Const STR_HOT_INIT_TEMP_MUST_BE_HIGHER_THEN_HOT_FINAL_TEMP As Integer = 7127

    ''' <summary>
    ''' These keys are numbered 7134 to 7173 in the same order as they are listed.
    ''' </summary>
    Private Const STR_DATA As Integer = 7134
    Private Const STR_LIST_OF_STREAMS As Integer = 7135
    Private Const STR_CALCULATING As Integer = 7136
    Private Const STR_ANALYSIS As Integer = 7137
    Private Const STR_CURVES As Integer = 7138
    Private Const STR_EXCHANGER_PARSING_FAILED_IMPORT_OPERATION_CANCELLED As Integer = 7140
    Private Const STR_EXCEL_FILES_ALL_FILES As Integer = 7141
    Private Const STR_HEAT_EXCHANGERS_SMALL As Integer = 7142

    Private Const STR_TMIN_2_HOT_STREAM_OUTSIDE_EXPECTED_RANGE_OF_OPERATON As Integer = 7143
    Private Const STR_TMIN_2_HOT_STREAM_IS_INVALID As Integer = 7144
    Private Const STR_FLUID_TYPE_HOT_STREAM_NOT_DEFINE As Integer = 7145
    Private Const STR_HOT_STREAM_NOT_DEFINE As Integer = 7146
    Private Const STR_INIT_TEMP_MUST_BE_HIGHER_THEN_FINAL_TEMP_COLD_STREAM As Integer = 7147
    Private Const STR_TMIN_2_COLD_STREAM_OUTSIDE_EXPECTED_RANGE_OF_OPERATON As Integer = 7148
    Private Const STR_TMIN_2_COLD_STREAM_IS_INVALID As Integer = 7149
    Private Const STR_FLUID_TYPE_COLD_STREAM_NOT_DEFINE As Integer = 7150
    Private Const STR_HOT_STREAM_WITH_FLUID_TYPE As Integer = 7151
    Private Const STR_CAN_NOT_BE_MATCH_WITH_COLD_STREAM_HAVING_FLUID_TYPE_ENVIRONMENT As Integer = 7152
    Private Const STR_COLD_STREAM_NOT_DEFINE As Integer = 7153
    Private Const STR_INIT_TEMP_COLD_STREAM_MUST_BE_LOWER_OR_EQUAL_THEN_FINAL_TEMP_HOT_STREAM As Integer = 7154
    Private Const STR_INIT_TEMP_HOT_STREAM_MUST_BE_HIGHER_OR_EQUAL_THEN_FINAL_TEMP_COLD_STREAM As Integer = 7155
    Private Const STR_INIT_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATON As Integer = 7156
    Private Const STR_INIT_TEMP_IS_INVALID As Integer = 7157
    Private Const STR_FINAL_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATON As Integer = 7158
    Private Const STR_FINAL_TEMP_IS_INVALID As Integer = 7159
    Private Const STR_TMIN_OUTSIDE_EXPECTED_RANGE_OF_OPERATON As Integer = 7160
    Private Const STR_TMIN_IS_INVALIDE As Integer = 7161
    Private Const STR_FLUID_TYPE_NOT_DEFINE As Integer = 7162
    Private Const STR_THE_FLUID_TYPE As Integer = 7163
    Private Const STR_ONLY_POSSIBLE_FOR_COLD_STREAM As Integer = 7164
    Private Const STR_ONLY_POSSIBLE_FOR_HOT_STREAM As Integer = 7165
    Private Const STR_NO_EXCHANGER_HAVE_BEEN_EXTRACT_FROM_SELECTED_MODULES As Integer = 7166
    Private Const STR_ZERO_EXCHANGERS_EXTRACTS As Integer = 7167
    Private Const STR_EXTRACTED_DATA_WILL_BE_OVERWRITTEN_DO_YOU_WANT_TO_CONTINUE As Integer = 7168
    Private Const STR_CONFIRMATION_REQUIRED As Integer = 7169

    ''' <summary>
    ''' Public, unlike the other keys, so code outside the class can use these three values and
    ''' would be affected if they changed.
    ''' </summary>
    Public Const STR_ENTHALPY As Integer = 7170
    Public Const STR_TEMPERATURE As Integer = 7171
    Public Const STR_THRESHOLD As Integer = 7172

    Private Const STR_HEAT_EXCHANGERS_THAT_HAVE_INCONSISTANT_INPUT_DATA_NOT_INCLUDED_IN_ANALYSIS As Integer = 7173
    Private Const STR_INCONSISTANT_INPUT_DATA_TITLE As Integer = 7174
    Private Const STR_STEAM_PRESSURE_TOO_LOW_TO_HEAT_THE_COLD_STREAM_UP_TO_ITS_FINAL_TEMP As Integer = 7175


    Private Const STR_UNMATCHED_STREAMS_CONVERTED As Integer = 7191
    Private Const STR_NO_EXCHANGERS_FOUND_UNMATCHED_CONVERTED As Integer = 7192
    Private Const STR_NO_EXCHANGERS_OR_UNMATCHED_FOUND As Integer = 7193
    Private Const STR_PROCESS_HEATING_AND_COOLING As Integer = 8019


#Region "ANALYSIS_TYPE ENUM"
    ''' <summary>
    ''' Three string values stand in for an enumeration of positions, so any code that matches
    ''' against them must use this exact uppercase text.
    ''' </summary>
    Public Const SOURCE_BELOW As String = "BELOW"
    Public Const SOURCE_CROSSING As String = "CROSSING"
    Public Const SOURCE_ABOVE As String = "ABOVE"



    ''' <summary>
    ''' Axis intervals for four graphs, given as X and Y pairs; graphs 3 and 4 swap the scales of
    ''' graphs 1 and 2, for example graph 1 has X 250 and Y 10 while graph 3 has X 5 and Y 250.
    ''' </summary>
    Public Const GRAPH_1_X_AXIS_INTERVAL As Integer = 250
    Public Const GRAPH_1_Y_AXIS_INTERVAL As Integer = 10
    Public Const GRAPH_2_X_AXIS_INTERVAL As Integer = 100
    Public Const GRAPH_2_Y_AXIS_INTERVAL As Integer = 10
    Public Const GRAPH_3_X_AXIS_INTERVAL As Integer = 5
    Public Const GRAPH_3_Y_AXIS_INTERVAL As Integer = 250
    Public Const GRAPH_4_X_AXIS_INTERVAL As Integer = 5
    Public Const GRAPH_4_Y_AXIS_INTERVAL As Integer = 250

#End Region

    ''' <summary>
    ''' The instance that the pinch calculation goes through, kept on the controller so it is shared
    ''' by all of the controller's methods.
    ''' </summary>
    Private mobjDllCanPinch As DllCanPinch

    ''' <summary>
    ''' Pinch points kept on the controller so that later steps can read them after they are set.
    ''' </summary>
    Private marrPinchPoints As PinchPointCollection


    ''' <summary>
    ''' The form that this controller drives; the controller keeps the reference for as long as it
    ''' lives.
    ''' </summary>
    Private mfrmAnalyseGlobale As frmModuleGlobal

    ''' <summary>
    ''' The exchanger data and the stream data are kept as two separate collections, so a change to
    ''' one is not reflected in the other unless code copies it across.
    ''' </summary>
    Private marrDataExchangers As HeatExchangers
    Private marrDataStreams As ProcessStreams

    ''' <summary>
    ''' Modules chosen as data sources, stored as selection structures.
    ''' </summary>
    Private mlstModules As List(Of structModuleSelection)

    ''' <summary>
    ''' Sorted by the enumeration key, so results come out in enumeration order; each entry pairs a
    ''' result kind with the measure that carries its unit.
    ''' </summary>
    Private marrResultsSummaryFieldsUnit As SerializableSortedList(Of AnalysisType.enumAnalysisResults, AMeasure)


    ''' <summary>
    ''' Form controls held directly by the controller so it can read or change them, including two
    ''' radio buttons for choosing the basis of the analysis.
    ''' </summary>
    Private mobjAnalysisBasedOnBox As Windows.Forms.Control
    Private mrbHeatExchanger As Windows.Forms.RadioButton
    Private mrbStreamOnly As Windows.Forms.RadioButton
    Private mobjImportBox As Windows.Forms.Control


    ''' <summary>
    ''' Shared and neither Const nor ReadOnly, so any code can replace this 1 kW value, and the
    ''' change applies to every instance of the class.
    ''' </summary>
    Public Shared MINIMUM_DUTY_ENERGY As HeatLoad = New HeatLoad(1D, HeatLoad.Unit.KiloWatt)

    ''' <summary>
    ''' Dummy hot stream default temperature.
    ''' </summary>
    Public Const HOT_DUMMY_STREAM_INITIAL_TEMPERATURE As Decimal = 1000D

    ''' <summary>
    ''' Dummy hot stream default final temperature.
    ''' </summary>
    Public Const HOT_DUMMY_STREAM_FINAL_TEMPERATURE As Decimal = 999D

    ''' <summary>
    ''' Dummy cold stream default temperature.
    ''' </summary>
    Public Const COLD_DUMMY_STREAM_INITIAL_TEMPERATURE As Decimal = -100D

    ''' <summary>
    ''' Dummy cold stream default final temperature.
    ''' </summary>
    Public Const COLD_DUMMY_STREAM_FINAL_TEMPERATURE As Decimal = -99D
#End Region

  End Class
End Namespace
