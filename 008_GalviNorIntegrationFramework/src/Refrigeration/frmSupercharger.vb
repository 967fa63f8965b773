' A Windows Forms form that shows one supercharger, found by the form's Name, side by side in a
' base model and a proposed model. For each side, Refresh*Equipment rereads the equipment from its
' model and wraps it in a Supercharger. It then rebuilds that side's stream, compressor and
' desuperheater lists, calls RefreshForm, recalculates results, validates and logs errors.
' RefreshForm writes units and values for both sides, and recalculates results each time it runs.
' While a side's mboolSomethingChanging flag is set, that side's equipment object and most of its
' fields are left as they are. Setting ModelBase or ModelProposed attaches handlers and refreshes
' that side.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Extensions
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Units
Imports GalviNor.Util.Collections
Imports GalviNor.Util.Form.ColorTheme
Imports GalviNor.Util.Form.Counter
Imports GalviNor.Util.UtilModule
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl

Namespace Refrigeration
Partial Public Class frmSupercharger
    Inherits AUtilityEquipmentForm
    Implements IRefrigerationForm


    ''' <summary>
    ''' RefreshForm later selects the model's current unit in these same combo boxes, so the lists
    ''' must already hold the units for that selection to match an entry.
    ''' </summary>
    Private Sub InitializeCboUnits()
        UnitsHelper.FeedUnitsToComboBox(Me.UcCoolDeltaTHX.ComboBox1, Units.DeltaTemperature.Unit.BaseUnit, 1, Nothing)
        UnitsHelper.FeedUnitsToComboBox(Me.UcCoolDischargePressure.ComboBox1, Units.Pressure.Unit.Baseunit, 4, Nothing)
        UnitsHelper.FeedUnitsToComboBox(Me.UcCoolDischargePressure.ComboBox1, Units.Pressure.Unit.Baseunit, 4, Nothing)
        UnitsHelper.FeedUnitsToComboBox(Me.UcCoolSaturatedTemperature.ComboBox1, Units.Temperature.Unit.BaseUnit, 1, Nothing)
    End Sub
    ''' <summary>
    ''' Handlers are attached by index, so item 0 must stay Rename and item 1 Delete. The item names
    ''' let other code find an entry by name rather than by position.
    ''' </summary>
    Private Sub Init()
        Dim menu As ContextMenuStrip = New ContextMenuStrip()
        menu.Items.Add(ResourcesUtil.GetString(STR_RENAME))
        menu.Items.Add(ResourcesUtil.GetString(STR_DELETE))
        menu.Items(0).Name = "cmdRename"
        menu.Items(1).Name = "cmdDelete"
        Me.ContextMenuStrip = menu

        ' Clearing first keeps a repeated call from adding the two methods twice. The entries are
        ' display strings, which is why RefreshForm selects one by passing the stored method
        ' through the same Parser function.
        Me.cboProposedCalculationMethod.Items.Clear()
        Me.cboProposedCalculationMethod.Items.Add(Parser.SuperchargerCalculationMethodToString(Parser.SuperchargerCalculationMethod.OperationWithMinimumWorkingPressure))
        Me.cboProposedCalculationMethod.Items.Add(Parser.SuperchargerCalculationMethodToString(Parser.SuperchargerCalculationMethod.UserProvidedWorkingPressure))
        AdjustDropDownWidth(Me.cboProposedCalculationMethod)

        AddHandler menu.Items(0).Click, AddressOf Rename
        AddHandler menu.Items(1).Click, AddressOf Delete
    End Sub

    ''' <summary>
    ''' Each display unit is read once from the unit manager and used both to select the combo item
    ''' and to convert the values of both sides, so base and proposed always show the same units.
    ''' </summary>
    Public Overrides Sub RefreshForm()
        Dim CoolDeltaTHXUnit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.SUPERCHARGER, enumSupercharger.MinimumTemperatureApproach)
        Dim CoolDischargePressureUnit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.SUPERCHARGER, enumSupercharger.SuperchargerDischargePressure)
        Dim CoolSaturatedTemperatureUnit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.SUPERCHARGER, enumSupercharger.SaturatedTemperature)

        Me.UcCoolDeltaTHX.ComboBox1.SelectedItem = CoolDeltaTHXUnit
        Me.UcCoolDischargePressure.ComboBox1.SelectedItem = CoolDischargePressureUnit
        Me.UcCoolSaturatedTemperature.ComboBox1.SelectedItem = CoolSaturatedTemperatureUnit

        ' Marks the span in which this method writes base controls. It is cleared afterwards even
        ' when no base equipment exists.
        mboolIsDisplayingInBase = True
        If Not mobjBaseEquip Is Nothing Then
            ' Results are recalculated from the room on every refresh, even when the fields below
            ' are skipped.
            mobjBaseEquip.SuperchargerResults = mobjController.ModelBase.Room.CalculateEquipment(Me.Name, BaseEquipmentType.SUPERCHARGER)

            ' During a base change the title and input fields are left untouched, and only the
            ' saturated temperature below is rewritten.
            If Not mboolSomethingChangingInBase Then
                ' Both sides write the title. When both exist, the proposed name, written later,
                ' is the one shown.
                Me.Text = ResourcesUtil.GetString(STR_SUPERCHARGER) + " (" + mobjBaseEquip.Name + ")"
                UcEquipmentBar1.Title = ResourcesUtil.GetString(STR_SUPERCHARGER) + " - " + mobjBaseEquip.Name
                Me.tbBaseDeltaTHX.Text = FormatNumber(mobjBaseEquip.DeltaTHX.Value(CoolDeltaTHXUnit), Supercharger.GetDecimalPrecision(enumSupercharger.MinimumTemperatureApproach))
                Me.tbBaseDischargePressure.Text = FormatNumber(mobjBaseEquip.DischargePressure.Value(CoolDischargePressureUnit), Supercharger.GetDecimalPrecision(enumSupercharger.SuperchargerDischargePressure))
                Me.tbBaseIsentropicEff.Text = FormatNumber(mobjBaseEquip.IsentropicEfficacitY, Supercharger.GetDecimalPrecision(enumSupercharger.IsentropicEfficiencyAtFullLoad))
                Me.tbBaseAverageLoad.Text = FormatNumber(mobjBaseEquip.PercOfFullLoad, Supercharger.GetDecimalPrecision(enumSupercharger.AverageLoad))
                Me.cbBaseRefrigerantSubcooler.Checked = mobjBaseEquip.RefrigerantSubcooler
                Me.tbBaseMotorEfficiency.Text = FormatNumber(mobjBaseEquip.MotorEfficiency, Supercharger.GetDecimalPrecision(enumSupercharger.MotorEfficiency))
                Me.tbBaseOperatingHours.Text = FormatNumber(mobjBaseEquip.OperatingHours, Supercharger.GetDecimalPrecision(enumSupercharger.OperatingHours))

                ' An empty refrigerant name shows "n/a" instead of being passed to the parser.
                If IsNullOrEmptyString(RefrigerationRoom.Parse(mobjModelBase.Room).RefrigerantUsed(Me.Name)) Then
                    Me.tbBaseRefrigerantUsed.Text = "n/a"
                Else
                    Me.tbBaseRefrigerantUsed.Text = Parser.RefrigerantToString(RefrigerationRoom.Parse(mobjModelBase.Room).RefrigerantUsed(Me.Name))
                End If
            End If

            ' The saturated temperature comes from the room's compressor discharge temperature for
            ' this name, not from the equipment. It is refreshed even while a change is in
            ' progress.
            Me.tbBaseSaturatedTemperature.Text = FormatNumber(RefrigerationRoom.Parse(mobjModelBase.Room).CompressorDischargeTemperature(mobjBaseEquip.Name).Value(CoolSaturatedTemperatureUnit), Supercharger.GetDecimalPrecision(enumSupercharger.SaturatedTemperature))
        End If
        mboolIsDisplayingInBase = False

        mboolIsDisplayingInProposed = True
        If Not mobjProposedEquip Is Nothing Then
            ' Mirrors the base block above, using the proposed model, flags and controls.
            mobjProposedEquip.SuperchargerResults = mobjController.ModelProposed.Room.CalculateEquipment(Me.Name, BaseEquipmentType.SUPERCHARGER)
            If Not mboolSomethingChangingInProposed Then
                Me.Text = ResourcesUtil.GetString(STR_SUPERCHARGER) + " (" + mobjProposedEquip.Name + ")"
                UcEquipmentBar1.Title = ResourcesUtil.GetString(STR_SUPERCHARGER) + " - " + Me.mobjProposedEquip.Name
                Me.tbProposedDeltaTHX.Text = FormatNumber(mobjProposedEquip.DeltaTHX.Value(CoolDeltaTHXUnit), Supercharger.GetDecimalPrecision(enumSupercharger.MinimumTemperatureApproach))
                Me.tbProposedDischargePressure.Text = FormatNumber(mobjProposedEquip.DischargePressure.Value(CoolDischargePressureUnit), Supercharger.GetDecimalPrecision(enumSupercharger.SuperchargerDischargePressure))
                Me.tbProposedIsentropicEff.Text = FormatNumber(mobjProposedEquip.IsentropicEfficacitY, Supercharger.GetDecimalPrecision(enumSupercharger.IsentropicEfficiencyAtFullLoad))
                Me.tbProposedAverageLoad.Text = FormatNumber(mobjProposedEquip.PercOfFullLoad, Supercharger.GetDecimalPrecision(enumSupercharger.AverageLoad))
                Me.cbProposedRefrigerantSubcooler.Checked = mobjProposedEquip.RefrigerantSubcooler
                Me.tbProposedMotorEfficiency.Text = FormatNumber(mobjProposedEquip.MotorEfficiency, Supercharger.GetDecimalPrecision(enumSupercharger.MotorEfficiency))
                Me.tbProposedOperatingHours.Text = FormatNumber(mobjProposedEquip.OperatingHours, Supercharger.GetDecimalPrecision(enumSupercharger.OperatingHours))
                ' Selecting by display string works only because Init added the items with this
                ' same conversion.
                Me.cboProposedCalculationMethod.SelectedItem = Parser.SuperchargerCalculationMethodToString(mobjProposedEquip.CalculationMethod)
                Me.cbDefineHxToBeReuse.Checked = mobjProposedEquip.UseNTUMethod

                ' The refrigerant lookup for the proposed side is keyed by the form's Name.
                If IsNullOrEmptyString(RefrigerationRoom.Parse(mobjModelProposed.Room).RefrigerantUsed(Me.Name)) Then
                    Me.tbProposedRefrigerantUsed.Text = "n/a"
                Else
                    Me.tbProposedRefrigerantUsed.Text = Parser.RefrigerantToString(RefrigerationRoom.Parse(Me.mobjModelProposed.Room).RefrigerantUsed(Me.Name))
                End If

            End If
            Me.tbProposedSaturatedTemperature.Text = FormatNumber(RefrigerationRoom.Parse(mobjModelProposed.Room).CompressorDischargeTemperature(mobjProposedEquip.Name).Value(CoolSaturatedTemperatureUnit), Supercharger.GetDecimalPrecision(enumSupercharger.SaturatedTemperature))
        End If
        mboolIsDisplayingInProposed = False

        ' Labels and help are updated after both sides are written, so they see the final values.
        UpdateFormLabels()
        UpdateHelpInfo()

        ' Update the copy combobox: based on if there's a proposed equipment
        UcEquipmentBar1.UpdateCopyCombobox(Not mobjBaseEquip Is Nothing, Not mobjProposedEquip Is Nothing)

        RefreshControlBackColor(Me, mobjController.MainController.ColorTheme)
    End Sub

    ''' <summary>
    ''' An equipment that appears enables the base controls, and one that disappears clears and
    ''' disables them. A new Supercharger wrapper is built on every refresh that is not suppressed
    ''' by the change flag.
    ''' </summary>
    Public Overrides Sub RefreshBaseEquipment()

        Dim equipName As String = Me.Name

        If Not mboolSomethingChangingInBase Then
            Dim eq As BaseEquipment = mobjModelBase.GetEquipment(equipName)

            ' Enable state changes only when the equipment moves between absent and present. If it
            ' stays present or stays absent, the controls keep their current state.
            If mobjBaseEquip Is Nothing And Not eq Is Nothing Then
                SetControlsEnableStatus(True, False)
            ElseIf Not mobjBaseEquip Is Nothing And eq Is Nothing Then
                InitializeControls(False)
                SetControlsEnableStatus(False, False)
            End If

            If Not eq Is Nothing Then
                mobjBaseEquip = New Supercharger(eq)
            Else
                mobjBaseEquip = Nothing
            End If

            ' RefreshStreamList must be before RefreshBaseCompressorsList, Since proposed compressors have no stream 
            RefreshStreamList(False)
            RefreshBaseCompressorsList()
            RefreshBaseDesuperheaterList()

        End If

        ' RefreshForm runs even during a change. Results are then calculated again here before
        ' validation.
        RefreshForm()

        If Not mobjBaseEquip Is Nothing Then
            mobjBaseEquip.SuperchargerResults = mobjController.ModelBase.Room.CalculateEquipment(equipName, BaseEquipmentType.SUPERCHARGER)

            ' The validation stack feeds both the textbox highlighting (False selects the base
            ' side) and the controller's error log. Items carry the localized base label.
            Dim colInvalid As Stack(Of ValidationItem) = mobjController.ModelBase.Room.ValidateEquipment(equipName, ResourcesUtil.GetString(STR_BASE_SMALL), Nothing)
            UpdateInvalidTextbox(colInvalid, False)
            mobjController.AddErrorLog(colInvalid)
        End If

        ' Potential and heat-recovery results are refreshed whether or not a base equipment
        ' exists.
        RefreshPotentialResults()
        RefreshHeatRecoveryResults()

        UpdateControlsStatus()

    End Sub

    ''' <summary>
    ''' Same sequence as RefreshBaseEquipment, with True selecting the proposed side throughout.
    ''' </summary>
    Public Overrides Sub RefreshProposedEquipment()

        Dim equipName As String = Me.Name

        If Not mboolSomethingChangingInProposed Then

            Dim eq As BaseEquipment = mobjModelProposed.GetEquipment(equipName)

            ' As on the base side, enable state changes only on an absent-to-present or
            ' present-to-absent transition.
            If mobjProposedEquip Is Nothing And Not eq Is Nothing Then
                SetControlsEnableStatus(True, True)
            ElseIf Not mobjProposedEquip Is Nothing And eq Is Nothing Then
                InitializeControls(True)
                SetControlsEnableStatus(False, True)
            End If

            If Not eq Is Nothing Then
                mobjProposedEquip = New Supercharger(eq)
            Else
                mobjProposedEquip = Nothing
            End If

            ' RefreshStreamList must be before RefreshProposedCompressorsList, Since proposed compressors have no stream 
            RefreshStreamList(True)
            RefreshProposedCompressorsList()
            RefreshProposedDesuperheaterList()

        End If

        RefreshForm()

        If Not mobjProposedEquip Is Nothing Then
            mobjProposedEquip.SuperchargerResults = mobjController.ModelProposed.Room.CalculateEquipment(equipName, BaseEquipmentType.SUPERCHARGER)

            ' Items here are labelled with the localized proposed string, which keeps them apart
            ' from base items in the shared error log.
            Dim colInvalid As Stack(Of ValidationItem) = mobjController.ModelProposed.Room.ValidateEquipment(equipName, ResourcesUtil.GetString(STR_PROPOSED_SMALL), Nothing)
            UpdateInvalidTextbox(colInvalid, True)
            mobjController.AddErrorLog(colInvalid)
        End If

        RefreshPotentialResults()
        RefreshHeatRecoveryResults()

        UpdateControlsStatus()

    End Sub

    ''' <summary>
    ''' Setting the model attaches handlers and rereads the base equipment. RefreshBaseEquipment
    ''' already ends by calling RefreshForm, so the form is redrawn a second time here.
    ''' </summary>
    Public Shadows Property ModelBase As AUtilityModel
        Get
            Return mobjModelBase
        End Get
        Set(ByVal value As AUtilityModel)
            mobjModelBase = value
            AddEventHandlers()
            RefreshBaseEquipment()
            RefreshForm()
        End Set
    End Property

    ''' <summary>
    ''' Proposed counterpart of ModelBase, with the same order of steps.
    ''' </summary>
    Public Shadows Property ModelProposed As AUtilityModel
        Get
            Return mobjModelProposed
        End Get
        Set(ByVal value As AUtilityModel)
            mobjModelProposed = value
            AddEventHandlers()
            RefreshProposedEquipment()
            RefreshForm()
        End Set
    End Property

    ''' <summary>
    ''' The setter casts with CType. Nothing passes through, and a value of another runtime type
    ''' fails the cast.
    ''' </summary>
    Public Overrides Property EquipmentBase As BaseEquipment
        Get
            Return mobjBaseEquip
        End Get
        Set(ByVal value As BaseEquipment)
            mobjBaseEquip = CType(value, Supercharger)
        End Set
    End Property

    Public Overrides Property EquipmentProposed As BaseEquipment
        Get
            Return mobjProposedEquip
        End Get
        Set(ByVal value As BaseEquipment)
            mobjProposedEquip = CType(value, Supercharger)
        End Set
    End Property

    ''' <summary>
    ''' Lists every refrigeration compressor in the base room, disables those the controller does
    ''' not offer for this supercharger, and checks those whose SuperchargerName equals this name.
    ''' Example: room C1, C2, C3; available C1, C2; only C2 names this supercharger. The result is
    ''' all three listed, C3 disabled and C2 checked.
    ''' </summary>
    Public Sub RefreshBaseCompressorsList()
        mboolIsDisplayingInBase = True

        If Not mobjBaseEquip Is Nothing Then

            Dim allComp As New List(Of String)
            Dim disabledComp As New List(Of String)
            Dim selectedComp As New List(Of String)
            Dim availableComps As New List(Of String)
            availableComps = RefrigerationController.Parse(mobjController).GenerateAvailableCompressorsFor(mobjBaseEquip.Name, mobjBaseEquip.EquipmentType, False)
            allComp = mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.COMPRESSORREFRIGERATION)
            For Each CompName As String In allComp
                ' An unavailable compressor skips the ownership check, so no entry is both
                ' disabled and checked.
                If Not availableComps.Contains(CompName) Then
                    disabledComp.Add(CompName) ' Created in proposed, won't be available in base
                    Continue For
                End If
                Dim Comp As BaseEquipment = mobjModelBase.Equipments.Find(CompName)
                Dim Comp2 As Compressor = Nothing
                ' If Find returns Nothing or a non-Compressor, Comp2 stays Nothing and the entry
                ' is simply left unchecked.
                If TypeOf Comp Is Compressor Then
                    Comp2 = CType(Comp, Compressor)
                End If
                If Not Comp2 Is Nothing Then
                    If Comp2.SuperchargerName = mobjBaseEquip.Name Then
                        selectedComp.Add(CompName)
                    End If
                End If
            Next
            ' All three lists are built fully before being handed to the control in one pass.
            Me.ucBaseCompressorList.AllItems = allComp
            Me.ucBaseCompressorList.CheckedItems = selectedComp
            Me.ucBaseCompressorList.DisabledItems = disabledComp

        End If
        ' When no base equipment exists, the checklist keeps whatever it showed before, and the
        ' flag is still cleared.
        mboolIsDisplayingInBase = False
    End Sub
End Class
End Namespace
