Namespace Boiler_Room.Boiler_System
Partial Class frmBoiler
    Inherits System.Windows.Forms.Form


    Friend WithEvents lblXCondensateTemperature As System.Windows.Forms.Label
    Friend WithEvents txtProposedCondensateTemperature As System.Windows.Forms.TextBox
    Friend WithEvents txtBaseCondensateTemperature As System.Windows.Forms.TextBox
    Friend WithEvents PanelViewHeatRecoverySequence As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpViewHeatRecoverySequence As System.Windows.Forms.PictureBox
    Friend WithEvents cmdProposedHeatRecoverySequence As System.Windows.Forms.Button
    Friend WithEvents cmdBaseHeatRecoverySequence As System.Windows.Forms.Button
    Friend WithEvents PanelMakeupWaterInitialTemperature As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpMakeupWaterInitialTemp As System.Windows.Forms.PictureBox
    Friend WithEvents ucCoolMakeupWaterInitialTemperature As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXTemperatureBoilerroomInlet As System.Windows.Forms.Label
    Friend WithEvents txtBaseMakeUpWaterInitialTemp As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedMakeUpWaterInitialTemp As System.Windows.Forms.TextBox
    Friend WithEvents PanelPercentageOfMakeupWater As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpPercentageOfMakeupWater As System.Windows.Forms.PictureBox
    Friend WithEvents ucCoolPercentageMakeup As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXFlashCondenserPercent As System.Windows.Forms.Label
    Friend WithEvents txtBaseMakeupPercent As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedMakeupPercent As System.Windows.Forms.TextBox
    Friend WithEvents PanelFeedwaterName As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpFeedwaterName As System.Windows.Forms.PictureBox
    Friend WithEvents cmdProposedShowFeedWater As System.Windows.Forms.Button
    Friend WithEvents cmdBaseShowFeedWater As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents cboProposedFeedWaterName As System.Windows.Forms.ComboBox
    Friend WithEvents cboBaseFeedWaterName As System.Windows.Forms.ComboBox
    Friend WithEvents lblXFeedwaterName As System.Windows.Forms.Label
    Friend WithEvents cmdProposedShowCombustionAirPreheating As System.Windows.Forms.Button
    Friend WithEvents cmdBaseShowCombustionAirPreheating As System.Windows.Forms.Button
    Friend WithEvents UcCollapsiblePanelSteamUsers As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents ucCoolOtherConstantSteamUsageUnit As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXOtherConstantSteamUsage As System.Windows.Forms.Label
    Friend WithEvents txtBaseOtherConstantSteamUsage As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedOtherConstantSteamUsage As System.Windows.Forms.TextBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox10 As System.Windows.Forms.PictureBox
    Friend WithEvents lblXHasWaterHeater As System.Windows.Forms.Label
    Friend WithEvents chkBaseHasWaterHeater As System.Windows.Forms.CheckBox
    Friend WithEvents chkProposedHasWaterHeater As System.Windows.Forms.CheckBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents ucCoolWaterHeaterTargetTemperatureUnit As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXWaterHeaterTargetTemperature As System.Windows.Forms.Label
    Friend WithEvents txtBaseWaterHeaterTargetTemperature As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedWaterHeaterTargetTemperature As System.Windows.Forms.TextBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents ucCoolSoothBlowingUnit As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXSoothBlowing As System.Windows.Forms.Label
    Friend WithEvents txtBaseSoothBlowing As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedSoothBlowing As System.Windows.Forms.TextBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents ucCoolOtherRelativeSteamUsageUnit As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXOtherRelativeSteamUsers As System.Windows.Forms.Label
    Friend WithEvents txtBaseOtherRelativeSteamUsage As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedOtherRelativeSteamUsage As System.Windows.Forms.TextBox
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox12 As System.Windows.Forms.PictureBox
    Friend WithEvents ucCoolPulverizationUnit As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXPulverization As System.Windows.Forms.Label
    Friend WithEvents txtBasePulverization As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedPulverization As System.Windows.Forms.TextBox
    Friend WithEvents UcCollapsiblePanel6 As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents LineBoilerFuelToSteamEfficiency As BaseFramework.CustomControl.ucLineNode
End Class
End Namespace
