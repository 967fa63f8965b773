' Holds the results of a flash condenser calculation: unit-typed energy, flow and temperature
' quantities, plus the flash stream object and its name. Reset gives a starting set with the
' quantities at -1, an empty name and no stream, and Equals compares two sets field by field,
' returning at the first difference.
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Units

Namespace Boiler_Room
    Public Structure structFlashCondenserActualResults

        Public EnergyInFlash As Units.HeatLoad
        Public FlashStreamName As String
        Public FlashStreamFlow As Units.MassFlow
        Public FlashStreamTemperatureIn As Units.Temperature
        Public FlashStreamTemperatureOut As Units.Temperature
        Public FlashHeatRecovery As Units.HeatLoad
        Public FlashRemainingEnergy As Units.HeatLoad
        Public FlashStream As HeatRecoveryStream
        Public FlashFlow As SteamProduction

        Public Shared Function Reset() As structFlashCondenserActualResults
            Reset.EnergyInFlash = New Units.HeatLoad(-1)
            Reset.FlashStreamName = ""
            Reset.FlashStreamFlow = New Units.MassFlow(-1)
            Reset.FlashStreamTemperatureIn = New Units.Temperature(-1)
            Reset.FlashStreamTemperatureOut = New Units.Temperature(-1)
            Reset.FlashHeatRecovery = New Units.HeatLoad(-1)
            Reset.FlashRemainingEnergy = New Units.HeatLoad(-1)
            ' FlashStream is a reference and is left as Nothing, which Equals handles through the
            ' shared Object.Equals.
            Reset.FlashStream = Nothing
            Reset.FlashFlow = New Units.SteamProduction(-1)
        End Function

        Public Function Equals(ByVal other As structFlashCondenserActualResults) As Boolean
            ' NOTE: There is something wrong with the value equality operator in the Units package.  It will say it is true when one value is NaN, but not the other...
            If Not EnergyInFlash.Equals(other.EnergyInFlash) Then Return False
            ' FlashStreamName.Equals is an instance call, so this side's name must not be Nothing;
            ' a set created with Reset has an empty string here.
            If Not FlashStreamName.Equals(other.FlashStreamName) Then Return False
            If Not FlashStreamFlow.Equals(other.FlashStreamFlow) Then Return False
            If Not FlashStreamTemperatureIn.Equals(other.FlashStreamTemperatureIn) Then Return False
            If Not FlashStreamTemperatureOut.Equals(other.FlashStreamTemperatureOut) Then Return False
            If Not FlashHeatRecovery.Equals(other.FlashHeatRecovery) Then Return False
            If Not FlashRemainingEnergy.Equals(other.FlashRemainingEnergy) Then Return False
            ' The shared Object.Equals returns True when both streams are Nothing, False when only
            ' one is, and otherwise defers to the stream's own Equals.
            If Not Object.Equals(FlashStream, other.FlashStream) Then Return False
            If Not FlashFlow.Equals(other.FlashFlow) Then Return False
            Return True
        End Function

    End Structure
End Namespace
