' Displays supercharger results and turns user edits into model updates for a base and a proposed
' equipment object. The two Refresh methods recalculate each side against its own room model and
' then rebuild the result lines. The event handlers copy text boxes, check boxes and unit choices
' into mobjBaseEquip or mobjProposedEquip and hand the controller a new Supercharger built from
' that object. Shared flags coordinate the handlers. mboolIsDisplayingInBase and
' mboolIsDisplayingInProposed make the handlers skip their work while the form is filling its
' fields, and mboolMustBeRefresh records a refresh that was put off because the tab was hidden.
' Unit choices are stored in the controller's UnitManager under the supercharger type and a
' numeric key, and the key for each result line is the same ID used to build it.
Imports Constants = GalviNor.Util.Constants
Imports System.Collections.Generic
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.BaseFramework.View

Imports GalviNor.Integration.Framework.Refrigeration
Imports GalviNor.Integration.Framework.Refrigeration.Model


Imports GalviNor.Physics.Refrigerants.Model

Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger.NTU

Imports GalviNor.Util
Imports GalviNor.Units
Imports GalviNor.Integration.LanguageResources

Namespace Refrigeration
Partial Public Class frmSupercharger : Inherits AUtilityEquipmentForm : Implements IRefrigerationForm

#Region "Enums"

#End Region


#Region "Functions"

#Region "Refresh"
    ''' <summary>
    ''' When the tab is hidden, this only sets mboolMustBeRefresh and returns, so the work waits
    ''' until the tab is shown. Otherwise it recalculates each side that has an equipment object and
    ''' rebuilds the two potential result lines.
    ''' </summary>
    Public Overrides Sub RefreshPotentialResults()
        If Not mobjController.IsEquipmentTabVisibile(Me.Name) Then
            mboolMustBeRefresh = True
            Exit Sub
        End If

        ' Base and proposed are calculated separately, each against its own model's Room, and a
        ' side with no equipment object is skipped.
        If mobjBaseEquip IsNot Nothing Then
            mobjBaseEquip.SuperchargerResults = mobjController.ModelBase.Room.CalculateEquipment(Me.Name, BaseEquipmentType.SUPERCHARGER)
        End If

        If mobjProposedEquip IsNot Nothing Then
            mobjProposedEquip.SuperchargerResults = mobjController.ModelProposed.Room.CalculateEquipment(Me.Name, BaseEquipmentType.SUPERCHARGER)
        End If

        ' IDs 20 and 21 are the same keys that MaximumEnergyAvailableUnitChanged and
        ' MaximumRefrigerantFlowrateUnitChanged pass to SetUnitFor, so each line and its unit
        ' setting share one ID.
        LineMaximumEnergyAvailable.Node = mobjController.ResultsBuilder.BuildLine(20, Me.Name)
        LineMaximumRefrigerantFlowRate.Node = mobjController.ResultsBuilder.BuildLine(21, Me.Name)

        ' This is reached only after a full refresh; the hidden-tab exit above leaves the flag
        ' True.
        mboolMustBeRefresh = False
    End Sub

    ''' <summary>
    ''' Uses the same hidden-tab deferral as RefreshPotentialResults and recalculates both sides
    ''' again instead of reusing those results. The linker handlers below call both methods in turn,
    ''' so CalculateEquipment runs twice per side.
    ''' </summary>
    Public Overrides Sub RefreshHeatRecoveryResults()
        If Not mobjController.IsEquipmentTabVisibile(Me.Name) Then
            mboolMustBeRefresh = True
            Exit Sub
        End If
        If mobjBaseEquip IsNot Nothing Then
            mobjBaseEquip.SuperchargerResults = mobjController.ModelBase.Room.CalculateEquipment(Me.Name, BaseEquipmentType.SUPERCHARGER)
        End If

        If mobjProposedEquip IsNot Nothing Then
            mobjProposedEquip.SuperchargerResults = mobjController.ModelProposed.Room.CalculateEquipment(Me.Name, BaseEquipmentType.SUPERCHARGER)
        End If

        ' IDs 40 to 47 match the keys used by the result-line unit handlers below, from
        ' HeatRecoveredUnitChanged to RefrigerantFlowRateUnitChanged.
        LineHeatRecovered.Node = mobjController.ResultsBuilder.BuildLine(40, Me.Name)
        LineCOP.Node = mobjController.ResultsBuilder.BuildLine(41, Me.Name)
        LineSuperchargerDischargePressure.Node = mobjController.ResultsBuilder.BuildLine(42, Me.Name)
        LineSuperchargerPowerUsage.Node = mobjController.ResultsBuilder.BuildLine(43, Me.Name)
        LineMotorPowerUsage.Node = mobjController.ResultsBuilder.BuildLine(44, Me.Name)
        LineSuperchargerDischargeTemperature.Node = mobjController.ResultsBuilder.BuildLine(45, Me.Name)
        LineCondensingTemperatureAtSupDisch.Node = mobjController.ResultsBuilder.BuildLine(46, Me.Name)
        LineRefrigerantFlowRate.Node = mobjController.ResultsBuilder.BuildLine(47, Me.Name)
        ' The stream line is built by the refrigeration controller obtained through Parse, not by
        ' ResultsBuilder. IDs 49 to 52, used by the process stream unit handlers, are not built
        ' here.
        LineStream.Node = RefrigerationController.Parse(mobjController).GenerateStreamLine(
            Me.Name,
            BaseEquipmentType.SUPERCHARGER)
        ' IDs 53 and 54 pair with ElectricityCostUnitChanged and
        ' ElectricityCO2EmissionsUnitChanged.
        LineElectricityCost.Node = mobjController.ResultsBuilder.BuildLine(53, Me.Name)
        LineElectricityCO2Emissions.Node = mobjController.ResultsBuilder.BuildLine(54, Me.Name)

        mboolMustBeRefresh = False
    End Sub

