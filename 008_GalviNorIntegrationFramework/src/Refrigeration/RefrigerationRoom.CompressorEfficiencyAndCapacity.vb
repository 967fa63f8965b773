' Computes compressor operating points for a refrigeration room by searching for the root of a
' thermodynamic cycle model. zBrent_IsentropicEfficiency runs Brent's method over a range of
' isentropic efficiencies. Each trial calls SpecificConsumption, which rebuilds the discharge,
' condenser-outlet and mass-flow values in the shared Results object. It returns the gap between
' the compressor's rated specific consumption and the computed one. zBrent_CompressorCapacity runs
' the same search with CompressorWork as the residual. Compressor, Results and
' MassFlowCompressorOutlet are passed by reference, so afterwards they hold whatever the latest
' trial wrote.
Imports System.Math
Imports System.Xml.Serialization
Imports GalviNor.Util
Imports GalviNor.Util.Collections
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Physics.Refrigerants.Gas
Imports GalviNor.Physics.Refrigerants.Liquid
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.ExtensionMethods
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Parser
Imports GalviNor.Integration.Framework.Refrigeration.RefrigerationEnums
Imports GalviNor.Integration.Framework.BaseFramework.Parser

Namespace Refrigeration
Partial Public Class RefrigerationRoom
    Inherits AEquipmentRoom


#Region "State points update"

#Region "Isentropic Efficiency calculations"


