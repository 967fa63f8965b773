' Supplies the R-744 fitted model through one shared instance: Calculate creates it on the first
' call and returns that same object afterward. The private constructor fills the temperature and
' pressure bound sets behind the supercritical range properties. The class overrides
' ARefrigerantBestFit members with fixed gas and liquid limits and with bound objects. It also
' provides two parallel 55-entry tables from GetDeltaP_Gas and GetDeltaT_Gas, and a polynomial
' saturation curve in PSatGas. Pressure bounds are written as psi figures and passed through
' Util.PsiTokPa, and so is the polynomial result.
Imports System.Math
Imports GalviNor.Extensions.Vectors
Imports GalviNor.Units.Conversions

Namespace BestFit
''' <summary>
''' Best fit class for R-744. All isobaric thermodynamic properties are calculated 
''' based on a best fit regression equation derived from the 2013 REFPROP 
''' (REFerence fluid PROPerties) software developed by NIST 
''' (National Institute of Standards and Technology). Thermodynamic properties can
''' be calculated in imperial or SI units. By default, SI units are passed as input
''' values. All thermodynamic state points are calculated from at least any two known
''' points provided by the user. For all the points that are calculated based on the
''' best-fit, the validity range of this best fit is strictly the same as the validity
''' range used by the 2013 REFPROP best-fit.
''' </summary>
Partial Public Class R744
    Inherits ARefrigerantBestFit

#Region "Declarations"

    ''' <summary>
    ''' Represents an instance of R744.
    ''' </summary>
    Private Shared mobjInstance As R744

