Option Strict On
Option Explicit On
Imports System.Windows.Forms
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmDiagramViewerComp
    Inherits System.Windows.Forms.Form
    Implements IForm, IMultiLangualForm

    ''' <summary>
    ''' Nothing until assigned, so any code that walks or disposes this container must check for
    ''' Nothing first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents UcCoolCombobox4 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolCombobox3 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCollapsiblePanelReduction As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents UcCoolCombobox5 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents tbProposedAirLeakReduction As System.Windows.Forms.TextBox
    Friend WithEvents cmdHelpLeakReductionRelativeToBaseCase As System.Windows.Forms.PictureBox
    Friend WithEvents LabelAirLeakReduction As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents UcCoolCombobox6 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents tbProposedUnregulatedGasUsageReduction As System.Windows.Forms.TextBox
    Friend WithEvents cmdHelpUnregulatedAirGasUsageReduction As System.Windows.Forms.PictureBox
    Friend WithEvents LabelUnregulatedGasUsageReduction As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents UcCoolCombobox7 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents tbProposedRegulatedGasUsageReduction As System.Windows.Forms.TextBox
    Friend WithEvents cmdHelpAirGasUsageReduction As System.Windows.Forms.PictureBox
    Friend WithEvents LabelRegulatedGasUsageReduction As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpUnregulatedAirGasUsage As System.Windows.Forms.PictureBox
    Friend WithEvents LabelUnregulatedGasUsage As System.Windows.Forms.Label
    Friend WithEvents tbProposedUnregulatedGasUsage As System.Windows.Forms.TextBox
    Friend WithEvents UcCoolCombobox8 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpProposedBaseOnBaseCase As System.Windows.Forms.PictureBox
    Friend WithEvents LabelProposedBasedOnBaseCase As System.Windows.Forms.Label
    Friend WithEvents cbProposedBasedOnBaseCase As System.Windows.Forms.CheckBox
    Friend WithEvents cmdBaseShowCoolingSystem As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    ''' <summary>
    ''' Label1 is declared as a TextBox, so only TextBox members apply to it. With Option Strict On
    ''' it cannot be passed where a Label is expected.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' rbShowProposed and rbShowBase follow the same grouping rule and are exclusive only within
    ''' one parent container.
    ''' </summary>
    Friend WithEvents rbShowProposed As System.Windows.Forms.RadioButton
    Friend WithEvents rbShowBase As System.Windows.Forms.RadioButton

