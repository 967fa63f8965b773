' Windows Forms dialog for a flash condenser that holds a base and a proposed condenser side by
' side, each with its own list of deaerator names, and works through a controller typed by
' interface. The class is registered under the boiler-form interface, among others, and declares
' that interface's ValidationError event privately. Disposal releases the designer component
' container before handing off to the base form.
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.Boiler_Room
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Util.Form
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.Administration
Imports GalviNor.Util

Namespace Boiler_Room.FlashCondenser_System
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmFlashCondenser
    Inherits System.Windows.Forms.Form
    Implements IBoilerForm, IBoilerForm(Of FlashCondenser), IForm, IMultiLangualForm, IHelpForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing flag is true only for an explicit Dispose call, so the container is
        ' touched only then and never during finalization. It stays Nothing when the designer
        ' added no components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on every path, so the base form still frees its handle and controls even when no
        ' container exists.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every constant here has its own value. The help constants further down sit in the 20000
    ''' range, while the plain ones stay below 2000, so the two kinds never share a value.
    ''' </summary>
    Private Const STR_DELETE As Integer = 557
    Private Const STR_RENAME As Integer = 563

    Private Const STR_BASE_SMALL As Integer = 900
    Private Const STR_PROPOSED_SMALL As Integer = 901

    Private Const STR_FLASH_RECOVERY As Integer = 984
    Private Const STR_HEAT_RECOVERY As Integer = 1093
    Private Const STR_FLASH_STEAM_FLOW_RATE As Integer = 1102
    Private Const STR_UNIT As Integer = 1201
    Private Const STR_BASE_CASE As Integer = 1202
    Private Const STR_PROPOSED_CASE As Integer = 1203
    Private Const STR_DEAERATOR_NAME As Integer = 1227
    Private Const STR_BASE As Integer = 1230
    Private Const STR_PROPOSED As Integer = 1231
    Private Const STR_DIFFERENCE As Integer = 1232
    Private Const STR_FLASH_STEAM_HEAT_RECOVERY As Integer = 1308
    Private Const STR_DEFINE_HX_TO_BE_REUSE As Integer = 1310
    Private Const STR_HX_TYPE As Integer = 1311
    Private Const STR_HEAT_RECOVERY_POTENTIAL As Integer = 1315
    Private Const STR_ENERGY_AVAILABLE_FLASH_STEAM As Integer = 1316
    Private Const STR_STREAM_OR_DEAERATOR_NAME As Integer = 1318
    Private Const STR_PROCESS_STREAM_INIT_TEMP As Integer = 1319
    Private Const STR_PROCESS_STREAM_FINAL_TEMP As Integer = 1320
    Private Const STR_PROCESS_STREAM_FLOW_RATE As Integer = 1321
    Private Const STR_REMAINING_ENERGY_AVAILABLE_FLASH_STEAM As Integer = 1323
    Private Const STR_STREAM_NAME As Integer = 1324

    Private Const STR_FLASH_RECOVERY_INFORMATION As Integer = 1800
    Private Const STR_CALCULATION_METHOD_BASED_ON As Integer = 1801
    Private Const STR_LIQUID_FLOW_RATE As Integer = 1802
    Private Const STR_HEAT_RECOVERED As Integer = 1803
    Private Const STR_LIQUID_TEMP_BEFORE_FLASH As Integer = 1804
    Private Const STR_STEAM_FLOW_RATE As Integer = 1805

    Private Const STR_HELP_CALCULATION_METHOD_BASED_ON As Integer = 20052
    Private Const STR_HELP_FLASH_STEAM_FLOW_RATE As Integer = 20053
    Private Const STR_HELP_LIQUID_FLOW_RATE As Integer = 20054
    Private Const STR_HELP_LIQUID_TEMP_BEFORE_FLASH As Integer = 20055
    Private Const STR_HELP_FLASH_STEAM_HEAT_RECOVERY As Integer = 20056
    Private Const STR_HELP_DEAERATOR_NAME As Integer = 20057
    Private Const STR_HELP_STREAM_NAME As Integer = 20058
    Private Const STR_HELP_DEFINE_HX_TO_BE_REUSE As Integer = 20059

    Private Const STR_HELP_FLASH_HEAT_RECOVERY_POTENTIAL As Integer = 20150
    Private Const STR_HELP_FLASH_HEAT_RECOVERY As Integer = 20151


    ''' <summary>
    ''' Both cases use the same interface type, so the compiler cannot stop the base and proposed
    ''' instances from being swapped; the prefix in each name is the only marker.
    ''' </summary>
    Private mobjBaseFlashCondenser As IFlashCondenser
    Private mobjProposedFlashCondenser As IFlashCondenser
    Private mobjController As IFlashCondenserFormController

    ''' <summary>
    ''' Kept as two lists so the base and proposed cases can offer different deaerator names.
    ''' </summary>
    Private marrBaseDeaeratorNames As List(Of String)
    Private marrProposedDeaeratorNames As List(Of String)


    ''' <summary>
    ''' Declared Private yet bound to IBoilerForm.ValidationError, so handlers can attach only
    ''' through an IBoilerForm reference, not through the form type itself.
    ''' </summary>
    Private Event ValidationError As EventHandler(Of ValidationArgs) Implements IBoilerForm.ValidationError

    Private mobjHighlightManager As HighlightManager

    Private mstructResults As structFlashCondenserLineNode
End Class
End Namespace
