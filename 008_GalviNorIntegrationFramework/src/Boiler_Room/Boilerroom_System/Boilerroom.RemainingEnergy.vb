' Estimates, in kilowatts, how much heat the boiler room already recovers and how much remains
' recoverable from flue gas, blowdown and flash condensers cooled to 20 °C. Per-item functions
' compute one boiler or condenser, and the matching aggregate overloads loop over the room's owned
' lists (marrBoilers, marrFlashCondensers, marrEconomizers, marrDeaerators) and add them up.
' RemainingEnergyAvailable sits on top and combines the three remaining-energy totals. Several
' aggregates memoise their totals in marrDecimalCache, keyed by function name, the IsProposed flag
' and a model hash. Failures are reported as a HeatLoad built from Decimal.MaxValue rather than as
' exceptions.
#Region "Imports"

Imports System.Xml.Serialization
Imports GalviNor.Combustion
Imports GalviNor.Combustion.FuelFamily
Imports GalviNor.Combustion.OilStream
Imports GalviNor.Combustion.GaseousStream
Imports GalviNor.Combustion.AirStream
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Combustion.FlueGas
Imports GalviNor.Combustion.Hydrogen
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatTransferSystem
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.Boiler_Room.FlashCondenser_System
Imports GalviNor.Physics.HeatTransfer
Imports GalviNor.Util.Collections

#End Region

Namespace Boiler_Room.Boilerroom_System
Partial Public Class Boilerroom
    Inherits BaseEquipmentRoom
    Implements IEquatable(Of Boilerroom)




    'These are the major equipment lists that are "owned" by the boiler room. All other equipment
    'references these lists and has a related property that references items by their Name.


