' Computes the results of one subcooler in a refrigeration room and caches them under the
' subcooler name and a hash of the room, its controller's general information and its stream
' collection. On a cache miss it collects every compressor whose SubcoolerName matches. From them
' it derives the condenser pressure, the condensing saturation temperature, a capacity-weighted
' mean condenser subcooling and the condenser liquid enthalpy. It then iterates an energy balance
' between the refrigerant liquid and a cold stream until the refrigerant mass flow settles. Up to
' three passes run: an effectively unlimited synthetic stream gives the potential, the process
' stream uncapped gives its maximum outlet temperature, and the process stream capped at that
' maximum gives the actual result. An invalid compressor or any exception marks the subcooler
' invalid and yields empty results.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Air_To_Refrigerant
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Substance
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.Refrigeration.RefrigerantProperties
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Physics.Refrigerants.Liquid
Imports GalviNor.Physics.Refrigerants.Gas
Imports GalviNor.Units
Imports GalviNor.Util

Namespace Refrigeration
Partial Public Class RefrigerationRoom
    Inherits AEquipmentRoom

#Region "Refrigeration Description"

#Region "Subcooler Calculus"


    ''' <summary>
    ''' Returns empty SubcoolerResults when the subcooler is missing or has invalid inputs, when a
    ''' linked compressor is invalid, or when an exception occurs. Besides the result, it writes
    ''' CompressorResults, mass flows, flash gas fractions and saving fractions onto each linked
    ''' compressor, and stores the result on the subcooler item.
    ''' </summary>
    Private Function SubcoolerCalculus(ByVal Name As String) As SubcoolerResults
        ' The cache key combines the identities of the room, the controller's general information
        ' and the stream collection; a missing controller or collection simply drops out of the
        ' XOR. The same formula is repeated before storing, so the stored entry matches later
        ' lookups.
        Dim hash As Integer = Me.GetHashCode
        If Not (Me.mRefrigerationController Is Nothing) Then
            hash = hash Xor Me.mRefrigerationController.MainController.GeneralInformations.GetHashCode
        End If
        If Not (Me.mcolStreams Is Nothing) Then
            hash = hash Xor Me.mcolStreams.GetHashCode
        End If
        ' On a hit the cached instance itself is returned, so callers share one object.
        Dim o As Object = Me.marrCache.GetValue(FUNCTION_NAME_SUBCOOLER, Name, hash)
        If TypeOf (o) Is SubcoolerResults Then
            Dim val As SubcoolerResults = TryCast(o, SubcoolerResults)
            If Not val Is Nothing Then
                Return val
            End If
        End If
        ' A name that is not found gives Nothing, which skips straight to the empty result at the
        ' end.
        Dim subcoolerItem As Subcooler = CType(marrEquipments.Find(Name), Subcooler)
        Dim res As New SubcoolerResults
        If Not subcoolerItem Is Nothing Then
            If Not subcoolerItem.AreInputValid Then
                Return New SubcoolerResults
            End If
            ' The previous result object is reused and is also the instance that gets cached, so
            ' fields not rewritten in this run keep their earlier values.
            If Not subcoolerItem.SubcoolerResults Is Nothing Then
                res = subcoolerItem.SubcoolerResults
            End If
            ' Acts as an unsummed marker; the second compressor loop resets it to zero before
            ' adding, and with no linked compressor it remains at MaxValue.
            res.MassFlowWithoutSubcooling = Decimal.MaxValue
            Dim pCompressorFound As Boolean = False
            Dim pStreamFound As Boolean = False
            Dim pStreamIsValid As Boolean = False
            Dim pCalculusDone As Boolean = False

            Dim streamInitialTemp As Decimal
            Dim deltaTHX As Decimal
            Dim massFlowValue As Decimal
            Dim tempCondFlow As Decimal
            Dim tempEvapFlowBeforeSubCooling As Decimal
            Dim tempEvapFlowAfterSubCooling As Decimal
            Dim tempEvapFlowAfterSubCoolingRC As Decimal
            Dim coldSideStreamCp As Decimal
            Dim massFlowIN As Decimal
            Dim totalCompressorPower As Decimal
            Dim enthalpie_Gas_Cond As Decimal
            Dim enthalpie_Liquid_Cond As Decimal
            Dim enthalpie_Output_SC As Decimal
            Dim coldSideStreamCh As Decimal
            Dim hotSideStreamMh As Decimal
            Dim heatPotentialTin As Decimal
            Dim refrigerationStream As New HeatRecoveryStream
            Dim auxStream As New HeatRecoveryStream
            ' Everything below runs inside the Try, so an exception from a property lookup or a
            ' division is logged and leaves the subcooler invalid with empty results.
            Try
                If Not subcoolerItem.IsValid Then
                    subcoolerItem.SubcoolerResults = New SubcoolerResults
                    Return New SubcoolerResults
                End If
                deltaTHX = subcoolerItem.DeltaTHX.Value(DeltaTemperature.Unit.Celsius)
                'No need to calculate the power, the subcooler refrigerant pressure is the same as the last compressor refrigerant pressure
                res.RefrigerantType = RefrigerantUsed(subcoolerItem)
                ' Starts very high so that the smallest P2_RC among the linked compressors becomes
                ' the condenser pressure.
                res.P2_RC = 99999999
                If Not IsValidNumber(deltaTHX) Then
                    deltaTHX = 0
                End If
                ' The synthetic cold stream has such a large capacity that pass 0 is limited only
                ' by the refrigerant side. For example, 1e8 kg/s times 5 kJ/kg°C is 5e8 kW per
                ' degree, so the result is the subcooling potential.
                refrigerationStream.FlowRate = New MassFlow(100000000, MassFlow.Unit.KiloPerSecond)
                refrigerationStream.Substance = SubstancesInventory.GetInventory.GetLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Water)
                refrigerationStream.Substance.Cp = New SpecificHeat(5, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                ' Inlet is the assumed final refrigerant temperature minus the approach deltaTHX,
                ' for example 20 °C minus 5 gives 15 °C; without an assumption it starts at minus
                ' deltaTHX.
                If (UnitUtil.IsValidNumber(subcoolerItem.AssumeFinalRefrigerantTemperature)) Then
                    refrigerationStream.InitialTemperature = New Temperature(subcoolerItem.AssumeFinalRefrigerantTemperature.Value(Temperature.Unit.Celsius) - deltaTHX, Temperature.Unit.Celsius)
                Else
                    refrigerationStream.InitialTemperature = New Temperature(0 - deltaTHX, Temperature.Unit.Celsius)
                End If
                ' This 100 °C becomes the outlet cap of the synthetic stream in pass 0.
                refrigerationStream.FinalTemperature = New Temperature(100, Temperature.Unit.Celsius)
                If Not marrEquipments Is Nothing Then
                    ' The stream counts as found when the named stream exists, and as valid only
                    ' when its flow, Cp, initial temperature and inlet at this exchanger are all
                    ' valid numbers; both flags choose the pass count later.
                    If Not String.IsNullOrEmpty(subcoolerItem.StreamName) AndAlso Not mcolStreams Is Nothing Then
                        If mcolStreams.Contains(subcoolerItem.StreamName) Then
                            auxStream = mcolStreams.Find(subcoolerItem.StreamName)
                            If Not auxStream Is Nothing Then
                                pStreamFound = True
                                ' The subcooler sits on the stream as an exchanger with the same
                                ' name. TinStream is the stream temperature reaching it and
                                ' ToutStream is its cold-side final temperature.
                                Dim node As GalviNor.Util.Collections.LinkedListNode(Of AHRExchanger) = auxStream.Exchangers.Find(subcoolerItem.Name)
                                If node IsNot Nothing Then
                                    res.TinStream = auxStream.GetExchangerTin(node.Value).Value(Temperature.Unit.Celsius)
                                    res.ToutStream = node.Value.ColdSide.FinalTemperature.Value(Temperature.Unit.Celsius)
                                End If
                                If UnitUtil.AreValidNumbers(auxStream.FlowRate, auxStream.Substance.Cp, auxStream.InitialTemperature, auxStream.GetExchangerTin(subcoolerItem.Name)) Then
                                    pStreamIsValid = True
                                End If
                            End If
                        End If
                    End If
                    'Calculating the pressure in the condenser
                    For Each comp As Compressor In _
                        marrEquipments.Filter(AddressOf Compressor.IsCompressor)
                        If comp.SubcoolerName = subcoolerItem.Name Then
                            ' Compressor results are recomputed first, because P2_RC, P1_RC, power
                            ' and enthalpies are read from the compressor right after.
                            comp.CompressorResults = CompressorCalculus(comp.Name)
                            If Not comp.IsValid Then
                                subcoolerItem.IsValid = False
                                subcoolerItem.SubcoolerResults = New SubcoolerResults
                                Return New SubcoolerResults
                            Else
                                pCompressorFound = True
                                ' Keeps the lowest condensing pressure P2_RC; tempCondFlow keeps
                                ' the highest P1_RC, which later gives T1_RC_Sat.
                                If res.P2_RC > comp.P2_RC Then
                                    res.P2_RC = comp.P2_RC 'pressure condenser
                                End If
                                If tempCondFlow < comp.P1_RC Then
                                    tempCondFlow = comp.P1_RC
                                End If
                                totalCompressorPower += comp.CompressorPower
                                'evaporatorAverageLoad is read as a percentage 
                                tempEvapFlowBeforeSubCooling += (Me.GetCompressorAverageLoad(comp.Name) / 100) * comp.CompressorCapacity.Value(CoolingLoad.Unit.TonRefrigeration)
                                tempEvapFlowAfterSubCooling += (Me.GetCompressorAverageLoad(comp.Name) / 100) * _
                                                              comp.CompressorCapacity.Value(CoolingLoad.Unit.TonRefrigeration) * _
                                                              comp.CondenserSubcooling.Value(DeltaTemperature.Unit.Celsius)

                            End If
                        End If
                    Next
                    ' The condensing (saturation) temperature at the condenser pressure: the liquid below takes
                    ' it minus the mean subcooling (the variable keeps its first name).
                    enthalpie_Gas_Cond = RefrigerantProperties.Calculate(res.RefrigerantType, Gas.KnownProperties.PT, res.P2_RC, 0, _
                                                                  Gas.ThermoDynamicProperty.SaturationTemperature_C)
                    ' Liquid enthalpy at condenser pressure and the saturation temperature minus
                    ' the mean subcooling; with zero loaded capacity it stays 0.
                    If IsValidDenominator(tempEvapFlowBeforeSubCooling) Then
                        enthalpie_Liquid_Cond = RefrigerantProperties.Calculate(res.RefrigerantType, Liquid.KnownProperties.PX, _
                                       res.P2_RC, enthalpie_Gas_Cond - (tempEvapFlowAfterSubCooling / tempEvapFlowBeforeSubCooling), Liquid.ThermoDynamicProperty.H)
                    End If
                    ' A second loop is needed because enthalpie_Liquid_Cond exists only after the
                    ' first loop has summed every compressor.
                    For Each comp As Compressor In _
                    marrEquipments.Filter(AddressOf Compressor.IsCompressor)
                        If comp.SubcoolerName = subcoolerItem.Name Then
                            comp.CompressorResults = CompressorCalculus(comp.Name)
                            If Not comp.IsValid Then
                                subcoolerItem.IsValid = False
                                subcoolerItem.SubcoolerResults = New SubcoolerResults
                                Return New SubcoolerResults
                            Else
                                pCompressorFound = True

                                comp.MassFlowSubcoolerAfterSubcooling = 0
                                comp.MassFlowSubcoolerBeforeSubcooling = 0
                                ' Mass flow without the subcooler: loaded tons scaled by 3.52,
                                ' divided by the evaporator gas enthalpy minus the condenser
                                ' liquid enthalpy.
                                comp.MassFlowSubcoolerBeforeSubcooling = (Me.GetCompressorAverageLoad(comp.Name) / 100) * comp.CompressorCapacity.Value(CoolingLoad.Unit.TonRefrigeration) * 3.52D / (comp.H_EvaporatorGas - enthalpie_Liquid_Cond)
                                If Not IsValidNumber(res.MassFlowWithoutSubcooling) Then
                                    res.MassFlowWithoutSubcooling = 0
                                End If
                                res.MassFlowWithoutSubcooling += comp.MassFlowSubcoolerBeforeSubcooling
                            End If
                        End If
                    Next
                End If
                    ' With no linked compressor, the Else branch fills MaxValue sentinels instead
                    ' of iterating.
                    If pCompressorFound Then
                        massFlowValue = res.MassFlowWithoutSubcooling
                        'condenser pressure changes with compressor
                        res.T1_RC_Sat = RefrigerantProperties.Calculate(res.RefrigerantType, Gas.KnownProperties.PT, tempCondFlow, 0, _
                                                                      Gas.ThermoDynamicProperty.SaturationTemperature_C)
                        If IsValidDenominator(tempEvapFlowBeforeSubCooling) Then
                            res.DeltaT_SC_Cond = (tempEvapFlowAfterSubCooling / tempEvapFlowBeforeSubCooling)
                        End If
                        res.T2sat_RC = RefrigerantProperties.Calculate(res.RefrigerantType, Gas.KnownProperties.PT, res.P2_RC, 0, Gas.ThermoDynamicProperty.SaturationTemperature_C)
                        ' Pass count rule: only pass 0 when the stream is missing or invalid;
                        ' passes 0 to 1 when the stream cools across the exchanger, whose pass-1
                        ' results are then zeroed; otherwise all three passes.
                        Dim broucleCaulculus As Integer = 2
                        Dim coldStream As HeatRecoveryStream = Nothing
                        Dim coldStreamTmax As Decimal
                        Dim coldStreamTmaxSaveInitialTempToRevertForLoop As Integer = 0
                        If Not pStreamFound Or Not pStreamIsValid Then
                            broucleCaulculus = 0
                        ElseIf res.ToutStream < res.TinStream Then
                            broucleCaulculus = 1
                        End If
                        For boucle As Integer = 0 To broucleCaulculus
                            If boucle = 0 Then
                                coldStream = refrigerationStream
                                streamInitialTemp = refrigerationStream.InitialTemperature.Value(Temperature.Unit.Celsius)
                                coldStreamTmax = refrigerationStream.FinalTemperature.Value(Temperature.Unit.Celsius)
                            ElseIf boucle = 1 Then
                                ' Pass 1 uses the real stream with a 500 °C cap, measuring how hot
                                ' it could get; that outlet is kept as TemperatureMax.
                                coldStream = auxStream
                                If IsValidNumber(res.TinStream) Then
                                    streamInitialTemp = res.TinStream
                                End If
                                coldStreamTmax = 500
                            Else
                                ' Pass 2 caps the stream outlet at the TemperatureMax found in
                                ' pass 1.
                                coldStream = auxStream
                                streamInitialTemp = res.TinStream
                                If res.ToutStream > res.TemperatureMax Then
                                    res.ToutStream = res.TemperatureMax
                                End If
                                coldStreamTmax = res.ToutStream
                            End If
                            coldStreamTmaxSaveInitialTempToRevertForLoop = 0
                            ' The refrigerant cannot leave colder than the stream inlet plus the
                            ' approach; coldSideStreamCh is the liquid enthalpy there, the lowest
                            ' reachable enthalpy.
                            tempEvapFlowAfterSubCoolingRC = streamInitialTemp + deltaTHX
                            coldSideStreamCh = RefrigerantProperties.Calculate(res.RefrigerantType, Liquid.KnownProperties.PX, res.P2_RC, tempEvapFlowAfterSubCoolingRC, _
                                                                          Liquid.ThermoDynamicProperty.H)
                            ' The iteration starts from the flow without subcooling; each round
                            ' replaces it with the flow with subcooling.
                            res.RefrigerantFlowRate = massFlowValue
                            Do
                                coldStreamTmaxSaveInitialTempToRevertForLoop += 1
                                ' The stream can be heated at most to the refrigerant inlet (T2sat
                                ' minus mean subcooling) minus the approach, for example 40 − 2.6
                                ' − 5 = 32.4 °C; a lower cap replaces that limit.
                                If coldStreamTmax >= res.T2sat_RC - deltaTHX - res.DeltaT_SC_Cond Then
                                    hotSideStreamMh = res.RefrigerantFlowRate * (enthalpie_Liquid_Cond - coldSideStreamCh)
                                    coldSideStreamCp = (New HeatLoad(coldStream.FlowRate, coldStream.Substance.Cp, res.T2sat_RC - res.DeltaT_SC_Cond - deltaTHX, streamInitialTemp)).Value(HeatLoad.Unit.KiloWatt)
                                Else
                                    hotSideStreamMh = res.RefrigerantFlowRate * (enthalpie_Liquid_Cond - coldSideStreamCh)
                                    coldSideStreamCp = (New HeatLoad(coldStream.FlowRate, coldStream.Substance.Cp, coldStreamTmax, streamInitialTemp)).Value(HeatLoad.Unit.KiloWatt)
                                End If
                                ' The exchanged energy is the smaller of the stream duty and the
                                ' refrigerant duty.
                                If coldSideStreamCp < hotSideStreamMh Then
                                    res.Energy = New HeatLoad(coldSideStreamCp, HeatLoad.Unit.KiloWatt)
                                Else
                                    res.Energy = New HeatLoad(hotSideStreamMh, HeatLoad.Unit.KiloWatt)
                                End If

                                If IsValidDenominator(res.RefrigerantFlowRate) Then
                                    ' Outlet enthalpy is the inlet enthalpy minus the energy per
                                    ' kg of refrigerant.
                                    res.H3_SC = enthalpie_Liquid_Cond - (res.Energy.Value(HeatLoad.Unit.KiloWatt) / res.RefrigerantFlowRate)
                                End If
                                enthalpie_Output_SC = res.H3_SC
                                res.Tout = RefrigerantProperties.Calculate(res.RefrigerantType, Liquid.KnownProperties.PH, res.P2_RC, res.H3_SC, Liquid.ThermoDynamicProperty.T)
                                ' Keeps the outlet temperature at or above T1_RC_Sat, then
                                ' recomputes the enthalpy and energy so all three agree.
                                If (res.Tout < res.T1_RC_Sat) Then
                                    'enders value are not good
                                    res.Tout = res.T1_RC_Sat
                                    res.H3_SC = RefrigerantProperties.Calculate(res.RefrigerantType, Liquid.KnownProperties.PX, res.P2_RC, res.Tout, Liquid.ThermoDynamicProperty.H)
                                    res.Energy = New HeatLoad((enthalpie_Liquid_Cond - res.H3_SC) * res.RefrigerantFlowRate, HeatLoad.Unit.KiloWatt)
                                End If
                                Dim flashGasCond As Decimal = 0
                                Dim flashGasA_Sbcooling As Decimal = 0
                                res.MassFlowWithoutSubcooling = 0
                                res.MassFlowWithSubcooling = 0
                                ' Per iteration, each linked compressor gets flash gas fractions
                                ' and mass flows recomputed with the new H3_SC.
                                For Each comp As Compressor In _
                                                     marrEquipments.Filter(AddressOf Compressor.IsCompressor)
                                    If comp.SubcoolerName = subcoolerItem.Name Then
                                        comp.CompressorResults = CompressorCalculus(comp.Name)
                                        If Not comp.IsValid Then
                                            subcoolerItem.IsValid = False
                                            subcoolerItem.SubcoolerResults = New SubcoolerResults
                                            Return New SubcoolerResults
                                        End If
                                        ' 14.7 is added to turn gauge psi into absolute.
                                        ' vaporPressureRC holds the saturated gas enthalpy and
                                        ' vaporHEnthalpie the saturated liquid enthalpy at
                                        ' suction.
                                        Dim vaporPressureRC As Decimal = RefrigerantProperties.Calculate(res.RefrigerantType, Gas.KnownProperties.PT, comp.SuctionPressure.Value(Pressure.Unit.psiG) + 14.7D, 0, Gas.ThermoDynamicProperty.Enthalpy)
                                        Dim vaporHEnthalpie As Decimal = RefrigerantProperties.Calculate(res.RefrigerantType, Liquid.KnownProperties.PT, comp.SuctionPressure.Value(Pressure.Unit.psiG) + 14.7D, 0, Liquid.ThermoDynamicProperty.H)
                                        'flash gas
                                        comp.FlashGasBeforeSubcooling = (enthalpie_Liquid_Cond - vaporHEnthalpie) / (vaporPressureRC - vaporHEnthalpie)
                                        comp.FlashGasAfterSubcooling = (res.H3_SC - vaporHEnthalpie) / (vaporPressureRC - vaporHEnthalpie)
                                        'end of flash gas
                                        flashGasCond += comp.FlashGasBeforeSubcooling * Me.GetCompressorAverageLoad(comp.Name) / 100 * comp.CompressorCapacity.Value(CoolingLoad.Unit.TonRefrigeration)
                                        flashGasA_Sbcooling += comp.FlashGasAfterSubcooling * Me.GetCompressorAverageLoad(comp.Name) / 100 * comp.CompressorCapacity.Value(CoolingLoad.Unit.TonRefrigeration)
                                        comp.MassFlowSubcoolerBeforeSubcooling = (Me.GetCompressorAverageLoad(comp.Name) / 100) * comp.CompressorCapacity.Value(CoolingLoad.Unit.TonRefrigeration) * 3.52D / (comp.H_EvaporatorGas - enthalpie_Liquid_Cond)
                                        comp.MassFlowSubcoolerAfterSubcooling = (Me.GetCompressorAverageLoad(comp.Name) / 100) * comp.CompressorCapacity.Value(CoolingLoad.Unit.TonRefrigeration) * 3.52D / (comp.H_EvaporatorGas - res.H3_SC)
                                        ' A compressor's saving fraction is set only in pass 2,
                                        ' and only when the stream inlet is at or below
                                        ' enthalpie_Gas_Cond, which holds the condensing
                                        ' saturation temperature.
                                        If boucle = 2 And res.TinStream <= enthalpie_Gas_Cond Then
                                            comp.SavingPourcentageFract = 1 - (comp.MassFlowSubcoolerAfterSubcooling / comp.MassFlowSubcoolerBeforeSubcooling)
                                        Else
                                            comp.SavingPourcentageFract = 0
                                        End If
                                        res.MassFlowWithoutSubcooling += comp.MassFlowSubcoolerBeforeSubcooling
                                        res.MassFlowWithSubcooling += comp.MassFlowSubcoolerAfterSubcooling
                                    End If
                                Next
                                If IsValidDenominator(tempEvapFlowBeforeSubCooling) Then
                                    ' Flash gas fractions are weighted by loaded tons.
                                    res.FlashGasRC = flashGasCond / tempEvapFlowBeforeSubCooling
                                    res.FlashGasSC = flashGasA_Sbcooling / tempEvapFlowBeforeSubCooling
                                End If
                                If IsValidDenominator(res.MassFlowWithoutSubcooling) Then
                                    ' Savings fraction is one minus flow with over flow without,
                                    ' for example 0.9 and 1.0 kg/s give 0.10.
                                    res.SavingsPourcentage = 1 - (res.MassFlowWithSubcooling / res.MassFlowWithoutSubcooling)
                                End If
                                massFlowIN = res.RefrigerantFlowRate
                                ' The next round uses the flow with subcooling, capped at the
                                ' original flow. The loop stops when the change falls below 0.5%
                                ' of the new flow, or after 50 rounds.
                                res.RefrigerantFlowRate = res.MassFlowWithSubcooling ' last refrigerant flow
                                If res.RefrigerantFlowRate > massFlowValue Then
                                    res.RefrigerantFlowRate = massFlowValue
                                End If
                                res.SavingsKW = New ElectricPower(res.SavingsPourcentage * totalCompressorPower, ElectricPower.Unit.KiloWatt)
                                If IsValidDenominator((1 - (res.SavingsPourcentage / 100)) * totalCompressorPower) Then
                                    heatPotentialTin = (tempEvapFlowBeforeSubCooling * 4.72D * 0.746D) / ((1 - (res.SavingsPourcentage / 100)) * totalCompressorPower)
                                End If
                                Dim auxMassFlow As Decimal = 0
                                If IsValidDenominator(enthalpie_Liquid_Cond - coldSideStreamCh) Then
                                    auxMassFlow = (res.Energy.Value(HeatLoad.Unit.KiloWatt)) / (enthalpie_Liquid_Cond - coldSideStreamCh)
                                End If
                                If IsValidDenominator(coldStream.FlowRate.Value(MassFlow.Unit.KiloPerSecond) * coldStream.Substance.Cp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)) Then
                                    ' Stream outlet is energy/(flow·Cp) + inlet; after pass 1 this
                                    ' becomes TemperatureMax.
                                    coldStreamTmax = (res.Energy.Value(HeatLoad.Unit.KiloWatt) / (coldStream.FlowRate.Value(MassFlow.Unit.KiloPerSecond) * coldStream.Substance.Cp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius))) + streamInitialTemp
                                End If
                                res.Tin = res.T2sat_RC - res.DeltaT_SC_Cond
                                If coldStreamTmaxSaveInitialTempToRevertForLoop >= 50 Then
                                    Exit Do
                                End If
                            Loop While (Math.Abs(res.RefrigerantFlowRate - massFlowIN) >= (0.005 * res.RefrigerantFlowRate))
                            pCalculusDone = True
                            ' SavingPourcentageChange runs once, after the last pass.
                            If boucle = broucleCaulculus Then
                                SavingPourcentageChange()
                            End If
                            ' Pass 0 results are saved as the Potential fields, then Energy is
                            ' cleared so the process-stream passes start fresh.
                            If boucle = 0 Then
                                res.RefrigerantFlowRatePotential = New MassFlow(res.RefrigerantFlowRate, MassFlow.Unit.KiloPerSecond)
                                res.EnergyPotential = New HeatLoad(res.Energy.Value(HeatLoad.Unit.KiloWatt), HeatLoad.Unit.KiloWatt)
                                res.SavingsPourcentagePotential = res.SavingsPourcentage
                                ' Maximum process-stream outlet is the refrigerant inlet less the
                                ' approach.
                                res.TmaxOutProcessStream = New Temperature(res.Tin - deltaTHX, Temperature.Unit.Celsius)
                                res.Energy = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                                res.TemperatureMax = Decimal.MaxValue
                            ElseIf boucle = 1 Then
                                If pStreamIsValid Then
                                    res.TemperatureMax = coldStreamTmax
                                Else
                                    res.TemperatureMax = Decimal.MaxValue
                                End If
                            End If
                            ' When the stream cools across the exchanger, only the potential is
                            ' kept and the actual results are zeroed.
                            If boucle = 1 And broucleCaulculus = 1 Then
                                'only subcooler
                                res.Energy = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                                res.FlashGasRC = 0
                                res.RefrigerantFlowRate = 0
                                res.SavingsPourcentage = 0
                                res.SavingsKW = New ElectricPower(0, ElectricPower.Unit.KiloWatt)
                                res.Tout = res.Tin
                                res.ToutStream = res.TinStream
                            End If
                        Next
                        ' Refrigerant inlet to the subcooler: condensing saturation temperature
                        ' minus the mean subcooling.
                        res.RefrigerantInitialTemp = res.T2sat_RC - res.DeltaT_SC_Cond
                    Else
                        ' With no compressor, Energy is MaxValue for an invalid stream or 0
                        ' otherwise, and the other fields get MaxValue sentinels.
                        SavingPourcentageChange()
                        If Not pStreamIsValid Then
                            res.Energy = New HeatLoad(Decimal.MaxValue)
                        Else
                            res.Energy = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                        End If
                        res.TemperatureMax = res.TinStream
                        res.Tout = Decimal.MaxValue
                        res.RefrigerantInitialTemp = Decimal.MaxValue
                        res.RefrigerantFlowRate = Decimal.MaxValue
                    End If
                ' The result is stored on the item and cached under a hash built exactly as in the
                ' lookup.
                subcoolerItem.SubcoolerResults = res
                hash = Me.GetHashCode
                If Not (Me.mRefrigerationController Is Nothing) Then
                    hash = hash Xor Me.mRefrigerationController.MainController.GeneralInformations.GetHashCode
                End If
                If Not (Me.mcolStreams Is Nothing) Then
                    hash = hash Xor Me.mcolStreams.GetHashCode
                End If
                Me.marrCache.SetValue(FUNCTION_NAME_SUBCOOLER, Name, hash, res)
                Return res
            Catch ex As Exception
                ' The exception is written to the console only; the caller sees empty results.
                Console.WriteLine(ex.ToString)
                subcoolerItem.IsValid = False
                subcoolerItem.SubcoolerResults = New SubcoolerResults
                Return New SubcoolerResults
            End Try
        End If
        ' Reached when no subcooler with this name exists.
        Return New SubcoolerResults

    End Function

#End Region 'SubCooler


#End Region

End Class
End Namespace
