' Shared number helpers built around NaN, which is Decimal.MaxValue used as a not-a-number marker
' because Decimal has none. Each converter returns NaN for a NaN input, so one invalid value stays
' NaN through a chain of conversions and callers need a single IsValidNumber test.
Option Explicit On
Option Strict On

Module Util
    Public Const NaN As Decimal = 79228162514264337593543950335D

    Public Function CelciusToKelvin(ByVal Value As Decimal) As Decimal
        If Not IsValidNumber(Value) Then Return Util.NaN

        Return Value + 273.15D
    End Function

    Public Function KelvinToCelcius(ByVal Value As Decimal) As Decimal
        If Not IsValidNumber(Value) Then Return Util.NaN

        Return Value - 273.15D
    End Function

    Public Function PsiTokPa(ByVal Value As Decimal) As Decimal
        If Not IsValidNumber(Value) Then Return Util.NaN

        ' Rounded to 0.1 kPa: 100 psi gives 689.4757 and is returned as 689.5.
        Return Math.Round(Value * 6.894757293168361D, 1)
    End Function

    Public Function kPaToPa(ByVal Value As Decimal) As Decimal
        If Not IsValidNumber(Value) Then Return Util.NaN

        Return Value * 1000
    End Function

    Public Function kPaToPsi(ByVal Value As Decimal) As Decimal
        If Not IsValidNumber(Value) Then Return Util.NaN

        ' Not rounded, so 689.5 kPa returns about 100.0035 psi, not exactly 100.
        Return Value / 6.894757293168361D
    End Function

    Public Function IsValidDenominator(ByVal Value As Decimal) As Boolean
        If Not IsValidNumber(Value) Then Return False
        If Value.Equals(Decimal.Zero) Then Return False

        Return True
    End Function

    Public Function IsValidNumber(ByVal Value As Decimal) As Boolean
        If Value.Equals(Util.NaN) Then Return False

        Return True
    End Function

    Public Function PaTokPa(ByVal Value As Decimal) As Decimal
        If Not IsValidNumber(Value) Then Return Util.NaN

        Return Value / 1000
    End Function
End Module
