#Region "Option Statements"

Option Explicit On
Option Infer On

#End Region

#Region "Imports Statements"

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer_System
Imports GalviNor.Integration.Framework.Boiler_Room.WaterHeater_System
Imports GalviNor.Combustion
Imports GalviNor.Combustion.Fuel
Imports AirSteam
Imports GalviNor.Integration
Imports GalviNor.Integration.Framework.Boiler_Room.Compressor_System.BaseCompressor_System
Imports GalviNor.Integration.Framework.BaseFramework.Interfaces

#End Region

Namespace Boiler_Room.Boilerroom_System
    Partial Public Class Boilerroom
        Inherits BaseEquipmentRoom

#Region "Functions (public)"

#Region "Economizers"

        ''' <summary>
        ''' Returns the exitant fluegas temperature for the selected boiler. 
        ''' If there is at least 1 economizer present by series, 
        ''' this function will wait until the final economizer calculated 
        ''' to get the fluegas temperature else it will return the boiler's own 
        ''' calculated fluegas temperature.
        ''' </summary>
        ''' <param name="Boiler">The boiler we want to get the exitant fluegas temperature</param>
        ''' <param name="IsProposed">Boolean to use Proposed or Reference information</param>
        ''' <returns>Returns a Temperature object</returns>
        Public Function FlueGasTemperature(ByVal Boiler As IBoiler, ByVal IsProposed As Boolean) As Temperature

            ' Every failure path in this function returns -1, and exceptions are caught below, so
            ' callers must test for -1.
            If Boiler Is Nothing Then
                Return New Temperature(-1)

            ElseIf Not Boiler.IsValid Then ' Missing information
                Return New Temperature(-1)

            Else
                Try

                    'If no Econ, Tgc = boiler own TGF
                    If IsNullOrEmptyString(Boiler.EconomizerName) Then
                        ' With no economizer in series, the boiler's own final flue gas
                        ' temperature is the exit temperature.
                        Return New Temperature(Boiler.Combustion.FlueGasFinalTemperature)
                    End If

                    Dim objEconomizer As IEconomizer = Nothing
                    Dim objNextEconomizer As IEconomizer = Nothing

                    objEconomizer = Economizers.Find(Boiler.EconomizerName)
                    objNextEconomizer = Economizers.Find(objEconomizer.EconomizerName)

                    Dim sortedFlueGasProperties As SortedList(Of Integer, FlueGasProperties) = Nothing

                    If objEconomizer Is Nothing Then
                        Return New Temperature(-1)
                    Else

                        ' Get the last economizer in the chain
                        Do While Not objEconomizer Is Nothing
                            ' Each economizer names the next one in series. When Find returns
                            ' Nothing, objNextEconomizer holds the last link. The chain must end
                            ' in a name that finds nothing, otherwise this loop does not stop.
                            objNextEconomizer = objEconomizer
                            objEconomizer = Economizers.Find(objNextEconomizer.EconomizerName)
                        Loop

                        ' Getting the fluegas properties
                        sortedFlueGasProperties = CondensingEconomizerCalculateFluegasProperties(objNextEconomizer, IsProposed, False)

                        ' get the last item in the FluegasProperties List
                        Return New Temperature(sortedFlueGasProperties.Item(sortedFlueGasProperties.Count - 1).GasTemperature)

                    End If

                Catch ex As Exception
                    ' The exception is recorded and -1 is returned instead of rethrowing.
                    ExceptionAppend(ex)
                    Return New Temperature(-1)
                End Try
            End If

        End Function

#End Region

#Region "Emissions"

        ''' <summary>
        ''' Annual boiler CO2 in metric tons per year. It returns -1 for a Nothing or invalid
        ''' boiler, for any invalid factor, or when an exception is caught.
        ''' </summary>
        Public Function BoilerAnnualCO2Emissions(ByVal Boiler As IBoiler, ByVal IsProposed As Boolean) As MassFlow

            If Boiler Is Nothing Then
                Return New MassFlow(-1, MassFlow.Unit.MetricTonPerYear)

            ElseIf Not Boiler.IsValid Then
                Return New MassFlow(-1, MassFlow.Unit.MetricTonPerYear)

            Else
                Try

                    Dim tmpCO2EmissionPerYear As Decimal = 0

                    If Boiler.IsUsingCombustion Then

                        Dim boilerFuelProperties As FuelProperties = Boiler.Fuel.Properties

