' Computes the liquid density of R410a from pressure and temperature using a fitted two-variable
' polynomial. It is one part of the partial R410a best-fit class and overrides DensityLiquid from
' ARefrigerantBestFit. Input passes through three stages: Util.IsValidNumber checks both
' arguments, pressure is checked against LiquidValidityRange, and only then is pressure converted
' from kPa to psi and evaluated with temperature in the polynomial. Rejected input returns
' Decimal.MaxValue instead of raising an exception, so callers must treat that value as "no
' result". The only outside values it reads are LiquidValidityRange and the Util helpers.
Imports GalviNor.Physics.Refrigerants.LookupTables

Namespace BestFit
Partial Public Class R410a
    Inherits ARefrigerantBestFit

    ''' <summary>
    ''' Returns the fitted liquid density for pressure P and temperature T, or Decimal.MaxValue when
    ''' either input fails validation or P is out of range. P is reassigned in the body, but VB
    ''' passes it ByVal by default, so the caller's variable keeps its original value.
    ''' </summary>
    Public Overrides Function DensityLiquid(P As Decimal, T As Decimal) As Decimal
        ' Both checks must pass to reach the calculation. VB's And does not short-circuit, so both
        ' values are always tested. If either test fails, control goes to the outer Else and
        ' returns the sentinel.
        If Util.IsValidNumber(P) And Util.IsValidNumber(T) Then
            ' Only pressure is range-checked, and T goes into the polynomial unchecked. The
            ' comparison uses P as passed in, before conversion, so the bounds must be in the
            ' caller's pressure units. The bounds are inclusive: a P exactly equal to LowerBounds
            ' or UpperBounds is accepted.
            If P < LiquidValidityRange.LowerBounds Or P > LiquidValidityRange.UpperBounds Then
                ' Out-of-range pressure returns the same sentinel as invalid input, so callers
                ' cannot tell the two failure cases apart from the result alone.
                Return Decimal.MaxValue
            Else
                ' The polynomial is evaluated on P in psi, so the conversion must come after the
                ' range check and before the fit. Swapping the order would compare psi values
                ' against bounds given in the original units.
                P = Util.kPaToPsi(P)
                ' Evaluates a full polynomial of total degree 15: each term is a coefficient times
                ' P^i·T^j with i+j at most 15, grouped by power of T from T^0 up to T^15. VB's ^
                ' operator returns Double, so the whole sum is computed in Double and CDec
                ' converts only the final value. CDec throws OverflowException if that Double
                ' falls outside Decimal's range. For example, with T = 0 every term containing T
                ' vanishes, leaving only the constant and the sixteen P-only terms up to P^15.
                Return CDec(13464349.170036417 -
                    322607.71767286706 * P -
                    151.44113210698313 * P ^ 2 +
                    0.8191287821748368 * P ^ 3 -
                    0.0005187156696780664 * P ^ 4 -
                    5.191844017153876E-07 * P ^ 5 +
                    6.66223495378914E-10 * P ^ 6 +
                    1.0256581198181586E-12 * P ^ 7 -
                    3.061023698593886E-16 * P ^ 8 +
                    6.1295363342315095E-19 * P ^ 9 +
                    1.725177313878888E-21 * P ^ 10 +
                    3.121575169137983E-26 * P ^ 11 -
                    1.5795651098931179E-27 * P ^ 12 +
                    2.1360909111559635E-30 * P ^ 13 -
                    4.0904634760681E-33 * P ^ 14 +
                    1.6047197625098128E-36 * P ^ 15 -
                    485609.9670928218 * T +
                    13644.384763940687 * P * T +
                    4.372359354536862 * P ^ 2 * T -
                    0.02934203444320254 * P ^ 3 * T +
                    2.1798477746980923E-05 * P ^ 4 * T +
                    1.3379740199636116E-08 * P ^ 5 * T -
                    3.1672115076221105E-11 * P ^ 6 * T -
                    2.5077267628367768E-14 * P ^ 7 * T -
                    2.1602196328316833E-18 * P ^ 8 * T -
                    4.2813302482531695E-20 * P ^ 9 * T -
                    3.866862140556568E-23 * P ^ 10 * T +
                    2.2136627268548348E-26 * P ^ 11 * T -
                    1.7187629428211195E-30 * P ^ 12 * T +
                    5.372290628174822E-32 * P ^ 13 * T -
                    1.4670761107035583E-35 * P ^ 14 * T +
                    7434.0891251928015 * T ^ 2 -
                    250.3149611332956 * P * T ^ 2 -
                    0.04916023408799931 * P ^ 2 * T ^ 2 +
                    0.00043819803260696123 * P ^ 3 * T ^ 2 -
                    3.70722622847348E-07 * P ^ 4 * T ^ 2 -
                    9.273236920712042E-11 * P ^ 5 * T ^ 2 +
                    5.544593908088349E-13 * P ^ 6 * T ^ 2 +
                    3.0439347430504433E-16 * P ^ 7 * T ^ 2 +
                    3.616010891533444E-19 * P ^ 8 * T ^ 2 +
                    7.7126563815985175E-22 * P ^ 9 * T ^ 2 +
                    1.8303090048740302E-25 * P ^ 10 * T ^ 2 -
                    2.3490617240973565E-28 * P ^ 11 * T ^ 2 -
                    4.6596003288135115E-31 * P ^ 12 * T ^ 2 +
                    2.2537195717045551E-35 * P ^ 13 * T ^ 2 -
                    63.16127614368788 * T ^ 3 +
                    2.5660512253712557 * P * T ^ 3 +
                    0.0002821986131486917 * P ^ 2 * T ^ 3 -
                    3.42770659222533E-06 * P ^ 3 * T ^ 3 +
                    3.158297490283382E-09 * P ^ 4 * T ^ 3 -
                    3.6604854307020204E-13 * P ^ 5 * T ^ 3 -
                    5.043640220030901E-15 * P ^ 6 * T ^ 3 -
                    3.4372294060722964E-18 * P ^ 7 * T ^ 3 -
                    6.43600634892241E-21 * P ^ 8 * T ^ 3 -
                    5.539927867188108E-24 * P ^ 9 * T ^ 3 +
                    8.516541848170348E-28 * P ^ 10 * T ^ 3 +
                    3.4284138425080504E-30 * P ^ 11 * T ^ 3 +
                    5.697886574705584E-34 * P ^ 12 * T ^ 3 +
                    0.3400564835304112 * T ^ 4 -
                    0.015508420816416912 * P * T ^ 4 -
                    1.4547624437944723E-06 * P ^ 2 * T ^ 4 +
                    1.3800550726595524E-08 * P ^ 3 * T ^ 4 -
                    1.2295083256482777E-11 * P ^ 4 * T ^ 4 +
                    7.636024223336672E-15 * P ^ 5 * T ^ 4 +
                    2.9115758503577946E-17 * P ^ 6 * T ^ 4 +
                    3.4996685732641905E-20 * P ^ 7 * T ^ 4 +
                    4.822454468677355E-23 * P ^ 8 * T ^ 4 +
                    1.426647459957491E-26 * P ^ 9 * T ^ 4 -
                    1.621588350050721E-29 * P ^ 10 * T ^ 4 -
                    6.411226154000838E-33 * P ^ 11 * T ^ 4 -
                    0.0014111488586335819 * T ^ 5 +
                    5.00074551275343E-05 * P * T ^ 5 +
                    1.4021854956377605E-08 * P ^ 2 * T ^ 5 -
                    1.5868801833147776E-11 * P ^ 3 * T ^ 5 -
                    2.9224054801578997E-15 * P ^ 4 * T ^ 5 -
                    2.9467669020857205E-17 * P ^ 5 * T ^ 5 -
                    1.3571716005728774E-19 * P ^ 6 * T ^ 5 -
                    2.280418133440073E-22 * P ^ 7 * T ^ 5 -
                    1.6635983836836917E-25 * P ^ 8 * T ^ 5 +
                    2.4162009238462527E-29 * P ^ 9 * T ^ 5 +
                    3.545311684409493E-32 * P ^ 10 * T ^ 5 +
                    5.5301176219262145E-06 * T ^ 6 -
                    2.565087217052547E-08 * P * T ^ 6 -
                    1.0926563879566697E-10 * P ^ 2 * T ^ 6 -
                    8.992141229001962E-14 * P ^ 3 * T ^ 6 +
                    2.0063945110463174E-16 * P ^ 4 * T ^ 6 -
                    3.605596930226351E-20 * P ^ 5 * T ^ 6 +
                    5.780847199218269E-22 * P ^ 6 * T ^ 6 +
                    8.058444748032059E-25 * P ^ 7 * T ^ 6 +
                    1.9159565035877542E-28 * P ^ 8 * T ^ 6 -
                    1.048159262736585E-31 * P ^ 9 * T ^ 6 -
                    1.3618873662071443E-08 * T ^ 7 -
                    4.120210142872608E-10 * P * T ^ 7 +
                    3.971566344155423E-13 * P ^ 2 * T ^ 7 +
                    4.1060152905553665E-16 * P ^ 3 * T ^ 7 -
                    4.85901261224388E-19 * P ^ 4 * T ^ 7 +
                    5.4424806727253085E-22 * P ^ 5 * T ^ 7 -
                    1.8242943224253367E-24 * P ^ 6 * T ^ 7 -
                    1.3066288740426085E-27 * P ^ 7 * T ^ 7 +
                    7.211690980322272E-32 * P ^ 8 * T ^ 7 -
                    4.020575868919229E-11 * T ^ 8 +
                    1.1987985464372762E-12 * P * T ^ 8 +
                    9.764386897085579E-17 * P ^ 2 * T ^ 8 -
                    9.796408570588795E-19 * P ^ 3 * T ^ 8 -
                    1.2389787094587375E-21 * P ^ 4 * T ^ 8 -
                    1.4204753705092574E-24 * P ^ 5 * T ^ 8 +
                    3.133579840312339E-27 * P ^ 6 * T ^ 8 +
                    6.117317433806755E-31 * P ^ 7 * T ^ 8 +
                    4.285343986292473E-13 * T ^ 9 +
                    1.1986918379763641E-15 * P * T ^ 9 -
                    6.48566186119285E-18 * P ^ 2 * T ^ 9 +
                    3.7547209563147915E-21 * P ^ 3 * T ^ 9 +
                    8.37899384433118E-24 * P ^ 4 * T ^ 9 +
                    1.418898553323047E-27 * P ^ 5 * T ^ 9 -
                    1.9567115382414324E-30 * P ^ 6 * T ^ 9 -
                    6.842882277669304E-16 * T ^ 10 -
                    1.3946244758581096E-17 * P * T ^ 10 +
                    2.5288273413482527E-20 * P ^ 2 * T ^ 10 -
                    1.4216450514793188E-23 * P ^ 3 * T ^ 10 -
                    1.598646598814222E-26 * P ^ 4 * T ^ 10 -
                    5.313569946308607E-31 * P ^ 5 * T ^ 10 -
                    5.136958217595397E-18 * T ^ 11 +
                    3.34756734024043E-20 * P * T ^ 11 -
                    4.534024710136651E-23 * P ^ 2 * T ^ 11 +
                    2.757655775255185E-26 * P ^ 3 * T ^ 11 +
                    1.104129481961007E-29 * P ^ 4 * T ^ 11 +
                    3.0704623033279204E-20 * T ^ 12 -
                    3.5999165499230536E-23 * P * T ^ 12 +
                    3.736983941381958E-26 * P ^ 2 * T ^ 12 -
                    2.053734586700349E-29 * P ^ 3 * T ^ 12 -
                    7.392171089472811E-23 * T ^ 13 +
                    1.430407768061107E-26 * P * T ^ 13 -
                    9.173935434437558E-30 * P ^ 2 * T ^ 13 +
                    8.818030607252892E-26 * T ^ 14 +
                    7.674626531819416E-31 * P * T ^ 14 -
                    4.293097216380362E-29 * T ^ 15)
            End If
        Else
            ' Reached when P or T fails Util.IsValidNumber. It returns the same Decimal.MaxValue
            ' sentinel used for an out-of-range pressure.
            Return Decimal.MaxValue
        End If
    End Function

End Class
End Namespace
