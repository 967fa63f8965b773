' Works out the operating results of one named compressor in a refrigeration room and memoises
' them in a per-room cache. The cache key combines the room's hash, the controller's general
' information hash and the stream collection hash. On a cache miss it reads the compressor's
' inputs and derives evaporator and condenser states from refrigerant property lookups. It then
' uses Brent root searches, or the SpecificConsumption routine, to settle capacity or efficiency.
' Branching on compressor type and oil cooling, it splits heat between refrigerant and oil, then
' derives COP, motor power, electricity cost and CO2 emissions. The result is stored both on the
' compressor and in the cache.
#Region "Imports"

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Combustion
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Util

#End Region

Namespace Refrigeration
    Partial Public Class RefrigerationRoom
        Inherits AEquipmentRoom

#Region "Fields"

#End Region

#Region "Functions"

#End Region

        ''' <summary>
        ''' Returns the results for the compressor named Name. A cached object is returned when the
        ''' key still matches. An unknown name, invalid inputs, an efficiency above 100 percent or
        ''' any exception gives a fresh empty CompressorResults, and none of these outcomes is
        ''' cached.
        ''' </summary>
        Private Function CompressorCalculus(Name As String) As CompressorResults
            Dim hash As Integer = GetHashCode()
            If (mRefrigerationController IsNot Nothing) Then hash = hash Xor mRefrigerationController.MainController.GeneralInformations.GetHashCode()
            If (mcolStreams IsNot Nothing) Then hash = hash Xor mcolStreams.GetHashCode()


            ' A missing entry comes back as Nothing, and a stored object of another type fails the
            ' TypeOf test, so both fall through to a full recalculation.
            Dim tmpResults = If(marrCache.GetValue(FUNCTION_NAME_COMPRESSOR, Name, hash), Nothing)
            If (TypeOf (tmpResults) Is CompressorResults) Then
                Dim results As CompressorResults = CType(tmpResults, CompressorResults)
                If (results IsNot Nothing) Then Return results
            End If

            ' No equipment found under the name leaves loComp Nothing, which ends in the empty
            ' result at the final Else.
            Dim loComp As Compressor = CType(marrEquipments.Find(Name), Compressor)
            Dim loCompResults As New CompressorResults


            If (loComp IsNot Nothing) Then
                If (loComp.CompressorResults IsNot Nothing) Then
                    ' The compressor's previous result object is reused. Fields this pass does not
                    ' overwrite, such as SavingPourcentageFract, carry over from earlier runs.
                    loCompResults = loComp.CompressorResults
                End If

                ' This one value has two meanings. For IsentropicEfficiency and BasedOnMotorSize
                ' it is divided by 100 into an efficiency fraction. For SpecificConsumption it is
                ' the target compared against MinSpecificConsumption.
                Dim lDblCurrents_Entropic_Eff As Decimal = loComp.Eff_Load.Value(SpecificConsumptionRefrigeration.Unit.BhpPerTR)
                Dim AverageLoadKw As New Decimal(0)
                Dim lDblLBDecimal As New Decimal(0)
                Dim lDblHBDecimal As New Decimal(0)
                Dim ldblUBDecimal As New Decimal(0)

                Dim ldblVoletXSA As New Decimal(0)
                Dim ldblSurfaceExchange As New Decimal(0)
                Dim ldblDeliveryTemperature As New Decimal(0)

                Dim ldblElectricityCost As New Decimal(0)
                Dim ldblElectricityCarbonEtendue As New Decimal(0)

                Dim ldblInputVapeurDecimal As New Decimal(0)
                Dim ldblSaturationLiquidTemp As New Decimal(0)
                Dim ldblOutputLiquidEnthalpyDecimal As New Decimal(0)
                Dim ldblTemperatureRefrigerantVapeurLiquide As New Decimal(0)
                Dim ldblOutputEnthalpyVapeurDecimal As New Decimal(0)
                Dim ldblInputEnthalpyCondenser As New Decimal(0)
                Dim ldblCapaciteRefrigerationEnergyRef As New Decimal(0)
                Dim ldblCapaciteRefrigerationItLiquideRecupe As New Decimal(0)
                Dim ldblHOilSortie As New Decimal(0)
                Dim ldblEnthalpieInitialeDecimal As New Decimal(0)
                Dim ldblCapaciteRefrigerationEnergyHuile As New Decimal(0)
                Dim ldblPourcentSurchauffeTempPrevue As New Decimal(0)
                Dim ldblTemperaturePrevueavantDetenteHuile As New Decimal(0)
                Dim ldblEnthalpieVariationHuileExpansion As New Decimal(0)
                Dim ldblVaporisationHuileTemperatureMoyenne As New Decimal(0)
                Dim ldblEnergyAvailable As New Decimal(0)
                Dim ldblMassFlowInjection As New Decimal(0)
                Try
                    ' Invalid inputs replace the stored results with an empty object, so stale
                    ' figures do not linger on the compressor.
                    If (Not loComp.AreInputValid()) Then
                        loComp.CompressorResults = New CompressorResults
                        Return New CompressorResults
                    End If

                    ' Resetting an invalid saving fraction to 0 makes the later factor (1 -
                    ' SavingPourcentageFract) equal 1, so cost and CO2 are then based on full
                    ' power usage.
                    If (Not IsValidNumber(loCompResults.SavingPourcentageFract)) Then
                        loCompResults.SavingPourcentageFract = 0D
                    End If
                    'Compressor Average Load
                    Dim load As Decimal = GetCompressorAverageLoad(CStr(Name))
                    ' The load is a percentage. For example, 75 percent of a 200 TR capacity gives
                    ' 150 TR. An invalid percentage gives Decimal.MaxValue as the refrigeration
                    ' load.
                    If (Not IsValidPercentage(load)) Then
                        ldblCapaciteRefrigerationEnergyRef = Decimal.MaxValue
                    Else
                        ldblCapaciteRefrigerationEnergyRef = (load / 100) * loComp.CompressorCapacity.Value(CoolingLoad.Unit.TonRefrigeration)
                    End If
                    AverageLoadKw = ldblCapaciteRefrigerationEnergyRef
                    'calculate evaporator pressure

                    lDblLBDecimal = loComp.SuctionPressure.Value(Pressure.Unit.psiG) + 14.7D
                    loCompResults.EvaporatorPressure = New Pressure(lDblLBDecimal +
                    loComp.PaSuctionLosses.Value(Pressure.Unit.psi), Pressure.Unit.psi)
                    'calculation for condensation pressure
                    ldblUBDecimal = loComp.CondenserPressure.Value(Pressure.Unit.psiG) + 14.7D
                    'calculation of temperature of delivery
                    ldblDeliveryTemperature = loComp.DischargeTemperature.Value(Temperature.Unit.Celsius)
                    'current BhpTR
                    lDblCurrents_Entropic_Eff = loComp.Eff_Load.Value(SpecificConsumptionRefrigeration.Unit.BhpPerTR)
                    ' Without general information the cost and carbon factors stay 0, so
                    ' ElectricityCost and ElectricityCO2Emissions come out as 0 further down.
                    If (mRefrigerationController IsNot Nothing AndAlso mRefrigerationController.MainController.GeneralInformations IsNot Nothing) Then
                        ' The factors come from the shared electricity fuel definition, in dollars
                        ' per kWh and kg per kWh. They are not read from the compressor.
                        ldblElectricityCost = Combustion.Fuel.Fuels.Electricity.Cost.Value(EnergyCost.EnergyUnit.DollarPerKiloWattHour)
                        ldblElectricityCarbonEtendue = Combustion.Fuel.Fuels.Electricity.CO2.Value(Co2Ratio.Co2RatioUnit.KiloPerKiloWattHour)
                    Else
                        ldblElectricityCost = 0
                        ldblElectricityCarbonEtendue = 0
                    End If
                    'calculation the temperature saturation
                    loCompResults.Tsat_evaporator = New Temperature(RefrigerantProperties.Calculate(loComp.Refrigerant,
                                                    Gas.KnownProperties.Pressure, loCompResults.EvaporatorPressure.Value(Pressure.Unit.psi), 0D, Gas.ThermoDynamicProperty.Temperature),
                                                    Temperature.Unit.Celsius)
                    'calculation evaporator Temperature
                    ldblVaporisationHuileTemperatureMoyenne = loCompResults.Tsat_evaporator.Value(Temperature.Unit.Celsius) + loComp.EvaporatorSuperheat.Value(Temperature.Unit.Celsius)

                    '--------- Prepare from table -------
                    loCompResults.H_EvaporatorGas = RefrigerantProperties.Calculate(loComp.Refrigerant, Gas.KnownProperties.Temperature,
                                                 loCompResults.EvaporatorPressure.Value(Pressure.Unit.psi), ldblVaporisationHuileTemperatureMoyenne, Gas.ThermoDynamicProperty.Enthalpy)
                    'calculation of the table
                    ldblInputVapeurDecimal = loCompResults.H_EvaporatorGas


                    ' This is the saturated vapour enthalpy at the evaporator pressure, looked up
                    ' by pressure with 0 as the second value.
                    loCompResults.H_EvaporatorSatGas = RefrigerantProperties.Calculate(loComp.Refrigerant, Gas.KnownProperties.Pressure, loCompResults.EvaporatorPressure.Value(Pressure.Unit.psi), 0D, Gas.ThermoDynamicProperty.Enthalpy)
                    ' The evaporator gas enthalpy is turned back into a superheat temperature.
                    ' This lookup uses the suction pressure without losses, not
                    ' EvaporatorPressure.
                    ldblTemperatureRefrigerantVapeurLiquide = RefrigerantProperties.Calculate(loComp.Refrigerant,
                                                Gas.KnownProperties.Enthalpy, lDblLBDecimal, ldblInputVapeurDecimal, Gas.ThermoDynamicProperty.SuperheatTemperature)

                    ' The suction gas temperature T1 adds heat ingress to that temperature. For
                    ' example, -10 °C plus 3 °C gives -7 °C.
                    loCompResults.T1_Gas = New Temperature(ldblTemperatureRefrigerantVapeurLiquide + loComp.HeatIngress.Value(DeltaTemperature.Unit.Celsius), Temperature.Unit.Celsius)
                    ' Despite the Liquid in its name, this is a gas-phase enthalpy at T1 and
                    ' suction pressure. It is passed to the solvers as the suction state enthalpy.
                    ldblOutputLiquidEnthalpyDecimal = RefrigerantProperties.Calculate(loComp.Refrigerant,
                                               Gas.KnownProperties.Temperature, lDblLBDecimal, loCompResults.T1_Gas.Value(Temperature.Unit.Celsius), Gas.ThermoDynamicProperty.Enthalpy)
                    'calculation saturation liquid temperature
                    ldblSaturationLiquidTemp = RefrigerantProperties.Calculate(loComp.Refrigerant,
                                Gas.KnownProperties.Pressure, lDblLBDecimal, 0D, Gas.ThermoDynamicProperty.Temperature)
                    ' The liquid enthalpy is taken at the saturation temperature, using suction
                    ' pressure minus suction losses. EvaporatorPressure, by contrast, adds those
                    ' losses.
                    loCompResults.H_EvaporatorLiquid = RefrigerantProperties.Calculate(loComp.Refrigerant,
                                    Liquid.KnownProperties.Temperature, lDblLBDecimal - loComp.PaSuctionLosses.Value(Pressure.Unit.psi),
                                    ldblSaturationLiquidTemp, Liquid.ThermoDynamicProperty.Enthalpy)
                    ' This variable holds the gas entropy at T1, despite its name. Every solver
                    ' call below receives it as the suction entropy.
                    ldblOutputEnthalpyVapeurDecimal = RefrigerantProperties.Calculate(loComp.Refrigerant,
                               Gas.KnownProperties.Temperature, lDblLBDecimal, loCompResults.T1_Gas.Value(Temperature.Unit.Celsius), Gas.ThermoDynamicProperty.Entropy)

                    'Calculation Entropic efficiency below and Above 
                    If (loComp.CalculationMethod = CompressorEfficiencyCalculation.SpecificConsumption) Then
                        ldblVoletXSA = 1
                    Else
                        ' An entry of 72 gives 0.72. Anything above 100 percent cannot be a valid
                        ' efficiency, so an empty result is stored and returned.
                        ldblVoletXSA = lDblCurrents_Entropic_Eff / 100
                        If (ldblVoletXSA > 1) Then
                            loComp.CompressorResults = New CompressorResults()
                            Return New CompressorResults()
                        End If
                    End If


                    ' Motor-size mode can rewrite the compressor's own inputs, and the two room
                    ' flags decide which ones.
                    If (loComp.CalculationMethod = CompressorEfficiencyCalculation.BasedOnMotorSize) Then
                        If (mboolCanModifyCompressorCapacity) Then
                            loComp.AverageLoad = 100
                            ' The capacity is searched between 0 and five times the motor size in
                            ' horsepower, so a 100 HP motor gives a bracket of 0 to 500. The
                            ' search runs at an average load forced to 100.
                            loComp.CompressorCapacity = New CoolingLoad(
                            CType(zBrent_CompressorCapacity(loComp, loCompResults, 0, 5 * loComp.MotorSize.Value(CoolingLoad.Unit.HorsePower), ldblOutputEnthalpyVapeurDecimal, ldblUBDecimal + loComp.PaDischLosses.Value(Pressure.Unit.psi), lDblHBDecimal, ldblOutputLiquidEnthalpyDecimal, ldblMassFlowInjection), Decimal), CoolingLoad.Unit.TonRefrigeration)
                            ldblCapaciteRefrigerationEnergyRef = loComp.CompressorCapacity.Value(CoolingLoad.Unit.TonRefrigeration)
                            ' GetCompressorAverageLoad is read again here because AverageLoad has
                            ' just been changed on the compressor.
                            AverageLoadKw = (loComp.CompressorCapacity.Value(CoolingLoad.Unit.TonRefrigeration) * GetCompressorAverageLoad(Name)) / 100
                        End If

                        ' When both flags are set, capacity is solved at 100 percent first. The
                        ' load read at the start is then restored and the average load in TR
                        ' recomputed from the new capacity.
                        If (mboolCanModifyAverageLoad) Then
                            loComp.AverageLoad = load
                            AverageLoadKw = (loComp.CompressorCapacity.Value(CoolingLoad.Unit.TonRefrigeration) * GetCompressorAverageLoad(Name)) / 100
                        End If
                    End If

                    If (loComp.CalculationMethod = CompressorEfficiencyCalculation.SpecificConsumption) Then
                        ldblVoletXSA = zBrent_IsentropicEfficiency(loComp, loCompResults, 0.05D, 1, ldblOutputEnthalpyVapeurDecimal, ldblUBDecimal + loComp.PaDischLosses.Value(Pressure.Unit.psi), lDblHBDecimal, ldblOutputLiquidEnthalpyDecimal, AverageLoadKw, ldblMassFlowInjection)
                    ElseIf (loComp.CalculationMethod = CompressorEfficiencyCalculation.IsentropicEfficiency) Or (loComp.CalculationMethod = CompressorEfficiencyCalculation.BasedOnMotorSize) Then
                        ' With the efficiency known, this call works forward. M_refri, H2_Losses,
                        ' H3_RC, T2, CompressorPowerUsage and MinSpecificConsumption, read below,
                        ' are not set earlier in this method. They therefore come from these calls
                        ' or from the reused result object.
                        SpecificConsumption(loComp, loCompResults, ldblVoletXSA, ldblOutputEnthalpyVapeurDecimal, ldblUBDecimal + loComp.PaDischLosses.Value(Pressure.Unit.psi), lDblHBDecimal, ldblOutputLiquidEnthalpyDecimal, AverageLoadKw, ldblMassFlowInjection)
                    End If

                    ' The check allows a tolerance of 0.01 percent. For example, an entered 1.00
                    ' gives a threshold of 1.0001, and a minimum of 1.02 exceeds it. When that
                    ' happens, power usage is zeroed and the result is returned uncached, skipping
                    ' the heat balance.
                    If (CDbl(loCompResults.MinSpecificConsumption) > CDbl(lDblCurrents_Entropic_Eff) + 0.0001 * CDbl(lDblCurrents_Entropic_Eff)) And
                    (loComp.CalculationMethod = CompressorEfficiencyCalculation.SpecificConsumption) Then
                        loCompResults.CompressorPowerUsage = 0
                        loComp.CompressorResults = loCompResults
                        Return loCompResults

                    End If

                    ' The condensing temperature is taken at absolute condenser pressure without
                    ' discharge losses.
                    loCompResults.CondensingTemperature = RefrigerantProperties.Calculate(loComp.Refrigerant, Gas.KnownProperties.Pressure, ldblUBDecimal, 0, Gas.ThermoDynamicProperty.Temperature)

                    ldblInputEnthalpyCondenser = RefrigerantProperties.Calculate(loComp.Refrigerant, Gas.KnownProperties.Temperature,
                                                ldblUBDecimal, loCompResults.CondensingTemperature, Gas.ThermoDynamicProperty.Enthalpy)
                    ldblEnthalpieInitialeDecimal = RefrigerantProperties.Calculate(loComp.Refrigerant, Liquid.KnownProperties.Temperature,
                                                ldblUBDecimal, loCompResults.CondensingTemperature, Liquid.ThermoDynamicProperty.Enthalpy)


                    ' Reciprocating machines have no oil heat recovery. All available energy is
                    ' charged to the refrigerant, using M_refri.
                    If loComp.CompressorType = CompressorType.Reciprocating Then
                        loCompResults.EnergyAvailableFromOil = Nothing
                        loCompResults.EnergyAvailableFromRefrigerant = (loCompResults.H2_Losses - ldblInputEnthalpyCondenser) * loCompResults.M_refri
                        If (loCompResults.CompressorPowerUsage > 0) And (IsValidDenominator(loCompResults.CompressorPowerUsage) = True) Then
                            ' For example, 100 TR times 4.72 times 0.746 gives 352.112. Divided by
                            ' a power usage of 100, that is a COP of about 3.52. The guard
                            ' requires positive usage as well as a valid denominator.
                            loCompResults.SystemCOP = (AverageLoadKw * 4.72D * 0.746D) / loCompResults.CompressorPowerUsage
                        End If

                        loCompResults.EnergyCondensingTemperature = loCompResults.M_refri * (ldblInputEnthalpyCondenser - loCompResults.H3_RC)

                        ldblCapaciteRefrigerationItLiquideRecupe = loCompResults.M_refri * (ldblInputEnthalpyCondenser - ldblEnthalpieInitialeDecimal)

                        ' MotorEff is a percentage, so 90 becomes 0.9. Shaft usage of 45 then
                        ' gives an electrical CompressorPower of 50.
                        If IsValidDenominator(loComp.MotorEff / 100) Then
                            loCompResults.CompressorPower = loCompResults.CompressorPowerUsage / (loComp.MotorEff / 100)

                            Dim res As Object
                            res = loCompResults.CompressorPowerUsage * (Decimal.One - loCompResults.SavingPourcentageFract)
                            loCompResults.ElectricityCost = (((res / (loComp.MotorEff / 100)) * loComp.OperatingHours) * ldblElectricityCost)
                            loCompResults.ElectricityCO2Emissions = (((res / (loComp.MotorEff / 100)) * loComp.OperatingHours) * ldblElectricityCarbonEtendue)
                        End If
                        loCompResults.ElectricityCost = loCompResults.ElectricityCost / 1000
                        loCompResults.EnergyTotalAvailableRefrigerant = ldblCapaciteRefrigerationItLiquideRecupe +
                                                                                        loCompResults.EnergyAvailableFromRefrigerant
                    End If ' fin reciprocating

                    ' Screw compressors split into liquid-injection cooling and the other oil
                    ' cooling types.
                    If (loComp.CompressorType = CompressorType.SingleScrew) Or (loComp.CompressorType = CompressorType.TwinScrew) Then

                        If (loComp.Oil_Cooling = OilcoolingType.LiquidInjection) Then
                            loCompResults.EnergyAvailableFromRefrigerant = (loCompResults.H2_Screw - ldblInputEnthalpyCondenser) * ldblMassFlowInjection
                            ' Unlike the reciprocating branch, only the denominator check guards
                            ' the COP here, not a positive sign.
                            If IsValidDenominator(loCompResults.CompressorPowerUsage) = True Then
                                loCompResults.SystemCOP = (AverageLoadKw * 4.72D * 0.746D) / loCompResults.CompressorPowerUsage
                            End If

                            loCompResults.EnergyCondensingTemperature = ldblMassFlowInjection * (ldblInputEnthalpyCondenser - loCompResults.H3_RC)
                            ldblCapaciteRefrigerationItLiquideRecupe = ldblMassFlowInjection * (ldblInputEnthalpyCondenser - ldblEnthalpieInitialeDecimal)

                            If IsValidDenominator(loComp.MotorEff / 100) = True Then
                                loCompResults.CompressorPower = loCompResults.CompressorPowerUsage / (loComp.MotorEff / 100)
                                Dim res As Object
                                res = loCompResults.CompressorPowerUsage * (Decimal.One - loCompResults.SavingPourcentageFract)
                                ' Dividing by motor efficiency after multiplying gives the same
                                ' value as the reciprocating formula.
                                loCompResults.ElectricityCost = ((res * loComp.OperatingHours) * ldblElectricityCost) / (loComp.MotorEff / 100)
                                loCompResults.ElectricityCO2Emissions = ((res * loComp.OperatingHours) * ldblElectricityCarbonEtendue) / (loComp.MotorEff / 100)
                            End If
                            loCompResults.ElectricityCost = loCompResults.ElectricityCost / CDec(1000)
                            loCompResults.EnergyAvailableFromOil = Nothing
                            loCompResults.EnergyTotalAvailableRefrigerant = ldblCapaciteRefrigerationItLiquideRecupe + loCompResults.EnergyAvailableFromRefrigerant

                        Else
                            ' H2_Losses is the enthalpy at the T2 discharge state, and H2_Screw is
                            ' the enthalpy at the measured discharge temperature. Both use
                            ' condenser pressure plus discharge losses, and their difference is
                            ' the heat the oil must carry.
                            loCompResults.H2_Losses = RefrigerantProperties.Calculate(loComp.Refrigerant, Gas.KnownProperties.Temperature,
                                    (ldblUBDecimal + loComp.PaDischLosses.Value(Pressure.Unit.psi)),
                                 loCompResults.T2, Gas.ThermoDynamicProperty.Enthalpy)
                            loCompResults.H2_Screw = RefrigerantProperties.Calculate(loComp.Refrigerant, Gas.KnownProperties.Temperature,
                                    (ldblUBDecimal + loComp.PaDischLosses.Value(Pressure.Unit.psi)),
                                                 ldblDeliveryTemperature, Gas.ThermoDynamicProperty.Enthalpy)
                            ' Despite its name, ldblSurfaceExchange holds the oil specific heat in
                            ' kJ/kg°C. It serves as cp in every oil mass and energy formula below.
                            ldblSurfaceExchange = SpecificHeat.GenerateOilCP().Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                            ldblEnergyAvailable = (loCompResults.H2_Losses - loCompResults.H2_Screw) * loCompResults.M_refri
                            ldblCapaciteRefrigerationEnergyHuile = (loCompResults.H2_Losses - ldblInputEnthalpyCondenser) * loCompResults.M_refri
                            If (IsValidDenominator(ldblSurfaceExchange) And
                               IsValidDenominator(ldblDeliveryTemperature - loComp.OilReturnTemperature.Value(Temperature.Unit.Celsius))) Then
                                ' Oil mass flow is the oil heat divided by cp and by the oil
                                ' temperature rise. For example, 100 / 2 / (80 - 50) gives about
                                ' 1.667. The guard skips the update when cp or the temperature
                                ' rise is zero.
                                loCompResults.M_Oil = ((ldblEnergyAvailable / ldblSurfaceExchange) / (ldblDeliveryTemperature - loComp.OilReturnTemperature.Value(Temperature.Unit.Celsius)))
                            End If

                            If (IsValidDenominator(ldblCapaciteRefrigerationEnergyHuile)) Then
                                ' This ratio compares the oil heat with the total desuperheat to
                                ' the condenser inlet. If the denominator is invalid it stays 0.
                                ldblPourcentSurchauffeTempPrevue = ldblEnergyAvailable / ldblCapaciteRefrigerationEnergyHuile
                            End If

                            ' The ratio picks a temperature offset from a step table. For example,
                            ' 0.2 falls in the band above 0.15 and up to 0.25, giving 1.4. A ratio
                            ' of 0 or below, including the default, gives 3.5, and anything above
                            ' 0.42 gives 0.
                            If (CDbl(ldblPourcentSurchauffeTempPrevue) <= 0.05) Then
                                ldblHOilSortie = 3.5D
                            ElseIf CDbl(ldblPourcentSurchauffeTempPrevue) > 0.05 And CDbl(ldblPourcentSurchauffeTempPrevue) <= 0.1 Then
                                ldblHOilSortie = 2.5D
                            ElseIf CDbl(ldblPourcentSurchauffeTempPrevue) > 0.1 And CDbl(ldblPourcentSurchauffeTempPrevue) <= 0.15 Then
                                ldblHOilSortie = 1.9D
                            ElseIf CDbl(ldblPourcentSurchauffeTempPrevue) > 0.15 And CDbl(ldblPourcentSurchauffeTempPrevue) <= 0.25 Then
                                ldblHOilSortie = 1.4D
                            ElseIf CDbl(ldblPourcentSurchauffeTempPrevue) > 0.25 And CDbl(ldblPourcentSurchauffeTempPrevue) <= 0.35 Then
                                ldblHOilSortie = 0.9D
                            ElseIf CDbl(ldblPourcentSurchauffeTempPrevue) > 0.35 And CDbl(ldblPourcentSurchauffeTempPrevue) <= 0.42 Then
                                ldblHOilSortie = 0.25D
                            ElseIf CDbl(ldblPourcentSurchauffeTempPrevue) > 0.42 Then
                                ldblHOilSortie = 0D
                            End If
                            ' For example, a delivery temperature of 80 °C with an offset of 1.4
                            ' gives an expected oil temperature of 81.4 °C before expansion.
                            ldblTemperaturePrevueavantDetenteHuile = ldblDeliveryTemperature + (ldblHOilSortie)

                            ldblEnthalpieVariationHuileExpansion = loCompResults.M_Oil * ldblSurfaceExchange * (ldblTemperaturePrevueavantDetenteHuile - loComp.OilReturnTemperature.Value(Temperature.Unit.Celsius))

                            If IsValidDenominator(loCompResults.M_refri) Then
                                ' The oil heat is removed from the refrigerant's H2_Losses energy
                                ' and the remainder spread back over M_refri, which lowers
                                ' H2_Screw. A zero M_refri keeps the earlier H2_Screw.
                                loCompResults.H2_Screw = ((loCompResults.M_refri * loCompResults.H2_Losses) - ldblEnthalpieVariationHuileExpansion) / loCompResults.M_refri
                            End If

                            loCompResults.EnergyAvailableFromOil = loCompResults.M_refri * (loCompResults.H2_Losses - loCompResults.H2_Screw)

                            If IsValidDenominator(ldblSurfaceExchange) And
                            IsValidDenominator(ldblDeliveryTemperature - loComp.OilReturnTemperature.Value(Temperature.Unit.Celsius)) Then
                                loCompResults.M_Oil = ((loCompResults.EnergyAvailableFromOil / ldblSurfaceExchange) / (ldblDeliveryTemperature - loComp.OilReturnTemperature.Value(Temperature.Unit.Celsius)))
                            End If

                            If (IsValidDenominator(ldblCapaciteRefrigerationEnergyHuile)) Then
                                ldblPourcentSurchauffeTempPrevue = loCompResults.EnergyAvailableFromOil / ldblCapaciteRefrigerationEnergyHuile
                            End If

                            ' The refrigerant's share is what remains between the corrected
                            ' discharge enthalpy and the condenser inlet enthalpy.
                            loCompResults.EnergyAvailableFromRefrigerant = (loCompResults.H2_Screw - ldblInputEnthalpyCondenser) * loCompResults.M_refri
                            If (IsValidDenominator(loCompResults.CompressorPowerUsage) = True) Then
                                loCompResults.SystemCOP = (AverageLoadKw * 4.72D * 0.746D) / loCompResults.CompressorPowerUsage
                            End If


                            ' With thermosiphon cooling the oil heat is also rejected at
                            ' condensing temperature, so it is added to that load. Other types
                            ' count only the refrigerant term.
                            If (loComp.Oil_Cooling = OilcoolingType.Thermosiphon) Then
                                loCompResults.EnergyCondensingTemperature = (loCompResults.M_refri * (ldblInputEnthalpyCondenser - loCompResults.H3_RC)) + loCompResults.EnergyAvailableFromOil
                            Else
                                loCompResults.EnergyCondensingTemperature = loCompResults.M_refri * (ldblInputEnthalpyCondenser - loCompResults.H3_RC)
                            End If


                            ldblCapaciteRefrigerationItLiquideRecupe = loCompResults.M_refri * (ldblInputEnthalpyCondenser - ldblEnthalpieInitialeDecimal)
                            loCompResults.EnergyTotalAvailableRefrigerant = ldblCapaciteRefrigerationItLiquideRecupe + loCompResults.EnergyAvailableFromRefrigerant

                            ' Cost and emissions use the same formula as the liquid-injection
                            ' branch, guarded by a valid motor efficiency.
                            If IsValidDenominator(loComp.MotorEff / 100) Then

                                loCompResults.CompressorPower = loCompResults.CompressorPowerUsage / (loComp.MotorEff / 100)
                                Dim res As Object
                                res = loCompResults.CompressorPowerUsage * (Decimal.One - loCompResults.SavingPourcentageFract)
                                loCompResults.ElectricityCost = ((res * loComp.OperatingHours) * ldblElectricityCost) / (loComp.MotorEff / 100)
                                loCompResults.ElectricityCO2Emissions = ((res * loComp.OperatingHours) * ldblElectricityCarbonEtendue) / (loComp.MotorEff / 100)
                            End If
                            loCompResults.ElectricityCost = loCompResults.ElectricityCost / CDec(1000)

                        End If
                    End If

                    ' The common outputs below are filled for every compressor type. The cooling
                    ' load is stored in tons of refrigeration.
                    loCompResults.Cooling_Load = New CoolingLoad(AverageLoadKw, CoolingLoad.Unit.TonRefrigeration)
                    ' Stored pressures are absolute and exclude both suction and discharge losses.
                    loCompResults.P1_RC = lDblLBDecimal
                    loCompResults.P2_RC = ldblUBDecimal
                    loCompResults.Aver_dish_temp = ldblDeliveryTemperature
                    ' Both maximum temperatures are set 5 °C below the discharge temperature.
                    loCompResults.MaxTemperatureRefrigerant = loComp.DischargeTemperature.Value(Temperature.Unit.Celsius) - 5
                    loCompResults.MaxTemperatureOil = loComp.DischargeTemperature.Value(Temperature.Unit.Celsius) - 5
                    ' Results go on the compressor before the cache, so later reads of
                    ' loComp.CompressorResults see this pass.
                    loComp.CompressorResults = loCompResults
                    ' The key is rebuilt after the calculation, so the stored entry matches what
                    ' the next call computes while that state stays unchanged.
                    hash = GetHashCode()
                    If (mRefrigerationController IsNot Nothing) Then hash = hash Xor mRefrigerationController.MainController.GeneralInformations.GetHashCode()
                    If (mcolStreams IsNot Nothing) Then hash = hash Xor mcolStreams.GetHashCode()
                    marrCache.SetValue(FUNCTION_NAME_COMPRESSOR, Name, hash, loCompResults)
                    ' Assigning to the function name sets the return value, and execution leaves
                    ' at End Function.
                    CompressorCalculus = loCompResults
                Catch ex As Exception
                    ' Any exception marks the compressor invalid and replaces its stored results
                    ' with an empty object. Nothing is cached, so the next call recalculates.
                    loComp.IsValid = False
                    loComp.CompressorResults = New CompressorResults()
                    Return New CompressorResults()
                End Try
            Else
                ' When no compressor matches the name, nothing is stored anywhere and an empty
                ' result is returned.
                Return New CompressorResults()
            End If
        End Function

    End Class
End Namespace
