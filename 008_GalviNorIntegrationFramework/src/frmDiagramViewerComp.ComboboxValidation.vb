' Applies the form's combobox selections to a compressor's data model, for either the base or the
' proposed equipment depending on a flag. Each change is parsed from combobox text through Parser
' and checked against the compression controller's rules. When a check fails, a warning box result
' decides whether the old value is restored into both the model and the combobox, or whether a
' dependent cooling-system or aftercooler name is cleared. The edited stage is addressed by
' mintStageIndex, which a cooling-system change first re-derives from the cooler-stage combobox
' through compressorCleList. After a cooling type or cooling system change, a new Compressor built
' from the edited equipment is passed to UpdateEquipment with the matching model.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Compression
Imports GalviNor.Integration.LanguageResources
Imports System.Windows
Imports System.Windows.Controls
Partial Public Class frmDiagramViewerComp

    Inherits System.Windows.Forms.Form

#Region "Variables/Attributes"

    '***** Variables for combobox update

#End Region

    ''' <summary>
    ''' Sender is compared by Equals against each known combobox, so a sender that matches none of
    ''' them still rewrites the stage cooling type, modulation strategy and calculation method from
    ''' the current combobox texts. IsProposed selects which equipment and model the same steps run
    ''' against.
    ''' </summary>
    Private Sub ValidateCombobox(sender As Object, IsProposed As Boolean)
        ' Base branch: everything below works on mobjBaseEquip and mobjModelBase, and the Else
        ' branch repeats the same steps for the proposed side.
        If Not IsProposed Then
            ' Captured before the combobox text is parsed into the equipment, so a rejected choice
            ' can be rolled back to this string.
            Dim CompressorType As String = Parser.CompressorTypeToString(mobjBaseEquip.Type_Compressor)
            If sender.Equals(cboBaseCompressorType) Then
                mobjBaseEquip.Type_Compressor = Parser.ParseCompressorType(cboBaseCompressorType.Text)
                ' The new type is written first and then validated, so the check sees the
                ' candidate value and not the old one.
                If Not mobjCompressionController.IsCompressorTypeValidForOilcooler(mobjBaseEquip) Then
                    ' Only the choice codes 0 and 1 are handled; any other code leaves the new
                    ' compressor type in place.
                    Select Case mobjCompressionController.ShowCompressorTypeWarningBoxForCompressor(mobjBaseEquip, False)
                        ' Choice 0 undoes the change: the saved string is parsed back into the
                        ' equipment and reselected in the combobox.
                        Case 0
                            mobjBaseEquip.Type_Compressor = Parser.ParseCompressorType(CompressorType)
                            ' mboolIsDisplayingInBase is True only while the selection is set from
                            ' code, so any code reading the flag can tell this change apart from a
                            ' user pick.
                            mboolIsDisplayingInBase = True
                            cboBaseCompressorType.SelectedItem = CompressorType
                            mboolIsDisplayingInBase = False
                        Case 1
                            ' Choice 1 keeps the new type and sets the cooling-system name of
                            ' stage -2 to the None caption in the current language.
                            mobjBaseEquip.CompressorStage(-2).CoolingSystemName = ResourcesUtil.GetString(NONE_CAPTION, LanguageSelection.Current)
                    End Select
                End If
            End If
            ' Stays Nothing unless the New caption is chosen in the cooling-system combobox.
            Dim cboChangeStruct As CustomControl.StructInput = Nothing
            If sender.Equals(cboCoolerStage) Then
                ' Only the picked position is recorded here; the stage index is recomputed only
                ' when the cooling-system combobox changes.
                selectedCooler = cboCoolerStage.SelectedIndex
            End If

            ' Late-bound Object, so CoolingType is resolved at run time. mintStageIndex still
            ' holds the value left by an earlier call at this point.
            Dim objStage As Object = mobjBaseEquip.CompressorResults.CompressorStage(mintStageIndex)
            Dim cooler_System As String = Parser.CompressorCoolingToString(objStage.CoolingType)
            ' Runs for every sender, so the results stage always takes the cooling-type combobox
            ' text, even when another combobox triggered the call.
            objStage.CoolingType = Parser.ParseCompressorCooling(cboBaseCoolingType.Text)
            If sender.Equals(cboBaseCoolingType) Then
                ' The cooling system is checked first, and the centralized aftercooler only if
                ' that check passes, so at most one warning is shown per call.
                If Not mobjCompressionController.IsCoolingTypeValidForCoolingSystem(objStage, mobjCompressionController.ModelBase) Then
                    Select Case mobjCompressionController.ShowCoolingTypeWarningBoxForCoolingSystem(objStage, mintStageIndex)
                        Case 0
                            ' Rollback writes the saved type to CompressorStage(mintStageIndex),
                            ' the same collection whose cooling-system names are set below, then
                            ' reselects it in the combobox with the display flag raised.
                            mobjBaseEquip.CompressorStage(mintStageIndex).CoolingType = Parser.ParseCompressorCooling(cooler_System)
                            mboolIsDisplayingInBase = True
                            cboBaseCoolingType.SelectedItem = cooler_System
                            mboolIsDisplayingInBase = False
                        Case 1
                            ' Choice 1 keeps the new cooling type and detaches the stage from its
                            ' cooling system by emptying the name.
                            mobjBaseEquip.CompressorStage(mintStageIndex).CoolingSystemName = ""
                    End Select

                ElseIf Not mobjCompressionController.IsCoolingTypeValidForCentralizedAftercooler(mobjBaseEquip.CompressorResults.CompressorStage(mintStageIndex), mintStageIndex, mobjBaseEquip.CentralizedAftercoolerName) Then
                    ' Same pattern for the aftercooler: 0 restores the old cooling type, and 1
                    ' keeps it and empties the equipment-wide CentralizedAftercoolerName.
                    Select Case mobjCompressionController.ShowCoolingTypeWarningBoxForCentralizedAftercooler(mobjBaseEquip.CompressorResults.CompressorStage(mintStageIndex), mobjBaseEquip.CentralizedAftercoolerName)
                        Case 0
                            mobjBaseEquip.CompressorStage(mintStageIndex).CoolingType = Parser.ParseCompressorCooling(cooler_System)
                            mboolIsDisplayingInBase = True
                            cboBaseCoolingType.SelectedItem = cooler_System
                            mboolIsDisplayingInBase = False
                        Case 1
                            mobjBaseEquip.CentralizedAftercoolerName = ""

                    End Select
                End If
                ' Runs whether or not a warning was shown, pushing a Compressor built from the
                ' edited base equipment into mobjModelBase.
                mobjCompressionController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, False)
            ElseIf sender.Equals(cboBaseCoolingSystem) Then
                ' Combobox position maps to a stage through compressorCleList: for example,
                ' SelectedIndex 1 makes compressorCleList.Item(1) the stage for every name written
                ' below.
                mintStageIndex = compressorCleList.Item(cboCoolerStage.SelectedIndex)
                ' SelectedItem is matched against the None and New captions in the current
                ' language, and any other entry is taken as an existing cooling-system name.
                Select Case cboBaseCoolingSystem.SelectedItem

                    Case ResourcesUtil.GetString(NONE_CAPTION, LanguageSelection.Current)
                        ' The name is cleared in both stage collections, so the results stage and
                        ' the stage stay equal.
                        mobjBaseEquip.CompressorResults.CompressorStage(mintStageIndex).CoolingSystemName = ""
                        mobjBaseEquip.CompressorStage(mintStageIndex).CoolingSystemName = ""

                    Case ResourcesUtil.GetString(NEW_CAPTION, LanguageSelection.Current)
                        ' The returned structure supplies the new system's name and flags telling
                        ' which side it belongs to.
                        cboChangeStruct = mobjCompressionController.NewEquipment(BaseEquipmentType.COOLINGSYSTEM, False)
                        ' For an air-cooled stage, the new cooling system is switched to direct;
                        ' the last argument is False here and True in the proposed branch.
                        If mobjBaseEquip.CompressorResults.CompressorStage(mintStageIndex).CoolingType = Parser.enumCoolingType.Air Then
                            mobjCompressionController.SetCoolingSystemToDirect(cboChangeStruct.Name, False)
                        End If
                        ' The name is assigned only when the created structure reports IsBase;
                        ' otherwise the stage keeps its previous name.
                        If cboChangeStruct.IsBase Then
                            mobjBaseEquip.CompressorResults.CompressorStage(mintStageIndex).CoolingSystemName = cboChangeStruct.Name
                            mobjBaseEquip.CompressorStage(mintStageIndex).CoolingSystemName = cboChangeStruct.Name
                        End If

                    Case Else
                        ' For an existing entry, its combobox text becomes the name in both stage
                        ' collections.
                        mobjBaseEquip.CompressorResults.CompressorStage(mintStageIndex).CoolingSystemName = cboBaseCoolingSystem.Text
                        mobjBaseEquip.CompressorStage(mintStageIndex).CoolingSystemName = cboBaseCoolingSystem.Text
                End Select
                ' The model is updated after all three cases, including a New creation that
                ' assigned no name.
                mobjCompressionController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, False)
            End If

            'validate combobox selection for both 
            mobjBaseEquip.ModulationStrategy = Parser.ParseModulationStrategy(cboBaseModulationStrategy.Text)
            ' Both values are reparsed from their comboboxes on every base call, whichever
            ' combobox raised it.
            mobjBaseEquip.CalculationMethod = Parser.ParseCalculationMethod(cboBaseCalculationMethod.Text)

        Else
            ' Proposed branch: the same sequence on mobjProposedEquip, checked against
            ' ModelProposed and pushed into mobjModelProposed. It still reads the cboBase
            ' comboboxes and the same display flag.
            Dim CompressorType As String = Parser.CompressorTypeToString(mobjProposedEquip.Type_Compressor)

            If sender.Equals(cboBaseCompressorType) Then
                mobjProposedEquip.Type_Compressor = Parser.ParseCompressorType(cboBaseCompressorType.Text)
                If Not mobjCompressionController.IsCompressorTypeValidForOilcooler(mobjProposedEquip) Then
                    ' The second argument is True here, where the base branch passes False.
                    Select Case mobjCompressionController.ShowCompressorTypeWarningBoxForCompressor(mobjProposedEquip, True)
                        Case 0
                            mobjProposedEquip.Type_Compressor = Parser.ParseCompressorType(CompressorType)
                            mboolIsDisplayingInBase = True
                            cboBaseCompressorType.SelectedItem = CompressorType
                            mboolIsDisplayingInBase = False
                        Case 1
                            ' As in the base branch, choice 1 sets stage -2's cooling-system name
                            ' to the localized None caption.
                            mobjProposedEquip.CompressorStage(-2).CoolingSystemName = ResourcesUtil.GetString(NONE_CAPTION, LanguageSelection.Current)
                    End Select
                End If
            End If

            Dim cboChangeStruct As CustomControl.StructInput = Nothing
            If sender.Equals(cboCoolerStage) Then
                selectedCooler = cboCoolerStage.SelectedIndex
            End If

            Dim objStage As Object = mobjProposedEquip.CompressorResults.CompressorStage(mintStageIndex)
            Dim cooler_System As String = Parser.CompressorCoolingToString(objStage.CoolingType)
            ' The cooling type is overwritten from the combobox for every sender before any
            ' validation, as on the base side.
            objStage.CoolingType = Parser.ParseCompressorCooling(cboBaseCoolingType.Text)
            If sender.Equals(cboBaseCoolingType) Then
                ' Validated against the controller's ModelProposed instead of ModelBase.
                If Not mobjCompressionController.IsCoolingTypeValidForCoolingSystem(objStage, mobjCompressionController.ModelProposed) Then
                    Select Case mobjCompressionController.ShowCoolingTypeWarningBoxForCoolingSystem(objStage, mintStageIndex)
                        Case 0

                            mobjProposedEquip.CompressorStage(mintStageIndex).CoolingType = Parser.ParseCompressorCooling(cooler_System)
                            mboolIsDisplayingInBase = True
                            cboBaseCoolingType.SelectedItem = cooler_System
                            mboolIsDisplayingInBase = False


                        Case 1
                            mobjProposedEquip.CompressorStage(mintStageIndex).CoolingSystemName = ""
                    End Select
                ElseIf Not mobjCompressionController.IsCoolingTypeValidForCentralizedAftercooler(mobjProposedEquip.CompressorResults.CompressorStage(mintStageIndex), mintStageIndex, mobjProposedEquip.CentralizedAftercoolerName) Then
                    ' Choice 0 restores the saved cooling type, and 1 empties the proposed
                    ' equipment's CentralizedAftercoolerName.
                    Select Case mobjCompressionController.ShowCoolingTypeWarningBoxForCentralizedAftercooler(mobjProposedEquip.CompressorResults.CompressorStage(mintStageIndex), mobjProposedEquip.CentralizedAftercoolerName)
                        Case 0
                            mobjProposedEquip.CompressorStage(mintStageIndex).CoolingType = Parser.ParseCompressorCooling(cooler_System)
                            mboolIsDisplayingInBase = True
                            cboBaseCoolingType.SelectedItem = cooler_System
                            mboolIsDisplayingInBase = False

                        Case 1
                            mobjProposedEquip.CentralizedAftercoolerName = ""


                    End Select
                End If

                ' Pushes a Compressor built from the proposed equipment into mobjModelProposed.
                mobjCompressionController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, False)
            ElseIf sender.Equals(cboBaseCoolingSystem) Then
                ' Same mapping from combobox position to stage index through compressorCleList as
                ' in the base branch.
                mintStageIndex = compressorCleList.Item(cboCoolerStage.SelectedIndex)
                Select Case cboBaseCoolingSystem.SelectedItem

                    Case ResourcesUtil.GetString(NONE_CAPTION, LanguageSelection.Current)
                        mobjProposedEquip.CompressorResults.CompressorStage(mintStageIndex).CoolingSystemName = ""
                        mobjProposedEquip.CompressorStage(mintStageIndex).CoolingSystemName = ""

                    Case ResourcesUtil.GetString(NEW_CAPTION, LanguageSelection.Current)
                        cboChangeStruct = mobjCompressionController.NewEquipment(BaseEquipmentType.COOLINGSYSTEM, False)
                        If mobjProposedEquip.CompressorResults.CompressorStage(mintStageIndex).CoolingType = Parser.enumCoolingType.Air Then
                            mobjCompressionController.SetCoolingSystemToDirect(cboChangeStruct.Name, True)
                        End If
                        ' On this side, the new name is taken only when the created structure
                        ' reports IsProposed.
                        If cboChangeStruct.IsProposed Then
                            mobjProposedEquip.CompressorResults.CompressorStage(mintStageIndex).CoolingSystemName = cboChangeStruct.Name
                            mobjProposedEquip.CompressorStage(mintStageIndex).CoolingSystemName = cboChangeStruct.Name
                        End If

                    Case Else
                        mobjProposedEquip.CompressorResults.CompressorStage(mintStageIndex).CoolingSystemName = cboBaseCoolingSystem.Text
                        mobjProposedEquip.CompressorStage(mintStageIndex).CoolingSystemName = cboBaseCoolingSystem.Text
                End Select
                ' Runs after any of the three cooling-system cases, whether or not a name was
                ' assigned.
                mobjCompressionController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, False)
            End If
            'validate combobox selection for both
            mobjProposedEquip.ModulationStrategy = Parser.ParseModulationStrategy(cboBaseModulationStrategy.Text)
            ' Reparsed on every proposed call, whichever combobox raised it.
            mobjProposedEquip.CalculationMethod = Parser.ParseCalculationMethod(cboBaseCalculationMethod.Text)

        End If
    End Sub
End Class
