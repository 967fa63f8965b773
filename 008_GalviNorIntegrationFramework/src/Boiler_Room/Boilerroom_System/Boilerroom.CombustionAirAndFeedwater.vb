' Aggregates boiler-room totals for combustion air, feedwater and steam from per-boiler,
' per-feedwater-stream and per-deaerator values. Room-level overloads walk either the marrBoilers
' list, the feedwater stream names that the controller's HeatRecoveryTunnel generates for the
' chosen case, or the marrDeaerators list. Each item's value is converted to a fixed unit (kg/s,
' kW, t/h or °C) and checked before it is added to the running result. Most totals become Null as
' soon as one item or number is invalid. Exceptions are passed to UtilModule.ExceptionAppend, and
' a default-constructed measure is returned in their place. Deaerator recovered steam is cached in
' marrDecimalCache, keyed by name, IsProposed and the room's hash code.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.HeatExchange.Stream.BoilerStreams
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Combustion
Imports GalviNor.Util.Collections

Namespace Boiler_Room.Boilerroom_System
Partial Public Class Boilerroom
    Inherits BaseEquipmentRoom
    Implements IEquatable(Of Boilerroom)

#Region "Declarations"
#End Region

#Region "Boiler Room Properties"

    ''' <summary>
    ''' Sums each boiler's humid combustion air flow in kg/s. Boilers whose fuel IsFuelElectric
    ''' reports as electric add nothing, so a room of only electric boilers yields 0 kg/s, not Null.
    ''' Example: boilers at 1.2 and 0.8 kg/s plus one electric boiler give 2.0 kg/s.
    ''' </summary>
    Public Overloads Function CombustionAirHumidFlow(ByVal IsProposed As Boolean) As MassFlow
        Try
            Dim txDblRes As Decimal = 0.0
            Dim txDblTmp As Decimal = 0.0

            ' An empty boiler list returns Null rather than zero, so callers can tell "no boilers"
            ' apart from "no flow".
            If Me.marrBoilers.Count > 0 Then
                For Each Boiler As IBoiler In marrBoilers

                    'Only return one value, not array
                    If Not Boiler.IsValid Then Return MassFlow.Null
                    'Only return one value, not array

                    If Not Fuel.Fuels.IsFuelElectric(Boiler.Fuel) Then
                        ' The IsValid check above runs before the fuel test, so an invalid
                        ' electric boiler still turns the whole total into Null.
                        txDblTmp = Me.CombustionAirHumidFlow(Boiler, IsProposed).Value(MassFlow.Unit.KiloPerSecond)
                        ' AreValidNumbers tests both the running total and the new value. One bad
                        ' value discards the whole sum instead of being skipped.
                        If Not UtilModule.AreValidNumbers(txDblRes, txDblTmp) Then Return MassFlow.Null
                        txDblRes += txDblTmp
                    Else
                        Continue For
                    End If

                Next
            Else
                Return MassFlow.Null
            End If

            Return New MassFlow(txDblRes, MassFlow.Unit.KiloPerSecond)
        Catch ex As Exception
            ' After the exception is recorded, a default MassFlow is returned, which is a
            ' different result from the MassFlow.Null used for invalid data.
            UtilModule.ExceptionAppend(ex)
            Return New MassFlow
        End Try
    End Function

    ''' <summary>
    ''' Uses the same pattern as CombustionAirHumidFlow, but sums each non-electric boiler's
    ''' combustion air heat recovery in kW. It returns Null for an empty list, an invalid boiler or
    ''' an invalid number.
    ''' </summary>
    Public Overloads Function CombustionAirHeatRecovery(ByVal IsProposed As Boolean) As HeatLoad

        Try
            Dim txDblRes As Decimal = 0.0
            Dim txDblTmp As Decimal = 0.0

            If Me.marrBoilers.Count > 0 Then
                For Each Boiler As IBoiler In marrBoilers

                    'Only return one value, not array
                    If Not Boiler.IsValid Then Return HeatLoad.Null
                    'Only return one value, not array

                    If Not Fuel.Fuels.IsFuelElectric(Boiler.Fuel) Then
                        ' The argument types select the per-boiler overload, so this is not a
                        ' recursive call to the room-level method.
                        txDblTmp = CombustionAirHeatRecovery(Boiler, IsProposed).Value(HeatLoad.Unit.KiloWatt)
                        If Not UtilModule.AreValidNumbers(txDblRes, txDblTmp) Then Return HeatLoad.Null
                        txDblRes += txDblTmp
                    Else
                        Continue For
                    End If
                Next
            Else
                Return HeatLoad.Null
            End If

            Return New HeatLoad(txDblRes, HeatLoad.Unit.KiloWatt)
        Catch ex As Exception
            UtilModule.ExceptionAppend(ex)
            Return New HeatLoad
        End Try

    End Function

    ''' <summary>
    ''' Re-expresses the boiler's combustion-air preheating steam consumption, read in kW, as a
    ''' HeatLoad in kW. There is no Try block here, so exceptions rise to the caller; the room-level
    ''' overload below catches them.
    ''' </summary>
    Public Overloads Function CombustionAirHotUtility(ByVal Boiler As Boiler_System.IBoiler, ByVal IsProposed As Boolean) As HeatLoad
        Return New HeatLoad(Me.CombustionAirPreheatingSteamConsumption(Boiler, IsProposed).Value(SteamProduction.Unit.KiloWatt), HeatLoad.Unit.KiloWatt)
    End Function

    ''' <summary>
    ''' Sums the per-boiler hot utility in kW over non-electric boilers. Unlike the two sums above,
    ''' it does not check Boiler.IsValid. Only an empty list or an invalid number produces Null.
    ''' </summary>
    Public Overloads Function CombustionAirHotUtility(ByVal IsProposed As Boolean) As HeatLoad

        Try
            Dim txDblRes As Decimal = 0.0
            Dim txDblTmp As Decimal = 0.0

            If Me.marrBoilers.Count > 0 Then
                For Each Boiler As IBoiler In marrBoilers
                    If Not Fuel.Fuels.IsFuelElectric(Boiler.Fuel) Then
                        txDblTmp = Me.CombustionAirHotUtility(Boiler, IsProposed).Value(HeatLoad.Unit.KiloWatt)
                        If Not UtilModule.AreValidNumbers(txDblRes, txDblTmp) Then Return HeatLoad.Null
                        txDblRes += txDblTmp
                    Else
                        Continue For
                    End If
                Next
            Else
                Return HeatLoad.Null
            End If

            Return New HeatLoad(txDblRes, HeatLoad.Unit.KiloWatt)
        Catch ex As Exception
            UtilModule.ExceptionAppend(ex)
            Return New HeatLoad
        End Try
    End Function

#End Region

#Region "Boiler Room Feedwater Properties"

    ''' <summary>
    ''' Returns total mainstream water flow rate. Includes all types of water: raw, demin, soft, etc.
    ''' </summary>
    ''' <returns>Total water mass flow rate: Mainstream in.</returns>
    ''' <remarks>Feedwater is assumed to be water passed through the main heat exchangers.</remarks>
    Public Function FeedWaterMakeupFlow(ByVal IsProposed As Boolean) As MassFlow
        Try
            Dim txDblRes As Decimal = 0.0
            Dim txDblTmp As Decimal = 0.0

            ' Stream names come from the HeatRecoveryTunnel for the selected case. A name whose
            ' stream lookup returns Nothing is skipped silently, while a stream that exists but is
            ' invalid makes the result Null.
            For Each txFeedwaterStreamName As String In Me.mobjController.HeatRecoveryTunnel.GenerateFeedwaterStreamNames(IsProposed)

                Dim txObjFeedwaterStream As FeedwaterStream = Me.mobjController.HeatRecoveryTunnel.GetFeedwaterStream(txFeedwaterStreamName, IsProposed)

                If Not txObjFeedwaterStream Is Nothing Then
                    'Only return one value, not array
                    If Not txObjFeedwaterStream.IsValid Then Return MassFlow.Null
                    'Only return one value, not array
                    txDblTmp = Me.FeedWaterMakeupFlow(txObjFeedwaterStream, IsProposed).Value(MassFlow.Unit.KiloPerSecond)
                    If Not UtilModule.AreValidNumbers(txDblRes, txDblTmp) Then Return MassFlow.Null
                    txDblRes += txDblTmp
                End If

            Next

            ' The boiler count is checked only after the loop, and it is read from the project's
            ' Proposed or Base boiler room rather than from this instance's marrBoilers. When that
            ' room has no boilers, the result is -1 kg/s whatever was summed.
            If IsProposed Then
                If Me.mobjController.Project.ProposedBoilerroom.Boilers.Count = 0 Then
                    Return New MassFlow(New Decimal(-1), MassFlow.Unit.KiloPerSecond)
                End If
            Else
                If Me.mobjController.Project.BaseBoilerroom.Boilers.Count = 0 Then
                    Return New MassFlow(New Decimal(-1), MassFlow.Unit.KiloPerSecond)
                End If
            End If


            ' With no feedwater streams at all and at least one boiler, this returns 0 kg/s.
            Return New MassFlow(txDblRes, MassFlow.Unit.KiloPerSecond)
        Catch ex As Exception
            UtilModule.ExceptionAppend(ex)
            Return New MassFlow
        End Try
    End Function


    ''' <summary>
    ''' Follows the same steps as FeedWaterMakeupFlow but sums each stream's condensate flow.
    ''' Missing streams are skipped, invalid streams give Null, and a case with no boilers gives -1
    ''' kg/s.
    ''' </summary>
    Public Function FeedWaterCondensateFlow(ByVal IsProposed As Boolean) As MassFlow
        Try
            Dim txDblRes As Decimal = 0.0
            Dim txDblTmp As Decimal = 0.0

            For Each txFeedwaterStreamName In Me.mobjController.HeatRecoveryTunnel.GenerateFeedwaterStreamNames(IsProposed)

                Dim txObjFeedwaterStream As FeedwaterStream = Me.mobjController.HeatRecoveryTunnel.GetFeedwaterStream(txFeedwaterStreamName, IsProposed)
                If Not txObjFeedwaterStream Is Nothing Then

                    'Only return one value, not array
                    If Not txObjFeedwaterStream.IsValid Then Return MassFlow.Null
                    'Only return one value, not array
                    txDblTmp = Me.FeedWaterCondensateFlow(txObjFeedwaterStream, IsProposed).Value(MassFlow.Unit.KiloPerSecond)
                    If Not UtilModule.AreValidNumbers(txDblRes, txDblTmp) Then Return MassFlow.Null
                    txDblRes += txDblTmp

                End If

            Next

            If IsProposed Then
                If Me.mobjController.Project.ProposedBoilerroom.Boilers.Count = 0 Then
                    Return New MassFlow(New Decimal(-1), MassFlow.Unit.KiloPerSecond)
                End If
            Else
                If Me.mobjController.Project.BaseBoilerroom.Boilers.Count = 0 Then
                    Return New MassFlow(New Decimal(-1), MassFlow.Unit.KiloPerSecond)
                End If
            End If

            Return New MassFlow(txDblRes, MassFlow.Unit.KiloPerSecond)
        Catch ex As Exception
            UtilModule.ExceptionAppend(ex)
            Return New MassFlow
        End Try
    End Function

    ''' <summary>
    ''' Returns total water flow rate on mainstream feedwater.
    ''' </summary>
    ''' <returns>Total water mass flow rate: Mainstream water, in and returned.</returns>
    ''' <remarks>Feedwater is assumed to be water passed through the main heat exchangers.</remarks>
    Public Overloads Function FeedWaterTotalFlowRate(ByVal FeedwaterName As String, ByVal IsProposed As Boolean) As MassFlow

        Try
            Dim txDblRes As New MassFlow
            Dim txObjFeedwaterStream As FeedwaterStream

            ' A missing stream or an invalid stream leaves txDblRes as a default-constructed
            ' MassFlow, and that is what gets returned.
            txObjFeedwaterStream = Me.mobjController.HeatRecoveryTunnel.GetFeedwaterStream(FeedwaterName, IsProposed)

            'Verify block has a feedwater stream.
            If Not txObjFeedwaterStream Is Nothing AndAlso txObjFeedwaterStream.IsValid Then
                ' At 100 % make-up or more, the stream's own flow is not used; the stream's
                ' make-up flow is returned instead.
                If txObjFeedwaterStream.MakeUpPercentage >= 100 Then
                    txDblRes = Me.FeedWaterMakeupFlow(txObjFeedwaterStream, IsProposed)
                Else
                    ' Below 100 % make-up, a clone of the stream's own FlowRate is returned.
                    ' Example: 99.9 % takes this branch, while 100 % uses the make-up flow
                    ' instead.
                    txDblRes = CType(txObjFeedwaterStream.FlowRate.Clone, MassFlow)
                End If
            End If

            Return txDblRes
        Catch ex As Exception
            UtilModule.ExceptionAppend(ex)
            Return New MassFlow
        End Try

    End Function

    ''' <summary>
    ''' Sums FeedWaterTotalFlowRate over every stream in kg/s. Missing and invalid streams are both
    ''' skipped here rather than nulling the total, unlike the make-up and condensate sums.
    ''' </summary>
    Public Overloads Function FeedWaterTotalFlowRate(ByVal IsProposed As Boolean) As MassFlow

        Try
            Dim txDblRes As Decimal = 0.0
            Dim txDblTmp As Decimal = 0.0
            Dim txObjFeedwaterStream As FeedwaterStream

            For Each txFeedwaterStreamName In Me.mobjController.HeatRecoveryTunnel.GenerateFeedwaterStreamNames(IsProposed)
                txObjFeedwaterStream = Me.mobjController.HeatRecoveryTunnel.GetFeedwaterStream(txFeedwaterStreamName, IsProposed)

                'Verify boiler room has a feedwater stream.
                If Not txObjFeedwaterStream Is Nothing AndAlso txObjFeedwaterStream.IsValid Then
                    txDblTmp = Me.FeedWaterTotalFlowRate(txFeedwaterStreamName, IsProposed).Value(MassFlow.Unit.KiloPerSecond)
                    ' An invalid number returns a default MassFlow here, not MassFlow.Null as in
                    ' the other feedwater sums.
                    If Not UtilModule.AreValidNumbers(txDblRes, txDblTmp) Then Return New MassFlow
                    txDblRes += txDblTmp
                End If
            Next

            ' As in the other feedwater sums, a selected case with no boilers overrides the total
            ' with -1 kg/s.
            If IsProposed Then
                If Me.mobjController.Project.ProposedBoilerroom.Boilers.Count = 0 Then
                    Return New MassFlow(New Decimal(-1), MassFlow.Unit.KiloPerSecond)
                End If
            Else
                If Me.mobjController.Project.BaseBoilerroom.Boilers.Count = 0 Then
                    Return New MassFlow(New Decimal(-1), MassFlow.Unit.KiloPerSecond)
                End If
            End If

            Return New MassFlow(txDblRes, MassFlow.Unit.KiloPerSecond)
        Catch ex As Exception
            UtilModule.ExceptionAppend(ex)
            Return New MassFlow
        End Try
    End Function


    ''' <summary>
    ''' Returns a clone of the named stream's HeatRecovered without checking IsValid. A missing
    ''' stream yields a HeatLoad of -1 in the constructor's default unit.
    ''' </summary>
    Public Overloads Function FeedWaterHeatRecovery(ByVal FeedwaterName As String, ByVal IsProposed As Boolean) As HeatLoad
        Try
            Dim txObjFeedwaterStream As FeedwaterStream

            txObjFeedwaterStream = Me.mobjController.HeatRecoveryTunnel.GetFeedwaterStream(FeedwaterName, IsProposed)
            'Verify block has a feedwater stream.
            If txObjFeedwaterStream Is Nothing Then Return New HeatLoad(New Decimal(-1))

            Return CType(txObjFeedwaterStream.HeatRecovered.Clone(), HeatLoad)
        Catch ex As Exception
            UtilModule.ExceptionAppend(ex)
            Return New HeatLoad
        End Try
    End Function

    ''' <summary>
    ''' Adds the named-stream heat recovery over every valid stream using HeatLoad.Add, starting
    ''' from 0 kW. Missing and invalid streams are skipped.
    ''' </summary>
    Public Overloads Function FeedWaterHeatRecovery(ByVal IsProposed As Boolean) As HeatLoad
        Try
            Dim txDblRes As HeatLoad = New HeatLoad(Decimal.Zero, HeatLoad.Unit.KiloWatt)
            Dim txDblTmp As HeatLoad = New HeatLoad(Decimal.Zero, HeatLoad.Unit.KiloWatt)

            For Each txFeedwaterStreamName In Me.mobjController.HeatRecoveryTunnel.GenerateFeedwaterStreamNames(IsProposed)
                Dim txObjFeedwaterStream As FeedwaterStream = Me.mobjController.HeatRecoveryTunnel.GetFeedwaterStream(txFeedwaterStreamName, IsProposed)
                'Verify boiler room has a feedwater stream.
                If Not txObjFeedwaterStream Is Nothing AndAlso txObjFeedwaterStream.IsValid Then
                    txDblTmp = Me.FeedWaterHeatRecovery(txFeedwaterStreamName, IsProposed)
                    ' This validity check works on the HeatLoad measures themselves through
                    ' UnitUtil, not on plain decimals through UtilModule.
                    If Not UnitUtil.AreValidNumbers(txDblRes, txDblTmp) Then Return HeatLoad.Null
                    txDblRes = txDblRes.Add(CType(txDblTmp, HeatLoad))
                End If
            Next

            ' With no boilers in the selected case, the result here is HeatLoad.Null rather than
            ' the -1 used by the flow sums.
            If IsProposed Then
                If Me.mobjController.Project.ProposedBoilerroom.Boilers.Count = 0 Then
                    Return HeatLoad.Null
                End If
            Else
                If Me.mobjController.Project.BaseBoilerroom.Boilers.Count = 0 Then
                    Return HeatLoad.Null
                End If
            End If

            Return New HeatLoad(txDblRes)
        Catch ex As Exception
            UtilModule.ExceptionAppend(ex)
            Return New HeatLoad
        End Try
    End Function

    ''' <summary>
    ''' Returns a clone of the named stream's FinalTemperature, or Temperature.Null when no stream
    ''' has that name. The stream's IsValid flag is not consulted.
    ''' </summary>
    Public Overloads Function FeedWaterFinalTemperature(ByVal FeedwaterName As String, ByVal IsProposed As Boolean) As Temperature
        Dim txObjFeedwaterStream As FeedwaterStream

        Try
            txObjFeedwaterStream = Me.mobjController.HeatRecoveryTunnel.GetFeedwaterStream(FeedwaterName, IsProposed)
            'Verify block has a feedwater stream.
            If Not txObjFeedwaterStream Is Nothing Then Return CType(txObjFeedwaterStream.FinalTemperature.Clone(), Temperature)
            Return Temperature.Null
        Catch ex As Exception
            UtilModule.ExceptionAppend(ex)
            Return New Temperature
        End Try
    End Function

    ''' <summary>
    ''' Returns main fluid final temperature.
    ''' </summary>
    ''' <returns>Temperature</returns>
    ''' <remarks></remarks>
    Public Overloads Function FeedWaterFinalTemperature(ByVal IsProposed As Boolean) As Temperature
        ' Computes a flow-weighted mean of the cold-side final temperature of the last exchanger
        ' in each stream. Example: streams at 80 °C with 2 kg/s and 60 °C with 1 kg/s give (160 +
        ' 60) / 3 = 73.33 °C.
        Dim txObjFeedwaterStream As FeedwaterStream
        ' Both accumulators start at -1 to mark that nothing has been added yet. The first usable
        ' stream resets each one to zero whenever IsValidNumber rejects its current value.
        Dim txDblRef As Decimal = Decimal.MinusOne
        Dim txDblRefFR As Decimal = Decimal.MinusOne

        Try

            For Each txFeedwaterStreamName As String In Me.mobjController.HeatRecoveryTunnel.GenerateFeedwaterStreamNames(IsProposed)
                txObjFeedwaterStream = Me.mobjController.HeatRecoveryTunnel.GetFeedwaterStream(txFeedwaterStreamName, IsProposed)

                'Verify boiler room has a feedwater stream.
                If Not txObjFeedwaterStream Is Nothing Then
                    ' Only streams whose last exchanger has a valid cold-side temperature and flow
                    ' contribute. A stream with an empty exchanger collection makes Last throw,
                    ' which ends in the Catch below.
                    If UnitUtil.AreValidNumbers(New AMeasure() {txObjFeedwaterStream.Exchangers.Last.Value.ColdSide.FinalTemperature, _
                                                                txObjFeedwaterStream.Exchangers.Last.Value.ColdSide.FlowRate}) Then
                        If Not UtilModule.IsValidNumber(txDblRef) Then txDblRef = Decimal.Zero
                        txDblRef += txObjFeedwaterStream.Exchangers.Last.Value.ColdSide.FinalTemperature.Value(Temperature.Unit.Celsius) * _
                                    txObjFeedwaterStream.Exchangers.Last.Value.ColdSide.FlowRate.Value(MassFlow.Unit.KiloPerSecond)

                        If Not UtilModule.IsValidNumber(txDblRefFR) Then txDblRefFR = Decimal.Zero
                        txDblRefFR += txObjFeedwaterStream.Exchangers.Last.Value.ColdSide.FlowRate.Value(MassFlow.Unit.KiloPerSecond)

                    End If
                End If
            Next

            ' IsValidDenominator guards the division. Zero total flow, or no contributing stream
            ' at all, falls through to the Else branch.
            If UtilModule.AreValidNumbers(txDblRef, txDblRefFR) And UtilModule.IsValidDenominator(txDblRefFR) Then
                Return New Temperature(txDblRef / txDblRefFR)
            Else
                ' When no mean can be formed, the result is 0 °C if the selected case has boilers,
                ' and Temperature.Null otherwise.
                If IsProposed Then
                    If Me.mobjController.Project.ProposedBoilerroom.Boilers.Count > 0 Then Return New Temperature(Decimal.Zero, Temperature.Unit.Celsius)
                Else
                    If Me.mobjController.Project.BaseBoilerroom.Boilers.Count > 0 Then Return New Temperature(Decimal.Zero, Temperature.Unit.Celsius)
                End If

                Return Temperature.Null
            End If
        Catch ex As Exception
            UtilModule.ExceptionAppend(ex)
            ' An exception here returns a Temperature of -1, unlike the other methods, which
            ' return a default-constructed measure.
            Return New Temperature(New Decimal(-1))
        End Try
    End Function
#End Region

#Region "Deaerator Name"
    ''' <summary>
    ''' Sums recovered steam in t/h over all deaerators and computes a flow-weighted steam enthalpy.
    ''' The pair is cached per case in marrDecimalCache.
    ''' </summary>
    Public Function DeaeratorRecoveredSteam(ByVal IsProposed As Boolean) As SteamProduction
        Dim txDblCas, txDblCase As Decimal
        Dim txDblTmp As Decimal

        If Me.marrDeaerators.Count > 0 Then
            ' Cache keys combine the value name, IsProposed as text and GetHashCode(False), so
            ' each case of each room state has its own entry.
            txDblCas = Me.marrDecimalCache.GetValue("DeaeratorRecoveredSteam", IsProposed.ToString, Me.GetHashCode(False))
            txDblCase = Me.marrDecimalCache.GetValue("DeaeratorRecoveredSteamEnthalpie", IsProposed.ToString, Me.GetHashCode(False))
            ' The cached pair is used only when both values are nonzero. A total that really is
            ' zero is therefore recomputed on every call.
            If Not txDblCas = Decimal.Zero And Not txDblCase = Decimal.Zero Then Return New Units.SteamProduction(txDblCas, txDblCase, SteamProduction.Unit.MetricTonPerHour)
            Try
                Dim txDblRes As Decimal = 0.0
                Dim txDblTmpEnth As Decimal = 0.0

                For Each Deaerator As IDeaerator In marrDeaerators
                    If Not Deaerator.IsValid Then Return New Units.SteamProduction
                    ' Each deaerator's steam is fetched with Nothing as the second argument, so
                    ' IsProposed affects only the cache keys.
                    txDblTmp = DeaeratorRecoveredSteam(Deaerator, Nothing).Value(SteamProduction.Unit.MetricTonPerHour)
                    If Not UtilModule.AreValidNumbers(txDblRes, txDblTmp) Then Return New Units.SteamProduction
                    txDblRes += txDblTmp
                    ' Enthalpy is weighted by flow. Example: 2 t/h at 2700 and 3 t/h at 2600 give
                    ' (5400 + 7800) / 5 = 2640.
                    txDblTmpEnth += Deaerator.SteamEnthalpie * txDblTmp
                Next

                If txDblRes > Decimal.Zero Then
                    txDblTmpEnth = txDblTmpEnth / txDblRes
                Else
                    ' With zero total flow, the fixed 2257 value is used, the same figure this
                    ' file passes as enthalpy to SteamProduction elsewhere.
                    txDblTmpEnth = 2257
                End If

                ' Zero results are stored too, but the nonzero test on lookup means they never
                ' satisfy a later read.
                Me.marrDecimalCache.SetValue("DeaeratorRecoveredSteam", IsProposed.ToString, Me.GetHashCode(False), txDblRes)
                Me.marrDecimalCache.SetValue("DeaeratorRecoveredSteamEnthalpie", IsProposed.ToString, Me.GetHashCode(False), txDblTmpEnth)

                Return New Units.SteamProduction(txDblRes, txDblTmpEnth, SteamProduction.Unit.MetricTonPerHour)
            Catch ex As Exception
                UtilModule.ExceptionAppend(ex)
                Return New Units.SteamProduction
            End Try
        Else
            ' Having no deaerators is checked before the cache, and it returns a steam production
            ' of -1.
            Return New Units.SteamProduction(New Decimal(-1))
        End If
    End Function
#End Region


    ''' <summary>
    ''' Adds the deaerator utility steam to the boiler users' total consumption. The deaerator part
    ''' is added only when both measures are valid; otherwise the users' total is returned alone,
    ''' whether valid or not.
    ''' </summary>
    Public Function SteamBoilerRoomTotalUsage(ByVal IsProposed As Boolean) As SteamProduction

        Dim txSteamTotal As New SteamProduction(Decimal.Zero, 2257, SteamProduction.Unit.MetricTonPerHour)

        Dim txSteamDeaeratorConsumption As SteamProduction = Nothing
        Dim txBoilerRoom As Boilerroom = Nothing


        If Not Me.marrBoilers.Count > 0 Then
            ' With no boilers, the result is -1 t/h with an enthalpy of 2257.
            Return New SteamProduction(New Decimal(-1), 2257, SteamProduction.Unit.MetricTonPerHour)
        Else
            txSteamTotal = Me.SteamUsersTotalConsumption(IsProposed)

            txSteamDeaeratorConsumption = Me.DeaeratorUtilitySteamUsed(IsProposed)

            If UnitUtil.AreValidNumbers(New AMeasure() {txSteamTotal, txSteamDeaeratorConsumption}) Then
                ' Add returns a new measure, so its result must be assigned back to txSteamTotal.
                txSteamTotal = txSteamTotal.Add(New SteamProduction(txSteamDeaeratorConsumption))
            End If

            Return txSteamTotal

        End If

    End Function

    ''' <summary>
    ''' Returns total Boiler room steam consumption.
    ''' </summary>
    ''' <returns>MetricTon/h</returns>
    ''' <remarks>Represents steam for preheating combustion air and condensate return heating.</remarks>
    Public Overloads Function SteamUsersTotalConsumption(ByVal IsProposed As Boolean) As SteamProduction

        ' The running total starts at 0 t/h with an enthalpy of 2257. Once boilers exist, the
        ' result is always a number.
        Dim txSteamTotal As New SteamProduction(Decimal.Zero, 2257, SteamProduction.Unit.MetricTonPerHour)
        Dim txSteamBoilerConsumption As SteamProduction = Nothing
        Dim txBoilerRoom As Boilerroom = Nothing


        'Validations
        If Not Me.marrBoilers.Count > 0 Then
            Return New SteamProduction(New Decimal(-1), 2257, SteamProduction.Unit.MetricTonPerHour)
        Else
            For Each Boiler As IBoiler In marrBoilers
                'Only return one value, not array
                txSteamBoilerConsumption = Me.BoilerSteamUsersTotalConsumption(Boiler, IsProposed)
                ' Invalid per-boiler values are skipped rather than nulling the sum. Example: 1.5
                ' t/h, an invalid boiler and 0.5 t/h give 2.0 t/h.
                If UnitUtil.IsValidNumber(txSteamBoilerConsumption) Then
                    txSteamTotal = txSteamTotal.Add(txSteamBoilerConsumption)
                End If
            Next
        End If

        'Return total steam consumption.
        Return txSteamTotal


    End Function

End Class
End Namespace
