' Holds a refrigeration room's equipment list and turns per-equipment results into room-wide
' totals such as energy, condenser load, system COP, compressor power, cost, CO2 and cooling load.
' Constructors either start an empty list or rebuild one from another room, keeping only the five
' refrigeration equipment kinds. Most aggregate properties walk the list and, for each compressor
' (and, for cost and CO2, each supercharger), first store the output of CompressorCalculus or
' SuperchargerCalculus on that equipment and then read its figures. Reading a property therefore
' rewrites those stored results. A value of -1 means no usable result, and caught exceptions are
' passed to ExceptionAppend instead of being thrown.
Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Util
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.HeatExchange

Namespace Refrigeration
<Serializable()> _
Partial Public Class RefrigerationRoom
    Inherits AEquipmentRoom

#Region "Constants"

    ''' <summary>
    ''' Integer message codes rather than text, grouped below by equipment; most inputs get an
    ''' "outside expected range" code followed by an "invalid" code.
    ''' </summary>
    Private Const STR_HOUR_OPERATION_INVALID As Integer = 1014

    'Compressor
    Private Const STR_ISENTROPIC_EFFICIENCY_OUTSIDE_EXPECTED_RANGE_OPERATION As Integer = 2100
    Private Const STR_ISENTROPIC_EFFICIENCY_INVALID As Integer = 2101
    Private Const STR_SPECIFIC_CONSUMPTION_OUTSIDE_EXPECTED_RANGE_OPERATION As Integer = 2102
    Private Const STR_SPECIFIC_CONSUMPTION_INVALID As Integer = 2103
    Private Const STR_COMPRESSOR_CAPACITY_OUTSIDE_EXPECTED_RANGE_OPERATION As Integer = 2104
    Private Const STR_COMPRESSOR_CAPACITY_INVALID As Integer = 2105
    Private Const STR_AVERAGE_LOAD_OUTSIDE_EXPECTED_RANGE_OPERATION As Integer = 2106
    Private Const STR_AVERAGE_LOAD_INVALID As Integer = 2107
    Private Const STR_OPERATING_HOURS_OUTSIDE_EXPECTED_RANGE_OPERATION As Integer = 2108
    Private Const STR_SUCTION_PRESSURE_OUTSIDE_EXPECTED_RANGE_OPERATION As Integer = 2109
    Private Const STR_SUCTION_PRESSURE_INVALID As Integer = 2110
    Private Const STR_EVAPURATOR_SUPERHEAT_USEFUL_OUTSIDE_EXPECTED_RANGE_OPERATION As Integer = 2111
    Private Const STR_EVAPURATOR_SUPERHEAT_USEFUL_INVALID As Integer = 2112
    Private Const STR_PRESSURE_DROP_SUCTION_LINE_OUTSIDE_EXPECTED_RANGE_OPERATION As Integer = 2113
    Private Const STR_PRESSURE_DROP_SUCTION_LINE_INVALID As Integer = 2114
    Private Const STR_HEAT_INGRESS_OUTSIDE_EXPECTED_RANGE_OPERATION As Integer = 2115
    Private Const STR_HEAT_INGRESS_INVALID As Integer = 2116
    Private Const STR_CONDENSER_PRESSURE_OUTSIDE_EXPECTED_RANGE_OPERATION As Integer = 2117
    Private Const STR_DISCHARGE_PRESSURE_MUST_BY_HIGHER_THAN_SUCTION_PRESSURE As Integer = 2118
    Private Const STR_CONDENSER_PRESSURE_INVALID As Integer = 2119
    Private Const STR_COMPRESSOR_DISCHARGE_TEMP_OUTSIDE_EXPECTED_RANGE_OPERATION As Integer = 2120
    Private Const STR_COMPRESSOR_DISCHARGE_TEMP_INVALID As Integer = 2121
    Private Const STR_PRESSURE_DROP_IN_DISCHARGE_LINE_OUTSIDE_EXPECTED_RANGE_OPERATION As Integer = 2122
    Private Const STR_PRESSURE_DROP_IN_DISCHARGE_LINE_INVALID As Integer = 2123
    Private Const STR_CONDENSER_SUBCOOLING_OUTSIDE_EXPECTED_RANGE_OPERATION As Integer = 2124
    Private Const STR_CONDENSER_SUBCOOLING_INVALID As Integer = 2125
    Private Const STR_OIL_RETURN_TEMP_OUTSIDE_EXPECTED_RANGE_OPERATION As Integer = 2126
    Private Const STR_AVERAGE_DISCHARGE_TEMP_TOO_LOW_OR_OIL_RETURN_TEMP_TOO_HIGH As Integer = 2127
    Private Const STR_OIL_RETURN_TEMP_INVALID As Integer = 2128
    Private Const STR_MOTOR_EFFICIENCY_OUTSIDE_EXPECTED_RANGE_OPERATION As Integer = 2129
    Private Const STR_MOTOR_EFFICIENCY_INVALID As Integer = 2130
    Private Const STR_MOTOR_SIZE_OUTSIDE_EXPECTED_RANGE_OPERATION As Integer = 2131
    Private Const STR_MOTOR_SIZE_INVALID As Integer = 2132
    Private Const STR_MINIMUM_TEMP_APPROACH_OUTSIDE_EXPECTED_RANGE_OPERATION As Integer = 2133
    Private Const STR_MINIMUM_TEMP_APPROACH_INVALID As Integer = 2134
    Private Const STR_ASSUME_FINALE_REFRIGERANT_TEMP_OUTSIDE_EXPECTED_RANGE_OPERATION As Integer = 2135
    Private Const STR_ASSUME_FINALE_REFRIGERANT_TEMP_INVALID As Integer = 2136
    Private Const STR_COMPRESSOR_DISCHARGE_PRESSURE_OUTSIDE_EXPECTED_RANGE_OPERATION As Integer = 2137
    Private Const STR_SUPERCHARGER_DISCHARGE_PRESSURE_SMALLER_THAN_INLET_PRESSURE As Integer = 2138
    Private Const STR_COMPRESSOR_DISCHARGE_PRESSURE_INVALID As Integer = 2139
    Private Const STR_ISENTROPIC_EFFICIENCY_AT_FULL_LOAD_OUTSIDE_EXPECTED_RANGE_OPERATION As Integer = 2140
    Private Const STR_ISENTROPIC_EFFICIENCY_AT_FULL_LOAD_INVALID As Integer = 2141
    Private Const STR_PERCENTAGE_AT_FULL_LOAD_OUTSIDE_EXPECTED_RANGE_OPERATION As Integer = 2142
    Private Const STR_PERCENTAGE_AT_FULL_LOAD_INVALID As Integer = 2143
    Private Const STR_SPECIFIC_CONSUMPTION_IS_TOO_LOW As Integer = 2144
    ''' <summary>
    ''' Numbering is not contiguous: this code jumps to 2237, the water-cooled condenser codes
    ''' continue from it, and the liquid-droplets code 2145 follows them, so no range of codes can
    ''' be assumed.
    ''' </summary>
    Private Const STR_COMPRESSOR_CAPACITY_IS_TOO_LOW As Integer = 2237

    'Water Cooled Condenser
    Private Const STR_REFRIGERATION_LOAD_REDUCTION_IS_TOO_HIGH As Integer = 2238
    Private Const STR_REFRIGERATION_LOAD_REDUCTION_OUTSIDE_EXPECTED_RANGE_OPERATION As Integer = 2239
    Private Const STR_REFRIGERATION_LOAD_REDUCTION_IS_INVALID As Integer = 2240

    'Liquid droplets error
    Private Const STR_LIQUID_DROPLETS_IN_COMPRESSOR As Integer = 2145

    ''' <summary>
    ''' Routine names as strings; the compressor one matches the CompressorCalculus call made by the
    ''' properties below.
    ''' </summary>
    Private Const FUNCTION_NAME_COMPRESSOR As String = "CompressorCalculus"
    Private Const FUNCTION_NAME_DESUPERHEATER As String = "DesuperheaterCalculus"
    Private Const FUNCTION_NAME_OILCOOLER As String = "OilcoolerCalculus"
    Private Const FUNCTION_NAME_SUBCOOLER As String = "SubcoolerCalculus"
    Private Const FUNCTION_NAME_SUPERCHARGER As String = "SuperchargerCalculus"
#End Region


#Region "Variables"
    ''' <summary>
    ''' The only backing store for Equipments; every aggregate property loops over it. The
    ''' constructors create it, so it is Nothing only if the Equipments setter is given Nothing.
    ''' </summary>
    Private marrEquipments As RefrigerationEquipments   'Refrigeration equipments (Compressor, SuperCharger, etc)
    Private mcolStreams As HeatExchange.Stream.HeatRecoveryStreams
    ''' <summary>
    ''' Held by reference only: the copy constructor shares the same controller object. The public
    ''' property is XmlIgnore and the field is private, so XmlSerializer does not restore it and it
    ''' must be set again after deserializing.
    ''' </summary>
    Private mRefrigerationController As RefrigerationController

    'Booleans for the minimum temperature Approach warning when calculating
    Private mboolCanModifyAverageLoad As Boolean = True
    Private mboolCanModifyCompressorCapacity As Boolean = True
    'Cached values used in the write phase of calculations.
    Private marrCache As New CachedValue(Of Object)()
