Namespace Refrigeration
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDesuperheater
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDesuperheater))
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.UcCollapsiblePanel2 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.cmdHelpCompressorAssociatedToDesup = New System.Windows.Forms.PictureBox()
        Me.ucProposedCompressorList = New GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckableEquipments()
        Me.ucBaseCompressorList = New GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckableEquipments()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.cmdHelpDesupAssociatedDesup = New System.Windows.Forms.PictureBox()
        Me.ucProposedDesuperheatersList = New GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckableEquipments()
        Me.ucBaseDesuperheatersList = New GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckableEquipments()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.UcCollapsiblePanel4 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.cmdHelpDTmin = New System.Windows.Forms.PictureBox()
        Me.UcCoolDeltaTHX = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.tbBaseDeltaTHX = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.tbProposedDeltaTHX = New System.Windows.Forms.TextBox()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.cmdHelpRefrigerant = New System.Windows.Forms.PictureBox()
        Me.tbBaseRefrigerantUsed = New System.Windows.Forms.TextBox()
        Me.tbProposedRefrigerantUsed = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.UcCollapsiblePanel1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.cmdHxDefinition = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton()
        Me.cmdHelpDefineHxToBeReuse = New System.Windows.Forms.PictureBox()
        Me.cbDefineHxToBeReuse = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.cmdHelpStreamName = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.UcProposedStreamLink = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucStreamLink()
        Me.UcBaseStreamLink = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucStreamLink()
        Me.PanelHeatRecoveryPotential = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.LineRefrigerantInitialTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineCondensingTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineEnergyAvailableSuperheat = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineEnergyAvailableCondensation = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineRefrigerantFlowRate = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.PanelHeatRecovery = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.LineHeatRecovered = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineRefrigerantInletTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineRefrigerantOutletTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineCondensingFlowRateInDesuperheater = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineRemainingEnergyAvailableSuperheat = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineRemainingEnergyAvailableCondensation = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineStream = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineLMTDInDesuperheater = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.UcEquipmentBar1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.UcCollapsiblePanel2.SuspendLayout()
        Me.Panel11.SuspendLayout()
        CType(Me.cmdHelpCompressorAssociatedToDesup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel13.SuspendLayout()
        CType(Me.cmdHelpDesupAssociatedDesup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanel4.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.cmdHelpDTmin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        CType(Me.cmdHelpRefrigerant, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(763, 736)
        Me.FlowLayoutPanel2.TabIndex = 0
        '
        'UcCollapsiblePanel2
        '
        Me.UcCollapsiblePanel2.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel2.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel2.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel2.Controls.Add(Me.Panel11)
        Me.UcCollapsiblePanel2.Controls.Add(Me.Panel13)
        Me.UcCollapsiblePanel2.Curvature = 10
        Me.UcCollapsiblePanel2.CurveMode = CustomPanelControl.CornerCurveMode.All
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
        Me.UcCollapsiblePanel2.Size = New System.Drawing.Size(756, 193)
        Me.UcCollapsiblePanel2.TabIndex = 0
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.cmdHelpCompressorAssociatedToDesup)
        Me.Panel11.Controls.Add(Me.ucProposedCompressorList)
        Me.Panel11.Controls.Add(Me.ucBaseCompressorList)
        Me.Panel11.Controls.Add(Me.Label15)
        Me.Panel11.Location = New System.Drawing.Point(2, 20)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(751, 84)
        Me.Panel11.TabIndex = 0
        '
        'cmdHelpCompressorAssociatedToDesup
        '
        Me.cmdHelpCompressorAssociatedToDesup.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCompressorAssociatedToDesup.Image = CType(resources.GetObject("cmdHelpCompressorAssociatedToDesup.Image"), System.Drawing.Image)
        Me.cmdHelpCompressorAssociatedToDesup.Location = New System.Drawing.Point(737, 37)
        Me.cmdHelpCompressorAssociatedToDesup.Name = "cmdHelpCompressorAssociatedToDesup"
        Me.cmdHelpCompressorAssociatedToDesup.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCompressorAssociatedToDesup.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCompressorAssociatedToDesup.TabIndex = 2
        Me.cmdHelpCompressorAssociatedToDesup.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpCompressorAssociatedToDesup, "Help")
        '
        'ucProposedCompressorList
        '
        Me.ucProposedCompressorList.AllItems = CType(resources.GetObject("ucProposedCompressorList.AllItems"), System.Collections.Generic.List(Of String))
        Me.ucProposedCompressorList.AutoScroll = True
        Me.ucProposedCompressorList.BackColor = System.Drawing.SystemColors.Control
        Me.ucProposedCompressorList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ucProposedCompressorList.CheckedItems = CType(resources.GetObject("ucProposedCompressorList.CheckedItems"), System.Collections.Generic.List(Of String))
        Me.ucProposedCompressorList.DisabledItems = CType(resources.GetObject("ucProposedCompressorList.DisabledItems"), System.Collections.Generic.List(Of String))
        Me.ucProposedCompressorList.Location = New System.Drawing.Point(579, 3)
        Me.ucProposedCompressorList.Margin = New System.Windows.Forms.Padding(0)
        Me.ucProposedCompressorList.Name = "ucProposedCompressorList"
        Me.ucProposedCompressorList.Size = New System.Drawing.Size(152, 78)
        Me.ucProposedCompressorList.TabIndex = 1
        '
        'ucBaseCompressorList
        '
        Me.ucBaseCompressorList.AllItems = CType(resources.GetObject("ucBaseCompressorList.AllItems"), System.Collections.Generic.List(Of String))
        Me.ucBaseCompressorList.AutoScroll = True
        Me.ucBaseCompressorList.BackColor = System.Drawing.SystemColors.Control
        Me.ucBaseCompressorList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ucBaseCompressorList.CheckedItems = CType(resources.GetObject("ucBaseCompressorList.CheckedItems"), System.Collections.Generic.List(Of String))
        Me.ucBaseCompressorList.DisabledItems = CType(resources.GetObject("ucBaseCompressorList.DisabledItems"), System.Collections.Generic.List(Of String))
        Me.ucBaseCompressorList.Location = New System.Drawing.Point(421, 3)
        Me.ucBaseCompressorList.Margin = New System.Windows.Forms.Padding(0)
        Me.ucBaseCompressorList.Name = "ucBaseCompressorList"
        Me.ucBaseCompressorList.Size = New System.Drawing.Size(152, 78)
        Me.ucBaseCompressorList.TabIndex = 0
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(23, 23)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(238, 13)
        Me.Label15.TabIndex = 820
        Me.Label15.Text = "Compressor(s) associated to this desuperheater"
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.cmdHelpDesupAssociatedDesup)
        Me.Panel13.Controls.Add(Me.ucProposedDesuperheatersList)
        Me.Panel13.Controls.Add(Me.ucBaseDesuperheatersList)
        Me.Panel13.Controls.Add(Me.Label16)
        Me.Panel13.Location = New System.Drawing.Point(2, 107)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(751, 84)
        Me.Panel13.TabIndex = 1
        '
        'cmdHelpDesupAssociatedDesup
        '
        Me.cmdHelpDesupAssociatedDesup.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpDesupAssociatedDesup.Image = CType(resources.GetObject("cmdHelpDesupAssociatedDesup.Image"), System.Drawing.Image)
        Me.cmdHelpDesupAssociatedDesup.Location = New System.Drawing.Point(737, 38)
        Me.cmdHelpDesupAssociatedDesup.Name = "cmdHelpDesupAssociatedDesup"
        Me.cmdHelpDesupAssociatedDesup.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpDesupAssociatedDesup.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpDesupAssociatedDesup.TabIndex = 2
        Me.cmdHelpDesupAssociatedDesup.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpDesupAssociatedDesup, "Help")
        '
        'ucProposedDesuperheatersList
        '
        Me.ucProposedDesuperheatersList.AllItems = CType(resources.GetObject("ucProposedDesuperheatersList.AllItems"), System.Collections.Generic.List(Of String))
        Me.ucProposedDesuperheatersList.AutoScroll = True
        Me.ucProposedDesuperheatersList.BackColor = System.Drawing.SystemColors.Control
        Me.ucProposedDesuperheatersList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ucProposedDesuperheatersList.CheckedItems = CType(resources.GetObject("ucProposedDesuperheatersList.CheckedItems"), System.Collections.Generic.List(Of String))
        Me.ucProposedDesuperheatersList.DisabledItems = CType(resources.GetObject("ucProposedDesuperheatersList.DisabledItems"), System.Collections.Generic.List(Of String))
        Me.ucProposedDesuperheatersList.Location = New System.Drawing.Point(579, 3)
        Me.ucProposedDesuperheatersList.Margin = New System.Windows.Forms.Padding(0)
        Me.ucProposedDesuperheatersList.Name = "ucProposedDesuperheatersList"
        Me.ucProposedDesuperheatersList.Size = New System.Drawing.Size(152, 78)
        Me.ucProposedDesuperheatersList.TabIndex = 1
        '
        'ucBaseDesuperheatersList
        '
        Me.ucBaseDesuperheatersList.AllItems = CType(resources.GetObject("ucBaseDesuperheatersList.AllItems"), System.Collections.Generic.List(Of String))
        Me.ucBaseDesuperheatersList.AutoScroll = True
        Me.ucBaseDesuperheatersList.BackColor = System.Drawing.SystemColors.Control
        Me.ucBaseDesuperheatersList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ucBaseDesuperheatersList.CheckedItems = CType(resources.GetObject("ucBaseDesuperheatersList.CheckedItems"), System.Collections.Generic.List(Of String))
        Me.ucBaseDesuperheatersList.DisabledItems = CType(resources.GetObject("ucBaseDesuperheatersList.DisabledItems"), System.Collections.Generic.List(Of String))
        Me.ucBaseDesuperheatersList.Location = New System.Drawing.Point(421, 3)
        Me.ucBaseDesuperheatersList.Margin = New System.Windows.Forms.Padding(0)
        Me.ucBaseDesuperheatersList.Name = "ucBaseDesuperheatersList"
        Me.ucBaseDesuperheatersList.Size = New System.Drawing.Size(152, 78)
        Me.ucBaseDesuperheatersList.TabIndex = 0
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(23, 24)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(253, 13)
        Me.Label16.TabIndex = 821
        Me.Label16.Text = "Desuperheater(s) associated to this desuperheater"
        '
        'UcCollapsiblePanel4
        '
        Me.UcCollapsiblePanel4.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel6)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel8)
        Me.UcCollapsiblePanel4.Curvature = 10
        Me.UcCollapsiblePanel4.CurveMode = CustomPanelControl.CornerCurveMode.All
        Me.UcCollapsiblePanel4.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel4.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.UcCollapsiblePanel4.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanel4.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.HeaderCol1 = "Unit"
        Me.UcCollapsiblePanel4.HeaderCol2 = "Base Case"
        Me.UcCollapsiblePanel4.HeaderCol3 = "Proposed Case"
        Me.UcCollapsiblePanel4.HeaderCol4 = ""
        Me.UcCollapsiblePanel4.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanel4.HeaderHeight = 20
        Me.UcCollapsiblePanel4.HeaderIcon = CType(resources.GetObject("UcCollapsiblePanel4.HeaderIcon"), System.Drawing.Image)
        Me.UcCollapsiblePanel4.HeaderTitle = "Desuperheater Information"
        Me.UcCollapsiblePanel4.IsCollapisble = True
        Me.UcCollapsiblePanel4.IsExpanded = True
        Me.UcCollapsiblePanel4.Location = New System.Drawing.Point(3, 202)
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
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.cmdHelpDTmin)
        Me.Panel6.Controls.Add(Me.UcCoolDeltaTHX)
        Me.Panel6.Controls.Add(Me.tbBaseDeltaTHX)
        Me.Panel6.Controls.Add(Me.Label36)
        Me.Panel6.Controls.Add(Me.tbProposedDeltaTHX)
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
        Me.cmdHelpDTmin.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpDTmin.Name = "cmdHelpDTmin"
        Me.cmdHelpDTmin.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpDTmin.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpDTmin.TabIndex = 1
        Me.cmdHelpDTmin.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpDTmin, "Help")
        '
        'UcCoolDeltaTHX
        '
        Me.UcCoolDeltaTHX.ColorTheme = GalviNor.Util.Form.ColorThemeType.Standard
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
        'tbBaseDeltaTHX
        '
        Me.HelpProvider1.SetHelpKeyword(Me.tbBaseDeltaTHX, "")
        Me.tbBaseDeltaTHX.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseDeltaTHX.Name = "tbBaseDeltaTHX"
        Me.HelpProvider1.SetShowHelp(Me.tbBaseDeltaTHX, False)
        Me.tbBaseDeltaTHX.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseDeltaTHX.TabIndex = 0
        Me.tbBaseDeltaTHX.Tag = "base"
        Me.tbBaseDeltaTHX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Location = New System.Drawing.Point(23, 3)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(283, 13)
        Me.Label36.TabIndex = 15
        Me.Label36.Text = "Minimum temperature approach in desuperheater (∆Tmin)"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.cmdHelpRefrigerant)
        Me.Panel8.Controls.Add(Me.tbBaseRefrigerantUsed)
        Me.Panel8.Controls.Add(Me.tbProposedRefrigerantUsed)
        Me.Panel8.Controls.Add(Me.Label7)
        Me.Panel8.Location = New System.Drawing.Point(2, 51)
        Me.Panel8.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(751, 20)
        Me.Panel8.TabIndex = 1
        '
        'cmdHelpRefrigerant
        '
        Me.cmdHelpRefrigerant.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpRefrigerant.Image = CType(resources.GetObject("cmdHelpRefrigerant.Image"), System.Drawing.Image)
        Me.cmdHelpRefrigerant.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpRefrigerant.Name = "cmdHelpRefrigerant"
        Me.cmdHelpRefrigerant.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpRefrigerant.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpRefrigerant.TabIndex = 2
        Me.cmdHelpRefrigerant.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpRefrigerant, "Help")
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
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(23, 3)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(62, 13)
        Me.Label7.TabIndex = 206
        Me.Label7.Text = "Refrigerant"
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
        Me.UcCollapsiblePanel1.CurveMode = CustomPanelControl.CornerCurveMode.All
        Me.UcCollapsiblePanel1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel1.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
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
        Me.UcCollapsiblePanel1.Location = New System.Drawing.Point(3, 282)
        Me.UcCollapsiblePanel1.MarginCol1 = 343
        Me.UcCollapsiblePanel1.MarginCol2 = 472
        Me.UcCollapsiblePanel1.MarginCol3 = 621
        Me.UcCollapsiblePanel1.MarginCol4 = 700
        Me.UcCollapsiblePanel1.MarginTitle = 24
        Me.UcCollapsiblePanel1.Name = "UcCollapsiblePanel1"
        Me.HelpProvider1.SetShowHelp(Me.UcCollapsiblePanel1, False)
        Me.UcCollapsiblePanel1.ShowHelp = False
        Me.UcCollapsiblePanel1.ShowMaximize = False
        Me.UcCollapsiblePanel1.Size = New System.Drawing.Size(756, 74)
        Me.UcCollapsiblePanel1.TabIndex = 2
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.cmdHxDefinition)
        Me.Panel18.Controls.Add(Me.cmdHelpDefineHxToBeReuse)
        Me.Panel18.Controls.Add(Me.cbDefineHxToBeReuse)
        Me.Panel18.Controls.Add(Me.Label6)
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
        Me.cmdHxDefinition.TabIndex = 6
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
        Me.cmdHelpDefineHxToBeReuse.TabIndex = 2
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
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.cmdHelpStreamName)
        Me.Panel10.Controls.Add(Me.Label3)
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
        Me.cmdHelpStreamName.TabIndex = 2
        Me.cmdHelpStreamName.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpStreamName, "Help")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(23, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 211
        Me.Label3.Text = "Stream name"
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
        Me.PanelHeatRecoveryPotential.CurveMode = CustomPanelControl.CornerCurveMode.All
        Me.PanelHeatRecoveryPotential.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.PanelHeatRecoveryPotential.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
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
        Me.PanelHeatRecoveryPotential.Location = New System.Drawing.Point(3, 362)
        Me.PanelHeatRecoveryPotential.MarginCol1 = 343
        Me.PanelHeatRecoveryPotential.MarginCol2 = 452
        Me.PanelHeatRecoveryPotential.MarginCol3 = 552
        Me.PanelHeatRecoveryPotential.MarginCol4 = 659
        Me.PanelHeatRecoveryPotential.MarginTitle = 24
        Me.PanelHeatRecoveryPotential.Name = "PanelHeatRecoveryPotential"
        Me.HelpProvider1.SetShowHelp(Me.PanelHeatRecoveryPotential, True)
        Me.PanelHeatRecoveryPotential.ShowHelp = True
        Me.PanelHeatRecoveryPotential.ShowMaximize = False
        Me.PanelHeatRecoveryPotential.Size = New System.Drawing.Size(756, 144)
        Me.PanelHeatRecoveryPotential.TabIndex = 3
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.AutoSize = True
        Me.FlowLayoutPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel3.Controls.Add(Me.LineRefrigerantInitialTemperature)
        Me.FlowLayoutPanel3.Controls.Add(Me.LineCondensingTemperature)
        Me.FlowLayoutPanel3.Controls.Add(Me.LineEnergyAvailableSuperheat)
        Me.FlowLayoutPanel3.Controls.Add(Me.LineEnergyAvailableCondensation)
        Me.FlowLayoutPanel3.Controls.Add(Me.LineRefrigerantFlowRate)
        Me.FlowLayoutPanel3.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(2, 21)
        Me.FlowLayoutPanel3.MaximumSize = New System.Drawing.Size(751, 0)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(751, 120)
        Me.FlowLayoutPanel3.TabIndex = 3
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
        Me.LineRefrigerantInitialTemperature.TabIndex = 2
        Me.LineRefrigerantInitialTemperature.Topic = "Refrigerant initial temperature"
        Me.LineRefrigerantInitialTemperature.TopicLeftMargin = 25
        Me.LineRefrigerantInitialTemperature.TxtBoxWidth = 88
        Me.LineRefrigerantInitialTemperature.UnitLeftMargin = 330
        Me.LineRefrigerantInitialTemperature.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineCondensingTemperature
        '
        Me.LineCondensingTemperature.AutoSize = True
        Me.LineCondensingTemperature.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineCondensingTemperature.BaseLeftMargin = 424
        Me.LineCondensingTemperature.Location = New System.Drawing.Point(0, 24)
        Me.LineCondensingTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.LineCondensingTemperature.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineCondensingTemperature.Name = "LineCondensingTemperature"
        Me.LineCondensingTemperature.Size = New System.Drawing.Size(751, 24)
        Me.LineCondensingTemperature.SpaceBetweenTxtBox = 23
        Me.LineCondensingTemperature.TabIndex = 5
        Me.LineCondensingTemperature.Topic = "Condensing temperature"
        Me.LineCondensingTemperature.TopicLeftMargin = 25
        Me.LineCondensingTemperature.TxtBoxWidth = 88
        Me.LineCondensingTemperature.UnitLeftMargin = 330
        Me.LineCondensingTemperature.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineEnergyAvailableSuperheat
        '
        Me.LineEnergyAvailableSuperheat.AutoSize = True
        Me.LineEnergyAvailableSuperheat.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineEnergyAvailableSuperheat.BaseLeftMargin = 424
        Me.LineEnergyAvailableSuperheat.Location = New System.Drawing.Point(0, 48)
        Me.LineEnergyAvailableSuperheat.Margin = New System.Windows.Forms.Padding(0)
        Me.LineEnergyAvailableSuperheat.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineEnergyAvailableSuperheat.Name = "LineEnergyAvailableSuperheat"
        Me.LineEnergyAvailableSuperheat.Size = New System.Drawing.Size(751, 24)
        Me.LineEnergyAvailableSuperheat.SpaceBetweenTxtBox = 23
        Me.LineEnergyAvailableSuperheat.TabIndex = 6
        Me.LineEnergyAvailableSuperheat.Topic = "Energy available (Superheat)"
        Me.LineEnergyAvailableSuperheat.TopicLeftMargin = 25
        Me.LineEnergyAvailableSuperheat.TxtBoxWidth = 88
        Me.LineEnergyAvailableSuperheat.UnitLeftMargin = 330
        Me.LineEnergyAvailableSuperheat.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineEnergyAvailableCondensation
        '
        Me.LineEnergyAvailableCondensation.AutoSize = True
        Me.LineEnergyAvailableCondensation.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineEnergyAvailableCondensation.BaseLeftMargin = 424
        Me.LineEnergyAvailableCondensation.Location = New System.Drawing.Point(0, 72)
        Me.LineEnergyAvailableCondensation.Margin = New System.Windows.Forms.Padding(0)
        Me.LineEnergyAvailableCondensation.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineEnergyAvailableCondensation.Name = "LineEnergyAvailableCondensation"
        Me.LineEnergyAvailableCondensation.Size = New System.Drawing.Size(751, 24)
        Me.LineEnergyAvailableCondensation.SpaceBetweenTxtBox = 23
        Me.LineEnergyAvailableCondensation.TabIndex = 205
        Me.LineEnergyAvailableCondensation.Topic = "Energy available (Condensation)"
        Me.LineEnergyAvailableCondensation.TopicLeftMargin = 25
        Me.LineEnergyAvailableCondensation.TxtBoxWidth = 88
        Me.LineEnergyAvailableCondensation.UnitLeftMargin = 330
        Me.LineEnergyAvailableCondensation.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineRefrigerantFlowRate
        '
        Me.LineRefrigerantFlowRate.AutoSize = True
        Me.LineRefrigerantFlowRate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineRefrigerantFlowRate.BaseLeftMargin = 424
        Me.LineRefrigerantFlowRate.Location = New System.Drawing.Point(0, 96)
        Me.LineRefrigerantFlowRate.Margin = New System.Windows.Forms.Padding(0)
        Me.LineRefrigerantFlowRate.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineRefrigerantFlowRate.Name = "LineRefrigerantFlowRate"
        Me.LineRefrigerantFlowRate.Size = New System.Drawing.Size(751, 24)
        Me.LineRefrigerantFlowRate.SpaceBetweenTxtBox = 23
        Me.LineRefrigerantFlowRate.TabIndex = 206
        Me.LineRefrigerantFlowRate.Topic = "Refrigerant flow rate"
        Me.LineRefrigerantFlowRate.TopicLeftMargin = 25
        Me.LineRefrigerantFlowRate.TxtBoxWidth = 88
        Me.LineRefrigerantFlowRate.UnitLeftMargin = 330
        Me.LineRefrigerantFlowRate.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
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
        Me.PanelHeatRecovery.CurveMode = CustomPanelControl.CornerCurveMode.All
        Me.PanelHeatRecovery.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.PanelHeatRecovery.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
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
        Me.PanelHeatRecovery.Location = New System.Drawing.Point(3, 512)
        Me.PanelHeatRecovery.MarginCol1 = 343
        Me.PanelHeatRecovery.MarginCol2 = 452
        Me.PanelHeatRecovery.MarginCol3 = 552
        Me.PanelHeatRecovery.MarginCol4 = 659
        Me.PanelHeatRecovery.MarginTitle = 24
        Me.PanelHeatRecovery.Name = "PanelHeatRecovery"
        Me.HelpProvider1.SetShowHelp(Me.PanelHeatRecovery, True)
        Me.PanelHeatRecovery.ShowHelp = True
        Me.PanelHeatRecovery.ShowMaximize = False
        Me.PanelHeatRecovery.Size = New System.Drawing.Size(757, 221)
        Me.PanelHeatRecovery.TabIndex = 4
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.LineHeatRecovered)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineRefrigerantInletTemperature)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineRefrigerantOutletTemperature)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineCondensingFlowRateInDesuperheater)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineRemainingEnergyAvailableSuperheat)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineRemainingEnergyAvailableCondensation)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineStream)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineLMTDInDesuperheater)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 26)
        Me.FlowLayoutPanel1.MaximumSize = New System.Drawing.Size(751, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(751, 192)
        Me.FlowLayoutPanel1.TabIndex = 51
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
        Me.LineHeatRecovered.TabIndex = 207
        Me.LineHeatRecovered.Topic = "Heat recovered"
        Me.LineHeatRecovered.TopicLeftMargin = 25
        Me.LineHeatRecovered.TxtBoxWidth = 88
        Me.LineHeatRecovered.UnitLeftMargin = 330
        Me.LineHeatRecovered.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineRefrigerantInletTemperature
        '
        Me.LineRefrigerantInletTemperature.AutoSize = True
        Me.LineRefrigerantInletTemperature.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineRefrigerantInletTemperature.BaseLeftMargin = 424
        Me.LineRefrigerantInletTemperature.Location = New System.Drawing.Point(0, 24)
        Me.LineRefrigerantInletTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.LineRefrigerantInletTemperature.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineRefrigerantInletTemperature.Name = "LineRefrigerantInletTemperature"
        Me.LineRefrigerantInletTemperature.Size = New System.Drawing.Size(751, 24)
        Me.LineRefrigerantInletTemperature.SpaceBetweenTxtBox = 23
        Me.LineRefrigerantInletTemperature.TabIndex = 208
        Me.LineRefrigerantInletTemperature.Topic = "Refrigerant inlet temperature"
        Me.LineRefrigerantInletTemperature.TopicLeftMargin = 25
        Me.LineRefrigerantInletTemperature.TxtBoxWidth = 88
        Me.LineRefrigerantInletTemperature.UnitLeftMargin = 330
        Me.LineRefrigerantInletTemperature.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineRefrigerantOutletTemperature
        '
        Me.LineRefrigerantOutletTemperature.AutoSize = True
        Me.LineRefrigerantOutletTemperature.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineRefrigerantOutletTemperature.BaseLeftMargin = 424
        Me.LineRefrigerantOutletTemperature.Location = New System.Drawing.Point(0, 48)
        Me.LineRefrigerantOutletTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.LineRefrigerantOutletTemperature.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineRefrigerantOutletTemperature.Name = "LineRefrigerantOutletTemperature"
        Me.LineRefrigerantOutletTemperature.Size = New System.Drawing.Size(751, 24)
        Me.LineRefrigerantOutletTemperature.SpaceBetweenTxtBox = 23
        Me.LineRefrigerantOutletTemperature.TabIndex = 209
        Me.LineRefrigerantOutletTemperature.Topic = "Refrigerant outlet temperature"
        Me.LineRefrigerantOutletTemperature.TopicLeftMargin = 25
        Me.LineRefrigerantOutletTemperature.TxtBoxWidth = 88
        Me.LineRefrigerantOutletTemperature.UnitLeftMargin = 330
        Me.LineRefrigerantOutletTemperature.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineCondensingFlowRateInDesuperheater
        '
        Me.LineCondensingFlowRateInDesuperheater.AutoSize = True
        Me.LineCondensingFlowRateInDesuperheater.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineCondensingFlowRateInDesuperheater.BaseLeftMargin = 424
        Me.LineCondensingFlowRateInDesuperheater.Location = New System.Drawing.Point(0, 72)
        Me.LineCondensingFlowRateInDesuperheater.Margin = New System.Windows.Forms.Padding(0)
        Me.LineCondensingFlowRateInDesuperheater.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineCondensingFlowRateInDesuperheater.Name = "LineCondensingFlowRateInDesuperheater"
        Me.LineCondensingFlowRateInDesuperheater.Size = New System.Drawing.Size(751, 24)
        Me.LineCondensingFlowRateInDesuperheater.SpaceBetweenTxtBox = 23
        Me.LineCondensingFlowRateInDesuperheater.TabIndex = 210
        Me.LineCondensingFlowRateInDesuperheater.Topic = "Condensing flow rate in desuperheater"
        Me.LineCondensingFlowRateInDesuperheater.TopicLeftMargin = 25
        Me.LineCondensingFlowRateInDesuperheater.TxtBoxWidth = 88
        Me.LineCondensingFlowRateInDesuperheater.UnitLeftMargin = 330
        Me.LineCondensingFlowRateInDesuperheater.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineRemainingEnergyAvailableSuperheat
        '
        Me.LineRemainingEnergyAvailableSuperheat.AutoSize = True
        Me.LineRemainingEnergyAvailableSuperheat.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineRemainingEnergyAvailableSuperheat.BaseLeftMargin = 424
        Me.LineRemainingEnergyAvailableSuperheat.Location = New System.Drawing.Point(0, 96)
        Me.LineRemainingEnergyAvailableSuperheat.Margin = New System.Windows.Forms.Padding(0)
        Me.LineRemainingEnergyAvailableSuperheat.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineRemainingEnergyAvailableSuperheat.Name = "LineRemainingEnergyAvailableSuperheat"
        Me.LineRemainingEnergyAvailableSuperheat.Size = New System.Drawing.Size(751, 24)
        Me.LineRemainingEnergyAvailableSuperheat.SpaceBetweenTxtBox = 23
        Me.LineRemainingEnergyAvailableSuperheat.TabIndex = 210
        Me.LineRemainingEnergyAvailableSuperheat.Topic = "Remaining energy available (Superheat)"
        Me.LineRemainingEnergyAvailableSuperheat.TopicLeftMargin = 25
        Me.LineRemainingEnergyAvailableSuperheat.TxtBoxWidth = 88
        Me.LineRemainingEnergyAvailableSuperheat.UnitLeftMargin = 330
        Me.LineRemainingEnergyAvailableSuperheat.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineRemainingEnergyAvailableCondensation
        '
        Me.LineRemainingEnergyAvailableCondensation.AutoSize = True
        Me.LineRemainingEnergyAvailableCondensation.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineRemainingEnergyAvailableCondensation.BaseLeftMargin = 424
        Me.LineRemainingEnergyAvailableCondensation.Location = New System.Drawing.Point(0, 120)
        Me.LineRemainingEnergyAvailableCondensation.Margin = New System.Windows.Forms.Padding(0)
        Me.LineRemainingEnergyAvailableCondensation.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineRemainingEnergyAvailableCondensation.Name = "LineRemainingEnergyAvailableCondensation"
        Me.LineRemainingEnergyAvailableCondensation.Size = New System.Drawing.Size(751, 24)
        Me.LineRemainingEnergyAvailableCondensation.SpaceBetweenTxtBox = 23
        Me.LineRemainingEnergyAvailableCondensation.TabIndex = 211
        Me.LineRemainingEnergyAvailableCondensation.Topic = "Remaining energy available (Condensation)"
        Me.LineRemainingEnergyAvailableCondensation.TopicLeftMargin = 25
        Me.LineRemainingEnergyAvailableCondensation.TxtBoxWidth = 88
        Me.LineRemainingEnergyAvailableCondensation.UnitLeftMargin = 330
        Me.LineRemainingEnergyAvailableCondensation.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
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
        Me.LineStream.TabIndex = 213
        Me.LineStream.Topic = "Stream name"
        Me.LineStream.TopicLeftMargin = 25
        Me.LineStream.TxtBoxWidth = 88
        Me.LineStream.UnitLeftMargin = 330
        Me.LineStream.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineLMTDInDesuperheater
        '
        Me.LineLMTDInDesuperheater.AutoSize = True
        Me.LineLMTDInDesuperheater.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineLMTDInDesuperheater.BaseLeftMargin = 424
        Me.LineLMTDInDesuperheater.Location = New System.Drawing.Point(0, 168)
        Me.LineLMTDInDesuperheater.Margin = New System.Windows.Forms.Padding(0)
        Me.LineLMTDInDesuperheater.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineLMTDInDesuperheater.Name = "LineLMTDInDesuperheater"
        Me.LineLMTDInDesuperheater.Size = New System.Drawing.Size(751, 24)
        Me.LineLMTDInDesuperheater.SpaceBetweenTxtBox = 23
        Me.LineLMTDInDesuperheater.TabIndex = 212
        Me.LineLMTDInDesuperheater.Topic = "LMTD in desuperheater"
        Me.LineLMTDInDesuperheater.TopicLeftMargin = 25
        Me.LineLMTDInDesuperheater.TxtBoxWidth = 88
        Me.LineLMTDInDesuperheater.UnitLeftMargin = 330
        Me.LineLMTDInDesuperheater.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "C:\Documents and Settings\jdoe\My Documents\IHRTool.chm"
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
        Me.UcEquipmentBar1.Size = New System.Drawing.Size(957, 31)
        Me.UcEquipmentBar1.TabIndex = 5
        Me.UcEquipmentBar1.Title = "Desuperheater1"
        '
        'frmDesuperheater
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(974, 756)
        Me.Controls.Add(Me.UcEquipmentBar1)
        Me.Controls.Add(Me.FlowLayoutPanel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmDesuperheater"
        Me.Text = "New desuperheater"
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.UcCollapsiblePanel2.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        CType(Me.cmdHelpCompressorAssociatedToDesup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        CType(Me.cmdHelpDesupAssociatedDesup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanel4.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.cmdHelpDTmin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        CType(Me.cmdHelpRefrigerant, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents tbProposedRefrigerantUsed As System.Windows.Forms.TextBox
    Friend WithEvents tbBaseRefrigerantUsed As System.Windows.Forms.TextBox
    Friend WithEvents UcProposedStreamLink As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucStreamLink
    Friend WithEvents UcBaseStreamLink As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucStreamLink
    Friend WithEvents UcCollapsiblePanel4 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents UcCoolDeltaTHX As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents UcCollapsiblePanel2 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents ucProposedCompressorList As GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckableEquipments
    Friend WithEvents ucBaseCompressorList As GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckableEquipments
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents ucProposedDesuperheatersList As GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckableEquipments
    Friend WithEvents ucBaseDesuperheatersList As GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckableEquipments
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents UcCollapsiblePanel1 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents PanelHeatRecoveryPotential As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents PanelHeatRecovery As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbDefineHxToBeReuse As System.Windows.Forms.CheckBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents LineRefrigerantInitialTemperature As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineCondensingTemperature As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineEnergyAvailableSuperheat As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineEnergyAvailableCondensation As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineRefrigerantFlowRate As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineHeatRecovered As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineRefrigerantInletTemperature As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineRefrigerantOutletTemperature As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineCondensingFlowRateInDesuperheater As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineRemainingEnergyAvailableSuperheat As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineRemainingEnergyAvailableCondensation As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineLMTDInDesuperheater As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineStream As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents cmdHelpDTmin As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpCompressorAssociatedToDesup As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpDesupAssociatedDesup As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpRefrigerant As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpDefineHxToBeReuse As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelpStreamName As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents UcEquipmentBar1 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar
    Friend WithEvents cmdHxDefinition As GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel

End Class
End Namespace
