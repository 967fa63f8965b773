Namespace Compression
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCoolingSystem
    Inherits BaseFramework.View.AUtilityEquipmentForm

    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents rbBaseIndirectHeatRecovery As System.Windows.Forms.RadioButton
    Friend WithEvents rbBaseDirectHeatRecovery As System.Windows.Forms.RadioButton
    Friend WithEvents tbBaseCoolingType As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents tbBaseBuildingHeating As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents tbBaseCombustionAir As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents tbBaseDeltaTHX As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbBaseCoolingWaterAirTemperature As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents tbProposedCoolingWaterAirTemperature As System.Windows.Forms.TextBox
    Friend WithEvents tbProposedDeltaTHX As System.Windows.Forms.TextBox
    Friend WithEvents tbProposedCoolingType As System.Windows.Forms.TextBox
    Friend WithEvents rbProposedIndirectHeatRecovery As System.Windows.Forms.RadioButton
    Friend WithEvents rbProposedDirectHeatRecovery As System.Windows.Forms.RadioButton
    Friend WithEvents tbProposedCombustionAir As System.Windows.Forms.TextBox
    Friend WithEvents tbProposedBuildingHeating As System.Windows.Forms.TextBox
    Friend WithEvents UcBaseStreamLink As BaseFramework.CustomControl.ucStreamLink
    Friend WithEvents UcProposedStreamLink As BaseFramework.CustomControl.ucStreamLink
    Friend WithEvents UcCollapsiblePanel2 As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents ucProposedIntercoolerCompList As BaseFramework.CustomControl.CheckedCompressedAirList
    Friend WithEvents ucBaseIntercoolerCompList As BaseFramework.CustomControl.CheckedCompressedAirList
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents ucProposedAftercoolerCompList As BaseFramework.CustomControl.CheckedCompressedAirList
    Friend WithEvents ucBaseAftercoolerCompList As BaseFramework.CustomControl.CheckedCompressedAirList
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents ucProposedOilcoolerCompList As BaseFramework.CustomControl.CheckedCompressedAirList
    Friend WithEvents ucBaseOilcoolerCompList As BaseFramework.CustomControl.CheckedCompressedAirList
    Friend WithEvents UcCollapsiblePanel4 As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents PanelCoolingType As System.Windows.Forms.Panel
    Friend WithEvents PanelCoolingWaterAirTemperature As System.Windows.Forms.Panel
    Friend WithEvents UcCollapsiblePanel1 As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents PanelDTMin As System.Windows.Forms.Panel
    Friend WithEvents PanelHeatRecoveryInput As System.Windows.Forms.Panel
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents PanelCombustionAir As System.Windows.Forms.Panel
    Friend WithEvents PanelBuildingHeating As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents PanelHeatRecoveryPotential As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents PanelHeatRecovery As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents PanelStreamName As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents UcCoolCoolingWaterAirTemperature As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolCombobox3 As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolCombobox2 As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolDeltaTHX As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolIntercoolerAssociated As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolOilcoolerAssociated As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolAftercoolerAssociated As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents cmdHxDefinition As System.Windows.Forms.Button
    Friend WithEvents cbDefineHxToBeReuse As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents LineEnergyAvailable As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineInitialCompressedAirTemperature As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineFinalCompressedAirTemperature As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineInitialCoolingWaterAirTemperatureWithoutHR As BaseFramework.CustomControl.ucLineNode
End Class
End Namespace
