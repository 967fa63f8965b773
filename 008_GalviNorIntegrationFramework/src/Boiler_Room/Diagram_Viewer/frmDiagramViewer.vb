' Declares the fields of a Windows Forms class that implements IForm and IMultiLangualForm for
' boiler-room data: its designer controls, one event that carries deaerator updates, and a set of
' integer identifier constants. It also holds a controller reference, a reference to a boiler
' form, and two parallel sets of boiler, deaerator and feedwater objects, one for the base case
' and one for the proposed case. The class is declared Partial, so these members belong to the
' same class as any other Partial declaration of frmDiagramViewer.
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.ComponentModel
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.BaseFramework.Model.DB
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports System.Xml.Serialization
Imports System.IO
Imports GalviNor.Integration.Framework.Utils
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System

Namespace Boiler_Room.Diagram_Viewer
''' <summary>
'''Form for Boilerroom data(Editing & Viewing).
'''</summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmDiagramViewer
    Inherits Form
    Implements IForm, IMultiLangualForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These controls are declared WithEvents, so any method bound to them by a Handles clause
    ''' follows the field. Assigning a new control instance to one of these fields moves those
    ''' handlers to the new instance.
    ''' </summary>
    Friend WithEvents cmdHelpEconomizerForFeedwaterPreheating As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkBaseEconomizerInstalled As System.Windows.Forms.CheckBox
    Friend WithEvents rbShowProposed As System.Windows.Forms.RadioButton
    Friend WithEvents rbShowBase As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ucCoolProcessSteamReduction As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkProposedLoadVariation As System.Windows.Forms.CheckBox
    Friend WithEvents txtProposedProcessSteamReduction As System.Windows.Forms.TextBox

    ''' <summary>
    ''' The argument type is built on the concrete Deaerator class, while the deaerator fields below
    ''' are typed as IDeaerator. A subscriber therefore receives a Deaerator, not the interface.
    ''' </summary>
    Public Event DeaeratorUpdated As EventHandler(Of UpdateEquipmentArg(Of Deaerator))

