#Region "Imports"
Imports GalviNor.Combustion
Imports GalviNor.Integration.Framework.Boiler_Room.Blowdown_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Boiler_Room.WaterHeater_System
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Util.UtilModule
Imports GalviNor.Util.ConvertDataUtil

#End Region

Namespace Boiler_Room.Boilerroom_System
    Partial Public Class Boilerroom
        Inherits GalviNor.Integration.Framework.BaseFramework.BaseEquipmentRoom
        Implements IEquatable(Of Boilerroom)

#Region "Variables"

#Region "Equipment"
#End Region 'Equipment

#End Region 'Variables

#Region "Methods"

#Region "WaterHeaters"


        ''' <summary>
        ''' Calculate the total energy available in the flue gas of all waterheaters in the waterheater object
        ''' </summary>
        ''' <returns>heatload measurment unit in W</returns>
        Public Function CalculateWaterheaterTotalEnergyAvailableInFluegas(ByVal waterheaters As IEnumerable(Of IWaterHeater)) As HeatLoad
            ' A null list throws here, while the equipment-wide totals further down report failure
            ' through sentinel values instead.
            If waterheaters Is Nothing Then Throw New ArgumentNullException("waterheaters")

            Dim totalHeat As New HeatLoad(0, HeatLoad.Unit.KiloWatt)

            ' An empty list returns HeatLoad.Null. A non-empty list whose heaters are all invalid
            ' returns zero kW instead, so callers see different results for these two cases.
            If waterheaters.Count = 0 Then
                Return HeatLoad.Null
            End If
            ' Invalid heaters and invalid results are skipped rather than aborting, so the total
            ' covers only the heaters that could be calculated.
            For Each waterHeaterinstance In waterheaters
                If Not waterHeaterinstance.IsValid Then
                    Continue For
                End If
                Dim heatValue = WaterheaterTotalEnergyAvailableInFluegas(waterHeaterinstance)
                If Not UnitUtil.IsValidNumber(heatValue) Then
                    Continue For
                Else
                    totalHeat += heatValue
                End If
            Next

            Return totalHeat
        End Function

        ''' <summary>
        ''' Calculate the total flue gas flow rate of all waterheaters in the waterheater object
        ''' </summary>
        ''' <returns>mass flow of the flue gas</returns>
        Public Function CalculateWaterheaterTotalFluegasFlowrate() As MassFlow
            ' Uses the room's own water heaters. If that collection is Nothing, the overload
            ' throws ArgumentNullException.
            Return CalculateWaterheaterTotalFluegasFlowrate(marrWaterHeaters)
        End Function

        ''' <summary>
        ''' Calculate the total flue gas flow rate of all waterheaters in the given list
        ''' </summary>
        ''' <returns>mass flow of the flue gas</returns>
        Public Function CalculateWaterheaterTotalFluegasFlowrate(ByVal waterheaters As IEnumerable(Of IWaterHeater)) As MassFlow
            If waterheaters Is Nothing Then Throw New ArgumentNullException("waterheaters")

            Dim totalMassFlow As New MassFlow(0, MassFlow.Unit.MetricTonPerHour)

            ' Count on a plain IEnumerable may walk the sequence once before the loop walks it
            ' again, so a lazy source is evaluated twice.
            If waterheaters.Count = 0 Then
                Return MassFlow.Null
            End If
            For Each waterHeaterinstance In waterheaters
                If Not waterHeaterinstance.IsValid Then
                    Continue For
                End If
                Dim flowValue = WaterheaterFluegasFlowrate(waterHeaterinstance)
                If Not UnitUtil.IsValidNumber(flowValue) Then
                    Continue For
                Else
                    totalMassFlow = totalMassFlow.Add(flowValue)
                End If
            Next

            Return totalMassFlow
        End Function

        ''' <summary>
        ''' Total annual fuel consumption from all Waterheaters 
        ''' </summary>
        Public Function CalculateWaterheaterTotalFuelEnergy() As HeatLoad
            Return CalculateWaterheaterTotalFuelEnergy(marrWaterHeaters)
        End Function

        ''' <summary>
        ''' Total annual fuel consumption from all Waterheaters 
        ''' </summary>
        ''' <param name="Waterheaters">the waterheaters to calculate the fuel consumption from</param>
        Public Function CalculateWaterheaterTotalFuelEnergy(ByVal waterheaters As IEnumerable(Of IWaterHeater)) As HeatLoad
            If waterheaters Is Nothing Then Throw New ArgumentNullException("waterheaters")
            Dim totalHeat As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            ' An empty list gives Null. An all-invalid list gives zero kW.
            If waterheaters.Count = 0 Then
                Return HeatLoad.Null
            End If
            For Each waterheaterInstance In waterheaters
                If Not waterheaterInstance.IsValid Then
                    Continue For
                End If
                Dim heatValue = WaterheaterFuelEnergy(waterheaterInstance)
                If Not UnitUtil.IsValidNumber(heatValue) Then
                    Continue For
                End If
                totalHeat += heatValue
            Next

            Return totalHeat
        End Function
        ''' <summary>
        ''' Total annual fuel consumption from all Waterheaters 
        ''' </summary>
        Public Function CalculateWaterheaterAnnualFuelEnergy() As FuelConsumption
            Return CalculateWaterheaterAnnualFuelEnergy(marrWaterHeaters)
        End Function

        ''' <summary>
        ''' Total annual fuel consumption from all Waterheaters 
        ''' </summary>
        ''' <param name="Waterheaters">the waterheaters to calculate the fuel consumption from</param>
        Public Function CalculateWaterheaterAnnualFuelEnergy(ByVal waterheaters As IEnumerable(Of IWaterHeater)) As FuelConsumption
            If waterheaters Is Nothing Then Throw New ArgumentNullException("waterheaters")
            Dim totalHeat As New FuelConsumption(0, FuelConsumption.Unit.Gigajoule)
            If waterheaters.Count = 0 Then
                ' An empty list gives a -1 fuel-consumption sentinel, not Null. If all heaters are
                ' skipped, the result is zero GJ.
                Return New FuelConsumption(-1)
            End If
            For Each waterheaterInstance In waterheaters
                If Not waterheaterInstance.IsValid Then
                    Continue For
                End If
                Dim heatValue = WaterheaterAnnualFuelEnergy(waterheaterInstance)
                If Not UnitUtil.IsValidNumber(heatValue) Then
                    Continue For
                End If
                totalHeat += heatValue
            Next

            Return totalHeat
        End Function

        ''' <summary>
        ''' returns the total Mass flow of fuel
        ''' </summary>
        Public Function CalculateWaterHeaterTotalFuelFlow() As MassFlow
            Return CalculateWaterHeaterTotalFuelFlow(marrWaterHeaters)
        End Function

        ''' <summary>
        ''' returns the total Mass flow of fuel
        ''' </summary>
        Public Function CalculateWaterHeaterTotalFuelFlow(ByVal waterheaters As IEnumerable(Of IWaterHeater)) As MassFlow
            If waterheaters Is Nothing Then Throw New ArgumentNullException("waterheaters")

            Dim totalMassFlow As New MassFlow(0, MassFlow.Unit.KiloPerMinute)

            ' An empty list gives Null. Flows that are skipped contribute nothing to the total.
            If waterheaters.Count = 0 Then
                Return MassFlow.Null
            End If
            For Each waterHeaterinstance In waterheaters
                If Not waterHeaterinstance.IsValid Then
                    Continue For
                End If
                Dim flowValue = WaterHeaterFuelFlow(waterHeaterinstance)
                If Not UnitUtil.IsValidNumber(flowValue) Then
                    Continue For
                Else
                    totalMassFlow = totalMassFlow.Add(flowValue)
                End If
            Next

            Return totalMassFlow
        End Function


        ''' <summary>
        ''' Calculate Total Co2 emissions from waterheaters  
        ''' </summary>
        ''' <remarks>Return A total Mass Flow or Null if the list is empty</remarks>
        Public Function CalculateWaterHeaterTotalAnnualCO2Emissions() As MassFlow
            Return CalculateWaterHeaterTotalAnnualCO2Emissions(marrWaterHeaters)
        End Function

        ''' <summary>
        ''' Calculate Total Co2 emissions from waterheaters in the given list
        ''' </summary>
        ''' <remarks>Return A total Mass Flow or Null if the list is empty</remarks>
        Public Function CalculateWaterHeaterTotalAnnualCO2Emissions(ByVal waterheaters As IEnumerable(Of IWaterHeater)) As MassFlow
            If waterheaters Is Nothing Then Throw New ArgumentNullException("waterheaters")
            Dim totalEmissions As New MassFlow(0, MassFlow.Unit.MetricTonPerYear)
            ' An empty list gives Null. Invalid heaters and invalid emissions are skipped, so an
            ' all-invalid list totals zero t/yr.
            If waterheaters.Count = 0 Then Return MassFlow.Null
            For Each heaterInstance In waterheaters
                If Not heaterInstance.IsValid Then Continue For
                Dim emission = WaterHeaterAnnualCO2Emissions(heaterInstance)
                If Not UnitUtil.IsValidNumber(emission) Then
                    Continue For
                End If
                totalEmissions = totalEmissions.Add(emission)
            Next
            Return totalEmissions
        End Function

        ''' <summary>
        ''' Calculate a Total fuel cost from all waterheaters in the given list
        ''' </summary>
        ''' <returns>Total fuel cost in Dollar per year</returns>
        Public Function CalculateWaterheaterTotalAnnualFuelcost() As Decimal
            Return CalculateWaterheaterTotalAnnualFuelcost(marrWaterHeaters)
        End Function

        ''' <summary>
        ''' Calculate a Total fuel cost from all waterheaters in the given list
        ''' </summary>
        ''' <returns>Total fuel cost in Dollar per year</returns>
        Public Function CalculateWaterheaterTotalAnnualFuelcost(ByVal Waterheaters As IEnumerable(Of IWaterHeater)) As Decimal
            If Waterheaters Is Nothing Then Throw New ArgumentNullException("waterheaters")
            Dim totalCost As Decimal = 0
            If Waterheaters.Count = 0 Then
                ' An empty list returns -1. If every heater is skipped, the result is 0, so
                ' callers must treat -1 and 0 differently.
                Return -1
            End If

            For Each heaterInstance In Waterheaters
                If Not heaterInstance.IsValid Then
                    Continue For
                End If
                ' Cost per mass of fuel is needed first. A heater whose fuel cost cannot be
                ' expressed per mass is skipped.
                Dim mcost = heaterInstance.Fuel.Cost.ToMassCost()
                If Not UnitUtil.IsValidNumber(mcost) Then
                    Continue For
                End If
                ' Each heater's annual cost uses its own fuel's mass cost, so heaters with
                ' different fuels add up correctly.
                Dim annualheating = WaterheaterAnnualFuelcost(heaterInstance, mcost)
                If Not IsValidNumber(annualheating) Then
                    Continue For
                End If
                totalCost += annualheating

            Next
            Return totalCost
        End Function


        ''' <summary>
        ''' Calculate the total condensate condensate output, condensate flow corresponds to mass Flow of waterheaters
        ''' </summary>
        Public Function CalculateWaterheaterTotalCondensate() As VolumeFlowLiquid
            Return CalculateWaterheaterTotalCondensate(marrWaterHeaters)
        End Function

        ''' <summary>
        ''' Calculate the total condensate condensate output, condensate flow corresponds to mass Flow of waterheaters
        ''' </summary>
        Public Function CalculateWaterheaterTotalCondensate(ByVal waterheaters As IEnumerable(Of IWaterHeater)) As VolumeFlowLiquid
            If waterheaters Is Nothing Then Throw New ArgumentNullException("waterheaters")

            If waterheaters.Count = 0 Then
                ' On an empty list both the volume and the density are -1 sentinels.
                Return New VolumeFlowLiquid(-1, New Density(-1))
            End If

            Dim sumowf As Decimal = 0
            Dim sumowt As Decimal = 0
            Dim sumwf As Decimal = 0
            Dim sumwt As Decimal = 0

            For Each waterHeaterinstance In waterheaters
                If Not waterHeaterinstance.IsValid Then
                    Continue For
                End If
                Dim CondensateVolumeresult = WaterheaterCondensateResults(waterHeaterinstance)

                ' Condensate, flow and outlet temperature must all be valid, or the heater is left
                ' out of every weighted sum, so the weights stay consistent.
                If Not UnitUtil.AreValidNumbers(CondensateVolumeresult, waterHeaterinstance.Flow, waterHeaterinstance.FlowTemperatureOut) Then
                    Continue For
                End If

                ' Flow is taken in kg/s so that all three sums share the same weight unit.
                Dim flow = waterHeaterinstance.Flow.Value(MassFlow.Unit.KiloPerSecond)

                sumwf += flow
                ' The result is a mass-flow-weighted average of the per-heater condensate, not a
                ' sum. For example, 2 kg/s at 100 L/day and 1 kg/s at 400 L/day give (200 + 400) /
                ' 3 = 200 L/day.
                sumowf += CondensateVolumeresult.Value(AbstractVolumeFlow.Unit.LitrePerDay) * flow
                sumwt += waterHeaterinstance.FlowTemperatureOut.Value(Temperature.Unit.Celsius) * flow
            Next

            ' Guards the division. If every heater was skipped or all flows are zero, the -1
            ' volume and -1 density sentinel is returned, the same as for an empty list.
            If sumwf > 0 Then
                Dim avgowf = sumowf / sumwf
                Dim avgwt = sumwt / sumwf
                ' Density comes from the flow-weighted mean outlet temperature, not from each
                ' heater. For example, 60 °C at 2 kg/s and 90 °C at 1 kg/s give (120 + 90) / 3 =
                ' 70 °C.
                Dim avgwd = Density.GenerateWaterDensity(New Temperature(avgwt, Temperature.Unit.Celsius))
                Return New VolumeFlowLiquid(avgowf, avgwd, AbstractVolumeFlow.Unit.LitrePerDay)
            End If
            Return New VolumeFlowLiquid(-1, New Density(-1))
        End Function

