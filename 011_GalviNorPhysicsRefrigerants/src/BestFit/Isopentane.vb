' Supplies isopentane property values to the BestFit layer by overriding ARefrigerantBestFit with
' fixed constants, pressure bounds and fitted polynomials. Callers get the one shared instance
' through Calculate and then call the gas or liquid methods with a pressure P and a temperature T.
' Each P-T method first passes both inputs through Util.IsValidNumber. It then picks a polynomial
' by testing P against the validity-range properties, and returns Decimal.MaxValue when validation
' fails or P lies outside every range. The gas side splits its pressure span into three fitted
' pieces, while the liquid side uses one, and the GetDelta arrays list matching pressure and
' temperature steps for each phase.
Imports GalviNor.Physics.Refrigerants.BestFit

Namespace BestFit
''' <summary>
''' Refrigerant Isopentane properties calculated from Best fit functions
''' This contains a complete refrigerant profile for the specified refrigerant
''' 
''' <remarks>This class does not check for validity range</remarks>
''' </summary>


Public Class Isopentane
    Inherits ARefrigerantBestFit

#Region "Members"
    ''' <summary>
    ''' Holds the single instance that Calculate creates on first use. It stays Nothing until that
    ''' first call, and nothing in the class resets it afterwards, so the same object is returned
    ''' for as long as the shared field lives.
    ''' </summary>
    Private Shared mobjInstance As Isopentane
    ''' <summary>
    ''' Molar mass in: g/mol
    ''' </summary>
    Public Overrides ReadOnly Property MolarMass As Decimal
        Get
            ' No method in this class reads the molar mass. It is reachable only through this
            ' property, which overrides the base type's member.
            Return 72.14878D
        End Get
    End Property
    ''' <summary>
    ''' Maximum Temperature in K
    ''' </summary>
    Public Overrides ReadOnly Property GasTMax() As Decimal
        Get
            ' Same value as LiquidTMax. The P-T formulas below do not compare T with this limit,
            ' so a caller that needs the temperature bound must check it before calling them.
            Return 428.203D
        End Get
    End Property
    ''' <summary>
    ''' Minimum Temperature in K
    ''' </summary>
    Public Overrides ReadOnly Property GasTMin() As Decimal
        Get
            ' Differs from LiquidTMin (258.101) by one thousandth, so the two phases do not share
            ' an exact lower temperature limit.
            Return 258.1D
        End Get
    End Property
    ''' <summary>
    ''' Valitidy range for formula 1
    ''' 2.5 PSI to 60 PSI
    ''' </summary>    
    Public Overrides ReadOnly Property GasValidityRange1 As ZBrentBounds
        Get
            ' Builds a new ZBrentBounds on every access, so each range test in the gas methods
            ' calls Util.PsiTokPa again. The 2.5 and 60 are PSI figures. P passed to the gas
            ' methods is compared with the converted values, so P must be in the units
            ' Util.PsiTokPa produces, not in PSI.
            Return New ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(60D))
        End Get
    End Property
    ''' <summary>
    ''' Valitidy range for formula 2
    ''' 60 PSI to 180 PSI
    ''' </summary>
    Public Overrides ReadOnly Property GasValidityRange2 As ZBrentBounds
        Get
            ' Its lower bound is the same converted 60 that ends range 1. The gas methods test
            ' range 1 first with inclusive bounds, so a P exactly at that shared value is
            ' evaluated by formula 1. Formula 2 then serves only pressures above it, up to the
            ' converted 180.
            Return New ZBrentBounds(Util.PsiTokPa(60D), Util.PsiTokPa(180D))
        End Get
    End Property
    ''' <summary>
    ''' Valitidy range for formula 3
    ''' 180 PSI to 295 PSI
    ''' </summary>
    Public Overrides ReadOnly Property GasValidityRange3 As ZBrentBounds
        Get
            ' Shares the converted 180 with range 2, which takes that exact point because it is
            ' tested earlier. The 295 upper limit matches the top of LiquidValidityRange and the
            ' last GetDeltaP_Gas entry, so both phases stop at the same pressure.
            Return New ZBrentBounds(Util.PsiTokPa(180D), Util.PsiTokPa(295D))
        End Get
    End Property
    ''' <summary>
    ''' Maximum Temperature in K
    ''' </summary>
    Public Overrides ReadOnly Property LiquidTMax() As Decimal
        Get
            ' Equal to GasTMax, so both phases have the same upper temperature. As on the gas
            ' side, the liquid formulas do not enforce it.
            Return 428.203D
        End Get
    End Property
    ''' <summary>
    ''' Minimum Temperature in K
    ''' </summary>
    Public Overrides ReadOnly Property LiquidTMin() As Decimal
        Get
            Return 258.101D
        End Get
    End Property
    ''' <summary>
    ''' Validity Range
    ''' 2.5 PSI to 295 PSI
    ''' </summary>    
    Public Overrides ReadOnly Property LiquidValidityRange As ZBrentBounds
        Get
            ' Spans the whole width of the three gas ranges in one piece, because each liquid
            ' property uses a single polynomial instead of pressure segments. Both ends are
            ' accepted, since the liquid methods test the bounds inclusively.
            Return New ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(295D))
        End Get
    End Property
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Private, so instances come only from Calculate, which keeps every caller on the shared
    ''' object held in mobjInstance.
    ''' </summary>
    Private Sub New()

    End Sub
    ''' <summary>
    ''' Get an instance of this class
    ''' </summary>
    Public Overloads Shared Function Calculate() As Isopentane
        ' Creates the instance on the first call and reuses it on later calls. This class declares
        ' no instance fields, and its properties return constants or freshly built bounds, so
        ' every caller gets identical results from the shared object.
        If (mobjInstance Is Nothing) Then
            mobjInstance = New Isopentane()
        End If
        Return mobjInstance
    End Function
#End Region

#Region "Methods"
    Public Overrides Function GetDeltaP_Gas() As Decimal()
        ' VB array bounds are inclusive, so deltaP(53) allocates 54 slots, indices 0 to 53, the
        ' same count as GetDeltaT_Gas. A new array is built on each call, so a caller can change
        ' the returned array without affecting later calls.
        Dim deltaP(53) As Decimal

        ' The entries are plain numbers that are not passed through Util.PsiTokPa. They run from
        ' 2.5 to 295, the same PSI figures the validity ranges convert, and each entry is larger
        ' than the one before it.
        deltaP(0) = 2.5D
        deltaP(1) = 3.0D
        deltaP(2) = 3.5D
        deltaP(3) = 4.0D
        deltaP(4) = 4.5D
        deltaP(5) = 5.0D
        ' Goes straight from 5.0 to 6.0. The liquid list has 5.5 between them and, further on,
        ' 7.0, which is why the gas list is two entries shorter.
        deltaP(6) = 6.0D
        deltaP(7) = 6.5D
        ' Spacing widens as pressure grows. Steps are 0.5 up to 6.5, apart from the single 1.0
        ' step from 5.0 to 6.0. Then come steps of 1.0, 1.25 and 1.25, then 2.5 up to 20, 5 up to
        ' 160, 10 up to 220 and 15 up to 295.
        deltaP(8) = 7.5D
        deltaP(9) = 8.75D
        deltaP(10) = 10.0D
        deltaP(11) = 12.5D
        deltaP(12) = 15.0D
        deltaP(13) = 17.5D
        deltaP(14) = 20.0D
        deltaP(15) = 25.0D
        deltaP(16) = 30.0D
        deltaP(17) = 35.0D
        deltaP(18) = 40.0D
        deltaP(19) = 45.0D
        deltaP(20) = 50.0D
        deltaP(21) = 55.0D
        ' 60 is the PSI figure where GasValidityRange1 ends and GasValidityRange2 begins, so this
        ' entry sits exactly on a formula boundary.
        deltaP(22) = 60.0D
        deltaP(23) = 65.0D
        deltaP(24) = 70.0D
        deltaP(25) = 75.0D
        deltaP(26) = 80.0D
        deltaP(27) = 85.0D
        deltaP(28) = 90.0D
        deltaP(29) = 95.0D
        deltaP(30) = 100.0D
        deltaP(31) = 105.0D
        deltaP(32) = 110.0D
        deltaP(33) = 115.0D
        deltaP(34) = 120.0D
        deltaP(35) = 125.0D
        deltaP(36) = 130.0D
        deltaP(37) = 135.0D
        deltaP(38) = 140.0D
        deltaP(39) = 145.0D
        deltaP(40) = 150.0D
        deltaP(41) = 155.0D
        deltaP(42) = 160.0D
        deltaP(43) = 170.0D
        ' 180 is likewise the PSI figure that divides GasValidityRange2 from GasValidityRange3.
        deltaP(44) = 180.0D
        deltaP(45) = 190.0D
        deltaP(46) = 200.0D
        deltaP(47) = 210.0D
        deltaP(48) = 220.0D
        deltaP(49) = 235.0D
        deltaP(50) = 250.0D
        deltaP(51) = 265.0D
        deltaP(52) = 280.0D
        ' The final entry equals the top of GasValidityRange3 in PSI, so the list ends exactly
        ' where the gas formulas stop accepting P.
        deltaP(53) = 295.0D

        Return deltaP
    End Function
    Public Overrides Function GetDeltaT_Gas() As Decimal()
        ' Holds 54 values, the same length as GetDeltaP_Gas, so index i here lines up with
        ' pressure i there. For example, index 22 pairs pressure 60 with 140.
        Dim deltaT(53) As Decimal
        ' The values never decrease along the array. Indices 0 to 18 (pressures 2.5 to 40) all
        ' hold 130, and the figure then rises in plateaus as pressure increases.
        deltaT(0) = 130.0D
        deltaT(1) = 130.0D
        deltaT(2) = 130.0D
        deltaT(3) = 130.0D
        deltaT(4) = 130.0D
        deltaT(5) = 130.0D
        deltaT(6) = 130.0D
        deltaT(7) = 130.0D
        deltaT(8) = 130.0D
        deltaT(9) = 130.0D
        deltaT(10) = 130.0D
        deltaT(11) = 130.0D
        deltaT(12) = 130.0D
        deltaT(13) = 130.0D
        deltaT(14) = 130.0D
        deltaT(15) = 130.0D
        deltaT(16) = 130.0D
        deltaT(17) = 130.0D
        deltaT(18) = 130.0D
        deltaT(19) = 140.0D
        deltaT(20) = 140.0D
        deltaT(21) = 140.0D
        deltaT(22) = 140.0D
        ' From pressure 65 (index 23) the value jumps to 165, the first entry above the
        ' range-1/range-2 boundary at 60.
        deltaT(23) = 165.0D
        deltaT(24) = 165.0D
        deltaT(25) = 165.0D
        deltaT(26) = 165.0D
        deltaT(27) = 165.0D
        deltaT(28) = 180.0D
        deltaT(29) = 200.0D
        ' Index 30 pairs pressure 100 with 235, reached after single steps of 180 at 90 and 200 at
        ' 95.
        deltaT(30) = 235.0D
        deltaT(31) = 235.0D
        deltaT(32) = 235.0D
        deltaT(33) = 235.0D
        deltaT(34) = 235.0D
        deltaT(35) = 235.0D
        deltaT(36) = 235.0D
        deltaT(37) = 235.0D
        deltaT(38) = 275.0D
        deltaT(39) = 275.0D
        deltaT(40) = 275.0D
        deltaT(41) = 275.0D
        deltaT(42) = 285.0D
        deltaT(43) = 285.0D
        deltaT(44) = 285.0D
        deltaT(45) = 285.0D
        deltaT(46) = 285.0D
        deltaT(47) = 285.0D
        deltaT(48) = 285.0D
        ' The last steps run 294, 308 and 315. The value 315 then repeats for the final three
        ' pressures: 265, 280 and 295.
        deltaT(49) = 294.0D
        deltaT(50) = 308.0D
        deltaT(51) = 315.0D
        deltaT(52) = 315.0D
        deltaT(53) = 315.0D
        Return deltaT
    End Function
    Public Overrides Function PSatGas(ByVal T As Decimal) As Decimal
        ' Returns the same Decimal.MaxValue sentinel used for out-of-range input elsewhere, so
        ' callers must test for that value rather than expect an exception. Returning here also
        ' keeps a rejected T away from Util.KelvinToCelcius.
        If Not Util.IsValidNumber(T) Then
            Return Decimal.MaxValue
        End If
        ' T is rebound to Util.KelvinToCelcius's result before the polynomial. Only the two PSat
        ' methods convert T; every P-T formula in this class uses T as passed.
        T = Util.KelvinToCelcius(T)
        ' A seventh-degree polynomial in the converted T. VB's ^ operator works in Double, so the
        ' sum is a Double that is converted to Decimal on return, which raises OverflowException
        ' if it exceeds the Decimal range. When the converted T is 0, every term but the first
        ' vanishes and the result is 34.51273512.
        Return 34.51273512 + 1.49202777 * T + 0.02593948317 * T ^ 2 + 0.0002221947842 * T ^ 3 + 5.638639318E-07 * T ^ 4 + 1.1952614930000001E-09 * T ^ 5 - 1.775451791E-11 * T ^ 6 + 5.942474388E-14 * T ^ 7
    End Function
    Public Overrides Function ConductivityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
        ' Or evaluates both IsValidNumber calls even when the first already fails, but the outcome
        ' is the same: Decimal.MaxValue for either rejected input. Callers cannot tell this case
        ' apart from an out-of-range P by the return value.
        If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then
            Return Decimal.MaxValue
        ElseIf (P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds) Then
            ' Reached when P lies in range 1. Branches are tried in order with inclusive bounds,
            ' so the first range that contains P decides the formula. For example, a P equal to
            ' Util.PsiTokPa(60) meets range 1's upper bound and never reaches the range-2 test.
            ' This fit is cubic in P and T together (ten terms), with T used unconverted, unlike
            ' PSatGas.
            Return 0.004452299 + 7.696133999999999E-06 * P + 3.2980890000000002E-09 * P ^ 2 + 3.919381E-13 * P ^ 3 - 4.467033E-05 * T - 2.6558069999999998E-08 * P * T - 7.737843E-12 * P ^ 2 * T + 3.210537E-07 * T ^ 2 + 2.9181419999999995E-11 * P * T ^ 2 - 1.851653E-10 * T ^ 3
        ElseIf (P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds) Then
            ' The same ten-term cubic layout as range 1 with its own coefficients. The two pieces
            ' are separate fits, so results just either side of the converted 60 come from
            ' different polynomials and need not match exactly.
            Return 0.003349364 + 1.106069E-05 * P + 2.7358710000000003E-09 * P ^ 2 + 1.926929E-13 * P ^ 3 - 4.091259E-05 * T - 4.1145459999999997E-08 * P * T - 5.983028E-12 * P ^ 2 * T + 3.208795E-07 * T ^ 2 + 4.4513319999999994E-11 * P * T ^ 2 - 1.910351E-10 * T ^ 3
        ElseIf (P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds) Then
            ' Range 3 uses a larger fit: P and T each up to the fifth power, 21 terms in all. Each
            ' power is evaluated in Double before the final conversion to Decimal.
            Return 0.1309406 + 0.0001790923 * P + 5.745718E-08 * P ^ 2 + 2.7174179999999998E-11 * P ^ 3 - 4.232499E-15 * P ^ 4 + 5.238834E-19 * P ^ 5 - 0.00161765 * T - 1.5154639999999998E-06 * P * T - 5.263551E-10 * P ^ 2 * T - 4.7137520000000006E-14 * P ^ 3 * T + 7.058467E-20 * P ^ 4 * T + 7.8E-06 * T ^ 2 + 5.3185360000000005E-09 * P * T ^ 2 + 1.1075299999999998E-12 * P ^ 2 * T ^ 2 + 3.979303E-17 * P ^ 3 * T ^ 2 - 1.783918E-08 * T ^ 3 - 8.085919000000001E-12 * P * T ^ 3 - 7.441535E-16 * P ^ 2 * T ^ 3 + 2.0545629999999997E-11 * T ^ 4 + 4.4650710000000004E-15 * P * T ^ 4 - 9.372532E-15 * T ^ 5
        Else
            ' Reached when P lies below the converted 2.5 or above the converted 295. The three
            ' ranges abut, so no valid P between those limits ends up here.
            Return Decimal.MaxValue
        End If
    End Function
    Public Overrides Function DensityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
        If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then
            Return Decimal.MaxValue
        ElseIf (P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds) Then
            ' Fifth total degree in P and T with 21 terms, laid out the same way as the
            ' conductivity range-3 fit.
            Return 14.90963 + 0.2508475 * P + 0.0003755716 * P ^ 2 + 1.5012559999999998E-07 * P ^ 3 + 2.9590489999999997E-11 * P ^ 4 - 6.489493999999999E-16 * P ^ 5 - 0.2326844 * T - 0.002153747 * P * T - 2.754229E-06 * P ^ 2 * T - 7.788077E-10 * P ^ 3 * T - 7.168068E-14 * P ^ 4 * T + 0.001435827 * T ^ 2 + 8.166992E-06 * P * T ^ 2 + 6.926576E-09 * P ^ 2 * T ^ 2 + 1.0147569999999999E-12 * P ^ 3 * T ^ 2 - 4.383447999999999E-06 * T ^ 3 - 1.444527E-08 * P * T ^ 3 - 5.91686E-12 * P ^ 2 * T ^ 3 + 6.626864000000001E-09 * T ^ 4 + 9.770699999999999E-12 * P * T ^ 4 - 3.9721829999999995E-12 * T ^ 5
        ElseIf (P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds) Then
            ' Range 2 keeps the same 21-term layout with its own coefficients. Because the pieces
            ' are fitted separately, a density just below and just above the converted 60 can
            ' differ slightly.
            Return 177.1825 + 0.5143458 * P + 0.0003247181 * P ^ 2 + 7.652325000000001E-08 * P ^ 3 + 1.354932E-12 * P ^ 4 + 4.503221E-16 * P ^ 5 - 2.311497 * T - 0.004464373 * P * T - 2.168314E-06 * P ^ 2 * T - 3.0659310000000003E-10 * P ^ 3 * T - 5.797308000000001E-15 * P ^ 4 * T + 0.01184841 * T ^ 2 + 1.549115E-05 * P * T ^ 2 + 4.806122E-09 * P ^ 2 * T ^ 2 + 3.1429160000000003E-13 * P ^ 3 * T ^ 2 - 2.991291E-05 * T ^ 3 - 2.411423E-08 * P * T ^ 3 - 3.5282939999999996E-12 * P ^ 2 * T ^ 3 + 3.723325E-08 * T ^ 4 + 1.402161E-11 * P * T ^ 4 - 1.828443E-11 * T ^ 5
        ElseIf (P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds) Then
            ' Range 3 rises to seventh total degree, with 36 terms running from P^7 and T^7 down
            ' to the constant.
            Return 5754.68 + 11.48511 * P + 0.004850567 * P ^ 2 + 2.531022E-06 * P ^ 3 + 6.191387E-10 * P ^ 4 - 2.802372E-13 * P ^ 5 + 7.187166000000001E-17 * P ^ 6 - 6.4254409999999995E-21 * P ^ 7 - 102.3684 * T - 0.1467632 * P * T - 6.283616E-05 * P ^ 2 * T - 2.540771E-08 * P ^ 3 * T + 8.350943E-13 * P ^ 4 * T - 2.542839E-16 * P ^ 5 * T + 2.2398499999999998E-21 * P ^ 6 * T + 0.7412226 * T ^ 2 + 0.0008121574 * P * T ^ 2 + 3.262556E-07 * P ^ 2 * T ^ 2 + 6.283975E-11 * P ^ 3 * T ^ 2 + 2.0981100000000002E-16 * P ^ 4 * T ^ 2 + 2.123837E-19 * P ^ 5 * T ^ 2 - 0.002906356 * T ^ 3 - 2.48549E-06 * P * T ^ 3 - 7.465259E-10 * P ^ 2 * T ^ 3 - 7.425157999999999E-14 * P ^ 3 * T ^ 3 - 1.0907590000000002E-18 * P ^ 4 * T ^ 3 + 6.774721999999999E-06 * T ^ 4 + 4.271383E-09 * P * T ^ 4 + 8.063366E-13 * P ^ 2 * T ^ 4 + 3.5367050000000003E-17 * P ^ 3 * T ^ 4 - 9.405987E-09 * T ^ 5 - 3.852771E-12 * P * T ^ 5 - 3.3905409999999996E-16 * P ^ 2 * T ^ 5 + 7.186130999999999E-12 * T ^ 6 + 1.4211780000000001E-15 * P * T ^ 6 - 2.325272E-15 * T ^ 7
        Else
            Return Decimal.MaxValue
        End If
    End Function
    Public Overrides Function EnthalpyGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
        If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then
            Return Decimal.MaxValue
        ElseIf (P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds) Then
            ' Fifth-degree fit for range 1, with 21 terms. Each power is computed by ^ in Double,
            ' and the result is converted to Decimal on return.
            Return 4.34514785864 - 1.18299730308 * P - 0.000847718504033 * P ^ 2 - 2.7119985936200003E-07 * P ^ 3 - 9.14613676069E-12 * P ^ 4 - 4.35749633582E-15 * P ^ 5 + 1.10988208864 * T + 0.0104123617472 * P * T + 6.1921685638E-06 * P ^ 2 * T + 1.3121595467100002E-09 * P ^ 3 * T + 3.31870142962E-14 * P ^ 4 * T - 0.00274448617315 * T ^ 2 - 3.64208451699E-05 * P * T ^ 2 - 1.52598541688E-08 * P ^ 2 * T ^ 2 - 1.6031926923899999E-12 * P ^ 3 * T ^ 2 + 1.46298058616E-05 * T ^ 3 + 5.84107107018E-08 * P * T ^ 3 + 1.2641354252400001E-11 * P ^ 2 * T ^ 3 - 2.03285920812E-08 * T ^ 4 - 3.58267009625E-11 * P * T ^ 4 + 1.08326216834E-11 * T ^ 5
        ElseIf (P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds) Then
            ' Range 2 goes up to seventh total degree, matching the size of the density range-3
            ' fit.
            Return -3033.25734133 - 7.78613181887 * P - 0.00565506168586 * P ^ 2 - 1.79049156687E-06 * P ^ 3 - 2.47120344422E-10 * P ^ 4 - 2.84909811164E-14 * P ^ 5 - 3.77119266322E-18 * P ^ 6 + 7.22083149952E-22 * P ^ 7 + 52.752494681 * T + 0.104288866867 * P * T + 6.23434569675E-05 * P ^ 2 * T + 1.5477055692099998E-08 * P ^ 3 * T + 1.69861453126E-12 * P ^ 4 * T + 1.60985727198E-16 * P ^ 5 * T - 1.20613662275E-21 * P ^ 6 * T - 0.375508756729 * T ^ 2 - 0.000587757013398 * P * T ^ 2 - 2.74893253088E-07 * P ^ 2 * T ^ 2 - 5.04803303094E-11 * P ^ 3 * T ^ 2 - 4.06058086118E-15 * P ^ 4 * T ^ 2 - 1.6396257082E-19 * P ^ 5 * T ^ 2 + 0.00149598307327 * T ^ 3 + 1.76899046902E-06 * P * T ^ 3 + 6.05575878059E-10 * P ^ 2 * T ^ 3 + 7.40667792992E-14 * P ^ 3 * T ^ 3 + 3.18511980556E-18 * P ^ 4 * T ^ 3 - 3.5212907663999997E-06 * T ^ 4 - 2.98927351449E-09 * P * T ^ 4 - 6.67207170995E-13 * P ^ 2 * T ^ 4 - 4.12026887297E-17 * P ^ 3 * T ^ 4 + 4.931668677000001E-09 * T ^ 5 + 2.68613165111E-12 * P * T ^ 5 + 2.94543458914E-16 * P ^ 2 * T ^ 5 - 3.80836613411E-12 * T ^ 6 - 1.00280040538E-15 * P * T ^ 6 + 1.2515032342800003E-15 * T ^ 7
        ElseIf (P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds) Then
            ' Range 3 reaches tenth total degree, with P^10 and T^10 terms. At a T near GasTMax,
            ' T^10 alone is about 2e26 before scaling. Double holds that easily, and only the
            ' final sum has to fit into Decimal.
            Return -295303.382977 - 521.697615589 * P - 0.578315737215 * P ^ 2 + 7.13897978731E-05 * P ^ 3 - 2.33533703725E-07 * P ^ 4 + 2.5197238148999998E-11 * P ^ 5 + 2.92960844213E-14 * P ^ 6 - 2.26666500908E-17 * P ^ 7 + 7.19608744112E-21 * P ^ 8 - 1.1511637219599999E-24 * P ^ 9 + 7.55939357167E-29 * P ^ 10 + 6748.62034865 * T + 11.584645094 * P * T + 0.00772860948746 * P ^ 2 * T + 1.5944565072E-06 * P ^ 3 * T + 2.3274384034500002E-09 * P ^ 4 * T - 8.33810175421E-13 * P ^ 5 * T + 2.87373123402E-16 * P ^ 6 * T - 5.45927406762E-20 * P ^ 7 * T + 5.7048643952799995E-24 * P ^ 8 * T - 2.28272660998E-28 * P ^ 9 * T - 70.3767075852 * T ^ 2 - 0.104101437642 * P * T ^ 2 - 5.47049793344E-05 * P ^ 2 * T ^ 2 - 2.18814139445E-08 * P ^ 3 * T ^ 2 - 4.47578089619E-12 * P ^ 4 * T ^ 2 + 5.226862039720001E-16 * P ^ 5 * T ^ 2 - 2.24738263757E-19 * P ^ 6 * T ^ 2 + 3.24601846252E-23 * P ^ 7 * T ^ 2 - 2.18955183278E-27 * P ^ 8 * T ^ 2 + 0.430814009805 * T ^ 3 + 0.000532856374732 * P * T ^ 3 + 2.55779992193E-07 * P ^ 2 * T ^ 3 + 8.225091131209999E-11 * P ^ 3 * T ^ 3 + 8.1599574705E-15 * P ^ 4 * T ^ 3 + 3.53040062481E-19 * P ^ 5 * T ^ 3 + 4.9027002766899997E-23 * P ^ 6 * T ^ 3 - 2.3887871756E-27 * P ^ 7 * T ^ 3 - 0.0017085509375 * T ^ 4 - 1.77154986735E-06 * P * T ^ 4 - 7.406659842800001E-10 * P ^ 2 * T ^ 4 - 1.69750541319E-13 * P ^ 3 * T ^ 4 - 1.21361222356E-17 * P ^ 4 * T ^ 4 - 5.19545505215E-22 * P ^ 5 * T ^ 4 - 9.90103517149E-27 * P ^ 6 * T ^ 4 + 4.61098686803E-06 * T ^ 5 + 3.95447629744E-09 * P * T ^ 5 + 1.3352746762600001E-12 * P ^ 2 * T ^ 5 + 2.08311940316E-16 * P ^ 3 * T ^ 5 + 1.00670374721E-20 * P ^ 4 * T ^ 5 + 2.16558669067E-25 * P ^ 5 * T ^ 5 - 8.60393645493E-09 * T ^ 6 - 5.8846643235E-12 * P * T ^ 6 - 1.4713207914E-15 * P ^ 2 * T ^ 6 - 1.41757583298E-19 * P ^ 3 * T ^ 6 - 3.46845864571E-24 * P ^ 4 * T ^ 6 + 1.0971805912399999E-11 * T ^ 7 + 5.60220287448E-15 * P * T ^ 7 + 9.10426147303E-19 * P ^ 2 * T ^ 7 + 4.1260893797499997E-23 * P ^ 3 * T ^ 7 - 9.14842596228E-15 * T ^ 8 - 3.0875419863000004E-18 * P * T ^ 8 - 2.4303148308300003E-22 * P ^ 2 * T ^ 8 + 4.500223379000001E-18 * T ^ 9 + 7.495393552110001E-22 * P * T ^ 9 - 9.90808608097E-22 * T ^ 10
        Else
            ' An out-of-range P gives the sentinel, as in the other gas methods.
            Return Decimal.MaxValue
        End If
    End Function
    Public Overrides Function EntropyGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
        If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then
            Return Decimal.MaxValue
        ElseIf (P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds) Then
            ' Range 1 uses the largest fit among the gas methods, eleventh total degree with both
            ' P^11 and T^11 terms.
            Return -633.121506854 - 53.5235920975 * P - 0.119695786988 * P ^ 2 + 1.76489817786E-05 * P ^ 3 + 7.06068032236E-07 * P ^ 4 + 4.06125833742E-10 * P ^ 5 + 5.45035817399E-12 * P ^ 6 - 1.5223507113700002E-14 * P ^ 7 + 4.1512477579800004E-17 * P ^ 8 - 6.68257854849E-20 * P ^ 9 + 6.22713377665E-23 * P ^ 10 - 2.5452024437300002E-26 * P ^ 11 + 16.441757278 * T + 1.3984664208 * P * T + 0.00241627968319 * P ^ 2 * T - 2.48081013741E-06 * P ^ 3 * T - 1.52141340671E-08 * P ^ 4 * T - 2.2743197569400002E-11 * P ^ 5 * T - 2.0802182360099998E-14 * P ^ 6 * T - 8.47960412526E-18 * P ^ 7 * T - 9.260861408199999E-21 * P ^ 8 * T + 9.18576237982E-24 * P ^ 9 * T - 4.49049457613E-27 * P ^ 10 * T - 0.158651603282 * T ^ 2 - 0.0160222917939 * P * T ^ 2 - 1.89305675296E-05 * P ^ 2 * T ^ 2 + 4.55940461105E-08 * P ^ 3 * T ^ 2 + 1.57127228267E-10 * P ^ 4 * T ^ 2 + 1.87465501901E-13 * P ^ 5 * T ^ 2 + 1.2832082753E-16 * P ^ 6 * T ^ 2 + 5.2218833725499993E-20 * P ^ 7 * T ^ 2 + 2.6465074491399997E-24 * P ^ 8 * T ^ 2 + 3.7629982272100003E-28 * P ^ 9 * T ^ 2 + 0.000455117790311 * T ^ 3 + 0.000104919529094 * P * T ^ 3 + 6.14788942588E-08 * P ^ 2 * T ^ 3 - 3.89056263888E-10 * P ^ 3 * T ^ 3 - 8.86699332181E-13 * P ^ 4 * T ^ 3 - 8.12021464723E-16 * P ^ 5 * T ^ 3 - 4.0767804326399995E-19 * P ^ 6 * T ^ 3 - 9.55810969082E-23 * P ^ 7 * T ^ 3 - 3.0682357678300003E-27 * P ^ 8 * T ^ 3 + 4.13277143151E-06 * T ^ 4 - 4.2726749366699996E-07 * P * T ^ 4 + 4.355382128139999E-11 * P ^ 2 * T ^ 4 + 1.8843759634999998E-12 * P ^ 3 * T ^ 4 + 2.95932877527E-15 * P ^ 4 * T ^ 4 + 1.9622875505900003E-18 * P ^ 5 * T ^ 4 + 6.31540503717E-22 * P ^ 6 * T ^ 4 + 6.63495277372E-26 * P ^ 7 * T ^ 4 - 5.0181723608500006E-08 * T ^ 5 + 1.0905590002700001E-09 * P * T ^ 5 - 1.0871146129E-12 * P ^ 2 * T ^ 5 - 5.521667114060001E-15 * P ^ 3 * T ^ 5 - 5.854066703850001E-18 * P ^ 4 * T ^ 5 - 2.50301826454E-21 * P ^ 5 * T ^ 5 - 3.8463326264100004E-25 * P ^ 6 * T ^ 5 + 2.59934404729E-10 * T ^ 6 - 1.60651722331E-12 * P * T ^ 6 + 4.06772367504E-15 * P ^ 2 * T ^ 6 + 9.74272721533E-18 * P ^ 3 * T ^ 6 + 6.3631323343099996E-21 * P ^ 4 * T ^ 6 + 1.3161164819299998E-24 * P ^ 5 * T ^ 6 - 8.12267259055E-13 * T ^ 7 + 8.43077939212E-16 * P * T ^ 7 - 7.62588910474E-18 * P ^ 2 * T ^ 7 - 9.563492876289999E-21 * P ^ 3 * T ^ 7 - 2.93410210208E-24 * P ^ 4 * T ^ 7 + 1.62850637202E-15 * T ^ 8 + 1.1800253218000002E-18 * P * T ^ 8 + 7.477652344759999E-21 * P ^ 2 * T ^ 8 + 4.02373622112E-24 * P ^ 3 * T ^ 8 - 2.06152261061E-18 * T ^ 9 - 2.18407440443E-21 * P * T ^ 9 - 3.06251875523E-24 * P ^ 2 * T ^ 9 + 1.5077991535499997E-21 * T ^ 10 + 1.06581782019E-24 * P * T ^ 10 - 4.87372823645E-25 * T ^ 11
        ElseIf (P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds) Then
            ' Range 2 drops back to seventh total degree.
            Return -10.6109752627 - 0.0244450644615 * P - 1.29421879908E-05 * P ^ 2 - 7.620734981400001E-09 * P ^ 3 + 2.68442743689E-12 * P ^ 4 - 2.0303274851E-15 * P ^ 5 + 6.61842235114E-19 * P ^ 6 - 9.822926238499999E-23 * P ^ 7 + 0.173254872927 * T + 0.000307393757764 * P * T + 1.65282644385E-07 * P ^ 2 * T + 3.6786850055799996E-11 * P ^ 3 * T + 3.72070495681E-15 * P ^ 4 * T + 4.80163111224E-19 * P ^ 5 * T - 8.304277212769999E-24 * P ^ 6 * T - 0.00117863059477 * T ^ 2 - 1.70091433509E-06 * P * T ^ 2 - 7.1842730721E-10 * P ^ 2 * T ^ 2 - 1.1872709175100001E-13 * P ^ 3 * T ^ 2 - 9.467011725000002E-18 * P ^ 4 * T ^ 2 - 4.70766279504E-22 * P ^ 5 * T ^ 2 + 4.5745482568099995E-06 * T ^ 3 + 5.0277694759599995E-09 * P * T ^ 3 + 1.55990520242E-12 * P ^ 2 * T ^ 3 + 1.7377918809699998E-16 * P ^ 3 * T ^ 3 + 7.738993397289999E-21 * P ^ 4 * T ^ 3 - 1.0581773799200001E-08 * T ^ 4 - 8.34934448194E-12 * P * T ^ 4 - 1.6956516982900002E-15 * P ^ 2 * T ^ 4 - 9.7115492895E-20 * P ^ 3 * T ^ 4 + 1.45777575685E-11 * T ^ 5 + 7.378439566560001E-15 * P * T ^ 5 + 7.40037746579E-19 * P ^ 2 * T ^ 5 - 1.1077715183800001E-14 * T ^ 6 - 2.7113531266900005E-18 * P * T ^ 6 + 3.583768918370001E-18 * T ^ 7
        ElseIf (P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds) Then
            ' Range 3 is ninth total degree, with terms up to P^9 and T^9.
            Return -262.903491006 - 0.39941459982 * P - 0.000433781987424 * P ^ 2 + 1.7211375771199998E-07 * P ^ 3 - 2.82533279457E-10 * P ^ 4 + 1.36557869746E-13 * P ^ 5 - 4.4843438069100006E-17 * P ^ 6 + 8.76254819831E-21 * P ^ 7 - 9.288252127970002E-25 * P ^ 8 + 3.83225624221E-29 * P ^ 9 + 5.29302057627 * T + 0.00807426732425 * P * T + 3.90886856738E-06 * P ^ 2 * T + 1.3731343266E-09 * P ^ 3 * T + 5.86635009696E-13 * P ^ 4 * T - 2.12093917939E-16 * P ^ 5 * T + 6.62184613692E-20 * P ^ 6 * T - 1.02649206784E-23 * P ^ 7 * T + 6.91769793907E-28 * P ^ 8 * T - 0.0486184799059 * T ^ 2 - 6.07696288536E-05 * P * T ^ 2 - 2.64707306978E-08 * P ^ 2 * T ^ 2 - 9.51998496321E-12 * P ^ 3 * T ^ 2 - 5.712019534869999E-16 * P ^ 4 * T ^ 2 - 1.89947764694E-21 * P ^ 5 * T ^ 2 - 1.4760591694E-23 * P ^ 6 * T ^ 2 + 1.1607498321300002E-27 * P ^ 7 * T ^ 2 + 0.000256396907234 * T ^ 3 + 2.6313661122699996E-07 * P * T ^ 3 + 1.0476033436700001E-10 * P ^ 2 * T ^ 3 + 2.48167601498E-14 * P ^ 3 * T ^ 3 + 1.0139053201599999E-18 * P ^ 4 * T ^ 3 + 8.633227415589999E-23 * P ^ 5 * T ^ 3 + 1.0092943646200001E-27 * P ^ 6 * T ^ 3 - 8.591229497140001E-07 * T ^ 4 - 7.23892172576E-10 * P * T ^ 4 - 2.37348189057E-13 * P ^ 2 * T ^ 4 - 3.5915035477900004E-17 * P ^ 3 * T ^ 4 - 1.19580157424E-21 * P ^ 4 * T ^ 4 - 4.2440318509000003E-26 * P ^ 5 * T ^ 4 + 1.9082660855E-09 * T ^ 5 + 1.28006370584E-12 * P * T ^ 5 + 3.11445777949E-16 * P ^ 2 * T ^ 5 + 2.80839275139E-20 * P ^ 3 * T ^ 5 + 5.39286368314E-25 * P ^ 4 * T ^ 5 - 2.8156995465999997E-12 * T ^ 6 - 1.4090035270100002E-15 * P * T ^ 6 - 2.21749602083E-19 * P ^ 2 * T ^ 6 - 9.24503351884E-24 * P ^ 3 * T ^ 6 + 2.66108222606E-15 * T ^ 7 + 8.78927466818E-19 * P * T ^ 7 + 6.6553716218E-23 * P ^ 2 * T ^ 7 - 1.46024853614E-18 * T ^ 8 - 2.3746918498600003E-22 * P * T ^ 8 + 3.5407297296900005E-22 * T ^ 9
        Else
            Return Decimal.MaxValue
        End If
    End Function
    Public Overrides Function KFactorGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
        If Not Util.IsValidNumber(P) OrElse Not Util.IsValidNumber(T) Then
            Return Decimal.MaxValue
        Else
            Return Decimal.MaxValue
        End If
    End Function
    Public Overrides Function ViscosityGas(ByVal P As Decimal, ByVal T As Decimal) As Decimal
        If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then
            Return Decimal.MaxValue
        ElseIf (P >= GasValidityRange1.LowerBounds And P <= GasValidityRange1.UpperBounds) Then
            ' A quadratic in P and T with six terms, the smallest fit in the class.
            Return -0.6468704 - 0.0002040392 * P + 1.605997E-07 * P ^ 2 + 0.02783159 * T + 1.0775849999999999E-06 * P * T - 4.5464039999999995E-06 * T ^ 2
        ElseIf (P >= GasValidityRange2.LowerBounds And P <= GasValidityRange2.UpperBounds) Then
            ' Range 2 keeps the six-term quadratic form; only the coefficients change.
            Return -0.860134 + 5.348314E-06 * P + 1.3442069999999998E-07 * P ^ 2 + 0.02867087 * T + 6.325289E-07 * P * T - 5.362949E-06 * T ^ 2
        ElseIf (P >= GasValidityRange3.LowerBounds And P <= GasValidityRange3.UpperBounds) Then
            ' Range 3 switches to a fourth-degree fit with 15 terms.
            Return 3.217759 + 0.005371954 * P + 2.9797159999999996E-06 * P ^ 2 + 3.289463E-10 * P ^ 3 - 8.454916000000001E-16 * P ^ 4 - 0.01437843 * T - 4.203734E-05 * P * T - 1.240565E-08 * P ^ 2 * T - 5.243582E-13 * P ^ 3 * T + 0.0001632478 * T ^ 2 + 1.0531299999999998E-07 * P * T ^ 2 + 1.23083E-11 * P ^ 2 * T ^ 2 - 2.8508529999999996E-07 * T ^ 3 - 8.02055E-11 * P * T ^ 3 + 1.73013E-10 * T ^ 4
        Else
            Return Decimal.MaxValue
        End If
    End Function
    Public Overrides Function GetDeltaP_Liquid() As Decimal()
        ' 56 slots, indices 0 to 55. That is two more than the gas list, because 5.5 and 7.0
        ' appear here.
        Dim deltaP(55) As Decimal

        deltaP(0) = 2.5D
        deltaP(1) = 3.0D
        deltaP(2) = 3.5D
        deltaP(3) = 4.0D
        deltaP(4) = 4.5D
        deltaP(5) = 5.0D
        ' 5.5 has no counterpart in GetDeltaP_Gas.
        deltaP(6) = 5.5D
        deltaP(7) = 6.0D
        deltaP(8) = 6.5D
        deltaP(9) = 7.0D
        ' 7.0 also appears only in the liquid list. From 7.5 onward, both pressure lists hold the
        ' same values, shifted by two indices: gas index 8 and liquid index 10 are both 7.5.
        deltaP(10) = 7.5D
        deltaP(11) = 8.75D
        deltaP(12) = 10.0D
        deltaP(13) = 12.5D
        deltaP(14) = 15D
        deltaP(15) = 17.5D
        deltaP(16) = 20D
        deltaP(17) = 25.0D
        deltaP(18) = 30.0D
        deltaP(19) = 35.0D
        deltaP(20) = 40.0D
        deltaP(21) = 45.0D
        deltaP(22) = 50.0D
        deltaP(23) = 55.0D
        ' 60 marks no formula boundary for the liquid side, which uses a single range; here it is
        ' just one of the entries spaced 5 apart.
        deltaP(24) = 60.0D
        deltaP(25) = 65.0D
        deltaP(26) = 70.0D
        deltaP(27) = 75.0D
        deltaP(28) = 80.0D
        deltaP(29) = 85.0D
        deltaP(30) = 90.0D
        deltaP(31) = 95.0D
        deltaP(32) = 100.0D
        deltaP(33) = 105.0D
        deltaP(34) = 110.0D
        deltaP(35) = 115.0D
        deltaP(36) = 120.0D
        deltaP(37) = 125.0D
        deltaP(38) = 130.0D
        deltaP(39) = 135.0D
        deltaP(40) = 140.0D
        deltaP(41) = 145.0D
        deltaP(42) = 150.0D
        deltaP(43) = 155.0D
        deltaP(44) = 160.0D
        deltaP(45) = 170.0D
        deltaP(46) = 180.0D
        deltaP(47) = 190.0D
        deltaP(48) = 200.0D
        deltaP(49) = 210.0D
        deltaP(50) = 220.0D
        deltaP(51) = 235.0D
        deltaP(52) = 250.0D
        deltaP(53) = 265.0D
        deltaP(54) = 280.0D
        ' Ends at 295, the top of LiquidValidityRange.
        deltaP(55) = 295.0D

        Return deltaP
    End Function
    Public Overrides Function GetDeltaT_Liquid() As Decimal()
        ' Same 56-slot length as GetDeltaP_Liquid, so index i here lines up with pressure i there.
        ' For example, index 24 pairs pressure 60 with 75, well below the 140 that the gas list
        ' holds for the same pressure.
        Dim deltaT(55) As Decimal
        ' The values never decrease. They hold 12 for pressures 2.5 to 4.0, 22 from 4.5 to 7.0,
        ' and 30 for 7.5 and 8.75, then rise in steps to the top value.
        deltaT(0) = 12.0D
        deltaT(1) = 12.0D
        deltaT(2) = 12.0D
        deltaT(3) = 12.0D
        deltaT(4) = 22.0D
        deltaT(5) = 22.0D
        deltaT(6) = 22.0D
        deltaT(7) = 22.0D
        deltaT(8) = 22.0D
        deltaT(9) = 22.0D
        deltaT(10) = 30.0D
        deltaT(11) = 30.0D
        deltaT(12) = 34.0D
        deltaT(13) = 38.0D
        deltaT(14) = 42.0D
        deltaT(15) = 44.0D
        deltaT(16) = 48.0D
        deltaT(17) = 52.0D
        deltaT(18) = 52.0D
        deltaT(19) = 60.0D
        deltaT(20) = 63.0D
        deltaT(21) = 66.0D
        deltaT(22) = 69.0D
        deltaT(23) = 72.0D
        deltaT(24) = 75.0D
        deltaT(25) = 75.0D
        deltaT(26) = 76.0D
        deltaT(27) = 80.0D
        deltaT(28) = 80.0D
        deltaT(29) = 84.0D
        deltaT(30) = 84.0D
        deltaT(31) = 88.0D
        deltaT(32) = 88.0D
        deltaT(33) = 88.0D
        deltaT(34) = 92.0D
        deltaT(35) = 92.0D
        deltaT(36) = 92.0D
        deltaT(37) = 96.0D
        deltaT(38) = 96.0D
        deltaT(39) = 96.0D
        deltaT(40) = 100.0D
        deltaT(41) = 100.0D
        deltaT(42) = 100.0D
        deltaT(43) = 104.0D
        deltaT(44) = 104.0D
        deltaT(45) = 104.0D
        ' From pressure 180 (index 46) the value rises by 4 every second entry (108, 112, 116,
        ' 120) and reaches 124 for 280 and 295.
        deltaT(46) = 108.0D
        deltaT(47) = 108.0D
        deltaT(48) = 112.0D
        deltaT(49) = 112.0D
        deltaT(50) = 116.0D
        deltaT(51) = 116.0D
        deltaT(52) = 120.0D
        deltaT(53) = 120.0D
        deltaT(54) = 124.0D
        deltaT(55) = 124.0D
        Return deltaT
    End Function
    Public Overrides Function PSatLiquid(ByVal T As Decimal) As Decimal
        If Not Util.IsValidNumber(T) Then
            Return Decimal.MaxValue
        End If
        ' Uses the same Celsius conversion as PSatGas, so both saturation fits take their input on
        ' the same scale.
        T = Util.KelvinToCelcius(T)
        ' A separate seventh-degree fit whose coefficients sit close to PSatGas's. At a converted
        ' T of 0, the two give 34.51487571 and 34.51273512, about 0.002 apart.
        Return 34.51487571 + 1.492348261 * T + 0.02593905201 * T ^ 2 + 0.0002215459043 * T ^ 3 + 5.747353589E-07 * T ^ 4 + 1.1903171800000001E-09 * T ^ 5 - 1.850730964E-11 * T ^ 6 + 6.271788344E-14 * T ^ 7
    End Function
    Public Overrides Function ConductivityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
        If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then
            Return Decimal.MaxValue
        ElseIf (P >= LiquidValidityRange.LowerBounds And P <= LiquidValidityRange.UpperBounds) Then
            ' Reached for any P within LiquidValidityRange: one inclusive test replaces the
            ' three-way split used on the gas side. A cubic in P and T with ten terms, with T used
            ' unconverted.
            Return 0.2935956 + 3.074484E-06 * P + 1.1421720000000001E-10 * P ^ 2 - 2.12236E-16 * P ^ 3 - 0.001009054 * T - 2.0326300000000002E-08 * P * T - 3.939166E-13 * P ^ 2 * T + 1.695573E-06 * T ^ 2 + 4.038535999999999E-11 * P * T ^ 2 - 1.3655870000000001E-09 * T ^ 3
        Else
            Return Decimal.MaxValue
        End If
    End Function
    Public Overrides Function DensityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
        If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then
            Return Decimal.MaxValue
        ElseIf (P >= LiquidValidityRange.LowerBounds And P <= LiquidValidityRange.UpperBounds) Then
            ' Fifth total degree with 21 terms, the same layout as the gas density range-1 fit,
            ' but covering the whole liquid pressure span in one piece.
            Return 3400.739 - 0.04219791 * P + 2.933965E-05 * P ^ 2 + 3.705727E-09 * P ^ 3 - 6.343277E-13 * P ^ 4 - 3.920535000000001E-18 * P ^ 5 - 43.03648 * T - 0.0002525586 * P * T - 3.369544E-07 * P ^ 2 * T - 1.385724E-11 * P ^ 3 * T + 2.014335E-15 * P ^ 4 * T + 0.2820225 * T ^ 2 + 5.04914E-06 * P * T ^ 2 + 1.189593E-09 * P ^ 2 * T ^ 2 + 7.049581E-15 * P ^ 3 * T ^ 2 - 0.0009426273 * T ^ 3 - 1.880603E-08 * P * T ^ 3 - 1.3225690000000001E-12 * P ^ 2 * T ^ 3 + 1.5764899999999998E-06 * T ^ 4 + 2.136606E-11 * P * T ^ 4 - 1.060711E-09 * T ^ 5
        Else
            Return Decimal.MaxValue
        End If
    End Function
    Public Overrides Function EnthalpyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
        If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then
            Return Decimal.MaxValue
        ElseIf (P >= LiquidValidityRange.LowerBounds And P <= LiquidValidityRange.UpperBounds) Then
            ' Eleventh total degree, with P^11 and T^11 terms, in a single piece across the whole
            ' liquid range. Every power is evaluated in Double before the sum is converted to
            ' Decimal on return.
            Return 617464.1106 + 696.3828848 * P - 0.3636510931 * P ^ 2 - 0.0001652792984 * P ^ 3 + 3.256155598E-08 * P ^ 4 + 3.478041125E-11 * P ^ 5 + 1.01038241E-14 * P ^ 6 + 1.4294691450000002E-18 * P ^ 7 + 1.1604222879999999E-22 * P ^ 8 + 1.944898448E-27 * P ^ 9 + 3.6525644700000006E-31 * P ^ 10 - 4.0522515390000005E-35 * P ^ 11 - 18052.30543 * T - 17.33519218 * P * T + 0.01097997128 * P ^ 2 * T + 3.0674692849999997E-06 * P ^ 3 * T - 1.4356527360000001E-09 * P ^ 4 * T - 8.65929935E-13 * P ^ 5 * T - 1.90578921E-16 * P ^ 6 * T - 2.0762103699999998E-20 * P ^ 7 * T - 1.1387545109999999E-24 * P ^ 8 * T - 2.321454853E-29 * P ^ 9 * T + 3.4933737349999997E-34 * P ^ 10 * T + 227.3483494 * T ^ 2 + 0.1832693073 * P * T ^ 2 - 0.0001387068586 * P ^ 2 * T ^ 2 - 1.6578441079999998E-08 * P ^ 3 * T ^ 2 + 2.197601323E-11 * P ^ 4 * T ^ 2 + 8.731178555000001E-15 * P ^ 5 * T ^ 2 + 1.4242352610000001E-18 * P ^ 6 * T ^ 2 + 1.1133585040000002E-22 * P ^ 7 * T ^ 2 + 3.855522395E-27 * P ^ 8 * T ^ 2 + 2.955555868E-32 * P ^ 9 * T ^ 2 - 1.580769895 * T ^ 3 - 0.001060024289 * P * T ^ 3 + 9.463920795E-07 * P ^ 2 * T ^ 3 - 4.257257519E-11 * P ^ 3 * T ^ 3 - 1.6918815830000002E-13 * P ^ 4 * T ^ 3 - 4.5946179710000005E-17 * P ^ 5 * T ^ 3 - 5.269828513E-21 * P ^ 6 * T ^ 3 - 2.629842129E-25 * P ^ 7 * T ^ 3 - 4.247225873E-30 * P ^ 8 * T ^ 3 + 0.006277274935 * T ^ 4 + 3.5928424969999996E-06 * P * T ^ 4 - 3.680840922E-09 * P ^ 2 * T ^ 4 + 9.237046032000001E-13 * P ^ 3 * T ^ 4 + 7.366687634999999E-16 * P ^ 4 * T ^ 4 + 1.336502738E-19 * P ^ 5 * T ^ 4 + 9.66016553E-24 * P ^ 6 * T ^ 4 + 2.3054369819999995E-28 * P ^ 7 * T ^ 4 - 1.141028298E-05 * T ^ 5 - 7.1878692970000005E-09 * P * T ^ 5 + 7.38944199E-12 * P ^ 2 * T ^ 5 - 4.750821455E-15 * P ^ 3 * T ^ 5 - 1.849443753E-18 * P ^ 4 * T ^ 5 - 2.0434255650000003E-22 * P ^ 5 * T ^ 5 - 7.020167527E-27 * P ^ 6 * T ^ 5 - 1.3786855520000001E-08 * T ^ 6 + 9.545021391E-12 * P * T ^ 6 - 2.358252947E-15 * P ^ 2 * T ^ 6 + 1.223547097E-17 * P ^ 3 * T ^ 6 + 2.5056726619999997E-21 * P ^ 4 * T ^ 6 + 1.285505203E-25 * P ^ 5 * T ^ 6 + 1.350351889E-10 * T ^ 7 - 1.774997989E-14 * P * T ^ 7 - 2.151623209E-17 * P ^ 2 * T ^ 7 - 1.624903441E-20 * P ^ 3 * T ^ 7 - 1.4226103699999997E-24 * P ^ 4 * T ^ 7 - 3.5585259960000004E-13 * T ^ 8 + 4.738162104E-17 * P * T ^ 8 + 4.2800106529999995E-20 * P ^ 2 * T ^ 8 + 8.886605246E-24 * P ^ 3 * T ^ 8 + 4.92204533E-16 * T ^ 9 - 7.379877821E-20 * P * T ^ 9 - 2.6631610029999997E-23 * P ^ 2 * T ^ 9 - 3.574454312E-19 * T ^ 10 + 4.4465622519999993E-23 * P * T ^ 10 + 1.057033078E-22 * T ^ 11
        Else
            Return Decimal.MaxValue
        End If
    End Function
    Public Overrides Function ViscosityLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
        If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then
            Return Decimal.MaxValue
        ElseIf (P >= LiquidValidityRange.LowerBounds And P <= LiquidValidityRange.UpperBounds) Then
            ' Fifth total degree with 21 terms. Unlike ViscosityGas, it needs no pressure
            ' segments.
            Return 19875.1 + 1.721159 * P + 0.0001358599 * P ^ 2 - 1.872955E-09 * P ^ 3 + 9.848202000000002E-13 * P ^ 4 - 1.6382950000000003E-17 * P ^ 5 - 263.3197 * T - 0.02099693 * P * T - 1.1669409999999999E-06 * P ^ 2 * T - 1.145968E-12 * P ^ 3 * T - 2.745358E-15 * P ^ 4 * T + 1.447526 * T ^ 2 + 9.575356E-05 * P * T ^ 2 + 3.3786750000000002E-09 * P ^ 2 * T ^ 2 + 1.983174E-14 * P ^ 3 * T ^ 2 - 0.004060307 * T ^ 3 - 1.93323E-07 * P * T ^ 3 - 3.30675E-12 * P ^ 2 * T ^ 3 + 5.768744E-06 * T ^ 4 + 1.4592970000000001E-10 * P * T ^ 4 - 3.309793E-09 * T ^ 5
        Else
            Return Decimal.MaxValue
        End If
    End Function
    Public Overrides Function EntropyLiquid(ByVal P As Decimal, ByVal T As Decimal) As Decimal
        If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then
            Return Decimal.MaxValue
        ElseIf (P >= LiquidValidityRange.LowerBounds And P <= LiquidValidityRange.UpperBounds) Then
            ' Tenth total degree, with coefficients written to more significant digits than the
            ' other fits. They are Double literals, so digits beyond Double precision are not
            ' kept.
            Return 137.18873928831775 - 0.9215297122621504 * P - 0.0003076835563580554 * P ^ 2 - 3.5242163120176824E-08 * P ^ 3 - 1.9432535949574124E-12 * P ^ 4 - 1.1509208183121554E-16 * P ^ 5 - 2.2395859897768826E-20 * P ^ 6 + 9.889698591987734E-24 * P ^ 7 + 8.624945405543466E-29 * P ^ 8 + 9.497173366579714E-32 * P ^ 9 - 2.5074158594716416E-35 * P ^ 10 - 5.228495827118909 * T + 0.02487140640800109 * P * T + 7.244039890479519E-06 * P ^ 2 * T + 7.045635455983614E-10 * P ^ 3 * T + 3.18368094529316E-14 * P ^ 4 * T + 1.629961356286702E-18 * P ^ 5 * T - 1.9813739292514665E-23 * P ^ 6 * T - 1.0095468632439124E-25 * P ^ 7 * T - 3.24561321179632E-30 * P ^ 8 * T + 5.463954619184746E-34 * P ^ 9 * T + 0.0868491251364124 * T ^ 2 - 0.0002963752288494929 * P * T ^ 2 - 7.411292552207728E-08 * P ^ 2 * T ^ 2 - 5.969314917867729E-12 * P ^ 3 * T ^ 2 - 2.0943833535301687E-16 * P ^ 4 * T ^ 2 - 5.692002922715556E-21 * P ^ 5 * T ^ 2 + 1.6615139613366782E-24 * P ^ 6 * T ^ 2 + 3.7271553817562193E-28 * P ^ 7 * T ^ 2 - 2.940115195149477E-33 * P ^ 8 * T ^ 2 - 0.0008425347296517416 * T ^ 3 + 2.0453478635319954E-06 * P * T ^ 3 + 4.299950971320749E-10 * P ^ 2 * T ^ 3 + 2.769032074749639E-14 * P ^ 3 * T ^ 3 + 6.749207765254194E-19 * P ^ 4 * T ^ 3 - 8.472880881858989E-24 * P ^ 5 * T ^ 3 - 7.256598676840147E-27 * P ^ 6 * T ^ 3 - 3.801012573402999E-31 * P ^ 7 * T ^ 3 + 5.307547054794913E-06 * T ^ 4 - 9.001957532230624E-09 * P * T ^ 4 - 1.5456535878529089E-12 * P ^ 2 * T ^ 4 - 7.5517751339822E-17 * P ^ 3 * T ^ 4 - 9.845931885580005E-22 * P ^ 4 * T ^ 4 + 7.616762548912723E-26 * P ^ 5 * T ^ 4 + 8.676455817839275E-30 * P ^ 6 * T ^ 4 - 2.271886064596419E-08 * T ^ 5 + 2.617634250900602E-11 * P * T ^ 5 + 3.5191937988479124E-15 * P ^ 2 * T ^ 5 + 1.1984728264982136E-19 * P ^ 3 * T ^ 5 + 2.4032489606754496E-25 * P ^ 4 * T ^ 5 - 1.0100830260492231E-28 * P ^ 5 * T ^ 5 + 6.698669311701234E-11 * T ^ 6 - 5.0223180240002216E-14 * P * T ^ 6 - 4.9447384610909E-18 * P ^ 2 * T ^ 6 - 1.0049370172458507E-22 * P ^ 3 * T ^ 6 + 5.5876948326579055E-28 * P ^ 4 * T ^ 6 - 1.3444332548011257E-13 * T ^ 7 + 6.119828374019648E-17 * P * T ^ 7 + 3.9063063635792926E-21 * P ^ 2 * T ^ 7 + 3.2915246162745824E-26 * P ^ 3 * T ^ 7 + 1.7589159244478444E-16 * T ^ 8 - 4.2865275586272747E-20 * P * T ^ 8 - 1.3210585252137884E-24 * P ^ 2 * T ^ 8 - 1.3553150543625062E-19 * T ^ 9 + 1.3100215496575877E-23 * P * T ^ 9 + 4.673148649501875E-23 * T ^ 10
        Else
            Return Decimal.MaxValue
        End If
    End Function
#End Region

End Class
End Namespace
