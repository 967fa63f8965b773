Namespace Boiler_Room.Deaerator_System
Partial Class frmDeaerator
    Inherits System.Windows.Forms.Form

    'NOTE : The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDeaerator))
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel
        Me.UcCollapsiblePanel2 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
        Me.PanelBoilersConnectedToThisDeaerator = New System.Windows.Forms.Panel
        Me.cmdHelpBoilerConnectedToThisDeaerator = New System.Windows.Forms.PictureBox
        Me.ProposedBoilers = New GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckableEquipments
        Me.BaseBoilers = New GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckableEquipments
        Me.Label15 = New System.Windows.Forms.Label
        Me.UcCollapsiblePanel4 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
        Me.PanelRadioProposed = New System.Windows.Forms.Panel
        Me.radioProposedTemperature = New System.Windows.Forms.RadioButton
        Me.radioProposedPressure = New System.Windows.Forms.RadioButton
        Me.PanelRadioBase = New System.Windows.Forms.Panel
        Me.radioBaseTemperature = New System.Windows.Forms.RadioButton
        Me.radioBasePressure = New System.Windows.Forms.RadioButton
        Me.PanelFeedwaterName = New System.Windows.Forms.Panel
        Me.cmdHelpFeedwaterName = New System.Windows.Forms.PictureBox
        Me.cmdProposedShowFeedWater = New System.Windows.Forms.Button
        Me.cmdBaseShowFeedWater = New System.Windows.Forms.Button
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.cboProposedFeedWaterName = New System.Windows.Forms.ComboBox
        Me.cboBaseFeedWaterName = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.PanelOperatingTemperature = New System.Windows.Forms.Panel
        Me.cmdHelpOperatingTemp = New System.Windows.Forms.PictureBox
        Me.ucCoolOperatingTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.lblXOperatingTemperature = New System.Windows.Forms.Label
        Me.txtBaseOperatingTemperature = New System.Windows.Forms.TextBox
        Me.txtProposedOperatingTemperature = New System.Windows.Forms.TextBox
        Me.PanelOperatingPressure = New System.Windows.Forms.Panel
        Me.txtBasePressure = New System.Windows.Forms.TextBox
        Me.txtProposedPressure = New System.Windows.Forms.TextBox
        Me.cmdHelpOperatingPressure = New System.Windows.Forms.PictureBox
        Me.ucCoolOperatingPressure = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.lblXOperatingPressure = New System.Windows.Forms.Label
        Me.ucCollapsibleVent = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
        Me.PanelSpecificValue = New System.Windows.Forms.Panel
        Me.txtBaseSpecificValue = New System.Windows.Forms.TextBox
        Me.txtProposedSpecificValue = New System.Windows.Forms.TextBox
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.ucCoolSpecificValueUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.lblXSpecificValue = New System.Windows.Forms.Label
        Me.PanelOrificeDiametre = New System.Windows.Forms.Panel
        Me.cboProposedOrificeDiametre = New System.Windows.Forms.ComboBox
        Me.cboBaseOrificeDiametre = New System.Windows.Forms.ComboBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.lblXOrificeDiametre = New System.Windows.Forms.Label
        Me.PanelVentDiametre = New System.Windows.Forms.Panel
        Me.cboProposedVentDiametre = New System.Windows.Forms.ComboBox
        Me.cboBaseVentDiametre = New System.Windows.Forms.ComboBox
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.lblXVentDiametre = New System.Windows.Forms.Label
        Me.PanelVentLength = New System.Windows.Forms.Panel
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.ucCoolVentLengthUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.lblXVentLength = New System.Windows.Forms.Label
        Me.txtBaseVentLength = New System.Windows.Forms.TextBox
        Me.txtProposedVentLength = New System.Windows.Forms.TextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.cboProposedEstimation = New System.Windows.Forms.ComboBox
        Me.cboBaseEstimation = New System.Windows.Forms.ComboBox
        Me.lblXVentFlowEstimation = New System.Windows.Forms.Label
        Me.UcCollapsiblePanel1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
        Me.ucLineSteamUsed = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
        Me.ucLineSteamToAtmosphere = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
        Me.ucLineInletTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
        Me.ucLineOutletFlow = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.UcEquipmentBar1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.UcCollapsiblePanel2.SuspendLayout()
        Me.PanelBoilersConnectedToThisDeaerator.SuspendLayout()
        CType(Me.cmdHelpBoilerConnectedToThisDeaerator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanel4.SuspendLayout()
        Me.PanelRadioProposed.SuspendLayout()
        Me.PanelRadioBase.SuspendLayout()
        Me.PanelFeedwaterName.SuspendLayout()
        CType(Me.cmdHelpFeedwaterName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelOperatingTemperature.SuspendLayout()
        CType(Me.cmdHelpOperatingTemp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelOperatingPressure.SuspendLayout()
        CType(Me.cmdHelpOperatingPressure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ucCollapsibleVent.SuspendLayout()
        Me.PanelSpecificValue.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelOrificeDiametre.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelVentDiametre.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelVentLength.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanel1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel3.Controls.Add(Me.UcCollapsiblePanel2)
        Me.FlowLayoutPanel3.Controls.Add(Me.UcCollapsiblePanel4)
        Me.FlowLayoutPanel3.Controls.Add(Me.ucCollapsibleVent)
        Me.FlowLayoutPanel3.Controls.Add(Me.UcCollapsiblePanel1)
        Me.FlowLayoutPanel3.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(1, 37)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(766, 562)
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
        Me.UcCollapsiblePanel2.Controls.Add(Me.PanelBoilersConnectedToThisDeaerator)
        Me.UcCollapsiblePanel2.Curvature = 10
        Me.UcCollapsiblePanel2.CurveMode = CType(3, CustomPanelControl.CornerCurveMode)
        Me.UcCollapsiblePanel2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel2.GradientMode = CType(2, CustomPanelControl.LinearGradientMode)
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
        Me.UcCollapsiblePanel2.Size = New System.Drawing.Size(756, 108)
        Me.UcCollapsiblePanel2.TabIndex = 0
        '
        'PanelBoilersConnectedToThisDeaerator
        '
        Me.PanelBoilersConnectedToThisDeaerator.Controls.Add(Me.cmdHelpBoilerConnectedToThisDeaerator)
        Me.PanelBoilersConnectedToThisDeaerator.Controls.Add(Me.ProposedBoilers)
        Me.PanelBoilersConnectedToThisDeaerator.Controls.Add(Me.BaseBoilers)
        Me.PanelBoilersConnectedToThisDeaerator.Controls.Add(Me.Label15)
        Me.PanelBoilersConnectedToThisDeaerator.Location = New System.Drawing.Point(2, 20)
        Me.PanelBoilersConnectedToThisDeaerator.Name = "PanelBoilersConnectedToThisDeaerator"
        Me.PanelBoilersConnectedToThisDeaerator.Size = New System.Drawing.Size(751, 84)
        Me.PanelBoilersConnectedToThisDeaerator.TabIndex = 0
        '
        'cmdHelpBoilerConnectedToThisDeaerator
        '
        Me.cmdHelpBoilerConnectedToThisDeaerator.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpBoilerConnectedToThisDeaerator.Image = CType(resources.GetObject("cmdHelpBoilerConnectedToThisDeaerator.Image"), System.Drawing.Image)
        Me.cmdHelpBoilerConnectedToThisDeaerator.Location = New System.Drawing.Point(736, 39)
        Me.cmdHelpBoilerConnectedToThisDeaerator.Name = "cmdHelpBoilerConnectedToThisDeaerator"
        Me.cmdHelpBoilerConnectedToThisDeaerator.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpBoilerConnectedToThisDeaerator.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpBoilerConnectedToThisDeaerator.TabIndex = 823
        Me.cmdHelpBoilerConnectedToThisDeaerator.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpBoilerConnectedToThisDeaerator, "Help")
        '
        'ProposedBoilers
        '
        Me.ProposedBoilers.AllItems = CType(resources.GetObject("ProposedBoilers.AllItems"), System.Collections.Generic.List(Of String))
        Me.ProposedBoilers.AutoScroll = True
        Me.ProposedBoilers.BackColor = System.Drawing.Color.Transparent
        Me.ProposedBoilers.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ProposedBoilers.CheckedItems = CType(resources.GetObject("ProposedBoilers.CheckedItems"), System.Collections.Generic.List(Of String))
        Me.ProposedBoilers.DisabledItems = CType(resources.GetObject("ProposedBoilers.DisabledItems"), System.Collections.Generic.List(Of String))
        Me.ProposedBoilers.Location = New System.Drawing.Point(579, 3)
        Me.ProposedBoilers.Margin = New System.Windows.Forms.Padding(0)
        Me.ProposedBoilers.Name = "ProposedBoilers"
        Me.ProposedBoilers.Size = New System.Drawing.Size(152, 78)
        Me.ProposedBoilers.TabIndex = 2
        '
        'BaseBoilers
        '
        Me.BaseBoilers.AllItems = CType(resources.GetObject("BaseBoilers.AllItems"), System.Collections.Generic.List(Of String))
        Me.BaseBoilers.AutoScroll = True
        Me.BaseBoilers.BackColor = System.Drawing.Color.Transparent
        Me.BaseBoilers.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.BaseBoilers.CheckedItems = CType(resources.GetObject("BaseBoilers.CheckedItems"), System.Collections.Generic.List(Of String))
        Me.BaseBoilers.DisabledItems = CType(resources.GetObject("BaseBoilers.DisabledItems"), System.Collections.Generic.List(Of String))
        Me.BaseBoilers.Location = New System.Drawing.Point(421, 3)
        Me.BaseBoilers.Margin = New System.Windows.Forms.Padding(0)
        Me.BaseBoilers.Name = "BaseBoilers"
        Me.BaseBoilers.Size = New System.Drawing.Size(152, 78)
        Me.BaseBoilers.TabIndex = 1
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(23, 23)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(183, 13)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Boiler(s) connected to this deaerator"
        '
        'UcCollapsiblePanel4
        '
        Me.UcCollapsiblePanel4.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel4.CalculateDPIOffSet = False
        Me.UcCollapsiblePanel4.CanCopyImage = True
        Me.UcCollapsiblePanel4.Controls.Add(Me.PanelRadioProposed)
        Me.UcCollapsiblePanel4.Controls.Add(Me.PanelRadioBase)
        Me.UcCollapsiblePanel4.Controls.Add(Me.PanelFeedwaterName)
        Me.UcCollapsiblePanel4.Controls.Add(Me.PanelOperatingTemperature)
        Me.UcCollapsiblePanel4.Controls.Add(Me.PanelOperatingPressure)
        Me.UcCollapsiblePanel4.Curvature = 10
        Me.UcCollapsiblePanel4.CurveMode = CType(3, CustomPanelControl.CornerCurveMode)
        Me.UcCollapsiblePanel4.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel4.GradientMode = CType(2, CustomPanelControl.LinearGradientMode)
        Me.UcCollapsiblePanel4.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanel4.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.HeaderCol1 = "Unit"
        Me.UcCollapsiblePanel4.HeaderCol2 = "Base Case"
        Me.UcCollapsiblePanel4.HeaderCol3 = "Proposed Case"
        Me.UcCollapsiblePanel4.HeaderCol4 = ""
        Me.UcCollapsiblePanel4.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanel4.HeaderHeight = 20
        Me.UcCollapsiblePanel4.HeaderIcon = CType(resources.GetObject("UcCollapsiblePanel4.HeaderIcon"), System.Drawing.Image)
        Me.UcCollapsiblePanel4.HeaderTitle = "Deaerator Information"
        Me.UcCollapsiblePanel4.IsCollapisble = True
        Me.UcCollapsiblePanel4.IsExpanded = True
        Me.UcCollapsiblePanel4.Location = New System.Drawing.Point(3, 117)
        Me.UcCollapsiblePanel4.MarginCol1 = 343
        Me.UcCollapsiblePanel4.MarginCol2 = 472
        Me.UcCollapsiblePanel4.MarginCol3 = 621
        Me.UcCollapsiblePanel4.MarginCol4 = 700
        Me.UcCollapsiblePanel4.MarginTitle = 24
        Me.UcCollapsiblePanel4.Name = "UcCollapsiblePanel4"
        Me.HelpProvider1.SetShowHelp(Me.UcCollapsiblePanel4, False)
        Me.UcCollapsiblePanel4.ShowHelp = False
        Me.UcCollapsiblePanel4.ShowMaximize = False
        Me.UcCollapsiblePanel4.Size = New System.Drawing.Size(756, 98)
        Me.UcCollapsiblePanel4.TabIndex = 1
        '
        'PanelRadioProposed
        '
        Me.PanelRadioProposed.Controls.Add(Me.radioProposedTemperature)
        Me.PanelRadioProposed.Controls.Add(Me.radioProposedPressure)
        Me.PanelRadioProposed.Location = New System.Drawing.Point(581, 27)
        Me.PanelRadioProposed.Name = "PanelRadioProposed"
        Me.PanelRadioProposed.Size = New System.Drawing.Size(17, 44)
        Me.PanelRadioProposed.TabIndex = 826
        '
        'radioProposedTemperature
        '
        Me.radioProposedTemperature.AutoSize = True
        Me.radioProposedTemperature.Checked = True
        Me.radioProposedTemperature.Location = New System.Drawing.Point(2, 7)
        Me.radioProposedTemperature.Name = "radioProposedTemperature"
        Me.radioProposedTemperature.Size = New System.Drawing.Size(14, 13)
        Me.radioProposedTemperature.TabIndex = 0
        Me.radioProposedTemperature.TabStop = True
        Me.radioProposedTemperature.UseVisualStyleBackColor = True
        '
        'radioProposedPressure
        '
        Me.radioProposedPressure.AutoSize = True
        Me.radioProposedPressure.Location = New System.Drawing.Point(2, 26)
        Me.radioProposedPressure.Name = "radioProposedPressure"
        Me.radioProposedPressure.Size = New System.Drawing.Size(14, 13)
        Me.radioProposedPressure.TabIndex = 1
        Me.radioProposedPressure.UseVisualStyleBackColor = True
        '
        'PanelRadioBase
        '
        Me.PanelRadioBase.Controls.Add(Me.radioBaseTemperature)
        Me.PanelRadioBase.Controls.Add(Me.radioBasePressure)
        Me.PanelRadioBase.Location = New System.Drawing.Point(423, 27)
        Me.PanelRadioBase.Name = "PanelRadioBase"
        Me.PanelRadioBase.Size = New System.Drawing.Size(17, 44)
        Me.PanelRadioBase.TabIndex = 825
        '
        'radioBaseTemperature
        '
        Me.radioBaseTemperature.AutoSize = True
        Me.radioBaseTemperature.Checked = True
        Me.radioBaseTemperature.Location = New System.Drawing.Point(2, 7)
        Me.radioBaseTemperature.Name = "radioBaseTemperature"
        Me.radioBaseTemperature.Size = New System.Drawing.Size(14, 13)
        Me.radioBaseTemperature.TabIndex = 0
        Me.radioBaseTemperature.TabStop = True
        Me.radioBaseTemperature.UseVisualStyleBackColor = True
        '
        'radioBasePressure
        '
        Me.radioBasePressure.AutoSize = True
        Me.radioBasePressure.Location = New System.Drawing.Point(2, 26)
        Me.radioBasePressure.Name = "radioBasePressure"
        Me.radioBasePressure.Size = New System.Drawing.Size(14, 13)
        Me.radioBasePressure.TabIndex = 1
        Me.radioBasePressure.UseVisualStyleBackColor = True
        '
        'PanelFeedwaterName
        '
        Me.PanelFeedwaterName.Controls.Add(Me.cmdHelpFeedwaterName)
        Me.PanelFeedwaterName.Controls.Add(Me.cmdProposedShowFeedWater)
        Me.PanelFeedwaterName.Controls.Add(Me.cmdBaseShowFeedWater)
        Me.PanelFeedwaterName.Controls.Add(Me.PictureBox2)
        Me.PanelFeedwaterName.Controls.Add(Me.cboProposedFeedWaterName)
        Me.PanelFeedwaterName.Controls.Add(Me.cboBaseFeedWaterName)
        Me.PanelFeedwaterName.Controls.Add(Me.Label3)
        Me.PanelFeedwaterName.Location = New System.Drawing.Point(2, 74)
        Me.PanelFeedwaterName.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelFeedwaterName.Name = "PanelFeedwaterName"
        Me.PanelFeedwaterName.Size = New System.Drawing.Size(751, 21)
        Me.PanelFeedwaterName.TabIndex = 2
        '
        'cmdHelpFeedwaterName
        '
        Me.cmdHelpFeedwaterName.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpFeedwaterName.Image = CType(resources.GetObject("cmdHelpFeedwaterName.Image"), System.Drawing.Image)
        Me.cmdHelpFeedwaterName.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpFeedwaterName.Name = "cmdHelpFeedwaterName"
        Me.cmdHelpFeedwaterName.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpFeedwaterName.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpFeedwaterName.TabIndex = 826
        Me.cmdHelpFeedwaterName.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpFeedwaterName, "Help")
        '
        'cmdProposedShowFeedWater
        '
        Me.cmdProposedShowFeedWater.AutoSize = True
        Me.cmdProposedShowFeedWater.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdProposedShowFeedWater.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdProposedShowFeedWater.FlatAppearance.BorderSize = 0
        Me.cmdProposedShowFeedWater.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdProposedShowFeedWater.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdProposedShowFeedWater.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.cmdProposedShowFeedWater.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdProposedShowFeedWater.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProposedShowFeedWater.Image = CType(resources.GetObject("cmdProposedShowFeedWater.Image"), System.Drawing.Image)
        Me.cmdProposedShowFeedWater.Location = New System.Drawing.Point(710, 0)
        Me.cmdProposedShowFeedWater.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdProposedShowFeedWater.Name = "cmdProposedShowFeedWater"
        Me.cmdProposedShowFeedWater.Size = New System.Drawing.Size(22, 22)
        Me.cmdProposedShowFeedWater.TabIndex = 4
        Me.cmdProposedShowFeedWater.Tag = "proposed"
        Me.cmdProposedShowFeedWater.UseVisualStyleBackColor = True
        '
        'cmdBaseShowFeedWater
        '
        Me.cmdBaseShowFeedWater.AutoSize = True
        Me.cmdBaseShowFeedWater.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdBaseShowFeedWater.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdBaseShowFeedWater.FlatAppearance.BorderSize = 0
        Me.cmdBaseShowFeedWater.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdBaseShowFeedWater.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdBaseShowFeedWater.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.cmdBaseShowFeedWater.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBaseShowFeedWater.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBaseShowFeedWater.Image = CType(resources.GetObject("cmdBaseShowFeedWater.Image"), System.Drawing.Image)
        Me.cmdBaseShowFeedWater.Location = New System.Drawing.Point(552, 0)
        Me.cmdBaseShowFeedWater.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdBaseShowFeedWater.Name = "cmdBaseShowFeedWater"
        Me.cmdBaseShowFeedWater.Size = New System.Drawing.Size(22, 22)
        Me.cmdBaseShowFeedWater.TabIndex = 2
        Me.cmdBaseShowFeedWater.Tag = "base"
        Me.cmdBaseShowFeedWater.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(26, 1)
        Me.PictureBox2.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(17, 17)
        Me.PictureBox2.TabIndex = 119
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Tag = "base"
        '
        'cboProposedFeedWaterName
        '
        Me.cboProposedFeedWaterName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProposedFeedWaterName.FormattingEnabled = True
        Me.cboProposedFeedWaterName.Location = New System.Drawing.Point(579, 0)
        Me.cboProposedFeedWaterName.Margin = New System.Windows.Forms.Padding(0)
        Me.cboProposedFeedWaterName.Name = "cboProposedFeedWaterName"
        Me.cboProposedFeedWaterName.Size = New System.Drawing.Size(129, 21)
        Me.cboProposedFeedWaterName.TabIndex = 3
        Me.cboProposedFeedWaterName.Tag = "proposed"
        '
        'cboBaseFeedWaterName
        '
        Me.cboBaseFeedWaterName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseFeedWaterName.FormattingEnabled = True
        Me.cboBaseFeedWaterName.Location = New System.Drawing.Point(421, 0)
        Me.cboBaseFeedWaterName.Margin = New System.Windows.Forms.Padding(0)
        Me.cboBaseFeedWaterName.Name = "cboBaseFeedWaterName"
        Me.cboBaseFeedWaterName.Size = New System.Drawing.Size(129, 21)
        Me.cboBaseFeedWaterName.TabIndex = 1
        Me.cboBaseFeedWaterName.Tag = "base"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(43, 3)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Tag = "base"
        Me.Label3.Text = "Feedwater name"
        '
        'PanelOperatingTemperature
        '
        Me.PanelOperatingTemperature.Controls.Add(Me.cmdHelpOperatingTemp)
        Me.PanelOperatingTemperature.Controls.Add(Me.ucCoolOperatingTemperature)
        Me.PanelOperatingTemperature.Controls.Add(Me.lblXOperatingTemperature)
        Me.PanelOperatingTemperature.Controls.Add(Me.txtBaseOperatingTemperature)
        Me.PanelOperatingTemperature.Controls.Add(Me.txtProposedOperatingTemperature)
        Me.PanelOperatingTemperature.Location = New System.Drawing.Point(2, 28)
        Me.PanelOperatingTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelOperatingTemperature.Name = "PanelOperatingTemperature"
        Me.PanelOperatingTemperature.Size = New System.Drawing.Size(751, 20)
        Me.PanelOperatingTemperature.TabIndex = 0
        '
        'cmdHelpOperatingTemp
        '
        Me.cmdHelpOperatingTemp.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpOperatingTemp.Image = CType(resources.GetObject("cmdHelpOperatingTemp.Image"), System.Drawing.Image)
        Me.cmdHelpOperatingTemp.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpOperatingTemp.Name = "cmdHelpOperatingTemp"
        Me.cmdHelpOperatingTemp.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpOperatingTemp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpOperatingTemp.TabIndex = 824
        Me.cmdHelpOperatingTemp.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpOperatingTemp, "Help")
        '
        'ucCoolOperatingTemperature
        '
        Me.ucCoolOperatingTemperature.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.ucCoolOperatingTemperature.ConserveDefaultValue = False
        Me.ucCoolOperatingTemperature.DefaultValue = "°C"
        Me.ucCoolOperatingTemperature.IgnoreComboBox = False
        Me.ucCoolOperatingTemperature.Location = New System.Drawing.Point(321, 0)
        Me.ucCoolOperatingTemperature.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolOperatingTemperature.MinimumSize = New System.Drawing.Size(51, 21)
        Me.ucCoolOperatingTemperature.Name = "ucCoolOperatingTemperature"
        Me.ucCoolOperatingTemperature.ReadOnly = False
        Me.ucCoolOperatingTemperature.Size = New System.Drawing.Size(51, 21)
        Me.ucCoolOperatingTemperature.TabIndex = 1
        Me.ucCoolOperatingTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXOperatingTemperature
        '
        Me.lblXOperatingTemperature.AutoSize = True
        Me.lblXOperatingTemperature.Location = New System.Drawing.Point(23, 3)
        Me.lblXOperatingTemperature.Name = "lblXOperatingTemperature"
        Me.lblXOperatingTemperature.Size = New System.Drawing.Size(118, 13)
        Me.lblXOperatingTemperature.TabIndex = 0
        Me.lblXOperatingTemperature.Tag = "base"
        Me.lblXOperatingTemperature.Text = "Operating temperature"
        '
        'txtBaseOperatingTemperature
        '
        Me.txtBaseOperatingTemperature.Location = New System.Drawing.Point(438, 0)
        Me.txtBaseOperatingTemperature.Name = "txtBaseOperatingTemperature"
        Me.txtBaseOperatingTemperature.Size = New System.Drawing.Size(133, 20)
        Me.txtBaseOperatingTemperature.TabIndex = 2
        Me.txtBaseOperatingTemperature.Tag = "base"
        Me.txtBaseOperatingTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedOperatingTemperature
        '
        Me.txtProposedOperatingTemperature.Location = New System.Drawing.Point(596, 0)
        Me.txtProposedOperatingTemperature.Name = "txtProposedOperatingTemperature"
        Me.txtProposedOperatingTemperature.Size = New System.Drawing.Size(133, 20)
        Me.txtProposedOperatingTemperature.TabIndex = 3
        Me.txtProposedOperatingTemperature.Tag = "proposed"
        Me.txtProposedOperatingTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelOperatingPressure
        '
        Me.PanelOperatingPressure.Controls.Add(Me.txtBasePressure)
        Me.PanelOperatingPressure.Controls.Add(Me.txtProposedPressure)
        Me.PanelOperatingPressure.Controls.Add(Me.cmdHelpOperatingPressure)
        Me.PanelOperatingPressure.Controls.Add(Me.ucCoolOperatingPressure)
        Me.PanelOperatingPressure.Controls.Add(Me.lblXOperatingPressure)
        Me.PanelOperatingPressure.Location = New System.Drawing.Point(2, 51)
        Me.PanelOperatingPressure.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelOperatingPressure.Name = "PanelOperatingPressure"
        Me.PanelOperatingPressure.Size = New System.Drawing.Size(751, 20)
        Me.PanelOperatingPressure.TabIndex = 1
        '
        'txtBasePressure
        '
        Me.txtBasePressure.Location = New System.Drawing.Point(438, 0)
        Me.txtBasePressure.Name = "txtBasePressure"
        Me.txtBasePressure.Size = New System.Drawing.Size(133, 20)
        Me.txtBasePressure.TabIndex = 826
        Me.txtBasePressure.Tag = "base"
        Me.txtBasePressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedPressure
        '
        Me.txtProposedPressure.Location = New System.Drawing.Point(596, 0)
        Me.txtProposedPressure.Name = "txtProposedPressure"
        Me.txtProposedPressure.Size = New System.Drawing.Size(133, 20)
        Me.txtProposedPressure.TabIndex = 827
        Me.txtProposedPressure.Tag = "proposed"
        Me.txtProposedPressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdHelpOperatingPressure
        '
        Me.cmdHelpOperatingPressure.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpOperatingPressure.Image = CType(resources.GetObject("cmdHelpOperatingPressure.Image"), System.Drawing.Image)
        Me.cmdHelpOperatingPressure.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpOperatingPressure.Name = "cmdHelpOperatingPressure"
        Me.cmdHelpOperatingPressure.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpOperatingPressure.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpOperatingPressure.TabIndex = 825
        Me.cmdHelpOperatingPressure.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpOperatingPressure, "Help")
        '
        'ucCoolOperatingPressure
        '
        Me.ucCoolOperatingPressure.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.ucCoolOperatingPressure.ConserveDefaultValue = False
        Me.ucCoolOperatingPressure.DefaultValue = "kPa(g)"
        Me.ucCoolOperatingPressure.IgnoreComboBox = False
        Me.ucCoolOperatingPressure.Location = New System.Drawing.Point(321, 0)
        Me.ucCoolOperatingPressure.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolOperatingPressure.MinimumSize = New System.Drawing.Size(51, 21)
        Me.ucCoolOperatingPressure.Name = "ucCoolOperatingPressure"
        Me.ucCoolOperatingPressure.ReadOnly = False
        Me.ucCoolOperatingPressure.Size = New System.Drawing.Size(51, 21)
        Me.ucCoolOperatingPressure.TabIndex = 1
        Me.ucCoolOperatingPressure.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXOperatingPressure
        '
        Me.lblXOperatingPressure.AutoSize = True
        Me.lblXOperatingPressure.Location = New System.Drawing.Point(23, 3)
        Me.lblXOperatingPressure.Name = "lblXOperatingPressure"
        Me.lblXOperatingPressure.Size = New System.Drawing.Size(100, 13)
        Me.lblXOperatingPressure.TabIndex = 0
        Me.lblXOperatingPressure.Tag = "base"
        Me.lblXOperatingPressure.Text = "Operating pressure"
        '
        'ucCollapsibleVent
        '
        Me.ucCollapsibleVent.AutoSize = True
        Me.ucCollapsibleVent.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ucCollapsibleVent.BackColor = System.Drawing.SystemColors.Control
        Me.ucCollapsibleVent.BackColor2 = System.Drawing.SystemColors.Control
        Me.ucCollapsibleVent.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ucCollapsibleVent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ucCollapsibleVent.CalculateDPIOffSet = False
        Me.ucCollapsibleVent.CanCopyImage = True
        Me.ucCollapsibleVent.Controls.Add(Me.PanelSpecificValue)
        Me.ucCollapsibleVent.Controls.Add(Me.PanelOrificeDiametre)
        Me.ucCollapsibleVent.Controls.Add(Me.PanelVentDiametre)
        Me.ucCollapsibleVent.Controls.Add(Me.PanelVentLength)
        Me.ucCollapsibleVent.Controls.Add(Me.Panel1)
        Me.ucCollapsibleVent.Curvature = 10
        Me.ucCollapsibleVent.CurveMode = CType(3, CustomPanelControl.CornerCurveMode)
        Me.ucCollapsibleVent.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.ucCollapsibleVent.GradientMode = CType(2, CustomPanelControl.LinearGradientMode)
        Me.ucCollapsibleVent.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.ucCollapsibleVent.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.ucCollapsibleVent.HeaderCol1 = "Unit"
        Me.ucCollapsibleVent.HeaderCol2 = "Base Case"
        Me.ucCollapsibleVent.HeaderCol3 = "Proposed Case"
        Me.ucCollapsibleVent.HeaderCol4 = ""
        Me.ucCollapsibleVent.HeaderForeColor = System.Drawing.Color.White
        Me.ucCollapsibleVent.HeaderHeight = 20
        Me.ucCollapsibleVent.HeaderIcon = CType(resources.GetObject("ucCollapsibleVent.HeaderIcon"), System.Drawing.Image)
        Me.ucCollapsibleVent.HeaderTitle = "*Vent information*"
        Me.ucCollapsibleVent.IsCollapisble = True
        Me.ucCollapsibleVent.IsExpanded = True
        Me.ucCollapsibleVent.Location = New System.Drawing.Point(3, 221)
        Me.ucCollapsibleVent.MarginCol1 = 343
        Me.ucCollapsibleVent.MarginCol2 = 472
        Me.ucCollapsibleVent.MarginCol3 = 621
        Me.ucCollapsibleVent.MarginCol4 = 700
        Me.ucCollapsibleVent.MarginTitle = 24
        Me.ucCollapsibleVent.Name = "ucCollapsibleVent"
        Me.HelpProvider1.SetShowHelp(Me.ucCollapsibleVent, False)
        Me.ucCollapsibleVent.ShowHelp = False
        Me.ucCollapsibleVent.ShowMaximize = False
        Me.ucCollapsibleVent.Size = New System.Drawing.Size(756, 153)
        Me.ucCollapsibleVent.TabIndex = 2
        '
        'PanelSpecificValue
        '
        Me.PanelSpecificValue.Controls.Add(Me.txtBaseSpecificValue)
        Me.PanelSpecificValue.Controls.Add(Me.txtProposedSpecificValue)
        Me.PanelSpecificValue.Controls.Add(Me.PictureBox6)
        Me.PanelSpecificValue.Controls.Add(Me.ucCoolSpecificValueUnit)
        Me.PanelSpecificValue.Controls.Add(Me.lblXSpecificValue)
        Me.PanelSpecificValue.Location = New System.Drawing.Point(2, 123)
        Me.PanelSpecificValue.Margin = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.PanelSpecificValue.Name = "PanelSpecificValue"
        Me.PanelSpecificValue.Size = New System.Drawing.Size(754, 20)
        Me.PanelSpecificValue.TabIndex = 4
        '
        'txtBaseSpecificValue
        '
        Me.txtBaseSpecificValue.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseSpecificValue.Name = "txtBaseSpecificValue"
        Me.txtBaseSpecificValue.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseSpecificValue.TabIndex = 2
        Me.txtBaseSpecificValue.Tag = "base"
        Me.txtBaseSpecificValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedSpecificValue
        '
        Me.txtProposedSpecificValue.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedSpecificValue.Name = "txtProposedSpecificValue"
        Me.txtProposedSpecificValue.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedSpecificValue.TabIndex = 3
        Me.txtProposedSpecificValue.Tag = "proposed"
        Me.txtProposedSpecificValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PictureBox6
        '
        Me.PictureBox6.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(736, 4)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(12, 12)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox6.TabIndex = 825
        Me.PictureBox6.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox6, "Help")
        '
        'ucCoolSpecificValueUnit
        '
        Me.ucCoolSpecificValueUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.ucCoolSpecificValueUnit.ConserveDefaultValue = False
        Me.ucCoolSpecificValueUnit.DefaultValue = "kg/t"
        Me.ucCoolSpecificValueUnit.IgnoreComboBox = False
        Me.ucCoolSpecificValueUnit.Location = New System.Drawing.Point(321, -1)
        Me.ucCoolSpecificValueUnit.MaximumSize = New System.Drawing.Size(65, 21)
        Me.ucCoolSpecificValueUnit.MinimumSize = New System.Drawing.Size(65, 21)
        Me.ucCoolSpecificValueUnit.Name = "ucCoolSpecificValueUnit"
        Me.ucCoolSpecificValueUnit.ReadOnly = False
        Me.ucCoolSpecificValueUnit.Size = New System.Drawing.Size(65, 21)
        Me.ucCoolSpecificValueUnit.TabIndex = 1
        Me.ucCoolSpecificValueUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXSpecificValue
        '
        Me.lblXSpecificValue.AutoSize = True
        Me.lblXSpecificValue.Location = New System.Drawing.Point(23, 3)
        Me.lblXSpecificValue.Name = "lblXSpecificValue"
        Me.lblXSpecificValue.Size = New System.Drawing.Size(88, 13)
        Me.lblXSpecificValue.TabIndex = 0
        Me.lblXSpecificValue.Tag = "base"
        Me.lblXSpecificValue.Text = "Valeur spécifique"
        '
        'PanelOrificeDiametre
        '
        Me.PanelOrificeDiametre.Controls.Add(Me.cboProposedOrificeDiametre)
        Me.PanelOrificeDiametre.Controls.Add(Me.cboBaseOrificeDiametre)
        Me.PanelOrificeDiametre.Controls.Add(Me.PictureBox3)
        Me.PanelOrificeDiametre.Controls.Add(Me.lblXOrificeDiametre)
        Me.PanelOrificeDiametre.Location = New System.Drawing.Point(2, 99)
        Me.PanelOrificeDiametre.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelOrificeDiametre.Name = "PanelOrificeDiametre"
        Me.PanelOrificeDiametre.Size = New System.Drawing.Size(754, 21)
        Me.PanelOrificeDiametre.TabIndex = 3
        '
        'cboProposedOrificeDiametre
        '
        Me.cboProposedOrificeDiametre.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProposedOrificeDiametre.FormattingEnabled = True
        Me.cboProposedOrificeDiametre.Location = New System.Drawing.Point(579, 0)
        Me.cboProposedOrificeDiametre.Margin = New System.Windows.Forms.Padding(0)
        Me.cboProposedOrificeDiametre.Name = "cboProposedOrificeDiametre"
        Me.cboProposedOrificeDiametre.Size = New System.Drawing.Size(152, 21)
        Me.cboProposedOrificeDiametre.TabIndex = 2
        Me.cboProposedOrificeDiametre.Tag = "proposed"
        '
        'cboBaseOrificeDiametre
        '
        Me.cboBaseOrificeDiametre.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseOrificeDiametre.FormattingEnabled = True
        Me.cboBaseOrificeDiametre.Location = New System.Drawing.Point(421, 0)
        Me.cboBaseOrificeDiametre.Margin = New System.Windows.Forms.Padding(0)
        Me.cboBaseOrificeDiametre.Name = "cboBaseOrificeDiametre"
        Me.cboBaseOrificeDiametre.Size = New System.Drawing.Size(152, 21)
        Me.cboBaseOrificeDiametre.TabIndex = 1
        Me.cboBaseOrificeDiametre.Tag = "base"
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(736, 4)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(12, 12)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 825
        Me.PictureBox3.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox3, "Help")
        '
        'lblXOrificeDiametre
        '
        Me.lblXOrificeDiametre.AutoSize = True
        Me.lblXOrificeDiametre.Location = New System.Drawing.Point(23, 3)
        Me.lblXOrificeDiametre.Name = "lblXOrificeDiametre"
        Me.lblXOrificeDiametre.Size = New System.Drawing.Size(101, 13)
        Me.lblXOrificeDiametre.TabIndex = 0
        Me.lblXOrificeDiametre.Tag = "base"
        Me.lblXOrificeDiametre.Text = "Diametre de l'orifice"
        '
        'PanelVentDiametre
        '
        Me.PanelVentDiametre.Controls.Add(Me.cboProposedVentDiametre)
        Me.PanelVentDiametre.Controls.Add(Me.cboBaseVentDiametre)
        Me.PanelVentDiametre.Controls.Add(Me.PictureBox5)
        Me.PanelVentDiametre.Controls.Add(Me.lblXVentDiametre)
        Me.PanelVentDiametre.Location = New System.Drawing.Point(2, 51)
        Me.PanelVentDiametre.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelVentDiametre.Name = "PanelVentDiametre"
        Me.PanelVentDiametre.Size = New System.Drawing.Size(754, 21)
        Me.PanelVentDiametre.TabIndex = 1
        '
        'cboProposedVentDiametre
        '
        Me.cboProposedVentDiametre.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProposedVentDiametre.FormattingEnabled = True
        Me.cboProposedVentDiametre.Location = New System.Drawing.Point(579, 0)
        Me.cboProposedVentDiametre.Margin = New System.Windows.Forms.Padding(0)
        Me.cboProposedVentDiametre.Name = "cboProposedVentDiametre"
        Me.cboProposedVentDiametre.Size = New System.Drawing.Size(152, 21)
        Me.cboProposedVentDiametre.TabIndex = 2
        Me.cboProposedVentDiametre.Tag = "proposed"
        '
        'cboBaseVentDiametre
        '
        Me.cboBaseVentDiametre.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseVentDiametre.FormattingEnabled = True
        Me.cboBaseVentDiametre.Location = New System.Drawing.Point(421, 0)
        Me.cboBaseVentDiametre.Margin = New System.Windows.Forms.Padding(0)
        Me.cboBaseVentDiametre.Name = "cboBaseVentDiametre"
        Me.cboBaseVentDiametre.Size = New System.Drawing.Size(152, 21)
        Me.cboBaseVentDiametre.TabIndex = 1
        Me.cboBaseVentDiametre.Tag = "base"
        '
        'PictureBox5
        '
        Me.PictureBox5.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(736, 4)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(12, 12)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox5.TabIndex = 825
        Me.PictureBox5.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox5, "Help")
        '
        'lblXVentDiametre
        '
        Me.lblXVentDiametre.AutoSize = True
        Me.lblXVentDiametre.Location = New System.Drawing.Point(23, 3)
        Me.lblXVentDiametre.Name = "lblXVentDiametre"
        Me.lblXVentDiametre.Size = New System.Drawing.Size(120, 13)
        Me.lblXVentDiametre.TabIndex = 0
        Me.lblXVentDiametre.Tag = "base"
        Me.lblXVentDiametre.Text = "Diametre de la conduite"
        '
        'PanelVentLength
        '
        Me.PanelVentLength.Controls.Add(Me.PictureBox4)
        Me.PanelVentLength.Controls.Add(Me.ucCoolVentLengthUnit)
        Me.PanelVentLength.Controls.Add(Me.lblXVentLength)
        Me.PanelVentLength.Controls.Add(Me.txtBaseVentLength)
        Me.PanelVentLength.Controls.Add(Me.txtProposedVentLength)
        Me.PanelVentLength.Location = New System.Drawing.Point(2, 75)
        Me.PanelVentLength.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelVentLength.Name = "PanelVentLength"
        Me.PanelVentLength.Size = New System.Drawing.Size(754, 20)
        Me.PanelVentLength.TabIndex = 2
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
        Me.ToolTip1.SetToolTip(Me.PictureBox4, "Help")
        '
        'ucCoolVentLengthUnit
        '
        Me.ucCoolVentLengthUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.ucCoolVentLengthUnit.ConserveDefaultValue = False
        Me.ucCoolVentLengthUnit.DefaultValue = "cm"
        Me.ucCoolVentLengthUnit.IgnoreComboBox = False
        Me.ucCoolVentLengthUnit.Location = New System.Drawing.Point(321, 0)
        Me.ucCoolVentLengthUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolVentLengthUnit.MinimumSize = New System.Drawing.Size(51, 21)
        Me.ucCoolVentLengthUnit.Name = "ucCoolVentLengthUnit"
        Me.ucCoolVentLengthUnit.ReadOnly = False
        Me.ucCoolVentLengthUnit.Size = New System.Drawing.Size(51, 21)
        Me.ucCoolVentLengthUnit.TabIndex = 1
        Me.ucCoolVentLengthUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXVentLength
        '
        Me.lblXVentLength.AutoSize = True
        Me.lblXVentLength.Location = New System.Drawing.Point(23, 3)
        Me.lblXVentLength.Name = "lblXVentLength"
        Me.lblXVentLength.Size = New System.Drawing.Size(122, 13)
        Me.lblXVentLength.TabIndex = 0
        Me.lblXVentLength.Tag = "base"
        Me.lblXVentLength.Text = "Longueur de la conduite"
        '
        'txtBaseVentLength
        '
        Me.txtBaseVentLength.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseVentLength.Name = "txtBaseVentLength"
        Me.txtBaseVentLength.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseVentLength.TabIndex = 2
        Me.txtBaseVentLength.Tag = "base"
        Me.txtBaseVentLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedVentLength
        '
        Me.txtProposedVentLength.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedVentLength.Name = "txtProposedVentLength"
        Me.txtProposedVentLength.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedVentLength.TabIndex = 3
        Me.txtProposedVentLength.Tag = "proposed"
        Me.txtProposedVentLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.cboProposedEstimation)
        Me.Panel1.Controls.Add(Me.cboBaseEstimation)
        Me.Panel1.Controls.Add(Me.lblXVentFlowEstimation)
        Me.Panel1.Location = New System.Drawing.Point(2, 27)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(754, 21)
        Me.Panel1.TabIndex = 0
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(736, 4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(12, 12)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 826
        Me.PictureBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox1, "Help")
        '
        'cboProposedEstimation
        '
        Me.cboProposedEstimation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProposedEstimation.FormattingEnabled = True
        Me.cboProposedEstimation.Location = New System.Drawing.Point(579, 0)
        Me.cboProposedEstimation.Margin = New System.Windows.Forms.Padding(0)
        Me.cboProposedEstimation.Name = "cboProposedEstimation"
        Me.cboProposedEstimation.Size = New System.Drawing.Size(152, 21)
        Me.cboProposedEstimation.TabIndex = 2
        Me.cboProposedEstimation.Tag = "proposed"
        '
        'cboBaseEstimation
        '
        Me.cboBaseEstimation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseEstimation.FormattingEnabled = True
        Me.cboBaseEstimation.Location = New System.Drawing.Point(421, 0)
        Me.cboBaseEstimation.Margin = New System.Windows.Forms.Padding(0)
        Me.cboBaseEstimation.Name = "cboBaseEstimation"
        Me.cboBaseEstimation.Size = New System.Drawing.Size(152, 21)
        Me.cboBaseEstimation.TabIndex = 1
        Me.cboBaseEstimation.Tag = "base"
        '
        'lblXVentFlowEstimation
        '
        Me.lblXVentFlowEstimation.AutoSize = True
        Me.lblXVentFlowEstimation.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXVentFlowEstimation.Location = New System.Drawing.Point(23, 3)
        Me.lblXVentFlowEstimation.Margin = New System.Windows.Forms.Padding(0)
        Me.lblXVentFlowEstimation.Name = "lblXVentFlowEstimation"
        Me.lblXVentFlowEstimation.Size = New System.Drawing.Size(148, 13)
        Me.lblXVentFlowEstimation.TabIndex = 0
        Me.lblXVentFlowEstimation.Tag = "base"
        Me.lblXVentFlowEstimation.Text = "Estimation du débit de l'évent"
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
        Me.UcCollapsiblePanel1.CurveMode = CType(3, CustomPanelControl.CornerCurveMode)
        Me.UcCollapsiblePanel1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel1.GradientMode = CType(2, CustomPanelControl.LinearGradientMode)
        Me.UcCollapsiblePanel1.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanel1.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.HeaderCol1 = "Unit"
        Me.UcCollapsiblePanel1.HeaderCol2 = "Base"
        Me.UcCollapsiblePanel1.HeaderCol3 = "Proposed"
        Me.UcCollapsiblePanel1.HeaderCol4 = "Difference"
        Me.UcCollapsiblePanel1.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanel1.HeaderHeight = 20
        Me.UcCollapsiblePanel1.HeaderIcon = CType(resources.GetObject("UcCollapsiblePanel1.HeaderIcon"), System.Drawing.Image)
        Me.UcCollapsiblePanel1.HeaderTitle = "Results"
        Me.UcCollapsiblePanel1.IsCollapisble = True
        Me.UcCollapsiblePanel1.IsExpanded = True
        Me.UcCollapsiblePanel1.Location = New System.Drawing.Point(3, 380)
        Me.UcCollapsiblePanel1.MarginCol1 = 343
        Me.UcCollapsiblePanel1.MarginCol2 = 452
        Me.UcCollapsiblePanel1.MarginCol3 = 552
        Me.UcCollapsiblePanel1.MarginCol4 = 659
        Me.UcCollapsiblePanel1.MarginTitle = 24
        Me.UcCollapsiblePanel1.Name = "UcCollapsiblePanel1"
        Me.HelpProvider1.SetShowHelp(Me.UcCollapsiblePanel1, True)
        Me.UcCollapsiblePanel1.ShowHelp = True
        Me.UcCollapsiblePanel1.ShowMaximize = False
        Me.UcCollapsiblePanel1.Size = New System.Drawing.Size(757, 125)
        Me.UcCollapsiblePanel1.TabIndex = 3
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.ucLineSteamUsed)
        Me.FlowLayoutPanel1.Controls.Add(Me.ucLineSteamToAtmosphere)
        Me.FlowLayoutPanel1.Controls.Add(Me.ucLineInletTemperature)
        Me.FlowLayoutPanel1.Controls.Add(Me.ucLineOutletFlow)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 26)
        Me.FlowLayoutPanel1.MaximumSize = New System.Drawing.Size(751, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(751, 96)
        Me.FlowLayoutPanel1.TabIndex = 240
        '
        'ucLineSteamUsed
        '
        Me.ucLineSteamUsed.AutoSize = True
        Me.ucLineSteamUsed.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ucLineSteamUsed.BaseLeftMargin = 424
        Me.ucLineSteamUsed.IsCalculatingDPIOffSet = False
        Me.ucLineSteamUsed.Location = New System.Drawing.Point(0, 0)
        Me.ucLineSteamUsed.Margin = New System.Windows.Forms.Padding(0)
        Me.ucLineSteamUsed.MinimumSize = New System.Drawing.Size(751, 0)
        Me.ucLineSteamUsed.Name = "ucLineSteamUsed"
        Me.ucLineSteamUsed.Size = New System.Drawing.Size(751, 24)
        Me.ucLineSteamUsed.SpaceBetweenTxtBox = 23
        Me.ucLineSteamUsed.TabIndex = 0
        Me.ucLineSteamUsed.Topic = "Energy available"
        Me.ucLineSteamUsed.TopicLeftMargin = 23
        Me.ucLineSteamUsed.TxtBoxWidth = 88
        Me.ucLineSteamUsed.UnitLeftMargin = 320
        Me.ucLineSteamUsed.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.ucLineSteamUsed.UnitWidth = 65
        '
        'ucLineSteamToAtmosphere
        '
        Me.ucLineSteamToAtmosphere.AutoSize = True
        Me.ucLineSteamToAtmosphere.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ucLineSteamToAtmosphere.BaseLeftMargin = 424
        Me.ucLineSteamToAtmosphere.IsCalculatingDPIOffSet = False
        Me.ucLineSteamToAtmosphere.Location = New System.Drawing.Point(0, 24)
        Me.ucLineSteamToAtmosphere.Margin = New System.Windows.Forms.Padding(0)
        Me.ucLineSteamToAtmosphere.MinimumSize = New System.Drawing.Size(751, 0)
        Me.ucLineSteamToAtmosphere.Name = "ucLineSteamToAtmosphere"
        Me.ucLineSteamToAtmosphere.Size = New System.Drawing.Size(751, 24)
        Me.ucLineSteamToAtmosphere.SpaceBetweenTxtBox = 23
        Me.ucLineSteamToAtmosphere.TabIndex = 3
        Me.ucLineSteamToAtmosphere.Topic = "Steam to atmosphere"
        Me.ucLineSteamToAtmosphere.TopicLeftMargin = 23
        Me.ucLineSteamToAtmosphere.TxtBoxWidth = 88
        Me.ucLineSteamToAtmosphere.UnitLeftMargin = 320
        Me.ucLineSteamToAtmosphere.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.ucLineSteamToAtmosphere.UnitWidth = 65
        '
        'ucLineInletTemperature
        '
        Me.ucLineInletTemperature.AutoSize = True
        Me.ucLineInletTemperature.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ucLineInletTemperature.BaseLeftMargin = 424
        Me.ucLineInletTemperature.IsCalculatingDPIOffSet = False
        Me.ucLineInletTemperature.Location = New System.Drawing.Point(0, 48)
        Me.ucLineInletTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.ucLineInletTemperature.MinimumSize = New System.Drawing.Size(751, 0)
        Me.ucLineInletTemperature.Name = "ucLineInletTemperature"
        Me.ucLineInletTemperature.Size = New System.Drawing.Size(751, 24)
        Me.ucLineInletTemperature.SpaceBetweenTxtBox = 23
        Me.ucLineInletTemperature.TabIndex = 1
        Me.ucLineInletTemperature.Topic = "Deaerator inlet temperature"
        Me.ucLineInletTemperature.TopicLeftMargin = 23
        Me.ucLineInletTemperature.TxtBoxWidth = 88
        Me.ucLineInletTemperature.UnitLeftMargin = 320
        Me.ucLineInletTemperature.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.ucLineInletTemperature.UnitWidth = 65
        '
        'ucLineOutletFlow
        '
        Me.ucLineOutletFlow.AutoSize = True
        Me.ucLineOutletFlow.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ucLineOutletFlow.BaseLeftMargin = 424
        Me.ucLineOutletFlow.IsCalculatingDPIOffSet = False
        Me.ucLineOutletFlow.Location = New System.Drawing.Point(0, 72)
        Me.ucLineOutletFlow.Margin = New System.Windows.Forms.Padding(0)
        Me.ucLineOutletFlow.MinimumSize = New System.Drawing.Size(751, 0)
        Me.ucLineOutletFlow.Name = "ucLineOutletFlow"
        Me.ucLineOutletFlow.Size = New System.Drawing.Size(751, 24)
        Me.ucLineOutletFlow.SpaceBetweenTxtBox = 23
        Me.ucLineOutletFlow.TabIndex = 2
        Me.ucLineOutletFlow.Topic = "Deaerator oulet flow"
        Me.ucLineOutletFlow.TopicLeftMargin = 23
        Me.ucLineOutletFlow.TxtBoxWidth = 88
        Me.ucLineOutletFlow.UnitLeftMargin = 320
        Me.ucLineOutletFlow.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.ucLineOutletFlow.UnitWidth = 65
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
        Me.UcEquipmentBar1.Size = New System.Drawing.Size(772, 31)
        Me.UcEquipmentBar1.TabIndex = 1
        '
        'frmDeaerator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(772, 604)
        Me.Controls.Add(Me.UcEquipmentBar1)
        Me.Controls.Add(Me.FlowLayoutPanel3)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(778, 445)
        Me.Name = "frmDeaerator"
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.UcCollapsiblePanel2.ResumeLayout(False)
        Me.PanelBoilersConnectedToThisDeaerator.ResumeLayout(False)
        Me.PanelBoilersConnectedToThisDeaerator.PerformLayout()
        CType(Me.cmdHelpBoilerConnectedToThisDeaerator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanel4.ResumeLayout(False)
        Me.PanelRadioProposed.ResumeLayout(False)
        Me.PanelRadioProposed.PerformLayout()
        Me.PanelRadioBase.ResumeLayout(False)
        Me.PanelRadioBase.PerformLayout()
        Me.PanelFeedwaterName.ResumeLayout(False)
        Me.PanelFeedwaterName.PerformLayout()
        CType(Me.cmdHelpFeedwaterName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelOperatingTemperature.ResumeLayout(False)
        Me.PanelOperatingTemperature.PerformLayout()
        CType(Me.cmdHelpOperatingTemp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelOperatingPressure.ResumeLayout(False)
        Me.PanelOperatingPressure.PerformLayout()
        CType(Me.cmdHelpOperatingPressure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ucCollapsibleVent.ResumeLayout(False)
        Me.PanelSpecificValue.ResumeLayout(False)
        Me.PanelSpecificValue.PerformLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelOrificeDiametre.ResumeLayout(False)
        Me.PanelOrificeDiametre.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelVentDiametre.ResumeLayout(False)
        Me.PanelVentDiametre.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelVentLength.ResumeLayout(False)
        Me.PanelVentLength.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanel1.ResumeLayout(False)
        Me.UcCollapsiblePanel1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
