' Models a fuel whose calculated values are fixed: zero density and a higher and lower heating
' value of 1 kJ/kg each. Its CO2 ratio is not derived but is whatever ratio was assigned to the
' instance. Both constructors set the custom-CO2 flag, and the copy constructor carries over the
' name plus cloned CO2 and cost values.
Imports GalviNor.Units

Namespace Fuel

    ''' <summary>
    ''' Your dream come true: a fuel that does not consume oxygen or produce waste streams
    ''' </summary>
    Public NotInheritable Class ElectricFuel : Inherits AFuel
        Public Overrides Function CalculateCO2Emissions() As Co2Ratio
            ' Sets the flag again on every call, then returns the stored ratio unchanged.
            MyBase.HasCustomCO2 = True
            Return Me.CO2 'customized value
        End Function
        Public Overrides Function CalculateDensity() As Density
            Return New Density(0D, Density.Unit.GramsPerCubicCentimeter)
        End Function
        Public Overrides Function CalculateHHV() As LatentHeat
            Return New LatentHeat(1D, LatentHeat.Unit.KiloJouleKilo)
        End Function
        Public Overrides Function CalculateLHV() As LatentHeat
            Return New LatentHeat(1D, LatentHeat.Unit.KiloJouleKilo)
        End Function
        Public Overrides Function Clone() As Object
            Return New ElectricFuel(Me)
        End Function
        Public Sub New()
            MyBase.HasCustomCO2 = True
        End Sub
        Public Sub New(ByVal value As ElectricFuel)
            Me.New()
            ' A Nothing argument gives a default instance with only the custom-CO2 flag set;
            ' otherwise the source must have CO2 and Cost assigned, since both are cloned.
            If value Is Nothing = False Then
                Me.Name = value.Name
                Me.CO2 = CType(value.CO2.Clone(), Co2Ratio)
                Me.Cost = CType(value.Cost.Clone(), EnergyCost)
            End If
        End Sub
    End Class
End Namespace
