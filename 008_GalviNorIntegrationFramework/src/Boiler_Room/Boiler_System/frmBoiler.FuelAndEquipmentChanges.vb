' Handles the boiler form's reactions to changes of unit, fuel, excess air, CO and equipment for
' the base and proposed boilers. The control event handlers share the mboolIsLoading flag. A
' handler returns at once while the flag is set, and code that writes to controls or reloads data
' sets it so the control events it causes are ignored. Equipment edits end in BaseEquipmentChanged
' or ProposedEquipmentChanged. Each of these validates its side and compares stored hash codes,
' stopping early when EqualsLocalHashCodes reports a match. Otherwise it records new hash codes,
' raises DeaeratorUpdated and BoilerUpdated, and recalculates results. Base changes also refresh
' the proposed side, and they rerun the proposed path when the proposed boiler is a special case.
Imports GalviNor.Combustion
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Input
Imports GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Tools
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Util.Collections
Imports SandBar

Namespace Boiler_Room.Boiler_System
Partial Public Class frmBoiler
    Inherits System.Windows.Forms.Form

#Region "Event handlers"

#Region "Unit Change"


    ''' <summary>
    ''' Stores the newly chosen process-steam-reduction unit, then re-expresses the proposed
    ''' boiler's reduction in that unit and shows it again.
    ''' </summary>
    Private Sub ProcessSteamReduction_UnitChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub
        mboolIsLoading = True

        Dim objUnit As Units.SteamProduction.Unit = CType(ucCoolProcessSteamReduction.ComboBox1.SelectedItem, Units.SteamProduction.Unit)
        ' With nothing selected in the unit combo, metric tons per hour is used.
        If objUnit Is Nothing Then
            objUnit = Units.SteamProduction.Unit.MetricTonPerHour
        End If
        ' The unit is recorded before the proposed-boiler check, so it is kept even when no
        ' proposed boiler exists.
        mobjController.UnitManager.SetUnitFor(BaseEquipmentType.BOILER, 37, objUnit)

        mboolIsLoading = False

        If mobjProposedBoiler Is Nothing Then
            Exit Sub
        End If

        ' Rebuilds the quantity from its value read in the new unit, keeping the same enthalpy.
        ' The amount stays the same and only the unit it is held in changes.
        mobjProposedBoiler.ProcessSteamReduction = New Units.SteamProduction(mobjProposedBoiler.ProcessSteamReduction.Value(objUnit), mobjProposedBoiler.ProcessSteamReduction.Enthalpie, objUnit)
        ' The text is written with the flag set, so handlers guarded by the flag ignore the change
        ' this write raises.
        mboolIsLoading = True
        Me.txtProposedProcessSteamReduction.Text = UtilModule.FormatNumber(mobjProposedBoiler.ProcessSteamReduction.Value(objUnit))
        mboolIsLoading = False
        RefreshProposed()
    End Sub

