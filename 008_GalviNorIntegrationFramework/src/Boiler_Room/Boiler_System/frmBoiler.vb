' Declares the state of a Windows Forms form that sets a base case beside a proposed case for a
' boiler. Paired fields hold the base and proposed boiler, deaerator and feedwater objects, and
' paired radio buttons and text boxes hold the base and proposed deaerator settings. The class
' implements the generic IBoilerForm interface twice, once closed over Boiler and once over
' BoilerCombustion, as well as the non-generic IBoilerForm. Each closed generic form is a separate
' contract the class must satisfy. Integer constants give numeric identifiers for captions and
' help entries, a cached value holds computed boiler results, and a public event reports deaerator
' updates.
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Boiler_Room.Diagram_Viewer
Imports GalviNor.Integration.Framework.HeatExchange.Stream.BoilerStreams
Imports GalviNor.Integration.Framework.Stream.Stream_System
Imports GalviNor.Integration.Framework.BaseFramework.Measure_System
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Util.Form
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Stream.Insulator_System
Imports GalviNor.Util.Collections
Imports GalviNor.Util
Imports GalviNor.Util.Validation

Namespace Boiler_Room.Boiler_System
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Public Class frmBoiler
        Inherits System.Windows.Forms.Form
        Implements BoilerRoom_System.IBoilerForm, BoilerRoom_System.IBoilerForm(Of Boiler) _
        , BoilerRoom_System.IBoilerForm(Of BoilerCombustion) _
        , BaseFramework.View.IForm _
       , BaseFramework.View.IMultiLangualForm, BaseFramework.View.IHelpForm

        ''' <summary>
        ''' Nine ucLineNode controls follow, one per result line from steam production through steam
        ''' users. WithEvents lets Handles clauses in this class bind directly to their events, and
        ''' reassigning one of these fields moves the handlers to the new control.
        ''' </summary>
        Friend WithEvents LineSteamProduction As BaseFramework.CustomControl.ucLineNode
        Friend WithEvents LineFuelConsumption As BaseFramework.CustomControl.ucLineNode
        Friend WithEvents LineCombustionAirFlowRate As BaseFramework.CustomControl.ucLineNode
        Friend WithEvents LineEnergyFlueGas As BaseFramework.CustomControl.ucLineNode
        Friend WithEvents LineEnergyBlowdown As BaseFramework.CustomControl.ucLineNode
        Friend WithEvents LineSteamCost As BaseFramework.CustomControl.ucLineNode
        Friend WithEvents LineCO2Emissions As BaseFramework.CustomControl.ucLineNode
        Friend WithEvents LineAnnualFuelCost As BaseFramework.CustomControl.ucLineNode
        Friend WithEvents LineSteamUsers As BaseFramework.CustomControl.ucLineNode
        Friend WithEvents lblXExcessair As System.Windows.Forms.Label
        Friend WithEvents lblXAirPreheatingSequence As System.Windows.Forms.Label
        Friend WithEvents lblXFeedwaterPreheatingSequence As System.Windows.Forms.Label
        Friend WithEvents cmdHelpAirPreheatingSequence As System.Windows.Forms.PictureBox
        Friend WithEvents lblXCombustionCO As System.Windows.Forms.Label
        ''' <summary>
        ''' Each case has its own Panel holding a temperature and a pressure radio button. Windows
        ''' Forms makes the RadioButtons inside one container mutually exclusive, so the two panels
        ''' let the base pair and the proposed pair each keep their own selection. Moving a button
        ''' into the other panel would tie its state to the other case.
        ''' </summary>
        Friend WithEvents PanelRadioProposed As System.Windows.Forms.Panel
        Friend WithEvents radioProposedTemperature As System.Windows.Forms.RadioButton
        Friend WithEvents radioProposedPressure As System.Windows.Forms.RadioButton
        Friend WithEvents PanelRadioBase As System.Windows.Forms.Panel
        Friend WithEvents radioBaseTemperature As System.Windows.Forms.RadioButton
        Friend WithEvents radioBasePressure As System.Windows.Forms.RadioButton
        ''' <summary>
        ''' Separate pressure text boxes for the base and the proposed deaerator, matching the two
        ''' radio panels above.
        ''' </summary>
        Friend WithEvents txtBaseDeaeratorPressure As System.Windows.Forms.TextBox
        Friend WithEvents txtProposedDeaeratorPressure As System.Windows.Forms.TextBox

#Region "Variables and Properties"

        ''' <summary>
        ''' Unlike the Integer identifiers below, this constant is a String whose value is the text
        ''' "20", not a number. It is Public, so code outside the form can read it, and it must be
        ''' converted wherever a numeric temperature is needed.
        ''' </summary>
        Public Const STR_FLUEGAS_LOWER_TEMPERATURE As String = "20"