#End Region 'WaterHeaters

#Region "Generic"

        ''' <summary>
        ''' Calculate total CO2 emissions from all equipments 
        ''' </summary>
        ''' <param name="IsProposed">True to select proposed object false other wise</param>
        ''' <returns>A Mass Flow, or NULL if calculation failed</returns>
        Public Function CO2Emissions(ByVal IsProposed As Boolean) As MassFlow
            Try
                Dim rtotEmission As New MassFlow(0, MassFlow.Unit.MetricTonPerYear)

                ' With no boilers the whole total is -1, even when water heaters exist.
                If marrBoilers.Count <= 0 Then
                    Return New MassFlow(-1, MassFlow.Unit.MetricTonPerYear)
                End If

                For Each _boilerInstance In marrBoilers
                    ' One invalid boiler aborts the total with -1, unlike the water-heater totals,
                    ' which skip invalid entries.
                    If Not _boilerInstance.IsValid Then Return New MassFlow(-1, MassFlow.Unit.MetricTonPerYear)
                    Dim _emission = BoilerAnnualCO2Emissions(_boilerInstance, IsProposed)
                    If Not UnitUtil.AreValidNumbers(rtotEmission, _emission) Then Return New MassFlow(-1, MassFlow.Unit.MetricTonPerYear)
                    rtotEmission = rtotEmission.Add(_emission)
                Next

                For Each _waterheaterinstance In marrWaterHeaters
                    ' An invalid water heater also aborts the whole total with -1.
                    If Not _waterheaterinstance.IsValid Then Return New MassFlow(-1, MassFlow.Unit.MetricTonPerYear)
                    Dim _emission = WaterHeaterAnnualCO2Emissions(_waterheaterinstance)
                    If Not UnitUtil.AreValidNumbers(rtotEmission, _emission) Then Return New MassFlow(-1, MassFlow.Unit.MetricTonPerYear)
                    rtotEmission = rtotEmission.Add(_emission)
                Next

                Return rtotEmission
            Catch ex As Exception
                ' Any exception is recorded through ExceptionAppend, and the -1 sentinel is
                ' returned instead of the exception being rethrown.
                ExceptionAppend(ex)
                Return New MassFlow(-1, MassFlow.Unit.MetricTonPerYear)
            End Try
        End Function

#End Region ' Generic

#Region "HeatRecuperation"

        ''' <summary>
        ''' Obtains the energy saved by Economizer heating the feedwater
        ''' </summary>
        '''<param name="IsProposed">True to return for Proposed otherwise for Existing</param>
        ''' <return>Heat in Kilowatt or Null if input object is invalid</return>
        Public Function BoilerEnergyExchangeInStandardEconomizer(ByVal IsProposed As Boolean) As HeatLoad

            Try
                Dim totalEnergy As Decimal = 0
                If marrBoilers.Count <= 0 Then
                    Return New HeatLoad(-1)
                End If
                For Each bInstance In marrBoilers
                    If Not bInstance.IsValid Then
                        ' One invalid boiler makes the whole economizer total -1.
                        Return New HeatLoad(-1)
                    End If

                    ' Electric boilers are skipped and add nothing to the economizer total.
                    If Not GalviNor.Combustion.Fuel.Fuels.IsFuelElectric(bInstance.Fuel) Then
                        Dim boilerEnergy = BoilerEnergyExchangeInStandardEconomizer(bInstance, IsProposed).Value(HeatLoad.Unit.KiloWatt)
                        ' An invalid boiler result returns zero kW, not the -1 sentinel, so
                        ' callers can tell a failed exchange from invalid input.
                        If Not AreValidNumbers(totalEnergy, boilerEnergy) OrElse boilerEnergy = -1 Then
                            Return New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                        End If
                        totalEnergy += boilerEnergy
                    End If

                Next

                Return New HeatLoad(totalEnergy, HeatLoad.Unit.KiloWatt)
            Catch ex As Exception
                ExceptionAppend(ex)
                Return New HeatLoad(-1)
            End Try

        End Function

        ''' <summary>
        ''' Calculate the Heat transfder in a given Blowdown using the input blowdown Property
        ''' </summary>
        ''' <returns>Null if the calculation failed otherwise Blowdown Energy</returns>
        Public Function BlowdownEnergy(ByVal Blowdown As Blowdown_System.IBlowdown, ByVal IsProposed As Boolean) As HeatLoad
            ' Null and invalid blowdowns both return -1 before any exchange is calculated.
            If Blowdown Is Nothing Then
                Return New HeatLoad(-1)
            ElseIf Not Blowdown.IsValid Then
                Return New HeatLoad(-1)
            End If

            Try

                Dim _bdflashHeathx As New HeatLoad(-1)
                Dim _bdliquidHeathx As New HeatLoad(-1)
                _bdflashHeathx = mobjController.BlowdownFlashHeatExchange(Blowdown, IsProposed, False).EnergyExchanged
                _bdliquidHeathx = mobjController.BlowdownLiquidHeatExchange(Blowdown, IsProposed, False).EnergyExchanged
                If UnitUtil.AreValidNumbers(_bdflashHeathx, _bdliquidHeathx) Then
                    ' A result is built only when both the flash and the liquid exchange are
                    ' valid. If either fails, the result is -1.
                    Return New HeatLoad(HeatLoad.Unit.KiloWatt, _bdflashHeathx, _bdliquidHeathx)
                Else
                    Return New HeatLoad(-1)
                End If
            Catch ex As Exception
                ExceptionAppend(ex)
                Return New HeatLoad(-1)
            End Try
        End Function

        ''' <summary>
        ''' Obtains all objects energy Energy
        ''' </summary>
        ''' <param name="IsProposed">True to return for Proposed otherwise for Existing</param>
        ''' <return>Heat In Kilowatt or Null if some or all equipments energies failed</return>
        Public Function BlowdownEnergy(ByVal IsProposed As Boolean) As HeatLoad
            Try
                Dim totalEnergy As Decimal = 0
                ' An empty blowdown list gives -1 rather than zero.
                If marrBlowdowns.Count <= 0 Then Return New HeatLoad(-1)

                For Each _bdInstance In marrBlowdowns
                    If Not _bdInstance.IsValid Then Return New HeatLoad(-1)
                    Dim _bdEnergy = BlowdownEnergy(_bdInstance, IsProposed).Value(HeatLoad.Unit.KiloWatt)
                    If Not AreValidNumbers(totalEnergy, _bdEnergy) Then
                        ' An invalid blowdown energy returns zero kW, not -1. The economizer total
                        ' below returns -1 in the same case.
                        Return New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                    End If
                    totalEnergy += _bdEnergy
                Next

                Return New HeatLoad(totalEnergy, HeatLoad.Unit.KiloWatt)
            Catch ex As Exception
                ExceptionAppend(ex)
                Return New HeatLoad(-1)
            End Try

        End Function

        ''' <summary>
        ''' Calculate Exchanged Energy transfer in given Condensing Economizer object using it's input parameters
        ''' </summary>
        ''' <returns>Exchanged Energy Object or Null if calculation failed</returns>
        Public Function CondensingEconomizerEnergy(ByVal CondEcono As Economizer_System.IEconomizer, ByVal IsProposed As Boolean) As HeatLoad
            ' Null and invalid economizers both return -1 before the stream lookup.
            If CondEcono Is Nothing Then
                Return New HeatLoad(-1)
            ElseIf Not CondEcono.IsValid Then
                Return New HeatLoad(-1)
            End If
            Try
                ' An economizer without a stream name cannot be looked up and gives -1.
                If IsNullOrEmptyString(CondEcono.StreamName) Then Return New HeatLoad(-1)
                Dim hrs As HeatExchange.Stream.HeatRecoveryStream = Nothing
                hrs = mobjController.GetHeatRecoveryStream(CondEcono.StreamName, IsProposed)
                ' If no heat-recovery stream exists under that name for the chosen case, the
                ' result is -1.
                If hrs Is Nothing Then Return New HeatLoad(-1)
                ' The energy is read from the stream's exchanger that has the economizer's name,
                ' so the name must match the exchanger registered on that stream.
                Return hrs.GetExchangerEnergy(CondEcono.Name)
            Catch ex As Exception
                ExceptionAppend(ex)
                Return New HeatLoad(-1)
            End Try
        End Function

        ''' <summary>
        ''' Obtains all objects energy Energy
        ''' </summary>
        ''' <returns>Heat In Kilowatt or Null if one or all energies failed</returns>
        Public Function CondensingEconomizerEnergy(ByVal IsProposed As Boolean) As HeatLoad
            Try
                Dim totalEnergy As Decimal = 0
                ' An empty economizer list gives -1 rather than zero.
                If marrEconomizers.Count <= 0 Then Return New HeatLoad(-1)
                For Each _ceInstance In marrEconomizers
                    If Not _ceInstance.IsValid Then Return New HeatLoad(-1)
                    Dim _ceEnergy = CondensingEconomizerEnergy(_ceInstance, IsProposed).Value(HeatLoad.Unit.KiloWatt)
                    ' Here an invalid economizer energy gives -1, unlike the blowdown total, which
                    ' gives zero.
                    If Not AreValidNumbers(totalEnergy, _ceEnergy) Then Return New HeatLoad(-1)
                    totalEnergy += _ceEnergy
                Next

                Return New HeatLoad(totalEnergy, HeatLoad.Unit.KiloWatt)
            Catch ex As Exception
                ExceptionAppend(ex)
                Return New HeatLoad(-1)
            End Try
        End Function


#End Region 'HeatRecuperation

#End Region 'methods

    End Class

End Namespace
