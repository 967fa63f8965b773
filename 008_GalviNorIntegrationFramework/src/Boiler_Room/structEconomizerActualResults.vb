' Holds one set of economizer results. It covers a stream's name, flow and in/out temperatures;
' the flue gas flow, dew point and inlet temperature; the total energy and the heat recovered
' above and below the dew point; the final flue gas temperature and remaining heat; and the total
' recovered and the outlet temperature. Reset returns a value with an empty StreamName and every
' other field set to Decimal.MaxValue. Equals compares all fifteen fields one at a time. Values
' passed through Equals should come from Reset or have StreamName set.
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Units
Imports GalviNor.Physics
Imports GalviNor.Physics.Gases.GasUtil
Imports GalviNor.Physics.Water
Imports GalviNor.Integration.Framework.Boiler_Room
Imports System.Math
Imports GalviNor.Physics.Water.PropertiesUtil
Imports GalviNor.Physics.Water.Util
Imports GalviNor.Integration.LanguageResources

Namespace Boiler_Room

    ''' <summary>
    ''' A value type, so assigning or passing it copies all fifteen fields.
    ''' </summary>
    Public Structure structEconomizerActualResults

        Dim StreamName As String
        Dim StreamFlow As MassFlow
        Dim StreamTemperatureIn As Temperature
        Dim StreamTemperatureOut As Temperature

        Dim TotalFlueGasFlow As MassFlow
        Dim DewPoint As Temperature
        Dim EnergyAboveDewpoint As HeatLoad
        Dim InletFlueGasTemperature As Temperature

        Dim TotalEnergy As HeatLoad
        Dim HeatRecoveredAboveDewpoint As HeatLoad
        Dim HeatRecoveredBelowDewPoint As HeatLoad

        ''' <summary>
        ''' A plain Decimal rather than a Temperature, so Reset assigns Decimal.MaxValue to it
        ''' directly and Equals compares it with Decimal.Equals.
        ''' </summary>
        Dim FinalFlueGasTemperature As Decimal
        Dim RemainingHeat As HeatLoad

        Dim TotalEnergyRecovered As HeatLoad
        Dim OutletTemperature As Temperature

        ''' <summary>
        ''' Reset is never created with New. The function's return variable starts as the
        ''' structure's default, with StreamName Nothing, and each field is then overwritten.
        ''' Setting StreamName to an empty string lets Equals call StreamName.Equals without hitting
        ''' a null reference.
        ''' </summary>
        Public Shared Function Reset() As structEconomizerActualResults

            Reset.StreamName = ""
            Reset.StreamFlow = New MassFlow(Decimal.MaxValue)
            Reset.StreamTemperatureIn = New Temperature(Decimal.MaxValue)
            Reset.StreamTemperatureOut = New Temperature(Decimal.MaxValue)

            Reset.TotalFlueGasFlow = New MassFlow(Decimal.MaxValue)
            Reset.DewPoint = New Temperature(Decimal.MaxValue)
            Reset.EnergyAboveDewpoint = New HeatLoad(Decimal.MaxValue)
            Reset.InletFlueGasTemperature = New Temperature(Decimal.MaxValue)

            Reset.TotalEnergy = New HeatLoad(Decimal.MaxValue)
            Reset.HeatRecoveredAboveDewpoint = New HeatLoad(Decimal.MaxValue)
            Reset.HeatRecoveredBelowDewPoint = New HeatLoad(Decimal.MaxValue)

            Reset.FinalFlueGasTemperature = Decimal.MaxValue
            Reset.RemainingHeat = New HeatLoad(Decimal.MaxValue)

            Reset.TotalEnergyRecovered = New HeatLoad(Decimal.MaxValue)
            Reset.OutletTemperature = New Temperature(Decimal.MaxValue)

        End Function

        ''' <summary>
        ''' Checks fields in declaration order and stops at the first mismatch. StreamName uses
        ''' String.Equals, which is an ordinal, case-sensitive comparison, so "Feed" and "feed"
        ''' differ. If this value's StreamName is Nothing the call throws, while a Nothing in
        ''' other.StreamName just gives False. As an Overloads member it leaves Object.Equals
        ''' unchanged.
        ''' </summary>
        Public Overloads Function Equals(ByVal other As structEconomizerActualResults) As Boolean

            If Not StreamName.Equals(other.StreamName) Then
                Return False

            ElseIf Not StreamFlow.Equals(other.StreamFlow) Then
                Return False

            ElseIf Not StreamTemperatureIn.Equals(other.StreamTemperatureIn) Then
                Return False

            ElseIf Not StreamTemperatureOut.Equals(other.StreamTemperatureOut) Then
                Return False


            ElseIf Not TotalFlueGasFlow.Equals(other.TotalFlueGasFlow) Then
                Return False

            ElseIf Not DewPoint.Equals(other.DewPoint) Then
                Return False

            ElseIf Not EnergyAboveDewpoint.Equals(other.EnergyAboveDewpoint) Then
                Return False

            ElseIf Not InletFlueGasTemperature.Equals(other.InletFlueGasTemperature) Then
                Return False


            ElseIf Not TotalEnergy.Equals(other.TotalEnergy) Then
                Return False

            ElseIf Not HeatRecoveredAboveDewpoint.Equals(other.HeatRecoveredAboveDewpoint) Then
                Return False

            ElseIf Not HeatRecoveredBelowDewPoint.Equals(other.HeatRecoveredBelowDewPoint) Then
                Return False


            ElseIf Not FinalFlueGasTemperature.Equals(other.FinalFlueGasTemperature) Then
                Return False

            ElseIf Not RemainingHeat.Equals(other.RemainingHeat) Then
                Return False


            ElseIf Not TotalEnergyRecovered.Equals(other.TotalEnergyRecovered) Then
                Return False

            ElseIf Not OutletTemperature.Equals(other.OutletTemperature) Then
                Return False

            End If

            Return True

        End Function

    End Structure
End Namespace
