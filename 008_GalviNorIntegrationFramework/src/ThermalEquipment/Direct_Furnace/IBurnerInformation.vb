' Declares the inputs of one furnace burner: fuel and oxidizer conditions, rated power and its
' percentage, the fuel, its mass ratio and whether combustion air is preheated. It is cloneable,
' validated through IValidateEquipment, and exposes a read-only IsValid flag.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Units
Imports System.Xml.Serialization
Imports GalviNor.Combustion.Fuel

Namespace ThermalEquipment.Direct_Furnace
    ''' <summary>
    ''' XmlInclude registers BurnerInformation so the XmlSerializer can write and read that class
    ''' where this interface type appears.
    ''' </summary>
    <XmlInclude(GetType(BurnerInformation))>
    <CLSCompliant(True)> Public Interface IBurnerInformation
        Inherits ICloneable, IValidateEquipment
        Property FuelTemperature() As Temperature
        Property FuelPressure() As Pressure
        Property O2Percentage() As DryWet
        ''' <summary>
        ''' Humidity comes from AirSteam.Units, unlike the GalviNor.Units types used elsewhere.
        ''' </summary>
        Property Humidity() As AirSteam.Units.Humidity
        Property OxidizerTemperature() As Temperature
        Property OxidizerPressure() As Pressure
        Property RatedPower() As HeatLoad
        Property RatedPowerPercentage() As Decimal
        Property Fuel() As AFuel
        Property MassRatio() As Decimal
        Property IsCombustionAirPreheating() As Boolean

        ReadOnly Property IsValid() As Boolean
    End Interface

End Namespace
