' Computes one Decimal property value for SteamProperties from a Celsius temperature and a volume.
' The temperature goes through ConvertirCelsiusEnKelvin and then CalculerTeta, and the volume is
' scaled. Both then feed three long sums over the two-index coefficients C, which the return
' combines and rescales. Option Strict Off lets the Double results of the ^ operator and Math.Log
' be stored back into Decimal variables without explicit conversions.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Partial Public Class SteamProperties

    ''' <summary>
    ''' Temperature and Volume are reassigned inside the function, but being ByVal the caller's
    ''' values stay unchanged. A zero or negative volume makes a division or the logarithm fail, so
    ''' the call ends in an exception rather than a value. The final factor 22120000 * 0.00317 /
    ''' 647.3 / 1000 is about 0.1083, so a combined bracket of 10 returns about 1.083.
    ''' </summary>
    Private Function Cp3(ByVal Temperature As Decimal, ByVal Pression As Decimal, ByVal Volume As Decimal) As Decimal
        ' Holds the value CalculerTeta returns for the Kelvin temperature; the sums use it both
        ' through powers of (Teta - 1) and through inverse powers of Teta.
        Dim Teta As Decimal
        Dim d1PsiSurDelta As Decimal
        Dim d2PsiSurDelta2 As Decimal
        Dim d2PsiSurTau2 As Decimal

        'Conversion de température de degrees Celsius en Kelvin
        Temperature = ConvertirCelsiusEnKelvin(Temperature)

        'Calcul de theta
        Teta = CalculerTeta(Temperature)

        'Calcul des 3 derivees partieles
        Volume = Volume / 0.00317D
        ' Volume was divided by 0.00317 just before, so an input of 0.00634 is used as 2 in all
        ' three sums. At Teta = 1 every (Teta - 1) factor vanishes. That leaves the C(4,·) term,
        ' C(5,0), the C(6,·) term, 2 * C(7,1) and twice the C(2,·) bracket.
        d1PsiSurDelta = (552 * (Teta - 1) / (Teta ^ 25) - 46 / (Teta ^ 24)) * (C(4, 0) + C(4, 1) / ((Volume ^ 5))) _
                        + C(5, 0) / Teta _
                        + (Volume ^ 6) * (6 * C(6, 0) / (Teta ^ 4) + 12 * C(6, 1) / (Teta ^ 5) + 20 * C(6, 2) / (Teta ^ 6) + 30 * C(6, 3) / (Teta ^ 7) + 42 * C(6, 4) / (Teta ^ 8)) _
                        + 2 * C(7, 1) _
                        + 6 * (Teta - 1) * C(7, 2) _
                        + 12 * ((Teta - 1) ^ 2) * C(7, 3) _
                        + 20 * ((Teta - 1) ^ 3) * C(7, 4) _
                        + 30 * ((Teta - 1) ^ 4) * C(7, 5) _
                        + 42 * ((Teta - 1) ^ 5) * C(7, 6) _
                        + 56 * ((Teta - 1) ^ 6) * C(7, 7) _
                        + 72 * ((Teta - 1) ^ 7) * C(7, 8) _
                        + 2 * ((Volume * C(2, 1) + C(2, 2) / Volume + C(2, 3) / (Volume ^ 2) + C(2, 4) / (Volume ^ 3) + C(2, 5) / (Volume ^ 4) + C(2, 6) / (Volume ^ 5) + C(2, 7) / (Volume ^ 6) + C(2, 8) * Math.Log(Volume))) _
                        + 6 * (Teta - 1) * ((Volume * C(3, 1) + C(3, 2) / Volume + C(3, 3) / (Volume ^ 2) + C(3, 4) / (Volume ^ 3) + C(3, 5) / (Volume ^ 4) + C(3, 6) / (Volume ^ 5) + C(3, 7) / (Volume ^ 6) + C(3, 8) / (Volume ^ 7) + C(3, 9) / (Volume ^ 8) + C(3, 10) * Math.Log(Volume)))
        ' Grouped by powers of (Teta - 1) from 0 to 2, plus the C(4,1) and C(6,·) terms. The
        ' return squares this sum, so its sign does not affect the result.
        d2PsiSurDelta2 = C(1, 1) - C(1, 2) / (Volume ^ 2) - 2 * C(1, 3) / (Volume ^ 3) - 3 * C(1, 4) / (Volume ^ 4) - 4 * C(1, 5) / (Volume ^ 5) - 5 * C(1, 6) / (Volume ^ 6) + C(1, 7) / Volume _
                         + 2 * (Teta - 1) * (C(2, 1) - C(2, 2) / (Volume ^ 2) - 2 * C(2, 3) / (Volume ^ 3) - 3 * C(2, 4) / (Volume ^ 4) - 4 * C(2, 5) / (Volume ^ 5) - 5 * C(2, 6) / (Volume ^ 6) - 6 * C(2, 7) / (Volume ^ 7) + C(2, 8) / Volume) _
                         + 3 * ((Teta - 1) ^ 2) * (C(3, 1) - C(3, 2) / (Volume ^ 2) - 2 * C(3, 3) / (Volume ^ 3) - 3 * C(3, 4) / (Volume ^ 4) - 4 * C(3, 5) / (Volume ^ 5) - 5 * C(3, 6) / (Volume ^ 6) - 6 * C(3, 7) / (Volume ^ 7) - 7 * C(3, 8) / (Volume ^ 8) - 8 * C(3, 9) / (Volume ^ 9) + C(3, 10) / Volume) _
                         + (115 * (Teta - 1) * C(4, 1)) / ((Volume ^ 6) * (Teta ^ 24)) - (5 * C(4, 1)) / ((Volume ^ 6) * (Teta ^ 23)) + 6 * (Volume ^ 5) * (-(2 * C(6, 0) / (Teta ^ 3)) - 3 * C(6, 1) / (Teta ^ 4) - 4 * C(6, 2) / (Teta ^ 5) - 5 * C(6, 3) / (Teta ^ 6) - 6 * C(6, 4) / (Teta ^ 7))
        ' Grouped by powers of (Teta - 1) from 0 to 3. This sum is the divisor in the return, so a
        ' value of zero gives a non-finite result that cannot be converted to Decimal.
        d2PsiSurTau2 = (2 * C(0, 2) / (Volume ^ 3) + 6 * C(0, 3) / (Volume ^ 4) + 12 * C(0, 4) / (Volume ^ 5) + 20 * C(0, 5) / (Volume ^ 6) + 30 * C(0, 6) / (Volume ^ 7) + 42 * C(0, 7) / (Volume ^ 8) + 56 * C(0, 8) / (Volume ^ 9) + 72 * C(0, 9) / (Volume ^ 10) + 90 * C(0, 10) / (Volume ^ 11) + 110 * C(0, 11) / (Volume ^ 12) - C(0, 12) / (Volume ^ 2) _
                        + (Teta - 1) * (2 * C(1, 2) / (Volume ^ 3) + 6 * C(1, 3) / (Volume ^ 4) + 12 * C(1, 4) / (Volume ^ 5) + 20 * C(1, 5) / (Volume ^ 6) + 30 * C(1, 6) / (Volume ^ 7) - C(1, 7) / (Volume ^ 2)) _
                        + ((Teta - 1) ^ 2) * (2 * C(2, 2) / (Volume ^ 3) + 6 * C(2, 3) / (Volume ^ 4) + 12 * C(2, 4) / (Volume ^ 5) + 20 * C(2, 5) / (Volume ^ 6) + 30 * C(2, 6) / (Volume ^ 7) + 42 * C(2, 7) / (Volume ^ 8) - C(2, 8) / (Volume ^ 2)) _
                        + ((Teta - 1) ^ 3) * (2 * C(3, 2) / (Volume ^ 3) + 6 * C(3, 3) / (Volume ^ 4) + 12 * C(3, 4) / (Volume ^ 5) + 20 * C(3, 5) / (Volume ^ 6) + 30 * C(3, 6) / (Volume ^ 7) + 42 * C(3, 7) / (Volume ^ 8) + 56 * C(3, 8) / (Volume ^ 9) + 72 * C(3, 9) / (Volume ^ 10) - C(3, 10) / (Volume ^ 2)) _
                        + (30 * (Teta - 1) * C(4, 1)) / ((Volume ^ 7) * (Teta ^ 23)) + 30 * (Volume ^ 4) * (C(6, 0) / (Teta ^ 2) + C(6, 1) / (Teta ^ 3) + C(6, 2) / (Teta ^ 4) + C(6, 3) / (Teta ^ 5) + C(6, 4) / (Teta ^ 6)))
        'Retour de la grandeur
        Return (-Teta * d1PsiSurDelta + Teta * d2PsiSurDelta2 ^ 2 / d2PsiSurTau2) * 22120000.0 * 0.00317 / 647.3 / 1000

    End Function

End Class
