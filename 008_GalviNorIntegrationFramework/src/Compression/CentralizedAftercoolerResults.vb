' Holds the results of a centralized aftercooler calculation: heat carried by the air, inlet and
' outlet temperatures, cooling flow and compressed air flow. A new instance starts every unit
' value at zero in kW, °C and kg/min. Copying from Nothing instead sets every value to -1. Equals
' compares all five values.
Namespace Compression
Public Class CentralizedAftercoolerResults
    Implements BaseFramework.IEquipmentResults
    Implements IEquatable(Of CentralizedAftercoolerResults)
    Public EnergyAvailableInAir As New Units.HeatLoad(0D, Units.HeatLoad.Unit.KiloWatt)
    Public TinCentralizedAftercooler As New Units.Temperature(0D, Units.Temperature.Unit.Celsius)
    Public ToutCentralizedAftercooler As New Units.Temperature(0D, Units.Temperature.Unit.Celsius)
    Public CoolingWaterAirFlowRate As New Units.MassFlow(0D, Units.MassFlow.Unit.KiloPerMinute)

    ''' <summary>
    ''' A plain Decimal with no unit, unlike the other four results.
    ''' </summary>
    Public CompressedAirFlowRate As Decimal

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Copies each value from Obj. A Nothing Obj gives -1 for all five, built with the unit
    ''' constructors that take only a number.
    ''' </summary>
    Public Sub New(Obj As CentralizedAftercoolerResults)
        If Obj Is Nothing Then
            EnergyAvailableInAir = New Units.HeatLoad(-1D)
            TinCentralizedAftercooler = New Units.Temperature(-1D)
            ToutCentralizedAftercooler = New Units.Temperature(-1D)
            CoolingWaterAirFlowRate = New Units.MassFlow(-1D)
            CompressedAirFlowRate = -1
            Exit Sub
        End If

        EnergyAvailableInAir = Obj.EnergyAvailableInAir
        TinCentralizedAftercooler = Obj.TinCentralizedAftercooler
        ToutCentralizedAftercooler = Obj.ToutCentralizedAftercooler
        CoolingWaterAirFlowRate = Obj.CoolingWaterAirFlowRate
        CompressedAirFlowRate = Obj.CompressedAirFlowRate
    End Sub

    ''' <summary>
    ''' Checks the five values in declaration order and returns False at the first that differs. A
    ''' Nothing other is never equal.
    ''' </summary>
    Public Overloads Function Equals(other As CentralizedAftercoolerResults) As Boolean Implements IEquatable(Of CentralizedAftercoolerResults).Equals
        If other Is Nothing Then Return False
        If Not EnergyAvailableInAir.Equals(other.EnergyAvailableInAir) Then Return False
        If Not TinCentralizedAftercooler.Equals(other.TinCentralizedAftercooler) Then Return False
        If Not ToutCentralizedAftercooler.Equals(other.ToutCentralizedAftercooler) Then Return False
        If Not CoolingWaterAirFlowRate.Equals(other.CoolingWaterAirFlowRate) Then Return False
        If Not CompressedAirFlowRate.Equals(other.CompressedAirFlowRate) Then Return False
        Return True
    End Function
End Class
End Namespace
