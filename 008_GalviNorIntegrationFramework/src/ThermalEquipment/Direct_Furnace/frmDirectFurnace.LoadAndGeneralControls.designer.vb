Namespace ThermalEquipment.Direct_Furnace
Partial Class frmDirectFurnace
    Inherits System.Windows.Forms.Form
    Implements Boiler_Room.Boilerroom_System.IBoilerForm(Of DirectFurnace)
    Implements BaseFramework.View.IForm
    Implements BaseFramework.View.IMultiLangualForm
    Implements BaseFramework.View.IHelpForm

    Friend WithEvents txtBaseLoadFlowIn As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedLoadFlowIn As System.Windows.Forms.TextBox
    Friend WithEvents Panel68 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpFurnaceLoadFlowOut As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolLoadFlowrateOut As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXLoadFlowrateOut As System.Windows.Forms.Label
    Friend WithEvents txtBaseLoadFlowOut As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedLoadFlowOut As System.Windows.Forms.TextBox
    Friend WithEvents Panel71 As System.Windows.Forms.Panel
    Friend WithEvents chkProposedIsFusing As System.Windows.Forms.CheckBox
    Friend WithEvents chkBaseIsFusing As System.Windows.Forms.CheckBox
    Friend WithEvents cmdHelpFurnaceLoadIsFusing As System.Windows.Forms.PictureBox
    Friend WithEvents lblXIsFusing As System.Windows.Forms.Label
    Friend WithEvents Panel72 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpFurnaceLoadFusingLatentHeat As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolFusingLatentHeat As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXFusingLatentHeat As System.Windows.Forms.Label
    Friend WithEvents txtBaseFusingLatentHeat As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedFusingLatentHeat As System.Windows.Forms.TextBox
    Friend WithEvents Panel73 As System.Windows.Forms.Panel
    Friend WithEvents lblXXMaterialDescription As System.Windows.Forms.Label
    Friend WithEvents Panel74 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpFurnaceLoadMaterialDescription As System.Windows.Forms.PictureBox
    Friend WithEvents lblXMaterialDescription As System.Windows.Forms.Label
    Friend WithEvents txtBaseMaterialDescription As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedMaterialDescription As System.Windows.Forms.TextBox
    Friend WithEvents Losses As System.Windows.Forms.TabPage
    Friend WithEvents LineLosses As Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents GeneralDescriptionFlowPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents UcCollapsiblePanelGeneralDescription As Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpFurnaceTemperature As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolFurnaceTemperature As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXFurnaceTemperature As System.Windows.Forms.Label
    Friend WithEvents txtBaseFurnaceTemperature As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedFurnaceTemperature As System.Windows.Forms.TextBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpDescription As System.Windows.Forms.PictureBox
    Friend WithEvents lblXDescription As System.Windows.Forms.Label
    Friend WithEvents txtBaseDescription As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedDescription As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpOperatingHours As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolOperatingHours As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXOperatingHours As System.Windows.Forms.Label
    Friend WithEvents txtBaseOperatingHours As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedOperatingHours As System.Windows.Forms.TextBox
    Friend WithEvents FlowLayoutPanel5 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents UcCollapsiblePanelFossilFuel1 As Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpNumberFossilFuel As System.Windows.Forms.PictureBox
    Friend WithEvents lblXNbFossilFuels As System.Windows.Forms.Label
    Friend WithEvents Panel25 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpViewByProducts As System.Windows.Forms.PictureBox
    Friend WithEvents cmdProposedByProducts As System.Windows.Forms.Button
    Friend WithEvents cmdBaseByProducts As System.Windows.Forms.Button
    Friend WithEvents PanelViewHeatRecoverySequence As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpViewAdditionalMaterial As System.Windows.Forms.PictureBox
    Friend WithEvents cmdProposedAdditionalMaterial As System.Windows.Forms.Button
    Friend WithEvents cmdBaseAdditionalMaterial As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanelLosses As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents UcCollapsiblePanelFluegas As Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents lblXFlueGasCompositionHeader As System.Windows.Forms.Label
    Friend WithEvents Panel289 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpFlueGasesTemperature As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolFluegasTemperature As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXFluegasTemperature As System.Windows.Forms.Label
    Friend WithEvents txtBaseFluegasTemperature As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedFluegasTemperature As System.Windows.Forms.TextBox
    Friend WithEvents Panel288 As System.Windows.Forms.Panel

End Class
End Namespace
