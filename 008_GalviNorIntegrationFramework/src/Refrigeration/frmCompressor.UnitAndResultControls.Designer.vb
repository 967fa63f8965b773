Namespace Refrigeration
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCompressor
    Inherits BaseFramework.View.AEquipmentForm
    Implements IRefrigerationForm

    Friend WithEvents UcCollapsiblePanel1 As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents Panel24 As System.Windows.Forms.Panel
    Friend WithEvents Panel25 As System.Windows.Forms.Panel
    Friend WithEvents UcCoolCombobox6 As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents Panel23 As System.Windows.Forms.Panel
    Friend WithEvents UcCoolCompressorCapacity As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents Panel20 As System.Windows.Forms.Panel
    Friend WithEvents Panel21 As System.Windows.Forms.Panel
    Friend WithEvents UcCoolCombobox4 As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents PanelOilCoolingType As System.Windows.Forms.Panel
    Friend WithEvents UcCoolCombobox7 As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolCombobox3 As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolSpecificConsumption As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents Panel32 As System.Windows.Forms.Panel
    Friend WithEvents Panel29 As System.Windows.Forms.Panel
    Friend WithEvents Panel30 As System.Windows.Forms.Panel
    Friend WithEvents Panel27 As System.Windows.Forms.Panel
    Friend WithEvents UcCoolHeatIngress As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents Panel28 As System.Windows.Forms.Panel
    Friend WithEvents UcCoolPressureDropInSuctionLine As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents Panel26 As System.Windows.Forms.Panel
    Friend WithEvents UcCoolEvaporatorSuperheat As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolSuctionPressure As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolTemperatureAtCompressorInlet As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolSaturatedEvaporatorTemperature As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolEvaporatorPressure As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCollapsiblePanel3 As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents PanelOilReturnTemperature As System.Windows.Forms.Panel
    Friend WithEvents UcCoolOilReturnTemperature As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents Panel33 As System.Windows.Forms.Panel
    Friend WithEvents UcCoolCondenserSubcooling As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents Panel34 As System.Windows.Forms.Panel
    Friend WithEvents UcCoolDischargeTemperature As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents Panel35 As System.Windows.Forms.Panel
    Friend WithEvents UcCoolDischargePressure As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents Panel36 As System.Windows.Forms.Panel
    Friend WithEvents UcCoolPressureDropInDischargeLine As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents Panel37 As System.Windows.Forms.Panel
    Friend WithEvents UcCoolCondensingTemperature As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents Panel38 As System.Windows.Forms.Panel
    Friend WithEvents UcCoolCondenserPressure As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents PanelResults As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents tbBaseDischargePressure As TextBox
    Friend WithEvents PanelMotorSize As Panel
    Friend WithEvents UcCoolMotorSize As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents Label1 As Label
    Friend WithEvents tbProposedMotorSize As TextBox
    Friend WithEvents HelpProvider1 As HelpProvider
    Friend WithEvents LineCompressorPowerUsage As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineMotorPowerUsage As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineCompressorDischargeTemperature As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineEnergyAvailableSuperheat As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineCondensingTemperatureAtCompDisch As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineEnergyAvailableSuperheatCondensation As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineOilTemperature As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineEnergyAvailableCoolingOil As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineRefrigerantFlowRate As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineCOP As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineElectricityCost As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineElectricityCO2Emissions As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents cmdHelpMotorSize As PictureBox
    Friend WithEvents cmdHelpIsentropicEfficiencyAtAverageLoad As PictureBox
    Friend WithEvents cmdHelpSpecificConsumptionAtAverageLoad As PictureBox
    Friend WithEvents cmdHelpAverageLoad As PictureBox
    Friend WithEvents cmdHelpOperatingHoursPerPeriod As PictureBox
End Class
End Namespace
