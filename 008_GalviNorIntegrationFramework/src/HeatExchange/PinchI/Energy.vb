' Helpers for heat exchanger sizing: summing point offsets, computing log-mean and arithmetic-mean
' temperature differences, and rounding an exchanger result's cold target temperature while
' keeping the rest of the result consistent. CalculLMTD returns -1 for an invalid input or any
' exception, which is logged through Util.ExceptionAppend, and returns 0 for stream orderings it
' does not handle. RoundMaxTemperature scales the energy and the hot outlet temperature by the
' same ratio as the cold-side change.
Imports GalviNor.Combustion
Imports GalviNor.Util

Namespace HeatExchange.PinchI
Public Module Energy
    Public Function AddLocations(ByVal ParamArray Locations() As Point) As Point
        Dim X As Integer = 0
        Dim Y As Integer = 0

        For Each P As Point In Locations
            X += P.X
            Y += P.Y
        Next

        Return New Point(X, Y)
    End Function

    Public Function CalculLMTD(ByVal HotTin As Decimal, ByVal HotTout As Decimal, ByVal ColdTin As Decimal, ByVal ColdTout As Decimal) As Decimal
        Try
            If Not IsValidNumber(HotTin) Then Return -1
            If Not IsValidNumber(HotTout) Then Return -1
            If Not IsValidNumber(ColdTin) Then Return -1
            If Not IsValidNumber(ColdTout) Then Return -1

            ' Only the case where the hot stream cools and the cold stream heats is computed;
            ' every other ordering falls through to 0.
            If HotTin > HotTout And ColdTin < ColdTout Then
                If (HotTout - ColdTin = 0) Then Return 0
                If IsValidDenominator(Math.Abs((HotTin - ColdTout) / (HotTout - ColdTin))) Then

                    ' Equal end differences give a ratio of 1 and a log of 0, so HotTin is nudged.
                    ' For hot 100→60 and cold 20→60, both differences are 40 and the result comes
                    ' out near 40.
                    If Math.Round((HotTin - ColdTout) / (HotTout - ColdTin), 6).Equals(1) Then
                        HotTin += 0.00000001
                    End If

                    ' For hot 150→90 and cold 30→70: (80 − 60) / ln(80/60) ≈ 69.5.
                    Return ((HotTin - ColdTout) - (HotTout - ColdTin)) / Math.Log(Math.Abs((HotTin - ColdTout) / (HotTout - ColdTin)))
                Else
                    Return 0
                End If
            End If
        Catch ex As Exception
            Util.ExceptionAppend(ex)
            Return -1.0D
        End Try
        Return 0
    End Function

    Public Function AMTD(ByVal HotTin As Decimal, ByVal HotTout As Decimal, ByVal ColdTin As Decimal, ByVal ColdTout As Decimal) As Decimal
        ' Mean hot temperature minus mean cold temperature; hot 150/90 and cold 30/70 give 120 −
        ' 50 = 70.
        Dim dTOut As Decimal = (HotTin + HotTout) / 2
        Dim dTin As Decimal = (ColdTout + ColdTin) / 2

        Return dTOut - dTin
    End Function

    Public Function RoundMaxTemperature(ByVal HeatExchangerResults As HeatExchangerCalculationResults) As HeatExchangerCalculationResults
        Dim Results As HeatExchangerCalculationResults = New HeatExchangerCalculationResults(-1.0D)

        If Units.UnitUtil.IsValidDenominator(HeatExchangerResults.EnergyExchanged, Units.HeatLoad.Unit.KiloWatt) Then
            Results.SupplyTemperatureColdStream = HeatExchangerResults.SupplyTemperatureColdStream
            Results.SupplyTemperatureHotStream = HeatExchangerResults.SupplyTemperatureHotStream

            ' Floors to one decimal place, so 72.37 becomes 72.3.
            Results.CalculatedTargetTemperatureColdStream = Math.Floor(HeatExchangerResults.CalculatedTargetTemperatureColdStream * 10) / 10

            ' Energy is scaled by new cold rise over old. For 100 kW with a cold rise of 20→72.37,
            ' the new rise of 52.3 over 52.37 gives about 99.87 kW.
            Results.EnergyExchanged = New Units.HeatLoad(((HeatExchangerResults.EnergyExchanged.Value(Units.HeatLoad.Unit.KiloWatt) / (HeatExchangerResults.CalculatedTargetTemperatureColdStream - HeatExchangerResults.SupplyTemperatureColdStream)) * (Results.CalculatedTargetTemperatureColdStream - Results.SupplyTemperatureColdStream)), Units.HeatLoad.Unit.KiloWatt)

            Results.CalculatedTargetTemperatureHotStream = HeatExchangerResults.SupplyTemperatureHotStream - ((HeatExchangerResults.SupplyTemperatureHotStream - HeatExchangerResults.CalculatedTargetTemperatureHotStream) / HeatExchangerResults.EnergyExchanged.Value(Units.HeatLoad.Unit.KiloWatt) * Results.EnergyExchanged.Value(Units.HeatLoad.Unit.KiloWatt))

            Results.LMTD = HeatExchangerResults.LMTD


            Results.PotentialTickOff = HeatExchangerResults.PotentialTickOff

        Else
            ' If the energy fails the denominator check, the input is returned unchanged.
            Return HeatExchangerResults
        End If

        Return Results
    End Function

End Module
End Namespace
