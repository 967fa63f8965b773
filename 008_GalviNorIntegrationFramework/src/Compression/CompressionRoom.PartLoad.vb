' Estimates a compressor stage's average electrical power at part load, and the temperature of the
' gas leaving the stage at that load, as two private functions of the partial CompressionRoom
' class. PowerAverageLoad picks an empirical curve of the load fraction from the modulation
' strategy and compressor type. It scales the full-load power from PowerFullLoad by that curve and
' removes the share of time the machine is stopped. ToutPartLoad builds on that power: in Real
' mode it keeps the full-load outlet temperature, re-evaluates power at a strategy's unload
' threshold through PowerAverageLoad, or calls itself in Theorique mode, which turns power into
' temperature through air enthalpy or ToutPartLoad_OtherGas. Both record failures through
' ExceptionAppend and return Decimal.MaxValue as an error value.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Util
Imports GalviNor.Units

Namespace Compression

    Partial Public Class CompressionRoom
        Inherits AEquipmentRoom

        ''' <summary>
        ''' Returns PowerFullLoad × f(x) × (1 − PercentageTimeStop/100), with x = AverageLoad/100
        ''' and AverageLoad in percent. The first matching branch below chooses f, so branch order
        ''' decides which curve applies when a strategy appears in more than one condition. Tin,
        ''' Tout, P_Ratio_Per_Stage and StageIndex are only passed on to PowerFullLoad.
        ''' </summary>
        Private Function PowerAverageLoad(ByRef Compressor As Compressor, AverageLoad As Decimal, Tin As Decimal, Tout As Decimal,
                                          P_Ratio_Per_Stage As Decimal, StageIndex As Integer) As Decimal

            Try

                ' Both percentages are parsed from the compressor's stored values. A
                ' PercentageTimeStop of 10 scales every branch's result by 0.9, and 100 scales it
                ' to 0.
                Dim PercentageTimeStop As Decimal = TryParse(Compressor.PercentageTimeStop)
                Dim blowoffLoadPercentage As Decimal = TryParse(Compressor.BlowoffLoadPercentage)

                Dim mPowerAverageLoad As Decimal
                If Compressor.ModulationStrategy = ModulationStrategy.VariableSpeed Then
                    ' Variable speed uses f = 0.9387x + 0.0615. At 50 % load, f = 0.46935 + 0.0615
                    ' = 0.53085, and with 10 % stopped time the result is about 0.478 × full-load
                    ' power. At 100 % load f is 1.0002.
                    mPowerAverageLoad = ((0.9387 * CDbl(AverageLoad / 100) + 0.0615) * PowerFullLoad(Compressor, Tin, Tout, P_Ratio_Per_Stage, StageIndex) * (1 - (PercentageTimeStop / 100)))
                ElseIf (Compressor.ModulationStrategy = ModulationStrategy.LoadUnload) And ((Compressor.Type_Compressor = CompressorType.ScrewOilFree) Or (Compressor.Type_Compressor = CompressorType.Reciprocating) Or (Compressor.Type_Compressor = CompressorType.Centrifugal)) Or
                    ((Compressor.ModulationStrategy = ModulationStrategy.MultipleUnload) And ((Compressor.Type_Compressor = CompressorType.ScrewOilFree) Or (Compressor.Type_Compressor = CompressorType.Reciprocating) Or (Compressor.Type_Compressor = CompressorType.Centrifugal))) Then
                    ' Load/unload or multiple unload on oil-free screw, reciprocating or
                    ' centrifugal machines is linear, from 0.161 at no load to 1.0 at full load.
                    ' In VB, And binds tighter than Or, so the condition is the two strategy/type
                    ' pairs joined by Or. Because this test comes first, MultipleUnload on these
                    ' three types never reaches the later MultipleUnload branch.
                    mPowerAverageLoad = ((0.839 * CDbl(AverageLoad / 100) + 0.161) * PowerFullLoad(Compressor, Tin, Tout, P_Ratio_Per_Stage, StageIndex) * (1 - (PercentageTimeStop / 100)))
                ElseIf (Compressor.ModulationStrategy = ModulationStrategy.OnOff) Then
                    ' On/off applies to any compressor type; with 0.98x + 0.02, 2 % of full power
                    ' remains at zero load.
                    mPowerAverageLoad = ((0.98 * CDbl(AverageLoad / 100) + 0.02) * PowerFullLoad(Compressor, Tin, Tout, P_Ratio_Per_Stage, StageIndex) * (1 - (PercentageTimeStop / 100)))
                ElseIf (Compressor.Type_Compressor = CompressorType.ScrewOilInjected And Compressor.ModulationStrategy = ModulationStrategy.LoadUnload) Or (Compressor.ModulationStrategy = ModulationStrategy.MultipleUnload) Then
                    ' Covers oil-injected screws on load/unload, and MultipleUnload on any type
                    ' not caught above. The cubic rises from 0.27 at no load to about 1.0001 at
                    ' full load. At 50 % it gives 0.0464 − 0.2867 + 0.753 + 0.27 ≈ 0.783.
                    mPowerAverageLoad = ((0.371 * Math.Pow((CDbl(AverageLoad / 100)), 3) - 1.1469 * Math.Pow((CDbl(AverageLoad / 100)), 2) + 1.506 * CDbl(AverageLoad / 100)) + 0.27) * PowerFullLoad(Compressor, Tin, Tout, P_Ratio_Per_Stage, StageIndex) * (1 - (PercentageTimeStop / 100))
                ElseIf (Compressor.Type_Compressor = CompressorType.ScrewOilInjected And Compressor.ModulationStrategy = ModulationStrategy.TurnValveVariableDisplacement) Then
                    ' The oil-injected turn-valve quadratic runs from 0.489 at no load to 0.9999
                    ' at full load.
                    mPowerAverageLoad = (0.2259 * (CDbl(AverageLoad / 100)) ^ 2 + 0.285 * CDbl(AverageLoad / 100) + 0.489) * PowerFullLoad(Compressor, Tin, Tout, P_Ratio_Per_Stage, StageIndex) * (1 - (PercentageTimeStop / 100))
                ElseIf (Compressor.Type_Compressor = CompressorType.ScrewOilInjected And Compressor.ModulationStrategy = ModulationStrategy.TurnValve_LowUnload) Then
                    ' From 55 % up the turn-valve quadratic applies, giving about 0.714 at 55 %.
                    ' Below 55 % a quartic is used, starting at 0.181; at 30 % it gives about
                    ' 0.477.
                    If AverageLoad >= 55 Then
                        mPowerAverageLoad = (0.2259 * (CDbl(AverageLoad / 100)) ^ 2 + 0.285 * CDbl(AverageLoad / 100) + 0.489) * PowerFullLoad(Compressor, Tin, Tout, P_Ratio_Per_Stage, StageIndex) * (1 - (PercentageTimeStop / 100))
                    Else
                        mPowerAverageLoad = (0.7867 * (CDbl(AverageLoad / 100)) ^ 4 - 1.4355 * (CDbl(AverageLoad / 100)) ^ 3 + 0.5329 * (CDbl(AverageLoad / 100)) ^ 2 + 0.9358 * CDbl(AverageLoad / 100) + 0.181) * PowerFullLoad(Compressor, Tin, Tout, P_Ratio_Per_Stage, StageIndex) * (1 - (PercentageTimeStop / 100))
                    End If
                ElseIf (Compressor.Type_Compressor = CompressorType.ScrewOilInjected And Compressor.ModulationStrategy = ModulationStrategy.InletVane) Then
                    ' The oil-injected inlet-vane line runs from 0.61 at no load to 1.0 at full
                    ' load, so power falls only slowly as load drops.
                    mPowerAverageLoad = ((0.39 * CDbl(AverageLoad / 100) + 0.61) * PowerFullLoad(Compressor, Tin, Tout, P_Ratio_Per_Stage, StageIndex) * (1 - (PercentageTimeStop / 100)))
                ElseIf (Compressor.Type_Compressor = CompressorType.ScrewOilInjected And Compressor.ModulationStrategy = ModulationStrategy.InletVane_LowUnload) Then
                    ' From 55 % up the inlet-vane line applies; below 55 % a quintic is used, with
                    ' 0.2501 at zero load.
                    If AverageLoad >= 55 Then
                        mPowerAverageLoad = ((0.39 * CDbl(AverageLoad / 100) + 0.61) * PowerFullLoad(Compressor, Tin, Tout, P_Ratio_Per_Stage, StageIndex) * (1 - (PercentageTimeStop / 100)))
                    Else
                        mPowerAverageLoad = ((1.7628 * (CDbl(AverageLoad / 100)) ^ 5 - 3.0959 * (CDbl(AverageLoad / 100)) ^ 4 + 1.0846 * (CDbl(AverageLoad / 100)) ^ 3 - 0.0996 * (CDbl(AverageLoad / 100)) ^ 2 + 1.0984 * CDbl(AverageLoad / 100)) + 0.2501) * _
                                            PowerFullLoad(Compressor, Tin, Tout, P_Ratio_Per_Stage, StageIndex) * (1 - (PercentageTimeStop / 100))
                    End If
                ElseIf (Compressor.Type_Compressor = CompressorType.ScrewOilFree And Compressor.ModulationStrategy = ModulationStrategy.InletVane_LowUnload) Then
                    ' Oil-free screws on inlet vane with low unload use one quartic over the whole
                    ' load range, with no threshold test. Its coefficients sum to 1.0000 at full
                    ' load. The 70 % threshold for this type appears only in ToutPartLoad.
                    mPowerAverageLoad = ((1.7773 * (CDbl(AverageLoad / 100)) ^ 4 - 3.7277 * (CDbl(AverageLoad / 100)) ^ 3 + 1.9401 * (CDbl(AverageLoad / 100)) ^ 2 + 0.8483 * CDbl(AverageLoad / 100)) + 0.162) * _
                                        PowerFullLoad(Compressor, Tin, Tout, P_Ratio_Per_Stage, StageIndex) * (1 - (PercentageTimeStop / 100))
                ElseIf (Compressor.Type_Compressor = CompressorType.Centrifugal And Compressor.ModulationStrategy = ModulationStrategy.InletVane_Blowoff) Then
                    ' At or above the blowoff percentage the line is 0.6x + 0.4. Below it, the
                    ' load is held at the blowoff percentage, so power stops falling. For example,
                    ' with blowoff 60 and load 40, f = 0.6 × 0.6 + 0.4 = 0.76, the same value as
                    ' at 60 %.
                    If AverageLoad >= blowoffLoadPercentage Then
                        mPowerAverageLoad = ((0.6 * CDbl(AverageLoad / 100) + 0.4) * PowerFullLoad(Compressor, Tin, Tout, P_Ratio_Per_Stage, StageIndex) * (1 - (PercentageTimeStop / 100)))
                    Else
                        mPowerAverageLoad = ((0.6 * CDbl(blowoffLoadPercentage / 100) + 0.4) * PowerFullLoad(Compressor, Tin, Tout, P_Ratio_Per_Stage, StageIndex) * (1 - (PercentageTimeStop / 100)))
                    End If
                ElseIf (Compressor.Type_Compressor = CompressorType.Centrifugal And Compressor.ModulationStrategy = ModulationStrategy.InletVane_LowUnload) Then
                    ' Centrifugal inlet vane with low unload uses the same 0.6x + 0.4 line from 70
                    ' % up, and a cubic starting at 0.1571 below 70 %.
                    If AverageLoad >= 70 Then
                        mPowerAverageLoad = ((0.6 * CDbl(AverageLoad / 100) + 0.4) * PowerFullLoad(Compressor, Tin, Tout, P_Ratio_Per_Stage, StageIndex) * (1 - (PercentageTimeStop / 100)))
                    Else
                        mPowerAverageLoad = ((0.068 * (CDbl(AverageLoad / 100)) ^ 3 - 0.444 * (CDbl(AverageLoad / 100)) ^ 2 + 1.2179 * CDbl(AverageLoad / 100) + 0.1571) * PowerFullLoad(Compressor, Tin, Tout, P_Ratio_Per_Stage, StageIndex) * (1 - (PercentageTimeStop / 100)))
                    End If
                Else
                    ' For any unmatched type/strategy pair, Nothing converts to 0 as a Decimal, so
                    ' the caller gets zero power rather than the Decimal.MaxValue error value.
                    Return Nothing
                End If
                Return mPowerAverageLoad
            Catch ex As Exception
                ExceptionAppend(ex)
                ' The exception is recorded through ExceptionAppend rather than rethrown, and
                ' Decimal.MaxValue marks the result as failed.
                Return Decimal.MaxValue
            End Try
        End Function

        ''' <summary>
        ''' Returns the stage outlet temperature in kelvin, as the Temperature objects built from
        ''' Tin and ToutFullLoad show. Real mode applies each modulation strategy's rules and may
        ''' call this function again in Theorique mode. Theorique turns the supplied
        ''' Power_AverageLoad straight into a temperature rise. For the other-gas path, powers are
        ''' wrapped as kilowatt CoolingLoad values.
        ''' </summary>
        Private Function ToutPartLoad(ByRef Compressor As Compressor, Power_AverageLoad As Decimal, ToutFullLoad As Decimal, Tin As Decimal, Aver_load As Decimal, pressure_ratio_per_stage As Decimal, PowerFullLoad As Decimal, Tout_Mode As enumToutPartLoad, StageIndex As Integer) As Decimal

            ' If a gas Select below meets a GasType other than Air or OtherGas, this stays 0 and 0
            ' is returned.
            Dim mToutPartLoad As Decimal

            Try

                Dim air_props As New AirSteam.AirProperties

                Dim AmbientEnthalpy As Decimal
                Dim tmin As Decimal
                Dim AirMassFlow As Decimal


                ' Parsed here for the blowoff threshold test and for scaling the Air enthalpy
                ' rise; the PowerAverageLoad call further down passes the stored value directly.
                Dim blowoffLoadPercentage As Decimal = TryParse(Compressor.BlowoffLoadPercentage)

                ' Takes the dry-air inlet enthalpy (humidity 0). Tin is shifted by Zero_Celcius
                ' for the air-property lookup, and temperatures looked up from enthalpy are
                ' shifted back by the same constant.
                AmbientEnthalpy = air_props.EnthalpyAbsoluteHumidity(Tin - Zero_Celcius, 0)
                ' Mass flow is computed once per call and is used only by the Air branches, each
                ' of which checks it with IsValidDenominator before dividing.
                AirMassFlow = AirFlowrate(Compressor)

                Select Case Tout_Mode
                    Case enumToutPartLoad.Real
                        ' On/off, multiple unload and load/unload keep the full-load outlet
                        ' temperature whatever the load.
                        If Compressor.ModulationStrategy = ModulationStrategy.OnOff Then
                            Return ToutFullLoad
                        ElseIf Compressor.ModulationStrategy = ModulationStrategy.MultipleUnload Or Compressor.ModulationStrategy = ModulationStrategy.LoadUnload Then
                            Return ToutFullLoad
                        ElseIf Compressor.ModulationStrategy = ModulationStrategy.VariableSpeed Then
                            ' Variable speed uses the theoretical enthalpy balance with the
                            ' caller's average power.
                            mToutPartLoad = Me.ToutPartLoad(Compressor, Power_AverageLoad, ToutFullLoad, Tin, Aver_load, pressure_ratio_per_stage, PowerFullLoad, enumToutPartLoad.Theorique, StageIndex)

                        Else


                            ' An invalid inlet temperature returns the error value before any
                            ' threshold power is recomputed; the final fallback below also passes
                            ' through this check.
                            If Not IsValidNumber(Tin) Then
                                Return Decimal.MaxValue
                            End If
                            Dim PowerAverageLoad1 As Decimal
                            ' Below 55 % on oil-injected screws with a low-unload strategy, the
                            ' temperature is based on power recomputed at 55 %, not on
                            ' Power_AverageLoad. ToutFullLoad is passed as PowerAverageLoad's Tout
                            ' argument.
                            If (Compressor.ModulationStrategy = ModulationStrategy.TurnValve_LowUnload Or Compressor.ModulationStrategy = ModulationStrategy.InletVane_LowUnload) And Compressor.Type_Compressor = CompressorType.ScrewOilInjected And Aver_load < 55 Then
                                PowerAverageLoad1 = PowerAverageLoad(Compressor, 55, Tin, ToutFullLoad, pressure_ratio_per_stage, StageIndex)
                                Select Case Compressor.GasType
                                    Case EnumGasType.OtherGas
                                        ' Aver_load is not passed here, and the threshold power
                                        ' goes in unscaled; only the Air path below scales it by
                                        ' load.
                                        mToutPartLoad = ToutPartLoad_OtherGas(Compressor, New Temperature(Tin, Temperature.Unit.Kelvin), New Temperature(ToutFullLoad, Temperature.Unit.Kelvin), pressure_ratio_per_stage, _
                                                                             New CoolingLoad(PowerFullLoad, CoolingLoad.Unit.KiloWatt), New CoolingLoad(PowerAverageLoad1, CoolingLoad.Unit.KiloWatt), StageIndex).Value(Temperature.Unit.Kelvin)

                                    Case EnumGasType.Air
                                        If Not IsValidDenominator(AirMassFlow) Then
                                            Return Decimal.MaxValue
                                        End If
                                        ' Below 55 % the power is taken at 55 % and scaled by
                                        ' Aver_load/55 before dividing by mass flow, so the
                                        ' enthalpy rise is P55 × load / (55 × flow). For example,
                                        ' P55 = 71.4, load 40 and flow 1 add 71.4 / 1.375 ≈ 51.9
                                        ' to the inlet enthalpy. A load of 0 adds nothing and
                                        ' gives the inlet temperature.
                                        tmin = PowerAverageLoad1 * Aver_load / (AirMassFlow * 55) + AmbientEnthalpy
                                        mToutPartLoad = air_props.TemperatureEnthalpyAbsHum(tmin, 0) + Zero_Celcius

                                End Select
                            ElseIf Compressor.ModulationStrategy = ModulationStrategy.InletVane_LowUnload And Compressor.Type_Compressor = CompressorType.ScrewOilFree And Aver_load < 70 Then
                                ' Oil-free screws on inlet vane with low unload follow the same
                                ' scheme, with a 70 % threshold.
                                PowerAverageLoad1 = PowerAverageLoad(Compressor, 70, Tin, ToutFullLoad, pressure_ratio_per_stage, StageIndex)
                                Select Case Compressor.GasType
                                    Case EnumGasType.OtherGas
                                        mToutPartLoad = ToutPartLoad_OtherGas(Compressor, New Temperature(Tin, Temperature.Unit.Kelvin), New Temperature(ToutFullLoad, Temperature.Unit.Kelvin), pressure_ratio_per_stage, _
                                                                             New CoolingLoad(PowerFullLoad, CoolingLoad.Unit.KiloWatt), New CoolingLoad(PowerAverageLoad1, CoolingLoad.Unit.KiloWatt), StageIndex).Value(Temperature.Unit.Kelvin)

                                    Case EnumGasType.Air
                                        If Not IsValidDenominator(AirMassFlow) Then
                                            Return Decimal.MaxValue
                                        End If
                                        ' The scaling matches the 55 % case with 70 in its place,
                                        ' giving P70 × load / (70 × flow). At load 35 the added
                                        ' enthalpy is half of P70 / flow.
                                        tmin = PowerAverageLoad1 * Aver_load / (AirMassFlow * 70) + AmbientEnthalpy
                                        mToutPartLoad = air_props.TemperatureEnthalpyAbsHum(tmin, 0) + Zero_Celcius
                                End Select
                            ElseIf Compressor.ModulationStrategy = ModulationStrategy.InletVane_LowUnload And Compressor.Type_Compressor = CompressorType.Centrifugal And Aver_load / 100 < 0.7 Then

                                ' The test Aver_load / 100 < 0.7 is the same as Aver_load < 70;
                                ' power is taken at 70 %.
                                PowerAverageLoad1 = PowerAverageLoad(Compressor, 70, Tin, ToutFullLoad, pressure_ratio_per_stage, StageIndex)

                                Select Case Compressor.GasType
                                    Case EnumGasType.OtherGas
                                        mToutPartLoad = ToutPartLoad_OtherGas(Compressor, New Temperature(Tin, Temperature.Unit.Kelvin), New Temperature(ToutFullLoad, Temperature.Unit.Kelvin), pressure_ratio_per_stage, _
                                                                             New CoolingLoad(PowerFullLoad, CoolingLoad.Unit.KiloWatt), New CoolingLoad(PowerAverageLoad1, CoolingLoad.Unit.KiloWatt), StageIndex).Value(Temperature.Unit.Kelvin)

                                    Case EnumGasType.Air
                                        If Not IsValidDenominator(AirMassFlow) Then
                                            Return Decimal.MaxValue
                                        End If
                                        tmin = PowerAverageLoad1 * Aver_load / (AirMassFlow * 70) + AmbientEnthalpy
                                        mToutPartLoad = air_props.TemperatureEnthalpyAbsHum(tmin, 0) + Zero_Celcius
                                End Select

                            ElseIf Compressor.ModulationStrategy = ModulationStrategy.InletVane_Blowoff And Aver_load < blowoffLoadPercentage Then

                                ' Power is taken at the blowoff percentage, which matches the
                                ' power PowerAverageLoad returns for any load below that point.
                                PowerAverageLoad1 = PowerAverageLoad(Compressor, Compressor.BlowoffLoadPercentage, Tin, ToutFullLoad, pressure_ratio_per_stage, StageIndex)

                                Select Case Compressor.GasType
                                    Case EnumGasType.OtherGas
                                        mToutPartLoad = ToutPartLoad_OtherGas(Compressor, New Temperature(Tin, Temperature.Unit.Kelvin), New Temperature(ToutFullLoad, Temperature.Unit.Kelvin), pressure_ratio_per_stage, _
                                                                             New CoolingLoad(PowerFullLoad, CoolingLoad.Unit.KiloWatt), New CoolingLoad(PowerAverageLoad1, CoolingLoad.Unit.KiloWatt), StageIndex).Value(Temperature.Unit.Kelvin)

                                    Case EnumGasType.Air
                                        If Not IsValidDenominator(AirMassFlow) Then
                                            Return Decimal.MaxValue
                                        End If
                                        ' The enthalpy rise is scaled by load over the blowoff
                                        ' percentage. With blowoff 60 and load 30, the rise is
                                        ' half of P60 / flow.
                                        tmin = PowerAverageLoad1 * Aver_load / (AirMassFlow * blowoffLoadPercentage) + AmbientEnthalpy
                                        mToutPartLoad = air_props.TemperatureEnthalpyAbsHum(tmin, 0) + Zero_Celcius

                                End Select

                            Else
                                ' Other strategies, and the low-unload or blowoff cases at or
                                ' above their threshold, fall through to theoretical mode with the
                                ' caller's average power.
                                mToutPartLoad = Me.ToutPartLoad(Compressor, Power_AverageLoad, ToutFullLoad, Tin, Aver_load, pressure_ratio_per_stage, PowerFullLoad, enumToutPartLoad.Theorique, StageIndex)
                            End If
                        End If
                    Case enumToutPartLoad.Theorique

                        ' Theoretical mode uses the supplied average power directly, with no
                        ' threshold handling.
                        Select Case Compressor.GasType
                            Case EnumGasType.OtherGas
                                mToutPartLoad = ToutPartLoad_OtherGas(Compressor, New Temperature(Tin, Temperature.Unit.Kelvin), _
                                                                     New Temperature(ToutFullLoad, Temperature.Unit.Kelvin), pressure_ratio_per_stage, _
                                                                     New CoolingLoad(PowerFullLoad, CoolingLoad.Unit.KiloWatt), _
                                                                     New CoolingLoad(Power_AverageLoad, CoolingLoad.Unit.KiloWatt), StageIndex).Value(Temperature.Unit.Kelvin)

                            Case EnumGasType.Air
                                If Not IsValidDenominator(AirMassFlow) Then
                                    Return Decimal.MaxValue
                                End If
                                ' Power divided by mass flow is the enthalpy rise above the inlet.
                                ' For example, power 50 and flow 2 raise the enthalpy by 25.
                                tmin = Power_AverageLoad / AirMassFlow + AmbientEnthalpy
                                mToutPartLoad = air_props.TemperatureEnthalpyAbsHum(tmin, 0) + Zero_Celcius

                        End Select

                End Select

                ' Recursive calls store their result in mToutPartLoad, so a Decimal.MaxValue error
                ' from them is passed out here too.
                Return mToutPartLoad

            Catch ex As Exception
                ExceptionAppend(ex)
                Return Decimal.MaxValue
            End Try

        End Function

    End Class
End Namespace