#End Region

#Region "Event handlers"
    ''' <summary>
    ''' The sender's Tag picks the side to update. A sender that is not a Control, or whose Tag is
    ''' neither "base" nor "proposed", changes nothing. While that side is being displayed, the edit
    ''' is ignored so that filling the form is not written back into the model.
    ''' </summary>
    Public Overrides Sub SomethingChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If TypeOf sender Is Control Then
            If CType(sender, Control).Tag = "base" Then
                If Not mboolIsDisplayingInBase Then
                    ' The SomethingChanging flag stays raised for the whole read, validate and
                    ' update sequence and is lowered afterwards.
                    mboolSomethingChangingInBase = True

                    ' The checkbox is read first. Then ValidateEquipment copies the text boxes
                    ' into mobjBaseEquip, so the Supercharger sent next carries every current
                    ' field.
                    mobjBaseEquip.RefrigerantSubcooler = cbBaseRefrigerantSubcooler.Checked

                    ValidateEquipment(False)

                    ' The controller receives a new Supercharger constructed from mobjBaseEquip
                    ' with True, not the form's own object.
                    mobjController.UpdateEquipment(New Supercharger(mobjBaseEquip, True), mobjModelBase, True)

                    mboolSomethingChangingInBase = False
                End If

            ElseIf CType(sender, Control).Tag = "proposed" Then
                If Not mboolIsDisplayingInProposed Then
                    mboolSomethingChangingInProposed = True

                    mobjProposedEquip.RefrigerantSubcooler = cbProposedRefrigerantSubcooler.Checked
                    ' Only the proposed side reads a calculation method here. It is parsed from
                    ' the combo's selected text.
                    mobjProposedEquip.CalculationMethod = Parser.ParseSuperchargerCalculationMethod(CType(cboProposedCalculationMethod.SelectedItem, String))

                    ValidateEquipment(True)

                    ' UseNTUMethod is set after validation, so it is taken from
                    ' cbDefineHxToBeReuse only on proposed-side changes.
                    mobjProposedEquip.UseNTUMethod = cbDefineHxToBeReuse.Checked

                    mobjController.UpdateEquipment(New Supercharger(mobjProposedEquip, True), mobjModelProposed, True)

                    mboolSomethingChangingInProposed = False
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets one side's six text boxes to VALID_FORECOLOR. It then marks with INVALID_FORECOLOR
    ''' each box whose PropertyID appears in an item named for this form plus that side's resource
    ''' suffix. The stack is drained into a temporary stack and then refilled, so the caller gets it
    ''' back in its original order.
    ''' </summary>
    Private Sub UpdateInvalidTextbox(ByVal ErrorStack As Stack(Of ValidationItem), ByVal IsProposed As Boolean)
        Dim L_tmpStack As New Stack(Of ValidationItem)
        Dim TempVItem As New ValidationItem
        If Not IsProposed Then
            tbBaseDeltaTHX.ForeColor = Constants.VALID_FORECOLOR
            tbBaseDischargePressure.ForeColor = Constants.VALID_FORECOLOR
            tbBaseIsentropicEff.ForeColor = Constants.VALID_FORECOLOR
            tbBaseAverageLoad.ForeColor = Constants.VALID_FORECOLOR
            tbBaseMotorEfficiency.ForeColor = Constants.VALID_FORECOLOR
            tbBaseOperatingHours.ForeColor = Constants.VALID_FORECOLOR

            ' Each popped item is pushed onto L_tmpStack, so items belonging to other equipment or
            ' the other side are kept, not lost.
            While ErrorStack.Count > 0
                TempVItem = ErrorStack.Pop
                L_tmpStack.Push(TempVItem)
                ' The name test ignores case: both the item name and the form name with its suffix
                ' are lowered before comparing.
                If TempVItem.Name.ToLower = (Me.Name & ResourcesUtil.GetString(900, LanguageSelection.Current)).ToLower Then
                    ' PropertyIDs 1 to 6 map to delta T, discharge pressure, isentropic
                    ' efficiency, average load, motor efficiency and operating hours. Any other ID
                    ' leaves the colours as they are.
                    Select Case TempVItem.PropertyID
                        Case 1
                            tbBaseDeltaTHX.ForeColor = Constants.INVALID_FORECOLOR
                        Case 2
                            tbBaseDischargePressure.ForeColor = Constants.INVALID_FORECOLOR
                        Case 3
                            tbBaseIsentropicEff.ForeColor = Constants.INVALID_FORECOLOR
                        Case 4
                            tbBaseAverageLoad.ForeColor = Constants.INVALID_FORECOLOR
                        Case 5
                            tbBaseMotorEfficiency.ForeColor = Constants.INVALID_FORECOLOR
                        Case 6
                            tbBaseOperatingHours.ForeColor = Constants.INVALID_FORECOLOR
                    End Select
                End If
            End While
            ' Popping the temporary stack reverses the reversal. For example, A, B, C with C on
            ' top pops into temp as C, B, A with A on top, then returns as A, B, C with C on top
            ' again.
            While L_tmpStack.Count > 0
                ErrorStack.Push(L_tmpStack.Pop)
            End While
        Else
            tbProposedDeltaTHX.ForeColor = Constants.VALID_FORECOLOR
            tbProposedDischargePressure.ForeColor = Constants.VALID_FORECOLOR
            tbProposedIsentropicEff.ForeColor = Constants.VALID_FORECOLOR
            tbProposedAverageLoad.ForeColor = Constants.VALID_FORECOLOR
            tbProposedMotorEfficiency.ForeColor = Constants.VALID_FORECOLOR
            tbProposedOperatingHours.ForeColor = Constants.VALID_FORECOLOR

            While ErrorStack.Count > 0
                TempVItem = ErrorStack.Pop
                L_tmpStack.Push(TempVItem)
                ' Mirrors the base branch with the proposed boxes and a different resource suffix.
                If TempVItem.Name.ToLower = (Me.Name & ResourcesUtil.GetString(901, LanguageSelection.Current)).ToLower Then
                    Select Case TempVItem.PropertyID
                        Case 1
                            tbProposedDeltaTHX.ForeColor = Constants.INVALID_FORECOLOR
                        Case 2
                            tbProposedDischargePressure.ForeColor = Constants.INVALID_FORECOLOR
                        Case 3
                            tbProposedIsentropicEff.ForeColor = Constants.INVALID_FORECOLOR
                        Case 4
                            tbProposedAverageLoad.ForeColor = Constants.INVALID_FORECOLOR
                        Case 5
                            tbProposedMotorEfficiency.ForeColor = Constants.INVALID_FORECOLOR
                        Case 6
                            tbProposedOperatingHours.ForeColor = Constants.INVALID_FORECOLOR
                    End Select
                End If
            End While
            While L_tmpStack.Count > 0
                ErrorStack.Push(L_tmpStack.Pop)
            End While
        End If
    End Sub

    ''' <summary>
    ''' Copies one side's six text boxes into its equipment object. Text that does not parse is
    ''' stored as Decimal.MaxValue rather than being left unchanged. The delta T and pressure units
    ''' come from the shared UcCool combos, so both sides use the same selected units.
    ''' </summary>
    Public Overrides Function ValidateEquipment(ByVal IsProposed As Boolean) As Boolean
        ' TryParse overwrites L_tmpDecimal on every call, with 0 on failure, so its starting value
        ' never reaches the equipment.
        Dim L_tmpDecimal As Decimal = Decimal.MaxValue
        Dim L_TmpUnitDeltaTemperature As AUnit = UcCoolDeltaTHX.ComboBox1.SelectedItem
        Dim L_TmpUnitPressure As AUnit = UcCoolDischargePressure.ComboBox1.SelectedItem

        If Not IsProposed Then
            ' Parsing uses Decimal.TryParse with the current culture. For example, "" or "abc"
            ' yields DeltaTemperature(Decimal.MaxValue) with no unit argument, while "5" yields 5
            ' in the selected unit.
            If (Not Decimal.TryParse(tbBaseDeltaTHX.Text, L_tmpDecimal)) Then
                mobjBaseEquip.DeltaTHX = New DeltaTemperature(Decimal.MaxValue)
            Else
                mobjBaseEquip.DeltaTHX = New DeltaTemperature(L_tmpDecimal, CType(L_TmpUnitDeltaTemperature, DeltaTemperature.Unit))
            End If
            If (Not Decimal.TryParse(tbBaseDischargePressure.Text, L_tmpDecimal)) Then
                mobjBaseEquip.DischargePressure = New Pressure(Decimal.MaxValue)
            Else
                mobjBaseEquip.DischargePressure = New Pressure(L_tmpDecimal, CType(L_TmpUnitPressure, Pressure.Unit))
            End If
            ' These four properties are passed ByRef straight to TryParse. VB copies the result
            ' back into the property, so a failed parse first writes 0, and the Then branch then
            ' replaces it with Decimal.MaxValue.
            If (Not Decimal.TryParse(tbBaseIsentropicEff.Text, mobjBaseEquip.IsentropicEfficacitY)) Then mobjBaseEquip.IsentropicEfficacitY = Decimal.MaxValue
            If (Not Decimal.TryParse(tbBaseAverageLoad.Text, mobjBaseEquip.PercOfFullLoad)) Then mobjBaseEquip.PercOfFullLoad = Decimal.MaxValue
            If (Not Decimal.TryParse(tbBaseMotorEfficiency.Text, mobjBaseEquip.MotorEfficiency)) Then mobjBaseEquip.MotorEfficiency = Decimal.MaxValue
            If (Not Decimal.TryParse(tbBaseOperatingHours.Text, mobjBaseEquip.OperatingHours)) Then mobjBaseEquip.OperatingHours = Decimal.MaxValue

        Else
            ' The proposed branch repeats the base parsing, using the same shared unit combos.
            If (Not Decimal.TryParse(tbProposedDeltaTHX.Text, L_tmpDecimal)) Then
                mobjProposedEquip.DeltaTHX = New DeltaTemperature(Decimal.MaxValue)
            Else
                mobjProposedEquip.DeltaTHX = New DeltaTemperature(L_tmpDecimal, CType(L_TmpUnitDeltaTemperature, DeltaTemperature.Unit))
            End If
            If (Not Decimal.TryParse(tbProposedDischargePressure.Text, L_tmpDecimal)) Then
                mobjProposedEquip.DischargePressure = New Pressure(Decimal.MaxValue)
            Else
                mobjProposedEquip.DischargePressure = New Pressure(L_tmpDecimal, CType(L_TmpUnitPressure, Pressure.Unit))
            End If
            If (Not Decimal.TryParse(tbProposedIsentropicEff.Text, mobjProposedEquip.IsentropicEfficacitY)) Then mobjProposedEquip.IsentropicEfficacitY = Decimal.MaxValue
            If (Not Decimal.TryParse(tbProposedAverageLoad.Text, mobjProposedEquip.PercOfFullLoad)) Then mobjProposedEquip.PercOfFullLoad = Decimal.MaxValue
            If (Not Decimal.TryParse(tbProposedMotorEfficiency.Text, mobjProposedEquip.MotorEfficiency)) Then mobjProposedEquip.MotorEfficiency = Decimal.MaxValue
            If (Not Decimal.TryParse(tbProposedOperatingHours.Text, mobjProposedEquip.OperatingHours)) Then mobjProposedEquip.OperatingHours = Decimal.MaxValue
        End If
    End Function

    ''' <summary>
    ''' Handles the event from frmHxDefinition, which is wired in ShowHxDefinition. A Nothing
    ''' calculator or a missing proposed object is ignored. Otherwise a new NTUCalculator
    ''' constructed from the received one is stored, and only the proposed model is updated.
    ''' </summary>
    Private Sub NTUCalculatorChanged(ByVal NTUCalculator As Framework.HeatExchange.HeatExchanger.NTU.NTUCalculator)
        If NTUCalculator Is Nothing Then
            Exit Sub
        End If

        If mobjProposedEquip Is Nothing Then
            Exit Sub
        End If
        mobjProposedEquip.NTUCalculator = New NTUCalculator(NTUCalculator)

        mobjController.UpdateEquipment(New Supercharger(mobjProposedEquip, True), mobjModelProposed, True)
    End Sub

    ''' <summary>
    ''' Skipped while either side is displaying, so that filling the unit combo does not rewrite
    ''' values. An empty selection falls back to DeltaTemperature.Unit.BaseUnit before the choice is
    ''' stored under key 1.
    ''' </summary>
    Private Sub DeltaTHXUnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsDisplayingInBase Then
            Exit Sub
        End If
        If mboolIsDisplayingInProposed Then
            Exit Sub
        End If
        Dim L_tmpText As AUnit
        L_tmpText = CType(UcCoolDeltaTHX.ComboBox1.SelectedItem, AUnit)
        If L_tmpText Is Nothing Then
            L_tmpText = DeltaTemperature.Unit.BaseUnit
        End If

        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUPERCHARGER, 1, L_tmpText)

        If mobjBaseEquip IsNot Nothing Then
            ' Each side's DeltaTHX is rebuilt as its current value expressed in the new unit and
            ' tagged with that unit. The quantity stays the same and only the unit it is held in
            ' changes.
            mobjBaseEquip.DeltaTHX = New DeltaTemperature(mobjBaseEquip.DeltaTHX.Value(L_tmpText), CType(L_tmpText, DeltaTemperature.Unit))
            mobjController.UpdateEquipment(New Supercharger(mobjBaseEquip, True), mobjModelBase, True)
        End If
        If mobjProposedEquip IsNot Nothing Then
            mobjProposedEquip.DeltaTHX = New DeltaTemperature(mobjProposedEquip.DeltaTHX.Value(L_tmpText), CType(L_tmpText, DeltaTemperature.Unit))
            mobjController.UpdateEquipment(New Supercharger(mobjProposedEquip, True), mobjModelProposed, True)
        End If

        ' RefreshForm runs after both sides are updated, so the text boxes show the converted
        ' values.
        RefreshForm()
    End Sub

    ''' <summary>
    ''' Same pattern as DeltaTHXUnitChanged, applied to discharge pressure under key 2, with
    ''' Pressure.Unit.Baseunit as the fallback.
    ''' </summary>
    Private Sub DischargePressureUnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsDisplayingInBase Then
            Exit Sub
        End If
        If mboolIsDisplayingInProposed Then
            Exit Sub
        End If

        Dim L_tmpText As AUnit
        L_tmpText = CType(UcCoolDischargePressure.ComboBox1.SelectedItem, AUnit)
        If L_tmpText Is Nothing Then
            L_tmpText = Pressure.Unit.Baseunit
        End If

        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUPERCHARGER, 2, L_tmpText)

        If mobjBaseEquip IsNot Nothing Then
            mobjBaseEquip.DischargePressure = New Pressure(mobjBaseEquip.DischargePressure.Value(L_tmpText), CType(L_tmpText, Pressure.Unit))
            mobjController.UpdateEquipment(New Supercharger(mobjBaseEquip, True), mobjModelBase, True)
        End If
        If mobjProposedEquip IsNot Nothing Then
            mobjProposedEquip.DischargePressure = New Pressure(mobjProposedEquip.DischargePressure.Value(L_tmpText), CType(L_tmpText, Pressure.Unit))
            mobjController.UpdateEquipment(New Supercharger(mobjProposedEquip, True), mobjModelProposed, True)
        End If

        RefreshForm()
    End Sub

    ''' <summary>
    ''' Only records the unit under key 8 and refreshes the form. No equipment value is converted
    ''' here.
    ''' </summary>
    Private Sub SaturatedTemperatureUnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsDisplayingInBase Then
            Exit Sub
        End If
        If mboolIsDisplayingInProposed Then
            Exit Sub
        End If

        Dim L_tmpText As AUnit
        L_tmpText = CType(UcCoolSaturatedTemperature.ComboBox1.SelectedItem, AUnit)
        If L_tmpText Is Nothing Then
            L_tmpText = Temperature.Unit.BaseUnit
        End If

        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUPERCHARGER, 8, L_tmpText)

        RefreshForm()
    End Sub
