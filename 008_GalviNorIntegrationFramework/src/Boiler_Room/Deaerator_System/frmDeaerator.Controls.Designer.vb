Namespace Boiler_Room.Deaerator_System

Partial Class frmDeaerator
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtBaseOperatingTemperature As System.Windows.Forms.TextBox
    Friend WithEvents lblXOperatingTemperature As System.Windows.Forms.Label
    Friend WithEvents txtProposedOperatingTemperature As System.Windows.Forms.TextBox
    Friend WithEvents lblXOperatingPressure As System.Windows.Forms.Label
    Friend WithEvents cmdBaseShowFeedWater As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents cboBaseFeedWaterName As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdProposedShowFeedWater As System.Windows.Forms.Button
    Friend WithEvents cboProposedFeedWaterName As System.Windows.Forms.ComboBox
    Friend WithEvents UcCollapsiblePanel2 As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents PanelBoilersConnectedToThisDeaerator As System.Windows.Forms.Panel
    Friend WithEvents ProposedBoilers As BaseFramework.CustomControl.CheckableEquipments
    Friend WithEvents BaseBoilers As BaseFramework.CustomControl.CheckableEquipments
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents UcCollapsiblePanel4 As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents PanelFeedwaterName As System.Windows.Forms.Panel
    Friend WithEvents PanelOperatingTemperature As System.Windows.Forms.Panel
    Friend WithEvents ucCoolOperatingTemperature As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents PanelOperatingPressure As System.Windows.Forms.Panel
    Friend WithEvents ucCoolOperatingPressure As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents UcCollapsiblePanel1 As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ucLineSteamUsed As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents ucLineInletTemperature As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents ucLineOutletFlow As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents cmdHelpBoilerConnectedToThisDeaerator As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpOperatingTemp As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpFeedwaterName As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpOperatingPressure As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents UcEquipmentBar1 As BaseFramework.CustomControl.ucEquipmentBar
    Friend WithEvents ucCollapsibleVent As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents PanelSpecificValue As Panel
    Friend WithEvents txtBaseSpecificValue As TextBox
    Friend WithEvents txtProposedSpecificValue As TextBox
    Friend WithEvents PictureBox6 As PictureBox
    Friend WithEvents lblXSpecificValue As Label
    Friend WithEvents PanelOrificeDiametre As Panel
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents lblXOrificeDiametre As Label
    Friend WithEvents PanelVentDiametre As Panel
    Friend WithEvents PictureBox5 As PictureBox
    Friend WithEvents lblXVentDiametre As Label
    Friend WithEvents PanelVentLength As Panel
    Friend WithEvents PictureBox4 As PictureBox
    Friend WithEvents ucCoolVentLengthUnit As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXVentLength As Label
    Friend WithEvents txtBaseVentLength As TextBox
    Friend WithEvents txtProposedVentLength As TextBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents cboProposedEstimation As ComboBox
    Friend WithEvents cboBaseEstimation As ComboBox
    Friend WithEvents lblXVentFlowEstimation As Label
    Friend WithEvents ucLineSteamToAtmosphere As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents cboProposedOrificeDiametre As ComboBox
    Friend WithEvents cboBaseOrificeDiametre As ComboBox
    Friend WithEvents cboProposedVentDiametre As ComboBox
    Friend WithEvents cboBaseVentDiametre As ComboBox
    Friend WithEvents ucCoolSpecificValueUnit As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents txtBasePressure As TextBox
    Friend WithEvents txtProposedPressure As TextBox
    Friend WithEvents PanelRadioProposed As Panel
    Friend WithEvents radioProposedTemperature As RadioButton
    Friend WithEvents radioProposedPressure As RadioButton
    Friend WithEvents PanelRadioBase As Panel
    Friend WithEvents radioBaseTemperature As RadioButton
    Friend WithEvents radioBasePressure As RadioButton

End Class
End Namespace
