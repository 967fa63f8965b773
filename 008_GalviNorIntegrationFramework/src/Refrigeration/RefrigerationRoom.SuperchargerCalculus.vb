' Computes the operating results of one supercharger in a refrigeration room: the refrigerant flow
' it lifts, its high-side pressure and discharge temperature, the heat it can hand to a water
' stream, and the electricity, cost and CO2 this takes. Results are first looked up in the room's
' cache under a key built from the room, the general information and the stream collection. On a
' miss, the linked compressors and desuperheaters are computed first and their discharge flows and
' temperatures are pooled. The pooled vapour then goes through up to three passes, first against a
' large hypothetical water stream and then against the supercharger's own process stream, each
' pass iterating a condensing, desuperheating and subcooling balance. The finished results are
' written onto the supercharger object and into the cache, and an exception leaves the
' supercharger invalid with empty results.
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Substance
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Combustion

Namespace Refrigeration
Partial Public Class RefrigerationRoom
    Inherits BaseFramework.AEquipmentRoom

#Region " Supercharger"

    ''' <summary>
    ''' Returns a SuperchargerResults for the equipment called Name. An unknown name, invalid
    ''' inputs, an invalid linked unit or an exception all yield a fresh empty SuperchargerResults.
    ''' Only the last two also mark the supercharger invalid.
    ''' </summary>
    Private Function SuperchargerCalculus(ByVal Name As String) As SuperchargerResults
        ' The key mixes the room's own hash with the general-information and stream-collection
        ' hashes by XOR, so it changes when any of those three hash codes changes. The same recipe
        ' is repeated before storing the result.
        Dim hashCode As Integer = GetHashCode()
        If mRefrigerationController IsNot Nothing Then hashCode = hashCode Xor mRefrigerationController.MainController.GeneralInformations.GetHashCode()
        If mcolStreams IsNot Nothing Then hashCode = hashCode Xor mcolStreams.GetHashCode()
        Dim result As Object = marrCache.GetValue(FUNCTION_NAME_SUPERCHARGER, Name, hashCode)

        ' Only a non-null SuperchargerResults counts as a cache hit; any other cached value falls
        ' through to a full calculation.
        If TypeOf result Is SuperchargerResults Then
            Dim sRResult As SuperchargerResults = DirectCast(result, SuperchargerResults)
            If sRResult IsNot Nothing Then Return sRResult
        End If

        ' A name that is not among the room's equipment gives Nothing here and an empty result
        ' from the final Else branch.
        Dim charger As Supercharger = DirectCast(marrEquipments.Find(Name), Supercharger)
        Dim chargerResults As SuperchargerResults = New SuperchargerResults()
        If charger IsNot Nothing Then
            ' Invalid inputs return empty results without touching IsValid or the results already
            ' stored on the supercharger.
            If Not charger.AreInputValid() Then Return New SuperchargerResults()
            ' When earlier results exist, the same object is updated in place. Any field this run
            ' does not assign keeps its value from the previous calculation, and the supercharger
            ' and the caller end up holding one object.
            If charger.SuperchargerResults IsNot Nothing Then chargerResults = charger.SuperchargerResults 'cached results

            ' Connection flags filled in while scanning the stream and the equipment list. The
            ' compressor and desuperheater flags decide whether any thermodynamic work is done
            ' below.
            Dim isSuperchargerConnectedToCompressor As Boolean = False
            Dim isSuperchargerConnectedToDesuperheater As Boolean = False
            Dim isSuperchargerConnectedToStream As Boolean = False
            Dim isSuperchargerConnectedToPrecedingHPStreamSuperchargerExchanger As Boolean = False


            ' Approach temperature difference in °C, taken from DeltaTHX. It is added to stream
            ' temperatures to get the refrigerant temperature that can still exchange heat with
            ' the stream.
            Dim Qcond As Decimal = 0

            Dim Tass_aver_condens As Decimal = 0

            ' Running sums over the linked units: the flow-weighted discharge temperature and the
            ' total flow. Their ratio later gives the mixed discharge temperature of the pooled
            ' vapour.
            Dim M_Refri_Underconditions As Decimal = 0
            Dim Q_Cond_unit_Totale As Decimal = 0
            Dim P_Evap_Minimale As Decimal = 0
            Dim P_Ev_unit_H_L_Ratio As Decimal = 0

            Dim Release_vapor_exit_enthalpy_hex2 As Decimal = 0
            Dim Release_vapor_enthalpy_hex2 As Decimal = 0
            Dim HEX2_unit_clean_liquid_refri_ent As Decimal = 0
            Dim Release_vapor_exit_enthalpy_hex3 As Decimal = 0
            Dim PH_Unit_Under_Cop_Rati As Decimal = 0
            Dim ischange As Boolean = False
            Dim Tliq_after_exch As Decimal = 0
            Dim Tcond_exit_subcool As Decimal = 0
            Dim Tcond_exit_subcool_ref_entre_liqu_cool As Decimal = 0
            Dim Liquid_Enthalpy As Decimal = 0
            Dim Ratio_refri_liquid_precool_refri_tota As Decimal = 0
            Dim Unit_Compr_Exit_Temp As Decimal = 0
            Dim Unit_Compr_Exit_Temp_Old As Decimal = 0
            Dim Hex3_Potentiel_Evap_Minim_Energy_Param As Decimal = 0
            Dim Hex1_After_Enthalpy As Decimal = 0
            Dim Part_Load_Factor As Decimal = 0

            Dim FM_N As Integer = 0
            Dim Release_vapor_exit_enthalpy_unit As Decimal = 0
            Dim Hex1_Change_Temperature As Decimal = 0
            Dim Tliq_exit_unit_clean As Decimal = 0
            Dim Hex3_before_Unit_Entha_Confirm As Decimal = 0
            Dim HEX3_unit_clean_liquid_refri_ent As Decimal = 0
            Dim M_Refri_Underconditions_Desuperheater As Decimal = 0
            Dim temp_hex3 As Decimal = 0
            Dim Unit_Enthalpy_Refri_Under_Cond_Exit_Hex_3 As Decimal = 0
            Dim Unit_Ent_Refri_After_Unit_Cond As Decimal = 0
            Dim Unit_Enthalpy_Refri_Compr_Exit As Decimal = 0
            Dim Unit_Enthalpy_Refri_Entro_Unit As Decimal = 0
            Dim Unit_Enthalpy_Refri_Compr_Unit As Decimal = 0
            Dim Unit_Temperature_Refri_Compr_Exit As Decimal = 0
            Dim Unit_Enthalpy_Refri_Under_Cond_Entry_Hex_3 As Decimal = 0
            Dim Condenser_Hex_Heat_Load As Decimal = 0
            Dim Temp_Change_C11_11 As Decimal = 0
            Dim Hex3_Change_Temperature As Decimal = 0
            Dim Ener_Tot_Energy_Underco As Decimal = 0

            Dim Hex2Evap_MinimalTemp As Decimal = 0
            Dim Stream_Hex2_min_temp As Decimal = 0
            Dim Refri_Mass_Flow_Aft_Supercharger As Decimal = 0

            ' The outer stream is a fixed water stream, used only in the first pass to estimate
            ' the potential. The inner stream starts empty and is replaced by the supercharger's
            ' named stream when that stream is found.
            Dim SuperchargerOuterStream As HeatRecoveryStream = New HeatRecoveryStream()
            Dim SuperchargerInnerStream As HeatRecoveryStream = New HeatRecoveryStream()
            Try

                If charger.IsValid Then
                    ' P2_RC starts at the largest Decimal so the loops below can keep the lowest
                    ' pressure among the linked compressors and desuperheaters. When IsValid is
                    ' false, P2_RC keeps whatever value the reused results held.
                    chargerResults.P2_RC = Decimal.MaxValue 'reset to maxvalue
                End If

                chargerResults.RefrigerantType = RefrigerantUsed(charger)
                SuperchargerOuterStream.FlowRate = New MassFlow(1000000, MassFlow.Unit.KiloPerSecond)
                SuperchargerOuterStream.Substance = GalviNor.Integration.Framework.HeatExchange.Stream.Substance.SubstancesInventory.GetInventory().GetLiquidSubstance(GalviNor.Integration.Framework.HeatExchange.Stream.Substance.LiquidSubstance.enumLiquidSubstance.Water)
                ' Fixes the water stream's range at 30 to 65 °C, so with 1,000,000 kg/s the first
                ' pass is practically never limited by the stream side.
                SuperchargerOuterStream.InitialTemperature = New Temperature(30, Temperature.Unit.Celsius)
                SuperchargerOuterStream.FinalTemperature = New Temperature(65, Temperature.Unit.Celsius)

                Qcond = charger.DeltaTHX.Value(DeltaTemperature.Unit.Celsius)

                If marrEquipments IsNot Nothing Then
                    ' The stream is used only when the name is set and the collection contains it.
                    If Not String.IsNullOrEmpty(charger.StreamName) AndAlso mcolStreams IsNot Nothing AndAlso mcolStreams.Contains(charger.StreamName) Then
                        SuperchargerInnerStream = mcolStreams.Find(charger.StreamName)
                        If SuperchargerInnerStream IsNot Nothing Then
                            isSuperchargerConnectedToStream = True
                            ' The supercharger's own exchanger on the stream gives the stream
                            ' temperature entering it and its cold-side outlet temperature.
                            ' Without that exchanger, TinStream and ToutStream keep their previous
                            ' values.
                            Dim superchargerStreamExchanger As GalviNor.Util.Collections.LinkedListNode(Of AHRExchanger) = SuperchargerInnerStream.Exchangers.Find(charger.Name)
                            If superchargerStreamExchanger IsNot Nothing Then
                                chargerResults.TinStream = SuperchargerInnerStream.GetExchangerTin(superchargerStreamExchanger.Value).Value(Temperature.Unit.Celsius)
                                chargerResults.ToutStream = superchargerStreamExchanger.Value.ColdSide.FinalTemperature.Value(Temperature.Unit.Celsius)
                            End If

                            ' The preceding-exchanger flag is set only when the stream's overall
                            ' final temperature is at least the temperature entering this
                            ' exchanger, compared after rounding both to three decimals, and every
                            ' exchanger before this one is valid.
                            If (UnitUtil.AreValidNumbers(SuperchargerInnerStream.FinalTemperature, SuperchargerInnerStream.FlowRate, SuperchargerInnerStream.Substance.Cp) And
                                UtilModule.IsValidNumber(chargerResults.TinStream)) Then
                                If Math.Round(SuperchargerInnerStream.FinalTemperature.Value(Temperature.Unit.Celsius), 3) >= Math.Round(chargerResults.TinStream, 3) And
                                   SuperchargerInnerStream.AllPreviousExchangersValid(charger.Name) Then
                                    isSuperchargerConnectedToPrecedingHPStreamSuperchargerExchanger = True
                                End If
                            End If

                        End If
                    End If

                    ' Each compressor whose SuperchargerName matches is calculated first, so its
                    ' P2_RC, discharge temperature and flow are current. One invalid compressor
                    ' aborts the whole calculation and stores empty results on the supercharger.
                    For Each comp As Compressor In marrEquipments.Filter(AddressOf Compressor.IsCompressor)
                        If charger.Name = comp.SuperchargerName Then 'find the compressor that is "linked" to this supercharger

                            comp.CompressorResults = CompressorCalculus(comp.Name)
                            If Not comp.IsValid Then
                                charger.IsValid = False
                                charger.SuperchargerResults = New SuperchargerResults()
                                Return New SuperchargerResults()
                            End If
                            isSuperchargerConnectedToCompressor = True
                            ' Keeps the lowest P2_RC seen so far.
                            If chargerResults.P2_RC > comp.P2_RC Then chargerResults.P2_RC = comp.P2_RC

                            ' Screw compressors contribute their average discharge temperature;
                            ' all other compressor types contribute T2.
                            If comp.CompressorType = BaseFramework.Parser.CompressorType.SingleScrew Or comp.CompressorType = BaseFramework.Parser.CompressorType.TwinScrew Then
                                Tass_aver_condens = comp.Aver_dish_temp

                            Else
                                Tass_aver_condens = comp.T2
                            End If

                            ' Only the share not saved, 1 - SavingPourcentageFract, counts. For
                            ' example, 2 kg/s at 80 °C with no saving plus 1 kg/s at 95 °C with
                            ' 0.5 saving give 160 + 47.5 = 207.5 in the weighted sum and 2.5 kg/s
                            ' in the flow sum.
                            M_Refri_Underconditions = M_Refri_Underconditions + (Tass_aver_condens * (1 - comp.SavingPourcentageFract) * comp.M_refri)
                            Q_Cond_unit_Totale = Q_Cond_unit_Totale + (comp.M_refri * (1 - comp.SavingPourcentageFract))
                            P_Evap_Minimale = P_Evap_Minimale + (comp.EnergyCondensingTemperature * (1 - comp.SavingPourcentageFract))


                        End If
                    Next

                    ' Desuperheaters are handled the same way: each is calculated first, an
                    ' invalid one aborts, and its P2_min is folded into P2_RC.
                    For Each desup As Desuperheater In marrEquipments.Filter(AddressOf Desuperheater.IsDesuperheater)
                        If desup.SuperchargerName = charger.Name Then 'find the desuperheater that is "linked" to this supercharger 
                            desup.DesuperheaterResults = DesuperheaterCalculus(desup.Name)
                            If Not desup.IsValid Then
                                charger.IsValid = False
                                charger.SuperchargerResults = New SuperchargerResults()
                                Return New SuperchargerResults()
                            End If
                            isSuperchargerConnectedToDesuperheater = True
                            If chargerResults.P2_RC > desup.P2_min Then chargerResults.P2_RC = desup.P2_min

                            ' A desuperheater without a stream passes its whole flow on at Tout.
                            ' One with a stream passes on only the flow left after subtracting
                            ' what it condenses itself. Either contribution is skipped unless both
                            ' Flowrate and Tout are valid.
                            If UtilModule.IsNullOrEmptyString(desup.StreamName) Then
                                If UtilModule.IsValidNumber(desup.Flowrate) And UnitUtil.IsValidNumber(desup.Tout) Then
                                    M_Refri_Underconditions = M_Refri_Underconditions + (desup.Flowrate * desup.Tout.Value(Temperature.Unit.Celsius))
                                    Q_Cond_unit_Totale = Q_Cond_unit_Totale + desup.Flowrate
                                End If
                            Else
                                If UtilModule.IsValidNumber(desup.Flowrate) And UnitUtil.IsValidNumber(desup.Tout) Then
                                    M_Refri_Underconditions = M_Refri_Underconditions + ((desup.Flowrate - desup.Mass_flow_condensing_desuperheater.Value(MassFlow.Unit.KiloPerSecond)) * desup.Tout.Value(Temperature.Unit.Celsius))
                                    Q_Cond_unit_Totale = Q_Cond_unit_Totale + (desup.Flowrate - desup.Mass_flow_condensing_desuperheater.Value(MassFlow.Unit.KiloPerSecond))
                                End If
                            End If

                        End If
                    Next

                End If

                ' Thermodynamics run only when at least one compressor or desuperheater is linked
                ' and a refrigerant is known; otherwise the Else branch fills placeholder values.
                If (isSuperchargerConnectedToCompressor Or isSuperchargerConnectedToDesuperheater) And chargerResults.RefrigerantType <> Refrigerant.NoneRefrigerant Then

                    ' Mixed discharge temperature of the pooled vapour: 207.5 / 2.5 = 83 °C in the
                    ' example above. It stays zero when the total flow is not a valid denominator.
                    If (UtilModule.IsValidDenominator(Q_Cond_unit_Totale)) Then P_Ev_unit_H_L_Ratio = (M_Refri_Underconditions / Q_Cond_unit_Totale)

                    Dim HexFromAfterglow As Integer = 2

                    Dim pStreamHexFrom1 As HeatRecoveryStream = Nothing

                    Dim j As Integer = 0
                    Dim k As Integer = 0

                    ' HexFromAfterglow is the last pass index. 0 runs only the hypothetical water
                    ' pass when no stream is linked. 1 adds a pass on the real stream when that
                    ' stream is cooled across this exchanger (Tout < Tin). 2 adds a final pass
                    ' whose outlet is capped by the pass-1 limit.
                    If Not isSuperchargerConnectedToStream Then HexFromAfterglow = 0
                    If isSuperchargerConnectedToStream AndAlso chargerResults.ToutStream < chargerResults.TinStream Then HexFromAfterglow = 1

                    For hexFrom As Integer = 0 To HexFromAfterglow

                        ' Pass 0 runs the water stream from 30 to 65 °C, with the high side pinned
                        ' at 514.7. This is the same plus-14.7 basis used for the user pressure
                        ' below, so it reads 500 after the final subtraction.
                        If hexFrom = 0 Then
                            pStreamHexFrom1 = SuperchargerOuterStream
                            Hex2Evap_MinimalTemp = SuperchargerOuterStream.InitialTemperature.Value(Temperature.Unit.Celsius)
                            Stream_Hex2_min_temp = SuperchargerOuterStream.FinalTemperature.Value(Temperature.Unit.Celsius)
                            chargerResults.P2_HP = 514.7
                            chargerResults.T_Condminimale = New Temperature(RefrigerantProperties.Calculate(chargerResults.RefrigerantType, Gas.KnownProperties.SaturationPressure, chargerResults.P2_HP, Decimal.Zero, Gas.ThermoDynamicProperty.SaturationTemperature), Temperature.Unit.Celsius)
                        ElseIf hexFrom = 1 Then
                            ' Pass 1 uses the real stream from its inlet temperature, with a 500
                            ' °C outlet bound so the stream side is effectively unlimited. If
                            ' TinStream is invalid, the 30 °C from pass 0 remains.
                            pStreamHexFrom1 = SuperchargerInnerStream
                            If UtilModule.IsValidNumber(chargerResults.TinStream) Then Hex2Evap_MinimalTemp = chargerResults.TinStream
                            Stream_Hex2_min_temp = 500
                            ' With the minimum-working-pressure method, pass 1 also uses the fixed
                            ' 514.7. Otherwise P2_HP and T_Condminimale carry over from the
                            ' previous pass unless the user-pressure branch below replaces them.
                            If charger.CalculationMethod = BaseFramework.Parser.SuperchargerCalculationMethod.OperationWithMinimumWorkingPressure Then

                                chargerResults.P2_HP = 514.7
                                chargerResults.T_Condminimale = New Temperature(RefrigerantProperties.Calculate(chargerResults.RefrigerantType, Gas.KnownProperties.SaturationPressure, chargerResults.P2_HP, Decimal.Zero, Gas.ThermoDynamicProperty.SaturationTemperature), Temperature.Unit.Celsius)
                            End If
                        Else
                            ' Pass 2 uses the real stream from its inlet to its outlet
                            ' temperature, with the outlet capped at the TemperatureMax found in
                            ' pass 1.
                            pStreamHexFrom1 = SuperchargerInnerStream
                            Hex2Evap_MinimalTemp = chargerResults.TinStream

                            If chargerResults.ToutStream > chargerResults.TemperatureMax Then chargerResults.ToutStream = chargerResults.TemperatureMax
                            Stream_Hex2_min_temp = chargerResults.ToutStream
                        End If

                        ' Heat in kW that the selected stream can take between the two
                        ' temperatures. It seeds the initial Energy and the starting guesses for
                        ' desuperheating and subcooling.
                        Release_vapor_exit_enthalpy_hex2 = (New HeatLoad(pStreamHexFrom1.FlowRate, pStreamHexFrom1.Substance.Cp, Stream_Hex2_min_temp, Hex2Evap_MinimalTemp)).Value(HeatLoad.Unit.KiloWatt)

                        ' This value is the saturation temperature at P2_RC. The value two lines
                        ' down is the vapour enthalpy at P2_RC and the mixed discharge
                        ' temperature.
                        Release_vapor_enthalpy_hex2 = RefrigerantProperties.Calculate(chargerResults.RefrigerantType, Gas.KnownProperties.SaturationPressure, chargerResults.P2_RC, Decimal.Zero, Gas.ThermoDynamicProperty.SaturationTemperature)
                        HEX2_unit_clean_liquid_refri_ent = Decimal.Zero
                        Release_vapor_exit_enthalpy_hex3 = RefrigerantProperties.Calculate(chargerResults.RefrigerantType, Gas.KnownProperties.PressureTemperature, chargerResults.P2_RC, P_Ev_unit_H_L_Ratio, Gas.ThermoDynamicProperty.Enthalpy)


                        ' The user's discharge pressure (psig + 14.7) and part load apply only to
                        ' real-stream passes. Pass 0 and the other methods run at full load, a
                        ' ratio of 1.
                        If charger.CalculationMethod = BaseFramework.Parser.SuperchargerCalculationMethod.UserProvidedWorkingPressure And hexFrom <> 0 Then

                            chargerResults.P2_HP = charger.DischargePressure.Value(Pressure.Unit.psiG) + 14.7D
                            PH_Unit_Under_Cop_Rati = (charger.PercOfFullLoad / 100)
                            chargerResults.T_Condminimale = New Temperature(RefrigerantProperties.Calculate(chargerResults.RefrigerantType, Gas.KnownProperties.SaturationPressure, chargerResults.P2_HP, Decimal.Zero, Gas.ThermoDynamicProperty.SaturationTemperature), Temperature.Unit.Celsius)

                        Else
                            PH_Unit_Under_Cop_Rati = 1
                        End If


                        ischange = charger.RefrigerantSubcooler

                        ' Enthalpy of saturated vapour at P2_RC. This is the supercharger's
                        ' suction state and is reused as Unit_Compr_Exit_Temp below.
                        Tliq_after_exch = RefrigerantProperties.Calculate(chargerResults.RefrigerantType, Gas.KnownProperties.PressureTemperature, chargerResults.P2_RC, Release_vapor_enthalpy_hex2, Gas.ThermoDynamicProperty.Enthalpy)
                        ' Lowest temperature the liquid can be subcooled to: the stream inlet
                        ' temperature plus the approach.
                        Tcond_exit_subcool = Hex2Evap_MinimalTemp + Qcond

                        ' The subcooling load starts at 5% of the stream's heat capacity when a
                        ' subcooler is fitted, and at zero otherwise; the loop refines it.
                        If ischange = True Then
                            Tcond_exit_subcool_ref_entre_liqu_cool = 0.05D * Release_vapor_exit_enthalpy_hex2
                        Else
                            Tcond_exit_subcool_ref_entre_liqu_cool = Decimal.Zero
                        End If


                        ' Liquid enthalpy at P2_RC is taken at saturation, or at the subcooled
                        ' temperature when a subcooler is fitted and that temperature is below
                        ' saturation.
                        If Not ischange Then
                            Liquid_Enthalpy = RefrigerantProperties.Calculate(chargerResults.RefrigerantType, Liquid.KnownProperties.PressureTemperature, chargerResults.P2_RC, Release_vapor_enthalpy_hex2, Liquid.ThermoDynamicProperty.Enthalpy)
                        Else
                            If Tcond_exit_subcool < Release_vapor_enthalpy_hex2 Then
                                Liquid_Enthalpy = RefrigerantProperties.Calculate(chargerResults.RefrigerantType, Liquid.KnownProperties.PressureTemperature, chargerResults.P2_RC, Tcond_exit_subcool, Liquid.ThermoDynamicProperty.Enthalpy)
                            Else
                                Liquid_Enthalpy = RefrigerantProperties.Calculate(chargerResults.RefrigerantType, Liquid.KnownProperties.PressureTemperature, chargerResults.P2_RC, Release_vapor_enthalpy_hex2, Liquid.ThermoDynamicProperty.Enthalpy)
                            End If
                        End If
                        ' Energy balance on the pooled vapour gives the liquid flow needed to
                        ' absorb the discharge superheat: Q_total*(h_discharge -
                        ' h_satvap)/(h_satvap - h_liquid). For example, 2.5 kg/s with 30 kJ/kg
                        ' superheat over a 150 kJ/kg difference needs 0.5 kg/s, so the total is
                        ' 3.0 kg/s. An invalid denominator keeps the previous ratio.
                        If UtilModule.IsValidDenominator(Tliq_after_exch - Liquid_Enthalpy) Then
                            Ratio_refri_liquid_precool_refri_tota = Q_Cond_unit_Totale * (Release_vapor_exit_enthalpy_hex3 - Tliq_after_exch) / (Tliq_after_exch - Liquid_Enthalpy) 'Ratio of refrigerant to liquid precooled

                        End If
                        chargerResults.M_Refrigerant_Total = Q_Cond_unit_Totale + Ratio_refri_liquid_precool_refri_tota

                        ' Suction enthalpy and entropy of the supercharger, both for saturated
                        ' vapour at P2_RC. The entropy seeds the isentropic compression step.
                        Unit_Compr_Exit_Temp = RefrigerantProperties.Calculate(chargerResults.RefrigerantType, Gas.KnownProperties.PressureTemperature, chargerResults.P2_RC, Release_vapor_enthalpy_hex2, Gas.ThermoDynamicProperty.Enthalpy)
                        Unit_Compr_Exit_Temp_Old = Release_vapor_enthalpy_hex2
                        Hex3_Potentiel_Evap_Minim_Energy_Param = RefrigerantProperties.Calculate(chargerResults.RefrigerantType, Gas.KnownProperties.PressureTemperature, chargerResults.P2_RC, Release_vapor_enthalpy_hex2, Gas.ThermoDynamicProperty.Entropy)

                        ' The desuperheating load starts at 20% of the stream's heat capacity.
                        Hex1_After_Enthalpy = 0.2D * Release_vapor_exit_enthalpy_hex2

                        ' Part-load penalty on power: a ratio of 0.9 or more gives 0, [0.66, 0.9)
                        ' gives 0.05, [0.4, 0.66) gives 0.125, [0.3, 0.4) gives 0.17 and [0, 0.3)
                        ' gives 0.25. A negative ratio keeps the previous factor. At 75% load,
                        ' power is multiplied by 1.05.
                        If PH_Unit_Under_Cop_Rati >= 0.9 Then
                            Part_Load_Factor = Decimal.Zero
                        ElseIf PH_Unit_Under_Cop_Rati < 0.9 And PH_Unit_Under_Cop_Rati >= 0.66 Then
                            Part_Load_Factor = 0.05D
                        ElseIf PH_Unit_Under_Cop_Rati < 0.66 And PH_Unit_Under_Cop_Rati >= 0.4 Then
                            Part_Load_Factor = 0.125D
                        ElseIf PH_Unit_Under_Cop_Rati < 0.4 And PH_Unit_Under_Cop_Rati >= 0.3 Then
                            Part_Load_Factor = 0.17D
                        ElseIf PH_Unit_Under_Cop_Rati < 0.3 And PH_Unit_Under_Cop_Rati >= 0 Then
                            Part_Load_Factor = 0.25D
                        End If

                        ' Energy starts as the stream's full capacity; the loop replaces it with
                        ' the sum of the condensing, desuperheating and subcooling loads.
                        chargerResults.Energy = New HeatLoad(Release_vapor_exit_enthalpy_hex2, HeatLoad.Unit.KiloWatt)

                        ' FM_N marks that the flow-limited inner loop has run in this pass.
                        ' Release_vapor_exit_enthalpy_unit counts how often P2_HP was raised to
                        ' P2_RC.
                        FM_N = 0

                        Release_vapor_exit_enthalpy_unit = Decimal.Zero
                        Hex1_Change_Temperature = Decimal.Zero

                        j = 0
                        ' Outer fixed-point loop on the desuperheating and subcooling loads,
                        ' limited to 20 iterations. The previous values are saved first so the
                        ' exit test can compare against them.
                        Do
                            j = j + 1
                            Tliq_exit_unit_clean = Tcond_exit_subcool_ref_entre_liqu_cool
                            Hex3_before_Unit_Entha_Confirm = Hex1_After_Enthalpy

                            ' Stream temperature rise caused by the desuperheating load alone,
                            ' load / (flow*Cp). For example, 40 kW over 10 kW/°C is a 4 °C rise.
                            If UtilModule.IsValidDenominator(pStreamHexFrom1.FlowRate.Value(MassFlow.Unit.KiloPerSecond) * pStreamHexFrom1.Substance.Cp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)) Then
                                HEX3_unit_clean_liquid_refri_ent = Hex1_After_Enthalpy / (pStreamHexFrom1.FlowRate.Value(MassFlow.Unit.KiloPerSecond) * pStreamHexFrom1.Substance.Cp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius))
                            End If

                            ' With the minimum-pressure method in pass 2, and only before the
                            ' inner loop first runs, the condensing temperature is set to the
                            ' stream outlet minus the desuperheating rise plus the approach, and
                            ' P2_HP to its saturation pressure. The condensing load is whatever
                            ' remains of Energy.
                            If charger.CalculationMethod = BaseFramework.Parser.SuperchargerCalculationMethod.OperationWithMinimumWorkingPressure And hexFrom = 2 Then
                                If FM_N = 0 Then
                                    chargerResults.T_Condminimale = New Temperature(Stream_Hex2_min_temp - HEX3_unit_clean_liquid_refri_ent + Qcond, Temperature.Unit.Celsius)
                                    chargerResults.P2_HP = RefrigerantProperties.Calculate(chargerResults.RefrigerantType, Gas.KnownProperties.SaturationTemperature, chargerResults.T_Condminimale.Value(Temperature.Unit.Celsius), Decimal.Zero, Gas.ThermoDynamicProperty.Pressure)
                                    M_Refri_Underconditions_Desuperheater = (chargerResults.Energy.Value(HeatLoad.Unit.KiloWatt) - HEX2_unit_clean_liquid_refri_ent - Hex1_After_Enthalpy - Tliq_exit_unit_clean)
                                End If
                            Else
                                ' temp_hex3 is the temperature the refrigerant would need if all
                                ' of Energy went into the stream: the resulting stream outlet plus
                                ' the approach, less the desuperheating rise. If it exceeds the
                                ' condensing temperature, the stream can take heat only up to that
                                ' temperature, so the condensing load is capped.
                                If UtilModule.IsValidDenominator(pStreamHexFrom1.FlowRate.Value(MassFlow.Unit.KiloPerSecond) * pStreamHexFrom1.Substance.Cp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)) Then temp_hex3 = chargerResults.Energy.Value(HeatLoad.Unit.KiloWatt) / (pStreamHexFrom1.FlowRate.Value(MassFlow.Unit.KiloPerSecond) * pStreamHexFrom1.Substance.Cp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)) + Hex2Evap_MinimalTemp + Qcond - HEX3_unit_clean_liquid_refri_ent
                                If temp_hex3 > chargerResults.T_Condminimale.Value(Temperature.Unit.Celsius) Then
                                    M_Refri_Underconditions_Desuperheater = pStreamHexFrom1.FlowRate.Value(MassFlow.Unit.KiloPerSecond) * pStreamHexFrom1.Substance.Cp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * (chargerResults.T_Condminimale.Value(Temperature.Unit.Celsius) - Hex2Evap_MinimalTemp - Qcond) - (HEX2_unit_clean_liquid_refri_ent + Tliq_exit_unit_clean)

                                Else
                                    M_Refri_Underconditions_Desuperheater = (chargerResults.Energy.Value(HeatLoad.Unit.KiloWatt) - HEX2_unit_clean_liquid_refri_ent - Hex1_After_Enthalpy - Tliq_exit_unit_clean)
                                End If
                            End If

                            ' Latent heat at P2_HP and the condensing temperature (vapour minus
                            ' liquid enthalpy). The condensing load divided by it gives the
                            ' supercharger's refrigerant flow, which is left unchanged when the
                            ' difference is not a valid denominator.
                            Unit_Enthalpy_Refri_Under_Cond_Exit_Hex_3 = RefrigerantProperties.Calculate(chargerResults.RefrigerantType, Gas.KnownProperties.PressureTemperature, chargerResults.P2_HP, chargerResults.T_Condminimale.Value(Temperature.Unit.Celsius), Gas.ThermoDynamicProperty.Enthalpy)
                            Unit_Ent_Refri_After_Unit_Cond = RefrigerantProperties.Calculate(chargerResults.RefrigerantType, Liquid.KnownProperties.PressureTemperature, chargerResults.P2_HP, chargerResults.T_Condminimale.Value(Temperature.Unit.Celsius), Liquid.ThermoDynamicProperty.Enthalpy)


                            If UtilModule.IsValidDenominator(Unit_Enthalpy_Refri_Under_Cond_Exit_Hex_3 - Unit_Ent_Refri_After_Unit_Cond) Then chargerResults.M_Refri_Supercharger = M_Refri_Underconditions_Desuperheater / (Unit_Enthalpy_Refri_Under_Cond_Exit_Hex_3 - Unit_Ent_Refri_After_Unit_Cond)

                            'M_Refri_Superchager > M_Refrigerant_Total when there is no outer stream to recover heat.
                            If chargerResults.M_Refri_Supercharger > chargerResults.M_Refrigerant_Total Then
                                ' The flow cannot exceed the refrigerant supplied by the linked
                                ' units. It is clamped to M_Refrigerant_Total, and the condensing
                                ' load (and, for the minimum-pressure method, the pressure) is
                                ' iterated to match, up to 20 times.
                                k = 0
                                Do

                                    k = k + 1
                                    FM_N = 1

                                    chargerResults.M_Refri_Supercharger = chargerResults.M_Refrigerant_Total

                                    ' Condensing load implied by the clamped flow.
                                    M_Refri_Underconditions_Desuperheater = (Unit_Enthalpy_Refri_Under_Cond_Exit_Hex_3 - Unit_Ent_Refri_After_Unit_Cond) * chargerResults.M_Refri_Supercharger

                                    Unit_Enthalpy_Refri_Compr_Exit = Hex3_Potentiel_Evap_Minim_Energy_Param
                                    ' Isentropic compression from the suction entropy to P2_HP.
                                    ' The actual discharge enthalpy is h_suction + (h_isentropic -
                                    ' h_suction)/(efficiency/100); for example, 400, 430 and 75%
                                    ' give 440 kJ/kg. An invalid efficiency keeps the previous
                                    ' value.
                                    Unit_Enthalpy_Refri_Entro_Unit = RefrigerantProperties.Calculate(chargerResults.RefrigerantType, Gas.KnownProperties.PressureEntropy, chargerResults.P2_HP, Unit_Enthalpy_Refri_Compr_Exit, Gas.ThermoDynamicProperty.Temperature)
                                    Unit_Enthalpy_Refri_Compr_Unit = RefrigerantProperties.Calculate(chargerResults.RefrigerantType, Gas.KnownProperties.PressureTemperature, chargerResults.P2_HP, Unit_Enthalpy_Refri_Entro_Unit, Gas.ThermoDynamicProperty.Enthalpy)

                                    If UtilModule.IsValidDenominator(charger.IsentropicEfficacitY) Then
                                        Unit_Temperature_Refri_Compr_Exit = (Unit_Enthalpy_Refri_Compr_Unit - Unit_Compr_Exit_Temp) / (charger.IsentropicEfficacitY / 100) + Unit_Compr_Exit_Temp

                                    End If

                                    ' Discharge temperature at P2_HP from that enthalpy. Shaft
                                    ' power is the enthalpy rise times the flow times (1 +
                                    ' part-load factor), for example 40 kJ/kg * 2 kg/s * 1.05 = 84
                                    ' kW.
                                    chargerResults.T2_HP = New Temperature(RefrigerantProperties.Calculate(chargerResults.RefrigerantType, Gas.KnownProperties.PressureEnthalpy, chargerResults.P2_HP, Unit_Temperature_Refri_Compr_Exit, Gas.ThermoDynamicProperty.Temperature), Temperature.Unit.Celsius)
                                    chargerResults.PowerUsageWithoutMotorEfficiency = New ElectricPower((Unit_Temperature_Refri_Compr_Exit - Unit_Compr_Exit_Temp) * chargerResults.M_Refri_Supercharger * (1 + Part_Load_Factor), ElectricPower.Unit.KiloWatt)
                                    ' New desuperheating load: the flow times the drop from the
                                    ' discharge enthalpy to saturated vapour at the condensing
                                    ' temperature.
                                    Hex1_After_Enthalpy = (Unit_Temperature_Refri_Compr_Exit - RefrigerantProperties.Calculate(chargerResults.RefrigerantType, Gas.KnownProperties.PressureTemperature, chargerResults.P2_HP, chargerResults.T_Condminimale.Value(Temperature.Unit.Celsius), Gas.ThermoDynamicProperty.Enthalpy)) * chargerResults.M_Refri_Supercharger

                                    If ischange Then
                                        Unit_Ent_Refri_After_Unit_Cond = RefrigerantProperties.Calculate(chargerResults.RefrigerantType, Liquid.KnownProperties.PressureTemperature, chargerResults.P2_HP, chargerResults.T_Condminimale.Value(Temperature.Unit.Celsius), Liquid.ThermoDynamicProperty.Enthalpy)
                                        Unit_Enthalpy_Refri_Under_Cond_Entry_Hex_3 = RefrigerantProperties.Calculate(chargerResults.RefrigerantType, Liquid.KnownProperties.PressureTemperature, chargerResults.P2_HP, Tcond_exit_subcool, Liquid.ThermoDynamicProperty.Enthalpy)
                                        ' Refrigerant-side subcooling limit: the flow times the
                                        ' liquid enthalpy drop from the condensing temperature
                                        ' down to the stream inlet plus the approach.
                                        Condenser_Hex_Heat_Load = chargerResults.M_Refri_Supercharger * (Unit_Ent_Refri_After_Unit_Cond - Unit_Enthalpy_Refri_Under_Cond_Entry_Hex_3)

                                        ' Stream-side limit. It is zero when the condensing
                                        ' temperature does not exceed inlet plus approach, and the
                                        ' whole stream capacity when it exceeds outlet plus
                                        ' approach. Otherwise it is the heat up to the condensing
                                        ' temperature less the approach.
                                        If chargerResults.T_Condminimale.Value(Temperature.Unit.Celsius) > Hex2Evap_MinimalTemp + Qcond Then
                                            If chargerResults.T_Condminimale.Value(Temperature.Unit.Celsius) > Stream_Hex2_min_temp + Qcond Then
                                                Temp_Change_C11_11 = (New HeatLoad(pStreamHexFrom1.FlowRate, pStreamHexFrom1.Substance.Cp, Stream_Hex2_min_temp, Hex2Evap_MinimalTemp)).Value(HeatLoad.Unit.KiloWatt)
                                            Else
                                                Temp_Change_C11_11 = (New HeatLoad(pStreamHexFrom1.FlowRate, pStreamHexFrom1.Substance.Cp, chargerResults.T_Condminimale.Value(Temperature.Unit.Celsius) - Hex2Evap_MinimalTemp, Qcond)).Value(HeatLoad.Unit.KiloWatt)

                                            End If
                                        Else
                                            Temp_Change_C11_11 = Decimal.Zero
                                            Tcond_exit_subcool_ref_entre_liqu_cool = Decimal.Zero
                                        End If
                                        ' The smaller of the two limits becomes the subcooling
                                        ' load. The liquid's exit enthalpy then drops by
                                        ' load/flow, which gives TliqAfterSupercharger.
                                        Tcond_exit_subcool_ref_entre_liqu_cool = Math.Min(Condenser_Hex_Heat_Load, Temp_Change_C11_11)

                                        Refri_Mass_Flow_Aft_Supercharger = ((chargerResults.M_Refri_Supercharger * Unit_Ent_Refri_After_Unit_Cond) - Tcond_exit_subcool_ref_entre_liqu_cool) / chargerResults.M_Refri_Supercharger

                                        chargerResults.TliqAfterSupercharger = RefrigerantProperties.Calculate(RefrigerantUsed(charger.Name), Gas.KnownProperties.PressureEnthalpy, chargerResults.P2_HP, Refri_Mass_Flow_Aft_Supercharger, Gas.ThermoDynamicProperty.Temperature)

                                    End If

                                    ' Energy is the sum of the condensing, desuperheating and
                                    ' subcooling loads; HEX2_unit_clean_liquid_refri_ent stays
                                    ' zero throughout.
                                    chargerResults.Energy = New HeatLoad(M_Refri_Underconditions_Desuperheater + HEX2_unit_clean_liquid_refri_ent + Hex1_After_Enthalpy + Tliq_exit_unit_clean, HeatLoad.Unit.KiloWatt)

                                    If UtilModule.IsValidDenominator(pStreamHexFrom1.FlowRate.Value(MassFlow.Unit.KiloPerSecond) * pStreamHexFrom1.Substance.Cp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)) Then HEX3_unit_clean_liquid_refri_ent = Hex1_After_Enthalpy / (pStreamHexFrom1.FlowRate.Value(MassFlow.Unit.KiloPerSecond) * pStreamHexFrom1.Substance.Cp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius))
                                    ' For the minimum-pressure method in pass 2, the condensing
                                    ' temperature becomes the lower of the outlet-based value and
                                    ' temp_hex3. P2_HP follows as its saturation pressure and is
                                    ' raised to P2_RC when it falls below it.
                                    If charger.CalculationMethod = BaseFramework.Parser.SuperchargerCalculationMethod.OperationWithMinimumWorkingPressure And hexFrom = 2 Then

                                        chargerResults.T_Condminimale = New Temperature(Stream_Hex2_min_temp - HEX3_unit_clean_liquid_refri_ent + Qcond, Temperature.Unit.Celsius)
                                        If UtilModule.IsValidDenominator(pStreamHexFrom1.FlowRate.Value(MassFlow.Unit.KiloPerSecond) * pStreamHexFrom1.Substance.Cp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)) Then temp_hex3 = chargerResults.Energy.Value(HeatLoad.Unit.KiloWatt) / (pStreamHexFrom1.FlowRate.Value(MassFlow.Unit.KiloPerSecond) * pStreamHexFrom1.Substance.Cp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)) + Hex2Evap_MinimalTemp + Qcond - HEX3_unit_clean_liquid_refri_ent
                                        chargerResults.T_Condminimale = New Temperature(Math.Min(chargerResults.T_Condminimale.Value(Temperature.Unit.Celsius), temp_hex3), Temperature.Unit.Celsius)


                                        chargerResults.P2_HP = RefrigerantProperties.Calculate(chargerResults.RefrigerantType, Gas.KnownProperties.SaturationTemperature, chargerResults.T_Condminimale.Value(Temperature.Unit.Celsius), Decimal.Zero, Gas.ThermoDynamicProperty.Pressure)

                                        If chargerResults.P2_HP < chargerResults.P2_RC Then
                                            chargerResults.P2_HP = chargerResults.P2_RC
                                            Release_vapor_exit_enthalpy_unit = Release_vapor_exit_enthalpy_unit + 1

                                        End If
                                    End If


                                    ' Condensing load recomputed at the new conditions. The inner
                                    ' loop ends when it agrees with the previous load within
                                    ' 0.005%, or after 20 tries. A zero condensing load gives a
                                    ' zero tolerance, so the loop then runs to the cap.
                                    Unit_Enthalpy_Refri_Under_Cond_Exit_Hex_3 = RefrigerantProperties.Calculate(RefrigerantUsed(charger.Name), Gas.KnownProperties.PressureTemperature, chargerResults.P2_HP, chargerResults.T_Condminimale.Value(Temperature.Unit.Celsius), Gas.ThermoDynamicProperty.Enthalpy)
                                    Unit_Ent_Refri_After_Unit_Cond = RefrigerantProperties.Calculate(RefrigerantUsed(charger.Name), Liquid.KnownProperties.PressureTemperature, chargerResults.P2_HP, chargerResults.T_Condminimale.Value(Temperature.Unit.Celsius), Liquid.ThermoDynamicProperty.Enthalpy)
                                    Ener_Tot_Energy_Underco = (Unit_Enthalpy_Refri_Under_Cond_Exit_Hex_3 - Unit_Ent_Refri_After_Unit_Cond) * chargerResults.M_Refri_Supercharger

                                    If k >= 20 Then
                                        Exit Do
                                    End If
                                Loop While Math.Abs(Ener_Tot_Energy_Underco - M_Refri_Underconditions_Desuperheater) >= 0.00005 * M_Refri_Underconditions_Desuperheater

                            Else
                                ' When the flow is within what the linked units supply, the same
                                ' compression, power, desuperheating and subcooling steps run once
                                ' per outer iteration, without changing the pressure.
                                Unit_Enthalpy_Refri_Compr_Exit = Hex3_Potentiel_Evap_Minim_Energy_Param

                                Unit_Enthalpy_Refri_Entro_Unit = RefrigerantProperties.Calculate(RefrigerantUsed(charger.Name), Gas.KnownProperties.PressureEntropy, chargerResults.P2_HP, Unit_Enthalpy_Refri_Compr_Exit, Gas.ThermoDynamicProperty.Temperature)
                                Unit_Enthalpy_Refri_Compr_Unit = RefrigerantProperties.Calculate(RefrigerantUsed(charger.Name), Gas.KnownProperties.PressureTemperature, chargerResults.P2_HP, Unit_Enthalpy_Refri_Entro_Unit, Gas.ThermoDynamicProperty.Enthalpy)

                                If UtilModule.IsValidDenominator(charger.IsentropicEfficacitY) Then
                                    Unit_Temperature_Refri_Compr_Exit = (Unit_Enthalpy_Refri_Compr_Unit - Unit_Compr_Exit_Temp) / (charger.IsentropicEfficacitY / 100) + Unit_Compr_Exit_Temp
                                End If

                                chargerResults.T2_HP = New Temperature(RefrigerantProperties.Calculate(RefrigerantUsed(charger.Name), Gas.KnownProperties.PressureEnthalpy, chargerResults.P2_HP, Unit_Temperature_Refri_Compr_Exit, Gas.ThermoDynamicProperty.Temperature), Temperature.Unit.Celsius)
                                chargerResults.PowerUsageWithoutMotorEfficiency = New ElectricPower((Unit_Temperature_Refri_Compr_Exit - Unit_Compr_Exit_Temp) * chargerResults.M_Refri_Supercharger * (1 + Part_Load_Factor), ElectricPower.Unit.KiloWatt)
                                Hex1_After_Enthalpy = (Unit_Temperature_Refri_Compr_Exit - RefrigerantProperties.Calculate(RefrigerantUsed(charger.Name), Gas.KnownProperties.PressureTemperature, chargerResults.P2_HP, chargerResults.T_Condminimale.Value(Temperature.Unit.Celsius), Gas.ThermoDynamicProperty.Enthalpy)) * chargerResults.M_Refri_Supercharger

                                If ischange Then
                                    Unit_Ent_Refri_After_Unit_Cond = RefrigerantProperties.Calculate(RefrigerantUsed(charger.Name), Liquid.KnownProperties.PressureTemperature, chargerResults.P2_HP, chargerResults.T_Condminimale.Value(Temperature.Unit.Celsius), Liquid.ThermoDynamicProperty.Enthalpy)
                                    Unit_Enthalpy_Refri_Under_Cond_Entry_Hex_3 = RefrigerantProperties.Calculate(RefrigerantUsed(charger.Name), Liquid.KnownProperties.PressureTemperature, chargerResults.P2_HP, Tcond_exit_subcool, Liquid.ThermoDynamicProperty.Enthalpy)
                                    Condenser_Hex_Heat_Load = chargerResults.M_Refri_Supercharger * (Unit_Ent_Refri_After_Unit_Cond - Unit_Enthalpy_Refri_Under_Cond_Entry_Hex_3)
                                    If chargerResults.T_Condminimale.Value(Temperature.Unit.Celsius) > Hex2Evap_MinimalTemp + Qcond Then
                                        If chargerResults.T_Condminimale.Value(Temperature.Unit.Celsius) > Stream_Hex2_min_temp + Qcond Then
                                            Temp_Change_C11_11 = (New HeatLoad(pStreamHexFrom1.FlowRate, pStreamHexFrom1.Substance.Cp, Stream_Hex2_min_temp, Hex2Evap_MinimalTemp)).Value(HeatLoad.Unit.KiloWatt)
                                        Else
                                            Temp_Change_C11_11 = pStreamHexFrom1.FlowRate.Value(MassFlow.Unit.KiloPerSecond) * pStreamHexFrom1.Substance.Cp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * (chargerResults.T_Condminimale.Value(Temperature.Unit.Celsius) - Hex2Evap_MinimalTemp - Qcond)
                                        End If
                                    Else
                                        Temp_Change_C11_11 = Decimal.Zero
                                        Tcond_exit_subcool_ref_entre_liqu_cool = Decimal.Zero
                                    End If

                                    Tcond_exit_subcool_ref_entre_liqu_cool = Math.Min(Condenser_Hex_Heat_Load, Temp_Change_C11_11)
                                    Refri_Mass_Flow_Aft_Supercharger = ((chargerResults.M_Refri_Supercharger * Unit_Ent_Refri_After_Unit_Cond) - Tcond_exit_subcool_ref_entre_liqu_cool) / chargerResults.M_Refri_Supercharger

                                    chargerResults.TliqAfterSupercharger = RefrigerantProperties.Calculate(RefrigerantUsed(charger.Name), Gas.KnownProperties.PressureEnthalpy, chargerResults.P2_HP, Refri_Mass_Flow_Aft_Supercharger, Gas.ThermoDynamicProperty.Temperature)
                                End If

                            End If 'FM_Method = 1 else

                            ' The outer loop continues only while both the desuperheating and the
                            ' subcooling load still change by 0.05% or more, so either one
                            ' settling ends it; it also stops after 20 iterations. Without a
                            ' subcooler both subcooling values stay zero, so only the
                            ' desuperheating test matters.
                            If j >= 20 Then
                                Exit Do
                            End If

                        Loop While Math.Abs(Hex1_After_Enthalpy - Hex3_before_Unit_Entha_Confirm) >= 0.0005 * Hex3_before_Unit_Entha_Confirm And Math.Abs(Tcond_exit_subcool_ref_entre_liqu_cool - Tliq_exit_unit_clean) >= 0.0005 * Tliq_exit_unit_clean

                        ' Final totals after convergence. Hex3_Change_Temperature is the stream
                        ' temperature after absorbing all of Energy: inlet plus Energy/(flow*Cp).
                        chargerResults.Energy = New HeatLoad(M_Refri_Underconditions_Desuperheater + HEX2_unit_clean_liquid_refri_ent + Hex1_After_Enthalpy + Tliq_exit_unit_clean, HeatLoad.Unit.KiloWatt)

                        If UtilModule.IsValidDenominator(pStreamHexFrom1.FlowRate.Value(MassFlow.Unit.KiloPerSecond) * pStreamHexFrom1.Substance.Cp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)) Then Hex3_Change_Temperature = (chargerResults.Energy.Value(HeatLoad.Unit.KiloWatt) / (pStreamHexFrom1.FlowRate.Value(MassFlow.Unit.KiloPerSecond) * pStreamHexFrom1.Substance.Cp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius))) + Hex2Evap_MinimalTemp


                        ' Without a subcooler, the liquid leaves at the saturation temperature for
                        ' P2_HP.
                        If Not ischange Then
                            chargerResults.TliqAfterSupercharger = RefrigerantProperties.Calculate(chargerResults.RefrigerantType, Gas.KnownProperties.SaturationPressure, chargerResults.P2_HP, Decimal.Zero, Gas.ThermoDynamicProperty.SaturationTemperature)
                        End If

                        ' Pass 0 only estimates the potential: its energy and flow are kept as
                        ' EnergyPotential and M_Refri_SuperchargerPotential, and its power and
                        ' energy are reset to zero. When pass 0 is the only pass, the returned
                        ' Energy and power are therefore zero.
                        If hexFrom = 0 Then
                            chargerResults.EnergyPotential = New HeatLoad(chargerResults.Energy)
                            chargerResults.M_Refri_SuperchargerPotential = New MassFlow(chargerResults.M_Refri_Supercharger, MassFlow.Unit.KiloPerSecond)
                            chargerResults.PowerUsageWithoutMotorEfficiency = New ElectricPower(Decimal.Zero, ElectricPower.Unit.KiloWatt)
                            chargerResults.Energy = New HeatLoad(Decimal.Zero, HeatLoad.Unit.KiloWatt)


                        ElseIf hexFrom = 1 Then
                            ' Pass 1 sets TemperatureMax, which caps the stream outlet in pass 2,
                            ' and reports no power. Hex1_Change_Temperature is reset to zero at
                            ' the start of each pass, so this early exit fires only when
                            ' TemperatureMax is negative.
                            chargerResults.TemperatureMax = Hex3_Change_Temperature
                            chargerResults.PowerUsageWithoutMotorEfficiency = New ElectricPower(Decimal.Zero, ElectricPower.Unit.KiloWatt)
                            'NOTE: if the temperature from the (internal) stream hex1 prefer to go to the hex1 to evaporate, the superchargerResults.Energy is cost and the energy recovered is zero.
                            If Hex1_Change_Temperature > chargerResults.TemperatureMax Then Exit For 'Max value is by user
                        End If

                    Next 'If hexFrom 


                    Hex1_Change_Temperature = Hex3_Change_Temperature

                Else
                    ' Without linked units or a refrigerant, nothing is computed: Energy is zero
                    ' and the flow is set to Decimal.MaxValue.
                    chargerResults.TemperatureMax = chargerResults.TinStream
                    chargerResults.Energy = New HeatLoad(Decimal.Zero, HeatLoad.Unit.KiloWatt)
                    chargerResults.M_Refri_Supercharger = Decimal.MaxValue
                    ' Puts P2_HP on the absolute basis so the conversion below keeps its value.
                    chargerResults.P2_HP = chargerResults.P2_HP + 14.7D
                End If
                ' Electrical input is shaft power / (motor efficiency/100); for example, 84 kW at
                ' 90% is about 93.3 kW. It stays zero when either input is invalid.
                Dim ElectricityPower_Under_Condi As Decimal = Decimal.Zero
                If UnitUtil.IsValidNumber(chargerResults.PowerUsageWithoutMotorEfficiency) And UtilModule.IsValidDenominator(charger.MotorEfficiency) Then
                    ElectricityPower_Under_Condi = chargerResults.PowerUsageWithoutMotorEfficiency.Value(ElectricPower.Unit.KiloWatt) / (charger.MotorEfficiency / 100)
                End If

                ' Cost and CO2 are the electricity price and the emission factor per kWh, each
                ' multiplied by OperatingHours and the electrical input. Both are zero when the
                ' controller or its general information is absent.
                If mRefrigerationController IsNot Nothing AndAlso mRefrigerationController.MainController.GeneralInformations IsNot Nothing Then
                    chargerResults.ElectricityCost = Fuel.Fuels.Electricity.Cost.Value(EnergyCost.EnergyUnit.DollarPerKiloWattHour) * charger.OperatingHours * ElectricityPower_Under_Condi
                    chargerResults.ElectricityCO2Emissions = Fuel.Fuels.Electricity.CO2.Value(Co2Ratio.Co2RatioUnit.KiloPerKiloWattHour) * charger.OperatingHours * ElectricityPower_Under_Condi
                Else
                    chargerResults.ElectricityCost = Decimal.Zero
                    chargerResults.ElectricityCO2Emissions = Decimal.Zero
                End If

                ' The 14.7 offset carried by P2_HP above is removed before the results are stored.
                chargerResults.P2_HP = chargerResults.P2_HP - 14.7D

                ' The same object is stored on the supercharger and in the cache.
                charger.SuperchargerResults = chargerResults 'cache results.

                ' The key is rebuilt with the same recipe as the lookup at the top; the two must
                ' stay identical for later calls to hit the cache.
                hashCode = GetHashCode()
                If mRefrigerationController IsNot Nothing Then hashCode = hashCode Xor mRefrigerationController.MainController.GeneralInformations.GetHashCode()
                If mcolStreams IsNot Nothing Then hashCode = hashCode Xor mcolStreams.GetHashCode()
                marrCache.SetValue(FUNCTION_NAME_SUPERCHARGER, Name, hashCode, chargerResults)

                Return chargerResults
            Catch ex As Exception
                ' Any exception is written to the console, the supercharger is marked invalid and
                ' its stored results are replaced by an empty one; nothing is cached.
                Console.WriteLine(ex.ToString)
                charger.IsValid = False
                charger.SuperchargerResults = New SuperchargerResults()
                Return New SuperchargerResults()
            End Try

        Else
            ' An unknown name returns empty results; nothing is cached or stored on any equipment.
            Return New SuperchargerResults()
        End If
    End Function


#End Region

End Class
End Namespace
