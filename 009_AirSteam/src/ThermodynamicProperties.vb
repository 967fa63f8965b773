' Computes enthalpy and specific heat of flue-gas species and their mixtures from temperature
' polynomials in Kelvin. Each species enthalpy is Conv times a fifth-degree polynomial, with one
' of two coefficient sets chosen at TK1 and TK2, and its Cp function returns Conv times that
' polynomial's derivative. Water uses a single sixth-degree polynomial scaled by 1000, plus its
' derivative, between 0 and TK3. The mixture functions weight the Shared species results by
' fractions the caller supplies. Every Shared function returns Decimal.MaxValue on a rejected
' input or a caught exception, and 0 outside its temperature range.
Imports System.Runtime.InteropServices

''' <summary>
''' The ComClass attribute exposes the instance members to COM, and COM clients cannot call Shared
''' methods, so for them the Ent_ and Cp instance wrappers are the only route to the species
''' functions. Enthalpy_H2O, Cp_H2O and the mixture functions have no instance wrapper and can be
''' reached only from .NET code.
''' </summary>
<ComClass()> Public Class ThermodynamicProperties

    ''' <summary>
    ''' Passes straight through to Enthalpy_CO2 and adds no checks, so COM clients get the
    ''' Decimal.MaxValue sentinel and the below-TK1 zero unchanged; each later Ent_ and Cp wrapper
    ''' follows the same one-line pattern.
    ''' </summary>
    Public Function Ent_CO2(ByVal Kelvin As Decimal) As Decimal
        Return Enthalpy_CO2(Kelvin)
    End Function

    ''' <summary>
    ''' Returns Conv * (A1 + A2*T + A3*T^2 + A4*T^3 + A5*T^4 + A6*T^5) with the low-band or
    ''' high-band CO2 coefficients.
    ''' </summary>
    Public Shared Function Enthalpy_CO2(ByVal TemperatureKelvin As Decimal) As Decimal
        ' All six coefficients start at zero, so a temperature that matches neither branch, such
        ' as 200 K, evaluates to Conv * 0 = 0 and raises no error.
        Dim A_CO2_1 As Decimal = 0
        Dim A_CO2_2 As Decimal = 0
        Dim A_CO2_3 As Decimal = 0
        Dim A_CO2_4 As Decimal = 0
        Dim A_CO2_5 As Decimal = 0
        Dim A_CO2_6 As Decimal = 0
        ' Validation runs before the Try; a rejected temperature returns Decimal.MaxValue, the
        ' same sentinel as a caught exception, so callers must test for it before using or summing
        ' the value.
        If Not (IsValidNumber(TemperatureKelvin)) Then
            Return Decimal.MaxValue
        End If
        Try
            ' The low band is closed at TK1 and open at TK2: 255 K and 999.9 K take this set,
            ' while exactly 1000 K takes the next one.
            If TK1 <= TemperatureKelvin And TemperatureKelvin < TK2 Then
                A_CO2_1 = -85.31619
                A_CO2_2 = 0.1951278
                A_CO2_3 = 0.0003549806
                A_CO2_4 = -1.790011E-7
                A_CO2_5 = 4.068285E-11
                A_CO2_6 = 1.028543E-17
            ElseIf TemperatureKelvin >= TK2 Then
                A_CO2_1 = -132.775
                A_CO2_2 = 0.3625601
                A_CO2_3 = 0.0001259048
                A_CO2_4 = -3.357431E-8
                A_CO2_5 = 4.620859E-12
                A_CO2_6 = -2.523802E-16
            End If
            ' VB's ^ operator works in Double, so the whole expression is evaluated in Double and
            ' converted back to Decimal on return. A temperature large enough to push the result
            ' past the Decimal range makes that conversion throw, and the Catch then returns
            ' Decimal.MaxValue.
            Return Conv * (A_CO2_1 + A_CO2_2 * TemperatureKelvin + A_CO2_3 * TemperatureKelvin ^ 2 + A_CO2_4 * TemperatureKelvin ^ 3 + A_CO2_5 * TemperatureKelvin ^ 4 + A_CO2_6 * TemperatureKelvin ^ 5)
        Catch ex As Exception
            ExceptionAppend(ex)
            Return Decimal.MaxValue
        End Try
    End Function
    Public Function CpCO2(ByVal Kelvin As Decimal) As Decimal
        Return Cp_CO2(Kelvin)
    End Function
    ''' <summary>
    ''' Returns Conv times the term-by-term derivative of Enthalpy_CO2's polynomial, using the same
    ''' band tests and coefficient values, so within one band Cp_CO2 is exactly dH/dT of
    ''' Enthalpy_CO2. The constant coefficient drops out of the derivative and does not affect the
    ''' result.
    ''' </summary>
    Public Shared Function Cp_CO2(ByVal TemperatureKelvin As Decimal) As Decimal
        Dim Cp_A_CO2_1 As Decimal = 0
        Dim Cp_A_CO2_2 As Decimal = 0
        Dim Cp_A_CO2_3 As Decimal = 0
        Dim Cp_A_CO2_4 As Decimal = 0
        Dim Cp_A_CO2_5 As Decimal = 0
        Dim Cp_A_CO2_6 As Decimal = 0
        If Not (IsValidNumber(TemperatureKelvin)) Then
            Return Decimal.MaxValue
        End If
        Try
            ' These two tables must stay identical to Enthalpy_CO2's; editing only one side breaks
            ' the derivative relation and makes mixture enthalpy and Cp disagree.
            If TK1 <= TemperatureKelvin And TemperatureKelvin < TK2 Then
                Cp_A_CO2_1 = -85.31619
                Cp_A_CO2_2 = 0.1951278
                Cp_A_CO2_3 = 0.0003549806
                Cp_A_CO2_4 = -1.790011E-7
                Cp_A_CO2_5 = 4.068285E-11
                Cp_A_CO2_6 = 1.028543E-17
            ElseIf TemperatureKelvin >= TK2 Then
                Cp_A_CO2_1 = -132.775
                Cp_A_CO2_2 = 0.3625601
                Cp_A_CO2_3 = 0.0001259048
                Cp_A_CO2_4 = -3.357431E-8
                Cp_A_CO2_5 = 4.620859E-12
                Cp_A_CO2_6 = -2.523802E-16
            End If
            ' Term k of the enthalpy, Ak*T^(k-1), becomes (k-1)*Ak*T^(k-2). At 500 K, in the low
            ' band, the A3 term contributes 2 * 0.0003549806 * 500 = 0.3549806 before scaling by
            ' Conv.
            Return Conv * (Cp_A_CO2_2 + 2 * Cp_A_CO2_3 * TemperatureKelvin + 3 * Cp_A_CO2_4 * TemperatureKelvin ^ 2 + 4 * Cp_A_CO2_5 * TemperatureKelvin ^ 3 + 5 * Cp_A_CO2_6 * TemperatureKelvin ^ 4)
        Catch ex As Exception
            ExceptionAppend(ex)
            Return Decimal.MaxValue
        End Try
    End Function

    Public Function Ent_CO(ByVal Kelvin As Decimal) As Decimal
        Return Enthalpy_CO(Kelvin)
    End Function
    ''' <summary>
    ''' Uses the same banded scheme with CO coefficients: zero below TK1, the low set up to TK2, the
    ''' high set from TK2 on. At 1000 K the bracket is about 333.071, giving about 774,724.
    ''' </summary>
    Public Shared Function Enthalpy_CO(ByVal TemperatureKelvin As Decimal) As Decimal
        Dim A_CO_1 As Decimal = 0
        Dim A_CO_2 As Decimal = 0
        Dim A_CO_3 As Decimal = 0
        Dim A_CO_4 As Decimal = 0
        Dim A_CO_5 As Decimal = 0
        Dim A_CO_6 As Decimal = 0
        If Not (IsValidNumber(TemperatureKelvin)) Then
            Return Decimal.MaxValue
        End If
        Try
            If TK1 <= TemperatureKelvin And TemperatureKelvin < TK2 Then
                A_CO_1 = -135.7404
                A_CO_2 = 0.4737722
                A_CO_3 = -0.0001033779
                A_CO_4 = 1.571692E-7
                A_CO_5 = -6.486965E-11
                A_CO_6 = 6.117598E-15
            ElseIf TemperatureKelvin >= TK2 Then
                A_CO_1 = -121.5554
                A_CO_2 = 0.3810603
                A_CO_3 = 0.00009508019
                A_CO_4 = -2.464562E-8
                A_CO_5 = 3.308845E-12
                A_CO_6 = -1.771265E-16
            End If
            Return Conv * (A_CO_1 + A_CO_2 * TemperatureKelvin + A_CO_3 * TemperatureKelvin ^ 2 + A_CO_4 * TemperatureKelvin ^ 3 + A_CO_5 * TemperatureKelvin ^ 4 + A_CO_6 * TemperatureKelvin ^ 5)
        Catch ex As Exception
            ExceptionAppend(ex)
            Return Decimal.MaxValue
        End Try
    End Function

    Public Function CpCO(ByVal Kelvin As Decimal) As Decimal
        Return Cp_CO(Kelvin)
    End Function
    ''' <summary>
    ''' Derivative of Enthalpy_CO's polynomial over the same bands. At 1000 K the bracket is
    ''' 0.3810603 + 0.1901604 - 0.0739369 + 0.0132354 - 0.0008856, about 0.50963, so the result is
    ''' about 1185.4.
    ''' </summary>
    Public Shared Function Cp_CO(ByVal TemperatureKelvin As Decimal) As Decimal
        Dim Cp_A_CO_1 As Decimal = 0
        Dim Cp_A_CO_2 As Decimal = 0
        Dim Cp_A_CO_3 As Decimal = 0
        Dim Cp_A_CO_4 As Decimal = 0
        Dim Cp_A_CO_5 As Decimal = 0
        Dim Cp_A_CO_6 As Decimal = 0
        If Not (IsValidNumber(TemperatureKelvin)) Then
            Return Decimal.MaxValue
        End If
        Try
            If TK1 <= TemperatureKelvin And TemperatureKelvin < TK2 Then
                Cp_A_CO_1 = -135.7404
                Cp_A_CO_2 = 0.4737722
                Cp_A_CO_3 = -0.0001033779
                Cp_A_CO_4 = 1.571692E-7
                Cp_A_CO_5 = -6.486965E-11
                Cp_A_CO_6 = 6.117598E-15
            ElseIf TemperatureKelvin >= TK2 Then
                Cp_A_CO_1 = -121.5554
                Cp_A_CO_2 = 0.3810603
                Cp_A_CO_3 = 0.00009508019
                Cp_A_CO_4 = -2.464562E-8
                Cp_A_CO_5 = 3.308845E-12
                Cp_A_CO_6 = -1.771265E-16
            End If
            Return Conv * (Cp_A_CO_2 + 2 * Cp_A_CO_3 * TemperatureKelvin + 3 * Cp_A_CO_4 * TemperatureKelvin ^ 2 + 4 * Cp_A_CO_5 * TemperatureKelvin ^ 3 + 5 * Cp_A_CO_6 * TemperatureKelvin ^ 4)
        Catch ex As Exception
            ExceptionAppend(ex)
            Return Decimal.MaxValue
        End Try
    End Function

    Public Function Ent_H2(ByVal Kelvin As Decimal) As Decimal
        Return Enthalpy_H2(Kelvin)
    End Function
    ''' <summary>
    ''' Uses the same banded scheme with H2 coefficients. At 1000 K the bracket is -1529.504 +
    ''' 5421.95 + 529.9891 - 0.9905 - 9.4249 + 0.8941, about 4412.914, so the result is about
    ''' 10,264,437, more than thirteen times Enthalpy_N2a at the same temperature.
    ''' </summary>
    Public Shared Function Enthalpy_H2(ByVal TemperatureKelvin As Decimal) As Decimal
        Dim A_H2_1 As Decimal = 0
        Dim A_H2_2 As Decimal = 0
        Dim A_H2_3 As Decimal = 0
        Dim A_H2_4 As Decimal = 0
        Dim A_H2_5 As Decimal = 0
        Dim A_H2_6 As Decimal = 0
        If Not (IsValidNumber(TemperatureKelvin)) Then
            Return Decimal.MaxValue
        End If
        Try
            If TK1 <= TemperatureKelvin And TemperatureKelvin < TK2 Then
                A_H2_1 = -1734.027
                A_H2_2 = 5.222199
                A_H2_3 = 0.003088671
                A_H2_4 = -4.596273E-6
                A_H2_5 = 3.326715E-9
                A_H2_6 = -8.943708E-13
            ElseIf TemperatureKelvin >= TK2 Then
                A_H2_1 = -1529.504
                A_H2_2 = 5.42195
                A_H2_3 = 0.0005299891
                A_H2_4 = -9.905053E-10
                A_H2_5 = -9.424918E-12
                A_H2_6 = 8.940907E-16
            End If
            Return Conv * (A_H2_1 + A_H2_2 * TemperatureKelvin + A_H2_3 * TemperatureKelvin ^ 2 + A_H2_4 * TemperatureKelvin ^ 3 + A_H2_5 * TemperatureKelvin ^ 4 + A_H2_6 * TemperatureKelvin ^ 5)
        Catch ex As Exception
            ExceptionAppend(ex)
            Return Decimal.MaxValue
        End Try
    End Function

    Public Function CpH2(ByVal Kelvin As Decimal) As Decimal
        Return Cp_H2(Kelvin)
    End Function
    ''' <summary>
    ''' Derivative of Enthalpy_H2's polynomial. At 1000 K the bracket is 5.42195 + 1.0599782 -
    ''' 0.0029715 - 0.0376997 + 0.0044705, about 6.44573, giving about 14,993.
    ''' </summary>
    Public Shared Function Cp_H2(ByVal TemperatureKelvin As Decimal) As Decimal
        Dim Cp_A_H2_1 As Decimal = 0
        Dim Cp_A_H2_2 As Decimal = 0
        Dim Cp_A_H2_3 As Decimal = 0
        Dim Cp_A_H2_4 As Decimal = 0
        Dim Cp_A_H2_5 As Decimal = 0
        Dim Cp_A_H2_6 As Decimal = 0
        If Not (IsValidNumber(TemperatureKelvin)) Then
            Return Decimal.MaxValue
        End If
        Try
            If TK1 <= TemperatureKelvin And TemperatureKelvin < TK2 Then
                Cp_A_H2_1 = -1734.027
                Cp_A_H2_2 = 5.222199
                Cp_A_H2_3 = 0.003088671
                Cp_A_H2_4 = -4.596273E-6
                Cp_A_H2_5 = 3.326715E-9
                Cp_A_H2_6 = -8.943708E-13
            ElseIf TemperatureKelvin >= TK2 Then
                Cp_A_H2_1 = -1529.504
                Cp_A_H2_2 = 5.42195
                Cp_A_H2_3 = 0.0005299891
                Cp_A_H2_4 = -9.905053E-10
                Cp_A_H2_5 = -9.424918E-12
                Cp_A_H2_6 = 8.940907E-16
            End If
            Return Conv * (Cp_A_H2_2 + 2 * Cp_A_H2_3 * TemperatureKelvin + 3 * Cp_A_H2_4 * TemperatureKelvin ^ 2 + 4 * Cp_A_H2_5 * TemperatureKelvin ^ 3 + 5 * Cp_A_H2_6 * TemperatureKelvin ^ 4)
        Catch ex As Exception
            ExceptionAppend(ex)
            Return Decimal.MaxValue
        End Try
    End Function

    Public Function Ent_N2a(ByVal Kelvin As Decimal) As Decimal
        Return Enthalpy_N2a(Kelvin)
    End Function
    ''' <summary>
    ''' N2 version of the banded polynomial, used by every mixture function for its N2 fraction. At
    ''' 1000 K the bracket is -112.9166 + 362.0126 + 100.6234 - 26.3511 + 3.5927 - 0.1961, about
    ''' 326.765, so the result is about 760,055.
    ''' </summary>
    Public Shared Function Enthalpy_N2a(ByVal TemperatureKelvin As Decimal) As Decimal
        Dim A_N2_1 As Decimal = 0
        Dim A_N2_2 As Decimal = 0
        Dim A_N2_3 As Decimal = 0
        Dim A_N2_4 As Decimal = 0
        Dim A_N2_5 As Decimal = 0
        Dim A_N2_6 As Decimal = 0
        If Not (IsValidNumber(TemperatureKelvin)) Then
            Return Decimal.MaxValue
        End If
        Try
            If TK1 <= TemperatureKelvin And TemperatureKelvin < TK2 Then
                A_N2_1 = -134.723
                A_N2_2 = 0.4687224
                A_N2_3 = -0.00008899319
                A_N2_4 = 1.198239E-7
                A_N2_5 = -3.771498E-11
                A_N2_6 = -3.50264E-16
            ElseIf TemperatureKelvin >= TK2 Then
                A_N2_1 = -112.9166
                A_N2_2 = 0.3620126
                A_N2_3 = 0.0001006234
                A_N2_4 = -2.635113E-8
                A_N2_5 = 3.59272E-12
                A_N2_6 = -1.960935E-16
            End If
            Return Conv * (A_N2_1 + A_N2_2 * TemperatureKelvin + A_N2_3 * TemperatureKelvin ^ 2 + A_N2_4 * TemperatureKelvin ^ 3 + A_N2_5 * TemperatureKelvin ^ 4 + A_N2_6 * TemperatureKelvin ^ 5)
        Catch ex As Exception
            ExceptionAppend(ex)
            Return Decimal.MaxValue
        End Try
    End Function

    Public Function CpN2a(ByVal Kelvin As Decimal) As Decimal
        Return Cp_N2a(Kelvin)
    End Function
    ''' <summary>
    ''' Derivative of Enthalpy_N2a over the same bands. At 1000 K the bracket is 0.3620126 +
    ''' 0.2012468 - 0.0790534 + 0.0143709 - 0.0009805, about 0.497596, and times 2326 that is about
    ''' 1157.4.
    ''' </summary>
    Public Shared Function Cp_N2a(ByVal TemperatureKelvin As Decimal) As Decimal
        Dim Cp_A_N2_1 As Decimal = 0
        Dim Cp_A_N2_2 As Decimal = 0
        Dim Cp_A_N2_3 As Decimal = 0
        Dim Cp_A_N2_4 As Decimal = 0
        Dim Cp_A_N2_5 As Decimal = 0
        Dim Cp_A_N2_6 As Decimal = 0
        If Not (IsValidNumber(TemperatureKelvin)) Then
            Return Decimal.MaxValue
        End If
        Try
            If TK1 <= TemperatureKelvin And TemperatureKelvin < TK2 Then
                Cp_A_N2_1 = -134.723
                Cp_A_N2_2 = 0.4687224
                Cp_A_N2_3 = -0.00008899319
                Cp_A_N2_4 = 1.198239E-7
                Cp_A_N2_5 = -3.771498E-11
                Cp_A_N2_6 = -3.50264E-16
            ElseIf TemperatureKelvin >= TK2 Then
                Cp_A_N2_1 = -112.9166
                Cp_A_N2_2 = 0.3620126
                Cp_A_N2_3 = 0.0001006234
                Cp_A_N2_4 = -2.635113E-8
                Cp_A_N2_5 = 3.59272E-12
                Cp_A_N2_6 = -1.960935E-16
            End If
            Return Conv * (Cp_A_N2_2 + 2 * Cp_A_N2_3 * TemperatureKelvin + 3 * Cp_A_N2_4 * TemperatureKelvin ^ 2 + 4 * Cp_A_N2_5 * TemperatureKelvin ^ 3 + 5 * Cp_A_N2_6 * TemperatureKelvin ^ 4)
        Catch ex As Exception
            ExceptionAppend(ex)
            Return Decimal.MaxValue
        End Try
    End Function

    Public Function Ent_SO2(ByVal Kelvin As Decimal) As Decimal
        Return Enthalpy_SO2(Kelvin)
    End Function
    ''' <summary>
    ''' SO2 version of the banded polynomial. No mixture function in this class calls the SO2 pair,
    ''' so SO2 does not enter the flue-gas sums below.
    ''' </summary>
    Public Shared Function Enthalpy_SO2(ByVal TemperatureKelvin As Decimal) As Decimal
        Dim A_SO2_1 As Decimal = 0
        Dim A_SO2_2 As Decimal = 0
        Dim A_SO2_3 As Decimal = 0
        Dim A_SO2_4 As Decimal = 0
        Dim A_SO2_5 As Decimal = 0
        Dim A_SO2_6 As Decimal = 0
        If Not (IsValidNumber(TemperatureKelvin)) Then
            Return Decimal.MaxValue
        End If
        Try
            If TK1 <= TemperatureKelvin And TemperatureKelvin < TK2 Then
                A_SO2_1 = -67.41655
                A_SO2_2 = 0.1823844
                A_SO2_3 = 0.0001486249
                A_SO2_4 = 1.273719E-8
                A_SO2_5 = -7.371521E-11
                A_SO2_6 = 2.857647E-14
            ElseIf TemperatureKelvin >= TK2 Then
                A_SO2_1 = -103.7132
                A_SO2_2 = 0.2928581
                A_SO2_3 = 0.00005500845
                A_SO2_4 = -1.495906E-8
                A_SO2_5 = 2.114717E-12
                A_SO2_6 = -1.178996E-16
            End If
            Return Conv * (A_SO2_1 + A_SO2_2 * TemperatureKelvin + A_SO2_3 * TemperatureKelvin ^ 2 + A_SO2_4 * TemperatureKelvin ^ 3 + A_SO2_5 * TemperatureKelvin ^ 4 + A_SO2_6 * TemperatureKelvin ^ 5)
        Catch ex As Exception
            ExceptionAppend(ex)
            Return Decimal.MaxValue
        End Try
    End Function

    Public Function CpSO2(ByVal Kelvin As Decimal) As Decimal
        Return Cp_SO2(Kelvin)
    End Function
    ''' <summary>
    ''' Derivative of Enthalpy_SO2 over the same bands. At 1000 K the bracket is 0.2928581 +
    ''' 0.1100169 - 0.0448772 + 0.0084589 - 0.0005895, about 0.365867, giving about 851.0.
    ''' </summary>
    Public Shared Function Cp_SO2(ByVal TemperatureKelvin As Decimal) As Decimal
        Dim Cp_A_SO2_1 As Decimal = 0
        Dim Cp_A_SO2_2 As Decimal = 0
        Dim Cp_A_SO2_3 As Decimal = 0
        Dim Cp_A_SO2_4 As Decimal = 0
        Dim Cp_A_SO2_5 As Decimal = 0
        Dim Cp_A_SO2_6 As Decimal = 0
        If Not (IsValidNumber(TemperatureKelvin)) Then
            Return Decimal.MaxValue
        End If
        Try
            If TK1 <= TemperatureKelvin And TemperatureKelvin < TK2 Then
                Cp_A_SO2_1 = -67.41655
                Cp_A_SO2_2 = 0.1823844
                Cp_A_SO2_3 = 0.0001486249
                Cp_A_SO2_4 = 1.273719E-8
                Cp_A_SO2_5 = -7.371521E-11
                Cp_A_SO2_6 = 2.857647E-14
            ElseIf TemperatureKelvin >= TK2 Then
                Cp_A_SO2_1 = -103.7132
                Cp_A_SO2_2 = 0.2928581
                Cp_A_SO2_3 = 0.00005500845
                Cp_A_SO2_4 = -1.495906E-8
                Cp_A_SO2_5 = 2.114717E-12
                Cp_A_SO2_6 = -1.178996E-16
            End If
            Return Conv * (Cp_A_SO2_2 + 2 * Cp_A_SO2_3 * TemperatureKelvin + 3 * Cp_A_SO2_4 * TemperatureKelvin ^ 2 + 4 * Cp_A_SO2_5 * TemperatureKelvin ^ 3 + 5 * Cp_A_SO2_6 * TemperatureKelvin ^ 4)
        Catch ex As Exception
            ExceptionAppend(ex)
            Return Decimal.MaxValue
        End Try
    End Function


    Public Function Ent_O2(ByVal Kelvin As Decimal) As Decimal
        Return Enthalpy_O2(Kelvin)
    End Function
    ''' <summary>
    ''' O2 version of the banded polynomial. At 1000 K the bracket is -133.8989 + 403.7813 +
    ''' 41.83627 - 7.38532 + 0.94313 - 0.05345, about 305.223, so the result is about 709,949.
    ''' </summary>
    Public Shared Function Enthalpy_O2(ByVal TemperatureKelvin As Decimal) As Decimal
        Dim A_O2_1 As Decimal = 0
        Dim A_O2_2 As Decimal = 0
        Dim A_O2_3 As Decimal = 0
        Dim A_O2_4 As Decimal = 0
        Dim A_O2_5 As Decimal = 0
        Dim A_O2_6 As Decimal = 0
        If Not (IsValidNumber(TemperatureKelvin)) Then
            Return Decimal.MaxValue
        End If
        Try
            If TK1 <= TemperatureKelvin And TemperatureKelvin < TK2 Then
                A_O2_1 = -118.9196
                A_O2_2 = 0.4229519
                A_O2_3 = -0.0001689791
                A_O2_4 = 3.707174E-7
                A_O2_5 = -2.743949E-10
                A_O2_6 = 7.384742E-14
            ElseIf TemperatureKelvin >= TK2 Then
                A_O2_1 = -133.8989
                A_O2_2 = 0.4037813
                A_O2_3 = 0.00004183627
                A_O2_4 = -7.38532E-9
                A_O2_5 = 9.431348E-13
                A_O2_6 = -5.344839E-17
            End If
            Return Conv * (A_O2_1 + A_O2_2 * TemperatureKelvin + A_O2_3 * TemperatureKelvin ^ 2 + A_O2_4 * TemperatureKelvin ^ 3 + A_O2_5 * TemperatureKelvin ^ 4 + A_O2_6 * TemperatureKelvin ^ 5)
        Catch ex As Exception
            ExceptionAppend(ex)
            Return Decimal.MaxValue
        End Try
    End Function

    Public Function CpO2(ByVal Kelvin As Decimal) As Decimal
        Return Cp_O2(Kelvin)
    End Function
    ''' <summary>
    ''' Derivative of Enthalpy_O2 over the same bands. At 1000 K the bracket is about 0.468803,
    ''' giving about 1090.4.
    ''' </summary>
    Public Shared Function Cp_O2(ByVal TemperatureKelvin As Decimal) As Decimal
        Dim Cp_A_O2_1 As Decimal = 0
        Dim Cp_A_O2_2 As Decimal = 0
        Dim Cp_A_O2_3 As Decimal = 0
        Dim Cp_A_O2_4 As Decimal = 0
        Dim Cp_A_O2_5 As Decimal = 0
        Dim Cp_A_O2_6 As Decimal = 0
        If Not (IsValidNumber(TemperatureKelvin)) Then
            Return Decimal.MaxValue
        End If
        Try
            If TK1 <= TemperatureKelvin And TemperatureKelvin < TK2 Then
                Cp_A_O2_1 = -118.9196
                Cp_A_O2_2 = 0.4229519
                Cp_A_O2_3 = -0.0001689791
                Cp_A_O2_4 = 3.707174E-7
                Cp_A_O2_5 = -2.743949E-10
                Cp_A_O2_6 = 7.384742E-14
            ElseIf TemperatureKelvin >= TK2 Then
                Cp_A_O2_1 = -133.8989
                Cp_A_O2_2 = 0.4037813
                Cp_A_O2_3 = 0.00004183627
                Cp_A_O2_4 = -7.38532E-9
                Cp_A_O2_5 = 9.431348E-13
                Cp_A_O2_6 = -5.344839E-17
            End If
            Return Conv * (Cp_A_O2_2 + 2 * Cp_A_O2_3 * TemperatureKelvin + 3 * Cp_A_O2_4 * TemperatureKelvin ^ 2 + 4 * Cp_A_O2_5 * TemperatureKelvin ^ 3 + 5 * Cp_A_O2_6 * TemperatureKelvin ^ 4)
        Catch ex As Exception
            ExceptionAppend(ex)
            Return Decimal.MaxValue
        End Try
    End Function

    Public Const TK0 As Decimal = 0.0# 'Temperatura partenza primo ciclo
    ''' <summary>
    ''' Lower limit for the species polynomials. The species functions include 255 K in the low
    ''' band, but the mixture functions require a temperature strictly above it, so at exactly 255 K
    ''' each species returns a value while every mixture returns 0.
    ''' </summary>
    Public Const TK1 As Decimal = 255 'Temperatura singolarita
    ''' <summary>
    ''' Switch point between the two coefficient sets in each species function; the comparisons send
    ''' exactly 1000 K to the high set.
    ''' </summary>
    Public Const TK2 As Decimal = 1000.0#
    ''' <summary>
    ''' Exclusive upper limit for Enthalpy_H2O, Cp_H2O and the four mixture functions; the
    ''' single-species functions have no upper limit.
    ''' </summary>
    Public Const TK3 As Decimal = 3000.0#

    ''' <summary>
    ''' Multiplies every species polynomial and its derivative. The water functions scale by 1000
    ''' instead, so editing this value changes all species results but not water's.
    ''' </summary>
    Public Const Conv As Decimal = 2326.0       'KJ/Kmol

    ''' <summary>
    ''' 1.01325 bar equals 101325 Pa; the two constants must be edited together.
    ''' </summary>
    Public Const AtmPressure_bar As Decimal = 1.01325
    Public Const AtmPressure_Pascal As Decimal = 101325.0

    ''' <summary>
    ''' 298.15 K is 25 °C plus 273.15, so the Kelvin and Celsius forms must stay consistent.
    ''' </summary>
    Public Const ReferenceColdTemperatureK As Decimal = 298.15  'simulazioni
    Public Const ReferenceColdTemperatureC As Decimal = 25.0    'simulazioni

    Public Const HHV_CO As Decimal = 10112    'kJ/Kmol
    Public Const HHV_H2 As Decimal = 142281   'kJ/Kmol

    Public Const C_p_H2O As Decimal = 4.18 ' kJ/Kmol °C -------> ok

    ''' <summary>
    ''' Uses one polynomial over the whole range, with no TK1/TK2 band split. At 1000 K the bracket
    ''' is -3 + 40 - 200 + 500 - 200 + 1855 - 550.34 = 1441.66, so the result is 1,441,660.
    ''' </summary>
    Public Shared Function Enthalpy_H2O(ByVal TemperatureKelvin As Decimal) As Decimal
        If Not (IsValidNumber(TemperatureKelvin)) Then
            Return Decimal.MaxValue
        End If
        Try
            ' Valid only for 0 < T < TK3; at 0 K, at negative temperatures or at 3000 K and above,
            ' control skips to the final Return 0.
            If TemperatureKelvin < TK3 And TemperatureKelvin > 0 Then
                Return 1000.0 * (-0.000000000000000003 * TemperatureKelvin ^ 6 + 0.00000000000004 * TemperatureKelvin ^ 5 + -0.0000000002 * TemperatureKelvin ^ 4 + 0.0000005 * TemperatureKelvin ^ 3 + -0.0002 * TemperatureKelvin ^ 2 + 1.855D * TemperatureKelvin + -550.34)
            End If
        Catch ex As Exception
            ExceptionAppend(ex)
            Return Decimal.MaxValue
        End Try
        ' Reached only for out-of-range temperatures, so 0 here means the value was not computed.
        Return 0
    End Function

    ''' <summary>
    ''' Each coefficient is the matching Enthalpy_H2O coefficient times its power (for example 6 *
    ''' -3E-18 = -1.8E-17), so this is the exact derivative of Enthalpy_H2O, and editing either
    ''' function alone breaks that. At 1000 K the bracket is -0.018 + 0.2 - 0.8 + 1.5 - 0.4 + 1.855
    ''' = 2.337, giving 2337.
    ''' </summary>
    Public Shared Function Cp_H2O(ByVal TemperatureKelvin As Decimal) As Decimal
        If Not (IsValidNumber(TemperatureKelvin)) Then
            Return Decimal.MaxValue
        End If
        Try
            If TemperatureKelvin < TK3 And TemperatureKelvin > 0 Then
                Return 1000.0 * (-0.000000000000000018 * TemperatureKelvin ^ 5 + 0.0000000000002 * TemperatureKelvin ^ 4 + -0.0000000008 * TemperatureKelvin ^ 3 + 0.0000015 * TemperatureKelvin ^ 2 + 2 * (-0.0002D) * TemperatureKelvin + 1.855)
            End If
        Catch ex As Exception
            ExceptionAppend(ex)
            Return Decimal.MaxValue
        End Try
        Return 0
    End Function

    Public Const BOLTZMAN As Decimal = 5.67E-11

    ''' <summary>
    ''' Weighted sum of the species Cp values for N2, CO2, CO, O2 and H2. The fractions are used as
    ''' given and nothing here normalises them, so the result scales directly with whatever weights
    ''' are passed.
    ''' </summary>
    Public Shared Function Cp_Fluegas_Dry(ByVal X_N2_Dry_Mass As Decimal, ByVal X_CO2_Dry_Mass As Decimal, ByVal X_CO_Dry_Mass As Decimal, ByVal X_O2_Dry_Mass As Decimal, ByVal X_H2_Dry_Mass As Decimal, ByVal TemperatureKelvin As Decimal) As Decimal
        ' All inputs are validated before any species call; And evaluates every IsValidNumber call
        ' instead of stopping at the first failure.
        If Not (IsValidNumber(X_N2_Dry_Mass) And IsValidNumber(X_CO2_Dry_Mass) And IsValidNumber(X_CO_Dry_Mass) And IsValidNumber(X_O2_Dry_Mass) And IsValidNumber(X_H2_Dry_Mass) And IsValidNumber(TemperatureKelvin)) Then
            Return Decimal.MaxValue
        End If
        Try
            ' Requires TK1 < T < TK3, which is narrower than each species function, so 255 K and
            ' 3000 K both fall through to Return 0.
            If TemperatureKelvin < TK3 And TemperatureKelvin > TK1 Then
                ' With X_N2 = 0.8, X_O2 = 0.2 and the other fractions zero, at 1000 K this gives
                ' 0.8 * 1157.41 + 0.2 * 1090.44, about 1144.0.
                Return X_N2_Dry_Mass * ThermodynamicProperties.Cp_N2a(TemperatureKelvin) + X_CO2_Dry_Mass * ThermodynamicProperties.Cp_CO2(TemperatureKelvin) + X_CO_Dry_Mass * ThermodynamicProperties.Cp_CO(TemperatureKelvin) + X_O2_Dry_Mass * ThermodynamicProperties.Cp_O2(TemperatureKelvin) + X_H2_Dry_Mass * ThermodynamicProperties.Cp_H2(TemperatureKelvin)
            End If
        Catch ex As Exception
            ExceptionAppend(ex)
            Return Decimal.MaxValue
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Same as Cp_Fluegas_Dry plus a water term from Cp_H2O, with every species weighted by its
    ''' humid-basis fraction.
    ''' </summary>
    Public Shared Function Cp_Fluegas_Humid(ByVal X_N2_Humid_Mass As Decimal, ByVal X_CO2_Humid_Mass As Decimal, ByVal X_CO_Humid_Mass As Decimal, ByVal X_O2_Humid_Mass As Decimal, ByVal X_H2_Humid_Mass As Decimal, ByVal X_H2O_Humid_Mass As Decimal, ByVal TemperatureKelvin As Decimal) As Decimal
        If Not (IsValidNumber(X_N2_Humid_Mass) And IsValidNumber(X_CO2_Humid_Mass) And IsValidNumber(X_CO_Humid_Mass) And IsValidNumber(X_O2_Humid_Mass) And IsValidNumber(X_H2_Humid_Mass) And IsValidNumber(X_H2O_Humid_Mass) And IsValidNumber(TemperatureKelvin)) Then
            Return Decimal.MaxValue
        End If
        Try
            If TemperatureKelvin < TK3 And TemperatureKelvin > TK1 Then
                ' At 1000 K the water term alone contributes X_H2O * 2337.
                Return X_N2_Humid_Mass * Cp_N2a(TemperatureKelvin) + X_CO2_Humid_Mass * Cp_CO2(TemperatureKelvin) + X_CO_Humid_Mass * Cp_CO(TemperatureKelvin) + X_O2_Humid_Mass * Cp_O2(TemperatureKelvin) + X_H2_Humid_Mass * Cp_H2(TemperatureKelvin) + X_H2O_Humid_Mass * Cp_H2O(TemperatureKelvin)
            End If
        Catch ex As Exception
            ExceptionAppend(ex)
            Return Decimal.MaxValue
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Weighted sum of species enthalpies over the same species as Cp_Fluegas_Dry. Each species
    ''' switches coefficient set at TK2, and the sum inherits those switches.
    ''' </summary>
    Public Shared Function Enthalpy_Fluegas_Dry(ByVal X_N2_Dry_Mass As Decimal, ByVal X_CO2_Dry_Mass As Decimal, ByVal X_CO_Dry_Mass As Decimal, ByVal X_O2_Dry_Mass As Decimal, ByVal X_H2_Dry_Mass As Decimal, ByVal TemperatureKelvin As Decimal) As Decimal
        If Not (IsValidNumber(X_N2_Dry_Mass) And IsValidNumber(X_CO2_Dry_Mass) And IsValidNumber(X_CO_Dry_Mass) And IsValidNumber(X_O2_Dry_Mass) And IsValidNumber(X_H2_Dry_Mass) And IsValidNumber(TemperatureKelvin)) Then
            Return Decimal.MaxValue
        End If
        Try
            ' Uses the same open interval as the Cp mixtures, so a mixture's enthalpy and Cp are
            ' defined over the same temperatures.
            If TemperatureKelvin < TK3 And TemperatureKelvin > TK1 Then
                ' With X_N2 = 0.8 and X_CO2 = 0.2 at 1000 K this gives 0.8 * 760,055 + 0.2 *
                ' 759,402, about 759,925.
                Return X_N2_Dry_Mass * Enthalpy_N2a(TemperatureKelvin) + X_CO2_Dry_Mass * Enthalpy_CO2(TemperatureKelvin) + X_CO_Dry_Mass * Enthalpy_CO(TemperatureKelvin) + X_O2_Dry_Mass * Enthalpy_O2(TemperatureKelvin) + X_H2_Dry_Mass * Enthalpy_H2(TemperatureKelvin)
            End If
        Catch ex As Exception
            ExceptionAppend(ex)
            Return Decimal.MaxValue
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Adds X_H2O * Enthalpy_H2O to the dry sum; at 1000 K that water term is X_H2O * 1,441,660.
    ''' </summary>
    Public Shared Function Enthalpy_Fluegas_Humid(ByVal X_N2_Humid_Mass As Decimal, ByVal X_CO2_Humid_Mass As Decimal, ByVal X_CO_Humid_Mass As Decimal, ByVal X_O2_Humid_Mass As Decimal, ByVal X_H2_Humid_Mass As Decimal, ByVal X_H2O_Humid_Mass As Decimal, ByVal TemperatureKelvin As Decimal) As Decimal
        If Not (IsValidNumber(X_N2_Humid_Mass) And IsValidNumber(X_CO2_Humid_Mass) And IsValidNumber(X_CO_Humid_Mass) And IsValidNumber(X_O2_Humid_Mass) And IsValidNumber(X_H2_Humid_Mass) And IsValidNumber(X_H2O_Humid_Mass) And IsValidNumber(TemperatureKelvin)) Then
            Return Decimal.MaxValue
        End If
        Try
            If TemperatureKelvin < TK3 And TemperatureKelvin > TK1 Then
                Return X_N2_Humid_Mass * Enthalpy_N2a(TemperatureKelvin) + X_CO2_Humid_Mass * Enthalpy_CO2(TemperatureKelvin) + X_CO_Humid_Mass * Enthalpy_CO(TemperatureKelvin) + X_O2_Humid_Mass * Enthalpy_O2(TemperatureKelvin) + X_H2_Humid_Mass * Enthalpy_H2(TemperatureKelvin) + X_H2O_Humid_Mass * Enthalpy_H2O(TemperatureKelvin)
            End If
        Catch ex As Exception
            ExceptionAppend(ex)
            Return Decimal.MaxValue
        End Try
        ' Temperatures at or below TK1, or at or above TK3, end here.
        Return 0
    End Function

End Class
