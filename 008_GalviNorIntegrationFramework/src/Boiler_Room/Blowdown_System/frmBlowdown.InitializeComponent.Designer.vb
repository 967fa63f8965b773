Namespace Boiler_Room.Blowdown_System
Partial Class frmBlowdown
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBlowdown))
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.UcCollapsiblePanel2 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.PanelBoilerConnectedToThisBlowdown = New System.Windows.Forms.Panel()
        Me.cmdHelpBoilerAssociatedToBlowdown = New System.Windows.Forms.PictureBox()
        Me.ProposedBoilers = New GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckableEquipments()
        Me.BaseBoilers = New GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckableEquipments()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.UcCollapsiblePanel4 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.PanelPipeInsulated = New System.Windows.Forms.Panel()
        Me.cmdHelpPipeInsulated = New System.Windows.Forms.PictureBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.chkBaseInsulated = New System.Windows.Forms.CheckBox()
        Me.chkProposedInsulated = New System.Windows.Forms.CheckBox()
        Me.PanelFlowRate = New System.Windows.Forms.Panel()
        Me.cmdHelpFlowRate = New System.Windows.Forms.PictureBox()
        Me.UcCoolFlowrate = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXFlowrate = New System.Windows.Forms.Label()
        Me.txtbaseFlowRate = New System.Windows.Forms.TextBox()
        Me.txtProposedFlowRate = New System.Windows.Forms.TextBox()
        Me.PanelTemperatureBeforeHeatRecovery = New System.Windows.Forms.Panel()
        Me.cmdHelpTempBeforeHeatRecovery = New System.Windows.Forms.PictureBox()
        Me.UcCoolTemperatureBeforeHeatRecovery = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXTemperatureBeforeHeatRecovery = New System.Windows.Forms.Label()
        Me.txtBaseTemperatureBeforeHeatRecovery = New System.Windows.Forms.TextBox()
        Me.txtProposedTemperatureBeforeHeatRecovery = New System.Windows.Forms.TextBox()
        Me.PanelInitialTemperature = New System.Windows.Forms.Panel()
        Me.cmdHelpInitialTemp = New System.Windows.Forms.PictureBox()
        Me.UcCoolInitialTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXInitialTemperature = New System.Windows.Forms.Label()
        Me.txtBaseInitialTemperature = New System.Windows.Forms.TextBox()
        Me.txtProposedInitialTemperature = New System.Windows.Forms.TextBox()
        Me.UcCollapsiblePanel1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.PanelUseBaseCaseHeatExchangerFHR = New System.Windows.Forms.Panel()
        Me.cmdHelpUseBaseCaseFlashHeatRecovery = New System.Windows.Forms.PictureBox()
        Me.cmdFlashHxDefinition = New System.Windows.Forms.Button()
        Me.cbFlashDefineHxToBeReuse = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.PanelFlashStreamHeatRecovery = New System.Windows.Forms.Panel()
        Me.cmdHelpFlashStreamHeatRecovery = New System.Windows.Forms.PictureBox()
        Me.lblXBaseFlashUtilisation = New System.Windows.Forms.Label()
        Me.cboProposedFlashUtilisation = New System.Windows.Forms.ComboBox()
        Me.cboBaseFlashUtilisation = New System.Windows.Forms.ComboBox()
        Me.PanelStreamNameFlashStream = New System.Windows.Forms.Panel()
        Me.cmdHelpStreamNameFlashStream = New System.Windows.Forms.PictureBox()
        Me.UcProposedFlashStreamLink = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucStreamLink()
        Me.UcBaseFlashStreamLink = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucStreamLink()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PanelDeaeratorName = New System.Windows.Forms.Panel()
        Me.cboProposedDestination = New System.Windows.Forms.ComboBox()
        Me.cboBaseDestination = New System.Windows.Forms.ComboBox()
        Me.cmdHelpDeaeratorName = New System.Windows.Forms.PictureBox()
        Me.cmdProposedShowDeaerator = New System.Windows.Forms.Button()
        Me.picStream = New System.Windows.Forms.PictureBox()
        Me.cmdBaseShowDeaerator = New System.Windows.Forms.Button()
        Me.lblBaseFlashUsedBy = New System.Windows.Forms.Label()
        Me.UcCollapsiblePanel5 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.PanelUseBaseCaseHeatExchangerLHR = New System.Windows.Forms.Panel()
        Me.cmdHelpUseBaseCaseLiquidHeatRecovery = New System.Windows.Forms.PictureBox()
        Me.cmdLiquidHxDefinition = New System.Windows.Forms.Button()
        Me.cbLiquidDefineHxToBeReuse = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PanelEnergyRecoveryInLiquid = New System.Windows.Forms.Panel()
        Me.cmdHelpEnergyRecoveryInLiquid = New System.Windows.Forms.PictureBox()
        Me.chkProposedEnergyRecoveredInLiquid = New System.Windows.Forms.CheckBox()
        Me.chkBaseEnergyRecoveredInLiquid = New System.Windows.Forms.CheckBox()
        Me.lblxEnergyRecoveredInLiquid = New System.Windows.Forms.Label()
        Me.PanelStreamNameLiquid = New System.Windows.Forms.Panel()
        Me.cmdHelpStreamNameLiquid = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.UcProposedLiquidStreamLink = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucStreamLink()
        Me.UcBaseLiquidStreamLink = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucStreamLink()
        Me.UcCollapsiblePanel7 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.LineBlowdownFlowRate = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineEnergyAvailableInFlashSteam = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineEnergyAvailableInBlowdownWater = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.UcCollapsiblePanel6 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.LineFlashHeatRecovery = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineFlashRemainingEnergy = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineFlashStreamDeaeratorName = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineLiquidHeatRecovery = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineBlowdownFinalTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineLiquidRemainingenergy = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineLiquidStream = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineLMTD = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.UcEquipmentBar1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.UcCollapsiblePanel2.SuspendLayout()
        Me.PanelBoilerConnectedToThisBlowdown.SuspendLayout()
        CType(Me.cmdHelpBoilerAssociatedToBlowdown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanel4.SuspendLayout()
        Me.PanelPipeInsulated.SuspendLayout()
        CType(Me.cmdHelpPipeInsulated, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFlowRate.SuspendLayout()
        CType(Me.cmdHelpFlowRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelTemperatureBeforeHeatRecovery.SuspendLayout()
        CType(Me.cmdHelpTempBeforeHeatRecovery, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelInitialTemperature.SuspendLayout()
        CType(Me.cmdHelpInitialTemp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanel1.SuspendLayout()
        Me.PanelUseBaseCaseHeatExchangerFHR.SuspendLayout()
        CType(Me.cmdHelpUseBaseCaseFlashHeatRecovery, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFlashStreamHeatRecovery.SuspendLayout()
        CType(Me.cmdHelpFlashStreamHeatRecovery, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelStreamNameFlashStream.SuspendLayout()
        CType(Me.cmdHelpStreamNameFlashStream, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDeaeratorName.SuspendLayout()
        CType(Me.cmdHelpDeaeratorName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picStream, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanel5.SuspendLayout()
        Me.PanelUseBaseCaseHeatExchangerLHR.SuspendLayout()
        CType(Me.cmdHelpUseBaseCaseLiquidHeatRecovery, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEnergyRecoveryInLiquid.SuspendLayout()
        CType(Me.cmdHelpEnergyRecoveryInLiquid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelStreamNameLiquid.SuspendLayout()
        CType(Me.cmdHelpStreamNameLiquid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanel7.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.UcCollapsiblePanel6.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel2.Controls.Add(Me.UcCollapsiblePanel2)
        Me.FlowLayoutPanel2.Controls.Add(Me.UcCollapsiblePanel4)
        Me.FlowLayoutPanel2.Controls.Add(Me.UcCollapsiblePanel1)
        Me.FlowLayoutPanel2.Controls.Add(Me.UcCollapsiblePanel5)
        Me.FlowLayoutPanel2.Controls.Add(Me.UcCollapsiblePanel7)
        Me.FlowLayoutPanel2.Controls.Add(Me.UcCollapsiblePanel6)
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(1, 37)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(763, 805)
        Me.FlowLayoutPanel2.TabIndex = 0
        '
        'UcCollapsiblePanel2
        '
        Me.UcCollapsiblePanel2.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel2.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel2.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel2.CalculateDPIOffSet = False
        Me.UcCollapsiblePanel2.CanCopyImage = True
        Me.UcCollapsiblePanel2.Controls.Add(Me.PanelBoilerConnectedToThisBlowdown)
        Me.UcCollapsiblePanel2.Curvature = 10
        Me.UcCollapsiblePanel2.CurveMode = CustomPanelControl.CornerCurveMode.All
        Me.UcCollapsiblePanel2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel2.GradientMode = CustomPanelControl.LinearGradientMode.BackwardDiagonal
        Me.UcCollapsiblePanel2.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanel2.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel2.HeaderCol1 = ""
        Me.UcCollapsiblePanel2.HeaderCol2 = "Base Case"
        Me.UcCollapsiblePanel2.HeaderCol3 = "Proposed Case"
        Me.UcCollapsiblePanel2.HeaderCol4 = ""
        Me.UcCollapsiblePanel2.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanel2.HeaderHeight = 20
        Me.UcCollapsiblePanel2.HeaderIcon = CType(resources.GetObject("UcCollapsiblePanel2.HeaderIcon"), System.Drawing.Image)
        Me.UcCollapsiblePanel2.HeaderTitle = "Connection"
        Me.UcCollapsiblePanel2.IsCollapisble = True
        Me.UcCollapsiblePanel2.IsExpanded = True
        Me.UcCollapsiblePanel2.Location = New System.Drawing.Point(3, 3)
        Me.UcCollapsiblePanel2.MarginCol1 = 343
        Me.UcCollapsiblePanel2.MarginCol2 = 472
        Me.UcCollapsiblePanel2.MarginCol3 = 621
        Me.UcCollapsiblePanel2.MarginCol4 = 700
        Me.UcCollapsiblePanel2.MarginTitle = 24
        Me.UcCollapsiblePanel2.Name = "UcCollapsiblePanel2"
        Me.UcCollapsiblePanel2.ShowHelp = False
        Me.UcCollapsiblePanel2.ShowMaximize = False
        Me.UcCollapsiblePanel2.Size = New System.Drawing.Size(756, 108)
        Me.UcCollapsiblePanel2.TabIndex = 0
        '
        'PanelBoilerConnectedToThisBlowdown
        '
        Me.PanelBoilerConnectedToThisBlowdown.Controls.Add(Me.cmdHelpBoilerAssociatedToBlowdown)
        Me.PanelBoilerConnectedToThisBlowdown.Controls.Add(Me.ProposedBoilers)
        Me.PanelBoilerConnectedToThisBlowdown.Controls.Add(Me.BaseBoilers)
        Me.PanelBoilerConnectedToThisBlowdown.Controls.Add(Me.Label15)
        Me.PanelBoilerConnectedToThisBlowdown.Location = New System.Drawing.Point(2, 20)
        Me.PanelBoilerConnectedToThisBlowdown.Name = "PanelBoilerConnectedToThisBlowdown"
        Me.PanelBoilerConnectedToThisBlowdown.Size = New System.Drawing.Size(751, 84)
        Me.PanelBoilerConnectedToThisBlowdown.TabIndex = 0
        '
        'cmdHelpBoilerAssociatedToBlowdown
        '
        Me.cmdHelpBoilerAssociatedToBlowdown.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpBoilerAssociatedToBlowdown.Image = CType(resources.GetObject("cmdHelpBoilerAssociatedToBlowdown.Image"), System.Drawing.Image)
        Me.cmdHelpBoilerAssociatedToBlowdown.Location = New System.Drawing.Point(736, 38)
        Me.cmdHelpBoilerAssociatedToBlowdown.Name = "cmdHelpBoilerAssociatedToBlowdown"
        Me.cmdHelpBoilerAssociatedToBlowdown.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpBoilerAssociatedToBlowdown.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpBoilerAssociatedToBlowdown.TabIndex = 821
        Me.cmdHelpBoilerAssociatedToBlowdown.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpBoilerAssociatedToBlowdown, "Help")
        '
        'ProposedBoilers
        '
        Me.ProposedBoilers.AllItems = CType(resources.GetObject("ProposedBoilers.AllItems"), System.Collections.Generic.List(Of String))
        Me.ProposedBoilers.AutoScroll = True
        Me.ProposedBoilers.BackColor = System.Drawing.SystemColors.Control
        Me.ProposedBoilers.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ProposedBoilers.CheckedItems = CType(resources.GetObject("ProposedBoilers.CheckedItems"), System.Collections.Generic.List(Of String))
        Me.ProposedBoilers.DisabledItems = CType(resources.GetObject("ProposedBoilers.DisabledItems"), System.Collections.Generic.List(Of String))
        Me.ProposedBoilers.Location = New System.Drawing.Point(579, 3)
        Me.ProposedBoilers.Margin = New System.Windows.Forms.Padding(0)
        Me.ProposedBoilers.Name = "ProposedBoilers"
        Me.ProposedBoilers.Size = New System.Drawing.Size(152, 78)
        Me.ProposedBoilers.TabIndex = 1
        '
        'BaseBoilers
        '
        Me.BaseBoilers.AllItems = CType(resources.GetObject("BaseBoilers.AllItems"), System.Collections.Generic.List(Of String))
        Me.BaseBoilers.AutoScroll = True
        Me.BaseBoilers.BackColor = System.Drawing.SystemColors.Control
        Me.BaseBoilers.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.BaseBoilers.CheckedItems = CType(resources.GetObject("BaseBoilers.CheckedItems"), System.Collections.Generic.List(Of String))
        Me.BaseBoilers.DisabledItems = CType(resources.GetObject("BaseBoilers.DisabledItems"), System.Collections.Generic.List(Of String))
        Me.BaseBoilers.Location = New System.Drawing.Point(421, 3)
        Me.BaseBoilers.Margin = New System.Windows.Forms.Padding(0)
        Me.BaseBoilers.Name = "BaseBoilers"
        Me.BaseBoilers.Size = New System.Drawing.Size(152, 78)
        Me.BaseBoilers.TabIndex = 0
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(23, 23)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(183, 13)
        Me.Label15.TabIndex = 820
        Me.Label15.Text = "Boiler(s) connected to this blowdown"
        '
        'UcCollapsiblePanel4
        '
        Me.UcCollapsiblePanel4.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel4.CalculateDPIOffSet = False
        Me.UcCollapsiblePanel4.CanCopyImage = True
        Me.UcCollapsiblePanel4.Controls.Add(Me.PanelPipeInsulated)
        Me.UcCollapsiblePanel4.Controls.Add(Me.PanelFlowRate)
        Me.UcCollapsiblePanel4.Controls.Add(Me.PanelTemperatureBeforeHeatRecovery)
        Me.UcCollapsiblePanel4.Controls.Add(Me.PanelInitialTemperature)
        Me.UcCollapsiblePanel4.Curvature = 10
        Me.UcCollapsiblePanel4.CurveMode = CustomPanelControl.CornerCurveMode.All
        Me.UcCollapsiblePanel4.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel4.GradientMode = CustomPanelControl.LinearGradientMode.BackwardDiagonal
        Me.UcCollapsiblePanel4.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanel4.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.HeaderCol1 = "Unit"
        Me.UcCollapsiblePanel4.HeaderCol2 = "Base Case"
        Me.UcCollapsiblePanel4.HeaderCol3 = "Proposed Case"
        Me.UcCollapsiblePanel4.HeaderCol4 = ""
        Me.UcCollapsiblePanel4.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanel4.HeaderHeight = 20
        Me.UcCollapsiblePanel4.HeaderIcon = CType(resources.GetObject("UcCollapsiblePanel4.HeaderIcon"), System.Drawing.Image)
        Me.UcCollapsiblePanel4.HeaderTitle = "Blowdown Recovery Information"
        Me.UcCollapsiblePanel4.IsCollapisble = True
        Me.UcCollapsiblePanel4.IsExpanded = True
        Me.UcCollapsiblePanel4.Location = New System.Drawing.Point(3, 117)
        Me.UcCollapsiblePanel4.MarginCol1 = 343
        Me.UcCollapsiblePanel4.MarginCol2 = 472
        Me.UcCollapsiblePanel4.MarginCol3 = 621
        Me.UcCollapsiblePanel4.MarginCol4 = 700
        Me.UcCollapsiblePanel4.MarginTitle = 24
        Me.UcCollapsiblePanel4.Name = "UcCollapsiblePanel4"
        Me.UcCollapsiblePanel4.ShowHelp = False
        Me.UcCollapsiblePanel4.ShowMaximize = False
        Me.UcCollapsiblePanel4.Size = New System.Drawing.Size(756, 124)
        Me.UcCollapsiblePanel4.TabIndex = 1
        '
        'PanelPipeInsulated
        '
        Me.PanelPipeInsulated.Controls.Add(Me.cmdHelpPipeInsulated)
        Me.PanelPipeInsulated.Controls.Add(Me.Label36)
        Me.PanelPipeInsulated.Controls.Add(Me.chkBaseInsulated)
        Me.PanelPipeInsulated.Controls.Add(Me.chkProposedInsulated)
        Me.PanelPipeInsulated.Location = New System.Drawing.Point(2, 28)
        Me.PanelPipeInsulated.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelPipeInsulated.Name = "PanelPipeInsulated"
        Me.PanelPipeInsulated.Size = New System.Drawing.Size(751, 20)
        Me.PanelPipeInsulated.TabIndex = 0
        '
        'cmdHelpPipeInsulated
        '
        Me.cmdHelpPipeInsulated.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpPipeInsulated.Image = CType(resources.GetObject("cmdHelpPipeInsulated.Image"), System.Drawing.Image)
        Me.cmdHelpPipeInsulated.Location = New System.Drawing.Point(736, 3)
        Me.cmdHelpPipeInsulated.Name = "cmdHelpPipeInsulated"
        Me.cmdHelpPipeInsulated.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpPipeInsulated.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpPipeInsulated.TabIndex = 822
        Me.cmdHelpPipeInsulated.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpPipeInsulated, "Help")
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Location = New System.Drawing.Point(23, 3)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(73, 13)
        Me.Label36.TabIndex = 15
        Me.Label36.Text = "Pipe insulated"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkBaseInsulated
        '
        Me.chkBaseInsulated.AutoSize = True
        Me.chkBaseInsulated.Location = New System.Drawing.Point(491, 3)
        Me.chkBaseInsulated.Name = "chkBaseInsulated"
        Me.chkBaseInsulated.Size = New System.Drawing.Size(15, 14)
        Me.chkBaseInsulated.TabIndex = 0
        Me.chkBaseInsulated.UseVisualStyleBackColor = True
        '
        'chkProposedInsulated
        '
        Me.chkProposedInsulated.AutoSize = True
        Me.chkProposedInsulated.Location = New System.Drawing.Point(645, 3)
        Me.chkProposedInsulated.Name = "chkProposedInsulated"
        Me.chkProposedInsulated.Size = New System.Drawing.Size(15, 14)
        Me.chkProposedInsulated.TabIndex = 1
        Me.chkProposedInsulated.UseVisualStyleBackColor = True
        '
        'PanelFlowRate
        '
        Me.PanelFlowRate.Controls.Add(Me.cmdHelpFlowRate)
        Me.PanelFlowRate.Controls.Add(Me.UcCoolFlowrate)
        Me.PanelFlowRate.Controls.Add(Me.lblXFlowrate)
        Me.PanelFlowRate.Controls.Add(Me.txtbaseFlowRate)
        Me.PanelFlowRate.Controls.Add(Me.txtProposedFlowRate)
        Me.PanelFlowRate.Location = New System.Drawing.Point(2, 99)
        Me.PanelFlowRate.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelFlowRate.Name = "PanelFlowRate"
        Me.PanelFlowRate.Size = New System.Drawing.Size(751, 20)
        Me.PanelFlowRate.TabIndex = 3
        '
        'cmdHelpFlowRate
        '
        Me.cmdHelpFlowRate.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpFlowRate.Image = CType(resources.GetObject("cmdHelpFlowRate.Image"), System.Drawing.Image)
        Me.cmdHelpFlowRate.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpFlowRate.Name = "cmdHelpFlowRate"
        Me.cmdHelpFlowRate.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpFlowRate.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpFlowRate.TabIndex = 823
        Me.cmdHelpFlowRate.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpFlowRate, "Help")
        '
        'UcCoolFlowrate
        '
        Me.UcCoolFlowrate.ColorTheme = GalviNor.Util.Form.ColorThemeType.Style_2007
        Me.UcCoolFlowrate.ConserveDefaultValue = False
        Me.UcCoolFlowrate.DefaultValue = "kg/min"
        Me.UcCoolFlowrate.IgnoreComboBox = False
        Me.UcCoolFlowrate.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolFlowrate.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolFlowrate.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolFlowrate.Name = "UcCoolFlowrate"
        Me.UcCoolFlowrate.ReadOnly = False
        Me.UcCoolFlowrate.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolFlowrate.TabIndex = 0
        Me.UcCoolFlowrate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXFlowrate
        '
        Me.lblXFlowrate.AutoSize = True
        Me.lblXFlowrate.Location = New System.Drawing.Point(23, 3)
        Me.lblXFlowrate.Name = "lblXFlowrate"
        Me.lblXFlowrate.Size = New System.Drawing.Size(52, 13)
        Me.lblXFlowrate.TabIndex = 56
        Me.lblXFlowrate.Text = "Flow rate"
        '
        'txtbaseFlowRate
        '
        Me.txtbaseFlowRate.BackColor = System.Drawing.SystemColors.Control
        Me.txtbaseFlowRate.Location = New System.Drawing.Point(421, 0)
        Me.txtbaseFlowRate.Name = "txtbaseFlowRate"
        Me.txtbaseFlowRate.ReadOnly = True
        Me.txtbaseFlowRate.Size = New System.Drawing.Size(152, 20)
        Me.txtbaseFlowRate.TabIndex = 1
        Me.txtbaseFlowRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedFlowRate
        '
        Me.txtProposedFlowRate.BackColor = System.Drawing.SystemColors.Control
        Me.txtProposedFlowRate.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedFlowRate.Name = "txtProposedFlowRate"
        Me.txtProposedFlowRate.ReadOnly = True
        Me.txtProposedFlowRate.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedFlowRate.TabIndex = 2
        Me.txtProposedFlowRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelTemperatureBeforeHeatRecovery
        '
        Me.PanelTemperatureBeforeHeatRecovery.Controls.Add(Me.cmdHelpTempBeforeHeatRecovery)
        Me.PanelTemperatureBeforeHeatRecovery.Controls.Add(Me.UcCoolTemperatureBeforeHeatRecovery)
        Me.PanelTemperatureBeforeHeatRecovery.Controls.Add(Me.lblXTemperatureBeforeHeatRecovery)
        Me.PanelTemperatureBeforeHeatRecovery.Controls.Add(Me.txtBaseTemperatureBeforeHeatRecovery)
        Me.PanelTemperatureBeforeHeatRecovery.Controls.Add(Me.txtProposedTemperatureBeforeHeatRecovery)
        Me.PanelTemperatureBeforeHeatRecovery.Location = New System.Drawing.Point(2, 76)
        Me.PanelTemperatureBeforeHeatRecovery.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelTemperatureBeforeHeatRecovery.Name = "PanelTemperatureBeforeHeatRecovery"
        Me.PanelTemperatureBeforeHeatRecovery.Size = New System.Drawing.Size(751, 20)
        Me.PanelTemperatureBeforeHeatRecovery.TabIndex = 2
        '
        'cmdHelpTempBeforeHeatRecovery
        '
        Me.cmdHelpTempBeforeHeatRecovery.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpTempBeforeHeatRecovery.Image = CType(resources.GetObject("cmdHelpTempBeforeHeatRecovery.Image"), System.Drawing.Image)
        Me.cmdHelpTempBeforeHeatRecovery.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpTempBeforeHeatRecovery.Name = "cmdHelpTempBeforeHeatRecovery"
        Me.cmdHelpTempBeforeHeatRecovery.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpTempBeforeHeatRecovery.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpTempBeforeHeatRecovery.TabIndex = 823
        Me.cmdHelpTempBeforeHeatRecovery.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpTempBeforeHeatRecovery, "Help")
        '
        'UcCoolTemperatureBeforeHeatRecovery
        '
        Me.UcCoolTemperatureBeforeHeatRecovery.ColorTheme = GalviNor.Util.Form.ColorThemeType.Style_2007
        Me.UcCoolTemperatureBeforeHeatRecovery.ConserveDefaultValue = False
        Me.UcCoolTemperatureBeforeHeatRecovery.DefaultValue = "°C"
        Me.UcCoolTemperatureBeforeHeatRecovery.IgnoreComboBox = False
        Me.UcCoolTemperatureBeforeHeatRecovery.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolTemperatureBeforeHeatRecovery.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolTemperatureBeforeHeatRecovery.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolTemperatureBeforeHeatRecovery.Name = "UcCoolTemperatureBeforeHeatRecovery"
        Me.UcCoolTemperatureBeforeHeatRecovery.ReadOnly = False
        Me.UcCoolTemperatureBeforeHeatRecovery.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolTemperatureBeforeHeatRecovery.TabIndex = 0
        Me.UcCoolTemperatureBeforeHeatRecovery.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXTemperatureBeforeHeatRecovery
        '
        Me.lblXTemperatureBeforeHeatRecovery.AutoSize = True
        Me.lblXTemperatureBeforeHeatRecovery.Location = New System.Drawing.Point(23, 3)
        Me.lblXTemperatureBeforeHeatRecovery.Name = "lblXTemperatureBeforeHeatRecovery"
        Me.lblXTemperatureBeforeHeatRecovery.Size = New System.Drawing.Size(175, 13)
        Me.lblXTemperatureBeforeHeatRecovery.TabIndex = 42
        Me.lblXTemperatureBeforeHeatRecovery.Text = "Temperature before heat recovery"
        '
        'txtBaseTemperatureBeforeHeatRecovery
        '
        Me.txtBaseTemperatureBeforeHeatRecovery.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseTemperatureBeforeHeatRecovery.Name = "txtBaseTemperatureBeforeHeatRecovery"
        Me.txtBaseTemperatureBeforeHeatRecovery.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseTemperatureBeforeHeatRecovery.TabIndex = 1
        Me.txtBaseTemperatureBeforeHeatRecovery.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedTemperatureBeforeHeatRecovery
        '
        Me.txtProposedTemperatureBeforeHeatRecovery.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedTemperatureBeforeHeatRecovery.Name = "txtProposedTemperatureBeforeHeatRecovery"
        Me.txtProposedTemperatureBeforeHeatRecovery.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedTemperatureBeforeHeatRecovery.TabIndex = 2
        Me.txtProposedTemperatureBeforeHeatRecovery.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelInitialTemperature
        '
        Me.PanelInitialTemperature.Controls.Add(Me.cmdHelpInitialTemp)
        Me.PanelInitialTemperature.Controls.Add(Me.UcCoolInitialTemperature)
        Me.PanelInitialTemperature.Controls.Add(Me.lblXInitialTemperature)
        Me.PanelInitialTemperature.Controls.Add(Me.txtBaseInitialTemperature)
        Me.PanelInitialTemperature.Controls.Add(Me.txtProposedInitialTemperature)
        Me.PanelInitialTemperature.Location = New System.Drawing.Point(2, 53)
        Me.PanelInitialTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelInitialTemperature.Name = "PanelInitialTemperature"
        Me.PanelInitialTemperature.Size = New System.Drawing.Size(751, 20)
        Me.PanelInitialTemperature.TabIndex = 1
        '
        'cmdHelpInitialTemp
        '
        Me.cmdHelpInitialTemp.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpInitialTemp.Image = CType(resources.GetObject("cmdHelpInitialTemp.Image"), System.Drawing.Image)
        Me.cmdHelpInitialTemp.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpInitialTemp.Name = "cmdHelpInitialTemp"
        Me.cmdHelpInitialTemp.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpInitialTemp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpInitialTemp.TabIndex = 823
        Me.cmdHelpInitialTemp.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpInitialTemp, "Help")
        '
        'UcCoolInitialTemperature
        '
        Me.UcCoolInitialTemperature.ColorTheme = GalviNor.Util.Form.ColorThemeType.Style_2007
        Me.UcCoolInitialTemperature.ConserveDefaultValue = False
        Me.UcCoolInitialTemperature.DefaultValue = "°C"
        Me.UcCoolInitialTemperature.IgnoreComboBox = False
        Me.UcCoolInitialTemperature.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolInitialTemperature.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolInitialTemperature.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolInitialTemperature.Name = "UcCoolInitialTemperature"
        Me.UcCoolInitialTemperature.ReadOnly = False
        Me.UcCoolInitialTemperature.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolInitialTemperature.TabIndex = 0
        Me.UcCoolInitialTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXInitialTemperature
        '
        Me.lblXInitialTemperature.AutoSize = True
        Me.lblXInitialTemperature.Location = New System.Drawing.Point(23, 3)
        Me.lblXInitialTemperature.Name = "lblXInitialTemperature"
        Me.lblXInitialTemperature.Size = New System.Drawing.Size(96, 13)
        Me.lblXInitialTemperature.TabIndex = 59
        Me.lblXInitialTemperature.Text = "Initial temperature"
        '
        'txtBaseInitialTemperature
        '
        Me.txtBaseInitialTemperature.BackColor = System.Drawing.SystemColors.Control
        Me.txtBaseInitialTemperature.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseInitialTemperature.Name = "txtBaseInitialTemperature"
        Me.txtBaseInitialTemperature.ReadOnly = True
        Me.txtBaseInitialTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseInitialTemperature.TabIndex = 1
        Me.txtBaseInitialTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedInitialTemperature
        '
        Me.txtProposedInitialTemperature.BackColor = System.Drawing.SystemColors.Control
        Me.txtProposedInitialTemperature.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedInitialTemperature.Name = "txtProposedInitialTemperature"
        Me.txtProposedInitialTemperature.ReadOnly = True
        Me.txtProposedInitialTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedInitialTemperature.TabIndex = 2
        Me.txtProposedInitialTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UcCollapsiblePanel1
        '
        Me.UcCollapsiblePanel1.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel1.CalculateDPIOffSet = False
        Me.UcCollapsiblePanel1.CanCopyImage = True
        Me.UcCollapsiblePanel1.Controls.Add(Me.PanelUseBaseCaseHeatExchangerFHR)
        Me.UcCollapsiblePanel1.Controls.Add(Me.PanelFlashStreamHeatRecovery)
        Me.UcCollapsiblePanel1.Controls.Add(Me.PanelStreamNameFlashStream)
        Me.UcCollapsiblePanel1.Controls.Add(Me.PanelDeaeratorName)
        Me.UcCollapsiblePanel1.Curvature = 10
        Me.UcCollapsiblePanel1.CurveMode = CustomPanelControl.CornerCurveMode.All
        Me.UcCollapsiblePanel1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel1.GradientMode = CustomPanelControl.LinearGradientMode.BackwardDiagonal
        Me.UcCollapsiblePanel1.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanel1.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.HeaderCol1 = "Unit"
        Me.UcCollapsiblePanel1.HeaderCol2 = "Base Case"
        Me.UcCollapsiblePanel1.HeaderCol3 = "Proposed Case"
        Me.UcCollapsiblePanel1.HeaderCol4 = ""
        Me.UcCollapsiblePanel1.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanel1.HeaderHeight = 20
        Me.UcCollapsiblePanel1.HeaderIcon = CType(resources.GetObject("UcCollapsiblePanel1.HeaderIcon"), System.Drawing.Image)
        Me.UcCollapsiblePanel1.HeaderTitle = "Flash Heat Recovery"
        Me.UcCollapsiblePanel1.IsCollapisble = True
        Me.UcCollapsiblePanel1.IsExpanded = True
        Me.UcCollapsiblePanel1.Location = New System.Drawing.Point(3, 247)
        Me.UcCollapsiblePanel1.MarginCol1 = 343
        Me.UcCollapsiblePanel1.MarginCol2 = 472
        Me.UcCollapsiblePanel1.MarginCol3 = 621
        Me.UcCollapsiblePanel1.MarginCol4 = 700
        Me.UcCollapsiblePanel1.MarginTitle = 24
        Me.UcCollapsiblePanel1.Name = "UcCollapsiblePanel1"
        Me.UcCollapsiblePanel1.ShowHelp = False
        Me.UcCollapsiblePanel1.ShowMaximize = False
        Me.UcCollapsiblePanel1.Size = New System.Drawing.Size(756, 120)
        Me.UcCollapsiblePanel1.TabIndex = 2
        '
        'PanelUseBaseCaseHeatExchangerFHR
        '
        Me.PanelUseBaseCaseHeatExchangerFHR.Controls.Add(Me.cmdHelpUseBaseCaseFlashHeatRecovery)
        Me.PanelUseBaseCaseHeatExchangerFHR.Controls.Add(Me.cmdFlashHxDefinition)
        Me.PanelUseBaseCaseHeatExchangerFHR.Controls.Add(Me.cbFlashDefineHxToBeReuse)
        Me.PanelUseBaseCaseHeatExchangerFHR.Controls.Add(Me.Label6)
        Me.PanelUseBaseCaseHeatExchangerFHR.Location = New System.Drawing.Point(2, 94)
        Me.PanelUseBaseCaseHeatExchangerFHR.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelUseBaseCaseHeatExchangerFHR.Name = "PanelUseBaseCaseHeatExchangerFHR"
        Me.PanelUseBaseCaseHeatExchangerFHR.Size = New System.Drawing.Size(751, 21)
        Me.PanelUseBaseCaseHeatExchangerFHR.TabIndex = 3
        Me.PanelUseBaseCaseHeatExchangerFHR.Visible = False
        '
        'cmdHelpUseBaseCaseFlashHeatRecovery
        '
        Me.cmdHelpUseBaseCaseFlashHeatRecovery.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpUseBaseCaseFlashHeatRecovery.Image = CType(resources.GetObject("cmdHelpUseBaseCaseFlashHeatRecovery.Image"), System.Drawing.Image)
        Me.cmdHelpUseBaseCaseFlashHeatRecovery.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpUseBaseCaseFlashHeatRecovery.Name = "cmdHelpUseBaseCaseFlashHeatRecovery"
        Me.cmdHelpUseBaseCaseFlashHeatRecovery.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpUseBaseCaseFlashHeatRecovery.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpUseBaseCaseFlashHeatRecovery.TabIndex = 824
        Me.cmdHelpUseBaseCaseFlashHeatRecovery.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpUseBaseCaseFlashHeatRecovery, "Help")
        '
        'cmdFlashHxDefinition
        '
        Me.cmdFlashHxDefinition.Location = New System.Drawing.Point(600, 0)
        Me.cmdFlashHxDefinition.Name = "cmdFlashHxDefinition"
        Me.cmdFlashHxDefinition.Size = New System.Drawing.Size(131, 22)
        Me.cmdFlashHxDefinition.TabIndex = 1
        Me.cmdFlashHxDefinition.Text = "Hx definition"
        Me.cmdFlashHxDefinition.UseVisualStyleBackColor = True
        '
        'cbFlashDefineHxToBeReuse
        '
        Me.cbFlashDefineHxToBeReuse.AutoSize = True
        Me.cbFlashDefineHxToBeReuse.Location = New System.Drawing.Point(579, 4)
        Me.cbFlashDefineHxToBeReuse.Name = "cbFlashDefineHxToBeReuse"
        Me.cbFlashDefineHxToBeReuse.Size = New System.Drawing.Size(15, 14)
        Me.cbFlashDefineHxToBeReuse.TabIndex = 0
        Me.cbFlashDefineHxToBeReuse.Tag = "proposed"
        Me.cbFlashDefineHxToBeReuse.UseVisualStyleBackColor = True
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
        'PanelFlashStreamHeatRecovery
        '
        Me.PanelFlashStreamHeatRecovery.Controls.Add(Me.cmdHelpFlashStreamHeatRecovery)
        Me.PanelFlashStreamHeatRecovery.Controls.Add(Me.lblXBaseFlashUtilisation)
        Me.PanelFlashStreamHeatRecovery.Controls.Add(Me.cboProposedFlashUtilisation)
        Me.PanelFlashStreamHeatRecovery.Controls.Add(Me.cboBaseFlashUtilisation)
        Me.PanelFlashStreamHeatRecovery.Location = New System.Drawing.Point(2, 22)
        Me.PanelFlashStreamHeatRecovery.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelFlashStreamHeatRecovery.Name = "PanelFlashStreamHeatRecovery"
        Me.PanelFlashStreamHeatRecovery.Size = New System.Drawing.Size(751, 21)
        Me.PanelFlashStreamHeatRecovery.TabIndex = 0
        '
        'cmdHelpFlashStreamHeatRecovery
        '
        Me.cmdHelpFlashStreamHeatRecovery.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpFlashStreamHeatRecovery.Image = CType(resources.GetObject("cmdHelpFlashStreamHeatRecovery.Image"), System.Drawing.Image)
        Me.cmdHelpFlashStreamHeatRecovery.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpFlashStreamHeatRecovery.Name = "cmdHelpFlashStreamHeatRecovery"
        Me.cmdHelpFlashStreamHeatRecovery.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpFlashStreamHeatRecovery.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpFlashStreamHeatRecovery.TabIndex = 823
        Me.cmdHelpFlashStreamHeatRecovery.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpFlashStreamHeatRecovery, "Help")
        '
        'lblXBaseFlashUtilisation
        '
        Me.lblXBaseFlashUtilisation.AutoSize = True
        Me.lblXBaseFlashUtilisation.Location = New System.Drawing.Point(23, 3)
        Me.lblXBaseFlashUtilisation.Name = "lblXBaseFlashUtilisation"
        Me.lblXBaseFlashUtilisation.Size = New System.Drawing.Size(135, 13)
        Me.lblXBaseFlashUtilisation.TabIndex = 47
        Me.lblXBaseFlashUtilisation.Text = "Flash steam heat recovery"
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
        'cboBaseFlashUtilisation
        '
        Me.cboBaseFlashUtilisation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseFlashUtilisation.FormattingEnabled = True
        Me.cboBaseFlashUtilisation.Location = New System.Drawing.Point(421, 0)
        Me.cboBaseFlashUtilisation.Name = "cboBaseFlashUtilisation"
        Me.cboBaseFlashUtilisation.Size = New System.Drawing.Size(152, 21)
        Me.cboBaseFlashUtilisation.TabIndex = 0
        '
        'PanelStreamNameFlashStream
        '
        Me.PanelStreamNameFlashStream.Controls.Add(Me.cmdHelpStreamNameFlashStream)
        Me.PanelStreamNameFlashStream.Controls.Add(Me.UcProposedFlashStreamLink)
        Me.PanelStreamNameFlashStream.Controls.Add(Me.UcBaseFlashStreamLink)
        Me.PanelStreamNameFlashStream.Controls.Add(Me.PictureBox2)
        Me.PanelStreamNameFlashStream.Controls.Add(Me.Label1)
        Me.PanelStreamNameFlashStream.Location = New System.Drawing.Point(2, 70)
        Me.PanelStreamNameFlashStream.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelStreamNameFlashStream.Name = "PanelStreamNameFlashStream"
        Me.PanelStreamNameFlashStream.Size = New System.Drawing.Size(751, 21)
        Me.PanelStreamNameFlashStream.TabIndex = 2
        '
        'cmdHelpStreamNameFlashStream
        '
        Me.cmdHelpStreamNameFlashStream.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpStreamNameFlashStream.Image = CType(resources.GetObject("cmdHelpStreamNameFlashStream.Image"), System.Drawing.Image)
        Me.cmdHelpStreamNameFlashStream.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpStreamNameFlashStream.Name = "cmdHelpStreamNameFlashStream"
        Me.cmdHelpStreamNameFlashStream.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpStreamNameFlashStream.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpStreamNameFlashStream.TabIndex = 824
        Me.cmdHelpStreamNameFlashStream.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpStreamNameFlashStream, "Help")
        '
        'UcProposedFlashStreamLink
        '
        Me.UcProposedFlashStreamLink.AutoSize = True
        Me.UcProposedFlashStreamLink.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcProposedFlashStreamLink.ComboboxLeftMargin = 0
        Me.UcProposedFlashStreamLink.ComboboxWidth = 129
        Me.UcProposedFlashStreamLink.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcProposedFlashStreamLink.IconeLeftMargin = 3
        Me.UcProposedFlashStreamLink.IconeShowLeftMargin = 131
        Me.UcProposedFlashStreamLink.IsIconVisible = False
        Me.UcProposedFlashStreamLink.IsLabelVisible = False
        Me.UcProposedFlashStreamLink.Location = New System.Drawing.Point(579, 0)
        Me.UcProposedFlashStreamLink.Margin = New System.Windows.Forms.Padding(0)
        Me.UcProposedFlashStreamLink.Name = "UcProposedFlashStreamLink"
        Me.UcProposedFlashStreamLink.Size = New System.Drawing.Size(147, 21)
        Me.UcProposedFlashStreamLink.StreamLabel = "Flash stream name"
        Me.UcProposedFlashStreamLink.StreamLabelLeftMargin = 22
        Me.UcProposedFlashStreamLink.StreamName = ""
        Me.UcProposedFlashStreamLink.StreamsList = CType(resources.GetObject("UcProposedFlashStreamLink.StreamsList"), System.Collections.Generic.IEnumerable(Of String))
        Me.UcProposedFlashStreamLink.TabIndex = 1
        '
        'UcBaseFlashStreamLink
        '
        Me.UcBaseFlashStreamLink.AutoSize = True
        Me.UcBaseFlashStreamLink.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcBaseFlashStreamLink.ComboboxLeftMargin = 0
        Me.UcBaseFlashStreamLink.ComboboxWidth = 129
        Me.UcBaseFlashStreamLink.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcBaseFlashStreamLink.IconeLeftMargin = 3
        Me.UcBaseFlashStreamLink.IconeShowLeftMargin = 131
        Me.UcBaseFlashStreamLink.IsIconVisible = False
        Me.UcBaseFlashStreamLink.IsLabelVisible = False
        Me.UcBaseFlashStreamLink.Location = New System.Drawing.Point(421, 0)
        Me.UcBaseFlashStreamLink.Name = "UcBaseFlashStreamLink"
        Me.UcBaseFlashStreamLink.Size = New System.Drawing.Size(147, 21)
        Me.UcBaseFlashStreamLink.StreamLabel = ""
        Me.UcBaseFlashStreamLink.StreamLabelLeftMargin = 22
        Me.UcBaseFlashStreamLink.StreamName = ""
        Me.UcBaseFlashStreamLink.StreamsList = CType(resources.GetObject("UcBaseFlashStreamLink.StreamsList"), System.Collections.Generic.IEnumerable(Of String))
        Me.UcBaseFlashStreamLink.TabIndex = 0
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
        Me.Label1.Size = New System.Drawing.Size(138, 13)
        Me.Label1.TabIndex = 54
        Me.Label1.Text = "Stream name (Flash steam)"
        '
        'PanelDeaeratorName
        '
        Me.PanelDeaeratorName.Controls.Add(Me.cboProposedDestination)
        Me.PanelDeaeratorName.Controls.Add(Me.cboBaseDestination)
        Me.PanelDeaeratorName.Controls.Add(Me.cmdHelpDeaeratorName)
        Me.PanelDeaeratorName.Controls.Add(Me.cmdProposedShowDeaerator)
        Me.PanelDeaeratorName.Controls.Add(Me.picStream)
        Me.PanelDeaeratorName.Controls.Add(Me.cmdBaseShowDeaerator)
        Me.PanelDeaeratorName.Controls.Add(Me.lblBaseFlashUsedBy)
        Me.PanelDeaeratorName.Location = New System.Drawing.Point(2, 46)
        Me.PanelDeaeratorName.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelDeaeratorName.Name = "PanelDeaeratorName"
        Me.PanelDeaeratorName.Size = New System.Drawing.Size(751, 21)
        Me.PanelDeaeratorName.TabIndex = 1
        '
        'cboProposedDestination
        '
        Me.cboProposedDestination.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProposedDestination.FormattingEnabled = True
        Me.cboProposedDestination.Location = New System.Drawing.Point(579, 0)
        Me.cboProposedDestination.Name = "cboProposedDestination"
        Me.cboProposedDestination.Size = New System.Drawing.Size(129, 21)
        Me.cboProposedDestination.TabIndex = 2
        '
        'cboBaseDestination
        '
        Me.cboBaseDestination.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseDestination.FormattingEnabled = True
        Me.cboBaseDestination.Location = New System.Drawing.Point(421, 0)
        Me.cboBaseDestination.Name = "cboBaseDestination"
        Me.cboBaseDestination.Size = New System.Drawing.Size(129, 21)
        Me.cboBaseDestination.TabIndex = 0
        '
        'cmdHelpDeaeratorName
        '
        Me.cmdHelpDeaeratorName.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpDeaeratorName.Image = CType(resources.GetObject("cmdHelpDeaeratorName.Image"), System.Drawing.Image)
        Me.cmdHelpDeaeratorName.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpDeaeratorName.Name = "cmdHelpDeaeratorName"
        Me.cmdHelpDeaeratorName.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpDeaeratorName.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpDeaeratorName.TabIndex = 824
        Me.cmdHelpDeaeratorName.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpDeaeratorName, "Help")
        '
        'cmdProposedShowDeaerator
        '
        Me.cmdProposedShowDeaerator.AutoSize = True
        Me.cmdProposedShowDeaerator.BackColor = System.Drawing.Color.Transparent
        Me.cmdProposedShowDeaerator.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdProposedShowDeaerator.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdProposedShowDeaerator.FlatAppearance.BorderSize = 0
        Me.cmdProposedShowDeaerator.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdProposedShowDeaerator.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdProposedShowDeaerator.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.cmdProposedShowDeaerator.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdProposedShowDeaerator.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProposedShowDeaerator.Image = CType(resources.GetObject("cmdProposedShowDeaerator.Image"), System.Drawing.Image)
        Me.cmdProposedShowDeaerator.Location = New System.Drawing.Point(706, 0)
        Me.cmdProposedShowDeaerator.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdProposedShowDeaerator.Name = "cmdProposedShowDeaerator"
        Me.cmdProposedShowDeaerator.Size = New System.Drawing.Size(22, 22)
        Me.cmdProposedShowDeaerator.TabIndex = 3
        Me.cmdProposedShowDeaerator.UseVisualStyleBackColor = False
        '
        'picStream
        '
        Me.picStream.BackColor = System.Drawing.Color.Transparent
        Me.picStream.Image = CType(resources.GetObject("picStream.Image"), System.Drawing.Image)
        Me.picStream.Location = New System.Drawing.Point(26, 1)
        Me.picStream.Margin = New System.Windows.Forms.Padding(0)
        Me.picStream.Name = "picStream"
        Me.picStream.Size = New System.Drawing.Size(17, 17)
        Me.picStream.TabIndex = 54
        Me.picStream.TabStop = False
        '
        'cmdBaseShowDeaerator
        '
        Me.cmdBaseShowDeaerator.AutoSize = True
        Me.cmdBaseShowDeaerator.BackColor = System.Drawing.Color.Transparent
        Me.cmdBaseShowDeaerator.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdBaseShowDeaerator.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdBaseShowDeaerator.FlatAppearance.BorderSize = 0
        Me.cmdBaseShowDeaerator.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdBaseShowDeaerator.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdBaseShowDeaerator.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.cmdBaseShowDeaerator.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBaseShowDeaerator.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBaseShowDeaerator.Image = CType(resources.GetObject("cmdBaseShowDeaerator.Image"), System.Drawing.Image)
        Me.cmdBaseShowDeaerator.Location = New System.Drawing.Point(548, 0)
        Me.cmdBaseShowDeaerator.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdBaseShowDeaerator.Name = "cmdBaseShowDeaerator"
        Me.cmdBaseShowDeaerator.Size = New System.Drawing.Size(22, 22)
        Me.cmdBaseShowDeaerator.TabIndex = 1
        Me.cmdBaseShowDeaerator.UseVisualStyleBackColor = False
        '
        'lblBaseFlashUsedBy
        '
        Me.lblBaseFlashUsedBy.AutoSize = True
        Me.lblBaseFlashUsedBy.Location = New System.Drawing.Point(46, 3)
        Me.lblBaseFlashUsedBy.Name = "lblBaseFlashUsedBy"
        Me.lblBaseFlashUsedBy.Size = New System.Drawing.Size(85, 13)
        Me.lblBaseFlashUsedBy.TabIndex = 53
        Me.lblBaseFlashUsedBy.Text = "Deaerator name"
        '
        'UcCollapsiblePanel5
        '
        Me.UcCollapsiblePanel5.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel5.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel5.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel5.CalculateDPIOffSet = False
        Me.UcCollapsiblePanel5.CanCopyImage = True
        Me.UcCollapsiblePanel5.Controls.Add(Me.PanelUseBaseCaseHeatExchangerLHR)
        Me.UcCollapsiblePanel5.Controls.Add(Me.PanelEnergyRecoveryInLiquid)
        Me.UcCollapsiblePanel5.Controls.Add(Me.PanelStreamNameLiquid)
        Me.UcCollapsiblePanel5.Curvature = 10
        Me.UcCollapsiblePanel5.CurveMode = CustomPanelControl.CornerCurveMode.All
        Me.UcCollapsiblePanel5.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel5.GradientMode = CustomPanelControl.LinearGradientMode.BackwardDiagonal
        Me.UcCollapsiblePanel5.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanel5.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel5.HeaderCol1 = "Unit"
        Me.UcCollapsiblePanel5.HeaderCol2 = "Base Case"
        Me.UcCollapsiblePanel5.HeaderCol3 = "Proposed Case"
        Me.UcCollapsiblePanel5.HeaderCol4 = ""
        Me.UcCollapsiblePanel5.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanel5.HeaderHeight = 20
        Me.UcCollapsiblePanel5.HeaderIcon = CType(resources.GetObject("UcCollapsiblePanel5.HeaderIcon"), System.Drawing.Image)
        Me.UcCollapsiblePanel5.HeaderTitle = "Liquid Heat Recovery"
        Me.UcCollapsiblePanel5.IsCollapisble = True
        Me.UcCollapsiblePanel5.IsExpanded = True
        Me.UcCollapsiblePanel5.Location = New System.Drawing.Point(3, 373)
        Me.UcCollapsiblePanel5.MarginCol1 = 343
        Me.UcCollapsiblePanel5.MarginCol2 = 472
        Me.UcCollapsiblePanel5.MarginCol3 = 621
        Me.UcCollapsiblePanel5.MarginCol4 = 700
        Me.UcCollapsiblePanel5.MarginTitle = 24
        Me.UcCollapsiblePanel5.Name = "UcCollapsiblePanel5"
        Me.UcCollapsiblePanel5.ShowHelp = False
        Me.UcCollapsiblePanel5.ShowMaximize = False
        Me.UcCollapsiblePanel5.Size = New System.Drawing.Size(756, 95)
        Me.UcCollapsiblePanel5.TabIndex = 3
        '
        'PanelUseBaseCaseHeatExchangerLHR
        '
        Me.PanelUseBaseCaseHeatExchangerLHR.Controls.Add(Me.cmdHelpUseBaseCaseLiquidHeatRecovery)
        Me.PanelUseBaseCaseHeatExchangerLHR.Controls.Add(Me.cmdLiquidHxDefinition)
        Me.PanelUseBaseCaseHeatExchangerLHR.Controls.Add(Me.cbLiquidDefineHxToBeReuse)
        Me.PanelUseBaseCaseHeatExchangerLHR.Controls.Add(Me.Label3)
        Me.PanelUseBaseCaseHeatExchangerLHR.Location = New System.Drawing.Point(2, 70)
        Me.PanelUseBaseCaseHeatExchangerLHR.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelUseBaseCaseHeatExchangerLHR.Name = "PanelUseBaseCaseHeatExchangerLHR"
        Me.PanelUseBaseCaseHeatExchangerLHR.Size = New System.Drawing.Size(751, 21)
        Me.PanelUseBaseCaseHeatExchangerLHR.TabIndex = 2
        Me.PanelUseBaseCaseHeatExchangerLHR.Visible = False
        '
        'cmdHelpUseBaseCaseLiquidHeatRecovery
        '
        Me.cmdHelpUseBaseCaseLiquidHeatRecovery.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpUseBaseCaseLiquidHeatRecovery.Image = CType(resources.GetObject("cmdHelpUseBaseCaseLiquidHeatRecovery.Image"), System.Drawing.Image)
        Me.cmdHelpUseBaseCaseLiquidHeatRecovery.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpUseBaseCaseLiquidHeatRecovery.Name = "cmdHelpUseBaseCaseLiquidHeatRecovery"
        Me.cmdHelpUseBaseCaseLiquidHeatRecovery.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpUseBaseCaseLiquidHeatRecovery.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpUseBaseCaseLiquidHeatRecovery.TabIndex = 827
        Me.cmdHelpUseBaseCaseLiquidHeatRecovery.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpUseBaseCaseLiquidHeatRecovery, "Help")
        '
        'cmdLiquidHxDefinition
        '
        Me.cmdLiquidHxDefinition.Location = New System.Drawing.Point(600, 0)
        Me.cmdLiquidHxDefinition.Name = "cmdLiquidHxDefinition"
        Me.cmdLiquidHxDefinition.Size = New System.Drawing.Size(131, 22)
        Me.cmdLiquidHxDefinition.TabIndex = 1
        Me.cmdLiquidHxDefinition.Text = "Hx definition"
        Me.cmdLiquidHxDefinition.UseVisualStyleBackColor = True
        '
        'cbLiquidDefineHxToBeReuse
        '
        Me.cbLiquidDefineHxToBeReuse.AutoSize = True
        Me.cbLiquidDefineHxToBeReuse.Location = New System.Drawing.Point(579, 4)
        Me.cbLiquidDefineHxToBeReuse.Name = "cbLiquidDefineHxToBeReuse"
        Me.cbLiquidDefineHxToBeReuse.Size = New System.Drawing.Size(15, 14)
        Me.cbLiquidDefineHxToBeReuse.TabIndex = 0
        Me.cbLiquidDefineHxToBeReuse.Tag = "proposed"
        Me.cbLiquidDefineHxToBeReuse.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(23, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(163, 13)
        Me.Label3.TabIndex = 211
        Me.Label3.Text = "Define Hx to be reuse (Optional)"
        '
        'PanelEnergyRecoveryInLiquid
        '
        Me.PanelEnergyRecoveryInLiquid.Controls.Add(Me.cmdHelpEnergyRecoveryInLiquid)
        Me.PanelEnergyRecoveryInLiquid.Controls.Add(Me.chkProposedEnergyRecoveredInLiquid)
        Me.PanelEnergyRecoveryInLiquid.Controls.Add(Me.chkBaseEnergyRecoveredInLiquid)
        Me.PanelEnergyRecoveryInLiquid.Controls.Add(Me.lblxEnergyRecoveredInLiquid)
        Me.PanelEnergyRecoveryInLiquid.Location = New System.Drawing.Point(2, 22)
        Me.PanelEnergyRecoveryInLiquid.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelEnergyRecoveryInLiquid.Name = "PanelEnergyRecoveryInLiquid"
        Me.PanelEnergyRecoveryInLiquid.Size = New System.Drawing.Size(751, 21)
        Me.PanelEnergyRecoveryInLiquid.TabIndex = 0
        '
        'cmdHelpEnergyRecoveryInLiquid
        '
        Me.cmdHelpEnergyRecoveryInLiquid.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpEnergyRecoveryInLiquid.Image = CType(resources.GetObject("cmdHelpEnergyRecoveryInLiquid.Image"), System.Drawing.Image)
        Me.cmdHelpEnergyRecoveryInLiquid.Location = New System.Drawing.Point(736, 5)
        Me.cmdHelpEnergyRecoveryInLiquid.Name = "cmdHelpEnergyRecoveryInLiquid"
        Me.cmdHelpEnergyRecoveryInLiquid.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpEnergyRecoveryInLiquid.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpEnergyRecoveryInLiquid.TabIndex = 825
        Me.cmdHelpEnergyRecoveryInLiquid.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpEnergyRecoveryInLiquid, "Help")
        '
        'chkProposedEnergyRecoveredInLiquid
        '
        Me.chkProposedEnergyRecoveredInLiquid.AutoSize = True
        Me.chkProposedEnergyRecoveredInLiquid.Location = New System.Drawing.Point(645, 4)
        Me.chkProposedEnergyRecoveredInLiquid.Name = "chkProposedEnergyRecoveredInLiquid"
        Me.chkProposedEnergyRecoveredInLiquid.Size = New System.Drawing.Size(15, 14)
        Me.chkProposedEnergyRecoveredInLiquid.TabIndex = 1
        Me.chkProposedEnergyRecoveredInLiquid.UseVisualStyleBackColor = True
        '
        'chkBaseEnergyRecoveredInLiquid
        '
        Me.chkBaseEnergyRecoveredInLiquid.AutoSize = True
        Me.chkBaseEnergyRecoveredInLiquid.Location = New System.Drawing.Point(491, 4)
        Me.chkBaseEnergyRecoveredInLiquid.Name = "chkBaseEnergyRecoveredInLiquid"
        Me.chkBaseEnergyRecoveredInLiquid.Size = New System.Drawing.Size(15, 14)
        Me.chkBaseEnergyRecoveredInLiquid.TabIndex = 0
        Me.chkBaseEnergyRecoveredInLiquid.UseVisualStyleBackColor = True
        '
        'lblxEnergyRecoveredInLiquid
        '
        Me.lblxEnergyRecoveredInLiquid.AutoSize = True
        Me.lblxEnergyRecoveredInLiquid.Location = New System.Drawing.Point(23, 4)
        Me.lblxEnergyRecoveredInLiquid.Name = "lblxEnergyRecoveredInLiquid"
        Me.lblxEnergyRecoveredInLiquid.Size = New System.Drawing.Size(131, 13)
        Me.lblxEnergyRecoveredInLiquid.TabIndex = 0
        Me.lblxEnergyRecoveredInLiquid.Text = "Energy recovered in liquid"
        '
        'PanelStreamNameLiquid
        '
        Me.PanelStreamNameLiquid.Controls.Add(Me.cmdHelpStreamNameLiquid)
        Me.PanelStreamNameLiquid.Controls.Add(Me.PictureBox3)
        Me.PanelStreamNameLiquid.Controls.Add(Me.Label2)
        Me.PanelStreamNameLiquid.Controls.Add(Me.UcProposedLiquidStreamLink)
        Me.PanelStreamNameLiquid.Controls.Add(Me.UcBaseLiquidStreamLink)
        Me.PanelStreamNameLiquid.Location = New System.Drawing.Point(2, 46)
        Me.PanelStreamNameLiquid.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelStreamNameLiquid.Name = "PanelStreamNameLiquid"
        Me.PanelStreamNameLiquid.Size = New System.Drawing.Size(751, 21)
        Me.PanelStreamNameLiquid.TabIndex = 1
        '
        'cmdHelpStreamNameLiquid
        '
        Me.cmdHelpStreamNameLiquid.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpStreamNameLiquid.Image = CType(resources.GetObject("cmdHelpStreamNameLiquid.Image"), System.Drawing.Image)
        Me.cmdHelpStreamNameLiquid.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpStreamNameLiquid.Name = "cmdHelpStreamNameLiquid"
        Me.cmdHelpStreamNameLiquid.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpStreamNameLiquid.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpStreamNameLiquid.TabIndex = 826
        Me.cmdHelpStreamNameLiquid.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpStreamNameLiquid, "Help")
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(26, 1)
        Me.PictureBox3.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(17, 17)
        Me.PictureBox3.TabIndex = 212
        Me.PictureBox3.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(46, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(108, 13)
        Me.Label2.TabIndex = 211
        Me.Label2.Text = "Stream name (Liquid)"
        '
        'UcProposedLiquidStreamLink
        '
        Me.UcProposedLiquidStreamLink.AutoSize = True
        Me.UcProposedLiquidStreamLink.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcProposedLiquidStreamLink.ComboboxLeftMargin = 0
        Me.UcProposedLiquidStreamLink.ComboboxWidth = 129
        Me.UcProposedLiquidStreamLink.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcProposedLiquidStreamLink.IconeLeftMargin = 3
        Me.UcProposedLiquidStreamLink.IconeShowLeftMargin = 131
        Me.UcProposedLiquidStreamLink.IsIconVisible = False
        Me.UcProposedLiquidStreamLink.IsLabelVisible = False
        Me.UcProposedLiquidStreamLink.Location = New System.Drawing.Point(579, 0)
        Me.UcProposedLiquidStreamLink.Name = "UcProposedLiquidStreamLink"
        Me.UcProposedLiquidStreamLink.Size = New System.Drawing.Size(147, 21)
        Me.UcProposedLiquidStreamLink.StreamLabel = "Liquid stream name"
        Me.UcProposedLiquidStreamLink.StreamLabelLeftMargin = 22
        Me.UcProposedLiquidStreamLink.StreamName = ""
        Me.UcProposedLiquidStreamLink.StreamsList = CType(resources.GetObject("UcProposedLiquidStreamLink.StreamsList"), System.Collections.Generic.IEnumerable(Of String))
        Me.UcProposedLiquidStreamLink.TabIndex = 1
        '
        'UcBaseLiquidStreamLink
        '
        Me.UcBaseLiquidStreamLink.AutoSize = True
        Me.UcBaseLiquidStreamLink.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcBaseLiquidStreamLink.ComboboxLeftMargin = 0
        Me.UcBaseLiquidStreamLink.ComboboxWidth = 129
        Me.UcBaseLiquidStreamLink.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcBaseLiquidStreamLink.IconeLeftMargin = 3
        Me.UcBaseLiquidStreamLink.IconeShowLeftMargin = 131
        Me.UcBaseLiquidStreamLink.IsIconVisible = False
        Me.UcBaseLiquidStreamLink.IsLabelVisible = False
        Me.UcBaseLiquidStreamLink.Location = New System.Drawing.Point(421, 0)
        Me.UcBaseLiquidStreamLink.Name = "UcBaseLiquidStreamLink"
        Me.UcBaseLiquidStreamLink.Size = New System.Drawing.Size(147, 21)
        Me.UcBaseLiquidStreamLink.StreamLabel = "Liquid stream name"
        Me.UcBaseLiquidStreamLink.StreamLabelLeftMargin = 22
        Me.UcBaseLiquidStreamLink.StreamName = ""
        Me.UcBaseLiquidStreamLink.StreamsList = CType(resources.GetObject("UcBaseLiquidStreamLink.StreamsList"), System.Collections.Generic.IEnumerable(Of String))
        Me.UcBaseLiquidStreamLink.TabIndex = 0
        '
        'UcCollapsiblePanel7
        '
        Me.UcCollapsiblePanel7.AutoSize = True
        Me.UcCollapsiblePanel7.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcCollapsiblePanel7.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel7.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel7.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel7.CalculateDPIOffSet = False
        Me.UcCollapsiblePanel7.CanCopyImage = True
        Me.UcCollapsiblePanel7.Controls.Add(Me.FlowLayoutPanel3)
        Me.UcCollapsiblePanel7.Curvature = 10
        Me.UcCollapsiblePanel7.CurveMode = CustomPanelControl.CornerCurveMode.All
        Me.UcCollapsiblePanel7.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel7.GradientMode = CustomPanelControl.LinearGradientMode.BackwardDiagonal
        Me.UcCollapsiblePanel7.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanel7.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel7.HeaderCol1 = "Unit"
        Me.UcCollapsiblePanel7.HeaderCol2 = "Base"
        Me.UcCollapsiblePanel7.HeaderCol3 = "Proposed"
        Me.UcCollapsiblePanel7.HeaderCol4 = "Difference"
        Me.UcCollapsiblePanel7.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanel7.HeaderHeight = 20
        Me.UcCollapsiblePanel7.HeaderIcon = CType(resources.GetObject("UcCollapsiblePanel7.HeaderIcon"), System.Drawing.Image)
        Me.UcCollapsiblePanel7.HeaderTitle = "Heat Recovery Potential"
        Me.UcCollapsiblePanel7.IsCollapisble = True
        Me.UcCollapsiblePanel7.IsExpanded = True
        Me.UcCollapsiblePanel7.Location = New System.Drawing.Point(3, 474)
        Me.UcCollapsiblePanel7.MarginCol1 = 354
        Me.UcCollapsiblePanel7.MarginCol2 = 452
        Me.UcCollapsiblePanel7.MarginCol3 = 552
        Me.UcCollapsiblePanel7.MarginCol4 = 659
        Me.UcCollapsiblePanel7.MarginTitle = 24
        Me.UcCollapsiblePanel7.Name = "UcCollapsiblePanel7"
        Me.UcCollapsiblePanel7.ShowHelp = True
        Me.UcCollapsiblePanel7.ShowMaximize = False
        Me.UcCollapsiblePanel7.Size = New System.Drawing.Size(757, 101)
        Me.UcCollapsiblePanel7.TabIndex = 6
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.AutoSize = True
        Me.FlowLayoutPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel3.Controls.Add(Me.LineBlowdownFlowRate)
        Me.FlowLayoutPanel3.Controls.Add(Me.LineEnergyAvailableInFlashSteam)
        Me.FlowLayoutPanel3.Controls.Add(Me.LineEnergyAvailableInBlowdownWater)
        Me.FlowLayoutPanel3.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(3, 26)
        Me.FlowLayoutPanel3.MaximumSize = New System.Drawing.Size(751, 0)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(751, 72)
        Me.FlowLayoutPanel3.TabIndex = 299
        '
        'LineBlowdownFlowRate
        '
        Me.LineBlowdownFlowRate.AutoSize = True
        Me.LineBlowdownFlowRate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineBlowdownFlowRate.BaseLeftMargin = 424
        Me.LineBlowdownFlowRate.IsCalculatingDPIOffSet = False
        Me.LineBlowdownFlowRate.Location = New System.Drawing.Point(0, 0)
        Me.LineBlowdownFlowRate.Margin = New System.Windows.Forms.Padding(0)
        Me.LineBlowdownFlowRate.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineBlowdownFlowRate.Name = "LineBlowdownFlowRate"
        Me.LineBlowdownFlowRate.Size = New System.Drawing.Size(751, 24)
        Me.LineBlowdownFlowRate.SpaceBetweenTxtBox = 23
        Me.LineBlowdownFlowRate.TabIndex = 1
        Me.LineBlowdownFlowRate.TabStop = False
        Me.LineBlowdownFlowRate.Topic = "Blowdown flow rate"
        Me.LineBlowdownFlowRate.TopicLeftMargin = 22
        Me.LineBlowdownFlowRate.TxtBoxWidth = 88
        Me.LineBlowdownFlowRate.UnitLeftMargin = 331
        Me.LineBlowdownFlowRate.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineBlowdownFlowRate.UnitWidth = 65
        '
        'LineEnergyAvailableInFlashSteam
        '
        Me.LineEnergyAvailableInFlashSteam.AutoSize = True
        Me.LineEnergyAvailableInFlashSteam.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineEnergyAvailableInFlashSteam.BaseLeftMargin = 424
        Me.LineEnergyAvailableInFlashSteam.IsCalculatingDPIOffSet = False
        Me.LineEnergyAvailableInFlashSteam.Location = New System.Drawing.Point(0, 24)
        Me.LineEnergyAvailableInFlashSteam.Margin = New System.Windows.Forms.Padding(0)
        Me.LineEnergyAvailableInFlashSteam.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineEnergyAvailableInFlashSteam.Name = "LineEnergyAvailableInFlashSteam"
        Me.LineEnergyAvailableInFlashSteam.Size = New System.Drawing.Size(751, 24)
        Me.LineEnergyAvailableInFlashSteam.SpaceBetweenTxtBox = 23
        Me.LineEnergyAvailableInFlashSteam.TabIndex = 2
        Me.LineEnergyAvailableInFlashSteam.TabStop = False
        Me.LineEnergyAvailableInFlashSteam.Topic = "Energy available in flash steam"
        Me.LineEnergyAvailableInFlashSteam.TopicLeftMargin = 22
        Me.LineEnergyAvailableInFlashSteam.TxtBoxWidth = 88
        Me.LineEnergyAvailableInFlashSteam.UnitLeftMargin = 331
        Me.LineEnergyAvailableInFlashSteam.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineEnergyAvailableInFlashSteam.UnitWidth = 65
        '
        'LineEnergyAvailableInBlowdownWater
        '
        Me.LineEnergyAvailableInBlowdownWater.AutoSize = True
        Me.LineEnergyAvailableInBlowdownWater.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineEnergyAvailableInBlowdownWater.BaseLeftMargin = 424
        Me.LineEnergyAvailableInBlowdownWater.IsCalculatingDPIOffSet = False
        Me.LineEnergyAvailableInBlowdownWater.Location = New System.Drawing.Point(0, 48)
        Me.LineEnergyAvailableInBlowdownWater.Margin = New System.Windows.Forms.Padding(0)
        Me.LineEnergyAvailableInBlowdownWater.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineEnergyAvailableInBlowdownWater.Name = "LineEnergyAvailableInBlowdownWater"
        Me.LineEnergyAvailableInBlowdownWater.Size = New System.Drawing.Size(751, 24)
        Me.LineEnergyAvailableInBlowdownWater.SpaceBetweenTxtBox = 23
        Me.LineEnergyAvailableInBlowdownWater.TabIndex = 0
        Me.LineEnergyAvailableInBlowdownWater.TabStop = False
        Me.LineEnergyAvailableInBlowdownWater.Topic = "Energy available in blowdown water after flash (Cooled to 20°C)"
        Me.LineEnergyAvailableInBlowdownWater.TopicLeftMargin = 22
        Me.LineEnergyAvailableInBlowdownWater.TxtBoxWidth = 88
        Me.LineEnergyAvailableInBlowdownWater.UnitLeftMargin = 331
        Me.LineEnergyAvailableInBlowdownWater.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineEnergyAvailableInBlowdownWater.UnitWidth = 65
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
        Me.UcCollapsiblePanel6.Controls.Add(Me.FlowLayoutPanel1)
        Me.UcCollapsiblePanel6.Curvature = 10
        Me.UcCollapsiblePanel6.CurveMode = CustomPanelControl.CornerCurveMode.All
        Me.UcCollapsiblePanel6.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel6.GradientMode = CustomPanelControl.LinearGradientMode.BackwardDiagonal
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
        Me.UcCollapsiblePanel6.Location = New System.Drawing.Point(3, 581)
        Me.UcCollapsiblePanel6.MarginCol1 = 354
        Me.UcCollapsiblePanel6.MarginCol2 = 452
        Me.UcCollapsiblePanel6.MarginCol3 = 552
        Me.UcCollapsiblePanel6.MarginCol4 = 659
        Me.UcCollapsiblePanel6.MarginTitle = 24
        Me.UcCollapsiblePanel6.Name = "UcCollapsiblePanel6"
        Me.UcCollapsiblePanel6.ShowHelp = True
        Me.UcCollapsiblePanel6.ShowMaximize = False
        Me.UcCollapsiblePanel6.Size = New System.Drawing.Size(757, 221)
        Me.UcCollapsiblePanel6.TabIndex = 7
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.LineFlashHeatRecovery)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineFlashRemainingEnergy)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineFlashStreamDeaeratorName)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineLiquidHeatRecovery)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineBlowdownFinalTemperature)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineLiquidRemainingenergy)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineLiquidStream)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineLMTD)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 26)
        Me.FlowLayoutPanel1.MaximumSize = New System.Drawing.Size(751, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(751, 192)
        Me.FlowLayoutPanel1.TabIndex = 299
        '
        'LineFlashHeatRecovery
        '
        Me.LineFlashHeatRecovery.AutoSize = True
        Me.LineFlashHeatRecovery.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineFlashHeatRecovery.BaseLeftMargin = 424
        Me.LineFlashHeatRecovery.IsCalculatingDPIOffSet = False
        Me.LineFlashHeatRecovery.Location = New System.Drawing.Point(0, 0)
        Me.LineFlashHeatRecovery.Margin = New System.Windows.Forms.Padding(0)
        Me.LineFlashHeatRecovery.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineFlashHeatRecovery.Name = "LineFlashHeatRecovery"
        Me.LineFlashHeatRecovery.Size = New System.Drawing.Size(751, 24)
        Me.LineFlashHeatRecovery.SpaceBetweenTxtBox = 23
        Me.LineFlashHeatRecovery.TabIndex = 1
        Me.LineFlashHeatRecovery.TabStop = False
        Me.LineFlashHeatRecovery.Topic = "Heat recovered (Flash steam)"
        Me.LineFlashHeatRecovery.TopicLeftMargin = 22
        Me.LineFlashHeatRecovery.TxtBoxWidth = 88
        Me.LineFlashHeatRecovery.UnitLeftMargin = 331
        Me.LineFlashHeatRecovery.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineFlashHeatRecovery.UnitWidth = 65
        '
        'LineFlashRemainingEnergy
        '
        Me.LineFlashRemainingEnergy.AutoSize = True
        Me.LineFlashRemainingEnergy.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineFlashRemainingEnergy.BaseLeftMargin = 424
        Me.LineFlashRemainingEnergy.IsCalculatingDPIOffSet = False
        Me.LineFlashRemainingEnergy.Location = New System.Drawing.Point(0, 24)
        Me.LineFlashRemainingEnergy.Margin = New System.Windows.Forms.Padding(0)
        Me.LineFlashRemainingEnergy.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineFlashRemainingEnergy.Name = "LineFlashRemainingEnergy"
        Me.LineFlashRemainingEnergy.Size = New System.Drawing.Size(751, 24)
        Me.LineFlashRemainingEnergy.SpaceBetweenTxtBox = 23
        Me.LineFlashRemainingEnergy.TabIndex = 2
        Me.LineFlashRemainingEnergy.TabStop = False
        Me.LineFlashRemainingEnergy.Topic = "Remaining energy available (Flash steam)"
        Me.LineFlashRemainingEnergy.TopicLeftMargin = 22
        Me.LineFlashRemainingEnergy.TxtBoxWidth = 88
        Me.LineFlashRemainingEnergy.UnitLeftMargin = 331
        Me.LineFlashRemainingEnergy.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineFlashRemainingEnergy.UnitWidth = 65
        '
        'LineFlashStreamDeaeratorName
        '
        Me.LineFlashStreamDeaeratorName.AutoSize = True
        Me.LineFlashStreamDeaeratorName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineFlashStreamDeaeratorName.BaseLeftMargin = 424
        Me.LineFlashStreamDeaeratorName.IsCalculatingDPIOffSet = False
        Me.LineFlashStreamDeaeratorName.Location = New System.Drawing.Point(0, 48)
        Me.LineFlashStreamDeaeratorName.Margin = New System.Windows.Forms.Padding(0)
        Me.LineFlashStreamDeaeratorName.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineFlashStreamDeaeratorName.Name = "LineFlashStreamDeaeratorName"
        Me.LineFlashStreamDeaeratorName.Size = New System.Drawing.Size(751, 24)
        Me.LineFlashStreamDeaeratorName.SpaceBetweenTxtBox = 23
        Me.LineFlashStreamDeaeratorName.TabIndex = 0
        Me.LineFlashStreamDeaeratorName.TabStop = False
        Me.LineFlashStreamDeaeratorName.Topic = "Stream or deaerator name"
        Me.LineFlashStreamDeaeratorName.TopicLeftMargin = 22
        Me.LineFlashStreamDeaeratorName.TxtBoxWidth = 88
        Me.LineFlashStreamDeaeratorName.UnitLeftMargin = 331
        Me.LineFlashStreamDeaeratorName.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineFlashStreamDeaeratorName.UnitWidth = 65
        '
        'LineLiquidHeatRecovery
        '
        Me.LineLiquidHeatRecovery.AutoSize = True
        Me.LineLiquidHeatRecovery.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineLiquidHeatRecovery.BaseLeftMargin = 424
        Me.LineLiquidHeatRecovery.IsCalculatingDPIOffSet = False
        Me.LineLiquidHeatRecovery.Location = New System.Drawing.Point(0, 72)
        Me.LineLiquidHeatRecovery.Margin = New System.Windows.Forms.Padding(0)
        Me.LineLiquidHeatRecovery.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineLiquidHeatRecovery.Name = "LineLiquidHeatRecovery"
        Me.LineLiquidHeatRecovery.Size = New System.Drawing.Size(751, 24)
        Me.LineLiquidHeatRecovery.SpaceBetweenTxtBox = 23
        Me.LineLiquidHeatRecovery.TabIndex = 4
        Me.LineLiquidHeatRecovery.TabStop = False
        Me.LineLiquidHeatRecovery.Topic = "Heat recovered (Blowdown water)"
        Me.LineLiquidHeatRecovery.TopicLeftMargin = 22
        Me.LineLiquidHeatRecovery.TxtBoxWidth = 88
        Me.LineLiquidHeatRecovery.UnitLeftMargin = 331
        Me.LineLiquidHeatRecovery.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineLiquidHeatRecovery.UnitWidth = 65
        '
        'LineBlowdownFinalTemperature
        '
        Me.LineBlowdownFinalTemperature.AutoSize = True
        Me.LineBlowdownFinalTemperature.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineBlowdownFinalTemperature.BaseLeftMargin = 424
        Me.LineBlowdownFinalTemperature.IsCalculatingDPIOffSet = False
        Me.LineBlowdownFinalTemperature.Location = New System.Drawing.Point(0, 96)
        Me.LineBlowdownFinalTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.LineBlowdownFinalTemperature.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineBlowdownFinalTemperature.Name = "LineBlowdownFinalTemperature"
        Me.LineBlowdownFinalTemperature.Size = New System.Drawing.Size(751, 24)
        Me.LineBlowdownFinalTemperature.SpaceBetweenTxtBox = 23
        Me.LineBlowdownFinalTemperature.TabIndex = 7
        Me.LineBlowdownFinalTemperature.TabStop = False
        Me.LineBlowdownFinalTemperature.Topic = "Blowdown final temperature"
        Me.LineBlowdownFinalTemperature.TopicLeftMargin = 22
        Me.LineBlowdownFinalTemperature.TxtBoxWidth = 88
        Me.LineBlowdownFinalTemperature.UnitLeftMargin = 331
        Me.LineBlowdownFinalTemperature.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineBlowdownFinalTemperature.UnitWidth = 65
        '
        'LineLiquidRemainingenergy
        '
        Me.LineLiquidRemainingenergy.AutoSize = True
        Me.LineLiquidRemainingenergy.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineLiquidRemainingenergy.BaseLeftMargin = 424
        Me.LineLiquidRemainingenergy.IsCalculatingDPIOffSet = False
        Me.LineLiquidRemainingenergy.Location = New System.Drawing.Point(0, 120)
        Me.LineLiquidRemainingenergy.Margin = New System.Windows.Forms.Padding(0)
        Me.LineLiquidRemainingenergy.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineLiquidRemainingenergy.Name = "LineLiquidRemainingenergy"
        Me.LineLiquidRemainingenergy.Size = New System.Drawing.Size(751, 24)
        Me.LineLiquidRemainingenergy.SpaceBetweenTxtBox = 23
        Me.LineLiquidRemainingenergy.TabIndex = 5
        Me.LineLiquidRemainingenergy.TabStop = False
        Me.LineLiquidRemainingenergy.Topic = "Remaining energy available (Blowdown water)"
        Me.LineLiquidRemainingenergy.TopicLeftMargin = 22
        Me.LineLiquidRemainingenergy.TxtBoxWidth = 88
        Me.LineLiquidRemainingenergy.UnitLeftMargin = 331
        Me.LineLiquidRemainingenergy.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineLiquidRemainingenergy.UnitWidth = 65
        '
        'LineLiquidStream
        '
        Me.LineLiquidStream.AutoSize = True
        Me.LineLiquidStream.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineLiquidStream.BaseLeftMargin = 424
        Me.LineLiquidStream.IsCalculatingDPIOffSet = False
        Me.LineLiquidStream.Location = New System.Drawing.Point(0, 144)
        Me.LineLiquidStream.Margin = New System.Windows.Forms.Padding(0)
        Me.LineLiquidStream.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineLiquidStream.Name = "LineLiquidStream"
        Me.LineLiquidStream.Size = New System.Drawing.Size(751, 24)
        Me.LineLiquidStream.SpaceBetweenTxtBox = 23
        Me.LineLiquidStream.TabIndex = 3
        Me.LineLiquidStream.TabStop = False
        Me.LineLiquidStream.Topic = "Stream name"
        Me.LineLiquidStream.TopicLeftMargin = 22
        Me.LineLiquidStream.TxtBoxWidth = 88
        Me.LineLiquidStream.UnitLeftMargin = 331
        Me.LineLiquidStream.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineLiquidStream.UnitWidth = 65
        '
        'LineLMTD
        '
        Me.LineLMTD.AutoSize = True
        Me.LineLMTD.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineLMTD.BaseLeftMargin = 424
        Me.LineLMTD.IsCalculatingDPIOffSet = False
        Me.LineLMTD.Location = New System.Drawing.Point(0, 168)
        Me.LineLMTD.Margin = New System.Windows.Forms.Padding(0)
        Me.LineLMTD.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineLMTD.Name = "LineLMTD"
        Me.LineLMTD.Size = New System.Drawing.Size(751, 24)
        Me.LineLMTD.SpaceBetweenTxtBox = 23
        Me.LineLMTD.TabIndex = 6
        Me.LineLMTD.TabStop = False
        Me.LineLMTD.Topic = "LMTD in blowdown heat exchanger"
        Me.LineLMTD.TopicLeftMargin = 22
        Me.LineLMTD.TxtBoxWidth = 88
        Me.LineLMTD.UnitLeftMargin = 331
        Me.LineLMTD.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineLMTD.UnitWidth = 65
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
        Me.UcEquipmentBar1.Size = New System.Drawing.Size(845, 31)
        Me.UcEquipmentBar1.TabIndex = 1
        '
        'frmBlowdown
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(862, 838)
        Me.Controls.Add(Me.UcEquipmentBar1)
        Me.Controls.Add(Me.FlowLayoutPanel2)
        Me.DoubleBuffered = True
        Me.MinimumSize = New System.Drawing.Size(655, 38)
        Me.Name = "frmBlowdown"
        Me.Text = "frmBlowdown"
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.UcCollapsiblePanel2.ResumeLayout(False)
        Me.PanelBoilerConnectedToThisBlowdown.ResumeLayout(False)
        Me.PanelBoilerConnectedToThisBlowdown.PerformLayout()
        CType(Me.cmdHelpBoilerAssociatedToBlowdown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanel4.ResumeLayout(False)
        Me.PanelPipeInsulated.ResumeLayout(False)
        Me.PanelPipeInsulated.PerformLayout()
        CType(Me.cmdHelpPipeInsulated, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFlowRate.ResumeLayout(False)
        Me.PanelFlowRate.PerformLayout()
        CType(Me.cmdHelpFlowRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelTemperatureBeforeHeatRecovery.ResumeLayout(False)
        Me.PanelTemperatureBeforeHeatRecovery.PerformLayout()
        CType(Me.cmdHelpTempBeforeHeatRecovery, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelInitialTemperature.ResumeLayout(False)
        Me.PanelInitialTemperature.PerformLayout()
        CType(Me.cmdHelpInitialTemp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanel1.ResumeLayout(False)
        Me.PanelUseBaseCaseHeatExchangerFHR.ResumeLayout(False)
        Me.PanelUseBaseCaseHeatExchangerFHR.PerformLayout()
        CType(Me.cmdHelpUseBaseCaseFlashHeatRecovery, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFlashStreamHeatRecovery.ResumeLayout(False)
        Me.PanelFlashStreamHeatRecovery.PerformLayout()
        CType(Me.cmdHelpFlashStreamHeatRecovery, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelStreamNameFlashStream.ResumeLayout(False)
        Me.PanelStreamNameFlashStream.PerformLayout()
        CType(Me.cmdHelpStreamNameFlashStream, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDeaeratorName.ResumeLayout(False)
        Me.PanelDeaeratorName.PerformLayout()
        CType(Me.cmdHelpDeaeratorName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picStream, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanel5.ResumeLayout(False)
        Me.PanelUseBaseCaseHeatExchangerLHR.ResumeLayout(False)
        Me.PanelUseBaseCaseHeatExchangerLHR.PerformLayout()
        CType(Me.cmdHelpUseBaseCaseLiquidHeatRecovery, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEnergyRecoveryInLiquid.ResumeLayout(False)
        Me.PanelEnergyRecoveryInLiquid.PerformLayout()
        CType(Me.cmdHelpEnergyRecoveryInLiquid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelStreamNameLiquid.ResumeLayout(False)
        Me.PanelStreamNameLiquid.PerformLayout()
        CType(Me.cmdHelpStreamNameLiquid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanel7.ResumeLayout(False)
        Me.UcCollapsiblePanel7.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.UcCollapsiblePanel6.ResumeLayout(False)
        Me.UcCollapsiblePanel6.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
