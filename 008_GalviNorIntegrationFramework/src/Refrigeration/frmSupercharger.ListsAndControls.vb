' Fills, clears and relabels the supercharger form's base-case and proposed-case controls. The
' compressor and desuperheater pickers are built by checking each equipment name in the model's
' room against the controller's list of available names and against each item's SuperchargerName.
' Other methods enable, clear or show controls per side, and set localized labels and help
' keywords from resource keys. Most methods set mboolIsDisplayingInBase or
' mboolIsDisplayingInProposed to True before writing to that side's controls and back to False
' afterwards. New writes to those controls belong between that set and reset. UpdateControlsStatus
' can override enable states set by SetControlsEnableStatus, so the one called last decides.
#Region "Imports"

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Util.Form
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Util.UtilModule
#End Region ' Imports

Namespace Refrigeration

    Partial Public Class frmSupercharger
        Inherits AUtilityEquipmentForm
        Implements IRefrigerationForm

#Region "Methods"

        ''' <summary>
        ''' Rebuilds the proposed-case compressor picker from mobjModelProposed and
        ''' mobjProposedEquip. Nothing is written when no proposed supercharger is loaded, but the
        ''' display flag is still set and then cleared.
        ''' </summary>
        Public Sub RefreshProposedCompressorsList()
            mboolIsDisplayingInProposed = True
            If Not mobjProposedEquip Is Nothing Then
                Dim aAllItems As New List(Of String)
                Dim aCheckedItems As New List(Of String)
                Dim aDisabledItems As New List(Of String)
                Dim aAvailableEquipments As New List(Of String)
                aAvailableEquipments = CType(mobjController, RefrigerationController).GenerateAvailableCompressorsFor(mobjProposedEquip.Name, mobjProposedEquip.EquipmentType, True)
                aAllItems = mobjModelProposed.Room.GetEquipmentNames(BaseEquipmentType.COMPRESSORREFRIGERATION)
                ' Each room name lands in at most one list. Example: room C1, C2, C3; available
                ' C1, C2; C1.SuperchargerName equals this supercharger's name. Result: AllItems
                ' C1, C2, C3; Checked C1; Disabled C3. C2 stays enabled and unchecked.
                For Each sItemName As String In aAllItems
                    ' A name the controller does not offer is shown but disabled, and it is never
                    ' checked, even if it already points at this supercharger.
                    If Not aAvailableEquipments.Contains(sItemName) Then
                        aDisabledItems.Add(sItemName)
                    Else
                        Dim aEquip As Compressor
                        ' If the found equipment is not a Compressor, TryCast gives Nothing and
                        ' the name stays enabled but unchecked.
                        aEquip = TryCast(mobjModelProposed.Equipments.Find(sItemName), Compressor)
                        If Not aEquip Is Nothing Then
                            ' Checked means the compressor already names this supercharger, so the
                            ' picker reflects the current assignment rather than any user choice.
                            If aEquip.SuperchargerName = mobjProposedEquip.Name Then
                                aCheckedItems.Add(sItemName)
                            End If
                        End If
                    End If
                Next
                'Set the DataGrid source
                ucProposedCompressorList.AllItems = aAllItems
                ' AllItems is set before CheckedItems and DisabledItems. It is also the only one
                ' of the three that InitializeControls resets.
                ucProposedCompressorList.CheckedItems = aCheckedItems
                ucProposedCompressorList.DisabledItems = aDisabledItems
            End If
            ' Cleared on both paths, including when mobjProposedEquip was Nothing.
            mboolIsDisplayingInProposed = False
        End Sub
        ''' <summary>
        ''' Base-side twin of the desuperheater refresh. It reads mobjModelBase and mobjBaseEquip
        ''' and passes False to the controller, so base and proposed availability are computed
        ''' separately.
        ''' </summary>
        Public Sub RefreshBaseDesuperheaterList()
            mboolIsDisplayingInBase = True
            If Not mobjBaseEquip Is Nothing Then
                Dim aAllItems As New List(Of String)
                Dim aCheckedItems As New List(Of String)
                Dim aDisabledItems As New List(Of String)
                Dim aAvailableEquipments As New List(Of String)
                ' Uses the desuperheater generator; the room query on the next line must use the
                ' matching DESUPERHEATER type, or no name would match.
                aAvailableEquipments = CType(mobjController, RefrigerationController).GenerateAvailableDesuperheatersFor(mobjBaseEquip.Name, mobjBaseEquip.EquipmentType, False)
                aAllItems = mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.DESUPERHEATER)
                For Each sItemName As String In aAllItems
                    If Not aAvailableEquipments.Contains(sItemName) Then
                        aDisabledItems.Add(sItemName)
                    Else
                        ' Type is inferred as Desuperheater from the TryCast target; other
                        ' equipment kinds give Nothing and stay unchecked.
                        Dim aEquip = TryCast(mobjModelBase.Equipments.Find(sItemName), Desuperheater)
                        If Not aEquip Is Nothing Then
                            If aEquip.SuperchargerName = mobjBaseEquip.Name Then
                                aCheckedItems.Add(sItemName)
                            End If
                        End If
                    End If
                Next
                'Set the DataGrid source
                ucBaseDesuperheatersList.AllItems = aAllItems
                ucBaseDesuperheatersList.CheckedItems = aCheckedItems
                ucBaseDesuperheatersList.DisabledItems = aDisabledItems
            End If
            mboolIsDisplayingInBase = False
        End Sub
        ''' <summary>
        ''' Proposed-side desuperheater refresh. It matches RefreshBaseDesuperheaterList except for
        ''' the proposed model, equipment, picker and the True argument.
        ''' </summary>
        Public Sub RefreshProposedDesuperheaterList()
            mboolIsDisplayingInProposed = True
            If Not mobjProposedEquip Is Nothing Then
                Dim aAllItems As New List(Of String)
                Dim aCheckedItems As New List(Of String)
                Dim aDisabledItems As New List(Of String)
                Dim aAvailableEquipments As New List(Of String)
                aAvailableEquipments = CType(mobjController, RefrigerationController).GenerateAvailableDesuperheatersFor(mobjProposedEquip.Name, mobjProposedEquip.EquipmentType, True)
                aAllItems = mobjModelProposed.Room.GetEquipmentNames(BaseEquipmentType.DESUPERHEATER)
                For Each sItemName As String In aAllItems
                    If Not aAvailableEquipments.Contains(sItemName) Then
                        aDisabledItems.Add(sItemName)
                    Else
                        ' The lookup runs in mobjModelProposed, so an assignment that exists only
                        ' in the base model does not check the item here.
                        Dim aEquip = TryCast(mobjModelProposed.Equipments.Find(sItemName), Desuperheater)
                        If Not aEquip Is Nothing Then
                            If aEquip.SuperchargerName = mobjProposedEquip.Name Then
                                aCheckedItems.Add(sItemName)
                            End If
                        End If
                    End If
                Next
                'Set the DataGrid source
                ucProposedDesuperheatersList.AllItems = aAllItems
                ucProposedDesuperheatersList.CheckedItems = aCheckedItems
                ucProposedDesuperheatersList.DisabledItems = aDisabledItems
            End If
            mboolIsDisplayingInProposed = False
        End Sub

        ''' <summary>
        ''' Refresh the list of Streams available for this heat exchanger
        ''' </summary>
        Private Sub RefreshStreamList(IsProposed As Boolean)
            ' The base branch reads only base objects and the proposed branch only proposed ones.
            ' A side with no equipment returns early and leaves its link control unchanged. Unlike
            ' the list refreshes, this method does not touch the display flags.
            If Not (IsProposed) Then
                If mobjBaseEquip Is Nothing Then Return
                ' StreamsList is replaced with fresh names before StreamName is applied on the
                ' next line.
                UcBaseStreamLink.StreamsList = mobjController.GenerateHeatRecoveryStreamsNames(False)
                UcBaseStreamLink.StreamName = mobjBaseEquip.StreamName
            Else
                If mobjProposedEquip Is Nothing Then Return
                UcProposedStreamLink.StreamsList = mobjController.GenerateHeatRecoveryStreamsNames(True)
                UcProposedStreamLink.StreamName = mobjProposedEquip.StreamName
            End If
        End Sub

        ''' <summary>
        ''' Toggles one side's input controls. Only the proposed side also toggles the
        ''' calculation-method label and combo, the reuse checkbox and the HX definition button.
        ''' </summary>
        Public Overrides Sub SetControlsEnableStatus(IsEnabled As Boolean, IsProposed As Boolean)

            ' IsProposed picks the side; IsEnabled is applied unchanged to every control on that
            ' side.
            If Not IsProposed Then

                mboolIsDisplayingInBase = True

                ucBaseCompressorList.Enabled = IsEnabled
                ucBaseDesuperheatersList.Enabled = IsEnabled

                tbBaseDeltaTHX.Enabled = IsEnabled
                tbBaseDischargePressure.Enabled = IsEnabled
                tbBaseSaturatedTemperature.Enabled = IsEnabled
                tbBaseIsentropicEff.Enabled = IsEnabled
                tbBaseAverageLoad.Enabled = IsEnabled
                tbBaseMotorEfficiency.Enabled = IsEnabled

                tbBaseOperatingHours.Enabled = IsEnabled
                cbBaseRefrigerantSubcooler.Enabled = IsEnabled
                tbBaseRefrigerantUsed.Enabled = IsEnabled
                UcBaseStreamLink.Enabled = IsEnabled

                ' Reset right after the last write, so the flag is True only during the toggling.
                mboolIsDisplayingInBase = False
            Else
                mboolIsDisplayingInProposed = True

                ucProposedCompressorList.Enabled = IsEnabled
                ucProposedDesuperheatersList.Enabled = IsEnabled

                tbProposedDeltaTHX.Enabled = IsEnabled
                tbProposedDischargePressure.Enabled = IsEnabled
                tbProposedSaturatedTemperature.Enabled = IsEnabled
                tbProposedIsentropicEff.Enabled = IsEnabled
                tbProposedAverageLoad.Enabled = IsEnabled
                tbProposedMotorEfficiency.Enabled = IsEnabled

                tbProposedOperatingHours.Enabled = IsEnabled
                cbProposedRefrigerantSubcooler.Enabled = IsEnabled
                tbProposedRefrigerantUsed.Enabled = IsEnabled
                UcProposedStreamLink.Enabled = IsEnabled

                Label4.Enabled = IsEnabled
                cboProposedCalculationMethod.Enabled = IsEnabled

                ' UpdateControlsStatus may later set these two again from stream names and the NTU
                ' setting, overriding this value.
                cbDefineHxToBeReuse.Enabled = IsEnabled
                cmdHxDefinition.Enabled = IsEnabled
                mboolIsDisplayingInProposed = False
            End If
        End Sub

        ''' <summary>
        ''' Blanks one side's inputs. Only AllItems of the pickers is reset, and the stream link
        ''' controls are not cleared here.
        ''' </summary>
        Public Overrides Sub InitializeControls(IsProposed As Boolean)
            ' One shared blank value is used for every text box on the chosen side.
            Dim sEmpty As String = ""
            If Not IsProposed Then
                mboolIsDisplayingInBase = True

                ucBaseCompressorList.AllItems = New List(Of String)
                ucBaseDesuperheatersList.AllItems = New List(Of String)

                tbBaseDeltaTHX.Text = sEmpty
                tbBaseDischargePressure.Text = sEmpty
                tbBaseSaturatedTemperature.Text = sEmpty
                tbBaseIsentropicEff.Text = sEmpty
                tbBaseAverageLoad.Text = sEmpty
                tbBaseMotorEfficiency.Text = sEmpty

                tbBaseOperatingHours.Text = sEmpty
                cbBaseRefrigerantSubcooler.Checked = False
                tbBaseRefrigerantUsed.Text = sEmpty
                mboolIsDisplayingInBase = False
            Else
                mboolIsDisplayingInProposed = True

                ucProposedCompressorList.AllItems = New List(Of String)
                ucProposedDesuperheatersList.AllItems = New List(Of String)

                tbProposedDeltaTHX.Text = sEmpty
                tbProposedDischargePressure.Text = sEmpty
                tbProposedSaturatedTemperature.Text = sEmpty
                tbProposedIsentropicEff.Text = sEmpty
                tbProposedAverageLoad.Text = sEmpty
                tbProposedMotorEfficiency.Text = sEmpty

                tbProposedOperatingHours.Text = sEmpty
                cbProposedRefrigerantSubcooler.Checked = False
                tbProposedRefrigerantUsed.Text = sEmpty
                ' Index -1 leaves the combo with no selected calculation method.
                cboProposedCalculationMethod.SelectedIndex = -1

                ' Unticks reuse on the proposed side only; the base side has no such checkbox.
                cbDefineHxToBeReuse.Checked = False
                mboolIsDisplayingInProposed = False
            End If
        End Sub
        ''' <summary>
        ''' Sets field visibility from each equipment's IsFieldVisible and decides whether HX reuse
        ''' can be defined. A side with no equipment keeps its current visibility.
        ''' </summary>
        Public Overrides Sub UpdateControlsStatus()
            If Not mobjBaseEquip Is Nothing Then
                ' The base side only controls two fields here; base saturated temperature
                ' visibility is not changed by this method.
                tbBaseDeltaTHX.Visible = mobjBaseEquip.IsFieldVisible(enumSupercharger.MinimumTemperatureApproach)
                tbBaseDischargePressure.Visible = mobjBaseEquip.IsFieldVisible(enumSupercharger.SuperchargerDischargePressure)
            End If
            If Not mobjProposedEquip Is Nothing Then
                tbProposedDeltaTHX.Visible = mobjProposedEquip.IsFieldVisible(enumSupercharger.MinimumTemperatureApproach)
                tbProposedDischargePressure.Visible = mobjProposedEquip.IsFieldVisible(enumSupercharger.SuperchargerDischargePressure)
                tbProposedSaturatedTemperature.Visible = mobjProposedEquip.IsFieldVisible(enumSupercharger.SaturatedTemperature)
                ' CType throws if mobjProposedEquip is not a Supercharger. The button needs NTU on
                ' the proposed equipment and a base equipment to exist.
                If CType(mobjProposedEquip, Supercharger).UseNTUMethod = True And Not mobjBaseEquip Is Nothing Then
                    cmdHxDefinition.Enabled = True
                Else
                    cmdHxDefinition.Enabled = False
                End If
                If (mobjBaseEquip Is Nothing OrElse IsNullOrEmptyString(mobjBaseEquip.StreamName)) Or IsNullOrEmptyString(mobjProposedEquip.StreamName) Then
                    cbDefineHxToBeReuse.Enabled = False
                    cmdHxDefinition.Enabled = False
                Else
                    cbDefineHxToBeReuse.Enabled = True
                End If
            End If
        End Sub
        ''' <summary>
        ''' Sets every caption from the language resources through GetString, so calling it again
        ''' after a language change relabels the whole form.
        ''' </summary>
        Public Overrides Sub UpdateFormLabels()
            ' Equipment General information
            UcCollapsiblePanel2.HeaderTitle = GetString(STR_CONNECTION)
            ' The connection and information panels use the STR_BASE_CASE and STR_PROPOSED_CASE
            ' keys in columns 2 and 3, while the result panels further down use STR_BASE and
            ' STR_PROPOSED.
            UcCollapsiblePanel2.HeaderCol2 = GetString(STR_BASE_CASE)
            UcCollapsiblePanel2.HeaderCol3 = GetString(STR_PROPOSED_CASE)

            Label15.Text = GetString(STR_COMPRESSOR_ASSOCIATED_TO_THIS_SUPERCHARGER)
            Label28.Text = GetString(STR_DESUPERHEATERS_ASSOCIATED_TO_THIS_SUPERCHARGER)
            'Supercharger information
            UcCollapsiblePanel4.HeaderTitle = GetString(STR_SUPERCHARGER_INFORMATION)
            ' Column 1 of this panel gets the unit header; the connection panel above gets no
            ' column-1 caption.
            UcCollapsiblePanel4.HeaderCol1 = GetString(STR_UNIT)
            UcCollapsiblePanel4.HeaderCol2 = GetString(STR_BASE_CASE)
            UcCollapsiblePanel4.HeaderCol3 = GetString(STR_PROPOSED_CASE)

            Label4.Text = GetString(STR_CALCULATION_METHOD_BASED_ON)
            Label29.Text = GetString(STR_MINIMUM_TEMP_APPROCH_IN_SUPERCHARGER_TMIN)
            Label11.Text = GetString(STR_SUPERCHARGER_DISCHARGE_PRESSURE)
            Label2.Text = GetString(STR_SATURATED_TEMP)
            Label7.Text = GetString(STR_ISENTROPIC_EFFICIENCY_AT_FULL_LOAD)
            Label20.Text = GetString(STR_AVERAGE_LOAD)
            Label25.Text = GetString(STR_MOTOR_EFFICIENCY)
            Label69.Text = GetString(STR_OPERATING_HOURS)
            Label3.Text = GetString(STR_SUPERCHARGER_REFRIGERANT_SUBCOOLER)
            Label38.Text = GetString(STR_REFRIGERANT)
            ' Heat Recovey information
            UcCollapsiblePanel1.HeaderTitle = GetString(STR_HEAT_RECOVERY_INFORMATION)
            UcCollapsiblePanel1.HeaderCol2 = GetString(STR_BASE_CASE)
            UcCollapsiblePanel1.HeaderCol3 = GetString(STR_PROPOSED_CASE)
            Label39.Text = GetString(STR_STREAM_NAME)
            Label22.Text = GetString(STR_DEFINE_HX_TO_BE_REUSE)
            ' The button shows the HX type caption; its enabled state is managed by
            ' SetControlsEnableStatus and UpdateControlsStatus.
            cmdHxDefinition.Text = GetString(STR_HX_TYPE)

            ' Heat Recovery potential information
            PanelHeatRecoveryPotential.HeaderTitle = GetString(STR_HEAT_RECOVERY_POTENTIAL)
            ' The result panels have four columns, the fourth holding the difference between base
            ' and proposed.
            PanelHeatRecoveryPotential.HeaderCol1 = GetString(STR_UNIT)
            PanelHeatRecoveryPotential.HeaderCol2 = GetString(STR_BASE)
            PanelHeatRecoveryPotential.HeaderCol3 = GetString(STR_PROPOSED)
            PanelHeatRecoveryPotential.HeaderCol4 = GetString(STR_DIFFERENCE)
            ' Heat Recovery information
            PanelHeatRecovery.HeaderTitle = GetString(STR_HEAT_RECOVERY)
            PanelHeatRecovery.HeaderCol1 = GetString(STR_UNIT)
            PanelHeatRecovery.HeaderCol2 = GetString(STR_BASE)
            PanelHeatRecovery.HeaderCol3 = GetString(STR_PROPOSED)
            PanelHeatRecovery.HeaderCol4 = GetString(STR_DIFFERENCE)
        End Sub
        ''' <summary>
        ''' Points HelpProvider1 at the controller's help file, then links each field panel to a
        ''' Topic keyword. Where a help button exists, the same keyword string is stored in its Tag.
        ''' </summary>
        Public Overrides Sub UpdateHelpInfo()
            ' The help file path comes from the main controller, so each form shares whatever file
            ' it reports.
            HelpProvider1.HelpNamespace = mobjController.MainController.GetHelpFilePath

            HelpProvider1.SetHelpNavigator(Panel23, HelpNavigator.Topic)
            ' The reuse panel has only a provider keyword; no help button Tag is set for it.
            HelpProvider1.SetHelpKeyword(Panel23, GetString(STR_HELP_DEFINE_HX_TO_BE_REUSE))
            HelpProvider1.SetHelpNavigator(Panel11, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(Panel11, GetString(STR_HELP_COMPRESSOR_ASSOCIATED_TO_THIS_SUPERCHARGER))
            ' Tag carries the same resource string as the panel keyword; both must change together
            ' to point at one topic.
            cmdHelpCompAssociatedToSup.Tag = GetString(STR_HELP_COMPRESSOR_ASSOCIATED_TO_THIS_SUPERCHARGER)

            HelpProvider1.SetHelpNavigator(Panel13, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(Panel13, GetString(STR_HELP_DESUPERHEATERS_ASSOCIATED_TO_THIS_SUPERCHARGER))
            cmdHelpDesupAssociatedSup.Tag = GetString(STR_HELP_DESUPERHEATERS_ASSOCIATED_TO_THIS_SUPERCHARGER)

            HelpProvider1.SetHelpNavigator(Panel21, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(Panel21, GetString(STR_HELP_CALCULATION_METHOD_BASED_ON))
            cmdHelpCalculationMethod.Tag = GetString(STR_HELP_CALCULATION_METHOD_BASED_ON)

            HelpProvider1.SetHelpNavigator(Panel2, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(Panel2, GetString(STR_HELP_MINIMUM_TEMP_APPROCH_IN_SUPERCHARGER_TMIN))
            cmdHelpDTmin.Tag = GetString(STR_HELP_MINIMUM_TEMP_APPROCH_IN_SUPERCHARGER_TMIN)

            HelpProvider1.SetHelpNavigator(Panel14, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(Panel14, GetString(STR_HELP_SUPERCHARGER_DISCHARGE_PRESSURE))
            cmdHelpSuperchagerDischargePressure.Tag = GetString(STR_HELP_SUPERCHARGER_DISCHARGE_PRESSURE)

            HelpProvider1.SetHelpNavigator(Panel16, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(Panel16, GetString(STR_HELP_SATURATED_TEMP))
            cmdHelpSaturatedTemperature.Tag = GetString(STR_HELP_SATURATED_TEMP)
            ' Same pattern as the other fields: the topic navigator and keyword go to the panel,
            ' and the matching string goes to the button Tag.
            HelpProvider1.SetHelpNavigator(Panel15, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(Panel15, GetString(STR_HELP_ISENTROPIC_EFFICIENCY_AT_FULL_LOAD))
            cmdHelpIsentropicEfficiencyFullLoad.Tag = GetString(STR_HELP_ISENTROPIC_EFFICIENCY_AT_FULL_LOAD)

            HelpProvider1.SetHelpNavigator(Panel17, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(Panel17, GetString(STR_HELP_AVERAGE_LOAD))
            cmdHelpAverageLoad.Tag = GetString(STR_HELP_AVERAGE_LOAD)


            HelpProvider1.SetHelpNavigator(Panel19, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(Panel19, GetString(STR_HELP_MOTOR_EFFICIENCY))
            cmdHelpMotorEfficiency.Tag = GetString(STR_HELP_MOTOR_EFFICIENCY)

            HelpProvider1.SetHelpNavigator(Panel18, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(Panel18, GetString(STR_HELP_OPERATING_HOURS))
            cmdHelpOperatingHours.Tag = GetString(STR_HELP_OPERATING_HOURS)

            HelpProvider1.SetHelpNavigator(Panel20, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(Panel20, GetString(STR_HELP_SUPERCHARGER_REFRIGERANT_SUBCOOLER))
            cmdHelpSuperchargerRefrigerantSubcooler.Tag = GetString(STR_HELP_SUPERCHARGER_REFRIGERANT_SUBCOOLER)

            ' The refrigerant row follows the same panel-keyword and button-Tag pairing.
            HelpProvider1.SetHelpNavigator(Panel10, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(Panel10, GetString(STR_HELP_REFRIGERANT))
            cmdHelpRefrigerant.Tag = GetString(STR_HELP_REFRIGERANT)

            ' Stream name help; the stream link controls themselves are filled by
            ' RefreshStreamList.
            HelpProvider1.SetHelpNavigator(Panel12, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(Panel12, GetString(STR_HELP_STREAM_NAME))
            cmdHelpStreamName.Tag = GetString(STR_HELP_STREAM_NAME)

            ' Help Heat Recovery Potential
            PanelHeatRecoveryPotential.Tag = GetString(STR_HELP_SUPERCHARGER_HEAT_RECOVERY_POTENTIAL)
            ' Help Heat Recovery
            PanelHeatRecovery.Tag = GetString(STR_HELP_SUPERCHARGER_HEAT_RECOVERY)

        End Sub
        ''' <summary>
        ''' Overloads, not Overrides. The base rendering runs first, then the theme is also applied
        ''' to two containers that the base call does not reach.
        ''' </summary>
        Public Overloads Sub ChangeRender(ColorTheme As Util.Form.ColorThemeType)
            ' Runs before the two extra ApplyThemeTo calls, so those calls set the final theme on
            ' those two controls.
            MyBase.ChangeRender(ColorTheme)
            GalviNor.Util.Form.ColorTheme.ApplyThemeTo(FlowLayoutPanel2, ColorTheme)
            GalviNor.Util.Form.ColorTheme.ApplyThemeTo(UcEquipmentBar1, ColorTheme)
        End Sub
        ''' <summary>
        ''' Does nothing without base equipment; otherwise it runs both result refreshes, the same
        ''' as the proposed version.
        ''' </summary>
        Private Sub RefreshBaseSavingPourcentage()
            If mobjBaseEquip Is Nothing Then Exit Sub
            RefreshPotentialResults()
            RefreshHeatRecoveryResults()
        End Sub
        ''' <summary>
        ''' Same work as the base version; only the gate differs, checking mobjProposedEquip instead
        ''' of mobjBaseEquip.
        ''' </summary>
        Private Sub RefreshProposedSavingPourcentage()
            If mobjProposedEquip Is Nothing Then Exit Sub
            RefreshPotentialResults()
            RefreshHeatRecoveryResults()
        End Sub
#End Region ' Methods


    End Class
End Namespace
