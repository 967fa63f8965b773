' Builds the comparison lines for oil-cooler and subcooler heat-recovery results in the
' refrigeration results view. Each line sets a base value and a proposed value side by side. Each
' builder follows the same steps. It asks the unit manager for the display unit of its field. It
' asks the controller tunnel whether that side may be shown. It then fills a MeasureLineNode with
' values converted to that unit, or a StringLineNode with formatted text. BuildSubcoolerResult
' dispatches subcooler fields to their builders. Either side may be Nothing, and that side then
' gets Decimal.MaxValue instead of a reading.
Option Strict On
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Units
Imports GalviNor.Util


Namespace Refrigeration

    Partial Public Class RefrigerationResultsBuilder
        Inherits AResultsBuilder


#Region "Members"

#End Region

#Region "Methods"

#Region "HeatRecovery"

#Region "Oilcooler"

        ''' <summary>
        ''' Reads RemainingEnergyAvailableFromOil from each oil cooler as a heat-load line. A side
        ''' is filled only when it is not Nothing and CanShowHeatRecoveryResults allows it for that
        ''' equipment name.
        ''' </summary>
        Private Function BuildOilcooler_RemainingEnergyAvailableCoolingOilLine(BaseEquip As Oilcooler, ProposedEquip As Oilcooler) As AbstractLineNode

            ' The unit manager is keyed by equipment type and field, so this line's unit follows
            ' the setting for this field. The CType fails if the manager returns a unit of another
            ' quantity type.
            Dim objUnit As HeatLoad.Unit = CType(mobjUnitManager.GetUnitFor(BaseEquipmentType.OILCOOLERREFRIGERATION, enumOilcooler.HR_RemainingEnergyAvailableCoolingOil), HeatLoad.Unit)
            ' The selectable units are listed from the heat-load base unit, separately from the
            ' chosen unit objUnit.
            Dim objListOfUnits = GalviNor.Units.UnitUtil.GetUnitsList(HeatLoad.Unit.BaseUnit, 2).ToList()

            ' The string passed to MeasureLineNode names the quantity kind. The Topic below
            ' carries the localized label.
            Dim objStringFormat As New MeasureLineNode("Heat load")
            ' The topic text is looked up by resource id in the language currently selected.
            objStringFormat.Topic = ResourcesUtil.GetString(2408, LanguageSelection.IDIOM)

            ' The third argument is False for the base side and True for the proposed side. The
            ' same equipment name can therefore be allowed on one side and refused on the other.
            If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseEquipmentType.OILCOOLERREFRIGERATION, False) Then
                ' The value is read in objUnit and wrapped with that same unit, so the node holds
                ' the number as the user's chosen unit expresses it.
                objStringFormat.Base = New HeatLoad(BaseEquip.RemainingEnergyAvailableFromOil.Value(objUnit), objUnit)
            Else
                ' Decimal.MaxValue is put in place of a reading whenever the equipment is Nothing
                ' or the controller refuses. Both cases give the same value.
                objStringFormat.Base = New HeatLoad(Decimal.MaxValue)
            End If
            ' Base and proposed are both set unlinked, so each side is shown from its own
            ' equipment.
            objStringFormat.BaseLinked = False

            If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseEquipmentType.OILCOOLERREFRIGERATION, True) Then
                objStringFormat.Proposed = New HeatLoad(ProposedEquip.RemainingEnergyAvailableFromOil.Value(objUnit), objUnit)
            Else
                objStringFormat.Proposed = New HeatLoad(Decimal.MaxValue)
            End If
            objStringFormat.ProposedLinked = False
            ' For MeasureLineNode only visibility is set here. No difference value is assigned,
            ' unlike the percentage line further down, which computes its own.
            objStringFormat.DifferenceVisible = True
            objStringFormat.UnitsList = objListOfUnits
            ' One decimal place for heat load. The flow lines use two.
            objStringFormat.DecimalPrecision = 1
            objStringFormat.Unit = objUnit

            Return objStringFormat

        End Function

        ''' <summary>
        ''' Same pattern as the heat-load line, but reads each oil cooler's LMTD as a
        ''' delta-temperature line. It is also gated by CanShowHeatRecoveryResults.
        ''' </summary>
        Private Function BuildOilcooler_LMTDInOilcoolerLine(BaseEquip As Oilcooler, ProposedEquip As Oilcooler) As AbstractLineNode

            ' The cast is to DeltaTemperature.Unit rather than Temperature.Unit, so the unit
            ' stored for this field must be a temperature-difference unit.
            Dim objUnit As DeltaTemperature.Unit = CType(mobjUnitManager.GetUnitFor(BaseEquipmentType.OILCOOLERREFRIGERATION, enumOilcooler.HR_LMTDInOilcooler), DeltaTemperature.Unit)
            Dim objListOfUnits = GalviNor.Units.UnitUtil.GetUnitsList(DeltaTemperature.Unit.BaseUnit, 1).ToList()

            Dim objStringFormat As New MeasureLineNode("Delta temperature")
            objStringFormat.Topic = ResourcesUtil.GetString(2409, LanguageSelection.IDIOM)

            If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseEquipmentType.OILCOOLERREFRIGERATION, False) Then
                ' LMTD is converted to objUnit before wrapping, so a difference shown in the
                ' chosen unit matches the unit set on the node at the end.
                objStringFormat.Base = New DeltaTemperature(BaseEquip.LMTD.Value(objUnit), objUnit)
            Else
                objStringFormat.Base = New DeltaTemperature(Decimal.MaxValue)
            End If
            objStringFormat.BaseLinked = False

            If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseEquipmentType.OILCOOLERREFRIGERATION, True) Then
                objStringFormat.Proposed = New DeltaTemperature(ProposedEquip.LMTD.Value(objUnit), objUnit)
            Else
                objStringFormat.Proposed = New DeltaTemperature(Decimal.MaxValue)
            End If
            objStringFormat.ProposedLinked = False
            objStringFormat.DifferenceVisible = True
            objStringFormat.UnitsList = objListOfUnits
            objStringFormat.DecimalPrecision = 1
            objStringFormat.Unit = objUnit

            Return objStringFormat

        End Function

        ''' <summary>
        ''' Builds the liquid volumetric oil-flow line from m_oil on each oil cooler, shown to two
        ''' decimals.
        ''' </summary>
        Private Function BuildOilcooler_OilFlowRateLineHR(BaseEquip As Oilcooler, ProposedEquip As Oilcooler) As AbstractLineNode

            ' The field unit is cast to the abstract volume-flow unit type. The selectable list
            ' below is built from the liquid volume-flow base unit.
            Dim objUnit As AbstractVolumeFlow.Unit = CType(mobjUnitManager.GetUnitFor(BaseEquipmentType.OILCOOLERREFRIGERATION, enumOilcooler.HR_OilFlowRate), AbstractVolumeFlow.Unit)
            Dim objListOfUnits = GalviNor.Units.UnitUtil.GetUnitsList(VolumeFlowLiquid.Unit.BaseUnit, 1).ToList()

            Dim objStringFormat As New MeasureLineNode("Volumetric flow (liquid)")
            objStringFormat.Topic = ResourcesUtil.GetString(2405, LanguageSelection.IDIOM)

            If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseEquipmentType.OILCOOLERREFRIGERATION, False) Then
                ' Unlike the other builders, the value is passed straight to the VolumeFlowLiquid
                ' constructor. It is not read through Value(objUnit) first.
                objStringFormat.Base = New VolumeFlowLiquid(BaseEquip.m_oil)
            Else
                ' The empty case fills both the flow and the Density argument with
                ' Decimal.MaxValue, because this constructor takes a density alongside the flow.
                objStringFormat.Base = New VolumeFlowLiquid(Decimal.MaxValue, New Density(Decimal.MaxValue))
            End If
            objStringFormat.BaseLinked = False

            If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseEquipmentType.OILCOOLERREFRIGERATION, True) Then
                objStringFormat.Proposed = New VolumeFlowLiquid(ProposedEquip.m_oil)
            Else
                objStringFormat.Proposed = New VolumeFlowLiquid(Decimal.MaxValue, New Density(Decimal.MaxValue))
            End If
            objStringFormat.ProposedLinked = False
            objStringFormat.DifferenceVisible = True
            objStringFormat.UnitsList = objListOfUnits
            objStringFormat.DecimalPrecision = 2
            objStringFormat.Unit = objUnit
            Return objStringFormat

        End Function

#End Region

#Region "Subcooler"

        ''' <summary>
        ''' Maps one subcooler field to its line builder. ObjectBase and ObjectProposed are typed
        ''' Object and are cast to Subcooler for each builder. A field with no builder of its own
        ''' gives Nothing.
        ''' </summary>
        Private Function BuildSubcoolerResult(Field As enumSubcooler, ObjectBase As Object, ObjectProposed As Object) As AbstractLineNode

            ' Returns Nothing only when neither argument is a Subcooler or Nothing. If at least
            ' one side passes, the Select runs. A Nothing side casts to Nothing and later gets
            ' Decimal.MaxValue inside the builder.
            If (TypeOf ObjectBase Is Subcooler Or ObjectBase Is Nothing) = False And (TypeOf ObjectProposed Is Subcooler Or ObjectProposed Is Nothing) = False Then Return Nothing

            ' Fields named HRP_ go to builders gated by CanShowPotentialResults. Fields named HR_
            ' go to builders gated by CanShowHeatRecoveryResults.
            Select Case Field

                Case enumSubcooler.HRP_RefrigerantInitialTemperature
                    Return BuildSubcooler_RefrigerantInitialTemperatureLine(CType(ObjectBase, Subcooler), CType(ObjectProposed, Subcooler))

                Case enumSubcooler.HRP_EnergyAvailableSubcooling
                    Return BuildSubcooler_EnergyAvailableSubcoolingLine(CType(ObjectBase, Subcooler), CType(ObjectProposed, Subcooler))

                Case enumSubcooler.HRP_RefrigerantFlowRateWithMaximumSubcooling
                    Return BuildSubcooler_RefrigerantFlowRateWithMaxSubcoolingLine(CType(ObjectBase, Subcooler), CType(ObjectProposed, Subcooler))

                Case enumSubcooler.HRP_CompressorPowerUsageReduction
                    Return BuildSubcooler_CompressorPowerUsageReductionLine(CType(ObjectBase, Subcooler), CType(ObjectProposed, Subcooler))

                Case enumSubcooler.HRP_TmaxProcessStream
                    Return BuildSubcooler_TmaxProcessStreamLine(CType(ObjectBase, Subcooler), CType(ObjectProposed, Subcooler))

                Case enumSubcooler.HR_HeatRecovered
                    Return BuildSubcooler_HeatRecoveredLine(CType(ObjectBase, Subcooler), CType(ObjectProposed, Subcooler))

                Case enumSubcooler.HR_CompressorPowerUsageReductionKW
                    Return BuildSubcooler_CompressorPowerUsageReductionKWLine(CType(ObjectBase, Subcooler), CType(ObjectProposed, Subcooler))

                Case enumSubcooler.HR_CompressorPowerUsageReductionPerc
                    Return BuildSubcooler_CompressorPowerUsageReductionPourcLine(CType(ObjectBase, Subcooler), CType(ObjectProposed, Subcooler))

                Case enumSubcooler.HR_RefrigerantInletTemperature
                    Return BuildSubcooler_RefrigerantInletTemperatureLine(CType(ObjectBase, Subcooler), CType(ObjectProposed, Subcooler))

                Case enumSubcooler.HR_RefrigerantOutletTemperature
                    Return BuildSubcooler_RefrigerantOutletTemperatureLine(CType(ObjectBase, Subcooler), CType(ObjectProposed, Subcooler))

                Case enumSubcooler.HR_RefrigerantFlowRate
                    Return BuildSubcooler_RefrigerantFlowRateLine(CType(ObjectBase, Subcooler), CType(ObjectProposed, Subcooler))

                Case enumSubcooler.HR_FlashedRefrigerantWithoutSubcooling
                    Return BuildSubcooler_FlashedRefrigerantWithoutSubcoolingLine(CType(ObjectBase, Subcooler), CType(ObjectProposed, Subcooler))

                Case enumSubcooler.HR_FlashedRefrigerantWithSubcooling
                    Return BuildSubcooler_FlashedRefrigerantWithSubcoolingLine(CType(ObjectBase, Subcooler), CType(ObjectProposed, Subcooler))

                Case enumSubcooler.HR_LMTDInSubcooler
                    Return BuildSubcooler_LMTDInSubcoolerLine(CType(ObjectBase, Subcooler), CType(ObjectProposed, Subcooler))

                ' The stream-name and process-stream fields have no statements in their Case
                ' blocks. Execution leaves the Select and reaches the final Return Nothing.
                Case enumSubcooler.HR_StreamName

                Case enumSubcooler.HR_ProcessStreamInletTemperature

                Case enumSubcooler.HR_ProcessStreamOutletTemperature

                Case enumSubcooler.HR_TmaxProcessStream

                Case enumSubcooler.HR_ProcessStreamFlowRate

            End Select
            ' Reached for any field not handled above, including values outside the listed cases.
            Return Nothing

        End Function

        ''' <summary>
        ''' Shows each subcooler's Tin as the refrigerant's initial temperature. It is gated by
        ''' CanShowPotentialResults because it is a potential field.
        ''' </summary>
        Private Function BuildSubcooler_RefrigerantInitialTemperatureLine(BaseEquip As Subcooler, ProposedEquip As Subcooler) As AbstractLineNode

            ' The unit comes from the HRP_ field key, so its unit setting is separate from the HR_
            ' temperature fields.
            Dim objUnit As Temperature.Unit = CType(mobjUnitManager.GetUnitFor(BaseEquipmentType.SUBCOOLER, enumSubcooler.HRP_RefrigerantInitialTemperature), Temperature.Unit)
            Dim objListOfUnits = GalviNor.Units.UnitUtil.GetUnitsList(Temperature.Unit.BaseUnit, 1).ToList()

            Dim objStringFormat As New MeasureLineNode("Temperature")
            objStringFormat.Topic = ResourcesUtil.GetString(2306, LanguageSelection.IDIOM)

            If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowPotentialResults(BaseEquip.Name, BaseEquipmentType.SUBCOOLER, False) Then
                ' Tin is a plain number taken as Celsius. It is wrapped in a Celsius Temperature
                ' and read in objUnit. For example, a Tin of 10 would give 50 if the field unit
                ' were Fahrenheit, and stay 10 if it were Celsius.
                objStringFormat.Base = New Temperature(New Temperature(BaseEquip.Tin, Temperature.Unit.Celsius).Value(objUnit), objUnit)
            Else
                objStringFormat.Base = New Temperature(Decimal.MaxValue)
            End If
            objStringFormat.BaseLinked = False

            If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowPotentialResults(ProposedEquip.Name, BaseEquipmentType.SUBCOOLER, True) Then
                ' Converted the same way as the base side, so both sides are in objUnit before any
                ' difference is taken.
                objStringFormat.Proposed = New Temperature(New Temperature(ProposedEquip.Tin, Temperature.Unit.Celsius).Value(objUnit), objUnit)
            Else
                objStringFormat.Proposed = New Temperature(Decimal.MaxValue)
            End If
            objStringFormat.ProposedLinked = False
            objStringFormat.DifferenceVisible = True
            objStringFormat.UnitsList = objListOfUnits
            objStringFormat.DecimalPrecision = 1
            objStringFormat.Unit = objUnit

            Return objStringFormat

        End Function

        ''' <summary>
        ''' Shows each subcooler's EnergyPotential as a heat-load line, with one decimal place.
        ''' </summary>
        Private Function BuildSubcooler_EnergyAvailableSubcoolingLine(BaseEquip As Subcooler, ProposedEquip As Subcooler) As AbstractLineNode

            Dim objUnit As HeatLoad.Unit = CType(mobjUnitManager.GetUnitFor(BaseEquipmentType.SUBCOOLER, enumSubcooler.HRP_EnergyAvailableSubcooling), HeatLoad.Unit)
            Dim objListOfUnits = GalviNor.Units.UnitUtil.GetUnitsList(HeatLoad.Unit.BaseUnit, 2).ToList()

            Dim objStringFormat As New MeasureLineNode("Heat load")
            objStringFormat.Topic = ResourcesUtil.GetString(2504, LanguageSelection.IDIOM)

            If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowPotentialResults(BaseEquip.Name, BaseEquipmentType.SUBCOOLER, False) Then
                ' EnergyPotential already carries a unit, so it is read in objUnit directly with
                ' no Celsius step.
                objStringFormat.Base = New HeatLoad(BaseEquip.EnergyPotential.Value(objUnit), objUnit)
            Else
                objStringFormat.Base = New HeatLoad(Decimal.MaxValue)
            End If
            objStringFormat.BaseLinked = False

            If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowPotentialResults(ProposedEquip.Name, BaseEquipmentType.SUBCOOLER, True) Then
                objStringFormat.Proposed = New HeatLoad(ProposedEquip.EnergyPotential.Value(objUnit), objUnit)
            Else
                objStringFormat.Proposed = New HeatLoad(Decimal.MaxValue)
            End If
            objStringFormat.ProposedLinked = False
            objStringFormat.DifferenceVisible = True
            objStringFormat.UnitsList = objListOfUnits
            objStringFormat.DecimalPrecision = 1
            objStringFormat.Unit = objUnit

            Return objStringFormat

        End Function

        ''' <summary>
        ''' Shows RefrigerantFlowRatePotential as a mass-flow line, with two decimals.
        ''' </summary>
        Private Function BuildSubcooler_RefrigerantFlowRateWithMaxSubcoolingLine(BaseEquip As Subcooler, ProposedEquip As Subcooler) As AbstractLineNode

            Dim objUnit As MassFlow.Unit = CType(mobjUnitManager.GetUnitFor(BaseEquipmentType.SUBCOOLER, enumSubcooler.HRP_RefrigerantFlowRateWithMaximumSubcooling), MassFlow.Unit)
            ' The second argument here is 5, where the other builders pass 1 or 2. It changes
            ' which units GetUnitsList returns for the selector.
            Dim objListOfUnits = GalviNor.Units.UnitUtil.GetUnitsList(MassFlow.Unit.BaseUnit, 5).ToList()

            Dim objStringFormat As New MeasureLineNode("Mass flow")
            objStringFormat.Topic = ResourcesUtil.GetString(2505, LanguageSelection.IDIOM)

            If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowPotentialResults(BaseEquip.Name, BaseEquipmentType.SUBCOOLER, False) Then
                objStringFormat.Base = New MassFlow(BaseEquip.RefrigerantFlowRatePotential.Value(objUnit), objUnit)
            Else
                objStringFormat.Base = New MassFlow(Decimal.MaxValue)
            End If
            objStringFormat.BaseLinked = False

            If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowPotentialResults(ProposedEquip.Name, BaseEquipmentType.SUBCOOLER, True) Then
                objStringFormat.Proposed = New MassFlow(ProposedEquip.RefrigerantFlowRatePotential.Value(objUnit), objUnit)
            Else
                objStringFormat.Proposed = New MassFlow(Decimal.MaxValue)
            End If
            objStringFormat.ProposedLinked = False
            objStringFormat.DifferenceVisible = True
            objStringFormat.UnitsList = objListOfUnits
            objStringFormat.DecimalPrecision = 2
            objStringFormat.Unit = objUnit

            Return objStringFormat

        End Function

        ''' <summary>
        ''' Builds a text line for the potential savings percentage. The numbers are formatted to
        ''' strings here instead of being wrapped in a unit type, and the difference is computed
        ''' explicitly.
        ''' </summary>
        Private Function BuildSubcooler_CompressorPowerUsageReductionLine(BaseEquip As Subcooler, ProposedEquip As Subcooler) As AbstractLineNode

            Dim objPhysicalValue As New StringLineNode()
            Dim objStringFormat As New StringLineNode()

            objStringFormat.Topic = ResourcesUtil.GetString(2506, LanguageSelection.IDIOM)
            ' The unit is the fixed text "%", with no unit manager lookup and no units list, so
            ' the user cannot switch units on this line.
            objStringFormat.Unit = "%"

            If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowPotentialResults(BaseEquip.Name, BaseEquipmentType.SUBCOOLER, False) Then
                ' SavingsPourcentagePotential is formatted to one decimal. The Nothing argument is
                ' passed on to FormatNumber as is.
                objStringFormat.Base = UtilModule.FormatNumber(BaseEquip.SavingsPourcentagePotential, 1, Nothing)
            Else
                objStringFormat.Base = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
            End If
            objStringFormat.BaseLinked = False

            If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowPotentialResults(ProposedEquip.Name, BaseEquipmentType.SUBCOOLER, True) Then
                objStringFormat.Proposed = UtilModule.FormatNumber(ProposedEquip.SavingsPourcentagePotential, 1, Nothing)
            Else
                ' The refused or missing proposed side is formatted from Decimal.MaxValue, like
                ' the base side.
                objStringFormat.Proposed = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
            End If

            ' A difference needs both sides. Both must be non-Nothing and both must pass
            ' CanShowPotentialResults with their own base or proposed flag. Otherwise Difference
            ' gets the Decimal.MaxValue text.
            If BaseEquip IsNot Nothing And ProposedEquip IsNot Nothing AndAlso (mobjControllerTunnel.CanShowPotentialResults(BaseEquip.Name, BaseEquipmentType.SUBCOOLER, False) And mobjControllerTunnel.CanShowPotentialResults(ProposedEquip.Name, BaseEquipmentType.SUBCOOLER, True)) Then
                ' FormatDifferenceResults receives the raw percentages and a precision of 1, so it
                ' works from the unformatted numbers, not from the Base and Proposed strings.
                objStringFormat.Difference = UtilModule.FormatDifferenceResults(BaseEquip.SavingsPourcentagePotential, ProposedEquip.SavingsPourcentagePotential, 1)
            Else
                objStringFormat.Difference = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
            End If

            objStringFormat.ProposedLinked = False
            objStringFormat.DifferenceVisible = True
            ' Set to match the one decimal already used when formatting Base, Proposed and
            ' Difference above.
            objStringFormat.DecimalPrecision = 1

            Return objStringFormat

        End Function

        ''' <summary>
        ''' Shows TmaxOutProcessStream as the maximum process-stream temperature, gated as a
        ''' potential result.
        ''' </summary>
        Private Function BuildSubcooler_TmaxProcessStreamLine(BaseEquip As Subcooler, ProposedEquip As Subcooler) As AbstractLineNode

            Dim objUnit As Temperature.Unit = CType(mobjUnitManager.GetUnitFor(BaseEquipmentType.SUBCOOLER, enumSubcooler.HRP_TmaxProcessStream), Temperature.Unit)
            Dim objListOfUnits = GalviNor.Units.UnitUtil.GetUnitsList(Temperature.Unit.BaseUnit, 1).ToList()

            Dim objStringFormat As New MeasureLineNode("Temperature")
            objStringFormat.Topic = ResourcesUtil.GetString(2035, LanguageSelection.IDIOM)

            If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowPotentialResults(BaseEquip.Name, BaseEquipmentType.SUBCOOLER, False) Then
                ' TmaxOutProcessStream is already a Temperature, so it is read in objUnit
                ' directly. Tin, in contrast, needs wrapping as Celsius first.
                objStringFormat.Base = New Temperature(BaseEquip.TmaxOutProcessStream.Value(objUnit), objUnit)
            Else
                objStringFormat.Base = New Temperature(Decimal.MaxValue)
            End If
            objStringFormat.BaseLinked = False

            If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowPotentialResults(ProposedEquip.Name, BaseEquipmentType.SUBCOOLER, True) Then
                objStringFormat.Proposed = New Temperature(ProposedEquip.TmaxOutProcessStream.Value(objUnit), objUnit)
            Else
                objStringFormat.Proposed = New Temperature(Decimal.MaxValue)
            End If
            objStringFormat.ProposedLinked = False
            objStringFormat.DifferenceVisible = True
            objStringFormat.UnitsList = objListOfUnits
            objStringFormat.DecimalPrecision = 1
            objStringFormat.Unit = objUnit

            Return objStringFormat

        End Function

        ''' <summary>
        ''' Shows each subcooler's HeatRecovery as a heat-load line. As an HR_ field it is gated by
        ''' CanShowHeatRecoveryResults, not by the potential check.
        ''' </summary>
        Private Function BuildSubcooler_HeatRecoveredLine(BaseEquip As Subcooler, ProposedEquip As Subcooler) As AbstractLineNode

            Dim objUnit As HeatLoad.Unit = CType(mobjUnitManager.GetUnitFor(BaseEquipmentType.SUBCOOLER, enumSubcooler.HR_HeatRecovered), HeatLoad.Unit)
            Dim objListOfUnits = GalviNor.Units.UnitUtil.GetUnitsList(HeatLoad.Unit.BaseUnit, 2).ToList()

            Dim objStringFormat As New MeasureLineNode("Heat load")
            objStringFormat.Topic = ResourcesUtil.GetString(1803, LanguageSelection.IDIOM)

            If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseEquipmentType.SUBCOOLER, False) Then
                ' HeatRecovery is read in the field's unit and rewrapped with it, as in the other
                ' heat-load lines.
                objStringFormat.Base = New HeatLoad(BaseEquip.HeatRecovery.Value(objUnit), objUnit)
            Else
                objStringFormat.Base = New HeatLoad(Decimal.MaxValue)
            End If
            objStringFormat.BaseLinked = False

            If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseEquipmentType.SUBCOOLER, True) Then
                objStringFormat.Proposed = New HeatLoad(ProposedEquip.HeatRecovery.Value(objUnit), objUnit)
            Else
                objStringFormat.Proposed = New HeatLoad(Decimal.MaxValue)
            End If
            objStringFormat.ProposedLinked = False
            objStringFormat.DifferenceVisible = True
            objStringFormat.UnitsList = objListOfUnits
            objStringFormat.DecimalPrecision = 1
            objStringFormat.Unit = objUnit

            Return objStringFormat

        End Function

        ''' <summary>
        ''' Shows SavingsKW as an electric-power line. It is gated by CanShowHeatRecoveryResults,
        ''' unlike the percentage line, which uses the potential check.
        ''' </summary>
        Private Function BuildSubcooler_CompressorPowerUsageReductionKWLine(BaseEquip As Subcooler, ProposedEquip As Subcooler) As AbstractLineNode

            Dim objUnit As ElectricPower.Unit = CType(mobjUnitManager.GetUnitFor(BaseEquipmentType.SUBCOOLER, enumSubcooler.HR_CompressorPowerUsageReductionKW), ElectricPower.Unit)
            Dim objListOfUnits = GalviNor.Units.UnitUtil.GetUnitsList(ElectricPower.Unit.BaseUnit, 2).ToList()

            Dim objStringFormat As New MeasureLineNode("Electric power")
            ' Uses topic resource 2506, the same id as the percentage line. The two lines differ
            ' in their units and in their gating.
            objStringFormat.Topic = ResourcesUtil.GetString(2506, LanguageSelection.IDIOM)

            If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseEquipmentType.SUBCOOLER, False) Then
                ' SavingsKW is read in the field's chosen power unit and rewrapped with that unit,
                ' as the other measure lines do.
                objStringFormat.Base = New ElectricPower(BaseEquip.SavingsKW.Value(objUnit), objUnit)
            Else
                objStringFormat.Base = New ElectricPower(Decimal.MaxValue)
            End If
            objStringFormat.BaseLinked = False

            If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseEquipmentType.SUBCOOLER, True) Then
                objStringFormat.Proposed = New ElectricPower(ProposedEquip.SavingsKW.Value(objUnit), objUnit)
            Else
                objStringFormat.Proposed = New ElectricPower(Decimal.MaxValue)
            End If
            objStringFormat.ProposedLinked = False
            objStringFormat.DifferenceVisible = True
            objStringFormat.UnitsList = objListOfUnits
            objStringFormat.DecimalPrecision = 1
            objStringFormat.Unit = objUnit

            Return objStringFormat

        End Function

#End Region

#End Region

#End Region


    End Class


End Namespace
