Namespace Boiler_Room.Boiler_System
    Partial Public Class frmBoiler
        Inherits Form

        Private components As System.ComponentModel.IContainer

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        'NOTE: The following procedure is required by the Windows Form Designer
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Me.txtBaseFlueGasTemperatureBeforeFeedwater = New System.Windows.Forms.TextBox()
            Me.lblXFluegasTemperatureBefore = New System.Windows.Forms.Label()
            Me.lblXSteamProduced = New System.Windows.Forms.Label()
            Me.txtBaseSteamProduced = New System.Windows.Forms.TextBox()
            Me.txtBaseFlueGasFinalTemperature = New System.Windows.Forms.TextBox()
            Me.lblXFluegasTemperatureAfter = New System.Windows.Forms.Label()
            Me.chkBaseEconomizerInstalled = New System.Windows.Forms.CheckBox()
            Me.txtBaseOperatingPressure = New System.Windows.Forms.TextBox()
            Me.lblXOperatingPressure = New System.Windows.Forms.Label()
            Me.txtBaseBoilerCapacity = New System.Windows.Forms.TextBox()
            Me.lblXCapacity = New System.Windows.Forms.Label()
            Me.cboBaseFuelType = New System.Windows.Forms.ComboBox()
            Me.lblXFuelType = New System.Windows.Forms.Label()
            Me.txtProposedFlueGasFinalTemperature = New System.Windows.Forms.TextBox()
            Me.chkProposedLoadVariation = New System.Windows.Forms.CheckBox()
            Me.txtProposedFlueGasTemperatureBeforeFeedwater = New System.Windows.Forms.TextBox()
            Me.chkProposedEconomizerInstalled = New System.Windows.Forms.CheckBox()
            Me.txtProposedSteamProduced = New System.Windows.Forms.TextBox()
            Me.txtProposedOperatingPressure = New System.Windows.Forms.TextBox()
            Me.txtProposedBoilerCapacity = New System.Windows.Forms.TextBox()
            Me.cboProposedFuelType = New System.Windows.Forms.ComboBox()
            Me.lblXOperatingHours = New System.Windows.Forms.Label()
            Me.txtBaseOperatingHours = New System.Windows.Forms.TextBox()
            Me.txtProposedOperatingHours = New System.Windows.Forms.TextBox()
            Me.lblXSteamtemperature = New System.Windows.Forms.Label()
            Me.cmdBaseShowGeneralInfo = New System.Windows.Forms.Button()
            Me.cmdProposedShowGeneralInfo = New System.Windows.Forms.Button()
            Me.UcCollapsiblePanel4 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
            Me.PanelSaturationTemperature = New System.Windows.Forms.Panel()
            Me.PanelSteamProduction = New System.Windows.Forms.Panel()
            Me.PanelOperatingTemperature = New System.Windows.Forms.Panel()
            Me.ucCoolOperatingPressureUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
            Me.PanelFuelType = New System.Windows.Forms.Panel()
            Me.PanelBoilerCapacity = New System.Windows.Forms.Panel()
            Me.UcCoolBoilerCapacityUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
            Me.ucCoolSteamProductionUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
            Me.ucCoolSaturationTemperatureUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
            Me.PanelTemperatureBeforeFeedwaterEconomizer = New System.Windows.Forms.Panel()
            Me.ucCoolFlueGasTemperatureBeforeFeedwaterUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
            Me.PanelEcomonizerForFeedwaterPreheating = New System.Windows.Forms.Panel()
            Me.Label5 = New System.Windows.Forms.Label()
            Me.PanelFlueGasFinalTemperature = New System.Windows.Forms.Panel()
            Me.ucCoolFlueGasFinalTemperatureUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
            Me.PanelOperatingHours = New System.Windows.Forms.Panel()
            Me.ucCoolOperatingHoursUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
            Me.UcCollapsiblePanel3 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
            Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
            Me.lblProposedSteamTemperature = New System.Windows.Forms.TextBox()
            Me.lblBaseSteamTemperature = New System.Windows.Forms.TextBox()
            Me.PanelStreamLoadVariation = New System.Windows.Forms.Panel()
            Me.lblXSteamLoadVariation = New System.Windows.Forms.Label()
            Me.PanelCombustionAirInitialTemperature = New System.Windows.Forms.Panel()
            Me.ucCoolCombustionAirInitialTemperatureUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXAirInitialTemperature = New System.Windows.Forms.Label()
            Me.txtBaseCombustionAirInitialTemperature = New System.Windows.Forms.TextBox()
            Me.txtProposedCombustionAirInitialTemperature = New System.Windows.Forms.TextBox()
            Me.PanelRelativeHumidityAtInitialTemperature = New System.Windows.Forms.Panel()
            Me.ucCoolCombustionAirHumidityUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXRelativeHumidity = New System.Windows.Forms.Label()
            Me.txtBaseCombustionAirHumidity = New System.Windows.Forms.TextBox()
            Me.txtProposedCombustionAirHumidity = New System.Windows.Forms.TextBox()
            Me.PanelFlueGasO2 = New System.Windows.Forms.Panel()
            Me.ucCoolExcessAirUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
            Me.txtProposedExcessAir = New System.Windows.Forms.TextBox()
            Me.lblProposedExcessAir = New System.Windows.Forms.Label()
            Me.txtBaseExcessAir = New System.Windows.Forms.TextBox()
            Me.lblBaseExcessAir = New System.Windows.Forms.Label()
            Me.PanelFlueGasCO = New System.Windows.Forms.Panel()
            Me.cboCOType = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
            Me.txtProposedCO = New System.Windows.Forms.TextBox()
            Me.PanelSuperheat = New System.Windows.Forms.Panel()
            Me.ucCoolSuperheatUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXSuperheat = New System.Windows.Forms.Label()
            Me.txtBaseSuperheat = New System.Windows.Forms.TextBox()
            Me.txtProposedSuperheat = New System.Windows.Forms.TextBox()
            Me.PanelBlowdownRate = New System.Windows.Forms.Panel()
            Me.ucCoolBlowdownRateUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXBlowdown = New System.Windows.Forms.Label()
            Me.txtBaseBlowdownPercent = New System.Windows.Forms.TextBox()
            Me.txtProposedBlowdownPercent = New System.Windows.Forms.TextBox()
            Me.txtBaseCO = New System.Windows.Forms.TextBox()
            Me.PanelFlueGasTemperatureBeforeAirHeater = New System.Windows.Forms.Panel()
            Me.ucCoolFlueGasTemperatureBeforeAirHeaterUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXFlueGasTemperatureBeforeAirHeater = New System.Windows.Forms.Label()
            Me.txtBaseFlueGasTemperatureBeforeAirHeater = New System.Windows.Forms.TextBox()
            Me.txtProposedFlueGasTemperatureBeforeAirHeater = New System.Windows.Forms.TextBox()
            Me.lblXFlueGas = New System.Windows.Forms.Label()
            Me.lblXCombustionAir = New System.Windows.Forms.Label()
            Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
            Me.cmdHelpSuperHeat = New System.Windows.Forms.PictureBox()
            Me.cmdHelpBlowdownRate = New System.Windows.Forms.PictureBox()
            Me.cmdHelpSteamLoadVariationAppliedToThisBoiler = New System.Windows.Forms.PictureBox()
            Me.cmdHelpFuelType = New System.Windows.Forms.PictureBox()
            Me.cmdHelpOperatingHours = New System.Windows.Forms.PictureBox()
            Me.cmdHelpBoilerCapacity = New System.Windows.Forms.PictureBox()
            Me.cmdHelpSteamTemp = New System.Windows.Forms.PictureBox()
            Me.cmdHelpSteamProduction = New System.Windows.Forms.PictureBox()
            Me.cmdHelpOperatingPressure = New System.Windows.Forms.PictureBox()
            Me.cmdHelpTempBeforeFeedwaterEconomizer = New System.Windows.Forms.PictureBox()
            Me.cmdHelpCombustionAirInitialTemp = New System.Windows.Forms.PictureBox()
            Me.cmdHelpFlueGasTempBeforeAirHeater = New System.Windows.Forms.PictureBox()
            Me.cmdHelpRelativeHumidityAtInitialTemp = New System.Windows.Forms.PictureBox()
            Me.cmdHelpEconomizerForFeedwaterPreheating = New System.Windows.Forms.PictureBox()
            Me.cmdHelpBaseExcessAir = New System.Windows.Forms.PictureBox()
            Me.cmdHelpFlueGasFinalTemp = New System.Windows.Forms.PictureBox()
            Me.cmdHelpBaseCO = New System.Windows.Forms.PictureBox()
            Me.ToolTip1 = New System.Windows.Forms.ToolTip()
            Me.UcEquipmentBar1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar()
            Me.PanelProcessSteamReduction = New System.Windows.Forms.Panel()
            Me.PictureBox3 = New System.Windows.Forms.PictureBox()
            Me.ucCoolProcessSteamReduction = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXProcessSteamReduction = New System.Windows.Forms.Label()
            Me.txtProposedProcessSteamReduction = New System.Windows.Forms.TextBox()
            Me.UcCollapsiblePanel5 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
            Me.PanelDeaeratorName = New System.Windows.Forms.Panel()
            Me.cmdHelpDeaeratorName = New System.Windows.Forms.PictureBox()
            Me.cmdBaseShowDeaerator = New System.Windows.Forms.Button()
            Me.cmdProposedShowDeaerator = New System.Windows.Forms.Button()
            Me.PictureBox1 = New System.Windows.Forms.PictureBox()
            Me.cboProposedDeaeratorName = New System.Windows.Forms.ComboBox()
            Me.cboBaseDeaeratorName = New System.Windows.Forms.ComboBox()
            Me.lblXDeaeratorName = New System.Windows.Forms.Label()
            Me.PanelDeaeratorOperatingTemperature = New System.Windows.Forms.Panel()
            Me.cmdHelpDeaeratorOperatingTemperature = New System.Windows.Forms.PictureBox()
            Me.ucCoolDeaeratorOperatingTemperatureUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXDeaeratorOperatingTemperature = New System.Windows.Forms.Label()
            Me.txtBaseDeaeratorOperatingTemperature = New System.Windows.Forms.TextBox()
            Me.txtProposedDeaeratorOperatingTemperature = New System.Windows.Forms.TextBox()
            Me.PanelDeaeratorOperatingPressure = New System.Windows.Forms.Panel()
            Me.cmdHelpDeaeratorOperatingPressure = New System.Windows.Forms.PictureBox()
            Me.ucCoolDeaeratorOperatingPressureUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXDeaeratorOperatingPressure = New System.Windows.Forms.Label()
            Me.PanelCondensateReturnTemperature = New System.Windows.Forms.Panel()
            Me.cmdHelpCondensateReturnTemp = New System.Windows.Forms.PictureBox()
            Me.ucCoolCondensateReturnTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXCondensateTemperature = New System.Windows.Forms.Label()
            Me.txtProposedCondensateTemperature = New System.Windows.Forms.TextBox()
            Me.txtBaseCondensateTemperature = New System.Windows.Forms.TextBox()
            Me.PanelViewHeatRecoverySequence = New System.Windows.Forms.Panel()
            Me.cmdHelpViewHeatRecoverySequence = New System.Windows.Forms.PictureBox()
            Me.cmdProposedHeatRecoverySequence = New System.Windows.Forms.Button()
            Me.cmdBaseHeatRecoverySequence = New System.Windows.Forms.Button()
            Me.PanelMakeupWaterInitialTemperature = New System.Windows.Forms.Panel()
            Me.cmdHelpMakeupWaterInitialTemp = New System.Windows.Forms.PictureBox()
            Me.ucCoolMakeupWaterInitialTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXTemperatureBoilerroomInlet = New System.Windows.Forms.Label()
            Me.txtBaseMakeUpWaterInitialTemp = New System.Windows.Forms.TextBox()
            Me.txtProposedMakeUpWaterInitialTemp = New System.Windows.Forms.TextBox()
            Me.PanelPercentageOfMakeupWater = New System.Windows.Forms.Panel()
            Me.cmdHelpPercentageOfMakeupWater = New System.Windows.Forms.PictureBox()
            Me.ucCoolPercentageMakeup = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXFlashCondenserPercent = New System.Windows.Forms.Label()
            Me.txtBaseMakeupPercent = New System.Windows.Forms.TextBox()
            Me.txtProposedMakeupPercent = New System.Windows.Forms.TextBox()
            Me.PanelFeedwaterName = New System.Windows.Forms.Panel()
            Me.cmdHelpFeedwaterName = New System.Windows.Forms.PictureBox()
            Me.cmdProposedShowFeedWater = New System.Windows.Forms.Button()
            Me.cmdBaseShowFeedWater = New System.Windows.Forms.Button()
            Me.PictureBox2 = New System.Windows.Forms.PictureBox()
            Me.cboProposedFeedWaterName = New System.Windows.Forms.ComboBox()
            Me.cboBaseFeedWaterName = New System.Windows.Forms.ComboBox()
            Me.lblXFeedwaterName = New System.Windows.Forms.Label()
            Me.cmdProposedShowCombustionAirPreheating = New System.Windows.Forms.Button()
            Me.cmdBaseShowCombustionAirPreheating = New System.Windows.Forms.Button()
            Me.UcCollapsiblePanelSteamUsers = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
            Me.Panel1 = New System.Windows.Forms.Panel()
            Me.PictureBox4 = New System.Windows.Forms.PictureBox()
            Me.ucCoolOtherConstantSteamUsageUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXOtherConstantSteamUsage = New System.Windows.Forms.Label()
            Me.txtBaseOtherConstantSteamUsage = New System.Windows.Forms.TextBox()
            Me.txtProposedOtherConstantSteamUsage = New System.Windows.Forms.TextBox()
            Me.Panel7 = New System.Windows.Forms.Panel()
            Me.PictureBox10 = New System.Windows.Forms.PictureBox()
            Me.lblXHasWaterHeater = New System.Windows.Forms.Label()
            Me.chkBaseHasWaterHeater = New System.Windows.Forms.CheckBox()
            Me.chkProposedHasWaterHeater = New System.Windows.Forms.CheckBox()
            Me.Panel2 = New System.Windows.Forms.Panel()
            Me.PictureBox5 = New System.Windows.Forms.PictureBox()
            Me.ucCoolWaterHeaterTargetTemperatureUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXWaterHeaterTargetTemperature = New System.Windows.Forms.Label()
            Me.txtBaseWaterHeaterTargetTemperature = New System.Windows.Forms.TextBox()
            Me.txtProposedWaterHeaterTargetTemperature = New System.Windows.Forms.TextBox()
            Me.Panel3 = New System.Windows.Forms.Panel()
            Me.PictureBox6 = New System.Windows.Forms.PictureBox()
            Me.ucCoolSoothBlowingUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXSoothBlowing = New System.Windows.Forms.Label()
            Me.txtBaseSoothBlowing = New System.Windows.Forms.TextBox()
            Me.txtProposedSoothBlowing = New System.Windows.Forms.TextBox()
            Me.Panel5 = New System.Windows.Forms.Panel()
            Me.PictureBox8 = New System.Windows.Forms.PictureBox()
            Me.ucCoolOtherRelativeSteamUsageUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXOtherRelativeSteamUsers = New System.Windows.Forms.Label()
            Me.txtBaseOtherRelativeSteamUsage = New System.Windows.Forms.TextBox()
            Me.txtProposedOtherRelativeSteamUsage = New System.Windows.Forms.TextBox()
            Me.Panel9 = New System.Windows.Forms.Panel()
            Me.PictureBox12 = New System.Windows.Forms.PictureBox()
            Me.ucCoolPulverizationUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXPulverization = New System.Windows.Forms.Label()
            Me.txtBasePulverization = New System.Windows.Forms.TextBox()
            Me.txtProposedPulverization = New System.Windows.Forms.TextBox()
            Me.UcCollapsiblePanel6 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
            Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
            Me.LineBoilerFuelToSteamEfficiency = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
            Me.LineSteamProduction = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
            Me.LineFuelConsumption = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
            Me.LineCombustionAirFlowRate = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
            Me.LineEnergyFlueGas = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
            Me.LineEnergyBlowdown = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
            Me.LineSteamCost = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
            Me.LineCO2Emissions = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
            Me.LineAnnualFuelCost = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
            Me.LineSteamUsers = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
            Me.lblXExcessair = New System.Windows.Forms.Label()
            Me.lblXAirPreheatingSequence = New System.Windows.Forms.Label()
            Me.lblXFeedwaterPreheatingSequence = New System.Windows.Forms.Label()
            Me.cmdHelpAirPreheatingSequence = New System.Windows.Forms.PictureBox()
            Me.lblXCombustionCO = New System.Windows.Forms.Label()
            Me.PanelRadioProposed = New System.Windows.Forms.Panel()
            Me.radioProposedTemperature = New System.Windows.Forms.RadioButton()
            Me.radioProposedPressure = New System.Windows.Forms.RadioButton()
            Me.PanelRadioBase = New System.Windows.Forms.Panel()
            Me.radioBaseTemperature = New System.Windows.Forms.RadioButton()
            Me.radioBasePressure = New System.Windows.Forms.RadioButton()
            Me.txtBaseDeaeratorPressure = New System.Windows.Forms.TextBox()
            Me.txtProposedDeaeratorPressure = New System.Windows.Forms.TextBox()
            Me.SuspendLayout()
            Me.txtBaseFlueGasTemperatureBeforeFeedwater.Name = "txtBaseFlueGasTemperatureBeforeFeedwater"
            Me.lblXFluegasTemperatureBefore.Name = "lblXFluegasTemperatureBefore"
            Me.lblXSteamProduced.Name = "lblXSteamProduced"
            Me.txtBaseSteamProduced.Name = "txtBaseSteamProduced"
            Me.txtBaseFlueGasFinalTemperature.Name = "txtBaseFlueGasFinalTemperature"
            Me.lblXFluegasTemperatureAfter.Name = "lblXFluegasTemperatureAfter"
            Me.chkBaseEconomizerInstalled.Name = "chkBaseEconomizerInstalled"
            Me.txtBaseOperatingPressure.Name = "txtBaseOperatingPressure"
            Me.lblXOperatingPressure.Name = "lblXOperatingPressure"
            Me.txtBaseBoilerCapacity.Name = "txtBaseBoilerCapacity"
            Me.lblXCapacity.Name = "lblXCapacity"
            Me.cboBaseFuelType.Name = "cboBaseFuelType"
            Me.lblXFuelType.Name = "lblXFuelType"
            Me.txtProposedFlueGasFinalTemperature.Name = "txtProposedFlueGasFinalTemperature"
            Me.chkProposedLoadVariation.Name = "chkProposedLoadVariation"
            Me.txtProposedFlueGasTemperatureBeforeFeedwater.Name = "txtProposedFlueGasTemperatureBeforeFeedwater"
            Me.chkProposedEconomizerInstalled.Name = "chkProposedEconomizerInstalled"
            Me.txtProposedSteamProduced.Name = "txtProposedSteamProduced"
            Me.txtProposedOperatingPressure.Name = "txtProposedOperatingPressure"
            Me.txtProposedBoilerCapacity.Name = "txtProposedBoilerCapacity"
            Me.cboProposedFuelType.Name = "cboProposedFuelType"
            Me.lblXOperatingHours.Name = "lblXOperatingHours"
            Me.txtBaseOperatingHours.Name = "txtBaseOperatingHours"
            Me.txtProposedOperatingHours.Name = "txtProposedOperatingHours"
            Me.lblXSteamtemperature.Name = "lblXSteamtemperature"
            Me.cmdBaseShowGeneralInfo.Name = "cmdBaseShowGeneralInfo"
            Me.cmdProposedShowGeneralInfo.Name = "cmdProposedShowGeneralInfo"
            Me.UcCollapsiblePanel4.Name = "UcCollapsiblePanel4"
            Me.PanelSaturationTemperature.Name = "PanelSaturationTemperature"
            Me.PanelSteamProduction.Name = "PanelSteamProduction"
            Me.PanelOperatingTemperature.Name = "PanelOperatingTemperature"
            Me.ucCoolOperatingPressureUnit.Name = "ucCoolOperatingPressureUnit"
            Me.PanelFuelType.Name = "PanelFuelType"
            Me.PanelBoilerCapacity.Name = "PanelBoilerCapacity"
            Me.UcCoolBoilerCapacityUnit.Name = "UcCoolBoilerCapacityUnit"
            Me.ucCoolSteamProductionUnit.Name = "ucCoolSteamProductionUnit"
            Me.ucCoolSaturationTemperatureUnit.Name = "ucCoolSaturationTemperatureUnit"
            Me.PanelTemperatureBeforeFeedwaterEconomizer.Name = "PanelTemperatureBeforeFeedwaterEconomizer"
            Me.ucCoolFlueGasTemperatureBeforeFeedwaterUnit.Name = "ucCoolFlueGasTemperatureBeforeFeedwaterUnit"
            Me.PanelEcomonizerForFeedwaterPreheating.Name = "PanelEcomonizerForFeedwaterPreheating"
            Me.Label5.Name = "Label5"
            Me.PanelFlueGasFinalTemperature.Name = "PanelFlueGasFinalTemperature"
            Me.ucCoolFlueGasFinalTemperatureUnit.Name = "ucCoolFlueGasFinalTemperatureUnit"
            Me.PanelOperatingHours.Name = "PanelOperatingHours"
            Me.ucCoolOperatingHoursUnit.Name = "ucCoolOperatingHoursUnit"
            Me.UcCollapsiblePanel3.Name = "UcCollapsiblePanel3"
            Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
            Me.lblProposedSteamTemperature.Name = "lblProposedSteamTemperature"
            Me.lblBaseSteamTemperature.Name = "lblBaseSteamTemperature"
            Me.PanelStreamLoadVariation.Name = "PanelStreamLoadVariation"
            Me.lblXSteamLoadVariation.Name = "lblXSteamLoadVariation"
            Me.PanelCombustionAirInitialTemperature.Name = "PanelCombustionAirInitialTemperature"
            Me.ucCoolCombustionAirInitialTemperatureUnit.Name = "ucCoolCombustionAirInitialTemperatureUnit"
            Me.lblXAirInitialTemperature.Name = "lblXAirInitialTemperature"
            Me.txtBaseCombustionAirInitialTemperature.Name = "txtBaseCombustionAirInitialTemperature"
            Me.txtProposedCombustionAirInitialTemperature.Name = "txtProposedCombustionAirInitialTemperature"
            Me.PanelRelativeHumidityAtInitialTemperature.Name = "PanelRelativeHumidityAtInitialTemperature"
            Me.ucCoolCombustionAirHumidityUnit.Name = "ucCoolCombustionAirHumidityUnit"
            Me.lblXRelativeHumidity.Name = "lblXRelativeHumidity"
            Me.txtBaseCombustionAirHumidity.Name = "txtBaseCombustionAirHumidity"
            Me.txtProposedCombustionAirHumidity.Name = "txtProposedCombustionAirHumidity"
            Me.PanelFlueGasO2.Name = "PanelFlueGasO2"
            Me.ucCoolExcessAirUnit.Name = "ucCoolExcessAirUnit"
            Me.txtProposedExcessAir.Name = "txtProposedExcessAir"
            Me.lblProposedExcessAir.Name = "lblProposedExcessAir"
            Me.txtBaseExcessAir.Name = "txtBaseExcessAir"
            Me.lblBaseExcessAir.Name = "lblBaseExcessAir"
            Me.PanelFlueGasCO.Name = "PanelFlueGasCO"
            Me.cboCOType.Name = "cboCOType"
            Me.txtProposedCO.Name = "txtProposedCO"
            Me.PanelSuperheat.Name = "PanelSuperheat"
            Me.ucCoolSuperheatUnit.Name = "ucCoolSuperheatUnit"
            Me.lblXSuperheat.Name = "lblXSuperheat"
            Me.txtBaseSuperheat.Name = "txtBaseSuperheat"
            Me.txtProposedSuperheat.Name = "txtProposedSuperheat"
            Me.PanelBlowdownRate.Name = "PanelBlowdownRate"
            Me.ucCoolBlowdownRateUnit.Name = "ucCoolBlowdownRateUnit"
            Me.lblXBlowdown.Name = "lblXBlowdown"
            Me.txtBaseBlowdownPercent.Name = "txtBaseBlowdownPercent"
            Me.txtProposedBlowdownPercent.Name = "txtProposedBlowdownPercent"
            Me.txtBaseCO.Name = "txtBaseCO"
            Me.PanelFlueGasTemperatureBeforeAirHeater.Name = "PanelFlueGasTemperatureBeforeAirHeater"
            Me.ucCoolFlueGasTemperatureBeforeAirHeaterUnit.Name = "ucCoolFlueGasTemperatureBeforeAirHeaterUnit"
            Me.lblXFlueGasTemperatureBeforeAirHeater.Name = "lblXFlueGasTemperatureBeforeAirHeater"
            Me.txtBaseFlueGasTemperatureBeforeAirHeater.Name = "txtBaseFlueGasTemperatureBeforeAirHeater"
            Me.txtProposedFlueGasTemperatureBeforeAirHeater.Name = "txtProposedFlueGasTemperatureBeforeAirHeater"
            Me.lblXFlueGas.Name = "lblXFlueGas"
            Me.lblXCombustionAir.Name = "lblXCombustionAir"
            Me.cmdHelpSuperHeat.Name = "cmdHelpSuperHeat"
            Me.cmdHelpBlowdownRate.Name = "cmdHelpBlowdownRate"
            Me.cmdHelpSteamLoadVariationAppliedToThisBoiler.Name = "cmdHelpSteamLoadVariationAppliedToThisBoiler"
            Me.cmdHelpFuelType.Name = "cmdHelpFuelType"
            Me.cmdHelpOperatingHours.Name = "cmdHelpOperatingHours"
            Me.cmdHelpBoilerCapacity.Name = "cmdHelpBoilerCapacity"
            Me.cmdHelpSteamTemp.Name = "cmdHelpSteamTemp"
            Me.cmdHelpSteamProduction.Name = "cmdHelpSteamProduction"
            Me.cmdHelpOperatingPressure.Name = "cmdHelpOperatingPressure"
            Me.cmdHelpTempBeforeFeedwaterEconomizer.Name = "cmdHelpTempBeforeFeedwaterEconomizer"
            Me.cmdHelpCombustionAirInitialTemp.Name = "cmdHelpCombustionAirInitialTemp"
            Me.cmdHelpFlueGasTempBeforeAirHeater.Name = "cmdHelpFlueGasTempBeforeAirHeater"
            Me.cmdHelpRelativeHumidityAtInitialTemp.Name = "cmdHelpRelativeHumidityAtInitialTemp"
            Me.cmdHelpEconomizerForFeedwaterPreheating.Name = "cmdHelpEconomizerForFeedwaterPreheating"
            Me.cmdHelpBaseExcessAir.Name = "cmdHelpBaseExcessAir"
            Me.cmdHelpFlueGasFinalTemp.Name = "cmdHelpFlueGasFinalTemp"
            Me.cmdHelpBaseCO.Name = "cmdHelpBaseCO"
            Me.UcEquipmentBar1.Name = "UcEquipmentBar1"
            Me.PanelProcessSteamReduction.Name = "PanelProcessSteamReduction"
            Me.PictureBox3.Name = "PictureBox3"
            Me.ucCoolProcessSteamReduction.Name = "ucCoolProcessSteamReduction"
            Me.lblXProcessSteamReduction.Name = "lblXProcessSteamReduction"
            Me.txtProposedProcessSteamReduction.Name = "txtProposedProcessSteamReduction"
            Me.UcCollapsiblePanel5.Name = "UcCollapsiblePanel5"
            Me.PanelDeaeratorName.Name = "PanelDeaeratorName"
            Me.cmdHelpDeaeratorName.Name = "cmdHelpDeaeratorName"
            Me.cmdBaseShowDeaerator.Name = "cmdBaseShowDeaerator"
            Me.cmdProposedShowDeaerator.Name = "cmdProposedShowDeaerator"
            Me.PictureBox1.Name = "PictureBox1"
            Me.cboProposedDeaeratorName.Name = "cboProposedDeaeratorName"
            Me.cboBaseDeaeratorName.Name = "cboBaseDeaeratorName"
            Me.lblXDeaeratorName.Name = "lblXDeaeratorName"
            Me.PanelDeaeratorOperatingTemperature.Name = "PanelDeaeratorOperatingTemperature"
            Me.cmdHelpDeaeratorOperatingTemperature.Name = "cmdHelpDeaeratorOperatingTemperature"
            Me.ucCoolDeaeratorOperatingTemperatureUnit.Name = "ucCoolDeaeratorOperatingTemperatureUnit"
            Me.lblXDeaeratorOperatingTemperature.Name = "lblXDeaeratorOperatingTemperature"
            Me.txtBaseDeaeratorOperatingTemperature.Name = "txtBaseDeaeratorOperatingTemperature"
            Me.txtProposedDeaeratorOperatingTemperature.Name = "txtProposedDeaeratorOperatingTemperature"
            Me.PanelDeaeratorOperatingPressure.Name = "PanelDeaeratorOperatingPressure"
            Me.cmdHelpDeaeratorOperatingPressure.Name = "cmdHelpDeaeratorOperatingPressure"
            Me.ucCoolDeaeratorOperatingPressureUnit.Name = "ucCoolDeaeratorOperatingPressureUnit"
            Me.lblXDeaeratorOperatingPressure.Name = "lblXDeaeratorOperatingPressure"
            Me.PanelCondensateReturnTemperature.Name = "PanelCondensateReturnTemperature"
            Me.cmdHelpCondensateReturnTemp.Name = "cmdHelpCondensateReturnTemp"
            Me.ucCoolCondensateReturnTemperature.Name = "ucCoolCondensateReturnTemperature"
            Me.lblXCondensateTemperature.Name = "lblXCondensateTemperature"
            Me.txtProposedCondensateTemperature.Name = "txtProposedCondensateTemperature"
            Me.txtBaseCondensateTemperature.Name = "txtBaseCondensateTemperature"
            Me.PanelViewHeatRecoverySequence.Name = "PanelViewHeatRecoverySequence"
            Me.cmdHelpViewHeatRecoverySequence.Name = "cmdHelpViewHeatRecoverySequence"
            Me.cmdProposedHeatRecoverySequence.Name = "cmdProposedHeatRecoverySequence"
            Me.cmdBaseHeatRecoverySequence.Name = "cmdBaseHeatRecoverySequence"
            Me.PanelMakeupWaterInitialTemperature.Name = "PanelMakeupWaterInitialTemperature"
            Me.cmdHelpMakeupWaterInitialTemp.Name = "cmdHelpMakeupWaterInitialTemp"
            Me.ucCoolMakeupWaterInitialTemperature.Name = "ucCoolMakeupWaterInitialTemperature"
            Me.lblXTemperatureBoilerroomInlet.Name = "lblXTemperatureBoilerroomInlet"
            Me.txtBaseMakeUpWaterInitialTemp.Name = "txtBaseMakeUpWaterInitialTemp"
            Me.txtProposedMakeUpWaterInitialTemp.Name = "txtProposedMakeUpWaterInitialTemp"
            Me.PanelPercentageOfMakeupWater.Name = "PanelPercentageOfMakeupWater"
            Me.cmdHelpPercentageOfMakeupWater.Name = "cmdHelpPercentageOfMakeupWater"
            Me.ucCoolPercentageMakeup.Name = "ucCoolPercentageMakeup"
            Me.lblXFlashCondenserPercent.Name = "lblXFlashCondenserPercent"
            Me.txtBaseMakeupPercent.Name = "txtBaseMakeupPercent"
            Me.txtProposedMakeupPercent.Name = "txtProposedMakeupPercent"
            Me.PanelFeedwaterName.Name = "PanelFeedwaterName"
            Me.cmdHelpFeedwaterName.Name = "cmdHelpFeedwaterName"
            Me.cmdProposedShowFeedWater.Name = "cmdProposedShowFeedWater"
            Me.cmdBaseShowFeedWater.Name = "cmdBaseShowFeedWater"
            Me.PictureBox2.Name = "PictureBox2"
            Me.cboProposedFeedWaterName.Name = "cboProposedFeedWaterName"
            Me.cboBaseFeedWaterName.Name = "cboBaseFeedWaterName"
            Me.lblXFeedwaterName.Name = "lblXFeedwaterName"
            Me.cmdProposedShowCombustionAirPreheating.Name = "cmdProposedShowCombustionAirPreheating"
            Me.cmdBaseShowCombustionAirPreheating.Name = "cmdBaseShowCombustionAirPreheating"
            Me.UcCollapsiblePanelSteamUsers.Name = "UcCollapsiblePanelSteamUsers"
            Me.Panel1.Name = "Panel1"
            Me.PictureBox4.Name = "PictureBox4"
            Me.ucCoolOtherConstantSteamUsageUnit.Name = "ucCoolOtherConstantSteamUsageUnit"
            Me.lblXOtherConstantSteamUsage.Name = "lblXOtherConstantSteamUsage"
            Me.txtBaseOtherConstantSteamUsage.Name = "txtBaseOtherConstantSteamUsage"
            Me.txtProposedOtherConstantSteamUsage.Name = "txtProposedOtherConstantSteamUsage"
            Me.Panel7.Name = "Panel7"
            Me.PictureBox10.Name = "PictureBox10"
            Me.lblXHasWaterHeater.Name = "lblXHasWaterHeater"
            Me.chkBaseHasWaterHeater.Name = "chkBaseHasWaterHeater"
            Me.chkProposedHasWaterHeater.Name = "chkProposedHasWaterHeater"
            Me.Panel2.Name = "Panel2"
            Me.PictureBox5.Name = "PictureBox5"
            Me.ucCoolWaterHeaterTargetTemperatureUnit.Name = "ucCoolWaterHeaterTargetTemperatureUnit"
            Me.lblXWaterHeaterTargetTemperature.Name = "lblXWaterHeaterTargetTemperature"
            Me.txtBaseWaterHeaterTargetTemperature.Name = "txtBaseWaterHeaterTargetTemperature"
            Me.txtProposedWaterHeaterTargetTemperature.Name = "txtProposedWaterHeaterTargetTemperature"
            Me.Panel3.Name = "Panel3"
            Me.PictureBox6.Name = "PictureBox6"
            Me.ucCoolSoothBlowingUnit.Name = "ucCoolSoothBlowingUnit"
            Me.lblXSoothBlowing.Name = "lblXSoothBlowing"
            Me.txtBaseSoothBlowing.Name = "txtBaseSoothBlowing"
            Me.txtProposedSoothBlowing.Name = "txtProposedSoothBlowing"
            Me.Panel5.Name = "Panel5"
            Me.PictureBox8.Name = "PictureBox8"
            Me.ucCoolOtherRelativeSteamUsageUnit.Name = "ucCoolOtherRelativeSteamUsageUnit"
            Me.lblXOtherRelativeSteamUsers.Name = "lblXOtherRelativeSteamUsers"
            Me.txtBaseOtherRelativeSteamUsage.Name = "txtBaseOtherRelativeSteamUsage"
            Me.txtProposedOtherRelativeSteamUsage.Name = "txtProposedOtherRelativeSteamUsage"
            Me.Panel9.Name = "Panel9"
            Me.PictureBox12.Name = "PictureBox12"
            Me.ucCoolPulverizationUnit.Name = "ucCoolPulverizationUnit"
            Me.lblXPulverization.Name = "lblXPulverization"
            Me.txtBasePulverization.Name = "txtBasePulverization"
            Me.txtProposedPulverization.Name = "txtProposedPulverization"
            Me.UcCollapsiblePanel6.Name = "UcCollapsiblePanel6"
            Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
            Me.LineBoilerFuelToSteamEfficiency.Name = "LineBoilerFuelToSteamEfficiency"
            Me.LineSteamProduction.Name = "LineSteamProduction"
            Me.LineFuelConsumption.Name = "LineFuelConsumption"
            Me.LineCombustionAirFlowRate.Name = "LineCombustionAirFlowRate"
            Me.LineEnergyFlueGas.Name = "LineEnergyFlueGas"
            Me.LineEnergyBlowdown.Name = "LineEnergyBlowdown"
            Me.LineSteamCost.Name = "LineSteamCost"
            Me.LineCO2Emissions.Name = "LineCO2Emissions"
            Me.LineAnnualFuelCost.Name = "LineAnnualFuelCost"
            Me.LineSteamUsers.Name = "LineSteamUsers"
            Me.lblXExcessair.Name = "lblXExcessair"
            Me.lblXAirPreheatingSequence.Name = "lblXAirPreheatingSequence"
            Me.lblXFeedwaterPreheatingSequence.Name = "lblXFeedwaterPreheatingSequence"
            Me.cmdHelpAirPreheatingSequence.Name = "cmdHelpAirPreheatingSequence"
            Me.lblXCombustionCO.Name = "lblXCombustionCO"
            Me.PanelRadioProposed.Name = "PanelRadioProposed"
            Me.radioProposedTemperature.Name = "radioProposedTemperature"
            Me.radioProposedPressure.Name = "radioProposedPressure"
            Me.PanelRadioBase.Name = "PanelRadioBase"
            Me.radioBaseTemperature.Name = "radioBaseTemperature"
            Me.radioBasePressure.Name = "radioBasePressure"
            Me.txtBaseDeaeratorPressure.Name = "txtBaseDeaeratorPressure"
            Me.txtProposedDeaeratorPressure.Name = "txtProposedDeaeratorPressure"
            '
            'UcEquipmentBar1
            '
            Me.UcEquipmentBar1.Dock = System.Windows.Forms.DockStyle.Top
            '
            'FlowLayoutPanel1: the rows of the form, one below the other
            '
            Me.FlowLayoutPanel1.AutoScroll = True
            Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
            Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
            Me.FlowLayoutPanel1.WrapContents = False
            Me.FlowLayoutPanel2.AutoSize = True
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.txtBaseFlueGasTemperatureBeforeFeedwater, Me.txtProposedFlueGasTemperatureBeforeFeedwater, Me.ucCoolFlueGasTemperatureBeforeFeedwaterUnit))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.lblXFluegasTemperatureBefore))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.lblXSteamProduced, Me.txtBaseSteamProduced, Me.txtProposedSteamProduced))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(Me.PanelFlueGasFinalTemperature, Me.txtBaseFlueGasFinalTemperature, Me.txtProposedFlueGasFinalTemperature, Me.ucCoolFlueGasFinalTemperatureUnit))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.lblXFluegasTemperatureAfter))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.chkBaseEconomizerInstalled, Me.chkProposedEconomizerInstalled))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.txtBaseOperatingPressure, Me.lblXOperatingPressure, Me.txtProposedOperatingPressure, Me.ucCoolOperatingPressureUnit, Me.cmdHelpOperatingPressure))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(Me.PanelBoilerCapacity, Me.txtBaseBoilerCapacity, Me.txtProposedBoilerCapacity, Me.UcCoolBoilerCapacityUnit, Me.cmdHelpBoilerCapacity))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.lblXCapacity))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(Me.PanelFuelType, Me.cboBaseFuelType, Me.lblXFuelType, Me.cboProposedFuelType, Me.cmdHelpFuelType))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.chkProposedLoadVariation))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(Me.PanelOperatingHours, Me.lblXOperatingHours, Me.txtBaseOperatingHours, Me.txtProposedOperatingHours, Me.ucCoolOperatingHoursUnit, Me.cmdHelpOperatingHours))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.lblXSteamtemperature, Me.lblProposedSteamTemperature, Me.lblBaseSteamTemperature))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.cmdBaseShowGeneralInfo, Me.cmdProposedShowGeneralInfo))
            Me.FlowLayoutPanel1.Controls.Add(Me.UcCollapsiblePanel4)
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(Me.PanelSaturationTemperature, Me.ucCoolSaturationTemperatureUnit))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(Me.PanelSteamProduction, Me.ucCoolSteamProductionUnit, Me.cmdHelpSteamProduction))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(Me.PanelOperatingTemperature))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(Me.PanelTemperatureBeforeFeedwaterEconomizer))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(Me.PanelEcomonizerForFeedwaterPreheating))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.Label5))
            Me.FlowLayoutPanel1.Controls.Add(Me.UcCollapsiblePanel3)
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(Me.PanelStreamLoadVariation))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.lblXSteamLoadVariation))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(Me.PanelCombustionAirInitialTemperature, Me.ucCoolCombustionAirInitialTemperatureUnit, Me.txtBaseCombustionAirInitialTemperature, Me.txtProposedCombustionAirInitialTemperature))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.lblXAirInitialTemperature))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(Me.PanelRelativeHumidityAtInitialTemperature))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.ucCoolCombustionAirHumidityUnit, Me.txtBaseCombustionAirHumidity, Me.txtProposedCombustionAirHumidity))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.lblXRelativeHumidity))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(Me.PanelFlueGasO2))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.ucCoolExcessAirUnit, Me.txtProposedExcessAir, Me.lblProposedExcessAir, Me.txtBaseExcessAir, Me.lblBaseExcessAir, Me.cmdHelpBaseExcessAir, Me.lblXExcessair))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(Me.PanelFlueGasCO))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.cboCOType))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.txtProposedCO, Me.txtBaseCO, Me.cmdHelpBaseCO))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(Me.PanelSuperheat, Me.ucCoolSuperheatUnit, Me.lblXSuperheat, Me.txtBaseSuperheat, Me.txtProposedSuperheat, Me.cmdHelpSuperHeat))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(Me.PanelBlowdownRate, Me.ucCoolBlowdownRateUnit, Me.cmdHelpBlowdownRate))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.lblXBlowdown))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.txtBaseBlowdownPercent, Me.txtProposedBlowdownPercent))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(Me.PanelFlueGasTemperatureBeforeAirHeater, Me.ucCoolFlueGasTemperatureBeforeAirHeaterUnit, Me.lblXFlueGasTemperatureBeforeAirHeater, Me.txtBaseFlueGasTemperatureBeforeAirHeater, Me.txtProposedFlueGasTemperatureBeforeAirHeater))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.lblXFlueGas))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.lblXCombustionAir))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.cmdHelpSteamLoadVariationAppliedToThisBoiler))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.cmdHelpSteamTemp))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.cmdHelpTempBeforeFeedwaterEconomizer))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.cmdHelpCombustionAirInitialTemp))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.cmdHelpFlueGasTempBeforeAirHeater))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.cmdHelpRelativeHumidityAtInitialTemp))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.cmdHelpEconomizerForFeedwaterPreheating))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.cmdHelpFlueGasFinalTemp))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(Me.PanelProcessSteamReduction, Me.ucCoolProcessSteamReduction, Me.lblXProcessSteamReduction, Me.txtProposedProcessSteamReduction))
            Me.FlowLayoutPanel1.Controls.Add(Me.UcCollapsiblePanel5)
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(Me.PanelDeaeratorName, Me.cmdHelpDeaeratorName, Me.cboProposedDeaeratorName, Me.cboBaseDeaeratorName, Me.lblXDeaeratorName))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.cmdBaseShowDeaerator, Me.cmdProposedShowDeaerator))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(Me.PanelDeaeratorOperatingTemperature, Me.cmdHelpDeaeratorOperatingTemperature, Me.ucCoolDeaeratorOperatingTemperatureUnit, Me.lblXDeaeratorOperatingTemperature, Me.txtBaseDeaeratorOperatingTemperature, Me.txtProposedDeaeratorOperatingTemperature))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(Me.PanelDeaeratorOperatingPressure, Me.cmdHelpDeaeratorOperatingPressure, Me.ucCoolDeaeratorOperatingPressureUnit, Me.lblXDeaeratorOperatingPressure))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(Me.PanelCondensateReturnTemperature, Me.ucCoolCondensateReturnTemperature))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.cmdHelpCondensateReturnTemp))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.lblXCondensateTemperature, Me.txtProposedCondensateTemperature, Me.txtBaseCondensateTemperature))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(Me.PanelViewHeatRecoverySequence, Me.cmdHelpViewHeatRecoverySequence))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.cmdProposedHeatRecoverySequence, Me.cmdBaseHeatRecoverySequence))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(Me.PanelMakeupWaterInitialTemperature, Me.ucCoolMakeupWaterInitialTemperature))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.cmdHelpMakeupWaterInitialTemp, Me.txtBaseMakeUpWaterInitialTemp, Me.txtProposedMakeUpWaterInitialTemp))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.lblXTemperatureBoilerroomInlet))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(Me.PanelPercentageOfMakeupWater, Me.cmdHelpPercentageOfMakeupWater))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.ucCoolPercentageMakeup))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.lblXFlashCondenserPercent))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.txtBaseMakeupPercent, Me.txtProposedMakeupPercent))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(Me.PanelFeedwaterName, Me.cmdHelpFeedwaterName, Me.cboProposedFeedWaterName, Me.cboBaseFeedWaterName, Me.lblXFeedwaterName))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.cmdProposedShowFeedWater, Me.cmdBaseShowFeedWater))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.cmdProposedShowCombustionAirPreheating, Me.cmdBaseShowCombustionAirPreheating))
            Me.FlowLayoutPanel1.Controls.Add(Me.UcCollapsiblePanelSteamUsers)
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.ucCoolOtherConstantSteamUsageUnit, Me.lblXOtherConstantSteamUsage, Me.txtBaseOtherConstantSteamUsage, Me.txtProposedOtherConstantSteamUsage))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.lblXHasWaterHeater, Me.chkBaseHasWaterHeater, Me.chkProposedHasWaterHeater))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.ucCoolWaterHeaterTargetTemperatureUnit, Me.lblXWaterHeaterTargetTemperature, Me.txtBaseWaterHeaterTargetTemperature, Me.txtProposedWaterHeaterTargetTemperature))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.ucCoolSoothBlowingUnit, Me.lblXSoothBlowing, Me.txtBaseSoothBlowing, Me.txtProposedSoothBlowing))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.ucCoolOtherRelativeSteamUsageUnit, Me.txtBaseOtherRelativeSteamUsage, Me.txtProposedOtherRelativeSteamUsage))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.lblXOtherRelativeSteamUsers))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.ucCoolPulverizationUnit, Me.lblXPulverization, Me.txtBasePulverization, Me.txtProposedPulverization))
            Me.FlowLayoutPanel1.Controls.Add(Me.UcCollapsiblePanel6)
            Me.FlowLayoutPanel1.Controls.Add(Me.LineBoilerFuelToSteamEfficiency)
            Me.FlowLayoutPanel1.Controls.Add(Me.LineSteamProduction)
            Me.FlowLayoutPanel1.Controls.Add(Me.LineFuelConsumption)
            Me.FlowLayoutPanel1.Controls.Add(Me.LineCombustionAirFlowRate)
            Me.FlowLayoutPanel1.Controls.Add(Me.LineEnergyFlueGas)
            Me.FlowLayoutPanel1.Controls.Add(Me.LineEnergyBlowdown)
            Me.FlowLayoutPanel1.Controls.Add(Me.LineSteamCost)
            Me.FlowLayoutPanel1.Controls.Add(Me.LineCO2Emissions)
            Me.FlowLayoutPanel1.Controls.Add(Me.LineAnnualFuelCost)
            Me.FlowLayoutPanel1.Controls.Add(Me.LineSteamUsers)
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.lblXAirPreheatingSequence, Me.cmdHelpAirPreheatingSequence))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.lblXFeedwaterPreheatingSequence))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.lblXCombustionCO))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(Me.PanelRadioProposed))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.radioProposedTemperature, Me.radioBaseTemperature))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.radioProposedPressure, Me.radioBasePressure))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(Me.PanelRadioBase))
            Me.FlowLayoutPanel1.Controls.Add(LayoutRow(New System.Windows.Forms.Panel(), Me.txtBaseDeaeratorPressure, Me.txtProposedDeaeratorPressure))
            Me.FlowLayoutPanel2.Controls.AddRange(New System.Windows.Forms.Control() {Me.PictureBox3, Me.PictureBox1, Me.PictureBox2, Me.PictureBox4, Me.PictureBox10, Me.PictureBox5, Me.PictureBox6, Me.PictureBox8, Me.PictureBox12})
            Me.FlowLayoutPanel1.Controls.Add(Me.FlowLayoutPanel2)
            '
            'frmBoiler
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.ClientSize = New System.Drawing.Size(760, 640)
            Me.Controls.Add(Me.FlowLayoutPanel1)
            Me.Controls.Add(Me.UcEquipmentBar1)
            Me.Name = "frmBoiler"
            Me.ResumeLayout(False)

        End Sub

        ''' <summary>
        ''' Places the controls of one row of the form in its columns (help, label, base, proposed,
        ''' unit), each control's column read from its name.
        ''' </summary>
        Private Function LayoutRow(ByVal Row As System.Windows.Forms.Panel, ByVal ParamArray Cells() As System.Windows.Forms.Control) As System.Windows.Forms.Panel
            Row.Size = New System.Drawing.Size(560, 24)
            Row.Margin = New System.Windows.Forms.Padding(0)
            For Each Cell As System.Windows.Forms.Control In Cells
                Dim Column As Integer = 2
                Select Case True
                    Case Cell.Name.StartsWith("cmdHelp")
                        Column = 0
                    Case Cell.Name.StartsWith("lblX"), Cell.Name.StartsWith("Label")
                        Column = 1
                    Case Cell.Name.Contains("Proposed")
                        Column = 3
                    Case Cell.Name.StartsWith("ucCool"), Cell.Name.StartsWith("UcCool")
                        Column = 4
                End Select
                Cell.Location = New System.Drawing.Point({0, 22, 256, 360, 464}(Column), 2)
                Cell.Size = New System.Drawing.Size({20, 230, 100, 100, 90}(Column), 20)
                Row.Controls.Add(Cell)
            Next
            Return Row
        End Function

    End Class
End Namespace
