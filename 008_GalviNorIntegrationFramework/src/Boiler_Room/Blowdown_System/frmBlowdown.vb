Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System

Namespace Boiler_Room.Blowdown_System
    ''' <summary>
    ''' Form to enter data related to <see cref="Blowdown"/>
    ''' </summary>
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Public Class frmBlowdown
        Inherits System.Windows.Forms.Form
        Implements IBoilerForm, IBoilerForm(Of Blowdown), IBoilerLinkForm, Framework.BaseFramework.View.IForm, Framework.BaseFramework.View.IMultiLangualForm, Framework.BaseFramework.View.IHelpForm

        'Required by the Windows Form Designer

        Friend WithEvents cmdHelpFlashStreamHeatRecovery As System.Windows.Forms.PictureBox
        Friend WithEvents cmdHelpStreamNameFlashStream As System.Windows.Forms.PictureBox
        Friend WithEvents cmdHelpDeaeratorName As System.Windows.Forms.PictureBox
        Friend WithEvents cmdHelpUseBaseCaseLiquidHeatRecovery As System.Windows.Forms.PictureBox
        Friend WithEvents cmdHelpEnergyRecoveryInLiquid As System.Windows.Forms.PictureBox
        Friend WithEvents cmdHelpStreamNameLiquid As System.Windows.Forms.PictureBox
        Friend WithEvents UcCollapsiblePanel7 As BaseFramework.CustomControl.ucCollapsiblePanel
        ''' <summary>
        ''' Same FlowLayoutPanel rule: the position of each line follows its index in Controls. A
        ''' hidden line takes no space.
        ''' </summary>
        Friend WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
        Friend WithEvents LineBlowdownFlowRate As BaseFramework.CustomControl.ucLineNode
        Friend WithEvents LineEnergyAvailableInFlashSteam As BaseFramework.CustomControl.ucLineNode
        Friend WithEvents LineEnergyAvailableInBlowdownWater As BaseFramework.CustomControl.ucLineNode
        Friend WithEvents UcCollapsiblePanel6 As BaseFramework.CustomControl.ucCollapsiblePanel
        ''' <summary>
        ''' Same FlowLayoutPanel rule: the position of each line follows its index in Controls. A
        ''' hidden line takes no space.
        ''' </summary>
        Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
        Friend WithEvents LineFlashHeatRecovery As BaseFramework.CustomControl.ucLineNode
        Friend WithEvents LineFlashRemainingEnergy As BaseFramework.CustomControl.ucLineNode
        Friend WithEvents LineFlashStreamDeaeratorName As BaseFramework.CustomControl.ucLineNode
        Friend WithEvents LineLiquidHeatRecovery As BaseFramework.CustomControl.ucLineNode
        Friend WithEvents LineBlowdownFinalTemperature As BaseFramework.CustomControl.ucLineNode
        Friend WithEvents LineLiquidRemainingenergy As BaseFramework.CustomControl.ucLineNode
        Friend WithEvents LineLiquidStream As BaseFramework.CustomControl.ucLineNode
        Friend WithEvents LineLMTD As BaseFramework.CustomControl.ucLineNode
        Friend WithEvents UcEquipmentBar1 As BaseFramework.CustomControl.ucEquipmentBar

#Region "Constants related to Ressources Str IDs"
        ''' <summary>STR_ID 564: Window title </summary>
        Private Const STR_BLOWDOWN As Integer = 564
        ''' <summary>STR_ID 900: Base initial </summary>
        Private Const STR_BASE_SMALL As Integer = 900
        ''' <summary>STR_ID 901: Proposed initial </summary>
        Private Const STR_PROPOSED_SMALL As Integer = 901
        ''' <summary>STR_ID: 1093 Heat recovery</summary>
        Private Const STR_HEAT_RECOVERY As Integer = 1093
        ''' <summary>STR_ID: 1201 Unit</summary>
        Private Const STR_UNIT As Integer = 1201
        ''' <summary>STR_ID: 1202 Base Case</summary>
        Private Const STR_BASE_CASE As Integer = 1202
        ''' <summary>STR_ID: 1203 Proposed Case</summary>
        Private Const STR_PROPOSED_CASE As Integer = 1203
        ''' <summary>STR_ID: 1225 Connection</summary>
        Private Const STR_CONNECTION As Integer = 1225
        ''' <summary>STR_ID: 1227 Deaerator Name</summary>
        Private Const STR_DEAERATOR_NAME As Integer = 1227
        ''' <summary>STR_ID: 1230 Base</summary>
        Private Const STR_BASE As Integer = 1230
        ''' <summary>STR_ID: 1231 Proposed</summary>
        Private Const STR_PROPOSED As Integer = 1231
        ''' <summary>STR_ID: 1232 Difference</summary>
        Private Const STR_DIFFERENCE As Integer = 1232
        ''' <summary>STR_ID: 1249 Blowdown flow rate</summary>
        Private Const STR_BLOWDOWN_FLOW_RATE As Integer = 1249
        ''' <summary>STR_ID: 1300 Blowdown outlet temperature</summary>
        Private Const STR_BLOWDOWN_OULTET_TEMP As Integer = 1300
        ''' <summary>STR_ID: 1301 Boiler connected to this blowdown</summary>
        Private Const STR_BOILER_CONNECT_TO_BLOWDOWN As Integer = 1301
        ''' <summary>STR_ID: 1302 Blowdown information</summary>
        Private Const STR_BLOWDOWN_INFORMATION As Integer = 1302
        ''' <summary>STR_ID: 1303 Pipe insulated</summary>
        Private Const STR_PIPE_INSULATED As Integer = 1303
        ''' <summary>STR_ID: 1304 Initial temp</summary>
        Private Const STR_INIT_TEMP As Integer = 1304
        ''' <summary>STR_ID: 1305 Temperature before heat recovery</summary>
        Private Const STR_TEMP_BEFORE_HEAT_RECOVERY As Integer = 1305
        ''' <summary>STR_ID: 1306 Flow rate</summary>
        Private Const STR_FLOW_RATE As Integer = 1306
        ''' <summary>STR_ID: 1307 Flash heat recovery</summary>
        Private Const STR_FLASH_HEAT_RECOVERY As Integer = 1307
        ''' <summary>STR_ID: 1308 Blowdown water heat recovery</summary>
        Private Const STR_FLASH_STEAM_HEAT_RECOVERY As Integer = 1308
        ''' <summary>STR_ID: 1309 Stream Name</summary>
        Private Const STR_STREAM_NAME_FLASH_STEAM As Integer = 1309
        ''' <summary>STR_ID: 1310 Define heat exchanger to be reuse</summary>
        Private Const STR_DEFINE_HX_TO_BE_REUSE As Integer = 1310
        ''' <summary>STR_ID: 1311 Heat exchanger type</summary>
        Private Const STR_HX_TYPE As Integer = 1311
        ''' <summary>STR_ID: 1312 Liquid heat recovery</summary>
        Private Const STR_LIQUID_HEAT_RECOVERY As Integer = 1312
        ''' <summary>STR_ID: 1313 Energy recovery in liquid</summary>
        Private Const STR_ENERGY_RECOVERY_LIQUID As Integer = 1313
        ''' <summary>STR_ID: 1314 Stream name</summary>
        Private Const STR_STREAM_NAME_LIQUID As Integer = 1314
        ''' <summary>STR_ID: 1315 Heat recovery potential</summary>
        Private Const STR_HEAT_RECOVERY_POTENTIAL As Integer = 1315

        ''' <summary>STR_ID: 1316 Energy available in the flash steam</summary>
        Private Const STR_ENERGY_AVAILABLE_FLASH_STEAM As Integer = 1316
        ''' <summary>STR_ID: 1317 Energy available in blowdown water after flash</summary>
        Private Const STR_ENERGY_AVAILABLE_BLOWDOWN_AFTER_FLASH As Integer = 1317
        ''' <summary>STR_ID: 1318 Stream or Deaerator name (into which flash steam enter)</summary>
        Private Const STR_STREAM_OR_DEAERATOR_NAME As Integer = 1318
        ''' <summary>STR_ID: 1319 Initial Temperature</summary>
        Private Const STR_PROCESS_STREAM_INIT_TEMP As Integer = 1319
        ''' <summary>STR_ID: 1320 Final Temperature</summary>
        Private Const STR_PROCESS_STREAM_FINAL_TEMP As Integer = 1320
        ''' <summary>STR_ID: 1321 Flow rate (Flash steam)</summary>
        Private Const STR_PROCESS_STREAM_FLOW_RATE As Integer = 1321
        ''' <summary>STR_ID: 1322 Heat recovery</summary>
        Private Const STR_HEAT_RECOVERY_FLASH_STEAM As Integer = 1322
        ''' <summary>STR_ID: 1323 Energy still available in the flash steam after heat recovery</summary>
        Private Const STR_REMAINING_ENERGY_AVAILABLE_FLASH_STEAM As Integer = 1323
        ''' <summary>STR_ID: 1324 Stream name (for the stream into which blowdown water enters)</summary>
        Private Const STR_STREAM_NAME As Integer = 1324
        ''' <summary>STR_ID: 1325 Heat recovery</summary>
        Private Const STR_HEAT_RECOVERY_BLOWDOWN_WATER As Integer = 1325
        ''' <summary>STR_ID: 1326 Energy still available in the blowdown water after heat recovery</summary>
        Private Const STR_REMAINING_ENERGY_AVAILABLE_BLOWDOWN_WATER As Integer = 1326
        ''' <summary>STR_ID: 1327 Logarithmical Mean Tempearture Differential (LMTD)</summary>
        Private Const STR_LMTD_BLOWDOWN_HEAT_EXCHANGER As Integer = 1327
        ''' <summary>STR_ID:557 Delete</summary>
        Private Const STR_DELETE As Integer = 557
        ''' <summary>STR_ID:563 Rename</summary>
        Private Const STR_RENAME As Integer = 563
