Namespace Refrigeration
Partial Class frmSupercharger
    Inherits GalviNor.Integration.Framework.BaseFramework.View.AUtilityEquipmentForm
    Implements IRefrigerationForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSupercharger))
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.cmdHxDefinition = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton()
        Me.cbDefineHxToBeReuse = New System.Windows.Forms.CheckBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.UcCollapsiblePanel2 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.cmdHelpCompAssociatedToSup = New System.Windows.Forms.PictureBox()
        Me.ucProposedCompressorList = New GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckableEquipments()
        Me.ucBaseCompressorList = New GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckableEquipments()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.cmdHelpDesupAssociatedSup = New System.Windows.Forms.PictureBox()
        Me.ucProposedDesuperheatersList = New GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckableEquipments()
        Me.ucBaseDesuperheatersList = New GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckableEquipments()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.UcCollapsiblePanel4 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.cmdHelpCalculationMethod = New System.Windows.Forms.PictureBox()
        Me.cboProposedCalculationMethod = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.cmdHelpRefrigerant = New System.Windows.Forms.PictureBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.tbProposedRefrigerantUsed = New System.Windows.Forms.TextBox()
        Me.tbBaseRefrigerantUsed = New System.Windows.Forms.TextBox()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.cmdHelpSuperchagerDischargePressure = New System.Windows.Forms.PictureBox()
        Me.UcCoolDischargePressure = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.tbBaseDischargePressure = New System.Windows.Forms.TextBox()
        Me.tbProposedDischargePressure = New System.Windows.Forms.TextBox()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.cmdHelpSuperchargerRefrigerantSubcooler = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbBaseRefrigerantSubcooler = New System.Windows.Forms.CheckBox()
        Me.cbProposedRefrigerantSubcooler = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmdHelpDTmin = New System.Windows.Forms.PictureBox()
        Me.UcCoolDeltaTHX = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.tbBaseDeltaTHX = New System.Windows.Forms.TextBox()
        Me.tbProposedDeltaTHX = New System.Windows.Forms.TextBox()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.cmdHelpOperatingHours = New System.Windows.Forms.PictureBox()
        Me.UcCoolCombobox6 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.tbBaseOperatingHours = New System.Windows.Forms.TextBox()
        Me.tbProposedOperatingHours = New System.Windows.Forms.TextBox()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.cmdHelpMotorEfficiency = New System.Windows.Forms.PictureBox()
        Me.UcCoolCombobox7 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.tbBaseMotorEfficiency = New System.Windows.Forms.TextBox()
        Me.tbProposedMotorEfficiency = New System.Windows.Forms.TextBox()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.cmdHelpAverageLoad = New System.Windows.Forms.PictureBox()
        Me.UcCoolCombobox5 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.tbBaseAverageLoad = New System.Windows.Forms.TextBox()
        Me.tbProposedAverageLoad = New System.Windows.Forms.TextBox()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.cmdHelpIsentropicEfficiencyFullLoad = New System.Windows.Forms.PictureBox()
        Me.UcCoolCombobox3 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tbBaseIsentropicEff = New System.Windows.Forms.TextBox()
        Me.tbProposedIsentropicEff = New System.Windows.Forms.TextBox()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.cmdHelpSaturatedTemperature = New System.Windows.Forms.PictureBox()
        Me.UcCoolSaturatedTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbBaseSaturatedTemperature = New System.Windows.Forms.TextBox()
        Me.tbProposedSaturatedTemperature = New System.Windows.Forms.TextBox()
        Me.UcCollapsiblePanel1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.cmdHelpStreamName = New System.Windows.Forms.PictureBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.UcProposedStreamLink = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucStreamLink()
        Me.UcBaseStreamLink = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucStreamLink()
        Me.PanelHeatRecoveryPotential = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.LineMaximumEnergyAvailable = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineMaximumRefrigerantFlowRate = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.PanelHeatRecovery = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.LineHeatRecovered = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineCOP = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineSuperchargerDischargePressure = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineSuperchargerPowerUsage = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineMotorPowerUsage = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineSuperchargerDischargeTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineCondensingTemperatureAtSupDisch = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineRefrigerantFlowRate = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineStream = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineElectricityCO2Emissions = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineElectricityCost = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.UcEquipmentBar1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.UcCollapsiblePanel2.SuspendLayout()
        Me.Panel11.SuspendLayout()
        CType(Me.cmdHelpCompAssociatedToSup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel13.SuspendLayout()
        CType(Me.cmdHelpDesupAssociatedSup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanel4.SuspendLayout()
        Me.Panel21.SuspendLayout()
        CType(Me.cmdHelpCalculationMethod, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel10.SuspendLayout()
        CType(Me.cmdHelpRefrigerant, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel14.SuspendLayout()
        CType(Me.cmdHelpSuperchagerDischargePressure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel20.SuspendLayout()
        CType(Me.cmdHelpSuperchargerRefrigerantSubcooler, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.cmdHelpDTmin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel18.SuspendLayout()
        CType(Me.cmdHelpOperatingHours, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel19.SuspendLayout()
        CType(Me.cmdHelpMotorEfficiency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel17.SuspendLayout()
        CType(Me.cmdHelpAverageLoad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel15.SuspendLayout()
        CType(Me.cmdHelpIsentropicEfficiencyFullLoad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel16.SuspendLayout()
        CType(Me.cmdHelpSaturatedTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanel1.SuspendLayout()
        Me.Panel12.SuspendLayout()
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
        Me.FlowLayoutPanel2.Controls.Add(Me.Panel23)
        Me.FlowLayoutPanel2.Controls.Add(Me.UcCollapsiblePanel2)
        Me.FlowLayoutPanel2.Controls.Add(Me.UcCollapsiblePanel4)
        Me.FlowLayoutPanel2.Controls.Add(Me.UcCollapsiblePanel1)
        Me.FlowLayoutPanel2.Controls.Add(Me.PanelHeatRecoveryPotential)
        Me.FlowLayoutPanel2.Controls.Add(Me.PanelHeatRecovery)
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(1, 37)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(763, 900)
        Me.FlowLayoutPanel2.TabIndex = 0
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.cmdHxDefinition)
        Me.Panel23.Controls.Add(Me.cbDefineHxToBeReuse)
        Me.Panel23.Controls.Add(Me.Label22)
        Me.Panel23.Location = New System.Drawing.Point(0, 0)
        Me.Panel23.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(751, 22)
        Me.Panel23.TabIndex = 0
        Me.Panel23.Visible = False
        '
        'cmdHxDefinition
        '
        Me.cmdHxDefinition.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdHxDefinition.ForeColor = System.Drawing.Color.Black
        Me.cmdHxDefinition.Location = New System.Drawing.Point(605, 0)
        Me.cmdHxDefinition.Name = "cmdHxDefinition"
        Me.cmdHxDefinition.Size = New System.Drawing.Size(131, 22)
        Me.cmdHxDefinition.TabIndex = 7
        Me.cmdHxDefinition.Text = "Hx definition"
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
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Location = New System.Drawing.Point(23, 3)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(158, 13)
        Me.Label22.TabIndex = 211
        Me.Label22.Text = "Define Hx to be reuse (Optional)"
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
        Me.UcCollapsiblePanel2.CurveMode = CustomPanelControl.CornerCurveMode.AllCorners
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
        Me.UcCollapsiblePanel2.Location = New System.Drawing.Point(3, 25)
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
        Me.UcCollapsiblePanel2.TabIndex = 1
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.cmdHelpCompAssociatedToSup)
        Me.Panel11.Controls.Add(Me.ucProposedCompressorList)
        Me.Panel11.Controls.Add(Me.ucBaseCompressorList)
        Me.Panel11.Controls.Add(Me.Label15)
        Me.Panel11.Location = New System.Drawing.Point(2, 20)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(751, 84)
        Me.Panel11.TabIndex = 0
        '
        'cmdHelpCompAssociatedToSup
        '
        Me.cmdHelpCompAssociatedToSup.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCompAssociatedToSup.Image = CType(resources.GetObject("cmdHelpCompAssociatedToSup.Image"), System.Drawing.Image)
        Me.cmdHelpCompAssociatedToSup.Location = New System.Drawing.Point(737, 37)
        Me.cmdHelpCompAssociatedToSup.Name = "cmdHelpCompAssociatedToSup"
        Me.cmdHelpCompAssociatedToSup.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCompAssociatedToSup.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCompAssociatedToSup.TabIndex = 3
        Me.cmdHelpCompAssociatedToSup.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpCompAssociatedToSup, "Help")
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
        Me.Label15.Size = New System.Drawing.Size(231, 13)
        Me.Label15.TabIndex = 820
        Me.Label15.Text = "Compressor(s) associated to this supercharger"
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.cmdHelpDesupAssociatedSup)
        Me.Panel13.Controls.Add(Me.ucProposedDesuperheatersList)
        Me.Panel13.Controls.Add(Me.ucBaseDesuperheatersList)
        Me.Panel13.Controls.Add(Me.Label28)
        Me.Panel13.Location = New System.Drawing.Point(2, 107)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(751, 84)
        Me.Panel13.TabIndex = 1
        '
        'cmdHelpDesupAssociatedSup
        '
        Me.cmdHelpDesupAssociatedSup.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpDesupAssociatedSup.Image = CType(resources.GetObject("cmdHelpDesupAssociatedSup.Image"), System.Drawing.Image)
        Me.cmdHelpDesupAssociatedSup.Location = New System.Drawing.Point(737, 38)
        Me.cmdHelpDesupAssociatedSup.Name = "cmdHelpDesupAssociatedSup"
        Me.cmdHelpDesupAssociatedSup.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpDesupAssociatedSup.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpDesupAssociatedSup.TabIndex = 821
        Me.cmdHelpDesupAssociatedSup.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpDesupAssociatedSup, "Help")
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
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Location = New System.Drawing.Point(23, 24)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(246, 13)
        Me.Label28.TabIndex = 821
        Me.Label28.Text = "Desuperheater(s) associated to this supercharger"
        '
        'UcCollapsiblePanel4
        '
        Me.UcCollapsiblePanel4.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel21)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel10)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel14)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel20)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel2)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel18)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel19)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel17)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel15)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel16)
        Me.UcCollapsiblePanel4.Curvature = 10
        Me.UcCollapsiblePanel4.CurveMode = CustomPanelControl.CornerCurveMode.AllCorners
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
        Me.UcCollapsiblePanel4.HeaderTitle = "Supercharger Information"
        Me.UcCollapsiblePanel4.IsCollapisble = True
        Me.UcCollapsiblePanel4.IsExpanded = True
        Me.UcCollapsiblePanel4.Location = New System.Drawing.Point(3, 224)
        Me.UcCollapsiblePanel4.MarginCol1 = 343
        Me.UcCollapsiblePanel4.MarginCol2 = 472
        Me.UcCollapsiblePanel4.MarginCol3 = 621
        Me.UcCollapsiblePanel4.MarginCol4 = 700
        Me.UcCollapsiblePanel4.MarginTitle = 24
        Me.UcCollapsiblePanel4.Name = "UcCollapsiblePanel4"
        Me.HelpProvider1.SetShowHelp(Me.UcCollapsiblePanel4, False)
        Me.UcCollapsiblePanel4.ShowHelp = False
        Me.UcCollapsiblePanel4.ShowMaximize = False
        Me.UcCollapsiblePanel4.Size = New System.Drawing.Size(756, 259)
        Me.UcCollapsiblePanel4.TabIndex = 2
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.cmdHelpCalculationMethod)
        Me.Panel21.Controls.Add(Me.cboProposedCalculationMethod)
        Me.Panel21.Controls.Add(Me.Label4)
        Me.Panel21.Location = New System.Drawing.Point(2, 20)
        Me.Panel21.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(751, 21)
        Me.Panel21.TabIndex = 0
        '
        'cmdHelpCalculationMethod
        '
        Me.cmdHelpCalculationMethod.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCalculationMethod.Image = CType(resources.GetObject("cmdHelpCalculationMethod.Image"), System.Drawing.Image)
        Me.cmdHelpCalculationMethod.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpCalculationMethod.Name = "cmdHelpCalculationMethod"
        Me.cmdHelpCalculationMethod.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCalculationMethod.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCalculationMethod.TabIndex = 3
        Me.cmdHelpCalculationMethod.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpCalculationMethod, "Help")
        '
        'cboProposedCalculationMethod
        '
        Me.cboProposedCalculationMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProposedCalculationMethod.DropDownWidth = 220
        Me.cboProposedCalculationMethod.FormattingEnabled = True
        Me.cboProposedCalculationMethod.Location = New System.Drawing.Point(579, 0)
        Me.cboProposedCalculationMethod.Name = "cboProposedCalculationMethod"
        Me.cboProposedCalculationMethod.Size = New System.Drawing.Size(152, 21)
        Me.cboProposedCalculationMethod.TabIndex = 0
        Me.cboProposedCalculationMethod.Tag = "proposed"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(23, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(98, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Calculation method"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.cmdHelpRefrigerant)
        Me.Panel10.Controls.Add(Me.Label38)
        Me.Panel10.Controls.Add(Me.tbProposedRefrigerantUsed)
        Me.Panel10.Controls.Add(Me.tbBaseRefrigerantUsed)
        Me.Panel10.Location = New System.Drawing.Point(2, 236)
        Me.Panel10.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(751, 20)
        Me.Panel10.TabIndex = 9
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
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Location = New System.Drawing.Point(23, 3)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(62, 13)
        Me.Label38.TabIndex = 206
        Me.Label38.Text = "Refrigerant"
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
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.cmdHelpSuperchagerDischargePressure)
        Me.Panel14.Controls.Add(Me.UcCoolDischargePressure)
        Me.Panel14.Controls.Add(Me.Label11)
        Me.Panel14.Controls.Add(Me.tbBaseDischargePressure)
        Me.Panel14.Controls.Add(Me.tbProposedDischargePressure)
        Me.Panel14.Location = New System.Drawing.Point(2, 68)
        Me.Panel14.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(751, 20)
        Me.Panel14.TabIndex = 2
        '
        'cmdHelpSuperchagerDischargePressure
        '
        Me.cmdHelpSuperchagerDischargePressure.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpSuperchagerDischargePressure.Image = CType(resources.GetObject("cmdHelpSuperchagerDischargePressure.Image"), System.Drawing.Image)
        Me.cmdHelpSuperchagerDischargePressure.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpSuperchagerDischargePressure.Name = "cmdHelpSuperchagerDischargePressure"
        Me.cmdHelpSuperchagerDischargePressure.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpSuperchagerDischargePressure.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpSuperchagerDischargePressure.TabIndex = 3
        Me.cmdHelpSuperchagerDischargePressure.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpSuperchagerDischargePressure, "Help")
        '
        'UcCoolDischargePressure
        '
        Me.UcCoolDischargePressure.ColorTheme = GalviNor.Util.Form.ColorThemeType.DoubleBlue
        Me.UcCoolDischargePressure.ConserveDefaultValue = False
        Me.UcCoolDischargePressure.DefaultValue = "psig"
        Me.UcCoolDischargePressure.IgnoreComboBox = False
        Me.UcCoolDischargePressure.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolDischargePressure.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolDischargePressure.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolDischargePressure.Name = "UcCoolDischargePressure"
        Me.UcCoolDischargePressure.ReadOnly = False
        Me.UcCoolDischargePressure.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolDischargePressure.TabIndex = 2
        Me.UcCoolDischargePressure.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(23, 3)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(166, 13)
        Me.Label11.TabIndex = 54
        Me.Label11.Text = "Supercharger discharge pressure"
        '
        'tbBaseDischargePressure
        '
        Me.tbBaseDischargePressure.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseDischargePressure.Name = "tbBaseDischargePressure"
        Me.tbBaseDischargePressure.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseDischargePressure.TabIndex = 0
        Me.tbBaseDischargePressure.Tag = "base"
        Me.tbBaseDischargePressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedDischargePressure
        '
        Me.tbProposedDischargePressure.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedDischargePressure.Name = "tbProposedDischargePressure"
        Me.tbProposedDischargePressure.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedDischargePressure.TabIndex = 1
        Me.tbProposedDischargePressure.Tag = "proposed"
        Me.tbProposedDischargePressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.cmdHelpSuperchargerRefrigerantSubcooler)
        Me.Panel20.Controls.Add(Me.Label3)
        Me.Panel20.Controls.Add(Me.cbBaseRefrigerantSubcooler)
        Me.Panel20.Controls.Add(Me.cbProposedRefrigerantSubcooler)
        Me.Panel20.Location = New System.Drawing.Point(2, 212)
        Me.Panel20.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(751, 20)
        Me.Panel20.TabIndex = 8
        '
        'cmdHelpSuperchargerRefrigerantSubcooler
        '
        Me.cmdHelpSuperchargerRefrigerantSubcooler.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpSuperchargerRefrigerantSubcooler.Image = CType(resources.GetObject("cmdHelpSuperchargerRefrigerantSubcooler.Image"), System.Drawing.Image)
        Me.cmdHelpSuperchargerRefrigerantSubcooler.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpSuperchargerRefrigerantSubcooler.Name = "cmdHelpSuperchargerRefrigerantSubcooler"
        Me.cmdHelpSuperchargerRefrigerantSubcooler.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpSuperchargerRefrigerantSubcooler.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpSuperchargerRefrigerantSubcooler.TabIndex = 3
        Me.cmdHelpSuperchargerRefrigerantSubcooler.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpSuperchargerRefrigerantSubcooler, "Help")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(23, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(176, 13)
        Me.Label3.TabIndex = 218
        Me.Label3.Text = "Supercharger refrigerant subcooler"
        '
        'cbBaseRefrigerantSubcooler
        '
        Me.cbBaseRefrigerantSubcooler.AutoSize = True
        Me.cbBaseRefrigerantSubcooler.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbBaseRefrigerantSubcooler.Location = New System.Drawing.Point(490, 3)
        Me.cbBaseRefrigerantSubcooler.Name = "cbBaseRefrigerantSubcooler"
        Me.cbBaseRefrigerantSubcooler.Size = New System.Drawing.Size(15, 14)
        Me.cbBaseRefrigerantSubcooler.TabIndex = 0
        Me.cbBaseRefrigerantSubcooler.Tag = "base"
        Me.cbBaseRefrigerantSubcooler.UseVisualStyleBackColor = True
        '
        'cbProposedRefrigerantSubcooler
        '
        Me.cbProposedRefrigerantSubcooler.AutoSize = True
        Me.cbProposedRefrigerantSubcooler.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbProposedRefrigerantSubcooler.Location = New System.Drawing.Point(648, 3)
        Me.cbProposedRefrigerantSubcooler.Name = "cbProposedRefrigerantSubcooler"
        Me.cbProposedRefrigerantSubcooler.Size = New System.Drawing.Size(15, 14)
        Me.cbProposedRefrigerantSubcooler.TabIndex = 1
        Me.cbProposedRefrigerantSubcooler.Tag = "proposed"
        Me.cbProposedRefrigerantSubcooler.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cmdHelpDTmin)
        Me.Panel2.Controls.Add(Me.UcCoolDeltaTHX)
        Me.Panel2.Controls.Add(Me.Label29)
        Me.Panel2.Controls.Add(Me.tbBaseDeltaTHX)
        Me.Panel2.Controls.Add(Me.tbProposedDeltaTHX)
        Me.Panel2.Location = New System.Drawing.Point(2, 44)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(751, 20)
        Me.Panel2.TabIndex = 1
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
        Me.UcCoolDeltaTHX.ColorTheme = GalviNor.Util.Form.ColorThemeType.DoubleBlue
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
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Location = New System.Drawing.Point(23, 3)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(276, 13)
        Me.Label29.TabIndex = 15
        Me.Label29.Text = "Minimum temperature approach in supercharger (∆Tmin)"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.cmdHelpOperatingHours)
        Me.Panel18.Controls.Add(Me.UcCoolCombobox6)
        Me.Panel18.Controls.Add(Me.Label69)
        Me.Panel18.Controls.Add(Me.tbBaseOperatingHours)
        Me.Panel18.Controls.Add(Me.tbProposedOperatingHours)
        Me.Panel18.Location = New System.Drawing.Point(2, 188)
        Me.Panel18.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(751, 20)
        Me.Panel18.TabIndex = 7
        '
        'cmdHelpOperatingHours
        '
        Me.cmdHelpOperatingHours.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpOperatingHours.Image = CType(resources.GetObject("cmdHelpOperatingHours.Image"), System.Drawing.Image)
        Me.cmdHelpOperatingHours.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpOperatingHours.Name = "cmdHelpOperatingHours"
        Me.cmdHelpOperatingHours.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpOperatingHours.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpOperatingHours.TabIndex = 3
        Me.cmdHelpOperatingHours.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpOperatingHours, "Help")
        '
        'UcCoolCombobox6
        '
        Me.UcCoolCombobox6.ColorTheme = GalviNor.Util.Form.ColorThemeType.DoubleBlue
        Me.UcCoolCombobox6.ConserveDefaultValue = False
        Me.UcCoolCombobox6.DefaultValue = "h"
        Me.UcCoolCombobox6.IgnoreComboBox = False
        Me.UcCoolCombobox6.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolCombobox6.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCombobox6.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolCombobox6.Name = "UcCoolCombobox6"
        Me.UcCoolCombobox6.ReadOnly = False
        Me.UcCoolCombobox6.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolCombobox6.TabIndex = 2
        Me.UcCoolCombobox6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(23, 3)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(85, 13)
        Me.Label69.TabIndex = 218
        Me.Label69.Text = "Operating hours"
        '
        'tbBaseOperatingHours
        '
        Me.tbBaseOperatingHours.AcceptsReturn = True
        Me.tbBaseOperatingHours.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseOperatingHours.Name = "tbBaseOperatingHours"
        Me.tbBaseOperatingHours.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseOperatingHours.TabIndex = 0
        Me.tbBaseOperatingHours.Tag = "base"
        Me.tbBaseOperatingHours.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedOperatingHours
        '
        Me.tbProposedOperatingHours.AcceptsReturn = True
        Me.tbProposedOperatingHours.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedOperatingHours.Name = "tbProposedOperatingHours"
        Me.tbProposedOperatingHours.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedOperatingHours.TabIndex = 1
        Me.tbProposedOperatingHours.Tag = "proposed"
        Me.tbProposedOperatingHours.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.cmdHelpMotorEfficiency)
        Me.Panel19.Controls.Add(Me.UcCoolCombobox7)
        Me.Panel19.Controls.Add(Me.Label25)
        Me.Panel19.Controls.Add(Me.tbBaseMotorEfficiency)
        Me.Panel19.Controls.Add(Me.tbProposedMotorEfficiency)
        Me.Panel19.Location = New System.Drawing.Point(2, 164)
        Me.Panel19.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(751, 20)
        Me.Panel19.TabIndex = 6
        '
        'cmdHelpMotorEfficiency
        '
        Me.cmdHelpMotorEfficiency.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpMotorEfficiency.Image = CType(resources.GetObject("cmdHelpMotorEfficiency.Image"), System.Drawing.Image)
        Me.cmdHelpMotorEfficiency.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpMotorEfficiency.Name = "cmdHelpMotorEfficiency"
        Me.cmdHelpMotorEfficiency.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpMotorEfficiency.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpMotorEfficiency.TabIndex = 57
        Me.cmdHelpMotorEfficiency.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpMotorEfficiency, "Help")
        '
        'UcCoolCombobox7
        '
        Me.UcCoolCombobox7.ColorTheme = GalviNor.Util.Form.ColorThemeType.DoubleBlue
        Me.UcCoolCombobox7.ConserveDefaultValue = False
        Me.UcCoolCombobox7.DefaultValue = "%"
        Me.UcCoolCombobox7.IgnoreComboBox = False
        Me.UcCoolCombobox7.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolCombobox7.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCombobox7.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolCombobox7.Name = "UcCoolCombobox7"
        Me.UcCoolCombobox7.ReadOnly = False
        Me.UcCoolCombobox7.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolCombobox7.TabIndex = 2
        Me.UcCoolCombobox7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Location = New System.Drawing.Point(23, 3)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(84, 13)
        Me.Label25.TabIndex = 65
        Me.Label25.Text = "Motor efficiency"
        '
        'tbBaseMotorEfficiency
        '
        Me.tbBaseMotorEfficiency.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseMotorEfficiency.Name = "tbBaseMotorEfficiency"
        Me.tbBaseMotorEfficiency.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseMotorEfficiency.TabIndex = 0
        Me.tbBaseMotorEfficiency.Tag = "base"
        Me.tbBaseMotorEfficiency.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedMotorEfficiency
        '
        Me.tbProposedMotorEfficiency.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedMotorEfficiency.Name = "tbProposedMotorEfficiency"
        Me.tbProposedMotorEfficiency.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedMotorEfficiency.TabIndex = 1
        Me.tbProposedMotorEfficiency.Tag = "proposed"
        Me.tbProposedMotorEfficiency.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.cmdHelpAverageLoad)
        Me.Panel17.Controls.Add(Me.UcCoolCombobox5)
        Me.Panel17.Controls.Add(Me.Label20)
        Me.Panel17.Controls.Add(Me.tbBaseAverageLoad)
        Me.Panel17.Controls.Add(Me.tbProposedAverageLoad)
        Me.Panel17.Location = New System.Drawing.Point(2, 140)
        Me.Panel17.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(751, 20)
        Me.Panel17.TabIndex = 5
        '
        'cmdHelpAverageLoad
        '
        Me.cmdHelpAverageLoad.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpAverageLoad.Image = CType(resources.GetObject("cmdHelpAverageLoad.Image"), System.Drawing.Image)
        Me.cmdHelpAverageLoad.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpAverageLoad.Name = "cmdHelpAverageLoad"
        Me.cmdHelpAverageLoad.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpAverageLoad.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpAverageLoad.TabIndex = 3
        Me.cmdHelpAverageLoad.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpAverageLoad, "Help")
        '
        'UcCoolCombobox5
        '
        Me.UcCoolCombobox5.ColorTheme = GalviNor.Util.Form.ColorThemeType.DoubleBlue
        Me.UcCoolCombobox5.ConserveDefaultValue = False
        Me.UcCoolCombobox5.DefaultValue = "%"
        Me.UcCoolCombobox5.IgnoreComboBox = False
        Me.UcCoolCombobox5.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolCombobox5.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCombobox5.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolCombobox5.Name = "UcCoolCombobox5"
        Me.UcCoolCombobox5.ReadOnly = False
        Me.UcCoolCombobox5.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolCombobox5.TabIndex = 2
        Me.UcCoolCombobox5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Location = New System.Drawing.Point(23, 3)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(71, 13)
        Me.Label20.TabIndex = 56
        Me.Label20.Text = "Average load"
        '
        'tbBaseAverageLoad
        '
        Me.tbBaseAverageLoad.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseAverageLoad.Name = "tbBaseAverageLoad"
        Me.tbBaseAverageLoad.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseAverageLoad.TabIndex = 0
        Me.tbBaseAverageLoad.Tag = "base"
        Me.tbBaseAverageLoad.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedAverageLoad
        '
        Me.tbProposedAverageLoad.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedAverageLoad.Name = "tbProposedAverageLoad"
        Me.tbProposedAverageLoad.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedAverageLoad.TabIndex = 1
        Me.tbProposedAverageLoad.Tag = "proposed"
        Me.tbProposedAverageLoad.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.cmdHelpIsentropicEfficiencyFullLoad)
        Me.Panel15.Controls.Add(Me.UcCoolCombobox3)
        Me.Panel15.Controls.Add(Me.Label7)
        Me.Panel15.Controls.Add(Me.tbBaseIsentropicEff)
        Me.Panel15.Controls.Add(Me.tbProposedIsentropicEff)
        Me.Panel15.Location = New System.Drawing.Point(2, 116)
        Me.Panel15.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(751, 20)
        Me.Panel15.TabIndex = 4
        '
        'cmdHelpIsentropicEfficiencyFullLoad
        '
        Me.cmdHelpIsentropicEfficiencyFullLoad.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpIsentropicEfficiencyFullLoad.Image = CType(resources.GetObject("cmdHelpIsentropicEfficiencyFullLoad.Image"), System.Drawing.Image)
        Me.cmdHelpIsentropicEfficiencyFullLoad.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpIsentropicEfficiencyFullLoad.Name = "cmdHelpIsentropicEfficiencyFullLoad"
        Me.cmdHelpIsentropicEfficiencyFullLoad.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpIsentropicEfficiencyFullLoad.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpIsentropicEfficiencyFullLoad.TabIndex = 64
        Me.cmdHelpIsentropicEfficiencyFullLoad.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpIsentropicEfficiencyFullLoad, "Help")
        '
        'UcCoolCombobox3
        '
        Me.UcCoolCombobox3.ColorTheme = GalviNor.Util.Form.ColorThemeType.DoubleBlue
        Me.UcCoolCombobox3.ConserveDefaultValue = False
        Me.UcCoolCombobox3.DefaultValue = "%"
        Me.UcCoolCombobox3.IgnoreComboBox = False
        Me.UcCoolCombobox3.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolCombobox3.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCombobox3.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolCombobox3.Name = "UcCoolCombobox3"
        Me.UcCoolCombobox3.ReadOnly = False
        Me.UcCoolCombobox3.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolCombobox3.TabIndex = 2
        Me.UcCoolCombobox3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(23, 3)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(157, 13)
        Me.Label7.TabIndex = 55
        Me.Label7.Text = "Isentropic efficiency at full load"
        '
        'tbBaseIsentropicEff
        '
        Me.tbBaseIsentropicEff.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseIsentropicEff.Name = "tbBaseIsentropicEff"
        Me.tbBaseIsentropicEff.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseIsentropicEff.TabIndex = 0
        Me.tbBaseIsentropicEff.Tag = "base"
        Me.tbBaseIsentropicEff.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedIsentropicEff
        '
        Me.tbProposedIsentropicEff.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedIsentropicEff.Name = "tbProposedIsentropicEff"
        Me.tbProposedIsentropicEff.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedIsentropicEff.TabIndex = 1
        Me.tbProposedIsentropicEff.Tag = "proposed"
        Me.tbProposedIsentropicEff.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.cmdHelpSaturatedTemperature)
        Me.Panel16.Controls.Add(Me.UcCoolSaturatedTemperature)
        Me.Panel16.Controls.Add(Me.Label2)
        Me.Panel16.Controls.Add(Me.tbBaseSaturatedTemperature)
        Me.Panel16.Controls.Add(Me.tbProposedSaturatedTemperature)
        Me.Panel16.Location = New System.Drawing.Point(2, 92)
        Me.Panel16.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(751, 20)
        Me.Panel16.TabIndex = 3
        '
        'cmdHelpSaturatedTemperature
        '
        Me.cmdHelpSaturatedTemperature.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpSaturatedTemperature.Image = CType(resources.GetObject("cmdHelpSaturatedTemperature.Image"), System.Drawing.Image)
        Me.cmdHelpSaturatedTemperature.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpSaturatedTemperature.Name = "cmdHelpSaturatedTemperature"
        Me.cmdHelpSaturatedTemperature.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpSaturatedTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpSaturatedTemperature.TabIndex = 3
        Me.cmdHelpSaturatedTemperature.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpSaturatedTemperature, "Help")
        '
        'UcCoolSaturatedTemperature
        '
        Me.UcCoolSaturatedTemperature.ColorTheme = GalviNor.Util.Form.ColorThemeType.DoubleBlue
        Me.UcCoolSaturatedTemperature.ConserveDefaultValue = False
        Me.UcCoolSaturatedTemperature.DefaultValue = "°C"
        Me.UcCoolSaturatedTemperature.IgnoreComboBox = False
        Me.UcCoolSaturatedTemperature.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolSaturatedTemperature.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolSaturatedTemperature.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolSaturatedTemperature.Name = "UcCoolSaturatedTemperature"
        Me.UcCoolSaturatedTemperature.ReadOnly = False
        Me.UcCoolSaturatedTemperature.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolSaturatedTemperature.TabIndex = 2
        Me.UcCoolSaturatedTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(23, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(121, 13)
        Me.Label2.TabIndex = 63
        Me.Label2.Text = "Saturated  temperature"
        '
        'tbBaseSaturatedTemperature
        '
        Me.tbBaseSaturatedTemperature.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseSaturatedTemperature.Name = "tbBaseSaturatedTemperature"
        Me.tbBaseSaturatedTemperature.ReadOnly = True
        Me.tbBaseSaturatedTemperature.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseSaturatedTemperature.TabIndex = 0
        Me.tbBaseSaturatedTemperature.Tag = "base"
        Me.tbBaseSaturatedTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedSaturatedTemperature
        '
        Me.tbProposedSaturatedTemperature.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedSaturatedTemperature.Name = "tbProposedSaturatedTemperature"
        Me.tbProposedSaturatedTemperature.ReadOnly = True
        Me.tbProposedSaturatedTemperature.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedSaturatedTemperature.TabIndex = 1
        Me.tbProposedSaturatedTemperature.Tag = "proposed"
        Me.tbProposedSaturatedTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UcCollapsiblePanel1
        '
        Me.UcCollapsiblePanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcCollapsiblePanel1.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel1.Controls.Add(Me.Panel12)
        Me.UcCollapsiblePanel1.Curvature = 10
        Me.UcCollapsiblePanel1.CurveMode = CustomPanelControl.CornerCurveMode.AllCorners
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
        Me.UcCollapsiblePanel1.Location = New System.Drawing.Point(3, 489)
        Me.UcCollapsiblePanel1.MarginCol1 = 343
        Me.UcCollapsiblePanel1.MarginCol2 = 472
        Me.UcCollapsiblePanel1.MarginCol3 = 621
        Me.UcCollapsiblePanel1.MarginCol4 = 700
        Me.UcCollapsiblePanel1.MarginTitle = 24
        Me.UcCollapsiblePanel1.Name = "UcCollapsiblePanel1"
        Me.HelpProvider1.SetShowHelp(Me.UcCollapsiblePanel1, False)
        Me.UcCollapsiblePanel1.ShowHelp = False
        Me.UcCollapsiblePanel1.ShowMaximize = False
        Me.UcCollapsiblePanel1.Size = New System.Drawing.Size(756, 50)
        Me.UcCollapsiblePanel1.TabIndex = 3
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.cmdHelpStreamName)
        Me.Panel12.Controls.Add(Me.Label39)
        Me.Panel12.Controls.Add(Me.UcProposedStreamLink)
        Me.Panel12.Controls.Add(Me.UcBaseStreamLink)
        Me.Panel12.Location = New System.Drawing.Point(2, 24)
        Me.Panel12.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(751, 21)
        Me.Panel12.TabIndex = 0
        '
        'cmdHelpStreamName
        '
        Me.cmdHelpStreamName.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpStreamName.Image = CType(resources.GetObject("cmdHelpStreamName.Image"), System.Drawing.Image)
        Me.cmdHelpStreamName.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpStreamName.Name = "cmdHelpStreamName"
        Me.cmdHelpStreamName.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpStreamName.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpStreamName.TabIndex = 207
        Me.cmdHelpStreamName.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpStreamName, "Help")
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Location = New System.Drawing.Point(23, 3)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(70, 13)
        Me.Label39.TabIndex = 211
        Me.Label39.Text = "Stream name"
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
        Me.PanelHeatRecoveryPotential.CurveMode = CustomPanelControl.CornerCurveMode.AllCorners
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
        Me.PanelHeatRecoveryPotential.Location = New System.Drawing.Point(3, 545)
        Me.PanelHeatRecoveryPotential.MarginCol1 = 343
        Me.PanelHeatRecoveryPotential.MarginCol2 = 452
        Me.PanelHeatRecoveryPotential.MarginCol3 = 552
        Me.PanelHeatRecoveryPotential.MarginCol4 = 659
        Me.PanelHeatRecoveryPotential.MarginTitle = 24
        Me.PanelHeatRecoveryPotential.Name = "PanelHeatRecoveryPotential"
        Me.HelpProvider1.SetShowHelp(Me.PanelHeatRecoveryPotential, True)
        Me.PanelHeatRecoveryPotential.ShowHelp = True
        Me.PanelHeatRecoveryPotential.ShowMaximize = False
        Me.PanelHeatRecoveryPotential.Size = New System.Drawing.Size(757, 77)
        Me.PanelHeatRecoveryPotential.TabIndex = 4
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.AutoSize = True
        Me.FlowLayoutPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel3.Controls.Add(Me.LineMaximumEnergyAvailable)
        Me.FlowLayoutPanel3.Controls.Add(Me.LineMaximumRefrigerantFlowRate)
        Me.FlowLayoutPanel3.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(3, 26)
        Me.FlowLayoutPanel3.MaximumSize = New System.Drawing.Size(751, 0)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(751, 48)
        Me.FlowLayoutPanel3.TabIndex = 50
        '
        'LineMaximumEnergyAvailable
        '
        Me.LineMaximumEnergyAvailable.AutoSize = True
        Me.LineMaximumEnergyAvailable.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineMaximumEnergyAvailable.BaseLeftMargin = 424
        Me.LineMaximumEnergyAvailable.Location = New System.Drawing.Point(0, 0)
        Me.LineMaximumEnergyAvailable.Margin = New System.Windows.Forms.Padding(0)
        Me.LineMaximumEnergyAvailable.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineMaximumEnergyAvailable.Name = "LineMaximumEnergyAvailable"
        Me.LineMaximumEnergyAvailable.Size = New System.Drawing.Size(751, 24)
        Me.LineMaximumEnergyAvailable.SpaceBetweenTxtBox = 23
        Me.LineMaximumEnergyAvailable.TabIndex = 50
        Me.LineMaximumEnergyAvailable.Topic = "Maximum energy available"
        Me.LineMaximumEnergyAvailable.TopicLeftMargin = 25
        Me.LineMaximumEnergyAvailable.TxtBoxWidth = 88
        Me.LineMaximumEnergyAvailable.UnitLeftMargin = 330
        Me.LineMaximumEnergyAvailable.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineMaximumRefrigerantFlowRate
        '
        Me.LineMaximumRefrigerantFlowRate.AutoSize = True
        Me.LineMaximumRefrigerantFlowRate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineMaximumRefrigerantFlowRate.BaseLeftMargin = 424
        Me.LineMaximumRefrigerantFlowRate.Location = New System.Drawing.Point(0, 24)
        Me.LineMaximumRefrigerantFlowRate.Margin = New System.Windows.Forms.Padding(0)
        Me.LineMaximumRefrigerantFlowRate.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineMaximumRefrigerantFlowRate.Name = "LineMaximumRefrigerantFlowRate"
        Me.LineMaximumRefrigerantFlowRate.Size = New System.Drawing.Size(751, 24)
        Me.LineMaximumRefrigerantFlowRate.SpaceBetweenTxtBox = 23
        Me.LineMaximumRefrigerantFlowRate.TabIndex = 51
        Me.LineMaximumRefrigerantFlowRate.Topic = "Maximum refrigerant flow rate"
        Me.LineMaximumRefrigerantFlowRate.TopicLeftMargin = 25
        Me.LineMaximumRefrigerantFlowRate.TxtBoxWidth = 88
        Me.LineMaximumRefrigerantFlowRate.UnitLeftMargin = 330
        Me.LineMaximumRefrigerantFlowRate.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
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
        Me.PanelHeatRecovery.CurveMode = CustomPanelControl.CornerCurveMode.AllCorners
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
        Me.PanelHeatRecovery.Location = New System.Drawing.Point(3, 628)
        Me.PanelHeatRecovery.MarginCol1 = 343
        Me.PanelHeatRecovery.MarginCol2 = 452
        Me.PanelHeatRecovery.MarginCol3 = 552
        Me.PanelHeatRecovery.MarginCol4 = 659
        Me.PanelHeatRecovery.MarginTitle = 24
        Me.PanelHeatRecovery.Name = "PanelHeatRecovery"
        Me.HelpProvider1.SetShowHelp(Me.PanelHeatRecovery, True)
        Me.PanelHeatRecovery.ShowHelp = True
        Me.PanelHeatRecovery.ShowMaximize = False
        Me.PanelHeatRecovery.Size = New System.Drawing.Size(757, 269)
        Me.PanelHeatRecovery.TabIndex = 5
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.LineHeatRecovered)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineCOP)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineSuperchargerDischargePressure)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineSuperchargerPowerUsage)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineMotorPowerUsage)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineSuperchargerDischargeTemperature)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineCondensingTemperatureAtSupDisch)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineRefrigerantFlowRate)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineStream)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineElectricityCO2Emissions)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineElectricityCost)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 26)
        Me.FlowLayoutPanel1.MaximumSize = New System.Drawing.Size(751, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(751, 240)
        Me.FlowLayoutPanel1.TabIndex = 53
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
        Me.LineHeatRecovered.TabIndex = 51
        Me.LineHeatRecovered.Topic = "Heat recovered"
        Me.LineHeatRecovered.TopicLeftMargin = 25
        Me.LineHeatRecovered.TxtBoxWidth = 88
        Me.LineHeatRecovered.UnitLeftMargin = 330
        Me.LineHeatRecovered.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineCOP
        '
        Me.LineCOP.AutoSize = True
        Me.LineCOP.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineCOP.BaseLeftMargin = 424
        Me.LineCOP.Location = New System.Drawing.Point(0, 24)
        Me.LineCOP.Margin = New System.Windows.Forms.Padding(0)
        Me.LineCOP.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineCOP.Name = "LineCOP"
        Me.LineCOP.Size = New System.Drawing.Size(751, 24)
        Me.LineCOP.SpaceBetweenTxtBox = 23
        Me.LineCOP.TabIndex = 52
        Me.LineCOP.Topic = "COP"
        Me.LineCOP.TopicLeftMargin = 25
        Me.LineCOP.TxtBoxWidth = 88
        Me.LineCOP.UnitLeftMargin = 330
        Me.LineCOP.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineSuperchargerDischargePressure
        '
        Me.LineSuperchargerDischargePressure.AutoSize = True
        Me.LineSuperchargerDischargePressure.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineSuperchargerDischargePressure.BaseLeftMargin = 424
        Me.LineSuperchargerDischargePressure.Location = New System.Drawing.Point(0, 48)
        Me.LineSuperchargerDischargePressure.Margin = New System.Windows.Forms.Padding(0)
        Me.LineSuperchargerDischargePressure.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineSuperchargerDischargePressure.Name = "LineSuperchargerDischargePressure"
        Me.LineSuperchargerDischargePressure.Size = New System.Drawing.Size(751, 24)
        Me.LineSuperchargerDischargePressure.SpaceBetweenTxtBox = 23
        Me.LineSuperchargerDischargePressure.TabIndex = 52
        Me.LineSuperchargerDischargePressure.Topic = "Supercharger discharge pressure"
        Me.LineSuperchargerDischargePressure.TopicLeftMargin = 25
        Me.LineSuperchargerDischargePressure.TxtBoxWidth = 88
        Me.LineSuperchargerDischargePressure.UnitLeftMargin = 330
        Me.LineSuperchargerDischargePressure.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineSuperchargerPowerUsage
        '
        Me.LineSuperchargerPowerUsage.AutoSize = True
        Me.LineSuperchargerPowerUsage.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineSuperchargerPowerUsage.BaseLeftMargin = 424
        Me.LineSuperchargerPowerUsage.Location = New System.Drawing.Point(0, 72)
        Me.LineSuperchargerPowerUsage.Margin = New System.Windows.Forms.Padding(0)
        Me.LineSuperchargerPowerUsage.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineSuperchargerPowerUsage.Name = "LineSuperchargerPowerUsage"
        Me.LineSuperchargerPowerUsage.Size = New System.Drawing.Size(751, 24)
        Me.LineSuperchargerPowerUsage.SpaceBetweenTxtBox = 23
        Me.LineSuperchargerPowerUsage.TabIndex = 53
        Me.LineSuperchargerPowerUsage.Topic = "Supercharger power usage"
        Me.LineSuperchargerPowerUsage.TopicLeftMargin = 25
        Me.LineSuperchargerPowerUsage.TxtBoxWidth = 88
        Me.LineSuperchargerPowerUsage.UnitLeftMargin = 330
        Me.LineSuperchargerPowerUsage.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineMotorPowerUsage
        '
        Me.LineMotorPowerUsage.AutoSize = True
        Me.LineMotorPowerUsage.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineMotorPowerUsage.BaseLeftMargin = 424
        Me.LineMotorPowerUsage.Location = New System.Drawing.Point(0, 96)
        Me.LineMotorPowerUsage.Margin = New System.Windows.Forms.Padding(0)
        Me.LineMotorPowerUsage.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineMotorPowerUsage.Name = "LineMotorPowerUsage"
        Me.LineMotorPowerUsage.Size = New System.Drawing.Size(751, 24)
        Me.LineMotorPowerUsage.SpaceBetweenTxtBox = 23
        Me.LineMotorPowerUsage.TabIndex = 54
        Me.LineMotorPowerUsage.Topic = "Motor power usage"
        Me.LineMotorPowerUsage.TopicLeftMargin = 25
        Me.LineMotorPowerUsage.TxtBoxWidth = 88
        Me.LineMotorPowerUsage.UnitLeftMargin = 330
        Me.LineMotorPowerUsage.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineSuperchargerDischargeTemperature
        '
        Me.LineSuperchargerDischargeTemperature.AutoSize = True
        Me.LineSuperchargerDischargeTemperature.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineSuperchargerDischargeTemperature.BaseLeftMargin = 424
        Me.LineSuperchargerDischargeTemperature.Location = New System.Drawing.Point(0, 120)
        Me.LineSuperchargerDischargeTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.LineSuperchargerDischargeTemperature.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineSuperchargerDischargeTemperature.Name = "LineSuperchargerDischargeTemperature"
        Me.LineSuperchargerDischargeTemperature.Size = New System.Drawing.Size(751, 24)
        Me.LineSuperchargerDischargeTemperature.SpaceBetweenTxtBox = 23
        Me.LineSuperchargerDischargeTemperature.TabIndex = 55
        Me.LineSuperchargerDischargeTemperature.Topic = "Supercharger discharge temperature"
        Me.LineSuperchargerDischargeTemperature.TopicLeftMargin = 25
        Me.LineSuperchargerDischargeTemperature.TxtBoxWidth = 88
        Me.LineSuperchargerDischargeTemperature.UnitLeftMargin = 330
        Me.LineSuperchargerDischargeTemperature.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineCondensingTemperatureAtSupDisch
        '
        Me.LineCondensingTemperatureAtSupDisch.AutoSize = True
        Me.LineCondensingTemperatureAtSupDisch.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineCondensingTemperatureAtSupDisch.BaseLeftMargin = 424
        Me.LineCondensingTemperatureAtSupDisch.Location = New System.Drawing.Point(0, 144)
        Me.LineCondensingTemperatureAtSupDisch.Margin = New System.Windows.Forms.Padding(0)
        Me.LineCondensingTemperatureAtSupDisch.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineCondensingTemperatureAtSupDisch.Name = "LineCondensingTemperatureAtSupDisch"
        Me.LineCondensingTemperatureAtSupDisch.Size = New System.Drawing.Size(751, 24)
        Me.LineCondensingTemperatureAtSupDisch.SpaceBetweenTxtBox = 23
        Me.LineCondensingTemperatureAtSupDisch.TabIndex = 56
        Me.LineCondensingTemperatureAtSupDisch.Topic = "Condensing temperature at supercharger discharge"
        Me.LineCondensingTemperatureAtSupDisch.TopicLeftMargin = 25
        Me.LineCondensingTemperatureAtSupDisch.TxtBoxWidth = 88
        Me.LineCondensingTemperatureAtSupDisch.UnitLeftMargin = 330
        Me.LineCondensingTemperatureAtSupDisch.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineRefrigerantFlowRate
        '
        Me.LineRefrigerantFlowRate.AutoSize = True
        Me.LineRefrigerantFlowRate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineRefrigerantFlowRate.BaseLeftMargin = 424
        Me.LineRefrigerantFlowRate.Location = New System.Drawing.Point(0, 168)
        Me.LineRefrigerantFlowRate.Margin = New System.Windows.Forms.Padding(0)
        Me.LineRefrigerantFlowRate.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineRefrigerantFlowRate.Name = "LineRefrigerantFlowRate"
        Me.LineRefrigerantFlowRate.Size = New System.Drawing.Size(751, 24)
        Me.LineRefrigerantFlowRate.SpaceBetweenTxtBox = 23
        Me.LineRefrigerantFlowRate.TabIndex = 57
        Me.LineRefrigerantFlowRate.Topic = "Refrigerant flow rate"
        Me.LineRefrigerantFlowRate.TopicLeftMargin = 25
        Me.LineRefrigerantFlowRate.TxtBoxWidth = 88
        Me.LineRefrigerantFlowRate.UnitLeftMargin = 330
        Me.LineRefrigerantFlowRate.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineStream
        '
        Me.LineStream.AutoSize = True
        Me.LineStream.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineStream.BaseLeftMargin = 424
        Me.LineStream.Location = New System.Drawing.Point(0, 192)
        Me.LineStream.Margin = New System.Windows.Forms.Padding(0)
        Me.LineStream.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineStream.Name = "LineStream"
        Me.LineStream.Size = New System.Drawing.Size(751, 24)
        Me.LineStream.SpaceBetweenTxtBox = 23
        Me.LineStream.TabIndex = 58
        Me.LineStream.Topic = "Stream name"
        Me.LineStream.TopicLeftMargin = 25
        Me.LineStream.TxtBoxWidth = 88
        Me.LineStream.UnitLeftMargin = 330
        Me.LineStream.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineElectricityCO2Emissions
        '
        Me.LineElectricityCO2Emissions.AutoSize = True
        Me.LineElectricityCO2Emissions.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineElectricityCO2Emissions.BaseLeftMargin = 424
        Me.LineElectricityCO2Emissions.Location = New System.Drawing.Point(0, 216)
        Me.LineElectricityCO2Emissions.Margin = New System.Windows.Forms.Padding(0)
        Me.LineElectricityCO2Emissions.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineElectricityCO2Emissions.Name = "LineElectricityCO2Emissions"
        Me.LineElectricityCO2Emissions.Size = New System.Drawing.Size(751, 24)
        Me.LineElectricityCO2Emissions.SpaceBetweenTxtBox = 23
        Me.LineElectricityCO2Emissions.TabIndex = 59
        Me.LineElectricityCO2Emissions.Topic = "Electricity CO2 emissions"
        Me.LineElectricityCO2Emissions.TopicLeftMargin = 25
        Me.LineElectricityCO2Emissions.TxtBoxWidth = 88
        Me.LineElectricityCO2Emissions.UnitLeftMargin = 330
        Me.LineElectricityCO2Emissions.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineElectricityCost
        '
        Me.LineElectricityCost.AutoSize = True
        Me.LineElectricityCost.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineElectricityCost.BaseLeftMargin = 424
        Me.LineElectricityCost.Location = New System.Drawing.Point(0, 236)
        Me.LineElectricityCost.Margin = New System.Windows.Forms.Padding(0)
        Me.LineElectricityCost.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineElectricityCost.Name = "LineElectricityCost"
        Me.LineElectricityCost.Size = New System.Drawing.Size(751, 24)
        Me.LineElectricityCost.SpaceBetweenTxtBox = 23
        Me.LineElectricityCost.TabIndex = 59
        Me.LineElectricityCost.Topic = "Electricity cost"
        Me.LineElectricityCost.TopicLeftMargin = 25
        Me.LineElectricityCost.TxtBoxWidth = 88
        Me.LineElectricityCost.UnitLeftMargin = 330
        Me.LineElectricityCost.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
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
        Me.UcEquipmentBar1.Size = New System.Drawing.Size(861, 31)
        Me.UcEquipmentBar1.TabIndex = 5
        Me.UcEquipmentBar1.Title = "Supercharger"
        '
        'frmSupercharger
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(878, 723)
        Me.Controls.Add(Me.UcEquipmentBar1)
        Me.Controls.Add(Me.FlowLayoutPanel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmSupercharger"
        Me.Text = "Supercharger"
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.Panel23.ResumeLayout(False)
        Me.Panel23.PerformLayout()
        Me.UcCollapsiblePanel2.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        CType(Me.cmdHelpCompAssociatedToSup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        CType(Me.cmdHelpDesupAssociatedSup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanel4.ResumeLayout(False)
        Me.Panel21.ResumeLayout(False)
        Me.Panel21.PerformLayout()
        CType(Me.cmdHelpCalculationMethod, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        CType(Me.cmdHelpRefrigerant, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        CType(Me.cmdHelpSuperchagerDischargePressure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel20.ResumeLayout(False)
        Me.Panel20.PerformLayout()
        CType(Me.cmdHelpSuperchargerRefrigerantSubcooler, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.cmdHelpDTmin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel18.ResumeLayout(False)
        Me.Panel18.PerformLayout()
        CType(Me.cmdHelpOperatingHours, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel19.ResumeLayout(False)
        Me.Panel19.PerformLayout()
        CType(Me.cmdHelpMotorEfficiency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel17.ResumeLayout(False)
        Me.Panel17.PerformLayout()
        CType(Me.cmdHelpAverageLoad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        CType(Me.cmdHelpIsentropicEfficiencyFullLoad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel16.ResumeLayout(False)
        Me.Panel16.PerformLayout()
        CType(Me.cmdHelpSaturatedTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanel1.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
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

End Class
End Namespace
