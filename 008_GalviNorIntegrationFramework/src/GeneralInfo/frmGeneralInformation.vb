' Declares the designer-side part of a Windows Forms dialog that implements IMultiLangualForm and
' IHelpForm. It holds the form's labels, text box and unit combo boxes for CO2 and heating-value
' entry, and the fields that keep its data object, controller, loading and validity state.
' Listeners are told of fuel changes through two public events. It also defines pixel offsets for
' laying out rows of custom fuel controls and integer identifiers for the form's text and
' messages.
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.BaseCalculation
Imports GalviNor.Integration.Framework.BaseFramework.View

Namespace GeneralInfo
''' <summary>
''' General Information Windows
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmGeneralInformation
    Inherits System.Windows.Forms.Form
    Implements IMultiLangualForm
    Implements IHelpForm

    ''' <summary>
    ''' Container for designer-created components, following the usual pattern for forms marked
    ''' DesignerGenerated.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers bind to these controls with Handles clauses. Friend keeps them
    ''' reachable from anywhere in the assembly but not from outside it.
    ''' </summary>
    Friend WithEvents lblCustomCO2 As System.Windows.Forms.Label
    Friend WithEvents lblOil6LowSulphurCO2 As System.Windows.Forms.Label
    Friend WithEvents lblOil2LowSulphurCO2 As System.Windows.Forms.Label
    Friend WithEvents lblOil6CO2 As System.Windows.Forms.Label
    Friend WithEvents lblOil2CO2 As System.Windows.Forms.Label
    Friend WithEvents lblNaturalGasCO2 As System.Windows.Forms.Label
    Friend WithEvents txtElectricityCO2 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Unit selectors use the framework's ucCoolCombobox rather than a standard ComboBox, so their
    ''' behaviour comes from that control.
    ''' </summary>
    Friend WithEvents cboElectricityCO2Unit As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents cboHHVUnit As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents cboLHVUnit As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents ucElectricityCostUnit As BaseFramework.CustomControl.ucCoolCombobox

#Region "Members"

    ''' <summary>
    ''' These fields start as Nothing for the object references and False for the Booleans until
    ''' code assigns them.
    ''' </summary>
    Private mobjGeneralInformations As GeneralInformations
    Private mobjController As BaseMainController
    Private mboolIsLoading As Boolean
    Private mboolIsValid As Boolean

#End Region 'Members

#Region "Event Considerations"
    ''' <summary>
    ''' Both events use delegate types declared outside this class. They reach subscribers only when
    ''' RaiseEvent is called, and subscribers attach with AddHandler or WithEvents.
    ''' </summary>
    Public Event FuelListUpdated As FuelListUpdatedEventHandler
    Public Event CustomFuelUpdated As CustomFuelUpdatedEventHandler
#End Region

#Region "Constants"

#Region "User Interface Size & Position Constant"
    ''' <summary>
    ''' Public, unlike the other layout constants, so code outside the class can read these unit
    ''' combo box dimensions.
    ''' </summary>
    Public Const CBO_UNIT_WIDTH As Integer = 51
    Public Const CBO_UNIT_HEIGHT As Integer = 21
    ''' <summary>
    ''' Horizontal offsets in form pixels. Their values rise from 11 to 765 in declaration order, so
    ''' the controls they place run left to right in that order.
    ''' </summary>
    Private Const CHKCUSTOMPOSITION As Integer = 11
    Private Const CMDCUSTOMPOSITION As Integer = 26
    Private Const CMDDELETECUSTOMPOSITION As Integer = 211
    Private Const LBLXCUSTOMCOSTPOSITION As Integer = 241
    Private Const TXTCUSTOMCOSTPOSITION As Integer = 325
    Private Const TXTCUSTOMHHVPOSITION As Integer = 390
    Private Const LBLCUSTOMLHVPOSITION As Integer = 534
    Private Const LBLCUSTOMENERGYPOSITION As Integer = 679
    Private Const LBLCUSTOMCO2POSITION As Integer = 765
    ''' <summary>
    ''' Vertical layout values: a spacing of 26 pixels and a starting Y of 255 pixels.
    ''' </summary>
    Private Const MARGINVERTICALDISTANCE As Integer = 26
    Private Const STARTING_POSITION_Y As Integer = 255
