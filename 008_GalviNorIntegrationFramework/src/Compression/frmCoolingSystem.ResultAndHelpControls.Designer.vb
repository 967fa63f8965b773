Namespace Compression
Partial Class frmCoolingSystem
    Inherits GalviNor.Integration.Framework.BaseFramework.View.AUtilityEquipmentForm
    Implements ICompressionForm

    Friend WithEvents LineAirFlowRate As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineInitialOilTemperature As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineOilReturnTemperature As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineOilFlowRate As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineHeatRecovered As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineRemainingEnergyAvailable As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineInletCoolingWaterAirTemperature As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineOutletCoolingWaterAirTemperature As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineCoolingWaterAirFlowRate As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineStream As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineLMTDInHeatExchanger As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineBypassFlowRate As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineEquipmentNotRequired As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents cmdHelpCoolingType As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpCoolingWaterAirTemperature As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpDefineHxToBeReuse As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpStreamName As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpHeatRecovery As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpCombustionAir As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpBuildingHeating As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpDTmin As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpIntercoolerAssociatedToCoolingSystem As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpOilCoolerAssociatedToCoolingSystem As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpAftercoolerAssociatedToCoolingSystem As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents UcEquipmentBar1 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
End Class
End Namespace
