' Resolves the display unit for each field of the deaerator, economizer and flash condenser
' systems. Each of the three methods picks the physical quantity family for the field, such as
' temperature, pressure, mass flow or heat load. It then reads a per-field entry from that
' system's own default-units dictionary and uses its current symbol. If there is no usable entry,
' it uses the main controller's default unit for that family instead. The chosen symbol and the
' family's base unit are both passed to UnitUtil.SymbolToUnit, and any field that no case covers
' yields Nothing.
Imports GalviNor.Units
Imports GalviNor.Util.Collections

Namespace Boiler_Room
    Partial Public Class BoilerUnitManager
        Inherits Integration.Framework.BaseFramework.Controller.AUnitManager

#Region "Deaerator"
#End Region

#Region "Economizer"
#End Region

#Region "Flash Condenser"

#End Region

#Region "Get Units"

#Region "Deaerater"
        ''' <summary>
        ''' Gets the unit that is associated with the given enum.
        ''' </summary>
        Public Function GetDeaeratorUnits(ByVal Field As Deaerator_System.enumDeaerator) As AMeasure.Unit

            ' The case groups are sorted by quantity family, not by enum order, so a new deaerator
            ' field must be added to the group whose unit type matches its value; otherwise it
            ' falls through to Nothing.
            Select Case Field
                ' Both temperature fields share one branch, so an override stored for
                ' OperatingTemperature does not affect DeaeratorInletTemperature; each is looked
                ' up by its own key.
                Case Deaerator_System.enumDeaerator.OperatingTemperature,
                     Deaerator_System.enumDeaerator.DeaeratorInletTemperature
                    ' ContainsKey is tested first so Item is only read for keys that are present.
                    ' A key whose value is Nothing is handled the same way as a missing key, so
                    ' clearing an entry to Nothing restores the controller default rather than
                    ' failing on CurrentUnitSymbol.
                    If marrDeaeratorDefaultUnits.ContainsKey(Field) AndAlso marrDeaeratorDefaultUnits.Item(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit(marrDeaeratorDefaultUnits.Item(Field).CurrentUnitSymbol,
                                                  Temperature.Unit.BaseUnit)
                    Else
                        ' This fallback reads the controller's current temperature default at call
                        ' time. A change to that default therefore shows up in every field without
                        ' its own entry, with no need to rebuild the dictionary.
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitTemperature.CurrentUnitSymbol,
                                                  Temperature.Unit.BaseUnit)
                    End If
                ' For example, if OperatingPressure has no dictionary entry, the result comes from
                ' DefaultUnitPressure's symbol, paired with Pressure.Unit.Baseunit.
                Case Deaerator_System.enumDeaerator.OperatingPressure
                    If marrDeaeratorDefaultUnits.ContainsKey(Field) AndAlso marrDeaeratorDefaultUnits.Item(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit(marrDeaeratorDefaultUnits.Item(Field).CurrentUnitSymbol,
                                                  Pressure.Unit.Baseunit)
                    Else
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitPressure.CurrentUnitSymbol,
                                                  Pressure.Unit.Baseunit)
                    End If
                ' All four steam quantities are treated as steam production rather than mass flow,
                ' so they follow DefaultUnitSteamProduction and not DefaultUnitMassFlow.
                Case Deaerator_System.enumDeaerator.TotalSteamUsed,
                     Deaerator_System.enumDeaerator.UtilitySteam,
                     Deaerator_System.enumDeaerator.SteamRecovered,
                     Deaerator_System.enumDeaerator.SteamToAtmosphere
                    If marrDeaeratorDefaultUnits.ContainsKey(Field) AndAlso marrDeaeratorDefaultUnits.Item(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit(marrDeaeratorDefaultUnits.Item(Field).CurrentUnitSymbol,
                                                  SteamProduction.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitSteamProduction.CurrentUnitSymbol,
                                                  SteamProduction.Unit.BaseUnit)
                    End If
                ' DeaeratorOutletFlow is the one deaerator flow reported as mass flow, kept apart
                ' from the steam-production group above.
                Case Deaerator_System.enumDeaerator.DeaeratorOutletFlow
                    If marrDeaeratorDefaultUnits.ContainsKey(Field) AndAlso marrDeaeratorDefaultUnits.Item(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit(marrDeaeratorDefaultUnits.Item(Field).CurrentUnitSymbol,
                                                  MassFlow.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitMassFlow.CurrentUnitSymbol,
                                                  MassFlow.Unit.BaseUnit)
                    End If
                ' The vent and orifice sizes are lengths and resolve through DefaultUnitLength
                ' when they have no entry of their own.
                Case Deaerator_System.enumDeaerator.VentDiametre,
                     Deaerator_System.enumDeaerator.VentLength,
                     Deaerator_System.enumDeaerator.OrificeDiametre
                    If marrDeaeratorDefaultUnits.ContainsKey(Field) AndAlso marrDeaeratorDefaultUnits.Item(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit(marrDeaeratorDefaultUnits.Item(Field).CurrentUnitSymbol,
                                                  Length.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitLength.CurrentUnitSymbol,
                                                  Length.Unit.BaseUnit)
                    End If
            End Select
            ' This is reached only for deaerator fields not named in any case, and callers receive
            ' Nothing, not an exception.
            Return Nothing
        End Function

#End Region

#Region "Economizer"

        ''' <summary>
        ''' Gets the unit that is associated with the given enum.
        ''' </summary>
        Public Function GetEconomizerUnits(ByVal Field As Economizer_System.enumEconomizer) As AMeasure.Unit
            ' The economizer mapping follows the same two-step lookup against
            ' marrEconomizerDefaultUnits, with the controller defaults as the fallback for each
            ' family.
            Select Case Field
                ' Six temperature-type fields share the Temperature family, covering flue gas,
                ' process stream and approach values.
                Case Economizer_System.enumEconomizer.FluegasInletTemperature,
                     Economizer_System.enumEconomizer.FluegasWaterDewpoint,
                     Economizer_System.enumEconomizer.FluegasOutletTemperature,
                     Economizer_System.enumEconomizer.ProcessStreamInitialTemperature,
                     Economizer_System.enumEconomizer.ProcessStreamFinalTemperature,
                     Economizer_System.enumEconomizer.ApproachTemperature

                    If marrEconomizerDefaultUnits.ContainsKey(Field) AndAlso marrEconomizerDefaultUnits.Item(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit(marrEconomizerDefaultUnits.Item(Field).CurrentUnitSymbol,
                                                  Temperature.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitTemperature.CurrentUnitSymbol,
                                                  Temperature.Unit.BaseUnit)
                    End If
                ' Both flue gas and process stream flow rates resolve as mass flow, so they share
                ' the controller's mass flow default.
                Case Economizer_System.enumEconomizer.FluegasFlowrate,
                     Economizer_System.enumEconomizer.ProcessStreamFlowrate
                    If marrEconomizerDefaultUnits.ContainsKey(Field) AndAlso marrEconomizerDefaultUnits.Item(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit(marrEconomizerDefaultUnits.Item(Field).CurrentUnitSymbol,
                                                  MassFlow.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitMassFlow.CurrentUnitSymbol,
                                                  MassFlow.Unit.BaseUnit)
                    End If
                ' These six energy and heat quantities are all expressed in the HeatLoad family,
                ' so above-dewpoint, below-dewpoint and total figures are reported in the same
                ' unit unless one has its own entry.
                Case Economizer_System.enumEconomizer.EnergyAvailableAboveDewpoint,
                     Economizer_System.enumEconomizer.EnergyAvailableBelowDewpoint,
                     Economizer_System.enumEconomizer.TotalEnergyAvailableInFluegas,
                     Economizer_System.enumEconomizer.HeatRecoveredAboveDewpoint,
                     Economizer_System.enumEconomizer.HeatRecoveredBelowDewpoint,
                     Economizer_System.enumEconomizer.RemainingEnergyAvailable
                    If marrEconomizerDefaultUnits.ContainsKey(Field) AndAlso marrEconomizerDefaultUnits.Item(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit(marrEconomizerDefaultUnits.Item(Field).CurrentUnitSymbol,
                                                  HeatLoad.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatLoad.CurrentUnitSymbol,
                                                  HeatLoad.Unit.BaseUnit)
                    End If
                ' DeltaExchanger is the only economizer field mapped to DeltaTemperature, so it
                ' follows DefaultUnitDeltaTemperature rather than DefaultUnitTemperature.
                Case Economizer_System.enumEconomizer.DeltaExchanger
                    If marrEconomizerDefaultUnits.ContainsKey(Field) AndAlso marrEconomizerDefaultUnits.Item(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit(marrEconomizerDefaultUnits.Item(Field).CurrentUnitSymbol,
                                                  DeltaTemperature.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitDeltaTemperature.CurrentUnitSymbol,
                                                  DeltaTemperature.Unit.BaseUnit)
                    End If
            End Select

            ' Economizer fields outside the listed groups produce Nothing.
            Return Nothing
        End Function

#End Region

#Region "Flash Condenser"

        ''' <summary>
        ''' Gets the unit that is associated with the given enum.
        ''' </summary>
        Public Function GetFlashCondenserUnits(ByVal Field As FlashCondenser_System.enumFlashCondenser) As AMeasure.Unit
            'BOILER ROOM
            Select Case Field

                ' The flash condenser lookup uses marrFlashCondenserDefaultUnits. Its three energy
                ' fields resolve as HeatLoad, the same family the economizer uses for its energy
                ' values.
                Case FlashCondenser_System.enumFlashCondenser.EnergyAvailableInFlashSteam,
                     FlashCondenser_System.enumFlashCondenser.HeatRecovered,
                     FlashCondenser_System.enumFlashCondenser.RemainingEnergyAvailable
                    If marrFlashCondenserDefaultUnits.ContainsKey(Field) AndAlso marrFlashCondenserDefaultUnits.Item(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit(marrFlashCondenserDefaultUnits.Item(Field).CurrentUnitSymbol,
                                                  HeatLoad.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatLoad.CurrentUnitSymbol,
                                                  HeatLoad.Unit.BaseUnit)
                    End If

                ' Steamflowrate is grouped with steam production, matching the deaerator's steam
                ' fields rather than the mass flow fields.
                Case FlashCondenser_System.enumFlashCondenser.Steamflowrate
                    If marrFlashCondenserDefaultUnits.ContainsKey(Field) AndAlso marrFlashCondenserDefaultUnits.Item(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit(marrFlashCondenserDefaultUnits.Item(Field).CurrentUnitSymbol,
                                                  SteamProduction.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitSteamProduction.CurrentUnitSymbol,
                                                  SteamProduction.Unit.BaseUnit)
                    End If

                ' ProcessSteamFinalTemperature is spelled as declared in the enum. Together with
                ' the other two fields in this group, it resolves through the Temperature family.
                Case FlashCondenser_System.enumFlashCondenser.LiquidTemperatureBeforeFlash,
                     FlashCondenser_System.enumFlashCondenser.ProcessStreamInitialTemperature,
                     FlashCondenser_System.enumFlashCondenser.ProcessSteamFinalTemperature
                    If marrFlashCondenserDefaultUnits.ContainsKey(Field) AndAlso marrFlashCondenserDefaultUnits.Item(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit(marrFlashCondenserDefaultUnits.Item(Field).CurrentUnitSymbol,
                                                  Temperature.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitTemperature.CurrentUnitSymbol,
                                                  Temperature.Unit.BaseUnit)
                    End If

                ' ProcessStreamFlowrate is a mass flow here, whereas the next group treats Flow
                ' and LiquidFlowRate as liquid volume flow. The two kinds of flow therefore follow
                ' different controller defaults.
                Case FlashCondenser_System.enumFlashCondenser.ProcessStreamFlowrate
                    If marrFlashCondenserDefaultUnits.ContainsKey(Field) AndAlso marrFlashCondenserDefaultUnits.Item(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit(marrFlashCondenserDefaultUnits.Item(Field).CurrentUnitSymbol,
                                                  MassFlow.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitMassFlow.CurrentUnitSymbol,
                                                  MassFlow.Unit.BaseUnit)
                    End If

                ' These fields use VolumeFlowLiquid, so without an entry of their own they take
                ' DefaultUnitVolumeFlowLiquid's symbol together with
                ' VolumeFlowLiquid.Unit.BaseUnit.
                Case FlashCondenser_System.enumFlashCondenser.Flow,
                     FlashCondenser_System.enumFlashCondenser.LiquidFlowRate
                    If marrFlashCondenserDefaultUnits.ContainsKey(Field) AndAlso marrFlashCondenserDefaultUnits.Item(Field) IsNot Nothing Then
                        Return UnitUtil.SymbolToUnit(marrFlashCondenserDefaultUnits.Item(Field).CurrentUnitSymbol,
                                                  VolumeFlowLiquid.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitVolumeFlowLiquid.CurrentUnitSymbol,
                                                  VolumeFlowLiquid.Unit.BaseUnit)
                    End If
            End Select
            ' Flash condenser fields not handled above return Nothing, so callers must be ready
            ' for a missing unit.
            Return Nothing

        End Function

#End Region

#End Region

    End Class
End Namespace
