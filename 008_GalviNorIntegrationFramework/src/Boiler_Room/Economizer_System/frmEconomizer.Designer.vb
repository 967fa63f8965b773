Namespace Boiler_Room.Economizer_System
Partial Class frmEconomizer
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEconomizer))
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.UcCollapsiblePanel2 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.PanelEconomizersAssociatedWithThisCondensingEconomizer = New System.Windows.Forms.Panel()
        Me.cmdHelpEconomizerAssociatedWithThisCondensingEconomizer = New System.Windows.Forms.PictureBox()
        Me.ProposedEconomizers = New GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckableEquipments()
        Me.BaseEconomizers = New GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckableEquipments()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdAddProposedEconomizer = New System.Windows.Forms.Button()
        Me.cmdAddBaseEconomizer = New System.Windows.Forms.Button()
        Me.PanelBoilersConnectedToThisCondensingEconomizer = New System.Windows.Forms.Panel()
        Me.cmdHelpBoilerConnectedToCondensingEconomizer = New System.Windows.Forms.PictureBox()
        Me.ProposedConnectors = New GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckableEquipments()
        Me.BaseConnectors = New GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckableEquipments()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.UcCollapsiblePanel4 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.ucCoolUsagePercentage = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXFluegasUsed = New System.Windows.Forms.Label()
        Me.txtBaseFluegasUsed = New System.Windows.Forms.TextBox()
        Me.txtProposedFluegasUsed = New System.Windows.Forms.TextBox()
        Me.PanelUseBaseCaseHeatExchanger = New System.Windows.Forms.Panel()
        Me.cmdHelpUseBaseCase = New System.Windows.Forms.PictureBox()
        Me.cmdHxDefinition = New System.Windows.Forms.Button()
        Me.cbDefineHxToBeReuse = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.UcBaseStreamLink = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucStreamLink()
        Me.PanelStreamName = New System.Windows.Forms.Panel()
        Me.cmdHelpStreamName = New System.Windows.Forms.PictureBox()
        Me.UcProposedStreamLink = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucStreamLink()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.UcCollapsiblePanel3 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.UcCoolExchangerDeltaTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXExchangerDeltaTemperature = New System.Windows.Forms.Label()
        Me.txtBaseExchangerDeltaTemperature = New System.Windows.Forms.TextBox()
        Me.txtProposedExchangerDeltaTemperature = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkProposedHasLoop = New System.Windows.Forms.CheckBox()
        Me.chkBaseHasLoop = New System.Windows.Forms.CheckBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblXHasLoop = New System.Windows.Forms.Label()
        Me.PanelSteamProduction = New System.Windows.Forms.Panel()
        Me.cmdHelpSteamProduction = New System.Windows.Forms.PictureBox()
        Me.ucCoolApproachTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXApproachTemperature = New System.Windows.Forms.Label()
        Me.txtBaseApproachTemperature = New System.Windows.Forms.TextBox()
        Me.txtProposedApproachTemperature = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cboProposedEconomizerType = New System.Windows.Forms.ComboBox()
        Me.cboBaseEconomizerType = New System.Windows.Forms.ComboBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lblXEconomizerType = New System.Windows.Forms.Label()
        Me.UcCollapsiblePanel1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.LineFluegasInletTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineFlueGasFlowRate = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineFlueGasWaterDewpoint = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineEnergyAvailableInFluegasAboveDewpoint = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineTotalEnergyAvailableFluegas = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.UcCollapsiblePanel6 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.LineHeatRecoveredAboveDewpoint = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineHeatRecoveryBelowDewpoint = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineFinalFlueGasTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineRemainingHeat = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineStreamInfo = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.UcEquipmentBar1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.UcCollapsiblePanel2.SuspendLayout()
        Me.PanelEconomizersAssociatedWithThisCondensingEconomizer.SuspendLayout()
        CType(Me.cmdHelpEconomizerAssociatedWithThisCondensingEconomizer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBoilersConnectedToThisCondensingEconomizer.SuspendLayout()
        CType(Me.cmdHelpBoilerConnectedToCondensingEconomizer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanel4.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelUseBaseCaseHeatExchanger.SuspendLayout()
        CType(Me.cmdHelpUseBaseCase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelStreamName.SuspendLayout()
        CType(Me.cmdHelpStreamName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanel3.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSteamProduction.SuspendLayout()
        CType(Me.cmdHelpSteamProduction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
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
        Me.FlowLayoutPanel3.Controls.Add(Me.UcCollapsiblePanel2)
        Me.FlowLayoutPanel3.Controls.Add(Me.UcCollapsiblePanel4)
        Me.FlowLayoutPanel3.Controls.Add(Me.UcCollapsiblePanel3)
        Me.FlowLayoutPanel3.Controls.Add(Me.UcCollapsiblePanel1)
        Me.FlowLayoutPanel3.Controls.Add(Me.UcCollapsiblePanel6)
        Me.FlowLayoutPanel3.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(1, 37)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(763, 765)
        Me.FlowLayoutPanel3.TabIndex = 0
        '
        'UcCollapsiblePanel2
        '
        Me.UcCollapsiblePanel2.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel2.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel2.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel2.CalculateDPIOffSet = False
        Me.UcCollapsiblePanel2.CanCopyImage = True
        Me.UcCollapsiblePanel2.Controls.Add(Me.PanelEconomizersAssociatedWithThisCondensingEconomizer)
        Me.UcCollapsiblePanel2.Controls.Add(Me.cmdAddProposedEconomizer)
        Me.UcCollapsiblePanel2.Controls.Add(Me.cmdAddBaseEconomizer)
        Me.UcCollapsiblePanel2.Controls.Add(Me.PanelBoilersConnectedToThisCondensingEconomizer)
        Me.UcCollapsiblePanel2.Curvature = 10
        Me.UcCollapsiblePanel2.CurveMode = CustomPanelControl.CornerCurveMode.Diagonal
        Me.UcCollapsiblePanel2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel2.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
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
        Me.HelpProvider1.SetShowHelp(Me.UcCollapsiblePanel2, False)
        Me.UcCollapsiblePanel2.ShowHelp = False
        Me.UcCollapsiblePanel2.ShowMaximize = False
        Me.UcCollapsiblePanel2.Size = New System.Drawing.Size(756, 213)
        Me.UcCollapsiblePanel2.TabIndex = 0
        '
        'PanelEconomizersAssociatedWithThisCondensingEconomizer
        '
        Me.PanelEconomizersAssociatedWithThisCondensingEconomizer.Controls.Add(Me.cmdHelpEconomizerAssociatedWithThisCondensingEconomizer)
        Me.PanelEconomizersAssociatedWithThisCondensingEconomizer.Controls.Add(Me.ProposedEconomizers)
        Me.PanelEconomizersAssociatedWithThisCondensingEconomizer.Controls.Add(Me.BaseEconomizers)
        Me.PanelEconomizersAssociatedWithThisCondensingEconomizer.Controls.Add(Me.Label4)
        Me.PanelEconomizersAssociatedWithThisCondensingEconomizer.Location = New System.Drawing.Point(2, 104)
        Me.PanelEconomizersAssociatedWithThisCondensingEconomizer.Name = "PanelEconomizersAssociatedWithThisCondensingEconomizer"
        Me.PanelEconomizersAssociatedWithThisCondensingEconomizer.Size = New System.Drawing.Size(751, 84)
        Me.PanelEconomizersAssociatedWithThisCondensingEconomizer.TabIndex = 1
        '
        'cmdHelpEconomizerAssociatedWithThisCondensingEconomizer
        '
        Me.cmdHelpEconomizerAssociatedWithThisCondensingEconomizer.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpEconomizerAssociatedWithThisCondensingEconomizer.Image = CType(resources.GetObject("cmdHelpEconomizerAssociatedWithThisCondensingEconomizer.Image"), System.Drawing.Image)
        Me.cmdHelpEconomizerAssociatedWithThisCondensingEconomizer.Location = New System.Drawing.Point(736, 38)
        Me.cmdHelpEconomizerAssociatedWithThisCondensingEconomizer.Name = "cmdHelpEconomizerAssociatedWithThisCondensingEconomizer"
        Me.cmdHelpEconomizerAssociatedWithThisCondensingEconomizer.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpEconomizerAssociatedWithThisCondensingEconomizer.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpEconomizerAssociatedWithThisCondensingEconomizer.TabIndex = 823
        Me.cmdHelpEconomizerAssociatedWithThisCondensingEconomizer.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpEconomizerAssociatedWithThisCondensingEconomizer, "Help")
        '
        'ProposedEconomizers
        '
        Me.ProposedEconomizers.AllItems = CType(resources.GetObject("ProposedEconomizers.AllItems"), System.Collections.Generic.List(Of String))
        Me.ProposedEconomizers.AutoScroll = True
        Me.ProposedEconomizers.BackColor = System.Drawing.SystemColors.Control
        Me.ProposedEconomizers.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ProposedEconomizers.CheckedItems = CType(resources.GetObject("ProposedEconomizers.CheckedItems"), System.Collections.Generic.List(Of String))
        Me.ProposedEconomizers.DisabledItems = CType(resources.GetObject("ProposedEconomizers.DisabledItems"), System.Collections.Generic.List(Of String))
        Me.ProposedEconomizers.Location = New System.Drawing.Point(579, 3)
        Me.ProposedEconomizers.Margin = New System.Windows.Forms.Padding(0)
        Me.ProposedEconomizers.Name = "ProposedEconomizers"
        Me.ProposedEconomizers.Size = New System.Drawing.Size(152, 78)
        Me.ProposedEconomizers.TabIndex = 2
        '
        'BaseEconomizers
        '
        Me.BaseEconomizers.AllItems = CType(resources.GetObject("BaseEconomizers.AllItems"), System.Collections.Generic.List(Of String))
        Me.BaseEconomizers.AutoScroll = True
        Me.BaseEconomizers.BackColor = System.Drawing.SystemColors.Control
        Me.BaseEconomizers.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.BaseEconomizers.CheckedItems = CType(resources.GetObject("BaseEconomizers.CheckedItems"), System.Collections.Generic.List(Of String))
        Me.BaseEconomizers.DisabledItems = CType(resources.GetObject("BaseEconomizers.DisabledItems"), System.Collections.Generic.List(Of String))
        Me.BaseEconomizers.Location = New System.Drawing.Point(421, 3)
        Me.BaseEconomizers.Margin = New System.Windows.Forms.Padding(0)
        Me.BaseEconomizers.Name = "BaseEconomizers"
        Me.BaseEconomizers.Size = New System.Drawing.Size(152, 78)
        Me.BaseEconomizers.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(23, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(285, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Economizer(s) associated with this condensing economizer"
        '
        'cmdAddProposedEconomizer
        '
        Me.cmdAddProposedEconomizer.Location = New System.Drawing.Point(593, 188)
        Me.cmdAddProposedEconomizer.Name = "cmdAddProposedEconomizer"
        Me.cmdAddProposedEconomizer.Size = New System.Drawing.Size(131, 22)
        Me.cmdAddProposedEconomizer.TabIndex = 3
        Me.cmdAddProposedEconomizer.Text = "Add Economizer"
        Me.cmdAddProposedEconomizer.UseVisualStyleBackColor = True
        '
        'cmdAddBaseEconomizer
        '
        Me.cmdAddBaseEconomizer.Location = New System.Drawing.Point(435, 188)
        Me.cmdAddBaseEconomizer.Name = "cmdAddBaseEconomizer"
        Me.cmdAddBaseEconomizer.Size = New System.Drawing.Size(131, 22)
        Me.cmdAddBaseEconomizer.TabIndex = 2
        Me.cmdAddBaseEconomizer.Text = "Add Economizer"
        Me.cmdAddBaseEconomizer.UseVisualStyleBackColor = True
        '
        'PanelBoilersConnectedToThisCondensingEconomizer
        '
        Me.PanelBoilersConnectedToThisCondensingEconomizer.Controls.Add(Me.cmdHelpBoilerConnectedToCondensingEconomizer)
        Me.PanelBoilersConnectedToThisCondensingEconomizer.Controls.Add(Me.ProposedConnectors)
        Me.PanelBoilersConnectedToThisCondensingEconomizer.Controls.Add(Me.BaseConnectors)
        Me.PanelBoilersConnectedToThisCondensingEconomizer.Controls.Add(Me.Label15)
        Me.PanelBoilersConnectedToThisCondensingEconomizer.Location = New System.Drawing.Point(2, 20)
        Me.PanelBoilersConnectedToThisCondensingEconomizer.Name = "PanelBoilersConnectedToThisCondensingEconomizer"
        Me.PanelBoilersConnectedToThisCondensingEconomizer.Size = New System.Drawing.Size(751, 84)
        Me.PanelBoilersConnectedToThisCondensingEconomizer.TabIndex = 0
        '
        'cmdHelpBoilerConnectedToCondensingEconomizer
        '
        Me.cmdHelpBoilerConnectedToCondensingEconomizer.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpBoilerConnectedToCondensingEconomizer.Image = CType(resources.GetObject("cmdHelpBoilerConnectedToCondensingEconomizer.Image"), System.Drawing.Image)
        Me.cmdHelpBoilerConnectedToCondensingEconomizer.Location = New System.Drawing.Point(736, 39)
        Me.cmdHelpBoilerConnectedToCondensingEconomizer.Name = "cmdHelpBoilerConnectedToCondensingEconomizer"
        Me.cmdHelpBoilerConnectedToCondensingEconomizer.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpBoilerConnectedToCondensingEconomizer.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpBoilerConnectedToCondensingEconomizer.TabIndex = 822
        Me.cmdHelpBoilerConnectedToCondensingEconomizer.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpBoilerConnectedToCondensingEconomizer, "Help")
        '
        'ProposedConnectors
        '
        Me.ProposedConnectors.AllItems = CType(resources.GetObject("ProposedConnectors.AllItems"), System.Collections.Generic.List(Of String))
        Me.ProposedConnectors.AutoScroll = True
        Me.ProposedConnectors.BackColor = System.Drawing.SystemColors.Control
        Me.ProposedConnectors.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ProposedConnectors.CheckedItems = CType(resources.GetObject("ProposedConnectors.CheckedItems"), System.Collections.Generic.List(Of String))
        Me.ProposedConnectors.DisabledItems = CType(resources.GetObject("ProposedConnectors.DisabledItems"), System.Collections.Generic.List(Of String))
        Me.ProposedConnectors.Location = New System.Drawing.Point(579, 3)
        Me.ProposedConnectors.Margin = New System.Windows.Forms.Padding(0)
        Me.ProposedConnectors.Name = "ProposedConnectors"
        Me.ProposedConnectors.Size = New System.Drawing.Size(152, 78)
        Me.ProposedConnectors.TabIndex = 2
        '
        'BaseConnectors
        '
        Me.BaseConnectors.AllItems = CType(resources.GetObject("BaseConnectors.AllItems"), System.Collections.Generic.List(Of String))
        Me.BaseConnectors.AutoScroll = True
        Me.BaseConnectors.BackColor = System.Drawing.SystemColors.Control
        Me.BaseConnectors.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.BaseConnectors.CheckedItems = CType(resources.GetObject("BaseConnectors.CheckedItems"), System.Collections.Generic.List(Of String))
        Me.BaseConnectors.DisabledItems = CType(resources.GetObject("BaseConnectors.DisabledItems"), System.Collections.Generic.List(Of String))
        Me.BaseConnectors.Location = New System.Drawing.Point(421, 3)
        Me.BaseConnectors.Margin = New System.Windows.Forms.Padding(0)
        Me.BaseConnectors.Name = "BaseConnectors"
        Me.BaseConnectors.Size = New System.Drawing.Size(152, 78)
        Me.BaseConnectors.TabIndex = 1
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(23, 23)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(246, 13)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Boiler(s) connected to this condensing economizer"
        '
        'UcCollapsiblePanel4
        '
        Me.UcCollapsiblePanel4.AutoSize = True
        Me.UcCollapsiblePanel4.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel4.CalculateDPIOffSet = False
        Me.UcCollapsiblePanel4.CanCopyImage = True
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel4)
        Me.UcCollapsiblePanel4.Controls.Add(Me.PanelUseBaseCaseHeatExchanger)
        Me.UcCollapsiblePanel4.Controls.Add(Me.UcBaseStreamLink)
        Me.UcCollapsiblePanel4.Controls.Add(Me.PanelStreamName)
        Me.UcCollapsiblePanel4.Curvature = 10
        Me.UcCollapsiblePanel4.CurveMode = CustomPanelControl.CornerCurveMode.Diagonal
        Me.UcCollapsiblePanel4.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel4.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.UcCollapsiblePanel4.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanel4.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.HeaderCol1 = ""
        Me.UcCollapsiblePanel4.HeaderCol2 = "Base Case"
        Me.UcCollapsiblePanel4.HeaderCol3 = "Proposed Case"
        Me.UcCollapsiblePanel4.HeaderCol4 = ""
        Me.UcCollapsiblePanel4.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanel4.HeaderHeight = 20
        Me.UcCollapsiblePanel4.HeaderIcon = CType(resources.GetObject("UcCollapsiblePanel4.HeaderIcon"), System.Drawing.Image)
        Me.UcCollapsiblePanel4.HeaderTitle = "Heat Recovery Information"
        Me.UcCollapsiblePanel4.IsCollapisble = True
        Me.UcCollapsiblePanel4.IsExpanded = True
        Me.UcCollapsiblePanel4.Location = New System.Drawing.Point(3, 222)
        Me.UcCollapsiblePanel4.MarginCol1 = 343
        Me.UcCollapsiblePanel4.MarginCol2 = 472
        Me.UcCollapsiblePanel4.MarginCol3 = 621
        Me.UcCollapsiblePanel4.MarginCol4 = 700
        Me.UcCollapsiblePanel4.MarginTitle = 24
        Me.UcCollapsiblePanel4.Name = "UcCollapsiblePanel4"
        Me.HelpProvider1.SetShowHelp(Me.UcCollapsiblePanel4, False)
        Me.UcCollapsiblePanel4.ShowHelp = False
        Me.UcCollapsiblePanel4.ShowMaximize = False
        Me.UcCollapsiblePanel4.Size = New System.Drawing.Size(756, 101)
        Me.UcCollapsiblePanel4.TabIndex = 1
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.PictureBox4)
        Me.Panel4.Controls.Add(Me.ucCoolUsagePercentage)
        Me.Panel4.Controls.Add(Me.lblXFluegasUsed)
        Me.Panel4.Controls.Add(Me.txtBaseFluegasUsed)
        Me.Panel4.Controls.Add(Me.txtProposedFluegasUsed)
        Me.Panel4.Location = New System.Drawing.Point(2, 77)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(3, 0, 3, 4)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(751, 20)
        Me.Panel4.TabIndex = 3
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(736, 4)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(12, 12)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox4.TabIndex = 824
        Me.PictureBox4.TabStop = False
        '
        'ucCoolUsagePercentage
        '
        Me.ucCoolUsagePercentage.ColorTheme = GalviNor.Util.Form.ColorThemeType.Blue
        Me.ucCoolUsagePercentage.ConserveDefaultValue = False
        Me.ucCoolUsagePercentage.DefaultValue = "%"
        Me.ucCoolUsagePercentage.IgnoreComboBox = False
        Me.ucCoolUsagePercentage.Location = New System.Drawing.Point(324, 0)
        Me.ucCoolUsagePercentage.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolUsagePercentage.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolUsagePercentage.Name = "ucCoolUsagePercentage"
        Me.ucCoolUsagePercentage.ReadOnly = True
        Me.ucCoolUsagePercentage.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolUsagePercentage.TabIndex = 1
        Me.ucCoolUsagePercentage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXFluegasUsed
        '
        Me.lblXFluegasUsed.AutoSize = True
        Me.lblXFluegasUsed.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXFluegasUsed.Location = New System.Drawing.Point(23, 3)
        Me.lblXFluegasUsed.Name = "lblXFluegasUsed"
        Me.lblXFluegasUsed.Size = New System.Drawing.Size(139, 13)
        Me.lblXFluegasUsed.TabIndex = 0
        Me.lblXFluegasUsed.Text = "Percentage of fluegas used"
        '
        'txtBaseFluegasUsed
        '
        Me.txtBaseFluegasUsed.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseFluegasUsed.Name = "txtBaseFluegasUsed"
        Me.txtBaseFluegasUsed.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseFluegasUsed.TabIndex = 2
        Me.txtBaseFluegasUsed.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedFluegasUsed
        '
        Me.txtProposedFluegasUsed.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedFluegasUsed.Name = "txtProposedFluegasUsed"
        Me.txtProposedFluegasUsed.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedFluegasUsed.TabIndex = 3
        Me.txtProposedFluegasUsed.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelUseBaseCaseHeatExchanger
        '
        Me.PanelUseBaseCaseHeatExchanger.Controls.Add(Me.cmdHelpUseBaseCase)
        Me.PanelUseBaseCaseHeatExchanger.Controls.Add(Me.cmdHxDefinition)
        Me.PanelUseBaseCaseHeatExchanger.Controls.Add(Me.cbDefineHxToBeReuse)
        Me.PanelUseBaseCaseHeatExchanger.Controls.Add(Me.Label6)
        Me.PanelUseBaseCaseHeatExchanger.Location = New System.Drawing.Point(2, 52)
        Me.PanelUseBaseCaseHeatExchanger.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelUseBaseCaseHeatExchanger.Name = "PanelUseBaseCaseHeatExchanger"
        Me.PanelUseBaseCaseHeatExchanger.Size = New System.Drawing.Size(751, 21)
        Me.PanelUseBaseCaseHeatExchanger.TabIndex = 2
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
        Me.cmdHelpUseBaseCase.TabIndex = 825
        Me.cmdHelpUseBaseCase.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpUseBaseCase, "Help")
        '
        'cmdHxDefinition
        '
        Me.cmdHxDefinition.Location = New System.Drawing.Point(600, 0)
        Me.cmdHxDefinition.Name = "cmdHxDefinition"
        Me.cmdHxDefinition.Size = New System.Drawing.Size(131, 22)
        Me.cmdHxDefinition.TabIndex = 2
        Me.cmdHxDefinition.Text = "Hx definition"
        Me.cmdHxDefinition.UseVisualStyleBackColor = True
        '
        'cbDefineHxToBeReuse
        '
        Me.cbDefineHxToBeReuse.AutoSize = True
        Me.cbDefineHxToBeReuse.Location = New System.Drawing.Point(579, 4)
        Me.cbDefineHxToBeReuse.Name = "cbDefineHxToBeReuse"
        Me.cbDefineHxToBeReuse.Size = New System.Drawing.Size(15, 14)
        Me.cbDefineHxToBeReuse.TabIndex = 1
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
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Define Hx to be reuse (Optional)"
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
        Me.UcBaseStreamLink.Location = New System.Drawing.Point(423, 28)
        Me.UcBaseStreamLink.Name = "UcBaseStreamLink"
        Me.UcBaseStreamLink.Size = New System.Drawing.Size(147, 21)
        Me.UcBaseStreamLink.StreamLabel = "Stream name"
        Me.UcBaseStreamLink.StreamLabelLeftMargin = 22
        Me.UcBaseStreamLink.StreamName = ""
        Me.UcBaseStreamLink.StreamsList = CType(resources.GetObject("UcBaseStreamLink.StreamsList"), System.Collections.Generic.IEnumerable(Of String))
        Me.UcBaseStreamLink.TabIndex = 1
        '
        'PanelStreamName
        '
        Me.PanelStreamName.Controls.Add(Me.cmdHelpStreamName)
        Me.PanelStreamName.Controls.Add(Me.UcProposedStreamLink)
        Me.PanelStreamName.Controls.Add(Me.Label36)
        Me.PanelStreamName.Location = New System.Drawing.Point(2, 28)
        Me.PanelStreamName.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelStreamName.Name = "PanelStreamName"
        Me.PanelStreamName.Size = New System.Drawing.Size(751, 21)
        Me.PanelStreamName.TabIndex = 0
        '
        'cmdHelpStreamName
        '
        Me.cmdHelpStreamName.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpStreamName.Image = CType(resources.GetObject("cmdHelpStreamName.Image"), System.Drawing.Image)
        Me.cmdHelpStreamName.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpStreamName.Name = "cmdHelpStreamName"
        Me.cmdHelpStreamName.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpStreamName.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpStreamName.TabIndex = 824
        Me.cmdHelpStreamName.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpStreamName, "Help")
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
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Location = New System.Drawing.Point(23, 3)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(70, 13)
        Me.Label36.TabIndex = 0
        Me.Label36.Text = "Stream name"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UcCollapsiblePanel3
        '
        Me.UcCollapsiblePanel3.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel3.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel3.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel3.CalculateDPIOffSet = False
        Me.UcCollapsiblePanel3.CanCopyImage = True
        Me.UcCollapsiblePanel3.Controls.Add(Me.Panel3)
        Me.UcCollapsiblePanel3.Controls.Add(Me.Panel1)
        Me.UcCollapsiblePanel3.Controls.Add(Me.PanelSteamProduction)
        Me.UcCollapsiblePanel3.Controls.Add(Me.Panel2)
        Me.UcCollapsiblePanel3.Curvature = 10
        Me.UcCollapsiblePanel3.CurveMode = CustomPanelControl.CornerCurveMode.Diagonal
        Me.UcCollapsiblePanel3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel3.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.UcCollapsiblePanel3.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanel3.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel3.HeaderCol1 = ""
        Me.UcCollapsiblePanel3.HeaderCol2 = "Base Case"
        Me.UcCollapsiblePanel3.HeaderCol3 = "Proposed Case"
        Me.UcCollapsiblePanel3.HeaderCol4 = ""
        Me.UcCollapsiblePanel3.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanel3.HeaderHeight = 20
        Me.UcCollapsiblePanel3.HeaderIcon = My.Resources.ImagesEquipment.economizer_16x16px
        Me.UcCollapsiblePanel3.HeaderTitle = "Economizer informations"
        Me.UcCollapsiblePanel3.IsCollapisble = True
        Me.UcCollapsiblePanel3.IsExpanded = True
        Me.UcCollapsiblePanel3.Location = New System.Drawing.Point(3, 329)
        Me.UcCollapsiblePanel3.MarginCol1 = 343
        Me.UcCollapsiblePanel3.MarginCol2 = 472
        Me.UcCollapsiblePanel3.MarginCol3 = 621
        Me.UcCollapsiblePanel3.MarginCol4 = 700
        Me.UcCollapsiblePanel3.MarginTitle = 24
        Me.UcCollapsiblePanel3.Name = "UcCollapsiblePanel3"
        Me.HelpProvider1.SetShowHelp(Me.UcCollapsiblePanel3, False)
        Me.UcCollapsiblePanel3.ShowHelp = False
        Me.UcCollapsiblePanel3.ShowMaximize = False
        Me.UcCollapsiblePanel3.Size = New System.Drawing.Size(756, 123)
        Me.UcCollapsiblePanel3.TabIndex = 2
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.PictureBox3)
        Me.Panel3.Controls.Add(Me.UcCoolExchangerDeltaTemperature)
        Me.Panel3.Controls.Add(Me.lblXExchangerDeltaTemperature)
        Me.Panel3.Controls.Add(Me.txtBaseExchangerDeltaTemperature)
        Me.Panel3.Controls.Add(Me.txtProposedExchangerDeltaTemperature)
        Me.Panel3.Location = New System.Drawing.Point(2, 98)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(751, 20)
        Me.Panel3.TabIndex = 3
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(736, 4)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(12, 12)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 824
        Me.PictureBox3.TabStop = False
        '
        'UcCoolExchangerDeltaTemperature
        '
        Me.UcCoolExchangerDeltaTemperature.ColorTheme = GalviNor.Util.Form.ColorThemeType.Blue
        Me.UcCoolExchangerDeltaTemperature.ConserveDefaultValue = False
        Me.UcCoolExchangerDeltaTemperature.DefaultValue = "t/h"
        Me.UcCoolExchangerDeltaTemperature.IgnoreComboBox = False
        Me.UcCoolExchangerDeltaTemperature.Location = New System.Drawing.Point(324, 0)
        Me.UcCoolExchangerDeltaTemperature.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolExchangerDeltaTemperature.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolExchangerDeltaTemperature.Name = "UcCoolExchangerDeltaTemperature"
        Me.UcCoolExchangerDeltaTemperature.ReadOnly = False
        Me.UcCoolExchangerDeltaTemperature.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolExchangerDeltaTemperature.TabIndex = 1
        Me.UcCoolExchangerDeltaTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXExchangerDeltaTemperature
        '
        Me.lblXExchangerDeltaTemperature.AutoSize = True
        Me.lblXExchangerDeltaTemperature.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXExchangerDeltaTemperature.Location = New System.Drawing.Point(23, 3)
        Me.lblXExchangerDeltaTemperature.Name = "lblXExchangerDeltaTemperature"
        Me.lblXExchangerDeltaTemperature.Size = New System.Drawing.Size(148, 13)
        Me.lblXExchangerDeltaTemperature.TabIndex = 0
        Me.lblXExchangerDeltaTemperature.Text = "Exchanger delta temperature"
        '
        'txtBaseExchangerDeltaTemperature
        '
        Me.txtBaseExchangerDeltaTemperature.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseExchangerDeltaTemperature.Name = "txtBaseExchangerDeltaTemperature"
        Me.txtBaseExchangerDeltaTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseExchangerDeltaTemperature.TabIndex = 2
        Me.txtBaseExchangerDeltaTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedExchangerDeltaTemperature
        '
        Me.txtProposedExchangerDeltaTemperature.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedExchangerDeltaTemperature.Name = "txtProposedExchangerDeltaTemperature"
        Me.txtProposedExchangerDeltaTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedExchangerDeltaTemperature.TabIndex = 3
        Me.txtProposedExchangerDeltaTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.chkProposedHasLoop)
        Me.Panel1.Controls.Add(Me.chkBaseHasLoop)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.lblXHasLoop)
        Me.Panel1.Location = New System.Drawing.Point(2, 75)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(751, 20)
        Me.Panel1.TabIndex = 2
        '
        'chkProposedHasLoop
        '
        Me.chkProposedHasLoop.AutoSize = True
        Me.chkProposedHasLoop.Location = New System.Drawing.Point(651, 3)
        Me.chkProposedHasLoop.Name = "chkProposedHasLoop"
        Me.chkProposedHasLoop.Size = New System.Drawing.Size(15, 14)
        Me.chkProposedHasLoop.TabIndex = 2
        Me.chkProposedHasLoop.Tag = "proposed"
        Me.chkProposedHasLoop.UseVisualStyleBackColor = True
        '
        'chkBaseHasLoop
        '
        Me.chkBaseHasLoop.AutoSize = True
        Me.chkBaseHasLoop.Location = New System.Drawing.Point(488, 3)
        Me.chkBaseHasLoop.Name = "chkBaseHasLoop"
        Me.chkBaseHasLoop.Size = New System.Drawing.Size(15, 14)
        Me.chkBaseHasLoop.TabIndex = 1
        Me.chkBaseHasLoop.Tag = "proposed"
        Me.chkBaseHasLoop.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(736, 4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(12, 12)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 824
        Me.PictureBox1.TabStop = False
        '
        'lblXHasLoop
        '
        Me.lblXHasLoop.AutoSize = True
        Me.lblXHasLoop.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXHasLoop.Location = New System.Drawing.Point(23, 3)
        Me.lblXHasLoop.Name = "lblXHasLoop"
        Me.lblXHasLoop.Size = New System.Drawing.Size(30, 13)
        Me.lblXHasLoop.TabIndex = 0
        Me.lblXHasLoop.Text = "Loop"
        '
        'PanelSteamProduction
        '
        Me.PanelSteamProduction.Controls.Add(Me.cmdHelpSteamProduction)
        Me.PanelSteamProduction.Controls.Add(Me.ucCoolApproachTemperature)
        Me.PanelSteamProduction.Controls.Add(Me.lblXApproachTemperature)
        Me.PanelSteamProduction.Controls.Add(Me.txtBaseApproachTemperature)
        Me.PanelSteamProduction.Controls.Add(Me.txtProposedApproachTemperature)
        Me.PanelSteamProduction.Location = New System.Drawing.Point(2, 52)
        Me.PanelSteamProduction.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelSteamProduction.Name = "PanelSteamProduction"
        Me.PanelSteamProduction.Size = New System.Drawing.Size(751, 20)
        Me.PanelSteamProduction.TabIndex = 1
        '
        'cmdHelpSteamProduction
        '
        Me.cmdHelpSteamProduction.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpSteamProduction.Image = CType(resources.GetObject("cmdHelpSteamProduction.Image"), System.Drawing.Image)
        Me.cmdHelpSteamProduction.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpSteamProduction.Name = "cmdHelpSteamProduction"
        Me.cmdHelpSteamProduction.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpSteamProduction.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpSteamProduction.TabIndex = 824
        Me.cmdHelpSteamProduction.TabStop = False
        '
        'ucCoolApproachTemperature
        '
        Me.ucCoolApproachTemperature.ColorTheme = GalviNor.Util.Form.ColorThemeType.Blue
        Me.ucCoolApproachTemperature.ConserveDefaultValue = False
        Me.ucCoolApproachTemperature.DefaultValue = "t/h"
        Me.ucCoolApproachTemperature.IgnoreComboBox = False
        Me.ucCoolApproachTemperature.Location = New System.Drawing.Point(324, 0)
        Me.ucCoolApproachTemperature.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolApproachTemperature.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolApproachTemperature.Name = "ucCoolApproachTemperature"
        Me.ucCoolApproachTemperature.ReadOnly = False
        Me.ucCoolApproachTemperature.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolApproachTemperature.TabIndex = 1
        Me.ucCoolApproachTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXApproachTemperature
        '
        Me.lblXApproachTemperature.AutoSize = True
        Me.lblXApproachTemperature.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXApproachTemperature.Location = New System.Drawing.Point(23, 3)
        Me.lblXApproachTemperature.Name = "lblXApproachTemperature"
        Me.lblXApproachTemperature.Size = New System.Drawing.Size(116, 13)
        Me.lblXApproachTemperature.TabIndex = 0
        Me.lblXApproachTemperature.Text = "Approach temperature"
        '
        'txtBaseApproachTemperature
        '
        Me.txtBaseApproachTemperature.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseApproachTemperature.Name = "txtBaseApproachTemperature"
        Me.txtBaseApproachTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseApproachTemperature.TabIndex = 2
        Me.txtBaseApproachTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedApproachTemperature
        '
        Me.txtProposedApproachTemperature.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedApproachTemperature.Name = "txtProposedApproachTemperature"
        Me.txtProposedApproachTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedApproachTemperature.TabIndex = 3
        Me.txtProposedApproachTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cboProposedEconomizerType)
        Me.Panel2.Controls.Add(Me.cboBaseEconomizerType)
        Me.Panel2.Controls.Add(Me.PictureBox2)
        Me.Panel2.Controls.Add(Me.lblXEconomizerType)
        Me.Panel2.Location = New System.Drawing.Point(2, 28)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(751, 21)
        Me.Panel2.TabIndex = 0
        '
        'cboProposedEconomizerType
        '
        Me.cboProposedEconomizerType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProposedEconomizerType.FormattingEnabled = True
        Me.cboProposedEconomizerType.Location = New System.Drawing.Point(579, 0)
        Me.cboProposedEconomizerType.Name = "cboProposedEconomizerType"
        Me.cboProposedEconomizerType.Size = New System.Drawing.Size(152, 21)
        Me.cboProposedEconomizerType.TabIndex = 2
        '
        'cboBaseEconomizerType
        '
        Me.cboBaseEconomizerType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseEconomizerType.FormattingEnabled = True
        Me.cboBaseEconomizerType.Location = New System.Drawing.Point(421, 0)
        Me.cboBaseEconomizerType.Name = "cboBaseEconomizerType"
        Me.cboBaseEconomizerType.Size = New System.Drawing.Size(152, 21)
        Me.cboBaseEconomizerType.TabIndex = 1
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(736, 4)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(12, 12)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 824
        Me.PictureBox2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox2, "Help")
        '
        'lblXEconomizerType
        '
        Me.lblXEconomizerType.AutoSize = True
        Me.lblXEconomizerType.BackColor = System.Drawing.Color.Transparent
        Me.lblXEconomizerType.Location = New System.Drawing.Point(23, 3)
        Me.lblXEconomizerType.Name = "lblXEconomizerType"
        Me.lblXEconomizerType.Size = New System.Drawing.Size(86, 13)
        Me.lblXEconomizerType.TabIndex = 0
        Me.lblXEconomizerType.Text = "Economizer type"
        Me.lblXEconomizerType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.UcCollapsiblePanel1.CurveMode = CustomPanelControl.CornerCurveMode.Diagonal
        Me.UcCollapsiblePanel1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel1.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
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
        Me.UcCollapsiblePanel1.Location = New System.Drawing.Point(3, 458)
        Me.UcCollapsiblePanel1.MarginCol1 = 352
        Me.UcCollapsiblePanel1.MarginCol2 = 452
        Me.UcCollapsiblePanel1.MarginCol3 = 552
        Me.UcCollapsiblePanel1.MarginCol4 = 659
        Me.UcCollapsiblePanel1.MarginTitle = 24
        Me.UcCollapsiblePanel1.Name = "UcCollapsiblePanel1"
        Me.HelpProvider1.SetShowHelp(Me.UcCollapsiblePanel1, True)
        Me.UcCollapsiblePanel1.ShowHelp = True
        Me.UcCollapsiblePanel1.ShowMaximize = False
        Me.UcCollapsiblePanel1.Size = New System.Drawing.Size(757, 149)
        Me.UcCollapsiblePanel1.TabIndex = 3
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.LineFluegasInletTemperature)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineFlueGasFlowRate)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineFlueGasWaterDewpoint)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineEnergyAvailableInFluegasAboveDewpoint)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineTotalEnergyAvailableFluegas)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 26)
        Me.FlowLayoutPanel1.MaximumSize = New System.Drawing.Size(751, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(751, 120)
        Me.FlowLayoutPanel1.TabIndex = 297
        '
        'LineFluegasInletTemperature
        '
        Me.LineFluegasInletTemperature.AutoSize = True
        Me.LineFluegasInletTemperature.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineFluegasInletTemperature.BaseLeftMargin = 421
        Me.LineFluegasInletTemperature.IsCalculatingDPIOffSet = False
        Me.LineFluegasInletTemperature.Location = New System.Drawing.Point(0, 0)
        Me.LineFluegasInletTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.LineFluegasInletTemperature.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineFluegasInletTemperature.Name = "LineFluegasInletTemperature"
        Me.LineFluegasInletTemperature.Size = New System.Drawing.Size(751, 24)
        Me.LineFluegasInletTemperature.SpaceBetweenTxtBox = 23
        Me.LineFluegasInletTemperature.TabIndex = 0
        Me.LineFluegasInletTemperature.TabStop = False
        Me.LineFluegasInletTemperature.Topic = "Flue gas inlet temperature"
        Me.LineFluegasInletTemperature.TopicLeftMargin = 22
        Me.LineFluegasInletTemperature.TxtBoxWidth = 88
        Me.LineFluegasInletTemperature.UnitLeftMargin = 329
        Me.LineFluegasInletTemperature.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineFluegasInletTemperature.UnitWidth = 65
        '
        'LineFlueGasFlowRate
        '
        Me.LineFlueGasFlowRate.AutoSize = True
        Me.LineFlueGasFlowRate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineFlueGasFlowRate.BaseLeftMargin = 421
        Me.LineFlueGasFlowRate.IsCalculatingDPIOffSet = False
        Me.LineFlueGasFlowRate.Location = New System.Drawing.Point(0, 24)
        Me.LineFlueGasFlowRate.Margin = New System.Windows.Forms.Padding(0)
        Me.LineFlueGasFlowRate.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineFlueGasFlowRate.Name = "LineFlueGasFlowRate"
        Me.LineFlueGasFlowRate.Size = New System.Drawing.Size(751, 24)
        Me.LineFlueGasFlowRate.SpaceBetweenTxtBox = 23
        Me.LineFlueGasFlowRate.TabIndex = 1
        Me.LineFlueGasFlowRate.TabStop = False
        Me.LineFlueGasFlowRate.Topic = "Flue gas flow rate"
        Me.LineFlueGasFlowRate.TopicLeftMargin = 22
        Me.LineFlueGasFlowRate.TxtBoxWidth = 88
        Me.LineFlueGasFlowRate.UnitLeftMargin = 329
        Me.LineFlueGasFlowRate.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineFlueGasFlowRate.UnitWidth = 65
        '
        'LineFlueGasWaterDewpoint
        '
        Me.LineFlueGasWaterDewpoint.AutoSize = True
        Me.LineFlueGasWaterDewpoint.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineFlueGasWaterDewpoint.BaseLeftMargin = 421
        Me.LineFlueGasWaterDewpoint.IsCalculatingDPIOffSet = False
        Me.LineFlueGasWaterDewpoint.Location = New System.Drawing.Point(0, 48)
        Me.LineFlueGasWaterDewpoint.Margin = New System.Windows.Forms.Padding(0)
        Me.LineFlueGasWaterDewpoint.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineFlueGasWaterDewpoint.Name = "LineFlueGasWaterDewpoint"
        Me.LineFlueGasWaterDewpoint.Size = New System.Drawing.Size(751, 24)
        Me.LineFlueGasWaterDewpoint.SpaceBetweenTxtBox = 23
        Me.LineFlueGasWaterDewpoint.TabIndex = 2
        Me.LineFlueGasWaterDewpoint.TabStop = False
        Me.LineFlueGasWaterDewpoint.Topic = "Flue gas water dew point"
        Me.LineFlueGasWaterDewpoint.TopicLeftMargin = 22
        Me.LineFlueGasWaterDewpoint.TxtBoxWidth = 88
        Me.LineFlueGasWaterDewpoint.UnitLeftMargin = 329
        Me.LineFlueGasWaterDewpoint.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineFlueGasWaterDewpoint.UnitWidth = 65
        '
        'LineEnergyAvailableInFluegasAboveDewpoint
        '
        Me.LineEnergyAvailableInFluegasAboveDewpoint.AutoSize = True
        Me.LineEnergyAvailableInFluegasAboveDewpoint.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineEnergyAvailableInFluegasAboveDewpoint.BaseLeftMargin = 421
        Me.LineEnergyAvailableInFluegasAboveDewpoint.IsCalculatingDPIOffSet = False
        Me.LineEnergyAvailableInFluegasAboveDewpoint.Location = New System.Drawing.Point(0, 72)
        Me.LineEnergyAvailableInFluegasAboveDewpoint.Margin = New System.Windows.Forms.Padding(0)
        Me.LineEnergyAvailableInFluegasAboveDewpoint.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineEnergyAvailableInFluegasAboveDewpoint.Name = "LineEnergyAvailableInFluegasAboveDewpoint"
        Me.LineEnergyAvailableInFluegasAboveDewpoint.Size = New System.Drawing.Size(751, 24)
        Me.LineEnergyAvailableInFluegasAboveDewpoint.SpaceBetweenTxtBox = 23
        Me.LineEnergyAvailableInFluegasAboveDewpoint.TabIndex = 3
        Me.LineEnergyAvailableInFluegasAboveDewpoint.TabStop = False
        Me.LineEnergyAvailableInFluegasAboveDewpoint.Topic = "Energy available in flue gas (Above dew point)"
        Me.LineEnergyAvailableInFluegasAboveDewpoint.TopicLeftMargin = 22
        Me.LineEnergyAvailableInFluegasAboveDewpoint.TxtBoxWidth = 88
        Me.LineEnergyAvailableInFluegasAboveDewpoint.UnitLeftMargin = 329
        Me.LineEnergyAvailableInFluegasAboveDewpoint.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineEnergyAvailableInFluegasAboveDewpoint.UnitWidth = 65
        '
        'LineTotalEnergyAvailableFluegas
        '
        Me.LineTotalEnergyAvailableFluegas.AutoSize = True
        Me.LineTotalEnergyAvailableFluegas.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineTotalEnergyAvailableFluegas.BaseLeftMargin = 421
        Me.LineTotalEnergyAvailableFluegas.IsCalculatingDPIOffSet = False
        Me.LineTotalEnergyAvailableFluegas.Location = New System.Drawing.Point(0, 96)
        Me.LineTotalEnergyAvailableFluegas.Margin = New System.Windows.Forms.Padding(0)
        Me.LineTotalEnergyAvailableFluegas.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineTotalEnergyAvailableFluegas.Name = "LineTotalEnergyAvailableFluegas"
        Me.LineTotalEnergyAvailableFluegas.Size = New System.Drawing.Size(751, 24)
        Me.LineTotalEnergyAvailableFluegas.SpaceBetweenTxtBox = 23
        Me.LineTotalEnergyAvailableFluegas.TabIndex = 4
        Me.LineTotalEnergyAvailableFluegas.TabStop = False
        Me.LineTotalEnergyAvailableFluegas.Topic = "Total energy available in flue gas (Cooled to 20°C)"
        Me.LineTotalEnergyAvailableFluegas.TopicLeftMargin = 22
        Me.LineTotalEnergyAvailableFluegas.TxtBoxWidth = 88
        Me.LineTotalEnergyAvailableFluegas.UnitLeftMargin = 329
        Me.LineTotalEnergyAvailableFluegas.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineTotalEnergyAvailableFluegas.UnitWidth = 65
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
        Me.UcCollapsiblePanel6.CurveMode = CustomPanelControl.CornerCurveMode.Diagonal
        Me.UcCollapsiblePanel6.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel6.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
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
        Me.UcCollapsiblePanel6.Location = New System.Drawing.Point(3, 613)
        Me.UcCollapsiblePanel6.MarginCol1 = 352
        Me.UcCollapsiblePanel6.MarginCol2 = 452
        Me.UcCollapsiblePanel6.MarginCol3 = 552
        Me.UcCollapsiblePanel6.MarginCol4 = 659
        Me.UcCollapsiblePanel6.MarginTitle = 24
        Me.UcCollapsiblePanel6.Name = "UcCollapsiblePanel6"
        Me.HelpProvider1.SetShowHelp(Me.UcCollapsiblePanel6, True)
        Me.UcCollapsiblePanel6.ShowHelp = True
        Me.UcCollapsiblePanel6.ShowMaximize = False
        Me.UcCollapsiblePanel6.Size = New System.Drawing.Size(757, 149)
        Me.UcCollapsiblePanel6.TabIndex = 4
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel2.Controls.Add(Me.LineHeatRecoveredAboveDewpoint)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineHeatRecoveryBelowDewpoint)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineFinalFlueGasTemperature)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineRemainingHeat)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineStreamInfo)
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(3, 26)
        Me.FlowLayoutPanel2.MaximumSize = New System.Drawing.Size(751, 0)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(751, 120)
        Me.FlowLayoutPanel2.TabIndex = 297
        '
        'LineHeatRecoveredAboveDewpoint
        '
        Me.LineHeatRecoveredAboveDewpoint.AutoSize = True
        Me.LineHeatRecoveredAboveDewpoint.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineHeatRecoveredAboveDewpoint.BaseLeftMargin = 421
        Me.LineHeatRecoveredAboveDewpoint.IsCalculatingDPIOffSet = False
        Me.LineHeatRecoveredAboveDewpoint.Location = New System.Drawing.Point(0, 0)
        Me.LineHeatRecoveredAboveDewpoint.Margin = New System.Windows.Forms.Padding(0)
        Me.LineHeatRecoveredAboveDewpoint.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineHeatRecoveredAboveDewpoint.Name = "LineHeatRecoveredAboveDewpoint"
        Me.LineHeatRecoveredAboveDewpoint.Size = New System.Drawing.Size(751, 24)
        Me.LineHeatRecoveredAboveDewpoint.SpaceBetweenTxtBox = 23
        Me.LineHeatRecoveredAboveDewpoint.TabIndex = 0
        Me.LineHeatRecoveredAboveDewpoint.TabStop = False
        Me.LineHeatRecoveredAboveDewpoint.Topic = "Heat recovered (Above dew point)"
        Me.LineHeatRecoveredAboveDewpoint.TopicLeftMargin = 22
        Me.LineHeatRecoveredAboveDewpoint.TxtBoxWidth = 88
        Me.LineHeatRecoveredAboveDewpoint.UnitLeftMargin = 329
        Me.LineHeatRecoveredAboveDewpoint.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineHeatRecoveredAboveDewpoint.UnitWidth = 65
        '
        'LineHeatRecoveryBelowDewpoint
        '
        Me.LineHeatRecoveryBelowDewpoint.AutoSize = True
        Me.LineHeatRecoveryBelowDewpoint.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineHeatRecoveryBelowDewpoint.BaseLeftMargin = 421
        Me.LineHeatRecoveryBelowDewpoint.IsCalculatingDPIOffSet = False
        Me.LineHeatRecoveryBelowDewpoint.Location = New System.Drawing.Point(0, 24)
        Me.LineHeatRecoveryBelowDewpoint.Margin = New System.Windows.Forms.Padding(0)
        Me.LineHeatRecoveryBelowDewpoint.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineHeatRecoveryBelowDewpoint.Name = "LineHeatRecoveryBelowDewpoint"
        Me.LineHeatRecoveryBelowDewpoint.Size = New System.Drawing.Size(751, 24)
        Me.LineHeatRecoveryBelowDewpoint.SpaceBetweenTxtBox = 23
        Me.LineHeatRecoveryBelowDewpoint.TabIndex = 1
        Me.LineHeatRecoveryBelowDewpoint.TabStop = False
        Me.LineHeatRecoveryBelowDewpoint.Topic = "Heat recovered (Below dew point)"
        Me.LineHeatRecoveryBelowDewpoint.TopicLeftMargin = 22
        Me.LineHeatRecoveryBelowDewpoint.TxtBoxWidth = 88
        Me.LineHeatRecoveryBelowDewpoint.UnitLeftMargin = 329
        Me.LineHeatRecoveryBelowDewpoint.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineHeatRecoveryBelowDewpoint.UnitWidth = 65
        '
        'LineFinalFlueGasTemperature
        '
        Me.LineFinalFlueGasTemperature.AutoSize = True
        Me.LineFinalFlueGasTemperature.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineFinalFlueGasTemperature.BaseLeftMargin = 421
        Me.LineFinalFlueGasTemperature.IsCalculatingDPIOffSet = False
        Me.LineFinalFlueGasTemperature.Location = New System.Drawing.Point(0, 48)
        Me.LineFinalFlueGasTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.LineFinalFlueGasTemperature.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineFinalFlueGasTemperature.Name = "LineFinalFlueGasTemperature"
        Me.LineFinalFlueGasTemperature.Size = New System.Drawing.Size(751, 24)
        Me.LineFinalFlueGasTemperature.SpaceBetweenTxtBox = 23
        Me.LineFinalFlueGasTemperature.TabIndex = 2
        Me.LineFinalFlueGasTemperature.TabStop = False
        Me.LineFinalFlueGasTemperature.Topic = "Flue gas outlet temperature"
        Me.LineFinalFlueGasTemperature.TopicLeftMargin = 22
        Me.LineFinalFlueGasTemperature.TxtBoxWidth = 88
        Me.LineFinalFlueGasTemperature.UnitLeftMargin = 329
        Me.LineFinalFlueGasTemperature.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineFinalFlueGasTemperature.UnitWidth = 65
        '
        'LineRemainingHeat
        '
        Me.LineRemainingHeat.AutoSize = True
        Me.LineRemainingHeat.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineRemainingHeat.BaseLeftMargin = 421
        Me.LineRemainingHeat.IsCalculatingDPIOffSet = False
        Me.LineRemainingHeat.Location = New System.Drawing.Point(0, 72)
        Me.LineRemainingHeat.Margin = New System.Windows.Forms.Padding(0)
        Me.LineRemainingHeat.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineRemainingHeat.Name = "LineRemainingHeat"
        Me.LineRemainingHeat.Size = New System.Drawing.Size(751, 24)
        Me.LineRemainingHeat.SpaceBetweenTxtBox = 23
        Me.LineRemainingHeat.TabIndex = 3
        Me.LineRemainingHeat.TabStop = False
        Me.LineRemainingHeat.Topic = "Remaining energy available (Cooled to 20°C)"
        Me.LineRemainingHeat.TopicLeftMargin = 22
        Me.LineRemainingHeat.TxtBoxWidth = 88
        Me.LineRemainingHeat.UnitLeftMargin = 329
        Me.LineRemainingHeat.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineRemainingHeat.UnitWidth = 65
        '
        'LineStreamInfo
        '
        Me.LineStreamInfo.AutoSize = True
        Me.LineStreamInfo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineStreamInfo.BaseLeftMargin = 421
        Me.LineStreamInfo.IsCalculatingDPIOffSet = False
        Me.LineStreamInfo.Location = New System.Drawing.Point(0, 96)
        Me.LineStreamInfo.Margin = New System.Windows.Forms.Padding(0)
        Me.LineStreamInfo.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineStreamInfo.Name = "LineStreamInfo"
        Me.LineStreamInfo.Size = New System.Drawing.Size(751, 24)
        Me.LineStreamInfo.SpaceBetweenTxtBox = 23
        Me.LineStreamInfo.TabIndex = 4
        Me.LineStreamInfo.TabStop = False
        Me.LineStreamInfo.Topic = "Stream name"
        Me.LineStreamInfo.TopicLeftMargin = 22
        Me.LineStreamInfo.TxtBoxWidth = 88
        Me.LineStreamInfo.UnitLeftMargin = 329
        Me.LineStreamInfo.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineStreamInfo.UnitWidth = 65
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
        Me.UcEquipmentBar1.Size = New System.Drawing.Size(805, 31)
        Me.UcEquipmentBar1.TabIndex = 1
        '
        'frmEconomizer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(805, 868)
        Me.Controls.Add(Me.UcEquipmentBar1)
        Me.Controls.Add(Me.FlowLayoutPanel3)
        Me.DoubleBuffered = True
        Me.Name = "frmEconomizer"
        Me.Text = "frmEconomizer"
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.UcCollapsiblePanel2.ResumeLayout(False)
        Me.PanelEconomizersAssociatedWithThisCondensingEconomizer.ResumeLayout(False)
        Me.PanelEconomizersAssociatedWithThisCondensingEconomizer.PerformLayout()
        CType(Me.cmdHelpEconomizerAssociatedWithThisCondensingEconomizer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBoilersConnectedToThisCondensingEconomizer.ResumeLayout(False)
        Me.PanelBoilersConnectedToThisCondensingEconomizer.PerformLayout()
        CType(Me.cmdHelpBoilerConnectedToCondensingEconomizer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanel4.ResumeLayout(False)
        Me.UcCollapsiblePanel4.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelUseBaseCaseHeatExchanger.ResumeLayout(False)
        Me.PanelUseBaseCaseHeatExchanger.PerformLayout()
        CType(Me.cmdHelpUseBaseCase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelStreamName.ResumeLayout(False)
        Me.PanelStreamName.PerformLayout()
        CType(Me.cmdHelpStreamName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanel3.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSteamProduction.ResumeLayout(False)
        Me.PanelSteamProduction.PerformLayout()
        CType(Me.cmdHelpSteamProduction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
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
