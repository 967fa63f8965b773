' Extends the refrigeration room with read-only totals and link lookups over the room's equipment
' list, marrEquipments. Each total walks the list and picks one equipment type. For each match it
' refreshes that item's Results property through the matching calculus function, then adds one
' figure in kW, so reading a total also updates state on the equipment. Most totals start from -1
' and switch to 0 only once something is counted, so -1 means either "nothing counted" or "error".
' The link functions find the refrigerant or owner of an auxiliary equipment by comparing its name
' with the name fields that compressors and desuperheaters store. EstimateIsentropicEfficiency
' clears the mboolCanModifyAverageLoad and mboolCanModifyCompressorCapacity flags around calculus
' calls and sets them again afterwards, including on failure.
Option Strict Off
Option Explicit On
Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.Refrigeration
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.Refrigeration.Compressors
Imports GalviNor.Integration.LanguageResources.Refrigeration
Imports GalviNor.Integration.LanguageResources

Namespace Refrigeration

    ''' <summary>
    ''' Define a refrigeration room composed of equipments (compressors, desuperheater, etc).
    ''' </summary>
    Partial Public Class RefrigerationRoom
        Inherits AEquipmentRoom

#Region "Member variables"

#End Region

#Region "Properties"
        ''' <summary>
        ''' Returns total power of motor in unit kW.
        ''' If an error occurs, returns -1 otherwise a valid positive number.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property MotorPower() As Decimal
            Get
                ' The total starts at 0, not -1, so a room with no compressors reports 0. A single
                ' invalid compressor makes the whole result -1, even after other compressors were
                ' summed. Example: two valid compressors at 30 kW and 45 kW give 75.
                Try
                    Dim DecTotalCompressorMotorPower As Decimal = 0
                    For Each Equip As BaseEquipment In marrEquipments
                        If TypeOf Equip Is Compressor Then
                            ' Validity is checked before the calculus call, so an invalid
                            ' compressor never has its results refreshed here.
                            If Equip.IsValid = False Then Return -1
                            Dim Comp As Compressor = DirectCast(Equip, Compressor)
                            ' Results are recomputed first so that MotorPowerUsageWithSaving
                            ' reflects the current inputs rather than a stale calculation.
                            Comp.CompressorResults = CompressorCalculus(Comp.Name)
                            ' The figure is added without an IsValidNumber check, converted to kW.
                            DecTotalCompressorMotorPower += (Comp.MotorPowerUsageWithSaving.Value(ElectricPower.Unit.KiloWatt))
                        End If
                    Next
                    Return DecTotalCompressorMotorPower
                Catch ex As Exception
                    ' Every exception is recorded through ExceptionAppend, and the caller only
                    ' sees -1.
                    Call ExceptionAppend(ex)
                    Return -1
                End Try
            End Get
        End Property
        ''' <summary>
        ''' Sums the heat recovery of valid desuperheaters in kW. Invalid ones are skipped rather
        ''' than ending the total. A result of -1 means no valid desuperheater was found, or an
        ''' error occurred.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property DesuperheatersEnergy() As Decimal
            Get
                Try
                    Dim decTotalHeatRecovery As Decimal = -1
                    For Each Equip As BaseEquipment In marrEquipments
                        ' And (not AndAlso) evaluates both sides, so IsValid is read for every
                        ' equipment, not only desuperheaters.
                        If TypeOf Equip Is Desuperheater And Equip.IsValid Then
                            Dim Desuperheater As Desuperheater = DirectCast(Equip, Desuperheater)

                            Desuperheater.DesuperheaterResults = DesuperheaterCalculus(Desuperheater.Name)
                            ' The -1 seed becomes 0 as soon as one valid desuperheater is found,
                            ' before its HeatRecovery is checked. So a valid desuperheater with
                            ' unusable recovery still turns the result into 0 rather than -1.
                            If Not IsValidNumber(decTotalHeatRecovery) Then decTotalHeatRecovery = 0
                            If UnitUtil.IsValidNumber(Desuperheater.HeatRecovery) = True Then decTotalHeatRecovery += Desuperheater.HeatRecovery.Value(HeatLoad.Unit.KiloWatt)
                        End If
                    Next
                    Return decTotalHeatRecovery
                Catch ex As Exception
                    Call ExceptionAppend(ex)
                    Return -1
                End Try

            End Get
        End Property
        ''' <summary>
        ''' Works the same way as DesuperheatersEnergy, for valid oil coolers: results are
        ''' refreshed, the seed becomes 0 at the first match, and usable HeatRecovery values are
        ''' summed in kW.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property OilcoolersEnergy() As Decimal
            Get
                Try
                    Dim decTotalHeatRecovery As Decimal = -1
                    For Each Equip As BaseEquipment In marrEquipments
                        If TypeOf Equip Is Oilcooler And Equip.IsValid Then
                            Dim CurrentOilcooler As Oilcooler = DirectCast(Equip, Oilcooler)
                            CurrentOilcooler.OilcoolerResults = OilcoolerCalculus(CurrentOilcooler.Name)
                            If Not IsValidNumber(decTotalHeatRecovery) Then decTotalHeatRecovery = 0
                            If UnitUtil.IsValidNumber(CurrentOilcooler.HeatRecovery) = True Then decTotalHeatRecovery += CurrentOilcooler.HeatRecovery.Value(HeatLoad.Unit.KiloWatt)
                        End If
                    Next
                    Return decTotalHeatRecovery
                Catch ex As Exception
                    Call ExceptionAppend(ex)
                    Return -1
                End Try

            End Get
        End Property
        ''' <summary>
        ''' Sums QReduction_cond over all oil coolers, with no IsValid filter. The seed is reset to
        ''' 0 only when a reduction value passes IsValidNumber, so -1 remains if none has one.
        ''' Example: reductions of 5 and an unusable value give 5. The value is added as a raw
        ''' Decimal, with no unit conversion.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property QReduction_Cond As Decimal
            Get
                Try
                    Dim decTotalClumping As Decimal = -1
                    For Each Equip As BaseEquipment In marrEquipments
                        If TypeOf Equip Is Oilcooler Then
                            Dim oil As Oilcooler = DirectCast(Equip, Oilcooler)
                            ' Results are refreshed for every oil cooler, valid or not, before its
                            ' reduction is read.
                            oil.OilcoolerResults = OilcoolerCalculus(oil.Name)
                            If IsValidNumber(oil.QReduction_cond) Then
                                If Not IsValidNumber(decTotalClumping) Then decTotalClumping = 0
                                decTotalClumping += oil.QReduction_cond
                            End If
                        End If
                    Next
                    Return decTotalClumping
                Catch ex As Exception
                    Call ExceptionAppend(ex)
                    Return -1
                End Try
            End Get
        End Property
        ''' <summary>
        ''' Same accumulation pattern as the other heat recovery totals, for valid subcoolers:
        ''' refresh the results, reset the seed at the first match, and add each usable HeatRecovery
        ''' in kW.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property SubcoolersEnergy() As Decimal
            Get
                Try
                    Dim decTotalHeatRecovery As Decimal = -1
                    For Each Equip As BaseEquipment In marrEquipments
                        If TypeOf Equip Is Subcooler And Equip.IsValid Then
                            Dim Subcooler As Subcooler = DirectCast(Equip, Subcooler)
                            Subcooler.SubcoolerResults = SubcoolerCalculus(Subcooler.Name)
                            If Not IsValidNumber(decTotalHeatRecovery) Then decTotalHeatRecovery = 0
                            If UnitUtil.IsValidNumber(Subcooler.HeatRecovery) = True Then decTotalHeatRecovery += Subcooler.HeatRecovery.Value(HeatLoad.Unit.KiloWatt)
                        End If
                    Next
                    Return decTotalHeatRecovery
                Catch ex As Exception
                    Call ExceptionAppend(ex)
                    Return -1
                End Try
            End Get
        End Property
        ''' <summary>
        ''' Same accumulation pattern as the other heat recovery totals, for valid superchargers:
        ''' refresh the results, reset the seed at the first match, and add each usable HeatRecovery
        ''' in kW.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property SuperchargersEnergy() As Decimal
            Get
                Try
                    Dim decTotalHeatRecovery As Decimal = -1
                    For Each Equip As BaseEquipment In marrEquipments
                        If TypeOf Equip Is Supercharger And Equip.IsValid Then
                            Dim Supercharger As Supercharger = DirectCast(Equip, Supercharger)
                            Supercharger.SuperchargerResults = SuperchargerCalculus(Supercharger.Name)
                            If Not IsValidNumber(decTotalHeatRecovery) Then decTotalHeatRecovery = 0
                            If UnitUtil.IsValidNumber(Supercharger.HeatRecovery) = True Then decTotalHeatRecovery += Supercharger.HeatRecovery.Value(HeatLoad.Unit.KiloWatt)
                        End If
                    Next
                    Return decTotalHeatRecovery
                Catch ex As Exception
                    Call ExceptionAppend(ex)
                    Return -1
                End Try
            End Get
        End Property
        ''' <summary>
        ''' Returns total power used by all equipments (superchargers and compressors) except compressors motor expressed in kW (ie: efficiency).
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property PowerUsageExcludingMotorEfficiency() As ElectricPower
            Get
                ' Superchargers contribute PowerUsageWithoutMotorEfficiency and compressors
                ' contribute CompressorPowerUsageWithSaving. Invalid items are skipped. The seed
                ' becomes 0 only when a figure passes IsValidNumber, so the result is -1 kW if
                ' none does. Example: a 10 kW supercharger and a 40 kW compressor give 50 kW.
                Try
                    Dim decTotalPowerUsage As Decimal = -1
                    For Each Equip As BaseEquipment In marrEquipments
                        ' The supercharger test comes first and the compressor test is an ElseIf,
                        ' so each equipment adds at most one figure.
                        If TypeOf Equip Is Supercharger And Equip.IsValid Then
                            Dim Supercharger As Supercharger = DirectCast(Equip, Supercharger)

                            Supercharger.SuperchargerResults = SuperchargerCalculus(Supercharger.Name)
                            If UnitUtil.IsValidNumber(Supercharger.PowerUsageWithoutMotorEfficiency) Then
                                If Not IsValidNumber(decTotalPowerUsage) Then decTotalPowerUsage = 0
                                decTotalPowerUsage += Supercharger.PowerUsageWithoutMotorEfficiency.Value(ElectricPower.Unit.KiloWatt)
                            End If
                        ElseIf TypeOf Equip Is Compressor And Equip.IsValid Then
                            Dim Compressor As Compressor = DirectCast(Equip, Compressor)
                            Compressor.CompressorResults = CompressorCalculus(Compressor.Name)
                            If UnitUtil.IsValidNumber(Compressor.CompressorPowerUsageWithSaving) Then
                                If Not IsValidNumber(decTotalPowerUsage) Then decTotalPowerUsage = 0
                                decTotalPowerUsage += Compressor.CompressorPowerUsageWithSaving.Value(ElectricPower.Unit.KiloWatt)
                            End If
                        End If
                    Next
                    Return New ElectricPower(decTotalPowerUsage, ElectricPower.Unit.KiloWatt)
                Catch ex As Exception
                    Call ExceptionAppend(ex)
                    ' The error value uses the single-argument ElectricPower constructor, unlike
                    ' the explicit kW construction on the normal path.
                    Return New ElectricPower(-1D)
                End Try
            End Get
        End Property
        ''' <summary>
        ''' Returns total power expressed in kilowatts used by all equipments (superchargers and compressors) and motor efficiency (ie: motor size).
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property PowerUsageIncludingMotorEfficiency() As ElectricPower
            Get
                ' Mirrors PowerUsageExcludingMotorEfficiency, but with motor figures. Compressors
                ' add MotorPowerUsageWithSaving, the same figure MotorPower sums. Unlike
                ' MotorPower, an invalid compressor here is skipped rather than forcing -1, and no
                ' compressors at all yields -1 instead of 0.
                Try
                    Dim decTotalPowerUsage As Decimal = -1
                    For Each Equip As BaseEquipment In marrEquipments
                        If TypeOf Equip Is Supercharger And Equip.IsValid Then
                            Dim Supercharger As Supercharger = DirectCast(Equip, Supercharger)
                            Supercharger.SuperchargerResults = SuperchargerCalculus(Supercharger.Name)
                            If UnitUtil.IsValidNumber(Supercharger.PowerUsageWithMotorEfficiency) Then
                                If Not IsValidNumber(decTotalPowerUsage) Then decTotalPowerUsage = 0
                                decTotalPowerUsage += Supercharger.PowerUsageWithMotorEfficiency.Value(ElectricPower.Unit.KiloWatt)
                            End If
                        ElseIf TypeOf Equip Is Compressor And Equip.IsValid Then
                            Dim Compressor As Compressor = DirectCast(Equip, Compressor)
                            Compressor.CompressorResults = CompressorCalculus(Compressor.Name)
                            If UnitUtil.IsValidNumber(Compressor.MotorPowerUsageWithSaving) Then
                                If Not IsValidNumber(decTotalPowerUsage) Then decTotalPowerUsage = 0
                                decTotalPowerUsage += Compressor.MotorPowerUsageWithSaving.Value(ElectricPower.Unit.KiloWatt)
                            End If
                        End If
                    Next
                    Return New ElectricPower(decTotalPowerUsage, ElectricPower.Unit.KiloWatt)
                Catch ex As Exception
                    Call ExceptionAppend(ex)
                    Return New ElectricPower(-1D)
                End Try
            End Get
        End Property
        ''' <summary>
        ''' Calculates superchargers' gas load reduction.
        ''' If an error occurs, returns -1 otherwise a valid positive number.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property LoadReduction() As Decimal
            Get
                ' Sums LoadReduction over superchargers as raw Decimals. Any invalid supercharger
                ' makes the result -1, as in MotorPower. The -1 seed stays when no supercharger
                ' has a usable reduction.
                Try
                    Dim decTotalLoadReduction As Decimal = -1
                    For Each Equip As BaseEquipment In marrEquipments
                        If TypeOf Equip Is Supercharger Then
                            If Equip.IsValid = False Then Return -1
                            Dim Supercharger As Supercharger = DirectCast(Equip, Supercharger)
                            Supercharger.SuperchargerResults = SuperchargerCalculus(Supercharger.Name)
                            If IsValidNumber(Supercharger.LoadReduction) Then
                                If Not IsValidNumber(decTotalLoadReduction) Then decTotalLoadReduction = 0
                                decTotalLoadReduction += Supercharger.LoadReduction
                            End If
                        End If
                    Next
                    Return decTotalLoadReduction
                Catch ex As Exception
                    Call ExceptionAppend(ex)
                    Return -1
                End Try
            End Get
        End Property

