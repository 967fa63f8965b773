' Declares, in one part of a partial Windows Forms user control, a group of text boxes for each
' quantity: a Base box and a Proposed box, matching the two material-information fields held
' below. It also declares an update event, a controller reference and named integer constants
' under the Public Strings region. The class implements IMultiLangualForm.
Imports GalviNor.Integration.Framework.Controller
Imports GalviNor.Integration.Framework.ThermalEquipment
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace.DFmodel
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework.Model.SelectionControl

Namespace ThermalEquipment.Direct_Furnace
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<CLSCompliant(True)>
Partial Public Class ucAdditionalMaterial
    Inherits System.Windows.Forms.UserControl
    Implements IMultiLangualForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each quantity gets a Base and a Proposed text box. This lets the control show both material
    ''' objects side by side.
    ''' </summary>
    Friend WithEvents txtBaseFusingLatentHeat As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedFusingLatentHeat As System.Windows.Forms.TextBox

    Friend WithEvents Panel91 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpDescription As System.Windows.Forms.PictureBox
    Friend WithEvents txtBaseDescription As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedDescription As System.Windows.Forms.TextBox

    Friend WithEvents lblXHumidity As System.Windows.Forms.Label
    Friend WithEvents lblXIndex As System.Windows.Forms.Label
    Friend WithEvents Panel88 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpFusingTemperature As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' The fusing temperature row adds a ucCoolCombobox from the framework's custom controls.
    ''' WithEvents lets handlers with Handles clauses bind to it.
    ''' </summary>
    Friend WithEvents UcCoolFusingTemperature As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXFusingTemperature As System.Windows.Forms.Label
    Friend WithEvents txtBaseFusingTemperature As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedFusingTemperature As System.Windows.Forms.TextBox

#Region " Public Events "
    ''' <summary>
    ''' Subscribers receive the sender and an AdditionalMaterialUpdateEventArgs. This follows the
    ''' EventHandler(Of T) pattern.
    ''' </summary>
    Public Event ObjectUpdated As EventHandler(Of AdditionalMaterialUpdateEventArgs)
#End Region

#Region " Private Member Fields "

    ''' <summary>Base additional material to show</summary>
    Private mobjBaseAdditionalMaterial As IDirectFurnaceAdditionalMaterialInformation
    ''' <summary>Proposed additional material to show</summary>
    Private mobjProposedAdditionalMaterial As IDirectFurnaceAdditionalMaterialInformation

    ''' <summary>
    ''' The field is typed as the IMinimumUIFormController interface. Any implementing controller
    ''' can therefore be assigned without changing this class.
    ''' </summary>
    Private mobjController As BaseFramework.Controller.IMinimumUIFormController

#End Region
#Region " Public Strings "
    ''' <summary>
    ''' These are Public Const values, fixed at compile time. Other code can read them by class name
    ''' without creating the control.
    ''' </summary>
    Public Const STR_ADDITIONAL_MATERIAL_NUMBER As Integer = 10502
    Public Const STR_MATERIAL_TYPE As Integer = 10504
    Public Const STR_FUSING As Integer = 10505
    Public Const STR_FUSING_LATENT_HEAT As Integer = 10506
    Public Const STR_FUSING_TEMPERATURE As Integer = 10507
    Public Const STR_FLOWRATE As Integer = 10508
    Public Const STR_TEMPERATURE_IN As Integer = 10509
    Public Const STR_HUMIDITY As Integer = 10510
    Public Const STR_CPIN As Integer = 10511
    Public Const STR_MATERIAL_REACTING As Integer = 10512
    Public Const STR_ENERGY_RELEASE As Integer = 10513
    Public Const STR_MATERIAL_IN_END_PRODUCT As Integer = 10514

    ''' <summary>
    ''' These three form a separate block of values, apart from the consecutive run above.
    ''' </summary>
    Public Const STR_CO_RELEASED As Integer = 10115
    Public Const STR_CO2_RELEASED As Integer = 10116
    Public Const STR_O2_RELEASED As Integer = 10117
#End Region
End Class
End Namespace
