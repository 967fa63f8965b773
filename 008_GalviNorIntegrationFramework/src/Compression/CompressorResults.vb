' Holds one compressor's computed results as public fields: air delivery, power, heat, oil flow,
' cost, emissions, intake and leak flows, and a list of stages. Both constructors fill every
' result through SetAllResults or from a source object, so a new instance or a copy of Nothing
' starts at -1 rather than Nothing. The copy constructor rebuilds the stage list and several flow
' values from the source and assigns the rest directly. Equals and GetHashCode cover the same set
' of fields.
Namespace Compression
Public Class CompressorResults
    Implements BaseFramework.IEquipmentResults
    Implements IEquatable(Of CompressorResults)

    Public AirDelivery As Units.MassFlow
    Public AverageAirDeliveryKgS As Units.MassFlow ' Average Air delivery in Kg/s
    Public FullLoadAirDeliveryKgS As Units.MassFlow ' Full Load Air delivery in Kg/s
    Public AverageAirDeliveryCFM As Units.VolumeFlowGas ' Average Air delivery in CFM
    Public FullLoadAirDeliveryCFM As Units.VolumeFlowGas ' Full Load Air delivery in CFM
    Public Property DischargeTemperature As Units.Temperature

    Public PowerUsage As Units.ElectricPower
    Public AverageShaftPowerUsage As Units.ElectricPower  ' Average Shaft power usage (Reference value)
    Public AverageMotorPowerUsage As Units.ElectricPower  ' Average Motor power usage (PowerUsage incorporates mechanical efficiency)
    Public FullLoadMotorPowerUsage As Units.ElectricPower ' Full Load Motor power usage
    Public FullLoadShaftPowerUsage As Units.ElectricPower ' Full Load Shaft power usage
    Public IdealFullLoadShaftPowerUsage As Units.ElectricPower
    Public SpecificPowerUsage As Units.SpecificConsumptionCompressedAir
    Public EnergyAvailableInOil As Units.HeatLoad
    Public OilFlowRate As Units.VolumeFlowLiquid

    Public EnergyAvailableInAir As Units.HeatLoad

    Public ElectricityCost As Decimal
    Public ElectricityCO2Emissions As Decimal

    Public CoolingWaterAirFlowRate As Units.MassFlow

    Public AverageAirIntake As Units.VolumeFlowGas 'ACFM at air leak intake conditions
    Public AverageAirLeakACFM_Base As Units.VolumeFlowGas  ' Average Air leak in ACFM at Base
    Public AverageAirLeakACFM_Proposed As Units.VolumeFlowGas ' Average Air leak in ACFM at proposed

    Public AdiabaticEfficiency As Decimal
    Public Perc_Load3 As Decimal '% of Air Delivery at Load #3 out of Full load air Delivery
    Public CompressorStage As CompressorStageSortedList

    ''' <summary>
    ''' Starts with an empty stage list and every result at -1. For example, PowerUsage becomes New
    ''' Units.ElectricPower(-1).
    ''' </summary>
    Public Sub New()

        CompressorStage = New CompressorStageSortedList
        SetAllResults(-1)

    End Sub

    ''' <summary>
    ''' copyReferences is passed on unchanged to the CompressorStageSortedList constructor, which
    ''' decides how the stages are copied.
    ''' </summary>
    Public Sub New(copy As CompressorResults, Optional copyReferences As Boolean = True)

        ' A Nothing source gives every result -1, but CompressorStage is not created here and
        ' stays Nothing. GetHashCode and Equals both allow for that.
        If copy Is Nothing Then
            SetAllResults(-1)
            Exit Sub
        End If

        ' The stage list is always a new CompressorStageSortedList built from the source's list,
        ' never the source's list object itself.
        CompressorStage = New CompressorStageSortedList(copy.CompressorStage, copyReferences)
        AirDelivery = copy.AirDelivery
        AverageAirDeliveryKgS = copy.AverageAirDeliveryKgS
        FullLoadAirDeliveryKgS = copy.FullLoadAirDeliveryKgS
        ' The two CFM flows, OilFlowRate and the three intake and leak flows are rebuilt through
        ' their unit constructors from the source values. The other results are assigned straight
        ' from copy.
        AverageAirDeliveryCFM = New Units.VolumeFlowGas(copy.AverageAirDeliveryCFM)
        FullLoadAirDeliveryCFM = New Units.VolumeFlowGas(copy.FullLoadAirDeliveryCFM)
        DischargeTemperature = copy.DischargeTemperature

        PowerUsage = copy.PowerUsage
        AverageShaftPowerUsage = copy.AverageShaftPowerUsage
        AverageMotorPowerUsage = copy.AverageMotorPowerUsage
        FullLoadMotorPowerUsage = copy.FullLoadMotorPowerUsage
        FullLoadShaftPowerUsage = copy.FullLoadShaftPowerUsage
        IdealFullLoadShaftPowerUsage = copy.IdealFullLoadShaftPowerUsage
        SpecificPowerUsage = copy.SpecificPowerUsage
        EnergyAvailableInOil = copy.EnergyAvailableInOil
        OilFlowRate = New Units.VolumeFlowLiquid(copy.OilFlowRate)

        EnergyAvailableInAir = copy.EnergyAvailableInAir

        ElectricityCost = copy.ElectricityCost
        ElectricityCO2Emissions = copy.ElectricityCO2Emissions
        AverageAirIntake = New Units.VolumeFlowGas(copy.AverageAirIntake)
        AverageAirLeakACFM_Base = New Units.VolumeFlowGas(copy.AverageAirLeakACFM_Base)
        AverageAirLeakACFM_Proposed = New Units.VolumeFlowGas(copy.AverageAirLeakACFM_Proposed)
        AdiabaticEfficiency = copy.AdiabaticEfficiency
        CoolingWaterAirFlowRate = copy.CoolingWaterAirFlowRate
        Perc_Load3 = copy.Perc_Load3
    End Sub

    ''' <summary>
    ''' Overwrites every result except CompressorStage with Value, building each unit object through
    ''' its own constructor. Both constructors call this with -1 so no result field is left as
    ''' Nothing.
    ''' </summary>
    Public Sub SetAllResults(Value As Decimal)

        AirDelivery = New Units.MassFlow(Value)
        AverageAirDeliveryKgS = New Units.MassFlow(Value)
        FullLoadAirDeliveryKgS = New Units.MassFlow(Value)
        ' For the delivery flows, Value also fills the density, the molecular weight and the last
        ' argument of the gas flow.
        AverageAirDeliveryCFM = New Units.VolumeFlowGas(Value, New Units.Density(Value), New Units.MolecularWeight(Value), Value)
        FullLoadAirDeliveryCFM = New Units.VolumeFlowGas(Value, New Units.Density(Value), New Units.MolecularWeight(Value), Value)
        DischargeTemperature = New Units.Temperature(Value)

        PowerUsage = New Units.ElectricPower(Value)
        AverageShaftPowerUsage = New Units.ElectricPower(Value)
        AverageMotorPowerUsage = New Units.ElectricPower(Value)
        FullLoadMotorPowerUsage = New Units.ElectricPower(Value)
        FullLoadShaftPowerUsage = New Units.ElectricPower(Value)
        IdealFullLoadShaftPowerUsage = New Units.ElectricPower(Value)
        SpecificPowerUsage = New Units.SpecificConsumptionCompressedAir(Value)
        EnergyAvailableInOil = New Units.HeatLoad(Value)
        ' The oil flow's density is also set to Value.
        OilFlowRate = New Units.VolumeFlowLiquid(Value, New Units.Density(Value))

        EnergyAvailableInAir = New Units.HeatLoad(Value)

        ElectricityCost = Value
        ElectricityCO2Emissions = Value
        ' Unlike the CFM delivery flows above, the intake and leak flows take Value only for the
        ' flow itself and keep -1 for density, molecular weight and the last argument.
        ' SetAllResults(0) therefore gives a flow of 0 with those three still at -1.
        AverageAirIntake = New Units.VolumeFlowGas(Value, New Units.Density(-1D), New Units.MolecularWeight(-1D), -1D)
        AverageAirLeakACFM_Base = New Units.VolumeFlowGas(Value, New Units.Density(-1D), New Units.MolecularWeight(-1D), -1D)
        AverageAirLeakACFM_Proposed = New Units.VolumeFlowGas(Value, New Units.Density(-1D), New Units.MolecularWeight(-1D), -1D)
        AdiabaticEfficiency = Value
        CoolingWaterAirFlowRate = New Units.MassFlow(Value)
        Perc_Load3 = Value
    End Sub

    ''' <summary>
    ''' Folds the hash of every result field together with Xor. Xor ignores order, so two fields
    ''' whose hashes match cancel each other out. Equal results still get equal hashes as long as
    ''' each field's own hash agrees with its Equals.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
        GetHashCode =
            AirDelivery.GetHashCode() Xor AverageAirDeliveryKgS.GetHashCode() Xor FullLoadAirDeliveryKgS.GetHashCode() Xor AverageAirDeliveryCFM.GetHashCode() Xor FullLoadAirDeliveryCFM.GetHashCode() Xor DischargeTemperature.GetHashCode() Xor
            PowerUsage.GetHashCode() Xor
            AverageShaftPowerUsage.GetHashCode() Xor AverageMotorPowerUsage.GetHashCode() Xor FullLoadMotorPowerUsage.GetHashCode() Xor FullLoadShaftPowerUsage.GetHashCode() Xor IdealFullLoadShaftPowerUsage.GetHashCode() Xor SpecificPowerUsage.GetHashCode() Xor
            EnergyAvailableInOil.GetHashCode() Xor OilFlowRate.GetHashCode() Xor
            EnergyAvailableInAir.GetHashCode() Xor
            ElectricityCost.GetHashCode() Xor ElectricityCO2Emissions.GetHashCode() Xor
            AverageAirIntake.GetHashCode() Xor AverageAirLeakACFM_Base.GetHashCode() Xor AverageAirLeakACFM_Proposed.GetHashCode() Xor
            AdiabaticEfficiency.GetHashCode() Xor Perc_Load3.GetHashCode() Xor CoolingWaterAirFlowRate.GetHashCode()

        ' The stage list only adds to the hash when it exists, which covers the copy of a Nothing
        ' source.
        If CompressorStage IsNot Nothing Then
            GetHashCode = GetHashCode Xor CompressorStage.GetHashCode()
        End If

    End Function

    ''' <summary>
    ''' Compares the same fields that GetHashCode uses and returns False at the first mismatch. A
    ''' Nothing other is never equal.
    ''' </summary>
    Public Overloads Function Equals(other As CompressorResults) As Boolean Implements IEquatable(Of CompressorResults).Equals
        If other Is Nothing Then Return False
        If Not AirDelivery.Equals(other.AirDelivery) Then Return False
        If Not AverageAirDeliveryKgS.Equals(other.AverageAirDeliveryKgS) Then Return False
        If Not FullLoadAirDeliveryKgS.Equals(other.FullLoadAirDeliveryKgS) Then Return False
        If Not AverageAirDeliveryCFM.Equals(other.AverageAirDeliveryCFM) Then Return False
        If Not FullLoadAirDeliveryCFM.Equals(other.FullLoadAirDeliveryCFM) Then Return False
        If Not DischargeTemperature.Equals(other.DischargeTemperature) Then Return False
        If Not PowerUsage.Equals(other.PowerUsage) Then Return False
        If Not AverageShaftPowerUsage.Equals(other.AverageShaftPowerUsage) Then Return False
        If Not AverageMotorPowerUsage.Equals(other.AverageMotorPowerUsage) Then Return False
        If Not FullLoadMotorPowerUsage.Equals(other.FullLoadMotorPowerUsage) Then Return False
        If Not FullLoadShaftPowerUsage.Equals(other.FullLoadShaftPowerUsage) Then Return False
        If Not IdealFullLoadShaftPowerUsage.Equals(other.IdealFullLoadShaftPowerUsage) Then Return False
        If Not SpecificPowerUsage.Equals(other.SpecificPowerUsage) Then Return False
        If Not EnergyAvailableInOil.Equals(other.EnergyAvailableInOil) Then Return False
        If Not OilFlowRate.Equals(other.OilFlowRate) Then Return False
        If Not EnergyAvailableInAir.Equals(other.EnergyAvailableInAir) Then Return False
        If Not ElectricityCost.Equals(other.ElectricityCost) Then Return False
        If Not ElectricityCO2Emissions.Equals(other.ElectricityCO2Emissions) Then Return False
        If Not CoolingWaterAirFlowRate.Equals(other.CoolingWaterAirFlowRate) Then Return False
        If Not AverageAirIntake.Equals(other.AverageAirIntake) Then Return False
        If Not AverageAirLeakACFM_Base.Equals(other.AverageAirLeakACFM_Base) Then Return False
        If Not AverageAirLeakACFM_Proposed.Equals(other.AverageAirLeakACFM_Proposed) Then Return False
        If Not AdiabaticEfficiency.Equals(other.AdiabaticEfficiency) Then Return False
        If Not Perc_Load3.Equals(other.Perc_Load3) Then Return False

        ' Like GetHashCode, this allows CompressorStage to be Nothing.
        If Not Object.Equals(CompressorStage, other.CompressorStage) Then Return False
        ' Reached only when every field and the stage list match.
        Return True
    End Function
End Class
End Namespace