#Region "heat recovery values"

    ''' <summary>
    ''' Adds up the heat already recovered by every flash condenser. An empty list returns the
    ''' Decimal.MaxValue failure value, not zero. One invalid condenser, or one failed per-condenser
    ''' result, makes the whole total fail. Unlike FlashCondenserEnergyRemaining, this total is not
    ''' cached.
    ''' </summary>
    Public Function FlashCondenserHeatRecovery(ByVal IsProposed As Boolean) As HeatLoad
        Try

            Dim dblTotal As Decimal = 0

            If marrFlashCondensers.Count <= 0 Then
                Return New HeatLoad(Decimal.MaxValue)
            End If

            For Each flashCondenser As IFlashCondenser In marrFlashCondensers
                If Not flashCondenser.IsValid Then
                    Return New HeatLoad(Decimal.MaxValue)
                End If

                Dim dblFlashheatRecovery As Decimal = FlashCondenserHeatRecovery(flashCondenser, IsProposed).Value(HeatLoad.Unit.KiloWatt)

                ' The running total is checked together with the new value, so a failure value
                ' stops the sum before it is added in.
                If Not GalviNor.Util.UtilModule.AreValidNumbers(dblTotal, dblFlashheatRecovery) Then
                    Return New HeatLoad(Decimal.MaxValue)
                End If
                dblTotal += dblFlashheatRecovery
            Next
            Return New HeatLoad(dblTotal, HeatLoad.Unit.KiloWatt)
        Catch ex As Exception
            Call GalviNor.Util.UtilModule.ExceptionAppend(ex)
            Return New HeatLoad(Decimal.MaxValue)
        End Try

    End Function
    ''' <summary>
    ''' Finds the heat recovered from one flash condenser by one of two routes. If its flash is sent
    ''' to a deaerator, the energy comes from FlashCondenserEnergy at that deaerator's temperature.
    ''' Otherwise it is the energy logged against the condenser's name on its heat recovery stream
    ''' from the controller, chosen by IsProposed.
    ''' </summary>
    Public Function FlashCondenserHeatRecovery(ByVal FlashCondenser As IFlashCondenser, ByVal IsProposed As Boolean) As HeatLoad
        Try
            Dim heatRecoveryStream As HeatRecoveryStream = Nothing
            Dim objDeaerator As Deaerator_System.IDeaerator
            Dim Temp As Temperature

            If FlashCondenser Is Nothing Then Return New HeatLoad(Decimal.MaxValue)
            If Not FlashCondenser.IsValid Then Return New HeatLoad(Decimal.MaxValue)
            ' Fails only when both the stream name and the deaerator name are empty. `And` is not
            ' short-circuiting, so both checks always run.
            If GalviNor.Util.UtilModule.IsNullOrEmptyString(FlashCondenser.StreamName) And GalviNor.Util.UtilModule.IsNullOrEmptyString(FlashCondenser.DeaeratorName) Then Return New HeatLoad(Decimal.MaxValue)

            If FlashCondenser.FlashUtilisation = enumFlashUtilisation.SentToDeaerator Then
                objDeaerator = (marrDeaerators.Find(FlashCondenser.DeaeratorName))
                ' A deaerator name that names no deaerator in marrDeaerators counts as no recovery
                ' (0 kW), not as a failure.
                If objDeaerator Is Nothing Then
                    Return New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                End If

                Temp = New Temperature(objDeaerator.Temperature)

                Return FlashCondenserEnergy(FlashCondenser, Temp)
            Else
                ' A stream name that the controller cannot resolve is a failure, unlike the
                ' missing-deaerator case above.
                heatRecoveryStream = mobjController.GetHeatRecoveryStream(FlashCondenser.StreamName, IsProposed)
                If heatRecoveryStream Is Nothing Then Return New HeatLoad(Decimal.MaxValue)


                Return heatRecoveryStream.GetExchangerEnergy(FlashCondenser.Name)
            End If
        Catch ex As Exception
            Call GalviNor.Util.UtilModule.ExceptionAppend(ex)
            Return New HeatLoad(Decimal.MaxValue)
        End Try
    End Function
    ''' <summary>
    ''' Adds up the energy still left in every flash condenser after recovery, with the same
    ''' all-or-nothing validity rules as FlashCondenserHeatRecovery.
    ''' </summary>
    Public Function FlashCondenserEnergyRemaining(ByVal IsProposed As Boolean) As HeatLoad
        Try
            Dim dblTotal As Decimal = 0

            Dim dblModelHashcode As Integer = GetHashCode(False)

            If marrFlashCondensers.Count <= 0 Then
                Return New HeatLoad(Decimal.MaxValue)
            End If

            ' The cache key mixes this room's hash with the heat recovery model's hash, so
            ' changing either one makes the stored total unreachable and forces a recompute.
            dblModelHashcode = dblModelHashcode Xor mobjController.HeatRecoveryTunnel.GetHeatRecoveryModelHashCode(IsProposed)
            Dim dblValue As Decimal = marrDecimalCache.GetValue("FlashCondenserEnergyRemaining", IsProposed.ToString(), dblModelHashcode)
            ' A stored total of exactly 0 cannot be told apart from a cache miss, so a room whose
            ' remaining energy is 0 kW is recomputed on every call.
            If dblValue <> 0 Then
                Return New HeatLoad(dblValue, HeatLoad.Unit.KiloWatt)
            End If

            For Each FlashCondenser As IFlashCondenser In marrFlashCondensers
                If Not FlashCondenser.IsValid Then
                    Return New HeatLoad(Decimal.MaxValue)
                End If


                dblValue = FlashCondenserEnergyRemaining(FlashCondenser, IsProposed).Value(HeatLoad.Unit.KiloWatt)


                If Not GalviNor.Util.UtilModule.AreValidNumbers(dblTotal, dblValue) Then
                    Return New HeatLoad(Decimal.MaxValue)
                End If

                dblTotal += dblValue
            Next

            ' Only a complete, valid total reaches the cache; every early return above skips this
            ' line.
            marrDecimalCache.SetValue("FlashCondenserEnergyRemaining", IsProposed.ToString(), dblModelHashcode, dblTotal)

            Return New HeatLoad(dblTotal, HeatLoad.Unit.KiloWatt)
        Catch ex As Exception
            Call GalviNor.Util.UtilModule.ExceptionAppend(ex)
            Return New HeatLoad(Decimal.MaxValue)
        End Try
    End Function
    ''' <summary>
    ''' Gives the remaining energy of one condenser as its total flash energy minus the heat already
    ''' recovered, clamped at zero. For example, 120 kW with 45 kW recovered gives 75 kW, and 120 kW
    ''' with 150 kW recovered gives 0 kW, not −30. The deaerator-temperature overload is used only
    ''' inside the recovery figure, not for the total energy.
    ''' </summary>
    Public Function FlashCondenserEnergyRemaining(ByVal FlashCondenser As IFlashCondenser, ByVal IsProposed As Boolean) As HeatLoad
        Try
            If FlashCondenser Is Nothing Then Return New HeatLoad(Decimal.MaxValue)
            If Not FlashCondenser.IsValid Then Return New HeatLoad(Decimal.MaxValue)
            If GalviNor.Util.UtilModule.IsNullOrEmptyString(FlashCondenser.StreamName) And GalviNor.Util.UtilModule.IsNullOrEmptyString(FlashCondenser.DeaeratorName) Then Return New HeatLoad(Decimal.MaxValue)

            Dim HeatRecovery As New HeatLoad(Decimal.MaxValue)
            Dim RemainEnergy As New HeatLoad(Decimal.MaxValue)

            HeatRecovery = FlashCondenserHeatRecovery(FlashCondenser, IsProposed) 'HeatRecovery in KiloWatt
            RemainEnergy = FlashCondenserEnergy(FlashCondenser)                 'RemaininEnergy in KiloWatt
            ' If either figure failed, the subtraction is skipped and the failure value is
            ' returned.
            If AreValidNumbers(HeatRecovery, RemainEnergy) Then
                Return New HeatLoad(Math.Max(RemainEnergy.Value(HeatLoad.Unit.KiloWatt) - HeatRecovery.Value(HeatLoad.Unit.KiloWatt), 0), HeatLoad.Unit.KiloWatt)
            End If

            Return New HeatLoad(Decimal.MaxValue)
        Catch ex As Exception
            Call GalviNor.Util.UtilModule.ExceptionAppend(ex)
            Return New HeatLoad(Decimal.MaxValue)
        End Try
    End Function
    ''' <summary>
    ''' Combines the four recovery sources: standard economizer flue gas exchange, blowdown,
    ''' condensing economizer and flash condensers. When all four are valid they are combined
    ''' directly; otherwise only the valid ones are combined.
    ''' </summary>
    Public Function HeatRecoveryEnergy(ByVal IsProposed As Boolean) As HeatLoad
        Try
            Dim intBoilerFlueToEconomizer As HeatLoad = BoilerEnergyExchangeInStandardEconomizer(IsProposed)
            Dim intBlowDown As HeatLoad = BlowdownEnergy(IsProposed)
            Dim intCondensingEconomizerEnergy As HeatLoad = CondensingEconomizerEnergy(IsProposed)
            Dim intFlashCondenserHeatRecovery As HeatLoad = FlashCondenserHeatRecovery(IsProposed)


            If AreValidNumbers(intBoilerFlueToEconomizer, intBlowDown, intCondensingEconomizerEnergy, intFlashCondenserHeatRecovery) Then
                Return New HeatLoad(HeatLoad.Unit.KiloWatt, intBoilerFlueToEconomizer, intBlowDown, intCondensingEconomizerEnergy, intFlashCondenserHeatRecovery)
            Else
                'the reason why we iterate through the heat recovery values to check if atleast one is true is because we do not want
                'to return a value of -1 in FSA that is not true. The -1 value should only be shown if all the values are not true and -1.
                Dim lstHeatRecoveryValues As New List(Of HeatLoad)
                If IsValidNumber(intBoilerFlueToEconomizer) Then lstHeatRecoveryValues.Add(intBoilerFlueToEconomizer)
                If IsValidNumber(intBlowDown) Then lstHeatRecoveryValues.Add(intBlowDown)
                If IsValidNumber(intCondensingEconomizerEnergy) Then lstHeatRecoveryValues.Add(intCondensingEconomizerEnergy)
                If IsValidNumber(intFlashCondenserHeatRecovery) Then lstHeatRecoveryValues.Add(intFlashCondenserHeatRecovery)

                ' The failure value comes back only when none of the four sources produced a valid
                ' number.
                If lstHeatRecoveryValues.Count > 0 Then
                    Return New HeatLoad(HeatLoad.Unit.KiloWatt, lstHeatRecoveryValues.ToArray())
                Else
                    Return New HeatLoad(Decimal.MaxValue)
                End If
            End If
        Catch ex As Exception
            Call GalviNor.Util.UtilModule.ExceptionAppend(ex)
            Return New HeatLoad(Decimal.MaxValue)
        End Try
    End Function
    ''' <summary>
    ''' Gives the total energy still available: flue gas cooled to 20 °C, plus blowdown cooled to 20
    ''' °C, plus the flash condenser energy left after recovery. For example, 200 + 15 + 30 gives
    ''' 245 kW, which is cached.
    ''' </summary>
    Public Function RemainingEnergyAvailable(ByVal IsProposed As Boolean) As HeatLoad
        Try
            Dim FlueGasTo20 As Decimal = Decimal.MaxValue
            Dim BlowdownTo20 As Decimal = Decimal.MaxValue
            Dim FlashCondenserHR As Decimal = Decimal.MaxValue
            Dim dblValue As Decimal = Decimal.MaxValue

            Dim intModelHash As Integer = GetHashCode(False)
            intModelHash = intModelHash Xor mobjController.HeatRecoveryTunnel.GetHeatRecoveryModelHashCode(IsProposed)
            dblValue = marrDecimalCache.GetValue("RemainingEnergyAvailable", IsProposed.ToString(), intModelHash)
            If dblValue <> 0 Then
                Return New HeatLoad(dblValue, HeatLoad.Unit.KiloWatt)
            End If

            FlueGasTo20 = RemainingEnergy_FlueGasCooledTo20(IsProposed).Value(HeatLoad.Unit.KiloWatt)
            BlowdownTo20 = RemainingEnergy_BlowdownCooledTo20(IsProposed).Value(HeatLoad.Unit.KiloWatt)
            FlashCondenserHR = FlashCondenserEnergyRemaining(IsProposed).Value(HeatLoad.Unit.KiloWatt)

            ' Only the fully valid sum is cached. A partial sum from the fallback below is
            ' returned but not stored, so it is recomputed on the next call.
            If GalviNor.Util.UtilModule.AreValidNumbers(FlueGasTo20, BlowdownTo20, FlashCondenserHR) Then
                dblValue = FlueGasTo20 + BlowdownTo20 + FlashCondenserHR
                marrDecimalCache.SetValue("RemainingEnergyAvailable", IsProposed.ToString(), intModelHash, dblValue)
                Return New HeatLoad(dblValue, HeatLoad.Unit.KiloWatt)
            End If

            ' This is the fallback when some part failed: only the valid parts are added. For
            ' example, flue gas 200 with a failed blowdown and flash 30 gives 230 kW.
            Dim dblTotal As Decimal = 0
            If GalviNor.Util.UtilModule.IsValidNumber(FlueGasTo20) Then dblTotal += FlueGasTo20
            If GalviNor.Util.UtilModule.IsValidNumber(BlowdownTo20) Then dblTotal += BlowdownTo20
            If GalviNor.Util.UtilModule.IsValidNumber(FlashCondenserHR) Then dblTotal += FlashCondenserHR


            ' A partial total of exactly zero is reported as the failure value rather than 0 kW.
            If dblTotal <> 0 Then
                Return New HeatLoad(dblTotal, HeatLoad.Unit.KiloWatt)
            End If

            Return New HeatLoad(Decimal.MaxValue)


        Catch ex As Exception
            Call GalviNor.Util.UtilModule.ExceptionAppend(ex)
            Return New HeatLoad(Decimal.MaxValue)
        End Try
    End Function

    ''' <summary>
    ''' Finds the flue gas energy of one boiler that is still recoverable down to 20 °C. A boiler
    ''' with no economizer uses its raw flue gas potential. A boiler with an economizer uses the
    ''' flue gas leaving the last economizer in its chain.
    ''' </summary>
    Public Function RemainingEnergy_FlueGasCooledTo20(ByVal Boiler As Boiler_System.IBoiler,
                                                    ByVal IsProposed As Boolean) As HeatLoad
        Dim lstFlueGasProps As SortedList(Of Integer, FlueGasProperties)
        Dim objEconomizer As Economizer_System.IEconomizer

        Try
            'this boiler flue gas is not hooked to anything
            If Boiler Is Nothing Then Return New HeatLoad(Decimal.MaxValue)
            If Not Boiler.IsValid Then Return New HeatLoad(Decimal.MaxValue)


            If GalviNor.Util.UtilModule.IsNullOrEmptyString(Boiler.EconomizerName) Then
                Return BoilerFlueGasPotential(Boiler, IsProposed) ' empty string is a valid value.
            End If

            ' The boiler's own economizer must exist in marrEconomizers; a dangling name is a
            ' failure.
            objEconomizer = marrEconomizers.Find(Boiler.EconomizerName)
            If objEconomizer Is Nothing Then
                Return New HeatLoad(Decimal.MaxValue)
            End If

            ' Follows each economizer's EconomizerName link to the next economizer until one has
            ' no successor. In Visual Basic, comparing a String with `= Nothing` is true for both
            ' Nothing and "", so an empty name also ends the walk. Known economizers are cloned,
            ' so the stored ones are not touched. A name that is not in the list becomes a fresh
            ' Economizer built from that name.
            Do Until objEconomizer.EconomizerName = Nothing
                If Not (objEconomizer.EconomizerName = Nothing) Then
                    If marrEconomizers.Contains(objEconomizer.EconomizerName) Then
                        objEconomizer = marrEconomizers.Find(objEconomizer.EconomizerName).Clone
                    Else
                        objEconomizer = New Economizer_System.Economizer(objEconomizer.EconomizerName)
                    End If
                End If
            Loop

            lstFlueGasProps = CondensingEconomizerCalculateFluegasProperties(objEconomizer, IsProposed, False)
            ' The properties come back in a SortedList, and the last entry, the highest key, is
            ' taken as the final flue gas state and evaluated at 20 °C. An empty list would throw
            ' here and be caught as a failure.
            Return lstFlueGasProps(lstFlueGasProps.Count - 1).CalculateEnergyAt20Celsius()
        Catch ex As Exception
            Call GalviNor.Util.UtilModule.ExceptionAppend(ex)
            Return New HeatLoad(Decimal.MaxValue)
        End Try
    End Function
    ''' <summary>
    ''' Adds up the energy that economizer air preheaters recover across all boilers. Its cache key
    ''' uses only this room's hash, without the heat recovery model hash that the other cached
    ''' totals mix in. A zero total is stored but reads back as a miss.
    ''' </summary>
    Public Function CombustionAirHeaterEconomizerEnergyRecovered(ByVal IsProposed As Boolean) As HeatLoad
        Try
            Dim dblTotal As Decimal = 0
            Dim dblEnergyExchange As Decimal
            Dim dblModelHashcode As Integer = GetHashCode(False)

            If marrBoilers.Count <= 0 Then
                Return New HeatLoad(Decimal.MaxValue)
            End If

            dblEnergyExchange = marrDecimalCache.GetValue("AirHeaterEnergyRecovered", IsProposed.ToString(), dblModelHashcode)
            If dblEnergyExchange <> 0 Then
                Return New HeatLoad(dblEnergyExchange, HeatLoad.Unit.KiloWatt)
            End If


            For Each udtBoiler As Boiler_System.IBoiler In marrBoilers
                dblEnergyExchange = CombustionAirHeaterEconomizerEnergyRecovered(udtBoiler, IsProposed).Value(HeatLoad.Unit.KiloWatt)

                ' Only the new value is checked here, not the running total, which differs from
                ' the other aggregates in this file.
                If Not GalviNor.Util.UtilModule.IsValidNumber(dblEnergyExchange) Then
                    Return New HeatLoad(Decimal.MaxValue)
                End If


                dblTotal += dblEnergyExchange
            Next

            marrDecimalCache.SetValue("AirHeaterEnergyRecovered", IsProposed.ToString(), dblModelHashcode, dblTotal)

            Return New HeatLoad(dblTotal, HeatLoad.Unit.KiloWatt)
        Catch ex As Exception
            Call GalviNor.Util.UtilModule.ExceptionAppend(ex)
            Return New HeatLoad(Decimal.MaxValue)
        End Try
    End Function
    ''' <summary>
    ''' For a combustion boiler with economizer air preheating, scales the air heater exchanger's
    ''' EnergyExchanged (read in kW) by the boiler fuel mass flow in kg/s. For example, 2 × 0.5
    ''' gives 1 kW. Any other boiler gives 0 kW. There is no Try here, so a Nothing boiler or a
    ''' calculation error throws to the caller; the aggregate overload catches it and turns it into
    ''' the failure value.
    ''' </summary>
    Public Function CombustionAirHeaterEconomizerEnergyRecovered(ByVal Boiler As Boiler_System.IBoiler, ByVal IsProposed As Boolean) As HeatLoad
        Dim objFuelFlow As MassFlow
        Dim intHashCode As Integer = -1

        If Boiler.IsUsingCombustion AndAlso Boiler.Combustion.IsUsingEconomizerAirPreheating Then

            objFuelFlow = New MassFlow(BoilerFuelFlow(Boiler, IsProposed))

            Dim objExchangeResult As HeatExchangerCalculationResults = Boiler.Combustion.CalculateAirHeaterExchanger()
            Dim EnergyExchange As New HeatLoad(objExchangeResult.EnergyExchanged.Value(HeatLoad.Unit.KiloWatt) * objFuelFlow.Value(AbstractVolumeFlow.Unit.KiloPerSecond), HeatLoad.Unit.KiloWatt)

            Return New HeatLoad(EnergyExchange)

        Else
            Return New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        End If
    End Function
    ''' <summary>
    ''' Returns the air temperature after the preheater, taken as the cold-stream target temperature
    ''' the exchanger calculated. A boiler without economizer air preheating gets a Decimal.MaxValue
    ''' temperature.
    ''' </summary>
    Public Shared Function CombustionAirHeaterEconomizerAirFinalTemperature(ByVal Boiler As Boiler_System.IBoiler) As Temperature
        If Boiler.IsUsingCombustion AndAlso Boiler.Combustion.IsUsingEconomizerAirPreheating Then
            Dim objExchangeResult As HeatExchangerCalculationResults = Boiler.Combustion.CalculateAirHeaterExchanger()
            Return New Temperature(objExchangeResult.CalculatedTargetTemperatureColdStream)
        Else
            Return New Temperature(Decimal.MaxValue)
        End If
    End Function
    ''' <summary>
    ''' Adds up the flue-gas-to-20 °C energy across all boilers, cached the same way as
    ''' FlashCondenserEnergyRemaining.
    ''' </summary>
    Public Function RemainingEnergy_FlueGasCooledTo20(ByVal IsProposed As Boolean) As HeatLoad
        Try
            Dim dblTotal As Decimal = 0
            Dim intModelHash As Integer = GetHashCode(False)
            Dim dblValue As Decimal

            If marrBoilers.Count <= 0 Then
                Return New HeatLoad(Decimal.MaxValue)
            End If

            intModelHash = intModelHash Xor mobjController.HeatRecoveryTunnel.GetHeatRecoveryModelHashCode(IsProposed)

            dblValue = marrDecimalCache.GetValue("RemainingEnergy_FlueGasCooledTo20", IsProposed.ToString(), intModelHash)
            If dblValue <> 0 Then
                Return New HeatLoad(dblValue, HeatLoad.Unit.KiloWatt)
            End If

            For Each udtBoiler As Boiler_System.IBoiler In marrBoilers
                ' The validity check comes before the fuel check, so even an invalid electric
                ' boiler makes the whole total fail.
                If Not udtBoiler.IsValid Then
                    Return New HeatLoad(Decimal.MaxValue)
                End If
                ' Electric boilers have no flue gas and add nothing. If every boiler is electric,
                ' the total is 0 kW, and that 0 is recomputed on every call.
                If Not Fuels.IsFuelElectric(udtBoiler.Fuel) Then
                    dblValue = RemainingEnergy_FlueGasCooledTo20(udtBoiler, IsProposed).Value(HeatLoad.Unit.KiloWatt)

                    If Not GalviNor.Util.UtilModule.AreValidNumbers(dblTotal, dblValue) Then
                        Return New HeatLoad(Decimal.MaxValue)
                    End If

                    dblTotal += dblValue
                End If
            Next

            marrDecimalCache.SetValue("RemainingEnergy_FlueGasCooledTo20", IsProposed.ToString(), intModelHash, dblTotal)

            Return New HeatLoad(dblTotal, HeatLoad.Unit.KiloWatt)
        Catch ex As Exception
            Call GalviNor.Util.UtilModule.ExceptionAppend(ex)
            Return New HeatLoad(Decimal.MaxValue)
        End Try
    End Function
    ''' <summary>
    ''' Finds the blowdown energy of one boiler that is still recoverable down to 20 °C. The
    ''' potential overload is called with Nothing in its second argument when the boiler has neither
    ''' a feedwater nor a deaerator name.
    ''' </summary>
    Public Function RemainingEnergy_BlowdownCooledTo20(ByVal Boiler As Boiler_System.IBoiler, ByVal IsProposed As Boolean) As HeatLoad
        Try 'Return heat load in kilowatt
            If Boiler Is Nothing Then Return New HeatLoad(Decimal.MaxValue)
            If Not Boiler.IsValid Then Return New HeatLoad(Decimal.MaxValue)

            ' Both names must be empty to take the potential route; if either one is set, the
            ' energy lost down to 20 °C is used instead.
            If GalviNor.Util.UtilModule.IsNullOrEmptyString(Boiler.FeedWaterName) And GalviNor.Util.UtilModule.IsNullOrEmptyString(Boiler.DeaeratorName) Then
                Return BoilerBlowdownPotential(Boiler, Nothing)
            End If

            Return BoilerBlowdownEnergyLost(Boiler, IsProposed, New Temperature(20, Temperature.Unit.Celsius))

        Catch ex As Exception
            Call GalviNor.Util.UtilModule.ExceptionAppend(ex)
            Return New HeatLoad(Decimal.MaxValue)
        End Try
    End Function
    ''' <summary>
    ''' Adds up the per-boiler blowdown energy with the same all-or-nothing rule. Unlike the flue
    ''' gas total, it is not cached, so it is recomputed on every call, including each uncached call
    ''' from RemainingEnergyAvailable.
    ''' </summary>
    Public Function RemainingEnergy_BlowdownCooledTo20(ByVal IsProposed As Boolean) As HeatLoad
        Dim dblTotal As Decimal = 0
        Dim dblValue As Decimal

        Try
            If marrBoilers.Count <= 0 Then
                Return New HeatLoad(Decimal.MaxValue)
            End If


            For Each boiler As Boiler_System.IBoiler In marrBoilers
                If Not boiler.IsValid Then
                    Return New HeatLoad(Decimal.MaxValue)
                End If

                dblValue = RemainingEnergy_BlowdownCooledTo20(boiler, IsProposed).Value(HeatLoad.Unit.KiloWatt)

                If Not GalviNor.Util.UtilModule.AreValidNumbers(dblTotal, dblValue) Then
                    Return New HeatLoad(Decimal.MaxValue)
                End If

                dblTotal += dblValue
            Next

            Return New HeatLoad(dblTotal, HeatLoad.Unit.KiloWatt)
        Catch ex As Exception
            Call GalviNor.Util.UtilModule.ExceptionAppend(ex)
            Return New HeatLoad(Decimal.MaxValue)
        End Try
    End Function

#End Region

End Class
End Namespace
