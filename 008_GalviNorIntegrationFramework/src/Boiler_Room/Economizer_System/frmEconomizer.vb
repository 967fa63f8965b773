' Holds the fields and events of a Windows Forms window for a condensing economizer. The window is
' a designer partial class and implements four interfaces: IBoilerForm(Of Economizer),
' IBoilerLinkForm, IEconomizerLinkForm and IHelpForm. It keeps a base case and a proposed case
' side by side, each with its own economizer and its own heat recovery stream, and it reaches both
' through an interface-typed controller. It raises ObjectUpdated, which is wired to the
' interface's ValueUpdated event, and two link events.
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Boiler
Imports GalviNor.Integration.Framework.BaseFramework.Form
Imports GalviNor.Integration.Framework.BaseFramework.Util
Imports GalviNor.Integration.Framework.BaseFramework.View

Imports GalviNor.Integration.Framework.BaseFramework.ModelObject
Imports GalviNor.Units
Imports GalviNor.Util

Namespace Boiler_Room.Economizer_System

    ''' <summary>
    ''' This is the the condensing economizer window
    ''' </summary>
    ''' <remarks></remarks>
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Public Class frmEconomizer
        Inherits System.Windows.Forms.Form
        Implements IBoilerForm(Of Economizer)
        Implements IBoilerLinkForm
        Implements IEconomizerLinkForm
        Implements IHelpForm

        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

        ''' <summary>
        ''' Flue-gas-used label, with one text box for the base case and one for the proposed case;
        ''' because they are declared WithEvents, Handles clauses can bind to their events.
        ''' </summary>
        Friend WithEvents lblXFluegasUsed As System.Windows.Forms.Label
        Friend WithEvents txtBaseFluegasUsed As System.Windows.Forms.TextBox
        Friend WithEvents txtProposedFluegasUsed As System.Windows.Forms.TextBox

