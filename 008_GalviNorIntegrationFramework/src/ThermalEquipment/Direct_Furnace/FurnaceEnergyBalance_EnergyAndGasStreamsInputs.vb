' Computes the energy entering a direct-fired furnace from its settings, and keeps the results per
' furnace in a shared cache. The calculation method first goes through the burners to total
' fossil-fuel power and oxidizer enthalpy. It then sets electric, steam and other power, and the
' enthalpy carried by injected air and injected oxygen streams. Each result goes into a private
' field that the matching property exposes, and Energy_TotalConsumption is derived last from four
' of those fields. A value that cannot be computed is set to Decimal.MaxValue and carried forward
' through the validity checks instead of raising an error.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Combustion
Imports GalviNor.Util
Imports GalviNor.Units

Namespace ThermalEquipment.Direct_Furnace
    <CLSCompliant(True)>
    Public Class FurnaceEnergyBalance_EnergyAndGasStreamsInputs

#Region "Class Variables"
        ''' <summary>
        ''' Sum in kilowatts of rated power times load percentage over the valid burners; zero when
        ''' the furnace burns no fossil fuel.
        ''' </summary>
        Private mdecFossilFuelPower_Sum As Decimal = 0
        ''' <summary>
        ''' Sum over valid burners of oxidizer mass flow times its specific enthalpy above 298.15 K.
        ''' Once any burner yields Decimal.MaxValue, the sum stays at that marker for the rest of
        ''' the loop.
        ''' </summary>
        Private mdecOxidizerEnthalpy_Sum As Decimal = 0
        Private mdecElectricActualPower As Decimal = 0
        Private mdecSteamPower As Decimal = 0
        Private mdecOtherEnergyPower As Decimal = 0
        ''' <summary>
        ''' While the calculation runs this briefly holds the injected air's specific enthalpy, then
        ''' the flow-weighted total.
        ''' </summary>
        Private mdecInjectedAirEnthalpy As Decimal = 0
        ''' <summary>
        ''' Like the injected-air field, this holds the specific enthalpy first and then the
        ''' flow-weighted total.
        ''' </summary>
        Private mdecInjectedOxygenEnthalpy As Decimal = 0
        ''' <summary>
        ''' Sum of fossil, steam, electric and other power only; the oxidizer and injected-stream
        ''' enthalpies are not part of it.
        ''' </summary>
        Private mdecEnergy_TotalConsumption As Decimal = 0
#End Region

#Region "Properties"
        ''' <summary>
        ''' The properties read and write the backing fields with no checks. Setting one does not
        ''' recompute the others, so a total set directly can disagree with its parts.
        ''' </summary>
        Public Property FossilFuelPower_Sum As Decimal
            Get
                Return mdecFossilFuelPower_Sum
            End Get
            Set(value As Decimal)
                mdecFossilFuelPower_Sum = value
            End Set
        End Property


        Public Property OxidizerEnthalpy_Sum As Decimal
            Get
                Return mdecOxidizerEnthalpy_Sum
            End Get
            Set(value As Decimal)
                mdecOxidizerEnthalpy_Sum = value
            End Set
        End Property

        Public Property ElectricActualPower As Decimal
            Get
                Return mdecElectricActualPower
            End Get
            Set(value As Decimal)
                mdecElectricActualPower = value
            End Set
        End Property

        Public Property SteamPower As Decimal
            Get
                Return mdecSteamPower
            End Get
            Set(value As Decimal)
                mdecSteamPower = value
            End Set
        End Property

        Public Property OtherEnergyPower As Decimal
            Get
                Return mdecOtherEnergyPower
            End Get
            Set(value As Decimal)
                mdecOtherEnergyPower = value
            End Set
        End Property

        Public Property InjectedAirEnthalpy As Decimal
            Get
                Return mdecInjectedAirEnthalpy
            End Get
            Set(value As Decimal)
                mdecInjectedAirEnthalpy = value
            End Set
        End Property
        Public Property InjectedOxygenEnthalpy As Decimal
            Get
                Return mdecInjectedOxygenEnthalpy
            End Get
            Set(value As Decimal)
                mdecInjectedOxygenEnthalpy = value
            End Set
        End Property

        Public Property Energy_TotalConsumption As Decimal
            Get
                Return mdecEnergy_TotalConsumption
            End Get
            Set(value As Decimal)
                mdecEnergy_TotalConsumption = value
            End Set
        End Property

#End Region

#Region "Methods"
        ''' <summary>
        ''' Fills every field from the furnace settings. The burner sums start from zero on every
        ''' call.
        ''' </summary>
        Public Sub FurnaceEnergyBalance_EnergyAndGasStreamsInputsCalcs(ByVal Furnace As IDirectFurnace, ByVal FurnaceMassBalance As FurnaceMassBalance)
            ' Every per-burner local below is reassigned on both branches for each burner, so only
            ' the two sums carry values from one burner to the next.
            Dim oFuelProperties As Fuel.FuelProperties = Fuel.FuelProperties.Reset
            Dim oFuelLHV As New Units.LatentHeat(0D, Units.LatentHeat.Unit.KiloJouleKilo)
            Dim oFuelHHV As New Units.LatentHeat(0D, Units.LatentHeat.Unit.KiloJouleKilo)
            Dim decRatedPower As Decimal = 0
            Dim decRatedPowerPercentage As Decimal = 0
            Dim decBurnerPower As Decimal = 0
            Dim decBurnerFuelMassFlowRate As Decimal = 0
            Dim decBurnerPowerRatio As Decimal = 0
            Dim decBurnerPowerFraction As Decimal = 0
            Dim decAirO2Percentage As Decimal = 0
            Dim decAirN2Percentage As Decimal = 0
            Dim decDryAirMolarMass As Decimal = 0
            Dim decMassHumidityPercent As Decimal = 0
            Dim decMolHumidity As Decimal = 0
            Dim decMolarMass As Decimal = 0
            Dim decMolFractionN2 As Decimal = 0
            Dim decMolFractionO2 As Decimal = 0
            Dim decMolFractionH2O As Decimal = 0
            Dim decMolarMassFractionN2 As Decimal = 0
            Dim decMolarMassFractionO2 As Decimal = 0
            Dim decMolarMassFractionH2O As Decimal = 0
            Dim decOxidizerFlowRate As Decimal = 0
            Dim decOxidizerTemperatureK As Decimal = 0
            Dim decOxidizerEnthalpy As Decimal = 0
            Dim ocsSteamProperties As New AirSteam.SteamProperties
            Dim decElectricPower As Decimal = 0
            Dim decElectricPowerPercent As Decimal = 0
            Dim decEnthalpy As Decimal = 0
            Dim decSteamTemperatureC As Decimal = 0
            Dim decSteamPressurebar As Decimal = 0
            Dim decSteamFlowRate As Decimal = 0
            Dim decInjectedAirAbsoluteHumidity As Decimal = 0
            Dim decInjectedAirMolHumidity As Decimal = 0
            Dim decInjectedAirN2MolarFraction As Decimal = 0
            Dim decInjectedAirO2MolarFraction As Decimal = 0
            Dim decInjectedAirH2OMolarFraction As Decimal = 0
            Dim decInjectedAirN2MassFractio As Decimal = 0
            Dim decInjectedAirO2MassFractio As Decimal = 0
            Dim decInjectedAirH2OMassFraction As Decimal = 0
            Dim decInjectedAirMolarMass As Decimal = 0
            Dim decInjectedAirFlowRate As Decimal = 0
            Dim decInjectedN2MolarFraction As Decimal = 0
            Dim decInjectedO2MolarFraction As Decimal = 0
            Dim decInjectedN2MassFraction As Decimal = 0
            Dim decInjectedO2MassFraction As Decimal = 0
            Dim decInjectedO2MolarMass As Decimal = 0
            Dim decInjectedO2Flowrate As Decimal = 0


            ' Both sums are zeroed here and in the Else branch, so repeated calls on the same
            ' instance never add to earlier results.
            If Furnace.IsUsingFossilFuels Then
                mdecFossilFuelPower_Sum = 0
                mdecOxidizerEnthalpy_Sum = 0
                For Each profBurner As IBurnerInformation In Furnace.Burners
                    ' Validation runs before IsValid is read, so validity reflects the burner's
                    ' current settings; invalid burners add nothing to either sum.
                    CType(profBurner, IValidateEquipment).ValidateEquipment("", Nothing)
                    If profBurner.IsValid Then
                        'the burner rated power
                        decRatedPower = profBurner.RatedPower.Value(Units.HeatLoad.Unit.KiloWatt)
                        decRatedPowerPercentage = profBurner.RatedPowerPercentage
                        'the burner power
                        If UtilModule.AreValidNumbers(decRatedPower, decRatedPowerPercentage) Then
                            ' For example, 500 kW rated at 80% gives 400 kW. If either input is
                            ' invalid the burner adds 0 kW here, but its oxidizer term below is
                            ' still computed.
                            decBurnerPower = decRatedPower * decRatedPowerPercentage / 100
                            'Total =: Total fossil fuel power
                            mdecFossilFuelPower_Sum += decBurnerPower
                        Else
                            decBurnerPower = 0
                        End If

                        'fuel info
                        oFuelProperties = CType(profBurner.Fuel.Properties.Clone, Fuel.FuelProperties)
                        oFuelLHV = profBurner.Fuel.LHV
                        oFuelHHV = profBurner.Fuel.HHV

                        'fuel flowrate
                        If UtilModule.IsValidDenominator(oFuelHHV.Value(Units.LatentHeat.Unit.KiloJouleKilo)) Then
                            ' Fuel mass flow is burner power over the higher heating value: 400 kW
                            ' / 50,000 kJ/kg = 0.008 kg/s. A zero or invalid HHV gives the
                            ' MaxValue marker.
                            decBurnerFuelMassFlowRate = decBurnerPower / oFuelHHV.Value(Units.LatentHeat.Unit.KiloJouleKilo)
                        Else
                            decBurnerFuelMassFlowRate = Decimal.MaxValue
                        End If

                        'ratio
                        decBurnerPowerRatio = profBurner.MassRatio
                        'fraction
                        If UtilModule.AreValidNumbers(decBurnerPowerRatio, decBurnerFuelMassFlowRate) Then
                            ' MassRatio scales the fuel mass flow. With a ratio of 17 and 0.008
                            ' kg/s this gives 0.136 kg/s, which is treated below as the
                            ' moisture-free oxidizer flow.
                            decBurnerPowerFraction = decBurnerPowerRatio * decBurnerFuelMassFlowRate
                        Else
                            decBurnerPowerFraction = Decimal.MaxValue
                        End If

                        'Dry O2
                        decAirO2Percentage = profBurner.O2Percentage.Value(Units.DryWet.Unit.Dry)
                        If UtilModule.IsValidNumber(decAirO2Percentage) Then
                            ' Nitrogen is taken as the rest of the dry oxidizer, so 21% O2 implies
                            ' 79% N2.
                            decAirN2Percentage = 100 - decAirO2Percentage
                        Else
                            decAirO2Percentage = Decimal.MaxValue
                            decAirN2Percentage = Decimal.MaxValue
                        End If

                        'Dry oxidizer molar mass
                        decDryAirMolarMass = (31.9988D * decAirO2Percentage + 28.0134D * decAirN2Percentage) / 100

                        'Humidity
                        If AirSteam.Units.HumidityLibrary.IsValidHumidity(profBurner.Humidity) Then
                            ' Humidity is read as grams of water per gram of dry oxidizer and
                            ' turned into a percentage, so 0.01 becomes 1.
                            decMassHumidityPercent = profBurner.Humidity.Value(AirSteam.Units.Humidity.Unit.GramPerGramDry) * 100
                        Else
                            decMassHumidityPercent = Decimal.MaxValue
                        End If
                        If UtilModule.IsValidNumber(decMassHumidityPercent) Then
                            ' Mass percent becomes molar percent through the ratio of the
                            ' dry-oxidizer molar mass to water's 18.0152. At 21% O2 the dry molar
                            ' mass is about 28.85, so 1% by mass gives about 1.60 mol%.
                            decMolHumidity = decMassHumidityPercent * (decDryAirMolarMass / 18.0152D)
                        Else
                            decMolHumidity = Decimal.MaxValue
                        End If

                        'Molar fractions
                        decMolFractionO2 = (decAirO2Percentage / 100) / (1 + (decMolHumidity / 100))
                        ' Each dry component and the water are divided by 1 + humidity/100, so the
                        ' three fractions sum to 1. At 1.60 mol% humidity, 0.21 O2 becomes about
                        ' 0.2067.
                        decMolFractionN2 = (decAirN2Percentage / 100) / (1 + (decMolHumidity / 100))
                        decMolFractionH2O = (decMolHumidity / 100) / (1 + (decMolHumidity / 100))

                        'Mass fractions
                        decMolarMass = decMolFractionO2 * 31.9988D + decMolFractionN2 * 28.0134D + decMolFractionH2O * 18.0152D
                        ' Each mass fraction is the component's molar mass times its mole
                        ' fraction, divided by the mixture molar mass computed just above.
                        If UtilModule.IsValidDenominator(decMolarMass) Then
                            decMolarMassFractionO2 = (31.9988D / decMolarMass) * decMolFractionO2
                            decMolarMassFractionN2 = (28.0134D / decMolarMass) * decMolFractionN2
                            decMolarMassFractionH2O = (18.0152D / decMolarMass) * decMolFractionH2O
                        Else
                            decMolarMassFractionO2 = Decimal.MaxValue
                            decMolarMassFractionN2 = Decimal.MaxValue
                            decMolarMassFractionH2O = Decimal.MaxValue
                        End If

                        'Oxidizer flowrate
                        If UtilModule.AreValidNumbers(decBurnerPowerFraction, decMolarMassFractionH2O) Then
                            ' Dividing by 1 minus the water mass fraction turns the moisture-free
                            ' flow into the total wet flow. A water mass fraction of 0.01 raises
                            ' 0.136 kg/s to about 0.1374 kg/s.
                            decOxidizerFlowRate = decBurnerPowerFraction / (1 - decMolarMassFractionH2O)
                        Else
                            decOxidizerFlowRate = Decimal.MaxValue
                        End If

                        'Enthalpy of the oxidizer
                        decOxidizerTemperatureK = profBurner.OxidizerTemperature.Value(Units.Temperature.Unit.Kelvin)
                        If UtilModule.IsValidNumber(decOxidizerTemperatureK) And UnitUtil.AreValidNumbers(profBurner.OxidizerTemperature, profBurner.OxidizerPressure) Then
                            ' Specific enthalpy is measured from 298.15 K. The mass-weighted
                            ' component enthalpies at the oxidizer temperature, less the same sum
                            ' at 298.15 K, are each divided by 1000, so oxidizer at 298.15 K adds
                            ' nothing.
                            decOxidizerEnthalpy = ((decMolarMassFractionO2 * AirSteam.ThermodynamicProperties.Enthalpy_O2(decOxidizerTemperatureK) + _
                               decMolarMassFractionN2 * AirSteam.ThermodynamicProperties.Enthalpy_N2a(decOxidizerTemperatureK) + _
                               decMolarMassFractionH2O * AirSteam.ThermodynamicProperties.Enthalpy_H2O(decOxidizerTemperatureK)) / 1000) - _
                               ((decMolarMassFractionO2 * AirSteam.ThermodynamicProperties.Enthalpy_O2(298.15D) + _
                               decMolarMassFractionN2 * AirSteam.ThermodynamicProperties.Enthalpy_N2a(298.15D) + _
                               decMolarMassFractionH2O * AirSteam.ThermodynamicProperties.Enthalpy_H2O(298.15D)) / 1000)
                        Else
                            decOxidizerEnthalpy = Decimal.MaxValue
                        End If


                        ' The current sum is part of the check, so after one burner fails, the
                        ' total stays at the marker for every later burner.
                        If UtilModule.AreValidNumbers(decOxidizerFlowRate, decOxidizerEnthalpy, mdecOxidizerEnthalpy_Sum) Then
                            mdecOxidizerEnthalpy_Sum += decOxidizerFlowRate * decOxidizerEnthalpy
                        Else 'If one of the burners is invalid the mdecOxidizerEnthalpy_Sum is invalid
                            mdecOxidizerEnthalpy_Sum = Decimal.MaxValue
                        End If

                    End If

                Next
            Else
                mdecFossilFuelPower_Sum = 0
                mdecOxidizerEnthalpy_Sum = 0
            End If

            'Furnace Electric Actual Power
            If Furnace.IsUsingElectricity Then
                ' For example, 200 kW rated at 50% gives 100 kW. An invalid rating gives the
                ' marker when electricity is enabled; disabled electricity gives 0.
                If UnitUtil.IsValidNumber(Furnace.ElectricRatedPower) And UtilModule.IsValidNumber(Furnace.ElectricRatedPowerPercentage) Then
                    decElectricPower = Furnace.ElectricRatedPower.Value(Units.ElectricPower.Unit.KiloWatt)
                    decElectricPowerPercent = Furnace.ElectricRatedPowerPercentage
                    mdecElectricActualPower = (decElectricPower * decElectricPowerPercent) / 100
                Else
                    mdecElectricActualPower = Decimal.MaxValue
                End If
            Else 'if not isUsingElectricity, ElectricActualPower is 0
                mdecElectricActualPower = 0
            End If

            'Furnace Steam Power
            If Furnace.IsUsingSteam Then
                If UnitUtil.AreValidNumbers(Furnace.SteamSuperheat, Furnace.SteamPressure, Furnace.SteamFlowRate) Then
                    decSteamPressurebar = Furnace.SteamPressure.Value(Units.Pressure.Unit.bar)
                    decSteamTemperatureC = ocsSteamProperties.SaturationTemperature(decSteamPressurebar)
                    ' Steam temperature is the saturation temperature at the given pressure plus
                    ' the superheat. The enthalpy call also takes the specific volume at that same
                    ' temperature and pressure.
                    decSteamTemperatureC = Furnace.SteamSuperheat.Value(Units.Temperature.Unit.Celsius) + ocsSteamProperties.SaturationTemperature(decSteamPressurebar)
                    decEnthalpy = ocsSteamProperties.Enthalpy(decSteamTemperatureC, decSteamPressurebar, ocsSteamProperties.Volume(decSteamTemperatureC, decSteamPressurebar))

                    decSteamFlowRate = Furnace.SteamFlowRate.Value(Units.MassFlow.Unit.KiloPerSecond)
                    If UtilModule.IsValidNumber(decSteamFlowRate) Then
                        ' Steam power is the mass flow in kg/s times the specific enthalpy from
                        ' the steam properties at that state.
                        mdecSteamPower = decSteamFlowRate * decEnthalpy
                    Else
                        mdecSteamPower = Decimal.MaxValue
                    End If
                Else
                    mdecSteamPower = Decimal.MaxValue
                End If
            Else 'if not isUsingSteam, SteamPower is 0
                mdecSteamPower = 0
            End If

            'Other Power Sources
            If Furnace.IsUsingOtherEnergySources Then
                If UnitUtil.IsValidNumber(Furnace.OtherEnergySources) Then
                    ' Other energy sources are already a power and are taken directly in
                    ' kilowatts.
                    mdecOtherEnergyPower = Furnace.OtherEnergySources.Value(Units.HeatLoad.Unit.KiloWatt)
                Else
                    mdecOtherEnergyPower = Decimal.MaxValue
                End If
            Else
                mdecOtherEnergyPower = 0
            End If


            ''''''''''FurnaceEnergyBalance_EnergyAndGasStreamsInputs_InjectedStreams ''''''''''''''''''''
            'AirInjection
            If Furnace.IsInjectingAir Then
                'Absolute Humidity
                decInjectedAirAbsoluteHumidity = Furnace.AirInjectionAbsoluteHumidity.Value(AirSteam.Units.Humidity.Unit.GramPerGramDry)
                'Molar humidity
                If UtilModule.IsValidNumber(decInjectedAirAbsoluteHumidity) Then
                    decInjectedAirMolHumidity = decInjectedAirAbsoluteHumidity * 100 * 1.601444002842044495759136729D
                Else
                    ' Invalid humidity is treated as zero, giving dry injected air instead of the
                    ' marker.
                    decInjectedAirMolHumidity = 0
                End If
                'InjectedAirMolarFractions
                decInjectedAirO2MolarFraction = 0.21D / (1 + (decInjectedAirMolHumidity / 100))
                ' Injected air is taken as 21% O2 and 79% N2 on a dry molar basis, diluted by its
                ' moisture in the same way as the burner oxidizer.
                decInjectedAirN2MolarFraction = 0.79D / (1 + (decInjectedAirMolHumidity / 100))
                decInjectedAirH2OMolarFraction = (decInjectedAirMolHumidity / 100) / (1 + (decInjectedAirMolHumidity / 100))
                'InjectedAirMassFractions
                decInjectedAirMolarMass = decInjectedAirO2MolarFraction * 31.9988D + decInjectedAirN2MolarFraction * 28.0134D + decInjectedAirH2OMolarFraction * 18.0152D
                If UtilModule.IsValidDenominator(decInjectedAirMolarMass) Then
                    decInjectedAirO2MassFractio = (31.9988D / decInjectedAirMolarMass) * decInjectedAirO2MolarFraction
                    decInjectedAirN2MassFractio = (28.0134D / decInjectedAirMolarMass) * decInjectedAirN2MolarFraction
                    decInjectedAirH2OMassFraction = (18.0152D / decInjectedAirMolarMass) * decInjectedAirH2OMolarFraction
                Else
                    decInjectedAirO2MassFractio = Decimal.MaxValue
                    decInjectedAirN2MassFractio = Decimal.MaxValue
                    decInjectedAirH2OMassFraction = Decimal.MaxValue
                End If

                'InjectedAirEnthalpy
                If UnitUtil.AreValidNumbers(Furnace.AirInjectionTemperature, Furnace.AirInjectionFlowrate) Then
                    decInjectedAirFlowRate = Furnace.AirInjectionFlowrate.Value(Units.MassFlow.Unit.KiloPerSecond)
                    ' The property setter writes this specific enthalpy into the backing field,
                    ' and the next line replaces it with flow times that value, so the two lines
                    ' must stay in this order. The water term comes from the steam properties in
                    ' Celsius at 1.01325 bar, while the gas terms use Kelvin.
                    InjectedAirEnthalpy = ((decInjectedAirO2MassFractio * AirSteam.ThermodynamicProperties.Enthalpy_O2(Furnace.AirInjectionTemperature.Value(Units.Temperature.Unit.Kelvin)) +
                        decInjectedAirN2MassFractio * AirSteam.ThermodynamicProperties.Enthalpy_N2a(Furnace.AirInjectionTemperature.Value(Units.Temperature.Unit.Kelvin))) / 1000) +
                        decInjectedAirH2OMassFraction * ocsSteamProperties.Enthalpy(Furnace.AirInjectionTemperature.Value(Units.Temperature.Unit.Celsius), 1.01325D, ocsSteamProperties.Volume(Furnace.AirInjectionTemperature.Value(Units.Temperature.Unit.Celsius), 1.01325D))
                    mdecInjectedAirEnthalpy = decInjectedAirFlowRate * InjectedAirEnthalpy
                Else
                    decInjectedAirFlowRate = Decimal.MaxValue
                    InjectedAirEnthalpy = Decimal.MaxValue
                    mdecInjectedAirEnthalpy = Decimal.MaxValue
                End If
            Else
                mdecInjectedAirEnthalpy = 0
            End If

            'O2Injection
            If Furnace.IsInjectingO2 And UtilModule.IsValidNumber(Furnace.O2InjectionPurity) And UnitUtil.AreValidNumbers(Furnace.O2InjectionTemperature, Furnace.O2InjectionFlowrate) Then

                ' Every oxygen input is checked up front, so any invalid one gives 0 instead of
                ' the marker. Purity is the O2 mole percent and N2 is the rest: a purity of 90
                ' gives 0.9 and 0.1.
                decInjectedO2MolarFraction = Furnace.O2InjectionPurity / 100
                decInjectedN2MolarFraction = 1 - decInjectedO2MolarFraction

                decInjectedO2MolarMass = decInjectedO2MolarFraction * 31.9988D + decInjectedN2MolarFraction * 28.0134D
                If UtilModule.IsValidDenominator(decInjectedO2MolarMass) Then
                    ' At 90% purity the mixture molar mass is about 31.60, which gives an O2 mass
                    ' fraction of about 0.911 and an N2 mass fraction of about 0.089.
                    decInjectedO2MassFraction = (31.9988D / decInjectedO2MolarMass) * decInjectedO2MolarFraction
                    decInjectedN2MassFraction = (28.0134D / decInjectedO2MolarMass) * decInjectedN2MolarFraction
                Else
                    decInjectedO2MassFraction = 0
                    decInjectedN2MassFraction = 0
                End If
                decInjectedO2Flowrate = Furnace.O2InjectionFlowrate.Value(Units.MassFlow.Unit.KiloPerSecond)
                ' The field first holds the specific enthalpy above 298.15 K. The
                ' InjectedOxygenEnthalpy getter two lines down reads it back to multiply by the
                ' flow, so these assignments must stay in order.
                mdecInjectedOxygenEnthalpy = ((decInjectedO2MassFraction * AirSteam.ThermodynamicProperties.Enthalpy_O2(Furnace.O2InjectionTemperature.Value(Units.Temperature.Unit.Kelvin)) +
                    decInjectedN2MassFraction * AirSteam.ThermodynamicProperties.Enthalpy_N2a(Furnace.O2InjectionTemperature.Value(Units.Temperature.Unit.Kelvin))) / 1000) -
                    ((decInjectedO2MassFraction * AirSteam.ThermodynamicProperties.Enthalpy_O2(298.15D) +
                    decInjectedN2MassFraction * AirSteam.ThermodynamicProperties.Enthalpy_N2a(298.15D)) / 1000)

                'InjectedOxygenEnthalpy
                mdecInjectedOxygenEnthalpy = decInjectedO2Flowrate * InjectedOxygenEnthalpy
            Else
                mdecInjectedOxygenEnthalpy = 0
            End If

            'Total Energy Consumption
            If UtilModule.AreValidNumbers(mdecFossilFuelPower_Sum, mdecSteamPower, mdecElectricActualPower, mdecOtherEnergyPower) Then
                ' If any of the four power terms holds the marker, the total is set to the marker
                ' as well.
                Energy_TotalConsumption = mdecFossilFuelPower_Sum + mdecSteamPower + mdecElectricActualPower + mdecOtherEnergyPower
            Else
                Energy_TotalConsumption = Decimal.MaxValue
            End If
        End Sub