#Disable Warning BC42016 ' Conversion implicite de "Decimal" en "MetricTonPerYear".
#Disable Warning BC42016 ' Conversion implicite de "Decimal" en "MetricTonPerHour".
                        ' The CO2 flow is used as a mass ratio of CO2 to fuel. Ratio × fuel t/h ×
                        ' hours gives t/year, e.g. 2.75 × 0.5 t/h × 8000 h = 11000 t/year.
                        Dim tmpCO2MassFlow As Decimal = Boiler.Combustion.Fluegas.CO2MassFlow
                        Dim tmpBoilerFuelFlow As Decimal = BoilerFuelFlow(Boiler, IsProposed).Value(MassFlow.Unit.MetricTonPerHour)
                        Dim tmpHrsOfOperation As Decimal = Boiler.OperatingHours

                        If UtilModule.AreValidNumbers(tmpCO2MassFlow, tmpBoilerFuelFlow, tmpHrsOfOperation) Then
                            tmpCO2EmissionPerYear = tmpCO2MassFlow * tmpBoilerFuelFlow * tmpHrsOfOperation
                        Else
                            tmpCO2EmissionPerYear = -1
                        End If

                    Else

                        ' The electric branch multiplies the flow value read in kg/s by the grid
                        ' ratio in kg/kWh and the hours, then divides by 1000 to get tons. For
                        ' example, 100 × 0.5 × 8000 / 1000 = 400 t/year.
                        Dim tmpBoilerFuelFlow As Decimal = BoilerFuelFlow(Boiler, IsProposed).Value(MassFlow.Unit.KiloPerSecond)
                        Dim tmpHrsOfOperation As Decimal = Boiler.OperatingHours
                        Dim tmpElectricityEmissionsRatio As Decimal = mobjController.GeneralInformations.ElectricityCO2EmissionRatio.Value(Co2Ratio.Co2RatioUnit.KiloPerKiloWattHour)

                        If UtilModule.AreValidNumbers(tmpElectricityEmissionsRatio, tmpBoilerFuelFlow, tmpHrsOfOperation) Then
                            tmpCO2EmissionPerYear = tmpElectricityEmissionsRatio * tmpBoilerFuelFlow * tmpHrsOfOperation / 1000
                        Else
                            tmpCO2EmissionPerYear = -1
                        End If

                    End If

                    'Tons of CO2 per year
                    Return New MassFlow(tmpCO2EmissionPerYear, MassFlow.Unit.MetricTonPerYear)

#Enable Warning BC42016 ' Conversion implicite de "Decimal" en "MetricTonPerYear".
#Enable Warning BC42016 ' Conversion implicite de "Decimal" en "MetricTonPerHour".
                Catch ex As Exception
                    ExceptionAppend(ex)
                    Return New MassFlow(-1, MassFlow.Unit.MetricTonPerYear)
                End Try
            End If

        End Function

        ''' <summary>
        ''' Annual water heater CO2 in metric tons per year. It returns -1 under the same conditions
        ''' as the boiler version.
        ''' </summary>
        Public Function WaterHeaterAnnualCO2Emissions(ByVal Heater As IWaterHeater) As MassFlow

            If Heater Is Nothing Then
                Return New MassFlow(-1, MassFlow.Unit.MetricTonPerYear)

            ElseIf Not Heater.IsValid Then
                Return New MassFlow(-1, MassFlow.Unit.MetricTonPerYear)

            Else
                Try

                    Dim tmpCO2EmissionPerYear As Decimal = 0

                    If Heater.IsUsingCombustion Then

                        Dim boilerFuelProperties As FuelProperties = Heater.Fuel.Properties

