' Builds the heat-exchanger entries that represent a boiler room's blowdown heat flows for
' heat-recovery analysis. For each blowdown, the flash and liquid results from
' BlowdownFlashHeatExchange and BlowdownLiquidHeatExchange, together with the room's
' potential-energy helpers, are turned into structExchanger entries and appended to the caller's
' list. Matched entries are tied to a named heat-recovery stream or a deaerator's feed water,
' while unmatched entries (IsUnmatchedStream True) hold the flash or liquid energy left over. An
' entry is added only when its temperatures and energy pass UnitUtil validation and its energy
' reaches AnalyseGlobaleController.MINIMUM_DUTY_ENERGY. IsProposed is passed to every stream
' lookup and stamped on every entry, so one routine serves both the existing and the proposed
' configuration.
#Region "Imports"
Imports GalviNor.Integration.Framework.HeatExchange.PinchI
Imports GalviNor.Util.UtilModule
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Units
Imports GalviNor.Combustion
Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Util.Collections
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Boiler_Room.Blowdown_System
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer_System
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
#End Region
Namespace Boiler_Room
    Partial Public Class BoilerRoomController
        Inherits AUtilityController
        Implements IHRToBoilerTunnel
        Implements GalviNor.Integration.Framework.Boiler_Room.IDeaeratorFormController
        Implements GalviNor.Integration.Framework.Boiler_Room.IEconomizerFormController
        Implements GalviNor.Integration.Framework.Boiler_Room.IBoilerFormController
        Implements GalviNor.Integration.Framework.Boiler_Room.IWaterheaterFormController
        Implements GalviNor.Integration.Framework.Boiler_Room.IFlashCondenserFormController