#Region "LineChanged"

    ''' <summary>
    ''' Each result-line handler below stores the chosen unit under that line's fixed key. The Tag
    ''' argument is ignored, and no refresh is started here.
    ''' </summary>
    Private Sub MaximumEnergyAvailableUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUPERCHARGER, 20, Unit)
    End Sub

    Private Sub MaximumRefrigerantFlowrateUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUPERCHARGER, 21, Unit)
    End Sub

    Private Sub HeatRecoveredUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUPERCHARGER, 40, Unit)
    End Sub

    Private Sub COPUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUPERCHARGER, 41, Unit)
    End Sub
    Private Sub SuperchargerDischargePressureUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUPERCHARGER, 42, Unit)
    End Sub
    Private Sub SuperchargerPowerUsageUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUPERCHARGER, 43, Unit)
    End Sub
    Private Sub MotorPowerUsageUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUPERCHARGER, 44, Unit)
    End Sub
    Private Sub SuperchargerDischargeTemperatureUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUPERCHARGER, 45, Unit)
    End Sub
    Private Sub CondensingTemperatureAtSuperchargerDischargeUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUPERCHARGER, 46, Unit)
    End Sub
    Private Sub RefrigerantFlowRateUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUPERCHARGER, 47, Unit)
    End Sub
    ''' <summary>
    ''' The process stream keys are 49 for inlet, 50 for outlet, 51 for the maximum temperature and
    ''' 52 for flowrate. Note that the flowrate handler uses 52 and the Tmax handler uses 51.
    ''' </summary>
    Private Sub ProcessStreamInletTemperatureUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUPERCHARGER, 49, Unit)
    End Sub
    Private Sub ProcessStreamOutletTemperatureUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUPERCHARGER, 50, Unit)
    End Sub
    Private Sub ProcessStreamFlowrateUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUPERCHARGER, 52, Unit)
    End Sub
    Private Sub TmaxProcessStreamUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUPERCHARGER, 51, Unit)
    End Sub
    Private Sub ElectricityCostUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUPERCHARGER, 53, Unit)
    End Sub

    Private Sub ElectricityCO2EmissionsUnitChanged(ByVal Unit As AUnit, ByVal Tag As Integer)
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.SUPERCHARGER, 54, Unit)
    End Sub
