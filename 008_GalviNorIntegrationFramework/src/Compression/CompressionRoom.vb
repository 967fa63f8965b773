' Option Strict Off lets this code use implicit narrowing conversions and late binding without
' explicit casts. The class manages a room of compressed-air equipment (compressors, centralized
' aftercoolers and cooling systems), along with an optional controller and a set of heat-recovery
' streams. CalculateRoom and CalculateEquipment route each piece of equipment by type to a
' calculation method, and CalculateRoom writes the result back onto the equipment.
' CalculateCompressor memoizes its results in marrCache. The cache key combines the function name,
' the equipment name and a hash of the compressor, its per-stage cooling flow rates and the
' controller's general information. CleanUpCache discards those entries by name.
Option Strict Off

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Units
Imports GalviNor.Util

Namespace Compression
<Serializable()> _
Partial Public Class CompressionRoom
    Inherits AEquipmentRoom

#Region "Constants"

    ''' <summary>
    ''' Cache function keys: CalculateCompressor stores under the first and CleanUpCache removes by
    ''' both, so the strings used for storing and removing must stay identical for an entry to be
    ''' cleared.
    ''' </summary>
    Private Const FUNCTION_NAME_COMPRESSOR As String = "CalculateCompressor"
    Private Const FUNCTION_NAME_COOLINGSYSTEM As String = "CalculateCoolingSystemResults"

    'Error Message Code
    Private Const STR_HOUR_OPERATION_INVALID As Integer = 1014
    ''' <summary>
    ''' Numeric message codes. Most of them come in pairs, one for a value outside its expected
    ''' range and one for an invalid value of the same input.
    ''' </summary>
    Private Const STR_OIL_COOLER As Integer = 2062
    Private Const STR_COMPRESSOR_CAPACITY_OUTSIDE_EXPECTED_RANGE_OPERATION As Integer = 2104
    Private Const STR_COMPRESSOR_CAPACITY_INVALID As Integer = 2105
    Private Const STR_AVERAGE_LOAD_OUTSIDE_EXPECTED_RANGE_OPERATION As Integer = 2106
    Private Const STR_AVERAGE_LOAD_INVALID As Integer = 2107
    Private Const STR_OPERATING_HOURS_OUTSIDE_EXPECTED_RANGE_OPERATION As Integer = 2108
    Private Const STR_COMPRESSOR_DISCHARGE_TEMP_OUTSIDE_EXPECTED_RANGE_OPERATION As Integer = 2120
    Private Const STR_COMPRESSOR_DISCHARGE_TEMP_INVALID As Integer = 2121
    Private Const STR_MOTOR_EFFICIENCY_OUTSIDE_EXPECTED_RANGE_OPERATION As Integer = 2129
    Private Const STR_MOTOR_EFFICIENCY_INVALID As Integer = 2130
    Private Const STR_MOTOR_SIZE_OUTSIDE_EXPECTED_RANGE_OPERATION As Integer = 2131
    Private Const STR_MOTOR_SIZE_INVALID As Integer = 2132
    Private Const STR_COMPRESSOR_DISCHARGE_PRESSURE_OUTSIDE_EXPECTED_RANGE_OPERATION As Integer = 2137
    Private Const STR_COMPRESSOR_DISCHARGE_PRESSURE_INVALID As Integer = 2139

    ''' <summary>
    ''' Further message codes; the names STR_BRACKET_INTER and STR_FOR are kept as they stand.
    ''' </summary>
    Private Const STR_BRACKET_INTER As Integer = 3117
    Private Const STR_MOLAR_MASS_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 3204
    Private Const STR_MOLAR_MASS_INVALID As Integer = 3205
    Private Const STR_SPECIFIC_HEAT_RATIO_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 3206
    Private Const STR_SPECIFIC_HEAT_RATIO_INVALID As Integer = 3207
    Private Const STR_INITIAL_PRESSURE_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 3208
    Private Const STR_INITIAL_PRESSURE_MUST_BE_LOWER_THAN_COMPRESSED_AIR_PRESSURE As Integer = 3209
    Private Const STR_INITIAL_PRESSURE_INVALID As Integer = 3210
    Private Const STR_MOTOR_SIZE_TOO_SMALL_OR_COMPRESSOR_EFFICIENCY_TOO_LOW As Integer = 3211
    Private Const STR_PERCENTAGE_TIME_STOP_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 3212
    Private Const STR_PERCENTAGE_TIME_STOP_INVALID As Integer = 3213
    Private Const STR_POLYTROPIC_EFFICIENCY_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 3214
    Private Const STR_POLYTROPIC_EFFICIENCY_INVALID As Integer = 3215
    Private Const STR_INITIAL_AIR_GAS_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 3216
    Private Const STR_INITIAL_AIR_GAS_TEMP_INVALID As Integer = 3217
    Private Const STR_PRESSURE_DROP_IN_INTERCOOLERS_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 3218
    Private Const STR_PRESSURE_DROP_IN_INTERCOOLERS_INVALID As Integer = 3219
    Private Const STR_TEMP_AFTER_INTERCOOLERS_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 3220
    Private Const STR_TEMP_AFTER_INTERCOOLERS_INVALID As Integer = 3221
    Private Const STR_TEMP_AFTER_AFTERCOOLER_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 3222
    Private Const STR_TEMP_AFTER_AFTERCOOLER_INVALID As Integer = 3223
    Private Const STR_MECHANICAL_LOSSES_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 3224
    Private Const STR_MECHANICAL_LOSSES_INVALID As Integer = 3225
    Private Const STR_OIL_RETURN_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 3226
    Private Const STR_OIL_RETURN_TEMP_INVALID As Integer = 3227
    Private Const STR_BLOWOFF_LOAD_PERCENTAGE_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 3228
    Private Const STR_BLOWOFF_LOAD_PERCENTAGE_INVALID As Integer = 3229
    Private Const STR_PRESSURE_DROP_IN_INLET_FILTER_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 3230
    Private Const STR_PRESSURE_DROP_IN_INLET_FILTER_INVALID As Integer = 3231
    Private Const STR_COMPRESSIBILITY_FACTOR_OUTSIDE_EXPECTED_RANGE_OPERATION As Integer = 3232
    Private Const STR_COMPRESSIBILITY_FACTOR_INVALID As Integer = 3233
    Private Const STR_UNREGULATED_AIR_USAGE_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 3234
    Private Const STR_UNREGULATED_AIR_USAGE_INVALID As Integer = 3235
    Private Const STR_REGULATED_AIR_USAGE_REDUCTION_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 3236
    Private Const STR_REGULATED_AIR_USAGE_REDUCTION_INVALID As Integer = 3237
    Private Const STR_AIR_LEAK_REDUCTION_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 3238
    Private Const STR_AIR_LEAK_REDUCTION_INVALID As Integer = 3239
    Private Const STR_COMPRESSOR_CAPACITY_TOO_SMALL_OR_AVERAGE_LOAD_TOO_LOW As Integer = 3240
    Private Const STR_AVERAGE_LOAD_NEGATIVE_BECAUSE_REGULATED_AIR_USAGE_REDUCTION_OR_AIR_LEAK_REDUCTION_TOO_HIGH As Integer = 3241
    Private Const STR_AVERAGE_AIR_LEAK_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 3242
    Private Const STR_AVERAGE_AIR_LEAK_INVALID As Integer = 3243
    Private Const STR_FOR As Integer = 3244
    Private Const STR_TIN_COOLING_WATER_AIR_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 3245
    Private Const STR_COMPRESSED_AIR_TEMP_AFTER_AFTERCOOLERS As Integer = 3246
    Private Const STR_OIL_RETURN_TEMP_SMALL As Integer = 3247
    Private Const STR_COMPRESSED_AIR_TEMP_AFTER_INTERCOOLERS As Integer = 3248
    Private Const STR_TIN_COOLING_WATER_AIR_MUST_BE_LOWER As Integer = 3249
    Private Const STR_TIN_COOLING_WATER_AIR_INVALID As Integer = 3250
    Private Const STR_TOUT_COOLING_WATER_AIR_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 3251
    Private Const STR_TOUT_COOLING_WATER_AIR_INVALID As Integer = 3252
    Private Const STR_TIN_COOLING_WATER_AIR_MUST_BE_LOWER_TOUT_COOLING_WATER_AIR As Integer = 3253
    Private Const STR_BUILDING_HEATING_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 3254
    Private Const STR_BUILDING_HEATING_INVALID As Integer = 3255
    Private Const STR_COMBUSTION_AIR_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 3256
    Private Const STR_COMBUSTION_AIR_INVALID As Integer = 3257
    Private Const STR_THE_SUM_BUILDING_HEATING_AND_COMBUSTION_AIR_MUST_BE_LOWER_THAN_100 As Integer = 3258
    Private Const STR_DELTA_TMIN_HX_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 3259
    Private Const STR_DELTA_TMIN_HX_INVALID As Integer = 3260
    Private Const STR_INIT_COOLING_WATER_AIR_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 3261
    Private Const STR_INIT_COOLING_WATER_AIR_INVALID As Integer = 3262
    Private Const STR_COMPRESSOR_COUND_NOT_PROPERLY_COOLED_WITH_CURRENT_STREAM As Integer = 3263
    Private Const STR_INIT_STREAM_TEMP_TOO_HIGH_TO_PROPERLY_COOL_THE_COMPRESSOR As Integer = 3264
    Private Const STR_TMAX_COOLING_WATER_AIR_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 3265
    Private Const STR_TMAX_COOLING_WATER_AIR_INVALID As Integer = 3266
    Private Const STR_COMPRESSED_AIR_TEMP_AFTER_CENTRALIZED_AFTERCOOLER_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 3267
    Private Const STR_INITIAL_AIR_GAS_MUST_BE_LOWER_THAN_COMPRESSOR_DISCHARGE_TEMP As Integer = 3268
    Private Const STR_A_DIRECT_COOLING_SYSTEM_COOLED_WITH_AIR_CAN_NOT_BE_LINK_TO_STREAM As Integer = 3269

