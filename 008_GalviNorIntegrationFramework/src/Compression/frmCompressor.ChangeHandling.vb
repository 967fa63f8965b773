' Handles value changes on the compressor form's base and proposed input controls. It copies
' control values into the matching equipment object, sends a new Compressor built from that object
' to the compression controller, and refreshes the displayed capacity. SomethingChanged picks the
' base or proposed branch from the sender's Tag. Base edits can carry over into the proposed
' equipment through UpdateProposedCaseBasedOnBaseCase when the proposed case follows the base. The
' mboolIsDisplayingIn flags make the handler ignore events raised while code itself writes to
' controls, and the mboolSomethingChangingIn flags mark an update in progress.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.WorkFlow
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Util
Imports GalviNor.Units


Namespace Compression
Partial Public Class frmCompressor
    Implements ICompressionForm

    ''' <summary>
    ''' Writes the base or proposed capacity textbox in the unit chosen on UcCoolCompressorCapacity.
    ''' It shows CompressorCapacityFullLoad under EstimationBasedOnMotorSize and CompressorCapacity
    ''' otherwise, and returns without writing when that side's equipment is Nothing.
    ''' </summary>
    Private Sub UpdateCompressorCapacity(ByVal IsProposed As Boolean)
        ' The second FormatNumber argument, used elsewhere in this file for decimal precision, is
        ' 2 when KiloPerSecond is selected and 1 for any other unit.
        Dim unit As Integer = 1
        If UcCoolCompressorCapacity.ComboBox1.SelectedItem.Equals(Units.AbstractVolumeFlow.Unit.KiloPerSecond) Then
            unit = 2
        Else
            unit = 1
        End If

        If Not IsProposed Then
            If mobjBaseEquip Is Nothing Then Return

            If mobjBaseEquip.CalculationMethod = CalculationMethod.EstimationBasedOnMotorSize Then
                tbBaseCompressorCapacity.Text = UtilModule.FormatNumber(mobjBaseEquip.CompressorCapacityFullLoad.Value(UcCoolCompressorCapacity.ComboBox1.SelectedItem), unit)
            Else
                tbBaseCompressorCapacity.Text = UtilModule.FormatNumber(mobjBaseEquip.CompressorCapacity.Value(UcCoolCompressorCapacity.ComboBox1.SelectedItem), unit)
            End If
        Else
            If mobjProposedEquip Is Nothing Then Return
            If mobjProposedEquip.CalculationMethod = CalculationMethod.EstimationBasedOnMotorSize Then
                tbProposedCompressorCapacity.Text = UtilModule.FormatNumber(mobjProposedEquip.CompressorCapacityFullLoad.Value(UcCoolCompressorCapacity.ComboBox1.SelectedItem), unit)
            Else
                tbProposedCompressorCapacity.Text = UtilModule.FormatNumber(mobjProposedEquip.CompressorCapacity.Value(UcCoolCompressorCapacity.ComboBox1.SelectedItem), unit)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets both base flags so SomethingChanged ignores base-tagged events while the diagram pushes
    ''' values, then forwards the call to the stage controls. SomethingChangedDiagramDone must
    ''' follow, or base edits stay ignored.
    ''' </summary>
    Public Sub SomethingChangedDiagram()
        mboolIsDisplayingInBase = True
        mboolSomethingChangingInBase = True
        ' The loop casts every child of panelAftercooler to ucCompressorStage, so that panel must
        ' hold only stage controls.
        For Each AStage As ucCompressorStage In panelAftercooler.Controls
            AStage.SomethingChangedDiagram()
        Next
    End Sub

    ''' <summary>
    ''' Clears the flags set by SomethingChangedDiagram and forwards the end of the diagram update
    ''' to each stage control.
    ''' </summary>
    Public Sub SomethingChangedDiagramDone()
        mboolIsDisplayingInBase = False
        mboolSomethingChangingInBase = False
        For Each AStage As ucCompressorStage In panelAftercooler.Controls
            AStage.SomethingChangedDiagramDone()
        Next
    End Sub

    ''' <summary>
    ''' Senders that are not controls are ignored. The Tag must not be Nothing because ToString is
    ''' called on it. The "base"/"proposed" match ignores case.
    ''' </summary>
    Public Overloads Overrides Sub SomethingChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' This procedure will be called by every control (when value changed)
        If Not TypeOf sender Is Control Then Return
        If CType(sender, Control).Tag.ToString.ToLower = "base" Then
            ' Returning here stops re-entry when this handler's own writes to controls raise
            ' change events.
            If mboolIsDisplayingInBase Then Return
            If mobjBaseEquip Is Nothing Then Return
            mboolSomethingChangingInBase = True
            mboolIsDisplayingInBase = True
            ' Any sender except the strategy combo rebuilds the strategy list, then restores its
            ' text from the equipment so the stored choice survives the rebuild.
            If Not sender.Equals(cboBaseModulationStrategy) Then
                RefreshBaseModulationStrategy()
                cboBaseModulationStrategy.Text = ModulationStrategyToString(mobjBaseEquip.ModulationStrategy)
            End If
            ' And binds tighter than Or, so the strategy resets to the first item when the type
            ' combo changed, whatever type is chosen. It also resets when the other-gas radio
            ' changed while the type is Centrifugal.
            If sender.Equals(cboBaseCompressorType) Or sender.Equals(rbBaseOtherGas) And ParseCompressorType(cboBaseCompressorType.SelectedItem) = CompressorType.Centrifugal Then
                cboBaseModulationStrategy.SelectedIndex = 0
                mobjBaseEquip.ModulationStrategy = ParseModulationStrategy(cboBaseModulationStrategy.Text)
            End If
            mboolIsDisplayingInBase = False
            ValidateChangedItem(sender, False)
            ' The stage count is read only after ValidateChangedItem has run on the sender.
            mobjBaseEquip.NbOfStage = Convert.ToInt32(cboBaseNbStages.Value)
            ValidateCombobox(sender, False)
            If rbBaseAir.Checked Then
                mobjBaseEquip.GasType = EnumGasType.Air
            Else
                mobjBaseEquip.GasType = EnumGasType.OtherGas
            End If
            ' Switching gas type resets the average leak to its default: 25 for air, 5 for other
            ' gas. The display flag makes this handler ignore the textbox write.
            If sender.Equals(rbBaseAir) Or sender.Equals(rbBaseOtherGas) Then

                mboolIsDisplayingInBase = True
                Select Case mobjBaseEquip.GasType
                    Case EnumGasType.Air
                        mobjBaseEquip.AverageAirLeak = 25
                    Case EnumGasType.OtherGas
                        mobjBaseEquip.AverageAirLeak = 5
                End Select
                tbBaseAverageAirLeakPerc.Text = UtilModule.FormatNumber(mobjBaseEquip.AverageAirLeak, Compressor.GetDecimalPrecision(enumCompressor.AverageAirGasLeakPerc))
                mboolIsDisplayingInBase = False
            End If
            ValidateEquipment(False)
            ' The controller receives a new Compressor built from the equipment. Any proposed
            ' follow-up runs only after this base update.
            mobjCompressionController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, True)
            UpdateProposedCaseBasedOnBaseCase(sender)

            ' When the proposed case follows the base, the proposed room's cache for this form is
            ' cleared so RefreshResults uses the new base values.
            If Not mobjProposedEquip Is Nothing AndAlso mobjProposedEquip.IsCalculBasedOnBaseCase Then
                mobjCompressionController.ModelProposed.Room.CleanUpCache(Me.Name)
                RefreshResults()
            End If
            ' The capacity textbox is refreshed only under motor-size estimation.
            If mobjBaseEquip.CalculationMethod = CalculationMethod.EstimationBasedOnMotorSize Then
                UpdateCompressorCapacity(False)
            End If
            mboolSomethingChangingInBase = False
        ElseIf CType(sender, Control).Tag.ToString.ToLower = "proposed" Then
            ' Mirrors the base branch with two differences. It records the follow-base checkbox,
            ' and it calls UpdateProposedCaseBasedOnBaseCase before sending the proposed equipment
            ' to the controller.
            If mboolIsDisplayingInProposed Then Return
            If mobjProposedEquip Is Nothing Then Return
            mboolSomethingChangingInProposed = True
            mboolIsDisplayingInProposed = True
            If Not sender.Equals(cboProposedModulationStrategy) Then
                RefreshProposedModulationStrategy()
                cboProposedModulationStrategy.Text = ModulationStrategyToString(mobjProposedEquip.ModulationStrategy)
            End If
            If sender.Equals(cboProposedCompressorType) Or sender.Equals(rbProposedOtherGas) And ParseCompressorType(cboProposedCompressorType.SelectedItem) = CompressorType.Centrifugal Then
                cboProposedModulationStrategy.SelectedIndex = 0
                mobjProposedEquip.ModulationStrategy = ParseModulationStrategy(cboProposedModulationStrategy.Text)
            End If
            mboolIsDisplayingInProposed = False
            ValidateChangedItem(sender, True)
            mobjProposedEquip.NbOfStage = Convert.ToInt32(cboProposedNbStages.Value)
            ValidateCombobox(sender, True)
            If rbProposedAir.Checked Then
                mobjProposedEquip.GasType = EnumGasType.Air
            Else
                mobjProposedEquip.GasType = EnumGasType.OtherGas
            End If
            mobjProposedEquip.IsCalculBasedOnBaseCase = cbProposedBasedOnBaseCase.Checked
            If sender.Equals(rbProposedAir) Or sender.Equals(rbProposedOtherGas) Then
                mboolIsDisplayingInProposed = True
                Select Case mobjProposedEquip.GasType
                    Case EnumGasType.Air
                        mobjProposedEquip.AverageAirLeak = 25
                    Case EnumGasType.OtherGas
                        mobjProposedEquip.AverageAirLeak = 5
                End Select
                tbProposedAverageAirLeakPerc.Text = UtilModule.FormatNumber(mobjProposedEquip.AverageAirLeak, Compressor.GetDecimalPrecision(enumCompressor.AverageAirGasLeakPerc))
                mboolIsDisplayingInProposed = False
            End If
            ValidateEquipment(True)
            ' Of the proposed controls, only cbProposedBasedOnBaseCase is in that method's sender
            ' list. Ticking it therefore copies base gas properties into the proposed equipment
            ' before the update below.
            UpdateProposedCaseBasedOnBaseCase(sender)
            mobjCompressionController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, True)
            If mobjProposedEquip.CalculationMethod = CalculationMethod.EstimationBasedOnMotorSize Then
                UpdateCompressorCapacity(True)
            End If
            mboolSomethingChangingInProposed = False
        End If

    End Sub
    ''' <summary>
    ''' Copies gas type, molar mass, calculation method, specific heat ratio and compressibility
    ''' factor from base to proposed. This happens only for the listed senders, when both equipment
    ''' objects exist and the proposed case follows the base.
    ''' </summary>
    Private Sub UpdateProposedCaseBasedOnBaseCase(ByVal Sender As Object)
        If Sender Is Nothing Then Return
        mboolSomethingChangingInProposed = True
        If Sender.Equals(rbBaseAir) Or Sender.Equals(rbBaseOtherGas) Or Sender.Equals(tbBaseMolecularWeight) Or Sender.Equals(tbBaseSpecificHeatRatio) Or Sender.Equals(tbBaseCompressibilityFactor) _
            Or Sender.Equals(cbProposedBasedOnBaseCase) Or Sender.Equals(tbBaseAverageLoad) Or Sender.Equals(tbBaseAverageAirLeakPerc) Or Sender.Equals(tbBaseCompressorCapacity) Or Sender.Equals(Me.cboBaseCalculationMethod) Then
            If mobjProposedEquip IsNot Nothing And mobjBaseEquip IsNot Nothing Then
                If mobjProposedEquip.IsCalculBasedOnBaseCase Then
                    ' The display flag makes SomethingChanged ignore the proposed textbox and
                    ' radio writes below.
                    mboolIsDisplayingInProposed = True
                    mobjProposedEquip.GasType = mobjBaseEquip.GasType
                    mobjProposedEquip.MolarMass = mobjBaseEquip.MolarMass
                    mobjProposedEquip.CalculationMethod = mobjBaseEquip.CalculationMethod
                    tbProposedMolecularWeight.Text = UnitUtil.FormatNumber(mobjProposedEquip.MolarMass, Compressor.GetDecimalPrecision(enumCompressor.MolecularWeight))
                    mobjProposedEquip.SpecificHeatRatio = mobjBaseEquip.SpecificHeatRatio
                    tbProposedSpecificHeatRatio.Text = UtilModule.FormatNumber(mobjProposedEquip.SpecificHeatRatio, Compressor.GetDecimalPrecision(enumCompressor.SpecificHeatRatio))
                    mobjProposedEquip.CompressibilityFactor = mobjBaseEquip.CompressibilityFactor
                    tbProposedCompressibilityFactor.Text = UtilModule.FormatNumber(mobjProposedEquip.CompressibilityFactor, Compressor.GetDecimalPrecision(enumCompressor.CompressibilityFactor))
                    ' Both radios are set explicitly. For other gas, both unregulated air usage
                    ' values are also zeroed.
                    If mobjProposedEquip.GasType = EnumGasType.Air Then
                        rbProposedAir.Checked = True
                        rbProposedOtherGas.Checked = False
                    Else
                        rbProposedAir.Checked = False
                        rbProposedOtherGas.Checked = True
                        mobjProposedEquip.UnregulatedAirGasUsageReduction = 0
                        mobjProposedEquip.UnregulatedAirUsage = 0
                    End If
                    ' The last UpdateEquipment argument is False for average load or leak changes
                    ' and True for every other sender.
                    If Sender.Equals(tbBaseAverageLoad) Or Sender.Equals(tbBaseAverageAirLeakPerc) Then
                        mobjCompressionController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, False)
                    Else
                        mobjCompressionController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, True)
                    End If
                    mboolIsDisplayingInProposed = False
                End If

            End If

        End If
        ' Cleared whether or not a copy happened. When called from the proposed branch, this
        ' clears the flag before that branch's own controller update.
        mboolSomethingChangingInProposed = False
    End Sub
End Class
End Namespace
