' Computes a fuel's yearly energy use from its mass flow and higher heating value.
' NewFuelConsumption creates a FuelConsumption in the requested unit and sets its Value from
' CalculateCurrentValue. That method works on the object returned by Properties.Clone().
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Integration.Framework.GeneralInfo
Imports GalviNor.Units

Namespace BaseFramework
Public Module FuelConsumptionExtensions
    Public Function NewFuelConsumption(ByVal Consumption As Units.FuelConsumption, ByVal GeneralInfo As GeneralInformations, ByVal Flow As Units.MassFlow, ByVal Fuel As GalviNor.Combustion.Fuel.IFuel, ByVal Unit As Units.FuelConsumption.Unit) As Units.FuelConsumption
        Dim con As New Units.FuelConsumption(0D, Unit)
        con.Value = CalculateCurrentValue(Fuel, Flow, GeneralInfo)
        Return con
    End Function

    Public Function CalculateCurrentValue(ByVal Fuel As IFuel, Flow As MassFlow, GeneralInfo As GeneralInformations) As Decimal
        Dim properties As FuelProperties = CType(Fuel.Properties.Clone(), FuelProperties)
        Dim HHV As LatentHeat = properties.CalculateHHV()
        ' If either the heating value or the flow is not a valid number, the result is -1 as a
        ' marker. And evaluates both checks.
        If Units.UnitUtil.IsValidNumber(HHV) And Units.UnitUtil.IsValidNumber(Flow) Then
            ' The flow is read in metric tons per year and scaled by KILO_PER_TONS, so multiplying
            ' by the HHV in kJ per kilo gives kJ per year.
            Dim fq As Decimal = Flow.Value(MassFlow.Unit.MetricTonPerYear) * KILO_PER_TONS
            Return fq * HHV.Value(LatentHeat.Unit.KiloJouleKilo) '[kiloJoule/year]
        Else
            Return -1
        End If
    End Function


End Module
End Namespace