#End Region

#Region "Events handlers"
    Public Event SavingPourcentageChanged As SavingPourcentageChangedEventHandler
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Parameterless constructor, as XmlSerializer requires; the name becomes an empty string
    ''' through the String overload.
    ''' </summary>
    Public Sub New()
        Me.New("")
    End Sub

    ''' <summary>
    ''' Although the argument is ByRef, it is only stored. Chaining to New("") first sets the
    ''' equipment type and creates the empty list.
    ''' </summary>
    Public Sub New(ByRef RefrigerationController As RefrigerationController)
        Me.New("")
        mRefrigerationController = RefrigerationController
    End Sub

    ''' <summary>
    ''' Sets the room's type and an empty equipment list; the other constructors reach this one or
    ''' the copy constructor, so both are always set.
    ''' </summary>
    Public Sub New(ByVal Name As String)
        MyBase.New(Name)
        EquipmentType = BaseEquipmentType.REFRIGERATIONROOM
        marrEquipments = New RefrigerationEquipments
    End Sub

    ''' <summary>
    ''' CType throws InvalidCastException when the given room is not actually a RefrigerationRoom;
    ''' otherwise it defers to the copy constructor.
    ''' </summary>
    Public Sub New(ByVal EquipmentRoom As GalviNor.Integration.Framework.BaseFramework.BaseEquipmentRoom)
        Me.New(CType(EquipmentRoom, RefrigerationRoom))
    End Sub

    Public Sub New(objRefrigerationRoom As RefrigerationRoom)
        ' The base constructor copies the data common to all rooms; only refrigeration-specific
        ' state is handled here.
        MyBase.New(CType(objRefrigerationRoom, AEquipmentRoom))

        '5.2.6 - Interchange between utilities 
        EquipmentType = BaseEquipmentType.REFRIGERATIONROOM
        ' The copy shares the source's controller rather than getting a new one; mcolStreams is
        ' not copied and stays Nothing.
        mRefrigerationController = objRefrigerationRoom.mRefrigerationController
        marrEquipments = New RefrigerationEquipments
        ' Each item is kept only when both its EquipmentType and its runtime type match one of the
        ' five kinds; anything else, including a mismatched pair, is dropped without error. Each
        ' kept item is a newly constructed object built from the original.
        For Each objEquipment As BaseEquipment In objRefrigerationRoom.Equipments
            Select Case objEquipment.EquipmentType
                Case BaseEquipmentType.COMPRESSORREFRIGERATION
                    If TypeOf objEquipment Is Compressor Then
                        Dim objTemp As New Compressor(objEquipment)
                        marrEquipments.Add(objTemp)
                    End If
                Case BaseEquipmentType.DESUPERHEATER
                    If TypeOf objEquipment Is Desuperheater Then
                        Dim objTemp As New Desuperheater(objEquipment)
                        marrEquipments.Add(objTemp)
                    End If
                Case BaseEquipmentType.OILCOOLERREFRIGERATION
                    If TypeOf objEquipment Is Oilcooler Then
                        Dim objTemp As New Oilcooler(objEquipment)
                        marrEquipments.Add(objTemp)
                    End If
                Case BaseEquipmentType.SUBCOOLER
                    If TypeOf objEquipment Is Subcooler Then
                        Dim objTemp As New Subcooler(objEquipment)
                        marrEquipments.Add(objTemp)
                    End If
                Case BaseEquipmentType.SUPERCHARGER
                    If TypeOf objEquipment Is Supercharger Then
                        Dim objTemp As New Supercharger(objEquipment)
                        marrEquipments.Add(objTemp)
                    End If
            End Select
        Next
    End Sub
