' Numbers every field a direct furnace shows, inputs first and figures after, each with an English
' text and a resource key for its label. Inputs run from general settings (0 to 3) through
' burners, electricity, other energy, air and O2 injection, steam, load, additional materials,
' by-product, cooling circuits, walls and openings to fluegas (up to 88). The figures run from
' energy consumption (89) through fluegas, product and cost to losses, ending with TotalLosses at
' 129. Several members share one resource key or English text, so a label alone does not always
' tell them apart.
Imports GalviNor.Integration.LanguageResources
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace ThermalEquipment.Direct_Furnace
    ''' <summary>
    ''' Values are explicit and continuous from 0 to 129, so a new member placed between two others
    ''' would need a number already in use, while appending after 129 keeps every existing number.
    ''' </summary>
    <CLSCompliant(True)> Public Enum enumDirectFurnace
        ''' <summary>
        ''' This member and MaterialDescription (29) both show the English text Description but use
        ''' different resource keys, Description and MaterialDescription.
        ''' </summary>
        <Description("Description")>
        <LocalizedDescription("Description", GetType(CILResources_Parameter))>
        Description = 0
        ''' <summary>
        ''' The key Temperature is shared with FluegasTemperature_Form and
        ''' FluegasTemperature_Report, and the key Pressure on the next member is shared with both
        ''' fluegas pressure members, so these labels read alike and only their placement tells them
        ''' apart.
        ''' </summary>
        <Description("Furnace temperature")>
        <LocalizedDescription("Temperature", GetType(CILResources_Parameter))>
        FurnaceTemperature = 1
        <Description("Furnace Pressure")>
        <LocalizedDescription("Pressure", GetType(CILResources_Parameter))>
        FurnacePressure = 2
        ''' <summary>
        ''' The matching IDirectFurnace property OperatingHours is a plain Decimal, not a unit type.
        ''' </summary>
        <Description("Operating hours")>
        <LocalizedDescription("OperatingHours", GetType(CILResources_Parameter))>
        OperatingHours = 3
        ''' <summary>
        ''' Members 4 to 12 correspond by name to properties of IBurnerInformation, one burner,
        ''' rather than to IDirectFurnace.
        ''' </summary>
        <Description("Oxidizer pressure")>
        <LocalizedDescription("FuelOxidizerPressure", GetType(CILResources_Parameter))>
        FuelOxidizerPressure = 4
        ''' <summary>
        ''' Oxidizer temperature and pressure use keys starting with Fuel, yet pair by name with
        ''' OxidizerTemperature and OxidizerPressure on the burner.
        ''' </summary>
        <Description("Oxidizer temperature")>
        <LocalizedDescription("FuelOxidizerTemperature", GetType(CILResources_Parameter))>
        FuelOxidizerTemperature = 5
        <Description("Fuel temperature")>
        <LocalizedDescription("FuelTemperature", GetType(CILResources_Parameter))>
        FuelTemperature = 6
        <Description("Fuel percentage O2")>
        <LocalizedDescription("FuelPercentageO2", GetType(CILResources_Parameter))>
        FuelO2Percentage = 7
        ''' <summary>
        ''' This member pairs with the Decimal MassRatio of IBurnerInformation; with several burners
        ''' in Burners, each instance holds its own ratio.
        ''' </summary>
        <Description("Mass Ratio of Fuel over the total fuel usage")>
        <LocalizedDescription("FuelMassRatio", GetType(CILResources_Parameter))>
        FuelMassRatio = 8
        <Description("Fuel pressure")>
        <LocalizedDescription("FuelPressure", GetType(CILResources_Parameter))>
        FuelPressure = 9
        ''' <summary>
        ''' The English texts Power rating and Power usage are reused by the electric members 13 and
        ''' 14; only the resource keys differ between the fuel pair and the electric pair.
        ''' </summary>
        <Description("Power rating")>
        <LocalizedDescription("FuelBurnerRatedPower", GetType(CILResources_Parameter))>
        FuelBurnerRatedPower = 10
        <Description("Power usage")>
        <LocalizedDescription("FuelBurnerRatedPowerPercentage", GetType(CILResources_Parameter))>
        FuelBurnerRatedPowerPercentage = 11
        <Description("Humidity")>
        <LocalizedDescription("FuelHumidity", GetType(CILResources_Parameter))>
        FuelHumidity = 12
        ''' <summary>
        ''' The electric pair maps to ElectricRatedPower, a HeatLoad, and
        ''' ElectricRatedPowerPercentage, a plain Decimal, in IDirectFurnace.
        ''' </summary>
        <Description("Power rating")>
        <LocalizedDescription("ElectricRatedPower", GetType(CILResources_Parameter))>
        ElectricRatedPower = 13
        <Description("Power usage")>
        <LocalizedDescription("ElectricRatedPowerPercentage", GetType(CILResources_Parameter))>
        ElectricRatedPowerPercentage = 14
        <Description("Other Energy Source")>
        <LocalizedDescription("OtherEnergySource", GetType(CILResources_Parameter))>
        OtherEnergySource = 15
        <Description("Air temperature")>
        <LocalizedDescription("AirInjectionTemperature", GetType(CILResources_Parameter))>
        AirInjectionTemperature = 16
        <Description("Air preheating")>
        <LocalizedDescription("AirInjectionPreheating", GetType(CILResources_Parameter))>
        AirInjectionPreheating = 17
        <Description("Air pressure")>
        <LocalizedDescription("AirInjectionPressure", GetType(CILResources_Parameter))>
        AirInjectionPressure = 18
        <Description("Air absolute humidity")>
        <LocalizedDescription("AirInjectionAbsoluteHumidity", GetType(CILResources_Parameter))>
        AirInjectionAbsoluteHumidity = 19
        ''' <summary>
        ''' AirInjectionFlowrate and O2InjectionFlowrate both map to MassFlow properties, while
        ''' O2InjectionPurity maps to a plain Decimal.
        ''' </summary>
        <Description("Air flowrate")>
        <LocalizedDescription("AirInjectionFlowrate", GetType(CILResources_Parameter))>
        AirInjectionFlowrate = 20
        <Description("O2 purity")>
        <LocalizedDescription("O2InjectionPurity", GetType(CILResources_Parameter))>
        O2InjectionPurity = 21
        <Description("O2 Temperature")>
        <LocalizedDescription("O2InjectionTemperature", GetType(CILResources_Parameter))>
        O2InjectionTemperature = 22
        ''' <summary>
        ''' Because the member is Obsolete, each reference to it compiles with a warning carrying
        ''' the attached message, yet its value 23 stays taken, so later numbers do not shift.
        ''' </summary>
        <Description("O2 pressure")>
        <LocalizedDescription("O2InjectionPressure", GetType(CILResources_Parameter))>
        <Obsolete("O2 injection pressure n'est plus disponible dans DirectFurnace")>
        O2InjectionPressure = 23
        <Description("O2 flowrate")>
        <LocalizedDescription("O2InjectionFlowrate", GetType(CILResources_Parameter))>
        O2InjectionFlowrate = 24
        ''' <summary>
        ''' Members 25 to 28 match the steam properties, except that SteamProductionEfficiency
        ''' corresponds to the Decimal property named SteamEfficiency.
        ''' </summary>
        <Description("Steam flowrate")>
        <LocalizedDescription("SteamFlowrate", GetType(CILResources_Parameter))>
        SteamFlowrate = 25
        <Description("Steam pressure")>
        <LocalizedDescription("SteamPressure", GetType(CILResources_Parameter))>
        SteamPressure = 26
        <Description("Steam Superheat")>
        <LocalizedDescription("SteamSuperheat", GetType(CILResources_Parameter))>
        SteamSuperheat = 27
        <Description("Efficiency of the boiler producing the steam")>
        <LocalizedDescription("SteamProductionEfficiency", GetType(CILResources_Parameter))>
        SteamProductionEfficiency = 28
        ''' <summary>
        ''' Members 29 to 47 describe the main load; several names differ from the IDirectFurnace
        ''' properties, for example LoadFlowrateIn for FlowLoadIn and MaterialReactingPercentage for
        ''' MaterialPercentageReacting.
        ''' </summary>
        <Description("Description")>
        <LocalizedDescription("MaterialDescription", GetType(CILResources_Parameter))>
        MaterialDescription = 29
        <Description("Load type")>
        <LocalizedDescription("Type", GetType(CILResources_Parameter))>
        MaterialType = 30
        <Description("Latent heat")>
        <LocalizedDescription("MaterialFusingLatentHeat", GetType(CILResources_Parameter))>
        FusingLatentHeat = 31
        <Description("Melting point temperature")>
        <LocalizedDescription("MaterialFusingTemperature", GetType(CILResources_Parameter))>
        FusingTemperature = 32
        <Description("Load mass flow in")>
        <LocalizedDescription("LoadFlowrateIn", GetType(CILResources_Parameter))>
        LoadFlowrateIn = 33
        <Description("Load mass flow out")>
        <LocalizedDescription("LoadFlowrateOut", GetType(CILResources_Parameter))>
        LoadFlowrateOut = 34
        ''' <summary>
        ''' Preheating sits between TemperatureIn and TemperatureOut, in the same order as the
        ''' IDirectFurnace properties, and its property takes an enumFurnacePreheating value.
        ''' </summary>
        <Description("Load temperature in")>
        <LocalizedDescription("TemperatureIn", GetType(CILResources_Parameter))>
        TemperatureIn = 35
        <Description("Load preheating")>
        <LocalizedDescription("Preheating", GetType(CILResources_Parameter))>
        Preheating = 36
        <Description("Load temperature out")>
        <LocalizedDescription("TemperatureOut", GetType(CILResources_Parameter))>
        TemperatureOut = 37
        ''' <summary>
        ''' HumidityIn and HumidityOut map to DryWet properties of the same names in IDirectFurnace.
        ''' </summary>
        <Description("Fluegas Humidity in")>
        <LocalizedDescription("HumidityIn", GetType(CILResources_Parameter))>
        HumidityIn = 38
        <Description("Fluegas Humidity out")>
        <LocalizedDescription("HumidityOut", GetType(CILResources_Parameter))>
        HumidityOut = 39
        ''' <summary>
        ''' CpIn, CpOut and AdditionalMaterialCp (56) all show the English text Specific heat and
        ''' differ only in their resource keys.
        ''' </summary>
        <Description("Specific heat")>
        <LocalizedDescription("CpIn", GetType(CILResources_Parameter))>
        CpIn = 40
        <Description("Specific heat")>
        <LocalizedDescription("CpOut", GetType(CILResources_Parameter))>
        CpOut = 41
        ''' <summary>
        ''' MaterialReactingPercentage maps to a plain Decimal and MaterialEnergyReleased to a
        ''' LatentHeat on the interface.
        ''' </summary>
        <Description("Percentage of load that reacts")>
        <LocalizedDescription("MaterialPercentageReacting", GetType(CILResources_Parameter))>
        MaterialReactingPercentage = 42
        <Description("Energy released by the reacting material")>
        <LocalizedDescription("MaterialEnergyReleased", GetType(CILResources_Parameter))>
        MaterialEnergyReleased = 43
        <Description("Material loss (%)")>
        <LocalizedDescription("MaterialPercentageLost", GetType(CILResources_Parameter))>
        MaterialLossPercentage = 44
        ''' <summary>
        ''' COReleased, CO2Released and O2Released are plain Decimals in IDirectFurnace, and the
        ''' additional-material members 60 to 62 reuse these three resource keys.
        ''' </summary>
        <Description("CO produced by the material decomposition")>
        <LocalizedDescription("COReleased", GetType(CILResources_Parameter))>
        COReleased = 45
        <Description("CO2 produced by the material decomposition")>
        <LocalizedDescription("CO2Released", GetType(CILResources_Parameter))>
        CO2Released = 46
        <Description("O2 produced by the material decomposition")>
        <LocalizedDescription("O2Released", GetType(CILResources_Parameter))>
        O2Released = 47
        ''' <summary>
        ''' Members 48 to 62 describe one additional material; AdditionalMaterialDescription and
        ''' ByProductDescription (64) reuse the MaterialDescription key of the main load, and
        ''' AdditionalMaterialCategory shares the key Category with ByProductCategory (65).
        ''' </summary>
        <Description("Description")>
        <LocalizedDescription("MaterialDescription", GetType(CILResources_Parameter))>
        AdditionalMaterialDescription = 48
        <Description("Material type")>
        <LocalizedDescription("Category", GetType(CILResources_Parameter))>
        AdditionalMaterialCategory = 49
        ''' <summary>
        ''' The key AdditionalMaterialFusionCategory labels a Boolean IsFusing on
        ''' IDirectFurnaceAdditionalMaterialInformation, unlike ByProductCategory, whose property is
        ''' an enumFurnaceMaterialFusionType.
        ''' </summary>
        <Description("Material fusion")>
        <LocalizedDescription("AdditionalMaterialFusionCategory", GetType(CILResources_Parameter))>
        AdditionalMaterialIsFusing = 50
        ''' <summary>
        ''' The key MaterialFusingLatentHeat is shared by 31, 51 and 69, and
        ''' MaterialFusingTemperature by 32 and 52, while ByProductMeltingPoint (70) uses
        ''' MaterialFusionTemperature.
        ''' </summary>
        <Description("Latent heat")>
        <LocalizedDescription("MaterialFusingLatentHeat", GetType(CILResources_Parameter))>
        AdditionalMaterialFusingLatentHeat = 51
        <Description("Melting point temperature")>
        <LocalizedDescription("MaterialFusingTemperature", GetType(CILResources_Parameter))>
        AdditionalMaterialFusingTemperature = 52
        ''' <summary>
        ''' AdditionalMaterialFlowrate, AdditionalMaterialTemperature and AdditionalMaterialHumidity
        ''' match Flowrate, TemperatureIn and Humidity on
        ''' IDirectFurnaceAdditionalMaterialInformation.
        ''' </summary>
        <Description("Material mass flow")>
        <LocalizedDescription("AdditionalMaterialFlow", GetType(CILResources_Parameter))>
        AdditionalMaterialFlowrate = 53
        <Description("Material temperature in")>
        <LocalizedDescription("AdditionalMaterialTemperature", GetType(CILResources_Parameter))>
        AdditionalMaterialTemperature = 54
        <Description("Fluegas Humidity in")>
        <LocalizedDescription("AdditionalMaterialHumidity", GetType(CILResources_Parameter))>
        AdditionalMaterialHumidity = 55
        <Description("Specific heat")>
        <LocalizedDescription("AdditionalMaterialCp", GetType(CILResources_Parameter))>
        AdditionalMaterialCp = 56
        ''' <summary>
        ''' These two reuse the MaterialPercentageReacting and MaterialEnergyReleased keys of the
        ''' main load (42 and 43).
        ''' </summary>
        <Description("Percentage of load that reacts")>
        <LocalizedDescription("MaterialPercentageReacting", GetType(CILResources_Parameter))>
        AdditionalMaterialMaterialReactingPercentage = 57
        <Description("Energy released by the reacting material")>
        <LocalizedDescription("MaterialEnergyReleased", GetType(CILResources_Parameter))>
        AdditionalMaterialEnergyReactingMaterial = 58
        ''' <summary>
        ''' This member has no counterpart among the main load members; it matches
        ''' PercentageFoundInFinalProduct on IDirectFurnaceAdditionalMaterialInformation.
        ''' </summary>
        <Description("Percentage of material found in final product")>
        <LocalizedDescription("AdditionalMaterialPercentageFoundInEndProduct", GetType(CILResources_Parameter))>
        AdditionalMaterialPercentageFoundInEndProduct = 59
        <Description("CO produced by the material decomposition")>
        <LocalizedDescription("COReleased", GetType(CILResources_Parameter))>
        AdditionalMaterialCOReleased = 60
        <Description("CO2 produced by the material decomposition")>
        <LocalizedDescription("CO2Released", GetType(CILResources_Parameter))>
        AdditionalMaterialCO2Released = 61
        <Description("O2 produced by the material decomposition")>
        <LocalizedDescription("O2Released", GetType(CILResources_Parameter))>
        AdditionalMaterialO2Released = 62
        ''' <summary>
        ''' Members 63 to 71 describe the by-product; HasByProduct matches a settable Boolean in
        ''' IDirectFurnace.
        ''' </summary>
        <Description("Has byproduct")>
        <LocalizedDescription("HasByProduct", GetType(CILResources_Parameter))>
        HasByProduct = 63
        <Description("Description")>
        <LocalizedDescription("MaterialDescription", GetType(CILResources_Parameter))>
        ByProductDescription = 64
        <Description("Material category")>
        <LocalizedDescription("Category", GetType(CILResources_Parameter))>
        ByProductCategory = 65
        ''' <summary>
        ''' The _Form suffix sets these input members apart from ByProductFlowrate_Report (113) and
        ''' ByProductTemperature_Report (114), which use the different keys Flowrate and
        ''' ByProductTemperature.
        ''' </summary>
        <Description("Material temperature")>
        <LocalizedDescription("ByProductTemperature_Form", GetType(CILResources_Parameter))>
        ByProductTemperature_Form = 66
        ''' <summary>
        ''' The by-product has two specific heats, solid (67) and outlet (71), matching
        ''' ByProductHeatCapacitySolid and ByProductHeatCapacityOutlet in IDirectFurnace.
        ''' </summary>
        <Description("Product specific heat in a solid state")>
        <LocalizedDescription("ProductHeatCapacitySolid", GetType(CILResources_Parameter))>
        ByProductSpecificHeatSolid = 67
        <Description("Material mass flow")>
        <LocalizedDescription("ByProductFlowrate_Form", GetType(CILResources_Parameter))>
        ByProductFlowrate_Form = 68
        <Description("Latent heat")>
        <LocalizedDescription("MaterialFusingLatentHeat", GetType(CILResources_Parameter))>
        ByProductFusingLatentHeat = 69
        <Description("Melting point temperature")>
        <LocalizedDescription("MaterialFusionTemperature", GetType(CILResources_Parameter))>
        ByProductMeltingPoint = 70
        <Description("Product specific heat at the outlet")>
        <LocalizedDescription("ProductSpecificHeatOutlet", GetType(CILResources_Parameter))>
        ByProductSpecificHeatOutlet = 71
        ''' <summary>
        ''' Members 72 to 75 cover one cooling circuit; the description and inlet keys start with
        ''' CirculatingMaterial, while the flow and outlet keys start with CoolingCircuit.
        ''' </summary>
        <Description("Description")>
        <LocalizedDescription("CirculatingMaterialDescription", GetType(CILResources_Parameter))>
        CoolingCircuitDescription = 72
        <Description("CirculatingMaterialTemperatureIn")>
        <LocalizedDescription("CirculatingMaterialTemperatureIn", GetType(CILResources_Parameter))>
        CoolingCircuitTemperatureIn = 73
        ''' <summary>
        ''' The matching circuit property is a VolumeFlowLiquid, unlike the mass flows used for the
        ''' load and materials.
        ''' </summary>
        <Description("Flowrate")>
        <LocalizedDescription("CoolingCircuitFlowrate", GetType(CILResources_Parameter))>
        CoolingCircuitFlowrate = 74
        <Description("Circulating material temperature out")>
        <LocalizedDescription("CoolingCircuitTemperatureOut", GetType(CILResources_Parameter))>
        CoolingCircuitTemperatureOut = 75
        ''' <summary>
        ''' Members 76 to 80 describe the walls, which sit beside the settable HasWalls in
        ''' IDirectFurnace.
        ''' </summary>
        <Description("Total walls covering surface")>
        <LocalizedDescription("TotalWallsCoveringSurface", GetType(CILResources_Parameter))>
        WallsCoveringSurface = 76
        <Description("Average temperature")>
        <LocalizedDescription("AverageTemperatureTemperature", GetType(CILResources_Parameter))>
        WallsAverageTemperatureSurface = 77
        <Description("Ambiant Temperature")>
        <LocalizedDescription("AmbiantTemperature", GetType(CILResources_Parameter))>
        WallsAmbientTemperature = 78
        ''' <summary>
        ''' Suite à un caractère improuvable, cette propriétés est remplacé par WallsMaterialEmissivity
        ''' </summary>
        <Description("Walls emissivity coefficient")>
        <LocalizedDescription("WallsEmissivity", GetType(CILResources_Parameter))>
        WallsEmissivity = 79
        ''' <summary>
        ''' The wall and opening emissivity members 79 and 84 share the key WallsEmissivity and the
        ''' English text Walls emissivity coefficient; only 84 is Obsolete, so only its use raises a
        ''' compiler warning.
        ''' </summary>
        <Description("Walls convective heat transfer coefficient")>
        <LocalizedDescription("WallsConvectionCoefficient", GetType(CILResources_Parameter))>
        WallsConvectionCoefficient = 80
        ''' <summary>
        ''' Members 81 to 86 describe openings; the ambient temperature key AmbiantTemperature is
        ''' shared with WallsAmbientTemperature (78).
        ''' </summary>
        <Description("Total opening surface")>
        <LocalizedDescription("TotalOpeningSurface", GetType(CILResources_Parameter))>
        OpeningSurface = 81
        <Description("Temperature inside")>
        <LocalizedDescription("TemperatureInside", GetType(CILResources_Parameter))>
        OpeningTemperatureInside = 82
        <Description("Ambiant Temperature")>
        <LocalizedDescription("AmbiantTemperature", GetType(CILResources_Parameter))>
        OpeningAmbientTemperature = 83
        ''' <summary>
        ''' Suite à un caractère improuvable, cette propriétés est remplacé par Opening Material Emissivity
        ''' </summary>
        <Description("Walls emissivity coefficient")>
        <LocalizedDescription("WallsEmissivity", GetType(CILResources_Parameter))>
        <Obsolete>
        OpeningEmissivity = 84
        <Description("Form factor")>
        <LocalizedDescription("OpeningFormFactor", GetType(CILResources_Parameter))>
        OpeningFormFactor = 85
        ''' <summary>
        ''' OpeningPercentageTimeOpen and OpeningFormFactor map to plain Decimals on
        ''' IDirectFurnaceOpening.
        ''' </summary>
        <Description("Percentage of time that opening is open")>
        <LocalizedDescription("OpeningPercentageOpen", GetType(CILResources_Parameter))>
        OpeningPercentageTimeOpen = 86
        ''' <summary>
        ''' FluegasTemperature_Form and FluegasPressure_Form are the last inputs; from 89 onward the
        ''' members name consumption, energy, cost, emission and loss figures.
        ''' </summary>
        <Description("Temperature")>
        <LocalizedDescription("Temperature", GetType(CILResources_Parameter))>
        FluegasTemperature_Form = 87
        <Description("Pressure")>
        <LocalizedDescription("Pressure", GetType(CILResources_Parameter))>
        FluegasPressure_Form = 88
        ''' <summary>
        ''' The five consumption members 89 to 93 share the key OverallEnergyConsumption, and the
        ''' annual members 94 and 95 share OverallAnnualEnergyConsumption, so their localized labels
        ''' match within each group.
        ''' </summary>
        <Description("Overall energy consummation rate")>
        <LocalizedDescription("OverallEnergyConsumption", GetType(CILResources_Parameter))>
        OverallEnergyConsumption = 89
        <Description("Fossil fuels energy consumption")>
        <LocalizedDescription("OverallEnergyConsumption", GetType(CILResources_Parameter))>
        FossilFuelEnergyConsumption = 90
        <Description("Electricity energy consumption")>
        <LocalizedDescription("OverallEnergyConsumption", GetType(CILResources_Parameter))>
        ElectricityEnergyConsumption = 91
        <Description("Steam energy consumption")>
        <LocalizedDescription("OverallEnergyConsumption", GetType(CILResources_Parameter))>
        SteamEnergyConsumption = 92
        <Description("Energy consumption (Other)")>
        <LocalizedDescription("OverallEnergyConsumption", GetType(CILResources_Parameter))>
        OtherFuelEnergyConsumption = 93
        ''' <summary>
        ''' The annual members 94 to 98 follow the rate members 89 to 93 in the same order: overall,
        ''' fossil fuel, electricity, steam, other.
        ''' </summary>
        <Description("Overall annual energy consummation")>
        <LocalizedDescription("OverallAnnualEnergyConsumption", GetType(CILResources_Parameter))>
        OverallAnnualEnergyConsumption = 94
        <Description("Annual fossil fuel energy consumption")>
        <LocalizedDescription("OverallAnnualEnergyConsumption", GetType(CILResources_Parameter))>
        AnnualFossilFuelConsumption = 95
        <Description("Annual fossil fuel energy consumption")>
        <LocalizedDescription("Annual electricity energy consumption", GetType(CILResources_Parameter))>
        AnnualElectricityConsumption = 96
        <Description("Annual fossil fuel energy consumption")>
        <LocalizedDescription("Annual steam energy consumption", GetType(CILResources_Parameter))>
        AnnualSteamConsumption = 97
        <Description("Annual fossil fuel energy consumption")>
        <LocalizedDescription("AnnualOtherFuelEnergyConsumption", GetType(CILResources_Parameter))>
        AnnualOtherFuelConsumption = 98
        ''' <summary>
        ''' EnergyAvailableInFluegas opens the fluegas block 99 to 108, which repeats pressure and
        ''' temperature as _Report members beside the _Form inputs 87 and 88.
        ''' </summary>
        <Description("Total energy available in fluegas")>
        <LocalizedDescription("TotalEnergyAvailableInFluegas", GetType(CILResources_Parameter))>
        EnergyAvailableInFluegas = 99
        ''' <summary>
        ''' FluegasFlowrate and ByProductFlowrate_Report (113) share the key Flowrate, while
        ''' ProductFlowrate (110) has its own key, ProductMassFlow.
        ''' </summary>
        <Description("Mass rate")>
        <LocalizedDescription("Flowrate", GetType(CILResources_Parameter))>
        FluegasFlowrate = 100
        <Description("Pressure")>
        <LocalizedDescription("Pressure", GetType(CILResources_Parameter))>
        FluegasPressure_Report = 101
        <Description("Temperature")>
        <LocalizedDescription("Temperature", GetType(CILResources_Parameter))>
        FluegasTemperature_Report = 102
        <Description("Fluegas water dew point")>
        <LocalizedDescription("FluegasDewpoint", GetType(CILResources_Parameter))>
        FluegasDewpoint = 103
        ''' <summary>
        ''' The five fluegas concentration members 104 to 108 all use the text and key
        ''' Concentration, so the label alone does not name the gas.
        ''' </summary>
        <Description("Concentration")>
        <LocalizedDescription("Concentration", GetType(CILResources_Parameter))>
        FluegasO2 = 104
        <Description("Concentration")>
        <LocalizedDescription("Concentration", GetType(CILResources_Parameter))>
        FluegasCO = 105
        <Description("Concentration")>
        <LocalizedDescription("Concentration", GetType(CILResources_Parameter))>
        FluegasCO2 = 106
        <Description("Concentration")>
        <LocalizedDescription("Concentration", GetType(CILResources_Parameter))>
        FluegasH2 = 107
        <Description("Concentration")>
        <LocalizedDescription("Concentration", GetType(CILResources_Parameter))>
        FluegasH2O = 108
        ''' <summary>
        ''' EnergyAvailableInProduct (109) and EnergyAvailableInByProduct (112) each head a block of
        ''' mass rate and temperature.
        ''' </summary>
        <Description("Total energy available in product")>
        <LocalizedDescription("TotalEnergyAvailableInProduct", GetType(CILResources_Parameter))>
        EnergyAvailableInProduct = 109
        <Description("Mass rate")>
        <LocalizedDescription("ProductMassFlow", GetType(CILResources_Parameter))>
        ProductFlowrate = 110
        <Description("Product temperature")>
        <LocalizedDescription("ProductTemperature", GetType(CILResources_Parameter))>
        ProductTemperature = 111
        <Description("Total energy available in byproduct")>
        <LocalizedDescription("TotalEnergyAvailableInByProduct", GetType(CILResources_Parameter))>
        EnergyAvailableInByProduct = 112
        <Description("Mass rate")>
        <LocalizedDescription("Flowrate", GetType(CILResources_Parameter))>
        ByProductFlowrate_Report = 113
        <Description("Product temperature")>
        <LocalizedDescription("ByProductTemperature", GetType(CILResources_Parameter))>
        ByProductTemperature_Report = 114
        ''' <summary>
        ''' Co2Emissions and CO2EmissionPertonOfProduct differ in letter case, so name-based lookups
        ''' must match each name's case exactly.
        ''' </summary>
        <Description("Operating cost for production")>
        <LocalizedDescription("OperatingCost", GetType(CILResources_Parameter))>
        OperatingCostPerTonOfProduct = 115
        <Description("CO2 emmissions for production of one year")>
        <LocalizedDescription("OneYearCO2Emissions", GetType(CILResources_Parameter))>
        Co2Emissions = 116
        <Description("CO2 emissions  per ton of final product")>
        <LocalizedDescription("CO2EmissionPerTonOfProduct", GetType(CILResources_Parameter))>
        CO2EmissionPertonOfProduct = 117
        ''' <summary>
        ''' OpeningLosses (118) and TotalLossesOpenings (123) both concern openings but use
        ''' different keys, TotalOpeningLosses and TotalLossesFromopening.
        ''' </summary>
        <Description("Total openings losses")>
        <LocalizedDescription("TotalOpeningLosses", GetType(CILResources_Parameter))>
        OpeningLosses = 118
        <Description("Total energy losses from fluegases")>
        <LocalizedDescription("EnergyLeftInFluegas", GetType(CILResources_Parameter))>
        TotalLossesFromFlueGases = 119
        ''' <summary>
        ''' LossesFromCO and LossesFromH2 share the text Heat losses and the key HeatLosses, so the
        ''' label alone does not name the gas.
        ''' </summary>
        <Description("Heat losses")>
        <LocalizedDescription("HeatLosses", GetType(CILResources_Parameter))>
        LossesFromCO = 120
        <Description("Heat losses")>
        <LocalizedDescription("HeatLosses", GetType(CILResources_Parameter))>
        LossesFromH2 = 121
        ''' <summary>
        ''' HeatLossesFromFlueGases (122) sits beside TotalLossesFromFlueGases (119); their keys
        ''' differ, HeatLossesFromFlueGases and EnergyLeftInFluegas.
        ''' </summary>
        <Description("Heat losses from flue gases")>
        <LocalizedDescription("HeatLossesFromFlueGases", GetType(CILResources_Parameter))>
        HeatLossesFromFlueGases = 122
        <Description("Total losses from openings")>
        <LocalizedDescription("TotalLossesFromopening", GetType(CILResources_Parameter))>
        TotalLossesOpenings = 123
        ''' <summary>
        ''' LosseOpening and LossesCoolingCircuits (127) label a single opening or circuit, beside
        ''' the totals at 123 and 126.
        ''' </summary>
        <Description("Losses of an opening")>
        <LocalizedDescription("LosseOpening", GetType(CILResources_Parameter))>
        LosseOpening = 124
        <Description("Total radiation losses from opening")>
        <LocalizedDescription("TotalRadiationLossesFromOpening", GetType(CILResources_Parameter))>
        TotalRadiationLosses = 125
        <Description("Total losses from all the cooling circuits")>
        <LocalizedDescription("TotalLossesFromCoolingCircuits", GetType(CILResources_Parameter))>
        TotalCoolingCircuitLosses = 126
        <Description("Losses of a cooling circuit")>
        <LocalizedDescription("LosseCoolingCircuit", GetType(CILResources_Parameter))>
        LossesCoolingCircuits = 127
        <Description("Losses from the walls")>
        <LocalizedDescription("TotalLossesFromWalls", GetType(CILResources_Parameter))>
        LossesWalls = 128
        ''' <summary>
        ''' TotalLosses holds the highest value, 129, so a new member numbered 130 or above leaves
        ''' every existing number unchanged.
        ''' </summary>
        <Description("Total losses")>
        <LocalizedDescription("TotalLosses", GetType(CILResources_Parameter))>
        TotalLosses = 129
    End Enum

End Namespace
