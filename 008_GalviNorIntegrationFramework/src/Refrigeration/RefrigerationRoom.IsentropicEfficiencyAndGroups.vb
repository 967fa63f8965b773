' Estimates a refrigeration compressor's isentropic efficiency as a product of empirical
' correction curves, and totals discharge-gas and oil heat recovery over groups of compressors and
' desuperheaters. CalculateIsentropicEfficiency works out a pressure ratio, a load fraction and a
' reference capacity, then passes them to the full-load, part-load and size-effect curves. Each
' curve clamps its input to a fixed span before evaluating its polynomial. The group functions
' look equipment up by name in marrEquipments and refresh each item's results through
' CompressorCalculus or DesuperheaterCalculus before reading it. They build weighted sums and
' divide them once at the end, and failures go to ExceptionAppend and are signalled by -1 or a
' struct built with -1.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Refrigeration
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Physics.Refrigerants

Namespace Refrigeration

    Partial Public Class RefrigerationRoom
        Inherits Integration.Framework.BaseFramework.AEquipmentRoom

        '************** Compressor Isentropic Efficiency ************************
        Private Function CalculateIsentropicEfficiency(ByRef Compressor As Compressor) As Decimal
            ' Returns the efficiency as a percentage: full-load curve × part-load correction ×
            ' size effect × suction correction × 100, or -1 if any step throws. CompressorResults
            ' is refreshed first so that the pressures, capacity and load read below come from the
            ' current calculation, and the ByRef compressor keeps those results.
            Try
                Compressor.CompressorResults = CompressorCalculus(Compressor.Name)

                'Pressure Ratio
                Dim RC = (Compressor.CondenserPressure.Value(Pressure.Unit.psiG) + Compressor.PaDischLosses.Value(Pressure.Unit.psi) + 14.7D) / (Compressor.SuctionPressure.Value(Pressure.Unit.psiG) + 14.7D)

                ' RC puts both sides on an absolute basis by adding 14.7 to the gauge readings,
                ' with PaDischLosses added on the discharge side. For example, 150 psiG
                ' condensing, 5 psi losses and 15 psiG suction give 169.7 / 29.7 ≈ 5.71, which the
                ' full-load curve uses as its compression ratio.
                Dim EfficiencyFL = FullLoadIsentropicEfficiency(RC, Compressor.CompressorType)

                ' GetCompressorAverageLoad is divided by 100, so a returned 75 becomes a 0.75 load
                ' fraction for the part-load curve, which then clamps it to 0.1–1.
                Dim EfficiencyCP = PartLoadEfficiencyCorrection(GetCompressorAverageLoad(Compressor.Name) / 100, Compressor.CompressorType)

                Dim Efficiency1 = EfficiencyFL * EfficiencyCP

                ' Only reciprocating machines get a suction-pressure correction; every other type
                ' uses a neutral factor of 1.
                Dim SuctionCorrection As Decimal
                Select Case Compressor.CompressorType
                    Case BaseFramework.Parser.CompressorType.Reciprocating
                        ' The suction pressure is clamped to 20–60 psi before the quadratic, which
                        ' rises across that span. The factor therefore stays between about 0.871
                        ' at 20 psi and 1.060 at 60 psi; at 40 psi it is -0.0168824 + 0.2226620 +
                        ' 0.7635166 ≈ 0.969.
                        Dim SuctionPsi As Decimal = Compressor.SuctionPressure.Value(Pressure.Unit.psi)
                        If SuctionPsi > 60 Then
                            SuctionPsi = 60
                        End If
                        If SuctionPsi < 20 Then
                            SuctionPsi = 20
                        End If
                        SuctionCorrection = -0.0000105515 * Math.Pow(SuctionPsi, 2) + 0.0055665488 * SuctionPsi + 0.7635165911
                    Case Else
                        SuctionCorrection = 1
                End Select

                ' Q_nom rescales the rated capacity in tons by absolute suction pressure over 44.7
                ' and by the square root of 174.7 over absolute discharge pressure. At 30 psiG
                ' suction and 160 psiG discharge plus losses it equals the rated capacity, and at
                ' 15 psiG suction with the same discharge it is about 29.7 / 44.7 ≈ 0.66 of it.
                Dim Q_nom As Decimal = (Compressor.SuctionPressure.Value(Pressure.Unit.psiG) + 14.7D) / 44.7D * Math.Pow((160 + 14.7D) / (Compressor.CondenserPressure.Value(Pressure.Unit.psiG) + Compressor.PaDischLosses.Value(Pressure.Unit.psi) + 14.7D), 0.5) * Compressor.CompressorCapacity.Value(CoolingLoad.Unit.TonRefrigeration)
                Dim EfficiencySE = SizeEffect(Q_nom, Compressor.CompressorType)

                ' Efficiency2 groups the size and suction factors, and the result is Efficiency1 ×
                ' Efficiency2, so the order of the four multiplications does not change the value.
                Dim Efficiency2 = EfficiencySE * SuctionCorrection

                Dim EnergyEfficiency = Efficiency1 * Efficiency2

                Return EnergyEfficiency * 100
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function
        ''' <summary>
        ''' Evaluates the full-load curve for the compressor type after clamping the compression
        ''' ratio to 2–12, so the polynomial is only used inside that span. For a twin screw at RC 4
        ''' it gives -0.0004618559×16 - 0.0034633836×4 + 0.8217044 ≈ 0.800, and an RC of 1.5 gets
        ''' the RC 2 value. Each of the three curves falls as the ratio rises across the clamped
        ''' span.
        ''' </summary>
        Private Function FullLoadIsentropicEfficiency(ByVal CompressionRatio As Decimal, ByVal CompressorType As BaseFramework.Parser.CompressorType) As Decimal
            Try

                Dim RC As Decimal = CompressionRatio

                If RC < 2 Then
                    RC = 2
                End If

                If RC > 12 Then
                    RC = 12
                End If

                Select Case CompressorType
                    Case BaseFramework.Parser.CompressorType.TwinScrew
                        Return -0.0004618559 * Math.Pow(RC, 2) - 0.0034633836 * RC + 0.8217043979
                    Case BaseFramework.Parser.CompressorType.SingleScrew
                        Return -0.005888618 * RC + 0.8561328842
                    Case BaseFramework.Parser.CompressorType.Reciprocating
                        Return -0.002399651 * Math.Pow(RC, 2) + 0.006323708 * RC + 0.775538122
                End Select
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function
        ''' <summary>
        ''' Returns a multiplier for running below full load, with the load fraction clamped to
        ''' 0.1–1, so a zero or negative load is treated as 0.1. At full load each curve gives close
        ''' to 1 (twin screw ≈ 0.9987, single screw ≈ 1.0001, reciprocating ≈ 1.0038), so the
        ''' correction mainly acts at part load. Unrecognised compressor types return -1.
        ''' </summary>
        Private Function PartLoadEfficiencyCorrection(ByVal AverageLoad As Decimal, ByVal CompressorType As BaseFramework.Parser.CompressorType) As Decimal
            Try

                Dim CP = AverageLoad

                If CP < 0.1 Then
                    CP = 0.1
                End If

                If CP > 1 Then
                    CP = 1
                End If

                Select Case CompressorType
                    Case BaseFramework.Parser.CompressorType.TwinScrew
                        Return -1.8168984238 * Math.Pow(CP, 4) + 5.9516170272 * Math.Pow(CP, 3) - 7.4605132384 * Math.Pow(CP, 2) + 4.32511861 * CP - 0.0006402
                    Case BaseFramework.Parser.CompressorType.SingleScrew
                        Return 0.4125 * Math.Pow(CP, 3) - 1.0501 * Math.Pow(CP, 2) + 0.9714 * CP + 0.6663
                    Case BaseFramework.Parser.CompressorType.Reciprocating
                        Return 0.1587 * Math.Pow(CP, 3) - 0.5462 * Math.Pow(CP, 2) + 0.6557 * CP + 0.7356
                    Case Else
                        Return -1
                End Select
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function
        ''' <summary>
        ''' Size-effect factor from the nominal capacity Q_nom built in
        ''' CalculateIsentropicEfficiency. Reciprocating compressors use a sixth-order polynomial
        ''' with capacity clamped to 10–500. Every other type goes through the screw branch, a
        ''' fifth-order polynomial clamped to 50–1600. The clamps keep high powers such as Q^6 from
        ''' being evaluated outside those spans.
        ''' </summary>
        Private Function SizeEffect(ByVal CompressorCapacity As Decimal, ByVal CompressorType As BaseFramework.Parser.CompressorType) As Decimal
            Try

                Dim Q_nom As Decimal = CompressorCapacity

                Select Case CompressorType
                    Case BaseFramework.Parser.CompressorType.Reciprocating
                        ' A reciprocating Q_nom of 5 is evaluated as 10 and one of 800 as 500.
                        If Q_nom < 10 Then
                            Q_nom = 10
                        End If
                        If Q_nom > 500 Then
                            Q_nom = 500
                        End If

                        Return -0.000000000000000254180000000000 * Math.Pow(Q_nom, 6) + 0.00000000000046961933 * Math.Pow(Q_nom, 5) - 0.000000000348981868340000 * Math.Pow(Q_nom, 4) + 0.00000013376803551031 * Math.Pow(Q_nom, 3) - 0.0000283749056350297 * Math.Pow(Q_nom, 2) + 0.00340660122854615 * Q_nom + 0.821639860081392
                    Case Else  'Screw
                        If Q_nom < 50 Then
                            Q_nom = 50
                        End If
                        If Q_nom > 1600 Then
                            Q_nom = 1600
                        End If

                        Return 0.0000000000000002134528946850590 * Math.Pow(Q_nom, 5) - 0.00000000000108082498200806 * Math.Pow(Q_nom, 4) + 0.00000000214737093722512 * Math.Pow(Q_nom, 3) - 0.00000211564406842553 * Math.Pow(Q_nom, 2) + 0.00106089499340999 * Q_nom + 0.802248435402557
                End Select
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function

        'Discharge line energy with saving (Multiple Compressors)
        Public Function CalculateSuperheatGroup(ByVal CompressorsList As List(Of String), Optional ByVal DesuperheaterList As List(Of String) = Nothing) As structCalculateSuperheatGroup
            ' The group's sums and its lowest discharge pressure start unset (Decimal.MaxValue): the first
            ' compressor sets them (a start at -1 kept P2Min at -1 and put -1 into every sum).
            Dim RetStruct As New structCalculateSuperheatGroup()
            ' Combines the listed compressors and optional desuperheaters into one discharge
            ' header. A first pass picks the refrigerant and the lowest discharge pressure P2Min.
            ' Saturation temperature and saturated liquid and gas enthalpies are then taken at
            ' P2Min. A second pass adds each item's superheat energy, condensing energy, weighted
            ' discharge temperature and mass flow, and the totals are divided by the total flow at
            ' the end. Names that do not resolve to the expected equipment type are skipped.
            Dim T2SatRC As Decimal = -1
            Dim T2TCho As Decimal = -1
            Dim EnergyDischSat As Decimal = -1
            Dim EnergySubCooling As Decimal = -1
            Dim EnergyZone As Decimal = Decimal.MaxValue
            Dim SumT2WtComp As Decimal = Decimal.MaxValue
            Dim CapSum As Decimal = Decimal.MaxValue
            Dim EnergySuperHeat As Decimal
            Dim SumT1WtCapSum As Decimal = Decimal.MaxValue
            Dim AverageSubcooling As Decimal = -1
            Dim T1 As Decimal = -1

            Try
                Dim Equip As BaseEquipment
                ' The first pass must finish before any enthalpy is computed, because every item's
                ' energies are evaluated at the single lowest pressure found across the whole
                ' group. An invalid compressor here aborts with a struct built from -1.
                For Each itmComp In CompressorsList
                    Equip = marrEquipments.Find(itmComp)
                    If TypeOf Equip Is Compressor Then
                        Dim Compressor As Compressor = Equip

                        Compressor.CompressorResults = CompressorCalculus(Compressor.Name)

                        If Not Compressor.IsValid Then
                            Return New structCalculateSuperheatGroup(-1)
                        End If

                        ' Each compressor overwrites the refrigerant, so the last valid compressor
                        ' in the list decides it unless a desuperheater later supplies a non-empty
                        ' one.
                        RetStruct.RefrigerantType = Compressor.Refrigerant


                        ' Only a lower P2_RC replaces P2Min, so compressors at 1200 and 1100 leave
                        ' 1100 whatever their order.
                        If RetStruct.P2Min > Compressor.P2_RC Then
                            RetStruct.P2Min = Compressor.P2_RC
                        End If
                    End If
                Next

                If DesuperheaterList IsNot Nothing Then
                    For Each itmDesup In DesuperheaterList
                        Equip = marrEquipments.Find(itmDesup)
                        If TypeOf Equip Is Desuperheater Then
                            Dim Desuperheater As Desuperheater = Equip

                            Desuperheater.DesuperheaterResults = DesuperheaterCalculus(Desuperheater.Name)

                            If Not Desuperheater.IsValid Then
                                Return New structCalculateSuperheatGroup(-1)
                            End If

                            Dim RefrigerantFromDesuperheater As Refrigerant = RefrigerantUsed(Desuperheater)

                            If Not UtilModule.IsNullOrEmptyString(RefrigerantFromDesuperheater) Then
                                RetStruct.RefrigerantType = RefrigerantFromDesuperheater
                            End If

                            ' CanLookForDesuperheatersLink is off only while P2_min is read and is
                            ' turned back on right after, so the desuperheater is left with the
                            ' flag set.
                            Desuperheater.CanLookForDesuperheatersLink = False
                            If RetStruct.P2Min > Desuperheater.P2_min Then
                                RetStruct.P2Min = Desuperheater.P2_min
                            End If
                            Desuperheater.CanLookForDesuperheatersLink = True
                        End If
                    Next
                End If

                ' All three saturation properties depend on P2Min and the refrigerant chosen
                ' above. The liquid and gas enthalpies bracket the condensing step used for every
                ' item's condensing energy below.
                RetStruct.T2SatRC = RefrigerantProperties.Calculate(RetStruct.RefrigerantType, Physics.Refrigerants.Gas.KnownProperties.Pressure, RetStruct.P2Min, 0D, Physics.Refrigerants.Gas.ThermoDynamicProperty.SaturationTemperature)
                RetStruct.H2LiqSat = RefrigerantProperties.Calculate(RetStruct.RefrigerantType, Physics.Refrigerants.Liquid.KnownProperties.Pressure, RetStruct.P2Min, RetStruct.T2SatRC, Physics.Refrigerants.Liquid.ThermoDynamicProperty.LiquidEnthalpy)
                RetStruct.H2GasSat = RefrigerantProperties.Calculate(RetStruct.RefrigerantType, Physics.Refrigerants.Gas.KnownProperties.PressureTemperature, RetStruct.P2Min, RetStruct.T2SatRC, Physics.Refrigerants.Gas.ThermoDynamicProperty.Enthalpy)

                ' In this pass an invalid item returns RetStruct with whatever has been
                ' accumulated so far, unlike the first pass, which returns a struct built from -1.
                For Each itmComp In CompressorsList
                    Equip = marrEquipments.Find(itmComp)
                    If TypeOf Equip Is Compressor Then
                        Dim Compressor As Compressor = Equip

                        Compressor.CompressorResults = CompressorCalculus(Compressor.Name)

                        If Not Compressor.IsValid Then
                            Return RetStruct
                        End If

                        Compressor.CompressorResults = CompressorCalculus(Compressor.Name)

                        T2TCho = RefrigerantProperties.Calculate(RetStruct.RefrigerantType, Physics.Refrigerants.Gas.KnownProperties.PressureTemperature, RetStruct.P2Min, Compressor.CompressorDischargeTemperature.Value(Temperature.Unit.Celsius), Physics.Refrigerants.Gas.ThermoDynamicProperty.Enthalpy)

                        ' Screw compressors take their discharge enthalpy from H2_Screw and others
                        ' from H2_Losses. The part above saturated gas at P2Min is scaled by (1 -
                        ' SavingPourcentageFract), so a 20% saving keeps 80% of it.
                        If Compressor.CompressorType = BaseFramework.Parser.CompressorType.SingleScrew Or Compressor.CompressorType = BaseFramework.Parser.CompressorType.TwinScrew Then
                            EnergyDischSat = Compressor.M_refri * (Compressor.H2_Screw - RetStruct.H2GasSat) * (1 - Compressor.SavingPourcentageFract)
                        Else
                            EnergyDischSat = Compressor.M_refri * (Compressor.H2_Losses - RetStruct.H2GasSat) * (1 - Compressor.SavingPourcentageFract)
                        End If

                        ' Each accumulator is reset to 0 when IsValidNumber rejects its current
                        ' value, so the first contributing item starts the sum from zero.
                        If Not IsValidNumber(RetStruct.EnergyAvailableFromRefrigerant) Then RetStruct.EnergyAvailableFromRefrigerant = 0
                        RetStruct.EnergyAvailableFromRefrigerant += EnergyDischSat

                        ' EnergySubCooling is the condensing energy: mass flow × (saturated gas
                        ' enthalpy - saturated liquid enthalpy) at P2Min, reduced by the saving
                        ' fraction.
                        EnergySubCooling = Compressor.M_refri * (RetStruct.H2GasSat - RetStruct.H2LiqSat) * (1 - Compressor.SavingPourcentageFract)

                        If Not IsValidNumber(RetStruct.EnergyCondensingTemperature) Then RetStruct.EnergyCondensingTemperature = 0
                        RetStruct.EnergyCondensingTemperature += EnergySubCooling


                        ' The temperature that goes into the group average is Aver_dish_temp for
                        ' screw machines and T2 for others. It reuses the T2SatRC local, which no
                        ' longer holds a saturation temperature here.
                        If Compressor.CompressorType = BaseFramework.Parser.CompressorType.SingleScrew Or Compressor.CompressorType = BaseFramework.Parser.CompressorType.TwinScrew Then
                            T2SatRC = Compressor.Aver_dish_temp 'T2N
                        Else
                            T2SatRC = Compressor.T2
                        End If

                        If Not IsValidNumber(SumT2WtComp) Then SumT2WtComp = 0
                        ' The weight M_refri × (1 - saving) matches the flow added to
                        ' MassFlowDesuperheater below, so the final division gives a flow-weighted
                        ' mean. For example, 60 °C at flow 2 and 80 °C at flow 1 give (120 + 80) /
                        ' 3 ≈ 66.7 °C.
                        SumT2WtComp = SumT2WtComp + (T2SatRC * (1 - Compressor.SavingPourcentageFract) * Compressor.M_refri)

                        If Not IsValidNumber(SumT1WtCapSum) Then SumT1WtCapSum = 0
                        SumT1WtCapSum = SumT1WtCapSum + (Compressor.SavingPourcentageFract * (1 - Compressor.SavingPourcentageFract) * Compressor.M_refri)

                        If Not IsValidNumber(RetStruct.MassFlowDesuperheater) Then RetStruct.MassFlowDesuperheater = 0
                        RetStruct.MassFlowDesuperheater += (Compressor.M_refri * (1 - Compressor.SavingPourcentageFract))

                        If Not IsValidNumber(CapSum) Then CapSum = 0
                        ' CapSum adds load fraction × capacity in tons, so a 100-ton compressor at
                        ' 50% load adds 50.
                        CapSum = CapSum + ((GetCompressorAverageLoad(Compressor.Name) / 100) * Compressor.CompressorCapacity.Value(CoolingLoad.Unit.TonRefrigeration))

                        If Not IsValidNumber(EnergyZone) Then EnergyZone = 0
                        ' EnergyZone weights each compressor's condenser subcooling in °C by its
                        ' reduced mass flow.
                        EnergyZone = EnergyZone + (Compressor.M_refri * (1 - Compressor.SavingPourcentageFract) * Compressor.CondenserSubcooling.Value(DeltaTemperature.Unit.Celsius))
                    End If
                Next

                ' Desuperheaters are processed after the compressors so that they add to the same
                ' sums. Each one uses either its remaining heat directly (no StreamName) or an
                ' enthalpy difference (StreamName set).
                If DesuperheaterList IsNot Nothing Then
                    For Each itmDesup In DesuperheaterList
                        Equip = marrEquipments.Find(itmDesup)
                        If TypeOf Equip Is Desuperheater Then
                            Dim Desuperheater As Desuperheater = Equip

                            Desuperheater.DesuperheaterResults = DesuperheaterCalculus(Desuperheater.Name)

                            If Not Desuperheater.IsValid Then
                                Return RetStruct
                            End If

                            Dim EnergyAvailSubblingDisch As Decimal = Nothing
                            Dim T2NDesup As Decimal = Nothing
                            Dim EnergyZoneDesup As Decimal = Nothing

                            Desuperheater.CanLookForDesuperheatersLink = False
                            ' Without a stream name, the available energy is
                            ' Qsuperheat_Remaining_available in kW and the temperature average is
                            ' weighted by Tin and Flowrate. Tin is added only when IsValidNumber
                            ' accepts it, and Flowrate is added to the total flow only when valid.
                            If UtilModule.IsNullOrEmptyString(Desuperheater.StreamName) Then
                                EnergyAvailSubblingDisch = RefrigerantProperties.Calculate(RetStruct.RefrigerantType, Physics.Refrigerants.Gas.KnownProperties.PressureTemperature, RetStruct.P2Min, Desuperheater.Tout.Value(Temperature.Unit.Celsius), Physics.Refrigerants.Gas.ThermoDynamicProperty.Enthalpy)
                                EnergySuperHeat = Desuperheater.Qsuperheat_Remaining_available.Value(HeatLoad.Unit.KiloWatt)
                                If Not IsValidNumber(RetStruct.EnergyAvailableFromRefrigerant) Then RetStruct.EnergyAvailableFromRefrigerant = 0
                                RetStruct.EnergyAvailableFromRefrigerant += EnergySuperHeat

                                ' Condensing energy follows the compressor formula but uses
                                ' Mass_Flow_Remaining and no saving factor.
                                EnergyZoneDesup = Desuperheater.Mass_Flow_Remaining * (RetStruct.H2GasSat - RetStruct.H2LiqSat)
                                If Not IsValidNumber(RetStruct.EnergyCondensingTemperature) Then RetStruct.EnergyCondensingTemperature = 0
                                RetStruct.EnergyCondensingTemperature += EnergyZoneDesup

                                T2NDesup = Desuperheater.Tin.Value(Temperature.Unit.Celsius)
                                If Not IsValidNumber(SumT2WtComp) Then SumT2WtComp = 0
                                If IsValidNumber(T2NDesup) Then
                                    SumT2WtComp += (T2NDesup * Desuperheater.Flowrate)
                                End If
                                If Not IsValidNumber(RetStruct.MassFlowDesuperheater) Then RetStruct.MassFlowDesuperheater = 0
                                If IsValidNumber(Desuperheater.Flowrate) Then
                                    RetStruct.MassFlowDesuperheater += Desuperheater.Flowrate
                                End If

                            Else
                                ' With a stream name, the superheat is Mass_Flow_Remaining ×
                                ' (enthalpy at Tout and P2Min - saturated gas enthalpy), and Tout
                                ' weighted by Mass_Flow_Remaining enters the temperature average.
                                EnergyAvailSubblingDisch = RefrigerantProperties.Calculate(RetStruct.RefrigerantType, Physics.Refrigerants.Gas.KnownProperties.PressureTemperature, RetStruct.P2Min, Desuperheater.Tout.Value(Temperature.Unit.Celsius), Physics.Refrigerants.Gas.ThermoDynamicProperty.Enthalpy)
                                Dim EnergySuperHeatII = Desuperheater.Mass_Flow_Remaining * (EnergyAvailSubblingDisch - RetStruct.H2GasSat)
                                If Not IsValidNumber(RetStruct.EnergyAvailableFromRefrigerant) Then RetStruct.EnergyAvailableFromRefrigerant = 0
                                RetStruct.EnergyAvailableFromRefrigerant += EnergySuperHeatII


                                EnergyZoneDesup = Desuperheater.Mass_Flow_Remaining * (RetStruct.H2GasSat - RetStruct.H2LiqSat)
                                If Not IsValidNumber(RetStruct.EnergyCondensingTemperature) Then RetStruct.EnergyCondensingTemperature = 0
                                RetStruct.EnergyCondensingTemperature += EnergyZoneDesup

                                T2NDesup = Desuperheater.Tout.Value(Temperature.Unit.Celsius)
                                If Not IsValidNumber(SumT2WtComp) Then SumT2WtComp = 0
                                SumT2WtComp += (T2NDesup * Desuperheater.Mass_Flow_Remaining)

                                If Not IsValidNumber(RetStruct.MassFlowDesuperheater) Then RetStruct.MassFlowDesuperheater = 0
                                RetStruct.MassFlowDesuperheater += Desuperheater.Mass_Flow_Remaining
                            End If
                            Desuperheater.CanLookForDesuperheatersLink = True

                        End If
                    Next
                End If

                ' A total flow that rounds to zero at 10 decimals is replaced by 0.001, so the
                ' averages below divide by a small positive value rather than by zero.
                If Math.Round(RetStruct.MassFlowDesuperheater, 10) = 0D Then
                    RetStruct.MassFlowDesuperheater = 0.001D
                End If

                If IsValidDenominator(Math.Round(RetStruct.MassFlowDesuperheater, 10)) Then
                    If IsValidNumber(T1) Then
                        T1 = SumT1WtCapSum / RetStruct.MassFlowDesuperheater
                    End If

                    ' Tin becomes the flow-weighted mean discharge temperature of the whole group,
                    ' and it is set only when SumT2WtComp passes IsValidNumber.
                    If IsValidNumber(SumT2WtComp) Then
                        RetStruct.Tin = SumT2WtComp / RetStruct.MassFlowDesuperheater
                    End If


                    If IsValidNumber(AverageSubcooling) Then
                        AverageSubcooling = EnergyZone / RetStruct.MassFlowDesuperheater
                    End If
                End If

                Return RetStruct
            Catch ex As Exception
                ExceptionAppend(ex)
                Return New structCalculateSuperheatGroup(-1)
            End Try
        End Function

        'Energy available from oil cooling (Each Compressor)
        Public Function CalculateOilEnergyGroup(ByVal CompressorList As List(Of String)) As structCalculateOilEnergyGroup
            ' Sums oil heat recovery over the listed compressors and returns oil-flow-weighted
            ' averages of discharge temperature and oil return temperature. RetStruct starts from
            ' the -1 constructor, and an invalid compressor returns it as it stands at that point.
            Dim RetStruct As New structCalculateOilEnergyGroup(-1)
            Dim CurComp As BaseEquipment
            Try
                Dim CurCount As Integer = 0
                Dim M_OilTot As Decimal = -1
                Dim TDischRcSum As Decimal = -1
                Dim SumWeightl As Decimal = -1

                Dim Compressor As Compressor

                For Each itm In CompressorList
                    CurComp = marrEquipments.Find(itm)
                    If TypeOf CurComp Is Compressor Then
                        Compressor = CurComp
                        Compressor.CompressorResults = CompressorCalculus(Compressor.Name)

                        If Not Compressor.IsValid Then
                            Return RetStruct
                        End If

                        If Not IsValidNumber(M_OilTot) Then M_OilTot = 0
                        ' M_OilTot is the oil flow reduced by each compressor's saving fraction,
                        ' and it is the common denominator for both averages.
                        M_OilTot = M_OilTot + (Compressor.M_Oil * (1 - Compressor.SavingPourcentageFract))

                        If Not IsValidNumber(RetStruct.TOilReturn) Then RetStruct.TOilReturn = 0
                        ' TOilReturn holds a weighted sum until the division below. For example,
                        ' oil flows 1 and 3 at 40 °C and 60 °C with no saving sum to 220 and
                        ' average to 55 °C.
                        RetStruct.TOilReturn = RetStruct.TOilReturn + (Compressor.OilReturnTemperature.Value(Temperature.Unit.Celsius) * (1 - Compressor.SavingPourcentageFract) * Compressor.M_Oil)

                        If Not IsValidNumber(SumWeightl) Then SumWeightl = 0
                        SumWeightl = SumWeightl + (Compressor.Aver_dish_temp * (1 - Compressor.SavingPourcentageFract) * Compressor.M_Oil)

                        If Not IsValidNumber(RetStruct.EnergyAvailableFromOil) Then RetStruct.EnergyAvailableFromOil = 0
                        ' The oil energy comes already net of saving from
                        ' EnergyAvailableFromOilWithSaving, so it is not scaled by the saving
                        ' fraction again here.
                        RetStruct.EnergyAvailableFromOil += Compressor.EnergyAvailableFromOilWithSaving.Value(HeatLoad.Unit.KiloWatt)
                    End If
                Next

                ' Both averages are divided only when M_OilTot passes IsValidDenominator.
                If IsValidDenominator(M_OilTot) Then
                    RetStruct.TDischRc = SumWeightl / M_OilTot
                    RetStruct.TOilReturn = RetStruct.TOilReturn / M_OilTot
                End If

                Return RetStruct
            Catch ex As Exception
                ExceptionAppend(ex)
                Return New structCalculateOilEnergyGroup(-1)
            End Try
        End Function

    End Class
End Namespace
