' Maps each boiler field to the unit in which its values are expressed, choosing the unit by the
' physical quantity the field belongs to. For each group of fields, the method first looks for a
' per-field entry in the class's default-unit dictionary. Humidity uses a separate humidity
' dictionary instead. If no entry is found, it takes the main controller's default for that
' quantity, or a fixed unit for a few fields. The chosen symbol is passed with the quantity's base
' unit to UnitUtil.SymbolToUnit to build the unit object. Both dictionaries and mobjMainController
' are fields shared across the partial class, and the controller is read without a null check on
' its fallback paths, so it must be set before those paths run.
Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Units
Imports GalviNor.Util.Collections
Imports AirSteam.Units

#Region "Imports"

#End Region


Namespace Boiler_Room
    Partial Public Class BoilerUnitManager
        Inherits AUnitManager

        ''' <summary>
        ''' Field decides both which quantity family the result belongs to and which lookup is
        ''' tried. Values not covered by any Case return Nothing.
        ''' </summary>
        Public Function GetBoilerUnits(Field As GalviNor.Integration.Framework.Boiler_Room.Boiler_System.FunctionsGeneralesBoiler.enumBoiler) As AMeasure.Unit
            Select Case Field
                Case Boiler_System.FunctionsGeneralesBoiler.enumBoiler.SteamTemperature, Boiler_System.FunctionsGeneralesBoiler.enumBoiler.CombustionAirInitialTemperature, Boiler_System.FunctionsGeneralesBoiler.enumBoiler.EconomizerForFeedwaterPreheating, Boiler_System.FunctionsGeneralesBoiler.enumBoiler.FlueGasTempBeforeFeedwaterEcono, Boiler_System.FunctionsGeneralesBoiler.enumBoiler.FluegasFinalTemperature, Boiler_System.FunctionsGeneralesBoiler.enumBoiler.CombustionAirFinalTemperature, Boiler_System.FunctionsGeneralesBoiler.enumBoiler.TemperatureBeforeAirHeater, Boiler_System.FunctionsGeneralesBoiler.enumBoiler.FluegasTemperature, Boiler_System.FunctionsGeneralesBoiler.enumBoiler.FluegasWaterDewpoint, Boiler_System.FunctionsGeneralesBoiler.enumBoiler.BlowdownTemperature, Boiler_System.FunctionsGeneralesBoiler.enumBoiler.SaturationTemperature, Boiler_System.FunctionsGeneralesBoiler.enumBoiler.TemperatureBeforeFeedwaterEconomizer, Boiler_System.FunctionsGeneralesBoiler.enumBoiler.Ashestemperature, Boiler_System.FunctionsGeneralesBoiler.enumBoiler.BeforeAirHeater, Boiler_System.FunctionsGeneralesBoiler.enumBoiler.FluegasTemperatureBeforeAirHeater, Boiler_System.FunctionsGeneralesBoiler.enumBoiler.FeedwaterMakeupInitialTemperature, Boiler_System.FunctionsGeneralesBoiler.enumBoiler.CondensateReturnTemperature, Boiler_System.FunctionsGeneralesBoiler.enumBoiler.WaterHeaterTargetTemperature

                    ' AndAlso short-circuits, so the entry is indexed only after ContainsKey
                    ' succeeds, and CurrentUnitSymbol is read only from a non-Nothing entry. A
                    ' missing key and a Nothing entry both fall through to the controller default
                    ' below.
                    If marrBoilerDefaultUnits.ContainsKey(Field) AndAlso marrBoilerDefaultUnits(Field) IsNot Nothing Then

                        ' The per-field symbol is paired with the Temperature base unit, so each
                        ' field in this group yields a temperature unit.
                        Return UnitUtil.SymbolToUnit(marrBoilerDefaultUnits(Field).CurrentUnitSymbol, Temperature.Unit.BaseUnit)

                    End If

                    ' With no per-field entry, every field in this group gets whatever
                    ' DefaultUnitTemperature currently holds on the main controller. Changing that
                    ' default therefore changes all of them at once.
                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)

                ' Steam flows and steam consumers, totals included, use the SteamProduction
                ' quantity rather than the generic MassFlow used for other streams further down.
                Case Boiler_System.FunctionsGeneralesBoiler.enumBoiler.BoilerCapacity, Boiler_System.FunctionsGeneralesBoiler.enumBoiler.SteamProduction, Boiler_System.FunctionsGeneralesBoiler.enumBoiler.ProcessSteamReduction, Boiler_System.FunctionsGeneralesBoiler.enumBoiler.SoothBlowing, Boiler_System.FunctionsGeneralesBoiler.enumBoiler.Atomization, Boiler_System.FunctionsGeneralesBoiler.enumBoiler.OtherConstantSteamUsage, Boiler_System.FunctionsGeneralesBoiler.enumBoiler.AirPreheating, Boiler_System.FunctionsGeneralesBoiler.enumBoiler.WaterPreheating, Boiler_System.FunctionsGeneralesBoiler.enumBoiler.TotalSteamUsers

                    If marrBoilerDefaultUnits.ContainsKey(Field) AndAlso marrBoilerDefaultUnits(Field) IsNot Nothing Then

                        Return UnitUtil.SymbolToUnit(marrBoilerDefaultUnits(Field).CurrentUnitSymbol, SteamProduction.Unit.BaseUnit)

                    End If

                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitSteamProduction.CurrentUnitSymbol, SteamProduction.Unit.BaseUnit)

                ' Operating pressure is the only field mapped to the Pressure quantity.
                Case Boiler_System.FunctionsGeneralesBoiler.enumBoiler.OperatingPressure

                    If marrBoilerDefaultUnits.ContainsKey(Field) AndAlso marrBoilerDefaultUnits(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit(marrBoilerDefaultUnits(Field).CurrentUnitSymbol, GalviNor.Units.Pressure.Unit.Baseunit)
                    End If

                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitPressure.CurrentUnitSymbol, GalviNor.Units.Pressure.Unit.Baseunit)

                ' Energy rates, namely fuel input in kW and the heat available or recovered in
                ' flue gas, economizer and blowdown, are expressed as HeatLoad units.
                Case Boiler_System.FunctionsGeneralesBoiler.enumBoiler.FuelUsageKW, Boiler_System.FunctionsGeneralesBoiler.enumBoiler.EnergyAvailableInFluegas, Boiler_System.FunctionsGeneralesBoiler.enumBoiler.HeatRecoveredInFeedwaterEconomizer, Boiler_System.FunctionsGeneralesBoiler.enumBoiler.EnergyAvailableInBlowdown

                    If marrBoilerDefaultUnits.ContainsKey(Field) AndAlso marrBoilerDefaultUnits(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit(marrBoilerDefaultUnits(Field).CurrentUnitSymbol, GalviNor.Units.HeatLoad.Unit.BaseUnit)
                    End If

                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatLoad.CurrentUnitSymbol, GalviNor.Units.HeatLoad.Unit.BaseUnit)

                ' Air, flue gas and blowdown streams follow the controller's mass-flow default
                ' when no per-field entry exists.
                Case Boiler_System.FunctionsGeneralesBoiler.enumBoiler.CombustionAirFlowrate, Boiler_System.FunctionsGeneralesBoiler.enumBoiler.FluegasFlowRate, Boiler_System.FunctionsGeneralesBoiler.enumBoiler.BlowdownFlowRate

                    If marrBoilerDefaultUnits.ContainsKey(Field) AndAlso marrBoilerDefaultUnits(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit(marrBoilerDefaultUnits(Field).CurrentUnitSymbol, MassFlow.Unit.BaseUnit)
                    End If

                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitMassFlow.CurrentUnitSymbol, MassFlow.Unit.BaseUnit)
                ' CO2 emission is also a MassFlow, but its fallback ignores DefaultUnitMassFlow
                ' and is fixed at metric tons per year, so changing the controller default does
                ' not affect it.
                Case Boiler_System.FunctionsGeneralesBoiler.enumBoiler.CO2Emission
                    If marrBoilerDefaultUnits.ContainsKey(Field) AndAlso marrBoilerDefaultUnits(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit(marrBoilerDefaultUnits(Field).CurrentUnitSymbol, MassFlow.Unit.BaseUnit)
                    End If
                    Return UnitUtil.SymbolToUnit(GalviNor.Units.MassFlow.Unit.MetricTonPerYear.Symbol, GalviNor.Units.MassFlow.Unit.BaseUnit)
                ' Fuel mass usage likewise falls back to a fixed unit, metric tons per hour,
                ' independent of the controller's mass-flow default.
                Case Boiler_System.FunctionsGeneralesBoiler.enumBoiler.FuelUsageMass

                    If marrBoilerDefaultUnits.ContainsKey(Field) AndAlso marrBoilerDefaultUnits(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit(marrBoilerDefaultUnits(Field).CurrentUnitSymbol, MassFlow.Unit.BaseUnit)
                    End If

                    Return UnitUtil.SymbolToUnit(GalviNor.Units.MassFlow.Unit.MetricTonPerHour.Symbol, GalviNor.Units.MassFlow.Unit.BaseUnit)

                ' Fuel measured by volume uses the liquid volume-flow quantity, with a fixed
                ' fallback of litres per hour.
                Case Boiler_System.FunctionsGeneralesBoiler.enumBoiler.FuelUsageVolume

                    If marrBoilerDefaultUnits.ContainsKey(Field) AndAlso marrBoilerDefaultUnits(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit(marrBoilerDefaultUnits(Field).CurrentUnitSymbol, GalviNor.Units.VolumeFlowLiquid.Unit.BaseUnit)
                    End If

                    Return UnitUtil.SymbolToUnit(GalviNor.Units.VolumeFlowLiquid.Unit.LitrePerHour.Symbol, GalviNor.Units.VolumeFlowLiquid.Unit.BaseUnit)
                ' Superheat is a difference between two temperatures, so it maps to
                ' DeltaTemperature rather than Temperature.
                Case Boiler_System.FunctionsGeneralesBoiler.enumBoiler.Superheat
                    If marrBoilerDefaultUnits.ContainsKey(Field) AndAlso marrBoilerDefaultUnits(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit(marrBoilerDefaultUnits(Field).CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit)
                    End If
                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitDeltaTemperature.CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit)
                ' Annual steam cost is cost per mass per time (MassCostTime), whereas SteamCost
                ' below is cost per mass only.
                Case Boiler_System.FunctionsGeneralesBoiler.enumBoiler.AnnualSteamCost

                    If marrBoilerDefaultUnits.ContainsKey(Field) AndAlso marrBoilerDefaultUnits(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit(marrBoilerDefaultUnits(Field).CurrentUnitSymbol, MassCostTime.Unit.BaseUnit)
                    End If

                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitMassCostTime.CurrentUnitSymbol, MassCostTime.Unit.BaseUnit)

                Case Boiler_System.FunctionsGeneralesBoiler.enumBoiler.SteamCost

                    If marrBoilerDefaultUnits.ContainsKey(Field) AndAlso marrBoilerDefaultUnits(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit(marrBoilerDefaultUnits(Field).CurrentUnitSymbol, MassCost.Unit.BaseUnit)
                    End If

                    ' This fixed fallback passes the Denotation of DollarPerMetricTon, while the
                    ' other fixed fallbacks pass a Symbol.
                    Return UnitUtil.SymbolToUnit(GalviNor.Units.MassCost.Unit.DollarPerMetricTon.Denotation, GalviNor.Units.MassCost.Unit.BaseUnit)

                ' Annual fuel consumption has its own FuelConsumption quantity and its own
                ' controller default.
                Case Boiler_System.FunctionsGeneralesBoiler.enumBoiler.AnnualFuelConsumption

                    If marrBoilerDefaultUnits.ContainsKey(Field) AndAlso marrBoilerDefaultUnits(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit(marrBoilerDefaultUnits(Field).CurrentUnitSymbol, FuelConsumption.Unit.BaseUnit)
                    End If

                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitFuelConsumption.CurrentUnitSymbol, FuelConsumption.Unit.BaseUnit)
                ' Humidity is looked up in marrBoilerHumidityDefaultUnits, not
                ' marrBoilerDefaultUnits. An entry for this field stored in the general dictionary
                ' is therefore never consulted.
                Case Boiler_System.FunctionsGeneralesBoiler.enumBoiler.HumidityAtInitialTemp
                    If marrBoilerHumidityDefaultUnits.ContainsKey(Field) AndAlso marrBoilerHumidityDefaultUnits(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit(marrBoilerHumidityDefaultUnits(Field).CurrentUnitSymbol, Humidity.Unit.BaseUnit)
                    End If
                    Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHumidity.CurrentUnitSymbol, Humidity.Unit.BaseUnit)
            End Select

            ' Reached only for enumBoiler values not listed in any Case above. Callers receive
            ' Nothing and must handle it before using the unit.
            Return Nothing

        End Function


    End Class
End Namespace
