Imports GalviNor.Integration.Framework.BaseFramework.CustomControl

Partial Class frmDiagramViewerComp
    Inherits System.Windows.Forms.Form

    '<CODEGEN: La déclaration de procédure suivante est requise par le Concepteur Windows Form>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDiagramViewerComp))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.TextBox
        Me.rbShowProposed = New System.Windows.Forms.RadioButton
        Me.rbShowBase = New System.Windows.Forms.RadioButton
        Me.UcCollapsiblePanelReduction = New UcCollapsiblePanel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.UcCoolCombobox5 = New UcCoolCombobox
        Me.tbProposedAirLeakReduction = New System.Windows.Forms.TextBox
        Me.cmdHelpLeakReductionRelativeToBaseCase = New System.Windows.Forms.PictureBox
        Me.LabelAirLeakReduction = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.UcCoolCombobox6 = New UcCoolCombobox
        Me.tbProposedUnregulatedGasUsageReduction = New System.Windows.Forms.TextBox
        Me.cmdHelpUnregulatedAirGasUsageReduction = New System.Windows.Forms.PictureBox
        Me.LabelUnregulatedGasUsageReduction = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.UcCoolCombobox7 = New UcCoolCombobox
        Me.tbProposedRegulatedGasUsageReduction = New System.Windows.Forms.TextBox
        Me.cmdHelpAirGasUsageReduction = New System.Windows.Forms.PictureBox
        Me.LabelRegulatedGasUsageReduction = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.UcCoolCombobox8 = New UcCoolCombobox
        Me.cmdHelpUnregulatedAirGasUsage = New System.Windows.Forms.PictureBox
        Me.LabelUnregulatedGasUsage = New System.Windows.Forms.Label
        Me.tbProposedUnregulatedGasUsage = New System.Windows.Forms.TextBox
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.cbProposedBasedOnBaseCase = New System.Windows.Forms.CheckBox
        Me.cmdHelpProposedBaseOnBaseCase = New System.Windows.Forms.PictureBox
        Me.LabelProposedBasedOnBaseCase = New System.Windows.Forms.Label
        Me.UcCollapsiblePanelOutput = New UcCollapsiblePanel
        Me.PanelDischargePressure = New System.Windows.Forms.Panel
        Me.cmdHelpCompressorDischargePressure = New System.Windows.Forms.PictureBox
        Me.UcCoolDischargePressure = New UcCoolCombobox
        Me.lbBaseCompressorDischargePressure = New System.Windows.Forms.Label
        Me.tbBaseDischargePressure = New System.Windows.Forms.TextBox
        Me.PanelDischargeTemperature = New System.Windows.Forms.Panel
        Me.cmdHelpCompressorDischargeTemperature = New System.Windows.Forms.PictureBox
        Me.UcCoolCompressorDischargeTemperature = New UcCoolCombobox
        Me.LabelDischargeTemperature = New System.Windows.Forms.Label
        Me.tbBaseCompressorDischargeTemperature = New System.Windows.Forms.TextBox
        Me.PanelPressureDropInIntercooler = New System.Windows.Forms.Panel
        Me.UcCoolPressureDropInIntercooler = New UcCoolCombobox
        Me.tbBasePressureDropInIntercooler = New System.Windows.Forms.TextBox
        Me.cmdHelpPressureDropInIntercoolers = New System.Windows.Forms.PictureBox
        Me.LabelPressureDropInIntercooler = New System.Windows.Forms.Label
        Me.UcCollapsiblePanelCondition = New UcCollapsiblePanel
        Me.PanelAirLeakPerc = New System.Windows.Forms.Panel
        Me.UcCoolCombobox4 = New UcCoolCombobox
        Me.tbBaseAverageAirLeakPerc = New System.Windows.Forms.TextBox
        Me.cmdHelpAverageAirGasLeakPourc = New System.Windows.Forms.PictureBox
        Me.LabelAirLeakPerc = New System.Windows.Forms.Label
        Me.PanelPourcentageTimeStop = New System.Windows.Forms.Panel
        Me.UcCoolCombobox2 = New UcCoolCombobox
        Me.tbBasePercentageTimeStop = New System.Windows.Forms.TextBox
        Me.cmdHelpPercentageTimeStop = New System.Windows.Forms.PictureBox
        Me.LabelPourcentageTimeStop = New System.Windows.Forms.Label
        Me.PanelAverageLoad = New System.Windows.Forms.Panel
        Me.UcCoolCombobox1 = New UcCoolCombobox
        Me.tbBaseAverageLoad = New System.Windows.Forms.TextBox
        Me.cmdHelpAverageLoadDuringOperation = New System.Windows.Forms.PictureBox
        Me.LabelAverageLoad = New System.Windows.Forms.Label
        Me.PanelOperatingHours = New System.Windows.Forms.Panel
        Me.ucCoolOperatingHoursUnit = New UcCoolCombobox
        Me.cmdHelpOperatingHoursPerPeriod = New System.Windows.Forms.PictureBox
        Me.LabelOperatingHours = New System.Windows.Forms.Label
        Me.tbBaseOperatingHours = New System.Windows.Forms.TextBox
        Me.UcCollapsiblePanelCoolingType = New UcCollapsiblePanel
        Me.PanelOilReturnTemperature = New System.Windows.Forms.Panel
        Me.UcCoolOilReturnTemperature = New UcCoolCombobox
        Me.cmdHelpOilReturnTemperature = New System.Windows.Forms.PictureBox
        Me.LabelOilReturnTemperature = New System.Windows.Forms.Label
        Me.tbBaseOilReturnTemperature = New System.Windows.Forms.TextBox
        Me.PanelCoolingSystem = New System.Windows.Forms.Panel
        Me.cmdBaseShowCoolingSystem = New System.Windows.Forms.Button
        Me.cmdBaseEdit = New System.Windows.Forms.Button
        Me.cboBaseCoolingSystem = New System.Windows.Forms.ComboBox
        Me.LabelCoolingSystem = New System.Windows.Forms.Label
        Me.PanelTemperatureAfterIntercoolers = New System.Windows.Forms.Panel
        Me.UcCoolTemperatureAfterIntercoolers = New UcCoolCombobox
        Me.LabelTemperatureAfterIntercoolers = New System.Windows.Forms.Label
        Me.tbBaseTemperatureAfterIntercoolers = New System.Windows.Forms.TextBox
        Me.PanelTemperatureAfterAftercooler = New System.Windows.Forms.Panel
        Me.UcCoolTemperatureAfterAftercooler = New UcCoolCombobox
        Me.LabelTemperatureAfterAftercooler = New System.Windows.Forms.Label
        Me.tbBaseTemperatureAfterAftercooler = New System.Windows.Forms.TextBox
        Me.PanelCoolingType = New System.Windows.Forms.Panel
        Me.cboBaseCoolingType = New System.Windows.Forms.ComboBox
        Me.LabelCoolingType = New System.Windows.Forms.Label
        Me.PanelCoolerStage = New System.Windows.Forms.Panel
        Me.cboCoolerStage = New System.Windows.Forms.ComboBox
        Me.LabelCoolerStage = New System.Windows.Forms.Label
        Me.UcCollapsiblePanelInput = New UcCollapsiblePanel
        Me.PanelInitialPressure = New System.Windows.Forms.Panel
        Me.cmdHelpCompressorInletPressure = New System.Windows.Forms.PictureBox
        Me.UcCoolInitialPressure = New UcCoolCombobox
        Me.LabelInitialPressure = New System.Windows.Forms.Label
        Me.tbBaseInitialPressure = New System.Windows.Forms.TextBox
        Me.PanelAmbiantAirTemperature = New System.Windows.Forms.Panel
        Me.cmdHelpAmbientAirGasTemperature = New System.Windows.Forms.PictureBox
        Me.UcCoolAmbientAirTemperature = New UcCoolCombobox
        Me.LabelAmbiantAirTemperature = New System.Windows.Forms.Label
        Me.tbBaseAmbiantAirTemperature = New System.Windows.Forms.TextBox
        Me.PanelPressureDropInletFilter = New System.Windows.Forms.Panel
        Me.cmdHelpPressureDropInInletFilter = New System.Windows.Forms.PictureBox
        Me.UcCoolPressureDropInletFilter = New UcCoolCombobox
        Me.LabelPressureDropInletFilter = New System.Windows.Forms.Label
        Me.tbBasePressureDropInletFilter = New System.Windows.Forms.TextBox
        Me.PanelCompressibilityFactor = New System.Windows.Forms.Panel
        Me.cmdHelpCompressibilityFactor = New System.Windows.Forms.PictureBox
        Me.LabelCompressibilityFactor = New System.Windows.Forms.Label
        Me.tbBaseCompressibilityFactor = New System.Windows.Forms.TextBox
        Me.PanelGazType = New System.Windows.Forms.Panel
        Me.rbBaseOtherGas = New System.Windows.Forms.RadioButton
        Me.rbBaseAir = New System.Windows.Forms.RadioButton
        Me.cmdHelpGasType = New System.Windows.Forms.PictureBox
        Me.LabelGazType = New System.Windows.Forms.Label
        Me.PanelSpecificHeatRatio = New System.Windows.Forms.Panel
        Me.cmdHelpSpecificHeatRatio = New System.Windows.Forms.PictureBox
        Me.LabelSpecificHeatRatio = New System.Windows.Forms.Label
        Me.tbBaseSpecificHeatRatio = New System.Windows.Forms.TextBox
        Me.PanelMolecularWeight = New System.Windows.Forms.Panel
        Me.cmdHelpMolecularWeight = New System.Windows.Forms.PictureBox
        Me.UcCoolMolarWeight = New UcCoolCombobox
        Me.LabelMolecularWeight = New System.Windows.Forms.Label
        Me.tbBaseMolecularWeight = New System.Windows.Forms.TextBox
        Me.UcCollapsiblePanelGeneralDescription = New UcCollapsiblePanel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.UcCoolCombobox3 = New UcCoolCombobox
        Me.cmdHelpPolytropicEfficiencyAtFullLoad = New System.Windows.Forms.PictureBox
        Me.LabelPolytropicEfficiency = New System.Windows.Forms.Label
        Me.tbBasePolytropicEfficiency = New System.Windows.Forms.TextBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.cboBaseModulationStrategy = New System.Windows.Forms.ComboBox
        Me.cmdHelpModulationStrategy = New System.Windows.Forms.PictureBox
        Me.LabelModulationStrategy = New System.Windows.Forms.Label
        Me.PanelCalculationMethod = New System.Windows.Forms.Panel
        Me.cboBaseCalculationMethod = New System.Windows.Forms.ComboBox
        Me.cmdHelpCalculationMethodBasedOn = New System.Windows.Forms.PictureBox
        Me.LabelCalculationMethod = New System.Windows.Forms.Label
        Me.PanelCompressorCapacity = New System.Windows.Forms.Panel
        Me.cmdHelpCompressorCapacity = New System.Windows.Forms.PictureBox
        Me.UcCoolCompressorCapacity = New UcCoolCombobox
        Me.LabelCompressorCapacity = New System.Windows.Forms.Label
        Me.tbBaseCompressorCapacity = New System.Windows.Forms.TextBox
        Me.PanelMechanicalLosses = New System.Windows.Forms.Panel
        Me.UcCoolMecanicalLosses = New UcCoolCombobox
        Me.cmdHelpMechanicalLosses = New System.Windows.Forms.PictureBox
        Me.LabelMechanicalLosses = New System.Windows.Forms.Label
        Me.tbBaseMechanicalLosses = New System.Windows.Forms.TextBox
        Me.PanelCompressorType = New System.Windows.Forms.Panel
        Me.cboBaseCompressorType = New System.Windows.Forms.ComboBox
        Me.cmdHelpCompressorType = New System.Windows.Forms.PictureBox
        Me.LabelCompressorType = New System.Windows.Forms.Label
        Me.PanelMotorSize = New System.Windows.Forms.Panel
        Me.UcCoolMotorSize = New UcCoolCombobox
        Me.cmdHelpMotorSize = New System.Windows.Forms.PictureBox
        Me.LabelMotorSize = New System.Windows.Forms.Label
        Me.tbBaseMotorSize = New System.Windows.Forms.TextBox
        Me.PanelNbStages = New System.Windows.Forms.Panel
        Me.cboBaseNbStages = New System.Windows.Forms.NumericUpDown
        Me.cmdHelpNumberOfStages = New System.Windows.Forms.PictureBox
        Me.LabelNbStages = New System.Windows.Forms.Label
        Me.PanelMotorEfficiency = New System.Windows.Forms.Panel
        Me.UcCoolMotorEfficiency = New UcCoolCombobox
        Me.tbBaseMotorEfficiency = New System.Windows.Forms.TextBox
        Me.cmdHelpMotorEfficiency = New System.Windows.Forms.PictureBox
        Me.LabelMotorEfficiency = New System.Windows.Forms.Label
        Me.UcEquipmentBar1 = New UcEquipmentBar
        Me.MenuStrip1.SuspendLayout()
        Me.UcCollapsiblePanelReduction.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.cmdHelpLeakReductionRelativeToBaseCase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.cmdHelpUnregulatedAirGasUsageReduction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        CType(Me.cmdHelpAirGasUsageReduction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        CType(Me.cmdHelpUnregulatedAirGasUsage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel7.SuspendLayout()
        CType(Me.cmdHelpProposedBaseOnBaseCase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanelOutput.SuspendLayout()
        Me.PanelDischargePressure.SuspendLayout()
        CType(Me.cmdHelpCompressorDischargePressure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDischargeTemperature.SuspendLayout()
        CType(Me.cmdHelpCompressorDischargeTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelPressureDropInIntercooler.SuspendLayout()
        CType(Me.cmdHelpPressureDropInIntercoolers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanelCondition.SuspendLayout()
        Me.PanelAirLeakPerc.SuspendLayout()
        CType(Me.cmdHelpAverageAirGasLeakPourc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelPourcentageTimeStop.SuspendLayout()
        CType(Me.cmdHelpPercentageTimeStop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelAverageLoad.SuspendLayout()
        CType(Me.cmdHelpAverageLoadDuringOperation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelOperatingHours.SuspendLayout()
        CType(Me.cmdHelpOperatingHoursPerPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanelCoolingType.SuspendLayout()
        Me.PanelOilReturnTemperature.SuspendLayout()
        CType(Me.cmdHelpOilReturnTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCoolingSystem.SuspendLayout()
        Me.PanelTemperatureAfterIntercoolers.SuspendLayout()
        Me.PanelTemperatureAfterAftercooler.SuspendLayout()
        Me.PanelCoolingType.SuspendLayout()
        Me.PanelCoolerStage.SuspendLayout()
        Me.UcCollapsiblePanelInput.SuspendLayout()
        Me.PanelInitialPressure.SuspendLayout()
        CType(Me.cmdHelpCompressorInletPressure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelAmbiantAirTemperature.SuspendLayout()
        CType(Me.cmdHelpAmbientAirGasTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelPressureDropInletFilter.SuspendLayout()
        CType(Me.cmdHelpPressureDropInInletFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCompressibilityFactor.SuspendLayout()
        CType(Me.cmdHelpCompressibilityFactor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelGazType.SuspendLayout()
        CType(Me.cmdHelpGasType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSpecificHeatRatio.SuspendLayout()
        CType(Me.cmdHelpSpecificHeatRatio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMolecularWeight.SuspendLayout()
        CType(Me.cmdHelpMolecularWeight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanelGeneralDescription.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.cmdHelpPolytropicEfficiencyAtFullLoad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.cmdHelpModulationStrategy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCalculationMethod.SuspendLayout()
        CType(Me.cmdHelpCalculationMethodBasedOn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCompressorCapacity.SuspendLayout()
        CType(Me.cmdHelpCompressorCapacity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMechanicalLosses.SuspendLayout()
        CType(Me.cmdHelpMechanicalLosses, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCompressorType.SuspendLayout()
        CType(Me.cmdHelpCompressorType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMotorSize.SuspendLayout()
        CType(Me.cmdHelpMotorSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelNbStages.SuspendLayout()
        CType(Me.cboBaseNbStages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdHelpNumberOfStages, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMotorEfficiency.SuspendLayout()
        CType(Me.cmdHelpMotorEfficiency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1184, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        Me.MenuStrip1.Visible = False
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.BackgroundImage = Global.GalviNor.Integration.Framework.My.Resources.ImagesEquipment.compresseur1_2
        Me.ToolStripMenuItem1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(127, 20)
        Me.ToolStripMenuItem1.Text = "ToolStripMenuItem1"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.BackgroundImage = Global.GalviNor.Integration.Framework.My.Resources.ImagesEquipment.compresseur2_2
        Me.ToolStripMenuItem2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(127, 20)
        Me.ToolStripMenuItem2.Text = "ToolStripMenuItem2"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(697, 355)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 857
        Me.Label2.Text = "Aftercooler"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(544, 445)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 13)
        Me.Label3.TabIndex = 858
        Me.Label3.Text = "Intercooler(s)"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(516, 92)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 13)
        Me.Label4.TabIndex = 859
        Me.Label4.Text = "Tour de refroidissement"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(536, 582)
        Me.Label1.Name = "Label1"
        Me.Label1.ReadOnly = True
        Me.Label1.Size = New System.Drawing.Size(76, 20)
        Me.Label1.TabIndex = 860
        Me.Label1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'rbShowProposed
        '
        Me.rbShowProposed.AutoSize = True
        Me.rbShowProposed.BackColor = System.Drawing.Color.Transparent
        Me.rbShowProposed.Location = New System.Drawing.Point(1076, 5)
        Me.rbShowProposed.Name = "rbShowProposed"
        Me.rbShowProposed.Size = New System.Drawing.Size(96, 17)
        Me.rbShowProposed.TabIndex = 862
        Me.rbShowProposed.TabStop = True
        Me.rbShowProposed.Text = "Proposed case"
        Me.rbShowProposed.UseVisualStyleBackColor = False
        '
        'rbShowBase
        '
        Me.rbShowBase.AutoSize = True
        Me.rbShowBase.BackColor = System.Drawing.Color.Transparent
        Me.rbShowBase.Location = New System.Drawing.Point(968, 5)
        Me.rbShowBase.Name = "rbShowBase"
        Me.rbShowBase.Size = New System.Drawing.Size(75, 17)
        Me.rbShowBase.TabIndex = 861
        Me.rbShowBase.TabStop = True
        Me.rbShowBase.Text = "Base case"
        Me.rbShowBase.UseVisualStyleBackColor = False
        '
        'UcCollapsiblePanelReduction
        '
        Me.UcCollapsiblePanelReduction.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelReduction.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelReduction.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanelReduction.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanelReduction.CalculateDPIOffSet = False
        Me.UcCollapsiblePanelReduction.CanCopyImage = True
        Me.UcCollapsiblePanelReduction.Controls.Add(Me.Panel1)
        Me.UcCollapsiblePanelReduction.Controls.Add(Me.Panel2)
        Me.UcCollapsiblePanelReduction.Controls.Add(Me.Panel5)
        Me.UcCollapsiblePanelReduction.Controls.Add(Me.Panel6)
        Me.UcCollapsiblePanelReduction.Curvature = 10
        Me.UcCollapsiblePanelReduction.CurveMode = CustomPanelControl.CornerCurveMode.HighLeft_HighRight_LOWLEFT_LOWRIGHT
        Me.UcCollapsiblePanelReduction.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanelReduction.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.UcCollapsiblePanelReduction.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanelReduction.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelReduction.HeaderCol1 = ""
        Me.UcCollapsiblePanelReduction.HeaderCol2 = ""
        Me.UcCollapsiblePanelReduction.HeaderCol3 = ""
        Me.UcCollapsiblePanelReduction.HeaderCol4 = ""
        Me.UcCollapsiblePanelReduction.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanelReduction.HeaderHeight = 20
        Me.UcCollapsiblePanelReduction.HeaderIcon = Nothing
        Me.UcCollapsiblePanelReduction.HeaderTitle = "Réduction"
        Me.UcCollapsiblePanelReduction.IsCollapisble = False
        Me.UcCollapsiblePanelReduction.IsExpanded = True
        Me.UcCollapsiblePanelReduction.Location = New System.Drawing.Point(757, 507)
        Me.UcCollapsiblePanelReduction.MarginCol1 = 343
        Me.UcCollapsiblePanelReduction.MarginCol2 = 472
        Me.UcCollapsiblePanelReduction.MarginCol3 = 621
        Me.UcCollapsiblePanelReduction.MarginCol4 = 700
        Me.UcCollapsiblePanelReduction.MarginTitle = 24
        Me.UcCollapsiblePanelReduction.Name = "UcCollapsiblePanelReduction"
        Me.UcCollapsiblePanelReduction.ShowHelp = False
        Me.UcCollapsiblePanelReduction.ShowMaximize = False
        Me.UcCollapsiblePanelReduction.Size = New System.Drawing.Size(416, 115)
        Me.UcCollapsiblePanelReduction.TabIndex = 854
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.UcCoolCombobox5)
        Me.Panel1.Controls.Add(Me.tbProposedAirLeakReduction)
        Me.Panel1.Controls.Add(Me.cmdHelpLeakReductionRelativeToBaseCase)
        Me.Panel1.Controls.Add(Me.LabelAirLeakReduction)
        Me.Panel1.Location = New System.Drawing.Point(0, 91)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(416, 20)
        Me.Panel1.TabIndex = 828
        '
        'UcCoolCombobox5
        '
        Me.UcCoolCombobox5.ColorTheme = Util.Form.ColorThemeType.TemplateDefined
        Me.UcCoolCombobox5.ConserveDefaultValue = False
        Me.UcCoolCombobox5.DefaultValue = "%"
        Me.UcCoolCombobox5.IgnoreComboBox = False
        Me.UcCoolCombobox5.Location = New System.Drawing.Point(238, 0)
        Me.UcCoolCombobox5.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCombobox5.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolCombobox5.Name = "UcCoolCombobox5"
        Me.UcCoolCombobox5.ReadOnly = True
        Me.UcCoolCombobox5.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolCombobox5.TabIndex = 827
        Me.UcCoolCombobox5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbProposedAirLeakReduction
        '
        Me.tbProposedAirLeakReduction.Location = New System.Drawing.Point(304, 0)
        Me.tbProposedAirLeakReduction.Name = "tbProposedAirLeakReduction"
        Me.tbProposedAirLeakReduction.Size = New System.Drawing.Size(90, 20)
        Me.tbProposedAirLeakReduction.TabIndex = 825
        Me.tbProposedAirLeakReduction.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdHelpLeakReductionRelativeToBaseCase
        '
        Me.cmdHelpLeakReductionRelativeToBaseCase.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpLeakReductionRelativeToBaseCase.Image = CType(resources.GetObject("cmdHelpLeakReductionRelativeToBaseCase.Image"), System.Drawing.Image)
        Me.cmdHelpLeakReductionRelativeToBaseCase.Location = New System.Drawing.Point(399, 5)
        Me.cmdHelpLeakReductionRelativeToBaseCase.Name = "cmdHelpLeakReductionRelativeToBaseCase"
        Me.cmdHelpLeakReductionRelativeToBaseCase.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpLeakReductionRelativeToBaseCase.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpLeakReductionRelativeToBaseCase.TabIndex = 823
        Me.cmdHelpLeakReductionRelativeToBaseCase.TabStop = False
        '
        'LabelAirLeakReduction
        '
        Me.LabelAirLeakReduction.AutoSize = True
        Me.LabelAirLeakReduction.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelAirLeakReduction.Location = New System.Drawing.Point(2, 3)
        Me.LabelAirLeakReduction.Name = "LabelAirLeakReduction"
        Me.LabelAirLeakReduction.Size = New System.Drawing.Size(105, 13)
        Me.LabelAirLeakReduction.TabIndex = 57
        Me.LabelAirLeakReduction.Text = "Réduction des fuites"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.UcCoolCombobox6)
        Me.Panel2.Controls.Add(Me.tbProposedUnregulatedGasUsageReduction)
        Me.Panel2.Controls.Add(Me.cmdHelpUnregulatedAirGasUsageReduction)
        Me.Panel2.Controls.Add(Me.LabelUnregulatedGasUsageReduction)
        Me.Panel2.Location = New System.Drawing.Point(0, 68)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(416, 20)
        Me.Panel2.TabIndex = 827
        '
        'UcCoolCombobox6
        '
        Me.UcCoolCombobox6.ColorTheme = Util.Form.ColorThemeType.TemplateDefined
        Me.UcCoolCombobox6.ConserveDefaultValue = False
        Me.UcCoolCombobox6.DefaultValue = "%"
        Me.UcCoolCombobox6.IgnoreComboBox = False
        Me.UcCoolCombobox6.Location = New System.Drawing.Point(238, 0)
        Me.UcCoolCombobox6.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCombobox6.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolCombobox6.Name = "UcCoolCombobox6"
        Me.UcCoolCombobox6.ReadOnly = True
        Me.UcCoolCombobox6.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolCombobox6.TabIndex = 826
        Me.UcCoolCombobox6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbProposedUnregulatedGasUsageReduction
        '
        Me.tbProposedUnregulatedGasUsageReduction.Location = New System.Drawing.Point(304, 0)
        Me.tbProposedUnregulatedGasUsageReduction.Name = "tbProposedUnregulatedGasUsageReduction"
        Me.tbProposedUnregulatedGasUsageReduction.Size = New System.Drawing.Size(90, 20)
        Me.tbProposedUnregulatedGasUsageReduction.TabIndex = 825
        Me.tbProposedUnregulatedGasUsageReduction.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdHelpUnregulatedAirGasUsageReduction
        '
        Me.cmdHelpUnregulatedAirGasUsageReduction.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpUnregulatedAirGasUsageReduction.Image = CType(resources.GetObject("cmdHelpUnregulatedAirGasUsageReduction.Image"), System.Drawing.Image)
        Me.cmdHelpUnregulatedAirGasUsageReduction.Location = New System.Drawing.Point(399, 5)
        Me.cmdHelpUnregulatedAirGasUsageReduction.Name = "cmdHelpUnregulatedAirGasUsageReduction"
        Me.cmdHelpUnregulatedAirGasUsageReduction.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpUnregulatedAirGasUsageReduction.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpUnregulatedAirGasUsageReduction.TabIndex = 823
        Me.cmdHelpUnregulatedAirGasUsageReduction.TabStop = False
        '
        'LabelUnregulatedGasUsageReduction
        '
        Me.LabelUnregulatedGasUsageReduction.AutoSize = True
        Me.LabelUnregulatedGasUsageReduction.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelUnregulatedGasUsageReduction.Location = New System.Drawing.Point(2, 3)
        Me.LabelUnregulatedGasUsageReduction.Name = "LabelUnregulatedGasUsageReduction"
        Me.LabelUnregulatedGasUsageReduction.Size = New System.Drawing.Size(212, 13)
        Me.LabelUnregulatedGasUsageReduction.TabIndex = 57
        Me.LabelUnregulatedGasUsageReduction.Text = "Réduction de la consommation non régulée"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.UcCoolCombobox7)
        Me.Panel5.Controls.Add(Me.tbProposedRegulatedGasUsageReduction)
        Me.Panel5.Controls.Add(Me.cmdHelpAirGasUsageReduction)
        Me.Panel5.Controls.Add(Me.LabelRegulatedGasUsageReduction)
        Me.Panel5.Location = New System.Drawing.Point(0, 45)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(416, 20)
        Me.Panel5.TabIndex = 826
        '
        'UcCoolCombobox7
        '
        Me.UcCoolCombobox7.ColorTheme = Util.Form.ColorThemeType.TemplateDefined
        Me.UcCoolCombobox7.ConserveDefaultValue = False
        Me.UcCoolCombobox7.DefaultValue = "%"
        Me.UcCoolCombobox7.IgnoreComboBox = False
        Me.UcCoolCombobox7.Location = New System.Drawing.Point(238, 0)
        Me.UcCoolCombobox7.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCombobox7.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolCombobox7.Name = "UcCoolCombobox7"
        Me.UcCoolCombobox7.ReadOnly = True
        Me.UcCoolCombobox7.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolCombobox7.TabIndex = 826
        Me.UcCoolCombobox7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbProposedRegulatedGasUsageReduction
        '
        Me.tbProposedRegulatedGasUsageReduction.Location = New System.Drawing.Point(304, 0)
        Me.tbProposedRegulatedGasUsageReduction.Name = "tbProposedRegulatedGasUsageReduction"
        Me.tbProposedRegulatedGasUsageReduction.Size = New System.Drawing.Size(90, 20)
        Me.tbProposedRegulatedGasUsageReduction.TabIndex = 825
        Me.tbProposedRegulatedGasUsageReduction.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdHelpAirGasUsageReduction
        '
        Me.cmdHelpAirGasUsageReduction.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpAirGasUsageReduction.Image = CType(resources.GetObject("cmdHelpAirGasUsageReduction.Image"), System.Drawing.Image)
        Me.cmdHelpAirGasUsageReduction.Location = New System.Drawing.Point(399, 5)
        Me.cmdHelpAirGasUsageReduction.Name = "cmdHelpAirGasUsageReduction"
        Me.cmdHelpAirGasUsageReduction.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpAirGasUsageReduction.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpAirGasUsageReduction.TabIndex = 823
        Me.cmdHelpAirGasUsageReduction.TabStop = False
        '
        'LabelRegulatedGasUsageReduction
        '
        Me.LabelRegulatedGasUsageReduction.AutoSize = True
        Me.LabelRegulatedGasUsageReduction.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelRegulatedGasUsageReduction.Location = New System.Drawing.Point(2, 3)
        Me.LabelRegulatedGasUsageReduction.Name = "LabelRegulatedGasUsageReduction"
        Me.LabelRegulatedGasUsageReduction.Size = New System.Drawing.Size(191, 13)
        Me.LabelRegulatedGasUsageReduction.TabIndex = 57
        Me.LabelRegulatedGasUsageReduction.Text = "Réduction de la consommation régulée"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.UcCoolCombobox8)
        Me.Panel6.Controls.Add(Me.cmdHelpUnregulatedAirGasUsage)
        Me.Panel6.Controls.Add(Me.LabelUnregulatedGasUsage)
        Me.Panel6.Controls.Add(Me.tbProposedUnregulatedGasUsage)
        Me.Panel6.Location = New System.Drawing.Point(0, 22)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(420, 20)
        Me.Panel6.TabIndex = 824
        '
        'UcCoolCombobox8
        '
        Me.UcCoolCombobox8.ColorTheme = Util.Form.ColorThemeType.TemplateDefined
        Me.UcCoolCombobox8.ConserveDefaultValue = False
        Me.UcCoolCombobox8.DefaultValue = "%"
        Me.UcCoolCombobox8.IgnoreComboBox = False
        Me.UcCoolCombobox8.Location = New System.Drawing.Point(238, 0)
        Me.UcCoolCombobox8.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCombobox8.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolCombobox8.Name = "UcCoolCombobox8"
        Me.UcCoolCombobox8.ReadOnly = True
        Me.UcCoolCombobox8.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolCombobox8.TabIndex = 827
        Me.UcCoolCombobox8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdHelpUnregulatedAirGasUsage
        '
        Me.cmdHelpUnregulatedAirGasUsage.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpUnregulatedAirGasUsage.Image = CType(resources.GetObject("cmdHelpUnregulatedAirGasUsage.Image"), System.Drawing.Image)
        Me.cmdHelpUnregulatedAirGasUsage.Location = New System.Drawing.Point(399, 5)
        Me.cmdHelpUnregulatedAirGasUsage.Name = "cmdHelpUnregulatedAirGasUsage"
        Me.cmdHelpUnregulatedAirGasUsage.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpUnregulatedAirGasUsage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpUnregulatedAirGasUsage.TabIndex = 823
        Me.cmdHelpUnregulatedAirGasUsage.TabStop = False
        '
        'LabelUnregulatedGasUsage
        '
        Me.LabelUnregulatedGasUsage.AutoSize = True
        Me.LabelUnregulatedGasUsage.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelUnregulatedGasUsage.Location = New System.Drawing.Point(2, 3)
        Me.LabelUnregulatedGasUsage.Name = "LabelUnregulatedGasUsage"
        Me.LabelUnregulatedGasUsage.Size = New System.Drawing.Size(142, 13)
        Me.LabelUnregulatedGasUsage.TabIndex = 57
        Me.LabelUnregulatedGasUsage.Text = "Utilisation de gaz non régulé"
        '
        'tbProposedUnregulatedGasUsage
        '
        Me.tbProposedUnregulatedGasUsage.Location = New System.Drawing.Point(304, 0)
        Me.tbProposedUnregulatedGasUsage.Name = "tbProposedUnregulatedGasUsage"
        Me.tbProposedUnregulatedGasUsage.Size = New System.Drawing.Size(90, 20)
        Me.tbProposedUnregulatedGasUsage.TabIndex = 1
        Me.tbProposedUnregulatedGasUsage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.cbProposedBasedOnBaseCase)
        Me.Panel7.Controls.Add(Me.cmdHelpProposedBaseOnBaseCase)
        Me.Panel7.Controls.Add(Me.LabelProposedBasedOnBaseCase)
        Me.Panel7.Location = New System.Drawing.Point(0, 22)
        Me.Panel7.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(417, 20)
        Me.Panel7.TabIndex = 828
        '
        'cbProposedBasedOnBaseCase
        '
        Me.cbProposedBasedOnBaseCase.AutoSize = True
        Me.cbProposedBasedOnBaseCase.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cbProposedBasedOnBaseCase.Location = New System.Drawing.Point(264, 3)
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
        Me.cmdHelpProposedBaseOnBaseCase.Location = New System.Drawing.Point(359, 5)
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
        'UcCollapsiblePanelOutput
        '
        Me.UcCollapsiblePanelOutput.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelOutput.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelOutput.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanelOutput.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanelOutput.CalculateDPIOffSet = False
        Me.UcCollapsiblePanelOutput.CanCopyImage = True
        Me.UcCollapsiblePanelOutput.Controls.Add(Me.PanelDischargePressure)
        Me.UcCollapsiblePanelOutput.Controls.Add(Me.PanelDischargeTemperature)
        Me.UcCollapsiblePanelOutput.Controls.Add(Me.PanelPressureDropInIntercooler)
        Me.UcCollapsiblePanelOutput.Curvature = 10
        Me.UcCollapsiblePanelOutput.CurveMode = CustomPanelControl.CornerCurveMode.HighLeft_HighRight_LOWLEFT_LOWRIGHT
        Me.UcCollapsiblePanelOutput.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanelOutput.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.UcCollapsiblePanelOutput.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanelOutput.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelOutput.HeaderCol1 = ""
        Me.UcCollapsiblePanelOutput.HeaderCol2 = ""
        Me.UcCollapsiblePanelOutput.HeaderCol3 = ""
        Me.UcCollapsiblePanelOutput.HeaderCol4 = ""
        Me.UcCollapsiblePanelOutput.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanelOutput.HeaderHeight = 20
        Me.UcCollapsiblePanelOutput.HeaderIcon = Nothing
        Me.UcCollapsiblePanelOutput.HeaderTitle = "Décharge du compresseur"
        Me.UcCollapsiblePanelOutput.IsCollapisble = False
        Me.UcCollapsiblePanelOutput.IsExpanded = True
        Me.UcCollapsiblePanelOutput.Location = New System.Drawing.Point(757, 391)
        Me.UcCollapsiblePanelOutput.MarginCol1 = 343
        Me.UcCollapsiblePanelOutput.MarginCol2 = 472
        Me.UcCollapsiblePanelOutput.MarginCol3 = 621
        Me.UcCollapsiblePanelOutput.MarginCol4 = 700
        Me.UcCollapsiblePanelOutput.MarginTitle = 24
        Me.UcCollapsiblePanelOutput.Name = "UcCollapsiblePanelOutput"
        Me.UcCollapsiblePanelOutput.ShowHelp = False
        Me.UcCollapsiblePanelOutput.ShowMaximize = False
        Me.UcCollapsiblePanelOutput.Size = New System.Drawing.Size(416, 91)
        Me.UcCollapsiblePanelOutput.TabIndex = 854
        '
        'PanelDischargePressure
        '
        Me.PanelDischargePressure.Controls.Add(Me.cmdHelpCompressorDischargePressure)
        Me.PanelDischargePressure.Controls.Add(Me.UcCoolDischargePressure)
        Me.PanelDischargePressure.Controls.Add(Me.lbBaseCompressorDischargePressure)
        Me.PanelDischargePressure.Controls.Add(Me.tbBaseDischargePressure)
        Me.PanelDischargePressure.Location = New System.Drawing.Point(0, 22)
        Me.PanelDischargePressure.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelDischargePressure.Name = "PanelDischargePressure"
        Me.PanelDischargePressure.Size = New System.Drawing.Size(417, 20)
        Me.PanelDischargePressure.TabIndex = 827
        '
        'cmdHelpCompressorDischargePressure
        '
        Me.cmdHelpCompressorDischargePressure.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCompressorDischargePressure.Image = CType(resources.GetObject("cmdHelpCompressorDischargePressure.Image"), System.Drawing.Image)
        Me.cmdHelpCompressorDischargePressure.Location = New System.Drawing.Point(399, 5)
        Me.cmdHelpCompressorDischargePressure.Name = "cmdHelpCompressorDischargePressure"
        Me.cmdHelpCompressorDischargePressure.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCompressorDischargePressure.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCompressorDischargePressure.TabIndex = 823
        Me.cmdHelpCompressorDischargePressure.TabStop = False
        '
        'UcCoolDischargePressure
        '
        Me.UcCoolDischargePressure.ColorTheme = Util.Form.ColorThemeType.TemplateDefined
        Me.UcCoolDischargePressure.ConserveDefaultValue = False
        Me.UcCoolDischargePressure.DefaultValue = "t/h"
        Me.UcCoolDischargePressure.IgnoreComboBox = False
        Me.UcCoolDischargePressure.Location = New System.Drawing.Point(238, 0)
        Me.UcCoolDischargePressure.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolDischargePressure.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolDischargePressure.Name = "UcCoolDischargePressure"
        Me.UcCoolDischargePressure.ReadOnly = False
        Me.UcCoolDischargePressure.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolDischargePressure.TabIndex = 0
        Me.UcCoolDischargePressure.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbBaseCompressorDischargePressure
        '
        Me.lbBaseCompressorDischargePressure.AutoSize = True
        Me.lbBaseCompressorDischargePressure.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lbBaseCompressorDischargePressure.Location = New System.Drawing.Point(2, 3)
        Me.lbBaseCompressorDischargePressure.Name = "lbBaseCompressorDischargePressure"
        Me.lbBaseCompressorDischargePressure.Size = New System.Drawing.Size(47, 13)
        Me.lbBaseCompressorDischargePressure.TabIndex = 57
        Me.lbBaseCompressorDischargePressure.Text = "Pression"
        '
        'tbBaseDischargePressure
        '
        Me.tbBaseDischargePressure.Location = New System.Drawing.Point(304, 0)
        Me.tbBaseDischargePressure.Name = "tbBaseDischargePressure"
        Me.tbBaseDischargePressure.Size = New System.Drawing.Size(90, 20)
        Me.tbBaseDischargePressure.TabIndex = 1
        Me.tbBaseDischargePressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelDischargeTemperature
        '
        Me.PanelDischargeTemperature.Controls.Add(Me.cmdHelpCompressorDischargeTemperature)
        Me.PanelDischargeTemperature.Controls.Add(Me.UcCoolCompressorDischargeTemperature)
        Me.PanelDischargeTemperature.Controls.Add(Me.LabelDischargeTemperature)
        Me.PanelDischargeTemperature.Controls.Add(Me.tbBaseCompressorDischargeTemperature)
        Me.PanelDischargeTemperature.Location = New System.Drawing.Point(0, 45)
        Me.PanelDischargeTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelDischargeTemperature.Name = "PanelDischargeTemperature"
        Me.PanelDischargeTemperature.Size = New System.Drawing.Size(417, 20)
        Me.PanelDischargeTemperature.TabIndex = 826
        '
        'cmdHelpCompressorDischargeTemperature
        '
        Me.cmdHelpCompressorDischargeTemperature.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCompressorDischargeTemperature.Image = CType(resources.GetObject("cmdHelpCompressorDischargeTemperature.Image"), System.Drawing.Image)
        Me.cmdHelpCompressorDischargeTemperature.Location = New System.Drawing.Point(399, 5)
        Me.cmdHelpCompressorDischargeTemperature.Name = "cmdHelpCompressorDischargeTemperature"
        Me.cmdHelpCompressorDischargeTemperature.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCompressorDischargeTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCompressorDischargeTemperature.TabIndex = 823
        Me.cmdHelpCompressorDischargeTemperature.TabStop = False
        '
        'UcCoolCompressorDischargeTemperature
        '
        Me.UcCoolCompressorDischargeTemperature.ColorTheme = Util.Form.ColorThemeType.TemplateDefined
        Me.UcCoolCompressorDischargeTemperature.ConserveDefaultValue = False
        Me.UcCoolCompressorDischargeTemperature.DefaultValue = "t/h"
        Me.UcCoolCompressorDischargeTemperature.IgnoreComboBox = False
        Me.UcCoolCompressorDischargeTemperature.Location = New System.Drawing.Point(238, 0)
        Me.UcCoolCompressorDischargeTemperature.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCompressorDischargeTemperature.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolCompressorDischargeTemperature.Name = "UcCoolCompressorDischargeTemperature"
        Me.UcCoolCompressorDischargeTemperature.ReadOnly = False
        Me.UcCoolCompressorDischargeTemperature.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolCompressorDischargeTemperature.TabIndex = 0
        Me.UcCoolCompressorDischargeTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelDischargeTemperature
        '
        Me.LabelDischargeTemperature.AutoSize = True
        Me.LabelDischargeTemperature.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelDischargeTemperature.Location = New System.Drawing.Point(2, 3)
        Me.LabelDischargeTemperature.Name = "LabelDischargeTemperature"
        Me.LabelDischargeTemperature.Size = New System.Drawing.Size(69, 13)
        Me.LabelDischargeTemperature.TabIndex = 57
        Me.LabelDischargeTemperature.Text = "Température"
        '
        'tbBaseCompressorDischargeTemperature
        '
        Me.tbBaseCompressorDischargeTemperature.Location = New System.Drawing.Point(304, 0)
        Me.tbBaseCompressorDischargeTemperature.Name = "tbBaseCompressorDischargeTemperature"
        Me.tbBaseCompressorDischargeTemperature.Size = New System.Drawing.Size(90, 20)
        Me.tbBaseCompressorDischargeTemperature.TabIndex = 1
        Me.tbBaseCompressorDischargeTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelPressureDropInIntercooler
        '
        Me.PanelPressureDropInIntercooler.Controls.Add(Me.UcCoolPressureDropInIntercooler)
        Me.PanelPressureDropInIntercooler.Controls.Add(Me.tbBasePressureDropInIntercooler)
        Me.PanelPressureDropInIntercooler.Controls.Add(Me.cmdHelpPressureDropInIntercoolers)
        Me.PanelPressureDropInIntercooler.Controls.Add(Me.LabelPressureDropInIntercooler)
        Me.PanelPressureDropInIntercooler.Location = New System.Drawing.Point(0, 68)
        Me.PanelPressureDropInIntercooler.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelPressureDropInIntercooler.Name = "PanelPressureDropInIntercooler"
        Me.PanelPressureDropInIntercooler.Size = New System.Drawing.Size(417, 20)
        Me.PanelPressureDropInIntercooler.TabIndex = 5
        '
        'UcCoolPressureDropInIntercooler
        '
        Me.UcCoolPressureDropInIntercooler.ColorTheme = Util.Form.ColorThemeType.TemplateDefined
        Me.UcCoolPressureDropInIntercooler.ConserveDefaultValue = False
        Me.UcCoolPressureDropInIntercooler.DefaultValue = "t/h"
        Me.UcCoolPressureDropInIntercooler.IgnoreComboBox = False
        Me.UcCoolPressureDropInIntercooler.Location = New System.Drawing.Point(238, 0)
        Me.UcCoolPressureDropInIntercooler.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolPressureDropInIntercooler.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolPressureDropInIntercooler.Name = "UcCoolPressureDropInIntercooler"
        Me.UcCoolPressureDropInIntercooler.ReadOnly = False
        Me.UcCoolPressureDropInIntercooler.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolPressureDropInIntercooler.TabIndex = 824
        Me.UcCoolPressureDropInIntercooler.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbBasePressureDropInIntercooler
        '
        Me.tbBasePressureDropInIntercooler.Location = New System.Drawing.Point(304, 0)
        Me.tbBasePressureDropInIntercooler.Name = "tbBasePressureDropInIntercooler"
        Me.tbBasePressureDropInIntercooler.Size = New System.Drawing.Size(90, 20)
        Me.tbBasePressureDropInIntercooler.TabIndex = 825
        Me.tbBasePressureDropInIntercooler.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdHelpPressureDropInIntercoolers
        '
        Me.cmdHelpPressureDropInIntercoolers.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpPressureDropInIntercoolers.Image = CType(resources.GetObject("cmdHelpPressureDropInIntercoolers.Image"), System.Drawing.Image)
        Me.cmdHelpPressureDropInIntercoolers.Location = New System.Drawing.Point(399, 5)
        Me.cmdHelpPressureDropInIntercoolers.Name = "cmdHelpPressureDropInIntercoolers"
        Me.cmdHelpPressureDropInIntercoolers.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpPressureDropInIntercoolers.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpPressureDropInIntercoolers.TabIndex = 823
        Me.cmdHelpPressureDropInIntercoolers.TabStop = False
        '
        'LabelPressureDropInIntercooler
        '
        Me.LabelPressureDropInIntercooler.AutoSize = True
        Me.LabelPressureDropInIntercooler.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelPressureDropInIntercooler.Location = New System.Drawing.Point(2, 3)
        Me.LabelPressureDropInIntercooler.Name = "LabelPressureDropInIntercooler"
        Me.LabelPressureDropInIntercooler.Size = New System.Drawing.Size(197, 13)
        Me.LabelPressureDropInIntercooler.TabIndex = 57
        Me.LabelPressureDropInIntercooler.Text = "Pertes de pression dans les intercoolers"
        '
        'UcCollapsiblePanelCondition
        '
        Me.UcCollapsiblePanelCondition.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelCondition.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelCondition.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanelCondition.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanelCondition.CalculateDPIOffSet = False
        Me.UcCollapsiblePanelCondition.CanCopyImage = True
        Me.UcCollapsiblePanelCondition.Controls.Add(Me.PanelAirLeakPerc)
        Me.UcCollapsiblePanelCondition.Controls.Add(Me.PanelPourcentageTimeStop)
        Me.UcCollapsiblePanelCondition.Controls.Add(Me.PanelAverageLoad)
        Me.UcCollapsiblePanelCondition.Controls.Add(Me.PanelOperatingHours)
        Me.UcCollapsiblePanelCondition.Curvature = 10
        Me.UcCollapsiblePanelCondition.CurveMode = CustomPanelControl.CornerCurveMode.HighLeft_HighRight_LOWLEFT_LOWRIGHT
        Me.UcCollapsiblePanelCondition.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanelCondition.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.UcCollapsiblePanelCondition.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanelCondition.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelCondition.HeaderCol1 = ""
        Me.UcCollapsiblePanelCondition.HeaderCol2 = ""
        Me.UcCollapsiblePanelCondition.HeaderCol3 = ""
        Me.UcCollapsiblePanelCondition.HeaderCol4 = ""
        Me.UcCollapsiblePanelCondition.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanelCondition.HeaderHeight = 20
        Me.UcCollapsiblePanelCondition.HeaderIcon = Nothing
        Me.UcCollapsiblePanelCondition.HeaderTitle = "Conditions de fonctionnement"
        Me.UcCollapsiblePanelCondition.IsCollapisble = False
        Me.UcCollapsiblePanelCondition.IsExpanded = True
        Me.UcCollapsiblePanelCondition.Location = New System.Drawing.Point(8, 270)
        Me.UcCollapsiblePanelCondition.MarginCol1 = 343
        Me.UcCollapsiblePanelCondition.MarginCol2 = 472
        Me.UcCollapsiblePanelCondition.MarginCol3 = 621
        Me.UcCollapsiblePanelCondition.MarginCol4 = 700
        Me.UcCollapsiblePanelCondition.MarginTitle = 24
        Me.UcCollapsiblePanelCondition.Name = "UcCollapsiblePanelCondition"
        Me.UcCollapsiblePanelCondition.ShowHelp = False
        Me.UcCollapsiblePanelCondition.ShowMaximize = False
        Me.UcCollapsiblePanelCondition.Size = New System.Drawing.Size(377, 114)
        Me.UcCollapsiblePanelCondition.TabIndex = 853
        '
        'PanelAirLeakPerc
        '
        Me.PanelAirLeakPerc.Controls.Add(Me.UcCoolCombobox4)
        Me.PanelAirLeakPerc.Controls.Add(Me.tbBaseAverageAirLeakPerc)
        Me.PanelAirLeakPerc.Controls.Add(Me.cmdHelpAverageAirGasLeakPourc)
        Me.PanelAirLeakPerc.Controls.Add(Me.LabelAirLeakPerc)
        Me.PanelAirLeakPerc.Location = New System.Drawing.Point(0, 91)
        Me.PanelAirLeakPerc.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelAirLeakPerc.Name = "PanelAirLeakPerc"
        Me.PanelAirLeakPerc.Size = New System.Drawing.Size(377, 20)
        Me.PanelAirLeakPerc.TabIndex = 828
        '
        'UcCoolCombobox4
        '
        Me.UcCoolCombobox4.ColorTheme = Util.Form.ColorThemeType.TemplateDefined
        Me.UcCoolCombobox4.ConserveDefaultValue = False
        Me.UcCoolCombobox4.DefaultValue = "%"
        Me.UcCoolCombobox4.IgnoreComboBox = False
        Me.UcCoolCombobox4.Location = New System.Drawing.Point(198, 0)
        Me.UcCoolCombobox4.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCombobox4.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolCombobox4.Name = "UcCoolCombobox4"
        Me.UcCoolCombobox4.ReadOnly = True
        Me.UcCoolCombobox4.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolCombobox4.TabIndex = 827
        Me.UcCoolCombobox4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbBaseAverageAirLeakPerc
        '
        Me.tbBaseAverageAirLeakPerc.Location = New System.Drawing.Point(264, 0)
        Me.tbBaseAverageAirLeakPerc.Name = "tbBaseAverageAirLeakPerc"
        Me.tbBaseAverageAirLeakPerc.Size = New System.Drawing.Size(90, 20)
        Me.tbBaseAverageAirLeakPerc.TabIndex = 825
        Me.tbBaseAverageAirLeakPerc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdHelpAverageAirGasLeakPourc
        '
        Me.cmdHelpAverageAirGasLeakPourc.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpAverageAirGasLeakPourc.Image = CType(resources.GetObject("cmdHelpAverageAirGasLeakPourc.Image"), System.Drawing.Image)
        Me.cmdHelpAverageAirGasLeakPourc.Location = New System.Drawing.Point(359, 5)
        Me.cmdHelpAverageAirGasLeakPourc.Name = "cmdHelpAverageAirGasLeakPourc"
        Me.cmdHelpAverageAirGasLeakPourc.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpAverageAirGasLeakPourc.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpAverageAirGasLeakPourc.TabIndex = 823
        Me.cmdHelpAverageAirGasLeakPourc.TabStop = False
        '
        'LabelAirLeakPerc
        '
        Me.LabelAirLeakPerc.AutoSize = True
        Me.LabelAirLeakPerc.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelAirLeakPerc.Location = New System.Drawing.Point(2, 3)
        Me.LabelAirLeakPerc.Name = "LabelAirLeakPerc"
        Me.LabelAirLeakPerc.Size = New System.Drawing.Size(69, 13)
        Me.LabelAirLeakPerc.TabIndex = 57
        Me.LabelAirLeakPerc.Text = "taux de fuite"
        '
        'PanelPourcentageTimeStop
        '
        Me.PanelPourcentageTimeStop.Controls.Add(Me.UcCoolCombobox2)
        Me.PanelPourcentageTimeStop.Controls.Add(Me.tbBasePercentageTimeStop)
        Me.PanelPourcentageTimeStop.Controls.Add(Me.cmdHelpPercentageTimeStop)
        Me.PanelPourcentageTimeStop.Controls.Add(Me.LabelPourcentageTimeStop)
        Me.PanelPourcentageTimeStop.Location = New System.Drawing.Point(0, 68)
        Me.PanelPourcentageTimeStop.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelPourcentageTimeStop.Name = "PanelPourcentageTimeStop"
        Me.PanelPourcentageTimeStop.Size = New System.Drawing.Size(377, 20)
        Me.PanelPourcentageTimeStop.TabIndex = 827
        '
        'UcCoolCombobox2
        '
        Me.UcCoolCombobox2.ColorTheme = Util.Form.ColorThemeType.TemplateDefined
        Me.UcCoolCombobox2.ConserveDefaultValue = False
        Me.UcCoolCombobox2.DefaultValue = "%"
        Me.UcCoolCombobox2.IgnoreComboBox = False
        Me.UcCoolCombobox2.Location = New System.Drawing.Point(198, 0)
        Me.UcCoolCombobox2.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCombobox2.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolCombobox2.Name = "UcCoolCombobox2"
        Me.UcCoolCombobox2.ReadOnly = True
        Me.UcCoolCombobox2.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolCombobox2.TabIndex = 826
        Me.UcCoolCombobox2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbBasePercentageTimeStop
        '
        Me.tbBasePercentageTimeStop.Location = New System.Drawing.Point(264, 0)
        Me.tbBasePercentageTimeStop.Name = "tbBasePercentageTimeStop"
        Me.tbBasePercentageTimeStop.Size = New System.Drawing.Size(90, 20)
        Me.tbBasePercentageTimeStop.TabIndex = 825
        Me.tbBasePercentageTimeStop.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdHelpPercentageTimeStop
        '
        Me.cmdHelpPercentageTimeStop.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpPercentageTimeStop.Image = CType(resources.GetObject("cmdHelpPercentageTimeStop.Image"), System.Drawing.Image)
        Me.cmdHelpPercentageTimeStop.Location = New System.Drawing.Point(359, 5)
        Me.cmdHelpPercentageTimeStop.Name = "cmdHelpPercentageTimeStop"
        Me.cmdHelpPercentageTimeStop.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpPercentageTimeStop.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpPercentageTimeStop.TabIndex = 823
        Me.cmdHelpPercentageTimeStop.TabStop = False
        '
        'LabelPourcentageTimeStop
        '
        Me.LabelPourcentageTimeStop.AutoSize = True
        Me.LabelPourcentageTimeStop.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelPourcentageTimeStop.Location = New System.Drawing.Point(2, 3)
        Me.LabelPourcentageTimeStop.Name = "LabelPourcentageTimeStop"
        Me.LabelPourcentageTimeStop.Size = New System.Drawing.Size(100, 13)
        Me.LabelPourcentageTimeStop.TabIndex = 57
        Me.LabelPourcentageTimeStop.Text = "% de temps d'arret"
        '
        'PanelAverageLoad
        '
        Me.PanelAverageLoad.Controls.Add(Me.UcCoolCombobox1)
        Me.PanelAverageLoad.Controls.Add(Me.tbBaseAverageLoad)
        Me.PanelAverageLoad.Controls.Add(Me.cmdHelpAverageLoadDuringOperation)
        Me.PanelAverageLoad.Controls.Add(Me.LabelAverageLoad)
        Me.PanelAverageLoad.Location = New System.Drawing.Point(0, 45)
        Me.PanelAverageLoad.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelAverageLoad.Name = "PanelAverageLoad"
        Me.PanelAverageLoad.Size = New System.Drawing.Size(377, 20)
        Me.PanelAverageLoad.TabIndex = 826
        '
        'UcCoolCombobox1
        '
        Me.UcCoolCombobox1.ColorTheme = Util.Form.ColorThemeType.TemplateDefined
        Me.UcCoolCombobox1.ConserveDefaultValue = False
        Me.UcCoolCombobox1.DefaultValue = "%"
        Me.UcCoolCombobox1.IgnoreComboBox = False
        Me.UcCoolCombobox1.Location = New System.Drawing.Point(198, 0)
        Me.UcCoolCombobox1.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCombobox1.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolCombobox1.Name = "UcCoolCombobox1"
        Me.UcCoolCombobox1.ReadOnly = True
        Me.UcCoolCombobox1.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolCombobox1.TabIndex = 826
        Me.UcCoolCombobox1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbBaseAverageLoad
        '
        Me.tbBaseAverageLoad.Location = New System.Drawing.Point(264, 0)
        Me.tbBaseAverageLoad.Name = "tbBaseAverageLoad"
        Me.tbBaseAverageLoad.Size = New System.Drawing.Size(90, 20)
        Me.tbBaseAverageLoad.TabIndex = 825
        Me.tbBaseAverageLoad.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdHelpAverageLoadDuringOperation
        '
        Me.cmdHelpAverageLoadDuringOperation.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpAverageLoadDuringOperation.Image = CType(resources.GetObject("cmdHelpAverageLoadDuringOperation.Image"), System.Drawing.Image)
        Me.cmdHelpAverageLoadDuringOperation.Location = New System.Drawing.Point(359, 5)
        Me.cmdHelpAverageLoadDuringOperation.Name = "cmdHelpAverageLoadDuringOperation"
        Me.cmdHelpAverageLoadDuringOperation.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpAverageLoadDuringOperation.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpAverageLoadDuringOperation.TabIndex = 823
        Me.cmdHelpAverageLoadDuringOperation.TabStop = False
        '
        'LabelAverageLoad
        '
        Me.LabelAverageLoad.AutoSize = True
        Me.LabelAverageLoad.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelAverageLoad.Location = New System.Drawing.Point(2, 3)
        Me.LabelAverageLoad.Name = "LabelAverageLoad"
        Me.LabelAverageLoad.Size = New System.Drawing.Size(153, 13)
        Me.LabelAverageLoad.TabIndex = 57
        Me.LabelAverageLoad.Text = "Charge moyenne en opération"
        '
        'PanelOperatingHours
        '
        Me.PanelOperatingHours.Controls.Add(Me.ucCoolOperatingHoursUnit)
        Me.PanelOperatingHours.Controls.Add(Me.cmdHelpOperatingHoursPerPeriod)
        Me.PanelOperatingHours.Controls.Add(Me.LabelOperatingHours)
        Me.PanelOperatingHours.Controls.Add(Me.tbBaseOperatingHours)
        Me.PanelOperatingHours.Location = New System.Drawing.Point(0, 22)
        Me.PanelOperatingHours.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelOperatingHours.Name = "PanelOperatingHours"
        Me.PanelOperatingHours.Size = New System.Drawing.Size(377, 20)
        Me.PanelOperatingHours.TabIndex = 824
        '
        'ucCoolOperatingHoursUnit
        '
        Me.ucCoolOperatingHoursUnit.ColorTheme = Util.Form.ColorThemeType.TemplateDefined
        Me.ucCoolOperatingHoursUnit.ConserveDefaultValue = False
        Me.ucCoolOperatingHoursUnit.DefaultValue = "h/yr"
        Me.ucCoolOperatingHoursUnit.IgnoreComboBox = False
        Me.ucCoolOperatingHoursUnit.Location = New System.Drawing.Point(198, 0)
        Me.ucCoolOperatingHoursUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolOperatingHoursUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolOperatingHoursUnit.Name = "ucCoolOperatingHoursUnit"
        Me.ucCoolOperatingHoursUnit.ReadOnly = True
        Me.ucCoolOperatingHoursUnit.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolOperatingHoursUnit.TabIndex = 824
        Me.ucCoolOperatingHoursUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdHelpOperatingHoursPerPeriod
        '
        Me.cmdHelpOperatingHoursPerPeriod.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpOperatingHoursPerPeriod.Image = CType(resources.GetObject("cmdHelpOperatingHoursPerPeriod.Image"), System.Drawing.Image)
        Me.cmdHelpOperatingHoursPerPeriod.Location = New System.Drawing.Point(359, 5)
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
        Me.LabelOperatingHours.Location = New System.Drawing.Point(2, 3)
        Me.LabelOperatingHours.Name = "LabelOperatingHours"
        Me.LabelOperatingHours.Size = New System.Drawing.Size(137, 13)
        Me.LabelOperatingHours.TabIndex = 57
        Me.LabelOperatingHours.Text = "Heures  de fonctionnement"
        '
        'tbBaseOperatingHours
        '
        Me.tbBaseOperatingHours.Location = New System.Drawing.Point(264, 0)
        Me.tbBaseOperatingHours.Name = "tbBaseOperatingHours"
        Me.tbBaseOperatingHours.Size = New System.Drawing.Size(90, 20)
        Me.tbBaseOperatingHours.TabIndex = 1
        Me.tbBaseOperatingHours.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UcCollapsiblePanelCoolingType
        '
        Me.UcCollapsiblePanelCoolingType.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelCoolingType.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelCoolingType.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanelCoolingType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanelCoolingType.CalculateDPIOffSet = False
        Me.UcCollapsiblePanelCoolingType.CanCopyImage = True
        Me.UcCollapsiblePanelCoolingType.Controls.Add(Me.PanelOilReturnTemperature)
        Me.UcCollapsiblePanelCoolingType.Controls.Add(Me.PanelCoolingSystem)
        Me.UcCollapsiblePanelCoolingType.Controls.Add(Me.PanelTemperatureAfterIntercoolers)
        Me.UcCollapsiblePanelCoolingType.Controls.Add(Me.PanelTemperatureAfterAftercooler)
        Me.UcCollapsiblePanelCoolingType.Controls.Add(Me.PanelCoolingType)
        Me.UcCollapsiblePanelCoolingType.Controls.Add(Me.PanelCoolerStage)
        Me.UcCollapsiblePanelCoolingType.Curvature = 10
        Me.UcCollapsiblePanelCoolingType.CurveMode = CustomPanelControl.CornerCurveMode.HighLeft_HighRight_LOWLEFT_LOWRIGHT
        Me.UcCollapsiblePanelCoolingType.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanelCoolingType.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.UcCollapsiblePanelCoolingType.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanelCoolingType.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelCoolingType.HeaderCol1 = ""
        Me.UcCollapsiblePanelCoolingType.HeaderCol2 = ""
        Me.UcCollapsiblePanelCoolingType.HeaderCol3 = ""
        Me.UcCollapsiblePanelCoolingType.HeaderCol4 = ""
        Me.UcCollapsiblePanelCoolingType.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanelCoolingType.HeaderHeight = 20
        Me.UcCollapsiblePanelCoolingType.HeaderIcon = Nothing
        Me.UcCollapsiblePanelCoolingType.HeaderTitle = "Type de refroidissement"
        Me.UcCollapsiblePanelCoolingType.IsCollapisble = False
        Me.UcCollapsiblePanelCoolingType.IsExpanded = True
        Me.UcCollapsiblePanelCoolingType.Location = New System.Drawing.Point(757, 83)
        Me.UcCollapsiblePanelCoolingType.MarginCol1 = 343
        Me.UcCollapsiblePanelCoolingType.MarginCol2 = 472
        Me.UcCollapsiblePanelCoolingType.MarginCol3 = 621
        Me.UcCollapsiblePanelCoolingType.MarginCol4 = 700
        Me.UcCollapsiblePanelCoolingType.MarginTitle = 24
        Me.UcCollapsiblePanelCoolingType.Name = "UcCollapsiblePanelCoolingType"
        Me.UcCollapsiblePanelCoolingType.ShowHelp = False
        Me.UcCollapsiblePanelCoolingType.ShowMaximize = False
        Me.UcCollapsiblePanelCoolingType.Size = New System.Drawing.Size(416, 160)
        Me.UcCollapsiblePanelCoolingType.TabIndex = 852
        '
        'PanelOilReturnTemperature
        '
        Me.PanelOilReturnTemperature.Controls.Add(Me.UcCoolOilReturnTemperature)
        Me.PanelOilReturnTemperature.Controls.Add(Me.cmdHelpOilReturnTemperature)
        Me.PanelOilReturnTemperature.Controls.Add(Me.LabelOilReturnTemperature)
        Me.PanelOilReturnTemperature.Controls.Add(Me.tbBaseOilReturnTemperature)
        Me.PanelOilReturnTemperature.Location = New System.Drawing.Point(0, 68)
        Me.PanelOilReturnTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelOilReturnTemperature.Name = "PanelOilReturnTemperature"
        Me.PanelOilReturnTemperature.Size = New System.Drawing.Size(416, 20)
        Me.PanelOilReturnTemperature.TabIndex = 825
        '
        'UcCoolOilReturnTemperature
        '
        Me.UcCoolOilReturnTemperature.ColorTheme = Util.Form.ColorThemeType.TemplateDefined
        Me.UcCoolOilReturnTemperature.ConserveDefaultValue = False
        Me.UcCoolOilReturnTemperature.DefaultValue = "t/h"
        Me.UcCoolOilReturnTemperature.IgnoreComboBox = False
        Me.UcCoolOilReturnTemperature.Location = New System.Drawing.Point(238, 0)
        Me.UcCoolOilReturnTemperature.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolOilReturnTemperature.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolOilReturnTemperature.Name = "UcCoolOilReturnTemperature"
        Me.UcCoolOilReturnTemperature.ReadOnly = False
        Me.UcCoolOilReturnTemperature.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolOilReturnTemperature.TabIndex = 824
        Me.UcCoolOilReturnTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdHelpOilReturnTemperature
        '
        Me.cmdHelpOilReturnTemperature.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpOilReturnTemperature.Image = CType(resources.GetObject("cmdHelpOilReturnTemperature.Image"), System.Drawing.Image)
        Me.cmdHelpOilReturnTemperature.Location = New System.Drawing.Point(399, 5)
        Me.cmdHelpOilReturnTemperature.Name = "cmdHelpOilReturnTemperature"
        Me.cmdHelpOilReturnTemperature.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpOilReturnTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpOilReturnTemperature.TabIndex = 823
        Me.cmdHelpOilReturnTemperature.TabStop = False
        '
        'LabelOilReturnTemperature
        '
        Me.LabelOilReturnTemperature.AutoSize = True
        Me.LabelOilReturnTemperature.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelOilReturnTemperature.Location = New System.Drawing.Point(2, 3)
        Me.LabelOilReturnTemperature.Name = "LabelOilReturnTemperature"
        Me.LabelOilReturnTemperature.Size = New System.Drawing.Size(161, 13)
        Me.LabelOilReturnTemperature.TabIndex = 57
        Me.LabelOilReturnTemperature.Text = "Température de retour de l'huile"
        '
        'tbBaseOilReturnTemperature
        '
        Me.tbBaseOilReturnTemperature.Location = New System.Drawing.Point(304, 0)
        Me.tbBaseOilReturnTemperature.Name = "tbBaseOilReturnTemperature"
        Me.tbBaseOilReturnTemperature.Size = New System.Drawing.Size(90, 20)
        Me.tbBaseOilReturnTemperature.TabIndex = 1
        Me.tbBaseOilReturnTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelCoolingSystem
        '
        Me.PanelCoolingSystem.Controls.Add(Me.cmdBaseShowCoolingSystem)
        Me.PanelCoolingSystem.Controls.Add(Me.cmdBaseEdit)
        Me.PanelCoolingSystem.Controls.Add(Me.cboBaseCoolingSystem)
        Me.PanelCoolingSystem.Controls.Add(Me.LabelCoolingSystem)
        Me.PanelCoolingSystem.Location = New System.Drawing.Point(0, 137)
        Me.PanelCoolingSystem.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelCoolingSystem.Name = "PanelCoolingSystem"
        Me.PanelCoolingSystem.Size = New System.Drawing.Size(416, 20)
        Me.PanelCoolingSystem.TabIndex = 828
        '
        'cmdBaseShowCoolingSystem
        '
        Me.cmdBaseShowCoolingSystem.AutoSize = True
        Me.cmdBaseShowCoolingSystem.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdBaseShowCoolingSystem.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdBaseShowCoolingSystem.FlatAppearance.BorderSize = 0
        Me.cmdBaseShowCoolingSystem.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdBaseShowCoolingSystem.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.cmdBaseShowCoolingSystem.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.cmdBaseShowCoolingSystem.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBaseShowCoolingSystem.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBaseShowCoolingSystem.Image = CType(resources.GetObject("cmdBaseShowCoolingSystem.Image"), System.Drawing.Image)
        Me.cmdBaseShowCoolingSystem.Location = New System.Drawing.Point(372, 0)
        Me.cmdBaseShowCoolingSystem.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdBaseShowCoolingSystem.Name = "cmdBaseShowCoolingSystem"
        Me.cmdBaseShowCoolingSystem.Size = New System.Drawing.Size(22, 22)
        Me.cmdBaseShowCoolingSystem.TabIndex = 856
        Me.cmdBaseShowCoolingSystem.UseVisualStyleBackColor = True
        '
        'cmdBaseEdit
        '
        Me.cmdBaseEdit.Location = New System.Drawing.Point(335, 0)
        Me.cmdBaseEdit.Name = "cmdBaseEdit"
        Me.cmdBaseEdit.Size = New System.Drawing.Size(59, 21)
        Me.cmdBaseEdit.TabIndex = 854
        Me.cmdBaseEdit.Text = "Edit"
        Me.cmdBaseEdit.UseVisualStyleBackColor = True
        '
        'cboBaseCoolingSystem
        '
        Me.cboBaseCoolingSystem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseCoolingSystem.DropDownWidth = 152
        Me.cboBaseCoolingSystem.FormattingEnabled = True
        Me.cboBaseCoolingSystem.Location = New System.Drawing.Point(238, 0)
        Me.cboBaseCoolingSystem.Name = "cboBaseCoolingSystem"
        Me.cboBaseCoolingSystem.Size = New System.Drawing.Size(99, 21)
        Me.cboBaseCoolingSystem.TabIndex = 826
        '
        'LabelCoolingSystem
        '
        Me.LabelCoolingSystem.AutoSize = True
        Me.LabelCoolingSystem.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelCoolingSystem.Location = New System.Drawing.Point(2, 3)
        Me.LabelCoolingSystem.Name = "LabelCoolingSystem"
        Me.LabelCoolingSystem.Size = New System.Drawing.Size(178, 13)
        Me.LabelCoolingSystem.TabIndex = 57
        Me.LabelCoolingSystem.Text = "Nom du systeme de refroidissement"
        '
        'PanelTemperatureAfterIntercoolers
        '
        Me.PanelTemperatureAfterIntercoolers.Controls.Add(Me.UcCoolTemperatureAfterIntercoolers)
        Me.PanelTemperatureAfterIntercoolers.Controls.Add(Me.LabelTemperatureAfterIntercoolers)
        Me.PanelTemperatureAfterIntercoolers.Controls.Add(Me.tbBaseTemperatureAfterIntercoolers)
        Me.PanelTemperatureAfterIntercoolers.Location = New System.Drawing.Point(0, 22)
        Me.PanelTemperatureAfterIntercoolers.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelTemperatureAfterIntercoolers.Name = "PanelTemperatureAfterIntercoolers"
        Me.PanelTemperatureAfterIntercoolers.Size = New System.Drawing.Size(416, 20)
        Me.PanelTemperatureAfterIntercoolers.TabIndex = 825
        '
        'UcCoolTemperatureAfterIntercoolers
        '
        Me.UcCoolTemperatureAfterIntercoolers.ColorTheme = Util.Form.ColorThemeType.TemplateDefined
        Me.UcCoolTemperatureAfterIntercoolers.ConserveDefaultValue = False
        Me.UcCoolTemperatureAfterIntercoolers.DefaultValue = "t/h"
        Me.UcCoolTemperatureAfterIntercoolers.IgnoreComboBox = False
        Me.UcCoolTemperatureAfterIntercoolers.Location = New System.Drawing.Point(238, 0)
        Me.UcCoolTemperatureAfterIntercoolers.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolTemperatureAfterIntercoolers.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolTemperatureAfterIntercoolers.Name = "UcCoolTemperatureAfterIntercoolers"
        Me.UcCoolTemperatureAfterIntercoolers.ReadOnly = False
        Me.UcCoolTemperatureAfterIntercoolers.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolTemperatureAfterIntercoolers.TabIndex = 0
        Me.UcCoolTemperatureAfterIntercoolers.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelTemperatureAfterIntercoolers
        '
        Me.LabelTemperatureAfterIntercoolers.AutoSize = True
        Me.LabelTemperatureAfterIntercoolers.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelTemperatureAfterIntercoolers.Location = New System.Drawing.Point(2, 3)
        Me.LabelTemperatureAfterIntercoolers.Name = "LabelTemperatureAfterIntercoolers"
        Me.LabelTemperatureAfterIntercoolers.Size = New System.Drawing.Size(225, 13)
        Me.LabelTemperatureAfterIntercoolers.TabIndex = 57
        Me.LabelTemperatureAfterIntercoolers.Text = "Température du gaz après le(s) intercooler(s)"
        '
        'tbBaseTemperatureAfterIntercoolers
        '
        Me.tbBaseTemperatureAfterIntercoolers.Location = New System.Drawing.Point(304, 0)
        Me.tbBaseTemperatureAfterIntercoolers.Name = "tbBaseTemperatureAfterIntercoolers"
        Me.tbBaseTemperatureAfterIntercoolers.Size = New System.Drawing.Size(90, 20)
        Me.tbBaseTemperatureAfterIntercoolers.TabIndex = 1
        Me.tbBaseTemperatureAfterIntercoolers.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelTemperatureAfterAftercooler
        '
        Me.PanelTemperatureAfterAftercooler.Controls.Add(Me.UcCoolTemperatureAfterAftercooler)
        Me.PanelTemperatureAfterAftercooler.Controls.Add(Me.LabelTemperatureAfterAftercooler)
        Me.PanelTemperatureAfterAftercooler.Controls.Add(Me.tbBaseTemperatureAfterAftercooler)
        Me.PanelTemperatureAfterAftercooler.Location = New System.Drawing.Point(0, 45)
        Me.PanelTemperatureAfterAftercooler.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelTemperatureAfterAftercooler.Name = "PanelTemperatureAfterAftercooler"
        Me.PanelTemperatureAfterAftercooler.Size = New System.Drawing.Size(416, 20)
        Me.PanelTemperatureAfterAftercooler.TabIndex = 824
        '
        'UcCoolTemperatureAfterAftercooler
        '
        Me.UcCoolTemperatureAfterAftercooler.ColorTheme = Util.Form.ColorThemeType.TemplateDefined
        Me.UcCoolTemperatureAfterAftercooler.ConserveDefaultValue = False
        Me.UcCoolTemperatureAfterAftercooler.DefaultValue = "t/h"
        Me.UcCoolTemperatureAfterAftercooler.IgnoreComboBox = False
        Me.UcCoolTemperatureAfterAftercooler.Location = New System.Drawing.Point(238, 0)
        Me.UcCoolTemperatureAfterAftercooler.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolTemperatureAfterAftercooler.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolTemperatureAfterAftercooler.Name = "UcCoolTemperatureAfterAftercooler"
        Me.UcCoolTemperatureAfterAftercooler.ReadOnly = False
        Me.UcCoolTemperatureAfterAftercooler.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolTemperatureAfterAftercooler.TabIndex = 0
        Me.UcCoolTemperatureAfterAftercooler.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelTemperatureAfterAftercooler
        '
        Me.LabelTemperatureAfterAftercooler.AutoSize = True
        Me.LabelTemperatureAfterAftercooler.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelTemperatureAfterAftercooler.Location = New System.Drawing.Point(2, 3)
        Me.LabelTemperatureAfterAftercooler.Name = "LabelTemperatureAfterAftercooler"
        Me.LabelTemperatureAfterAftercooler.Size = New System.Drawing.Size(194, 13)
        Me.LabelTemperatureAfterAftercooler.TabIndex = 57
        Me.LabelTemperatureAfterAftercooler.Text = "Température du gaz après l'aftercooler"
        '
        'tbBaseTemperatureAfterAftercooler
        '
        Me.tbBaseTemperatureAfterAftercooler.Location = New System.Drawing.Point(304, 0)
        Me.tbBaseTemperatureAfterAftercooler.Name = "tbBaseTemperatureAfterAftercooler"
        Me.tbBaseTemperatureAfterAftercooler.Size = New System.Drawing.Size(90, 20)
        Me.tbBaseTemperatureAfterAftercooler.TabIndex = 1
        Me.tbBaseTemperatureAfterAftercooler.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelCoolingType
        '
        Me.PanelCoolingType.Controls.Add(Me.cboBaseCoolingType)
        Me.PanelCoolingType.Controls.Add(Me.LabelCoolingType)
        Me.PanelCoolingType.Location = New System.Drawing.Point(0, 114)
        Me.PanelCoolingType.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelCoolingType.Name = "PanelCoolingType"
        Me.PanelCoolingType.Size = New System.Drawing.Size(416, 20)
        Me.PanelCoolingType.TabIndex = 828
        '
        'cboBaseCoolingType
        '
        Me.cboBaseCoolingType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseCoolingType.DropDownWidth = 152
        Me.cboBaseCoolingType.FormattingEnabled = True
        Me.cboBaseCoolingType.Location = New System.Drawing.Point(238, 0)
        Me.cboBaseCoolingType.Name = "cboBaseCoolingType"
        Me.cboBaseCoolingType.Size = New System.Drawing.Size(156, 21)
        Me.cboBaseCoolingType.TabIndex = 826
        '
        'LabelCoolingType
        '
        Me.LabelCoolingType.AutoSize = True
        Me.LabelCoolingType.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelCoolingType.Location = New System.Drawing.Point(2, 3)
        Me.LabelCoolingType.Name = "LabelCoolingType"
        Me.LabelCoolingType.Size = New System.Drawing.Size(123, 13)
        Me.LabelCoolingType.TabIndex = 57
        Me.LabelCoolingType.Text = "Type de refroidissement"
        '
        'PanelCoolerStage
        '
        Me.PanelCoolerStage.Controls.Add(Me.cboCoolerStage)
        Me.PanelCoolerStage.Controls.Add(Me.LabelCoolerStage)
        Me.PanelCoolerStage.Location = New System.Drawing.Point(0, 91)
        Me.PanelCoolerStage.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelCoolerStage.Name = "PanelCoolerStage"
        Me.PanelCoolerStage.Size = New System.Drawing.Size(416, 20)
        Me.PanelCoolerStage.TabIndex = 827
        '
        'cboCoolerStage
        '
        Me.cboCoolerStage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCoolerStage.DropDownWidth = 152
        Me.cboCoolerStage.FormattingEnabled = True
        Me.cboCoolerStage.Location = New System.Drawing.Point(238, 0)
        Me.cboCoolerStage.Name = "cboCoolerStage"
        Me.cboCoolerStage.Size = New System.Drawing.Size(156, 21)
        Me.cboCoolerStage.TabIndex = 826
        '
        'LabelCoolerStage
        '
        Me.LabelCoolerStage.AutoSize = True
        Me.LabelCoolerStage.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelCoolerStage.Location = New System.Drawing.Point(2, 3)
        Me.LabelCoolerStage.Name = "LabelCoolerStage"
        Me.LabelCoolerStage.Size = New System.Drawing.Size(35, 13)
        Me.LabelCoolerStage.TabIndex = 57
        Me.LabelCoolerStage.Text = "Étage"
        '
        'UcCollapsiblePanelInput
        '
        Me.UcCollapsiblePanelInput.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelInput.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelInput.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanelInput.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanelInput.CalculateDPIOffSet = False
        Me.UcCollapsiblePanelInput.CanCopyImage = True
        Me.UcCollapsiblePanelInput.Controls.Add(Me.PanelInitialPressure)
        Me.UcCollapsiblePanelInput.Controls.Add(Me.PanelAmbiantAirTemperature)
        Me.UcCollapsiblePanelInput.Controls.Add(Me.PanelPressureDropInletFilter)
        Me.UcCollapsiblePanelInput.Controls.Add(Me.PanelCompressibilityFactor)
        Me.UcCollapsiblePanelInput.Controls.Add(Me.PanelGazType)
        Me.UcCollapsiblePanelInput.Controls.Add(Me.PanelSpecificHeatRatio)
        Me.UcCollapsiblePanelInput.Controls.Add(Me.PanelMolecularWeight)
        Me.UcCollapsiblePanelInput.Curvature = 10
        Me.UcCollapsiblePanelInput.CurveMode = CustomPanelControl.CornerCurveMode.HighLeft_HighRight_LOWLEFT_LOWRIGHT
        Me.UcCollapsiblePanelInput.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanelInput.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.UcCollapsiblePanelInput.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanelInput.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelInput.HeaderCol1 = ""
        Me.UcCollapsiblePanelInput.HeaderCol2 = ""
        Me.UcCollapsiblePanelInput.HeaderCol3 = ""
        Me.UcCollapsiblePanelInput.HeaderCol4 = ""
        Me.UcCollapsiblePanelInput.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanelInput.HeaderHeight = 20
        Me.UcCollapsiblePanelInput.HeaderIcon = Nothing
        Me.UcCollapsiblePanelInput.HeaderTitle = "Admission du compresseur"
        Me.UcCollapsiblePanelInput.IsCollapisble = False
        Me.UcCollapsiblePanelInput.IsExpanded = True
        Me.UcCollapsiblePanelInput.Location = New System.Drawing.Point(8, 439)
        Me.UcCollapsiblePanelInput.MarginCol1 = 343
        Me.UcCollapsiblePanelInput.MarginCol2 = 472
        Me.UcCollapsiblePanelInput.MarginCol3 = 621
        Me.UcCollapsiblePanelInput.MarginCol4 = 700
        Me.UcCollapsiblePanelInput.MarginTitle = 24
        Me.UcCollapsiblePanelInput.Name = "UcCollapsiblePanelInput"
        Me.UcCollapsiblePanelInput.ShowHelp = False
        Me.UcCollapsiblePanelInput.ShowMaximize = False
        Me.UcCollapsiblePanelInput.Size = New System.Drawing.Size(352, 183)
        Me.UcCollapsiblePanelInput.TabIndex = 852
        '
        'PanelInitialPressure
        '
        Me.PanelInitialPressure.Controls.Add(Me.cmdHelpCompressorInletPressure)
        Me.PanelInitialPressure.Controls.Add(Me.UcCoolInitialPressure)
        Me.PanelInitialPressure.Controls.Add(Me.LabelInitialPressure)
        Me.PanelInitialPressure.Controls.Add(Me.tbBaseInitialPressure)
        Me.PanelInitialPressure.Location = New System.Drawing.Point(0, 114)
        Me.PanelInitialPressure.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelInitialPressure.Name = "PanelInitialPressure"
        Me.PanelInitialPressure.Size = New System.Drawing.Size(377, 20)
        Me.PanelInitialPressure.TabIndex = 825
        '
        'cmdHelpCompressorInletPressure
        '
        Me.cmdHelpCompressorInletPressure.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCompressorInletPressure.Image = CType(resources.GetObject("cmdHelpCompressorInletPressure.Image"), System.Drawing.Image)
        Me.cmdHelpCompressorInletPressure.Location = New System.Drawing.Point(334, 5)
        Me.cmdHelpCompressorInletPressure.Name = "cmdHelpCompressorInletPressure"
        Me.cmdHelpCompressorInletPressure.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCompressorInletPressure.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCompressorInletPressure.TabIndex = 823
        Me.cmdHelpCompressorInletPressure.TabStop = False
        '
        'UcCoolInitialPressure
        '
        Me.UcCoolInitialPressure.ColorTheme = Util.Form.ColorThemeType.TemplateDefined
        Me.UcCoolInitialPressure.ConserveDefaultValue = False
        Me.UcCoolInitialPressure.DefaultValue = "t/h"
        Me.UcCoolInitialPressure.IgnoreComboBox = False
        Me.UcCoolInitialPressure.Location = New System.Drawing.Point(173, 0)
        Me.UcCoolInitialPressure.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolInitialPressure.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolInitialPressure.Name = "UcCoolInitialPressure"
        Me.UcCoolInitialPressure.ReadOnly = False
        Me.UcCoolInitialPressure.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolInitialPressure.TabIndex = 0
        Me.UcCoolInitialPressure.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelInitialPressure
        '
        Me.LabelInitialPressure.AutoSize = True
        Me.LabelInitialPressure.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelInitialPressure.Location = New System.Drawing.Point(2, 3)
        Me.LabelInitialPressure.Name = "LabelInitialPressure"
        Me.LabelInitialPressure.Size = New System.Drawing.Size(47, 13)
        Me.LabelInitialPressure.TabIndex = 57
        Me.LabelInitialPressure.Text = "Pression"
        '
        'tbBaseInitialPressure
        '
        Me.tbBaseInitialPressure.Location = New System.Drawing.Point(239, 0)
        Me.tbBaseInitialPressure.Name = "tbBaseInitialPressure"
        Me.tbBaseInitialPressure.Size = New System.Drawing.Size(90, 20)
        Me.tbBaseInitialPressure.TabIndex = 1
        Me.tbBaseInitialPressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelAmbiantAirTemperature
        '
        Me.PanelAmbiantAirTemperature.Controls.Add(Me.cmdHelpAmbientAirGasTemperature)
        Me.PanelAmbiantAirTemperature.Controls.Add(Me.UcCoolAmbientAirTemperature)
        Me.PanelAmbiantAirTemperature.Controls.Add(Me.LabelAmbiantAirTemperature)
        Me.PanelAmbiantAirTemperature.Controls.Add(Me.tbBaseAmbiantAirTemperature)
        Me.PanelAmbiantAirTemperature.Location = New System.Drawing.Point(0, 137)
        Me.PanelAmbiantAirTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelAmbiantAirTemperature.Name = "PanelAmbiantAirTemperature"
        Me.PanelAmbiantAirTemperature.Size = New System.Drawing.Size(377, 20)
        Me.PanelAmbiantAirTemperature.TabIndex = 825
        '
        'cmdHelpAmbientAirGasTemperature
        '
        Me.cmdHelpAmbientAirGasTemperature.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpAmbientAirGasTemperature.Image = CType(resources.GetObject("cmdHelpAmbientAirGasTemperature.Image"), System.Drawing.Image)
        Me.cmdHelpAmbientAirGasTemperature.Location = New System.Drawing.Point(334, 5)
        Me.cmdHelpAmbientAirGasTemperature.Name = "cmdHelpAmbientAirGasTemperature"
        Me.cmdHelpAmbientAirGasTemperature.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpAmbientAirGasTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpAmbientAirGasTemperature.TabIndex = 823
        Me.cmdHelpAmbientAirGasTemperature.TabStop = False
        '
        'UcCoolAmbientAirTemperature
        '
        Me.UcCoolAmbientAirTemperature.ColorTheme = Util.Form.ColorThemeType.TemplateDefined
        Me.UcCoolAmbientAirTemperature.ConserveDefaultValue = False
        Me.UcCoolAmbientAirTemperature.DefaultValue = "t/h"
        Me.UcCoolAmbientAirTemperature.IgnoreComboBox = False
        Me.UcCoolAmbientAirTemperature.Location = New System.Drawing.Point(173, 0)
        Me.UcCoolAmbientAirTemperature.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolAmbientAirTemperature.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolAmbientAirTemperature.Name = "UcCoolAmbientAirTemperature"
        Me.UcCoolAmbientAirTemperature.ReadOnly = False
        Me.UcCoolAmbientAirTemperature.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolAmbientAirTemperature.TabIndex = 0
        Me.UcCoolAmbientAirTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelAmbiantAirTemperature
        '
        Me.LabelAmbiantAirTemperature.AutoSize = True
        Me.LabelAmbiantAirTemperature.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelAmbiantAirTemperature.Location = New System.Drawing.Point(2, 3)
        Me.LabelAmbiantAirTemperature.Name = "LabelAmbiantAirTemperature"
        Me.LabelAmbiantAirTemperature.Size = New System.Drawing.Size(69, 13)
        Me.LabelAmbiantAirTemperature.TabIndex = 57
        Me.LabelAmbiantAirTemperature.Text = "Température"
        '
        'tbBaseAmbiantAirTemperature
        '
        Me.tbBaseAmbiantAirTemperature.Location = New System.Drawing.Point(239, 0)
        Me.tbBaseAmbiantAirTemperature.Name = "tbBaseAmbiantAirTemperature"
        Me.tbBaseAmbiantAirTemperature.Size = New System.Drawing.Size(90, 20)
        Me.tbBaseAmbiantAirTemperature.TabIndex = 1
        Me.tbBaseAmbiantAirTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelPressureDropInletFilter
        '
        Me.PanelPressureDropInletFilter.Controls.Add(Me.cmdHelpPressureDropInInletFilter)
        Me.PanelPressureDropInletFilter.Controls.Add(Me.UcCoolPressureDropInletFilter)
        Me.PanelPressureDropInletFilter.Controls.Add(Me.LabelPressureDropInletFilter)
        Me.PanelPressureDropInletFilter.Controls.Add(Me.tbBasePressureDropInletFilter)
        Me.PanelPressureDropInletFilter.Location = New System.Drawing.Point(0, 160)
        Me.PanelPressureDropInletFilter.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelPressureDropInletFilter.Name = "PanelPressureDropInletFilter"
        Me.PanelPressureDropInletFilter.Size = New System.Drawing.Size(377, 20)
        Me.PanelPressureDropInletFilter.TabIndex = 824
        '
        'cmdHelpPressureDropInInletFilter
        '
        Me.cmdHelpPressureDropInInletFilter.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpPressureDropInInletFilter.Image = CType(resources.GetObject("cmdHelpPressureDropInInletFilter.Image"), System.Drawing.Image)
        Me.cmdHelpPressureDropInInletFilter.Location = New System.Drawing.Point(334, 5)
        Me.cmdHelpPressureDropInInletFilter.Name = "cmdHelpPressureDropInInletFilter"
        Me.cmdHelpPressureDropInInletFilter.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpPressureDropInInletFilter.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpPressureDropInInletFilter.TabIndex = 823
        Me.cmdHelpPressureDropInInletFilter.TabStop = False
        '
        'UcCoolPressureDropInletFilter
        '
        Me.UcCoolPressureDropInletFilter.ColorTheme = Util.Form.ColorThemeType.TemplateDefined
        Me.UcCoolPressureDropInletFilter.ConserveDefaultValue = False
        Me.UcCoolPressureDropInletFilter.DefaultValue = "t/h"
        Me.UcCoolPressureDropInletFilter.IgnoreComboBox = False
        Me.UcCoolPressureDropInletFilter.Location = New System.Drawing.Point(173, 0)
        Me.UcCoolPressureDropInletFilter.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolPressureDropInletFilter.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolPressureDropInletFilter.Name = "UcCoolPressureDropInletFilter"
        Me.UcCoolPressureDropInletFilter.ReadOnly = False
        Me.UcCoolPressureDropInletFilter.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolPressureDropInletFilter.TabIndex = 0
        Me.UcCoolPressureDropInletFilter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelPressureDropInletFilter
        '
        Me.LabelPressureDropInletFilter.AutoSize = True
        Me.LabelPressureDropInletFilter.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelPressureDropInletFilter.Location = New System.Drawing.Point(2, 3)
        Me.LabelPressureDropInletFilter.Name = "LabelPressureDropInletFilter"
        Me.LabelPressureDropInletFilter.Size = New System.Drawing.Size(158, 13)
        Me.LabelPressureDropInletFilter.TabIndex = 57
        Me.LabelPressureDropInletFilter.Text = "Pertes de pression dans le filtre"
        '
        'tbBasePressureDropInletFilter
        '
        Me.tbBasePressureDropInletFilter.Location = New System.Drawing.Point(239, 0)
        Me.tbBasePressureDropInletFilter.Name = "tbBasePressureDropInletFilter"
        Me.tbBasePressureDropInletFilter.Size = New System.Drawing.Size(90, 20)
        Me.tbBasePressureDropInletFilter.TabIndex = 1
        Me.tbBasePressureDropInletFilter.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelCompressibilityFactor
        '
        Me.PanelCompressibilityFactor.Controls.Add(Me.cmdHelpCompressibilityFactor)
        Me.PanelCompressibilityFactor.Controls.Add(Me.LabelCompressibilityFactor)
        Me.PanelCompressibilityFactor.Controls.Add(Me.tbBaseCompressibilityFactor)
        Me.PanelCompressibilityFactor.Location = New System.Drawing.Point(0, 91)
        Me.PanelCompressibilityFactor.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelCompressibilityFactor.Name = "PanelCompressibilityFactor"
        Me.PanelCompressibilityFactor.Size = New System.Drawing.Size(377, 20)
        Me.PanelCompressibilityFactor.TabIndex = 825
        '
        'cmdHelpCompressibilityFactor
        '
        Me.cmdHelpCompressibilityFactor.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCompressibilityFactor.Image = CType(resources.GetObject("cmdHelpCompressibilityFactor.Image"), System.Drawing.Image)
        Me.cmdHelpCompressibilityFactor.Location = New System.Drawing.Point(334, 5)
        Me.cmdHelpCompressibilityFactor.Name = "cmdHelpCompressibilityFactor"
        Me.cmdHelpCompressibilityFactor.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCompressibilityFactor.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCompressibilityFactor.TabIndex = 823
        Me.cmdHelpCompressibilityFactor.TabStop = False
        '
        'LabelCompressibilityFactor
        '
        Me.LabelCompressibilityFactor.AutoSize = True
        Me.LabelCompressibilityFactor.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelCompressibilityFactor.Location = New System.Drawing.Point(2, 3)
        Me.LabelCompressibilityFactor.Name = "LabelCompressibilityFactor"
        Me.LabelCompressibilityFactor.Size = New System.Drawing.Size(131, 13)
        Me.LabelCompressibilityFactor.TabIndex = 57
        Me.LabelCompressibilityFactor.Text = "Facteur de compressibilité"
        '
        'tbBaseCompressibilityFactor
        '
        Me.tbBaseCompressibilityFactor.Location = New System.Drawing.Point(239, 0)
        Me.tbBaseCompressibilityFactor.Name = "tbBaseCompressibilityFactor"
        Me.tbBaseCompressibilityFactor.Size = New System.Drawing.Size(90, 20)
        Me.tbBaseCompressibilityFactor.TabIndex = 1
        Me.tbBaseCompressibilityFactor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelGazType
        '
        Me.PanelGazType.Controls.Add(Me.rbBaseOtherGas)
        Me.PanelGazType.Controls.Add(Me.rbBaseAir)
        Me.PanelGazType.Controls.Add(Me.cmdHelpGasType)
        Me.PanelGazType.Controls.Add(Me.LabelGazType)
        Me.PanelGazType.Location = New System.Drawing.Point(0, 22)
        Me.PanelGazType.Name = "PanelGazType"
        Me.PanelGazType.Size = New System.Drawing.Size(377, 21)
        Me.PanelGazType.TabIndex = 4
        '
        'rbBaseOtherGas
        '
        Me.rbBaseOtherGas.AutoSize = True
        Me.rbBaseOtherGas.Location = New System.Drawing.Point(239, 1)
        Me.rbBaseOtherGas.Name = "rbBaseOtherGas"
        Me.rbBaseOtherGas.Size = New System.Drawing.Size(72, 17)
        Me.rbBaseOtherGas.TabIndex = 854
        Me.rbBaseOtherGas.TabStop = True
        Me.rbBaseOtherGas.Text = "Autre gaz"
        Me.rbBaseOtherGas.UseVisualStyleBackColor = True
        '
        'rbBaseAir
        '
        Me.rbBaseAir.AutoSize = True
        Me.rbBaseAir.Location = New System.Drawing.Point(170, 1)
        Me.rbBaseAir.Name = "rbBaseAir"
        Me.rbBaseAir.Size = New System.Drawing.Size(37, 17)
        Me.rbBaseAir.TabIndex = 853
        Me.rbBaseAir.TabStop = True
        Me.rbBaseAir.Text = "air"
        Me.rbBaseAir.UseVisualStyleBackColor = True
        '
        'cmdHelpGasType
        '
        Me.cmdHelpGasType.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpGasType.Image = CType(resources.GetObject("cmdHelpGasType.Image"), System.Drawing.Image)
        Me.cmdHelpGasType.Location = New System.Drawing.Point(334, 5)
        Me.cmdHelpGasType.Name = "cmdHelpGasType"
        Me.cmdHelpGasType.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpGasType.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpGasType.TabIndex = 825
        Me.cmdHelpGasType.TabStop = False
        '
        'LabelGazType
        '
        Me.LabelGazType.AutoSize = True
        Me.LabelGazType.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelGazType.Location = New System.Drawing.Point(2, 4)
        Me.LabelGazType.Name = "LabelGazType"
        Me.LabelGazType.Size = New System.Drawing.Size(66, 13)
        Me.LabelGazType.TabIndex = 56
        Me.LabelGazType.Text = "Type de gaz"
        '
        'PanelSpecificHeatRatio
        '
        Me.PanelSpecificHeatRatio.Controls.Add(Me.cmdHelpSpecificHeatRatio)
        Me.PanelSpecificHeatRatio.Controls.Add(Me.LabelSpecificHeatRatio)
        Me.PanelSpecificHeatRatio.Controls.Add(Me.tbBaseSpecificHeatRatio)
        Me.PanelSpecificHeatRatio.Location = New System.Drawing.Point(0, 68)
        Me.PanelSpecificHeatRatio.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelSpecificHeatRatio.Name = "PanelSpecificHeatRatio"
        Me.PanelSpecificHeatRatio.Size = New System.Drawing.Size(377, 20)
        Me.PanelSpecificHeatRatio.TabIndex = 825
        '
        'cmdHelpSpecificHeatRatio
        '
        Me.cmdHelpSpecificHeatRatio.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpSpecificHeatRatio.Image = CType(resources.GetObject("cmdHelpSpecificHeatRatio.Image"), System.Drawing.Image)
        Me.cmdHelpSpecificHeatRatio.Location = New System.Drawing.Point(334, 5)
        Me.cmdHelpSpecificHeatRatio.Name = "cmdHelpSpecificHeatRatio"
        Me.cmdHelpSpecificHeatRatio.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpSpecificHeatRatio.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpSpecificHeatRatio.TabIndex = 823
        Me.cmdHelpSpecificHeatRatio.TabStop = False
        '
        'LabelSpecificHeatRatio
        '
        Me.LabelSpecificHeatRatio.AutoSize = True
        Me.LabelSpecificHeatRatio.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelSpecificHeatRatio.Location = New System.Drawing.Point(2, 3)
        Me.LabelSpecificHeatRatio.Name = "LabelSpecificHeatRatio"
        Me.LabelSpecificHeatRatio.Size = New System.Drawing.Size(161, 13)
        Me.LabelSpecificHeatRatio.TabIndex = 57
        Me.LabelSpecificHeatRatio.Text = "Rapport des chaleurs massiques"
        '
        'tbBaseSpecificHeatRatio
        '
        Me.tbBaseSpecificHeatRatio.Location = New System.Drawing.Point(239, 0)
        Me.tbBaseSpecificHeatRatio.Name = "tbBaseSpecificHeatRatio"
        Me.tbBaseSpecificHeatRatio.Size = New System.Drawing.Size(90, 20)
        Me.tbBaseSpecificHeatRatio.TabIndex = 1
        Me.tbBaseSpecificHeatRatio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelMolecularWeight
        '
        Me.PanelMolecularWeight.Controls.Add(Me.cmdHelpMolecularWeight)
        Me.PanelMolecularWeight.Controls.Add(Me.UcCoolMolarWeight)
        Me.PanelMolecularWeight.Controls.Add(Me.LabelMolecularWeight)
        Me.PanelMolecularWeight.Controls.Add(Me.tbBaseMolecularWeight)
        Me.PanelMolecularWeight.Location = New System.Drawing.Point(0, 45)
        Me.PanelMolecularWeight.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelMolecularWeight.Name = "PanelMolecularWeight"
        Me.PanelMolecularWeight.Size = New System.Drawing.Size(377, 20)
        Me.PanelMolecularWeight.TabIndex = 825
        '
        'cmdHelpMolecularWeight
        '
        Me.cmdHelpMolecularWeight.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpMolecularWeight.Image = CType(resources.GetObject("cmdHelpMolecularWeight.Image"), System.Drawing.Image)
        Me.cmdHelpMolecularWeight.Location = New System.Drawing.Point(334, 5)
        Me.cmdHelpMolecularWeight.Name = "cmdHelpMolecularWeight"
        Me.cmdHelpMolecularWeight.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpMolecularWeight.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpMolecularWeight.TabIndex = 823
        Me.cmdHelpMolecularWeight.TabStop = False
        '
        'UcCoolMolarWeight
        '
        Me.UcCoolMolarWeight.ColorTheme = Util.Form.ColorThemeType.TemplateDefined
        Me.UcCoolMolarWeight.ConserveDefaultValue = False
        Me.UcCoolMolarWeight.DefaultValue = "t/h"
        Me.UcCoolMolarWeight.IgnoreComboBox = False
        Me.UcCoolMolarWeight.Location = New System.Drawing.Point(173, 0)
        Me.UcCoolMolarWeight.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolMolarWeight.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolMolarWeight.Name = "UcCoolMolarWeight"
        Me.UcCoolMolarWeight.ReadOnly = False
        Me.UcCoolMolarWeight.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolMolarWeight.TabIndex = 0
        Me.UcCoolMolarWeight.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelMolecularWeight
        '
        Me.LabelMolecularWeight.AutoSize = True
        Me.LabelMolecularWeight.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelMolecularWeight.Location = New System.Drawing.Point(2, 3)
        Me.LabelMolecularWeight.Name = "LabelMolecularWeight"
        Me.LabelMolecularWeight.Size = New System.Drawing.Size(74, 13)
        Me.LabelMolecularWeight.TabIndex = 57
        Me.LabelMolecularWeight.Text = "Masse molaire"
        '
        'tbBaseMolecularWeight
        '
        Me.tbBaseMolecularWeight.Location = New System.Drawing.Point(239, 0)
        Me.tbBaseMolecularWeight.Name = "tbBaseMolecularWeight"
        Me.tbBaseMolecularWeight.Size = New System.Drawing.Size(90, 20)
        Me.tbBaseMolecularWeight.TabIndex = 1
        Me.tbBaseMolecularWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UcCollapsiblePanelGeneralDescription
        '
        Me.UcCollapsiblePanelGeneralDescription.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelGeneralDescription.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelGeneralDescription.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanelGeneralDescription.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanelGeneralDescription.CalculateDPIOffSet = False
        Me.UcCollapsiblePanelGeneralDescription.CanCopyImage = True
        Me.UcCollapsiblePanelGeneralDescription.Controls.Add(Me.Panel7)
        Me.UcCollapsiblePanelGeneralDescription.Controls.Add(Me.Panel4)
        Me.UcCollapsiblePanelGeneralDescription.Controls.Add(Me.Panel3)
        Me.UcCollapsiblePanelGeneralDescription.Controls.Add(Me.PanelCalculationMethod)
        Me.UcCollapsiblePanelGeneralDescription.Controls.Add(Me.PanelCompressorCapacity)
        Me.UcCollapsiblePanelGeneralDescription.Controls.Add(Me.PanelMechanicalLosses)
        Me.UcCollapsiblePanelGeneralDescription.Controls.Add(Me.PanelCompressorType)
        Me.UcCollapsiblePanelGeneralDescription.Controls.Add(Me.PanelMotorSize)
        Me.UcCollapsiblePanelGeneralDescription.Controls.Add(Me.PanelNbStages)
        Me.UcCollapsiblePanelGeneralDescription.Controls.Add(Me.PanelMotorEfficiency)
        Me.UcCollapsiblePanelGeneralDescription.Curvature = 10
        Me.UcCollapsiblePanelGeneralDescription.CurveMode = CustomPanelControl.CornerCurveMode.HighLeft_HighRight_LOWLEFT_LOWRIGHT
        Me.UcCollapsiblePanelGeneralDescription.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanelGeneralDescription.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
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
        Me.UcCollapsiblePanelGeneralDescription.Location = New System.Drawing.Point(8, 37)
        Me.UcCollapsiblePanelGeneralDescription.MarginCol1 = 343
        Me.UcCollapsiblePanelGeneralDescription.MarginCol2 = 472
        Me.UcCollapsiblePanelGeneralDescription.MarginCol3 = 621
        Me.UcCollapsiblePanelGeneralDescription.MarginCol4 = 700
        Me.UcCollapsiblePanelGeneralDescription.MarginTitle = 24
        Me.UcCollapsiblePanelGeneralDescription.Name = "UcCollapsiblePanelGeneralDescription"
        Me.UcCollapsiblePanelGeneralDescription.ShowHelp = False
        Me.UcCollapsiblePanelGeneralDescription.ShowMaximize = False
        Me.UcCollapsiblePanelGeneralDescription.Size = New System.Drawing.Size(377, 230)
        Me.UcCollapsiblePanelGeneralDescription.TabIndex = 851
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.UcCoolCombobox3)
        Me.Panel4.Controls.Add(Me.cmdHelpPolytropicEfficiencyAtFullLoad)
        Me.Panel4.Controls.Add(Me.LabelPolytropicEfficiency)
        Me.Panel4.Controls.Add(Me.tbBasePolytropicEfficiency)
        Me.Panel4.Location = New System.Drawing.Point(0, 206)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(377, 20)
        Me.Panel4.TabIndex = 825
        '
        'UcCoolCombobox3
        '
        Me.UcCoolCombobox3.ColorTheme = Util.Form.ColorThemeType.TemplateDefined
        Me.UcCoolCombobox3.ConserveDefaultValue = False
        Me.UcCoolCombobox3.DefaultValue = "%"
        Me.UcCoolCombobox3.IgnoreComboBox = False
        Me.UcCoolCombobox3.Location = New System.Drawing.Point(198, 0)
        Me.UcCoolCombobox3.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCombobox3.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolCombobox3.Name = "UcCoolCombobox3"
        Me.UcCoolCombobox3.ReadOnly = True
        Me.UcCoolCombobox3.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolCombobox3.TabIndex = 825
        Me.UcCoolCombobox3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdHelpPolytropicEfficiencyAtFullLoad
        '
        Me.cmdHelpPolytropicEfficiencyAtFullLoad.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpPolytropicEfficiencyAtFullLoad.Image = CType(resources.GetObject("cmdHelpPolytropicEfficiencyAtFullLoad.Image"), System.Drawing.Image)
        Me.cmdHelpPolytropicEfficiencyAtFullLoad.Location = New System.Drawing.Point(359, 5)
        Me.cmdHelpPolytropicEfficiencyAtFullLoad.Name = "cmdHelpPolytropicEfficiencyAtFullLoad"
        Me.cmdHelpPolytropicEfficiencyAtFullLoad.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpPolytropicEfficiencyAtFullLoad.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpPolytropicEfficiencyAtFullLoad.TabIndex = 823
        Me.cmdHelpPolytropicEfficiencyAtFullLoad.TabStop = False
        '
        'LabelPolytropicEfficiency
        '
        Me.LabelPolytropicEfficiency.AutoSize = True
        Me.LabelPolytropicEfficiency.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelPolytropicEfficiency.Location = New System.Drawing.Point(2, 3)
        Me.LabelPolytropicEfficiency.Name = "LabelPolytropicEfficiency"
        Me.LabelPolytropicEfficiency.Size = New System.Drawing.Size(190, 13)
        Me.LabelPolytropicEfficiency.TabIndex = 57
        Me.LabelPolytropicEfficiency.Text = "Éfficacité polytropique à pleine charge"
        '
        'tbBasePolytropicEfficiency
        '
        Me.tbBasePolytropicEfficiency.Location = New System.Drawing.Point(264, 0)
        Me.tbBasePolytropicEfficiency.Name = "tbBasePolytropicEfficiency"
        Me.tbBasePolytropicEfficiency.Size = New System.Drawing.Size(90, 20)
        Me.tbBasePolytropicEfficiency.TabIndex = 1
        Me.tbBasePolytropicEfficiency.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.cboBaseModulationStrategy)
        Me.Panel3.Controls.Add(Me.cmdHelpModulationStrategy)
        Me.Panel3.Controls.Add(Me.LabelModulationStrategy)
        Me.Panel3.Location = New System.Drawing.Point(0, 183)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(377, 20)
        Me.Panel3.TabIndex = 827
        '
        'cboBaseModulationStrategy
        '
        Me.cboBaseModulationStrategy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseModulationStrategy.DropDownWidth = 152
        Me.cboBaseModulationStrategy.FormattingEnabled = True
        Me.cboBaseModulationStrategy.Location = New System.Drawing.Point(198, 0)
        Me.cboBaseModulationStrategy.Name = "cboBaseModulationStrategy"
        Me.cboBaseModulationStrategy.Size = New System.Drawing.Size(156, 21)
        Me.cboBaseModulationStrategy.TabIndex = 826
        '
        'cmdHelpModulationStrategy
        '
        Me.cmdHelpModulationStrategy.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpModulationStrategy.Image = CType(resources.GetObject("cmdHelpModulationStrategy.Image"), System.Drawing.Image)
        Me.cmdHelpModulationStrategy.Location = New System.Drawing.Point(359, 5)
        Me.cmdHelpModulationStrategy.Name = "cmdHelpModulationStrategy"
        Me.cmdHelpModulationStrategy.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpModulationStrategy.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpModulationStrategy.TabIndex = 823
        Me.cmdHelpModulationStrategy.TabStop = False
        '
        'LabelModulationStrategy
        '
        Me.LabelModulationStrategy.AutoSize = True
        Me.LabelModulationStrategy.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelModulationStrategy.Location = New System.Drawing.Point(2, 3)
        Me.LabelModulationStrategy.Name = "LabelModulationStrategy"
        Me.LabelModulationStrategy.Size = New System.Drawing.Size(121, 13)
        Me.LabelModulationStrategy.TabIndex = 57
        Me.LabelModulationStrategy.Text = "Stratégie de modulation"
        '
        'PanelCalculationMethod
        '
        Me.PanelCalculationMethod.Controls.Add(Me.cboBaseCalculationMethod)
        Me.PanelCalculationMethod.Controls.Add(Me.cmdHelpCalculationMethodBasedOn)
        Me.PanelCalculationMethod.Controls.Add(Me.LabelCalculationMethod)
        Me.PanelCalculationMethod.Location = New System.Drawing.Point(0, 91)
        Me.PanelCalculationMethod.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelCalculationMethod.Name = "PanelCalculationMethod"
        Me.PanelCalculationMethod.Size = New System.Drawing.Size(377, 20)
        Me.PanelCalculationMethod.TabIndex = 5
        '
        'cboBaseCalculationMethod
        '
        Me.cboBaseCalculationMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseCalculationMethod.DropDownWidth = 152
        Me.cboBaseCalculationMethod.FormattingEnabled = True
        Me.cboBaseCalculationMethod.Location = New System.Drawing.Point(198, 0)
        Me.cboBaseCalculationMethod.Name = "cboBaseCalculationMethod"
        Me.cboBaseCalculationMethod.Size = New System.Drawing.Size(156, 21)
        Me.cboBaseCalculationMethod.TabIndex = 826
        '
        'cmdHelpCalculationMethodBasedOn
        '
        Me.cmdHelpCalculationMethodBasedOn.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCalculationMethodBasedOn.Image = CType(resources.GetObject("cmdHelpCalculationMethodBasedOn.Image"), System.Drawing.Image)
        Me.cmdHelpCalculationMethodBasedOn.Location = New System.Drawing.Point(359, 5)
        Me.cmdHelpCalculationMethodBasedOn.Name = "cmdHelpCalculationMethodBasedOn"
        Me.cmdHelpCalculationMethodBasedOn.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCalculationMethodBasedOn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCalculationMethodBasedOn.TabIndex = 823
        Me.cmdHelpCalculationMethodBasedOn.TabStop = False
        '
        'LabelCalculationMethod
        '
        Me.LabelCalculationMethod.AutoSize = True
        Me.LabelCalculationMethod.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelCalculationMethod.Location = New System.Drawing.Point(2, 3)
        Me.LabelCalculationMethod.Name = "LabelCalculationMethod"
        Me.LabelCalculationMethod.Size = New System.Drawing.Size(91, 13)
        Me.LabelCalculationMethod.TabIndex = 57
        Me.LabelCalculationMethod.Text = "Calcul base sur..."
        '
        'PanelCompressorCapacity
        '
        Me.PanelCompressorCapacity.Controls.Add(Me.cmdHelpCompressorCapacity)
        Me.PanelCompressorCapacity.Controls.Add(Me.UcCoolCompressorCapacity)
        Me.PanelCompressorCapacity.Controls.Add(Me.LabelCompressorCapacity)
        Me.PanelCompressorCapacity.Controls.Add(Me.tbBaseCompressorCapacity)
        Me.PanelCompressorCapacity.Location = New System.Drawing.Point(0, 114)
        Me.PanelCompressorCapacity.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelCompressorCapacity.Name = "PanelCompressorCapacity"
        Me.PanelCompressorCapacity.Size = New System.Drawing.Size(377, 20)
        Me.PanelCompressorCapacity.TabIndex = 824
        '
        'cmdHelpCompressorCapacity
        '
        Me.cmdHelpCompressorCapacity.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCompressorCapacity.Image = CType(resources.GetObject("cmdHelpCompressorCapacity.Image"), System.Drawing.Image)
        Me.cmdHelpCompressorCapacity.Location = New System.Drawing.Point(359, 5)
        Me.cmdHelpCompressorCapacity.Name = "cmdHelpCompressorCapacity"
        Me.cmdHelpCompressorCapacity.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCompressorCapacity.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCompressorCapacity.TabIndex = 823
        Me.cmdHelpCompressorCapacity.TabStop = False
        '
        'UcCoolCompressorCapacity
        '
        Me.UcCoolCompressorCapacity.ColorTheme = Util.Form.ColorThemeType.TemplateDefined
        Me.UcCoolCompressorCapacity.ConserveDefaultValue = False
        Me.UcCoolCompressorCapacity.DefaultValue = "t/h"
        Me.UcCoolCompressorCapacity.IgnoreComboBox = False
        Me.UcCoolCompressorCapacity.Location = New System.Drawing.Point(198, 0)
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
        Me.LabelCompressorCapacity.Size = New System.Drawing.Size(128, 13)
        Me.LabelCompressorCapacity.TabIndex = 57
        Me.LabelCompressorCapacity.Text = "Capacite du compresseur"
        '
        'tbBaseCompressorCapacity
        '
        Me.tbBaseCompressorCapacity.Location = New System.Drawing.Point(264, 0)
        Me.tbBaseCompressorCapacity.Name = "tbBaseCompressorCapacity"
        Me.tbBaseCompressorCapacity.Size = New System.Drawing.Size(90, 20)
        Me.tbBaseCompressorCapacity.TabIndex = 1
        Me.tbBaseCompressorCapacity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelMechanicalLosses
        '
        Me.PanelMechanicalLosses.Controls.Add(Me.UcCoolMecanicalLosses)
        Me.PanelMechanicalLosses.Controls.Add(Me.cmdHelpMechanicalLosses)
        Me.PanelMechanicalLosses.Controls.Add(Me.LabelMechanicalLosses)
        Me.PanelMechanicalLosses.Controls.Add(Me.tbBaseMechanicalLosses)
        Me.PanelMechanicalLosses.Location = New System.Drawing.Point(0, 160)
        Me.PanelMechanicalLosses.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelMechanicalLosses.Name = "PanelMechanicalLosses"
        Me.PanelMechanicalLosses.Size = New System.Drawing.Size(377, 20)
        Me.PanelMechanicalLosses.TabIndex = 824
        '
        'UcCoolMecanicalLosses
        '
        Me.UcCoolMecanicalLosses.ColorTheme = Util.Form.ColorThemeType.TemplateDefined
        Me.UcCoolMecanicalLosses.ConserveDefaultValue = False
        Me.UcCoolMecanicalLosses.DefaultValue = "%"
        Me.UcCoolMecanicalLosses.IgnoreComboBox = False
        Me.UcCoolMecanicalLosses.Location = New System.Drawing.Point(198, 0)
        Me.UcCoolMecanicalLosses.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolMecanicalLosses.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolMecanicalLosses.Name = "UcCoolMecanicalLosses"
        Me.UcCoolMecanicalLosses.ReadOnly = True
        Me.UcCoolMecanicalLosses.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolMecanicalLosses.TabIndex = 824
        Me.UcCoolMecanicalLosses.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdHelpMechanicalLosses
        '
        Me.cmdHelpMechanicalLosses.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpMechanicalLosses.Image = CType(resources.GetObject("cmdHelpMechanicalLosses.Image"), System.Drawing.Image)
        Me.cmdHelpMechanicalLosses.Location = New System.Drawing.Point(359, 5)
        Me.cmdHelpMechanicalLosses.Name = "cmdHelpMechanicalLosses"
        Me.cmdHelpMechanicalLosses.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpMechanicalLosses.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpMechanicalLosses.TabIndex = 823
        Me.cmdHelpMechanicalLosses.TabStop = False
        '
        'LabelMechanicalLosses
        '
        Me.LabelMechanicalLosses.AutoSize = True
        Me.LabelMechanicalLosses.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelMechanicalLosses.Location = New System.Drawing.Point(2, 3)
        Me.LabelMechanicalLosses.Name = "LabelMechanicalLosses"
        Me.LabelMechanicalLosses.Size = New System.Drawing.Size(97, 13)
        Me.LabelMechanicalLosses.TabIndex = 57
        Me.LabelMechanicalLosses.Text = "Pertes mécaniques"
        '
        'tbBaseMechanicalLosses
        '
        Me.tbBaseMechanicalLosses.Location = New System.Drawing.Point(264, 0)
        Me.tbBaseMechanicalLosses.Name = "tbBaseMechanicalLosses"
        Me.tbBaseMechanicalLosses.Size = New System.Drawing.Size(90, 20)
        Me.tbBaseMechanicalLosses.TabIndex = 1
        Me.tbBaseMechanicalLosses.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelCompressorType
        '
        Me.PanelCompressorType.Controls.Add(Me.cboBaseCompressorType)
        Me.PanelCompressorType.Controls.Add(Me.cmdHelpCompressorType)
        Me.PanelCompressorType.Controls.Add(Me.LabelCompressorType)
        Me.PanelCompressorType.Location = New System.Drawing.Point(0, 45)
        Me.PanelCompressorType.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelCompressorType.Name = "PanelCompressorType"
        Me.PanelCompressorType.Size = New System.Drawing.Size(377, 20)
        Me.PanelCompressorType.TabIndex = 5
        '
        'cboBaseCompressorType
        '
        Me.cboBaseCompressorType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseCompressorType.DropDownWidth = 152
        Me.cboBaseCompressorType.FormattingEnabled = True
        Me.cboBaseCompressorType.Location = New System.Drawing.Point(198, 0)
        Me.cboBaseCompressorType.Name = "cboBaseCompressorType"
        Me.cboBaseCompressorType.Size = New System.Drawing.Size(156, 21)
        Me.cboBaseCompressorType.TabIndex = 826
        '
        'cmdHelpCompressorType
        '
        Me.cmdHelpCompressorType.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCompressorType.Image = CType(resources.GetObject("cmdHelpCompressorType.Image"), System.Drawing.Image)
        Me.cmdHelpCompressorType.Location = New System.Drawing.Point(359, 5)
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
        'PanelMotorSize
        '
        Me.PanelMotorSize.Controls.Add(Me.UcCoolMotorSize)
        Me.PanelMotorSize.Controls.Add(Me.cmdHelpMotorSize)
        Me.PanelMotorSize.Controls.Add(Me.LabelMotorSize)
        Me.PanelMotorSize.Controls.Add(Me.tbBaseMotorSize)
        Me.PanelMotorSize.Location = New System.Drawing.Point(0, 114)
        Me.PanelMotorSize.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelMotorSize.Name = "PanelMotorSize"
        Me.PanelMotorSize.Size = New System.Drawing.Size(377, 20)
        Me.PanelMotorSize.TabIndex = 824
        '
        'UcCoolMotorSize
        '
        Me.UcCoolMotorSize.ColorTheme = Util.Form.ColorThemeType.TemplateDefined
        Me.UcCoolMotorSize.ConserveDefaultValue = False
        Me.UcCoolMotorSize.DefaultValue = "t/h"
        Me.UcCoolMotorSize.IgnoreComboBox = False
        Me.UcCoolMotorSize.Location = New System.Drawing.Point(195, 0)
        Me.UcCoolMotorSize.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolMotorSize.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolMotorSize.Name = "UcCoolMotorSize"
        Me.UcCoolMotorSize.ReadOnly = False
        Me.UcCoolMotorSize.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolMotorSize.TabIndex = 826
        Me.UcCoolMotorSize.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdHelpMotorSize
        '
        Me.cmdHelpMotorSize.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpMotorSize.Image = CType(resources.GetObject("cmdHelpMotorSize.Image"), System.Drawing.Image)
        Me.cmdHelpMotorSize.Location = New System.Drawing.Point(359, 5)
        Me.cmdHelpMotorSize.Name = "cmdHelpMotorSize"
        Me.cmdHelpMotorSize.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpMotorSize.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpMotorSize.TabIndex = 823
        Me.cmdHelpMotorSize.TabStop = False
        '
        'LabelMotorSize
        '
        Me.LabelMotorSize.AutoSize = True
        Me.LabelMotorSize.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelMotorSize.Location = New System.Drawing.Point(5, 3)
        Me.LabelMotorSize.Name = "LabelMotorSize"
        Me.LabelMotorSize.Size = New System.Drawing.Size(83, 13)
        Me.LabelMotorSize.TabIndex = 57
        Me.LabelMotorSize.Text = "Taille du moteur"
        '
        'tbBaseMotorSize
        '
        Me.tbBaseMotorSize.Location = New System.Drawing.Point(264, 0)
        Me.tbBaseMotorSize.Name = "tbBaseMotorSize"
        Me.tbBaseMotorSize.Size = New System.Drawing.Size(90, 20)
        Me.tbBaseMotorSize.TabIndex = 1
        Me.tbBaseMotorSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelNbStages
        '
        Me.PanelNbStages.Controls.Add(Me.cboBaseNbStages)
        Me.PanelNbStages.Controls.Add(Me.cmdHelpNumberOfStages)
        Me.PanelNbStages.Controls.Add(Me.LabelNbStages)
        Me.PanelNbStages.Location = New System.Drawing.Point(0, 68)
        Me.PanelNbStages.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelNbStages.Name = "PanelNbStages"
        Me.PanelNbStages.Size = New System.Drawing.Size(377, 20)
        Me.PanelNbStages.TabIndex = 824
        '
        'cboBaseNbStages
        '
        Me.cboBaseNbStages.Location = New System.Drawing.Point(198, 0)
        Me.cboBaseNbStages.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.cboBaseNbStages.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.cboBaseNbStages.Name = "cboBaseNbStages"
        Me.cboBaseNbStages.Size = New System.Drawing.Size(156, 20)
        Me.cboBaseNbStages.TabIndex = 854
        Me.cboBaseNbStages.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cboBaseNbStages.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cmdHelpNumberOfStages
        '
        Me.cmdHelpNumberOfStages.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpNumberOfStages.Image = CType(resources.GetObject("cmdHelpNumberOfStages.Image"), System.Drawing.Image)
        Me.cmdHelpNumberOfStages.Location = New System.Drawing.Point(359, 5)
        Me.cmdHelpNumberOfStages.Name = "cmdHelpNumberOfStages"
        Me.cmdHelpNumberOfStages.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpNumberOfStages.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpNumberOfStages.TabIndex = 823
        Me.cmdHelpNumberOfStages.TabStop = False
        '
        'LabelNbStages
        '
        Me.LabelNbStages.AutoSize = True
        Me.LabelNbStages.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelNbStages.Location = New System.Drawing.Point(2, 3)
        Me.LabelNbStages.Name = "LabelNbStages"
        Me.LabelNbStages.Size = New System.Drawing.Size(88, 13)
        Me.LabelNbStages.TabIndex = 57
        Me.LabelNbStages.Text = "Nombre d'étages"
        '
        'PanelMotorEfficiency
        '
        Me.PanelMotorEfficiency.Controls.Add(Me.UcCoolMotorEfficiency)
        Me.PanelMotorEfficiency.Controls.Add(Me.tbBaseMotorEfficiency)
        Me.PanelMotorEfficiency.Controls.Add(Me.cmdHelpMotorEfficiency)
        Me.PanelMotorEfficiency.Controls.Add(Me.LabelMotorEfficiency)
        Me.PanelMotorEfficiency.Location = New System.Drawing.Point(0, 137)
        Me.PanelMotorEfficiency.Name = "PanelMotorEfficiency"
        Me.PanelMotorEfficiency.Size = New System.Drawing.Size(377, 20)
        Me.PanelMotorEfficiency.TabIndex = 4
        '
        'UcCoolMotorEfficiency
        '
        Me.UcCoolMotorEfficiency.ColorTheme = Util.Form.ColorThemeType.TemplateDefined
        Me.UcCoolMotorEfficiency.ConserveDefaultValue = False
        Me.UcCoolMotorEfficiency.DefaultValue = "%"
        Me.UcCoolMotorEfficiency.IgnoreComboBox = False
        Me.UcCoolMotorEfficiency.Location = New System.Drawing.Point(198, 0)
        Me.UcCoolMotorEfficiency.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolMotorEfficiency.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolMotorEfficiency.Name = "UcCoolMotorEfficiency"
        Me.UcCoolMotorEfficiency.ReadOnly = True
        Me.UcCoolMotorEfficiency.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolMotorEfficiency.TabIndex = 826
        Me.UcCoolMotorEfficiency.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbBaseMotorEfficiency
        '
        Me.tbBaseMotorEfficiency.Location = New System.Drawing.Point(264, 0)
        Me.tbBaseMotorEfficiency.Name = "tbBaseMotorEfficiency"
        Me.tbBaseMotorEfficiency.Size = New System.Drawing.Size(90, 20)
        Me.tbBaseMotorEfficiency.TabIndex = 825
        Me.tbBaseMotorEfficiency.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdHelpMotorEfficiency
        '
        Me.cmdHelpMotorEfficiency.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpMotorEfficiency.Image = CType(resources.GetObject("cmdHelpMotorEfficiency.Image"), System.Drawing.Image)
        Me.cmdHelpMotorEfficiency.Location = New System.Drawing.Point(359, 5)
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
        Me.LabelMotorEfficiency.Location = New System.Drawing.Point(2, 4)
        Me.LabelMotorEfficiency.Name = "LabelMotorEfficiency"
        Me.LabelMotorEfficiency.Size = New System.Drawing.Size(103, 13)
        Me.LabelMotorEfficiency.TabIndex = 56
        Me.LabelMotorEfficiency.Text = "Efficacite du moteur"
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
        Me.UcEquipmentBar1.TabIndex = 850
        '
        'frmDiagramViewerComp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = Global.GalviNor.Integration.Framework.My.Resources.ImagesEquipment.compresseur2_2
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(1184, 631)
        Me.Controls.Add(Me.rbShowProposed)
        Me.Controls.Add(Me.rbShowBase)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.UcCollapsiblePanelReduction)
        Me.Controls.Add(Me.UcCollapsiblePanelOutput)
        Me.Controls.Add(Me.UcCollapsiblePanelCondition)
        Me.Controls.Add(Me.UcCollapsiblePanelCoolingType)
        Me.Controls.Add(Me.UcCollapsiblePanelInput)
        Me.Controls.Add(Me.UcCollapsiblePanelGeneralDescription)
        Me.Controls.Add(Me.UcEquipmentBar1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDiagramViewerComp"
        Me.Text = "frmDiagramViewerComp"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.UcCollapsiblePanelReduction.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.cmdHelpLeakReductionRelativeToBaseCase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.cmdHelpUnregulatedAirGasUsageReduction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.cmdHelpAirGasUsageReduction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.cmdHelpUnregulatedAirGasUsage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        CType(Me.cmdHelpProposedBaseOnBaseCase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanelOutput.ResumeLayout(False)
        Me.PanelDischargePressure.ResumeLayout(False)
        Me.PanelDischargePressure.PerformLayout()
        CType(Me.cmdHelpCompressorDischargePressure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDischargeTemperature.ResumeLayout(False)
        Me.PanelDischargeTemperature.PerformLayout()
        CType(Me.cmdHelpCompressorDischargeTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelPressureDropInIntercooler.ResumeLayout(False)
        Me.PanelPressureDropInIntercooler.PerformLayout()
        CType(Me.cmdHelpPressureDropInIntercoolers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanelCondition.ResumeLayout(False)
        Me.PanelAirLeakPerc.ResumeLayout(False)
        Me.PanelAirLeakPerc.PerformLayout()
        CType(Me.cmdHelpAverageAirGasLeakPourc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelPourcentageTimeStop.ResumeLayout(False)
        Me.PanelPourcentageTimeStop.PerformLayout()
        CType(Me.cmdHelpPercentageTimeStop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelAverageLoad.ResumeLayout(False)
        Me.PanelAverageLoad.PerformLayout()
        CType(Me.cmdHelpAverageLoadDuringOperation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelOperatingHours.ResumeLayout(False)
        Me.PanelOperatingHours.PerformLayout()
        CType(Me.cmdHelpOperatingHoursPerPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanelCoolingType.ResumeLayout(False)
        Me.PanelOilReturnTemperature.ResumeLayout(False)
        Me.PanelOilReturnTemperature.PerformLayout()
        CType(Me.cmdHelpOilReturnTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCoolingSystem.ResumeLayout(False)
        Me.PanelCoolingSystem.PerformLayout()
        Me.PanelTemperatureAfterIntercoolers.ResumeLayout(False)
        Me.PanelTemperatureAfterIntercoolers.PerformLayout()
        Me.PanelTemperatureAfterAftercooler.ResumeLayout(False)
        Me.PanelTemperatureAfterAftercooler.PerformLayout()
        Me.PanelCoolingType.ResumeLayout(False)
        Me.PanelCoolingType.PerformLayout()
        Me.PanelCoolerStage.ResumeLayout(False)
        Me.PanelCoolerStage.PerformLayout()
        Me.UcCollapsiblePanelInput.ResumeLayout(False)
        Me.PanelInitialPressure.ResumeLayout(False)
        Me.PanelInitialPressure.PerformLayout()
        CType(Me.cmdHelpCompressorInletPressure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelAmbiantAirTemperature.ResumeLayout(False)
        Me.PanelAmbiantAirTemperature.PerformLayout()
        CType(Me.cmdHelpAmbientAirGasTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelPressureDropInletFilter.ResumeLayout(False)
        Me.PanelPressureDropInletFilter.PerformLayout()
        CType(Me.cmdHelpPressureDropInInletFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCompressibilityFactor.ResumeLayout(False)
        Me.PanelCompressibilityFactor.PerformLayout()
        CType(Me.cmdHelpCompressibilityFactor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelGazType.ResumeLayout(False)
        Me.PanelGazType.PerformLayout()
        CType(Me.cmdHelpGasType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSpecificHeatRatio.ResumeLayout(False)
        Me.PanelSpecificHeatRatio.PerformLayout()
        CType(Me.cmdHelpSpecificHeatRatio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMolecularWeight.ResumeLayout(False)
        Me.PanelMolecularWeight.PerformLayout()
        CType(Me.cmdHelpMolecularWeight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanelGeneralDescription.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.cmdHelpPolytropicEfficiencyAtFullLoad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.cmdHelpModulationStrategy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCalculationMethod.ResumeLayout(False)
        Me.PanelCalculationMethod.PerformLayout()
        CType(Me.cmdHelpCalculationMethodBasedOn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCompressorCapacity.ResumeLayout(False)
        Me.PanelCompressorCapacity.PerformLayout()
        CType(Me.cmdHelpCompressorCapacity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMechanicalLosses.ResumeLayout(False)
        Me.PanelMechanicalLosses.PerformLayout()
        CType(Me.cmdHelpMechanicalLosses, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCompressorType.ResumeLayout(False)
        Me.PanelCompressorType.PerformLayout()
        CType(Me.cmdHelpCompressorType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMotorSize.ResumeLayout(False)
        Me.PanelMotorSize.PerformLayout()
        CType(Me.cmdHelpMotorSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelNbStages.ResumeLayout(False)
        Me.PanelNbStages.PerformLayout()
        CType(Me.cboBaseNbStages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdHelpNumberOfStages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMotorEfficiency.ResumeLayout(False)
        Me.PanelMotorEfficiency.PerformLayout()
        CType(Me.cmdHelpMotorEfficiency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