#Disable Warning BC42016 ' Conversion implicite de "Decimal" en "MetricTonPerYear".
#Disable Warning BC42016 ' Conversion implicite de "Decimal" en "MetricTonPerHour".
                        ' This uses the same mass-ratio product as the boiler: CO2 per unit of
                        ' fuel × fuel t/h × operating hours = t/year.
                        Dim tmpCO2MassFlow As Decimal = Heater.Combustion.Fluegas.CO2MassFlow
                        Dim tmpBoilerFuelFlow As Decimal = WaterHeaterFuelFlow(Heater).Value(MassFlow.Unit.MetricTonPerHour)
                        Dim tmpHrsOfOperation As Decimal = Heater.OperatingHours

                        If UtilModule.AreValidNumbers(tmpCO2MassFlow, tmpBoilerFuelFlow, tmpHrsOfOperation) Then
                            tmpCO2EmissionPerYear = tmpCO2MassFlow * tmpBoilerFuelFlow * tmpHrsOfOperation
                        Else
                            tmpCO2EmissionPerYear = -1
                        End If

                    Else

                        Dim tmpBoilerFuelFlow As Decimal = WaterHeaterFuelFlow(Heater).Value(MassFlow.Unit.KiloPerSecond)
                        Dim tmpHrsOfOperation As Decimal = Heater.OperatingHours / 8760 'convert hours to years
                        Dim tmpElectricityCostperKW As Decimal = Fuels.Electricity.Cost.Value(EnergyCost.EnergyUnit.DollarPerKiloWattHour)

                        If UtilModule.AreValidNumbers(tmpElectricityCostperKW, tmpBoilerFuelFlow, tmpHrsOfOperation) Then
                            tmpCO2EmissionPerYear = tmpElectricityCostperKW * tmpBoilerFuelFlow * tmpHrsOfOperation
                        Else
                            tmpCO2EmissionPerYear = -1
                        End If

                    End If

                    'Tons of CO2 per year
                    Return New MassFlow(tmpCO2EmissionPerYear, MassFlow.Unit.MetricTonPerYear)

