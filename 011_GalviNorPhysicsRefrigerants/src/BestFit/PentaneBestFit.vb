' Estimates gas-phase density and enthalpy of pentane from pressure P and temperature T using
' piecewise curve fits. Each property first rejects invalid inputs, then checks P against
' GasValidityRange1, GasValidityRange2 and GasValidityRange3 in that order, and evaluates the fit
' for the first range that contains P. Ranges 1 and 2 use inline bivariate polynomials in P and T.
' Range 3 hands P and T to AlgorithmsWrapper. Both methods signal "no answer" the same way, by
' returning Decimal.MaxValue, so callers must test for that sentinel before using a result.
Namespace BestFit
    Partial Public Class Pentane
        Inherits ARefrigerantBestFit

#Region "Gas"
        ''' <summary>
        ''' Returns gas density for the given pressure and temperature, or Decimal.MaxValue when
        ''' either input is invalid or P lies in none of the three ranges. Only P decides which fit
        ''' is used. T is never compared with any bound here, so any T that passes
        ''' Util.IsValidNumber is put into whichever polynomial P selects.
        ''' </summary>
        Public Overrides Function DensityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' VB's Or does not short-circuit, so Util.IsValidNumber runs on both inputs even when
            ' P already fails; the flag is true if either check fails.
            Dim e As Boolean = Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T)
            If e Then
                ' Decimal.MaxValue is the failure sentinel here and in every other branch that
                ' cannot produce a fit value.
                Return Decimal.MaxValue
            Else
                ' The bounds are inclusive. Because range 1 is tested first, a P that also falls
                ' inside range 2 or 3, for example on a shared boundary, always gets the range-1
                ' fit.
                e = P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds
                If e Then
                    ' Full bivariate quartic with 15 terms, one for each P^i·T^j where i+j ≤ 4.
                    ' The arithmetic runs in Double, since VB's ^ operator returns Double. CDec
                    ' throws OverflowException if the sum is NaN, infinite or outside the Decimal
                    ' range. Worked case: with P = 0 and T = 0, every term but the constant
                    ' vanishes, giving 7.885425872999395.
                    Return CDec(7.885425872999395 + 0.1490454209529476 * CDbl(P) + 0.00012500181411676144 * CDbl(P) ^ 2 +
                        2.6846225730766912E-08 * CDbl(P) ^ 3 + 2.478375222807674E-12 * CDbl(P) ^ 4 -
                        0.09588963230981322 * CDbl(T) - 0.0008335903119529307 * CDbl(P) * CDbl(T) -
                        5.792324330919954E-07 * CDbl(P) ^ 2 * CDbl(T) - 6.843046567746614E-11 * CDbl(P) ^ 3 * CDbl(T) +
                        0.0004315045191463531 * CDbl(T) ^ 2 + 1.9194349264292065E-06 * CDbl(P) * CDbl(T) ^ 2 +
                        6.937290218150224E-10 * CDbl(P) ^ 2 * CDbl(T) ^ 2 - 8.527854704782871E-07 * CDbl(T) ^ 3 -
                        1.5792744301777766E-09 * CDbl(P) * CDbl(T) ^ 3 + 6.253079235490313E-10 * CDbl(T) ^ 4)
                Else
                    ' Reached only when P is outside range 1; again inclusive on both ends.
                    e = P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds
                    If e Then
                        ' Full bivariate polynomial of total degree 9, with 55 terms covering
                        ' every P^i·T^j where i+j ≤ 9. The constant term of about 1.03E+05 is
                        ' offset by large T terms, so the result depends on cancellation between
                        ' large Double terms. Powers such as P^9 are computed as Double, and only
                        ' the final sum is converted back to Decimal.
                        Return CDec(102783.13395220514 + 169.2400358196986 * CDbl(P) +
                            0.12167973388041448 * CDbl(P) ^ 2 +
                            4.830556482878926E-05 * CDbl(P) ^ 3 +
                            1.1140337437756412E-08 * CDbl(P) ^ 4 +
                            1.5306213802783275E-12 * CDbl(P) ^ 5 +
                            1.3143932865705285E-16 * CDbl(P) ^ 6 +
                            7.465618660891607E-21 * CDbl(P) ^ 7 -
                            4.979248155055649E-25 * CDbl(P) ^ 8 +
                            6.884241775471013E-30 * CDbl(P) ^ 9 -
                            2108.650377398561 * CDbl(T) -
                            3.058438348108658 * CDbl(P) * CDbl(T) -
                            0.0018977471234526725 * CDbl(P) ^ 2 * CDbl(T) -
                            6.344712525922168E-07 * CDbl(P) ^ 3 * CDbl(T) -
                            1.2014938214576275E-10 * CDbl(P) ^ 4 * CDbl(T) -
                            1.315250872979275E-14 * CDbl(P) ^ 5 * CDbl(T) -
                            8.578480412382606E-19 * CDbl(P) ^ 6 * CDbl(T) -
                            1.6744552636732881E-23 * CDbl(P) ^ 7 * CDbl(T) +
                            9.378472174830853E-28 * CDbl(P) ^ 8 * CDbl(T) +
                            19.116300880959614 * CDbl(T) ^ 2 +
                            0.0240432505757548 * CDbl(P) * CDbl(T) ^ 2 +
                            1.2612430008378696E-05 * CDbl(P) ^ 2 * CDbl(T) ^ 2 +
                            3.455457541271875E-09 * CDbl(P) ^ 3 * CDbl(T) ^ 2 +
                            5.166955621479766E-13 * CDbl(P) ^ 4 * CDbl(T) ^ 2 +
                            4.234986677473181E-17 * CDbl(P) ^ 5 * CDbl(T) ^ 2 +
                            1.715578147565705E-21 * CDbl(P) ^ 6 * CDbl(T) ^ 2 +
                            3.0996155868534463E-27 * CDbl(P) ^ 7 * CDbl(T) ^ 2 -
                            0.1005110608210379 * CDbl(T) ^ 3 -
                            0.00010736239178573402 * CDbl(P) * CDbl(T) ^ 3 -
                            4.6298239166051315E-08 * CDbl(P) ^ 2 * CDbl(T) ^ 3 -
                            9.988967504937642E-12 * CDbl(P) ^ 3 * CDbl(T) ^ 3 -
                            1.1077455078403583E-15 * CDbl(P) ^ 4 * CDbl(T) ^ 3 -
                            5.97828632665547E-20 * CDbl(P) ^ 5 * CDbl(T) ^ 3 -
                            1.0418838751804895E-24 * CDbl(P) ^ 6 * CDbl(T) ^ 3 +
                            0.00033777741032947617 * CDbl(T) ^ 4 +
                            2.9783991122381455E-07 * CDbl(P) * CDbl(T) ^ 4 +
                            1.0138610006270715E-10 * CDbl(P) ^ 2 * CDbl(T) ^ 4 +
                            1.6167657241375027E-14 * CDbl(P) ^ 3 * CDbl(T) ^ 4 +
                            1.1817535643323401E-18 * CDbl(P) ^ 4 * CDbl(T) ^ 4 +
                            3.084070363651238E-23 * CDbl(P) ^ 5 * CDbl(T) ^ 4 -
                            7.524045362241497E-07 * CDbl(T) ^ 5 -
                            5.256548738408378E-10 * CDbl(P) * CDbl(T) ^ 5 -
                            1.3246198401452854E-13 * CDbl(P) ^ 2 * CDbl(T) ^ 5 -
                            1.3889754749447996E-17 * CDbl(P) ^ 3 * CDbl(T) ^ 5 -
                            5.000069627117202E-22 * CDbl(P) ^ 4 * CDbl(T) ^ 5 +
                            1.110925670652954E-09 * CDbl(T) ^ 6 +
                            5.764169246479679E-13 * CDbl(P) * CDbl(T) ^ 6 +
                            9.561409200515991E-17 * CDbl(P) ^ 2 * CDbl(T) ^ 6 +
                            4.944471045343236E-21 * CDbl(P) ^ 3 * CDbl(T) ^ 6 -
                            1.0484607983053828E-12 * CDbl(T) ^ 7 -
                            3.5909635309196307E-16 * CDbl(P) * CDbl(T) ^ 7 -
                            2.941354667901251E-20 * CDbl(P) ^ 2 * CDbl(T) ^ 7 +
                            5.739527243491759E-16 * CDbl(T) ^ 8 +
                            9.73127391650848E-20 * CDbl(P) * CDbl(T) ^ 8 -
                            1.3886118914107394E-19 * CDbl(T) ^ 9)
                    Else
                        ' Last range tried. A P that misses all three ranges falls through to the
                        ' sentinel below.
                        e = P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds
                        If e Then
                            ' Range 3 is not evaluated inline. P and T are converted to Double,
                            ' passed to AlgorithmsWrapper.Pentane_Dg3, and its Double result is
                            ' converted back with CDec.
                            Return CDec(AlgorithmsWrapper.Pentane_Dg3(CDbl(P), CDbl(T)))
                        Else
                            ' P passed validation but lies outside every range, so no fit applies.
                            Return Decimal.MaxValue
                        End If
                    End If
                End If
            End If
        End Function

        ''' <summary>
        ''' Returns gas enthalpy for P and T, using the same validation, range order, inclusive
        ''' bounds and Decimal.MaxValue sentinel as DensityGas. The polynomial degrees differ from
        ''' DensityGas, so changing a range bound affects both properties, but each fit has its own
        ''' shape.
        ''' </summary>
        Public Overrides Function EnthalpyGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
            ' Same non-short-circuit Or as in DensityGas: the flag is set when either P or T fails
            ' Util.IsValidNumber.
            Dim e As Boolean = Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T)
            If e Then
                Return Decimal.MaxValue
            Else
                ' Range 1 wins for any P it contains, even if that P also lies in range 2 or 3.
                e = P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds
                If e Then
                    ' Full bivariate quartic with 15 P^i·T^j terms where i+j ≤ 4, matching the
                    ' layout of the range-1 density fit but with its own coefficients. Worked
                    ' case: at P = 0 and T = 0 only the constant remains, giving
                    ' -57.88215887016303. Negative results are therefore possible output values,
                    ' not error signals.
                    Return CDec(-57.88215887016303 - 0.6524316703283907 * CDbl(P) - 0.00024895679218070384 * CDbl(P) ^ 2 -
                        4.8437711765252145E-08 * CDbl(P) ^ 3 + 1.2971929609142141E-12 * CDbl(P) ^ 4 +
                        1.5080355328423838 * CDbl(T) + 0.004101880207274877 * CDbl(P) * CDbl(T) +
                        1.182156751547933E-06 * CDbl(P) ^ 2 * CDbl(T) + 1.118291857627457E-10 * CDbl(P) ^ 3 * CDbl(T) -
                        0.0026775262744691067 * CDbl(T) ^ 2 - 9.184873874004565E-06 * CDbl(P) * CDbl(T) ^ 2 -
                        1.4231428285972426E-09 * CDbl(P) ^ 2 * CDbl(T) ^ 2 + 9.059961471753495E-06 * CDbl(T) ^ 3 +
                        7.101542704932036E-09 * CDbl(P) * CDbl(T) ^ 3 - 6.251503163340381E-09 * CDbl(T) ^ 4)
                Else
                    ' Tested only when P is outside range 1.
                    e = P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds
                    If e Then
                        ' Full bivariate polynomial of total degree 11, with 78 terms for every
                        ' P^i·T^j where i+j ≤ 11. That is two degrees higher than the range-2
                        ' density fit. The constant of about -1.52E+06 and the T coefficient of
                        ' about 3.77E+04 mean the result comes from cancellation of large Double
                        ' terms. Like the other fits, a sum outside the Decimal range makes CDec
                        ' throw instead of returning the sentinel.
                        Return CDec(-1.5211120561296649E+06 - 2861.2009674016763 * CDbl(P) -
                            2.353740788097619 * CDbl(P) ^ 2 -
                            0.001097957133240823 * CDbl(P) ^ 3 -
                            3.141948891515429E-07 * CDbl(P) ^ 4 -
                            5.5859578558323226E-11 * CDbl(P) ^ 5 -
                            6.560943063867181E-15 * CDbl(P) ^ 6 -
                            5.283471196798294E-19 * CDbl(P) ^ 7 -
                            5.2197425027163687E-23 * CDbl(P) ^ 8 +
                            3.1059433528710756E-27 * CDbl(P) ^ 9 -
                            3.0317664508426213E-31 * CDbl(P) ^ 10 +
                            1.0780178660981638E-34 * CDbl(P) ^ 11 +
                            37694.39747704067 * CDbl(T) +
                            63.77404692192198 * CDbl(P) * CDbl(T) +
                            0.046650019786879215 * CDbl(P) ^ 2 * CDbl(T) +
                            1.9072717255168416E-05 * CDbl(P) ^ 3 * CDbl(T) +
                            4.6964751464633045E-09 * CDbl(P) ^ 4 * CDbl(T) +
                            7.092845706181359E-13 * CDbl(P) ^ 5 * CDbl(T) +
                            6.949572953893985E-17 * CDbl(P) ^ 6 * CDbl(T) +
                            4.947174185208237E-21 * CDbl(P) ^ 7 * CDbl(T) +
                            2.273836399780447E-25 * CDbl(P) ^ 8 * CDbl(T) -
                            6.045758274640258E-30 * CDbl(P) ^ 9 * CDbl(T) -
                            2.692552163808614E-33 * CDbl(P) ^ 10 * CDbl(T) -
                            422.41578590409995 * CDbl(T) ^ 2 -
                            0.6365509628998379 * CDbl(P) * CDbl(T) ^ 2 -
                            0.0004089295700347742 * CDbl(P) ^ 2 * CDbl(T) ^ 2 -
                            1.4422268650373262E-07 * CDbl(P) ^ 3 * CDbl(T) ^ 2 -
                            2.9971222867561666E-11 * CDbl(P) ^ 4 * CDbl(T) ^ 2 -
                            3.7454062837479225E-15 * CDbl(P) ^ 5 * CDbl(T) ^ 2 -
                            2.9781080996243894E-19 * CDbl(P) ^ 6 * CDbl(T) ^ 2 -
                            1.602504263696112E-23 * CDbl(P) ^ 7 * CDbl(T) ^ 2 -
                            3.3683861469725056E-28 * CDbl(P) ^ 8 * CDbl(T) ^ 2 +
                            4.4454367843627676E-32 * CDbl(P) ^ 9 * CDbl(T) ^ 2 +
                            2.8259583196928766 * CDbl(T) ^ 3 +
                            0.003746481795889302 * CDbl(P) * CDbl(T) ^ 3 +
                            2.08065683535049E-06 * CDbl(P) ^ 2 * CDbl(T) ^ 3 +
                            6.201213517628037E-10 * CDbl(P) ^ 3 * CDbl(T) ^ 3 +
                            1.0588332714507074E-13 * CDbl(P) ^ 4 * CDbl(T) ^ 3 +
                            1.0546387504118911E-17 * CDbl(P) ^ 5 * CDbl(T) ^ 3 +
                            6.378108664203262E-22 * CDbl(P) ^ 6 * CDbl(T) ^ 3 +
                            2.1858409295621572E-26 * CDbl(P) ^ 7 * CDbl(T) ^ 3 -
                            1.7359409957301206E-31 * CDbl(P) ^ 8 * CDbl(T) ^ 3 -
                            0.012540337479069663 * CDbl(T) ^ 4 -
                            1.4398325979547305E-05 * CDbl(P) * CDbl(T) ^ 4 -
                            6.771524251274146E-09 * CDbl(P) ^ 2 * CDbl(T) ^ 4 -
                            1.6585625576728086E-12 * CDbl(P) ^ 3 * CDbl(T) ^ 4 -
                            2.23759597250987E-16 * CDbl(P) ^ 4 * CDbl(T) ^ 4 -
                            1.6702391217438667E-20 * CDbl(P) ^ 5 * CDbl(T) ^ 4 -
                            6.7678973429185725E-25 * CDbl(P) ^ 6 * CDbl(T) ^ 4 -
                            8.914007619729518E-30 * CDbl(P) ^ 7 * CDbl(T) ^ 4 +
                            3.8758867847345146E-05 * CDbl(T) ^ 5 +
                            3.775421378150827E-08 * CDbl(P) * CDbl(T) ^ 5 +
                            1.461861533108892E-11 * CDbl(P) ^ 2 * CDbl(T) ^ 5 +
                            2.8262012134769922E-15 * CDbl(P) ^ 3 * CDbl(T) ^ 5 +
                            2.82983864863989E-19 * CDbl(P) ^ 4 * CDbl(T) ^ 5 +
                            1.408701502554768E-23 * CDbl(P) ^ 5 * CDbl(T) ^ 5 +
                            2.7646668104555406E-28 * CDbl(P) ^ 6 * CDbl(T) ^ 5 -
                            8.514022524090553E-08 * CDbl(T) ^ 6 -
                            6.840371539335983E-11 * CDbl(P) * CDbl(T) ^ 6 -
                            2.093574955006331E-14 * CDbl(P) ^ 2 * CDbl(T) ^ 6 -
                            2.9972001400170033E-18 * CDbl(P) ^ 3 * CDbl(T) ^ 6 -
                            1.9834641201156388E-22 * CDbl(P) ^ 4 * CDbl(T) ^ 6 -
                            4.915782203914436E-27 * CDbl(P) ^ 5 * CDbl(T) ^ 6 +
                            1.329263881329568E-10 * CDbl(T) ^ 7 +
                            8.456114916715185E-14 * CDbl(P) * CDbl(T) ^ 7 +
                            1.9181775048706265E-17 * CDbl(P) ^ 2 * CDbl(T) ^ 7 +
                            1.8091521905345164E-21 * CDbl(P) ^ 3 * CDbl(T) ^ 7 +
                            5.939701220236427E-26 * CDbl(P) ^ 4 * CDbl(T) ^ 7 -
                            1.4455708884385242E-13 * CDbl(T) ^ 8 -
                            6.826301763049937E-17 * CDbl(P) * CDbl(T) ^ 8 -
                            1.0204112347529903E-20 * CDbl(P) ^ 2 * CDbl(T) ^ 8 -
                            4.759461399768887E-25 * CDbl(P) ^ 3 * CDbl(T) ^ 8 +
                            1.0429084764727547E-16 * CDbl(T) ^ 9 +
                            3.249683730346975E-20 * CDbl(P) * CDbl(T) ^ 9 +
                            2.4016883164829036E-24 * CDbl(P) ^ 2 * CDbl(T) ^ 9 -
                            4.49256468357838E-20 * CDbl(T) ^ 10 -
                            6.928403124520292E-24 * CDbl(P) * CDbl(T) ^ 10 +
                            8.754567812416102E-24 * CDbl(T) ^ 11)
                    Else
                        ' Final range check; a P outside all three ranges returns the sentinel.
                        e = P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds
                        If e Then
                            ' Delegates range 3 to AlgorithmsWrapper.Pentane_Hg3, with the same
                            ' Double-in and Decimal-out conversion as the density path.
                            Return CDec(AlgorithmsWrapper.Pentane_Hg3(CDbl(P), CDbl(T)))
                        Else
                            ' P is valid but uncovered by any range, so the method returns
                            ' Decimal.MaxValue.
                            Return Decimal.MaxValue
                        End If
                    End If
                End If
            End If
        End Function
#End Region
#Region "Liquid"
#End Region
    End Class
End Namespace