#Region "Private Methods"
        ''' <summary>
        ''' Appends to Exchangers without clearing it. Each blowdown goes through four stages in a
        ''' fixed order: recovered flash, recovered liquid, remaining flash, and remaining liquid.
        ''' Each stage adds at most one exchanger, so a blowdown contributes zero to four entries.
        ''' </summary>
        Private Sub GenerateBlowdownExchangers(ByVal Room As Boilerroom,
                                               ByVal Exchangers As HeatExchanger.ExchangerList,
                                               ByVal IsProposed As Boolean)

            ' These three working values are shared by all stages and all blowdowns. Each stage
            ' assigns the values it uses before validating them, so nothing from an earlier
            ' blowdown reaches the list.
            Dim modelizedEnergy As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            Dim modelizedInitialTemperature As New Temperature(0, Temperature.Unit.Celsius)
            Dim modelizedFinalTemperature As New Temperature(0, Temperature.Unit.Celsius)
            Dim exchanger As HeatExchanger.structExchanger
            ' Holds the result of the most recent GetHeatRecoveryStream lookup. It is Nothing when
            ' no stream matches.
            Dim CorrespondingStream As HeatRecoveryStream = Nothing
            Dim infoFlash As HeatExchangerCalculationResults
            ' Reassigned by Find in each SentToDeaerator pass. Stays Nothing when the blowdown's
            ' UsedBy names no deaerator in the room.
            Dim Deaerator As Deaerator_System.Deaerator = Nothing

            For Each Blowdown As Blowdown_System.IBlowdown In Room.Blowdowns
                ' The flash result drives the first stage. Its EnergyExchanged is used unchanged
                ' as the modelled duty.
                infoFlash = BlowdownFlashHeatExchange(Blowdown, IsProposed, False)

                'Flash
                If (Blowdown.FlashUtilisation <> enumFlashUtilisation.FlashNotRecovered) And (infoFlash.EnergyExchanged > New GalviNor.Units.HeatLoad(0, GalviNor.Units.HeatLoad.Unit.KiloWatt)) And (infoFlash.EnergyExchanged < New GalviNor.Units.HeatLoad(Decimal.MaxValue)) Then
                    ' The condition above requires three things: the flash is recovered, the
                    ' exchanged energy is strictly above 0 kW, and it is below a HeatLoad built
                    ' from Decimal.MaxValue. A zero or overflowing flash energy therefore produces
                    ' no flash exchanger.
                    exchanger = New HeatExchanger.structExchanger()
                    exchanger.ExchangerName = ""

                    ' The final temperature defaults to 100 °C here. Only the deaerator case
                    ' replaces it.
                    modelizedEnergy = infoFlash.EnergyExchanged
                    modelizedFinalTemperature = New Temperature(100, Temperature.Unit.Celsius)
                    Select Case Blowdown.FlashUtilisation
                        'other Heat Recovery
                        Case Boilerroom_System.enumFlashUtilisation.OtherHeatRecovery
                            ' Flash recovered by another stream is modelled as a hot stream
                            ' cooling from 101 °C to 100 °C. The duty therefore sits in a 1 K band
                            ' just above 100 °C, whatever the energy.
                            modelizedInitialTemperature = New Temperature(101, Temperature.Unit.Celsius)
                            CorrespondingStream = GetHeatRecoveryStream(Blowdown.BlowdownFlash.StreamName, IsProposed)
                            ' VB's And evaluates both operands, so the MINIMUM_DUTY_ENERGY
                            ' comparison runs even when validation fails. An energy below the
                            ' minimum, such as a few watts, yields no exchanger.
                            If UnitUtil.AreValidNumbers(modelizedInitialTemperature, modelizedFinalTemperature, modelizedEnergy) And (modelizedEnergy >= HeatExchange.PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY) Then
                                'Modelise Flash exchange
                                exchanger = New HeatExchanger.structExchanger(ResourcesUtil.GetString(STR_BLOWDOWN_SMALL) + ResourcesUtil.GetString(STR_BLOWDOWN_FLASH_SUFFIX),
                                                                              modelizedEnergy,
                                                                              modelizedInitialTemperature,
                                                                              modelizedFinalTemperature, Blowdown.BlowdownFlash.StreamName, StreamType.enumStreamType.UtilityWasteHeat, IsProposed, Blowdown.Name)
                                ' The display name is the blowdown name plus the flash suffix,
                                ' replacing the generic label given to the constructor.
                                exchanger.ExchangerName = Blowdown.Name + ResourcesUtil.GetString(STR_BLOWDOWN_FLASH_SUFFIX)

                                ' Hot and cold fluid types are both UtilityWasteHeat for this
                                ' case. IsUnmatchedStream False marks the exchanger as matched to
                                ' a stream.
                                exchanger.HotFluidType = StreamType.enumStreamType.UtilityWasteHeat
                                exchanger.ColdFluidType = StreamType.enumStreamType.UtilityWasteHeat
                                exchanger.IsExtractedExchanger = True
                                exchanger.IsUnmatchedStream = False
                                exchanger.IsProposed = IsProposed
                                Exchangers.Add(exchanger)
                            End If
                            'Go to deareator
                        Case Boilerroom_System.enumFlashUtilisation.SentToDeaerator
                            ' The deaerator is located by the name held in Blowdown.UsedBy. With
                            ' no match, this case adds nothing.
                            Deaerator = Room.Deaerators.Find(Blowdown.UsedBy)
                            'modelise the exchanger acting in the deaerator
                            If Not Deaerator Is Nothing Then
                                'definine hot stream initialTemperature
                                modelizedInitialTemperature = New Temperature(Deaerator.Temperature.Value(Temperature.Unit.Celsius) + 1, Temperature.Unit.Celsius)
                                ' The hot side runs from the deaerator temperature plus 1 °C down
                                ' to the deaerator temperature. For a deaerator at 105 °C, the
                                ' flash is modelled as cooling from 106 °C to 105 °C.
                                modelizedFinalTemperature = New Temperature(Deaerator.Temperature)
                                ' The cold side is the deaerator's feed-water stream. Unlike the
                                ' other-recovery case, the condition below requires this stream to
                                ' exist and be valid.
                                CorrespondingStream = GetHeatRecoveryStream(Deaerator.FeedWaterName, IsProposed)
                                If (CorrespondingStream IsNot Nothing AndAlso CorrespondingStream.IsValid()) And UnitUtil.AreValidNumbers(modelizedInitialTemperature, modelizedFinalTemperature, modelizedEnergy) And (modelizedEnergy >= HeatExchange.PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY) Then
                                    'Modelise Flash exchange
                                    exchanger = New HeatExchanger.structExchanger(ResourcesUtil.GetString(STR_BLOWDOWN_SMALL) + ResourcesUtil.GetString(STR_BLOWDOWN_FLASH_SUFFIX),
                                                                                  modelizedEnergy,
                                                                                  modelizedInitialTemperature,
                                                                                  modelizedFinalTemperature, Deaerator.FeedWaterName + ResourcesUtil.GetString(STR_DEAERATOR_BRACKETS),
                                                                                  StreamType.enumStreamType.BoilerFeedWater, IsProposed, Blowdown.Name)
                                    exchanger.ExchangerName = Blowdown.Name + ResourcesUtil.GetString(STR_BLOWDOWN_FLASH_SUFFIX)

                                    ' The cold side heats from the feed water's final temperature
                                    ' up to the deaerator temperature. For example, feed water
                                    ' ending at 80 °C with a deaerator at 105 °C gives a cold span
                                    ' of 80 °C to 105 °C.
                                    exchanger.ColdInitialTemperature = CorrespondingStream.FinalTemperature.Value(Temperature.Unit.Celsius)
                                    exchanger.ColdFinalTemperature = Deaerator.Temperature.Value(Temperature.Unit.Celsius)
                                    ' Among the flash exchangers, only the deaerator case uses
                                    ' WasteFlashSteam and BoilerFeedWater fluid types and sets
                                    ' IsInfoComplete.
                                    exchanger.HotFluidType = StreamType.enumStreamType.WasteFlashSteam
                                    exchanger.ColdFluidType = StreamType.enumStreamType.BoilerFeedWater
                                    exchanger.IsInfoComplete = True
                                    exchanger.IsExtractedExchanger = True
                                    exchanger.IsUnmatchedStream = False
                                    exchanger.IsProposed = IsProposed
                                    Exchangers.Add(exchanger)
                                End If
                            End If
                        Case Boilerroom_System.enumFlashUtilisation.FlashNotRecovered
                            ' Uses the same 101 °C to 100 °C modelling and naming as the
                            ' other-heat-recovery case.
                            modelizedInitialTemperature = New Temperature(101, Temperature.Unit.Celsius)


                            CorrespondingStream = GetHeatRecoveryStream(Blowdown.BlowdownFlash.StreamName, IsProposed)
                            If UnitUtil.AreValidNumbers(modelizedInitialTemperature, modelizedFinalTemperature, modelizedEnergy) And (modelizedEnergy >= HeatExchange.PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY) Then
                                'Modelise Flash exchange
                                exchanger = New HeatExchanger.structExchanger(ResourcesUtil.GetString(STR_BLOWDOWN_SMALL) + ResourcesUtil.GetString(STR_BLOWDOWN_FLASH_SUFFIX),
                                                                              modelizedEnergy,
                                                                              modelizedInitialTemperature,
                                                                              modelizedFinalTemperature, Blowdown.BlowdownFlash.StreamName, StreamType.enumStreamType.UtilityWasteHeat, IsProposed, Blowdown.Name)
                                exchanger.ExchangerName = Blowdown.Name + ResourcesUtil.GetString(STR_BLOWDOWN_FLASH_SUFFIX)

                                exchanger.HotFluidType = StreamType.enumStreamType.UtilityWasteHeat
                                exchanger.ColdFluidType = StreamType.enumStreamType.UtilityWasteHeat
                                exchanger.IsExtractedExchanger = True
                                exchanger.IsUnmatchedStream = False
                                exchanger.IsProposed = IsProposed
                                Exchangers.Add(exchanger)
                            End If
                    End Select

                End If

                'LiquideExchanger

                infoFlash = BlowdownLiquidHeatExchange(Blowdown, IsProposed, False)
                ' The liquid stage depends only on the liquid calculation, not on how the flash is
                ' used. Its energy must reach MINIMUM_DUTY_ENERGY and be a valid number.
                If (infoFlash.EnergyExchanged >= HeatExchange.PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY) And UnitUtil.IsValidNumber(infoFlash.EnergyExchanged) Then

                    modelizedEnergy = New HeatLoad(infoFlash.EnergyExchanged)
                    ' Hot-side temperatures come straight from the calculation, read as Celsius:
                    ' from the hot stream supply temperature to its calculated target.
                    modelizedInitialTemperature = New Temperature(infoFlash.SupplyTemperatureHotStream, Temperature.Unit.Celsius)
                    modelizedFinalTemperature = New Temperature(infoFlash.CalculatedTargetTemperatureHotStream, Temperature.Unit.Celsius)

                    CorrespondingStream = GetHeatRecoveryStream(Blowdown.BlowdownLiquid.StreamName, IsProposed)
                    If (CorrespondingStream IsNot Nothing AndAlso CorrespondingStream.IsValid()) Then
                        If (CorrespondingStream.StreamType = StreamType.enumStreamType.BoilerFeedWater) Then
                            CorrespondingStream = CorrespondingStream.Clone
                            CorrespondingStream.Name = CorrespondingStream.Name.Replace(ResourcesUtil.GetString(907), "")
                        End If
                    End If
                    ' The energy was already checked above. This check adds validation of the two
                    ' temperatures taken from the calculation.
                    If UnitUtil.AreValidNumbers(modelizedInitialTemperature, modelizedFinalTemperature, modelizedEnergy) And (modelizedEnergy >= HeatExchange.PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY) Then
                        exchanger = New HeatExchanger.structExchanger(ResourcesUtil.GetString(STR_BLOWDOWN_SMALL) + ResourcesUtil.GetString(STR_BLOWDOWN_LIQUID_SUFFIX),
                                                                      modelizedEnergy,
                                                                      modelizedInitialTemperature,
                                                                      modelizedFinalTemperature, Blowdown.BlowdownLiquid.StreamName, StreamType.enumStreamType.UtilityWasteHeat, IsProposed, Blowdown.Name)
                        ' The remaining-liquid stage below reads recovered energy from the stream
                        ' using exactly this name (blowdown name plus liquid suffix). Changing the
                        ' format here without changing it there would break that lookup.
                        exchanger.ExchangerName = Blowdown.Name + ResourcesUtil.GetString(STR_BLOWDOWN_LIQUID_SUFFIX)

                        ' Both fluid types are UtilityWasteHeat and the entry is matched, so it
                        ' mirrors the flash-to-stream exchanger.
                        exchanger.HotFluidType = StreamType.enumStreamType.UtilityWasteHeat
                        exchanger.IsExtractedExchanger = True
                        exchanger.IsUnmatchedStream = False
                        exchanger.IsProposed = IsProposed
                        exchanger.ColdFluidType = StreamType.enumStreamType.UtilityWasteHeat
                        Exchangers.Add(exchanger)
                    End If
                End If

                'Liquid flash exchanger

                If Blowdown.FlashUtilisation = Boilerroom_System.enumFlashUtilisation.OtherHeatRecovery Then
                    ' Recomputes the flash exchange so the remaining flash is measured against
                    ' what the recovering stream actually takes.
                    infoFlash = BlowdownFlashHeatExchange(Blowdown, IsProposed, False)
                    ' The room's potential flash energy is the upper bound. An invalid value is
                    ' replaced by 0 kW, so the comparison below is then false and no
                    ' remaining-flash exchanger is added.
                    Dim blowdownPotentialFlash As HeatLoad = Room.BlowdownEnergyFlash(Blowdown)
                    If Not UnitUtil.IsValidNumber(blowdownPotentialFlash) Then
                        blowdownPotentialFlash = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                    End If
                    If infoFlash.EnergyExchanged < blowdownPotentialFlash Then
                        ' The leftover is potential minus recovered. For example, 50 kW potential
                        ' with 30 kW recovered leaves 20 kW, which is added only if it reaches
                        ' MINIMUM_DUTY_ENERGY.
                        modelizedEnergy = blowdownPotentialFlash.Substract(infoFlash.EnergyExchanged)
                        ' The remaining flash uses the same 101 °C to 100 °C band as recovered
                        ' flash.
                        modelizedInitialTemperature = New Temperature(101, Temperature.Unit.Celsius)
                        modelizedFinalTemperature = New Temperature(100, Temperature.Unit.Celsius)

                        If UnitUtil.AreValidNumbers(modelizedInitialTemperature, modelizedFinalTemperature, modelizedEnergy) And (modelizedEnergy >= HeatExchange.PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY) Then
                            ' The cold stream name comes from a resource string shared by all
                            ' unmatched blowdown exchangers in this method.
                            exchanger = New HeatExchanger.structExchanger(ResourcesUtil.GetString(STR_BLOWDOWN_REMAINING_FLASH),
                                                                          modelizedEnergy,
                                                                          modelizedInitialTemperature,
                                                                          modelizedFinalTemperature,
                                                                          ResourcesUtil.GetString(974),
                                                                          StreamType.enumStreamType.UtilityWasteHeat, IsProposed, Blowdown.Name)

                            ' Only HotStreamName is customised here; the constructor's generic
                            ' label is kept as the exchanger's identity.
                            exchanger.HotStreamName = Blowdown.Name + ResourcesUtil.GetString(STR_REMAINING_FLASH_BRACKETS)
                            exchanger.HotFluidType = StreamType.enumStreamType.UtilityWasteHeat

                            exchanger.IsExtractedExchanger = True
                            ' IsUnmatchedStream True together with SystemSelection BlowdownFlash
                            ' marks this as unrecovered flash, not a stream match.
                            exchanger.IsUnmatchedStream = True
                            exchanger.IsProposed = IsProposed
                            exchanger.SystemSelection = GalviNor.Integration.Framework.BaseFramework.enumSystemSelection.BlowdownFlash
                            Exchangers.Add(exchanger)

                        End If
                    End If
                ElseIf Blowdown.FlashUtilisation = Boilerroom_System.enumFlashUtilisation.FlashNotRecovered Then
                    modelizedInitialTemperature = New Temperature(101, Temperature.Unit.Celsius)
                    modelizedFinalTemperature = New Temperature(100, Temperature.Unit.Celsius)
                    ' With the flash not recovered, the full potential flash energy is reported as
                    ' unmatched. Nothing is subtracted.
                    modelizedEnergy = Room.BlowdownEnergyFlash(Blowdown)
                    If UnitUtil.AreValidNumbers(modelizedInitialTemperature, modelizedFinalTemperature, modelizedEnergy) And (modelizedEnergy >= HeatExchange.PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY) Then
                        exchanger = New HeatExchanger.structExchanger(ResourcesUtil.GetString(STR_BLOWDOWN_FLASH),
                                                                      modelizedEnergy,
                                                                      modelizedInitialTemperature,
                                                                      modelizedFinalTemperature,
                                                                      ResourcesUtil.GetString(974),
                                                                      StreamType.enumStreamType.UtilityWasteHeat, IsProposed, Blowdown.Name)
                        ' The hot stream name uses the same suffix as recovered flash exchangers,
                        ' because no recovered flash entry exists for this blowdown here.
                        exchanger.HotStreamName = Blowdown.Name + ResourcesUtil.GetString(STR_BLOWDOWN_FLASH_SUFFIX)
                        exchanger.HotFluidType = StreamType.enumStreamType.UtilityWasteHeat
                        exchanger.IsExtractedExchanger = True
                        exchanger.IsUnmatchedStream = True
                        exchanger.IsProposed = IsProposed
                        exchanger.SystemSelection = GalviNor.Integration.Framework.BaseFramework.enumSystemSelection.BlowdownFlash
                        Exchangers.Add(exchanger)
                    End If
                End If

                'blowdown liquid not selected
                If IsNullOrEmptyString(Blowdown.BlowdownLiquid.StreamName) Then

                    'blowdown liquid not selected
                    modelizedInitialTemperature = Room.BlowdownFlashTemperature(Blowdown)
                    ' When no liquid stream is selected, all of the liquid's potential energy is
                    ' unmatched. It is modelled as cooling from the blowdown flash temperature
                    ' down to 20 °C.
                    modelizedFinalTemperature = New Temperature(20, Temperature.Unit.Celsius)
                    modelizedEnergy = Room.BlowdownPotentialEnergyLiquid(Blowdown)

                    If UnitUtil.AreValidNumbers(modelizedInitialTemperature, modelizedFinalTemperature, modelizedEnergy) And (modelizedEnergy >= HeatExchange.PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY) Then
                        exchanger = New HeatExchanger.structExchanger(ResourcesUtil.GetString(STR_BLOWDOWN_REMAINING_LIQUID),
                                                                      modelizedEnergy,
                                                                      modelizedInitialTemperature,
                                                                      modelizedFinalTemperature,
                                                                      ResourcesUtil.GetString(974), StreamType.enumStreamType.UtilityWasteHeat, IsProposed, Blowdown.Name)
                        ' HotStreamName identifies the blowdown's leftover liquid. SystemSelection
                        ' BlowdownLiquid distinguishes it from leftover flash.
                        exchanger.HotStreamName = Blowdown.Name + ResourcesUtil.GetString(STR_REMAINING_LIQUID_BRACKETS)
                        exchanger.IsExtractedExchanger = True
                        exchanger.IsInfoComplete = True
                        exchanger.IsProposed = IsProposed
                        exchanger.IsUnmatchedStream = True
                        exchanger.SystemSelection = GalviNor.Integration.Framework.BaseFramework.enumSystemSelection.BlowdownLiquid
                        Exchangers.Add(exchanger)
                    End If
                Else

                    ' The liquid stream must exist and be valid. Otherwise no remaining-liquid
                    ' exchanger is produced for this blowdown.
                    CorrespondingStream = GetHeatRecoveryStream(Blowdown.BlowdownLiquid.StreamName, IsProposed)
                    If ((CorrespondingStream IsNot Nothing) AndAlso (CorrespondingStream.IsValid)) Then
                        'Infofilled HR stream coming from the same blowdown

                        infoFlash = BlowdownLiquidHeatExchange(Blowdown, IsProposed, False)
                        'Fill in new temperature required for exchanger
                        modelizedInitialTemperature = New Temperature(infoFlash.CalculatedTargetTemperatureHotStream, Temperature.Unit.Celsius)
                        ' The remaining liquid starts where recovery leaves it, at the calculated
                        ' target temperature. It is modelled only if that is at least
                        ' BlowdownMinimumTemperature; below that, nothing is added.
                        If modelizedInitialTemperature >= BlowdownMinimumTemperature Then

                            ' For example, liquid recovered down to 60 °C leaves a remaining
                            ' stream that cools from 60 °C to 20 °C.
                            modelizedFinalTemperature = New Temperature(20, Temperature.Unit.Celsius)
                            Dim potentialEnergy As HeatLoad = Room.BlowdownPotentialEnergyLiquid(Blowdown)
                            ' This is the energy recorded on the stream under the liquid
                            ' exchanger's name. Both this value and the potential must be valid
                            ' before they are subtracted.
                            Dim recoveredBlowdownLiquidHR As HeatLoad = CorrespondingStream.GetExchangerEnergy(Blowdown.Name + ResourcesUtil.GetString(STR_BLOWDOWN_LIQUID_SUFFIX))
                            If UnitUtil.AreValidNumbers(potentialEnergy, recoveredBlowdownLiquidHR) Then
                                ' The remaining duty is potential minus recovered. For example, 40
                                ' kW potential with 25 kW recovered leaves 15 kW, kept only if it
                                ' reaches MINIMUM_DUTY_ENERGY.
                                modelizedEnergy = potentialEnergy.Substract(recoveredBlowdownLiquidHR)
                                If UnitUtil.AreValidNumbers(modelizedInitialTemperature, modelizedFinalTemperature, modelizedEnergy) And (modelizedEnergy >= HeatExchange.PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY) Then

                                    exchanger = New HeatExchanger.structExchanger(ResourcesUtil.GetString(STR_BLOWDOWN_REMAINING_LIQUID),
                                                                                  modelizedEnergy,
                                                                                  modelizedInitialTemperature,
                                                                                  modelizedFinalTemperature,
                                                                                  ResourcesUtil.GetString(974), StreamType.enumStreamType.UtilityWasteHeat, IsProposed,
                                                                                  Blowdown.Name)
                                    ' Unlike the unselected-liquid branch, both the exchanger name
                                    ' and the hot stream name are set to the remaining-liquid
                                    ' label here.
                                    exchanger.ExchangerName = Blowdown.Name + ResourcesUtil.GetString(STR_REMAINING_LIQUID_BRACKETS)
                                    exchanger.HotStreamName = Blowdown.Name + ResourcesUtil.GetString(STR_REMAINING_LIQUID_BRACKETS)
                                    exchanger.IsInfoComplete = True
                                    exchanger.IsExtractedExchanger = True
                                    exchanger.IsUnmatchedStream = True
                                    exchanger.IsProposed = IsProposed
                                    exchanger.SystemSelection = GalviNor.Integration.Framework.BaseFramework.enumSystemSelection.BlowdownLiquid
                                    Exchangers.Add(exchanger)
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        End Sub


#End Region

    End Class

End Namespace