#Region "Constantes"
    ''' <summary>
    ''' Value index UI sub-tab Boiler tab Fuels
    ''' </summary>
    Private Const INDEX_TAB_FUELS As Integer = 1


#End Region     ' Constantes

#Region "Enum"

    ''' <summary>
    ''' These constants are integer identifiers, not text. The value 1204 is the same as
    ''' STR_BOILER_USED_MODULATE_STEAM_LOAD below, so both names point to one entry, and changing
    ''' either value separates them.
    ''' </summary>
    Private Const STR_STEAM_LOAD_VARIATION As Integer = 1204
    ''' <summary>
    ''' Values from 99601 through 99635 run without gaps, one per label. A new identifier added at
    ''' the end of this run would take 99636 and would not collide with any existing value.
    ''' </summary>
    Private Const STR_FUEL_TYPE As Integer = 99601
    Private Const STR_CAPACITY As Integer = 99602
    Private Const STR_STEAM_PROD As Integer = 99603
    Private Const STR_HOURS As Integer = 99604
    Private Const STR_AIR_EXCESS As Integer = 99605
    Private Const STR_CO As Integer = 99606
    Private Const STR_FINAL_TEMP As Integer = 99607
    Private Const STR_OPER_PRESS As Integer = 99608
    Private Const STR_SUPERHEAT As Integer = 99609
    Private Const STR_STM_TEMP As Integer = 99610
    Private Const STR_NAME_DEAE As Integer = 99611
    Private Const STR_DEAE_OP_TEMP As Integer = 99612
    Private Const STR_DEAE_OP_PRES As Integer = 99613
    Private Const STR_NAME_FEEDWATER As Integer = 99614
    Private Const STR_CONDENSATE_TEMP As Integer = 99615
    Private Const STR_BLOWDOWN_RATE As Integer = 99616
    Private Const STR_CMB_AIR_TEMP As Integer = 99617
    Private Const STR_CMB_AIR_HUM As Integer = 99618
    Private Const STR_CMB_AIR_PREHEAT_SEQ As Integer = 99619
    Private Const STR_FDWATER_TEMP As Integer = 99620
    Private Const STR_MADEUP_WATER As Integer = 99621
    Private Const STR_FDWATER_PREHEAT_SEQ As Integer = 99622
    Private Const STR_BOILER As Integer = 99623
    Private Const STR_FLUE_GAS As Integer = 99624
    Private Const STR_STEAM As Integer = 99625
    Private Const STR_DEAERATOR As Integer = 99626
    Private Const STR_CONDENSATE As Integer = 99627
    Private Const STR_BLOWDOWN As Integer = 99628
    Private Const STR_COMBUSTION_AIR As Integer = 99629
    Private Const STR_FEEDWATER As Integer = 99630
    Private Const STR_TEMP_BEFORE_AIRHEATER As Integer = 99631
    Private Const STR_TEMP_BEFORE As Integer = 99632
    Private Const STR_BASE_CASE As Integer = 99633
    Private Const STR_PROPOSED_CASE As Integer = 99634
    Private Const STR_COPY As Integer = 99635


    ''' <summary>
    ''' This constant and STR_SHOW_COMBUSTION_AIR_PREHEATING both hold 1706, so the two names
    ''' resolve to the same identifier.
    ''' </summary>
    Private Const STR_VIEW_HEAT_RECOVERY_SEQUENCE As Integer = 1706
    Private Const STR_SHOW_COMBUSTION_AIR_PREHEATING As Integer = 1706
    Private Const STR_STEAM_BOILER As Integer = 523
    Private Const STR_ECONOMIZER_FEEDWATER_PREHEAT As Integer = 1220

    ''' <summary>
    ''' Help identifiers start at 20014 and are paired with data fields by name. Within this list,
    ''' 20038 and 20041 through 20047 are not assigned.
    ''' </summary>
    Private Const STR_HELP_STEAM_LOAD_VARIATION As Integer = 20014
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
    ''' Its value, 20034, falls between STR_HELP_FLUE_GAS_FINAL_TEMP and STR_HELP_DEAERATOR, even
    ''' though it is declared apart from them.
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
    ''' This constant shares 1204 with STR_STEAM_LOAD_VARIATION, so either name gives the same
    ''' number.
    ''' </summary>
    Private Const STR_BOILER_USED_MODULATE_STEAM_LOAD As Integer = 1204
    Private Const STR_STEAM_REDUCTION_IN_PROCESS As Integer = 1256
#End Region

#Region "Attributes"

    Private mobjController As BoilerRoomController 'Controller of the boiler room
    Private BoilerForm As frmBoiler 'Boiler diagram form with old drawing engine

    ''' <summary>
    ''' The three base-case fields and the three proposed-case fields that follow form matching
    ''' triples of boiler, deaerator and feedwater. The form's rbShowBase and rbShowProposed buttons
    ''' name the same two cases. When one reference of a case is changed, keep the other two of that
    ''' case consistent with it.
    ''' </summary>
    Private mobjBaseBoiler As IBoiler 'Boiler for base case
    Private mobjBaseDeaerator As IDeaerator
    ''' <summary>
    ''' The feedwater stream is held by its concrete type, unlike the boiler and deaerator, which
    ''' are held through interfaces.
    ''' </summary>
    Private mobjBaseFeedwater As Integration.Framework.HeatExchange.Stream.BoilerStreams.FeedwaterStream 'Make-up water reference

    Private mobjProposedBoiler As IBoiler 'Boiler for proposed case
    Private mobjProposedDeaerator As IDeaerator
    Private mobjProposedFeedwater As Integration.Framework.HeatExchange.Stream.BoilerStreams.FeedwaterStream 'Make-up water reference
    Private mobjHighlightManager As Util.Form.HighlightManager

    Private mboolIsLoading As Boolean
#End Region

End Class
End Namespace
