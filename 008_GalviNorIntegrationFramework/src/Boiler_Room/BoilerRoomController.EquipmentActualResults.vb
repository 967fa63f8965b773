' Builds the "actual results" structures that the blowdown, deaerator and water heater forms
' display. Each method starts from the structure's Reset value and selects either the base or the
' proposed boiler room held by mobjBoilerRoomProject, as IsProposed directs. It then asks that
' boiler room for flows, energies and temperatures and wraps them in Units objects. Blowdown
' results also look up heat recovery streams through GetHeatRecoveryStream, find exchangers by the
' blowdown name plus a suffix, and call BlowdownFlashHeatExchange and BlowdownLiquidHeatExchange.
' Values that cannot be computed are set to -1 and stream names to "---". The water heater method
' changes the heater's combustion settings before it reads any results.
Imports ENUMS = GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System

Namespace Boiler_Room
    Partial Public Class BoilerRoomController
        Inherits BaseFramework.Controller.AUtilityController
        Implements IHRToBoilerTunnel, IDeaeratorFormController, IEconomizerFormController, IBoilerFormController, IWaterheaterFormController, IFlashCondenserFormController

#Region "Methods"
        ''' <summary>
        ''' Calculates the actual operation conditions.
        ''' </summary>
        ''' <param name="Blowdown"></param>
        ''' <param name="AtLeastOneBoilerChecked"></param>
        ''' <param name="IsProposed"></param>
        ''' <returns>Returns the results. All units are in -1 if the result could not be calculated correctly.</returns> 
        Public Function BlowdownCalculateActualResults(ByVal Blowdown As Blowdown_System.Blowdown, _
                                                       ByVal AtLeastOneBoilerChecked As Boolean, _
                                                       ByVal IsProposed As Boolean) As structBlowdownActualResults

            ' Holds the exchanger key, which is the blowdown name plus a localized suffix. It is
            ' filled for the flash exchanger first and then reused for the liquid exchanger.
            Dim lstrName As String = ""

            ' Starting from Reset means any field a path does not assign keeps its reset value.
            ' For example, when Blowdown is Nothing only the two stream names below are changed.
            BlowdownCalculateActualResults = structBlowdownActualResults.Reset

            Dim objTargetUnit As Units.AUnit = Nothing
            ' The base and proposed branches are near copies, so a change to one usually has to be
            ' mirrored in the other. Base reads BaseBoilerroom, passes False to
            ' DeaeratorInletTemperature and BlowdownFlashHeatExchange, and uses
            ' DeaeratorRawFlowOut. Proposed reads ProposedBoilerroom, passes True and uses
            ' DeaeratorAdjustedFlowOut.
            If IsProposed = False Then
                ' Plain And evaluates both operands, but neither one dereferences Blowdown, so a
                ' Nothing blowdown still falls through to the Else branch safely.
                If Not Blowdown Is Nothing And AtLeastOneBoilerChecked Then

                    Dim objDeaerator As Deaerator_System.Deaerator = Nothing

                    ' The deaerator temperatures are filled only when the flash goes to a
                    ' deaerator, UsedBy is not empty, and Find returns a deaerator. Otherwise the
                    ' temperature fields keep their Reset values here.
                    If Blowdown.FlashUtilisation = ENUMS.enumFlashUtilisation.SentToDeaerator And Not Util.IsNullOrEmptyString(Blowdown.UsedBy) Then
                        objDeaerator = mobjBoilerRoomProject.BaseBoilerroom.Deaerators.Find(Blowdown.UsedBy)
                        If Not objDeaerator Is Nothing Then
                            With BlowdownCalculateActualResults
                                .FlashStreamName = objDeaerator.Name
                                ' Passing False asks for the base-case inlet temperature. The
                                ' outlet temperature is the deaerator's own operating temperature.
                                .FlashStreamTemperatureIn = New Units.Temperature(mobjBoilerRoomProject.BaseBoilerroom.DeaeratorInletTemperature(objDeaerator, False))
                                .FlashStreamTemperatureOut = New Units.Temperature(objDeaerator.Temperature)
                            End With
                        End If
                    End If

                    ' The unit manager supplies the target unit for this blowdown result. The
                    ' flash energy is converted into that unit, so the form receives it already
                    ' expressed in its configured unit.
                    objTargetUnit = Me.mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BLOWDOWN, 4)
                    BlowdownCalculateActualResults.EnergyInFlash = New Units.HeatLoad(mobjBoilerRoomProject.BaseBoilerroom.BlowdownEnergyFlash(Blowdown).Value(objTargetUnit), objTargetUnit)

                    ' Another unit slot is used for the liquid energy, so the two energies may be
                    ' shown in different units.
                    objTargetUnit = Me.mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BLOWDOWN, 5)
                    BlowdownCalculateActualResults.EnergyInLiquid = New Units.HeatLoad(mobjBoilerRoomProject.BaseBoilerroom.BlowdownPotentialEnergyLiquid(Blowdown).Value(objTargetUnit), objTargetUnit)

                    BlowdownCalculateActualResults.Flow = New Units.MassFlow(mobjBoilerRoomProject.BaseBoilerroom.BlowdownFlow(Blowdown))

                    BlowdownCalculateActualResults.EnergyRecovered = 0

                    ' With OtherHeatRecovery the flash is recovered on a named heat recovery
                    ' stream. Its results come from the exchanger on that stream, not from a
                    ' deaerator.
                    If Blowdown.FlashUtilisation = ENUMS.enumFlashUtilisation.OtherHeatRecovery Then
                        Dim objExchanger As HeatExchange.Stream.Exchanger.AHRExchanger = Nothing
                        BlowdownCalculateActualResults.FlashStreamName = Blowdown.BlowdownFlash.StreamName
                        ' The stream is resolved by name for the base or proposed case. The result
                        ' is stored so the caller can reach the stream itself.
                        BlowdownCalculateActualResults.FlashStream = Me.GetHeatRecoveryStream(Blowdown.BlowdownFlash.StreamName, IsProposed)
                        ' AndAlso keeps IsValid from running on a Nothing stream. A missing or
                        ' invalid stream drops to the -1 branch.
                        If Not BlowdownCalculateActualResults.FlashStream Is Nothing AndAlso BlowdownCalculateActualResults.FlashStream.IsValid Then
                            ' The suffix is read in the default language rather than the display
                            ' language. The key therefore matches only if the exchanger was named
                            ' with the same default-language resource.
                            lstrName = Blowdown.Name & LanguageResources.ResourcesUtil.GetString(STR_BLOWDOWN_FLASH_SUFFIX, LanguageResources.LanguageSelection.Default)
                            ' Contains is checked first so that Find(...).Value is only taken for
                            ' a key that exists.
                            If BlowdownCalculateActualResults.FlashStream.Exchangers.Contains(lstrName) Then objExchanger = BlowdownCalculateActualResults.FlashStream.Exchangers.Find(lstrName).Value

                            ' A missing exchanger blanks only the flow and the outlet temperature.
                            ' The inlet temperature and the energy are still requested from the
                            ' stream by name.
                            If objExchanger Is Nothing Then
                                BlowdownCalculateActualResults.FlashStreamFlow = New Units.MassFlow(-1)
                                BlowdownCalculateActualResults.FlashStreamTemperatureOut = New Units.Temperature(-1)
                            Else
                                BlowdownCalculateActualResults.FlashStreamFlow = objExchanger.ColdSide.FlowRate.Clone
                                BlowdownCalculateActualResults.FlashStreamTemperatureOut = objExchanger.ColdSide.FinalTemperature.Clone
                            End If
                            BlowdownCalculateActualResults.FlashStreamTemperatureIn = BlowdownCalculateActualResults.FlashStream.GetExchangerTin(lstrName)
                            BlowdownCalculateActualResults.FlashHeatRecovery = New Units.HeatLoad(BlowdownCalculateActualResults.FlashStream.GetExchangerEnergy(lstrName))
                            ' Remaining flash energy is the flash energy minus the recovered
                            ' energy, in kW, floored at zero. For example, 120 kW in and 50 kW
                            ' recovered leaves 70 kW, while 120 kW in and 150 kW recovered gives 0
                            ' kW rather than -30 kW.
                            BlowdownCalculateActualResults.FlashRemainingEnergy = New Units.HeatLoad(Math.Max(BlowdownCalculateActualResults.EnergyInFlash.Substract(BlowdownCalculateActualResults.FlashHeatRecovery).Value(Units.HeatLoad.Unit.KiloWatt), 0), Units.HeatLoad.Unit.KiloWatt)
                        Else
                            ' This overwrites the stream name set above with "---", so the form
                            ' shows no stream when the stream is missing or invalid.
                            BlowdownCalculateActualResults.FlashStreamName = "---"
                            BlowdownCalculateActualResults.FlashStreamFlow = New Units.MassFlow(-1)
                            BlowdownCalculateActualResults.FlashStreamTemperatureIn = New Units.Temperature(-1)
                            BlowdownCalculateActualResults.FlashStreamTemperatureOut = New Units.Temperature(-1)
                            BlowdownCalculateActualResults.FlashHeatRecovery = New Units.HeatLoad(-1)
                            BlowdownCalculateActualResults.FlashRemainingEnergy = New Units.HeatLoad(-1)
                        End If
                    ElseIf Blowdown.FlashUtilisation = ENUMS.enumFlashUtilisation.NotFlashed Then
                        BlowdownCalculateActualResults.FlashStreamName = "---"
                        BlowdownCalculateActualResults.FlashStreamFlow = New Units.MassFlow(-1)
                        BlowdownCalculateActualResults.FlashStreamTemperatureIn = New Units.Temperature(-1)
                        BlowdownCalculateActualResults.FlashStreamTemperatureOut = New Units.Temperature(-1)
                        BlowdownCalculateActualResults.FlashHeatRecovery = New Units.HeatLoad(-1)
                        BlowdownCalculateActualResults.FlashRemainingEnergy = New Units.HeatLoad(-1)
                    Else

                        ' This branch handles every utilisation value other than the two above.
                        ' The raw UsedBy key replaces any deaerator name written earlier.
                        BlowdownCalculateActualResults.FlashStreamName = Blowdown.UsedBy
                        Dim objDeaerator1 As Deaerator_System.Deaerator = mobjBoilerRoomProject.BaseBoilerroom.Deaerators.Find(BlowdownCalculateActualResults.FlashStreamName)
                        ' When no deaerator matches, the flash flow, recovery and remaining-energy
                        ' fields keep their Reset values. EnergyInFlash, however, stays computed.
                        If Not objDeaerator1 Is Nothing Then
                            ' In the base case the flash stream flow is the deaerator's raw
                            ' outflow, not the adjusted outflow that the proposed branch uses.
                            BlowdownCalculateActualResults.FlashStreamFlow = New Units.MassFlow(mobjBoilerRoomProject.BaseBoilerroom.DeaeratorRawFlowOut(objDeaerator1, Nothing))
                            BlowdownCalculateActualResults.FlashHeatRecovery = New Units.HeatLoad(Me.BlowdownFlashHeatExchange(Blowdown, False, False).EnergyExchanged)
                            ' This uses the same floor-at-zero subtraction as the heat recovery
                            ' branch, with the recovered energy taken from the flash heat exchange
                            ' calculation.
                            BlowdownCalculateActualResults.FlashRemainingEnergy = New Units.HeatLoad(Math.Max(BlowdownCalculateActualResults.EnergyInFlash.Substract(BlowdownCalculateActualResults.FlashHeatRecovery).Value(Units.HeatLoad.Unit.KiloWatt), 0), Units.HeatLoad.Unit.KiloWatt)
                        End If
                    End If

                    ' When liquid energy is not recovered, the name is left empty. The liquid
                    ' fields then take the -1 branch whenever the stream lookup below yields
                    ' Nothing or an invalid stream.
                    If Blowdown.IsLiquidEnergyRecovered Then
                        BlowdownCalculateActualResults.LiquidStreamName = Blowdown.BlowdownLiquid.StreamName
                    Else
                        BlowdownCalculateActualResults.LiquidStreamName = ""
                    End If

                    BlowdownCalculateActualResults.LiquidStream = Me.GetHeatRecoveryStream(BlowdownCalculateActualResults.LiquidStreamName, IsProposed)


                    ' The liquid side repeats the flash logic, using the liquid suffix and the
                    ' liquid energy.
                    If Not BlowdownCalculateActualResults.LiquidStream Is Nothing AndAlso BlowdownCalculateActualResults.LiquidStream.IsValid Then
                        Dim objExchanger As HeatExchange.Stream.Exchanger.AHRExchanger = Nothing
                        lstrName = Blowdown.Name & LanguageResources.ResourcesUtil.GetString(STR_BLOWDOWN_LIQUID_SUFFIX, LanguageResources.LanguageSelection.Default)
                        ' As on the flash side, the exchanger is looked up only when its key is
                        ' present in the stream's exchanger collection.
                        If BlowdownCalculateActualResults.LiquidStream.Exchangers.Contains(lstrName) Then objExchanger = BlowdownCalculateActualResults.LiquidStream.Exchangers.Find(lstrName).Value
                        If objExchanger Is Nothing Then
                            BlowdownCalculateActualResults.LiquidStreamFlow = New Units.MassFlow(-1)
                            BlowdownCalculateActualResults.LiquidStreamTemperatureOut = New Units.Temperature(-1)
                        Else
                            BlowdownCalculateActualResults.LiquidStreamFlow = objExchanger.ColdSide.FlowRate.Clone
                            BlowdownCalculateActualResults.LiquidStreamTemperatureOut = objExchanger.ColdSide.FinalTemperature.Clone
                        End If
                        BlowdownCalculateActualResults.LiquidStreamTemperatureIn = BlowdownCalculateActualResults.LiquidStream.GetExchangerTin(lstrName)
                        BlowdownCalculateActualResults.LiquidHeatRecovery = New Units.HeatLoad(BlowdownCalculateActualResults.LiquidStream.GetExchangerEnergy(lstrName))
                        ' Example: 40 kW of liquid energy with 25 kW recovered leaves 15 kW. If
                        ' recovery exceeded 40 kW, the result would be 0 kW.
                        BlowdownCalculateActualResults.LiquidRemainingEnergy = New Units.HeatLoad(Math.Max(BlowdownCalculateActualResults.EnergyInLiquid.Substract(BlowdownCalculateActualResults.LiquidHeatRecovery).Value(Units.HeatLoad.Unit.KiloWatt), 0), Units.HeatLoad.Unit.KiloWatt)

                        ' The liquid heat exchange is recalculated here for its LMTD and its
                        ' calculated hot-stream outlet temperature, both read as Celsius.
                        ' BlowdownTemperatureOut is assigned only on this path.
                        Dim lobjResult As Combustion.HeatExchangerCalculationResults = BlowdownLiquidHeatExchange(Blowdown, False, False)
                        BlowdownCalculateActualResults.LMTD = New Units.Temperature(lobjResult.LMTD, Units.Temperature.Unit.Celsius)
                        BlowdownCalculateActualResults.BlowdownTemperatureOut = New Units.Temperature(lobjResult.CalculatedTargetTemperatureHotStream, Units.Temperature.Unit.Celsius)
                    Else
                        ' With no usable liquid stream, the name becomes "---" and every liquid
                        ' numeric field is set to -1. BlowdownTemperatureOut keeps its Reset
                        ' value.
                        BlowdownCalculateActualResults.LiquidStreamName = "---"
                        BlowdownCalculateActualResults.LMTD = New Units.Temperature(-1)
                        BlowdownCalculateActualResults.LiquidStreamFlow = New Units.MassFlow(-1)
                        BlowdownCalculateActualResults.LiquidStreamTemperatureIn = New Units.Temperature(-1)
                        BlowdownCalculateActualResults.LiquidStreamTemperatureOut = New Units.Temperature(-1)
                        BlowdownCalculateActualResults.LiquidHeatRecovery = New Units.HeatLoad(-1)
                        BlowdownCalculateActualResults.LiquidRemainingEnergy = New Units.HeatLoad(-1)
                    End If
                Else
                    ' When there is no blowdown or no boiler is checked, only the names are set.
                    ' Every numeric field stays at its Reset value.
                    BlowdownCalculateActualResults.FlashStreamName = "---"
                    BlowdownCalculateActualResults.LiquidStreamName = "---"
                End If
            Else
                If Not Blowdown Is Nothing And AtLeastOneBoilerChecked Then
                    Dim objDeaerator As Deaerator_System.Deaerator = Nothing

                    If Blowdown.FlashUtilisation = ENUMS.enumFlashUtilisation.SentToDeaerator And Not Util.IsNullOrEmptyString(Blowdown.UsedBy) Then
                        objDeaerator = mobjBoilerRoomProject.ProposedBoilerroom.Deaerators.Find(Blowdown.UsedBy)

                        If Not objDeaerator Is Nothing Then
                            With BlowdownCalculateActualResults
                                .FlashStreamName = objDeaerator.Name
                                ' Passing True asks for the proposed-case inlet temperature.
                                .FlashStreamTemperatureIn = New Units.Temperature(mobjBoilerRoomProject.ProposedBoilerroom.DeaeratorInletTemperature(objDeaerator, True))
                                .FlashStreamTemperatureOut = New Units.Temperature(objDeaerator.Temperature)
                            End With
                        End If
                    End If

                    objTargetUnit = Me.mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BLOWDOWN, 4)
                    ' This uses the same unit slots as the base branch, so base and proposed
                    ' energies are reported in matching units.
                    BlowdownCalculateActualResults.EnergyInFlash = New Units.HeatLoad(mobjBoilerRoomProject.ProposedBoilerroom.BlowdownEnergyFlash(Blowdown).Value(objTargetUnit), objTargetUnit)

                    objTargetUnit = Me.mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BLOWDOWN, 5)
                    BlowdownCalculateActualResults.EnergyInLiquid = New Units.HeatLoad(mobjBoilerRoomProject.ProposedBoilerroom.BlowdownPotentialEnergyLiquid(Blowdown).Value(objTargetUnit), objTargetUnit)

                    BlowdownCalculateActualResults.Flow = New Units.MassFlow(mobjBoilerRoomProject.ProposedBoilerroom.BlowdownFlow(Blowdown))

                    BlowdownCalculateActualResults.EnergyRecovered = 0

                    ' Unlike the base branch, the flash name and stream are set here before the
                    ' utilisation check. In the NotFlashed and deaerator cases the name is then
                    ' overwritten, but FlashStream keeps the stream found here.
                    BlowdownCalculateActualResults.FlashStreamName = Blowdown.BlowdownFlash.StreamName
                    BlowdownCalculateActualResults.FlashStream = Me.GetHeatRecoveryStream(Blowdown.BlowdownFlash.StreamName, IsProposed)

                    If Blowdown.FlashUtilisation = ENUMS.enumFlashUtilisation.OtherHeatRecovery Then
                        Dim objExchanger As HeatExchange.Stream.Exchanger.AHRExchanger = Nothing
                        ' The same guard as in the base branch: a Nothing or invalid stream leads
                        ' to the -1 branch.
                        If Not BlowdownCalculateActualResults.FlashStream Is Nothing AndAlso BlowdownCalculateActualResults.FlashStream.IsValid Then
                            lstrName = Blowdown.Name & LanguageResources.ResourcesUtil.GetString(STR_BLOWDOWN_FLASH_SUFFIX, LanguageResources.LanguageSelection.Default)

                            If BlowdownCalculateActualResults.FlashStream.Exchangers.Contains(lstrName) Then objExchanger = BlowdownCalculateActualResults.FlashStream.Exchangers.Find(lstrName).Value
                            If objExchanger Is Nothing Then
                                BlowdownCalculateActualResults.FlashStreamFlow = New Units.MassFlow(-1)
                                BlowdownCalculateActualResults.FlashStreamTemperatureOut = New Units.Temperature(-1)
                            Else
                                BlowdownCalculateActualResults.FlashStreamFlow = objExchanger.ColdSide.FlowRate.Clone
                                BlowdownCalculateActualResults.FlashStreamTemperatureOut = objExchanger.ColdSide.FinalTemperature.Clone
                            End If

                            BlowdownCalculateActualResults.FlashStreamTemperatureIn = BlowdownCalculateActualResults.FlashStream.GetExchangerTin(lstrName)
                            BlowdownCalculateActualResults.FlashHeatRecovery = New Units.HeatLoad(BlowdownCalculateActualResults.FlashStream.GetExchangerEnergy(lstrName))


                            ' Floor-at-zero remaining energy in kW, computed as in the base
                            ' branch.
                            BlowdownCalculateActualResults.FlashRemainingEnergy = New Units.HeatLoad(Math.Max(BlowdownCalculateActualResults.EnergyInFlash.Substract(BlowdownCalculateActualResults.FlashHeatRecovery).Value(Units.HeatLoad.Unit.KiloWatt), 0), Units.HeatLoad.Unit.KiloWatt)
                        Else
                            BlowdownCalculateActualResults.FlashStreamName = "---"
                            BlowdownCalculateActualResults.FlashStreamFlow = New Units.MassFlow(-1)
                            BlowdownCalculateActualResults.FlashStreamTemperatureIn = New Units.Temperature(-1)
                            BlowdownCalculateActualResults.FlashStreamTemperatureOut = New Units.Temperature(-1)
                            BlowdownCalculateActualResults.FlashHeatRecovery = New Units.HeatLoad(-1)
                            BlowdownCalculateActualResults.FlashRemainingEnergy = New Units.HeatLoad(-1)
                        End If
                    ElseIf Blowdown.FlashUtilisation = ENUMS.enumFlashUtilisation.NotFlashed Then
                        BlowdownCalculateActualResults.FlashStreamName = "---"
                        BlowdownCalculateActualResults.FlashStreamFlow = New Units.MassFlow(-1)
                        BlowdownCalculateActualResults.FlashStreamTemperatureIn = New Units.Temperature(-1)
                        BlowdownCalculateActualResults.FlashStreamTemperatureOut = New Units.Temperature(-1)
                        BlowdownCalculateActualResults.FlashHeatRecovery = New Units.HeatLoad(-1)
                        BlowdownCalculateActualResults.FlashRemainingEnergy = New Units.HeatLoad(-1)
                    Else
                        ' As in the base branch, this handles every utilisation value other than
                        ' OtherHeatRecovery and NotFlashed.
                        BlowdownCalculateActualResults.FlashStreamName = Blowdown.UsedBy
                        Dim objDeaerator1 As Deaerator_System.Deaerator = mobjBoilerRoomProject.ProposedBoilerroom.Deaerators.Find(BlowdownCalculateActualResults.FlashStreamName)
                        If Not objDeaerator1 Is Nothing Then
                            ' The proposed case reports the deaerator's adjusted outflow rather
                            ' than its raw outflow.
                            BlowdownCalculateActualResults.FlashStreamFlow = New Units.MassFlow(mobjBoilerRoomProject.ProposedBoilerroom.DeaeratorAdjustedFlowOut(objDeaerator1))
                            ' True selects the proposed-case flash heat exchange.
                            BlowdownCalculateActualResults.FlashHeatRecovery = New Units.HeatLoad(Me.BlowdownFlashHeatExchange(Blowdown, True, False).EnergyExchanged)
                            BlowdownCalculateActualResults.FlashRemainingEnergy = New Units.HeatLoad(Math.Max(BlowdownCalculateActualResults.EnergyInFlash.Substract(BlowdownCalculateActualResults.FlashHeatRecovery).Value(Units.HeatLoad.Unit.KiloWatt), 0), Units.HeatLoad.Unit.KiloWatt)
                        End If
                    End If


                    If Blowdown.IsLiquidEnergyRecovered Then
                        BlowdownCalculateActualResults.LiquidStreamName = Blowdown.BlowdownLiquid.StreamName
                    Else
                        BlowdownCalculateActualResults.LiquidStreamName = ""
                    End If

                    ' As in the base branch, an empty name leads to the -1 fields unless the
                    ' lookup yields a valid stream.
                    BlowdownCalculateActualResults.LiquidStream = Me.GetHeatRecoveryStream(BlowdownCalculateActualResults.LiquidStreamName, IsProposed)

                    If Not BlowdownCalculateActualResults.LiquidStream Is Nothing AndAlso BlowdownCalculateActualResults.LiquidStream.IsValid Then
                        Dim objExchanger As HeatExchange.Stream.Exchanger.AHRExchanger = Nothing

                        lstrName = Blowdown.Name & LanguageResources.ResourcesUtil.GetString(STR_BLOWDOWN_LIQUID_SUFFIX, LanguageResources.LanguageSelection.Default)
                        If BlowdownCalculateActualResults.LiquidStream.Exchangers.Contains(lstrName) Then objExchanger = BlowdownCalculateActualResults.LiquidStream.Exchangers.Find(lstrName).Value
                        If objExchanger Is Nothing Then
                            BlowdownCalculateActualResults.LiquidStreamFlow = New Units.MassFlow(-1)
                            BlowdownCalculateActualResults.LiquidStreamTemperatureOut = New Units.Temperature(-1)
                        Else
                            BlowdownCalculateActualResults.LiquidStreamFlow = objExchanger.ColdSide.FlowRate.Clone
                            BlowdownCalculateActualResults.LiquidStreamTemperatureOut = objExchanger.ColdSide.FinalTemperature.Clone
                        End If

                        BlowdownCalculateActualResults.LiquidStreamTemperatureIn = BlowdownCalculateActualResults.LiquidStream.GetExchangerTin(lstrName)
                        BlowdownCalculateActualResults.LiquidHeatRecovery = New Units.HeatLoad(BlowdownCalculateActualResults.LiquidStream.GetExchangerEnergy(lstrName))
                        BlowdownCalculateActualResults.LiquidRemainingEnergy = New Units.HeatLoad(Math.Max(BlowdownCalculateActualResults.EnergyInLiquid.Substract(BlowdownCalculateActualResults.LiquidHeatRecovery).Value(Units.HeatLoad.Unit.KiloWatt), 0), Units.HeatLoad.Unit.KiloWatt)

                        ' True selects the proposed-case liquid heat exchange for the LMTD and the
                        ' outlet temperature.
                        Dim lobjResult As Combustion.HeatExchangerCalculationResults = BlowdownLiquidHeatExchange(Blowdown, True, False)
                        BlowdownCalculateActualResults.LMTD = New Units.Temperature(lobjResult.LMTD, Units.Temperature.Unit.Celsius)
                        BlowdownCalculateActualResults.BlowdownTemperatureOut = New Units.Temperature(lobjResult.CalculatedTargetTemperatureHotStream, Units.Temperature.Unit.Celsius)
                    Else
                        BlowdownCalculateActualResults.LiquidStreamName = "---"
                        BlowdownCalculateActualResults.LMTD = New Units.Temperature(-1)
                        BlowdownCalculateActualResults.LiquidStreamFlow = New Units.MassFlow(-1)
                        BlowdownCalculateActualResults.LiquidStreamTemperatureIn = New Units.Temperature(-1)
                        BlowdownCalculateActualResults.LiquidStreamTemperatureOut = New Units.Temperature(-1)
                        BlowdownCalculateActualResults.LiquidHeatRecovery = New Units.HeatLoad(-1)
                        BlowdownCalculateActualResults.LiquidRemainingEnergy = New Units.HeatLoad(-1)
                    End If
                Else
                    ' As in the base branch, with no blowdown or no boiler checked only the names
                    ' change.
                    BlowdownCalculateActualResults.FlashStreamName = "---"
                    BlowdownCalculateActualResults.LiquidStreamName = "---"
                End If
            End If
        End Function
        ''' <summary>
        ''' Calculates the actual operation conditions.
        ''' </summary>
        ''' <param name="Deaerator"></param>
        ''' <param name="AtLeastOneBoilerChecked"></param>
        ''' <param name="IsProposed"></param>
        ''' <returns>Returns the results. All units are in -1 if the result could not be calculated correctly.</returns>
        ''' <remarks></remarks>
        Public Function DeaeratorCalculateActualResults(ByVal Deaerator As Deaerator_System.IDeaerator, _
                                                                ByVal AtLeastOneBoilerChecked As Boolean, _
                                                                ByVal IsProposed As Boolean) As structDeaeratorActualResults Implements IDeaeratorFormController.DeaeratorCalculateActualResults

            ' If any guard below fails, the Reset structure is returned unchanged.
            DeaeratorCalculateActualResults = structDeaeratorActualResults.Reset
            ' The project's indexer chooses the base or the proposed boiler room, so the calls
            ' below need no separate branch for each case.
            Dim lobjBoilerroom As Boilerroom_System.Boilerroom = mobjBoilerRoomProject(IsProposed)

            ' And and AndAlso share one precedence level and are read left to right. IsValid is
            ' therefore evaluated only after the null check and the boiler flag have both passed,
            ' and it is never reached for a Nothing deaerator.
            If Not Deaerator Is Nothing And AtLeastOneBoilerChecked AndAlso Deaerator.IsValid Then
                ' Without a feed water name, nothing is computed and every field keeps its Reset
                ' value.
                If Not Util.IsNullOrEmptyString(Deaerator.FeedWaterName) Then
                    With DeaeratorCalculateActualResults
                        .InletTemperature = lobjBoilerroom.DeaeratorInletTemperature(Deaerator, IsProposed)
                        ' Proposed uses the adjusted outflow and base uses the raw outflow, the
                        ' same split as in the blowdown results.
                        If IsProposed Then
                            .Flow = lobjBoilerroom.DeaeratorAdjustedFlowOut(Deaerator)
                        Else
                            .Flow = lobjBoilerroom.DeaeratorRawFlowOut(Deaerator, Nothing)
                        End If

                        .TotalSteamUsed = lobjBoilerroom.DeaeratorTotalSteamUsed(Deaerator, IsProposed)
                        .SteamRecovered = lobjBoilerroom.DeaeratorRecoveredSteam(Deaerator, Nothing)

                        ' Both the comparison and AreValidNumbers are evaluated because of the
                        ' plain And. The special case applies only when recovered steam exceeds
                        ' total steam used and both values are valid numbers.
                        If .TotalSteamUsed < .SteamRecovered And Units.UnitUtil.AreValidNumbers(.TotalSteamUsed, .SteamRecovered) Then
                            .DeaeratorUtilitySteam = New Units.SteamProduction(0, 2257, Units.SteamProduction.Unit.MetricTonPerHour)
                            ' Both flows are converted to metric tons per hour before subtracting.
                            ' The new total takes the enthalpy of the recovered steam.
                            .TotalSteamUsed = New Units.SteamProduction(.TotalSteamUsed.Value(Units.SteamProduction.Unit.MetricTonPerHour) - .SteamRecovered.Value(Units.SteamProduction.Unit.MetricTonPerHour), .SteamRecovered.Enthalpie, Units.SteamProduction.Unit.MetricTonPerHour)
                        Else
                            ' In the usual case the utility steam comes from the boiler room's own
                            ' calculation for this deaerator.
                            .DeaeratorUtilitySteam = lobjBoilerroom.DeaeratorUtilitySteamUsed(Deaerator, IsProposed)
                        End If

                        ' The vent flow depends on the .Flow value assigned above, so it must stay
                        ' after that assignment.
                        .SteamToAtmosphere = lobjBoilerroom.CalculateDeaeratorVentFlow(Deaerator, .Flow)
                    End With
                End If
            End If
        End Function
        ''' <summary>
        ''' Calculates the actual operation conditions
        ''' </summary>
        ''' <param name="Heater"></param>
        ''' <returns>Returns the results. All units are in -1 If the result could not be calculated correctly.</returns>
        ''' <remarks></remarks>
        Public Function WaterheaterCalculateActualResults(ByVal Heater As WaterHeater_System.IWaterHeater, ByVal IsProposed As Boolean) As structWaterHeaterActualResults Implements Boiler_Room.IWaterheaterFormController.WaterheaterCalculateActualResults
            ' Callers can tell from Recalculated whether the other fields hold computed values or
            ' Reset values.
            WaterheaterCalculateActualResults = structWaterHeaterActualResults.Reset
            If Heater Is Nothing Then Exit Function

            ' The fuel properties are captured before the combustion ratios are recalculated, and
            ' the same object is later passed to the dew point calculation.
            Dim lobjProperties As Combustion.Fuel.FuelProperties = Heater.Fuel.Properties
            ' These assignments change the heater's own combustion object, and they run before the
            ' IsValid check, so even an invalid heater has its settings changed. The ratios are
            ' set before CalculateFuelPropertiesRatios is called.
            Heater.Combustion.RatioRayonnement = Heater.CalculateRadiationLosses
            Heater.Combustion.AtomizationRatioPerKgOfFuel = 0

            Heater.Combustion.CalculateFuelPropertiesRatios()
            ' The fuel cost is converted to a cost per mass once and reused for the annual cost
            ' below.
            Dim lobjMassCost As Units.MassCost = Heater.Fuel.Cost.ToMassCost()
            ' Inside this With block, each leading-dot call goes to the boiler room that
            ' IsProposed selects.
            With mobjBoilerRoomProject(IsProposed)
                WaterheaterCalculateActualResults.Recalculated = False
                If Not Heater Is Nothing AndAlso Heater.IsValid Then
                    WaterheaterCalculateActualResults.Recalculated = True
                    WaterheaterCalculateActualResults.Efficiency = Heater.Combustion.Efficiency.FuelToSteamEfficiency
                    ' Losses are the complement of efficiency in percent. For example, an
                    ' efficiency of 82 gives heat losses of 18.
                    WaterheaterCalculateActualResults.HeatLosses = 100 - WaterheaterCalculateActualResults.Efficiency
                    WaterheaterCalculateActualResults.LatentHeatLosses = Heater.Combustion.Efficiency.RatioLossesLatentHeat
                    ' The radiation losses are computed again by calling the heater, rather than
                    ' read back from the combustion ratio set above.
                    WaterheaterCalculateActualResults.RadiationLosses = Heater.CalculateRadiationLosses
                    WaterheaterCalculateActualResults.DryGasLosses = Heater.Combustion.Efficiency.RatioLossesDryGas

                    ' An electric fuel has no mass flow, so the fuel mass is reported as -1 in the
                    ' base unit. The energy figures below are still computed.
                    If Combustion.Fuel.Fuels.IsFuelElectric(Heater.Fuel) Then
                        WaterheaterCalculateActualResults.FuelConsumptionMass = New Units.MassFlow(-1, Units.MassFlow.Unit.BaseUnit)
                    Else
                        WaterheaterCalculateActualResults.FuelConsumptionMass = .WaterHeaterFuelFlow(Heater)
                    End If
                    WaterheaterCalculateActualResults.FuelConsumptionKW = .WaterheaterFuelEnergy(Heater)
                    WaterheaterCalculateActualResults.TotalEnergyAvailableInFluegas = .WaterheaterTotalEnergyAvailableInFluegas(Heater)
                    WaterheaterCalculateActualResults.AnnualFuelConsumption = .WaterheaterAnnualFuelEnergy(Heater)
                    WaterheaterCalculateActualResults.FluegasFlowRate = .WaterheaterFluegasFlowrate(Heater)
                    ' The dew point uses the fuel properties captured before the combustion ratios
                    ' were recalculated.
                    WaterheaterCalculateActualResults.FluegasWaterDewPoint = .WaterheaterFluegaswaterDewpoint(Heater, lobjProperties)
                    WaterheaterCalculateActualResults.CO2Emission = .WaterHeaterAnnualCO2Emissions(Heater)
                    WaterheaterCalculateActualResults.AnnualCost = .WaterheaterAnnualFuelcost(Heater, lobjMassCost)
                    ' The condensate results come from the same selected boiler room as the other
                    ' figures.
                    WaterheaterCalculateActualResults.Condensate = .WaterheaterCondensateResults(Heater)

                Else
                    'Don't change the default values
                End If
            End With
        End Function
#End Region

    End Class
End Namespace
