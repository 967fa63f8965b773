' Declares what boilers and water heaters share for combustion: a BoilerCombustion, a fuel, a
' usage flag and a ratio calculation.
Imports GalviNor.Combustion
Imports GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System
Imports GalviNor.Units
Imports System.Xml.Serialization

Namespace Boiler_Room.Boilerroom_System


    <CLSCompliant(True)>
    Public Interface IBoilerCombustionEquipment
        Inherits IEconomizerConnector

        Property Combustion() As BoilerCombustion
        ''' <summary>
        ''' XmlIgnore keeps Fuel, typed as an interface, out of XML serialization.
        ''' </summary>
        <XmlIgnore()>
        Property Fuel() As Combustion.Fuel.IFuel

        ReadOnly Property IsUsingCombustion() As Boolean
        Sub CalculateFuelPropertyRatios(Optional EconomizerFlueGasTemperature As Temperature = Nothing)
    End Interface

End Namespace
