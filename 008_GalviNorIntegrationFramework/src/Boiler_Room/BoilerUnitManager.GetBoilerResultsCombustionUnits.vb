' Resolves the display unit for each boiler result field and for each combustion air field. Each
' method sorts the field into a measure family, such as steam production, heat load, mass flow,
' temperature, cost or volume flow. It prefers a unit stored for that exact field in the manager's
' per-field dictionary and otherwise falls back to the main controller's default unit for that
' family. Either way, the chosen unit symbol goes through UnitUtil.SymbolToUnit together with the
' family's base unit. Fields outside every listed group yield Nothing, so callers must cope with a
' missing unit.
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Util.Collections
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System

Namespace Boiler_Room

    Partial Public Class BoilerUnitManager
        Inherits AUnitManager

#Region "Fields"

        'This lists holds a list of unit for every field. Every time
        'mobjMainController.PropertyChanged is fired the units in this list needs
        'to be updated.
#End Region 'Fields
#Region "Methods"

        ''' <summary>
        ''' Maps a boiler result field to its unit. Every branch follows the same pattern: a
        ''' per-field override from marrBoilerResultsDefaultUnits, else the controller default for
        ''' the family. Adding a new result field means adding it to one of these Case lists, or it
        ''' silently returns Nothing.
        ''' </summary>
        Public Function GetBoilerResultsUnits(ByVal Field As enumBoilerResults) As AMeasure.Unit
            Select Case Field
                ' These steam flow results are all expressed in steam production units rather than
                ' generic mass flow, even though some of them are deaerator quantities.
                Case enumBoilerResults.SteamDeliveredToProcess,
                enumBoilerResults.SteamProduction,
                enumBoilerResults.SteamUsedInDeaerators,
                enumBoilerResults.TotalSteamUsedInDeaerator,
                enumBoilerResults.UtilitySteamUsedInDeaerator,
                enumBoilerResults.SteamRecoveredInDeaerator,
                enumBoilerResults.SteamUsersTotal
                    ' AndAlso short-circuits, so the indexer runs only when the key exists. Both
                    ' an absent entry and an entry holding Nothing fall through to the controller
                    ' default.
                    If marrBoilerResultsDefaultUnits.ContainsKey(Field) AndAlso marrBoilerResultsDefaultUnits(Field) IsNot Nothing Then
                        ' The family's base unit is passed with the symbol, so the override and
                        ' the fallback both resolve within the steam production family.
                        Return UnitUtil.SymbolToUnit(marrBoilerResultsDefaultUnits(Field).CurrentUnitSymbol, SteamProduction.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitSteamProduction.CurrentUnitSymbol, SteamProduction.Unit.BaseUnit)
                    End If
                ' This heat load group includes FuelUsageKW and FuelConsumptionKW. Fuel figures
                ' given in power take heat load units, while their mass-based counterparts sit in
                ' the mass flow group below.
                Case enumBoilerResults.FeedwaterHeatRecovery,
                enumBoilerResults.RemainingEnergyAvailable,
                enumBoilerResults.RemainingEnergyAvailableFluegas,
                enumBoilerResults.RemainingEnergyAvailableBlowdown,
                enumBoilerResults.RemainingEnergyAvailableFlashSteam,
                enumBoilerResults.HeatRecoveryFlashRecovery,
                enumBoilerResults.HeatRecoveryAirHeater,
                enumBoilerResults.HeatRecoveryFeedwaterEconomizer,
                enumBoilerResults.HeatRecoveryBlowdown,
                enumBoilerResults.HeatRecoveryCondensingEconomizer,
                enumBoilerResults.CombustionAirHeatRecovery,
                enumBoilerResults.CombustionAirHotUtility,
                enumBoilerResults.HeatRecovered,
                enumBoilerResults.FuelUsageKW,
                enumBoilerResults.CombustionAir,
                enumBoilerResults.FeedwaterEconomizer,
                enumBoilerResults.FuelConsumptionKW,
                enumBoilerResults.TotalEnergyAvailableInFluegas
                    ' Same override-then-default check, here falling back to DefaultUnitHeatLoad.
                    ' For example, HeatRecovered with no dictionary entry resolves from the
                    ' controller's heat load symbol.
                    If marrBoilerResultsDefaultUnits.ContainsKey(Field) AndAlso marrBoilerResultsDefaultUnits(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit(marrBoilerResultsDefaultUnits(Field).CurrentUnitSymbol, HeatLoad.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatLoad.CurrentUnitSymbol, HeatLoad.Unit.BaseUnit)
                    End If
                ' Mass flow group. CO2Emission, WaterHeaterCO2Emission and FuelUsageTon share the
                ' same unit family as feedwater and flue gas flow rates. Changing the mass flow
                ' default therefore changes all of them together.
                Case enumBoilerResults.FuelUsageTon,
                enumBoilerResults.FeedwaterTotalFlowRate,
                enumBoilerResults.FeedwaterMakeupflowrate,
                enumBoilerResults.FeedwaterCondensateReturnFlowrate,
                enumBoilerResults.CombustionAirFlowRate,
                enumBoilerResults.FluegasFlowRate,
                enumBoilerResults.FuelConsumptionMass,
                enumBoilerResults.CO2Emission,
                enumBoilerResults.WaterHeaterCO2Emission,
                enumBoilerResults.Feedwater
                    ' A per-field override lets one mass flow result, for example FuelUsageTon,
                    ' show a different unit from the other fields in this group.
                    If marrBoilerResultsDefaultUnits.ContainsKey(Field) AndAlso marrBoilerResultsDefaultUnits(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit( _
                                                  marrBoilerResultsDefaultUnits(Field).CurrentUnitSymbol, _
                                                  MassFlow.Unit.BaseUnit)
                    Else
                        ' With no usable override, the controller's mass flow default applies to
                        ' every field in the group.
                        Return UnitUtil.SymbolToUnit( _
                                                  mobjMainController.DefaultUnitMassFlow.CurrentUnitSymbol, _
                                                  MassFlow.Unit.BaseUnit)
                    End If
                ' Only final or flue gas temperatures are grouped here. They resolve against the
                ' shared temperature base unit, qualified by namespace.
                Case enumBoilerResults.FluegasTemperature,
                enumBoilerResults.CombustionAirFinalTemperature,
                enumBoilerResults.FeedwaterFinalTemperature
                    ' An override entry for a temperature field wins over DefaultUnitTemperature.
                    If marrBoilerResultsDefaultUnits.ContainsKey(Field) AndAlso marrBoilerResultsDefaultUnits(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit( _
                                                  marrBoilerResultsDefaultUnits(Field).CurrentUnitSymbol, _
                                                  GalviNor.Units.Temperature.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit( _
                                                  mobjMainController.DefaultUnitTemperature.CurrentUnitSymbol, _
                                                  GalviNor.Units.Temperature.Unit.BaseUnit)
                    End If
                ' The annual steam figure is a single field with its own family, MassCostTime,
                ' distinct from the hourly SteamDeliveredToProcess above.
                Case enumBoilerResults.SteamDeliveredToProcessAnnual
                    If marrBoilerResultsDefaultUnits.ContainsKey(Field) AndAlso marrBoilerResultsDefaultUnits(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit( _
                                                  marrBoilerResultsDefaultUnits(Field).CurrentUnitSymbol, _
                                                  MassCostTime.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit( _
                                                  mobjMainController.DefaultUnitMassCostTime.CurrentUnitSymbol, _
                                                  MassCostTime.Unit.BaseUnit)
                    End If
                ' SteamCost uses the MassCost family, so its fallback comes from
                ' DefaultUnitMassCost.
                Case enumBoilerResults.SteamCost
                    If marrBoilerResultsDefaultUnits.ContainsKey(Field) AndAlso marrBoilerResultsDefaultUnits(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit( _
                                                  marrBoilerResultsDefaultUnits(Field).CurrentUnitSymbol, _
                                                  MassCost.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit( _
                                                  mobjMainController.DefaultUnitMassCost.CurrentUnitSymbol, _
                                                  MassCost.Unit.BaseUnit)
                    End If
                ' AnnualFuelConsumption has its own FuelConsumption family, separate from the mass
                ' flow and heat load fuel fields.
                Case enumBoilerResults.AnnualFuelConsumption
                    If marrBoilerResultsDefaultUnits.ContainsKey(Field) AndAlso marrBoilerResultsDefaultUnits(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit( _
                                                  marrBoilerResultsDefaultUnits(Field).CurrentUnitSymbol, _
                                                  FuelConsumption.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit( _
                                                  mobjMainController.DefaultUnitFuelConsumption.CurrentUnitSymbol, _
                                                  FuelConsumption.Unit.BaseUnit)
                    End If
                ' Condensate is resolved as a liquid volume flow, unlike Feedwater and
                ' FeedwaterCondensateReturnFlowrate, which use mass flow.
                Case enumBoilerResults.Condensate
                    If marrBoilerResultsDefaultUnits.ContainsKey(Field) AndAlso marrBoilerResultsDefaultUnits(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit( _
                                                  marrBoilerResultsDefaultUnits(Field).CurrentUnitSymbol, _
                                                  VolumeFlowLiquid.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit( _
                                                  mobjMainController.DefaultUnitVolumeFlowLiquid.CurrentUnitSymbol, _
                                                  VolumeFlowLiquid.Unit.BaseUnit)
                    End If
                ' Any field not listed above, including values added to the enum later, returns
                ' Nothing rather than a default unit.
                Case Else
                    Return Nothing
            End Select

        End Function


        ''' <summary>
        ''' Same lookup for combustion air fields. It reads marrCombustionDefaultUnits instead of
        ''' the boiler results dictionary, so overrides for the two enums are kept apart.
        ''' </summary>
        Public Function GetCombustionUnits(ByVal Field As enumCombustionAirFields) As AMeasure.Unit
            Select Case Field
                ' All four final temperatures, whether flue gas or air side, share the temperature
                ' family.
                Case enumCombustionAirFields.EconomizerFluegasFinalTemperature,
                enumCombustionAirFields.OtherHeatRecoveryFinalTemperature,
                enumCombustionAirFields.SteamPreheatingFinalTemperature,
                enumCombustionAirFields.EconomizerAirFinalTemperature
                    ' An override stored for the specific combustion field is preferred. A missing
                    ' or Nothing entry drops to the controller's temperature default.
                    If marrCombustionDefaultUnits.ContainsKey(Field) AndAlso marrCombustionDefaultUnits(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit( _
                                                  marrCombustionDefaultUnits(Field).CurrentUnitSymbol, _
                                                  GalviNor.Units.Temperature.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit( _
                                                  mobjMainController.DefaultUnitTemperature.CurrentUnitSymbol, _
                                                  GalviNor.Units.Temperature.Unit.BaseUnit)
                    End If
                ' The preheating steam flow uses steam production units, matching the steam fields
                ' in GetBoilerResultsUnits rather than the mass flow group.
                Case enumCombustionAirFields.SteamPreheatingFlowrate
                    If marrCombustionDefaultUnits.ContainsKey(Field) AndAlso marrCombustionDefaultUnits(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit( _
                                                  marrCombustionDefaultUnits(Field).CurrentUnitSymbol, _
                                                  SteamProduction.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit( _
                                                  mobjMainController.DefaultUnitSteamProduction.CurrentUnitSymbol, _
                                                  SteamProduction.Unit.BaseUnit)
                    End If
                ' Combustion fields without a listed unit, which may be unitless or not yet
                ' mapped, return Nothing.
                Case Else
                    Return Nothing
            End Select
        End Function

#End Region 'Methods

    End Class
End Namespace