#End Region

#Region " Members "

    ''' <summary>
    ''' Backing list for Equipments. It is typed as CompressionEquipments, so the Equipments setter
    ''' must cast any list it is given into this type.
    ''' </summary>
    Private marrEquipments As CompressionEquipments
    ''' <summary>
    ''' Heat-recovery streams linked to the room. They are excluded from XML serialization through
    ''' the property's XmlIgnore.
    ''' </summary>
    Private mcolStreams As HeatRecoveryStreams
    ''' <summary>
    ''' Controller whose MainController.GeneralInformations hash is mixed into the compressor cache
    ''' key. When it is Nothing, that part of the key is skipped.
    ''' </summary>
    Private mCompressedAirController As CompressionController

    ''' <summary>
    ''' Result cache keyed by (function name, equipment name, hash). Because it has a field
    ''' initializer, every constructor, including the copying one, starts with an empty cache.
    ''' </summary>
    Private marrCache As New CachedValue(Of Object)()

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Creates an unnamed room by chaining to the Name constructor with an empty string.
    ''' </summary>
    Public Sub New()
        Me.New("")
    End Sub

    ''' <summary>
    ''' Builds an unnamed room and then attaches the given controller. The controller must be
    ''' assigned after chaining, because the Name constructor does not set it.
    ''' </summary>
    Public Sub New(ByRef CompressedAirController As CompressionController)
        Me.New("")
        Me.mCompressedAirController = CompressedAirController
    End Sub

    ''' <summary>
    ''' Base constructor path: it tags the room as COMPRESSEDAIRROOM and starts with an empty
    ''' equipment list.
    ''' </summary>
    Public Sub New(ByVal Name As String)
        MyBase.New(Name)
        EquipmentType = BaseEquipmentType.COMPRESSEDAIRROOM
        marrEquipments = New CompressionEquipments
    End Sub

    ''' <summary>
    ''' Accepts a general room but requires it to be a CompressionRoom at run time. DirectCast
    ''' throws InvalidCastException for any other room type.
    ''' </summary>
    Public Sub New(ByVal EquipmentRoom As BaseEquipmentRoom)
        Me.New(DirectCast(EquipmentRoom, CompressionRoom))
    End Sub

    ''' <summary>
    ''' Copy constructor. It shares the source's controller, then rebuilds the equipment list by
    ''' copying each item through its own type's constructor, so the two rooms do not hold the same
    ''' equipment instances in their lists.
    ''' </summary>
    Public Sub New(ByVal CompressedAirRoom As CompressionRoom)
        MyBase.New(CompressedAirRoom)
        EquipmentType = BaseEquipmentType.COMPRESSEDAIRROOM
        mCompressedAirController = CompressedAirRoom.mCompressedAirController
        marrEquipments = New CompressionEquipments

        ' Only items whose EquipmentType tag and run-time type both match one of the three cases
        ' are copied. Any other equipment, or an item whose tag and class disagree, is silently
        ' left out of the copy.
        For Each Eq As BaseEquipment In CompressedAirRoom.Equipments

            Select Case Eq.EquipmentType
                Case BaseEquipmentType.COMPRESSORCOMPRESSEDAIR
                    If TypeOf Eq Is Compressor Then
                        Dim scom As Compressor = New Compressor(Eq)
                        marrEquipments.Add(scom)
                    End If
                Case BaseEquipmentType.CENTRALIZEDAFTERCOOLER
                    If TypeOf Eq Is CentralizedAftercooler Then
                        Dim scom As CentralizedAftercooler = New CentralizedAftercooler(Eq)
                        marrEquipments.Add(scom)
                    End If
                Case BaseEquipmentType.COOLINGSYSTEM
                    If TypeOf Eq Is CoolingSystem Then
                        Dim scop As CoolingSystem = New CoolingSystem(Eq)
                        marrEquipments.Add(scop)
                    End If
            End Select
        Next
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Overrides the base list property. The setter's CType raises InvalidCastException when the
    ''' value is a BaseEquipmentList that is not a CompressionEquipments; Nothing is accepted.
    ''' </summary>
    Public Overrides Property Equipments() As BaseEquipmentList
        Get
            Return marrEquipments
        End Get
        Set(ByVal value As BaseEquipmentList)
            marrEquipments = CType(value, CompressionEquipments)
        End Set
    End Property

    ''' <summary>
    ''' Excluded from XML serialization, so a deserialized room has no controller until one is
    ''' assigned.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()>
    Public Property CompressedAirController() As CompressionController
        Get
            Return mCompressedAirController
        End Get
        Set(ByVal value As CompressionController)
            mCompressedAirController = value
        End Set
    End Property

    <Xml.Serialization.XmlIgnore()>
    Public Property Streams() As HeatRecoveryStreams
        Get
            Return mcolStreams
        End Get
        Set(ByVal Value As HeatRecoveryStreams)
            mcolStreams = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Picks a type-test delegate for the requested equipment type and collects the names of the
    ''' items that pass it. For types not listed, the filter stays Nothing, and the result depends
    ''' on how Filter treats a missing filter.
    ''' </summary>
    Public Overrides Function GetEquipmentNames(ByVal EquipmentType As BaseEquipmentType) As List(Of String)
        Dim oFilterFunction As BaseList(Of BaseEquipment).FilterFunction = Nothing
        Select Case EquipmentType
            Case BaseEquipmentType.COMPRESSORCOMPRESSEDAIR
                oFilterFunction = New BaseList(Of BaseEquipment).FilterFunction(AddressOf Compressor.IsCompressor)
            Case BaseEquipmentType.COOLINGSYSTEM
                oFilterFunction = New BaseList(Of BaseEquipment).FilterFunction(AddressOf CoolingSystem.IsCoolingSystem)
            Case BaseEquipmentType.CENTRALIZEDAFTERCOOLER
                oFilterFunction = New BaseList(Of BaseEquipment).FilterFunction(AddressOf CentralizedAftercooler.IsCentralizedAftercooler)
        End Select

        Dim oResults As New List(Of String)
        For Each equipment As BaseEquipment In marrEquipments.Filter(oFilterFunction)
            oResults.Add(equipment.Name)
        Next

        ' Sorts with the default string comparer, so names come back in alphabetical order
        ' regardless of their order in the list. A new list is built on each call, so callers may
        ' modify it freely.
        oResults.Sort()

        Return oResults
    End Function

    ''' <summary>
    ''' Shortcut for the sorted names of all compressors in the room.
    ''' </summary>
    Public Function GetCompressorsNames() As List(Of String)
        Return GetEquipmentNames(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR)
    End Function

    Public Function GetCentralizedAftercoolersNames() As List(Of String)
        Return GetEquipmentNames(BaseEquipmentType.CENTRALIZEDAFTERCOOLER)
    End Function

    Public Function GetCoolingSystemsNames() As List(Of String)
        Return GetEquipmentNames(BaseEquipmentType.COOLINGSYSTEM)
    End Function

#Region "Calculations"

    ''' <summary>
    ''' Recalculates compressors and cooling systems and stores each result on its equipment object.
    ''' Centralized aftercoolers match no case here and are not recalculated by this method.
    ''' </summary>
    Public Overrides Sub CalculateRoom()

        For Each oEq As BaseEquipment In marrEquipments
            Dim sw As Boolean = True
            ' Select Case True idiom: the first Case whose TypeOf test is True runs, so each item
            ' is handled at most once.
            Select Case sw
                Case TypeOf oEq Is Compressor
                    DirectCast(oEq, Compressor).CompressorResults = CalculateCompressor(oEq.Name)
                Case TypeOf oEq Is CoolingSystem
                    DirectCast(oEq, CoolingSystem).CoolingSystemResults = CalculateCoolingSystemResults(oEq.Name)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Dispatches a calculation by type, for example COOLINGSYSTEM goes to
    ''' CalculateCoolingSystemResults(Name). For any other type it returns Nothing. Unlike
    ''' CalculateRoom, it does not store the result on the equipment.
    ''' </summary>
    Public Overrides Function CalculateEquipment(ByVal Name As String, ByVal Type As BaseEquipmentType) As IEquipmentResults
        Dim ret As IEquipmentResults = Nothing

        Select Case Type
            Case BaseEquipmentType.COMPRESSORCOMPRESSEDAIR
                ret = CalculateCompressor(Name)
            Case BaseEquipmentType.COOLINGSYSTEM
                ret = CalculateCoolingSystemResults(Name)
            Case BaseEquipmentType.CENTRALIZEDAFTERCOOLER
                ret = CalculateCentralizedAftercoolerResults(Name)
        End Select

        Return ret
    End Function

    ''' <summary>
    ''' Drops the cached result for one piece of equipment so the next calculation recomputes it.
    ''' Unknown names and aftercoolers are ignored, because only compressors and cooling systems
    ''' have cache entries.
    ''' </summary>
    Public Overrides Sub CleanUpCache(ByVal EquipmentName As String)
        Dim eq As BaseEquipment = Me.marrEquipments.Find(EquipmentName)
        If eq Is Nothing Then
            Return
        End If

        If TypeOf eq Is Compressor Then
            Me.marrCache.Remove(FUNCTION_NAME_COMPRESSOR, EquipmentName)
        ElseIf TypeOf eq Is CoolingSystem Then
            Me.marrCache.Remove(FUNCTION_NAME_COOLINGSYSTEM, EquipmentName)
        End If
    End Sub

    ''' <summary>
    ''' Computes, or returns from the cache, the full result set of one compressor. A blank name, or
    ''' a name that does not refer to a compressor, returns a new empty result instead of throwing.
    ''' </summary>
    Private Function CalculateCompressor(ByVal Name As String) As CompressorResults
        If IsNullOrEmptyString(Name) Then
            Return New CompressorResults(Nothing, True)
        End If

        ' Find the object.
        Dim oEq As BaseEquipment = marrEquipments.Find(Name)
        If Not TypeOf oEq Is Compressor Then
            Return New CompressorResults(Nothing, True)
        End If

        Dim oCompressor As Compressor = DirectCast(oEq, Compressor)

        ' Builds the cache key hash by XOR-ing the compressor's hash with the hash of each stage's
        ' cooling water or air flow rate, and then with the controller's general information. A
        ' change in any of these gives a different key.
        Dim hash As Integer = oCompressor.GetHashCode()
        For Each Key As String In oCompressor.CompressorStage.Keys
            hash = hash Xor CoolingWaterOrAirFlowRate(oCompressor, oCompressor.CompressorStage.Item(Key), Key).GetHashCode()
        Next

        If mCompressedAirController IsNot Nothing Then
            hash = hash Xor mCompressedAirController.MainController.GeneralInformations.GetHashCode()
        End If

        Dim value As Object = marrCache.GetValue(FUNCTION_NAME_COMPRESSOR, Name, hash)
        ' TypeOf is False for Nothing, so a cache miss falls through to a full calculation.
        If TypeOf value Is CompressorResults Then
            Dim res As CompressorResults = DirectCast(value, CompressorResults)
            If res IsNot Nothing Then
                Return res
            End If
        End If

        ' When inputs fail validation, the compressor's stored results are set to -1 and a copy of
        ' them is returned. Nothing is cached in this case, so the next call validates again.
        If Not DirectCast(oEq, Compressor).AreInputValid Then
            DirectCast(oEq, Compressor).CompressorResults.SetAllResults(-1)
            Return New CompressorResults(oCompressor.CompressorResults, True)
        End If

        ' Starts from a copy of the previous results when there are any, so fields this method
        ' does not recompute keep their earlier values.
        Dim oResult As New CompressorResults
        If oCompressor.CompressorResults IsNot Nothing Then
            oResult = New CompressorResults(oCompressor.CompressorResults, True)
        End If

        ' Stages are updated before they are copied into the result, so the snapshot reflects the
        ' current inputs. Reversing these two lines would store stale stage data.
        UpdateCompressorStages(oCompressor)
        oResult.CompressorStage = New CompressorStageSortedList(oCompressor.CompressorStage, True)

        ' AirDelivery and AverageAirDeliveryKgS are both set from the same AirFlowrate value in
        ' kilograms per second.
        oResult.AirDelivery = New MassFlow(AirFlowrate(oCompressor), MassFlow.Unit.KiloPerSecond)
        oResult.AverageAirDeliveryKgS = New MassFlow(AirFlowrate(oCompressor), MassFlow.Unit.KiloPerSecond)
        oResult.FullLoadAirDeliveryKgS = New MassFlow(FullLoadAirDeliveryKgS(oCompressor), MassFlow.Unit.KiloPerSecond)

        ' Gas density at discharge conditions, from the discharge pressure, the molar mass and the
        ' temperature after the aftercooler. Together with the mole count it turns the average and
        ' full-load discharge flows into cfm.
        Dim oDensity As Density = New Density(Density.GenerateGasDensity(oCompressor.DischargePressure, oCompressor.MolarMass.Value(MolecularWeight.Unit.GramPerMol), oCompressor.TemperatureAfterAftercooler))
        Dim numberOfMol As Decimal = CalculateNumberOfMol(oDensity.Value(Density.Unit.KiloPerCubicMeter), CompressorAverageFlowDischargePressure(oCompressor), oCompressor.MolarMass.Value(MolecularWeight.Unit.GramPerMol))
        oResult.AverageAirDeliveryCFM = New VolumeFlowGas(CompressorAverageFlowDischargePressure(oCompressor), oDensity, oCompressor.MolarMass, numberOfMol, VolumeFlowGas.Unit.cfm)
        numberOfMol = CalculateNumberOfMol(oDensity.Value(Density.Unit.KiloPerCubicMeter), CompressorCapacityDischargePressure(oCompressor), oCompressor.MolarMass.Value(MolecularWeight.Unit.GramPerMol))
        oResult.FullLoadAirDeliveryCFM = New VolumeFlowGas(CompressorCapacityDischargePressure(oCompressor), oDensity, oCompressor.MolarMass, numberOfMol, VolumeFlowGas.Unit.cfm)
        ' For oil-injected screw compressors, the discharge temperature is the value entered on
        ' the compressor. For all other types it is the computed average discharge temperature in
        ' Celsius.
        If oCompressor.Type_Compressor = CompressorType.ScrewOilInjected Then
            oResult.DischargeTemperature = New Temperature(oCompressor.CompressorDischargeTemperature)
        Else
            oResult.DischargeTemperature = New Temperature(AverageDischargeTemperature(oCompressor), Temperature.Unit.Celsius)
        End If
        ' PowerUsage and AverageMotorPowerUsage are both taken from PowerTotalMotorLosses. The
        ' shaft power values come from the power totals without motor losses.
        oResult.PowerUsage = New ElectricPower(PowerTotalMotorLosses(oCompressor), ElectricPower.Unit.KiloWatt)
        oResult.AverageShaftPowerUsage = New ElectricPower(PowerTotal(oCompressor), ElectricPower.Unit.KiloWatt)
        oResult.AverageMotorPowerUsage = New ElectricPower(PowerTotalMotorLosses(oCompressor), ElectricPower.Unit.KiloWatt)
        oResult.FullLoadShaftPowerUsage = New ElectricPower(PowerFullLoadMechanicalLossesTotal(oCompressor), ElectricPower.Unit.KiloWatt)
        oResult.FullLoadMotorPowerUsage = New ElectricPower(PowerFullLoadMotorLossesTotal(oCompressor), ElectricPower.Unit.KiloWatt)
        oResult.IdealFullLoadShaftPowerUsage = New ElectricPower(PowerUsageIdealCompressor(oCompressor), ElectricPower.Unit.KiloWatt)
        'Converted kw to kw/100cfm
        oResult.SpecificPowerUsage = New SpecificConsumptionCompressedAir(SpecificPowerUsage(oCompressor), SpecificConsumptionCompressedAir.Unit.KWPer100ACFM)
        oResult.EnergyAvailableInOil = New HeatLoad(QOilTotal(oCompressor), HeatLoad.Unit.KiloWatt)
        oResult.OilFlowRate = New VolumeFlowLiquid(OilFlowrate(oCompressor), New Density(Density.OilDensity), VolumeFlowLiquid.Unit.USGallonPerMinute)
        oResult.EnergyAvailableInAir = New HeatLoad(QAirTotal(oCompressor), HeatLoad.Unit.KiloWatt)
        oResult.ElectricityCost = ElectricityCost(oCompressor)
        oResult.ElectricityCO2Emissions = ElectricityCO2Emissions(oCompressor)

        ' The total cooling water or air flow is reported in kilograms per minute, unlike the air
        ' delivery, which is in kilograms per second.
        oResult.CoolingWaterAirFlowRate = New MassFlow(CoolingWaterAirFlowrateTotal(oCompressor), MassFlow.Unit.KiloPerMinute)

        ' The intake side uses a different density, built from ambient temperature, initial
        ' pressure and inlet filter pressure drop (the drop is read in psi and rewrapped as a
        ' Pressure). This density converts intake and leak flows to cfm.
        oDensity = New Density(AirDensity(oCompressor.Name, oCompressor.AmbientAirTemperature, oCompressor.InitialPressure, New Pressure(oCompressor.PressureDropInletFilter.Value(PressureDrop.Unit.psi))))
        numberOfMol = CalculateNumberOfMol(oDensity.Value(Density.Unit.KiloPerCubicMeter), AverageAirIntake(oCompressor), oCompressor.MolarMass.Value(MolecularWeight.Unit.GramPerMol))
        oResult.AverageAirIntake = New VolumeFlowGas(AverageAirIntake(oCompressor), oDensity, oCompressor.MolarMass, numberOfMol, VolumeFlowGas.Unit.cfm)

        numberOfMol = CalculateNumberOfMol(oDensity.Value(Density.Unit.KiloPerCubicMeter), AverageAirLeakACFM_Base(oCompressor), oCompressor.MolarMass.Value(MolecularWeight.Unit.GramPerMol))
        oResult.AverageAirLeakACFM_Base = New VolumeFlowGas(AverageAirLeakACFM_Base(oCompressor), oDensity, oCompressor.MolarMass, numberOfMol, VolumeFlowGas.Unit.cfm)
        ' The proposed leak flow is calculated only for base-case calculations. Otherwise it is
        ' copied from the base leak flow, so the two values are equal.
        If (oCompressor.IsCalculBasedOnBaseCase) Then
            numberOfMol = CalculateNumberOfMol(oDensity.Value(Density.Unit.KiloPerCubicMeter), AverageAirLeakACFM_Proposed(oCompressor), oCompressor.MolarMass.Value(MolecularWeight.Unit.GramPerMol))
            oResult.AverageAirLeakACFM_Proposed = New VolumeFlowGas(AverageAirLeakACFM_Proposed(oCompressor), oDensity, oCompressor.MolarMass, numberOfMol, VolumeFlowGas.Unit.cfm)  'for porposed
        Else
            oResult.AverageAirLeakACFM_Proposed = New VolumeFlowGas(oResult.AverageAirLeakACFM_Base)
        End If

        oResult.AdiabaticEfficiency = AdiabaticEfficiency(oCompressor)
        oResult.Perc_Load3 = Perc_Load3(oCompressor)

        ' Publishes the new results on the compressor before the hash is recomputed.
        oCompressor.CompressorResults = oResult

        ' The hash is recomputed after stages and results have changed, so the cache entry is
        ' keyed by the compressor's post-calculation state. This is the state the next call's
        ' lookup will hash, which lets an unchanged compressor hit the cache.
        hash = oCompressor.GetHashCode()
        For Each Key As String In oCompressor.CompressorStage.Keys
            hash = hash Xor CoolingWaterOrAirFlowRate(oCompressor, oCompressor.CompressorStage.Item(Key), Key).GetHashCode()
        Next

        If mCompressedAirController IsNot Nothing Then
            hash = hash Xor mCompressedAirController.MainController.GeneralInformations.GetHashCode()
        End If

        ' Stores the result under the fresh key. A later call with an unchanged compressor, stage
        ' flows and general information returns this same object.
        marrCache.SetValue(FUNCTION_NAME_COMPRESSOR, Name, hash, oResult)

        Return oResult
    End Function

#End Region


End Class
End Namespace
