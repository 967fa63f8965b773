Imports GalviNor.Units
Imports GalviNor.Integration.Framework.HeatExchange.PinchII
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.Stream

Public Class PinchIITests

    ''' <summary>
    ''' The four streams of the textbook example: hot 170 to 60 °C (3 kW/°C) and 150 to 30 °C
    ''' (1.5 kW/°C), cold 20 to 135 °C (2 kW/°C) and 80 to 140 °C (4 kW/°C).
    ''' </summary>
    Private Shared Sub AddFourStreams(network As ANetwork)
        network.AddOrUpdateNetworkItem(NewStream("H1", 170, 60, 3))
        network.AddOrUpdateNetworkItem(NewStream("H2", 150, 30, 1.5D))
        network.AddOrUpdateNetworkItem(NewStream("C1", 20, 135, 2))
        network.AddOrUpdateNetworkItem(NewStream("C2", 80, 140, 4))
    End Sub

    Private Shared Function NewStream(name As String, tin As Decimal, tout As Decimal, mcp As Decimal) As ProcessStreamGroup
        Return New ProcessStreamGroup() With {
            .Name = name,
            .StreamType = StreamType.enumStreamType.ProcessLiquid,
            .InitialTemperature = New Temperature(tin, Temperature.Unit.Celsius),
            .FinalTemperature = New Temperature(tout, Temperature.Unit.Celsius),
            .MCp = New HeatCapacityFlowRate(mcp, HeatCapacityFlowRate.Unit.KiloWattPerCelsius),
            .Duty = New HeatLoad(mcp * Math.Abs(tin - tout), HeatLoad.Unit.KiloWatt)}
    End Function

    <Fact>
    Public Sub TargetsFourStreams()
        Dim network As New TargetingNetwork() With {.Name = "Four streams", .InputDataFormat = InputDataFormatUtil.InputDataFormat.StreamsOnly}
        network.DTMinType = DTMinType.GlobalContribution
        network.GlobalDt = New DeltaTemperature(10, DeltaTemperature.Unit.Celsius)
        AddFourStreams(network)

        Dim results As TargetingResults = TargetingTool.CalculateTargetingResults(network)

        Assert.Equal(20D, results.MinimumHotUtility.Value(HeatLoad.Unit.KiloWatt))
        Assert.Equal(60D, results.MinimumColdUtility.Value(HeatLoad.Unit.KiloWatt))
        Assert.Equal(90D, results.HotPinchTemperature.Value(Temperature.Unit.Celsius))
        Assert.Equal(80D, results.ColdPinchTemperature.Value(Temperature.Unit.Celsius))
    End Sub

End Class
