Namespace Refrigeration
Partial Class frmSupercharger
    Inherits BaseFramework.View.AUtilityEquipmentForm

    Friend WithEvents LineCOP As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineSuperchargerDischargePressure As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineSuperchargerPowerUsage As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineMotorPowerUsage As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineSuperchargerDischargeTemperature As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineCondensingTemperatureAtSupDisch As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineRefrigerantFlowRate As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineStream As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineElectricityCost As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineElectricityCO2Emissions As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents cmdHelpDesupAssociatedSup As PictureBox
    Friend WithEvents cmdHelpCompAssociatedToSup As PictureBox
    Friend WithEvents cmdHelpCalculationMethod As PictureBox
    Friend WithEvents cmdHelpRefrigerant As PictureBox
    Friend WithEvents cmdHelpSuperchagerDischargePressure As PictureBox
    Friend WithEvents cmdHelpSuperchargerRefrigerantSubcooler As PictureBox
    Friend WithEvents cmdHelpDTmin As PictureBox
    Friend WithEvents cmdHelpOperatingHours As PictureBox
    Friend WithEvents cmdHelpMotorEfficiency As PictureBox
    Friend WithEvents cmdHelpAverageLoad As PictureBox
    Friend WithEvents cmdHelpIsentropicEfficiencyFullLoad As PictureBox
    Friend WithEvents cmdHelpSaturatedTemperature As PictureBox
    Friend WithEvents cmdHelpStreamName As PictureBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents UcEquipmentBar1 As BaseFramework.CustomControl.ucEquipmentBar
    Friend WithEvents cmdHxDefinition As BaseFramework.CustomControl.GradientButton
End Class
End Namespace