#End Region

#Region "Properties"

    ''' <summary>
    ''' Set/Get AEquipment Room
    ''' </summary>
    Public Overrides Property Equipments() As BaseEquipmentList
        Get
            ' Exposes the typed list through the base list type so shared framework code can
            ' enumerate it.
            Return CType(marrEquipments, BaseEquipmentList)
        End Get
        Set(value As BaseEquipmentList)
            ' CType throws if the list is some other BaseEquipmentList subtype, so only a
            ' RefrigerationEquipments can be assigned.
            marrEquipments = CType(value, RefrigerationEquipments)
        End Set
    End Property

    ''' <summary>
    ''' Get/Set Refrigeration Controller property
    ''' </summary>
    <XmlIgnore()> _
    Public Property RefrigerationController() As RefrigerationController
        Get
            Return mRefrigerationController
        End Get
        Set(value As RefrigerationController)
            mRefrigerationController = value
        End Set
    End Property


    ''' <summary>
    ''' Energy (kW)
    ''' </summary>
    <XmlIgnore()> _
    Public ReadOnly Property Energy() As HeatLoad
        Get
            ' Adds up desuperheater, oil cooler, subcooler and supercharger energy. decTemp starts
            ' at -1 as a "nothing yet" marker and becomes 0 only at the first sub-energy that
            ' IsValidNumber accepts. Example: desuperheaters 50 and subcoolers 20 accepted, the
            ' other two rejected, gives 0 + 50 + 20 = 70 kW. If none is accepted, the -1 is kept.
            Dim decSubEnergy As Decimal
            Try
                If marrEquipments.Count = 0 Then
                    ' An empty room yields -1 at once, without evaluating the sub-energy
                    ' properties.
                    Energy = New HeatLoad(-1)
                    Exit Property
                End If

                Dim decTemp As Decimal = -1
                'Calculate Desuperheater Energy 
                decTemp = -1
                decSubEnergy = DesuperheatersEnergy
                If IsValidNumber(decSubEnergy) Then
                    If Not IsValidNumber(decTemp) Then decTemp = 0
                    decTemp += decSubEnergy
                End If

                'Calculate Oilcooler Energy 
                decSubEnergy = OilcoolersEnergy
                If IsValidNumber(decSubEnergy) Then
                    If Not IsValidNumber(decTemp) Then decTemp = 0
                    decTemp += decSubEnergy
                End If

                'Calculate Subcooler Energy 
                decSubEnergy = SubcoolersEnergy
                If IsValidNumber(decSubEnergy) Then
                    If Not IsValidNumber(decTemp) Then decTemp = 0
                    decTemp += decSubEnergy
                End If

                'Calculate Supercharger Energy 
                decSubEnergy = SuperchargersEnergy
                If IsValidNumber(decSubEnergy) Then
                    If Not IsValidNumber(decTemp) Then decTemp = 0
                    decTemp += decSubEnergy
                End If

                Energy = New HeatLoad(decTemp, HeatLoad.Unit.KiloWatt)
            Catch ex As Exception
                ' The exception is recorded and the getter returns -1 rather than letting it
                ' propagate to callers such as CondenserLoad.
                ExceptionAppend(ex)
                Energy = New HeatLoad(-1)
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Get Condenser Load (kW)
    ''' </summary>
    <XmlIgnore()> _
    Public ReadOnly Property CondenserLoad() As HeatLoad
        Get
            ' Starts from compressor energy and subtracts desuperheater energy, the saving energy,
            ' load reduction and QReduction_Cond, using the same -1 marker pattern as Energy.
            ' Example: 200 − 30 − 20 − 10 − 5 = 135 kW.
            Dim decSubEnergy As Decimal
            Try
                If marrEquipments.Count = 0 Then
                    CondenserLoad = New HeatLoad(-1, HeatLoad.Unit.KiloWatt)
                    Exit Property
                End If
                'Add the EnergyCompressor and subtract the desuperheater
                Dim decTemp As Decimal = -1
                'Calculate EnergyCompressor 
                decSubEnergy = EnergyCompressor
                ' EnergyCompressor and EnergyCompressorWithSaving each rerun the calculation for
                ' every compressor, so one read of this property recalculates each compressor at
                ' least twice.
                If IsValidNumber(decSubEnergy) Then
                    If Not IsValidNumber(decTemp) Then decTemp = 0
                    decTemp += decSubEnergy
                End If

                'Calculate Deperheater 
                decSubEnergy = DesuperheatersEnergy
                If IsValidNumber(decSubEnergy) Then
                    If Not IsValidNumber(decTemp) Then decTemp = 0
                    ' Only accepted terms are subtracted, so a rejected desuperheater energy
                    ' leaves the load unchanged rather than adding -1 to it.
                    decTemp -= decSubEnergy
                End If

                'Calculate EnergyCompressor with saving 
                decSubEnergy = EnergyCompressorWithSaving
                If IsValidNumber(decSubEnergy) Then
                    If Not IsValidNumber(decTemp) Then decTemp = 0
                    decTemp -= decSubEnergy
                End If

                'Calculate Load Reduction
                decSubEnergy = LoadReduction
                If IsValidNumber(decSubEnergy) Then
                    If Not IsValidNumber(decTemp) Then decTemp = 0
                    decTemp -= decSubEnergy
                End If

                'Calculate Qréduc Cond  
                decSubEnergy = QReduction_Cond
                If IsValidNumber(decSubEnergy) Then
                    If Not IsValidNumber(decTemp) Then decTemp = 0
                    decTemp -= decSubEnergy
                End If

                CondenserLoad = New HeatLoad(decTemp, HeatLoad.Unit.KiloWatt)
            Catch ex As Exception
                ExceptionAppend(ex)
                CondenserLoad = New HeatLoad(-1, HeatLoad.Unit.KiloWatt)
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Not serialized, and no constructor assigns it, so it is Nothing until a caller sets it.
    ''' </summary>
    <XmlIgnore()> _
    Public Property Streams() As HeatExchange.Stream.HeatRecoveryStreams
        Get
            Return mcolStreams
        End Get
        Set(value As HeatExchange.Stream.HeatRecoveryStreams)
            mcolStreams = value
        End Set
    End Property

    ''' <summary>
    ''' Get System COP and System COP with Saving percentage 
    ''' </summary>
    ''' <remarks>System COP = Total cooling load / total energy compressor input 
    ''' </remarks>
    <XmlIgnore()> _
    Public ReadOnly Property SystemCOP() As Decimal
        Get
            ' Cooling-load-weighted average of each valid compressor's SystemCOPWithSaving.
            ' Example: COP 3 at 100 kW and COP 4 at 300 kW give (300 + 1200) / 400 = 3.75.
            Try
                Dim decTotalCop As Decimal = 0
                Dim decDenominator As Decimal = 0
                For Each objEquipment As BaseEquipment In marrEquipments
                    Dim objCompressor As Compressor
                    ' Invalid compressors are skipped here, whereas CompressorPower, Cooling_Load
                    ' and EnergyCompressor return -1 as soon as they meet one.
                    If TypeOf objEquipment Is Compressor And objEquipment.IsValid = True Then
                        objCompressor = CType(objEquipment, Compressor)
                        'Classify all the results in the Compressor Input
                        objCompressor.CompressorResults = CompressorCalculus(objCompressor.Name)

                        ' Both the COP and the load are read after CompressorResults has been
                        ' refreshed on the line above, so they reflect the current inputs.
                        decTotalCop += objCompressor.SystemCOPWithSaving * objCompressor.Cooling_Load.Value(CoolingLoad.Unit.KiloWatt)
                        decDenominator += objCompressor.Cooling_Load.Value(CoolingLoad.Unit.KiloWatt)
                    End If
                Next

                ' With no valid compressor, or a total load that IsValidDenominator rejects, the
                ' method returns -1 instead of dividing.
                If IsValidDenominator(decDenominator) Then
                    Return decTotalCop / decDenominator
                Else
                    Return -1
                End If

            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Calculate Compressor Power
    ''' </summary>
    <XmlIgnore()> _
    Public ReadOnly Property CompressorPower() As Decimal
        Get
            ' Sums each compressor's power usage with saving, in kW; non-compressor equipment does
            ' not count toward the total.
            Try
                Dim decTotalKW As Decimal = 0
                Dim valid As Boolean = False
                For Each objEquip As BaseEquipment In marrEquipments
                    If TypeOf objEquip Is Compressor Then
                        If Not objEquip.IsValid Then
                            ' One invalid compressor makes the whole room total -1, even when
                            ' others are valid.
                            Return -1
                        ElseIf TypeOf objEquip Is Compressor Then
                            Dim objCompressor As Compressor = CType(objEquip, Compressor)
                            'Classify all the results in the Compressor Input
                            objCompressor.CompressorResults = CompressorCalculus(objCompressor.Name)
                            decTotalKW += objCompressor.CompressorPowerUsageWithSaving.Value(ElectricPower.Unit.KiloWatt)
                            valid = True
                        End If
                    End If
                Next

                ' valid stays False when the room has no compressor at all, so -1 covers both "no
                ' compressors" and "invalid compressor".
                If valid Then
                    Return decTotalKW
                Else
                    Return -1
                End If

            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Get
    End Property

    <XmlIgnore()> _
    Public ReadOnly Property ElectricityCost() As Decimal
        Get
            ' Sums yearly electricity cost over valid compressors and valid superchargers; invalid
            ' items are skipped rather than turning the total into -1.
            Try
                Dim decCost As Decimal = 0
                Dim hasCompressor As Boolean = False
                For Each objEquipment As BaseEquipment In marrEquipments
                    If TypeOf objEquipment Is Compressor And objEquipment.IsValid = True Then
                        Dim objCompressor As Compressor = CType(objEquipment, Compressor)
                        objCompressor.CompressorResults = CompressorCalculus(objCompressor.Name)
                        ' Compressor and supercharger costs are both yearly dollar amounts.
                        decCost += objCompressor.ElectricityCost
                        hasCompressor = True
                    ElseIf TypeOf objEquipment Is Supercharger And objEquipment.IsValid = True Then
                        Dim objSupercharger As Supercharger = CType(objEquipment, Supercharger)
                        objSupercharger.SuperchargerResults = SuperchargerCalculus(objSupercharger.Name)
                        decCost += objSupercharger.ElectricityCost
                        ' A supercharger alone also counts as having a cost source, so a room with
                        ' only superchargers still returns a total.
                        hasCompressor = True
                    End If
                Next

                If hasCompressor Then
                    ' Assigning to the property name sets the return value, which is returned when
                    ' the getter ends.
                    ElectricityCost = decCost
                Else
                    ElectricityCost = -1
                End If

            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Get
    End Property

    <XmlIgnore()> _
    Public ReadOnly Property ElectricityCO2Emissions() As Decimal
        Get
            ' Same walk as ElectricityCost, but it sums each item's ElectricityCO2Emissions;
            ' decCost holds emissions here, not money.
            Try
                Dim decCost As Decimal = 0
                Dim hasCompressor As Boolean = False
                For Each objEquipment As BaseEquipment In marrEquipments
                    If TypeOf objEquipment Is Compressor And objEquipment.IsValid = True Then
                        Dim objCompressor As Compressor = CType(objEquipment, Compressor)
                        objCompressor.CompressorResults = CompressorCalculus(objCompressor.Name)
                        decCost += objCompressor.ElectricityCO2Emissions
                        hasCompressor = True
                    ElseIf TypeOf objEquipment Is Supercharger And objEquipment.IsValid = True Then
                        Dim objSupercharger As Supercharger = CType(objEquipment, Supercharger)
                        objSupercharger.SuperchargerResults = SuperchargerCalculus(objSupercharger.Name)
                        decCost += objSupercharger.ElectricityCO2Emissions
                        hasCompressor = True
                    End If
                Next

                If hasCompressor Then
                    ElectricityCO2Emissions = decCost
                Else
                    ElectricityCO2Emissions = -1
                End If

            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Get
    End Property

    <XmlIgnore()> _
    Public ReadOnly Property Cooling_Load() As CoolingLoad
        Get
            ' Total cooling load in tons of refrigeration over all compressors; SystemCOP reads
            ' the same per-compressor loads in kW.
            Try
                Dim decTotal As Decimal = 0
                Dim valid As Boolean = False
                For Each objEquip As BaseEquipment In marrEquipments
                    If TypeOf objEquip Is Compressor Then
                        If Not objEquip.IsValid Then
                            ' An invalid compressor returns -1 for the whole room, and so does a
                            ' room with no compressor.
                            Return New CoolingLoad(-1)
                        ElseIf TypeOf objEquip Is Compressor Then
                            Dim objCompressor As Compressor = CType(objEquip, Compressor)
                            'Classify all the results in the Compressor Input
                            objCompressor.CompressorResults = CompressorCalculus(objCompressor.Name)
                            decTotal += objCompressor.Cooling_Load.Value(CoolingLoad.Unit.TonRefrigeration)
                            valid = True
                        End If
                    End If
                Next

                If valid Then
                    ' The total is returned tagged as tons of refrigeration, so callers can still
                    ' convert it through CoolingLoad.Value.
                    Return New CoolingLoad(decTotal, CoolingLoad.Unit.TonRefrigeration)
                Else
                    Return New CoolingLoad(-1)
                End If

            Catch ex As Exception
                ExceptionAppend(ex)
                Return New CoolingLoad(-1)
            End Try
        End Get
    End Property

    <XmlIgnore()> _
    Public ReadOnly Property EnergyCompressor() As Decimal
        Get
            ' Per compressor, adds energy at condensing temperature and energy available from
            ' refrigerant. Example: (120 + 30) + (80 + 10) = 240. Stays -1 when there is no
            ' compressor, and returns -1 as soon as one compressor is invalid.
            Try
                'Calculate the EnergyCompressor and Energy useful at condensing
                Dim decEnergyCompressor As Decimal = -1
                For Each objEquipment As BaseEquipment In marrEquipments
                    If TypeOf objEquipment Is Compressor Then
                        If Not objEquipment.IsValid Then
                            Return -1
                        ElseIf TypeOf objEquipment Is Compressor Then
                            Dim objCompressor As Compressor = CType(objEquipment, Compressor)
                            'Classify all the results in the Compressor Input
                            objCompressor.CompressorResults = CompressorCalculus(objCompressor.Name)
                            ' The -1 start is replaced by 0 only when the first valid compressor
                            ' is reached, so adding never begins from -1.
                            If Not IsValidNumber(decEnergyCompressor) Then decEnergyCompressor = 0
                            decEnergyCompressor += objCompressor.EnergyCondensingTemperature + objCompressor.EnergyAvailableFromRefrigerant
                        End If
                    End If
                Next
                Return decEnergyCompressor
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Get
    End Property


    <XmlIgnore()> _
    Public ReadOnly Property EnergyCompressorWithSaving() As Decimal
        Get
            ' Same sum as EnergyCompressor, but each compressor's share is scaled by its
            ' SavingPourcentageFract. Example: 150 kW with a fraction of 0.2 contributes 30 kW.
            ' CondenserLoad subtracts this amount.
            Try
                'Calculate the EnergyCompressor and Energy useful at condensing
                Dim decEnergyCompressor As Decimal = -1
                For Each objEquipment As BaseEquipment In marrEquipments
                    If TypeOf objEquipment Is Compressor Then
                        If Not objEquipment.IsValid Then
                            Return -1
                        ElseIf TypeOf objEquipment Is Compressor Then
                            Dim objCompressor As Compressor = CType(objEquipment, Compressor)
                            'Classify all the results in the Compressor Input
                            objCompressor.CompressorResults = CompressorCalculus(objCompressor.Name)
                            If Not IsValidNumber(decEnergyCompressor) Then decEnergyCompressor = 0
                            ' The scaling is applied per compressor, so compressors with different
                            ' saving fractions are weighted separately, not by one room-wide
                            ' fraction.
                            decEnergyCompressor += (objCompressor.EnergyCondensingTemperature + objCompressor.EnergyAvailableFromRefrigerant) * objCompressor.SavingPourcentageFract
                        End If
                    End If
                Next
                Return decEnergyCompressor
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Get
    End Property
#End Region

End Class
End Namespace
