' Builds the rows that compare a base and a proposed desuperheater or oil cooler, with one
' MeasureLineNode for each reported quantity. Every row builder runs the same steps in the same
' order. It asks mobjUnitManager for the display unit of an equipment kind and key, gets the list
' of units the user may pick, and creates the node with its quantity kind and English topic text.
' It then fills Base and Proposed from the equipment only when that object exists and
' mobjControllerTunnel allows its results to be shown; otherwise the side gets -1. For oil
' coolers, BuildOilcoolerResult takes untyped objects and a field selector and routes them to the
' matching builder, while the desuperheater builders take typed arguments directly.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units

Namespace Refrigeration
    Partial Public Class RefrigerationResultsBuilder
        Inherits AResultsBuilder

#Region "Class attributes"
#End Region

#Region "Build Desuperheater Results"
        ''' <summary>
        ''' Builds energy remaining for superheat
        ''' </summary>
        Private Function BuildDesuperheater_RemainingEnergyAvailableSuperheatLine(ByVal BaseEquip As Desuperheater,
                                                ByVal ProposedEquip As Desuperheater) As AbstractLineNode

            ' The unit returned for desuperheater key 44 is cast to HeatLoad.Unit, and CType
            ' throws if the manager hands back a unit of another kind. This one unit is both the
            ' conversion target for the values below and the unit the row is displayed in.
            Dim CurrentUnit As HeatLoad.Unit =
                CType(mobjUnitManager.GetUnitFor(BaseEquipmentType.DESUPERHEATER, 44), HeatLoad.Unit)

            ' The choices offered for this row come from the HeatLoad base unit. Both
            ' desuperheater heat-load rows pass 2 here, while every oil cooler row passes 1.
            Dim UnitsList As List(Of AUnit) =
                UnitUtil.GetUnitsList(HeatLoad.Unit.BaseUnit, 2)

            ' The string given to the constructor names the quantity kind of the row. It matches
            ' the type of the objects put into Base and Proposed below: HeatLoad here, and
            ' Temperature, DeltaTemperature or VolumeFlowLiquid in the other builders.
            Dim MeasureLine As MeasureLineNode = New MeasureLineNode("Heat load")

            ' The topic is read from the language resources with the language argument fixed to
            ' English, so this call never asks for any other language.
            MeasureLine.Topic = ResourcesUtil.GetString(2043, LanguageResources.LanguageSelection.English)

            ' AndAlso stops before BaseEquip.Name is read when BaseEquip is Nothing. A missing
            ' base side therefore never throws here; it drops to the -1 branch instead.
            If BaseEquip IsNot Nothing AndAlso
               mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name,
                                                               BaseEquipmentType.DESUPERHEATER) Then
                ' Value(CurrentUnit) gives the remaining superheat figure in the display unit, and
                ' the new HeatLoad is tagged with that same unit, so the number in Base agrees
                ' with the Unit set at the end.
                MeasureLine.Base = New HeatLoad(BaseEquip.Qsuperheat_Remaining_available.Value(CurrentUnit), CurrentUnit)
            Else
                ' A missing or hidden base side gets a HeatLoad of -1, built without a unit
                ' argument. The row thus always holds a Base object, even when there is nothing to
                ' show.
                MeasureLine.Base = New HeatLoad(-1)
            End If

            ' Both Linked flags are cleared in every builder of this file, whichever branch filled
            ' the value.
            MeasureLine.BaseLinked = False

            ' The proposed check passes True as a third argument that the base check omits. That
            ' argument is the only difference between how the two sides are gated.
            If ProposedEquip IsNot Nothing AndAlso
               mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name,
                                                               BaseEquipmentType.DESUPERHEATER, True) Then
                ' The proposed side is converted exactly like Base, so both sides share
                ' CurrentUnit and sit side by side in the same unit.
                MeasureLine.Proposed = New HeatLoad(ProposedEquip.Qsuperheat_Remaining_available.Value(CurrentUnit), CurrentUnit)
            Else
                ' Example: with BaseEquip Nothing and ProposedEquip present and allowed, the row
                ' ends up with Base -1 and the proposed remaining energy.
                MeasureLine.Proposed = New HeatLoad(-1)
            End If

            MeasureLine.ProposedLinked = False
            ' The difference column is switched on unconditionally, even when one or both sides
            ' hold -1.
            MeasureLine.DifferenceVisible = True

            MeasureLine.UnitsList = UnitsList
            ' One decimal place is used here. Only the oil flow row in this file uses a different
            ' precision.
            MeasureLine.DecimalPrecision = 1
            ' Unit is set from the same CurrentUnit used for the conversions above, so the shown
            ' unit matches the stored numbers.
            MeasureLine.Unit = CurrentUnit

            ' The node is returned typed as AbstractLineNode, so callers see the base type rather
            ' than MeasureLineNode.
            Return MeasureLine
        End Function

        ''' <summary>
        ''' Builds energy remaining for condensing
        ''' </summary>
        Private Function BuildDesuperheater_RemainingEnergyAvailableCondensationLine(ByVal BaseEquip As Desuperheater,
                                                ByVal ProposedEquip As Desuperheater) As AbstractLineNode

            ' This row follows the same steps as the superheat row, but the unit comes from
            ' desuperheater key 45 and the value is read from EnergyRemainingCondensingDesup.
            Dim CurrentUnit As HeatLoad.Unit =
                CType(mobjUnitManager.GetUnitFor(BaseEquipmentType.DESUPERHEATER, 45), HeatLoad.Unit)

            Dim UnitsList As List(Of AUnit) =
                UnitUtil.GetUnitsList(HeatLoad.Unit.BaseUnit, 2)

            Dim MeasureLine As MeasureLineNode = New MeasureLineNode("Heat load")

            ' Both desuperheater heat-load rows carry the quantity label "Heat load", so only this
            ' topic resource and the value source tell them apart.
            MeasureLine.Topic = ResourcesUtil.GetString(2314, LanguageResources.LanguageSelection.English)

            If BaseEquip IsNot Nothing AndAlso
               mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name,
                                                               BaseEquipmentType.DESUPERHEATER) Then
                ' The remaining condensing energy is converted into CurrentUnit and tagged with
                ' it, as in the superheat row.
                MeasureLine.Base = New HeatLoad(BaseEquip.EnergyRemainingCondensingDesup.Value(CurrentUnit), CurrentUnit)
            Else
                ' A missing or hidden base side gets -1, as in the other rows.
                MeasureLine.Base = New HeatLoad(-1)
            End If

            MeasureLine.BaseLinked = False

            If ProposedEquip IsNot Nothing AndAlso
               mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name,
                                                               BaseEquipmentType.DESUPERHEATER, True) Then
                MeasureLine.Proposed = New HeatLoad(ProposedEquip.EnergyRemainingCondensingDesup.Value(CurrentUnit), CurrentUnit)
            Else
                MeasureLine.Proposed = New HeatLoad(-1)
            End If

            MeasureLine.ProposedLinked = False
            MeasureLine.DifferenceVisible = True

            MeasureLine.UnitsList = UnitsList
            MeasureLine.DecimalPrecision = 1
            MeasureLine.Unit = CurrentUnit

            Return MeasureLine
        End Function

        ''' <summary>
        ''' Builds LMTD In Desuperheater
        ''' </summary>
        Private Function BuildDesuperheater_LMTDInDesuperheaterLine(ByVal BaseEquip As Desuperheater,
                                                ByVal ProposedEquip As Desuperheater) As AbstractLineNode

            ' The LMTD row is typed with DeltaTemperature rather than Temperature, so its unit
            ' comes from the delta-temperature units under desuperheater key 50.
            Dim CurrentUnit As DeltaTemperature.Unit =
                CType(mobjUnitManager.GetUnitFor(BaseEquipmentType.DESUPERHEATER, 50), DeltaTemperature.Unit)

            Dim UnitsList As List(Of AUnit) =
                UnitUtil.GetUnitsList(DeltaTemperature.Unit.BaseUnit, 1)

            Dim MeasureLine As MeasureLineNode = New MeasureLineNode("Delta temperature")

            MeasureLine.Topic = ResourcesUtil.GetString(2315, LanguageResources.LanguageSelection.English)

            If BaseEquip IsNot Nothing AndAlso
               mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name,
                                                               BaseEquipmentType.DESUPERHEATER) Then
                ' LMTD is read in CurrentUnit and wrapped in a DeltaTemperature tagged with the
                ' same unit.
                MeasureLine.Base = New DeltaTemperature(BaseEquip.LMTD.Value(CurrentUnit), CurrentUnit)
            Else
                ' The fallback here is a DeltaTemperature of -1 rather than a HeatLoad, so Base
                ' keeps the row's quantity kind.
                MeasureLine.Base = New DeltaTemperature(-1)
            End If

            MeasureLine.BaseLinked = False

            If ProposedEquip IsNot Nothing AndAlso
               mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name,
                                                               BaseEquipmentType.DESUPERHEATER, True) Then
                MeasureLine.Proposed = New DeltaTemperature(ProposedEquip.LMTD.Value(CurrentUnit), CurrentUnit)
            Else
                MeasureLine.Proposed = New DeltaTemperature(-1)
            End If

            MeasureLine.ProposedLinked = False
            MeasureLine.DifferenceVisible = True

            MeasureLine.UnitsList = UnitsList
            MeasureLine.DecimalPrecision = 1
            MeasureLine.Unit = CurrentUnit

            Return MeasureLine
        End Function

#End Region

#Region "Build Oilcooler Refrigeration Results"

        ''' <summary>
        ''' Routes an oil cooler field to its row builder. ObjectBase and ObjectProposed are
        ''' untyped, and the type test below decides whether any row is built. The method returns
        ''' Nothing both for a rejected pair and for any field that has no builder.
        ''' </summary>
        Private Function BuildOilcoolerResult(ByVal Field As enumOilcooler, ByVal ObjectBase As Object, ByVal ObjectProposed As Object) As AbstractLineNode
            ' A row is built only when each side is an Oilcooler or Nothing; any other
            ' pair gives no row. Or does not short-circuit, so all four tests run every time.
            If (TypeOf ObjectBase Is Oilcooler Or ObjectBase Is Nothing) And
                (TypeOf ObjectProposed Is Oilcooler Or ObjectProposed Is Nothing) Then
                ' Each matching Case returns at once. VB Select Case never falls through, so no
                ' later Case runs.
                Select Case Field
                    ' Each Object argument is passed where an Oilcooler parameter is expected. The
                    ' type test above ensures each one is an Oilcooler or Nothing, so that
                    ' conversion cannot fail here.
                    Case enumOilcooler.HRP_OilInitialTemperature : Return BuildOilcooler_OilInitialTemperatureLine(ObjectBase, ObjectProposed)
                    Case enumOilcooler.HRP_OilReturnTemperature : Return BuildOilcooler_OilReturnTemperatureLine(ObjectBase, ObjectProposed)
                    Case enumOilcooler.HRP_EnergyAvailableCoolingOil : Return BuildOilcooler_EnergyAvailableCoolingOilLine(ObjectBase, ObjectProposed)
                    Case enumOilcooler.HRP_OilFlowRate : Return BuildOilcooler_OilFlowRateLine(ObjectBase, ObjectProposed)
                    ' The HR_ fields map to builders gated by the heat-recovery check, while the
                    ' HRP_ fields above use builders gated by the potential-results check.
                    Case enumOilcooler.HR_HeatRecovered : Return BuildOilcooler_HeatRecoveredLine(ObjectBase, ObjectProposed)
                    Case enumOilcooler.HR_OilInletTemperature : Return BuildOilcooler_OilInletTemperatureLine(ObjectBase, ObjectProposed)
                    Case enumOilcooler.HR_OilOutletTemperature : Return BuildOilcooler_OilOutletTemperatureLine(ObjectBase, ObjectProposed)
                    ' HR_OilReturnTemperature has its own builder rather than reusing the HRP_
                    ' return temperature builder, because the two rows use different unit keys and
                    ' different controller checks.
                    Case enumOilcooler.HR_OilReturnTemperature : Return BuildOilcooler_OilReturnTemperatureHRLine(ObjectBase, ObjectProposed)
                    Case enumOilcooler.HR_RemainingEnergyAvailableCoolingOil : Return BuildOilcooler_RemainingEnergyAvailableCoolingOilLine(ObjectBase, ObjectProposed)
                    Case enumOilcooler.HR_LMTDInOilcooler : Return BuildOilcooler_LMTDInOilcoolerLine(ObjectBase, ObjectProposed)
                    ' HR_OilFlowRate calls the same builder as HRP_OilFlowRate, so both fields
                    ' give an identical row, gated by the potential-results check.
                    Case enumOilcooler.HR_OilFlowRate : Return BuildOilcooler_OilFlowRateLine(ObjectBase, ObjectProposed)
                    ' These five cases have empty bodies. Control leaves the Select and reaches
                    ' End Function, where a Function with no Return yields Nothing, the same
                    ' result as Case Else.
                    Case enumOilcooler.HR_StreamName
                    Case enumOilcooler.HR_ProcessStreamInletTemperature
                    Case enumOilcooler.HR_ProcessStreamOutletTemperature
                    Case enumOilcooler.HR_TmaxProcessStream
                    Case enumOilcooler.HR_ProcessStreamFlowRate
                    Case Else
                        Return Nothing
                End Select
            Else
                ' Example: with ObjectBase a Desuperheater and ObjectProposed Nothing, the first
                ' test is False, And makes the whole condition False, and no row is built.
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Buils oilcooler Oil Initial Temperature
        ''' </summary>
        ''' <param name="BaseEquip">Base Oilcooler.</param>
        ''' <param name="ProposedEquip">Proposed Oilcooler.</param>
        ''' <returns>Oil Initial Temperature.</returns>
        Private Function BuildOilcooler_OilInitialTemperatureLine(ByVal BaseEquip As Oilcooler, ByVal ProposedEquip As Oilcooler) As AbstractLineNode
            ' The potential-phase oil cooler rows take their units from OILCOOLERREFRIGERATION
            ' keys 20 to 23, and the heat-recovery rows further down use keys 40 to 43.
            Dim CurrentUnit As Temperature.Unit =
                CType(mobjUnitManager.GetUnitFor(BaseEquipmentType.OILCOOLERREFRIGERATION, 20), Temperature.Unit)

            Dim UnitsList As List(Of AUnit) =
                UnitUtil.GetUnitsList(Temperature.Unit.BaseUnit, 1)

            Dim MeasureLine As MeasureLineNode = New MeasureLineNode("Temperature")

            MeasureLine.Topic = ResourcesUtil.GetString(2403, LanguageResources.LanguageSelection.English)

            ' The potential-phase rows are gated by CanShowPotentialResults rather than by the
            ' heat-recovery check used by the desuperheater rows.
            If BaseEquip IsNot Nothing AndAlso
               mobjControllerTunnel.CanShowPotentialResults(BaseEquip.Name,
                                                            BaseEquipmentType.OILCOOLERREFRIGERATION) Then
                ' Tin is converted into CurrentUnit and wrapped with that unit, so Base agrees
                ' with the row's Unit.
                MeasureLine.Base = New Temperature(BaseEquip.Tin.Value(CurrentUnit), CurrentUnit)
            Else
                MeasureLine.Base = New Temperature(-1)
            End If

            MeasureLine.BaseLinked = False

            If ProposedEquip IsNot Nothing AndAlso
               mobjControllerTunnel.CanShowPotentialResults(ProposedEquip.Name,
                                                            BaseEquipmentType.OILCOOLERREFRIGERATION,
                                                            True) Then
                MeasureLine.Proposed = New Temperature(ProposedEquip.Tin.Value(CurrentUnit), CurrentUnit)
            Else
                ' A missing or hidden proposed side gets a Temperature of -1.
                MeasureLine.Proposed = New Temperature(-1)
            End If

            MeasureLine.ProposedLinked = False
            MeasureLine.DifferenceVisible = True

            MeasureLine.UnitsList = UnitsList
            MeasureLine.DecimalPrecision = 1
            MeasureLine.Unit = CurrentUnit

            Return MeasureLine
        End Function

        ''' <summary>
        ''' Buils oilcooler Oil Return Temperature
        ''' </summary>
        ''' <param name="BaseEquip">Base Oilcooler.</param>
        ''' <param name="ProposedEquip">Proposed Oilcooler.</param>
        ''' <returns>Oil Return Temperature.</returns>
        Private Function BuildOilcooler_OilReturnTemperatureLine(ByVal BaseEquip As Oilcooler, ByVal ProposedEquip As Oilcooler) As AbstractLineNode
            Dim CurrentUnit As Temperature.Unit =
                CType(mobjUnitManager.GetUnitFor(BaseEquipmentType.OILCOOLERREFRIGERATION, 21), Temperature.Unit)

            Dim UnitsList As List(Of AUnit) =
                UnitUtil.GetUnitsList(Temperature.Unit.BaseUnit, 1)

            Dim MeasureLine As MeasureLineNode = New MeasureLineNode("Temperature")

            ' Topic resource 2227 is also used by the heat-recovery return temperature row. The
            ' two rows differ only in unit key (21 against 43) and in which controller check gates
            ' them.
            MeasureLine.Topic = ResourcesUtil.GetString(2227, LanguageResources.LanguageSelection.English)

            If BaseEquip IsNot Nothing AndAlso
               mobjControllerTunnel.CanShowPotentialResults(BaseEquip.Name,
                                                            BaseEquipmentType.OILCOOLERREFRIGERATION) Then
                ' Toil_return is converted into CurrentUnit and wrapped with that unit, as in the
                ' other converted rows.
                MeasureLine.Base = New Temperature(BaseEquip.Toil_return.Value(CurrentUnit), CurrentUnit)
            Else
                MeasureLine.Base = New Temperature(-1)
            End If

            MeasureLine.BaseLinked = False

            If ProposedEquip IsNot Nothing AndAlso
               mobjControllerTunnel.CanShowPotentialResults(ProposedEquip.Name,
                                                            BaseEquipmentType.OILCOOLERREFRIGERATION,
                                                            True) Then
                MeasureLine.Proposed = New Temperature(ProposedEquip.Toil_return.Value(CurrentUnit), CurrentUnit)
            Else
                MeasureLine.Proposed = New Temperature(-1)
            End If

            MeasureLine.ProposedLinked = False
            MeasureLine.DifferenceVisible = True

            MeasureLine.UnitsList = UnitsList
            MeasureLine.DecimalPrecision = 1
            MeasureLine.Unit = CurrentUnit

            Return MeasureLine
        End Function

        ''' <summary>
        ''' Buils oilcooler Energy Available For Cooling Oil
        ''' </summary>
        ''' <param name="BaseEquip">Base Oilcooler.</param>
        ''' <param name="ProposedEquip">Proposed Oilcooler.</param>
        ''' <returns>Energy Available For Cooling Oil.</returns>
        Private Function BuildOilcooler_EnergyAvailableCoolingOilLine(ByVal BaseEquip As Oilcooler, ByVal ProposedEquip As Oilcooler) As AbstractLineNode
            Dim CurrentUnit As HeatLoad.Unit =
                CType(mobjUnitManager.GetUnitFor(BaseEquipmentType.OILCOOLERREFRIGERATION, 22), HeatLoad.Unit)

            ' The oil cooler heat-load rows pass 1 to GetUnitsList, where the desuperheater
            ' heat-load rows pass 2.
            Dim UnitsList As List(Of AUnit) =
                UnitUtil.GetUnitsList(HeatLoad.Unit.BaseUnit, 1)

            Dim MeasureLine As MeasureLineNode = New MeasureLineNode("Heat load")

            MeasureLine.Topic = ResourcesUtil.GetString(2404, LanguageResources.LanguageSelection.English)

            If BaseEquip IsNot Nothing AndAlso
               mobjControllerTunnel.CanShowPotentialResults(BaseEquip.Name,
                                                            BaseEquipmentType.OILCOOLERREFRIGERATION) Then
                ' EnergyAvailableFromOil is passed as a plain number tagged
                ' HeatLoad.Unit.KiloWatt, not read through Value(CurrentUnit) as in the other
                ' heat-load rows. Unit below is still set to CurrentUnit.
                MeasureLine.Base = New HeatLoad(BaseEquip.EnergyAvailableFromOil, HeatLoad.Unit.KiloWatt)
            Else
                MeasureLine.Base = New HeatLoad(-1)
            End If

            MeasureLine.BaseLinked = False

            If ProposedEquip IsNot Nothing AndAlso
               mobjControllerTunnel.CanShowPotentialResults(ProposedEquip.Name,
                                                            BaseEquipmentType.OILCOOLERREFRIGERATION,
                                                            True) Then
                ' The proposed side is built the same way, as a plain number tagged KiloWatt.
                MeasureLine.Proposed = New HeatLoad(ProposedEquip.EnergyAvailableFromOil, HeatLoad.Unit.KiloWatt)
            Else
                MeasureLine.Proposed = New HeatLoad(-1)
            End If

            MeasureLine.ProposedLinked = False
            MeasureLine.DifferenceVisible = True

            MeasureLine.UnitsList = UnitsList
            MeasureLine.DecimalPrecision = 1
            MeasureLine.Unit = CurrentUnit

            Return MeasureLine
        End Function

        ''' <summary>
        ''' Buils oilcooler Oil Flow Rate
        ''' </summary>
        ''' <param name="BaseEquip">Base Oilcooler.</param>
        ''' <param name="ProposedEquip">Proposed Oilcooler.</param>
        ''' <returns>Oil Flow Rate.</returns>
        Private Function BuildOilcooler_OilFlowRateLine(ByVal BaseEquip As Oilcooler, ByVal ProposedEquip As Oilcooler) As AbstractLineNode
            ' The unit is cast to AbstractVolumeFlow.Unit while the list is built from
            ' VolumeFlowLiquid's base unit, so the cast accepts any volume-flow unit returned for
            ' key 23.
            Dim CurrentUnit As AbstractVolumeFlow.Unit =
                CType(mobjUnitManager.GetUnitFor(BaseEquipmentType.OILCOOLERREFRIGERATION, 23), AbstractVolumeFlow.Unit)

            Dim UnitsList As List(Of AUnit) =
                UnitUtil.GetUnitsList(VolumeFlowLiquid.Unit.BaseUnit, 1)

            Dim MeasureLine As MeasureLineNode = New MeasureLineNode("Volumetric flow (liquid)")

            MeasureLine.Topic = ResourcesUtil.GetString(2405, LanguageResources.LanguageSelection.English)

            If BaseEquip IsNot Nothing AndAlso
               mobjControllerTunnel.CanShowPotentialResults(BaseEquip.Name,
                                                            BaseEquipmentType.OILCOOLERREFRIGERATION) Then
                ' VolumeFlowLiquid is built from the m_oil object itself, with no
                ' Value(CurrentUnit) conversion at this point.
                MeasureLine.Base = New VolumeFlowLiquid(BaseEquip.m_oil)
            Else
                ' The -1 form of VolumeFlowLiquid also takes a Density, so both the flow and its
                ' density are set to -1.
                MeasureLine.Base = New VolumeFlowLiquid(-1, New Density(-1))
            End If

            MeasureLine.BaseLinked = False

            If ProposedEquip IsNot Nothing AndAlso
               mobjControllerTunnel.CanShowPotentialResults(ProposedEquip.Name,
                                                            BaseEquipmentType.OILCOOLERREFRIGERATION,
                                                            True) Then
                MeasureLine.Proposed = New VolumeFlowLiquid(ProposedEquip.m_oil)
            Else
                MeasureLine.Proposed = New VolumeFlowLiquid(-1, New Density(-1))
            End If

            MeasureLine.ProposedLinked = False
            MeasureLine.DifferenceVisible = True

            MeasureLine.UnitsList = UnitsList
            ' This row uses two decimal places, the only row in this file that does not use 1.
            MeasureLine.DecimalPrecision = 2
            MeasureLine.Unit = CurrentUnit

            Return MeasureLine
        End Function

        ''' <summary>
        ''' Buils oilcooler Heat Recovered
        ''' </summary>
        ''' <param name="BaseEquip">Base Oilcooler.</param>
        ''' <param name="ProposedEquip">Proposed Oilcooler.</param>
        ''' <returns>Heat Recovered.</returns>
        Private Function BuildOilcooler_HeatRecoveredLine(ByVal BaseEquip As Oilcooler, ByVal ProposedEquip As Oilcooler) As AbstractLineNode
            ' The heat recovered row uses key 40, the first of the heat-recovery keys.
            Dim CurrentUnit As HeatLoad.Unit =
                CType(mobjUnitManager.GetUnitFor(BaseEquipmentType.OILCOOLERREFRIGERATION, 40), HeatLoad.Unit)

            Dim UnitsList As List(Of AUnit) =
                UnitUtil.GetUnitsList(HeatLoad.Unit.BaseUnit, 1)

            Dim MeasureLine As MeasureLineNode = New MeasureLineNode("Heat load")

            MeasureLine.Topic = ResourcesUtil.GetString(1803, LanguageResources.LanguageSelection.English)

            ' The HR_ rows are gated by CanShowHeatRecoveryResults, so whether they show is
            ' decided separately from the potential-phase rows above.
            If BaseEquip IsNot Nothing AndAlso
               mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name,
                                                               BaseEquipmentType.OILCOOLERREFRIGERATION) Then
                ' HeatRecovery is converted into CurrentUnit and tagged with it, so Base and Unit
                ' agree.
                MeasureLine.Base = New HeatLoad(BaseEquip.HeatRecovery.Value(CurrentUnit), CurrentUnit)
            Else
                MeasureLine.Base = New HeatLoad(-1)
            End If

            MeasureLine.BaseLinked = False

            If ProposedEquip IsNot Nothing AndAlso
               mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name,
                                                               BaseEquipmentType.OILCOOLERREFRIGERATION,
                                                               True) Then
                MeasureLine.Proposed = New HeatLoad(ProposedEquip.HeatRecovery.Value(CurrentUnit), CurrentUnit)
            Else
                ' A missing or hidden proposed side gets a HeatLoad of -1.
                MeasureLine.Proposed = New HeatLoad(-1)
            End If

            MeasureLine.ProposedLinked = False
            MeasureLine.DifferenceVisible = True

            MeasureLine.UnitsList = UnitsList
            MeasureLine.DecimalPrecision = 1
            MeasureLine.Unit = CurrentUnit

            Return MeasureLine
        End Function

        ''' <summary>
        ''' Buils oilcooler Oil Inlet Temperature
        ''' </summary>
        ''' <param name="BaseEquip">Base Oilcooler.</param>
        ''' <param name="ProposedEquip">Proposed Oilcooler.</param>
        ''' <returns>Oil Inlet Temperature.</returns>
        Private Function BuildOilcooler_OilInletTemperatureLine(ByVal BaseEquip As Oilcooler, ByVal ProposedEquip As Oilcooler) As AbstractLineNode
            ' The inlet temperature row uses key 41.
            Dim CurrentUnit As Temperature.Unit =
                CType(mobjUnitManager.GetUnitFor(BaseEquipmentType.OILCOOLERREFRIGERATION, 41), Temperature.Unit)

            Dim UnitsList As List(Of AUnit) =
                UnitUtil.GetUnitsList(Temperature.Unit.BaseUnit, 1)

            Dim MeasureLine As MeasureLineNode = New MeasureLineNode("Temperature")

            MeasureLine.Topic = ResourcesUtil.GetString(2406, LanguageResources.LanguageSelection.English)

            If BaseEquip IsNot Nothing AndAlso
               mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name,
                                                               BaseEquipmentType.OILCOOLERREFRIGERATION) Then
                ' Tin is passed whole to the Temperature constructor rather than converted with
                ' Value(CurrentUnit), as the potential-phase initial temperature row does, even
                ' though both rows read the same Tin.
                MeasureLine.Base = New Temperature(BaseEquip.Tin)
            Else
                MeasureLine.Base = New Temperature(-1)
            End If

            MeasureLine.BaseLinked = False

            If ProposedEquip IsNot Nothing AndAlso
               mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name,
                                                               BaseEquipmentType.OILCOOLERREFRIGERATION,
                                                               True) Then
                ' The proposed side is also built from the Tin object, with no conversion here.
                MeasureLine.Proposed = New Temperature(ProposedEquip.Tin)
            Else
                MeasureLine.Proposed = New Temperature(-1)
            End If

            MeasureLine.ProposedLinked = False
            MeasureLine.DifferenceVisible = True

            MeasureLine.UnitsList = UnitsList
            MeasureLine.DecimalPrecision = 1
            MeasureLine.Unit = CurrentUnit

            Return MeasureLine
        End Function

        ''' <summary>
        ''' Buils oilcooler Oil Outlet Temperature
        ''' </summary>
        ''' <param name="BaseEquip">Base Oilcooler.</param>
        ''' <param name="ProposedEquip">Proposed Oilcooler.</param>
        ''' <returns>Oil Outlet Temperature.</returns>
        Private Function BuildOilcooler_OilOutletTemperatureLine(ByVal BaseEquip As Oilcooler, ByVal ProposedEquip As Oilcooler) As AbstractLineNode
            ' The outlet temperature row uses key 42.
            Dim CurrentUnit As Temperature.Unit =
                CType(mobjUnitManager.GetUnitFor(BaseEquipmentType.OILCOOLERREFRIGERATION, 42), Temperature.Unit)

            Dim UnitsList As List(Of AUnit) =
                UnitUtil.GetUnitsList(Temperature.Unit.BaseUnit, 1)

            Dim MeasureLine As MeasureLineNode = New MeasureLineNode("Temperature")

            MeasureLine.Topic = ResourcesUtil.GetString(2407, LanguageResources.LanguageSelection.English)

            If BaseEquip IsNot Nothing AndAlso
               mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name,
                                                               BaseEquipmentType.OILCOOLERREFRIGERATION) Then
                ' Tout, like Tin in the inlet row, is handed whole to the Temperature constructor.
                MeasureLine.Base = New Temperature(BaseEquip.Tout)
            Else
                MeasureLine.Base = New Temperature(-1)
            End If

            MeasureLine.BaseLinked = False

            If ProposedEquip IsNot Nothing AndAlso
               mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name,
                                                               BaseEquipmentType.OILCOOLERREFRIGERATION,
                                                               True) Then
                ' The proposed side is also built from the Tout object, with no conversion here.
                MeasureLine.Proposed = New Temperature(ProposedEquip.Tout)
            Else
                MeasureLine.Proposed = New Temperature(-1)
            End If

            MeasureLine.ProposedLinked = False
            MeasureLine.DifferenceVisible = True

            MeasureLine.UnitsList = UnitsList
            MeasureLine.DecimalPrecision = 1
            MeasureLine.Unit = CurrentUnit

            Return MeasureLine
        End Function

        ''' <summary>
        ''' Buils oilcooler Oil Return Temperature Heat Recovery Phase
        ''' </summary>
        ''' <param name="BaseEquip">Base Oilcooler.</param>
        ''' <param name="ProposedEquip">Proposed Oilcooler.</param>
        ''' <returns>Oil Return Temperature.</returns>
        Private Function BuildOilcooler_OilReturnTemperatureHRLine(ByVal BaseEquip As Oilcooler, ByVal ProposedEquip As Oilcooler) As AbstractLineNode
            ' The heat-recovery return temperature row uses key 43. It reads the same Toil_return
            ' as the potential-phase return row but takes its display unit from a different key.
            Dim CurrentUnit As Temperature.Unit =
                CType(mobjUnitManager.GetUnitFor(BaseEquipmentType.OILCOOLERREFRIGERATION, 43), Temperature.Unit)

            Dim UnitsList As List(Of AUnit) =
                UnitUtil.GetUnitsList(Temperature.Unit.BaseUnit, 1)

            Dim MeasureLine As MeasureLineNode = New MeasureLineNode("Temperature")

            MeasureLine.Topic = ResourcesUtil.GetString(2227, LanguageResources.LanguageSelection.English)

            If BaseEquip IsNot Nothing AndAlso
               mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name,
                                                               BaseEquipmentType.OILCOOLERREFRIGERATION) Then
                ' Toil_return is converted into CurrentUnit, unlike the inlet and outlet rows of
                ' this phase, which pass their objects whole.
                MeasureLine.Base = New Temperature(BaseEquip.Toil_return.Value(CurrentUnit), CurrentUnit)
            Else
                MeasureLine.Base = New Temperature(-1)
            End If

            MeasureLine.BaseLinked = False

            If ProposedEquip IsNot Nothing AndAlso
               mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name,
                                                               BaseEquipmentType.OILCOOLERREFRIGERATION,
                                                               True) Then
                MeasureLine.Proposed = New Temperature(ProposedEquip.Toil_return.Value(CurrentUnit), CurrentUnit)
            Else
                ' A missing or hidden proposed side gets a Temperature of -1.
                MeasureLine.Proposed = New Temperature(-1)
            End If

            MeasureLine.ProposedLinked = False
            MeasureLine.DifferenceVisible = True

            MeasureLine.UnitsList = UnitsList
            ' One decimal place is used, matching the other temperature rows in this file.
            MeasureLine.DecimalPrecision = 1
            MeasureLine.Unit = CurrentUnit

            ' The node is returned typed as AbstractLineNode, like every other builder here.
            Return MeasureLine
        End Function


#End Region

    End Class
End Namespace