#Enable Warning BC42016 ' Conversion implicite de "Decimal" en "MetricTonPerYear".
#Enable Warning BC42016 ' Conversion implicite de "Decimal" en "MetricTonPerHour".
                Catch ex As Exception
                    ExceptionAppend(ex)
                    Return New MassFlow(-1, MassFlow.Unit.MetricTonPerYear)
                End Try
            End If

        End Function

        ''' <summary>Calculates yearly CO2 emmisions for a Waterheater</summary>
        Public Function WaterheaterCO2Emissions(ByVal Heater As IWaterHeater) As MassFlow

            ' Failures come back in the base unit, while a successful result is in t/year.
            If Heater Is Nothing Then
                Return New MassFlow(-1, MassFlow.Unit.BaseUnit)

            ElseIf Not Heater.IsValid Then
                Return New MassFlow(-1, MassFlow.Unit.BaseUnit)

            ElseIf Not UtilModule.IsValidNumber(Heater.OperatingHours) Then
                Return New MassFlow(-1, MassFlow.Unit.BaseUnit)
            Else

                Try
                    ' No combustion check is made, so every heater goes through
                    ' Combustion.Fluegas. Any exception falls to the -1 result below.
                    Dim co2Mass As Decimal = Heater.Combustion.Fluegas.CO2MassFlow * WaterHeaterFuelFlow(Heater).Value(MassFlow.Unit.MetricTonPerHour) * Heater.OperatingHours
                    Return New MassFlow(co2Mass, MassFlow.Unit.MetricTonPerYear)
                Catch ex As Exception
                    ExceptionAppend(ex)
                    Return New MassFlow(-1, MassFlow.Unit.BaseUnit)
                End Try
            End If

        End Function

#End Region

#Region "Fuel"

        Public Function WaterHeaterFuelFlow(ByVal Heater As IWaterHeater) As MassFlow

            ' Getting the fuel energy content

            Dim tmpHeatFlow As HeatLoad = WaterheaterFuelEnergy(Heater)

            ' Getting the mass fuel flow

            Dim tmpFuelFlow As Decimal = -1
            ' And evaluates both sides, so the HHV is always read here, even when the heat flow is
            ' invalid.
            If UnitUtil.IsValidNumber(tmpHeatFlow) And UtilModule.IsValidDenominator(Heater.Combustion.Efficiency.HHV.Value(LatentHeat.Unit.KiloJouleKilo)) Then
#Disable Warning BC42016 ' Conversion implicite de "Decimal" en "KiloPerSecond".
                ' kW divided by kJ/kg gives kg/s. For example, 500 kW / 50000 kJ/kg = 0.01 kg/s.
                ' If either check fails, the flow stays -1.
                tmpFuelFlow = tmpHeatFlow.Value(HeatLoad.Unit.KiloWatt) / Heater.Combustion.Efficiency.HHV.Value(LatentHeat.Unit.KiloJouleKilo)
#Enable Warning BC42016 ' Conversion implicite de "Decimal" en "KiloPerSecond".
            End If

            Return New MassFlow(tmpFuelFlow, MassFlow.Unit.KiloPerSecond)

        End Function

        ''' <summary>
        ''' Returns the burned heat flow in a water heater. 
        ''' </summary>
        ''' <param name="Heater">The water heater object for which we are calculating the flow</param>
        ''' <returns></returns>
        Public Function WaterheaterFuelEnergy(ByRef Heater As IWaterHeater) As HeatLoad

            If Heater Is Nothing Then
                Return New HeatLoad(-1, HeatLoad.Unit.BaseUnit)

            Else

                Dim heaterFlow As Decimal = Heater.Flow.Value(MassFlow.Unit.KiloPerSecond)
                Dim enthalpyOut As Decimal = 0
                Dim enthalpyReturn As Decimal = 0

                ' Calculating the combustion property ratios
                Heater.Combustion.RatioRayonnement = Heater.CalculateRadiationLosses()
                ' Calling this overwrites the heater's combustion ratios, with radiation losses
                ' recalculated and atomization forced to zero. The efficiency, HHV and
                ' condensed-water ratio read just below depend on this running first.
                Heater.Combustion.AtomizationRatioPerKgOfFuel = 0
                Heater.Combustion.CalculateFuelPropertiesRatios()

                Dim heaterEfficiency As Decimal = Heater.Combustion.Efficiency.FuelToSteamEfficiency
                Dim heatHHV As Decimal = Heater.Combustion.Efficiency.HHV.Value(LatentHeat.Unit.KiloJouleKilo)
                Dim heaterWaterCondensed As Decimal = Heater.Combustion.Efficiency.RatioWaterCondensed
                Dim Heat As HeatLoad = Nothing
                Dim adjustedHeaterFlow As Decimal = heaterFlow
                Dim heatFlow As Decimal = 0
                Dim heatflowLast As Decimal = 0
                Dim needToUpdateHeatFlow As Boolean = False

                'we have all the information to find out the results
                If UnitUtil.AreValidNumbers(Heater.FlowTemperatureReturn, Heater.FlowTemperatureOut) And UtilModule.IsValidDenominator(heaterEfficiency) Then

                    ' For oil the enthalpy is Cp × temperature in °C, so both ends are measured
                    ' from 0 °C and only their difference matters.
                    If Heater.ContentType = enumWaterHeaterContentType.Oil Then
                        If UnitUtil.AreValidNumbers(Heater.FlowCpIn, Heater.FlowCpOut) Then
                            enthalpyOut = Heater.FlowCpOut.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * Heater.FlowTemperatureOut.Value(Temperature.Unit.Celsius)
                            enthalpyReturn = Heater.FlowCpIn.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * Heater.FlowTemperatureReturn.Value(Temperature.Unit.Celsius)
                        Else
                            ' Missing Cp values give 0 kW, not the -1 failure value.
                            Return New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                        End If
                    Else
                        'Changes for case when the hot water loop returns directly to heater
                        If (Heater.Direct And Not Heater.LoopWithExchanger) Or (Heater.Direct = False) Then
                            'calculate enthalpyout based on supply temperature and Cp based on Temperature In
                            'calculate enthalpyreturn based on DHW return temp Cp based on monthly temperature
                            If UnitUtil.IsValidNumber(Heater.MakeupWaterTemperature) And UtilModule.IsValidNumber(Heater.ReturnPercentage) Then
                                ' A return percentage outside 0 to 100 leaves both enthalpies at
                                ' 0, so the result is 0 kW rather than the -1 failure value.
                                If Heater.ReturnPercentage >= 0 And Heater.ReturnPercentage <= 100 Then
                                    'Calculating Enthalpy Return (DHW return + monthly temperature)
                                    enthalpyReturn = (Heater.FlowTemperatureReturn.Value(Temperature.Unit.Celsius) * (Heater.ReturnPercentage / 100)) + (Heater.MakeupWaterTemperature.Value(Temperature.Unit.Celsius) * (1 - (Heater.ReturnPercentage / 100)))
                                    ' enthalpyReturn holds a blended temperature in °C here, not
                                    ' an enthalpy, until this line converts it. For example, 60 °C
                                    ' return at 40% with 10 °C makeup water gives 60 × 0.4 + 10 ×
                                    ' 0.6 = 30 °C, which is then taken as saturated liquid.
                                    enthalpyReturn = SteamProp.EnthalpyLiquidSaturated(enthalpyReturn)

                                    'Calculating Enthalpy Supply
                                    enthalpyOut = SteamProp.EnthalpyLiquidSaturated(Heater.FlowTemperatureOut.Value(Temperature.Unit.Celsius))
                                End If
                            Else
                                'Missing inputs
                                Return New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                            End If
                        Else
                            ' A direct loop through an exchanger uses the outlet and return
                            ' temperatures as they are, with no makeup water blend.
                            enthalpyOut = SteamProp.EnthalpyLiquidSaturated(Heater.FlowTemperatureOut.Value(Temperature.Unit.Celsius))
                            enthalpyReturn = SteamProp.EnthalpyLiquidSaturated(Heater.FlowTemperatureReturn.Value(Temperature.Unit.Celsius))

                            If needToUpdateHeatFlow Then
                                Do
                                    'we are looping because the atomization in the Gross heat value is added and we need to deduct it from the heater flow
                                    heatflowLast = heatFlow
                                    heatFlow = (((adjustedHeaterFlow * (enthalpyOut - enthalpyReturn)) / (heaterEfficiency / 100)) / heatHHV) * Heater.Combustion.Efficiency.RatioWaterCondensed
                                    adjustedHeaterFlow = (heaterFlow - heatFlow)
                                Loop While (Math.Round(heatFlow, 15) <> Math.Round(heatflowLast, 15)) 'we are stopping when we are stable
                                heaterFlow = adjustedHeaterFlow 'we have new Flow that removed the atm str of steam
                            End If
                        End If
                    End If

                    ' Heat burned = water flow × enthalpy rise / (efficiency / 100), because
                    ' efficiency is in percent. Example: 2 kg/s × (251.2 − 167.5) kJ/kg at 80%
                    ' gives 2 × 83.7 / 0.8 = 209.25 kW.
                    Heat = New HeatLoad((heaterFlow * (enthalpyOut - enthalpyReturn)) / (heaterEfficiency / 100), HeatLoad.Unit.KiloWatt)
                Else
                    ' Missing temperatures or a zero efficiency give 0 kW.
                    Heat = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                End If

                Return Heat

            End If

        End Function

