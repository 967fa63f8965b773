' Collects the figures a compressor cooling calculation reports: heat loads, air, water and oil
' temperatures and flows, for the whole system and split by aftercooler, intercooler, oil cooler
' and centralized aftercooler, once without heat recovery and once with it. Two bulk setters reset
' these figures to a single number: SetPotentialResults covers the without-recovery group and
' SetHeatRecoveryResults covers the with-recovery group. The two groups share no field, so they
' can be called in either order. The parameterless constructor calls both with 0, and the copy
' constructor rebuilds most unit-typed fields from its source. Equality checks each field and the
' contents of both equipment lists, while the hash combines the scalar and unit fields with Xor.
#Region "Imports"

Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Parser

#End Region

Namespace Compression

''' <summary>
''' Holds the results as public fields rather than properties, so callers write them directly and no
''' validation runs on assignment. The only rules the class enforces live in its constructors, its
''' two reset methods, the list helper and the equality members.
''' </summary>
Public Class CoolingSystemResults
    Implements IEquatable(Of CoolingSystemResults)
    Implements BaseFramework.IEquipmentResults

#Region "Public properties"

    ''' <summary>
    ''' Starts at None and is the first thing Equals compares, so results of different cooling types
    ''' are never equal, whatever their numbers.
    ''' </summary>
    Public CoolingType As enumCoolingType = enumCoolingType.None
    ''' <summary>
    ''' Filled through AddStructEquipmentItem in call order. Equals compares it by count and
    ''' membership, and the hash leaves it out.
    ''' </summary>
    Public Equipment_TemperatureList As New List(Of StructEquipmentTemperature)
    ''' <summary>
    ''' List of equipment with loads that are not required to reach the target outlet temperature.
    ''' </summary>
    Public EquipmentNotRequiredList As New List(Of String)

    ''' <summary>
    ''' Heat load available
    ''' </summary>
    ''' <remarks></remarks>
    Public EnergyAvailable As HeatLoad

    ''' <summary>
    ''' These three per-cooler loads use the same HeatLoad type as EnergyAvailable.
    ''' SetPotentialResults resets all four together, and the copy constructor builds each one again
    ''' from the source value.
    ''' </summary>
    Public EnergyAvailableInAftercooler As HeatLoad
    Public EnergyAvailableInIntercooler As HeatLoad
    Public EnergyAvailableInOilcooler As HeatLoad

    ''' <summary>
    ''' Air temperature into the air cooling system.
    ''' </summary>
    ''' <remarks></remarks>
    Public InitialAirTemperature As Units.Temperature

    ''' <summary>
    ''' The initial air temperature has aftercooler, intercooler and centralized-aftercooler
    ''' variants but no oil-cooler one. The water-temperature groups further down do include an
    ''' oil-cooler variant.
    ''' </summary>
    Public InitialAirTemperatureInAftercooler As Units.Temperature
    Public InitialAirTemperatureInIntercooler As Units.Temperature
    Public InitialAirTemperatureInCentralizedAftercooler As Units.Temperature

    ''' <summary>
    ''' Air temperature leaving.
    ''' </summary>
    ''' <remarks></remarks>
    Public FinalAirTemperature As Units.Temperature

    ''' <summary>
    ''' These are paired with the initial air temperatures above and follow the same reset and copy
    ''' path, through New Temperature in both the setter and the copy constructor.
    ''' </summary>
    Public FinalAirTemperatureInAftercooler As Units.Temperature
    Public FinalAirTemperatureInIntercooler As Units.Temperature
    Public FinalAirTemperatureInCentralizedAftercooler As Units.Temperature

    ''' <summary>
    ''' Cooling water temperature upstream to the air cooling system, without heat recovery.
    ''' </summary>
    ''' <remarks></remarks>
    Public InitialCoolingWaterAirTemperatureWithoutHR As Units.Temperature

    ''' <summary>
    ''' Four breakdowns of the upstream water temperature, one for each cooler kind including the
    ''' oil cooler. All are Temperature objects, so Equals and GetHashCode call members on them and
    ''' need each to be set.
    ''' </summary>
    Public InitialCoolingWaterAirTemperatureWithoutHRInAftercooler As Units.Temperature
    Public InitialCoolingWaterAirTemperatureWithoutHRInIntercooler As Units.Temperature
    Public InitialCoolingWaterAirTemperatureWithoutHRInOilcooler As Units.Temperature
    Public InitialCoolingWaterAirTemperatureWithoutHRInCentralizedAftercooler As Units.Temperature

    ''' <summary>
    ''' Cooling water temperature downstream from the air cooling system.
    ''' </summary>
    ''' <remarks></remarks>
    Public FinalCoolingWaterAirTemperatureWithoutHR As Decimal

    ''' <summary>
    ''' In this group the overall and centralized-aftercooler values are plain Decimal, while the
    ''' three per-cooler values are Temperature objects. SetPotentialResults therefore assigns the
    ''' raw number to the Decimals and wraps it for the others. The copy constructor copies the
    ''' Decimals by value but clones the Temperatures.
    ''' </summary>
    Public FinalCoolingWaterAirTemperatureWithoutHRInAftercooler As Units.Temperature
    Public FinalCoolingWaterAirTemperatureWithoutHRInIntercooler As Units.Temperature
    Public FinalCoolingWaterAirTemperatureWithoutHRInOilcooler As Units.Temperature
    Public FinalCoolingWaterAirTemperatureWithoutHRInCentralizedAftercooler As Decimal

    ''' <summary>
    ''' Mass flow rate of potential source of cooling medium for the air cooling system, without HR.
    ''' </summary>
    ''' <remarks></remarks>
    Public AirFlowRate As MassFlow

    ''' <summary>
    ''' Oil temperature leaving from reactors.
    ''' </summary>
    ''' <remarks></remarks>
    Public InitialOilTemperature As Units.Temperature

    ''' <summary>
    ''' Oil temperature downstream from oilcoolers.
    ''' </summary>
    ''' <remarks></remarks>
    Public OilReturnTemperature As Units.Temperature

    ''' <summary>
    ''' Volume flow rate of cold oil, downstream from oilcoolers.
    ''' </summary>
    ''' <remarks></remarks>
    Public OilFlowRate As VolumeFlowLiquid

    ''' <summary>
    ''' Heat load recovery.
    ''' </summary>
    ''' <remarks></remarks>
    Public HeatRecovery As HeatLoad

    ''' <summary>
    ''' The total remaining load is a HeatLoad, but its per-cooler breakdown below is plain Decimal.
    ''' SetHeatRecoveryResults assigns the bare value to those three fields without wrapping it.
    ''' </summary>
    Public EnergyRemaining As HeatLoad

    ''' <summary>
    ''' As Decimals these fields never hold Nothing, so they cannot make Equals or GetHashCode
    ''' throw, unlike the unit-typed fields.
    ''' </summary>
    Public EnergyRemainingInAftercooler As Decimal
    Public EnergyRemainingInIntercooler As Decimal
    Public EnergyRemainingInOilcooler As Decimal


    ''' <summary>
    ''' Air temperature into the air cooling system, with heat recovery.
    ''' </summary>
    ''' <remarks></remarks>
    Public InitialAirTemperatureWithHR As Decimal

    ''' <summary>
    ''' Like the overall with-recovery air temperature, these are raw Decimals. The copy constructor
    ''' assigns them directly instead of going through a Temperature constructor.
    ''' </summary>
    Public InitialAirTemperatureInAftercoolerWithHR As Decimal
    Public InitialAirTemperatureInIntercoolerWithHR As Decimal

    ''' <summary>
    ''' Air temperature downstream from cooling system with heat recovery.
    ''' </summary>
    ''' <remarks></remarks>
    Public FinalAirTemperatureWithHR As Decimal

    ''' <summary>
    ''' Reset with the other with-recovery fields by SetHeatRecoveryResults and compared one by one
    ''' in Equals, in declaration order.
    ''' </summary>
    Public FinalAirTemperatureInAftercoolerWithHR As Decimal
    Public FinalAirTemperatureInIntercoolerWithHR As Decimal

    ''' <summary>
    ''' Cooling water temperature upstream to the air cooling system, with HR.
    ''' </summary>
    ''' <remarks></remarks>
    Public InitialCoolingWaterTemperatureWithHR As Units.Temperature

    ''' <summary>
    ''' Unlike the with-recovery air temperatures, the upstream water temperatures are Temperature
    ''' objects. Both the setter and the copy constructor create new instances for them.
    ''' </summary>
    Public InitialCoolingWaterTemperatureInAftercoolerWithHR As Units.Temperature
    Public InitialCoolingWaterTemperatureInIntercoolerWithHR As Units.Temperature
    Public InitialCoolingWaterTemperatureInOilcoolerWithHR As Units.Temperature

    ''' <summary>
    ''' Cooling water temperature downstream from air cooling system, with HR.
    ''' </summary>
    ''' <remarks></remarks>
    Public FinalCoolingWaterTemperatureWithHR As Units.Temperature

    ''' <summary>
    ''' The overall downstream water temperature with recovery is a Temperature, but these three
    ''' per-cooler values are Decimal. Code that reads them must not expect a unit object here.
    ''' </summary>
    Public FinalCoolingWaterTemperatureInAftercoolerWithHR As Decimal
    Public FinalCoolingWaterTemperatureInIntercoolerWithHR As Decimal
    Public FinalCoolingWaterTemperatureInOilcoolerWithHR As Decimal
    ''' <summary>
    ''' Flowrate of cooling water required, with HR.
    ''' </summary>
    ''' <remarks></remarks>
    Public CoolingWaterAirFlowRate As MassFlow

    ''' <summary>
    ''' Per-cooler splits of the required water flow. Each is reset to a new MassFlow of the given
    ''' value and copied through the MassFlow copy constructor.
    ''' </summary>
    Public CoolingWaterAirFlowRateInAftercooler As MassFlow
    Public CoolingWaterAirFlowRateInIntercooler As MassFlow
    Public CoolingWaterAirFlowRateInOilcooler As MassFlow

    ''' <summary>
    ''' Logarithmic Mean Temperature Difference - LMTD
    ''' </summary>
    ''' <remarks>LMTD = (Tmax - Tmin) ÷ Ln(Tmax ÷ Tmin)</remarks>
    Public LMTD As DeltaTemperature


    ''' <summary>
    ''' A raw Decimal that SetHeatRecoveryResults resets together with LMTD. Nothing in this class
    ''' computes it from the temperatures.
    ''' </summary>
    Public TMax As Decimal

    'Bis Ajout de la Reglette Offset Plus
    ''' <summary>
    ''' Mass flow rate of Bypass stream
    ''' </summary>
    ''' <remarks></remarks>
    Public FlowByPass As MassFlow

    ''' <summary>
    ''' Neither reset method touches this flag. It keeps its False initializer, is set to False
    ''' again in the copy constructor's Nothing branch, and is otherwise only copied and compared.
    ''' </summary>
    Public Is_ToutFinal_HighterThan_TAfter As Boolean = False

#End Region 'Public properties

#Region "Constructors"

    ''' <summary>
    ''' Produces a zeroed result: every figure in both groups is built from 0. The lists,
    ''' CoolingType and the flag keep their field initializers, so this object equals another
    ''' default-built one.
    ''' </summary>
    Public Sub New()
        ' Must run before the object is compared or hashed. Without it the unit-typed fields stay
        ' Nothing, and Equals and GetHashCode would throw on them.
        SetPotentialResults(0)
        SetHeatRecoveryResults(0)
    End Sub 'New

    ''' <summary>
    ''' Builds a copy of Obj. A Nothing argument gives a filled-in object instead of an exception.
    ''' </summary>
    Public Sub New(ByVal Obj As CoolingSystemResults)
        ' This branch fills both groups with Decimal.MaxValue, not the 0 the parameterless
        ' constructor uses. New CoolingSystemResults(Nothing) therefore does not equal New
        ' CoolingSystemResults().
        If Obj Is Nothing Then
            Me.CoolingType = enumCoolingType.None
            Me.Equipment_TemperatureList = New List(Of StructEquipmentTemperature)
            Me.EquipmentNotRequiredList = New List(Of String)

            ' Resets everything from EnergyAvailable through OilFlowRate, including the Density
            ' inside OilFlowRate, to the same maximal number.
            SetPotentialResults(Decimal.MaxValue)

            ' Resets everything from HeatRecovery through FlowByPass, so neither group stays
            ' Nothing in this branch.
            SetHeatRecoveryResults(Decimal.MaxValue)

            Me.Is_ToutFinal_HighterThan_TAfter = False
        Else
            Me.CoolingType = Obj.CoolingType
            ' The two lists are assigned by reference, so the copy and the source share the same
            ' list objects. An item added with AddStructEquipmentItem on either one shows up in
            ' both, and in both Equals checks.
            Me.Equipment_TemperatureList = Obj.Equipment_TemperatureList
            Me.EquipmentNotRequiredList = Obj.EquipmentNotRequiredList

            ' Every value in Obj's unit-typed fields must be present here. The copy passes each
            ' source value to the matching unit constructor rather than assigning the reference.
            Me.EnergyAvailable = New HeatLoad(Obj.EnergyAvailable)
            Me.EnergyAvailableInAftercooler = New HeatLoad(Obj.EnergyAvailableInAftercooler)
            Me.EnergyAvailableInIntercooler = New HeatLoad(Obj.EnergyAvailableInIntercooler)
            Me.EnergyAvailableInOilcooler = New HeatLoad(Obj.EnergyAvailableInOilcooler)
            Me.InitialAirTemperature = New Temperature(Obj.InitialAirTemperature)
            Me.InitialAirTemperatureInAftercooler = New Temperature(Obj.InitialAirTemperatureInAftercooler)
            Me.InitialAirTemperatureInIntercooler = New Temperature(Obj.InitialAirTemperatureInIntercooler)
            Me.InitialAirTemperatureInCentralizedAftercooler = New Temperature(Obj.InitialAirTemperatureInCentralizedAftercooler)
            Me.FinalAirTemperature = New Temperature(Obj.FinalAirTemperature)
            Me.FinalAirTemperatureInAftercooler = New Temperature(Obj.FinalAirTemperatureInAftercooler)
            Me.FinalAirTemperatureInIntercooler = New Temperature(Obj.FinalAirTemperatureInIntercooler)
            Me.FinalAirTemperatureInCentralizedAftercooler = New Temperature(Obj.FinalAirTemperatureInCentralizedAftercooler)
            Me.InitialCoolingWaterAirTemperatureWithoutHR = New Temperature(Obj.InitialCoolingWaterAirTemperatureWithoutHR)
            Me.InitialCoolingWaterAirTemperatureWithoutHRInAftercooler = New Temperature(Obj.InitialCoolingWaterAirTemperatureWithoutHRInAftercooler)
            Me.InitialCoolingWaterAirTemperatureWithoutHRInIntercooler = New Temperature(Obj.InitialCoolingWaterAirTemperatureWithoutHRInIntercooler)
            Me.InitialCoolingWaterAirTemperatureWithoutHRInOilcooler = New Temperature(Obj.InitialCoolingWaterAirTemperatureWithoutHRInOilcooler)
            Me.InitialCoolingWaterAirTemperatureWithoutHRInCentralizedAftercooler = New Temperature(Obj.InitialCoolingWaterAirTemperatureWithoutHRInCentralizedAftercooler)
            ' This field is Decimal, so a plain assignment already copies the value.
            Me.FinalCoolingWaterAirTemperatureWithoutHR = Obj.FinalCoolingWaterAirTemperatureWithoutHR
            ' These three Temperature fields are copied through Clone and CType rather than New
            ' Temperature. A source value of Nothing throws NullReferenceException, and CType
            ' throws InvalidCastException if Clone returns anything other than a Temperature.
            Me.FinalCoolingWaterAirTemperatureWithoutHRInAftercooler = CType(Obj.FinalCoolingWaterAirTemperatureWithoutHRInAftercooler.Clone(), Temperature)
            Me.FinalCoolingWaterAirTemperatureWithoutHRInIntercooler = CType(Obj.FinalCoolingWaterAirTemperatureWithoutHRInIntercooler.Clone, Temperature)
            Me.FinalCoolingWaterAirTemperatureWithoutHRInOilcooler = CType(Obj.FinalCoolingWaterAirTemperatureWithoutHRInOilcooler.Clone(), Temperature)
            Me.FinalCoolingWaterAirTemperatureWithoutHRInCentralizedAftercooler = Obj.FinalCoolingWaterAirTemperatureWithoutHRInCentralizedAftercooler
            Me.AirFlowRate = New MassFlow(Obj.AirFlowRate)
            Me.InitialOilTemperature = New Temperature(Obj.InitialOilTemperature)
            Me.OilReturnTemperature = New Temperature(Obj.OilReturnTemperature)
            Me.OilFlowRate = New VolumeFlowLiquid(Obj.OilFlowRate)

            ' Unlike the neighbouring heat loads, HeatRecovery is assigned directly and not
            ' wrapped in a new HeatLoad.
            Me.HeatRecovery = Obj.HeatRecovery
            Me.EnergyRemaining = New HeatLoad(Obj.EnergyRemaining)

            ' The per-cooler remaining energies and the with-recovery air temperatures below are
            ' Decimals, copied by value.
            Me.EnergyRemainingInAftercooler = Obj.EnergyRemainingInAftercooler
            Me.EnergyRemainingInIntercooler = Obj.EnergyRemainingInIntercooler
            Me.EnergyRemainingInOilcooler = Obj.EnergyRemainingInOilcooler

            Me.InitialAirTemperatureWithHR = Obj.InitialAirTemperatureWithHR
            Me.InitialAirTemperatureInAftercoolerWithHR = Obj.InitialAirTemperatureInAftercoolerWithHR
            Me.InitialAirTemperatureInIntercoolerWithHR = Obj.InitialAirTemperatureInIntercoolerWithHR
            Me.FinalAirTemperatureWithHR = Obj.FinalAirTemperatureWithHR
            Me.FinalAirTemperatureInAftercoolerWithHR = Obj.FinalAirTemperatureInAftercoolerWithHR
            Me.FinalAirTemperatureInIntercoolerWithHR = Obj.FinalAirTemperatureInIntercoolerWithHR
            Me.InitialCoolingWaterTemperatureWithHR = New Temperature(Obj.InitialCoolingWaterTemperatureWithHR)
            Me.InitialCoolingWaterTemperatureInAftercoolerWithHR = New Temperature(Obj.InitialCoolingWaterTemperatureInAftercoolerWithHR)
            Me.InitialCoolingWaterTemperatureInIntercoolerWithHR = New Temperature(Obj.InitialCoolingWaterTemperatureInIntercoolerWithHR)
            Me.InitialCoolingWaterTemperatureInOilcoolerWithHR = New Temperature(Obj.InitialCoolingWaterTemperatureInOilcoolerWithHR)
            Me.FinalCoolingWaterTemperatureWithHR = New Temperature(Obj.FinalCoolingWaterTemperatureWithHR)
            Me.FinalCoolingWaterTemperatureInAftercoolerWithHR = Obj.FinalCoolingWaterTemperatureInAftercoolerWithHR
            Me.FinalCoolingWaterTemperatureInIntercoolerWithHR = Obj.FinalCoolingWaterTemperatureInIntercoolerWithHR
            Me.FinalCoolingWaterTemperatureInOilcoolerWithHR = Obj.FinalCoolingWaterTemperatureInOilcoolerWithHR
            Me.CoolingWaterAirFlowRate = New MassFlow(Obj.CoolingWaterAirFlowRate)
            Me.CoolingWaterAirFlowRateInAftercooler = New MassFlow(Obj.CoolingWaterAirFlowRateInAftercooler)
            Me.CoolingWaterAirFlowRateInIntercooler = New MassFlow(Obj.CoolingWaterAirFlowRateInIntercooler)
            Me.CoolingWaterAirFlowRateInOilcooler = New MassFlow(Obj.CoolingWaterAirFlowRateInOilcooler)
            ' LMTD is copied through the DeltaTemperature constructor, while TMax on the next line
            ' is a Decimal copied by value.
            Me.LMTD = New DeltaTemperature(Obj.LMTD)
            Me.TMax = Obj.TMax
            'Bis Ajout de la Reglette Offset Plus
            Me.FlowByPass = New MassFlow(Obj.FlowByPass)
            ' The flag is copied last. Together with the lists and CoolingType, this means each
            ' declared field gets a value from Obj.
            Me.Is_ToutFinal_HighterThan_TAfter = Obj.Is_ToutFinal_HighterThan_TAfter
        End If
    End Sub 'New

#End Region 'Constructors

#Region "Public methods"

    ''' <summary>
    ''' Sets every without-recovery figure to one number: the available loads, air and water
    ''' temperatures, air flow, oil temperatures and oil flow. The lists, CoolingType, the flag and
    ''' the with-recovery group are left as they are. For example, SetPotentialResults(0) gives
    ''' EnergyAvailable = New HeatLoad(0) and FinalCoolingWaterAirTemperatureWithoutHR = 0.
    ''' </summary>
    Public Sub SetPotentialResults(ByVal value As Decimal)
        Me.EnergyAvailable = New HeatLoad(value)
        Me.EnergyAvailableInAftercooler = New HeatLoad(value)
        Me.EnergyAvailableInIntercooler = New HeatLoad(value)
        Me.EnergyAvailableInOilcooler = New HeatLoad(value)
        Me.InitialAirTemperature = New Temperature(value)
        Me.InitialAirTemperatureInAftercooler = New Temperature(value)
        Me.InitialAirTemperatureInIntercooler = New Temperature(value)
        Me.InitialAirTemperatureInCentralizedAftercooler = New Temperature(value)
        Me.FinalAirTemperature = New Temperature(value)
        Me.FinalAirTemperatureInAftercooler = New Temperature(value)
        Me.FinalAirTemperatureInIntercooler = New Temperature(value)
        Me.FinalAirTemperatureInCentralizedAftercooler = New Temperature(value)
        Me.InitialCoolingWaterAirTemperatureWithoutHR = New Temperature(value)
        Me.InitialCoolingWaterAirTemperatureWithoutHRInAftercooler = New Temperature(value)
        Me.InitialCoolingWaterAirTemperatureWithoutHRInIntercooler = New Temperature(value)
        Me.InitialCoolingWaterAirTemperatureWithoutHRInOilcooler = New Temperature(value)
        Me.InitialCoolingWaterAirTemperatureWithoutHRInCentralizedAftercooler = New Temperature(value)
        ' This field and the centralized-aftercooler one four lines below are Decimals, so they
        ' take value directly, while the fields around them get a new unit object.
        Me.FinalCoolingWaterAirTemperatureWithoutHR = value
        Me.FinalCoolingWaterAirTemperatureWithoutHRInAftercooler = New Temperature(value)
        Me.FinalCoolingWaterAirTemperatureWithoutHRInIntercooler = New Temperature(value)
        Me.FinalCoolingWaterAirTemperatureWithoutHRInOilcooler = New Temperature(value)
        Me.FinalCoolingWaterAirTemperatureWithoutHRInCentralizedAftercooler = value
        Me.AirFlowRate = New MassFlow(value)
        Me.InitialOilTemperature = New Temperature(value)
        Me.OilReturnTemperature = New Temperature(value)
        ' The oil flow needs both a volume figure and a Density, and both are built from the same
        ' value. With 0, the flow is 0 at density 0.
        Me.OilFlowRate = New VolumeFlowLiquid(value, New Density(value))
    End Sub 'SetPotentialResults

    ''' <summary>
    ''' Sets every with-recovery figure to one number: recovery and remaining loads, air and water
    ''' temperatures, water flows, LMTD, TMax and FlowByPass. It touches none of the fields that
    ''' SetPotentialResults sets, so the two calls are independent.
    ''' </summary>
    Public Sub SetHeatRecoveryResults(ByVal value As Decimal)
        Me.HeatRecovery = New HeatLoad(value)
        Me.EnergyRemaining = New HeatLoad(value)
        ' The three per-cooler remaining energies and the six with-recovery air temperatures after
        ' them are Decimals, so each receives value unchanged.
        Me.EnergyRemainingInAftercooler = value
        Me.EnergyRemainingInIntercooler = value
        Me.EnergyRemainingInOilcooler = value
        Me.InitialAirTemperatureWithHR = value
        Me.InitialAirTemperatureInAftercoolerWithHR = value
        Me.InitialAirTemperatureInIntercoolerWithHR = value
        Me.FinalAirTemperatureWithHR = value
        Me.FinalAirTemperatureInAftercoolerWithHR = value
        Me.FinalAirTemperatureInIntercoolerWithHR = value
        Me.InitialCoolingWaterTemperatureWithHR = New Temperature(value)
        Me.InitialCoolingWaterTemperatureInAftercoolerWithHR = New Temperature(value)
        Me.InitialCoolingWaterTemperatureInIntercoolerWithHR = New Temperature(value)
        Me.InitialCoolingWaterTemperatureInOilcoolerWithHR = New Temperature(value)
        Me.FinalCoolingWaterTemperatureWithHR = New Temperature(value)
        Me.FinalCoolingWaterTemperatureInAftercoolerWithHR = value
        Me.FinalCoolingWaterTemperatureInIntercoolerWithHR = value
        Me.FinalCoolingWaterTemperatureInOilcoolerWithHR = value
        Me.CoolingWaterAirFlowRate = New MassFlow(value)
        Me.CoolingWaterAirFlowRateInAftercooler = New MassFlow(value)
        Me.CoolingWaterAirFlowRateInIntercooler = New MassFlow(value)
        Me.CoolingWaterAirFlowRateInOilcooler = New MassFlow(value)
        ' LMTD is reset to a DeltaTemperature of value, not computed. The formula in its remarks
        ' is not applied anywhere in this class.
        Me.LMTD = New DeltaTemperature(value)
        Me.TMax = value
        ' FlowByPass is the last field this method resets, and the last unit field that Equals
        ' compares.
        Me.FlowByPass = New MassFlow(value)

    End Sub 'SetHeatRecoveryResults

    ''' <summary>
    ''' Add an item in Equipments / Temperature equipments list.
    ''' </summary>
    ''' <param name="Name">Identifier of the Equipment</param>
    ''' <param name="Temperature">Temperature of the equipment</param>
    ''' <param name="EquipmentType">Type of the equipment</param>
    Public Sub AddStructEquipmentItem(ByVal Name As String, _
                                      ByVal Temperature As Decimal, _
                                      ByVal EquipmentType As BaseEquipmentType, _
                                      Optional ByVal StageIndex As Integer = -2)

        ' The list is a public field and can be set to Nothing from outside. It is created here
        ' before Add so the call never hits a Nothing list. Equals has no such guard and expects
        ' both lists to exist.
        If Me.Equipment_TemperatureList Is Nothing Then
            Me.Equipment_TemperatureList = New List(Of StructEquipmentTemperature)
        End If

        ' A new element is filled field by field from the arguments. When the caller omits
        ' StageIndex, the element gets the default of -2.
        Dim EquipementTemp As New StructEquipmentTemperature
        EquipementTemp.Name = Name
        EquipementTemp.Temperature = Temperature
        EquipementTemp.EquipmentType = EquipmentType
        EquipementTemp.StageIndex = StageIndex

        ' The method appends without checking for an existing entry with the same Name. Calling it
        ' twice with identical arguments stores two identical elements, and the count that Equals
        ' compares rises by two.
        Me.Equipment_TemperatureList.Add(EquipementTemp)
    End Sub

