' Solves a two-stream heat exchanger for up to three inputs marked unknown (duty, efficiency, a
' hot or cold initial or final temperature, or a flow rate) by energy balance, using a latent-heat
' model when the hot side counts as steam. CalculateUnknowns reads duty in kilowatts, temperatures
' in Celsius and flows in kg/s from the heat exchanger and both streams into fields. It checks the
' known inputs with Validate, solves the unknowns in the branch picked by CalculationMethod and
' the three unknown slots, computes LMTD, and then checks the results with ValidateUnknowns. Each
' check raises ExchangerValidated with its message stack and sets the shared IsValid flag. A
' failed check or an exception fills each unknown field and LMTD with Decimal.MaxValue through
' ResetUnknowns. Streams, exchanger, method, unknown slots and hot fluid state must be set through
' their properties before CalculateUnknowns is called; results are then read back from the
' read-only properties.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util



Namespace HeatExchange.PinchI

    Public Class ExchangerDetailsCalculator


        ''' <summary>
        ''' Supplies the duty that is read into mdecDuty and the name attached to every validation
        ''' message. CalculateUnknowns exits early, after resetting the unknowns, while this is
        ''' Nothing.
        ''' </summary>
        Private mobjHeatExchanger As HeatExchanger.HeatExchanger
        ''' <summary>
        ''' The stream whose temperatures, flow, specific heat, steam pressure and fluid type feed
        ''' the hot side of every formula. IsSteamFluid inspects it to choose between the sensible
        ''' and the latent-heat branches.
        ''' </summary>
        Private mobjHotStream As ProcessStream
        ''' <summary>
        ''' The stream that gives the cold side's temperatures, flow and specific heat. Validate
        ''' reads its specific heat without a null check, so it must be set before Validate is
        ''' called directly.
        ''' </summary>
        Private mobjColdStream As ProcessStream
        ''' <summary>
        ''' Selects the solving scheme in CalculateUnknowns. DutyUnknown and DutyKnown share one
        ''' branch chain; EfficiencyKnown derives duty and both final temperatures from the
        ''' efficiency.
        ''' </summary>
        Private menumCalculationMethod As enumExchangerCalculationMethod
        ''' <summary>
        ''' The three unknown slots are read only through the Is*Unknown functions. A quantity
        ''' counts as unknown when any slot names it, so slot order does not matter and a duplicate
        ''' entry has no further effect.
        ''' </summary>
        Private menumUnknown1 As enumExchangerUnknownInput
        Private menumUnknown2 As enumExchangerUnknownInput
        Private menumUnknown3 As enumExchangerUnknownInput

        ''' <summary>
        ''' Stored as a percentage: CalculateUnknowns multiplies the ratio by 100, and the
        ''' EfficiencyKnown case divides this value by 100 before using it.
        ''' </summary>
        Private mdecEfficiency As Decimal
        ''' <summary>
        ''' The duty in kilowatts. It is copied from the heat exchanger at the start of each
        ''' calculation and then overwritten by whichever branch solves for it.
        ''' </summary>
        Private mdecDuty As Decimal
        ''' <summary>
        ''' The temperature fields hold Celsius and the flow fields hold kg/s. These units match the
        ''' kJ/(kg·°C) specific heats in the formulas, so mixing units here would break every
        ''' balance.
        ''' </summary>
        Private mdecHotTin As Decimal
        Private mdecHotTout As Decimal
        Private mdecHotFlowRate As Decimal
        Private mdecColdTin As Decimal
        Private mdecColdTout As Decimal
        Private mdecColdFlowRate As Decimal
        ''' <summary>
        ''' Set only from Energy.CalculLMTD after solving. ResetUnknowns sets it to Decimal.MaxValue
        ''' whenever a calculation fails.
        ''' </summary>
        Private mdecLMTD As Decimal
        'Used to determine if the hot gas is a gas or a vapor
        Private menumHotFluidState As enumFluidState
        'Validation message resource ids
        Const STR_DUTY_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 7104
        ''' <summary>
        ''' Each pair of ids gives one message for a value outside its bounds and one for a value
        ''' that fails UtilModule.IsValidNumber.
        ''' </summary>
        Const STR_DUTY_IS_INVALID As Integer = 7105
        Const STR_EFFICIENCY_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 7106
        Const STR_EFFICIENCY_IS_INVALID As Integer = 7107
        Const STR_HOT_INITIAL_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 7108
        Const STR_HOT_INITIAL_TEMP_IS_INVALID As Integer = 7109
        Const STR_HOT_FINAL_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 7110
        Const STR_HOT_FINAL_TEMP_IS_INVALID As Integer = 7111
        Const STR_HOT_FLOW_RATE_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 7112
        Const STR_HOT_FLOW_RATE_IS_INVALID As Integer = 7113
        Const STR_COLD_INITIAL_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 7114
        Const STR_COLD_INITIAL_TEMP_IS_INVALID As Integer = 7115
        Const STR_COLD_FINAL_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 7116
        Const STR_COLD_FINAL_TEMP_IS_INVALID As Integer = 7117
        Const STR_COLD_FLOW_RATE_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 7118
        Const STR_COLD_FLOW_RATE_IS_INVALID As Integer = 7119
        Const STR_HOT_SPECIFIC_HEAT_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 7120
        Const STR_HOT_SPECIFIC_HEAT_IS_INVALID As Integer = 7121
        Const STR_COLD_SPECIFIC_HEAT_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 7122
        Const STR_COLD_SPECIFIC_HEAT_IS_INVALID As Integer = 7123
        Const STR_HOT_STEAM_PRESSURE_OUTSIDE_EXPECTED_RANGE_OF_OPERATION As Integer = 7124
        Const STR_HOT_STEAM_PRESSURE_IS_INVALID As Integer = 7125
        ''' <summary>
        ''' Ids 7126 to 7129 are used by the cross-checks between temperatures that Validate runs on
        ''' known inputs.
        ''' </summary>
        Const STR_COLD_INIT_TEMP_MUST_BE_LOWER_THEN_COLD_FINAL_TEMP As Integer = 7126
        Const STR_HOT_INIT_TEMP_MUST_BE_HIGHER_THEN_HOT_FINAL_TEMP As Integer = 7127
        Const STR_HOT_INIT_TEMP_MUST_BE_HIGHER_THEN_COLD_FINAL_TEMP As Integer = 7128
        Const STR_HOT_FINAL_TEMP_MUST_BE_HIGHER_THEN_COLD_INIT_TEMP As Integer = 7129
        ''' <summary>
        ''' Ids 7130 to 7133 are pushed only by ValidateUnknowns, and each one names the computed
        ''' temperature that broke the ordering.
        ''' </summary>
        Const STR_INVALID_FINAL_TEMP_FOR_COLD_STREAM As Integer = 7130
        Const STR_INVALID_INIT_TEMP_FOR_HOT_STREAM As Integer = 7131
        Const STR_INVALID_INIT_TEMP_FOR_COLD_STREAM As Integer = 7132
        Const STR_INVALID_FINAL_TEMP_FOR_HOT_STREAM As Integer = 7133
        ''' <summary>
        ''' Pushed by ValidateUnknowns when a steam hot side's saturation temperature does not
        ''' exceed the cold final temperature.
        ''' </summary>
        Const STR_STEAM_PRESSURE_TOO_LOW_TO_ALLOW_COLD_FINAL_TEMP_TO_BE_REACHED As Integer = 7183


        'Is false if the last validation was unsuccessful. It is used to 
        ' prevent the calculation of pinch values
        Private mboolIsValid As Boolean

        ''' <summary>
        ''' CalculateUnknowns raises this once after Validate and, when the inputs pass, a second
        ''' time after ValidateUnknowns. Each stack it passes ends with the exchanger-name item
        ''' pushed last, so that item is on top.
        ''' </summary>
        Public Event ExchangerValidated(ByVal ErrorStack As Stack(Of ValidationItem))

        ''' <summary>
        ''' CalculateUnknowns reads this exchanger again on every run and never assigns computed
        ''' values back to it.
        ''' </summary>
        Public Property HeatExchanger() As HeatExchanger.HeatExchanger
            Get
                Return mobjHeatExchanger
            End Get
            Set(ByVal value As HeatExchanger.HeatExchanger)
                mobjHeatExchanger = value
            End Set
        End Property

        ''' <summary>
        ''' Changing this stream can change what IsSteamFluid returns, and with it which formulas
        ''' and checks apply.
        ''' </summary>
        Public Property HotStream() As ProcessStream
            Get
                Return mobjHotStream
            End Get
            Set(ByVal value As ProcessStream)
                mobjHotStream = value
            End Set
        End Property

        Public Property ColdStream() As ProcessStream
            Get
                Return mobjColdStream
            End Get
            Set(ByVal value As ProcessStream)
                mobjColdStream = value
            End Set
        End Property

        ''' <summary>
        ''' Read/write because it is an input when CalculationMethod is EfficiencyKnown and an
        ''' output, in percent, under the duty-based methods.
        ''' </summary>
        Public Property Efficiency() As Decimal
            Get
                Return mdecEfficiency
            End Get
            Set(ByVal value As Decimal)
                mdecEfficiency = value
            End Set
        End Property

        Public Property CalculationMethod() As enumExchangerCalculationMethod
            Get
                Return menumCalculationMethod
            End Get
            Set(ByVal value As enumExchangerCalculationMethod)
                menumCalculationMethod = value
            End Set
        End Property

        ''' <summary>
        ''' Together with Unknown2 and Unknown3, this names which quantities CalculateUnknowns must
        ''' solve. Quantities in no slot are taken as given and are range-checked by Validate.
        ''' </summary>
        Public Property Unknown1() As enumExchangerUnknownInput
            Get
                Return menumUnknown1
            End Get
            Set(ByVal value As enumExchangerUnknownInput)
                menumUnknown1 = value
            End Set
        End Property

        Public Property Unknown2() As enumExchangerUnknownInput
            Get
                Return menumUnknown2
            End Get
            Set(ByVal value As enumExchangerUnknownInput)
                menumUnknown2 = value
            End Set
        End Property

        Public Property Unknown3() As enumExchangerUnknownInput
            Get
                Return menumUnknown3
            End Get
            Set(ByVal value As enumExchangerUnknownInput)
                menumUnknown3 = value
            End Set
        End Property
        ''' <summary>
        ''' Read only by IsSteamFluid, and only for UtilityWasteHeat hot streams, where only the Gas
        ''' state allows the steam path.
        ''' </summary>
        Public Property HotFluidState() As enumFluidState
            Get
                Return menumHotFluidState
            End Get
            Set(ByVal value As enumFluidState)
                menumHotFluidState = value
            End Set
        End Property
        ''' <summary>
        ''' Duty and the other read-only values below hold whatever the last CalculateUnknowns
        ''' produced, or Decimal.MaxValue for an unknown after a failure. They are never written
        ''' back to the streams.
        ''' </summary>
        Public ReadOnly Property Duty() As Decimal
            Get
                Return mdecDuty
            End Get
        End Property

        Public ReadOnly Property HotTin() As Decimal
            Get
                Return mdecHotTin
            End Get
        End Property

        Public ReadOnly Property HotTout() As Decimal
            Get
                Return mdecHotTout
            End Get
        End Property

        Public ReadOnly Property HotFlowRate() As Decimal
            Get
                Return mdecHotFlowRate
            End Get
        End Property

        Public ReadOnly Property ColdTin() As Decimal
            Get
                Return mdecColdTin
            End Get
        End Property

        Public ReadOnly Property ColdTout() As Decimal
            Get
                Return mdecColdTout
            End Get
        End Property

        Public ReadOnly Property ColdFlowRate() As Decimal
            Get
                Return mdecColdFlowRate
            End Get
        End Property

        Public ReadOnly Property LMTD() As Decimal
            Get
                Return mdecLMTD
            End Get
        End Property

        ''' <summary>
        ''' Reflects only the most recent Validate or ValidateUnknowns call, since each one sets it
        ''' to True before running its checks.
        ''' </summary>
        Public ReadOnly Property IsValid() As Boolean
            Get
                Return mboolIsValid
            End Get
        End Property

        ''' <summary>
        ''' Starting as valid means IsValid reads True before any calculation has run.
        ''' </summary>
        Public Sub New()
            'By default, it is valid.
            mboolIsValid = True
        End Sub

        ''' <summary>
        ''' Runs the whole pipeline: read inputs, check them, solve, compute LMTD, check results.
        ''' Any exit on failure leaves the unknown fields at Decimal.MaxValue and keeps the known
        ''' inputs as read.
        ''' </summary>
        Public Sub CalculateUnknowns()
            Try
                ' The local capacity value is overwritten by both Select branches before it is
                ' used, so its MaxValue start only matters when no method matches.
                Dim decMaximumCP As Decimal = Decimal.MaxValue
                Dim decHotFlowRate As Decimal = Decimal.MaxValue
                Dim decColdFlowRate As Decimal = Decimal.MaxValue
                Dim decSteamTemperature As Decimal
                Dim decHigherSpecificEnthalpy As Decimal
                ' Supplies saturation temperature and saturated gas and liquid enthalpies for the
                ' steam branches. A new instance is made on every call.
                Dim objSteamProp As New AirSteam.SteamProperties
                Dim objErrorStack As Stack(Of ValidationItem)
                'part of validation...
                If mobjHeatExchanger Is Nothing Or _
                                mobjHotStream Is Nothing Or _
                                mobjColdStream Is Nothing Then

                    ' Without all three objects there is nothing to read, so the unknowns are
                    ' cleared and no event is raised.
                    ResetUnknowns()
                    Exit Sub
                End If

                ' Every field is refreshed from its source here, including fields marked unknown.
                ' Validate then skips the unknown ones, and the solving branch overwrites them.
                mdecDuty = mobjHeatExchanger.Duty.Value(HeatLoad.Unit.KiloWatt)
                mdecHotTin = (mobjHotStream.InitialTemperature).Value(Temperature.Unit.Celsius)
                mdecHotTout = (mobjHotStream.FinalTemperature).Value(Temperature.Unit.Celsius)
                mdecHotFlowRate = (mobjHotStream.FlowRate).Value(MassFlow.Unit.KiloPerSecond)
                mdecColdTin = (mobjColdStream.InitialTemperature).Value(Temperature.Unit.Celsius)
                mdecColdTout = (mobjColdStream.FinalTemperature).Value(Temperature.Unit.Celsius)
                mdecColdFlowRate = (mobjColdStream.FlowRate).Value(MassFlow.Unit.KiloPerSecond)

                ' Validate sees the values just read. Its result both raises the event and
                ' decides, through mboolIsValid, whether solving goes ahead.
                objErrorStack = Validate("")
                RaiseEvent ExchangerValidated(objErrorStack)

                ' Any input error stops the run before a formula can divide by a bad flow or
                ' temperature difference.
                If Not mboolIsValid Then
                    ResetUnknowns()
                    Exit Sub
                End If

                ' The formulas work on these local flows (kg/s, as read), and each computed flow is
                ' stored back in its field. Where a flow is unknown, the value read from
                ' the stream only fills this local until the branch overwrites it.
                decHotFlowRate = mdecHotFlowRate
                ' A branch that solves a flow assigns both the local and the field, so the
                ' capacity calculation further down uses the solved flow.
                decColdFlowRate = mdecColdFlowRate

                ' A method outside the listed cases solves nothing, yet LMTD and ValidateUnknowns
                ' still run on the values as read.
                Select Case menumCalculationMethod

                    ' Both duty-based methods use the same If/ElseIf chain, and the first matching
                    ' combination wins. Every branch requires Efficiency to be unknown. The
                    ' branches where duty is unknown come first and take duty from the stream that
                    ' is fully known; the later pairs use the exchanger's duty.
                    Case enumExchangerCalculationMethod.DutyUnknown, enumExchangerCalculationMethod.DutyKnown

                        ' The hot temperature and flow branches solve duty from the cold side,
                        ' while the cold branches solve it from the hot side. Steam variants split
                        ' on IsSteamFluid because a condensing hot side has no sensible
                        ' temperature drop to balance.
                        If IsHotTinUnknown() And IsDutyUnknown() And IsEfficiencyUnknown() Then
                            'If this is true only Hot Tin and Duty are unknown. So we need to calculate Duty (Q) with the cold stream.
                            mdecDuty = (New HeatLoad(decColdFlowRate, mobjColdStream.SpecificHeat, mdecColdTout, mdecColdTin)).Value(HeatLoad.Unit.KiloWatt)
                            ' HotTin = HotTout + Q/(m·cp). For example, with Q = 100 kW, hot flow
                            ' 2 kg/s, cp 2.5 and HotTout 80 °C: m·cp = 5, so HotTin = (100 + 400)
                            ' / 5 = 100 °C.
                            mdecHotTin = (mdecDuty + (decHotFlowRate * mobjHotStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) _
                             * mdecHotTout)) / (decHotFlowRate * mobjHotStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius))
                        ElseIf IsHotToutUnknown() And IsDutyUnknown() And IsEfficiencyUnknown() Then
                            'If this is true only Hot Tout and Duty are unknown. So we need to calculate Duty (Q) with the cold stream.
                            mdecDuty = (New HeatLoad(decColdFlowRate, mobjColdStream.SpecificHeat, mdecColdTout, mdecColdTin)).Value(HeatLoad.Unit.KiloWatt)
                            ' HotTout = HotTin − Q/(m·cp). With Q = 100, m·cp = 5 and HotTin 100
                            ' °C, this gives (500 − 100) / 5 = 80 °C.
                            mdecHotTout = ((decHotFlowRate * mobjHotStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * mdecHotTin) - mdecDuty) _
                                                / (decHotFlowRate * mobjHotStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius))
                        ElseIf IsHotFlowRateUnknown() And IsDutyUnknown() And IsEfficiencyUnknown() And Not IsSteamFluid() Then
                            'If this is true only Hot Flow rate and Duty are unknown. 

                            mdecDuty = (New HeatLoad(decColdFlowRate, mobjColdStream.SpecificHeat, mdecColdTout, mdecColdTin)).Value(HeatLoad.Unit.KiloWatt)
                            ' m = Q / (cp·ΔT). With Q = 100, cp 2.5, HotTin 100 and HotTout 60,
                            ' the flow is 100 / (2.5 × 40) = 1 kg/s. Validate's HotTin > HotTout
                            ' check on known temperatures keeps ΔT positive here.
                            decHotFlowRate = mdecDuty / (mobjHotStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * (mdecHotTin - mdecHotTout))
                            mdecHotFlowRate = decHotFlowRate

                        ElseIf IsHotFlowRateUnknown() And IsDutyUnknown() And IsEfficiencyUnknown() And IsSteamFluid() Then
                            'If this is true only Hot Flow rate and Duty are unknown and the hot fluid is steam. 
                            mdecDuty = (New HeatLoad(decColdFlowRate, mobjColdStream.SpecificHeat, mdecColdTout, mdecColdTin)).Value(HeatLoad.Unit.KiloWatt)
                            ' The pressure passed on is (SteamPressure + 14.50377) / 14.50377, so
                            ' a SteamPressure of 0 gives 1 and a SteamPressure of 14.50377 gives
                            ' 2.
                            decSteamTemperature = objSteamProp _
                                .SaturationTemperature((mobjHotStream.SteamPressure + 14.50377) / 14.50377)
                            ' The difference between saturated gas and saturated liquid enthalpy
                            ' at one temperature is the heat given up per unit of condensing
                            ' steam. It takes the place of cp·ΔT on the hot side.
                            decHigherSpecificEnthalpy = objSteamProp _
                                .EnthalpyGasSaturated(decSteamTemperature) - _
                                  objSteamProp.EnthalpyLiquidSaturated(decSteamTemperature)

                            ' Hot flow = duty / latent heat. For example, a duty of 2000 with a
                            ' latent value of 2000 gives a flow of 1.
                            decHotFlowRate = mdecDuty / decHigherSpecificEnthalpy
                            mdecHotFlowRate = decHotFlowRate
                            ' The steam side is put at the saturation temperature, with its final
                            ' temperature 0.1 below it. This keeps the two hot temperatures
                            ' distinct for LMTD and for the checks in ValidateUnknowns.
                            mdecHotTin = decSteamTemperature
                            mdecHotTout = decSteamTemperature - 0.1
                        ElseIf IsColdTinUnknown() And IsDutyUnknown() And IsEfficiencyUnknown() And Not IsSteamFluid() Then
                            'If this is true only cold Tin and Duty are unknown.
                            mdecDuty = (New HeatLoad(decHotFlowRate, mobjHotStream.SpecificHeat, mdecHotTin, mdecHotTout)).Value(HeatLoad.Unit.KiloWatt)
                            ' ColdTin = ColdTout − Q/(m·cp). With Q = 100, cold flow 4 kg/s, cp 4
                            ' and ColdTout 50 °C: m·cp = 16, so ColdTin = (800 − 100) / 16 = 43.75
                            ' °C.
                            mdecColdTin = ((decColdFlowRate * mobjColdStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * _
                                                      mdecColdTout) - mdecDuty _
                                                      ) / (decColdFlowRate * mobjColdStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius))
                        ElseIf IsColdTinUnknown() And IsDutyUnknown() And IsEfficiencyUnknown() And IsSteamFluid() Then
                            'If this is true only cold Tin and Duty are unknown.
                            decSteamTemperature = objSteamProp.SaturationTemperature((mobjHotStream.SteamPressure + 14.50377) / 14.50377)
                            decHigherSpecificEnthalpy = objSteamProp _
                                .EnthalpyGasSaturated(decSteamTemperature) - _
                                  objSteamProp.EnthalpyLiquidSaturated(decSteamTemperature)

                            mdecHotTin = decSteamTemperature
                            mdecHotTout = decSteamTemperature - 0.1
                            ' Duty = hot flow × latent heat. A flow of 1 with a latent value of
                            ' 2000 gives 2000, and the cold side then takes that whole duty.
                            mdecDuty = decHotFlowRate * decHigherSpecificEnthalpy
                            ' This gives the same result as the non-steam cold-Tin formula,
                            ' written as a subtraction: a duty of 2000 over a cold m·cp of 40
                            ' lowers ColdTout by 50 °C.
                            mdecColdTin = mdecColdTout - (mdecDuty / (decColdFlowRate * mobjColdStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)))

                        ElseIf IsColdToutUnknown() And IsDutyUnknown() And IsEfficiencyUnknown() And Not IsSteamFluid() Then
                            'If this is true only cold Tout and Duty are unknown.
                            mdecDuty = (New HeatLoad(decHotFlowRate, mobjHotStream.SpecificHeat, mdecHotTin, mdecHotTout)).Value(HeatLoad.Unit.KiloWatt)
                            ' ColdTout = ColdTin + Q/(m·cp). With Q = 100, cold m·cp = 16 and
                            ' ColdTin 20 °C, the result is 26.25 °C.
                            mdecColdTout = (mdecDuty + (decColdFlowRate * mobjColdStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * _
                                                     mdecColdTin)) / (decColdFlowRate * mobjColdStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius))
                        ElseIf IsColdToutUnknown() And IsDutyUnknown() And IsEfficiencyUnknown() And IsSteamFluid() Then
                            'If this is true only cold Tout and Duty are unknown.
                            decSteamTemperature = objSteamProp.SaturationTemperature((mobjHotStream.SteamPressure + 14.50377) / 14.50377)
                            decHigherSpecificEnthalpy = objSteamProp _
                                .EnthalpyGasSaturated(decSteamTemperature) - _
                                  objSteamProp.EnthalpyLiquidSaturated(decSteamTemperature)

                            mdecHotTin = decSteamTemperature
                            mdecHotTout = decSteamTemperature - 0.1

                            mdecDuty = decHotFlowRate * decHigherSpecificEnthalpy
                            ' A duty of 2000 over a cold m·cp of 40 raises ColdTin by 50 °C.
                            ' Because no saturation check happens here, ValidateUnknowns later
                            ' rejects a result that reaches the steam temperature.
                            mdecColdTout = mdecColdTin + (mdecDuty / (decColdFlowRate * mobjColdStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)))

                        ElseIf IsColdFlowRateUnknown() And IsDutyUnknown() And IsEfficiencyUnknown() And Not IsSteamFluid() Then
                            'If this is true only cold flow rate and Duty are unknown.
                            mdecDuty = (New HeatLoad(decHotFlowRate, mobjHotStream.SpecificHeat, mdecHotTin, mdecHotTout)).Value(HeatLoad.Unit.KiloWatt)
                            ' Cold flow = Q / (cp·(ColdTout − ColdTin)). With Q = 100, cp 4 and a
                            ' 25 °C rise, the flow is 1 kg/s. Validate rejects ColdTin ≥ ColdTout
                            ' when both are known, which keeps this difference positive.
                            decColdFlowRate = mdecDuty / (mobjColdStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * (mdecColdTout - mdecColdTin))
                            mdecColdFlowRate = decColdFlowRate
                        ElseIf IsColdFlowRateUnknown() And IsDutyUnknown() And IsEfficiencyUnknown() And IsSteamFluid() Then
                            'If this is true only cold flow rate and Duty are unknown.
                            decSteamTemperature = objSteamProp.SaturationTemperature((mobjHotStream.SteamPressure + 14.50377) / 14.50377)
                            decHigherSpecificEnthalpy = objSteamProp _
                                .EnthalpyGasSaturated(decSteamTemperature) - _
                                  objSteamProp.EnthalpyLiquidSaturated(decSteamTemperature)

                            mdecHotTin = decSteamTemperature
                            mdecHotTout = decSteamTemperature - 0.1
                            mdecDuty = decHotFlowRate * decHigherSpecificEnthalpy
                            ' This uses the steam-based duty from the line above, so the cold flow
                            ' is the amount that this much condensing steam can heat.
                            decColdFlowRate = mdecDuty / (mobjColdStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * (mdecColdTout - mdecColdTin))
                            mdecColdFlowRate = decColdFlowRate


                        ElseIf IsHotTinUnknown() And IsColdTinUnknown() And IsEfficiencyUnknown() Then

                            'If this is true only Hot and cold Tin's are unknown.
                            mdecHotTin = ((decHotFlowRate * mobjHotStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * _
                                            mdecHotTout) + mdecDuty) / (decHotFlowRate * mobjHotStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius))
                            ' From here on the duty is known, taken from the heat exchanger. Each
                            ' side is solved from it on its own: the hot line above and this cold
                            ' line each apply Q to their own m·cp.
                            mdecColdTin = ((decColdFlowRate * mobjColdStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * _
                                                      mdecColdTout) - mdecDuty) / (decColdFlowRate * mobjColdStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius))

                        ElseIf IsHotTinUnknown() And IsColdToutUnknown() And IsEfficiencyUnknown() Then
                            'If this is true only Hot Tin and cold Tout are unknown.
                            mdecHotTin = ((decHotFlowRate * mobjHotStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * mdecHotTout) + mdecDuty) _
                                / (decHotFlowRate * mobjHotStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius))
                            ' The hot side gains Q/(m·cp) going backwards and the cold side gains
                            ' Q/(m·cp) going forwards. For example, Q = 100 with a hot m·cp of 5
                            ' and a cold m·cp of 10 gives HotTin = HotTout + 20 and ColdTout =
                            ' ColdTin + 10.
                            mdecColdTout = (mdecDuty + (decColdFlowRate * mobjColdStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * _
                                                             mdecColdTin)) / (decColdFlowRate * mobjColdStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius))

                        ElseIf IsHotTinUnknown() And IsColdFlowRateUnknown() And IsEfficiencyUnknown() Then


                            ' If this is true Hot Tin and Cold flow Rate are unknown.
                            mdecHotTin = ((decHotFlowRate * mobjHotStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * mdecHotTout) + mdecDuty) _
                                          / (decHotFlowRate * mobjHotStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius))
                            ' The solved cold flow is copied into both the local and the field, so
                            ' the later efficiency uses it rather than the value read from the
                            ' stream.
                            decColdFlowRate = mdecDuty / (mobjColdStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * (mdecColdTout - mdecColdTin))
                            mdecColdFlowRate = decColdFlowRate

                        ElseIf IsHotToutUnknown() And IsColdTinUnknown() And IsEfficiencyUnknown() Then
                            'If this is true only Hot Tout and cold Tin are unknown.
                            mdecHotTout = ((decHotFlowRate * mobjHotStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * _
                                           mdecHotTin) - mdecDuty) / (decHotFlowRate * mobjHotStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius))
                            ' Both final-side values come from the known duty: HotTout drops
                            ' Q/(m·cp) below HotTin, and ColdTin lies Q/(m·cp) below ColdTout.
                            mdecColdTin = ((decColdFlowRate * mobjColdStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * _
                                            mdecColdTout) - mdecDuty) / (decColdFlowRate * mobjColdStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius))

                        ElseIf IsHotToutUnknown() And IsColdToutUnknown() And IsEfficiencyUnknown() Then


                            'If this is true Hot and Cold Touts are unknown.

                            mdecHotTout = ((decHotFlowRate * mobjHotStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * _
                                            mdecHotTin) - mdecDuty) / (decHotFlowRate * mobjHotStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius))
                            ' If either stream's m·cp is zero, this division throws. The Catch
                            ' block then resets the unknowns instead of leaving partial results.
                            mdecColdTout = (mdecDuty + (decColdFlowRate * mobjColdStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * _
                                             mdecColdTin)) / (decColdFlowRate * mobjColdStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius))

                        ElseIf IsHotToutUnknown() And IsColdFlowRateUnknown() And IsEfficiencyUnknown() Then


                            'If this is true Hot Tout and Cold flow Rate are unknown.
                            mdecHotTout = ((decHotFlowRate * mobjHotStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * _
                                              mdecHotTin) - mdecDuty) / (decHotFlowRate * mobjHotStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius))
                            ' The hot final temperature and the cold flow are solved
                            ' independently, both from the exchanger's duty.
                            decColdFlowRate = mdecDuty / (mobjColdStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * (mdecColdTout - mdecColdTin))
                            mdecColdFlowRate = decColdFlowRate


                        ElseIf IsHotFlowRateUnknown() And IsColdTinUnknown() And IsEfficiencyUnknown() And Not IsSteamFluid() Then
                            'If this is true Hot FLOW RATE and cold Tin are unknown.
                            decHotFlowRate = mdecDuty / (mobjHotStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * (mdecHotTin - mdecHotTout))
                            ' For a non-steam hot side, the flow comes from the sensible drop
                            ' HotTin − HotTout, using the same formula as the duty-unknown branch.
                            mdecHotFlowRate = decHotFlowRate

                            ' The cold initial temperature is solved with the original cold flow,
                            ' since the cold flow is not among the unknowns here.
                            mdecColdTin = ((decColdFlowRate * mobjColdStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * _
                                            mdecColdTout) - mdecDuty) / (decColdFlowRate * mobjColdStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius))

                        ElseIf IsHotFlowRateUnknown() And IsColdTinUnknown() And IsEfficiencyUnknown() And IsSteamFluid() Then

                            ' In the steam variant the cold side is solved first. The hot flow
                            ' then follows from the duty divided by the latent heat, and the hot
                            ' temperatures are replaced by the saturation values.
                            mdecColdTin = (mdecColdTout - (mdecDuty / (decColdFlowRate * mobjColdStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius))))
                            decSteamTemperature = objSteamProp.SaturationTemperature((mobjHotStream.SteamPressure + 14.50377) / 14.50377)
                            decHigherSpecificEnthalpy = objSteamProp _
                                .EnthalpyGasSaturated(decSteamTemperature) - _
                                  objSteamProp.EnthalpyLiquidSaturated(decSteamTemperature)

                            ' Nothing in this branch uses the hot flow as read from the stream; it
                            ' is fully replaced by duty over latent heat.
                            decHotFlowRate = (mdecDuty / decHigherSpecificEnthalpy)
                            mdecHotFlowRate = decHotFlowRate
                            mdecHotTin = decSteamTemperature
                            mdecHotTout = decSteamTemperature - 0.1


                        ElseIf IsHotFlowRateUnknown() And IsColdToutUnknown() And IsEfficiencyUnknown() And Not IsSteamFluid() Then

                            'If this is true Hot FLOW RATE and cold Tout are unknown.
                            decHotFlowRate = mdecDuty / (mobjHotStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * (mdecHotTin - mdecHotTout))
                            ' The solved hot flow is stored before the cold final temperature is
                            ' computed, although that computation uses only the cold side.
                            mdecHotFlowRate = decHotFlowRate

                            mdecColdTout = (mdecDuty + (decColdFlowRate * mobjColdStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * mdecColdTin)) _
                                / (decColdFlowRate * mobjColdStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius))

                        ElseIf IsHotFlowRateUnknown() And IsColdToutUnknown() And IsEfficiencyUnknown() And IsSteamFluid() Then

                            ' The cold final temperature comes from the exchanger's duty. The hot
                            ' side then turns that same duty into a steam flow.
                            mdecColdTout = mdecColdTin + (mdecDuty / (decColdFlowRate * mobjColdStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)))
                            decSteamTemperature = objSteamProp.SaturationTemperature((mobjHotStream.SteamPressure + 14.50377) / 14.50377)
                            decHigherSpecificEnthalpy = objSteamProp _
                                .EnthalpyGasSaturated(decSteamTemperature) - _
                                  objSteamProp.EnthalpyLiquidSaturated(decSteamTemperature)

                            decHotFlowRate = (mdecDuty / decHigherSpecificEnthalpy)
                            mdecHotFlowRate = decHotFlowRate
                            mdecHotTin = decSteamTemperature
                            mdecHotTout = decSteamTemperature - 0.1

                        ElseIf IsHotFlowRateUnknown() And IsColdFlowRateUnknown() And IsEfficiencyUnknown() And Not IsSteamFluid() Then

                            ' Both flows come from the known duty and from each stream's own
                            ' temperature span. Equal temperatures on either side make that
                            ' divisor zero, so the Catch path handles it.
                            decHotFlowRate = mdecDuty / (mobjHotStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * (mdecHotTin - mdecHotTout))
                            mdecHotFlowRate = decHotFlowRate
                            decColdFlowRate = mdecDuty / (mobjColdStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * (mdecColdTout - mdecColdTin))
                            mdecColdFlowRate = decColdFlowRate

                        ElseIf IsHotFlowRateUnknown() And IsColdFlowRateUnknown() And IsEfficiencyUnknown() And IsSteamFluid() Then

                            ' Only the cold flow uses a sensible formula. The steam flow below
                            ' again comes from duty over latent heat.
                            decColdFlowRate = mdecDuty / (mobjColdStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * (mdecColdTout - mdecColdTin))
                            mdecColdFlowRate = decColdFlowRate
                            decSteamTemperature = objSteamProp.SaturationTemperature((mobjHotStream.SteamPressure + 14.50377) / 14.50377)
                            decHigherSpecificEnthalpy = objSteamProp _
                                .EnthalpyGasSaturated(decSteamTemperature) - _
                                  objSteamProp.EnthalpyLiquidSaturated(decSteamTemperature)

                            ' Setting HotTin to the saturation temperature here also feeds the
                            ' efficiency denominator HotTin − ColdTin used just after the chain.
                            decHotFlowRate = mdecDuty / decHigherSpecificEnthalpy
                            mdecHotFlowRate = decHotFlowRate
                            mdecHotTin = decSteamTemperature
                            mdecHotTout = decSteamTemperature - 0.1

                        End If

                        ' The capacity used for efficiency is the smaller m·cp of the two streams.
                        ' For steam only the cold stream's is used, since a condensing side has no
                        ' cp-based capacity in this code.
                        If IsSteamFluid() Then
                            decMaximumCP = decColdFlowRate * mobjColdStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                        Else
                            decMaximumCP = Math.Min(decColdFlowRate * mobjColdStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius), _
                                                    decHotFlowRate * mobjHotStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius))

                        End If

                        ' When IsValidDenominator does not accept the product, efficiency is set
                        ' to Decimal.MaxValue, the same marker ResetUnknowns uses for a missing
                        ' value.
                        If IsValidDenominator(decMaximumCP * _
                                          (mdecHotTin - mdecColdTin)) Then
                            ' Efficiency = Q / (Cmin·(HotTin − ColdTin)) × 100. For example, Q =
                            ' 100, Cmin = 5, HotTin 100 and ColdTin 20 give 100 / 400 × 100 = 25
                            ' (%).
                            mdecEfficiency = (mdecDuty / (decMaximumCP * (mdecHotTin - mdecColdTin))) * 100
                        Else
                            mdecEfficiency = Decimal.MaxValue
                        End If

                    ' This branch assumes the efficiency, both initial temperatures and both flows
                    ' are known. It has no steam handling and does not consult the unknown slots.
                    Case enumExchangerCalculationMethod.EfficiencyKnown
                        ' Cmin is the smaller of the cold and hot m·cp. With a hot m·cp of 5 and a
                        ' cold m·cp of 10, it is 5.
                        decMaximumCP = Math.Min(decColdFlowRate * mobjColdStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius), _
                                                    decHotFlowRate * mobjHotStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius))
                        ' Q = (efficiency/100)·Cmin·(HotTin − ColdTin). With 50 %, Cmin 5, HotTin
                        ' 100 and ColdTin 20, Q = 0.5 × 5 × 80 = 200 kW.
                        mdecDuty = (mdecEfficiency / 100) * decMaximumCP * (mdecHotTin - mdecColdTin)
                        ' Continuing the example: HotTout = 100 − 200/5 = 60 °C. With a cold m·cp
                        ' of 10, the next line gives ColdTout = 20 + 200/10 = 40 °C.
                        mdecHotTout = (-mdecDuty / (decHotFlowRate * mobjHotStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius))) + mdecHotTin
                        mdecColdTout = (mdecDuty / (decColdFlowRate * mobjColdStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius))) + mdecColdTin

                End Select

                ' LMTD is computed from the four final temperatures, whether they were solved or
                ' read, and before the results are checked.
                mdecLMTD = Energy.CalculLMTD(mdecHotTin, mdecHotTout, mdecColdTin, mdecColdTout)

                ' ValidateUnknowns resets mboolIsValid first, so the outcome of this check alone
                ' decides whether the results are kept.
                objErrorStack = ValidateUnknowns("")
                RaiseEvent ExchangerValidated(objErrorStack)

                ' After a failed result check, only the fields marked unknown are cleared, and
                ' LMTD is cleared too; known inputs keep the values read.
                If Not mboolIsValid Then
                    ResetUnknowns()
                    Exit Sub
                End If

            Catch ex As Exception
                ' Errors such as a Decimal division by zero or overflow in any formula land here.
                ' The exception is passed to ExceptionAppend and the unknowns are then reset, so
                ' the results show Decimal.MaxValue.
                ExceptionAppend(ex)
                ResetUnknowns()
            End Try

        End Sub

        ''' <summary>
        ''' Each of these checks returns True if any of the three slots names its quantity. The
        ''' solving chain tests combinations of these results, so two unknowns named in any order
        ''' select the same branch.
        ''' </summary>
        Public Function IsDutyUnknown() As Boolean
            If menumUnknown1 = enumExchangerUnknownInput.Duty Or _
                  menumUnknown2 = enumExchangerUnknownInput.Duty Or _
                    menumUnknown3 = enumExchangerUnknownInput.Duty Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Every branch of the duty-based chain requires this to be True. If efficiency is not
        ''' among the unknowns, no branch runs, and efficiency is still overwritten just after the
        ''' chain.
        ''' </summary>
        Public Function IsEfficiencyUnknown() As Boolean
            If menumUnknown1 = enumExchangerUnknownInput.Efficiency Or _
                  menumUnknown2 = enumExchangerUnknownInput.Efficiency Or _
                    menumUnknown3 = enumExchangerUnknownInput.Efficiency Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Validate skips range checks for any quantity these functions report as unknown, since
        ''' its field still holds whatever the stream supplied.
        ''' </summary>
        Public Function IsHotTinUnknown() As Boolean
            If menumUnknown1 = enumExchangerUnknownInput.HotInitialTemperature Or _
                 menumUnknown2 = enumExchangerUnknownInput.HotInitialTemperature Or _
                    menumUnknown3 = enumExchangerUnknownInput.HotInitialTemperature Then
                Return True
            End If
            Return False
        End Function

        Public Function IsHotToutUnknown() As Boolean
            If menumUnknown1 = enumExchangerUnknownInput.HotFinalTemperature Or _
                  menumUnknown2 = enumExchangerUnknownInput.HotFinalTemperature Or _
                    menumUnknown3 = enumExchangerUnknownInput.HotFinalTemperature Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The hot-flow branches are the only ones that also split on IsSteamFluid, because a steam
        ''' flow is derived from latent heat instead of cp.
        ''' </summary>
        Public Function IsHotFlowRateUnknown() As Boolean
            If menumUnknown1 = enumExchangerUnknownInput.HotFlowRate Or _
                  menumUnknown2 = enumExchangerUnknownInput.HotFlowRate Or _
                    menumUnknown3 = enumExchangerUnknownInput.HotFlowRate Then
                Return True
            End If
            Return False
        End Function

        Public Function IsColdTinUnknown() As Boolean
            If menumUnknown1 = enumExchangerUnknownInput.ColdInitialTemperature Or _
                       menumUnknown2 = enumExchangerUnknownInput.ColdInitialTemperature Or _
                          menumUnknown3 = enumExchangerUnknownInput.ColdInitialTemperature Then
                Return True
            End If
            Return False
        End Function

        Public Function IsColdToutUnknown() As Boolean
            If menumUnknown1 = enumExchangerUnknownInput.ColdFinalTemperature Or _
                  menumUnknown2 = enumExchangerUnknownInput.ColdFinalTemperature Or _
                    menumUnknown3 = enumExchangerUnknownInput.ColdFinalTemperature Then
                Return True
            End If
            Return False
        End Function

        Public Function IsColdFlowRateUnknown() As Boolean
            If menumUnknown1 = enumExchangerUnknownInput.ColdFlowRate Or _
                  menumUnknown2 = enumExchangerUnknownInput.ColdFlowRate Or _
                    menumUnknown3 = enumExchangerUnknownInput.ColdFlowRate Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Decides whether the hot side is treated as condensing steam. The result switches
        ''' formulas in CalculateUnknowns and the checks in Validate and ValidateUnknowns, and it is
        ''' evaluated afresh on each call.
        ''' </summary>
        Public Function IsSteamFluid() As Boolean
            ' If no process stream then no value is returned
            If mobjHotStream Is Nothing Then
                Return False
            ElseIf mobjHotStream.FluidType <> StreamType.enumStreamType.ProcessGas _
                                       And mobjHotStream.FluidType <> StreamType.enumStreamType.GasEffluent _
                                       And mobjHotStream.FluidType <> StreamType.enumStreamType.WasteFlashSteam _
                                       And mobjHotStream.FluidType <> StreamType.enumStreamType.HotUtility _
                                       And mobjHotStream.FluidType <> StreamType.enumStreamType.UtilityWasteHeat Then
                ' Hot streams of any type other than the five listed are never treated as steam.
                Return False
            ElseIf mobjHotStream.FluidType = StreamType.enumStreamType.HotUtility Then
                ' For a hot utility the answer depends only on the fluid index, which ModuleStream
                ' checks against its hot-utility steam list.
                Return ModuleStream.IsHotUtilitySteamFluidIndex(mobjHotStream.Fluid)
            ElseIf mobjHotStream.FluidType = StreamType.enumStreamType.UtilityWasteHeat Then
                ' If it is a utility waste then it could also be a superheated steam where its sensible heat becomes important (in this case its state in the hot utility database will say gas instead of vapor)
                ' First check the associated gas fluid's steam state
                If menumHotFluidState <> enumFluidState.Gas Then
                    ' A waste-heat utility that is not in the Gas state is treated as non-steam,
                    ' whatever its fluid index.
                    Return False
                Else
                    Return ModuleStream.IsGasSteamFluidIndex(mobjHotStream.Fluid)
                End If
            ElseIf mobjHotStream.FluidType = StreamType.enumStreamType.WasteFlashSteam Then
                ' A waste flash steam stream is always steam, with no fluid lookup.
                Return True
            Else
                ' The remaining types, process gas and gas effluent, are steam only when
                ' ModuleStream recognises their fluid index as a gas steam fluid.
                Return ModuleStream.IsGasSteamFluidIndex(mobjHotStream.Fluid)
            End If
        End Function


        ''' <summary>
        ''' Validates the general data of the heat exchanger.
        ''' </summary>
        Public Function Validate(ByVal NameSuffix As String, Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)

            ' The bounds are reassigned before every range check, so each message shows the bounds
            ' of its own quantity.
            Dim decMinValue, decMaxValue As Decimal

            ' A caller may pass an existing stack to collect messages from several validations.
            ' Otherwise a new one is created and returned.
            If ErrorStack Is Nothing Then
                ErrorStack = New Stack(Of ValidationItem)
            End If

            ' With no heat exchanger the stack is returned untouched, and mboolIsValid keeps its
            ' previous value, because the reset below is skipped.
            If mobjHeatExchanger Is Nothing Then
                Return ErrorStack
            End If

            ' Initialization
            mboolIsValid = True

            ' Both start at Decimal.MaxValue but are always set inside a block before they are
            ' used.
            decMinValue = Decimal.MaxValue
            decMaxValue = Decimal.MaxValue

            '*** DUTY ***
            If Not IsDutyUnknown() Then

                ' Each known quantity gets two checks: IsValidNumber first, then a range. Only one
                ' message is pushed per quantity, and the integer passed with it (1 for duty, 2
                ' for efficiency, and so on up to 11) tells the fields apart.
                If UtilModule.IsValidNumber(mdecDuty) Then
                    decMinValue = -10000000
                    decMaxValue = 10000000

                    ' Duty is accepted from −10,000,000 to 10,000,000 kW. The message joins the
                    ' two bounds with the resource string 994 and closes with ").".
                    If mdecDuty < decMinValue Or mdecDuty > decMaxValue Then
                        ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, _
                                            ResourcesUtil.GetString(STR_DUTY_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) & _
                                            UtilModule.FormatNumber(decMinValue, 0, Nothing) & ResourcesUtil.GetString(994) & _
                                            UtilModule.FormatNumber(decMaxValue, 0, Nothing) & ").", _
                                            enumSeverity.Errors, 1, BaseEquipmentType.NONE))
                        mboolIsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, _
                                        ResourcesUtil.GetString(STR_DUTY_IS_INVALID), _
                                        enumSeverity.Errors, 1, BaseEquipmentType.NONE))
                    mboolIsValid = False
                End If
            End If


            '*** EFFICIENCY ***
            If Not IsEfficiencyUnknown() Then

                ' Efficiency is accepted between −50,000 and 50,000 percent, and negative values
                ' pass this check.
                If UtilModule.IsValidNumber(mdecEfficiency) Then
                    decMinValue = -50000
                    decMaxValue = 50000

                    If mdecEfficiency < decMinValue Or mdecEfficiency > decMaxValue Then
                        ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, _
                                            ResourcesUtil.GetString(STR_EFFICIENCY_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) & _
                                            UtilModule.FormatNumber(decMinValue, 0, Nothing) & ResourcesUtil.GetString(994) & _
                                            UtilModule.FormatNumber(decMaxValue, 0, Nothing) & ").", _
                                            enumSeverity.Errors, 2, BaseEquipmentType.NONE))
                        mboolIsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, _
                                        ResourcesUtil.GetString(STR_EFFICIENCY_IS_INVALID), _
                                        enumSeverity.Errors, 2, BaseEquipmentType.NONE))
                    mboolIsValid = False
                End If
            End If


            '*** INITIAL HOT STREAM TEMPERATURE ***
            If Not IsHotTinUnknown() And Not IsSteamFluid() Then
                ' Hot temperatures are skipped for a steam hot side, because CalculateUnknowns
                ' replaces them with saturation values there.
                If UtilModule.IsValidNumber(mdecHotTin) Then
                    decMinValue = -2000
                    decMaxValue = 2000

                    If mdecHotTin < decMinValue Or mdecHotTin > decMaxValue Then
                        ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, _
                                            ResourcesUtil.GetString(STR_HOT_INITIAL_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) & _
                                            UtilModule.FormatNumber(decMinValue, 0, Nothing) & ResourcesUtil.GetString(994) & _
                                            UtilModule.FormatNumber(decMaxValue, 0, Nothing) & ").", _
                                            enumSeverity.Errors, 3, BaseEquipmentType.NONE))
                        mboolIsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, _
                                        ResourcesUtil.GetString(STR_HOT_INITIAL_TEMP_IS_INVALID), _
                                        enumSeverity.Errors, 3, BaseEquipmentType.NONE))
                    mboolIsValid = False
                End If

            End If

            '*** FINAL HOT STREAM TEMPERATURE ***
            If Not IsHotToutUnknown() And Not IsSteamFluid() Then
                ' Hot final temperature uses the same −2000 to 2000 °C window as the other
                ' temperatures.
                If UtilModule.IsValidNumber(mdecHotTout) Then
                    decMinValue = -2000
                    decMaxValue = 2000

                    If mdecHotTout < decMinValue Or mdecHotTout > decMaxValue Then
                        ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, _
                                            ResourcesUtil.GetString(STR_HOT_FINAL_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) & _
                                            UtilModule.FormatNumber(decMinValue, 0, Nothing) & ResourcesUtil.GetString(994) & _
                                            UtilModule.FormatNumber(decMaxValue, 0, Nothing) & ").", _
                                            enumSeverity.Errors, 4, BaseEquipmentType.NONE))
                        mboolIsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, _
                                        ResourcesUtil.GetString(STR_HOT_FINAL_TEMP_IS_INVALID), _
                                        enumSeverity.Errors, 4, BaseEquipmentType.NONE))
                    mboolIsValid = False
                End If
            End If

            '*** HOT STREAM FLOW RATE ***
            If Not IsHotFlowRateUnknown() Then

                ' Flow rates are accepted from −5000 to 1,000,000 kg/s. Unlike the temperature
                ' windows, this range is not symmetric.
                If UtilModule.IsValidNumber(mdecHotFlowRate) Then
                    decMinValue = -5000
                    decMaxValue = 1000000

                    If mdecHotFlowRate < decMinValue Or mdecHotFlowRate > decMaxValue Then
                        ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, _
                                            ResourcesUtil.GetString(STR_HOT_FLOW_RATE_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) & _
                                            UtilModule.FormatNumber(decMinValue, 0, Nothing) & ResourcesUtil.GetString(994) & _
                                            UtilModule.FormatNumber(decMaxValue, 0, Nothing) & ").", _
                                            enumSeverity.Errors, 5, BaseEquipmentType.NONE))
                        mboolIsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, _
                                        ResourcesUtil.GetString(STR_HOT_FLOW_RATE_IS_INVALID), _
                                        enumSeverity.Errors, 5, BaseEquipmentType.NONE))
                    mboolIsValid = False
                End If

            End If

            '*** INITIAL COLD STREAM TEMPERATURE ***
            If Not IsColdTinUnknown() Then

                ' Cold temperatures are always checked, steam or not, since every branch uses
                ' them.
                If UtilModule.IsValidNumber(mdecColdTin) Then
                    decMinValue = -2000
                    decMaxValue = 2000

                    If mdecColdTin < decMinValue Or mdecColdTin > decMaxValue Then
                        ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, _
                                            ResourcesUtil.GetString(STR_COLD_INITIAL_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) & _
                                            UtilModule.FormatNumber(decMinValue, 0, Nothing) & ResourcesUtil.GetString(994) & _
                                            UtilModule.FormatNumber(decMaxValue, 0, Nothing) & ").", _
                                            enumSeverity.Errors, 8, BaseEquipmentType.NONE))
                        mboolIsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, _
                                        ResourcesUtil.GetString(STR_COLD_INITIAL_TEMP_IS_INVALID), _
                                        enumSeverity.Errors, 8, BaseEquipmentType.NONE))
                    mboolIsValid = False
                End If

            End If

            '*** FINAL COLD STREAM TEMPERATURE ***
            If Not IsColdToutUnknown() Then

                If UtilModule.IsValidNumber(mdecColdTout) Then
                    decMinValue = -2000
                    decMaxValue = 2000

                    If mdecColdTout < decMinValue Or mdecColdTout > decMaxValue Then
                        ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, _
                                            ResourcesUtil.GetString(STR_COLD_FINAL_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) & _
                                            UtilModule.FormatNumber(decMinValue, 0, Nothing) & ResourcesUtil.GetString(994) & _
                                            UtilModule.FormatNumber(decMaxValue, 0, Nothing) & ").", _
                                            enumSeverity.Errors, 9, BaseEquipmentType.NONE))
                        mboolIsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, _
                                        ResourcesUtil.GetString(STR_COLD_FINAL_TEMP_IS_INVALID), _
                                        enumSeverity.Errors, 9, BaseEquipmentType.NONE))
                    mboolIsValid = False
                End If

            End If

            '*** COLD STREAM FLOW RATE ***
            If Not IsColdFlowRateUnknown() Then

                ' The cold flow is checked only when it is given; a solved cold flow is left to
                ' the later checks.
                If UtilModule.IsValidNumber(mdecColdFlowRate) Then
                    decMinValue = -5000
                    decMaxValue = 1000000

                    If mdecColdFlowRate < decMinValue Or mdecColdFlowRate > decMaxValue Then
                        ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, _
                                            ResourcesUtil.GetString(STR_COLD_FLOW_RATE_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) & _
                                            UtilModule.FormatNumber(decMinValue, 0, Nothing) & ResourcesUtil.GetString(994) & _
                                            UtilModule.FormatNumber(decMaxValue, 0, Nothing) & ").", _
                                            enumSeverity.Errors, 10, BaseEquipmentType.NONE))
                        mboolIsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, _
                                        ResourcesUtil.GetString(STR_COLD_FLOW_RATE_IS_INVALID), _
                                        enumSeverity.Errors, 10, BaseEquipmentType.NONE))
                    mboolIsValid = False
                End If
            End If

            ' The hot specific heat is used only by the non-steam formulas, so it is checked only
            ' then. The check goes through UnitUtil because it is a unit object, not a Decimal.
            If Not IsSteamFluid() Then
                '*** HOT SPECIFIC HEAT ***
                If UnitUtil.IsValidNumber(mobjHotStream.SpecificHeat) Then
                    decMinValue = -5000
                    decMaxValue = 5000

                    ' The value is read in kJ/(kg·°C), the same unit as in the formulas, so the
                    ' bounds of −5000 to 5000 apply in that unit.
                    If mobjHotStream.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) < decMinValue Or (mobjHotStream.SpecificHeat).Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) > decMaxValue Then
                        ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, _
                                            ResourcesUtil.GetString(STR_HOT_SPECIFIC_HEAT_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) & _
                                            UtilModule.FormatNumber(decMinValue, 0, Nothing) & ResourcesUtil.GetString(994) & _
                                            UtilModule.FormatNumber(decMaxValue, 0, Nothing) & ").", _
                                            enumSeverity.Errors, 6, BaseEquipmentType.NONE))
                        mboolIsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, _
                                        ResourcesUtil.GetString(STR_HOT_SPECIFIC_HEAT_IS_INVALID), _
                                        enumSeverity.Errors, 6, BaseEquipmentType.NONE))
                    mboolIsValid = False
                End If

            End If

            '*** COLD SPECIFIC HEAT ***
            If UnitUtil.IsValidNumber(mobjColdStream.SpecificHeat) Then

                ' The cold specific heat is always needed, because every branch divides by the
                ' cold m·cp or uses it for Cmin.
                decMinValue = -5000
                decMaxValue = 5000

                If (mobjColdStream.SpecificHeat).Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) < decMinValue Or (mobjColdStream.SpecificHeat).Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) > decMaxValue Then
                    ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, _
                                        ResourcesUtil.GetString(STR_COLD_SPECIFIC_HEAT_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) & _
                                        UtilModule.FormatNumber(decMinValue, 0, Nothing) & ResourcesUtil.GetString(994) & _
                                        UtilModule.FormatNumber(decMaxValue, 0, Nothing) & ").", _
                                        enumSeverity.Errors, 11, BaseEquipmentType.NONE))
                    mboolIsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, _
                                    ResourcesUtil.GetString(STR_COLD_SPECIFIC_HEAT_IS_INVALID), _
                                    enumSeverity.Errors, 11, BaseEquipmentType.NONE))
                mboolIsValid = False
            End If


            ' -- STEAM PRESSURE
            If IsSteamFluid() Then

                ' For steam the pressure must pass IsValidNumber and lie between −5000 and 5000.
                ' It is taken as a bare Decimal with no unit conversion, like the value passed to
                ' SaturationTemperature.
                If UtilModule.IsValidNumber(mobjHotStream.SteamPressure) Then
                    decMinValue = -5000
                    decMaxValue = 5000

                    If mobjHotStream.SteamPressure < decMinValue Or mobjHotStream.SteamPressure > decMaxValue Then
                        ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, _
                                            ResourcesUtil.GetString(STR_HOT_STEAM_PRESSURE_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) & _
                                            UtilModule.FormatNumber(decMinValue, 0, Nothing) & ResourcesUtil.GetString(994) & _
                                            UtilModule.FormatNumber(decMaxValue, 0, Nothing) & ").", _
                                            enumSeverity.Errors, 7, BaseEquipmentType.NONE))
                        mboolIsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, _
                                        ResourcesUtil.GetString(STR_HOT_STEAM_PRESSURE_IS_INVALID), _
                                        enumSeverity.Errors, 7, BaseEquipmentType.NONE))
                    mboolIsValid = False
                End If
            End If

            If Not IsColdTinUnknown() And Not IsColdToutUnknown() Then
                ' The cold stream must be heated: ColdTin equal to ColdTout is rejected too. This
                ' keeps the ColdTout − ColdTin divisors in CalculateUnknowns non-zero.
                If UtilModule.IsValidNumber(mdecColdTin) And UtilModule.IsValidNumber(mdecColdTout) Then
                    ' invalid init temp = cold stream (init temp >= target temp)
                    If mdecColdTin >= mdecColdTout Then
                        ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, _
                                            ResourcesUtil.GetString(STR_COLD_INIT_TEMP_MUST_BE_LOWER_THEN_COLD_FINAL_TEMP), _
                                            enumSeverity.Errors, 8, BaseEquipmentType.NONE))
                        mboolIsValid = False
                    End If
                End If
            End If


            ' The hot stream must cool, so equal temperatures fail here as well. This keeps the
            ' HotTin − HotTout divisors non-zero in the sensible hot-flow branches.
            If Not IsHotTinUnknown() And Not IsHotToutUnknown() And Not IsSteamFluid() Then
                If UtilModule.IsValidNumber(mdecHotTin) And UtilModule.IsValidNumber(mdecHotTout) Then
                    ' invalid init temp = hot stream (init temp <= target temp)
                    If mdecHotTin <= mdecHotTout Then
                        ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, _
                                                              ResourcesUtil.GetString(STR_HOT_INIT_TEMP_MUST_BE_HIGHER_THEN_HOT_FINAL_TEMP), _
                                            enumSeverity.Errors, 3, BaseEquipmentType.NONE))
                        mboolIsValid = False
                    End If
                End If
            End If

            If Not IsSteamFluid() Then
                ' Applies only when both HotTin and ColdTout are given and the hot side is not
                ' steam. Equal values fail, so the hot stream must start strictly above the cold
                ' target.
                If Not IsHotTinUnknown() And Not IsColdToutUnknown() Then
                    ' hot initial temperature must be above cold final temperature

                    If UtilModule.IsValidNumber(mdecColdTin) And UtilModule.IsValidNumber(mdecColdTout) Then
                        If mdecHotTin <= mdecColdTout Then
                            ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, _
                                                                  ResourcesUtil.GetString(STR_HOT_INIT_TEMP_MUST_BE_HIGHER_THEN_COLD_FINAL_TEMP), _
                                                enumSeverity.Errors, 3, BaseEquipmentType.NONE))

                            mboolIsValid = False
                        End If
                    End If
                End If
            End If
            If Not IsHotToutUnknown() And Not IsColdTinUnknown() And Not IsSteamFluid() Then
                ' hot final temperature must be above cold initial temperature

                If UtilModule.IsValidNumber(mdecColdTin) And UtilModule.IsValidNumber(mdecColdTout) Then
                    ' The hot final temperature must stay strictly above the cold initial
                    ' temperature. The message is tagged 4, like the other hot-final-temperature
                    ' messages.
                    If mdecHotTout <= mdecColdTin Then
                        ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, _
                                                              ResourcesUtil.GetString(STR_HOT_FINAL_TEMP_MUST_BE_HIGHER_THEN_COLD_INIT_TEMP), _
                                                enumSeverity.Errors, 4, BaseEquipmentType.NONE))
                        mboolIsValid = False
                    End If
                End If
            End If

            ' Push the unit
            ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, BaseEquipmentType.NONE))

            ' The stack is returned with the exchanger-name item on top, so a consumer that pops
            ' sees that item first.
            Return ErrorStack

        End Function

        ''' <summary>
        ''' Checks the solved state against the temperature orderings and the steam saturation
        ''' limit. Unlike Validate, it runs on every field, whether it was given or solved.
        ''' </summary>
        Public Function ValidateUnknowns(ByVal NameSuffix As String, Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)

            ' As in Validate, messages can be added to a caller's stack or collected in a new one.
            If ErrorStack Is Nothing Then
                ErrorStack = New Stack(Of ValidationItem)
            End If
            'Initialization of validity
            mboolIsValid = True

            '' Validate algorithm
            '' 1. Stream problem
            If mdecHotTin < mdecColdTout Then
                ' Hot initial temperature below cold final temperature
                If IsColdToutUnknown() Then
                    ' The message names the unknown that caused the crossing: cold final first,
                    ' otherwise hot initial. If neither was unknown, no message is pushed, but the
                    ' line below still marks the result invalid.
                    ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, _
                                                          ResourcesUtil.GetString(STR_INVALID_FINAL_TEMP_FOR_COLD_STREAM), _
                                                        enumSeverity.Errors, -1, BaseEquipmentType.NONE))
                ElseIf IsHotTinUnknown() Then
                    ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, _
                                                          ResourcesUtil.GetString(STR_INVALID_INIT_TEMP_FOR_HOT_STREAM), _
                                                        enumSeverity.Errors, -1, BaseEquipmentType.NONE))
                End If
                ' Only a strict crossing fails here (HotTin < ColdTout), whereas Validate also
                ' rejects equality between known inputs.
                mboolIsValid = False
            End If

            '' 2. Stream problem
            If mdecHotTout < mdecColdTin Then
                ' Hot final temperature below cold initial temperature
                If IsColdTinUnknown() Then
                    ' The same pattern applies at the other end of the exchanger: the cold initial
                    ' temperature is blamed first, then the hot final one. The result is invalid
                    ' even when neither was solved.
                    ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, _
                                                          ResourcesUtil.GetString(STR_INVALID_INIT_TEMP_FOR_COLD_STREAM), _
                                                        enumSeverity.Errors, -1, BaseEquipmentType.NONE))
                ElseIf IsHotToutUnknown() Then
                    ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, _
                                                          ResourcesUtil.GetString(STR_INVALID_FINAL_TEMP_FOR_HOT_STREAM), _
                                                        enumSeverity.Errors, -1, BaseEquipmentType.NONE))
                End If
                ' Both ordering checks run, so a single call can push two messages before the
                ' steam check.
                mboolIsValid = False
            End If

            '' 3. Steam pressure
            ' Check if the steam pressure is not too low for the final temperature
            If IsSteamFluid() Then

                ' steam temperature must be above cold final temperature
                If UtilModule.IsValidNumber(mdecHotTin) And UtilModule.IsValidNumber(mdecColdTout) Then
                    ' For steam, HotTin was set to the saturation temperature. Requiring it to be
                    ' strictly above ColdTout means the pressure must be high enough for the cold
                    ' target; tag 7 ties the message to steam pressure.
                    If mdecHotTin <= mdecColdTout Then
                        ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, _
                                                             ResourcesUtil.GetString(STR_STEAM_PRESSURE_TOO_LOW_TO_ALLOW_COLD_FINAL_TEMP_TO_BE_REACHED), _
                                                enumSeverity.Errors, 7, BaseEquipmentType.NONE))
                        mboolIsValid = False
                    End If
                End If

            End If

            ' -- Pushing the type. It pushes NONE to pop the pushed type.
            ErrorStack.Push(New ValidationItem(mobjHeatExchanger.Name, BaseEquipmentType.NONE))

            ' The returned stack holds only this check's messages plus the name item; it does not
            ' include messages from the earlier Validate call.
            Return ErrorStack
        End Function

        ''' <summary>
        ''' Marks results as unavailable. Only quantities named in the unknown slots get
        ''' Decimal.MaxValue, so inputs the caller supplied survive a failed run.
        ''' </summary>
        Private Sub ResetUnknowns()
            ' An unknown field can hold a partial result from a branch that threw midway;
            ' resetting it here hides that value.
            If IsDutyUnknown() Then
                mdecDuty = Decimal.MaxValue
            End If
            If IsHotTinUnknown() Then
                mdecHotTin = Decimal.MaxValue
            End If
            If IsHotToutUnknown() Then
                mdecHotTout = Decimal.MaxValue
            End If
            If IsHotFlowRateUnknown() Then
                mdecHotFlowRate = Decimal.MaxValue
            End If
            If IsColdTinUnknown() Then
                mdecColdTin = Decimal.MaxValue
            End If
            If IsColdToutUnknown() Then
                mdecColdTout = Decimal.MaxValue
            End If
            If IsColdFlowRateUnknown() Then
                mdecColdFlowRate = Decimal.MaxValue
            End If
            ' Efficiency is cleared only when it is one of the unknowns, so under EfficiencyKnown
            ' the given percentage is kept.
            If IsEfficiencyUnknown() Then
                ' LMTD is never an input, so it is cleared on every failure, whatever the unknown
                ' slots say.
                mdecEfficiency = Decimal.MaxValue
            End If
            'Reset
            mdecLMTD = Decimal.MaxValue

        End Sub
    End Class
End Namespace