#End Region

#Region "Fluegas"

        ''' <summary>Returns the waterheater fluegas flowrate</summary>
        Public Function WaterheaterFluegasFlowrate(ByVal Heater As IWaterHeater) As MassFlow

            If Heater Is Nothing Then
                Return New MassFlow(-1, MassFlow.Unit.BaseUnit)

            Else
                Dim tmpFuelflow As Decimal = WaterHeaterFuelFlow(Heater).Value(MassFlow.Unit.KiloPerSecond)
                Dim tmpWaterHeaterFluegas As Decimal = -1

                ' Calculating combustion fluegas
                If Heater.IsUsingCombustion AndAlso Heater.Combustion IsNot Nothing Then
                    ' Total flue gas per kg of fuel × fuel kg/s = flue gas kg/s, e.g. 18 × 0.01 =
                    ' 0.18 kg/s. Heaters that do not use combustion keep -1.
                    tmpWaterHeaterFluegas = Heater.Combustion.Efficiency.RatioTotalFlueGasMassFlow * tmpFuelflow
                End If

                Return New MassFlow(tmpWaterHeaterFluegas, MassFlow.Unit.KiloPerSecond)
            End If

        End Function

        ''' <summary>
        ''' Returns the current waterheater flue gas water dew point
        ''' </summary>
        Public Function WaterheaterFluegaswaterDewpoint(ByVal Heater As IWaterHeater, ByVal FuelProperties As Fuel.FuelProperties) As Temperature

            ' Initializing
            If Heater Is Nothing Then
                Return New Temperature(-1, Temperature.Unit.BaseUnit)

            Else

                ' Calculating combustion fluegas
                If Heater.IsUsingCombustion AndAlso Heater.Combustion IsNot Nothing Then

                    ' The ratios are recalculated only when not yet done, unlike the fuel energy
                    ' calculation, which always recalculates them.
                    If Not Heater.Combustion.IsFuelPropertiesCalculated Then
                        Heater.Combustion.RatioRayonnement = Heater.CalculateRadiationLosses()
                        Heater.Combustion.AtomizationRatioPerKgOfFuel = 0
                        Heater.Combustion.CalculateFuelPropertiesRatios()
                    End If

                    Return New Temperature(Heater.Combustion.Fluegas.Dewpoint(), Temperature.Unit.BaseUnit)
                End If

                Return New Temperature(-1, Temperature.Unit.BaseUnit)

            End If

        End Function

