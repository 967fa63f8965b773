' Computes the average-load heat balance of one compressor stage in the compression room: the heat
' taken out of the gas by the intercooler or aftercooler, the heat carried away by injected oil,
' the oil mass and volume flows that follow from that heat, the average-load gas flow and the
' inlet gas density. StageIndex -1 marks the last stage throughout. Oil_Mass turns a cooling load,
' such as the one QOilAverageLoad returns, into kg/s, and Oil_Volume turns that mass flow into a
' volume flow. Every function reports errors through ExceptionAppend and returns -1, or a -1
' measure, instead of throwing.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Util
Imports GalviNor.Units
Imports AirSteam

Namespace Compression


    Partial Public Class CompressionRoom
        Inherits AEquipmentRoom


#Region "Algorithm Calculation of Compression room"


        ''' <summary>
        ''' Returns the heat the cooler removes from the gas, in the power unit of its inputs.
        ''' Temperatures arrive in Kelvin. Each branch finds the compression heat put into the gas,
        ''' then multiplies it by (Tout_partload - Tcooler) / (Tout_partload - Tin), the share of
        ''' the temperature rise the cooler takes out. For example, Tin 293 K, part-load outlet 373
        ''' K and cooler outlet 303 K give 70/80 = 0.875, so 100 kW of compression heat becomes 87.5
        ''' kW. The If blocks are tested in order, and the first matching gas type returns.
        ''' </summary>
        Private Function QAirAverageLoad(ByRef Compressor As Compressor, ByVal Tin As Decimal, ByVal Tout_fullload As Decimal, ByVal Tout_partload As Decimal, ByVal QOilFullLoad As Decimal, ByVal QOilpartload As Decimal, ByVal Power_ratio As Decimal, ByVal power_average_load As Decimal, ByVal PowerFullLoad As Decimal, ByVal PressureRatio As Decimal, ByVal StageIndex As Integer) As Decimal
            Try
                Dim timeStop As Decimal = TryParse(Compressor.PercentageTimeStop)
                Dim AverageLoad As Decimal = Average_Load(Compressor)
                Dim BlowOffLoad As Decimal = TryParse(Compressor.BlowoffLoadPercentage)
                Dim AP As AirSteam.AirProperties = New AirSteam.AirProperties
                Dim TemperatureAfter_AfterCooler_Kelvin As Decimal
                ' -1 is the last stage, which uses the aftercooler outlet temperature. Any other
                ' index uses the intercooler outlet temperature.
                If StageIndex.Equals(-1) Then
                    TemperatureAfter_AfterCooler_Kelvin = CType(Compressor.TemperatureAfterAftercooler, GalviNor.Units.Temperature).Value(GalviNor.Units.Temperature.Unit.Kelvin)
                Else
                    TemperatureAfter_AfterCooler_Kelvin = CType(Compressor.TemperatureAfterIntercoolers, GalviNor.Units.Temperature).Value(GalviNor.Units.Temperature.Unit.Kelvin)
                End If
                ' Treats a non-number or the -1 oil load as zero, so the oil-injected screw branch
                ' subtracts nothing.
                If Not IsValidNumber(QOilpartload) OrElse QOilpartload = -1 Then
                    QOilpartload = 0
                End If
                ' Enthalpies are taken in Celsius with an absolute humidity of 0, which means dry
                ' gas.
                Dim TIn_Celcius = Tin - Constante.Zero_Celcius
                Dim Enthalpy_Tin = ap.EnthalpyAbsoluteHumidity(TIn_Celcius, 0)
                Dim Air_flow As Decimal = AirFlowrate(Compressor)
                Dim ToutFullLoad_Celcius As Decimal = Tout_fullload - Constante.Zero_Celcius
                Dim ToutPartLoad_Celcius As Decimal

                Dim Enthalpy_ToutFullLoad As Decimal = ap.EnthalpyAbsoluteHumidity(ToutFullLoad_Celcius, 0)
                Dim Enthalpy_ToutPartLoad As Decimal

                ' With no valid part-load outlet temperature, the part-load enthalpy is set to the
                ' -1 marker.
                If IsValidNumber(Tout_partload) Then
                    ToutPartLoad_Celcius = Tout_partload - Constante.Zero_Celcius
                    Enthalpy_ToutPartLoad = ap.EnthalpyAbsoluteHumidity(ToutPartLoad_Celcius, 0)
                Else
                    Enthalpy_ToutPartLoad = -1
                End If
                'air
                If (Compressor.ModulationStrategy = GalviNor.Integration.Framework.BaseFramework.Parser.ModulationStrategy.InletVane_LowUnload And Compressor.Type_Compressor = GalviNor.Integration.Framework.BaseFramework.Parser.CompressorType.Centrifugal) Then
                    ' This branch is for centrifugal compressors with inlet-vane / low-unload
                    ' control.
                    Select Case Compressor.GasType
                        Case GalviNor.Integration.Framework.BaseFramework.Parser.EnumGasType.OtherGas
                            ' 70 % average load is the point where the method for the other-gas
                            ' case changes.
                            Dim LoadLimit As Object = 70D
                            If AverageLoad > LoadLimit Then
                                ' Above 70 % load, the supplied average-load power is taken as the
                                ' compression heat.
                                Return power_average_load * (Tout_partload - TemperatureAfter_AfterCooler_Kelvin) / (Tout_partload - Tin)
                            Else
                                ' At or below 70 %, the power at 70 % load is scaled linearly with
                                ' load. For example, a 35 % load gives half the 70 % power.
                                Return (PowerAverageLoad(Compressor, 70, Tin, Tout_fullload, PressureRatio, StageIndex) * AverageLoad / LoadLimit) * (Tout_partload - TemperatureAfter_AfterCooler_Kelvin) / (Tout_partload - Tin)
                            End If
                        Case GalviNor.Integration.Framework.BaseFramework.Parser.EnumGasType.Air
                            ' For air, the compression heat is the average-load mass flow times
                            ' the dry-air enthalpy rise from inlet to part-load outlet.
                            Return Air_flow * (Enthalpy_ToutPartLoad - Enthalpy_Tin) * (Tout_partload - TemperatureAfter_AfterCooler_Kelvin) / (Tout_partload - Tin)
                    End Select
                End If
                'air
                If (Compressor.ModulationStrategy = GalviNor.Integration.Framework.BaseFramework.Parser.ModulationStrategy.LoadUnload Or Compressor.ModulationStrategy = GalviNor.Integration.Framework.BaseFramework.Parser.ModulationStrategy.MultipleUnload) Then
                    ' Load/unload and multiple-unload compressors: for other gases, the heat is
                    ' the full-load power times the load fraction times the running fraction. For
                    ' example, 200 kW, 60 % load and 25 % stopped give 200 × 0.6 × 0.75 = 90 kW,
                    ' before the cooler share is applied.
                    Select Case Compressor.GasType
                        Case GalviNor.Integration.Framework.BaseFramework.Parser.EnumGasType.OtherGas
                            Return (PowerFullLoad * AverageLoad / 100 * (1 - (Compressor.PercentageTimeStop / 100))) * (Tout_partload - TemperatureAfter_AfterCooler_Kelvin) / (Tout_partload - Tin)
                        Case GalviNor.Integration.Framework.BaseFramework.Parser.EnumGasType.Air
                            Return Air_flow * (Enthalpy_ToutPartLoad - Enthalpy_Tin) * (Tout_partload - TemperatureAfter_AfterCooler_Kelvin) / (Tout_partload - Tin)
                    End Select
                End If
                'air
                If (Compressor.Type_Compressor = GalviNor.Integration.Framework.BaseFramework.Parser.CompressorType.Centrifugal And Compressor.ModulationStrategy = GalviNor.Integration.Framework.BaseFramework.Parser.ModulationStrategy.InletVane_Blowoff) Then
                    ' Centrifugal compressors with inlet-vane / blow-off control use the supplied
                    ' average-load power for both gas types.
                    Select Case Compressor.GasType
                        Case GalviNor.Integration.Framework.BaseFramework.Parser.EnumGasType.OtherGas
                            Return power_average_load * (Tout_partload - TemperatureAfter_AfterCooler_Kelvin) / (Tout_partload - Tin)
                        Case GalviNor.Integration.Framework.BaseFramework.Parser.EnumGasType.Air
                            Return power_average_load * (Tout_partload - TemperatureAfter_AfterCooler_Kelvin) / (Tout_partload - Tin)
                    End Select
                End If
                'air
                If (Compressor.Type_Compressor = GalviNor.Integration.Framework.BaseFramework.Parser.CompressorType.ScrewOilInjected) Then
                    ' In an oil-injected screw, the oil carries QOilpartload of the input power,
                    ' so only the rest heats the gas. This test does not look at the gas type.
                    Return (power_average_load - QOilpartload) * (Tout_partload - TemperatureAfter_AfterCooler_Kelvin) / (Tout_partload - Tin)
                Else
                    ' All remaining compressor types use the supplied power for other gases and
                    ' the enthalpy rise for air.
                    Select Case Compressor.GasType
                        Case GalviNor.Integration.Framework.BaseFramework.Parser.EnumGasType.OtherGas
                            Return (power_average_load) * (Tout_partload - TemperatureAfter_AfterCooler_Kelvin) / (Tout_partload - Tin)
                        Case GalviNor.Integration.Framework.BaseFramework.Parser.EnumGasType.Air
                            Return Air_flow * (Enthalpy_ToutPartLoad - Enthalpy_Tin) * (Tout_partload - TemperatureAfter_AfterCooler_Kelvin) / (Tout_partload - Tin)
                    End Select
                End If
            Catch e As System.OverflowException
                ExceptionAppend(e)
                Return -1
            Catch e As DivideByZeroException
                ExceptionAppend(e)
                Return -1
            Catch e As Exception
                ExceptionAppend(e)
                Return -1
            End Try
        End Function


        ''' <summary>
        ''' Returns the heat carried by the oil, in kW. Compressors that are not oil-injected screws
        ''' get 0 kW. Stages other than the last get the whole average-load power. For the last
        ''' stage, the oil gets the input power minus the heat that goes into the gas. Any invalid
        ''' input gives a CoolingLoad of -1.
        ''' </summary>
        Private Function QOilAverageLoad(ByRef Compressor As Compressor, ByVal Power_Average_Load As GalviNor.Units.CoolingLoad, ByVal PowerFullLoad As GalviNor.Units.CoolingLoad, ByVal Tin As GalviNor.Units.Temperature, ByVal ToutFullLoad As GalviNor.Units.Temperature, ByVal Pin As GalviNor.Units.Pressure, ByVal Pout As GalviNor.Units.Pressure, ByVal StageIndex As Integer) As GalviNor.Units.CoolingLoad
            Try
                Dim HAirOut As Decimal, HAirIn As Decimal
                Dim AP As AirSteam.AirProperties = New AirSteam.AirProperties
                ' timeStop holds the average load percentage from Average_Load. The 55 %
                ' thresholds below compare against this value.
                Dim timeStop As Decimal = Average_Load(Compressor)
                If Compressor.Type_Compressor = GalviNor.Integration.Framework.BaseFramework.Parser.CompressorType.ScrewOilInjected Then
                    If StageIndex.Equals(-1) Then
                        'for last stage
                        If Not GalviNor.Units.UnitUtil.AreValidNumbers(New GalviNor.Units.AMeasure() {Power_Average_Load, ToutFullLoad, Tin, Pout, Pin, PowerFullLoad}) Then
                            Return New GalviNor.Units.CoolingLoad(-1)
                        End If
                        If Not Util.AreValidNumbers(timeStop) Then
                            Return New GalviNor.Units.CoolingLoad(-1)
                        End If
                        ' The pressure ratio is Pout/Pin in psi. ToutPartLoadReal is the real
                        ' discharge temperature at the actual average load.
                        Dim ToutPartLoadReal As Decimal = ToutPartLoad(Compressor, Power_Average_Load.Value(GalviNor.Units.CoolingLoad.Unit.KiloWatt), ToutFullLoad.Value(GalviNor.Units.Temperature.Unit.Kelvin), Tin.Value(GalviNor.Units.Temperature.Unit.Kelvin), Average_Load(Compressor), Pout.Value(GalviNor.Units.Pressure.Unit.psi) / Pin.Value(GalviNor.Units.Pressure.Unit.psi), PowerFullLoad.Value(GalviNor.Units.CoolingLoad.Unit.KiloWatt), enumToutPartLoad.Real, StageIndex)
                        ' The power and the outlet temperature at 55 % load serve as the reference
                        ' point for lower loads.
                        Dim PowerAverageAtFullLoadOfLastStage As Decimal = PowerAverageLoad(Compressor, 55, Tin.Value(GalviNor.Units.Temperature.Unit.Kelvin), ToutFullLoad.Value(GalviNor.Units.Temperature.Unit.Kelvin), Pout.Value(GalviNor.Units.Pressure.Unit.psi) / Pin.Value(GalviNor.Units.Pressure.Unit.psi), StageIndex)
                        Dim ToutPartLoadAtFullLoadOfLastStage As Decimal = ToutPartLoad(Compressor, PowerAverageAtFullLoadOfLastStage, ToutFullLoad.Value(GalviNor.Units.Temperature.Unit.Kelvin), Tin.Value(GalviNor.Units.Temperature.Unit.Kelvin), timeStop, Pout.Value(GalviNor.Units.Pressure.Unit.psi) / Pin.Value(GalviNor.Units.Pressure.Unit.psi), PowerFullLoad.Value(GalviNor.Units.CoolingLoad.Unit.KiloWatt), enumToutPartLoad.Real, StageIndex)
                        'air
                        Select Case Compressor.GasType
                            Case GalviNor.Integration.Framework.BaseFramework.Parser.EnumGasType.OtherGas
                                If Not GalviNor.Units.UnitUtil.AreValidNumbers(New GalviNor.Units.AMeasure() {Power_Average_Load, Compressor.CompressorDischargeTemperature, Tin}) Then
                                    Return New GalviNor.Units.CoolingLoad(-1)
                                End If
                                If Not AreValidNumbers(ToutPartLoadReal, timeStop, PowerAverageAtFullLoadOfLastStage, ToutPartLoadAtFullLoadOfLastStage) Then
                                    Return New GalviNor.Units.CoolingLoad(-1)
                                End If
                                Select Case Compressor.ModulationStrategy
                                    Case GalviNor.Integration.Framework.BaseFramework.Parser.ModulationStrategy.VariableSpeed, GalviNor.Integration.Framework.BaseFramework.Parser.ModulationStrategy.TurnValveVariableDisplacement
                                        ' Above 55 % load, oil heat = P - P × (Tdischarge - Tin) /
                                        ' (ToutPartLoadReal - Tin). For example, 100 kW, Tin 300
                                        ' K, discharge 350 K and part-load outlet 400 K give 100 -
                                        ' 50 = 50 kW.
                                        If timeStop > 55 Then
                                            Return New GalviNor.Units.CoolingLoad(Power_Average_Load.Value(GalviNor.Units.CoolingLoad.Unit.KiloWatt) - (Power_Average_Load.Value(GalviNor.Units.CoolingLoad.Unit.KiloWatt) * (Compressor.CompressorDischargeTemperature.Value(GalviNor.Units.Temperature.Unit.Kelvin) - Tin.Value(GalviNor.Units.Temperature.Unit.Kelvin)) / (ToutPartLoadReal - Tin.Value(GalviNor.Units.Temperature.Unit.Kelvin))), GalviNor.Units.CoolingLoad.Unit.KiloWatt)
                                        Else
                                            ' At or below 55 %, the gas heat at the 55 % reference
                                            ' is scaled by load/55 and by the running fraction,
                                            ' then subtracted from P.
                                            Return New GalviNor.Units.CoolingLoad(Power_Average_Load.Value(GalviNor.Units.CoolingLoad.Unit.KiloWatt) - (
                                                ((PowerAverageAtFullLoadOfLastStage * (Compressor.CompressorDischargeTemperature.Value(GalviNor.Units.Temperature.Unit.Kelvin) - Tin.Value(GalviNor.Units.Temperature.Unit.Kelvin)) / (ToutPartLoadAtFullLoadOfLastStage - Tin.Value(GalviNor.Units.Temperature.Unit.Kelvin))) * timeStop / 55) * (1 - (Compressor.PercentageTimeStop / 100))),
                                                GalviNor.Units.CoolingLoad.Unit.KiloWatt)
                                        End If
                                    ' For load/unload control, the gas share of the full-load
                                    ' power is scaled by load/100 and by the running fraction.
                                    Case GalviNor.Integration.Framework.BaseFramework.Parser.ModulationStrategy.LoadUnload, GalviNor.Integration.Framework.BaseFramework.Parser.ModulationStrategy.MultipleUnload
                                        Return New GalviNor.Units.CoolingLoad(Power_Average_Load.Value(GalviNor.Units.CoolingLoad.Unit.KiloWatt) - (
                                                ((PowerFullLoad.Value(GalviNor.Units.CoolingLoad.Unit.KiloWatt) * (Compressor.CompressorDischargeTemperature.Value(GalviNor.Units.Temperature.Unit.Kelvin) - Tin.Value(GalviNor.Units.Temperature.Unit.Kelvin)) / (ToutPartLoadReal - Tin.Value(GalviNor.Units.Temperature.Unit.Kelvin))) * timeStop / 100) * (1 - (Compressor.PercentageTimeStop / 100))),
                                                GalviNor.Units.CoolingLoad.Unit.KiloWatt)
                                End Select
                                ' For other strategies, P × (Tpart - Tdischarge) / (Tpart - Tin)
                                ' is used. It is algebraically the same as the over-55 % formula.
                                Return New GalviNor.Units.CoolingLoad((Power_Average_Load.Value(GalviNor.Units.CoolingLoad.Unit.KiloWatt) * (ToutPartLoadReal - Compressor.CompressorDischargeTemperature.Value(GalviNor.Units.Temperature.Unit.Kelvin))) / (ToutPartLoadReal - Tin.Value(GalviNor.Units.Temperature.Unit.Kelvin)), GalviNor.Units.CoolingLoad.Unit.KiloWatt)
                            Case GalviNor.Integration.Framework.BaseFramework.Parser.EnumGasType.Air
                                If Not GalviNor.Units.UnitUtil.AreValidNumbers(New GalviNor.Units.AMeasure() {Power_Average_Load, PowerFullLoad, Tin, ToutFullLoad, Pin, Pout, Compressor.CompressorDischargeTemperature}) Then
                                    Return New GalviNor.Units.CoolingLoad(-1)
                                End If

                                ' For air, the gas heat is the average-load air flow times the
                                ' dry-air enthalpy rise from inlet to discharge temperature. The
                                ' oil takes the remainder.
                                HAirIn = AP.EnthalpyAbsoluteHumidity(Tin.Value(GalviNor.Units.Temperature.Unit.Celsius), 0)
                                HAirOut = AP.EnthalpyAbsoluteHumidity(Compressor.CompressorDischargeTemperature.Value(GalviNor.Units.Temperature.Unit.Celsius), 0)
                                'air
                                Return New GalviNor.Units.CoolingLoad(Power_Average_Load.Value(GalviNor.Units.CoolingLoad.Unit.KiloWatt) - (AirFlowAverageLoad(Compressor, Tin.Value(GalviNor.Units.Temperature.Unit.Kelvin), GalviNor.Units.enumUnit.SI) * (HAirOut - HAirIn)), GalviNor.Units.CoolingLoad.Unit.KiloWatt)
                        End Select
                    Else
                        ' For a stage that is not the last, all of the average-load power is
                        ' assigned to the oil.
                        Return New GalviNor.Units.CoolingLoad(Power_Average_Load)
                    End If
                Else
                    Return New GalviNor.Units.CoolingLoad(0, GalviNor.Units.CoolingLoad.Unit.KiloWatt)
                End If
            Catch e As Exception
                ExceptionAppend(e)
            End Try
            ' This line is reached only after an exception has been caught and recorded.
            Return New GalviNor.Units.CoolingLoad(-1)
        End Function
        ''' <summary>
        ''' Oil mass flow m = Q / (cp × ΔT), where ΔT is the compressor discharge temperature minus
        ''' the oil return temperature, both in Kelvin. For example, 50 kW with a 25 K drop gives 2
        ''' / cp kg/s, with cp in kJ/kg·K.
        ''' </summary>
        Private Function Oil_Mass(ByRef Compressor As Compressor, ByVal QOilAverageLoad As GalviNor.Units.CoolingLoad) As GalviNor.Units.MassFlow
            Try
                If Compressor.Type_Compressor = GalviNor.Integration.Framework.BaseFramework.Parser.CompressorType.ScrewOilInjected Then
                    ' A -1 load, or an invalid temperature, makes the result a MassFlow of -1.
                    If Not GalviNor.Units.UnitUtil.AreValidNumbers(New GalviNor.Units.AMeasure() {QOilAverageLoad, Compressor.CompressorDischargeTemperature, Compressor.OilReturnTemperature}) Then
                        Return New GalviNor.Units.MassFlow(-1)
                    End If
                    'QOilAverageLoad in kw , Cp In Kj/KgK   T in K
                    Return New GalviNor.Units.MassFlow((QOilAverageLoad.Value(GalviNor.Units.CoolingLoad.Unit.KiloWatt) / GalviNor.Units.SpecificHeat.GenerateOilCP().Value(GalviNor.Units.SpecificHeat.Unit.KiloJoulePerKilogramCelsius)) / (Compressor.CompressorDischargeTemperature.Value(GalviNor.Units.Temperature.Unit.Kelvin) - Compressor.OilReturnTemperature.Value(GalviNor.Units.Temperature.Unit.Kelvin)), GalviNor.Units.MassFlow.Unit.KiloPerSecond)
                Else
                    ' Compressors without oil injection have no oil flow.
                    Return New GalviNor.Units.MassFlow(0, GalviNor.Units.MassFlow.Unit.KiloPerSecond)
                End If
            Catch e As Exception
                ExceptionAppend(e)
                Return New GalviNor.Units.MassFlow(-1)
            End Try
        End Function
        ''' <summary>
        ''' Wraps the oil mass flow, in kg/s, in a liquid volume flow with an oil density of 900
        ''' kg/m³. VolumeFlowLiquid uses that density for any conversion to volume units.
        ''' </summary>
        Private Function Oil_Volume(ByRef Compressor As Compressor, ByVal Oil_Masse As GalviNor.Units.MassFlow) As GalviNor.Units.VolumeFlowLiquid

            Try
                If Compressor.Type_Compressor = GalviNor.Integration.Framework.BaseFramework.Parser.CompressorType.ScrewOilInjected Then
                    If Not GalviNor.Units.UnitUtil.AreValidNumbers(New GalviNor.Units.AMeasure() {Oil_Masse}) Then
                        ' An invalid mass flow gives -1 for both the flow and the density.
                        Return New GalviNor.Units.VolumeFlowLiquid(-1, New GalviNor.Units.Density(-1))
                    End If
                    'Densitè à prendre: 900KG/m3.
                    Return New GalviNor.Units.VolumeFlowLiquid(Oil_Masse.Value(GalviNor.Units.MassFlow.Unit.KiloPerSecond), New GalviNor.Units.Density(900, GalviNor.Units.Density.Unit.KiloPerCubicMeter), GalviNor.Units.AbstractVolumeFlow.Unit.KiloPerSecond)
                Else
                    Return New GalviNor.Units.VolumeFlowLiquid(0, New GalviNor.Units.Density(900, GalviNor.Units.Density.Unit.KiloPerCubicMeter))
                End If
            Catch e As Exception
                ExceptionAppend(e)
                Return New GalviNor.Units.VolumeFlowLiquid(-1, New GalviNor.Units.Density(-1))
            End Try

        End Function


        ''' <summary>
        ''' Average-load gas flow = capacity × load% / 100 × (1 - stop% / 100). For example, a
        ''' capacity of 2 kg/s, 80 % load and 10 % stopped time give 2 × 0.8 × 0.9 = 1.44 kg/s.
        ''' </summary>
        Private Function AirFlowAverageLoad(ByRef Compressor As Compressor, ByVal Tin As Decimal, Optional ByVal UnitDesired As GalviNor.Units.enumUnit = GalviNor.Units.enumUnit.SI) As Decimal
            Try
                Dim timeStop As Decimal = TryParse(Compressor.PercentageTimeStop)
                Dim AverageLoad As Decimal = Average_Load(Compressor)
                Dim Capacity As GalviNor.Units.VolumeFlowGas = GetCompressorCapacity(Compressor)

                ' An invalid average load gives -1 before the capacity is used.
                If Not IsValidNumber(AverageLoad) Then
                    Return -1
                End If

                ' SI gives the capacity in kg/s. US gives it in cfm.
                Select Case UnitDesired
                    Case GalviNor.Units.enumUnit.SI
                        Return Capacity.Value(CType(GalviNor.Units.AbstractVolumeFlow.Unit.KiloPerSecond, GalviNor.Units.AMeasure.Unit)) * AverageLoad / 100 * (1 - (timeStop / 100))
                    Case GalviNor.Units.enumUnit.US
                        Return Capacity.Value(CType(GalviNor.Units.AbstractVolumeFlow.Unit.cfm, GalviNor.Units.AMeasure.Unit)) * AverageLoad / 100 * (1 - (timeStop / 100))
                End Select
            Catch e As Exception
                ExceptionAppend(e)
                Return -1
            End Try

        End Function

        ''' <summary>
        ''' Inlet density from the ideal gas law, ρ = P·M / (R·T). P is absolute psi (gauge + 14.7 -
        ''' filter drop), converted to Pa through 14.7 psi = 101325 Pa. R is 8.314 J/mol·K, and M is
        ''' in kg/mol. For example, 0 psiG, no drop, 300 K and 28.97 g/mol give about 1.18 kg/m³.
        ''' </summary>
        Private Function AirDensity(ByRef Compressor As Compressor, ByVal Tin As Decimal) As Decimal
            Try
                If Util.IsValidDenominator(Tin) And UnitUtil.IsValidNumber(Compressor.MolarMass) And UnitUtil.IsValidNumber(Compressor.InitialPressure) And UnitUtil.IsValidNumber(Compressor.PressureDropInletFilter) Then
                    Return (((((Compressor.InitialPressure.Value(GalviNor.Units.Pressure.Unit.psiG) + 14.7D - Compressor.PressureDropInletFilter.Value(GalviNor.Units.Pressure.Unit.psi)) / 14.7D) * 101325) * 1) / (8.314D * Tin)) * (Compressor.MolarMass.Value(GalviNor.Units.MolecularWeight.Unit.GramPerMol) / 1000)
                End If
                ' When an input is invalid, Nothing is returned, which for a Decimal result is 0.
                ' This is different from the -1 returned after an exception.
                Return Nothing
            Catch e As Exception
                ExceptionAppend(e)
                Return -1
            End Try

        End Function


#End Region

    End Class


End Namespace
