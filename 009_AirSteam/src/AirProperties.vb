''' <summary>
''' Propriétés de l'air humide (psychrométrie) à la pression atmosphérique normale.
''' Températures en °C ; humidité absolue en kg d'eau / kg d'air sec ; humidité relative en fraction
''' (1 = saturé) ; enthalpies en kJ/kg d'air sec, référence 0 °C ; Cp en kJ/(kg d'air sec·°C).
''' La pression de vapeur saturante vient de SteamProperties.SaturationPressure.
''' </summary>
Public Class AirProperties

#Region "Constants"
    ' Cp de l'air sec et de la vapeur d'eau, kJ/(kg·°C)
    Private Const CpAirSec As Decimal = 1.006D
    Private Const CpVapeur As Decimal = 1.86D
    ' Chaleur de vaporisation de l'eau à 0 °C, kJ/kg
    Private Const ChaleurVaporisation0 As Decimal = 2501D
    ' Rapport des masses molaires eau / air sec
    Private Const RapportMasseMolaire As Decimal = 0.621945D
    ' Constantes des gaz de l'air sec et de la vapeur, kJ/(kg·K)
    Private Const RAirSec As Decimal = 0.287055D
    Private Const RVapeur As Decimal = 0.46152D
#End Region

    Private Shared SteamProp As New SteamProperties

    ''' <summary>
    ''' Humidité absolue (kg/kg air sec) de l'air à Temperature (°C) et à l'humidité relative donnée (fraction)
    ''' </summary>
    Public Function ConvertToAbsoluteHumidity(ByVal Temperature As Decimal, ByVal RelativeHumidity As Decimal) As Decimal
        Dim PressionVapeur As Decimal = RelativeHumidity * SteamProp.SaturationPressure(Temperature)
        Return RapportMasseMolaire * PressionVapeur / (ThermodynamicProperties.AtmPressure_bar - PressionVapeur)
    End Function

    ''' <summary>
    ''' Humidité relative (fraction) de l'air à Temperature (°C) et à l'humidité absolue donnée (kg/kg air sec)
    ''' </summary>
    Public Function ConvertToRelativeHumidity(ByVal Temperature As Decimal, ByVal AbsoluteHumidity As Decimal) As Decimal
        Return PressionPartielleVapeur(AbsoluteHumidity) / SteamProp.SaturationPressure(Temperature)
    End Function

    ''' <summary>
    ''' Enthalpie (kJ/kg air sec) de l'air à Temperature (°C) et à l'humidité absolue donnée (kg/kg air sec)
    ''' </summary>
    Public Function EnthalpyAbsoluteHumidity(ByVal Temperature As Decimal, Optional ByVal AbsoluteHumidity As Decimal = 0) As Decimal
        Return CpAirSec * Temperature + AbsoluteHumidity * (ChaleurVaporisation0 + CpVapeur * Temperature)
    End Function

    ''' <summary>
    ''' Enthalpie (kJ/kg air sec) de l'air à Temperature (°C) et à l'humidité relative donnée (fraction)
    ''' </summary>
    Public Function EnthalpyRelativeHumidity(ByVal Temperature As Decimal, ByVal RelativeHumidity As Decimal) As Decimal
        Return EnthalpyAbsoluteHumidity(Temperature, ConvertToAbsoluteHumidity(Temperature, RelativeHumidity))
    End Function

    ''' <summary>
    ''' Cp (kJ/(kg air sec·°C)) de l'air humide à l'humidité absolue donnée (kg/kg air sec)
    ''' </summary>
    Public Function CpAbsoluteHumidity(ByVal Temperature As Decimal, ByVal AbsoluteHumidity As Decimal) As Decimal
        Return CpAirSec + CpVapeur * AbsoluteHumidity
    End Function

    ''' <summary>
    ''' Cp moyen (kJ/(kg air sec·°C)) de l'air humide entre deux températures (°C)
    ''' </summary>
    Public Function CpHumideAvg(ByVal Temperature1 As Decimal, ByVal Temperature2 As Decimal, ByVal AbsoluteHumidity As Decimal) As Decimal
        Return CpAbsoluteHumidity((Temperature1 + Temperature2) / 2, AbsoluteHumidity)
    End Function

    ''' <summary>
    ''' Point de rosée (°C) de l'air à l'humidité absolue donnée (kg/kg air sec) ; Decimal.MaxValue pour un air sec
    ''' </summary>
    Public Function DewPoint(ByVal AbsoluteHumidity As Decimal) As Decimal
        Return SteamProp.SaturationTemperature(PressionPartielleVapeur(AbsoluteHumidity))
    End Function

    ''' <summary>
    ''' Température (°C) de l'air d'enthalpie donnée (kJ/kg air sec) à l'humidité absolue donnée (kg/kg air sec)
    ''' </summary>
    Public Function TemperatureEnthalpyAbsHum(ByVal Enthalpy As Decimal, ByVal AbsoluteHumidity As Decimal) As Decimal
        Return (Enthalpy - AbsoluteHumidity * ChaleurVaporisation0) / (CpAirSec + CpVapeur * AbsoluteHumidity)
    End Function

    ''' <summary>
    ''' Température (°C) de l'air saturé d'enthalpie donnée (kJ/kg air sec), entre 0 °C et l'ébullition
    ''' </summary>
    Public Function TemperatureEnthalpySat(ByVal Enthalpy As Decimal) As Decimal
        Dim Bas As Decimal = 0
        Dim Haut As Decimal = SteamProp.SaturationTemperature(ThermodynamicProperties.AtmPressure_bar)
        For i As Integer = 1 To 60
            Dim Milieu As Decimal = (Bas + Haut) / 2
            If EnthalpyRelativeHumidity(Milieu, 1) < Enthalpy Then
                Bas = Milieu
            Else
                Haut = Milieu
            End If
        Next
        Return (Bas + Haut) / 2
    End Function

    ''' <summary>
    ''' Masse volumique (kg/m³) de l'air humide
    ''' </summary>
    ''' <param name="Temperature">°C</param>
    ''' <param name="Pression">kPa</param>
    ''' <param name="RelativeHumidity">fraction</param>
    Public Function Density(ByVal Temperature As Decimal, ByVal Pression As Decimal, ByVal RelativeHumidity As Decimal) As Decimal
        Dim Kelvin As Decimal = Temperature + 273.15D
        ' Pression de vapeur en kPa (SaturationPressure est en bar)
        Dim PressionVapeur As Decimal = RelativeHumidity * SteamProp.SaturationPressure(Temperature) * 100
        Return (Pression - PressionVapeur) / (RAirSec * Kelvin) + PressionVapeur / (RVapeur * Kelvin)
    End Function

    ''' <summary>
    ''' Pression partielle de la vapeur (bar) à l'humidité absolue donnée, à la pression atmosphérique
    ''' </summary>
    Private Function PressionPartielleVapeur(ByVal AbsoluteHumidity As Decimal) As Decimal
        Return AbsoluteHumidity * ThermodynamicProperties.AtmPressure_bar / (RapportMasseMolaire + AbsoluteHumidity)
    End Function

End Class
