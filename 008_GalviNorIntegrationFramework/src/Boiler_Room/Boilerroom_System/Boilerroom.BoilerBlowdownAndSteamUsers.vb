' Works out a boiler's heat and steam balance: the inputs for the economizer and flash condenser
' heat-transfer objects, the heat recovered into combustion air, the energy lost through blowdown,
' and the steam taken by the boiler's own users. The flows chain together: BoilerFeedwaterFlow
' gives BoilerBlowdownFlow, which feeds BoilerBlowdownPotential, and BoilerBlowdownEnergyLost then
' subtracts what blowdown heat exchange recovers. The steam-user methods read boiler fields and
' the fuel flow, and BoilerSteamNetProduction subtracts their total from the steam produced. The
' methods look equipment up by name in the room's economizer, flash condenser, blowdown and
' deaerator lists, and run heat exchange through the shared controller. A bad boiler usually
' yields a value built from Decimal.MaxValue; caught exceptions are passed to ExceptionAppend.
Imports GalviNor.Combustion
Imports GalviNor.Integration.Framework.Boiler_Room.Blowdown_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer_System
Imports GalviNor.Integration.Framework.Boiler_Room.FlashCondenser_System
Imports GalviNor.Integration.Framework.Boiler_Room.UserDefinedHeatRecovery_System
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger.NTU
Imports GalviNor.Units
Imports GalviNor.Util

Namespace Boiler_Room.Boilerroom_System

    Partial Public Class Boilerroom
        Inherits BaseEquipmentRoom
        Implements IEquatable(Of Boilerroom)

#Region "Private Attributes"

