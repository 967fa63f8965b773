Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.View

Partial Class frmDiagramViewerComp
    Inherits System.Windows.Forms.Form
    Implements IForm, IMultiLangualForm

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UcEquipmentBar1 As ucEquipmentBar
    Friend WithEvents UcCollapsiblePanelGeneralDescription As ucCollapsiblePanel
    Friend WithEvents PanelCompressorType As System.Windows.Forms.Panel
    Friend WithEvents cboBaseCompressorType As System.Windows.Forms.ComboBox
    Friend WithEvents cmdHelpCompressorType As System.Windows.Forms.PictureBox
    Friend WithEvents LabelCompressorType As System.Windows.Forms.Label
    Friend WithEvents PanelNbStages As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpNumberOfStages As System.Windows.Forms.PictureBox
    Friend WithEvents LabelNbStages As System.Windows.Forms.Label
    Friend WithEvents PanelOperatingHours As System.Windows.Forms.Panel
    Friend WithEvents ucCoolOperatingHoursUnit As ucCoolCombobox
    Friend WithEvents cmdHelpOperatingHoursPerPeriod As System.Windows.Forms.PictureBox
    Friend WithEvents LabelOperatingHours As System.Windows.Forms.Label
    Friend WithEvents tbBaseOperatingHours As System.Windows.Forms.TextBox
    Friend WithEvents PanelGazType As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpGasType As System.Windows.Forms.PictureBox
    Friend WithEvents LabelGazType As System.Windows.Forms.Label
    Friend WithEvents UcCollapsiblePanelInput As ucCollapsiblePanel
    Friend WithEvents PanelPressureDropInIntercooler As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpPressureDropInIntercoolers As System.Windows.Forms.PictureBox
    Friend WithEvents LabelPressureDropInIntercooler As System.Windows.Forms.Label
    Friend WithEvents PanelPressureDropInletFilter As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpPressureDropInInletFilter As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolPressureDropInletFilter As ucCoolCombobox
    Friend WithEvents LabelPressureDropInletFilter As System.Windows.Forms.Label
    Friend WithEvents tbBasePressureDropInletFilter As System.Windows.Forms.TextBox
    Friend WithEvents PanelMechanicalLosses As System.Windows.Forms.Panel
    Friend WithEvents UcCoolMecanicalLosses As ucCoolCombobox
    Friend WithEvents cmdHelpMechanicalLosses As System.Windows.Forms.PictureBox
    Friend WithEvents LabelMechanicalLosses As System.Windows.Forms.Label
    Friend WithEvents tbBaseMechanicalLosses As System.Windows.Forms.TextBox
    Friend WithEvents UcCoolPressureDropInIntercooler As ucCoolCombobox
    Friend WithEvents tbBasePressureDropInIntercooler As System.Windows.Forms.TextBox
    Friend WithEvents PanelCompressibilityFactor As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpCompressibilityFactor As System.Windows.Forms.PictureBox
    Friend WithEvents LabelCompressibilityFactor As System.Windows.Forms.Label
    Friend WithEvents tbBaseCompressibilityFactor As System.Windows.Forms.TextBox
    Friend WithEvents PanelSpecificHeatRatio As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpSpecificHeatRatio As System.Windows.Forms.PictureBox
    Friend WithEvents LabelSpecificHeatRatio As System.Windows.Forms.Label
    Friend WithEvents tbBaseSpecificHeatRatio As System.Windows.Forms.TextBox
    Friend WithEvents PanelMolecularWeight As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpMolecularWeight As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolMolarWeight As ucCoolCombobox
    Friend WithEvents LabelMolecularWeight As System.Windows.Forms.Label
    Friend WithEvents tbBaseMolecularWeight As System.Windows.Forms.TextBox
    Friend WithEvents rbBaseOtherGas As System.Windows.Forms.RadioButton
    Friend WithEvents rbBaseAir As System.Windows.Forms.RadioButton
    Friend WithEvents PanelOilReturnTemperature As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpOilReturnTemperature As System.Windows.Forms.PictureBox
    Friend WithEvents LabelOilReturnTemperature As System.Windows.Forms.Label
    Friend WithEvents tbBaseOilReturnTemperature As System.Windows.Forms.TextBox
    Friend WithEvents UcCollapsiblePanelCoolingType As ucCollapsiblePanel
    Friend WithEvents PanelCoolingSystem As System.Windows.Forms.Panel
    Friend WithEvents cboBaseCoolingSystem As System.Windows.Forms.ComboBox
    Friend WithEvents LabelCoolingSystem As System.Windows.Forms.Label
    Friend WithEvents PanelCoolingType As System.Windows.Forms.Panel
    Friend WithEvents cboBaseCoolingType As System.Windows.Forms.ComboBox
    Friend WithEvents LabelCoolingType As System.Windows.Forms.Label
    Friend WithEvents PanelCoolerStage As System.Windows.Forms.Panel
    Friend WithEvents cboCoolerStage As System.Windows.Forms.ComboBox
    Friend WithEvents LabelCoolerStage As System.Windows.Forms.Label
    Friend WithEvents PanelTemperatureAfterIntercoolers As System.Windows.Forms.Panel
    Friend WithEvents UcCoolTemperatureAfterIntercoolers As ucCoolCombobox
    Friend WithEvents LabelTemperatureAfterIntercoolers As System.Windows.Forms.Label
    Friend WithEvents tbBaseTemperatureAfterIntercoolers As System.Windows.Forms.TextBox
End Class