#End Region

#Region "Functions"
        ''' <summary>
        ''' Looks the name up in the equipment list. An unknown name returns -1 converted to
        ''' Refrigerant, the same value the other overload returns when nothing matches.
        ''' </summary>
        Public Function RefrigerantUsed(EquipmentName As String) As Physics.Refrigerants.Refrigerant
            Dim EquipmentChosen As BaseEquipment = marrEquipments.Find(EquipmentName)
            If EquipmentChosen Is Nothing Then Return CType(-1, Physics.Refrigerants.Refrigerant)
            Return RefrigerantUsed(EquipmentChosen)
        End Function
        ''' <summary>
        ''' Compressors hold their refrigerant directly. Desuperheaters, oil coolers, subcoolers and
        ''' superchargers take it from the first compressor, in list order, whose matching link
        ''' field equals their name. Desuperheaters and superchargers can also take it from a
        ''' desuperheater that links to them, found by recursion. Example: compressor C1 has
        ''' DesuperheaterName "D1", and D1 has CondenserName "D2"; no compressor names D2, so D2
        ''' takes C1's refrigerant through D1.
        ''' </summary>
        Public Function RefrigerantUsed(Equip As BaseEquipment) As Physics.Refrigerants.Refrigerant
            If TypeOf Equip Is Compressor Then Return DirectCast(Equip, Compressor).Refrigerant

            If TypeOf Equip Is Desuperheater Then
                'Condenser

                For Each comp As Compressor In marrEquipments.Filter(AddressOf Compressor.IsCompressor)
                    ' The first compressor in list order that links to this desuperheater decides
                    ' the refrigerant.
                    If comp.DesuperheaterName = Equip.Name Then
                        Return comp.Refrigerant
                    End If
                Next
                'Get condenser refrigerant
                For Each des As Desuperheater In marrEquipments.Filter(AddressOf Desuperheater.IsDesuperheater)
                    ' The recursive call handles chains: each linked desuperheater is resolved in
                    ' turn until one is tied to a compressor.
                    If des.CondenserName = Equip.Name Then
                        Dim refton As Physics.Refrigerants.Refrigerant = RefrigerantUsed(des)
                        If Not IsNullOrEmptyString(refton) Then Return refton
                        ' Only the first desuperheater that references this equipment is followed.
                        ' If it resolves to nothing, the search stops and the function falls
                        ' through to the -1 result.
                        Exit For
                    End If
                Next
            ElseIf TypeOf Equip Is Oilcooler Then
                For Each comp As Compressor In marrEquipments.Filter(AddressOf Compressor.IsCompressor)
                    If comp.OilCoolerName = Equip.Name Then
                        Return comp.Refrigerant
                    End If
                Next
            ElseIf TypeOf Equip Is Subcooler Then
                For Each comp As Compressor In marrEquipments.Filter(AddressOf Compressor.IsCompressor)
                    If comp.SubcoolerName = Equip.Name Then
                        Return comp.Refrigerant
                    End If
                Next
            ElseIf TypeOf Equip Is Supercharger Then
                'Compressor
                For Each comp As Compressor In marrEquipments.Filter(AddressOf Compressor.IsCompressor)
                    ' A supercharger linked directly to a compressor takes precedence over one
                    ' reached through a desuperheater.
                    If comp.SuperchargerName = Equip.Name Then
                        Return comp.Refrigerant
                    End If
                Next
                'Condenser
                For Each des As Desuperheater In marrEquipments.Filter(AddressOf Desuperheater.IsDesuperheater)
                    If des.SuperchargerName = Equip.Name Then
                        Dim refton As Physics.Refrigerants.Refrigerant = RefrigerantUsed(des)
                        If Not IsNullOrEmptyString(refton) Then Return refton
                        Exit For
                    End If
                Next
            End If
            ' Reached for equipment types not handled above, or when no link matched.
            Return CType(-1, Physics.Refrigerants.Refrigerant)
        End Function

        ''' <summary>
        ''' Returns True if the equipment name is linked with a compressor,
        ''' otherwise returns False
        ''' </summary>
        Public Function IsLinkedWithCompressor(Name As String) As Boolean
            ' The named equipment is looked up once, before the loop. Its EquipmentType picks
            ' which compressor field is compared with the name. Types outside the four listed
            ' cases never match, so they return False.
            Dim Equip As BaseEquipment = marrEquipments.Find(Name)
            For Each item As BaseEquipment In marrEquipments
                If TypeOf item Is Compressor Then
                    Dim Comp As Compressor = DirectCast(item, Compressor)
                    Select Case Equip.EquipmentType
                        Case BaseEquipmentType.DESUPERHEATER
                            If Comp.DesuperheaterName = Name Then Return True
                        Case BaseEquipmentType.OILCOOLERREFRIGERATION
                            If Comp.OilCoolerName = Name Then Return True
                        Case BaseEquipmentType.SUBCOOLER
                            If Comp.SubcoolerName = Name Then Return True
                        Case BaseEquipmentType.SUPERCHARGER
                            If Comp.SuperchargerName = Name Then Return True
                    End Select
                End If
            Next
            Return False
        End Function
        ''' <summary>
        ''' Returns True if name is desuperheater's condenser name,
        ''' otherwise returns False
        ''' </summary>
        Public Function IsLinkedWithDesuperheater(Name As String) As Boolean
            ' A desuperheater name is compared with other desuperheaters' CondenserName. A
            ' supercharger name is compared with their SuperchargerName. Any other type returns
            ' False.
            Dim Equip As BaseEquipment = marrEquipments.Find(Name)

            For Each item As BaseEquipment In marrEquipments
                If TypeOf item Is Desuperheater Then
                    Dim Desuperheater As Desuperheater = DirectCast(item, Desuperheater)
                    ' Skipping the desuperheater itself means one whose CondenserName equals its
                    ' own name does not count as linked to itself.
                    If Desuperheater.Name = Name Then Continue For
                    Select Case Equip.EquipmentType
                        Case BaseEquipmentType.DESUPERHEATER
                            If Desuperheater.CondenserName = Name Then Return True
                        Case BaseEquipmentType.SUPERCHARGER
                            If Desuperheater.SuperchargerName = Name Then Return True
                    End Select
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Estimates equipment's isentropic efficiency.
        ''' If an error occurs, returns -1 otherwise a valid positive number
        ''' </summary>
        Public Function EstimateIsentropicEfficiency(CompressorName As String) As Decimal
            ' A missing name also returns -1, because TypeOf Nothing Is Compressor is False.
            Try
                Dim Equipment As BaseEquipment = marrEquipments.Find(CompressorName)
                If Not TypeOf Equipment Is Compressor Then Return -1
                Dim Compressor As Compressor = DirectCast(Equipment, Compressor)
                Select Case Compressor.CalculationMethod
                    Case BaseFramework.Parser.CompressorEfficiencyCalculation.BasedOnMotorSize
                        ' When efficiency is based on motor size, the iteration starts from 77,
                        ' set as Eff_Load in BhpPerTR. It stops once two successive estimates
                        ' differ by at most 0.1.
                        Dim DecLastIsentropicEfficiency As Decimal = 77
                        Dim DecCurrentIsentropicEfficiency As Decimal = 77
                        Dim DecTolerance As Decimal = 0.1D
                        Dim OldAverageLoad As Decimal = -1
                        Compressor.CompressorResults = CompressorCalculus(Compressor.Name)
                        Compressor.Eff_Load = New SpecificConsumptionRefrigeration(DecCurrentIsentropicEfficiency, SpecificConsumptionRefrigeration.Unit.BhpPerTR)
                        ' The average load is captured before the loop and written back after it.
                        ' mboolCanModifyAverageLoad is cleared while the loop runs.
                        OldAverageLoad = GetCompressorAverageLoad(CompressorName)
                        mboolCanModifyAverageLoad = False
                        ' Each pass recomputes results using the previous Eff_Load, derives a new
                        ' efficiency, and stores it as the next Eff_Load. Example: 77 to 80.4
                        ' (difference 3.4, continue), then 80.45 (difference 0.05, stop).
                        Do
                            DecLastIsentropicEfficiency = DecCurrentIsentropicEfficiency
                            Compressor.CompressorResults = CompressorCalculus(Compressor.Name) 'Required to have the non modified value of the AverageLoad (more specifically the diff effect (ie: clumping with the new Eff_Load))
                            DecCurrentIsentropicEfficiency = CalculateIsentropicEfficiency(Compressor)
                            Compressor.Eff_Load = New SpecificConsumptionRefrigeration(DecCurrentIsentropicEfficiency, SpecificConsumptionRefrigeration.Unit.BhpPerTR)
                        Loop Until (Math.Abs(DecLastIsentropicEfficiency - DecCurrentIsentropicEfficiency) <= DecTolerance)
                        ' The flag is set back on before the saved average load is assigned again.
                        mboolCanModifyAverageLoad = True
                        Compressor.AverageLoad = OldAverageLoad
                        ' A final calculus runs with mboolCanModifyCompressorCapacity cleared. The
                        ' returned efficiency is recomputed from those final results rather than
                        ' taken from the loop's last value.
                        mboolCanModifyCompressorCapacity = False
                        Compressor.CompressorResults = CompressorCalculus(Compressor.Name)
                        mboolCanModifyCompressorCapacity = True
                        Return CalculateIsentropicEfficiency(Compressor)
                    Case Else
                        ' Other calculation methods compute the efficiency once from the current
                        ' state, with no iteration and no flag changes.
                        Return CalculateIsentropicEfficiency(Compressor)
                End Select
            Catch ex As Exception
                ' Both flags are set on again here, so a failure partway through the iteration
                ' does not leave them cleared for later calls.
                mboolCanModifyAverageLoad = True
                mboolCanModifyCompressorCapacity = True
                Call ExceptionAppend(ex)
                Return -1
            End Try
        End Function

#End Region

    End Class

End Namespace