#End Region
#Region "Fuels"

    ''' <summary>
    ''' Rebuilds both fuel lists while keeping the current selections. Each selected name is read
    ''' before the refill and assigned again after it, so a name still listed stays selected. The
    ''' flag stays set throughout so the clears and reselections do not run fuel handlers.
    ''' </summary>
    Public Sub RefreshCboFuelType()
        mboolIsLoading = True
        Dim strSelection As String = CType(Me.cboBaseFuelType.SelectedItem, String)
        Dim strProposed As String = CType(Me.cboProposedFuelType.SelectedItem, String)
        InitializeCboFuelType()
        Me.cboBaseFuelType.SelectedItem = strSelection
        Me.cboProposedFuelType.SelectedItem = strProposed
        mboolIsLoading = False
    End Sub


    ''' <summary>
    ''' Fills both fuel combos from one generated name list in the same order, so base and proposed
    ''' offer identical choices. It does not set the loading flag itself; both callers shown set it
    ''' around the call.
    ''' </summary>
    Private Sub InitializeCboFuelType()
        Me.cboBaseFuelType.Items.Clear()
        Me.cboProposedFuelType.Items.Clear()

        Dim liste As List(Of String) = Fuels.GenerateFuelNameList()
        For Each fuelName As String In liste
            Me.cboBaseFuelType.Items.Add(fuelName)
            Me.cboProposedFuelType.Items.Add(fuelName)
        Next


        AdjustDropDownWidth(Me.cboBaseFuelType)
        AdjustDropDownWidth(Me.cboProposedFuelType)

        ' A boiler whose fuel name is not in the generated list is shown with no selection.
        If mobjBaseBoiler IsNot Nothing Then
            If Not liste.Contains(mobjBaseBoiler.Fuel.Name) Then Me.cboBaseFuelType.SelectedItem = Nothing
        End If

        If mobjProposedBoiler IsNot Nothing Then
            If Not liste.Contains(mobjProposedBoiler.Fuel.Name) Then Me.cboProposedFuelType.SelectedItem = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Refills the fuel lists, replaces the results cache with a new CachedValue instance, then
    ''' redraws the form. It does nothing while the form is loading.
    ''' </summary>
    Public Sub ReloadFuels()
        If IsLoading Then Exit Sub

        mboolIsLoading = True
        InitializeCboFuelType()

        mobjCalculCache = New BaseFramework.CachedValue(Of structBoilerActualResults)
        mboolIsLoading = False
        RefreshForm()
    End Sub

#End Region
#Region "Excess air"
    ''' <summary>
    ''' Switches both boilers to the excess-air calculation chosen in the unit combo, then redraws
    ''' and recalculates both sides.
    ''' </summary>
    Private Sub cboExcessAir_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub
        mboolIsLoading = True

        ConvertExcessAir(CType(mobjBaseBoiler, Boiler))
        ConvertExcessAir(CType(mobjProposedBoiler, Boiler))

        ' The flag must be cleared before BothEquipmentchanged, since the base and proposed paths
        ' return immediately while it is set.
        mboolIsLoading = False
        RefreshForm()
        BothEquipmentchanged(sender, e)
    End Sub

    ''' <summary>
    ''' Parses the CO selection once and has the controller convert both boilers to it. Unlike the
    ''' excess-air handler, this one does not set the flag during the conversion.
    ''' </summary>
    Private Sub cboCO_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub
        Dim objNewValue As CombustionAirCO = CombustionUtil.ParseCombustionAirCO(CStr(Me.cboCOType.ComboBox1.SelectedItem))
        mobjController.BoilerConvertCO(mobjBaseBoiler, objNewValue)
        mobjController.BoilerConvertCO(mobjProposedBoiler, objNewValue)
        RefreshForm()

        BothEquipmentchanged(sender, e)
    End Sub

    ''' <summary>
    ''' Does nothing for a missing boiler, so callers may pass either side unchecked. The selection
    ''' is read and parsed again on every call.
    ''' </summary>
    Private Sub ConvertExcessAir(ByVal boiler As Boiler)
        If boiler Is Nothing Then Exit Sub

        Dim objNewValue As ExcessAirCalculation = CombustionUtil.ParseExcessAirCalculation(CStr(Me.ucCoolExcessAirUnit.ComboBox1.SelectedItem))
        boiler.Combustion.ChangeExcessAirCalculation(objNewValue)
    End Sub
