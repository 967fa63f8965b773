' Builds fictive heat exchangers for a boiler room model. One routine appends feedwater-heating
' exchangers to a caller's list, and the group functions each fold a set of selected boilers or
' blowdowns into a single exchanger summary. The feedwater routine takes feedwater, makeup and
' condensate-return streams from HeatRecoveryTunnel and per-boiler data from the given room. Each
' group function turns the exchanger list into equipment names and walks the matching boilers or
' blowdowns of the room that mobjBoilerRoomProject returns for IsProposed. It then accumulates
' flow, temperature or flue-gas properties into one structExchanger. The IsProposed flag decides
' throughout whether the base or the proposed boiler room is read.
Imports GalviNor.Combustion
Imports GalviNor.Integration.Framework.Boiler_Room.Blowdown_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer_System
Imports GalviNor.Integration.Framework.Boiler_Room.Flash_Condenser_System
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Project
Imports GalviNor.Integration.Framework.BoilerRoomRule
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Stream.BoilerStreams
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Physics
Imports GalviNor.Units
Imports GalviNor.Util

Namespace Boiler_Room
Partial Public Class BoilerRoomController
    Inherits AUtilityController
    Implements IHRToBoilerTunnel
    Implements IDeaeratorFormController
    Implements IEconomizerFormController
    Implements IBoilerFormController
    Implements IWaterheaterFormController
    Implements IFlashCondenserFormController

    ''' <summary>
    ''' Generate fictive exchangers to account for feedwater heating.  
    ''' The feedwater heating exchange can be divided into 2 exchanges
    ''' 1. Makeup water mixing with condensate return flow and the resulting flow would be at a temperature between the two stream temperatures.
    '''    We need to check that the outlet temperature of makeup temperature is bellow the condensatereturn flow temperature
    ''' 2. Heating of the mix to deaerator temperature (old methodology)
    ''' 4. Heating of the feed water to boiler temperature
    ''' </summary>
    ''' <param name="Room"></param>
    ''' <param name="Exchangers"></param>
    ''' <param name="IsProposed"></param>
    ''' <remarks></remarks>
    Private Sub GenerateFeedwaterExchangersOld(ByVal Room As Boilerroom, ByVal Exchangers As HeatExchange.HeatExchanger.ExchangerList, ByVal IsProposed As Boolean)
        Dim lobjFwStream As FeedwaterStream = Nothing
        Dim lobjMakeupStream As MakeUpStream = Nothing
        Dim lobjCondensateStream As CondensateReturnStream = Nothing
        Dim lintSystemIndex As Integer = -1
        Dim FWExchanger As HeatExchanger.structExchanger
        Dim mobjDutyLoad As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        Dim mobjTfin As New Temperature(0, Temperature.Unit.Celsius)
        Dim mobjTinit As New Temperature(0, Temperature.Unit.Celsius)
        Dim isAlteredTempOrder As Boolean = False
        Dim Flow As New MassFlow(0, MassFlow.Unit.KiloPerSecond)

        Dim TemperatureIn As New Temperature(0, Temperature.Unit.Celsius)
        Dim TemperatureOut As New Temperature(0, Temperature.Unit.Celsius)
        Dim deaerator As IDeaerator = Nothing
        Dim IsDeaeratorFirst As Boolean = False
        'Check if we have a valid feedwater stream

        For Each sysName As String In HeatRecoveryTunnel.GenerateFeedwaterStreamNames(IsProposed)
            ' Reset for each candidate stream name, so a temperature swap recorded for an earlier
            ' name cannot carry over to this one.
            IsDeaeratorFirst = False
            lobjFwStream = HeatRecoveryTunnel.GetFeedwaterStream(sysName, IsProposed)
            lobjMakeupStream = HeatRecoveryTunnel.GetMakeUpStream(IsProposed, "", sysName)
            lobjCondensateStream = HeatRecoveryTunnel.GetCondensateReturnStream(IsProposed, "", sysName)
            ' All three streams for this name must exist and report IsValid. Names whose streams
            ' fail the test are skipped without producing anything.
            If lobjFwStream IsNot Nothing AndAlso lobjFwStream.IsValid And lobjMakeupStream IsNot Nothing AndAlso lobjMakeupStream.IsValid And lobjCondensateStream IsNot Nothing AndAlso lobjCondensateStream.IsValid Then
                ' Tinit starts as the feedwater final temperature and Tfin as the condensate final
                ' temperature. If the feedwater is hotter, the two are swapped so that Tinit <=
                ' Tfin, and the swap is flagged. For example, condensate at 80 and feedwater at
                ' 105 give Tinit 80, Tfin 105 and IsDeaeratorFirst True. Feedwater at 60 leaves
                ' the order 60 to 80 unchanged.
                mobjTfin = CType(lobjCondensateStream.FinalTemperature.Clone, Temperature)
                mobjTinit = CType(lobjFwStream.FinalTemperature.Clone, Temperature)
                If mobjTinit > mobjTfin Then
                    mobjTinit = mobjTfin
                    mobjTfin = CType(lobjFwStream.FinalTemperature.Clone, Temperature)
                    IsDeaeratorFirst = True
                End If
                'Calculate duty
                mobjDutyLoad = New HeatLoad(lobjCondensateStream.FlowRate.Value(MassFlow.Unit.KiloPerSecond) * 4.185D * (mobjTfin.Value(Temperature.Unit.Celsius) - mobjTinit.Value(Temperature.Unit.Celsius)), HeatLoad.Unit.KiloWatt)

                ' An exchanger is only kept when its temperatures and duty are valid numbers and
                ' the duty reaches the global minimum duty energy. Smaller duties, including zero
                ' when both temperatures match, are dropped.
                If UnitUtil.AreValidNumbers(mobjTfin, mobjTinit, mobjDutyLoad) And mobjDutyLoad >= HeatExchange.PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY Then
                    ' The constructor gets the condensate-return name, but the exchanger name is
                    ' then replaced with the mix name. The hot fluid type is also overridden to
                    ' process liquid.
                    FWExchanger = New HeatExchanger.structExchanger(lobjFwStream.Name & ResourcesUtil.GetString(STR_COND_RETURN), mobjDutyLoad, mobjTfin, mobjTinit, lobjFwStream.Name, StreamType.enumStreamType.UtilityWasteHeat, IsProposed, lobjFwStream.Name)
                    FWExchanger.ExchangerName = lobjFwStream.Name & ResourcesUtil.GetString(STR_MIX)
                    FWExchanger.HotFluidType = StreamType.enumStreamType.ProcessLiquid
                    ' In the swapped case, the cold side runs Tinit to Tfin as process liquid
                    ' under the condensate-return name. The hot side runs from the makeup final
                    ' temperature to the feedwater initial temperature. Otherwise, the cold side
                    ' spans makeup final to feedwater initial and is typed as boiler feedwater.
                    If (IsDeaeratorFirst) Then
                        FWExchanger.ColdStreamName = lobjFwStream.Name & ResourcesUtil.GetString(STR_COND_RETURN)
                        FWExchanger.HotStreamName = lobjFwStream.Name
                        FWExchanger.ColdInitialTemperature = mobjTinit.Value(Temperature.Unit.Celsius)
                        FWExchanger.ColdFinalTemperature = mobjTfin.Value(Temperature.Unit.Celsius)
                        FWExchanger.ColdFluidType = StreamType.enumStreamType.ProcessLiquid
                        FWExchanger.HotFinalTemperature = lobjFwStream.InitialTemperature.Value(Temperature.Unit.Celsius)
                        FWExchanger.HotInitialTemperature = lobjMakeupStream.FinalTemperature.Value(Temperature.Unit.Celsius)
                    Else
                        FWExchanger.ColdInitialTemperature = lobjMakeupStream.FinalTemperature.Value(Temperature.Unit.Celsius)
                        FWExchanger.ColdFinalTemperature = lobjFwStream.InitialTemperature.Value(Temperature.Unit.Celsius)
                        FWExchanger.ColdFluidType = StreamType.enumStreamType.BoilerFeedWater
                    End If
                    FWExchanger.IsExtractedExchanger = True
                    FWExchanger.IsInfoComplete = True
                    FWExchanger.IsProposed = IsProposed
                    Exchangers.Add(FWExchanger)
                End If
                ' Exit For sits inside the validity test, so the first stream name with three
                ' valid streams ends the search. At most one mix exchanger is produced, even if
                ' the duty check rejected it.
                Exit For
            End If
        Next

        ' Calculate extracted feedwater deaerator heating
        mobjTfin = New Temperature(1000, Temperature.Unit.Celsius)
        mobjTinit = New Temperature(999, Temperature.Unit.Celsius)
        For Each boilerHeater As IBoiler In Room.Boilers

            ' Everything is reset for each boiler, so a boiler that matches no case cannot reuse
            ' the stream, temperatures or duty of the previous boiler.
            deaerator = Nothing
            lobjFwStream = Nothing
            TemperatureIn = New Temperature(-1)
            TemperatureOut = New Temperature(-1)
            mobjDutyLoad = New HeatLoad(-1)
            'Cas OK: 
            '1) Le boiler chauffe l'eau d'alimentation seulement (premier if)
            '2) Le boiler chauffe l'eau d'alimentation ET en même temps étant la cible pour le chauffage du dégazeur (deuxième if)
            '3) Le boiler chauffe l'eau d'alimentation seulement avec un dégazeur
            '4) Le boiler chauffe l'eau d'alimentation et un dégazeur sans être la cible de chauffage
            If boilerHeater.Combustion.IsUsingLoadPreheater Then       'Cas 1
                ' With a load preheater, the economizer calculation supplies the inlet temperature
                ' as its calculated cold-stream target. The outlet is the boiler's TemperatureOut.
                ' The feedwater stream comes from the boiler directly when no deaerator is in
                ' place, or through the deaerator's feedwater name when one is.
                Dim result As HeatExchangerCalculationResults = Room.BoilerStandardEconomizerHeatExchanger(boilerHeater, IsProposed, -1D)
                If Not boilerHeater.HasDeaeratorInPlace And Not IsNullOrEmptyString(boilerHeater.FeedWaterName) Then
                    lobjFwStream = HeatRecoveryTunnel.GetFeedwaterStream(boilerHeater.FeedWaterName, IsProposed)
                ElseIf boilerHeater.HasDeaeratorInPlace And Not IsNullOrEmptyString(boilerHeater.DeaeratorName) Then
                    deaerator = Room.Deaerators.Find(boilerHeater.DeaeratorName)
                    If deaerator IsNot Nothing AndAlso Not IsNullOrEmptyString(deaerator.FeedWaterName) Then
                        lobjFwStream = HeatRecoveryTunnel.GetFeedwaterStream(deaerator.FeedWaterName, IsProposed)
                    End If
                End If
                ' If no feedwater stream was found, duty stays at its reset value and the final
                ' validity check decides whether an exchanger is added.
                If lobjFwStream IsNot Nothing Then
                    TemperatureIn = New Temperature(result.CalculatedTargetTemperatureColdStream, Temperature.Unit.Celsius)
                    TemperatureOut = New Temperature(boilerHeater.TemperatureOut)
                    ' Flow is the room's adjusted total feedwater flow for the stream, not the
                    ' single boiler's flow. The duty is built from that flow, the water heat
                    ' capacity and the outlet and inlet temperatures.
                    Flow = Room.FeedWaterTotalFlowAdjusted(lobjFwStream, IsProposed)
                    If UnitUtil.AreValidNumbers(TemperatureIn, TemperatureOut, Flow) Then
                        mobjDutyLoad = New HeatLoad(Flow, SpecificHeat.GenerateWaterCP(), TemperatureOut, TemperatureIn)
                    Else
                        mobjDutyLoad = New HeatLoad(-1)
                    End If
                End If
            Else
                ' Without a deaerator name, a duty is computed only when no deaerator is in place
                ' and a feedwater name is set. The feedwater is heated from the stream's final
                ' temperature up to the boiler's saturation steam temperature. A boiler flagged as
                ' having a deaerator but naming none gets no duty here.
                If IsNullOrEmptyString(boilerHeater.DeaeratorName) Then
                    If Not boilerHeater.HasDeaeratorInPlace And Not IsNullOrEmptyString(boilerHeater.FeedWaterName) Then       'Cas 1
                        lobjFwStream = HeatRecoveryTunnel.GetFeedwaterStream(boilerHeater.FeedWaterName, IsProposed)
                        If lobjFwStream IsNot Nothing Then
                            TemperatureIn = CType(lobjFwStream.FinalTemperature.Clone, Temperature)
                            TemperatureOut = New Temperature(boilerHeater.SaturationSteamTemperature())
                            Flow = Room.FeedWaterTotalFlowAdjusted(lobjFwStream, IsProposed)
                            If UnitUtil.AreValidNumbers(TemperatureIn, TemperatureOut, Flow) Then
                                mobjDutyLoad = New HeatLoad(Flow, SpecificHeat.GenerateWaterCP(), TemperatureOut, TemperatureIn)
                            Else
                                mobjDutyLoad = New HeatLoad(-1)
                            End If
                        End If
                    End If
                Else        'Cas 2
                    ' With a deaerator name, the feedwater is heated from the deaerator
                    ' temperature to the boiler outlet temperature, using this boiler's own
                    ' feedwater flow. If the name is not found among the room's deaerators,
                    ' nothing is computed.
                    deaerator = Room.Deaerators.Find(boilerHeater.DeaeratorName)
                    If deaerator IsNot Nothing Then
                        TemperatureIn = New Temperature(deaerator.Temperature)
                        TemperatureOut = New Temperature(boilerHeater.TemperatureOut)
                        Flow = Boilerroom.BoilerFeedwaterFlow(boilerHeater)
                        If UnitUtil.AreValidNumbers(TemperatureIn, TemperatureOut, Flow) Then
                            mobjDutyLoad = New HeatLoad(Flow, SpecificHeat.GenerateWaterCP(), TemperatureOut, TemperatureIn)
                        Else
                            mobjDutyLoad = New HeatLoad(-1)
                        End If
                    End If
                End If
            End If
            ' This is the only gate for boiler exchangers: there is no minimum-duty test here. The
            ' hot side is labeled as the hot utility, and the cold side carries the computed inlet
            ' and outlet temperatures as boiler feedwater.
            If UnitUtil.AreValidNumbers(TemperatureIn, TemperatureOut, mobjDutyLoad) Then
                FWExchanger = New HeatExchanger.structExchanger(boilerHeater.Name & ResourcesUtil.GetString(STR_BOILERFEEDWATER_HEATING), mobjDutyLoad, mobjTfin, mobjTinit, ResourcesUtil.GetString(STR_FEEDWATER) & " " & boilerHeater.Name, StreamType.enumStreamType.HotUtility, IsProposed, boilerHeater.Name)
                FWExchanger.HotStreamName = ResourcesUtil.GetString(STR_HOT_UTILITY)
                FWExchanger.ColdFluidType = StreamType.enumStreamType.BoilerFeedWater
                FWExchanger.ColdInitialTemperature = TemperatureIn.Value(Temperature.Unit.Celsius)
                FWExchanger.ColdFinalTemperature = TemperatureOut.Value(Temperature.Unit.Celsius)
                FWExchanger.IsExtractedExchanger = True
                FWExchanger.IsInfoComplete = True
                Exchangers.Add(FWExchanger)
            End If
        Next


    End Sub


    ''' <summary>
    ''' Calculate the thermal energy available between the boiler flue gas temperature and
    ''' To be used with BURNER factor of 100%
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CalculateGroupBoilerPreheater(ByVal Names As GalviNor.Integration.Framework.HeatExchange.HeatExchanger.ExchangerList, ByVal IsProposed As Boolean) As HeatExchanger.structExchanger
        ' The cold side and the stream names are left at their defaults. Only the duty, the hot
        ' temperatures and the flags are filled in below.
        Dim Exchanger As New HeatExchanger.structExchanger
        Dim Room As Boilerroom = mobjBoilerRoomProject(IsProposed)
        Dim SelectedEquipments As List(Of String) = Names.ToEquipmentNameList
        Dim TinlAvg As Decimal = 0 'Inlet temperature C running average
        Dim ToutAvg As Decimal = 0 'Outlet Temperature C running average
        Dim FlowNow As Decimal
        Dim FlowTotal As Decimal = 0 'Flow running total
        Dim DutyLoad As HeatLoad = Nothing

        'Calculate Tin & Tout Average along with flow
        For Each BoilerHeater As IBoiler In Room.Boilers
            If SelectedEquipments.Contains(BoilerHeater.Name) Then
                ' Temperatures are flow-weighted averages over the selected boilers. The hot inlet
                ' uses the saturation steam temperature, and the hot outlet uses the feedwater
                ' temperature from the deaerator when present. For example, boiler A at 2 kg/s
                ' (180 and 105) and boiler B at 1 kg/s (150 and 90) give (360 + 150) / 3 = 170 and
                ' (210 + 90) / 3 = 100.
                FlowNow = BoilerHeater.BoilerAdjustedFeedWaterFlow.Value(MassFlow.Unit.KiloPerSecond)
                FlowTotal += FlowNow
                TinlAvg += BoilerHeater.SaturationSteamTemperature().Value(Temperature.Unit.Celsius) * FlowNow
                If IsProposed = True Then
                    ToutAvg += mobjBoilerRoomProject.ProposedBoilerroom.BoilerFeedWaterTemperatureFromDeaeratorIfPresent(BoilerHeater).Value(Temperature.Unit.Celsius) * FlowNow
                Else
                    ToutAvg += mobjBoilerRoomProject.BaseBoilerroom.BoilerFeedWaterTemperatureFromDeaeratorIfPresent(BoilerHeater).Value(Temperature.Unit.Celsius) * FlowNow
                End If
            End If
        Next

        ' With no selected boiler or zero total flow, both averages are set to 0 instead of
        ' dividing by zero.
        If FlowTotal > 0 Then
            TinlAvg = TinlAvg / FlowTotal
            ToutAvg = ToutAvg / FlowTotal
        Else
            TinlAvg = 0
            ToutAvg = 0
        End If
        ' Duty is computed from the total flow, the water heat capacity and the two averaged
        ' temperatures, with the inlet average given before the outlet average.
        DutyLoad = New HeatLoad(FlowTotal, SpecificHeat.GenerateWaterCP, TinlAvg, ToutAvg)
        Exchanger.Duty = DutyLoad.Value(HeatLoad.Unit.KiloWatt)
        Exchanger.HotInitialTemperature = TinlAvg
        Exchanger.HotFinalTemperature = ToutAvg
        Exchanger.IsExtractedExchanger = True
        Exchanger.HotFluidType = Stream.StreamType.enumStreamType.UtilityWasteHeat

        ' The result is marked as an unmatched stream and tagged with the boiler-preheater system
        ' selection.
        Exchanger.IsUnmatchedStream = True
        Exchanger.SystemSelection = BaseFramework.enumSystemSelection.BoilerPreheater

        Return Exchanger
    End Function

    ''' <summary>
    ''' Calculate the thermal energy available above the dew point temperature of the flue gas on the HP Flue gas side
    ''' No condensation of the flue gas allowed
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CalculateGroupFluegasAbove(ByVal Names As GalviNor.Integration.Framework.HeatExchange.HeatExchanger.ExchangerList, ByVal IsProposed As Boolean) As HeatExchanger.structExchanger
        Dim Exchanger As New HeatExchanger.structExchanger
        Dim Room As Boilerroom = mobjBoilerRoomProject(IsProposed)
        ' The accumulator starts at zero temperature, zero for the second argument and zero flow.
        ' Each selected boiler's raw flue-gas properties are merged in with the + operator. With
        ' no selected boiler, the duty and temperatures below are computed from this initial
        ' state.
        Dim FGP As New FlueGasProperties(New Temperature(0, Temperature.Unit.Celsius), 0, New MassFlow(0, MassFlow.Unit.KiloPerSecond))
        Dim SelectedEquipments As List(Of String) = Names.ToEquipmentNameList
        For Each BoilerHeater As IBoiler In Room.Boilers
            If SelectedEquipments.Contains(BoilerHeater.Name) Then
                FGP += Room.BoilerRawFlueGasProperties(BoilerHeater, IsProposed)
            End If
        Next

        ' The hot side runs from the combined gas temperature down to its dew point. The duty is
        ' the energy available above the dew point.
        Exchanger.Duty = FGP.CalculateEnergyAbovedewPoint.Value(HeatLoad.Unit.KiloWatt) 'Mcp EUF (kW/C)
        Exchanger.HotInitialTemperature = FGP.GasTemperature.Value(Temperature.Unit.Celsius)
        Exchanger.HotFinalTemperature = FGP.CalculateDewPoint().Value(Temperature.Unit.Celsius)
        Exchanger.IsExtractedExchanger = True
        Exchanger.HotFluidType = Stream.StreamType.enumStreamType.UtilityWasteHeat
        Return Exchanger
    End Function

    ''' <summary>
    ''' Delegates to whichever room, base or proposed, the flag selects. One method serves both
    ''' interfaces.
    ''' </summary>
    Public Function BoilerFeedWaterTemperatureFromDeaeratorIfPresent(ByVal Boiler As IBoiler, ByVal IsProposed As Boolean) As Temperature Implements IHRToBoilerTunnel.BoilerFeedWaterTemperatureFromDeaeratorIfPresent, IBoilerFormController.BoilerFeedWaterTemperatureFromDeaeratorIfPresent

        Return mobjBoilerRoomProject.Room(IsProposed).BoilerFeedWaterTemperatureFromDeaeratorIfPresent(Boiler)

    End Function

    ''' <summary>
    ''' Calculate the thermal energy available below the dew point temperature of the flue gas on the HP Flue gas side
    ''' Flue gas can condense
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CalculateGroupFluegasBelow(ByVal Names As GalviNor.Integration.Framework.HeatExchange.HeatExchanger.ExchangerList, ByVal IsProposed As Boolean) As HeatExchanger.structExchanger
        Dim Exchanger As New HeatExchanger.structExchanger
        Dim Room As Boilerroom = mobjBoilerRoomProject(IsProposed)
        ' Boilers are accumulated exactly as in CalculateGroupFluegasAbove. That makes the two
        ' results meet at the same dew point, so together they span from the gas temperature down
        ' to the reference temperature.
        Dim FGP As New FlueGasProperties(New Temperature(0, Temperature.Unit.Celsius), 0, New MassFlow(0, MassFlow.Unit.KiloPerSecond))
        Dim SelectedEquipments As List(Of String) = Names.ToEquipmentNameList
        For Each BoilerHeater As IBoiler In Room.Boilers
            If SelectedEquipments.Contains(BoilerHeater.Name) Then
                FGP += Room.BoilerRawFlueGasProperties(BoilerHeater, IsProposed)
            End If
        Next

        ' The duty is the energy released between the dew point and
        ' REFERENCE_TEMPERATURE_BELOW_DEWPOINT. The same reference is used as the hot final
        ' temperature, so the duty and the temperature span stay consistent.
        Exchanger.Duty = FGP.CalculateEnergyBelowDewpoint(REFERENCE_TEMPERATURE_BELOW_DEWPOINT).Value(HeatLoad.Unit.KiloWatt)
        Exchanger.HotInitialTemperature = FGP.CalculateDewPoint().Value(Temperature.Unit.Celsius)
        Exchanger.HotFinalTemperature = REFERENCE_TEMPERATURE_BELOW_DEWPOINT.Value(Temperature.Unit.Celsius)
        Exchanger.IsExtractedExchanger = True
        Exchanger.HotFluidType = Stream.StreamType.enumStreamType.UtilityWasteHeat

        Return Exchanger
    End Function


    ''' <summary>
    ''' Calculate the input Blowdown flash Waterwater streams 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CalculateGroupBlowdownRemainingFlash(ByVal Names As GalviNor.Integration.Framework.HeatExchange.HeatExchanger.ExchangerList, ByVal IsProposed As Boolean) As HeatExchanger.structExchanger
        Dim Exchanger As New HeatExchanger.structExchanger
        Dim Room As Boilerroom = mobjBoilerRoomProject(IsProposed)
        Dim FlowNow As Decimal = 0
        ' Despite its name, this is a running sum of flash flows. It is only used to test whether
        ' any selected blowdown has flash flow.
        Dim FlowRateAvg As Decimal = 0 'Flow
        Dim RemainingEnergyNow As Decimal = 0
        Dim RemainingEnergy As Decimal = 0 'kW
        Dim SelectedEquipments As List(Of String) = Names.ToEquipmentNameList
        Dim ExchangeResult As HeatExchangerCalculationResults

        For Each bd As IBlowdown In Room.Blowdowns
            If SelectedEquipments.Contains(bd.Name) Then
                FlowNow = Room.BlowdownFlashFlow(bd)
                FlowRateAvg += FlowNow
                ' For each selected blowdown, the flash heat-exchange result is compared with the
                ' flash energy the blowdown holds.
                ExchangeResult = BlowdownFlashHeatExchange(bd, IsProposed, False)
                Dim HotEnergyNeeded As HeatLoad = Room.BlowdownEnergyFlash(bd)
                ' An invalid flash energy counts as zero, so that blowdown can add nothing to the
                ' remaining energy.
                If Not UnitUtil.IsValidNumber(HotEnergyNeeded) Then HotEnergyNeeded = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                ' Only a shortfall is added; a blowdown whose exchange already covers its flash
                ' energy contributes zero, never a negative amount. For example, 50 kW of flash
                ' energy with 30 kW exchanged adds 20 kW.
                If ExchangeResult.EnergyExchanged < HotEnergyNeeded Then RemainingEnergy += (HotEnergyNeeded.Value(HeatLoad.Unit.KiloWatt) - ExchangeResult.EnergyExchanged.Value(HeatLoad.Unit.KiloWatt))
            End If
        Next
        ' The hot side is a fixed band from 101 to 100 when there is any flash flow. Otherwise the
        ' initial temperature is 0 while the final temperature stays 100.
        If FlowRateAvg > 0 Then
            Exchanger.HotInitialTemperature = 101
        Else
            Exchanger.HotInitialTemperature = 0
        End If

        Exchanger.HotFinalTemperature = 100
        ' The duty is the summed shortfall in kW over all selected blowdowns.
        Exchanger.Duty = RemainingEnergy
        Exchanger.IsExtractedExchanger = True
        Exchanger.HotFluidType = Stream.StreamType.enumStreamType.UtilityWasteHeat

        Return Exchanger
    End Function

End Class
End Namespace
