Imports AirSteam
Imports GalviNor.Combustion
Imports GalviNor.Integration.Framework.Boiler_Room.Blowdown_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer_System
Imports GalviNor.Integration.Framework.Boiler_Room.FlashCondenser_System
Imports GalviNor.Integration.Framework.Boiler_Room.WaterHeater_System
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util


Namespace Boiler_Room.Boilerroom_System
    Partial Public Class Boilerroom
        Inherits BaseEquipmentRoom
        Implements IEquatable(Of Boilerroom)

        ''' <summary>
        ''' Gets names of all elements that outputs to the deaerator.
        ''' </summary>
        ''' <param name="Deaerator">The deaerator which subcomponents will be surveyed to find relations.</param>
        ''' <returns>List of equipment names that feeds the deaerator.</returns>
        ''' <remarks>This function is only here to put out a visual analytics information. It isn't used for any calculation logic.</remarks>
        Public Function DeaeratorRelatedEquipmentNames(ByVal Deaerator As IDeaerator) As List(Of String)
            Dim larrRetVal As New List(Of String)
            For Each larrBlowdown As IBlowdown In marrBlowdowns
                ' Blowdowns are matched to the deaerator through UsedBy, and flash condensers
                ' through DeaeratorName.
                If larrBlowdown.UsedBy.Equals(Deaerator.Name) Then
                    larrRetVal.Add(larrBlowdown.Name)
                End If
            Next
            For Each larrFlashCondensers As IFlashCondenser In marrFlashCondensers
                If larrFlashCondensers.DeaeratorName.Equals(Deaerator.Name) Then
                    larrRetVal.Add(larrFlashCondensers.Name)
                End If
            Next
            Return larrRetVal
        End Function

        ''' <summary>
        ''' Calculates all heat that can be recovered from all heat recovery streams that are coming to the deaerator.
        ''' </summary>
        ''' <param name="Deaerator">The deaerator that we need to know the recoverable energy.</param>
        ''' <param name="ModifiedSteamProduction">Modified steam production measure.</param>
        ''' <returns>Total flash recoverable energy in kilowatt.</returns>
        Public Function DeaeratorRecoveredEnergy(ByVal Deaerator As IDeaerator, Optional ByVal ModifiedSteamProduction As SteamProduction = Nothing) As Decimal
            ' A result of -1 means the value cannot be calculated. Callers must test for it before
            ' using the number.
            If Deaerator Is Nothing Then Return -1
            If Not Deaerator.IsValid Then Return -1
            Dim DeaeratorFlashTotal As Decimal = -1
            Try
                Dim HeatTotal As Decimal = Nothing
                Dim BlowdownFlashHeat As Decimal = Nothing
                HeatTotal = 0.0
                BlowdownFlashHeat = 0.0

                ' Heat is summed only when the deaerator has an outgoing flow. Otherwise the
                ' result is 0, not -1.
                If DeaeratorRawFlowOut(Deaerator, ModifiedSteamProduction).Value(MassFlow.Unit.KiloPerSecond) > 0 Then
                    For Each FlashCondenser As IFlashCondenser In marrFlashCondensers
                        If FlashCondenser.DeaeratorName.Equals(Deaerator.Name) Then
                            ' One invalid flash condenser that feeds this deaerator makes the
                            ' whole result -1.
                            If Not FlashCondenser.IsValid Then Return -1
                            ' Flash condenser heat here is counted down to the deaerator
                            ' temperature, not down to 0 °C.
                            HeatTotal += FlashCondenserEnergy(FlashCondenser, Deaerator.Temperature).Value(HeatLoad.Unit.KiloWatt)
                        End If
                    Next
                    For Each Blowdown As IBlowdown In marrBlowdowns
                        If Blowdown.UsedBy.Equals(Deaerator.Name) Then
                            BlowdownFlashHeat = BlowdownFlashHeat + BlowdownEnergyFlash(Blowdown).Value(HeatLoad.Unit.KiloWatt)
                        End If
                    Next
                End If
                ' The two sums are added only when both pass AreValidNumbers. Otherwise the result
                ' is the -1 sentinel.
                If UtilModule.AreValidNumbers(HeatTotal, BlowdownFlashHeat) Then
                    DeaeratorFlashTotal = HeatTotal + BlowdownFlashHeat
                Else
                    DeaeratorFlashTotal = -1
                End If
            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
            Return DeaeratorFlashTotal
        End Function

        ''' <summary>
        ''' Calculates the feedwater flow.
        ''' </summary>
        ''' <param name="Feedwater">The feedwater stream.</param>
        ''' <param name="IsProposed">Is the feedwater proposed or not.</param>
        ''' <returns>Flow of feedwater or a flow of -1 if it cannot be calculated.</returns>
        Public Function CalculateFeedwaterFlow _
            (ByVal Feedwater As BoilerStreams.FeedwaterStream, ByVal IsProposed As Boolean) _
            As MassFlow

            Try
                Dim MakeupFlow As New MassFlow(0D, MassFlow.Unit.KiloPerSecond)
                Dim CondensateFLow As New MassFlow(0D, MassFlow.Unit.KiloPerSecond)
                MakeupFlow = FeedWaterMakeupFlow(Feedwater, IsProposed)
                CondensateFLow = FeedWaterCondensateFlow(Feedwater, IsProposed)

                If MakeupFlow.Equals(New decimal(-1)) Or _
                        CondensateFLow.Equals(New decimal(-1)) Then Return New MassFlow(-1)

                Dim valA As Decimal = MakeupFlow.Value(MassFlow.Unit.KiloPerSecond)
                Dim valB As Decimal = CondensateFLow.Value(MassFlow.Unit.KiloPerSecond)

                Dim total As Decimal = valA + valB

                ' Makeup plus condensate equal to zero is treated as "cannot calculate" and
                ' returns -1 rather than a zero flow.
                If total.Equals(0D) Then Return New MassFlow(-1)

                Return New MassFlow(total, MassFlow.Unit.KiloPerSecond)
            Catch ex As Exception
                ExceptionAppend(ex)
            End Try

            Return New MassFlow(New Decimal(-1))

        End Function

        ''' <summary>
        ''' Calculates the total flash condenser heat potentially recoverable down to 0 degrees Celsius.
        ''' </summary>
        ''' <param name="FlashCondenser">The flash condenser</param>
        Public Function FlashCondenserEnergy _
            (ByVal FlashCondenser As IFlashCondenser) As HeatLoad

            If FlashCondenser Is Nothing Then Return New HeatLoad(-1)
            If Not FlashCondenser.IsValid Then Return New HeatLoad(-1)

            Try
                ' The heat is counted down to 0 °C, giving the full potential rather than what a
                ' deaerator recovers.
                Return FlashCondenserEnergy(FlashCondenser, New Temperature(0, Temperature.Unit.Celsius))
            Catch ex As Exception
                ExceptionAppend(ex)
            End Try

            Return New HeatLoad(-1)

        End Function

        ''' <summary>
        ''' Calculates the total flash condenser heat potentially recoverable at the given condensate temperature.
        ''' </summary>
        ''' <param name="FlashCondenser">The flash condenser</param>
        ''' <param name="FlashTemperature1">The condensate temperature.</param>
        Public Function FlashCondenserEnergy _
            (ByVal FlashCondenser As IFlashCondenser, FlashTemperature1 As Temperature) As HeatLoad

            If FlashCondenser Is Nothing Then Return New HeatLoad(-1)
            If Not FlashCondenser.IsValid Then Return New HeatLoad(-1)

            Dim Energy As Decimal = -1

            ' Cache entries are keyed by method name with the condensate temperature, flash
            ' condenser name and the room's GetHashCode(False) value. A stored 0 reads as a miss,
            ' so a true zero result is recalculated on every call.
            Dim dblCachedValue As Decimal = marrDecimalCache.GetValue("FlashCondenserEnergy" & FlashTemperature1.Value(Temperature.Unit.Celsius).ToString(), FlashCondenser.Name, GetHashCode(False))
            If Not dblCachedValue = 0.0 Then Return New HeatLoad(dblCachedValue, HeatLoad.Unit.KiloWatt)

            Try
                Dim mySteamFlow As Decimal = FlashCondenser.SteamFlow.Value(SteamProduction.Unit.MetricTonPerHour)
                Dim mypsat As Decimal = 0.0
                Dim TF = FlashCondenser.TemperatureBeforeFlash.Value(Temperature.Unit.Celsius)
                Dim myhg As Decimal = 2257
                ' Above 374 °C the saturation pressure is held at its 374 °C value, because the
                ' saturation curve ends near that temperature.
                If TF > 374 Then
                    mypsat = SteamProp.SaturationPressure(374)
                Else
                    ' The pressure is the saturation pressure 0.0001 °C below TF, so the point
                    ' (TF, psat) used for the vapour enthalpy sits just off the saturation line
                    ' rather than exactly on it.
                    mypsat = SteamProp.SaturationPressure(TF - 0.0001)
                End If
                Dim myvg = SteamProp.VolumeGasSaturatedSurCritic(TF)
                myhg = SteamProp.Enthalpy(TF, mypsat, myvg)
                ' Steam flow is in t/h and the enthalpy drop is divided by 3.6 to give kW, since 1
                ' t/h is 1000/3600 kg/s. For example, 2 t/h with a 2336 kJ/kg drop gives 2 × 2336
                ' / 3.6 ≈ 1297.8 kW.
                Energy = mySteamFlow * (myhg - SteamProp.EnthalpyLiquidSaturated(FlashTemperature1.Value(Temperature.Unit.Celsius))) / 3.6

                'On peut reporter dans la variable globale
                marrDecimalCache.SetValue("FlashCondenserEnergy" & FlashTemperature1.Value(Temperature.Unit.Celsius).ToString(), FlashCondenser.Name, GetHashCode(False), Energy)
                Return New HeatLoad(Energy, HeatLoad.Unit.KiloWatt)
            Catch ex As Exception
                ExceptionAppend(ex)
            End Try
            Return New HeatLoad(New decimal(-1))

        End Function

        ''' <summary>
        ''' Knowing a name of the equipment (can be boiler, flash condenser, deaerator, ...), 
        ''' returns its equipment type.
        ''' </summary>
        ''' <param name="Name">Name of the equipment of which we want the type.</param>
        ''' <returns>
        ''' The equipment type corresponding to the name name if found. If not found 
        ''' it will return enumBaseEquipmentType.NONE.
        ''' </returns>
        Public Function FindEquipmentType(Name As String) As BaseEquipmentType
            Dim RetVal As BaseEquipment = Nothing
            ' The lookup order sets the answer when a name exists in more than one list: boilers
            ' come first, then blowdowns, flash condensers, deaerators, economizers and water
            ' heaters.
            RetVal = marrBoilers.Find(Name)
            If RetVal IsNot Nothing Then Return BaseEquipmentType.BOILER
            ' Blowdown names are sanitized before lookup. The other equipment lists are searched
            ' with the name as given.
            RetVal = marrBlowdowns.Find(BoilerRoomStringFunctions.SanitizeBlowdownName(Name))
            If RetVal IsNot Nothing Then Return BaseEquipmentType.BLOWDOWN
            RetVal = marrFlashCondensers.Find(Name)
            If RetVal IsNot Nothing Then Return BaseEquipmentType.FLASHCONDENSER
            RetVal = marrDeaerators.Find(Name)
            If RetVal IsNot Nothing Then Return BaseEquipmentType.DEAERATOR
            RetVal = marrEconomizers.Find(Name)
            If RetVal IsNot Nothing Then Return BaseEquipmentType.ECONOMIZER
            RetVal = marrWaterHeaters.Find(Name)
            If RetVal IsNot Nothing Then Return BaseEquipmentType.WATERHEATER
            Return BaseEquipmentType.NONE
        End Function

        Public Function GetHeatRecoverableStreamNames() As List(Of String)
            Dim larrRetVal As New List(Of String)
            For Each lBlowdown As IBlowdown In marrBlowdowns
                ' Only streams that do not yet have a stream name are listed. Resource strings 909
                ' and 908 supply the suffix added to the equipment name.
                If IsNullOrEmptyString(lBlowdown.BlowdownFlash.StreamName) Then
                    larrRetVal.Add(lBlowdown.Name & ResourcesUtil.GetString(909, LanguageSelection.Default))
                End If
                If IsNullOrEmptyString(lBlowdown.BlowdownLiquid.StreamName) Then
                    larrRetVal.Add(lBlowdown.Name & ResourcesUtil.GetString(908, LanguageSelection.Default))
                End If
            Next
            For Each lFlashCondenser As IFlashCondenser In marrFlashCondensers
                If IsNullOrEmptyString(lFlashCondenser.StreamName) Then
                    larrRetVal.Add(lFlashCondenser.Name & ResourcesUtil.GetString(908, LanguageSelection.Default))
                End If
            Next
            For Each lEconomizer As IEconomizer In marrEconomizers
                If IsNullOrEmptyString(lEconomizer.StreamName) Then
                    ' An economizer is listed by its own name, with no suffix.
                    larrRetVal.Add(lEconomizer.Name)
                End If
            Next
            Return larrRetVal
        End Function
        ''' <summary>
        ''' Calculates the mass flow of dry combustion air aspired by the boilers 
        ''' for which the combustion air is used for.
        ''' </summary>
        ''' <param name="CombustionAir">The combustion air.</param>
        ''' <param name="IsProposed">Tells us if one takes the initial or the modified values.</param>
        ''' <returns>
        ''' The massflow of combustion air measured in dry air. If the calculation is 
        ''' impossible it will return a flow of -1.
        ''' </returns>
        Public Function CombustionAirDryFlow _
            (ByVal CombustionAir As IBoilerCombustion, ByVal IsProposed As Boolean) _
            As MassFlow

            If CombustionAir Is Nothing Then Return New MassFlow(-1)
            If Not CombustionAir.IsValid Then Return New MassFlow(-1)

            Try
                Dim AirProp As New AirSteam.AirProperties
                Dim DryAirFlow As Decimal = 0.0
                Dim FuelFlow As Decimal = -1

                For Each Boiler As IBoiler In marrBoilers
                    If Boiler.Combustion.Name.Equals(CombustionAir.Name) Then
                        If Not Boiler.IsValid Then Return New MassFlow(-1)
                        FuelFlow = BoilerFuelFlow(Boiler, IsProposed).Value(MassFlow.Unit.KiloPerSecond)
                        ' A fuel flow of -1 or less makes the whole result a flow of -1.
                        If FuelFlow <= -1 Then Return New MassFlow(-1)
                        ' Dry air is the flue gas dry-flow ratio times the fuel flow, summed over
                        ' every boiler that uses this combustion air. For example, a ratio of 15
                        ' with 0.1 kg/s of fuel adds 1.5 kg/s.
                        DryAirFlow += Boiler.Combustion.Fluegas.RatioDryflueGasFlow * FuelFlow
                    End If
                Next

                Return New MassFlow(DryAirFlow, MassFlow.Unit.KiloPerSecond)
            Catch ex As Exception
                ExceptionAppend(ex)
            End Try

            Return New MassFlow(-1)

        End Function


        ''' <summary>
        ''' Calculates the boilers efficiency results based on boiler curve.
        ''' </summary>
        ''' <param name="Boiler">The boiler to calculate the results for.</param>
        ''' <param name="IsProposed">Is the boiler proposed or not.</param>
        ''' <returns>The boilers efficiency results.</returns>
        Public Function BoilerEfficiencyResults _
            (ByVal Boiler As IBoiler, ByVal IsProposed As Boolean) As FuelEfficiencyResults
            If Boiler Is Nothing Then
                Return FuelEfficiencyResults.Reset

            ElseIf Not Boiler.IsValid Then
                Return FuelEfficiencyResults.Reset
            End If
            Try
                'Calculate the results without flue gas temperature signal

                Dim Results As FuelEfficiencyResults = FuelEfficiencyResults.Reset
                If Boiler.Combustion.IsFuelPropertiesCalculated Then
                    Results = Boiler.Combustion.Efficiency
                    ' A fuel-to-steam efficiency of exactly 0 is taken as "not yet calculated",
                    ' and the ratios are recalculated without an economizer flue gas temperature.
                    If Results.FuelToSteamEfficiency = 0.0 Then
                        DirectCast(Boiler, IBoilerCombustionEquipment _
                            ).CalculateFuelPropertyRatios(Nothing)
                        Results = Boiler.Combustion.Efficiency
                    End If
                Else
                    DirectCast(Boiler, IBoilerCombustionEquipment _
                        ).CalculateFuelPropertyRatios(Nothing)
                    Results = Boiler.Combustion.Efficiency
                End If

                Return Results
            Catch ex As Exception
                ExceptionAppend(ex)

            End Try
            Return FuelEfficiencyResults.Reset
        End Function

        ''' <summary>
        ''' Calculates the boilers efficiency results with more advanced two different ways.
        ''' </summary>
        ''' <param name="Boiler">The boiler to calculate the results for.</param>
        ''' <param name="HasEconomizer">Tells if the boiler is coming from an economizer, 
        ''' if the flue gas temperature is included in the results.</param>
        ''' <param name="IsProposed">Is the boiler modified or not.</param>
        ''' <returns>The boilers efficiency results.</returns>
        Public Function BoilerEfficiencyResults _
            (ByVal Boiler As IBoiler, ByVal HasEconomizer As Boolean, _
             ByVal IsProposed As Boolean) As FuelEfficiencyResults
            ' Unlike the two-argument overload, this one returns Nothing instead of a reset
            ' result, so callers must check for Nothing.
            If Boiler Is Nothing Then
                Return Nothing
            ElseIf Not Boiler.IsValid Then
                Return Nothing
            End If


            Try

                If HasEconomizer Then
                    'Cas avec économiseur: '********* l'ordre des APPELLES ne DOIVENT PAS CHANGER ****************************
                    Dim TsortieEco As Temperature = Me.CondensingEconomizerLastTemperature(Boiler, IsProposed)
                    Boiler.Combustion.SetEconomizerFluegasFinalTemperature(TsortieEco)
                    DirectCast(Boiler, IBoilerCombustionEquipment _
                        ).CalculateFuelPropertyRatios(TsortieEco)
                Else
                    'Cas sans économiseur:
                    Boiler.Combustion.IsUsingEconomizerFlueGasTemperature = False
                    ' Without an economizer the flag is cleared first, so the ratios are
                    ' recalculated without the economizer flue gas temperature.
                    DirectCast(Boiler, IBoilerCombustionEquipment _
                        ).CalculateFuelPropertyRatios(Nothing)
                End If
                Return Boiler.Combustion.Efficiency

            Catch ex As Exception
                ExceptionAppend(ex)
            End Try
            Return Nothing
        End Function

        ''' <summary>
        ''' Gets the boiler's economizer feedwater final temperature.
        ''' </summary>
        ''' <param name="Boiler">The boiler to get feedwater final temperature from the economizer.</param>
        ''' <param name="IsProposed">Is the boiler the modified version.</param>
        ''' <param name="FuelFlow">(optional) The fuel flow. If flow is set to negative one, the flow will
        ''' be automatically determined from the boiler.</param>
        ''' <returns>The economizer's feedwater final temperature.</returns>
        Public Function BoilerFeedWaterFinalTemp _
            (ByVal Boiler As IBoiler, ByVal IsProposed As Boolean, _
             Optional ByVal FuelFlow As Decimal = -1) As Temperature
            If Boiler Is Nothing Then
                Return New Temperature(-1)
            ElseIf Not Boiler.IsValid Then
                Return New Temperature(-1)
            End If
            Try
                If Boiler Is Nothing Then Return New Temperature(0)

                If FuelFlow = -1 Then
                    ' The result is the cold stream target temperature of the boiler's standard
                    ' economizer exchanger, read in Celsius.
                    Return New Temperature(BoilerStandardEconomizerHeatExchanger(Boiler, _
                    IsProposed, -1).CalculatedTargetTemperatureColdStream, Temperature.Unit.Celsius)
                Else
                    Return New Temperature(BoilerStandardEconomizerHeatExchanger( _
                    Boiler, IsProposed, FuelFlow).CalculatedTargetTemperatureColdStream, _
                    Temperature.Unit.Celsius)
                End If


            Catch ex As Exception
                ExceptionAppend(ex)
            End Try

            Return New Temperature(-1)
        End Function

        ''' <summary>
        ''' Gets the possible energy that could be gathered from the blowdown's 
        ''' flash.
        ''' </summary>
        ''' <param name="Blowdown">The blowdown we want to get the flash heating 
        ''' potential.</param>
        ''' <returns>
        ''' The value of possible heat that could be collected from the blowdown's 
        ''' flash.
        ''' </returns>
        Public Overloads Function BlowdownEnergyFlash(ByVal Blowdown As IBlowdown) As HeatLoad
            Dim TF As Temperature
            If Blowdown Is Nothing Then Return New HeatLoad(-1)
            If Not Blowdown.IsValid Then Return New HeatLoad(-1)
            TF = New Temperature(BlowdownFlashTemperature(Blowdown))

            ' Same cache rule as the flash condenser energy: a cached 0 is a miss, and the key is
            ' the method name, blowdown name and the room's GetHashCode(False) value.
            Dim dblCachedValue As Decimal = marrDecimalCache.GetValue("BlowdownEnergyFlash", Blowdown.Name, GetHashCode(False))
            If Not dblCachedValue = 0.0 Then Return New HeatLoad(dblCachedValue, HeatLoad.Unit.KiloWatt)

            Try
                Dim Energy As Decimal = 0.0

                For Each lBoiler As IBoiler In marrBoilers
                    If lBoiler.BlowdownName.Equals(Blowdown.Name) Then
                        ' One invalid boiler on this blowdown turns the whole result into -1, and
                        ' nothing is cached in that case.
                        If Not lBoiler.IsValid Then Return New HeatLoad(-1)
                        Energy = Energy + BlowdownEnergyFlash(Blowdown, lBoiler, TF).Value(HeatLoad.Unit.KiloWatt)
                    End If
                Next

                marrDecimalCache.SetValue("BlowdownEnergyFlash", Blowdown.Name, GetHashCode(False), Energy)
                Return New HeatLoad(Energy, HeatLoad.Unit.KiloWatt)

            Catch ex As Exception
                ExceptionAppend(ex)
            End Try

            Return New HeatLoad(-1)

        End Function


        ''' <summary>
        ''' Gets the possible energy that could be gathered from the blowdown's 
        ''' liquid.
        ''' </summary>
        ''' <param name="Blowdown">The blowdown we want to get the liquid heating 
        ''' potential.</param>
        ''' <returns>
        ''' The value of possible heat that could be collected from the blowdown's 
        ''' liquid.
        ''' </returns>
        Public Function BlowdownPotentialEnergyLiquid(ByVal Blowdown As IBlowdown) As HeatLoad

            If Blowdown Is Nothing Then Return New HeatLoad(-1)
            If Not Blowdown.IsValid Then Return New HeatLoad(-1)

            Try
                Dim MaxTemp As Temperature = BlowdownFlashTemperature(Blowdown)
                Dim MinTemp As New Temperature(20, Temperature.Unit.Celsius)

                ' The liquid heat is counted from the lower of the flash temperature and the
                ' temperature before heat recovery, down to 20 °C, using water specific heat.
                If Blowdown.TemperatureBeforeHeatRecovery < MaxTemp Then _
                    MaxTemp = Blowdown.TemperatureBeforeHeatRecovery

                Return New HeatLoad(BlowdownLiquidFlow(Blowdown), _
                    SpecificHeat.GenerateWaterCP, MaxTemp, MinTemp)
            Catch ex As Exception
                ExceptionAppend(ex)
            End Try
            Return New HeatLoad(-1)
        End Function


        ''' <summary>
        ''' Gets the blowdown's flash temperature.
        ''' </summary>
        ''' <param name="Blowdown">The blowdown we want to get the flash 
        ''' temperature.</param>
        ''' <returns>The blowdown's flash temperature.</returns>
        Public Function BlowdownFlashTemperature _
            (ByVal Blowdown As IBlowdown) As Temperature

            Dim FlashTemperature As Temperature = Nothing

            ' There is no guard or Try here, so Blowdown must not be Nothing. When the flash goes
            ' to a named deaerator, that name must exist in the deaerator list.
            If Blowdown.FlashUtilisation = _
                enumFlashUtilisation.SentToDeaerator Then
                If IsNullOrEmptyString(Blowdown.UsedBy) Then
                    ' With no deaerator named, a flash sent to the deaerator falls back to a
                    ' temperature of 100.
                    FlashTemperature = New Temperature(100)
                Else
                    FlashTemperature = _
                        New Temperature(marrDeaerators.Find(Blowdown.UsedBy).Temperature)
                End If
            ElseIf Blowdown.FlashUtilisation = _
                enumFlashUtilisation.NotFlashed Then
                ' An unflashed blowdown keeps its temperature before heat recovery as its flash
                ' temperature.
                FlashTemperature = Blowdown.TemperatureBeforeHeatRecovery
            Else
                FlashTemperature = New Temperature(100, Temperature.Unit.Celsius)
            End If
            Return FlashTemperature
        End Function

        ''' <summary>
        ''' Gets the minimal pressure of boilers related to the blowdown.
        ''' </summary>
        ''' <param name="BlowdownName">The blowdown's name.</param>
        ''' <returns>The minimal pressure of boilers.</returns>
        Public Function BlowdownBoilerMinimalPressure _
            (ByVal BlowdownName As String) As Pressure

            Try
                ' The search starts from 100000 so that any real boiler operating pressure
                ' replaces it.
                Dim RetVal As New Pressure(100000)
                For Each Boiler As IBoiler _
                    In marrBoilers
                    If Boiler.BlowdownName.Equals(BlowdownName) Then
                        ' An invalid boiler on this blowdown makes the result -1 rather than
                        ' skipping that boiler.
                        If Not Boiler.IsValid Then Return New Pressure(-1)
                        If Boiler.OperatingPressure < _
                            RetVal Then
                            RetVal = New Pressure( _
                                Boiler.OperatingPressure)
                        End If
                    End If
                Next

                ' If the start value is still there, no boiler uses this blowdown, and the result
                ' becomes -101.326 kPag, which is about zero absolute pressure.
                If RetVal.Value.Equals(100000D) Then
                    RetVal = New Pressure(-101.326D, _
                        Pressure.Unit.KiloPascalG)
                End If
                Return RetVal
            Catch ex As Exception
                ExceptionAppend(ex)
            End Try
            Return New Pressure(-1)

        End Function

    End Class
End Namespace
