Namespace Compression
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCompressor
    Inherits GalviNor.Integration.Framework.BaseFramework.View.AEquipmentForm

    Friend WithEvents tbProposedUnregulatedGasUsage As System.Windows.Forms.TextBox
    Friend WithEvents UcCoolCombobox7 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolCombobox6 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolCombobox5 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolCombobox4 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolMolarWeight As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolMotorSize As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolAirLeakReduction As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolRegulatedAirGasUsageReduction As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolAverageAirIntake As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolCombobox14 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolAverageAirGasLeakACFM As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolCompressorDischargeTemperature As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolCombobox13 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolDischargePressure As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolCombobox11 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolAmbientAirTemperature As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolInitialPressure As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolCombobox25 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolCombobox24 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolOilReturnTemperature As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolTemperatureAfterIntercoolers As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolTemperatureAfterAftercooler As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolPressureDropInIntercooler As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolPressureDropInletFilter As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolCompressorCapacity As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents LineAirDelivery As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineDischargeTemperature As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LinePowerUsage As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineEnergyAvailableInOil As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineEnergyAvailableInAir As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineCoolingWaterAirFlowRate As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineElectricityCost As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineElectricityCO2Emissions As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineOilFlowRate As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineSpecificPowerUsage As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents cmdHelpProposedBaseOnBaseCase As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpCompressibilityFactor As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpUnregulatedAirGasUsage As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpCompressorType As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpSpecificHeatRatio As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpMolecularWeight As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpCompressorCapacity As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpCalculationMethodBasedOn As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpGasType As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpNumberOfStages As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpBlowoffLoadPercentage As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpModulationStrategy As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpMotorEfficiency As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpOperatingHoursPerPeriod As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpAdiabaticEfficiency As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpPolytropicEfficiencyAtFullLoad As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpMotorSize As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpAverageLoadDuringOperation As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpPercentageTimeStop As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpCompressorDischargeTemperature As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpLeakReductionRelativeToBaseCase As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpAmbientAirGasTemperature As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpAverageAirGasLeakPourc As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpAirGasUsageReduction As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpAverageAirGasIntake As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpAverageAirGasLeakACFM As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpCompressorDischargePressure As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpCompressorInletPressure As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpMechanicalLosses As System.Windows.Forms.PictureBox
End Class
End Namespace