#End Region

#Region "Constants realted to Help Ressources Str IDs"
        ''' <summary>Help StrID 20002: Boiler connected to this blowdown</summary>
        Private Const STR_HELP_BOILER_CONNECT_TO_BLOWDOWN As Integer = 20002
        ''' <summary>Help StrID 20003: Is this pipe insulated?</summary>
        Private Const STR_HELP_PIPE_INSULATED As Integer = 20003
        ''' <summary>Help StrID 20004: Blowdown water initial temperature</summary>
        Private Const STR_HELP_INIT_TEMP As Integer = 20004
        ''' <summary>Help StrID 20005: Temp before heat recovery</summary>
        Private Const STR_HELP_TEMP_BEFORE_HEAT_RECOVERY As Integer = 20005
        ''' <summary>Help StrID 20006: Flow rate</summary>
        Private Const STR_HELP_FLOW_RATE As Integer = 20006
        ''' <summary>Help StrID 20007: Flash heat recovery</summary>
        Private Const STR_HELP_FLASH_STEAM_HEAT_RECOVERY As Integer = 20007
        ''' <summary>Help StrID 20008: Deaereator/boiler feedwater name</summary>
        Private Const STR_HELP_DEAERATOR_NAME As Integer = 20008
        ''' <summary>Help StrID 20009: Streaem name (Flash steam)</summary>
        Private Const STR_HELP_STREAM_NAME_FLASH_STEAM As Integer = 20009
        ''' <summary>Help StrID 20010: Define heat exhanger for flash heat recovery</summary>
        Private Const STR_HELP_FHR_DEFINE_HX_TO_BE_REUSE As Integer = 20010
        ''' <summary>Help StrID 20011: Energy recovery in liquid </summary>
        Private Const STR_HELP_ENERGY_RECOVERY_LIQUID As Integer = 20011
        ''' <summary>Help StrID 20012: Stream name (for the stream into which blowdown water enters)</summary>
        Private Const STR_HELP_STREAM_NAME_LIQUID As Integer = 20012
        ''' <summary>Help StrID 20013: Define heat exhanger for liquid heat recovery</summary>
        Private Const STR_HELP_LHR_DEFINE_HX_TO_BE_REUSE As Integer = 20013

        ''' <summary>Blowdown heat recovery potential</summary>
        Private Const STR_HELP_BLOWDOWN_HEAT_RECOVERY_POTENTIAL As Integer = 20142
        ''' <summary>Blowdown heat recovery</summary>
        Private Const STR_HELP_BLOWDOWN_HEAT_RECOVERY As Integer = 20143

