' Builds the result-table lines that compare a base and a proposed refrigeration design: several
' lines for a subcooler, plus a dispatcher and three builders for supercharger fields. Every
' builder takes the base and the proposed equipment, and asks mobjControllerTunnel per side
' whether results may be shown: False marks the base side and True the proposed side. It fills
' each allowed side with the equipment's value and each refused or missing side with
' Decimal.MaxValue. Percentage lines are StringLineNode objects that carry preformatted text and
' an explicit difference. Physical quantities are MeasureLineNode objects whose display unit comes
' from mobjUnitManager per equipment type and field. BuildSuperchargerResult maps an
' enumSupercharger field to its builder.
Imports System.Text
Imports GalviNor.Util
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework.Equipment
Imports GalviNor.Integration.Framework.BaseFramework.Controller

Namespace Refrigeration

    Partial Public Class RefrigerationResultsBuilder
        Inherits AResultsBuilder
#Region "Interface variable member"

#End Region

#Region "SubCooler"

#Region "ResultsLine"

        ''' <summary>
        ''' Compressor power-usage reduction line for a subcooler, built as preformatted text from
        ''' SavingsPourcentage with one decimal. Only StringProposedLine is filled and returned; it
        ''' holds the Base, Proposed and Difference columns together.
        ''' </summary>
        Private Function BuildSubcooler_CompressorPowerUsageReductionPourcLine(ByVal BaseEquip As Subcooler, ByVal ProposedEquip As Subcooler) As AbstractLineNode

            'Create line
            Dim StringBaseLine As New GalviNor.Integration.Framework.BaseFramework.CustomControl.StringLineNode
            Dim StringProposedLine As New GalviNor.Integration.Framework.BaseFramework.CustomControl.StringLineNode()

            'Define fix line fields
            StringProposedLine.Topic = ResourcesUtil.GetString(2506, LanguageSelection.CurrentLanguage)
            ' A string line has no unit conversion, so the unit is a fixed label and the values
            ' below are formatted once, here.
            StringProposedLine.Unit = "%"

            'Get value
            If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseEquipmentType.SUBCOOLER, False) Then
                StringProposedLine.Base = FormatNumber(BaseEquip.SavingsPourcentage, 1)
            Else
                ' With no allowed base subcooler, Decimal.MaxValue is formatted in place of a
                ' value, so the line still gets a Base entry, just a sentinel.
                StringProposedLine.Base = FormatNumber(Decimal.MaxValue, 1)
            End If
            StringProposedLine.BaseLinked = False

            'Get value
            If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseEquipmentType.SUBCOOLER, True) Then
                StringProposedLine.Proposed = FormatNumber(ProposedEquip.SavingsPourcentage, 1)
            Else
                StringProposedLine.Proposed = FormatNumber(Decimal.MaxValue, 1)
            End If

            'Evaluate and set difference
            If BaseEquip IsNot Nothing And ProposedEquip IsNot Nothing Then
                If mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseEquipmentType.SUBCOOLER, False) And mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseEquipmentType.SUBCOOLER, True) Then
                    ' FormatDifferenceResults gets the raw base and proposed percentages, not the
                    ' formatted strings, so rounding to one decimal happens after the difference
                    ' is taken. For example, 12.34 and 15.06 give a difference from the unrounded
                    ' numbers.
                    StringProposedLine.Difference = FormatDifferenceResults(BaseEquip.SavingsPourcentage, ProposedEquip.SavingsPourcentage, 1)
                Else
                    ' Both subcoolers exist but at least one side is refused by the controller.
                    StringProposedLine.Difference = FormatNumber(Decimal.MaxValue, 1)
                End If
            Else
                StringProposedLine.Difference = FormatNumber(Decimal.MaxValue, 1)
            End If
            StringProposedLine.ProposedLinked = False
            StringProposedLine.DifferenceVisible = True
            ' Precision 1 matches the one decimal already used by every FormatNumber call above.
            StringProposedLine.DecimalPrecision = 1

            Return StringProposedLine
        End Function

        ''' <summary>
        ''' Builds a Refrigerant Inlet Temperature line
        ''' </summary>
        ''' <returns>Returns a Refrigerant Inlet Temperature line in the current unit</returns>
        ''' <remarks></remarks>
        Private Function BuildSubcooler_RefrigerantInletTemperatureLine(ByVal BaseEquip As Subcooler, ByVal ProposedEquip As Subcooler) As AbstractLineNode

            Dim RASTempUnit As Temperature.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.SUBCOOLER, CInt(enumSubcooler.HR_RefrigerantInletTemperature))
            'Create unit list
            Dim RASTempUnitsList As List(Of AUnit) = UnitUtil.GetUnitsList(Temperature.Unit.BaseUnit, 1)
            Dim RefrigerantInletTemperatureLine As New GalviNor.Integration.Framework.BaseFramework.CustomControl.MeasureLineNode("Temperature")
            'Define fix line fields
            RefrigerantInletTemperatureLine.Topic = ResourcesUtil.GetString(2310, LanguageSelection.CurrentLanguage)

            'Get value
            If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseEquipmentType.SUBCOOLER, False) Then
                ' Tin is a bare number taken as Celsius. It is wrapped in a Celsius Temperature,
                ' read back in RASTempUnit, and rewrapped in that unit. For example, a Tin of 5
                ' would be stored as 41 if RASTempUnit were Fahrenheit.
                RefrigerantInletTemperatureLine.Base = New Temperature(New Temperature(BaseEquip.Tin, Temperature.Unit.Celsius).Value(RASTempUnit), RASTempUnit)
            Else
                ' The sentinel Temperature is built with no unit argument, unlike the real values,
                ' which carry RASTempUnit.
                RefrigerantInletTemperatureLine.Base = New Temperature(Decimal.MaxValue)
            End If
            RefrigerantInletTemperatureLine.BaseLinked = False

            'Get value
            If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseEquipmentType.SUBCOOLER, True) Then
                ' The proposed value goes through the same Celsius-to-display-unit conversion as
                ' the base value, so both columns share RASTempUnit.
                RefrigerantInletTemperatureLine.Proposed = New Temperature(New Temperature(ProposedEquip.Tin, Temperature.Unit.Celsius).Value(RASTempUnit), RASTempUnit)
            Else
                RefrigerantInletTemperatureLine.Proposed = New Temperature(Decimal.MaxValue)
            End If
            RefrigerantInletTemperatureLine.ProposedLinked = False

            RefrigerantInletTemperatureLine.DifferenceVisible = True

            RefrigerantInletTemperatureLine.UnitsList = RASTempUnitsList
            RefrigerantInletTemperatureLine.DecimalPrecision = 1
            ' Unit, UnitsList and DecimalPrecision are set on the node only after Base and
            ' Proposed are filled; no explicit Difference is set here, unlike the string lines.
            RefrigerantInletTemperatureLine.Unit = RASTempUnit
            Return RefrigerantInletTemperatureLine
        End Function

        ''' <summary>
        ''' Builds a Refrigerant Outlet Temperature line
        ''' </summary>
        ''' <returns>Returns a Refrigerant Outlet Temperature line in the current unit</returns>
        ''' <remarks></remarks>
        Private Function BuildSubcooler_RefrigerantOutletTemperatureLine(ByVal BaseEquip As Subcooler, ByVal ProposedEquip As Subcooler) As AbstractLineNode

            ' Outlet temperature uses its own field key, HR_RefrigerantOutletTemperature, for the
            ' unit lookup.
            Dim DSTempUnit As Temperature.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.SUBCOOLER, CInt(enumSubcooler.HR_RefrigerantOutletTemperature))
            'Create unit list
            Dim DSTempUnitsList As List(Of AUnit) = UnitUtil.GetUnitsList(Temperature.Unit.BaseUnit, 1)
            Dim RefrigerantOutletTemperatureLine As New GalviNor.Integration.Framework.BaseFramework.CustomControl.MeasureLineNode("Temperature")
            'Define fix line fields
            RefrigerantOutletTemperatureLine.Topic = ResourcesUtil.GetString(2311, LanguageSelection.CurrentLanguage)

            'Get value
            If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseEquipmentType.SUBCOOLER, False) Then
                ' Unlike Tin, Tout is already a unit-carrying object, so Value(DSTempUnit) is read
                ' straight from it with no Celsius wrapping step.
                RefrigerantOutletTemperatureLine.Base = New Temperature(BaseEquip.Tout.Value(DSTempUnit), DSTempUnit)
            Else
                RefrigerantOutletTemperatureLine.Base = New Temperature(Decimal.MaxValue)
            End If
            RefrigerantOutletTemperatureLine.BaseLinked = False

            'Get value
            If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseEquipmentType.SUBCOOLER, True) Then
                ' The proposed outlet temperature is read the same way, in DSTempUnit, so both
                ' columns match.
                RefrigerantOutletTemperatureLine.Proposed = New Temperature(ProposedEquip.Tout.Value(DSTempUnit), DSTempUnit)
            Else
                RefrigerantOutletTemperatureLine.Proposed = New Temperature(Decimal.MaxValue)
            End If
            RefrigerantOutletTemperatureLine.ProposedLinked = False

            RefrigerantOutletTemperatureLine.DifferenceVisible = True

            RefrigerantOutletTemperatureLine.UnitsList = DSTempUnitsList
            RefrigerantOutletTemperatureLine.DecimalPrecision = 1
            RefrigerantOutletTemperatureLine.Unit = DSTempUnit
            Return RefrigerantOutletTemperatureLine
        End Function

        ''' <summary>
        ''' Builds a Refrigerant Flow Rate Line
        ''' </summary>
        ''' <returns>Returns a Refrigerant Flow Rate Line in the current unit</returns>
        ''' <remarks></remarks>
        Private Function BuildSubcooler_RefrigerantFlowRateLine(ByVal BaseEquip As Subcooler, ByVal ProposedEquip As Subcooler) As AbstractLineNode
            ' Refrigerant mass flow line. Its unit is looked up for HR_RefrigerantFlowRate, and
            ' its unit list uses the argument 5 rather than the 1 used for temperatures.
            Dim RefrigerantFlowRateUnit As MassFlow.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.SUBCOOLER, CInt(enumSubcooler.HR_RefrigerantFlowRate))
            'Create unit list
            Dim RefrigerantFlowRateUnitsList As List(Of AUnit) = UnitUtil.GetUnitsList(MassFlow.Unit.BaseUnit, 5)

            Dim RefrigerantFlowRateLine As New GalviNor.Integration.Framework.BaseFramework.CustomControl.MeasureLineNode("Mass flow")
            'Define fix line fields
            RefrigerantFlowRateLine.Topic = ResourcesUtil.GetString(2309, LanguageSelection.CurrentLanguage)

            'Get value

            If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseEquipmentType.SUBCOOLER, False) Then
                ' Flowrate is a bare number taken as kilograms per second. Unlike the temperature
                ' lines, it is not read back in RefrigerantFlowRateUnit here; that unit is only
                ' assigned to the line below.
                RefrigerantFlowRateLine.Base = New MassFlow(BaseEquip.Flowrate, MassFlow.Unit.KiloPerSecond)
            Else
                ' The MassFlow sentinel is built from Decimal.MaxValue alone, like the other
                ' measure lines.
                RefrigerantFlowRateLine.Base = New MassFlow(Decimal.MaxValue)
            End If
            RefrigerantFlowRateLine.BaseLinked = False

            'Get value
            If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseEquipmentType.SUBCOOLER, True) Then
                ' The proposed side is also wrapped in kilograms per second, so both columns start
                ' from the same unit.
                RefrigerantFlowRateLine.Proposed = New MassFlow(ProposedEquip.Flowrate, MassFlow.Unit.KiloPerSecond)
            Else
                RefrigerantFlowRateLine.Proposed = New MassFlow(Decimal.MaxValue)
            End If
            RefrigerantFlowRateLine.ProposedLinked = False

            RefrigerantFlowRateLine.DifferenceVisible = True

            RefrigerantFlowRateLine.UnitsList = RefrigerantFlowRateUnitsList
            ' Mass flow keeps two decimals, where the other lines in this file keep one.
            RefrigerantFlowRateLine.DecimalPrecision = 2
            RefrigerantFlowRateLine.Unit = RefrigerantFlowRateUnit
            Return RefrigerantFlowRateLine
        End Function


        ''' <summary>
        ''' Flashed-refrigerant line without subcooling. It follows the same text-line pattern as
        ''' the savings line but reads FlashGasRC, with the same sentinel and difference rules.
        ''' </summary>
        Private Function BuildSubcooler_FlashedRefrigerantWithoutSubcoolingLine(ByVal BaseEquip As Subcooler, ByVal ProposedEquip As Subcooler) As AbstractLineNode

            'Create line
            Dim StringBaseLine As New GalviNor.Integration.Framework.BaseFramework.CustomControl.StringLineNode
            Dim StringProposedLine As New GalviNor.Integration.Framework.BaseFramework.CustomControl.StringLineNode()

            'Define fix line fields
            StringProposedLine.Topic = ResourcesUtil.GetString(2507, LanguageSelection.CurrentLanguage)
            StringProposedLine.Unit = "%"

            'Get value
            If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseEquipmentType.SUBCOOLER, False) Then
                StringProposedLine.Base = FormatNumber(BaseEquip.FlashGasRC, 1)
            Else
                StringProposedLine.Base = FormatNumber(Decimal.MaxValue, 1)
            End If
            StringProposedLine.BaseLinked = False

            'Get value
            If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseEquipmentType.SUBCOOLER, True) Then
                ' Only the proposed value is read from the proposed subcooler; Base above always
                ' comes from BaseEquip.
                StringProposedLine.Proposed = FormatNumber(ProposedEquip.FlashGasRC, 1)
            Else
                StringProposedLine.Proposed = FormatNumber(Decimal.MaxValue, 1)
            End If

            'Evaluate and set difference
            If BaseEquip IsNot Nothing And ProposedEquip IsNot Nothing Then
                If mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseEquipmentType.SUBCOOLER, False) And mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseEquipmentType.SUBCOOLER, True) Then
                    StringProposedLine.Difference = FormatDifferenceResults(BaseEquip.FlashGasRC, ProposedEquip.FlashGasRC, 1)
                Else
                    StringProposedLine.Difference = FormatNumber(Decimal.MaxValue, 1)
                End If
            Else
                StringProposedLine.Difference = FormatNumber(Decimal.MaxValue, 1)
            End If
            StringProposedLine.ProposedLinked = False
            StringProposedLine.DifferenceVisible = True
            StringProposedLine.DecimalPrecision = 1

            Return StringProposedLine
        End Function

        ''' <summary>
        ''' Flashed-refrigerant line with subcooling. It is identical to the previous builder except
        ''' that it reads FlashGasSC and uses resource 2508.
        ''' </summary>
        Private Function BuildSubcooler_FlashedRefrigerantWithSubcoolingLine(ByVal BaseEquip As Subcooler, ByVal ProposedEquip As Subcooler) As AbstractLineNode

            'Create line
            Dim StringBaseLine As New GalviNor.Integration.Framework.BaseFramework.CustomControl.StringLineNode
            Dim StringProposedLine As New GalviNor.Integration.Framework.BaseFramework.CustomControl.StringLineNode()

            'Define fix line fields
            StringProposedLine.Topic = ResourcesUtil.GetString(2508, LanguageSelection.CurrentLanguage)
            StringProposedLine.Unit = "%"

            'Get value
            If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseEquipmentType.SUBCOOLER, False) Then
                ' FlashGasSC is formatted to one decimal; for example, 8.46 becomes "8.5".
                StringProposedLine.Base = FormatNumber(BaseEquip.FlashGasSC, 1)
            Else
                StringProposedLine.Base = FormatNumber(Decimal.MaxValue, 1)
            End If
            StringProposedLine.BaseLinked = False

            'Get value
            If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseEquipmentType.SUBCOOLER, True) Then
                StringProposedLine.Proposed = FormatNumber(ProposedEquip.FlashGasSC, 1)
            Else
                StringProposedLine.Proposed = FormatNumber(Decimal.MaxValue, 1)
            End If

            'Evaluate and set difference
            If BaseEquip IsNot Nothing And ProposedEquip IsNot Nothing Then
                If mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseEquipmentType.SUBCOOLER, False) And mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseEquipmentType.SUBCOOLER, True) Then
                    ' The difference is taken from the raw FlashGasSC values of both sides before
                    ' one-decimal formatting.
                    StringProposedLine.Difference = FormatDifferenceResults(BaseEquip.FlashGasSC, ProposedEquip.FlashGasSC, 1)
                Else
                    StringProposedLine.Difference = FormatNumber(Decimal.MaxValue, 1)
                End If
            Else
                StringProposedLine.Difference = FormatNumber(Decimal.MaxValue, 1)
            End If
            StringProposedLine.ProposedLinked = False
            StringProposedLine.DifferenceVisible = True
            StringProposedLine.DecimalPrecision = 1

            Return StringProposedLine
        End Function

        ''' <summary>
        ''' LMTD line for the subcooler. It uses DeltaTemperature, so a unit change converts a
        ''' temperature difference rather than an absolute temperature.
        ''' </summary>
        Private Function BuildSubcooler_LMTDInSubcoolerLine(ByVal BaseEquip As Subcooler, ByVal ProposedEquip As Subcooler) As AbstractLineNode

            'Create unit manager and unit list
            Dim LMTDDeltaTemperatureUnit As DeltaTemperature.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.SUBCOOLER, CInt(enumSubcooler.HR_LMTDInSubcooler))
            Dim LMTDDeltaTemperatureUnitsList As List(Of AUnit) = UnitUtil.GetUnitsList(DeltaTemperature.Unit.BaseUnit, 1)
            Dim MeasureLine As New GalviNor.Integration.Framework.BaseFramework.CustomControl.MeasureLineNode("Delta temperature")
            'Define fix line fields
            MeasureLine.Topic = ResourcesUtil.GetString(2509, LanguageSelection.CurrentLanguage)

            'Get value
            If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseEquipmentType.SUBCOOLER, False) Then
                ' LMTD is a unit-carrying object read in the unit looked up for
                ' HR_LMTDInSubcooler, like Tout, so no Celsius wrapping is needed.
                MeasureLine.Base = New DeltaTemperature(BaseEquip.LMTD.Value(LMTDDeltaTemperatureUnit), LMTDDeltaTemperatureUnit)
            Else
                MeasureLine.Base = New DeltaTemperature(Decimal.MaxValue)
            End If
            MeasureLine.BaseLinked = False

            'Get value
            If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseEquipmentType.SUBCOOLER, True) Then
                ' The proposed LMTD is converted to the same delta unit as the base, keeping both
                ' columns comparable.
                MeasureLine.Proposed = New DeltaTemperature(ProposedEquip.LMTD.Value(LMTDDeltaTemperatureUnit), LMTDDeltaTemperatureUnit)
            Else
                MeasureLine.Proposed = New DeltaTemperature(Decimal.MaxValue)
            End If
            MeasureLine.ProposedLinked = False

            MeasureLine.DifferenceVisible = True
            MeasureLine.UnitsList = LMTDDeltaTemperatureUnitsList
            MeasureLine.DecimalPrecision = 1
            MeasureLine.Unit = LMTDDeltaTemperatureUnit
            Return MeasureLine
        End Function

        ''' <summary>
        ''' Dispatcher for supercharger fields. It receives untyped objects and forwards them to the
        ''' builder for Field; any field without a builder ends at the final Return Nothing.
        ''' </summary>
        Private Function BuildSuperchargerResult(ByVal Field As enumSupercharger, ByVal ObjectBase As Object, ByVal ObjectProposed As Object) As AbstractLineNode
            ' Nothing is returned here only when neither argument is a Supercharger or Nothing. If
            ' at least one argument passes that test, execution continues to the Select Case.
            If Not (TypeOf ObjectBase Is Supercharger Or ObjectBase Is Nothing) And Not (TypeOf ObjectProposed Is Supercharger Or ObjectProposed Is Nothing) Then
                Return Nothing
            End If
            ' Each handled field returns immediately from its case, so at most one builder runs
            ' per call.
            Select Case Field
                Case enumSupercharger.HRP_MaximumEnergyAvailable
                    Return BuildSupercharger_MaximumEnergyAvailableLine(ObjectBase, ObjectProposed)
                Case enumSupercharger.HRP_MaximumRefrigerantFlowRate
                    Return BuildSupercharger_MaximumRefrigerantFlowRateLine(ObjectBase, ObjectProposed)

                Case enumSupercharger.HR_HeatRecovered
                    Return BuildSupercharger_HeatRecoveredLine(ObjectBase, ObjectProposed)
                ' COP, pressure, power, temperature, flow, cost and emission lines are delegated
                ' to separate builders with the same base/proposed argument order.
                Case enumSupercharger.HR_COP
                    Return BuildSupercharger_COPLine(ObjectBase, ObjectProposed)
                Case enumSupercharger.HR_SuperchargerDischargePressure
                    Return BuildSupercharger_DischargePressureLine(ObjectBase, ObjectProposed)
                Case enumSupercharger.HR_SuperchargerPowerUsage
                    Return BuildSupercharger_PowerUsageLine(ObjectBase, ObjectProposed)
                Case enumSupercharger.HR_MotorPowerUsage
                    Return BuildSupercharger_MotorPowerUsageLine(ObjectBase, ObjectProposed)
                Case enumSupercharger.HR_SuperchargerDischargeTemperature
                    Return BuildSupercharger_DischargeTemperatureLine(ObjectBase, ObjectProposed)
                Case enumSupercharger.HR_CondensingTemperatureAtSuperchargerDischarge
                    Return BuildSupercharger_CondensingTemperatureAtCompDischLine(ObjectBase, ObjectProposed)

                Case enumSupercharger.HR_RefrigerantFlowRate
                    Return BuildSupercharger_RefrigerantFlowRateLine(ObjectBase, ObjectProposed)

                Case enumSupercharger.HR_ElectricityCost
                    Return BuildSupercharger_ElectricityCostLine(ObjectBase, ObjectProposed)
                Case enumSupercharger.HR_ElectricityCO2Emissions
                    Return BuildSupercharger_ElectricityCO2EmissionsLine(ObjectBase, ObjectProposed)

                ' The process-stream fields have empty cases: they match but build nothing, so the
                ' call falls through to Return Nothing, just as an unlisted field does.
                Case enumSupercharger.HR_StreamName
                Case enumSupercharger.HR_ProcessStreamInletTemperature
                Case enumSupercharger.HR_ProcessStreamOutletTemperature
                Case enumSupercharger.HR_TmaxProcessStream
                Case enumSupercharger.HR_ProcessStreamFlowRate

            End Select
            ' Reached for the empty process-stream cases and for any field not listed, so callers
            ' must accept Nothing as "no line for this field".
            Return Nothing
        End Function

