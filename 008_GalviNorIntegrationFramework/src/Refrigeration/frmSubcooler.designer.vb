Namespace Refrigeration
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSubcooler
    Inherits GalviNor.Integration.Framework.BaseFramework.View.AUtilityEquipmentForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSubcooler))
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.UcCollapsiblePanel2 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.cmdHelpCompressorAssociatedToSubcooler = New System.Windows.Forms.PictureBox()
        Me.ucProposedCompressorsList = New GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckableEquipments()
        Me.ucBaseCompressorsList = New GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckableEquipments()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.UcCollapsiblePanel4 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.cmdHelpRefrigerant = New System.Windows.Forms.PictureBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tbBaseRefrigerantUsed = New System.Windows.Forms.TextBox()
        Me.tbProposedRefrigerantUsed = New System.Windows.Forms.TextBox()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.cmdHelpDTmin = New System.Windows.Forms.PictureBox()
        Me.UcCoolDeltaTHX = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.tbBaseDeltaTHX = New System.Windows.Forms.TextBox()
        Me.tbProposedDeltaTHX = New System.Windows.Forms.TextBox()
        Me.UcCollapsiblePanel1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.cmdHxDefinition = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton()
        Me.cmdHelpDefineHxToBeReuse = New System.Windows.Forms.PictureBox()
        Me.cbDefineHxToBeReuse = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.cmdHelpStreamName = New System.Windows.Forms.PictureBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.UcProposedStreamLink = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucStreamLink()
        Me.UcBaseStreamLink = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucStreamLink()
        Me.PanelHeatRecoveryPotential = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.LineRefrigerantInitialTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.UcCoolAssumedFinalRefrigerantTemp = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.tbBaseAssumedFinalRefrigerantTemp = New System.Windows.Forms.TextBox()
        Me.tbProposedAssumedFinalRefrigerantTemp = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.LineEnergyAvailableSubcooling = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineRefrigerantFlowrateWithMaxSubcooling = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineCompressorPowerUsageReduction = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineTmaxProcessStream = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.PanelHeatRecovery = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.LineHeatRecovered = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineCompressorPowerUsageReductionPourc = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineCompressorPowerUsageReductionKW = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineRefrigerantInletTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineRefrigerantOutletTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineRefrigerantFlowRate = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineStream = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineFlashedRefrigerantWithoutSubcooling = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineFlashedRefrigerantWithSubcooling = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineLMTDInSubcooler = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.UcEquipmentBar1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.UcCollapsiblePanel2.SuspendLayout()
        Me.Panel11.SuspendLayout()
        CType(Me.cmdHelpCompressorAssociatedToSubcooler, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanel4.SuspendLayout()
        Me.Panel14.SuspendLayout()
        CType(Me.cmdHelpRefrigerant, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel12.SuspendLayout()
        CType(Me.cmdHelpDTmin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanel1.SuspendLayout()
        Me.Panel9.SuspendLayout()
        CType(Me.cmdHelpDefineHxToBeReuse, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel13.SuspendLayout()
        CType(Me.cmdHelpStreamName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelHeatRecoveryPotential.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.PanelHeatRecovery.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.AutoSize = True
        Me.FlowLayoutPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel3.Controls.Add(Me.UcCollapsiblePanel2)
        Me.FlowLayoutPanel3.Controls.Add(Me.UcCollapsiblePanel4)
        Me.FlowLayoutPanel3.Controls.Add(Me.UcCollapsiblePanel1)
        Me.FlowLayoutPanel3.Controls.Add(Me.PanelHeatRecoveryPotential)
        Me.FlowLayoutPanel3.Controls.Add(Me.PanelHeatRecovery)
        Me.FlowLayoutPanel3.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(1, 37)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(763, 730)
        Me.FlowLayoutPanel3.TabIndex = 0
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
        Me.Panel11.Controls.Add(Me.cmdHelpCompressorAssociatedToSubcooler)
        Me.Panel11.Controls.Add(Me.ucProposedCompressorsList)
        Me.Panel11.Controls.Add(Me.ucBaseCompressorsList)
        Me.Panel11.Controls.Add(Me.Label20)
        Me.Panel11.Location = New System.Drawing.Point(2, 20)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(751, 84)
        Me.Panel11.TabIndex = 0
        '
        'cmdHelpCompressorAssociatedToSubcooler
        '
        Me.cmdHelpCompressorAssociatedToSubcooler.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCompressorAssociatedToSubcooler.Image = CType(resources.GetObject("cmdHelpCompressorAssociatedToSubcooler.Image"), System.Drawing.Image)
        Me.cmdHelpCompressorAssociatedToSubcooler.Location = New System.Drawing.Point(737, 37)
        Me.cmdHelpCompressorAssociatedToSubcooler.Name = "cmdHelpCompressorAssociatedToSubcooler"
        Me.cmdHelpCompressorAssociatedToSubcooler.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCompressorAssociatedToSubcooler.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCompressorAssociatedToSubcooler.TabIndex = 216
        Me.cmdHelpCompressorAssociatedToSubcooler.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpCompressorAssociatedToSubcooler, "Help")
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
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Location = New System.Drawing.Point(23, 23)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(213, 13)
        Me.Label20.TabIndex = 820
        Me.Label20.Text = "Compressor(s) associated to this subcooler"
        '
        'UcCollapsiblePanel4
        '
        Me.UcCollapsiblePanel4.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel14)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel12)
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
        Me.UcCollapsiblePanel4.HeaderTitle = "Subcooler Information"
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
        Me.UcCollapsiblePanel4.Size = New System.Drawing.Size(756, 74)
        Me.UcCollapsiblePanel4.TabIndex = 1
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.cmdHelpRefrigerant)
        Me.Panel14.Controls.Add(Me.Label7)
        Me.Panel14.Controls.Add(Me.tbBaseRefrigerantUsed)
        Me.Panel14.Controls.Add(Me.tbProposedRefrigerantUsed)
        Me.Panel14.Location = New System.Drawing.Point(2, 51)
        Me.Panel14.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(751, 20)
        Me.Panel14.TabIndex = 1
        '
        'cmdHelpRefrigerant
        '
        Me.cmdHelpRefrigerant.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpRefrigerant.Image = CType(resources.GetObject("cmdHelpRefrigerant.Image"), System.Drawing.Image)
        Me.cmdHelpRefrigerant.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpRefrigerant.Name = "cmdHelpRefrigerant"
        Me.cmdHelpRefrigerant.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpRefrigerant.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpRefrigerant.TabIndex = 3
        Me.cmdHelpRefrigerant.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpRefrigerant, "Help")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(23, 3)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(62, 13)
        Me.Label7.TabIndex = 213
        Me.Label7.Text = "Refrigerant"
        '
        'tbBaseRefrigerantUsed
        '
        Me.tbBaseRefrigerantUsed.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseRefrigerantUsed.Name = "tbBaseRefrigerantUsed"
        Me.tbBaseRefrigerantUsed.ReadOnly = True
        Me.tbBaseRefrigerantUsed.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseRefrigerantUsed.TabIndex = 0
        Me.tbBaseRefrigerantUsed.Tag = "base"
        Me.tbBaseRefrigerantUsed.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedRefrigerantUsed
        '
        Me.tbProposedRefrigerantUsed.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedRefrigerantUsed.Name = "tbProposedRefrigerantUsed"
        Me.tbProposedRefrigerantUsed.ReadOnly = True
        Me.tbProposedRefrigerantUsed.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedRefrigerantUsed.TabIndex = 1
        Me.tbProposedRefrigerantUsed.Tag = "base"
        Me.tbProposedRefrigerantUsed.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.cmdHelpDTmin)
        Me.Panel12.Controls.Add(Me.UcCoolDeltaTHX)
        Me.Panel12.Controls.Add(Me.Label25)
        Me.Panel12.Controls.Add(Me.tbBaseDeltaTHX)
        Me.Panel12.Controls.Add(Me.tbProposedDeltaTHX)
        Me.Panel12.Location = New System.Drawing.Point(2, 28)
        Me.Panel12.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(751, 20)
        Me.Panel12.TabIndex = 0
        '
        'cmdHelpDTmin
        '
        Me.cmdHelpDTmin.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpDTmin.Image = CType(resources.GetObject("cmdHelpDTmin.Image"), System.Drawing.Image)
        Me.cmdHelpDTmin.Location = New System.Drawing.Point(737, 4)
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
        Me.UcCoolDeltaTHX.Location = New System.Drawing.Point(331, 0)
        Me.UcCoolDeltaTHX.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolDeltaTHX.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolDeltaTHX.Name = "UcCoolDeltaTHX"
        Me.UcCoolDeltaTHX.ReadOnly = False
        Me.UcCoolDeltaTHX.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolDeltaTHX.TabIndex = 2
        Me.UcCoolDeltaTHX.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Location = New System.Drawing.Point(23, 3)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(258, 13)
        Me.Label25.TabIndex = 15
        Me.Label25.Text = "Minimum temperature approach in subcooler (∆Tmin)"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        'tbProposedDeltaTHX
        '
        Me.tbProposedDeltaTHX.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedDeltaTHX.Name = "tbProposedDeltaTHX"
        Me.tbProposedDeltaTHX.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedDeltaTHX.TabIndex = 1
        Me.tbProposedDeltaTHX.Tag = "proposed"
        Me.tbProposedDeltaTHX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UcCollapsiblePanel1
        '
        Me.UcCollapsiblePanel1.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel1.Controls.Add(Me.Panel9)
        Me.UcCollapsiblePanel1.Controls.Add(Me.Panel13)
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
        Me.UcCollapsiblePanel1.Location = New System.Drawing.Point(3, 196)
        Me.UcCollapsiblePanel1.MarginCol1 = 343
        Me.UcCollapsiblePanel1.MarginCol2 = 472
        Me.UcCollapsiblePanel1.MarginCol3 = 621
        Me.UcCollapsiblePanel1.MarginCol4 = 700
        Me.UcCollapsiblePanel1.MarginTitle = 24
        Me.UcCollapsiblePanel1.Name = "UcCollapsiblePanel1"
        Me.HelpProvider1.SetShowHelp(Me.UcCollapsiblePanel1, False)
        Me.UcCollapsiblePanel1.ShowHelp = False
        Me.UcCollapsiblePanel1.ShowMaximize = False
        Me.UcCollapsiblePanel1.Size = New System.Drawing.Size(756, 75)
        Me.UcCollapsiblePanel1.TabIndex = 2
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.cmdHxDefinition)
        Me.Panel9.Controls.Add(Me.cmdHelpDefineHxToBeReuse)
        Me.Panel9.Controls.Add(Me.cbDefineHxToBeReuse)
        Me.Panel9.Controls.Add(Me.Label2)
        Me.Panel9.Location = New System.Drawing.Point(2, 48)
        Me.Panel9.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(751, 21)
        Me.Panel9.TabIndex = 784
        Me.Panel9.Visible = False
        '
        'cmdHxDefinition
        '
        Me.cmdHxDefinition.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdHxDefinition.ForeColor = System.Drawing.Color.Black
        Me.cmdHxDefinition.Location = New System.Drawing.Point(600, 0)
        Me.cmdHxDefinition.Name = "cmdHxDefinition"
        Me.cmdHxDefinition.Size = New System.Drawing.Size(131, 22)
        Me.cmdHxDefinition.TabIndex = 216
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
        Me.cmdHelpDefineHxToBeReuse.TabIndex = 215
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
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(23, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(163, 13)
        Me.Label2.TabIndex = 211
        Me.Label2.Text = "Define Hx to be reuse (Optional)"
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.cmdHelpStreamName)
        Me.Panel13.Controls.Add(Me.Label30)
        Me.Panel13.Controls.Add(Me.UcProposedStreamLink)
        Me.Panel13.Controls.Add(Me.UcBaseStreamLink)
        Me.Panel13.Location = New System.Drawing.Point(2, 24)
        Me.Panel13.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(751, 21)
        Me.Panel13.TabIndex = 0
        '
        'cmdHelpStreamName
        '
        Me.cmdHelpStreamName.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpStreamName.Image = CType(resources.GetObject("cmdHelpStreamName.Image"), System.Drawing.Image)
        Me.cmdHelpStreamName.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpStreamName.Name = "cmdHelpStreamName"
        Me.cmdHelpStreamName.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpStreamName.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpStreamName.TabIndex = 214
        Me.cmdHelpStreamName.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpStreamName, "Help")
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Location = New System.Drawing.Point(23, 3)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(70, 13)
        Me.Label30.TabIndex = 211
        Me.Label30.Text = "Stream name"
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
        Me.PanelHeatRecoveryPotential.Controls.Add(Me.FlowLayoutPanel1)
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
        Me.PanelHeatRecoveryPotential.Location = New System.Drawing.Point(3, 277)
        Me.PanelHeatRecoveryPotential.MarginCol1 = 343
        Me.PanelHeatRecoveryPotential.MarginCol2 = 452
        Me.PanelHeatRecoveryPotential.MarginCol3 = 552
        Me.PanelHeatRecoveryPotential.MarginCol4 = 659
        Me.PanelHeatRecoveryPotential.MarginTitle = 24
        Me.PanelHeatRecoveryPotential.Name = "PanelHeatRecoveryPotential"
        Me.HelpProvider1.SetShowHelp(Me.PanelHeatRecoveryPotential, True)
        Me.PanelHeatRecoveryPotential.ShowHelp = False
        Me.PanelHeatRecoveryPotential.ShowMaximize = False
        Me.PanelHeatRecoveryPotential.Size = New System.Drawing.Size(757, 175)
        Me.PanelHeatRecoveryPotential.TabIndex = 3
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.LineRefrigerantInitialTemperature)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel18)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineEnergyAvailableSubcooling)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineRefrigerantFlowrateWithMaxSubcooling)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineCompressorPowerUsageReduction)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineTmaxProcessStream)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 26)
        Me.FlowLayoutPanel1.MaximumSize = New System.Drawing.Size(751, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(751, 146)
        Me.FlowLayoutPanel1.TabIndex = 4
        '
        'LineRefrigerantInitialTemperature
        '
        Me.LineRefrigerantInitialTemperature.AutoSize = True
        Me.LineRefrigerantInitialTemperature.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineRefrigerantInitialTemperature.BaseLeftMargin = 424
        Me.LineRefrigerantInitialTemperature.Location = New System.Drawing.Point(0, 0)
        Me.LineRefrigerantInitialTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.LineRefrigerantInitialTemperature.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineRefrigerantInitialTemperature.Name = "LineRefrigerantInitialTemperature"
        Me.LineRefrigerantInitialTemperature.Size = New System.Drawing.Size(751, 24)
        Me.LineRefrigerantInitialTemperature.SpaceBetweenTxtBox = 23
        Me.LineRefrigerantInitialTemperature.TabIndex = 3
        Me.LineRefrigerantInitialTemperature.Topic = "Refrigerant initial temperature"
        Me.LineRefrigerantInitialTemperature.TopicLeftMargin = 25
        Me.LineRefrigerantInitialTemperature.TxtBoxWidth = 88
        Me.LineRefrigerantInitialTemperature.UnitLeftMargin = 330
        Me.LineRefrigerantInitialTemperature.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineRefrigerantInitialTemperature.UnitWidth = 51
        '
        'Panel18
        '
        Me.Panel18.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel18.Controls.Add(Me.UcCoolAssumedFinalRefrigerantTemp)
        Me.Panel18.Controls.Add(Me.tbBaseAssumedFinalRefrigerantTemp)
        Me.Panel18.Controls.Add(Me.tbProposedAssumedFinalRefrigerantTemp)
        Me.Panel18.Controls.Add(Me.Label15)
        Me.Panel18.Location = New System.Drawing.Point(3, 27)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(751, 20)
        Me.Panel18.TabIndex = 1
        '
        'UcCoolAssumedFinalRefrigerantTemp
        '
        Me.UcCoolAssumedFinalRefrigerantTemp.ColorTheme = CType(0, GalviNor.Util.Form.ColorThemeType)
        Me.UcCoolAssumedFinalRefrigerantTemp.ConserveDefaultValue = False
        Me.UcCoolAssumedFinalRefrigerantTemp.DefaultValue = "°C"
        Me.UcCoolAssumedFinalRefrigerantTemp.IgnoreComboBox = False
        Me.UcCoolAssumedFinalRefrigerantTemp.Location = New System.Drawing.Point(327, 0)
        Me.UcCoolAssumedFinalRefrigerantTemp.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolAssumedFinalRefrigerantTemp.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolAssumedFinalRefrigerantTemp.Name = "UcCoolAssumedFinalRefrigerantTemp"
        Me.UcCoolAssumedFinalRefrigerantTemp.ReadOnly = False
        Me.UcCoolAssumedFinalRefrigerantTemp.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolAssumedFinalRefrigerantTemp.TabIndex = 2
        Me.UcCoolAssumedFinalRefrigerantTemp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbBaseAssumedFinalRefrigerantTemp
        '
        Me.tbBaseAssumedFinalRefrigerantTemp.BackColor = System.Drawing.SystemColors.Window
        Me.tbBaseAssumedFinalRefrigerantTemp.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseAssumedFinalRefrigerantTemp.Multiline = True
        Me.tbBaseAssumedFinalRefrigerantTemp.Name = "tbBaseAssumedFinalRefrigerantTemp"
        Me.tbBaseAssumedFinalRefrigerantTemp.Size = New System.Drawing.Size(88, 20)
        Me.tbBaseAssumedFinalRefrigerantTemp.TabIndex = 0
        Me.tbBaseAssumedFinalRefrigerantTemp.Tag = "base"
        Me.tbBaseAssumedFinalRefrigerantTemp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedAssumedFinalRefrigerantTemp
        '
        Me.tbProposedAssumedFinalRefrigerantTemp.BackColor = System.Drawing.SystemColors.Window
        Me.tbProposedAssumedFinalRefrigerantTemp.Location = New System.Drawing.Point(532, 0)
        Me.tbProposedAssumedFinalRefrigerantTemp.Multiline = True
        Me.tbProposedAssumedFinalRefrigerantTemp.Name = "tbProposedAssumedFinalRefrigerantTemp"
        Me.tbProposedAssumedFinalRefrigerantTemp.Size = New System.Drawing.Size(88, 20)
        Me.tbProposedAssumedFinalRefrigerantTemp.TabIndex = 1
        Me.tbProposedAssumedFinalRefrigerantTemp.Tag = "proposed"
        Me.tbProposedAssumedFinalRefrigerantTemp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(23, 4)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(191, 13)
        Me.Label15.TabIndex = 65
        Me.Label15.Text = "Assumed final refrigerant temperature"
        '
        'LineEnergyAvailableSubcooling
        '
        Me.LineEnergyAvailableSubcooling.AutoSize = True
        Me.LineEnergyAvailableSubcooling.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineEnergyAvailableSubcooling.BaseLeftMargin = 424
        Me.LineEnergyAvailableSubcooling.Location = New System.Drawing.Point(0, 50)
        Me.LineEnergyAvailableSubcooling.Margin = New System.Windows.Forms.Padding(0)
        Me.LineEnergyAvailableSubcooling.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineEnergyAvailableSubcooling.Name = "LineEnergyAvailableSubcooling"
        Me.LineEnergyAvailableSubcooling.Size = New System.Drawing.Size(751, 24)
        Me.LineEnergyAvailableSubcooling.SpaceBetweenTxtBox = 23
        Me.LineEnergyAvailableSubcooling.TabIndex = 4
        Me.LineEnergyAvailableSubcooling.Topic = "Energy available (Subcooling)"
        Me.LineEnergyAvailableSubcooling.TopicLeftMargin = 25
        Me.LineEnergyAvailableSubcooling.TxtBoxWidth = 88
        Me.LineEnergyAvailableSubcooling.UnitLeftMargin = 330
        Me.LineEnergyAvailableSubcooling.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineEnergyAvailableSubcooling.UnitWidth = 51
        '
        'LineRefrigerantFlowrateWithMaxSubcooling
        '
        Me.LineRefrigerantFlowrateWithMaxSubcooling.AutoSize = True
        Me.LineRefrigerantFlowrateWithMaxSubcooling.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineRefrigerantFlowrateWithMaxSubcooling.BaseLeftMargin = 424
        Me.LineRefrigerantFlowrateWithMaxSubcooling.Location = New System.Drawing.Point(0, 74)
        Me.LineRefrigerantFlowrateWithMaxSubcooling.Margin = New System.Windows.Forms.Padding(0)
        Me.LineRefrigerantFlowrateWithMaxSubcooling.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineRefrigerantFlowrateWithMaxSubcooling.Name = "LineRefrigerantFlowrateWithMaxSubcooling"
        Me.LineRefrigerantFlowrateWithMaxSubcooling.Size = New System.Drawing.Size(751, 24)
        Me.LineRefrigerantFlowrateWithMaxSubcooling.SpaceBetweenTxtBox = 23
        Me.LineRefrigerantFlowrateWithMaxSubcooling.TabIndex = 4
        Me.LineRefrigerantFlowrateWithMaxSubcooling.Topic = "Refrigerant flow rate with maximum subcooling"
        Me.LineRefrigerantFlowrateWithMaxSubcooling.TopicLeftMargin = 25
        Me.LineRefrigerantFlowrateWithMaxSubcooling.TxtBoxWidth = 88
        Me.LineRefrigerantFlowrateWithMaxSubcooling.UnitLeftMargin = 330
        Me.LineRefrigerantFlowrateWithMaxSubcooling.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineRefrigerantFlowrateWithMaxSubcooling.UnitWidth = 51
        '
        'LineCompressorPowerUsageReduction
        '
        Me.LineCompressorPowerUsageReduction.AutoSize = True
        Me.LineCompressorPowerUsageReduction.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineCompressorPowerUsageReduction.BaseLeftMargin = 424
        Me.LineCompressorPowerUsageReduction.Location = New System.Drawing.Point(0, 98)
        Me.LineCompressorPowerUsageReduction.Margin = New System.Windows.Forms.Padding(0)
        Me.LineCompressorPowerUsageReduction.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineCompressorPowerUsageReduction.Name = "LineCompressorPowerUsageReduction"
        Me.LineCompressorPowerUsageReduction.Size = New System.Drawing.Size(751, 24)
        Me.LineCompressorPowerUsageReduction.SpaceBetweenTxtBox = 23
        Me.LineCompressorPowerUsageReduction.TabIndex = 6
        Me.LineCompressorPowerUsageReduction.Topic = "Compressor power usage reduction"
        Me.LineCompressorPowerUsageReduction.TopicLeftMargin = 25
        Me.LineCompressorPowerUsageReduction.TxtBoxWidth = 88
        Me.LineCompressorPowerUsageReduction.UnitLeftMargin = 330
        Me.LineCompressorPowerUsageReduction.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineCompressorPowerUsageReduction.UnitWidth = 51
        '
        'LineTmaxProcessStream
        '
        Me.LineTmaxProcessStream.AutoSize = True
        Me.LineTmaxProcessStream.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineTmaxProcessStream.BaseLeftMargin = 424
        Me.LineTmaxProcessStream.Location = New System.Drawing.Point(0, 122)
        Me.LineTmaxProcessStream.Margin = New System.Windows.Forms.Padding(0)
        Me.LineTmaxProcessStream.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineTmaxProcessStream.Name = "LineTmaxProcessStream"
        Me.LineTmaxProcessStream.Size = New System.Drawing.Size(751, 24)
        Me.LineTmaxProcessStream.SpaceBetweenTxtBox = 23
        Me.LineTmaxProcessStream.TabIndex = 5
        Me.LineTmaxProcessStream.Topic = "Tmax process stream"
        Me.LineTmaxProcessStream.TopicLeftMargin = 25
        Me.LineTmaxProcessStream.TxtBoxWidth = 88
        Me.LineTmaxProcessStream.UnitLeftMargin = 330
        Me.LineTmaxProcessStream.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineTmaxProcessStream.UnitWidth = 51
        '
        'PanelHeatRecovery
        '
        Me.PanelHeatRecovery.AutoSize = True
        Me.PanelHeatRecovery.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelHeatRecovery.BackColor = System.Drawing.SystemColors.Control
        Me.PanelHeatRecovery.BackColor2 = System.Drawing.SystemColors.Control
        Me.PanelHeatRecovery.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.PanelHeatRecovery.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelHeatRecovery.Controls.Add(Me.FlowLayoutPanel2)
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
        Me.PanelHeatRecovery.Location = New System.Drawing.Point(3, 458)
        Me.PanelHeatRecovery.MarginCol1 = 343
        Me.PanelHeatRecovery.MarginCol2 = 452
        Me.PanelHeatRecovery.MarginCol3 = 552
        Me.PanelHeatRecovery.MarginCol4 = 659
        Me.PanelHeatRecovery.MarginTitle = 24
        Me.PanelHeatRecovery.Name = "PanelHeatRecovery"
        Me.HelpProvider1.SetShowHelp(Me.PanelHeatRecovery, True)
        Me.PanelHeatRecovery.ShowHelp = False
        Me.PanelHeatRecovery.ShowMaximize = False
        Me.PanelHeatRecovery.Size = New System.Drawing.Size(757, 269)
        Me.PanelHeatRecovery.TabIndex = 4
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel2.BackColor = System.Drawing.Color.Transparent
        Me.FlowLayoutPanel2.Controls.Add(Me.LineHeatRecovered)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineCompressorPowerUsageReductionPourc)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineCompressorPowerUsageReductionKW)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineRefrigerantInletTemperature)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineRefrigerantOutletTemperature)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineRefrigerantFlowRate)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineStream)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineFlashedRefrigerantWithoutSubcooling)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineFlashedRefrigerantWithSubcooling)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineLMTDInSubcooler)
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(3, 26)
        Me.FlowLayoutPanel2.MaximumSize = New System.Drawing.Size(751, 0)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(751, 240)
        Me.FlowLayoutPanel2.TabIndex = 0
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
        Me.LineHeatRecovered.UnitWidth = 51
        '
        'LineCompressorPowerUsageReductionPourc
        '
        Me.LineCompressorPowerUsageReductionPourc.AutoSize = True
        Me.LineCompressorPowerUsageReductionPourc.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineCompressorPowerUsageReductionPourc.BaseLeftMargin = 424
        Me.LineCompressorPowerUsageReductionPourc.Location = New System.Drawing.Point(0, 24)
        Me.LineCompressorPowerUsageReductionPourc.Margin = New System.Windows.Forms.Padding(0)
        Me.LineCompressorPowerUsageReductionPourc.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineCompressorPowerUsageReductionPourc.Name = "LineCompressorPowerUsageReductionPourc"
        Me.LineCompressorPowerUsageReductionPourc.Size = New System.Drawing.Size(751, 24)
        Me.LineCompressorPowerUsageReductionPourc.SpaceBetweenTxtBox = 23
        Me.LineCompressorPowerUsageReductionPourc.TabIndex = 7
        Me.LineCompressorPowerUsageReductionPourc.Topic = "Compressor power usage reduction"
        Me.LineCompressorPowerUsageReductionPourc.TopicLeftMargin = 25
        Me.LineCompressorPowerUsageReductionPourc.TxtBoxWidth = 88
        Me.LineCompressorPowerUsageReductionPourc.UnitLeftMargin = 330
        Me.LineCompressorPowerUsageReductionPourc.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineCompressorPowerUsageReductionPourc.UnitWidth = 51
        '
        'LineCompressorPowerUsageReductionKW
        '
        Me.LineCompressorPowerUsageReductionKW.AutoSize = True
        Me.LineCompressorPowerUsageReductionKW.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineCompressorPowerUsageReductionKW.BaseLeftMargin = 424
        Me.LineCompressorPowerUsageReductionKW.Location = New System.Drawing.Point(0, 48)
        Me.LineCompressorPowerUsageReductionKW.Margin = New System.Windows.Forms.Padding(0)
        Me.LineCompressorPowerUsageReductionKW.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineCompressorPowerUsageReductionKW.Name = "LineCompressorPowerUsageReductionKW"
        Me.LineCompressorPowerUsageReductionKW.Size = New System.Drawing.Size(751, 24)
        Me.LineCompressorPowerUsageReductionKW.SpaceBetweenTxtBox = 23
        Me.LineCompressorPowerUsageReductionKW.TabIndex = 7
        Me.LineCompressorPowerUsageReductionKW.Topic = "Compressor power usage reduction"
        Me.LineCompressorPowerUsageReductionKW.TopicLeftMargin = 25
        Me.LineCompressorPowerUsageReductionKW.TxtBoxWidth = 88
        Me.LineCompressorPowerUsageReductionKW.UnitLeftMargin = 330
        Me.LineCompressorPowerUsageReductionKW.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineCompressorPowerUsageReductionKW.UnitWidth = 51
        '
        'LineRefrigerantInletTemperature
        '
        Me.LineRefrigerantInletTemperature.AutoSize = True
        Me.LineRefrigerantInletTemperature.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineRefrigerantInletTemperature.BaseLeftMargin = 424
        Me.LineRefrigerantInletTemperature.Location = New System.Drawing.Point(0, 72)
        Me.LineRefrigerantInletTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.LineRefrigerantInletTemperature.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineRefrigerantInletTemperature.Name = "LineRefrigerantInletTemperature"
        Me.LineRefrigerantInletTemperature.Size = New System.Drawing.Size(751, 24)
        Me.LineRefrigerantInletTemperature.SpaceBetweenTxtBox = 23
        Me.LineRefrigerantInletTemperature.TabIndex = 8
        Me.LineRefrigerantInletTemperature.Topic = "Refrigerant inlet temperature"
        Me.LineRefrigerantInletTemperature.TopicLeftMargin = 25
        Me.LineRefrigerantInletTemperature.TxtBoxWidth = 88
        Me.LineRefrigerantInletTemperature.UnitLeftMargin = 330
        Me.LineRefrigerantInletTemperature.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineRefrigerantInletTemperature.UnitWidth = 51
        '
        'LineRefrigerantOutletTemperature
        '
        Me.LineRefrigerantOutletTemperature.AutoSize = True
        Me.LineRefrigerantOutletTemperature.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineRefrigerantOutletTemperature.BaseLeftMargin = 424
        Me.LineRefrigerantOutletTemperature.Location = New System.Drawing.Point(0, 96)
        Me.LineRefrigerantOutletTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.LineRefrigerantOutletTemperature.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineRefrigerantOutletTemperature.Name = "LineRefrigerantOutletTemperature"
        Me.LineRefrigerantOutletTemperature.Size = New System.Drawing.Size(751, 24)
        Me.LineRefrigerantOutletTemperature.SpaceBetweenTxtBox = 23
        Me.LineRefrigerantOutletTemperature.TabIndex = 9
        Me.LineRefrigerantOutletTemperature.Topic = "Refrigerant outlet temperature"
        Me.LineRefrigerantOutletTemperature.TopicLeftMargin = 25
        Me.LineRefrigerantOutletTemperature.TxtBoxWidth = 88
        Me.LineRefrigerantOutletTemperature.UnitLeftMargin = 330
        Me.LineRefrigerantOutletTemperature.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineRefrigerantOutletTemperature.UnitWidth = 51
        '
        'LineRefrigerantFlowRate
        '
        Me.LineRefrigerantFlowRate.AutoSize = True
        Me.LineRefrigerantFlowRate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineRefrigerantFlowRate.BaseLeftMargin = 424
        Me.LineRefrigerantFlowRate.Location = New System.Drawing.Point(0, 120)
        Me.LineRefrigerantFlowRate.Margin = New System.Windows.Forms.Padding(0)
        Me.LineRefrigerantFlowRate.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineRefrigerantFlowRate.Name = "LineRefrigerantFlowRate"
        Me.LineRefrigerantFlowRate.Size = New System.Drawing.Size(751, 24)
        Me.LineRefrigerantFlowRate.SpaceBetweenTxtBox = 23
        Me.LineRefrigerantFlowRate.TabIndex = 10
        Me.LineRefrigerantFlowRate.Topic = "Refrigerant flow rate"
        Me.LineRefrigerantFlowRate.TopicLeftMargin = 25
        Me.LineRefrigerantFlowRate.TxtBoxWidth = 88
        Me.LineRefrigerantFlowRate.UnitLeftMargin = 330
        Me.LineRefrigerantFlowRate.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineRefrigerantFlowRate.UnitWidth = 51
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
        Me.LineStream.UnitWidth = 51
        '
        'LineFlashedRefrigerantWithoutSubcooling
        '
        Me.LineFlashedRefrigerantWithoutSubcooling.AutoSize = True
        Me.LineFlashedRefrigerantWithoutSubcooling.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineFlashedRefrigerantWithoutSubcooling.BaseLeftMargin = 424
        Me.LineFlashedRefrigerantWithoutSubcooling.Location = New System.Drawing.Point(0, 168)
        Me.LineFlashedRefrigerantWithoutSubcooling.Margin = New System.Windows.Forms.Padding(0)
        Me.LineFlashedRefrigerantWithoutSubcooling.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineFlashedRefrigerantWithoutSubcooling.Name = "LineFlashedRefrigerantWithoutSubcooling"
        Me.LineFlashedRefrigerantWithoutSubcooling.Size = New System.Drawing.Size(751, 24)
        Me.LineFlashedRefrigerantWithoutSubcooling.SpaceBetweenTxtBox = 23
        Me.LineFlashedRefrigerantWithoutSubcooling.TabIndex = 8
        Me.LineFlashedRefrigerantWithoutSubcooling.Topic = "Flashed refrigerant without subcooling"
        Me.LineFlashedRefrigerantWithoutSubcooling.TopicLeftMargin = 25
        Me.LineFlashedRefrigerantWithoutSubcooling.TxtBoxWidth = 88
        Me.LineFlashedRefrigerantWithoutSubcooling.UnitLeftMargin = 330
        Me.LineFlashedRefrigerantWithoutSubcooling.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineFlashedRefrigerantWithoutSubcooling.UnitWidth = 51
        '
        'LineFlashedRefrigerantWithSubcooling
        '
        Me.LineFlashedRefrigerantWithSubcooling.AutoSize = True
        Me.LineFlashedRefrigerantWithSubcooling.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineFlashedRefrigerantWithSubcooling.BaseLeftMargin = 424
        Me.LineFlashedRefrigerantWithSubcooling.Location = New System.Drawing.Point(0, 192)
        Me.LineFlashedRefrigerantWithSubcooling.Margin = New System.Windows.Forms.Padding(0)
        Me.LineFlashedRefrigerantWithSubcooling.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineFlashedRefrigerantWithSubcooling.Name = "LineFlashedRefrigerantWithSubcooling"
        Me.LineFlashedRefrigerantWithSubcooling.Size = New System.Drawing.Size(751, 24)
        Me.LineFlashedRefrigerantWithSubcooling.SpaceBetweenTxtBox = 23
        Me.LineFlashedRefrigerantWithSubcooling.TabIndex = 9
        Me.LineFlashedRefrigerantWithSubcooling.Topic = "Flashed refrigerant with subcooling"
        Me.LineFlashedRefrigerantWithSubcooling.TopicLeftMargin = 25
        Me.LineFlashedRefrigerantWithSubcooling.TxtBoxWidth = 88
        Me.LineFlashedRefrigerantWithSubcooling.UnitLeftMargin = 330
        Me.LineFlashedRefrigerantWithSubcooling.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineFlashedRefrigerantWithSubcooling.UnitWidth = 51
        '
        'LineLMTDInSubcooler
        '
        Me.LineLMTDInSubcooler.AutoSize = True
        Me.LineLMTDInSubcooler.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineLMTDInSubcooler.BaseLeftMargin = 424
        Me.LineLMTDInSubcooler.Location = New System.Drawing.Point(0, 216)
        Me.LineLMTDInSubcooler.Margin = New System.Windows.Forms.Padding(0)
        Me.LineLMTDInSubcooler.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineLMTDInSubcooler.Name = "LineLMTDInSubcooler"
        Me.LineLMTDInSubcooler.Size = New System.Drawing.Size(751, 24)
        Me.LineLMTDInSubcooler.SpaceBetweenTxtBox = 23
        Me.LineLMTDInSubcooler.TabIndex = 12
        Me.LineLMTDInSubcooler.Topic = "LMTD in subcooler"
        Me.LineLMTDInSubcooler.TopicLeftMargin = 25
        Me.LineLMTDInSubcooler.TxtBoxWidth = 88
        Me.LineLMTDInSubcooler.UnitLeftMargin = 330
        Me.LineLMTDInSubcooler.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineLMTDInSubcooler.UnitWidth = 51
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
        Me.UcEquipmentBar1.Size = New System.Drawing.Size(1075, 31)
        Me.UcEquipmentBar1.TabIndex = 6
        Me.UcEquipmentBar1.Title = "Subcooler"
        '
        'frmSubcooler
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1092, 757)
        Me.Controls.Add(Me.UcEquipmentBar1)
        Me.Controls.Add(Me.FlowLayoutPanel3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmSubcooler"
        Me.Text = "New subcooler"
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.UcCollapsiblePanel2.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        CType(Me.cmdHelpCompressorAssociatedToSubcooler, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanel4.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        CType(Me.cmdHelpRefrigerant, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        CType(Me.cmdHelpDTmin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanel1.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        CType(Me.cmdHelpDefineHxToBeReuse, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        CType(Me.cmdHelpStreamName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelHeatRecoveryPotential.ResumeLayout(False)
        Me.PanelHeatRecoveryPotential.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.Panel18.ResumeLayout(False)
        Me.Panel18.PerformLayout()
        Me.PanelHeatRecovery.ResumeLayout(False)
        Me.PanelHeatRecovery.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbBaseDeltaTHX As System.Windows.Forms.TextBox
    Friend WithEvents tbBaseAssumedFinalRefrigerantTemp As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents tbProposedDeltaTHX As System.Windows.Forms.TextBox
    Friend WithEvents tbProposedAssumedFinalRefrigerantTemp As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents tbProposedRefrigerantUsed As System.Windows.Forms.TextBox
    Friend WithEvents tbBaseRefrigerantUsed As System.Windows.Forms.TextBox
    Friend WithEvents UcCollapsiblePanel2 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents ucProposedCompressorsList As GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckableEquipments
    Friend WithEvents ucBaseCompressorsList As GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckableEquipments
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents UcCollapsiblePanel4 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents UcCoolDeltaTHX As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents UcCollapsiblePanel1 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents UcProposedStreamLink As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucStreamLink
    Friend WithEvents UcBaseStreamLink As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucStreamLink
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents PanelHeatRecoveryPotential As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents PanelHeatRecovery As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents UcCoolAssumedFinalRefrigerantTemp As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents cbDefineHxToBeReuse As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LineRefrigerantInitialTemperature As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents LineEnergyAvailableSubcooling As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineRefrigerantFlowrateWithMaxSubcooling As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineTmaxProcessStream As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineCompressorPowerUsageReduction As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineHeatRecovered As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineCompressorPowerUsageReductionKW As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineRefrigerantInletTemperature As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineRefrigerantOutletTemperature As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineRefrigerantFlowRate As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineStream As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineLMTDInSubcooler As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineCompressorPowerUsageReductionPourc As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineFlashedRefrigerantWithoutSubcooling As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineFlashedRefrigerantWithSubcooling As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents cmdHelpCompressorAssociatedToSubcooler As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpRefrigerant As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpDTmin As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpDefineHxToBeReuse As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpStreamName As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdHxDefinition As BaseFramework.CustomControl.GradientButton
    Friend WithEvents UcEquipmentBar1 As BaseFramework.CustomControl.ucEquipmentBar
End Class
End Namespace
