' Computes steam properties from fitted equations: the constant-volume heat capacity in reduced
' temperature and reduced volume, a compressibility factor chosen by region, the split of a liquid
' flow into flash steam and remaining liquid, and latent heat. Temperatures arrive in degrees
' Celsius and are converted to Kelvin, or offset by DIFFERENCEKELVIN, before use. The flash and
' heat-capacity methods rely on the saturation, enthalpy, volume and teta helpers of the same
' partial class. Public entry points report invalid or failed input as Decimal.MaxValue rather
' than throwing.
Option Strict On
Option Explicit On
Option Infer Off

Imports GalviNor.Units


Partial Public Class SteamProperties


    'Model: ASME Properties of Water and Steam in SI units.
    'Source: Keenan, J. H., Keyes, F. G., Hill, P. G., and Moore, J. G., “Steam Tables”, Steam Tables, A Wiley-Interscience Publication, New York, 1969.
    '        p. 3-15
    '        p. 27-39
    '        p. 245-246
    'Iterative solutions. Not suitable for Neural network training.

#Region "Constants"

    '* To convert temperatures from degrees Celsius to Kelvin add
    '* 273.15 to the Celsius temperature.
    '* Nota ce n'est pas une constante thermodynamique mais une constante de convertion.
    Private Const DIFFERENCEKELVIN As Decimal = 273.15D



    'Milieu critique
    '374.14 °C = 647.3 K
    'Page 28.
    Private Const TemperatureCritique As Decimal = 647.3D

    'page 27.
    '22120 kPa
    Private Const Pc As Decimal = 22120000

    'page 27
    'Vc = 0.00317 m³/kg
    Private Const Vc As Decimal = 0.0031700D

    'Page 27
    'Page 26
    Private Const L0 As Decimal = 15.74373327D
    Private Const L1 As Decimal = -34.17061978D
    Private Const L2 As Decimal = 19.31380707D
    Private Const I1 As Decimal = 4.260321148D
    Private Const bc As Decimal = 0.7633333333D

    'MasseMoléculaire
    'Weight en gram c'est 18.016, en KG c'est 0.018016KG/mol.
    Private Const Weight As Decimal = 18.016D                               'Molecular Weight, g/gmol

    '8.314 kJ/kmol·K
    'R=8.314462618 J⋅K−1⋅mol−1
    Private Const R As Decimal = 8.314D