#Region "Resources - Translator String Constant Mapping"
    'GateWay ressource 
    Private Const STR_COPY As Integer = 99635 'Copy
    ''' <summary>
    ''' Each number is the key the translator looks up, and the trailing comment records only the
    ''' English text. Changing a number changes the text shown, while editing the comment changes
    ''' nothing at run time. The numbers are not kept in order, so 99694 sits among the 99640s.
    ''' </summary>
    Private Const STR_COOLING_TOWER As Integer = 99694 'Cooling Tower
    Private Const STR_SAME_GAS_NETWORK As Integer = 99640 'Same gas network as compressor
    Private Const STR_UNREGULATED_GAS_USAGE As Integer = 99641 'Unregulated gas usage
    Private Const STR_REGULATED_GAS_REDUCTION As Integer = 99642 'Regulated gas usage reduction
    Private Const STR_UNREGULATED_GAS_REDUCTION As Integer = 99643 'Unregulated gas usage reduction
    Private Const STR_LEAK_REDUCTION As Integer = 99644 'Leak reduction relative to base case

    ''' <summary>
    ''' These constants are only used as lookup keys. The spelling in the trailing comments has no
    ''' effect on what the user sees.
    ''' </summary>
    Private Const STR_GAS_TEMP_INTERCOOLERS As Integer = 99645 'Compressurized gas temperature after intercoolers
    Private Const STR_GAS_TEMP_AFTERCOOLER As Integer = 99646 'Compressurized gas temperature after after cooler
    Private Const STR_OIL_RETURN_TEMPERATURE As Integer = 99647 'Oil return temperature
    Private Const STR_STAGE As Integer = 99648 'Stage
    Private Const STR_COOLING_TYPE As Integer = 99649 'Cooling type
    Private Const STR_COOLING_SYST_NAME As Integer = 99650 'Cooling system name
    Private Const STR_EDIT As Integer = 99651 'Edit
    Private Const STR_PRESSURE_DROP_FILTER As Integer = 99652 'Pressure drop across inlet filter
    Private Const STR_INLET_TEMP As Integer = 99653 'Compresisor inlet temperature
    Private Const STR_INLET_PRESSURE As Integer = 99654 'Compresisor inlet pressure
    Friend Const STR_GAS_TYPE As Integer = 99655 'Compressor gas type
    Friend Const STR_AIR As Integer = 99656 'Air
    Friend Const STR_OTHER_GAS As Integer = 99657 'Other gas
    Friend Const STR_MOLECULAR_WEIGHT As Integer = 99658 'Molecular weight
    Friend Const STR_SPECIFIC_HEAT_RATIO As Integer = 99659 'Specific heat ration
    Friend Const STR_COMPRESSIBILITY_FACTOR As Integer = 99660 'Compressibility factor
    Friend Const STR_COMPRESSOR_TYPE As Integer = 99661 'Compressor type
    Friend Const STR_NUMBER_OF_STAGES As Integer = 99662 'Number of stages
    Private Const STR_CALCULATION_METHOD As Integer = 99663 'Calculation method based on
    Friend Const STR_COMPRESSOR_CAPACITY As Integer = 99664 'Compressor capacity
    Private Const STR_MOTOR_SIZE As Integer = 99665 'Motor size
    Friend Const STR_MOTOR_EFFICIENCY As Integer = 99666 'Motor efficiency
    Friend Const STR_MECHANICAL_LOSSES As Integer = 99667 'Mechanical Losses
    Friend Const STR_MODULATION_STRATEGY As Integer = 99668 'Modulation strategy
    Private Const STR_POLYTROPHIC_EFFICIENCY As Integer = 99669 'Polytrophic efficiency at full load
    Friend Const STR_OPERATING_HOURS As Integer = 99670 'Operating hours
    Friend Const STR_AVERAGE_LOAD As Integer = 99671 'Average load during operation
    Private Const STR_POURCENT_TIME_STOP As Integer = 99672 '% time sp
    Private Const STR_AVERAGE_LEAK As Integer = 99673 'Average Leak
    Private Const STR_PRESSURE_DROP_INTERCOOLERS As Integer = 99674 'Pressure drop across intecoolers
    Private Const STR_DISCHARGE_PRESSURE As Integer = 99675 'Compressor discharge pressure
    Private Const STR_DISCHARGE_TEMP As Integer = 99676 'Compressor discharge temperature
    Private Const STR_HEADER_REDUCTION As Integer = 99677 'Reduction
    Private Const STR_HEADER_COOLING_TYPE As Integer = 99678 'Cooling Type
    Private Const STR_HEADER_COMPRESSOR_INLET As Integer = 99679 'Compressor Inlet
    Private Const STR_HEADER_GENERAL_DESCRIPTION As Integer = 99680 'General Description
    Private Const STR_HEADER_OPERATING_CONDITIONS As Integer = 99681 'Operating Conditions
    Private Const STR_HEADER_COMPRESSOR_DISCHARGE As Integer = 99682 'Compressor Discharge

    '==========================================================================================================
    'Framework ressource (resource file for the user interface) - Translator String Constant Mapping
    '=========================================================================================================
    Friend Const STR_COST_PER_YR As Integer = 109 'Cost ($/year)
    ''' <summary>
    ''' These framework ids come from a lower number range than the 99xxx block above. A constant
    ''' keeps its text only through its number, so moving it between blocks without changing the
    ''' number makes no difference.
    ''' </summary>
    Friend Const STR_DELETE As Integer = 557 ' Delete
    Friend Const STR_RENAME As Integer = 563 'Rename
    Friend Const STR_GENERAL_DESCRIPTION As Integer = 1200 'STR_GENERAL_DESCRIPTION  Base comparison tab name
    Friend Const STR_UNIT As Integer = 1201   '    Base tab label
    Friend Const STR_BASE_CASE As Integer = 1202 '    Base tab label
    Friend Const STR_PROPOSED_CASE As Integer = 1203 '    Proposed tab label
    Friend Const STR_RESULTS As Integer = 1229 '    Result tab label
    Friend Const STR_BASE As Integer = 1230 '    Base
    Friend Const STR_PROPOSED As Integer = 1231 '    Proposed
    Friend Const STR_DIFFERENCE As Integer = 1232 '    Difference
    Private Const STR_ELECTRICITY_COST As Integer = 2041 'Electricity costs
    Friend Const STR_COMPRESSOR As Integer = 2200 'Compressor general description header
    ''' <summary>
    ''' STR_CALCULATION_METHOD_BASED_ON carries the same English note as STR_CALCULATION_METHOD but
    ''' has a different number. The two are separate entries that can be translated differently, so
    ''' they cannot be swapped without changing what some languages show.
    ''' </summary>
    Friend Const STR_CALCULATION_METHOD_BASED_ON As Integer = 2204 'Calculation method based on
    ''' <summary>
    ''' STR_COMPRESSOR_DISCHARGE_PRESSURE and STR_COMPRESSOR_DISCHARGE_TEMP have English notes like
    ''' STR_DISCHARGE_PRESSURE and STR_DISCHARGE_TEMP but different numbers, and the same caution
    ''' applies.
    ''' </summary>
    Friend Const STR_COMPRESSOR_DISCHARGE_PRESSURE As Integer = 2224 'Compressor discharge pressure
    Friend Const STR_COMPRESSOR_DISCHARGE_TEMP As Integer = 2225 'Compressor discharge temp
    ''' <summary>
    ''' STR_OIL_RETURN_TEMP has the same meaning in English as STR_OIL_RETURN_TEMPERATURE but a
    ''' different id, and its note carries a unit that the other one does not.
    ''' </summary>
    Friend Const STR_OIL_RETURN_TEMP As Integer = 2227 'Oil return temperature (C)
    Private Const STR_OIL_FLOW_RATE As Integer = 2405 'Oil flow rate (USgpm)
    Private Const STR_ENERGY_AVAILABLE_IN_OIL As Integer = 3079 'Energy available in oil (kW)
    ''' <summary>
    ''' STR_BASE_SMALL and STR_PROPOSED_SMALL have no English note. Their text is known only from
    ''' the resource entry for each number.
    ''' </summary>
    Friend Const STR_BASE_SMALL As Integer = 3101
    Friend Const STR_PROPOSED_SMALL As Integer = 3102

    '------------------------------------------------------------------------------------
    'Framework Ressource CL
    '------------------------------------------------------------------------------------
    Friend Const STR_PROPOSED_CASE_FOR_SAME_COMPRESSED_AIR_SYSTEM_WITH_DIFFERENT_OPERATING_CONDITIONS As Integer = 3400 'Title of the Compressor
    Friend Const STR_UNREGULATED_AIR_GAS_USAGE As Integer = 3401 'Unregulated air/gas usage
    Friend Const STR_BLOWOFF_LOAD_PERCENTAGE As Integer = 3409 'Blowoff load percentage
    Friend Const STR_FULL_LOAD_POLYTROPIC_EFFICIENCY As Integer = 3410 'Full load polotropic efficency
    Friend Const STR_ADIABATIC_EFFICIENCY As Integer = 3411 ' Adiabatic full-time loading efficiency
    Friend Const STR_OPERATING_CONDITIONS As Integer = 3412 'Operating conditions
    Friend Const STR_PERCENTAGE_TIME_STOP As Integer = 3413 ' % time compressor not stopped
    Friend Const STR_AIR_GAS_INLET_PRESSURE As Integer = 3414 'Air gas inlet pressure
    Friend Const STR_AIR_GAS_INLET_TEMP As Integer = 3415 'Air gas inlet temp
    Friend Const STR_AVERAGE_GAS_LEAK_FLOW As Integer = 3416 'Average gas leak flow (ACFM)
    ''' <summary>
    ''' 3428 is listed between 3416 and 3417. Position in this list has no effect, because only the
    ''' number matters.
    ''' </summary>
    Friend Const STR_AVERAGE_GAS_LEAK_PERC As Integer = 3428 'Average air gas leak (%)
    Friend Const STR_AVERAGE_AIR_GAS_INTAKE As Integer = 3417 'Average air/gas intake flow (ACFM)
    Friend Const STR_REGULATED_AIR_GAS_USAGE_REDUCTION As Integer = 3418 'Regulated air/gas usage reduction
    Friend Const STR_AIR_GAS_LEAK_REDUCTION As Integer = 3419 'Air/gas leak reduction
    Friend Const STR_OPTIONS As Integer = 3420 'Options
    Friend Const STR_PRESSURE_DROP_IN_INTERCOOLERS As Integer = 3421 'Pressure drop in intercoolers
    Friend Const STR_PRESSORE_DROP_IN_INLET_FILTER As Integer = 3422 'Pressure drop in inlet filter
    Friend Const STR_COMPRESSED_AIR_TEMP_AFTER_INTERCOOLERS_UPPER As Integer = 3424 'Compressed air temp after intercoolers
    Friend Const STR_COMPRESSED_AIR_TEMP_AFTER_AFTERCOOLERS_UPPER As Integer = 3425 'Compressed air temp after aftercooler
    Friend Const STR_COMPRESSOR_COOLING As Integer = 3426 'Compressor Cooling
    Friend Const STR_UNREGULATED_GAS_USAGE_REDUCTION As Integer = 3429 'Unregulated Gas Usage Reduction


    '------------------------------------------------------------------------------------
    'Framework Ressource Help
    '------------------------------------------------------------------------------------
    Friend Const STR_HELP_PROPOSED_CASE_FOR_SAME_COMPRESSED_AIR_SYSTEM_WITH_DIFFERENT_OPERATING_CONDITIONS As Integer = 20213
    ''' <summary>
    ''' Help ids form their own range, apart from the label ids. Going by name, each one pairs with
    ''' one of the cmdHelp PictureBox icons, so adding a help icon means adding or reusing one of
    ''' these numbers.
    ''' </summary>
    Friend Const STR_HELP_COMPRESSOR_TYPE As Integer = 20164
    Friend Const STR_HELP_NUMBER_OF_STAGES As Integer = 20177
    Friend Const STR_HELP_GAS_TYPE As Integer = 20165
    Friend Const STR_HELP_MOLECULAR_WEIGHT As Integer = 20167
    Friend Const STR_HELP_SPECIFIC_HEAT_RATIO As Integer = 20180
    Friend Const STR_HELP_COMPRESSIBILITY_FACTOR As Integer = 20162
    Friend Const STR_HELP_CALCULATION_METHOD_BASED_ON As Integer = 20161
    Friend Const STR_HELP_COMPRESSOR_CAPACITY As Integer = 20163
    Friend Const STR_HELP_MOTOR_SIZE As Integer = 20169
    Friend Const STR_HELP_MOTOR_EFFICIENCY As Integer = 20168
    Friend Const STR_HELP_MODULATION_STRATEGY As Integer = 20166
    Friend Const STR_HELP_BLOWOFF_LOAD_PERCENTAGE As Integer = 20160
    Friend Const STR_HELP_POLYTROPIC_EFFICIENCY_AT_FULL_LOAD As Integer = 20179
    Friend Const STR_HELP_ADIABATIC_EFFICIENCY As Integer = 20159
    Friend Const STR_HELP_OPERATING_HOURS As Integer = 20178
    Friend Const STR_HELP_AVERAGE_LOAD_DURING_OPERATION As Integer = 20188
    Friend Const STR_HELP_PERCENTAGE_TIME_STOP As Integer = 20194
    Friend Const STR_HELP_COMPRESSOR_INLET_PRESSURE As Integer = 20191
    Friend Const STR_HELP_COMPRESSOR_DISCHARGE_PRESSURE As Integer = 20189
    Friend Const STR_HELP_COMPRESSOR_INLET_TEMPERATURE As Integer = 20192
    Friend Const STR_HELP_AVERAGE_LEAK_POURC As Integer = 20187
    Friend Const STR_HELP_AVERAGE_LEAK_ACFM As Integer = 20186
    Friend Const STR_HELP_AVERAGE_COMPRESSOR_INTAKE As Integer = 20185
    Friend Const STR_HELP_UNREGULATED_GAS_USAGE As Integer = 20208
    Friend Const STR_HELP_REGULATED_GAS_USAGE_REDUCTION As Integer = 20195
    Friend Const STR_HELP_UNREGULATED_GAS_USAGE_REDUCTION As Integer = 20209
    Friend Const STR_HELP_LEAK_REDUCTION_RELATIVE_TO_BASE_CASE As Integer = 20193
    Friend Const STR_HELP_PRESSURE_DROP_IN_INTERCOOLER As Integer = 20184
    Friend Const STR_HELP_PRESSURE_DROP_IN_INLET_FILTER As Integer = 20183
    Friend Const STR_HELP_MECHANICAL_LOSSES As Integer = 20181
    Friend Const STR_HELP_OIL_RETURN_TEMPERATURE As Integer = 20182

    ''' <summary>
    ''' These two help ids are out of order relative to the block above, which is harmless because
    ''' lookup uses the number alone.
    ''' </summary>
    Private Const STR_HELP_COMPRESSOR_AIR_GAS_TEMPERATURE_AFTER_INTERCOOLER As Integer = 20154
    Private Const STR_HELP_COMPRESSOR_AIR_GAS_TEMPERATURE_AFTER_AFTERCOOLER As Integer = 20153

    Friend Const STR_HELP_COMPRESSOR_RESULT As Integer = 20217



#End Region

    ''' <summary>
    ''' The base case and the proposed case each keep their own model and compressor reference. Code
    ''' working on one case must use that case's pair, or values end up in the other case.
    ''' </summary>
    Private mobjCompressionController As Compression.CompressionController
    Private mobjModelBase As Compression.CompressionModel
    Private mobjModelProposed As Compression.CompressionModel
    Private mobjBaseEquip As Compression.Compressor
    Private mobjProposedEquip As Compression.Compressor
    Private mintStageIndex As Integer
    ''' <summary>
    ''' mobjHighlightManager is Nothing until assigned, and any use before that throws
    ''' NullReferenceException.
    ''' </summary>
    Private mobjHighlightManager As GalviNor.Util.Form.HighlightManager

End Class
