Namespace Refrigeration
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOilcooler
    Inherits GalviNor.Integration.Framework.BaseFramework.View.AUtilityEquipmentForm

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOilcooler))
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.UcCollapsiblePanel2 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.cmdHelpCompressorAssociatedToOilcooler = New System.Windows.Forms.PictureBox()
        Me.ucProposedCompressorsList = New GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckableEquipments()
        Me.ucBaseCompressorsList = New GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckableEquipments()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.UcCollapsiblePanel4 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.cmdHelpDTmin = New System.Windows.Forms.PictureBox()
        Me.UcCoolDeltaTHX = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.tbProposedDeltaTHX = New System.Windows.Forms.TextBox()
        Me.tbBaseDeltaTHX = New System.Windows.Forms.TextBox()
        Me.UcCollapsiblePanel1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.cmdHxDefinition = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton()
        Me.cmdHelpDefineHxToBeReuse = New System.Windows.Forms.PictureBox()
        Me.cbDefineHxToBeReuse = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.cmdHelpStreamName = New System.Windows.Forms.PictureBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.UcProposedStreamLink = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucStreamLink()
        Me.UcBaseStreamLink = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucStreamLink()
        Me.PanelHeatRecoveryPotential = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.LineOilInitialTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineOilReturnTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineEnergyAvailableCoolingOil = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineOilFlowRate = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.PanelHeatRecovery = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.LineHeatRecovered = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineOilInletTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineOilOutletTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineOilReturnTemperatureHR = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineRemainingEnergyAvailableCoolingOil = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineOilFlowRateHR = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineStream = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineLMTDInOilCooler = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.UcEquipmentBar1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.UcCollapsiblePanel2.SuspendLayout()
        Me.Panel11.SuspendLayout()
        CType(Me.cmdHelpCompressorAssociatedToOilcooler, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanel4.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.cmdHelpDTmin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanel1.SuspendLayout()
        Me.Panel18.SuspendLayout()
        CType(Me.cmdHelpDefineHxToBeReuse, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel10.SuspendLayout()
        CType(Me.cmdHelpStreamName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelHeatRecoveryPotential.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.PanelHeatRecovery.SuspendLayout()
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
        Me.FlowLayoutPanel2.Controls.Add(Me.PanelHeatRecoveryPotential)
        Me.FlowLayoutPanel2.Controls.Add(Me.PanelHeatRecovery)
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(1, 37)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(762, 606)
        Me.FlowLayoutPanel2.TabIndex = 0
        '
        'UcCollapsiblePanel2
        '
        Me.UcCollapsiblePanel2.AutoSize = True
        Me.UcCollapsiblePanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcCollapsiblePanel2.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel2.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel2.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel2.Controls.Add(Me.Panel11)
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
        Me.UcCollapsiblePanel2.Size = New System.Drawing.Size(756, 107)
        Me.UcCollapsiblePanel2.TabIndex = 0
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.cmdHelpCompressorAssociatedToOilcooler)
        Me.Panel11.Controls.Add(Me.ucProposedCompressorsList)
        Me.Panel11.Controls.Add(Me.ucBaseCompressorsList)
        Me.Panel11.Controls.Add(Me.Label9)
        Me.Panel11.Location = New System.Drawing.Point(2, 20)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(751, 84)
        Me.Panel11.TabIndex = 0
        '
        'cmdHelpCompressorAssociatedToOilcooler
        '
        Me.cmdHelpCompressorAssociatedToOilcooler.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCompressorAssociatedToOilcooler.Image = CType(resources.GetObject("cmdHelpCompressorAssociatedToOilcooler.Image"), System.Drawing.Image)
        Me.cmdHelpCompressorAssociatedToOilcooler.Location = New System.Drawing.Point(737, 37)
        Me.cmdHelpCompressorAssociatedToOilcooler.Name = "cmdHelpCompressorAssociatedToOilcooler"
        Me.cmdHelpCompressorAssociatedToOilcooler.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCompressorAssociatedToOilcooler.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCompressorAssociatedToOilcooler.TabIndex = 3
        Me.cmdHelpCompressorAssociatedToOilcooler.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpCompressorAssociatedToOilcooler, "Help")
        '
        'ucProposedCompressorsList
        '
        Me.ucProposedCompressorsList.AllItems = CType(resources.GetObject("ucProposedCompressorsList.AllItems"), System.Collections.Generic.List(Of String))
        Me.ucProposedCompressorsList.AutoScroll = True
        Me.ucProposedCompressorsList.BackColor = System.Drawing.SystemColors.Control
        Me.ucProposedCompressorsList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ucProposedCompressorsList.CheckedItems = CType(resources.GetObject("ucProposedCompressorsList.CheckedItems"), System.Collections.Generic.List(Of String))
        Me.ucProposedCompressorsList.DisabledItems = CType(resources.GetObject("ucProposedCompressorsList.DisabledItems"), System.Collections.Generic.List(Of String))
        Me.ucProposedCompressorsList.Location = New System.Drawing.Point(579, 3)
        Me.ucProposedCompressorsList.Margin = New System.Windows.Forms.Padding(0)
        Me.ucProposedCompressorsList.Name = "ucProposedCompressorsList"
        Me.ucProposedCompressorsList.Size = New System.Drawing.Size(152, 78)
        Me.ucProposedCompressorsList.TabIndex = 1
        '
        'ucBaseCompressorsList
        '
        Me.ucBaseCompressorsList.AllItems = CType(resources.GetObject("ucBaseCompressorsList.AllItems"), System.Collections.Generic.List(Of String))
        Me.ucBaseCompressorsList.AutoScroll = True
        Me.ucBaseCompressorsList.BackColor = System.Drawing.SystemColors.Control
        Me.ucBaseCompressorsList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ucBaseCompressorsList.CheckedItems = CType(resources.GetObject("ucBaseCompressorsList.CheckedItems"), System.Collections.Generic.List(Of String))
        Me.ucBaseCompressorsList.DisabledItems = CType(resources.GetObject("ucBaseCompressorsList.DisabledItems"), System.Collections.Generic.List(Of String))
        Me.ucBaseCompressorsList.Location = New System.Drawing.Point(421, 3)
        Me.ucBaseCompressorsList.Margin = New System.Windows.Forms.Padding(0)
        Me.ucBaseCompressorsList.Name = "ucBaseCompressorsList"
        Me.ucBaseCompressorsList.Size = New System.Drawing.Size(152, 78)
        Me.ucBaseCompressorsList.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(23, 23)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(209, 13)
        Me.Label9.TabIndex = 820
        Me.Label9.Text = "Compressor(s) associated to this oil cooler"
        '
        'UcCollapsiblePanel4
        '
        Me.UcCollapsiblePanel4.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel6)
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
        Me.UcCollapsiblePanel4.HeaderTitle = "Oil Cooler Information"
        Me.UcCollapsiblePanel4.IsCollapisble = True
        Me.UcCollapsiblePanel4.IsExpanded = True
        Me.UcCollapsiblePanel4.Location = New System.Drawing.Point(3, 116)
        Me.UcCollapsiblePanel4.MarginCol1 = 343
        Me.UcCollapsiblePanel4.MarginCol2 = 472
        Me.UcCollapsiblePanel4.MarginCol3 = 621
        Me.UcCollapsiblePanel4.MarginCol4 = 700
        Me.UcCollapsiblePanel4.MarginTitle = 24
        Me.UcCollapsiblePanel4.Name = "UcCollapsiblePanel4"
        Me.HelpProvider1.SetShowHelp(Me.UcCollapsiblePanel4, False)
        Me.UcCollapsiblePanel4.ShowHelp = False
        Me.UcCollapsiblePanel4.ShowMaximize = False
        Me.UcCollapsiblePanel4.Size = New System.Drawing.Size(756, 51)
        Me.UcCollapsiblePanel4.TabIndex = 1
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.cmdHelpDTmin)
        Me.Panel6.Controls.Add(Me.UcCoolDeltaTHX)
        Me.Panel6.Controls.Add(Me.Label14)
        Me.Panel6.Controls.Add(Me.tbProposedDeltaTHX)
        Me.Panel6.Controls.Add(Me.tbBaseDeltaTHX)
        Me.Panel6.Location = New System.Drawing.Point(2, 28)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(751, 20)
        Me.Panel6.TabIndex = 0
        '
        'cmdHelpDTmin
        '
        Me.cmdHelpDTmin.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpDTmin.Image = CType(resources.GetObject("cmdHelpDTmin.Image"), System.Drawing.Image)
        Me.cmdHelpDTmin.Location = New System.Drawing.Point(737, 5)
        Me.cmdHelpDTmin.Name = "cmdHelpDTmin"
        Me.cmdHelpDTmin.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpDTmin.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpDTmin.TabIndex = 3
        Me.cmdHelpDTmin.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpDTmin, "Help")
        '
        'UcCoolDeltaTHX
        '
        Me.UcCoolDeltaTHX.ColorTheme = CType(0, GalviNor.Util.Form.ColorThemeType)
        Me.UcCoolDeltaTHX.ConserveDefaultValue = False
        Me.UcCoolDeltaTHX.DefaultValue = "°C"
        Me.UcCoolDeltaTHX.IgnoreComboBox = False
        Me.UcCoolDeltaTHX.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolDeltaTHX.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolDeltaTHX.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolDeltaTHX.Name = "UcCoolDeltaTHX"
        Me.UcCoolDeltaTHX.ReadOnly = False
        Me.UcCoolDeltaTHX.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolDeltaTHX.TabIndex = 2
        Me.UcCoolDeltaTHX.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(23, 3)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(254, 13)
        Me.Label14.TabIndex = 15
        Me.Label14.Text = "Minimum temperature approach in oil cooler (∆Tmin)"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbProposedDeltaTHX
        '
        Me.tbProposedDeltaTHX.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedDeltaTHX.Name = "tbProposedDeltaTHX"
        Me.tbProposedDeltaTHX.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedDeltaTHX.TabIndex = 1
        Me.tbProposedDeltaTHX.Tag = "proposed"
        Me.tbProposedDeltaTHX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbBaseDeltaTHX
        '
        Me.tbBaseDeltaTHX.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseDeltaTHX.Name = "tbBaseDeltaTHX"
        Me.tbBaseDeltaTHX.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseDeltaTHX.TabIndex = 0
        Me.tbBaseDeltaTHX.Tag = "base"
        Me.tbBaseDeltaTHX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UcCollapsiblePanel1
        '
        Me.UcCollapsiblePanel1.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel1.Controls.Add(Me.Panel18)
        Me.UcCollapsiblePanel1.Controls.Add(Me.Panel10)
        Me.UcCollapsiblePanel1.Curvature = 10
        Me.UcCollapsiblePanel1.CurveMode = CType(3, CustomPanelControl.CornerCurveMode)
        Me.UcCollapsiblePanel1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel1.GradientMode = CType(2, CustomPanelControl.LinearGradientMode)
        Me.UcCollapsiblePanel1.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanel1.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.HeaderCol1 = ""
        Me.UcCollapsiblePanel1.HeaderCol2 = "Base Case"
        Me.UcCollapsiblePanel1.HeaderCol3 = "Proposed Case"
        Me.UcCollapsiblePanel1.HeaderCol4 = ""
        Me.UcCollapsiblePanel1.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanel1.HeaderHeight = 20
        Me.UcCollapsiblePanel1.HeaderIcon = CType(resources.GetObject("UcCollapsiblePanel1.HeaderIcon"), System.Drawing.Image)
        Me.UcCollapsiblePanel1.HeaderTitle = "Heat Recovery Information"
        Me.UcCollapsiblePanel1.IsCollapisble = True
        Me.UcCollapsiblePanel1.IsExpanded = True
        Me.UcCollapsiblePanel1.Location = New System.Drawing.Point(3, 173)
        Me.UcCollapsiblePanel1.MarginCol1 = 343
        Me.UcCollapsiblePanel1.MarginCol2 = 472
        Me.UcCollapsiblePanel1.MarginCol3 = 621
        Me.UcCollapsiblePanel1.MarginCol4 = 700
        Me.UcCollapsiblePanel1.MarginTitle = 24
        Me.UcCollapsiblePanel1.Name = "UcCollapsiblePanel1"
        Me.HelpProvider1.SetShowHelp(Me.UcCollapsiblePanel1, False)
        Me.UcCollapsiblePanel1.ShowHelp = False
        Me.UcCollapsiblePanel1.ShowMaximize = False
        Me.UcCollapsiblePanel1.Size = New System.Drawing.Size(756, 72)
        Me.UcCollapsiblePanel1.TabIndex = 2
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.cmdHxDefinition)
        Me.Panel18.Controls.Add(Me.cmdHelpDefineHxToBeReuse)
        Me.Panel18.Controls.Add(Me.cbDefineHxToBeReuse)
        Me.Panel18.Controls.Add(Me.Label3)
        Me.Panel18.Location = New System.Drawing.Point(2, 48)
        Me.Panel18.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(751, 21)
        Me.Panel18.TabIndex = 1
        Me.Panel18.Visible = False
        '
        'cmdHxDefinition
        '
        Me.cmdHxDefinition.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdHxDefinition.ForeColor = System.Drawing.Color.Black
        Me.cmdHxDefinition.Location = New System.Drawing.Point(600, 0)
        Me.cmdHxDefinition.Name = "cmdHxDefinition"
        Me.cmdHxDefinition.Size = New System.Drawing.Size(131, 22)
        Me.cmdHxDefinition.TabIndex = 212
        Me.cmdHxDefinition.Text = "Hx definition"
        '
        'cmdHelpDefineHxToBeReuse
        '
        Me.cmdHelpDefineHxToBeReuse.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpDefineHxToBeReuse.Image = CType(resources.GetObject("cmdHelpDefineHxToBeReuse.Image"), System.Drawing.Image)
        Me.cmdHelpDefineHxToBeReuse.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpDefineHxToBeReuse.Name = "cmdHelpDefineHxToBeReuse"
        Me.cmdHelpDefineHxToBeReuse.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpDefineHxToBeReuse.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpDefineHxToBeReuse.TabIndex = 3
        Me.cmdHelpDefineHxToBeReuse.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpDefineHxToBeReuse, "Help")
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
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.cmdHelpStreamName)
        Me.Panel10.Controls.Add(Me.Label21)
        Me.Panel10.Controls.Add(Me.UcProposedStreamLink)
        Me.Panel10.Controls.Add(Me.UcBaseStreamLink)
        Me.Panel10.Location = New System.Drawing.Point(2, 24)
        Me.Panel10.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(751, 21)
        Me.Panel10.TabIndex = 0
        '
        'cmdHelpStreamName
        '
        Me.cmdHelpStreamName.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpStreamName.Image = CType(resources.GetObject("cmdHelpStreamName.Image"), System.Drawing.Image)
        Me.cmdHelpStreamName.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpStreamName.Name = "cmdHelpStreamName"
        Me.cmdHelpStreamName.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpStreamName.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpStreamName.TabIndex = 3
        Me.cmdHelpStreamName.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpStreamName, "Help")
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Location = New System.Drawing.Point(23, 3)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(70, 13)
        Me.Label21.TabIndex = 211
        Me.Label21.Text = "Stream name"
        '
        'UcProposedStreamLink
        '
        Me.UcProposedStreamLink.AutoSize = True
        Me.UcProposedStreamLink.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcProposedStreamLink.ComboboxLeftMargin = 0
        Me.UcProposedStreamLink.ComboboxWidth = 130
        Me.UcProposedStreamLink.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcProposedStreamLink.IconeLeftMargin = 3
        Me.UcProposedStreamLink.IconeShowLeftMargin = 132
        Me.UcProposedStreamLink.IsIconVisible = False
        Me.UcProposedStreamLink.IsLabelVisible = False
        Me.UcProposedStreamLink.Location = New System.Drawing.Point(579, 0)
        Me.UcProposedStreamLink.Name = "UcProposedStreamLink"
        Me.UcProposedStreamLink.Size = New System.Drawing.Size(148, 21)
        Me.UcProposedStreamLink.StreamLabel = "Stream name"
        Me.UcProposedStreamLink.StreamLabelLeftMargin = 22
        Me.UcProposedStreamLink.StreamName = ""
        Me.UcProposedStreamLink.StreamsList = CType(resources.GetObject("UcProposedStreamLink.StreamsList"), System.Collections.Generic.List(Of String))
        Me.UcProposedStreamLink.TabIndex = 1
        '
        'UcBaseStreamLink
        '
        Me.UcBaseStreamLink.AutoSize = True
        Me.UcBaseStreamLink.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcBaseStreamLink.ComboboxLeftMargin = 0
        Me.UcBaseStreamLink.ComboboxWidth = 130
        Me.UcBaseStreamLink.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcBaseStreamLink.IconeLeftMargin = 3
        Me.UcBaseStreamLink.IconeShowLeftMargin = 132
        Me.UcBaseStreamLink.IsIconVisible = False
        Me.UcBaseStreamLink.IsLabelVisible = False
        Me.UcBaseStreamLink.Location = New System.Drawing.Point(421, 0)
        Me.UcBaseStreamLink.Name = "UcBaseStreamLink"
        Me.UcBaseStreamLink.Size = New System.Drawing.Size(148, 21)
        Me.UcBaseStreamLink.StreamLabel = "Stream name"
        Me.UcBaseStreamLink.StreamLabelLeftMargin = 22
        Me.UcBaseStreamLink.StreamName = ""
        Me.UcBaseStreamLink.StreamsList = CType(resources.GetObject("UcBaseStreamLink.StreamsList"), System.Collections.Generic.List(Of String))
        Me.UcBaseStreamLink.TabIndex = 0
        '
        'PanelHeatRecoveryPotential
        '
        Me.PanelHeatRecoveryPotential.AutoSize = True
        Me.PanelHeatRecoveryPotential.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelHeatRecoveryPotential.BackColor = System.Drawing.SystemColors.Control
        Me.PanelHeatRecoveryPotential.BackColor2 = System.Drawing.SystemColors.Control
        Me.PanelHeatRecoveryPotential.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.PanelHeatRecoveryPotential.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelHeatRecoveryPotential.Controls.Add(Me.FlowLayoutPanel3)
        Me.PanelHeatRecoveryPotential.Curvature = 10
        Me.PanelHeatRecoveryPotential.CurveMode = CType(3, CustomPanelControl.CornerCurveMode)
        Me.PanelHeatRecoveryPotential.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.PanelHeatRecoveryPotential.GradientMode = CType(2, CustomPanelControl.LinearGradientMode)
        Me.PanelHeatRecoveryPotential.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.PanelHeatRecoveryPotential.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.PanelHeatRecoveryPotential.HeaderCol1 = "Unit"
        Me.PanelHeatRecoveryPotential.HeaderCol2 = "Base"
        Me.PanelHeatRecoveryPotential.HeaderCol3 = "Proposed"
        Me.PanelHeatRecoveryPotential.HeaderCol4 = "Difference"
        Me.PanelHeatRecoveryPotential.HeaderForeColor = System.Drawing.Color.White
        Me.PanelHeatRecoveryPotential.HeaderHeight = 20
        Me.PanelHeatRecoveryPotential.HeaderIcon = CType(resources.GetObject("PanelHeatRecoveryPotential.HeaderIcon"), System.Drawing.Image)
        Me.PanelHeatRecoveryPotential.HeaderTitle = "Heat Recovery Potential"
        Me.PanelHeatRecoveryPotential.IsCollapisble = True
        Me.PanelHeatRecoveryPotential.IsExpanded = True
        Me.PanelHeatRecoveryPotential.Location = New System.Drawing.Point(3, 251)
        Me.PanelHeatRecoveryPotential.MarginCol1 = 343
        Me.PanelHeatRecoveryPotential.MarginCol2 = 452
        Me.PanelHeatRecoveryPotential.MarginCol3 = 552
        Me.PanelHeatRecoveryPotential.MarginCol4 = 659
        Me.PanelHeatRecoveryPotential.MarginTitle = 24
        Me.PanelHeatRecoveryPotential.Name = "PanelHeatRecoveryPotential"
        Me.HelpProvider1.SetShowHelp(Me.PanelHeatRecoveryPotential, True)
        Me.PanelHeatRecoveryPotential.ShowHelp = True
        Me.PanelHeatRecoveryPotential.ShowMaximize = False
        Me.PanelHeatRecoveryPotential.Size = New System.Drawing.Size(756, 125)
        Me.PanelHeatRecoveryPotential.TabIndex = 3
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.AutoSize = True
        Me.FlowLayoutPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel3.Controls.Add(Me.LineOilInitialTemperature)
        Me.FlowLayoutPanel3.Controls.Add(Me.LineOilReturnTemperature)
        Me.FlowLayoutPanel3.Controls.Add(Me.LineEnergyAvailableCoolingOil)
        Me.FlowLayoutPanel3.Controls.Add(Me.LineOilFlowRate)
        Me.FlowLayoutPanel3.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(2, 26)
        Me.FlowLayoutPanel3.MaximumSize = New System.Drawing.Size(751, 0)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(751, 96)
        Me.FlowLayoutPanel3.TabIndex = 1
        '
        'LineOilInitialTemperature
        '
        Me.LineOilInitialTemperature.AutoSize = True
        Me.LineOilInitialTemperature.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineOilInitialTemperature.BaseLeftMargin = 424
        Me.LineOilInitialTemperature.Location = New System.Drawing.Point(0, 0)
        Me.LineOilInitialTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.LineOilInitialTemperature.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineOilInitialTemperature.Name = "LineOilInitialTemperature"
        Me.LineOilInitialTemperature.Size = New System.Drawing.Size(751, 24)
        Me.LineOilInitialTemperature.SpaceBetweenTxtBox = 23
        Me.LineOilInitialTemperature.TabIndex = 3
        Me.LineOilInitialTemperature.Topic = "Oil initial temperature"
        Me.LineOilInitialTemperature.TopicLeftMargin = 25
        Me.LineOilInitialTemperature.TxtBoxWidth = 88
        Me.LineOilInitialTemperature.UnitLeftMargin = 330
        Me.LineOilInitialTemperature.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineOilReturnTemperature
        '
        Me.LineOilReturnTemperature.AutoSize = True
        Me.LineOilReturnTemperature.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineOilReturnTemperature.BaseLeftMargin = 424
        Me.LineOilReturnTemperature.Location = New System.Drawing.Point(0, 24)
        Me.LineOilReturnTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.LineOilReturnTemperature.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineOilReturnTemperature.Name = "LineOilReturnTemperature"
        Me.LineOilReturnTemperature.Size = New System.Drawing.Size(751, 24)
        Me.LineOilReturnTemperature.SpaceBetweenTxtBox = 23
        Me.LineOilReturnTemperature.TabIndex = 4
        Me.LineOilReturnTemperature.Topic = "Oil return temperature"
        Me.LineOilReturnTemperature.TopicLeftMargin = 25
        Me.LineOilReturnTemperature.TxtBoxWidth = 88
        Me.LineOilReturnTemperature.UnitLeftMargin = 330
        Me.LineOilReturnTemperature.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineEnergyAvailableCoolingOil
        '
        Me.LineEnergyAvailableCoolingOil.AutoSize = True
        Me.LineEnergyAvailableCoolingOil.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineEnergyAvailableCoolingOil.BaseLeftMargin = 424
        Me.LineEnergyAvailableCoolingOil.Location = New System.Drawing.Point(0, 48)
        Me.LineEnergyAvailableCoolingOil.Margin = New System.Windows.Forms.Padding(0)
        Me.LineEnergyAvailableCoolingOil.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineEnergyAvailableCoolingOil.Name = "LineEnergyAvailableCoolingOil"
        Me.LineEnergyAvailableCoolingOil.Size = New System.Drawing.Size(751, 24)
        Me.LineEnergyAvailableCoolingOil.SpaceBetweenTxtBox = 23
        Me.LineEnergyAvailableCoolingOil.TabIndex = 5
        Me.LineEnergyAvailableCoolingOil.Topic = "Energy available (Cooling oil)"
        Me.LineEnergyAvailableCoolingOil.TopicLeftMargin = 25
        Me.LineEnergyAvailableCoolingOil.TxtBoxWidth = 88
        Me.LineEnergyAvailableCoolingOil.UnitLeftMargin = 330
        Me.LineEnergyAvailableCoolingOil.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineOilFlowRate
        '
        Me.LineOilFlowRate.AutoSize = True
        Me.LineOilFlowRate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineOilFlowRate.BaseLeftMargin = 424
        Me.LineOilFlowRate.Location = New System.Drawing.Point(0, 72)
        Me.LineOilFlowRate.Margin = New System.Windows.Forms.Padding(0)
        Me.LineOilFlowRate.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineOilFlowRate.Name = "LineOilFlowRate"
        Me.LineOilFlowRate.Size = New System.Drawing.Size(751, 24)
        Me.LineOilFlowRate.SpaceBetweenTxtBox = 23
        Me.LineOilFlowRate.TabIndex = 6
        Me.LineOilFlowRate.Topic = "Oil flow rate"
        Me.LineOilFlowRate.TopicLeftMargin = 25
        Me.LineOilFlowRate.TxtBoxWidth = 88
        Me.LineOilFlowRate.UnitLeftMargin = 330
        Me.LineOilFlowRate.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'PanelHeatRecovery
        '
        Me.PanelHeatRecovery.AutoSize = True
        Me.PanelHeatRecovery.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelHeatRecovery.BackColor = System.Drawing.SystemColors.Control
        Me.PanelHeatRecovery.BackColor2 = System.Drawing.SystemColors.Control
        Me.PanelHeatRecovery.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.PanelHeatRecovery.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelHeatRecovery.Controls.Add(Me.FlowLayoutPanel1)
        Me.PanelHeatRecovery.Curvature = 10
        Me.PanelHeatRecovery.CurveMode = CType(3, CustomPanelControl.CornerCurveMode)
        Me.PanelHeatRecovery.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.PanelHeatRecovery.GradientMode = CType(2, CustomPanelControl.LinearGradientMode)
        Me.PanelHeatRecovery.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.PanelHeatRecovery.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.PanelHeatRecovery.HeaderCol1 = "Unit"
        Me.PanelHeatRecovery.HeaderCol2 = "Base"
        Me.PanelHeatRecovery.HeaderCol3 = "Proposed"
        Me.PanelHeatRecovery.HeaderCol4 = "Difference"
        Me.PanelHeatRecovery.HeaderForeColor = System.Drawing.Color.White
        Me.PanelHeatRecovery.HeaderHeight = 20
        Me.PanelHeatRecovery.HeaderIcon = CType(resources.GetObject("PanelHeatRecovery.HeaderIcon"), System.Drawing.Image)
        Me.PanelHeatRecovery.HeaderTitle = "Heat Recovery"
        Me.PanelHeatRecovery.IsCollapisble = True
        Me.PanelHeatRecovery.IsExpanded = True
        Me.PanelHeatRecovery.Location = New System.Drawing.Point(3, 382)
        Me.PanelHeatRecovery.MarginCol1 = 343
        Me.PanelHeatRecovery.MarginCol2 = 452
        Me.PanelHeatRecovery.MarginCol3 = 552
        Me.PanelHeatRecovery.MarginCol4 = 659
        Me.PanelHeatRecovery.MarginTitle = 24
        Me.PanelHeatRecovery.Name = "PanelHeatRecovery"
        Me.HelpProvider1.SetShowHelp(Me.PanelHeatRecovery, True)
        Me.PanelHeatRecovery.ShowHelp = True
        Me.PanelHeatRecovery.ShowMaximize = False
        Me.PanelHeatRecovery.Size = New System.Drawing.Size(756, 221)
        Me.PanelHeatRecovery.TabIndex = 4
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.LineHeatRecovered)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineOilInletTemperature)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineOilOutletTemperature)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineOilReturnTemperatureHR)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineRemainingEnergyAvailableCoolingOil)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineOilFlowRateHR)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineStream)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineLMTDInOilCooler)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(2, 26)
        Me.FlowLayoutPanel1.MaximumSize = New System.Drawing.Size(751, 0)
        Me.FlowLayoutPanel1.MinimumSize = New System.Drawing.Size(751, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(751, 192)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'LineHeatRecovered
        '
        Me.LineHeatRecovered.AutoSize = True
        Me.LineHeatRecovered.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineHeatRecovered.BaseLeftMargin = 424
        Me.LineHeatRecovered.Location = New System.Drawing.Point(0, 0)
        Me.LineHeatRecovered.Margin = New System.Windows.Forms.Padding(0)
        Me.LineHeatRecovered.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineHeatRecovered.Name = "LineHeatRecovered"
        Me.LineHeatRecovered.Size = New System.Drawing.Size(751, 24)
        Me.LineHeatRecovered.SpaceBetweenTxtBox = 23
        Me.LineHeatRecovered.TabIndex = 6
        Me.LineHeatRecovered.Topic = "Heat recovered"
        Me.LineHeatRecovered.TopicLeftMargin = 25
        Me.LineHeatRecovered.TxtBoxWidth = 88
        Me.LineHeatRecovered.UnitLeftMargin = 330
        Me.LineHeatRecovered.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineOilInletTemperature
        '
        Me.LineOilInletTemperature.AutoSize = True
        Me.LineOilInletTemperature.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineOilInletTemperature.BaseLeftMargin = 424
        Me.LineOilInletTemperature.Location = New System.Drawing.Point(0, 24)
        Me.LineOilInletTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.LineOilInletTemperature.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineOilInletTemperature.Name = "LineOilInletTemperature"
        Me.LineOilInletTemperature.Size = New System.Drawing.Size(751, 24)
        Me.LineOilInletTemperature.SpaceBetweenTxtBox = 23
        Me.LineOilInletTemperature.TabIndex = 7
        Me.LineOilInletTemperature.Topic = "Oil inlet temperature"
        Me.LineOilInletTemperature.TopicLeftMargin = 25
        Me.LineOilInletTemperature.TxtBoxWidth = 88
        Me.LineOilInletTemperature.UnitLeftMargin = 330
        Me.LineOilInletTemperature.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineOilOutletTemperature
        '
        Me.LineOilOutletTemperature.AutoSize = True
        Me.LineOilOutletTemperature.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineOilOutletTemperature.BaseLeftMargin = 424
        Me.LineOilOutletTemperature.Location = New System.Drawing.Point(0, 48)
        Me.LineOilOutletTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.LineOilOutletTemperature.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineOilOutletTemperature.Name = "LineOilOutletTemperature"
        Me.LineOilOutletTemperature.Size = New System.Drawing.Size(751, 24)
        Me.LineOilOutletTemperature.SpaceBetweenTxtBox = 23
        Me.LineOilOutletTemperature.TabIndex = 8
        Me.LineOilOutletTemperature.Topic = "Oil outlet temperature"
        Me.LineOilOutletTemperature.TopicLeftMargin = 25
        Me.LineOilOutletTemperature.TxtBoxWidth = 88
        Me.LineOilOutletTemperature.UnitLeftMargin = 330
        Me.LineOilOutletTemperature.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineOilReturnTemperatureHR
        '
        Me.LineOilReturnTemperatureHR.AutoSize = True
        Me.LineOilReturnTemperatureHR.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineOilReturnTemperatureHR.BaseLeftMargin = 424
        Me.LineOilReturnTemperatureHR.Location = New System.Drawing.Point(0, 72)
        Me.LineOilReturnTemperatureHR.Margin = New System.Windows.Forms.Padding(0)
        Me.LineOilReturnTemperatureHR.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineOilReturnTemperatureHR.Name = "LineOilReturnTemperatureHR"
        Me.LineOilReturnTemperatureHR.Size = New System.Drawing.Size(751, 24)
        Me.LineOilReturnTemperatureHR.SpaceBetweenTxtBox = 23
        Me.LineOilReturnTemperatureHR.TabIndex = 9
        Me.LineOilReturnTemperatureHR.Topic = "Oil return temperature"
        Me.LineOilReturnTemperatureHR.TopicLeftMargin = 25
        Me.LineOilReturnTemperatureHR.TxtBoxWidth = 88
        Me.LineOilReturnTemperatureHR.UnitLeftMargin = 330
        Me.LineOilReturnTemperatureHR.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineRemainingEnergyAvailableCoolingOil
        '
        Me.LineRemainingEnergyAvailableCoolingOil.AutoSize = True
        Me.LineRemainingEnergyAvailableCoolingOil.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineRemainingEnergyAvailableCoolingOil.BaseLeftMargin = 424
        Me.LineRemainingEnergyAvailableCoolingOil.Location = New System.Drawing.Point(0, 96)
        Me.LineRemainingEnergyAvailableCoolingOil.Margin = New System.Windows.Forms.Padding(0)
        Me.LineRemainingEnergyAvailableCoolingOil.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineRemainingEnergyAvailableCoolingOil.Name = "LineRemainingEnergyAvailableCoolingOil"
        Me.LineRemainingEnergyAvailableCoolingOil.Size = New System.Drawing.Size(751, 24)
        Me.LineRemainingEnergyAvailableCoolingOil.SpaceBetweenTxtBox = 23
        Me.LineRemainingEnergyAvailableCoolingOil.TabIndex = 10
        Me.LineRemainingEnergyAvailableCoolingOil.Topic = "Remaining energy available (Cooling oil)"
        Me.LineRemainingEnergyAvailableCoolingOil.TopicLeftMargin = 25
        Me.LineRemainingEnergyAvailableCoolingOil.TxtBoxWidth = 88
        Me.LineRemainingEnergyAvailableCoolingOil.UnitLeftMargin = 330
        Me.LineRemainingEnergyAvailableCoolingOil.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineOilFlowRateHR
        '
        Me.LineOilFlowRateHR.AutoSize = True
        Me.LineOilFlowRateHR.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineOilFlowRateHR.BaseLeftMargin = 424
        Me.LineOilFlowRateHR.Location = New System.Drawing.Point(0, 120)
        Me.LineOilFlowRateHR.Margin = New System.Windows.Forms.Padding(0)
        Me.LineOilFlowRateHR.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineOilFlowRateHR.Name = "LineOilFlowRateHR"
        Me.LineOilFlowRateHR.Size = New System.Drawing.Size(751, 24)
        Me.LineOilFlowRateHR.SpaceBetweenTxtBox = 23
        Me.LineOilFlowRateHR.TabIndex = 11
        Me.LineOilFlowRateHR.Topic = "Oil flow rate"
        Me.LineOilFlowRateHR.TopicLeftMargin = 25
        Me.LineOilFlowRateHR.TxtBoxWidth = 88
        Me.LineOilFlowRateHR.UnitLeftMargin = 330
        Me.LineOilFlowRateHR.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineStream
        '
        Me.LineStream.AutoSize = True
        Me.LineStream.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineStream.BaseLeftMargin = 424
        Me.LineStream.Location = New System.Drawing.Point(0, 144)
        Me.LineStream.Margin = New System.Windows.Forms.Padding(0)
        Me.LineStream.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineStream.Name = "LineStream"
        Me.LineStream.Size = New System.Drawing.Size(751, 24)
        Me.LineStream.SpaceBetweenTxtBox = 23
        Me.LineStream.TabIndex = 11
        Me.LineStream.Topic = "Stream name"
        Me.LineStream.TopicLeftMargin = 25
        Me.LineStream.TxtBoxWidth = 88
        Me.LineStream.UnitLeftMargin = 330
        Me.LineStream.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineLMTDInOilCooler
        '
        Me.LineLMTDInOilCooler.AutoSize = True
        Me.LineLMTDInOilCooler.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineLMTDInOilCooler.BaseLeftMargin = 424
        Me.LineLMTDInOilCooler.Location = New System.Drawing.Point(0, 168)
        Me.LineLMTDInOilCooler.Margin = New System.Windows.Forms.Padding(0)
        Me.LineLMTDInOilCooler.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineLMTDInOilCooler.Name = "LineLMTDInOilCooler"
        Me.LineLMTDInOilCooler.Size = New System.Drawing.Size(751, 24)
        Me.LineLMTDInOilCooler.SpaceBetweenTxtBox = 23
        Me.LineLMTDInOilCooler.TabIndex = 10
        Me.LineLMTDInOilCooler.Topic = "LMTD in oil cooler"
        Me.LineLMTDInOilCooler.TopicLeftMargin = 25
        Me.LineLMTDInOilCooler.TxtBoxWidth = 88
        Me.LineLMTDInOilCooler.UnitLeftMargin = 330
        Me.LineLMTDInOilCooler.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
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
        Me.UcEquipmentBar1.Size = New System.Drawing.Size(773, 31)
        Me.UcEquipmentBar1.TabIndex = 5
        Me.UcEquipmentBar1.Title = "Oil cooler"
        '
        'frmOilcooler
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(773, 677)
        Me.Controls.Add(Me.UcEquipmentBar1)
        Me.Controls.Add(Me.FlowLayoutPanel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmOilcooler"
        Me.Text = "New oilcooler"
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.UcCollapsiblePanel2.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        CType(Me.cmdHelpCompressorAssociatedToOilcooler, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanel4.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.cmdHelpDTmin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanel1.ResumeLayout(False)
        Me.Panel18.ResumeLayout(False)
        Me.Panel18.PerformLayout()
        CType(Me.cmdHelpDefineHxToBeReuse, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        CType(Me.cmdHelpStreamName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelHeatRecoveryPotential.ResumeLayout(False)
        Me.PanelHeatRecoveryPotential.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.PanelHeatRecovery.ResumeLayout(False)
        Me.PanelHeatRecovery.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tbProposedDeltaTHX As System.Windows.Forms.TextBox
    Friend WithEvents tbBaseDeltaTHX As System.Windows.Forms.TextBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents UcCollapsiblePanel2 As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents ucProposedCompressorsList As BaseFramework.CustomControl.CheckableEquipments
    Friend WithEvents ucBaseCompressorsList As BaseFramework.CustomControl.CheckableEquipments
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents UcCollapsiblePanel4 As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents UcCoolDeltaTHX As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents UcCollapsiblePanel1 As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents UcProposedStreamLink As BaseFramework.CustomControl.ucStreamLink
    Friend WithEvents UcBaseStreamLink As BaseFramework.CustomControl.ucStreamLink
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents PanelHeatRecoveryPotential As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents PanelHeatRecovery As BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents cbDefineHxToBeReuse As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents LineOilInitialTemperature As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineOilReturnTemperature As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineEnergyAvailableCoolingOil As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineOilFlowRate As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineHeatRecovered As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineOilInletTemperature As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineOilOutletTemperature As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineOilReturnTemperatureHR As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineRemainingEnergyAvailableCoolingOil As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineStream As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineLMTDInOilCooler As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineOilFlowRateHR As BaseFramework.CustomControl.ucLineNode
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents cmdHelpCompressorAssociatedToOilcooler As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpDTmin As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpDefineHxToBeReuse As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpStreamName As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents UcEquipmentBar1 As BaseFramework.CustomControl.ucEquipmentBar
    Friend WithEvents cmdHxDefinition As Framework.BaseFramework.CustomControl.GradientButton

End Class
End Namespace
