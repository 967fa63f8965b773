' Fills every unit drop-down on the direct furnace form from the unit choices saved in the
' controller. Each quantity's stored unit is read from mobjController by its enumDirectFurnace key
' and replaced by its family's base unit when the controller has none. Only after all lookups are
' done are the resolved units handed to UnitsHelper.FeedUnitsToComboBox, or to the humidity
' library for the absolute humidity field, one control at a time. The flue gas composition fields
' are then made read-only, and the operating-hours unit box is disabled.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Boiler_Room
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.ModelComponents
Imports GalviNor.ThermalEquipment.Steam
Imports Northwoods.Go
Imports GalviNor.Integration.Framework.Mvvm

Namespace ThermalEquipment.Direct_Furnace
Partial Class frmDirectFurnace
    Inherits Form

    ''' <summary>
    ''' Works in two phases. The first resolves one unit local per quantity, applying a
    ''' Nothing-to-base-unit fallback to each. The second feeds those locals into the matching
    ''' UcCool control's ComboBox1. Because the form controls are only touched in the second phase,
    ''' a missing unit can never reach a combo box as Nothing.
    ''' </summary>
    Private Sub InitializeCboUnits()
        ' The same GetDirectFurnaceUnits call serves every quantity. Only the enum key changes,
        ' and the returned unit is assigned to a local typed for that quantity's unit family, such
        ' as temperature, pressure or mass flow.
        Dim myTemperatureUnit As GalviNor.Units.Temperature.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.FurnaceTemperature)
        ' Worked case: if the controller holds no unit for FurnaceTemperature, myTemperatureUnit
        ' becomes Units.Temperature.Unit.BaseUnit. UcCoolFurnaceTemperature's combo then gets
        ' BaseUnit both as the family reference and as the unit to select.
        If myTemperatureUnit Is Nothing Then myTemperatureUnit = Units.Temperature.Unit.BaseUnit
        Dim myPressureUnit As Units.Pressure.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.FurnacePressure)

        ' Pressure and Surface expose their base unit as Baseunit, while the other families spell
        ' it BaseUnit. Visual Basic ignores case, so either spelling binds to the same member.
        If myPressureUnit Is Nothing Then myPressureUnit = Units.Pressure.Unit.Baseunit

        ' The fuel quantities below are keyed separately from the furnace's own temperature and
        ' pressure. A unit stored for one key does not carry over to another, even when both keys
        ' belong to the same unit family.
        Dim myFuelPressureUnit As Units.Pressure.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.FuelPressure)

        If myFuelPressureUnit Is Nothing Then myFuelPressureUnit = Units.Pressure.Unit.Baseunit
        Dim myFuelTemperatureUnit As Units.Temperature.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.FuelTemperature)
        If myFuelTemperatureUnit Is Nothing Then myFuelTemperatureUnit = Units.Temperature.Unit.BaseUnit
        ' Rated power takes a HeatLoad unit, the same family used later for electric rated power,
        ' the other energy source and every loss figure. All of these fall back to
        ' Units.HeatLoad.Unit.BaseUnit.
        Dim myFuelBurnerRatedPowerUnit As Units.HeatLoad.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.FuelBurnerRatedPower)
        If myFuelBurnerRatedPowerUnit Is Nothing Then myFuelBurnerRatedPowerUnit = Units.HeatLoad.Unit.BaseUnit
        ' The oxidizer pressure and temperature follow the same pattern as the fuel entries: a
        ' lookup by their own key, then a fallback to the family base unit.
        Dim myFuelOxidizerPressureUnit As Units.Pressure.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.FuelOxidizerPressure)
        If myFuelOxidizerPressureUnit Is Nothing Then myFuelOxidizerPressureUnit = Units.Pressure.Unit.Baseunit
        Dim myFuelOxidizerTemperatureUnit As Units.Temperature.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.FuelOxidizerTemperature)
        If myFuelOxidizerTemperatureUnit Is Nothing Then myFuelOxidizerTemperatureUnit = Units.Temperature.Unit.BaseUnit

        ' Electric rated power is stored under ElectricRatedPower and is later fed into
        ' ucCoolElectricRatedPowerUnit together with the HeatLoad base unit.
        Dim myElectricPowerRatedPowerUnit As Units.HeatLoad.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.ElectricRatedPower)
        If myElectricPowerRatedPowerUnit Is Nothing Then myElectricPowerRatedPowerUnit = Units.HeatLoad.Unit.BaseUnit

        ' The air injection temperature, pressure and flow rate each have their own key, so the
        ' user can keep a different unit for each of them.
        Dim myAitInjectionTemperatureUnit As Units.Temperature.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.AirInjectionTemperature)
        If myAitInjectionTemperatureUnit Is Nothing Then myAitInjectionTemperatureUnit = Units.Temperature.Unit.BaseUnit
        Dim myAirInjectionUnit As Units.Pressure.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.AirInjectionPressure)

        If myAirInjectionUnit Is Nothing Then myAirInjectionUnit = Units.Pressure.Unit.Baseunit

        ' The mass flow fallback is Units.MassFlow.Unit.BaseUnit. The same family and fallback are
        ' used for the O2 injection, steam, load and by-product flow rates.
        Dim myAirInjectionFlowrateUnit As Units.MassFlow.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.AirInjectionFlowrate)
        If myAirInjectionFlowrateUnit Is Nothing Then myAirInjectionFlowrateUnit = Units.MassFlow.Unit.BaseUnit

        ' Absolute humidity comes from the AirSteam.Units.Humidity family rather than the general
        ' Units namespace. Its fallback and its later feed call come from AirSteam as well, and
        ' that feed call, HumidityLibrary.FeedHumidityToCombobox, takes no base-unit argument.
        Dim myAirInjectionAbosoluteHumidityUnit As AirSteam.Units.Humidity.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.AirInjectionAbsoluteHumidity)
        If myAirInjectionAbosoluteHumidityUnit Is Nothing Then myAirInjectionAbosoluteHumidityUnit = AirSteam.Units.Humidity.Unit.BaseUnit

        ' The O2 injection locals hold units even though their names omit the Unit suffix. They
        ' are later passed as the selection for UcCoolO2InjectionTemperature and
        ' UcCoolO2InjectionFlowrate.
        Dim myO2InjectionTemperature As Units.Temperature.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.O2InjectionTemperature)
        If myO2InjectionTemperature Is Nothing Then myO2InjectionTemperature = Units.Temperature.Unit.BaseUnit

        Dim myO2InjectionFlowrate As Units.MassFlow.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.O2InjectionFlowrate)
        If myO2InjectionFlowrate Is Nothing Then myO2InjectionFlowrate = Units.MassFlow.Unit.BaseUnit

        ' The steam flow rate, pressure and superheat units are resolved together here, and their
        ' combos are later fed in the same order.
        Dim mySteamFlowrateUnit As Units.MassFlow.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.SteamFlowrate)
        If mySteamFlowrateUnit Is Nothing Then mySteamFlowrateUnit = Units.MassFlow.Unit.BaseUnit
        Dim mySteamPressureUnit As Units.Pressure.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.SteamPressure)
        If mySteamPressureUnit Is Nothing Then mySteamPressureUnit = Units.Pressure.Unit.Baseunit
        ' Superheat is a temperature difference, so it uses the DeltaTemperature family and its
        ' BaseUnit instead of the absolute Temperature family.
        Dim mySteamSuperheatUnit As Units.DeltaTemperature.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.SteamSuperheat)
        If mySteamSuperheatUnit Is Nothing Then mySteamSuperheatUnit = Units.DeltaTemperature.Unit.BaseUnit
        ' The other energy source is expressed as a heat load, so it shares the HeatLoad family
        ' with rated power and the losses.
        Dim myOtherEnergySourceUnit As Units.HeatLoad.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.OtherEnergySource)
        If myOtherEnergySourceUnit Is Nothing Then myOtherEnergySourceUnit = Units.HeatLoad.Unit.BaseUnit

        ' Fusing latent heat uses the LatentHeat family, the same family used for material energy
        ' released and by-product fusing latent heat.
        Dim myFusingLatentHeatUnit As Units.LatentHeat.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.FusingLatentHeat)
        If myFusingLatentHeatUnit Is Nothing Then myFusingLatentHeatUnit = Units.LatentHeat.Unit.BaseUnit

        Dim myFusingTemperatureUnit As Units.Temperature.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.FusingTemperature)
        If myFusingTemperatureUnit Is Nothing Then myFusingTemperatureUnit = Units.Temperature.Unit.BaseUnit

        ' The inlet and outlet load quantities come in pairs: flow rate, temperature and Cp each
        ' have separate In and Out keys, so each field of a pair keeps its own unit.
        Dim myLoadFlowrateInUnit As Units.MassFlow.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.LoadFlowrateIn)
        If myLoadFlowrateInUnit Is Nothing Then myLoadFlowrateInUnit = Units.MassFlow.Unit.BaseUnit
        Dim myLoadFlowrateOutUnit As Units.MassFlow.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.LoadFlowrateOut)
        If myLoadFlowrateOutUnit Is Nothing Then myLoadFlowrateOutUnit = Units.MassFlow.Unit.BaseUnit

        Dim myTemperatureInUnit As Units.Temperature.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.TemperatureIn)
        If myTemperatureInUnit Is Nothing Then myTemperatureInUnit = Units.Temperature.Unit.BaseUnit
        Dim myTemperatureOutUnit As Units.Temperature.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.TemperatureOut)
        If myTemperatureOutUnit Is Nothing Then myTemperatureOutUnit = Units.Temperature.Unit.BaseUnit
        ' Cp values use the SpecificHeat family. Both CpIn and CpOut fall back to
        ' Units.SpecificHeat.Unit.BaseUnit independently of each other.
        Dim myCpInUnit As Units.SpecificHeat.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.CpIn)
        If myCpInUnit Is Nothing Then myCpInUnit = Units.SpecificHeat.Unit.BaseUnit
        Dim myCpOutUnit As Units.SpecificHeat.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.CpOut)
        If myCpOutUnit Is Nothing Then myCpOutUnit = Units.SpecificHeat.Unit.BaseUnit

        ' Material energy released uses LatentHeat rather than HeatLoad, so its combo is fed with
        ' the LatentHeat base unit.
        Dim myMaterialEnergyReleasedUnit As Units.LatentHeat.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.MaterialEnergyReleased)
        If myMaterialEnergyReleasedUnit Is Nothing Then myMaterialEnergyReleasedUnit = Units.LatentHeat.Unit.BaseUnit

        ' The by-product units start here, each looked up under its own ByProduct key, and each
        ' falls back to its family base unit when the controller returns Nothing.
        Dim myByProductTemperature_FormUnit As Units.Temperature.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.ByProductTemperature_Form)
        If myByProductTemperature_FormUnit Is Nothing Then myByProductTemperature_FormUnit = Units.Temperature.Unit.BaseUnit

        Dim myByProductSpecificHeatSolidUnit As Units.SpecificHeat.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.ByProductSpecificHeatSolid)
        If myByProductSpecificHeatSolidUnit Is Nothing Then myByProductSpecificHeatSolidUnit = Units.SpecificHeat.Unit.BaseUnit

        Dim myByProductFlowrate_FormUnit As Units.MassFlow.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.ByProductFlowrate_Form)
        If myByProductFlowrate_FormUnit Is Nothing Then myByProductFlowrate_FormUnit = Units.MassFlow.Unit.BaseUnit

        Dim myByProductFusingLatentHeatUnit As Units.LatentHeat.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.ByProductFusingLatentHeat)
        If myByProductFusingLatentHeatUnit Is Nothing Then myByProductFusingLatentHeatUnit = Units.LatentHeat.Unit.BaseUnit

        Dim myByProductFusingTemperatureOutletUnit As Units.Temperature.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.ByProductTemperature_Form)
        If myByProductTemperature_FormUnit Is Nothing Then myByProductTemperature_FormUnit = Units.Temperature.Unit.BaseUnit

        Dim myByProductSpecificHeatOutletUnit As Units.SpecificHeat.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.ByProductSpecificHeatOutlet)
        If myByProductSpecificHeatOutletUnit Is Nothing Then myByProductSpecificHeatOutletUnit = Units.SpecificHeat.Unit.BaseUnit


        ' The wall surface uses the Surface family. Its resolved unit is fed into
        ' UcCoolWallsTotalAverageSurfaceUnit, a control whose name differs from the enum key
        ' WallsCoveringSurface.
        Dim myWallsCoveringSurfaceUnit As Units.Surface.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.WallsCoveringSurface)
        If myWallsCoveringSurfaceUnit Is Nothing Then myWallsCoveringSurfaceUnit = Units.Surface.Unit.Baseunit

        ' The wall average and wall ambient temperatures use separate keys,
        ' WallsAverageTemperatureSurface and WallsAmbientTemperature. Each one's fallback is
        ' Units.Temperature.Unit.BaseUnit.
        Dim myWallsAverageTempetureSurfaceUnit As Units.Temperature.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.WallsAverageTemperatureSurface)
        If myWallsAverageTempetureSurfaceUnit Is Nothing Then myWallsAverageTempetureSurfaceUnit = Units.Temperature.Unit.BaseUnit

        Dim myWallsAmbiantTempetureSurfaceUnit As Units.Temperature.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.WallsAmbientTemperature)
        If myWallsAmbiantTempetureSurfaceUnit Is Nothing Then myWallsAmbiantTempetureSurfaceUnit = Units.Temperature.Unit.BaseUnit

        ' The opening's surface and its inside and ambient temperatures follow the same
        ' lookup-then-fallback pattern as the wall entries.
        Dim myOpeningSurfaceUnit As Units.Surface.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.OpeningSurface)
        If myOpeningSurfaceUnit Is Nothing Then myOpeningSurfaceUnit = Units.Surface.Unit.Baseunit

        Dim myOpeningTemperatureInsideUnit As Units.Temperature.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.OpeningTemperatureInside)
        If myOpeningTemperatureInsideUnit Is Nothing Then myOpeningTemperatureInsideUnit = Units.Temperature.Unit.BaseUnit

        Dim myOpeningAmbientTemperatureUnit As Units.Temperature.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.OpeningAmbientTemperature)
        If myOpeningAmbientTemperatureUnit Is Nothing Then myOpeningAmbientTemperatureUnit = Units.Temperature.Unit.BaseUnit

        ' The flue gas temperature and pressure are resolved under their _Form keys. Only the
        ' temperature is later fed, into UcCoolFluegasTemperature.
        Dim myFluegasTemperature_FormUnit As Units.Temperature.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.FluegasTemperature_Form)
        If myFluegasTemperature_FormUnit Is Nothing Then myFluegasTemperature_FormUnit = Units.Temperature.Unit.BaseUnit

        Dim myFluegasPressure_FormUnit As Units.Pressure.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.FluegasPressure_Form)
        If myFluegasPressure_FormUnit Is Nothing Then myFluegasPressure_FormUnit = Units.Pressure.Unit.Baseunit

        ' Four HeatLoad units cover the flue gas losses: TotalLosses, LossesFromCO, LossesFromH2
        ' and TotalLossesFromFlueGases. The last of these is fed into ucCoolFluegasesHeatLosses,
        ' while TotalLosses goes to UcCoolFluegasesTotalLosses.
        Dim myTotalLossesUnit As Units.HeatLoad.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.TotalLosses)
        If myTotalLossesUnit Is Nothing Then myTotalLossesUnit = Units.HeatLoad.Unit.BaseUnit

        Dim myLossesFromCOUnit As Units.HeatLoad.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.LossesFromCO)
        If myLossesFromCOUnit Is Nothing Then myLossesFromCOUnit = Units.HeatLoad.Unit.BaseUnit

        Dim myLossesFromH2Unit As Units.HeatLoad.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.LossesFromH2)
        If myLossesFromH2Unit Is Nothing Then myLossesFromH2Unit = Units.HeatLoad.Unit.BaseUnit

        Dim myTotalLossesFromFluegasesUnit As Units.HeatLoad.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.TotalLossesFromFlueGases)
        If myTotalLossesFromFluegasesUnit Is Nothing Then myTotalLossesFromFluegasesUnit = Units.HeatLoad.Unit.BaseUnit

        ' Humidity in and out use the DryWet family, not the AirSteam humidity family used for air
        ' injection, so they are fed through UnitsHelper with Units.DryWet.Unit.BaseUnit.
        Dim myHumidityInUnit As Units.DryWet.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.HumidityIn)
        If myHumidityInUnit Is Nothing Then myHumidityInUnit = Units.DryWet.Unit.BaseUnit

        Dim myHumidityOutUnit As Units.DryWet.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.HumidityOut)
        If myHumidityOutUnit Is Nothing Then myHumidityOutUnit = Units.DryWet.Unit.BaseUnit

        ' The flue gas O2, CO, CO2, H2 and H2O fractions also use DryWet units. Their combos are
        ' fed below before their controls are made read-only.
        Dim myFluegasO2Unit As Units.DryWet.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.FluegasO2)
        If myFluegasO2Unit Is Nothing Then myFluegasO2Unit = Units.DryWet.Unit.BaseUnit

        ' CO is keyed separately from LossesFromCO. One holds the unit for a gas fraction and the
        ' other holds a heat-load unit for a loss.
        Dim myFluegasCOUnit As Units.DryWet.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.FluegasCO)
        If myFluegasCOUnit Is Nothing Then myFluegasCOUnit = Units.DryWet.Unit.BaseUnit

        Dim myFluegasCO2Unit As Units.DryWet.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.FluegasCO2)
        If myFluegasCO2Unit Is Nothing Then myFluegasCO2Unit = Units.DryWet.Unit.BaseUnit

        ' H2 and H2O are the last two DryWet lookups. Their fallbacks complete the set of five
        ' flue gas composition units.
        Dim myFluegasH2Unit As Units.DryWet.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.FluegasH2)
        If myFluegasH2Unit Is Nothing Then myFluegasH2Unit = Units.DryWet.Unit.BaseUnit

        Dim myFluegasH2OUnit As Units.DryWet.Unit = mobjController.GetDirectFurnaceUnits(enumDirectFurnace.FluegasH2O)
        If myFluegasH2OUnit Is Nothing Then myFluegasH2OUnit = Units.DryWet.Unit.BaseUnit

        'Temperature
        UnitsHelper.FeedUnitsToComboBox(UcCoolFurnaceTemperature.ComboBox1, Units.Temperature.Unit.BaseUnit, 0, myTemperatureUnit)

        'Air Injection Temperature 
        UnitsHelper.FeedUnitsToComboBox(UcCoolAirInjectionTemperature.ComboBox1, Units.Temperature.Unit.BaseUnit, 0, myAitInjectionTemperatureUnit)

        'Air Injection Flowrate 
        UnitsHelper.FeedUnitsToComboBox(UcCoolAirInjectionFlowrate.ComboBox1, Units.MassFlow.Unit.BaseUnit, 0, myAirInjectionFlowrateUnit)

        'O2 Injection  Temperature
        UnitsHelper.FeedUnitsToComboBox(UcCoolO2InjectionTemperature.ComboBox1, Units.Temperature.Unit.BaseUnit, 0, myO2InjectionTemperature)

        'O2 Injection  Flowrate
        UnitsHelper.FeedUnitsToComboBox(UcCoolO2InjectionFlowrate.ComboBox1, Units.MassFlow.Unit.BaseUnit, 0, myO2InjectionFlowrate)

        'Air Injection Absolute Humidity
        AirSteam.Units.HumidityLibrary.FeedHumidityToCombobox(UcCoolAirInjectionAbsoluteHumidity.ComboBox1, 0, myAirInjectionAbosoluteHumidityUnit)

        'Electric Power 
        UnitsHelper.FeedUnitsToComboBox(ucCoolElectricRatedPowerUnit.ComboBox1, Units.HeatLoad.Unit.BaseUnit, 0, myElectricPowerRatedPowerUnit)

        'Steam flowrate 
        UnitsHelper.FeedUnitsToComboBox(UcCoolSteamFlowrate.ComboBox1, Units.MassFlow.Unit.BaseUnit, 0, mySteamFlowrateUnit)

        'Steam Pressure 
        UnitsHelper.FeedUnitsToComboBox(UcCoolSteamPressure.ComboBox1, Units.Pressure.Unit.Baseunit, 0, mySteamPressureUnit)

        'Steam Superheat 
        UnitsHelper.FeedUnitsToComboBox(UcCoolSteamSuperheat.ComboBox1, Units.DeltaTemperature.Unit.BaseUnit, 0, mySteamSuperheatUnit)

        'Other Energy Source
        UnitsHelper.FeedUnitsToComboBox(UcCoolOtherEnergyUnit.ComboBox1, Units.HeatLoad.Unit.BaseUnit, 0, myOtherEnergySourceUnit)

        'Fusing Latent Heat
        UnitsHelper.FeedUnitsToComboBox(UcCoolFusingLatentHeat.ComboBox1, Units.LatentHeat.Unit.BaseUnit, 0, myFusingLatentHeatUnit)

        'Fusing Temperature
        UnitsHelper.FeedUnitsToComboBox(UcCoolFusingTemperature.ComboBox1, Units.Temperature.Unit.BaseUnit, 0, myFusingTemperatureUnit)

        'Load Flowrate In
        UnitsHelper.FeedUnitsToComboBox(UcCoolLoadFlowrateIn.ComboBox1, Units.MassFlow.Unit.BaseUnit, 0, myLoadFlowrateInUnit)

        'Load Flowrate Out
        UnitsHelper.FeedUnitsToComboBox(UcCoolLoadFlowrateOut.ComboBox1, Units.MassFlow.Unit.BaseUnit, 0, myLoadFlowrateOutUnit)

        'Temperature In
        UnitsHelper.FeedUnitsToComboBox(UcCoolTemperatureIn.ComboBox1, Units.Temperature.Unit.BaseUnit, 0, myTemperatureInUnit)

        'Temperature out
        UnitsHelper.FeedUnitsToComboBox(UcCoolTemperatureOut.ComboBox1, Units.Temperature.Unit.BaseUnit, 0, myTemperatureOutUnit)

        'Cp In
        UnitsHelper.FeedUnitsToComboBox(UcCoolCpIn.ComboBox1, Units.SpecificHeat.Unit.BaseUnit, 0, myCpInUnit)

        'Cp out
        UnitsHelper.FeedUnitsToComboBox(UcCoolCpOut.ComboBox1, Units.SpecificHeat.Unit.BaseUnit, 0, myCpOutUnit)

        'Material Energy Released
        UnitsHelper.FeedUnitsToComboBox(UcCoolMaterialEnergyReleased.ComboBox1, Units.LatentHeat.Unit.BaseUnit, 0, myMaterialEnergyReleasedUnit)

        'Humidity In
        UnitsHelper.FeedUnitsToComboBox(UcCoolHumidityIn.ComboBox1, Units.DryWet.Unit.BaseUnit, 0, myHumidityInUnit)

        'Humidity Out
        UnitsHelper.FeedUnitsToComboBox(UcCoolHumidityOut.ComboBox1, Units.DryWet.Unit.BaseUnit, 0, myHumidityOutUnit)

        'Walls Covering Surface
        UnitsHelper.FeedUnitsToComboBox(UcCoolWallsTotalAverageSurfaceUnit.ComboBox1, Units.Surface.Unit.Baseunit, 0, myWallsCoveringSurfaceUnit)

        'Walls Average Temperature Surface
        UnitsHelper.FeedUnitsToComboBox(UcCoolWallsAverageTemperatureSurfaceUnit.ComboBox1, Units.Temperature.Unit.BaseUnit, 0, myWallsAverageTempetureSurfaceUnit)

        'Walls Ambiant Temperature
        UnitsHelper.FeedUnitsToComboBox(UcCoolWallsAmbientTemperatureUnit.ComboBox1, Units.Temperature.Unit.BaseUnit, 0, myWallsAmbiantTempetureSurfaceUnit)

        'Fluegas Temperature(Form)
        UnitsHelper.FeedUnitsToComboBox(UcCoolFluegasTemperature.ComboBox1, Units.Temperature.Unit.BaseUnit, 0, myFluegasTemperature_FormUnit)

        'Fluegases Total Losses
        UnitsHelper.FeedUnitsToComboBox(UcCoolFluegasesTotalLosses.ComboBox1, Units.HeatLoad.Unit.BaseUnit, 0, myTotalLossesUnit)

        'Fluegases Heat Losses
        UnitsHelper.FeedUnitsToComboBox(ucCoolFluegasesHeatLosses.ComboBox1, Units.HeatLoad.Unit.BaseUnit, 0, myTotalLossesFromFluegasesUnit)

        'Fluegases CO Losses         
        UnitsHelper.FeedUnitsToComboBox(UcCoolFluegasesCOLosses.ComboBox1, Units.HeatLoad.Unit.BaseUnit, 0, myLossesFromCOUnit)

        'Fluegases H2 Losses
        UnitsHelper.FeedUnitsToComboBox(UcCoolFluegasesH2Losses.ComboBox1, Units.HeatLoad.Unit.BaseUnit, 0, myLossesFromH2Unit)

        'Fluegas O2
        UnitsHelper.FeedUnitsToComboBox(UcCoolFluegasO2.ComboBox1, Units.DryWet.Unit.BaseUnit, 0, myFluegasO2Unit)

        'Fluegas CO
        UnitsHelper.FeedUnitsToComboBox(UcCoolFluegasCO.ComboBox1, Units.DryWet.Unit.BaseUnit, 0, myFluegasCOUnit)

        'Fluegas CO2
        UnitsHelper.FeedUnitsToComboBox(UcCoolFluegasCO2.ComboBox1, Units.DryWet.Unit.BaseUnit, 0, myFluegasCO2Unit)

        'Fluegas H2
        UnitsHelper.FeedUnitsToComboBox(UcCoolFluegasH2.ComboBox1, Units.DryWet.Unit.BaseUnit, 0, myFluegasH2Unit)

        'Fluegas H20
        UnitsHelper.FeedUnitsToComboBox(UcCoolFluegasH2O.ComboBox1, Units.DryWet.Unit.BaseUnit, 0, myFluegasH2OUnit)

        ' This runs after all the combo boxes have been fed, so the flue gas composition controls
        ' are filled with units first and only then have ReadOnly set on the whole UcCool control.
        UcCoolFluegasO2.ReadOnly = True
        UcCoolFluegasCO.ReadOnly = True
        UcCoolFluegasCO2.ReadOnly = True
        UcCoolFluegasH2.ReadOnly = True
        UcCoolFluegasH2O.ReadOnly = True

        ' Disables only the unit combo box of the operating-hours control, which receives no
        ' FeedUnitsToComboBox call in this method. The control itself is not made read-only here.
        UcCoolOperatingHours.ComboBox1.Enabled = False
    End Sub

End Class
End Namespace
