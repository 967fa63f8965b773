' Holds calculated water-heater results in two value types: per-unit figures (losses, fuel, flue
' gas, emissions, cost, condensate) and totals across heaters. Each has a shared Reset that builds
' a fresh instance filled with Decimal.MaxValue or Null measures. Each also has a field-by-field
' Equals that stops at the first mismatch, so a new result can be compared with a stored one. The
' per-unit structure also offers IsResultAllNull, which tests whether every figure of a given
' value is zero or Nothing; a Reset instance never passes that test.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.BaseEquipment

Imports GalviNor.Units
Namespace Boiler_Room

    Public Structure structWaterHeaterActualResults
        ''' <summary>
        ''' Recalculated is not set by Reset, so it stays False, and Equals does not compare it. Two
        ''' results that differ only in this flag therefore compare equal.
        ''' </summary>
        Public Recalculated As Boolean
        Public Efficiency As Decimal
        Public HeatLosses As Decimal
        Public DryGasLosses As Decimal
        Public LatentHeatLosses As Decimal
        Public RadiationLosses As Decimal
        Public FuelConsumptionKW As HeatLoad
        Public AnnualFuelConsumption As FuelConsumption
        Public FuelConsumptionMass As MassFlow
        Public TotalEnergyAvailableInFluegas As HeatLoad
        Public FluegasFlowRate As MassFlow
        Public FluegasWaterDewPoint As Temperature
        Public CO2Emission As MassFlow
        Public AnnualCost As Decimal
        Public Condensate As VolumeFlowLiquid

        ''' <summary>
        ''' Returns a new value rather than clearing the current one, so callers must assign it,
        ''' e.g. r = structWaterHeaterActualResults.Reset().
        ''' </summary>
        Public Shared Function Reset() As structWaterHeaterActualResults
            Dim res As New structWaterHeaterActualResults

            res.Efficiency = Decimal.MaxValue
            res.HeatLosses = Decimal.MaxValue
            res.DryGasLosses = Decimal.MaxValue
            res.LatentHeatLosses = Decimal.MaxValue
            res.RadiationLosses = Decimal.MaxValue
            res.FuelConsumptionKW = New HeatLoad(Decimal.MaxValue, HeatLoad.Unit.BaseUnit)
            res.AnnualFuelConsumption = New FuelConsumption(Decimal.MaxValue, FuelConsumption.Unit.BaseUnit)
            res.FuelConsumptionMass = New MassFlow(Decimal.MaxValue, MassFlow.Unit.BaseUnit)
            res.TotalEnergyAvailableInFluegas = New HeatLoad(Decimal.MaxValue, HeatLoad.Unit.BaseUnit)
            res.FluegasFlowRate = New MassFlow(Decimal.MaxValue, MassFlow.Unit.BaseUnit)
            res.FluegasWaterDewPoint = New Temperature(Decimal.MaxValue, Temperature.Unit.BaseUnit)
            res.CO2Emission = New MassFlow(Decimal.MaxValue, MassFlow.Unit.BaseUnit)
            res.AnnualCost = Decimal.MaxValue
            ' Condensate also gets a Density of Decimal.MaxValue and uses litres per minute,
            ' whereas the other measures use their BaseUnit.
            res.Condensate = New VolumeFlowLiquid(Decimal.MaxValue, New Density(Decimal.MaxValue), AbstractVolumeFlow.Unit.LitrePerMinute)

            Return res
        End Function

        ''' <summary>
        ''' This is Overloads, not Overrides, so Equals(Object) and boxed comparisons still use the
        ''' default ValueType equality. Measure fields on this instance must not be Nothing, because
        ''' Equals is called on each of them. Decimals compare by value, so 1.0 equals 1.00.
        ''' </summary>
        Public Overloads Function Equals(ByVal other As structWaterHeaterActualResults) As Boolean

            If Not Efficiency.Equals(other.Efficiency) Then Return False
            If Not HeatLosses.Equals(other.HeatLosses) Then Return False
            If Not DryGasLosses.Equals(other.DryGasLosses) Then Return False
            If Not LatentHeatLosses.Equals(other.LatentHeatLosses) Then Return False
            If Not RadiationLosses.Equals(other.RadiationLosses) Then Return False
            If Not FuelConsumptionKW.Equals(other.FuelConsumptionKW) Then Return False
            If Not AnnualFuelConsumption.Equals(other.AnnualFuelConsumption) Then Return False
            If Not FuelConsumptionMass.Equals(other.FuelConsumptionMass) Then Return False
            If Not TotalEnergyAvailableInFluegas.Equals(other.TotalEnergyAvailableInFluegas) Then Return False
            If Not FluegasFlowRate.Equals(other.FluegasFlowRate) Then Return False
            If Not FluegasWaterDewPoint.Equals(other.FluegasWaterDewPoint) Then Return False
            If Not CO2Emission.Equals(other.CO2Emission) Then Return False
            If Not AnnualCost.Equals(other.AnnualCost) Then Return False
            If Not Condensate.Equals(other.Condensate) Then Return False

            Return True

        End Function

        ''' <summary>
        ''' This instance method inspects only its argument, never Me. Decimal fields must be
        ''' exactly zero, and a measure counts as empty when it is Nothing or its Value is zero. A
        ''' freshly declared structure (decimals 0, measures Nothing) returns True, while a Reset
        ''' one returns False at the Efficiency check.
        ''' </summary>
        Public Function IsResultAllNull(ByVal value As structWaterHeaterActualResults) As Boolean

            If Not value.Efficiency = Decimal.Zero Then Return False
            If Not value.HeatLosses = Decimal.Zero Then Return False
            If Not value.DryGasLosses = Decimal.Zero Then Return False
            If Not value.LatentHeatLosses = Decimal.Zero Then Return False
            If Not value.RadiationLosses = Decimal.Zero Then Return False
            ' DirectCast to AMeasure exposes Value for these measure types. AndAlso
            ' short-circuits, so Value is never read from Nothing.
            If Not DirectCast(value.FuelConsumptionKW, AMeasure) Is Nothing AndAlso Not DirectCast(value.FuelConsumptionKW, AMeasure).Value = Decimal.Zero Then Return False
            If Not DirectCast(value.AnnualFuelConsumption, AMeasure) Is Nothing AndAlso Not DirectCast(value.AnnualFuelConsumption, AMeasure).Value = Decimal.Zero Then Return False
            If Not value.FuelConsumptionMass Is Nothing AndAlso Not value.FuelConsumptionMass.Value = Decimal.Zero Then Return False
            If Not DirectCast(value.TotalEnergyAvailableInFluegas, AMeasure) Is Nothing AndAlso Not DirectCast(value.TotalEnergyAvailableInFluegas, AMeasure).Value = Decimal.Zero Then Return False
            If Not value.FluegasFlowRate Is Nothing AndAlso Not value.FluegasFlowRate.Value = Decimal.Zero Then Return False
            If Not value.FluegasWaterDewPoint Is Nothing AndAlso Not DirectCast(value.FluegasWaterDewPoint, AMeasure).Value = Decimal.Zero Then Return False
            If Not value.CO2Emission Is Nothing AndAlso Not value.CO2Emission.Value = Decimal.Zero Then Return False
            If Not value.AnnualCost = Decimal.Zero Then Return False
            If Not value.Condensate Is Nothing AndAlso Not value.Condensate.Value = Decimal.Zero Then Return False
            Return True

        End Function


    End Structure

    ''' <summary>
    ''' Totals across heaters: there is no Recalculated flag and no all-null check, so only Reset
    ''' and Equals apply.
    ''' </summary>
    Public Structure structWaterHeatersTotalActualResults
        Public Property Efficiency As Decimal
        Public Property FuelConsumption As HeatLoad
        Public Property FuelFlow As MassFlow
        Public Property AnnualFuelEnergyConsumption As FuelConsumption
        Public Property EnergyAvailableInFluegas As HeatLoad
        Public Property FluegasFlow As MassFlow
        Public Property CO2Emissions As MassFlow
        Public Property AnnualFuelCost As Decimal

        Public Shared Function Reset() As structWaterHeatersTotalActualResults
            ' Only Efficiency, AnnualFuelCost and AnnualFuelEnergyConsumption get
            ' Decimal.MaxValue, and FuelConsumption is built without an explicit unit. The other
            ' measures take their type's Null value.
            Dim result As New structWaterHeatersTotalActualResults With {.Efficiency = Decimal.MaxValue,
                                                                        .FuelConsumption = HeatLoad.Null,
                                                                        .FuelFlow = MassFlow.Null,
                                                                        .AnnualFuelEnergyConsumption = New FuelConsumption(Decimal.MaxValue),
                                                                        .EnergyAvailableInFluegas = HeatLoad.Null,
                                                                        .FluegasFlow = MassFlow.Null,
                                                                        .CO2Emissions = MassFlow.Null,
                                                                        .AnnualFuelCost = Decimal.MaxValue}
            Return result
        End Function

        ''' <summary>
        ''' Overrides Object.Equals so boxed comparisons use the field-wise check. Any other
        ''' non-Nothing object is asked to compare itself with a boxed copy of Me, and Nothing gives
        ''' False.
        ''' </summary>
        Public Overrides Function Equals(obj As Object) As Boolean
            If TypeOf obj Is structWaterHeatersTotalActualResults Then
                ' CType unboxes the value, and overload resolution then picks the typed Equals
                ' below, so this is not a recursive call.
                Return Equals(CType(obj, structWaterHeatersTotalActualResults))
            Else
                Return obj IsNot Nothing AndAlso obj.Equals(Me)
            End If
        End Function
        ''' <summary>
        ''' Compares all eight properties in declaration order, returning False at the first
        ''' difference. Each measure property must be non-Nothing on this instance.
        ''' </summary>
        Public Overloads Function Equals(other As structWaterHeatersTotalActualResults) As Boolean
            If Not Efficiency.Equals(other.Efficiency) Then Return False
            If Not FuelConsumption.Equals(other.FuelConsumption) Then Return False
            If Not FuelFlow.Equals(other.FuelFlow) Then Return False
            If Not AnnualFuelEnergyConsumption.Equals(other.AnnualFuelEnergyConsumption) Then Return False
            If Not EnergyAvailableInFluegas.Equals(other.EnergyAvailableInFluegas) Then Return False
            If Not FluegasFlow.Equals(other.FluegasFlow) Then Return False
            If Not CO2Emissions.Equals(other.CO2Emissions) Then Return False
            If Not AnnualFuelCost.Equals(other.AnnualFuelCost) Then Return False
            Return True
        End Function
    End Structure
End Namespace