#End Region ' Declarations

    ''' <summary>
    ''' Private so that instances come only from Calculate. Every bound set here lives on the shared
    ''' instance, and the properties have public setters, so a caller that replaces one changes it
    ''' for every later user.
    ''' </summary>
    Private Sub New()
        'Super Critical temp range 1
        Me.SuperCriticalTemperatureRange1 = New ZBrentBounds(240D, 300D)
        'Super Critical temp range 2
        Me.SuperCriticalTemperatureRange2 = New ZBrentBounds(300D, 315D)
        'Super Critical temp range 3
        Me.SuperCriticalTemperatureRange3 = New ZBrentBounds(315D, 440D)

        ' These four bands split 300–325 end to end (300–304, 304–306, 306–312, 312–325), so
        ' together they cover exactly the interval of Range2d. Range_3 continues from 325 to 440,
        ' while Range1 to Range3 tile 240–440 with their own break at 315.
        Me.SuperCriticalTemperatureRange2a = New ZBrentBounds(300D, 304D)
        Me.SuperCriticalTemperatureRange2b1_2 = New ZBrentBounds(304D, 306D)
        Me.SuperCriticalTemperatureRange2b3_4 = New ZBrentBounds(306D, 312D)
        Me.SuperCriticalTemperatureRange2c = New ZBrentBounds(312D, 325D)
        Me.SuperCriticalTemperatureRange2d = New ZBrentBounds(300D, 325D)
        Me.SuperCriticalTemperatureRange_3 = New ZBrentBounds(325D, 440D)

        'Super Critical Range
        Me.SuperCriticalRange = New ZBrentBounds(Util.PsiTokPa(1071D), Util.PsiTokPa(1893D))
        ' Range1_3 repeats the full 1071–1893 span. Range2a_c covers 1071–1305 and is split at
        ' 1121 into 2b1_3 and 2b2_4, while 2d takes the remaining 1305–1893, so 2a_c and 2d meet
        ' at 1305 with no gap.
        Me.SuperCriticalRange1_3 = New ZBrentBounds(Util.PsiTokPa(1071D), Util.PsiTokPa(1893D))
        Me.SuperCriticalRange2a_c = New ZBrentBounds(Util.PsiTokPa(1071D), Util.PsiTokPa(1305D))
        Me.SuperCriticalRange2b1_3 = New ZBrentBounds(Util.PsiTokPa(1071D), Util.PsiTokPa(1121D))
        Me.SuperCriticalRange2b2_4 = New ZBrentBounds(Util.PsiTokPa(1121D), Util.PsiTokPa(1305D))
        Me.SuperCriticalRange2d = New ZBrentBounds(Util.PsiTokPa(1305D), Util.PsiTokPa(1893D))
    End Sub
#Region "Properties"
    Public Property SuperCriticalTemperatureRange1 As ZBrentBounds
    Public Property SuperCriticalTemperatureRange2 As ZBrentBounds
    Public Property SuperCriticalTemperatureRange3 As ZBrentBounds
    Public Property SuperCriticalTemperatureRange2a As ZBrentBounds
    Public Property SuperCriticalTemperatureRange2b1_2 As ZBrentBounds
    Public Property SuperCriticalTemperatureRange2b3_4 As ZBrentBounds
    Public Property SuperCriticalTemperatureRange2c As ZBrentBounds
    Public Property SuperCriticalTemperatureRange2d As ZBrentBounds
    Public Property SuperCriticalTemperatureRange_3 As ZBrentBounds

    Public Overrides ReadOnly Property MolarMass() As Decimal
        Get
            Return 44.0098D
        End Get
    End Property

    'Gas properties
    Public Overrides ReadOnly Property GasTMax() As Decimal
        Get
            Return 303.698D
        End Get
    End Property
    Public Overrides ReadOnly Property GasTMin() As Decimal
        Get
            Return 216.59D
        End Get
    End Property

    ''' <summary>
    ''' Each gas validity getter builds a fresh bounds object on every read. The three bands run
    ''' 75–860, 860–1000 and 1000–1070 end to end, stopping at 1070, just below the 1071 start of
    ''' the supercritical pressure bounds.
    ''' </summary>
    Public Overrides ReadOnly Property GasValidityRange1() As ZBrentBounds
        Get
            Return New ZBrentBounds(Util.PsiTokPa(75D), Util.PsiTokPa(860D))
        End Get
    End Property
    Public Overrides ReadOnly Property GasValidityRange2() As ZBrentBounds
        Get
            Return New ZBrentBounds(Util.PsiTokPa(860D), Util.PsiTokPa(1000D))
        End Get
    End Property
    Public Overrides ReadOnly Property GasValidityRange3() As ZBrentBounds
        Get
            Return New ZBrentBounds(Util.PsiTokPa(1000D), Util.PsiTokPa(1070D))
        End Get
    End Property
    'Liquid properties
    Public Overrides ReadOnly Property LiquidTMax() As Decimal
        Get
            Return 375D
        End Get
    End Property
    Public Overrides ReadOnly Property LiquidTMin() As Decimal
        Get
            Return 185.0D
        End Get
    End Property

    ''' <summary>
    ''' Also built anew on each read, so changing a returned object has no effect on later reads.
    ''' </summary>
    Public Overrides ReadOnly Property LiquidValidityRange() As ZBrentBounds
        Get
            Return New ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(450D))
        End Get
    End Property

    Public Property SuperCriticalRange As ZBrentBounds
    Public Property SuperCriticalRange1_3 As ZBrentBounds
    Public Property SuperCriticalRange2a_c As ZBrentBounds
    Public Property SuperCriticalRange2b1_3 As ZBrentBounds
    Public Property SuperCriticalRange2b2_4 As ZBrentBounds
    Public Property SuperCriticalRange2d As ZBrentBounds

#End Region 'Properties


#Region "Methods"

    ''' <summary>
    ''' Creates a new instance of R744.
    ''' </summary>
    ''' <returns>An instance of R744.</returns>
    ''' <remarks>This method guarantees a single instance of R744 object exists
    ''' (a.k.a singleton).</remarks>
    Public Shared Function Calculate() As R744

        'Check if the instance of the object already exists. If not, we create one.
        If (mobjInstance Is Nothing) Then

            ' Created only when no instance exists yet, so the first call builds it and every
            ' later call gets the same object, including any bounds that callers have replaced.
            mobjInstance = New R744

        End If

        Return mobjInstance

    End Function

    ''' <summary>
    ''' Returns a new array on every call, so callers may modify it freely; its entries line up
    ''' index by index with GetDeltaT_Gas.
    ''' </summary>
    Public Overrides Function GetDeltaP_Gas() As Decimal()

        Dim results As Decimal()
        ' ReDim with upper bound 54 gives 55 elements, indexes 0 through 54, the same count as
        ' GetDeltaT_Gas.
        ReDim results(54)

        ' Values rise strictly. The step is 5 up to 160, then 10, 15, 20, 30 and finally 40 up to
        ' 1060.
        results(0) = 75
        results(1) = 80
        results(2) = 85
        results(3) = 90
        results(4) = 95
        results(5) = 100
        results(6) = 105
        results(7) = 110
        results(8) = 115
        results(9) = 120
        results(10) = 125
        results(11) = 130
        results(12) = 135
        results(13) = 140
        results(14) = 145
        results(15) = 150
        results(16) = 155
        results(17) = 160
        results(18) = 170
        results(19) = 180
        results(20) = 190
        results(21) = 200
        results(22) = 210
        results(23) = 220
        results(24) = 235
        results(25) = 250
        results(26) = 265
        results(27) = 280
        results(28) = 295
        results(29) = 310
        results(30) = 330
        results(31) = 350
        results(32) = 370
        results(33) = 390
        results(34) = 410
        results(35) = 430
        results(36) = 450
        results(37) = 470
        results(38) = 490
        results(39) = 510
        results(40) = 540
        results(41) = 580
        results(42) = 620
        results(43) = 660
        results(44) = 700
        results(45) = 740
        results(46) = 780
        results(47) = 820
        results(48) = 860
        results(49) = 900
        results(50) = 940
        results(51) = 980
        results(52) = 1020
        results(53) = 1060
        ' The final entry jumps from 1060 to 1893, the same figure as the upper end of
        ' SuperCriticalRange.
        results(54) = 1893

        Return results

    End Function

    ''' <summary>
    ''' Parallel to GetDeltaP_Gas: entry i here goes with entry i there. For example, index 18 pairs
    ''' 170 with 285, and index 54 pairs 1893 with 315.
    ''' </summary>
    Public Overrides Function GetDeltaT_Gas() As Decimal()

        Dim results As Decimal()
        ReDim results(54)

        ' The first entry, 165.0515, sits just above the next two. From index 1 on the values
        ' never decrease, and they hold at 315 from index 27 to the end.
        results(0) = 165.0515D
        results(1) = 165
        results(2) = 165
        results(3) = 180
        results(4) = 200
        results(5) = 230
        results(6) = 235
        results(7) = 235
        results(8) = 235
        results(9) = 235
        results(10) = 235
        results(11) = 235
        results(12) = 235
        results(13) = 235
        results(14) = 275
        results(15) = 275
        results(16) = 275
        results(17) = 275
        results(18) = 285
        results(19) = 285
        results(20) = 285
        results(21) = 285
        results(22) = 285
        results(23) = 285
        results(24) = 285
        results(25) = 294
        results(26) = 308
        results(27) = 315
        results(28) = 315
        results(29) = 315
        results(30) = 315
        results(31) = 315
        results(32) = 315
        results(33) = 315
        results(34) = 315
        results(35) = 315
        results(36) = 315
        results(37) = 315
        results(38) = 315
        results(39) = 315
        results(40) = 315
        results(41) = 315
        results(42) = 315
        results(43) = 315
        results(44) = 315
        results(45) = 315
        results(46) = 315
        results(47) = 315
        results(48) = 315
        results(49) = 315
        results(50) = 315
        results(51) = 315
        results(52) = 315
        results(53) = 315
        results(54) = 315

        Return results

    End Function

    'Saturation gas line
    Public Overrides Function PSatGas(ByVal T As Decimal) As Decimal


        ' Input rejected by Util.IsValidNumber returns Decimal.MaxValue instead of raising, so
        ' callers can recognise the failure by that value.
        If Util.IsValidNumber(T) Then
            Dim ps1 As Decimal
            ' Degree-15 polynomial in T, evaluated in Double because VB's ^ operator and the
            ' Double literals promote the whole expression. CDec then converts the sum and throws
            ' OverflowException if it falls outside Decimal's range.
            ps1 = CDec(-127090647.20702757 + 4064906.829169291 * T - 52961.07835669852 * (T ^ 2) + 337.91780588287077 * (T ^ 3) - _
                    0.8294337207254969 * (T ^ 4) - 0.0018548735227862487 * (T ^ 5) + 1.2746968253500897E-05 _
                    * (T ^ 6) + 1.1197908769194584E-08 * (T ^ 7) - 1.6136664805693565E-10 _
                    * (T ^ 8) - 7.969346015230403E-14 * (T ^ 9) + 2.0671833910512834E-15 * _
                    (T ^ 10) - 5.970817380068275E-19 * (T ^ 11) - 2.6870564384920403E-20 * _
                    (T ^ 12) + 8.914895207702748E-23 * (T ^ 13) - 1.2128849563119098E-25 * _
                    (T ^ 14) + 6.340070201586145E-29 * (T ^ 15))
            ' The polynomial's figure goes through the same Util.PsiTokPa conversion as the
            ' pressure bounds in this class, so the curve and the bounds can be compared directly.
            Return Util.PsiTokPa(ps1)
        Else
            Return Decimal.MaxValue
        End If

    End Function

#End Region 'Methods


End Class
End Namespace