#End Region
#Region "Grouped Equipment changed"


    ''' <summary>
    ''' Runs the base path before the proposed one. When the proposed boiler is a special case,
    ''' BaseEquipmentChanged already runs the proposed path at its end, so that path runs twice
    ''' here.
    ''' </summary>
    Private Sub BothEquipmentchanged(ByVal sender As Object, ByVal e As EventArgs)
        BaseEquipmentChanged(sender, e)
        ProposedEquipmentChanged(sender, e)
    End Sub

    Private Sub BaseCboDeaeratorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub
        If Me.cboBaseDeaeratorName.SelectedItem Is Nothing Then Exit Sub
        ' Either of the two resource strings means no deaerator: the base boiler is unlinked and
        ' its deaerator name cleared.
        If Me.cboBaseDeaeratorName.SelectedItem = ResourcesUtil.GetString(903) Or Me.cboBaseDeaeratorName.SelectedItem = ResourcesUtil.GetString(902) Then
            Me.mobjBaseBoiler.HasDeaeratorInPlace = False
            Me.mobjBaseBoiler.DeaeratorName = ""
        Else
            ' Another name relinks the boiler and reloads deaerator data only when no deaerator is
            ' loaded or the loaded one has a different name, so choosing the current deaerator
            ' again skips the reload. The reload runs under the flag so the controls it fills do
            ' not re-enter these handlers.
            If mobjBaseDeaerator Is Nothing OrElse mobjBaseDeaerator.Name <> Me.cboBaseDeaeratorName.SelectedItem Then
                Me.mobjBaseBoiler.DeaeratorName = CType(Me.cboBaseDeaeratorName.SelectedItem, String)
                Me.mobjBaseBoiler.HasDeaeratorInPlace = True
                mboolIsLoading = True
                ReloadBaseDeaeratorInfo()
                mboolIsLoading = False
            End If
        End If
        ' Recalculation runs in every branch, including when the deaerator was removed.
        BaseEquipmentChanged(sender, e)
        RefreshBase()
    End Sub


    ''' <summary>
    ''' General handler for base controls: it recalculates the base side and then redraws it.
    ''' BaseCboCombustionEquipmentChanged below has the same body.
    ''' </summary>
    Private Sub BaseCboEquipmentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub
        BaseEquipmentChanged(sender, e)
        RefreshBase()
    End Sub

    Private Sub BaseCboCombustionEquipmentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub
        BaseEquipmentChanged(sender, e)
        RefreshBase()
    End Sub


    ''' <summary>
    ''' Applies the economizer checkbox to the base combustion model, then refills the final
    ''' flue-gas temperature box from whichever temperature now governs it. A boiler without
    ''' combustion only gets the recalculation at the end.
    ''' </summary>
    Private Sub BaseChkEconomiserEquipmentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub
        If mobjBaseBoiler IsNot Nothing AndAlso mobjBaseBoiler.IsUsingCombustion Then
            mboolIsLoading = True
            Dim boolIsFluegasTempChanged As Boolean = False
            mobjBaseBoiler.Combustion.IsUsingLoadPreheater = Me.chkBaseEconomizerInstalled.Checked

            ' One unit combo serves both sides; with no selection the base temperature unit is
            ' used.
            Dim objFluegasTempUnit As Units.Temperature.Unit = CType(Me.ucCoolFlueGasFinalTemperatureUnit.ComboBox1.SelectedItem, Units.Temperature.Unit)
            If objFluegasTempUnit Is Nothing Then objFluegasTempUnit = Units.Temperature.Unit.BaseUnit
            ' Economizer air preheating takes priority over the load preheater, so while air
            ' preheating is on, toggling the checkbox does not change which temperature is shown.
            ' With neither in use, the combustion's own final flue-gas temperature is shown.
            If mobjBaseBoiler.Combustion.IsUsingEconomizerAirPreheating Then
                If UnitUtil.IsValidNumber(mobjBaseBoiler.Combustion.EconomizerAirPreheatingFluegasTemperature) Then
                    Me.txtBaseFlueGasFinalTemperature.Text = UtilModule.FormatNumber(mobjBaseBoiler.Combustion.EconomizerAirPreheatingFluegasTemperature.Value(objFluegasTempUnit))
                    boolIsFluegasTempChanged = True
                End If
            ElseIf mobjBaseBoiler.Combustion.IsUsingLoadPreheater Then
                If UnitUtil.IsValidNumber(mobjBaseBoiler.BoilerFeedWaterFinalTemperature) Then
                    Me.txtBaseFlueGasFinalTemperature.Text = UtilModule.FormatNumber(mobjBaseBoiler.BoilerFeedWaterFinalTemperature.Value(objFluegasTempUnit))
                    boolIsFluegasTempChanged = True
                End If
            Else
                If UnitUtil.IsValidNumber(mobjBaseBoiler.Combustion.FlueGasFinalTemperature) Then
                    Me.txtBaseFlueGasFinalTemperature.Text = UtilModule.FormatNumber(mobjBaseBoiler.Combustion.FlueGasFinalTemperature.Value(objFluegasTempUnit))
                    boolIsFluegasTempChanged = True
                End If
            End If
            ' If the chosen temperature is not a valid number, the box gets the formatted
            ' Decimal.MaxValue rather than keeping its old text.
            If Not boolIsFluegasTempChanged Then Me.txtBaseFlueGasFinalTemperature.Text = UtilModule.FormatNumber(Decimal.MaxValue)
            mboolIsLoading = False
        End If
        ' Called after the flag is cleared, otherwise the recalculation would return at its first
        ' line.
        BaseCboEquipmentChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Main recalculation for the base boiler. The early exit on matching hash codes restores the
    ''' cursor and flag but skips UpdateControlsStatus and the special-case rerun of the proposed
    ''' path.
    ''' </summary>
    Private Sub BaseEquipmentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub
        If mobjBaseBoiler Is Nothing Then Exit Sub
        mboolIsLoading = True
        Me.Cursor = Cursors.WaitCursor
        ' Validate
        If mobjBaseBoiler IsNot Nothing Then
            ' Validate feedwater information
            ValidateFeedwaterInformation(sender, False)
            ValidateDeaeratorInformation(False)
            ValidateSteamUsers(False)
            ValidateGeneralDescription(False)
            ValidateCombustionAir(False)
            ValidateBaseConnection(sender, e)
            ' As in RefreshForm, the base is validated before RefreshProposed calculates from it.
            ValidateBase(Nothing)
            ' RefreshProposed runs with the loading state cleared through the IsLoading property.
            ' The field is set again right after so the later steps stay guarded.
            IsLoading = False
            RefreshProposed()
            mboolIsLoading = True

            ' A change of linked deaerator or feedwater stream is reported to listeners and the
            ' controller before the hash check, so it is sent even when the early exit follows.
            ' With the deaerator combo as sender, DeaeratorUpdated can be raised a second time
            ' further down.
            If sender Is Me.cboBaseDeaeratorName Or sender Is Me.cboBaseFeedWaterName Then
                RaiseEvent DeaeratorUpdated(sender, New UpdateEquipmentArg(Of Deaerator)(mintBaseDeaeratorIndex, mobjBaseDeaerator, False))
                If sender Is Me.cboBaseDeaeratorName Then mobjController.BoilerChildForm_LinkUpdated(CType(Me.cboBaseDeaeratorName.SelectedItem, String), False) Else mobjController.BoilerChildForm_LinkUpdated(CType(Me.cboBaseFeedWaterName.SelectedItem, String), False)
            End If

            ' On a match the method leaves here and resets the flag and cursor itself, since the
            ' closing lines are not reached.
            If Me.EqualsLocalHashCodes(False) Then
                mboolIsLoading = False
                Me.Cursor = Cursors.Default
                Exit Sub
            Else
                ' Save the original hashcode in memory during the process. After the process,
                ' We will check if the hashcode has changed.
                mintBaseBoilerHashCode = mobjBaseBoiler.GetHashCode
                If mobjBaseDeaerator IsNot Nothing Then
                    mintBaseDeaeratorHashCode = mobjBaseDeaerator.GetHashCode
                Else
                    ' -1 marks a missing deaerator; the feedwater stream below uses the same
                    ' marker.
                    mintBaseDeaeratorHashCode = -1
                End If
                If mobjBaseFeedwater IsNot Nothing Then
                    mintBaseFeedwaterHashCode = CalculateFeedwaterStreamHashCode(mobjBaseFeedwater, False)
                Else
                    mintBaseFeedwaterHashCode = -1
                End If
            End If
            ValidateBase(Nothing)
            ' Get deaerator information
            If IsSenderDeaeratorProperties(sender, False) Then
                ' The deaerator event is raised only for deaerator-related senders, and only when
                ' a deaerator object is loaded and the boiler has one in place.
                If mobjBaseDeaerator IsNot Nothing And mobjBaseBoiler IsNot Nothing AndAlso mobjBaseBoiler.HasDeaeratorInPlace Then
                    RaiseEvent DeaeratorUpdated(sender, New UpdateEquipmentArg(Of Deaerator)(mintBaseDeaeratorIndex, mobjBaseDeaerator, False))
                End If
            End If
            ' Calculate the base information
            RaiseEvent BoilerUpdated(sender, New UpdateEquipmentArg(Of Boiler)(mintBaseBoilerRoomIndex, mobjBaseBoiler, False))
            ' Validated again after the BoilerUpdated listeners have run and before the results
            ' are calculated.
            Me.ValidateBase(Nothing)
            CalculateActualResults()
        End If
        UpdateControlsStatus(False)
        mboolIsLoading = False

        ' The flag is cleared before this point so the proposed path, which returns while it is
        ' set, can run for a special-case proposed boiler.
        If mobjProposedBoiler IsNot Nothing Then
            If mobjProposedBoiler.IsSpecialCase Then ProposedEquipmentChanged(sender, e)
        End If
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Identifies deaerator-related senders by reference: the deaerator and feedwater name combos,
    ''' the operating temperature and pressure boxes, and the pressure and temperature radio buttons
    ''' of the chosen side. Any other sender, including Nothing, gives False.
    ''' </summary>
    Private Function IsSenderDeaeratorProperties(ByVal sender As Object, ByVal isProposed As Boolean) As Boolean

        If isProposed Then
            If sender Is Me.cboProposedDeaeratorName Or sender Is Me.cboProposedFeedWaterName Then Return True
            If sender Is Me.txtProposedDeaeratorOperatingTemperature Or sender Is Me.txtProposedDeaeratorPressure Then Return True
            If sender Is Me.radioProposedPressure Or sender Is Me.radioProposedTemperature Then Return True
        Else
            If sender Is Me.cboBaseDeaeratorName Or sender Is Me.cboBaseFeedWaterName Then Return True
            If sender Is Me.txtBaseDeaeratorOperatingTemperature Or sender Is Me.txtBaseDeaeratorPressure Then Return True
            If sender Is Me.radioBasePressure Or sender Is Me.radioBaseTemperature Then Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Proposed version of BaseCboDeaeratorChanged. Either resource string unlinks the deaerator.
    ''' Another name relinks it and reloads under the flag only when it differs from the loaded one.
    ''' The proposed side is then recalculated and redrawn.
    ''' </summary>
    Private Sub ProposedCboDeaeratorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub
        If Me.cboProposedDeaeratorName.SelectedItem Is Nothing Then Exit Sub

        If Me.cboProposedDeaeratorName.SelectedItem = ResourcesUtil.GetString(903) Or Me.cboProposedDeaeratorName.SelectedItem = ResourcesUtil.GetString(902) Then
            Me.mobjProposedBoiler.HasDeaeratorInPlace = False
            Me.mobjProposedBoiler.DeaeratorName = ""
        Else
            If mobjProposedDeaerator Is Nothing OrElse mobjProposedDeaerator.Name <> Me.cboProposedDeaeratorName.SelectedItem Then
                Me.mobjProposedBoiler.DeaeratorName = CType(Me.cboProposedDeaeratorName.SelectedItem, String)
                Me.mobjProposedBoiler.HasDeaeratorInPlace = True
                mboolIsLoading = True
                Me.ReloadProposedDeaeratorInfo()
                mboolIsLoading = False
            End If
        End If
        ProposedEquipmentChanged(sender, e)
        Me.RefreshProposed()
    End Sub

    ''' <summary>
    ''' General handler for proposed controls; ProposedCboCombustionEquipmentChanged below has the
    ''' same body.
    ''' </summary>
    Private Sub ProposedCboEquipmentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub
        ProposedEquipmentChanged(sender, e)
        Me.RefreshProposed()
    End Sub

    Private Sub ProposedCboCombustionEquipmentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub
        ProposedEquipmentChanged(sender, e)
        Me.RefreshProposed()
    End Sub

    ''' <summary>
    ''' Same logic as the base economizer handler for the proposed boiler. It reads the unit from
    ''' the same shared combo and writes the proposed flue-gas box.
    ''' </summary>
    Private Sub ProposedChkEconomizerEquipmentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub
        If mobjProposedBoiler IsNot Nothing AndAlso mobjProposedBoiler.IsUsingCombustion Then
            mboolIsLoading = True
            Dim boolIsFluegasTempChanged As Boolean = False
            mobjProposedBoiler.Combustion.IsUsingLoadPreheater = Me.chkProposedEconomizerInstalled.Checked

            Dim objFluegasTempUnit As Units.Temperature.Unit = CType(Me.ucCoolFlueGasFinalTemperatureUnit.ComboBox1.SelectedItem, Units.Temperature.Unit)
            If objFluegasTempUnit Is Nothing Then objFluegasTempUnit = Units.Temperature.Unit.BaseUnit
            If mobjProposedBoiler.Combustion.IsUsingEconomizerAirPreheating Then
                If UnitUtil.IsValidNumber(mobjProposedBoiler.Combustion.EconomizerAirPreheatingFluegasTemperature) Then
                    Me.txtProposedFlueGasFinalTemperature.Text = UtilModule.FormatNumber(mobjProposedBoiler.Combustion.EconomizerAirPreheatingFluegasTemperature.Value(objFluegasTempUnit))
                    boolIsFluegasTempChanged = True
                End If
            ElseIf mobjProposedBoiler.Combustion.IsUsingLoadPreheater Then
                If UnitUtil.IsValidNumber(mobjProposedBoiler.BoilerFeedWaterFinalTemperature) Then
                    Me.txtProposedFlueGasFinalTemperature.Text = UtilModule.FormatNumber(mobjProposedBoiler.BoilerFeedWaterFinalTemperature.Value(objFluegasTempUnit))
                    boolIsFluegasTempChanged = True
                End If
            Else
                If UnitUtil.IsValidNumber(mobjProposedBoiler.Combustion.FlueGasFinalTemperature) Then
                    Me.txtProposedFlueGasFinalTemperature.Text = UtilModule.FormatNumber(mobjProposedBoiler.Combustion.FlueGasFinalTemperature.Value(objFluegasTempUnit))
                    boolIsFluegasTempChanged = True
                End If
            End If
            If Not boolIsFluegasTempChanged Then Me.txtProposedFlueGasFinalTemperature.Text = UtilModule.FormatNumber(Decimal.MaxValue)
            mboolIsLoading = False
        End If
        ProposedCboEquipmentChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Proposed version of BaseEquipmentChanged. It validates and refreshes no other side before
    ''' the hash check. It copies the load-variation checkbox into IsSpecialCase only after the hash
    ''' check, so on the early exit IsSpecialCase keeps its old value.
    ''' </summary>
    Private Sub ProposedEquipmentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub
        If mobjProposedBoiler Is Nothing Then Exit Sub
        mboolIsLoading = True
        Me.Cursor = Cursors.WaitCursor
        ' validate
        If mobjProposedBoiler IsNot Nothing Then
            ValidateFeedwaterInformation(sender, True)
            ValidateDeaeratorInformation(True)
            ValidateSteamUsers(True)
            ValidateGeneralDescription(True)
            ValidateCombustionAir(True)
            ValidateProposedConnection(sender, e)

            mboolIsLoading = True
            ' Get feedwater information

            If sender Is Me.cboProposedDeaeratorName Or sender Is Me.cboProposedFeedWaterName Then
                ' Link changes are reported before the hash check, so listeners and the controller
                ' get them even when the early exit follows.
                RaiseEvent DeaeratorUpdated(sender, New UpdateEquipmentArg(Of Deaerator)(mintProposedDeaeratorIndex, mobjProposedDeaerator, True))
                If sender Is Me.cboProposedDeaeratorName Then mobjController.BoilerChildForm_LinkUpdated(CType(Me.cboProposedDeaeratorName.SelectedItem, String), True) Else mobjController.BoilerChildForm_LinkUpdated(CType(Me.cboProposedFeedWaterName.SelectedItem, String), True)
            End If

            If Me.EqualsLocalHashCodes(True) Then
                mboolIsLoading = False
                Me.Cursor = Cursors.Default
                Exit Sub
            Else

                mintProposedBoilerHashCode = mobjProposedBoiler.GetHashCode
                If mobjProposedDeaerator IsNot Nothing Then
                    mintProposedDeaeratorHashCode = mobjProposedDeaerator.GetHashCode
                Else
                    mintProposedDeaeratorHashCode = -1
                End If
                If mobjProposedFeedwater IsNot Nothing Then
                    mintProposedFeedwaterHashCode = CalculateFeedwaterStreamHashCode(mobjProposedFeedwater, True)
                Else
                    mintProposedFeedwaterHashCode = -1
                End If
            End If

            ' Set before the events and calculation so that listeners and
            ' RefreshProposedSteamProduction see the current load-variation choice.
            ' BaseEquipmentChanged also reads this value to decide whether to rerun this path.
            mobjProposedBoiler.IsSpecialCase = Me.chkProposedLoadVariation.Checked
            ValidateProposed(Nothing)

            ' Get deaerator information
            If IsSenderDeaeratorProperties(sender, True) Then
                If mobjProposedDeaerator IsNot Nothing And mobjProposedBoiler IsNot Nothing AndAlso mobjProposedBoiler.HasDeaeratorInPlace Then
                    RaiseEvent DeaeratorUpdated(sender, New UpdateEquipmentArg(Of Deaerator)(mintProposedDeaeratorIndex, mobjProposedDeaerator, True))
                End If
            End If
            ' Calculate
            RaiseEvent BoilerUpdated(sender, New UpdateEquipmentArg(Of Boiler)(mintProposedBoilerRoomIndex, mobjProposedBoiler, True))
            ValidateProposed(Nothing)

            CalculateActualResults()
            ' Steam figures are shown only after the calculation, and only for a special-case
            ' boiler.
            RefreshProposedSteamProduction()
        End If
        mboolIsLoading = False
        ' Unlike the base path, UpdateControlsStatus runs here with the flag already cleared.
        UpdateControlsStatus(True)
        mboolIsLoading = False
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Shows the proposed boiler's steam produced and its capacity in the selected steam unit, or
    ''' in the base unit when none is chosen, passing one digit to the formatter. It does nothing
    ''' unless the proposed boiler is a special case.
    ''' </summary>
    Private Sub RefreshProposedSteamProduction()
        If mobjProposedBoiler Is Nothing Then Exit Sub
        If Not mobjProposedBoiler.IsSpecialCase Then Exit Sub
        Dim objUnit As Units.SteamProduction.Unit = CType(Me.ucCoolSteamProductionUnit.ComboBox1.SelectedItem, Units.SteamProduction.Unit)
        If objUnit Is Nothing Then objUnit = Units.SteamProduction.Unit.BaseUnit
        Dim intDigit As Integer = 1
        Me.txtProposedSteamProduced.Text = UtilModule.FormatNumber(mobjProposedBoiler.SteamProduced.Value(objUnit), intDigit)
        Me.txtProposedBoilerCapacity.Text = UtilModule.FormatNumber(mobjProposedBoiler.Capacity.Value(objUnit), intDigit)
    End Sub


#End Region
#End Region

End Class
End Namespace
