' Computes gas-phase refrigerant properties from a supported pair of known values, using the fit
' object for the chosen refrigerant. CalculateProperty first turns the known pair into a pressure
' and a temperature. It does so by solving for the temperature with ZBrent over bounds from
' GetZBrentBounds, by reading the fitted saturation pressure, or, for supercritical R744, by
' interpolating a table. It then evaluates the desired property at that state. The private
' property methods have two modes, chosen by a ThermoDynamicProperty value: with T or P they
' return a target-minus-fit residual, otherwise the fitted value itself. Cp, Cv and Z are built
' from finite differences and ratios of the fitted enthalpy and density, and a separate
' COM-visible class exposes one member to COM clients.
#Region "Imports"

Imports System.IO
Imports GalviNor.Physics.Refrigerants.BestFit
#End Region ' Imports

Namespace Gas
    ''' <summary>
    ''' Contains all calculation functions 
    ''' </summary>
    ''' <remarks></remarks>
    Public Class Calculator
        Inherits ACalculator

        ''' <summary>
        ''' The constructor is private, so outside code reaches the calculator only through the
        ''' Shared entry points, and each of those builds a fresh instance per call.
        ''' </summary>
        Private Sub New()

        End Sub

#Region "Calculate"
        ''' <summary>
        '''     Calculates the desired refrigerant property.
        ''' </summary>
        ''' <param name="Refrigerant">      The Refrigerant enum. </param>
        ''' <param name="KnownProperties"> The Known properties flag enum. </param>
        ''' <param name="KnownValue1">      First known value. </param>
        ''' <param name="KnownValue2">      Second known value. </param>
        ''' <param name="DesiredProperty"> Desired property flag enum.. </param>
        ''' <returns>   Return desired properties or Decimal.MaxValue if value cannot be found. </returns>
        ''' <remarks>  The first value of the known properties is always the unit returned by the appropriate function. 
        '''           For example <seealso cref="KnownProperties.P_Sg">P_Sg</seealso> means the first know property is the Pressure and the second is the gas Entropy.</remarks>
        Public Shared Function CalculateProperty(Refrigerant As Refrigerants.Refrigerant, KnownProperties As KnownProperties, KnownValue1 As Decimal, KnownValue2 As Decimal, DesiredProperty As ThermoDynamicProperty) As Decimal
            ' Any exception thrown while solving or evaluating, such as a failed R744 member
            ' access or a Decimal overflow, is logged by the Catch at the end, and callers get
            ' Decimal.MaxValue instead of an exception.
            Try
                ' Both values must pass Util.IsValidNumber and both enums must be set, otherwise
                ' the method returns the sentinel without looking up the refrigerant. And
                ' evaluates all four tests even when an earlier one fails.
                If Util.IsValidNumber(KnownValue1) And
                    Util.IsValidNumber(KnownValue2) And
                    KnownProperties <> KnownProperties.None _
                    And DesiredProperty <> ThermoDynamicProperty.None Then

                    'keep only the current refrigerant
                    Dim FilteredRefrigerantBestFit As ARefrigerantBestFit = GalviNor.Physics.Refrigerants.BestFit.BestFit.GetRefrigerantBestFit(Refrigerant)

                    'create new calculator
                    Dim NewCalculator As New Calculator()
                    ' Both start at zero. Each listed known-property case sets them, but a
                    ' KnownProperties value with no case leaves them at zero, and the property is
                    ' then evaluated at P = 0, T = 0.
                    Dim Pressure, Temperature As Decimal
                    ' Stays Nothing in the PSatg and Other cases, where no search runs.
                    Dim PressureZBrentBounds As ZBrentBounds = Nothing
                    ' This variable has two jobs: in the first Select it names the unknown being
                    ' solved for (T or TSatg), and in the later Selects it is the mode passed to
                    ' the property methods.
                    Dim PressureTemperatureZBrentBounds As ThermoDynamicProperty = ThermoDynamicProperty.None

                    'Calculate the two base know thermodynamics properties

                    Select Case KnownProperties
                        Case KnownProperties.P_Sg 'Pressure and gas entropy are known
                            ' The first known value is the pressure in kPa, as the kPaToPsi
                            ' conversion before the supercritical table lookup shows.
                            Pressure = KnownValue1
                            PressureTemperatureZBrentBounds = ThermoDynamicProperty.T
                            ' The R744 test sits behind AndAlso, so the TryCast to R744 only runs
                            ' when the refrigerant is R744. At or above the supercritical lower
                            ' bound no temperature is solved: it is read from the supercritical
                            ' table (psi, entropy), and S or H is taken straight from the R744 fit
                            ' further down.
                            If (Refrigerant = Refrigerant.R744 AndAlso
                                    (Pressure >= TryCast(FilteredRefrigerantBestFit, R744).SuperCriticalRange.LowerBounds And
                                     KnownProperties = KnownProperties.P_Sg)) = False Then
                                ' Validate the righ bound for the R744
                                PressureZBrentBounds = NewCalculator.GetZBrentBounds(KnownProperties, FilteredRefrigerantBestFit, Pressure, Decimal.MaxValue, PressureTemperatureZBrentBounds)

                                ' EntropyGas in mode T returns KnownValue2 minus the fitted
                                ' entropy at the trial state, so the temperature sought is the one
                                ' that makes that difference zero inside PressureZBrentBounds.
                                Temperature = NewCalculator.ZBrent(KnownValue1, 0, KnownValue2, PressureTemperatureZBrentBounds, PressureZBrentBounds, FilteredRefrigerantBestFit, 52, AddressOf NewCalculator.EntropyGas)
                            Else
                                ' The helper works in Double, so the psi pressure and the entropy
                                ' go in through CDbl and the result comes back through CDec; a
                                ' result outside the Decimal range throws OverflowException and
                                ' ends in the Catch.
                                Temperature = CDec(Interpolation.InterpolationHelper.InterpolateR744SuperCricitalGeneric(CDbl(Util.kPaToPsi(Pressure)), CDbl(KnownValue2), 0, 3, 2))
                            End If
                        ' Same flow as P_Sg, with enthalpy as the second known value and
                        ' EnthalpyGas as the residual.
                        Case KnownProperties.P_Hg
                            Pressure = KnownValue1
                            PressureTemperatureZBrentBounds = ThermoDynamicProperty.T
                            If (Refrigerant = Refrigerant.R744 AndAlso
                                    (Pressure >= TryCast(FilteredRefrigerantBestFit, R744).SuperCriticalRange.LowerBounds And KnownProperties = KnownProperties.P_Hg)) = False Then
                                ' Validate the righ bound for the R744
                                PressureZBrentBounds = NewCalculator.GetZBrentBounds(KnownProperties, FilteredRefrigerantBestFit, Pressure, Decimal.MaxValue, PressureTemperatureZBrentBounds)
                                Temperature = NewCalculator.ZBrent(KnownValue1, 0, KnownValue2, PressureTemperatureZBrentBounds, PressureZBrentBounds, FilteredRefrigerantBestFit, 3, AddressOf NewCalculator.EnthalpyGas)
                            Else
                                ' Supercritical R744: the temperature is read from the table
                                ' (psi, enthalpy), as for the entropy above.
                                Temperature = CDec(Interpolation.InterpolationHelper.InterpolateR744SuperCricitalGeneric(CDbl(Util.kPaToPsi(Pressure)), CDbl(KnownValue2), 0, 4, 2))
                            End If
                        ' The first known value is again used as a pressure, and the temperature
                        ' found is the saturation temperature at that pressure.
                        Case KnownProperties.T_Sg
                            PressureTemperatureZBrentBounds = ThermoDynamicProperty.TSatg
                            Pressure = KnownValue1
                            ' Pressure is a valid number here, so GetZBrentBounds takes its
                            ' pressure branch and brackets temperature from the saturation
                            ' temperature upward.
                            PressureZBrentBounds = NewCalculator.GetZBrentBounds(KnownProperties, FilteredRefrigerantBestFit, Pressure, Decimal.MaxValue, PressureTemperatureZBrentBounds)

                            ' No residual delegate is passed: the search runs in TSatg mode on the
                            ' saturation curve alone.
                            Temperature = NewCalculator.ZBrent(KnownValue1, 0, 0, PressureTemperatureZBrentBounds, PressureZBrentBounds, FilteredRefrigerantBestFit, 7, Nothing)
                        ' Here KnownValue1 is a temperature, and the pressure is the fitted
                        ' saturation pressure at it, because PSaturation in PSatg mode returns
                        ' PSatGas directly.
                        Case KnownProperties.PSatg
                            PressureTemperatureZBrentBounds = ThermoDynamicProperty.PSatg
                            Temperature = KnownValue1 'In that case the temperature is a Psat
                            Pressure = NewCalculator.PSaturation(0, Temperature, FilteredRefrigerantBestFit, ThermoDynamicProperty.PSatg)
                        ' Pressure and temperature are given outright, so no search or table
                        ' lookup runs, even for supercritical R744.
                        Case KnownProperties.Other
                            PressureTemperatureZBrentBounds = ThermoDynamicProperty.Other
                            Pressure = KnownValue1
                            Temperature = KnownValue2
                    End Select


                    ' P, T and TSatg are returned straight from the solved state. For any other
                    ' property this Select only resets the mode, to PSatg or Other, for the
                    ' evaluation that follows.
                    Select Case DesiredProperty

                        Case ThermoDynamicProperty.P
                            Return Pressure
                        Case ThermoDynamicProperty.T
                            Return Temperature
                        Case ThermoDynamicProperty.PSatg
                            PressureTemperatureZBrentBounds = ThermoDynamicProperty.PSatg
                        Case ThermoDynamicProperty.TSatg ' It is always a Psat 
                            Return Temperature
                        Case Else
                            ' In mode Other each property method below skips its residual branch
                            ' and returns the fitted value at (Pressure, Temperature).
                            PressureTemperatureZBrentBounds = ThermoDynamicProperty.Other
                    End Select


                    ' Example: KnownProperties.Other with P = 500, T = 300 and DesiredProperty Rho
                    ' ends as DensityGas(500, 300, 0, fit, Other), which returns the fit's density
                    ' at that state.
                    Select Case DesiredProperty
                        Case ThermoDynamicProperty.S
                            ' Supercritical R744 with known enthalpy: Temperature was read from
                            ' the table, not solved, and entropy comes directly from pressure and
                            ' enthalpy.
                            If (Refrigerant = Refrigerant.R744 AndAlso
                                    (Pressure >= TryCast(FilteredRefrigerantBestFit, R744).SuperCriticalRange.LowerBounds And KnownProperties = KnownProperties.P_Hg)) = True Then
                                Return (TryCast(FilteredRefrigerantBestFit, R744)).EntropyGasUsingEnthalpy(Pressure, KnownValue2)
                            Else
                                ' Otherwise entropy is evaluated at the solved or given
                                ' temperature, with mode Other, so the fitted value itself is
                                ' returned.
                                Return NewCalculator.EntropyGas(Pressure, Temperature, 0, FilteredRefrigerantBestFit, PressureTemperatureZBrentBounds)
                            End If
                        Case ThermoDynamicProperty.H
                            ' Mirror of the entropy case above, keyed on P_Sg instead of P_Hg.
                            If (Refrigerant = Refrigerant.R744 AndAlso
                                    (Pressure >= TryCast(FilteredRefrigerantBestFit, R744).SuperCriticalRange.LowerBounds And
                                    KnownProperties = KnownProperties.P_Sg)) = True Then
                                Return (TryCast(FilteredRefrigerantBestFit, R744)).EnthalpyGasUsingEntropy(Pressure, KnownValue2)
                            Else
                                Return NewCalculator.EnthalpyGas(Pressure, Temperature, 0, FilteredRefrigerantBestFit, PressureTemperatureZBrentBounds)
                            End If
                        Case ThermoDynamicProperty.Rho
                            Return NewCalculator.DensityGas(Pressure, Temperature, 0, FilteredRefrigerantBestFit, PressureTemperatureZBrentBounds)
                        Case ThermoDynamicProperty.k
                            Return NewCalculator.ConductivityGas(Pressure, Temperature, 0, FilteredRefrigerantBestFit, PressureTemperatureZBrentBounds)
                        Case ThermoDynamicProperty.Mu
                            Return NewCalculator.ViscosityGas(Pressure, Temperature, 0, FilteredRefrigerantBestFit, PressureTemperatureZBrentBounds)
                        Case ThermoDynamicProperty.PSatg
                            ' The previous Select set the mode to PSatg, so PSaturation returns
                            ' the fitted saturation pressure at Temperature rather than a
                            ' residual.
                            Return NewCalculator.PSaturation(0, Temperature, FilteredRefrigerantBestFit, PressureTemperatureZBrentBounds)
                        Case ThermoDynamicProperty.PolytropicFactor
                            ' PolytropicFactorGas and CompressibilityFactor take no mode and
                            ' always evaluate directly at the state.
                            Return NewCalculator.PolytropicFactorGas(Pressure, Temperature, FilteredRefrigerantBestFit)
                        Case ThermoDynamicProperty.Z
                            Return NewCalculator.CompressibilityFactor(Pressure, Temperature, FilteredRefrigerantBestFit)
                        Case Else
                            ' Any desired property without a case here returns the not-found
                            ' sentinel.
                            Return Decimal.MaxValue
                    End Select
                Else
                    Return Decimal.MaxValue
                End If
            Catch ex As Exception
                ' Writes the exception and the current working directory to both the console and
                ' Trace before the sentinel is returned.
                Console.WriteLine(ex.ToString())
                Console.WriteLine(String.Format("Current working directory : {0}", Directory.GetCurrentDirectory()))
                Trace.WriteLine(ex.ToString())
                Trace.WriteLine(String.Format("Current working directory : {0}", Directory.GetCurrentDirectory()))
                Return Decimal.MaxValue
            End Try
        End Function

#End Region

        ''' <summary>
        ''' Looks up the fit for the refrigerant and returns Cp from CpGas; the inputs pass
        ''' unchecked to CpGas, which does its own screening.
        ''' </summary>
        Public Shared Function CalculateCP(Refrigerant As Refrigerant, Pression As Decimal, Temperature As Decimal) As Decimal

            Dim RefrigerantBestFit As ARefrigerantBestFit = BestFit.BestFit.GetRefrigerantBestFit(Refrigerant)
            Dim NewCalculator As New Calculator()

            Return NewCalculator.CpGas(Pression, Temperature, RefrigerantBestFit)
        End Function

        ''' <summary>
        ''' Same as CalculateCP but returns Cv from CvGas, which itself calls CpGas.
        ''' </summary>
        Public Shared Function CalculateCV(Refrigerant As Refrigerant, Pression As Decimal, Temperature As Decimal) As Decimal
            Dim RefrigerantBestFit As ARefrigerantBestFit = BestFit.BestFit.GetRefrigerantBestFit(Refrigerant)
            Dim NewCalculator As New Calculator()

            Return NewCalculator.CvGas(Pression, Temperature, RefrigerantBestFit)
        End Function

        ''' <summary>
        ''' These two overrides give the base class the fit's gas-phase DeltaP and DeltaT tables.
        ''' </summary>
        Protected Overrides Function GetDeltaPList(RefrigerantBestFit As ARefrigerantBestFit) As Decimal()
            Return RefrigerantBestFit.GetDeltaP_Gas()
        End Function

        Protected Overrides Function GetDeltaTList(RefrigerantBestFit As ARefrigerantBestFit) As Decimal()
            Return RefrigerantBestFit.GetDeltaT_Gas()
        End Function

        ''' <summary>
        ''' Returns a bracket for the unknown of a search. With a valid P the bracket is in
        ''' temperature; with P invalid and T valid it is in pressure.
        ''' </summary>
        Protected Overrides Function GetZBrentBounds(KnownProperties As Integer, RefrigerantBestFit As ARefrigerantBestFit, P As Decimal, T As Decimal, Unkwnown As Integer) As ZBrentBounds
            Dim result As New ZBrentBounds
            ' Using brent theorem, The solutison is between this two values, getting the upper one has no mathematical signification
            If Util.IsValidNumber(P) Then
                ' The lower end is the saturation temperature at P, searched over the whole gas
                ' temperature range [GasTMin, GasTMax].
                result.LowerBounds = ZBrent(P, 0, 0, ThermoDynamicProperty.TSatg, New ZBrentBounds(RefrigerantBestFit.GasTMin, RefrigerantBestFit.GasTMax), RefrigerantBestFit, ThermoDynamicProperty.PSatg, Nothing)
                ' The upper end is offset from the lower one by CalculateDelta(P). Example: a
                ' saturation temperature of 10 and a delta of 30 give the bracket [10, 40].
                result.UpperBounds = CalculateDelta(P, RefrigerantBestFit) + result.LowerBounds
            ElseIf Util.IsValidNumber(T) Then
                Dim CurrentPressure As Decimal
                Dim CurrentTSat As Decimal
                Dim CurrentDelta As Decimal


                ' Get the first Psat curve that linked with Temperature
                For i As Integer = 0 To RefrigerantBestFit.GetDeltaP_Gas.Count - 1
                    ' GetDeltaP_Gas and GetDeltaT_Gas are read at the same index i, so the DeltaT
                    ' table must have at least as many entries as DeltaP; each table pressure is
                    ' converted from psi to kPa before use.
                    CurrentPressure = RefrigerantBestFit.GetDeltaP_Gas()(i)
                    CurrentPressure = Util.PsiTokPa(CurrentPressure)
                    CurrentTSat = ZBrent(CurrentPressure, 0, 0, ThermoDynamicProperty.TSatg, New ZBrentBounds(RefrigerantBestFit.GasTMin, RefrigerantBestFit.GasTMax), RefrigerantBestFit, ThermoDynamicProperty.PSatg, Nothing)
                    CurrentDelta = RefrigerantBestFit.GetDeltaT_Gas()(i)
                    ' The first table pressure whose saturation temperature plus its DeltaT
                    ' exceeds T becomes the lower bound. Example: TSat 20 and DeltaT 15 accept any
                    ' T below 35. If no entry qualifies, the lower bound keeps its initial value.
                    If T < CurrentTSat + CurrentDelta Then
                        result.LowerBounds = CurrentPressure
                        Exit For
                    End If
                Next
                ' The upper end is always the top of the third gas range, converted from psi to
                ' kPa.
                result.UpperBounds = Util.PsiTokPa(RefrigerantBestFit.GasValidityRange3.UpperBounds)
            End If
            ' If neither P nor T is valid, the bracket is returned as freshly constructed.
            Return result
        End Function

#Region "specific Properties calculation"
        ''' <summary>
        ''' Mode T or P returns Conductivity minus the fitted conductivity, which is zero at the
        ''' sought state, or the sentinel when the fit gives no valid number. Any other mode returns
        ''' the fitted value and ignores Conductivity.
        ''' </summary>
        Private Function ConductivityGas(P As Decimal, T As Decimal, Conductivity As Decimal, RefrigerantBestFit As ARefrigerantBestFit, Unknown As ThermoDynamicProperty) As Decimal
            Dim GasConductivity As Decimal

            Select Case Unknown
                Case ThermoDynamicProperty.T, ThermoDynamicProperty.P
                    GasConductivity = RefrigerantBestFit.ConductivityGas(P, T)
                    If Util.IsValidNumber(GasConductivity) = False Then
                        Return Decimal.MaxValue
                    End If
                    Return Conductivity - GasConductivity
                Case Else
                    Return RefrigerantBestFit.ConductivityGas(P, T)
            End Select
        End Function

        ''' <summary>
        ''' Same two-mode pattern as ConductivityGas, for density. CalculateProperty uses the raw
        ''' mode for Rho and for the density-based derived values.
        ''' </summary>
        Private Function DensityGas(P As Decimal, T As Decimal, Density As Decimal, RefrigerantBestFit As ARefrigerantBestFit, Unknown As ThermoDynamicProperty) As Decimal
            Dim GasDensity As Decimal

            Select Case Unknown
                Case ThermoDynamicProperty.T, ThermoDynamicProperty.P
                    GasDensity = RefrigerantBestFit.DensityGas(P, T)
                    If Util.IsValidNumber(GasDensity) = False Then
                        Return Decimal.MaxValue
                    End If
                    Return Density - GasDensity
                Case Else
                    Return RefrigerantBestFit.DensityGas(P, T)
            End Select

        End Function

        ''' <summary>
        ''' Example in mode T: a target of 420 and a fitted 415 at the trial temperature give 5, and
        ''' the result falls to 0 as the trial reaches the temperature whose fitted enthalpy is 420.
        ''' </summary>
        Private Function EnthalpyGas(P As Decimal, T As Decimal, Enthalpy As Decimal, RefrigerantBestFit As ARefrigerantBestFit, Unknown As ThermoDynamicProperty) As Decimal
            ' Get Gas enthalpy
            Dim GasEnthalpy As Decimal

            Select Case Unknown
                Case ThermoDynamicProperty.T, ThermoDynamicProperty.P
                    GasEnthalpy = RefrigerantBestFit.EnthalpyGas(P, T)
                    If Util.IsValidNumber(GasEnthalpy) = False Then
                        Return Decimal.MaxValue
                    End If
                    Return Enthalpy - GasEnthalpy
                Case Else
                    Return RefrigerantBestFit.EnthalpyGas(P, T)
            End Select

        End Function

        ''' <summary>
        ''' Same pattern for entropy. CalculateProperty passes it by AddressOf as the residual for
        ''' P_Sg searches and calls it in raw mode for DesiredProperty S.
        ''' </summary>
        Private Function EntropyGas(P As Decimal, T As Decimal, Entropy As Decimal, RefrigerantBestFit As ARefrigerantBestFit, Unknown As ThermoDynamicProperty) As Decimal
            Dim GasEntropy As Decimal

            Select Case Unknown
                Case ThermoDynamicProperty.T, ThermoDynamicProperty.P
                    GasEntropy = RefrigerantBestFit.EntropyGas(P, T)
                    If Util.IsValidNumber(GasEntropy) = False Then
                        Return Decimal.MaxValue
                    End If
                    Return Entropy - GasEntropy
                Case Else
                    Return RefrigerantBestFit.EntropyGas(P, T)
            End Select

        End Function

        ''' <summary>
        ''' Needs a fit; a missing one gives the sentinel.
        ''' </summary>
        Protected Overrides Function PSaturation(PSat As Decimal, Tsat As Decimal, RefrigerantBestFit As ARefrigerantBestFit, Unknown As Integer) As Decimal

            If RefrigerantBestFit Is Nothing Then
                Return Decimal.MaxValue
            End If

            Select Case Unknown
                ' Returns the fitted saturation pressure at Tsat; PSat is ignored.
                Case ThermoDynamicProperty.PSatg
                    Return RefrigerantBestFit.PSatGas(Tsat)
                ' Returns PSat minus the fitted saturation pressure, which is zero where Tsat is
                ' the saturation temperature for PSat, or the sentinel if the fit fails.
                Case ThermoDynamicProperty.TSatg
                    Dim CurrentPSat As Decimal = RefrigerantBestFit.PSatGas(Tsat)
                    If Util.IsValidNumber(CurrentPSat) = False Then
                        Return Decimal.MaxValue
                    End If

                    Return PSat - CurrentPSat
            End Select

            ' Any mode other than PSatg or TSatg gives the sentinel.
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Same two-mode pattern as ConductivityGas, for viscosity.
        ''' </summary>
        Private Function ViscosityGas(P As Decimal, T As Decimal, Viscosity As Decimal, RefrigerantBestFit As ARefrigerantBestFit, Unknown As ThermoDynamicProperty) As Decimal
            Dim GasViscosity As Decimal

            Select Case Unknown
                Case ThermoDynamicProperty.T, ThermoDynamicProperty.P
                    GasViscosity = RefrigerantBestFit.ViscosityGas(P, T)
                    If Util.IsValidNumber(GasViscosity) = False Then
                        Return Decimal.MaxValue
                    End If
                    Return Viscosity - GasViscosity
                Case Else
                    Return RefrigerantBestFit.ViscosityGas(P, T)
            End Select
        End Function

        ''' <summary>
        ''' Only a missing fit is screened; P and T go straight to KFactorGas.
        ''' </summary>
        Private Function PolytropicFactorGas(P As Decimal, T As Decimal, RefrigerantBestFit As ARefrigerantBestFit) As Decimal
            If RefrigerantBestFit Is Nothing Then
                Return Decimal.MaxValue
            End If
            Return RefrigerantBestFit.KFactorGas(P, T)

        End Function

        ''' <summary>
        ''' Cp as a central difference of the fitted enthalpy over T ± 7, so the divisor is always
        ''' 14. Example: enthalpies of 420 at T + 7 and 406 at T − 7 give (420 − 406) / 14 = 1.
        ''' </summary>
        Private Function CpGas(P As Decimal, T As Decimal, RefrigerantBestFit As ARefrigerantBestFit) As Decimal
            If RefrigerantBestFit Is Nothing Then
                Return Decimal.MaxValue
            End If
            ' Returns the sentinel only when both P and T fail the validity check.
            If Util.IsValidNumber(P) = False And Util.IsValidNumber(T) = False Then
                Return Decimal.MaxValue
            End If
            Try
                Dim DeltaT As Decimal = 7
                Dim ResultPlusDeltaT As Decimal = RefrigerantBestFit.EnthalpyGas(P, T + DeltaT)
                Dim ResultMoinssDeltaT As Decimal = RefrigerantBestFit.EnthalpyGas(P, T - DeltaT)

                Return ((ResultPlusDeltaT - ResultMoinssDeltaT) / ((T + DeltaT) - (T - DeltaT)))
            Catch ex As Exception
                Return Decimal.MaxValue
            End Try
        End Function

        ''' <summary>
        ''' Cv from the relation Cp − v·T·β²/κ, with v from CalculateMu (specific volume), β from
        ''' CalculateBeta and κ from CalculateAlpha, each built from finite differences of the
        ''' fitted density.
        ''' </summary>
        Private Function CvGas(P As Decimal, T As Decimal, RefrigerantBestFit As ARefrigerantBestFit) As Decimal
            If RefrigerantBestFit Is Nothing Then
                Return Decimal.MaxValue
            End If
            If Util.IsValidNumber(P) = False And Util.IsValidNumber(T) = False Then
                Return Decimal.MaxValue
            End If
            Try
                Dim Cp As Decimal = CpGas(P, T, RefrigerantBestFit)
                Dim Mu As Decimal = CalculateMu(P, T, RefrigerantBestFit)
                Dim Beta As Decimal = CalculateBeta(P, T, RefrigerantBestFit)
                Dim Alpha As Decimal = CalculateAlpha(P, T, RefrigerantBestFit)

                ' ^ works in Double, so the right-hand side is computed as Double and converted
                ' back to Decimal on return. A zero Alpha gives an infinite Double, its conversion
                ' throws, and the Catch returns the sentinel.
                Return Cp - (Mu * T * Beta ^ 2 / Alpha)
            Catch ex As Exception
                Return Decimal.MaxValue
            End Try
        End Function

        ''' <summary>
        ''' Isothermal compressibility as −ρ·(v(PlusP) − v(MinusP)) / (PlusP − MinusP), with a step
        ''' of 20 on each side of P unless a range end forces a shift.
        ''' </summary>
        Private Function CalculateAlpha(P As Decimal, T As Decimal, RefrigerantBestFit As ARefrigerantBestFit) As Decimal
            Try
                Dim deltaP As Decimal = 20
                Dim MinusP As Decimal = P - deltaP
                Dim PlusP As Decimal = P + deltaP
                ' MinusP holds the lower pressure and PlusP the higher one. Near the ends of the
                ' validity ranges the step is clamped and mirrored so that P stays in the middle.
                ' Example: lower bound 10 and P 15 give 10 and 20.
                If MinusP < RefrigerantBestFit.GasValidityRange1.LowerBounds Then
                    MinusP = RefrigerantBestFit.GasValidityRange1.LowerBounds
                    PlusP = (P - RefrigerantBestFit.GasValidityRange1.LowerBounds) + P
                    ' When P sits on the lower bound, both ends coincide. Example: bound 10 and P
                    ' 10 give 10 and 10, so PlusP moves to 15 and the divisor stays nonzero.
                    If System.Math.Round(MinusP, 0) = System.Math.Round(PlusP, 0) Then
                        PlusP += 5
                    End If
                ElseIf PlusP > RefrigerantBestFit.GasValidityRange3.UpperBounds Then
                    PlusP = RefrigerantBestFit.GasValidityRange3.UpperBounds
                    MinusP = P - (RefrigerantBestFit.GasValidityRange3.UpperBounds - P)
                    ' Same safeguard at the top: MinusP is lowered by 5 when it rounds to the same
                    ' whole number as PlusP.
                    If System.Math.Round(MinusP, 0) = System.Math.Round(PlusP, 0) Then
                        MinusP -= 5
                    End If
                End If
                Return -RefrigerantBestFit.DensityGas(P, T) * ((CalculateMu(PlusP, T, RefrigerantBestFit) - CalculateMu(MinusP, T, RefrigerantBestFit)) / (PlusP - MinusP))
            Catch ex As Exception
                Return Decimal.MaxValue
            End Try
        End Function

        Private Function CalculateBeta(P As Decimal, T As Decimal, RefrigerantBestFit As ARefrigerantBestFit) As Decimal
            Try
                ' Thermal expansion coefficient as ρ·(v(T + 7) − v(T − 7)) / 14; the temperature
                ' steps are not limited to any range.
                Dim deltaT As Decimal = 7
                Dim MinusT As Decimal = T - deltaT
                Dim PlusT As Decimal = T + deltaT

                Return RefrigerantBestFit.DensityGas(P, T) * ((CalculateMu(P, PlusT, RefrigerantBestFit) - CalculateMu(P, MinusT, RefrigerantBestFit)) / (PlusT - MinusT))
            Catch ex As Exception
                Return Decimal.MaxValue
            End Try
        End Function

        ''' <summary>
        ''' Specific volume as the reciprocal of the fitted density. A zero density throws
        ''' DivideByZeroException, and the Catch returns the sentinel.
        ''' </summary>
        Private Function CalculateMu(P As Decimal, T As Decimal, RefrigerantBestFit As ARefrigerantBestFit) As Decimal
            Try
                Return 1D / RefrigerantBestFit.DensityGas(P, T)
            Catch ex As Exception
                Return Decimal.MaxValue
            End Try
        End Function

        ''' <summary>
        ''' Z = P·N / (n·R·T), with N = 1, n the molar density from CalculateN and R = 8.314.
        ''' Example: P 100, n 0.04 and T 300 give 100 / 99.768 ≈ 1.0023.
        ''' </summary>
        Private Function CompressibilityFactor(P As Decimal, T As Decimal, RefrigerantBestFit As ARefrigerantBestFit) As Decimal
            If RefrigerantBestFit Is Nothing Then
                Return Decimal.MaxValue
            End If
            ' An invalid P or an invalid T, either one, returns the sentinel.
            If Util.IsValidNumber(P) = False Or Util.IsValidNumber(T) = False Then
                Return Decimal.MaxValue
            End If
            Try
                Dim PPa As Decimal = Util.kPaToPa(P)
                Const R As Decimal = 8314D / 1000D
                Dim N As Decimal = 1D
                Dim Ni As Decimal = CalculateN(P, T, RefrigerantBestFit)

                Return P * N / (Ni * R * T)
            Catch ex As Exception
                Return Decimal.MaxValue
            End Try
        End Function

        ''' <summary>
        ''' Molar density: the fitted density divided by the fit's molar mass. A zero molar mass
        ''' throws, and the Catch returns the sentinel.
        ''' </summary>
        Private Function CalculateN(P As Decimal, T As Decimal, RefrigerantBestFit As ARefrigerantBestFit) As Decimal
            If RefrigerantBestFit Is Nothing Then
                Return Decimal.MaxValue
            End If
            If Util.IsValidNumber(P) = False Or Util.IsValidNumber(T) = False Then
                Return Decimal.MaxValue
            End If
            Try
                Dim Density As Decimal = RefrigerantBestFit.DensityGas(P, T)
                Dim MolarMass As Decimal = RefrigerantBestFit.MolarMass
                Return Density / MolarMass
            Catch ex As Exception
                Return Decimal.MaxValue
            End Try
        End Function
#End Region

    End Class
End Namespace

#Region "COM Calculator"

''' <summary>
''' the ComCalculator class is used for calling the calculation functions from a COM program
''' </summary>
''' <remarks></remarks>
<System.Runtime.InteropServices.ComVisible(True)>
<System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)>
<System.Runtime.InteropServices.ProgId("GalviNor.Calculator")>
Public Class Calculator
    Implements ICalculator

    ''' <summary>
    ''' ClassInterfaceType.None stops COM from generating a class interface, so COM clients reach
    ''' this class under its ProgId only through ICalculator, and this is its one member.
    ''' </summary>
    Public Function GetMyString() As String Implements ICalculator.GetMyString
        Return ""
    End Function

End Class

#End Region
