' Sums the steam used by boiler-room steam users across the boilers, and derives the feedwater,
' makeup and condensate flows for one feedwater stream, as part of the Boilerroom class. Flows are
' added in kg/s, and most methods return Decimal.MaxValue as an invalid-result sentinel when given
' Nothing, invalid equipment or a caught exception. Feedwater totals start from boiler and
' deaerator outflows (FeedWaterBoilerFeedWaterAdjusted, DeaeratorAdjustedFlowOut) and pass through
' FeedWaterTotalFlowAdjusted, which subtracts deaerator steam. FeedWaterMakeupFlow and
' FeedWaterCondensateFlow then split that total by the stream's condensate return percentage.
' Boilers, deaerators and streams are matched by name, and several results are kept in
' marrDecimalCache, keyed by a result name, an equipment name and GetHashCode(False).
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Stream.BoilerStreams
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Units
Imports GalviNor.Util
Imports System.Windows

Namespace Boiler_Room.Boilerroom_System
Partial Public Class Boilerroom
    Inherits BaseEquipmentRoom
    Implements IEquatable(Of Boilerroom)

    ''' <summary>
    ''' Adds each boiler's combustion-air preheating steam for the chosen case. A boiler whose
    ''' result fails UnitUtil.IsValidNumber is skipped, so it adds nothing rather than making the
    ''' whole sum invalid.
    ''' </summary>
    Public Function SteamUsersAirPreheatingConsumption(ByVal IsProposed As Boolean) As SteamProduction
        ' The sum starts at zero t/h, with the same second constructor argument used for every
        ' SteamProduction in this file; Add's result is reassigned on each pass.
        Dim amlSum As New SteamProduction(0, 2257, SteamProduction.Unit.MetricTonPerHour)
        Dim amlResult As SteamProduction = Nothing
        Dim airBoiler As Boilerroom_System.Boilerroom = Nothing
        ' With no boilers, the result is the MaxValue sentinel rather than zero, so an empty room
        ' reads as invalid, not as zero steam use.
        If marrBoilers.Count = 0 Then
            Return New SteamProduction(Decimal.MaxValue, 2257, SteamProduction.Unit.MetricTonPerHour)
        End If
        For Each abiBoiler As IBoiler In marrBoilers
            amlResult = CombustionAirPreheatingSteamConsumption(abiBoiler, IsProposed)
            If UnitUtil.IsValidNumber(amlResult) Then
                amlSum = amlSum.Add(amlResult)
            End If
        Next
        Return amlSum
    End Function

    Public Function SteamUsersWaterPreheatingConsumption() As SteamProduction
        Dim amlSum As New SteamProduction(0, 2257, SteamProduction.Unit.MetricTonPerHour)
        Dim amlResult As SteamProduction = Nothing
        Dim airBoiler As Boilerroom_System.Boilerroom = Nothing
        If marrBoilers.Count = 0 Then
            Return New SteamProduction(Decimal.MaxValue, 2257, SteamProduction.Unit.MetricTonPerHour)
        End If
        For Each abiBoiler As IBoiler In marrBoilers
            ' Water preheating is driven by each boiler's own SteamProduced and takes no case
            ' flag, so this total does not differ between current and proposed cases.
            amlResult = BoilerWaterPreheatingConsumption(abiBoiler, abiBoiler.SteamProduced)
            If UnitUtil.IsValidNumber(amlResult) Then
                amlSum = amlSum.Add(amlResult)
            End If
        Next
        Return amlSum
    End Function

    Public Function SteamUsersSoothblowingConsumption() As SteamProduction
        Dim amlSum As New SteamProduction(0, 2257, SteamProduction.Unit.MetricTonPerHour)
        Dim amlResult As SteamProduction = Nothing
        Dim airBoiler As Boilerroom_System.Boilerroom = Nothing
        If marrBoilers.Count = 0 Then
            Return New SteamProduction(Decimal.MaxValue, 2257, SteamProduction.Unit.MetricTonPerHour)
        End If
        For Each abiBoiler As IBoiler In marrBoilers
            ' Soot blowing needs only the boiler itself; the same skip-invalid and empty-room
            ' rules as the other steam-user sums apply.
            amlResult = BoilerSoothBlowingConsumption(abiBoiler)
            If UnitUtil.IsValidNumber(amlResult) Then
                amlSum = amlSum.Add(amlResult)
            End If
        Next
        Return amlSum
    End Function

    Public Function SteamUSersAtomizationConsumption(ByVal isProposed As Boolean) As SteamProduction
        Dim amlSum As New SteamProduction(0, 2257, SteamProduction.Unit.MetricTonPerHour)
        Dim amlResult As SteamProduction = Nothing
        Dim airBoiler As Boilerroom_System.Boilerroom = Nothing
        If marrBoilers.Count = 0 Then
            Return New SteamProduction(Decimal.MaxValue, 2257, SteamProduction.Unit.MetricTonPerHour)
        End If
        Dim FuelFlow As MassFlow
        For Each abiBoiler As IBoiler In marrBoilers
            ' Fuel flow is worked out per boiler for the requested case first, because the
            ' atomization steam is computed from that fuel flow.
            FuelFlow = BoilerFuelFlow(abiBoiler, isProposed)
            amlResult = BoilerAtomizationConsumption(abiBoiler, FuelFlow)
            If UnitUtil.IsValidNumber(amlResult) Then
                amlSum = amlSum.Add(amlResult)
            End If
        Next
        Return amlSum
    End Function

    Public Function SteamUsersOtherSteamUsersConsumption() As SteamProduction
        Dim amlSum As New SteamProduction(0, 2257, SteamProduction.Unit.MetricTonPerHour)
        Dim amlResult As SteamProduction = Nothing
        Dim airBoiler As Boilerroom_System.Boilerroom = Nothing
        If marrBoilers.Count = 0 Then
            Return New SteamProduction(Decimal.MaxValue, 2257, SteamProduction.Unit.MetricTonPerHour)
        End If
        For Each abiBoiler As IBoiler In marrBoilers
            amlResult = BoilerOtherSteamUsersConsumption(abiBoiler)
            If UnitUtil.IsValidNumber(amlResult) Then
                amlSum = amlSum.Add(amlResult)
            End If
        Next
        Return amlSum
    End Function

    ''' <summary>
    ''' Adds, in kg/s, the adjusted feedwater of boilers on this stream that have no deaerator in
    ''' place, plus the adjusted outflow of each deaerator on this stream. Any invalid matching
    ''' boiler or deaerator makes the whole result the MaxValue sentinel.
    ''' </summary>
    Private Function FeedWaterBoilerFeedWaterAdjusted(ByVal FeedWater As FeedwaterStream) As MassFlow
        If FeedWater Is Nothing Then Return New MassFlow(Decimal.MaxValue)
        Try
            Dim decBoilerTotal As Decimal = 0
            For Each abiBoiler As IBoiler In marrBoilers
                If Not abiBoiler.HasDeaeratorInPlace And abiBoiler.FeedWaterName.Equals(FeedWater.Name) Then ' deaerator will take in charge the boilerflow
                    If Not abiBoiler.IsValid Then Return New MassFlow(Decimal.MaxValue)
                    decBoilerTotal += abiBoiler.BoilerAdjustedFeedWaterFlow.Value(MassFlow.Unit.KiloPerSecond)
                End If
            Next

            ' Each matching deaerator adds the outflow that DeaeratorAdjustedFlowOut sums from the
            ' boilers naming that deaerator.
            For Each axsDeaerator As IDeaerator In marrDeaerators
                If FeedWater.Name.Equals(axsDeaerator.FeedWaterName) Then
                    If Not axsDeaerator.IsValid Then Return New MassFlow(Decimal.MaxValue)
                    decBoilerTotal += DeaeratorAdjustedFlowOut(axsDeaerator).Value(MassFlow.Unit.KiloPerSecond)
                End If
            Next
            Return New MassFlow(decBoilerTotal, MassFlow.Unit.KiloPerSecond)
        Catch ex As Exception
            UtilModule.ExceptionAppend(ex)
            Return New MassFlow(Decimal.MaxValue)
        End Try
    End Function

    ''' <summary>
    ''' Lists each deaerator on this stream, followed by the names from
    ''' DeaeratorRelatedEquipmentNames, in deaerator order, and gives an empty list when none match.
    ''' FeedWater must not be Nothing, and each entry of marrDeaerators must be a
    ''' Deaerator_System.Deaerator, since the loop casts to that type and there is no Try.
    ''' </summary>
    Public Function FeedWaterRelatedEquipmentNames(ByVal FeedWater As FeedwaterStream) As List(Of String)
        Dim strRelatedEquipNames As New List(Of String)
        For Each axsDeaerator As Deaerator_System.Deaerator In marrDeaerators
            If axsDeaerator.FeedWaterName.Equals(FeedWater.Name) Then
                strRelatedEquipNames.Add(axsDeaerator.Name)
                strRelatedEquipNames.AddRange(DeaeratorRelatedEquipmentNames(axsDeaerator))
            End If
        Next
        Return strRelatedEquipNames
    End Function
    ''' <summary>
    ''' Total outflow adjusted if required
    ''' </summary>
    Public Function DeaeratorAdjustedFlowOut(ByVal Deaerator As IDeaerator) As MassFlow
        ' Sums, in kg/s, the flow of the boilers whose DeaeratorName equals this deaerator's name;
        ' an invalid matching boiler gives the sentinel.
        If Deaerator Is Nothing Then Return New MassFlow(Decimal.MaxValue)
        If Not Deaerator.IsValid Then Return New MassFlow(Decimal.MaxValue)
        Dim decDeaeratorOutFlow As Decimal = 0
        If Not decDeaeratorOutFlow = 0 Then
            Return New MassFlow(decDeaeratorOutFlow, MassFlow.Unit.KiloPerSecond)
        End If
        Try
            Dim decDeaeratorCalculatedOutFlow As Decimal = 0
            For Each abiBoiler As IBoiler In marrBoilers
                If Deaerator.Name.Equals(abiBoiler.DeaeratorName) Then
                    If Not abiBoiler.IsValid Then Return New MassFlow(Decimal.MaxValue)
                    ' For a special-case boiler, the flow is rebuilt from steam produced plus
                    ' blowdown: 9 kg/s of steam at a 10 % blowdown rate gives 9 / 0.9 = 10 kg/s. A
                    ' 100 % rate divides by zero, and the Catch turns that into the MaxValue
                    ' sentinel.
                    If abiBoiler.IsSpecialCase Then
                        decDeaeratorCalculatedOutFlow += abiBoiler.SteamProduced.Value(SteamProduction.Unit.KiloPerSecond) / (1 - abiBoiler.BlowdownRate / 100)
                    Else
                        decDeaeratorCalculatedOutFlow += abiBoiler.BoilerAdjustedFeedWaterFlow.Value(MassFlow.Unit.KiloPerSecond)
                    End If
                End If
            Next
            ' The result is stored under "DeaeratorReducedFlowOut", keyed by deaerator name and
            ' GetHashCode(False); this method never reads that entry, so it recomputes on every
            ' call.
            marrDecimalCache.SetValue("DeaeratorReducedFlowOut", Deaerator.Name, Me.GetHashCode(False), decDeaeratorCalculatedOutFlow)
            Return New MassFlow(decDeaeratorCalculatedOutFlow, MassFlow.Unit.KiloPerSecond)
        Catch ex As Exception
            UtilModule.ExceptionAppend(ex)
            Return New MassFlow(Decimal.MaxValue)
        End Try
    End Function

    ''' <summary>
    ''' Works like DeaeratorAdjustedFlowOut but is built from each boiler's BoilerFeedWaterFlow.
    ''' Passing ModifiedSteamProduction evaluates a what-if steam output for special-case boilers
    ''' and skips the cache for both reading and writing.
    ''' </summary>
    Public Function DeaeratorRawFlowOut(ByVal Deaerator As IDeaerator, Optional ModifiedSteamProduction As SteamProduction = Nothing) As MassFlow
        If Deaerator Is Nothing Then Return New MassFlow(Decimal.MaxValue)
        If Not Deaerator.IsValid Then Return New MassFlow(Decimal.MaxValue)
        If ModifiedSteamProduction Is Nothing Then
            ' A cached zero counts as a miss, so a deaerator with a true zero outflow is
            ' recomputed on each plain call.
            Dim decDeaeratorCacheOutFlow As Decimal = marrDecimalCache.GetValue("DeaeratorRawFlowOut", Deaerator.Name, GetHashCode(False))
            If Not decDeaeratorCacheOutFlow = 0 Then
                Return New MassFlow(decDeaeratorCacheOutFlow, MassFlow.Unit.KiloPerSecond)
            End If
        End If

        Try
            Dim decDeaeratorCalculatedOutFlow As Decimal = 0
            For Each abiBoiler As IBoiler In marrBoilers
                If Deaerator.Name.Equals(abiBoiler.DeaeratorName) Then
                    If Not abiBoiler.IsValid Then Return New MassFlow(Decimal.MaxValue)
                    ' With a what-if steam value, a special-case boiler adds both its feedwater
                    ' flow and the modified steam grossed up for blowdown.
                    If abiBoiler.IsSpecialCase And ModifiedSteamProduction IsNot Nothing Then
                        decDeaeratorCalculatedOutFlow += abiBoiler.BoilerFeedWaterFlow.Value(AbstractVolumeFlow.Unit.KiloPerSecond)
                        ' If UtilModule.IsValidDenominator rejects 1 - rate/100, the rate is
                        ' divided by 100.001 instead. A 100 % rate then gives 1 - 100/100.001 ≈
                        ' 0.00001, a very large but finite flow rather than a division by zero.
                        If UtilModule.IsValidDenominator(1 - abiBoiler.BlowdownRate / 100) Then
                            decDeaeratorCalculatedOutFlow += ModifiedSteamProduction.Value(SteamProduction.Unit.KiloPerSecond) / (1 - abiBoiler.BlowdownRate / 100)
                        Else
                            decDeaeratorCalculatedOutFlow += ModifiedSteamProduction.Value(SteamProduction.Unit.KiloPerSecond) / (1 - abiBoiler.BlowdownRate / 100.001D)
                        End If
                    Else
                        decDeaeratorCalculatedOutFlow += abiBoiler.BoilerFeedWaterFlow.Value(AbstractVolumeFlow.Unit.KiloPerSecond)
                    End If

                End If
            Next
            ' Only the unmodified result is cached, so a what-if call never changes what later
            ' plain calls read.
            If ModifiedSteamProduction Is Nothing Then
                marrDecimalCache.SetValue("DeaeratorRawFlowOut", Deaerator.Name, GetHashCode(False), decDeaeratorCalculatedOutFlow)
            End If
            Return New MassFlow(decDeaeratorCalculatedOutFlow, MassFlow.Unit.KiloPerSecond)
        Catch ex As Exception
            UtilModule.ExceptionAppend(ex)
            Return New MassFlow(Decimal.MaxValue)
        End Try
    End Function

    ''' <summary>
    ''' Takes the boiler-side total from FeedWaterBoilerFeedWaterAdjusted and subtracts the steam
    ''' used by this stream's deaerators for the chosen case. For example, 12 kg/s less 1.5 kg/s of
    ''' deaerator steam gives 10.5 kg/s, and a negative difference is clamped to 0.
    ''' </summary>
    Public Function FeedWaterTotalFlowAdjusted(ByVal FeedWater As FeedwaterStream, ByVal IsProposed As Boolean) As MassFlow
        If FeedWater Is Nothing Then Return New MassFlow(Decimal.MaxValue)
        Dim decbfw As Decimal = Decimal.MaxValue
        Try
            Dim amlBoilerTotal As MassFlow = FeedWaterBoilerFeedWaterAdjusted(FeedWater)
            If amlBoilerTotal.Equals(Decimal.MaxValue) Then Return New MassFlow(Decimal.MaxValue)
            Dim blnNoDeaerator As Boolean = False
            Dim decDeaeratorSteamConsumption As Decimal = 0
            Dim decDeaerSteamsum As Decimal = 0
            Dim decDeaerSteamTotal As Decimal = 0
            For Each axsDeaerator As Deaerator_System.IDeaerator In marrDeaerators
                If axsDeaerator.FeedWaterName.Equals(FeedWater.Name) Then
                    If Not axsDeaerator.IsValid Then Return New MassFlow(Decimal.MaxValue)
                    ' A deaerator whose Celsius temperature is not a valid number makes the total
                    ' invalid before its steam use is requested.
                    If Not UtilModule.IsValidNumber(axsDeaerator.Temperature.Value(Temperature.Unit.Celsius)) Then
                        Return New MassFlow(Decimal.MaxValue)
                    End If
                    ' blnNoDeaerator becomes True once any deaerator on this stream is found; if
                    ' it stays False, the boiler total is returned with nothing subtracted.
                    blnNoDeaerator = True
                    decDeaerSteamsum = DeaeratorTotalSteamUsed(axsDeaerator, IsProposed).Value(SteamProduction.Unit.KiloPerSecond)
                    If decDeaerSteamsum.Equals(Decimal.MaxValue) Then Return New MassFlow(Decimal.MaxValue)
                    decDeaerSteamTotal += decDeaerSteamsum
                End If
            Next
            If blnNoDeaerator = False Then Return amlBoilerTotal
            If decDeaerSteamTotal.Equals(Decimal.MaxValue) Then Return New MassFlow(Decimal.MaxValue)
            decbfw = amlBoilerTotal.Value(MassFlow.Unit.KiloPerSecond) - decDeaerSteamTotal
            If decbfw < 0 Then Return New MassFlow(0, MassFlow.Unit.KiloPerSecond)
            Return New MassFlow(decbfw, MassFlow.Unit.KiloPerSecond)
        Catch ex As Exception
            UtilModule.ExceptionAppend(ex)
            Return New MassFlow(Decimal.MaxValue)
        End Try
    End Function

    ''' <summary>
    ''' Same steps as the overload above, but it passes ModifiedSteamProduction to
    ''' DeaeratorTotalSteamUsed and does not check the deaerator temperature.
    ''' </summary>
    Public Function FeedWaterTotalFlowAdjusted(ByVal FeedWater As FeedwaterStream, ByVal ModifiedSteamProduction As SteamProduction, ByVal IsProposed As Boolean) As MassFlow
        If FeedWater Is Nothing Then Return New MassFlow(Decimal.MaxValue)
        Dim decbfw As Decimal = Decimal.MaxValue
        Try
            Dim amlBoilerTotal As MassFlow = FeedWaterBoilerFeedWaterAdjusted(FeedWater)
            If amlBoilerTotal.Equals(Decimal.MaxValue) Then Return New MassFlow(Decimal.MaxValue)
            Dim blnNoDeaerator As Boolean = False
            Dim decDeaeratorSteamConsumption As Decimal = 0
            Dim decDeaerSteamsum As Decimal = 0
            Dim decDeaerSteamTotal As Decimal = 0
            For Each axsDeaerator As Deaerator_System.IDeaerator In marrDeaerators
                If axsDeaerator.FeedWaterName.Equals(FeedWater.Name) Then
                    If Not axsDeaerator.IsValid Then Return New MassFlow(Decimal.MaxValue)
                    blnNoDeaerator = True
                    decDeaerSteamsum = DeaeratorTotalSteamUsed(axsDeaerator, IsProposed, ModifiedSteamProduction).Value(SteamProduction.Unit.KiloPerSecond)
                    If decDeaerSteamsum.Equals(Decimal.MaxValue) Then Return New MassFlow(Decimal.MaxValue)
                    decDeaerSteamTotal += decDeaerSteamsum
                End If
            Next
            If blnNoDeaerator = False Then Return amlBoilerTotal
            If decDeaerSteamTotal.Equals(Decimal.MaxValue) Then Return New MassFlow(Decimal.MaxValue)
            decbfw = amlBoilerTotal.Value(MassFlow.Unit.KiloPerSecond) - decDeaerSteamTotal
            If decbfw < 0 Then Return New MassFlow(0, MassFlow.Unit.KiloPerSecond)
            Return New MassFlow(decbfw, MassFlow.Unit.KiloPerSecond)
        Catch ex As Exception
            UtilModule.ExceptionAppend(ex)
            Return New MassFlow(Decimal.MaxValue)
        End Try
    End Function

    ''' <summary>
    ''' Makeup is the part of the total feedwater not covered by returned condensate: 10 kg/s at 70
    ''' % return gives 10 × 0.3 = 3 kg/s. A Nothing stream gives MassFlow.Null here, unlike the
    ''' MaxValue sentinel returned by the other checks.
    ''' </summary>
    Public Function FeedWaterMakeupFlow(ByVal FeedWater As FeedwaterStream, ByVal Isproposed As Boolean) As MassFlow
        If FeedWater Is Nothing Then Return MassFlow.Null
        Dim decValid As Decimal = Decimal.MaxValue
        ' The cache is keyed by case, stream name and GetHashCode(False). A cached zero reads as a miss,
        ' so a true zero makeup is recomputed on every call.
        Dim decMakeup As Decimal = marrDecimalCache.GetValue(If(Isproposed, "FeedWaterMakeupFlowProposed", "FeedWaterMakeupFlow"), FeedWater.Name, GetHashCode(False))
        If Not decMakeup = 0 Then
            Return New MassFlow(decMakeup, MassFlow.Unit.KiloPerSecond)
        End If
        Try
            Dim TotalFlow As Decimal = FeedWaterTotalFlowAdjusted(FeedWater, Isproposed).Value(MassFlow.Unit.KiloPerSecond)
            ' Invalid inputs return before the cache is written, so the sentinel is never cached.
            If Not UtilModule.AreValidNumbers(TotalFlow, FeedWater.CondensateReturnPercentage) Then
                Return New MassFlow(Decimal.MaxValue)
            End If
            decValid = TotalFlow * (1 - FeedWater.CondensateReturnPercentage / 100)
            marrDecimalCache.SetValue(If(Isproposed, "FeedWaterMakeupFlowProposed", "FeedWaterMakeupFlow"), FeedWater.Name, Me.GetHashCode(False), decValid)
            Return New MassFlow(decValid, MassFlow.Unit.KiloPerSecond)
        Catch ex As Exception
            UtilModule.ExceptionAppend(ex)
            Return New MassFlow(Decimal.MaxValue)
        End Try
    End Function

    ''' <summary>
    ''' Condensate is the returned share of the same total, so 10 kg/s at 70 % gives 7 kg/s; with
    ''' the same inputs, it and FeedWaterMakeupFlow add up to FeedWaterTotalFlowAdjusted.
    ''' </summary>
    Public Function FeedWaterCondensateFlow(ByVal FeedWater As FeedwaterStream, ByVal Isproposed As Boolean) As MassFlow
        If FeedWater Is Nothing Then Return New MassFlow(Decimal.MaxValue)
        Dim decValid As Decimal = Decimal.MaxValue
        ' Proposed and current results are cached under separate names, so neither case reads the
        ' other's value.
        Dim decCondReturn As Decimal = marrDecimalCache.GetValue(If(Isproposed, "FeedWaterCondensateFlowProposed", "FeedWaterCondensateFlow"), FeedWater.Name, GetHashCode(False))
        If Not decCondReturn = 0 Then
            Return New MassFlow(decCondReturn, MassFlow.Unit.KiloPerSecond)
        End If
        Try
            Dim TotalFlow As Decimal = FeedWaterTotalFlowAdjusted(FeedWater, Isproposed).Value(MassFlow.Unit.KiloPerSecond)
            If Not UtilModule.AreValidNumbers(TotalFlow, FeedWater.CondensateReturnPercentage) Then
                Return New MassFlow(Decimal.MaxValue)
            End If
            decValid = TotalFlow * (FeedWater.CondensateReturnPercentage / 100)
            marrDecimalCache.SetValue(If(Isproposed, "FeedWaterCondensateFlowProposed", "FeedWaterCondensateFlow"), FeedWater.Name, Me.GetHashCode(False), decValid)
            Return New MassFlow(decValid, MassFlow.Unit.KiloPerSecond)
        Catch ex As Exception
            UtilModule.ExceptionAppend(ex)
            Return New MassFlow(Decimal.MaxValue)
        End Try
    End Function
End Class
End Namespace
