' Heat-recovery calculations of the boiler room controller for the blowdown flash steam, the
' blowdown liquid, the flash condenser and the condensing economizer. Each exchange first picks
' the proposed or base boiler room by IsProposed and finds a heat recovery stream by the unit's
' stream name. It then finds the exchanger named after the unit on that stream and reads the
' cold-side inlet temperature and flow from it. From these it builds a hot-side duty and a
' cold-side duty and hands both to Combustion.CalculateAirHeater.CalculHeatExchanger.
' MaxTemperature selects a bounding run whose cold side starts from a fixed or hot-side
' temperature. Invalid input and caught exceptions come back as a result constructed with -1, or
' as -1 itself, and exceptions are logged through Util.ExceptionAppend instead of being rethrown.
Namespace Boiler_Room

    Partial Public Class BoilerRoomController
        Inherits BaseFramework.Controller.AUtilityController
        Implements Boiler_Room.IHRToBoilerTunnel, IDeaeratorFormController, IEconomizerFormController, IBoilerFormController, IWaterheaterFormController, IFlashCondenserFormController

#Region "Blowdown Flash"

        ''' <summary>
        ''' Computes the exchange for flash steam from a blowdown. If the blowdown's flash stream
        ''' exists, the hot side is the blowdown flow cooled from its temperature before heat
        ''' recovery down to 100 °C, and the cold side is the stream's flow through the exchanger.
        ''' If no stream is found, the Else branch reports the flash energy the boiler room assigns
        ''' to the deaerator, together with the flash temperature.
        ''' </summary>
        Function BlowdownFlashHeatExchange(ByVal Blowdown As Blowdown_System.IBlowdown, ByVal IsProposed As Boolean, ByVal MaxTemperature As Boolean) As Combustion.HeatExchangerCalculationResults Implements IHRToBoilerTunnel.BlowdownFlashHeatExchange
            Try


                ' A missing or invalid blowdown returns the -1 result, the sentinel the callers
                ' test for.
                If (Blowdown Is Nothing) Then Return New Combustion.HeatExchangerCalculationResults(-1)


                If Not Blowdown.IsValid Then Return New Combustion.HeatExchangerCalculationResults(-1)

                Dim objStream As HeatExchange.Stream.HeatRecoveryStream = Nothing
                Dim objDeaerator As Deaerator_System.Deaerator = Nothing
                Dim objHXResults As New Combustion.HeatExchangerCalculationResults(-1)
                ' A Nothing stream is not an error here: it selects the deaerator branch further
                ' down.
                objStream = GetHeatRecoveryStream(Blowdown.BlowdownFlash.StreamName, IsProposed)

                If Not objStream Is Nothing Then

                    If objStream Is Nothing Then Return objHXResults


                    ' The exchanger key is the blowdown name plus a localized flash suffix, and
                    ' the same key is used for the lookup below. Any exchanger added to the stream
                    ' under another name will not be found.
                    Dim tHRTIn As Units.Temperature = objStream.GetValidatedExchangerTin(Blowdown.Name & LanguageResources.ResourcesUtil.GetString(STR_BLOWDOWN_FLASH_SUFFIX, LanguageResources.LanguageSelection.Default))

                    If Not Units.UnitUtil.IsValidNumber(tHRTIn) Then Return objHXResults


                    ' The hot supply temperature; the hot target is the fixed 100 °C passed in the
                    ' hot-duty line and in the CalculHeatExchanger call.
                    Dim tHRTOut As New Units.Temperature(Blowdown.TemperatureBeforeHeatRecovery)
                    Dim hlHXDuty As New Units.HeatLoad(0, Units.HeatLoad.Unit.KiloWatt)
                    Dim mPrev As New Units.MassFlow(-1)
                    Dim hlPrev As New Units.HeatLoad(-1)
                    Dim tPrev As New Units.Temperature(-1)
                    Dim deltataPrev As New Units.DeltaTemperature(0, Units.DeltaTemperature.Unit.Celsius)
                    Dim objExchangerPrev As HeatExchange.Stream.Exchanger.AHRExchanger = Nothing
                    Dim m As New Units.MassFlow(-1)
                    ' objExchangerPrev remains Nothing when the stream has no exchanger under this
                    ' key.
                    If objStream.Exchangers.Contains((Blowdown.Name & LanguageResources.ResourcesUtil.GetString(STR_BLOWDOWN_FLASH_SUFFIX, LanguageResources.LanguageSelection.Default))) Then
                        objExchangerPrev = objStream.Exchangers.Find(Blowdown.Name & LanguageResources.ResourcesUtil.GetString(STR_BLOWDOWN_FLASH_SUFFIX, LanguageResources.LanguageSelection.Default)).Value
                    End If
                    If IsProposed Then
                        ' A flow of -1 from BlowdownFlow is turned into zero, so the hot duty
                        ' becomes zero kW instead of being computed from -1.
                        mPrev = mobjBoilerRoomProject.ProposedBoilerroom.BlowdownFlow(Blowdown)

                        If mPrev.Value = -1 Then mPrev.Value = 0
                    Else
                        mPrev = mobjBoilerRoomProject.BaseBoilerroom.BlowdownFlow(Blowdown)
                        If mPrev.Value = -1 Then mPrev.Value = 0
                    End If
                    ' Hot-side duty from the blowdown mass flow and water cp, between the blowdown
                    ' temperature and 100 °C. The Cp written back below is derived from this load.
                    hlHXDuty = New Units.HeatLoad(mPrev, Units.SpecificHeat.GenerateWaterCP, tHRTOut, New Units.Temperature(100, Units.Temperature.Unit.Celsius))

                    'Get exchanger's mass flow from previous Exchanger
                    m = objExchangerPrev.ColdSide.FlowRate.Clone

                    If Not Units.UnitUtil.IsValidNumber(m) Then Return objHXResults
                    'Calculate exchanger's duty
                    If MaxTemperature Then
                        ' In the bounding run the cold side starts at the hot supply temperature.
                        ' Otherwise it starts from the exchanger's current cold-side final
                        ' temperature.
                        tPrev = New Units.Temperature(tHRTOut)
                    Else
                        tPrev = objExchangerPrev.ColdSide.FinalTemperature.Clone
                    End If

                    ' Cold-side duty from the stream flow and the stream substance cp, between the
                    ' cold starting temperature and the validated inlet temperature.
                    hlPrev = New Units.HeatLoad(m, objStream.Substance.Cp, tPrev, tHRTIn)
                    If MaxTemperature Then
                        ' The bounding run uses a 2.5 °C approach on both sides and leaves the
                        ' cold duty uncapped.
                        deltataPrev = New Units.DeltaTemperature(2.5D, Units.DeltaTemperature.Unit.Celsius)
                    Else
                        ' The normal run uses a zero approach, and UnitMin caps the cold duty at
                        ' the hot duty. With 120 kW available on the cold side and 80 kW in the
                        ' blowdown, for example, 80 kW is passed on.
                        deltataPrev = New Units.DeltaTemperature(0, Units.DeltaTemperature.Unit.Celsius)
                        hlPrev = Units.UnitUtil.UnitMin({hlPrev, hlHXDuty})
                    End If

                    ' Arguments appear as hot supply, hot target, hot duty and hot approach,
                    ' followed by cold supply, cold target, cold duty and cold approach. The same
                    ' deltataPrev is used on both sides.
                    objHXResults = Combustion.CalculateAirHeater.CalculHeatExchanger(tHRTOut, _
                                                                          New Units.Temperature(100, Units.Temperature.Unit.Celsius), _
                                                                          hlHXDuty, _
                                                                          deltataPrev, _
                                                                          tHRTIn, _
                                                                          tPrev, _
                                                                          hlPrev, _
                                                                          deltataPrev)

                    ' Only the normal run writes back to the blowdown flash properties. A bounding
                    ' run leaves the values shown in the diagram untouched.
                    If Not MaxTemperature Then
                        'Update Blowdown Flash Properties so that the diagram reflects...
                        Blowdown.BlowdownFlash.Tin = New Units.Temperature(objHXResults.SupplyTemperatureHotStream, Units.Temperature.Unit.Celsius)

                        Blowdown.BlowdownFlash.Tout = New Units.Temperature(objHXResults.CalculatedTargetTemperatureHotStream, Units.Temperature.Unit.Celsius)


                        ' Flowrate is stored in kg/s, the same unit used for the Cp division
                        ' below.
                        Blowdown.BlowdownFlash.Flowrate = mPrev.Value(Units.MassFlow.Unit.KiloPerSecond)

                        ' Zero flow or equal inlet and outlet temperatures give a Cp of zero. This
                        ' also keeps the next line from dividing by a zero flow.
                        If Blowdown.BlowdownFlash.Flowrate = 0 Or Blowdown.BlowdownFlash.Tin = Blowdown.BlowdownFlash.Tout Then
                            Blowdown.BlowdownFlash.Cp = New Units.SpecificHeat(0)
                        Else
                            ' Cp is the hot duty divided by the flow. For example, 168 kW over 0.5
                            ' kg/s stores 336 in kJ/kg°C units.
                            Blowdown.BlowdownFlash.Cp = New Units.SpecificHeat(hlHXDuty.Value(Units.HeatLoad.Unit.KiloWatt) / mPrev.Value(Units.MassFlow.Unit.KiloPerSecond), Units.SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                        End If
                    End If

                    Return objHXResults
                Else
                    ' Energy stays at zero kW unless the deaerator named by Blowdown.UsedBy exists
                    ' in the chosen boiler room. The target temperature is filled in either way,
                    ' and the other result fields keep what the -1 constructor set.
                    Dim Energy As Units.HeatLoad = New Units.HeatLoad(0, Units.HeatLoad.Unit.KiloWatt)
                    If IsProposed Then
                        objDeaerator = mobjBoilerRoomProject.ProposedBoilerroom.Deaerators.Find(Blowdown.UsedBy)
                        If Not objDeaerator Is Nothing Then
                            Energy = mobjBoilerRoomProject.ProposedBoilerroom.BlowdownEnergyFlash(Blowdown)
                        End If

                        objHXResults.CalculatedTargetTemperatureHotStream = mobjBoilerRoomProject.ProposedBoilerroom.BlowdownFlashTemperature(Blowdown).Value(Units.Temperature.Unit.Celsius)
                        objHXResults.EnergyExchanged = Energy
                    Else

                        objDeaerator = mobjBoilerRoomProject.BaseBoilerroom.Deaerators.Find(Blowdown.UsedBy)
                        If Not objDeaerator Is Nothing Then
                            Energy = mobjBoilerRoomProject.BaseBoilerroom.BlowdownEnergyFlash(Blowdown)
                        End If
                        objHXResults.CalculatedTargetTemperatureHotStream = mobjBoilerRoomProject.BaseBoilerroom.BlowdownFlashTemperature(Blowdown).Value(Units.Temperature.Unit.Celsius)
                        objHXResults.EnergyExchanged = Energy
                    End If
                    Return objHXResults

                End If


            Catch ex As Exception
                ' Any exception is logged and turned into the -1 result, so callers never see it.
                Util.ExceptionAppend(ex)
                Return New Combustion.HeatExchangerCalculationResults(-1)
            End Try
        End Function

        ''' <summary>
        ''' Returns the cold-side target temperature of the blowdown liquid exchange, not of the
        ''' flash exchange, or -1 for a missing or invalid blowdown or an exception.
        ''' </summary>
        Function BlowdownColdStreamTemperatureOut(ByVal Blowdown As Blowdown_System.IBlowdown, ByVal IsProposed As Boolean, ByVal MaxTemperature As Boolean) As Decimal Implements IHRToBoilerTunnel.BlowdownColdStreamTemperatureOut
            Try
                If (Blowdown Is Nothing) Then Return -1

                If Not Blowdown.IsValid Then Return -1
                'Find Blowrdown liquid description
                Return BlowdownLiquidHeatExchange(Blowdown, IsProposed, MaxTemperature).CalculatedTargetTemperatureColdStream
                '3rd Validations On Temperature and StreamName performed in UI
            Catch ex As Exception
                Util.ExceptionAppend(ex)
                Return -1
            End Try
        End Function


        ''' <summary>
        ''' Computes the exchange for the liquid that leaves the blowdown flash. The hot side starts
        ''' at the boiler room's flash temperature with a 0 °C target, and the cold side is the
        ''' exchanger flow on the liquid stream. Both sides use a 2.5 °C approach.
        ''' </summary>
        Function BlowdownLiquidHeatExchange(ByVal Blowdown As Blowdown_System.IBlowdown, ByVal IsProposed As Boolean, ByVal MaxTemperature As Boolean) As Combustion.HeatExchangerCalculationResults Implements IHRToBoilerTunnel.BlowdownLiquidHeatExchange
            Try
                If (Blowdown Is Nothing) Then Return New Combustion.HeatExchangerCalculationResults(-1)


                If Not Blowdown.IsValid Then Return New Combustion.HeatExchangerCalculationResults(-1)

                Dim objHXResults As New Combustion.HeatExchangerCalculationResults(-1)
                ' Without a liquid stream the -1 result is returned, unlike the flash method,
                ' which has a fallback.
                Dim objStream As HeatExchange.Stream.HeatRecoveryStream = GetHeatRecoveryStream(Blowdown.BlowdownLiquid.StreamName, IsProposed)
                Dim objExch As HeatExchange.Stream.Exchanger.AHRExchanger = Nothing
                If objStream Is Nothing Then Return objHXResults
                ' The exchanger key is the blowdown name plus the localized liquid suffix. objExch
                ' remains Nothing when the key is absent.
                If objStream.Exchangers.Contains((Blowdown.Name & LanguageResources.ResourcesUtil.GetString(STR_BLOWDOWN_LIQUID_SUFFIX, LanguageResources.LanguageSelection.Default))) Then
                    objExch = objStream.Exchangers.Find(Blowdown.Name & LanguageResources.ResourcesUtil.GetString(STR_BLOWDOWN_LIQUID_SUFFIX, LanguageResources.LanguageSelection.Default)).Value
                End If
                'Find the till and tout
                Dim tHRTIn As Units.Temperature = objStream.GetValidatedExchangerTin(Blowdown.Name & LanguageResources.ResourcesUtil.GetString(STR_BLOWDOWN_LIQUID_SUFFIX, LanguageResources.LanguageSelection.Default))
                If Not objStream Is Nothing Then
                    If Not Units.UnitUtil.IsValidNumber(tHRTIn) Then Return objHXResults

                    Dim tHRTOut As New Units.Temperature(0, Units.Temperature.Unit.Celsius)
                    If IsProposed Then
                        ' The liquid leaves at the flash temperature, so that temperature is the
                        ' hot supply.
                        tHRTOut = mobjBoilerRoomProject.ProposedBoilerroom.BlowdownFlashTemperature(Blowdown)
                    Else
                        tHRTOut = mobjBoilerRoomProject.BaseBoilerroom.BlowdownFlashTemperature(Blowdown)
                    End If

                    Dim hlHXDuty As New Units.HeatLoad(0, Units.HeatLoad.Unit.KiloWatt)
                    ' Water density at the hot supply temperature. It is used to build the volume
                    ' flows, including the zero fallback.
                    Dim objRho As Units.Density = Units.Density.GenerateWaterDensity(tHRTOut)
                    Dim objMLiquidFlow As Units.VolumeFlowLiquid = New Units.VolumeFlowLiquid(-1, objRho)
                    If IsProposed Then
                        objMLiquidFlow = mobjBoilerRoomProject.ProposedBoilerroom.BlowdownLiquidFlow(Blowdown)
                    Else
                        objMLiquidFlow = mobjBoilerRoomProject.BaseBoilerroom.BlowdownLiquidFlow(Blowdown)
                    End If
                    ' A -1 flow from BlowdownLiquidFlow is replaced by zero kg/s at the same
                    ' density, so the hot duty becomes zero.
                    If objMLiquidFlow.Value = -1 Then objMLiquidFlow = New Units.VolumeFlowLiquid(0, objRho, Units.AbstractVolumeFlow.Unit.KiloPerSecond)

                    ' Hot duty from the liquid flow, water cp and the supply temperature only.
                    ' This three-argument form differs from the flash method's two-temperature
                    ' load.
                    hlHXDuty = New Units.HeatLoad(objMLiquidFlow, Units.SpecificHeat.GenerateWaterCP, tHRTOut)
                    Dim hlDuty As New Units.HeatLoad(-1)
                    Dim tPrev As New Units.Temperature(-1)
                    If MaxTemperature Then
                        ' The bounding run fixes the cold-side starting temperature at 500 °C. The
                        ' normal run starts it from the exchanger's current cold-side final
                        ' temperature.
                        tPrev = New Units.Temperature(500, Units.Temperature.Unit.Celsius)
                    Else
                        tPrev = _
                        objExch.ColdSide.FinalTemperature.Clone
                    End If

                    Dim m As New Units.MassFlow(-1)
                    ' Without an exchanger m stays at -1 and the next check returns a fresh -1
                    ' result.
                    If Not objExch Is Nothing Then
                        m = _
                        objExch.ColdSide.FlowRate.Clone
                    End If

                    If Units.UnitUtil.IsValidNumber(m) Then
                        ' Cold-side duty from the exchanger flow and the stream substance cp. Here
                        ' it is not capped by the hot duty.
                        hlDuty = New Units.HeatLoad(m, objStream.Substance.Cp, tPrev, tHRTIn)
                    Else
                        Return New Combustion.HeatExchangerCalculationResults(-1)
                    End If
                    ' Hot target 0 °C and a 2.5 °C approach on both sides. The results feed the
                    ' write-back below and BlowdownColdStreamTemperatureOut.
                    objHXResults = Combustion.CalculateAirHeater.CalculHeatExchanger(tHRTOut, _
                                                                                 New Units.Temperature(0, Units.Temperature.Unit.Celsius), _
                                                                                 hlHXDuty, _
                                                                                 New Units.DeltaTemperature(2.5D, Units.DeltaTemperature.Unit.Celsius), _
                                                                                 tHRTIn, _
                                                                                 tPrev, _
                                                                                 hlDuty, _
                                                                                 New Units.DeltaTemperature(2.5D, Units.DeltaTemperature.Unit.Celsius))

                    ' As with the flash, only the normal run updates the blowdown liquid
                    ' properties used by the diagram.
                    If Not MaxTemperature Then
                        'Update Blowdown Liquid Properties so that the diagram reflects...
                        Blowdown.BlowdownLiquid.Tin = New Units.Temperature(objHXResults.SupplyTemperatureHotStream, Units.Temperature.Unit.Celsius)
                        Blowdown.BlowdownLiquid.Tout = New Units.Temperature(objHXResults.CalculatedTargetTemperatureHotStream, Units.Temperature.Unit.Celsius)
                        ' Flowrate is in kg/s, taken from the volume-flow object through its mass
                        ' unit.
                        Blowdown.BlowdownLiquid.Flowrate = objMLiquidFlow.Value(Units.AbstractVolumeFlow.Unit.KiloPerSecond)
                        'CP for CP SankeyDiagramm
                        If Blowdown.BlowdownLiquid.Tin.Value(Units.Temperature.Unit.Celsius) = Blowdown.BlowdownLiquid.Tout.Value(Units.Temperature.Unit.Celsius) _
                            Or Blowdown.BlowdownLiquid.Flowrate = 0 Then
                            Blowdown.BlowdownLiquid.Cp = New Units.SpecificHeat(0)
                        Else
                            ' For example, 42 kW over 0.2 kg/s stores 210 in kJ/kg°C units.
                            Blowdown.BlowdownLiquid.Cp = New Units.SpecificHeat(hlHXDuty.Value(Units.HeatLoad.Unit.KiloWatt) / objMLiquidFlow.Value(Units.AbstractVolumeFlow.Unit.KiloPerSecond), Units.SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                        End If
                    End If
                End If

                Return objHXResults
            Catch ex As Exception
                Util.ExceptionAppend(ex)
                Return New Combustion.HeatExchangerCalculationResults(-1)
            End Try


        End Function

#End Region

#Region "Flash Condenser"

        ''' <summary>
        ''' Calculate/Find the Temperature to the condenser. 
        ''' RThe Input Steam Flash and Input Condenser Temperature are given and the energy in the falsh is calulated
        ''' Later we will apply the energy to the condenser to calculate the next temperature
        ''' Since there maybe more than 1 heat exchanger, A heatrecovery stream. We will first verify the mass flow of the proposed and baseline project
        ''' and then or if correct use the Mass Flow of the exchanger
        ''' </summary>
        ''' <param name="FlashCondenser"></param>
        ''' <param name="IsProposed"></param>
        ''' <param name="MaxTemperature">When true will make the calculation a base line temperature</param>
        ''' <returns></returns>
        ''' <remarks>Added 2 parameters for the calculation of the blowdown flash and condenser energy</remarks>
        Public Function FlashCondenserHeatExchangeTargetTemperature(ByVal FlashCondenser As FlashCondenser_System.IFlashCondenser, ByVal IsProposed As Boolean, ByVal MaxTemperature As Boolean) As Decimal Implements IFlashCondenserFormController.CondenserTargetTemperature
            ' Runs the full condenser exchange and returns only its cold-side target temperature.
            Dim objFlashCondenserHEResult As Combustion.HeatExchangerCalculationResults = FlashCondenserHeatExchanger(FlashCondenser, IsProposed, MaxTemperature)

            ' A result equal to Nothing gives -1. Every other failure of
            ' FlashCondenserHeatExchanger returns its initial result, whose cold target is
            ' whatever the -1 constructor sets.
            If objFlashCondenserHEResult.Equals(Nothing) Then Return -1


            '3rd Validations On Temperature and StreamName performed in UI
            Return objFlashCondenserHEResult.CalculatedTargetTemperatureColdStream
        End Function

        ''' <summary>
        ''' Calculate/Find the Temperature to the condenser. 
        ''' RThe Input Steam Flash and Input Condenser Temperature are given and the energy in the falsh is calulated
        ''' Later we will apply the energy to the condenser to calculate the next temperature
        ''' Since there maybe more than 1 heat exchanger, A heatrecovery stream. We will first verify the mass flow of the proposed and baseline project
        ''' and then or if correct use the Mass Flow of the exchanger
        ''' </summary>
        ''' <param name="FlashCondenser"></param>
        ''' <param name="IsProposed"></param>
        ''' <param name="MaxTemperature"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function FlashCondenserHeatExchanger(ByVal FlashCondenser As FlashCondenser_System.IFlashCondenser, ByVal IsProposed As Boolean, ByVal MaxTemperature As Boolean) As Combustion.HeatExchangerCalculationResults Implements IFlashCondenserFormController.FlashCondenserHeatExchange
            ' The result is created before Try, so the Catch returns this same object, including
            ' anything the loop wrote into it before the exception.
            Dim objCondenserHEResult As New Combustion.HeatExchangerCalculationResults(-1)
            Try
                If FlashCondenser Is Nothing Then Return objCondenserHEResult
                If Not FlashCondenser.IsValid Then Return objCondenserHEResult

                'Verifies if we are in the case below last validation case. If both temperature and stream name are defined
                If FlashCondenser.FlashUtilisation = Boilerroom_System.enumFlashUtilisation.FlashNotRecovered Then
                    Dim dHRTIn As Decimal = FlashCondenser.TemperatureBeforeFlash.Value(Units.Temperature.Unit.Celsius)
                    If Not Util.IsValidNumber(dHRTIn) _
                        Or Not Units.UnitUtil.IsValidNumber(FlashCondenser.SteamFlow) Then
                        Return objCondenserHEResult
                    End If
                    'Case where the Flash Steam is not use therfore, Temperature out(working remain at 0kJ/Kgc and no need to run PinchI.Energy
                    Return objCondenserHEResult
                End If

                Dim objStream As HeatExchange.Stream.HeatRecoveryStream = Nothing
                Dim objExch As HeatExchange.Stream.Exchanger.AHRExchanger = Nothing
                ' The stream lookup here goes through _MainController, while the blowdown methods
                ' call GetHeatRecoveryStream directly.
                objStream = _MainController.GetHeatRecoveryStream(FlashCondenser.StreamName, IsProposed)
                'Get Exchanger Object
                If objStream Is Nothing Then Return objCondenserHEResult
                ' The exchanger is keyed by the condenser name alone, without a suffix.
                If objStream.Exchangers.Contains(FlashCondenser.Name) Then objExch = objStream.Exchangers.Find(FlashCondenser.Name).Value

                Dim tHRTIn As Units.Temperature = objStream.GetValidatedExchangerTin(FlashCondenser.Name)
                If Not objStream Is Nothing Then
                    If Not Units.UnitUtil.IsValidNumber(tHRTIn) Then Return objCondenserHEResult


                    'tPrev - Delta T_pinch between the Steam Flash Temperature to the Feedwater Temperature
                    'Only at the start
                    'Next T_Pinch is the feedwater temperature to the feedwater temperature, i.e. 0deltaT
                    Dim tPrev As New Units.Temperature(-1)
                    ' The bounding run starts the cold side at the temperature before flash. The
                    ' normal run starts it from the exchanger's current cold-side final
                    ' temperature.
                    If MaxTemperature Then
                        tPrev = New Units.Temperature(FlashCondenser.TemperatureBeforeFlash)
                    Else
                        tPrev = objExch.ColdSide.FinalTemperature.Clone
                    End If

                    ' The flow falls back in order: the exchanger's cold side, then the previous
                    ' exchanger's flow on the stream (found by this exchanger's GUID), then the
                    ' stream's own flow rate. The first valid one is kept.
                    Dim m As Units.MassFlow = objExch.ColdSide.FlowRate.Clone
                    If Not Units.UnitUtil.IsValidNumber(m) Then
                        m = objStream.GetPreviousExchangerFlow(objExch.GUID)
                    End If
                    If Not Units.UnitUtil.IsValidNumber(m) Then
                        m = New Units.MassFlow(objStream.FlowRate)
                    End If

                    If Not Units.UnitUtil.IsValidNumber(m) Then Return objCondenserHEResult

                    ' Cold-side duty from that flow and the substance cp, between the cold
                    ' starting temperature and the validated inlet temperature.
                    Dim hlHX2 As New Units.HeatLoad(m, objStream.Substance.Cp, tPrev, tHRTIn)
                    ' tDef is the hot supply temperature used only by the bounding run.
                    Dim tDef As Units.Temperature = FlashCondenser.TemperatureBeforeFlash
                    Dim TOut As New Units.Temperature(100, Units.Temperature.Unit.Celsius)

                    ' The starting condenser outlet is 100 °C in the bounding run. Otherwise it is
                    ' the cold starting temperature when that is above 100 °C: a tPrev of 120
                    ' gives 120, while 85 gives 100.
                    If MaxTemperature Then
                        TOut = New Units.Temperature(100, Units.Temperature.Unit.Celsius)
                    Else
                        If tPrev.Value(Units.Temperature.Unit.Celsius) > 100 Then
                            TOut = New Units.Temperature(tPrev)
                        Else
                            TOut = New Units.Temperature(100)
                        End If
                    End If

                    ' The loop raises TOut until the hot target ends up above the cold target,
                    ' recomputing the condenser energy at each TOut.
                    Dim hl As New Units.HeatLoad(0, Units.HeatLoad.Unit.KiloWatt)
                    Dim iCount As Integer = 0
                    'Calculate the duty availalble for the condeser
                    Do
                        'estimate hl from condenser delta T

                        If IsProposed Then
                            ' The available condenser energy depends on TOut, so it is recomputed
                            ' on every pass before the exchanger is solved.
                            hl = mobjBoilerRoomProject.ProposedBoilerroom.FlashCondenserEnergy(FlashCondenser, TOut)
                        Else
                            hl = mobjBoilerRoomProject.BaseBoilerroom.FlashCondenserEnergy(FlashCondenser, TOut)
                        End If

                        If MaxTemperature Then
                            ' The bounding run uses the temperature before flash as the hot supply
                            ' and TOut as the hot target.
                            objCondenserHEResult = Combustion.CalculateAirHeater.CalculHeatExchanger(tDef, _
                                                                                             TOut, _
                                                                                             hl, _
                                                                                             New Units.DeltaTemperature(2.5D, Units.DeltaTemperature.Unit.Celsius), _
                                                                                             tHRTIn, _
                                                                                             tPrev, _
                                                                                             hlHX2, _
                                                                                             New Units.DeltaTemperature(2.5D, Units.DeltaTemperature.Unit.Celsius))
                        Else
                            ' The normal run gives the hot side a 1 °C span, from TOut + 1 down to
                            ' TOut. For example, a TOut of 100 °C gives a supply of 101 °C.
                            objCondenserHEResult = Combustion.CalculateAirHeater.CalculHeatExchanger(New Units.Temperature(TOut.Value(Units.Temperature.Unit.Celsius) + 1, Units.Temperature.Unit.Celsius), _
                                                                                             TOut, _
                                                                                             hl, _
                                                                                             New Units.DeltaTemperature(2.5D, Units.DeltaTemperature.Unit.Celsius), _
                                                                                             tHRTIn, _
                                                                                             tPrev, _
                                                                                             hlHX2, _
                                                                                             New Units.DeltaTemperature(2.5D, Units.DeltaTemperature.Unit.Celsius))
                        End If

                        ' If the hot target comes out below the cold target, TOut moves up to the
                        ' cold target. For example, 98 against 104 makes the next pass run with
                        ' TOut 104, which in the normal run means a 105 °C supply.
                        If objCondenserHEResult.CalculatedTargetTemperatureHotStream < objCondenserHEResult.CalculatedTargetTemperatureColdStream Then
                            TOut = New Units.Temperature(objCondenserHEResult.CalculatedTargetTemperatureColdStream, Units.Temperature.Unit.Celsius)

                        End If

                        ' After more than 10 passes, each further pass prints both target
                        ' temperatures to the console for diagnosis.
                        If iCount > 10 Then
                            Console.Out.WriteLine("CalculatedTargetTemperatureHotStream=" & objCondenserHEResult.CalculatedTargetTemperatureHotStream & " CalculatedTargetTemperatureColdStream=" & objCondenserHEResult.CalculatedTargetTemperatureColdStream)
                        End If
                        iCount = iCount + 1

                        ' The loop exits when the hot target exceeds the cold target, or on the
                        ' 51st pass because iCount is checked after it is incremented. Equal
                        ' targets neither move TOut nor end the loop, so that case runs until the
                        ' pass limit.
                        If objCondenserHEResult.CalculatedTargetTemperatureHotStream > objCondenserHEResult.CalculatedTargetTemperatureColdStream Or iCount > 50 Then
                            Exit Do
                        End If
                    Loop

                    ' The condenser properties are written back after both bounding and normal
                    ' runs, unlike the blowdown methods.
                    FlashCondenser.Tin = New Units.Temperature(objCondenserHEResult.SupplyTemperatureHotStream, Units.Temperature.Unit.Celsius)

                    FlashCondenser.Tout = New Units.Temperature(objCondenserHEResult.CalculatedTargetTemperatureHotStream, Units.Temperature.Unit.Celsius)

                    ' Flowrate is the steam flow in kg/s, the divisor in the Cp formula below.
                    FlashCondenser.Flowrate = FlashCondenser.SteamFlow.Value(Units.SteamProduction.Unit.KiloPerSecond)
                    ' Equal inlet and outlet temperatures store a Cp of zero. This keeps the next
                    ' line from dividing by zero.
                    If FlashCondenser.Tin = FlashCondenser.Tout Then
                        FlashCondenser.Cp = New Units.SpecificHeat(0, Units.SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                    Else
                        ' Cp is the exchanged energy divided by the temperature drop and then by
                        ' the flow. For example, 50 kW, 110 to 100 °C and 0.5 kg/s give 50 / 10 /
                        ' 0.5 = 10.
                        FlashCondenser.Cp = New Units.SpecificHeat(objCondenserHEResult.EnergyExchanged.Value(Units.HeatLoad.Unit.KiloWatt) / (FlashCondenser.Tin.Value(Units.Temperature.Unit.Celsius) - FlashCondenser.Tout.Value(Units.Temperature.Unit.Celsius)) / FlashCondenser.Flowrate, Units.SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                    End If
                    Return objCondenserHEResult
                End If

                Return objCondenserHEResult
            Catch ex As Exception
                Util.ExceptionAppend(ex)
                ' The returned object may already hold values from passes that completed before
                ' the exception.
                Return objCondenserHEResult
            End Try
        End Function

        ''' <summary>
        ''' Calculate the Condensate Leak from the Deaerator
        ''' </summary>
        ''' <param name="FlashCondenser"></param>
        ''' <param name="IsProposed"></param>
        ''' <returns>Temperature Deaerator - Blowdown Flash Temperature</returns>
        ''' <remarks></remarks>
        Function CondensateLiquidHeatExchange(ByVal FlashCondenser As FlashCondenser_System.IFlashCondenser, ByVal IsProposed As Boolean) As Decimal Implements IFlashCondenserFormController.CondensateLiquidHeatExchange
            ' Returns -1 for every input; no calculation is done.
            Return -1
        End Function


#End Region

#Region "Economizer Energy and Temperature"

        ''' <summary>
        ''' Use to calculate the Flue Gas Temperature to Economizer before going to the Condensing Economizer 
        ''' </summary>
        ''' <param name="Economizer"></param>
        ''' <param name="IsProposed"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function CalculateEconomizerHeatExchange(ByVal Economizer As Economizer_System.IEconomizer, ByVal IsProposed As Boolean, Optional ByVal GetMaxTemperature As Boolean = False) As Units.Temperature
            ' Runs the condensing economizer flue gas calculation and returns the economizer's
            ' StreamMaxTemperature. That property is read only after the calculation, so the call
            ' order below must be kept. An absent or invalid economizer, or an exception, gives a
            ' temperature of -1.
            Try

                If Economizer Is Nothing Then Return New Units.Temperature(-1)

                If Not Economizer.IsValid Then Return New Units.Temperature(-1)

                Dim SA_FG_properties As New SortedList(Of Integer, Combustion.FlueGasProperties)
                ' Room(IsProposed) selects the proposed or base boiler room on which the flue gas
                ' properties are computed.
                Dim obj As Boilerroom_System.Boilerroom = mobjBoilerRoomProject.Room(IsProposed)
                SA_FG_properties = obj.CondensingEconomizerCalculateFluegasProperties(Economizer, IsProposed, GetMaxTemperature)

                ' The variable IHS_HX_OBJ_Condensing_ECO.StreamMaxTemperature is updated in the previous Sub 
                ' See Public Sub Analysis_Update_Flue_Gas_properties_And_Calculate_Condensing_economizer_losses

                Return Economizer.StreamMaxTemperature
            Catch ex As Exception
                Util.ExceptionAppend(ex)
                Return New Units.Temperature(-1)
            End Try
        End Function

#End Region

        ''' <summary>
        ''' The hash comes from the boiler room project, so two controllers that share a project
        ''' object produce the same hash.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Return mobjBoilerRoomProject.GetHashCode
        End Function
    End Class
End Namespace
