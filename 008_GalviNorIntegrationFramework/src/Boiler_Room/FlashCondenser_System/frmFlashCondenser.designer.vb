Namespace Boiler_Room.FlashCondenser_System
Partial Class frmFlashCondenser
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFlashCondenser))
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.UcCollapsiblePanel4 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.PanelUseBaseCaseHeatExchanger = New System.Windows.Forms.Panel()
        Me.cmdHelpUseBaseCase = New System.Windows.Forms.PictureBox()
        Me.cmdHxDefinition = New System.Windows.Forms.Button()
        Me.cbDefineHxToBeReuse = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.PanelFlashFlowRate = New System.Windows.Forms.Panel()
        Me.cmdHelpFlashFlowRate = New System.Windows.Forms.PictureBox()
        Me.UcCoolFlashFlowrate = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtProposedFlashFlow = New System.Windows.Forms.TextBox()
        Me.txtBaseFlashFlow = New System.Windows.Forms.TextBox()
        Me.PanelCalculationMethodBaseOn = New System.Windows.Forms.Panel()
        Me.cmdHelpCalculationMethodBasedOn = New System.Windows.Forms.PictureBox()
        Me.lblXFlashEstimation = New System.Windows.Forms.Label()
        Me.cboProposedFlashEstimation = New System.Windows.Forms.ComboBox()
        Me.cboBaseFlashEstimation = New System.Windows.Forms.ComboBox()
        Me.PanelDeaeratorName = New System.Windows.Forms.Panel()
        Me.cmdHelpDeaeratorName = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboProposedDestination = New System.Windows.Forms.ComboBox()
        Me.cboBaseDestination = New System.Windows.Forms.ComboBox()
        Me.PanelLiquidFlowRate = New System.Windows.Forms.Panel()
        Me.cmdHelpLiquidFlowRate = New System.Windows.Forms.PictureBox()
        Me.UcCoolLiquidFlowrate = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXFlow = New System.Windows.Forms.Label()
        Me.txtProposedLiquidFlow = New System.Windows.Forms.TextBox()
        Me.txtBaseLiquidFlow = New System.Windows.Forms.TextBox()
        Me.PanelLiquidTemperatureBeforeFlash = New System.Windows.Forms.Panel()
        Me.cmdHelpLiquidTempBeforeFlash = New System.Windows.Forms.PictureBox()
        Me.UcCoolLiquidTemperatureBeforeFlash = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXLiquidTemperatureBeforeFlash = New System.Windows.Forms.Label()
        Me.txtProposedCondensateTemperature = New System.Windows.Forms.TextBox()
        Me.txtBaseCondensateTemperature = New System.Windows.Forms.TextBox()
        Me.PanelFlashSteamHeatRecovery = New System.Windows.Forms.Panel()
        Me.cmdHelpFlashSteamHeatRecovery = New System.Windows.Forms.PictureBox()
        Me.lblXBaseFlashUtilisation = New System.Windows.Forms.Label()
        Me.cboBaseFlashUtilisation = New System.Windows.Forms.ComboBox()
        Me.cboProposedFlashUtilisation = New System.Windows.Forms.ComboBox()
        Me.PanelStreamName = New System.Windows.Forms.Panel()
        Me.cmdHelpStreamName = New System.Windows.Forms.PictureBox()
        Me.UcBaseStreamLink = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucStreamLink()
        Me.UcProposedStreamLink = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucStreamLink()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UcCollapsiblePanel1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.LineEnergyAvailableInFlashSteam = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineSteamFlowRate = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.UcCollapsiblePanel6 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.LineHeatRecovery = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineRemainingEnergy = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineStreamName = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.UcEquipmentBar1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.UcCollapsiblePanel4.SuspendLayout()
        Me.PanelUseBaseCaseHeatExchanger.SuspendLayout()
        CType(Me.cmdHelpUseBaseCase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFlashFlowRate.SuspendLayout()
        CType(Me.cmdHelpFlashFlowRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCalculationMethodBaseOn.SuspendLayout()
        CType(Me.cmdHelpCalculationMethodBasedOn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDeaeratorName.SuspendLayout()
        CType(Me.cmdHelpDeaeratorName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelLiquidFlowRate.SuspendLayout()
        CType(Me.cmdHelpLiquidFlowRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelLiquidTemperatureBeforeFlash.SuspendLayout()
        CType(Me.cmdHelpLiquidTempBeforeFlash, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFlashSteamHeatRecovery.SuspendLayout()
        CType(Me.cmdHelpFlashSteamHeatRecovery, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelStreamName.SuspendLayout()
        CType(Me.cmdHelpStreamName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanel1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.UcCollapsiblePanel6.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.AutoSize = True
        Me.FlowLayoutPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel3.Controls.Add(Me.UcCollapsiblePanel4)
        Me.FlowLayoutPanel3.Controls.Add(Me.UcCollapsiblePanel1)
        Me.FlowLayoutPanel3.Controls.Add(Me.UcCollapsiblePanel6)
        Me.FlowLayoutPanel3.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(1, 37)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(763, 413)
        Me.FlowLayoutPanel3.TabIndex = 0
        '
        'UcCollapsiblePanel4
        '
        Me.UcCollapsiblePanel4.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel4.CalculateDPIOffSet = False
        Me.UcCollapsiblePanel4.CanCopyImage = True
        Me.UcCollapsiblePanel4.Controls.Add(Me.PanelUseBaseCaseHeatExchanger)
        Me.UcCollapsiblePanel4.Controls.Add(Me.PanelFlashFlowRate)
        Me.UcCollapsiblePanel4.Controls.Add(Me.PanelCalculationMethodBaseOn)
        Me.UcCollapsiblePanel4.Controls.Add(Me.PanelDeaeratorName)
        Me.UcCollapsiblePanel4.Controls.Add(Me.PanelLiquidFlowRate)
        Me.UcCollapsiblePanel4.Controls.Add(Me.PanelLiquidTemperatureBeforeFlash)
        Me.UcCollapsiblePanel4.Controls.Add(Me.PanelFlashSteamHeatRecovery)
        Me.UcCollapsiblePanel4.Controls.Add(Me.PanelStreamName)
        Me.UcCollapsiblePanel4.Curvature = 10
        Me.UcCollapsiblePanel4.CurveMode = CustomPanelControl.CornerCurveMode.ALL
        Me.UcCollapsiblePanel4.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel4.GradientMode = CustomPanelControl.LinearGradientMode.Horizontal
        Me.UcCollapsiblePanel4.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanel4.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.HeaderCol1 = "Unit"
        Me.UcCollapsiblePanel4.HeaderCol2 = "Base Case"
        Me.UcCollapsiblePanel4.HeaderCol3 = "Proposed Case"
        Me.UcCollapsiblePanel4.HeaderCol4 = ""
        Me.UcCollapsiblePanel4.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanel4.HeaderHeight = 20
        Me.UcCollapsiblePanel4.HeaderIcon = CType(resources.GetObject("UcCollapsiblePanel4.HeaderIcon"), System.Drawing.Image)
        Me.UcCollapsiblePanel4.HeaderTitle = "Flash Recovery Information"
        Me.UcCollapsiblePanel4.IsCollapisble = True
        Me.UcCollapsiblePanel4.IsExpanded = True
        Me.UcCollapsiblePanel4.Location = New System.Drawing.Point(3, 3)
        Me.UcCollapsiblePanel4.MarginCol1 = 343
        Me.UcCollapsiblePanel4.MarginCol2 = 472
        Me.UcCollapsiblePanel4.MarginCol3 = 621
        Me.UcCollapsiblePanel4.MarginCol4 = 700
        Me.UcCollapsiblePanel4.MarginTitle = 24
        Me.UcCollapsiblePanel4.Name = "UcCollapsiblePanel4"
        Me.HelpProvider1.SetShowHelp(Me.UcCollapsiblePanel4, False)
        Me.UcCollapsiblePanel4.ShowHelp = False
        Me.UcCollapsiblePanel4.ShowMaximize = False
        Me.UcCollapsiblePanel4.Size = New System.Drawing.Size(756, 217)
        Me.UcCollapsiblePanel4.TabIndex = 0
        '
        'PanelUseBaseCaseHeatExchanger
        '
        Me.PanelUseBaseCaseHeatExchanger.Controls.Add(Me.cmdHelpUseBaseCase)
        Me.PanelUseBaseCaseHeatExchanger.Controls.Add(Me.cmdHxDefinition)
        Me.PanelUseBaseCaseHeatExchanger.Controls.Add(Me.cbDefineHxToBeReuse)
        Me.PanelUseBaseCaseHeatExchanger.Controls.Add(Me.Label6)
        Me.PanelUseBaseCaseHeatExchanger.Location = New System.Drawing.Point(2, 193)
        Me.PanelUseBaseCaseHeatExchanger.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelUseBaseCaseHeatExchanger.Name = "PanelUseBaseCaseHeatExchanger"
        Me.PanelUseBaseCaseHeatExchanger.Size = New System.Drawing.Size(751, 21)
        Me.PanelUseBaseCaseHeatExchanger.TabIndex = 7
        Me.PanelUseBaseCaseHeatExchanger.Visible = False
        '
        'cmdHelpUseBaseCase
        '
        Me.cmdHelpUseBaseCase.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpUseBaseCase.Image = CType(resources.GetObject("cmdHelpUseBaseCase.Image"), System.Drawing.Image)
        Me.cmdHelpUseBaseCase.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpUseBaseCase.Name = "cmdHelpUseBaseCase"
        Me.cmdHelpUseBaseCase.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpUseBaseCase.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpUseBaseCase.TabIndex = 833
        Me.cmdHelpUseBaseCase.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpUseBaseCase, "Help")
        '
        'cmdHxDefinition
        '
        Me.cmdHxDefinition.Location = New System.Drawing.Point(600, 0)
        Me.cmdHxDefinition.Name = "cmdHxDefinition"
        Me.cmdHxDefinition.Size = New System.Drawing.Size(131, 22)
        Me.cmdHxDefinition.TabIndex = 1
        Me.cmdHxDefinition.Text = "Hx definition"
        Me.cmdHxDefinition.UseVisualStyleBackColor = True
        '
        'cbDefineHxToBeReuse
        '
        Me.cbDefineHxToBeReuse.AutoSize = True
        Me.cbDefineHxToBeReuse.Location = New System.Drawing.Point(579, 4)
        Me.cbDefineHxToBeReuse.Name = "cbDefineHxToBeReuse"
        Me.cbDefineHxToBeReuse.Size = New System.Drawing.Size(15, 14)
        Me.cbDefineHxToBeReuse.TabIndex = 0
        Me.cbDefineHxToBeReuse.Tag = "proposed"
        Me.cbDefineHxToBeReuse.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(23, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(163, 13)
        Me.Label6.TabIndex = 211
        Me.Label6.Text = "Define Hx to be reuse (Optional)"
        '
        'PanelFlashFlowRate
        '
        Me.PanelFlashFlowRate.Controls.Add(Me.cmdHelpFlashFlowRate)
        Me.PanelFlashFlowRate.Controls.Add(Me.UcCoolFlashFlowrate)
        Me.PanelFlashFlowRate.Controls.Add(Me.Label2)
        Me.PanelFlashFlowRate.Controls.Add(Me.txtProposedFlashFlow)
        Me.PanelFlashFlowRate.Controls.Add(Me.txtBaseFlashFlow)
        Me.PanelFlashFlowRate.Location = New System.Drawing.Point(2, 52)
        Me.PanelFlashFlowRate.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelFlashFlowRate.Name = "PanelFlashFlowRate"
        Me.PanelFlashFlowRate.Size = New System.Drawing.Size(751, 20)
        Me.PanelFlashFlowRate.TabIndex = 1
        '
        'cmdHelpFlashFlowRate
        '
        Me.cmdHelpFlashFlowRate.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpFlashFlowRate.Image = CType(resources.GetObject("cmdHelpFlashFlowRate.Image"), System.Drawing.Image)
        Me.cmdHelpFlashFlowRate.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpFlashFlowRate.Name = "cmdHelpFlashFlowRate"
        Me.cmdHelpFlashFlowRate.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpFlashFlowRate.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpFlashFlowRate.TabIndex = 827
        Me.cmdHelpFlashFlowRate.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpFlashFlowRate, "Help")
        '
        'UcCoolFlashFlowrate
        '
        Me.UcCoolFlashFlowrate.ColorTheme = GalviNor.Util.Form.ColorThemeType.BlackOnWhite
        Me.UcCoolFlashFlowrate.ConserveDefaultValue = False
        Me.UcCoolFlashFlowrate.DefaultValue = "t/h"
        Me.UcCoolFlashFlowrate.IgnoreComboBox = False
        Me.UcCoolFlashFlowrate.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolFlashFlowrate.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolFlashFlowrate.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolFlashFlowrate.Name = "UcCoolFlashFlowrate"
        Me.UcCoolFlashFlowrate.ReadOnly = False
        Me.UcCoolFlashFlowrate.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolFlashFlowrate.TabIndex = 0
        Me.UcCoolFlashFlowrate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 13)
        Me.Label2.TabIndex = 107
        Me.Label2.Text = "Flash flow rate"
        '
        'txtProposedFlashFlow
        '
        Me.txtProposedFlashFlow.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedFlashFlow.Name = "txtProposedFlashFlow"
        Me.txtProposedFlashFlow.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedFlashFlow.TabIndex = 2
        Me.txtProposedFlashFlow.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtBaseFlashFlow
        '
        Me.txtBaseFlashFlow.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseFlashFlow.Name = "txtBaseFlashFlow"
        Me.txtBaseFlashFlow.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseFlashFlow.TabIndex = 1
        Me.txtBaseFlashFlow.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelCalculationMethodBaseOn
        '
        Me.PanelCalculationMethodBaseOn.Controls.Add(Me.cmdHelpCalculationMethodBasedOn)
        Me.PanelCalculationMethodBaseOn.Controls.Add(Me.lblXFlashEstimation)
        Me.PanelCalculationMethodBaseOn.Controls.Add(Me.cboProposedFlashEstimation)
        Me.PanelCalculationMethodBaseOn.Controls.Add(Me.cboBaseFlashEstimation)
        Me.PanelCalculationMethodBaseOn.Location = New System.Drawing.Point(2, 28)
        Me.PanelCalculationMethodBaseOn.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelCalculationMethodBaseOn.Name = "PanelCalculationMethodBaseOn"
        Me.PanelCalculationMethodBaseOn.Size = New System.Drawing.Size(751, 21)
        Me.PanelCalculationMethodBaseOn.TabIndex = 0
        '
        'cmdHelpCalculationMethodBasedOn
        '
        Me.cmdHelpCalculationMethodBasedOn.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCalculationMethodBasedOn.Image = CType(resources.GetObject("cmdHelpCalculationMethodBasedOn.Image"), System.Drawing.Image)
        Me.cmdHelpCalculationMethodBasedOn.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpCalculationMethodBasedOn.Name = "cmdHelpCalculationMethodBasedOn"
        Me.cmdHelpCalculationMethodBasedOn.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCalculationMethodBasedOn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCalculationMethodBasedOn.TabIndex = 826
        Me.cmdHelpCalculationMethodBasedOn.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpCalculationMethodBasedOn, "Help")
        '
        'lblXFlashEstimation
        '
        Me.lblXFlashEstimation.AutoSize = True
        Me.lblXFlashEstimation.Location = New System.Drawing.Point(23, 3)
        Me.lblXFlashEstimation.Name = "lblXFlashEstimation"
        Me.lblXFlashEstimation.Size = New System.Drawing.Size(145, 13)
        Me.lblXFlashEstimation.TabIndex = 110
        Me.lblXFlashEstimation.Text = "Calculation method based on"
        '
        'cboProposedFlashEstimation
        '
        Me.cboProposedFlashEstimation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProposedFlashEstimation.FormattingEnabled = True
        Me.cboProposedFlashEstimation.Location = New System.Drawing.Point(579, 0)
        Me.cboProposedFlashEstimation.Name = "cboProposedFlashEstimation"
        Me.cboProposedFlashEstimation.Size = New System.Drawing.Size(152, 21)
        Me.cboProposedFlashEstimation.TabIndex = 1
        '
        'cboBaseFlashEstimation
        '
        Me.cboBaseFlashEstimation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseFlashEstimation.FormattingEnabled = True
        Me.cboBaseFlashEstimation.Location = New System.Drawing.Point(421, 0)
        Me.cboBaseFlashEstimation.Name = "cboBaseFlashEstimation"
        Me.cboBaseFlashEstimation.Size = New System.Drawing.Size(152, 21)
        Me.cboBaseFlashEstimation.TabIndex = 0
        '
        'PanelDeaeratorName
        '
        Me.PanelDeaeratorName.Controls.Add(Me.cmdHelpDeaeratorName)
        Me.PanelDeaeratorName.Controls.Add(Me.PictureBox1)
        Me.PanelDeaeratorName.Controls.Add(Me.Label3)
        Me.PanelDeaeratorName.Controls.Add(Me.cboProposedDestination)
        Me.PanelDeaeratorName.Controls.Add(Me.cboBaseDestination)
        Me.PanelDeaeratorName.Location = New System.Drawing.Point(2, 145)
        Me.PanelDeaeratorName.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelDeaeratorName.Name = "PanelDeaeratorName"
        Me.PanelDeaeratorName.Size = New System.Drawing.Size(751, 21)
        Me.PanelDeaeratorName.TabIndex = 5
        '
        'cmdHelpDeaeratorName
        '
        Me.cmdHelpDeaeratorName.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpDeaeratorName.Image = CType(resources.GetObject("cmdHelpDeaeratorName.Image"), System.Drawing.Image)
        Me.cmdHelpDeaeratorName.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpDeaeratorName.Name = "cmdHelpDeaeratorName"
        Me.cmdHelpDeaeratorName.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpDeaeratorName.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpDeaeratorName.TabIndex = 831
        Me.cmdHelpDeaeratorName.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpDeaeratorName, "Help")
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(26, 1)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(17, 17)
        Me.PictureBox1.TabIndex = 113
        Me.PictureBox1.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(46, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(85, 13)
        Me.Label3.TabIndex = 47
        Me.Label3.Text = "Deaerator name"
        '
        'cboProposedDestination
        '
        Me.cboProposedDestination.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProposedDestination.FormattingEnabled = True
        Me.cboProposedDestination.Location = New System.Drawing.Point(579, 0)
        Me.cboProposedDestination.Name = "cboProposedDestination"
        Me.cboProposedDestination.Size = New System.Drawing.Size(152, 21)
        Me.cboProposedDestination.TabIndex = 1
        '
        'cboBaseDestination
        '
        Me.cboBaseDestination.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseDestination.FormattingEnabled = True
        Me.cboBaseDestination.Location = New System.Drawing.Point(421, 0)
        Me.cboBaseDestination.Name = "cboBaseDestination"
        Me.cboBaseDestination.Size = New System.Drawing.Size(152, 21)
        Me.cboBaseDestination.TabIndex = 0
        '
        'PanelLiquidFlowRate
        '
        Me.PanelLiquidFlowRate.Controls.Add(Me.cmdHelpLiquidFlowRate)
        Me.PanelLiquidFlowRate.Controls.Add(Me.UcCoolLiquidFlowrate)
        Me.PanelLiquidFlowRate.Controls.Add(Me.lblXFlow)
        Me.PanelLiquidFlowRate.Controls.Add(Me.txtProposedLiquidFlow)
        Me.PanelLiquidFlowRate.Controls.Add(Me.txtBaseLiquidFlow)
        Me.PanelLiquidFlowRate.Location = New System.Drawing.Point(2, 75)
        Me.PanelLiquidFlowRate.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelLiquidFlowRate.Name = "PanelLiquidFlowRate"
        Me.PanelLiquidFlowRate.Size = New System.Drawing.Size(751, 20)
        Me.PanelLiquidFlowRate.TabIndex = 2
        '
        'cmdHelpLiquidFlowRate
        '
        Me.cmdHelpLiquidFlowRate.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpLiquidFlowRate.Image = CType(resources.GetObject("cmdHelpLiquidFlowRate.Image"), System.Drawing.Image)
        Me.cmdHelpLiquidFlowRate.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpLiquidFlowRate.Name = "cmdHelpLiquidFlowRate"
        Me.cmdHelpLiquidFlowRate.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpLiquidFlowRate.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpLiquidFlowRate.TabIndex = 828
        Me.cmdHelpLiquidFlowRate.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpLiquidFlowRate, "Help")
        '
        'UcCoolLiquidFlowrate
        '
        Me.UcCoolLiquidFlowrate.ColorTheme = GalviNor.Util.Form.ColorThemeType.BlackOnWhite
        Me.UcCoolLiquidFlowrate.ConserveDefaultValue = False
        Me.UcCoolLiquidFlowrate.DefaultValue = "kg/min"
        Me.UcCoolLiquidFlowrate.IgnoreComboBox = False
        Me.UcCoolLiquidFlowrate.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolLiquidFlowrate.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolLiquidFlowrate.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolLiquidFlowrate.Name = "UcCoolLiquidFlowrate"
        Me.UcCoolLiquidFlowrate.ReadOnly = False
        Me.UcCoolLiquidFlowrate.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolLiquidFlowrate.TabIndex = 0
        Me.UcCoolLiquidFlowrate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXFlow
        '
        Me.lblXFlow.AutoSize = True
        Me.lblXFlow.Location = New System.Drawing.Point(23, 3)
        Me.lblXFlow.Name = "lblXFlow"
        Me.lblXFlow.Size = New System.Drawing.Size(80, 13)
        Me.lblXFlow.TabIndex = 107
        Me.lblXFlow.Text = "Liquid flow rate"
        '
        'txtProposedLiquidFlow
        '
        Me.txtProposedLiquidFlow.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedLiquidFlow.Name = "txtProposedLiquidFlow"
        Me.txtProposedLiquidFlow.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedLiquidFlow.TabIndex = 2
        Me.txtProposedLiquidFlow.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtBaseLiquidFlow
        '
        Me.txtBaseLiquidFlow.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseLiquidFlow.Name = "txtBaseLiquidFlow"
        Me.txtBaseLiquidFlow.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseLiquidFlow.TabIndex = 1
        Me.txtBaseLiquidFlow.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelLiquidTemperatureBeforeFlash
        '
        Me.PanelLiquidTemperatureBeforeFlash.Controls.Add(Me.cmdHelpLiquidTempBeforeFlash)
        Me.PanelLiquidTemperatureBeforeFlash.Controls.Add(Me.UcCoolLiquidTemperatureBeforeFlash)
        Me.PanelLiquidTemperatureBeforeFlash.Controls.Add(Me.lblXLiquidTemperatureBeforeFlash)
        Me.PanelLiquidTemperatureBeforeFlash.Controls.Add(Me.txtProposedCondensateTemperature)
        Me.PanelLiquidTemperatureBeforeFlash.Controls.Add(Me.txtBaseCondensateTemperature)
        Me.PanelLiquidTemperatureBeforeFlash.Location = New System.Drawing.Point(2, 98)
        Me.PanelLiquidTemperatureBeforeFlash.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelLiquidTemperatureBeforeFlash.Name = "PanelLiquidTemperatureBeforeFlash"
        Me.PanelLiquidTemperatureBeforeFlash.Size = New System.Drawing.Size(751, 20)
        Me.PanelLiquidTemperatureBeforeFlash.TabIndex = 3
        '
        'cmdHelpLiquidTempBeforeFlash
        '
        Me.cmdHelpLiquidTempBeforeFlash.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpLiquidTempBeforeFlash.Image = CType(resources.GetObject("cmdHelpLiquidTempBeforeFlash.Image"), System.Drawing.Image)
        Me.cmdHelpLiquidTempBeforeFlash.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpLiquidTempBeforeFlash.Name = "cmdHelpLiquidTempBeforeFlash"
        Me.cmdHelpLiquidTempBeforeFlash.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpLiquidTempBeforeFlash.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpLiquidTempBeforeFlash.TabIndex = 829
        Me.cmdHelpLiquidTempBeforeFlash.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpLiquidTempBeforeFlash, "Help")
        '
        'UcCoolLiquidTemperatureBeforeFlash
        '
        Me.UcCoolLiquidTemperatureBeforeFlash.ColorTheme = GalviNor.Util.Form.ColorThemeType.BlackOnWhite
        Me.UcCoolLiquidTemperatureBeforeFlash.ConserveDefaultValue = False
        Me.UcCoolLiquidTemperatureBeforeFlash.DefaultValue = "°C"
        Me.UcCoolLiquidTemperatureBeforeFlash.IgnoreComboBox = False
        Me.UcCoolLiquidTemperatureBeforeFlash.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolLiquidTemperatureBeforeFlash.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolLiquidTemperatureBeforeFlash.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolLiquidTemperatureBeforeFlash.Name = "UcCoolLiquidTemperatureBeforeFlash"
        Me.UcCoolLiquidTemperatureBeforeFlash.ReadOnly = False
        Me.UcCoolLiquidTemperatureBeforeFlash.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolLiquidTemperatureBeforeFlash.TabIndex = 0
        Me.UcCoolLiquidTemperatureBeforeFlash.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXLiquidTemperatureBeforeFlash
        '
        Me.lblXLiquidTemperatureBeforeFlash.AutoSize = True
        Me.lblXLiquidTemperatureBeforeFlash.Location = New System.Drawing.Point(23, 3)
        Me.lblXLiquidTemperatureBeforeFlash.Name = "lblXLiquidTemperatureBeforeFlash"
        Me.lblXLiquidTemperatureBeforeFlash.Size = New System.Drawing.Size(158, 13)
        Me.lblXLiquidTemperatureBeforeFlash.TabIndex = 87
        Me.lblXLiquidTemperatureBeforeFlash.Text = "Liquid temperature before flash"
        '
        'txtProposedCondensateTemperature
        '
        Me.txtProposedCondensateTemperature.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedCondensateTemperature.Name = "txtProposedCondensateTemperature"
        Me.txtProposedCondensateTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedCondensateTemperature.TabIndex = 2
        Me.txtProposedCondensateTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtBaseCondensateTemperature
        '
        Me.txtBaseCondensateTemperature.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseCondensateTemperature.Name = "txtBaseCondensateTemperature"
        Me.txtBaseCondensateTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseCondensateTemperature.TabIndex = 1
        Me.txtBaseCondensateTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelFlashSteamHeatRecovery
        '
        Me.PanelFlashSteamHeatRecovery.Controls.Add(Me.cmdHelpFlashSteamHeatRecovery)
        Me.PanelFlashSteamHeatRecovery.Controls.Add(Me.lblXBaseFlashUtilisation)
        Me.PanelFlashSteamHeatRecovery.Controls.Add(Me.cboBaseFlashUtilisation)
        Me.PanelFlashSteamHeatRecovery.Controls.Add(Me.cboProposedFlashUtilisation)
        Me.PanelFlashSteamHeatRecovery.Location = New System.Drawing.Point(2, 121)
        Me.PanelFlashSteamHeatRecovery.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelFlashSteamHeatRecovery.Name = "PanelFlashSteamHeatRecovery"
        Me.PanelFlashSteamHeatRecovery.Size = New System.Drawing.Size(751, 21)
        Me.PanelFlashSteamHeatRecovery.TabIndex = 4
        '
        'cmdHelpFlashSteamHeatRecovery
        '
        Me.cmdHelpFlashSteamHeatRecovery.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpFlashSteamHeatRecovery.Image = CType(resources.GetObject("cmdHelpFlashSteamHeatRecovery.Image"), System.Drawing.Image)
        Me.cmdHelpFlashSteamHeatRecovery.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpFlashSteamHeatRecovery.Name = "cmdHelpFlashSteamHeatRecovery"
        Me.cmdHelpFlashSteamHeatRecovery.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpFlashSteamHeatRecovery.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpFlashSteamHeatRecovery.TabIndex = 830
        Me.cmdHelpFlashSteamHeatRecovery.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpFlashSteamHeatRecovery, "Help")
        '
        'lblXBaseFlashUtilisation
        '
        Me.lblXBaseFlashUtilisation.AutoSize = True
        Me.lblXBaseFlashUtilisation.Location = New System.Drawing.Point(23, 3)
        Me.lblXBaseFlashUtilisation.Name = "lblXBaseFlashUtilisation"
        Me.lblXBaseFlashUtilisation.Size = New System.Drawing.Size(135, 13)
        Me.lblXBaseFlashUtilisation.TabIndex = 105
        Me.lblXBaseFlashUtilisation.Text = "Flash steam heat recovery"
        '
        'cboBaseFlashUtilisation
        '
        Me.cboBaseFlashUtilisation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseFlashUtilisation.FormattingEnabled = True
        Me.cboBaseFlashUtilisation.Location = New System.Drawing.Point(421, 0)
        Me.cboBaseFlashUtilisation.Name = "cboBaseFlashUtilisation"
        Me.cboBaseFlashUtilisation.Size = New System.Drawing.Size(152, 21)
        Me.cboBaseFlashUtilisation.TabIndex = 0
        '
        'cboProposedFlashUtilisation
        '
        Me.cboProposedFlashUtilisation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProposedFlashUtilisation.FormattingEnabled = True
        Me.cboProposedFlashUtilisation.Location = New System.Drawing.Point(579, 0)
        Me.cboProposedFlashUtilisation.Name = "cboProposedFlashUtilisation"
        Me.cboProposedFlashUtilisation.Size = New System.Drawing.Size(152, 21)
        Me.cboProposedFlashUtilisation.TabIndex = 1
        '
        'PanelStreamName
        '
        Me.PanelStreamName.Controls.Add(Me.cmdHelpStreamName)
        Me.PanelStreamName.Controls.Add(Me.UcBaseStreamLink)
        Me.PanelStreamName.Controls.Add(Me.UcProposedStreamLink)
        Me.PanelStreamName.Controls.Add(Me.PictureBox2)
        Me.PanelStreamName.Controls.Add(Me.Label1)
        Me.PanelStreamName.Location = New System.Drawing.Point(2, 169)
        Me.PanelStreamName.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelStreamName.Name = "PanelStreamName"
        Me.PanelStreamName.Size = New System.Drawing.Size(751, 21)
        Me.PanelStreamName.TabIndex = 6
        '
        'cmdHelpStreamName
        '
        Me.cmdHelpStreamName.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpStreamName.Image = CType(resources.GetObject("cmdHelpStreamName.Image"), System.Drawing.Image)
        Me.cmdHelpStreamName.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpStreamName.Name = "cmdHelpStreamName"
        Me.cmdHelpStreamName.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpStreamName.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpStreamName.TabIndex = 832
        Me.cmdHelpStreamName.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpStreamName, "Help")
        '
        'UcBaseStreamLink
        '
        Me.UcBaseStreamLink.AutoSize = True
        Me.UcBaseStreamLink.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcBaseStreamLink.ComboboxLeftMargin = 0
        Me.UcBaseStreamLink.ComboboxWidth = 129
        Me.UcBaseStreamLink.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcBaseStreamLink.IconeLeftMargin = 3
        Me.UcBaseStreamLink.IconeShowLeftMargin = 131
        Me.UcBaseStreamLink.IsIconVisible = False
        Me.UcBaseStreamLink.IsLabelVisible = False
        Me.UcBaseStreamLink.Location = New System.Drawing.Point(421, 0)
        Me.UcBaseStreamLink.Name = "UcBaseStreamLink"
        Me.UcBaseStreamLink.Size = New System.Drawing.Size(147, 21)
        Me.UcBaseStreamLink.StreamLabel = "Stream name"
        Me.UcBaseStreamLink.StreamLabelLeftMargin = 22
        Me.UcBaseStreamLink.StreamName = ""
        Me.UcBaseStreamLink.StreamsList = CType(resources.GetObject("UcBaseStreamLink.StreamsList"), System.Collections.Generic.IEnumerable(Of String))
        Me.UcBaseStreamLink.TabIndex = 0
        '
        'UcProposedStreamLink
        '
        Me.UcProposedStreamLink.AutoSize = True
        Me.UcProposedStreamLink.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcProposedStreamLink.ComboboxLeftMargin = 0
        Me.UcProposedStreamLink.ComboboxWidth = 129
        Me.UcProposedStreamLink.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcProposedStreamLink.IconeLeftMargin = 3
        Me.UcProposedStreamLink.IconeShowLeftMargin = 131
        Me.UcProposedStreamLink.IsIconVisible = False
        Me.UcProposedStreamLink.IsLabelVisible = False
        Me.UcProposedStreamLink.Location = New System.Drawing.Point(579, 0)
        Me.UcProposedStreamLink.Name = "UcProposedStreamLink"
        Me.UcProposedStreamLink.Size = New System.Drawing.Size(147, 21)
        Me.UcProposedStreamLink.StreamLabel = "Stream name"
        Me.UcProposedStreamLink.StreamLabelLeftMargin = 22
        Me.UcProposedStreamLink.StreamName = ""
        Me.UcProposedStreamLink.StreamsList = CType(resources.GetObject("UcProposedStreamLink.StreamsList"), System.Collections.Generic.IEnumerable(Of String))
        Me.UcProposedStreamLink.TabIndex = 1
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(26, 1)
        Me.PictureBox2.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(17, 17)
        Me.PictureBox2.TabIndex = 55
        Me.PictureBox2.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(46, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.TabIndex = 54
        Me.Label1.Text = "Stream name"
        '
        'UcCollapsiblePanel1
        '
        Me.UcCollapsiblePanel1.AutoSize = True
        Me.UcCollapsiblePanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcCollapsiblePanel1.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel1.CalculateDPIOffSet = False
        Me.UcCollapsiblePanel1.CanCopyImage = True
        Me.UcCollapsiblePanel1.Controls.Add(Me.FlowLayoutPanel1)
        Me.UcCollapsiblePanel1.Curvature = 10
        Me.UcCollapsiblePanel1.CurveMode = CustomPanelControl.CornerCurveMode.ALL
        Me.UcCollapsiblePanel1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel1.GradientMode = CustomPanelControl.LinearGradientMode.Horizontal
        Me.UcCollapsiblePanel1.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanel1.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.HeaderCol1 = "Unit"
        Me.UcCollapsiblePanel1.HeaderCol2 = "Base"
        Me.UcCollapsiblePanel1.HeaderCol3 = "Proposed"
        Me.UcCollapsiblePanel1.HeaderCol4 = "Difference"
        Me.UcCollapsiblePanel1.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanel1.HeaderHeight = 20
        Me.UcCollapsiblePanel1.HeaderIcon = CType(resources.GetObject("UcCollapsiblePanel1.HeaderIcon"), System.Drawing.Image)
        Me.UcCollapsiblePanel1.HeaderTitle = "Heat Recovery Potential"
        Me.UcCollapsiblePanel1.IsCollapisble = True
        Me.UcCollapsiblePanel1.IsExpanded = True
        Me.UcCollapsiblePanel1.Location = New System.Drawing.Point(3, 226)
        Me.UcCollapsiblePanel1.MarginCol1 = 354
        Me.UcCollapsiblePanel1.MarginCol2 = 452
        Me.UcCollapsiblePanel1.MarginCol3 = 552
        Me.UcCollapsiblePanel1.MarginCol4 = 659
        Me.UcCollapsiblePanel1.MarginTitle = 24
        Me.UcCollapsiblePanel1.Name = "UcCollapsiblePanel1"
        Me.HelpProvider1.SetShowHelp(Me.UcCollapsiblePanel1, True)
        Me.UcCollapsiblePanel1.ShowHelp = True
        Me.UcCollapsiblePanel1.ShowMaximize = False
        Me.UcCollapsiblePanel1.Size = New System.Drawing.Size(757, 77)
        Me.UcCollapsiblePanel1.TabIndex = 3
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.LineEnergyAvailableInFlashSteam)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineSteamFlowRate)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 26)
        Me.FlowLayoutPanel1.MaximumSize = New System.Drawing.Size(751, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(751, 48)
        Me.FlowLayoutPanel1.TabIndex = 310
        '
        'LineEnergyAvailableInFlashSteam
        '
        Me.LineEnergyAvailableInFlashSteam.AutoSize = True
        Me.LineEnergyAvailableInFlashSteam.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineEnergyAvailableInFlashSteam.BaseLeftMargin = 421
        Me.LineEnergyAvailableInFlashSteam.IsCalculatingDPIOffSet = False
        Me.LineEnergyAvailableInFlashSteam.Location = New System.Drawing.Point(0, 0)
        Me.LineEnergyAvailableInFlashSteam.Margin = New System.Windows.Forms.Padding(0)
        Me.LineEnergyAvailableInFlashSteam.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineEnergyAvailableInFlashSteam.Name = "LineEnergyAvailableInFlashSteam"
        Me.LineEnergyAvailableInFlashSteam.Size = New System.Drawing.Size(751, 24)
        Me.LineEnergyAvailableInFlashSteam.SpaceBetweenTxtBox = 23
        Me.LineEnergyAvailableInFlashSteam.TabIndex = 0
        Me.LineEnergyAvailableInFlashSteam.TabStop = False
        Me.LineEnergyAvailableInFlashSteam.Topic = "Energy available in flash steam"
        Me.LineEnergyAvailableInFlashSteam.TopicLeftMargin = 22
        Me.LineEnergyAvailableInFlashSteam.TxtBoxWidth = 88
        Me.LineEnergyAvailableInFlashSteam.UnitLeftMargin = 331
        Me.LineEnergyAvailableInFlashSteam.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineEnergyAvailableInFlashSteam.UnitWidth = 65
        '
        'LineSteamFlowRate
        '
        Me.LineSteamFlowRate.AutoSize = True
        Me.LineSteamFlowRate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineSteamFlowRate.BaseLeftMargin = 421
        Me.LineSteamFlowRate.IsCalculatingDPIOffSet = False
        Me.LineSteamFlowRate.Location = New System.Drawing.Point(0, 24)
        Me.LineSteamFlowRate.Margin = New System.Windows.Forms.Padding(0)
        Me.LineSteamFlowRate.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineSteamFlowRate.Name = "LineSteamFlowRate"
        Me.LineSteamFlowRate.Size = New System.Drawing.Size(751, 24)
        Me.LineSteamFlowRate.SpaceBetweenTxtBox = 23
        Me.LineSteamFlowRate.TabIndex = 1
        Me.LineSteamFlowRate.TabStop = False
        Me.LineSteamFlowRate.Topic = "Steam flow rate"
        Me.LineSteamFlowRate.TopicLeftMargin = 22
        Me.LineSteamFlowRate.TxtBoxWidth = 88
        Me.LineSteamFlowRate.UnitLeftMargin = 331
        Me.LineSteamFlowRate.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineSteamFlowRate.UnitWidth = 65
        '
        'UcCollapsiblePanel6
        '
        Me.UcCollapsiblePanel6.AutoSize = True
        Me.UcCollapsiblePanel6.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcCollapsiblePanel6.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel6.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel6.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel6.CalculateDPIOffSet = False
        Me.UcCollapsiblePanel6.CanCopyImage = True
        Me.UcCollapsiblePanel6.Controls.Add(Me.FlowLayoutPanel2)
        Me.UcCollapsiblePanel6.Curvature = 10
        Me.UcCollapsiblePanel6.CurveMode = CustomPanelControl.CornerCurveMode.ALL
        Me.UcCollapsiblePanel6.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel6.GradientMode = CustomPanelControl.LinearGradientMode.Horizontal
        Me.UcCollapsiblePanel6.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanel6.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel6.HeaderCol1 = "Unit"
        Me.UcCollapsiblePanel6.HeaderCol2 = "Base"
        Me.UcCollapsiblePanel6.HeaderCol3 = "Proposed"
        Me.UcCollapsiblePanel6.HeaderCol4 = "Difference"
        Me.UcCollapsiblePanel6.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanel6.HeaderHeight = 20
        Me.UcCollapsiblePanel6.HeaderIcon = CType(resources.GetObject("UcCollapsiblePanel6.HeaderIcon"), System.Drawing.Image)
        Me.UcCollapsiblePanel6.HeaderTitle = "Heat Recovery"
        Me.UcCollapsiblePanel6.IsCollapisble = True
        Me.UcCollapsiblePanel6.IsExpanded = True
        Me.UcCollapsiblePanel6.Location = New System.Drawing.Point(3, 309)
        Me.UcCollapsiblePanel6.MarginCol1 = 354
        Me.UcCollapsiblePanel6.MarginCol2 = 452
        Me.UcCollapsiblePanel6.MarginCol3 = 552
        Me.UcCollapsiblePanel6.MarginCol4 = 659
        Me.UcCollapsiblePanel6.MarginTitle = 24
        Me.UcCollapsiblePanel6.Name = "UcCollapsiblePanel6"
        Me.HelpProvider1.SetShowHelp(Me.UcCollapsiblePanel6, True)
        Me.UcCollapsiblePanel6.ShowHelp = True
        Me.UcCollapsiblePanel6.ShowMaximize = False
        Me.UcCollapsiblePanel6.Size = New System.Drawing.Size(757, 101)
        Me.UcCollapsiblePanel6.TabIndex = 4
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel2.Controls.Add(Me.LineHeatRecovery)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineRemainingEnergy)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineStreamName)
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(3, 26)
        Me.FlowLayoutPanel2.MaximumSize = New System.Drawing.Size(751, 0)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(751, 72)
        Me.FlowLayoutPanel2.TabIndex = 310
        '
        'LineHeatRecovery
        '
        Me.LineHeatRecovery.AutoSize = True
        Me.LineHeatRecovery.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineHeatRecovery.BaseLeftMargin = 421
        Me.LineHeatRecovery.IsCalculatingDPIOffSet = False
        Me.LineHeatRecovery.Location = New System.Drawing.Point(0, 0)
        Me.LineHeatRecovery.Margin = New System.Windows.Forms.Padding(0)
        Me.LineHeatRecovery.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineHeatRecovery.Name = "LineHeatRecovery"
        Me.LineHeatRecovery.Size = New System.Drawing.Size(751, 24)
        Me.LineHeatRecovery.SpaceBetweenTxtBox = 23
        Me.LineHeatRecovery.TabIndex = 0
        Me.LineHeatRecovery.TabStop = False
        Me.LineHeatRecovery.Topic = "Heat recovered"
        Me.LineHeatRecovery.TopicLeftMargin = 22
        Me.LineHeatRecovery.TxtBoxWidth = 88
        Me.LineHeatRecovery.UnitLeftMargin = 331
        Me.LineHeatRecovery.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineHeatRecovery.UnitWidth = 65
        '
        'LineRemainingEnergy
        '
        Me.LineRemainingEnergy.AutoSize = True
        Me.LineRemainingEnergy.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineRemainingEnergy.BaseLeftMargin = 421
        Me.LineRemainingEnergy.IsCalculatingDPIOffSet = False
        Me.LineRemainingEnergy.Location = New System.Drawing.Point(0, 24)
        Me.LineRemainingEnergy.Margin = New System.Windows.Forms.Padding(0)
        Me.LineRemainingEnergy.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineRemainingEnergy.Name = "LineRemainingEnergy"
        Me.LineRemainingEnergy.Size = New System.Drawing.Size(751, 24)
        Me.LineRemainingEnergy.SpaceBetweenTxtBox = 23
        Me.LineRemainingEnergy.TabIndex = 1
        Me.LineRemainingEnergy.TabStop = False
        Me.LineRemainingEnergy.Topic = "Remaining energy available (Flash steam)"
        Me.LineRemainingEnergy.TopicLeftMargin = 22
        Me.LineRemainingEnergy.TxtBoxWidth = 88
        Me.LineRemainingEnergy.UnitLeftMargin = 331
        Me.LineRemainingEnergy.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineRemainingEnergy.UnitWidth = 65
        '
        'LineStreamName
        '
        Me.LineStreamName.AutoSize = True
        Me.LineStreamName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineStreamName.BaseLeftMargin = 421
        Me.LineStreamName.IsCalculatingDPIOffSet = False
        Me.LineStreamName.Location = New System.Drawing.Point(0, 48)
        Me.LineStreamName.Margin = New System.Windows.Forms.Padding(0)
        Me.LineStreamName.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineStreamName.Name = "LineStreamName"
        Me.LineStreamName.Size = New System.Drawing.Size(751, 24)
        Me.LineStreamName.SpaceBetweenTxtBox = 23
        Me.LineStreamName.TabIndex = 2
        Me.LineStreamName.TabStop = False
        Me.LineStreamName.Topic = "Stream or deaerator name"
        Me.LineStreamName.TopicLeftMargin = 22
        Me.LineStreamName.TxtBoxWidth = 88
        Me.LineStreamName.UnitLeftMargin = 331
        Me.LineStreamName.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineStreamName.UnitWidth = 65
        '
        'UcEquipmentBar1
        '
        Me.UcEquipmentBar1.BackColor1 = System.Drawing.Color.Empty
        Me.UcEquipmentBar1.BackColor2 = System.Drawing.Color.Empty
        Me.UcEquipmentBar1.BlockCopyBaseToProposed = False
        Me.UcEquipmentBar1.BlockCopyProposedToBase = False
        Me.UcEquipmentBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UcEquipmentBar1.Location = New System.Drawing.Point(0, 0)
        Me.UcEquipmentBar1.Name = "UcEquipmentBar1"
        Me.UcEquipmentBar1.Size = New System.Drawing.Size(866, 31)
        Me.UcEquipmentBar1.TabIndex = 1
        '
        'frmFlashCondenser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(866, 458)
        Me.Controls.Add(Me.UcEquipmentBar1)
        Me.Controls.Add(Me.FlowLayoutPanel3)
        Me.DoubleBuffered = True
        Me.Name = "frmFlashCondenser"
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.UcCollapsiblePanel4.ResumeLayout(False)
        Me.PanelUseBaseCaseHeatExchanger.ResumeLayout(False)
        Me.PanelUseBaseCaseHeatExchanger.PerformLayout()
        CType(Me.cmdHelpUseBaseCase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFlashFlowRate.ResumeLayout(False)
        Me.PanelFlashFlowRate.PerformLayout()
        CType(Me.cmdHelpFlashFlowRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCalculationMethodBaseOn.ResumeLayout(False)
        Me.PanelCalculationMethodBaseOn.PerformLayout()
        CType(Me.cmdHelpCalculationMethodBasedOn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDeaeratorName.ResumeLayout(False)
        Me.PanelDeaeratorName.PerformLayout()
        CType(Me.cmdHelpDeaeratorName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelLiquidFlowRate.ResumeLayout(False)
        Me.PanelLiquidFlowRate.PerformLayout()
        CType(Me.cmdHelpLiquidFlowRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelLiquidTemperatureBeforeFlash.ResumeLayout(False)
        Me.PanelLiquidTemperatureBeforeFlash.PerformLayout()
        CType(Me.cmdHelpLiquidTempBeforeFlash, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFlashSteamHeatRecovery.ResumeLayout(False)
        Me.PanelFlashSteamHeatRecovery.PerformLayout()
        CType(Me.cmdHelpFlashSteamHeatRecovery, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelStreamName.ResumeLayout(False)
        Me.PanelStreamName.PerformLayout()
        CType(Me.cmdHelpStreamName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanel1.ResumeLayout(False)
        Me.UcCollapsiblePanel1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.UcCollapsiblePanel6.ResumeLayout(False)
        Me.UcCollapsiblePanel6.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