#Region "Members Variables"
        ''' <summary>
        ''' Each STR_ constant is a fixed Integer key; only the names tie each key to a piece of
        ''' window text.
        ''' </summary>
        Private Const STR_DELETE As Integer = 557
        Private Const STR_RENAME As Integer = 563

        ''' <summary>
        ''' Keys for short labels and titles sit between 900 and 1093.
        ''' </summary>
        Private Const STR_BASE_SMALL As Integer = 900
        Private Const STR_PROPOSED_SMALL As Integer = 901
        Private Const STR_ECONOMIZER As Integer = 1092
        Private Const STR_HEAT_RECOVERY As Integer = 1093

        ''' <summary>
        ''' Keys for column headings, connection labels and heat recovery captions start at 1201;
        ''' the order in which they are declared does not always follow their values.
        ''' </summary>
        Private Const STR_UNIT As Integer = 1201
        Private Const STR_BASE_CASE As Integer = 1202
        Private Const STR_PROPOSED_CASE As Integer = 1203
        Private Const STR_CONNECTION As Integer = 1225
        Private Const STR_BASE As Integer = 1230
        Private Const STR_PROPOSED As Integer = 1231
        Private Const STR_DIFFERENCE As Integer = 1232
        Private Const STR_FLUE_GAS_FLOW_RATE As Integer = 1244
        Private Const STR_FLUE_GAS_WATER_DEW_POINT As Integer = 1246
        Private Const STR_DEFINE_HX_TO_BE_REUSE As Integer = 1310
        Private Const STR_HX_TYPE As Integer = 1311
        Private Const STR_HEAT_RECOVERY_POTENTIAL As Integer = 1315
        Private Const STR_PROCESS_STREAM_INIT_TEMP As Integer = 1319
        Private Const STR_PROCESS_STREAM_FINAL_TEMP As Integer = 1320
        Private Const STR_PROCESS_STREAM_FLOW_RATE As Integer = 1321
        Private Const STR_STREAM_NAME As Integer = 1324
        Private Const STR_BOILER_CONNECT_TO_CONDENSING_ECONOMIZER As Integer = 1600
        Private Const STR_ECONOMIZER_ASSOCIATE_TO_CONDENSING_ECONOMIZER As Integer = 1601
        Private Const STR_HEAT_RECOVERY_INFORMATION As Integer = 1602
        Private Const STR_FLUE_GAS_INITIAL_TEMP As Integer = 1603
        Private Const STR_ENERGY_AVAILABLE_FLUE_GAS_ABOVE_DEW_POINT As Integer = 1604
        Private Const STR_TOTAL_ENERGY_AVAILABLE_FLUE_GAS_COOLED_TO_20 As Integer = 1605
        Private Const STR_HEAT_RECOVERED_ABOVE_DEW_POINT As Integer = 1606
        Private Const STR_HEAT_RECOVERED_BELOW_DEW_POINT As Integer = 1607
        Private Const STR_FLUE_GAS_OUTLET_TEMP As Integer = 1608
        Private Const STR_REMAINING_ENERGY_AVAILABLE_COOLED_TO_20 As Integer = 1609
        ''' <summary>
        ''' Keys carrying HELP in their names sit above 20000, away from the ordinary label keys,
        ''' and pair by name with the label keys near 1310 and 1600.
        ''' </summary>
        Private Const STR_HELP_BOILER_CONNECT_TO_CONDENSING_ECONOMIZER As Integer = 20042
        Private Const STR_HELP_ECONOMIZER_ASSOCIATE_TO_CONDENSING_ECONOMIZER As Integer = 20043
        Private Const STR_HELP_STREAM_NAME As Integer = 20044
        Private Const STR_HELP_DEFINE_HX_TO_BE_REUSE As Integer = 20045
        Private Const STR_HELP_ECONOMIZER_HEAT_RECOVERY_POTENTIAL As Integer = 20147
        Private Const STR_HELP_ECONOMIZER_HEAT_RECOVERY As Integer = 20148
        ''' <summary>
        ''' Economizer keys from 1610 to 1624 are declared after the help keys, and 1612 comes after
        ''' 1616, so search by name rather than by position.
        ''' </summary>
        Private Const STR_BAD_CONNECTION As Integer = 1610
        Private Const STR_ADD_ECONOMIZER As Integer = 1611
        Private Const STR_ECONOMIZER_TYPE As Integer = 1613
        Private Const STR_ECONOMIZER_APPROACH_TEMPERATURE As Integer = 1614
        Private Const STR_ECONOMIZER_EXCHANGER_LOOP As Integer = 1615
        Private Const STR_ECONOMIZER_EXCHANGER_DELTA_TEMPERATURE As Integer = 1616
        Private Const STR_ECONOMIZER_INFORMATIONS As Integer = 1612
        Private Const STR_FLUEGAS_USED As Integer = 1624

        ''' <summary>
        ''' Base case economizer, held as IEconomizer so that any implementation of that interface
        ''' fits here.
        ''' </summary>
        Private mobjBaseEconomizer As IEconomizer

        ''' <summary>
        ''' Proposed case economizer, kept apart from the base one so the window can show both cases
        ''' at once.
        ''' </summary>
        Private mobjProposedEconomizer As IEconomizer

        ''' <summary>
        ''' Controller reached only through IEconomizerFormController, so the window depends on that
        ''' interface and not on one concrete class.
        ''' </summary>
        Private mobjController As IEconomizerFormController

        ''' <summary>
        ''' Process stream for the base case, matching mobjBaseEconomizer.
        ''' </summary>
        Private mobjBaseProcessStream As HeatRecoveryStream

        ''' <summary>
        ''' Process stream for the proposed case, matching mobjProposedEconomizer.
        ''' </summary>
        Private mobjProposedProcessStream As HeatRecoveryStream

        ''' <summary>
        ''' to highlight the focus
        ''' </summary>
        ''' <remarks></remarks>
        Private mobjHighlightManager As Global.GalviNor.Util.Form.HighlightManager

        ''' <summary>
        ''' Results value of type structEconomizerLineNodes; it stays at its type's default until
        ''' something assigns it.
        ''' </summary>
        Private mstructResults As structEconomizerLineNodes

#End Region

#Region "Properties"

        ''' <summary>
        ''' Object Updated Event
        ''' </summary>
        ''' <remarks></remarks>
        Public Event ObjectUpdated As EventHandler(Of UpdateEquipmentArg(Of Economizer)) Implements IBoilerForm(Of Economizer).ValueUpdated

        ''' <summary>
        '''  Triggered when a condensing economizer link has been updated
        ''' </summary>
        ''' <remarks></remarks>
        Public Event ConnectorLinkUpdated As EventHandler(Of LinkUpdatedArg)

        ''' <summary>
        ''' Triggered when a economizer link has been updated
        ''' </summary>
        ''' <remarks></remarks>
        Public Event EconomizerLinkUpdated As EventHandler(Of LinkUpdatedArg)

#End Region

    End Class
End Namespace
