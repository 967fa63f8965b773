' Declares the fields of a Windows Forms window that implements IForm and IMultiLangualForm, with
' no methods. It holds designer controls: menu items, a text box, labels and a pair of radio
' buttons. It groups integer constants by panel: results, compressor, suction, discharge and help.
' It keeps working state in pairs, a base and a proposed RefrigerationModel and a base and a
' proposed Compressor, next to one RefrigerationController and one HighlightManager.
Imports System.Windows.Controls
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.View

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Diagram.View
Imports GalviNor.Integration.Framework.BaseFramework.Enumeration
Imports GalviNor.Integration.Framework.BaseFramework.File
Imports GalviNor.Integration.Framework.Refrigeration
Imports GalviNor.Util
Imports GalviNor.Util.Form.ToolTip

Imports System.ComponentModel
Imports System.Windows

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmDiagramViewerRef
    Inherits System.Windows.Forms.Form
    Implements IForm, IMultiLangualForm

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These types are written fully qualified because System.Windows.Controls is also imported and
    ''' has its own Label, TextBox and RadioButton, so the short names would be ambiguous.
    ''' WithEvents lets Handles clauses attach to these controls, and Friend makes them reachable
    ''' from any code in the same assembly.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Label1 is declared as a TextBox, not a Label, so any code using it gets TextBox members and
    ''' events despite the name.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    ''' <summary>
    ''' Radio buttons that share a container are mutually exclusive, so when both sit in one
    ''' container at most one of these two is checked at a time.
    ''' </summary>
    Friend WithEvents rbShowProposed As System.Windows.Forms.RadioButton
    Friend WithEvents rbShowBase As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Private constants are visible only inside this class, including every part of it declared
    ''' Partial elsewhere, so changing them does not reach other types.
    ''' </summary>
    Private Const STR_LABEL_CONDENSER As Integer = 99695
    Private Const STR_LABEL_HP_TANK As Integer = 99696
    Private Const STR_LABEL_BP_TANK As Integer = 99697

    Private Const STR_COPY As Integer = 99635

    Private Const STR_COST_PER_YR = 109

    ''' <summary>
    ''' Friend constants can be read by any type in the same assembly, so renaming one or changing
    ''' its value can affect code outside this form, unlike the Private ones.
    ''' </summary>
    Friend Const STR_DELETE As Integer = 557
    Friend Const STR_RENAME As Integer = 563

    Private Const STR_HEADER_GENERAL_DESCRIPTION As Integer = 99690
    Private Const STR_HEADER_CONDITIONS As Integer = 99691
    Private Const STR_HEADER_SUCTION As Integer = 99692
    Private Const STR_HEADER_DISCHARGE As Integer = 99693

    'RESULTS PANEL
    Friend Const STR_GENERAL_DESCRIPTION As Integer = 1200
    Friend Const STR_UNIT As Integer = 1201
    Friend Const STR_BASE_CASE As Integer = 1202
    Friend Const STR_PROPOSED_CASE As Integer = 1203
    Friend Const STR_OPERATING_HOURS As Integer = 1212
    Friend Const STR_RESULTS As Integer = 1229
    Friend Const STR_BASE As Integer = 1230
    Friend Const STR_PROPOSED As Integer = 1231
    Friend Const STR_DIFFERENCE As Integer = 1232
    Private Const STR_ELECTRICITY_COST As Integer = 2041


    'COMPRESSOR PANEL
    Friend Const STR_COMPRESSOR As Integer = 2200
    ''' <summary>
    ''' The compressor numbers are not contiguous: they run 2200 to 2211, but
    ''' STR_COMPRESSOR_CAPACITY is 2241. An ID therefore cannot be found by adding a position to
    ''' STR_COMPRESSOR.
    ''' </summary>
    Friend Const STR_COMPRESSOR_TYPE As Integer = 2201
    Friend Const STR_REFRIGERANT_TYPE As Integer = 2202
    Friend Const STR_OIL_COOLING_TYPE As Integer = 2203
    Friend Const STR_CALCULATION_METHOD_BASED_ON As Integer = 2204
    Friend Const STR_MOTOR_SIZE As Integer = 2205
    Friend Const STR_MOTOR_EFFICIENCY As Integer = 2206
    Friend Const STR_COMPRESSOR_CAPACITY As Integer = 2241
    Friend Const STR_AVERAGE_LOAD As Integer = 2208
    Friend Const STR_ISENTROPIC_EFFICENCY_AT_AVERAGE_LOAD As Integer = 2209
    Friend Const STR_SPECIFIC_CONSUMPTIUM_AT_AVERAGE_LOAD As Integer = 2210
    Private Const STR_CALCULATE As Integer = 2211


    'SUCTION PANEL
    Friend Const STR_SUCTION_CONDITION As Integer = 2212
    Friend Const STR_COMPRESSOR_SUCTION_PRESSURE As Integer = 2213
    Friend Const STR_EVAPORATOR_SUPERHEAT As Integer = 2214
    Friend Const STR_PRESSURE_DROP_IN_SUCTION_LINE As Integer = 2215
    Friend Const STR_HEAT_INGRESS As Integer = 2216
    Friend Const STR_EVAPORATOR_PRESSURE As Integer = 2217
    Friend Const STR_SATURED_EVAPORATOR_TEMP As Integer = 2218
    Friend Const STR_TEMP_AT_COMPRESSOR_INLET As Integer = 2219


    'DISCHARGE PANEL
    Friend Const STR_DISCHARGE_CONDITION As Integer = 2220
    Friend Const STR_CONDENSER_PRESSURE As Integer = 2221
    Friend Const STR_CONDENSING_TEMP As Integer = 2222
    Friend Const STR_PRESSURE_DROP_IN_DISCHARGE_LINE As Integer = 2223
    Friend Const STR_COMPRESSOR_DISCHARGE_PRESSURE As Integer = 2224
    Friend Const STR_COMPRESSOR_DISCHARGE_TEMP As Integer = 2225
    Friend Const STR_CONDENSER_SUBCOOLING As Integer = 2226
    Friend Const STR_OIL_RETURN_TEMP As Integer = 2227

    Private Const STR_COP As Integer = 2228
    Private Const STR_COMPRESSOR_POWER_USAGE As Integer = 2229
    Private Const STR_CONDENSING_TEMP_AT_COMPRESSOR_DISCHARGE = 2230
    Private Const STR_ENERGY_AVAILABLE_SUPERHEAT_AND_CONDENSATION = 2231
    Private Const STR_OIL_TEMP As Integer = 2232
    Friend Const STR_AUTOMATIC As Integer = 2233
    Friend Const STR_MANUAL As Integer = 2234
    Friend Const STR_REFRIGERATION_LOAD_REDUCTION As Integer = 2235

    Friend Const STR_PROPOSED_CASE_FOR_THE_SAME_REFRIGERATION_SYSTEM As Integer = 2236
    Private Const STR_ENERGY_AVAILABLE_SUPERHEAT As Integer = 2307
    Private Const STR_REFRIGERANT_FLOW_RATE As Integer = 2309
    Private Const STR_ENERGY_AVAILABLE_COOLING_OIL As Integer = 2404
    Private Const STR_MOTOR_POWER_USAGE As Integer = 2611

    'HELP MESSAGE
    Friend Const STR_HELP_COMPRESSOR_TYPE As Integer = 20072
    Friend Const STR_HELP_REFRIGERANT_TYPE As Integer = 20073
    Friend Const STR_HELP_OIL_COOLING_TYPE As Integer = 20074
    Friend Const STR_HELP_CALCULATION_METHOD_BASED_ON As Integer = 20075
    Friend Const STR_HELP_MOTOR_SIZE As Integer = 20076
    Friend Const STR_HELP_MOTOR_EFFICIENCY As Integer = 20077
    Friend Const STR_HELP_COMPRESSOR_CAPACITY As Integer = 20078
    Friend Const STR_HELP_AVERAGE_LOAD As Integer = 20079
    Friend Const STR_HELP_ISENTROPIC_EFFICENCY_AT_AVERAGE_LOAD As Integer = 20080
    Friend Const STR_HELP_SPECIFIC_CONSUMPTIUM_AT_AVERAGE_LOAD As Integer = 20081
    Friend Const STR_HELP_OPERATING_HOURS As Integer = 20082


    'HELP MESSAGE
    Friend Const STR_HELP_COMPRESSOR_SUCTION_PRESSURE As Integer = 20083
    Friend Const STR_HELP_EVAPORATOR_SUPERHEAT As Integer = 20084
    Friend Const STR_HELP_PRESSURE_DROP_IN_SUCTION_LINE As Integer = 20085
    Friend Const STR_HELP_HEAT_INGRESS As Integer = 20086
    Friend Const STR_HELP_EVAPORATOR_PRESSURE As Integer = 20087
    Friend Const STR_HELP_SATURED_EVAPORATOR_TEMP As Integer = 20088
    Friend Const STR_HELP_TEMP_AT_COMPRESSOR_INLET As Integer = 20089

    'HELP MESSAGE DISCHARGE
    Friend Const STR_HELP_CONDENSER_PRESSURE As Integer = 20090
    Friend Const STR_HELP_CONDENSING_TEMP As Integer = 20091
    Friend Const STR_HELP_PRESSURE_DROP_IN_DISCHARGE_LINE As Integer = 20092
    Friend Const STR_HELP_COMPRESSOR_DISCHARGE_PRESSURE As Integer = 20093
    Friend Const STR_HELP_COMPRESSOR_DISCHARGE_TEMP As Integer = 20094
    Friend Const STR_HELP_CONDENSER_SUBCOOLING As Integer = 20095
    Friend Const STR_HELP_OIL_RETURN_TEMP As Integer = 20096

    'REFRIGERATION RESUTLS
    Friend Const STR_HELP_REFRIGERATION_RESULTS As Integer = 20141

    ''' <summary>
    ''' These fields are Private, so only this class reads or replaces the controller, the models
    ''' and the compressors. Keeping base and proposed as separate fields lets each be set or
    ''' swapped without touching the other.
    ''' </summary>
    Private mobjRefrigerationController As RefrigerationController
    Private mobjModelBase As RefrigerationModel
    Private mobjModelProposed As RefrigerationModel
    Private mobjBaseEquip As Compressor
    Private mobjProposedEquip As Compressor

    ''' <summary>
    ''' The type is fully qualified here, so this field does not depend on the
    ''' GalviNor.Util.Form.ToolTip import or on any other import resolving the name.
    ''' </summary>
    Private mobjHighlightManager As GalviNor.Util.Form.HighlightManager
End Class
