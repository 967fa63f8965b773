Imports GalviNor.Integration.Framework.frmDiagramViewerComp
Namespace Compression
Partial Class frmCompressor
    Inherits BaseFramework.View.AEquipmentForm
    Implements ICompressionForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCompressor))
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.UcCollapsiblePanel4 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.cmdHelpProposedBaseOnBaseCase = New System.Windows.Forms.PictureBox()
        Me.cbProposedBasedOnBaseCase = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.cmdHelpCompressorType = New System.Windows.Forms.PictureBox()
        Me.cboBaseCompressorType = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboProposedCompressorType = New System.Windows.Forms.ComboBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.cmdHelpCompressorCapacity = New System.Windows.Forms.PictureBox()
        Me.UcCoolCompressorCapacity = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.tbBaseCompressorCapacity = New System.Windows.Forms.TextBox()
        Me.tbProposedCompressorCapacity = New System.Windows.Forms.TextBox()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.cmdHelpNumberOfStages = New System.Windows.Forms.PictureBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboBaseNbStages = New System.Windows.Forms.NumericUpDown()
        Me.cboProposedNbStages = New System.Windows.Forms.NumericUpDown()
        Me.Panel28 = New System.Windows.Forms.Panel()
        Me.cmdHelpCompressibilityFactor = New System.Windows.Forms.PictureBox()
        Me.tbProposedCompressibilityFactor = New System.Windows.Forms.TextBox()
        Me.tbBaseCompressibilityFactor = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.PanelBlowoffLoadPercentage = New System.Windows.Forms.Panel()
        Me.cmdHelpBlowoffLoadPercentage = New System.Windows.Forms.PictureBox()
        Me.UcCoolCombobox25 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.tbProposedBlowoffLoadPercentage = New System.Windows.Forms.TextBox()
        Me.tbBaseBlowoffLoadPercentage = New System.Windows.Forms.TextBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.PanelMotorSize = New System.Windows.Forms.Panel()
        Me.cmdHelpMotorSize = New System.Windows.Forms.PictureBox()
        Me.UcCoolMotorSize = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.tbBaseMotorSize = New System.Windows.Forms.TextBox()
        Me.tbProposedMotorSize = New System.Windows.Forms.TextBox()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.cmdHelpSpecificHeatRatio = New System.Windows.Forms.PictureBox()
        Me.tbProposedSpecificHeatRatio = New System.Windows.Forms.TextBox()
        Me.Label132 = New System.Windows.Forms.Label()
        Me.tbBaseSpecificHeatRatio = New System.Windows.Forms.TextBox()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.cmdHelpMolecularWeight = New System.Windows.Forms.PictureBox()
        Me.UcCoolMolarWeight = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.tbProposedMolecularWeight = New System.Windows.Forms.TextBox()
        Me.tbBaseMolecularWeight = New System.Windows.Forms.TextBox()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.cmdHelpModulationStrategy = New System.Windows.Forms.PictureBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cboBaseModulationStrategy = New System.Windows.Forms.ComboBox()
        Me.cboProposedModulationStrategy = New System.Windows.Forms.ComboBox()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.cmdHelpMotorEfficiency = New System.Windows.Forms.PictureBox()
        Me.UcCoolCombobox4 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.tbBaseMotorEfficiency = New System.Windows.Forms.TextBox()
        Me.tbProposedMotorEfficiency = New System.Windows.Forms.TextBox()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.cmdHelpOperatingHoursPerPeriod = New System.Windows.Forms.PictureBox()
        Me.UcCoolCombobox7 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.tbBaseOperatingHours = New System.Windows.Forms.TextBox()
        Me.tbProposedOperatingHours = New System.Windows.Forms.TextBox()
        Me.Label125 = New System.Windows.Forms.Label()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.cmdHelpAdiabaticEfficiency = New System.Windows.Forms.PictureBox()
        Me.UcCoolCombobox6 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.tbBaseAdiabaticEfficiency = New System.Windows.Forms.TextBox()
        Me.tbProposedAdiabaticEfficiency = New System.Windows.Forms.TextBox()
        Me.Label137 = New System.Windows.Forms.Label()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.cmdHelpPolytropicEfficiencyAtFullLoad = New System.Windows.Forms.PictureBox()
        Me.UcCoolCombobox5 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.tbBasePolytropicEfficiency = New System.Windows.Forms.TextBox()
        Me.tbProposedPolytropicEfficiency = New System.Windows.Forms.TextBox()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.cmdHelpCalculationMethodBasedOn = New System.Windows.Forms.PictureBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboBaseCalculationMethod = New System.Windows.Forms.ComboBox()
        Me.cboProposedCalculationMethod = New System.Windows.Forms.ComboBox()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.cmdHelpGasType = New System.Windows.Forms.PictureBox()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.rbBaseAir = New System.Windows.Forms.RadioButton()
        Me.rbBaseOtherGas = New System.Windows.Forms.RadioButton()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.panelProposedGasType = New System.Windows.Forms.Panel()
        Me.rbProposedAir = New System.Windows.Forms.RadioButton()
        Me.rbProposedOtherGas = New System.Windows.Forms.RadioButton()
        Me.UcCollapsiblePanel3 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Panel34 = New System.Windows.Forms.Panel()
        Me.cmdHelpAverageLoadDuringOperation = New System.Windows.Forms.PictureBox()
        Me.UcCoolCombobox13 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbProposedAverageLoad = New System.Windows.Forms.TextBox()
        Me.tbProposedAverageLoad2 = New System.Windows.Forms.TextBox()
        Me.tbBaseAverageLoad = New System.Windows.Forms.TextBox()
        Me.Panel36 = New System.Windows.Forms.Panel()
        Me.cmdHelpPercentageTimeStop = New System.Windows.Forms.PictureBox()
        Me.UcCoolCombobox11 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.tbBasePercentageTimeStop = New System.Windows.Forms.TextBox()
        Me.tbProposedPercentageTimeStop = New System.Windows.Forms.TextBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Panel38 = New System.Windows.Forms.Panel()
        Me.cmdHelpCompressorInletPressure = New System.Windows.Forms.PictureBox()
        Me.UcCoolInitialPressure = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.tbProposedInitialPressure = New System.Windows.Forms.TextBox()
        Me.tbBaseInitialPressure = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Panel35 = New System.Windows.Forms.Panel()
        Me.cmdHelpCompressorDischargePressure = New System.Windows.Forms.PictureBox()
        Me.UcCoolDischargePressure = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.tbBaseDischargePressure = New System.Windows.Forms.TextBox()
        Me.lbBaseCompressorDischargePressure = New System.Windows.Forms.Label()
        Me.tbProposedDischargePressure = New System.Windows.Forms.TextBox()
        Me.Panel37 = New System.Windows.Forms.Panel()
        Me.cmdHelpAmbientAirGasTemperature = New System.Windows.Forms.PictureBox()
        Me.UcCoolAmbientAirTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lbBaseAmbiantAirTemperature = New System.Windows.Forms.Label()
        Me.tbBaseAmbiantAirTemperature = New System.Windows.Forms.TextBox()
        Me.tbProposedAmbiantAirTemperature = New System.Windows.Forms.TextBox()
        Me.PanelCompressorDischargeTemperature = New System.Windows.Forms.Panel()
        Me.cmdHelpCompressorDischargeTemperature = New System.Windows.Forms.PictureBox()
        Me.UcCoolCompressorDischargeTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.tbProposedCompressorDischargeTemperature = New System.Windows.Forms.TextBox()
        Me.tbBaseCompressorDischargeTemperature = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Panel31 = New System.Windows.Forms.Panel()
        Me.cmdHelpAverageAirGasLeakPourc = New System.Windows.Forms.PictureBox()
        Me.UcCoolCombobox14 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.tbProposedAverageAirLeakPerc = New System.Windows.Forms.TextBox()
        Me.tbBaseAverageAirLeakPerc = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel32 = New System.Windows.Forms.Panel()
        Me.cmdHelpAverageAirGasLeakACFM = New System.Windows.Forms.PictureBox()
        Me.UcCoolAverageAirGasLeakACFM = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.tbBaseAverageAirLeakACFM = New System.Windows.Forms.TextBox()
        Me.tbProposedAverageAirLeakACFM = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.cmdHelpAverageAirGasIntake = New System.Windows.Forms.PictureBox()
        Me.UcCoolAverageAirIntake = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.tbProposedAverageAirIntake = New System.Windows.Forms.TextBox()
        Me.tbBaseAverageAirIntake = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.panelUnregulatedGasUsage = New System.Windows.Forms.Panel()
        Me.UcCoolCombobox2 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.cmdHelpUnregulatedAirGasUsage = New System.Windows.Forms.PictureBox()
        Me.tbProposedUnregulatedGasUsage = New System.Windows.Forms.TextBox()
        Me.lbProposedUnregulatedGasUsage = New System.Windows.Forms.Label()
        Me.PanelRegulatedGasUsageReduction = New System.Windows.Forms.Panel()
        Me.cmdHelpAirGasUsageReduction = New System.Windows.Forms.PictureBox()
        Me.UcCoolRegulatedAirGasUsageReduction = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.tbProposedRegulatedGasUsageReduction = New System.Windows.Forms.TextBox()
        Me.panelUnregulatedGasUsageReduction = New System.Windows.Forms.Panel()
        Me.cmdHelpUnregulatedAirGasUsageReduction = New System.Windows.Forms.PictureBox()
        Me.UcCoolUnregulatedAirGasUsageReduction = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.tbProposedUnregulatedGasUsageReduction = New System.Windows.Forms.TextBox()
        Me.PanelAirLeakReduction = New System.Windows.Forms.Panel()
        Me.cmdHelpLeakReductionRelativeToBaseCase = New System.Windows.Forms.PictureBox()
        Me.UcCoolAirLeakReduction = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.tbProposedAirLeakReduction = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.PanelOptions = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.Panel29 = New System.Windows.Forms.Panel()
        Me.cmdHelpMechanicalLosses = New System.Windows.Forms.PictureBox()
        Me.UcCoolCombobox24 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.tbBaseMechanicalLosses = New System.Windows.Forms.TextBox()
        Me.tbProposedMechanicalLosses = New System.Windows.Forms.TextBox()
        Me.PanelPressureDropInIntercoolers = New System.Windows.Forms.Panel()
        Me.cmdHelpPressureDropInIntercoolers = New System.Windows.Forms.PictureBox()
        Me.UcCoolPressureDropInIntercooler = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.tbBasePressureDropInIntercooler = New System.Windows.Forms.TextBox()
        Me.tbProposedPressureDropInIntercooler = New System.Windows.Forms.TextBox()
        Me.PanelOilReturnTemperature = New System.Windows.Forms.Panel()
        Me.cmdHelpOilReturnTemperature = New System.Windows.Forms.PictureBox()
        Me.UcCoolOilReturnTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.tbProposedOilReturnTemperature = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.tbBaseOilReturnTemperature = New System.Windows.Forms.TextBox()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.cmdHelpPressureDropInInletFilter = New System.Windows.Forms.PictureBox()
        Me.UcCoolPressureDropInletFilter = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.tbBasePressureDropInletFilter = New System.Windows.Forms.TextBox()
        Me.tbProposedPressureDropInletFilter = New System.Windows.Forms.TextBox()
        Me.UcCollapsiblePanel5 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.flpAllStage = New System.Windows.Forms.FlowLayoutPanel()
        Me.PanelTemperatureAfterIntercoolers = New System.Windows.Forms.Panel()
        Me.UcCoolTemperatureAfterIntercoolers = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.tbBaseTemperatureAfterIntercoolers = New System.Windows.Forms.TextBox()
        Me.tbProposedTemperatureAfterIntercoolers = New System.Windows.Forms.TextBox()
        Me.Panel26 = New System.Windows.Forms.Panel()
        Me.UcCoolTemperatureAfterAftercooler = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.tbProposedTemperatureAfterAftercooler = New System.Windows.Forms.TextBox()
        Me.tbBaseTemperatureAfterAftercooler = New System.Windows.Forms.TextBox()
        Me.Label133 = New System.Windows.Forms.Label()
        Me.flpIntercoolers = New System.Windows.Forms.FlowLayoutPanel()
        Me.panelAftercooler = New System.Windows.Forms.Panel()
        Me.panelOilCooler = New System.Windows.Forms.Panel()
        Me.PanelResults = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.LineAirDelivery = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineFullLoadAirDelivery = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineDischargeTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LinePowerUsage = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineSpecificPowerUsage = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineEnergyAvailableInOil = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineOilFlowRate = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineEnergyAvailableInAir = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineCoolingWaterAirFlowRate = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineElectricityCO2Emissions = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineElectricityCost = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.UcEquipmentBar1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.UcCollapsiblePanel4.SuspendLayout()
        Me.Panel22.SuspendLayout()
        CType(Me.cmdHelpProposedBaseOnBaseCase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        CType(Me.cmdHelpCompressorType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.cmdHelpCompressorCapacity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel12.SuspendLayout()
        CType(Me.cmdHelpNumberOfStages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBaseNbStages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboProposedNbStages, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel28.SuspendLayout()
        CType(Me.cmdHelpCompressibilityFactor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBlowoffLoadPercentage.SuspendLayout()
        CType(Me.cmdHelpBlowoffLoadPercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMotorSize.SuspendLayout()
        CType(Me.cmdHelpMotorSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel14.SuspendLayout()
        CType(Me.cmdHelpSpecificHeatRatio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel15.SuspendLayout()
        CType(Me.cmdHelpMolecularWeight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel17.SuspendLayout()
        CType(Me.cmdHelpModulationStrategy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel18.SuspendLayout()
        CType(Me.cmdHelpMotorEfficiency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel21.SuspendLayout()
        CType(Me.cmdHelpOperatingHoursPerPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel19.SuspendLayout()
        CType(Me.cmdHelpAdiabaticEfficiency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel20.SuspendLayout()
        CType(Me.cmdHelpPolytropicEfficiencyAtFullLoad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel13.SuspendLayout()
        CType(Me.cmdHelpCalculationMethodBasedOn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel11.SuspendLayout()
        CType(Me.cmdHelpGasType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel16.SuspendLayout()
        Me.panelProposedGasType.SuspendLayout()
        Me.UcCollapsiblePanel3.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.Panel34.SuspendLayout()
        CType(Me.cmdHelpAverageLoadDuringOperation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel36.SuspendLayout()
        CType(Me.cmdHelpPercentageTimeStop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel38.SuspendLayout()
        CType(Me.cmdHelpCompressorInletPressure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel35.SuspendLayout()
        CType(Me.cmdHelpCompressorDischargePressure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel37.SuspendLayout()
        CType(Me.cmdHelpAmbientAirGasTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCompressorDischargeTemperature.SuspendLayout()
        CType(Me.cmdHelpCompressorDischargeTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel31.SuspendLayout()
        CType(Me.cmdHelpAverageAirGasLeakPourc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel32.SuspendLayout()
        CType(Me.cmdHelpAverageAirGasLeakACFM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        CType(Me.cmdHelpAverageAirGasIntake, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelUnregulatedGasUsage.SuspendLayout()
        CType(Me.cmdHelpUnregulatedAirGasUsage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelRegulatedGasUsageReduction.SuspendLayout()
        CType(Me.cmdHelpAirGasUsageReduction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelUnregulatedGasUsageReduction.SuspendLayout()
        CType(Me.cmdHelpUnregulatedAirGasUsageReduction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelAirLeakReduction.SuspendLayout()
        CType(Me.cmdHelpLeakReductionRelativeToBaseCase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelOptions.SuspendLayout()
        Me.Panel29.SuspendLayout()
        CType(Me.cmdHelpMechanicalLosses, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelPressureDropInIntercoolers.SuspendLayout()
        CType(Me.cmdHelpPressureDropInIntercoolers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelOilReturnTemperature.SuspendLayout()
        CType(Me.cmdHelpOilReturnTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel24.SuspendLayout()
        CType(Me.cmdHelpPressureDropInInletFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UcCollapsiblePanel5.SuspendLayout()
        Me.flpAllStage.SuspendLayout()
        Me.PanelTemperatureAfterIntercoolers.SuspendLayout()
        Me.Panel26.SuspendLayout()
        Me.PanelResults.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.AutoSize = True
        Me.FlowLayoutPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel3.BackColor = System.Drawing.Color.Transparent
        Me.FlowLayoutPanel3.Controls.Add(Me.UcCollapsiblePanel4)
        Me.FlowLayoutPanel3.Controls.Add(Me.UcCollapsiblePanel3)
        Me.FlowLayoutPanel3.Controls.Add(Me.PanelOptions)
        Me.FlowLayoutPanel3.Controls.Add(Me.UcCollapsiblePanel5)
        Me.FlowLayoutPanel3.Controls.Add(Me.PanelResults)
        Me.FlowLayoutPanel3.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(1, 37)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(761, 1208)
        Me.FlowLayoutPanel3.TabIndex = 0
        '
        'UcCollapsiblePanel4
        '
        Me.UcCollapsiblePanel4.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel4.CalculateDPIOffSet = False
        Me.UcCollapsiblePanel4.CanCopyImage = True
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel22)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel8)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel4)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel12)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel28)
        Me.UcCollapsiblePanel4.Controls.Add(Me.PanelBlowoffLoadPercentage)
        Me.UcCollapsiblePanel4.Controls.Add(Me.PanelMotorSize)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel14)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel15)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel17)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel18)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel21)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel19)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel20)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel13)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Panel11)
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
        Me.UcCollapsiblePanel4.Size = New System.Drawing.Size(755, 395)
        Me.UcCollapsiblePanel4.TabIndex = 0
        '
        'Panel22
        '
        Me.Panel22.Controls.Add(Me.cmdHelpProposedBaseOnBaseCase)
        Me.Panel22.Controls.Add(Me.cbProposedBasedOnBaseCase)
        Me.Panel22.Controls.Add(Me.Label3)
        Me.Panel22.Location = New System.Drawing.Point(2, 22)
        Me.Panel22.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(751, 21)
        Me.Panel22.TabIndex = 0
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
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(23, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(442, 13)
        Me.Label3.TabIndex = 169
        Me.Label3.Tag = "proposed"
        Me.Label3.Text = "Proposed case for the same compressed air/gas system with different operating con" & _
    "ditions"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.cmdHelpCompressorType)
        Me.Panel8.Controls.Add(Me.cboBaseCompressorType)
        Me.Panel8.Controls.Add(Me.Label8)
        Me.Panel8.Controls.Add(Me.cboProposedCompressorType)
        Me.Panel8.Location = New System.Drawing.Point(2, 46)
        Me.Panel8.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(751, 21)
        Me.Panel8.TabIndex = 2
        '
        'cmdHelpCompressorType
        '
        Me.cmdHelpCompressorType.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCompressorType.Image = CType(resources.GetObject("cmdHelpCompressorType.Image"), System.Drawing.Image)
        Me.cmdHelpCompressorType.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpCompressorType.Name = "cmdHelpCompressorType"
        Me.cmdHelpCompressorType.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCompressorType.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCompressorType.TabIndex = 3
        Me.cmdHelpCompressorType.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpCompressorType, "Help")
        '
        'cboBaseCompressorType
        '
        Me.cboBaseCompressorType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseCompressorType.FormattingEnabled = True
        Me.cboBaseCompressorType.Location = New System.Drawing.Point(421, 0)
        Me.cboBaseCompressorType.Name = "cboBaseCompressorType"
        Me.cboBaseCompressorType.Size = New System.Drawing.Size(152, 21)
        Me.cboBaseCompressorType.TabIndex = 0
        Me.cboBaseCompressorType.Tag = "base"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(23, 3)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(89, 13)
        Me.Label8.TabIndex = 43
        Me.Label8.Text = "Compressor type"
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
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.cmdHelpCompressorCapacity)
        Me.Panel4.Controls.Add(Me.UcCoolCompressorCapacity)
        Me.Panel4.Controls.Add(Me.Label17)
        Me.Panel4.Controls.Add(Me.tbBaseCompressorCapacity)
        Me.Panel4.Controls.Add(Me.tbProposedCompressorCapacity)
        Me.Panel4.Location = New System.Drawing.Point(2, 209)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(751, 21)
        Me.Panel4.TabIndex = 9
        '
        'cmdHelpCompressorCapacity
        '
        Me.cmdHelpCompressorCapacity.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCompressorCapacity.Image = CType(resources.GetObject("cmdHelpCompressorCapacity.Image"), System.Drawing.Image)
        Me.cmdHelpCompressorCapacity.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpCompressorCapacity.Name = "cmdHelpCompressorCapacity"
        Me.cmdHelpCompressorCapacity.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCompressorCapacity.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCompressorCapacity.TabIndex = 175
        Me.cmdHelpCompressorCapacity.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpCompressorCapacity, "Help")
        '
        'UcCoolCompressorCapacity
        '
        Me.UcCoolCompressorCapacity.ColorTheme = GalviNor.Util.Form.ColorThemeType.White_Theme
        Me.UcCoolCompressorCapacity.ConserveDefaultValue = False
        Me.UcCoolCompressorCapacity.DefaultValue = "CFM"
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
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(23, 3)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(107, 13)
        Me.Label17.TabIndex = 74
        Me.Label17.Text = "Compressor capacity"
        '
        'tbBaseCompressorCapacity
        '
        Me.tbBaseCompressorCapacity.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseCompressorCapacity.Name = "tbBaseCompressorCapacity"
        Me.tbBaseCompressorCapacity.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseCompressorCapacity.TabIndex = 0
        Me.tbBaseCompressorCapacity.Tag = "base"
        Me.tbBaseCompressorCapacity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedCompressorCapacity
        '
        Me.tbProposedCompressorCapacity.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedCompressorCapacity.Name = "tbProposedCompressorCapacity"
        Me.tbProposedCompressorCapacity.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedCompressorCapacity.TabIndex = 1
        Me.tbProposedCompressorCapacity.Tag = "proposed"
        Me.tbProposedCompressorCapacity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.cmdHelpNumberOfStages)
        Me.Panel12.Controls.Add(Me.Label9)
        Me.Panel12.Controls.Add(Me.cboBaseNbStages)
        Me.Panel12.Controls.Add(Me.cboProposedNbStages)
        Me.Panel12.Location = New System.Drawing.Point(2, 70)
        Me.Panel12.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(751, 20)
        Me.Panel12.TabIndex = 3
        '
        'cmdHelpNumberOfStages
        '
        Me.cmdHelpNumberOfStages.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpNumberOfStages.Image = CType(resources.GetObject("cmdHelpNumberOfStages.Image"), System.Drawing.Image)
        Me.cmdHelpNumberOfStages.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpNumberOfStages.Name = "cmdHelpNumberOfStages"
        Me.cmdHelpNumberOfStages.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpNumberOfStages.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpNumberOfStages.TabIndex = 44
        Me.cmdHelpNumberOfStages.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpNumberOfStages, "Help")
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(23, 3)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(92, 13)
        Me.Label9.TabIndex = 60
        Me.Label9.Text = "Number of stages"
        '
        'cboBaseNbStages
        '
        Me.cboBaseNbStages.Location = New System.Drawing.Point(421, 0)
        Me.cboBaseNbStages.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.cboBaseNbStages.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.cboBaseNbStages.Name = "cboBaseNbStages"
        Me.cboBaseNbStages.Size = New System.Drawing.Size(152, 20)
        Me.cboBaseNbStages.TabIndex = 0
        Me.cboBaseNbStages.Tag = "base"
        Me.cboBaseNbStages.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cboBaseNbStages.Value = New Decimal(New Integer() {6, 0, 0, 0})
        '
        'cboProposedNbStages
        '
        Me.cboProposedNbStages.Location = New System.Drawing.Point(579, 0)
        Me.cboProposedNbStages.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.cboProposedNbStages.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.cboProposedNbStages.Name = "cboProposedNbStages"
        Me.cboProposedNbStages.Size = New System.Drawing.Size(152, 20)
        Me.cboProposedNbStages.TabIndex = 1
        Me.cboProposedNbStages.Tag = "proposed"
        Me.cboProposedNbStages.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cboProposedNbStages.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Panel28
        '
        Me.Panel28.Controls.Add(Me.cmdHelpCompressibilityFactor)
        Me.Panel28.Controls.Add(Me.tbProposedCompressibilityFactor)
        Me.Panel28.Controls.Add(Me.tbBaseCompressibilityFactor)
        Me.Panel28.Controls.Add(Me.Label40)
        Me.Panel28.Location = New System.Drawing.Point(2, 162)
        Me.Panel28.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(751, 20)
        Me.Panel28.TabIndex = 7
        '
        'cmdHelpCompressibilityFactor
        '
        Me.cmdHelpCompressibilityFactor.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCompressibilityFactor.Image = CType(resources.GetObject("cmdHelpCompressibilityFactor.Image"), System.Drawing.Image)
        Me.cmdHelpCompressibilityFactor.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpCompressibilityFactor.Name = "cmdHelpCompressibilityFactor"
        Me.cmdHelpCompressibilityFactor.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCompressibilityFactor.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCompressibilityFactor.TabIndex = 173
        Me.cmdHelpCompressibilityFactor.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpCompressibilityFactor, "Help")
        '
        'tbProposedCompressibilityFactor
        '
        Me.tbProposedCompressibilityFactor.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedCompressibilityFactor.Name = "tbProposedCompressibilityFactor"
        Me.tbProposedCompressibilityFactor.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedCompressibilityFactor.TabIndex = 1
        Me.tbProposedCompressibilityFactor.Tag = "proposed"
        Me.tbProposedCompressibilityFactor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbBaseCompressibilityFactor
        '
        Me.tbBaseCompressibilityFactor.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseCompressibilityFactor.Name = "tbBaseCompressibilityFactor"
        Me.tbBaseCompressibilityFactor.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseCompressibilityFactor.TabIndex = 0
        Me.tbBaseCompressibilityFactor.Tag = "base"
        Me.tbBaseCompressibilityFactor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(23, 3)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(110, 13)
        Me.Label40.TabIndex = 168
        Me.Label40.Tag = "base"
        Me.Label40.Text = "Compressibility factor"
        '
        'PanelBlowoffLoadPercentage
        '
        Me.PanelBlowoffLoadPercentage.Controls.Add(Me.cmdHelpBlowoffLoadPercentage)
        Me.PanelBlowoffLoadPercentage.Controls.Add(Me.UcCoolCombobox25)
        Me.PanelBlowoffLoadPercentage.Controls.Add(Me.tbProposedBlowoffLoadPercentage)
        Me.PanelBlowoffLoadPercentage.Controls.Add(Me.tbBaseBlowoffLoadPercentage)
        Me.PanelBlowoffLoadPercentage.Controls.Add(Me.Label64)
        Me.PanelBlowoffLoadPercentage.Location = New System.Drawing.Point(2, 302)
        Me.PanelBlowoffLoadPercentage.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelBlowoffLoadPercentage.Name = "PanelBlowoffLoadPercentage"
        Me.PanelBlowoffLoadPercentage.Size = New System.Drawing.Size(751, 20)
        Me.PanelBlowoffLoadPercentage.TabIndex = 13
        '
        'cmdHelpBlowoffLoadPercentage
        '
        Me.cmdHelpBlowoffLoadPercentage.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpBlowoffLoadPercentage.Image = CType(resources.GetObject("cmdHelpBlowoffLoadPercentage.Image"), System.Drawing.Image)
        Me.cmdHelpBlowoffLoadPercentage.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpBlowoffLoadPercentage.Name = "cmdHelpBlowoffLoadPercentage"
        Me.cmdHelpBlowoffLoadPercentage.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpBlowoffLoadPercentage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpBlowoffLoadPercentage.TabIndex = 179
        Me.cmdHelpBlowoffLoadPercentage.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpBlowoffLoadPercentage, "Help")
        '
        'UcCoolCombobox25
        '
        Me.UcCoolCombobox25.ColorTheme = GalviNor.Util.Form.ColorThemeType.White_Theme
        Me.UcCoolCombobox25.ConserveDefaultValue = False
        Me.UcCoolCombobox25.DefaultValue = "%"
        Me.UcCoolCombobox25.IgnoreComboBox = False
        Me.UcCoolCombobox25.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolCombobox25.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCombobox25.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolCombobox25.Name = "UcCoolCombobox25"
        Me.UcCoolCombobox25.ReadOnly = False
        Me.UcCoolCombobox25.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolCombobox25.TabIndex = 2
        Me.UcCoolCombobox25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbProposedBlowoffLoadPercentage
        '
        Me.tbProposedBlowoffLoadPercentage.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedBlowoffLoadPercentage.Name = "tbProposedBlowoffLoadPercentage"
        Me.tbProposedBlowoffLoadPercentage.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedBlowoffLoadPercentage.TabIndex = 1
        Me.tbProposedBlowoffLoadPercentage.Tag = "proposed"
        Me.tbProposedBlowoffLoadPercentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbBaseBlowoffLoadPercentage
        '
        Me.tbBaseBlowoffLoadPercentage.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseBlowoffLoadPercentage.Name = "tbBaseBlowoffLoadPercentage"
        Me.tbBaseBlowoffLoadPercentage.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseBlowoffLoadPercentage.TabIndex = 0
        Me.tbBaseBlowoffLoadPercentage.Tag = "base"
        Me.tbBaseBlowoffLoadPercentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(23, 3)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(124, 13)
        Me.Label64.TabIndex = 82
        Me.Label64.Text = "Blowoff load percentage"
        '
        'PanelMotorSize
        '
        Me.PanelMotorSize.Controls.Add(Me.cmdHelpMotorSize)
        Me.PanelMotorSize.Controls.Add(Me.UcCoolMotorSize)
        Me.PanelMotorSize.Controls.Add(Me.Label10)
        Me.PanelMotorSize.Controls.Add(Me.tbBaseMotorSize)
        Me.PanelMotorSize.Controls.Add(Me.tbProposedMotorSize)
        Me.PanelMotorSize.Location = New System.Drawing.Point(2, 232)
        Me.PanelMotorSize.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelMotorSize.Name = "PanelMotorSize"
        Me.PanelMotorSize.Size = New System.Drawing.Size(751, 20)
        Me.PanelMotorSize.TabIndex = 10
        '
        'cmdHelpMotorSize
        '
        Me.cmdHelpMotorSize.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpMotorSize.Image = CType(resources.GetObject("cmdHelpMotorSize.Image"), System.Drawing.Image)
        Me.cmdHelpMotorSize.Location = New System.Drawing.Point(737, 5)
        Me.cmdHelpMotorSize.Name = "cmdHelpMotorSize"
        Me.cmdHelpMotorSize.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpMotorSize.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpMotorSize.TabIndex = 176
        Me.cmdHelpMotorSize.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpMotorSize, "Help")
        '
        'UcCoolMotorSize
        '
        Me.UcCoolMotorSize.ColorTheme = GalviNor.Util.Form.ColorThemeType.White_Theme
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
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(23, 4)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 13)
        Me.Label10.TabIndex = 61
        Me.Label10.Text = "Motor size"
        '
        'tbBaseMotorSize
        '
        Me.tbBaseMotorSize.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseMotorSize.Name = "tbBaseMotorSize"
        Me.tbBaseMotorSize.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseMotorSize.TabIndex = 0
        Me.tbBaseMotorSize.Tag = "base"
        Me.tbBaseMotorSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedMotorSize
        '
        Me.tbProposedMotorSize.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedMotorSize.Name = "tbProposedMotorSize"
        Me.tbProposedMotorSize.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedMotorSize.TabIndex = 1
        Me.tbProposedMotorSize.Tag = "proposed"
        Me.tbProposedMotorSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.cmdHelpSpecificHeatRatio)
        Me.Panel14.Controls.Add(Me.tbProposedSpecificHeatRatio)
        Me.Panel14.Controls.Add(Me.Label132)
        Me.Panel14.Controls.Add(Me.tbBaseSpecificHeatRatio)
        Me.Panel14.Location = New System.Drawing.Point(2, 139)
        Me.Panel14.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(751, 20)
        Me.Panel14.TabIndex = 6
        '
        'cmdHelpSpecificHeatRatio
        '
        Me.cmdHelpSpecificHeatRatio.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpSpecificHeatRatio.Image = CType(resources.GetObject("cmdHelpSpecificHeatRatio.Image"), System.Drawing.Image)
        Me.cmdHelpSpecificHeatRatio.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpSpecificHeatRatio.Name = "cmdHelpSpecificHeatRatio"
        Me.cmdHelpSpecificHeatRatio.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpSpecificHeatRatio.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpSpecificHeatRatio.TabIndex = 172
        Me.cmdHelpSpecificHeatRatio.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpSpecificHeatRatio, "Help")
        '
        'tbProposedSpecificHeatRatio
        '
        Me.tbProposedSpecificHeatRatio.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedSpecificHeatRatio.Name = "tbProposedSpecificHeatRatio"
        Me.tbProposedSpecificHeatRatio.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedSpecificHeatRatio.TabIndex = 1
        Me.tbProposedSpecificHeatRatio.Tag = "proposed"
        Me.tbProposedSpecificHeatRatio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label132
        '
        Me.Label132.AutoSize = True
        Me.Label132.Location = New System.Drawing.Point(23, 3)
        Me.Label132.Name = "Label132"
        Me.Label132.Size = New System.Drawing.Size(93, 13)
        Me.Label132.TabIndex = 87
        Me.Label132.Tag = "base"
        Me.Label132.Text = "Specific heat ratio"
        '
        'tbBaseSpecificHeatRatio
        '
        Me.tbBaseSpecificHeatRatio.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseSpecificHeatRatio.Name = "tbBaseSpecificHeatRatio"
        Me.tbBaseSpecificHeatRatio.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseSpecificHeatRatio.TabIndex = 0
        Me.tbBaseSpecificHeatRatio.Tag = "base"
        Me.tbBaseSpecificHeatRatio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.cmdHelpMolecularWeight)
        Me.Panel15.Controls.Add(Me.UcCoolMolarWeight)
        Me.Panel15.Controls.Add(Me.Label16)
        Me.Panel15.Controls.Add(Me.tbProposedMolecularWeight)
        Me.Panel15.Controls.Add(Me.tbBaseMolecularWeight)
        Me.Panel15.Location = New System.Drawing.Point(2, 116)
        Me.Panel15.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(751, 20)
        Me.Panel15.TabIndex = 5
        '
        'cmdHelpMolecularWeight
        '
        Me.cmdHelpMolecularWeight.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpMolecularWeight.Image = CType(resources.GetObject("cmdHelpMolecularWeight.Image"), System.Drawing.Image)
        Me.cmdHelpMolecularWeight.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpMolecularWeight.Name = "cmdHelpMolecularWeight"
        Me.cmdHelpMolecularWeight.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpMolecularWeight.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpMolecularWeight.TabIndex = 171
        Me.cmdHelpMolecularWeight.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpMolecularWeight, "Help")
        '
        'UcCoolMolarWeight
        '
        Me.UcCoolMolarWeight.ColorTheme = GalviNor.Util.Form.ColorThemeType.White_Theme
        Me.UcCoolMolarWeight.ConserveDefaultValue = False
        Me.UcCoolMolarWeight.DefaultValue = "g/mol"
        Me.UcCoolMolarWeight.IgnoreComboBox = False
        Me.UcCoolMolarWeight.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolMolarWeight.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolMolarWeight.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolMolarWeight.Name = "UcCoolMolarWeight"
        Me.UcCoolMolarWeight.ReadOnly = False
        Me.UcCoolMolarWeight.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolMolarWeight.TabIndex = 2
        Me.UcCoolMolarWeight.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(23, 3)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(87, 13)
        Me.Label16.TabIndex = 79
        Me.Label16.Tag = "base"
        Me.Label16.Text = "Molecular weight"
        '
        'tbProposedMolecularWeight
        '
        Me.tbProposedMolecularWeight.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedMolecularWeight.Name = "tbProposedMolecularWeight"
        Me.tbProposedMolecularWeight.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedMolecularWeight.TabIndex = 1
        Me.tbProposedMolecularWeight.Tag = "proposed"
        Me.tbProposedMolecularWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbBaseMolecularWeight
        '
        Me.tbBaseMolecularWeight.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseMolecularWeight.Name = "tbBaseMolecularWeight"
        Me.tbBaseMolecularWeight.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseMolecularWeight.TabIndex = 0
        Me.tbBaseMolecularWeight.Tag = "base"
        Me.tbBaseMolecularWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.cmdHelpModulationStrategy)
        Me.Panel17.Controls.Add(Me.Label15)
        Me.Panel17.Controls.Add(Me.cboBaseModulationStrategy)
        Me.Panel17.Controls.Add(Me.cboProposedModulationStrategy)
        Me.Panel17.Location = New System.Drawing.Point(2, 278)
        Me.Panel17.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(751, 21)
        Me.Panel17.TabIndex = 12
        '
        'cmdHelpModulationStrategy
        '
        Me.cmdHelpModulationStrategy.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpModulationStrategy.Image = CType(resources.GetObject("cmdHelpModulationStrategy.Image"), System.Drawing.Image)
        Me.cmdHelpModulationStrategy.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpModulationStrategy.Name = "cmdHelpModulationStrategy"
        Me.cmdHelpModulationStrategy.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpModulationStrategy.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpModulationStrategy.TabIndex = 178
        Me.cmdHelpModulationStrategy.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpModulationStrategy, "Help")
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(23, 3)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(103, 13)
        Me.Label15.TabIndex = 67
        Me.Label15.Text = "Modulation strategy"
        '
        'cboBaseModulationStrategy
        '
        Me.cboBaseModulationStrategy.DropDownHeight = 190
        Me.cboBaseModulationStrategy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseModulationStrategy.DropDownWidth = 450
        Me.cboBaseModulationStrategy.FormattingEnabled = True
        Me.cboBaseModulationStrategy.IntegralHeight = False
        Me.cboBaseModulationStrategy.Location = New System.Drawing.Point(421, 0)
        Me.cboBaseModulationStrategy.Name = "cboBaseModulationStrategy"
        Me.cboBaseModulationStrategy.Size = New System.Drawing.Size(152, 21)
        Me.cboBaseModulationStrategy.TabIndex = 0
        Me.cboBaseModulationStrategy.Tag = "base"
        '
        'cboProposedModulationStrategy
        '
        Me.cboProposedModulationStrategy.DropDownHeight = 190
        Me.cboProposedModulationStrategy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProposedModulationStrategy.DropDownWidth = 450
        Me.cboProposedModulationStrategy.FormattingEnabled = True
        Me.cboProposedModulationStrategy.IntegralHeight = False
        Me.cboProposedModulationStrategy.Location = New System.Drawing.Point(579, 0)
        Me.cboProposedModulationStrategy.Name = "cboProposedModulationStrategy"
        Me.cboProposedModulationStrategy.Size = New System.Drawing.Size(152, 21)
        Me.cboProposedModulationStrategy.TabIndex = 1
        Me.cboProposedModulationStrategy.Tag = "proposed"
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.cmdHelpMotorEfficiency)
        Me.Panel18.Controls.Add(Me.UcCoolCombobox4)
        Me.Panel18.Controls.Add(Me.Label12)
        Me.Panel18.Controls.Add(Me.tbBaseMotorEfficiency)
        Me.Panel18.Controls.Add(Me.tbProposedMotorEfficiency)
        Me.Panel18.Location = New System.Drawing.Point(2, 255)
        Me.Panel18.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(751, 20)
        Me.Panel18.TabIndex = 11
        '
        'cmdHelpMotorEfficiency
        '
        Me.cmdHelpMotorEfficiency.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpMotorEfficiency.Image = CType(resources.GetObject("cmdHelpMotorEfficiency.Image"), System.Drawing.Image)
        Me.cmdHelpMotorEfficiency.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpMotorEfficiency.Name = "cmdHelpMotorEfficiency"
        Me.cmdHelpMotorEfficiency.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpMotorEfficiency.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpMotorEfficiency.TabIndex = 177
        Me.cmdHelpMotorEfficiency.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpMotorEfficiency, "Help")
        '
        'UcCoolCombobox4
        '
        Me.UcCoolCombobox4.ColorTheme = GalviNor.Util.Form.ColorThemeType.White_Theme
        Me.UcCoolCombobox4.ConserveDefaultValue = False
        Me.UcCoolCombobox4.DefaultValue = "%"
        Me.UcCoolCombobox4.IgnoreComboBox = False
        Me.UcCoolCombobox4.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolCombobox4.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCombobox4.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolCombobox4.Name = "UcCoolCombobox4"
        Me.UcCoolCombobox4.ReadOnly = False
        Me.UcCoolCombobox4.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolCombobox4.TabIndex = 2
        Me.UcCoolCombobox4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(23, 3)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(84, 13)
        Me.Label12.TabIndex = 64
        Me.Label12.Text = "Motor efficiency"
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
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.cmdHelpOperatingHoursPerPeriod)
        Me.Panel21.Controls.Add(Me.UcCoolCombobox7)
        Me.Panel21.Controls.Add(Me.tbBaseOperatingHours)
        Me.Panel21.Controls.Add(Me.tbProposedOperatingHours)
        Me.Panel21.Controls.Add(Me.Label125)
        Me.Panel21.Location = New System.Drawing.Point(2, 371)
        Me.Panel21.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(751, 20)
        Me.Panel21.TabIndex = 16
        '
        'cmdHelpOperatingHoursPerPeriod
        '
        Me.cmdHelpOperatingHoursPerPeriod.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpOperatingHoursPerPeriod.Image = CType(resources.GetObject("cmdHelpOperatingHoursPerPeriod.Image"), System.Drawing.Image)
        Me.cmdHelpOperatingHoursPerPeriod.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpOperatingHoursPerPeriod.Name = "cmdHelpOperatingHoursPerPeriod"
        Me.cmdHelpOperatingHoursPerPeriod.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpOperatingHoursPerPeriod.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpOperatingHoursPerPeriod.TabIndex = 182
        Me.cmdHelpOperatingHoursPerPeriod.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpOperatingHoursPerPeriod, "Help")
        '
        'UcCoolCombobox7
        '
        Me.UcCoolCombobox7.ColorTheme = GalviNor.Util.Form.ColorThemeType.White_Theme
        Me.UcCoolCombobox7.ConserveDefaultValue = False
        Me.UcCoolCombobox7.DefaultValue = "h"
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
        'Label125
        '
        Me.Label125.AutoSize = True
        Me.Label125.Location = New System.Drawing.Point(23, 3)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(137, 13)
        Me.Label125.TabIndex = 85
        Me.Label125.Text = "Operating hours per period"
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.cmdHelpAdiabaticEfficiency)
        Me.Panel19.Controls.Add(Me.UcCoolCombobox6)
        Me.Panel19.Controls.Add(Me.tbBaseAdiabaticEfficiency)
        Me.Panel19.Controls.Add(Me.tbProposedAdiabaticEfficiency)
        Me.Panel19.Controls.Add(Me.Label137)
        Me.Panel19.Location = New System.Drawing.Point(2, 348)
        Me.Panel19.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(751, 20)
        Me.Panel19.TabIndex = 15
        '
        'cmdHelpAdiabaticEfficiency
        '
        Me.cmdHelpAdiabaticEfficiency.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpAdiabaticEfficiency.Image = CType(resources.GetObject("cmdHelpAdiabaticEfficiency.Image"), System.Drawing.Image)
        Me.cmdHelpAdiabaticEfficiency.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpAdiabaticEfficiency.Name = "cmdHelpAdiabaticEfficiency"
        Me.cmdHelpAdiabaticEfficiency.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpAdiabaticEfficiency.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpAdiabaticEfficiency.TabIndex = 181
        Me.cmdHelpAdiabaticEfficiency.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpAdiabaticEfficiency, "Help")
        '
        'UcCoolCombobox6
        '
        Me.UcCoolCombobox6.ColorTheme = GalviNor.Util.Form.ColorThemeType.White_Theme
        Me.UcCoolCombobox6.ConserveDefaultValue = False
        Me.UcCoolCombobox6.DefaultValue = "%"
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
        'tbBaseAdiabaticEfficiency
        '
        Me.tbBaseAdiabaticEfficiency.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseAdiabaticEfficiency.Name = "tbBaseAdiabaticEfficiency"
        Me.tbBaseAdiabaticEfficiency.ReadOnly = True
        Me.tbBaseAdiabaticEfficiency.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseAdiabaticEfficiency.TabIndex = 0
        Me.tbBaseAdiabaticEfficiency.Tag = "base"
        Me.tbBaseAdiabaticEfficiency.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedAdiabaticEfficiency
        '
        Me.tbProposedAdiabaticEfficiency.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedAdiabaticEfficiency.Name = "tbProposedAdiabaticEfficiency"
        Me.tbProposedAdiabaticEfficiency.ReadOnly = True
        Me.tbProposedAdiabaticEfficiency.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedAdiabaticEfficiency.TabIndex = 1
        Me.tbProposedAdiabaticEfficiency.Tag = "proposed"
        Me.tbProposedAdiabaticEfficiency.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label137
        '
        Me.Label137.AutoSize = True
        Me.Label137.Location = New System.Drawing.Point(23, 3)
        Me.Label137.Name = "Label137"
        Me.Label137.Size = New System.Drawing.Size(100, 13)
        Me.Label137.TabIndex = 90
        Me.Label137.Text = "Adiabatic efficiency"
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.cmdHelpPolytropicEfficiencyAtFullLoad)
        Me.Panel20.Controls.Add(Me.UcCoolCombobox5)
        Me.Panel20.Controls.Add(Me.Label28)
        Me.Panel20.Controls.Add(Me.tbBasePolytropicEfficiency)
        Me.Panel20.Controls.Add(Me.tbProposedPolytropicEfficiency)
        Me.Panel20.Location = New System.Drawing.Point(2, 325)
        Me.Panel20.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(751, 20)
        Me.Panel20.TabIndex = 14
        '
        'cmdHelpPolytropicEfficiencyAtFullLoad
        '
        Me.cmdHelpPolytropicEfficiencyAtFullLoad.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpPolytropicEfficiencyAtFullLoad.Image = CType(resources.GetObject("cmdHelpPolytropicEfficiencyAtFullLoad.Image"), System.Drawing.Image)
        Me.cmdHelpPolytropicEfficiencyAtFullLoad.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpPolytropicEfficiencyAtFullLoad.Name = "cmdHelpPolytropicEfficiencyAtFullLoad"
        Me.cmdHelpPolytropicEfficiencyAtFullLoad.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpPolytropicEfficiencyAtFullLoad.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpPolytropicEfficiencyAtFullLoad.TabIndex = 180
        Me.cmdHelpPolytropicEfficiencyAtFullLoad.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpPolytropicEfficiencyAtFullLoad, "Help")
        '
        'UcCoolCombobox5
        '
        Me.UcCoolCombobox5.ColorTheme = GalviNor.Util.Form.ColorThemeType.White_Theme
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
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(23, 3)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(145, 13)
        Me.Label28.TabIndex = 77
        Me.Label28.Text = "Full load polytropic efficiency"
        '
        'tbBasePolytropicEfficiency
        '
        Me.tbBasePolytropicEfficiency.Location = New System.Drawing.Point(421, 0)
        Me.tbBasePolytropicEfficiency.Name = "tbBasePolytropicEfficiency"
        Me.tbBasePolytropicEfficiency.Size = New System.Drawing.Size(152, 20)
        Me.tbBasePolytropicEfficiency.TabIndex = 0
        Me.tbBasePolytropicEfficiency.Tag = "base"
        Me.tbBasePolytropicEfficiency.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedPolytropicEfficiency
        '
        Me.tbProposedPolytropicEfficiency.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedPolytropicEfficiency.Name = "tbProposedPolytropicEfficiency"
        Me.tbProposedPolytropicEfficiency.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedPolytropicEfficiency.TabIndex = 1
        Me.tbProposedPolytropicEfficiency.Tag = "proposed"
        Me.tbProposedPolytropicEfficiency.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.cmdHelpCalculationMethodBasedOn)
        Me.Panel13.Controls.Add(Me.Label6)
        Me.Panel13.Controls.Add(Me.cboBaseCalculationMethod)
        Me.Panel13.Controls.Add(Me.cboProposedCalculationMethod)
        Me.Panel13.Location = New System.Drawing.Point(2, 185)
        Me.Panel13.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(751, 21)
        Me.Panel13.TabIndex = 8
        '
        'cmdHelpCalculationMethodBasedOn
        '
        Me.cmdHelpCalculationMethodBasedOn.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCalculationMethodBasedOn.Image = CType(resources.GetObject("cmdHelpCalculationMethodBasedOn.Image"), System.Drawing.Image)
        Me.cmdHelpCalculationMethodBasedOn.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpCalculationMethodBasedOn.Name = "cmdHelpCalculationMethodBasedOn"
        Me.cmdHelpCalculationMethodBasedOn.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCalculationMethodBasedOn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCalculationMethodBasedOn.TabIndex = 174
        Me.cmdHelpCalculationMethodBasedOn.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpCalculationMethodBasedOn, "Help")
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(23, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(145, 13)
        Me.Label6.TabIndex = 72
        Me.Label6.Text = "Calculation method based on"
        '
        'cboBaseCalculationMethod
        '
        Me.cboBaseCalculationMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseCalculationMethod.DropDownWidth = 160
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
        Me.cboProposedCalculationMethod.DropDownWidth = 160
        Me.cboProposedCalculationMethod.FormattingEnabled = True
        Me.cboProposedCalculationMethod.Location = New System.Drawing.Point(579, 0)
        Me.cboProposedCalculationMethod.Name = "cboProposedCalculationMethod"
        Me.cboProposedCalculationMethod.Size = New System.Drawing.Size(152, 21)
        Me.cboProposedCalculationMethod.TabIndex = 1
        Me.cboProposedCalculationMethod.Tag = "proposed"
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.cmdHelpGasType)
        Me.Panel11.Controls.Add(Me.Panel16)
        Me.Panel11.Controls.Add(Me.Label13)
        Me.Panel11.Controls.Add(Me.panelProposedGasType)
        Me.Panel11.Location = New System.Drawing.Point(2, 93)
        Me.Panel11.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(751, 20)
        Me.Panel11.TabIndex = 4
        '
        'cmdHelpGasType
        '
        Me.cmdHelpGasType.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpGasType.Image = CType(resources.GetObject("cmdHelpGasType.Image"), System.Drawing.Image)
        Me.cmdHelpGasType.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpGasType.Name = "cmdHelpGasType"
        Me.cmdHelpGasType.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpGasType.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpGasType.TabIndex = 170
        Me.cmdHelpGasType.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpGasType, "Help")
        '
        'Panel16
        '
        Me.Panel16.AutoSize = True
        Me.Panel16.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel16.Controls.Add(Me.rbBaseAir)
        Me.Panel16.Controls.Add(Me.rbBaseOtherGas)
        Me.Panel16.Location = New System.Drawing.Point(421, 0)
        Me.Panel16.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(116, 17)
        Me.Panel16.TabIndex = 0
        '
        'rbBaseAir
        '
        Me.rbBaseAir.AutoSize = True
        Me.rbBaseAir.Location = New System.Drawing.Point(0, 0)
        Me.rbBaseAir.Margin = New System.Windows.Forms.Padding(0)
        Me.rbBaseAir.Name = "rbBaseAir"
        Me.rbBaseAir.Size = New System.Drawing.Size(38, 17)
        Me.rbBaseAir.TabIndex = 0
        Me.rbBaseAir.TabStop = True
        Me.rbBaseAir.Tag = "base"
        Me.rbBaseAir.Text = "Air"
        Me.rbBaseAir.UseVisualStyleBackColor = True
        '
        'rbBaseOtherGas
        '
        Me.rbBaseOtherGas.AutoSize = True
        Me.rbBaseOtherGas.Location = New System.Drawing.Point(43, 0)
        Me.rbBaseOtherGas.Margin = New System.Windows.Forms.Padding(0)
        Me.rbBaseOtherGas.Name = "rbBaseOtherGas"
        Me.rbBaseOtherGas.Size = New System.Drawing.Size(73, 17)
        Me.rbBaseOtherGas.TabIndex = 1
        Me.rbBaseOtherGas.TabStop = True
        Me.rbBaseOtherGas.Tag = "base"
        Me.rbBaseOtherGas.Text = "Other gas"
        Me.rbBaseOtherGas.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(23, 3)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(50, 13)
        Me.Label13.TabIndex = 76
        Me.Label13.Tag = "base"
        Me.Label13.Text = "Gas type"
        '
        'panelProposedGasType
        '
        Me.panelProposedGasType.AutoSize = True
        Me.panelProposedGasType.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panelProposedGasType.Controls.Add(Me.rbProposedAir)
        Me.panelProposedGasType.Controls.Add(Me.rbProposedOtherGas)
        Me.panelProposedGasType.Location = New System.Drawing.Point(579, 0)
        Me.panelProposedGasType.Margin = New System.Windows.Forms.Padding(0)
        Me.panelProposedGasType.Name = "panelProposedGasType"
        Me.panelProposedGasType.Size = New System.Drawing.Size(116, 17)
        Me.panelProposedGasType.TabIndex = 1
        '
        'rbProposedAir
        '
        Me.rbProposedAir.AutoSize = True
        Me.rbProposedAir.Location = New System.Drawing.Point(0, 0)
        Me.rbProposedAir.Margin = New System.Windows.Forms.Padding(0)
        Me.rbProposedAir.Name = "rbProposedAir"
        Me.rbProposedAir.Size = New System.Drawing.Size(38, 17)
        Me.rbProposedAir.TabIndex = 2
        Me.rbProposedAir.TabStop = True
        Me.rbProposedAir.Tag = "proposed"
        Me.rbProposedAir.Text = "Air"
        Me.rbProposedAir.UseVisualStyleBackColor = True
        '
        'rbProposedOtherGas
        '
        Me.rbProposedOtherGas.AutoSize = True
        Me.rbProposedOtherGas.Location = New System.Drawing.Point(43, 0)
        Me.rbProposedOtherGas.Margin = New System.Windows.Forms.Padding(0)
        Me.rbProposedOtherGas.Name = "rbProposedOtherGas"
        Me.rbProposedOtherGas.Size = New System.Drawing.Size(73, 17)
        Me.rbProposedOtherGas.TabIndex = 3
        Me.rbProposedOtherGas.TabStop = True
        Me.rbProposedOtherGas.Tag = "proposed"
        Me.rbProposedOtherGas.Text = "Other gas"
        Me.rbProposedOtherGas.UseVisualStyleBackColor = True
        '
        'UcCollapsiblePanel3
        '
        Me.UcCollapsiblePanel3.AutoSize = True
        Me.UcCollapsiblePanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcCollapsiblePanel3.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel3.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel3.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel3.CalculateDPIOffSet = False
        Me.UcCollapsiblePanel3.CanCopyImage = True
        Me.UcCollapsiblePanel3.Controls.Add(Me.FlowLayoutPanel2)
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
        Me.UcCollapsiblePanel3.HeaderTitle = "Operating Conditions "
        Me.UcCollapsiblePanel3.IsCollapisble = True
        Me.UcCollapsiblePanel3.IsExpanded = True
        Me.UcCollapsiblePanel3.Location = New System.Drawing.Point(3, 404)
        Me.UcCollapsiblePanel3.MarginCol1 = 343
        Me.UcCollapsiblePanel3.MarginCol2 = 472
        Me.UcCollapsiblePanel3.MarginCol3 = 621
        Me.UcCollapsiblePanel3.MarginCol4 = 700
        Me.UcCollapsiblePanel3.MarginTitle = 24
        Me.UcCollapsiblePanel3.Name = "UcCollapsiblePanel3"
        Me.HelpProvider1.SetShowHelp(Me.UcCollapsiblePanel3, False)
        Me.UcCollapsiblePanel3.ShowHelp = False
        Me.UcCollapsiblePanel3.ShowMaximize = False
        Me.UcCollapsiblePanel3.Size = New System.Drawing.Size(755, 310)
        Me.UcCollapsiblePanel3.TabIndex = 1
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel2.Controls.Add(Me.Panel34)
        Me.FlowLayoutPanel2.Controls.Add(Me.Panel36)
        Me.FlowLayoutPanel2.Controls.Add(Me.Panel38)
        Me.FlowLayoutPanel2.Controls.Add(Me.Panel35)
        Me.FlowLayoutPanel2.Controls.Add(Me.Panel37)
        Me.FlowLayoutPanel2.Controls.Add(Me.PanelCompressorDischargeTemperature)
        Me.FlowLayoutPanel2.Controls.Add(Me.Panel31)
        Me.FlowLayoutPanel2.Controls.Add(Me.Panel32)
        Me.FlowLayoutPanel2.Controls.Add(Me.Panel5)
        Me.FlowLayoutPanel2.Controls.Add(Me.panelUnregulatedGasUsage)
        Me.FlowLayoutPanel2.Controls.Add(Me.PanelRegulatedGasUsageReduction)
        Me.FlowLayoutPanel2.Controls.Add(Me.panelUnregulatedGasUsageReduction)
        Me.FlowLayoutPanel2.Controls.Add(Me.PanelAirLeakReduction)
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(2, 21)
        Me.FlowLayoutPanel2.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.FlowLayoutPanel2.MaximumSize = New System.Drawing.Size(750, 0)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(750, 286)
        Me.FlowLayoutPanel2.TabIndex = 5
        '
        'Panel34
        '
        Me.Panel34.Controls.Add(Me.cmdHelpAverageLoadDuringOperation)
        Me.Panel34.Controls.Add(Me.UcCoolCombobox13)
        Me.Panel34.Controls.Add(Me.Label1)
        Me.Panel34.Controls.Add(Me.tbProposedAverageLoad)
        Me.Panel34.Controls.Add(Me.tbProposedAverageLoad2)
        Me.Panel34.Controls.Add(Me.tbBaseAverageLoad)
        Me.Panel34.Location = New System.Drawing.Point(0, 1)
        Me.Panel34.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(751, 20)
        Me.Panel34.TabIndex = 0
        '
        'cmdHelpAverageLoadDuringOperation
        '
        Me.cmdHelpAverageLoadDuringOperation.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpAverageLoadDuringOperation.Image = CType(resources.GetObject("cmdHelpAverageLoadDuringOperation.Image"), System.Drawing.Image)
        Me.cmdHelpAverageLoadDuringOperation.Location = New System.Drawing.Point(737, 3)
        Me.cmdHelpAverageLoadDuringOperation.Name = "cmdHelpAverageLoadDuringOperation"
        Me.cmdHelpAverageLoadDuringOperation.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpAverageLoadDuringOperation.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpAverageLoadDuringOperation.TabIndex = 183
        Me.cmdHelpAverageLoadDuringOperation.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpAverageLoadDuringOperation, "Help")
        '
        'UcCoolCombobox13
        '
        Me.UcCoolCombobox13.ColorTheme = GalviNor.Util.Form.ColorThemeType.White_Theme
        Me.UcCoolCombobox13.ConserveDefaultValue = False
        Me.UcCoolCombobox13.DefaultValue = "%"
        Me.UcCoolCombobox13.IgnoreComboBox = False
        Me.UcCoolCombobox13.Location = New System.Drawing.Point(332, -1)
        Me.UcCoolCombobox13.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCombobox13.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolCombobox13.Name = "UcCoolCombobox13"
        Me.UcCoolCombobox13.ReadOnly = False
        Me.UcCoolCombobox13.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolCombobox13.TabIndex = 2
        Me.UcCoolCombobox13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 13)
        Me.Label1.TabIndex = 69
        Me.Label1.Text = "Average load"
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
        'tbProposedAverageLoad2
        '
        Me.tbProposedAverageLoad2.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedAverageLoad2.Name = "tbProposedAverageLoad2"
        Me.tbProposedAverageLoad2.ReadOnly = True
        Me.tbProposedAverageLoad2.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedAverageLoad2.TabIndex = 181
        Me.tbProposedAverageLoad2.Tag = "proposed"
        Me.tbProposedAverageLoad2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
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
        'Panel36
        '
        Me.Panel36.Controls.Add(Me.cmdHelpPercentageTimeStop)
        Me.Panel36.Controls.Add(Me.UcCoolCombobox11)
        Me.Panel36.Controls.Add(Me.tbBasePercentageTimeStop)
        Me.Panel36.Controls.Add(Me.tbProposedPercentageTimeStop)
        Me.Panel36.Controls.Add(Me.Label71)
        Me.Panel36.Location = New System.Drawing.Point(0, 23)
        Me.Panel36.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Size = New System.Drawing.Size(751, 20)
        Me.Panel36.TabIndex = 1
        '
        'cmdHelpPercentageTimeStop
        '
        Me.cmdHelpPercentageTimeStop.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpPercentageTimeStop.Image = CType(resources.GetObject("cmdHelpPercentageTimeStop.Image"), System.Drawing.Image)
        Me.cmdHelpPercentageTimeStop.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpPercentageTimeStop.Name = "cmdHelpPercentageTimeStop"
        Me.cmdHelpPercentageTimeStop.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpPercentageTimeStop.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpPercentageTimeStop.TabIndex = 184
        Me.cmdHelpPercentageTimeStop.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpPercentageTimeStop, "Help")
        '
        'UcCoolCombobox11
        '
        Me.UcCoolCombobox11.ColorTheme = GalviNor.Util.Form.ColorThemeType.White_Theme
        Me.UcCoolCombobox11.ConserveDefaultValue = False
        Me.UcCoolCombobox11.DefaultValue = "%"
        Me.UcCoolCombobox11.IgnoreComboBox = False
        Me.UcCoolCombobox11.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolCombobox11.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCombobox11.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolCombobox11.Name = "UcCoolCombobox11"
        Me.UcCoolCombobox11.ReadOnly = False
        Me.UcCoolCombobox11.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolCombobox11.TabIndex = 2
        Me.UcCoolCombobox11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbBasePercentageTimeStop
        '
        Me.tbBasePercentageTimeStop.Location = New System.Drawing.Point(421, 0)
        Me.tbBasePercentageTimeStop.Name = "tbBasePercentageTimeStop"
        Me.tbBasePercentageTimeStop.Size = New System.Drawing.Size(152, 20)
        Me.tbBasePercentageTimeStop.TabIndex = 0
        Me.tbBasePercentageTimeStop.Tag = "base"
        Me.tbBasePercentageTimeStop.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedPercentageTimeStop
        '
        Me.tbProposedPercentageTimeStop.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedPercentageTimeStop.Name = "tbProposedPercentageTimeStop"
        Me.tbProposedPercentageTimeStop.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedPercentageTimeStop.TabIndex = 1
        Me.tbProposedPercentageTimeStop.Tag = "proposed"
        Me.tbProposedPercentageTimeStop.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(23, 3)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(109, 13)
        Me.Label71.TabIndex = 74
        Me.Label71.Text = "Percentage time stop"
        '
        'Panel38
        '
        Me.Panel38.Controls.Add(Me.cmdHelpCompressorInletPressure)
        Me.Panel38.Controls.Add(Me.UcCoolInitialPressure)
        Me.Panel38.Controls.Add(Me.tbProposedInitialPressure)
        Me.Panel38.Controls.Add(Me.tbBaseInitialPressure)
        Me.Panel38.Controls.Add(Me.Label23)
        Me.Panel38.Location = New System.Drawing.Point(0, 45)
        Me.Panel38.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Panel38.Name = "Panel38"
        Me.Panel38.Size = New System.Drawing.Size(751, 20)
        Me.Panel38.TabIndex = 2
        '
        'cmdHelpCompressorInletPressure
        '
        Me.cmdHelpCompressorInletPressure.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCompressorInletPressure.Image = CType(resources.GetObject("cmdHelpCompressorInletPressure.Image"), System.Drawing.Image)
        Me.cmdHelpCompressorInletPressure.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpCompressorInletPressure.Name = "cmdHelpCompressorInletPressure"
        Me.cmdHelpCompressorInletPressure.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCompressorInletPressure.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCompressorInletPressure.TabIndex = 3
        Me.cmdHelpCompressorInletPressure.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpCompressorInletPressure, "Help")
        '
        'UcCoolInitialPressure
        '
        Me.UcCoolInitialPressure.ColorTheme = GalviNor.Util.Form.ColorThemeType.White_Theme
        Me.UcCoolInitialPressure.ConserveDefaultValue = False
        Me.UcCoolInitialPressure.DefaultValue = "psig"
        Me.UcCoolInitialPressure.IgnoreComboBox = False
        Me.UcCoolInitialPressure.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolInitialPressure.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolInitialPressure.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolInitialPressure.Name = "UcCoolInitialPressure"
        Me.UcCoolInitialPressure.ReadOnly = False
        Me.UcCoolInitialPressure.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolInitialPressure.TabIndex = 2
        Me.UcCoolInitialPressure.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbProposedInitialPressure
        '
        Me.tbProposedInitialPressure.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedInitialPressure.Name = "tbProposedInitialPressure"
        Me.tbProposedInitialPressure.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedInitialPressure.TabIndex = 1
        Me.tbProposedInitialPressure.Tag = "proposed"
        Me.tbProposedInitialPressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbBaseInitialPressure
        '
        Me.tbBaseInitialPressure.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseInitialPressure.Name = "tbBaseInitialPressure"
        Me.tbBaseInitialPressure.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseInitialPressure.TabIndex = 0
        Me.tbBaseInitialPressure.Tag = "base"
        Me.tbBaseInitialPressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(23, 3)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(78, 13)
        Me.Label23.TabIndex = 82
        Me.Label23.Tag = "base"
        Me.Label23.Text = "Initial pressure"
        '
        'Panel35
        '
        Me.Panel35.Controls.Add(Me.cmdHelpCompressorDischargePressure)
        Me.Panel35.Controls.Add(Me.UcCoolDischargePressure)
        Me.Panel35.Controls.Add(Me.tbBaseDischargePressure)
        Me.Panel35.Controls.Add(Me.lbBaseCompressorDischargePressure)
        Me.Panel35.Controls.Add(Me.tbProposedDischargePressure)
        Me.Panel35.Location = New System.Drawing.Point(0, 67)
        Me.Panel35.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Size = New System.Drawing.Size(752, 20)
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
        Me.cmdHelpCompressorDischargePressure.TabIndex = 83
        Me.cmdHelpCompressorDischargePressure.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpCompressorDischargePressure, "Help")
        '
        'UcCoolDischargePressure
        '
        Me.UcCoolDischargePressure.ColorTheme = GalviNor.Util.Form.ColorThemeType.White_Theme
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
        'tbBaseDischargePressure
        '
        Me.tbBaseDischargePressure.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseDischargePressure.Name = "tbBaseDischargePressure"
        Me.tbBaseDischargePressure.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseDischargePressure.TabIndex = 0
        Me.tbBaseDischargePressure.Tag = "base"
        Me.tbBaseDischargePressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbBaseCompressorDischargePressure
        '
        Me.lbBaseCompressorDischargePressure.AutoSize = True
        Me.lbBaseCompressorDischargePressure.Location = New System.Drawing.Point(23, 3)
        Me.lbBaseCompressorDischargePressure.Name = "lbBaseCompressorDischargePressure"
        Me.lbBaseCompressorDischargePressure.Size = New System.Drawing.Size(158, 13)
        Me.lbBaseCompressorDischargePressure.TabIndex = 44
        Me.lbBaseCompressorDischargePressure.Text = "Compressor discharge pressure"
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
        'Panel37
        '
        Me.Panel37.Controls.Add(Me.cmdHelpAmbientAirGasTemperature)
        Me.Panel37.Controls.Add(Me.UcCoolAmbientAirTemperature)
        Me.Panel37.Controls.Add(Me.lbBaseAmbiantAirTemperature)
        Me.Panel37.Controls.Add(Me.tbBaseAmbiantAirTemperature)
        Me.Panel37.Controls.Add(Me.tbProposedAmbiantAirTemperature)
        Me.Panel37.Location = New System.Drawing.Point(0, 89)
        Me.Panel37.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Size = New System.Drawing.Size(751, 20)
        Me.Panel37.TabIndex = 4
        '
        'cmdHelpAmbientAirGasTemperature
        '
        Me.cmdHelpAmbientAirGasTemperature.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpAmbientAirGasTemperature.Image = CType(resources.GetObject("cmdHelpAmbientAirGasTemperature.Image"), System.Drawing.Image)
        Me.cmdHelpAmbientAirGasTemperature.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpAmbientAirGasTemperature.Name = "cmdHelpAmbientAirGasTemperature"
        Me.cmdHelpAmbientAirGasTemperature.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpAmbientAirGasTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpAmbientAirGasTemperature.TabIndex = 84
        Me.cmdHelpAmbientAirGasTemperature.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpAmbientAirGasTemperature, "Help")
        '
        'UcCoolAmbientAirTemperature
        '
        Me.UcCoolAmbientAirTemperature.ColorTheme = GalviNor.Util.Form.ColorThemeType.White_Theme
        Me.UcCoolAmbientAirTemperature.ConserveDefaultValue = False
        Me.UcCoolAmbientAirTemperature.DefaultValue = "°C"
        Me.UcCoolAmbientAirTemperature.IgnoreComboBox = False
        Me.UcCoolAmbientAirTemperature.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolAmbientAirTemperature.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolAmbientAirTemperature.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolAmbientAirTemperature.Name = "UcCoolAmbientAirTemperature"
        Me.UcCoolAmbientAirTemperature.ReadOnly = False
        Me.UcCoolAmbientAirTemperature.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolAmbientAirTemperature.TabIndex = 2
        Me.UcCoolAmbientAirTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbBaseAmbiantAirTemperature
        '
        Me.lbBaseAmbiantAirTemperature.AutoSize = True
        Me.lbBaseAmbiantAirTemperature.Location = New System.Drawing.Point(23, 3)
        Me.lbBaseAmbiantAirTemperature.Name = "lbBaseAmbiantAirTemperature"
        Me.lbBaseAmbiantAirTemperature.Size = New System.Drawing.Size(145, 13)
        Me.lbBaseAmbiantAirTemperature.TabIndex = 80
        Me.lbBaseAmbiantAirTemperature.Text = "Ambient air/gas temperature"
        '
        'tbBaseAmbiantAirTemperature
        '
        Me.tbBaseAmbiantAirTemperature.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseAmbiantAirTemperature.Name = "tbBaseAmbiantAirTemperature"
        Me.tbBaseAmbiantAirTemperature.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseAmbiantAirTemperature.TabIndex = 0
        Me.tbBaseAmbiantAirTemperature.Tag = "base"
        Me.tbBaseAmbiantAirTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedAmbiantAirTemperature
        '
        Me.tbProposedAmbiantAirTemperature.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedAmbiantAirTemperature.Name = "tbProposedAmbiantAirTemperature"
        Me.tbProposedAmbiantAirTemperature.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedAmbiantAirTemperature.TabIndex = 1
        Me.tbProposedAmbiantAirTemperature.Tag = "proposed"
        Me.tbProposedAmbiantAirTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelCompressorDischargeTemperature
        '
        Me.PanelCompressorDischargeTemperature.Controls.Add(Me.cmdHelpCompressorDischargeTemperature)
        Me.PanelCompressorDischargeTemperature.Controls.Add(Me.UcCoolCompressorDischargeTemperature)
        Me.PanelCompressorDischargeTemperature.Controls.Add(Me.tbProposedCompressorDischargeTemperature)
        Me.PanelCompressorDischargeTemperature.Controls.Add(Me.tbBaseCompressorDischargeTemperature)
        Me.PanelCompressorDischargeTemperature.Controls.Add(Me.Label52)
        Me.PanelCompressorDischargeTemperature.Location = New System.Drawing.Point(0, 111)
        Me.PanelCompressorDischargeTemperature.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.PanelCompressorDischargeTemperature.Name = "PanelCompressorDischargeTemperature"
        Me.PanelCompressorDischargeTemperature.Size = New System.Drawing.Size(751, 20)
        Me.PanelCompressorDischargeTemperature.TabIndex = 5
        '
        'cmdHelpCompressorDischargeTemperature
        '
        Me.cmdHelpCompressorDischargeTemperature.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCompressorDischargeTemperature.Image = CType(resources.GetObject("cmdHelpCompressorDischargeTemperature.Image"), System.Drawing.Image)
        Me.cmdHelpCompressorDischargeTemperature.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpCompressorDischargeTemperature.Name = "cmdHelpCompressorDischargeTemperature"
        Me.cmdHelpCompressorDischargeTemperature.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCompressorDischargeTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCompressorDischargeTemperature.TabIndex = 85
        Me.cmdHelpCompressorDischargeTemperature.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpCompressorDischargeTemperature, "Help")
        '
        'UcCoolCompressorDischargeTemperature
        '
        Me.UcCoolCompressorDischargeTemperature.ColorTheme = GalviNor.Util.Form.ColorThemeType.White_Theme
        Me.UcCoolCompressorDischargeTemperature.ConserveDefaultValue = False
        Me.UcCoolCompressorDischargeTemperature.DefaultValue = "°C"
        Me.UcCoolCompressorDischargeTemperature.IgnoreComboBox = False
        Me.UcCoolCompressorDischargeTemperature.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolCompressorDischargeTemperature.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCompressorDischargeTemperature.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolCompressorDischargeTemperature.Name = "UcCoolCompressorDischargeTemperature"
        Me.UcCoolCompressorDischargeTemperature.ReadOnly = False
        Me.UcCoolCompressorDischargeTemperature.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolCompressorDischargeTemperature.TabIndex = 2
        Me.UcCoolCompressorDischargeTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbProposedCompressorDischargeTemperature
        '
        Me.tbProposedCompressorDischargeTemperature.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedCompressorDischargeTemperature.Name = "tbProposedCompressorDischargeTemperature"
        Me.tbProposedCompressorDischargeTemperature.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedCompressorDischargeTemperature.TabIndex = 1
        Me.tbProposedCompressorDischargeTemperature.Tag = "proposed"
        Me.tbProposedCompressorDischargeTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbBaseCompressorDischargeTemperature
        '
        Me.tbBaseCompressorDischargeTemperature.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseCompressorDischargeTemperature.Name = "tbBaseCompressorDischargeTemperature"
        Me.tbBaseCompressorDischargeTemperature.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseCompressorDischargeTemperature.TabIndex = 0
        Me.tbBaseCompressorDischargeTemperature.Tag = "base"
        Me.tbBaseCompressorDischargeTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(23, 3)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(176, 13)
        Me.Label52.TabIndex = 76
        Me.Label52.Text = "Compressor discharge temperature"
        '
        'Panel31
        '
        Me.Panel31.Controls.Add(Me.cmdHelpAverageAirGasLeakPourc)
        Me.Panel31.Controls.Add(Me.UcCoolCombobox14)
        Me.Panel31.Controls.Add(Me.tbProposedAverageAirLeakPerc)
        Me.Panel31.Controls.Add(Me.tbBaseAverageAirLeakPerc)
        Me.Panel31.Controls.Add(Me.Label4)
        Me.Panel31.Location = New System.Drawing.Point(0, 133)
        Me.Panel31.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(751, 20)
        Me.Panel31.TabIndex = 6
        '
        'cmdHelpAverageAirGasLeakPourc
        '
        Me.cmdHelpAverageAirGasLeakPourc.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpAverageAirGasLeakPourc.Image = CType(resources.GetObject("cmdHelpAverageAirGasLeakPourc.Image"), System.Drawing.Image)
        Me.cmdHelpAverageAirGasLeakPourc.Location = New System.Drawing.Point(737, 3)
        Me.cmdHelpAverageAirGasLeakPourc.Name = "cmdHelpAverageAirGasLeakPourc"
        Me.cmdHelpAverageAirGasLeakPourc.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpAverageAirGasLeakPourc.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpAverageAirGasLeakPourc.TabIndex = 86
        Me.cmdHelpAverageAirGasLeakPourc.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpAverageAirGasLeakPourc, "Help")
        '
        'UcCoolCombobox14
        '
        Me.UcCoolCombobox14.ColorTheme = GalviNor.Util.Form.ColorThemeType.White_Theme
        Me.UcCoolCombobox14.ConserveDefaultValue = False
        Me.UcCoolCombobox14.DefaultValue = "%"
        Me.UcCoolCombobox14.IgnoreComboBox = False
        Me.UcCoolCombobox14.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolCombobox14.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCombobox14.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolCombobox14.Name = "UcCoolCombobox14"
        Me.UcCoolCombobox14.ReadOnly = False
        Me.UcCoolCombobox14.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolCombobox14.TabIndex = 2
        Me.UcCoolCombobox14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbProposedAverageAirLeakPerc
        '
        Me.tbProposedAverageAirLeakPerc.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedAverageAirLeakPerc.Name = "tbProposedAverageAirLeakPerc"
        Me.tbProposedAverageAirLeakPerc.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedAverageAirLeakPerc.TabIndex = 1
        Me.tbProposedAverageAirLeakPerc.Tag = "proposed"
        Me.tbProposedAverageAirLeakPerc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbBaseAverageAirLeakPerc
        '
        Me.tbBaseAverageAirLeakPerc.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseAverageAirLeakPerc.Name = "tbBaseAverageAirLeakPerc"
        Me.tbBaseAverageAirLeakPerc.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseAverageAirLeakPerc.TabIndex = 0
        Me.tbBaseAverageAirLeakPerc.Tag = "base"
        Me.tbBaseAverageAirLeakPerc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(23, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(106, 13)
        Me.Label4.TabIndex = 814
        Me.Label4.Text = "Average air/gas leak"
        '
        'Panel32
        '
        Me.Panel32.Controls.Add(Me.cmdHelpAverageAirGasLeakACFM)
        Me.Panel32.Controls.Add(Me.UcCoolAverageAirGasLeakACFM)
        Me.Panel32.Controls.Add(Me.tbBaseAverageAirLeakACFM)
        Me.Panel32.Controls.Add(Me.tbProposedAverageAirLeakACFM)
        Me.Panel32.Controls.Add(Me.Label2)
        Me.Panel32.Location = New System.Drawing.Point(0, 155)
        Me.Panel32.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(751, 20)
        Me.Panel32.TabIndex = 7
        '
        'cmdHelpAverageAirGasLeakACFM
        '
        Me.cmdHelpAverageAirGasLeakACFM.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpAverageAirGasLeakACFM.Image = CType(resources.GetObject("cmdHelpAverageAirGasLeakACFM.Image"), System.Drawing.Image)
        Me.cmdHelpAverageAirGasLeakACFM.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpAverageAirGasLeakACFM.Name = "cmdHelpAverageAirGasLeakACFM"
        Me.cmdHelpAverageAirGasLeakACFM.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpAverageAirGasLeakACFM.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpAverageAirGasLeakACFM.TabIndex = 815
        Me.cmdHelpAverageAirGasLeakACFM.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpAverageAirGasLeakACFM, "Help")
        '
        'UcCoolAverageAirGasLeakACFM
        '
        Me.UcCoolAverageAirGasLeakACFM.ColorTheme = GalviNor.Util.Form.ColorThemeType.White_Theme
        Me.UcCoolAverageAirGasLeakACFM.ConserveDefaultValue = False
        Me.UcCoolAverageAirGasLeakACFM.DefaultValue = "ACFM"
        Me.UcCoolAverageAirGasLeakACFM.IgnoreComboBox = False
        Me.UcCoolAverageAirGasLeakACFM.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolAverageAirGasLeakACFM.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolAverageAirGasLeakACFM.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolAverageAirGasLeakACFM.Name = "UcCoolAverageAirGasLeakACFM"
        Me.UcCoolAverageAirGasLeakACFM.ReadOnly = False
        Me.UcCoolAverageAirGasLeakACFM.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolAverageAirGasLeakACFM.TabIndex = 2
        Me.UcCoolAverageAirGasLeakACFM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbBaseAverageAirLeakACFM
        '
        Me.tbBaseAverageAirLeakACFM.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseAverageAirLeakACFM.Name = "tbBaseAverageAirLeakACFM"
        Me.tbBaseAverageAirLeakACFM.ReadOnly = True
        Me.tbBaseAverageAirLeakACFM.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseAverageAirLeakACFM.TabIndex = 0
        Me.tbBaseAverageAirLeakACFM.Tag = "base"
        Me.tbBaseAverageAirLeakACFM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedAverageAirLeakACFM
        '
        Me.tbProposedAverageAirLeakACFM.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedAverageAirLeakACFM.Name = "tbProposedAverageAirLeakACFM"
        Me.tbProposedAverageAirLeakACFM.ReadOnly = True
        Me.tbProposedAverageAirLeakACFM.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedAverageAirLeakACFM.TabIndex = 1
        Me.tbProposedAverageAirLeakACFM.Tag = "proposed"
        Me.tbProposedAverageAirLeakACFM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(106, 13)
        Me.Label2.TabIndex = 815
        Me.Label2.Text = "Average air/gas leak"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.cmdHelpAverageAirGasIntake)
        Me.Panel5.Controls.Add(Me.UcCoolAverageAirIntake)
        Me.Panel5.Controls.Add(Me.tbProposedAverageAirIntake)
        Me.Panel5.Controls.Add(Me.tbBaseAverageAirIntake)
        Me.Panel5.Controls.Add(Me.Label5)
        Me.Panel5.Location = New System.Drawing.Point(0, 177)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(751, 20)
        Me.Panel5.TabIndex = 8
        '
        'cmdHelpAverageAirGasIntake
        '
        Me.cmdHelpAverageAirGasIntake.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpAverageAirGasIntake.Image = CType(resources.GetObject("cmdHelpAverageAirGasIntake.Image"), System.Drawing.Image)
        Me.cmdHelpAverageAirGasIntake.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpAverageAirGasIntake.Name = "cmdHelpAverageAirGasIntake"
        Me.cmdHelpAverageAirGasIntake.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpAverageAirGasIntake.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpAverageAirGasIntake.TabIndex = 816
        Me.cmdHelpAverageAirGasIntake.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpAverageAirGasIntake, "Help")
        '
        'UcCoolAverageAirIntake
        '
        Me.UcCoolAverageAirIntake.ColorTheme = GalviNor.Util.Form.ColorThemeType.White_Theme
        Me.UcCoolAverageAirIntake.ConserveDefaultValue = False
        Me.UcCoolAverageAirIntake.DefaultValue = "ACFM"
        Me.UcCoolAverageAirIntake.IgnoreComboBox = False
        Me.UcCoolAverageAirIntake.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolAverageAirIntake.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolAverageAirIntake.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolAverageAirIntake.Name = "UcCoolAverageAirIntake"
        Me.UcCoolAverageAirIntake.ReadOnly = False
        Me.UcCoolAverageAirIntake.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolAverageAirIntake.TabIndex = 2
        Me.UcCoolAverageAirIntake.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbProposedAverageAirIntake
        '
        Me.tbProposedAverageAirIntake.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedAverageAirIntake.Name = "tbProposedAverageAirIntake"
        Me.tbProposedAverageAirIntake.ReadOnly = True
        Me.tbProposedAverageAirIntake.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedAverageAirIntake.TabIndex = 1
        Me.tbProposedAverageAirIntake.Tag = "proposed"
        Me.tbProposedAverageAirIntake.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbBaseAverageAirIntake
        '
        Me.tbBaseAverageAirIntake.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseAverageAirIntake.Name = "tbBaseAverageAirIntake"
        Me.tbBaseAverageAirIntake.ReadOnly = True
        Me.tbBaseAverageAirIntake.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseAverageAirIntake.TabIndex = 0
        Me.tbBaseAverageAirIntake.Tag = "base"
        Me.tbBaseAverageAirIntake.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(23, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(116, 13)
        Me.Label5.TabIndex = 815
        Me.Label5.Text = "Average air/gas intake"
        '
        'panelUnregulatedGasUsage
        '
        Me.panelUnregulatedGasUsage.Controls.Add(Me.UcCoolCombobox2)
        Me.panelUnregulatedGasUsage.Controls.Add(Me.cmdHelpUnregulatedAirGasUsage)
        Me.panelUnregulatedGasUsage.Controls.Add(Me.tbProposedUnregulatedGasUsage)
        Me.panelUnregulatedGasUsage.Controls.Add(Me.lbProposedUnregulatedGasUsage)
        Me.panelUnregulatedGasUsage.Location = New System.Drawing.Point(0, 199)
        Me.panelUnregulatedGasUsage.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.panelUnregulatedGasUsage.Name = "panelUnregulatedGasUsage"
        Me.panelUnregulatedGasUsage.Size = New System.Drawing.Size(751, 20)
        Me.panelUnregulatedGasUsage.TabIndex = 1
        '
        'UcCoolCombobox2
        '
        Me.UcCoolCombobox2.ColorTheme = GalviNor.Util.Form.ColorThemeType.White_Theme
        Me.UcCoolCombobox2.ConserveDefaultValue = False
        Me.UcCoolCombobox2.DefaultValue = "%"
        Me.UcCoolCombobox2.IgnoreComboBox = False
        Me.UcCoolCombobox2.Location = New System.Drawing.Point(332, -1)
        Me.UcCoolCombobox2.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCombobox2.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolCombobox2.Name = "UcCoolCombobox2"
        Me.UcCoolCombobox2.ReadOnly = False
        Me.UcCoolCombobox2.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolCombobox2.TabIndex = 6
        Me.UcCoolCombobox2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdHelpUnregulatedAirGasUsage
        '
        Me.cmdHelpUnregulatedAirGasUsage.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpUnregulatedAirGasUsage.Image = CType(resources.GetObject("cmdHelpUnregulatedAirGasUsage.Image"), System.Drawing.Image)
        Me.cmdHelpUnregulatedAirGasUsage.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpUnregulatedAirGasUsage.Name = "cmdHelpUnregulatedAirGasUsage"
        Me.cmdHelpUnregulatedAirGasUsage.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpUnregulatedAirGasUsage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpUnregulatedAirGasUsage.TabIndex = 3
        Me.cmdHelpUnregulatedAirGasUsage.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpUnregulatedAirGasUsage, "Help")
        '
        'tbProposedUnregulatedGasUsage
        '
        Me.tbProposedUnregulatedGasUsage.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedUnregulatedGasUsage.Name = "tbProposedUnregulatedGasUsage"
        Me.tbProposedUnregulatedGasUsage.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedUnregulatedGasUsage.TabIndex = 0
        Me.tbProposedUnregulatedGasUsage.Tag = "proposed"
        Me.tbProposedUnregulatedGasUsage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbProposedUnregulatedGasUsage
        '
        Me.lbProposedUnregulatedGasUsage.AutoSize = True
        Me.lbProposedUnregulatedGasUsage.BackColor = System.Drawing.Color.Transparent
        Me.lbProposedUnregulatedGasUsage.Location = New System.Drawing.Point(23, 3)
        Me.lbProposedUnregulatedGasUsage.Name = "lbProposedUnregulatedGasUsage"
        Me.lbProposedUnregulatedGasUsage.Size = New System.Drawing.Size(118, 13)
        Me.lbProposedUnregulatedGasUsage.TabIndex = 168
        Me.lbProposedUnregulatedGasUsage.Tag = "proposed"
        Me.lbProposedUnregulatedGasUsage.Text = "Unregulated gas usage"
        '
        'PanelRegulatedGasUsageReduction
        '
        Me.PanelRegulatedGasUsageReduction.Controls.Add(Me.cmdHelpAirGasUsageReduction)
        Me.PanelRegulatedGasUsageReduction.Controls.Add(Me.UcCoolRegulatedAirGasUsageReduction)
        Me.PanelRegulatedGasUsageReduction.Controls.Add(Me.Label11)
        Me.PanelRegulatedGasUsageReduction.Controls.Add(Me.tbProposedRegulatedGasUsageReduction)
        Me.PanelRegulatedGasUsageReduction.Location = New System.Drawing.Point(0, 221)
        Me.PanelRegulatedGasUsageReduction.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.PanelRegulatedGasUsageReduction.Name = "PanelRegulatedGasUsageReduction"
        Me.PanelRegulatedGasUsageReduction.Size = New System.Drawing.Size(751, 20)
        Me.PanelRegulatedGasUsageReduction.TabIndex = 9
        '
        'cmdHelpAirGasUsageReduction
        '
        Me.cmdHelpAirGasUsageReduction.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpAirGasUsageReduction.Image = CType(resources.GetObject("cmdHelpAirGasUsageReduction.Image"), System.Drawing.Image)
        Me.cmdHelpAirGasUsageReduction.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpAirGasUsageReduction.Name = "cmdHelpAirGasUsageReduction"
        Me.cmdHelpAirGasUsageReduction.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpAirGasUsageReduction.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpAirGasUsageReduction.TabIndex = 817
        Me.cmdHelpAirGasUsageReduction.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpAirGasUsageReduction, "Help")
        '
        'UcCoolRegulatedAirGasUsageReduction
        '
        Me.UcCoolRegulatedAirGasUsageReduction.ColorTheme = GalviNor.Util.Form.ColorThemeType.White_Theme
        Me.UcCoolRegulatedAirGasUsageReduction.ConserveDefaultValue = False
        Me.UcCoolRegulatedAirGasUsageReduction.DefaultValue = "%"
        Me.UcCoolRegulatedAirGasUsageReduction.IgnoreComboBox = False
        Me.UcCoolRegulatedAirGasUsageReduction.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolRegulatedAirGasUsageReduction.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolRegulatedAirGasUsageReduction.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolRegulatedAirGasUsageReduction.Name = "UcCoolRegulatedAirGasUsageReduction"
        Me.UcCoolRegulatedAirGasUsageReduction.ReadOnly = False
        Me.UcCoolRegulatedAirGasUsageReduction.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolRegulatedAirGasUsageReduction.TabIndex = 1
        Me.UcCoolRegulatedAirGasUsageReduction.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(23, 3)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(156, 13)
        Me.Label11.TabIndex = 815
        Me.Label11.Text = "Regulated gas usage reduction"
        '
        'tbProposedRegulatedGasUsageReduction
        '
        Me.tbProposedRegulatedGasUsageReduction.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedRegulatedGasUsageReduction.Name = "tbProposedRegulatedGasUsageReduction"
        Me.tbProposedRegulatedGasUsageReduction.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedRegulatedGasUsageReduction.TabIndex = 0
        Me.tbProposedRegulatedGasUsageReduction.Tag = "proposed"
        Me.tbProposedRegulatedGasUsageReduction.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'panelUnregulatedGasUsageReduction
        '
        Me.panelUnregulatedGasUsageReduction.Controls.Add(Me.cmdHelpUnregulatedAirGasUsageReduction)
        Me.panelUnregulatedGasUsageReduction.Controls.Add(Me.UcCoolUnregulatedAirGasUsageReduction)
        Me.panelUnregulatedGasUsageReduction.Controls.Add(Me.Label14)
        Me.panelUnregulatedGasUsageReduction.Controls.Add(Me.tbProposedUnregulatedGasUsageReduction)
        Me.panelUnregulatedGasUsageReduction.Location = New System.Drawing.Point(0, 243)
        Me.panelUnregulatedGasUsageReduction.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.panelUnregulatedGasUsageReduction.Name = "panelUnregulatedGasUsageReduction"
        Me.panelUnregulatedGasUsageReduction.Size = New System.Drawing.Size(751, 20)
        Me.panelUnregulatedGasUsageReduction.TabIndex = 10
        Me.panelUnregulatedGasUsageReduction.Visible = False
        '
        'cmdHelpUnregulatedAirGasUsageReduction
        '
        Me.cmdHelpUnregulatedAirGasUsageReduction.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpUnregulatedAirGasUsageReduction.Image = CType(resources.GetObject("cmdHelpUnregulatedAirGasUsageReduction.Image"), System.Drawing.Image)
        Me.cmdHelpUnregulatedAirGasUsageReduction.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpUnregulatedAirGasUsageReduction.Name = "cmdHelpUnregulatedAirGasUsageReduction"
        Me.cmdHelpUnregulatedAirGasUsageReduction.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpUnregulatedAirGasUsageReduction.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpUnregulatedAirGasUsageReduction.TabIndex = 817
        Me.cmdHelpUnregulatedAirGasUsageReduction.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpUnregulatedAirGasUsageReduction, "Help")
        '
        'UcCoolUnregulatedAirGasUsageReduction
        '
        Me.UcCoolUnregulatedAirGasUsageReduction.ColorTheme = GalviNor.Util.Form.ColorThemeType.White_Theme
        Me.UcCoolUnregulatedAirGasUsageReduction.ConserveDefaultValue = False
        Me.UcCoolUnregulatedAirGasUsageReduction.DefaultValue = "%"
        Me.UcCoolUnregulatedAirGasUsageReduction.IgnoreComboBox = False
        Me.UcCoolUnregulatedAirGasUsageReduction.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolUnregulatedAirGasUsageReduction.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolUnregulatedAirGasUsageReduction.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolUnregulatedAirGasUsageReduction.Name = "UcCoolUnregulatedAirGasUsageReduction"
        Me.UcCoolUnregulatedAirGasUsageReduction.ReadOnly = False
        Me.UcCoolUnregulatedAirGasUsageReduction.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolUnregulatedAirGasUsageReduction.TabIndex = 1
        Me.UcCoolUnregulatedAirGasUsageReduction.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(23, 3)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(166, 13)
        Me.Label14.TabIndex = 815
        Me.Label14.Text = "Unregulated gas usage reduction"
        '
        'tbProposedUnregulatedGasUsageReduction
        '
        Me.tbProposedUnregulatedGasUsageReduction.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedUnregulatedGasUsageReduction.Name = "tbProposedUnregulatedGasUsageReduction"
        Me.tbProposedUnregulatedGasUsageReduction.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedUnregulatedGasUsageReduction.TabIndex = 0
        Me.tbProposedUnregulatedGasUsageReduction.Tag = "proposed"
        Me.tbProposedUnregulatedGasUsageReduction.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelAirLeakReduction
        '
        Me.PanelAirLeakReduction.Controls.Add(Me.cmdHelpLeakReductionRelativeToBaseCase)
        Me.PanelAirLeakReduction.Controls.Add(Me.UcCoolAirLeakReduction)
        Me.PanelAirLeakReduction.Controls.Add(Me.tbProposedAirLeakReduction)
        Me.PanelAirLeakReduction.Controls.Add(Me.Label7)
        Me.PanelAirLeakReduction.Location = New System.Drawing.Point(0, 265)
        Me.PanelAirLeakReduction.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.PanelAirLeakReduction.Name = "PanelAirLeakReduction"
        Me.PanelAirLeakReduction.Size = New System.Drawing.Size(751, 20)
        Me.PanelAirLeakReduction.TabIndex = 10
        '
        'cmdHelpLeakReductionRelativeToBaseCase
        '
        Me.cmdHelpLeakReductionRelativeToBaseCase.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpLeakReductionRelativeToBaseCase.Image = CType(resources.GetObject("cmdHelpLeakReductionRelativeToBaseCase.Image"), System.Drawing.Image)
        Me.cmdHelpLeakReductionRelativeToBaseCase.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpLeakReductionRelativeToBaseCase.Name = "cmdHelpLeakReductionRelativeToBaseCase"
        Me.cmdHelpLeakReductionRelativeToBaseCase.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpLeakReductionRelativeToBaseCase.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpLeakReductionRelativeToBaseCase.TabIndex = 818
        Me.cmdHelpLeakReductionRelativeToBaseCase.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpLeakReductionRelativeToBaseCase, "Help")
        '
        'UcCoolAirLeakReduction
        '
        Me.UcCoolAirLeakReduction.ColorTheme = GalviNor.Util.Form.ColorThemeType.White_Theme
        Me.UcCoolAirLeakReduction.ConserveDefaultValue = False
        Me.UcCoolAirLeakReduction.DefaultValue = "%"
        Me.UcCoolAirLeakReduction.IgnoreComboBox = False
        Me.UcCoolAirLeakReduction.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolAirLeakReduction.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolAirLeakReduction.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolAirLeakReduction.Name = "UcCoolAirLeakReduction"
        Me.UcCoolAirLeakReduction.ReadOnly = False
        Me.UcCoolAirLeakReduction.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolAirLeakReduction.TabIndex = 1
        Me.UcCoolAirLeakReduction.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbProposedAirLeakReduction
        '
        Me.tbProposedAirLeakReduction.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedAirLeakReduction.Name = "tbProposedAirLeakReduction"
        Me.tbProposedAirLeakReduction.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedAirLeakReduction.TabIndex = 0
        Me.tbProposedAirLeakReduction.Tag = "proposed"
        Me.tbProposedAirLeakReduction.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(23, 3)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(111, 13)
        Me.Label7.TabIndex = 815
        Me.Label7.Text = "Air/gas leak reduction"
        '
        'PanelOptions
        '
        Me.PanelOptions.BackColor = System.Drawing.SystemColors.Control
        Me.PanelOptions.BackColor2 = System.Drawing.SystemColors.Control
        Me.PanelOptions.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.PanelOptions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelOptions.CalculateDPIOffSet = False
        Me.PanelOptions.CanCopyImage = True
        Me.PanelOptions.Controls.Add(Me.Panel29)
        Me.PanelOptions.Controls.Add(Me.PanelPressureDropInIntercoolers)
        Me.PanelOptions.Controls.Add(Me.PanelOilReturnTemperature)
        Me.PanelOptions.Controls.Add(Me.Panel24)
        Me.PanelOptions.Curvature = 10
        Me.PanelOptions.CurveMode = CustomPanelControl.CornerCurveMode.All
        Me.PanelOptions.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.PanelOptions.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.PanelOptions.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.PanelOptions.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.PanelOptions.HeaderCol1 = "Unit"
        Me.PanelOptions.HeaderCol2 = "Base Case"
        Me.PanelOptions.HeaderCol3 = "Proposed Case"
        Me.PanelOptions.HeaderCol4 = ""
        Me.PanelOptions.HeaderForeColor = System.Drawing.Color.White
        Me.PanelOptions.HeaderHeight = 20
        Me.PanelOptions.HeaderIcon = CType(resources.GetObject("PanelOptions.HeaderIcon"), System.Drawing.Image)
        Me.PanelOptions.HeaderTitle = "Options"
        Me.PanelOptions.IsCollapisble = True
        Me.PanelOptions.IsExpanded = True
        Me.PanelOptions.Location = New System.Drawing.Point(3, 720)
        Me.PanelOptions.MarginCol1 = 343
        Me.PanelOptions.MarginCol2 = 472
        Me.PanelOptions.MarginCol3 = 621
        Me.PanelOptions.MarginCol4 = 700
        Me.PanelOptions.MarginTitle = 24
        Me.PanelOptions.Name = "PanelOptions"
        Me.HelpProvider1.SetShowHelp(Me.PanelOptions, False)
        Me.PanelOptions.ShowHelp = False
        Me.PanelOptions.ShowMaximize = False
        Me.PanelOptions.Size = New System.Drawing.Size(755, 117)
        Me.PanelOptions.TabIndex = 2
        '
        'Panel29
        '
        Me.Panel29.Controls.Add(Me.cmdHelpMechanicalLosses)
        Me.Panel29.Controls.Add(Me.UcCoolCombobox24)
        Me.Panel29.Controls.Add(Me.Label50)
        Me.Panel29.Controls.Add(Me.tbBaseMechanicalLosses)
        Me.Panel29.Controls.Add(Me.tbProposedMechanicalLosses)
        Me.Panel29.Location = New System.Drawing.Point(2, 69)
        Me.Panel29.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(751, 20)
        Me.Panel29.TabIndex = 2
        '
        'cmdHelpMechanicalLosses
        '
        Me.cmdHelpMechanicalLosses.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpMechanicalLosses.Image = CType(resources.GetObject("cmdHelpMechanicalLosses.Image"), System.Drawing.Image)
        Me.cmdHelpMechanicalLosses.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpMechanicalLosses.Name = "cmdHelpMechanicalLosses"
        Me.cmdHelpMechanicalLosses.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpMechanicalLosses.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpMechanicalLosses.TabIndex = 821
        Me.cmdHelpMechanicalLosses.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpMechanicalLosses, "Help")
        '
        'UcCoolCombobox24
        '
        Me.UcCoolCombobox24.ColorTheme = GalviNor.Util.Form.ColorThemeType.White_Theme
        Me.UcCoolCombobox24.ConserveDefaultValue = False
        Me.UcCoolCombobox24.DefaultValue = "%"
        Me.UcCoolCombobox24.IgnoreComboBox = False
        Me.UcCoolCombobox24.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolCombobox24.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCombobox24.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolCombobox24.Name = "UcCoolCombobox24"
        Me.UcCoolCombobox24.ReadOnly = False
        Me.UcCoolCombobox24.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolCombobox24.TabIndex = 2
        Me.UcCoolCombobox24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(23, 3)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(91, 13)
        Me.Label50.TabIndex = 73
        Me.Label50.Text = "Mechanical losses"
        '
        'tbBaseMechanicalLosses
        '
        Me.tbBaseMechanicalLosses.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseMechanicalLosses.Name = "tbBaseMechanicalLosses"
        Me.tbBaseMechanicalLosses.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseMechanicalLosses.TabIndex = 0
        Me.tbBaseMechanicalLosses.Tag = "base"
        Me.tbBaseMechanicalLosses.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedMechanicalLosses
        '
        Me.tbProposedMechanicalLosses.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedMechanicalLosses.Name = "tbProposedMechanicalLosses"
        Me.tbProposedMechanicalLosses.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedMechanicalLosses.TabIndex = 1
        Me.tbProposedMechanicalLosses.Tag = "proposed"
        Me.tbProposedMechanicalLosses.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelPressureDropInIntercoolers
        '
        Me.PanelPressureDropInIntercoolers.Controls.Add(Me.cmdHelpPressureDropInIntercoolers)
        Me.PanelPressureDropInIntercoolers.Controls.Add(Me.UcCoolPressureDropInIntercooler)
        Me.PanelPressureDropInIntercoolers.Controls.Add(Me.Label26)
        Me.PanelPressureDropInIntercoolers.Controls.Add(Me.tbBasePressureDropInIntercooler)
        Me.PanelPressureDropInIntercoolers.Controls.Add(Me.tbProposedPressureDropInIntercooler)
        Me.PanelPressureDropInIntercoolers.Location = New System.Drawing.Point(2, 23)
        Me.PanelPressureDropInIntercoolers.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelPressureDropInIntercoolers.Name = "PanelPressureDropInIntercoolers"
        Me.PanelPressureDropInIntercoolers.Size = New System.Drawing.Size(751, 20)
        Me.PanelPressureDropInIntercoolers.TabIndex = 0
        '
        'cmdHelpPressureDropInIntercoolers
        '
        Me.cmdHelpPressureDropInIntercoolers.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpPressureDropInIntercoolers.Image = CType(resources.GetObject("cmdHelpPressureDropInIntercoolers.Image"), System.Drawing.Image)
        Me.cmdHelpPressureDropInIntercoolers.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpPressureDropInIntercoolers.Name = "cmdHelpPressureDropInIntercoolers"
        Me.cmdHelpPressureDropInIntercoolers.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpPressureDropInIntercoolers.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpPressureDropInIntercoolers.TabIndex = 819
        Me.cmdHelpPressureDropInIntercoolers.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpPressureDropInIntercoolers, "Help")
        '
        'UcCoolPressureDropInIntercooler
        '
        Me.UcCoolPressureDropInIntercooler.ColorTheme = GalviNor.Util.Form.ColorThemeType.White_Theme
        Me.UcCoolPressureDropInIntercooler.ConserveDefaultValue = False
        Me.UcCoolPressureDropInIntercooler.DefaultValue = "psi"
        Me.UcCoolPressureDropInIntercooler.IgnoreComboBox = False
        Me.UcCoolPressureDropInIntercooler.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolPressureDropInIntercooler.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolPressureDropInIntercooler.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolPressureDropInIntercooler.Name = "UcCoolPressureDropInIntercooler"
        Me.UcCoolPressureDropInIntercooler.ReadOnly = False
        Me.UcCoolPressureDropInIntercooler.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolPressureDropInIntercooler.TabIndex = 2
        Me.UcCoolPressureDropInIntercooler.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Location = New System.Drawing.Point(23, 3)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(144, 13)
        Me.Label26.TabIndex = 67
        Me.Label26.Text = "Pressure drop in intercoolers"
        '
        'tbBasePressureDropInIntercooler
        '
        Me.tbBasePressureDropInIntercooler.Location = New System.Drawing.Point(421, 0)
        Me.tbBasePressureDropInIntercooler.Name = "tbBasePressureDropInIntercooler"
        Me.tbBasePressureDropInIntercooler.Size = New System.Drawing.Size(152, 20)
        Me.tbBasePressureDropInIntercooler.TabIndex = 0
        Me.tbBasePressureDropInIntercooler.Tag = "base"
        Me.tbBasePressureDropInIntercooler.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedPressureDropInIntercooler
        '
        Me.tbProposedPressureDropInIntercooler.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedPressureDropInIntercooler.Name = "tbProposedPressureDropInIntercooler"
        Me.tbProposedPressureDropInIntercooler.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedPressureDropInIntercooler.TabIndex = 1
        Me.tbProposedPressureDropInIntercooler.Tag = "proposed"
        Me.tbProposedPressureDropInIntercooler.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelOilReturnTemperature
        '
        Me.PanelOilReturnTemperature.Controls.Add(Me.cmdHelpOilReturnTemperature)
        Me.PanelOilReturnTemperature.Controls.Add(Me.UcCoolOilReturnTemperature)
        Me.PanelOilReturnTemperature.Controls.Add(Me.tbProposedOilReturnTemperature)
        Me.PanelOilReturnTemperature.Controls.Add(Me.Label54)
        Me.PanelOilReturnTemperature.Controls.Add(Me.tbBaseOilReturnTemperature)
        Me.PanelOilReturnTemperature.Location = New System.Drawing.Point(2, 92)
        Me.PanelOilReturnTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelOilReturnTemperature.Name = "PanelOilReturnTemperature"
        Me.PanelOilReturnTemperature.Size = New System.Drawing.Size(751, 20)
        Me.PanelOilReturnTemperature.TabIndex = 3
        '
        'cmdHelpOilReturnTemperature
        '
        Me.cmdHelpOilReturnTemperature.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpOilReturnTemperature.Image = CType(resources.GetObject("cmdHelpOilReturnTemperature.Image"), System.Drawing.Image)
        Me.cmdHelpOilReturnTemperature.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpOilReturnTemperature.Name = "cmdHelpOilReturnTemperature"
        Me.cmdHelpOilReturnTemperature.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpOilReturnTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpOilReturnTemperature.TabIndex = 822
        Me.cmdHelpOilReturnTemperature.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpOilReturnTemperature, "Help")
        '
        'UcCoolOilReturnTemperature
        '
        Me.UcCoolOilReturnTemperature.ColorTheme = GalviNor.Util.Form.ColorThemeType.White_Theme
        Me.UcCoolOilReturnTemperature.ConserveDefaultValue = False
        Me.UcCoolOilReturnTemperature.DefaultValue = "°C"
        Me.UcCoolOilReturnTemperature.IgnoreComboBox = False
        Me.UcCoolOilReturnTemperature.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UcCoolOilReturnTemperature.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolOilReturnTemperature.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolOilReturnTemperature.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolOilReturnTemperature.Name = "UcCoolOilReturnTemperature"
        Me.UcCoolOilReturnTemperature.ReadOnly = False
        Me.UcCoolOilReturnTemperature.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolOilReturnTemperature.TabIndex = 2
        Me.UcCoolOilReturnTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbProposedOilReturnTemperature
        '
        Me.tbProposedOilReturnTemperature.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedOilReturnTemperature.Name = "tbProposedOilReturnTemperature"
        Me.tbProposedOilReturnTemperature.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedOilReturnTemperature.TabIndex = 1
        Me.tbProposedOilReturnTemperature.Tag = "proposed"
        Me.tbProposedOilReturnTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(23, 3)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(115, 13)
        Me.Label54.TabIndex = 79
        Me.Label54.Text = "Oil return temperature"
        '
        'tbBaseOilReturnTemperature
        '
        Me.tbBaseOilReturnTemperature.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseOilReturnTemperature.Name = "tbBaseOilReturnTemperature"
        Me.tbBaseOilReturnTemperature.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseOilReturnTemperature.TabIndex = 0
        Me.tbBaseOilReturnTemperature.Tag = "base"
        Me.tbBaseOilReturnTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.cmdHelpPressureDropInInletFilter)
        Me.Panel24.Controls.Add(Me.UcCoolPressureDropInletFilter)
        Me.Panel24.Controls.Add(Me.Label114)
        Me.Panel24.Controls.Add(Me.tbBasePressureDropInletFilter)
        Me.Panel24.Controls.Add(Me.tbProposedPressureDropInletFilter)
        Me.Panel24.Location = New System.Drawing.Point(2, 46)
        Me.Panel24.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(751, 20)
        Me.Panel24.TabIndex = 1
        '
        'cmdHelpPressureDropInInletFilter
        '
        Me.cmdHelpPressureDropInInletFilter.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpPressureDropInInletFilter.Image = CType(resources.GetObject("cmdHelpPressureDropInInletFilter.Image"), System.Drawing.Image)
        Me.cmdHelpPressureDropInInletFilter.Location = New System.Drawing.Point(737, 4)
        Me.cmdHelpPressureDropInInletFilter.Name = "cmdHelpPressureDropInInletFilter"
        Me.cmdHelpPressureDropInInletFilter.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpPressureDropInInletFilter.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpPressureDropInInletFilter.TabIndex = 820
        Me.cmdHelpPressureDropInInletFilter.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelpPressureDropInInletFilter, "Help")
        '
        'UcCoolPressureDropInletFilter
        '
        Me.UcCoolPressureDropInletFilter.ColorTheme = GalviNor.Util.Form.ColorThemeType.White_Theme
        Me.UcCoolPressureDropInletFilter.ConserveDefaultValue = False
        Me.UcCoolPressureDropInletFilter.DefaultValue = "psi"
        Me.UcCoolPressureDropInletFilter.IgnoreComboBox = False
        Me.UcCoolPressureDropInletFilter.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolPressureDropInletFilter.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolPressureDropInletFilter.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolPressureDropInletFilter.Name = "UcCoolPressureDropInletFilter"
        Me.UcCoolPressureDropInletFilter.ReadOnly = False
        Me.UcCoolPressureDropInletFilter.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolPressureDropInletFilter.TabIndex = 2
        Me.UcCoolPressureDropInletFilter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Location = New System.Drawing.Point(23, 3)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(133, 13)
        Me.Label114.TabIndex = 165
        Me.Label114.Text = "Pressure drop in inlet filter"
        '
        'tbBasePressureDropInletFilter
        '
        Me.tbBasePressureDropInletFilter.Location = New System.Drawing.Point(421, 0)
        Me.tbBasePressureDropInletFilter.Name = "tbBasePressureDropInletFilter"
        Me.tbBasePressureDropInletFilter.Size = New System.Drawing.Size(152, 20)
        Me.tbBasePressureDropInletFilter.TabIndex = 0
        Me.tbBasePressureDropInletFilter.Tag = "base"
        Me.tbBasePressureDropInletFilter.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedPressureDropInletFilter
        '
        Me.tbProposedPressureDropInletFilter.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedPressureDropInletFilter.Name = "tbProposedPressureDropInletFilter"
        Me.tbProposedPressureDropInletFilter.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedPressureDropInletFilter.TabIndex = 1
        Me.tbProposedPressureDropInletFilter.Tag = "proposed"
        Me.tbProposedPressureDropInletFilter.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UcCollapsiblePanel5
        '
        Me.UcCollapsiblePanel5.AutoSize = True
        Me.UcCollapsiblePanel5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcCollapsiblePanel5.BackColor = System.Drawing.Color.Transparent
        Me.UcCollapsiblePanel5.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel5.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel5.CalculateDPIOffSet = False
        Me.UcCollapsiblePanel5.CanCopyImage = True
        Me.UcCollapsiblePanel5.Controls.Add(Me.flpAllStage)
        Me.UcCollapsiblePanel5.Curvature = 10
        Me.UcCollapsiblePanel5.CurveMode = CustomPanelControl.CornerCurveMode.All
        Me.UcCollapsiblePanel5.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel5.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.UcCollapsiblePanel5.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanel5.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel5.HeaderCol1 = ""
        Me.UcCollapsiblePanel5.HeaderCol2 = "Base Case"
        Me.UcCollapsiblePanel5.HeaderCol3 = "Proposed Case"
        Me.UcCollapsiblePanel5.HeaderCol4 = ""
        Me.UcCollapsiblePanel5.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanel5.HeaderHeight = 20
        Me.UcCollapsiblePanel5.HeaderIcon = My.Resources.ImagesEquipment.CoolingSystem_16x16px
        Me.UcCollapsiblePanel5.HeaderTitle = "Compressor Cooling"
        Me.UcCollapsiblePanel5.IsCollapisble = True
        Me.UcCollapsiblePanel5.IsExpanded = True
        Me.UcCollapsiblePanel5.Location = New System.Drawing.Point(3, 843)
        Me.UcCollapsiblePanel5.MarginCol1 = 343
        Me.UcCollapsiblePanel5.MarginCol2 = 472
        Me.UcCollapsiblePanel5.MarginCol3 = 621
        Me.UcCollapsiblePanel5.MarginCol4 = 700
        Me.UcCollapsiblePanel5.MarginTitle = 24
        Me.UcCollapsiblePanel5.Name = "UcCollapsiblePanel5"
        Me.HelpProvider1.SetShowHelp(Me.UcCollapsiblePanel5, False)
        Me.UcCollapsiblePanel5.ShowHelp = False
        Me.UcCollapsiblePanel5.ShowMaximize = False
        Me.UcCollapsiblePanel5.Size = New System.Drawing.Size(754, 74)
        Me.UcCollapsiblePanel5.TabIndex = 3
        '
        'flpAllStage
        '
        Me.flpAllStage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flpAllStage.AutoScroll = True
        Me.flpAllStage.AutoSize = True
        Me.flpAllStage.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flpAllStage.BackColor = System.Drawing.Color.Transparent
        Me.flpAllStage.Controls.Add(Me.PanelTemperatureAfterIntercoolers)
        Me.flpAllStage.Controls.Add(Me.Panel26)
        Me.flpAllStage.Controls.Add(Me.flpIntercoolers)
        Me.flpAllStage.Controls.Add(Me.panelAftercooler)
        Me.flpAllStage.Controls.Add(Me.panelOilCooler)
        Me.flpAllStage.Location = New System.Drawing.Point(2, 23)
        Me.flpAllStage.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.flpAllStage.MaximumSize = New System.Drawing.Size(750, 230)
        Me.flpAllStage.MinimumSize = New System.Drawing.Size(750, 0)
        Me.flpAllStage.Name = "flpAllStage"
        Me.flpAllStage.Size = New System.Drawing.Size(750, 48)
        Me.flpAllStage.TabIndex = 84
        '
        'PanelTemperatureAfterIntercoolers
        '
        Me.PanelTemperatureAfterIntercoolers.AutoSize = True
        Me.PanelTemperatureAfterIntercoolers.BackColor = System.Drawing.Color.Transparent
        Me.PanelTemperatureAfterIntercoolers.Controls.Add(Me.UcCoolTemperatureAfterIntercoolers)
        Me.PanelTemperatureAfterIntercoolers.Controls.Add(Me.Label44)
        Me.PanelTemperatureAfterIntercoolers.Controls.Add(Me.tbBaseTemperatureAfterIntercoolers)
        Me.PanelTemperatureAfterIntercoolers.Controls.Add(Me.tbProposedTemperatureAfterIntercoolers)
        Me.PanelTemperatureAfterIntercoolers.Location = New System.Drawing.Point(0, 0)
        Me.PanelTemperatureAfterIntercoolers.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelTemperatureAfterIntercoolers.Name = "PanelTemperatureAfterIntercoolers"
        Me.PanelTemperatureAfterIntercoolers.Size = New System.Drawing.Size(734, 24)
        Me.PanelTemperatureAfterIntercoolers.TabIndex = 0
        '
        'UcCoolTemperatureAfterIntercoolers
        '
        Me.UcCoolTemperatureAfterIntercoolers.ColorTheme = GalviNor.Util.Form.ColorThemeType.White_Theme
        Me.UcCoolTemperatureAfterIntercoolers.ConserveDefaultValue = False
        Me.UcCoolTemperatureAfterIntercoolers.DefaultValue = "°C"
        Me.UcCoolTemperatureAfterIntercoolers.IgnoreComboBox = False
        Me.UcCoolTemperatureAfterIntercoolers.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolTemperatureAfterIntercoolers.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolTemperatureAfterIntercoolers.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolTemperatureAfterIntercoolers.Name = "UcCoolTemperatureAfterIntercoolers"
        Me.UcCoolTemperatureAfterIntercoolers.ReadOnly = False
        Me.UcCoolTemperatureAfterIntercoolers.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolTemperatureAfterIntercoolers.TabIndex = 2
        Me.UcCoolTemperatureAfterIntercoolers.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(23, 4)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(230, 13)
        Me.Label44.TabIndex = 70
        Me.Label44.Text = "Compressed air temperature after intercoolers"
        '
        'tbBaseTemperatureAfterIntercoolers
        '
        Me.tbBaseTemperatureAfterIntercoolers.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseTemperatureAfterIntercoolers.Name = "tbBaseTemperatureAfterIntercoolers"
        Me.tbBaseTemperatureAfterIntercoolers.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseTemperatureAfterIntercoolers.TabIndex = 0
        Me.tbBaseTemperatureAfterIntercoolers.Tag = "base"
        Me.tbBaseTemperatureAfterIntercoolers.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbProposedTemperatureAfterIntercoolers
        '
        Me.tbProposedTemperatureAfterIntercoolers.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedTemperatureAfterIntercoolers.Name = "tbProposedTemperatureAfterIntercoolers"
        Me.tbProposedTemperatureAfterIntercoolers.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedTemperatureAfterIntercoolers.TabIndex = 1
        Me.tbProposedTemperatureAfterIntercoolers.Tag = "proposed"
        Me.tbProposedTemperatureAfterIntercoolers.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel26
        '
        Me.Panel26.AutoSize = True
        Me.Panel26.BackColor = System.Drawing.Color.Transparent
        Me.Panel26.Controls.Add(Me.UcCoolTemperatureAfterAftercooler)
        Me.Panel26.Controls.Add(Me.tbProposedTemperatureAfterAftercooler)
        Me.Panel26.Controls.Add(Me.tbBaseTemperatureAfterAftercooler)
        Me.Panel26.Controls.Add(Me.Label133)
        Me.Panel26.Location = New System.Drawing.Point(0, 24)
        Me.Panel26.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(734, 24)
        Me.Panel26.TabIndex = 1
        '
        'UcCoolTemperatureAfterAftercooler
        '
        Me.UcCoolTemperatureAfterAftercooler.ColorTheme = GalviNor.Util.Form.ColorThemeType.White_Theme
        Me.UcCoolTemperatureAfterAftercooler.ConserveDefaultValue = False
        Me.UcCoolTemperatureAfterAftercooler.DefaultValue = "°C"
        Me.UcCoolTemperatureAfterAftercooler.IgnoreComboBox = False
        Me.UcCoolTemperatureAfterAftercooler.Location = New System.Drawing.Point(332, 0)
        Me.UcCoolTemperatureAfterAftercooler.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolTemperatureAfterAftercooler.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolTemperatureAfterAftercooler.Name = "UcCoolTemperatureAfterAftercooler"
        Me.UcCoolTemperatureAfterAftercooler.ReadOnly = False
        Me.UcCoolTemperatureAfterAftercooler.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolTemperatureAfterAftercooler.TabIndex = 2
        Me.UcCoolTemperatureAfterAftercooler.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbProposedTemperatureAfterAftercooler
        '
        Me.tbProposedTemperatureAfterAftercooler.Location = New System.Drawing.Point(579, 0)
        Me.tbProposedTemperatureAfterAftercooler.Name = "tbProposedTemperatureAfterAftercooler"
        Me.tbProposedTemperatureAfterAftercooler.Size = New System.Drawing.Size(152, 20)
        Me.tbProposedTemperatureAfterAftercooler.TabIndex = 1
        Me.tbProposedTemperatureAfterAftercooler.Tag = "proposed"
        Me.tbProposedTemperatureAfterAftercooler.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbBaseTemperatureAfterAftercooler
        '
        Me.tbBaseTemperatureAfterAftercooler.Location = New System.Drawing.Point(421, 0)
        Me.tbBaseTemperatureAfterAftercooler.Name = "tbBaseTemperatureAfterAftercooler"
        Me.tbBaseTemperatureAfterAftercooler.Size = New System.Drawing.Size(152, 20)
        Me.tbBaseTemperatureAfterAftercooler.TabIndex = 0
        Me.tbBaseTemperatureAfterAftercooler.Tag = "base"
        Me.tbBaseTemperatureAfterAftercooler.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label133
        '
        Me.Label133.AutoSize = True
        Me.Label133.Location = New System.Drawing.Point(23, 3)
        Me.Label133.Name = "Label133"
        Me.Label133.Size = New System.Drawing.Size(227, 13)
        Me.Label133.TabIndex = 171
        Me.Label133.Text = "Compressed air temperature after aftercooler"
        '
        'flpIntercoolers
        '
        Me.flpIntercoolers.AutoSize = True
        Me.flpIntercoolers.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flpIntercoolers.BackColor = System.Drawing.Color.Transparent
        Me.flpIntercoolers.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpIntercoolers.Location = New System.Drawing.Point(734, 24)
        Me.flpIntercoolers.Margin = New System.Windows.Forms.Padding(0)
        Me.flpIntercoolers.MaximumSize = New System.Drawing.Size(732, 0)
        Me.flpIntercoolers.Name = "flpIntercoolers"
        Me.flpIntercoolers.Size = New System.Drawing.Size(0, 0)
        Me.flpIntercoolers.TabIndex = 48
        '
        'panelAftercooler
        '
        Me.panelAftercooler.AutoSize = True
        Me.panelAftercooler.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panelAftercooler.BackColor = System.Drawing.Color.Transparent
        Me.panelAftercooler.Location = New System.Drawing.Point(0, 48)
        Me.panelAftercooler.Margin = New System.Windows.Forms.Padding(0)
        Me.panelAftercooler.MinimumSize = New System.Drawing.Size(731, 0)
        Me.panelAftercooler.Name = "panelAftercooler"
        Me.panelAftercooler.Size = New System.Drawing.Size(731, 0)
        Me.panelAftercooler.TabIndex = 2
        '
        'panelOilCooler
        '
        Me.panelOilCooler.AutoSize = True
        Me.panelOilCooler.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panelOilCooler.Location = New System.Drawing.Point(0, 48)
        Me.panelOilCooler.Margin = New System.Windows.Forms.Padding(0)
        Me.panelOilCooler.MinimumSize = New System.Drawing.Size(731, 0)
        Me.panelOilCooler.Name = "panelOilCooler"
        Me.panelOilCooler.Size = New System.Drawing.Size(731, 0)
        Me.panelOilCooler.TabIndex = 85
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
        Me.PanelResults.HeaderIcon = My.Resources.ImagesEquipment.Report_16x16px
        Me.PanelResults.HeaderTitle = "Results"
        Me.PanelResults.IsCollapisble = True
        Me.PanelResults.IsExpanded = True
        Me.PanelResults.Location = New System.Drawing.Point(3, 923)
        Me.PanelResults.MarginCol1 = 343
        Me.PanelResults.MarginCol2 = 452
        Me.PanelResults.MarginCol3 = 552
        Me.PanelResults.MarginCol4 = 659
        Me.PanelResults.MarginTitle = 24
        Me.PanelResults.Name = "PanelResults"
        Me.HelpProvider1.SetShowHelp(Me.PanelResults, True)
        Me.PanelResults.ShowHelp = True
        Me.PanelResults.ShowMaximize = False
        Me.PanelResults.Size = New System.Drawing.Size(755, 282)
        Me.PanelResults.TabIndex = 4
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.LineAirDelivery)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineFullLoadAirDelivery)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineDischargeTemperature)
        Me.FlowLayoutPanel1.Controls.Add(Me.LinePowerUsage)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineSpecificPowerUsage)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineEnergyAvailableInOil)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineOilFlowRate)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineEnergyAvailableInAir)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineCoolingWaterAirFlowRate)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineElectricityCO2Emissions)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineElectricityCost)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(2, 26)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.FlowLayoutPanel1.MaximumSize = New System.Drawing.Size(750, 0)
        Me.FlowLayoutPanel1.MinimumSize = New System.Drawing.Size(750, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(750, 253)
        Me.FlowLayoutPanel1.TabIndex = 48
        '
        'LineAirDelivery
        '
        Me.LineAirDelivery.AutoSize = True
        Me.LineAirDelivery.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineAirDelivery.BaseLeftMargin = 424
        Me.LineAirDelivery.IsCalculatingDPIOffSet = False
        Me.LineAirDelivery.Location = New System.Drawing.Point(0, 0)
        Me.LineAirDelivery.Margin = New System.Windows.Forms.Padding(0)
        Me.LineAirDelivery.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineAirDelivery.Name = "LineAirDelivery"
        Me.LineAirDelivery.Size = New System.Drawing.Size(751, 23)
        Me.LineAirDelivery.SpaceBetweenTxtBox = 23
        Me.LineAirDelivery.TabIndex = 208
        Me.LineAirDelivery.Topic = "Air delivery"
        Me.LineAirDelivery.TopicLeftMargin = 23
        Me.LineAirDelivery.TxtBoxWidth = 88
        Me.LineAirDelivery.UnitLeftMargin = 333
        Me.LineAirDelivery.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineAirDelivery.UnitWidth = 51
        '
        'LineFullLoadAirDelivery
        '
        Me.LineFullLoadAirDelivery.AutoSize = True
        Me.LineFullLoadAirDelivery.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineFullLoadAirDelivery.BaseLeftMargin = 424
        Me.LineFullLoadAirDelivery.IsCalculatingDPIOffSet = False
        Me.LineFullLoadAirDelivery.Location = New System.Drawing.Point(0, 23)
        Me.LineFullLoadAirDelivery.Margin = New System.Windows.Forms.Padding(0)
        Me.LineFullLoadAirDelivery.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineFullLoadAirDelivery.Name = "LineFullLoadAirDelivery"
        Me.LineFullLoadAirDelivery.Size = New System.Drawing.Size(751, 23)
        Me.LineFullLoadAirDelivery.SpaceBetweenTxtBox = 23
        Me.LineFullLoadAirDelivery.TabIndex = 209
        Me.LineFullLoadAirDelivery.Topic = "Full load air delivery"
        Me.LineFullLoadAirDelivery.TopicLeftMargin = 23
        Me.LineFullLoadAirDelivery.TxtBoxWidth = 88
        Me.LineFullLoadAirDelivery.UnitLeftMargin = 333
        Me.LineFullLoadAirDelivery.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineFullLoadAirDelivery.UnitWidth = 51
        '
        'LineDischargeTemperature
        '
        Me.LineDischargeTemperature.AutoSize = True
        Me.LineDischargeTemperature.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineDischargeTemperature.BaseLeftMargin = 424
        Me.LineDischargeTemperature.IsCalculatingDPIOffSet = False
        Me.LineDischargeTemperature.Location = New System.Drawing.Point(0, 46)
        Me.LineDischargeTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.LineDischargeTemperature.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineDischargeTemperature.Name = "LineDischargeTemperature"
        Me.LineDischargeTemperature.Size = New System.Drawing.Size(751, 23)
        Me.LineDischargeTemperature.SpaceBetweenTxtBox = 23
        Me.LineDischargeTemperature.TabIndex = 209
        Me.LineDischargeTemperature.Topic = "Discharge temperature"
        Me.LineDischargeTemperature.TopicLeftMargin = 23
        Me.LineDischargeTemperature.TxtBoxWidth = 88
        Me.LineDischargeTemperature.UnitLeftMargin = 333
        Me.LineDischargeTemperature.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineDischargeTemperature.UnitWidth = 51
        '
        'LinePowerUsage
        '
        Me.LinePowerUsage.AutoSize = True
        Me.LinePowerUsage.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LinePowerUsage.BaseLeftMargin = 424
        Me.LinePowerUsage.IsCalculatingDPIOffSet = False
        Me.LinePowerUsage.Location = New System.Drawing.Point(0, 69)
        Me.LinePowerUsage.Margin = New System.Windows.Forms.Padding(0)
        Me.LinePowerUsage.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LinePowerUsage.Name = "LinePowerUsage"
        Me.LinePowerUsage.Size = New System.Drawing.Size(751, 23)
        Me.LinePowerUsage.SpaceBetweenTxtBox = 23
        Me.LinePowerUsage.TabIndex = 210
        Me.LinePowerUsage.Topic = "Power usage"
        Me.LinePowerUsage.TopicLeftMargin = 23
        Me.LinePowerUsage.TxtBoxWidth = 88
        Me.LinePowerUsage.UnitLeftMargin = 333
        Me.LinePowerUsage.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LinePowerUsage.UnitWidth = 51
        '
        'LineSpecificPowerUsage
        '
        Me.LineSpecificPowerUsage.AutoSize = True
        Me.LineSpecificPowerUsage.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineSpecificPowerUsage.BaseLeftMargin = 424
        Me.LineSpecificPowerUsage.IsCalculatingDPIOffSet = False
        Me.LineSpecificPowerUsage.Location = New System.Drawing.Point(0, 92)
        Me.LineSpecificPowerUsage.Margin = New System.Windows.Forms.Padding(0)
        Me.LineSpecificPowerUsage.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineSpecificPowerUsage.Name = "LineSpecificPowerUsage"
        Me.LineSpecificPowerUsage.Size = New System.Drawing.Size(751, 23)
        Me.LineSpecificPowerUsage.SpaceBetweenTxtBox = 23
        Me.LineSpecificPowerUsage.TabIndex = 213
        Me.LineSpecificPowerUsage.Topic = "Specific power usage"
        Me.LineSpecificPowerUsage.TopicLeftMargin = 23
        Me.LineSpecificPowerUsage.TxtBoxWidth = 88
        Me.LineSpecificPowerUsage.UnitLeftMargin = 333
        Me.LineSpecificPowerUsage.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineSpecificPowerUsage.UnitWidth = 80
        '
        'LineEnergyAvailableInOil
        '
        Me.LineEnergyAvailableInOil.AutoSize = True
        Me.LineEnergyAvailableInOil.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineEnergyAvailableInOil.BaseLeftMargin = 424
        Me.LineEnergyAvailableInOil.IsCalculatingDPIOffSet = False
        Me.LineEnergyAvailableInOil.Location = New System.Drawing.Point(0, 115)
        Me.LineEnergyAvailableInOil.Margin = New System.Windows.Forms.Padding(0)
        Me.LineEnergyAvailableInOil.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineEnergyAvailableInOil.Name = "LineEnergyAvailableInOil"
        Me.LineEnergyAvailableInOil.Size = New System.Drawing.Size(751, 23)
        Me.LineEnergyAvailableInOil.SpaceBetweenTxtBox = 23
        Me.LineEnergyAvailableInOil.TabIndex = 211
        Me.LineEnergyAvailableInOil.Topic = "Energy available in oil"
        Me.LineEnergyAvailableInOil.TopicLeftMargin = 23
        Me.LineEnergyAvailableInOil.TxtBoxWidth = 88
        Me.LineEnergyAvailableInOil.UnitLeftMargin = 333
        Me.LineEnergyAvailableInOil.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineEnergyAvailableInOil.UnitWidth = 51
        '
        'LineOilFlowRate
        '
        Me.LineOilFlowRate.AutoSize = True
        Me.LineOilFlowRate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineOilFlowRate.BaseLeftMargin = 424
        Me.LineOilFlowRate.IsCalculatingDPIOffSet = False
        Me.LineOilFlowRate.Location = New System.Drawing.Point(0, 138)
        Me.LineOilFlowRate.Margin = New System.Windows.Forms.Padding(0)
        Me.LineOilFlowRate.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineOilFlowRate.Name = "LineOilFlowRate"
        Me.LineOilFlowRate.Size = New System.Drawing.Size(751, 23)
        Me.LineOilFlowRate.SpaceBetweenTxtBox = 23
        Me.LineOilFlowRate.TabIndex = 212
        Me.LineOilFlowRate.Topic = "Oil flow rate"
        Me.LineOilFlowRate.TopicLeftMargin = 23
        Me.LineOilFlowRate.TxtBoxWidth = 88
        Me.LineOilFlowRate.UnitLeftMargin = 333
        Me.LineOilFlowRate.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineOilFlowRate.UnitWidth = 51
        '
        'LineEnergyAvailableInAir
        '
        Me.LineEnergyAvailableInAir.AutoSize = True
        Me.LineEnergyAvailableInAir.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineEnergyAvailableInAir.BaseLeftMargin = 424
        Me.LineEnergyAvailableInAir.IsCalculatingDPIOffSet = False
        Me.LineEnergyAvailableInAir.Location = New System.Drawing.Point(0, 161)
        Me.LineEnergyAvailableInAir.Margin = New System.Windows.Forms.Padding(0)
        Me.LineEnergyAvailableInAir.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineEnergyAvailableInAir.Name = "LineEnergyAvailableInAir"
        Me.LineEnergyAvailableInAir.Size = New System.Drawing.Size(751, 23)
        Me.LineEnergyAvailableInAir.SpaceBetweenTxtBox = 23
        Me.LineEnergyAvailableInAir.TabIndex = 212
        Me.LineEnergyAvailableInAir.Topic = "Energy available in air"
        Me.LineEnergyAvailableInAir.TopicLeftMargin = 23
        Me.LineEnergyAvailableInAir.TxtBoxWidth = 88
        Me.LineEnergyAvailableInAir.UnitLeftMargin = 333
        Me.LineEnergyAvailableInAir.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineEnergyAvailableInAir.UnitWidth = 51
        '
        'LineCoolingWaterAirFlowRate
        '
        Me.LineCoolingWaterAirFlowRate.AutoSize = True
        Me.LineCoolingWaterAirFlowRate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineCoolingWaterAirFlowRate.BaseLeftMargin = 424
        Me.LineCoolingWaterAirFlowRate.IsCalculatingDPIOffSet = False
        Me.LineCoolingWaterAirFlowRate.Location = New System.Drawing.Point(0, 184)
        Me.LineCoolingWaterAirFlowRate.Margin = New System.Windows.Forms.Padding(0)
        Me.LineCoolingWaterAirFlowRate.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineCoolingWaterAirFlowRate.Name = "LineCoolingWaterAirFlowRate"
        Me.LineCoolingWaterAirFlowRate.Size = New System.Drawing.Size(751, 23)
        Me.LineCoolingWaterAirFlowRate.SpaceBetweenTxtBox = 23
        Me.LineCoolingWaterAirFlowRate.TabIndex = 213
        Me.LineCoolingWaterAirFlowRate.Topic = "Cooling water/air flow rate"
        Me.LineCoolingWaterAirFlowRate.TopicLeftMargin = 23
        Me.LineCoolingWaterAirFlowRate.TxtBoxWidth = 88
        Me.LineCoolingWaterAirFlowRate.UnitLeftMargin = 333
        Me.LineCoolingWaterAirFlowRate.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineCoolingWaterAirFlowRate.UnitWidth = 51
        '
        'LineElectricityCO2Emissions
        '
        Me.LineElectricityCO2Emissions.AutoSize = True
        Me.LineElectricityCO2Emissions.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineElectricityCO2Emissions.BaseLeftMargin = 424
        Me.LineElectricityCO2Emissions.IsCalculatingDPIOffSet = False
        Me.LineElectricityCO2Emissions.Location = New System.Drawing.Point(0, 207)
        Me.LineElectricityCO2Emissions.Margin = New System.Windows.Forms.Padding(0)
        Me.LineElectricityCO2Emissions.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineElectricityCO2Emissions.Name = "LineElectricityCO2Emissions"
        Me.LineElectricityCO2Emissions.Size = New System.Drawing.Size(751, 23)
        Me.LineElectricityCO2Emissions.SpaceBetweenTxtBox = 23
        Me.LineElectricityCO2Emissions.TabIndex = 900
        Me.LineElectricityCO2Emissions.Topic = "Electricity CO2 Emissions"
        Me.LineElectricityCO2Emissions.TopicLeftMargin = 23
        Me.LineElectricityCO2Emissions.TxtBoxWidth = 88
        Me.LineElectricityCO2Emissions.UnitLeftMargin = 333
        Me.LineElectricityCO2Emissions.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineElectricityCO2Emissions.UnitWidth = 51
        '
        'LineElectricityCost
        '
        Me.LineElectricityCost.AutoSize = True
        Me.LineElectricityCost.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineElectricityCost.BaseLeftMargin = 424
        Me.LineElectricityCost.IsCalculatingDPIOffSet = False
        Me.LineElectricityCost.Location = New System.Drawing.Point(0, 230)
        Me.LineElectricityCost.Margin = New System.Windows.Forms.Padding(0)
        Me.LineElectricityCost.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineElectricityCost.Name = "LineElectricityCost"
        Me.LineElectricityCost.Size = New System.Drawing.Size(751, 23)
        Me.LineElectricityCost.SpaceBetweenTxtBox = 23
        Me.LineElectricityCost.TabIndex = 212
        Me.LineElectricityCost.Topic = "Electricity cost"
        Me.LineElectricityCost.TopicLeftMargin = 23
        Me.LineElectricityCost.TxtBoxWidth = 88
        Me.LineElectricityCost.UnitLeftMargin = 333
        Me.LineElectricityCost.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineElectricityCost.UnitWidth = 51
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
        Me.UcEquipmentBar1.Size = New System.Drawing.Size(876, 31)
        Me.UcEquipmentBar1.TabIndex = 5
        Me.UcEquipmentBar1.Title = "Compressor - Compressor1"
        '
        'frmCompressor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(893, 752)
        Me.Controls.Add(Me.UcEquipmentBar1)
        Me.Controls.Add(Me.FlowLayoutPanel3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmCompressor"
        Me.Text = "frmCompressor"
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.UcCollapsiblePanel4.ResumeLayout(False)
        Me.Panel22.ResumeLayout(False)
        Me.Panel22.PerformLayout()
        CType(Me.cmdHelpProposedBaseOnBaseCase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        CType(Me.cmdHelpCompressorType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.cmdHelpCompressorCapacity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        CType(Me.cmdHelpNumberOfStages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBaseNbStages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboProposedNbStages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel28.ResumeLayout(False)
        Me.Panel28.PerformLayout()
        CType(Me.cmdHelpCompressibilityFactor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBlowoffLoadPercentage.ResumeLayout(False)
        Me.PanelBlowoffLoadPercentage.PerformLayout()
        CType(Me.cmdHelpBlowoffLoadPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMotorSize.ResumeLayout(False)
        Me.PanelMotorSize.PerformLayout()
        CType(Me.cmdHelpMotorSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        CType(Me.cmdHelpSpecificHeatRatio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        CType(Me.cmdHelpMolecularWeight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel17.ResumeLayout(False)
        Me.Panel17.PerformLayout()
        CType(Me.cmdHelpModulationStrategy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel18.ResumeLayout(False)
        Me.Panel18.PerformLayout()
        CType(Me.cmdHelpMotorEfficiency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel21.ResumeLayout(False)
        Me.Panel21.PerformLayout()
        CType(Me.cmdHelpOperatingHoursPerPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel19.ResumeLayout(False)
        Me.Panel19.PerformLayout()
        CType(Me.cmdHelpAdiabaticEfficiency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel20.ResumeLayout(False)
        Me.Panel20.PerformLayout()
        CType(Me.cmdHelpPolytropicEfficiencyAtFullLoad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        CType(Me.cmdHelpCalculationMethodBasedOn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        CType(Me.cmdHelpGasType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel16.ResumeLayout(False)
        Me.Panel16.PerformLayout()
        Me.panelProposedGasType.ResumeLayout(False)
        Me.panelProposedGasType.PerformLayout()
        Me.UcCollapsiblePanel3.ResumeLayout(False)
        Me.UcCollapsiblePanel3.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.Panel34.ResumeLayout(False)
        Me.Panel34.PerformLayout()
        CType(Me.cmdHelpAverageLoadDuringOperation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel36.ResumeLayout(False)
        Me.Panel36.PerformLayout()
        CType(Me.cmdHelpPercentageTimeStop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel38.ResumeLayout(False)
        Me.Panel38.PerformLayout()
        CType(Me.cmdHelpCompressorInletPressure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel35.ResumeLayout(False)
        Me.Panel35.PerformLayout()
        CType(Me.cmdHelpCompressorDischargePressure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel37.ResumeLayout(False)
        Me.Panel37.PerformLayout()
        CType(Me.cmdHelpAmbientAirGasTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCompressorDischargeTemperature.ResumeLayout(False)
        Me.PanelCompressorDischargeTemperature.PerformLayout()
        CType(Me.cmdHelpCompressorDischargeTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel31.ResumeLayout(False)
        Me.Panel31.PerformLayout()
        CType(Me.cmdHelpAverageAirGasLeakPourc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel32.ResumeLayout(False)
        Me.Panel32.PerformLayout()
        CType(Me.cmdHelpAverageAirGasLeakACFM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.cmdHelpAverageAirGasIntake, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelUnregulatedGasUsage.ResumeLayout(False)
        Me.panelUnregulatedGasUsage.PerformLayout()
        CType(Me.cmdHelpUnregulatedAirGasUsage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelRegulatedGasUsageReduction.ResumeLayout(False)
        Me.PanelRegulatedGasUsageReduction.PerformLayout()
        CType(Me.cmdHelpAirGasUsageReduction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelUnregulatedGasUsageReduction.ResumeLayout(False)
        Me.panelUnregulatedGasUsageReduction.PerformLayout()
        CType(Me.cmdHelpUnregulatedAirGasUsageReduction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelAirLeakReduction.ResumeLayout(False)
        Me.PanelAirLeakReduction.PerformLayout()
        CType(Me.cmdHelpLeakReductionRelativeToBaseCase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelOptions.ResumeLayout(False)
        Me.Panel29.ResumeLayout(False)
        Me.Panel29.PerformLayout()
        CType(Me.cmdHelpMechanicalLosses, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelPressureDropInIntercoolers.ResumeLayout(False)
        Me.PanelPressureDropInIntercoolers.PerformLayout()
        CType(Me.cmdHelpPressureDropInIntercoolers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelOilReturnTemperature.ResumeLayout(False)
        Me.PanelOilReturnTemperature.PerformLayout()
        CType(Me.cmdHelpOilReturnTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel24.ResumeLayout(False)
        Me.Panel24.PerformLayout()
        CType(Me.cmdHelpPressureDropInInletFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UcCollapsiblePanel5.ResumeLayout(False)
        Me.UcCollapsiblePanel5.PerformLayout()
        Me.flpAllStage.ResumeLayout(False)
        Me.flpAllStage.PerformLayout()
        Me.PanelTemperatureAfterIntercoolers.ResumeLayout(False)
        Me.PanelTemperatureAfterIntercoolers.PerformLayout()
        Me.Panel26.ResumeLayout(False)
        Me.Panel26.PerformLayout()
        Me.PanelResults.ResumeLayout(False)
        Me.PanelResults.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
