Namespace Refrigeration
Partial Class frmCompressor
    Inherits GalviNor.Integration.Framework.BaseFramework.View.AEquipmentForm
    Implements IRefrigerationForm

    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCompressor))
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel
        Me.UcCollapsiblePanel4 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
        Me.PanelRefrigerationLoadReduction = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.UcCoolRefrigerationLoadReduction = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.lbRefrigerationLoadReduction = New System.Windows.Forms.Label
        Me.tbProposedRefrigerationLoadReduction = New System.Windows.Forms.TextBox
        Me.Panel21 = New System.Windows.Forms.Panel
        Me.cmdProposedCalculAuto = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton
        Me.cmdBaseCalculAuto = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton
        Me.cmdHelpIsentropicEfficiencyAtAverageLoad = New System.Windows.Forms.PictureBox
        Me.tbBaseIsentropicEfficiency = New System.Windows.Forms.TextBox
        Me.tbProposedIsentropicEfficiency = New System.Windows.Forms.TextBox
        Me.UcCoolCombobox4 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.Label47 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cmdHelpProposedBaseOnBaseCase = New System.Windows.Forms.PictureBox
        Me.cbProposedBasedOnBaseCase = New System.Windows.Forms.CheckBox
        Me.lbProposedCaseForTheSameRefrigerationSystem = New System.Windows.Forms.Label
        Me.PanelMotorSize = New System.Windows.Forms.Panel
        Me.tbBaseMotorSize = New System.Windows.Forms.TextBox
        Me.cmdHelpMotorSize = New System.Windows.Forms.PictureBox
        Me.UcCoolMotorSize = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.Label1 = New System.Windows.Forms.Label
        Me.tbProposedMotorSize = New System.Windows.Forms.TextBox
        Me.Panel20 = New System.Windows.Forms.Panel
        Me.cmdHelpSpecificConsumptionAtAverageLoad = New System.Windows.Forms.PictureBox
        Me.UcCoolSpecificConsumption = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.Label52 = New System.Windows.Forms.Label
        Me.tbBaseSpecificConsumption = New System.Windows.Forms.TextBox
        Me.tbProposedSpecificConsumption = New System.Windows.Forms.TextBox
        Me.Panel22 = New System.Windows.Forms.Panel
        Me.tbProposedAverageLoadCalculated = New System.Windows.Forms.TextBox
        Me.cmdHelpAverageLoad = New System.Windows.Forms.PictureBox
        Me.UcCoolCombobox3 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.Label6 = New System.Windows.Forms.Label
        Me.tbBaseAverageLoad = New System.Windows.Forms.TextBox
        Me.tbProposedAverageLoad = New System.Windows.Forms.TextBox
        Me.Panel25 = New System.Windows.Forms.Panel
        Me.cmdHelpOperatingHoursPerPeriod = New System.Windows.Forms.PictureBox
        Me.UcCoolCombobox6 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.Label69 = New System.Windows.Forms.Label
        Me.tbBaseOperatingHours = New System.Windows.Forms.TextBox
        Me.tbProposedOperatingHours = New System.Windows.Forms.TextBox
        Me.Panel24 = New System.Windows.Forms.Panel
        Me.cmdHelpMotorEfficiency = New System.Windows.Forms.PictureBox
        Me.UcCoolCombobox7 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.Label51 = New System.Windows.Forms.Label
        Me.tbBaseMotorEfficiency = New System.Windows.Forms.TextBox
        Me.tbProposedMotorEfficiency = New System.Windows.Forms.TextBox
        Me.Panel23 = New System.Windows.Forms.Panel
        Me.cmdHelpCompressorCapacity = New System.Windows.Forms.PictureBox
        Me.UcCoolCompressorCapacity = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.tbBaseCompressorCapacity = New System.Windows.Forms.TextBox
        Me.tbProposedCompressorCapacity = New System.Windows.Forms.TextBox
        Me.Label83 = New System.Windows.Forms.Label
        Me.Panel18 = New System.Windows.Forms.Panel
        Me.cmdHelpCaclulationMethodBasedOn = New System.Windows.Forms.PictureBox
        Me.Label62 = New System.Windows.Forms.Label
        Me.cboBaseCalculationMethod = New System.Windows.Forms.ComboBox
        Me.cboProposedCalculationMethod = New System.Windows.Forms.ComboBox
        Me.PanelOilCoolingType = New System.Windows.Forms.Panel
        Me.cmdHelpOilCoolingType = New System.Windows.Forms.PictureBox
        Me.lbBaseOil_Cooling = New System.Windows.Forms.Label
        Me.cboBaseOilCoolingType = New System.Windows.Forms.ComboBox
        Me.cboProposedOilCoolingType = New System.Windows.Forms.ComboBox
        Me.Panel14 = New System.Windows.Forms.Panel
        Me.cmdHelpRefrigerantUsed = New System.Windows.Forms.PictureBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cboBaseRefrigerant = New System.Windows.Forms.ComboBox
        Me.cboProposedRefrigerant = New System.Windows.Forms.ComboBox
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.cmdHelpCompressorType = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboBaseCompressorType = New System.Windows.Forms.ComboBox
        Me.cboProposedCompressorType = New System.Windows.Forms.ComboBox
        Me.UcCollapsiblePanel1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
        Me.Panel32 = New System.Windows.Forms.Panel
        Me.cmdHelpTemperatureAtCompressorInlet = New System.Windows.Forms.PictureBox
        Me.UcCoolTemperatureAtCompressorInlet = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.tbBaseTemperatureCompressorInlet = New System.Windows.Forms.TextBox
        Me.Label58 = New System.Windows.Forms.Label
        Me.tbProposedTemperatureCompressorInlet = New System.Windows.Forms.TextBox
        Me.Panel29 = New System.Windows.Forms.Panel
        Me.cmdHelpSaturatedEvaporatorTemperature = New System.Windows.Forms.PictureBox
        Me.UcCoolSaturatedEvaporatorTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.txtBaseSaturatedEvaporatorTemp = New System.Windows.Forms.TextBox
        Me.txtProposedSaturatedEvaporatorTemp = New System.Windows.Forms.TextBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.Panel30 = New System.Windows.Forms.Panel
        Me.tbBaseEvaporatorPressure = New System.Windows.Forms.TextBox
        Me.cmdHelpEvaporatorPressure = New System.Windows.Forms.PictureBox
        Me.UcCoolEvaporatorPressure = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.Label76 = New System.Windows.Forms.Label
        Me.tbProposedEvaporatorPressure = New System.Windows.Forms.TextBox
        Me.Panel27 = New System.Windows.Forms.Panel
        Me.cmdHelpHeatIngress = New System.Windows.Forms.PictureBox
        Me.UcCoolHeatIngress = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.tbBaseHeatIngress = New System.Windows.Forms.TextBox
        Me.tbProposedHeatIngress = New System.Windows.Forms.TextBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.Panel28 = New System.Windows.Forms.Panel
        Me.cmdHelpPressureDropInSuctionLine = New System.Windows.Forms.PictureBox
        Me.UcCoolPressureDropInSuctionLine = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.tbBasePressureDropInSuctionLine = New System.Windows.Forms.TextBox
        Me.tbProposedPressureDropInSuctionLine = New System.Windows.Forms.TextBox
        Me.lbPaSuctionLosses = New System.Windows.Forms.Label
        Me.Panel26 = New System.Windows.Forms.Panel
        Me.cmdHelpEvaporatorSuperheat = New System.Windows.Forms.PictureBox
        Me.UcCoolEvaporatorSuperheat = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.tbBaseEvaporatorSuperheat = New System.Windows.Forms.TextBox
        Me.tbProposedEvaporatorSuperheat = New System.Windows.Forms.TextBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.Panel15 = New System.Windows.Forms.Panel
        Me.cmdHelpSuctionPressure = New System.Windows.Forms.PictureBox
        Me.UcCoolSuctionPressure = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.Label35 = New System.Windows.Forms.Label
        Me.tbBaseSuctionPressure = New System.Windows.Forms.TextBox
        Me.tbProposedSuctionPressure = New System.Windows.Forms.TextBox
        Me.UcCollapsiblePanel3 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
        Me.PanelOilReturnTemperature = New System.Windows.Forms.Panel
        Me.cmdHelpOilReturnTemperature = New System.Windows.Forms.PictureBox
        Me.tbProposedOilReturnTemp = New System.Windows.Forms.TextBox
        Me.tbBaseOilReturnTemp = New System.Windows.Forms.TextBox
        Me.lbBaseOilReturnTemp = New System.Windows.Forms.Label
        Me.UcCoolOilReturnTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.Panel33 = New System.Windows.Forms.Panel
        Me.cmdHelpCondenserSubcooling = New System.Windows.Forms.PictureBox
        Me.UcCoolCondenserSubcooling = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.Label45 = New System.Windows.Forms.Label
        Me.tbBaseCondenserSubcooling = New System.Windows.Forms.TextBox
        Me.tbProposedCondenserSubcooling = New System.Windows.Forms.TextBox
        Me.Panel34 = New System.Windows.Forms.Panel
        Me.cmdHelpCompressorDischargeTemperature = New System.Windows.Forms.PictureBox
        Me.UcCoolDischargeTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.lbAver_Temp = New System.Windows.Forms.Label
        Me.tbBaseDischargeTemperature = New System.Windows.Forms.TextBox
        Me.tbProposedDischargeTemperature = New System.Windows.Forms.TextBox
        Me.Panel35 = New System.Windows.Forms.Panel
        Me.cmdHelpCompressorDischargePressure = New System.Windows.Forms.PictureBox
        Me.UcCoolDischargePressure = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.Label43 = New System.Windows.Forms.Label
        Me.tbBaseDischargePressure = New System.Windows.Forms.TextBox
        Me.tbProposedDischargePressure = New System.Windows.Forms.TextBox
        Me.Panel36 = New System.Windows.Forms.Panel
        Me.cmdHelpPressureDropInDischargeLine = New System.Windows.Forms.PictureBox
        Me.UcCoolPressureDropInDischargeLine = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.lbPaDischLosses = New System.Windows.Forms.Label
        Me.tbBasePressureDropInDischargeLine = New System.Windows.Forms.TextBox
        Me.tbProposedPressureDropInDischargeLine = New System.Windows.Forms.TextBox
        Me.Panel37 = New System.Windows.Forms.Panel
        Me.cmdHelpCondensingTemperature = New System.Windows.Forms.PictureBox
        Me.UcCoolCondensingTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.Label41 = New System.Windows.Forms.Label
        Me.txtBaseCondensingTemperature = New System.Windows.Forms.TextBox
        Me.txtProposedCondensingTemperature = New System.Windows.Forms.TextBox
        Me.Panel38 = New System.Windows.Forms.Panel
        Me.cmdHelpCondenserPressure = New System.Windows.Forms.PictureBox
        Me.UcCoolCondenserPressure = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.tbProposedCondenserPressure = New System.Windows.Forms.TextBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.tbBaseCondenserPressure = New System.Windows.Forms.TextBox
        Me.PanelResults = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
        Me.LineCOP = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
        Me.LineCompressorPowerUsage = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
        Me.LineMotorPowerUsage = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
        Me.LineCompressorDischargeTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
        Me.LineEnergyAvailableSuperheat = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
        Me.LineCondensingTemperatureAtCompDisch = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
        Me.LineEnergyAvailableSuperheatCondensation = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
        Me.LineOilTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
        Me.LineEnergyAvailableCoolingOil = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
        Me.LineRefrigerantFlowRate = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
        Me.LineElectricityCost = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
        Me.LineElectricityCO2Emissions = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.UcEquipmentBar1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.UcCollapsiblePanel4.SuspendLayout()
        Me.PanelRefrigerationLoadReduction.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel21.SuspendLayout()
        CType(Me.cmdHelpIsentropicEfficiencyAtAverageLoad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.cmdHelpProposedBaseOnBaseCase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMotorSize.SuspendLayout()
        CType(Me.cmdHelpMotorSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel20.SuspendLayout()
        CType(Me.cmdHelpSpecificConsumptionAtAverageLoad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel22.SuspendLayout()
        CType(Me.cmdHelpAverageLoad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel25.SuspendLayout()
        CType(Me.cmdHelpOperatingHoursPerPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel24.SuspendLayout()
        CType(Me.cmdHelpMotorEfficiency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel23.SuspendLayout()
        CType(Me.cmdHelpCompressorCapacity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel18.SuspendLayout()
        CType(Me.cmdHelpCaclulationMethodBasedOn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelOilCoolingType.SuspendLayout()
        CType(Me.cmdHelpOilCoolingType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel14.SuspendLayout()
        CType(Me.cmdHelpRefrigerantUsed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel12.SuspendLayout()
        CType(Me.cmdHelpCompressorType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanel1.SuspendLayout()
        Me.Panel32.SuspendLayout()
        CType(Me.cmdHelpTemperatureAtCompressorInlet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel29.SuspendLayout()
        CType(Me.cmdHelpSaturatedEvaporatorTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel30.SuspendLayout()
        CType(Me.cmdHelpEvaporatorPressure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel27.SuspendLayout()
        CType(Me.cmdHelpHeatIngress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel28.SuspendLayout()
        CType(Me.cmdHelpPressureDropInSuctionLine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel26.SuspendLayout()
        CType(Me.cmdHelpEvaporatorSuperheat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel15.SuspendLayout()
        CType(Me.cmdHelpSuctionPressure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanel3.SuspendLayout()
        Me.PanelOilReturnTemperature.SuspendLayout()
        CType(Me.cmdHelpOilReturnTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel33.SuspendLayout()
        CType(Me.cmdHelpCondenserSubcooling, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel34.SuspendLayout()
        CType(Me.cmdHelpCompressorDischargeTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel35.SuspendLayout()
        CType(Me.cmdHelpCompressorDischargePressure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel36.SuspendLayout()
        CType(Me.cmdHelpPressureDropInDischargeLine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel37.SuspendLayout()
        CType(Me.cmdHelpCondensingTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel38.SuspendLayout()
        CType(Me.cmdHelpCondenserPressure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelResults.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel2.Controls.Add(Me.UcCollapsiblePanel4)
        Me.FlowLayoutPanel2.Controls.Add(Me.UcCollapsiblePanel1)
        Me.FlowLayoutPanel2.Controls.Add(Me.UcCollapsiblePanel3)
        Me.FlowLayoutPanel2.Controls.Add(Me.PanelResults)
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(1, 37)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(763, 1033)
        Me.FlowLayoutPanel2.TabIndex = 0
        '
        'UcCollapsiblePanel4
        '
        Me.UcCollapsiblePanel4.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel4.CalculateDPIOffSet = False
        Me.UcCollapsiblePanel4.CanCopyImage = True
        Me.UcCollapsiblePanel4.Controls.Add(Me.PanelRefrigerationLoadReduction)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel21)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel1)
        Me.UcCollapsiblePanel4.Controls.Add(Me.PanelMotorSize)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel20)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel22)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel25)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel24)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel23)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel18)
        Me.UcCollapsiblePanel4.Controls.Add(Me.PanelOilCoolingType)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel14)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel12)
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
        Me.UcCollapsiblePanel4.HeaderTitle = "General Description"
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
        Me.UcCollapsiblePanel4.Size = New System.Drawing.Size(756, 330)
        Me.UcCollapsiblePanel4.TabIndex = 0
        '
        'PanelRefrigerationLoadReduction
        '
        Me.PanelRefrigerationLoadReduction.Controls.Add(Me.PictureBox1)
        Me.PanelRefrigerationLoadReduction.Controls.Add(Me.UcCoolRefrigerationLoadReduction)
        Me.PanelRefrigerationLoadReduction.Controls.Add(Me.lbRefrigerationLoadReduction)
        Me.PanelRefrigerationLoadReduction.Controls.Add(Me.tbProposedRefrigerationLoadReduction)
        Me.PanelRefrigerationLoadReduction.Location = New System.Drawing.Point(2, 212)
        Me.PanelRefrigerationLoadReduction.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelRefrigerationLoadReduction.Name = "PanelRefrigerationLoadReduction"
        Me.PanelRefrigerationLoadReduction.Size = New System.Drawing.Size(751, 21)
        Me.PanelRefrigerationLoadReduction.TabIndex = 784
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(737, 4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(12, 12)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 5
        Me.PictureBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox1, "Help")
        '
        'UcCoolRefrigerationLoadReduction
        '
        Me.UcCoolRefrigerationLoadReduction.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolRefrigerationLoadReduction.ConserveDefaultValue = False
        Me.UcCoolRefrigerationLoadReduction.DefaultValue = "TR"
        Me.UcCoolRefrigerationLoadReduction.IgnoreComboBox = False
        Me.UcCoolRefrigerationLoadReduction.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolRefrigerationLoadReduction.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolRefrigerationLoadReduction.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolRefrigerationLoadReduction.Name = "UcCoolRefrigerationLoadReduction"
        Me.UcCoolRefrigerationLoadReduction.ReadOnly = False
        Me.UcCoolRefrigerationLoadReduction.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolRefrigerationLoadReduction.TabIndex = 2
        Me.UcCoolRefrigerationLoadReduction.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbRefrigerationLoadReduction
        '
        Me.lbRefrigerationLoadReduction.AutoSize = True
        Me.lbRefrigerationLoadReduction.Location = New System.Drawing.Point(23, 3)
        Me.lbRefrigerationLoadReduction.Name = "lbRefrigerationLoadReduction"
        Me.lbRefrigerationLoadReduction.Size = New System.Drawing.Size(141, 13)
        Me.lbRefrigerationLoadReduction.TabIndex = 35
        Me.lbRefrigerationLoadReduction.Text = "Refrigeration load reduction"
        '
        'tbProposedRefrigerationLoadReduction
        '
        Me.tbProposedRefrigerationLoadReduction.AcceptsReturn = True
        Me.tbProposedRefrigerationLoadReduction.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedRefrigerationLoadReduction.Name = "tbProposedRefrigerationLoadReduction"
        Me.tbProposedRefrigerationLoadReduction.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedRefrigerationLoadReduction.TabIndex = 1
        Me.tbProposedRefrigerationLoadReduction.Tag = "proposed"
        Me.tbProposedRefrigerationLoadReduction.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.cmdProposedCalculAuto)
        Me.Panel21.Controls.Add(Me.cmdBaseCalculAuto)
        Me.Panel21.Controls.Add(Me.cmdHelpIsentropicEfficiencyAtAverageLoad)
        Me.Panel21.Controls.Add(Me.tbBaseIsentropicEfficiency)
        Me.Panel21.Controls.Add(Me.tbProposedIsentropicEfficiency)
        Me.Panel21.Controls.Add(Me.UcCoolCombobox4)
        Me.Panel21.Controls.Add(Me.Label47)
        Me.Panel21.Location = New System.Drawing.Point(2, 259)
        Me.Panel21.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(751, 21)
        Me.Panel21.TabIndex = 8
        '
        'cmdProposedCalculAuto
        '
        Me.cmdProposedCalculAuto.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdProposedCalculAuto.ForeColor = System.Drawing.Color.Black
        Me.cmdProposedCalculAuto.Location = New System.Drawing.Point(656, 0)
        Me.cmdProposedCalculAuto.Name = "cmdProposedCalculAuto"
        Me.cmdProposedCalculAuto.Size = New System.Drawing.Size(76, 21)
        Me.cmdProposedCalculAuto.TabIndex = 6
        Me.cmdProposedCalculAuto.Tag = "proposed"
        Me.cmdProposedCalculAuto.Text = "Automatic"
        '
        'cmdBaseCalculAuto
        '
        Me.cmdBaseCalculAuto.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdBaseCalculAuto.ForeColor = System.Drawing.Color.Black
        Me.cmdBaseCalculAuto.Location = New System.Drawing.Point(498, 0)
        Me.cmdBaseCalculAuto.Name = "cmdBaseCalculAuto"
        Me.cmdBaseCalculAuto.Size = New System.Drawing.Size(76, 21)
        Me.cmdBaseCalculAuto.TabIndex = 5
        Me.cmdBaseCalculAuto.Tag = "base"
        Me.cmdBaseCalculAuto.Text = "Automatic"
        '
        'cmdHelpIsentropicEfficiencyAtAverageLoad
        '
        Me.cmdHelpIsentropicEfficiencyAtAverageLoad.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpIsentropicEfficiencyAtAverageLoad.Image = CType(resources.GetObject("cmdHelpIsentropicEfficiencyAtAverageLoad.Image"), System.Drawing.Image)
        Me.cmdHelpIsentropicEfficiencyAtAverageLoad.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpIsentropicEfficiencyAtAverageLoad.Name = "cmdHelpIsentropicEfficiencyAtAverageLoad"
        Me.cmdHelpIsentropicEfficiencyAtAverageLoad.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpIsentropicEfficiencyAtAverageLoad.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpIsentropicEfficiencyAtAverageLoad.TabIndex = 4
        Me.cmdHelpIsentropicEfficiencyAtAverageLoad.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpIsentropicEfficiencyAtAverageLoad, "Help")
        '
        'tbBaseIsentropicEfficiency
        '
        Me.tbBaseIsentropicEfficiency.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseIsentropicEfficiency.Name = "tbBaseIsentropicEfficiency"
        Me.tbBaseIsentropicEfficiency.Size = New System.Drawing.Size(76, 20)
        Me.tbBaseIsentropicEfficiency.TabIndex = 0
        Me.tbBaseIsentropicEfficiency.Tag = "base"
        Me.tbBaseIsentropicEfficiency.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedIsentropicEfficiency
        '
        Me.tbProposedIsentropicEfficiency.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedIsentropicEfficiency.Name = "tbProposedIsentropicEfficiency"
        Me.tbProposedIsentropicEfficiency.Size = New System.Drawing.Size(76, 20)
        Me.tbProposedIsentropicEfficiency.TabIndex = 2
        Me.tbProposedIsentropicEfficiency.Tag = "proposed"
        Me.tbProposedIsentropicEfficiency.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UcCoolCombobox4
        '
        Me.UcCoolCombobox4.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolCombobox4.ConserveDefaultValue = False
        Me.UcCoolCombobox4.DefaultValue = "%"
        Me.UcCoolCombobox4.IgnoreComboBox = False
        Me.UcCoolCombobox4.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolCombobox4.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCombobox4.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolCombobox4.Name = "UcCoolCombobox4"
        Me.UcCoolCombobox4.ReadOnly = False
        Me.UcCoolCombobox4.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolCombobox4.TabIndex = 4
        Me.UcCoolCombobox4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(23, 3)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(181, 13)
        Me.Label47.TabIndex = 29
        Me.Label47.Text = "Isentropic efficency at average load"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmdHelpProposedBaseOnBaseCase)
        Me.Panel1.Controls.Add(Me.cbProposedBasedOnBaseCase)
        Me.Panel1.Controls.Add(Me.lbProposedCaseForTheSameRefrigerationSystem)
        Me.Panel1.Location = New System.Drawing.Point(2, 22)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(751, 21)
        Me.Panel1.TabIndex = 5
        '
        'cmdHelpProposedBaseOnBaseCase
        '
        Me.cmdHelpProposedBaseOnBaseCase.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpProposedBaseOnBaseCase.Image = CType(resources.GetObject("cmdHelpProposedBaseOnBaseCase.Image"), System.Drawing.Image)
        Me.cmdHelpProposedBaseOnBaseCase.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpProposedBaseOnBaseCase.Name = "cmdHelpProposedBaseOnBaseCase"
        Me.cmdHelpProposedBaseOnBaseCase.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpProposedBaseOnBaseCase.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpProposedBaseOnBaseCase.TabIndex = 61
        Me.cmdHelpProposedBaseOnBaseCase.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpProposedBaseOnBaseCase, "Help")
        '
        'cbProposedBasedOnBaseCase
        '
        Me.cbProposedBasedOnBaseCase.AutoSize = True
        Me.cbProposedBasedOnBaseCase.Location = New System.Drawing.Point(645, 4)
        Me.cbProposedBasedOnBaseCase.Name = "cbProposedBasedOnBaseCase"
        Me.cbProposedBasedOnBaseCase.Size = New System.Drawing.Size(15, 14)
        Me.cbProposedBasedOnBaseCase.TabIndex = 0
        Me.cbProposedBasedOnBaseCase.Tag = "proposed"
        Me.cbProposedBasedOnBaseCase.UseVisualStyleBackColor = True
        '
        'lbProposedCaseForTheSameRefrigerationSystem
        '
        Me.lbProposedCaseForTheSameRefrigerationSystem.AutoSize = True
        Me.lbProposedCaseForTheSameRefrigerationSystem.BackColor = System.Drawing.Color.Transparent
        Me.lbProposedCaseForTheSameRefrigerationSystem.Location = New System.Drawing.Point(23, 3)
        Me.lbProposedCaseForTheSameRefrigerationSystem.Name = "lbProposedCaseForTheSameRefrigerationSystem"
        Me.lbProposedCaseForTheSameRefrigerationSystem.Size = New System.Drawing.Size(241, 13)
        Me.lbProposedCaseForTheSameRefrigerationSystem.TabIndex = 169
        Me.lbProposedCaseForTheSameRefrigerationSystem.Tag = "proposed"
        Me.lbProposedCaseForTheSameRefrigerationSystem.Text = "Proposed case for the same refrigeration system"
        '
        'PanelMotorSize
        '
        Me.PanelMotorSize.Controls.Add(Me.tbBaseMotorSize)
        Me.PanelMotorSize.Controls.Add(Me.cmdHelpMotorSize)
        Me.PanelMotorSize.Controls.Add(Me.UcCoolMotorSize)
        Me.PanelMotorSize.Controls.Add(Me.Label1)
        Me.PanelMotorSize.Controls.Add(Me.tbProposedMotorSize)
        Me.PanelMotorSize.Location = New System.Drawing.Point(2, 142)
        Me.PanelMotorSize.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelMotorSize.Name = "PanelMotorSize"
        Me.PanelMotorSize.Size = New System.Drawing.Size(751, 21)
        Me.PanelMotorSize.TabIndex = 4
        '
        'tbBaseMotorSize
        '
        Me.tbBaseMotorSize.AcceptsReturn = True
        Me.tbBaseMotorSize.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseMotorSize.Name = "tbBaseMotorSize"
        Me.tbBaseMotorSize.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseMotorSize.TabIndex = 5
        Me.tbBaseMotorSize.Tag = "base"
        Me.tbBaseMotorSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdHelpMotorSize
        '
        Me.cmdHelpMotorSize.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpMotorSize.Image = CType(resources.GetObject("cmdHelpMotorSize.Image"), System.Drawing.Image)
        Me.cmdHelpMotorSize.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpMotorSize.Name = "cmdHelpMotorSize"
        Me.cmdHelpMotorSize.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpMotorSize.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpMotorSize.TabIndex = 3
        Me.cmdHelpMotorSize.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpMotorSize, "Help")
        '
        'UcCoolMotorSize
        '
        Me.UcCoolMotorSize.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolMotorSize.ConserveDefaultValue = False
        Me.UcCoolMotorSize.DefaultValue = "hp"
        Me.UcCoolMotorSize.IgnoreComboBox = False
        Me.UcCoolMotorSize.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolMotorSize.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolMotorSize.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolMotorSize.Name = "UcCoolMotorSize"
        Me.UcCoolMotorSize.ReadOnly = False
        Me.UcCoolMotorSize.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolMotorSize.TabIndex = 2
        Me.UcCoolMotorSize.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Motor size"
        '
        'tbProposedMotorSize
        '
        Me.tbProposedMotorSize.AcceptsReturn = True
        Me.tbProposedMotorSize.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedMotorSize.Name = "tbProposedMotorSize"
        Me.tbProposedMotorSize.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedMotorSize.TabIndex = 1
        Me.tbProposedMotorSize.Tag = "proposed"
        Me.tbProposedMotorSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.cmdHelpSpecificConsumptionAtAverageLoad)
        Me.Panel20.Controls.Add(Me.UcCoolSpecificConsumption)
        Me.Panel20.Controls.Add(Me.Label52)
        Me.Panel20.Controls.Add(Me.tbBaseSpecificConsumption)
        Me.Panel20.Controls.Add(Me.tbProposedSpecificConsumption)
        Me.Panel20.Location = New System.Drawing.Point(2, 282)
        Me.Panel20.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(751, 21)
        Me.Panel20.TabIndex = 9
        '
        'cmdHelpSpecificConsumptionAtAverageLoad
        '
        Me.cmdHelpSpecificConsumptionAtAverageLoad.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpSpecificConsumptionAtAverageLoad.Image = CType(resources.GetObject("cmdHelpSpecificConsumptionAtAverageLoad.Image"), System.Drawing.Image)
        Me.cmdHelpSpecificConsumptionAtAverageLoad.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpSpecificConsumptionAtAverageLoad.Name = "cmdHelpSpecificConsumptionAtAverageLoad"
        Me.cmdHelpSpecificConsumptionAtAverageLoad.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpSpecificConsumptionAtAverageLoad.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpSpecificConsumptionAtAverageLoad.TabIndex = 5
        Me.cmdHelpSpecificConsumptionAtAverageLoad.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpSpecificConsumptionAtAverageLoad, "Help")
        '
        'UcCoolSpecificConsumption
        '
        Me.UcCoolSpecificConsumption.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolSpecificConsumption.ConserveDefaultValue = False
        Me.UcCoolSpecificConsumption.DefaultValue = "BHP/TR"
        Me.UcCoolSpecificConsumption.IgnoreComboBox = False
        Me.UcCoolSpecificConsumption.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolSpecificConsumption.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolSpecificConsumption.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolSpecificConsumption.Name = "UcCoolSpecificConsumption"
        Me.UcCoolSpecificConsumption.ReadOnly = False
        Me.UcCoolSpecificConsumption.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolSpecificConsumption.TabIndex = 2
        Me.UcCoolSpecificConsumption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(23, 3)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(185, 13)
        Me.Label52.TabIndex = 32
        Me.Label52.Text = "Specific consumption at average load"
        '
        'tbBaseSpecificConsumption
        '
        Me.tbBaseSpecificConsumption.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseSpecificConsumption.Name = "tbBaseSpecificConsumption"
        Me.tbBaseSpecificConsumption.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseSpecificConsumption.TabIndex = 0
        Me.tbBaseSpecificConsumption.Tag = "base"
        Me.tbBaseSpecificConsumption.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedSpecificConsumption
        '
        Me.tbProposedSpecificConsumption.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedSpecificConsumption.Name = "tbProposedSpecificConsumption"
        Me.tbProposedSpecificConsumption.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedSpecificConsumption.TabIndex = 1
        Me.tbProposedSpecificConsumption.Tag = "proposed"
        Me.tbProposedSpecificConsumption.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel22
        '
        Me.Panel22.Controls.Add(Me.tbProposedAverageLoadCalculated)
        Me.Panel22.Controls.Add(Me.cmdHelpAverageLoad)
        Me.Panel22.Controls.Add(Me.UcCoolCombobox3)
        Me.Panel22.Controls.Add(Me.Label6)
        Me.Panel22.Controls.Add(Me.tbBaseAverageLoad)
        Me.Panel22.Controls.Add(Me.tbProposedAverageLoad)
        Me.Panel22.Location = New System.Drawing.Point(2, 236)
        Me.Panel22.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(751, 21)
        Me.Panel22.TabIndex = 7
        '
        'tbProposedAverageLoadCalculated
        '
        Me.tbProposedAverageLoadCalculated.AcceptsReturn = True
        Me.tbProposedAverageLoadCalculated.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedAverageLoadCalculated.Name = "tbProposedAverageLoadCalculated"
        Me.tbProposedAverageLoadCalculated.ReadOnly = True
        Me.tbProposedAverageLoadCalculated.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedAverageLoadCalculated.TabIndex = 17
        Me.tbProposedAverageLoadCalculated.Tag = "proposed"
        Me.tbProposedAverageLoadCalculated.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdHelpAverageLoad
        '
        Me.cmdHelpAverageLoad.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpAverageLoad.Image = CType(resources.GetObject("cmdHelpAverageLoad.Image"), System.Drawing.Image)
        Me.cmdHelpAverageLoad.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpAverageLoad.Name = "cmdHelpAverageLoad"
        Me.cmdHelpAverageLoad.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpAverageLoad.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpAverageLoad.TabIndex = 4
        Me.cmdHelpAverageLoad.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpAverageLoad, "Help")
        '
        'UcCoolCombobox3
        '
        Me.UcCoolCombobox3.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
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
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(23, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(71, 13)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Average load"
        '
        'tbBaseAverageLoad
        '
        Me.tbBaseAverageLoad.AcceptsReturn = True
        Me.tbBaseAverageLoad.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseAverageLoad.Name = "tbBaseAverageLoad"
        Me.tbBaseAverageLoad.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseAverageLoad.TabIndex = 0
        Me.tbBaseAverageLoad.Tag = "base"
        Me.tbBaseAverageLoad.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedAverageLoad
        '
        Me.tbProposedAverageLoad.AcceptsReturn = True
        Me.tbProposedAverageLoad.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedAverageLoad.Name = "tbProposedAverageLoad"
        Me.tbProposedAverageLoad.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedAverageLoad.TabIndex = 1
        Me.tbProposedAverageLoad.Tag = "proposed"
        Me.tbProposedAverageLoad.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel25
        '
        Me.Panel25.Controls.Add(Me.cmdHelpOperatingHoursPerPeriod)
        Me.Panel25.Controls.Add(Me.UcCoolCombobox6)
        Me.Panel25.Controls.Add(Me.Label69)
        Me.Panel25.Controls.Add(Me.tbBaseOperatingHours)
        Me.Panel25.Controls.Add(Me.tbProposedOperatingHours)
        Me.Panel25.Location = New System.Drawing.Point(2, 305)
        Me.Panel25.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(751, 21)
        Me.Panel25.TabIndex = 10
        '
        'cmdHelpOperatingHoursPerPeriod
        '
        Me.cmdHelpOperatingHoursPerPeriod.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpOperatingHoursPerPeriod.Image = CType(resources.GetObject("cmdHelpOperatingHoursPerPeriod.Image"), System.Drawing.Image)
        Me.cmdHelpOperatingHoursPerPeriod.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpOperatingHoursPerPeriod.Name = "cmdHelpOperatingHoursPerPeriod"
        Me.cmdHelpOperatingHoursPerPeriod.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpOperatingHoursPerPeriod.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpOperatingHoursPerPeriod.TabIndex = 5
        Me.cmdHelpOperatingHoursPerPeriod.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpOperatingHoursPerPeriod, "Help")
        '
        'UcCoolCombobox6
        '
        Me.UcCoolCombobox6.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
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
        Me.Label69.Size = New System.Drawing.Size(137, 13)
        Me.Label69.TabIndex = 35
        Me.Label69.Text = "Operating hours per period"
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
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.cmdHelpMotorEfficiency)
        Me.Panel24.Controls.Add(Me.UcCoolCombobox7)
        Me.Panel24.Controls.Add(Me.Label51)
        Me.Panel24.Controls.Add(Me.tbBaseMotorEfficiency)
        Me.Panel24.Controls.Add(Me.tbProposedMotorEfficiency)
        Me.Panel24.Location = New System.Drawing.Point(2, 165)
        Me.Panel24.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(751, 21)
        Me.Panel24.TabIndex = 5
        '
        'cmdHelpMotorEfficiency
        '
        Me.cmdHelpMotorEfficiency.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpMotorEfficiency.Image = CType(resources.GetObject("cmdHelpMotorEfficiency.Image"), System.Drawing.Image)
        Me.cmdHelpMotorEfficiency.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpMotorEfficiency.Name = "cmdHelpMotorEfficiency"
        Me.cmdHelpMotorEfficiency.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpMotorEfficiency.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpMotorEfficiency.TabIndex = 4
        Me.cmdHelpMotorEfficiency.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpMotorEfficiency, "Help")
        '
        'UcCoolCombobox7
        '
        Me.UcCoolCombobox7.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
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
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(23, 3)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(84, 13)
        Me.Label51.TabIndex = 8
        Me.Label51.Text = "Motor efficiency"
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
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.cmdHelpCompressorCapacity)
        Me.Panel23.Controls.Add(Me.UcCoolCompressorCapacity)
        Me.Panel23.Controls.Add(Me.tbBaseCompressorCapacity)
        Me.Panel23.Controls.Add(Me.tbProposedCompressorCapacity)
        Me.Panel23.Controls.Add(Me.Label83)
        Me.Panel23.Location = New System.Drawing.Point(2, 188)
        Me.Panel23.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(751, 21)
        Me.Panel23.TabIndex = 6
        '
        'cmdHelpCompressorCapacity
        '
        Me.cmdHelpCompressorCapacity.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCompressorCapacity.Image = CType(resources.GetObject("cmdHelpCompressorCapacity.Image"), System.Drawing.Image)
        Me.cmdHelpCompressorCapacity.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpCompressorCapacity.Name = "cmdHelpCompressorCapacity"
        Me.cmdHelpCompressorCapacity.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCompressorCapacity.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCompressorCapacity.TabIndex = 4
        Me.cmdHelpCompressorCapacity.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpCompressorCapacity, "Help")
        '
        'UcCoolCompressorCapacity
        '
        Me.UcCoolCompressorCapacity.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolCompressorCapacity.ConserveDefaultValue = False
        Me.UcCoolCompressorCapacity.DefaultValue = "TR"
        Me.UcCoolCompressorCapacity.IgnoreComboBox = False
        Me.UcCoolCompressorCapacity.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolCompressorCapacity.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCompressorCapacity.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolCompressorCapacity.Name = "UcCoolCompressorCapacity"
        Me.UcCoolCompressorCapacity.ReadOnly = False
        Me.UcCoolCompressorCapacity.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolCompressorCapacity.TabIndex = 2
        Me.UcCoolCompressorCapacity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbBaseCompressorCapacity
        '
        Me.tbBaseCompressorCapacity.AcceptsReturn = True
        Me.tbBaseCompressorCapacity.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseCompressorCapacity.Name = "tbBaseCompressorCapacity"
        Me.tbBaseCompressorCapacity.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseCompressorCapacity.TabIndex = 0
        Me.tbBaseCompressorCapacity.Tag = "base"
        Me.tbBaseCompressorCapacity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedCompressorCapacity
        '
        Me.tbProposedCompressorCapacity.AcceptsReturn = True
        Me.tbProposedCompressorCapacity.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedCompressorCapacity.Name = "tbProposedCompressorCapacity"
        Me.tbProposedCompressorCapacity.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedCompressorCapacity.TabIndex = 1
        Me.tbProposedCompressorCapacity.Tag = "proposed"
        Me.tbProposedCompressorCapacity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(23, 3)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(107, 13)
        Me.Label83.TabIndex = 105
        Me.Label83.Text = "Compressor capacity"
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.cmdHelpCaclulationMethodBasedOn)
        Me.Panel18.Controls.Add(Me.Label62)
        Me.Panel18.Controls.Add(Me.cboBaseCalculationMethod)
        Me.Panel18.Controls.Add(Me.cboProposedCalculationMethod)
        Me.Panel18.Location = New System.Drawing.Point(2, 118)
        Me.Panel18.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(751, 21)
        Me.Panel18.TabIndex = 3
        '
        'cmdHelpCaclulationMethodBasedOn
        '
        Me.cmdHelpCaclulationMethodBasedOn.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCaclulationMethodBasedOn.Image = CType(resources.GetObject("cmdHelpCaclulationMethodBasedOn.Image"), System.Drawing.Image)
        Me.cmdHelpCaclulationMethodBasedOn.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpCaclulationMethodBasedOn.Name = "cmdHelpCaclulationMethodBasedOn"
        Me.cmdHelpCaclulationMethodBasedOn.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCaclulationMethodBasedOn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCaclulationMethodBasedOn.TabIndex = 36
        Me.cmdHelpCaclulationMethodBasedOn.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpCaclulationMethodBasedOn, "Help")
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(23, 3)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(145, 13)
        Me.Label62.TabIndex = 33
        Me.Label62.Text = "Calculation method based on"
        '
        'cboBaseCalculationMethod
        '
        Me.cboBaseCalculationMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseCalculationMethod.FormattingEnabled = True
        Me.cboBaseCalculationMethod.Location = New System.Drawing.Point(421, 0)
        Me.cboBaseCalculationMethod.Name = "cboBaseCalculationMethod"
        Me.cboBaseCalculationMethod.Size = New System.Drawing.Size(152, 21)
        Me.cboBaseCalculationMethod.TabIndex = 0
        Me.cboBaseCalculationMethod.Tag = "base"
        '
        'cboProposedCalculationMethod
        '
        Me.cboProposedCalculationMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProposedCalculationMethod.FormattingEnabled = True
        Me.cboProposedCalculationMethod.Location = New System.Drawing.Point(579, 0)
        Me.cboProposedCalculationMethod.Name = "cboProposedCalculationMethod"
        Me.cboProposedCalculationMethod.Size = New System.Drawing.Size(152, 21)
        Me.cboProposedCalculationMethod.TabIndex = 1
        Me.cboProposedCalculationMethod.Tag = "proposed"
        '
        'PanelOilCoolingType
        '
        Me.PanelOilCoolingType.Controls.Add(Me.cmdHelpOilCoolingType)
        Me.PanelOilCoolingType.Controls.Add(Me.lbBaseOil_Cooling)
        Me.PanelOilCoolingType.Controls.Add(Me.cboBaseOilCoolingType)
        Me.PanelOilCoolingType.Controls.Add(Me.cboProposedOilCoolingType)
        Me.PanelOilCoolingType.Location = New System.Drawing.Point(2, 94)
        Me.PanelOilCoolingType.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelOilCoolingType.Name = "PanelOilCoolingType"
        Me.PanelOilCoolingType.Size = New System.Drawing.Size(751, 21)
        Me.PanelOilCoolingType.TabIndex = 2
        '
        'cmdHelpOilCoolingType
        '
        Me.cmdHelpOilCoolingType.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpOilCoolingType.Image = CType(resources.GetObject("cmdHelpOilCoolingType.Image"), System.Drawing.Image)
        Me.cmdHelpOilCoolingType.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpOilCoolingType.Name = "cmdHelpOilCoolingType"
        Me.cmdHelpOilCoolingType.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpOilCoolingType.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpOilCoolingType.TabIndex = 37
        Me.cmdHelpOilCoolingType.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpOilCoolingType, "Help")
        '
        'lbBaseOil_Cooling
        '
        Me.lbBaseOil_Cooling.AutoSize = True
        Me.lbBaseOil_Cooling.Location = New System.Drawing.Point(23, 3)
        Me.lbBaseOil_Cooling.Name = "lbBaseOil_Cooling"
        Me.lbBaseOil_Cooling.Size = New System.Drawing.Size(80, 13)
        Me.lbBaseOil_Cooling.TabIndex = 13
        Me.lbBaseOil_Cooling.Text = "Oil cooling type"
        '
        'cboBaseOilCoolingType
        '
        Me.cboBaseOilCoolingType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseOilCoolingType.DropDownWidth = 200
        Me.cboBaseOilCoolingType.FormattingEnabled = True
        Me.cboBaseOilCoolingType.Location = New System.Drawing.Point(421, 0)
        Me.cboBaseOilCoolingType.Name = "cboBaseOilCoolingType"
        Me.cboBaseOilCoolingType.Size = New System.Drawing.Size(152, 21)
        Me.cboBaseOilCoolingType.TabIndex = 0
        Me.cboBaseOilCoolingType.Tag = "base"
        '
        'cboProposedOilCoolingType
        '
        Me.cboProposedOilCoolingType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProposedOilCoolingType.FormattingEnabled = True
        Me.cboProposedOilCoolingType.Location = New System.Drawing.Point(579, 0)
        Me.cboProposedOilCoolingType.Name = "cboProposedOilCoolingType"
        Me.cboProposedOilCoolingType.Size = New System.Drawing.Size(152, 21)
        Me.cboProposedOilCoolingType.TabIndex = 1
        Me.cboProposedOilCoolingType.Tag = "proposed"
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.cmdHelpRefrigerantUsed)
        Me.Panel14.Controls.Add(Me.Label3)
        Me.Panel14.Controls.Add(Me.cboBaseRefrigerant)
        Me.Panel14.Controls.Add(Me.cboProposedRefrigerant)
        Me.Panel14.Location = New System.Drawing.Point(2, 70)
        Me.Panel14.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(751, 21)
        Me.Panel14.TabIndex = 1
        '
        'cmdHelpRefrigerantUsed
        '
        Me.cmdHelpRefrigerantUsed.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpRefrigerantUsed.Image = CType(resources.GetObject("cmdHelpRefrigerantUsed.Image"), System.Drawing.Image)
        Me.cmdHelpRefrigerantUsed.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpRefrigerantUsed.Name = "cmdHelpRefrigerantUsed"
        Me.cmdHelpRefrigerantUsed.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpRefrigerantUsed.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpRefrigerantUsed.TabIndex = 38
        Me.cmdHelpRefrigerantUsed.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpRefrigerantUsed, "Help")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(23, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Refrigerant used"
        '
        'cboBaseRefrigerant
        '
        Me.cboBaseRefrigerant.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseRefrigerant.FormattingEnabled = True
        Me.cboBaseRefrigerant.Location = New System.Drawing.Point(421, 0)
        Me.cboBaseRefrigerant.Name = "cboBaseRefrigerant"
        Me.cboBaseRefrigerant.Size = New System.Drawing.Size(152, 21)
        Me.cboBaseRefrigerant.TabIndex = 0
        Me.cboBaseRefrigerant.Tag = "base"
        '
        'cboProposedRefrigerant
        '
        Me.cboProposedRefrigerant.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProposedRefrigerant.FormattingEnabled = True
        Me.cboProposedRefrigerant.Location = New System.Drawing.Point(579, 0)
        Me.cboProposedRefrigerant.Name = "cboProposedRefrigerant"
        Me.cboProposedRefrigerant.Size = New System.Drawing.Size(152, 21)
        Me.cboProposedRefrigerant.TabIndex = 1
        Me.cboProposedRefrigerant.Tag = "proposed"
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.cmdHelpCompressorType)
        Me.Panel12.Controls.Add(Me.Label2)
        Me.Panel12.Controls.Add(Me.cboBaseCompressorType)
        Me.Panel12.Controls.Add(Me.cboProposedCompressorType)
        Me.Panel12.Location = New System.Drawing.Point(2, 46)
        Me.Panel12.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(751, 21)
        Me.Panel12.TabIndex = 0
        '
        'cmdHelpCompressorType
        '
        Me.cmdHelpCompressorType.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCompressorType.Image = CType(resources.GetObject("cmdHelpCompressorType.Image"), System.Drawing.Image)
        Me.cmdHelpCompressorType.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpCompressorType.Name = "cmdHelpCompressorType"
        Me.cmdHelpCompressorType.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCompressorType.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCompressorType.TabIndex = 38
        Me.cmdHelpCompressorType.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpCompressorType, "Help")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Compressor type"
        '
        'cboBaseCompressorType
        '
        Me.cboBaseCompressorType.BackColor = System.Drawing.SystemColors.Window
        Me.cboBaseCompressorType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseCompressorType.FormattingEnabled = True
        Me.cboBaseCompressorType.Location = New System.Drawing.Point(421, 0)
        Me.cboBaseCompressorType.Name = "cboBaseCompressorType"
        Me.cboBaseCompressorType.Size = New System.Drawing.Size(152, 21)
        Me.cboBaseCompressorType.TabIndex = 0
        Me.cboBaseCompressorType.Tag = "base"
        '
        'cboProposedCompressorType
        '
        Me.cboProposedCompressorType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProposedCompressorType.FormattingEnabled = True
        Me.cboProposedCompressorType.Location = New System.Drawing.Point(579, 0)
        Me.cboProposedCompressorType.Name = "cboProposedCompressorType"
        Me.cboProposedCompressorType.Size = New System.Drawing.Size(152, 21)
        Me.cboProposedCompressorType.TabIndex = 1
        Me.cboProposedCompressorType.Tag = "proposed"
        '
        'UcCollapsiblePanel1
        '
        Me.UcCollapsiblePanel1.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel1.CalculateDPIOffSet = False
        Me.UcCollapsiblePanel1.CanCopyImage = True
        Me.UcCollapsiblePanel1.Controls.Add(Me.Panel32)
        Me.UcCollapsiblePanel1.Controls.Add(Me.Panel29)
        Me.UcCollapsiblePanel1.Controls.Add(Me.Panel30)
        Me.UcCollapsiblePanel1.Controls.Add(Me.Panel27)
        Me.UcCollapsiblePanel1.Controls.Add(Me.Panel28)
        Me.UcCollapsiblePanel1.Controls.Add(Me.Panel26)
        Me.UcCollapsiblePanel1.Controls.Add(Me.Panel15)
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
        Me.UcCollapsiblePanel1.HeaderTitle = "Suction Condition"
        Me.UcCollapsiblePanel1.IsCollapisble = True
        Me.UcCollapsiblePanel1.IsExpanded = True
        Me.UcCollapsiblePanel1.Location = New System.Drawing.Point(3, 339)
        Me.UcCollapsiblePanel1.MarginCol1 = 343
        Me.UcCollapsiblePanel1.MarginCol2 = 472
        Me.UcCollapsiblePanel1.MarginCol3 = 621
        Me.UcCollapsiblePanel1.MarginCol4 = 700
        Me.UcCollapsiblePanel1.MarginTitle = 24
        Me.UcCollapsiblePanel1.Name = "UcCollapsiblePanel1"
        Me.HelpProvider1.SetShowHelp(Me.UcCollapsiblePanel1, False)
        Me.UcCollapsiblePanel1.ShowHelp = False
        Me.UcCollapsiblePanel1.ShowMaximize = False
        Me.UcCollapsiblePanel1.Size = New System.Drawing.Size(756, 193)
        Me.UcCollapsiblePanel1.TabIndex = 1
        '
        'Panel32
        '
        Me.Panel32.Controls.Add(Me.cmdHelpTemperatureAtCompressorInlet)
        Me.Panel32.Controls.Add(Me.UcCoolTemperatureAtCompressorInlet)
        Me.Panel32.Controls.Add(Me.tbBaseTemperatureCompressorInlet)
        Me.Panel32.Controls.Add(Me.Label58)
        Me.Panel32.Controls.Add(Me.tbProposedTemperatureCompressorInlet)
        Me.Panel32.Location = New System.Drawing.Point(2, 168)
        Me.Panel32.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(751, 21)
        Me.Panel32.TabIndex = 6
        '
        'cmdHelpTemperatureAtCompressorInlet
        '
        Me.cmdHelpTemperatureAtCompressorInlet.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpTemperatureAtCompressorInlet.Image = CType(resources.GetObject("cmdHelpTemperatureAtCompressorInlet.Image"), System.Drawing.Image)
        Me.cmdHelpTemperatureAtCompressorInlet.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpTemperatureAtCompressorInlet.Name = "cmdHelpTemperatureAtCompressorInlet"
        Me.cmdHelpTemperatureAtCompressorInlet.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpTemperatureAtCompressorInlet.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpTemperatureAtCompressorInlet.TabIndex = 56
        Me.cmdHelpTemperatureAtCompressorInlet.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpTemperatureAtCompressorInlet, "Help")
        '
        'UcCoolTemperatureAtCompressorInlet
        '
        Me.UcCoolTemperatureAtCompressorInlet.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolTemperatureAtCompressorInlet.ConserveDefaultValue = False
        Me.UcCoolTemperatureAtCompressorInlet.DefaultValue = "°C"
        Me.UcCoolTemperatureAtCompressorInlet.IgnoreComboBox = False
        Me.UcCoolTemperatureAtCompressorInlet.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolTemperatureAtCompressorInlet.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolTemperatureAtCompressorInlet.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolTemperatureAtCompressorInlet.Name = "UcCoolTemperatureAtCompressorInlet"
        Me.UcCoolTemperatureAtCompressorInlet.ReadOnly = False
        Me.UcCoolTemperatureAtCompressorInlet.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolTemperatureAtCompressorInlet.TabIndex = 2
        Me.UcCoolTemperatureAtCompressorInlet.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbBaseTemperatureCompressorInlet
        '
        Me.tbBaseTemperatureCompressorInlet.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseTemperatureCompressorInlet.Name = "tbBaseTemperatureCompressorInlet"
        Me.tbBaseTemperatureCompressorInlet.ReadOnly = True
        Me.tbBaseTemperatureCompressorInlet.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseTemperatureCompressorInlet.TabIndex = 0
        Me.tbBaseTemperatureCompressorInlet.Tag = "base"
        Me.tbBaseTemperatureCompressorInlet.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(23, 3)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(163, 13)
        Me.Label58.TabIndex = 51
        Me.Label58.Text = "Temperature at compressor inlet"
        '
        'tbProposedTemperatureCompressorInlet
        '
        Me.tbProposedTemperatureCompressorInlet.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedTemperatureCompressorInlet.Name = "tbProposedTemperatureCompressorInlet"
        Me.tbProposedTemperatureCompressorInlet.ReadOnly = True
        Me.tbProposedTemperatureCompressorInlet.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedTemperatureCompressorInlet.TabIndex = 1
        Me.tbProposedTemperatureCompressorInlet.Tag = "proposed"
        Me.tbProposedTemperatureCompressorInlet.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel29
        '
        Me.Panel29.Controls.Add(Me.cmdHelpSaturatedEvaporatorTemperature)
        Me.Panel29.Controls.Add(Me.UcCoolSaturatedEvaporatorTemperature)
        Me.Panel29.Controls.Add(Me.txtBaseSaturatedEvaporatorTemp)
        Me.Panel29.Controls.Add(Me.txtProposedSaturatedEvaporatorTemp)
        Me.Panel29.Controls.Add(Me.Label36)
        Me.Panel29.Location = New System.Drawing.Point(2, 144)
        Me.Panel29.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(751, 21)
        Me.Panel29.TabIndex = 5
        '
        'cmdHelpSaturatedEvaporatorTemperature
        '
        Me.cmdHelpSaturatedEvaporatorTemperature.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpSaturatedEvaporatorTemperature.Image = CType(resources.GetObject("cmdHelpSaturatedEvaporatorTemperature.Image"), System.Drawing.Image)
        Me.cmdHelpSaturatedEvaporatorTemperature.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpSaturatedEvaporatorTemperature.Name = "cmdHelpSaturatedEvaporatorTemperature"
        Me.cmdHelpSaturatedEvaporatorTemperature.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpSaturatedEvaporatorTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpSaturatedEvaporatorTemperature.TabIndex = 55
        Me.cmdHelpSaturatedEvaporatorTemperature.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpSaturatedEvaporatorTemperature, "Help")
        '
        'UcCoolSaturatedEvaporatorTemperature
        '
        Me.UcCoolSaturatedEvaporatorTemperature.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolSaturatedEvaporatorTemperature.ConserveDefaultValue = False
        Me.UcCoolSaturatedEvaporatorTemperature.DefaultValue = "°C"
        Me.UcCoolSaturatedEvaporatorTemperature.IgnoreComboBox = False
        Me.UcCoolSaturatedEvaporatorTemperature.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolSaturatedEvaporatorTemperature.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolSaturatedEvaporatorTemperature.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolSaturatedEvaporatorTemperature.Name = "UcCoolSaturatedEvaporatorTemperature"
        Me.UcCoolSaturatedEvaporatorTemperature.ReadOnly = False
        Me.UcCoolSaturatedEvaporatorTemperature.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolSaturatedEvaporatorTemperature.TabIndex = 2
        Me.UcCoolSaturatedEvaporatorTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtBaseSaturatedEvaporatorTemp
        '
        Me.txtBaseSaturatedEvaporatorTemp.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseSaturatedEvaporatorTemp.Name = "txtBaseSaturatedEvaporatorTemp"
        Me.txtBaseSaturatedEvaporatorTemp.ReadOnly = True
        Me.txtBaseSaturatedEvaporatorTemp.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseSaturatedEvaporatorTemp.TabIndex = 0
        Me.txtBaseSaturatedEvaporatorTemp.Tag = "base"
        Me.txtBaseSaturatedEvaporatorTemp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedSaturatedEvaporatorTemp
        '
        Me.txtProposedSaturatedEvaporatorTemp.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedSaturatedEvaporatorTemp.Name = "txtProposedSaturatedEvaporatorTemp"
        Me.txtProposedSaturatedEvaporatorTemp.ReadOnly = True
        Me.txtProposedSaturatedEvaporatorTemp.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedSaturatedEvaporatorTemp.TabIndex = 1
        Me.txtProposedSaturatedEvaporatorTemp.Tag = "proposed"
        Me.txtProposedSaturatedEvaporatorTemp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(23, 3)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(175, 13)
        Me.Label36.TabIndex = 45
        Me.Label36.Text = "Saturated evaporator temperature"
        '
        'Panel30
        '
        Me.Panel30.Controls.Add(Me.tbBaseEvaporatorPressure)
        Me.Panel30.Controls.Add(Me.cmdHelpEvaporatorPressure)
        Me.Panel30.Controls.Add(Me.UcCoolEvaporatorPressure)
        Me.Panel30.Controls.Add(Me.Label76)
        Me.Panel30.Controls.Add(Me.tbProposedEvaporatorPressure)
        Me.Panel30.Location = New System.Drawing.Point(2, 120)
        Me.Panel30.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(751, 21)
        Me.Panel30.TabIndex = 4
        '
        'tbBaseEvaporatorPressure
        '
        Me.tbBaseEvaporatorPressure.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseEvaporatorPressure.Name = "tbBaseEvaporatorPressure"
        Me.tbBaseEvaporatorPressure.ReadOnly = True
        Me.tbBaseEvaporatorPressure.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseEvaporatorPressure.TabIndex = 55
        Me.tbBaseEvaporatorPressure.Tag = "proposed"
        Me.tbBaseEvaporatorPressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdHelpEvaporatorPressure
        '
        Me.cmdHelpEvaporatorPressure.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpEvaporatorPressure.Image = CType(resources.GetObject("cmdHelpEvaporatorPressure.Image"), System.Drawing.Image)
        Me.cmdHelpEvaporatorPressure.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpEvaporatorPressure.Name = "cmdHelpEvaporatorPressure"
        Me.cmdHelpEvaporatorPressure.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpEvaporatorPressure.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpEvaporatorPressure.TabIndex = 49
        Me.cmdHelpEvaporatorPressure.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpEvaporatorPressure, "Help")
        '
        'UcCoolEvaporatorPressure
        '
        Me.UcCoolEvaporatorPressure.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolEvaporatorPressure.ConserveDefaultValue = False
        Me.UcCoolEvaporatorPressure.DefaultValue = "psig"
        Me.UcCoolEvaporatorPressure.IgnoreComboBox = False
        Me.UcCoolEvaporatorPressure.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolEvaporatorPressure.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolEvaporatorPressure.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolEvaporatorPressure.Name = "UcCoolEvaporatorPressure"
        Me.UcCoolEvaporatorPressure.ReadOnly = False
        Me.UcCoolEvaporatorPressure.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolEvaporatorPressure.TabIndex = 2
        Me.UcCoolEvaporatorPressure.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(23, 3)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(106, 13)
        Me.Label76.TabIndex = 54
        Me.Label76.Text = "Evaporator pressure"
        '
        'tbProposedEvaporatorPressure
        '
        Me.tbProposedEvaporatorPressure.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedEvaporatorPressure.Name = "tbProposedEvaporatorPressure"
        Me.tbProposedEvaporatorPressure.ReadOnly = True
        Me.tbProposedEvaporatorPressure.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedEvaporatorPressure.TabIndex = 1
        Me.tbProposedEvaporatorPressure.Tag = "proposed"
        Me.tbProposedEvaporatorPressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel27
        '
        Me.Panel27.Controls.Add(Me.cmdHelpHeatIngress)
        Me.Panel27.Controls.Add(Me.UcCoolHeatIngress)
        Me.Panel27.Controls.Add(Me.tbBaseHeatIngress)
        Me.Panel27.Controls.Add(Me.tbProposedHeatIngress)
        Me.Panel27.Controls.Add(Me.Label39)
        Me.Panel27.Location = New System.Drawing.Point(2, 96)
        Me.Panel27.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(751, 21)
        Me.Panel27.TabIndex = 3
        '
        'cmdHelpHeatIngress
        '
        Me.cmdHelpHeatIngress.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpHeatIngress.Image = CType(resources.GetObject("cmdHelpHeatIngress.Image"), System.Drawing.Image)
        Me.cmdHelpHeatIngress.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpHeatIngress.Name = "cmdHelpHeatIngress"
        Me.cmdHelpHeatIngress.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpHeatIngress.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpHeatIngress.TabIndex = 48
        Me.cmdHelpHeatIngress.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpHeatIngress, "Help")
        '
        'UcCoolHeatIngress
        '
        Me.UcCoolHeatIngress.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolHeatIngress.ConserveDefaultValue = False
        Me.UcCoolHeatIngress.DefaultValue = "°C"
        Me.UcCoolHeatIngress.IgnoreComboBox = False
        Me.UcCoolHeatIngress.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolHeatIngress.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolHeatIngress.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolHeatIngress.Name = "UcCoolHeatIngress"
        Me.UcCoolHeatIngress.ReadOnly = False
        Me.UcCoolHeatIngress.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolHeatIngress.TabIndex = 2
        Me.UcCoolHeatIngress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbBaseHeatIngress
        '
        Me.tbBaseHeatIngress.Location = New System.Drawing.Point(421, 1)
        Me.tbBaseHeatIngress.Name = "tbBaseHeatIngress"
        Me.tbBaseHeatIngress.Size = New System.Drawing.Size(153, 20)
        Me.tbBaseHeatIngress.TabIndex = 0
        Me.tbBaseHeatIngress.Tag = "base"
        Me.tbBaseHeatIngress.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedHeatIngress
        '
        Me.tbProposedHeatIngress.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedHeatIngress.Name = "tbProposedHeatIngress"
        Me.tbProposedHeatIngress.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedHeatIngress.TabIndex = 1
        Me.tbProposedHeatIngress.Tag = "proposed"
        Me.tbProposedHeatIngress.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(23, 3)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(67, 13)
        Me.Label39.TabIndex = 48
        Me.Label39.Text = "Heat ingress"
        '
        'Panel28
        '
        Me.Panel28.Controls.Add(Me.cmdHelpPressureDropInSuctionLine)
        Me.Panel28.Controls.Add(Me.UcCoolPressureDropInSuctionLine)
        Me.Panel28.Controls.Add(Me.tbBasePressureDropInSuctionLine)
        Me.Panel28.Controls.Add(Me.tbProposedPressureDropInSuctionLine)
        Me.Panel28.Controls.Add(Me.lbPaSuctionLosses)
        Me.Panel28.Location = New System.Drawing.Point(2, 72)
        Me.Panel28.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(751, 21)
        Me.Panel28.TabIndex = 2
        '
        'cmdHelpPressureDropInSuctionLine
        '
        Me.cmdHelpPressureDropInSuctionLine.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpPressureDropInSuctionLine.Image = CType(resources.GetObject("cmdHelpPressureDropInSuctionLine.Image"), System.Drawing.Image)
        Me.cmdHelpPressureDropInSuctionLine.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpPressureDropInSuctionLine.Name = "cmdHelpPressureDropInSuctionLine"
        Me.cmdHelpPressureDropInSuctionLine.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpPressureDropInSuctionLine.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpPressureDropInSuctionLine.TabIndex = 47
        Me.cmdHelpPressureDropInSuctionLine.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpPressureDropInSuctionLine, "Help")
        '
        'UcCoolPressureDropInSuctionLine
        '
        Me.UcCoolPressureDropInSuctionLine.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolPressureDropInSuctionLine.ConserveDefaultValue = False
        Me.UcCoolPressureDropInSuctionLine.DefaultValue = "psi"
        Me.UcCoolPressureDropInSuctionLine.IgnoreComboBox = False
        Me.UcCoolPressureDropInSuctionLine.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolPressureDropInSuctionLine.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolPressureDropInSuctionLine.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolPressureDropInSuctionLine.Name = "UcCoolPressureDropInSuctionLine"
        Me.UcCoolPressureDropInSuctionLine.ReadOnly = False
        Me.UcCoolPressureDropInSuctionLine.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolPressureDropInSuctionLine.TabIndex = 2
        Me.UcCoolPressureDropInSuctionLine.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbBasePressureDropInSuctionLine
        '
        Me.tbBasePressureDropInSuctionLine.Location = New System.Drawing.Point(421, 0)
        Me.tbBasePressureDropInSuctionLine.Name = "tbBasePressureDropInSuctionLine"
        Me.tbBasePressureDropInSuctionLine.Size = New System.Drawing.Size(152, 20)
        Me.tbBasePressureDropInSuctionLine.TabIndex = 0
        Me.tbBasePressureDropInSuctionLine.Tag = "base"
        Me.tbBasePressureDropInSuctionLine.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedPressureDropInSuctionLine
        '
        Me.tbProposedPressureDropInSuctionLine.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedPressureDropInSuctionLine.Name = "tbProposedPressureDropInSuctionLine"
        Me.tbProposedPressureDropInSuctionLine.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedPressureDropInSuctionLine.TabIndex = 1
        Me.tbProposedPressureDropInSuctionLine.Tag = "proposed"
        Me.tbProposedPressureDropInSuctionLine.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbPaSuctionLosses
        '
        Me.lbPaSuctionLosses.AutoSize = True
        Me.lbPaSuctionLosses.Location = New System.Drawing.Point(23, 3)
        Me.lbPaSuctionLosses.Name = "lbPaSuctionLosses"
        Me.lbPaSuctionLosses.Size = New System.Drawing.Size(141, 13)
        Me.lbPaSuctionLosses.TabIndex = 47
        Me.lbPaSuctionLosses.Text = "Pressure drop in suction line"
        '
        'Panel26
        '
        Me.Panel26.Controls.Add(Me.cmdHelpEvaporatorSuperheat)
        Me.Panel26.Controls.Add(Me.UcCoolEvaporatorSuperheat)
        Me.Panel26.Controls.Add(Me.tbBaseEvaporatorSuperheat)
        Me.Panel26.Controls.Add(Me.tbProposedEvaporatorSuperheat)
        Me.Panel26.Controls.Add(Me.Label37)
        Me.Panel26.Location = New System.Drawing.Point(2, 48)
        Me.Panel26.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(751, 21)
        Me.Panel26.TabIndex = 1
        '
        'cmdHelpEvaporatorSuperheat
        '
        Me.cmdHelpEvaporatorSuperheat.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpEvaporatorSuperheat.Image = CType(resources.GetObject("cmdHelpEvaporatorSuperheat.Image"), System.Drawing.Image)
        Me.cmdHelpEvaporatorSuperheat.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpEvaporatorSuperheat.Name = "cmdHelpEvaporatorSuperheat"
        Me.cmdHelpEvaporatorSuperheat.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpEvaporatorSuperheat.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpEvaporatorSuperheat.TabIndex = 45
        Me.cmdHelpEvaporatorSuperheat.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpEvaporatorSuperheat, "Help")
        '
        'UcCoolEvaporatorSuperheat
        '
        Me.UcCoolEvaporatorSuperheat.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolEvaporatorSuperheat.ConserveDefaultValue = False
        Me.UcCoolEvaporatorSuperheat.DefaultValue = "°C"
        Me.UcCoolEvaporatorSuperheat.IgnoreComboBox = False
        Me.UcCoolEvaporatorSuperheat.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolEvaporatorSuperheat.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolEvaporatorSuperheat.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolEvaporatorSuperheat.Name = "UcCoolEvaporatorSuperheat"
        Me.UcCoolEvaporatorSuperheat.ReadOnly = False
        Me.UcCoolEvaporatorSuperheat.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolEvaporatorSuperheat.TabIndex = 2
        Me.UcCoolEvaporatorSuperheat.Tag = "CoolCombobox"
        Me.UcCoolEvaporatorSuperheat.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbBaseEvaporatorSuperheat
        '
        Me.tbBaseEvaporatorSuperheat.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseEvaporatorSuperheat.Name = "tbBaseEvaporatorSuperheat"
        Me.tbBaseEvaporatorSuperheat.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseEvaporatorSuperheat.TabIndex = 0
        Me.tbBaseEvaporatorSuperheat.Tag = "base"
        Me.tbBaseEvaporatorSuperheat.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedEvaporatorSuperheat
        '
        Me.tbProposedEvaporatorSuperheat.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedEvaporatorSuperheat.Name = "tbProposedEvaporatorSuperheat"
        Me.tbProposedEvaporatorSuperheat.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedEvaporatorSuperheat.TabIndex = 1
        Me.tbProposedEvaporatorSuperheat.Tag = "proposed"
        Me.tbProposedEvaporatorSuperheat.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(23, 3)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(113, 13)
        Me.Label37.TabIndex = 46
        Me.Label37.Text = "Evaporator superheat"
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.cmdHelpSuctionPressure)
        Me.Panel15.Controls.Add(Me.UcCoolSuctionPressure)
        Me.Panel15.Controls.Add(Me.Label35)
        Me.Panel15.Controls.Add(Me.tbBaseSuctionPressure)
        Me.Panel15.Controls.Add(Me.tbProposedSuctionPressure)
        Me.Panel15.Location = New System.Drawing.Point(2, 24)
        Me.Panel15.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(751, 21)
        Me.Panel15.TabIndex = 0
        '
        'cmdHelpSuctionPressure
        '
        Me.cmdHelpSuctionPressure.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpSuctionPressure.Image = CType(resources.GetObject("cmdHelpSuctionPressure.Image"), System.Drawing.Image)
        Me.cmdHelpSuctionPressure.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpSuctionPressure.Name = "cmdHelpSuctionPressure"
        Me.cmdHelpSuctionPressure.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpSuctionPressure.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpSuctionPressure.TabIndex = 39
        Me.cmdHelpSuctionPressure.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpSuctionPressure, "Help")
        '
        'UcCoolSuctionPressure
        '
        Me.UcCoolSuctionPressure.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolSuctionPressure.ConserveDefaultValue = False
        Me.UcCoolSuctionPressure.DefaultValue = "psig"
        Me.UcCoolSuctionPressure.IgnoreComboBox = False
        Me.UcCoolSuctionPressure.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolSuctionPressure.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolSuctionPressure.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolSuctionPressure.Name = "UcCoolSuctionPressure"
        Me.UcCoolSuctionPressure.ReadOnly = False
        Me.UcCoolSuctionPressure.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolSuctionPressure.TabIndex = 2
        Me.UcCoolSuctionPressure.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(23, 3)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(87, 13)
        Me.Label35.TabIndex = 44
        Me.Label35.Text = "Suction pressure"
        '
        'tbBaseSuctionPressure
        '
        Me.tbBaseSuctionPressure.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseSuctionPressure.Name = "tbBaseSuctionPressure"
        Me.tbBaseSuctionPressure.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseSuctionPressure.TabIndex = 0
        Me.tbBaseSuctionPressure.Tag = "base"
        Me.tbBaseSuctionPressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedSuctionPressure
        '
        Me.tbProposedSuctionPressure.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedSuctionPressure.Name = "tbProposedSuctionPressure"
        Me.tbProposedSuctionPressure.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedSuctionPressure.TabIndex = 1
        Me.tbProposedSuctionPressure.Tag = "proposed"
        Me.tbProposedSuctionPressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UcCollapsiblePanel3
        '
        Me.UcCollapsiblePanel3.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel3.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel3.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel3.CalculateDPIOffSet = False
        Me.UcCollapsiblePanel3.CanCopyImage = True
        Me.UcCollapsiblePanel3.Controls.Add(Me.PanelOilReturnTemperature)
        Me.UcCollapsiblePanel3.Controls.Add(Me.Panel33)
        Me.UcCollapsiblePanel3.Controls.Add(Me.Panel34)
        Me.UcCollapsiblePanel3.Controls.Add(Me.Panel35)
        Me.UcCollapsiblePanel3.Controls.Add(Me.Panel36)
        Me.UcCollapsiblePanel3.Controls.Add(Me.Panel37)
        Me.UcCollapsiblePanel3.Controls.Add(Me.Panel38)
        Me.UcCollapsiblePanel3.Curvature = 10
        Me.UcCollapsiblePanel3.CurveMode = CustomPanelControl.CornerCurveMode.All
        Me.UcCollapsiblePanel3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel3.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.UcCollapsiblePanel3.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanel3.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel3.HeaderCol1 = "Unit"
        Me.UcCollapsiblePanel3.HeaderCol2 = "Base Case"
        Me.UcCollapsiblePanel3.HeaderCol3 = "Proposed Case"
        Me.UcCollapsiblePanel3.HeaderCol4 = ""
        Me.UcCollapsiblePanel3.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanel3.HeaderHeight = 20
        Me.UcCollapsiblePanel3.HeaderIcon = CType(resources.GetObject("UcCollapsiblePanel3.HeaderIcon"), System.Drawing.Image)
        Me.UcCollapsiblePanel3.HeaderTitle = "Discharge Condition"
        Me.UcCollapsiblePanel3.IsCollapisble = True
        Me.UcCollapsiblePanel3.IsExpanded = True
        Me.UcCollapsiblePanel3.Location = New System.Drawing.Point(3, 538)
        Me.UcCollapsiblePanel3.MarginCol1 = 343
        Me.UcCollapsiblePanel3.MarginCol2 = 472
        Me.UcCollapsiblePanel3.MarginCol3 = 621
        Me.UcCollapsiblePanel3.MarginCol4 = 700
        Me.UcCollapsiblePanel3.MarginTitle = 24
        Me.UcCollapsiblePanel3.Name = "UcCollapsiblePanel3"
        Me.HelpProvider1.SetShowHelp(Me.UcCollapsiblePanel3, False)
        Me.UcCollapsiblePanel3.ShowHelp = False
        Me.UcCollapsiblePanel3.ShowMaximize = False
        Me.UcCollapsiblePanel3.Size = New System.Drawing.Size(756, 193)
        Me.UcCollapsiblePanel3.TabIndex = 2
        '
        'PanelOilReturnTemperature
        '
        Me.PanelOilReturnTemperature.Controls.Add(Me.cmdHelpOilReturnTemperature)
        Me.PanelOilReturnTemperature.Controls.Add(Me.tbProposedOilReturnTemp)
        Me.PanelOilReturnTemperature.Controls.Add(Me.tbBaseOilReturnTemp)
        Me.PanelOilReturnTemperature.Controls.Add(Me.lbBaseOilReturnTemp)
        Me.PanelOilReturnTemperature.Controls.Add(Me.UcCoolOilReturnTemperature)
        Me.PanelOilReturnTemperature.Location = New System.Drawing.Point(2, 168)
        Me.PanelOilReturnTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelOilReturnTemperature.Name = "PanelOilReturnTemperature"
        Me.PanelOilReturnTemperature.Size = New System.Drawing.Size(751, 21)
        Me.PanelOilReturnTemperature.TabIndex = 6
        '
        'cmdHelpOilReturnTemperature
        '
        Me.cmdHelpOilReturnTemperature.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpOilReturnTemperature.Image = CType(resources.GetObject("cmdHelpOilReturnTemperature.Image"), System.Drawing.Image)
        Me.cmdHelpOilReturnTemperature.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpOilReturnTemperature.Name = "cmdHelpOilReturnTemperature"
        Me.cmdHelpOilReturnTemperature.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpOilReturnTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpOilReturnTemperature.TabIndex = 55
        Me.cmdHelpOilReturnTemperature.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpOilReturnTemperature, "Help")
        '
        'tbProposedOilReturnTemp
        '
        Me.tbProposedOilReturnTemp.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedOilReturnTemp.Name = "tbProposedOilReturnTemp"
        Me.tbProposedOilReturnTemp.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedOilReturnTemp.TabIndex = 1
        Me.tbProposedOilReturnTemp.Tag = "proposed"
        Me.tbProposedOilReturnTemp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbBaseOilReturnTemp
        '
        Me.tbBaseOilReturnTemp.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseOilReturnTemp.Name = "tbBaseOilReturnTemp"
        Me.tbBaseOilReturnTemp.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseOilReturnTemp.TabIndex = 0
        Me.tbBaseOilReturnTemp.Tag = "base"
        Me.tbBaseOilReturnTemp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbBaseOilReturnTemp
        '
        Me.lbBaseOilReturnTemp.AutoSize = True
        Me.lbBaseOilReturnTemp.Location = New System.Drawing.Point(24, 3)
        Me.lbBaseOilReturnTemp.Name = "lbBaseOilReturnTemp"
        Me.lbBaseOilReturnTemp.Size = New System.Drawing.Size(115, 13)
        Me.lbBaseOilReturnTemp.TabIndex = 3
        Me.lbBaseOilReturnTemp.Text = "Oil return temperature"
        '
        'UcCoolOilReturnTemperature
        '
        Me.UcCoolOilReturnTemperature.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolOilReturnTemperature.ConserveDefaultValue = False
        Me.UcCoolOilReturnTemperature.DefaultValue = "°C"
        Me.UcCoolOilReturnTemperature.IgnoreComboBox = False
        Me.UcCoolOilReturnTemperature.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolOilReturnTemperature.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolOilReturnTemperature.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolOilReturnTemperature.Name = "UcCoolOilReturnTemperature"
        Me.UcCoolOilReturnTemperature.ReadOnly = False
        Me.UcCoolOilReturnTemperature.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolOilReturnTemperature.TabIndex = 2
        Me.UcCoolOilReturnTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel33
        '
        Me.Panel33.Controls.Add(Me.cmdHelpCondenserSubcooling)
        Me.Panel33.Controls.Add(Me.UcCoolCondenserSubcooling)
        Me.Panel33.Controls.Add(Me.Label45)
        Me.Panel33.Controls.Add(Me.tbBaseCondenserSubcooling)
        Me.Panel33.Controls.Add(Me.tbProposedCondenserSubcooling)
        Me.Panel33.Location = New System.Drawing.Point(2, 144)
        Me.Panel33.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(751, 21)
        Me.Panel33.TabIndex = 5
        '
        'cmdHelpCondenserSubcooling
        '
        Me.cmdHelpCondenserSubcooling.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCondenserSubcooling.Image = CType(resources.GetObject("cmdHelpCondenserSubcooling.Image"), System.Drawing.Image)
        Me.cmdHelpCondenserSubcooling.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpCondenserSubcooling.Name = "cmdHelpCondenserSubcooling"
        Me.cmdHelpCondenserSubcooling.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCondenserSubcooling.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCondenserSubcooling.TabIndex = 54
        Me.cmdHelpCondenserSubcooling.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpCondenserSubcooling, "Help")
        '
        'UcCoolCondenserSubcooling
        '
        Me.UcCoolCondenserSubcooling.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolCondenserSubcooling.ConserveDefaultValue = False
        Me.UcCoolCondenserSubcooling.DefaultValue = "°C"
        Me.UcCoolCondenserSubcooling.IgnoreComboBox = False
        Me.UcCoolCondenserSubcooling.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolCondenserSubcooling.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCondenserSubcooling.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolCondenserSubcooling.Name = "UcCoolCondenserSubcooling"
        Me.UcCoolCondenserSubcooling.ReadOnly = False
        Me.UcCoolCondenserSubcooling.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolCondenserSubcooling.TabIndex = 2
        Me.UcCoolCondenserSubcooling.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(24, 3)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(112, 13)
        Me.Label45.TabIndex = 54
        Me.Label45.Text = "Condenser subcooling"
        '
        'tbBaseCondenserSubcooling
        '
        Me.tbBaseCondenserSubcooling.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseCondenserSubcooling.Name = "tbBaseCondenserSubcooling"
        Me.tbBaseCondenserSubcooling.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseCondenserSubcooling.TabIndex = 0
        Me.tbBaseCondenserSubcooling.Tag = "base"
        Me.tbBaseCondenserSubcooling.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedCondenserSubcooling
        '
        Me.tbProposedCondenserSubcooling.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedCondenserSubcooling.Name = "tbProposedCondenserSubcooling"
        Me.tbProposedCondenserSubcooling.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedCondenserSubcooling.TabIndex = 1
        Me.tbProposedCondenserSubcooling.Tag = "proposed"
        Me.tbProposedCondenserSubcooling.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel34
        '
        Me.Panel34.Controls.Add(Me.cmdHelpCompressorDischargeTemperature)
        Me.Panel34.Controls.Add(Me.UcCoolDischargeTemperature)
        Me.Panel34.Controls.Add(Me.lbAver_Temp)
        Me.Panel34.Controls.Add(Me.tbBaseDischargeTemperature)
        Me.Panel34.Controls.Add(Me.tbProposedDischargeTemperature)
        Me.Panel34.Location = New System.Drawing.Point(2, 120)
        Me.Panel34.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(751, 21)
        Me.Panel34.TabIndex = 4
        '
        'cmdHelpCompressorDischargeTemperature
        '
        Me.cmdHelpCompressorDischargeTemperature.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCompressorDischargeTemperature.Image = CType(resources.GetObject("cmdHelpCompressorDischargeTemperature.Image"), System.Drawing.Image)
        Me.cmdHelpCompressorDischargeTemperature.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpCompressorDischargeTemperature.Name = "cmdHelpCompressorDischargeTemperature"
        Me.cmdHelpCompressorDischargeTemperature.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCompressorDischargeTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCompressorDischargeTemperature.TabIndex = 38
        Me.cmdHelpCompressorDischargeTemperature.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpCompressorDischargeTemperature, "Help")
        '
        'UcCoolDischargeTemperature
        '
        Me.UcCoolDischargeTemperature.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolDischargeTemperature.ConserveDefaultValue = False
        Me.UcCoolDischargeTemperature.DefaultValue = "°C"
        Me.UcCoolDischargeTemperature.IgnoreComboBox = False
        Me.UcCoolDischargeTemperature.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolDischargeTemperature.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolDischargeTemperature.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolDischargeTemperature.Name = "UcCoolDischargeTemperature"
        Me.UcCoolDischargeTemperature.ReadOnly = False
        Me.UcCoolDischargeTemperature.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolDischargeTemperature.TabIndex = 2
        Me.UcCoolDischargeTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbAver_Temp
        '
        Me.lbAver_Temp.AutoSize = True
        Me.lbAver_Temp.Location = New System.Drawing.Point(24, 3)
        Me.lbAver_Temp.Name = "lbAver_Temp"
        Me.lbAver_Temp.Size = New System.Drawing.Size(176, 13)
        Me.lbAver_Temp.TabIndex = 53
        Me.lbAver_Temp.Text = "Compressor discharge temperature"
        '
        'tbBaseDischargeTemperature
        '
        Me.tbBaseDischargeTemperature.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseDischargeTemperature.Name = "tbBaseDischargeTemperature"
        Me.tbBaseDischargeTemperature.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseDischargeTemperature.TabIndex = 0
        Me.tbBaseDischargeTemperature.Tag = "base"
        Me.tbBaseDischargeTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedDischargeTemperature
        '
        Me.tbProposedDischargeTemperature.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedDischargeTemperature.Name = "tbProposedDischargeTemperature"
        Me.tbProposedDischargeTemperature.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedDischargeTemperature.TabIndex = 1
        Me.tbProposedDischargeTemperature.Tag = "proposed"
        Me.tbProposedDischargeTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel35
        '
        Me.Panel35.Controls.Add(Me.cmdHelpCompressorDischargePressure)
        Me.Panel35.Controls.Add(Me.UcCoolDischargePressure)
        Me.Panel35.Controls.Add(Me.Label43)
        Me.Panel35.Controls.Add(Me.tbBaseDischargePressure)
        Me.Panel35.Controls.Add(Me.tbProposedDischargePressure)
        Me.Panel35.Location = New System.Drawing.Point(2, 96)
        Me.Panel35.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Size = New System.Drawing.Size(751, 21)
        Me.Panel35.TabIndex = 3
        '
        'cmdHelpCompressorDischargePressure
        '
        Me.cmdHelpCompressorDischargePressure.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCompressorDischargePressure.Image = CType(resources.GetObject("cmdHelpCompressorDischargePressure.Image"), System.Drawing.Image)
        Me.cmdHelpCompressorDischargePressure.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpCompressorDischargePressure.Name = "cmdHelpCompressorDischargePressure"
        Me.cmdHelpCompressorDischargePressure.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCompressorDischargePressure.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCompressorDischargePressure.TabIndex = 52
        Me.cmdHelpCompressorDischargePressure.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpCompressorDischargePressure, "Help")
        '
        'UcCoolDischargePressure
        '
        Me.UcCoolDischargePressure.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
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
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(24, 3)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(158, 13)
        Me.Label43.TabIndex = 52
        Me.Label43.Text = "Compressor discharge pressure"
        '
        'tbBaseDischargePressure
        '
        Me.tbBaseDischargePressure.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseDischargePressure.Name = "tbBaseDischargePressure"
        Me.tbBaseDischargePressure.ReadOnly = True
        Me.tbBaseDischargePressure.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseDischargePressure.TabIndex = 0
        Me.tbBaseDischargePressure.Tag = "base"
        Me.tbBaseDischargePressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedDischargePressure
        '
        Me.tbProposedDischargePressure.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedDischargePressure.Name = "tbProposedDischargePressure"
        Me.tbProposedDischargePressure.ReadOnly = True
        Me.tbProposedDischargePressure.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedDischargePressure.TabIndex = 1
        Me.tbProposedDischargePressure.Tag = "proposed"
        Me.tbProposedDischargePressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel36
        '
        Me.Panel36.Controls.Add(Me.cmdHelpPressureDropInDischargeLine)
        Me.Panel36.Controls.Add(Me.UcCoolPressureDropInDischargeLine)
        Me.Panel36.Controls.Add(Me.lbPaDischLosses)
        Me.Panel36.Controls.Add(Me.tbBasePressureDropInDischargeLine)
        Me.Panel36.Controls.Add(Me.tbProposedPressureDropInDischargeLine)
        Me.Panel36.Location = New System.Drawing.Point(2, 72)
        Me.Panel36.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Size = New System.Drawing.Size(751, 21)
        Me.Panel36.TabIndex = 2
        '
        'cmdHelpPressureDropInDischargeLine
        '
        Me.cmdHelpPressureDropInDischargeLine.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpPressureDropInDischargeLine.Image = CType(resources.GetObject("cmdHelpPressureDropInDischargeLine.Image"), System.Drawing.Image)
        Me.cmdHelpPressureDropInDischargeLine.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpPressureDropInDischargeLine.Name = "cmdHelpPressureDropInDischargeLine"
        Me.cmdHelpPressureDropInDischargeLine.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpPressureDropInDischargeLine.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpPressureDropInDischargeLine.TabIndex = 51
        Me.cmdHelpPressureDropInDischargeLine.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpPressureDropInDischargeLine, "Help")
        '
        'UcCoolPressureDropInDischargeLine
        '
        Me.UcCoolPressureDropInDischargeLine.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolPressureDropInDischargeLine.ConserveDefaultValue = False
        Me.UcCoolPressureDropInDischargeLine.DefaultValue = "psi"
        Me.UcCoolPressureDropInDischargeLine.IgnoreComboBox = False
        Me.UcCoolPressureDropInDischargeLine.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolPressureDropInDischargeLine.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolPressureDropInDischargeLine.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolPressureDropInDischargeLine.Name = "UcCoolPressureDropInDischargeLine"
        Me.UcCoolPressureDropInDischargeLine.ReadOnly = False
        Me.UcCoolPressureDropInDischargeLine.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolPressureDropInDischargeLine.TabIndex = 2
        Me.UcCoolPressureDropInDischargeLine.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbPaDischLosses
        '
        Me.lbPaDischLosses.AutoSize = True
        Me.lbPaDischLosses.Location = New System.Drawing.Point(24, 3)
        Me.lbPaDischLosses.Name = "lbPaDischLosses"
        Me.lbPaDischLosses.Size = New System.Drawing.Size(153, 13)
        Me.lbPaDischLosses.TabIndex = 51
        Me.lbPaDischLosses.Text = "Pressure drop in discharge line"
        '
        'tbBasePressureDropInDischargeLine
        '
        Me.tbBasePressureDropInDischargeLine.Location = New System.Drawing.Point(421, 0)
        Me.tbBasePressureDropInDischargeLine.Name = "tbBasePressureDropInDischargeLine"
        Me.tbBasePressureDropInDischargeLine.Size = New System.Drawing.Size(152, 20)
        Me.tbBasePressureDropInDischargeLine.TabIndex = 0
        Me.tbBasePressureDropInDischargeLine.Tag = "base"
        Me.tbBasePressureDropInDischargeLine.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedPressureDropInDischargeLine
        '
        Me.tbProposedPressureDropInDischargeLine.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedPressureDropInDischargeLine.Name = "tbProposedPressureDropInDischargeLine"
        Me.tbProposedPressureDropInDischargeLine.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedPressureDropInDischargeLine.TabIndex = 1
        Me.tbProposedPressureDropInDischargeLine.Tag = "proposed"
        Me.tbProposedPressureDropInDischargeLine.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel37
        '
        Me.Panel37.Controls.Add(Me.cmdHelpCondensingTemperature)
        Me.Panel37.Controls.Add(Me.UcCoolCondensingTemperature)
        Me.Panel37.Controls.Add(Me.Label41)
        Me.Panel37.Controls.Add(Me.txtBaseCondensingTemperature)
        Me.Panel37.Controls.Add(Me.txtProposedCondensingTemperature)
        Me.Panel37.Location = New System.Drawing.Point(2, 48)
        Me.Panel37.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Size = New System.Drawing.Size(751, 21)
        Me.Panel37.TabIndex = 1
        '
        'cmdHelpCondensingTemperature
        '
        Me.cmdHelpCondensingTemperature.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCondensingTemperature.Image = CType(resources.GetObject("cmdHelpCondensingTemperature.Image"), System.Drawing.Image)
        Me.cmdHelpCondensingTemperature.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpCondensingTemperature.Name = "cmdHelpCondensingTemperature"
        Me.cmdHelpCondensingTemperature.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCondensingTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCondensingTemperature.TabIndex = 50
        Me.cmdHelpCondensingTemperature.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpCondensingTemperature, "Help")
        '
        'UcCoolCondensingTemperature
        '
        Me.UcCoolCondensingTemperature.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolCondensingTemperature.ConserveDefaultValue = False
        Me.UcCoolCondensingTemperature.DefaultValue = "°C"
        Me.UcCoolCondensingTemperature.IgnoreComboBox = False
        Me.UcCoolCondensingTemperature.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolCondensingTemperature.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCondensingTemperature.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolCondensingTemperature.Name = "UcCoolCondensingTemperature"
        Me.UcCoolCondensingTemperature.ReadOnly = False
        Me.UcCoolCondensingTemperature.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolCondensingTemperature.TabIndex = 2
        Me.UcCoolCondensingTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(24, 3)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(126, 13)
        Me.Label41.TabIndex = 50
        Me.Label41.Text = "Condensing temperature"
        '
        'txtBaseCondensingTemperature
        '
        Me.txtBaseCondensingTemperature.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseCondensingTemperature.Name = "txtBaseCondensingTemperature"
        Me.txtBaseCondensingTemperature.ReadOnly = True
        Me.txtBaseCondensingTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseCondensingTemperature.TabIndex = 0
        Me.txtBaseCondensingTemperature.Tag = "base"
        Me.txtBaseCondensingTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedCondensingTemperature
        '
        Me.txtProposedCondensingTemperature.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedCondensingTemperature.Name = "txtProposedCondensingTemperature"
        Me.txtProposedCondensingTemperature.ReadOnly = True
        Me.txtProposedCondensingTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedCondensingTemperature.TabIndex = 1
        Me.txtProposedCondensingTemperature.Tag = "proposed"
        Me.txtProposedCondensingTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel38
        '
        Me.Panel38.Controls.Add(Me.cmdHelpCondenserPressure)
        Me.Panel38.Controls.Add(Me.UcCoolCondenserPressure)
        Me.Panel38.Controls.Add(Me.tbProposedCondenserPressure)
        Me.Panel38.Controls.Add(Me.Label40)
        Me.Panel38.Controls.Add(Me.tbBaseCondenserPressure)
        Me.Panel38.Location = New System.Drawing.Point(2, 24)
        Me.Panel38.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel38.Name = "Panel38"
        Me.Panel38.Size = New System.Drawing.Size(751, 21)
        Me.Panel38.TabIndex = 0
        '
        'cmdHelpCondenserPressure
        '
        Me.cmdHelpCondenserPressure.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCondenserPressure.Image = CType(resources.GetObject("cmdHelpCondenserPressure.Image"), System.Drawing.Image)
        Me.cmdHelpCondenserPressure.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpCondenserPressure.Name = "cmdHelpCondenserPressure"
        Me.cmdHelpCondenserPressure.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCondenserPressure.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCondenserPressure.TabIndex = 38
        Me.cmdHelpCondenserPressure.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpCondenserPressure, "Help")
        '
        'UcCoolCondenserPressure
        '
        Me.UcCoolCondenserPressure.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolCondenserPressure.ConserveDefaultValue = False
        Me.UcCoolCondenserPressure.DefaultValue = "psig"
        Me.UcCoolCondenserPressure.IgnoreComboBox = False
        Me.UcCoolCondenserPressure.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolCondenserPressure.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCondenserPressure.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolCondenserPressure.Name = "UcCoolCondenserPressure"
        Me.UcCoolCondenserPressure.ReadOnly = False
        Me.UcCoolCondenserPressure.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolCondenserPressure.TabIndex = 2
        Me.UcCoolCondenserPressure.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbProposedCondenserPressure
        '
        Me.tbProposedCondenserPressure.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedCondenserPressure.Name = "tbProposedCondenserPressure"
        Me.tbProposedCondenserPressure.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedCondenserPressure.TabIndex = 1
        Me.tbProposedCondenserPressure.Tag = "proposed"
        Me.tbProposedCondenserPressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(24, 3)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(104, 13)
        Me.Label40.TabIndex = 49
        Me.Label40.Text = "Condenser pressure"
        '
        'tbBaseCondenserPressure
        '
        Me.tbBaseCondenserPressure.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseCondenserPressure.Name = "tbBaseCondenserPressure"
        Me.tbBaseCondenserPressure.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseCondenserPressure.TabIndex = 0
        Me.tbBaseCondenserPressure.Tag = "base"
        Me.tbBaseCondenserPressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelResults
        '
        Me.PanelResults.AutoSize = True
        Me.PanelResults.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelResults.BackColor = System.Drawing.SystemColors.Control
        Me.PanelResults.BackColor2 = System.Drawing.SystemColors.Control
        Me.PanelResults.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.PanelResults.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelResults.CalculateDPIOffSet = False
        Me.PanelResults.CanCopyImage = True
        Me.PanelResults.Controls.Add(Me.FlowLayoutPanel1)
        Me.PanelResults.Curvature = 10
        Me.PanelResults.CurveMode = CustomPanelControl.CornerCurveMode.All
        Me.PanelResults.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.PanelResults.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.PanelResults.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.PanelResults.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.PanelResults.HeaderCol1 = "Unit"
        Me.PanelResults.HeaderCol2 = "Base"
        Me.PanelResults.HeaderCol3 = "Proposed"
        Me.PanelResults.HeaderCol4 = "Difference"
        Me.PanelResults.HeaderForeColor = System.Drawing.Color.White
        Me.PanelResults.HeaderHeight = 20
        Me.PanelResults.HeaderIcon = CType(resources.GetObject("PanelResults.HeaderIcon"), System.Drawing.Image)
        Me.PanelResults.HeaderTitle = "Results"
        Me.PanelResults.IsCollapisble = True
        Me.PanelResults.IsExpanded = True
        Me.PanelResults.Location = New System.Drawing.Point(3, 737)
        Me.PanelResults.MarginCol1 = 343
        Me.PanelResults.MarginCol2 = 452
        Me.PanelResults.MarginCol3 = 552
        Me.PanelResults.MarginCol4 = 659
        Me.PanelResults.MarginTitle = 24
        Me.PanelResults.Name = "PanelResults"
        Me.HelpProvider1.SetShowHelp(Me.PanelResults, True)
        Me.PanelResults.ShowHelp = True
        Me.PanelResults.ShowMaximize = False
        Me.PanelResults.Size = New System.Drawing.Size(757, 293)
        Me.PanelResults.TabIndex = 3
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.LineCOP)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineCompressorPowerUsage)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineMotorPowerUsage)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineCompressorDischargeTemperature)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineEnergyAvailableSuperheat)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineCondensingTemperatureAtCompDisch)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineEnergyAvailableSuperheatCondensation)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineOilTemperature)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineEnergyAvailableCoolingOil)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineRefrigerantFlowRate)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineElectricityCO2Emissions)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineElectricityCost)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 26)
        Me.FlowLayoutPanel1.MaximumSize = New System.Drawing.Size(751, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(751, 264)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'LineCOP
        '
        Me.LineCOP.AutoSize = True
        Me.LineCOP.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineCOP.BaseLeftMargin = 421
        Me.LineCOP.IsCalculatingDPIOffSet = False
        Me.LineCOP.Location = New System.Drawing.Point(0, 0)
        Me.LineCOP.Margin = New System.Windows.Forms.Padding(0)
        Me.LineCOP.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineCOP.Name = "LineCOP"
        Me.LineCOP.Size = New System.Drawing.Size(751, 24)
        Me.LineCOP.SpaceBetweenTxtBox = 23
        Me.LineCOP.TabIndex = 14
        Me.LineCOP.Topic = "COP"
        Me.LineCOP.TopicLeftMargin = 22
        Me.LineCOP.TxtBoxWidth = 88
        Me.LineCOP.UnitLeftMargin = 328
        Me.LineCOP.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineCompressorPowerUsage
        '
        Me.LineCompressorPowerUsage.AutoSize = True
        Me.LineCompressorPowerUsage.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineCompressorPowerUsage.BaseLeftMargin = 421
        Me.LineCompressorPowerUsage.IsCalculatingDPIOffSet = False
        Me.LineCompressorPowerUsage.Location = New System.Drawing.Point(0, 24)
        Me.LineCompressorPowerUsage.Margin = New System.Windows.Forms.Padding(0)
        Me.LineCompressorPowerUsage.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineCompressorPowerUsage.Name = "LineCompressorPowerUsage"
        Me.LineCompressorPowerUsage.Size = New System.Drawing.Size(751, 24)
        Me.LineCompressorPowerUsage.SpaceBetweenTxtBox = 23
        Me.LineCompressorPowerUsage.TabIndex = 3
        Me.LineCompressorPowerUsage.Topic = "Compressor power usage"
        Me.LineCompressorPowerUsage.TopicLeftMargin = 22
        Me.LineCompressorPowerUsage.TxtBoxWidth = 88
        Me.LineCompressorPowerUsage.UnitLeftMargin = 328
        Me.LineCompressorPowerUsage.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineMotorPowerUsage
        '
        Me.LineMotorPowerUsage.AutoSize = True
        Me.LineMotorPowerUsage.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineMotorPowerUsage.BaseLeftMargin = 421
        Me.LineMotorPowerUsage.IsCalculatingDPIOffSet = False
        Me.LineMotorPowerUsage.Location = New System.Drawing.Point(0, 48)
        Me.LineMotorPowerUsage.Margin = New System.Windows.Forms.Padding(0)
        Me.LineMotorPowerUsage.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineMotorPowerUsage.Name = "LineMotorPowerUsage"
        Me.LineMotorPowerUsage.Size = New System.Drawing.Size(751, 24)
        Me.LineMotorPowerUsage.SpaceBetweenTxtBox = 23
        Me.LineMotorPowerUsage.TabIndex = 11
        Me.LineMotorPowerUsage.Topic = "Motor power usage"
        Me.LineMotorPowerUsage.TopicLeftMargin = 22
        Me.LineMotorPowerUsage.TxtBoxWidth = 88
        Me.LineMotorPowerUsage.UnitLeftMargin = 328
        Me.LineMotorPowerUsage.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineCompressorDischargeTemperature
        '
        Me.LineCompressorDischargeTemperature.AutoSize = True
        Me.LineCompressorDischargeTemperature.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineCompressorDischargeTemperature.BaseLeftMargin = 421
        Me.LineCompressorDischargeTemperature.IsCalculatingDPIOffSet = False
        Me.LineCompressorDischargeTemperature.Location = New System.Drawing.Point(0, 72)
        Me.LineCompressorDischargeTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.LineCompressorDischargeTemperature.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineCompressorDischargeTemperature.Name = "LineCompressorDischargeTemperature"
        Me.LineCompressorDischargeTemperature.Size = New System.Drawing.Size(751, 24)
        Me.LineCompressorDischargeTemperature.SpaceBetweenTxtBox = 23
        Me.LineCompressorDischargeTemperature.TabIndex = 12
        Me.LineCompressorDischargeTemperature.Topic = "Compressor discharge temperature"
        Me.LineCompressorDischargeTemperature.TopicLeftMargin = 22
        Me.LineCompressorDischargeTemperature.TxtBoxWidth = 88
        Me.LineCompressorDischargeTemperature.UnitLeftMargin = 328
        Me.LineCompressorDischargeTemperature.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineEnergyAvailableSuperheat
        '
        Me.LineEnergyAvailableSuperheat.AutoSize = True
        Me.LineEnergyAvailableSuperheat.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineEnergyAvailableSuperheat.BaseLeftMargin = 421
        Me.LineEnergyAvailableSuperheat.IsCalculatingDPIOffSet = False
        Me.LineEnergyAvailableSuperheat.Location = New System.Drawing.Point(0, 96)
        Me.LineEnergyAvailableSuperheat.Margin = New System.Windows.Forms.Padding(0)
        Me.LineEnergyAvailableSuperheat.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineEnergyAvailableSuperheat.Name = "LineEnergyAvailableSuperheat"
        Me.LineEnergyAvailableSuperheat.Size = New System.Drawing.Size(751, 24)
        Me.LineEnergyAvailableSuperheat.SpaceBetweenTxtBox = 23
        Me.LineEnergyAvailableSuperheat.TabIndex = 12
        Me.LineEnergyAvailableSuperheat.Topic = "Energy available (Superheat)"
        Me.LineEnergyAvailableSuperheat.TopicLeftMargin = 22
        Me.LineEnergyAvailableSuperheat.TxtBoxWidth = 88
        Me.LineEnergyAvailableSuperheat.UnitLeftMargin = 328
        Me.LineEnergyAvailableSuperheat.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineCondensingTemperatureAtCompDisch
        '
        Me.LineCondensingTemperatureAtCompDisch.AutoSize = True
        Me.LineCondensingTemperatureAtCompDisch.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineCondensingTemperatureAtCompDisch.BaseLeftMargin = 421
        Me.LineCondensingTemperatureAtCompDisch.IsCalculatingDPIOffSet = False
        Me.LineCondensingTemperatureAtCompDisch.Location = New System.Drawing.Point(0, 120)
        Me.LineCondensingTemperatureAtCompDisch.Margin = New System.Windows.Forms.Padding(0)
        Me.LineCondensingTemperatureAtCompDisch.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineCondensingTemperatureAtCompDisch.Name = "LineCondensingTemperatureAtCompDisch"
        Me.LineCondensingTemperatureAtCompDisch.Size = New System.Drawing.Size(751, 24)
        Me.LineCondensingTemperatureAtCompDisch.SpaceBetweenTxtBox = 23
        Me.LineCondensingTemperatureAtCompDisch.TabIndex = 13
        Me.LineCondensingTemperatureAtCompDisch.Topic = "Condensing temperature at compressor discharge"
        Me.LineCondensingTemperatureAtCompDisch.TopicLeftMargin = 22
        Me.LineCondensingTemperatureAtCompDisch.TxtBoxWidth = 88
        Me.LineCondensingTemperatureAtCompDisch.UnitLeftMargin = 328
        Me.LineCondensingTemperatureAtCompDisch.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineEnergyAvailableSuperheatCondensation
        '
        Me.LineEnergyAvailableSuperheatCondensation.AutoSize = True
        Me.LineEnergyAvailableSuperheatCondensation.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineEnergyAvailableSuperheatCondensation.BaseLeftMargin = 421
        Me.LineEnergyAvailableSuperheatCondensation.IsCalculatingDPIOffSet = False
        Me.LineEnergyAvailableSuperheatCondensation.Location = New System.Drawing.Point(0, 144)
        Me.LineEnergyAvailableSuperheatCondensation.Margin = New System.Windows.Forms.Padding(0)
        Me.LineEnergyAvailableSuperheatCondensation.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineEnergyAvailableSuperheatCondensation.Name = "LineEnergyAvailableSuperheatCondensation"
        Me.LineEnergyAvailableSuperheatCondensation.Size = New System.Drawing.Size(751, 24)
        Me.LineEnergyAvailableSuperheatCondensation.SpaceBetweenTxtBox = 23
        Me.LineEnergyAvailableSuperheatCondensation.TabIndex = 12
        Me.LineEnergyAvailableSuperheatCondensation.Topic = "Energy available (Superheat + Condensation)"
        Me.LineEnergyAvailableSuperheatCondensation.TopicLeftMargin = 22
        Me.LineEnergyAvailableSuperheatCondensation.TxtBoxWidth = 88
        Me.LineEnergyAvailableSuperheatCondensation.UnitLeftMargin = 328
        Me.LineEnergyAvailableSuperheatCondensation.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineOilTemperature
        '
        Me.LineOilTemperature.AutoSize = True
        Me.LineOilTemperature.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineOilTemperature.BaseLeftMargin = 421
        Me.LineOilTemperature.IsCalculatingDPIOffSet = False
        Me.LineOilTemperature.Location = New System.Drawing.Point(0, 168)
        Me.LineOilTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.LineOilTemperature.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineOilTemperature.Name = "LineOilTemperature"
        Me.LineOilTemperature.Size = New System.Drawing.Size(751, 24)
        Me.LineOilTemperature.SpaceBetweenTxtBox = 23
        Me.LineOilTemperature.TabIndex = 13
        Me.LineOilTemperature.Topic = "Oil temperature"
        Me.LineOilTemperature.TopicLeftMargin = 22
        Me.LineOilTemperature.TxtBoxWidth = 88
        Me.LineOilTemperature.UnitLeftMargin = 328
        Me.LineOilTemperature.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineEnergyAvailableCoolingOil
        '
        Me.LineEnergyAvailableCoolingOil.AutoSize = True
        Me.LineEnergyAvailableCoolingOil.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineEnergyAvailableCoolingOil.BaseLeftMargin = 421
        Me.LineEnergyAvailableCoolingOil.IsCalculatingDPIOffSet = False
        Me.LineEnergyAvailableCoolingOil.Location = New System.Drawing.Point(0, 192)
        Me.LineEnergyAvailableCoolingOil.Margin = New System.Windows.Forms.Padding(0)
        Me.LineEnergyAvailableCoolingOil.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineEnergyAvailableCoolingOil.Name = "LineEnergyAvailableCoolingOil"
        Me.LineEnergyAvailableCoolingOil.Size = New System.Drawing.Size(751, 24)
        Me.LineEnergyAvailableCoolingOil.SpaceBetweenTxtBox = 23
        Me.LineEnergyAvailableCoolingOil.TabIndex = 13
        Me.LineEnergyAvailableCoolingOil.Topic = "Energy available (Cooling oil)"
        Me.LineEnergyAvailableCoolingOil.TopicLeftMargin = 22
        Me.LineEnergyAvailableCoolingOil.TxtBoxWidth = 88
        Me.LineEnergyAvailableCoolingOil.UnitLeftMargin = 328
        Me.LineEnergyAvailableCoolingOil.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineRefrigerantFlowRate
        '
        Me.LineRefrigerantFlowRate.AutoSize = True
        Me.LineRefrigerantFlowRate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineRefrigerantFlowRate.BaseLeftMargin = 421
        Me.LineRefrigerantFlowRate.IsCalculatingDPIOffSet = False
        Me.LineRefrigerantFlowRate.Location = New System.Drawing.Point(0, 216)
        Me.LineRefrigerantFlowRate.Margin = New System.Windows.Forms.Padding(0)
        Me.LineRefrigerantFlowRate.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineRefrigerantFlowRate.Name = "LineRefrigerantFlowRate"
        Me.LineRefrigerantFlowRate.Size = New System.Drawing.Size(751, 24)
        Me.LineRefrigerantFlowRate.SpaceBetweenTxtBox = 23
        Me.LineRefrigerantFlowRate.TabIndex = 4
        Me.LineRefrigerantFlowRate.Topic = "Refrigerant flow rate"
        Me.LineRefrigerantFlowRate.TopicLeftMargin = 22
        Me.LineRefrigerantFlowRate.TxtBoxWidth = 88
        Me.LineRefrigerantFlowRate.UnitLeftMargin = 328
        Me.LineRefrigerantFlowRate.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineElectricityCO2Emissions
        '
        Me.LineElectricityCO2Emissions.AutoSize = True
        Me.LineElectricityCO2Emissions.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineElectricityCO2Emissions.BaseLeftMargin = 421
        Me.LineElectricityCO2Emissions.IsCalculatingDPIOffSet = False
        Me.LineElectricityCO2Emissions.Location = New System.Drawing.Point(0, 240)
        Me.LineElectricityCO2Emissions.Margin = New System.Windows.Forms.Padding(0)
        Me.LineElectricityCO2Emissions.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineElectricityCO2Emissions.Name = "LineElectricityCO2Emissions"
        Me.LineElectricityCO2Emissions.Size = New System.Drawing.Size(751, 24)
        Me.LineElectricityCO2Emissions.SpaceBetweenTxtBox = 23
        Me.LineElectricityCO2Emissions.TabIndex = 15
        Me.LineElectricityCO2Emissions.Topic = "LineElectricity CO2 Emissions"
        Me.LineElectricityCO2Emissions.TopicLeftMargin = 22
        Me.LineElectricityCO2Emissions.TxtBoxWidth = 88
        Me.LineElectricityCO2Emissions.UnitLeftMargin = 328
        Me.LineElectricityCO2Emissions.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineElectricityCost
        '
        Me.LineElectricityCost.AutoSize = True
        Me.LineElectricityCost.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineElectricityCost.BaseLeftMargin = 421
        Me.LineElectricityCost.IsCalculatingDPIOffSet = False
        Me.LineElectricityCost.Location = New System.Drawing.Point(0, 264)
        Me.LineElectricityCost.Margin = New System.Windows.Forms.Padding(0)
        Me.LineElectricityCost.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineElectricityCost.Name = "LineElectricityCost"
        Me.LineElectricityCost.Size = New System.Drawing.Size(751, 24)
        Me.LineElectricityCost.SpaceBetweenTxtBox = 23
        Me.LineElectricityCost.TabIndex = 15
        Me.LineElectricityCost.Topic = "Electricity cost"
        Me.LineElectricityCost.TopicLeftMargin = 22
        Me.LineElectricityCost.TxtBoxWidth = 88
        Me.LineElectricityCost.UnitLeftMargin = 328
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
        Me.UcEquipmentBar1.Size = New System.Drawing.Size(945, 31)
        Me.UcEquipmentBar1.TabIndex = 4
        Me.UcEquipmentBar1.Title = "Compressor - Compressor1"
        '
        'frmCompressor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(962, 1004)
        Me.Controls.Add(Me.UcEquipmentBar1)
        Me.Controls.Add(Me.FlowLayoutPanel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmCompressor"
        Me.Text = "s"
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.UcCollapsiblePanel4.ResumeLayout(False)
        Me.PanelRefrigerationLoadReduction.ResumeLayout(False)
        Me.PanelRefrigerationLoadReduction.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel21.ResumeLayout(False)
        Me.Panel21.PerformLayout()
        CType(Me.cmdHelpIsentropicEfficiencyAtAverageLoad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.cmdHelpProposedBaseOnBaseCase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMotorSize.ResumeLayout(False)
        Me.PanelMotorSize.PerformLayout()
        CType(Me.cmdHelpMotorSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel20.ResumeLayout(False)
        Me.Panel20.PerformLayout()
        CType(Me.cmdHelpSpecificConsumptionAtAverageLoad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel22.ResumeLayout(False)
        Me.Panel22.PerformLayout()
        CType(Me.cmdHelpAverageLoad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel25.ResumeLayout(False)
        Me.Panel25.PerformLayout()
        CType(Me.cmdHelpOperatingHoursPerPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel24.ResumeLayout(False)
        Me.Panel24.PerformLayout()
        CType(Me.cmdHelpMotorEfficiency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel23.ResumeLayout(False)
        Me.Panel23.PerformLayout()
        CType(Me.cmdHelpCompressorCapacity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel18.ResumeLayout(False)
        Me.Panel18.PerformLayout()
        CType(Me.cmdHelpCaclulationMethodBasedOn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelOilCoolingType.ResumeLayout(False)
        Me.PanelOilCoolingType.PerformLayout()
        CType(Me.cmdHelpOilCoolingType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        CType(Me.cmdHelpRefrigerantUsed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        CType(Me.cmdHelpCompressorType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanel1.ResumeLayout(False)
        Me.Panel32.ResumeLayout(False)
        Me.Panel32.PerformLayout()
        CType(Me.cmdHelpTemperatureAtCompressorInlet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel29.ResumeLayout(False)
        Me.Panel29.PerformLayout()
        CType(Me.cmdHelpSaturatedEvaporatorTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel30.ResumeLayout(False)
        Me.Panel30.PerformLayout()
        CType(Me.cmdHelpEvaporatorPressure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel27.ResumeLayout(False)
        Me.Panel27.PerformLayout()
        CType(Me.cmdHelpHeatIngress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel28.ResumeLayout(False)
        Me.Panel28.PerformLayout()
        CType(Me.cmdHelpPressureDropInSuctionLine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel26.ResumeLayout(False)
        Me.Panel26.PerformLayout()
        CType(Me.cmdHelpEvaporatorSuperheat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        CType(Me.cmdHelpSuctionPressure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanel3.ResumeLayout(False)
        Me.PanelOilReturnTemperature.ResumeLayout(False)
        Me.PanelOilReturnTemperature.PerformLayout()
        CType(Me.cmdHelpOilReturnTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel33.ResumeLayout(False)
        Me.Panel33.PerformLayout()
        CType(Me.cmdHelpCondenserSubcooling, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel34.ResumeLayout(False)
        Me.Panel34.PerformLayout()
        CType(Me.cmdHelpCompressorDischargeTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel35.ResumeLayout(False)
        Me.Panel35.PerformLayout()
        CType(Me.cmdHelpCompressorDischargePressure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel36.ResumeLayout(False)
        Me.Panel36.PerformLayout()
        CType(Me.cmdHelpPressureDropInDischargeLine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel37.ResumeLayout(False)
        Me.Panel37.PerformLayout()
        CType(Me.cmdHelpCondensingTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel38.ResumeLayout(False)
        Me.Panel38.PerformLayout()
        CType(Me.cmdHelpCondenserPressure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelResults.ResumeLayout(False)
        Me.PanelResults.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