#End Region

#Region "Potential"

        ''' <summary>
        ''' Builds a Maximum Energy Available line
        ''' </summary>
        ''' <returns>Returns a Maximum Energy Available line in the current unit</returns>
        ''' <remarks></remarks>
        Private Function BuildSupercharger_MaximumEnergyAvailableLine(ByVal BaseEquip As Supercharger, ByVal ProposedEquip As Supercharger) As AbstractLineNode
            'Create unit manager and unit list
            Dim HeatLoadUnit As HeatLoad.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.SUPERCHARGER, CInt(enumSupercharger.HRP_MaximumEnergyAvailable))
            ' Maximum energy available line, built from EnergyPotential in the unit configured for
            ' HRP_MaximumEnergyAvailable; the heat-load unit list uses the argument 2.
            Dim HeatLoadUnitList As List(Of AUnit) = UnitUtil.GetUnitsList(HeatLoad.Unit.BaseUnit, 2)
            Dim MeasureLine As New GalviNor.Integration.Framework.BaseFramework.CustomControl.MeasureLineNode("Heat load")
            'Define fix line fields
            MeasureLine.Topic = ResourcesUtil.GetString(2608, LanguageSelection.CurrentLanguage)

            'Get value
            If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowPotentialResults(BaseEquip.Name, BaseEquipmentType.SUPERCHARGER, False) Then
                ' Potential lines ask CanShowPotentialResults rather than
                ' CanShowHeatRecoveryResults, so their visibility is governed separately from the
                ' heat-recovery lines.
                MeasureLine.Base = New HeatLoad(BaseEquip.EnergyPotential.Value(HeatLoadUnit), HeatLoadUnit)
            Else
                MeasureLine.Base = New HeatLoad(Decimal.MaxValue)
            End If
            MeasureLine.BaseLinked = False

            'Get value
            If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowPotentialResults(ProposedEquip.Name, BaseEquipmentType.SUPERCHARGER, True) Then
                MeasureLine.Proposed = New HeatLoad(ProposedEquip.EnergyPotential.Value(HeatLoadUnit), HeatLoadUnit)
            Else
                ' The proposed sentinel is used when the proposed supercharger is missing or the
                ' controller refuses it for the proposed design (True).
                MeasureLine.Proposed = New HeatLoad(Decimal.MaxValue)
            End If
            MeasureLine.ProposedLinked = False
            MeasureLine.DifferenceVisible = True
            MeasureLine.UnitsList = HeatLoadUnitList
            MeasureLine.DecimalPrecision = 1
            MeasureLine.Unit = HeatLoadUnit
            Return MeasureLine
        End Function

        ''' <summary>
        ''' Maximum refrigerant flow line for the potential section. It reads
        ''' M_Refri_SuperchargerPotential and keeps two decimals, like the subcooler flow line.
        ''' </summary>
        Private Function BuildSupercharger_MaximumRefrigerantFlowRateLine(ByVal BaseEquip As Supercharger, ByVal ProposedEquip As Supercharger) As AbstractLineNode
            'Create unit manager and unit list
            Dim MassFlowUnit As MassFlow.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.SUPERCHARGER, CInt(enumSupercharger.HRP_MaximumRefrigerantFlowRate))
            Dim MassFlowUnitList As List(Of AUnit) = UnitUtil.GetUnitsList(MassFlow.Unit.BaseUnit, 5)
            Dim MeasureLine As New GalviNor.Integration.Framework.BaseFramework.CustomControl.MeasureLineNode("Mass flow")
            'Define fix line fields
            MeasureLine.Topic = ResourcesUtil.GetString(2609, LanguageSelection.CurrentLanguage)


            'Get value
            If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowPotentialResults(BaseEquip.Name, BaseEquipmentType.SUPERCHARGER, False) Then
                ' M_Refri_SuperchargerPotential is a unit-carrying value read directly in
                ' MassFlowUnit. This differs from the subcooler's Flowrate, which is wrapped in
                ' kilograms per second first.
                MeasureLine.Base = New MassFlow(BaseEquip.M_Refri_SuperchargerPotential.Value(MassFlowUnit), MassFlowUnit)
            Else
                MeasureLine.Base = New MassFlow(Decimal.MaxValue)
            End If
            MeasureLine.BaseLinked = False

            'Get value
            If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowPotentialResults(ProposedEquip.Name, BaseEquipmentType.SUPERCHARGER, True) Then
                MeasureLine.Proposed = New MassFlow(ProposedEquip.M_Refri_SuperchargerPotential.Value(MassFlowUnit), MassFlowUnit)
            Else
                MeasureLine.Proposed = New MassFlow(Decimal.MaxValue)
            End If
            MeasureLine.ProposedLinked = False
            MeasureLine.DifferenceVisible = True
            MeasureLine.UnitsList = MassFlowUnitList
            ' Two decimals matches the other mass-flow line in this file.
            MeasureLine.DecimalPrecision = 2
            MeasureLine.Unit = MassFlowUnit
            Return MeasureLine
        End Function

        ''' <summary>
        ''' Heat recovered line for a supercharger. It uses the heat-recovery visibility check, not
        ''' the potential check used by the two builders above.
        ''' </summary>
        Private Function BuildSupercharger_HeatRecoveredLine(ByVal BaseEquip As Supercharger, ByVal ProposedEquip As Supercharger) As AbstractLineNode
            'Create unit manager and unit list
            Dim HeatRecoveredUnit As HeatLoad.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.SUPERCHARGER, CInt(enumSupercharger.HR_HeatRecovered))
            Dim HeatRecoveredUnitList As List(Of AUnit) = UnitUtil.GetUnitsList(HeatLoad.Unit.BaseUnit, 2)
            Dim MeasureLine As New GalviNor.Integration.Framework.BaseFramework.CustomControl.MeasureLineNode("Heat load")
            'Define fix line fields
            MeasureLine.Topic = ResourcesUtil.GetString(1803, LanguageSelection.CurrentLanguage)

            'Get value
            If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseEquipmentType.SUPERCHARGER, False) Then
                ' HeatRecovery is read in HeatRecoveredUnit, the unit configured for
                ' HR_HeatRecovered, and stored with that unit.
                MeasureLine.Base = New HeatLoad(BaseEquip.HeatRecovery.Value(HeatRecoveredUnit), HeatRecoveredUnit)
            Else
                MeasureLine.Base = New HeatLoad(Decimal.MaxValue)
            End If
            MeasureLine.BaseLinked = False

            'Get value
            If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseEquipmentType.SUPERCHARGER, True) Then
                ' The proposed heat recovered is converted to the same unit as the base.
                MeasureLine.Proposed = New HeatLoad(ProposedEquip.HeatRecovery.Value(HeatRecoveredUnit), HeatRecoveredUnit)
            Else
                MeasureLine.Proposed = New HeatLoad(Decimal.MaxValue)
            End If
            MeasureLine.ProposedLinked = False
            MeasureLine.DifferenceVisible = True
            MeasureLine.UnitsList = HeatRecoveredUnitList
            ' One decimal, while the unit list was built with the argument 2 like the
            ' maximum-energy line.
            MeasureLine.DecimalPrecision = 1
            MeasureLine.Unit = HeatRecoveredUnit
            Return MeasureLine
        End Function



#End Region

#End Region
    End Class
End Namespace
