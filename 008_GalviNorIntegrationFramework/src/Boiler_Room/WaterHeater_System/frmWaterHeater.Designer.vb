Namespace Boiler_Room.WaterHeater_System
Partial Class frmWaterHeater
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWaterHeater))
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.UcCollapsibleGeneralDescription = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.lblxHotwaterThermalOil = New System.Windows.Forms.Label()
        Me.PanelMakeupWaterTemperature = New System.Windows.Forms.Panel()
        Me.cmdHelpMakeupWaterTemperature = New System.Windows.Forms.PictureBox()
        Me.ucCoolMakeupWaterTemperatureUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXMakeupWaterTemperature = New System.Windows.Forms.Label()
        Me.txtBaseMakeupWaterTemperature = New System.Windows.Forms.TextBox()
        Me.txtProposedMakeupWaterTemperature = New System.Windows.Forms.TextBox()
        Me.PanelFlowrate = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ucCoolFlowUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXFlow = New System.Windows.Forms.Label()
        Me.txtBaseFlow = New System.Windows.Forms.TextBox()
        Me.txtProposedFlow = New System.Windows.Forms.TextBox()
        Me.PanelOperatingHours = New System.Windows.Forms.Panel()
        Me.cmdHelpOperatingHours = New System.Windows.Forms.PictureBox()
        Me.ucCoolOperatingHoursUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXOperatingHours = New System.Windows.Forms.Label()
        Me.txtBaseOptionalOperatingHours = New System.Windows.Forms.TextBox()
        Me.txtProposedOptionalOperatingHours = New System.Windows.Forms.TextBox()
        Me.PanelReturnPercentage = New System.Windows.Forms.Panel()
        Me.cmdHelpReturnPercentage = New System.Windows.Forms.PictureBox()
        Me.ucCoolReturnPercentage = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXReturnPercentage = New System.Windows.Forms.Label()
        Me.txtBaseReturnPercentage = New System.Windows.Forms.TextBox()
        Me.txtProposedReturnPercentage = New System.Windows.Forms.TextBox()
        Me.PanelLoop = New System.Windows.Forms.Panel()
        Me.cboBaseHeatingType = New System.Windows.Forms.ComboBox()
        Me.cboProposedHeatingType = New System.Windows.Forms.ComboBox()
        Me.cmdHelpBoilerCapacity = New System.Windows.Forms.PictureBox()
        Me.lblXHeatingType = New System.Windows.Forms.Label()
        Me.PanelCpIn = New System.Windows.Forms.Panel()
        Me.cmdHelpCpIn = New System.Windows.Forms.PictureBox()
        Me.ucCoolCpInUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXFlowCpIn = New System.Windows.Forms.Label()
        Me.txtBaseCpIn = New System.Windows.Forms.TextBox()
        Me.txtProposedCpIn = New System.Windows.Forms.TextBox()
        Me.PanelFuelType = New System.Windows.Forms.Panel()
        Me.cmdHelpFuelType = New System.Windows.Forms.PictureBox()
        Me.cmdProposedShowGeneralInfo = New System.Windows.Forms.Button()
        Me.cmdBaseShowGeneralInfo = New System.Windows.Forms.Button()
        Me.lblXFuelType = New System.Windows.Forms.Label()
        Me.cboBaseFuelType = New System.Windows.Forms.ComboBox()
        Me.cboProposedFuelType = New System.Windows.Forms.ComboBox()
        Me.PanelTemperatureIn = New System.Windows.Forms.Panel()
        Me.cmdHelpTemperatureIn = New System.Windows.Forms.PictureBox()
        Me.ucCoolTemperatureInUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXFlowTemperatureIn = New System.Windows.Forms.Label()
        Me.txtBaseTemperatureIn = New System.Windows.Forms.TextBox()
        Me.txtProposedTemperatureIn = New System.Windows.Forms.TextBox()
        Me.PanelCpOut = New System.Windows.Forms.Panel()
        Me.cmdHelpCpOut = New System.Windows.Forms.PictureBox()
        Me.ucCoolCpOutUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXFlowCpOut = New System.Windows.Forms.Label()
        Me.txtBaseCpOut = New System.Windows.Forms.TextBox()
        Me.txtProposedCpOut = New System.Windows.Forms.TextBox()
        Me.PanelTemperatureOut = New System.Windows.Forms.Panel()
        Me.cmdHelpTemperatureOut = New System.Windows.Forms.PictureBox()
        Me.ucCoolTemperatureOutUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXFlowTemperatureOut = New System.Windows.Forms.Label()
        Me.txtBaseTemperatureOut = New System.Windows.Forms.TextBox()
        Me.txtProposedTemperatureOut = New System.Windows.Forms.TextBox()
        Me.UcCollapsiblePanel3 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.UcCoolCombustionAirTemperatureUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXCombustionAirTemperature = New System.Windows.Forms.Label()
        Me.txtBaseCombustionAirTemperature = New System.Windows.Forms.TextBox()
        Me.txtProposedCombustionAirTemperature = New System.Windows.Forms.TextBox()
        Me.PanelFlueGasFinalTemperature = New System.Windows.Forms.Panel()
        Me.cmdHelpFluegasFinalTemperature = New System.Windows.Forms.PictureBox()
        Me.ucCoolFlueGasFinalTemperatureUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXFluegasTemperature = New System.Windows.Forms.Label()
        Me.txtBaseFlueGasFinalTemperature = New System.Windows.Forms.TextBox()
        Me.txtProposedFlueGasFinalTemperature = New System.Windows.Forms.TextBox()
        Me.PanelExcessAir = New System.Windows.Forms.Panel()
        Me.ucCoolExcessAirUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXExcessAir = New System.Windows.Forms.Label()
        Me.cmdHelpExcessAir = New System.Windows.Forms.PictureBox()
        Me.txtProposedExcessAir = New System.Windows.Forms.TextBox()
        Me.lblProposedExcessAir = New System.Windows.Forms.Label()
        Me.txtBaseExcessAir = New System.Windows.Forms.TextBox()
        Me.lblBaseExcessAir = New System.Windows.Forms.Label()
        Me.PanelAirHumidity = New System.Windows.Forms.Panel()
        Me.cmdHelpAirHumidity = New System.Windows.Forms.PictureBox()
        Me.UcCoolRelativeHumidityUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXRelativeHumidity = New System.Windows.Forms.Label()
        Me.txtBaseRelativeHumidity = New System.Windows.Forms.TextBox()
        Me.txtProposedRelativeHumidity = New System.Windows.Forms.TextBox()
        Me.UcCollapsiblePanel1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.UcCoolAmbientTemperatureUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXAmbientTemperature = New System.Windows.Forms.Label()
        Me.txtBaseAmbientTemperature = New System.Windows.Forms.TextBox()
        Me.txtProposedAmbientTemperature = New System.Windows.Forms.TextBox()
        Me.PanelSurface = New System.Windows.Forms.Panel()
        Me.cmdHelpSurface = New System.Windows.Forms.PictureBox()
        Me.UcCoolRadiationsurfaceUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXSurface = New System.Windows.Forms.Label()
        Me.txtBaseOptionalRadiationSurface = New System.Windows.Forms.TextBox()
        Me.txtProposedOptionalRadiationSurface = New System.Windows.Forms.TextBox()
        Me.chkOptionalRadiationInformation = New System.Windows.Forms.CheckBox()
        Me.PanelSurfaceTemperature = New System.Windows.Forms.Panel()
        Me.cmdHelpSurfaceTemperature = New System.Windows.Forms.PictureBox()
        Me.UcCoolRadiationTemperatureUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXSurfaceTemperature = New System.Windows.Forms.Label()
        Me.txtBaseOptionalSurfaceTemperature = New System.Windows.Forms.TextBox()
        Me.txtProposedOptionalSurfaceTemperature = New System.Windows.Forms.TextBox()
        Me.PanelEmissivityFactor = New System.Windows.Forms.Panel()
        Me.cmdHelpEmissivityFactor = New System.Windows.Forms.PictureBox()
        Me.UcCoolEmissivityFactor = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXEmissivityFactor = New System.Windows.Forms.Label()
        Me.txtBaseOptionalEmissivityFactor = New System.Windows.Forms.TextBox()
        Me.txtProposedOptionalEmissivityFactor = New System.Windows.Forms.TextBox()
        Me.UcCollapsiblePanel6 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.LineEfficiency = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineFuelConsumption = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineEnergyFlueGas = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineCO2Emissions = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineAnnualFuelCost = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineCondensate = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.UcEquipmentBar1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.UcCollapsibleGeneralDescription, System.Windows.Forms.Control).SuspendLayout()
        Me.PanelMakeupWaterTemperature.SuspendLayout()
        CType(Me.cmdHelpMakeupWaterTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFlowrate.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelOperatingHours.SuspendLayout()
        CType(Me.cmdHelpOperatingHours, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelReturnPercentage.SuspendLayout()
        CType(Me.cmdHelpReturnPercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelLoop.SuspendLayout()
        CType(Me.cmdHelpBoilerCapacity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCpIn.SuspendLayout()
        CType(Me.cmdHelpCpIn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFuelType.SuspendLayout()
        CType(Me.cmdHelpFuelType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelTemperatureIn.SuspendLayout()
        CType(Me.cmdHelpTemperatureIn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCpOut.SuspendLayout()
        CType(Me.cmdHelpCpOut, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelTemperatureOut.SuspendLayout()
        CType(Me.cmdHelpTemperatureOut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UcCollapsiblePanel3, System.Windows.Forms.Control).SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFlueGasFinalTemperature.SuspendLayout()
        CType(Me.cmdHelpFluegasFinalTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelExcessAir.SuspendLayout()
        CType(Me.cmdHelpExcessAir, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelAirHumidity.SuspendLayout()
        CType(Me.cmdHelpAirHumidity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UcCollapsiblePanel1, System.Windows.Forms.Control).SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSurface.SuspendLayout()
        CType(Me.cmdHelpSurface, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSurfaceTemperature.SuspendLayout()
        CType(Me.cmdHelpSurfaceTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEmissivityFactor.SuspendLayout()
        CType(Me.cmdHelpEmissivityFactor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UcCollapsiblePanel6, System.Windows.Forms.Control).SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.UcCollapsibleGeneralDescription)
        Me.FlowLayoutPanel1.Controls.Add(Me.UcCollapsiblePanel3)
        Me.FlowLayoutPanel1.Controls.Add(Me.UcCollapsiblePanel1)
        Me.FlowLayoutPanel1.Controls.Add(Me.UcCollapsiblePanel6)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(12, 37)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(765, 740)
        Me.FlowLayoutPanel1.TabIndex = 1
        '
        'UcCollapsibleGeneralDescription
        '
        Me.UcCollapsibleGeneralDescription.AutoSize = True
        Me.UcCollapsibleGeneralDescription.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsibleGeneralDescription.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsibleGeneralDescription.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsibleGeneralDescription.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsibleGeneralDescription.CalculateDPIOffSet = False
        Me.UcCollapsibleGeneralDescription.CanCopyImage = True
        Me.UcCollapsibleGeneralDescription.Controls.Add(Me.lblxHotwaterThermalOil)
        Me.UcCollapsibleGeneralDescription.Controls.Add(Me.PanelMakeupWaterTemperature)
        Me.UcCollapsibleGeneralDescription.Controls.Add(Me.PanelFlowrate)
        Me.UcCollapsibleGeneralDescription.Controls.Add(Me.PanelOperatingHours)
        Me.UcCollapsibleGeneralDescription.Controls.Add(Me.PanelReturnPercentage)
        Me.UcCollapsibleGeneralDescription.Controls.Add(Me.PanelLoop)
        Me.UcCollapsibleGeneralDescription.Controls.Add(Me.PanelCpIn)
        Me.UcCollapsibleGeneralDescription.Controls.Add(Me.PanelFuelType)
        Me.UcCollapsibleGeneralDescription.Controls.Add(Me.PanelTemperatureIn)
        Me.UcCollapsibleGeneralDescription.Controls.Add(Me.PanelCpOut)
        Me.UcCollapsibleGeneralDescription.Controls.Add(Me.PanelTemperatureOut)
        Me.UcCollapsibleGeneralDescription.Curvature = 10
        Me.UcCollapsibleGeneralDescription.CurveMode = CustomPanelControl.CornerCurveMode.RoundedWithBorder
        Me.UcCollapsibleGeneralDescription.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsibleGeneralDescription.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.UcCollapsibleGeneralDescription.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsibleGeneralDescription.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsibleGeneralDescription.HeaderCol1 = ""
        Me.UcCollapsibleGeneralDescription.HeaderCol2 = ""
        Me.UcCollapsibleGeneralDescription.HeaderCol3 = ""
        Me.UcCollapsibleGeneralDescription.HeaderCol4 = ""
        Me.UcCollapsibleGeneralDescription.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsibleGeneralDescription.HeaderHeight = 20
        Me.UcCollapsibleGeneralDescription.HeaderIcon = CType(resources.GetObject("UcCollapsibleGeneralDescription.HeaderIcon"), System.Drawing.Image)
        Me.UcCollapsibleGeneralDescription.HeaderTitle = "General Description"
        Me.UcCollapsibleGeneralDescription.IsCollapisble = True
        Me.UcCollapsibleGeneralDescription.IsExpanded = True
        Me.UcCollapsibleGeneralDescription.Location = New System.Drawing.Point(3, 3)
        Me.UcCollapsibleGeneralDescription.MarginCol1 = 343
        Me.UcCollapsibleGeneralDescription.MarginCol2 = 472
        Me.UcCollapsibleGeneralDescription.MarginCol3 = 621
        Me.UcCollapsibleGeneralDescription.MarginCol4 = 700
        Me.UcCollapsibleGeneralDescription.MarginTitle = 24
        Me.UcCollapsibleGeneralDescription.Name = "UcCollapsibleGeneralDescription"
        Me.UcCollapsibleGeneralDescription.ShowHelp = False
        Me.UcCollapsibleGeneralDescription.ShowMaximize = False
        Me.UcCollapsibleGeneralDescription.Size = New System.Drawing.Size(759, 283)
        Me.UcCollapsibleGeneralDescription.TabIndex = 0
        '
        'lblxHotwaterThermalOil
        '
        Me.lblxHotwaterThermalOil.AutoSize = True
        Me.lblxHotwaterThermalOil.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblxHotwaterThermalOil.Location = New System.Drawing.Point(25, 73)
        Me.lblxHotwaterThermalOil.Name = "lblxHotwaterThermalOil"
        Me.lblxHotwaterThermalOil.Size = New System.Drawing.Size(138, 13)
        Me.lblxHotwaterThermalOil.TabIndex = 1
        Me.lblxHotwaterThermalOil.Text = "Hot water / Thermal oil"
        '
        'PanelMakeupWaterTemperature
        '
        Me.PanelMakeupWaterTemperature.Controls.Add(Me.cmdHelpMakeupWaterTemperature)
        Me.PanelMakeupWaterTemperature.Controls.Add(Me.ucCoolMakeupWaterTemperatureUnit)
        Me.PanelMakeupWaterTemperature.Controls.Add(Me.lblXMakeupWaterTemperature)
        Me.PanelMakeupWaterTemperature.Controls.Add(Me.txtBaseMakeupWaterTemperature)
        Me.PanelMakeupWaterTemperature.Controls.Add(Me.txtProposedMakeupWaterTemperature)
        Me.PanelMakeupWaterTemperature.Location = New System.Drawing.Point(2, 233)
        Me.PanelMakeupWaterTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelMakeupWaterTemperature.Name = "PanelMakeupWaterTemperature"
        Me.PanelMakeupWaterTemperature.Size = New System.Drawing.Size(751, 20)
        Me.PanelMakeupWaterTemperature.TabIndex = 9
        '
        'cmdHelpMakeupWaterTemperature
        '
        Me.cmdHelpMakeupWaterTemperature.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpMakeupWaterTemperature.Image = CType(resources.GetObject("cmdHelpMakeupWaterTemperature.Image"), System.Drawing.Image)
        Me.cmdHelpMakeupWaterTemperature.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpMakeupWaterTemperature.Name = "cmdHelpMakeupWaterTemperature"
        Me.cmdHelpMakeupWaterTemperature.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpMakeupWaterTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpMakeupWaterTemperature.TabIndex = 823
        Me.cmdHelpMakeupWaterTemperature.TabStop = False
        '
        'ucCoolMakeupWaterTemperatureUnit
        '
        Me.ucCoolMakeupWaterTemperatureUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Normal
        Me.ucCoolMakeupWaterTemperatureUnit.ConserveDefaultValue = False
        Me.ucCoolMakeupWaterTemperatureUnit.DefaultValue = Global.Microsoft.VisualBasic.ChrW(176) & "C"
        Me.ucCoolMakeupWaterTemperatureUnit.IgnoreComboBox = False
        Me.ucCoolMakeupWaterTemperatureUnit.Location = New System.Drawing.Point(324, 0)
        Me.ucCoolMakeupWaterTemperatureUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolMakeupWaterTemperatureUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolMakeupWaterTemperatureUnit.Name = "ucCoolMakeupWaterTemperatureUnit"
        Me.ucCoolMakeupWaterTemperatureUnit.ReadOnly = False
        Me.ucCoolMakeupWaterTemperatureUnit.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolMakeupWaterTemperatureUnit.TabIndex = 1
        Me.ucCoolMakeupWaterTemperatureUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXMakeupWaterTemperature
        '
        Me.lblXMakeupWaterTemperature.AutoSize = True
        Me.lblXMakeupWaterTemperature.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXMakeupWaterTemperature.Location = New System.Drawing.Point(23, 3)
        Me.lblXMakeupWaterTemperature.Name = "lblXMakeupWaterTemperature"
        Me.lblXMakeupWaterTemperature.Size = New System.Drawing.Size(142, 13)
        Me.lblXMakeupWaterTemperature.TabIndex = 0
        Me.lblXMakeupWaterTemperature.Text = "Make-up water temperature"
        '
        'txtBaseMakeupWaterTemperature
        '
        Me.txtBaseMakeupWaterTemperature.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseMakeupWaterTemperature.Name = "txtBaseMakeupWaterTemperature"
        Me.txtBaseMakeupWaterTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseMakeupWaterTemperature.TabIndex = 2
        Me.txtBaseMakeupWaterTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedMakeupWaterTemperature
        '
        Me.txtProposedMakeupWaterTemperature.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedMakeupWaterTemperature.Name = "txtProposedMakeupWaterTemperature"
        Me.txtProposedMakeupWaterTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedMakeupWaterTemperature.TabIndex = 3
        Me.txtProposedMakeupWaterTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelFlowrate
        '
        Me.PanelFlowrate.Controls.Add(Me.PictureBox1)
        Me.PanelFlowrate.Controls.Add(Me.ucCoolFlowUnit)
        Me.PanelFlowrate.Controls.Add(Me.lblXFlow)
        Me.PanelFlowrate.Controls.Add(Me.txtBaseFlow)
        Me.PanelFlowrate.Controls.Add(Me.txtProposedFlow)
        Me.PanelFlowrate.Location = New System.Drawing.Point(2, 91)
        Me.PanelFlowrate.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelFlowrate.Name = "PanelFlowrate"
        Me.PanelFlowrate.Size = New System.Drawing.Size(751, 20)
        Me.PanelFlowrate.TabIndex = 3
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(736, 4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(12, 12)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 825
        Me.PictureBox1.TabStop = False
        '
        'ucCoolFlowUnit
        '
        Me.ucCoolFlowUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Normal
        Me.ucCoolFlowUnit.ConserveDefaultValue = False
        Me.ucCoolFlowUnit.DefaultValue = Global.Microsoft.VisualBasic.ChrW(176) & "C"
        Me.ucCoolFlowUnit.IgnoreComboBox = False
        Me.ucCoolFlowUnit.Location = New System.Drawing.Point(324, 0)
        Me.ucCoolFlowUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolFlowUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolFlowUnit.Name = "ucCoolFlowUnit"
        Me.ucCoolFlowUnit.ReadOnly = False
        Me.ucCoolFlowUnit.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolFlowUnit.TabIndex = 1
        Me.ucCoolFlowUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXFlow
        '
        Me.lblXFlow.AutoSize = True
        Me.lblXFlow.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXFlow.Location = New System.Drawing.Point(23, 3)
        Me.lblXFlow.Name = "lblXFlow"
        Me.lblXFlow.Size = New System.Drawing.Size(52, 13)
        Me.lblXFlow.TabIndex = 0
        Me.lblXFlow.Text = "Flow rate"
        '
        'txtBaseFlow
        '
        Me.txtBaseFlow.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseFlow.Name = "txtBaseFlow"
        Me.txtBaseFlow.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseFlow.TabIndex = 2
        Me.txtBaseFlow.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedFlow
        '
        Me.txtProposedFlow.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedFlow.Name = "txtProposedFlow"
        Me.txtProposedFlow.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedFlow.TabIndex = 3
        Me.txtProposedFlow.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelOperatingHours
        '
        Me.PanelOperatingHours.Controls.Add(Me.cmdHelpOperatingHours)
        Me.PanelOperatingHours.Controls.Add(Me.ucCoolOperatingHoursUnit)
        Me.PanelOperatingHours.Controls.Add(Me.lblXOperatingHours)
        Me.PanelOperatingHours.Controls.Add(Me.txtBaseOptionalOperatingHours)
        Me.PanelOperatingHours.Controls.Add(Me.txtProposedOptionalOperatingHours)
        Me.PanelOperatingHours.Location = New System.Drawing.Point(2, 257)
        Me.PanelOperatingHours.Margin = New System.Windows.Forms.Padding(0, 0, 6, 6)
        Me.PanelOperatingHours.Name = "PanelOperatingHours"
        Me.PanelOperatingHours.Size = New System.Drawing.Size(751, 20)
        Me.PanelOperatingHours.TabIndex = 10
        '
        'cmdHelpOperatingHours
        '
        Me.cmdHelpOperatingHours.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpOperatingHours.Image = CType(resources.GetObject("cmdHelpOperatingHours.Image"), System.Drawing.Image)
        Me.cmdHelpOperatingHours.Location = New System.Drawing.Point(735, 4)
        Me.cmdHelpOperatingHours.Name = "cmdHelpOperatingHours"
        Me.cmdHelpOperatingHours.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpOperatingHours.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpOperatingHours.TabIndex = 829
        Me.cmdHelpOperatingHours.TabStop = False
        '
        'ucCoolOperatingHoursUnit
        '
        Me.ucCoolOperatingHoursUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Normal
        Me.ucCoolOperatingHoursUnit.ConserveDefaultValue = False
        Me.ucCoolOperatingHoursUnit.DefaultValue = "h/yr"
        Me.ucCoolOperatingHoursUnit.IgnoreComboBox = False
        Me.ucCoolOperatingHoursUnit.Location = New System.Drawing.Point(324, 0)
        Me.ucCoolOperatingHoursUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolOperatingHoursUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolOperatingHoursUnit.Name = "ucCoolOperatingHoursUnit"
        Me.ucCoolOperatingHoursUnit.ReadOnly = True
        Me.ucCoolOperatingHoursUnit.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolOperatingHoursUnit.TabIndex = 1
        Me.ucCoolOperatingHoursUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXOperatingHours
        '
        Me.lblXOperatingHours.AutoSize = True
        Me.lblXOperatingHours.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXOperatingHours.Location = New System.Drawing.Point(23, 3)
        Me.lblXOperatingHours.Name = "lblXOperatingHours"
        Me.lblXOperatingHours.Size = New System.Drawing.Size(85, 13)
        Me.lblXOperatingHours.TabIndex = 0
        Me.lblXOperatingHours.Text = "Operating hours"
        '
        'txtBaseOptionalOperatingHours
        '
        Me.txtBaseOptionalOperatingHours.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseOptionalOperatingHours.Name = "txtBaseOptionalOperatingHours"
        Me.txtBaseOptionalOperatingHours.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseOptionalOperatingHours.TabIndex = 2
        Me.txtBaseOptionalOperatingHours.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedOptionalOperatingHours
        '
        Me.txtProposedOptionalOperatingHours.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedOptionalOperatingHours.Name = "txtProposedOptionalOperatingHours"
        Me.txtProposedOptionalOperatingHours.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedOptionalOperatingHours.TabIndex = 3
        Me.txtProposedOptionalOperatingHours.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelReturnPercentage
        '
        Me.PanelReturnPercentage.Controls.Add(Me.cmdHelpReturnPercentage)
        Me.PanelReturnPercentage.Controls.Add(Me.ucCoolReturnPercentage)
        Me.PanelReturnPercentage.Controls.Add(Me.lblXReturnPercentage)
        Me.PanelReturnPercentage.Controls.Add(Me.txtBaseReturnPercentage)
        Me.PanelReturnPercentage.Controls.Add(Me.txtProposedReturnPercentage)
        Me.PanelReturnPercentage.Location = New System.Drawing.Point(2, 209)
        Me.PanelReturnPercentage.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelReturnPercentage.Name = "PanelReturnPercentage"
        Me.PanelReturnPercentage.Size = New System.Drawing.Size(751, 20)
        Me.PanelReturnPercentage.TabIndex = 8
        '
        'cmdHelpReturnPercentage
        '
        Me.cmdHelpReturnPercentage.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpReturnPercentage.Image = CType(resources.GetObject("cmdHelpReturnPercentage.Image"), System.Drawing.Image)
        Me.cmdHelpReturnPercentage.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpReturnPercentage.Name = "cmdHelpReturnPercentage"
        Me.cmdHelpReturnPercentage.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpReturnPercentage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpReturnPercentage.TabIndex = 824
        Me.cmdHelpReturnPercentage.TabStop = False
        '
        'ucCoolReturnPercentage
        '
        Me.ucCoolReturnPercentage.ColorTheme = GalviNor.Util.Form.ColorThemeType.Normal
        Me.ucCoolReturnPercentage.ConserveDefaultValue = False
        Me.ucCoolReturnPercentage.DefaultValue = "%"
        Me.ucCoolReturnPercentage.IgnoreComboBox = False
        Me.ucCoolReturnPercentage.Location = New System.Drawing.Point(324, 0)
        Me.ucCoolReturnPercentage.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolReturnPercentage.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolReturnPercentage.Name = "ucCoolReturnPercentage"
        Me.ucCoolReturnPercentage.ReadOnly = True
        Me.ucCoolReturnPercentage.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolReturnPercentage.TabIndex = 1
        Me.ucCoolReturnPercentage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXReturnPercentage
        '
        Me.lblXReturnPercentage.AutoSize = True
        Me.lblXReturnPercentage.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXReturnPercentage.Location = New System.Drawing.Point(23, 3)
        Me.lblXReturnPercentage.Name = "lblXReturnPercentage"
        Me.lblXReturnPercentage.Size = New System.Drawing.Size(108, 13)
        Me.lblXReturnPercentage.TabIndex = 0
        Me.lblXReturnPercentage.Text = "Percentage of return"
        '
        'txtBaseReturnPercentage
        '
        Me.txtBaseReturnPercentage.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseReturnPercentage.Name = "txtBaseReturnPercentage"
        Me.txtBaseReturnPercentage.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseReturnPercentage.TabIndex = 2
        Me.txtBaseReturnPercentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedReturnPercentage
        '
        Me.txtProposedReturnPercentage.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedReturnPercentage.Name = "txtProposedReturnPercentage"
        Me.txtProposedReturnPercentage.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedReturnPercentage.TabIndex = 3
        Me.txtProposedReturnPercentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelLoop
        '
        Me.PanelLoop.Controls.Add(Me.cboBaseHeatingType)
        Me.PanelLoop.Controls.Add(Me.cboProposedHeatingType)
        Me.PanelLoop.Controls.Add(Me.cmdHelpBoilerCapacity)
        Me.PanelLoop.Controls.Add(Me.lblXHeatingType)
        Me.PanelLoop.Location = New System.Drawing.Point(2, 23)
        Me.PanelLoop.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelLoop.Name = "PanelLoop"
        Me.PanelLoop.Size = New System.Drawing.Size(751, 22)
        Me.PanelLoop.TabIndex = 0
        '
        'cboBaseHeatingType
        '
        Me.cboBaseHeatingType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseHeatingType.DropDownWidth = 152
        Me.cboBaseHeatingType.FormattingEnabled = True
        Me.cboBaseHeatingType.Location = New System.Drawing.Point(421, 0)
        Me.cboBaseHeatingType.Name = "cboBaseHeatingType"
        Me.cboBaseHeatingType.Size = New System.Drawing.Size(152, 21)
        Me.cboBaseHeatingType.TabIndex = 1
        '
        'cboProposedHeatingType
        '
        Me.cboProposedHeatingType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProposedHeatingType.DropDownWidth = 152
        Me.cboProposedHeatingType.FormattingEnabled = True
        Me.cboProposedHeatingType.Location = New System.Drawing.Point(579, 0)
        Me.cboProposedHeatingType.Name = "cboProposedHeatingType"
        Me.cboProposedHeatingType.Size = New System.Drawing.Size(152, 21)
        Me.cboProposedHeatingType.TabIndex = 2
        '
        'cmdHelpBoilerCapacity
        '
        Me.cmdHelpBoilerCapacity.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpBoilerCapacity.Image = CType(resources.GetObject("cmdHelpBoilerCapacity.Image"), System.Drawing.Image)
        Me.cmdHelpBoilerCapacity.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpBoilerCapacity.Name = "cmdHelpBoilerCapacity"
        Me.cmdHelpBoilerCapacity.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpBoilerCapacity.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpBoilerCapacity.TabIndex = 823
        Me.cmdHelpBoilerCapacity.TabStop = False
        '
        'lblXHeatingType
        '
        Me.lblXHeatingType.AutoSize = True
        Me.lblXHeatingType.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXHeatingType.Location = New System.Drawing.Point(23, 3)
        Me.lblXHeatingType.Name = "lblXHeatingType"
        Me.lblXHeatingType.Size = New System.Drawing.Size(69, 13)
        Me.lblXHeatingType.TabIndex = 0
        Me.lblXHeatingType.Text = "Heating type"
        '
        'PanelCpIn
        '
        Me.PanelCpIn.Controls.Add(Me.cmdHelpCpIn)
        Me.PanelCpIn.Controls.Add(Me.ucCoolCpInUnit)
        Me.PanelCpIn.Controls.Add(Me.lblXFlowCpIn)
        Me.PanelCpIn.Controls.Add(Me.txtBaseCpIn)
        Me.PanelCpIn.Controls.Add(Me.txtProposedCpIn)
        Me.PanelCpIn.Location = New System.Drawing.Point(2, 161)
        Me.PanelCpIn.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelCpIn.Name = "PanelCpIn"
        Me.PanelCpIn.Size = New System.Drawing.Size(751, 20)
        Me.PanelCpIn.TabIndex = 6
        '
        'cmdHelpCpIn
        '
        Me.cmdHelpCpIn.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCpIn.Image = CType(resources.GetObject("cmdHelpCpIn.Image"), System.Drawing.Image)
        Me.cmdHelpCpIn.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpCpIn.Name = "cmdHelpCpIn"
        Me.cmdHelpCpIn.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCpIn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCpIn.TabIndex = 830
        Me.cmdHelpCpIn.TabStop = False
        '
        'ucCoolCpInUnit
        '
        Me.ucCoolCpInUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Normal
        Me.ucCoolCpInUnit.ConserveDefaultValue = False
        Me.ucCoolCpInUnit.DefaultValue = Global.Microsoft.VisualBasic.ChrW(176) & "C"
        Me.ucCoolCpInUnit.IgnoreComboBox = False
        Me.ucCoolCpInUnit.Location = New System.Drawing.Point(324, 0)
        Me.ucCoolCpInUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolCpInUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolCpInUnit.Name = "ucCoolCpInUnit"
        Me.ucCoolCpInUnit.ReadOnly = False
        Me.ucCoolCpInUnit.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolCpInUnit.TabIndex = 1
        Me.ucCoolCpInUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXFlowCpIn
        '
        Me.lblXFlowCpIn.AutoSize = True
        Me.lblXFlowCpIn.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXFlowCpIn.Location = New System.Drawing.Point(23, 3)
        Me.lblXFlowCpIn.Name = "lblXFlowCpIn"
        Me.lblXFlowCpIn.Size = New System.Drawing.Size(172, 13)
        Me.lblXFlowCpIn.TabIndex = 0
        Me.lblXFlowCpIn.Text = "Specific heat (return temperature)"
        '
        'txtBaseCpIn
        '
        Me.txtBaseCpIn.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseCpIn.Name = "txtBaseCpIn"
        Me.txtBaseCpIn.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseCpIn.TabIndex = 2
        Me.txtBaseCpIn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedCpIn
        '
        Me.txtProposedCpIn.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedCpIn.Name = "txtProposedCpIn"
        Me.txtProposedCpIn.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedCpIn.TabIndex = 3
        Me.txtProposedCpIn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelFuelType
        '
        Me.PanelFuelType.Controls.Add(Me.cmdHelpFuelType)
        Me.PanelFuelType.Controls.Add(Me.cmdProposedShowGeneralInfo)
        Me.PanelFuelType.Controls.Add(Me.cmdBaseShowGeneralInfo)
        Me.PanelFuelType.Controls.Add(Me.lblXFuelType)
        Me.PanelFuelType.Controls.Add(Me.cboBaseFuelType)
        Me.PanelFuelType.Controls.Add(Me.cboProposedFuelType)
        Me.PanelFuelType.Location = New System.Drawing.Point(2, 47)
        Me.PanelFuelType.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelFuelType.Name = "PanelFuelType"
        Me.PanelFuelType.Size = New System.Drawing.Size(751, 21)
        Me.PanelFuelType.TabIndex = 2
        '
        'cmdHelpFuelType
        '
        Me.cmdHelpFuelType.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpFuelType.Image = CType(resources.GetObject("cmdHelpFuelType.Image"), System.Drawing.Image)
        Me.cmdHelpFuelType.Location = New System.Drawing.Point(736, 5)
        Me.cmdHelpFuelType.Name = "cmdHelpFuelType"
        Me.cmdHelpFuelType.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpFuelType.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpFuelType.TabIndex = 822
        Me.cmdHelpFuelType.TabStop = False
        '
        'cmdProposedShowGeneralInfo
        '
        Me.cmdProposedShowGeneralInfo.AutoSize = True
        Me.cmdProposedShowGeneralInfo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdProposedShowGeneralInfo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdProposedShowGeneralInfo.FlatAppearance.BorderSize = 0
        Me.cmdProposedShowGeneralInfo.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdProposedShowGeneralInfo.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdProposedShowGeneralInfo.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.cmdProposedShowGeneralInfo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdProposedShowGeneralInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProposedShowGeneralInfo.Image = CType(resources.GetObject("cmdProposedShowGeneralInfo.Image"), System.Drawing.Image)
        Me.cmdProposedShowGeneralInfo.Location = New System.Drawing.Point(710, 0)
        Me.cmdProposedShowGeneralInfo.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdProposedShowGeneralInfo.Name = "cmdProposedShowGeneralInfo"
        Me.cmdProposedShowGeneralInfo.Size = New System.Drawing.Size(22, 22)
        Me.cmdProposedShowGeneralInfo.TabIndex = 3
        Me.cmdProposedShowGeneralInfo.UseVisualStyleBackColor = True
        '
        'cmdBaseShowGeneralInfo
        '
        Me.cmdBaseShowGeneralInfo.AutoSize = True
        Me.cmdBaseShowGeneralInfo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdBaseShowGeneralInfo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdBaseShowGeneralInfo.FlatAppearance.BorderSize = 0
        Me.cmdBaseShowGeneralInfo.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdBaseShowGeneralInfo.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdBaseShowGeneralInfo.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.cmdBaseShowGeneralInfo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBaseShowGeneralInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBaseShowGeneralInfo.Image = CType(resources.GetObject("cmdBaseShowGeneralInfo.Image"), System.Drawing.Image)
        Me.cmdBaseShowGeneralInfo.Location = New System.Drawing.Point(552, 0)
        Me.cmdBaseShowGeneralInfo.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdBaseShowGeneralInfo.Name = "cmdBaseShowGeneralInfo"
        Me.cmdBaseShowGeneralInfo.Size = New System.Drawing.Size(22, 22)
        Me.cmdBaseShowGeneralInfo.TabIndex = 2
        Me.cmdBaseShowGeneralInfo.UseVisualStyleBackColor = True
        '
        'lblXFuelType
        '
        Me.lblXFuelType.AutoSize = True
        Me.lblXFuelType.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXFuelType.Location = New System.Drawing.Point(23, 4)
        Me.lblXFuelType.Name = "lblXFuelType"
        Me.lblXFuelType.Size = New System.Drawing.Size(52, 13)
        Me.lblXFuelType.TabIndex = 0
        Me.lblXFuelType.Text = "Fuel type"
        '
        'cboBaseFuelType
        '
        Me.cboBaseFuelType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseFuelType.DropDownWidth = 152
        Me.cboBaseFuelType.FormattingEnabled = True
        Me.cboBaseFuelType.Location = New System.Drawing.Point(421, 0)
        Me.cboBaseFuelType.Name = "cboBaseFuelType"
        Me.cboBaseFuelType.Size = New System.Drawing.Size(129, 21)
        Me.cboBaseFuelType.TabIndex = 1
        '
        'cboProposedFuelType
        '
        Me.cboProposedFuelType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProposedFuelType.DropDownWidth = 152
        Me.cboProposedFuelType.FormattingEnabled = True
        Me.cboProposedFuelType.Location = New System.Drawing.Point(579, 0)
        Me.cboProposedFuelType.Name = "cboProposedFuelType"
        Me.cboProposedFuelType.Size = New System.Drawing.Size(129, 21)
        Me.cboProposedFuelType.TabIndex = 2
        '
        'PanelTemperatureIn
        '
        Me.PanelTemperatureIn.Controls.Add(Me.cmdHelpTemperatureIn)
        Me.PanelTemperatureIn.Controls.Add(Me.ucCoolTemperatureInUnit)
        Me.PanelTemperatureIn.Controls.Add(Me.lblXFlowTemperatureIn)
        Me.PanelTemperatureIn.Controls.Add(Me.txtBaseTemperatureIn)
        Me.PanelTemperatureIn.Controls.Add(Me.txtProposedTemperatureIn)
        Me.PanelTemperatureIn.Location = New System.Drawing.Point(2, 115)
        Me.PanelTemperatureIn.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelTemperatureIn.Name = "PanelTemperatureIn"
        Me.PanelTemperatureIn.Size = New System.Drawing.Size(751, 20)
        Me.PanelTemperatureIn.TabIndex = 4
        '
        'cmdHelpTemperatureIn
        '
        Me.cmdHelpTemperatureIn.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpTemperatureIn.Image = CType(resources.GetObject("cmdHelpTemperatureIn.Image"), System.Drawing.Image)
        Me.cmdHelpTemperatureIn.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpTemperatureIn.Name = "cmdHelpTemperatureIn"
        Me.cmdHelpTemperatureIn.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpTemperatureIn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpTemperatureIn.TabIndex = 825
        Me.cmdHelpTemperatureIn.TabStop = False
        '
        'ucCoolTemperatureInUnit
        '
        Me.ucCoolTemperatureInUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Normal
        Me.ucCoolTemperatureInUnit.ConserveDefaultValue = False
        Me.ucCoolTemperatureInUnit.DefaultValue = Global.Microsoft.VisualBasic.ChrW(176) & "C"
        Me.ucCoolTemperatureInUnit.IgnoreComboBox = False
        Me.ucCoolTemperatureInUnit.Location = New System.Drawing.Point(324, 0)
        Me.ucCoolTemperatureInUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolTemperatureInUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolTemperatureInUnit.Name = "ucCoolTemperatureInUnit"
        Me.ucCoolTemperatureInUnit.ReadOnly = False
        Me.ucCoolTemperatureInUnit.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolTemperatureInUnit.TabIndex = 1
        Me.ucCoolTemperatureInUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXFlowTemperatureIn
        '
        Me.lblXFlowTemperatureIn.AutoSize = True
        Me.lblXFlowTemperatureIn.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXFlowTemperatureIn.Location = New System.Drawing.Point(23, 3)
        Me.lblXFlowTemperatureIn.Name = "lblXFlowTemperatureIn"
        Me.lblXFlowTemperatureIn.Size = New System.Drawing.Size(103, 13)
        Me.lblXFlowTemperatureIn.TabIndex = 0
        Me.lblXFlowTemperatureIn.Text = "Return temperature"
        '
        'txtBaseTemperatureIn
        '
        Me.txtBaseTemperatureIn.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseTemperatureIn.Name = "txtBaseTemperatureIn"
        Me.txtBaseTemperatureIn.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseTemperatureIn.TabIndex = 2
        Me.txtBaseTemperatureIn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedTemperatureIn
        '
        Me.txtProposedTemperatureIn.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedTemperatureIn.Name = "txtProposedTemperatureIn"
        Me.txtProposedTemperatureIn.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedTemperatureIn.TabIndex = 3
        Me.txtProposedTemperatureIn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelCpOut
        '
        Me.PanelCpOut.Controls.Add(Me.cmdHelpCpOut)
        Me.PanelCpOut.Controls.Add(Me.ucCoolCpOutUnit)
        Me.PanelCpOut.Controls.Add(Me.lblXFlowCpOut)
        Me.PanelCpOut.Controls.Add(Me.txtBaseCpOut)
        Me.PanelCpOut.Controls.Add(Me.txtProposedCpOut)
        Me.PanelCpOut.Location = New System.Drawing.Point(2, 185)
        Me.PanelCpOut.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelCpOut.Name = "PanelCpOut"
        Me.PanelCpOut.Size = New System.Drawing.Size(751, 20)
        Me.PanelCpOut.TabIndex = 7
        '
        'cmdHelpCpOut
        '
        Me.cmdHelpCpOut.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCpOut.Image = CType(resources.GetObject("cmdHelpCpOut.Image"), System.Drawing.Image)
        Me.cmdHelpCpOut.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpCpOut.Name = "cmdHelpCpOut"
        Me.cmdHelpCpOut.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCpOut.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCpOut.TabIndex = 831
        Me.cmdHelpCpOut.TabStop = False
        '
        'ucCoolCpOutUnit
        '
        Me.ucCoolCpOutUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Normal
        Me.ucCoolCpOutUnit.ConserveDefaultValue = False
        Me.ucCoolCpOutUnit.DefaultValue = Global.Microsoft.VisualBasic.ChrW(176) & "C"
        Me.ucCoolCpOutUnit.IgnoreComboBox = False
        Me.ucCoolCpOutUnit.Location = New System.Drawing.Point(324, 0)
        Me.ucCoolCpOutUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolCpOutUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolCpOutUnit.Name = "ucCoolCpOutUnit"
        Me.ucCoolCpOutUnit.ReadOnly = False
        Me.ucCoolCpOutUnit.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolCpOutUnit.TabIndex = 1
        Me.ucCoolCpOutUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXFlowCpOut
        '
        Me.lblXFlowCpOut.AutoSize = True
        Me.lblXFlowCpOut.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXFlowCpOut.Location = New System.Drawing.Point(23, 3)
        Me.lblXFlowCpOut.Name = "lblXFlowCpOut"
        Me.lblXFlowCpOut.Size = New System.Drawing.Size(173, 13)
        Me.lblXFlowCpOut.TabIndex = 0
        Me.lblXFlowCpOut.Text = "Specific heat (supply temperature)"
        '
        'txtBaseCpOut
        '
        Me.txtBaseCpOut.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseCpOut.Name = "txtBaseCpOut"
        Me.txtBaseCpOut.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseCpOut.TabIndex = 2
        Me.txtBaseCpOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedCpOut
        '
        Me.txtProposedCpOut.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedCpOut.Name = "txtProposedCpOut"
        Me.txtProposedCpOut.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedCpOut.TabIndex = 3
        Me.txtProposedCpOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelTemperatureOut
        '
        Me.PanelTemperatureOut.Controls.Add(Me.cmdHelpTemperatureOut)
        Me.PanelTemperatureOut.Controls.Add(Me.ucCoolTemperatureOutUnit)
        Me.PanelTemperatureOut.Controls.Add(Me.lblXFlowTemperatureOut)
        Me.PanelTemperatureOut.Controls.Add(Me.txtBaseTemperatureOut)
        Me.PanelTemperatureOut.Controls.Add(Me.txtProposedTemperatureOut)
        Me.PanelTemperatureOut.Location = New System.Drawing.Point(2, 138)
        Me.PanelTemperatureOut.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelTemperatureOut.Name = "PanelTemperatureOut"
        Me.PanelTemperatureOut.Size = New System.Drawing.Size(751, 20)
        Me.PanelTemperatureOut.TabIndex = 5
        '
        'cmdHelpTemperatureOut
        '
        Me.cmdHelpTemperatureOut.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpTemperatureOut.Image = CType(resources.GetObject("cmdHelpTemperatureOut.Image"), System.Drawing.Image)
        Me.cmdHelpTemperatureOut.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpTemperatureOut.Name = "cmdHelpTemperatureOut"
        Me.cmdHelpTemperatureOut.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpTemperatureOut.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpTemperatureOut.TabIndex = 826
        Me.cmdHelpTemperatureOut.TabStop = False
        '
        'ucCoolTemperatureOutUnit
        '
        Me.ucCoolTemperatureOutUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Normal
        Me.ucCoolTemperatureOutUnit.ConserveDefaultValue = False
        Me.ucCoolTemperatureOutUnit.DefaultValue = Global.Microsoft.VisualBasic.ChrW(176) & "C"
        Me.ucCoolTemperatureOutUnit.IgnoreComboBox = False
        Me.ucCoolTemperatureOutUnit.Location = New System.Drawing.Point(324, 0)
        Me.ucCoolTemperatureOutUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolTemperatureOutUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolTemperatureOutUnit.Name = "ucCoolTemperatureOutUnit"
        Me.ucCoolTemperatureOutUnit.ReadOnly = False
        Me.ucCoolTemperatureOutUnit.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolTemperatureOutUnit.TabIndex = 1
        Me.ucCoolTemperatureOutUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXFlowTemperatureOut
        '
        Me.lblXFlowTemperatureOut.AutoSize = True
        Me.lblXFlowTemperatureOut.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXFlowTemperatureOut.Location = New System.Drawing.Point(23, 3)
        Me.lblXFlowTemperatureOut.Name = "lblXFlowTemperatureOut"
        Me.lblXFlowTemperatureOut.Size = New System.Drawing.Size(102, 13)
        Me.lblXFlowTemperatureOut.TabIndex = 0
        Me.lblXFlowTemperatureOut.Text = "Supply temperature"
        '
        'txtBaseTemperatureOut
        '
        Me.txtBaseTemperatureOut.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseTemperatureOut.Name = "txtBaseTemperatureOut"
        Me.txtBaseTemperatureOut.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseTemperatureOut.TabIndex = 2
        Me.txtBaseTemperatureOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedTemperatureOut
        '
        Me.txtProposedTemperatureOut.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedTemperatureOut.Name = "txtProposedTemperatureOut"
        Me.txtProposedTemperatureOut.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedTemperatureOut.TabIndex = 3
        Me.txtProposedTemperatureOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UcCollapsiblePanel3
        '
        Me.UcCollapsiblePanel3.AutoSize = True
        Me.UcCollapsiblePanel3.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel3.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel3.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel3.CalculateDPIOffSet = False
        Me.UcCollapsiblePanel3.CanCopyImage = True
        Me.UcCollapsiblePanel3.Controls.Add(Me.Panel2)
        Me.UcCollapsiblePanel3.Controls.Add(Me.PanelFlueGasFinalTemperature)
        Me.UcCollapsiblePanel3.Controls.Add(Me.PanelExcessAir)
        Me.UcCollapsiblePanel3.Controls.Add(Me.PanelAirHumidity)
        Me.UcCollapsiblePanel3.Curvature = 10
        Me.UcCollapsiblePanel3.CurveMode = CustomPanelControl.CornerCurveMode.RoundedWithBorder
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
        Me.UcCollapsiblePanel3.HeaderTitle = "Combustion Efficiency and Flue Gas"
        Me.UcCollapsiblePanel3.IsCollapisble = True
        Me.UcCollapsiblePanel3.IsExpanded = True
        Me.UcCollapsiblePanel3.Location = New System.Drawing.Point(3, 292)
        Me.UcCollapsiblePanel3.MarginCol1 = 343
        Me.UcCollapsiblePanel3.MarginCol2 = 472
        Me.UcCollapsiblePanel3.MarginCol3 = 621
        Me.UcCollapsiblePanel3.MarginCol4 = 700
        Me.UcCollapsiblePanel3.MarginTitle = 24
        Me.UcCollapsiblePanel3.Name = "UcCollapsiblePanel3"
        Me.UcCollapsiblePanel3.ShowHelp = False
        Me.UcCollapsiblePanel3.ShowMaximize = False
        Me.UcCollapsiblePanel3.Size = New System.Drawing.Size(759, 121)
        Me.UcCollapsiblePanel3.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.PictureBox2)
        Me.Panel2.Controls.Add(Me.UcCoolCombustionAirTemperatureUnit)
        Me.Panel2.Controls.Add(Me.lblXCombustionAirTemperature)
        Me.Panel2.Controls.Add(Me.txtBaseCombustionAirTemperature)
        Me.Panel2.Controls.Add(Me.txtProposedCombustionAirTemperature)
        Me.Panel2.Location = New System.Drawing.Point(2, 24)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(751, 20)
        Me.Panel2.TabIndex = 0
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(736, 4)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(12, 12)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 832
        Me.PictureBox2.TabStop = False
        '
        'UcCoolCombustionAirTemperatureUnit
        '
        Me.UcCoolCombustionAirTemperatureUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Normal
        Me.UcCoolCombustionAirTemperatureUnit.ConserveDefaultValue = False
        Me.UcCoolCombustionAirTemperatureUnit.DefaultValue = Global.Microsoft.VisualBasic.ChrW(176) & "C"
        Me.UcCoolCombustionAirTemperatureUnit.IgnoreComboBox = False
        Me.UcCoolCombustionAirTemperatureUnit.Location = New System.Drawing.Point(324, 0)
        Me.UcCoolCombustionAirTemperatureUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCombustionAirTemperatureUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolCombustionAirTemperatureUnit.Name = "UcCoolCombustionAirTemperatureUnit"
        Me.UcCoolCombustionAirTemperatureUnit.ReadOnly = False
        Me.UcCoolCombustionAirTemperatureUnit.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolCombustionAirTemperatureUnit.TabIndex = 1
        Me.UcCoolCombustionAirTemperatureUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXCombustionAirTemperature
        '
        Me.lblXCombustionAirTemperature.AutoSize = True
        Me.lblXCombustionAirTemperature.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXCombustionAirTemperature.Location = New System.Drawing.Point(23, 3)
        Me.lblXCombustionAirTemperature.Name = "lblXCombustionAirTemperature"
        Me.lblXCombustionAirTemperature.Size = New System.Drawing.Size(141, 13)
        Me.lblXCombustionAirTemperature.TabIndex = 0
        Me.lblXCombustionAirTemperature.Text = "Combustion air temperature"
        '
        'txtBaseCombustionAirTemperature
        '
        Me.txtBaseCombustionAirTemperature.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseCombustionAirTemperature.Name = "txtBaseCombustionAirTemperature"
        Me.txtBaseCombustionAirTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseCombustionAirTemperature.TabIndex = 2
        Me.txtBaseCombustionAirTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedCombustionAirTemperature
        '
        Me.txtProposedCombustionAirTemperature.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedCombustionAirTemperature.Name = "txtProposedCombustionAirTemperature"
        Me.txtProposedCombustionAirTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedCombustionAirTemperature.TabIndex = 3
        Me.txtProposedCombustionAirTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelFlueGasFinalTemperature
        '
        Me.PanelFlueGasFinalTemperature.Controls.Add(Me.cmdHelpFluegasFinalTemperature)
        Me.PanelFlueGasFinalTemperature.Controls.Add(Me.ucCoolFlueGasFinalTemperatureUnit)
        Me.PanelFlueGasFinalTemperature.Controls.Add(Me.lblXFluegasTemperature)
        Me.PanelFlueGasFinalTemperature.Controls.Add(Me.txtBaseFlueGasFinalTemperature)
        Me.PanelFlueGasFinalTemperature.Controls.Add(Me.txtProposedFlueGasFinalTemperature)
        Me.PanelFlueGasFinalTemperature.Location = New System.Drawing.Point(2, 95)
        Me.PanelFlueGasFinalTemperature.Margin = New System.Windows.Forms.Padding(0, 0, 6, 6)
        Me.PanelFlueGasFinalTemperature.Name = "PanelFlueGasFinalTemperature"
        Me.PanelFlueGasFinalTemperature.Size = New System.Drawing.Size(751, 20)
        Me.PanelFlueGasFinalTemperature.TabIndex = 3
        '
        'cmdHelpFluegasFinalTemperature
        '
        Me.cmdHelpFluegasFinalTemperature.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpFluegasFinalTemperature.Image = CType(resources.GetObject("cmdHelpFluegasFinalTemperature.Image"), System.Drawing.Image)
        Me.cmdHelpFluegasFinalTemperature.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpFluegasFinalTemperature.Name = "cmdHelpFluegasFinalTemperature"
        Me.cmdHelpFluegasFinalTemperature.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpFluegasFinalTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpFluegasFinalTemperature.TabIndex = 832
        Me.cmdHelpFluegasFinalTemperature.TabStop = False
        '
        'ucCoolFlueGasFinalTemperatureUnit
        '
        Me.ucCoolFlueGasFinalTemperatureUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Normal
        Me.ucCoolFlueGasFinalTemperatureUnit.ConserveDefaultValue = False
        Me.ucCoolFlueGasFinalTemperatureUnit.DefaultValue = Global.Microsoft.VisualBasic.ChrW(176) & "C"
        Me.ucCoolFlueGasFinalTemperatureUnit.IgnoreComboBox = False
        Me.ucCoolFlueGasFinalTemperatureUnit.Location = New System.Drawing.Point(324, 0)
        Me.ucCoolFlueGasFinalTemperatureUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolFlueGasFinalTemperatureUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolFlueGasFinalTemperatureUnit.Name = "ucCoolFlueGasFinalTemperatureUnit"
        Me.ucCoolFlueGasFinalTemperatureUnit.ReadOnly = False
        Me.ucCoolFlueGasFinalTemperatureUnit.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolFlueGasFinalTemperatureUnit.TabIndex = 1
        Me.ucCoolFlueGasFinalTemperatureUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXFluegasTemperature
        '
        Me.lblXFluegasTemperature.AutoSize = True
        Me.lblXFluegasTemperature.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXFluegasTemperature.Location = New System.Drawing.Point(23, 3)
        Me.lblXFluegasTemperature.Name = "lblXFluegasTemperature"
        Me.lblXFluegasTemperature.Size = New System.Drawing.Size(133, 13)
        Me.lblXFluegasTemperature.TabIndex = 0
        Me.lblXFluegasTemperature.Text = "Flue gas final temperature"
        '
        'txtBaseFlueGasFinalTemperature
        '
        Me.txtBaseFlueGasFinalTemperature.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseFlueGasFinalTemperature.Name = "txtBaseFlueGasFinalTemperature"
        Me.txtBaseFlueGasFinalTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseFlueGasFinalTemperature.TabIndex = 2
        Me.txtBaseFlueGasFinalTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedFlueGasFinalTemperature
        '
        Me.txtProposedFlueGasFinalTemperature.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedFlueGasFinalTemperature.Name = "txtProposedFlueGasFinalTemperature"
        Me.txtProposedFlueGasFinalTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedFlueGasFinalTemperature.TabIndex = 3
        Me.txtProposedFlueGasFinalTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelExcessAir
        '
        Me.PanelExcessAir.Controls.Add(Me.ucCoolExcessAirUnit)
        Me.PanelExcessAir.Controls.Add(Me.lblXExcessAir)
        Me.PanelExcessAir.Controls.Add(Me.cmdHelpExcessAir)
        Me.PanelExcessAir.Controls.Add(Me.txtProposedExcessAir)
        Me.PanelExcessAir.Controls.Add(Me.lblProposedExcessAir)
        Me.PanelExcessAir.Controls.Add(Me.txtBaseExcessAir)
        Me.PanelExcessAir.Controls.Add(Me.lblBaseExcessAir)
        Me.PanelExcessAir.Location = New System.Drawing.Point(2, 71)
        Me.PanelExcessAir.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelExcessAir.Name = "PanelExcessAir"
        Me.PanelExcessAir.Size = New System.Drawing.Size(751, 21)
        Me.PanelExcessAir.TabIndex = 2
        '
        'ucCoolExcessAirUnit
        '
        Me.ucCoolExcessAirUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Normal
        Me.ucCoolExcessAirUnit.ConserveDefaultValue = False
        Me.ucCoolExcessAirUnit.DefaultValue = "% air"
        Me.ucCoolExcessAirUnit.IgnoreComboBox = False
        Me.ucCoolExcessAirUnit.Location = New System.Drawing.Point(324, 0)
        Me.ucCoolExcessAirUnit.MaximumSize = New System.Drawing.Size(68, 21)
        Me.ucCoolExcessAirUnit.MinimumSize = New System.Drawing.Size(68, 21)
        Me.ucCoolExcessAirUnit.Name = "ucCoolExcessAirUnit"
        Me.ucCoolExcessAirUnit.ReadOnly = False
        Me.ucCoolExcessAirUnit.Size = New System.Drawing.Size(68, 21)
        Me.ucCoolExcessAirUnit.TabIndex = 829
        Me.ucCoolExcessAirUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXExcessAir
        '
        Me.lblXExcessAir.AutoSize = True
        Me.lblXExcessAir.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXExcessAir.Location = New System.Drawing.Point(23, 4)
        Me.lblXExcessAir.Name = "lblXExcessAir"
        Me.lblXExcessAir.Size = New System.Drawing.Size(55, 13)
        Me.lblXExcessAir.TabIndex = 828
        Me.lblXExcessAir.Text = "Excess air"
        '
        'cmdHelpExcessAir
        '
        Me.cmdHelpExcessAir.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpExcessAir.Image = CType(resources.GetObject("cmdHelpExcessAir.Image"), System.Drawing.Image)
        Me.cmdHelpExcessAir.Location = New System.Drawing.Point(736, 6)
        Me.cmdHelpExcessAir.Name = "cmdHelpExcessAir"
        Me.cmdHelpExcessAir.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpExcessAir.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpExcessAir.TabIndex = 827
        Me.cmdHelpExcessAir.TabStop = False
        '
        'txtProposedExcessAir
        '
        Me.txtProposedExcessAir.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedExcessAir.Name = "txtProposedExcessAir"
        Me.txtProposedExcessAir.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedExcessAir.TabIndex = 3
        Me.txtProposedExcessAir.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblProposedExcessAir
        '
        Me.lblProposedExcessAir.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProposedExcessAir.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblProposedExcessAir.Location = New System.Drawing.Point(579, 0)
        Me.lblProposedExcessAir.Name = "lblProposedExcessAir"
        Me.lblProposedExcessAir.Size = New System.Drawing.Size(152, 20)
        Me.lblProposedExcessAir.TabIndex = 95
        Me.lblProposedExcessAir.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblProposedExcessAir.Visible = False
        '
        'txtBaseExcessAir
        '
        Me.txtBaseExcessAir.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseExcessAir.Name = "txtBaseExcessAir"
        Me.txtBaseExcessAir.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseExcessAir.TabIndex = 2
        Me.txtBaseExcessAir.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblBaseExcessAir
        '
        Me.lblBaseExcessAir.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBaseExcessAir.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblBaseExcessAir.Location = New System.Drawing.Point(421, 0)
        Me.lblBaseExcessAir.Name = "lblBaseExcessAir"
        Me.lblBaseExcessAir.Size = New System.Drawing.Size(152, 20)
        Me.lblBaseExcessAir.TabIndex = 2
        Me.lblBaseExcessAir.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBaseExcessAir.Visible = False
        '
        'PanelAirHumidity
        '
        Me.PanelAirHumidity.Controls.Add(Me.cmdHelpAirHumidity)
        Me.PanelAirHumidity.Controls.Add(Me.UcCoolRelativeHumidityUnit)
        Me.PanelAirHumidity.Controls.Add(Me.lblXRelativeHumidity)
        Me.PanelAirHumidity.Controls.Add(Me.txtBaseRelativeHumidity)
        Me.PanelAirHumidity.Controls.Add(Me.txtProposedRelativeHumidity)
        Me.PanelAirHumidity.Location = New System.Drawing.Point(2, 47)
        Me.PanelAirHumidity.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelAirHumidity.Name = "PanelAirHumidity"
        Me.PanelAirHumidity.Size = New System.Drawing.Size(751, 20)
        Me.PanelAirHumidity.TabIndex = 1
        '
        'cmdHelpAirHumidity
        '
        Me.cmdHelpAirHumidity.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpAirHumidity.Image = CType(resources.GetObject("cmdHelpAirHumidity.Image"), System.Drawing.Image)
        Me.cmdHelpAirHumidity.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpAirHumidity.Name = "cmdHelpAirHumidity"
        Me.cmdHelpAirHumidity.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpAirHumidity.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpAirHumidity.TabIndex = 824
        Me.cmdHelpAirHumidity.TabStop = False
        '
        'UcCoolRelativeHumidityUnit
        '
        Me.UcCoolRelativeHumidityUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Normal
        Me.UcCoolRelativeHumidityUnit.ConserveDefaultValue = False
        Me.UcCoolRelativeHumidityUnit.DefaultValue = "%"
        Me.UcCoolRelativeHumidityUnit.IgnoreComboBox = False
        Me.UcCoolRelativeHumidityUnit.Location = New System.Drawing.Point(324, 0)
        Me.UcCoolRelativeHumidityUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolRelativeHumidityUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolRelativeHumidityUnit.Name = "UcCoolRelativeHumidityUnit"
        Me.UcCoolRelativeHumidityUnit.ReadOnly = False
        Me.UcCoolRelativeHumidityUnit.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolRelativeHumidityUnit.TabIndex = 1
        Me.UcCoolRelativeHumidityUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXRelativeHumidity
        '
        Me.lblXRelativeHumidity.AutoSize = True
        Me.lblXRelativeHumidity.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXRelativeHumidity.Location = New System.Drawing.Point(23, 3)
        Me.lblXRelativeHumidity.Name = "lblXRelativeHumidity"
        Me.lblXRelativeHumidity.Size = New System.Drawing.Size(89, 13)
        Me.lblXRelativeHumidity.TabIndex = 0
        Me.lblXRelativeHumidity.Text = "Relative humidity"
        '
        'txtBaseRelativeHumidity
        '
        Me.txtBaseRelativeHumidity.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseRelativeHumidity.Name = "txtBaseRelativeHumidity"
        Me.txtBaseRelativeHumidity.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseRelativeHumidity.TabIndex = 2
        Me.txtBaseRelativeHumidity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedRelativeHumidity
        '
        Me.txtProposedRelativeHumidity.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedRelativeHumidity.Name = "txtProposedRelativeHumidity"
        Me.txtProposedRelativeHumidity.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedRelativeHumidity.TabIndex = 3
        Me.txtProposedRelativeHumidity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UcCollapsiblePanel1
        '
        Me.UcCollapsiblePanel1.AutoSize = True
        Me.UcCollapsiblePanel1.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel1.CalculateDPIOffSet = False
        Me.UcCollapsiblePanel1.CanCopyImage = True
        Me.UcCollapsiblePanel1.Controls.Add(Me.Panel3)
        Me.UcCollapsiblePanel1.Controls.Add(Me.PanelSurface)
        Me.UcCollapsiblePanel1.Controls.Add(Me.chkOptionalRadiationInformation)
        Me.UcCollapsiblePanel1.Controls.Add(Me.PanelSurfaceTemperature)
        Me.UcCollapsiblePanel1.Controls.Add(Me.PanelEmissivityFactor)
        Me.UcCollapsiblePanel1.Curvature = 10
        Me.UcCollapsiblePanel1.CurveMode = CustomPanelControl.CornerCurveMode.RoundedWithBorder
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
        Me.UcCollapsiblePanel1.HeaderTitle = "Optional information"
        Me.UcCollapsiblePanel1.IsCollapisble = True
        Me.UcCollapsiblePanel1.IsExpanded = True
        Me.UcCollapsiblePanel1.Location = New System.Drawing.Point(3, 419)
        Me.UcCollapsiblePanel1.MarginCol1 = 343
        Me.UcCollapsiblePanel1.MarginCol2 = 472
        Me.UcCollapsiblePanel1.MarginCol3 = 621
        Me.UcCollapsiblePanel1.MarginCol4 = 700
        Me.UcCollapsiblePanel1.MarginTitle = 24
        Me.UcCollapsiblePanel1.Name = "UcCollapsiblePanel1"
        Me.UcCollapsiblePanel1.ShowHelp = False
        Me.UcCollapsiblePanel1.ShowMaximize = False
        Me.UcCollapsiblePanel1.Size = New System.Drawing.Size(759, 139)
        Me.UcCollapsiblePanel1.TabIndex = 2
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.PictureBox3)
        Me.Panel3.Controls.Add(Me.UcCoolAmbientTemperatureUnit)
        Me.Panel3.Controls.Add(Me.lblXAmbientTemperature)
        Me.Panel3.Controls.Add(Me.txtBaseAmbientTemperature)
        Me.Panel3.Controls.Add(Me.txtProposedAmbientTemperature)
        Me.Panel3.Location = New System.Drawing.Point(2, 90)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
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
        'UcCoolAmbientTemperatureUnit
        '
        Me.UcCoolAmbientTemperatureUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Normal
        Me.UcCoolAmbientTemperatureUnit.ConserveDefaultValue = False
        Me.UcCoolAmbientTemperatureUnit.DefaultValue = "°C"
        Me.UcCoolAmbientTemperatureUnit.IgnoreComboBox = False
        Me.UcCoolAmbientTemperatureUnit.Location = New System.Drawing.Point(324, 0)
        Me.UcCoolAmbientTemperatureUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolAmbientTemperatureUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolAmbientTemperatureUnit.Name = "UcCoolAmbientTemperatureUnit"
        Me.UcCoolAmbientTemperatureUnit.ReadOnly = False
        Me.UcCoolAmbientTemperatureUnit.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolAmbientTemperatureUnit.TabIndex = 1
        Me.UcCoolAmbientTemperatureUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXAmbientTemperature
        '
        Me.lblXAmbientTemperature.AutoSize = True
        Me.lblXAmbientTemperature.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXAmbientTemperature.Location = New System.Drawing.Point(23, 3)
        Me.lblXAmbientTemperature.Name = "lblXAmbientTemperature"
        Me.lblXAmbientTemperature.Size = New System.Drawing.Size(109, 13)
        Me.lblXAmbientTemperature.TabIndex = 0
        Me.lblXAmbientTemperature.Text = "Ambient temperature"
        '
        'txtBaseAmbientTemperature
        '
        Me.txtBaseAmbientTemperature.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseAmbientTemperature.Name = "txtBaseAmbientTemperature"
        Me.txtBaseAmbientTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseAmbientTemperature.TabIndex = 2
        Me.txtBaseAmbientTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedAmbientTemperature
        '
        Me.txtProposedAmbientTemperature.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedAmbientTemperature.Name = "txtProposedAmbientTemperature"
        Me.txtProposedAmbientTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedAmbientTemperature.TabIndex = 3
        Me.txtProposedAmbientTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelSurface
        '
        Me.PanelSurface.Controls.Add(Me.cmdHelpSurface)
        Me.PanelSurface.Controls.Add(Me.UcCoolRadiationsurfaceUnit)
        Me.PanelSurface.Controls.Add(Me.lblXSurface)
        Me.PanelSurface.Controls.Add(Me.txtBaseOptionalRadiationSurface)
        Me.PanelSurface.Controls.Add(Me.txtProposedOptionalRadiationSurface)
        Me.PanelSurface.Location = New System.Drawing.Point(2, 42)
        Me.PanelSurface.Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.PanelSurface.Name = "PanelSurface"
        Me.PanelSurface.Size = New System.Drawing.Size(751, 20)
        Me.PanelSurface.TabIndex = 1
        '
        'cmdHelpSurface
        '
        Me.cmdHelpSurface.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpSurface.Image = CType(resources.GetObject("cmdHelpSurface.Image"), System.Drawing.Image)
        Me.cmdHelpSurface.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpSurface.Name = "cmdHelpSurface"
        Me.cmdHelpSurface.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpSurface.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpSurface.TabIndex = 823
        Me.cmdHelpSurface.TabStop = False
        '
        'UcCoolRadiationsurfaceUnit
        '
        Me.UcCoolRadiationsurfaceUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Normal
        Me.UcCoolRadiationsurfaceUnit.ConserveDefaultValue = False
        Me.UcCoolRadiationsurfaceUnit.DefaultValue = "m²"
        Me.UcCoolRadiationsurfaceUnit.IgnoreComboBox = False
        Me.UcCoolRadiationsurfaceUnit.Location = New System.Drawing.Point(324, 0)
        Me.UcCoolRadiationsurfaceUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolRadiationsurfaceUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolRadiationsurfaceUnit.Name = "UcCoolRadiationsurfaceUnit"
        Me.UcCoolRadiationsurfaceUnit.ReadOnly = False
        Me.UcCoolRadiationsurfaceUnit.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolRadiationsurfaceUnit.TabIndex = 1
        Me.UcCoolRadiationsurfaceUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXSurface
        '
        Me.lblXSurface.AutoSize = True
        Me.lblXSurface.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXSurface.Location = New System.Drawing.Point(23, 3)
        Me.lblXSurface.Name = "lblXSurface"
        Me.lblXSurface.Size = New System.Drawing.Size(95, 13)
        Me.lblXSurface.TabIndex = 0
        Me.lblXSurface.Text = "Total surface area"
        '
        'txtBaseOptionalRadiationSurface
        '
        Me.txtBaseOptionalRadiationSurface.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseOptionalRadiationSurface.Name = "txtBaseOptionalRadiationSurface"
        Me.txtBaseOptionalRadiationSurface.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseOptionalRadiationSurface.TabIndex = 2
        Me.txtBaseOptionalRadiationSurface.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedOptionalRadiationSurface
        '
        Me.txtProposedOptionalRadiationSurface.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedOptionalRadiationSurface.Name = "txtProposedOptionalRadiationSurface"
        Me.txtProposedOptionalRadiationSurface.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedOptionalRadiationSurface.TabIndex = 3
        Me.txtProposedOptionalRadiationSurface.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkOptionalRadiationInformation
        '
        Me.chkOptionalRadiationInformation.AutoSize = True
        Me.chkOptionalRadiationInformation.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.chkOptionalRadiationInformation.Location = New System.Drawing.Point(8, 25)
        Me.chkOptionalRadiationInformation.Name = "chkOptionalRadiationInformation"
        Me.chkOptionalRadiationInformation.Size = New System.Drawing.Size(105, 17)
        Me.chkOptionalRadiationInformation.TabIndex = 0
        Me.chkOptionalRadiationInformation.Text = "Radiation loss"
        Me.chkOptionalRadiationInformation.UseVisualStyleBackColor = True
        '
        'PanelSurfaceTemperature
        '
        Me.PanelSurfaceTemperature.Controls.Add(Me.cmdHelpSurfaceTemperature)
        Me.PanelSurfaceTemperature.Controls.Add(Me.UcCoolRadiationTemperatureUnit)
        Me.PanelSurfaceTemperature.Controls.Add(Me.lblXSurfaceTemperature)
        Me.PanelSurfaceTemperature.Controls.Add(Me.txtBaseOptionalSurfaceTemperature)
        Me.PanelSurfaceTemperature.Controls.Add(Me.txtProposedOptionalSurfaceTemperature)
        Me.PanelSurfaceTemperature.Location = New System.Drawing.Point(2, 66)
        Me.PanelSurfaceTemperature.Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
        Me.PanelSurfaceTemperature.Name = "PanelSurfaceTemperature"
        Me.PanelSurfaceTemperature.Size = New System.Drawing.Size(751, 20)
        Me.PanelSurfaceTemperature.TabIndex = 2
        '
        'cmdHelpSurfaceTemperature
        '
        Me.cmdHelpSurfaceTemperature.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpSurfaceTemperature.Image = CType(resources.GetObject("cmdHelpSurfaceTemperature.Image"), System.Drawing.Image)
        Me.cmdHelpSurfaceTemperature.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpSurfaceTemperature.Name = "cmdHelpSurfaceTemperature"
        Me.cmdHelpSurfaceTemperature.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpSurfaceTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpSurfaceTemperature.TabIndex = 824
        Me.cmdHelpSurfaceTemperature.TabStop = False
        '
        'UcCoolRadiationTemperatureUnit
        '
        Me.UcCoolRadiationTemperatureUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Normal
        Me.UcCoolRadiationTemperatureUnit.ConserveDefaultValue = False
        Me.UcCoolRadiationTemperatureUnit.DefaultValue = "°C"
        Me.UcCoolRadiationTemperatureUnit.IgnoreComboBox = False
        Me.UcCoolRadiationTemperatureUnit.Location = New System.Drawing.Point(324, 0)
        Me.UcCoolRadiationTemperatureUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolRadiationTemperatureUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolRadiationTemperatureUnit.Name = "UcCoolRadiationTemperatureUnit"
        Me.UcCoolRadiationTemperatureUnit.ReadOnly = False
        Me.UcCoolRadiationTemperatureUnit.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolRadiationTemperatureUnit.TabIndex = 1
        Me.UcCoolRadiationTemperatureUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXSurfaceTemperature
        '
        Me.lblXSurfaceTemperature.AutoSize = True
        Me.lblXSurfaceTemperature.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXSurfaceTemperature.Location = New System.Drawing.Point(23, 3)
        Me.lblXSurfaceTemperature.Name = "lblXSurfaceTemperature"
        Me.lblXSurfaceTemperature.Size = New System.Drawing.Size(150, 13)
        Me.lblXSurfaceTemperature.TabIndex = 0
        Me.lblXSurfaceTemperature.Text = "Average surface temperature"
        '
        'txtBaseOptionalSurfaceTemperature
        '
        Me.txtBaseOptionalSurfaceTemperature.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseOptionalSurfaceTemperature.Name = "txtBaseOptionalSurfaceTemperature"
        Me.txtBaseOptionalSurfaceTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseOptionalSurfaceTemperature.TabIndex = 2
        Me.txtBaseOptionalSurfaceTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedOptionalSurfaceTemperature
        '
        Me.txtProposedOptionalSurfaceTemperature.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedOptionalSurfaceTemperature.Name = "txtProposedOptionalSurfaceTemperature"
        Me.txtProposedOptionalSurfaceTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedOptionalSurfaceTemperature.TabIndex = 3
        Me.txtProposedOptionalSurfaceTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelEmissivityFactor
        '
        Me.PanelEmissivityFactor.Controls.Add(Me.cmdHelpEmissivityFactor)
        Me.PanelEmissivityFactor.Controls.Add(Me.UcCoolEmissivityFactor)
        Me.PanelEmissivityFactor.Controls.Add(Me.lblXEmissivityFactor)
        Me.PanelEmissivityFactor.Controls.Add(Me.txtBaseOptionalEmissivityFactor)
        Me.PanelEmissivityFactor.Controls.Add(Me.txtProposedOptionalEmissivityFactor)
        Me.PanelEmissivityFactor.Location = New System.Drawing.Point(2, 113)
        Me.PanelEmissivityFactor.Margin = New System.Windows.Forms.Padding(0, 0, 6, 6)
        Me.PanelEmissivityFactor.Name = "PanelEmissivityFactor"
        Me.PanelEmissivityFactor.Size = New System.Drawing.Size(751, 20)
        Me.PanelEmissivityFactor.TabIndex = 4
        '
        'cmdHelpEmissivityFactor
        '
        Me.cmdHelpEmissivityFactor.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpEmissivityFactor.Image = CType(resources.GetObject("cmdHelpEmissivityFactor.Image"), System.Drawing.Image)
        Me.cmdHelpEmissivityFactor.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpEmissivityFactor.Name = "cmdHelpEmissivityFactor"
        Me.cmdHelpEmissivityFactor.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpEmissivityFactor.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpEmissivityFactor.TabIndex = 825
        Me.cmdHelpEmissivityFactor.TabStop = False
        '
        'UcCoolEmissivityFactor
        '
        Me.UcCoolEmissivityFactor.ColorTheme = GalviNor.Util.Form.ColorThemeType.Normal
        Me.UcCoolEmissivityFactor.ConserveDefaultValue = False
        Me.UcCoolEmissivityFactor.DefaultValue = ""
        Me.UcCoolEmissivityFactor.IgnoreComboBox = False
        Me.UcCoolEmissivityFactor.Location = New System.Drawing.Point(324, 0)
        Me.UcCoolEmissivityFactor.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolEmissivityFactor.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolEmissivityFactor.Name = "UcCoolEmissivityFactor"
        Me.UcCoolEmissivityFactor.ReadOnly = True
        Me.UcCoolEmissivityFactor.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolEmissivityFactor.TabIndex = 1
        Me.UcCoolEmissivityFactor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.UcCoolEmissivityFactor.Visible = False
        '
        'lblXEmissivityFactor
        '
        Me.lblXEmissivityFactor.AutoSize = True
        Me.lblXEmissivityFactor.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXEmissivityFactor.Location = New System.Drawing.Point(23, 3)
        Me.lblXEmissivityFactor.Name = "lblXEmissivityFactor"
        Me.lblXEmissivityFactor.Size = New System.Drawing.Size(53, 13)
        Me.lblXEmissivityFactor.TabIndex = 0
        Me.lblXEmissivityFactor.Text = "Emissivity"
        '
        'txtBaseOptionalEmissivityFactor
        '
        Me.txtBaseOptionalEmissivityFactor.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseOptionalEmissivityFactor.Name = "txtBaseOptionalEmissivityFactor"
        Me.txtBaseOptionalEmissivityFactor.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseOptionalEmissivityFactor.TabIndex = 2
        Me.txtBaseOptionalEmissivityFactor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedOptionalEmissivityFactor
        '
        Me.txtProposedOptionalEmissivityFactor.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedOptionalEmissivityFactor.Name = "txtProposedOptionalEmissivityFactor"
        Me.txtProposedOptionalEmissivityFactor.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedOptionalEmissivityFactor.TabIndex = 3
        Me.txtProposedOptionalEmissivityFactor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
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
        Me.UcCollapsiblePanel6.CurveMode = CustomPanelControl.CornerCurveMode.RoundedWithBorder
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
        Me.UcCollapsiblePanel6.HeaderTitle = "Results"
        Me.UcCollapsiblePanel6.IsCollapisble = True
        Me.UcCollapsiblePanel6.IsExpanded = True
        Me.UcCollapsiblePanel6.Location = New System.Drawing.Point(3, 564)
        Me.UcCollapsiblePanel6.MarginCol1 = 368
        Me.UcCollapsiblePanel6.MarginCol2 = 452
        Me.UcCollapsiblePanel6.MarginCol3 = 552
        Me.UcCollapsiblePanel6.MarginCol4 = 659
        Me.UcCollapsiblePanel6.MarginTitle = 24
        Me.UcCollapsiblePanel6.Name = "UcCollapsiblePanel6"
        Me.UcCollapsiblePanel6.ShowHelp = False
        Me.UcCollapsiblePanel6.ShowMaximize = False
        Me.UcCollapsiblePanel6.Size = New System.Drawing.Size(757, 173)
        Me.UcCollapsiblePanel6.TabIndex = 3
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel2.Controls.Add(Me.LineEfficiency)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineFuelConsumption)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineEnergyFlueGas)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineCO2Emissions)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineAnnualFuelCost)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineCondensate)
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(3, 26)
        Me.FlowLayoutPanel2.MaximumSize = New System.Drawing.Size(751, 0)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(751, 144)
        Me.FlowLayoutPanel2.TabIndex = 321
        '
        'LineEfficiency
        '
        Me.LineEfficiency.AutoSize = True
        Me.LineEfficiency.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineEfficiency.BaseLeftMargin = 421
        Me.LineEfficiency.IsCalculatingDPIOffSet = False
        Me.LineEfficiency.Location = New System.Drawing.Point(0, 0)
        Me.LineEfficiency.Margin = New System.Windows.Forms.Padding(0)
        Me.LineEfficiency.MaximumSize = New System.Drawing.Size(751, 0)
        Me.LineEfficiency.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineEfficiency.Name = "LineEfficiency"
        Me.LineEfficiency.Size = New System.Drawing.Size(751, 24)
        Me.LineEfficiency.SpaceBetweenTxtBox = 23
        Me.LineEfficiency.TabIndex = 0
        Me.LineEfficiency.TabStop = False
        Me.LineEfficiency.Topic = "Efficiency"
        Me.LineEfficiency.TopicLeftMargin = 22
        Me.LineEfficiency.TxtBoxWidth = 88
        Me.LineEfficiency.UnitLeftMargin = 345
        Me.LineEfficiency.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineEfficiency.UnitWidth = 65
        '
        'LineFuelConsumption
        '
        Me.LineFuelConsumption.AutoSize = True
        Me.LineFuelConsumption.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineFuelConsumption.BaseLeftMargin = 421
        Me.LineFuelConsumption.IsCalculatingDPIOffSet = False
        Me.LineFuelConsumption.Location = New System.Drawing.Point(0, 24)
        Me.LineFuelConsumption.Margin = New System.Windows.Forms.Padding(0)
        Me.LineFuelConsumption.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineFuelConsumption.Name = "LineFuelConsumption"
        Me.LineFuelConsumption.Size = New System.Drawing.Size(751, 24)
        Me.LineFuelConsumption.SpaceBetweenTxtBox = 23
        Me.LineFuelConsumption.TabIndex = 1
        Me.LineFuelConsumption.TabStop = False
        Me.LineFuelConsumption.Topic = "Fuel consumption"
        Me.LineFuelConsumption.TopicLeftMargin = 22
        Me.LineFuelConsumption.TxtBoxWidth = 88
        Me.LineFuelConsumption.UnitLeftMargin = 345
        Me.LineFuelConsumption.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineFuelConsumption.UnitWidth = 65
        '
        'LineEnergyFlueGas
        '
        Me.LineEnergyFlueGas.AutoSize = True
        Me.LineEnergyFlueGas.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineEnergyFlueGas.BaseLeftMargin = 421
        Me.LineEnergyFlueGas.IsCalculatingDPIOffSet = False
        Me.LineEnergyFlueGas.Location = New System.Drawing.Point(0, 48)
        Me.LineEnergyFlueGas.Margin = New System.Windows.Forms.Padding(0)
        Me.LineEnergyFlueGas.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineEnergyFlueGas.Name = "LineEnergyFlueGas"
        Me.LineEnergyFlueGas.Size = New System.Drawing.Size(751, 24)
        Me.LineEnergyFlueGas.SpaceBetweenTxtBox = 23
        Me.LineEnergyFlueGas.TabIndex = 2
        Me.LineEnergyFlueGas.TabStop = False
        Me.LineEnergyFlueGas.Topic = "Energy available in flue gas (Cooled to 20°C)"
        Me.LineEnergyFlueGas.TopicLeftMargin = 22
        Me.LineEnergyFlueGas.TxtBoxWidth = 88
        Me.LineEnergyFlueGas.UnitLeftMargin = 345
        Me.LineEnergyFlueGas.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineEnergyFlueGas.UnitWidth = 65
        '
        'LineCO2Emissions
        '
        Me.LineCO2Emissions.AutoSize = True
        Me.LineCO2Emissions.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineCO2Emissions.BaseLeftMargin = 421
        Me.LineCO2Emissions.IsCalculatingDPIOffSet = False
        Me.LineCO2Emissions.Location = New System.Drawing.Point(0, 72)
        Me.LineCO2Emissions.Margin = New System.Windows.Forms.Padding(0)
        Me.LineCO2Emissions.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineCO2Emissions.Name = "LineCO2Emissions"
        Me.LineCO2Emissions.Size = New System.Drawing.Size(751, 24)
        Me.LineCO2Emissions.SpaceBetweenTxtBox = 23
        Me.LineCO2Emissions.TabIndex = 3
        Me.LineCO2Emissions.TabStop = False
        Me.LineCO2Emissions.Topic = "CO2 emissions"
        Me.LineCO2Emissions.TopicLeftMargin = 22
        Me.LineCO2Emissions.TxtBoxWidth = 88
        Me.LineCO2Emissions.UnitLeftMargin = 345
        Me.LineCO2Emissions.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineCO2Emissions.UnitWidth = 65
        '
        'LineAnnualFuelCost
        '
        Me.LineAnnualFuelCost.AutoSize = True
        Me.LineAnnualFuelCost.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineAnnualFuelCost.BaseLeftMargin = 421
        Me.LineAnnualFuelCost.IsCalculatingDPIOffSet = False
        Me.LineAnnualFuelCost.Location = New System.Drawing.Point(0, 96)
        Me.LineAnnualFuelCost.Margin = New System.Windows.Forms.Padding(0)
        Me.LineAnnualFuelCost.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineAnnualFuelCost.Name = "LineAnnualFuelCost"
        Me.LineAnnualFuelCost.Size = New System.Drawing.Size(751, 24)
        Me.LineAnnualFuelCost.SpaceBetweenTxtBox = 23
        Me.LineAnnualFuelCost.TabIndex = 4
        Me.LineAnnualFuelCost.TabStop = False
        Me.LineAnnualFuelCost.Topic = "Annual fuel cost"
        Me.LineAnnualFuelCost.TopicLeftMargin = 22
        Me.LineAnnualFuelCost.TxtBoxWidth = 88
        Me.LineAnnualFuelCost.UnitLeftMargin = 345
        Me.LineAnnualFuelCost.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineAnnualFuelCost.UnitWidth = 65
        '
        'LineCondensate
        '
        Me.LineCondensate.AutoSize = True
        Me.LineCondensate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineCondensate.BaseLeftMargin = 421
        Me.LineCondensate.IsCalculatingDPIOffSet = False
        Me.LineCondensate.Location = New System.Drawing.Point(0, 120)
        Me.LineCondensate.Margin = New System.Windows.Forms.Padding(0)
        Me.LineCondensate.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineCondensate.Name = "LineCondensate"
        Me.LineCondensate.Size = New System.Drawing.Size(751, 24)
        Me.LineCondensate.SpaceBetweenTxtBox = 23
        Me.LineCondensate.TabIndex = 5
        Me.LineCondensate.TabStop = False
        Me.LineCondensate.Topic = "Condensat"
        Me.LineCondensate.TopicLeftMargin = 22
        Me.LineCondensate.TxtBoxWidth = 88
        Me.LineCondensate.UnitLeftMargin = 345
        Me.LineCondensate.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineCondensate.UnitWidth = 65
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
        Me.UcEquipmentBar1.Size = New System.Drawing.Size(804, 31)
        Me.UcEquipmentBar1.TabIndex = 0
        '
        'frmWaterHeater
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(804, 792)
        Me.Controls.Add(Me.UcEquipmentBar1)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmWaterHeater"
        Me.Text = "frmWaterHeater"
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        CType(Me.UcCollapsibleGeneralDescription, System.Windows.Forms.Control).ResumeLayout(False)
        CType(Me.UcCollapsibleGeneralDescription, System.Windows.Forms.Control).PerformLayout()
        Me.PanelMakeupWaterTemperature.ResumeLayout(False)
        Me.PanelMakeupWaterTemperature.PerformLayout()
        CType(Me.cmdHelpMakeupWaterTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFlowrate.ResumeLayout(False)
        Me.PanelFlowrate.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelOperatingHours.ResumeLayout(False)
        Me.PanelOperatingHours.PerformLayout()
        CType(Me.cmdHelpOperatingHours, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelReturnPercentage.ResumeLayout(False)
        Me.PanelReturnPercentage.PerformLayout()
        CType(Me.cmdHelpReturnPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelLoop.ResumeLayout(False)
        Me.PanelLoop.PerformLayout()
        CType(Me.cmdHelpBoilerCapacity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCpIn.ResumeLayout(False)
        Me.PanelCpIn.PerformLayout()
        CType(Me.cmdHelpCpIn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFuelType.ResumeLayout(False)
        Me.PanelFuelType.PerformLayout()
        CType(Me.cmdHelpFuelType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelTemperatureIn.ResumeLayout(False)
        Me.PanelTemperatureIn.PerformLayout()
        CType(Me.cmdHelpTemperatureIn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCpOut.ResumeLayout(False)
        Me.PanelCpOut.PerformLayout()
        CType(Me.cmdHelpCpOut, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelTemperatureOut.ResumeLayout(False)
        Me.PanelTemperatureOut.PerformLayout()
        CType(Me.cmdHelpTemperatureOut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UcCollapsiblePanel3, System.Windows.Forms.Control).ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFlueGasFinalTemperature.ResumeLayout(False)
        Me.PanelFlueGasFinalTemperature.PerformLayout()
        CType(Me.cmdHelpFluegasFinalTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelExcessAir.ResumeLayout(False)
        Me.PanelExcessAir.PerformLayout()
        CType(Me.cmdHelpExcessAir, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelAirHumidity.ResumeLayout(False)
        Me.PanelAirHumidity.PerformLayout()
        CType(Me.cmdHelpAirHumidity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UcCollapsiblePanel1, System.Windows.Forms.Control).ResumeLayout(False)
        CType(Me.UcCollapsiblePanel1, System.Windows.Forms.Control).PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSurface.ResumeLayout(False)
        Me.PanelSurface.PerformLayout()
        CType(Me.cmdHelpSurface, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSurfaceTemperature.ResumeLayout(False)
        Me.PanelSurfaceTemperature.PerformLayout()
        CType(Me.cmdHelpSurfaceTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEmissivityFactor.ResumeLayout(False)
        Me.PanelEmissivityFactor.PerformLayout()
        CType(Me.cmdHelpEmissivityFactor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UcCollapsiblePanel6, System.Windows.Forms.Control).ResumeLayout(False)
        CType(Me.UcCollapsiblePanel6, System.Windows.Forms.Control).PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