#Region "NTU_method"

        ''' <summary>
        ''' Finds the economizer by name and returns Nothing when the name is not in the list.
        ''' Otherwise it runs the condensing flue-gas property calculation for the scenario and
        ''' returns the economizer itself as its INTUEquipment.
        ''' </summary>
        Private Function GetEconomizerNTU(ByVal EconomizerName As String, ByVal IsProposed As Boolean) As INTUEquipment
            Dim objEconomizer As IEconomizer = marrEconomizers.Find(EconomizerName)
            If objEconomizer Is Nothing Then Return Nothing
            Try
                If objEconomizer Is Nothing Then
                    objEconomizer.Cp = New SpecificHeat(Decimal.MaxValue)
                    objEconomizer.Flowrate = Decimal.MaxValue
                    objEconomizer.Tin = New Temperature(Decimal.MaxValue)
                    objEconomizer.Tout = New Temperature(Decimal.MaxValue)
                    objEconomizer.UseNTUMethod = False
                    Return objEconomizer
                End If

                Dim SpecificCondensateData As SortedList(Of Integer, FlueGasProperties) = Nothing
                SpecificCondensateData = CondensingEconomizerCalculateFluegasProperties(objEconomizer, IsProposed, False)

                Return objEconomizer
            Catch ex As Exception
                ' On any failure the economizer's Cp, Flowrate, Tin and Tout are filled with
                ' Decimal.MaxValue and its NTUCalculator is cleared, so it is still returned but
                ' carries no usable heat-transfer data.
                ExceptionAppend(ex)
                objEconomizer.Cp = New SpecificHeat(Decimal.MaxValue)
                objEconomizer.Flowrate = Decimal.MaxValue
                objEconomizer.Tin = New Temperature(Decimal.MaxValue)
                objEconomizer.Tout = New Temperature(Decimal.MaxValue)
                objEconomizer.NTUCalculator = Nothing
                Return objEconomizer
            End Try
        End Function

        ''' <summary>
        ''' Fills the flash condenser's NTU inputs from a controller heat-exchange run for the
        ''' chosen scenario. The hot-stream supply and target temperatures become Tin and Tout.
        ''' Returns Nothing when no flash condenser has this name.
        ''' </summary>
        Private Function GetFlashCondenserNTU(ByVal FlashCondenserName As String, ByVal IsProposed As Boolean) As INTUEquipment
            Dim objFlashCondenser As FlashCondenser = marrFlashCondensers.Find(FlashCondenserName)
            ' Starts as a Decimal.MaxValue result so the holder has a value before the controller
            ' call replaces it.
            Dim objHeatExchangerCalculationResults As New HeatExchangerCalculationResults(Decimal.MaxValue)
            If objFlashCondenser Is Nothing Then Return Nothing
            Try
                objHeatExchangerCalculationResults = mobjController.FlashCondenserHeatExchanger(objFlashCondenser, IsProposed, False)
                ' An LMTD of Decimal.MaxValue means the exchange produced no result. In that case
                ' the condenser's fields are set to Decimal.MaxValue and its flash stream name is
                ' blanked before it is returned.
                If objFlashCondenser Is Nothing Or objHeatExchangerCalculationResults.LMTD = Decimal.MaxValue Then
                    objFlashCondenser.Cp = New SpecificHeat(Decimal.MaxValue)
                    objFlashCondenser.Flowrate = Decimal.MaxValue
                    objFlashCondenser.Tin = New Temperature(Decimal.MaxValue)
                    objFlashCondenser.Tout = New Temperature(Decimal.MaxValue)
                    objFlashCondenser.FlashStreamName = ""
                    Return objFlashCondenser
                End If

                objFlashCondenser.Tin = New Temperature(objHeatExchangerCalculationResults.SupplyTemperatureHotStream, Temperature.Unit.Celsius)
                objFlashCondenser.Tout = New Temperature(objHeatExchangerCalculationResults.CalculatedTargetTemperatureHotStream, Temperature.Unit.Celsius)
                ' Cp is given the kilowatt value of FlashCondenserEnergy at the new outlet
                ' temperature, so Tout must be set first.
                objFlashCondenser.Cp = New SpecificHeat(FlashCondenserEnergy(objFlashCondenser, objFlashCondenser.Tout).Value(HeatLoad.Unit.KiloWatt), SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                ' The flow used for NTU follows the estimation method: the steam flow when the
                ' condenser is estimated by steam flow rate, and the liquid flow in every other
                ' case. Both are taken in kg/s.
                If objFlashCondenser.EstimationMethod = enumEstimationMethod.SteamFlowRate Then
                    objFlashCondenser.Flowrate = objFlashCondenser.SteamFlow.Value(SteamProduction.Unit.KiloPerSecond)
                Else
                    objFlashCondenser.Flowrate = objFlashCondenser.LiquidFlow.Value(AbstractVolumeFlow.Unit.KiloPerSecond)
                End If
                Return objFlashCondenser
            Catch ex As Exception
                ' A failure leaves the condenser with Decimal.MaxValue fields and no
                ' NTUCalculator, in the same way the economizer path does.
                ExceptionAppend(ex)
                objFlashCondenser.Cp = New SpecificHeat(Decimal.MaxValue)
                objFlashCondenser.Flowrate = Decimal.MaxValue
                objFlashCondenser.Tin = New Temperature(Decimal.MaxValue)
                objFlashCondenser.Tout = New Temperature(Decimal.MaxValue)
                objFlashCondenser.NTUCalculator = Nothing
                Return objFlashCondenser
            End Try
        End Function

#End Region

#End Region

#Region "Properties"

#Region "Public Properties"
#Region "NTU_Method"

#End Region

#End Region
#End Region

#Region "Methods"

#Region "Public Methods"
#Region "Combustion Air"
        ''' <summary>
        '''This function returns the heat recovered by the boiler, including combustion air preheaters, libertys and economizers in proposed or baseline scenario.
        ''' </summary>
        ''' <param name="Boiler">    The boiler. </param>
        ''' <param name="IsProposed">True if the recovery is for the proposed scenario. </param>

        ''' <returns>  The combustion air heat recovery. </returns>
        Public Overloads Function CombustionAirHeatRecovery(ByVal Boiler As IBoiler, ByVal IsProposed As Boolean) As HeatLoad
            ' Both guards return a Decimal.MaxValue heat load instead of zero, so callers can tell
            ' a missing or invalid boiler apart from a boiler with no recovery.
            If Boiler Is Nothing Then Return New HeatLoad(Decimal.MaxValue)
            If Not Boiler.IsValid Then Return New HeatLoad(Decimal.MaxValue)

            ' Total recovery is the other-recovery part plus the part recovered by the air heater
            ' and economizer. For example, 10 kW plus 25 kW gives 35 kW.
            Dim HRV As HeatLoad = CombustionAirOtherHeatRecovery(Boiler, IsProposed) + CombustionAirHeaterEconomizerEnergyRecovered(Boiler, IsProposed)
            Return New HeatLoad(HRV)
        End Function
        ''' <summary>
        ''' This functions calculates the combustion air heat recovery from liberty heat exchanger, green heat, blowdown..
        ''' </summary>
        ''' <param name="Boiler">    The boiler. </param>
        ''' <param name="IsProposed">True if proposedhas been selected else false. </param>

        ''' <returns>  The combustion air other heat recovery. </returns>
        Public Function CombustionAirOtherHeatRecovery(ByVal Boiler As IBoiler, ByVal IsProposed As Boolean) As HeatLoad
            If Boiler Is Nothing Then Return New HeatLoad(Decimal.MaxValue)
            If Not Boiler.IsValid Then Return New HeatLoad(Decimal.MaxValue)


            ' Takes the ratio's kilowatt value per unit of fuel and scales it by the fuel flow in
            ' kg/s. For example, 50 at a fuel flow of 0.2 kg/s gives 10 kW.
            Dim OtherHRV As Decimal = Boiler.Combustion.CalculateEnergyOtherHeatRecoveyRatio.Value(HeatLoad.Unit.KiloWatt) * BoilerFuelFlow(Boiler, IsProposed).Value(MassFlow.Unit.KiloPerSecond)
            Return New HeatLoad(OtherHRV, HeatLoad.Unit.KiloWatt)
        End Function

#End Region

#Region "Blowdown"
        ''' <summary>
        ''' this function computes the energy lost through the blowdown
        ''' </summary>
        ''' <param name="objBoiler">    The boiler. </param>
        ''' <param name="IsProposed">True if proposedhas been selected else false. </param>
        ''' <param name="ReferenceTemperature">The reference temperature. </param>
        ''' <returns>  The boiler blowdown energy lost. </returns>
        Public Function BoilerBlowdownEnergyLost(ByVal objBoiler As IBoiler, ByVal IsProposed As Boolean, Optional ReferenceTemperature As Temperature = Nothing) As HeatLoad
            ' Null or invalid boilers give a Decimal.MaxValue heat load, while
            ' BoilerBlowdownPotential returns zero for the same inputs.
            If objBoiler Is Nothing Then Return New HeatLoad(Decimal.MaxValue)
            If Not objBoiler.IsValid Then Return New HeatLoad(Decimal.MaxValue)
            Try
                Dim objDeaerator As IDeaerator = Nothing
                Dim objBlowdown As IBlowdown = New Blowdown
                Dim objfeedstream As HeatExchange.Stream.BoilerStreams.FeedwaterStream
                Dim objfeedwaterinitialenergy As Decimal = Nothing
                Dim strfeedwaterstreamname As String = "", strBlowdownName As String = ""
                Dim feedwaterTemperature As New Temperature(0)
                Dim numblowdownflow As Decimal = 0
                Dim stblowdownpotential As HeatLoad
                Dim blowdowntosteamenergy As Decimal = 0, blowdowntowaterenergy As Decimal = 0
                Dim numTargetTemperatureBlowdown As Decimal

                ' A boiler with an empty BlowdownName has no blowdown equipment to recover heat.
                ' The whole potential, cooled from saturation temperature down to 20 °C, is then
                ' counted as lost.
                If objBoiler.BlowdownName = "" Then
                    stblowdownpotential = BoilerBlowdownPotential(objBoiler, New Temperature(20, Temperature.Unit.Celsius))
                    Return stblowdownpotential
                Else
                    objBlowdown = marrBlowdowns.Find(objBoiler.BlowdownName)
                    If Not objBlowdown Is Nothing Then
                        ' Flash sent to a deaerator recovers the potential from saturation
                        ' temperature down to that deaerator's temperature. If the deaerator named
                        ' in UsedBy is not found, nothing is recovered.
                        If objBlowdown.FlashUtilisation = enumFlashUtilisation.SentToDeaerator And Not IsNullOrEmptyString(objBlowdown.UsedBy) Then
                            '38-2640: should become not a nothing
                            objDeaerator = marrDeaerators.Find(objBlowdown.UsedBy)
                            If Not objDeaerator Is Nothing Then 'energy which can be delivered to deaerator (online).I think theoritically it is supposed to take blowdown water form online deaerator not hte proposed one.
                                blowdowntosteamenergy = BoilerBlowdownPotential(objBoiler, objDeaerator.Temperature).Value(HeatLoad.Unit.KiloWatt)
                            Else
                                blowdowntosteamenergy = 0
                            End If
                        ElseIf objBlowdown.FlashUtilisation = enumFlashUtilisation.OtherHeatRecovery And Not IsNullOrEmptyString(objBlowdown.BlowdownFlash.StreamName) Then
                            ' Flash used for other heat recovery runs the blowdown flash exchange.
                            ' The recovered energy comes from the blowdown flow, the water Cp and
                            ' the drop from saturation temperature to the calculated hot-stream
                            ' target temperature.
                            numTargetTemperatureBlowdown = mobjController.BlowdownFlashHeatExchange(objBlowdown, IsProposed, False).CalculatedTargetTemperatureHotStream
                            ' A target temperature of Decimal.MaxValue means the exchange gave no
                            ' result, so the recovered energy stays zero.
                            If Not numTargetTemperatureBlowdown.Equals(Decimal.MaxValue) Then
                                blowdowntosteamenergy = New HeatLoad(objBoiler.BlowdownFlow, SpecificHeat.GenerateWaterCP, objBoiler.SaturationSteamTemperature.Value(Temperature.Unit.Celsius), numTargetTemperatureBlowdown).Value(HeatLoad.Unit.KiloWatt)
                            Else
                                blowdowntosteamenergy = 0
                            End If
                        Else
                            blowdowntosteamenergy = 0
                        End If

                        ' The liquid blowdown stream is handled the same way, but the drop is
                        ' measured from the liquid stream's Tin, not from saturation temperature.
                        ' A blank stream name means no liquid recovery.
                        If objBlowdown.BlowdownLiquid.StreamName <> "" Then
                            numTargetTemperatureBlowdown = mobjController.BlowdownLiquidHeatExchange(objBlowdown, IsProposed, False).CalculatedTargetTemperatureHotStream
                            If Not numTargetTemperatureBlowdown.Equals(Decimal.MaxValue) Then
                                blowdowntowaterenergy = New HeatLoad(objBoiler.BlowdownFlow, SpecificHeat.GenerateWaterCP, objBlowdown.BlowdownLiquid.Tin.Value(Temperature.Unit.Celsius), numTargetTemperatureBlowdown).Value(HeatLoad.Unit.KiloWatt)
                            Else
                                blowdowntowaterenergy = 0
                            End If
                        Else
                            blowdowntowaterenergy = 0
                        End If
                        'end of calculating blowdown energy

                        'calculating deaerator energy supply
                        If ReferenceTemperature Is Nothing Then
                            ' Without an explicit reference temperature, losses are measured down
                            ' to the final feedwater temperature. That is read from the boiler's
                            ' own feedwater stream, or from its deaerator's feedwater stream when
                            ' a deaerator is in place. If the stream is not found, the temperature
                            ' stays at the Temperature(0) it started with.
                            If objBoiler.HasDeaeratorInPlace = False Then
                                strfeedwaterstreamname = objBoiler.FeedWaterName
                                objfeedstream = mobjController.HeatRecoveryTunnel.GetFeedwaterStream(objBoiler.FeedWaterName, IsProposed)
                                If objfeedstream IsNot Nothing Then feedwaterTemperature = objfeedstream.FinalTemperature.Clone
                            Else
                                objDeaerator = marrDeaerators.Find(objBoiler.DeaeratorName)
                                strfeedwaterstreamname = objDeaerator.FeedWaterName
                                objfeedstream = mobjController.HeatRecoveryTunnel.GetFeedwaterStream(objDeaerator.FeedWaterName, IsProposed)
                                If objfeedstream IsNot Nothing Then feedwaterTemperature = objfeedstream.FinalTemperature.Clone
                            End If
                        Else
                            feedwaterTemperature = ReferenceTemperature
                        End If

                        ' Loss equals the potential down to the feedwater temperature minus both
                        ' recoveries, floored at zero. For example, 100 kW − 30 kW − 20 kW gives
                        ' 50 kW, while 100 − 70 − 40 gives 0 instead of −10.
                        stblowdownpotential = New HeatLoad(BoilerBlowdownPotential(objBoiler, feedwaterTemperature).Value(HeatLoad.Unit.KiloWatt) - blowdowntosteamenergy - blowdowntowaterenergy, HeatLoad.Unit.KiloWatt)
                        If stblowdownpotential.Value(HeatLoad.Unit.KiloWatt) < 0 Then stblowdownpotential = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                        Return stblowdownpotential
                    End If

                    ' Reached when BlowdownName is set but no blowdown of that name exists.
                    ' Passing Nothing makes BoilerBlowdownPotential fall back to 20 °C.
                    stblowdownpotential = BoilerBlowdownPotential(objBoiler, Nothing)
                    Return stblowdownpotential
                End If
            Catch ex As Exception
                ' Any exception is recorded and turned into a Decimal.MaxValue heat load.
                ExceptionAppend(ex)
                Return New HeatLoad(Decimal.MaxValue)
            End Try
        End Function

        ''' <summary>
        ''' Computes the heat carried by blowdown water as it cools from the boiler's saturation
        ''' temperature to the given temperature, using the water Cp and BoilerBlowdownFlow. Unlike
        ''' the loss method, this returns zero for a null or invalid boiler or an invalid saturation
        ''' temperature.
        ''' </summary>
        Public Function BoilerBlowdownPotential(ByVal Boiler As IBoiler, Optional ByVal Temperature As Temperature = Nothing) As HeatLoad
            If Boiler Is Nothing OrElse Not Boiler.IsValid Then Return New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            ' A missing temperature defaults to 20 °C, the same reference BoilerBlowdownEnergyLost
            ' uses when there is no blowdown.
            If Temperature = Nothing Then Temperature = New Temperature(20, Temperature.Unit.Celsius)
            If Not UnitUtil.IsValidNumber(Boiler.SaturationSteamTemperature) Then Return New HeatLoad(0, HeatLoad.Unit.KiloWatt)

            Dim RTN As New HeatLoad(BoilerBlowdownFlow(Boiler), SpecificHeat.GenerateWaterCP, Boiler.SaturationSteamTemperature, Temperature)
            ' A reference temperature above saturation would give a negative load, so the result
            ' is floored at zero.
            If RTN.Value(HeatLoad.Unit.KiloWatt) < 0 Then RTN = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            Return RTN
        End Function

        ''' <summary>
        ''' Blowdown flow is the feedwater flow minus the steam produced. With 10 kg/s of steam and
        ''' a 5 % blowdown rate, feedwater is about 10.526 kg/s and blowdown about 0.526 kg/s.
        ''' </summary>
        Public Function BoilerBlowdownFlow(ByVal Boiler As IBoiler) As MassFlow
            Dim RTN As MassFlow
            RTN = BoilerFeedwaterFlow(Boiler).Substract(Boiler.SteamProduced.ToMassFlow)
            Return RTN
        End Function





#End Region

#End Region
#Region "Steam user"
        ''' <summary>
        ''' This function is used to find out the total steam consumption of the steam users
        ''' </summary>
        ''' <param name="Boiler"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function BoilerSteamUsersTotalConsumption(ByVal Boiler As IBoiler, ByVal IsProposed As Boolean) As SteamProduction
            ' Adds up the five user groups. Any group whose value fails UnitUtil.IsValidNumber is
            ' skipped, so one bad input leaves the rest of the total intact. If every group fails,
            ' the result is the zero-flow starting value.
            Dim SteamUsers As SteamProduction = Nothing
            Dim TotalSteamProduction As New SteamProduction(0, 2257, SteamProduction.Unit.MetricTonPerHour) 'Steam from another boiler is assumed to be at 0C enthalpy 2257kJ/kg

            'Steam Users
            SteamUsers = CombustionAirPreheatingSteamConsumption(Boiler, IsProposed)
            If (UnitUtil.IsValidNumber(SteamUsers)) Then
                ' The first valid group replaces the zero starting value, and each later valid
                ' group is added onto the running total.
                TotalSteamProduction = SteamUsers
            End If


            ' Water preheating is sized from the boiler's own SteamProduced and does not depend on
            ' the scenario.
            SteamUsers = BoilerWaterPreheatingConsumption(Boiler, Boiler.SteamProduced)
            If (UnitUtil.IsValidNumber(SteamUsers)) Then
                TotalSteamProduction = SteamUsers.Add(New SteamProduction() {TotalSteamProduction})
            End If

            'Steam Users
            SteamUsers = BoilerSoothBlowingConsumption(Boiler)
            If (UnitUtil.IsValidNumber(SteamUsers)) Then
                TotalSteamProduction = SteamUsers.Add(New SteamProduction() {TotalSteamProduction})
            End If

            ' Fuel flow for the scenario is computed once here and used only by the atomization
            ' group.
            Dim BoilerFuelflow As MassFlow = Me.BoilerFuelFlow(Boiler, IsProposed)
            'Steam Users
            SteamUsers = BoilerAtomizationConsumption(Boiler, BoilerFuelflow)
            If (UnitUtil.IsValidNumber(SteamUsers)) Then
                TotalSteamProduction = SteamUsers.Add(New SteamProduction() {TotalSteamProduction})
            End If

            'Steam Users
            SteamUsers = BoilerOtherSteamUsersConsumption(Boiler)
            If (UnitUtil.IsValidNumber(SteamUsers)) Then
                TotalSteamProduction = SteamUsers.Add(New SteamProduction() {TotalSteamProduction})
            End If

            Return TotalSteamProduction
        End Function
        ''' <summary>
        '''The function returns the amount of steam used to preheat the combustion air
        ''' </summary>
        ''' <returns>Returns the Air preheater steam Consumption </returns>
        Public Function CombustionAirPreheatingSteamConsumption(ByVal Boiler As IBoiler, ByVal IsProposed As Boolean) As SteamProduction
            'Steam from another boiler is assumed to be at 0C enthalpy 2257kJ/kg
            Dim TotalSteamProduction As New SteamProduction(0, 2257, SteamProduction.Unit.MetricTonPerHour)

            'NOTES: The fuel flow has been included to take into the following effect, The fuel typically has lower Cp value than the water being heated.
            Dim BoilerFuelflow As MassFlow = Me.BoilerFuelFlow(Boiler, IsProposed)

            'Get the Air preheater steam consumption.
            Dim NumAirPreheaterSteamConsumption As Decimal = BoilerRoomController.CalculateSteamFlowrateForAirPreheater(Boiler.Combustion, BoilerFuelflow).Value(SteamProduction.Unit.MetricTonPerHour)

            ' Every steam-user method reports its flow in metric tons per hour with the same 2257
            ' kJ/kg enthalpy, so the totals can be added directly.
            TotalSteamProduction = New SteamProduction(NumAirPreheaterSteamConsumption, 2257, SteamProduction.Unit.MetricTonPerHour)
            Return TotalSteamProduction
        End Function
        ''' <summary>
        '''Returns Steam consumption needed by the water heater
        ''' </summary>
        ''' <param name="Boiler"></param>
        ''' <param name="stSteamProduction"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function BoilerWaterPreheatingConsumption(ByVal Boiler As IBoiler, ByVal stSteamProduction As SteamProduction) As SteamProduction
            'Steam from another boiler is assumed to be at 0C enthalpy 2257kJ/kg
            Dim TotalSteamProduction As New SteamProduction(0, 2257, SteamProduction.Unit.MetricTonPerHour)

            ' Only the metric ton per hour figure from WaterHeaterSteamConsumption is kept; it is
            ' repackaged at 2257 kJ/kg.
            Dim WaterHeaterSteamConsump As Decimal = WaterHeaterSteamConsumption(Boiler, stSteamProduction).Value(SteamProduction.Unit.MetricTonPerHour)
            TotalSteamProduction = New SteamProduction(WaterHeaterSteamConsump, 2257, SteamProduction.Unit.MetricTonPerHour)

            Return TotalSteamProduction
        End Function
        ''' <summary>
        '''Gets the steam consumption needed by the sooth blowers
        ''' </summary>
        ''' <returns>Returns Steam consumption by the Sooth Blower</returns>
        ''' <remarks></remarks>
        Public Function BoilerSoothBlowingConsumption(ByVal Boiler As IBoiler) As SteamProduction
            'Steam from another boiler is assumed to be at 0C enthalpy 2257kJ/kg
            Dim TotalSteamProduction As New SteamProduction(0, 2257, SteamProduction.Unit.MetricTonPerHour)

            ' Soot blowing is a fixed boiler setting, so the scenario has no effect on this value.
            Dim NumBoilerSoothBlowing As Decimal = Boiler.SoothBlowing.Value(SteamProduction.Unit.MetricTonPerHour)
            TotalSteamProduction = New SteamProduction(NumBoilerSoothBlowing, 2257, SteamProduction.Unit.MetricTonPerHour)
            Return TotalSteamProduction
        End Function
        ''' <summary>
        '''gets the amount of steam used in the atomization procedure of the boiler.
        ''' </summary>
        ''' <param name="Boiler">The Boiler.</param>
        ''' <returns>Returns Atomization Steam consumption</returns>
        ''' <remarks></remarks>
        Public Function BoilerAtomizationConsumption(ByVal Boiler As IBoiler, BoilerFuelFlow As MassFlow) As SteamProduction
            'Steam from another boiler is assumed to be at 0C enthalpy 2257kJ/kg
            Dim TotalSteamProduction As New SteamProduction(0, 2257, SteamProduction.Unit.MetricTonPerHour)
            ' A pulverization ratio outside 0 to 100, or a fuel flow that is not a valid number,
            ' gives zero atomization steam instead of an error.
            If Boiler.PulverizationRatio < 0 Or Boiler.PulverizationRatio > 100 Then Return TotalSteamProduction
            If Not UnitUtil.IsValidNumber(BoilerFuelFlow) Then Return TotalSteamProduction

            ' The pulverization usage, reported as a mass flow in metric tons per hour, is reused
            ' as a steam flow at the same value.
            Dim PulverizationConsumption As Decimal = Boiler.CalculatePulverizationUsage(BoilerFuelFlow).Value(MassFlow.Unit.MetricTonPerHour)
            TotalSteamProduction = New SteamProduction(PulverizationConsumption, 2257, SteamProduction.Unit.MetricTonPerHour)
            Return TotalSteamProduction
        End Function
        ''' <summary>
        ''' The function returns other steam users 
        ''' </summary>
        ''' <returns>Returns the total steam consumption</returns>
        Public Function BoilerOtherSteamUsersConsumption(ByVal Boiler As IBoiler) As SteamProduction
            ' Combines a constant usage with a percentage of the steam produced. For example, a
            ' constant of 1 t/h plus 5 % of 20 t/h gives 2 t/h.
            Dim TotalSteamToUse As SteamProduction = Boiler.SteamProduced 'Get Relative steam production
            Dim TotalSteamProduction As New SteamProduction(0, 2257, SteamProduction.Unit.MetricTonPerHour) 'SteamProduction from another boiler is assumed to be at 0C enthalpy 2257kJ/kg
            Dim NumOtherSteamUsers As Decimal = Boiler.OtherConstantSteamUsage.Value(SteamProduction.Unit.MetricTonPerHour) 'Other Constant Steam Users in Tonnes

            ' A relative usage below 0 or at or above 100, or an invalid steam production, returns
            ' zero, and in that case the constant usage is dropped too.
            If Boiler.OtherRelativeSteamUsage < 0 Or Boiler.OtherRelativeSteamUsage >= 100 Then Return TotalSteamProduction
            If Not UnitUtil.IsValidNumber(TotalSteamToUse) Then Return TotalSteamProduction

            NumOtherSteamUsers += TotalSteamToUse.Value(SteamProduction.Unit.MetricTonPerHour) * (Boiler.OtherRelativeSteamUsage / 100)
            TotalSteamProduction = New SteamProduction(NumOtherSteamUsers, 2257, SteamProduction.Unit.MetricTonPerHour)
            Return TotalSteamProduction
        End Function
        ''' <summary>
        '''Gets the amount of Boiler feedwater flow.

        ''' </summary>
        ''' <param name="Boiler">The boiler.</param>
        ''' <returns>Returns Boiler Feedwater Flow</returns>
        ''' <remarks></remarks>
        Public Shared Function BoilerFeedwaterFlow(ByVal Boiler As IBoiler) As MassFlow
            ' Shared, so it can be called without a room instance. Feedwater must cover both the
            ' steam produced and the blowdown share, which is why steam is divided by (1 −
            ' rate/100).
            Dim TotalSteamToUse As SteamProduction = Boiler.SteamProduced ' Relative steam production

            ' An invalid steam production or an invalid boiler gives zero feedwater, which then
            ' makes the blowdown flow zero as well.
            If Not UnitUtil.IsValidNumber(TotalSteamToUse) Or Not Boiler.IsValid Then Return New MassFlow(0, MassFlow.Unit.KiloPerSecond)

            Dim FeedWaterFlow As MassFlow
            ' When UtilModule.IsValidDenominator rejects 1 − rate/100, the divisor 100.001 is used
            ' in its place. A 100 % rate then gives 1 − 100/100.001 ≈ 0.00001, so 10 kg/s of steam
            ' becomes about 1,000,010 kg/s of feedwater instead of a division by zero.
            If UtilModule.IsValidDenominator(1 - (Boiler.BlowdownRate / 100)) Then
                FeedWaterFlow = New MassFlow((TotalSteamToUse.Value(SteamProduction.Unit.KiloPerSecond)) / (1 - (Boiler.BlowdownRate / 100)), MassFlow.Unit.KiloPerSecond)
            Else
                FeedWaterFlow = New MassFlow((TotalSteamToUse.Value(SteamProduction.Unit.KiloPerSecond)) / (1 - (Boiler.BlowdownRate / 100.001D)), MassFlow.Unit.KiloPerSecond)
            End If
            Return FeedWaterFlow
        End Function

        ''' <summary>
        '''This function computes the steam used to steam users
        ''' </summary>
        ''' <param name="objBoiler">    [in,out] The boiler object.</param>
        ''' <param name="IsProposed">True if proposedhas been selected else false. </param>
        ''' <returns></returns>
        Public Function BoilerSteamtoSteamUsers(ByRef objBoiler As IBoiler, ByVal IsProposed As Boolean) As SteamProduction
            ' Sums the same user groups as BoilerSteamUsersTotalConsumption, but adds each term
            ' directly with no validity or range filtering. The enthalpy comes from the feedwater
            ' temperature, not the fixed 2257 kJ/kg.
            Dim numWaterheaterSteamConsump As Decimal = Nothing
            Dim numAirPreheaterSteam As Decimal = Nothing
            Dim numSteamconsum As Decimal = Nothing
            Dim numOtherPrvSteamconsump As Decimal = Nothing
            Dim numOtherCsdSteamconsump As Decimal = Nothing
            Dim debarbonationsteamconsump As Decimal = Nothing
            Dim objBoilerFuelFlow As MassFlow = Nothing
            Dim numPulverizingProcess As Decimal = Nothing
            ' An invalid boiler gives a Decimal.MaxValue steam production.
            If Not objBoiler.IsValid Then Return New SteamProduction(Decimal.MaxValue)
            Dim stSteamProduction As SteamProduction = objBoiler.SteamProduced

            ' One fuel flow for the scenario drives both the air preheater steam and the
            ' pulverization usage.
            objBoilerFuelFlow = BoilerFuelFlow(objBoiler, IsProposed)

            numWaterheaterSteamConsump = WaterHeaterSteamConsumption(objBoiler, stSteamProduction).Value(SteamProduction.Unit.MetricTonPerHour)
            numAirPreheaterSteam = BoilerRoomController.CalculateSteamFlowrateForAirPreheater(objBoiler.Combustion, objBoilerFuelFlow).Value(SteamProduction.Unit.MetricTonPerHour)
            ' The relative usage is a percentage of the steam produced. For example, 5 % of 20 t/h
            ' adds 1 t/h.
            numOtherCsdSteamconsump = (objBoiler.OtherRelativeSteamUsage / 100) * stSteamProduction.Value(SteamProduction.Unit.MetricTonPerHour)
            numOtherPrvSteamconsump = objBoiler.OtherConstantSteamUsage.Value(SteamProduction.Unit.MetricTonPerHour)
            ' debarbonationsteamconsump takes the boiler's SoothBlowing flow.
            debarbonationsteamconsump = objBoiler.SoothBlowing.Value(SteamProduction.Unit.MetricTonPerHour)
            numPulverizingProcess = objBoiler.CalculatePulverizationUsage(objBoilerFuelFlow).Value(MassFlow.Unit.MetricTonPerHour)

            numSteamconsum += numAirPreheaterSteam
            numSteamconsum += numOtherPrvSteamconsump
            numSteamconsum += numOtherCsdSteamconsump
            numSteamconsum += debarbonationsteamconsump
            numSteamconsum += numWaterheaterSteamConsump
            numSteamconsum += numPulverizingProcess

            ' The final feedwater temperature for the scenario sets the enthalpy attached to the
            ' summed flow.
            Dim objTemperature As Temperature = mobjController.CalculateBoilerFeedwaterFinalTemperature(objBoiler, IsProposed)
            Return New SteamProduction(numSteamconsum, objBoiler.SteamProductionEnthalpy(objTemperature), SteamProduction.Unit.MetricTonPerHour)
        End Function


        ''' <summary>
        '''The function computes the net steam produced
        ''' </summary>
        ''' <param name="objBoiler">    The boiler object.</param>
        ''' <param name="IsProposed">True if proposedhas been selected else false. </param>
        ''' <returns></returns>
        Public Function BoilerSteamNetProduction(ByVal objBoiler As IBoiler, ByVal IsProposed As Boolean) As SteamProduction
            ' Net steam is the steam produced minus what BoilerSteamtoSteamUsers returns. For
            ' example, 20 t/h produced and 3 t/h used gives 17 t/h.
            Dim numSteamProduction As Decimal = objBoiler.SteamProduced.Value(SteamProduction.Unit.MetricTonPerHour)
            Dim numSteamUserConsump As Decimal = BoilerSteamtoSteamUsers(objBoiler, IsProposed).Value(SteamProduction.Unit.MetricTonPerHour)

            ' If either figure is not a valid number, the result is a Decimal.MaxValue steam
            ' production instead of a subtraction.
            If Not UtilModule.AreValidNumbers(numSteamProduction, numSteamUserConsump) Then Return New SteamProduction(Decimal.MaxValue)

            ' The net flow carries the same feedwater-based enthalpy as the steam-user total.
            Dim objTemperature As Temperature = mobjController.CalculateBoilerFeedwaterFinalTemperature(objBoiler, IsProposed)
            Return New SteamProduction(numSteamProduction - numSteamUserConsump, objBoiler.SteamProductionEnthalpy(objTemperature), SteamProduction.Unit.MetricTonPerHour)
        End Function

#End Region


#End Region


    End Class

End Namespace
