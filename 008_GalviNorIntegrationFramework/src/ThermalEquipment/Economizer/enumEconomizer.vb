' Numbers the fields shown for a fluegas economizer: fluegas inlet state, energy available above
' and below the dewpoint, heat recovered, outlet temperature, remaining energy and the process
' stream.
Imports GalviNor.Integration.LanguageResources
Imports System.ComponentModel
Imports System.Xml.Serialization


Namespace ThermalEquipment.Economizer
    ''' <summary>
    ''' XmlType gives the type the XML name enumFurnaceEconomizer, so serialized data uses that name
    ''' rather than enumEconomizer.
    ''' </summary>
    <CLSCompliant(True)> <XmlType(TypeName:="enumFurnaceEconomizer")> Public Enum enumEconomizer
        ''' <summary>
        ''' Only this first member has a Description; the rest carry just a LocalizedDescription
        ''' resource key.
        ''' </summary>
        <Description("Inlet temperature")>
        <LocalizedDescription("Temperature", GetType(CILResources_Parameter))>
        FluegasInletTemperature = 0
        <LocalizedDescription("MassFlow", GetType(CILResources_Parameter))>
        FluegasFlowrate = 1
        <LocalizedDescription("WaterDewpoint", GetType(CILResources_Parameter))>
        FluegasWaterDewpoint = 2
        <LocalizedDescription("EnergyAvailableAboveDewpoint", GetType(CILResources_Parameter))>
        EnergyAvailableAboveDewpoint = 3
        <LocalizedDescription("EnergyAvailableBelowDewpoint", GetType(CILResources_Parameter))>
        EnergyAvailableBelowDewpoint = 4
        <LocalizedDescription("TotalEnergyAvailable", GetType(CILResources_Parameter))>
        TotalEnergyAvailableInFluegas = 5
        <LocalizedDescription("HeatRecoveredAboveDewpoint", GetType(CILResources_Parameter))>
        HeatRecoveredAboveDewpoint = 6
        <LocalizedDescription("HeatRecoveredBelowDewpoint", GetType(CILResources_Parameter))>
        HeatRecoveredBelowDewpoint = 7
        <LocalizedDescription("OutletTemperature", GetType(CILResources_Parameter))>
        FluegasOutletTemperature = 8
        <LocalizedDescription("RemainingEnergyAvailable", GetType(CILResources_Parameter))>
        RemainingEnergyAvailable = 9
        <LocalizedDescription("ProcessStreamInitialTemperature", GetType(CILResources_Parameter))>
        ProcessStreamInitialTemperature = 10
        <LocalizedDescription("ProcessStreamFinalTemperature", GetType(CILResources_Parameter))>
        ProcessStreamFinalTemperature = 11
        ''' <summary>
        ''' ProcessStreamFlowrate shares the MassFlow key with FluegasFlowrate, so both resolve to
        ''' the same localized label.
        ''' </summary>
        <LocalizedDescription("MassFlow", GetType(CILResources_Parameter))>
        ProcessStreamFlowrate = 12
    End Enum

End Namespace
