' Declares one furnace opening by its surface, inside and ambient temperatures, convection
' coefficient, form factor, share of time open and an Index.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Units
Imports System.Xml.Serialization

Namespace ThermalEquipment.Direct_Furnace
    <XmlInclude(GetType(DirectFurnaceOpening))>
    <CLSCompliant(True)> Public Interface IDirectFurnaceOpening
        Inherits IValidateEquipment, ICloneable
        Property OpeningSurface() As Surface
        Property TemperatureInside() As Temperature
        Property AmbientTemperature() As Temperature
        Property ConvectionCoefficient() As Decimal
        Property EmissivityEnum() As enumEmissivity
        ''' <summary>
        ''' Obsolete, so each use compiles with a warning; EmissivityEnum above is the emissivity
        ''' input without that attribute.
        ''' </summary>
        <Obsolete> Property Emissivity() As Decimal
        Property FormFactor() As Decimal
        Property PercentageTimeOpen() As Decimal
        Property Index() As Integer
        ReadOnly Property Isvalid() As Boolean

    End Interface
End Namespace
