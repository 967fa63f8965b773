' Builds the supercharger rows of a refrigeration results report, where each row puts a base
' Supercharger beside a proposed one. Every row builder checks each side on its own: when the
' equipment is present and mobjControllerTunnel.CanShowHeatRecoveryResults allows it (flag False
' for base, True for proposed), the real value goes in, otherwise -1. Measured quantities become
' MeasureLineNode rows converted into the unit that mobjUnitManager assigns to that supercharger
' field. Plain numbers such as COP and electricity cost become StringLineNode rows of formatted
' text with an explicit difference. BuildResultSummaryResult maps a summary field to the matching
' BuildGlobal_ builder of the class.
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.Report
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Refrigeration
Imports GalviNor.Integration.Framework.Refrigeration.Report
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Util.Collections
Namespace Refrigeration
Partial Public Class RefrigerationResultsBuilder
    Inherits AResultsBuilder

#Region " Members "
    ''' <summary>
    ''' Shared rounding for the supercharger rows; every builder here uses it except the refrigerant
    ''' flow rate row, which sets 2.
    ''' </summary>
    Private Const DecimalPrecision As Integer = 1
#End Region 'Members

#Region " Methods "

#Region " Private "
    ''' <summary>
    ''' COP row built as formatted text rather than a measure, so the base, proposed and difference
    ''' strings are all produced here; Line is only used to return lstr as an AbstractLineNode.
    ''' </summary>
    Private Function BuildSupercharger_COPLine(ByVal BaseEquip As Supercharger, ByVal ProposedEquip As Supercharger) As AbstractLineNode
        Dim Line As New StringLineNode
        Dim lstr As New StringLineNode


        lstr.Topic = ResourcesUtil.GetString(1232, LanguageSelection.CurrentLanguage)


        ' The row shows no unit, so the unit text is empty and hidden.
        lstr.Unit = ""
        lstr.UnitVisible = False
        ' A side counts as shown only if it exists and the tunnel allows its heat recovery
        ' results; the third argument tells base (False) from proposed (True).
        If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseEquipmentType.SUPERCHARGER, False) Then
            lstr.Base = FormatNumber(BaseEquip.COP, DecimalPrecision)
        Else
            ' -1 is written with the same precision so a side with no result is still formatted
            ' like every other cell.
            lstr.Base = FormatNumber(-1, DecimalPrecision)
        End If
        lstr.BaseLinked = False

        If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseEquipmentType.SUPERCHARGER, True) Then
            lstr.Proposed = FormatNumber(ProposedEquip.COP, DecimalPrecision)
        Else
            lstr.Proposed = FormatNumber(-1, DecimalPrecision)
        End If

        ' The difference needs both sides; the plain And only tests the two objects against
        ' Nothing, and the AndAlso that follows keeps Name from being read on a missing side,
        ' while the inner And asks the tunnel about both names.
        If BaseEquip IsNot Nothing And ProposedEquip IsNot Nothing AndAlso (mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseEquipmentType.SUPERCHARGER, False) And
            mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseEquipmentType.SUPERCHARGER, True)) Then
            ' The raw COP values and the precision go to FormatDifferenceResults, so the
            ' difference is formed from the unrounded numbers.
            lstr.Difference = FormatDifferenceResults(BaseEquip.COP, ProposedEquip.COP, DecimalPrecision)
        Else
            lstr.Difference = FormatNumber(-1, DecimalPrecision)
        End If

        lstr.ProposedLinked = False
        lstr.DifferenceVisible = True
        lstr.DecimalPrecision = DecimalPrecision
        Line = lstr
        Return Line
    End Function

    ''' <summary>
    ''' Discharge pressure row; unlike the string rows it sets no Difference, leaving the
    ''' MeasureLineNode with just base, proposed, unit and choice of units.
    ''' </summary>
    Private Function BuildSupercharger_DischargePressureLine(ByVal BaseEquip As Supercharger, ByVal ProposedEquip As Supercharger) As AbstractLineNode
        ' DirectCast throws InvalidCastException if the unit manager returns a unit that is not a
        ' Pressure.Unit for this field.
        Dim DefaultOutputUnit = DirectCast(mobjUnitManager.GetUnitFor(BaseEquipmentType.SUPERCHARGER, enumSupercharger.HR_SuperchargerDischargePressure), Pressure.Unit)
        ' Units the row offers for switching, obtained from the pressure base unit; ToList gives
        ' the node its own list.
        Dim UnitsToShow = Units.UnitUtil.GetUnitsList(Pressure.Unit.Baseunit, 4).ToList()
        Dim Line = New MeasureLineNode("Pressure") With {.Topic = ResourcesUtil.GetString(2604, LanguageSelection.CurrentLanguage)}

        If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseEquipmentType.SUPERCHARGER, False) Then
            ' P2_HP is a plain number read as gauge psi; the next line re-expresses it in the
            ' default output unit, so the stored value is already in the unit the row shows (a
            ' default of psiG leaves 150 as 150).
            Line.Base = New Pressure(BaseEquip.P2_HP, Pressure.Unit.psiG)
            Line.Base = New Pressure(Line.Base.Value(DefaultOutputUnit), DefaultOutputUnit)
        Else
            ' No unit is given here, so the -1 takes whatever unit the Pressure constructor uses
            ' by default.
            Line.Base = New Pressure(-1)
        End If
        Line.BaseLinked = False

        If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseEquipmentType.SUPERCHARGER, True) Then
            Line.Proposed = New Pressure(ProposedEquip.P2_HP, Pressure.Unit.psiG)
            Line.Proposed = New Pressure(Line.Proposed.Value(DefaultOutputUnit), DefaultOutputUnit)
        Else
            Line.Proposed = New Pressure(-1)
        End If
        Line.ProposedLinked = False
        Line.DifferenceVisible = True
        Line.UnitsList = UnitsToShow
        Line.DecimalPrecision = Me.DecimalPrecision
        Line.Unit = DefaultOutputUnit

        Return Line
    End Function
    ''' <summary>
    ''' Electric power at the shaft: reads PowerUsageWithoutMotorEfficiency, while the motor row
    ''' below reads PowerUsageWithMotorEfficiency with its own topic and unit field.
    ''' </summary>
    Private Function BuildSupercharger_PowerUsageLine(ByVal BaseEquip As Supercharger, ByVal ProposedEquip As Supercharger) As AbstractLineNode
        Dim DefaultOutputUnit = DirectCast(mobjUnitManager.GetUnitFor(BaseEquipmentType.SUPERCHARGER, enumSupercharger.HR_SuperchargerPowerUsage), ElectricPower.Unit)
        Dim UnitsToShow = Units.UnitUtil.GetUnitsList(ElectricPower.Unit.BaseUnit, 2).ToList()
        Dim Line = New MeasureLineNode("Electric power") With {.Topic = ResourcesUtil.GetString(2610, LanguageSelection.CurrentLanguage)}

        If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseEquipmentType.SUPERCHARGER, False) Then
            ' The power value is already a quantity, so one Value call converts it straight into
            ' the default unit, with no extra step through a raw unit as the pressure row needs.
            Line.Base = New ElectricPower(BaseEquip.PowerUsageWithoutMotorEfficiency.Value(DefaultOutputUnit), DefaultOutputUnit)
        Else
            Line.Base = New ElectricPower(-1)
        End If
        Line.BaseLinked = False

        If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseEquipmentType.SUPERCHARGER, True) Then
            Line.Proposed = New ElectricPower(ProposedEquip.PowerUsageWithoutMotorEfficiency.Value(DefaultOutputUnit), DefaultOutputUnit)
        Else
            Line.Proposed = New ElectricPower(-1)
        End If
        Line.ProposedLinked = False
        Line.DifferenceVisible = True
        Line.UnitsList = UnitsToShow
        Line.DecimalPrecision = Me.DecimalPrecision
        Line.Unit = DefaultOutputUnit

        Return Line
    End Function
    ''' <summary>
    ''' Same shape as the power usage row, but with the motor efficiency included and a separate
    ''' unit setting, HR_MotorPowerUsage.
    ''' </summary>
    Private Function BuildSupercharger_MotorPowerUsageLine(ByVal BaseEquip As Supercharger, ByVal ProposedEquip As Supercharger) As AbstractLineNode
        Dim DefaultOutputUnit = DirectCast(mobjUnitManager.GetUnitFor(BaseEquipmentType.SUPERCHARGER, enumSupercharger.HR_MotorPowerUsage), ElectricPower.Unit)
        Dim UnitsToShow = Units.UnitUtil.GetUnitsList(ElectricPower.Unit.BaseUnit, 2).ToList()
        Dim Line = New MeasureLineNode("Electric power") With {.Topic = ResourcesUtil.GetString(2611, LanguageSelection.CurrentLanguage)}

        If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseEquipmentType.SUPERCHARGER, False) Then
            Line.Base = New ElectricPower(BaseEquip.PowerUsageWithMotorEfficiency.Value(DefaultOutputUnit), DefaultOutputUnit)
        Else
            Line.Base = New ElectricPower(-1)
        End If
        Line.BaseLinked = False

        If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseEquipmentType.SUPERCHARGER, True) Then
            Line.Proposed = New ElectricPower(ProposedEquip.PowerUsageWithMotorEfficiency.Value(DefaultOutputUnit), DefaultOutputUnit)
        Else
            Line.Proposed = New ElectricPower(-1)
        End If
        Line.ProposedLinked = False
        Line.DifferenceVisible = True
        Line.UnitsList = UnitsToShow
        Line.DecimalPrecision = Me.DecimalPrecision
        Line.Unit = DefaultOutputUnit

        Return Line
    End Function
    ''' <summary>
    ''' Discharge temperature row built from T2_HP, converted into the field's configured
    ''' temperature unit.
    ''' </summary>
    Private Function BuildSupercharger_DischargeTemperatureLine(ByVal BaseEquip As Supercharger, ByVal ProposedEquip As Supercharger) As AbstractLineNode
        Dim DefaultOutputUnit = DirectCast(mobjUnitManager.GetUnitFor(BaseEquipmentType.SUPERCHARGER, enumSupercharger.HR_SuperchargerDischargeTemperature), Temperature.Unit)
        Dim UnitsToShow = Units.UnitUtil.GetUnitsList(Temperature.Unit.BaseUnit, 1).ToList()
        Dim Line = New MeasureLineNode("Temperature") With {.Topic = ResourcesUtil.GetString(2612, LanguageSelection.CurrentLanguage)}

        If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseEquipmentType.SUPERCHARGER, False) Then
            ' T2_HP is a quantity, so Value returns it in DefaultOutputUnit and the new
            ' Temperature keeps both number and unit.
            Line.Base = New Temperature(BaseEquip.T2_HP.Value(DefaultOutputUnit), DefaultOutputUnit)
        Else
            Line.Base = New Temperature(-1)
        End If
        Line.BaseLinked = False

        If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseEquipmentType.SUPERCHARGER, True) Then
            Line.Proposed = New Temperature(ProposedEquip.T2_HP.Value(DefaultOutputUnit), DefaultOutputUnit)
        Else
            Line.Proposed = New Temperature(-1)
        End If
        Line.ProposedLinked = False
        Line.DifferenceVisible = True
        Line.UnitsList = UnitsToShow
        Line.DecimalPrecision = Me.DecimalPrecision
        Line.Unit = DefaultOutputUnit

        Return Line
    End Function
    ''' <summary>
    ''' Condensing temperature at the supercharger discharge, taken from T_Condminimale and
    ''' converted the same way as the discharge temperature.
    ''' </summary>
    Private Function BuildSupercharger_CondensingTemperatureAtCompDischLine(ByVal BaseEquip As Supercharger, ByVal ProposedEquip As Supercharger) As AbstractLineNode
        Dim DefaultOutputUnit = DirectCast(mobjUnitManager.GetUnitFor(BaseEquipmentType.SUPERCHARGER, enumSupercharger.HR_CondensingTemperatureAtSuperchargerDischarge), Temperature.Unit)
        Dim UnitsToShow = Units.UnitUtil.GetUnitsList(Temperature.Unit.BaseUnit, 1).ToList()
        Dim Line = New MeasureLineNode("Temperature") With {.Topic = ResourcesUtil.GetString(2613, LanguageSelection.CurrentLanguage)}

        If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseEquipmentType.SUPERCHARGER, False) Then
            Line.Base = New Temperature(BaseEquip.T_Condminimale.Value(DefaultOutputUnit), DefaultOutputUnit)
        Else
            Line.Base = New Temperature(-1)
        End If
        Line.BaseLinked = False

        If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseEquipmentType.SUPERCHARGER, True) Then
            Line.Proposed = New Temperature(ProposedEquip.T_Condminimale.Value(DefaultOutputUnit), DefaultOutputUnit)
        Else
            Line.Proposed = New Temperature(-1)
        End If
        Line.ProposedLinked = False
        Line.DifferenceVisible = True
        Line.UnitsList = UnitsToShow
        Line.DecimalPrecision = Me.DecimalPrecision
        Line.Unit = DefaultOutputUnit

        Return Line
    End Function
    ''' <summary>
    ''' Refrigerant flow row; Flowrate is a plain number read as kilograms per second and then
    ''' converted into the configured mass flow unit.
    ''' </summary>
    Private Function BuildSupercharger_RefrigerantFlowRateLine(ByVal BaseEquip As Supercharger, ByVal ProposedEquip As Supercharger) As AbstractLineNode
        Dim DefaultOutputUnit = DirectCast(mobjUnitManager.GetUnitFor(BaseEquipmentType.SUPERCHARGER, enumSupercharger.HR_RefrigerantFlowRate), MassFlow.Unit)
        Dim UnitsToShow = Units.UnitUtil.GetUnitsList(MassFlow.Unit.BaseUnit, 5).ToList()
        Dim Line = New MeasureLineNode("Mass flow") With {.Topic = ResourcesUtil.GetString(2309, LanguageSelection.CurrentLanguage)}

        If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseEquipmentType.SUPERCHARGER, False) Then
            ' Wrapping the number first fixes its unit; for example 0.5 with a default of
            ' KiloPerSecond stays 0.5, while another default unit gets the converted value.
            Line.Base = New MassFlow(BaseEquip.Flowrate, MassFlow.Unit.KiloPerSecond)
            Line.Base = New MassFlow(Line.Base.Value(DefaultOutputUnit), DefaultOutputUnit)
        Else
            Line.Base = New MassFlow(-1)
        End If
        Line.BaseLinked = False

        If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseEquipmentType.SUPERCHARGER, True) Then
            Line.Proposed = New MassFlow(ProposedEquip.Flowrate, MassFlow.Unit.KiloPerSecond)
            Line.Proposed = New MassFlow(Line.Proposed.Value(DefaultOutputUnit), DefaultOutputUnit)
        Else
            Line.Proposed = New MassFlow(-1)
        End If
        Line.ProposedLinked = False
        Line.DifferenceVisible = True
        Line.UnitsList = UnitsToShow
        ' Flow values are shown with two decimals instead of the shared precision.
        Line.DecimalPrecision = 2
        Line.Unit = DefaultOutputUnit

        Return Line
    End Function
    ''' <summary>
    ''' Electricity cost row, built as text like the COP row and with the same -1 and both-sides
    ''' rules for base, proposed and difference.
    ''' </summary>
    Private Function BuildSupercharger_ElectricityCostLine(ByVal BaseEquip As Supercharger, ByVal ProposedEquip As Supercharger) As AbstractLineNode
        Dim Line As New StringLineNode
        Dim lstr As New StringLineNode


        lstr.Topic = ResourcesUtil.GetString(2041, LanguageSelection.CurrentLanguage)


        ' Unlike the COP row, a unit label is read from the language resources and left visible.
        lstr.Unit = ResourcesUtil.GetString(109, LanguageSelection.CurrentLanguage)
        If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseEquipmentType.SUPERCHARGER, False) Then
            lstr.Base = FormatNumber(BaseEquip.ElectricityCost, DecimalPrecision)
        Else
            lstr.Base = FormatNumber(-1, DecimalPrecision)
        End If
        lstr.BaseLinked = False

        If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseEquipmentType.SUPERCHARGER, True) Then
            lstr.Proposed = FormatNumber(ProposedEquip.ElectricityCost, DecimalPrecision)
        Else
            lstr.Proposed = FormatNumber(-1, DecimalPrecision)
        End If

        If BaseEquip IsNot Nothing And ProposedEquip IsNot Nothing AndAlso (mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseEquipmentType.SUPERCHARGER, False) And
            mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseEquipmentType.SUPERCHARGER, True)) Then
            ' The difference uses the unrounded costs of both sides and the shared precision.
            lstr.Difference = FormatDifferenceResults(BaseEquip.ElectricityCost, ProposedEquip.ElectricityCost, DecimalPrecision)
        Else
            lstr.Difference = FormatNumber(-1, DecimalPrecision)
        End If

        lstr.ProposedLinked = False
        lstr.DifferenceVisible = True
        lstr.DecimalPrecision = DecimalPrecision
        Line = lstr
        Return Line
    End Function
    ''' <summary>
    ''' CO2 emissions are shown as a mass flow because the value is an amount per year.
    ''' </summary>
    Private Function BuildSupercharger_ElectricityCO2EmissionsLine(ByVal BaseEquip As Supercharger, ByVal ProposedEquip As Supercharger) As AbstractLineNode
        Dim DefaultOutputUnit = DirectCast(mobjUnitManager.GetUnitFor(BaseEquipmentType.SUPERCHARGER, enumSupercharger.HR_ElectricityCO2Emissions), MassFlow.Unit)
        Dim UnitsToShow = Units.UnitUtil.GetUnitsList(MassFlow.Unit.BaseUnit, 7).ToList()
        Dim Line = New MeasureLineNode("Mass flow") With {.Topic = ResourcesUtil.GetString(14184, LanguageSelection.CurrentLanguage)}

        If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseEquipmentType.SUPERCHARGER, False) Then
            ' ElectricityCO2Emissions is a plain number read as kilograms per year, then converted
            ' into the configured mass flow unit.
            Line.Base = New MassFlow(BaseEquip.ElectricityCO2Emissions, MassFlow.Unit.KiloPerYear)
            Line.Base = New MassFlow(Line.Base.Value(DefaultOutputUnit), DefaultOutputUnit)
        Else
            Line.Base = New MassFlow(-1)
        End If
        Line.BaseLinked = False

        If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseEquipmentType.SUPERCHARGER, True) Then
            Line.Proposed = New MassFlow(ProposedEquip.ElectricityCO2Emissions, MassFlow.Unit.KiloPerYear)
            Line.Proposed = New MassFlow(Line.Proposed.Value(DefaultOutputUnit), DefaultOutputUnit)
        Else
            Line.Proposed = New MassFlow(-1)
        End If
        Line.ProposedLinked = False
        Line.DifferenceVisible = True
        Line.UnitsList = UnitsToShow
        Line.DecimalPrecision = Me.DecimalPrecision
        Line.Unit = DefaultOutputUnit

        Return Line
    End Function

    ''' <summary>
    ''' Returns one global summary row for the given field; the two objects are passed ByRef but are
    ''' only handed on to the BuildGlobal_ builders.
    ''' </summary>
    Private Function BuildResultSummaryResult(ByVal Field As enumResultsSummary, ByRef ObjectBase As Object, ByRef ObjectProposed As Object) As AbstractLineNode

        ' Nothing is returned only when both objects are non-null and neither is a
        ' RefrigerationModel. A null object makes its clause False, so with base Nothing and
        ' proposed of some other type the call still reaches the Select. The plain And evaluates
        ' every test, which is harmless because TypeOf on Nothing is simply False.
        If (Not TypeOf ObjectBase Is RefrigerationModel And Not ObjectBase Is Nothing) And
            (Not TypeOf ObjectProposed Is RefrigerationModel And Not ObjectProposed Is Nothing) Then
            Return Nothing
        End If
        ' Each summary field goes to its own global builder, which receives both objects
        ' unchanged.
        Select Case Field
            Case enumResultsSummary.CoolingLoad
                Return Me.BuildGlobal_CoolingLoadList(ObjectBase, ObjectProposed)
            Case enumResultsSummary.COP
                Return Me.BuildGlobal_COPList(ObjectBase, ObjectProposed)
            Case enumResultsSummary.MainCondenserLoad
                Return Me.BuildGlobal_MainCondenserLoadList(ObjectBase, ObjectProposed)
            Case enumResultsSummary.PowerUsageAtCompressorShaft
                Return Me.BuildGlobal_PowerUsageAtCompressorShaft(ObjectBase, ObjectProposed)
            Case enumResultsSummary.PowerUsageIncludingMotorEfficiency
                Return Me.BuildGlobal_PowerUsageIncludingMotorEff(ObjectBase, ObjectProposed)
            Case enumResultsSummary.ElectricityCost
                Return Me.BuildGlobal_ElectricityCostList(ObjectBase, ObjectProposed)
            Case enumResultsSummary.ElectricityCO2Emissions
                Return Me.BuildGlobal_ElectricityCO2Emissions(ObjectBase, ObjectProposed)
            Case enumResultsSummary.HeatRecovered
                Return Me.BuildGlobal_HeatRecoveryList(ObjectBase, ObjectProposed)
            Case enumResultsSummary.RemainingEnergyAvailable
                Return Me.BuildGlobal_RemainingEnergyAvailable(ObjectBase, ObjectProposed)
        End Select
        ' A field with no Case above produces no row.
        Return Nothing
    End Function

#End Region 'Private

#End Region 'Methods
End Class
End Namespace
