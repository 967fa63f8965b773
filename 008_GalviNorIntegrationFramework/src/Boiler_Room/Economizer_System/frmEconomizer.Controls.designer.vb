Namespace Boiler_Room.Economizer_System
Partial Class frmEconomizer
    Inherits System.Windows.Forms.Form

    Friend WithEvents UcBaseStreamLink As BaseFramework.CustomControl.ucStreamLink
    Friend WithEvents UcProposedStreamLink As BaseFramework.CustomControl.ucStreamLink
    Friend WithEvents UcCollapsiblePanel2 As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents PanelBoilersConnectedToThisCondensingEconomizer As System.Windows.Forms.Panel
    Friend WithEvents ProposedConnectors As BaseFramework.CustomControl.CheckableEquipments
    Friend WithEvents BaseConnectors As BaseFramework.CustomControl.CheckableEquipments
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents PanelEconomizersAssociatedWithThisCondensingEconomizer As System.Windows.Forms.Panel
    Friend WithEvents ProposedEconomizers As BaseFramework.CustomControl.CheckableEquipments
    Friend WithEvents BaseEconomizers As BaseFramework.CustomControl.CheckableEquipments
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents UcCollapsiblePanel4 As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents PanelStreamName As System.Windows.Forms.Panel
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents PanelUseBaseCaseHeatExchanger As System.Windows.Forms.Panel
    Friend WithEvents cmdHxDefinition As System.Windows.Forms.Button
    Friend WithEvents cbDefineHxToBeReuse As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents cmdHelpEconomizerAssociatedWithThisCondensingEconomizer As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpBoilerConnectedToCondensingEconomizer As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpUseBaseCase As PictureBox
    Friend WithEvents cmdHelpStreamName As PictureBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents UcEquipmentBar1 As BaseFramework.CustomControl.ucEquipmentBar
    Friend WithEvents cmdAddProposedEconomizer As Button
    Friend WithEvents cmdAddBaseEconomizer As Button

    Friend WithEvents UcCollapsiblePanel3 As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lblXEconomizerType As System.Windows.Forms.Label
    Friend WithEvents UcCollapsiblePanel1 As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents LineFluegasInletTemperature As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineFlueGasFlowRate As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineFlueGasWaterDewpoint As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineEnergyAvailableInFluegasAboveDewpoint As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineTotalEnergyAvailableFluegas As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents UcCollapsiblePanel6 As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents LineHeatRecoveredAboveDewpoint As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineHeatRecoveryBelowDewpoint As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineFinalFlueGasTemperature As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineRemainingHeat As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineStreamInfo As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolExchangerDeltaTemperature As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXExchangerDeltaTemperature As System.Windows.Forms.Label
    Friend WithEvents txtBaseExchangerDeltaTemperature As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedExchangerDeltaTemperature As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblXHasLoop As System.Windows.Forms.Label
    Friend WithEvents PanelSteamProduction As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpSteamProduction As System.Windows.Forms.PictureBox
    Friend WithEvents ucCoolApproachTemperature As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXApproachTemperature As System.Windows.Forms.Label
    Friend WithEvents txtBaseApproachTemperature As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedApproachTemperature As System.Windows.Forms.TextBox
    Friend WithEvents cboProposedEconomizerType As ComboBox
    Friend WithEvents cboBaseEconomizerType As ComboBox
    Friend WithEvents chkProposedHasLoop As CheckBox
    Friend WithEvents chkBaseHasLoop As CheckBox
    Friend WithEvents Panel4 As Panel
    Friend WithEvents PictureBox4 As PictureBox
    Friend WithEvents ucCoolUsagePercentage As BaseFramework.CustomControl.ucCoolCombobox
End Class

End Namespace
