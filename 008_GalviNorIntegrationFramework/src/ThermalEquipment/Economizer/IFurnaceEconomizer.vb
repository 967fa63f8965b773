' Declares a furnace economizer as validating NTU equipment of a given type, linked to a following
' economizer by a name string.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger.NTU
Imports GalviNor.Units
Imports System.Xml.Serialization

Namespace ThermalEquipment.Economizer
    <CLSCompliant(True)> Public Interface IFurnaceEconomizer
        Inherits IEquipment, IValidateEquipment, INTUEquipment

        Property EconomizerType As enumFurnaceEconomizerType
        Property NextEconomizer As String
        ''' <summary>
        ''' Temperatures, humidity, dewpoint and flow come in as plain Decimals, so the caller must
        ''' pass them in the units the implementer expects.
        ''' </summary>
        Function EnergyOfAStage(ByVal TargetTemperature As Decimal, ByVal StackHumidity As Decimal, ByVal Dewpoint As Decimal, ByVal StackFlow As Decimal, ByVal FlueGasTemp As Decimal) As Decimal
        Property StreamMaxTemperature() As Temperature
        Overloads Function ToString() As String
    End Interface
End Namespace