#Region "Private Constants, variables and Properties"
        'INDEX TAB
        Const INDEX_TAB_FUELS As Integer = 1
        ''' <summary>
        ''' These are Integer identifiers, not text. They are grouped by meaning rather than by
        ''' value, so two names that share a number cannot be told apart by any code that receives
        ''' the value.
        ''' </summary>
        Private Const STR_GJ_PER_YR As Integer = 106
        Private Const STR_COST_PER_T_YR As Integer = 107
        Private Const STR_T_PER_YR As Integer = 108
        Private Const STR_COST_PER_YR As Integer = 109
        Private Const STR_H_PER_YR As Integer = 110
        Private Const STR_CFM As Integer = 111
        Private Const STR_BOILER As Integer = 523
        Private Const STR_DELETE As Integer = 557
        Private Const STR_RENAME As Integer = 563
        Private Const STR_BASE_SMALL As Integer = 900
        Private Const STR_PROPOSED_SMALL As Integer = 901
        ''' <summary>
        ''' Int32 is the same type as Integer in Visual Basic, so this constant mixes freely with
        ''' the other identifiers despite the different spelling.
        ''' </summary>
        Private Const STR_EXCESS_AIR As Int32 = 1024
        'NEW STR
        Private Const STR_GENERAL_DESCRIPTION As Integer = 1200
        Private Const STR_UNIT As Integer = 1201
        Private Const STR_BASE_CASE As Integer = 1202
        Private Const STR_PROPOSED_CASE As Integer = 1203
        Private Const STR_STEAM_LOAD_VARIATION As Integer = 1204
        Private Const STR_FUEL_TYPE As Integer = 1205
        Private Const STR_BOILER_CAPACITY As Integer = 1206
        Private Const STR_STEAM_PRODUCTION As Integer = 1207
        Private Const STR_OPERATING_PRESSURE As Integer = 1208
        Private Const STR_SUPERHEAT As Integer = 1209
        Private Const STR_SATURATION_TEMP As Integer = 1210
        Private Const STR_BLOWDOWN_RATE As Integer = 1211
        Private Const STR_OPERATING_HOURS As Integer = 1212
        Private Const STR_FLUE_GAS_TEMP_BEFORE_AIR_HEATER As Integer = 1213
        Private Const STR_COMBUSTION_AIR_INIT_TEMP As Integer = 1214
        Private Const STR_RELATIVE_HUMIDITY_INIT_TEMP As Integer = 1215
        Private Const STR_COMBUSTION_AIR_PREHEAT As Integer = 1216
        Private Const STR_COMBUSTION_AIR_FINAL_TEMP As Integer = 1217
        Private Const STR_COMBUSTION_CONDITION As Integer = 1218
        Private Const STR_ASHES_TEMP As Integer = 1219
        Private Const STR_ECONOMIZER_FEEDWATER_PREHEAT As Integer = 1220
        Private Const STR_ECONOMIZER_AIR_PREHEAT As Integer = 1221
        Private Const STR_FLUE_GAS_TEMP_BEFORE_FEEDWATER_ECONOMIZER As Integer = 1222
        Private Const STR_TEMP_BEFORE_AIR_PREHEAT As Integer = 1223
        Private Const STR_FLUE_GAS_FINAL_TEMP As Integer = 1224
        ''' <summary>
        ''' The values 1279 and 1280 sit beside the related temperature entries although they are
        ''' out of numeric sequence. Where a constant is declared has no effect on its value.
        ''' </summary>
        Private Const STR_TEMP_BEFORE_PREHEATERS As Integer = 1279
        Private Const STR_TEMP_AFTER_WATER_PREHEATER As Integer = 1280
        Private Const STR_CONNECTION As Integer = 1225
        Private Const STR_DEAERATOR As Integer = 1226
        Private Const STR_DEAERATOR_NAME As Integer = 1227
        Private Const STR_FEEDWATER_NAME As Integer = 1228
        Private Const STR_RESULTS As Integer = 1229
        Private Const STR_BASE As Integer = 1230
        Private Const STR_PROPOSED As Integer = 1231
        Private Const STR_DIFFERENCE As Integer = 1232
        Private Const STR_BOILER_EFFICIENCY As Integer = 1233
        Private Const STR_HEAT_LOSS As Integer = 1234
        Private Const STR_DRY_FLUE_GAS_LOSS As Integer = 1235
        Private Const STR_FLUE_GAS_LOSS_MOISTURE As Integer = 1236
        Private Const STR_RADIATION_CONVECTION_LOSS As Integer = 1237
        Private Const STR_CO_LOSS As Integer = 1238
        Private Const STR_ASHES_LOSS As Integer = 1239
        Private Const STR_FUEL_USAGE As Integer = 1240
        Private Const STR_ANNUAL_FUEL_USAGE As Integer = 1241
        Private Const STR_COMBUSTION_AIR_FLOW_RATE As Integer = 1242
        Private Const STR_ENERGY_AVAILABLE_FLUE_GAS As Integer = 1243
        Private Const STR_FLUE_GAS_FLOW_RATE As Integer = 1244
        Private Const STR_FLUE_GAS_TEMP As Integer = 1245
        Private Const STR_FLUE_GAS_WATER_DEW_POINT As Integer = 1246
        Private Const STR_HEAT_RECOVERY_FEEDWATER_ECONOMIZER As Integer = 1247
        Private Const STR_ENERGY_AVAILABLE_BLOWDOWN As Integer = 1248
        Private Const STR_BLOWDOWN_FLOW_RATE As Integer = 1249
        Private Const STR_BLOWDOWN_TEMP As Integer = 1250
        Private Const STR_STEAM_COST As Integer = 1251
        Private Const STR_STEAM_COST_ANNUAL_COST As Integer = 1252
        Private Const STR_CO2_EMISSIONS As Integer = 1253
        Private Const STR_ANNUAL_FUEL_COST As Integer = 1254
        Private Const STR_FLUE_GAS As Integer = 1255
        Private Const STR_PROCESS_STEAM_REDUCTION As Integer = 1256
        Private Const STR_COMBUSTION_AIR_SMALL As Integer = 1414
        Private Const STR_DEAERATOR_OPERATING_TEMPERATURE As Integer = 1502
        Private Const STR_DEAERATOR_OPERATING_PRESSURE As Integer = 1503
        Private Const STR_MAKEUP_WATER_INIT_TEMP As Integer = 1703
        Private Const STR_PERCENT_MAKEUP_WATER As Integer = 1704
        Private Const STR_CONDENSATE_RETURN_TEMP As Integer = 1705
        Private Const STR_VIEW_HEAT_RECOVERY_SEQUENCE As Integer = 1706
        Private Const STR_AIR_PREHEATING_SEQUENCE As Integer = 1715
        Private Const STR_FEEDWATER_PREHEATING_SEQUENCE As Integer = 1716
        Private Const STR_CO2_IN_FLUEGAS As Integer = 1719


        'HELP
        Private Const STR_HELP_STEAM_LOAD_VARIATION As Integer = 20014
        ''' <summary>
        ''' Help identifiers occupy the 20000 range, well apart from the caption identifiers above,
        ''' which run from 106 to 1719.
        ''' </summary>
        Private Const STR_HELP_FUEL_TYPE As Integer = 20015
        Private Const STR_HELP_BOILER_CAPACITY As Integer = 20016
        Private Const STR_HELP_STEAM_PRODUCTION As Integer = 20017
        Private Const STR_HELP_OPERATING_PRESSURE As Integer = 20018
        Private Const STR_HELP_SUPERHEAT As Integer = 20019
        Private Const STR_HELP_STEAM_TEMP As Integer = 20020
        Private Const STR_HELP_BLOWDOWN_RATE As Integer = 20021
        Private Const STR_HELP_OPERATING_HOURS As Integer = 20022
        Private Const STR_HELP_COMBUSTION_AIR_PREHEAT As Integer = 20023
        Private Const STR_HELP_COMBUSTION_AIR_INIT_TEMP As Integer = 20024
        Private Const STR_HELP_RELATIVE_HUMIDITY_INIT_TEMP As Integer = 20025
        Private Const STR_HELP_TEMP_BEFORE_AIR_PREHEAT As Integer = 20026
        Private Const STR_HELP_COMBUSTION_AIR_FINAL_TEMP As Integer = 20027
        Private Const STR_HELP_FLUE_GAS_O2 As Integer = 20028
        Private Const STR_HELP_FLUE_GAS_CO As Integer = 20029
        Private Const STR_HELP_ECONOMIZER_FEEDWATER_PREHEAT As Integer = 20030
        Private Const STR_HELP_FLUE_GAS_TEMP_BEFORE_FEEDWATER_ECONOMIZER As Integer = 20031
        Private Const STR_HELP_FLUE_GAS_TEMP_BEFORE_AIR_HEATER As Integer = 20032
        Private Const STR_HELP_FLUE_GAS_FINAL_TEMP As Integer = 20033
        Private Const STR_HELP_DEAERATOR As Integer = 20035
        ''' <summary>
        ''' STR_HELP_ASHES_TEMP (20034) is declared after 20035. Declaration order does not matter;
        ''' only the number does.
        ''' </summary>
        Private Const STR_HELP_ASHES_TEMP As Integer = 20034
        Private Const STR_HELP_DEAERATOR_NAME As Integer = 20036
        Private Const STR_HELP_FEEDWATER_NAME As Integer = 20037
        Private Const STR_HELP_DEAERATOR_OPERATING_TEMP As Integer = 20039
        Private Const STR_HELP_DEAERATOR_OPERATING_PRESSURE As Integer = 20040
        Private Const STR_HELP_MAKEUP_WATER_INIT_TEMP As Integer = 20048
        Private Const STR_HELP_PERCENT_MAKEUP_WATER As Integer = 20049
        Private Const STR_HELP_CONDENSATE_RETURN_TEMP As Integer = 20050
        Private Const STR_HELP_VIEW_HEAT_RECOVERY_SEQUENCE As Integer = 20051
        ''' <summary>
        ''' This constant has the same value, 1706, as STR_VIEW_HEAT_RECOVERY_SEQUENCE, so the two
        ''' names are interchangeable wherever the value is used. Changing either number separates
        ''' them.
        ''' </summary>
        Private Const STR_SHOW_COMBUSTION_AIR_PREHEATING As Integer = 1706
        Private Const STR_HELP_BOILER_RESULTS As Integer = 20144