#End Region

#Region "Compressor/Desuperheater Linker LineChanged"
    ''' <summary>
    ''' Sends the link change through the refrigeration controller, with False for base and True for
    ''' proposed in the handler below. Both refreshes then recalculate both sides. This handler
    ''' reads mobjBaseEquip.Name, so it needs a base object to exist.
    ''' </summary>
    Private Sub BaseCompressorCheckedChanged(ByVal ItemName As String, ByVal isChecked As Boolean)
        RefrigerationController.Parse(mobjController).CompressorLinkChanged(ItemName, mobjBaseEquip.Name, isChecked, False)
        RefreshPotentialResults()
        RefreshHeatRecoveryResults()
    End Sub
    Private Sub ProposedCompressorCheckedChanged(ByVal ItemName As String, ByVal isChecked As Boolean)
        RefrigerationController.Parse(mobjController).CompressorLinkChanged(ItemName, mobjProposedEquip.Name, isChecked, True)
        RefreshPotentialResults()
        RefreshHeatRecoveryResults()
    End Sub

    ''' <summary>
    ''' Desuperheater links follow the same pattern as compressor links, through
    ''' DesuperheaterLinkChanged.
    ''' </summary>
    Private Sub BaseDesuperheaterCheckedChanged(ByVal ItemName As String, ByVal isChecked As Boolean)
        RefrigerationController.Parse(mobjController).DesuperheaterLinkChanged(ItemName, mobjBaseEquip.Name, isChecked, False)
        RefreshPotentialResults()
        RefreshHeatRecoveryResults()

    End Sub
    Private Sub ProposedDesuperheaterCheckedChanged(ByVal ItemName As String, ByVal isChecked As Boolean)
        RefrigerationController.Parse(mobjController).DesuperheaterLinkChanged(ItemName, mobjProposedEquip.Name, isChecked, True)
        RefreshPotentialResults()
        RefreshHeatRecoveryResults()
    End Sub
#End Region

    ''' <summary>
    ''' A name equal to resource string 902, compared exactly, creates a new stream. Any other name
    ''' opens that stream through ShowStream with False.
    ''' </summary>
    Private Sub Stream_HyperLinkClick(ByVal StreamName As String)
        Select Case StreamName
            Case ResourcesUtil.GetString(902, LanguageSelection.Current)
                mobjController.NewStream()
            Case Else 'Show or edit stream
                mobjController.ShowStream(StreamName, False)
        End Select
    End Sub

    Private Sub ShowEquipment(ByVal Name As String)
        mobjController.ShowEquipment(Name)
    End Sub

    ''' <summary>
    ''' Opens a modal dialog over the proposed side's NTUCalculator. The handler is attached before
    ''' ShowDialog so that changes made in the dialog reach NTUCalculatorChanged, and the form is
    ''' disposed once the dialog closes.
    ''' </summary>
    Private Sub ShowHxDefinition(ByVal sender As Object, ByVal e As System.EventArgs)
        If mobjProposedEquip Is Nothing Then
            Exit Sub
        End If

        Dim L_frmHxDefinition As New frmHxDefinition(mobjProposedEquip.NTUCalculator)

        AddHandler L_frmHxDefinition.NTUCalculatorChanged, AddressOf NTUCalculatorChanged

        L_frmHxDefinition.ShowDialog()
        L_frmHxDefinition.Dispose()
    End Sub

    ''' <summary>
    ''' The help topic is the sender's Tag text, for a PictureBox or a ucCollapsiblePanel only. Any
    ''' other sender, a Nothing Tag, or an empty Tag ends without showing help.
    ''' </summary>
    Public Overrides Sub ShowHelp(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim L_strSenderName As String = ""
        Dim L_strHelpIdFile As String = ""
        If TypeOf (sender) Is PictureBox Then
            Dim L_tmpPic As PictureBox = CType(sender, PictureBox)
            If L_tmpPic.Tag Is Nothing Then
                Exit Sub
            Else
                L_strSenderName = L_tmpPic.Tag.ToString
            End If
        ElseIf TypeOf (sender) Is ucCollapsiblePanel Then
            Dim L_tmpPan As ucCollapsiblePanel = CType(sender, ucCollapsiblePanel)
            If L_tmpPan.Tag Is Nothing Then
                Exit Sub
            Else
                L_strSenderName = L_tmpPan.Tag.ToString
            End If
        End If
        If UtilModule.IsNullOrEmptyString(L_strSenderName) Then
            Exit Sub
        End If

        L_strHelpIdFile = mobjController.MainController.GetHelpFilePath()
        Help.ShowHelp(Me, L_strHelpIdFile, HelpNavigator.Topic, L_strSenderName)
    End Sub
    ''' <summary>
    ''' Both copy handlers pass the form name and False to the controller, which performs the copy.
    ''' </summary>
    Private Sub CopyBaseToProposed_Click()
        mobjController.CopyEquipmentBaseToProposed(Me.Name, False)
    End Sub

    Private Sub CopyProposedToBase_Click()
        mobjController.CopyEquipmentProposedToBase(Me.Name, False)
    End Sub
    ''' <summary>
    ''' Each equipment-changed event redisplays only the side it belongs to.
    ''' </summary>
    Private Sub OnBaseEquipmentChanged(ByVal sender As Object, ByVal e As EquipmentChangedEventArgs)
        RefreshBaseEquipment()
    End Sub
    Private Sub OnProposedEquipmentChanged(ByVal sender As Object, ByVal e As EquipmentChangedEventArgs)
        RefreshProposedEquipment()
    End Sub
#End Region

#End Region

End Class
End Namespace
