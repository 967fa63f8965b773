' Names the result categories a thermal equipment calculation can report, from production and
' energy consumption through available energy, losses, CO2 emissions and annual cost to
' preheating. Every member has an XmlEnum name, so the XML text is fixed by the attribute and
' stays the same if a member is renamed.
Imports System.ComponentModel
Imports GalviNor.Integration.LanguageResources
Imports System.Xml.Serialization

Namespace ThermalEquipment.Direct_Furnace
    <CLSCompliant(True)> Public Enum enumThermalEquipmentResults
        ''' <summary>
        ''' Only Production carries Description and LocalizedDescription, so a label lookup on any
        ''' other member finds no attribute.
        ''' </summary>
        <[Description]("Production")>
        <XmlEnum("Production")>
        <LocalizedDescription("Production", GetType(CILResources_Parameter))>
        Production = 0
        <XmlEnum("EnergyConsumption")>
        EnergyConsumption = 1
        <XmlEnum("SpecificEnergyConsumption")>
        SpecificEnergyConsumption = 2
        <XmlEnum("EnergyConsumptionPerSource")>
        EnergyConsumptionPerSource = 3
        <XmlEnum("EnergyRequiredForProcessing")>
        EnergyRequiredForProcessing = 4
        <XmlEnum("EnergyUsageEfficiency")>
        EnergyUsageEfficiency = 5
        <XmlEnum("HeatRecovered")>
        HeatRecovered = 6
        <XmlEnum("EnergyAvailableTotal")>
        EnergyAvailableTotal = 7
        <XmlEnum("EnergyAvailableFlueGases")>
        EnergyAvailableFlueGases = 8
        <XmlEnum("EnergyAvailableProduct")>
        EnergyAvailableProduct = 9
        <XmlEnum("EnergyAvailableByProduct")>
        EnergyAvailableByProduct = 10
        <XmlEnum("EnergyAvailableCoolingCircuit")>
        EnergyAvailableCoolingCircuit = 11
        <XmlEnum("WallsLosses")>
        WallsLosses = 12
        <XmlEnum("OpeningsLosses")>
        OpeningsLosses = 13
        <XmlEnum("CO2Emissions")>
        CO2Emissions = 14
        ''' <summary>
        ''' The XML name begins with a lower-case s, matching the member, so stored files must use
        ''' exactly specificCO2Emissions.
        ''' </summary>
        <XmlEnum("specificCO2Emissions")>
        specificCO2Emissions = 15
        <XmlEnum("EnergyAnnualCost")>
        EnergyAnnualCost = 16
        <XmlEnum("EnergyAnnualCostPerSource")>
        EnergyAnnualCostPerSource = 17
        <XmlEnum("AirPreheating")>
        AirPreheating = 18
        <XmlEnum("LoadPreheating")>
        LoadPreheating = 19
    End Enum

End Namespace
