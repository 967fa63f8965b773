' Adds a private Cp1 calculation to SteamProperties: it turns a Celsius temperature and a pressure
' into the reduced values TETA and BETA, evaluates one long closed-form expression in them using
' the coefficient tables A and B, and scales the sum into the returned Decimal. The helpers
' ConvertirCelsiusEnKelvin, CalculerTeta and CalculerBeta and the tables A and B are supplied by
' the rest of the partial class.
Partial Public Class SteamProperties

#Region " Private Constant Variables "
#End Region

#Region " Property Cp "
  Private Function Cp1(ByVal Temperature As Decimal, ByVal Pression As Decimal) As Decimal
    ' The parameter is ByVal, so overwriting it with the kelvin value changes nothing for the
    ' caller; the conversion must come before CalculerTeta, which is given this converted value.
    Temperature = ConvertirCelsiusEnKelvin(Temperature) 'Convert the temperature in kelvin
    Dim TETA As Decimal = CalculerTeta(Temperature) 'Calculation of the Teta parameter
    ' BETA is computed from the pressure exactly as passed in, with no unit conversion here.
    Dim BETA As Decimal = CalculerBeta(Pression) 'Calculation of the BETA parameter
    ' The polynomial terms carry factors 2, 6, 12 … 72, which are n(n-1) for TETA^n, the pattern
    ' of a second derivative in TETA. A(11) is applied to a recurring base X = 1 - TETA^2*B(1) -
    ' B(2)/TETA^6 plus the square root of X^2*B(3) - 2*TETA*B(4) + 2*BETA*B(5), raised to the
    ' 12/17, 5/17 and 22/17 powers. Since ^ works in Double, a zero TETA or a negative value under
    ' that root yields an infinity or NaN, and converting that to Decimal throws instead of
    ' returning a number.
    Dim temp1 As Decimal = -(A(0) / TETA) + 2 * A(3) + 6 * TETA * A(4) + 12 * TETA ^ 2 * A(5) +
             20 * TETA ^ 3 * A(6) + 30 * TETA ^ 4 * A(7) + 42 * TETA ^ 5 * A(8) +
             56 * TETA ^ 6 * A(9) + 72 * TETA ^ 7 * A(10) + 420 * BETA ^ 4 * A(22) / TETA ^ 22 +
         A(11) * (1 - TETA ^ 2 * B(1) - B(2) / TETA ^ 6 +
                  Math.Sqrt((1 - TETA ^ 2 * B(1) - B(2) / TETA ^ 6) ^ 2 * B(3) - 2 * TETA * B(4) + 2 * BETA * B(5))) ^ (12 / 17) *
         (-1.4166666666666667 * (-2 * B(1) - 42 * B(2) / TETA ^ 8) +
          0.5862068965517241 * (-2 * B(1) - 42 * B(2) / TETA ^ 8 -
                                (2 * (-2 * TETA * B(1) + 6 * B(2) / TETA ^ 7) * (1 - TETA ^ 2 * B(1) - B(2) / TETA ^ 6) * B(3) - 2 * B(4)) ^ 2 /
                                (4 * ((1 - TETA ^ 2 * B(1) - B(2) / TETA ^ 6) ^ 2 * B(3) - 2 * TETA * B(4) + 2 * BETA * B(5)) ^ (3 / 2)) +
                                (2 * (-2 * TETA * B(1) + 6 * B(2) / TETA ^ 7) ^ 2 * B(3) +
                                 2 * (-2 * B(1) - 42 * B(2) / TETA ^ 8) * (1 - TETA ^ 2 * B(1) - B(2) / TETA ^ 6) * B(3)) /
                                (2 * Math.Sqrt((1 - TETA ^ 2 * B(1) - B(2) / TETA ^ 6) ^ 2 * B(3) - 2 * TETA * B(4) + 2 * BETA * B(5))))) +
         24 * A(11) * (-2 * TETA * B(1) + 6 * B(2) / TETA ^ 7 +
                       (2 * (-2 * TETA * B(1) + 6 * B(2) / TETA ^ 7) * (1 - TETA ^ 2 * B(1) - B(2) / TETA ^ 6) * B(3) - 2 * B(4)) /
                       (2 * Math.Sqrt((1 - TETA ^ 2 * B(1) - B(2) / TETA ^ 6) ^ 2 * B(3) - 2 * TETA * B(4) + 2 * BETA * B(5)))) *
         (-1.4166666666666667 * (-2 * TETA * B(1) + 6 * B(2) / TETA ^ 7) +
          0.5862068965517241 * (-2 * TETA * B(1) + 6 * B(2) / TETA ^ 7 +
                                (2 * (-2 * TETA * B(1) + 6 * B(2) / TETA ^ 7) * (1 - TETA ^ 2 * B(1) - B(2) / TETA ^ 6) * B(3) - 2 * B(4)) /
                                (2 * Math.Sqrt((1 - TETA ^ 2 * B(1) - B(2) / TETA ^ 6) ^ 2 * B(3) - 2 * TETA * B(4) + 2 * BETA * B(5))))) /
         (17 * (1 - TETA ^ 2 * B(1) - B(2) / TETA ^ 6 +
                Math.Sqrt((1 - TETA ^ 2 * B(1) - B(2) / TETA ^ 6) ^ 2 * B(3) - 2 * TETA * B(4) + 2 * BETA * B(5))) ^ (5 / 17)) +
         A(11) * (-(60 * (-2 * TETA * B(1) + 6 * B(2) / TETA ^ 7 +
                          (2 * (-2 * TETA * B(1) + 6 * B(2) / TETA ^ 7) * (1 - TETA ^ 2 * B(1) - B(2) / TETA ^ 6) * B(3) - 2 * B(4)) /
                          (2 * Math.Sqrt((1 - TETA ^ 2 * B(1) - B(2) / TETA ^ 6) ^ 2 * B(3) - 2 * TETA * B(4) + 2 * BETA * B(5)))) ^ 2 /
                    (289 * (1 - TETA ^ 2 * B(1) - B(2) / TETA ^ 6 +
                            Math.Sqrt((1 - TETA ^ 2 * B(1) - B(2) / TETA ^ 6) ^ 2 * B(3) - 2 * TETA * B(4) + 2 * BETA * B(5))) ^ (22 / 17))) +
                  12 * (-2 * B(1) - 42 * B(2) / TETA ^ 8 -
                        (2 * (-2 * TETA * B(1) + 6 * B(2) / TETA ^ 7) * (1 - TETA ^ 2 * B(1) - B(2) / TETA ^ 6) * B(3) - 2 * B(4)) ^ 2 /
                        (4 * ((1 - TETA ^ 2 * B(1) - B(2) / TETA ^ 6) ^ 2 * B(3) - 2 * TETA * B(4) + 2 * BETA * B(5)) ^ (3 / 2)) +
                        (2 * (-2 * TETA * B(1) + 6 * B(2) / TETA ^ 7) ^ 2 * B(3) +
                         2 * (-2 * B(1) - 42 * B(2) / TETA ^ 8) * (1 - TETA ^ 2 * B(1) - B(2) / TETA ^ 6) * B(3)) /
                        (2 * Math.Sqrt((1 - TETA ^ 2 * B(1) - B(2) / TETA ^ 6) ^ 2 * B(3) - 2 * TETA * B(4) + 2 * BETA * B(5)))) /
                  (17 * (1 - TETA ^ 2 * B(1) - B(2) / TETA ^ 6 +
                         Math.Sqrt((1 - TETA ^ 2 * B(1) - B(2) / TETA ^ 6) ^ 2 * B(3) - 2 * TETA * B(4) + 2 * BETA * B(5))) ^ (5 / 17))) *
         (-1.4166666666666667 * (1 - TETA ^ 2 * B(1) - B(2) / TETA ^ 6) +
          0.5862068965517241 * (1 - TETA ^ 2 * B(1) - B(2) / TETA ^ 6 +
                                Math.Sqrt((1 - TETA ^ 2 * B(1) - B(2) / TETA ^ 6) ^ 2 * B(3) - 2 * TETA * B(4) + 2 * BETA * B(5)))) +
         BETA * (2 * A(14) + 90 * A(15) * (-TETA + B(6)) ^ 8 +
                 A(16) * (722 * TETA ^ 36 / (TETA ^ 19 + B(7)) ^ 3 - 342 * TETA ^ 17 / (TETA ^ 19 + B(7)) ^ 2)) -
         (BETA * A(17) + BETA ^ 2 * A(18) + BETA ^ 3 * A(19)) *
         (242 * TETA ^ 20 / (TETA ^ 11 + B(8)) ^ 3 - 110 * TETA ^ 9 / (TETA ^ 11 + B(8)) ^ 2) -
         74 * TETA ^ 18 * A(20) * (1 / (BETA + B(10)) ^ 3 + BETA * B(11)) -
         306 * TETA ^ 16 * A(20) * (TETA ^ 2 + B(9)) * (1 / (BETA + B(10)) ^ 3 + BETA * B(11))

    ' The sum is multiplied by -TETA and then by the fixed factor 22120000 * 0.00317 / 647.3 /
    ' 1000, which is about 0.10833. For example, TETA = 1 and temp1 = -10 give about 1.0833.
    Return -TETA * temp1 * 22120000 * 0.00317D / 647.3D / 1000
  End Function 'Cp1
#End Region

End Class