#End Region 'User Interface Size & Position Constant

#Region "String Messages Constants"
    ''' <summary>
    ''' Integer identifiers for text entries rather than literal text, which fits the form's
    ''' IMultiLangualForm role.
    ''' </summary>
    Private Const STR_PLANT_INFORMATION As Integer = 556
    Private Const STR_UNIT As Integer = 1201
    Private Const STR_PROJECT_INFORMATION As Integer = 1400
    Private Const STR_PROJECT_NAME As Integer = 1401
    Private Const STR_PREPARED_FOR As Integer = 1402
    Private Const STR_PREPARED_BY As Integer = 1404
    Private Const STR_OK As Integer = 3604
    Private Const STR_CANCEL As Integer = 3605
    Private Const STR_COST As Integer = 6301
    Private Const STR_LBL_HIGHER_HEATING_VALUE As Integer = 6309
    Private Const STR_LBL_LOWER_HEATING_VALUE As Integer = 6310
    Private Const STR_PLANT_LOCATION As Integer = 6401
    Private Const STR_INDUSTRIAL_SECTOR As Integer = 6402
    Private Const STR_MAIN_ACTIVITY As Integer = 6403
    Private Const STR_ENERGY_SOURCE As Integer = 6405
    Private Const STR_ENERGY_COST As Integer = 6406
    Private Const STR_USER_DEFINED_FUEL As Integer = 6407
    Private Const STR_NEW_FUEL As Integer = 6408
    Private Const STR_USER_DEFINED_FUEL_TITLE As Integer = 6409
    Private Const STR_GENERAL_INFORMATION As Integer = 6410
    Private Const STR_WATER_COST_IS_INVALID As Integer = 6411
    Private Const STR_ELECTRICITY_COST_IS_INVALID As Integer = 6412
    Private Const STR_ELECTRICITY_CO2_IS_INVALID As String = "*STR_ELECTRICITY_CO2_IS_INVALID"
    Private Const STR_NATURAL_GAS_COST_IS_INVALID As Integer = 6413
    Private Const STR_OIL_NO_2_COST_IS_INVALID As Integer = 6414
    Private Const STR_OIL_NO_2_COST_LOW_SULPHUR_IS_INVALID As Integer = 6415
    Private Const STR_OIL_NO_6_COST_IS_INVALID As Integer = 6416
    Private Const STR_OIL_NO_6_COST_LOW_SULPHUR_IS_INVALID As Integer = 6417
    Private Const STR_CUSTOM_FUEL_COST_IS_INVALID As Integer = 6418
    Private Const STR_UNITS_SETTING As Integer = 6419
    Private Const STR_NEW_FUEL_SOLID As Integer = 6420
    Private Const STR_NEW_FUEL_GAS As Integer = 6421
    Private Const STR_NEW_FUEL_MIX As Integer = 6422
    Private Const STR_NAME_OF_THE_NEW_GAS_FUEL As Integer = 6423
    Private Const STR_THIS_NAME_ALREADY_EXIST_IN_CUSTOM_FUELS_PLEASE_USE_ANOTHER_ONE As Integer = 6424
    Private Const STR_NAME_OF_THE_NEW_FUEL As Integer = 6425
    Private Const STR_NAME_OF_THE_NEW_MIXED_FUEL As Integer = 6426
    ''' <summary>
    ''' Identifiers for help text, kept apart from the label and message identifiers above.
    ''' </summary>
    Private Const STR_HELP_PROJECT_NAME As Integer = 20097
    Private Const STR_HELP_PREPARED_FOR As Integer = 20098
    Private Const STR_HELP_PREPARED_BY As Integer = 20100
    Private Const STR_HELP_LOCATION As Integer = 20101
    Private Const STR_HELP_INDUSTRIAL_SECTOR As Integer = 20102
    Private Const STR_HELP_MAIN_ACTIVITY As Integer = 20103
#End Region 'String Messages Constants

#End Region 'Constants

#Region "Custom controls"
    ''' <summary>
    ''' Dim at class level makes this list Private. It stays Nothing until an instance is assigned,
    ''' so code must create it before adding CustomControls entries.
    ''' </summary>
    Dim marrCustomControls As List(Of CustomControls)

#End Region

End Class
End Namespace
