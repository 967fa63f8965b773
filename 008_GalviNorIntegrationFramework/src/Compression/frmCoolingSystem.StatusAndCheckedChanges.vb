' Keeps the base and proposed cooling-system objects (mobjBaseEquip, mobjProposedEquip) in step
' with what the user does on the form. The direct or indirect heat-recovery choice is checked
' against air cooling, and a confirmation dialog can revert it or unlink equipment.
' UpdateControlsStatus sets visibility and enabled state from each equipment's IsFieldVisible,
' stream names and heat-recovery mode. Unit handlers record the chosen unit in the controller's
' UnitManager under the COOLINGSYSTEM type and a field key, and two of them also re-express stored
' values and push updates. Compressor-list check handlers validate each new link through
' mobjCompressionController dialogs, commit it, refresh results and reload the list, keeping
' mboolListIsHaveBeenChanged True in the meantime.
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Units

Namespace Compression
    Partial Public Class frmCoolingSystem
        Inherits GalviNor.Integration.Framework.BaseFramework.View.AUtilityEquipmentForm
        Implements ICompressionForm

        ''' <summary>
        ''' Copies the heat-recovery radio button of one side (base when IsProposed is False) into
        ''' its equipment. When that leaves indirect recovery combined with air cooling, it asks the
        ''' user through ShowIndirectAndAirWarning. A return of 0 switches both the radio button and
        ''' the equipment back to direct recovery. A return of 1 keeps indirect recovery and unlinks
        ''' every equipment of this cooling system. Any other return keeps indirect recovery and
        ''' leaves the links in place.
        ''' </summary>
        Private Sub ValidateDirectIndirectHeatRecovery(ByVal IsProposed As Boolean)
            If Not IsProposed Then
                mobjBaseEquip.IsDirectHeatRecovery = rbBaseDirectHeatRecovery.Checked
                ' And evaluates both operands, so CoolingSystemResults is read even when direct
                ' recovery is selected and must not be Nothing here.
                If Not mobjBaseEquip.IsDirectHeatRecovery And mobjBaseEquip.CoolingSystemResults.CoolingType = BaseFramework.Parser.enumCoolingType.Air Then
                    Select Case mobjCompressionController.ShowIndirectAndAirWarning()
                        Case 0
                            ' The radio button and the equipment flag are both reset, so the form
                            ' and the model agree on direct recovery after the user backs out.
                            rbBaseDirectHeatRecovery.Checked = True
                            mobjBaseEquip.IsDirectHeatRecovery = True
                        Case 1
                            ' The False argument marks the base side; the proposed branch passes
                            ' True for the same call.
                            mobjCompressionController.UnlinkEveryEquipmentsOf(mobjBaseEquip.Name, False)
                    End Select
                End If
            Else
                ' Mirrors the base branch exactly, but for the proposed radio button, the proposed
                ' equipment and the True side flag.
                mobjProposedEquip.IsDirectHeatRecovery = rbProposedDirectHeatRecovery.Checked
                If Not mobjProposedEquip.IsDirectHeatRecovery And mobjProposedEquip.CoolingSystemResults.CoolingType = BaseFramework.Parser.enumCoolingType.Air Then
                    Select Case mobjCompressionController.ShowIndirectAndAirWarning()
                        Case 0
                            rbProposedDirectHeatRecovery.Checked = True
                            mobjProposedEquip.IsDirectHeatRecovery = True
                        Case 1
                            mobjCompressionController.UnlinkEveryEquipmentsOf(mobjProposedEquip.Name, True)
                    End Select
                End If
            End If
        End Sub

        ''' <summary>
        ''' Validate which controls will be visibled in base and proposed
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub UpdateControlsStatus()
            ' A side whose equipment is Nothing keeps whatever visibility its controls already
            ' had, because none of them is touched here.
            If Not mobjBaseEquip Is Nothing Then
                ' Each textbox is shown only when the equipment reports the matching
                ' enumCoolingSystem field as visible, so the rules for which fields apply stay in
                ' the equipment and not in the form.
                tbBaseCoolingType.Visible = (mobjBaseEquip.IsFieldVisible(enumCoolingSystem.CoolingType))
                tbBaseCoolingWaterAirTemperature.Visible = (mobjBaseEquip.IsFieldVisible(enumCoolingSystem.CoolingWaterAirTemperature))
                tbBaseDeltaTHX.Visible = (mobjBaseEquip.IsFieldVisible(enumCoolingSystem.DeltaThx))
                tbBaseBuildingHeating.Visible = (mobjBaseEquip.IsFieldVisible(enumCoolingSystem.BuildingHeating))
                tbBaseCombustionAir.Visible = (mobjBaseEquip.IsFieldVisible(enumCoolingSystem.CombustionAir))
                UcBaseStreamLink.Visible = (mobjBaseEquip.IsFieldVisible(enumCoolingSystem.StreamName))

                ' Both branches give the second header of the intercooler, aftercooler and
                ' oilcooler lists the STR_TOUT resource string, so the caption is the same in
                ' either heat-recovery mode.
                If mobjBaseEquip.IsDirectHeatRecovery Then
                    ucBaseIntercoolerCompList.Header2Caption = ResourcesUtil.GetString(STR_TOUT)
                    ucBaseAftercoolerCompList.Header2Caption = ResourcesUtil.GetString(STR_TOUT)
                    ucBaseOilcoolerCompList.Header2Caption = ResourcesUtil.GetString(STR_TOUT)
                Else
                    ucBaseIntercoolerCompList.Header2Caption = ResourcesUtil.GetString(STR_TOUT)
                    ucBaseAftercoolerCompList.Header2Caption = ResourcesUtil.GetString(STR_TOUT)
                    ucBaseOilcoolerCompList.Header2Caption = ResourcesUtil.GetString(STR_TOUT)
                End If
            End If

            If Not mobjProposedEquip Is Nothing Then
                tbProposedCoolingType.Visible = (mobjProposedEquip.IsFieldVisible(enumCoolingSystem.CoolingType))
                tbProposedCoolingWaterAirTemperature.Visible = (mobjProposedEquip.IsFieldVisible(enumCoolingSystem.CoolingWaterAirTemperature))
                tbProposedDeltaTHX.Visible = (mobjProposedEquip.IsFieldVisible(enumCoolingSystem.DeltaThx))
                tbProposedBuildingHeating.Visible = (mobjProposedEquip.IsFieldVisible(enumCoolingSystem.BuildingHeating))
                tbProposedCombustionAir.Visible = (mobjProposedEquip.IsFieldVisible(enumCoolingSystem.CombustionAir))
                UcProposedStreamLink.Visible = (mobjProposedEquip.IsFieldVisible(enumCoolingSystem.StreamName))

                ' The heat-exchanger definition button is enabled only when the proposed equipment
                ' uses the NTU method and a base equipment exists. The stream-name and
                ' heat-recovery checks below can still turn it off again.
                If mobjProposedEquip.UseNTUMethod And Not mobjBaseEquip Is Nothing Then
                    cmdHxDefinition.Enabled = True
                Else
                    cmdHxDefinition.Enabled = False
                End If

                If mobjProposedEquip.IsDirectHeatRecovery Then
                    ucProposedIntercoolerCompList.Header2Caption = ResourcesUtil.GetString(STR_TOUT)
                    ucProposedAftercoolerCompList.Header2Caption = ResourcesUtil.GetString(STR_TOUT)
                    ucProposedOilcoolerCompList.Header2Caption = ResourcesUtil.GetString(STR_TOUT)
                Else
                    ucProposedIntercoolerCompList.Header2Caption = ResourcesUtil.GetString(STR_TOUT)
                    ucProposedAftercoolerCompList.Header2Caption = ResourcesUtil.GetString(STR_TOUT)
                    ucProposedOilcoolerCompList.Header2Caption = ResourcesUtil.GetString(STR_TOUT)
                End If
            End If

            ' Read left to right: if the base equipment is missing or has an empty stream name, or
            ' the proposed equipment is missing or has an empty stream name, both reuse controls
            ' are disabled. For example, base stream "S1" with an empty proposed stream name
            ' disables them. OrElse skips the proposed StreamName when the proposed equipment is
            ' Nothing.
            If ((mobjBaseEquip Is Nothing OrElse String.IsNullOrEmpty(mobjBaseEquip.StreamName)) Or _
                          mobjProposedEquip Is Nothing OrElse String.IsNullOrEmpty(mobjProposedEquip.StreamName)) Then
                cbDefineHxToBeReuse.Enabled = False
                ' This overrides the NTU-based enabling above, so the button stays off whenever
                ' either side has no stream to exchange heat with.
                cmdHxDefinition.Enabled = False
            ElseIf Not mobjBaseEquip Is Nothing And Not mobjProposedEquip Is Nothing AndAlso _
                    Not mobjBaseEquip.IsDirectHeatRecovery.Equals(mobjProposedEquip.IsDirectHeatRecovery) Then
                cbDefineHxToBeReuse.Enabled = False
                cmdHxDefinition.Enabled = False
            Else
                ' Only the checkbox is enabled here, and cmdHxDefinition keeps the state chosen by
                ' the NTU test above.
                cbDefineHxToBeReuse.Enabled = True
            End If

            'Mise à jour de la visibility pour les panels
            If Not mobjBaseEquip Is Nothing And Not mobjProposedEquip Is Nothing Then
                ' A panel stays visible when either side shows the field, so a row is hidden only
                ' when neither base nor proposed needs it. The panels are updated only when both
                ' equipments exist.
                PanelCoolingType.Visible = (mobjBaseEquip.IsFieldVisible(enumCoolingSystem.CoolingType) Or mobjProposedEquip.IsFieldVisible(enumCoolingSystem.CoolingType))
                PanelCoolingWaterAirTemperature.Visible = (mobjBaseEquip.IsFieldVisible(enumCoolingSystem.CoolingWaterAirTemperature) Or mobjProposedEquip.IsFieldVisible(enumCoolingSystem.CoolingWaterAirTemperature))
                PanelDTMin.Visible = (mobjBaseEquip.IsFieldVisible(enumCoolingSystem.DeltaThx) Or mobjProposedEquip.IsFieldVisible(enumCoolingSystem.DeltaThx))
                PanelBuildingHeating.Visible = (mobjBaseEquip.IsFieldVisible(enumCoolingSystem.BuildingHeating) Or mobjProposedEquip.IsFieldVisible(enumCoolingSystem.BuildingHeating))
                PanelCombustionAir.Visible = (mobjBaseEquip.IsFieldVisible(enumCoolingSystem.CombustionAir) Or mobjProposedEquip.IsFieldVisible(enumCoolingSystem.CombustionAir))
                PanelStreamName.Visible = (mobjBaseEquip.IsFieldVisible(enumCoolingSystem.StreamName) Or mobjProposedEquip.IsFieldVisible(enumCoolingSystem.StreamName))
            End If
        End Sub

        ''' <summary>
        ''' Runs when the unit combo of the cooling water or air temperature changes. It returns at
        ''' once while either side is being displayed, so unit changes made while the form is being
        ''' filled do not rewrite equipment values or trigger updates.
        ''' </summary>
        Private Sub CoolingWaterAirTemperatureUnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            If mboolIsDisplayingInBase Then Return
            If mboolIsDisplayingInProposed Then Return

            ' CType turns an empty selection into Nothing, and it fails on an item that is not an
            ' AUnit.
            Dim lobjSelectedUnit As AUnit = CType(UcCoolCoolingWaterAirTemperature.ComboBox1.SelectedItem, AUnit)

            If lobjSelectedUnit Is Nothing Then
                ' With nothing selected, the Temperature base unit is used, so the UnitManager
                ' always receives a unit.
                lobjSelectedUnit = Temperature.Unit.BaseUnit
            End If

            ' The unit is recorded before the values are converted, so later reads for this field
            ' through the UnitManager use the new unit.
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.CoolingWaterAirTemperature, lobjSelectedUnit)

            If Not mobjBaseEquip Is Nothing Then
                ' The stored temperature is rebuilt from its value read in the selected unit and
                ' tagged with that unit, so it is expressed in the new unit. A CoolingSystem built
                ' from the equipment with True is then sent to UpdateEquipment against the base
                ' model.
                mobjBaseEquip.CoolingWaterAirTemp = New Temperature(mobjBaseEquip.CoolingWaterAirTemp.Value(lobjSelectedUnit), CType(lobjSelectedUnit, Temperature.Unit))
                mobjController.UpdateEquipment(New CoolingSystem(mobjBaseEquip, True), mobjModelBase, True)
            End If

            If Not mobjProposedEquip Is Nothing Then
                ' Same conversion and update for the proposed equipment, sent against the proposed
                ' model.
                mobjProposedEquip.CoolingWaterAirTemp = New Temperature(mobjProposedEquip.CoolingWaterAirTemp.Value(lobjSelectedUnit), CType(lobjSelectedUnit, Temperature.Unit))
                mobjController.UpdateEquipment(New CoolingSystem(mobjProposedEquip, True), mobjModelProposed, True)
            End If

            ' Redraws the form once after both sides are updated, so the converted values appear
            ' in the new unit.
            RefreshForm()
        End Sub

        ''' <summary>
        ''' Same flow as the cooling-water temperature handler, but for the heat-exchanger
        ''' temperature difference. It uses DeltaTemperature, whose base unit is the fallback, and
        ''' the DeltaThx key.
        ''' </summary>
        Private Sub DeltaTHXUnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            If mboolIsDisplayingInBase Then Return
            If mboolIsDisplayingInProposed Then Return

            Dim lobjSelectedUnit As AUnit = CType(UcCoolDeltaTHX.ComboBox1.SelectedItem, AUnit)

            If lobjSelectedUnit Is Nothing Then
                lobjSelectedUnit = DeltaTemperature.Unit.BaseUnit
            End If
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.DeltaThx, lobjSelectedUnit)

            If Not mobjBaseEquip Is Nothing Then
                ' Converts the base DeltaTHX into the selected unit before the base model is
                ' updated.
                mobjBaseEquip.DeltaTHX = New DeltaTemperature(mobjBaseEquip.DeltaTHX.Value(lobjSelectedUnit), CType(lobjSelectedUnit, DeltaTemperature.Unit))
                mobjController.UpdateEquipment(New CoolingSystem(mobjBaseEquip, True), mobjModelBase, True)
            End If

            If Not mobjProposedEquip Is Nothing Then
                mobjProposedEquip.DeltaTHX = New DeltaTemperature(mobjProposedEquip.DeltaTHX.Value(lobjSelectedUnit), CType(lobjSelectedUnit, DeltaTemperature.Unit))
                mobjController.UpdateEquipment(New CoolingSystem(mobjProposedEquip, True), mobjModelProposed, True)
            End If

            RefreshForm()
        End Sub

        ''' <summary>
        ''' There is no displaying guard and no equipment update here. The chosen unit, or Celsius
        ''' when nothing is selected, is stored and applied to the base and proposed intercooler
        ''' lists, so both lists show temperatures in the same unit.
        ''' </summary>
        Private Sub IntercoolerAssociatedUnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim lobjSelectedUnit As AUnit = CType(UcCoolIntercoolerAssociated.ComboBox1.SelectedItem, AUnit)

            If lobjSelectedUnit Is Nothing Then
                lobjSelectedUnit = Temperature.Unit.Celsius
            End If

            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.IntercoolerAssociated, lobjSelectedUnit)
            ' Only the display unit of the lists changes here; the linked equipment itself is not
            ' modified.
            ucBaseIntercoolerCompList.TemperatureUnit = lobjSelectedUnit
            ucProposedIntercoolerCompList.TemperatureUnit = lobjSelectedUnit
        End Sub

        ''' <summary>
        ''' Same pattern as the intercooler handler, applied to the aftercooler key and to both
        ''' aftercooler lists, with Celsius as the fallback.
        ''' </summary>
        Private Sub AftercoolerAssociatedUnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim lobjSelectedUnit As AUnit = CType(UcCoolAftercoolerAssociated.ComboBox1.SelectedItem, AUnit)
            If lobjSelectedUnit Is Nothing Then
                lobjSelectedUnit = Temperature.Unit.Celsius
            End If
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.AftercoolerAssociated, lobjSelectedUnit)
            ucBaseAftercoolerCompList.TemperatureUnit = lobjSelectedUnit
            ucProposedAftercoolerCompList.TemperatureUnit = lobjSelectedUnit
        End Sub

        ''' <summary>
        ''' Same pattern again for the oilcooler key and the two oilcooler lists, with Celsius as
        ''' the fallback.
        ''' </summary>
        Private Sub OilcoolerAssociatedUnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim lobjSelectedUnit As AUnit = CType(UcCoolOilcoolerAssociated.ComboBox1.SelectedItem, AUnit)
            If lobjSelectedUnit Is Nothing Then
                lobjSelectedUnit = Temperature.Unit.Celsius
            End If
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.OilcoolerAssociated, lobjSelectedUnit)
            ucBaseOilcoolerCompList.TemperatureUnit = lobjSelectedUnit
            ucProposedOilcoolerCompList.TemperatureUnit = lobjSelectedUnit
        End Sub

        ''' <summary>
        ''' This handler and those below have the (Unit, Tag) signature. They only record the unit
        ''' for one enumCoolingSystem key in the UnitManager, ignore Tag, and convert no stored
        ''' values.
        ''' </summary>
        Private Sub EnergyAvailableUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.EnergyAvailable, Unit)
        End Sub

        Private Sub InitialCompressedAirTemperatureUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.InitialCompressedAirTemperature, Unit)
        End Sub

        Private Sub FinalCompressedAirTemperatureUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.FinalCompressedAirTemperature, Unit)
        End Sub

        Private Sub InitialCoolingWaterAirTemperatureUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.InitialCoolingWaterAirTemperature, Unit)
        End Sub

        ''' <summary>
        ''' Flow rates are recorded the same way as temperatures, since SetUnitFor takes any AUnit
        ''' for the given key.
        ''' </summary>
        Private Sub AirFlowRateUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.AirFlowRate, Unit)
        End Sub

        Private Sub InitialOilTemperatureUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.InitialOilTemperature, Unit)
        End Sub

        Private Sub OilReturnTemperatureUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.OilReturnTemperature, Unit)
        End Sub

        Private Sub OilFlowRateUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.OilFlowRate, Unit)
        End Sub

        Private Sub HeatRecoveredUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.HeatRecovered, Unit)
        End Sub

        Private Sub RemainingEnergyAvailableUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.RemainingEnergyAvailable, Unit)
        End Sub

        Private Sub InletCoolingWaterAirTemperatureUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.InletCoolingWaterAirTemperature, Unit)
        End Sub

        Private Sub OutletCoolingWaterAirTemperatureUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.OutletCoolingWaterAirTemperature, Unit)
        End Sub

        Private Sub CoolingWaterAirFlowRateUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.CoolingWaterAirFlowRate, Unit)
        End Sub

        ''' <summary>
        ''' The process-stream inlet, outlet and flow-rate handlers each record their unit under
        ''' their own key, which keeps each field's unit independent.
        ''' </summary>
        Private Sub ProcessStreamInletTemperatureUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.ProcessStreamInletTemperature, Unit)
        End Sub

        Private Sub ProcessStreamOutletTemperatureUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.ProcessStreamOutletTemperature, Unit)
        End Sub

        Private Sub ProcessStreamFlowRateUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.ProcessStreamFlowRate, Unit)
        End Sub
        Private Sub TmaxProcessStreamUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
            ' This handler stores its unit under the MaxProcessStreamTemp key.
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.MaxProcessStreamTemp, Unit)
        End Sub

        Private Sub LMTDInHeatExchangerUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
            ' Records the unit for the log-mean temperature difference field of the heat
            ' exchanger.
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.LMTDInHeatExchanger, Unit)
        End Sub

        Private Sub ByPassFlowRateUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
            ' Records the unit for the bypass flow rate field.
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.ByPassFlowRate, Unit)
        End Sub
        Private Sub EquipmentNotRequiredUnitChanged(ByVal Unit As GalviNor.Units.AUnit, ByVal Tag As Integer)
            ' Records the unit for the EquipmentNotRequired key, which follows the same one-line
            ' pattern as the other fields.
            mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.EquipmentNotRequired, Unit)
        End Sub


        ''' <summary>
        ''' Handles checking or unchecking an item in the base aftercooler list. The item is looked
        ''' up by name in the base room's equipment. A compressed-air compressor links through
        ''' CompressorLinkChanged as an AFTERCOOLER, and a centralized aftercooler links through
        ''' CentralizedAftercoolerLinkChanged. Other equipment types commit nothing but still
        ''' refresh. Validation runs only when an item is checked; unchecking is committed directly.
        ''' </summary>
        Private Sub BaseAftercooler_CompressorCheckedChanged(ByVal ItemName As String, ByVal isChecked As Boolean)
            Dim lobjTmpEquip As BaseFramework.BaseEquipment = mobjModelBase.Room.Equipments.Find(ItemName)
            Dim lintReturnVal As Integer = -1

            ' An unknown name leaves at once, before the change flag is set, so nothing is
            ' committed or refreshed.
            If lobjTmpEquip Is Nothing Then Exit Sub

            ' Stays True while the link and the results are being updated, and is cleared just
            ' before the list is reloaded.
            mboolListIsHaveBeenChanged = True
            Select Case lobjTmpEquip.EquipmentType
                Case BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR
                    If isChecked = True Then
                        'Si le compresseur n a as déjà un refroidisseur ayant lamême nature que lerefroidisseur
                        'du systeme de refroidissment et que le syteme de refroidissement ne possède aucun compresseur de même nature
                        If Not mobjCompressionController.IsCoolingSystemValid(mobjBaseEquip, BaseFramework.BaseEquipmentType.AFTERCOOLER, ItemName, False) Then
                            lintReturnVal = mobjCompressionController.ShowIndirectAndAirWarning(ItemName, BaseFramework.BaseEquipmentType.AFTERCOOLER, False)

                            If lintReturnVal = BaseFramework.Parser.enumUserActionAftercoolerLinkAnswer.NO Then
                                'Annulation
                                isChecked = False
                            End If

                        Else
                            'Tout va bien, on fait rien
                            'on verifie si la nature de l'aftercooler est valide 
                            If Not mobjCompressionController.IsAftercoolerCoolingTypeValid(mobjBaseEquip, ItemName, False) Then
                                lintReturnVal = mobjCompressionController.ShowAftercoolerCoolingTypeForAftercooler(ItemName, False)
                                If lintReturnVal = BaseFramework.Parser.enumUserActionAftercoolerLinkAnswer.NO Then
                                    'Annulation
                                    isChecked = False
                                End If
                            End If
                        End If
                    End If

                    ' The possibly reset isChecked is committed, so a cancelled check is stored as
                    ' unlinked.
                    mobjCompressionController.CompressorLinkChanged(ItemName, mobjBaseEquip.Name, isChecked, False, BaseFramework.BaseEquipmentType.AFTERCOOLER)

                ' Centralized aftercoolers go through the same two-stage validation, using their
                ' own cooling-type check and dialog.
                Case BaseFramework.BaseEquipmentType.CENTRALIZEDAFTERCOOLER
                    If isChecked = True Then
                        'Si le compresseur n a as déjà un refroidisseur ayant lamême nature que lerefroidisseur
                        'du systeme de refroidissment et que le syteme de refroidissement ne possède aucun compresseur de même nature
                        If Not mobjCompressionController.IsCoolingSystemValid(mobjBaseEquip, BaseFramework.BaseEquipmentType.CENTRALIZEDAFTERCOOLER, ItemName, False) Then
                            lintReturnVal = mobjCompressionController.ShowIndirectAndAirWarning(ItemName, BaseFramework.BaseEquipmentType.CENTRALIZEDAFTERCOOLER, False)

                            If lintReturnVal = BaseFramework.Parser.enumUserActionAftercoolerLinkAnswer.NO Then
                                'Annulation
                                isChecked = False
                            End If

                        Else
                            'Tout va bien, on fait rien
                            'on verifie si la nature de l'aftercooler est valide 
                            If Not mobjCompressionController.IsCentralizedAftercoolerCoolingTypeValid(mobjBaseEquip, ItemName, False) Then
                                lintReturnVal = mobjCompressionController.ShowCoolingSystem_CoolingTypeForCentralizedAftercooler(ItemName, False)
                                If lintReturnVal = BaseFramework.Parser.enumUserActionAftercoolerLinkAnswer.NO Then
                                    'Annulation
                                    isChecked = False
                                End If
                            End If
                        End If
                    End If

                    mobjCompressionController.CentralizedAftercoolerLinkChanged(ItemName, mobjBaseEquip.Name, isChecked, False)
            End Select

            ' Results are recalculated after the link change and before the flag is cleared. Then
            ' the list is reloaded from the model, so an item whose check was cancelled appears
            ' unchecked again.
            RefreshPotentialResults()
            RefreshHeatRecoveryResults()
            mboolListIsHaveBeenChanged = False
            RefreshBaseAftercooler_CompressorsList()
        End Sub
        ''' <summary>
        ''' Proposed-side twin of the base aftercooler handler. It looks the item up in the proposed
        ''' room, validates against mobjProposedEquip, and passes True as the side flag to every
        ''' controller call.
        ''' </summary>
        Private Sub ProposedAftercooler_CompressorCheckedChanged(ByVal ItemName As String, ByVal isChecked As Boolean)
            Dim lobjTmpEquip As BaseFramework.BaseEquipment = mobjModelProposed.Room.Equipments.Find(ItemName)
            Dim lintReturnVal As Integer = -1

            ' As on the base side, an unknown name returns before the flag is set, so nothing is
            ' committed or refreshed.
            If lobjTmpEquip Is Nothing Then Exit Sub

            mboolListIsHaveBeenChanged = True
            Select Case lobjTmpEquip.EquipmentType
                Case BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR
                    If isChecked = True Then
                        'Si le compresseur n a as déjà un refroidisseur ayant lamême nature que lerefroidisseur
                        'du systeme de refroidissment et que le syteme de refroidissement ne possède aucun compresseur de même nature
                        If Not mobjCompressionController.IsCoolingSystemValid(mobjProposedEquip, BaseFramework.BaseEquipmentType.AFTERCOOLER, ItemName, True) Then
                            lintReturnVal = mobjCompressionController.ShowIndirectAndAirWarning(ItemName, BaseFramework.BaseEquipmentType.AFTERCOOLER, True)
                            If lintReturnVal = BaseFramework.Parser.enumUserActionAftercoolerLinkAnswer.NO Then
                                'Annulation
                                isChecked = False
                            End If

                        Else
                            'Tout va bien, on fait rien
                            'on verifie si la nature de l'aftercooler est valide 
                            If Not mobjCompressionController.IsAftercoolerCoolingTypeValid(mobjProposedEquip, ItemName, True) Then
                                lintReturnVal = mobjCompressionController.ShowAftercoolerCoolingTypeForAftercooler(ItemName, True)
                                If lintReturnVal = BaseFramework.Parser.enumUserActionAftercoolerLinkAnswer.NO Then
                                    'Annulation
                                    isChecked = False
                                End If
                            End If
                        End If
                    End If

                    ' Commits the compressor link for the proposed side, unchecked if the user
                    ' answered NO.
                    mobjCompressionController.CompressorLinkChanged(ItemName, mobjProposedEquip.Name, isChecked, True, BaseFramework.BaseEquipmentType.AFTERCOOLER)
                ' The centralized-aftercooler case uses the same cooling-system test first and the
                ' cooling-type test second.
                Case BaseFramework.BaseEquipmentType.CENTRALIZEDAFTERCOOLER

                    If isChecked = True Then
                        'Si le compresseur n a as déjà un refroidisseur ayant lamême nature que lerefroidisseur
                        'du systeme de refroidissment et que le syteme de refroidissement ne possède aucun compresseur de même nature
                        If Not mobjCompressionController.IsCoolingSystemValid(mobjProposedEquip, BaseFramework.BaseEquipmentType.CENTRALIZEDAFTERCOOLER, ItemName, True) Then
                            lintReturnVal = mobjCompressionController.ShowIndirectAndAirWarning(ItemName, BaseFramework.BaseEquipmentType.CENTRALIZEDAFTERCOOLER, True)

                            If lintReturnVal = BaseFramework.Parser.enumUserActionAftercoolerLinkAnswer.NO Then
                                'Annulation
                                isChecked = False
                            End If

                        Else
                            'Tout va bien, on fait rien
                            'on verifie si la nature de l'aftercooler est valide 
                            If Not mobjCompressionController.IsCentralizedAftercoolerCoolingTypeValid(mobjProposedEquip, ItemName, True) Then
                                lintReturnVal = mobjCompressionController.ShowCoolingSystem_CoolingTypeForCentralizedAftercooler(ItemName, True)
                                If lintReturnVal = BaseFramework.Parser.enumUserActionAftercoolerLinkAnswer.NO Then
                                    'Annulation
                                    isChecked = False
                                End If
                            End If
                        End If
                    End If

                    ' Commits the centralized link for the proposed side before the results and
                    ' the list are refreshed.
                    mobjCompressionController.CentralizedAftercoolerLinkChanged(ItemName, mobjProposedEquip.Name, isChecked, True)
            End Select

            RefreshPotentialResults()
            RefreshHeatRecoveryResults()
            mboolListIsHaveBeenChanged = False
            RefreshProposedAftercooler_CompressorsList()
        End Sub

        ''' <summary>
        ''' Handles a check change in the base oilcooler list. No room lookup is done, so the name
        ''' goes straight to the controller. When the item is checked, the compressor type is
        ''' validated first, then the cooling system, then the oilcooler's cooling type. At most one
        ''' of the three dialogs is shown.
        ''' </summary>
        Private Sub BaseOilcooler_CompressorCheckedChanged(ByVal ItemName As String, ByVal isChecked As Boolean)
            Dim lintReturnVal As Integer = -1

            mboolListIsHaveBeenChanged = True
            If isChecked = True Then
                'si le compresetru est valide pour le refroidisseur d'huile
                If Not mobjCompressionController.IsCompressorTypeValidForOilcooler(ItemName, False) Then
                    lintReturnVal = mobjCompressionController.ShowCompressorTypeWarningBoxForOilcooler(ItemName, mobjBaseEquip.CoolingSystemResults.CoolingType, False)
                Else
                    'Si le compresseur ajouté possède déja un refroidisseur du base cooling type
                    If Not mobjCompressionController.IsCoolingSystemValid(mobjBaseEquip, BaseFramework.BaseEquipmentType.OILCOOLERCOMPRESSEDAIR, ItemName, False) Then
                        ' Reached only for a valid compressor type. A NO answer cancels the link.
                        lintReturnVal = mobjCompressionController.ShowIndirectAndAirWarning(ItemName, BaseFramework.BaseEquipmentType.OILCOOLERCOMPRESSEDAIR, False)
                        If lintReturnVal = BaseFramework.Parser.enumUserActionAftercoolerLinkAnswer.NO Then
                            'Annulation
                            isChecked = False
                        End If
                    Else
                        'Tout va bien, on fait rien
                        'on verifie si la nature de l'oilcooler est valide 
                        If Not mobjCompressionController.IsOilcoolerCoolingTypeValid(mobjBaseEquip, ItemName, False) Then
                            ' Reached when the cooling system is acceptable but the oilcooler's
                            ' cooling type is not.
                            lintReturnVal = mobjCompressionController.ShowOilcoolerCoolingTypeForOilcooler(ItemName, False)
                            If lintReturnVal = BaseFramework.Parser.enumUserActionAftercoolerLinkAnswer.NO Then
                                'Annulation
                                isChecked = False
                            End If
                        End If
                    End If
                End If
            End If

            'Un lintReturnVal = 0, veut dire que la methode associé au boutton no va etre lancé
            If lintReturnVal = 0 Then
                ' The zero test applies to whichever dialog ran last, including the
                ' compressor-type warning. Because lintReturnVal starts at -1, an unchecked item
                ' or a check that needed no dialog is never cancelled here.
                isChecked = False
            End If

            ' The link is always committed, checked or not, with OILCOOLERCOMPRESSEDAIR as the
            ' cooler type, before the results and the list are refreshed.
            mobjCompressionController.CompressorLinkChanged(ItemName, mobjBaseEquip.Name, isChecked, False, BaseFramework.BaseEquipmentType.OILCOOLERCOMPRESSEDAIR)
            RefreshPotentialResults()
            RefreshHeatRecoveryResults()
            mboolListIsHaveBeenChanged = False
            RefreshBaseOilcooler_CompressorsList()
        End Sub
        ''' <summary>
        ''' Proposed-side twin of the base oilcooler handler. It uses mobjProposedEquip, its cooling
        ''' type, and True as the side flag throughout.
        ''' </summary>
        Private Sub ProposedOilcooler_CompressorCheckedChanged(ByVal ItemName As String, ByVal isChecked As Boolean)
            Dim lintReturnVal As Integer = -1

            mboolListIsHaveBeenChanged = True
            If isChecked = True Then
                'si le compresetru est valide pour le refroidisseur d'huile
                If Not mobjCompressionController.IsCompressorTypeValidForOilcooler(ItemName, True) Then
                    ' The proposed cooling type goes into the compressor-type warning, and
                    ' cancellation is left to the zero test below.
                    lintReturnVal = mobjCompressionController.ShowCompressorTypeWarningBoxForOilcooler(ItemName, mobjProposedEquip.CoolingSystemResults.CoolingType, True)
                Else
                    'Si le compresseur ajouté possède déja un refroidisseur du base cooling type
                    If Not mobjCompressionController.IsCoolingSystemValid(mobjProposedEquip, BaseFramework.BaseEquipmentType.OILCOOLERCOMPRESSEDAIR, ItemName, True) Then
                        lintReturnVal = mobjCompressionController.ShowIndirectAndAirWarning(ItemName, BaseFramework.BaseEquipmentType.OILCOOLERCOMPRESSEDAIR, True)
                        If lintReturnVal = BaseFramework.Parser.enumUserActionAftercoolerLinkAnswer.NO Then
                            'Annulation
                            isChecked = False
                        End If
                    Else
                        'Tout va bien, on fait rien
                        'on verifie si la nature de l'oilcooler est valide 
                        If Not mobjCompressionController.IsOilcoolerCoolingTypeValid(mobjProposedEquip, ItemName, True) Then
                            lintReturnVal = mobjCompressionController.ShowOilcoolerCoolingTypeForOilcooler(ItemName, True)
                            If lintReturnVal = BaseFramework.Parser.enumUserActionAftercoolerLinkAnswer.NO Then
                                'Annulation
                                isChecked = False
                            End If
                        End If
                    End If

                End If
            End If


            ' As on the base side, a zero return from any dialog commits the link as unchecked.
            If lintReturnVal = 0 Then
                isChecked = False
            End If

            ' Commits the proposed oilcooler link and then refreshes results and the proposed list
            ' in the same order as the base side.
            mobjCompressionController.CompressorLinkChanged(ItemName, mobjProposedEquip.Name, isChecked, True, BaseFramework.BaseEquipmentType.OILCOOLERCOMPRESSEDAIR)
            RefreshPotentialResults()
            RefreshHeatRecoveryResults()
            mboolListIsHaveBeenChanged = False
            RefreshProposedOilcooler_CompressorsList()
        End Sub

        ''' <summary>
        ''' Handles a check change in the base intercooler list. There is no room lookup and no
        ''' compressor-type test. The cooling system is validated first and the intercooler's
        ''' cooling type second, and only a NO answer cancels. There is no zero test, so the commit
        ''' takes isChecked as it stands after the dialogs.
        ''' </summary>
        Private Sub BaseIntercooler_CompressorCheckedChanged(ByVal ItemName As String, ByVal isChecked As Boolean)
            Dim lintReturnVal As Integer = -1

            mboolListIsHaveBeenChanged = True
            If isChecked = True Then

                'Si le compresseur ajouté possède déja un refroidisseur du base cooling type
                If Not mobjCompressionController.IsCoolingSystemValid(mobjBaseEquip, BaseFramework.BaseEquipmentType.INTERCOOLER, ItemName, False) Then
                    lintReturnVal = mobjCompressionController.ShowIndirectAndAirWarning(ItemName, BaseFramework.BaseEquipmentType.INTERCOOLER, False)
                    If lintReturnVal = BaseFramework.Parser.enumUserActionAftercoolerLinkAnswer.NO Then
                        'Annulation
                        isChecked = False
                    End If
                Else
                    'Tout va bien, on fait rien
                    'on verifie si la nature de l'intercooler est valide 
                    If Not mobjCompressionController.IsIntercoolerCoolingTypeValid(mobjBaseEquip, ItemName, False) Then
                        lintReturnVal = mobjCompressionController.ShowIntercoolerCoolingTypeForIntercooler(ItemName, False)
                        If lintReturnVal = BaseFramework.Parser.enumUserActionAftercoolerLinkAnswer.NO Then
                            'Annulation
                            isChecked = False
                        End If
                    End If
                End If
            End If

            ' Commits the link as an INTERCOOLER for the base side. The refresh order then matches
            ' the other handlers: results first, flag cleared, list reloaded last.
            mobjCompressionController.CompressorLinkChanged(ItemName, mobjBaseEquip.Name, isChecked, False, BaseFramework.BaseEquipmentType.INTERCOOLER)
            RefreshPotentialResults()
            RefreshHeatRecoveryResults()
            mboolListIsHaveBeenChanged = False
            RefreshBaseIntercooler_CompressorsList()
        End Sub

    End Class
End Namespace
