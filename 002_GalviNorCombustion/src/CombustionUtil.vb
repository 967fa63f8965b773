#Region " Option Statements "

Option Explicit On
Option Strict On
Option Infer On

#End Region

#Region " Imports "

Imports GalviNor.Combustion.Language

#End Region

''' <summary>
''' Decimal has no NaN, so the two extreme Decimal values are reserved as markers: NaN marks a
''' failed or out-of-range result, and THRESHOLD marks an invalid input. Callers test results
''' against these markers; the conversions never throw.
''' </summary>
Public Module CombustionUtil

#Region " Fields "

    ''' <summary>
    ''' Not a number constant. It is used in the calculation where a calculation result is inconsistent.
    ''' </summary>
    Friend Const NaN As Decimal = Decimal.MaxValue

    '''<summary>
    '''Lowest decimal value, treated as an invalid value.
    '''</summary>
    Friend Const THRESHOLD As Decimal = Decimal.MinValue

#End Region

#Region " Methods "

    ''' <summary>
    ''' Checks if the specified value is a valid number.
    ''' This function is used in the calculations methods.
    ''' If the number equals NaN or THRESHOLD then returns false.
    ''' </summary>
    ''' <param name="Value">Number to validate</param>
    ''' <returns>True if the value is valid false otherwise.</returns>
    ''' <remarks>Used in the calculations methods.</remarks>
    Friend Function IsValidNumber(ByVal Value As Decimal) As Boolean

        ' A real result that happens to equal Decimal.MaxValue or Decimal.MinValue is also
        ' rejected, because it cannot be told apart from a marker.
        If Value = NaN Then
            Return False
        ElseIf Value = THRESHOLD Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Checks if the specified denominator is a valid number.
    ''' This function is used in the calculations methods.
    ''' If the number is zero, NaN or THRESHOLD then returns false.
    ''' </summary>
    ''' <param name="Value">Number to validate</param>
    ''' <returns>True if the value is valid false otherwise.</returns>
    ''' <remarks>Used in the calculations methods.</remarks>
    Friend Function IsValidDenominator(ByVal Value As Decimal) As Boolean

        If Value = 0 Then
            Return False
        ElseIf Value = NaN Then
            Return False
        ElseIf Value = THRESHOLD Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Checks if all the specified values are valids.
    ''' </summary>
    ''' <remarks>Used by the calcualtion methods.</remarks>
    Friend Function AreValidNumbers(ByVal ParamArray Values As Decimal()) As Boolean

        ' An explicit Nothing array is invalid, but an empty array passes and returns True.
        If Values Is Nothing Then Return False

        For Each value As Decimal In Values
            If Not IsValidNumber(value) Then Return False
        Next

        Return True

    End Function

    ''' <summary>
    ''' Checks if the specified AMeasure object contains an valid number.
    ''' This function is used in the calculations methods.
    ''' If the AMeasure object is nothing or the number equals NaN or THRESHOLD then returns false.
    ''' </summary>
    ''' <param name="Value">Number to validate</param>
    ''' <returns>True if the value is valid false otherwise.</returns>
    ''' <remarks>Used in the calculations methods.</remarks>
    Friend Function IsValidNumber(ByVal Value As Units.AMeasure) As Boolean

        If Value Is Nothing Then
            Return False
        ElseIf Value.Value = NaN Then
            Return False
        ElseIf Value.Value = THRESHOLD Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Checks if the specified denominator is a valid number.
    ''' This function is used in the calculations methods.
    ''' If the AMeasure object is nothing, the number equals NaN or THRESHOLD, or the value in the unit is zero then returns false.
    ''' </summary>
    ''' <param name="Value">Number to validate</param>
    ''' <returns>True if the value is valid false otherwise.</returns>
    ''' <remarks>Used in the calculations methods.</remarks>
    Friend Function IsValidDenominator(ByVal Value As Units.AMeasure, ByVal Unit As Units.AMeasure.Unit) As Boolean

        ' The Nothing check must stay first so that Value.Value is never read on a null
        ' measure.
        If Value Is Nothing Then
            Return False
        ElseIf Value.Value = NaN Then
            Return False
        ElseIf Value.Value = THRESHOLD Then
            Return False
        ElseIf Value.Value(Unit) = 0 Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Values outside the enum give an empty label, which ParseExcessAirCalculation maps back
    ''' to ExcessAir.
    ''' </summary>
    Public Function ExcessAirCalculationToShortString(excessAir As ExcessAirCalculation) As String

        Select Case excessAir
            Case ExcessAirCalculation.ExcessAir
                Return Language.Language.GetString(1297)
            Case ExcessAirCalculation.O2InFlueGasDry
                Return Language.Language.GetString(1299)
            Case ExcessAirCalculation.O2InFlueGasWet
                Return Language.Language.GetString(1298)
            Case Else
                Return ""
        End Select
    End Function


    Public Function ExcessAirCalculationToString(excessAir As ExcessAirCalculation) As String
        Select Case excessAir
            Case ExcessAirCalculation.ExcessAir
                Return Language.Language.GetString(1024)
            Case ExcessAirCalculation.O2InFlueGasDry
                Return Language.Language.GetString(1025)
            Case ExcessAirCalculation.O2InFlueGasWet
                Return Language.Language.GetString(1026)
            Case Else
                Return ""
        End Select
    End Function


    ''' <summary>
    ''' The input must exactly match the long or short label in the current language. Any other
    ''' string, including an empty one, falls back to ExcessAir instead of failing. If two
    ''' labels coincide, the first matching Case wins.
    ''' </summary>
    Public Function ParseExcessAirCalculation(excessAir As String) As ExcessAirCalculation
        Select Case excessAir
            Case ExcessAirCalculationToString(ExcessAirCalculation.ExcessAir), ExcessAirCalculationToShortString(ExcessAirCalculation.ExcessAir)
                Return ExcessAirCalculation.ExcessAir
            Case ExcessAirCalculationToString(ExcessAirCalculation.O2InFlueGasDry), ExcessAirCalculationToShortString(ExcessAirCalculation.O2InFlueGasDry)
                Return ExcessAirCalculation.O2InFlueGasDry
            Case ExcessAirCalculationToString(ExcessAirCalculation.O2InFlueGasWet), ExcessAirCalculationToShortString(ExcessAirCalculation.O2InFlueGasWet)
                Return ExcessAirCalculation.O2InFlueGasWet
            Case Else
                Return ExcessAirCalculation.ExcessAir
        End Select
    End Function

    ''' <summary>
    ''' Values outside the enum get the dry label.
    ''' </summary>
    Public Function CombustionairCOtoString(combustionAirCO As CombustionAirCO) As String
        Select Case combustionAirCO
            Case CombustionAirCO.COInFlueGasDry
                Return Language.Language.GetString(1030)
            Case CombustionAirCO.COInFlueGasWet
                Return Language.Language.GetString(1031)
            Case Else
                Return Language.Language.GetString(1030)
        End Select
    End Function


    Public Function CombustionairCOToShortString(CombustionAirCO As CombustionAirCO) As String
        Select Case CombustionAirCO
            Case GalviNor.Combustion.CombustionAirCO.COInFlueGasDry
                Return Language.Language.GetString(1717)
            Case GalviNor.Combustion.CombustionAirCO.COInFlueGasWet
                Return Language.Language.GetString(1718)
            Case Else
                Return Language.Language.GetString(1717)
        End Select
    End Function


    ''' <summary>
    ''' Unmatched strings go to Enum.Parse, which throws for unknown names. So unlike
    ''' ParseExcessAirCalculation, this parser does not fall back silently.
    ''' </summary>
    Public Function ParseCombustionAirCO(value As String) As GalviNor.Combustion.CombustionAirCO
        Select Case value
            Case CombustionairCOtoString(CombustionAirCO.COInFlueGasDry), CombustionairCOToShortString(CombustionAirCO.COInFlueGasDry)
                Return CombustionAirCO.COInFlueGasDry
            Case CombustionairCOtoString(CombustionAirCO.COInFlueGasWet), CombustionairCOToShortString(CombustionAirCO.COInFlueGasWet)
                Return CombustionAirCO.COInFlueGasWet
            Case Else
                Return CType(CInt([Enum].Parse(GetType(CombustionAirCO), value)), CombustionAirCO)
        End Select
    End Function


    ''' <summary>
    ''' Converts between excess air and percent O2 in flue gas dry/wet.
    ''' </summary>
    ''' <param name="value">Value to convert.</param>
    ''' <param name="conversionType">Convertion type</param>
    Friend Function ExcessO2Conversion(ByVal nitrogen As Decimal,
                                       ByVal absoluteHumidity As Decimal,
                                       ByVal value As Decimal,
                                       ByVal conversionType As ExcessO2ConverstionType) As Decimal

        ' Any exception, such as Decimal overflow or division by zero, is turned into NaN.
        Try
            ' Only upper bounds are checked in the cases below, so negative inputs pass
            ' through.
            If Not IsValidNumber(value) Then Return NaN

            Dim absoluteHumiditySystem As Decimal
            Dim o2Dry As Decimal
            Dim o2Wet As Decimal
            Dim excessAir As Decimal

            Select Case conversionType

                Case ExcessO2ConverstionType.ExcessAirToO2Dry

                    'Exces air is a percent so has to be in between 0-1439.38 %
                    If value > 1439.38D Then Return NaN

                    excessAir = value

                    If Not IsValidNumber(nitrogen) Then Return NaN

                    If Not excessAir.Equals(-100D) Then
                        ' For example, nitrogen 78.3 and excess air 20 give 0.2682 * 78.3 * 20
                        ' / 120 = 3.50001.
                        o2Dry = 0.2682D * nitrogen * excessAir / (100 + excessAir)
                    Else
                        ' An excess air of exactly -100 would make the denominator zero, so
                        ' 100.1 is used instead. ExcessAirToO2Wet uses 100.01, so the two
                        ' paths give different results at -100.
                        o2Dry = 0.2682D * nitrogen * excessAir / (100.1D + excessAir)
                    End If

                    Return o2Dry

                Case ExcessO2ConverstionType.O2DryToExcessAir

                    'O2 dry is a percent so has to be in between 0-20
                    If value > 20D Then Return NaN

                    o2Dry = value

                    ' Nitrogen is not validated here. If the denominator is zero or a marker,
                    ' the result is 0 rather than NaN.
                    If IsValidDenominator(0.2682D * nitrogen - o2Dry) Then
                        ' This is the inverse of ExcessAirToO2Dry: 100 * 3.50001 / (21.00006 -
                        ' 3.50001) = 20.
                        excessAir = 100 * o2Dry / (0.2682D * nitrogen - o2Dry)
                    Else
                        excessAir = 0
                    End If

                    Return excessAir

                Case ExcessO2ConverstionType.O2DryToO2Wet

                    'O2 dry is a percent so has to be in between 0-20
                    If value > 20D Then Return NaN

                    o2Dry = value
                    ' Humidity is not validated in this case. A zero denominator is nudged by
                    ' 1E-8, while ExcessAirToO2Wet nudges by 1E-4.
                    If IsValidDenominator(1 + absoluteHumidity) Then
                        ' For example, o2Dry 3.5 with humidity 0.05 gives 3.5 / 1.05 = 3.3333.
                        o2Wet = o2Dry / (1 + absoluteHumidity)
                    Else
                        o2Wet = o2Dry / (1 + absoluteHumidity + 0.00000001D)
                    End If

                    Return o2Wet

                Case ExcessO2ConverstionType.O2WetToO2Dry

                    If Not IsValidNumber(absoluteHumidity) Then Return NaN

                    'O2 wet is a percent so has to be in between 0-20.49
                    If value > 20.49D Then Return NaN

                    o2Wet = value
                    ' Multiplying undoes the division in O2DryToO2Wet: 3.3333 * 1.05 = 3.5.
                    o2Dry = o2Wet * (1 + absoluteHumidity)

                    Return o2Dry

                Case ExcessO2ConverstionType.ExcessAirToO2Wet

                    'Exces air is a percent so has to be in between 0-1439.38 %
                    If value > 1439.38D Then Return NaN

                    excessAir = value

                    If Not IsValidNumber(nitrogen) Then Return NaN

                    If IsValidDenominator(100 + excessAir) Then
                        o2Dry = 0.2682D * nitrogen * excessAir / (100 + excessAir)
                    Else
                        o2Dry = 0.2682D * nitrogen * excessAir / (100.01D + excessAir)
                    End If

                    ' The dry value from the lines above is made wet with the same formula as
                    ' O2DryToO2Wet.
                    If IsValidDenominator(1 + absoluteHumidity) Then
                        o2Wet = o2Dry / (1 + absoluteHumidity)
                    Else
                        o2Wet = o2Dry / (1 + absoluteHumidity + 0.0001D)
                    End If

                    Return o2Wet

                Case ExcessO2ConverstionType.O2WetToExcessAir

                    'O2 wet is a percent so has to be in between 0-20.49
                    If value > 20.49D Then Return NaN

                    o2Wet = value

                    If Not IsValidNumber(absoluteHumidity) Then Return NaN

                    o2Dry = o2Wet * (1 + absoluteHumidity)

                    If Not IsValidNumber(nitrogen) Then Return NaN

                    ' Unlike O2DryToExcessAir, a zero denominator here is nudged by 1E-4, so a
                    ' value is still computed instead of returning 0.
                    If IsValidDenominator(0.2682D * nitrogen - o2Dry) Then
                        excessAir = 100 * o2Dry / (0.2682D * nitrogen - o2Dry)
                    Else
                        excessAir = 100 * o2Dry / (0.2682D * nitrogen - o2Dry + 0.0001D)
                    End If

                    Return excessAir

                Case Else

                    Return NaN

            End Select

        Catch ex As Exception

            Return NaN

        End Try

    End Function


    ''' <summary>
    ''' Converts the amount of CO between dry/wet and percents/ppm.
    ''' </summary>
    ''' <param name="value">Value to convert.</param>
    ''' <param name="conversionType">The unit modifier.</param>
    ''' <returns>The converted value.</returns>
    Public Function COConversion(ByVal absoluteHumidityFlueGas As Decimal,
                                 ByVal value As Decimal,
                                 ByVal conversionType As COinFlueGas) As Decimal

        ' This check sits outside the Try, so an invalid value returns NaN before any
        ' conversion runs.
        If Not IsValidNumber(value) Then Return NaN

        Try
            Dim percentCoDryPptwAirInFlueGas As Decimal
            Dim percentCOWetInFlueGas As Decimal
            Dim ppmCODryInFlueGas As Decimal
            Dim ppmCOWetInFlueGas As Decimal

            Select Case conversionType

                Case COinFlueGas.PercentCOtoPPMDry

                    percentCoDryPptwAirInFlueGas = value
                    ' One percent equals 10,000 ppm, so 0.05 % gives 500 ppm.
                    ppmCODryInFlueGas = percentCoDryPptwAirInFlueGas * 1_000_000 / 100

                    Return ppmCODryInFlueGas

                Case COinFlueGas.PPMDrytoPercentCO

                    ppmCODryInFlueGas = value
                    ' For example, 500 ppm / 1,000,000 * 100 = 0.05 %.
                    percentCoDryPptwAirInFlueGas = ppmCODryInFlueGas / 1_000_000 * 100

                    Return percentCoDryPptwAirInFlueGas

                Case COinFlueGas.PPMDrytoPPMWet

                    ppmCODryInFlueGas = value

                    ' Humidity is checked before the division, so a marker humidity returns
                    ' NaN instead of producing a wrong result.
                    If Not IsValidNumber(absoluteHumidityFlueGas) Then Return NaN

                    If IsValidDenominator(1 + absoluteHumidityFlueGas) Then
                        ' For example, 525 ppm dry with humidity 0.05 gives 525 / 1.05 = 500
                        ' ppm wet.
                        ppmCOWetInFlueGas = ppmCODryInFlueGas / (1 + absoluteHumidityFlueGas)
                    Else
                        ppmCOWetInFlueGas = ppmCODryInFlueGas / (1 + absoluteHumidityFlueGas + 0.00000001D)
                    End If

                    Return ppmCOWetInFlueGas

                Case COinFlueGas.PPMWettoPPMDry

                    If Not IsValidNumber(absoluteHumidityFlueGas) Then Return NaN

                    ppmCOWetInFlueGas = value
                    ' This is the inverse of PPMDrytoPPMWet: 500 * 1.05 = 525.
                    ppmCODryInFlueGas = ppmCOWetInFlueGas * (1 + absoluteHumidityFlueGas)

                    Return ppmCODryInFlueGas

                Case COinFlueGas.PercentCOtoPPMWet

                    ' The percent value is first scaled to dry ppm, then made wet below.
                    ppmCODryInFlueGas = value * 1_000_000 / 100

                    ' Humidity is not validated in this case. A zero denominator is nudged by
                    ' 1E-4, while PPMDrytoPPMWet nudges by 1E-8.
                    If IsValidDenominator(1 + absoluteHumidityFlueGas) Then
                        ppmCOWetInFlueGas = ppmCODryInFlueGas / (1 + absoluteHumidityFlueGas)
                    Else
                        ppmCOWetInFlueGas = ppmCODryInFlueGas / (1 + absoluteHumidityFlueGas + 0.0001D)
                    End If

                    Return ppmCOWetInFlueGas

                Case COinFlueGas.PPMWettoPercentCO

                    If Not IsValidNumber(absoluteHumidityFlueGas) Then Return NaN

                    'CO is in ppm so has to be in between 0 and 20.49 % expressed in ppm
                    If value > 20.49D * 1_000_000 / 100 Then Return NaN

                    ppmCOWetInFlueGas = value
                    ' The wet ppm value is made dry first, then scaled to percent. For
                    ' example, 20 ppm wet with humidity 0.05 gives 21 ppm dry, which is 0.0021
                    ' %.
                    ppmCODryInFlueGas = ppmCOWetInFlueGas * (1 + absoluteHumidityFlueGas)
                    percentCoDryPptwAirInFlueGas = ppmCODryInFlueGas / 1_000_000 * 100

                    Return percentCoDryPptwAirInFlueGas

                Case Else

                    Return NaN

            End Select

        Catch ex As Exception

            Return NaN

        End Try

    End Function

#End Region

End Module
