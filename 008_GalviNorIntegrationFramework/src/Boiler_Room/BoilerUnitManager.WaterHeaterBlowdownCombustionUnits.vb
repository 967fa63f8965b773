' Maps water heater, blowdown and combustion fields to measurement units for the boiler room unit
' manager. Each setter stores a zero-valued measure of the field's quantity kind, built with the
' chosen unit. The getter later reads that measure's CurrentUnitSymbol and turns it back into a
' unit through UnitUtil.SymbolToUnit, using the base unit of the same quantity kind. A water
' heater field with no stored measure falls back to the main controller's default for its quantity
' kind. The getter and the setter must sort water heater fields into the same quantity kinds, or a
' stored unit would be read against the wrong base unit.
Imports AirSteam.Units
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.Boiler_Room
Imports GalviNor.Units
Imports GalviNor.Util.Collections

Namespace Boiler_Room
    Partial Public Class BoilerUnitManager
        Inherits AUnitManager


        ''' <summary>
        ''' Get default units for fields in water heater system
        ''' </summary>
        Public Function GetWaterHeaterUnits(ByVal Field As WaterHeater_System.enumWaterHeater) As AMeasure.Unit
            ' Each case settles one quantity kind. It uses the stored per-field measure when one
            ' exists and is not Nothing, otherwise the controller-wide default of that kind.
            ' Either way only the symbol is taken, together with that kind's base unit. Example:
            ' FlowTemperatureOut with nothing stored resolves through DefaultUnitTemperature.
            Select Case Field
                Case WaterHeater_System.enumWaterHeater.AirRelativeHumidity
                    ' Humidity has its own field rather than a dictionary entry, because its
                    ' measure is built with an extra temperature (see the setter). A null check
                    ' alone decides whether a unit was chosen.
                    If mobjwaterHeaterHumidityUnits IsNot Nothing Then
                        Return DirectCast(UnitUtil.SymbolToUnit(mobjwaterHeaterHumidityUnits.CurrentUnitSymbol, AirSteam.Units.Humidity.Unit.BaseUnit), AMeasure.Unit)
                    Else
                        Return DirectCast(UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHumidity.CurrentUnitSymbol, AirSteam.Units.Humidity.Unit.BaseUnit), AMeasure.Unit)
                    End If

                Case WaterHeater_System.enumWaterHeater.RadiationSurface
                    ' ContainsKey is tested first, so the indexer is read only for a field that
                    ' has been set. The second test covers an entry that holds Nothing. Both must
                    ' pass before the stored unit wins over the controller default.
                    If marrWaterHeaterDefaultUnits.ContainsKey(Field) AndAlso marrWaterHeaterDefaultUnits(Field) IsNot Nothing Then
                        Return DirectCast(UnitUtil.SymbolToUnit(marrWaterHeaterDefaultUnits(Field).CurrentUnitSymbol, Surface.Unit.Baseunit), AMeasure.Unit)
                    Else
                        Return DirectCast(UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitSurface.CurrentUnitSymbol, Surface.Unit.Baseunit), AMeasure.Unit)
                    End If

                ' All eight temperature fields share one fallback, DefaultUnitTemperature, but
                ' each may hold its own stored unit.
                Case WaterHeater_System.enumWaterHeater.FlowTemperatureIn, WaterHeater_System.enumWaterHeater.FlowTemperatureOut, WaterHeater_System.enumWaterHeater.FluegasFinalTemperature, WaterHeater_System.enumWaterHeater.RadiationTemperature, WaterHeater_System.enumWaterHeater.FluegasWaterDewPointTemperature, WaterHeater_System.enumWaterHeater.MakeupWaterTemperature, WaterHeater_System.enumWaterHeater.AmbiantTemperature, WaterHeater_System.enumWaterHeater.CombustionAirTemperature
                    If marrWaterHeaterDefaultUnits.ContainsKey(Field) AndAlso marrWaterHeaterDefaultUnits(Field) IsNot Nothing Then
                        Return DirectCast(UnitUtil.SymbolToUnit(marrWaterHeaterDefaultUnits(Field).CurrentUnitSymbol, Units.Temperature.Unit.BaseUnit), AMeasure.Unit)
                    Else
                        Return DirectCast(UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitTemperature.CurrentUnitSymbol, Units.Temperature.Unit.BaseUnit), AMeasure.Unit)
                    End If

                ' The inlet and outlet specific heat fields fall back to the controller's specific
                ' heat default.
                Case WaterHeater_System.enumWaterHeater.FlowCpIn, WaterHeater_System.enumWaterHeater.FlowCpOut
                    If marrWaterHeaterDefaultUnits.ContainsKey(Field) AndAlso marrWaterHeaterDefaultUnits(Field) IsNot Nothing Then
                        Return DirectCast(UnitUtil.SymbolToUnit(marrWaterHeaterDefaultUnits(Field).CurrentUnitSymbol, SpecificHeat.Unit.BaseUnit), AMeasure.Unit)
                    Else
                        Return DirectCast(UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitSpecificHeat.CurrentUnitSymbol, SpecificHeat.Unit.BaseUnit), AMeasure.Unit)
                    End If

                ' Fuel consumption in power terms and fluegas energy are both heat loads, so they
                ' share the heat load default.
                Case WaterHeater_System.enumWaterHeater.FuelConsumptionKW, WaterHeater_System.enumWaterHeater.TotalEnergyAvailableInFluegas
                    If marrWaterHeaterDefaultUnits.ContainsKey(Field) AndAlso marrWaterHeaterDefaultUnits(Field) IsNot Nothing Then
                        Return DirectCast(UnitUtil.SymbolToUnit(marrWaterHeaterDefaultUnits(Field).CurrentUnitSymbol, HeatLoad.Unit.BaseUnit), AMeasure.Unit)
                    Else
                        Return DirectCast(UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatLoad.CurrentUnitSymbol, HeatLoad.Unit.BaseUnit), AMeasure.Unit)
                    End If

                ' CO2Emission and Flow are grouped with the mass flow fields here. The setter must
                ' build a MassFlow for the same four fields, so that the stored symbol matches
                ' MassFlow.Unit.BaseUnit.
                Case WaterHeater_System.enumWaterHeater.FuelConsumptionMass, WaterHeater_System.enumWaterHeater.FluegasFlowRate, WaterHeater_System.enumWaterHeater.CO2Emission, WaterHeater_System.enumWaterHeater.Flow
                    If marrWaterHeaterDefaultUnits.ContainsKey(Field) AndAlso marrWaterHeaterDefaultUnits(Field) IsNot Nothing Then
                        Return DirectCast(UnitUtil.SymbolToUnit(marrWaterHeaterDefaultUnits(Field).CurrentUnitSymbol, MassFlow.Unit.BaseUnit), AMeasure.Unit)
                    Else
                        Return DirectCast(UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitMassFlow.CurrentUnitSymbol, MassFlow.Unit.BaseUnit), AMeasure.Unit)
                    End If

                ' These fields are resolved against AbstractVolumeFlow's base unit and the liquid
                ' volume flow default. The setter stores a VolumeFlowLiquid for them.
                Case WaterHeater_System.enumWaterHeater.WaterFlow, WaterHeater_System.enumWaterHeater.Condensate
                    If marrWaterHeaterDefaultUnits.ContainsKey(Field) AndAlso marrWaterHeaterDefaultUnits(Field) IsNot Nothing Then
                        Return DirectCast(UnitUtil.SymbolToUnit(marrWaterHeaterDefaultUnits(Field).CurrentUnitSymbol, AbstractVolumeFlow.Unit.BaseUnit), AMeasure.Unit)
                    Else
                        Return DirectCast(UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitVolumeFlowLiquid.CurrentUnitSymbol, AbstractVolumeFlow.Unit.BaseUnit), AMeasure.Unit)
                    End If

                ' Annual fuel consumption is the only field resolved against FuelConsumption
                ' units.
                Case WaterHeater_System.enumWaterHeater.AnnualFuelConsumption
                    If marrWaterHeaterDefaultUnits.ContainsKey(Field) AndAlso marrWaterHeaterDefaultUnits(Field) IsNot Nothing Then
                        Return DirectCast(UnitUtil.SymbolToUnit(marrWaterHeaterDefaultUnits(Field).CurrentUnitSymbol, FuelConsumption.Unit.BaseUnit), AMeasure.Unit)
                    Else
                        Return DirectCast(UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitFuelConsumption.CurrentUnitSymbol, FuelConsumption.Unit.BaseUnit), AMeasure.Unit)
                    End If

                ' Any field not listed above, including every field that has no unit, returns
                ' Nothing. Callers must handle that result.
                Case Else
                    Return Nothing
            End Select
        End Function

        ''' <summary>
        ''' Builds a zero-valued measure of the field's quantity kind, carrying the given unit. Only
        ''' the unit is later read back by GetWaterHeaterUnits, so the value 0 has no effect. A
        ''' field that matches no case stores nothing, and the change event is still raised.
        ''' </summary>
        Public Sub SetWaterHeaterUnits(ByVal Field As WaterHeater_System.enumWaterHeater, ByVal Unit As AMeasure.Unit)
            Select Case Field
                Case WaterHeater_System.enumWaterHeater.AirRelativeHumidity
                    ' A humidity measure also takes a temperature, so 0 °C is supplied to satisfy
                    ' the constructor. The getter reads only its unit symbol.
                    mobjwaterHeaterHumidityUnits = New AirSteam.Units.Humidity(0, Unit, New Units.Temperature(0, Units.Temperature.Unit.Celsius))
                Case WaterHeater_System.enumWaterHeater.RadiationSurface
                    marrWaterHeaterDefaultUnits(Field) = New Surface(0, Unit)
                Case WaterHeater_System.enumWaterHeater.FlowTemperatureIn, WaterHeater_System.enumWaterHeater.FlowTemperatureOut, WaterHeater_System.enumWaterHeater.FluegasFinalTemperature, WaterHeater_System.enumWaterHeater.RadiationTemperature, WaterHeater_System.enumWaterHeater.FluegasWaterDewPointTemperature, WaterHeater_System.enumWaterHeater.MakeupWaterTemperature, WaterHeater_System.enumWaterHeater.AmbiantTemperature, WaterHeater_System.enumWaterHeater.CombustionAirTemperature
                    marrWaterHeaterDefaultUnits(Field) = New Units.Temperature(0, Unit)
                Case WaterHeater_System.enumWaterHeater.FlowCpIn, WaterHeater_System.enumWaterHeater.FlowCpOut
                    marrWaterHeaterDefaultUnits(Field) = New SpecificHeat(0, Unit)
                Case WaterHeater_System.enumWaterHeater.FuelConsumptionKW, WaterHeater_System.enumWaterHeater.TotalEnergyAvailableInFluegas
                    marrWaterHeaterDefaultUnits(Field) = New HeatLoad(0, Unit)
                Case WaterHeater_System.enumWaterHeater.FuelConsumptionMass, WaterHeater_System.enumWaterHeater.FluegasFlowRate, WaterHeater_System.enumWaterHeater.CO2Emission, WaterHeater_System.enumWaterHeater.Flow
                    marrWaterHeaterDefaultUnits(Field) = New MassFlow(0, Unit)
                Case WaterHeater_System.enumWaterHeater.AnnualFuelConsumption
                    marrWaterHeaterDefaultUnits(Field) = New FuelConsumption(0, Unit)
                Case WaterHeater_System.enumWaterHeater.WaterFlow, WaterHeater_System.enumWaterHeater.Condensate
                    ' VolumeFlowLiquid needs a density, and Density.OilDensity is passed. Because
                    ' the getter keeps only the unit symbol, the density does not change which
                    ' unit is returned.
                    marrWaterHeaterDefaultUnits(Field) = New VolumeFlowLiquid(0, Density.OilDensity, Unit)
            End Select
            ' The event is raised after every call with the water heater equipment type, so
            ' listeners can refresh that equipment's defaults.
            RaiseEvent DefaultValueChanged(BaseEquipmentType.WATERHEATER)
        End Sub

        ''' <summary>
        ''' Stores blowdown units in marrBlowdownDefaultUnits using the same zero-valued measure
        ''' pattern. It groups fields into temperature, mass flow and heat load kinds. A field
        ''' outside these groups stores nothing, but still triggers the event.
        ''' </summary>
        Public Sub SetBlowdownUnits(ByVal Field As Blowdown_System.enumBlowdown, ByVal Unit As AMeasure.Unit)
            Select Case Field
                ' LMTD is stored as a temperature measure along with the stream and blowdown
                ' temperatures.
                Case Blowdown_System.enumBlowdown.TemperatureBeforeHeatRecovery, Blowdown_System.enumBlowdown.InitialTemperature, Blowdown_System.enumBlowdown.BlowdownFinalTemperature, Blowdown_System.enumBlowdown.LMTD, Blowdown_System.enumBlowdown.ProcessStreamInitialTemperature, Blowdown_System.enumBlowdown.ProcessStreamFinalTemperature
                    marrBlowdownDefaultUnits(Field) = New Units.Temperature(0, Unit)
                Case Blowdown_System.enumBlowdown.Flowrate, Blowdown_System.enumBlowdown.BlowdownFlowrate, Blowdown_System.enumBlowdown.ProcessStreamFlowrate
                    marrBlowdownDefaultUnits(Field) = New MassFlow(0, Unit)
                ' All six energy figures, for flash steam and for water recovery alike, share the
                ' heat load kind.
                Case Blowdown_System.enumBlowdown.EnergyAvailableFlashSteam, Blowdown_System.enumBlowdown.EnergyAvailableAfterFlash, Blowdown_System.enumBlowdown.HeatRecoveredFlash, Blowdown_System.enumBlowdown.RemainingEnergyAvailableFlash, Blowdown_System.enumBlowdown.HeatRecoveredWater, Blowdown_System.enumBlowdown.RemainingEnergyAvailableWater
                    marrBlowdownDefaultUnits(Field) = New HeatLoad(0, Unit)
            End Select
            ' The blowdown equipment type tells listeners which defaults changed.
            RaiseEvent DefaultValueChanged(BaseEquipmentType.BLOWDOWN)
        End Sub

        ''' <summary>
        ''' Stores combustion air units in marrCombustionDefaultUnits for four final temperature
        ''' fields and one steam flowrate field. Unlike the water heater and blowdown setters, it
        ''' raises no DefaultValueChanged event, so listeners are not told of these changes.
        ''' </summary>
        Public Sub SetCombustionUnits(ByVal Field As BoilerCombustion_System.enumCombustionAirFields, ByVal Unit As AMeasure.Unit)
            Select Case Field
                Case BoilerCombustion_System.enumCombustionAirFields.OtherHeatRecoveryFinalTemperature, BoilerCombustion_System.enumCombustionAirFields.SteamPreheatingFinalTemperature, BoilerCombustion_System.enumCombustionAirFields.EconomizerAirFinalTemperature, BoilerCombustion_System.enumCombustionAirFields.EconomizerFluegasFinalTemperature
                    marrCombustionDefaultUnits(Field) = New Units.Temperature(0, Unit)
                Case BoilerCombustion_System.enumCombustionAirFields.SteamPreheatingFlowrate
                    ' The steam preheating flowrate is kept as a SteamProduction measure. It is
                    ' built with a zero value, the fixed second argument shown and the chosen
                    ' unit.
                    marrCombustionDefaultUnits(Field) = New SteamProduction(0, 2257, Unit)
            End Select
        End Sub

    End Class
End Namespace
