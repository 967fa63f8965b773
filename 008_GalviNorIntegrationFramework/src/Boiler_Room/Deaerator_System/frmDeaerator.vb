' Declares the designer-managed part of a Windows Forms dialog for a deaerator, which implements
' the boiler, boiler-link, form, multilingual and help form interfaces. On disposal it releases
' its component container and then hands off to the base Form. It holds integer IDs for localized
' labels and help texts, and raises validation, value-update and boiler-link events. Its state
' keeps a base case and a proposed case of the deaerator side by side, along with a loading flag,
' a controller reached only through its interface, a highlight manager and a results structure.
Imports GalviNor.Util.Collections
Imports GalviNor.Util.Utilities
Imports GalviNor.Util.Form

Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.equipment.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.equipment.Common
Imports GalviNor.Integration.Framework.equipment.Boiler_Room.Deaerator_System

Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.Model.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Common
Imports GalviNor.Integration.Framework.equipment.Reporting.BasicReportSection
Imports GalviNor.Integration.Framework.equipment.Reporting.CustomReportSection
Imports GalviNor.Integration.Framework.equipment.Reporting.Reporting_System
Imports GalviNor.Integration.Framework.equipment.Reporting.Tools
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.Controller.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Controller.Common
Imports GalviNor.Units
Imports GalviNor.Util
Imports GraphVisualizer.Boiler_Room.Deaerator_System

Namespace Boiler_Room.Deaerator_System
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDeaerator
    Inherits System.Windows.Forms.Form
    Implements IBoilerForm,IBoilerForm(Of Deaerator), IBoilerLinkForm, Framework.BaseFramework.View.IForm,
    Framework.BaseFramework.View.IMultiLangualForm, Framework.BaseFramework.View.IHelpForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose call, since disposing is False
        ' during finalization. The Nothing check covers a form that created no designer
        ' components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call must always run, in both branches, so that the Form's own window resources
        ' are released as well.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region "Members"

    'String ID
    Private Const STR_BASE_SMALL As Integer = 900
    ''' <summary>
    ''' These are lookup IDs for localized text, not literal values. Labels use the low thousands
    ''' and help texts start at 20000.
    ''' </summary>
    Private Const STR_PROPOSED_SMALL As Integer = 901
    Private Const STR_DEAERATOR As Integer = 1090
    Private Const STR_UNIT As Integer = 1201
    Private Const STR_BASE_CASE As Integer = 1202
    Private Const STR_PROPOSED_CASE As Integer = 1203
    Private Const STR_CONNECTION As Integer = 1225
    ''' <summary>
    ''' This ID is Public, unlike most of its neighbours, so code outside the class can use it.
    ''' </summary>
    Public Const STR_FEEDWATER_NAME As Integer = 1228
    Private Const STR_RESULTS As Integer = 1229
    Private Const STR_BASE As Integer = 1230
    Private Const STR_PROPOSED As Integer = 1231
    Private Const STR_DIFFERENCE As Integer = 1232

    Private Const STR_BOILER_CONNECT_TO_DEAERATOR As Integer = 1500
    Private Const STR_DEAERATOR_INFORMATION As Integer = 1501
    ''' <summary>
    ''' The operating temperature and pressure IDs are also Public and can be reached from outside
    ''' the class.
    ''' </summary>
    Public Const STR_OPERATING_TEMP As Integer = 1502
    Public Const STR_OPERATING_PRESSURE As Integer = 1503
    Private Const STR_TOTAL_STEAM_USED As Integer = 1504
    Private Const STR_UTILITY_STEAM As Integer = 1505
    Private Const STR_STEAM_RECOVERED As Integer = 1506
    Private Const STR_DEAERATOR_OUTLET_FLOW As Integer = 1507
    Private Const STR_DEAERATOR_INLET_TEMP As Integer = 1508
    Private Const STR_VENT_FLOW_ESTIMATION As Integer = 1509

    Private Const STR_NONE As Integer = 1510
    Private Const STR_OPEN_TO_ATMOSPHERE As Integer = 1511
    Private Const STR_ORIFICE_PLATE As Integer = 1512
    Private Const STR_HALF_KILO As Integer = 1513
    Private Const STR_TWO_KILO As Integer = 1514
    Private Const STR_SPECIFIC_VALUE As Integer = 1515
    Private Const STR_VENT_DIAMETRE As Integer = 1516
    Private Const STR_VENT_LENGTH As Integer = 1517
    Private Const STR_ORIFICE_DIAMETRE As Integer = 1518
    Private Const STR_STEAM_TO_ATMOSPHERE As Integer = 1519
    Private Const STR_KILO_PER_TON As Integer = 1520
    Private Const STR_POUND_PER_THOUSAND_POUND As Integer = 1521
    Private Const STR_VENT_INFORMATION As Integer = 1522

    Private Const STR_DELETE As Integer = 557
    Private Const STR_RENAME As Integer = 563

    ''' <summary>
    ''' This holds the same ID, 1090, as STR_DEAERATOR, so both names give the same text.
    ''' </summary>
    Private Const STR_EQUIPMENTTYPE_DEAERATOR As Integer = 1090

    'STR HELP
    Private Const STR_HELP_BOILER_CONNECT_TO_DEAERATOR As Integer = 20038
    Private Const STR_HELP_OPERATING_TEMP As Integer = 20039
    Private Const STR_HELP_OPERATING_PRESSURE As Integer = 20040
    Private Const STR_HELP_FEEDWATER_NAME As Integer = 20041
    Private Const STR_HELP_DEAERATOR_RESULTS As Integer = 20146

    ''' <summary>
    ''' Part of the IBoilerForm contract, through which the form reports validation failures to
    ''' listeners.
    ''' </summary>
    Public Event ValidationError As EventHandler(Of ValidationArgs) Implements IBoilerForm.ValidationError
    ''' <summary>
    ''' The public event name differs from the interface member it implements, ValueUpdated, so
    ''' handlers attached through the interface reach this event.
    ''' </summary>
    Public Event ObjectUpdated As EventHandler(Of UpdateEquipmentArg(Of Deaerator)) Implements IBoilerForm(Of Deaerator).ValueUpdated
    ''' <summary>
    ''' This event is not tied to any implemented interface and is only reachable through the
    ''' concrete form type.
    ''' </summary>
    Public Event BoilerLinkUpdated As EventHandler(Of LinkUpdatedArg)

    ''' <summary>
    ''' The base and proposed cases are held as separate IDeaerator instances so the two scenarios
    ''' can be compared.
    ''' </summary>
    Private mobjBaseDeaerator As IDeaerator
    Private mobjProposedDeaerator As IDeaerator
    ''' <summary>
    ''' A Boolean field, so it starts as False until it is set.
    ''' </summary>
    Private mboolIsLoading As Boolean

    ''' <summary>
    ''' "N2" is the standard .NET numeric format, giving grouped digits with two decimal places.
    ''' </summary>
    Private Const DEUXCHIFFRESSIGNIFICATIFS As String = "N2"

    ''' <summary>
    ''' Typed by its interface, so any IDeaeratorFormController implementation can be assigned here.
    ''' </summary>
    Private mobjController As IDeaeratorFormController

#End Region

#Region " Properties "
    Private mobjHighlightManager As HighlightManager
#End Region
    Private mstructResults As structDeaeratorLineNode

End Class
End Namespace
