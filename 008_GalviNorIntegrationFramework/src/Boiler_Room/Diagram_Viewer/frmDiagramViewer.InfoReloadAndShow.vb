' Keeps the diagram viewer's deaerator and feedwater panels in step with the base and proposed
' boiler models, and opens the dialogs for combustion air, general information, makeup, deaerator
' and feedwater details. The deaerator reload routines resolve the deaerator through the
' controller and then hand off to the matching refresh routine. The feedwater reloads read the
' deaerator field those routines set, so the deaerator should be reloaded before the feedwater.
' Changes to the unit combos, and most control changes in the deaerator refresh, are wrapped by
' setting mboolIsLoading to True and then restoring its saved value. The base and proposed paths
' pass False and True respectively to the controller lookups to choose which model they read.
#Region "Imports"

Imports GalviNor.Util
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System

#End Region

Namespace Boiler_Room.Diagram_Viewer
Partial Public Class frmDiagramViewer
    Inherits System.Windows.Forms.Form

#Region "Variables"

#Region "Boiler Variables"

#End Region

#Region "Controls"

#End Region

#End Region

#Region "Private Methods"

#Region "Boiler Methods"

    ''' <summary>
    ''' Refreshes the proposed values of deaerators
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RefreshProposedDeaeratorInformation()
        ' The prior flag value is kept so each guarded block below can restore it instead of
        ' forcing False, which leaves the flag set when this routine runs inside an outer load.
        Dim wasLoading As Boolean = mboolIsLoading
        'Update the unit
        Dim lobjTemperatureUnit As Units.Temperature.Unit
        ' The display unit comes from the controller's unit manager, keyed by equipment type and
        ' field. When the manager has no unit for the field, the base unit of that quantity is
        ' used, so the conversions below always have a unit.
        lobjTemperatureUnit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DEAERATOR, CInt(Deaerator_System.enumDeaerator.OperatingTemperature))
        If lobjTemperatureUnit Is Nothing Then
            lobjTemperatureUnit = Units.Temperature.Unit.BaseUnit
        End If
        Dim lobjPressureUnit As Units.Pressure.Unit
        lobjPressureUnit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DEAERATOR, CInt(Deaerator_System.enumDeaerator.OperatingPressure))
        If lobjPressureUnit Is Nothing Then
            lobjPressureUnit = Units.Pressure.Unit.Baseunit
        End If
        ' These checks use reference identity (Is), so they match only when the manager returns
        ' those exact shared instances. KiloPascal becomes KiloPascalG and psi becomes psiG, while
        ' any other pressure unit passes through unchanged.
        If lobjPressureUnit Is Units.Pressure.Unit.KiloPascal Then
            lobjPressureUnit = Units.Pressure.Unit.KiloPascalG
        End If
        If lobjPressureUnit Is Units.Pressure.Unit.psi Then
            lobjPressureUnit = Units.Pressure.Unit.psiG
        End If
        ' The combo is reassigned only when its selection differs. The flag is raised around the
        ' assignment so code that reads mboolIsLoading sees the change as part of loading rather
        ' than as a user choice.
        If Not (ucCoolDeaeratorOperatingTemperatureUnit.ComboBox1.SelectedItem.Equals(lobjTemperatureUnit)) Then
            mboolIsLoading = True
            ucCoolDeaeratorOperatingTemperatureUnit.ComboBox1.SelectedItem = lobjTemperatureUnit
            mboolIsLoading = wasLoading
        End If
        If Not lobjPressureUnit.Equals(ucCoolDeaeratorOperatingPressureUnit.ComboBox1.SelectedItem) Then
            mboolIsLoading = True
            ucCoolDeaeratorOperatingPressureUnit.ComboBox1.SelectedItem = lobjPressureUnit
            mboolIsLoading = wasLoading
        End If
        'Update the values
        If mobjProposedBoiler IsNot Nothing Then
            ' VB's And evaluates both sides, so the name check runs even when no deaerator is in
            ' place. The panel is enabled only when the boiler both claims a deaerator and names
            ' one.
            If mobjProposedBoiler.HasDeaeratorInPlace And Not IsNullOrEmptyString(mobjProposedBoiler.DeaeratorName) Then
                PanelRadioBase.Enabled = True
                cboBaseDeaeratorName.SelectedItem = mobjProposedBoiler.DeaeratorName

                ' With a deaerator object loaded, the radio pair and the two boxes follow
                ' IsTemperatureSelected. Exactly one of temperature or pressure is checked and
                ' editable; the other is shown but disabled.
                If mobjProposedDeaerator IsNot Nothing Then
                    mboolIsLoading = True
                    radioBaseTemperature.Checked = mobjProposedDeaerator.IsTemperatureSelected
                    radioBasePressure.Checked = Not mobjProposedDeaerator.IsTemperatureSelected
                    txtBaseDeaeratorOperatingTemperature.Enabled = mobjProposedDeaerator.IsTemperatureSelected
                    ' Values are converted to the chosen display units. Temperature is rounded to
                    ' a whole number and pressure to two decimals, so 104.6 becomes "105" and
                    ' 0.347 becomes "0.35".
                    txtBaseDeaeratorOperatingTemperature.Text = FormatNumber(mobjProposedDeaerator.Temperature.Value(lobjTemperatureUnit), 0)
                    txtBaseDeaeratorPressure.Enabled = Not mobjProposedDeaerator.IsTemperatureSelected
                    txtBaseDeaeratorPressure.Text = FormatNumber(mobjProposedDeaerator.Pressure.Value(lobjPressureUnit), 2)
                    mboolIsLoading = wasLoading

                Else
                    ' A deaerator is named but not resolved into an object, so both boxes are
                    ' disabled and blanked while the name selection set above stays in place.
                    mboolIsLoading = True

                    txtBaseDeaeratorOperatingTemperature.Enabled = False
                    txtBaseDeaeratorPressure.Enabled = False
                    txtBaseDeaeratorOperatingTemperature.Text = ""
                    txtBaseDeaeratorPressure.Text = ""

                    mboolIsLoading = wasLoading
                End If
            Else
                ' No deaerator is in use here. The combo is forced to resource string 903 unless
                ' it already shows 903 or 902, so either of those two entries is left as it was.
                mboolIsLoading = True
                PanelRadioBase.Enabled = False
                If cboBaseDeaeratorName.SelectedItem <> LanguageResources.ResourcesUtil.GetString(903) And cboBaseDeaeratorName.SelectedItem <> LanguageResources.ResourcesUtil.GetString(902) Then
                    cboBaseDeaeratorName.SelectedItem = LanguageResources.ResourcesUtil.GetString(903)
                End If

                txtBaseDeaeratorOperatingTemperature.Enabled = False
                txtBaseDeaeratorOperatingTemperature.Text = ""
                txtBaseDeaeratorPressure.Enabled = False
                txtBaseDeaeratorPressure.Text = ""
                mboolIsLoading = wasLoading
            End If

            ' The label mirrors whatever the combo ended up selecting in every branch above.
            ' Nothing here runs when the proposed boiler is Nothing, so in that case the label
            ' keeps its previous text.
            LblDeaeratorName.Text = cboBaseDeaeratorName.SelectedItem
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the text boxes
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RefreshText()
        ' Blanks the base input boxes and unchecks the economizer box without touching
        ' mboolIsLoading, unlike the refresh routines. Enabled states are left as they are.
        txtBaseCombustionAirHumidity.Text = ""
        txtBaseCombustionAirInitialTemperature.Text = ""

        txtBaseOperatingHours.Text = ""
        txtBaseSteamProduced.Text = ""


        txtBaseBoilerCapacity.Text = ""
        txtBaseFlueGasTemperatureBeforeFeedwater.Text = ""
        txtBaseFlueGasTemperatureBeforeAirHeater.Text = ""
        txtBaseFlueGasFinalTemperature.Text = ""
        txtBaseCO.Text = ""
        txtBaseExcessAir.Text = ""
        txtBaseOperatingPressure.Text = ""
        txtBaseSuperheat.Text = ""

        lblBaseSteamTemperature.Text = ""

        txtBaseDeaeratorOperatingTemperature.Text = ""
        txtBaseDeaeratorPressure.Text = ""
        txtBaseCondensateTemperature.Text = ""
        txtBaseBlowdownPercent.Text = ""

        txtBaseMakeUpWaterInitialTemp.Text = ""
        txtBaseMakeupPercent.Text = ""
        txtBaseCombustionAirInitialTemperature.Text = ""
        txtBaseCombustionAirHumidity.Text = ""
        chkBaseEconomizerInstalled.Checked = False

    End Sub

    ''' <summary>
    ''' Reloads the base feedwater information
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReloadBaseFeedwaterInformation()
        Dim wasLoading As Boolean = mboolIsLoading
        ' Nothing is shown without a base boiler; the unit combos are not updated in this case
        ' either.
        If mobjBaseBoiler Is Nothing Then Exit Sub
        'Reload the feedwater
        Dim lstrName As String = ""
        ' The feedwater stream name depends on the deaerator link. With a deaerator in place, the
        ' name comes from the deaerator, and stays empty if the deaerator object is not loaded.
        ' Otherwise the boiler's own FeedWaterName is used, falling back to the feedwater combo's
        ' current selection when that name is empty.
        If mobjBaseBoiler.HasDeaeratorInPlace Then
            If mobjBaseDeaerator IsNot Nothing Then
                lstrName = mobjBaseDeaerator.FeedWaterName
            End If
        Else
            lstrName = mobjBaseBoiler.FeedWaterName
            If IsNullOrEmptyString(lstrName) Then
                If Not IsNullOrEmptyString(cboBaseFeedWaterName.SelectedItem) Then
                    lstrName = cboBaseFeedWaterName.SelectedItem
                End If
            End If
        End If
        ' The makeup and condensate temperature unit combos are synced before the name check, so
        ' they update even when no name is found and the routine exits early.
        Dim MakeUpTemperatureUnit As Units.Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, CInt(Boiler_System.enumBoiler.FeedwaterMakeupInitialTemperature))
        If MakeUpTemperatureUnit Is Nothing Then
            MakeUpTemperatureUnit = Units.Temperature.Unit.BaseUnit
        End If
        If Not (MakeUpTemperatureUnit.Equals(ucCoolMakeupWaterInitialTemperature.ComboBox1.SelectedItem)) Then
            mboolIsLoading = True
            ucCoolMakeupWaterInitialTemperature.ComboBox1.SelectedItem = MakeUpTemperatureUnit
            mboolIsLoading = wasLoading
        End If
        Dim CondensateReturnTemperatureUnit As Units.Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, CInt(Boiler_System.enumBoiler.CondensateReturnTemperature))
        If CondensateReturnTemperatureUnit Is Nothing Then
            CondensateReturnTemperatureUnit = Units.Temperature.Unit.BaseUnit
        End If
        If Not (CondensateReturnTemperatureUnit.Equals(ucCoolCondensateReturnTemperature.ComboBox1.SelectedItem)) Then
            mboolIsLoading = True
            ucCoolCondensateReturnTemperature.ComboBox1.SelectedItem = CondensateReturnTemperatureUnit
            mboolIsLoading = wasLoading
        End If

        ' With no stream name, the three boxes and the heat recovery sequence button are disabled
        ' and blanked. The stored feedwater field is not touched on this path and keeps its
        ' previous value.
        If IsNullOrEmptyString(lstrName) Then
            txtBaseMakeUpWaterInitialTemp.Enabled = False
            txtBaseMakeupPercent.Enabled = False
            txtBaseCondensateTemperature.Enabled = False
            cmdBaseHeatRecoverySequence.Enabled = False
            txtBaseMakeUpWaterInitialTemp.Text = ""
            txtBaseMakeupPercent.Text = ""
            txtBaseCondensateTemperature.Text = ""
            Exit Sub

        Else
            txtBaseMakeUpWaterInitialTemp.Enabled = True
            txtBaseMakeupPercent.Enabled = True
            txtBaseCondensateTemperature.Enabled = True
            cmdBaseHeatRecoverySequence.Enabled = True
        End If

        'Gets the Base Feedwater Stream information
        mobjBaseFeedwater = mobjController.HeatRecoveryTunnel.GetFeedwaterStream(lstrName, False)

        ' The lookup can still return Nothing for a non-empty name. In that case mobjBaseFeedwater
        ' becomes Nothing, the boxes are disabled but keep their text, and the sequence button
        ' stays enabled, although ShowMakeup then exits because the feedwater is Nothing.
        If mobjBaseFeedwater IsNot Nothing Then
            txtBaseMakeUpWaterInitialTemp.Enabled = True
            txtBaseMakeupPercent.Enabled = True
            txtBaseCondensateTemperature.Enabled = True

            ' Makeup and condensate return streams are looked up only when the feedwater names
            ' them. The lookup passes the feedwater's own name along with False for the base side.
            Dim lobjBaseMakeupStream As HeatExchange.Stream.BoilerStreams.MakeUpStream = Nothing
            If Not IsNullOrEmptyString(mobjBaseFeedwater.MakeUpName) Then
                lobjBaseMakeupStream = mobjController.HeatRecoveryTunnel.GetMakeUpStream(False, mobjBaseFeedwater.MakeUpName, mobjBaseFeedwater.Name)
            End If

            Dim lobjBaseCondensateReturnStream As HeatExchange.Stream.BoilerStreams.CondensateReturnStream = Nothing
            If Not IsNullOrEmptyString(mobjBaseFeedwater.CondensateReturnName) Then
                lobjBaseCondensateReturnStream = mobjController.HeatRecoveryTunnel.GetCondensateReturnStream(False, mobjBaseFeedwater.CondensateReturnName, mobjBaseFeedwater.Name)
            End If
            ' Temperatures are shown with one decimal in the units chosen above; for example,
            ' 15.04 becomes "15.0".
            If lobjBaseMakeupStream IsNot Nothing Then
                txtBaseMakeUpWaterInitialTemp.Text = FormatNumber(lobjBaseMakeupStream.InitialTemperature.Value(MakeUpTemperatureUnit), 1)
            Else
                ' Without a makeup stream, the box shows Decimal.MaxValue with no decimals, so the
                ' box is never blank when the feedwater itself exists.
                txtBaseMakeUpWaterInitialTemp.Text = FormatNumber(Decimal.MaxValue, 0) 'Default to be changed
            End If

            ' The makeup percentage is shown as stored, with one decimal and no unit conversion.
            txtBaseMakeupPercent.Text = FormatNumber(mobjBaseFeedwater.MakeUpPercentage, 1)

            If lobjBaseCondensateReturnStream IsNot Nothing Then
                txtBaseCondensateTemperature.Text = FormatNumber(lobjBaseCondensateReturnStream.InitialTemperature.Value(CondensateReturnTemperatureUnit), 1)
            Else
                txtBaseCondensateTemperature.Text = FormatNumber(Decimal.MaxValue, 0)  'Default to be changed
            End If

        Else
            txtBaseMakeUpWaterInitialTemp.Enabled = False
            txtBaseMakeupPercent.Enabled = False
            txtBaseCondensateTemperature.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Reloads the proposed feedwater information
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReloadProposedFeedwaterInformation()
        ' Follows the same flow as the base reload, but for the proposed boiler, passing True to
        ' the controller lookups. It writes to the same txtBase boxes and sequence button and
        ' falls back to the same cboBaseFeedWaterName combo, so whichever of the two reloads runs
        ' last decides what those controls show.
        Dim wasLoading As Boolean = mboolIsLoading
        If mobjProposedBoiler Is Nothing Then Exit Sub
        'Reload the feedwater
        Dim lstrName As String = ""
        If mobjProposedBoiler.HasDeaeratorInPlace Then
            If mobjProposedDeaerator IsNot Nothing Then
                lstrName = mobjProposedDeaerator.FeedWaterName
            End If
        Else
            lstrName = mobjProposedBoiler.FeedWaterName
            If IsNullOrEmptyString(lstrName) Then
                If Not IsNullOrEmptyString(cboBaseFeedWaterName.SelectedItem) Then
                    lstrName = cboBaseFeedWaterName.SelectedItem
                End If
            End If
        End If
        Dim MakeUpTemperatureUnit As Units.Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, CInt(Boiler_System.enumBoiler.FeedwaterMakeupInitialTemperature))
        If MakeUpTemperatureUnit Is Nothing Then
            MakeUpTemperatureUnit = Units.Temperature.Unit.BaseUnit
        End If
        If Not (MakeUpTemperatureUnit.Equals(ucCoolMakeupWaterInitialTemperature.ComboBox1.SelectedItem)) Then
            mboolIsLoading = True
            ucCoolMakeupWaterInitialTemperature.ComboBox1.SelectedItem = MakeUpTemperatureUnit
            mboolIsLoading = wasLoading
        End If
        Dim CondensateReturnTemperatureUnit As Units.Temperature.Unit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, CInt(Boiler_System.enumBoiler.CondensateReturnTemperature))
        If CondensateReturnTemperatureUnit Is Nothing Then
            CondensateReturnTemperatureUnit = Units.Temperature.Unit.BaseUnit
        End If
        If Not (CondensateReturnTemperatureUnit.Equals(ucCoolCondensateReturnTemperature.ComboBox1.SelectedItem)) Then
            mboolIsLoading = True
            ucCoolCondensateReturnTemperature.ComboBox1.SelectedItem = CondensateReturnTemperatureUnit
            mboolIsLoading = wasLoading
        End If
        If IsNullOrEmptyString(lstrName) Then
            txtBaseMakeUpWaterInitialTemp.Enabled = False
            txtBaseMakeupPercent.Enabled = False
            txtBaseCondensateTemperature.Enabled = False
            cmdBaseHeatRecoverySequence.Enabled = False
            txtBaseMakeUpWaterInitialTemp.Text = ""
            txtBaseMakeupPercent.Text = ""
            txtBaseCondensateTemperature.Text = ""
            Exit Sub
        Else
            txtBaseMakeUpWaterInitialTemp.Enabled = True
            txtBaseMakeupPercent.Enabled = True
            txtBaseCondensateTemperature.Enabled = True
            cmdBaseHeatRecoverySequence.Enabled = True
        End If


        'Gets the Proposed Feedwater Stream information
        mobjProposedFeedwater = mobjController.HeatRecoveryTunnel.GetFeedwaterStream(lstrName, True)

        ' The result is stored in mobjProposedFeedwater, which is separate from the
        ' mobjBaseFeedwater field that ShowMakeup reads.
        If mobjProposedFeedwater IsNot Nothing Then
            txtBaseMakeUpWaterInitialTemp.Enabled = True
            txtBaseMakeupPercent.Enabled = True
            txtBaseCondensateTemperature.Enabled = True

            Dim lobjProposedMakeupStream As HeatExchange.Stream.BoilerStreams.MakeUpStream = Nothing
            If Not (IsNullOrEmptyString(mobjProposedFeedwater.MakeUpName)) Then
                lobjProposedMakeupStream = mobjController.HeatRecoveryTunnel.GetMakeUpStream(True, mobjProposedFeedwater.MakeUpName, mobjProposedFeedwater.Name)
            End If

            Dim lobjProposedCondensateReturnStream As HeatExchange.Stream.BoilerStreams.CondensateReturnStream = Nothing
            If Not (IsNullOrEmptyString(mobjProposedFeedwater.CondensateReturnName)) Then
                lobjProposedCondensateReturnStream = mobjController.HeatRecoveryTunnel.GetCondensateReturnStream(True, mobjProposedFeedwater.CondensateReturnName, mobjProposedFeedwater.Name)
            End If
            If lobjProposedMakeupStream IsNot Nothing Then
                txtBaseMakeUpWaterInitialTemp.Text = FormatNumber(lobjProposedMakeupStream.InitialTemperature.Value(MakeUpTemperatureUnit), 1)
            Else
                txtBaseMakeUpWaterInitialTemp.Text = FormatNumber(Decimal.MaxValue, 0)  'Default to be changed
            End If

            txtBaseMakeupPercent.Text = FormatNumber(mobjProposedFeedwater.MakeUpPercentage, 1)

            If lobjProposedCondensateReturnStream IsNot Nothing Then
                txtBaseCondensateTemperature.Text = FormatNumber(lobjProposedCondensateReturnStream.InitialTemperature.Value(CondensateReturnTemperatureUnit), 1)
            Else
                txtBaseCondensateTemperature.Text = FormatNumber(Decimal.MaxValue, 0) 'Default to be changed
            End If
        Else
            txtBaseMakeUpWaterInitialTemp.Enabled = False
            txtBaseMakeupPercent.Enabled = False
            txtBaseCondensateTemperature.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Reloads the base deaerator information
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReloadBaseDeaeratorInfo()
        ' Expects mobjBaseBoiler to be set, since its DeaeratorName is read directly. Any index
        ' above -1 counts as a found deaerator.
        mintBaseDeaeratorIndex = mobjController.GetDeaeratorIndex(mobjBaseBoiler.DeaeratorName, False)
        If mintBaseDeaeratorIndex > -1 Then
            mobjBaseDeaerator = mobjController.GetDeaerator(mintBaseDeaeratorIndex, False)
            ' Copying the deaerator's Name back stores the name in the form the controller
            ' returns. Setting HasDeaeratorInPlace keeps the flag consistent with a resolved
            ' deaerator.
            mobjBaseBoiler.DeaeratorName = mobjBaseDeaerator.Name
            mobjBaseBoiler.HasDeaeratorInPlace = True
        Else
            ' A missing deaerator unlinks the boiler completely: the object field, the in-place
            ' flag and the name are all cleared. The combo is set to resource string 903, the
            ' entry ShowDeaerator refuses to load.
            mobjBaseDeaerator = Nothing
            cboBaseDeaeratorName.SelectedItem = LanguageResources.ResourcesUtil.GetString(903)
            mobjBaseBoiler.HasDeaeratorInPlace = False
            mobjBaseBoiler.DeaeratorName = ""
        End If
        ' The refresh runs after these fields are settled, so it reads the updated boiler and
        ' deaerator.
        RefreshBaseDeaeratorInformation()
    End Sub

    ''' <summary>
    ''' Reloads the proposed deaerator information
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReloadProposedDeaeratorInfo()
        ' Mirrors the base routine with True for the proposed side. The unlinked case also writes
        ' resource 903 into cboBaseDeaeratorName, the same combo that the proposed refresh reads
        ' and sets.
        mintProposedDeaeratorIndex = mobjController.GetDeaeratorIndex(mobjProposedBoiler.DeaeratorName, True)
        If mintProposedDeaeratorIndex > -1 Then
            mobjProposedDeaerator = mobjController.GetDeaerator(mintProposedDeaeratorIndex, True)
            mobjProposedBoiler.DeaeratorName = mobjProposedDeaerator.Name
            mobjProposedBoiler.HasDeaeratorInPlace = True
        Else
            mobjProposedDeaerator = Nothing
            cboBaseDeaeratorName.SelectedItem = LanguageResources.ResourcesUtil.GetString(903)
            mobjProposedBoiler.HasDeaeratorInPlace = False
            mobjProposedBoiler.DeaeratorName = ""
        End If
        RefreshProposedDeaeratorInformation()
    End Sub

    ''' <summary>
    ''' Displays the combustion air preheating page
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ShowCombustionAirPreheating(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' A new combustion dialog is built on each call and disposed at the end.
        Dim lfrmCombustion As New GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System.frmCombustionAir(mobjController)

        If mobjBaseBoiler IsNot Nothing Then
            If mobjBaseBoiler.IsUsingCombustion Then
                ' Before the dialog opens, the live combustion object's ratios are recomputed from
                ' the boiler so the values passed in match its current state. The dialog then
                ' receives the Clone result rather than the live object, and the live object is
                ' replaced only after OK.
                mobjBaseBoiler.Combustion.RatioRayonnement = mobjBaseBoiler.CalculateRatioRayonnement()
                mobjBaseBoiler.Combustion.AtomizationRatioPerKgOfFuel = mobjBaseBoiler.PulverizationRatio
                mobjBaseBoiler.Combustion.CalculateFuelPropertiesRatios()
                lfrmCombustion.BaseFuelFlow = mobjController.CalculateBoilerFuelFlow(mobjBaseBoiler, False)
                lfrmCombustion.BaseFuelProperties = mobjBaseBoiler.Fuel.Properties
                lfrmCombustion.BaseRatioRayonnement = mobjBaseBoiler.CalculateRatioRayonnement()
                lfrmCombustion.BaseAtomization = mobjBaseBoiler.PulverizationRatio
                lfrmCombustion.Base = DirectCast(mobjBaseBoiler.Combustion.Clone, Boiler_Room.BoilerCombustion_System.IBoilerCombustion)
            Else
                ' When the boiler is missing or not using combustion, the dialog's RefreshBase is
                ' called instead of passing it data.
                lfrmCombustion.RefreshBase()
            End If
        Else
            lfrmCombustion.RefreshBase()
        End If

        If mobjProposedBoiler IsNot Nothing Then
            If mobjProposedBoiler.IsUsingCombustion Then
                mobjProposedBoiler.Combustion.RatioRayonnement = mobjProposedBoiler.CalculateRatioRayonnement()
                mobjProposedBoiler.Combustion.AtomizationRatioPerKgOfFuel = mobjProposedBoiler.PulverizationRatio
                mobjProposedBoiler.Combustion.CalculateFuelPropertiesRatios()
                lfrmCombustion.ProposedFuelFlow = mobjController.CalculateBoilerFuelFlow(mobjProposedBoiler, True)
                lfrmCombustion.ProposedFuelProperties = mobjProposedBoiler.Fuel.Properties
                lfrmCombustion.ProposedRatioRayonnement = mobjProposedBoiler.CalculateRatioRayonnement()
                lfrmCombustion.ProposedAtomization = mobjProposedBoiler.PulverizationRatio
                lfrmCombustion.Proposed = DirectCast(mobjProposedBoiler.Combustion.Clone, Boiler_Room.BoilerCombustion_System.IBoilerCombustion)
            Else
                lfrmCombustion.RefreshProposed()
            End If
        Else
            lfrmCombustion.RefreshProposed()
        End If

        ' Changes are applied only on OK. Any other result leaves both boilers as they were, apart
        ' from the ratio recomputation done before the dialog.
        If (Windows.Forms.DialogResult.OK = lfrmCombustion.ShowDialog()) Then
            ' Writing back also requires a room index above -1 on BoilerForm, because the update
            ' argument is keyed by that index. IsUsingCombustion is checked again after the
            ' dialog.
            If mobjBaseBoiler IsNot Nothing And BoilerForm.BaseRoomIndex > -1 Then
                If mobjBaseBoiler.IsUsingCombustion Then
                    ' DirectCast to the concrete BoilerCombustion throws InvalidCastException if
                    ' the dialog returns another IBoilerCombustion type. The ratios are recomputed
                    ' because this object replaces the one prepared before the dialog.
                    mobjBaseBoiler.Combustion = DirectCast(lfrmCombustion.Base, Boiler_Room.BoilerCombustion_System.BoilerCombustion)
                    mobjBaseBoiler.Combustion.RatioRayonnement = mobjBaseBoiler.CalculateRatioRayonnement()
                    mobjBaseBoiler.Combustion.AtomizationRatioPerKgOfFuel = mobjBaseBoiler.PulverizationRatio
                    mobjBaseBoiler.Combustion.CalculateFuelPropertiesRatios()

                    ' The update argument carries the room index, the boiler and False for the
                    ' base side. BoilerForm is notified first, and BaseCboEquipmentChanged then
                    ' runs.
                    Dim lobjUpdateBoilerArg As New UpdateEquipmentArg(Of Boiler_System.Boiler)(BoilerForm.BaseRoomIndex, DirectCast(mobjBaseBoiler, Boiler_System.Boiler), False)
                    BoilerForm.DiagramBoilerUpdated(sender, lobjUpdateBoilerArg)
                    BaseCboEquipmentChanged(sender, e)
                End If
            End If

            ' The proposed side follows the same steps with ProposedRoomIndex and True. It also
            ' finishes by calling BaseCboEquipmentChanged.
            If mobjProposedBoiler IsNot Nothing And BoilerForm.ProposedRoomIndex > -1 Then
                If mobjProposedBoiler.IsUsingCombustion Then
                    mobjProposedBoiler.Combustion = DirectCast(lfrmCombustion.Proposed, Boiler_Room.BoilerCombustion_System.BoilerCombustion)
                    mobjProposedBoiler.Combustion.RatioRayonnement = mobjProposedBoiler.CalculateRatioRayonnement()
                    mobjProposedBoiler.Combustion.AtomizationRatioPerKgOfFuel = mobjProposedBoiler.PulverizationRatio
                    mobjProposedBoiler.Combustion.CalculateFuelPropertiesRatios()
                    Dim lobjUpdateBoilerArg As New UpdateEquipmentArg(Of Boiler_System.Boiler)(BoilerForm.ProposedRoomIndex, DirectCast(mobjProposedBoiler, Boiler_System.Boiler), True)
                    BoilerForm.DiagramBoilerUpdated(sender, lobjUpdateBoilerArg)
                    BaseCboEquipmentChanged(sender, e)
                End If
            End If
        End If

        ' Forms shown with ShowDialog are not disposed when closed, so Dispose is called
        ' explicitly after the results are read.
        lfrmCombustion.Dispose()
    End Sub

    ''' <summary>
    ''' Shows the Makeup Screen
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ShowMakeup(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Only the base heat recovery sequence button acts. It needs a loaded base feedwater whose
        ' makeup name is set, and opens that makeup stream by name through the controller.
        If sender.Equals(cmdBaseHeatRecoverySequence) Then
            If mobjBaseFeedwater Is Nothing Then Exit Sub
            If IsNullOrEmptyString(mobjBaseFeedwater.MakeUpName) Then
                Exit Sub
            End If
            mobjController.ShowHeatRecoveryStream(mobjBaseFeedwater.MakeUpName)
        End If
    End Sub

    ''' <summary>
    ''' Shows the deaerator
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ShowDeaerator(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Loads the deaerator named in the combo, skipping an empty name or the resource 903
        ' entry. Or evaluates both comparisons.
        If sender.Equals(cmdBaseShowDeaerator) Then
            If IsNullOrEmptyString(cboBaseDeaeratorName.Text) Or cboBaseDeaeratorName.Text = LanguageResources.ResourcesUtil.GetString(903) Then
                Exit Sub
            End If
            mobjController.LoadDeaerator(cboBaseDeaeratorName.Text)
        End If
        ' The base deaerator panel is refreshed for any sender except the two skip cases above,
        ' provided a base boiler exists.
        If mobjBaseBoiler IsNot Nothing Then
            RefreshBaseDeaeratorInformation()
        End If
    End Sub

    ''' <summary>
    ''' Shows the feedwater
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ShowFeedwater(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Opens the feedwater stream named by the combo's text; an empty name does nothing.
        If sender.Equals(cmdBaseShowFeedWater) Then
            If IsNullOrEmptyString(cboBaseFeedWaterName.Text) Then
                Exit Sub
            End If
            mobjController.ShowHeatRecoveryStream(cboBaseFeedWaterName.Text)
        End If
    End Sub

    ''' <summary>
    ''' Shows the help file
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ShowHelp(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Help is delegated to BoilerForm with the same sender and arguments.
        BoilerForm.DiagramShowHelp(sender, e)
    End Sub

    ''' <summary>
    ''' Makes the cursor a hand cursor
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ShowHandCursor(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Sets the cursor on the whole form, not on the hovered control, so it stays a hand until
        ' ShowDefaultCursor resets it.
        Me.Cursor = Cursors.Hand
    End Sub


    ''' <summary>
    ''' Makes the cursor a default cursor
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ShowDefaultCursor(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Shows the general information dialog
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ShowGeneralInformation(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The base fuel's hash is taken before the dialog and compared with the catalog entry
        ' afterwards to decide whether to swap the fuel. The hash stays 0 when there is no base
        ' boiler or fuel.
        Dim lobjFuel As Combustion.Fuel.IFuel = Nothing
        Dim lobjProposedFuel As Combustion.Fuel.IFuel = Nothing
        Dim lintFuelHash As Integer = 0
        Dim lintProposedFuelHash As Integer = 0
        If mobjBaseBoiler IsNot Nothing Then
            If mobjBaseBoiler.Fuel IsNot Nothing Then
                lintFuelHash = mobjBaseBoiler.Fuel.GetHashCode
            End If
        End If
        ' The general information dialog runs through the controller. After it closes, the fuel is
        ' looked up again in the Fuels catalog by the boiler fuel's ID.
        mobjController.ShowGeneralInformation(BaseFramework.BaseEquipmentType.BOILER)
        If mobjBaseBoiler IsNot Nothing Then
            If mobjBaseBoiler.Fuel IsNot Nothing Then
                ' DirectCast to INameID throws if the fuel does not implement that interface. If
                ' SearchFuel returns Nothing, the boiler is left unchanged.
                lobjFuel = Combustion.Fuel.Fuels.SearchFuel(DirectCast(mobjBaseBoiler.Fuel, Combustion.Fuel.INameID).ID)
                If lobjFuel IsNot Nothing Then
                    ' For example, a hash of 1234 before and 5678 for the catalog entry after
                    ' means the catalog fuel replaces both the boiler's fuel and its combustion
                    ' fuel. The controller's boiler result cache is then reset and the base side
                    ' redrawn; equal hashes skip all of this.
                    If Not (lintFuelHash.Equals(lobjFuel.GetHashCode)) Then
                        mobjBaseBoiler.Fuel = lobjFuel
                        mobjBaseBoiler.Combustion.Fuel = DirectCast(lobjFuel, Combustion.Fuel.AFuel)
                        mobjController.ResetBoilerResultCache()
                        RefreshBase()
                    End If
                End If
            End If
        End If
        ' The fuel type combo refresh and the equipment change handler run on every call, whether
        ' or not the fuel was swapped.
        RefreshCboFuelType()
        BaseEquipmentChanged(sender, e)
    End Sub

#End Region

#End Region

End Class
End Namespace
