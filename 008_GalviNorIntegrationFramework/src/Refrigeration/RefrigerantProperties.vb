' Converts refrigerant property lookups between psi/Celsius inputs and the kPa/Kelvin units the
' gas and liquid calculators work in. Each overload converts the known inputs, asks the matching
' calculator for one unknown property, then converts a pressure or temperature result back. A
' thrown exception returns Decimal.MaxValue. Invalid gas input returns 0.
Imports GalviNor.Physics
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Units
Imports GalviNor.Util

Namespace Refrigeration
Public Module RefrigerantProperties
    ''' <summary>
    ''' Same as Units.Temperature offset, but put here for compatibility
    ''' </summary>
    Public Const DELTA_CELSIUS_KELVIN As Decimal = 273.15D

    ''' <summary>
    ''' Calculate the Gas properties
    ''' All calculations are done in SI units
    ''' </summary>
    Public Function Calculate(ByVal Refrigerant As Physics.Refrigerants.Refrigerant,
                              ByVal knownProperties As Physics.Refrigerants.Gas.KnownProperties,
                              ByVal firstProperty As Decimal, ByVal secondProperty As Decimal,
                              ByVal unknownProperty As Physics.Refrigerants.Gas.ThermoDynamicProperty) As Decimal

        ' VB's And evaluates every operand, so all four checks always run. A zero enum value
        ' counts as "not set" and skips the calculation.
        If Refrigerant <> Physics.Refrigerants.Refrigerant.Unknown _
            And IsValidNumber(firstProperty) And IsValidNumber(secondProperty) _
            And knownProperties <> 0 And unknownProperty <> 0 Then

            Try
                Select Case knownProperties
                    ' For these pairs only the first property is a pressure. The second passes
                    ' through unchanged, so callers must supply it already in the calculator's
                    ' units.
                    Case Gas.KnownProperties.Pressure_PropLinear, Gas.KnownProperties.Pressure_PropSqrt, Gas.KnownProperties.Pressure_PropEnthalpy
                        ' Pressure arrives in psi. For example, 100 psi becomes about 689.5 kPa
                        ' before the lookup.
                        firstProperty = Pressure.Convert(firstProperty, Pressure.Unit.psi, Pressure.Unit.KiloPascal)
                    Case Gas.KnownProperties.Pressure_Temp
                        firstProperty = Pressure.Convert(firstProperty, Pressure.Unit.psi, Pressure.Unit.KiloPascal)
                        ' The temperature in the second slot is shifted by 273.15. For example, 25
                        ' °C becomes 298.15 before the lookup.
                        secondProperty = secondProperty + DELTA_CELSIUS_KELVIN
                    Case Gas.KnownProperties.Temp_Entropy
                        ' Here the temperature is the first property, so it is that one that gets
                        ' shifted.
                        firstProperty = firstProperty + DELTA_CELSIUS_KELVIN
                End Select

                Dim result As Decimal = Gas.Calculator.CalculateProperty(Refrigerant, knownProperties, firstProperty, secondProperty, unknownProperty)
                ' Only pressure and temperature results are converted back. Every other property
                ' is returned exactly as the calculator produced it.
                Select Case unknownProperty
                    Case Gas.ThermoDynamicProperty.Pressure_kPa, Gas.ThermoDynamicProperty.SaturationPressure_kPa
                        ' This is the reverse of the input conversion, so a pressure result is
                        ' reported in psi again.
                        result = Pressure.Convert(result, Pressure.Unit.KiloPascal, Pressure.Unit.psi)
                    Case Gas.ThermoDynamicProperty.Temperature_C, Gas.ThermoDynamicProperty.SaturationTemperature_C
                        ' The 273.15 offset is subtracted, undoing the shift applied to
                        ' temperature inputs.
                        result = result - DELTA_CELSIUS_KELVIN
                End Select
                Return result
            Catch ex As Exception
                ' Decimal.MaxValue marks a failure and is distinct from the 0 returned for
                ' rejected input.
                Return Decimal.MaxValue

            End Try
        End If
        ' Return Nothing on a Decimal gives 0, so invalid input reads the
        ' same as a real result of 0.
        Return Nothing
    End Function

    Public Function Calculate(ByVal Refrigerant As Physics.Refrigerants.Refrigerant,
                              ByVal knownProperties As Physics.Refrigerants.Liquid.KnownProperties,
                              ByVal firstProperty As Decimal, ByVal secondProperty As Decimal,
                              ByVal unknownProperty As Physics.Refrigerants.Liquid.ThermoDynamicProperty) As Decimal

        ' This overload has no input guard like the gas one; a caught exception gives
        ' Decimal.MaxValue, the calculators' own failure value.
        Try
            ' The liquid calculator takes the same conversions as the gas overload, but it has no
            ' Pressure_PropLinear case.
            Select Case knownProperties
                Case Liquid.KnownProperties.Pressure_PropEnthalpy, Liquid.KnownProperties.Pressure_PropSqrt
                    firstProperty = Pressure.Convert(firstProperty, Pressure.Unit.psi, Pressure.Unit.KiloPascal)
                Case Liquid.KnownProperties.Pressure_Temp
                    firstProperty = Pressure.Convert(firstProperty, Pressure.Unit.psi, Pressure.Unit.KiloPascal)
                    secondProperty = secondProperty + DELTA_CELSIUS_KELVIN
                Case Liquid.KnownProperties.Temp_Entropy
                    firstProperty = firstProperty + DELTA_CELSIUS_KELVIN
            End Select

            ' The conversions only change local copies of the values, because the parameters are
            ' passed ByVal.
            Dim result As Decimal = Liquid.Calculator.CalculateProperty(Refrigerant, knownProperties, firstProperty, secondProperty, unknownProperty)
            Select Case unknownProperty
                Case Liquid.ThermoDynamicProperty.Pressure_kPa, Liquid.ThermoDynamicProperty.SaturationPressure_kPa
                    ' A pressure result is converted from kPa back to psi for the caller.
                    result = Pressure.Convert(result, Pressure.Unit.KiloPascal, Pressure.Unit.psi)
                Case Liquid.ThermoDynamicProperty.Temperature_C, Liquid.ThermoDynamicProperty.SaturationTemperature_C
                    result = result - DELTA_CELSIUS_KELVIN
            End Select
            Return result
        Catch ex As Exception
            Return Decimal.MaxValue

        End Try
        Return Nothing
    End Function

End Module
End Namespace
