Partial Public Class SteamProperties

#Region "Variables réduites et fonctions frontières (IFC-67)"

    ' Coefficients k1 à k9 de la fonction K (ligne de saturation)
    Private Shared ReadOnly CoefficientsK() As Double = {0, -7.691234564, -26.08023696, -168.1706546, 64.23285504,
                                             -118.9646225, 4.16711732, 20.9750676, 1000000000.0, 6.0}

    Private Function ConvertirCelsiusEnKelvin(ByVal Temperature As Decimal) As Decimal
        Return Temperature + DIFFERENCEKELVIN
    End Function

    ''' <summary>
    ''' Température réduite θ = T / Tc (T en kelvin)
    ''' </summary>
    Private Function CalculerTeta(ByVal Temperature As Decimal) As Decimal
        Return Temperature / TemperatureCritique
    End Function

    ''' <summary>
    ''' Pression réduite β = p / pc (p en bar)
    ''' </summary>
    Private Function CalculerBeta(ByVal Pression As Decimal) As Decimal
        Return Pression * 100000D / Pc
    End Function

    ''' <summary>
    ''' Pression réduite de saturation βK(θ) (fonction K)
    ''' </summary>
    Private Function CalculerBetaK(ByVal Teta As Decimal) As Decimal
        Dim x As Double = 1 - Teta
        Dim Somme As Double = 0
        For i As Integer = 1 To 5
            Somme += CoefficientsK(i) * x ^ i
        Next
        Return CDec(Math.Exp(Somme / (Teta * (1 + CoefficientsK(6) * x + CoefficientsK(7) * x ^ 2)) - x / (CoefficientsK(8) * x ^ 2 + CoefficientsK(9))))
    End Function

    ''' <summary>
    ''' Frontière L entre les régions 2 et 3 : βL(θ) = L0 + L1 θ + L2 θ²
    ''' </summary>
    Private Function CalculerBetaL(ByVal Teta As Decimal) As Decimal
        Return L0 + L1 * Teta + L2 * Teta * Teta
    End Function

    ''' <summary>
    ''' Dérivée de la frontière L : βL'(θ) = L1 + 2 L2 θ
    ''' </summary>
    Private Function CalculerBetaPL(ByVal Teta As Decimal) As Decimal
        Return L1 + 2 * L2 * Teta
    End Function

    ''' <summary>
    ''' X = exp(b (1 - θ))
    ''' </summary>
    Private Function CalculerXX(ByVal Teta As Decimal) As Decimal
        Return CDec(Math.Exp(bc * (1 - Teta)))
    End Function

    ''' <summary>
    ''' Y = 1 - a1 θ² - a2 θ^-6
    ''' </summary>
    Private Function CalculerY(ByVal Teta As Decimal) As Decimal
        Return CDec(1 - B(1) * Teta ^ 2 - B(2) * Teta ^ -6)
    End Function

    ''' <summary>
    ''' Y' = dY/dθ = -2 a1 θ + 6 a2 θ^-7
    ''' </summary>
    Private Function CalculerYP(ByVal Teta As Decimal) As Decimal
        Return CDec(-2 * B(1) * Teta + 6 * B(2) * Teta ^ -7)
    End Function

    ''' <summary>
    ''' Z = Y + (a3 Y² - 2 a4 θ + 2 a5 β)^½
    ''' </summary>
    Private Function CalculerZ(ByVal Teta As Decimal, ByVal Beta As Decimal) As Decimal
        Dim Y As Decimal = CalculerY(Teta)
        Return CDec(Y + Math.Sqrt(B(3) * Y ^ 2 - 2 * B(4) * Teta + 2 * B(5) * Beta))
    End Function

#End Region

#Region "Saturation"

    ''' <summary>
    ''' Pression de saturation
    ''' </summary>
    ''' <param name="Temperature">Temperature en celsius (°C)</param>
    ''' <returns>Pression (bar) en cas de succes, Decimal.MaxValue en cas d'erreur</returns>
    Public Function SaturationPressure(ByVal Temperature As Decimal) As Decimal
        If Not Utils.IsValidNumber(Temperature) Then Return Decimal.MaxValue
        Return CalculerBetaK(CalculerTeta(ConvertirCelsiusEnKelvin(Temperature))) * Pc / 100000D
    End Function

    ''' <summary>
    ''' Température de saturation, inverse de SaturationPressure entre 0 °C et le point critique
    ''' (374,15 °C)
    ''' </summary>
    ''' <param name="Pression">Pression (bar)</param>
    ''' <returns>Temperature (°C) en cas de succes, Decimal.MaxValue si la pression est nulle, négative ou
    ''' au-dessus de la pression critique</returns>
    Public Function SaturationTemperature(ByVal Pression As Decimal) As Decimal
        If Not Utils.IsValidNumber(Pression) OrElse Pression <= 0 OrElse Pression > Pc / 100000D Then
            Return Decimal.MaxValue
        End If
        Dim Bas As Decimal = 0
        Dim Haut As Decimal = TemperatureCritique - DIFFERENCEKELVIN
        For i As Integer = 1 To 60
            Dim Milieu As Decimal = (Bas + Haut) / 2
            If SaturationPressure(Milieu) < Pression Then
                Bas = Milieu
            Else
                Haut = Milieu
            End If
        Next
        Return (Bas + Haut) / 2
    End Function

#End Region

#Region "Saturation jusqu'au point critique"

    ' Jusqu'à 350 °C (623,15 K) la saturation relève des régions 1 et 2 ; au-delà, des régions 3
    ' (vapeur) et 4 (liquide), comme dans Region.
    Private Const TemperatureLimiteRegions12 As Decimal = 350

    ''' <summary>
    ''' Volume massique de la vapeur saturée (m³/kg), température en °C
    ''' </summary>
    Public Function VolumeGasSaturatedSurCritic(ByVal Temperature As Decimal) As Decimal
        If Temperature <= TemperatureLimiteRegions12 Then Return VolumeGasSaturated(Temperature)
        Return Vgsat5(Temperature)
    End Function

    ''' <summary>
    ''' Volume massique du liquide saturé (m³/kg), température en °C
    ''' </summary>
    Public Function VolumeLiquidSaturatedSurCritic(ByVal Temperature As Decimal) As Decimal
        If Temperature <= TemperatureLimiteRegions12 Then Return Volume1(Temperature, SaturationPressure(Temperature))
        Return Vfsat5(Temperature)
    End Function

    ''' <summary>
    ''' Enthalpie de la vapeur saturée (kJ/kg), température en °C, volume de VolumeGasSaturatedSurCritic
    ''' </summary>
    Public Function EnthalpyGasSaturatedSurCritic(ByVal Temperature As Decimal, ByVal Volume As Decimal) As Decimal
        If Temperature <= TemperatureLimiteRegions12 Then Return EnthalpyGasSaturated(Temperature)
        Return Enthalpy3(Temperature, Volume)
    End Function

    ''' <summary>
    ''' Enthalpie du liquide saturé (kJ/kg), température en °C, volume de VolumeLiquidSaturatedSurCritic
    ''' </summary>
    Public Function EnthalpyLiquidSaturatedSurCritique(ByVal Temperature As Decimal, ByVal Volume As Decimal) As Decimal
        If Temperature <= TemperatureLimiteRegions12 Then Return EnthalpyLiquidSaturated(Temperature)
        Return Enthalpy4(Temperature, Volume)
    End Function

    ''' <summary>
    ''' Entropie de la vapeur saturée (kJ/kg °C), température en °C, volume de VolumeGasSaturatedSurCritic
    ''' </summary>
    Public Function EntropyGasSaturatedSurCritic(ByVal Temperature As Decimal, ByVal Volume As Decimal) As Decimal
        If Temperature <= TemperatureLimiteRegions12 Then Return EntropyGasSaturated(Temperature)
        Return Entropy3(Temperature, Volume)
    End Function

#End Region

End Class
