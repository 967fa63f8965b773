' Supplies pentane-specific data and a saturation-pressure fit to the shared best-fit logic in
' ARefrigerantBestFit. It provides the molar mass, the gas and liquid temperature limits, and
' pressure validity bands given in psi and converted to kPa. It also provides paired pressure and
' temperature tables. Callers get one shared instance through Calculate, which creates it on the
' first call. PSatGas evaluates a polynomial in T.
Imports GalviNor.Physics.Refrigerants.BestFit.ZBrentRefrigerantBestFit

Namespace BestFit
Partial Public Class Pentane
    Inherits ARefrigerantBestFit

    ''' <summary>
    ''' Holds the single instance handed out by Calculate and stays Nothing until the first call.
    ''' </summary>
    Private Shared mobjInstance As Pentane

#Region "State variables"
    Public Overrides ReadOnly Property MolarMass As Decimal
        Get
            Return 72.14878D
        End Get
    End Property
    Public Overrides ReadOnly Property GasTMax As Decimal
        Get
            Return 410.108D
        End Get
    End Property
    Public Overrides ReadOnly Property GasTMin As Decimal
        Get
            Return 233.62D
        End Get
    End Property
    ''' <summary>
    ''' The three gas bands are contiguous in psi (2.5–60, 60–330 and 330–430), and each endpoint is
    ''' converted to kPa by Util.PsiTokPa. The liquid band covers the same outer limits in one
    ''' piece.
    ''' </summary>
    Public Overrides ReadOnly Property GasValidityRange1 As ZBrentBounds
        Get
            Return New ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(60))
        End Get
    End Property
    Public Overrides ReadOnly Property GasValidityRange2 As ZBrentBounds
        Get
            Return New ZBrentBounds(Util.PsiTokPa(60), Util.PsiTokPa(330))
        End Get
    End Property
    Public Overrides ReadOnly Property GasValidityRange3 As ZBrentBounds
        Get
            Return New ZBrentBounds(Util.PsiTokPa(330), Util.PsiTokPa(430))
        End Get
    End Property
    Public Overrides ReadOnly Property LiquidTMax As Decimal
        Get
            Return 461.324D
        End Get
    End Property
    Public Overrides ReadOnly Property LiquidTMin As Decimal
        Get
            Return 265.712D
        End Get
    End Property
    Public Overrides ReadOnly Property LiquidValidityRange As ZBrentBounds
        Get
            Return New ZBrentBounds(Util.PsiTokPa(2.5D), Util.PsiTokPa(430))
        End Get
    End Property
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Private Constructor to respect singleton pattern, Use Calculate method to obtain instance
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub New()
    End Sub
    ''' <summary>
    ''' Obtain instance of the class, always return the same instance if already instantiated
    ''' </summary>
    ''' <returns>the constant best fit class</returns>
    ''' <remarks></remarks>
    Public Shared Function Calculate() As Pentane
        ' The first call builds the instance, and every later call returns that same object.
        If mobjInstance Is Nothing Then
            mobjInstance = New Pentane()
        End If
        Return mobjInstance
    End Function
#End Region

#Region "constants"
    Public Overrides Function GetDeltaP_Gas() As Decimal()
        ' Pressures in psi rise from 2.5 to 430, the same outer limits as the validity bands. This
        ' array and GetDeltaT_Gas both have 61 entries and pair by index, so the 23rd entry, 60
        ' psi, pairs with 140.
        Return New Decimal() {2.5D, 3D, 3.5D, 4D, 4.5D, 5D, 6D, 6.5D, 7.5D, 8.75D, 10D, 12.5D, 15D, 17.5D, 20D, 25D, 30D, 35D, 40D, 45D, 50D, 55D, 60D, 65D, 70D, 75D, 80D, 85D, 90D, 95D, 100D, 105D, 110D, 115D, 120D, 125D, 130D, 135D, 140D, 145D, 150D, 155D, 160D, 170D, 180D, 190D, 200D, 210D, 220D, 235D, 250D, 265D, 280D, 295D, 310D, 330D, 350D, 370D, 390D, 410D, 430D}
    End Function
    Public Overrides Function GetDeltaT_Gas() As Decimal()
        ' The values never decrease, and there is one per pressure entry. Keep both arrays the
        ' same length when editing either one.
        Return New Decimal() {130D, 130D, 130D, 130D, 130D, 130D, 130D, 130D, 130D, 130D, 130D, 130D, 130D, 130D, 130D, 130D, 130D, 130D, 130D, 140D, 140D, 140D, 140D, 165D, 165D, 165D, 165D, 165D, 180D, 200D, 235D, 235D, 235D, 235D, 235D, 235D, 235D, 235D, 275D, 275D, 275D, 275D, 285D, 285D, 285D, 285D, 285D, 285D, 285D, 294D, 308D, 315D, 315D, 315D, 315D, 315D, 315D, 315D, 315D, 315D, 336D}
    End Function
#End Region

#Region "Calculate methods"
    Public Overrides Function PSatGas(ByVal T As Decimal) As Decimal
        ' An invalid T returns Decimal.MaxValue at once instead of evaluating the fit.
        If Not Util.IsValidNumber(T) Then
            Return Decimal.MaxValue
        Else
            ' A tenth-degree polynomial in T, computed term by term in Double with Math.Pow and
            ' converted back to Decimal by CDec only at the end.
            Return CDec(4503122.832665416R - 131092.98086202997R * CDbl(T) + 1710.965255282981R * Math.Pow(CDbl(T), 2) - 13.18407273237723R * Math.Pow(CDbl(T), 3) + 0.06642390850390154R * Math.Pow(CDbl(T), 4) - 0.00022863668790667948R * Math.Pow(CDbl(T), 5) + 5.445232391829428E-07R * Math.Pow(CDbl(T), 6) - 8.860467581358629E-10R * Math.Pow(CDbl(T), 7) + 9.428025635834649E-13R * Math.Pow(CDbl(T), 8) - 5.924261624959893E-16R * Math.Pow(CDbl(T), 9) + 1.669563804623178E-19R * Math.Pow(CDbl(T), 10))
        End If
    End Function
#End Region

End Class
End Namespace
