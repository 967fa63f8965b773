' Declares one furnace cooling circuit by its inlet and outlet temperatures, liquid volume flow
' and an Index. CalculateEnergy returns the circuit's heat as a HeatLoad.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Units
Imports System.Xml.Serialization

Namespace ThermalEquipment.Direct_Furnace
    <XmlInclude(GetType(DirectFurnaceCoolingCircuit))>
    <CLSCompliant(True)> Public Interface IDirectFurnaceCoolingCircuit
        Inherits IValidateEquipment

        Property TemperatureIn() As Temperature
        Property TemperatureOut() As Temperature
        Property Flowrate() As VolumeFlowLiquid
        Property Index() As Integer
        ReadOnly Property IsValid() As Boolean
        Function CalculateEnergy() As HeatLoad
    End Interface

End Namespace
