' Refrigeration summary rows numbered None = 0 to ElectricityCO2Emissions = 11; the XmlType name
' keeps this enum apart from Compression.enumResultsSummary when serialized.
Imports System.Xml.Serialization

Namespace Refrigeration
    <XmlType(TypeName:="enumRefrigerationResultsSummary")>
    Public Enum enumResultsSummary
        None

        CoolingLoad
        COP
        MainCondenserLoad

        PowerUsageIncludingMotorEfficiency
        PowerUsageAtCompressorShaft

        HeatRecovered
        RemainingEnergyAvailable
        RemainingEnergySuperheat
        RemainingEnergyOil

        ElectricityCost
        ElectricityCO2Emissions

    End Enum
End Namespace
