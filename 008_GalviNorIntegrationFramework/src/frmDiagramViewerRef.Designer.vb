Partial Class frmDiagramViewerRef
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDiagramViewerRef))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.TextBox()
        Me.UcEquipmentBar1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar()
        Me.UcCollapsiblePanelCondition = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.PanelAverageLoad = New System.Windows.Forms.Panel()
        Me.UcCoolCombobox7 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.tbBaseAverageLoad = New System.Windows.Forms.TextBox()
        Me.cmdHelpAverageLoad = New System.Windows.Forms.PictureBox()
        Me.LabelAverageLoad = New System.Windows.Forms.Label()
        Me.PanelIsentropicEfficiency = New System.Windows.Forms.Panel()
        Me.UcCoolCombobox1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.cmdHelpIsentropicEfficiencyAtAverageLoad = New System.Windows.Forms.PictureBox()
        Me.LabelIsentropicEfficiency = New System.Windows.Forms.Label()
        Me.cmdBaseCalculAuto = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton()
        Me.tbBaseIsentropicEfficiency = New System.Windows.Forms.TextBox()
        Me.PanelSpecificConsumption = New System.Windows.Forms.Panel()
        Me.cmdHelpSpecificConsumptionAtAverageLoad = New System.Windows.Forms.PictureBox()
        Me.UcCoolSpecificConsumption = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.LabelSpecificConsumption = New System.Windows.Forms.Label()
        Me.tbBaseSpecificConsumption = New System.Windows.Forms.TextBox()
        Me.PanelOperatingHours = New System.Windows.Forms.Panel()
        Me.ucCoolOperatingHoursUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.cmdHelpOperatingHoursPerPeriod = New System.Windows.Forms.PictureBox()
        Me.LabelOperatingHours = New System.Windows.Forms.Label()
        Me.tbBaseOperatingHours = New System.Windows.Forms.TextBox()
        Me.UcCollapsiblePanelInput = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.PanelSuctionPressure = New System.Windows.Forms.Panel()
        Me.cmdHelpSuctionPressure = New System.Windows.Forms.PictureBox()
        Me.UcCoolSuctionPressure = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.LabelSuctionPressure = New System.Windows.Forms.Label()
        Me.tbBaseSuctionPressure = New System.Windows.Forms.TextBox()
        Me.PanelEvaporatorSuperheat = New System.Windows.Forms.Panel()
        Me.cmdHelpEvaporatorSuperheat = New System.Windows.Forms.PictureBox()
        Me.UcCoolEvaporatorSuperheat = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.LabelEvaporatorSuperheat = New System.Windows.Forms.Label()
        Me.tbBaseEvaporatorSuperheat = New System.Windows.Forms.TextBox()
        Me.PanelPressureDropInSuctionLine = New System.Windows.Forms.Panel()
        Me.cmdHelpPressureDropInSuctionLine = New System.Windows.Forms.PictureBox()
        Me.UcCoolPressureDropInSuctionLine = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.LabelPressureDropInSuctionLine = New System.Windows.Forms.Label()
        Me.tbBasePressureDropInSuctionLine = New System.Windows.Forms.TextBox()
        Me.PanelTemperatureCompressorInlet = New System.Windows.Forms.Panel()
        Me.cmdHelpTemperatureAtCompressorInlet = New System.Windows.Forms.PictureBox()
        Me.UcCoolTemperatureAtCompressorInlet = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.LabelTemperatureCompressorInlet = New System.Windows.Forms.Label()
        Me.tbBaseTemperatureCompressorInlet = New System.Windows.Forms.TextBox()
        Me.PanelHeatIngress = New System.Windows.Forms.Panel()
        Me.cmdHelpHeatIngress = New System.Windows.Forms.PictureBox()
        Me.UcCoolHeatIngress = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.LabelHeatIngress = New System.Windows.Forms.Label()
        Me.tbBaseHeatIngress = New System.Windows.Forms.TextBox()
        Me.PanelSaturatedEvaporatorTemp = New System.Windows.Forms.Panel()
        Me.cmdHelpSaturatedEvaporatorTemperature = New System.Windows.Forms.PictureBox()
        Me.UcCoolSaturatedEvaporatorTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.LabelSaturatedEvaporatorTemp = New System.Windows.Forms.Label()
        Me.txtBaseSaturatedEvaporatorTemp = New System.Windows.Forms.TextBox()
        Me.PanelEvaporatorPressure = New System.Windows.Forms.Panel()
        Me.cmdHelpEvaporatorPressure = New System.Windows.Forms.PictureBox()
        Me.UcCoolEvaporatorPressure = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.LabelEvaporatorPressure = New System.Windows.Forms.Label()
        Me.tbBaseEvaporatorPressure = New System.Windows.Forms.TextBox()
        Me.UcCollapsiblePanelDischarge = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.PanelDischargePressure = New System.Windows.Forms.Panel()
        Me.cmdHelpCompressorDischargePressure = New System.Windows.Forms.PictureBox()
        Me.UcCoolDischargePressure = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.LabelDischargePressure = New System.Windows.Forms.Label()
        Me.tbBaseDischargePressure = New System.Windows.Forms.TextBox()
        Me.PanelCondenserPressure = New System.Windows.Forms.Panel()
        Me.cmdHelpCondenserPressure = New System.Windows.Forms.PictureBox()
        Me.UcCoolCondenserPressure = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.LabelCondenserPressure = New System.Windows.Forms.Label()
        Me.tbBaseCondenserPressure = New System.Windows.Forms.TextBox()
        Me.PanelPressureDropInDischargeLine = New System.Windows.Forms.Panel()
        Me.cmdHelpPressureDropInDischargeLine = New System.Windows.Forms.PictureBox()
        Me.UcCoolPressureDropInDischargeLine = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.LabelPressureDropInDischargeLine = New System.Windows.Forms.Label()
        Me.tbBasePressureDropInDischargeLine = New System.Windows.Forms.TextBox()
        Me.PanelCondensingTemperature = New System.Windows.Forms.Panel()
        Me.cmdHelpCondensingTemperature = New System.Windows.Forms.PictureBox()
        Me.UcCoolCondensingTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.LabelCondensingTemperature = New System.Windows.Forms.Label()
        Me.txtBaseCondensingTemperature = New System.Windows.Forms.TextBox()
        Me.PanelOilReturnTemp = New System.Windows.Forms.Panel()
        Me.cmdHelpOilReturnTemperature = New System.Windows.Forms.PictureBox()
        Me.UcCoolOilReturnTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.LabelOilReturnTemp = New System.Windows.Forms.Label()
        Me.tbBaseOilReturnTemp = New System.Windows.Forms.TextBox()
        Me.PanelDischargeTemperature = New System.Windows.Forms.Panel()
        Me.cmdHelpCompressorDischargeTemperature = New System.Windows.Forms.PictureBox()
        Me.UcCoolDischargeTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.LabelDischargeTemperature = New System.Windows.Forms.Label()
        Me.tbBaseDischargeTemperature = New System.Windows.Forms.TextBox()
        Me.PanelCondenserSubcooling = New System.Windows.Forms.Panel()
        Me.cmdHelpCondenserSubcooling = New System.Windows.Forms.PictureBox()
        Me.UcCoolCondenserSubcooling = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.LabelCondenserSubcooling = New System.Windows.Forms.Label()
        Me.tbBaseCondenserSubcooling = New System.Windows.Forms.TextBox()
        Me.UcCollapsiblePanelGeneralDescription = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.PanelCompressorCapacity = New System.Windows.Forms.Panel()
        Me.cmdHelpCompressorCapacity = New System.Windows.Forms.PictureBox()
        Me.UcCoolCompressorCapacity = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.LabelCompressorCapacity = New System.Windows.Forms.Label()
        Me.tbBaseCompressorCapacity = New System.Windows.Forms.TextBox()
        Me.PanelMotorEfficiency = New System.Windows.Forms.Panel()
        Me.UcCoolCombobox4 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.tbBaseMotorEfficiency = New System.Windows.Forms.TextBox()
        Me.cmdHelpMotorEfficiency = New System.Windows.Forms.PictureBox()
        Me.LabelMotorEfficiency = New System.Windows.Forms.Label()
        Me.PanelMotorSize = New System.Windows.Forms.Panel()
        Me.cmdHelpMotorSize = New System.Windows.Forms.PictureBox()
        Me.UcCoolMotorSize = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.LabelMotorSize = New System.Windows.Forms.Label()
        Me.tbBaseMotorSize = New System.Windows.Forms.TextBox()
        Me.PanelRefrigerationLoadReduction = New System.Windows.Forms.Panel()
        Me.PictureBox12 = New System.Windows.Forms.PictureBox()
        Me.UcCoolRefrigerationLoadReduction = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.LabelRefrigerationLoadReduction = New System.Windows.Forms.Label()
        Me.tbProposedRefrigerationLoadReduction = New System.Windows.Forms.TextBox()
        Me.PanelCalculationMethod = New System.Windows.Forms.Panel()
        Me.cboBaseCalculationMethod = New System.Windows.Forms.ComboBox()
        Me.cmdHelpCaclulationMethodBasedOn = New System.Windows.Forms.PictureBox()
        Me.LabelCalculationMethod = New System.Windows.Forms.Label()
        Me.PanelOilCoolingType = New System.Windows.Forms.Panel()
        Me.cboBaseOilCoolingType = New System.Windows.Forms.ComboBox()
        Me.cmdHelpOilCoolingType = New System.Windows.Forms.PictureBox()
        Me.LabelOilCoolingType = New System.Windows.Forms.Label()
        Me.PanelRefrigerant = New System.Windows.Forms.Panel()
        Me.cboBaseRefrigerant = New System.Windows.Forms.ComboBox()
        Me.cmdHelpRefrigerantUsed = New System.Windows.Forms.PictureBox()
        Me.LabelRefrigerant = New System.Windows.Forms.Label()
        Me.PanelCompressorType = New System.Windows.Forms.Panel()
        Me.cboBaseCompressorType = New System.Windows.Forms.ComboBox()
        Me.cmdHelpCompressorType = New System.Windows.Forms.PictureBox()
        Me.LabelCompressorType = New System.Windows.Forms.Label()
        Me.PanelProposedBasedOnBaseCase = New System.Windows.Forms.Panel()
        Me.cbProposedBasedOnBaseCase = New System.Windows.Forms.CheckBox()
        Me.cmdHelpProposedBaseOnBaseCase = New System.Windows.Forms.PictureBox()
        Me.LabelProposedBasedOnBaseCase = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.rbShowProposed = New System.Windows.Forms.RadioButton()
        Me.rbShowBase = New System.Windows.Forms.RadioButton()
        Me.MenuStrip1.SuspendLayout()
        Me.UcCollapsiblePanelCondition.SuspendLayout()
        Me.PanelAverageLoad.SuspendLayout()
        CType(Me.cmdHelpAverageLoad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelIsentropicEfficiency.SuspendLayout()
        CType(Me.cmdHelpIsentropicEfficiencyAtAverageLoad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSpecificConsumption.SuspendLayout()
        CType(Me.cmdHelpSpecificConsumptionAtAverageLoad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelOperatingHours.SuspendLayout()
        CType(Me.cmdHelpOperatingHoursPerPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanelInput.SuspendLayout()
        Me.PanelSuctionPressure.SuspendLayout()
        CType(Me.cmdHelpSuctionPressure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEvaporatorSuperheat.SuspendLayout()
        CType(Me.cmdHelpEvaporatorSuperheat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelPressureDropInSuctionLine.SuspendLayout()
        CType(Me.cmdHelpPressureDropInSuctionLine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelTemperatureCompressorInlet.SuspendLayout()
        CType(Me.cmdHelpTemperatureAtCompressorInlet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelHeatIngress.SuspendLayout()
        CType(Me.cmdHelpHeatIngress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSaturatedEvaporatorTemp.SuspendLayout()
        CType(Me.cmdHelpSaturatedEvaporatorTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEvaporatorPressure.SuspendLayout()
        CType(Me.cmdHelpEvaporatorPressure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanelDischarge.SuspendLayout()
        Me.PanelDischargePressure.SuspendLayout()
        CType(Me.cmdHelpCompressorDischargePressure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCondenserPressure.SuspendLayout()
        CType(Me.cmdHelpCondenserPressure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelPressureDropInDischargeLine.SuspendLayout()
        CType(Me.cmdHelpPressureDropInDischargeLine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCondensingTemperature.SuspendLayout()
        CType(Me.cmdHelpCondensingTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelOilReturnTemp.SuspendLayout()
        CType(Me.cmdHelpOilReturnTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDischargeTemperature.SuspendLayout()
        CType(Me.cmdHelpCompressorDischargeTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCondenserSubcooling.SuspendLayout()
        CType(Me.cmdHelpCondenserSubcooling, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanelGeneralDescription.SuspendLayout()
        Me.PanelCompressorCapacity.SuspendLayout()
        CType(Me.cmdHelpCompressorCapacity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMotorEfficiency.SuspendLayout()
        CType(Me.cmdHelpMotorEfficiency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMotorSize.SuspendLayout()
        CType(Me.cmdHelpMotorSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelRefrigerationLoadReduction.SuspendLayout()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCalculationMethod.SuspendLayout()
        CType(Me.cmdHelpCaclulationMethodBasedOn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelOilCoolingType.SuspendLayout()
        CType(Me.cmdHelpOilCoolingType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelRefrigerant.SuspendLayout()
        CType(Me.cmdHelpRefrigerantUsed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCompressorType.SuspendLayout()
        CType(Me.cmdHelpCompressorType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelProposedBasedOnBaseCase.SuspendLayout()
        CType(Me.cmdHelpProposedBaseOnBaseCase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1184, 24)
        Me.MenuStrip1.TabIndex = 861
        Me.MenuStrip1.Text = "MenuStrip1"
        Me.MenuStrip1.Visible = False
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.BackgroundImage = My.Resources.ImagesEquipment.refrigeration1_2
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(127, 20)
        Me.ToolStripMenuItem1.Text = "ToolStripMenuItem1"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.BackgroundImage = My.Resources.ImagesEquipment.refrigeration2_2
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(127, 20)
        Me.ToolStripMenuItem2.Text = "ToolStripMenuItem2"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.BackgroundImage = My.Resources.ImagesEquipment.refrigeration3_2
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(127, 20)
        Me.ToolStripMenuItem3.Text = "ToolStripMenuItem3"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.BackgroundImage = My.Resources.ImagesEquipment.refrigeration4_2
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(127, 20)
        Me.ToolStripMenuItem4.Text = "ToolStripMenuItem4"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(342, 296)
        Me.Label1.Name = "Label1"
        Me.Label1.ReadOnly = True
        Me.Label1.Size = New System.Drawing.Size(76, 20)
        Me.Label1.TabIndex = 863
        Me.Label1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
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
        Me.UcEquipmentBar1.Size = New System.Drawing.Size(1184, 31)
        Me.UcEquipmentBar1.TabIndex = 860
        '
        'UcCollapsiblePanelCondition
        '
        Me.UcCollapsiblePanelCondition.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelCondition.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelCondition.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanelCondition.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanelCondition.CalculateDPIOffSet = False
        Me.UcCollapsiblePanelCondition.CanCopyImage = True
        Me.UcCollapsiblePanelCondition.Controls.Add(Me.PanelAverageLoad)
        Me.UcCollapsiblePanelCondition.Controls.Add(Me.PanelIsentropicEfficiency)
        Me.UcCollapsiblePanelCondition.Controls.Add(Me.PanelSpecificConsumption)
        Me.UcCollapsiblePanelCondition.Controls.Add(Me.PanelOperatingHours)
        Me.UcCollapsiblePanelCondition.Curvature = 10
        Me.UcCollapsiblePanelCondition.CurveMode = CustomPanelControl.CornerCurveMode.TopLeft_TopRight
        Me.UcCollapsiblePanelCondition.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanelCondition.GradientMode = CustomPanelControl.LinearGradientMode.ForwardDiagonal
        Me.UcCollapsiblePanelCondition.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanelCondition.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelCondition.HeaderCol1 = ""
        Me.UcCollapsiblePanelCondition.HeaderCol2 = ""
        Me.UcCollapsiblePanelCondition.HeaderCol3 = ""
        Me.UcCollapsiblePanelCondition.HeaderCol4 = ""
        Me.UcCollapsiblePanelCondition.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanelCondition.HeaderHeight = 20
        Me.UcCollapsiblePanelCondition.HeaderIcon = Nothing
        Me.UcCollapsiblePanelCondition.HeaderTitle = "Condition fonctionnement"
        Me.UcCollapsiblePanelCondition.IsCollapisble = False
        Me.UcCollapsiblePanelCondition.IsExpanded = True
        Me.UcCollapsiblePanelCondition.Location = New System.Drawing.Point(708, 509)
        Me.UcCollapsiblePanelCondition.MarginCol1 = 343
        Me.UcCollapsiblePanelCondition.MarginCol2 = 472
        Me.UcCollapsiblePanelCondition.MarginCol3 = 621
        Me.UcCollapsiblePanelCondition.MarginCol4 = 700
        Me.UcCollapsiblePanelCondition.MarginTitle = 24
        Me.UcCollapsiblePanelCondition.Name = "UcCollapsiblePanelCondition"
        Me.UcCollapsiblePanelCondition.ShowHelp = False
        Me.UcCollapsiblePanelCondition.ShowMaximize = False
        Me.UcCollapsiblePanelCondition.Size = New System.Drawing.Size(464, 114)
        Me.UcCollapsiblePanelCondition.TabIndex = 859
        '
        'PanelAverageLoad
        '
        Me.PanelAverageLoad.Controls.Add(Me.UcCoolCombobox7)
        Me.PanelAverageLoad.Controls.Add(Me.tbBaseAverageLoad)
        Me.PanelAverageLoad.Controls.Add(Me.cmdHelpAverageLoad)
        Me.PanelAverageLoad.Controls.Add(Me.LabelAverageLoad)
        Me.PanelAverageLoad.Location = New System.Drawing.Point(0, 22)
        Me.PanelAverageLoad.Name = "PanelAverageLoad"
        Me.PanelAverageLoad.Size = New System.Drawing.Size(464, 20)
        Me.PanelAverageLoad.TabIndex = 828
        '
        'UcCoolCombobox7
        '
        Me.UcCoolCombobox7.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolCombobox7.ConserveDefaultValue = False
        Me.UcCoolCombobox7.DefaultValue = "%"
        Me.UcCoolCombobox7.IgnoreComboBox = False
        Me.UcCoolCombobox7.Location = New System.Drawing.Point(228, 0)
        Me.UcCoolCombobox7.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCombobox7.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolCombobox7.Name = "UcCoolCombobox7"
        Me.UcCoolCombobox7.ReadOnly = True
        Me.UcCoolCombobox7.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolCombobox7.TabIndex = 826
        Me.UcCoolCombobox7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbBaseAverageLoad
        '
        Me.tbBaseAverageLoad.Location = New System.Drawing.Point(294, 0)
        Me.tbBaseAverageLoad.Name = "tbBaseAverageLoad"
        Me.tbBaseAverageLoad.Size = New System.Drawing.Size(146, 20)
        Me.tbBaseAverageLoad.TabIndex = 825
        Me.tbBaseAverageLoad.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdHelpAverageLoad
        '
        Me.cmdHelpAverageLoad.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpAverageLoad.Image = CType(resources.GetObject("cmdHelpAverageLoad.Image"), System.Drawing.Image)
        Me.cmdHelpAverageLoad.Location = New System.Drawing.Point(446, 4)
        Me.cmdHelpAverageLoad.Name = "cmdHelpAverageLoad"
        Me.cmdHelpAverageLoad.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpAverageLoad.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpAverageLoad.TabIndex = 825
        Me.cmdHelpAverageLoad.TabStop = False
        '
        'LabelAverageLoad
        '
        Me.LabelAverageLoad.AutoSize = True
        Me.LabelAverageLoad.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelAverageLoad.Location = New System.Drawing.Point(5, 4)
        Me.LabelAverageLoad.Name = "LabelAverageLoad"
        Me.LabelAverageLoad.Size = New System.Drawing.Size(153, 13)
        Me.LabelAverageLoad.TabIndex = 56
        Me.LabelAverageLoad.Text = "Charge moyenne en opération"
        '
        'PanelIsentropicEfficiency
        '
        Me.PanelIsentropicEfficiency.Controls.Add(Me.UcCoolCombobox1)
        Me.PanelIsentropicEfficiency.Controls.Add(Me.cmdHelpIsentropicEfficiencyAtAverageLoad)
        Me.PanelIsentropicEfficiency.Controls.Add(Me.LabelIsentropicEfficiency)
        Me.PanelIsentropicEfficiency.Controls.Add(Me.cmdBaseCalculAuto)
        Me.PanelIsentropicEfficiency.Controls.Add(Me.tbBaseIsentropicEfficiency)
        Me.PanelIsentropicEfficiency.Location = New System.Drawing.Point(0, 45)
        Me.PanelIsentropicEfficiency.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelIsentropicEfficiency.Name = "PanelIsentropicEfficiency"
        Me.PanelIsentropicEfficiency.Size = New System.Drawing.Size(464, 20)
        Me.PanelIsentropicEfficiency.TabIndex = 826
        '
        'UcCoolCombobox1
        '
        Me.UcCoolCombobox1.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolCombobox1.ConserveDefaultValue = False
        Me.UcCoolCombobox1.DefaultValue = "%"
        Me.UcCoolCombobox1.IgnoreComboBox = False
        Me.UcCoolCombobox1.Location = New System.Drawing.Point(228, 0)
        Me.UcCoolCombobox1.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCombobox1.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolCombobox1.Name = "UcCoolCombobox1"
        Me.UcCoolCombobox1.ReadOnly = True
        Me.UcCoolCombobox1.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolCombobox1.TabIndex = 827
        Me.UcCoolCombobox1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdHelpIsentropicEfficiencyAtAverageLoad
        '
        Me.cmdHelpIsentropicEfficiencyAtAverageLoad.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpIsentropicEfficiencyAtAverageLoad.Image = CType(resources.GetObject("cmdHelpIsentropicEfficiencyAtAverageLoad.Image"), System.Drawing.Image)
        Me.cmdHelpIsentropicEfficiencyAtAverageLoad.Location = New System.Drawing.Point(446, 4)
        Me.cmdHelpIsentropicEfficiencyAtAverageLoad.Name = "cmdHelpIsentropicEfficiencyAtAverageLoad"
        Me.cmdHelpIsentropicEfficiencyAtAverageLoad.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpIsentropicEfficiencyAtAverageLoad.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpIsentropicEfficiencyAtAverageLoad.TabIndex = 823
        Me.cmdHelpIsentropicEfficiencyAtAverageLoad.TabStop = False
        '
        'LabelIsentropicEfficiency
        '
        Me.LabelIsentropicEfficiency.AutoSize = True
        Me.LabelIsentropicEfficiency.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelIsentropicEfficiency.Location = New System.Drawing.Point(5, 3)
        Me.LabelIsentropicEfficiency.Name = "LabelIsentropicEfficiency"
        Me.LabelIsentropicEfficiency.Size = New System.Drawing.Size(113, 13)
        Me.LabelIsentropicEfficiency.TabIndex = 57
        Me.LabelIsentropicEfficiency.Text = "Efficacité isentropique"
        '
        'cmdBaseCalculAuto
        '
        Me.cmdBaseCalculAuto.Location = New System.Drawing.Point(361, 0)
        Me.cmdBaseCalculAuto.Name = "cmdBaseCalculAuto"
        Me.cmdBaseCalculAuto.Size = New System.Drawing.Size(80, 21)
        Me.cmdBaseCalculAuto.TabIndex = 853
        Me.cmdBaseCalculAuto.Text = "GradientButton1"
        '
        'tbBaseIsentropicEfficiency
        '
        Me.tbBaseIsentropicEfficiency.Location = New System.Drawing.Point(294, 0)
        Me.tbBaseIsentropicEfficiency.Name = "tbBaseIsentropicEfficiency"
        Me.tbBaseIsentropicEfficiency.Size = New System.Drawing.Size(61, 20)
        Me.tbBaseIsentropicEfficiency.TabIndex = 1
        Me.tbBaseIsentropicEfficiency.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelSpecificConsumption
        '
        Me.PanelSpecificConsumption.Controls.Add(Me.cmdHelpSpecificConsumptionAtAverageLoad)
        Me.PanelSpecificConsumption.Controls.Add(Me.UcCoolSpecificConsumption)
        Me.PanelSpecificConsumption.Controls.Add(Me.LabelSpecificConsumption)
        Me.PanelSpecificConsumption.Controls.Add(Me.tbBaseSpecificConsumption)
        Me.PanelSpecificConsumption.Location = New System.Drawing.Point(0, 68)
        Me.PanelSpecificConsumption.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelSpecificConsumption.Name = "PanelSpecificConsumption"
        Me.PanelSpecificConsumption.Size = New System.Drawing.Size(464, 20)
        Me.PanelSpecificConsumption.TabIndex = 826
        '
        'cmdHelpSpecificConsumptionAtAverageLoad
        '
        Me.cmdHelpSpecificConsumptionAtAverageLoad.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpSpecificConsumptionAtAverageLoad.Image = CType(resources.GetObject("cmdHelpSpecificConsumptionAtAverageLoad.Image"), System.Drawing.Image)
        Me.cmdHelpSpecificConsumptionAtAverageLoad.Location = New System.Drawing.Point(446, 4)
        Me.cmdHelpSpecificConsumptionAtAverageLoad.Name = "cmdHelpSpecificConsumptionAtAverageLoad"
        Me.cmdHelpSpecificConsumptionAtAverageLoad.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpSpecificConsumptionAtAverageLoad.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpSpecificConsumptionAtAverageLoad.TabIndex = 823
        Me.cmdHelpSpecificConsumptionAtAverageLoad.TabStop = False
        '
        'UcCoolSpecificConsumption
        '
        Me.UcCoolSpecificConsumption.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolSpecificConsumption.ConserveDefaultValue = False
        Me.UcCoolSpecificConsumption.DefaultValue = "t/h"
        Me.UcCoolSpecificConsumption.IgnoreComboBox = False
        Me.UcCoolSpecificConsumption.Location = New System.Drawing.Point(228, 0)
        Me.UcCoolSpecificConsumption.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolSpecificConsumption.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolSpecificConsumption.Name = "UcCoolSpecificConsumption"
        Me.UcCoolSpecificConsumption.ReadOnly = False
        Me.UcCoolSpecificConsumption.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolSpecificConsumption.TabIndex = 0
        Me.UcCoolSpecificConsumption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelSpecificConsumption
        '
        Me.LabelSpecificConsumption.AutoSize = True
        Me.LabelSpecificConsumption.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelSpecificConsumption.Location = New System.Drawing.Point(5, 3)
        Me.LabelSpecificConsumption.Name = "LabelSpecificConsumption"
        Me.LabelSpecificConsumption.Size = New System.Drawing.Size(128, 13)
        Me.LabelSpecificConsumption.TabIndex = 57
        Me.LabelSpecificConsumption.Text = "Consommation spécifique"
        '
        'tbBaseSpecificConsumption
        '
        Me.tbBaseSpecificConsumption.Location = New System.Drawing.Point(294, 0)
        Me.tbBaseSpecificConsumption.Name = "tbBaseSpecificConsumption"
        Me.tbBaseSpecificConsumption.Size = New System.Drawing.Size(146, 20)
        Me.tbBaseSpecificConsumption.TabIndex = 1
        Me.tbBaseSpecificConsumption.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelOperatingHours
        '
        Me.PanelOperatingHours.Controls.Add(Me.ucCoolOperatingHoursUnit)
        Me.PanelOperatingHours.Controls.Add(Me.cmdHelpOperatingHoursPerPeriod)
        Me.PanelOperatingHours.Controls.Add(Me.LabelOperatingHours)
        Me.PanelOperatingHours.Controls.Add(Me.tbBaseOperatingHours)
        Me.PanelOperatingHours.Location = New System.Drawing.Point(0, 91)
        Me.PanelOperatingHours.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelOperatingHours.Name = "PanelOperatingHours"
        Me.PanelOperatingHours.Size = New System.Drawing.Size(464, 20)
        Me.PanelOperatingHours.TabIndex = 826
        '
        'ucCoolOperatingHoursUnit
        '
        Me.ucCoolOperatingHoursUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.ucCoolOperatingHoursUnit.ConserveDefaultValue = False
        Me.ucCoolOperatingHoursUnit.DefaultValue = "h/yr"
        Me.ucCoolOperatingHoursUnit.IgnoreComboBox = False
        Me.ucCoolOperatingHoursUnit.Location = New System.Drawing.Point(228, 0)
        Me.ucCoolOperatingHoursUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolOperatingHoursUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolOperatingHoursUnit.Name = "ucCoolOperatingHoursUnit"
        Me.ucCoolOperatingHoursUnit.ReadOnly = True
        Me.ucCoolOperatingHoursUnit.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolOperatingHoursUnit.TabIndex = 853
        Me.ucCoolOperatingHoursUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdHelpOperatingHoursPerPeriod
        '
        Me.cmdHelpOperatingHoursPerPeriod.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpOperatingHoursPerPeriod.Image = CType(resources.GetObject("cmdHelpOperatingHoursPerPeriod.Image"), System.Drawing.Image)
        Me.cmdHelpOperatingHoursPerPeriod.Location = New System.Drawing.Point(446, 4)
        Me.cmdHelpOperatingHoursPerPeriod.Name = "cmdHelpOperatingHoursPerPeriod"
        Me.cmdHelpOperatingHoursPerPeriod.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpOperatingHoursPerPeriod.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpOperatingHoursPerPeriod.TabIndex = 823
        Me.cmdHelpOperatingHoursPerPeriod.TabStop = False
        '
        'LabelOperatingHours
        '
        Me.LabelOperatingHours.AutoSize = True
        Me.LabelOperatingHours.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelOperatingHours.Location = New System.Drawing.Point(5, 3)
        Me.LabelOperatingHours.Name = "LabelOperatingHours"
        Me.LabelOperatingHours.Size = New System.Drawing.Size(134, 13)
        Me.LabelOperatingHours.TabIndex = 57
        Me.LabelOperatingHours.Text = "Heures de fonctionnement"
        '
        'tbBaseOperatingHours
        '
        Me.tbBaseOperatingHours.Location = New System.Drawing.Point(294, 0)
        Me.tbBaseOperatingHours.Name = "tbBaseOperatingHours"
        Me.tbBaseOperatingHours.Size = New System.Drawing.Size(146, 20)
        Me.tbBaseOperatingHours.TabIndex = 1
        Me.tbBaseOperatingHours.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UcCollapsiblePanelInput
        '
        Me.UcCollapsiblePanelInput.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelInput.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelInput.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanelInput.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanelInput.CalculateDPIOffSet = False
        Me.UcCollapsiblePanelInput.CanCopyImage = True
        Me.UcCollapsiblePanelInput.Controls.Add(Me.PanelSuctionPressure)
        Me.UcCollapsiblePanelInput.Controls.Add(Me.PanelEvaporatorSuperheat)
        Me.UcCollapsiblePanelInput.Controls.Add(Me.PanelPressureDropInSuctionLine)
        Me.UcCollapsiblePanelInput.Controls.Add(Me.PanelTemperatureCompressorInlet)
        Me.UcCollapsiblePanelInput.Controls.Add(Me.PanelHeatIngress)
        Me.UcCollapsiblePanelInput.Controls.Add(Me.PanelSaturatedEvaporatorTemp)
        Me.UcCollapsiblePanelInput.Controls.Add(Me.PanelEvaporatorPressure)
        Me.UcCollapsiblePanelInput.Curvature = 10
        Me.UcCollapsiblePanelInput.CurveMode = CustomPanelControl.CornerCurveMode.TopLeft_TopRight
        Me.UcCollapsiblePanelInput.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanelInput.GradientMode = CustomPanelControl.LinearGradientMode.ForwardDiagonal
        Me.UcCollapsiblePanelInput.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanelInput.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelInput.HeaderCol1 = ""
        Me.UcCollapsiblePanelInput.HeaderCol2 = ""
        Me.UcCollapsiblePanelInput.HeaderCol3 = ""
        Me.UcCollapsiblePanelInput.HeaderCol4 = ""
        Me.UcCollapsiblePanelInput.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanelInput.HeaderHeight = 20
        Me.UcCollapsiblePanelInput.HeaderIcon = Nothing
        Me.UcCollapsiblePanelInput.HeaderTitle = "Condition aspiration"
        Me.UcCollapsiblePanelInput.IsCollapisble = False
        Me.UcCollapsiblePanelInput.IsExpanded = True
        Me.UcCollapsiblePanelInput.Location = New System.Drawing.Point(12, 440)
        Me.UcCollapsiblePanelInput.MarginCol1 = 343
        Me.UcCollapsiblePanelInput.MarginCol2 = 472
        Me.UcCollapsiblePanelInput.MarginCol3 = 621
        Me.UcCollapsiblePanelInput.MarginCol4 = 700
        Me.UcCollapsiblePanelInput.MarginTitle = 24
        Me.UcCollapsiblePanelInput.Name = "UcCollapsiblePanelInput"
        Me.UcCollapsiblePanelInput.ShowHelp = False
        Me.UcCollapsiblePanelInput.ShowMaximize = False
        Me.UcCollapsiblePanelInput.Size = New System.Drawing.Size(407, 183)
        Me.UcCollapsiblePanelInput.TabIndex = 858
        '
        'PanelSuctionPressure
        '
        Me.PanelSuctionPressure.Controls.Add(Me.cmdHelpSuctionPressure)
        Me.PanelSuctionPressure.Controls.Add(Me.UcCoolSuctionPressure)
        Me.PanelSuctionPressure.Controls.Add(Me.LabelSuctionPressure)
        Me.PanelSuctionPressure.Controls.Add(Me.tbBaseSuctionPressure)
        Me.PanelSuctionPressure.Location = New System.Drawing.Point(0, 22)
        Me.PanelSuctionPressure.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelSuctionPressure.Name = "PanelSuctionPressure"
        Me.PanelSuctionPressure.Size = New System.Drawing.Size(407, 20)
        Me.PanelSuctionPressure.TabIndex = 826
        '
        'cmdHelpSuctionPressure
        '
        Me.cmdHelpSuctionPressure.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpSuctionPressure.Image = CType(resources.GetObject("cmdHelpSuctionPressure.Image"), System.Drawing.Image)
        Me.cmdHelpSuctionPressure.Location = New System.Drawing.Point(389, 5)
        Me.cmdHelpSuctionPressure.Name = "cmdHelpSuctionPressure"
        Me.cmdHelpSuctionPressure.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpSuctionPressure.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpSuctionPressure.TabIndex = 823
        Me.cmdHelpSuctionPressure.TabStop = False
        '
        'UcCoolSuctionPressure
        '
        Me.UcCoolSuctionPressure.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolSuctionPressure.ConserveDefaultValue = False
        Me.UcCoolSuctionPressure.DefaultValue = "t/h"
        Me.UcCoolSuctionPressure.IgnoreComboBox = False
        Me.UcCoolSuctionPressure.Location = New System.Drawing.Point(226, 0)
        Me.UcCoolSuctionPressure.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolSuctionPressure.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolSuctionPressure.Name = "UcCoolSuctionPressure"
        Me.UcCoolSuctionPressure.ReadOnly = False
        Me.UcCoolSuctionPressure.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolSuctionPressure.TabIndex = 0
        Me.UcCoolSuctionPressure.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelSuctionPressure
        '
        Me.LabelSuctionPressure.AutoSize = True
        Me.LabelSuctionPressure.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelSuctionPressure.Location = New System.Drawing.Point(2, 3)
        Me.LabelSuctionPressure.Name = "LabelSuctionPressure"
        Me.LabelSuctionPressure.Size = New System.Drawing.Size(110, 13)
        Me.LabelSuctionPressure.TabIndex = 57
        Me.LabelSuctionPressure.Text = "Pression à l'aspiration"
        '
        'tbBaseSuctionPressure
        '
        Me.tbBaseSuctionPressure.Location = New System.Drawing.Point(294, 0)
        Me.tbBaseSuctionPressure.Name = "tbBaseSuctionPressure"
        Me.tbBaseSuctionPressure.Size = New System.Drawing.Size(90, 20)
        Me.tbBaseSuctionPressure.TabIndex = 1
        Me.tbBaseSuctionPressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelEvaporatorSuperheat
        '
        Me.PanelEvaporatorSuperheat.Controls.Add(Me.cmdHelpEvaporatorSuperheat)
        Me.PanelEvaporatorSuperheat.Controls.Add(Me.UcCoolEvaporatorSuperheat)
        Me.PanelEvaporatorSuperheat.Controls.Add(Me.LabelEvaporatorSuperheat)
        Me.PanelEvaporatorSuperheat.Controls.Add(Me.tbBaseEvaporatorSuperheat)
        Me.PanelEvaporatorSuperheat.Location = New System.Drawing.Point(0, 45)
        Me.PanelEvaporatorSuperheat.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelEvaporatorSuperheat.Name = "PanelEvaporatorSuperheat"
        Me.PanelEvaporatorSuperheat.Size = New System.Drawing.Size(407, 20)
        Me.PanelEvaporatorSuperheat.TabIndex = 826
        '
        'cmdHelpEvaporatorSuperheat
        '
        Me.cmdHelpEvaporatorSuperheat.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpEvaporatorSuperheat.Image = CType(resources.GetObject("cmdHelpEvaporatorSuperheat.Image"), System.Drawing.Image)
        Me.cmdHelpEvaporatorSuperheat.Location = New System.Drawing.Point(389, 5)
        Me.cmdHelpEvaporatorSuperheat.Name = "cmdHelpEvaporatorSuperheat"
        Me.cmdHelpEvaporatorSuperheat.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpEvaporatorSuperheat.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpEvaporatorSuperheat.TabIndex = 823
        Me.cmdHelpEvaporatorSuperheat.TabStop = False
        '
        'UcCoolEvaporatorSuperheat
        '
        Me.UcCoolEvaporatorSuperheat.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolEvaporatorSuperheat.ConserveDefaultValue = False
        Me.UcCoolEvaporatorSuperheat.DefaultValue = "t/h"
        Me.UcCoolEvaporatorSuperheat.IgnoreComboBox = False
        Me.UcCoolEvaporatorSuperheat.Location = New System.Drawing.Point(226, 0)
        Me.UcCoolEvaporatorSuperheat.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolEvaporatorSuperheat.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolEvaporatorSuperheat.Name = "UcCoolEvaporatorSuperheat"
        Me.UcCoolEvaporatorSuperheat.ReadOnly = False
        Me.UcCoolEvaporatorSuperheat.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolEvaporatorSuperheat.TabIndex = 0
        Me.UcCoolEvaporatorSuperheat.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelEvaporatorSuperheat
        '
        Me.LabelEvaporatorSuperheat.AutoSize = True
        Me.LabelEvaporatorSuperheat.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelEvaporatorSuperheat.Location = New System.Drawing.Point(2, 3)
        Me.LabelEvaporatorSuperheat.Name = "LabelEvaporatorSuperheat"
        Me.LabelEvaporatorSuperheat.Size = New System.Drawing.Size(135, 13)
        Me.LabelEvaporatorSuperheat.TabIndex = 57
        Me.LabelEvaporatorSuperheat.Text = "surchauffe à l'évaporateur"
        '
        'tbBaseEvaporatorSuperheat
        '
        Me.tbBaseEvaporatorSuperheat.Location = New System.Drawing.Point(294, 0)
        Me.tbBaseEvaporatorSuperheat.Name = "tbBaseEvaporatorSuperheat"
        Me.tbBaseEvaporatorSuperheat.Size = New System.Drawing.Size(90, 20)
        Me.tbBaseEvaporatorSuperheat.TabIndex = 1
        Me.tbBaseEvaporatorSuperheat.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelPressureDropInSuctionLine
        '
        Me.PanelPressureDropInSuctionLine.Controls.Add(Me.cmdHelpPressureDropInSuctionLine)
        Me.PanelPressureDropInSuctionLine.Controls.Add(Me.UcCoolPressureDropInSuctionLine)
        Me.PanelPressureDropInSuctionLine.Controls.Add(Me.LabelPressureDropInSuctionLine)
        Me.PanelPressureDropInSuctionLine.Controls.Add(Me.tbBasePressureDropInSuctionLine)
        Me.PanelPressureDropInSuctionLine.Location = New System.Drawing.Point(0, 68)
        Me.PanelPressureDropInSuctionLine.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelPressureDropInSuctionLine.Name = "PanelPressureDropInSuctionLine"
        Me.PanelPressureDropInSuctionLine.Size = New System.Drawing.Size(407, 20)
        Me.PanelPressureDropInSuctionLine.TabIndex = 826
        '
        'cmdHelpPressureDropInSuctionLine
        '
        Me.cmdHelpPressureDropInSuctionLine.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpPressureDropInSuctionLine.Image = CType(resources.GetObject("cmdHelpPressureDropInSuctionLine.Image"), System.Drawing.Image)
        Me.cmdHelpPressureDropInSuctionLine.Location = New System.Drawing.Point(389, 5)
        Me.cmdHelpPressureDropInSuctionLine.Name = "cmdHelpPressureDropInSuctionLine"
        Me.cmdHelpPressureDropInSuctionLine.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpPressureDropInSuctionLine.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpPressureDropInSuctionLine.TabIndex = 823
        Me.cmdHelpPressureDropInSuctionLine.TabStop = False
        '
        'UcCoolPressureDropInSuctionLine
        '
        Me.UcCoolPressureDropInSuctionLine.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolPressureDropInSuctionLine.ConserveDefaultValue = False
        Me.UcCoolPressureDropInSuctionLine.DefaultValue = "t/h"
        Me.UcCoolPressureDropInSuctionLine.IgnoreComboBox = False
        Me.UcCoolPressureDropInSuctionLine.Location = New System.Drawing.Point(226, 0)
        Me.UcCoolPressureDropInSuctionLine.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolPressureDropInSuctionLine.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolPressureDropInSuctionLine.Name = "UcCoolPressureDropInSuctionLine"
        Me.UcCoolPressureDropInSuctionLine.ReadOnly = False
        Me.UcCoolPressureDropInSuctionLine.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolPressureDropInSuctionLine.TabIndex = 0
        Me.UcCoolPressureDropInSuctionLine.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelPressureDropInSuctionLine
        '
        Me.LabelPressureDropInSuctionLine.AutoSize = True
        Me.LabelPressureDropInSuctionLine.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelPressureDropInSuctionLine.Location = New System.Drawing.Point(2, 3)
        Me.LabelPressureDropInSuctionLine.Name = "LabelPressureDropInSuctionLine"
        Me.LabelPressureDropInSuctionLine.Size = New System.Drawing.Size(211, 13)
        Me.LabelPressureDropInSuctionLine.TabIndex = 57
        Me.LabelPressureDropInSuctionLine.Text = "Perte de pression dans la ligne d'aspiration"
        '
        'tbBasePressureDropInSuctionLine
        '
        Me.tbBasePressureDropInSuctionLine.Location = New System.Drawing.Point(294, 0)
        Me.tbBasePressureDropInSuctionLine.Name = "tbBasePressureDropInSuctionLine"
        Me.tbBasePressureDropInSuctionLine.Size = New System.Drawing.Size(90, 20)
        Me.tbBasePressureDropInSuctionLine.TabIndex = 1
        Me.tbBasePressureDropInSuctionLine.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelTemperatureCompressorInlet
        '
        Me.PanelTemperatureCompressorInlet.Controls.Add(Me.cmdHelpTemperatureAtCompressorInlet)
        Me.PanelTemperatureCompressorInlet.Controls.Add(Me.UcCoolTemperatureAtCompressorInlet)
        Me.PanelTemperatureCompressorInlet.Controls.Add(Me.LabelTemperatureCompressorInlet)
        Me.PanelTemperatureCompressorInlet.Controls.Add(Me.tbBaseTemperatureCompressorInlet)
        Me.PanelTemperatureCompressorInlet.Location = New System.Drawing.Point(0, 160)
        Me.PanelTemperatureCompressorInlet.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelTemperatureCompressorInlet.Name = "PanelTemperatureCompressorInlet"
        Me.PanelTemperatureCompressorInlet.Size = New System.Drawing.Size(407, 20)
        Me.PanelTemperatureCompressorInlet.TabIndex = 826
        '
        'cmdHelpTemperatureAtCompressorInlet
        '
        Me.cmdHelpTemperatureAtCompressorInlet.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpTemperatureAtCompressorInlet.Image = CType(resources.GetObject("cmdHelpTemperatureAtCompressorInlet.Image"), System.Drawing.Image)
        Me.cmdHelpTemperatureAtCompressorInlet.Location = New System.Drawing.Point(389, 5)
        Me.cmdHelpTemperatureAtCompressorInlet.Name = "cmdHelpTemperatureAtCompressorInlet"
        Me.cmdHelpTemperatureAtCompressorInlet.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpTemperatureAtCompressorInlet.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpTemperatureAtCompressorInlet.TabIndex = 823
        Me.cmdHelpTemperatureAtCompressorInlet.TabStop = False
        '
        'UcCoolTemperatureAtCompressorInlet
        '
        Me.UcCoolTemperatureAtCompressorInlet.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolTemperatureAtCompressorInlet.ConserveDefaultValue = False
        Me.UcCoolTemperatureAtCompressorInlet.DefaultValue = "t/h"
        Me.UcCoolTemperatureAtCompressorInlet.IgnoreComboBox = False
        Me.UcCoolTemperatureAtCompressorInlet.Location = New System.Drawing.Point(226, 0)
        Me.UcCoolTemperatureAtCompressorInlet.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolTemperatureAtCompressorInlet.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolTemperatureAtCompressorInlet.Name = "UcCoolTemperatureAtCompressorInlet"
        Me.UcCoolTemperatureAtCompressorInlet.ReadOnly = False
        Me.UcCoolTemperatureAtCompressorInlet.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolTemperatureAtCompressorInlet.TabIndex = 0
        Me.UcCoolTemperatureAtCompressorInlet.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelTemperatureCompressorInlet
        '
        Me.LabelTemperatureCompressorInlet.AutoSize = True
        Me.LabelTemperatureCompressorInlet.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelTemperatureCompressorInlet.Location = New System.Drawing.Point(2, 3)
        Me.LabelTemperatureCompressorInlet.Name = "LabelTemperatureCompressorInlet"
        Me.LabelTemperatureCompressorInlet.Size = New System.Drawing.Size(190, 13)
        Me.LabelTemperatureCompressorInlet.TabIndex = 57
        Me.LabelTemperatureCompressorInlet.Text = "Température à l'entré du compresseur"
        '
        'tbBaseTemperatureCompressorInlet
        '
        Me.tbBaseTemperatureCompressorInlet.Location = New System.Drawing.Point(294, 0)
        Me.tbBaseTemperatureCompressorInlet.Name = "tbBaseTemperatureCompressorInlet"
        Me.tbBaseTemperatureCompressorInlet.ReadOnly = True
        Me.tbBaseTemperatureCompressorInlet.Size = New System.Drawing.Size(90, 20)
        Me.tbBaseTemperatureCompressorInlet.TabIndex = 1
        Me.tbBaseTemperatureCompressorInlet.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelHeatIngress
        '
        Me.PanelHeatIngress.Controls.Add(Me.cmdHelpHeatIngress)
        Me.PanelHeatIngress.Controls.Add(Me.UcCoolHeatIngress)
        Me.PanelHeatIngress.Controls.Add(Me.LabelHeatIngress)
        Me.PanelHeatIngress.Controls.Add(Me.tbBaseHeatIngress)
        Me.PanelHeatIngress.Location = New System.Drawing.Point(0, 91)
        Me.PanelHeatIngress.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelHeatIngress.Name = "PanelHeatIngress"
        Me.PanelHeatIngress.Size = New System.Drawing.Size(407, 20)
        Me.PanelHeatIngress.TabIndex = 826
        '
        'cmdHelpHeatIngress
        '
        Me.cmdHelpHeatIngress.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpHeatIngress.Image = CType(resources.GetObject("cmdHelpHeatIngress.Image"), System.Drawing.Image)
        Me.cmdHelpHeatIngress.Location = New System.Drawing.Point(389, 5)
        Me.cmdHelpHeatIngress.Name = "cmdHelpHeatIngress"
        Me.cmdHelpHeatIngress.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpHeatIngress.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpHeatIngress.TabIndex = 823
        Me.cmdHelpHeatIngress.TabStop = False
        '
        'UcCoolHeatIngress
        '
        Me.UcCoolHeatIngress.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolHeatIngress.ConserveDefaultValue = False
        Me.UcCoolHeatIngress.DefaultValue = "t/h"
        Me.UcCoolHeatIngress.IgnoreComboBox = False
        Me.UcCoolHeatIngress.Location = New System.Drawing.Point(226, 0)
        Me.UcCoolHeatIngress.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolHeatIngress.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolHeatIngress.Name = "UcCoolHeatIngress"
        Me.UcCoolHeatIngress.ReadOnly = False
        Me.UcCoolHeatIngress.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolHeatIngress.TabIndex = 0
        Me.UcCoolHeatIngress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelHeatIngress
        '
        Me.LabelHeatIngress.AutoSize = True
        Me.LabelHeatIngress.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelHeatIngress.Location = New System.Drawing.Point(2, 3)
        Me.LabelHeatIngress.Name = "LabelHeatIngress"
        Me.LabelHeatIngress.Size = New System.Drawing.Size(81, 13)
        Me.LabelHeatIngress.TabIndex = 57
        Me.LabelHeatIngress.Text = "Gain de chaleur"
        '
        'tbBaseHeatIngress
        '
        Me.tbBaseHeatIngress.Location = New System.Drawing.Point(294, 0)
        Me.tbBaseHeatIngress.Name = "tbBaseHeatIngress"
        Me.tbBaseHeatIngress.Size = New System.Drawing.Size(90, 20)
        Me.tbBaseHeatIngress.TabIndex = 1
        Me.tbBaseHeatIngress.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelSaturatedEvaporatorTemp
        '
        Me.PanelSaturatedEvaporatorTemp.Controls.Add(Me.cmdHelpSaturatedEvaporatorTemperature)
        Me.PanelSaturatedEvaporatorTemp.Controls.Add(Me.UcCoolSaturatedEvaporatorTemperature)
        Me.PanelSaturatedEvaporatorTemp.Controls.Add(Me.LabelSaturatedEvaporatorTemp)
        Me.PanelSaturatedEvaporatorTemp.Controls.Add(Me.txtBaseSaturatedEvaporatorTemp)
        Me.PanelSaturatedEvaporatorTemp.Location = New System.Drawing.Point(0, 137)
        Me.PanelSaturatedEvaporatorTemp.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelSaturatedEvaporatorTemp.Name = "PanelSaturatedEvaporatorTemp"
        Me.PanelSaturatedEvaporatorTemp.Size = New System.Drawing.Size(407, 20)
        Me.PanelSaturatedEvaporatorTemp.TabIndex = 826
        '
        'cmdHelpSaturatedEvaporatorTemperature
        '
        Me.cmdHelpSaturatedEvaporatorTemperature.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpSaturatedEvaporatorTemperature.Image = CType(resources.GetObject("cmdHelpSaturatedEvaporatorTemperature.Image"), System.Drawing.Image)
        Me.cmdHelpSaturatedEvaporatorTemperature.Location = New System.Drawing.Point(389, 5)
        Me.cmdHelpSaturatedEvaporatorTemperature.Name = "cmdHelpSaturatedEvaporatorTemperature"
        Me.cmdHelpSaturatedEvaporatorTemperature.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpSaturatedEvaporatorTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpSaturatedEvaporatorTemperature.TabIndex = 823
        Me.cmdHelpSaturatedEvaporatorTemperature.TabStop = False
        '
        'UcCoolSaturatedEvaporatorTemperature
        '
        Me.UcCoolSaturatedEvaporatorTemperature.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolSaturatedEvaporatorTemperature.ConserveDefaultValue = False
        Me.UcCoolSaturatedEvaporatorTemperature.DefaultValue = "t/h"
        Me.UcCoolSaturatedEvaporatorTemperature.IgnoreComboBox = False
        Me.UcCoolSaturatedEvaporatorTemperature.Location = New System.Drawing.Point(226, 0)
        Me.UcCoolSaturatedEvaporatorTemperature.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolSaturatedEvaporatorTemperature.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolSaturatedEvaporatorTemperature.Name = "UcCoolSaturatedEvaporatorTemperature"
        Me.UcCoolSaturatedEvaporatorTemperature.ReadOnly = False
        Me.UcCoolSaturatedEvaporatorTemperature.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolSaturatedEvaporatorTemperature.TabIndex = 0
        Me.UcCoolSaturatedEvaporatorTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelSaturatedEvaporatorTemp
        '
        Me.LabelSaturatedEvaporatorTemp.AutoSize = True
        Me.LabelSaturatedEvaporatorTemp.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelSaturatedEvaporatorTemp.Location = New System.Drawing.Point(2, 3)
        Me.LabelSaturatedEvaporatorTemp.Name = "LabelSaturatedEvaporatorTemp"
        Me.LabelSaturatedEvaporatorTemp.Size = New System.Drawing.Size(212, 13)
        Me.LabelSaturatedEvaporatorTemp.TabIndex = 57
        Me.LabelSaturatedEvaporatorTemp.Text = "Température de saturation à l'évaporateur"
        '
        'txtBaseSaturatedEvaporatorTemp
        '
        Me.txtBaseSaturatedEvaporatorTemp.Location = New System.Drawing.Point(294, 0)
        Me.txtBaseSaturatedEvaporatorTemp.Name = "txtBaseSaturatedEvaporatorTemp"
        Me.txtBaseSaturatedEvaporatorTemp.ReadOnly = True
        Me.txtBaseSaturatedEvaporatorTemp.Size = New System.Drawing.Size(90, 20)
        Me.txtBaseSaturatedEvaporatorTemp.TabIndex = 1
        Me.txtBaseSaturatedEvaporatorTemp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelEvaporatorPressure
        '
        Me.PanelEvaporatorPressure.Controls.Add(Me.cmdHelpEvaporatorPressure)
        Me.PanelEvaporatorPressure.Controls.Add(Me.UcCoolEvaporatorPressure)
        Me.PanelEvaporatorPressure.Controls.Add(Me.LabelEvaporatorPressure)
        Me.PanelEvaporatorPressure.Controls.Add(Me.tbBaseEvaporatorPressure)
        Me.PanelEvaporatorPressure.Location = New System.Drawing.Point(0, 114)
        Me.PanelEvaporatorPressure.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelEvaporatorPressure.Name = "PanelEvaporatorPressure"
        Me.PanelEvaporatorPressure.Size = New System.Drawing.Size(407, 20)
        Me.PanelEvaporatorPressure.TabIndex = 826
        '
        'cmdHelpEvaporatorPressure
        '
        Me.cmdHelpEvaporatorPressure.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpEvaporatorPressure.Image = CType(resources.GetObject("cmdHelpEvaporatorPressure.Image"), System.Drawing.Image)
        Me.cmdHelpEvaporatorPressure.Location = New System.Drawing.Point(389, 5)
        Me.cmdHelpEvaporatorPressure.Name = "cmdHelpEvaporatorPressure"
        Me.cmdHelpEvaporatorPressure.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpEvaporatorPressure.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpEvaporatorPressure.TabIndex = 823
        Me.cmdHelpEvaporatorPressure.TabStop = False
        '
        'UcCoolEvaporatorPressure
        '
        Me.UcCoolEvaporatorPressure.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolEvaporatorPressure.ConserveDefaultValue = False
        Me.UcCoolEvaporatorPressure.DefaultValue = "t/h"
        Me.UcCoolEvaporatorPressure.IgnoreComboBox = False
        Me.UcCoolEvaporatorPressure.Location = New System.Drawing.Point(226, 0)
        Me.UcCoolEvaporatorPressure.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolEvaporatorPressure.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolEvaporatorPressure.Name = "UcCoolEvaporatorPressure"
        Me.UcCoolEvaporatorPressure.ReadOnly = False
        Me.UcCoolEvaporatorPressure.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolEvaporatorPressure.TabIndex = 0
        Me.UcCoolEvaporatorPressure.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelEvaporatorPressure
        '
        Me.LabelEvaporatorPressure.AutoSize = True
        Me.LabelEvaporatorPressure.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelEvaporatorPressure.Location = New System.Drawing.Point(2, 3)
        Me.LabelEvaporatorPressure.Name = "LabelEvaporatorPressure"
        Me.LabelEvaporatorPressure.Size = New System.Drawing.Size(123, 13)
        Me.LabelEvaporatorPressure.TabIndex = 57
        Me.LabelEvaporatorPressure.Text = "Pression à l'évaporateur"
        '
        'tbBaseEvaporatorPressure
        '
        Me.tbBaseEvaporatorPressure.Location = New System.Drawing.Point(294, 0)
        Me.tbBaseEvaporatorPressure.Name = "tbBaseEvaporatorPressure"
        Me.tbBaseEvaporatorPressure.ReadOnly = True
        Me.tbBaseEvaporatorPressure.Size = New System.Drawing.Size(90, 20)
        Me.tbBaseEvaporatorPressure.TabIndex = 1
        Me.tbBaseEvaporatorPressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UcCollapsiblePanelDischarge
        '
        Me.UcCollapsiblePanelDischarge.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelDischarge.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelDischarge.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanelDischarge.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanelDischarge.CalculateDPIOffSet = False
        Me.UcCollapsiblePanelDischarge.CanCopyImage = True
        Me.UcCollapsiblePanelDischarge.Controls.Add(Me.PanelDischargePressure)
        Me.UcCollapsiblePanelDischarge.Controls.Add(Me.PanelCondenserPressure)
        Me.UcCollapsiblePanelDischarge.Controls.Add(Me.PanelPressureDropInDischargeLine)
        Me.UcCollapsiblePanelDischarge.Controls.Add(Me.PanelCondensingTemperature)
        Me.UcCollapsiblePanelDischarge.Controls.Add(Me.PanelOilReturnTemp)
        Me.UcCollapsiblePanelDischarge.Controls.Add(Me.PanelDischargeTemperature)
        Me.UcCollapsiblePanelDischarge.Controls.Add(Me.PanelCondenserSubcooling)
        Me.UcCollapsiblePanelDischarge.Curvature = 10
        Me.UcCollapsiblePanelDischarge.CurveMode = CustomPanelControl.CornerCurveMode.TopLeft_TopRight
        Me.UcCollapsiblePanelDischarge.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanelDischarge.GradientMode = CustomPanelControl.LinearGradientMode.ForwardDiagonal
        Me.UcCollapsiblePanelDischarge.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanelDischarge.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelDischarge.HeaderCol1 = ""
        Me.UcCollapsiblePanelDischarge.HeaderCol2 = ""
        Me.UcCollapsiblePanelDischarge.HeaderCol3 = ""
        Me.UcCollapsiblePanelDischarge.HeaderCol4 = ""
        Me.UcCollapsiblePanelDischarge.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanelDischarge.HeaderHeight = 20
        Me.UcCollapsiblePanelDischarge.HeaderIcon = Nothing
        Me.UcCollapsiblePanelDischarge.HeaderTitle = "Condition décharge"
        Me.UcCollapsiblePanelDischarge.IsCollapisble = False
        Me.UcCollapsiblePanelDischarge.IsExpanded = True
        Me.UcCollapsiblePanelDischarge.Location = New System.Drawing.Point(766, 37)
        Me.UcCollapsiblePanelDischarge.MarginCol1 = 343
        Me.UcCollapsiblePanelDischarge.MarginCol2 = 472
        Me.UcCollapsiblePanelDischarge.MarginCol3 = 621
        Me.UcCollapsiblePanelDischarge.MarginCol4 = 700
        Me.UcCollapsiblePanelDischarge.MarginTitle = 24
        Me.UcCollapsiblePanelDischarge.Name = "UcCollapsiblePanelDischarge"
        Me.UcCollapsiblePanelDischarge.ShowHelp = False
        Me.UcCollapsiblePanelDischarge.ShowMaximize = False
        Me.UcCollapsiblePanelDischarge.Size = New System.Drawing.Size(407, 183)
        Me.UcCollapsiblePanelDischarge.TabIndex = 858
        '
        'PanelDischargePressure
        '
        Me.PanelDischargePressure.Controls.Add(Me.cmdHelpCompressorDischargePressure)
        Me.PanelDischargePressure.Controls.Add(Me.UcCoolDischargePressure)
        Me.PanelDischargePressure.Controls.Add(Me.LabelDischargePressure)
        Me.PanelDischargePressure.Controls.Add(Me.tbBaseDischargePressure)
        Me.PanelDischargePressure.Location = New System.Drawing.Point(0, 91)
        Me.PanelDischargePressure.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelDischargePressure.Name = "PanelDischargePressure"
        Me.PanelDischargePressure.Size = New System.Drawing.Size(407, 20)
        Me.PanelDischargePressure.TabIndex = 826
        '
        'cmdHelpCompressorDischargePressure
        '
        Me.cmdHelpCompressorDischargePressure.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCompressorDischargePressure.Image = CType(resources.GetObject("cmdHelpCompressorDischargePressure.Image"), System.Drawing.Image)
        Me.cmdHelpCompressorDischargePressure.Location = New System.Drawing.Point(390, 4)
        Me.cmdHelpCompressorDischargePressure.Name = "cmdHelpCompressorDischargePressure"
        Me.cmdHelpCompressorDischargePressure.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCompressorDischargePressure.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCompressorDischargePressure.TabIndex = 823
        Me.cmdHelpCompressorDischargePressure.TabStop = False
        '
        'UcCoolDischargePressure
        '
        Me.UcCoolDischargePressure.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolDischargePressure.ConserveDefaultValue = False
        Me.UcCoolDischargePressure.DefaultValue = "t/h"
        Me.UcCoolDischargePressure.IgnoreComboBox = False
        Me.UcCoolDischargePressure.Location = New System.Drawing.Point(228, 0)
        Me.UcCoolDischargePressure.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolDischargePressure.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolDischargePressure.Name = "UcCoolDischargePressure"
        Me.UcCoolDischargePressure.ReadOnly = False
        Me.UcCoolDischargePressure.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolDischargePressure.TabIndex = 0
        Me.UcCoolDischargePressure.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelDischargePressure
        '
        Me.LabelDischargePressure.AutoSize = True
        Me.LabelDischargePressure.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelDischargePressure.Location = New System.Drawing.Point(2, 3)
        Me.LabelDischargePressure.Name = "LabelDischargePressure"
        Me.LabelDischargePressure.Size = New System.Drawing.Size(115, 13)
        Me.LabelDischargePressure.TabIndex = 57
        Me.LabelDischargePressure.Text = "Pression à la décharge"
        '
        'tbBaseDischargePressure
        '
        Me.tbBaseDischargePressure.Location = New System.Drawing.Point(294, 0)
        Me.tbBaseDischargePressure.Name = "tbBaseDischargePressure"
        Me.tbBaseDischargePressure.ReadOnly = True
        Me.tbBaseDischargePressure.Size = New System.Drawing.Size(90, 20)
        Me.tbBaseDischargePressure.TabIndex = 1
        Me.tbBaseDischargePressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelCondenserPressure
        '
        Me.PanelCondenserPressure.Controls.Add(Me.cmdHelpCondenserPressure)
        Me.PanelCondenserPressure.Controls.Add(Me.UcCoolCondenserPressure)
        Me.PanelCondenserPressure.Controls.Add(Me.LabelCondenserPressure)
        Me.PanelCondenserPressure.Controls.Add(Me.tbBaseCondenserPressure)
        Me.PanelCondenserPressure.Location = New System.Drawing.Point(0, 22)
        Me.PanelCondenserPressure.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelCondenserPressure.Name = "PanelCondenserPressure"
        Me.PanelCondenserPressure.Size = New System.Drawing.Size(407, 20)
        Me.PanelCondenserPressure.TabIndex = 826
        '
        'cmdHelpCondenserPressure
        '
        Me.cmdHelpCondenserPressure.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCondenserPressure.Image = CType(resources.GetObject("cmdHelpCondenserPressure.Image"), System.Drawing.Image)
        Me.cmdHelpCondenserPressure.Location = New System.Drawing.Point(390, 4)
        Me.cmdHelpCondenserPressure.Name = "cmdHelpCondenserPressure"
        Me.cmdHelpCondenserPressure.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCondenserPressure.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCondenserPressure.TabIndex = 823
        Me.cmdHelpCondenserPressure.TabStop = False
        '
        'UcCoolCondenserPressure
        '
        Me.UcCoolCondenserPressure.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolCondenserPressure.ConserveDefaultValue = False
        Me.UcCoolCondenserPressure.DefaultValue = "t/h"
        Me.UcCoolCondenserPressure.IgnoreComboBox = False
        Me.UcCoolCondenserPressure.Location = New System.Drawing.Point(228, 0)
        Me.UcCoolCondenserPressure.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCondenserPressure.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolCondenserPressure.Name = "UcCoolCondenserPressure"
        Me.UcCoolCondenserPressure.ReadOnly = False
        Me.UcCoolCondenserPressure.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolCondenserPressure.TabIndex = 0
        Me.UcCoolCondenserPressure.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelCondenserPressure
        '
        Me.LabelCondenserPressure.AutoSize = True
        Me.LabelCondenserPressure.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelCondenserPressure.Location = New System.Drawing.Point(2, 3)
        Me.LabelCondenserPressure.Name = "LabelCondenserPressure"
        Me.LabelCondenserPressure.Size = New System.Drawing.Size(121, 13)
        Me.LabelCondenserPressure.TabIndex = 57
        Me.LabelCondenserPressure.Text = "Pression au condenseur"
        '
        'tbBaseCondenserPressure
        '
        Me.tbBaseCondenserPressure.Location = New System.Drawing.Point(294, 0)
        Me.tbBaseCondenserPressure.Name = "tbBaseCondenserPressure"
        Me.tbBaseCondenserPressure.Size = New System.Drawing.Size(90, 20)
        Me.tbBaseCondenserPressure.TabIndex = 1
        Me.tbBaseCondenserPressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelPressureDropInDischargeLine
        '
        Me.PanelPressureDropInDischargeLine.Controls.Add(Me.cmdHelpPressureDropInDischargeLine)
        Me.PanelPressureDropInDischargeLine.Controls.Add(Me.UcCoolPressureDropInDischargeLine)
        Me.PanelPressureDropInDischargeLine.Controls.Add(Me.LabelPressureDropInDischargeLine)
        Me.PanelPressureDropInDischargeLine.Controls.Add(Me.tbBasePressureDropInDischargeLine)
        Me.PanelPressureDropInDischargeLine.Location = New System.Drawing.Point(0, 68)
        Me.PanelPressureDropInDischargeLine.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelPressureDropInDischargeLine.Name = "PanelPressureDropInDischargeLine"
        Me.PanelPressureDropInDischargeLine.Size = New System.Drawing.Size(407, 20)
        Me.PanelPressureDropInDischargeLine.TabIndex = 826
        '
        'cmdHelpPressureDropInDischargeLine
        '
        Me.cmdHelpPressureDropInDischargeLine.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpPressureDropInDischargeLine.Image = CType(resources.GetObject("cmdHelpPressureDropInDischargeLine.Image"), System.Drawing.Image)
        Me.cmdHelpPressureDropInDischargeLine.Location = New System.Drawing.Point(390, 4)
        Me.cmdHelpPressureDropInDischargeLine.Name = "cmdHelpPressureDropInDischargeLine"
        Me.cmdHelpPressureDropInDischargeLine.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpPressureDropInDischargeLine.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpPressureDropInDischargeLine.TabIndex = 823
        Me.cmdHelpPressureDropInDischargeLine.TabStop = False
        '
        'UcCoolPressureDropInDischargeLine
        '
        Me.UcCoolPressureDropInDischargeLine.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolPressureDropInDischargeLine.ConserveDefaultValue = False
        Me.UcCoolPressureDropInDischargeLine.DefaultValue = "t/h"
        Me.UcCoolPressureDropInDischargeLine.IgnoreComboBox = False
        Me.UcCoolPressureDropInDischargeLine.Location = New System.Drawing.Point(228, 0)
        Me.UcCoolPressureDropInDischargeLine.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolPressureDropInDischargeLine.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolPressureDropInDischargeLine.Name = "UcCoolPressureDropInDischargeLine"
        Me.UcCoolPressureDropInDischargeLine.ReadOnly = False
        Me.UcCoolPressureDropInDischargeLine.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolPressureDropInDischargeLine.TabIndex = 0
        Me.UcCoolPressureDropInDischargeLine.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelPressureDropInDischargeLine
        '
        Me.LabelPressureDropInDischargeLine.AutoSize = True
        Me.LabelPressureDropInDischargeLine.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelPressureDropInDischargeLine.Location = New System.Drawing.Point(2, 3)
        Me.LabelPressureDropInDischargeLine.Name = "LabelPressureDropInDischargeLine"
        Me.LabelPressureDropInDischargeLine.Size = New System.Drawing.Size(216, 13)
        Me.LabelPressureDropInDischargeLine.TabIndex = 57
        Me.LabelPressureDropInDischargeLine.Text = "Perte de pression dans la ligne de décharge"
        '
        'tbBasePressureDropInDischargeLine
        '
        Me.tbBasePressureDropInDischargeLine.Location = New System.Drawing.Point(294, 0)
        Me.tbBasePressureDropInDischargeLine.Name = "tbBasePressureDropInDischargeLine"
        Me.tbBasePressureDropInDischargeLine.Size = New System.Drawing.Size(90, 20)
        Me.tbBasePressureDropInDischargeLine.TabIndex = 1
        Me.tbBasePressureDropInDischargeLine.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelCondensingTemperature
        '
        Me.PanelCondensingTemperature.Controls.Add(Me.cmdHelpCondensingTemperature)
        Me.PanelCondensingTemperature.Controls.Add(Me.UcCoolCondensingTemperature)
        Me.PanelCondensingTemperature.Controls.Add(Me.LabelCondensingTemperature)
        Me.PanelCondensingTemperature.Controls.Add(Me.txtBaseCondensingTemperature)
        Me.PanelCondensingTemperature.Location = New System.Drawing.Point(0, 45)
        Me.PanelCondensingTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelCondensingTemperature.Name = "PanelCondensingTemperature"
        Me.PanelCondensingTemperature.Size = New System.Drawing.Size(407, 20)
        Me.PanelCondensingTemperature.TabIndex = 826
        '
        'cmdHelpCondensingTemperature
        '
        Me.cmdHelpCondensingTemperature.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCondensingTemperature.Image = CType(resources.GetObject("cmdHelpCondensingTemperature.Image"), System.Drawing.Image)
        Me.cmdHelpCondensingTemperature.Location = New System.Drawing.Point(390, 4)
        Me.cmdHelpCondensingTemperature.Name = "cmdHelpCondensingTemperature"
        Me.cmdHelpCondensingTemperature.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCondensingTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCondensingTemperature.TabIndex = 823
        Me.cmdHelpCondensingTemperature.TabStop = False
        '
        'UcCoolCondensingTemperature
        '
        Me.UcCoolCondensingTemperature.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolCondensingTemperature.ConserveDefaultValue = False
        Me.UcCoolCondensingTemperature.DefaultValue = "t/h"
        Me.UcCoolCondensingTemperature.IgnoreComboBox = False
        Me.UcCoolCondensingTemperature.Location = New System.Drawing.Point(228, 0)
        Me.UcCoolCondensingTemperature.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCondensingTemperature.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolCondensingTemperature.Name = "UcCoolCondensingTemperature"
        Me.UcCoolCondensingTemperature.ReadOnly = False
        Me.UcCoolCondensingTemperature.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolCondensingTemperature.TabIndex = 0
        Me.UcCoolCondensingTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelCondensingTemperature
        '
        Me.LabelCondensingTemperature.AutoSize = True
        Me.LabelCondensingTemperature.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelCondensingTemperature.Location = New System.Drawing.Point(2, 3)
        Me.LabelCondensingTemperature.Name = "LabelCondensingTemperature"
        Me.LabelCondensingTemperature.Size = New System.Drawing.Size(151, 13)
        Me.LabelCondensingTemperature.TabIndex = 57
        Me.LabelCondensingTemperature.Text = "Température de condensation"
        '
        'txtBaseCondensingTemperature
        '
        Me.txtBaseCondensingTemperature.Location = New System.Drawing.Point(294, 0)
        Me.txtBaseCondensingTemperature.Name = "txtBaseCondensingTemperature"
        Me.txtBaseCondensingTemperature.ReadOnly = True
        Me.txtBaseCondensingTemperature.Size = New System.Drawing.Size(90, 20)
        Me.txtBaseCondensingTemperature.TabIndex = 1
        Me.txtBaseCondensingTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelOilReturnTemp
        '
        Me.PanelOilReturnTemp.Controls.Add(Me.cmdHelpOilReturnTemperature)
        Me.PanelOilReturnTemp.Controls.Add(Me.UcCoolOilReturnTemperature)
        Me.PanelOilReturnTemp.Controls.Add(Me.LabelOilReturnTemp)
        Me.PanelOilReturnTemp.Controls.Add(Me.tbBaseOilReturnTemp)
        Me.PanelOilReturnTemp.Location = New System.Drawing.Point(0, 160)
        Me.PanelOilReturnTemp.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelOilReturnTemp.Name = "PanelOilReturnTemp"
        Me.PanelOilReturnTemp.Size = New System.Drawing.Size(407, 20)
        Me.PanelOilReturnTemp.TabIndex = 826
        '
        'cmdHelpOilReturnTemperature
        '
        Me.cmdHelpOilReturnTemperature.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpOilReturnTemperature.Image = CType(resources.GetObject("cmdHelpOilReturnTemperature.Image"), System.Drawing.Image)
        Me.cmdHelpOilReturnTemperature.Location = New System.Drawing.Point(390, 4)
        Me.cmdHelpOilReturnTemperature.Name = "cmdHelpOilReturnTemperature"
        Me.cmdHelpOilReturnTemperature.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpOilReturnTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpOilReturnTemperature.TabIndex = 823
        Me.cmdHelpOilReturnTemperature.TabStop = False
        '
        'UcCoolOilReturnTemperature
        '
        Me.UcCoolOilReturnTemperature.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolOilReturnTemperature.ConserveDefaultValue = False
        Me.UcCoolOilReturnTemperature.DefaultValue = "t/h"
        Me.UcCoolOilReturnTemperature.IgnoreComboBox = False
        Me.UcCoolOilReturnTemperature.Location = New System.Drawing.Point(228, 0)
        Me.UcCoolOilReturnTemperature.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolOilReturnTemperature.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolOilReturnTemperature.Name = "UcCoolOilReturnTemperature"
        Me.UcCoolOilReturnTemperature.ReadOnly = False
        Me.UcCoolOilReturnTemperature.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolOilReturnTemperature.TabIndex = 0
        Me.UcCoolOilReturnTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelOilReturnTemp
        '
        Me.LabelOilReturnTemp.AutoSize = True
        Me.LabelOilReturnTemp.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelOilReturnTemp.Location = New System.Drawing.Point(2, 3)
        Me.LabelOilReturnTemp.Name = "LabelOilReturnTemp"
        Me.LabelOilReturnTemp.Size = New System.Drawing.Size(161, 13)
        Me.LabelOilReturnTemp.TabIndex = 57
        Me.LabelOilReturnTemp.Text = "Température de retour de l'huile"
        '
        'tbBaseOilReturnTemp
        '
        Me.tbBaseOilReturnTemp.Location = New System.Drawing.Point(294, 0)
        Me.tbBaseOilReturnTemp.Name = "tbBaseOilReturnTemp"
        Me.tbBaseOilReturnTemp.Size = New System.Drawing.Size(90, 20)
        Me.tbBaseOilReturnTemp.TabIndex = 1
        Me.tbBaseOilReturnTemp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelDischargeTemperature
        '
        Me.PanelDischargeTemperature.Controls.Add(Me.cmdHelpCompressorDischargeTemperature)
        Me.PanelDischargeTemperature.Controls.Add(Me.UcCoolDischargeTemperature)
        Me.PanelDischargeTemperature.Controls.Add(Me.LabelDischargeTemperature)
        Me.PanelDischargeTemperature.Controls.Add(Me.tbBaseDischargeTemperature)
        Me.PanelDischargeTemperature.Location = New System.Drawing.Point(0, 114)
        Me.PanelDischargeTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelDischargeTemperature.Name = "PanelDischargeTemperature"
        Me.PanelDischargeTemperature.Size = New System.Drawing.Size(407, 20)
        Me.PanelDischargeTemperature.TabIndex = 826
        '
        'cmdHelpCompressorDischargeTemperature
        '
        Me.cmdHelpCompressorDischargeTemperature.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCompressorDischargeTemperature.Image = CType(resources.GetObject("cmdHelpCompressorDischargeTemperature.Image"), System.Drawing.Image)
        Me.cmdHelpCompressorDischargeTemperature.Location = New System.Drawing.Point(390, 4)
        Me.cmdHelpCompressorDischargeTemperature.Name = "cmdHelpCompressorDischargeTemperature"
        Me.cmdHelpCompressorDischargeTemperature.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCompressorDischargeTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCompressorDischargeTemperature.TabIndex = 823
        Me.cmdHelpCompressorDischargeTemperature.TabStop = False
        '
        'UcCoolDischargeTemperature
        '
        Me.UcCoolDischargeTemperature.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolDischargeTemperature.ConserveDefaultValue = False
        Me.UcCoolDischargeTemperature.DefaultValue = "t/h"
        Me.UcCoolDischargeTemperature.IgnoreComboBox = False
        Me.UcCoolDischargeTemperature.Location = New System.Drawing.Point(228, 0)
        Me.UcCoolDischargeTemperature.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolDischargeTemperature.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolDischargeTemperature.Name = "UcCoolDischargeTemperature"
        Me.UcCoolDischargeTemperature.ReadOnly = False
        Me.UcCoolDischargeTemperature.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolDischargeTemperature.TabIndex = 0
        Me.UcCoolDischargeTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelDischargeTemperature
        '
        Me.LabelDischargeTemperature.AutoSize = True
        Me.LabelDischargeTemperature.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelDischargeTemperature.Location = New System.Drawing.Point(2, 3)
        Me.LabelDischargeTemperature.Name = "LabelDischargeTemperature"
        Me.LabelDischargeTemperature.Size = New System.Drawing.Size(137, 13)
        Me.LabelDischargeTemperature.TabIndex = 57
        Me.LabelDischargeTemperature.Text = "Température à la décharge"
        '
        'tbBaseDischargeTemperature
        '
        Me.tbBaseDischargeTemperature.Location = New System.Drawing.Point(294, 0)
        Me.tbBaseDischargeTemperature.Name = "tbBaseDischargeTemperature"
        Me.tbBaseDischargeTemperature.Size = New System.Drawing.Size(90, 20)
        Me.tbBaseDischargeTemperature.TabIndex = 1
        Me.tbBaseDischargeTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelCondenserSubcooling
        '
        Me.PanelCondenserSubcooling.Controls.Add(Me.cmdHelpCondenserSubcooling)
        Me.PanelCondenserSubcooling.Controls.Add(Me.UcCoolCondenserSubcooling)
        Me.PanelCondenserSubcooling.Controls.Add(Me.LabelCondenserSubcooling)
        Me.PanelCondenserSubcooling.Controls.Add(Me.tbBaseCondenserSubcooling)
        Me.PanelCondenserSubcooling.Location = New System.Drawing.Point(0, 137)
        Me.PanelCondenserSubcooling.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelCondenserSubcooling.Name = "PanelCondenserSubcooling"
        Me.PanelCondenserSubcooling.Size = New System.Drawing.Size(407, 20)
        Me.PanelCondenserSubcooling.TabIndex = 826
        '
        'cmdHelpCondenserSubcooling
        '
        Me.cmdHelpCondenserSubcooling.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCondenserSubcooling.Image = CType(resources.GetObject("cmdHelpCondenserSubcooling.Image"), System.Drawing.Image)
        Me.cmdHelpCondenserSubcooling.Location = New System.Drawing.Point(390, 4)
        Me.cmdHelpCondenserSubcooling.Name = "cmdHelpCondenserSubcooling"
        Me.cmdHelpCondenserSubcooling.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCondenserSubcooling.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCondenserSubcooling.TabIndex = 823
        Me.cmdHelpCondenserSubcooling.TabStop = False
        '
        'UcCoolCondenserSubcooling
        '
        Me.UcCoolCondenserSubcooling.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolCondenserSubcooling.ConserveDefaultValue = False
        Me.UcCoolCondenserSubcooling.DefaultValue = "t/h"
        Me.UcCoolCondenserSubcooling.IgnoreComboBox = False
        Me.UcCoolCondenserSubcooling.Location = New System.Drawing.Point(228, 0)
        Me.UcCoolCondenserSubcooling.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCondenserSubcooling.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolCondenserSubcooling.Name = "UcCoolCondenserSubcooling"
        Me.UcCoolCondenserSubcooling.ReadOnly = False
        Me.UcCoolCondenserSubcooling.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolCondenserSubcooling.TabIndex = 0
        Me.UcCoolCondenserSubcooling.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelCondenserSubcooling
        '
        Me.LabelCondenserSubcooling.AutoSize = True
        Me.LabelCondenserSubcooling.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelCondenserSubcooling.Location = New System.Drawing.Point(2, 3)
        Me.LabelCondenserSubcooling.Name = "LabelCondenserSubcooling"
        Me.LabelCondenserSubcooling.Size = New System.Drawing.Size(181, 13)
        Me.LabelCondenserSubcooling.TabIndex = 57
        Me.LabelCondenserSubcooling.Text = "sous-refroidissement au condenseur"
        '
        'tbBaseCondenserSubcooling
        '
        Me.tbBaseCondenserSubcooling.Location = New System.Drawing.Point(294, 0)
        Me.tbBaseCondenserSubcooling.Name = "tbBaseCondenserSubcooling"
        Me.tbBaseCondenserSubcooling.Size = New System.Drawing.Size(90, 20)
        Me.tbBaseCondenserSubcooling.TabIndex = 1
        Me.tbBaseCondenserSubcooling.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UcCollapsiblePanelGeneralDescription
        '
        Me.UcCollapsiblePanelGeneralDescription.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelGeneralDescription.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelGeneralDescription.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanelGeneralDescription.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanelGeneralDescription.CalculateDPIOffSet = False
        Me.UcCollapsiblePanelGeneralDescription.CanCopyImage = True
        Me.UcCollapsiblePanelGeneralDescription.Controls.Add(Me.PanelCompressorCapacity)
        Me.UcCollapsiblePanelGeneralDescription.Controls.Add(Me.PanelMotorEfficiency)
        Me.UcCollapsiblePanelGeneralDescription.Controls.Add(Me.PanelMotorSize)
        Me.UcCollapsiblePanelGeneralDescription.Controls.Add(Me.PanelRefrigerationLoadReduction)
        Me.UcCollapsiblePanelGeneralDescription.Controls.Add(Me.PanelCalculationMethod)
        Me.UcCollapsiblePanelGeneralDescription.Controls.Add(Me.PanelOilCoolingType)
        Me.UcCollapsiblePanelGeneralDescription.Controls.Add(Me.PanelRefrigerant)
        Me.UcCollapsiblePanelGeneralDescription.Controls.Add(Me.PanelCompressorType)
        Me.UcCollapsiblePanelGeneralDescription.Controls.Add(Me.PanelProposedBasedOnBaseCase)
        Me.UcCollapsiblePanelGeneralDescription.Curvature = 10
        Me.UcCollapsiblePanelGeneralDescription.CurveMode = CustomPanelControl.CornerCurveMode.TopLeft_TopRight
        Me.UcCollapsiblePanelGeneralDescription.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanelGeneralDescription.GradientMode = CustomPanelControl.LinearGradientMode.ForwardDiagonal
        Me.UcCollapsiblePanelGeneralDescription.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanelGeneralDescription.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelGeneralDescription.HeaderCol1 = ""
        Me.UcCollapsiblePanelGeneralDescription.HeaderCol2 = ""
        Me.UcCollapsiblePanelGeneralDescription.HeaderCol3 = ""
        Me.UcCollapsiblePanelGeneralDescription.HeaderCol4 = ""
        Me.UcCollapsiblePanelGeneralDescription.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanelGeneralDescription.HeaderHeight = 20
        Me.UcCollapsiblePanelGeneralDescription.HeaderIcon = Nothing
        Me.UcCollapsiblePanelGeneralDescription.HeaderTitle = "General Description"
        Me.UcCollapsiblePanelGeneralDescription.IsCollapisble = False
        Me.UcCollapsiblePanelGeneralDescription.IsExpanded = True
        Me.UcCollapsiblePanelGeneralDescription.Location = New System.Drawing.Point(12, 37)
        Me.UcCollapsiblePanelGeneralDescription.MarginCol1 = 343
        Me.UcCollapsiblePanelGeneralDescription.MarginCol2 = 472
        Me.UcCollapsiblePanelGeneralDescription.MarginCol3 = 621
        Me.UcCollapsiblePanelGeneralDescription.MarginCol4 = 700
        Me.UcCollapsiblePanelGeneralDescription.MarginTitle = 24
        Me.UcCollapsiblePanelGeneralDescription.Name = "UcCollapsiblePanelGeneralDescription"
        Me.UcCollapsiblePanelGeneralDescription.ShowHelp = False
        Me.UcCollapsiblePanelGeneralDescription.ShowMaximize = False
        Me.UcCollapsiblePanelGeneralDescription.Size = New System.Drawing.Size(406, 229)
        Me.UcCollapsiblePanelGeneralDescription.TabIndex = 852
        '
        'PanelCompressorCapacity
        '
        Me.PanelCompressorCapacity.Controls.Add(Me.cmdHelpCompressorCapacity)
        Me.PanelCompressorCapacity.Controls.Add(Me.UcCoolCompressorCapacity)
        Me.PanelCompressorCapacity.Controls.Add(Me.LabelCompressorCapacity)
        Me.PanelCompressorCapacity.Controls.Add(Me.tbBaseCompressorCapacity)
        Me.PanelCompressorCapacity.Location = New System.Drawing.Point(0, 183)
        Me.PanelCompressorCapacity.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelCompressorCapacity.Name = "PanelCompressorCapacity"
        Me.PanelCompressorCapacity.Size = New System.Drawing.Size(406, 20)
        Me.PanelCompressorCapacity.TabIndex = 826
        '
        'cmdHelpCompressorCapacity
        '
        Me.cmdHelpCompressorCapacity.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCompressorCapacity.Image = CType(resources.GetObject("cmdHelpCompressorCapacity.Image"), System.Drawing.Image)
        Me.cmdHelpCompressorCapacity.Location = New System.Drawing.Point(388, 4)
        Me.cmdHelpCompressorCapacity.Name = "cmdHelpCompressorCapacity"
        Me.cmdHelpCompressorCapacity.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCompressorCapacity.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCompressorCapacity.TabIndex = 823
        Me.cmdHelpCompressorCapacity.TabStop = False
        '
        'UcCoolCompressorCapacity
        '
        Me.UcCoolCompressorCapacity.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolCompressorCapacity.ConserveDefaultValue = False
        Me.UcCoolCompressorCapacity.DefaultValue = "t/h"
        Me.UcCoolCompressorCapacity.IgnoreComboBox = False
        Me.UcCoolCompressorCapacity.Location = New System.Drawing.Point(227, 0)
        Me.UcCoolCompressorCapacity.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCompressorCapacity.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolCompressorCapacity.Name = "UcCoolCompressorCapacity"
        Me.UcCoolCompressorCapacity.ReadOnly = False
        Me.UcCoolCompressorCapacity.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolCompressorCapacity.TabIndex = 0
        Me.UcCoolCompressorCapacity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelCompressorCapacity
        '
        Me.LabelCompressorCapacity.AutoSize = True
        Me.LabelCompressorCapacity.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelCompressorCapacity.Location = New System.Drawing.Point(2, 3)
        Me.LabelCompressorCapacity.Name = "LabelCompressorCapacity"
        Me.LabelCompressorCapacity.Size = New System.Drawing.Size(220, 13)
        Me.LabelCompressorCapacity.TabIndex = 57
        Me.LabelCompressorCapacity.Text = "Capacite de refroidissement du compresseur"
        '
        'tbBaseCompressorCapacity
        '
        Me.tbBaseCompressorCapacity.Location = New System.Drawing.Point(293, 0)
        Me.tbBaseCompressorCapacity.Name = "tbBaseCompressorCapacity"
        Me.tbBaseCompressorCapacity.Size = New System.Drawing.Size(90, 20)
        Me.tbBaseCompressorCapacity.TabIndex = 1
        Me.tbBaseCompressorCapacity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelMotorEfficiency
        '
        Me.PanelMotorEfficiency.Controls.Add(Me.UcCoolCombobox4)
        Me.PanelMotorEfficiency.Controls.Add(Me.tbBaseMotorEfficiency)
        Me.PanelMotorEfficiency.Controls.Add(Me.cmdHelpMotorEfficiency)
        Me.PanelMotorEfficiency.Controls.Add(Me.LabelMotorEfficiency)
        Me.PanelMotorEfficiency.Location = New System.Drawing.Point(0, 160)
        Me.PanelMotorEfficiency.Name = "PanelMotorEfficiency"
        Me.PanelMotorEfficiency.Size = New System.Drawing.Size(406, 20)
        Me.PanelMotorEfficiency.TabIndex = 828
        '
        'UcCoolCombobox4
        '
        Me.UcCoolCombobox4.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolCombobox4.ConserveDefaultValue = False
        Me.UcCoolCombobox4.DefaultValue = "%"
        Me.UcCoolCombobox4.IgnoreComboBox = False
        Me.UcCoolCombobox4.Location = New System.Drawing.Point(227, 0)
        Me.UcCoolCombobox4.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCombobox4.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolCombobox4.Name = "UcCoolCombobox4"
        Me.UcCoolCombobox4.ReadOnly = True
        Me.UcCoolCombobox4.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolCombobox4.TabIndex = 826
        Me.UcCoolCombobox4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbBaseMotorEfficiency
        '
        Me.tbBaseMotorEfficiency.Location = New System.Drawing.Point(293, 0)
        Me.tbBaseMotorEfficiency.Name = "tbBaseMotorEfficiency"
        Me.tbBaseMotorEfficiency.Size = New System.Drawing.Size(90, 20)
        Me.tbBaseMotorEfficiency.TabIndex = 825
        Me.tbBaseMotorEfficiency.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdHelpMotorEfficiency
        '
        Me.cmdHelpMotorEfficiency.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpMotorEfficiency.Image = CType(resources.GetObject("cmdHelpMotorEfficiency.Image"), System.Drawing.Image)
        Me.cmdHelpMotorEfficiency.Location = New System.Drawing.Point(388, 4)
        Me.cmdHelpMotorEfficiency.Name = "cmdHelpMotorEfficiency"
        Me.cmdHelpMotorEfficiency.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpMotorEfficiency.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpMotorEfficiency.TabIndex = 825
        Me.cmdHelpMotorEfficiency.TabStop = False
        '
        'LabelMotorEfficiency
        '
        Me.LabelMotorEfficiency.AutoSize = True
        Me.LabelMotorEfficiency.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelMotorEfficiency.Location = New System.Drawing.Point(2, 3)
        Me.LabelMotorEfficiency.Name = "LabelMotorEfficiency"
        Me.LabelMotorEfficiency.Size = New System.Drawing.Size(103, 13)
        Me.LabelMotorEfficiency.TabIndex = 56
        Me.LabelMotorEfficiency.Text = "Efficacite du moteur"
        '
        'PanelMotorSize
        '
        Me.PanelMotorSize.Controls.Add(Me.cmdHelpMotorSize)
        Me.PanelMotorSize.Controls.Add(Me.UcCoolMotorSize)
        Me.PanelMotorSize.Controls.Add(Me.LabelMotorSize)
        Me.PanelMotorSize.Controls.Add(Me.tbBaseMotorSize)
        Me.PanelMotorSize.Location = New System.Drawing.Point(0, 137)
        Me.PanelMotorSize.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelMotorSize.Name = "PanelMotorSize"
        Me.PanelMotorSize.Size = New System.Drawing.Size(406, 20)
        Me.PanelMotorSize.TabIndex = 826
        '
        'cmdHelpMotorSize
        '
        Me.cmdHelpMotorSize.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpMotorSize.Image = CType(resources.GetObject("cmdHelpMotorSize.Image"), System.Drawing.Image)
        Me.cmdHelpMotorSize.Location = New System.Drawing.Point(388, 4)
        Me.cmdHelpMotorSize.Name = "cmdHelpMotorSize"
        Me.cmdHelpMotorSize.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpMotorSize.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpMotorSize.TabIndex = 823
        Me.cmdHelpMotorSize.TabStop = False
        '
        'UcCoolMotorSize
        '
        Me.UcCoolMotorSize.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolMotorSize.ConserveDefaultValue = False
        Me.UcCoolMotorSize.DefaultValue = "t/h"
        Me.UcCoolMotorSize.IgnoreComboBox = False
        Me.UcCoolMotorSize.Location = New System.Drawing.Point(227, 0)
        Me.UcCoolMotorSize.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolMotorSize.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolMotorSize.Name = "UcCoolMotorSize"
        Me.UcCoolMotorSize.ReadOnly = False
        Me.UcCoolMotorSize.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolMotorSize.TabIndex = 0
        Me.UcCoolMotorSize.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelMotorSize
        '
        Me.LabelMotorSize.AutoSize = True
        Me.LabelMotorSize.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelMotorSize.Location = New System.Drawing.Point(2, 3)
        Me.LabelMotorSize.Name = "LabelMotorSize"
        Me.LabelMotorSize.Size = New System.Drawing.Size(83, 13)
        Me.LabelMotorSize.TabIndex = 57
        Me.LabelMotorSize.Text = "Taille du moteur"
        '
        'tbBaseMotorSize
        '
        Me.tbBaseMotorSize.Location = New System.Drawing.Point(293, 0)
        Me.tbBaseMotorSize.Name = "tbBaseMotorSize"
        Me.tbBaseMotorSize.Size = New System.Drawing.Size(90, 20)
        Me.tbBaseMotorSize.TabIndex = 1
        Me.tbBaseMotorSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelRefrigerationLoadReduction
        '
        Me.PanelRefrigerationLoadReduction.Controls.Add(Me.PictureBox12)
        Me.PanelRefrigerationLoadReduction.Controls.Add(Me.UcCoolRefrigerationLoadReduction)
        Me.PanelRefrigerationLoadReduction.Controls.Add(Me.LabelRefrigerationLoadReduction)
        Me.PanelRefrigerationLoadReduction.Controls.Add(Me.tbProposedRefrigerationLoadReduction)
        Me.PanelRefrigerationLoadReduction.Location = New System.Drawing.Point(0, 206)
        Me.PanelRefrigerationLoadReduction.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelRefrigerationLoadReduction.Name = "PanelRefrigerationLoadReduction"
        Me.PanelRefrigerationLoadReduction.Size = New System.Drawing.Size(406, 20)
        Me.PanelRefrigerationLoadReduction.TabIndex = 826
        '
        'PictureBox12
        '
        Me.PictureBox12.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox12.Image = CType(resources.GetObject("PictureBox12.Image"), System.Drawing.Image)
        Me.PictureBox12.Location = New System.Drawing.Point(388, 4)
        Me.PictureBox12.Name = "PictureBox12"
        Me.PictureBox12.Size = New System.Drawing.Size(12, 12)
        Me.PictureBox12.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox12.TabIndex = 823
        Me.PictureBox12.TabStop = False
        '
        'UcCoolRefrigerationLoadReduction
        '
        Me.UcCoolRefrigerationLoadReduction.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolRefrigerationLoadReduction.ConserveDefaultValue = False
        Me.UcCoolRefrigerationLoadReduction.DefaultValue = "t/h"
        Me.UcCoolRefrigerationLoadReduction.IgnoreComboBox = False
        Me.UcCoolRefrigerationLoadReduction.Location = New System.Drawing.Point(227, 0)
        Me.UcCoolRefrigerationLoadReduction.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolRefrigerationLoadReduction.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolRefrigerationLoadReduction.Name = "UcCoolRefrigerationLoadReduction"
        Me.UcCoolRefrigerationLoadReduction.ReadOnly = False
        Me.UcCoolRefrigerationLoadReduction.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolRefrigerationLoadReduction.TabIndex = 0
        Me.UcCoolRefrigerationLoadReduction.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelRefrigerationLoadReduction
        '
        Me.LabelRefrigerationLoadReduction.AutoSize = True
        Me.LabelRefrigerationLoadReduction.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelRefrigerationLoadReduction.Location = New System.Drawing.Point(2, 3)
        Me.LabelRefrigerationLoadReduction.Name = "LabelRefrigerationLoadReduction"
        Me.LabelRefrigerationLoadReduction.Size = New System.Drawing.Size(195, 13)
        Me.LabelRefrigerationLoadReduction.TabIndex = 57
        Me.LabelRefrigerationLoadReduction.Text = "Réduction de la charge de réfrigération"
        '
        'tbProposedRefrigerationLoadReduction
        '
        Me.tbProposedRefrigerationLoadReduction.Location = New System.Drawing.Point(293, 0)
        Me.tbProposedRefrigerationLoadReduction.Name = "tbProposedRefrigerationLoadReduction"
        Me.tbProposedRefrigerationLoadReduction.Size = New System.Drawing.Size(90, 20)
        Me.tbProposedRefrigerationLoadReduction.TabIndex = 1
        Me.tbProposedRefrigerationLoadReduction.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelCalculationMethod
        '
        Me.PanelCalculationMethod.Controls.Add(Me.cboBaseCalculationMethod)
        Me.PanelCalculationMethod.Controls.Add(Me.cmdHelpCaclulationMethodBasedOn)
        Me.PanelCalculationMethod.Controls.Add(Me.LabelCalculationMethod)
        Me.PanelCalculationMethod.Location = New System.Drawing.Point(0, 114)
        Me.PanelCalculationMethod.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelCalculationMethod.Name = "PanelCalculationMethod"
        Me.PanelCalculationMethod.Size = New System.Drawing.Size(406, 20)
        Me.PanelCalculationMethod.TabIndex = 828
        '
        'cboBaseCalculationMethod
        '
        Me.cboBaseCalculationMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseCalculationMethod.DropDownWidth = 152
        Me.cboBaseCalculationMethod.FormattingEnabled = True
        Me.cboBaseCalculationMethod.Location = New System.Drawing.Point(227, 0)
        Me.cboBaseCalculationMethod.Name = "cboBaseCalculationMethod"
        Me.cboBaseCalculationMethod.Size = New System.Drawing.Size(155, 21)
        Me.cboBaseCalculationMethod.TabIndex = 826
        '
        'cmdHelpCaclulationMethodBasedOn
        '
        Me.cmdHelpCaclulationMethodBasedOn.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCaclulationMethodBasedOn.Image = CType(resources.GetObject("cmdHelpCaclulationMethodBasedOn.Image"), System.Drawing.Image)
        Me.cmdHelpCaclulationMethodBasedOn.Location = New System.Drawing.Point(388, 4)
        Me.cmdHelpCaclulationMethodBasedOn.Name = "cmdHelpCaclulationMethodBasedOn"
        Me.cmdHelpCaclulationMethodBasedOn.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCaclulationMethodBasedOn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCaclulationMethodBasedOn.TabIndex = 823
        Me.cmdHelpCaclulationMethodBasedOn.TabStop = False
        '
        'LabelCalculationMethod
        '
        Me.LabelCalculationMethod.AutoSize = True
        Me.LabelCalculationMethod.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelCalculationMethod.Location = New System.Drawing.Point(2, 3)
        Me.LabelCalculationMethod.Name = "LabelCalculationMethod"
        Me.LabelCalculationMethod.Size = New System.Drawing.Size(94, 13)
        Me.LabelCalculationMethod.TabIndex = 57
        Me.LabelCalculationMethod.Text = "Calcul basé sur ..."
        '
        'PanelOilCoolingType
        '
        Me.PanelOilCoolingType.Controls.Add(Me.cboBaseOilCoolingType)
        Me.PanelOilCoolingType.Controls.Add(Me.cmdHelpOilCoolingType)
        Me.PanelOilCoolingType.Controls.Add(Me.LabelOilCoolingType)
        Me.PanelOilCoolingType.Location = New System.Drawing.Point(0, 91)
        Me.PanelOilCoolingType.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelOilCoolingType.Name = "PanelOilCoolingType"
        Me.PanelOilCoolingType.Size = New System.Drawing.Size(406, 20)
        Me.PanelOilCoolingType.TabIndex = 828
        '
        'cboBaseOilCoolingType
        '
        Me.cboBaseOilCoolingType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseOilCoolingType.DropDownWidth = 152
        Me.cboBaseOilCoolingType.FormattingEnabled = True
        Me.cboBaseOilCoolingType.Location = New System.Drawing.Point(227, 0)
        Me.cboBaseOilCoolingType.Name = "cboBaseOilCoolingType"
        Me.cboBaseOilCoolingType.Size = New System.Drawing.Size(155, 21)
        Me.cboBaseOilCoolingType.TabIndex = 826
        '
        'cmdHelpOilCoolingType
        '
        Me.cmdHelpOilCoolingType.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpOilCoolingType.Image = CType(resources.GetObject("cmdHelpOilCoolingType.Image"), System.Drawing.Image)
        Me.cmdHelpOilCoolingType.Location = New System.Drawing.Point(388, 4)
        Me.cmdHelpOilCoolingType.Name = "cmdHelpOilCoolingType"
        Me.cmdHelpOilCoolingType.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpOilCoolingType.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpOilCoolingType.TabIndex = 823
        Me.cmdHelpOilCoolingType.TabStop = False
        '
        'LabelOilCoolingType
        '
        Me.LabelOilCoolingType.AutoSize = True
        Me.LabelOilCoolingType.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelOilCoolingType.Location = New System.Drawing.Point(2, 3)
        Me.LabelOilCoolingType.Name = "LabelOilCoolingType"
        Me.LabelOilCoolingType.Size = New System.Drawing.Size(156, 13)
        Me.LabelOilCoolingType.TabIndex = 57
        Me.LabelOilCoolingType.Text = "Type de refroidissement d'huile"
        '
        'PanelRefrigerant
        '
        Me.PanelRefrigerant.Controls.Add(Me.cboBaseRefrigerant)
        Me.PanelRefrigerant.Controls.Add(Me.cmdHelpRefrigerantUsed)
        Me.PanelRefrigerant.Controls.Add(Me.LabelRefrigerant)
        Me.PanelRefrigerant.Location = New System.Drawing.Point(0, 68)
        Me.PanelRefrigerant.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelRefrigerant.Name = "PanelRefrigerant"
        Me.PanelRefrigerant.Size = New System.Drawing.Size(406, 20)
        Me.PanelRefrigerant.TabIndex = 828
        '
        'cboBaseRefrigerant
        '
        Me.cboBaseRefrigerant.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseRefrigerant.DropDownWidth = 152
        Me.cboBaseRefrigerant.FormattingEnabled = True
        Me.cboBaseRefrigerant.Location = New System.Drawing.Point(227, 0)
        Me.cboBaseRefrigerant.Name = "cboBaseRefrigerant"
        Me.cboBaseRefrigerant.Size = New System.Drawing.Size(155, 21)
        Me.cboBaseRefrigerant.TabIndex = 826
        '
        'cmdHelpRefrigerantUsed
        '
        Me.cmdHelpRefrigerantUsed.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpRefrigerantUsed.Image = CType(resources.GetObject("cmdHelpRefrigerantUsed.Image"), System.Drawing.Image)
        Me.cmdHelpRefrigerantUsed.Location = New System.Drawing.Point(388, 4)
        Me.cmdHelpRefrigerantUsed.Name = "cmdHelpRefrigerantUsed"
        Me.cmdHelpRefrigerantUsed.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpRefrigerantUsed.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpRefrigerantUsed.TabIndex = 823
        Me.cmdHelpRefrigerantUsed.TabStop = False
        '
        'LabelRefrigerant
        '
        Me.LabelRefrigerant.AutoSize = True
        Me.LabelRefrigerant.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelRefrigerant.Location = New System.Drawing.Point(2, 3)
        Me.LabelRefrigerant.Name = "LabelRefrigerant"
        Me.LabelRefrigerant.Size = New System.Drawing.Size(101, 13)
        Me.LabelRefrigerant.TabIndex = 57
        Me.LabelRefrigerant.Text = "Type de réfrigérant"
        '
        'PanelCompressorType
        '
        Me.PanelCompressorType.Controls.Add(Me.cboBaseCompressorType)
        Me.PanelCompressorType.Controls.Add(Me.cmdHelpCompressorType)
        Me.PanelCompressorType.Controls.Add(Me.LabelCompressorType)
        Me.PanelCompressorType.Location = New System.Drawing.Point(0, 45)
        Me.PanelCompressorType.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelCompressorType.Name = "PanelCompressorType"
        Me.PanelCompressorType.Size = New System.Drawing.Size(406, 20)
        Me.PanelCompressorType.TabIndex = 828
        '
        'cboBaseCompressorType
        '
        Me.cboBaseCompressorType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseCompressorType.DropDownWidth = 152
        Me.cboBaseCompressorType.FormattingEnabled = True
        Me.cboBaseCompressorType.Location = New System.Drawing.Point(227, 0)
        Me.cboBaseCompressorType.Name = "cboBaseCompressorType"
        Me.cboBaseCompressorType.Size = New System.Drawing.Size(155, 21)
        Me.cboBaseCompressorType.TabIndex = 826
        '
        'cmdHelpCompressorType
        '
        Me.cmdHelpCompressorType.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCompressorType.Image = CType(resources.GetObject("cmdHelpCompressorType.Image"), System.Drawing.Image)
        Me.cmdHelpCompressorType.Location = New System.Drawing.Point(388, 4)
        Me.cmdHelpCompressorType.Name = "cmdHelpCompressorType"
        Me.cmdHelpCompressorType.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCompressorType.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCompressorType.TabIndex = 823
        Me.cmdHelpCompressorType.TabStop = False
        '
        'LabelCompressorType
        '
        Me.LabelCompressorType.AutoSize = True
        Me.LabelCompressorType.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelCompressorType.Location = New System.Drawing.Point(2, 3)
        Me.LabelCompressorType.Name = "LabelCompressorType"
        Me.LabelCompressorType.Size = New System.Drawing.Size(110, 13)
        Me.LabelCompressorType.TabIndex = 57
        Me.LabelCompressorType.Text = "Type de compresseur"
        '
        'PanelProposedBasedOnBaseCase
        '
        Me.PanelProposedBasedOnBaseCase.Controls.Add(Me.cbProposedBasedOnBaseCase)
        Me.PanelProposedBasedOnBaseCase.Controls.Add(Me.cmdHelpProposedBaseOnBaseCase)
        Me.PanelProposedBasedOnBaseCase.Controls.Add(Me.LabelProposedBasedOnBaseCase)
        Me.PanelProposedBasedOnBaseCase.Location = New System.Drawing.Point(0, 22)
        Me.PanelProposedBasedOnBaseCase.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelProposedBasedOnBaseCase.Name = "PanelProposedBasedOnBaseCase"
        Me.PanelProposedBasedOnBaseCase.Size = New System.Drawing.Size(406, 20)
        Me.PanelProposedBasedOnBaseCase.TabIndex = 856
        '
        'cbProposedBasedOnBaseCase
        '
        Me.cbProposedBasedOnBaseCase.AutoSize = True
        Me.cbProposedBasedOnBaseCase.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cbProposedBasedOnBaseCase.Location = New System.Drawing.Point(294, 3)
        Me.cbProposedBasedOnBaseCase.Name = "cbProposedBasedOnBaseCase"
        Me.cbProposedBasedOnBaseCase.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.cbProposedBasedOnBaseCase.Size = New System.Drawing.Size(15, 14)
        Me.cbProposedBasedOnBaseCase.TabIndex = 824
        Me.cbProposedBasedOnBaseCase.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbProposedBasedOnBaseCase.UseVisualStyleBackColor = True
        '
        'cmdHelpProposedBaseOnBaseCase
        '
        Me.cmdHelpProposedBaseOnBaseCase.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpProposedBaseOnBaseCase.Image = CType(resources.GetObject("cmdHelpProposedBaseOnBaseCase.Image"), System.Drawing.Image)
        Me.cmdHelpProposedBaseOnBaseCase.Location = New System.Drawing.Point(388, 4)
        Me.cmdHelpProposedBaseOnBaseCase.Name = "cmdHelpProposedBaseOnBaseCase"
        Me.cmdHelpProposedBaseOnBaseCase.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpProposedBaseOnBaseCase.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpProposedBaseOnBaseCase.TabIndex = 823
        Me.cmdHelpProposedBaseOnBaseCase.TabStop = False
        '
        'LabelProposedBasedOnBaseCase
        '
        Me.LabelProposedBasedOnBaseCase.AutoSize = True
        Me.LabelProposedBasedOnBaseCase.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelProposedBasedOnBaseCase.Location = New System.Drawing.Point(2, 3)
        Me.LabelProposedBasedOnBaseCase.Name = "LabelProposedBasedOnBaseCase"
        Me.LabelProposedBasedOnBaseCase.Size = New System.Drawing.Size(177, 13)
        Me.LabelProposedBasedOnBaseCase.TabIndex = 57
        Me.LabelProposedBasedOnBaseCase.Text = "Même réseau de distribution de gaz"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(518, 217)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(117, 13)
        Me.Label2.TabIndex = 864
        Me.Label2.Text = "Condenseur principal"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(623, 325)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 13)
        Me.Label3.TabIndex = 865
        Me.Label3.Text = "Réservoir HP"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(698, 427)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 13)
        Me.Label4.TabIndex = 866
        Me.Label4.Text = "Réservoir BP"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rbShowProposed
        '
        Me.rbShowProposed.AutoSize = True
        Me.rbShowProposed.BackColor = System.Drawing.Color.Transparent
        Me.rbShowProposed.Location = New System.Drawing.Point(1078, 5)
        Me.rbShowProposed.Name = "rbShowProposed"
        Me.rbShowProposed.Size = New System.Drawing.Size(96, 17)
        Me.rbShowProposed.TabIndex = 868
        Me.rbShowProposed.TabStop = True
        Me.rbShowProposed.Text = "Proposed case"
        Me.rbShowProposed.UseVisualStyleBackColor = False
        '
        'rbShowBase
        '
        Me.rbShowBase.AutoSize = True
        Me.rbShowBase.BackColor = System.Drawing.Color.Transparent
        Me.rbShowBase.Location = New System.Drawing.Point(970, 5)
        Me.rbShowBase.Name = "rbShowBase"
        Me.rbShowBase.Size = New System.Drawing.Size(75, 17)
        Me.rbShowBase.TabIndex = 867
        Me.rbShowBase.TabStop = True
        Me.rbShowBase.Text = "Base case"
        Me.rbShowBase.UseVisualStyleBackColor = False
        '
        'frmDiagramViewerRef
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackgroundImage = My.Resources.ImagesEquipment.refrigeration1_2
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(1184, 631)
        Me.Controls.Add(Me.rbShowProposed)
        Me.Controls.Add(Me.rbShowBase)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.UcEquipmentBar1)
        Me.Controls.Add(Me.UcCollapsiblePanelCondition)
        Me.Controls.Add(Me.UcCollapsiblePanelInput)
        Me.Controls.Add(Me.UcCollapsiblePanelDischarge)
        Me.Controls.Add(Me.UcCollapsiblePanelGeneralDescription)
        Me.Controls.Add(Me.MenuStrip1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDiagramViewerRef"
        Me.Text = "frmDiagramViewerRef"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.UcCollapsiblePanelCondition.ResumeLayout(False)
        Me.PanelAverageLoad.ResumeLayout(False)
        Me.PanelAverageLoad.PerformLayout()
        CType(Me.cmdHelpAverageLoad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelIsentropicEfficiency.ResumeLayout(False)
        Me.PanelIsentropicEfficiency.PerformLayout()
        CType(Me.cmdHelpIsentropicEfficiencyAtAverageLoad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSpecificConsumption.ResumeLayout(False)
        Me.PanelSpecificConsumption.PerformLayout()
        CType(Me.cmdHelpSpecificConsumptionAtAverageLoad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelOperatingHours.ResumeLayout(False)
        Me.PanelOperatingHours.PerformLayout()
        CType(Me.cmdHelpOperatingHoursPerPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanelInput.ResumeLayout(False)
        Me.PanelSuctionPressure.ResumeLayout(False)
        Me.PanelSuctionPressure.PerformLayout()
        CType(Me.cmdHelpSuctionPressure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEvaporatorSuperheat.ResumeLayout(False)
        Me.PanelEvaporatorSuperheat.PerformLayout()
        CType(Me.cmdHelpEvaporatorSuperheat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelPressureDropInSuctionLine.ResumeLayout(False)
        Me.PanelPressureDropInSuctionLine.PerformLayout()
        CType(Me.cmdHelpPressureDropInSuctionLine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelTemperatureCompressorInlet.ResumeLayout(False)
        Me.PanelTemperatureCompressorInlet.PerformLayout()
        CType(Me.cmdHelpTemperatureAtCompressorInlet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelHeatIngress.ResumeLayout(False)
        Me.PanelHeatIngress.PerformLayout()
        CType(Me.cmdHelpHeatIngress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSaturatedEvaporatorTemp.ResumeLayout(False)
        Me.PanelSaturatedEvaporatorTemp.PerformLayout()
        CType(Me.cmdHelpSaturatedEvaporatorTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEvaporatorPressure.ResumeLayout(False)
        Me.PanelEvaporatorPressure.PerformLayout()
        CType(Me.cmdHelpEvaporatorPressure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanelDischarge.ResumeLayout(False)
        Me.PanelDischargePressure.ResumeLayout(False)
        Me.PanelDischargePressure.PerformLayout()
        CType(Me.cmdHelpCompressorDischargePressure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCondenserPressure.ResumeLayout(False)
        Me.PanelCondenserPressure.PerformLayout()
        CType(Me.cmdHelpCondenserPressure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelPressureDropInDischargeLine.ResumeLayout(False)
        Me.PanelPressureDropInDischargeLine.PerformLayout()
        CType(Me.cmdHelpPressureDropInDischargeLine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCondensingTemperature.ResumeLayout(False)
        Me.PanelCondensingTemperature.PerformLayout()
        CType(Me.cmdHelpCondensingTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelOilReturnTemp.ResumeLayout(False)
        Me.PanelOilReturnTemp.PerformLayout()
        CType(Me.cmdHelpOilReturnTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDischargeTemperature.ResumeLayout(False)
        Me.PanelDischargeTemperature.PerformLayout()
        CType(Me.cmdHelpCompressorDischargeTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCondenserSubcooling.ResumeLayout(False)
        Me.PanelCondenserSubcooling.PerformLayout()
        CType(Me.cmdHelpCondenserSubcooling, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanelGeneralDescription.ResumeLayout(False)
        Me.PanelCompressorCapacity.ResumeLayout(False)
        Me.PanelCompressorCapacity.PerformLayout()
        CType(Me.cmdHelpCompressorCapacity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMotorEfficiency.ResumeLayout(False)
        Me.PanelMotorEfficiency.PerformLayout()
        CType(Me.cmdHelpMotorEfficiency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMotorSize.ResumeLayout(False)
        Me.PanelMotorSize.PerformLayout()
        CType(Me.cmdHelpMotorSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelRefrigerationLoadReduction.ResumeLayout(False)
        Me.PanelRefrigerationLoadReduction.PerformLayout()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCalculationMethod.ResumeLayout(False)
        Me.PanelCalculationMethod.PerformLayout()
        CType(Me.cmdHelpCaclulationMethodBasedOn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelOilCoolingType.ResumeLayout(False)
        Me.PanelOilCoolingType.PerformLayout()
        CType(Me.cmdHelpOilCoolingType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelRefrigerant.ResumeLayout(False)
        Me.PanelRefrigerant.PerformLayout()
        CType(Me.cmdHelpRefrigerantUsed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCompressorType.ResumeLayout(False)
        Me.PanelCompressorType.PerformLayout()
        CType(Me.cmdHelpCompressorType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelProposedBasedOnBaseCase.ResumeLayout(False)
        Me.PanelProposedBasedOnBaseCase.PerformLayout()
        CType(Me.cmdHelpProposedBaseOnBaseCase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
