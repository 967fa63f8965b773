' Works out how much heat an oil cooler can pass from the oil of its attached compressors into its
' process stream, and caches that result per cooler name. OilcoolerCalculus first looks in
' marrCache, using a hash built from the room, the controller's general information and the stream
' collection. On a miss it reads the stream conditions at the cooler, or falls back to defaults,
' and recomputes each attached compressor with CompressorCalculus. It sums the oil energy that can
' be recovered above the stream inlet temperature plus the cooler approach, and caps that energy
' by what the stream can absorb. It then splits the result among the compressors, stores it on the
' cooler and in the cache, and on any failure clears the cooler's results and returns an empty
' OilcoolerResults.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Refrigeration
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Util.Collections
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.Refrigeration.Constants
Imports GalviNor.Units
Imports System.Math

Namespace Refrigeration

    Partial Public Class RefrigerationRoom
        Inherits AEquipmentRoom

#Region "Constantes"

#End Region

#Region "Variables membres"

#End Region

#Region "Functions"


        ''' <summary>
        ''' Returns the results for the oil cooler called Name and has side effects. It overwrites
        ''' the CompressorResults, OilCoolingType and StreamFlowRate of every attached compressor,
        ''' and the cooler's OilcoolerResults and IsValid. On success the returned object is the
        ''' same instance that is stored on the cooler and in the cache.
        ''' </summary>
        Private Function OilcoolerCalculus(ByVal Name As String) As OilcoolerResults
            ' The cache key combines the room's own hash with the hashes of the controller's
            ' general information and the stream collection. A cached entry is reused only while
            ' all three hash values match the ones seen when it was stored.
            Dim iCacheHash As Integer = GetHashCode()
            If mRefrigerationController IsNot Nothing Then
                iCacheHash = iCacheHash Xor mRefrigerationController.MainController.GeneralInformations.GetHashCode
            End If
            If mcolStreams IsNot Nothing Then
                iCacheHash = iCacheHash Xor mcolStreams.GetHashCode
            End If

            ' Any cached value that is not an OilcoolerResults, including a miss, falls through to
            ' a full recalculation.
            Dim objCacheValue As Object = marrCache.GetValue(FUNCTION_NAME_OILCOOLER, Name, iCacheHash)

            If TypeOf (objCacheValue) Is OilcoolerResults Then
                Dim objCache As OilcoolerResults = objCacheValue
                If objCache IsNot Nothing Then
                    Return objCache
                End If
            End If
            Dim objEquipment As BaseEquipment = marrEquipments.Find(Name)
            ' If the name is not found, or it names equipment that is not an Oilcooler, an empty
            ' result is returned. The TypeOf test is also true when Find returns Nothing. None of
            ' these early returns is cached.
            If TypeOf objEquipment IsNot Oilcooler Then Return New OilcoolerResults
            Dim objOilcooler As Oilcooler = objEquipment
            Dim objOilReturn As New OilcoolerResults
            If objOilcooler Is Nothing Then
                Return New OilcoolerResults
            End If
            If Not objOilcooler.AreInputValid Then
                Return New OilcoolerResults
            End If
            ' The cooler's previous result object is reused, so fields not reassigned below keep
            ' their values from the last run. TemperatureMax, for example, is only reset in the
            ' three-pass loop.
            If objOilcooler.OilcoolerResults IsNot Nothing Then
                objOilReturn = objOilcooler.OilcoolerResults
            End If
            ' These -1 values mark accumulators as unset. Each accumulator below is set to 0
            ' before its first addition whenever IsValidNumber rejects its current value.
            objOilReturn.EnergyAvailableFromOil = -1
            objOilReturn.Tdisch_rcNum = -1
            objOilReturn.Toil_return = New Temperature(-1)
            objOilReturn.QReduction_cond = -1
            Dim msgCompError As Boolean = False
            Dim bFoundStream As Boolean = False
            Dim bFoundAllExchLink As Boolean = False
            ' Assigning Nothing to a Decimal gives 0, so every Decimal sum declared here starts at
            ' zero.
            Dim dTinfcool As Decimal = Nothing
            Dim cp_fcool As Decimal = Nothing
            Dim EnergyVar As Decimal = Nothing
            Dim QAvail_lat As Decimal = Nothing
            Dim x1_oc As Decimal = Nothing
            Dim Tfcool_fout As Decimal = Nothing
            Dim oilfcool_dTav As Decimal = Nothing
            Dim bAverClasseMatch As Boolean = False
            Dim T_disch_aver As Decimal = Nothing
            Dim M_oilTotal As Decimal = Nothing
            Dim nmoil As Integer = 0
            Dim msgFoundCompressorWithOilCooling As Integer = 0
            Dim objnStreamOilCooler As HeatRecoveryStream = Nothing
            Dim refcool As String = Nothing
            Dim Toil_aver As Decimal = 0
            Dim Q_reduced_tot As Decimal = Nothing
            ' When the inputs are invalid on this path, the cooler's stored results are also
            ' replaced by an empty set before returning.
            If Not objOilcooler.AreInputValid() Then
                objOilcooler.OilcoolerResults = New OilcoolerResults()
                Return New OilcoolerResults
            Else
                Try
                    ' Check refrigerent
                    refcool = Parser.RefrigerantToString(Me.RefrigerantUsed(objOilcooler))
                    ' Demeler l'énergie disponible des compresseurs rattachés en additiont;et les températures d'huiles
                    If marrEquipments Is Nothing = False Then
                        ' t = 0, par defaut pour le calcul, on assume le capacity,energy available from oil of oilcooler sans saving
                        ' Trouve la condition
                        If mcolStreams Is Nothing = False Then
                            ' The cooler is tied to a stream only by StreamName, and that name
                            ' must exist in mcolStreams.
                            If Not String.IsNullOrEmpty(objOilcooler.StreamName) Then
                                If mcolStreams.Contains(objOilcooler.StreamName) Then
                                    objnStreamOilCooler = mcolStreams.Find(objOilcooler.StreamName)
                                End If
                            End If
                            If objnStreamOilCooler Is Nothing = False Then
                                bFoundStream = True
                                Dim objnExchanger As LinkedListNode(Of AHRExchanger)
                                ' The cooler appears in its stream's exchanger list under its own
                                ' Name. The stream temperature entering that exchanger and the
                                ' cold side's final temperature, both in °C, become the inlet and
                                ' outlet used below.
                                objnExchanger = objnStreamOilCooler.Exchangers.Find(Name)
                                If objnExchanger Is Nothing = False Then
                                    objOilReturn.TinProcessStream = objnStreamOilCooler.GetExchangerTin(objnExchanger.Value).Value(Temperature.Unit.Celsius)
                                    objOilReturn.ToutProcessStream = objnExchanger.Value.ColdSide.FinalTemperature.Value(Temperature.Unit.Celsius)
                                End If
                                ' QAvail_lat holds the stream mass flow in kg/s and cp_fcool its
                                ' specific heat in kJ/kg°C. Their product times a temperature
                                ' difference gives kW.
                                QAvail_lat = objnStreamOilCooler.FlowRate.Value(MassFlow.Unit.KiloPerSecond)
                                cp_fcool = objnStreamOilCooler.Substance.Cp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                                If AreValidNumbers(New AMeasure() {objnStreamOilCooler.FinalTemperature, objnStreamOilCooler.FlowRate, objnStreamOilCooler.Substance.Cp}) And IsValidNumber(objOilReturn.TinProcessStream) Then
                                    ' The link counts as complete only if the stream's final
                                    ' temperature is at least the inlet at this cooler and every
                                    ' exchanger before this cooler on the stream is valid. Both
                                    ' temperatures are rounded to 3 decimals first, so 45.0004 and
                                    ' 45.0001 compare as equal and pass.
                                    If Round(objnStreamOilCooler.FinalTemperature.Value(Temperature.Unit.Celsius), 3) >= Round(objOilReturn.TinProcessStream, 3) _
                                        And objnStreamOilCooler.AllPreviousExchangersValid(objOilcooler.Name) Then
                                        bFoundAllExchLink = True
                                    End If
                                End If
                            End If
                        End If
                        ' When the stream is missing or not fully linked, only the values still
                        ' invalid are filled: inlet 5°C, outlet 10°C, flow 100000000 and specific
                        ' heat 4.18. A found but unlinked stream keeps whatever flow and cp it
                        ' supplied. The reported Energy is zeroed for this case near the end.
                        If bFoundStream = False Or bFoundAllExchLink = False Then
                            If Not IsValidNumber(objOilReturn.TinProcessStream) Then
                                objOilReturn.TinProcessStream = 5
                            End If
                            If Not IsValidNumber(objOilReturn.ToutProcessStream) Then
                                objOilReturn.ToutProcessStream = 10
                            End If
                            If Not IsValidNumber(QAvail_lat) Then
                                QAvail_lat = 100000000D
                            End If
                            If Not IsValidNumber(cp_fcool) Then
                                cp_fcool = 4.18D
                            End If
                        End If
                        ' Used for calculations savings AND without savings
                        For Each comp As Compressor In marrEquipments.Filter(AddressOf Compressor.IsCompressor)
                            If comp.OilCoolerName = objOilcooler.Name Then
                                comp.CompressorResults = CompressorCalculus(comp.Name)
                                If Not comp.IsValid Then
                                    objOilcooler.IsValid = False
                                    objOilcooler.OilcoolerResults = New OilcoolerResults()
                                    Return New OilcoolerResults
                                End If
                                msgCompError = True
                                ' Thermosiphon and external-cooler compressors get OilCoolingType
                                ' 1 and all others get 0. This flag later multiplies each
                                ' compressor's share of the condenser reduction, so type 0
                                ' compressors add nothing to QReduction_cond.
                                If comp.Oil_Cooling = Parser.OilcoolingType.Thermosiphon Or comp.Oil_Cooling = Parser.OilcoolingType.ExternalCooler Then
                                    comp.OilCoolingType = 1
                                Else
                                    comp.OilCoolingType = 0
                                End If
                            End If
                        Next
                    End If
                    ' WSumEnErgAv adds up, for each attached compressor, the part of its oil
                    ' energy that lies above the stream inlet plus the approach DeltaTHX. It is
                    ' the supply side for the heat balance.
                    Dim WSumEnErgAv As Decimal = Nothing ' It is the sum of Econo/ (Difference of temperatures)

                    For Each comp As BaseEquipment In marrEquipments
                        If TypeOf comp Is Compressor Then
                            Dim objCompressor As Compressor = comp
                            Dim Econo As Decimal = Nothing  ' it's an intermediate (it is energy available consider savings,Energyavailablefromoilwithsaving)
                            If objCompressor.OilCoolerName = objOilcooler.Name Then
                                objCompressor.CompressorResults = CompressorCalculus(objCompressor.Name)
                                If Not objCompressor.IsValid Then
                                    objOilcooler.IsValid = False
                                    objOilcooler.OilcoolerResults = New OilcoolerResults()
                                    Return New OilcoolerResults
                                End If

                                If Not IsValidNumber(objOilReturn.EnergyAvailableFromOil) Then
                                    objOilReturn.EnergyAvailableFromOil = 0
                                End If
                                ' EnergyAvailableFromOil totals every attached compressor's energy
                                ' with saving, whichever temperature case applies below.
                                objOilReturn.EnergyAvailableFromOil += objCompressor.EnergyAvailableFromOilWithSaving.Value(HeatLoad.Unit.KiloWatt)
                                ' The first attached compressor's average discharge temperature
                                ' becomes the reference. Later compressors are compared against it
                                ' with a ±5 band.
                                If nmoil = 0 Then
                                    Toil_aver = objCompressor.Aver_dish_temp
                                    T_disch_aver = objCompressor.Aver_dish_temp
                                    nmoil = 1
                                End If
                                ' When the inlet plus approach lies strictly between a
                                ' compressor's oil return and oil temperatures, only the
                                ' proportional slice above it counts. Example: oil at 80°C, return
                                ' at 50°C, inlet 55 plus approach 5 gives 60. The share is
                                ' (80-60)/(80-50) = 2/3, so 30 kW of oil energy contributes 20 kW.
                                If (objOilReturn.TinProcessStream + objOilcooler.DeltaTHX.Value(DeltaTemperature.Unit.Celsius)) > objCompressor.OilReturnTemperature.Value(Temperature.Unit.Celsius) And (objOilReturn.TinProcessStream + objOilcooler.DeltaTHX.Value(DeltaTemperature.Unit.Celsius)) < objCompressor.OilTemperature.Value(Temperature.Unit.Celsius) Then
                                    WSumEnErgAv += ((objCompressor.OilTemperature.Value(Temperature.Unit.Celsius) - (objOilReturn.TinProcessStream + objOilcooler.DeltaTHX.Value(DeltaTemperature.Unit.Celsius))) * objCompressor.EnergyAvailableFromOilWithSaving.Value(HeatLoad.Unit.KiloWatt)) / (objCompressor.OilTemperature.Value(Temperature.Unit.Celsius) - objCompressor.OilReturnTemperature.Value(Temperature.Unit.Celsius))

                                    If Not IsValidNumber(objOilReturn.Tdisch_rcNum) Then
                                        objOilReturn.Tdisch_rcNum = 0
                                    End If
                                    ' The numerator of a mean discharge temperature. Each
                                    ' compressor is weighted by its oil flow M_Oil times (1 -
                                    ' saving fraction), the same weight that M_oilTotal
                                    ' accumulates.
                                    objOilReturn.Tdisch_rcNum += objCompressor.Aver_dish_temp * (1 - objCompressor.SavingPourcentageFract) * objCompressor.M_Oil
                                    '8 jan 2015
                                    If objCompressor.Aver_dish_temp > (T_disch_aver + 5) Or objCompressor.Aver_dish_temp < (T_disch_aver - 5) Then
                                        ' not average dilsfchrge temperature
                                        bAverClasseMatch = True
                                        If objCompressor.Aver_dish_temp < T_disch_aver Then
                                            Toil_aver = objCompressor.Aver_dish_temp
                                        End If
                                    End If
                                    M_oilTotal += objCompressor.M_Oil * (1 - objCompressor.SavingPourcentageFract)
                                    If Not IsValidNumber(objOilReturn.Toil_return) Then
                                        objOilReturn.Toil_return = New Temperature(0, Temperature.Unit.Celsius)
                                    End If
                                    ' Toil_return is used as a weighted sum here and is divided by
                                    ' M_oilTotal after the loop to give a weighted mean return
                                    ' temperature.
                                    objOilReturn.Toil_return = (New Temperature(objOilReturn.Toil_return.Value(Temperature.Unit.Celsius) + objCompressor.OilReturnTemperature.Value(Temperature.Unit.Celsius) * (1 - objCompressor.SavingPourcentageFract) * objCompressor.M_Oil, Temperature.Unit.Celsius))
                                ElseIf (objOilReturn.TinProcessStream + objOilcooler.DeltaTHX.Value(DeltaTemperature.Unit.Celsius)) <= objCompressor.OilReturnTemperature.Value(Temperature.Unit.Celsius) Then
                                    WSumEnErgAv += objCompressor.EnergyAvailableFromOilWithSaving.Value(HeatLoad.Unit.KiloWatt)
                                    If Not IsValidNumber(objOilReturn.Tdisch_rcNum) Then
                                        objOilReturn.Tdisch_rcNum = 0
                                    End If
                                    objOilReturn.Tdisch_rcNum += objCompressor.Aver_dish_temp * (1 - objCompressor.SavingPourcentageFract) * objCompressor.M_Oil
                                    '08 jan 2015
                                    If objCompressor.Aver_dish_temp > (T_disch_aver + 5) Or objCompressor.Aver_dish_temp < (T_disch_aver - 5) Then
                                        ' not average dilsfchrge temperature
                                        bAverClasseMatch = True
                                        If objCompressor.Aver_dish_temp < T_disch_aver Then
                                            Toil_aver = objCompressor.Aver_dish_temp
                                        End If
                                    End If

                                    M_oilTotal += objCompressor.M_Oil * (1 - objCompressor.SavingPourcentageFract)
                                    If Not IsValidNumber(objOilReturn.Toil_return) Then
                                        objOilReturn.Toil_return = New Temperature(0, Temperature.Unit.Celsius)
                                    End If
                                    objOilReturn.Toil_return = (New Temperature(objOilReturn.Toil_return.Value(Temperature.Unit.Celsius) + objCompressor.OilReturnTemperature.Value(Temperature.Unit.Celsius) * (1 - objCompressor.SavingPourcentageFract) * objCompressor.M_Oil, Temperature.Unit.Celsius))
                                ElseIf (objOilReturn.TinProcessStream + objOilcooler.DeltaTHX.Value(DeltaTemperature.Unit.Celsius)) >= objCompressor.OilTemperature.Value(Temperature.Unit.Celsius) Then
                                    WSumEnErgAv += 0
                                End If
                            End If
                        End If
                    Next


                    ' Total Energy available for oil cooler part
                    ' Trouve l'énergie disponible de l'huile pour le refroidisseur d'huile, en fonction des conditions des streams

                    objOilReturn.Qtotal_available_oc = 0
                    ' Reached only if at least one compressor is attached to this cooler.
                    ' Otherwise the Else branch sets sentinel results.
                    If msgCompError Then
                        ' A total oil weight of zero can occur when every attached compressor was
                        ' excluded or fully saved. It is replaced by 0.001 so the divisions below
                        ' stay finite.
                        If M_oilTotal = 0 Then
                            M_oilTotal = 0.001D
                        End If
                        If IsValidDenominator(M_oilTotal) Then
                            ' Turns the weighted sums into means. Example: discharge temperatures
                            ' of 90°C with weight 2 and 80°C with weight 1 give 260/3 ≈ 86.67°C.
                            objOilReturn.Tdisch_rc = objOilReturn.Tdisch_rcNum / M_oilTotal
                            objOilReturn.Toil_return = (New Temperature(objOilReturn.Toil_return.Value(Temperature.Unit.Celsius) / M_oilTotal, Temperature.Unit.Celsius))
                        End If
                        ' The oil flow object is built from the total oil weight, with a density
                        ' of 900 kg/m³, in US gallons per minute.
                        objOilReturn.m_oil = New VolumeFlowLiquid(M_oilTotal, New Density(900, Density.Unit.KiloPerCubicMeter), AbstractVolumeFlow.Unit.USGallonPerMinute)
                        Dim nstart As Integer
                        ' Without a stream there is one pass at a 10°C target. With a stream there
                        ' are three passes, and only the last pass's heat and outlet temperature
                        ' survive.
                        If Not bFoundStream Then
                            nstart = 0
                        Else
                            nstart = 2
                        End If
                        Dim tempmaxmin As Decimal = Nothing
                        ' Pass 0 targets 10°C. Pass 1 targets 500°C, which the cap below cuts to
                        ' the highest reachable outlet, and that result is saved as
                        ' TemperatureMax. Pass 2 uses the stream outlet clamped between the
                        ' stream's initial temperature and that TemperatureMax.
                        For I As Integer = 0 To nstart
                            If I = 0 Then
                                tempmaxmin = 10
                            ElseIf I = 1 Then
                                tempmaxmin = 500
                            Else
                                If objOilReturn.ToutProcessStream > objOilReturn.TemperatureMax Then
                                    objOilReturn.ToutProcessStream = objOilReturn.TemperatureMax
                                End If
                                If objOilReturn.ToutProcessStream < objnStreamOilCooler.InitialTemperature.Value(Temperature.Unit.Celsius) Then
                                    objOilReturn.ToutProcessStream = objnStreamOilCooler.InitialTemperature.Value(Temperature.Unit.Celsius)
                                End If
                                tempmaxmin = objOilReturn.ToutProcessStream
                            End If
                            Tfcool_fout = tempmaxmin
                            ' The stream cannot leave hotter than the mean discharge temperature
                            ' minus the approach. For example, with 86.67°C and a 5° approach the
                            ' cap is 81.67°C.
                            If tempmaxmin > objOilReturn.Tdisch_rc - objOilcooler.DeltaTHX.Value(DeltaTemperature.Unit.Celsius) Then
                                Tfcool_fout = objOilReturn.Tdisch_rc - objOilcooler.DeltaTHX.Value(DeltaTemperature.Unit.Celsius)
                            End If
                            ' condition pour syncroniser avec l'énergie disponible minimale pour la produire
                            oilfcool_dTav = QAvail_lat * cp_fcool * (Tfcool_fout - objOilReturn.TinProcessStream)

                            ' The lesser of stream demand and oil supply becomes
                            ' Qtotal_available_oc, and the outlet is recalculated from it.
                            ' Example: 0.5 kg/s × 4.18 × (60-40) = 41.8 kW against 30 kW of supply
                            ' gives Q = 30 and an outlet of 30/2.09 + 40 ≈ 54.35°C.
                            If (oilfcool_dTav) > WSumEnErgAv Then
                                objOilReturn.Qtotal_available_oc = WSumEnErgAv
                                Tfcool_fout = objOilReturn.Qtotal_available_oc / (QAvail_lat * cp_fcool) + objOilReturn.TinProcessStream
                            End If

                            If Not (oilfcool_dTav > WSumEnErgAv) Then
                                objOilReturn.Qtotal_available_oc = oilfcool_dTav
                                ' When flow × cp is rejected as a denominator, the outlet is set
                                ' to 0 instead of divided.
                                If IsValidDenominator(QAvail_lat * cp_fcool) Then
                                    Tfcool_fout = objOilReturn.Qtotal_available_oc / (QAvail_lat * cp_fcool) + objOilReturn.TinProcessStream
                                Else
                                    Tfcool_fout = 0
                                End If
                            End If
                            ' Pass 1 fixes the maximum outlet temperature and the heat at that
                            ' maximum, which pass 2 and the check further down rely on.
                            If I = 1 Then
                                objOilReturn.TemperatureMax = Tfcool_fout
                                x1_oc = objOilReturn.Qtotal_available_oc
                            End If
                        Next
                        For Each comp1 As Compressor In marrEquipments.Filter(AddressOf Compressor.IsCompressor)
                            If comp1.OilCoolerName = objOilcooler.Name Then
                                If Not comp1.IsValid Then
                                    objOilcooler.IsValid = False
                                    objOilcooler.OilcoolerResults = New OilcoolerResults()
                                    Return New OilcoolerResults
                                End If
                                ' The recovered heat is split in proportion to each compressor's
                                ' share of WSumEnErgAv and kept only for compressors with cooling
                                ' type 1. Example: Q = 30 with shares of 20 and 10 out of 30 gives
                                ' 20 and 10; if the second compressor is type 0, the reduction is
                                ' 20.
                                If IsValidDenominator(WSumEnErgAv) And IsValidDenominator(comp1.OilCoolingType) Then
                                    If Not IsValidNumber(objOilReturn.QReduction_cond) Then
                                        objOilReturn.QReduction_cond = 0
                                    End If
                                    objOilReturn.QReduction_cond += objOilReturn.Qtotal_available_oc * comp1.EnergyAvailableFromOilWithSaving.Value(HeatLoad.Unit.KiloWatt) / WSumEnErgAv * comp1.OilCoolingType
                                End If
                            End If
                        Next
                        ' check initial streams temperature finl then energy

                        If objOilReturn.Qtotal_available_oc > 0 Then
                            ' The final oil temperature is the mean discharge temperature minus Q
                            ' divided by the generated oil cp times the oil flow value in gallons
                            ' per minute. It is computed only when some heat is transferred.
                            If IsValidNumber(SpecificHeat.GenerateOilCP) And IsValidNumber(objOilReturn.m_oil) Then
                                If IsValidDenominator(SpecificHeat.GenerateOilCP.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * objOilReturn.m_oil.Value(AbstractVolumeFlow.Unit.USGallonPerMinute)) Then
                                    objOilReturn.T_final_oil = objOilReturn.Tdisch_rc - (objOilReturn.Qtotal_available_oc / (SpecificHeat.GenerateOilCP.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * objOilReturn.m_oil.Value(AbstractVolumeFlow.Unit.USGallonPerMinute)))
                                End If
                            End If
                        End If
                        objOilReturn.Energy = New HeatLoad(objOilReturn.Qtotal_available_oc, HeatLoad.Unit.KiloWatt)
                        ' EnergyRemaining is the part of the total oil energy that this cooler
                        ' does not pass to the stream.
                        objOilReturn.EnergyRemaining = objOilReturn.EnergyAvailableFromOil - objOilReturn.Energy.Value(HeatLoad.Unit.KiloWatt)

                        ' The oil flow is rescaled only when some oil energy was recoverable. The
                        ' factors are applied to the gallon-per-minute value, and the result is
                        ' stored back in the same unit.
                        If (WSumEnErgAv > 0) Then
                            If IsValidDenominator(900) Then
                                objOilReturn.m_oil = New VolumeFlowLiquid((objOilReturn.m_oil.Value(AbstractVolumeFlow.Unit.USGallonPerMinute) / 900 * 1000 * 60 / 3.78D), New Density(900, Density.Unit.KiloPerCubicMeter), AbstractVolumeFlow.Unit.USGallonPerMinute)
                            End If
                        End If
                        ' Third pass, using the same three temperature cases as the summing pass,
                        ' to give each compressor its own recoverable energy Econo.
                        For Each comp As BaseEquipment In marrEquipments
                            If TypeOf comp Is Compressor Then
                                Dim comp1 As Compressor = comp
                                Dim Econo As Decimal = Nothing  ' it's an intermediate (it is energy available to do the work)
                                If comp1.OilCoolerName = objOilcooler.Name Then
                                    comp1.CompressorResults = CompressorCalculus(comp1.Name)
                                    If Not comp1.IsValid Then
                                        objOilcooler.IsValid = False
                                        objOilcooler.OilcoolerResults = New OilcoolerResults()
                                        Return New OilcoolerResults
                                    End If
                                    ' Calcul l'énergie disponible du compresseur, pour le refroidisseur d'huile.
                                    '  08 jan 2015
                                    If (objOilReturn.TinProcessStream + objOilcooler.DeltaTHX.Value(DeltaTemperature.Unit.Celsius)) > comp1.OilReturnTemperature.Value(Temperature.Unit.Celsius) And (objOilReturn.TinProcessStream + objOilcooler.DeltaTHX.Value(DeltaTemperature.Unit.Celsius)) < comp1.OilTemperature.Value(Temperature.Unit.Celsius) Then
                                        Econo = ((comp1.OilTemperature.Value(Temperature.Unit.Celsius) - (objOilReturn.TinProcessStream + objOilcooler.DeltaTHX.Value(DeltaTemperature.Unit.Celsius))) * comp1.EnergyAvailableFromOilWithSaving.Value(HeatLoad.Unit.KiloWatt)) / (comp1.OilTemperature.Value(Temperature.Unit.Celsius) - comp1.OilReturnTemperature.Value(Temperature.Unit.Celsius))
                                    ElseIf (objOilReturn.TinProcessStream + objOilcooler.DeltaTHX.Value(DeltaTemperature.Unit.Celsius)) <= comp1.OilReturnTemperature.Value(Temperature.Unit.Celsius) Then
                                        Econo = comp1.EnergyAvailableFromOilWithSaving.Value(HeatLoad.Unit.KiloWatt)
                                    ElseIf (objOilReturn.TinProcessStream + objOilcooler.DeltaTHX.Value(Temperature.Unit.Celsius)) >= comp1.OilTemperature.Value(Temperature.Unit.Celsius) Then
                                        Econo = 0
                                    End If
                                    ' Calcul le flowrate de l'huile , pour chacun des compresseurs.
                                    If IsValidDenominator(objOilReturn.Energy.Value(HeatLoad.Unit.KiloWatt)) And IsValidDenominator(WSumEnErgAv) Then comp1.StreamFlowRate = Econo * QAvail_lat * 60 / WSumEnErgAv
                                End If
                            End If
                        Next

                        ' Remise à zéro si un flowstreamconnection est non défini.
                        If bFoundStream = False Or bFoundAllExchLink = False Then
                            objOilReturn.Energy = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                        End If
                        If nstart = 2 Then
                            If objnStreamOilCooler.FinalTemperature.Value(Temperature.Unit.Celsius) > objOilReturn.TemperatureMax And (objOilReturn.TemperatureMax + objOilcooler.DeltaTHX.Value(DeltaTemperature.Unit.Celsius)) > Toil_aver And bAverClasseMatch And x1_oc < WSumEnErgAv Then
                            End If
                        End If
                    Else
                        ' With no attached compressor, the outlet limit equals the inlet, and
                        ' energy, discharge temperature, final oil temperature and oil flow get
                        ' zero or -1 sentinels.
                        objOilReturn.TemperatureMax = objOilReturn.TinProcessStream
                        objOilReturn.Energy = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                        objOilReturn.Tdisch_rc = -1
                        objOilReturn.T_final_oil = -1
                        objOilReturn.m_oil = New VolumeFlowLiquid(-1, New Density(-1))
                    End If
                    ' The result is stored on the cooler before caching, so the next run starts
                    ' from this object.
                    objOilcooler.OilcoolerResults = objOilReturn
                    ' The hash is rebuilt with the same formula as the lookup, because the calls
                    ' above may have changed the state it covers. The entry is stored under the
                    ' state as it stands after the calculation.
                    iCacheHash = GetHashCode()
                    If mRefrigerationController IsNot Nothing Then
                        iCacheHash = iCacheHash Xor mRefrigerationController.MainController.GeneralInformations.GetHashCode
                    End If
                    If mcolStreams IsNot Nothing Then
                        iCacheHash = iCacheHash Xor mcolStreams.GetHashCode
                    End If
                    marrCache.SetValue(FUNCTION_NAME_OILCOOLER, Name, iCacheHash, objOilReturn)
                    Return objOilReturn

                Catch ex As Exception
                    ' Any exception is written to the console, the cooler is marked invalid and
                    ' its results are cleared. Nothing is cached, so the next call recalculates.
                    Console.WriteLine(ex.ToString)
                    objOilcooler.IsValid = False
                    objOilcooler.OilcoolerResults = New OilcoolerResults()
                    Return New OilcoolerResults
                End Try
            End If
        End Function
#End Region

    End Class
End Namespace