#End Region

#Region "Cost"

        Public Function WaterheaterAnnualFuelcost(ByVal Heater As IWaterHeater, ByVal FuelCostPerKilo As MassCost) As Decimal

            If Heater Is Nothing Then
                Return -1

            Else
                Dim fuelcost As Decimal = -1

                If UnitUtil.IsValidNumber(FuelCostPerKilo) Then
                    If Heater.IsUsingCombustion Then
                        fuelcost = CalculateWaterheaterAnnualFuelFlow(Heater) * FuelCostPerKilo.Value(MassCost.Unit.DollarPerKilo)
                    Else ' if not regular fuel, then electricity
                        ' Dividing by 3600 cancels the seconds-per-hour factor in the annual flow,
                        ' leaving flow value × operating hours × price.
                        fuelcost = CalculateWaterheaterAnnualFuelFlow(Heater) / 3600 * FuelCostPerKilo.Value(MassCost.Unit.DollarPerKilo)
                    End If
                Else
                    Return -1
                End If
                Return fuelcost
            End If

        End Function

#End Region

#Region "Condensate"

        ''' <summary>Calculates the condensate column values </summary>
        ''' <param name="heater">The WaterHeater that we calculate the fluegasFlowrateResults</param>
        ''' <returns>return a Volume that represent the condensate rate </returns>
        Public Function WaterheaterCondensateResults(ByVal heater As IWaterHeater) As VolumeFlowLiquid
            Dim rateLiter As Decimal = -1
            Dim waterDensity As Density = New Density(-1)
            If heater IsNot Nothing Then
                ' Below 99 °C the condensate density is taken at the final flue gas temperature.
                ' Otherwise the heater's outlet water temperature is used.
                If heater.FlueGasFinalTemperature.Value(Temperature.Unit.Celsius) < 99 Then 'we are getting a slightly below 100C condensate
                    waterDensity = Density.GenerateWaterDensity(heater.FlueGasFinalTemperature)
                Else
                    waterDensity = Density.GenerateWaterDensity(heater.FlowTemperatureOut)
                End If
                ' Condensed fraction × water formed per kg of fuel × fuel kg/s gives condensate in
                ' kg/s. For example, 0.5 × 2.2 × 0.01 = 0.011 kg/s.
                rateLiter = heater.Combustion.Efficiency.RatioWaterCondensed * heater.Combustion.Fluegas.H2OFluegasFlow * WaterHeaterFuelFlow(heater).Value(MassFlow.Unit.KiloPerSecond)
            End If
            Return New VolumeFlowLiquid(rateLiter, waterDensity, AbstractVolumeFlow.Unit.KiloPerSecond)
        End Function

#End Region

#Region "FlueGasProperties"

        ''' <summary>
        ''' Get the Fluegas properties results for the selected water heater
        ''' </summary>
        ''' <param name="Heater"></param>
        ''' <returns>the properties of the raw fluegas (without any economizers) resulting from the combustion</returns>
        Public Function WaterheaterRawFluegasProperties(ByVal Heater As IWaterHeater) As FlueGasProperties

            ' A Nothing heater or one without combustion gets these properties back with no values
            ' set.
            Dim fluegasProp As New FlueGasProperties 'new fluegas properties

            ' Initializing
            Dim tmpFluegasFlow As Decimal = 0               'initializing temporary Fluegas flow (not taking into consideration the waterheater's humidity
            Dim tmpFluegasH2OFlow As Decimal = 0            'initializing temporary Fluegas water flow
            Dim tmpFuelFlow As Decimal = 0                  'initializing temporary Fuel flow
            Dim tmpHeaterFlowInKg As Decimal = 0            'initializing temporary Heater flow in kg

            If Heater Is Nothing Then
                'Nothing after this

            ElseIf Heater.IsUsingCombustion AndAlso Heater.Combustion IsNot Nothing Then

                ' Calculating water heater combustion property ratios
                CType(Heater, IBoilerCombustionEquipment).CalculateFuelPropertyRatios(Nothing)

                'Getting the fuel flow Value in kg/s
                tmpFuelFlow = WaterHeaterFuelFlow(Heater).Value(MassFlow.Unit.KiloPerSecond)

                'Getting the water heater fluegas flow
                tmpFluegasFlow = Heater.Combustion.Fluegas.RatioDryflueGasFlow * tmpFuelFlow

                'Getting the water heater fluegas H2O flow
                tmpFluegasH2OFlow = Heater.Combustion.Fluegas.H2OFluegasFlow * tmpFuelFlow

                ' Humidity is kg of water per kg of dry flue gas, e.g. 0.022 / 0.17 ≈ 0.13. A zero
                ' dry flow sets every property to zero instead of dividing.
                If UtilModule.IsValidDenominator(tmpFluegasFlow) Then
                    'Calculating Humidity and setting FluegasProperties.Humidity
                    fluegasProp.Humidity = tmpFluegasH2OFlow / tmpFluegasFlow

                    'Setting FluegasProperties.GasTemperature
                    fluegasProp.GasTemperature = New Temperature(Heater.Combustion.FlueGasFinalTemperature)

                    'setting FluegasProperties.DryGasFlow
                    fluegasProp.DryGasFlow = New MassFlow(tmpFluegasFlow, MassFlow.Unit.KiloPerSecond)
                Else
                    fluegasProp.Humidity = 0
                    fluegasProp.GasTemperature = New Temperature(0, Temperature.Unit.Celsius)
                    fluegasProp.DryGasFlow = New MassFlow(0, MassFlow.Unit.KiloPerSecond)
                End If

            End If

            'Returns the FluegasProperties object
            Return fluegasProp

        End Function

