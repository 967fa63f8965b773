' Holds the outcome of one direct furnace assessment as a single value type, with two members that
' work on it. Reset builds a zeroed instance whose unit-typed fields carry explicit units and
' whose two lists exist but are empty. Equals compares two instances field by field and then the
' list contents by index. Build results through Reset, or assign both lists yourself, before
' calling Equals.
Imports GalviNor.Units

Namespace ThermalEquipment.Direct_Furnace
''' <summary>
''' Results of one direct furnace assessment. Energy use is held both as rates (HeatLoad) and as
''' annual totals (FuelConsumption). It also holds flue gas state, product and by-product data,
''' costs and CO2. OpeningLosses and IsRichFuelMixture are lists, so a copied structure shares them
''' with the original.
''' </summary>
<CLSCompliant(True)> _
Public Structure structDirectFurnaceActualResults
    Public OverallEfficiency As Decimal
    Public PercentageEnergyLosses As Decimal
    Public PercentageDryGasLosses As Decimal
    Public PercentageWetGasLosses As Decimal
    Public PercentageCOLosses As Decimal
    Public PercentageH2Losses As Decimal
    Public PercentageCoolingCircuitLosses As Decimal
    Public PercentageWallsLosses As Decimal
    Public PercentageOpeningLosses As Decimal
    Public OtherLosses As Decimal
    Public OverallEnergyConsumption As HeatLoad
    Public FossilFuelConsumption As HeatLoad
    Public ElectricityConsumption As HeatLoad
    Public SteamConsumption As HeatLoad
    Public OtherFuelConsumption As HeatLoad
    Public OverallAnnualFuelConsumption As FuelConsumption
    Public AnnualFossilFuelConsumption As FuelConsumption
    Public AnnualElectricityConsumption As FuelConsumption
    Public AnnualSteamConsumption As FuelConsumption
    Public AnnualOtherFuelConsumption As FuelConsumption
    Public EnergyAvailableInFluegas As HeatLoad
    Public FluegasFlow As MassFlow
    Public FluegasPressure As Pressure
    Public FluegasTemperature As Temperature
    Public FluegasAbsoluteHumidity As Decimal
    Public FluegasDewpoint As Temperature
    Public ProductEnergy As HeatLoad
    Public ProductFlowrate As MassFlow
    Public ProductTemperature As Temperature
    Public HasByProducts As Boolean
    Public ByProductEnergy As HeatLoad
    Public ByProductFlowrate As MassFlow
    Public ByProductTemperature As Temperature
    Public CostAnnualOperating As Decimal
    Public CostAnnualFossilFuel As Decimal
    Public CostAnnualElectricity As Decimal
    Public CostAnnualSteam As Decimal
    Public CostPerTonOfProduct As MassCost
    Public EmissionCO2 As MassFlow
    Public EmissionCO2PerTonOfProduct As Decimal
    Public OpeningLossesTotal As HeatLoad
    ''' <summary>
    ''' One HeatLoad per entry. Equals compares entries by position, so the same losses stored in a
    ''' different order make two results unequal. OpeningLossesTotal is stored and compared
    ''' separately and is never recomputed from this list.
    ''' </summary>
    Public OpeningLosses As List(Of HeatLoad)
    Public IsFluegasConcentrationInconsistent As Boolean
    ''' <summary>
    ''' Compared element by element in index order, the same way as OpeningLosses.
    ''' </summary>
    Public IsRichFuelMixture As List(Of Boolean)

    ''' <summary>
    ''' Use this rather than New. New leaves both lists as Nothing, and Equals reads the
    ''' OpeningLosses and IsRichFuelMixture elements, so either one being Nothing throws.
    ''' Every quantity starts at zero and every flag at False.
    ''' </summary>
    Public Shared Function Reset() As structDirectFurnaceActualResults
        ' The function name acts as the return variable. Each following line assigns one field of
        ' that local copy, and the finished value is returned at End Function.
        Reset = New structDirectFurnaceActualResults
        Reset.OverallEfficiency = 0
        Reset.PercentageEnergyLosses = 0
        Reset.PercentageDryGasLosses = 0
        Reset.PercentageWetGasLosses = 0
        Reset.PercentageCOLosses = 0
        Reset.PercentageH2Losses = 0
        Reset.OtherLosses = 0
        Reset.PercentageCoolingCircuitLosses = 0
        Reset.PercentageWallsLosses = 0
        Reset.PercentageOpeningLosses = 0
        ' The consumption rates start at zero in kilowatts, while the annual totals below start at
        ' zero in the FuelConsumption base unit.
        Reset.OverallEnergyConsumption = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        Reset.FossilFuelConsumption = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        Reset.ElectricityConsumption = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        Reset.SteamConsumption = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        Reset.OtherFuelConsumption = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        Reset.OverallAnnualFuelConsumption = New FuelConsumption(0, FuelConsumption.Unit.BaseUnit)
        Reset.AnnualFossilFuelConsumption = New FuelConsumption(0, FuelConsumption.Unit.BaseUnit)
        Reset.AnnualElectricityConsumption = New FuelConsumption(0, FuelConsumption.Unit.BaseUnit)
        Reset.AnnualSteamConsumption = New FuelConsumption(0, FuelConsumption.Unit.BaseUnit)
        Reset.AnnualOtherFuelConsumption = New FuelConsumption(0, FuelConsumption.Unit.BaseUnit)
        Reset.EnergyAvailableInFluegas = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        Reset.FluegasFlow = New MassFlow(0, MassFlow.Unit.BaseUnit)
        Reset.FluegasTemperature = New Temperature(0, Temperature.Unit.BaseUnit)
        Reset.FluegasAbsoluteHumidity = 0
        Reset.FluegasPressure = New Pressure(0, GalviNor.Units.Pressure.Unit.Baseunit)
        Reset.FluegasDewpoint = New Temperature(0, Temperature.Unit.BaseUnit)
        Reset.ProductEnergy = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        Reset.ProductFlowrate = New MassFlow(0, MassFlow.Unit.BaseUnit)
        Reset.ProductTemperature = New Temperature(0, Temperature.Unit.BaseUnit)
        ' ByProductEnergy starts in the HeatLoad base unit, not in kilowatts like ProductEnergy
        ' and the consumption rates above. Whether a zero in one unit equals a zero in the other
        ' depends on HeatLoad.Equals.
        Reset.ByProductEnergy = New HeatLoad(0, HeatLoad.Unit.BaseUnit)
        Reset.ByProductFlowrate = New MassFlow(0, MassFlow.Unit.BaseUnit)
        Reset.ByProductTemperature = New Temperature(0, Temperature.Unit.BaseUnit)
        ' This flag is reset and compared on its own, independently of the by-product values,
        ' which are also zeroed here.
        Reset.HasByProducts = False
        Reset.CostAnnualOperating = 0
        Reset.CostAnnualFossilFuel = 0
        Reset.CostAnnualElectricity = 0
        Reset.CostAnnualSteam = 0
        Reset.CostPerTonOfProduct = New MassCost(0, MassCost.Unit.BaseUnit)
        Reset.EmissionCO2 = New MassFlow(0, MassFlow.Unit.BaseUnit)
        Reset.EmissionCO2PerTonOfProduct = 0
        ' Both lists are created empty. Two results straight from Reset therefore pass the Count
        ' checks in Equals with 0 each, the loops do no work, and Equals returns True.
        Reset.OpeningLosses = New List(Of HeatLoad)
        ' OpeningLossesTotal is also set in the HeatLoad base unit rather than in kilowatts.
        Reset.OpeningLossesTotal = New HeatLoad(0, HeatLoad.Unit.BaseUnit)
        Reset.IsFluegasConcentrationInconsistent = False
        Reset.IsRichFuelMixture = New List(Of Boolean)
    End Function

    ''' <summary>
    ''' Stops at the first differing field. Fields are checked in a different order from their
    ''' declarations, so a newly added field must also be added here by hand, or it will never make
    ''' two results unequal.
    ''' </summary>
    Public Function Equals(ByVal Value As structDirectFurnaceActualResults) As Boolean
        ' Each check returns False as soon as one pair differs. If the two annual electricity
        ' totals differ, nothing after this line is read. The Value argument is a copy of the
        ' structure, but its lists are the same objects the caller holds, because a copy shares
        ' its lists.
        If Not Me.AnnualElectricityConsumption.Equals(Value.AnnualElectricityConsumption) Then Return False
        If Not Me.AnnualFossilFuelConsumption.Equals(Value.AnnualFossilFuelConsumption) Then Return False
        If Not Me.AnnualOtherFuelConsumption.Equals(Value.AnnualOtherFuelConsumption) Then Return False
        If Not Me.AnnualSteamConsumption.Equals(Value.AnnualSteamConsumption) Then Return False
        If Not Me.ByProductEnergy.Equals(Value.ByProductEnergy) Then Return False
        If Not Me.ByProductFlowrate.Equals(Value.ByProductFlowrate) Then Return False
        If Not Me.ByProductTemperature.Equals(Value.ByProductTemperature) Then Return False
        ' HasByProducts is checked after the by-product values. Two results that both have this
        ' flag False can still be unequal if they hold different leftover by-product energy, flow
        ' or temperature.
        If Not Me.HasByProducts.Equals(Value.HasByProducts) Then Return False
        If Not Me.CostAnnualElectricity.Equals(Value.CostAnnualElectricity) Then Return False
        If Not Me.CostAnnualFossilFuel.Equals(Value.CostAnnualFossilFuel) Then Return False
        If Not Me.CostAnnualOperating.Equals(Value.CostAnnualOperating) Then Return False
        If Not Me.CostAnnualSteam.Equals(Value.CostAnnualSteam) Then Return False
        If Not Me.CostPerTonOfProduct.Equals(Value.CostPerTonOfProduct) Then Return False
        If Not Me.ElectricityConsumption.Equals(Value.ElectricityConsumption) Then Return False
        If Not Me.EmissionCO2.Equals(Value.EmissionCO2) Then Return False
        If Not Me.EmissionCO2PerTonOfProduct.Equals(Value.EmissionCO2PerTonOfProduct) Then Return False
        If Not Me.EnergyAvailableInFluegas.Equals(Value.EnergyAvailableInFluegas) Then Return False
        ' Decimal fields compare by numeric value, so for example 0.5 and 0.50 count as equal.
        If Not Me.FluegasAbsoluteHumidity.Equals(Value.FluegasAbsoluteHumidity) Then Return False
        If Not Me.FluegasDewpoint.Equals(Value.FluegasDewpoint) Then Return False
        If Not Me.FluegasFlow.Equals(Value.FluegasFlow) Then Return False
        If Not Me.FluegasPressure.Equals(Value.FluegasPressure) Then Return False
        If Not Me.FluegasTemperature.Equals(Value.FluegasTemperature) Then Return False
        If Not Me.FossilFuelConsumption.Equals(Value.FossilFuelConsumption) Then Return False
        If Not Me.OtherFuelConsumption.Equals(Value.OtherFuelConsumption) Then Return False
        If Not Me.OverallAnnualFuelConsumption.Equals(Value.OverallAnnualFuelConsumption) Then Return False
        If Not Me.OverallEfficiency.Equals(Value.OverallEfficiency) Then Return False
        If Not Me.OverallEnergyConsumption.Equals(Value.OverallEnergyConsumption) Then Return False
        If Not Me.OtherLosses.Equals(Value.OtherLosses) Then Return False
        If Not Me.PercentageCOLosses.Equals(Value.PercentageCOLosses) Then Return False
        If Not Me.PercentageCoolingCircuitLosses.Equals(Value.PercentageCoolingCircuitLosses) Then Return False
        If Not Me.PercentageDryGasLosses.Equals(Value.PercentageDryGasLosses) Then Return False
        If Not Me.PercentageEnergyLosses.Equals(Value.PercentageEnergyLosses) Then Return False
        If Not Me.PercentageH2Losses.Equals(Value.PercentageH2Losses) Then Return False
        If Not Me.PercentageOpeningLosses.Equals(Value.PercentageOpeningLosses) Then Return False
        If Not Me.PercentageWallsLosses.Equals(Value.PercentageWallsLosses) Then Return False
        If Not Me.PercentageWetGasLosses.Equals(Value.PercentageWetGasLosses) Then Return False
        If Not Me.ProductEnergy.Equals(Value.ProductEnergy) Then Return False
        If Not Me.ProductFlowrate.Equals(Value.ProductFlowrate) Then Return False
        If Not Me.ProductTemperature.Equals(Value.ProductTemperature) Then Return False
        If Not Me.SteamConsumption.Equals(Value.SteamConsumption) Then Return False
        ' The total is compared only as a stored value. A result whose total disagrees with the
        ' sum of its list can still equal another result holding the same values.
        If Not Me.OpeningLossesTotal.Equals(Value.OpeningLossesTotal) Then Return False
        ' Checking the counts first keeps the loop below from indexing past the end of Value's
        ' list. For example, if Me holds three losses and Value holds two, this returns False and
        ' Value.OpeningLosses(2) is never read.
        If Not Me.OpeningLosses.Count.Equals(Value.OpeningLosses.Count) Then Return False
        ' The loop runs from 0 to Count - 1, so with empty lists it does not run at all.
        For i As Integer = 0 To Me.OpeningLosses.Count - 1
            ' Entries are compared pairwise by position. The lists [a, b] and [b, a] differ here
            ' even though they contain the same losses.
            If Not Me.OpeningLosses(i).Equals(Value.OpeningLosses(i)) Then Return False
        Next
        If Not Me.IsFluegasConcentrationInconsistent.Equals(Value.IsFluegasConcentrationInconsistent) Then Return False
        ' This uses the same count guard as for OpeningLosses. If the two lists have different
        ' lengths, the result is False before any element is read.
        If Not Me.IsRichFuelMixture.Count.Equals(Value.IsRichFuelMixture.Count) Then Return False
        For i As Integer = 0 To Me.IsRichFuelMixture.Count - 1
            If Not Me.IsRichFuelMixture(i).Equals(Value.IsRichFuelMixture(i)) Then Return False
        Next
        ' Reached only when every field and every list element has matched. Two results with empty
        ' lists and equal scalar fields therefore count as equal.
        Return True
    End Function
End Structure
End Namespace