#Region "Other Steam Users and water heater "
        ''' <summary>
        ''' Captions 1282 to 1288 cover other steam users and the water heater, continuing the
        ''' numbering after 1279 and 1280.
        ''' </summary>
        Private Const STR_STEAM_USERS As Integer = 1282
        Private Const STR_HAS_WATER_HEATER As Integer = 1283
        Private Const STR_WATER_HEATER_TARGET_TEMPERATURE As Integer = 1284
        Private Const STR_SOOTHBLOWING As Integer = 1285
        Private Const STR_PULVERIZATION As Integer = 1286
        Private Const STR_OTHER_RELATIVE_STEAM_USAGE As Integer = 1287
        Private Const STR_OTHER_CONSTANT_STEAM_USAGE As Integer = 1288
#End Region
#End Region

#Region "Class Variables"
        ''' <summary>
        ''' The base and proposed boilers are held through the IBoiler interface, so any
        ''' implementation can fill either slot. The two fields are independent references, so
        ''' changing one does not change the other.
        ''' </summary>
        Private mobjBaseBoiler As IBoiler
        Private mobjProposedBoiler As IBoiler
        ''' <summary>
        ''' The deaerators are also interface-typed, while the feedwater fields below use the
        ''' concrete FeedwaterStream class.
        ''' </summary>
        Private mobjBaseDeaerator As IDeaerator
        Private mobjProposedDeaerator As IDeaerator
        Private mobjBaseFeedwater As FeedwaterStream
        Private mobjProposedFeedwater As FeedwaterStream
        ''' <summary>
        ''' Typed as the IBoilerFormController interface, so the form depends on that contract
        ''' rather than on one concrete class.
        ''' </summary>
        Private mobjController As IBoilerFormController
        ''' <summary>
        ''' Like every Boolean field, this flag is False when the form object is constructed and
        ''' stays so until code sets it.
        ''' </summary>
        Private mboolIsLoading As Boolean

        Private mobjHighlightManager As HighlightManager
        ''' <summary>
        ''' None of these object fields has an initializer, so each one is Nothing until assigned.
        ''' Calling a member through one of them before then throws a NullReferenceException.
        ''' </summary>
        Private mobjCalculCache As CachedValue(Of structBoilerActualResults)


#End Region

        Private mstructResults As structBoilerLineNodes

#End Region 'Variables and Properties

#Region "Events and delegates"

        ''' <summary>
        ''' Raised with an UpdateEquipmentArg(Of Deaerator), so handlers receive the concrete
        ''' Deaerator type. The deaerator fields above, by contrast, are typed as IDeaerator.
        ''' </summary>
        Public Event DeaeratorUpdated As EventHandler(Of UpdateEquipmentArg(Of Deaerator))

#Region "others"
        ''' <summary>
        ''' Holds a frmDiagramViewer reference that starts as Nothing, so it has to be created
        ''' before it can be shown or used.
        ''' </summary>
        Private diagramViewerForm As frmDiagramViewer
#End Region


#End Region 'Events and delegates

    End Class

End Namespace
