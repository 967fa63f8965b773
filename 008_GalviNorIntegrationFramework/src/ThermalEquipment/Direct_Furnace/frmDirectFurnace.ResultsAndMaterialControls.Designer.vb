Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.BaseFramework.View
Namespace ThermalEquipment.Direct_Furnace
Partial Public Class frmDirectFurnace
    Inherits Form
    Implements IBoilerForm(Of DirectFurnace), IForm, IMultiLangualForm, IHelpForm

    Friend WithEvents UcEquipmentBar1 As BaseFramework.CustomControl.ucEquipmentBar
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents UcCollapsiblePanelResults As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents LineEfficiency As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineEnergyConsumption As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineAnnualFuelConsumption As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineFluegasEnergy As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineEnergyProduct As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineByProductEnergy As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineOperationCost As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineCO2Emissions As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents GeneralDescription As TabPage
    Friend WithEvents Material As TabPage
    Friend WithEvents UcCollapsibleMaterial As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents Panel82 As Panel
    Friend WithEvents cmdHelpFurnaceLoadCOReleased As PictureBox
    Friend WithEvents UcCoolCOReleased As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXCOReleased As Label
    Friend WithEvents txtBaseCOReleased As TextBox
    Friend WithEvents txtProposedCOReleased As TextBox
    Friend WithEvents Panel83 As Panel
    Friend WithEvents cmdHelpFurnaceLoadO2Released As PictureBox
    Friend WithEvents UcCoolO2Released As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXO2Released As Label
    Friend WithEvents txtBaseO2Released As TextBox
    Friend WithEvents txtProposedO2Released As TextBox
    Friend WithEvents Panel84 As Panel
    Friend WithEvents cmdHelpFurnaceLoadCO2Released As PictureBox
    Friend WithEvents UcCoolCO2Released As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXCO2Released As Label
    Friend WithEvents txtBaseCO2Released As TextBox
    Friend WithEvents txtProposedCO2Released As TextBox
    Friend WithEvents Panel80 As Panel
    Friend WithEvents cmdHelpFurnaceLoadEnergyReleased As PictureBox
    Friend WithEvents UcCoolMaterialEnergyReleased As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXMaterialEnergyReleased As Label
    Friend WithEvents txtBaseMaterialEnergyReleased As TextBox
    Friend WithEvents txtProposedMaterialEnergyReleased As TextBox
    Friend WithEvents Panel81 As Panel
    Friend WithEvents cmdHelpFurnaceLoadMaterialReacting As PictureBox
    Friend WithEvents UcCoolMaterialReactingPercentage As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXMaterialReactingPercentage As Label
    Friend WithEvents txtBaseMaterialReactingPercentage As TextBox
    Friend WithEvents txtProposedMaterialReactingPercentage As TextBox
    Friend WithEvents Panel78 As Panel
    Friend WithEvents cmdHelpFurnaceLoadCPOut As PictureBox
    Friend WithEvents UcCoolCpOut As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXCpOut As Label
    Friend WithEvents txtBaseCpOut As TextBox
    Friend WithEvents txtProposedCpOut As TextBox
    Friend WithEvents Panel76 As Panel
    Friend WithEvents cmdHelpFurnaceLoadHumidityOut As PictureBox
    Friend WithEvents UcCoolHumidityOut As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXHumidityOut As Label
    Friend WithEvents txtBaseHumidityOut As TextBox
    Friend WithEvents txtProposedHumidityOut As TextBox
    Friend WithEvents Panel69 As Panel
    Friend WithEvents cmdHelpFurnaceLoadPreheating As PictureBox
    Friend WithEvents lblXPreheating As Label
    Friend WithEvents Panel64 As Panel
    Friend WithEvents cmdHelpFurnaceLoadMaterialType As PictureBox
    Friend WithEvents lblXMaterialType As Label
    Friend WithEvents cboBaseMaterialType As ComboBox
    Friend WithEvents cboProposedMaterialType As ComboBox
    Friend WithEvents Panel67 As Panel
    Friend WithEvents cmdHelpFurnaceLoadFlowIn As PictureBox
    Friend WithEvents UcCoolLoadFlowrateIn As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXLoadFlowrateIn As Label
End Class
End Namespace