#End Region

    ''' <summary>
    ''' Gets Cv by converting to Kelvin, reducing temperature through CalculerTeta and volume by Vc,
    ''' then summing the C-table terms. Every ^ yields a Double, so the sum is computed in Double
    ''' and CDec converts it back. A zero or negative reduced volume breaks the divisions and
    ''' Math.Log, and the CDec conversion then throws.
    ''' </summary>
    Private Function Cv3(Temperature As Decimal, Pression As Decimal, Volume As Decimal) As Decimal
        Temperature = ConvertirCelsiusEnKelvin(Temperature)
        Dim sum As Decimal
        Dim teta As Decimal = CalculerTeta(Temperature)
        ' Reduced volume, for example 0.00634 m³/kg / 0.00317 = 2.
        Volume = Volume / Vc
        sum = CDec((552 * (-1 + teta) / teta ^ 25 - 46 / teta ^ 24) * (C(4, 0) + C(4, 1) / Volume ^ 5) +
                   C(5, 0) / teta +
                   Volume ^ 6 * (6 * C(6, 0) / teta ^ 4 + 12 * C(6, 1) / teta ^ 5 + 20 * C(6, 2) / teta ^ 6 + 30 * C(6, 3) / teta ^ 7 + 42 * C(6, 4) / teta ^ 8) +
                   2 * C(7, 1) +
                   6 * (-1 + teta) * C(7, 2) +
                   12 * (-1 + teta) ^ 2 * C(7, 3) +
                   20 * (-1 + teta) ^ 3 * C(7, 4) +
                   30 * (-1 + teta) ^ 4 * C(7, 5) +
                   42 * (-1 + teta) ^ 5 * C(7, 6) +
                   56 * (-1 + teta) ^ 6 * C(7, 7) +
                   72 * (-1 + teta) ^ 7 * C(7, 8) +
                   2 * (Volume * C(2, 1) + C(2, 2) / Volume + C(2, 3) / Volume ^ 2 + C(2, 4) / Volume ^ 3 + C(2, 5) / Volume ^ 4 + C(2, 6) / Volume ^ 5 + C(2, 7) / Volume ^ 6 + C(2, 8) * Math.Log(Volume)) +
                   6 * (-1 + teta) * (Volume * C(3, 1) + C(3, 2) / Volume + C(3, 3) / Volume ^ 2 + C(3, 4) / Volume ^ 3 + C(3, 5) / Volume ^ 4 + C(3, 6) / Volume ^ 5 + C(3, 7) / Volume ^ 6 + C(3, 8) / Volume ^ 7 + C(3, 9) / Volume ^ 8 + C(3, 10) * Math.Log(Volume)))
        ' Pc·Vc/Tc is in J/(kg·K) because Pa·m³/kg is J/kg, so dividing by 1000 gives kJ/(kg·K).
        Return -teta * sum * Pc * Vc / TemperatureCritique / 1000
    End Function

    ''' <summary>
    ''' Same C-table sum as Cv3, plus D-table terms that scale with powers of (1 - teta) relative to
    ''' a fixed reference teta. It must stay in step with Cv3 if the shared terms change.
    ''' </summary>
    Private Function Cv4(Temperature As Decimal, Pression As Decimal, Volume As Decimal) As Decimal
        Temperature = ConvertirCelsiusEnKelvin(Temperature)
        Dim sum As Decimal
        Dim teta As Decimal = CalculerTeta(Temperature)
        ' 623.15 is passed after the Kelvin step in other calls, so the reference is 623.15 K,
        ' which is 350 °C.
        Dim tetaReference As Decimal = CalculerTeta(623.15D)
        Volume = Volume / Vc
        sum = CDec(6 * (1 - teta) * D(3, 0) / (1 - tetaReference) ^ 3 +
                   6 * (1 - teta) * D(3, 1) / ((1 - tetaReference) ^ 3 * Volume) +
                   6 * (1 - teta) * D(3, 2) / ((1 - tetaReference) ^ 3 * Volume ^ 2) +
                   6 * (1 - teta) * D(3, 3) / ((1 - tetaReference) ^ 3 * Volume ^ 3) +
                   6 * (1 - teta) * D(3, 4) / ((1 - tetaReference) ^ 3 * Volume ^ 4) +
                   12 * (1 - teta) ^ 2 * D(4, 0) / (1 - tetaReference) ^ 4 +
                   12 * (1 - teta) ^ 2 * D(4, 1) / ((1 - tetaReference) ^ 4 * Volume) +
                   12 * (1 - teta) ^ 2 * D(4, 2) / ((1 - tetaReference) ^ 4 * Volume ^ 2) +
                   12 * (1 - teta) ^ 2 * D(4, 3) / ((1 - tetaReference) ^ 4 * Volume ^ 3) +
                   12 * (1 - teta) ^ 2 * D(4, 4) / ((1 - tetaReference) ^ 4 * Volume ^ 4) +
                   992 * (1 - teta) ^ 30 * (D(5, 0) + Volume * D(5, 1) + Volume ^ 2 * D(5, 2)) / (1 - tetaReference) ^ 32 +
                   ((552 * (-1 + teta) / teta ^ 25 - 46 / teta ^ 24) * (C(4, 0) + C(4, 1) / Volume ^ 5) +
                   C(5, 0) / teta +
                   Volume ^ 6 * (6 * C(6, 0) / teta ^ 4 + 12 * C(6, 1) / teta ^ 5 + 20 * C(6, 2) / teta ^ 6 + 30 * C(6, 3) / teta ^ 7 + 42 * C(6, 4) / teta ^ 8) +
                   2 * C(7, 1) +
                   6 * (-1 + teta) * C(7, 2) +
                   12 * (-1 + teta) ^ 2 * C(7, 3) +
                   20 * (-1 + teta) ^ 3 * C(7, 4) +
                   30 * (-1 + teta) ^ 4 * C(7, 5) +
                   42 * (-1 + teta) ^ 5 * C(7, 6) +
                   56 * (-1 + teta) ^ 6 * C(7, 7) +
                   72 * (-1 + teta) ^ 7 * C(7, 8) +
                   2 * (Volume * C(2, 1) + C(2, 2) / Volume + C(2, 3) / Volume ^ 2 + C(2, 4) / Volume ^ 3 + C(2, 5) / Volume ^ 4 + C(2, 6) / Volume ^ 5 + C(2, 7) / Volume ^ 6 + C(2, 8) * Math.Log(Volume)) +
                   6 * (-1 + teta) * (Volume * C(3, 1) + C(3, 2) / Volume + C(3, 3) / Volume ^ 2 + C(3, 4) / Volume ^ 3 + C(3, 5) / Volume ^ 4 + C(3, 6) / Volume ^ 5 + C(3, 7) / Volume ^ 6 + C(3, 8) / Volume ^ 7 + C(3, 9) / Volume ^ 8 + C(3, 10) * Math.Log(Volume))))
        Return -teta * sum * Pc * Vc / TemperatureCritique / 1000
    End Function

    ''' <summary>
    ''' Dispatches on the region number from Region. Only regions 2 and 3 produce a value, and any
    ''' other region returns Decimal.MaxValue as a sentinel. ZZ never calls Z1 or Z4.
    ''' </summary>
    Public Function ZZ(Temperature As Decimal, Pression As Decimal) As Decimal
        Dim result As Decimal
        Dim regionNumber As Decimal = Region(Temperature, Pression)
        If regionNumber = 2 Then
            result = Z2(Temperature, Pression)
        ElseIf regionNumber = 3 Then
            result = Z3(Temperature, Pression)
        Else
            result = Decimal.MaxValue
        End If
        Return result
    End Function

    ''' <summary>
    ''' Always throws, so it must not be wired into ZZ.
    ''' </summary>
    <Obsolete>
    Private Function Z1(Temperature As Decimal, Pression As Decimal) As Decimal
        Throw New Exception("Z1 is deprecated")
    End Function

    Private Function Z2(Temperature As Decimal, Pression As Decimal) As Decimal
        ' Z = P·v·M/(R·T). With R in kJ/kmol·K and Weight in kg/kmol, 100·Pression must be in kPa
        ' for Z to be dimensionless. Z3 uses the identical formula, so the two differ only in
        ' which region ZZ selected.
        Return 100 * Pression * Volume(Temperature, Pression) * Weight / (Temperature + DIFFERENCEKELVIN) / R
    End Function

    Private Function Z3(Temperature As Decimal, Pression As Decimal) As Decimal
        Return 100 * Pression * Volume(Temperature, Pression) * Weight / (Temperature + DIFFERENCEKELVIN) / R
    End Function

    <Obsolete>
    Private Function Z4(Temperature As Decimal, Pression As Decimal) As Decimal
        Throw New Exception("Z4 is deprecated")
    End Function

    ''' <summary>
    ''' Nothing gives a zeroed structure, and every field is then overwritten on each path. Flash
    ''' mass is InitialLiquidFlow·(hf at the final saturation temperature - hf at the initial
    ''' one)/(hg at the initial one - hf at the initial one).
    ''' </summary>
    Public Function Flash(InitialLiquidFlow As Decimal, FinalTemperature As Decimal, InitialTemperature As Decimal) As structFlashResults
        Dim results As structFlashResults = Nothing
        Try
            ' Any invalid number among the three inputs sends every field to the Decimal.MaxValue
            ' sentinel instead of computing.
            If Utils.AreValidNumbers(New Decimal() {InitialLiquidFlow, FinalTemperature, InitialTemperature}) Then
                results.TemperatureInitiale = SaturationTemperature(InitialTemperature)
                results.TemperatureFinale = SaturationTemperature(FinalTemperature)
                ' Each enthalpy call needs the matching saturated volume at the same temperature
                ' as its second argument.
                results.EnthalpieInitialeLiquide = EnthalpyLiquidSaturatedSurCritique(results.TemperatureFinale, VolumeLiquidSaturatedSurCritic(results.TemperatureFinale))
                results.EnthalpieVaporisation = EnthalpyGasSaturatedSurCritic(results.TemperatureInitiale, VolumeGasSaturatedSurCritic(results.TemperatureInitiale))
                results.EnthalpieFinaleLiquide = EnthalpyLiquidSaturatedSurCritique(results.TemperatureInitiale, VolumeLiquidSaturatedSurCritic(results.TemperatureInitiale))
                ' For example, flow 1000, numerator difference 200 and denominator 2000 give
                ' FlashSteam 100 and RemainingLiquid 900. Equal temperatures give a zero numerator
                ' and no flash. A zero denominator raises an exception, which the Catch turns into
                ' sentinels.
                results.FlashSteam = InitialLiquidFlow * (results.EnthalpieInitialeLiquide - results.EnthalpieFinaleLiquide) / (results.EnthalpieVaporisation - results.EnthalpieFinaleLiquide)
                results.RemainingLiquid = InitialLiquidFlow - results.FlashSteam
            Else
                results.TemperatureInitiale = Decimal.MaxValue
                results.TemperatureFinale = Decimal.MaxValue
                results.EnthalpieInitialeLiquide = Decimal.MaxValue
                results.EnthalpieVaporisation = Decimal.MaxValue
                results.EnthalpieFinaleLiquide = Decimal.MaxValue
                results.FlashSteam = Decimal.MaxValue
                results.RemainingLiquid = Decimal.MaxValue
            End If
        Catch ex As Exception
            ' Any exception is recorded through Utils.ExceptionAppend, then every field gets the
            ' same sentinel as the invalid-input branch, so callers test a single value.
            Utils.ExceptionAppend(ex)
            results.TemperatureInitiale = Decimal.MaxValue
            results.TemperatureFinale = Decimal.MaxValue
            results.EnthalpieInitialeLiquide = Decimal.MaxValue
            results.EnthalpieVaporisation = Decimal.MaxValue
            results.EnthalpieFinaleLiquide = Decimal.MaxValue
            results.FlashSteam = Decimal.MaxValue
            results.RemainingLiquid = Decimal.MaxValue
        End Try
        Return results
    End Function

    ''' <summary>
    ''' Returns a 6×1 Decimal array typed as Object: row 0 is the saturation temperature from PST,
    ''' row 1 is the inlet enthalpy at TS and PS, rows 2 and 3 are saturated gas and liquid
    ''' enthalpy, row 4 is the flash flow and row 5 is the remainder. Callers must cast it back to
    ''' Decimal(,). There is no validation or Try, so errors propagate.
    ''' </summary>
    Private Function FLASH2(BLOW As Decimal, TS As Decimal, PS As Decimal, PST As Decimal) As Object
        Dim values(5, 0) As Decimal
        values(0, 0) = SaturationTemperature(PST)
        values(1, 0) = Enthalpy(TS, PS, Volume(TS, PS))
        values(2, 0) = EnthalpyGasSaturatedSurCritic(values(0, 0), VolumeGasSaturatedSurCritic(values(0, 0)))
        values(3, 0) = EnthalpyLiquidSaturatedSurCritique(values(0, 0), VolumeLiquidSaturatedSurCritic(values(0, 0)))
        ' Same lever rule as Flash, with the inlet enthalpy from row 1 in place of a saturated
        ' liquid enthalpy.
        values(4, 0) = BLOW * (values(1, 0) - values(3, 0)) / (values(2, 0) - values(3, 0))
        values(5, 0) = BLOW - values(4, 0)
        Return values
    End Function

    ''' <summary>
    ''' Latent heat is hg - hf at one temperature, for example 2676 - 419 = 2257 if those are the
    ''' two saturated values.
    ''' </summary>
    Public Function LatentHeat(Temperature As Decimal) As Decimal
        Return EnthalpyGasSaturated(Temperature) - EnthalpyLiquidSaturated(Temperature)
    End Function

End Class
