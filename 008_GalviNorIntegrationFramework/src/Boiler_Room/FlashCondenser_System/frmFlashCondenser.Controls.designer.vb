Namespace Boiler_Room.FlashCondenser_System
Partial Class frmFlashCondenser
    Inherits System.Windows.Forms.Form
    Implements GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System.IBoilerForm,
               GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System.IBoilerForm(Of FlashCondenser),
               GalviNor.Integration.Framework.BaseFramework.View.IForm,
               GalviNor.Integration.Framework.BaseFramework.View.IMultiLangualForm,
               GalviNor.Integration.Framework.BaseFramework.View.IHelpForm

#Region "Flash Sheet"


    Friend WithEvents cboBaseFlashEstimation As System.Windows.Forms.ComboBox
    Friend WithEvents lblXFlashEstimation As System.Windows.Forms.Label
    Friend WithEvents txtBaseLiquidFlow As System.Windows.Forms.TextBox
    Friend WithEvents lblXFlow As System.Windows.Forms.Label
    Friend WithEvents cboBaseFlashUtilisation As System.Windows.Forms.ComboBox
    Friend WithEvents lblXBaseFlashUtilisation As System.Windows.Forms.Label
    Friend WithEvents txtBaseCondensateTemperature As System.Windows.Forms.TextBox
    Friend WithEvents lblXLiquidTemperatureBeforeFlash As System.Windows.Forms.Label
    Friend WithEvents cboProposedFlashEstimation As System.Windows.Forms.ComboBox
    Friend WithEvents txtProposedLiquidFlow As System.Windows.Forms.TextBox
    Friend WithEvents cboProposedFlashUtilisation As System.Windows.Forms.ComboBox
    Friend WithEvents txtProposedCondensateTemperature As System.Windows.Forms.TextBox
    Friend WithEvents cboBaseDestination As System.Windows.Forms.ComboBox
    Friend WithEvents cboProposedDestination As System.Windows.Forms.ComboBox
    Friend WithEvents UcBaseStreamLink As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucStreamLink
    Friend WithEvents UcProposedStreamLink As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucStreamLink
    Friend WithEvents UcCollapsiblePanel4 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents PanelStreamName As System.Windows.Forms.Panel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PanelDeaeratorName As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PanelLiquidFlowRate As System.Windows.Forms.Panel
    Friend WithEvents PanelLiquidTemperatureBeforeFlash As System.Windows.Forms.Panel
    Friend WithEvents PanelCalculationMethodBaseOn As System.Windows.Forms.Panel
    Friend WithEvents PanelFlashSteamHeatRecovery As System.Windows.Forms.Panel
    Friend WithEvents UcCoolLiquidFlowrate As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolLiquidTemperatureBeforeFlash As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents PanelFlashFlowRate As System.Windows.Forms.Panel
    Friend WithEvents UcCoolFlashFlowrate As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtProposedFlashFlow As System.Windows.Forms.TextBox
    Friend WithEvents txtBaseFlashFlow As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PanelUseBaseCaseHeatExchanger As Windows.Forms.Panel
    Friend WithEvents cmdHxDefinition As Windows.Forms.Button
    Friend WithEvents cbDefineHxToBeReuse As Windows.Forms.CheckBox
    Friend WithEvents Label6 As Windows.Forms.Label
    Friend WithEvents HelpProvider1 As Windows.Forms.HelpProvider
    Friend WithEvents ToolTip1 As Windows.Forms.ToolTip
    Friend WithEvents cmdHelpFlashFlowRate As Windows.Forms.PictureBox
    Friend WithEvents cmdHelpCalculationMethodBasedOn As Windows.Forms.PictureBox
    Friend WithEvents cmdHelpStreamName As Windows.Forms.PictureBox
    Friend WithEvents cmdHelpDeaeratorName As Windows.Forms.PictureBox
    Friend WithEvents cmdHelpLiquidFlowRate As Windows.Forms.PictureBox
    Friend WithEvents cmdHelpLiquidTempBeforeFlash As Windows.Forms.PictureBox
    Friend WithEvents cmdHelpFlashSteamHeatRecovery As Windows.Forms.PictureBox
    Friend WithEvents cmdHelpUseBaseCase As Windows.Forms.PictureBox
    Friend WithEvents UcCollapsiblePanel1 As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents FlowLayoutPanel1 As Windows.Forms.FlowLayoutPanel
    Friend WithEvents LineEnergyAvailableInFlashSteam As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineSteamFlowRate As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents UcCollapsiblePanel6 As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents FlowLayoutPanel2 As Windows.Forms.FlowLayoutPanel
    Friend WithEvents LineHeatRecovery As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineRemainingEnergy As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineStreamName As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents UcEquipmentBar1 As BaseFramework.CustomControl.ucEquipmentBar

#End Region


End Class
End Namespace
