' Evaluates liquid-phase properties of pentane from pressure in kPa and temperature in Celsius,
' overriding members of ARefrigerantBestFit. Each property first rejects inputs that fail
' Util.IsValidNumber. It then checks pressure against LiquidValidityRange, and for enthalpy
' against fixed bands built with Util.PsiTokPa. Only then does it evaluate a two-variable
' polynomial in Double arithmetic and return the result as Decimal. Decimal.MaxValue is the one
' marker for bad input and out-of-range pressure, so callers must test for it; no exception is
' raised, temperature is never range-checked, and the entropy member follows the same guard order.
Option Explicit On

Namespace BestFit

    ''' <summary>
    ''' Class containing the Pentane refrigerant properties fit equations.
    ''' </summary>
    Partial Public Class Pentane
        Inherits ARefrigerantBestFit

#Region " Properties: Units-SI "

        ''' <summary>Compute absolute enthalpy.</summary>
        ''' <param name="P">Pressure [kPa]</param>
        ''' <param name="T">Temperature [Celsius]</param>
        ''' <returns>Enthalpy [kJ/kg]</returns>
        Public Overrides Function EnthalpyLiquid(P As Decimal, T As Decimal) As Decimal
            ' Both arguments are checked before any range test, so if either one fails
            ' Util.IsValidNumber the result is the sentinel even when the other is fine. Because
            ' Or is used rather than OrElse, both checks always run.
            If (Not Util.IsValidNumber(P)) Or (Not Util.IsValidNumber(T)) Then
                ' Every failure path in this file returns Decimal.MaxValue, so a caller cannot
                ' tell invalid input from out-of-range pressure by the value alone. Callers must
                ' compare against this sentinel before using the result.
                Return Decimal.MaxValue 'invalid P or T
            ElseIf P >= Me.LiquidValidityRange.LowerBounds And P <= Util.PsiTokPa(330) Then
                ' This is the low-pressure band, from LiquidValidityRange.LowerBounds up to and
                ' including the value Util.PsiTokPa(330) returns. The fit is a full polynomial in
                ' P and T of total degree 10, grouped by ascending power of T: every term P^i*T^j
                ' with i+j<=10 appears, 66 coefficients in all. P and T are cast to Double before
                ' being raised to powers, and the Double sum is converted to Decimal on return. As
                ' a worked case, with T = 0 only the eleven pure-P terms survive, starting from
                ' the constant -34312.11.
                Return -34312.111435229956 - 980.199590355592 * CType(P, Double) - 0.24300198220940022 * CType(P, Double) ^ 2.0 + 1.9165570098807616E-06 * CType(P, Double) ^ 3.0 + 7.737713858953158E-09 * CType(P, Double) ^ 4.0 + 1.1822310969468088E-12 * CType(P, Double) ^ 5.0 + 6.59569208018762E-17 * CType(P, Double) ^ 6.0 + 5.381186789632998E-21 * CType(P, Double) ^ 7.0 + 3.825204046737566E-25 * CType(P, Double) ^ 8.0 - 1.541108527241543E-29 * CType(P, Double) ^ 9.0 - 5.1953958839356944E-33 * CType(P, Double) ^ 10.0 - 269.3831843825668 * CType(T, Double) + 24.882625447160525 * CType(P, Double) * CType(T, Double) + 0.005024103156839937 * CType(P, Double) ^ 2.0 * CType(T, Double) - 2.2626402012171603E-07 * CType(P, Double) ^ 3.0 * CType(T, Double) - 1.6192543762886194E-10 * CType(P, Double) ^ 4.0 * CType(T, Double) - 1.8984119589982512E-14 * CType(P, Double) ^ 5.0 * CType(T, Double) - 9.27923783322244E-19 * CType(P, Double) ^ 6.0 * CType(T, Double) - 5.953744760150539E-23 * CType(P, Double) ^ 7.0 * CType(T, Double) - 1.7550998961957748E-27 * CType(P, Double) ^ 8.0 * CType(T, Double) + 2.34287227301066E-31 * CType(P, Double) ^ 9.0 * CType(T, Double) + 23.804607067233093 * CType(T, Double) ^ 2.0 - 0.2765692176619212 * CType(P, Double) * CType(T, Double) ^ 2.0 - 4.3447600325473725E-05 * CType(P, Double) ^ 2.0 * CType(T, Double) ^ 2.0 + 3.815855332957875E-09 * CType(P, Double) ^ 3.0 * CType(T, Double) ^ 2.0 + 1.3895242254666827E-12 * CType(P, Double) ^ 4.0 * CType(T, Double) ^ 2.0 + 1.2262530381727533E-16 * CType(P, Double) ^ 5.0 * CType(T, Double) ^ 2.0 + 4.92104218052399E-21 * CType(P, Double) ^ 6.0 * CType(T, Double) ^ 2.0 + 2.033987857040739E-25 * CType(P, Double) ^ 7.0 * CType(T, Double) ^ 2.0 - 1.1323417794285593E-30 * CType(P, Double) ^ 8.0 * CType(T, Double) ^ 2.0 - 0.3756698668572986 * CType(T, Double) ^ 3.0 + 0.0017602574232620442 * CType(P, Double) * CType(T, Double) ^ 3.0 + 1.9994245836349193E-07 * CType(P, Double) ^ 2.0 * CType(T, Double) ^ 3.0 - 2.8486855740671706E-11 * CType(P, Double) ^ 3.0 * CType(T, Double) ^ 3.0 - 6.284189255603471E-15 * CType(P, Double) ^ 4.0 * CType(T, Double) ^ 3.0 - 3.985314447366527E-19 * CType(P, Double) ^ 5.0 * CType(T, Double) ^ 3.0 - 1.1516059508463314E-23 * CType(P, Double) ^ 6.0 * CType(T, Double) ^ 3.0 - 1.9318653121301116E-28 * CType(P, Double) ^ 7.0 * CType(T, Double) ^ 3.0 + 0.0030782396991670007 * CType(T, Double) ^ 4.0 - 7.0322091154970435E-06 * CType(P, Double) * CType(T, Double) ^ 4.0 - 5.037659664043658E-10 * CType(P, Double) ^ 2.0 * CType(T, Double) ^ 4.0 + 1.1517686579420852E-13 * CType(P, Double) ^ 3.0 * CType(T, Double) ^ 4.0 + 1.5845391018024005E-17 * CType(P, Double) ^ 4.0 * CType(T, Double) ^ 4.0 + 6.5131339587677265E-22 * CType(P, Double) ^ 5.0 * CType(T, Double) ^ 4.0 + 9.82110529036407E-27 * CType(P, Double) ^ 6.0 * CType(T, Double) ^ 4.0 - 1.5567031651487277E-05 * CType(T, Double) ^ 5.0 + 1.8133611336112094E-08 * CType(P, Double) * CType(T, Double) ^ 5.0 + 5.754741050056737E-13 * CType(P, Double) ^ 2.0 * CType(T, Double) ^ 5.0 - 2.6346168011878785E-16 * CType(P, Double) ^ 3.0 * CType(T, Double) ^ 5.0 - 2.116781980870991E-20 * CType(P, Double) ^ 4.0 * CType(T, Double) ^ 5.0 - 4.270580005975611E-25 * CType(P, Double) ^ 5.0 * CType(T, Double) ^ 5.0 + 5.1443399921271776E-08 * CType(T, Double) ^ 6.0 - 2.974891984966411E-11 * CType(P, Double) * CType(T, Double) ^ 6.0 + 1.5063979623662963E-16 * CType(P, Double) ^ 2.0 * CType(T, Double) ^ 6.0 + 3.222620036905239E-19 * CType(P, Double) ^ 3.0 * CType(T, Double) ^ 6.0 + 1.172232589705392E-23 * CType(P, Double) ^ 4.0 * CType(T, Double) ^ 6.0 - 1.1199073023889515E-10 * CType(T, Double) ^ 7.0 + 2.911067036879401E-14 * CType(P, Double) * CType(T, Double) ^ 7.0 - 1.0514385958284374E-18 * CType(P, Double) ^ 2.0 * CType(T, Double) ^ 7.0 - 1.6446666349455886E-22 * CType(P, Double) ^ 3.0 * CType(T, Double) ^ 7.0 + 1.5546376979129499E-13 * CType(T, Double) ^ 8.0 - 1.4417683455590414E-17 * CType(P, Double) * CType(T, Double) ^ 8.0 + 7.597035947453615E-22 * CType(P, Double) ^ 2.0 * CType(T, Double) ^ 8.0 - 1.2513221941902218E-16 * CType(T, Double) ^ 9.0 + 2.1497439338117204E-21 * CType(P, Double) * CType(T, Double) ^ 9.0 + 4.4548796475194646E-20 * CType(T, Double) ^ 10.0
            ElseIf P > Util.PsiTokPa(330) And P <= Util.PsiTokPa(430) Then
                ' This is the high-pressure band, above the 330 boundary and up to the value for
                ' 430, with the same degree-10 layout of 66 terms but its own coefficients. The
                ' first band's test is inclusive (<=) and this one is strict (>), so a P exactly
                ' at the boundary goes to the low band and any larger value comes here. Nothing in
                ' the code forces the two fits to agree at that join. The upper limit here is the
                ' 430 value, not LiquidValidityRange.UpperBounds.
                Return -36736602.9138784 + 35507.30835898444 * CType(P, Double) - 35.629936086751115 * CType(P, Double) ^ 2.0 + 0.021088259727639367 * CType(P, Double) ^ 3.0 - 6.4186082492522045E-06 * CType(P, Double) ^ 4.0 - 2.8355497592901834E-10 * CType(P, Double) ^ 5.0 + 6.638783244711474E-13 * CType(P, Double) ^ 6.0 - 2.477299981872149E-16 * CType(P, Double) ^ 7.0 + 7.012280812998905E-20 * CType(P, Double) ^ 8.0 - 1.3099426574754606E-23 * CType(P, Double) ^ 9.0 + 1.0313695330075862E-27 * CType(P, Double) ^ 10.0 + 526892.5076646178 * CType(T, Double) - 136.24510936874023 * CType(P, Double) * CType(T, Double) + 0.053472410286133164 * CType(P, Double) ^ 2.0 * CType(T, Double) - 1.3097663637878956E-05 * CType(P, Double) ^ 3.0 * CType(T, Double) + 1.2293350399139264E-08 * CType(P, Double) ^ 4.0 * CType(T, Double) + 8.978592195641905E-12 * CType(P, Double) ^ 5.0 * CType(T, Double) - 2.180508155114552E-15 * CType(P, Double) ^ 6.0 * CType(T, Double) - 9.205007764331967E-19 * CType(P, Double) ^ 7.0 * CType(T, Double) + 3.653068693104868E-22 * CType(P, Double) ^ 8.0 * CType(T, Double) - 3.401372933883243E-26 * CType(P, Double) ^ 9.0 * CType(T, Double) - 4147.912100206871 * CType(T, Double) ^ 2.0 + 0.6191244515602885 * CType(P, Double) * CType(T, Double) ^ 2.0 - 2.182940818516308E-05 * CType(P, Double) ^ 2.0 * CType(T, Double) ^ 2.0 - 2.533861318712622E-07 * CType(P, Double) ^ 3.0 * CType(T, Double) ^ 2.0 - 1.5947003250536758E-10 * CType(P, Double) ^ 4.0 * CType(T, Double) ^ 2.0 - 2.217271816726091E-14 * CType(P, Double) ^ 5.0 * CType(T, Double) ^ 2.0 + 3.4004017157288564E-17 * CType(P, Double) ^ 6.0 * CType(T, Double) ^ 2.0 - 7.935688043265762E-21 * CType(P, Double) ^ 7.0 * CType(T, Double) ^ 2.0 + 5.86227173610967E-25 * CType(P, Double) ^ 8.0 * CType(T, Double) ^ 2.0 + 17.060522832866763 * CType(T, Double) ^ 3.0 - 0.0025236606628044706 * CType(P, Double) * CType(T, Double) ^ 3.0 + 1.3860112622137197E-06 * CType(P, Double) ^ 2.0 * CType(T, Double) ^ 3.0 + 2.7000476950361174E-09 * CType(P, Double) ^ 3.0 * CType(T, Double) ^ 3.0 + 7.709290332060365E-13 * CType(P, Double) ^ 4.0 * CType(T, Double) ^ 3.0 - 3.9921110688917344E-16 * CType(P, Double) ^ 5.0 * CType(T, Double) ^ 3.0 + 6.647253416777364E-20 * CType(P, Double) ^ 6.0 * CType(T, Double) ^ 3.0 - 3.7408465921610885E-24 * CType(P, Double) ^ 7.0 * CType(T, Double) ^ 3.0 - 0.026321318479761737 * CType(T, Double) ^ 4.0 + 2.326391732949167E-06 * CType(P, Double) * CType(T, Double) ^ 4.0 - 1.7609666795620972E-08 * CType(P, Double) ^ 2.0 * CType(T, Double) ^ 4.0 - 1.2400268406458465E-11 * CType(P, Double) ^ 3.0 * CType(T, Double) ^ 4.0 + 1.8960108492093713E-15 * CType(P, Double) ^ 4.0 * CType(T, Double) ^ 4.0 - 1.59138657282608E-19 * CType(P, Double) ^ 5.0 * CType(T, Double) ^ 4.0 + 1.3314459174082686E-24 * CType(P, Double) ^ 6.0 * CType(T, Double) ^ 4.0 - 6.991827235071909E-05 * CType(T, Double) ^ 5.0 + 4.7025414424444966E-08 * CType(P, Double) * CType(T, Double) ^ 5.0 + 8.62458981803163E-11 * CType(P, Double) ^ 2.0 * CType(T, Double) ^ 5.0 + 9.203776170737873E-15 * CType(P, Double) ^ 3.0 * CType(T, Double) ^ 5.0 - 8.976527154681054E-19 * CType(P, Double) ^ 4.0 * CType(T, Double) ^ 5.0 + 7.198660259406992E-23 * CType(P, Double) ^ 5.0 * CType(T, Double) ^ 5.0 + 4.268102118417541E-07 * CType(T, Double) ^ 6.0 - 2.8276621382926345E-10 * CType(P, Double) * CType(T, Double) ^ 6.0 - 1.4251413971356292E-13 * CType(P, Double) ^ 2.0 * CType(T, Double) ^ 6.0 - 4.002972382856459E-18 * CType(P, Double) ^ 3.0 * CType(T, Double) ^ 6.0 - 1.6414061765799234E-23 * CType(P, Double) ^ 4.0 * CType(T, Double) ^ 6.0 - 8.585351836941083E-10 * CType(T, Double) ^ 7.0 + 5.949984016887787E-13 * CType(P, Double) * CType(T, Double) ^ 7.0 + 1.1693148611343002E-16 * CType(P, Double) ^ 2.0 * CType(T, Double) ^ 7.0 + 1.5705490454950809E-21 * CType(P, Double) ^ 3.0 * CType(T, Double) ^ 7.0 + 8.306404995947342E-13 * CType(T, Double) ^ 8.0 - 5.84992983634234E-16 * CType(P, Double) * CType(T, Double) ^ 8.0 - 4.1780382965445805E-20 * CType(P, Double) ^ 2.0 * CType(T, Double) ^ 8.0 - 3.3547191801266843E-16 * CType(T, Double) ^ 9.0 + 2.310698735881278E-19 * CType(P, Double) * CType(T, Double) ^ 9.0 + 1.0456784068036488E-20 * CType(T, Double) ^ 10.0
            Else
                ' This branch is reached for pressures below LowerBounds or above the 430
                ' boundary. Temperature plays no part in choosing it.
                Return Decimal.MaxValue 'out of range
            End If
        End Function

        ''' <summary>Compute the viscosity.</summary>
        ''' <param name="P">Pressure [kPa]</param>
        ''' <param name="T">Temperature [Celsius]</param>
        ''' <returns>Viscosity [cP]</returns>
        Public Overrides Function ViscosityLiquid(P As Decimal, T As Decimal) As Decimal
            ' The validation order is the same as in EnthalpyLiquid: numeric validity of both
            ' inputs comes first, then the pressure window.
            If (Not Util.IsValidNumber(P)) Or (Not Util.IsValidNumber(T)) Then
                ' This sentinel for invalid input is identical to the out-of-range value below, so
                ' a caller cannot tell the two causes apart.
                Return Decimal.MaxValue 'invalid P or T
            ElseIf P >= Me.LiquidValidityRange.LowerBounds And P <= Me.LiquidValidityRange.UpperBounds Then
                ' Unlike enthalpy, one fit covers the whole LiquidValidityRange, inclusive at both
                ' ends, and there is no split by pressure band. It is a polynomial of total degree
                ' 8 in P and T, with 45 terms covering every P^i*T^j for i+j<=8. It is evaluated
                ' in Double and returned as Decimal in centipoise. As a worked case, with T = 0
                ' only the nine pure-P terms remain, beginning with the constant -71705.78.
                Return -71705.78393656317 + 15.344138738727919 * CType(P, Double) - 0.008989267457265186 * CType(P, Double) ^ 2.0 - 3.994551631527885E-06 * CType(P, Double) ^ 3.0 - 4.986307881406627E-10 * CType(P, Double) ^ 4.0 - 3.0574005365936425E-14 * CType(P, Double) ^ 5.0 - 2.4249324193800384E-19 * CType(P, Double) ^ 6.0 - 1.4760344681346108E-23 * CType(P, Double) ^ 7.0 + 2.961617757099074E-27 * CType(P, Double) ^ 8.0 + 2252.653199557432 * CType(T, Double) - 0.0362602923777228 * CType(P, Double) * CType(T, Double) + 0.00023225642160919937 * CType(P, Double) ^ 2.0 * CType(T, Double) + 6.720534247315842E-08 * CType(P, Double) ^ 3.0 * CType(T, Double) + 6.4045722378845494E-12 * CType(P, Double) ^ 4.0 * CType(T, Double) + 2.679107947367689E-16 * CType(P, Double) ^ 5.0 * CType(T, Double) + 1.738322971731003E-21 * CType(P, Double) ^ 6.0 * CType(T, Double) - 6.966822039475813E-26 * CType(P, Double) ^ 7.0 * CType(T, Double) - 28.891254423124717 * CType(T, Double) ^ 2.0 - 0.0023831637661567624 * CType(P, Double) * CType(T, Double) ^ 2.0 - 2.280589457783781E-06 * CType(P, Double) ^ 2.0 * CType(T, Double) ^ 2.0 - 4.4713285685389403E-10 * CType(P, Double) ^ 3.0 * CType(T, Double) ^ 2.0 - 3.047159171809092E-14 * CType(P, Double) ^ 4.0 * CType(T, Double) ^ 2.0 - 7.828407677588509E-19 * CType(P, Double) ^ 5.0 * CType(T, Double) ^ 2.0 - 1.2249151658384289E-24 * CType(P, Double) ^ 6.0 * CType(T, Double) ^ 2.0 + 0.20430889787194972 * CType(T, Double) ^ 3.0 + 2.606792323410574E-05 * CType(P, Double) * CType(T, Double) ^ 3.0 + 1.130624263265247E-08 * CType(P, Double) ^ 2.0 * CType(T, Double) ^ 3.0 + 1.4717287753202226E-12 * CType(P, Double) ^ 3.0 * CType(T, Double) ^ 3.0 + 6.375119578448197E-17 * CType(P, Double) ^ 4.0 * CType(T, Double) ^ 3.0 + 7.477646508566837E-22 * CType(P, Double) ^ 5.0 * CType(T, Double) ^ 3.0 - 0.0008828551517352965 * CType(T, Double) ^ 4.0 - 1.222165566830567E-07 * CType(P, Double) * CType(T, Double) ^ 4.0 - 3.038765440840861E-11 * CType(P, Double) ^ 2.0 * CType(T, Double) ^ 4.0 - 2.3981612511591677E-15 * CType(P, Double) ^ 3.0 * CType(T, Double) ^ 4.0 - 4.947422131329925E-20 * CType(P, Double) ^ 4.0 * CType(T, Double) ^ 4.0 + 2.402870962705247E-06 * CType(T, Double) ^ 5.0 + 3.0151048344334955E-10 * CType(P, Double) * CType(T, Double) ^ 5.0 + 4.240364268388794E-14 * CType(P, Double) ^ 2.0 * CType(T, Double) ^ 5.0 + 1.5483826023546524E-18 * CType(P, Double) ^ 3.0 * CType(T, Double) ^ 5.0 - 4.037832214975554E-09 * CType(T, Double) ^ 6.0 - 3.847895152507845E-13 * CType(P, Double) * CType(T, Double) ^ 6.0 - 2.4147767377766385E-17 * CType(P, Double) ^ 2.0 * CType(T, Double) ^ 6.0 + 3.83926050343166E-12 * CType(T, Double) ^ 7.0 + 2.011101479055735E-16 * CType(P, Double) * CType(T, Double) ^ 7.0 - 1.5838988277158209E-15 * CType(T, Double) ^ 8.0
            Else
                ' Any pressure outside LiquidValidityRange ends here. There is no temperature
                ' check, so any valid T paired with a pressure inside the window still reaches the
                ' polynomial.
                Return Decimal.MaxValue 'out of range
            End If
        End Function

        ''' <summary>Compute the entropy.</summary>
        ''' <param name="P">Pressure [kPa]</param>
        ''' <param name="T">Temperature [Celsius]</param>
        ''' <returns>Entropy [kJ/kg*K]</returns>
        Public Overrides Function EntropyLiquid(P As Decimal, T As Decimal) As Decimal
            ' The guards mirror ViscosityLiquid: numeric validity first, then the full
            ' LiquidValidityRange window, inclusive at both ends.
            If (Not Util.IsValidNumber(P)) Or (Not Util.IsValidNumber(T)) Then
                Return Decimal.MaxValue 'invalid P or T
            ElseIf P >= Me.LiquidValidityRange.LowerBounds And P <= Me.LiquidValidityRange.UpperBounds Then
                Return Decimal.MaxValue 'not yet implemented
            Else
                ' Pressures outside LiquidValidityRange return the same sentinel as invalid input.
                Return Decimal.MaxValue 'out of range
            End If
        End Function

#End Region

    End Class

End Namespace