#End Region

#Region "Cache Related Methods"

        ''' <summary>
        ''' The cache is shared by all instances and keyed by scenario ("Base" or "Proposed"),
        ''' furnace name and furnace hash code.
        ''' </summary>
        Protected Shared CachedValues As New CachedValue(Of FurnaceEnergyBalance_EnergyAndGasStreamsInputs)()
        ''' <summary>
        ''' Reset the cache for using 
        ''' for example when the DirectFurnace need to be recalculated
        ''' </summary>
        ''' <remarks></remarks>
        Public Shared Sub ResetCache()
            ' Replaces the whole store, which drops every furnace's entries in both scenarios.
            CachedValues = New CachedValue(Of FurnaceEnergyBalance_EnergyAndGasStreamsInputs)()
        End Sub
        Public Shared Sub ResetCache(ByVal Name As String)
            ' Removes the named furnace from both scenarios, using only scenario and name as the
            ' key.
            CachedValues.Remove("Proposed", Name)
            CachedValues.Remove("Base", Name)
        End Sub

        Public Shared Function IsInCache(ByVal Furnace As DirectFurnace, ByVal IsProposed As Boolean)
            If IsProposed Then
                ' Uses the same three-part key that SetCachedValue writes, and reports a hit when
                ' GetValue returns something other than Nothing.
                Return CachedValues.GetValue("Proposed", Furnace.Name, Furnace.GetHashCode) IsNot Nothing
            Else
                Return CachedValues.GetValue("Base", Furnace.Name, Furnace.GetHashCode) IsNot Nothing
            End If
        End Function


        ''' <summary>
        ''' Gets the energy and gas streams inputs for this specific case
        ''' </summary>
        ''' <param name="Furnace"></param>
        ''' <param name="IsProposed">Specifies if it is the base case or not</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function GetCachedValue(ByVal Furnace As DirectFurnace, ByVal IsProposed As Boolean) As FurnaceEnergyBalance_EnergyAndGasStreamsInputs
            If IsProposed Then
                ' Returns whatever GetValue yields for the key. IsInCache tests that same lookup
                ' against Nothing, so call it first when a miss is possible.
                Return CachedValues.GetValue("Proposed", Furnace.Name, Furnace.GetHashCode)
            Else
                Return CachedValues.GetValue("Base", Furnace.Name, Furnace.GetHashCode)
            End If

        End Function

        ''' <summary>
        ''' Sets the energy and gas streams inputs for this specific case
        ''' </summary>
        ''' <param name="Furnace"></param>
        ''' <param name="IsProposed">Specifies if it is the base case or not</param>
        ''' <param name="Value"></param>
        ''' <remarks></remarks>
        Public Shared Sub SetCachedValue(ByVal Furnace As DirectFurnace, ByVal IsProposed As Boolean, ByVal Value As FurnaceEnergyBalance_EnergyAndGasStreamsInputs)
            If IsProposed Then
                ' Stores the value under the scenario, name and hash-code key that GetCachedValue
                ' and IsInCache read.
                CachedValues.SetValue("Proposed", Furnace.Name, Furnace.GetHashCode, Value)
            Else
                CachedValues.SetValue("Base", Furnace.Name, Furnace.GetHashCode, Value)
            End If
        End Sub
#End Region

    End Class

End Namespace
