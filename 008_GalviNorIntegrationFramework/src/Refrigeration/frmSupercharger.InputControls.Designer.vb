Namespace Refrigeration
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSupercharger
    Inherits GalviNor.Integration.Framework.BaseFramework.View.AUtilityEquipmentForm
    Implements IRefrigerationForm

    Friend WithEvents tbBaseDeltaTHX As System.Windows.Forms.TextBox
    Friend WithEvents cbBaseRefrigerantSubcooler As System.Windows.Forms.CheckBox
    Friend WithEvents tbBaseSaturatedTemperature As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents tbBaseAverageLoad As System.Windows.Forms.TextBox
    Friend WithEvents tbBaseIsentropicEff As System.Windows.Forms.TextBox
    Friend WithEvents tbBaseDischargePressure As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbProposedSaturatedTemperature As System.Windows.Forms.TextBox
    Friend WithEvents tbProposedDeltaTHX As System.Windows.Forms.TextBox
    Friend WithEvents tbProposedDischargePressure As System.Windows.Forms.TextBox
    Friend WithEvents tbProposedAverageLoad As System.Windows.Forms.TextBox
    Friend WithEvents cbProposedRefrigerantSubcooler As System.Windows.Forms.CheckBox
    Friend WithEvents tbProposedIsentropicEff As System.Windows.Forms.TextBox
    Friend WithEvents tbBaseMotorEfficiency As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents tbProposedMotorEfficiency As System.Windows.Forms.TextBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents tbBaseRefrigerantUsed As System.Windows.Forms.TextBox
    Friend WithEvents tbProposedRefrigerantUsed As System.Windows.Forms.TextBox
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents tbBaseOperatingHours As System.Windows.Forms.TextBox
    Friend WithEvents tbProposedOperatingHours As System.Windows.Forms.TextBox
    Friend WithEvents UcCollapsiblePanel2 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents ucProposedCompressorList As GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckableEquipments
    Friend WithEvents ucBaseCompressorList As GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckableEquipments
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents ucProposedDesuperheatersList As GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckableEquipments
    Friend WithEvents ucBaseDesuperheatersList As GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckableEquipments
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents UcCollapsiblePanel4 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents UcCoolDeltaTHX As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents UcCollapsiblePanel1 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents UcProposedStreamLink As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucStreamLink
    Friend WithEvents UcBaseStreamLink As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucStreamLink
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents UcCoolCombobox3 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents UcCoolSaturatedTemperature As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents UcCoolDischargePressure As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents Panel20 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents UcCoolCombobox6 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents UcCoolCombobox7 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents UcCoolCombobox5 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents PanelHeatRecoveryPotential As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents PanelHeatRecovery As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents Panel21 As System.Windows.Forms.Panel
    Friend WithEvents cboProposedCalculationMethod As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel23 As System.Windows.Forms.Panel
    Friend WithEvents cbDefineHxToBeReuse As System.Windows.Forms.CheckBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents FlowLayoutPanel3 As FlowLayoutPanel
    Friend WithEvents LineMaximumEnergyAvailable As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineMaximumRefrigerantFlowRate As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineHeatRecovered As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
End Class
End Namespace