#End Region 'Public methods

#Region "Overrides methods"

    ''' <summary>
    ''' Both lists are left out of the hash, and any unit-typed field left as
    ''' Nothing makes this call throw NullReferenceException.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
        ' Each term comes from a field that Equals also compares, so two results that Equals
        ' accepts get the same hash, as long as each field type keeps its own Equals and
        ' GetHashCode consistent. With Xor, two fields whose hashes are equal cancel each other
        ' out. A result built by SetPotentialResults(0) and SetHeatRecoveryResults(0) therefore
        ' has many terms that drop out in pairs.
        Return Me.CoolingType.GetHashCode() Xor _
            Me.EnergyAvailable.GetHashCode() Xor _
            Me.EnergyAvailableInAftercooler.GetHashCode() Xor _
            Me.EnergyAvailableInIntercooler.GetHashCode() Xor _
            Me.EnergyAvailableInOilcooler.GetHashCode() Xor _
            Me.InitialAirTemperature.GetHashCode() Xor _
            Me.InitialAirTemperatureInAftercooler.GetHashCode() Xor _
            Me.InitialAirTemperatureInIntercooler.GetHashCode() Xor _
            Me.InitialAirTemperatureInCentralizedAftercooler.GetHashCode() Xor _
            Me.FinalAirTemperature.GetHashCode() Xor _
            Me.FinalAirTemperatureInAftercooler.GetHashCode() Xor _
            Me.FinalAirTemperatureInIntercooler.GetHashCode() Xor _
            Me.FinalAirTemperatureInCentralizedAftercooler.GetHashCode() Xor _
            Me.InitialCoolingWaterAirTemperatureWithoutHR.GetHashCode() Xor _
            Me.InitialCoolingWaterAirTemperatureWithoutHRInAftercooler.GetHashCode() Xor _
            Me.InitialCoolingWaterAirTemperatureWithoutHRInIntercooler.GetHashCode() Xor _
            Me.InitialCoolingWaterAirTemperatureWithoutHRInOilcooler.GetHashCode() Xor _
            Me.InitialCoolingWaterAirTemperatureWithoutHRInCentralizedAftercooler.GetHashCode() Xor _
            Me.FinalCoolingWaterAirTemperatureWithoutHR.GetHashCode() Xor _
            Me.FinalCoolingWaterAirTemperatureWithoutHRInAftercooler.GetHashCode() Xor _
            Me.FinalCoolingWaterAirTemperatureWithoutHRInIntercooler.GetHashCode() Xor _
            Me.FinalCoolingWaterAirTemperatureWithoutHRInOilcooler.GetHashCode() Xor _
            Me.FinalCoolingWaterAirTemperatureWithoutHRInCentralizedAftercooler.GetHashCode() Xor _
            Me.AirFlowRate.GetHashCode() Xor _
            Me.InitialOilTemperature.GetHashCode() Xor _
            Me.OilReturnTemperature.GetHashCode() Xor _
            Me.OilFlowRate.GetHashCode() Xor _
            Me.HeatRecovery.GetHashCode() Xor _
            Me.EnergyRemaining.GetHashCode() Xor _
            Me.EnergyRemainingInAftercooler.GetHashCode() Xor _
            Me.EnergyRemainingInIntercooler.GetHashCode() Xor _
            Me.EnergyRemainingInOilcooler.GetHashCode() Xor _
            Me.InitialAirTemperatureWithHR.GetHashCode() Xor _
            Me.InitialAirTemperatureInAftercoolerWithHR.GetHashCode() Xor _
            Me.InitialAirTemperatureInIntercoolerWithHR.GetHashCode() Xor _
            Me.FinalAirTemperatureWithHR.GetHashCode() Xor _
            Me.FinalAirTemperatureInAftercoolerWithHR.GetHashCode() Xor _
            Me.FinalAirTemperatureInIntercoolerWithHR.GetHashCode() Xor _
            Me.InitialCoolingWaterTemperatureWithHR.GetHashCode() Xor _
            Me.InitialCoolingWaterTemperatureInAftercoolerWithHR.GetHashCode() Xor _
            Me.InitialCoolingWaterTemperatureInIntercoolerWithHR.GetHashCode() Xor _
            Me.InitialCoolingWaterTemperatureInOilcoolerWithHR.GetHashCode() Xor _
            Me.FinalCoolingWaterTemperatureWithHR.GetHashCode() Xor _
            Me.FinalCoolingWaterTemperatureInAftercoolerWithHR.GetHashCode() Xor _
            Me.FinalCoolingWaterTemperatureInIntercoolerWithHR.GetHashCode() Xor _
            Me.FinalCoolingWaterTemperatureInOilcoolerWithHR.GetHashCode() Xor _
            Me.CoolingWaterAirFlowRate.GetHashCode() Xor _
            Me.CoolingWaterAirFlowRateInAftercooler.GetHashCode() Xor _
            Me.CoolingWaterAirFlowRateInIntercooler.GetHashCode() Xor _
            Me.CoolingWaterAirFlowRateInOilcooler.GetHashCode() Xor _
            Me.LMTD.GetHashCode() Xor _
            Me.TMax.GetHashCode() Xor _
            Me.FlowByPass.GetHashCode() Xor _
            Me.Is_ToutFinal_HighterThan_TAfter.GetHashCode()
    End Function 'GetHashCode

#Region " IEquatable "

    ''' <summary>
    ''' Checks the fields in a fixed order and returns False at the first mismatch: CoolingType,
    ''' then the two lists, then each numeric field in declaration order. Any unit-typed field left
    ''' as Nothing on this side throws NullReferenceException when its Equals is called.
    ''' </summary>
    Public Overloads Function Equals(other As CoolingSystemResults) As Boolean Implements IEquatable(Of CoolingSystemResults).Equals

        ' A Nothing argument is unequal without any field being read, so x.Equals(Nothing) returns
        ' False instead of throwing.
        If (other Is Nothing) Then
            Return False
        ElseIf (Not Me.CoolingType.Equals(other.CoolingType)) Then
            Return False
        Else

            ' The list check compares counts first, then only whether each of this object's items
            ' occurs somewhere in the other list, ignoring order. For example, with ("A","A","B")
            ' here and ("A","B","B") there, both counts are 3 and every item is found, so this
            ' step passes.
            If Not Me.EquipmentNotRequiredList.Count.Equals(other.EquipmentNotRequiredList.Count) Then
                Return False
            Else
                For Each item In EquipmentNotRequiredList
                    ' Contains compares the string items with string equality, which is
                    ' case-sensitive, so "Pump" and "pump" count as different entries.
                    If Not other.EquipmentNotRequiredList.Contains(item) Then
                        Return False
                    End If
                Next
            End If

            ' The same count-then-membership test is applied to the temperature entries. Contains
            ' uses the element type's default equality comparer, so an entry matches only when
            ' that comparer treats every part of it as equal.
            If Not Me.Equipment_TemperatureList.Count.Equals(other.Equipment_TemperatureList.Count) Then
                Return False
            Else
                For Each item In Equipment_TemperatureList
                    If Not other.Equipment_TemperatureList.Contains(item) Then
                        Return False
                    End If
                Next
            End If

            ' The unit-typed fields are compared through each type's own Equals. How close two
            ' values must be to count as equal is decided by those types, not by this class.
            If Not Me.EnergyAvailable.Equals(other.EnergyAvailable) Then
                Return False
            ElseIf Not Me.EnergyAvailableInAftercooler.Equals(other.EnergyAvailableInAftercooler) Then
                Return False
            ElseIf Not Me.EnergyAvailableInIntercooler.Equals(other.EnergyAvailableInIntercooler) Then
                Return False
            ElseIf Not Me.EnergyAvailableInOilcooler.Equals(other.EnergyAvailableInOilcooler) Then
                Return False
            ElseIf Not Me.InitialAirTemperature.Equals(other.InitialAirTemperature) Then
                Return False
            ElseIf Not Me.InitialAirTemperatureInAftercooler.Equals(other.InitialAirTemperatureInAftercooler) Then
                Return False
            ElseIf Not Me.InitialAirTemperatureInIntercooler.Equals(other.InitialAirTemperatureInIntercooler) Then
                Return False
            ElseIf Not Me.InitialAirTemperatureInCentralizedAftercooler.Equals(other.InitialAirTemperatureInCentralizedAftercooler) Then
                Return False
            ElseIf Not Me.FinalAirTemperature.Equals(other.FinalAirTemperature) Then
                Return False
            ElseIf Not Me.FinalAirTemperatureInAftercooler.Equals(other.FinalAirTemperatureInAftercooler) Then
                Return False
            ElseIf Not Me.FinalAirTemperatureInIntercooler.Equals(other.FinalAirTemperatureInIntercooler) Then
                Return False
            ElseIf Not Me.FinalAirTemperatureInCentralizedAftercooler.Equals(other.FinalAirTemperatureInCentralizedAftercooler) Then
                Return False
            ElseIf Not Me.InitialCoolingWaterAirTemperatureWithoutHR.Equals(other.InitialCoolingWaterAirTemperatureWithoutHR) Then
                Return False
            ElseIf Not Me.InitialCoolingWaterAirTemperatureWithoutHRInAftercooler.Equals(other.InitialCoolingWaterAirTemperatureWithoutHRInAftercooler) Then
                Return False
            ElseIf Not Me.InitialCoolingWaterAirTemperatureWithoutHRInIntercooler.Equals(other.InitialCoolingWaterAirTemperatureWithoutHRInIntercooler) Then
                Return False
            ElseIf Not Me.InitialCoolingWaterAirTemperatureWithoutHRInOilcooler.Equals(other.InitialCoolingWaterAirTemperatureWithoutHRInOilcooler) Then
                Return False
            ElseIf Not Me.InitialCoolingWaterAirTemperatureWithoutHRInCentralizedAftercooler.Equals(other.InitialCoolingWaterAirTemperatureWithoutHRInCentralizedAftercooler) Then
                Return False
            ElseIf Not Me.FinalCoolingWaterAirTemperatureWithoutHR.Equals(other.FinalCoolingWaterAirTemperatureWithoutHR) Then
                Return False
            ElseIf Not Me.FinalCoolingWaterAirTemperatureWithoutHRInAftercooler.Equals(other.FinalCoolingWaterAirTemperatureWithoutHRInAftercooler) Then
                Return False
            ElseIf Not Me.FinalCoolingWaterAirTemperatureWithoutHRInIntercooler.Equals(other.FinalCoolingWaterAirTemperatureWithoutHRInIntercooler) Then
                Return False
            ElseIf Not Me.FinalCoolingWaterAirTemperatureWithoutHRInOilcooler.Equals(other.FinalCoolingWaterAirTemperatureWithoutHRInOilcooler) Then
                Return False
            ElseIf Not Me.FinalCoolingWaterAirTemperatureWithoutHRInCentralizedAftercooler.Equals(other.FinalCoolingWaterAirTemperatureWithoutHRInCentralizedAftercooler) Then
                Return False
            ElseIf Not Me.AirFlowRate.Equals(other.AirFlowRate) Then
                Return False
            ElseIf Not Me.InitialOilTemperature.Equals(other.InitialOilTemperature) Then
                Return False
            ElseIf Not Me.OilReturnTemperature.Equals(other.OilReturnTemperature) Then
                Return False
            ElseIf Not Me.OilFlowRate.Equals(other.OilFlowRate) Then
                Return False
            ElseIf Not Me.HeatRecovery.Equals(other.HeatRecovery) Then
                Return False
            ElseIf Not Me.EnergyRemaining.Equals(other.EnergyRemaining) Then
                Return False
            ElseIf Not Me.EnergyRemainingInAftercooler.Equals(other.EnergyRemainingInAftercooler) Then
                Return False
            ElseIf Not Me.EnergyRemainingInIntercooler.Equals(other.EnergyRemainingInIntercooler) Then
                Return False
            ElseIf Not Me.EnergyRemainingInOilcooler.Equals(other.EnergyRemainingInOilcooler) Then
                Return False
            ElseIf Not Me.InitialAirTemperatureWithHR.Equals(other.InitialAirTemperatureWithHR) Then
                Return False
            ElseIf Not Me.InitialAirTemperatureInAftercoolerWithHR.Equals(other.InitialAirTemperatureInAftercoolerWithHR) Then
                Return False
            ElseIf Not Me.InitialAirTemperatureInIntercoolerWithHR.Equals(other.InitialAirTemperatureInIntercoolerWithHR) Then
                Return False
            ElseIf Not Me.FinalAirTemperatureWithHR.Equals(other.FinalAirTemperatureWithHR) Then
                Return False
            ElseIf Not Me.FinalAirTemperatureInAftercoolerWithHR.Equals(other.FinalAirTemperatureInAftercoolerWithHR) Then
                Return False
            ElseIf Not Me.FinalAirTemperatureInIntercoolerWithHR.Equals(other.FinalAirTemperatureInIntercoolerWithHR) Then
                Return False
            ElseIf Not Me.InitialCoolingWaterTemperatureWithHR.Equals(other.InitialCoolingWaterTemperatureWithHR) Then
                Return False
            ElseIf Not Me.InitialCoolingWaterTemperatureInAftercoolerWithHR.Equals(other.InitialCoolingWaterTemperatureInAftercoolerWithHR) Then
                Return False
            ElseIf Not Me.InitialCoolingWaterTemperatureInIntercoolerWithHR.Equals(other.InitialCoolingWaterTemperatureInIntercoolerWithHR) Then
                Return False
            ElseIf Not Me.InitialCoolingWaterTemperatureInOilcoolerWithHR.Equals(other.InitialCoolingWaterTemperatureInOilcoolerWithHR) Then
                Return False
            ElseIf Not Me.FinalCoolingWaterTemperatureWithHR.Equals(other.FinalCoolingWaterTemperatureWithHR) Then
                Return False
            ElseIf Not Me.FinalCoolingWaterTemperatureInAftercoolerWithHR.Equals(other.FinalCoolingWaterTemperatureInAftercoolerWithHR) Then
                Return False
            ElseIf Not Me.FinalCoolingWaterTemperatureInIntercoolerWithHR.Equals(other.FinalCoolingWaterTemperatureInIntercoolerWithHR) Then
                Return False
            ElseIf Not Me.FinalCoolingWaterTemperatureInOilcoolerWithHR.Equals(other.FinalCoolingWaterTemperatureInOilcoolerWithHR) Then
                Return False
            ElseIf Not Me.CoolingWaterAirFlowRate.Equals(other.CoolingWaterAirFlowRate) Then
                Return False
            ElseIf Not Me.CoolingWaterAirFlowRateInAftercooler.Equals(other.CoolingWaterAirFlowRateInAftercooler) Then
                Return False
            ElseIf Not Me.CoolingWaterAirFlowRateInIntercooler.Equals(other.CoolingWaterAirFlowRateInIntercooler) Then
                Return False
            ElseIf Not Me.CoolingWaterAirFlowRateInOilcooler.Equals(other.CoolingWaterAirFlowRateInOilcooler) Then
                Return False
            ElseIf Not Me.LMTD.Equals(other.LMTD) Then
                ' TMax and the flag after FlowByPass are compared by value. Reaching the final
                ' Else means every earlier test matched, and only then does the method return
                ' True.
                Return False
            ElseIf Not Me.TMax.Equals(other.TMax) Then
                Return False
            ElseIf Not Me.FlowByPass.Equals(other.FlowByPass) Then             'Bis Ajout de la Reglette Offset Plus
                Return False
            ElseIf Not Me.Is_ToutFinal_HighterThan_TAfter.Equals(other.Is_ToutFinal_HighterThan_TAfter) Then
                Return False
            Else
                ' Returns True only after CoolingType, both lists and each numeric field have
                ' matched, so two objects built by the parameterless constructor compare equal.
                Return True
            End If
        End If

    End Function

#End Region 'IEquatable

#End Region 'Overrides methods

End Class 'CoolingSystemResults
End Namespace
