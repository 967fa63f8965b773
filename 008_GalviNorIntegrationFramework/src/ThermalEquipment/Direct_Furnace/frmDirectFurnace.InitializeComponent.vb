Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Windows
Imports GalviNor.Integration.Framework.BaseFramework.Model.Inventory
Imports GalviNor.Integration.Framework.BaseFramework.View.Navigation
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace
Imports GalviNor.Util.Form
Imports MigraDocCore.DocumentObjectModel
Imports MigraDocCore.DocumentObjectModel.Styles

Namespace ThermalEquipment.Direct_Furnace
    Partial Public Class frmDirectFurnace
        Inherits System.Windows.Forms.Form
        Implements IBoilerForm(Of DirectFurnace), BaseFramework.View.IForm, BaseFramework.View.IMultiLangualForm, BaseFramework.View.IHelpForm


#Region "Windows Form Designer generated code"

        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDirectFurnace))
            Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
            Me.TabControl1 = New System.Windows.Forms.TabControl()
            Me.GeneralDescription = New System.Windows.Forms.TabPage()
            Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
            Me.UcCollapsiblePanelFossilFuel1 = New BaseFramework.CustomControl.ucCollapsiblePanel()
            Me.FlowLayoutPanelFossilFuel = New System.Windows.Forms.FlowLayoutPanel()
            Me.UcFossilFuel1 = New ucBurnerInfo()
            Me.UcFossilFuel2 = New ucBurnerInfo()
            Me.UcFossilFuel3 = New ucBurnerInfo()
            Me.UcCollapsiblePanelOther = New BaseFramework.CustomControl.ucCollapsiblePanel()
            Me.Panel63 = New System.Windows.Forms.Panel()
            Me.cmdHelpSteamProductionEfficiency = New System.Windows.Forms.PictureBox()
            Me.UcCoolSteamProductionEfficiency = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXSteamProductionEfficiency = New System.Windows.Forms.Label()
            Me.txtBaseSteamProductionEfficiency = New System.Windows.Forms.TextBox()
            Me.txtProposedSteamProductionEfficiency = New System.Windows.Forms.TextBox()
            Me.Panel62 = New System.Windows.Forms.Panel()
            Me.cmdHelpSteamSuperheat = New System.Windows.Forms.PictureBox()
            Me.UcCoolSteamSuperheat = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXSteamSuperheat = New System.Windows.Forms.Label()
            Me.txtBaseSteamSuperheat = New System.Windows.Forms.TextBox()
            Me.txtProposedSteamSuperheat = New System.Windows.Forms.TextBox()
            Me.Panel59 = New System.Windows.Forms.Panel()
            Me.lblXSteamPower = New System.Windows.Forms.Label()
            Me.Panel60 = New System.Windows.Forms.Panel()
            Me.cmdHelpSteamFlowRate = New System.Windows.Forms.PictureBox()
            Me.UcCoolSteamFlowrate = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXSteamFlowrate = New System.Windows.Forms.Label()
            Me.txtBaseSteamFlowrate = New System.Windows.Forms.TextBox()
            Me.txtProposedSteamFlowrate = New System.Windows.Forms.TextBox()
            Me.Panel61 = New System.Windows.Forms.Panel()
            Me.cmdHelpSteamPressure = New System.Windows.Forms.PictureBox()
            Me.UcCoolSteamPressure = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXSteamPressure = New System.Windows.Forms.Label()
            Me.txtBaseSteamPressure = New System.Windows.Forms.TextBox()
            Me.txtProposedSteamPressure = New System.Windows.Forms.TextBox()
            Me.Panel58 = New System.Windows.Forms.Panel()
            Me.cmdHelpEnergyConsumed = New System.Windows.Forms.PictureBox()
            Me.UcCoolOtherEnergyUnit = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXOtherEnergyConsumed = New System.Windows.Forms.Label()
            Me.txtBaseOtherEnergy = New System.Windows.Forms.TextBox()
            Me.txtProposedOtherEnergy = New System.Windows.Forms.TextBox()
            Me.Panel57 = New System.Windows.Forms.Panel()
            Me.lblXOtherEnergy = New System.Windows.Forms.Label()
            Me.Panel40 = New System.Windows.Forms.Panel()
            Me.lblXElectricPower = New System.Windows.Forms.Label()
            Me.Panel42 = New System.Windows.Forms.Panel()
            Me.cmdHelpElectricRatedPower = New System.Windows.Forms.PictureBox()
            Me.ucCoolElectricRatedPowerUnit = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXElectricRatedPower = New System.Windows.Forms.Label()
            Me.txtBaseElectricRatedPower = New System.Windows.Forms.TextBox()
            Me.txtProposedElectricRatedPower = New System.Windows.Forms.TextBox()
            Me.Panel44 = New System.Windows.Forms.Panel()
            Me.cmdHelpElectricRatedPowerPercentage = New System.Windows.Forms.PictureBox()
            Me.ucCoolElectricRatedPowerPercentage = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXElectricRatedPowerPercentage = New System.Windows.Forms.Label()
            Me.txtBaseElectricRatedPowerPercentage = New System.Windows.Forms.TextBox()
            Me.txtProposedElectricRatedPowerPercentage = New System.Windows.Forms.TextBox()
            Me.UcCollapsiblePanelInjection = New BaseFramework.CustomControl.ucCollapsiblePanel()
            Me.Panel43 = New System.Windows.Forms.Panel()
            Me.chkProposedIsO2Injected = New System.Windows.Forms.CheckBox()
            Me.chkBaseIsO2Injected = New System.Windows.Forms.CheckBox()
            Me.cmdHelpHasO2Injected = New System.Windows.Forms.PictureBox()
            Me.lblXIsO2Injected = New System.Windows.Forms.Label()
            Me.Panel45 = New System.Windows.Forms.Panel()
            Me.chkProposedIsAirInjected = New System.Windows.Forms.CheckBox()
            Me.chkBaseIsAirInjected = New System.Windows.Forms.CheckBox()
            Me.cmdHelpHasAirInjected = New System.Windows.Forms.PictureBox()
            Me.lblXIsAirInjected = New System.Windows.Forms.Label()
            Me.Panel48 = New System.Windows.Forms.Panel()
            Me.cmdProposedOtherAirPreheating = New System.Windows.Forms.Button()
            Me.cmdBaseOtherAirPreheating = New System.Windows.Forms.Button()
            Me.cmdHelpAirInjectionPreheating = New System.Windows.Forms.PictureBox()
            Me.lblXAirInjectionPreheating = New System.Windows.Forms.Label()
            Me.Panel54 = New System.Windows.Forms.Panel()
            Me.cmdHelpO2InjectionFlowRate = New System.Windows.Forms.PictureBox()
            Me.UcCoolO2InjectionFlowrate = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXO2InjectionFlowrate = New System.Windows.Forms.Label()
            Me.txtBaseO2InjectionFlowrate = New System.Windows.Forms.TextBox()
            Me.txtProposedO2injectionFlowrate = New System.Windows.Forms.TextBox()
            Me.Panel55 = New System.Windows.Forms.Panel()
            Me.cmdHelpO2InjectionPurity = New System.Windows.Forms.PictureBox()
            Me.UcCoolO2InjectionPurity = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXO2InjectionPurity = New System.Windows.Forms.Label()
            Me.txtBaseO2InjectionPurity = New System.Windows.Forms.TextBox()
            Me.txtProposedO2injectionPurity = New System.Windows.Forms.TextBox()
            Me.Panel56 = New System.Windows.Forms.Panel()
            Me.cmdHelpO2InjectionTemperature = New System.Windows.Forms.PictureBox()
            Me.UcCoolO2InjectionTemperature = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXO2InjectionTemperature = New System.Windows.Forms.Label()
            Me.txtBaseO2InjectionTemperature = New System.Windows.Forms.TextBox()
            Me.txtProposedO2injectionTemperature = New System.Windows.Forms.TextBox()
            Me.Panel51 = New System.Windows.Forms.Panel()
            Me.cmdHelpAirInjectionFlowRate = New System.Windows.Forms.PictureBox()
            Me.UcCoolAirInjectionFlowrate = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXAirInjectionFlowrate = New System.Windows.Forms.Label()
            Me.txtBaseAirInjectionFlowrate = New System.Windows.Forms.TextBox()
            Me.txtProposedAirInjectionFlowrate = New System.Windows.Forms.TextBox()
            Me.Panel50 = New System.Windows.Forms.Panel()
            Me.lblXAirInjectionHumidity = New System.Windows.Forms.Label()
            Me.cmdHelpAirInjectionAbsoluteHumidity = New System.Windows.Forms.PictureBox()
            Me.UcCoolAirInjectionAbsoluteHumidity = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.txtBaseAirInjectionAbsoluteHumidity = New System.Windows.Forms.TextBox()
            Me.txtProposedAirInjectionAbsoluteHumidity = New System.Windows.Forms.TextBox()
            Me.Panel47 = New System.Windows.Forms.Panel()
            Me.cmdHelpAirInjectionTemperature = New System.Windows.Forms.PictureBox()
            Me.UcCoolAirInjectionTemperature = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXAirInjectionTemperature = New System.Windows.Forms.Label()
            Me.txtBaseAirInjectionTemperature = New System.Windows.Forms.TextBox()
            Me.txtProposedAirInjectionTemperature = New System.Windows.Forms.TextBox()
            Me.GeneralDescriptionFlowPanel = New System.Windows.Forms.FlowLayoutPanel()
            Me.UcCollapsiblePanelGeneralDescription = New BaseFramework.CustomControl.ucCollapsiblePanel()
            Me.Panel9 = New System.Windows.Forms.Panel()
            Me.chkProposedSameMainEnergySource = New System.Windows.Forms.CheckBox()
            Me.PictureBox1 = New System.Windows.Forms.PictureBox()
            Me.lblXProposedCaseUsingBaseModel = New System.Windows.Forms.Label()
            Me.Panel15 = New System.Windows.Forms.Panel()
            Me.txtProposedNbFossilFuel = New System.Windows.Forms.NumericUpDown()
            Me.txtBaseNbFossilFuel = New System.Windows.Forms.NumericUpDown()
            Me.cmdHelpNumberFossilFuel = New System.Windows.Forms.PictureBox()
            Me.lblXNbFossilFuels = New System.Windows.Forms.Label()
            Me.Panel1 = New System.Windows.Forms.Panel()
            Me.cmdHelpFurnaceTemperature = New System.Windows.Forms.PictureBox()
            Me.UcCoolFurnaceTemperature = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXFurnaceTemperature = New System.Windows.Forms.Label()
            Me.txtBaseFurnaceTemperature = New System.Windows.Forms.TextBox()
            Me.txtProposedFurnaceTemperature = New System.Windows.Forms.TextBox()
            Me.Panel3 = New System.Windows.Forms.Panel()
            Me.cmdHelpDescription = New System.Windows.Forms.PictureBox()
            Me.lblXDescription = New System.Windows.Forms.Label()
            Me.txtBaseDescription = New System.Windows.Forms.TextBox()
            Me.txtProposedDescription = New System.Windows.Forms.TextBox()
            Me.Panel2 = New System.Windows.Forms.Panel()
            Me.cmdHelpOperatingHours = New System.Windows.Forms.PictureBox()
            Me.UcCoolOperatingHours = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXOperatingHours = New System.Windows.Forms.Label()
            Me.txtBaseOperatingHours = New System.Windows.Forms.TextBox()
            Me.txtProposedOperatingHours = New System.Windows.Forms.TextBox()
            Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
            Me.Material = New System.Windows.Forms.TabPage()
            Me.UcCollapsibleMaterial = New BaseFramework.CustomControl.ucCollapsiblePanel()
            Me.Panel66 = New System.Windows.Forms.Panel()
            Me.cmdHelpFurnaceLoadTemperatureOut = New System.Windows.Forms.PictureBox()
            Me.UcCoolTemperatureOut = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXTemperatureOut = New System.Windows.Forms.Label()
            Me.txtBaseTemperatureOut = New System.Windows.Forms.TextBox()
            Me.txtProposedTemperatureOut = New System.Windows.Forms.TextBox()
            Me.Panel77 = New System.Windows.Forms.Panel()
            Me.cmdHelpFurnaceLoadCPIn = New System.Windows.Forms.PictureBox()
            Me.UcCoolCpIn = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXCpIn = New System.Windows.Forms.Label()
            Me.txtBaseCpIn = New System.Windows.Forms.TextBox()
            Me.txtProposedCpIn = New System.Windows.Forms.TextBox()
            Me.Panel65 = New System.Windows.Forms.Panel()
            Me.cmdHelpFurnaceLoadTemperatureIn = New System.Windows.Forms.PictureBox()
            Me.UcCoolTemperatureIn = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXTemperatureIn = New System.Windows.Forms.Label()
            Me.txtBaseTemperatureIn = New System.Windows.Forms.TextBox()
            Me.txtProposedTemperatureIn = New System.Windows.Forms.TextBox()
            Me.Panel75 = New System.Windows.Forms.Panel()
            Me.cmdHelpFurnaceLoadHumidityIn = New System.Windows.Forms.PictureBox()
            Me.UcCoolHumidityIn = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXHumidityIn = New System.Windows.Forms.Label()
            Me.txtBaseHumidityIn = New System.Windows.Forms.TextBox()
            Me.txtProposedHumidityIn = New System.Windows.Forms.TextBox()
            Me.Panel70 = New System.Windows.Forms.Panel()
            Me.cmdHelpFurnaceLoadFusingTemperature = New System.Windows.Forms.PictureBox()
            Me.UcCoolFusingTemperature = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXFusingTemperature = New System.Windows.Forms.Label()
            Me.txtBaseFusingTemperature = New System.Windows.Forms.TextBox()
            Me.txtProposedFusingTemperature = New System.Windows.Forms.TextBox()
            Me.Panel25 = New System.Windows.Forms.Panel()
            Me.cmdHelpViewByProducts = New System.Windows.Forms.PictureBox()
            Me.cmdProposedByProducts = New System.Windows.Forms.Button()
            Me.cmdBaseByProducts = New System.Windows.Forms.Button()
            Me.PanelViewHeatRecoverySequence = New System.Windows.Forms.Panel()
            Me.cmdHelpViewAdditionalMaterial = New System.Windows.Forms.PictureBox()
            Me.cmdProposedAdditionalMaterial = New System.Windows.Forms.Button()
            Me.cmdBaseAdditionalMaterial = New System.Windows.Forms.Button()
            Me.Panel82 = New System.Windows.Forms.Panel()
            Me.cmdHelpFurnaceLoadCOReleased = New System.Windows.Forms.PictureBox()
            Me.UcCoolCOReleased = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXCOReleased = New System.Windows.Forms.Label()
            Me.txtBaseCOReleased = New System.Windows.Forms.TextBox()
            Me.txtProposedCOReleased = New System.Windows.Forms.TextBox()
            Me.Panel80 = New System.Windows.Forms.Panel()
            Me.cmdHelpFurnaceLoadEnergyReleased = New System.Windows.Forms.PictureBox()
            Me.UcCoolMaterialEnergyReleased = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXMaterialEnergyReleased = New System.Windows.Forms.Label()
            Me.txtBaseMaterialEnergyReleased = New System.Windows.Forms.TextBox()
            Me.txtProposedMaterialEnergyReleased = New System.Windows.Forms.TextBox()
            Me.Panel83 = New System.Windows.Forms.Panel()
            Me.cmdHelpFurnaceLoadO2Released = New System.Windows.Forms.PictureBox()
            Me.UcCoolO2Released = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXO2Released = New System.Windows.Forms.Label()
            Me.txtBaseO2Released = New System.Windows.Forms.TextBox()
            Me.txtProposedO2Released = New System.Windows.Forms.TextBox()
            Me.Panel84 = New System.Windows.Forms.Panel()
            Me.cmdHelpFurnaceLoadCO2Released = New System.Windows.Forms.PictureBox()
            Me.UcCoolCO2Released = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXCO2Released = New System.Windows.Forms.Label()
            Me.txtBaseCO2Released = New System.Windows.Forms.TextBox()
            Me.txtProposedCO2Released = New System.Windows.Forms.TextBox()
            Me.Panel81 = New System.Windows.Forms.Panel()
            Me.cmdHelpFurnaceLoadMaterialReacting = New System.Windows.Forms.PictureBox()
            Me.UcCoolMaterialReactingPercentage = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXMaterialReactingPercentage = New System.Windows.Forms.Label()
            Me.txtBaseMaterialReactingPercentage = New System.Windows.Forms.TextBox()
            Me.txtProposedMaterialReactingPercentage = New System.Windows.Forms.TextBox()
            Me.Panel78 = New System.Windows.Forms.Panel()
            Me.cmdHelpFurnaceLoadCPOut = New System.Windows.Forms.PictureBox()
            Me.UcCoolCpOut = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXCpOut = New System.Windows.Forms.Label()
            Me.txtBaseCpOut = New System.Windows.Forms.TextBox()
            Me.txtProposedCpOut = New System.Windows.Forms.TextBox()
            Me.Panel76 = New System.Windows.Forms.Panel()
            Me.cmdHelpFurnaceLoadHumidityOut = New System.Windows.Forms.PictureBox()
            Me.UcCoolHumidityOut = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXHumidityOut = New System.Windows.Forms.Label()
            Me.txtBaseHumidityOut = New System.Windows.Forms.TextBox()
            Me.txtProposedHumidityOut = New System.Windows.Forms.TextBox()
            Me.Panel69 = New System.Windows.Forms.Panel()
            Me.cmdProposedFurnaceLoadPreheating = New System.Windows.Forms.Button()
            Me.cmdBaseFurnaceLoadPreheating = New System.Windows.Forms.Button()
            Me.cmdHelpFurnaceLoadPreheating = New System.Windows.Forms.PictureBox()
            Me.lblXPreheating = New System.Windows.Forms.Label()
            Me.Panel64 = New System.Windows.Forms.Panel()
            Me.cmdHelpFurnaceLoadMaterialType = New System.Windows.Forms.PictureBox()
            Me.lblXMaterialType = New System.Windows.Forms.Label()
            Me.cboBaseMaterialType = New System.Windows.Forms.ComboBox()
            Me.cboProposedMaterialType = New System.Windows.Forms.ComboBox()
            Me.Panel67 = New System.Windows.Forms.Panel()
            Me.cmdHelpFurnaceLoadFlowIn = New System.Windows.Forms.PictureBox()
            Me.UcCoolLoadFlowrateIn = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXLoadFlowrateIn = New System.Windows.Forms.Label()
            Me.txtBaseLoadFlowIn = New System.Windows.Forms.TextBox()
            Me.txtProposedLoadFlowIn = New System.Windows.Forms.TextBox()
            Me.Panel68 = New System.Windows.Forms.Panel()
            Me.cmdHelpFurnaceLoadFlowOut = New System.Windows.Forms.PictureBox()
            Me.UcCoolLoadFlowrateOut = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXLoadFlowrateOut = New System.Windows.Forms.Label()
            Me.txtBaseLoadFlowOut = New System.Windows.Forms.TextBox()
            Me.txtProposedLoadFlowOut = New System.Windows.Forms.TextBox()
            Me.Panel71 = New System.Windows.Forms.Panel()
            Me.chkProposedIsFusing = New System.Windows.Forms.CheckBox()
            Me.chkBaseIsFusing = New System.Windows.Forms.CheckBox()
            Me.cmdHelpFurnaceLoadIsFusing = New System.Windows.Forms.PictureBox()
            Me.lblXIsFusing = New System.Windows.Forms.Label()
            Me.Panel72 = New System.Windows.Forms.Panel()
            Me.cmdHelpFurnaceLoadFusingLatentHeat = New System.Windows.Forms.PictureBox()
            Me.UcCoolFusingLatentHeat = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXFusingLatentHeat = New System.Windows.Forms.Label()
            Me.txtBaseFusingLatentHeat = New System.Windows.Forms.TextBox()
            Me.txtProposedFusingLatentHeat = New System.Windows.Forms.TextBox()
            Me.Panel73 = New System.Windows.Forms.Panel()
            Me.lblXXMaterialDescription = New System.Windows.Forms.Label()
            Me.Panel74 = New System.Windows.Forms.Panel()
            Me.cmdHelpFurnaceLoadMaterialDescription = New System.Windows.Forms.PictureBox()
            Me.lblXMaterialDescription = New System.Windows.Forms.Label()
            Me.txtBaseMaterialDescription = New System.Windows.Forms.TextBox()
            Me.txtProposedMaterialDescription = New System.Windows.Forms.TextBox()
            Me.Losses = New System.Windows.Forms.TabPage()
            Me.FlowLayoutPanelLosses = New System.Windows.Forms.FlowLayoutPanel()
            Me.UcCollapsiblePanelFluegas = New BaseFramework.CustomControl.ucCollapsiblePanel()
            Me.Panel8 = New System.Windows.Forms.Panel()
            Me.cmdHelpFluegasLosses = New System.Windows.Forms.PictureBox()
            Me.ucCoolFluegasesHeatLosses = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXFluegasesHeatLosses = New System.Windows.Forms.Label()
            Me.txtBaseFluegasesHeatLosses = New System.Windows.Forms.TextBox()
            Me.txtProposedFluegasesHeatLosses = New System.Windows.Forms.TextBox()
            Me.lblXLosses = New System.Windows.Forms.Label()
            Me.Panel7 = New System.Windows.Forms.Panel()
            Me.cmdHelpH2Losses = New System.Windows.Forms.PictureBox()
            Me.UcCoolFluegasesH2Losses = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXLossesH2 = New System.Windows.Forms.Label()
            Me.txtBaseFluegasH2Losses = New System.Windows.Forms.TextBox()
            Me.txtProposedFluegasH2Losses = New System.Windows.Forms.TextBox()
            Me.Panel4 = New System.Windows.Forms.Panel()
            Me.cmdHelpCOLosses = New System.Windows.Forms.PictureBox()
            Me.UcCoolFluegasesCOLosses = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXLossesCO = New System.Windows.Forms.Label()
            Me.txtBaseFluegasCOLosses = New System.Windows.Forms.TextBox()
            Me.txtProposedFluegasCOLosses = New System.Windows.Forms.TextBox()
            Me.Panel5 = New System.Windows.Forms.Panel()
            Me.cmdHelpTotalLosses = New System.Windows.Forms.PictureBox()
            Me.UcCoolFluegasesTotalLosses = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXLossesTotal = New System.Windows.Forms.Label()
            Me.txtBaseFluegasTotalLosses = New System.Windows.Forms.TextBox()
            Me.txtProposedFluegasTotalLosses = New System.Windows.Forms.TextBox()
            Me.lblXFlueGasCompositionHeader = New System.Windows.Forms.Label()
            Me.Panel289 = New System.Windows.Forms.Panel()
            Me.cmdHelpFlueGasesTemperature = New System.Windows.Forms.PictureBox()
            Me.UcCoolFluegasTemperature = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXFluegasTemperature = New System.Windows.Forms.Label()
            Me.txtBaseFluegasTemperature = New System.Windows.Forms.TextBox()
            Me.txtProposedFluegasTemperature = New System.Windows.Forms.TextBox()
            Me.Panel288 = New System.Windows.Forms.Panel()
            Me.cmdHelpFlueGasesO2 = New System.Windows.Forms.PictureBox()
            Me.UcCoolFluegasO2 = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXFluegasO2 = New System.Windows.Forms.Label()
            Me.txtBaseFluegasO2 = New System.Windows.Forms.TextBox()
            Me.txtProposedFluegasO2 = New System.Windows.Forms.TextBox()
            Me.Panel284 = New System.Windows.Forms.Panel()
            Me.cmdHelpFlueGasesH2O = New System.Windows.Forms.PictureBox()
            Me.UcCoolFluegasH2O = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXFluegasH2O = New System.Windows.Forms.Label()
            Me.txtBaseFluegasH2O = New System.Windows.Forms.TextBox()
            Me.txtProposedFluegasH2O = New System.Windows.Forms.TextBox()
            Me.Panel286 = New System.Windows.Forms.Panel()
            Me.cmdHelpFlueGasesH2 = New System.Windows.Forms.PictureBox()
            Me.UcCoolFluegasH2 = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXFluegasH2 = New System.Windows.Forms.Label()
            Me.txtBaseFluegasH2 = New System.Windows.Forms.TextBox()
            Me.txtProposedFluegasH2 = New System.Windows.Forms.TextBox()
            Me.Panel285 = New System.Windows.Forms.Panel()
            Me.cmdHelpFlueGasesCO = New System.Windows.Forms.PictureBox()
            Me.UcCoolFluegasCO = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXFluegasCO = New System.Windows.Forms.Label()
            Me.txtBaseFluegasCO = New System.Windows.Forms.TextBox()
            Me.txtProposedFluegasCO = New System.Windows.Forms.TextBox()
            Me.Panel283 = New System.Windows.Forms.Panel()
            Me.cmdHelpFlueGasesCO2 = New System.Windows.Forms.PictureBox()
            Me.UcCoolFluegasCO2 = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXFluegasCO2 = New System.Windows.Forms.Label()
            Me.txtBaseFluegasCO2 = New System.Windows.Forms.TextBox()
            Me.txtProposedFluegasCO2 = New System.Windows.Forms.TextBox()
            Me.UcCollapsiblePanelWalls = New BaseFramework.CustomControl.ucCollapsiblePanel()
            Me.PanelHasWalls = New System.Windows.Forms.Panel()
            Me.chkProposedHasWalls = New System.Windows.Forms.CheckBox()
            Me.chkBaseHasWalls = New System.Windows.Forms.CheckBox()
            Me.cmdHelpHasWalls = New System.Windows.Forms.PictureBox()
            Me.lblXHasWalls = New System.Windows.Forms.Label()
            Me.UcEmissivityWall = New ucEmissivity()
            Me.Panel213 = New System.Windows.Forms.Panel()
            Me.cmdHelpWallAverageTemperatureSurface = New System.Windows.Forms.PictureBox()
            Me.UcCoolWallsAverageTemperatureSurfaceUnit = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXWallsAverageTemperatureSurface = New System.Windows.Forms.Label()
            Me.txtBaseWallsAverageTemperatureSurface = New System.Windows.Forms.TextBox()
            Me.txtProposedWallsAverageTemperatureSurface = New System.Windows.Forms.TextBox()
            Me.Panel201 = New System.Windows.Forms.Panel()
            Me.cmdHelpWallAmbientTemperature = New System.Windows.Forms.PictureBox()
            Me.UcCoolWallsAmbientTemperatureUnit = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXWallsAmbientTemperature = New System.Windows.Forms.Label()
            Me.txtBaseWallsAmbientTemperature = New System.Windows.Forms.TextBox()
            Me.txtProposedWallsAmbientTemperature = New System.Windows.Forms.TextBox()
            Me.Panel215 = New System.Windows.Forms.Panel()
            Me.cmdHelpWallTotalAverageSurface = New System.Windows.Forms.PictureBox()
            Me.UcCoolWallsTotalAverageSurfaceUnit = New BaseFramework.CustomControl.ucCoolCombobox()
            Me.lblXWallsCoveringSurface = New System.Windows.Forms.Label()
            Me.txtBaseWallsCoveringSurface = New System.Windows.Forms.TextBox()
            Me.txtProposedWallsCoveringSurface = New System.Windows.Forms.TextBox()
            Me.UcCollapsiblePanelCoolingCircuit = New BaseFramework.CustomControl.ucCollapsiblePanel()
            Me.Panel162 = New System.Windows.Forms.Panel()
            Me.FlowLayoutPanelCoolingCircuit = New System.Windows.Forms.FlowLayoutPanel()
            Me.UcCoolingCircuit1 = New ucCoolingCircuit()
            Me.UcCoolingCircuit2 = New ucCoolingCircuit()
            Me.UcCoolingCircuit3 = New ucCoolingCircuit()
            Me.UcCoolingCircuit4 = New ucCoolingCircuit()
            Me.UcCoolingCircuit5 = New ucCoolingCircuit()
            Me.UcCoolingCircuit6 = New ucCoolingCircuit()
            Me.UcCoolingCircuit7 = New ucCoolingCircuit()
            Me.UcCoolingCircuit8 = New ucCoolingCircuit()
            Me.UcCoolingCircuit9 = New ucCoolingCircuit()
            Me.UcCoolingCircuit10 = New ucCoolingCircuit()
            Me.PanelNbCoolingCircuit = New System.Windows.Forms.Panel()
            Me.txtProposedNbCoolingCircuit = New System.Windows.Forms.NumericUpDown()
            Me.txtBaseNbCoolingCircuit = New System.Windows.Forms.NumericUpDown()
            Me.cmdHelpNbCoolingCircuits = New System.Windows.Forms.PictureBox()
            Me.lblXNbCoolingCircuits = New System.Windows.Forms.Label()
            Me.UcCollapsiblePanelOpenings = New BaseFramework.CustomControl.ucCollapsiblePanel()
            Me.FlowLayoutPanelOpenings = New System.Windows.Forms.FlowLayoutPanel()
            Me.Panel278 = New System.Windows.Forms.Panel()
            Me.txtProposedNbOpening = New System.Windows.Forms.NumericUpDown()
            Me.txtBaseNbOpening = New System.Windows.Forms.NumericUpDown()
            Me.cmdHelpNbOpenings = New System.Windows.Forms.PictureBox()
            Me.lblXNbOpening = New System.Windows.Forms.Label()
            Me.UcOpening1 = New ucOpening()
            Me.UcOpening2 = New ucOpening()
            Me.UcOpening3 = New ucOpening()
            Me.UcOpening4 = New ucOpening()
            Me.UcOpening5 = New ucOpening()
            Me.UcOpening6 = New ucOpening()
            Me.UcOpening7 = New ucOpening()
            Me.UcOpening8 = New ucOpening()
            Me.UcOpening9 = New ucOpening()
            Me.UcOpening10 = New ucOpening()
            Me.UcCollapsiblePanelResults = New BaseFramework.CustomControl.ucCollapsiblePanel()
            Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
            Me.LineEfficiency = New BaseFramework.CustomControl.ucLineNode()
            Me.LineEnergyLosses = New BaseFramework.CustomControl.ucLineNode()
            Me.LineEnergyConsumption = New BaseFramework.CustomControl.ucLineNode()
            Me.LineAnnualFuelConsumption = New BaseFramework.CustomControl.ucLineNode()
            Me.LineFluegasEnergy = New BaseFramework.CustomControl.ucLineNode()
            Me.LineEnergyProduct = New BaseFramework.CustomControl.ucLineNode()
            Me.LineByProductEnergy = New BaseFramework.CustomControl.ucLineNode()
            Me.LineCO2Emissions = New BaseFramework.CustomControl.ucLineNode()
            Me.LineOperationCost = New BaseFramework.CustomControl.ucLineNode()
            Me.LineLosses = New BaseFramework.CustomControl.ucLineNode()
            Me.ucLineOpeningLosses = New BaseFramework.CustomControl.ucLineNode()
            Me.ucLineCoolingSystemLosses = New BaseFramework.CustomControl.ucLineNode()
            Me.ucLineWallLosses = New BaseFramework.CustomControl.ucLineNode()
            Me.UcEquipmentBar1 = New BaseFramework.CustomControl.ucEquipmentBar()
            Me.TabControl1.SuspendLayout()
            Me.GeneralDescription.SuspendLayout()
            Me.FlowLayoutPanel4.SuspendLayout()
            Me.UcCollapsiblePanelFossilFuel1.SuspendLayout()
            Me.FlowLayoutPanelFossilFuel.SuspendLayout()
            Me.UcCollapsiblePanelOther.SuspendLayout()
            Me.Panel63.SuspendLayout()
            CType(Me.cmdHelpSteamProductionEfficiency, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel62.SuspendLayout()
            CType(Me.cmdHelpSteamSuperheat, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel59.SuspendLayout()
            Me.Panel60.SuspendLayout()
            CType(Me.cmdHelpSteamFlowRate, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel61.SuspendLayout()
            CType(Me.cmdHelpSteamPressure, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel58.SuspendLayout()
            CType(Me.cmdHelpEnergyConsumed, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel57.SuspendLayout()
            Me.Panel40.SuspendLayout()
            Me.Panel42.SuspendLayout()
            CType(Me.cmdHelpElectricRatedPower, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel44.SuspendLayout()
            CType(Me.cmdHelpElectricRatedPowerPercentage, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.UcCollapsiblePanelInjection.SuspendLayout()
            Me.Panel43.SuspendLayout()
            CType(Me.cmdHelpHasO2Injected, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel45.SuspendLayout()
            CType(Me.cmdHelpHasAirInjected, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel48.SuspendLayout()
            CType(Me.cmdHelpAirInjectionPreheating, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel54.SuspendLayout()
            CType(Me.cmdHelpO2InjectionFlowRate, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel55.SuspendLayout()
            CType(Me.cmdHelpO2InjectionPurity, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel56.SuspendLayout()
            CType(Me.cmdHelpO2InjectionTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel51.SuspendLayout()
            CType(Me.cmdHelpAirInjectionFlowRate, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel50.SuspendLayout()
            CType(Me.cmdHelpAirInjectionAbsoluteHumidity, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel47.SuspendLayout()
            CType(Me.cmdHelpAirInjectionTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.GeneralDescriptionFlowPanel.SuspendLayout()
            Me.UcCollapsiblePanelGeneralDescription.SuspendLayout()
            Me.Panel9.SuspendLayout()
            CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel15.SuspendLayout()
            CType(Me.txtProposedNbFossilFuel, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.txtBaseNbFossilFuel, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.cmdHelpNumberFossilFuel, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel1.SuspendLayout()
            CType(Me.cmdHelpFurnaceTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel3.SuspendLayout()
            CType(Me.cmdHelpDescription, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel2.SuspendLayout()
            CType(Me.cmdHelpOperatingHours, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Material.SuspendLayout()
            Me.UcCollapsibleMaterial.SuspendLayout()
            Me.Panel66.SuspendLayout()
            CType(Me.cmdHelpFurnaceLoadTemperatureOut, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel77.SuspendLayout()
            CType(Me.cmdHelpFurnaceLoadCPIn, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel65.SuspendLayout()
            CType(Me.cmdHelpFurnaceLoadTemperatureIn, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel75.SuspendLayout()
            CType(Me.cmdHelpFurnaceLoadHumidityIn, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel70.SuspendLayout()
            CType(Me.cmdHelpFurnaceLoadFusingTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel25.SuspendLayout()
            CType(Me.cmdHelpViewByProducts, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.PanelViewHeatRecoverySequence.SuspendLayout()
            CType(Me.cmdHelpViewAdditionalMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel82.SuspendLayout()
            CType(Me.cmdHelpFurnaceLoadCOReleased, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel80.SuspendLayout()
            CType(Me.cmdHelpFurnaceLoadEnergyReleased, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel83.SuspendLayout()
            CType(Me.cmdHelpFurnaceLoadO2Released, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel84.SuspendLayout()
            CType(Me.cmdHelpFurnaceLoadCO2Released, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel81.SuspendLayout()
            CType(Me.cmdHelpFurnaceLoadMaterialReacting, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel78.SuspendLayout()
            CType(Me.cmdHelpFurnaceLoadCPOut, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel76.SuspendLayout()
            CType(Me.cmdHelpFurnaceLoadHumidityOut, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel69.SuspendLayout()
            CType(Me.cmdHelpFurnaceLoadPreheating, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel64.SuspendLayout()
            CType(Me.cmdHelpFurnaceLoadMaterialType, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel67.SuspendLayout()
            CType(Me.cmdHelpFurnaceLoadFlowIn, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel68.SuspendLayout()
            CType(Me.cmdHelpFurnaceLoadFlowOut, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel71.SuspendLayout()
            CType(Me.cmdHelpFurnaceLoadIsFusing, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel72.SuspendLayout()
            CType(Me.cmdHelpFurnaceLoadFusingLatentHeat, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel73.SuspendLayout()
            Me.Panel74.SuspendLayout()
            CType(Me.cmdHelpFurnaceLoadMaterialDescription, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Losses.SuspendLayout()
            Me.FlowLayoutPanelLosses.SuspendLayout()
            Me.UcCollapsiblePanelFluegas.SuspendLayout()
            Me.Panel8.SuspendLayout()
            CType(Me.cmdHelpFluegasLosses, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel7.SuspendLayout()
            CType(Me.cmdHelpH2Losses, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel4.SuspendLayout()
            CType(Me.cmdHelpCOLosses, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel5.SuspendLayout()
            CType(Me.cmdHelpTotalLosses, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel289.SuspendLayout()
            CType(Me.cmdHelpFlueGasesTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel288.SuspendLayout()
            CType(Me.cmdHelpFlueGasesO2, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel284.SuspendLayout()
            CType(Me.cmdHelpFlueGasesH2O, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel286.SuspendLayout()
            CType(Me.cmdHelpFlueGasesH2, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel285.SuspendLayout()
            CType(Me.cmdHelpFlueGasesCO, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel283.SuspendLayout()
            CType(Me.cmdHelpFlueGasesCO2, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.UcCollapsiblePanelWalls.SuspendLayout()
            Me.PanelHasWalls.SuspendLayout()
            CType(Me.cmdHelpHasWalls, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel213.SuspendLayout()
            CType(Me.cmdHelpWallAverageTemperatureSurface, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel201.SuspendLayout()
            CType(Me.cmdHelpWallAmbientTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.Panel215.SuspendLayout()
            CType(Me.cmdHelpWallTotalAverageSurface, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.UcCollapsiblePanelCoolingCircuit.SuspendLayout()
            Me.Panel162.SuspendLayout()
            Me.FlowLayoutPanelCoolingCircuit.SuspendLayout()
            Me.PanelNbCoolingCircuit.SuspendLayout()
            CType(Me.txtProposedNbCoolingCircuit, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.txtBaseNbCoolingCircuit, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.cmdHelpNbCoolingCircuits, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.UcCollapsiblePanelOpenings.SuspendLayout()
            Me.FlowLayoutPanelOpenings.SuspendLayout()
            Me.Panel278.SuspendLayout()
            CType(Me.txtProposedNbOpening, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.txtBaseNbOpening, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.cmdHelpNbOpenings, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.UcCollapsiblePanelResults.SuspendLayout()
            Me.FlowLayoutPanel2.SuspendLayout()
            Me.SuspendLayout()
            '
            'FlowLayoutPanel1
            '
            Me.FlowLayoutPanel1.AutoSize = True
            Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
            Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 105)
            Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
            Me.FlowLayoutPanel1.Size = New System.Drawing.Size(0, 0)
            Me.FlowLayoutPanel1.TabIndex = 3
            '
            'TabControl1
            '
            Me.TabControl1.Controls.Add(Me.GeneralDescription)
            Me.TabControl1.Controls.Add(Me.Material)
            Me.TabControl1.Controls.Add(Me.Losses)
            Me.TabControl1.Location = New System.Drawing.Point(9, 37)
            Me.TabControl1.Name = "TabControl1"
            Me.TabControl1.SelectedIndex = 0
            Me.TabControl1.Size = New System.Drawing.Size(800, 566)
            Me.TabControl1.TabIndex = 1
            '
            'GeneralDescription
            '
            Me.GeneralDescription.AutoScroll = True
            Me.GeneralDescription.Controls.Add(Me.FlowLayoutPanel4)
            Me.GeneralDescription.Controls.Add(Me.GeneralDescriptionFlowPanel)
            Me.GeneralDescription.Location = New System.Drawing.Point(4, 22)
            Me.GeneralDescription.Name = "GeneralDescription"
            Me.GeneralDescription.Padding = New System.Windows.Forms.Padding(3)
            Me.GeneralDescription.Size = New System.Drawing.Size(792, 540)
            Me.GeneralDescription.TabIndex = 0
            Me.GeneralDescription.Text = "General description"
            Me.GeneralDescription.UseVisualStyleBackColor = True
            '
            'FlowLayoutPanel4
            '
            Me.FlowLayoutPanel4.AutoSize = True
            Me.FlowLayoutPanel4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.FlowLayoutPanel4.Controls.Add(Me.UcCollapsiblePanelFossilFuel1)
            Me.FlowLayoutPanel4.Controls.Add(Me.UcCollapsiblePanelOther)
            Me.FlowLayoutPanel4.Controls.Add(Me.UcCollapsiblePanelInjection)
            Me.FlowLayoutPanel4.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
            Me.FlowLayoutPanel4.Location = New System.Drawing.Point(3, 159)
            Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
            Me.FlowLayoutPanel4.Size = New System.Drawing.Size(764, 1311)
            Me.FlowLayoutPanel4.TabIndex = 805
            '
            'UcCollapsiblePanelFossilFuel1
            '
            Me.UcCollapsiblePanelFossilFuel1.AutoSize = True
            Me.UcCollapsiblePanelFossilFuel1.BackColor = System.Drawing.SystemColors.Control
            Me.UcCollapsiblePanelFossilFuel1.BackColor2 = System.Drawing.SystemColors.Control
            Me.UcCollapsiblePanelFossilFuel1.BorderColor = System.Drawing.SystemColors.ControlDarkDark
            Me.UcCollapsiblePanelFossilFuel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.UcCollapsiblePanelFossilFuel1.CalculateDPIOffSet = False
            Me.UcCollapsiblePanelFossilFuel1.CanCopyImage = True
            Me.UcCollapsiblePanelFossilFuel1.Controls.Add(Me.FlowLayoutPanelFossilFuel)
            Me.UcCollapsiblePanelFossilFuel1.Curvature = 10
            Me.UcCollapsiblePanelFossilFuel1.CurveMode = CType(3, CustomPanelControl.CornerCurveMode)
            Me.UcCollapsiblePanelFossilFuel1.Font = New System.Drawing.Font("Tahoma", 8.0!)
            Me.UcCollapsiblePanelFossilFuel1.GradientMode = CType(2, CustomPanelControl.LinearGradientMode)
            Me.UcCollapsiblePanelFossilFuel1.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
            Me.UcCollapsiblePanelFossilFuel1.HeaderBackColor2 = System.Drawing.SystemColors.Control
            Me.UcCollapsiblePanelFossilFuel1.HeaderCol1 = "Unit"
            Me.UcCollapsiblePanelFossilFuel1.HeaderCol2 = "Base Case"
            Me.UcCollapsiblePanelFossilFuel1.HeaderCol3 = "Proposed Case"
            Me.UcCollapsiblePanelFossilFuel1.HeaderCol4 = ""
            Me.UcCollapsiblePanelFossilFuel1.HeaderForeColor = System.Drawing.Color.White
            Me.UcCollapsiblePanelFossilFuel1.HeaderHeight = 20
            Me.UcCollapsiblePanelFossilFuel1.HeaderIcon = My.Resources.ImagesEquipment.Four_16x16
            Me.UcCollapsiblePanelFossilFuel1.HeaderTitle = "Fossil fuel(s) description"
            Me.UcCollapsiblePanelFossilFuel1.IsCollapisble = True
            Me.UcCollapsiblePanelFossilFuel1.IsExpanded = True
            Me.UcCollapsiblePanelFossilFuel1.Location = New System.Drawing.Point(3, 3)
            Me.UcCollapsiblePanelFossilFuel1.MarginCol1 = 343
            Me.UcCollapsiblePanelFossilFuel1.MarginCol2 = 472
            Me.UcCollapsiblePanelFossilFuel1.MarginCol3 = 621
            Me.UcCollapsiblePanelFossilFuel1.MarginCol4 = 700
            Me.UcCollapsiblePanelFossilFuel1.MarginTitle = 24
            Me.UcCollapsiblePanelFossilFuel1.Name = "UcCollapsiblePanelFossilFuel1"
            Me.UcCollapsiblePanelFossilFuel1.ShowHelp = False
            Me.UcCollapsiblePanelFossilFuel1.ShowMaximize = False
            Me.UcCollapsiblePanelFossilFuel1.Size = New System.Drawing.Size(758, 814)
            Me.UcCollapsiblePanelFossilFuel1.TabIndex = 1
            '
            'FlowLayoutPanelFossilFuel
            '
            Me.FlowLayoutPanelFossilFuel.AutoSize = True
            Me.FlowLayoutPanelFossilFuel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.FlowLayoutPanelFossilFuel.Controls.Add(Me.UcFossilFuel1)
            Me.FlowLayoutPanelFossilFuel.Controls.Add(Me.UcFossilFuel2)
            Me.FlowLayoutPanelFossilFuel.Controls.Add(Me.UcFossilFuel3)
            Me.FlowLayoutPanelFossilFuel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
            Me.FlowLayoutPanelFossilFuel.Location = New System.Drawing.Point(0, 19)
            Me.FlowLayoutPanelFossilFuel.Name = "FlowLayoutPanelFossilFuel"
            Me.FlowLayoutPanelFossilFuel.Size = New System.Drawing.Size(755, 792)
            Me.FlowLayoutPanelFossilFuel.TabIndex = 785
            '
            'UcFossilFuel1
            '
            Me.UcFossilFuel1.Base = Nothing
            Me.UcFossilFuel1.Controller = Nothing
            Me.UcFossilFuel1.EnableBase = True
            Me.UcFossilFuel1.EnableProposed = True
            Me.UcFossilFuel1.EnableRatedPowerPercentage = True
            Me.UcFossilFuel1.Font = New System.Drawing.Font("Tahoma", 8.0!)
            Me.UcFossilFuel1.Index = 0
            Me.UcFossilFuel1.Location = New System.Drawing.Point(3, 3)
            Me.UcFossilFuel1.Name = "UcFossilFuel1"
            Me.UcFossilFuel1.Proposed = Nothing
            Me.UcFossilFuel1.Size = New System.Drawing.Size(749, 258)
            Me.UcFossilFuel1.TabIndex = 785
            '
            'UcFossilFuel2
            '
            Me.UcFossilFuel2.Base = Nothing
            Me.UcFossilFuel2.Controller = Nothing
            Me.UcFossilFuel2.EnableBase = True
            Me.UcFossilFuel2.EnableProposed = True
            Me.UcFossilFuel2.EnableRatedPowerPercentage = True
            Me.UcFossilFuel2.Font = New System.Drawing.Font("Tahoma", 8.0!)
            Me.UcFossilFuel2.Index = 1
            Me.UcFossilFuel2.Location = New System.Drawing.Point(3, 267)
            Me.UcFossilFuel2.Name = "UcFossilFuel2"
            Me.UcFossilFuel2.Proposed = Nothing
            Me.UcFossilFuel2.Size = New System.Drawing.Size(749, 258)
            Me.UcFossilFuel2.TabIndex = 786
            '
            'UcFossilFuel3
            '
            Me.UcFossilFuel3.Base = Nothing
            Me.UcFossilFuel3.Controller = Nothing
            Me.UcFossilFuel3.EnableBase = True
            Me.UcFossilFuel3.EnableProposed = True
            Me.UcFossilFuel3.EnableRatedPowerPercentage = True
            Me.UcFossilFuel3.Font = New System.Drawing.Font("Tahoma", 8.0!)
            Me.UcFossilFuel3.Index = 2
            Me.UcFossilFuel3.Location = New System.Drawing.Point(3, 531)
            Me.UcFossilFuel3.Name = "UcFossilFuel3"
            Me.UcFossilFuel3.Proposed = Nothing
            Me.UcFossilFuel3.Size = New System.Drawing.Size(749, 258)
            Me.UcFossilFuel3.TabIndex = 787
            '
            'UcCollapsiblePanelOther
            '
            Me.UcCollapsiblePanelOther.BackColor = System.Drawing.SystemColors.Control
            Me.UcCollapsiblePanelOther.BackColor2 = System.Drawing.SystemColors.Control
            Me.UcCollapsiblePanelOther.BorderColor = System.Drawing.SystemColors.ControlDarkDark
            Me.UcCollapsiblePanelOther.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.UcCollapsiblePanelOther.CalculateDPIOffSet = False
            Me.UcCollapsiblePanelOther.CanCopyImage = True
            Me.UcCollapsiblePanelOther.Controls.Add(Me.Panel63)
            Me.UcCollapsiblePanelOther.Controls.Add(Me.Panel62)
            Me.UcCollapsiblePanelOther.Controls.Add(Me.Panel59)
            Me.UcCollapsiblePanelOther.Controls.Add(Me.Panel60)
            Me.UcCollapsiblePanelOther.Controls.Add(Me.Panel61)
            Me.UcCollapsiblePanelOther.Controls.Add(Me.Panel58)
            Me.UcCollapsiblePanelOther.Controls.Add(Me.Panel57)
            Me.UcCollapsiblePanelOther.Controls.Add(Me.Panel40)
            Me.UcCollapsiblePanelOther.Controls.Add(Me.Panel42)
            Me.UcCollapsiblePanelOther.Controls.Add(Me.Panel44)
            Me.UcCollapsiblePanelOther.Curvature = 10
            Me.UcCollapsiblePanelOther.CurveMode = CType(3, CustomPanelControl.CornerCurveMode)
            Me.UcCollapsiblePanelOther.Font = New System.Drawing.Font("Tahoma", 8.0!)
            Me.UcCollapsiblePanelOther.GradientMode = CType(2, CustomPanelControl.LinearGradientMode)
            Me.UcCollapsiblePanelOther.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
            Me.UcCollapsiblePanelOther.HeaderBackColor2 = System.Drawing.SystemColors.Control
            Me.UcCollapsiblePanelOther.HeaderCol1 = "Unit"
            Me.UcCollapsiblePanelOther.HeaderCol2 = "Base Case"
            Me.UcCollapsiblePanelOther.HeaderCol3 = "Proposed Case"
            Me.UcCollapsiblePanelOther.HeaderCol4 = ""
            Me.UcCollapsiblePanelOther.HeaderForeColor = System.Drawing.Color.White
            Me.UcCollapsiblePanelOther.HeaderHeight = 20
            Me.UcCollapsiblePanelOther.HeaderIcon = My.Resources.ImagesEquipment.Four_16x16
            Me.UcCollapsiblePanelOther.HeaderTitle = "Other sources of energy"
            Me.UcCollapsiblePanelOther.IsCollapisble = True
            Me.UcCollapsiblePanelOther.IsExpanded = True
            Me.UcCollapsiblePanelOther.Location = New System.Drawing.Point(3, 823)
            Me.UcCollapsiblePanelOther.MarginCol1 = 343
            Me.UcCollapsiblePanelOther.MarginCol2 = 472
            Me.UcCollapsiblePanelOther.MarginCol3 = 621
            Me.UcCollapsiblePanelOther.MarginCol4 = 700
            Me.UcCollapsiblePanelOther.MarginTitle = 24
            Me.UcCollapsiblePanelOther.Name = "UcCollapsiblePanelOther"
            Me.UcCollapsiblePanelOther.ShowHelp = False
            Me.UcCollapsiblePanelOther.ShowMaximize = False
            Me.UcCollapsiblePanelOther.Size = New System.Drawing.Size(756, 251)
            Me.UcCollapsiblePanelOther.TabIndex = 5
            '
            'Panel63
            '
            Me.Panel63.Controls.Add(Me.cmdHelpSteamProductionEfficiency)
            Me.Panel63.Controls.Add(Me.UcCoolSteamProductionEfficiency)
            Me.Panel63.Controls.Add(Me.lblXSteamProductionEfficiency)
            Me.Panel63.Controls.Add(Me.txtBaseSteamProductionEfficiency)
            Me.Panel63.Controls.Add(Me.txtProposedSteamProductionEfficiency)
            Me.Panel63.Location = New System.Drawing.Point(2, 181)
            Me.Panel63.Margin = New System.Windows.Forms.Padding(0)
            Me.Panel63.Name = "Panel63"
            Me.Panel63.Size = New System.Drawing.Size(751, 20)
            Me.Panel63.TabIndex = 7
            '
            'cmdHelpSteamProductionEfficiency
            '
            Me.cmdHelpSteamProductionEfficiency.BackColor = System.Drawing.Color.Transparent
            Me.cmdHelpSteamProductionEfficiency.Image = CType(resources.GetObject("cmdHelpSteamProductionEfficiency.Image"), System.Drawing.Image)
            Me.cmdHelpSteamProductionEfficiency.Location = New System.Drawing.Point(736, 4)
            Me.cmdHelpSteamProductionEfficiency.Name = "cmdHelpSteamProductionEfficiency"
            Me.cmdHelpSteamProductionEfficiency.Size = New System.Drawing.Size(12, 12)
            Me.cmdHelpSteamProductionEfficiency.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            Me.cmdHelpSteamProductionEfficiency.TabIndex = 823
            Me.cmdHelpSteamProductionEfficiency.TabStop = False
            '
            'UcCoolSteamProductionEfficiency
            '
            Me.UcCoolSteamProductionEfficiency.ColorTheme = CType(0, GalviNor.Util.Form.ColorThemeType)
            Me.UcCoolSteamProductionEfficiency.ConserveDefaultValue = False
            Me.UcCoolSteamProductionEfficiency.DefaultValue = "%"
            Me.UcCoolSteamProductionEfficiency.IgnoreComboBox = False
            Me.UcCoolSteamProductionEfficiency.Location = New System.Drawing.Point(324, 0)
            Me.UcCoolSteamProductionEfficiency.MaximumSize = New System.Drawing.Size(0, 21)
            Me.UcCoolSteamProductionEfficiency.MinimumSize = New System.Drawing.Size(60, 21)
            Me.UcCoolSteamProductionEfficiency.Name = "UcCoolSteamProductionEfficiency"
            Me.UcCoolSteamProductionEfficiency.ReadOnly = True
            Me.UcCoolSteamProductionEfficiency.Size = New System.Drawing.Size(60, 21)
            Me.UcCoolSteamProductionEfficiency.TabIndex = 2
            Me.UcCoolSteamProductionEfficiency.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblXSteamProductionEfficiency
            '
            Me.lblXSteamProductionEfficiency.AutoSize = True
            Me.lblXSteamProductionEfficiency.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.lblXSteamProductionEfficiency.Location = New System.Drawing.Point(23, 3)
            Me.lblXSteamProductionEfficiency.Name = "lblXSteamProductionEfficiency"
            Me.lblXSteamProductionEfficiency.Size = New System.Drawing.Size(140, 13)
            Me.lblXSteamProductionEfficiency.TabIndex = 57
            Me.lblXSteamProductionEfficiency.Text = "Steam production efficiency"
            '
            'txtBaseSteamProductionEfficiency
            '
            Me.txtBaseSteamProductionEfficiency.Location = New System.Drawing.Point(421, 0)
            Me.txtBaseSteamProductionEfficiency.Name = "txtBaseSteamProductionEfficiency"
            Me.txtBaseSteamProductionEfficiency.Size = New System.Drawing.Size(152, 20)
            Me.txtBaseSteamProductionEfficiency.TabIndex = 0
            Me.txtBaseSteamProductionEfficiency.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'txtProposedSteamProductionEfficiency
            '
            Me.txtProposedSteamProductionEfficiency.Location = New System.Drawing.Point(579, 0)
            Me.txtProposedSteamProductionEfficiency.Name = "txtProposedSteamProductionEfficiency"
            Me.txtProposedSteamProductionEfficiency.Size = New System.Drawing.Size(152, 20)
            Me.txtProposedSteamProductionEfficiency.TabIndex = 1
            Me.txtProposedSteamProductionEfficiency.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'Panel62
            '
            Me.Panel62.Controls.Add(Me.cmdHelpSteamSuperheat)
            Me.Panel62.Controls.Add(Me.UcCoolSteamSuperheat)
            Me.Panel62.Controls.Add(Me.lblXSteamSuperheat)
            Me.Panel62.Controls.Add(Me.txtBaseSteamSuperheat)
            Me.Panel62.Controls.Add(Me.txtProposedSteamSuperheat)
            Me.Panel62.Location = New System.Drawing.Point(2, 159)
            Me.Panel62.Margin = New System.Windows.Forms.Padding(0)
            Me.Panel62.Name = "Panel62"
            Me.Panel62.Size = New System.Drawing.Size(751, 20)
            Me.Panel62.TabIndex = 6
            '
            'cmdHelpSteamSuperheat
            '
            Me.cmdHelpSteamSuperheat.BackColor = System.Drawing.Color.Transparent
            Me.cmdHelpSteamSuperheat.Image = CType(resources.GetObject("cmdHelpSteamSuperheat.Image"), System.Drawing.Image)
            Me.cmdHelpSteamSuperheat.Location = New System.Drawing.Point(736, 4)
            Me.cmdHelpSteamSuperheat.Name = "cmdHelpSteamSuperheat"
            Me.cmdHelpSteamSuperheat.Size = New System.Drawing.Size(12, 12)
            Me.cmdHelpSteamSuperheat.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            Me.cmdHelpSteamSuperheat.TabIndex = 823
            Me.cmdHelpSteamSuperheat.TabStop = False
            '
            'UcCoolSteamSuperheat
            '
            Me.UcCoolSteamSuperheat.ColorTheme = CType(0, GalviNor.Util.Form.ColorThemeType)
            Me.UcCoolSteamSuperheat.ConserveDefaultValue = False
            Me.UcCoolSteamSuperheat.DefaultValue = "t/h"
            Me.UcCoolSteamSuperheat.IgnoreComboBox = False
            Me.UcCoolSteamSuperheat.Location = New System.Drawing.Point(324, 0)
            Me.UcCoolSteamSuperheat.MaximumSize = New System.Drawing.Size(0, 21)
            Me.UcCoolSteamSuperheat.MinimumSize = New System.Drawing.Size(60, 21)
            Me.UcCoolSteamSuperheat.Name = "UcCoolSteamSuperheat"
            Me.UcCoolSteamSuperheat.ReadOnly = False
            Me.UcCoolSteamSuperheat.Size = New System.Drawing.Size(60, 21)
            Me.UcCoolSteamSuperheat.TabIndex = 2
            Me.UcCoolSteamSuperheat.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblXSteamSuperheat
            '
            Me.lblXSteamSuperheat.AutoSize = True
            Me.lblXSteamSuperheat.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.lblXSteamSuperheat.Location = New System.Drawing.Point(23, 3)
            Me.lblXSteamSuperheat.Name = "lblXSteamSuperheat"
            Me.lblXSteamSuperheat.Size = New System.Drawing.Size(89, 13)
            Me.lblXSteamSuperheat.TabIndex = 57
            Me.lblXSteamSuperheat.Text = "Steam superheat"
            '
            'txtBaseSteamSuperheat
            '
            Me.txtBaseSteamSuperheat.Location = New System.Drawing.Point(421, 0)
            Me.txtBaseSteamSuperheat.Name = "txtBaseSteamSuperheat"
            Me.txtBaseSteamSuperheat.Size = New System.Drawing.Size(152, 20)
            Me.txtBaseSteamSuperheat.TabIndex = 0
            Me.txtBaseSteamSuperheat.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'txtProposedSteamSuperheat
            '
            Me.txtProposedSteamSuperheat.Location = New System.Drawing.Point(579, 0)
            InitializeComponentPart2()
            InitializeComponentPart3()
            InitializeComponentPart4()
            InitializeComponentPart5()
            InitializeComponentPart6()
        End Sub
#End Region

    End Class
End Namespace