#End Region

#End Region

#Region "Functions"

#Region "Total values"

        ''' <summary>
        ''' Preform the calculation of the total Efficiency for all the Waterheaters
        ''' </summary>
        ''' <returns> Return a Decimal </returns>
        Public Function CalculateWaterheaterTotalEfficiency() As Decimal
            Return CalculateWaterheaterTotalEfficiency(CType(marrWaterHeaters, IEnumerable(Of IWaterHeater)))
        End Function

        ''' <summary>
        ''' Preform the calculation of the total Efficiency for all the Waterheaters
        ''' </summary>
        ''' <returns> Return a Decimal </returns>
        Public Function CalculateWaterheaterTotalEfficiency(ByVal waterheaters As IEnumerable(Of IWaterHeater)) As Decimal
            ' A Nothing list throws here, unlike the per-heater functions, which return -1.
            If waterheaters Is Nothing Then Throw New ArgumentNullException("waterheaters")

            Dim flow As Decimal
            Dim heaterEfficiency As Decimal
            Dim totalFlow As Decimal = 0
            Dim totalFlowfuelEnergy As Decimal = 0
            Dim tmpfuelProp As FuelProperties

            ' An empty list returns -1. A list where no heater passes the checks returns 0
            ' instead.
            If waterheaters.Count = 0 Then
                Return -1
            Else
                For Each waterheater As IWaterHeater In waterheaters
                    ' Invalid heaters and heaters with an invalid flow or efficiency add nothing
                    ' to either sum.
                    If Not waterheater.IsValid Then Continue For
                    tmpfuelProp = waterheater.Fuel.Properties
                    flow = waterheater.Flow.Value(MassFlow.Unit.MetricTonPerHour)
                    heaterEfficiency = waterheater.Combustion.Efficiency.FuelToSteamEfficiency

                    If UtilModule.AreValidNumbers(flow, heaterEfficiency) Then
                        totalFlow += flow
                        ' This is a flow-weighted average of the fuel-to-steam efficiencies, in
                        ' percent. For example, 2 t/h at 80% and 6 t/h at 90% give (160 + 540) / 8
                        ' = 87.5%.
                        totalFlowfuelEnergy += heaterEfficiency * flow
                    End If
                Next

                If UtilModule.IsValidDenominator(totalFlow) Then
                    'Final result - Fuel to Steam efficiency. (in percentage)
                    Return totalFlowfuelEnergy / totalFlow
                Else
                    Return 0
                End If

            End If

        End Function

        ''' <summary>
        ''' Returns the total energy available in the fluegas of all the Waterheaters
        ''' </summary>
        Public Function CalculateWaterheaterTotalEnergyAvailableInFluegas() As HeatLoad
            Return CalculateWaterheaterTotalEnergyAvailableInFluegas(CType(marrWaterHeaters, IEnumerable(Of IWaterHeater)))
        End Function

#End Region

#End Region

#Region "Functions Overload"

#Region "Energy"

        ''' <summary>
        ''' Returns the fluegas Energy for a Waterheater
        ''' </summary>
        ''' <returns>Returns the raw fluegas Energy content at 20 Celsius in HeatLoad</returns>
        Public Function WaterheaterTotalEnergyAvailableInFluegas(ByVal Heater As IWaterHeater) As HeatLoad

            If Heater Is Nothing Then
                Return New HeatLoad(-1, HeatLoad.Unit.BaseUnit)

            Else

                'Initialization
                Dim FuelFlow As MassFlow = WaterHeaterFuelFlow(Heater)
                Dim FluegasFlow As MassFlow = WaterheaterFluegasFlowrate(Heater)
                Dim tmpHeatLoad As New HeatLoad(-1)

                'Main Calculation
                If UnitUtil.AreValidNumbers(FuelFlow, FluegasFlow) Then
                    ' The energy is taken at the 20 °C reference only when both fuel flow and flue
                    ' gas flow are valid. Otherwise it is -1.
                    tmpHeatLoad = WaterheaterRawFluegasProperties(Heater).CalculateEnergyAt20Celsius()
                End If

                Return tmpHeatLoad
            End If

        End Function

        ''' <summary>Calculates the waterheater annual fuel energy consumption</summary>
        ''' <param name="Heater">Water heater for which the energy is going to be calculated</param>
        Public Function WaterheaterAnnualFuelEnergy(ByVal Heater As IWaterHeater) As FuelConsumption

            'Getting the waterheater annual fuel flow
            Dim AnnualMassflow As Decimal = CalculateWaterheaterAnnualFuelFlow(Heater)
            Dim tmpAnnualFuelEnergy As Decimal = 0

            ' A Nothing or invalid heater yields -1 from the annual flow, so the heater is not
            ' touched on that path.
            If Not UtilModule.IsValidNumber(AnnualMassflow) Then
                Return New FuelConsumption(-1)
            Else
                'Annual fuel energy in Gigajoule
                tmpAnnualFuelEnergy = AnnualMassflow * Heater.Combustion.Efficiency.HHV.Value(LatentHeat.Unit.KiloJouleKilo) / 1000000
                Return New FuelConsumption(tmpAnnualFuelEnergy, FuelConsumption.Unit.Gigajoule)
            End If
        End Function

#End Region

#Region "Flowrate"

        ''' <summary>Calculates the waterheater annual fuel flowrate in kg</summary>
        ''' <param name="Heater">Water heater for which the annual flowrate is going to be calculated</param>
        Public Function CalculateWaterheaterAnnualFuelFlow(ByVal Heater As IWaterHeater) As Decimal

            If Heater Is Nothing Then
                Return -1

            ElseIf Not Heater.IsValid Then
                Return -1

            Else
                Try
                    Dim massrate As Decimal = WaterHeaterFuelFlow(Heater).Value(MassFlow.Unit.KiloPerSecond)

                    If Not UtilModule.IsValidNumber(massrate) Then
                        Return -1
                    End If

                    ' kg/s × 3600 s/h × operating hours gives kg per year. For example, 0.01 ×
                    ' 3600 × 8000 = 288000 kg.
                    Return massrate * 3600 * Heater.OperatingHours

                Catch ex As Exception
                    ExceptionAppend(ex)
                    Return -1
                End Try
            End If

        End Function

#End Region

#End Region

    End Class
End Namespace
