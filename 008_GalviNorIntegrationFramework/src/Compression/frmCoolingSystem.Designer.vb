Namespace Compression
Partial Class frmCoolingSystem
    Inherits BaseFramework.View.AUtilityEquipmentForm
    Implements ICompressionForm

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCoolingSystem))
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.UcCollapsiblePanel4 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.PanelCoolingType = New System.Windows.Forms.Panel()
        Me.cmdHelpCoolingType = New System.Windows.Forms.PictureBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.tbBaseCoolingType = New System.Windows.Forms.TextBox()
        Me.tbProposedCoolingType = New System.Windows.Forms.TextBox()
        Me.PanelCoolingWaterAirTemperature = New System.Windows.Forms.Panel()
        Me.cmdHelpCoolingWaterAirTemperature = New System.Windows.Forms.PictureBox()
        Me.UcCoolCoolingWaterAirTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.tbProposedCoolingWaterAirTemperature = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.tbBaseCoolingWaterAirTemperature = New System.Windows.Forms.TextBox()
        Me.UcCollapsiblePanel2 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.cmdHelpIntercoolerAssociatedToCoolingSystem = New System.Windows.Forms.PictureBox()
        Me.UcCoolIntercoolerAssociated = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.ucProposedIntercoolerCompList = New GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckedCompressedAirList()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ucBaseIntercoolerCompList = New GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckedCompressedAirList()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.cmdHelpOilCoolerAssociatedToCoolingSystem = New System.Windows.Forms.PictureBox()
        Me.UcCoolOilcoolerAssociated = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.ucProposedOilcoolerCompList = New GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckedCompressedAirList()
        Me.ucBaseOilcoolerCompList = New GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckedCompressedAirList()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.cmdHelpAftercoolerAssociatedToCoolingSystem = New System.Windows.Forms.PictureBox()
        Me.UcCoolAftercoolerAssociated = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.ucProposedAftercoolerCompList = New GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckedCompressedAirList()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.ucBaseAftercoolerCompList = New GalviNor.Integration.Framework.BaseFramework.CustomControl.CheckedCompressedAirList()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.UcCollapsiblePanel1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.PanelHeatRecoveryInput = New System.Windows.Forms.Panel()
        Me.cmdHelpHeatRecovery = New System.Windows.Forms.PictureBox()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.rbProposedDirectHeatRecovery = New System.Windows.Forms.RadioButton()
        Me.rbProposedIndirectHeatRecovery = New System.Windows.Forms.RadioButton()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.rbBaseDirectHeatRecovery = New System.Windows.Forms.RadioButton()
        Me.rbBaseIndirectHeatRecovery = New System.Windows.Forms.RadioButton()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.PanelDTMin = New System.Windows.Forms.Panel()
        Me.cmdHelpDTmin = New System.Windows.Forms.PictureBox()
        Me.UcCoolDeltaTHX = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbBaseDeltaTHX = New System.Windows.Forms.TextBox()
        Me.tbProposedDeltaTHX = New System.Windows.Forms.TextBox()
        Me.PanelBuildingHeating = New System.Windows.Forms.Panel()
        Me.cmdHelpBuildingHeating = New System.Windows.Forms.PictureBox()
        Me.UcCoolCombobox2 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.tbProposedBuildingHeating = New System.Windows.Forms.TextBox()
        Me.tbBaseBuildingHeating = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.PanelCombustionAir = New System.Windows.Forms.Panel()
        Me.cmdHelpCombustionAir = New System.Windows.Forms.PictureBox()
        Me.UcCoolCombobox3 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.tbBaseCombustionAir = New System.Windows.Forms.TextBox()
        Me.tbProposedCombustionAir = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.PanelStreamName = New System.Windows.Forms.Panel()
        Me.cmdHelpStreamName = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.UcBaseStreamLink = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucStreamLink()
        Me.UcProposedStreamLink = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucStreamLink()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.cmdHelpDefineHxToBeReuse = New System.Windows.Forms.PictureBox()
        Me.cmdHxDefinition = New System.Windows.Forms.Button()
        Me.cbDefineHxToBeReuse = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.PanelHeatRecoveryPotential = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.LineEnergyAvailable = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineInitialCompressedAirTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineFinalCompressedAirTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineInitialCoolingWaterAirTemperatureWithoutHR = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineAirFlowRate = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineInitialOilTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineOilReturnTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineOilFlowRate = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.PanelHeatRecovery = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.LineHeatRecovered = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineRemainingEnergyAvailable = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineInletCoolingWaterAirTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineOutletCoolingWaterAirTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineCoolingWaterAirFlowRate = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineStream = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineLMTDInHeatExchanger = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineBypassFlowRate = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineEquipmentNotRequired = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.UcEquipmentBar1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.UcCollapsiblePanel4.SuspendLayout()
        Me.PanelCoolingType.SuspendLayout()
        CType(Me.cmdHelpCoolingType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCoolingWaterAirTemperature.SuspendLayout()
        CType(Me.cmdHelpCoolingWaterAirTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.cmdHelpIntercoolerAssociatedToCoolingSystem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        CType(Me.cmdHelpOilCoolerAssociatedToCoolingSystem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.cmdHelpAftercoolerAssociatedToCoolingSystem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanel1.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.PanelHeatRecoveryInput.SuspendLayout()
        CType(Me.cmdHelpHeatRecovery, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel13.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.PanelDTMin.SuspendLayout()
        CType(Me.cmdHelpDTmin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBuildingHeating.SuspendLayout()
        CType(Me.cmdHelpBuildingHeating, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCombustionAir.SuspendLayout()
        CType(Me.cmdHelpCombustionAir, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelStreamName.SuspendLayout()
        CType(Me.cmdHelpStreamName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel18.SuspendLayout()
        CType(Me.cmdHelpDefineHxToBeReuse, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelHeatRecoveryPotential.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.PanelHeatRecovery.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel4
        '
        Me.FlowLayoutPanel4.AutoSize = True
        Me.FlowLayoutPanel4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel4.Controls.Add(Me.UcCollapsiblePanel4)
        Me.FlowLayoutPanel4.Controls.Add(Me.UcCollapsiblePanel2)
        Me.FlowLayoutPanel4.Controls.Add(Me.UcCollapsiblePanel1)
        Me.FlowLayoutPanel4.Controls.Add(Me.PanelHeatRecoveryPotential)
        Me.FlowLayoutPanel4.Controls.Add(Me.PanelHeatRecovery)
        Me.FlowLayoutPanel4.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel4.Location = New System.Drawing.Point(1, 37)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        Me.FlowLayoutPanel4.Size = New System.Drawing.Size(762, 1003)
        Me.FlowLayoutPanel4.TabIndex = 0
        '
        'UcCollapsiblePanel4
        '
        Me.UcCollapsiblePanel4.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel4.Controls.Add(Me.PanelCoolingType)
        Me.UcCollapsiblePanel4.Controls.Add(Me.PanelCoolingWaterAirTemperature)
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
        Me.UcCollapsiblePanel4.HeaderTitle = "Cooling System Information"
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
        Me.UcCollapsiblePanel4.Size = New System.Drawing.Size(756, 78)
        Me.UcCollapsiblePanel4.TabIndex = 0
        '
        'PanelCoolingType
        '
        Me.PanelCoolingType.Controls.Add(Me.cmdHelpCoolingType)
        Me.PanelCoolingType.Controls.Add(Me.Label12)
        Me.PanelCoolingType.Controls.Add(Me.tbBaseCoolingType)
        Me.PanelCoolingType.Controls.Add(Me.tbProposedCoolingType)
        Me.PanelCoolingType.Location = New System.Drawing.Point(2, 28)
        Me.PanelCoolingType.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelCoolingType.Name = "PanelCoolingType"
        Me.PanelCoolingType.Size = New System.Drawing.Size(751, 20)
        Me.PanelCoolingType.TabIndex = 0
        '
        'cmdHelpCoolingType
        '
        Me.cmdHelpCoolingType.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCoolingType.Image = CType(resources.GetObject("cmdHelpCoolingType.Image"), System.Drawing.Image)
        Me.cmdHelpCoolingType.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpCoolingType.Name = "cmdHelpCoolingType"
        Me.cmdHelpCoolingType.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCoolingType.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCoolingType.TabIndex = 3
        Me.cmdHelpCoolingType.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpCoolingType, "Help")
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(23, 3)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(67, 13)
        Me.Label12.TabIndex = 57
        Me.Label12.Text = "Cooling type"
        '
        'tbBaseCoolingType
        '
        Me.tbBaseCoolingType.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseCoolingType.Name = "tbBaseCoolingType"
        Me.tbBaseCoolingType.ReadOnly = True
        Me.tbBaseCoolingType.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseCoolingType.TabIndex = 0
        Me.tbBaseCoolingType.Tag = "base"
        Me.tbBaseCoolingType.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedCoolingType
        '
        Me.tbProposedCoolingType.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedCoolingType.Name = "tbProposedCoolingType"
        Me.tbProposedCoolingType.ReadOnly = True
        Me.tbProposedCoolingType.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedCoolingType.TabIndex = 1
        Me.tbProposedCoolingType.Tag = "proposed"
        Me.tbProposedCoolingType.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelCoolingWaterAirTemperature
        '
        Me.PanelCoolingWaterAirTemperature.Controls.Add(Me.cmdHelpCoolingWaterAirTemperature)
        Me.PanelCoolingWaterAirTemperature.Controls.Add(Me.UcCoolCoolingWaterAirTemperature)
        Me.PanelCoolingWaterAirTemperature.Controls.Add(Me.tbProposedCoolingWaterAirTemperature)
        Me.PanelCoolingWaterAirTemperature.Controls.Add(Me.Label34)
        Me.PanelCoolingWaterAirTemperature.Controls.Add(Me.tbBaseCoolingWaterAirTemperature)
        Me.PanelCoolingWaterAirTemperature.Location = New System.Drawing.Point(2, 51)
        Me.PanelCoolingWaterAirTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelCoolingWaterAirTemperature.Name = "PanelCoolingWaterAirTemperature"
        Me.PanelCoolingWaterAirTemperature.Size = New System.Drawing.Size(751, 20)
        Me.PanelCoolingWaterAirTemperature.TabIndex = 1
        '
        'cmdHelpCoolingWaterAirTemperature
        '
        Me.cmdHelpCoolingWaterAirTemperature.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCoolingWaterAirTemperature.Image = CType(resources.GetObject("cmdHelpCoolingWaterAirTemperature.Image"), System.Drawing.Image)
        Me.cmdHelpCoolingWaterAirTemperature.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpCoolingWaterAirTemperature.Name = "cmdHelpCoolingWaterAirTemperature"
        Me.cmdHelpCoolingWaterAirTemperature.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCoolingWaterAirTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCoolingWaterAirTemperature.TabIndex = 3
        Me.cmdHelpCoolingWaterAirTemperature.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpCoolingWaterAirTemperature, "Help")
        '
        'UcCoolCoolingWaterAirTemperature
        '
        Me.UcCoolCoolingWaterAirTemperature.ColorTheme = GalviNor.Util.Form.ColorThemeType.Standard
        Me.UcCoolCoolingWaterAirTemperature.ConserveDefaultValue = False
        Me.UcCoolCoolingWaterAirTemperature.DefaultValue = "°C"
        Me.UcCoolCoolingWaterAirTemperature.IgnoreComboBox = False
        Me.UcCoolCoolingWaterAirTemperature.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolCoolingWaterAirTemperature.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCoolingWaterAirTemperature.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolCoolingWaterAirTemperature.Name = "UcCoolCoolingWaterAirTemperature"
        Me.UcCoolCoolingWaterAirTemperature.ReadOnly = False
        Me.UcCoolCoolingWaterAirTemperature.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolCoolingWaterAirTemperature.TabIndex = 2
        Me.UcCoolCoolingWaterAirTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbProposedCoolingWaterAirTemperature
        '
        Me.tbProposedCoolingWaterAirTemperature.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedCoolingWaterAirTemperature.Name = "tbProposedCoolingWaterAirTemperature"
        Me.tbProposedCoolingWaterAirTemperature.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedCoolingWaterAirTemperature.TabIndex = 1
        Me.tbProposedCoolingWaterAirTemperature.Tag = "proposed"
        Me.tbProposedCoolingWaterAirTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Location = New System.Drawing.Point(23, 3)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(152, 13)
        Me.Label34.TabIndex = 162
        Me.Label34.Text = "Cooling water/air temperature"
        '
        'tbBaseCoolingWaterAirTemperature
        '
        Me.tbBaseCoolingWaterAirTemperature.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseCoolingWaterAirTemperature.Name = "tbBaseCoolingWaterAirTemperature"
        Me.tbBaseCoolingWaterAirTemperature.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseCoolingWaterAirTemperature.TabIndex = 0
        Me.tbBaseCoolingWaterAirTemperature.Tag = "base"
        Me.tbBaseCoolingWaterAirTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UcCollapsiblePanel2
        '
        Me.UcCollapsiblePanel2.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel2.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel2.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel2.Controls.Add(Me.Panel3)
        Me.UcCollapsiblePanel2.Controls.Add(Me.Panel5)
        Me.UcCollapsiblePanel2.Controls.Add(Me.Panel4)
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
        Me.UcCollapsiblePanel2.Location = New System.Drawing.Point(3, 87)
        Me.UcCollapsiblePanel2.MarginCol1 = 343
        Me.UcCollapsiblePanel2.MarginCol2 = 472
        Me.UcCollapsiblePanel2.MarginCol3 = 621
        Me.UcCollapsiblePanel2.MarginCol4 = 700
        Me.UcCollapsiblePanel2.MarginTitle = 24
        Me.UcCollapsiblePanel2.Name = "UcCollapsiblePanel2"
        Me.HelpProvider1.SetShowHelp(Me.UcCollapsiblePanel2, False)
        Me.UcCollapsiblePanel2.ShowHelp = False
        Me.UcCollapsiblePanel2.ShowMaximize = False
        Me.UcCollapsiblePanel2.Size = New System.Drawing.Size(756, 282)
        Me.UcCollapsiblePanel2.TabIndex = 2
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.cmdHelpIntercoolerAssociatedToCoolingSystem)
        Me.Panel3.Controls.Add(Me.UcCoolIntercoolerAssociated)
        Me.Panel3.Controls.Add(Me.ucProposedIntercoolerCompList)
        Me.Panel3.Controls.Add(Me.Label15)
        Me.Panel3.Controls.Add(Me.ucBaseIntercoolerCompList)
        Me.Panel3.Location = New System.Drawing.Point(2, 20)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(751, 84)
        Me.Panel3.TabIndex = 0
        '
        'cmdHelpIntercoolerAssociatedToCoolingSystem
        '
        Me.cmdHelpIntercoolerAssociatedToCoolingSystem.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpIntercoolerAssociatedToCoolingSystem.Image = CType(resources.GetObject("cmdHelpIntercoolerAssociatedToCoolingSystem.Image"), System.Drawing.Image)
        Me.cmdHelpIntercoolerAssociatedToCoolingSystem.Location = New System.Drawing.Point(737, 24)
        Me.cmdHelpIntercoolerAssociatedToCoolingSystem.Name = "cmdHelpIntercoolerAssociatedToCoolingSystem"
        Me.cmdHelpIntercoolerAssociatedToCoolingSystem.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpIntercoolerAssociatedToCoolingSystem.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpIntercoolerAssociatedToCoolingSystem.TabIndex = 212
        Me.cmdHelpIntercoolerAssociatedToCoolingSystem.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpIntercoolerAssociatedToCoolingSystem, "Help")
        '
        'UcCoolIntercoolerAssociated
        '
        Me.UcCoolIntercoolerAssociated.ColorTheme = GalviNor.Util.Form.ColorThemeType.Standard
        Me.UcCoolIntercoolerAssociated.ConserveDefaultValue = False
        Me.UcCoolIntercoolerAssociated.DefaultValue = "°C"
        Me.UcCoolIntercoolerAssociated.IgnoreComboBox = False
        Me.UcCoolIntercoolerAssociated.Location = New System.Drawing.Point(332, 20)
        Me.UcCoolIntercoolerAssociated.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolIntercoolerAssociated.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolIntercoolerAssociated.Name = "UcCoolIntercoolerAssociated"
        Me.UcCoolIntercoolerAssociated.ReadOnly = False
        Me.UcCoolIntercoolerAssociated.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolIntercoolerAssociated.TabIndex = 2
        Me.UcCoolIntercoolerAssociated.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ucProposedIntercoolerCompList
        '
        Me.ucProposedIntercoolerCompList.AutoScroll = True
        Me.ucProposedIntercoolerCompList.BackColor = System.Drawing.Color.White
        Me.ucProposedIntercoolerCompList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ucProposedIntercoolerCompList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ucProposedIntercoolerCompList.Header1Caption = "Compressor"
        Me.ucProposedIntercoolerCompList.Header2Caption = "Tsort"
        Me.ucProposedIntercoolerCompList.Location = New System.Drawing.Point(579, 3)
        Me.ucProposedIntercoolerCompList.Name = "ucProposedIntercoolerCompList"
        Me.ucProposedIntercoolerCompList.Size = New System.Drawing.Size(152, 78)
        Me.ucProposedIntercoolerCompList.SplitterDistance = 90
        Me.ucProposedIntercoolerCompList.TabIndex = 1
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(23, 23)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(243, 13)
        Me.Label15.TabIndex = 820
        Me.Label15.Text = "Intercooler(s) associated with this cooling system"
        '
        'ucBaseIntercoolerCompList
        '
        Me.ucBaseIntercoolerCompList.AutoScroll = True
        Me.ucBaseIntercoolerCompList.BackColor = System.Drawing.Color.White
        Me.ucBaseIntercoolerCompList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ucBaseIntercoolerCompList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ucBaseIntercoolerCompList.Header1Caption = "Compressor"
        Me.ucBaseIntercoolerCompList.Header2Caption = "Tsort"
        Me.ucBaseIntercoolerCompList.Location = New System.Drawing.Point(421, 3)
        Me.ucBaseIntercoolerCompList.Name = "ucBaseIntercoolerCompList"
        Me.ucBaseIntercoolerCompList.Size = New System.Drawing.Size(152, 78)
        Me.ucBaseIntercoolerCompList.SplitterDistance = 90
        Me.ucBaseIntercoolerCompList.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.cmdHelpOilCoolerAssociatedToCoolingSystem)
        Me.Panel5.Controls.Add(Me.UcCoolOilcoolerAssociated)
        Me.Panel5.Controls.Add(Me.Label19)
        Me.Panel5.Controls.Add(Me.ucProposedOilcoolerCompList)
        Me.Panel5.Controls.Add(Me.ucBaseOilcoolerCompList)
        Me.Panel5.Location = New System.Drawing.Point(2, 194)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(751, 84)
        Me.Panel5.TabIndex = 2
        '
        'cmdHelpOilCoolerAssociatedToCoolingSystem
        '
        Me.cmdHelpOilCoolerAssociatedToCoolingSystem.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpOilCoolerAssociatedToCoolingSystem.Image = CType(resources.GetObject("cmdHelpOilCoolerAssociatedToCoolingSystem.Image"), System.Drawing.Image)
        Me.cmdHelpOilCoolerAssociatedToCoolingSystem.Location = New System.Drawing.Point(737, 25)
        Me.cmdHelpOilCoolerAssociatedToCoolingSystem.Name = "cmdHelpOilCoolerAssociatedToCoolingSystem"
        Me.cmdHelpOilCoolerAssociatedToCoolingSystem.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpOilCoolerAssociatedToCoolingSystem.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpOilCoolerAssociatedToCoolingSystem.TabIndex = 827
        Me.cmdHelpOilCoolerAssociatedToCoolingSystem.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpOilCoolerAssociatedToCoolingSystem, "Help")
        '
        'UcCoolOilcoolerAssociated
        '
        Me.UcCoolOilcoolerAssociated.ColorTheme = GalviNor.Util.Form.ColorThemeType.Standard
        Me.UcCoolOilcoolerAssociated.ConserveDefaultValue = False
        Me.UcCoolOilcoolerAssociated.DefaultValue = "°C"
        Me.UcCoolOilcoolerAssociated.IgnoreComboBox = False
        Me.UcCoolOilcoolerAssociated.Location = New System.Drawing.Point(332, 20)
        Me.UcCoolOilcoolerAssociated.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolOilcoolerAssociated.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolOilcoolerAssociated.Name = "UcCoolOilcoolerAssociated"
        Me.UcCoolOilcoolerAssociated.ReadOnly = False
        Me.UcCoolOilcoolerAssociated.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolOilcoolerAssociated.TabIndex = 2
        Me.UcCoolOilcoolerAssociated.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(23, 24)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(234, 13)
        Me.Label19.TabIndex = 829
        Me.Label19.Text = "Oil cooler(s) associated with this cooling system"
        '
        'ucProposedOilcoolerCompList
        '
        Me.ucProposedOilcoolerCompList.AutoScroll = True
        Me.ucProposedOilcoolerCompList.BackColor = System.Drawing.Color.White
        Me.ucProposedOilcoolerCompList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ucProposedOilcoolerCompList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ucProposedOilcoolerCompList.Header1Caption = "Compressor"
        Me.ucProposedOilcoolerCompList.Header2Caption = "Tsort"
        Me.ucProposedOilcoolerCompList.Location = New System.Drawing.Point(579, 3)
        Me.ucProposedOilcoolerCompList.Name = "ucProposedOilcoolerCompList"
        Me.ucProposedOilcoolerCompList.Size = New System.Drawing.Size(152, 78)
        Me.ucProposedOilcoolerCompList.SplitterDistance = 90
        Me.ucProposedOilcoolerCompList.TabIndex = 1
        '
        'ucBaseOilcoolerCompList
        '
        Me.ucBaseOilcoolerCompList.AutoScroll = True
        Me.ucBaseOilcoolerCompList.BackColor = System.Drawing.Color.White
        Me.ucBaseOilcoolerCompList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ucBaseOilcoolerCompList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ucBaseOilcoolerCompList.Header1Caption = "Compressor"
        Me.ucBaseOilcoolerCompList.Header2Caption = "Tsort"
        Me.ucBaseOilcoolerCompList.Location = New System.Drawing.Point(421, 3)
        Me.ucBaseOilcoolerCompList.Name = "ucBaseOilcoolerCompList"
        Me.ucBaseOilcoolerCompList.Size = New System.Drawing.Size(152, 78)
        Me.ucBaseOilcoolerCompList.SplitterDistance = 90
        Me.ucBaseOilcoolerCompList.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.cmdHelpAftercoolerAssociatedToCoolingSystem)
        Me.Panel4.Controls.Add(Me.UcCoolAftercoolerAssociated)
        Me.Panel4.Controls.Add(Me.ucProposedAftercoolerCompList)
        Me.Panel4.Controls.Add(Me.Button7)
        Me.Panel4.Controls.Add(Me.ucBaseAftercoolerCompList)
        Me.Panel4.Controls.Add(Me.Label65)
        Me.Panel4.Controls.Add(Me.Label16)
        Me.Panel4.Controls.Add(Me.Button4)
        Me.Panel4.Controls.Add(Me.Button2)
        Me.Panel4.Location = New System.Drawing.Point(2, 107)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(751, 84)
        Me.Panel4.TabIndex = 1
        '
        'cmdHelpAftercoolerAssociatedToCoolingSystem
        '
        Me.cmdHelpAftercoolerAssociatedToCoolingSystem.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpAftercoolerAssociatedToCoolingSystem.Image = CType(resources.GetObject("cmdHelpAftercoolerAssociatedToCoolingSystem.Image"), System.Drawing.Image)
        Me.cmdHelpAftercoolerAssociatedToCoolingSystem.Location = New System.Drawing.Point(737, 25)
        Me.cmdHelpAftercoolerAssociatedToCoolingSystem.Name = "cmdHelpAftercoolerAssociatedToCoolingSystem"
        Me.cmdHelpAftercoolerAssociatedToCoolingSystem.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpAftercoolerAssociatedToCoolingSystem.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpAftercoolerAssociatedToCoolingSystem.TabIndex = 3
        Me.cmdHelpAftercoolerAssociatedToCoolingSystem.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpAftercoolerAssociatedToCoolingSystem, "Help")
        '
        'UcCoolAftercoolerAssociated
        '
        Me.UcCoolAftercoolerAssociated.ColorTheme = GalviNor.Util.Form.ColorThemeType.Standard
        Me.UcCoolAftercoolerAssociated.ConserveDefaultValue = False
        Me.UcCoolAftercoolerAssociated.DefaultValue = "°C"
        Me.UcCoolAftercoolerAssociated.IgnoreComboBox = False
        Me.UcCoolAftercoolerAssociated.Location = New System.Drawing.Point(332, 20)
        Me.UcCoolAftercoolerAssociated.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolAftercoolerAssociated.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolAftercoolerAssociated.Name = "UcCoolAftercoolerAssociated"
        Me.UcCoolAftercoolerAssociated.ReadOnly = False
        Me.UcCoolAftercoolerAssociated.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolAftercoolerAssociated.TabIndex = 2
        Me.UcCoolAftercoolerAssociated.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ucProposedAftercoolerCompList
        '
        Me.ucProposedAftercoolerCompList.AutoScroll = True
        Me.ucProposedAftercoolerCompList.BackColor = System.Drawing.Color.White
        Me.ucProposedAftercoolerCompList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ucProposedAftercoolerCompList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ucProposedAftercoolerCompList.Header1Caption = "Compressor"
        Me.ucProposedAftercoolerCompList.Header2Caption = "Tsort"
        Me.ucProposedAftercoolerCompList.Location = New System.Drawing.Point(579, 3)
        Me.ucProposedAftercoolerCompList.Name = "ucProposedAftercoolerCompList"
        Me.ucProposedAftercoolerCompList.Size = New System.Drawing.Size(152, 78)
        Me.ucProposedAftercoolerCompList.SplitterDistance = 90
        Me.ucProposedAftercoolerCompList.TabIndex = 1
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(250, 48)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(47, 20)
        Me.Button7.TabIndex = 5
        Me.Button7.Text = "Delete"
        Me.Button7.UseVisualStyleBackColor = True
        Me.Button7.Visible = False
        '
        'ucBaseAftercoolerCompList
        '
        Me.ucBaseAftercoolerCompList.AutoScroll = True
        Me.ucBaseAftercoolerCompList.BackColor = System.Drawing.Color.White
        Me.ucBaseAftercoolerCompList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ucBaseAftercoolerCompList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ucBaseAftercoolerCompList.Header1Caption = "Compressor"
        Me.ucBaseAftercoolerCompList.Header2Caption = "Tsort"
        Me.ucBaseAftercoolerCompList.Location = New System.Drawing.Point(421, 3)
        Me.ucBaseAftercoolerCompList.Name = "ucBaseAftercoolerCompList"
        Me.ucBaseAftercoolerCompList.Size = New System.Drawing.Size(152, 78)
        Me.ucBaseAftercoolerCompList.SplitterDistance = 90
        Me.ucBaseAftercoolerCompList.TabIndex = 0
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.BackColor = System.Drawing.Color.Transparent
        Me.Label65.Location = New System.Drawing.Point(23, 52)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(121, 13)
        Me.Label65.TabIndex = 826
        Me.Label65.Text = "Centralized aftercooler:"
        Me.Label65.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(23, 24)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(244, 13)
        Me.Label16.TabIndex = 821
        Me.Label16.Text = "Aftercooler(s) associated with this cooling system"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(197, 48)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(47, 20)
        Me.Button4.TabIndex = 4
        Me.Button4.Text = "Edit..."
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(144, 48)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(47, 20)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "New"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'UcCollapsiblePanel1
        '
        Me.UcCollapsiblePanel1.AutoSize = True
        Me.UcCollapsiblePanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcCollapsiblePanel1.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel1.Controls.Add(Me.FlowLayoutPanel3)
        Me.UcCollapsiblePanel1.Curvature = 10
        Me.UcCollapsiblePanel1.CurveMode = CustomPanelControl.CornerCurveMode.All
        Me.UcCollapsiblePanel1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel1.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.UcCollapsiblePanel1.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanel1.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.HeaderCol1 = "Unit"
        Me.UcCollapsiblePanel1.HeaderCol2 = "Base Case"
        Me.UcCollapsiblePanel1.HeaderCol3 = "Proposed Case"
        Me.UcCollapsiblePanel1.HeaderCol4 = ""
        Me.UcCollapsiblePanel1.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanel1.HeaderHeight = 20
        Me.UcCollapsiblePanel1.HeaderIcon = CType(resources.GetObject("UcCollapsiblePanel1.HeaderIcon"), System.Drawing.Image)
        Me.UcCollapsiblePanel1.HeaderTitle = "Heat Recovery Information"
        Me.UcCollapsiblePanel1.IsCollapisble = True
        Me.UcCollapsiblePanel1.IsExpanded = True
        Me.UcCollapsiblePanel1.Location = New System.Drawing.Point(3, 375)
        Me.UcCollapsiblePanel1.MarginCol1 = 343
        Me.UcCollapsiblePanel1.MarginCol2 = 472
        Me.UcCollapsiblePanel1.MarginCol3 = 621
        Me.UcCollapsiblePanel1.MarginCol4 = 700
        Me.UcCollapsiblePanel1.MarginTitle = 24
        Me.UcCollapsiblePanel1.Name = "UcCollapsiblePanel1"
        Me.HelpProvider1.SetShowHelp(Me.UcCollapsiblePanel1, False)
        Me.UcCollapsiblePanel1.ShowHelp = False
        Me.UcCollapsiblePanel1.ShowMaximize = False
        Me.UcCollapsiblePanel1.Size = New System.Drawing.Size(756, 147)
        Me.UcCollapsiblePanel1.TabIndex = 1
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.AutoSize = True
        Me.FlowLayoutPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel3.Controls.Add(Me.PanelHeatRecoveryInput)
        Me.FlowLayoutPanel3.Controls.Add(Me.PanelDTMin)
        Me.FlowLayoutPanel3.Controls.Add(Me.PanelBuildingHeating)
        Me.FlowLayoutPanel3.Controls.Add(Me.PanelCombustionAir)
        Me.FlowLayoutPanel3.Controls.Add(Me.PanelStreamName)
        Me.FlowLayoutPanel3.Controls.Add(Me.Panel18)
        Me.FlowLayoutPanel3.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(2, 21)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(751, 123)
        Me.FlowLayoutPanel3.TabIndex = 6
        '
        'PanelHeatRecoveryInput
        '
        Me.PanelHeatRecoveryInput.Controls.Add(Me.cmdHelpHeatRecovery)
        Me.PanelHeatRecoveryInput.Controls.Add(Me.Panel13)
        Me.PanelHeatRecoveryInput.Controls.Add(Me.Panel12)
        Me.PanelHeatRecoveryInput.Controls.Add(Me.Label23)
        Me.PanelHeatRecoveryInput.Location = New System.Drawing.Point(0, 0)
        Me.PanelHeatRecoveryInput.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelHeatRecoveryInput.Name = "PanelHeatRecoveryInput"
        Me.PanelHeatRecoveryInput.Size = New System.Drawing.Size(751, 20)
        Me.PanelHeatRecoveryInput.TabIndex = 0
        '
        'cmdHelpHeatRecovery
        '
        Me.cmdHelpHeatRecovery.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpHeatRecovery.Image = CType(resources.GetObject("cmdHelpHeatRecovery.Image"), System.Drawing.Image)
        Me.cmdHelpHeatRecovery.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpHeatRecovery.Name = "cmdHelpHeatRecovery"
        Me.cmdHelpHeatRecovery.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpHeatRecovery.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpHeatRecovery.TabIndex = 163
        Me.cmdHelpHeatRecovery.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpHeatRecovery, "Help")
        '
        'Panel13
        '
        Me.Panel13.AutoSize = True
        Me.Panel13.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel13.BackColor = System.Drawing.Color.Transparent
        Me.Panel13.Controls.Add(Me.rbProposedDirectHeatRecovery)
        Me.Panel13.Controls.Add(Me.rbProposedIndirectHeatRecovery)
        Me.Panel13.Location = New System.Drawing.Point(579, 0)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(121, 17)
        Me.Panel13.TabIndex = 1
        '
        'rbProposedDirectHeatRecovery
        '
        Me.rbProposedDirectHeatRecovery.AutoSize = True
        Me.rbProposedDirectHeatRecovery.BackColor = System.Drawing.Color.Transparent
        Me.rbProposedDirectHeatRecovery.Location = New System.Drawing.Point(0, 0)
        Me.rbProposedDirectHeatRecovery.Margin = New System.Windows.Forms.Padding(0)
        Me.rbProposedDirectHeatRecovery.Name = "rbProposedDirectHeatRecovery"
        Me.rbProposedDirectHeatRecovery.Size = New System.Drawing.Size(53, 17)
        Me.rbProposedDirectHeatRecovery.TabIndex = 2
        Me.rbProposedDirectHeatRecovery.TabStop = True
        Me.rbProposedDirectHeatRecovery.Tag = "proposed"
        Me.rbProposedDirectHeatRecovery.Text = "Direct"
        Me.rbProposedDirectHeatRecovery.UseVisualStyleBackColor = False
        '
        'rbProposedIndirectHeatRecovery
        '
        Me.rbProposedIndirectHeatRecovery.AutoSize = True
        Me.rbProposedIndirectHeatRecovery.BackColor = System.Drawing.Color.Transparent
        Me.rbProposedIndirectHeatRecovery.Location = New System.Drawing.Point(59, 0)
        Me.rbProposedIndirectHeatRecovery.Margin = New System.Windows.Forms.Padding(0)
        Me.rbProposedIndirectHeatRecovery.Name = "rbProposedIndirectHeatRecovery"
        Me.rbProposedIndirectHeatRecovery.Size = New System.Drawing.Size(62, 17)
        Me.rbProposedIndirectHeatRecovery.TabIndex = 3
        Me.rbProposedIndirectHeatRecovery.TabStop = True
        Me.rbProposedIndirectHeatRecovery.Tag = "proposed"
        Me.rbProposedIndirectHeatRecovery.Text = "Indirect"
        Me.rbProposedIndirectHeatRecovery.UseVisualStyleBackColor = False
        '
        'Panel12
        '
        Me.Panel12.AutoSize = True
        Me.Panel12.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel12.BackColor = System.Drawing.Color.Transparent
        Me.Panel12.Controls.Add(Me.rbBaseDirectHeatRecovery)
        Me.Panel12.Controls.Add(Me.rbBaseIndirectHeatRecovery)
        Me.Panel12.Location = New System.Drawing.Point(421, 1)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(121, 17)
        Me.Panel12.TabIndex = 0
        '
        'rbBaseDirectHeatRecovery
        '
        Me.rbBaseDirectHeatRecovery.AutoSize = True
        Me.rbBaseDirectHeatRecovery.BackColor = System.Drawing.Color.Transparent
        Me.rbBaseDirectHeatRecovery.Location = New System.Drawing.Point(0, 0)
        Me.rbBaseDirectHeatRecovery.Margin = New System.Windows.Forms.Padding(0)
        Me.rbBaseDirectHeatRecovery.Name = "rbBaseDirectHeatRecovery"
        Me.rbBaseDirectHeatRecovery.Size = New System.Drawing.Size(53, 17)
        Me.rbBaseDirectHeatRecovery.TabIndex = 0
        Me.rbBaseDirectHeatRecovery.TabStop = True
        Me.rbBaseDirectHeatRecovery.Tag = "base"
        Me.rbBaseDirectHeatRecovery.Text = "Direct"
        Me.rbBaseDirectHeatRecovery.UseVisualStyleBackColor = False
        '
        'rbBaseIndirectHeatRecovery
        '
        Me.rbBaseIndirectHeatRecovery.AutoSize = True
        Me.rbBaseIndirectHeatRecovery.BackColor = System.Drawing.Color.Transparent
        Me.rbBaseIndirectHeatRecovery.Location = New System.Drawing.Point(59, 0)
        Me.rbBaseIndirectHeatRecovery.Margin = New System.Windows.Forms.Padding(0)
        Me.rbBaseIndirectHeatRecovery.Name = "rbBaseIndirectHeatRecovery"
        Me.rbBaseIndirectHeatRecovery.Size = New System.Drawing.Size(62, 17)
        Me.rbBaseIndirectHeatRecovery.TabIndex = 1
        Me.rbBaseIndirectHeatRecovery.TabStop = True
        Me.rbBaseIndirectHeatRecovery.Tag = "base"
        Me.rbBaseIndirectHeatRecovery.Text = "Indirect"
        Me.rbBaseIndirectHeatRecovery.UseVisualStyleBackColor = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Location = New System.Drawing.Point(23, 3)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(76, 13)
        Me.Label23.TabIndex = 57
        Me.Label23.Text = "Heat recovery"
        '
        'PanelDTMin
        '
        Me.PanelDTMin.Controls.Add(Me.cmdHelpDTmin)
        Me.PanelDTMin.Controls.Add(Me.UcCoolDeltaTHX)
        Me.PanelDTMin.Controls.Add(Me.Label2)
        Me.PanelDTMin.Controls.Add(Me.tbBaseDeltaTHX)
        Me.PanelDTMin.Controls.Add(Me.tbProposedDeltaTHX)
        Me.PanelDTMin.Location = New System.Drawing.Point(0, 20)
        Me.PanelDTMin.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelDTMin.Name = "PanelDTMin"
        Me.PanelDTMin.Size = New System.Drawing.Size(751, 20)
        Me.PanelDTMin.TabIndex = 1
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
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(23, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(198, 13)
        Me.Label2.TabIndex = 47
        Me.Label2.Text = "Minimum temperature approach (∆Tmin)"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        'PanelBuildingHeating
        '
        Me.PanelBuildingHeating.Controls.Add(Me.cmdHelpBuildingHeating)
        Me.PanelBuildingHeating.Controls.Add(Me.UcCoolCombobox2)
        Me.PanelBuildingHeating.Controls.Add(Me.tbProposedBuildingHeating)
        Me.PanelBuildingHeating.Controls.Add(Me.tbBaseBuildingHeating)
        Me.PanelBuildingHeating.Controls.Add(Me.Label13)
        Me.PanelBuildingHeating.Location = New System.Drawing.Point(0, 40)
        Me.PanelBuildingHeating.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelBuildingHeating.Name = "PanelBuildingHeating"
        Me.PanelBuildingHeating.Size = New System.Drawing.Size(751, 20)
        Me.PanelBuildingHeating.TabIndex = 2
        '
        'cmdHelpBuildingHeating
        '
        Me.cmdHelpBuildingHeating.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpBuildingHeating.Image = CType(resources.GetObject("cmdHelpBuildingHeating.Image"), System.Drawing.Image)
        Me.cmdHelpBuildingHeating.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpBuildingHeating.Name = "cmdHelpBuildingHeating"
        Me.cmdHelpBuildingHeating.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpBuildingHeating.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpBuildingHeating.TabIndex = 48
        Me.cmdHelpBuildingHeating.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpBuildingHeating, "Help")
        '
        'UcCoolCombobox2
        '
        Me.UcCoolCombobox2.ColorTheme = GalviNor.Util.Form.ColorThemeType.Standard
        Me.UcCoolCombobox2.ConserveDefaultValue = False
        Me.UcCoolCombobox2.DefaultValue = "%"
        Me.UcCoolCombobox2.IgnoreComboBox = False
        Me.UcCoolCombobox2.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolCombobox2.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCombobox2.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolCombobox2.Name = "UcCoolCombobox2"
        Me.UcCoolCombobox2.ReadOnly = False
        Me.UcCoolCombobox2.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolCombobox2.TabIndex = 2
        Me.UcCoolCombobox2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbProposedBuildingHeating
        '
        Me.tbProposedBuildingHeating.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedBuildingHeating.Name = "tbProposedBuildingHeating"
        Me.tbProposedBuildingHeating.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedBuildingHeating.TabIndex = 1
        Me.tbProposedBuildingHeating.Tag = "proposed"
        Me.tbProposedBuildingHeating.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbBaseBuildingHeating
        '
        Me.tbBaseBuildingHeating.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseBuildingHeating.Name = "tbBaseBuildingHeating"
        Me.tbBaseBuildingHeating.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseBuildingHeating.TabIndex = 0
        Me.tbBaseBuildingHeating.Tag = "base"
        Me.tbBaseBuildingHeating.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(23, 3)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(82, 13)
        Me.Label13.TabIndex = 57
        Me.Label13.Text = "Building heating"
        '
        'PanelCombustionAir
        '
        Me.PanelCombustionAir.Controls.Add(Me.cmdHelpCombustionAir)
        Me.PanelCombustionAir.Controls.Add(Me.UcCoolCombobox3)
        Me.PanelCombustionAir.Controls.Add(Me.tbBaseCombustionAir)
        Me.PanelCombustionAir.Controls.Add(Me.tbProposedCombustionAir)
        Me.PanelCombustionAir.Controls.Add(Me.Label18)
        Me.PanelCombustionAir.Location = New System.Drawing.Point(0, 60)
        Me.PanelCombustionAir.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelCombustionAir.Name = "PanelCombustionAir"
        Me.PanelCombustionAir.Size = New System.Drawing.Size(751, 20)
        Me.PanelCombustionAir.TabIndex = 3
        '
        'cmdHelpCombustionAir
        '
        Me.cmdHelpCombustionAir.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCombustionAir.Image = CType(resources.GetObject("cmdHelpCombustionAir.Image"), System.Drawing.Image)
        Me.cmdHelpCombustionAir.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpCombustionAir.Name = "cmdHelpCombustionAir"
        Me.cmdHelpCombustionAir.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCombustionAir.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCombustionAir.TabIndex = 58
        Me.cmdHelpCombustionAir.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpCombustionAir, "Help")
        '
        'UcCoolCombobox3
        '
        Me.UcCoolCombobox3.ColorTheme = GalviNor.Util.Form.ColorThemeType.Standard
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
        'tbBaseCombustionAir
        '
        Me.tbBaseCombustionAir.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseCombustionAir.Name = "tbBaseCombustionAir"
        Me.tbBaseCombustionAir.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseCombustionAir.TabIndex = 0
        Me.tbBaseCombustionAir.Tag = "base"
        Me.tbBaseCombustionAir.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedCombustionAir
        '
        Me.tbProposedCombustionAir.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedCombustionAir.Name = "tbProposedCombustionAir"
        Me.tbProposedCombustionAir.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedCombustionAir.TabIndex = 1
        Me.tbProposedCombustionAir.Tag = "proposed"
        Me.tbProposedCombustionAir.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Location = New System.Drawing.Point(23, 3)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(78, 13)
        Me.Label18.TabIndex = 60
        Me.Label18.Text = "Combustion air"
        '
        'PanelStreamName
        '
        Me.PanelStreamName.Controls.Add(Me.cmdHelpStreamName)
        Me.PanelStreamName.Controls.Add(Me.Label3)
        Me.PanelStreamName.Controls.Add(Me.UcBaseStreamLink)
        Me.PanelStreamName.Controls.Add(Me.UcProposedStreamLink)
        Me.PanelStreamName.Location = New System.Drawing.Point(0, 80)
        Me.PanelStreamName.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelStreamName.Name = "PanelStreamName"
        Me.PanelStreamName.Size = New System.Drawing.Size(751, 22)
        Me.PanelStreamName.TabIndex = 4
        '
        'cmdHelpStreamName
        '
        Me.cmdHelpStreamName.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpStreamName.Image = CType(resources.GetObject("cmdHelpStreamName.Image"), System.Drawing.Image)
        Me.cmdHelpStreamName.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpStreamName.Name = "cmdHelpStreamName"
        Me.cmdHelpStreamName.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpStreamName.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpStreamName.TabIndex = 61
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
        Me.Label3.TabIndex = 60
        Me.Label3.Text = "Stream name"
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
        Me.UcBaseStreamLink.StreamName = Nothing
        Me.UcBaseStreamLink.StreamsList = CType(resources.GetObject("UcBaseStreamLink.StreamsList"), System.Collections.Generic.List(Of String))
        Me.UcBaseStreamLink.TabIndex = 0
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
        Me.UcProposedStreamLink.StreamName = Nothing
        Me.UcProposedStreamLink.StreamsList = CType(resources.GetObject("UcProposedStreamLink.StreamsList"), System.Collections.Generic.List(Of String))
        Me.UcProposedStreamLink.TabIndex = 1
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.cmdHelpDefineHxToBeReuse)
        Me.Panel18.Controls.Add(Me.cmdHxDefinition)
        Me.Panel18.Controls.Add(Me.cbDefineHxToBeReuse)
        Me.Panel18.Controls.Add(Me.Label6)
        Me.Panel18.Location = New System.Drawing.Point(0, 102)
        Me.Panel18.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(751, 21)
        Me.Panel18.TabIndex = 5
        Me.Panel18.Visible = False
        '
        'cmdHelpDefineHxToBeReuse
        '
        Me.cmdHelpDefineHxToBeReuse.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpDefineHxToBeReuse.Image = CType(resources.GetObject("cmdHelpDefineHxToBeReuse.Image"), System.Drawing.Image)
        Me.cmdHelpDefineHxToBeReuse.Location = New System.Drawing.Point(737, 6)
        Me.cmdHelpDefineHxToBeReuse.Name = "cmdHelpDefineHxToBeReuse"
        Me.cmdHelpDefineHxToBeReuse.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpDefineHxToBeReuse.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpDefineHxToBeReuse.TabIndex = 62
        Me.cmdHelpDefineHxToBeReuse.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpDefineHxToBeReuse, "Help")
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
        Me.PanelHeatRecoveryPotential.Location = New System.Drawing.Point(3, 528)
        Me.PanelHeatRecoveryPotential.MarginCol1 = 343
        Me.PanelHeatRecoveryPotential.MarginCol2 = 452
        Me.PanelHeatRecoveryPotential.MarginCol3 = 552
        Me.PanelHeatRecoveryPotential.MarginCol4 = 659
        Me.PanelHeatRecoveryPotential.MarginTitle = 24
        Me.PanelHeatRecoveryPotential.Name = "PanelHeatRecoveryPotential"
        Me.HelpProvider1.SetShowHelp(Me.PanelHeatRecoveryPotential, True)
        Me.PanelHeatRecoveryPotential.ShowHelp = True
        Me.PanelHeatRecoveryPotential.ShowMaximize = False
        Me.PanelHeatRecoveryPotential.Size = New System.Drawing.Size(756, 221)
        Me.PanelHeatRecoveryPotential.TabIndex = 3
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.LineEnergyAvailable)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineInitialCompressedAirTemperature)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineFinalCompressedAirTemperature)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineInitialCoolingWaterAirTemperatureWithoutHR)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineAirFlowRate)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineInitialOilTemperature)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineOilReturnTemperature)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineOilFlowRate)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(2, 26)
        Me.FlowLayoutPanel1.MaximumSize = New System.Drawing.Size(751, 0)
        Me.FlowLayoutPanel1.MinimumSize = New System.Drawing.Size(751, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(751, 192)
        Me.FlowLayoutPanel1.TabIndex = 48
        '
        'LineEnergyAvailable
        '
        Me.LineEnergyAvailable.AutoSize = True
        Me.LineEnergyAvailable.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineEnergyAvailable.BaseLeftMargin = 424
        Me.LineEnergyAvailable.Location = New System.Drawing.Point(0, 0)
        Me.LineEnergyAvailable.Margin = New System.Windows.Forms.Padding(0)
        Me.LineEnergyAvailable.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineEnergyAvailable.Name = "LineEnergyAvailable"
        Me.LineEnergyAvailable.Size = New System.Drawing.Size(751, 24)
        Me.LineEnergyAvailable.SpaceBetweenTxtBox = 23
        Me.LineEnergyAvailable.TabIndex = 3
        Me.LineEnergyAvailable.Topic = "Energy available"
        Me.LineEnergyAvailable.TopicLeftMargin = 23
        Me.LineEnergyAvailable.TxtBoxWidth = 88
        Me.LineEnergyAvailable.UnitLeftMargin = 330
        Me.LineEnergyAvailable.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineInitialCompressedAirTemperature
        '
        Me.LineInitialCompressedAirTemperature.AutoSize = True
        Me.LineInitialCompressedAirTemperature.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineInitialCompressedAirTemperature.BaseLeftMargin = 424
        Me.LineInitialCompressedAirTemperature.Location = New System.Drawing.Point(0, 24)
        Me.LineInitialCompressedAirTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.LineInitialCompressedAirTemperature.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineInitialCompressedAirTemperature.Name = "LineInitialCompressedAirTemperature"
        Me.LineInitialCompressedAirTemperature.Size = New System.Drawing.Size(751, 24)
        Me.LineInitialCompressedAirTemperature.SpaceBetweenTxtBox = 23
        Me.LineInitialCompressedAirTemperature.TabIndex = 4
        Me.LineInitialCompressedAirTemperature.Topic = "Initial compressed air temperature"
        Me.LineInitialCompressedAirTemperature.TopicLeftMargin = 23
        Me.LineInitialCompressedAirTemperature.TxtBoxWidth = 88
        Me.LineInitialCompressedAirTemperature.UnitLeftMargin = 330
        Me.LineInitialCompressedAirTemperature.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineFinalCompressedAirTemperature
        '
        Me.LineFinalCompressedAirTemperature.AutoSize = True
        Me.LineFinalCompressedAirTemperature.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineFinalCompressedAirTemperature.BaseLeftMargin = 424
        Me.LineFinalCompressedAirTemperature.Location = New System.Drawing.Point(0, 48)
        Me.LineFinalCompressedAirTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.LineFinalCompressedAirTemperature.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineFinalCompressedAirTemperature.Name = "LineFinalCompressedAirTemperature"
        Me.LineFinalCompressedAirTemperature.Size = New System.Drawing.Size(751, 24)
        Me.LineFinalCompressedAirTemperature.SpaceBetweenTxtBox = 23
        Me.LineFinalCompressedAirTemperature.TabIndex = 5
        Me.LineFinalCompressedAirTemperature.Topic = "Final compressed air temperature"
        Me.LineFinalCompressedAirTemperature.TopicLeftMargin = 23
        Me.LineFinalCompressedAirTemperature.TxtBoxWidth = 88
        Me.LineFinalCompressedAirTemperature.UnitLeftMargin = 330
        Me.LineFinalCompressedAirTemperature.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineInitialCoolingWaterAirTemperatureWithoutHR
        '
        Me.LineInitialCoolingWaterAirTemperatureWithoutHR.AutoSize = True
        Me.LineInitialCoolingWaterAirTemperatureWithoutHR.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineInitialCoolingWaterAirTemperatureWithoutHR.BaseLeftMargin = 424
        Me.LineInitialCoolingWaterAirTemperatureWithoutHR.Location = New System.Drawing.Point(0, 72)
        Me.LineInitialCoolingWaterAirTemperatureWithoutHR.Margin = New System.Windows.Forms.Padding(0)
        Me.LineInitialCoolingWaterAirTemperatureWithoutHR.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineInitialCoolingWaterAirTemperatureWithoutHR.Name = "LineInitialCoolingWaterAirTemperatureWithoutHR"
        Me.LineInitialCoolingWaterAirTemperatureWithoutHR.Size = New System.Drawing.Size(751, 24)
        Me.LineInitialCoolingWaterAirTemperatureWithoutHR.SpaceBetweenTxtBox = 23
        Me.LineInitialCoolingWaterAirTemperatureWithoutHR.TabIndex = 6
        Me.LineInitialCoolingWaterAirTemperatureWithoutHR.Topic = "Initial cooling water/air temperature"
        Me.LineInitialCoolingWaterAirTemperatureWithoutHR.TopicLeftMargin = 23
        Me.LineInitialCoolingWaterAirTemperatureWithoutHR.TxtBoxWidth = 88
        Me.LineInitialCoolingWaterAirTemperatureWithoutHR.UnitLeftMargin = 330
        Me.LineInitialCoolingWaterAirTemperatureWithoutHR.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineAirFlowRate
        '
        Me.LineAirFlowRate.AutoSize = True
        Me.LineAirFlowRate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineAirFlowRate.BaseLeftMargin = 424
        Me.LineAirFlowRate.Location = New System.Drawing.Point(0, 96)
        Me.LineAirFlowRate.Margin = New System.Windows.Forms.Padding(0)
        Me.LineAirFlowRate.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineAirFlowRate.Name = "LineAirFlowRate"
        Me.LineAirFlowRate.Size = New System.Drawing.Size(751, 24)
        Me.LineAirFlowRate.SpaceBetweenTxtBox = 23
        Me.LineAirFlowRate.TabIndex = 7
        Me.LineAirFlowRate.Topic = "Air flow rate"
        Me.LineAirFlowRate.TopicLeftMargin = 23
        Me.LineAirFlowRate.TxtBoxWidth = 88
        Me.LineAirFlowRate.UnitLeftMargin = 330
        Me.LineAirFlowRate.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineInitialOilTemperature
        '
        Me.LineInitialOilTemperature.AutoSize = True
        Me.LineInitialOilTemperature.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineInitialOilTemperature.BaseLeftMargin = 424
        Me.LineInitialOilTemperature.Location = New System.Drawing.Point(0, 120)
        Me.LineInitialOilTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.LineInitialOilTemperature.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineInitialOilTemperature.Name = "LineInitialOilTemperature"
        Me.LineInitialOilTemperature.Size = New System.Drawing.Size(751, 24)
        Me.LineInitialOilTemperature.SpaceBetweenTxtBox = 23
        Me.LineInitialOilTemperature.TabIndex = 8
        Me.LineInitialOilTemperature.Topic = "Initial oil temperature"
        Me.LineInitialOilTemperature.TopicLeftMargin = 23
        Me.LineInitialOilTemperature.TxtBoxWidth = 88
        Me.LineInitialOilTemperature.UnitLeftMargin = 330
        Me.LineInitialOilTemperature.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineOilReturnTemperature
        '
        Me.LineOilReturnTemperature.AutoSize = True
        Me.LineOilReturnTemperature.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineOilReturnTemperature.BaseLeftMargin = 424
        Me.LineOilReturnTemperature.Location = New System.Drawing.Point(0, 144)
        Me.LineOilReturnTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.LineOilReturnTemperature.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineOilReturnTemperature.Name = "LineOilReturnTemperature"
        Me.LineOilReturnTemperature.Size = New System.Drawing.Size(751, 24)
        Me.LineOilReturnTemperature.SpaceBetweenTxtBox = 23
        Me.LineOilReturnTemperature.TabIndex = 9
        Me.LineOilReturnTemperature.Topic = "Oil return temperature"
        Me.LineOilReturnTemperature.TopicLeftMargin = 23
        Me.LineOilReturnTemperature.TxtBoxWidth = 88
        Me.LineOilReturnTemperature.UnitLeftMargin = 330
        Me.LineOilReturnTemperature.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineOilFlowRate
        '
        Me.LineOilFlowRate.AutoSize = True
        Me.LineOilFlowRate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineOilFlowRate.BaseLeftMargin = 424
        Me.LineOilFlowRate.Location = New System.Drawing.Point(0, 168)
        Me.LineOilFlowRate.Margin = New System.Windows.Forms.Padding(0)
        Me.LineOilFlowRate.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineOilFlowRate.Name = "LineOilFlowRate"
        Me.LineOilFlowRate.Size = New System.Drawing.Size(751, 24)
        Me.LineOilFlowRate.SpaceBetweenTxtBox = 23
        Me.LineOilFlowRate.TabIndex = 10
        Me.LineOilFlowRate.Topic = "Oil flow rate"
        Me.LineOilFlowRate.TopicLeftMargin = 23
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
        Me.PanelHeatRecovery.Controls.Add(Me.FlowLayoutPanel2)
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
        Me.PanelHeatRecovery.Location = New System.Drawing.Point(3, 755)
        Me.PanelHeatRecovery.MarginCol1 = 343
        Me.PanelHeatRecovery.MarginCol2 = 455
        Me.PanelHeatRecovery.MarginCol3 = 555
        Me.PanelHeatRecovery.MarginCol4 = 657
        Me.PanelHeatRecovery.MarginTitle = 24
        Me.PanelHeatRecovery.Name = "PanelHeatRecovery"
        Me.HelpProvider1.SetShowHelp(Me.PanelHeatRecovery, True)
        Me.PanelHeatRecovery.ShowHelp = True
        Me.PanelHeatRecovery.ShowMaximize = False
        Me.PanelHeatRecovery.Size = New System.Drawing.Size(756, 245)
        Me.PanelHeatRecovery.TabIndex = 4
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel2.Controls.Add(Me.LineHeatRecovered)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineRemainingEnergyAvailable)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineInletCoolingWaterAirTemperature)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineOutletCoolingWaterAirTemperature)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineCoolingWaterAirFlowRate)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineStream)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineLMTDInHeatExchanger)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineBypassFlowRate)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineEquipmentNotRequired)
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(2, 26)
        Me.FlowLayoutPanel2.MaximumSize = New System.Drawing.Size(751, 0)
        Me.FlowLayoutPanel2.MinimumSize = New System.Drawing.Size(751, 0)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(751, 216)
        Me.FlowLayoutPanel2.TabIndex = 48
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
        Me.LineHeatRecovered.TabIndex = 4
        Me.LineHeatRecovered.Topic = "Heat recovered"
        Me.LineHeatRecovered.TopicLeftMargin = 23
        Me.LineHeatRecovered.TxtBoxWidth = 88
        Me.LineHeatRecovered.UnitLeftMargin = 330
        Me.LineHeatRecovered.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineRemainingEnergyAvailable
        '
        Me.LineRemainingEnergyAvailable.AutoSize = True
        Me.LineRemainingEnergyAvailable.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineRemainingEnergyAvailable.BaseLeftMargin = 424
        Me.LineRemainingEnergyAvailable.Location = New System.Drawing.Point(0, 24)
        Me.LineRemainingEnergyAvailable.Margin = New System.Windows.Forms.Padding(0)
        Me.LineRemainingEnergyAvailable.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineRemainingEnergyAvailable.Name = "LineRemainingEnergyAvailable"
        Me.LineRemainingEnergyAvailable.Size = New System.Drawing.Size(751, 24)
        Me.LineRemainingEnergyAvailable.SpaceBetweenTxtBox = 23
        Me.LineRemainingEnergyAvailable.TabIndex = 5
        Me.LineRemainingEnergyAvailable.Topic = "Remaining energy available"
        Me.LineRemainingEnergyAvailable.TopicLeftMargin = 23
        Me.LineRemainingEnergyAvailable.TxtBoxWidth = 88
        Me.LineRemainingEnergyAvailable.UnitLeftMargin = 330
        Me.LineRemainingEnergyAvailable.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineInletCoolingWaterAirTemperature
        '
        Me.LineInletCoolingWaterAirTemperature.AutoSize = True
        Me.LineInletCoolingWaterAirTemperature.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineInletCoolingWaterAirTemperature.BaseLeftMargin = 424
        Me.LineInletCoolingWaterAirTemperature.Location = New System.Drawing.Point(0, 48)
        Me.LineInletCoolingWaterAirTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.LineInletCoolingWaterAirTemperature.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineInletCoolingWaterAirTemperature.Name = "LineInletCoolingWaterAirTemperature"
        Me.LineInletCoolingWaterAirTemperature.Size = New System.Drawing.Size(751, 24)
        Me.LineInletCoolingWaterAirTemperature.SpaceBetweenTxtBox = 23
        Me.LineInletCoolingWaterAirTemperature.TabIndex = 6
        Me.LineInletCoolingWaterAirTemperature.Topic = "Inlet cooling water/air temperature"
        Me.LineInletCoolingWaterAirTemperature.TopicLeftMargin = 23
        Me.LineInletCoolingWaterAirTemperature.TxtBoxWidth = 88
        Me.LineInletCoolingWaterAirTemperature.UnitLeftMargin = 330
        Me.LineInletCoolingWaterAirTemperature.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineOutletCoolingWaterAirTemperature
        '
        Me.LineOutletCoolingWaterAirTemperature.AutoSize = True
        Me.LineOutletCoolingWaterAirTemperature.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineOutletCoolingWaterAirTemperature.BaseLeftMargin = 424
        Me.LineOutletCoolingWaterAirTemperature.Location = New System.Drawing.Point(0, 72)
        Me.LineOutletCoolingWaterAirTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.LineOutletCoolingWaterAirTemperature.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineOutletCoolingWaterAirTemperature.Name = "LineOutletCoolingWaterAirTemperature"
        Me.LineOutletCoolingWaterAirTemperature.Size = New System.Drawing.Size(751, 24)
        Me.LineOutletCoolingWaterAirTemperature.SpaceBetweenTxtBox = 23
        Me.LineOutletCoolingWaterAirTemperature.TabIndex = 7
        Me.LineOutletCoolingWaterAirTemperature.Topic = "Outlet cooling water/air temperature"
        Me.LineOutletCoolingWaterAirTemperature.TopicLeftMargin = 23
        Me.LineOutletCoolingWaterAirTemperature.TxtBoxWidth = 88
        Me.LineOutletCoolingWaterAirTemperature.UnitLeftMargin = 330
        Me.LineOutletCoolingWaterAirTemperature.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineCoolingWaterAirFlowRate
        '
        Me.LineCoolingWaterAirFlowRate.AutoSize = True
        Me.LineCoolingWaterAirFlowRate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineCoolingWaterAirFlowRate.BaseLeftMargin = 424
        Me.LineCoolingWaterAirFlowRate.Location = New System.Drawing.Point(0, 96)
        Me.LineCoolingWaterAirFlowRate.Margin = New System.Windows.Forms.Padding(0)
        Me.LineCoolingWaterAirFlowRate.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineCoolingWaterAirFlowRate.Name = "LineCoolingWaterAirFlowRate"
        Me.LineCoolingWaterAirFlowRate.Size = New System.Drawing.Size(751, 24)
        Me.LineCoolingWaterAirFlowRate.SpaceBetweenTxtBox = 23
        Me.LineCoolingWaterAirFlowRate.TabIndex = 8
        Me.LineCoolingWaterAirFlowRate.Topic = "Cooling water/air flow rate"
        Me.LineCoolingWaterAirFlowRate.TopicLeftMargin = 23
        Me.LineCoolingWaterAirFlowRate.TxtBoxWidth = 88
        Me.LineCoolingWaterAirFlowRate.UnitLeftMargin = 330
        Me.LineCoolingWaterAirFlowRate.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineStream
        '
        Me.LineStream.AutoSize = True
        Me.LineStream.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineStream.BaseLeftMargin = 424
        Me.LineStream.Location = New System.Drawing.Point(0, 120)
        Me.LineStream.Margin = New System.Windows.Forms.Padding(0)
        Me.LineStream.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineStream.Name = "LineStream"
        Me.LineStream.Size = New System.Drawing.Size(751, 24)
        Me.LineStream.SpaceBetweenTxtBox = 23
        Me.LineStream.TabIndex = 9
        Me.LineStream.Topic = "Stream name"
        Me.LineStream.TopicLeftMargin = 23
        Me.LineStream.TxtBoxWidth = 88
        Me.LineStream.UnitLeftMargin = 330
        Me.LineStream.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineLMTDInHeatExchanger
        '
        Me.LineLMTDInHeatExchanger.AutoSize = True
        Me.LineLMTDInHeatExchanger.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineLMTDInHeatExchanger.BaseLeftMargin = 424
        Me.LineLMTDInHeatExchanger.Location = New System.Drawing.Point(0, 144)
        Me.LineLMTDInHeatExchanger.Margin = New System.Windows.Forms.Padding(0)
        Me.LineLMTDInHeatExchanger.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineLMTDInHeatExchanger.Name = "LineLMTDInHeatExchanger"
        Me.LineLMTDInHeatExchanger.Size = New System.Drawing.Size(751, 24)
        Me.LineLMTDInHeatExchanger.SpaceBetweenTxtBox = 23
        Me.LineLMTDInHeatExchanger.TabIndex = 10
        Me.LineLMTDInHeatExchanger.Topic = "LMTD in heat exchanger"
        Me.LineLMTDInHeatExchanger.TopicLeftMargin = 23
        Me.LineLMTDInHeatExchanger.TxtBoxWidth = 88
        Me.LineLMTDInHeatExchanger.UnitLeftMargin = 330
        Me.LineLMTDInHeatExchanger.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineBypassFlowRate
        '
        Me.LineBypassFlowRate.AutoSize = True
        Me.LineBypassFlowRate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineBypassFlowRate.BaseLeftMargin = 424
        Me.LineBypassFlowRate.Location = New System.Drawing.Point(0, 168)
        Me.LineBypassFlowRate.Margin = New System.Windows.Forms.Padding(0)
        Me.LineBypassFlowRate.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineBypassFlowRate.Name = "LineBypassFlowRate"
        Me.LineBypassFlowRate.Size = New System.Drawing.Size(751, 24)
        Me.LineBypassFlowRate.SpaceBetweenTxtBox = 23
        Me.LineBypassFlowRate.TabIndex = 11
        Me.LineBypassFlowRate.Topic = "Bypass flow rate"
        Me.LineBypassFlowRate.TopicLeftMargin = 23
        Me.LineBypassFlowRate.TxtBoxWidth = 88
        Me.LineBypassFlowRate.UnitLeftMargin = 330
        Me.LineBypassFlowRate.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineBypassFlowRate.Visible = False
        '
        'LineEquipmentNotRequired
        '
        Me.LineEquipmentNotRequired.AutoSize = True
        Me.LineEquipmentNotRequired.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineEquipmentNotRequired.BaseLeftMargin = 424
        Me.LineEquipmentNotRequired.Location = New System.Drawing.Point(0, 192)
        Me.LineEquipmentNotRequired.Margin = New System.Windows.Forms.Padding(0)
        Me.LineEquipmentNotRequired.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineEquipmentNotRequired.Name = "LineEquipmentNotRequired"
        Me.LineEquipmentNotRequired.Size = New System.Drawing.Size(751, 24)
        Me.LineEquipmentNotRequired.SpaceBetweenTxtBox = 23
        Me.LineEquipmentNotRequired.TabIndex = 12
        Me.LineEquipmentNotRequired.Topic = "Equipment not required"
        Me.LineEquipmentNotRequired.TopicLeftMargin = 23
        Me.LineEquipmentNotRequired.TxtBoxWidth = 88
        Me.LineEquipmentNotRequired.UnitLeftMargin = 330
        Me.LineEquipmentNotRequired.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineEquipmentNotRequired.Visible = False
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
        Me.UcEquipmentBar1.Size = New System.Drawing.Size(1057, 31)
        Me.UcEquipmentBar1.TabIndex = 5
        Me.UcEquipmentBar1.Title = "Cooling System"
        '
        'frmCoolingSystem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1074, 1004)
        Me.Controls.Add(Me.UcEquipmentBar1)
        Me.Controls.Add(Me.FlowLayoutPanel4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MinimumSize = New System.Drawing.Size(650, 32)
        Me.Name = "frmCoolingSystem"
        Me.Text = "frmCoolingSystem"
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.UcCollapsiblePanel4.ResumeLayout(False)
        Me.PanelCoolingType.ResumeLayout(False)
        Me.PanelCoolingType.PerformLayout()
        CType(Me.cmdHelpCoolingType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCoolingWaterAirTemperature.ResumeLayout(False)
        Me.PanelCoolingWaterAirTemperature.PerformLayout()
        CType(Me.cmdHelpCoolingWaterAirTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.cmdHelpIntercoolerAssociatedToCoolingSystem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.cmdHelpOilCoolerAssociatedToCoolingSystem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.cmdHelpAftercoolerAssociatedToCoolingSystem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanel1.ResumeLayout(False)
        Me.UcCollapsiblePanel1.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.PanelHeatRecoveryInput.ResumeLayout(False)
        Me.PanelHeatRecoveryInput.PerformLayout()
        CType(Me.cmdHelpHeatRecovery, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.PanelDTMin.ResumeLayout(False)
        Me.PanelDTMin.PerformLayout()
        CType(Me.cmdHelpDTmin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBuildingHeating.ResumeLayout(False)
        Me.PanelBuildingHeating.PerformLayout()
        CType(Me.cmdHelpBuildingHeating, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCombustionAir.ResumeLayout(False)
        Me.PanelCombustionAir.PerformLayout()
        CType(Me.cmdHelpCombustionAir, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelStreamName.ResumeLayout(False)
        Me.PanelStreamName.PerformLayout()
        CType(Me.cmdHelpStreamName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel18.ResumeLayout(False)
        Me.Panel18.PerformLayout()
        CType(Me.cmdHelpDefineHxToBeReuse, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelHeatRecoveryPotential.ResumeLayout(False)
        Me.PanelHeatRecoveryPotential.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.PanelHeatRecovery.ResumeLayout(False)
        Me.PanelHeatRecovery.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
