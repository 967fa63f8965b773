' Declares the designer-managed part of a Windows Forms window for editing a direct furnace, with
' a base case and a proposed case side by side. The controls are Friend WithEvents fields, so
' handlers in the other parts of this partial class can attach to them with Handles clauses. Most
' input rows pair a base control and a proposed control with a caption label, a help picture box
' and, for measured values, a unit combo box. The form exposes validation and update events
' through the IBoilerForm(Of DirectFurnace) contract. It holds one furnace object per case, a
' controller and the report currently displayed, and defines numeric identifiers for its
' multilingual captions alongside a few literal strings.
Imports System.ComponentModel
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_Room_Manager
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.CustomControlFlowSheet
Imports GalviNor.Integration.Framework.BaseFramework.Report_Generator
Imports GalviNor.Integration.Framework.BaseFramework.Forms
Imports GalviNor.Integration.Framework.BaseFramework.DataAccess
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports UNITS = GalviNor.Units
Imports GalviNor.Integration.Framework.ThermalEquipment
Imports GalviNor.Integration.Framework.Printing


Namespace ThermalEquipment.Direct_Furnace
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
<CLSCompliant(True)>
Partial Public Class frmDirectFurnace
    Inherits System.Windows.Forms.Form
    Implements IBoilerForm(Of DirectFurnace), IForm, IMultiLangualForm, IHelpForm

    'Required by the Windows Form Designer
    Private components As IContainer

    ''' <summary>
    ''' Material rows such as Cp, temperature in, humidity in, fusing temperature and temperature
    ''' out are each declared as a group of label, base text box and proposed text box. The
    ''' temperature and humidity rows also have a panel, a help picture box and a unit combo box, so
    ''' renaming any of these fields also means updating the designer code that creates and lays
    ''' them out.
    ''' </summary>
    Friend WithEvents lblXCpIn As System.Windows.Forms.Label
    Friend WithEvents txtBaseCpIn As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedCpIn As System.Windows.Forms.TextBox
    Friend WithEvents Panel65 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpFurnaceLoadTemperatureIn As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolTemperatureIn As CustomControl.ucCoolCombobox
    Friend WithEvents lblXTemperatureIn As System.Windows.Forms.Label
    Friend WithEvents txtBaseTemperatureIn As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedTemperatureIn As System.Windows.Forms.TextBox
    Friend WithEvents Panel75 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpFurnaceLoadHumidityIn As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolHumidityIn As CustomControl.ucCoolCombobox
    Friend WithEvents lblXHumidityIn As System.Windows.Forms.Label
    Friend WithEvents txtBaseHumidityIn As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedHumidityIn As System.Windows.Forms.TextBox
    Friend WithEvents Panel70 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpFurnaceLoadFusingTemperature As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolFusingTemperature As CustomControl.ucCoolCombobox
    Friend WithEvents lblXFusingTemperature As System.Windows.Forms.Label
    Friend WithEvents txtBaseFusingTemperature As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedFusingTemperature As System.Windows.Forms.TextBox
    Friend WithEvents Panel66 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpFurnaceLoadTemperatureOut As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolTemperatureOut As CustomControl.ucCoolCombobox
    Friend WithEvents lblXTemperatureOut As System.Windows.Forms.Label
    Friend WithEvents txtBaseTemperatureOut As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedTemperatureOut As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The flue gas heat losses row follows the same grouping as the material rows: a panel, a help
    ''' picture box, a unit combo box, a label and a text box for each case.
    ''' </summary>
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpFluegasLosses As System.Windows.Forms.PictureBox
    Friend WithEvents ucCoolFluegasesHeatLosses As CustomControl.ucCoolCombobox
    Friend WithEvents lblXFluegasesHeatLosses As System.Windows.Forms.Label
    Friend WithEvents txtBaseFluegasesHeatLosses As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedFluegasesHeatLosses As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Count inputs use NumericUpDown instead of text boxes, so the control itself holds each
    ''' case's value as a Decimal and no unit combo box is declared for these rows.
    ''' </summary>
    Friend WithEvents PanelNbCoolingCircuit As Panel
    Friend WithEvents txtProposedNbCoolingCircuit As NumericUpDown
    Friend WithEvents txtBaseNbCoolingCircuit As NumericUpDown
    Friend WithEvents cmdHelpNbCoolingCircuits As PictureBox
    Friend WithEvents lblXNbCoolingCircuits As Label
    Friend WithEvents Panel278 As Panel
    Friend WithEvents txtProposedNbOpening As NumericUpDown
    Friend WithEvents txtBaseNbOpening As NumericUpDown
    Friend WithEvents cmdHelpNbOpenings As PictureBox
    Friend WithEvents lblXNbOpening As Label
    ''' <summary>
    ''' Wall presence is a yes or no choice, so each case gets a CheckBox instead of a numeric or
    ''' text input.
    ''' </summary>
    Friend WithEvents PanelHasWalls As Panel
    Friend WithEvents chkProposedHasWalls As CheckBox
    Friend WithEvents chkBaseHasWalls As CheckBox
    Friend WithEvents cmdHelpHasWalls As PictureBox
    Friend WithEvents lblXHasWalls As Label
    ''' <summary>
    ''' These three line nodes are custom flow sheet controls named after the opening, cooling
    ''' system and wall losses, matching the topic and result captions declared further down.
    ''' </summary>
    Friend WithEvents ucLineOpeningLosses As CustomControl.ucLineNode
    Friend WithEvents ucLineCoolingSystemLosses As CustomControl.ucLineNode
    Friend WithEvents ucLineWallLosses As CustomControl.ucLineNode

#Region "Members Declarations"

    ''' <summary>
    ''' Subscribers that go through the IBoilerForm(Of DirectFurnace) interface see this event as
    ''' ValidationError, the same name it has on the class.
    ''' </summary>
    Public Event ValidationError As EventHandler(Of ValidationArgs) Implements IBoilerForm(Of DirectFurnace).ValidationError
    ''' <summary>
    ''' Inside the class this event is raised as UpdateObject, but callers that use the interface
    ''' subscribe to it as ValueUpdated, so searches for either name must check both.
    ''' </summary>
    Public Event UpdateObject As EventHandler(Of UpdateEquipmentArg(Of DirectFurnace)) Implements IBoilerForm(Of DirectFurnace).ValueUpdated

    ''' <summary>
    ''' Both cases are typed as the IDirectFurnace interface rather than a concrete class, so any
    ''' implementation can be shown in either column.
    ''' </summary>
    Private mobjBaseDirectFurnace As IDirectFurnace
    Private mobjProposedDirectFurnace As IDirectFurnace
    ''' <summary>
    ''' A compile-time constant, so changing it requires a rebuild and it cannot be adjusted per
    ''' instance.
    ''' </summary>
    Private Const FOSSIL_FUEL_FRAME_HEIGHT As Integer = 325

    ''' <summary>
    ''' Dim at class level in Visual Basic declares a Private field, the same as the Private
    ''' declarations above it.
    ''' </summary>
    Dim mobjController As ThermalEquipmentController

    ''' <summary>
    ''' Tracks which line node report is currently displayed, so that other code in the form can
    ''' tell what is on screen.
    ''' </summary>
    Dim mobjCurrentReportShown As structDirectFurnaceLineNodes

    ''' <summary>
    ''' Tracks which flue gas losses report is currently displayed, kept separately from the line
    ''' node report above.
    ''' </summary>
    Dim mobjCurrentLossesReportShown As structDirectFurnaceFluegasesLineNodes

#Region "Language Constants"
    ''' <summary>
    ''' These identifiers are Private, so only this form can use them, while the Public ones below
    ''' can be referenced from other code as frmDirectFurnace.STR_... constants.
    ''' </summary>
    Private Const STR_DELETE As Integer = 557
    Private Const STR_RENAME As Integer = 563

    Private Const STR_UNIT As Integer = 1201
    Private Const STR_BASE_CASE As Integer = 1202
    Private Const STR_PROPOSED_CASE As Integer = 1203
    ''' <summary>
    ''' The yes and no captions are Public, so other code can reuse the same identifiers.
    ''' </summary>
    Public Const STR_YES As Integer = 982
    Public Const STR_NO As Integer = 983

    'Result
    Public Const STR_RESULTS As Integer = 1229

    'Top Form
    Public Const STR_TITLE As Integer = 10074
    ''' <summary>
    ''' The three tab captions have consecutive identifiers just after the title.
    ''' </summary>
    Public Const STR_TAB_GENERAL_DESCRIPTION As Integer = 10075
    Public Const STR_TAB_MATERIAL As Integer = 10076
    Public Const STR_TAB_LOSSES As Integer = 10077

    'General Description
    Public Const STR_DESCRIPTION As String = "Description"
    ''' <summary>
    ''' Caption identifiers are mostly grouped by screen section. A few values are shared between
    ''' constants, so those constants always produce the same caption text.
    ''' </summary>
    Public Const STR_FURNACE_TEMPERATURE As Integer = 10078
    Public Const STR_OPERATING_HOURS As Integer = 10079

    'Losses
    Public Const STR_HAS_GAS_INJECTED As Integer = 10080
    Public Const STR_NB_FOSSIL_FUELS As Integer = 10081
    ''' <summary>
    ''' The other energy flag shares 10082 with STR_PANEL_OTHER_TITLE and
    ''' STR_OTHER_SOURCE_OF_ENERGY, and the electric flag shares 10084 with STR_ELECTRIC_POWER.
    ''' </summary>
    Public Const STR_IS_USING_OTHER_ENERGY As Integer = 10082
    Public Const STR_IS_USING_STEAM As Integer = 10083
    Public Const STR_IS_ELECTRIC As Integer = 10084

    'Other
    Public Const STR_FOSSIL_FUEL As Integer = 10022

    Public Const STR_PANEL_OTHER_TITLE As Integer = 10082
    Public Const STR_ELECTRIC_POWER As Integer = 10084
    Public Const STR_ELECTRIC_RATED_POWER As Integer = 10085
    Public Const STR_ELECTRIC_RATED_POWER_PERCENTAGE As Integer = 10086
    Public Const STR_STEAM_POWER As Integer = 10087
    Public Const STR_STEAM_FLOWRATE As Integer = 10088
    Public Const STR_STEAM_PRESSURE As Integer = 10089
    Public Const STR_STEAM_SUPERHEAT As Integer = 10090
    Public Const STR_STEAM_PRODUCTION_EFFICIENCY As Integer = 10091
    Public Const STR_OTHER_SOURCE_OF_ENERGY As Integer = 10082
    Public Const STR_OTHER_ENERGY_CONSUMED As Integer = 10092

    'Gas Injection
    Public Const STR_PANEL_GAS_INJECTION As Integer = 10093
    ''' <summary>
    ''' The air and O2 injection panels share identifiers 10095, 10096 and 10097 for temperature,
    ''' preheating and flow rate, so one caption entry covers both panels.
    ''' </summary>
    Public Const STR_IS_AIR_INJECTED As Integer = 10094
    Public Const STR_AIR_INJECTION_TEMPERATURE As Integer = 10095
    Public Const STR_AIR_INJECTION_PREHEATING As Integer = 10096
    Public Const STR_AIR_INJECTION_FLOWRATE As Integer = 10097
    Public Const STR_IS_O2_INJECTED As Integer = 10098
    Public Const STR_O2_INJECTION_PURITY As Integer = 10099
    Public Const STR_O2_INJECTION_TEMPERATURE As Integer = 10095
    Public Const STR_PREHEATING As Integer = 10096
    Public Const STR_O2_INJECTION_FLOWRATE As Integer = 10097
    Public Const STR_HUMIDITY As Integer = 11030

    'Material
    Public Const STR_MATERIAL_HEADER As Integer = 10076
    ''' <summary>
    ''' STR_MATERIAL_HEADER above reuses 10076, the Material tab caption, and
    ''' STR_MATERIAL_PREHEATING reuses 10096, the injection preheating caption.
    ''' </summary>
    Public Const STR_MATERIAL_DESCRIPTION As Integer = 10100
    Public Const STR_MATERIAL_TYPE As Integer = 10101
    Public Const STR_MATERIAL_IS_FUSING As Integer = 10102
    Public Const STR_MATERIAL_FUSING_LATENT_HEAT As Integer = 10103
    Public Const STR_MATERIAL_FUSING_TEMPERATURE As Integer = 10104
    Public Const STR_MATERIAL_LOAD_FLOW_IN As Integer = 10105
    Public Const STR_MATERIAL_LOAD_FLOW_OUT As Integer = 10106
    Public Const STR_MATERIAL_TEMPERATURE_IN As Integer = 10107
    Public Const STR_MATERIAL_PREHEATING As Integer = 10096
    Public Const STR_MATERIAL_TEMPERATURE_OUT As Integer = 10108
    Public Const STR_MATERIAL_HUMIDITY_IN As Integer = 10109
    Public Const STR_MATERIAL_HUMIDITY_OUT As Integer = 10110
    Public Const STR_MATERIAL_CP_IN As Integer = 10111
    Public Const STR_MATERIAL_CP_OUT As Integer = 10112
    Public Const STR_MATERIAL_REACTING_PERCENTAGE As Integer = 10113
    Public Const STR_MATERIAL_ENERGY_RELEASED As Integer = 10114
    Public Const STR_MATERIAL_CO_RELEASED As Integer = 10115
    Public Const STR_MATERIAL_CO2_RELEASED As Integer = 10116
    Public Const STR_MATERIAL_O2_RELEASED As Integer = 10117
    Public Const STR_ADDITIONAL_MATERIAL As Integer = 10118
    Public Const STR_BYPRODUCTS As Integer = 10193

    'Losses
    Public Const STR_HAS_WALLS As Integer = 10119
    ''' <summary>
    ''' Identifiers 10119 to 10121 match the wall, cooling circuit and opening rows declared at the
    ''' top of the class.
    ''' </summary>
    Public Const STR_NB_COOLING_CIRCUIT As Integer = 10120
    Public Const STR_NB_OPENINGS As Integer = 10121
    Public Const STR_PANEL_FLUEGAS As Integer = 10122
    Public Const STR_FLUEGAS_TEMPERATURE As Integer = 10036
    Public Const STR_FLUEGAS_COMPOSITION As Integer = 10123
    Public Const STR_FLUEGAS_O2 As Integer = 10124
    Public Const STR_FLUEGAS_CO As Integer = 10125
    Public Const STR_FLUEGAS_H2 As Integer = 10126
    Public Const STR_FLUEGAS_CO2 As Integer = 10127
    Public Const STR_FLUEGAS_H2O As Integer = 10128
    Public Const STR_LOSSES As Integer = 11036

    ''' <summary>
    ''' The losses result captions use the 10000 to 10004 range, which sits apart from the 10100s
    ''' used for the material inputs.
    ''' </summary>
    Public Const STR_LOSSES_TOTAL As Integer = 10001
    Public Const STR_HEATLOSSES As Integer = 10000
    Public Const STR_LOSSES_CO As Integer = 10002
    Public Const STR_LOSSES_H2 As Integer = 10003
    Public Const STR_LOSSES_FLUEGAS As Integer = 10004

    ''' <summary>
    ''' The wall panel identifier is followed by identifiers for surface area, surface temperature
    ''' and ambient temperature, which are all wall inputs.
    ''' </summary>
    Public Const STR_PANEL_WALL As Integer = 10006
    Public Const STR_WALL_TOTAL_AVERAGE_SURFACE As Integer = 10130
    Public Const STR_WALL_AVERAGE_TEMPERATURE_SURFACE As Integer = 10131
    Public Const STR_WALL_AMBIENT_TEMPERATURE As Integer = 10132

    ''' <summary>
    ''' Only the cooling system topic uses a numeric identifier. The wall and opening topics are
    ''' literal String constants, so their text does not change with the selected language.
    ''' </summary>
    Public Const STR_TOPIC_COOLING_SYSTEM_LOSSES As Integer = 10007
    Public Const STR_TOPIC_WALLS_LOSSES As String = "Chaleur perdue par les parois du four"
    Public Const STR_TOPIC_OPENINGS_LOSSES As String = "Chaleur perdue par les ouvertures"

    ''' <summary>
    ''' These result captions are also literal String constants rather than identifiers, so they
    ''' show the same text in every language.
    ''' </summary>
    Public Const STR_COOLING_SYSTEM_LOSSES_RESULTS As String = "Résultats du systeme de refroidissement"
    Public Const STR_WALLS_LOSSES_RESULTS As String = "Résultats des parois"
    Public Const STR_OPENING_LOSSES_RESULTS As String = "Résultats des ouvertures"

    ''' <summary>
    ''' The opening and cooling system titles use identifiers from different ranges, 10912 and
    ''' 10706, away from the rest of this form's identifiers.
    ''' </summary>
    Public Const STR_OPENING_TITLE As Integer = 10912
    Public Const STR_COOLING_SYSTEM_TITLE As Integer = 10706

#End Region

#End Region

End Class
End Namespace
