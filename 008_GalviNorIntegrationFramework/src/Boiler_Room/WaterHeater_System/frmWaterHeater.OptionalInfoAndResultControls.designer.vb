Namespace Boiler_Room.WaterHeater_System
Partial Class frmWaterHeater
    Inherits System.Windows.Forms.Form
    Implements Boilerroom_System.IBoilerForm, Boilerroom_System.IBoilerForm(Of WaterHeater), Boilerroom_System.IBoilerForm(Of BoilerCombustion_System.BoilerCombustion), BaseFramework.View.IForm, BaseFramework.View.IMultiLangualForm, BaseFramework.View.IHelpForm

    Friend WithEvents ucCoolOperatingHoursUnit As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXOperatingHours As System.Windows.Forms.Label
    Friend WithEvents txtBaseOptionalOperatingHours As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedOptionalOperatingHours As System.Windows.Forms.TextBox
    Friend WithEvents PanelSurface As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpSurface As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolRadiationsurfaceUnit As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXSurface As System.Windows.Forms.Label
    Friend WithEvents txtBaseOptionalRadiationSurface As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedOptionalRadiationSurface As System.Windows.Forms.TextBox
    Friend WithEvents PanelSurfaceTemperature As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpSurfaceTemperature As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolRadiationTemperatureUnit As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXSurfaceTemperature As System.Windows.Forms.Label
    Friend WithEvents txtBaseOptionalSurfaceTemperature As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedOptionalSurfaceTemperature As System.Windows.Forms.TextBox
    Friend WithEvents PanelEmissivityFactor As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpEmissivityFactor As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolEmissivityFactor As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXEmissivityFactor As System.Windows.Forms.Label
    Friend WithEvents txtBaseOptionalEmissivityFactor As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedOptionalEmissivityFactor As System.Windows.Forms.TextBox
    Friend WithEvents UcCollapsiblePanel6 As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents LineEfficiency As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineFuelConsumption As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineEnergyFlueGas As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineCO2Emissions As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineAnnualFuelCost As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents UcEquipmentBar1 As BaseFramework.CustomControl.ucEquipmentBar
    Friend WithEvents chkOptionalRadiationInformation As System.Windows.Forms.CheckBox
    Friend WithEvents PanelFlowrate As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ucCoolFlowUnit As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXFlow As System.Windows.Forms.Label
    Friend WithEvents txtBaseFlow As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedFlow As System.Windows.Forms.TextBox
    Friend WithEvents lblxHotwaterThermalOil As System.Windows.Forms.Label
    Friend WithEvents cboBaseHeatingType As System.Windows.Forms.ComboBox
    Friend WithEvents cboProposedHeatingType As System.Windows.Forms.ComboBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolCombustionAirTemperatureUnit As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXCombustionAirTemperature As System.Windows.Forms.Label
    Friend WithEvents txtBaseCombustionAirTemperature As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedCombustionAirTemperature As System.Windows.Forms.TextBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolAmbientTemperatureUnit As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXAmbientTemperature As System.Windows.Forms.Label
    Friend WithEvents txtBaseAmbientTemperature As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedAmbientTemperature As System.Windows.Forms.TextBox
    Friend WithEvents lblXExcessAir As System.Windows.Forms.Label
    Friend WithEvents ucCoolExcessAirUnit As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents LineCondensate As BaseFramework.CustomControl.ucLineNode

End Class
End Namespace
