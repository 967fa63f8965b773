' Lists the default display unit for each field of the economizer, flash condenser and water
' heater recovery units, and resolves the unit for a blowdown field. Each initializer replaces its
' list and fills it with one entry per field. Most entries hold Nothing, meaning the field has no
' default of its own. GetBlowdownUnits reads marrBlowdownDefaultUnits; a field whose entry is
' missing or Nothing falls back to the main controller's default for that kind of quantity. That
' list must already be assigned before the lookup runs, because calling ContainsKey on Nothing
' throws.
Imports GalviNor.Units
Imports AirSteam

Namespace Boiler_Room
    Partial Public Class BoilerUnitManager
        Inherits GalviNor.Integration.Framework.BaseFramework.Controller.AUnitManager


#Region " Blowdown system "
#End Region

#Region " Waterheater "
#End Region

#Region " Economizer system "
#End Region

#Region " Flashcondenser system "
#End Region

#Region " waterheater "
#End Region

#Region "Methods"

#Region " Economizer "

        ''' <summary>
        ''' Assigns a new list on every call, so calling this again drops any economizer units
        ''' stored since. The key for each of the fourteen fields is added with a Nothing value, so
        ''' the key is present but the value marks "no field default".
        ''' </summary>
        Private Sub InitializeEconomizerUnits()
            marrEconomizerDefaultUnits = New GalviNor.Util.Collections.SerializableSortedList(Of Economizer_System.enumEconomizer, GalviNor.Units.AMeasure)
            Me.marrEconomizerDefaultUnits.Add(Economizer_System.enumEconomizer.EnergyAvailableAboveDewpoint, Nothing)
            Me.marrEconomizerDefaultUnits.Add(Economizer_System.enumEconomizer.EnergyAvailableBelowDewpoint, Nothing)
            Me.marrEconomizerDefaultUnits.Add(Economizer_System.enumEconomizer.FluegasFlowrate, Nothing)
            Me.marrEconomizerDefaultUnits.Add(Economizer_System.enumEconomizer.FluegasInletTemperature, Nothing)
            Me.marrEconomizerDefaultUnits.Add(Economizer_System.enumEconomizer.FluegasOutletTemperature, Nothing)
            Me.marrEconomizerDefaultUnits.Add(Economizer_System.enumEconomizer.FluegasWaterDewpoint, Nothing)
            Me.marrEconomizerDefaultUnits.Add(Economizer_System.enumEconomizer.HeatRecoveredAboveDewpoint, Nothing)
            Me.marrEconomizerDefaultUnits.Add(Economizer_System.enumEconomizer.HeatRecoveredBelowDewpoint, Nothing)
            Me.marrEconomizerDefaultUnits.Add(Economizer_System.enumEconomizer.ProcessStreamFinalTemperature, Nothing)
            Me.marrEconomizerDefaultUnits.Add(Economizer_System.enumEconomizer.ProcessStreamFlowrate, Nothing)
            Me.marrEconomizerDefaultUnits.Add(Economizer_System.enumEconomizer.ProcessStreamInitialTemperature, Nothing)
            Me.marrEconomizerDefaultUnits.Add(Economizer_System.enumEconomizer.RemainingEnergyAvailable, Nothing)
            Me.marrEconomizerDefaultUnits.Add(Economizer_System.enumEconomizer.ApproachTemperature, Nothing)
            Me.marrEconomizerDefaultUnits.Add(Economizer_System.enumEconomizer.DeltaExchanger, Nothing)
        End Sub
#End Region

#Region " Flashcondenser "
        ''' <summary>
        ''' Builds the flash condenser list the same way: ten fields, each with a Nothing value. Any
        ''' unit set on the old list is lost when the field is reassigned here.
        ''' </summary>
        Private Sub InitializeFlashcondenserUnits()
            marrFlashCondenserDefaultUnits = New GalviNor.Util.Collections.SerializableSortedList(Of FlashCondenser_System.enumFlashCondenser, GalviNor.Units.AMeasure)
            Me.marrFlashCondenserDefaultUnits.Add(FlashCondenser_System.enumFlashCondenser.EnergyAvailableInFlashSteam, Nothing)
            Me.marrFlashCondenserDefaultUnits.Add(FlashCondenser_System.enumFlashCondenser.Flow, Nothing)
            Me.marrFlashCondenserDefaultUnits.Add(FlashCondenser_System.enumFlashCondenser.HeatRecovered, Nothing)
            Me.marrFlashCondenserDefaultUnits.Add(FlashCondenser_System.enumFlashCondenser.LiquidTemperatureBeforeFlash, Nothing)
            Me.marrFlashCondenserDefaultUnits.Add(FlashCondenser_System.enumFlashCondenser.ProcessSteamFinalTemperature, Nothing)
            Me.marrFlashCondenserDefaultUnits.Add(FlashCondenser_System.enumFlashCondenser.ProcessStreamFlowrate, Nothing)
            Me.marrFlashCondenserDefaultUnits.Add(FlashCondenser_System.enumFlashCondenser.ProcessStreamInitialTemperature, Nothing)
            Me.marrFlashCondenserDefaultUnits.Add(FlashCondenser_System.enumFlashCondenser.RemainingEnergyAvailable, Nothing)
            Me.marrFlashCondenserDefaultUnits.Add(FlashCondenser_System.enumFlashCondenser.Steamflowrate, Nothing)
            Me.marrFlashCondenserDefaultUnits.Add(FlashCondenser_System.enumFlashCondenser.LiquidFlowRate, Nothing)

        End Sub
#End Region
#Region " waterheater "
        ''' <summary>
        ''' Water heater defaults: every field is keyed with Nothing except CO2Emission. The
        ''' humidity default is held in a separate field outside the list.
        ''' </summary>
        Private Sub InitializeWaterheaterUnits()
            marrWaterHeaterDefaultUnits = New GalviNor.Util.Collections.SerializableSortedList(Of WaterHeater_System.enumWaterHeater, AMeasure)
            marrWaterHeaterDefaultUnits.Add(WaterHeater_System.enumWaterHeater.AnnualCost, Nothing)
            ' The zero amount makes the entry carry only the unit choice. CO2 emission therefore
            ' defaults to metric tons per year rather than having no default.
            marrWaterHeaterDefaultUnits.Add(WaterHeater_System.enumWaterHeater.CO2Emission, New MassFlow(0D, Units.MassFlow.Unit.MetricTonPerYear))
            marrWaterHeaterDefaultUnits.Add(WaterHeater_System.enumWaterHeater.ContentType, Nothing)
            marrWaterHeaterDefaultUnits.Add(WaterHeater_System.enumWaterHeater.DirectIndirect, Nothing)
            marrWaterHeaterDefaultUnits.Add(WaterHeater_System.enumWaterHeater.EmissiviteFactor, Nothing)
            marrWaterHeaterDefaultUnits.Add(WaterHeater_System.enumWaterHeater.Flow, Nothing)
            marrWaterHeaterDefaultUnits.Add(WaterHeater_System.enumWaterHeater.FlowCpIn, Nothing)
            marrWaterHeaterDefaultUnits.Add(WaterHeater_System.enumWaterHeater.FlowCpOut, Nothing)
            marrWaterHeaterDefaultUnits.Add(WaterHeater_System.enumWaterHeater.FlowTemperatureIn, Nothing)
            marrWaterHeaterDefaultUnits.Add(WaterHeater_System.enumWaterHeater.FlowTemperatureOut, Nothing)
            marrWaterHeaterDefaultUnits.Add(WaterHeater_System.enumWaterHeater.FluegasFinalTemperature, Nothing)
            marrWaterHeaterDefaultUnits.Add(WaterHeater_System.enumWaterHeater.FluegasFlowRate, Nothing)
            marrWaterHeaterDefaultUnits.Add(WaterHeater_System.enumWaterHeater.FluegasWaterDewPointTemperature, Nothing)
            marrWaterHeaterDefaultUnits.Add(WaterHeater_System.enumWaterHeater.FuelConsumptionKW, Nothing)
            marrWaterHeaterDefaultUnits.Add(WaterHeater_System.enumWaterHeater.FuelConsumptionMass, Nothing)
            marrWaterHeaterDefaultUnits.Add(WaterHeater_System.enumWaterHeater.FuelType, Nothing)
            marrWaterHeaterDefaultUnits.Add(WaterHeater_System.enumWaterHeater.LoopWithExchanger, Nothing)
            marrWaterHeaterDefaultUnits.Add(WaterHeater_System.enumWaterHeater.MakeupWaterTemperature, Nothing)
            marrWaterHeaterDefaultUnits.Add(WaterHeater_System.enumWaterHeater.OperatingDays, Nothing)
            marrWaterHeaterDefaultUnits.Add(WaterHeater_System.enumWaterHeater.OperatingHours, Nothing)
            marrWaterHeaterDefaultUnits.Add(WaterHeater_System.enumWaterHeater.OperatingWeeks, Nothing)
            marrWaterHeaterDefaultUnits.Add(WaterHeater_System.enumWaterHeater.RadiationSurface, Nothing)
            marrWaterHeaterDefaultUnits.Add(WaterHeater_System.enumWaterHeater.RadiationTemperature, Nothing)
            marrWaterHeaterDefaultUnits.Add(WaterHeater_System.enumWaterHeater.ReturnPercentage, Nothing)
            marrWaterHeaterDefaultUnits.Add(WaterHeater_System.enumWaterHeater.TotalEnergyAvailableInFluegas, Nothing)
            marrWaterHeaterDefaultUnits.Add(WaterHeater_System.enumWaterHeater.AmbiantTemperature, Nothing)
            marrWaterHeaterDefaultUnits.Add(WaterHeater_System.enumWaterHeater.CombustionAirTemperature, Nothing)
            marrWaterHeaterDefaultUnits.Add(WaterHeater_System.enumWaterHeater.WaterFlow, Nothing)
            marrWaterHeaterDefaultUnits.Add(WaterHeater_System.enumWaterHeater.Condensate, Nothing)
            ' Humidity gets its own object rather than a list entry. It is set to relative
            ' humidity, with Units.Temperature.Null passed as its temperature argument.
            mobjwaterHeaterHumidityUnits = New AirSteam.Units.Humidity(0D, AirSteam.Units.Humidity.Unit.RelativeHumidity, Units.Temperature.Null)

        End Sub
#End Region

        ''' <summary>
        ''' Maps a blowdown field to a unit by its kind of quantity: temperature, mass flow or heat
        ''' load. Within a kind, a non-Nothing per-field default wins over the controller-wide
        ''' default. Fields outside the three groups get Nothing.
        ''' </summary>
        Public Function GetBlowdownUnits(ByVal Field As GalviNor.Integration.Framework.Boiler_Room.Blowdown_System.enumBlowdown) As AMeasure.Unit

            Select Case Field
                ' Temperature fields, including LMTD and both process stream temperatures.
                ' Temperature.Unit.BaseUnit is passed to SymbolToUnit together with the symbol of
                ' the chosen measure.
                Case GalviNor.Integration.Framework.Boiler_Room.Blowdown_System.enumBlowdown.TemperatureBeforeHeatRecovery, GalviNor.Integration.Framework.Boiler_Room.Blowdown_System.enumBlowdown.InitialTemperature, GalviNor.Integration.Framework.Boiler_Room.Blowdown_System.enumBlowdown.BlowdownFinalTemperature, GalviNor.Integration.Framework.Boiler_Room.Blowdown_System.enumBlowdown.LMTD, Blowdown_System.enumBlowdown.ProcessStreamInitialTemperature, Blowdown_System.enumBlowdown.ProcessStreamFinalTemperature
                    ' Both tests are needed because a field can be missing from the list or
                    ' present with a Nothing value. AndAlso skips the Item read when the key is
                    ' absent.
                    If marrBlowdownDefaultUnits.ContainsKey(Field) AndAlso marrBlowdownDefaultUnits.Item(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit(marrBlowdownDefaultUnits.Item(Field).CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    End If
                    ' Fallback example: if LMTD is keyed with Nothing, the check above fails. The
                    ' unit then comes from the symbol of
                    ' mobjMainController.DefaultUnitTemperature.
                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                ' Mass flow fields use the same two-step choice. MassFlow.Unit.BaseUnit goes to
                ' SymbolToUnit alongside the symbol.
                Case GalviNor.Integration.Framework.Boiler_Room.Blowdown_System.enumBlowdown.Flowrate, GalviNor.Integration.Framework.Boiler_Room.Blowdown_System.enumBlowdown.BlowdownFlowrate, Blowdown_System.enumBlowdown.ProcessStreamFlowrate
                    If marrBlowdownDefaultUnits.ContainsKey(Field) AndAlso marrBlowdownDefaultUnits.Item(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit(marrBlowdownDefaultUnits.Item(Field).CurrentUnitSymbol, Units.MassFlow.Unit.BaseUnit)
                    End If
                    ' With no per-field mass flow default, the controller's DefaultUnitMassFlow
                    ' symbol decides the unit.
                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitMassFlow.CurrentUnitSymbol, Units.MassFlow.Unit.BaseUnit)
                ' Energy and heat recovered fields, for both the flash and water paths, are
                ' treated as heat loads.
                Case GalviNor.Integration.Framework.Boiler_Room.Blowdown_System.enumBlowdown.EnergyAvailableFlashSteam, GalviNor.Integration.Framework.Boiler_Room.Blowdown_System.enumBlowdown.EnergyAvailableAfterFlash, GalviNor.Integration.Framework.Boiler_Room.Blowdown_System.enumBlowdown.HeatRecoveredFlash, GalviNor.Integration.Framework.Boiler_Room.Blowdown_System.enumBlowdown.RemainingEnergyAvailableFlash, GalviNor.Integration.Framework.Boiler_Room.Blowdown_System.enumBlowdown.HeatRecoveredWater, GalviNor.Integration.Framework.Boiler_Room.Blowdown_System.enumBlowdown.RemainingEnergyAvailableWater
                    If marrBlowdownDefaultUnits.ContainsKey(Field) AndAlso marrBlowdownDefaultUnits.Item(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit(marrBlowdownDefaultUnits.Item(Field).CurrentUnitSymbol, Units.HeatLoad.Unit.BaseUnit)
                    End If
                    ' With no per-field heat load default, the controller's DefaultUnitHeatLoad
                    ' symbol decides the unit.
                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatLoad.CurrentUnitSymbol, Units.HeatLoad.Unit.BaseUnit)
                ' Any blowdown field not listed in the three groups above reaches this branch.
                ' Callers must therefore handle a Nothing unit.
                Case Else
                    Return Nothing
            End Select
        End Function

#End Region

    End Class
End Namespace
