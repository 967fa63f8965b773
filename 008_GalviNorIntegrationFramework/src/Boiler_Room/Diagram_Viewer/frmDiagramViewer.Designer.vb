Namespace Boiler_Room.Diagram_Viewer
Partial Class frmDiagramViewer
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDiagramViewer))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LblBoilerName = New System.Windows.Forms.TextBox()
        Me.LblDeaeratorName = New System.Windows.Forms.TextBox()
        Me.rbShowProposed = New System.Windows.Forms.RadioButton()
        Me.rbShowBase = New System.Windows.Forms.RadioButton()
        Me.UcEquipmentBar1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar()
        Me.UcCollapsiblePanel8 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.PanelBlowdownRate = New System.Windows.Forms.Panel()
        Me.ucCoolBlowdownRateUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.cmdHelpBlowdownRate = New System.Windows.Forms.PictureBox()
        Me.lblXBlowdown = New System.Windows.Forms.Label()
        Me.txtBaseBlowdownPercent = New System.Windows.Forms.TextBox()
        Me.UcCollapsiblePanel7 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.PanelMakeupWaterInitialTemperature = New System.Windows.Forms.Panel()
        Me.ucCoolMakeupWaterInitialTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.cmdHelpMakeupWaterInitialTemp = New System.Windows.Forms.PictureBox()
        Me.lblXTemperatureBoilerroomInlet = New System.Windows.Forms.Label()
        Me.txtBaseMakeUpWaterInitialTemp = New System.Windows.Forms.TextBox()
        Me.PanelPercentageOfMakeupWater = New System.Windows.Forms.Panel()
        Me.ucCoolPercentageMakeup = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.cmdHelpPercentageOfMakeupWater = New System.Windows.Forms.PictureBox()
        Me.lblXFlashCondenserPercent = New System.Windows.Forms.Label()
        Me.txtBaseMakeupPercent = New System.Windows.Forms.TextBox()
        Me.PanelViewHeatRecoverySequence = New System.Windows.Forms.Panel()
        Me.lblXFeedwaterPreheatingSequence = New System.Windows.Forms.Label()
        Me.cmdHelpViewHeatRecoverySequence = New System.Windows.Forms.PictureBox()
        Me.cmdBaseHeatRecoverySequence = New System.Windows.Forms.Button()
        Me.UcCollapsiblePanel6 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.PanelCombustionAirInitialTemperature = New System.Windows.Forms.Panel()
        Me.ucCoolCombustionAirInitialTemperatureUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.cmdHelpCombustionAirInitialTemp = New System.Windows.Forms.PictureBox()
        Me.lblXAirInitialTemperature = New System.Windows.Forms.Label()
        Me.txtBaseCombustionAirInitialTemperature = New System.Windows.Forms.TextBox()
        Me.PanelRelativeHumidityAtInitialTemperature = New System.Windows.Forms.Panel()
        Me.ucCoolCombustionAirHumidityUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.cmdHelpRelativeHumidityAtInitialTemp = New System.Windows.Forms.PictureBox()
        Me.lblXRelativeHumidity = New System.Windows.Forms.Label()
        Me.txtBaseCombustionAirHumidity = New System.Windows.Forms.TextBox()
        Me.PanelAirPreheatingSequence = New System.Windows.Forms.Panel()
        Me.lblXAirPreheatingSequence = New System.Windows.Forms.Label()
        Me.cmdHelpAirPreheatingSequence = New System.Windows.Forms.PictureBox()
        Me.cmdBaseShowCombustionAirPreheating = New System.Windows.Forms.Button()
        Me.UcCollapsiblePanel5 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.PanelCondensateReturnTemperature = New System.Windows.Forms.Panel()
        Me.ucCoolCondensateReturnTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.cmdHelpCondensateReturnTemp = New System.Windows.Forms.PictureBox()
        Me.lblXCondensateTemperature = New System.Windows.Forms.Label()
        Me.txtBaseCondensateTemperature = New System.Windows.Forms.TextBox()
        Me.UcCollapsiblePanel3 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.PanelRadioBase = New System.Windows.Forms.Panel()
        Me.radioBaseTemperature = New System.Windows.Forms.RadioButton()
        Me.radioBasePressure = New System.Windows.Forms.RadioButton()
        Me.PanelDeaeratorName = New System.Windows.Forms.Panel()
        Me.cmdHelpDeaeratorName = New System.Windows.Forms.PictureBox()
        Me.cmdBaseShowDeaerator = New System.Windows.Forms.Button()
        Me.cboBaseDeaeratorName = New System.Windows.Forms.ComboBox()
        Me.lblXDeaeratorName = New System.Windows.Forms.Label()
        Me.PanelDeaeratorOperatingPressure = New System.Windows.Forms.Panel()
        Me.ucCoolDeaeratorOperatingPressureUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.cmdHelpDeaeratorOperatingPressure = New System.Windows.Forms.PictureBox()
        Me.lblXDeaeratorOperatingPressure = New System.Windows.Forms.Label()
        Me.txtBaseDeaeratorPressure = New System.Windows.Forms.TextBox()
        Me.PanelDeaeratorOperatingTemperature = New System.Windows.Forms.Panel()
        Me.ucCoolDeaeratorOperatingTemperatureUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.cmdHelpDeaeratorOperatingTemperature = New System.Windows.Forms.PictureBox()
        Me.lblXDeaeratorOperatingTemperature = New System.Windows.Forms.Label()
        Me.txtBaseDeaeratorOperatingTemperature = New System.Windows.Forms.TextBox()
        Me.PanelFeedwaterName = New System.Windows.Forms.Panel()
        Me.cmdHelpFeedwaterName = New System.Windows.Forms.PictureBox()
        Me.cmdBaseShowFeedWater = New System.Windows.Forms.Button()
        Me.cboBaseFeedWaterName = New System.Windows.Forms.ComboBox()
        Me.lblXFeedwaterName = New System.Windows.Forms.Label()
        Me.UcCollapsiblePanel2 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtProposedProcessSteamReduction = New System.Windows.Forms.TextBox()
        Me.ucCoolProcessSteamReduction = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PanelOperatingTemperature = New System.Windows.Forms.Panel()
        Me.ucCoolOperatingPressureUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.cmdHelpOperatingPressure = New System.Windows.Forms.PictureBox()
        Me.lblXOperatingPressure = New System.Windows.Forms.Label()
        Me.txtBaseOperatingPressure = New System.Windows.Forms.TextBox()
        Me.PanelSuperheat = New System.Windows.Forms.Panel()
        Me.ucCoolSuperheatUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.cmdHelpSuperHeat = New System.Windows.Forms.PictureBox()
        Me.lblXSuperheat = New System.Windows.Forms.Label()
        Me.txtBaseSuperheat = New System.Windows.Forms.TextBox()
        Me.PanelSaturationTemperature = New System.Windows.Forms.Panel()
        Me.lblBaseSteamTemperature = New System.Windows.Forms.TextBox()
        Me.ucCoolSaturationTemperatureUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.cmdHelpSteamTemp = New System.Windows.Forms.PictureBox()
        Me.lblXSteamtemperature = New System.Windows.Forms.Label()
        Me.UcCollapsiblePanel1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.PanelEcomonizerForFeedwaterPreheating = New System.Windows.Forms.Panel()
        Me.cmdHelpEconomizerForFeedwaterPreheating = New System.Windows.Forms.PictureBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkBaseEconomizerInstalled = New System.Windows.Forms.CheckBox()
        Me.PanelTemperatureBeforeFeedwaterEconomizer = New System.Windows.Forms.Panel()
        Me.ucCoolFlueGasTemperatureBeforeFeedwaterUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.cmdHelpTempBeforeFeedwaterEconomizer = New System.Windows.Forms.PictureBox()
        Me.lblXFluegasTemperatureBefore = New System.Windows.Forms.Label()
        Me.txtBaseFlueGasTemperatureBeforeFeedwater = New System.Windows.Forms.TextBox()
        Me.PanelFlueGasTemperatureBeforeAirHeater = New System.Windows.Forms.Panel()
        Me.ucCoolFlueGasTemperatureBeforeAirHeaterUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.cmdHelpFlueGasTempBeforeAirHeater = New System.Windows.Forms.PictureBox()
        Me.lblXFlueGasTemperatureBeforeAirHeater = New System.Windows.Forms.Label()
        Me.txtBaseFlueGasTemperatureBeforeAirHeater = New System.Windows.Forms.TextBox()
        Me.PanelFlueGasO2 = New System.Windows.Forms.Panel()
        Me.ucCoolExcessAirUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.cmdHelpBaseExcessAir = New System.Windows.Forms.PictureBox()
        Me.lblXExcessair = New System.Windows.Forms.Label()
        Me.txtBaseExcessAir = New System.Windows.Forms.TextBox()
        Me.PanelFlueGasCO = New System.Windows.Forms.Panel()
        Me.cboCOType = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.cmdHelpBaseCO = New System.Windows.Forms.PictureBox()
        Me.lblXCombustionCO = New System.Windows.Forms.Label()
        Me.txtBaseCO = New System.Windows.Forms.TextBox()
        Me.PanelFlueGasFinalTemperature = New System.Windows.Forms.Panel()
        Me.ucCoolFlueGasFinalTemperatureUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.cmdHelpFlueGasFinalTemp = New System.Windows.Forms.PictureBox()
        Me.lblXFluegasTemperatureAfter = New System.Windows.Forms.Label()
        Me.txtBaseFlueGasFinalTemperature = New System.Windows.Forms.TextBox()
        Me.UcCollapsiblePanel4 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkProposedLoadVariation = New System.Windows.Forms.CheckBox()
        Me.PanelBoilerCapacity = New System.Windows.Forms.Panel()
        Me.cmdHelpBoilerCapacity = New System.Windows.Forms.PictureBox()
        Me.UcCoolBoilerCapacityUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXCapacity = New System.Windows.Forms.Label()
        Me.txtBaseBoilerCapacity = New System.Windows.Forms.TextBox()
        Me.PanelSteamProduction = New System.Windows.Forms.Panel()
        Me.cmdHelpSteamProduction = New System.Windows.Forms.PictureBox()
        Me.ucCoolSteamProductionUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXSteamProduced = New System.Windows.Forms.Label()
        Me.txtBaseSteamProduced = New System.Windows.Forms.TextBox()
        Me.PanelOperatingHours = New System.Windows.Forms.Panel()
        Me.ucCoolOperatingHoursUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.cmdHelpOperatingHours = New System.Windows.Forms.PictureBox()
        Me.lblXOperatingHours = New System.Windows.Forms.Label()
        Me.txtBaseOperatingHours = New System.Windows.Forms.TextBox()
        Me.PanelFuelType = New System.Windows.Forms.Panel()
        Me.cmdHelpFuelType = New System.Windows.Forms.PictureBox()
        Me.cmdBaseShowGeneralInfo = New System.Windows.Forms.Button()
        Me.cboBaseFuelType = New System.Windows.Forms.ComboBox()
        Me.lblXFuelType = New System.Windows.Forms.Label()
        Me.MenuStrip1.SuspendLayout()
        Me.UcCollapsiblePanel8.SuspendLayout()
        Me.PanelBlowdownRate.SuspendLayout()
        CType(Me.cmdHelpBlowdownRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanel7.SuspendLayout()
        Me.PanelMakeupWaterInitialTemperature.SuspendLayout()
        CType(Me.cmdHelpMakeupWaterInitialTemp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelPercentageOfMakeupWater.SuspendLayout()
        CType(Me.cmdHelpPercentageOfMakeupWater, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelViewHeatRecoverySequence.SuspendLayout()
        CType(Me.cmdHelpViewHeatRecoverySequence, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanel6.SuspendLayout()
        Me.PanelCombustionAirInitialTemperature.SuspendLayout()
        CType(Me.cmdHelpCombustionAirInitialTemp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelRelativeHumidityAtInitialTemperature.SuspendLayout()
        CType(Me.cmdHelpRelativeHumidityAtInitialTemp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelAirPreheatingSequence.SuspendLayout()
        CType(Me.cmdHelpAirPreheatingSequence, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanel5.SuspendLayout()
        Me.PanelCondensateReturnTemperature.SuspendLayout()
        CType(Me.cmdHelpCondensateReturnTemp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanel3.SuspendLayout()
        Me.PanelRadioBase.SuspendLayout()
        Me.PanelDeaeratorName.SuspendLayout()
        CType(Me.cmdHelpDeaeratorName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDeaeratorOperatingPressure.SuspendLayout()
        CType(Me.cmdHelpDeaeratorOperatingPressure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDeaeratorOperatingTemperature.SuspendLayout()
        CType(Me.cmdHelpDeaeratorOperatingTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFeedwaterName.SuspendLayout()
        CType(Me.cmdHelpFeedwaterName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelOperatingTemperature.SuspendLayout()
        CType(Me.cmdHelpOperatingPressure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSuperheat.SuspendLayout()
        CType(Me.cmdHelpSuperHeat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSaturationTemperature.SuspendLayout()
        CType(Me.cmdHelpSteamTemp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanel1.SuspendLayout()
        Me.PanelEcomonizerForFeedwaterPreheating.SuspendLayout()
        CType(Me.cmdHelpEconomizerForFeedwaterPreheating, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelTemperatureBeforeFeedwaterEconomizer.SuspendLayout()
        CType(Me.cmdHelpTempBeforeFeedwaterEconomizer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFlueGasTemperatureBeforeAirHeater.SuspendLayout()
        CType(Me.cmdHelpFlueGasTempBeforeAirHeater, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFlueGasO2.SuspendLayout()
        CType(Me.cmdHelpBaseExcessAir, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFlueGasCO.SuspendLayout()
        CType(Me.cmdHelpBaseCO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFlueGasFinalTemperature.SuspendLayout()
        CType(Me.cmdHelpFlueGasFinalTemp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBoilerCapacity.SuspendLayout()
        CType(Me.cmdHelpBoilerCapacity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSteamProduction.SuspendLayout()
        CType(Me.cmdHelpSteamProduction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelOperatingHours.SuspendLayout()
        CType(Me.cmdHelpOperatingHours, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFuelType.SuspendLayout()
        CType(Me.cmdHelpFuelType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1184, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        Me.MenuStrip1.Visible = False
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.BackgroundImage = Global.GalviNor.Integration.Framework.My.Resources.ImagesEquipment.boiler1_4
        Me.ToolStripMenuItem1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(127, 20)
        Me.ToolStripMenuItem1.Text = "ToolStripMenuItem1"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.BackgroundImage = Global.GalviNor.Integration.Framework.My.Resources.ImagesEquipment.boiler2_4
        Me.ToolStripMenuItem2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(127, 20)
        Me.ToolStripMenuItem2.Text = "ToolStripMenuItem2"
        '
        'LblBoilerName
        '
        Me.LblBoilerName.Location = New System.Drawing.Point(698, 283)
        Me.LblBoilerName.Name = "LblBoilerName"
        Me.LblBoilerName.ReadOnly = True
        Me.LblBoilerName.Size = New System.Drawing.Size(76, 20)
        Me.LblBoilerName.TabIndex = 843
        Me.LblBoilerName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LblDeaeratorName
        '
        Me.LblDeaeratorName.Location = New System.Drawing.Point(379, 349)
        Me.LblDeaeratorName.Name = "LblDeaeratorName"
        Me.LblDeaeratorName.ReadOnly = True
        Me.LblDeaeratorName.Size = New System.Drawing.Size(76, 20)
        Me.LblDeaeratorName.TabIndex = 848
        Me.LblDeaeratorName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'rbShowProposed
        '
        Me.rbShowProposed.AutoSize = True
        Me.rbShowProposed.BackColor = System.Drawing.Color.Transparent
        Me.rbShowProposed.Location = New System.Drawing.Point(1079, 5)
        Me.rbShowProposed.Name = "rbShowProposed"
        Me.rbShowProposed.Size = New System.Drawing.Size(96, 17)
        Me.rbShowProposed.TabIndex = 864
        Me.rbShowProposed.TabStop = True
        Me.rbShowProposed.Text = "Proposed case"
        Me.rbShowProposed.UseVisualStyleBackColor = False
        '
        'rbShowBase
        '
        Me.rbShowBase.AutoSize = True
        Me.rbShowBase.BackColor = System.Drawing.Color.Transparent
        Me.rbShowBase.ForeColor = System.Drawing.SystemColors.WindowText
        Me.rbShowBase.Location = New System.Drawing.Point(971, 5)
        Me.rbShowBase.Name = "rbShowBase"
        Me.rbShowBase.Size = New System.Drawing.Size(75, 17)
        Me.rbShowBase.TabIndex = 863
        Me.rbShowBase.TabStop = True
        Me.rbShowBase.Text = "Base case"
        Me.rbShowBase.UseVisualStyleBackColor = False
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
        Me.UcEquipmentBar1.TabIndex = 849
        '
        'UcCollapsiblePanel8
        '
        Me.UcCollapsiblePanel8.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel8.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel8.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel8.CalculateDPIOffSet = False
        Me.UcCollapsiblePanel8.CanCopyImage = True
        Me.UcCollapsiblePanel8.Controls.Add(Me.PanelBlowdownRate)
        Me.UcCollapsiblePanel8.Curvature = 10
        Me.UcCollapsiblePanel8.CurveMode = CustomPanelControl.CornerCurveMode.BottomLeftBottomRightCurve
        Me.UcCollapsiblePanel8.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel8.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.UcCollapsiblePanel8.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanel8.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel8.HeaderCol1 = "Unit"
        Me.UcCollapsiblePanel8.HeaderCol2 = "Base Case"
        Me.UcCollapsiblePanel8.HeaderCol3 = "Proposed Case"
        Me.UcCollapsiblePanel8.HeaderCol4 = ""
        Me.UcCollapsiblePanel8.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanel8.HeaderHeight = 20
        Me.UcCollapsiblePanel8.HeaderIcon = Nothing
        Me.UcCollapsiblePanel8.HeaderTitle = "General Description"
        Me.UcCollapsiblePanel8.IsCollapisble = False
        Me.UcCollapsiblePanel8.IsExpanded = True
        Me.UcCollapsiblePanel8.Location = New System.Drawing.Point(428, 457)
        Me.UcCollapsiblePanel8.MarginCol1 = 343
        Me.UcCollapsiblePanel8.MarginCol2 = 472
        Me.UcCollapsiblePanel8.MarginCol3 = 621
        Me.UcCollapsiblePanel8.MarginCol4 = 700
        Me.UcCollapsiblePanel8.MarginTitle = 24
        Me.UcCollapsiblePanel8.Name = "UcCollapsiblePanel8"
        Me.UcCollapsiblePanel8.ShowHelp = False
        Me.UcCollapsiblePanel8.ShowMaximize = False
        Me.UcCollapsiblePanel8.Size = New System.Drawing.Size(282, 46)
        Me.UcCollapsiblePanel8.TabIndex = 846
        '
        'PanelBlowdownRate
        '
        Me.PanelBlowdownRate.Controls.Add(Me.ucCoolBlowdownRateUnit)
        Me.PanelBlowdownRate.Controls.Add(Me.cmdHelpBlowdownRate)
        Me.PanelBlowdownRate.Controls.Add(Me.lblXBlowdown)
        Me.PanelBlowdownRate.Controls.Add(Me.txtBaseBlowdownPercent)
        Me.PanelBlowdownRate.Location = New System.Drawing.Point(0, 22)
        Me.PanelBlowdownRate.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelBlowdownRate.Name = "PanelBlowdownRate"
        Me.PanelBlowdownRate.Size = New System.Drawing.Size(280, 20)
        Me.PanelBlowdownRate.TabIndex = 831
        '
        'ucCoolBlowdownRateUnit
        '
        Me.ucCoolBlowdownRateUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.CalculatedInput
        Me.ucCoolBlowdownRateUnit.ConserveDefaultValue = False
        Me.ucCoolBlowdownRateUnit.DefaultValue = "%"
        Me.ucCoolBlowdownRateUnit.IgnoreComboBox = False
        Me.ucCoolBlowdownRateUnit.Location = New System.Drawing.Point(103, 0)
        Me.ucCoolBlowdownRateUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolBlowdownRateUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolBlowdownRateUnit.Name = "ucCoolBlowdownRateUnit"
        Me.ucCoolBlowdownRateUnit.ReadOnly = True
        Me.ucCoolBlowdownRateUnit.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolBlowdownRateUnit.TabIndex = 824
        Me.ucCoolBlowdownRateUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdHelpBlowdownRate
        '
        Me.cmdHelpBlowdownRate.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpBlowdownRate.Image = CType(resources.GetObject("cmdHelpBlowdownRate.Image"), System.Drawing.Image)
        Me.cmdHelpBlowdownRate.Location = New System.Drawing.Point(263, 5)
        Me.cmdHelpBlowdownRate.Name = "cmdHelpBlowdownRate"
        Me.cmdHelpBlowdownRate.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpBlowdownRate.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpBlowdownRate.TabIndex = 823
        Me.cmdHelpBlowdownRate.TabStop = False
        '
        'lblXBlowdown
        '
        Me.lblXBlowdown.AutoSize = True
        Me.lblXBlowdown.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXBlowdown.Location = New System.Drawing.Point(5, 3)
        Me.lblXBlowdown.Name = "lblXBlowdown"
        Me.lblXBlowdown.Size = New System.Drawing.Size(64, 13)
        Me.lblXBlowdown.TabIndex = 57
        Me.lblXBlowdown.Text = "% de purge"
        '
        'txtBaseBlowdownPercent
        '
        Me.txtBaseBlowdownPercent.Location = New System.Drawing.Point(169, 0)
        Me.txtBaseBlowdownPercent.Name = "txtBaseBlowdownPercent"
        Me.txtBaseBlowdownPercent.Size = New System.Drawing.Size(90, 20)
        Me.txtBaseBlowdownPercent.TabIndex = 1
        Me.txtBaseBlowdownPercent.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UcCollapsiblePanel7
        '
        Me.UcCollapsiblePanel7.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel7.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel7.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel7.CalculateDPIOffSet = False
        Me.UcCollapsiblePanel7.CanCopyImage = True
        Me.UcCollapsiblePanel7.Controls.Add(Me.PanelMakeupWaterInitialTemperature)
        Me.UcCollapsiblePanel7.Controls.Add(Me.PanelPercentageOfMakeupWater)
        Me.UcCollapsiblePanel7.Controls.Add(Me.PanelViewHeatRecoverySequence)
        Me.UcCollapsiblePanel7.Curvature = 10
        Me.UcCollapsiblePanel7.CurveMode = CustomPanelControl.CornerCurveMode.BottomLeftBottomRightCurve
        Me.UcCollapsiblePanel7.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel7.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.UcCollapsiblePanel7.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanel7.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel7.HeaderCol1 = "Unit"
        Me.UcCollapsiblePanel7.HeaderCol2 = "Base Case"
        Me.UcCollapsiblePanel7.HeaderCol3 = "Proposed Case"
        Me.UcCollapsiblePanel7.HeaderCol4 = ""
        Me.UcCollapsiblePanel7.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanel7.HeaderHeight = 20
        Me.UcCollapsiblePanel7.HeaderIcon = Nothing
        Me.UcCollapsiblePanel7.HeaderTitle = "General Description"
        Me.UcCollapsiblePanel7.IsCollapisble = False
        Me.UcCollapsiblePanel7.IsExpanded = True
        Me.UcCollapsiblePanel7.Location = New System.Drawing.Point(428, 521)
        Me.UcCollapsiblePanel7.MarginCol1 = 343
        Me.UcCollapsiblePanel7.MarginCol2 = 472
        Me.UcCollapsiblePanel7.MarginCol3 = 621
        Me.UcCollapsiblePanel7.MarginCol4 = 700
        Me.UcCollapsiblePanel7.MarginTitle = 24
        Me.UcCollapsiblePanel7.Name = "UcCollapsiblePanel7"
        Me.UcCollapsiblePanel7.ShowHelp = False
        Me.UcCollapsiblePanel7.ShowMaximize = False
        Me.UcCollapsiblePanel7.Size = New System.Drawing.Size(346, 98)
        Me.UcCollapsiblePanel7.TabIndex = 847
        '
        'PanelMakeupWaterInitialTemperature
        '
        Me.PanelMakeupWaterInitialTemperature.Controls.Add(Me.ucCoolMakeupWaterInitialTemperature)
        Me.PanelMakeupWaterInitialTemperature.Controls.Add(Me.cmdHelpMakeupWaterInitialTemp)
        Me.PanelMakeupWaterInitialTemperature.Controls.Add(Me.lblXTemperatureBoilerroomInlet)
        Me.PanelMakeupWaterInitialTemperature.Controls.Add(Me.txtBaseMakeUpWaterInitialTemp)
        Me.PanelMakeupWaterInitialTemperature.Location = New System.Drawing.Point(0, 22)
        Me.PanelMakeupWaterInitialTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelMakeupWaterInitialTemperature.Name = "PanelMakeupWaterInitialTemperature"
        Me.PanelMakeupWaterInitialTemperature.Size = New System.Drawing.Size(343, 20)
        Me.PanelMakeupWaterInitialTemperature.TabIndex = 829
        '
        'ucCoolMakeupWaterInitialTemperature
        '
        Me.ucCoolMakeupWaterInitialTemperature.ColorTheme = GalviNor.Util.Form.ColorThemeType.CalculatedInput
        Me.ucCoolMakeupWaterInitialTemperature.ConserveDefaultValue = False
        Me.ucCoolMakeupWaterInitialTemperature.DefaultValue = "°C"
        Me.ucCoolMakeupWaterInitialTemperature.IgnoreComboBox = False
        Me.ucCoolMakeupWaterInitialTemperature.Location = New System.Drawing.Point(163, 0)
        Me.ucCoolMakeupWaterInitialTemperature.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolMakeupWaterInitialTemperature.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolMakeupWaterInitialTemperature.Name = "ucCoolMakeupWaterInitialTemperature"
        Me.ucCoolMakeupWaterInitialTemperature.ReadOnly = False
        Me.ucCoolMakeupWaterInitialTemperature.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolMakeupWaterInitialTemperature.TabIndex = 824
        Me.ucCoolMakeupWaterInitialTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdHelpMakeupWaterInitialTemp
        '
        Me.cmdHelpMakeupWaterInitialTemp.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpMakeupWaterInitialTemp.Image = CType(resources.GetObject("cmdHelpMakeupWaterInitialTemp.Image"), System.Drawing.Image)
        Me.cmdHelpMakeupWaterInitialTemp.Location = New System.Drawing.Point(326, 5)
        Me.cmdHelpMakeupWaterInitialTemp.Name = "cmdHelpMakeupWaterInitialTemp"
        Me.cmdHelpMakeupWaterInitialTemp.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpMakeupWaterInitialTemp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpMakeupWaterInitialTemp.TabIndex = 823
        Me.cmdHelpMakeupWaterInitialTemp.TabStop = False
        '
        'lblXTemperatureBoilerroomInlet
        '
        Me.lblXTemperatureBoilerroomInlet.AutoSize = True
        Me.lblXTemperatureBoilerroomInlet.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXTemperatureBoilerroomInlet.Location = New System.Drawing.Point(5, 3)
        Me.lblXTemperatureBoilerroomInlet.Name = "lblXTemperatureBoilerroomInlet"
        Me.lblXTemperatureBoilerroomInlet.Size = New System.Drawing.Size(69, 13)
        Me.lblXTemperatureBoilerroomInlet.TabIndex = 57
        Me.lblXTemperatureBoilerroomInlet.Text = "Temperature"
        '
        'txtBaseMakeUpWaterInitialTemp
        '
        Me.txtBaseMakeUpWaterInitialTemp.Location = New System.Drawing.Point(232, 0)
        Me.txtBaseMakeUpWaterInitialTemp.Name = "txtBaseMakeUpWaterInitialTemp"
        Me.txtBaseMakeUpWaterInitialTemp.Size = New System.Drawing.Size(90, 20)
        Me.txtBaseMakeUpWaterInitialTemp.TabIndex = 1
        Me.txtBaseMakeUpWaterInitialTemp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelPercentageOfMakeupWater
        '
        Me.PanelPercentageOfMakeupWater.Controls.Add(Me.ucCoolPercentageMakeup)
        Me.PanelPercentageOfMakeupWater.Controls.Add(Me.cmdHelpPercentageOfMakeupWater)
        Me.PanelPercentageOfMakeupWater.Controls.Add(Me.lblXFlashCondenserPercent)
        Me.PanelPercentageOfMakeupWater.Controls.Add(Me.txtBaseMakeupPercent)
        Me.PanelPercentageOfMakeupWater.Location = New System.Drawing.Point(0, 46)
        Me.PanelPercentageOfMakeupWater.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelPercentageOfMakeupWater.Name = "PanelPercentageOfMakeupWater"
        Me.PanelPercentageOfMakeupWater.Size = New System.Drawing.Size(343, 20)
        Me.PanelPercentageOfMakeupWater.TabIndex = 830
        '
        'ucCoolPercentageMakeup
        '
        Me.ucCoolPercentageMakeup.ColorTheme = GalviNor.Util.Form.ColorThemeType.CalculatedInput
        Me.ucCoolPercentageMakeup.ConserveDefaultValue = False
        Me.ucCoolPercentageMakeup.DefaultValue = "%"
        Me.ucCoolPercentageMakeup.IgnoreComboBox = False
        Me.ucCoolPercentageMakeup.Location = New System.Drawing.Point(163, 0)
        Me.ucCoolPercentageMakeup.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolPercentageMakeup.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolPercentageMakeup.Name = "ucCoolPercentageMakeup"
        Me.ucCoolPercentageMakeup.ReadOnly = True
        Me.ucCoolPercentageMakeup.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolPercentageMakeup.TabIndex = 824
        Me.ucCoolPercentageMakeup.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdHelpPercentageOfMakeupWater
        '
        Me.cmdHelpPercentageOfMakeupWater.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpPercentageOfMakeupWater.Image = CType(resources.GetObject("cmdHelpPercentageOfMakeupWater.Image"), System.Drawing.Image)
        Me.cmdHelpPercentageOfMakeupWater.Location = New System.Drawing.Point(326, 5)
        Me.cmdHelpPercentageOfMakeupWater.Name = "cmdHelpPercentageOfMakeupWater"
        Me.cmdHelpPercentageOfMakeupWater.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpPercentageOfMakeupWater.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpPercentageOfMakeupWater.TabIndex = 823
        Me.cmdHelpPercentageOfMakeupWater.TabStop = False
        '
        'lblXFlashCondenserPercent
        '
        Me.lblXFlashCondenserPercent.AutoSize = True
        Me.lblXFlashCondenserPercent.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXFlashCondenserPercent.Location = New System.Drawing.Point(5, 3)
        Me.lblXFlashCondenserPercent.Name = "lblXFlashCondenserPercent"
        Me.lblXFlashCondenserPercent.Size = New System.Drawing.Size(94, 13)
        Me.lblXFlashCondenserPercent.TabIndex = 57
        Me.lblXFlashCondenserPercent.Text = "% d'eau d'appoint"
        '
        'txtBaseMakeupPercent
        '
        Me.txtBaseMakeupPercent.Location = New System.Drawing.Point(232, 0)
        Me.txtBaseMakeupPercent.Name = "txtBaseMakeupPercent"
        Me.txtBaseMakeupPercent.Size = New System.Drawing.Size(90, 20)
        Me.txtBaseMakeupPercent.TabIndex = 1
        Me.txtBaseMakeupPercent.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelViewHeatRecoverySequence
        '
        Me.PanelViewHeatRecoverySequence.Controls.Add(Me.lblXFeedwaterPreheatingSequence)
        Me.PanelViewHeatRecoverySequence.Controls.Add(Me.cmdHelpViewHeatRecoverySequence)
        Me.PanelViewHeatRecoverySequence.Controls.Add(Me.cmdBaseHeatRecoverySequence)
        Me.PanelViewHeatRecoverySequence.Location = New System.Drawing.Point(0, 69)
        Me.PanelViewHeatRecoverySequence.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelViewHeatRecoverySequence.Name = "PanelViewHeatRecoverySequence"
        Me.PanelViewHeatRecoverySequence.Size = New System.Drawing.Size(343, 27)
        Me.PanelViewHeatRecoverySequence.TabIndex = 830
        '
        'lblXFeedwaterPreheatingSequence
        '
        Me.lblXFeedwaterPreheatingSequence.AutoSize = True
        Me.lblXFeedwaterPreheatingSequence.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXFeedwaterPreheatingSequence.Location = New System.Drawing.Point(5, 6)
        Me.lblXFeedwaterPreheatingSequence.Name = "lblXFeedwaterPreheatingSequence"
        Me.lblXFeedwaterPreheatingSequence.Size = New System.Drawing.Size(137, 13)
        Me.lblXFeedwaterPreheatingSequence.TabIndex = 829
        Me.lblXFeedwaterPreheatingSequence.Text = "Séquence de préchauffage"
        '
        'cmdHelpViewHeatRecoverySequence
        '
        Me.cmdHelpViewHeatRecoverySequence.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpViewHeatRecoverySequence.Image = CType(resources.GetObject("cmdHelpViewHeatRecoverySequence.Image"), System.Drawing.Image)
        Me.cmdHelpViewHeatRecoverySequence.Location = New System.Drawing.Point(326, 8)
        Me.cmdHelpViewHeatRecoverySequence.Name = "cmdHelpViewHeatRecoverySequence"
        Me.cmdHelpViewHeatRecoverySequence.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpViewHeatRecoverySequence.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpViewHeatRecoverySequence.TabIndex = 828
        Me.cmdHelpViewHeatRecoverySequence.TabStop = False
        '
        'cmdBaseHeatRecoverySequence
        '
        Me.cmdBaseHeatRecoverySequence.Location = New System.Drawing.Point(165, 1)
        Me.cmdBaseHeatRecoverySequence.Name = "cmdBaseHeatRecoverySequence"
        Me.cmdBaseHeatRecoverySequence.Size = New System.Drawing.Size(157, 24)
        Me.cmdBaseHeatRecoverySequence.TabIndex = 0
        Me.cmdBaseHeatRecoverySequence.Text = "Preheating sequence"
        Me.cmdBaseHeatRecoverySequence.UseVisualStyleBackColor = True
        '
        'UcCollapsiblePanel6
        '
        Me.UcCollapsiblePanel6.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel6.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel6.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel6.CalculateDPIOffSet = False
        Me.UcCollapsiblePanel6.CanCopyImage = True
        Me.UcCollapsiblePanel6.Controls.Add(Me.PanelCombustionAirInitialTemperature)
        Me.UcCollapsiblePanel6.Controls.Add(Me.PanelRelativeHumidityAtInitialTemperature)
        Me.UcCollapsiblePanel6.Controls.Add(Me.PanelAirPreheatingSequence)
        Me.UcCollapsiblePanel6.Curvature = 10
        Me.UcCollapsiblePanel6.CurveMode = CustomPanelControl.CornerCurveMode.BottomLeftBottomRightCurve
        Me.UcCollapsiblePanel6.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel6.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.UcCollapsiblePanel6.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanel6.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel6.HeaderCol1 = "Unit"
        Me.UcCollapsiblePanel6.HeaderCol2 = "Base Case"
        Me.UcCollapsiblePanel6.HeaderCol3 = "Proposed Case"
        Me.UcCollapsiblePanel6.HeaderCol4 = ""
        Me.UcCollapsiblePanel6.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanel6.HeaderHeight = 20
        Me.UcCollapsiblePanel6.HeaderIcon = Nothing
        Me.UcCollapsiblePanel6.HeaderTitle = "General Description"
        Me.UcCollapsiblePanel6.IsCollapisble = False
        Me.UcCollapsiblePanel6.IsExpanded = True
        Me.UcCollapsiblePanel6.Location = New System.Drawing.Point(829, 435)
        Me.UcCollapsiblePanel6.MarginCol1 = 343
        Me.UcCollapsiblePanel6.MarginCol2 = 472
        Me.UcCollapsiblePanel6.MarginCol3 = 621
        Me.UcCollapsiblePanel6.MarginCol4 = 700
        Me.UcCollapsiblePanel6.MarginTitle = 24
        Me.UcCollapsiblePanel6.Name = "UcCollapsiblePanel6"
        Me.UcCollapsiblePanel6.ShowHelp = False
        Me.UcCollapsiblePanel6.ShowMaximize = False
        Me.UcCollapsiblePanel6.Size = New System.Drawing.Size(346, 97)
        Me.UcCollapsiblePanel6.TabIndex = 846
        '
        'PanelCombustionAirInitialTemperature
        '
        Me.PanelCombustionAirInitialTemperature.Controls.Add(Me.ucCoolCombustionAirInitialTemperatureUnit)
        Me.PanelCombustionAirInitialTemperature.Controls.Add(Me.cmdHelpCombustionAirInitialTemp)
        Me.PanelCombustionAirInitialTemperature.Controls.Add(Me.lblXAirInitialTemperature)
        Me.PanelCombustionAirInitialTemperature.Controls.Add(Me.txtBaseCombustionAirInitialTemperature)
        Me.PanelCombustionAirInitialTemperature.Location = New System.Drawing.Point(0, 22)
        Me.PanelCombustionAirInitialTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelCombustionAirInitialTemperature.Name = "PanelCombustionAirInitialTemperature"
        Me.PanelCombustionAirInitialTemperature.Size = New System.Drawing.Size(343, 20)
        Me.PanelCombustionAirInitialTemperature.TabIndex = 830
        '
        'ucCoolCombustionAirInitialTemperatureUnit
        '
        Me.ucCoolCombustionAirInitialTemperatureUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.CalculatedInput
        Me.ucCoolCombustionAirInitialTemperatureUnit.ConserveDefaultValue = False
        Me.ucCoolCombustionAirInitialTemperatureUnit.DefaultValue = "°C"
        Me.ucCoolCombustionAirInitialTemperatureUnit.IgnoreComboBox = False
        Me.ucCoolCombustionAirInitialTemperatureUnit.Location = New System.Drawing.Point(163, 0)
        Me.ucCoolCombustionAirInitialTemperatureUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolCombustionAirInitialTemperatureUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolCombustionAirInitialTemperatureUnit.Name = "ucCoolCombustionAirInitialTemperatureUnit"
        Me.ucCoolCombustionAirInitialTemperatureUnit.ReadOnly = False
        Me.ucCoolCombustionAirInitialTemperatureUnit.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolCombustionAirInitialTemperatureUnit.TabIndex = 824
        Me.ucCoolCombustionAirInitialTemperatureUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdHelpCombustionAirInitialTemp
        '
        Me.cmdHelpCombustionAirInitialTemp.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCombustionAirInitialTemp.Image = CType(resources.GetObject("cmdHelpCombustionAirInitialTemp.Image"), System.Drawing.Image)
        Me.cmdHelpCombustionAirInitialTemp.Location = New System.Drawing.Point(326, 5)
        Me.cmdHelpCombustionAirInitialTemp.Name = "cmdHelpCombustionAirInitialTemp"
        Me.cmdHelpCombustionAirInitialTemp.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCombustionAirInitialTemp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCombustionAirInitialTemp.TabIndex = 823
        Me.cmdHelpCombustionAirInitialTemp.TabStop = False
        '
        'lblXAirInitialTemperature
        '
        Me.lblXAirInitialTemperature.AutoSize = True
        Me.lblXAirInitialTemperature.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXAirInitialTemperature.Location = New System.Drawing.Point(5, 3)
        Me.lblXAirInitialTemperature.Name = "lblXAirInitialTemperature"
        Me.lblXAirInitialTemperature.Size = New System.Drawing.Size(69, 13)
        Me.lblXAirInitialTemperature.TabIndex = 57
        Me.lblXAirInitialTemperature.Text = "Temperature"
        '
        'txtBaseCombustionAirInitialTemperature
        '
        Me.txtBaseCombustionAirInitialTemperature.Location = New System.Drawing.Point(232, 0)
        Me.txtBaseCombustionAirInitialTemperature.Name = "txtBaseCombustionAirInitialTemperature"
        Me.txtBaseCombustionAirInitialTemperature.Size = New System.Drawing.Size(90, 20)
        Me.txtBaseCombustionAirInitialTemperature.TabIndex = 1
        Me.txtBaseCombustionAirInitialTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelRelativeHumidityAtInitialTemperature
        '
        Me.PanelRelativeHumidityAtInitialTemperature.Controls.Add(Me.ucCoolCombustionAirHumidityUnit)
        Me.PanelRelativeHumidityAtInitialTemperature.Controls.Add(Me.cmdHelpRelativeHumidityAtInitialTemp)
        Me.PanelRelativeHumidityAtInitialTemperature.Controls.Add(Me.lblXRelativeHumidity)
        Me.PanelRelativeHumidityAtInitialTemperature.Controls.Add(Me.txtBaseCombustionAirHumidity)
        Me.PanelRelativeHumidityAtInitialTemperature.Location = New System.Drawing.Point(0, 45)
        Me.PanelRelativeHumidityAtInitialTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelRelativeHumidityAtInitialTemperature.Name = "PanelRelativeHumidityAtInitialTemperature"
        Me.PanelRelativeHumidityAtInitialTemperature.Size = New System.Drawing.Size(343, 20)
        Me.PanelRelativeHumidityAtInitialTemperature.TabIndex = 831
        '
        'ucCoolCombustionAirHumidityUnit
        '
        Me.ucCoolCombustionAirHumidityUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.CalculatedInput
        Me.ucCoolCombustionAirHumidityUnit.ConserveDefaultValue = False
        Me.ucCoolCombustionAirHumidityUnit.DefaultValue = "%"
        Me.ucCoolCombustionAirHumidityUnit.IgnoreComboBox = False
        Me.ucCoolCombustionAirHumidityUnit.Location = New System.Drawing.Point(163, 0)
        Me.ucCoolCombustionAirHumidityUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolCombustionAirHumidityUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolCombustionAirHumidityUnit.Name = "ucCoolCombustionAirHumidityUnit"
        Me.ucCoolCombustionAirHumidityUnit.ReadOnly = False
        Me.ucCoolCombustionAirHumidityUnit.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolCombustionAirHumidityUnit.TabIndex = 824
        Me.ucCoolCombustionAirHumidityUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdHelpRelativeHumidityAtInitialTemp
        '
        Me.cmdHelpRelativeHumidityAtInitialTemp.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpRelativeHumidityAtInitialTemp.Image = CType(resources.GetObject("cmdHelpRelativeHumidityAtInitialTemp.Image"), System.Drawing.Image)
        Me.cmdHelpRelativeHumidityAtInitialTemp.Location = New System.Drawing.Point(326, 5)
        Me.cmdHelpRelativeHumidityAtInitialTemp.Name = "cmdHelpRelativeHumidityAtInitialTemp"
        Me.cmdHelpRelativeHumidityAtInitialTemp.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpRelativeHumidityAtInitialTemp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpRelativeHumidityAtInitialTemp.TabIndex = 823
        Me.cmdHelpRelativeHumidityAtInitialTemp.TabStop = False
        '
        'lblXRelativeHumidity
        '
        Me.lblXRelativeHumidity.AutoSize = True
        Me.lblXRelativeHumidity.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXRelativeHumidity.Location = New System.Drawing.Point(5, 3)
        Me.lblXRelativeHumidity.Name = "lblXRelativeHumidity"
        Me.lblXRelativeHumidity.Size = New System.Drawing.Size(48, 13)
        Me.lblXRelativeHumidity.TabIndex = 57
        Me.lblXRelativeHumidity.Text = "Humidité"
        '
        'txtBaseCombustionAirHumidity
        '
        Me.txtBaseCombustionAirHumidity.Location = New System.Drawing.Point(232, 0)
        Me.txtBaseCombustionAirHumidity.Name = "txtBaseCombustionAirHumidity"
        Me.txtBaseCombustionAirHumidity.Size = New System.Drawing.Size(90, 20)
        Me.txtBaseCombustionAirHumidity.TabIndex = 1
        Me.txtBaseCombustionAirHumidity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelAirPreheatingSequence
        '
        Me.PanelAirPreheatingSequence.Controls.Add(Me.lblXAirPreheatingSequence)
        Me.PanelAirPreheatingSequence.Controls.Add(Me.cmdHelpAirPreheatingSequence)
        Me.PanelAirPreheatingSequence.Controls.Add(Me.cmdBaseShowCombustionAirPreheating)
        Me.PanelAirPreheatingSequence.Location = New System.Drawing.Point(0, 68)
        Me.PanelAirPreheatingSequence.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelAirPreheatingSequence.Name = "PanelAirPreheatingSequence"
        Me.PanelAirPreheatingSequence.Size = New System.Drawing.Size(343, 27)
        Me.PanelAirPreheatingSequence.TabIndex = 831
        '
        'lblXAirPreheatingSequence
        '
        Me.lblXAirPreheatingSequence.AutoSize = True
        Me.lblXAirPreheatingSequence.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXAirPreheatingSequence.Location = New System.Drawing.Point(5, 6)
        Me.lblXAirPreheatingSequence.Name = "lblXAirPreheatingSequence"
        Me.lblXAirPreheatingSequence.Size = New System.Drawing.Size(137, 13)
        Me.lblXAirPreheatingSequence.TabIndex = 829
        Me.lblXAirPreheatingSequence.Text = "Séquence de préchauffage"
        '
        'cmdHelpAirPreheatingSequence
        '
        Me.cmdHelpAirPreheatingSequence.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpAirPreheatingSequence.Image = CType(resources.GetObject("cmdHelpAirPreheatingSequence.Image"), System.Drawing.Image)
        Me.cmdHelpAirPreheatingSequence.Location = New System.Drawing.Point(326, 8)
        Me.cmdHelpAirPreheatingSequence.Name = "cmdHelpAirPreheatingSequence"
        Me.cmdHelpAirPreheatingSequence.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpAirPreheatingSequence.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpAirPreheatingSequence.TabIndex = 828
        Me.cmdHelpAirPreheatingSequence.TabStop = False
        '
        'cmdBaseShowCombustionAirPreheating
        '
        Me.cmdBaseShowCombustionAirPreheating.Location = New System.Drawing.Point(165, 1)
        Me.cmdBaseShowCombustionAirPreheating.Name = "cmdBaseShowCombustionAirPreheating"
        Me.cmdBaseShowCombustionAirPreheating.Size = New System.Drawing.Size(157, 24)
        Me.cmdBaseShowCombustionAirPreheating.TabIndex = 0
        Me.cmdBaseShowCombustionAirPreheating.Text = "Preheating sequence"
        Me.cmdBaseShowCombustionAirPreheating.UseVisualStyleBackColor = True
        '
        'UcCollapsiblePanel5
        '
        Me.UcCollapsiblePanel5.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel5.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel5.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel5.CalculateDPIOffSet = False
        Me.UcCollapsiblePanel5.CanCopyImage = True
        Me.UcCollapsiblePanel5.Controls.Add(Me.PanelCondensateReturnTemperature)
        Me.UcCollapsiblePanel5.Curvature = 10
        Me.UcCollapsiblePanel5.CurveMode = CustomPanelControl.CornerCurveMode.BottomLeftBottomRightCurve
        Me.UcCollapsiblePanel5.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel5.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.UcCollapsiblePanel5.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanel5.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel5.HeaderCol1 = "Unit"
        Me.UcCollapsiblePanel5.HeaderCol2 = "Base Case"
        Me.UcCollapsiblePanel5.HeaderCol3 = "Proposed Case"
        Me.UcCollapsiblePanel5.HeaderCol4 = ""
        Me.UcCollapsiblePanel5.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanel5.HeaderHeight = 20
        Me.UcCollapsiblePanel5.HeaderIcon = Nothing
        Me.UcCollapsiblePanel5.HeaderTitle = "General Description"
        Me.UcCollapsiblePanel5.IsCollapisble = False
        Me.UcCollapsiblePanel5.IsExpanded = True
        Me.UcCollapsiblePanel5.Location = New System.Drawing.Point(10, 513)
        Me.UcCollapsiblePanel5.MarginCol1 = 343
        Me.UcCollapsiblePanel5.MarginCol2 = 472
        Me.UcCollapsiblePanel5.MarginCol3 = 621
        Me.UcCollapsiblePanel5.MarginCol4 = 700
        Me.UcCollapsiblePanel5.MarginTitle = 24
        Me.UcCollapsiblePanel5.Name = "UcCollapsiblePanel5"
        Me.UcCollapsiblePanel5.ShowHelp = False
        Me.UcCollapsiblePanel5.ShowMaximize = False
        Me.UcCollapsiblePanel5.Size = New System.Drawing.Size(253, 46)
        Me.UcCollapsiblePanel5.TabIndex = 845
        '
        'PanelCondensateReturnTemperature
        '
        Me.PanelCondensateReturnTemperature.Controls.Add(Me.ucCoolCondensateReturnTemperature)
        Me.PanelCondensateReturnTemperature.Controls.Add(Me.cmdHelpCondensateReturnTemp)
        Me.PanelCondensateReturnTemperature.Controls.Add(Me.lblXCondensateTemperature)
        Me.PanelCondensateReturnTemperature.Controls.Add(Me.txtBaseCondensateTemperature)
        Me.PanelCondensateReturnTemperature.Location = New System.Drawing.Point(0, 22)
        Me.PanelCondensateReturnTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelCondensateReturnTemperature.Name = "PanelCondensateReturnTemperature"
        Me.PanelCondensateReturnTemperature.Size = New System.Drawing.Size(251, 20)
        Me.PanelCondensateReturnTemperature.TabIndex = 830
        '
        'ucCoolCondensateReturnTemperature
        '
        Me.ucCoolCondensateReturnTemperature.ColorTheme = GalviNor.Util.Form.ColorThemeType.CalculatedInput
        Me.ucCoolCondensateReturnTemperature.ConserveDefaultValue = False
        Me.ucCoolCondensateReturnTemperature.DefaultValue = "°C"
        Me.ucCoolCondensateReturnTemperature.IgnoreComboBox = False
        Me.ucCoolCondensateReturnTemperature.Location = New System.Drawing.Point(93, 0)
        Me.ucCoolCondensateReturnTemperature.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolCondensateReturnTemperature.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolCondensateReturnTemperature.Name = "ucCoolCondensateReturnTemperature"
        Me.ucCoolCondensateReturnTemperature.ReadOnly = False
        Me.ucCoolCondensateReturnTemperature.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolCondensateReturnTemperature.TabIndex = 824
        Me.ucCoolCondensateReturnTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdHelpCondensateReturnTemp
        '
        Me.cmdHelpCondensateReturnTemp.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCondensateReturnTemp.Image = CType(resources.GetObject("cmdHelpCondensateReturnTemp.Image"), System.Drawing.Image)
        Me.cmdHelpCondensateReturnTemp.Location = New System.Drawing.Point(233, 5)
        Me.cmdHelpCondensateReturnTemp.Name = "cmdHelpCondensateReturnTemp"
        Me.cmdHelpCondensateReturnTemp.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCondensateReturnTemp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCondensateReturnTemp.TabIndex = 823
        Me.cmdHelpCondensateReturnTemp.TabStop = False
        '
        'lblXCondensateTemperature
        '
        Me.lblXCondensateTemperature.AutoSize = True
        Me.lblXCondensateTemperature.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXCondensateTemperature.Location = New System.Drawing.Point(5, 3)
        Me.lblXCondensateTemperature.Name = "lblXCondensateTemperature"
        Me.lblXCondensateTemperature.Size = New System.Drawing.Size(69, 13)
        Me.lblXCondensateTemperature.TabIndex = 57
        Me.lblXCondensateTemperature.Text = "Temperature"
        '
        'txtBaseCondensateTemperature
        '
        Me.txtBaseCondensateTemperature.Location = New System.Drawing.Point(158, 0)
        Me.txtBaseCondensateTemperature.Name = "txtBaseCondensateTemperature"
        Me.txtBaseCondensateTemperature.Size = New System.Drawing.Size(71, 20)
        Me.txtBaseCondensateTemperature.TabIndex = 1
        Me.txtBaseCondensateTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UcCollapsiblePanel3
        '
        Me.UcCollapsiblePanel3.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel3.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel3.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel3.CalculateDPIOffSet = False
        Me.UcCollapsiblePanel3.CanCopyImage = True
        Me.UcCollapsiblePanel3.Controls.Add(Me.PanelRadioBase)
        Me.UcCollapsiblePanel3.Controls.Add(Me.PanelDeaeratorName)
        Me.UcCollapsiblePanel3.Controls.Add(Me.PanelDeaeratorOperatingPressure)
        Me.UcCollapsiblePanel3.Controls.Add(Me.PanelDeaeratorOperatingTemperature)
        Me.UcCollapsiblePanel3.Controls.Add(Me.PanelFeedwaterName)
        Me.UcCollapsiblePanel3.Curvature = 10
        Me.UcCollapsiblePanel3.CurveMode = CustomPanelControl.CornerCurveMode.BottomLeftBottomRightCurve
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
        Me.UcCollapsiblePanel3.HeaderIcon = Nothing
        Me.UcCollapsiblePanel3.HeaderTitle = "General Description"
        Me.UcCollapsiblePanel3.IsCollapisble = False
        Me.UcCollapsiblePanel3.IsExpanded = True
        Me.UcCollapsiblePanel3.Location = New System.Drawing.Point(10, 201)
        Me.UcCollapsiblePanel3.MarginCol1 = 343
        Me.UcCollapsiblePanel3.MarginCol2 = 472
        Me.UcCollapsiblePanel3.MarginCol3 = 621
        Me.UcCollapsiblePanel3.MarginCol4 = 700
        Me.UcCollapsiblePanel3.MarginTitle = 24
        Me.UcCollapsiblePanel3.Name = "UcCollapsiblePanel3"
        Me.UcCollapsiblePanel3.ShowHelp = False
        Me.UcCollapsiblePanel3.ShowMaximize = False
        Me.UcCollapsiblePanel3.Size = New System.Drawing.Size(318, 119)
        Me.UcCollapsiblePanel3.TabIndex = 845
        '
        'PanelRadioBase
        '
        Me.PanelRadioBase.Controls.Add(Me.radioBaseTemperature)
        Me.PanelRadioBase.Controls.Add(Me.radioBasePressure)
        Me.PanelRadioBase.Location = New System.Drawing.Point(201, 44)
        Me.PanelRadioBase.Name = "PanelRadioBase"
        Me.PanelRadioBase.Size = New System.Drawing.Size(17, 44)
        Me.PanelRadioBase.TabIndex = 835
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
        'PanelDeaeratorName
        '
        Me.PanelDeaeratorName.Controls.Add(Me.cmdHelpDeaeratorName)
        Me.PanelDeaeratorName.Controls.Add(Me.cmdBaseShowDeaerator)
        Me.PanelDeaeratorName.Controls.Add(Me.cboBaseDeaeratorName)
        Me.PanelDeaeratorName.Controls.Add(Me.lblXDeaeratorName)
        Me.PanelDeaeratorName.Location = New System.Drawing.Point(0, 22)
        Me.PanelDeaeratorName.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelDeaeratorName.Name = "PanelDeaeratorName"
        Me.PanelDeaeratorName.Size = New System.Drawing.Size(315, 21)
        Me.PanelDeaeratorName.TabIndex = 832
        '
        'cmdHelpDeaeratorName
        '
        Me.cmdHelpDeaeratorName.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpDeaeratorName.Image = CType(resources.GetObject("cmdHelpDeaeratorName.Image"), System.Drawing.Image)
        Me.cmdHelpDeaeratorName.Location = New System.Drawing.Point(298, 5)
        Me.cmdHelpDeaeratorName.Name = "cmdHelpDeaeratorName"
        Me.cmdHelpDeaeratorName.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpDeaeratorName.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpDeaeratorName.TabIndex = 835
        Me.cmdHelpDeaeratorName.TabStop = False
        '
        'cmdBaseShowDeaerator
        '
        Me.cmdBaseShowDeaerator.AutoSize = True
        Me.cmdBaseShowDeaerator.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdBaseShowDeaerator.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdBaseShowDeaerator.FlatAppearance.BorderSize = 0
        Me.cmdBaseShowDeaerator.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdBaseShowDeaerator.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdBaseShowDeaerator.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.cmdBaseShowDeaerator.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBaseShowDeaerator.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBaseShowDeaerator.Image = CType(resources.GetObject("cmdBaseShowDeaerator.Image"), System.Drawing.Image)
        Me.cmdBaseShowDeaerator.Location = New System.Drawing.Point(271, 0)
        Me.cmdBaseShowDeaerator.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdBaseShowDeaerator.Name = "cmdBaseShowDeaerator"
        Me.cmdBaseShowDeaerator.Size = New System.Drawing.Size(22, 22)
        Me.cmdBaseShowDeaerator.TabIndex = 1
        Me.cmdBaseShowDeaerator.UseVisualStyleBackColor = True
        '
        'cboBaseDeaeratorName
        '
        Me.cboBaseDeaeratorName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseDeaeratorName.FormattingEnabled = True
        Me.cboBaseDeaeratorName.Location = New System.Drawing.Point(140, 0)
        Me.cboBaseDeaeratorName.Margin = New System.Windows.Forms.Padding(0)
        Me.cboBaseDeaeratorName.Name = "cboBaseDeaeratorName"
        Me.cboBaseDeaeratorName.Size = New System.Drawing.Size(129, 21)
        Me.cboBaseDeaeratorName.TabIndex = 0
        '
        'lblXDeaeratorName
        '
        Me.lblXDeaeratorName.AutoSize = True
        Me.lblXDeaeratorName.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXDeaeratorName.Location = New System.Drawing.Point(5, 3)
        Me.lblXDeaeratorName.Margin = New System.Windows.Forms.Padding(0)
        Me.lblXDeaeratorName.Name = "lblXDeaeratorName"
        Me.lblXDeaeratorName.Size = New System.Drawing.Size(76, 13)
        Me.lblXDeaeratorName.TabIndex = 115
        Me.lblXDeaeratorName.Text = "Nom dégazeur"
        '
        'PanelDeaeratorOperatingPressure
        '
        Me.PanelDeaeratorOperatingPressure.Controls.Add(Me.ucCoolDeaeratorOperatingPressureUnit)
        Me.PanelDeaeratorOperatingPressure.Controls.Add(Me.cmdHelpDeaeratorOperatingPressure)
        Me.PanelDeaeratorOperatingPressure.Controls.Add(Me.lblXDeaeratorOperatingPressure)
        Me.PanelDeaeratorOperatingPressure.Controls.Add(Me.txtBaseDeaeratorPressure)
        Me.PanelDeaeratorOperatingPressure.Location = New System.Drawing.Point(0, 70)
        Me.PanelDeaeratorOperatingPressure.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelDeaeratorOperatingPressure.Name = "PanelDeaeratorOperatingPressure"
        Me.PanelDeaeratorOperatingPressure.Size = New System.Drawing.Size(315, 20)
        Me.PanelDeaeratorOperatingPressure.TabIndex = 830
        '
        'ucCoolDeaeratorOperatingPressureUnit
        '
        Me.ucCoolDeaeratorOperatingPressureUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.CalculatedInput
        Me.ucCoolDeaeratorOperatingPressureUnit.ConserveDefaultValue = False
        Me.ucCoolDeaeratorOperatingPressureUnit.DefaultValue = "kPa(g)"
        Me.ucCoolDeaeratorOperatingPressureUnit.IgnoreComboBox = False
        Me.ucCoolDeaeratorOperatingPressureUnit.Location = New System.Drawing.Point(137, 0)
        Me.ucCoolDeaeratorOperatingPressureUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolDeaeratorOperatingPressureUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolDeaeratorOperatingPressureUnit.Name = "ucCoolDeaeratorOperatingPressureUnit"
        Me.ucCoolDeaeratorOperatingPressureUnit.ReadOnly = False
        Me.ucCoolDeaeratorOperatingPressureUnit.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolDeaeratorOperatingPressureUnit.TabIndex = 824
        Me.ucCoolDeaeratorOperatingPressureUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdHelpDeaeratorOperatingPressure
        '
        Me.cmdHelpDeaeratorOperatingPressure.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpDeaeratorOperatingPressure.Image = CType(resources.GetObject("cmdHelpDeaeratorOperatingPressure.Image"), System.Drawing.Image)
        Me.cmdHelpDeaeratorOperatingPressure.Location = New System.Drawing.Point(298, 5)
        Me.cmdHelpDeaeratorOperatingPressure.Name = "cmdHelpDeaeratorOperatingPressure"
        Me.cmdHelpDeaeratorOperatingPressure.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpDeaeratorOperatingPressure.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpDeaeratorOperatingPressure.TabIndex = 823
        Me.cmdHelpDeaeratorOperatingPressure.TabStop = False
        '
        'lblXDeaeratorOperatingPressure
        '
        Me.lblXDeaeratorOperatingPressure.AutoSize = True
        Me.lblXDeaeratorOperatingPressure.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXDeaeratorOperatingPressure.Location = New System.Drawing.Point(5, 3)
        Me.lblXDeaeratorOperatingPressure.Name = "lblXDeaeratorOperatingPressure"
        Me.lblXDeaeratorOperatingPressure.Size = New System.Drawing.Size(99, 13)
        Me.lblXDeaeratorOperatingPressure.TabIndex = 57
        Me.lblXDeaeratorOperatingPressure.Text = "Pression de service"
        '
        'txtBaseDeaeratorPressure
        '
        Me.txtBaseDeaeratorPressure.Location = New System.Drawing.Point(222, 0)
        Me.txtBaseDeaeratorPressure.Name = "txtBaseDeaeratorPressure"
        Me.txtBaseDeaeratorPressure.Size = New System.Drawing.Size(71, 20)
        Me.txtBaseDeaeratorPressure.TabIndex = 1
        Me.txtBaseDeaeratorPressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelDeaeratorOperatingTemperature
        '
        Me.PanelDeaeratorOperatingTemperature.Controls.Add(Me.ucCoolDeaeratorOperatingTemperatureUnit)
        Me.PanelDeaeratorOperatingTemperature.Controls.Add(Me.cmdHelpDeaeratorOperatingTemperature)
        Me.PanelDeaeratorOperatingTemperature.Controls.Add(Me.lblXDeaeratorOperatingTemperature)
        Me.PanelDeaeratorOperatingTemperature.Controls.Add(Me.txtBaseDeaeratorOperatingTemperature)
        Me.PanelDeaeratorOperatingTemperature.Location = New System.Drawing.Point(0, 47)
        Me.PanelDeaeratorOperatingTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelDeaeratorOperatingTemperature.Name = "PanelDeaeratorOperatingTemperature"
        Me.PanelDeaeratorOperatingTemperature.Size = New System.Drawing.Size(315, 20)
        Me.PanelDeaeratorOperatingTemperature.TabIndex = 829
        '
        'ucCoolDeaeratorOperatingTemperatureUnit
        '
        Me.ucCoolDeaeratorOperatingTemperatureUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.CalculatedInput
        Me.ucCoolDeaeratorOperatingTemperatureUnit.ConserveDefaultValue = False
        Me.ucCoolDeaeratorOperatingTemperatureUnit.DefaultValue = "°C"
        Me.ucCoolDeaeratorOperatingTemperatureUnit.IgnoreComboBox = False
        Me.ucCoolDeaeratorOperatingTemperatureUnit.Location = New System.Drawing.Point(137, 0)
        Me.ucCoolDeaeratorOperatingTemperatureUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolDeaeratorOperatingTemperatureUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolDeaeratorOperatingTemperatureUnit.Name = "ucCoolDeaeratorOperatingTemperatureUnit"
        Me.ucCoolDeaeratorOperatingTemperatureUnit.ReadOnly = False
        Me.ucCoolDeaeratorOperatingTemperatureUnit.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolDeaeratorOperatingTemperatureUnit.TabIndex = 824
        Me.ucCoolDeaeratorOperatingTemperatureUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdHelpDeaeratorOperatingTemperature
        '
        Me.cmdHelpDeaeratorOperatingTemperature.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpDeaeratorOperatingTemperature.Image = CType(resources.GetObject("cmdHelpDeaeratorOperatingTemperature.Image"), System.Drawing.Image)
        Me.cmdHelpDeaeratorOperatingTemperature.Location = New System.Drawing.Point(298, 5)
        Me.cmdHelpDeaeratorOperatingTemperature.Name = "cmdHelpDeaeratorOperatingTemperature"
        Me.cmdHelpDeaeratorOperatingTemperature.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpDeaeratorOperatingTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpDeaeratorOperatingTemperature.TabIndex = 823
        Me.cmdHelpDeaeratorOperatingTemperature.TabStop = False
        '
        'lblXDeaeratorOperatingTemperature
        '
        Me.lblXDeaeratorOperatingTemperature.AutoSize = True
        Me.lblXDeaeratorOperatingTemperature.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXDeaeratorOperatingTemperature.Location = New System.Drawing.Point(5, 3)
        Me.lblXDeaeratorOperatingTemperature.Name = "lblXDeaeratorOperatingTemperature"
        Me.lblXDeaeratorOperatingTemperature.Size = New System.Drawing.Size(121, 13)
        Me.lblXDeaeratorOperatingTemperature.TabIndex = 57
        Me.lblXDeaeratorOperatingTemperature.Text = "Température de service"
        '
        'txtBaseDeaeratorOperatingTemperature
        '
        Me.txtBaseDeaeratorOperatingTemperature.Location = New System.Drawing.Point(222, 0)
        Me.txtBaseDeaeratorOperatingTemperature.Name = "txtBaseDeaeratorOperatingTemperature"
        Me.txtBaseDeaeratorOperatingTemperature.Size = New System.Drawing.Size(71, 20)
        Me.txtBaseDeaeratorOperatingTemperature.TabIndex = 1
        Me.txtBaseDeaeratorOperatingTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelFeedwaterName
        '
        Me.PanelFeedwaterName.Controls.Add(Me.cmdHelpFeedwaterName)
        Me.PanelFeedwaterName.Controls.Add(Me.cmdBaseShowFeedWater)
        Me.PanelFeedwaterName.Controls.Add(Me.cboBaseFeedWaterName)
        Me.PanelFeedwaterName.Controls.Add(Me.lblXFeedwaterName)
        Me.PanelFeedwaterName.Location = New System.Drawing.Point(0, 94)
        Me.PanelFeedwaterName.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelFeedwaterName.Name = "PanelFeedwaterName"
        Me.PanelFeedwaterName.Size = New System.Drawing.Size(315, 21)
        Me.PanelFeedwaterName.TabIndex = 837
        '
        'cmdHelpFeedwaterName
        '
        Me.cmdHelpFeedwaterName.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpFeedwaterName.Image = CType(resources.GetObject("cmdHelpFeedwaterName.Image"), System.Drawing.Image)
        Me.cmdHelpFeedwaterName.Location = New System.Drawing.Point(298, 5)
        Me.cmdHelpFeedwaterName.Name = "cmdHelpFeedwaterName"
        Me.cmdHelpFeedwaterName.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpFeedwaterName.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpFeedwaterName.TabIndex = 836
        Me.cmdHelpFeedwaterName.TabStop = False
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
        Me.cmdBaseShowFeedWater.Location = New System.Drawing.Point(271, 0)
        Me.cmdBaseShowFeedWater.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdBaseShowFeedWater.Name = "cmdBaseShowFeedWater"
        Me.cmdBaseShowFeedWater.Size = New System.Drawing.Size(22, 22)
        Me.cmdBaseShowFeedWater.TabIndex = 1
        Me.cmdBaseShowFeedWater.UseVisualStyleBackColor = True
        '
        'cboBaseFeedWaterName
        '
        Me.cboBaseFeedWaterName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseFeedWaterName.FormattingEnabled = True
        Me.cboBaseFeedWaterName.Location = New System.Drawing.Point(140, 0)
        Me.cboBaseFeedWaterName.Margin = New System.Windows.Forms.Padding(0)
        Me.cboBaseFeedWaterName.Name = "cboBaseFeedWaterName"
        Me.cboBaseFeedWaterName.Size = New System.Drawing.Size(129, 21)
        Me.cboBaseFeedWaterName.TabIndex = 0
        '
        'lblXFeedwaterName
        '
        Me.lblXFeedwaterName.AutoSize = True
        Me.lblXFeedwaterName.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXFeedwaterName.Location = New System.Drawing.Point(5, 3)
        Me.lblXFeedwaterName.Margin = New System.Windows.Forms.Padding(0)
        Me.lblXFeedwaterName.Name = "lblXFeedwaterName"
        Me.lblXFeedwaterName.Size = New System.Drawing.Size(94, 13)
        Me.lblXFeedwaterName.TabIndex = 116
        Me.lblXFeedwaterName.Text = "Eau d'alimentation"
        '
        'UcCollapsiblePanel2
        '
        Me.UcCollapsiblePanel2.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel2.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel2.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel2.CalculateDPIOffSet = False
        Me.UcCollapsiblePanel2.CanCopyImage = True
        Me.UcCollapsiblePanel2.Controls.Add(Me.Panel1)
        Me.UcCollapsiblePanel2.Controls.Add(Me.PanelOperatingTemperature)
        Me.UcCollapsiblePanel2.Controls.Add(Me.PanelSuperheat)
        Me.UcCollapsiblePanel2.Controls.Add(Me.PanelSaturationTemperature)
        Me.UcCollapsiblePanel2.Curvature = 10
        Me.UcCollapsiblePanel2.CurveMode = CustomPanelControl.CornerCurveMode.BottomLeftBottomRightCurve
        Me.UcCollapsiblePanel2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel2.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.UcCollapsiblePanel2.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanel2.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel2.HeaderCol1 = ""
        Me.UcCollapsiblePanel2.HeaderCol2 = ""
        Me.UcCollapsiblePanel2.HeaderCol3 = ""
        Me.UcCollapsiblePanel2.HeaderCol4 = ""
        Me.UcCollapsiblePanel2.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanel2.HeaderHeight = 20
        Me.UcCollapsiblePanel2.HeaderIcon = Nothing
        Me.UcCollapsiblePanel2.HeaderTitle = "General Description"
        Me.UcCollapsiblePanel2.IsCollapisble = False
        Me.UcCollapsiblePanel2.IsExpanded = True
        Me.UcCollapsiblePanel2.Location = New System.Drawing.Point(10, 41)
        Me.UcCollapsiblePanel2.MarginCol1 = 343
        Me.UcCollapsiblePanel2.MarginCol2 = 472
        Me.UcCollapsiblePanel2.MarginCol3 = 621
        Me.UcCollapsiblePanel2.MarginCol4 = 700
        Me.UcCollapsiblePanel2.MarginTitle = 24
        Me.UcCollapsiblePanel2.Name = "UcCollapsiblePanel2"
        Me.UcCollapsiblePanel2.ShowHelp = False
        Me.UcCollapsiblePanel2.ShowMaximize = False
        Me.UcCollapsiblePanel2.Size = New System.Drawing.Size(365, 114)
        Me.UcCollapsiblePanel2.TabIndex = 844
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtProposedProcessSteamReduction)
        Me.Panel1.Controls.Add(Me.ucCoolProcessSteamReduction)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(0, 91)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(365, 20)
        Me.Panel1.TabIndex = 843
        '
        'txtProposedProcessSteamReduction
        '
        Me.txtProposedProcessSteamReduction.Location = New System.Drawing.Point(253, 0)
        Me.txtProposedProcessSteamReduction.Name = "txtProposedProcessSteamReduction"
        Me.txtProposedProcessSteamReduction.Size = New System.Drawing.Size(90, 20)
        Me.txtProposedProcessSteamReduction.TabIndex = 825
        Me.txtProposedProcessSteamReduction.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ucCoolProcessSteamReduction
        '
        Me.ucCoolProcessSteamReduction.ColorTheme = GalviNor.Util.Form.ColorThemeType.CalculatedInput
        Me.ucCoolProcessSteamReduction.ConserveDefaultValue = False
        Me.ucCoolProcessSteamReduction.DefaultValue = "°C"
        Me.ucCoolProcessSteamReduction.IgnoreComboBox = False
        Me.ucCoolProcessSteamReduction.Location = New System.Drawing.Point(187, 0)
        Me.ucCoolProcessSteamReduction.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolProcessSteamReduction.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolProcessSteamReduction.Name = "ucCoolProcessSteamReduction"
        Me.ucCoolProcessSteamReduction.ReadOnly = False
        Me.ucCoolProcessSteamReduction.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolProcessSteamReduction.TabIndex = 824
        Me.ucCoolProcessSteamReduction.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(348, 5)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(12, 12)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 823
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(5, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(175, 13)
        Me.Label1.TabIndex = 57
        Me.Label1.Text = "Reduction de la vapeur au procede"
        '
        'PanelOperatingTemperature
        '
        Me.PanelOperatingTemperature.Controls.Add(Me.ucCoolOperatingPressureUnit)
        Me.PanelOperatingTemperature.Controls.Add(Me.cmdHelpOperatingPressure)
        Me.PanelOperatingTemperature.Controls.Add(Me.lblXOperatingPressure)
        Me.PanelOperatingTemperature.Controls.Add(Me.txtBaseOperatingPressure)
        Me.PanelOperatingTemperature.Location = New System.Drawing.Point(0, 22)
        Me.PanelOperatingTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelOperatingTemperature.Name = "PanelOperatingTemperature"
        Me.PanelOperatingTemperature.Size = New System.Drawing.Size(365, 20)
        Me.PanelOperatingTemperature.TabIndex = 827
        '
        'ucCoolOperatingPressureUnit
        '
        Me.ucCoolOperatingPressureUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.CalculatedInput
        Me.ucCoolOperatingPressureUnit.ConserveDefaultValue = False
        Me.ucCoolOperatingPressureUnit.DefaultValue = "kPa(g)"
        Me.ucCoolOperatingPressureUnit.IgnoreComboBox = False
        Me.ucCoolOperatingPressureUnit.Location = New System.Drawing.Point(187, 0)
        Me.ucCoolOperatingPressureUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolOperatingPressureUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolOperatingPressureUnit.Name = "ucCoolOperatingPressureUnit"
        Me.ucCoolOperatingPressureUnit.ReadOnly = False
        Me.ucCoolOperatingPressureUnit.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolOperatingPressureUnit.TabIndex = 824
        Me.ucCoolOperatingPressureUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdHelpOperatingPressure
        '
        Me.cmdHelpOperatingPressure.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpOperatingPressure.Image = CType(resources.GetObject("cmdHelpOperatingPressure.Image"), System.Drawing.Image)
        Me.cmdHelpOperatingPressure.Location = New System.Drawing.Point(348, 5)
        Me.cmdHelpOperatingPressure.Name = "cmdHelpOperatingPressure"
        Me.cmdHelpOperatingPressure.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpOperatingPressure.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpOperatingPressure.TabIndex = 823
        Me.cmdHelpOperatingPressure.TabStop = False
        '
        'lblXOperatingPressure
        '
        Me.lblXOperatingPressure.AutoSize = True
        Me.lblXOperatingPressure.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXOperatingPressure.Location = New System.Drawing.Point(5, 3)
        Me.lblXOperatingPressure.Name = "lblXOperatingPressure"
        Me.lblXOperatingPressure.Size = New System.Drawing.Size(117, 13)
        Me.lblXOperatingPressure.TabIndex = 57
        Me.lblXOperatingPressure.Text = "Pression en génération"
        '
        'txtBaseOperatingPressure
        '
        Me.txtBaseOperatingPressure.Location = New System.Drawing.Point(253, 0)
        Me.txtBaseOperatingPressure.Name = "txtBaseOperatingPressure"
        Me.txtBaseOperatingPressure.Size = New System.Drawing.Size(90, 20)
        Me.txtBaseOperatingPressure.TabIndex = 1
        Me.txtBaseOperatingPressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelSuperheat
        '
        Me.PanelSuperheat.Controls.Add(Me.ucCoolSuperheatUnit)
        Me.PanelSuperheat.Controls.Add(Me.cmdHelpSuperHeat)
        Me.PanelSuperheat.Controls.Add(Me.lblXSuperheat)
        Me.PanelSuperheat.Controls.Add(Me.txtBaseSuperheat)
        Me.PanelSuperheat.Location = New System.Drawing.Point(0, 45)
        Me.PanelSuperheat.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelSuperheat.Name = "PanelSuperheat"
        Me.PanelSuperheat.Size = New System.Drawing.Size(365, 20)
        Me.PanelSuperheat.TabIndex = 828
        '
        'ucCoolSuperheatUnit
        '
        Me.ucCoolSuperheatUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.CalculatedInput
        Me.ucCoolSuperheatUnit.ConserveDefaultValue = False
        Me.ucCoolSuperheatUnit.DefaultValue = "°C"
        Me.ucCoolSuperheatUnit.IgnoreComboBox = False
        Me.ucCoolSuperheatUnit.Location = New System.Drawing.Point(187, 0)
        Me.ucCoolSuperheatUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolSuperheatUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolSuperheatUnit.Name = "ucCoolSuperheatUnit"
        Me.ucCoolSuperheatUnit.ReadOnly = False
        Me.ucCoolSuperheatUnit.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolSuperheatUnit.TabIndex = 824
        Me.ucCoolSuperheatUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdHelpSuperHeat
        '
        Me.cmdHelpSuperHeat.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpSuperHeat.Image = CType(resources.GetObject("cmdHelpSuperHeat.Image"), System.Drawing.Image)
        Me.cmdHelpSuperHeat.Location = New System.Drawing.Point(348, 5)
        Me.cmdHelpSuperHeat.Name = "cmdHelpSuperHeat"
        Me.cmdHelpSuperHeat.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpSuperHeat.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpSuperHeat.TabIndex = 823
        Me.cmdHelpSuperHeat.TabStop = False
        '
        'lblXSuperheat
        '
        Me.lblXSuperheat.AutoSize = True
        Me.lblXSuperheat.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXSuperheat.Location = New System.Drawing.Point(5, 3)
        Me.lblXSuperheat.Name = "lblXSuperheat"
        Me.lblXSuperheat.Size = New System.Drawing.Size(60, 13)
        Me.lblXSuperheat.TabIndex = 57
        Me.lblXSuperheat.Text = "Surchauffe"
        '
        'txtBaseSuperheat
        '
        Me.txtBaseSuperheat.Location = New System.Drawing.Point(253, 0)
        Me.txtBaseSuperheat.Name = "txtBaseSuperheat"
        Me.txtBaseSuperheat.Size = New System.Drawing.Size(90, 20)
        Me.txtBaseSuperheat.TabIndex = 1
        Me.txtBaseSuperheat.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelSaturationTemperature
        '
        Me.PanelSaturationTemperature.Controls.Add(Me.lblBaseSteamTemperature)
        Me.PanelSaturationTemperature.Controls.Add(Me.ucCoolSaturationTemperatureUnit)
        Me.PanelSaturationTemperature.Controls.Add(Me.cmdHelpSteamTemp)
        Me.PanelSaturationTemperature.Controls.Add(Me.lblXSteamtemperature)
        Me.PanelSaturationTemperature.Location = New System.Drawing.Point(0, 68)
        Me.PanelSaturationTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelSaturationTemperature.Name = "PanelSaturationTemperature"
        Me.PanelSaturationTemperature.Size = New System.Drawing.Size(365, 20)
        Me.PanelSaturationTemperature.TabIndex = 828
        '
        'lblBaseSteamTemperature
        '
        Me.lblBaseSteamTemperature.Location = New System.Drawing.Point(253, 0)
        Me.lblBaseSteamTemperature.Name = "lblBaseSteamTemperature"
        Me.lblBaseSteamTemperature.ReadOnly = True
        Me.lblBaseSteamTemperature.Size = New System.Drawing.Size(90, 20)
        Me.lblBaseSteamTemperature.TabIndex = 842
        Me.lblBaseSteamTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ucCoolSaturationTemperatureUnit
        '
        Me.ucCoolSaturationTemperatureUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.CalculatedInput
        Me.ucCoolSaturationTemperatureUnit.ConserveDefaultValue = False
        Me.ucCoolSaturationTemperatureUnit.DefaultValue = "°C"
        Me.ucCoolSaturationTemperatureUnit.IgnoreComboBox = False
        Me.ucCoolSaturationTemperatureUnit.Location = New System.Drawing.Point(187, 0)
        Me.ucCoolSaturationTemperatureUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolSaturationTemperatureUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolSaturationTemperatureUnit.Name = "ucCoolSaturationTemperatureUnit"
        Me.ucCoolSaturationTemperatureUnit.ReadOnly = False
        Me.ucCoolSaturationTemperatureUnit.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolSaturationTemperatureUnit.TabIndex = 824
        Me.ucCoolSaturationTemperatureUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdHelpSteamTemp
        '
        Me.cmdHelpSteamTemp.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpSteamTemp.Image = CType(resources.GetObject("cmdHelpSteamTemp.Image"), System.Drawing.Image)
        Me.cmdHelpSteamTemp.Location = New System.Drawing.Point(348, 5)
        Me.cmdHelpSteamTemp.Name = "cmdHelpSteamTemp"
        Me.cmdHelpSteamTemp.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpSteamTemp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpSteamTemp.TabIndex = 823
        Me.cmdHelpSteamTemp.TabStop = False
        '
        'lblXSteamtemperature
        '
        Me.lblXSteamtemperature.AutoSize = True
        Me.lblXSteamtemperature.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXSteamtemperature.Location = New System.Drawing.Point(5, 3)
        Me.lblXSteamtemperature.Name = "lblXSteamtemperature"
        Me.lblXSteamtemperature.Size = New System.Drawing.Size(106, 13)
        Me.lblXSteamtemperature.TabIndex = 57
        Me.lblXSteamtemperature.Text = "Température vapeur"
        '
        'UcCollapsiblePanel1
        '
        Me.UcCollapsiblePanel1.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel1.CalculateDPIOffSet = False
        Me.UcCollapsiblePanel1.CanCopyImage = True
        Me.UcCollapsiblePanel1.Controls.Add(Me.PanelEcomonizerForFeedwaterPreheating)
        Me.UcCollapsiblePanel1.Controls.Add(Me.PanelTemperatureBeforeFeedwaterEconomizer)
        Me.UcCollapsiblePanel1.Controls.Add(Me.PanelFlueGasTemperatureBeforeAirHeater)
        Me.UcCollapsiblePanel1.Controls.Add(Me.PanelFlueGasO2)
        Me.UcCollapsiblePanel1.Controls.Add(Me.PanelFlueGasCO)
        Me.UcCollapsiblePanel1.Controls.Add(Me.PanelFlueGasFinalTemperature)
        Me.UcCollapsiblePanel1.Curvature = 10
        Me.UcCollapsiblePanel1.CurveMode = CustomPanelControl.CornerCurveMode.BottomLeftBottomRightCurve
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
        Me.UcCollapsiblePanel1.HeaderIcon = Nothing
        Me.UcCollapsiblePanel1.HeaderTitle = "General Description"
        Me.UcCollapsiblePanel1.IsCollapisble = False
        Me.UcCollapsiblePanel1.IsExpanded = True
        Me.UcCollapsiblePanel1.Location = New System.Drawing.Point(799, 41)
        Me.UcCollapsiblePanel1.MarginCol1 = 343
        Me.UcCollapsiblePanel1.MarginCol2 = 472
        Me.UcCollapsiblePanel1.MarginCol3 = 621
        Me.UcCollapsiblePanel1.MarginCol4 = 700
        Me.UcCollapsiblePanel1.MarginTitle = 24
        Me.UcCollapsiblePanel1.Name = "UcCollapsiblePanel1"
        Me.UcCollapsiblePanel1.ShowHelp = False
        Me.UcCollapsiblePanel1.ShowMaximize = False
        Me.UcCollapsiblePanel1.Size = New System.Drawing.Size(376, 164)
        Me.UcCollapsiblePanel1.TabIndex = 843
        '
        'PanelEcomonizerForFeedwaterPreheating
        '
        Me.PanelEcomonizerForFeedwaterPreheating.Controls.Add(Me.cmdHelpEconomizerForFeedwaterPreheating)
        Me.PanelEcomonizerForFeedwaterPreheating.Controls.Add(Me.Label5)
        Me.PanelEcomonizerForFeedwaterPreheating.Controls.Add(Me.chkBaseEconomizerInstalled)
        Me.PanelEcomonizerForFeedwaterPreheating.Location = New System.Drawing.Point(0, 70)
        Me.PanelEcomonizerForFeedwaterPreheating.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelEcomonizerForFeedwaterPreheating.Name = "PanelEcomonizerForFeedwaterPreheating"
        Me.PanelEcomonizerForFeedwaterPreheating.Size = New System.Drawing.Size(377, 20)
        Me.PanelEcomonizerForFeedwaterPreheating.TabIndex = 852
        '
        'cmdHelpEconomizerForFeedwaterPreheating
        '
        Me.cmdHelpEconomizerForFeedwaterPreheating.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpEconomizerForFeedwaterPreheating.Image = CType(resources.GetObject("cmdHelpEconomizerForFeedwaterPreheating.Image"), System.Drawing.Image)
        Me.cmdHelpEconomizerForFeedwaterPreheating.Location = New System.Drawing.Point(359, 5)
        Me.cmdHelpEconomizerForFeedwaterPreheating.Name = "cmdHelpEconomizerForFeedwaterPreheating"
        Me.cmdHelpEconomizerForFeedwaterPreheating.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpEconomizerForFeedwaterPreheating.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpEconomizerForFeedwaterPreheating.TabIndex = 829
        Me.cmdHelpEconomizerForFeedwaterPreheating.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(5, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(186, 13)
        Me.Label5.TabIndex = 78
        Me.Label5.Text = "Economizer for feedwater preheating"
        '
        'chkBaseEconomizerInstalled
        '
        Me.chkBaseEconomizerInstalled.AutoSize = True
        Me.chkBaseEconomizerInstalled.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.chkBaseEconomizerInstalled.Location = New System.Drawing.Point(302, 3)
        Me.chkBaseEconomizerInstalled.Name = "chkBaseEconomizerInstalled"
        Me.chkBaseEconomizerInstalled.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkBaseEconomizerInstalled.Size = New System.Drawing.Size(15, 14)
        Me.chkBaseEconomizerInstalled.TabIndex = 0
        Me.chkBaseEconomizerInstalled.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkBaseEconomizerInstalled.UseVisualStyleBackColor = True
        '
        'PanelTemperatureBeforeFeedwaterEconomizer
        '
        Me.PanelTemperatureBeforeFeedwaterEconomizer.Controls.Add(Me.ucCoolFlueGasTemperatureBeforeFeedwaterUnit)
        Me.PanelTemperatureBeforeFeedwaterEconomizer.Controls.Add(Me.cmdHelpTempBeforeFeedwaterEconomizer)
        Me.PanelTemperatureBeforeFeedwaterEconomizer.Controls.Add(Me.lblXFluegasTemperatureBefore)
        Me.PanelTemperatureBeforeFeedwaterEconomizer.Controls.Add(Me.txtBaseFlueGasTemperatureBeforeFeedwater)
        Me.PanelTemperatureBeforeFeedwaterEconomizer.Location = New System.Drawing.Point(0, 140)
        Me.PanelTemperatureBeforeFeedwaterEconomizer.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelTemperatureBeforeFeedwaterEconomizer.Name = "PanelTemperatureBeforeFeedwaterEconomizer"
        Me.PanelTemperatureBeforeFeedwaterEconomizer.Size = New System.Drawing.Size(377, 20)
        Me.PanelTemperatureBeforeFeedwaterEconomizer.TabIndex = 826
        '
        'ucCoolFlueGasTemperatureBeforeFeedwaterUnit
        '
        Me.ucCoolFlueGasTemperatureBeforeFeedwaterUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.CalculatedInput
        Me.ucCoolFlueGasTemperatureBeforeFeedwaterUnit.ConserveDefaultValue = False
        Me.ucCoolFlueGasTemperatureBeforeFeedwaterUnit.DefaultValue = "°C"
        Me.ucCoolFlueGasTemperatureBeforeFeedwaterUnit.IgnoreComboBox = False
        Me.ucCoolFlueGasTemperatureBeforeFeedwaterUnit.Location = New System.Drawing.Point(195, 0)
        Me.ucCoolFlueGasTemperatureBeforeFeedwaterUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolFlueGasTemperatureBeforeFeedwaterUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolFlueGasTemperatureBeforeFeedwaterUnit.Name = "ucCoolFlueGasTemperatureBeforeFeedwaterUnit"
        Me.ucCoolFlueGasTemperatureBeforeFeedwaterUnit.ReadOnly = False
        Me.ucCoolFlueGasTemperatureBeforeFeedwaterUnit.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolFlueGasTemperatureBeforeFeedwaterUnit.TabIndex = 824
        Me.ucCoolFlueGasTemperatureBeforeFeedwaterUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdHelpTempBeforeFeedwaterEconomizer
        '
        Me.cmdHelpTempBeforeFeedwaterEconomizer.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpTempBeforeFeedwaterEconomizer.Image = CType(resources.GetObject("cmdHelpTempBeforeFeedwaterEconomizer.Image"), System.Drawing.Image)
        Me.cmdHelpTempBeforeFeedwaterEconomizer.Location = New System.Drawing.Point(359, 5)
        Me.cmdHelpTempBeforeFeedwaterEconomizer.Name = "cmdHelpTempBeforeFeedwaterEconomizer"
        Me.cmdHelpTempBeforeFeedwaterEconomizer.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpTempBeforeFeedwaterEconomizer.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpTempBeforeFeedwaterEconomizer.TabIndex = 823
        Me.cmdHelpTempBeforeFeedwaterEconomizer.TabStop = False
        '
        'lblXFluegasTemperatureBefore
        '
        Me.lblXFluegasTemperatureBefore.AutoSize = True
        Me.lblXFluegasTemperatureBefore.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXFluegasTemperatureBefore.Location = New System.Drawing.Point(5, 3)
        Me.lblXFluegasTemperatureBefore.Name = "lblXFluegasTemperatureBefore"
        Me.lblXFluegasTemperatureBefore.Size = New System.Drawing.Size(155, 13)
        Me.lblXFluegasTemperatureBefore.TabIndex = 57
        Me.lblXFluegasTemperatureBefore.Text = "Temperature before preheater"
        '
        'txtBaseFlueGasTemperatureBeforeFeedwater
        '
        Me.txtBaseFlueGasTemperatureBeforeFeedwater.Location = New System.Drawing.Point(264, 0)
        Me.txtBaseFlueGasTemperatureBeforeFeedwater.Name = "txtBaseFlueGasTemperatureBeforeFeedwater"
        Me.txtBaseFlueGasTemperatureBeforeFeedwater.Size = New System.Drawing.Size(90, 20)
        Me.txtBaseFlueGasTemperatureBeforeFeedwater.TabIndex = 1
        Me.txtBaseFlueGasTemperatureBeforeFeedwater.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelFlueGasTemperatureBeforeAirHeater
        '
        Me.PanelFlueGasTemperatureBeforeAirHeater.Controls.Add(Me.ucCoolFlueGasTemperatureBeforeAirHeaterUnit)
        Me.PanelFlueGasTemperatureBeforeAirHeater.Controls.Add(Me.cmdHelpFlueGasTempBeforeAirHeater)
        Me.PanelFlueGasTemperatureBeforeAirHeater.Controls.Add(Me.lblXFlueGasTemperatureBeforeAirHeater)
        Me.PanelFlueGasTemperatureBeforeAirHeater.Controls.Add(Me.txtBaseFlueGasTemperatureBeforeAirHeater)
        Me.PanelFlueGasTemperatureBeforeAirHeater.Location = New System.Drawing.Point(0, 116)
        Me.PanelFlueGasTemperatureBeforeAirHeater.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelFlueGasTemperatureBeforeAirHeater.Name = "PanelFlueGasTemperatureBeforeAirHeater"
        Me.PanelFlueGasTemperatureBeforeAirHeater.Size = New System.Drawing.Size(377, 20)
        Me.PanelFlueGasTemperatureBeforeAirHeater.TabIndex = 826
        '
        'ucCoolFlueGasTemperatureBeforeAirHeaterUnit
        '
        Me.ucCoolFlueGasTemperatureBeforeAirHeaterUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.CalculatedInput
        Me.ucCoolFlueGasTemperatureBeforeAirHeaterUnit.ConserveDefaultValue = False
        Me.ucCoolFlueGasTemperatureBeforeAirHeaterUnit.DefaultValue = "°C"
        Me.ucCoolFlueGasTemperatureBeforeAirHeaterUnit.IgnoreComboBox = False
        Me.ucCoolFlueGasTemperatureBeforeAirHeaterUnit.Location = New System.Drawing.Point(195, 0)
        Me.ucCoolFlueGasTemperatureBeforeAirHeaterUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolFlueGasTemperatureBeforeAirHeaterUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolFlueGasTemperatureBeforeAirHeaterUnit.Name = "ucCoolFlueGasTemperatureBeforeAirHeaterUnit"
        Me.ucCoolFlueGasTemperatureBeforeAirHeaterUnit.ReadOnly = False
        Me.ucCoolFlueGasTemperatureBeforeAirHeaterUnit.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolFlueGasTemperatureBeforeAirHeaterUnit.TabIndex = 824
        Me.ucCoolFlueGasTemperatureBeforeAirHeaterUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdHelpFlueGasTempBeforeAirHeater
        '
        Me.cmdHelpFlueGasTempBeforeAirHeater.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpFlueGasTempBeforeAirHeater.Image = CType(resources.GetObject("cmdHelpFlueGasTempBeforeAirHeater.Image"), System.Drawing.Image)
        Me.cmdHelpFlueGasTempBeforeAirHeater.Location = New System.Drawing.Point(359, 5)
        Me.cmdHelpFlueGasTempBeforeAirHeater.Name = "cmdHelpFlueGasTempBeforeAirHeater"
        Me.cmdHelpFlueGasTempBeforeAirHeater.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpFlueGasTempBeforeAirHeater.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpFlueGasTempBeforeAirHeater.TabIndex = 823
        Me.cmdHelpFlueGasTempBeforeAirHeater.TabStop = False
        '
        'lblXFlueGasTemperatureBeforeAirHeater
        '
        Me.lblXFlueGasTemperatureBeforeAirHeater.AutoSize = True
        Me.lblXFlueGasTemperatureBeforeAirHeater.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXFlueGasTemperatureBeforeAirHeater.Location = New System.Drawing.Point(5, 3)
        Me.lblXFlueGasTemperatureBeforeAirHeater.Name = "lblXFlueGasTemperatureBeforeAirHeater"
        Me.lblXFlueGasTemperatureBeforeAirHeater.Size = New System.Drawing.Size(147, 13)
        Me.lblXFlueGasTemperatureBeforeAirHeater.TabIndex = 57
        Me.lblXFlueGasTemperatureBeforeAirHeater.Text = "Temperature after preheater"
        '
        'txtBaseFlueGasTemperatureBeforeAirHeater
        '
        Me.txtBaseFlueGasTemperatureBeforeAirHeater.Location = New System.Drawing.Point(264, 0)
        Me.txtBaseFlueGasTemperatureBeforeAirHeater.Name = "txtBaseFlueGasTemperatureBeforeAirHeater"
        Me.txtBaseFlueGasTemperatureBeforeAirHeater.Size = New System.Drawing.Size(90, 20)
        Me.txtBaseFlueGasTemperatureBeforeAirHeater.TabIndex = 1
        Me.txtBaseFlueGasTemperatureBeforeAirHeater.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelFlueGasO2
        '
        Me.PanelFlueGasO2.Controls.Add(Me.ucCoolExcessAirUnit)
        Me.PanelFlueGasO2.Controls.Add(Me.cmdHelpBaseExcessAir)
        Me.PanelFlueGasO2.Controls.Add(Me.lblXExcessair)
        Me.PanelFlueGasO2.Controls.Add(Me.txtBaseExcessAir)
        Me.PanelFlueGasO2.Location = New System.Drawing.Point(0, 22)
        Me.PanelFlueGasO2.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelFlueGasO2.Name = "PanelFlueGasO2"
        Me.PanelFlueGasO2.Size = New System.Drawing.Size(377, 20)
        Me.PanelFlueGasO2.TabIndex = 824
        '
        'ucCoolExcessAirUnit
        '
        Me.ucCoolExcessAirUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.CalculatedInput
        Me.ucCoolExcessAirUnit.ConserveDefaultValue = False
        Me.ucCoolExcessAirUnit.DefaultValue = "% air"
        Me.ucCoolExcessAirUnit.IgnoreComboBox = False
        Me.ucCoolExcessAirUnit.Location = New System.Drawing.Point(195, 0)
        Me.ucCoolExcessAirUnit.MaximumSize = New System.Drawing.Size(68, 21)
        Me.ucCoolExcessAirUnit.MinimumSize = New System.Drawing.Size(68, 21)
        Me.ucCoolExcessAirUnit.Name = "ucCoolExcessAirUnit"
        Me.ucCoolExcessAirUnit.ReadOnly = False
        Me.ucCoolExcessAirUnit.Size = New System.Drawing.Size(68, 21)
        Me.ucCoolExcessAirUnit.TabIndex = 824
        Me.ucCoolExcessAirUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdHelpBaseExcessAir
        '
        Me.cmdHelpBaseExcessAir.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpBaseExcessAir.Image = CType(resources.GetObject("cmdHelpBaseExcessAir.Image"), System.Drawing.Image)
        Me.cmdHelpBaseExcessAir.Location = New System.Drawing.Point(359, 5)
        Me.cmdHelpBaseExcessAir.Name = "cmdHelpBaseExcessAir"
        Me.cmdHelpBaseExcessAir.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpBaseExcessAir.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpBaseExcessAir.TabIndex = 823
        Me.cmdHelpBaseExcessAir.TabStop = False
        '
        'lblXExcessair
        '
        Me.lblXExcessair.AutoSize = True
        Me.lblXExcessair.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXExcessair.Location = New System.Drawing.Point(5, 3)
        Me.lblXExcessair.Name = "lblXExcessair"
        Me.lblXExcessair.Size = New System.Drawing.Size(58, 13)
        Me.lblXExcessair.TabIndex = 57
        Me.lblXExcessair.Text = "Excès d'air"
        '
        'txtBaseExcessAir
        '
        Me.txtBaseExcessAir.Location = New System.Drawing.Point(264, 0)
        Me.txtBaseExcessAir.Name = "txtBaseExcessAir"
        Me.txtBaseExcessAir.Size = New System.Drawing.Size(90, 20)
        Me.txtBaseExcessAir.TabIndex = 1
        Me.txtBaseExcessAir.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelFlueGasCO
        '
        Me.PanelFlueGasCO.Controls.Add(Me.cboCOType)
        Me.PanelFlueGasCO.Controls.Add(Me.cmdHelpBaseCO)
        Me.PanelFlueGasCO.Controls.Add(Me.lblXCombustionCO)
        Me.PanelFlueGasCO.Controls.Add(Me.txtBaseCO)
        Me.PanelFlueGasCO.Location = New System.Drawing.Point(0, 46)
        Me.PanelFlueGasCO.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelFlueGasCO.Name = "PanelFlueGasCO"
        Me.PanelFlueGasCO.Size = New System.Drawing.Size(377, 20)
        Me.PanelFlueGasCO.TabIndex = 825
        '
        'cboCOType
        '
        Me.cboCOType.ColorTheme = GalviNor.Util.Form.ColorThemeType.CalculatedInput
        Me.cboCOType.ConserveDefaultValue = False
        Me.cboCOType.DefaultValue = "ppm"
        Me.cboCOType.IgnoreComboBox = False
        Me.cboCOType.Location = New System.Drawing.Point(195, 0)
        Me.cboCOType.MaximumSize = New System.Drawing.Size(68, 21)
        Me.cboCOType.MinimumSize = New System.Drawing.Size(68, 21)
        Me.cboCOType.Name = "cboCOType"
        Me.cboCOType.ReadOnly = False
        Me.cboCOType.Size = New System.Drawing.Size(68, 21)
        Me.cboCOType.TabIndex = 824
        Me.cboCOType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdHelpBaseCO
        '
        Me.cmdHelpBaseCO.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpBaseCO.Image = CType(resources.GetObject("cmdHelpBaseCO.Image"), System.Drawing.Image)
        Me.cmdHelpBaseCO.Location = New System.Drawing.Point(359, 5)
        Me.cmdHelpBaseCO.Name = "cmdHelpBaseCO"
        Me.cmdHelpBaseCO.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpBaseCO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpBaseCO.TabIndex = 823
        Me.cmdHelpBaseCO.TabStop = False
        '
        'lblXCombustionCO
        '
        Me.lblXCombustionCO.AutoSize = True
        Me.lblXCombustionCO.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXCombustionCO.Location = New System.Drawing.Point(5, 3)
        Me.lblXCombustionCO.Name = "lblXCombustionCO"
        Me.lblXCombustionCO.Size = New System.Drawing.Size(95, 13)
        Me.lblXCombustionCO.TabIndex = 57
        Me.lblXCombustionCO.Text = "Carbon monoxyde"
        '
        'txtBaseCO
        '
        Me.txtBaseCO.Location = New System.Drawing.Point(264, 0)
        Me.txtBaseCO.Name = "txtBaseCO"
        Me.txtBaseCO.Size = New System.Drawing.Size(90, 20)
        Me.txtBaseCO.TabIndex = 1
        Me.txtBaseCO.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelFlueGasFinalTemperature
        '
        Me.PanelFlueGasFinalTemperature.Controls.Add(Me.ucCoolFlueGasFinalTemperatureUnit)
        Me.PanelFlueGasFinalTemperature.Controls.Add(Me.cmdHelpFlueGasFinalTemp)
        Me.PanelFlueGasFinalTemperature.Controls.Add(Me.lblXFluegasTemperatureAfter)
        Me.PanelFlueGasFinalTemperature.Controls.Add(Me.txtBaseFlueGasFinalTemperature)
        Me.PanelFlueGasFinalTemperature.Location = New System.Drawing.Point(0, 93)
        Me.PanelFlueGasFinalTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelFlueGasFinalTemperature.Name = "PanelFlueGasFinalTemperature"
        Me.PanelFlueGasFinalTemperature.Size = New System.Drawing.Size(377, 20)
        Me.PanelFlueGasFinalTemperature.TabIndex = 825
        '
        'ucCoolFlueGasFinalTemperatureUnit
        '
        Me.ucCoolFlueGasFinalTemperatureUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.CalculatedInput
        Me.ucCoolFlueGasFinalTemperatureUnit.ConserveDefaultValue = False
        Me.ucCoolFlueGasFinalTemperatureUnit.DefaultValue = "°C"
        Me.ucCoolFlueGasFinalTemperatureUnit.IgnoreComboBox = False
        Me.ucCoolFlueGasFinalTemperatureUnit.Location = New System.Drawing.Point(195, 0)
        Me.ucCoolFlueGasFinalTemperatureUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolFlueGasFinalTemperatureUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolFlueGasFinalTemperatureUnit.Name = "ucCoolFlueGasFinalTemperatureUnit"
        Me.ucCoolFlueGasFinalTemperatureUnit.ReadOnly = False
        Me.ucCoolFlueGasFinalTemperatureUnit.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolFlueGasFinalTemperatureUnit.TabIndex = 824
        Me.ucCoolFlueGasFinalTemperatureUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdHelpFlueGasFinalTemp
        '
        Me.cmdHelpFlueGasFinalTemp.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpFlueGasFinalTemp.Image = CType(resources.GetObject("cmdHelpFlueGasFinalTemp.Image"), System.Drawing.Image)
        Me.cmdHelpFlueGasFinalTemp.Location = New System.Drawing.Point(359, 5)
        Me.cmdHelpFlueGasFinalTemp.Name = "cmdHelpFlueGasFinalTemp"
        Me.cmdHelpFlueGasFinalTemp.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpFlueGasFinalTemp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpFlueGasFinalTemp.TabIndex = 823
        Me.cmdHelpFlueGasFinalTemp.TabStop = False
        '
        'lblXFluegasTemperatureAfter
        '
        Me.lblXFluegasTemperatureAfter.AutoSize = True
        Me.lblXFluegasTemperatureAfter.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXFluegasTemperatureAfter.Location = New System.Drawing.Point(5, 3)
        Me.lblXFluegasTemperatureAfter.Name = "lblXFluegasTemperatureAfter"
        Me.lblXFluegasTemperatureAfter.Size = New System.Drawing.Size(98, 13)
        Me.lblXFluegasTemperatureAfter.TabIndex = 57
        Me.lblXFluegasTemperatureAfter.Text = "Température finale"
        '
        'txtBaseFlueGasFinalTemperature
        '
        Me.txtBaseFlueGasFinalTemperature.Location = New System.Drawing.Point(264, 0)
        Me.txtBaseFlueGasFinalTemperature.Name = "txtBaseFlueGasFinalTemperature"
        Me.txtBaseFlueGasFinalTemperature.Size = New System.Drawing.Size(90, 20)
        Me.txtBaseFlueGasFinalTemperature.TabIndex = 1
        Me.txtBaseFlueGasFinalTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UcCollapsiblePanel4
        '
        Me.UcCollapsiblePanel4.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel4.CalculateDPIOffSet = False
        Me.UcCollapsiblePanel4.CanCopyImage = True
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel2)
        Me.UcCollapsiblePanel4.Controls.Add(Me.PanelBoilerCapacity)
        Me.UcCollapsiblePanel4.Controls.Add(Me.PanelSteamProduction)
        Me.UcCollapsiblePanel4.Controls.Add(Me.PanelOperatingHours)
        Me.UcCollapsiblePanel4.Controls.Add(Me.PanelFuelType)
        Me.UcCollapsiblePanel4.Curvature = 10
        Me.UcCollapsiblePanel4.CurveMode = CustomPanelControl.CornerCurveMode.BottomLeftBottomRightCurve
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
        Me.UcCollapsiblePanel4.HeaderIcon = Nothing
        Me.UcCollapsiblePanel4.HeaderTitle = "General Description"
        Me.UcCollapsiblePanel4.IsCollapisble = False
        Me.UcCollapsiblePanel4.IsExpanded = True
        Me.UcCollapsiblePanel4.Location = New System.Drawing.Point(829, 283)
        Me.UcCollapsiblePanel4.MarginCol1 = 343
        Me.UcCollapsiblePanel4.MarginCol2 = 472
        Me.UcCollapsiblePanel4.MarginCol3 = 621
        Me.UcCollapsiblePanel4.MarginCol4 = 700
        Me.UcCollapsiblePanel4.MarginTitle = 24
        Me.UcCollapsiblePanel4.Name = "UcCollapsiblePanel4"
        Me.UcCollapsiblePanel4.ShowHelp = False
        Me.UcCollapsiblePanel4.ShowMaximize = False
        Me.UcCollapsiblePanel4.Size = New System.Drawing.Size(346, 138)
        Me.UcCollapsiblePanel4.TabIndex = 842
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.PictureBox2)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.chkProposedLoadVariation)
        Me.Panel2.Location = New System.Drawing.Point(0, 22)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(343, 21)
        Me.Panel2.TabIndex = 865
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(326, 5)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(12, 12)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 829
        Me.PictureBox2.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(5, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(217, 13)
        Me.Label2.TabIndex = 78
        Me.Label2.Text = "Utilisee pour moduler la charge de la vapeur"
        '
        'chkProposedLoadVariation
        '
        Me.chkProposedLoadVariation.AutoSize = True
        Me.chkProposedLoadVariation.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.chkProposedLoadVariation.Location = New System.Drawing.Point(272, 4)
        Me.chkProposedLoadVariation.Name = "chkProposedLoadVariation"
        Me.chkProposedLoadVariation.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkProposedLoadVariation.Size = New System.Drawing.Size(15, 14)
        Me.chkProposedLoadVariation.TabIndex = 0
        Me.chkProposedLoadVariation.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkProposedLoadVariation.UseVisualStyleBackColor = True
        '
        'PanelBoilerCapacity
        '
        Me.PanelBoilerCapacity.Controls.Add(Me.cmdHelpBoilerCapacity)
        Me.PanelBoilerCapacity.Controls.Add(Me.UcCoolBoilerCapacityUnit)
        Me.PanelBoilerCapacity.Controls.Add(Me.lblXCapacity)
        Me.PanelBoilerCapacity.Controls.Add(Me.txtBaseBoilerCapacity)
        Me.PanelBoilerCapacity.Location = New System.Drawing.Point(0, 45)
        Me.PanelBoilerCapacity.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelBoilerCapacity.Name = "PanelBoilerCapacity"
        Me.PanelBoilerCapacity.Size = New System.Drawing.Size(343, 20)
        Me.PanelBoilerCapacity.TabIndex = 5
        '
        'cmdHelpBoilerCapacity
        '
        Me.cmdHelpBoilerCapacity.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpBoilerCapacity.Image = CType(resources.GetObject("cmdHelpBoilerCapacity.Image"), System.Drawing.Image)
        Me.cmdHelpBoilerCapacity.Location = New System.Drawing.Point(326, 5)
        Me.cmdHelpBoilerCapacity.Name = "cmdHelpBoilerCapacity"
        Me.cmdHelpBoilerCapacity.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpBoilerCapacity.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpBoilerCapacity.TabIndex = 823
        Me.cmdHelpBoilerCapacity.TabStop = False
        '
        'UcCoolBoilerCapacityUnit
        '
        Me.UcCoolBoilerCapacityUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.CalculatedInput
        Me.UcCoolBoilerCapacityUnit.ConserveDefaultValue = False
        Me.UcCoolBoilerCapacityUnit.DefaultValue = "t/h"
        Me.UcCoolBoilerCapacityUnit.IgnoreComboBox = False
        Me.UcCoolBoilerCapacityUnit.Location = New System.Drawing.Point(163, 0)
        Me.UcCoolBoilerCapacityUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolBoilerCapacityUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolBoilerCapacityUnit.Name = "UcCoolBoilerCapacityUnit"
        Me.UcCoolBoilerCapacityUnit.ReadOnly = False
        Me.UcCoolBoilerCapacityUnit.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolBoilerCapacityUnit.TabIndex = 0
        Me.UcCoolBoilerCapacityUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXCapacity
        '
        Me.lblXCapacity.AutoSize = True
        Me.lblXCapacity.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXCapacity.Location = New System.Drawing.Point(5, 3)
        Me.lblXCapacity.Name = "lblXCapacity"
        Me.lblXCapacity.Size = New System.Drawing.Size(49, 13)
        Me.lblXCapacity.TabIndex = 57
        Me.lblXCapacity.Text = "Capacité"
        '
        'txtBaseBoilerCapacity
        '
        Me.txtBaseBoilerCapacity.Location = New System.Drawing.Point(232, 0)
        Me.txtBaseBoilerCapacity.Name = "txtBaseBoilerCapacity"
        Me.txtBaseBoilerCapacity.Size = New System.Drawing.Size(90, 20)
        Me.txtBaseBoilerCapacity.TabIndex = 1
        Me.txtBaseBoilerCapacity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelSteamProduction
        '
        Me.PanelSteamProduction.Controls.Add(Me.cmdHelpSteamProduction)
        Me.PanelSteamProduction.Controls.Add(Me.ucCoolSteamProductionUnit)
        Me.PanelSteamProduction.Controls.Add(Me.lblXSteamProduced)
        Me.PanelSteamProduction.Controls.Add(Me.txtBaseSteamProduced)
        Me.PanelSteamProduction.Location = New System.Drawing.Point(0, 68)
        Me.PanelSteamProduction.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelSteamProduction.Name = "PanelSteamProduction"
        Me.PanelSteamProduction.Size = New System.Drawing.Size(343, 20)
        Me.PanelSteamProduction.TabIndex = 824
        '
        'cmdHelpSteamProduction
        '
        Me.cmdHelpSteamProduction.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpSteamProduction.Image = CType(resources.GetObject("cmdHelpSteamProduction.Image"), System.Drawing.Image)
        Me.cmdHelpSteamProduction.Location = New System.Drawing.Point(326, 5)
        Me.cmdHelpSteamProduction.Name = "cmdHelpSteamProduction"
        Me.cmdHelpSteamProduction.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpSteamProduction.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpSteamProduction.TabIndex = 823
        Me.cmdHelpSteamProduction.TabStop = False
        '
        'ucCoolSteamProductionUnit
        '
        Me.ucCoolSteamProductionUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.CalculatedInput
        Me.ucCoolSteamProductionUnit.ConserveDefaultValue = False
        Me.ucCoolSteamProductionUnit.DefaultValue = "t/h"
        Me.ucCoolSteamProductionUnit.IgnoreComboBox = False
        Me.ucCoolSteamProductionUnit.Location = New System.Drawing.Point(163, 0)
        Me.ucCoolSteamProductionUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolSteamProductionUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolSteamProductionUnit.Name = "ucCoolSteamProductionUnit"
        Me.ucCoolSteamProductionUnit.ReadOnly = False
        Me.ucCoolSteamProductionUnit.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolSteamProductionUnit.TabIndex = 0
        Me.ucCoolSteamProductionUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXSteamProduced
        '
        Me.lblXSteamProduced.AutoSize = True
        Me.lblXSteamProduced.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXSteamProduced.Location = New System.Drawing.Point(5, 3)
        Me.lblXSteamProduced.Name = "lblXSteamProduced"
        Me.lblXSteamProduced.Size = New System.Drawing.Size(95, 13)
        Me.lblXSteamProduced.TabIndex = 57
        Me.lblXSteamProduced.Text = "Production vapeur"
        '
        'txtBaseSteamProduced
        '
        Me.txtBaseSteamProduced.Location = New System.Drawing.Point(232, 0)
        Me.txtBaseSteamProduced.Name = "txtBaseSteamProduced"
        Me.txtBaseSteamProduced.Size = New System.Drawing.Size(90, 20)
        Me.txtBaseSteamProduced.TabIndex = 1
        Me.txtBaseSteamProduced.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelOperatingHours
        '
        Me.PanelOperatingHours.Controls.Add(Me.ucCoolOperatingHoursUnit)
        Me.PanelOperatingHours.Controls.Add(Me.cmdHelpOperatingHours)
        Me.PanelOperatingHours.Controls.Add(Me.lblXOperatingHours)
        Me.PanelOperatingHours.Controls.Add(Me.txtBaseOperatingHours)
        Me.PanelOperatingHours.Location = New System.Drawing.Point(0, 91)
        Me.PanelOperatingHours.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelOperatingHours.Name = "PanelOperatingHours"
        Me.PanelOperatingHours.Size = New System.Drawing.Size(343, 20)
        Me.PanelOperatingHours.TabIndex = 824
        '
        'ucCoolOperatingHoursUnit
        '
        Me.ucCoolOperatingHoursUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.CalculatedInput
        Me.ucCoolOperatingHoursUnit.ConserveDefaultValue = False
        Me.ucCoolOperatingHoursUnit.DefaultValue = "h/yr"
        Me.ucCoolOperatingHoursUnit.IgnoreComboBox = False
        Me.ucCoolOperatingHoursUnit.Location = New System.Drawing.Point(163, 0)
        Me.ucCoolOperatingHoursUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolOperatingHoursUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolOperatingHoursUnit.Name = "ucCoolOperatingHoursUnit"
        Me.ucCoolOperatingHoursUnit.ReadOnly = True
        Me.ucCoolOperatingHoursUnit.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolOperatingHoursUnit.TabIndex = 824
        Me.ucCoolOperatingHoursUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdHelpOperatingHours
        '
        Me.cmdHelpOperatingHours.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpOperatingHours.Image = CType(resources.GetObject("cmdHelpOperatingHours.Image"), System.Drawing.Image)
        Me.cmdHelpOperatingHours.Location = New System.Drawing.Point(326, 5)
        Me.cmdHelpOperatingHours.Name = "cmdHelpOperatingHours"
        Me.cmdHelpOperatingHours.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpOperatingHours.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpOperatingHours.TabIndex = 823
        Me.cmdHelpOperatingHours.TabStop = False
        '
        'lblXOperatingHours
        '
        Me.lblXOperatingHours.AutoSize = True
        Me.lblXOperatingHours.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXOperatingHours.Location = New System.Drawing.Point(5, 3)
        Me.lblXOperatingHours.Name = "lblXOperatingHours"
        Me.lblXOperatingHours.Size = New System.Drawing.Size(137, 13)
        Me.lblXOperatingHours.TabIndex = 57
        Me.lblXOperatingHours.Text = "Heures  de fonctionnement"
        '
        'txtBaseOperatingHours
        '
        Me.txtBaseOperatingHours.Location = New System.Drawing.Point(232, 0)
        Me.txtBaseOperatingHours.Name = "txtBaseOperatingHours"
        Me.txtBaseOperatingHours.Size = New System.Drawing.Size(90, 20)
        Me.txtBaseOperatingHours.TabIndex = 1
        Me.txtBaseOperatingHours.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelFuelType
        '
        Me.PanelFuelType.Controls.Add(Me.cmdHelpFuelType)
        Me.PanelFuelType.Controls.Add(Me.cmdBaseShowGeneralInfo)
        Me.PanelFuelType.Controls.Add(Me.cboBaseFuelType)
        Me.PanelFuelType.Controls.Add(Me.lblXFuelType)
        Me.PanelFuelType.Location = New System.Drawing.Point(0, 114)
        Me.PanelFuelType.Name = "PanelFuelType"
        Me.PanelFuelType.Size = New System.Drawing.Size(343, 21)
        Me.PanelFuelType.TabIndex = 4
        '
        'cmdHelpFuelType
        '
        Me.cmdHelpFuelType.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpFuelType.Image = CType(resources.GetObject("cmdHelpFuelType.Image"), System.Drawing.Image)
        Me.cmdHelpFuelType.Location = New System.Drawing.Point(326, 5)
        Me.cmdHelpFuelType.Name = "cmdHelpFuelType"
        Me.cmdHelpFuelType.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpFuelType.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpFuelType.TabIndex = 825
        Me.cmdHelpFuelType.TabStop = False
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
        Me.cmdBaseShowGeneralInfo.Location = New System.Drawing.Point(300, 0)
        Me.cmdBaseShowGeneralInfo.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdBaseShowGeneralInfo.Name = "cmdBaseShowGeneralInfo"
        Me.cmdBaseShowGeneralInfo.Size = New System.Drawing.Size(22, 22)
        Me.cmdBaseShowGeneralInfo.TabIndex = 824
        Me.cmdBaseShowGeneralInfo.UseVisualStyleBackColor = True
        '
        'cboBaseFuelType
        '
        Me.cboBaseFuelType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseFuelType.DropDownWidth = 152
        Me.cboBaseFuelType.FormattingEnabled = True
        Me.cboBaseFuelType.Location = New System.Drawing.Point(163, 0)
        Me.cboBaseFuelType.Name = "cboBaseFuelType"
        Me.cboBaseFuelType.Size = New System.Drawing.Size(129, 21)
        Me.cboBaseFuelType.TabIndex = 823
        '
        'lblXFuelType
        '
        Me.lblXFuelType.AutoSize = True
        Me.lblXFuelType.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXFuelType.Location = New System.Drawing.Point(5, 4)
        Me.lblXFuelType.Name = "lblXFuelType"
        Me.lblXFuelType.Size = New System.Drawing.Size(105, 13)
        Me.lblXFuelType.TabIndex = 56
        Me.lblXFuelType.Text = "Type de combustible"
        '
        'frmDiagramViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = Global.GalviNor.Integration.Framework.My.Resources.ImagesEquipment.boiler1_4
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(1184, 631)
        Me.Controls.Add(Me.rbShowProposed)
        Me.Controls.Add(Me.rbShowBase)
        Me.Controls.Add(Me.UcEquipmentBar1)
        Me.Controls.Add(Me.LblDeaeratorName)
        Me.Controls.Add(Me.LblBoilerName)
        Me.Controls.Add(Me.UcCollapsiblePanel8)
        Me.Controls.Add(Me.UcCollapsiblePanel7)
        Me.Controls.Add(Me.UcCollapsiblePanel6)
        Me.Controls.Add(Me.UcCollapsiblePanel5)
        Me.Controls.Add(Me.UcCollapsiblePanel3)
        Me.Controls.Add(Me.UcCollapsiblePanel2)
        Me.Controls.Add(Me.UcCollapsiblePanel1)
        Me.Controls.Add(Me.UcCollapsiblePanel4)
        Me.Controls.Add(Me.MenuStrip1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDiagramViewer"
        Me.Text = "Diagram Viewer - Name"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.UcCollapsiblePanel8.ResumeLayout(False)
        Me.PanelBlowdownRate.ResumeLayout(False)
        Me.PanelBlowdownRate.PerformLayout()
        CType(Me.cmdHelpBlowdownRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanel7.ResumeLayout(False)
        Me.PanelMakeupWaterInitialTemperature.ResumeLayout(False)
        Me.PanelMakeupWaterInitialTemperature.PerformLayout()
        CType(Me.cmdHelpMakeupWaterInitialTemp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelPercentageOfMakeupWater.ResumeLayout(False)
        Me.PanelPercentageOfMakeupWater.PerformLayout()
        CType(Me.cmdHelpPercentageOfMakeupWater, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelViewHeatRecoverySequence.ResumeLayout(False)
        Me.PanelViewHeatRecoverySequence.PerformLayout()
        CType(Me.cmdHelpViewHeatRecoverySequence, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanel6.ResumeLayout(False)
        Me.PanelCombustionAirInitialTemperature.ResumeLayout(False)
        Me.PanelCombustionAirInitialTemperature.PerformLayout()
        CType(Me.cmdHelpCombustionAirInitialTemp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelRelativeHumidityAtInitialTemperature.ResumeLayout(False)
        Me.PanelRelativeHumidityAtInitialTemperature.PerformLayout()
        CType(Me.cmdHelpRelativeHumidityAtInitialTemp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelAirPreheatingSequence.ResumeLayout(False)
        Me.PanelAirPreheatingSequence.PerformLayout()
        CType(Me.cmdHelpAirPreheatingSequence, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanel5.ResumeLayout(False)
        Me.PanelCondensateReturnTemperature.ResumeLayout(False)
        Me.PanelCondensateReturnTemperature.PerformLayout()
        CType(Me.cmdHelpCondensateReturnTemp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanel3.ResumeLayout(False)
        Me.PanelRadioBase.ResumeLayout(False)
        Me.PanelRadioBase.PerformLayout()
        Me.PanelDeaeratorName.ResumeLayout(False)
        Me.PanelDeaeratorName.PerformLayout()
        CType(Me.cmdHelpDeaeratorName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDeaeratorOperatingPressure.ResumeLayout(False)
        Me.PanelDeaeratorOperatingPressure.PerformLayout()
        CType(Me.cmdHelpDeaeratorOperatingPressure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDeaeratorOperatingTemperature.ResumeLayout(False)
        Me.PanelDeaeratorOperatingTemperature.PerformLayout()
        CType(Me.cmdHelpDeaeratorOperatingTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFeedwaterName.ResumeLayout(False)
        Me.PanelFeedwaterName.PerformLayout()
        CType(Me.cmdHelpFeedwaterName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelOperatingTemperature.ResumeLayout(False)
        Me.PanelOperatingTemperature.PerformLayout()
        CType(Me.cmdHelpOperatingPressure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSuperheat.ResumeLayout(False)
        Me.PanelSuperheat.PerformLayout()
        CType(Me.cmdHelpSuperHeat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSaturationTemperature.ResumeLayout(False)
        Me.PanelSaturationTemperature.PerformLayout()
        CType(Me.cmdHelpSteamTemp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanel1.ResumeLayout(False)
        Me.PanelEcomonizerForFeedwaterPreheating.ResumeLayout(False)
        Me.PanelEcomonizerForFeedwaterPreheating.PerformLayout()
        CType(Me.cmdHelpEconomizerForFeedwaterPreheating, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelTemperatureBeforeFeedwaterEconomizer.ResumeLayout(False)
        Me.PanelTemperatureBeforeFeedwaterEconomizer.PerformLayout()
        CType(Me.cmdHelpTempBeforeFeedwaterEconomizer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFlueGasTemperatureBeforeAirHeater.ResumeLayout(False)
        Me.PanelFlueGasTemperatureBeforeAirHeater.PerformLayout()
        CType(Me.cmdHelpFlueGasTempBeforeAirHeater, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFlueGasO2.ResumeLayout(False)
        Me.PanelFlueGasO2.PerformLayout()
        CType(Me.cmdHelpBaseExcessAir, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFlueGasCO.ResumeLayout(False)
        Me.PanelFlueGasCO.PerformLayout()
        CType(Me.cmdHelpBaseCO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFlueGasFinalTemperature.ResumeLayout(False)
        Me.PanelFlueGasFinalTemperature.PerformLayout()
        CType(Me.cmdHelpFlueGasFinalTemp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanel4.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBoilerCapacity.ResumeLayout(False)
        Me.PanelBoilerCapacity.PerformLayout()
        CType(Me.cmdHelpBoilerCapacity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSteamProduction.ResumeLayout(False)
        Me.PanelSteamProduction.PerformLayout()
        CType(Me.cmdHelpSteamProduction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelOperatingHours.ResumeLayout(False)
        Me.PanelOperatingHours.PerformLayout()
        CType(Me.cmdHelpOperatingHours, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFuelType.ResumeLayout(False)
        Me.PanelFuelType.PerformLayout()
        CType(Me.cmdHelpFuelType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
