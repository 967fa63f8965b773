' Declares one extra material fed into a direct furnace: its type, flow, inlet temperature,
' humidity, specific heat, fusion data, reacting share, released energy and gases, and the share
' left in the final product. ResetFusionInformation is declared beside IsFusing and the two fusion
' properties, and its effect is left to the implementer.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Units
Imports System.Xml.Serialization

Namespace ThermalEquipment.Direct_Furnace
    <XmlInclude(GetType(DirectFurnaceAdditionalMaterialInformation))>
    <CLSCompliant(True)> Public Interface IDirectFurnaceAdditionalMaterialInformation
        Inherits IValidateEquipment
        Property Description() As String
        Property MaterialType() As enumFurnaceMaterialType
        Property IsFusing() As Boolean
        Property FusingLatentHeat() As LatentHeat
        Property FusingTemperature() As Temperature
        Property Flowrate() As MassFlow
        Property TemperatureIn() As Temperature
        Property Humidity() As DryWet
        Property Cp() As SpecificHeat
        Property ReactingPercentage() As Decimal
        Property EnergyReleased() As LatentHeat
        Property PercentageFoundInFinalProduct() As Decimal
        Property COReleased As Decimal
        Property CO2Released As Decimal
        Property O2Released As Decimal
        ReadOnly Property IsValid() As Boolean
        Sub ResetFusionInformation()
    End Interface
End Namespace