#Region "Brent algorithm"
    ''' <summary>
    ''' Brent's method finds the nIsentropic in [BorneMin, BorneMax] where SpecificConsumption
    ''' returns zero, using inverse quadratic interpolation, secant steps or bisection. b is the
    ''' best estimate, a the previous point and c the point on the other side of the root. The
    ''' bounds are not checked for a sign change, and b is returned after ITMAX evaluations even
    ''' without convergence.
    ''' </summary>
    Private Function zBrent_IsentropicEfficiency(ByRef Compressor As Compressor, ByRef Results As CompressorResults, ByVal BorneMin As Decimal, ByVal BorneMax As Decimal, ByVal S1 As Decimal, ByVal AverDischPress As Decimal, ByVal EffPenalty As Decimal, ByVal H1Gas As Decimal, ByVal CoolingLoad As Decimal, ByRef MassFlowCompressorOutlet As Decimal) As Decimal
        Dim ITMAX As Integer = 100  'Max Nbr of iteration
        Dim EPS As Decimal = 3.0E-11  'Error Tolerance
        Dim a, b, c, fa, fb, fc, d, s, p, q, r, sRatio As Decimal
        Dim i As Integer
        Dim Toll1, Toll2, Rapp As Decimal


        a = BorneMin
        b = BorneMax
        Toll1 = 0.00001

        fa = SpecificConsumption(Compressor, Results, a, S1, AverDischPress, EffPenalty, H1Gas, CoolingLoad, MassFlowCompressorOutlet)
        fb = SpecificConsumption(Compressor, Results, b, S1, AverDischPress, EffPenalty, H1Gas, CoolingLoad, MassFlowCompressorOutlet)
        ' Because fc starts equal to fb, the first pass always sets c = a and the step sizes to
        ' the full interval, unless fb is exactly zero.
        fc = fb

        For i = 1 To ITMAX
            ' When b and c no longer straddle a sign change, the bracket is reset using the
            ' previous point a.
            If (fb * fc > 0) Then
                c = a
                fc = fa
                d = b - a
                s = d
            End If

            ' Keeps b as the point with the smaller residual; a and c both take the old b, which
            ' forces a secant step next.
            If (Abs(fc) < Abs(fb)) Then
                a = b
                b = c
                c = a
                fa = fb
                fb = fc
                fc = fa
            End If
            ' The tolerance has a relative part plus an absolute floor; for b = 0.8 it is
            ' 2*3e-11*0.8 + 5e-6, about 5.00005e-6.
            Toll2 = 2 * EPS * Abs(b) + 0.5D * Toll1
            Rapp = 0.5D * (c - b)
            ' Under the isentropic-efficiency method the residual is always 0, so this returns
            ' BorneMax on the first pass.
            If (Abs(Rapp) <= Toll2 Or fb = 0) Then
                Return b
            End If
            ' Interpolates only if the step before last was not tiny and the last step reduced the
            ' residual; otherwise it bisects.
            If (Abs(s) >= Toll2 And Abs(fa) > Abs(fb)) Then
                ' The condition |fa| > |fb| already guarantees fa is nonzero here.
                If fa <> 0 Then sRatio = fb / fa
                ' With two distinct points it uses the secant formula, and with three it uses
                ' inverse quadratic interpolation; p/q is the proposed step.
                If (a = c) Then
                    p = 2 * Rapp * sRatio
                    q = 1 - sRatio
                Else
                    If fc <> 0 Then
                        q = fa / fc
                        r = fb / fc
                    End If
                    p = sRatio * (2 * Rapp * q * (q - r) - (b - a) * (r - 1))
                    q = (q - 1) * (r - 1) * (sRatio - 1)
                End If
                ' Puts the sign in q so that p is nonnegative and the acceptance test can compare
                ' magnitudes.
                If p > 0 Then q = -q
                p = Abs(p)

                ' Accepts the interpolated step only if it stays within three quarters of the
                ' bracket and is under half the step before last; the comparison is done in
                ' Double.
                If (2.0 * CDbl(p) < 3.0 * CDbl(Rapp) * CDbl(q) - CDbl(Abs(Toll2 * q)) And 2.0 * CDbl(p) < CDbl(Abs(s * q))) Then
                    s = d
                    If q <> 0 Then d = p / q
                Else
                    d = Rapp
                    s = d
                End If
            Else
                d = Rapp
                s = d
            End If
            a = b
            fa = fb

            ' A step below tolerance is replaced by a tolerance-sized step toward c, with
            ' Rapp/|Rapp| giving the direction.
            If (Abs(d) > Toll2) Then
                b = b + d
            Else
                If Rapp <> 0 Then
                    b = b + Abs(Toll2) * Rapp / Abs(Rapp)
                End If
            End If
            ' Each evaluation overwrites Results and MassFlowCompressorOutlet for the new b.
            fb = SpecificConsumption(Compressor, Results, b, S1, AverDischPress, EffPenalty, H1Gas, CoolingLoad, MassFlowCompressorOutlet)
        Next
        Return b

    End Function


    ''' <summary>
    ''' Lists the refrigerants for which SpecificConsumption checks whether the isentropic discharge
    ''' falls below saturated-vapor entropy. No return type is declared, so the Boolean comes back
    ''' as Object.
    ''' </summary>
    Private Shared Function CanGenerateDroplets(Refrigerant As Refrigerant)
        If Refrigerant = Refrigerant.NH3 Then Return True
        If Refrigerant = Refrigerant.R123 Then Return True
        If Refrigerant = Refrigerant.R134A Then Return True
        If Refrigerant = Refrigerant.R12 Then Return True
        If Refrigerant = Refrigerant.R717 Then Return True
        If Refrigerant = Refrigerant.R245fa Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Decides whether isentropic compression from the suction state to condenser pressure would
    ''' end in the two-phase region, by following the refrigerant from evaporator inlet to
    ''' compressor inlet.
    ''' </summary>
    Private Shared Function IsLiquidDropletsGeneratedInCompressor(Compressor As Compressor) As Boolean
        If Not CanGenerateDroplets(Compressor.Refrigerant) Then Return False

        ' Gauge readings become absolute by adding 14.7; for example, 185 psig gives 199.7 psia.
        Dim CondenserPressureIN_psia = Compressor.CondenserPressure.Value(Unit:=Pressure.Unit.psiG) + 14.7D
        Dim SuctionPressureIN_psia = Compressor.SuctionPressure.Value(Unit:=Pressure.Unit.psiG) + 14.7D
        Dim InletEvaporatorPressure = New Pressure(SuctionPressureIN_psia + Compressor.PaSuctionLosses.Value(Pressure.Unit.psi), Pressure.Unit.psi)
        Dim InletEvaporatorTemperature = New Temperature(RefrigerantProperties.Calculate(Compressor.Refrigerant, Gas.KnownProperties.Pressure, InletEvaporatorPressure.Value(Pressure.Unit.psi), 0D, Gas.ThermoDynamicProperty.SaturationTemperature), Temperature.Unit.Celsius)
        Dim Temp_inlet_evap = InletEvaporatorTemperature.Value(Temperature.Unit.Celsius) + Compressor.EvaporatorSuperheat.Value(Temperature.Unit.Celsius)
        Dim InletEvaporatorEnthalpy = RefrigerantProperties.Calculate(Compressor.Refrigerant, Gas.KnownProperties.Temperature, InletEvaporatorPressure.Value(Pressure.Unit.psi), Temp_inlet_evap, Gas.ThermoDynamicProperty.Enthalpy)
        ' Treats the drop from evaporator pressure (suction plus suction losses) to suction
        ' pressure as constant-enthalpy, then adds heat ingress to the resulting temperature.
        Dim InletCompressorTemperature = RefrigerantProperties.Calculate(Compressor.Refrigerant, Gas.KnownProperties.Enthalpy, SuctionPressureIN_psia, InletEvaporatorEnthalpy, Gas.ThermoDynamicProperty.Temperature)
        Dim TsatSurchauffeInletEvap = New Temperature(InletCompressorTemperature + Compressor.HeatIngress.Value(DeltaTemperature.Unit.Celsius), Temperature.Unit.Celsius)
        Dim EntropyGasInletCompressor = RefrigerantProperties.Calculate(Compressor.Refrigerant, Gas.KnownProperties.Temperature, SuctionPressureIN_psia, TsatSurchauffeInletEvap.Value(Temperature.Unit.Celsius), Gas.ThermoDynamicProperty.Entropy)
        Dim SgasInletCompressor As Decimal = EntropyGasInletCompressor
        Dim TsatCondenserInlet = RefrigerantProperties.Calculate(Compressor.Refrigerant, Gas.KnownProperties.Pressure, CondenserPressureIN_psia, 0D, Gas.ThermoDynamicProperty.SaturationTemperature)
        ' Entropy is read 0.01 °C above saturation so that the gas-side value at the dew point is
        ' returned.
        Dim SgasSatCondenserInlet = RefrigerantProperties.Calculate(Compressor.Refrigerant, Gas.KnownProperties.Temperature, CondenserPressureIN_psia, TsatCondenserInlet + 0.01D, Gas.ThermoDynamicProperty.Entropy)

        ' An inlet entropy below the saturated-vapor entropy at condenser pressure means an
        ' isentropic path would end as a wet mixture.
        Return SgasInletCompressor < SgasSatCondenserInlet

    End Function


#End Region

    ''' <summary>
    ''' Residual for the efficiency solver. For one trial isentropic efficiency it recomputes the
    ''' cycle values in Results and returns rated minus computed specific consumption.
    ''' Results.H_EvaporatorGas must already be set.
    ''' </summary>
    Private Function SpecificConsumption(ByRef Compressor As Compressor, ByRef Results As CompressorResults, ByVal nIsentropic As Decimal, ByVal S1 As Decimal, ByVal AverDischPress As Decimal, ByVal EffPenalty As Decimal, ByVal H1Gas As Decimal, ByVal CoolingLoad As Decimal, ByRef MassFlowCompressorOutlet As Decimal) As Decimal

        Dim H_comp2, P_h23i, H3E As Decimal
        Dim H3_RC_test2 As Decimal
        Dim averMass_flow_RC As Decimal = 0.0
        Dim InterMass_flow As Decimal = 0.0
        Dim H3_RC_test As Decimal = 0.0


        Dim S2 As Decimal = S1


        Results.IsentropicEfficiency = nIsentropic
        H_comp2 = 0.0         'h2''

        Results.H2S = RefrigerantProperties.Calculate(Compressor.Refrigerant,
                                                      Gas.KnownProperties.Entropy,
                                                      AverDischPress,
                                                      S1,
                                                      Gas.ThermoDynamicProperty.Enthalpy)

        If CanGenerateDroplets(Compressor.Refrigerant) Then
            Dim DewPointTemp = RefrigerantProperties.Calculate(Compressor.Refrigerant, Gas.KnownProperties.Pressure, AverDischPress, 0D, Gas.ThermoDynamicProperty.SaturationTemperature)
            Dim Hgas_DewPoint = RefrigerantProperties.Calculate(Compressor.Refrigerant, Gas.KnownProperties.Temperature, AverDischPress, DewPointTemp, Gas.ThermoDynamicProperty.Enthalpy)
            Dim SgasDewPoint = RefrigerantProperties.Calculate(Compressor.Refrigerant, Gas.KnownProperties.Temperature, AverDischPress, DewPointTemp + 0.01D, Gas.ThermoDynamicProperty.Entropy)
            If S2 < SgasDewPoint Then
                Dim SliquidDewPoint = RefrigerantProperties.Calculate(Compressor.Refrigerant, Liquid.KnownProperties.Pressure, AverDischPress, DewPointTemp, Liquid.ThermoDynamicProperty.Entropy)
                ' Liquid fraction by the entropy lever rule: with Sgas 1.2, Sliquid 0.4 and S2
                ' 1.0, (1.0-1.2)/(0.4-1.2) = 0.25, so H2S mixes 25% liquid and 75% vapor dew-point
                ' enthalpy.
                Dim PercentLiquid = (S2 - SgasDewPoint) / (SliquidDewPoint - SgasDewPoint)
                Dim HliquidDewPoint = RefrigerantProperties.Calculate(Compressor.Refrigerant, Liquid.KnownProperties.Pressure, AverDischPress, DewPointTemp, Liquid.ThermoDynamicProperty.Enthalpy)
                Results.H2S = PercentLiquid * HliquidDewPoint + (1 - PercentLiquid) * Hgas_DewPoint
            End If
        End If
        ' Divides the isentropic enthalpy rise by efficiency times (1 - penalty): a rise of 100 at
        ' 0.8 and 0.05 gives H1Gas + 131.6. If the denominator is invalid, H_comp2 stays 0.
        If (IsValidDenominator(nIsentropic * (1 - EffPenalty))) Then _
            H_comp2 = (Results.H2S - H1Gas) / (nIsentropic * (1 - EffPenalty)) + H1Gas

        ' Despite its name, H3E holds a temperature: the condenser saturation temperature after
        ' discharge losses, minus subcooling.
        H3E = RefrigerantProperties.Calculate(Compressor.Refrigerant,
                                             Gas.KnownProperties.Pressure,
                                             AverDischPress - Compressor.PaDischLosses.Value(Pressure.Unit.psi),
                                             0D, Gas.ThermoDynamicProperty.SaturationTemperature) -
                                             Compressor.CondenserSubcooling.Value(DeltaTemperature.Unit.Celsius)


        ' Subcooled liquid enthalpy leaving the condenser, at that same reduced pressure.
        Results.H3_RC = RefrigerantProperties.Calculate(Compressor.Refrigerant,
                                                        Liquid.KnownProperties.Pressure,
                                                        AverDischPress - Compressor.PaDischLosses.Value(Pressure.Unit.psi),
                                                        H3E,
                                                        Liquid.ThermoDynamicProperty.Enthalpy)


        H3_RC_test2 = Results.H3_RC


        ' Mass flow is the cooling load times constants, divided by the evaporator enthalpy gain;
        ' if that gain is invalid, M_refri keeps its previous value in Results.
        If (IsValidDenominator(Results.H_EvaporatorGas - H3_RC_test2)) Then _
            Results.M_refri = (CoolingLoad * 4.72D * 0.746D) / (Results.H_EvaporatorGas - H3_RC_test2)

        Results.CompressorPowerUsage = (H_comp2 - H1Gas) * Results.M_refri
        ''Pertes compresseurs et electromagnetique''''''''''''

        P_h23i = Compressor.HeatLoss / 100
        ' HeatLoss is a percentage of the compression rise taken off the discharge gas; 10% of a
        ' 131.6 rise lowers the enthalpy by 13.16 before T2 is read.
        Results.H2_Losses = H_comp2 - ((H_comp2 - H1Gas) * P_h23i)

        Results.T2 = RefrigerantProperties.Calculate(Compressor.Refrigerant,
                                                     Gas.KnownProperties.Enthalpy,
                                                     AverDischPress,
                                                     Results.H2_Losses,
                                                     Gas.ThermoDynamicProperty.Temperature)

        ' Only liquid-injected screw compressors adjust mass flow; in every other case
        ' MassFlowCompressorOutlet is not written.
        If Compressor.CompressorType = BaseFramework.Parser.CompressorType.SingleScrew Or Compressor.CompressorType = BaseFramework.Parser.CompressorType.TwinScrew Then
            If Compressor.Oil_Cooling = OilcoolingType.LiquidInjection Then
                Results.H2_Screw = RefrigerantProperties.Calculate(Compressor.Refrigerant,
                                                                 Gas.KnownProperties.Temperature,
                                                                 AverDischPress,
                                                                 Compressor.DischargeTemperature.Value(Temperature.Unit.Celsius),
                                                                 Gas.ThermoDynamicProperty.Enthalpy)
                ' Injected flow comes from an energy balance: gas cooled from H2_Losses to
                ' H2_Screw, the enthalpy at the measured discharge temperature. The injected
                ' liquid starts at H3_RC, less half the compression rise. If the denominator is
                ' invalid, the injected flow stays 0.
                If IsValidDenominator(Results.H2_Screw - Results.H3_RC - 0.5 * (Results.H2_Losses - H1Gas)) Then _
                    InterMass_flow = (Results.M_refri * (Results.H2_Losses - Results.H2_Screw)) / (Results.H2_Screw - Results.H3_RC - 5E-1 * (Results.H2_Losses - H1Gas))

                H3_RC_test = Results.M_refri
                ' Outlet flow includes the injected liquid; power uses the average of inlet and
                ' outlet flow, so 1.0 and 1.2 give 1.1.
                MassFlowCompressorOutlet = Results.M_refri + InterMass_flow
                averMass_flow_RC = (H3_RC_test + MassFlowCompressorOutlet) / 2
                Results.M_refri = averMass_flow_RC
                Results.CompressorPowerUsage = Results.M_refri * (H_comp2 - H1Gas)
            End If
        End If
        Dim Eff_load As Decimal
        ' Chooses the residual by calculation method; any other method leaves Eff_load at 0.
        If Compressor.CalculationMethod = CompressorEfficiencyCalculation.IsentropicEfficiency Then
            Eff_load = 0
        ElseIf Compressor.CalculationMethod = CompressorEfficiencyCalculation.SpecificConsumption Then
            Dim tmpMin As Decimal = 0
            ' Computed specific consumption is the power divided by 0.746 and by the cooling load,
            ' or 0 when the load is invalid.
            If IsValidDenominator(CoolingLoad) Then tmpMin = (Results.CompressorPowerUsage / 746E-3) / CoolingLoad
            ' A trial at exactly 1.0 efficiency records the lowest reachable specific consumption.
            If nIsentropic = 1.0 Then
                Results.MinSpecificConsumption = tmpMin
            End If
            ' Positive while the rated figure exceeds the computed one; the root is where they
            ' match.
            Eff_load = Compressor.Eff_Load.Value(SpecificConsumptionRefrigeration.Unit.BhpPerTR) - tmpMin
        End If
        Return (Eff_load)
    End Function

    ''' <summary>
    ''' The same Brent search over [BornMin, BornMax], with CompressorWork as the residual. No
    ''' return type is declared, so b comes back as Object.
    ''' </summary>
    Private Function zBrent_CompressorCapacity(ByRef Compressor As Compressor, ByRef Results As CompressorResults, ByVal BornMin As Decimal, ByVal BornMax As Decimal, ByVal S1 As Decimal, ByVal AverDischPress As Decimal, ByVal EffPenalty As Decimal, ByVal H1Gas As Decimal, ByRef MassFlowCompressorOutlet As Decimal)
        Dim ITMAX As Integer = 100  'Max Nbr of iteration
        Dim EPS As Decimal = 3.0E-11  'Error Tolerance
        Dim a, b, c, fa, fb, fc, d, s, p, q, r, sRatio As Decimal
        Dim i As Integer
        Dim Toll1, Toll2, Rapp As Decimal

        a = BornMin
        b = BornMax
        Toll1 = 0.00001

        fa = CompressorWork(Compressor, Results, a, S1, AverDischPress, EffPenalty, H1Gas, MassFlowCompressorOutlet)
        fb = CompressorWork(Compressor, Results, b, S1, AverDischPress, EffPenalty, H1Gas, MassFlowCompressorOutlet)
        fc = fb

        For i = 1 To ITMAX
            If (fb * fc > 0) Then
                c = a
                fc = fa
                d = b - a
                s = d
            End If

            If (Abs(fc) < Abs(fb)) Then
                a = b
                b = c
                c = a
                fa = fb
                fb = fc
                fc = fa
            End If
            Toll2 = 2 * EPS * Abs(b) + 0.5D * Toll1
            Rapp = 0.5D * (c - b)
            If (Abs(Rapp) <= Toll2 Or fb = 0) Then
                Return b
            End If
            If (Abs(s) >= Toll2 And Abs(fa) > Abs(fb)) Then
                If fa <> 0 Then sRatio = fb / fa
                If (a = c) Then
                    p = 2 * Rapp * sRatio
                    q = 1 - sRatio
                Else
                    If fc <> 0 Then
                        q = fa / fc
                        r = fb / fc
                    End If
                    p = sRatio * (2 * Rapp * q * (q - r) - (b - a) * (r - 1))
                    q = (q - 1) * (r - 1) * (sRatio - 1)
                End If
                If p > 0 Then q = -q
                p = Abs(p)

                ' The same interpolation acceptance test, done in Double.
                If (2.0 * CDbl(p) < 3.0 * CDbl(Rapp) * CDbl(q) - CDbl(Abs(Toll2 * q)) And 2.0 * CDbl(p) < CDbl(Abs(s * q))) Then
                    s = d
                    If q <> 0 Then d = p / q
                Else
                    d = Rapp
                    s = d
                End If
            Else
                d = Rapp
                s = d
            End If
            a = b
            fa = fb

            If (Abs(d) > Toll2) Then
                b = b + d
            Else
                If Rapp <> 0 Then
                    b = b + Abs(Toll2) * Rapp / Abs(Rapp)
                End If
            End If

            ' Residual at the new estimate, which the next pass uses to re-check the bracket.
            fb = CompressorWork(Compressor, Results, b, S1, AverDischPress, EffPenalty, H1Gas, MassFlowCompressorOutlet)

        Next
        Return b

    End Function

#End Region

#End Region

End Class
End Namespace
