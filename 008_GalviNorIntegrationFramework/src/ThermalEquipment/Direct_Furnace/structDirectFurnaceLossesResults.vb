' Holds the results of a direct-furnace loss calculation as HeatLoad totals, per-opening and
' per-cooling-circuit lists, and two gas percentages. Reset builds a zeroed instance with every
' HeatLoad in kilowatts and both lists empty. A structure created with New alone leaves those
' reference fields Nothing. Equals compares the fields one by one and the lists element by element
' in order.
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units

Namespace ThermalEquipment.Direct_Furnace
<CLSCompliant(True)> _
Public Structure structDirectFurnaceLossesResults
    Public TotalLossesFromFlueGases As HeatLoad
    Public LossesFromCO As HeatLoad
    Public LossesFromH2 As HeatLoad
    Public HeatLossesFromFlueGases As HeatLoad
    Public TotalLossesOpenings As HeatLoad
    Public LosseOpening As List(Of HeatLoad)
    Public TotalRadiationLosses As HeatLoad
    Public TotalCoolingCircuitLosses As HeatLoad
    ''' <summary>
    ''' Holds one entry per cooling circuit. Equals compares these entries in order, as it does for
    ''' LosseOpening.
    ''' </summary>
    Public LossesCoolingCircuits As List(Of HeatLoad)
    Public TotalLosses As HeatLoad
    Public PercentageCO2, PercentageH2O As Decimal

    ''' <summary>
    ''' The result is built through the implicit function-name variable, so every field assigned
    ''' here ends up in the returned value.
    ''' </summary>
    Public Shared Function Reset() As structDirectFurnaceLossesResults
        Reset = New structDirectFurnaceLossesResults
        Reset.TotalLossesFromFlueGases = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        Reset.LossesFromCO = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        Reset.LossesFromH2 = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        Reset.HeatLossesFromFlueGases = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        Reset.TotalLossesOpenings = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        Reset.LosseOpening = New List(Of HeatLoad)
        Reset.TotalRadiationLosses = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        Reset.TotalCoolingCircuitLosses = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        Reset.LossesCoolingCircuits = New List(Of HeatLoad)
        Reset.TotalLosses = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        Reset.PercentageCO2 = 0
        Reset.PercentageH2O = 0
    End Function

    ''' <summary>
    ''' This overload takes the structure type and is separate from Object.Equals. It returns False
    ''' at the first differing field, and HeatLoad comparisons are left to HeatLoad.Equals.
    ''' </summary>
    Public Function Equals(ByVal Value As structDirectFurnaceLossesResults) As Boolean
        If Not Me.TotalLossesFromFlueGases.Equals(Value.TotalLossesFromFlueGases) Then Return False
        If Not Me.LossesFromCO.Equals(Value.LossesFromCO) Then Return False
        If Not Me.LossesFromH2.Equals(Value.LossesFromH2) Then Return False
        If Not Me.HeatLossesFromFlueGases.Equals(Value.HeatLossesFromFlueGases) Then Return False
        If Not Me.TotalLossesOpenings.Equals(Value.TotalLossesOpenings) Then Return False
        If Not ListsEqual(Me.LosseOpening, Value.LosseOpening) Then Return False
        If Not Me.TotalRadiationLosses.Equals(Value.TotalRadiationLosses) Then Return False
        If Not Me.TotalCoolingCircuitLosses.Equals(Value.TotalCoolingCircuitLosses) Then Return False
        If Not ListsEqual(Me.LossesCoolingCircuits, Value.LossesCoolingCircuits) Then Return False
        If Not Me.TotalLosses.Equals(Value.TotalLosses) Then Return False
        If Not Me.PercentageCO2.Equals(Value.PercentageCO2) Then Return False
        If Not Me.PercentageH2O.Equals(Value.PercentageH2O) Then Return False
        Return True
    End Function

    ''' <summary>
    ''' The comparison is order-sensitive. A missing B or a count mismatch returns False before any
    ''' element is read. For example, [1 kW, 2 kW] against [2 kW, 1 kW] fails at index 0.
    ''' </summary>
    Private Shared Function ListsEqual(ByVal A As List(Of HeatLoad), ByVal B As List(Of HeatLoad)) As Boolean
        If B Is Nothing OrElse A.Count <> B.Count Then Return False
        For i As Integer = 0 To A.Count - 1
            If Not A(i).Equals(B(i)) Then Return False
        Next
        Return True
    End Function

End Structure
End Namespace
