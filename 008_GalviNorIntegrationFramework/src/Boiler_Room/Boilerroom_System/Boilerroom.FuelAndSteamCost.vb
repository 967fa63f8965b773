' Computes the boiler room's fuel, steam and cost figures by summing or steam-weighting per-boiler
' values from marrBoilers (or Boilers), and delegates cost and feedwater temperatures to the
' controller in mobjController. Decimal.MaxValue, alone or wrapped in a unit type, marks an
' invalid result; callers test for it with IsValidNumber-style helpers rather than catching
' exceptions. Several methods store results in marrDecimalCache under a key built from the
' object's GetHashCode(False), so a changed room reads as a cache miss. The utility-cost methods
' build on RoomSteamToProcessCost and PrimaryBoilerEnthalpy, and FuelEfficiency temporarily
' switches boilers into an economizer state and then switches them back.
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Combustion
Imports GalviNor.Integration.Framework.Condensing_Economizer_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Boiler_Room.Blowdown_System
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Util
Imports GalviNor.Util.UtilModule
Imports GalviNor.Units

Namespace Boiler_Room.Boilerroom_System
    Partial Public Class Boilerroom : Inherits BaseEquipmentRoom

#Region "Attributes"

#End Region

#Region "Function"

        ''' <summary>
        ''' Sums blowdown for every boiler fed by the given deaerator, matched by name. An invalid
        ''' boiler on that deaerator ends the whole call with the MaxValue sentinel; boilers on
        ''' other deaerators are never checked.
        ''' </summary>
        Public Function DeaeratorBlowdownFlow(ByVal Deaerator As Deaerator_System.IDeaerator) As MassFlow
            If Deaerator Is Nothing Then Return New MassFlow(Decimal.MaxValue)
            If Not Deaerator.IsValid Then Return New MassFlow(Decimal.MaxValue)
            Try
                Dim MassFlowTotal As MassFlow = New MassFlow(0, MassFlow.Unit.KiloPerSecond)
                For Each Boiler As Boiler_System.IBoiler In marrBoilers
                    If Boiler.DeaeratorName.Equals(Deaerator.Name) Then
                        If Not Boiler.IsValid Then Return New MassFlow(Decimal.MaxValue)
                        ' Special-case boilers have their blowdown derived as feedwater minus
                        ' steam. For example, 5.2 kg/s of feedwater and 5.0 kg/s of steam give 0.2
                        ' kg/s.
                        If Boiler.IsSpecialCase Then
                            MassFlowTotal = MassFlowTotal.Add(New MassFlow(BoilerFeedwaterFlow(Boiler).Value(MassFlow.Unit.KiloPerSecond) - Boiler.SteamProduced.Value(SteamProduction.Unit.KiloPerSecond), MassFlow.Unit.KiloPerSecond))
                        Else
                            MassFlowTotal = MassFlowTotal.Add(Boiler.BlowdownFlow)
                        End If
                    End If
                Next

                Return MassFlowTotal
            Catch ex As Exception
                ' ExceptionAppend records the error, and the sentinel tells the caller the value
                ' can't be used.
                Call ExceptionAppend(ex)
                Return New MassFlow(Decimal.MaxValue)
            End Try
        End Function

        ''' <summary>
        ''' Same per-boiler summation as DeaeratorBlowdownFlow, but boilers are grouped by blowdown
        ''' name and the result is cached per blowdown.
        ''' </summary>
        Public Function BlowdownFlow(ByVal Blowdown As IBlowdown) As MassFlow
            Dim BlowdownDensity As Density = Density.GenerateWaterDensity(New Temperature(50, Temperature.Unit.Celsius))
            If Blowdown Is Nothing Then Return New MassFlow(Decimal.MaxValue)
            If Not Blowdown.IsValid Then Return New MassFlow(Decimal.MaxValue)
            BlowdownDensity = Density.GenerateWaterDensity(Blowdown.TemperatureBeforeHeatRecovery)
            Dim MassFlowTotal As MassFlow = New MassFlow(0, MassFlow.Unit.KiloPerSecond)
            Dim decBlowdown As Decimal = 0
            ' A cached 0 can't be told apart from a miss, so a blowdown whose real total is zero
            ' is recomputed on every call.
            decBlowdown = marrDecimalCache.GetValue("BlowdownFlow", Blowdown.Name, GetHashCode(False))
            If decBlowdown <> 0 Then Return New MassFlow(decBlowdown, MassFlow.Unit.KiloPerSecond)
            Try
                For Each Boiler As Boiler_System.IBoiler In marrBoilers
                    If Boiler.BlowdownName.Equals(Blowdown.Name) Then
                        If Not Boiler.IsValid Then Return New MassFlow(Decimal.MaxValue)
                        If Boiler.IsSpecialCase Then
                            MassFlowTotal = MassFlowTotal.Add(New MassFlow(BoilerFeedwaterFlow(Boiler).Value(MassFlow.Unit.KiloPerSecond) - Boiler.SteamProduced.Value(SteamProduction.Unit.KiloPerSecond), MassFlow.Unit.KiloPerSecond))
                        Else
                            MassFlowTotal = MassFlowTotal.Add(Boiler.BlowdownFlow)
                        End If
                    End If
                Next
                ' The cache is written only after every matching boiler has been summed, so an
                ' early sentinel return never stores a value.
                marrDecimalCache.SetValue("BlowdownFlow", Blowdown.Name, GetHashCode(False), MassFlowTotal.Value(MassFlow.Unit.KiloPerSecond))
                Return New MassFlow(MassFlowTotal)

            Catch ex As Exception
                Call ExceptionAppend(ex)
                Return New MassFlow(Decimal.MaxValue)
            End Try
        End Function

        ''' <summary>
        ''' Returns the blowdown inlet temperature as a flow-weighted mean of each matching boiler's
        ''' outlet temperature. For example, 2 kg/s at 180 °C and 1 kg/s at 150 °C give (360 + 150)
        ''' / 3 = 170 °C.
        ''' </summary>
        Public Function BlowdownTemperatureIn(ByVal Blowdown As Blowdown_System.IBlowdown) As Temperature
            If Blowdown Is Nothing Then Return New Temperature(Decimal.MaxValue)
            If Not Blowdown.IsValid Then Return New Temperature(Decimal.MaxValue)
            Dim dblTotalFlow As MassFlow
            dblTotalFlow = New MassFlow(0, MassFlow.Unit.KiloPerSecond)
            Dim decTemperature As Decimal = 0
            Try
                For Each Boiler As Boiler_System.IBoiler In marrBoilers
                    If Boiler.BlowdownName.Equals(Blowdown.Name) Then
                        If Not Boiler.IsValid Then Return New Temperature(Decimal.MaxValue)
                        dblTotalFlow = dblTotalFlow.Add(BoilerBlowdownFlow(Boiler))
                        decTemperature += Boiler.TemperatureOut.Value(Temperature.Unit.Celsius) * BoilerBlowdownFlow(Boiler).Value(MassFlow.Unit.KiloPerSecond)
                    End If
                Next
                ' When no boiler matches, or all matching flows are zero, the result is 0 °C
                ' instead of the sentinel, which avoids dividing by zero.
                If (dblTotalFlow.Value(MassFlow.Unit.KiloPerSecond) > 0) Then
                    Return New Temperature(decTemperature / dblTotalFlow.Value(MassFlow.Unit.KiloPerSecond), Temperature.Unit.Celsius)
                Else
                    Return New Temperature(0, Temperature.Unit.Celsius)
                End If
            Catch ex As Exception
                Call ExceptionAppend(ex)
                Return New Temperature(Decimal.MaxValue)
            End Try

        End Function

        ''' <summary>
        ''' Annual fuel in metric tons is the hourly fuel flow in t/h times the boiler's operating
        ''' hours. For example, 1.5 t/h × 8000 h = 12000 t.
        ''' </summary>
        Public Function FuelUsageTPerYr(ByVal Boiler As Boiler_System.IBoiler, ByVal IsProposed As Boolean) As Decimal
            'return the fuel used in Tons
            If Boiler Is Nothing Then Return Decimal.MaxValue
            If Not Boiler.IsValid Then Return Decimal.MaxValue

            Try
                Return BoilerFuelFlow(Boiler, IsProposed).Value(MassFlow.Unit.MetricTonPerHour) * Boiler.OperatingHours
            Catch ex As Exception
                Call ExceptionAppend(ex)
                Return Decimal.MaxValue
            End Try
        End Function

        ''' <summary>
        ''' Room total of the per-boiler tonnage. Electric boilers are left out, an empty room or
        ''' any invalid boiler returns the sentinel, and a running total that becomes invalid stops
        ''' the loop with 0 returned.
        ''' </summary>
        Public Function FuelUsageTPerYr(ByVal IsProposed As Boolean) As Decimal
            Try
                Dim decTotalFuelUsed As Decimal
                decTotalFuelUsed = 0
                If marrBoilers.Count <= 0 Then Return Decimal.MaxValue
                For Each Boiler As Boiler_System.IBoiler In marrBoilers
                    If Not Boiler.IsValid Then Return Decimal.MaxValue
                    If Fuels.IsFuelElectric(Boiler.Fuel) Then
                        ' Not adding fuel used from electrical boilers.
                    Else
                        If Not IsValidNumber(decTotalFuelUsed) Then
                            decTotalFuelUsed = 0
                            Exit For
                        End If
                        decTotalFuelUsed += BoilerFuelFlow(Boiler, IsProposed).Value(MassFlow.Unit.MetricTonPerHour) * Boiler.OperatingHours
                    End If
                Next

                Return decTotalFuelUsed
            Catch ex As Exception
                Call ExceptionAppend(ex)
                Return Decimal.MaxValue
            End Try
        End Function

        ''' <summary>
        ''' Room fuel energy in kW, cached separately for the current and proposed cases. Unlike the
        ''' tonnage total, electric boilers are included, because BoilerFuelEnergy is summed for
        ''' every boiler.
        ''' </summary>
        Public Function FuelUsageKW(ByVal IsProposed As Boolean) As HeatLoad
            Try
                Dim decHashCode As Integer = GetHashCode(False)
                If marrBoilers.Count <= 0 Then Return New HeatLoad(Decimal.MaxValue)
                Dim decOverallFuelUsed As Decimal = marrDecimalCache.GetValue("FuelUsageKW", "BoilerRoom" & IsProposed.ToString, decHashCode)
                ' A non-zero cached value is returned directly. On a miss the variable already
                ' holds 0, so it can serve as the accumulator.
                If decOverallFuelUsed <> 0 Then Return New HeatLoad(decOverallFuelUsed, HeatLoad.Unit.KiloWatt)
                For Each Boiler As Boiler_System.IBoiler In marrBoilers
                    If Not Boiler.IsValid Then Return New HeatLoad(Decimal.MaxValue)
                    If Not IsValidNumber(decOverallFuelUsed) Then decOverallFuelUsed = 0
                    decOverallFuelUsed += BoilerFuelEnergy(Boiler, IsProposed, Nothing).Value(HeatLoad.Unit.KiloWatt)
                Next
                marrDecimalCache.SetValue("FuelUsageKW", "BoilerRoom" & IsProposed.ToString, decHashCode, decOverallFuelUsed)
                Return New HeatLoad(decOverallFuelUsed, HeatLoad.Unit.KiloWatt)

            Catch ex As Exception
                Call ExceptionAppend(ex)
                Return New HeatLoad(Decimal.MaxValue)
            End Try
        End Function

        ''' <summary>
        ''' Cost per metric ton of steam from the project's primary boiler, found by name. If that
        ''' boiler is missing or invalid the result is 0, not the sentinel; only an empty room gives
        ''' the sentinel.
        ''' </summary>
        Public Function PrimaryBoilerSteamCost(ByVal IsProposed As Boolean) As MassCost
            Try
                Dim cost As MassCost = New MassCost(0, MassCost.Unit.DollarPerMetricTon)
                If marrBoilers.Count <= 0 Then Return New MassCost(Decimal.MaxValue)
                Dim currentBoiler As Boiler_System.IBoiler
                currentBoiler = marrBoilers.Find(mobjController.Project.PrimaryBoilerName)

                If Not currentBoiler Is Nothing Then
                    If currentBoiler.IsValid Then cost = mobjController.BoilerSteamCostPerTon(currentBoiler, IsProposed)
                End If

                Return cost
            Catch ex As Exception
                Call ExceptionAppend(ex)
                Return New MassCost(Decimal.MaxValue)
            End Try
        End Function

        ''' <summary>
        ''' Room steam cost is the annual room fuel cost divided by the steam sent to process in
        ''' t/h. For example, 1,000,000 / 20 = 50,000. The result is cached under a hash that
        ''' combines the room, the general information and the heat recovery model, so a change to
        ''' any of them forces a recompute.
        ''' </summary>
        Public Function RoomSteamToProcessCost(ByVal IsProposed As Boolean) As MassCostTime
            Dim decRoomCost As Decimal = Decimal.MaxValue
            Dim decHash As Integer = GetHashCode(False) Xor _
                mobjController.GeneralInformations.GetHashCode Xor _
                mobjController.HeatRecoveryTunnel.GetHeatRecoveryModelHashCode(IsProposed)
            decRoomCost = marrDecimalCache.GetValue("RoomSteamToProcessCost", IsProposed.ToString, decHash)
            ' As with the other caches, a stored 0 is treated as a miss.
            If decRoomCost <> 0 Then Return New MassCostTime(decRoomCost, MassCostTime.Unit.TonPerYear)

            Dim decTotalRoomCost As Decimal = mobjController.RoomFuelCostPerYear(IsProposed)
            Dim decBoilerSteamProduction As Decimal = TotalSteamToProcess(IsProposed).Value(SteamProduction.Unit.MetricTonPerHour)
            Dim decRoomSteamCost As Decimal = 0
            ' The division happens only when both inputs are valid and the steam rate can serve as
            ' a denominator. Otherwise nothing is cached and the sentinel is returned.
            If AreValidNumbers(decTotalRoomCost, decBoilerSteamProduction) And IsValidDenominator(decBoilerSteamProduction) Then
                decRoomSteamCost = decTotalRoomCost / decBoilerSteamProduction
                marrDecimalCache.SetValue("RoomSteamToProcessCost", IsProposed.ToString, decHash, decRoomSteamCost)
                Return New MassCostTime(decRoomSteamCost, MassCostTime.Unit.TonPerYear)
            End If

            Return New MassCostTime(Decimal.MaxValue)
        End Function

        ''' <summary>
        ''' Returns the primary boiler's steam enthalpy, or 0 when no boiler has the primary name.
        ''' Callers replace that 0 through their IsValidDenominator check.
        ''' </summary>
        Private Function PrimaryBoilerEnthalpy(ByVal IsProposed As Boolean) As Decimal
            Dim dblIncomingEnthalpy As Decimal
            Dim currentBoiler As Boiler_System.IBoiler
            currentBoiler = marrBoilers.Find(mobjController.Project.PrimaryBoilerName)
            If currentBoiler Is Nothing Then Return 0
            dblIncomingEnthalpy = currentBoiler.SteamProduced.Enthalpie
            Return dblIncomingEnthalpy
        End Function

        ''' <summary>
        ''' Turns a required heat load in kW into a cost. It multiplies the load by 3.6 / enthalpy
        ''' and by the room steam cost per ton. For example, 1000 kW at an enthalpy of 2800 gives a
        ''' factor of about 0.001286, so the result is about 1.286 times the cost per ton.
        ''' </summary>
        Public Function RoomSteamUtilityCost(ByVal EnergyRequired As HeatLoad, ByVal IsProposed As Boolean) As Decimal
            Dim dblCostPerKJ As Decimal
            Dim decIncomingEnthalpy As Decimal = PrimaryBoilerEnthalpy(IsProposed)
            ' If the enthalpy can't be a denominator, the fixed 2257 is used so the conversion
            ' factor stays finite.
            If Not IsValidDenominator(decIncomingEnthalpy) Then decIncomingEnthalpy = 2257
            dblCostPerKJ = 3.6D / decIncomingEnthalpy
            Dim dblCostPerTon As MassCostTime = RoomSteamToProcessCost(IsProposed)
            Dim decTotalSteamProduced, decBoilerCostPerTons As Decimal
            ' Either input carrying the sentinel makes the whole result the sentinel, not a huge
            ' product.
            If UnitUtil.IsValidNumber(EnergyRequired) And UnitUtil.IsValidNumber(dblCostPerTon) Then
                decTotalSteamProduced = EnergyRequired.Value(HeatLoad.Unit.KiloWatt)
                decBoilerCostPerTons = dblCostPerTon.Value(MassCostTime.Unit.TonPerYear)
                Return decTotalSteamProduced * decBoilerCostPerTons * dblCostPerKJ
            End If
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Same conversion as RoomSteamUtilityCost, but priced from the primary boiler's own
        ''' steam-to-process cost instead of the room average.
        ''' </summary>
        Public Function PrimaryBoilerSteamUtilityCost(ByVal EnergyRequired As HeatLoad, ByVal IsProposed As Boolean) As Decimal
            Dim decIncomingEnthalpy As Decimal
            Dim decBoilerEnergyConversion As Decimal
            decIncomingEnthalpy = PrimaryBoilerEnthalpy(IsProposed)
            If Not IsValidDenominator(decIncomingEnthalpy) Then decIncomingEnthalpy = 2257
            decBoilerEnergyConversion = 3.6D / decIncomingEnthalpy
            Dim decCostPerTons As Decimal = PrimaryBoilerSteamToProcessCost(IsProposed)
            If UnitUtil.IsValidNumber(EnergyRequired) And IsValidNumber(decCostPerTons) Then
                Return EnergyRequired.Value(HeatLoad.Unit.KiloWatt) * decCostPerTons * decBoilerEnergyConversion
            End If
            Return Decimal.MaxValue
        End Function

        ''' <summary>
        ''' Returns the boiler room total steam produced, the average enthalpy based in the steam pressure and the average temperature of the room.
        ''' </summary>
        Public Function SteamProduced(ByVal IsProposed As Boolean) As SteamProduction
            ' The enthalpy is steam-weighted, and each boiler's enthalpy is evaluated at the
            ' feedwater final temperature that the controller computes for the chosen case. For
            ' example, 10 t/h at 2780 and 5 t/h at 2750 give (27800 + 13750) / 15 = 2770.
            Try
                Dim decTotalSteam As Decimal = 0
                Dim decAverageEnthalpy As Decimal = 0
                ' An empty room or any invalid boiler returns a sentinel SteamProduction.
                If Boilers.Count <= 0 Then Return New SteamProduction(Decimal.MaxValue)

                For Each Boiler As Boiler_System.IBoiler In Boilers
                    If Not Boiler.IsValid Then Return New SteamProduction(Decimal.MaxValue)
                    If Not IsValidNumber(decTotalSteam) Then decTotalSteam = 0
                    With Boiler.SteamProduced
                        decTotalSteam += .Value(SteamProduction.Unit.MetricTonPerHour)
                        Dim outTemperature As Temperature = mobjController.CalculateBoilerFeedwaterFinalTemperature(Boiler, IsProposed)
                        decAverageEnthalpy += .Value(SteamProduction.Unit.MetricTonPerHour) * Boiler.SteamProductionEnthalpy(outTemperature)
                    End With
                Next
                ' With zero total steam the average enthalpy is set to 0 to avoid dividing by
                ' zero, while the zero total is still returned.
                If decTotalSteam > 0 Then
                    decAverageEnthalpy = decAverageEnthalpy / decTotalSteam
                Else
                    decAverageEnthalpy = 0
                End If
                Return New SteamProduction(decTotalSteam, decAverageEnthalpy, SteamProduction.Unit.MetricTonPerHour)
            Catch ex As Exception
                Call ExceptionAppend(ex)
                Return New SteamProduction(Decimal.MaxValue)
            End Try
        End Function

        ''' <summary>
        ''' Returns the average enthalpy of the room when it has more than one boiler.  The average enthalpy is weighted based on the steam production volumes. 
        ''' </summary>
        Public Function RoomAverageSteamEnthalpy(ByVal IsProposed As Boolean) As Decimal
            ' Computes the same weighted enthalpy as SteamProduced but returns only the average.
            ' It returns 0 when total steam is zero and the sentinel for an empty room or an
            ' invalid boiler.
            Try
                Dim decTotalSteam As Decimal = 0
                Dim decTotalEnthalpyEnergy As Decimal = 0
                Dim decAverageEnthalpy As Decimal = 0
                If Boilers.Count <= 0 Then Return Decimal.MaxValue

                For Each Boiler As Boiler_System.IBoiler In Boilers
                    If Not Boiler.IsValid Then Return Decimal.MaxValue
                    If Not IsValidNumber(decTotalSteam) Then decTotalSteam = 0
                    With Boiler.SteamProduced
                        decTotalSteam += .Value(SteamProduction.Unit.MetricTonPerHour)
                        Dim outTemperature As Temperature = mobjController.CalculateBoilerFeedwaterFinalTemperature(Boiler, IsProposed)
                        ' Both branches produce the same running sum of enthalpy times steam rate.
                        If decTotalEnthalpyEnergy = 0 Then
                            decTotalEnthalpyEnergy = Boiler.SteamProductionEnthalpy(outTemperature) * .Value(SteamProduction.Unit.MetricTonPerHour)
                        Else
                            decTotalEnthalpyEnergy = decTotalEnthalpyEnergy + Boiler.SteamProductionEnthalpy(outTemperature) * .Value(SteamProduction.Unit.MetricTonPerHour)
                        End If
                    End With
                Next
                If decTotalSteam > 0 Then decAverageEnthalpy = decTotalEnthalpyEnergy / decTotalSteam
                Return decAverageEnthalpy
            Catch ex As Exception
                Call ExceptionAppend(ex)
                Return Decimal.MaxValue
            End Try
        End Function

        ''' <summary>
        ''' Reads the boiler's fuel-to-steam efficiency as it stands. It doesn't recalculate
        ''' anything, so the result reflects whatever combustion state the boiler was last left in.
        ''' </summary>
        Public Shared Function BoilerCombustionEfficiency(ByVal Boiler As Boiler_System.IBoiler) As Decimal
            If Boiler Is Nothing Then Return Decimal.MaxValue
            If Not Boiler.IsValid Then Return Decimal.MaxValue
            Try
                Return Boiler.Combustion.Efficiency.FuelToSteamEfficiency
            Catch ex As Exception
                Call ExceptionAppend(ex)
                Return Decimal.MaxValue
            End Try
        End Function

        ''' <summary>
        ''' Steam-weighted mean combustion efficiency. The accumulators start at the sentinel and
        ''' are reset to 0 on the first boiler through IsValidNumber, so with no boilers they keep
        ''' the sentinel and the final check decides the result.
        ''' </summary>
        Public Function BoilerCombustionEfficiency(ByVal IsProposed As Boolean) As Decimal
            Try
                Dim decEfficiency As Decimal = Decimal.MaxValue
                Dim decTotalSteam As Decimal = Decimal.MaxValue
                For Each Boiler As Boiler_System.IBoiler In Boilers
                    If Not Boiler.IsValid Then Return Decimal.MaxValue
                    If Not IsValidNumber(decEfficiency) Then decEfficiency = 0
                    ' Fuel property ratios are recalculated with no economizer temperature before
                    ' efficiency is read, so each boiler is measured in its base state.
                    CType(Boiler, IBoilerCombustionEquipment).CalculateFuelPropertyRatios(Nothing)
                    Dim boilerSteam As SteamProduction = Boiler.SteamProduced
                    ' For example, 80% on 10 t/h and 85% on 5 t/h give (800 + 425) / 15 ≈ 81.7%.
                    decEfficiency += BoilerCombustionEfficiency(Boiler) * boilerSteam.Value(SteamProduction.Unit.MetricTonPerHour)
                    If Not IsValidNumber(decTotalSteam) Then decTotalSteam = 0
                    decTotalSteam += boilerSteam.Value(SteamProduction.Unit.MetricTonPerHour)
                Next

                If IsValidNumber(decEfficiency) And IsValidDenominator(decTotalSteam) Then
                    Return decEfficiency / decTotalSteam
                End If
                Return Decimal.MaxValue
            Catch ex As Exception
                Call ExceptionAppend(ex)
                Return Decimal.MaxValue
            End Try
        End Function

        ''' <summary>
        ''' Steam-weighted fuel-to-steam efficiency in which boilers with an economizer are
        ''' evaluated at the condensing economizer's final flue gas temperature for the chosen case.
        ''' </summary>
        Public Function FuelEfficiency(ByVal IsProposed As Boolean) As Decimal
            Try
                Dim decEfficiency As Decimal = Decimal.MaxValue
                Dim decTotalSteam As Decimal = Decimal.MaxValue
                For Each Boiler As Boiler_System.IBoiler In marrBoilers
                    If Not Boiler.IsValid Then Return Decimal.MaxValue
                    If Not IsValidNumber(decEfficiency) Then decEfficiency = 0
                    Dim boilerSteam As SteamProduction = Boiler.SteamProduced
                    ' A boiler with an economizer has its flue gas final temperature set and its
                    ' ratios recalculated before the efficiency is read. Reading the efficiency
                    ' earlier would give the base value.
                    If Not (Boiler.EconomizerName Is Nothing OrElse Boiler.EconomizerName.Equals("")) Then
                        Boiler.Combustion.SetEconomizerFluegasFinalTemperature( _
                            CondensingEconomizerLastTemperature(Boiler, IsProposed))
                        CType(Boiler, IBoilerCombustionEquipment).CalculateFuelPropertyRatios(CondensingEconomizerLastTemperature(Boiler, IsProposed))
                    End If
                    decEfficiency += Boiler.Combustion.Efficiency.FuelToSteamEfficiency * boilerSteam.Value(SteamProduction.Unit.MetricTonPerHour)
                    ' This reverts the economizer state by turning off the flue gas override and
                    ' recalculating with no temperature. Without it, the boiler would keep the
                    ' economizer values and later reads, such as BoilerCombustionEfficiency, would
                    ' be skewed.
                    If Not (Boiler.EconomizerName Is Nothing OrElse Boiler.EconomizerName.Equals("")) Then
                        Boiler.Combustion.IsUsingEconomizerFlueGasTemperature = False
                        CType(Boiler, IBoilerCombustionEquipment).CalculateFuelPropertyRatios(Nothing)
                    End If
                    If Not IsValidNumber(decTotalSteam) Then decTotalSteam = 0
                    decTotalSteam += boilerSteam.Value(SteamProduction.Unit.MetricTonPerHour)
                Next
                ' Division happens only with a valid numerator and a usable total. Otherwise the
                ' sentinel is returned.
                If IsValidNumber(decEfficiency) And IsValidDenominator(decTotalSteam) Then
                    Return decEfficiency / decTotalSteam
                End If
                Return Decimal.MaxValue
            Catch ex As Exception
                Call ExceptionAppend(ex)
                Return Decimal.MaxValue
            End Try
        End Function

#End Region

    End Class

End Namespace