#End Region


#Region "Form variables"

        ''' <summary>
        ''' Base <see cref="Blowdown"/> (work with local copy)
        ''' </summary>
        Private mobjBaseBlowdown As IBlowdown
        ''' <summary>
        ''' Proposed <see cref="Blowdown"/> (work with local copy)
        ''' </summary>
        Private mobjProposedBlowdown As IBlowdown

        ''' <summary>
        ''' Controller of the boiler room that opened this form
        ''' </summary>
        Private mobjController As BoilerRoomController

        ''' <summary>
        ''' Unit Manager for Form
        ''' </summary>
        Private mobjUnitManager As BaseFramework.IUnitManager

        ''' <summary>Manage highlight to alert user</summary>
        Private mobjHighlightManager As Util.Form.HighlightManager

        ''' <summary>Result line nodes of the form</summary>
        Private mstructResults As structBlowdownLineNodes

#End Region

#Region "Form Private Events"
        ''' <summary>
        '''   Generate when Object is Updated
        ''' </summary>
        Private Event ObjectUpdated As EventHandler(Of UpdateEquipmentArg(Of Blowdown)) Implements IBoilerForm(Of Blowdown).ValueUpdated


        ''' <summary>
        '''   Generate when Link is Updated 
        ''' </summary>
        Public Event BoilerLinkUpdated As EventHandler(Of LinkUpdatedArg)
#End Region

    End Class
End Namespace
