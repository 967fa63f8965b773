' The form keeps two furnace objects, base and proposed, in step with their text boxes, checkboxes
' and spinners. The change handlers copy screen values into an object through the Validate
' methods, raise UpdateObject for subscribers and then recompute results. The Refresh methods go
' the other way and write object values back into the controls. They hold the shared flag
' mboolIsLoading for the whole fill, so change events fired by those writes return early instead
' of pushing a half-filled screen back into the objects.
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Units
Imports GalviNor.Util

Namespace ThermalEquipment.Direct_Furnace
Partial Public Class frmDirectFurnace
	Inherits System.Windows.Forms.Form
	Implements IBoilerForm(Of DirectFurnace), IForm, IMultiLangualForm, IHelpForm

#Region "Members"

#End Region

#Region "Event for Updating Equipment"
	''' <summary>
	''' Pushes every base section from the controls into mobjBaseDirectFurnace, then raises
	''' UpdateObject. If a handler sets ValueChanged, the base is refreshed and the whole
	''' validate-and-raise pass runs again, so the loop stops only after a pass in which no handler
	''' reports a change.
	''' </summary>
	Private Sub BaseEquipmentChanged(ByVal sender As Object, ByVal e As System.EventArgs)

		' Events fired while a refresh is writing controls land here with the flag set and are
		' dropped.
		If mboolIsLoading Then Exit Sub
		If mobjBaseDirectFurnace Is Nothing Then Exit Sub

		Dim args As UpdateEquipmentArg(Of DirectFurnace)
		Do

			ValidateBaseGeneralDescription()
			ValidateBaseFossilFuelInformation()
			ValidateBaseOtherEnergySourcesInformation()
			ValidateBaseInjectionInformation()
			ValidateBaseMaterialInformation()
			ValidateBaseCoolingCircuitInformation()
			ValidateBaseWallsInformation()
			ValidateBaseRadiationInformation()
			ValidateBaseFluegasInformation()

			ValidateBase(Nothing)
			' False marks the base side; ProposedEquipmentChanged passes True with its own room
			' index.
			args = New UpdateEquipmentArg(Of DirectFurnace)(mintBaseRoomIndex, mobjBaseDirectFurnace, False)
			RaiseEvent UpdateObject(sender, args)
			' The next pass reads the controls again, so they must first show the changed object.
			' Otherwise the stale screen text would overwrite what the handler just set.
			If args.ValueChanged Then RefreshBase()
		Loop While args.ValueChanged

		' Results are computed once, only after the loop has settled.
		CalculateActualResults()
	End Sub

	''' <summary>
	''' Runs the base pass before the proposed pass. Proposed validation may copy the base's first
	''' burner, electric rating or other sources, so it must see the base already updated from the
	''' screen.
	''' </summary>
	Private Sub CboEquipmentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		If mboolIsLoading Then Exit Sub

		BaseEquipmentChanged(sender, e)

		ProposedEquipmentChanged(sender, e)

		RefreshBase()
		RefreshProposed()
	End Sub

	Private Sub BaseCboEquipmentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		If mboolIsLoading Then Exit Sub

		' SetEnableAutoCalculate comes after the refresh because it reads burner counts and energy
		' kinds from both objects and re-runs ValidateProposedGeneralDescription.
		BaseEquipmentChanged(sender, e)
		RefreshBase()
		SetEnableAutoCalculate()

	End Sub

	''' <summary>
	''' Mirrors BaseEquipmentChanged but raises UpdateObject once: ValueChanged is never checked and
	''' no refresh happens here, so callers refresh afterwards.
	''' </summary>
	Private Sub ProposedEquipmentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		If mboolIsLoading Then Exit Sub
		If mobjProposedDirectFurnace Is Nothing Then Exit Sub

		ValidateProposedGeneralDescription()
		ValidateProposedFossilFuelInformation()
		ValidateProposedOtherEnergySourcesInformation()
		ValidateProposedInjectionInformation()
		ValidateProposedMaterialInformation()
		ValidateProposedCoolingCircuitInformation()
		ValidateProposedWallsInformation()
		ValidateProposedRadiationInformation()
		ValidateProposedFluegasInformation()

		ValidateProposed(Nothing)

		Dim args As New UpdateEquipmentArg(Of DirectFurnace)(mintProposedRoomIndex, mobjProposedDirectFurnace, True)
		RaiseEvent UpdateObject(sender, args)

		CalculateActualResults()
	End Sub

	''' <summary>
	''' Refreshes only the proposed side; the base controls are left as they are.
	''' </summary>
	Private Sub ProposedCboEquipmentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		If mboolIsLoading Then Exit Sub

		ProposedEquipmentChanged(sender, e)
		RefreshProposed()
	End Sub

#End Region

#Region "Object to Form Methode"

	''' <summary>
	''' Copies the base general-description controls into the object. Temperature text is read in
	''' the unit selected in UcCoolFurnaceTemperature, or in the base unit when none is selected.
	''' The same combo is used for both sides and for display, so each box is read in the unit it
	''' was written in.
	''' </summary>
	Private Sub ValidateBaseGeneralDescription()
		Dim _decTempData As Decimal = Nothing
		Dim TemperatureDefaultUnit As Temperature.Unit = CType(UcCoolFurnaceTemperature.ComboBox1.SelectedItem, Temperature.Unit)
		If TemperatureDefaultUnit Is Nothing Then TemperatureDefaultUnit = Temperature.Unit.BaseUnit

		If Decimal.TryParse(txtBaseFurnaceTemperature.Text, _decTempData) Then
			mobjBaseDirectFurnace.FurnaceTemperature = New Temperature(_decTempData, TemperatureDefaultUnit)
		Else
			' Text that does not parse, including an empty box, is stored as Decimal.MaxValue in
			' the selected unit rather than leaving the earlier temperature in place.
			mobjBaseDirectFurnace.FurnaceTemperature = New Temperature(Decimal.MaxValue, TemperatureDefaultUnit)
		End If
		If Decimal.TryParse(txtBaseOperatingHours.Text, _decTempData) Then
			mobjBaseDirectFurnace.OperatingHours = _decTempData
		Else
			' Same rule for hours: a box containing "abc" sets OperatingHours to Decimal.MaxValue.
			mobjBaseDirectFurnace.OperatingHours = Decimal.MaxValue
		End If
		mobjBaseDirectFurnace.Description = txtBaseDescription.Text
		' The base never auto-calculates its power rating; only the proposed side can take its
		' rating from the base.
		mobjBaseDirectFurnace.AutoCalculatePowerRating = False
	End Sub

	Private Sub ValidateProposedGeneralDescription()
		Dim _decTempData As Decimal = Nothing
		Dim TemperatureDefaultUnit As Temperature.Unit = CType(UcCoolFurnaceTemperature.ComboBox1.SelectedItem, Temperature.Unit)
		If TemperatureDefaultUnit Is Nothing Then TemperatureDefaultUnit = Temperature.Unit.BaseUnit

		If Decimal.TryParse(txtProposedFurnaceTemperature.Text, _decTempData) Then
			mobjProposedDirectFurnace.FurnaceTemperature = New Temperature(_decTempData, TemperatureDefaultUnit)
		Else
			mobjProposedDirectFurnace.FurnaceTemperature = New Temperature(Decimal.MaxValue, TemperatureDefaultUnit)
		End If
		If Decimal.TryParse(txtProposedOperatingHours.Text, _decTempData) Then
			mobjProposedDirectFurnace.OperatingHours = _decTempData
		Else
			mobjProposedDirectFurnace.OperatingHours = Decimal.MaxValue
		End If
		mobjProposedDirectFurnace.Description = txtProposedDescription.Text
		' The "same main energy source" checkbox is what switches auto-calculation on for the
		' proposed side.
		mobjProposedDirectFurnace.AutoCalculatePowerRating = chkProposedSameMainEnergySource.Checked

		' With auto-calculation on, the proposed side is seeded from the base's main energy
		' source, checked in the order burners, electricity, other sources. Only the first kind
		' the base has is considered, and only if the proposed side has none of that kind yet, so
		' later edits are kept. For example, a base with two burners and a proposed side with none
		' gives the proposed side one burner built from base burner 0.
		If mobjProposedDirectFurnace.AutoCalculatePowerRating Then
			If mobjBaseDirectFurnace IsNot Nothing Then
				If mobjBaseDirectFurnace.Burners.Count > 0 Then
					If Not mobjProposedDirectFurnace.Burners.Count > 0 Then
						mobjProposedDirectFurnace.Burners.Add(New BurnerInformation(mobjBaseDirectFurnace.Burners(0)))
						' Called from inside RefreshProposed (through SetEnableAutoCalculate), the
						' flag is already set, so this call only sets the enable state and
						' returns.
						RefreshProposed()
					End If
				ElseIf mobjBaseDirectFurnace.IsUsingElectricity Then
					If Not mobjProposedDirectFurnace.IsUsingElectricity Then
						mobjProposedDirectFurnace.ElectricRatedPower = mobjBaseDirectFurnace.ElectricRatedPower
						mobjProposedDirectFurnace.ElectricRatedPowerPercentage = mobjBaseDirectFurnace.ElectricRatedPowerPercentage
						RefreshProposed()
					End If
				ElseIf mobjBaseDirectFurnace.IsUsingOtherEnergySources Then
					If Not mobjProposedDirectFurnace.IsUsingOtherEnergySources Then
						mobjProposedDirectFurnace.OtherEnergySources = New HeatLoad(mobjBaseDirectFurnace.OtherEnergySources)
						RefreshProposed()
					End If
				End If
			End If
		End If
	End Sub


	''' <summary>
	''' Reads one fuel section per existing burner, for up to three: two burners read Fuel1 and
	''' Fuel2, and any burner past the third is not read from the screen.
	''' </summary>
	Private Sub ValidateBaseFossilFuelInformation()
		If mobjBaseDirectFurnace Is Nothing Then Exit Sub
		If mobjBaseDirectFurnace.Burners.Count > 0 Then ValidateBaseFuel1Information()
		If mobjBaseDirectFurnace.Burners.Count > 1 Then ValidateBaseFuel2Information()
		If mobjBaseDirectFurnace.Burners.Count > 2 Then ValidateBaseFuel3Information()
	End Sub

	''' <summary>
	''' Same burner-count rule as the base side, applied to the proposed object.
	''' </summary>
	Private Sub ValidateProposedFossilFuelInformation()
		If mobjProposedDirectFurnace Is Nothing Then Exit Sub

		If mobjProposedDirectFurnace.Burners.Count > 0 Then
			ValidateProposedFuel1Information()
		End If
		If mobjProposedDirectFurnace.Burners.Count > 1 Then ValidateProposedFuel2Information()
		If mobjProposedDirectFurnace.Burners.Count > 2 Then ValidateProposedFuel3Information()
	End Sub
#End Region

#Region "Form to Screen"

	''' <summary>
	''' When there is no base object, its side is disabled and its general section is filled from
	''' the null branch, which blanks description and hours. When there is no proposed object,
	''' RefreshProposed disables that side before the general section is blanked the same way.
	''' </summary>
	Public Sub RefreshForm() Implements BaseFramework.View.IForm.RefreshForm
		If mboolIsLoading Then Exit Sub

		If mobjBaseDirectFurnace IsNot Nothing Then
			SetEnableBase(True)
			RefreshBase()
		Else
			SetEnableBase(False)
			RefreshBaseGeneralInformation()
		End If

		If mobjProposedDirectFurnace IsNot Nothing Then
			RefreshProposed()
		Else
			RefreshProposed()
			RefreshProposedGeneralInformation()
		End If
	End Sub

	''' <summary>
	''' The enable state is set even while loading; everything after the flag check runs only when
	''' no other refresh is in progress, so a nested call does nothing more.
	''' </summary>
	Public Sub RefreshBase() Implements IBoilerForm(Of DirectFurnace).RefreshBase

		If mobjBaseDirectFurnace Is Nothing Then
			SetEnableBase(False)
		Else
			SetEnableBase(True)
		End If
		If mboolIsLoading Then Exit Sub

		' Every control write below can fire a change event; with the flag set, those handlers
		' exit at their first line.
		mboolIsLoading = True

		' Some section refreshes, such as fossil fuel, walls and injection, serve both sides at
		' once, so a base refresh also rewrites proposed values in those sections.
		RefreshBaseGeneralInformation()
		RefreshBaseMaterialLoadInformation()
		RefreshBaseFluegasInformation()
		RefreshFossilFuelInformation()
		RefreshOtherEnergySourcesInformation()
		RefreshGasInjectionInformation()
		RefreshCoolingCircuitInformation()
		RefreshWallsInformation()
		RefreshRadiationInformation()

		CalculateActualResults()
		' Results and base validation run while the flag is still set, so any control changes they
		' cause are not fed back into the objects.
		ValidateBase(Nothing)
		mboolIsLoading = False
	End Sub

	''' <summary>
	''' Same guarded fill as RefreshBase, with SetEnableAutoCalculate added before the results are
	''' computed.
	''' </summary>
	Public Sub RefreshProposed() Implements IBoilerForm(Of DirectFurnace).RefreshProposed
		If mobjProposedDirectFurnace Is Nothing Then
			SetEnableProposed(False)
		Else
			SetEnableProposed(True)
		End If
		If mboolIsLoading Then Exit Sub

		mboolIsLoading = True

		RefreshProposedGeneralInformation()
		RefreshProposedMaterialLoadInformation()
		RefreshProposedFluegasInformation()
		RefreshFossilFuelInformation()
		RefreshOtherEnergySourcesInformation()
		RefreshGasInjectionInformation()
		RefreshCoolingCircuitInformation()
		RefreshWallsInformation()
		RefreshRadiationInformation()
		' This can run ValidateProposedGeneralDescription while the flag is set, so the proposed
		' object may take the base's energy source during a refresh.
		SetEnableAutoCalculate()
		CalculateActualResults()
		ValidateProposed(Nothing)

		mboolIsLoading = False
	End Sub

	''' <summary>
	''' Decides whether the first fuel's rated-power percentage is editable, then always pushes the
	''' proposed general description again when a proposed object exists.
	''' </summary>
	Private Sub SetEnableAutoCalculate()

		If mobjProposedDirectFurnace IsNot Nothing And mobjBaseDirectFurnace IsNot Nothing Then
			If mobjProposedDirectFurnace.AutoCalculatePowerRating Then
				' When both sides have burners the percentage is locked (Not True is False)
				' because it comes from the base. The electricity and other-sources branches leave
				' it editable.
				If mobjProposedDirectFurnace.Burners.Count > 0 And mobjBaseDirectFurnace.Burners.Count > 0 Then
					UcFossilFuel1.EnableRatedPowerPercentage = Not mobjProposedDirectFurnace.AutoCalculatePowerRating
					ValidateProposedGeneralDescription()
					Exit Sub
				ElseIf mobjProposedDirectFurnace.IsUsingElectricity And mobjBaseDirectFurnace.IsUsingElectricity Then
					UcFossilFuel1.EnableRatedPowerPercentage = True
					ValidateProposedGeneralDescription()
					Exit Sub
				ElseIf mobjProposedDirectFurnace.IsUsingOtherEnergySources And mobjBaseDirectFurnace.IsUsingOtherEnergySources Then
					UcFossilFuel1.EnableRatedPowerPercentage = True
					ValidateProposedGeneralDescription()
					Exit Sub
				End If
			End If
		End If
		' Fallback when auto-calculation is off or the two sides share no energy kind: the
		' percentage is enabled only if the proposed side has burners, otherwise its state is left
		' as it was.
		If mobjProposedDirectFurnace IsNot Nothing Then
			If mobjProposedDirectFurnace.Burners.Count > 0 Then
				UcFossilFuel1.EnableRatedPowerPercentage = True
			End If
			ValidateProposedGeneralDescription()
		End If
	End Sub

	''' <summary>
	''' With no base object, the description and hours are blanked and the checkboxes disabled.
	''' Otherwise the object's values are shown in the controls.
	''' </summary>
	Private Sub RefreshBaseGeneralInformation()
		If mobjBaseDirectFurnace Is Nothing Then
			txtBaseDescription.Text = ""
			txtBaseOperatingHours.Text = ""
			chkBaseIsAirInjected.Enabled = False
			chkBaseIsFusing.Enabled = False
			chkBaseIsO2Injected.Enabled = False
			chkBaseHasWalls.Enabled = False
		Else
			chkBaseIsAirInjected.Enabled = True
			chkBaseIsFusing.Enabled = True
			chkBaseIsO2Injected.Enabled = True
			chkBaseHasWalls.Enabled = True

			Dim TemperatureDefaultUnit As Temperature.Unit = CType(UcCoolFurnaceTemperature.ComboBox1.SelectedItem, Temperature.Unit)
			If TemperatureDefaultUnit Is Nothing Then TemperatureDefaultUnit = Temperature.Unit.BaseUnit

			txtBaseDescription.Text = mobjBaseDirectFurnace.Description
			' Temperature is converted to the combo's unit and shown with zero decimals.
			' Validation parses this text back, so the object receives whatever the box shows.
			txtBaseFurnaceTemperature.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.FurnaceTemperature.Value(TemperatureDefaultUnit), 0)
			txtBaseOperatingHours.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.OperatingHours, 0)
			' A burner count below the spinner's Minimum or above MAX_FUELS is shown as MAX_FUELS;
			' counts inside that range are shown as they are.
			If mobjBaseDirectFurnace.Burners.Count >= txtBaseNbFossilFuel.Minimum And mobjBaseDirectFurnace.Burners.Count <= DirectFurnace.MAX_FUELS Then
				txtBaseNbFossilFuel.Value = mobjBaseDirectFurnace.Burners.Count
			Else
				txtBaseNbFossilFuel.Value = DirectFurnace.MAX_FUELS
			End If
			chkBaseIsAirInjected.Checked = mobjBaseDirectFurnace.IsInjectingAir
			chkBaseIsO2Injected.Checked = mobjBaseDirectFurnace.IsInjectingO2
			' The injection panel is shown whenever a base object exists.
			UcCollapsiblePanelInjection.Visible = True


			chkBaseHasWalls.Checked = mobjBaseDirectFurnace.HasWalls
		End If

	End Sub

	''' <summary>
	''' Proposed counterpart of RefreshBaseGeneralInformation, with the same blanking, unit and
	''' burner-count rules.
	''' </summary>
	Private Sub RefreshProposedGeneralInformation()
		If mobjProposedDirectFurnace Is Nothing Then
			txtProposedDescription.Text = ""
			txtProposedOperatingHours.Text = ""
			chkProposedIsAirInjected.Enabled = False
			chkProposedIsFusing.Enabled = False
			chkProposedIsO2Injected.Enabled = False
			chkProposedHasWalls.Enabled = False
		Else
			chkProposedIsAirInjected.Enabled = True
			chkProposedIsFusing.Enabled = True
			chkProposedIsO2Injected.Enabled = True
			chkProposedHasWalls.Enabled = True

			Dim TemperatureDefaultUnit As Temperature.Unit = CType(UcCoolFurnaceTemperature.ComboBox1.SelectedItem, Temperature.Unit)
			If TemperatureDefaultUnit Is Nothing Then TemperatureDefaultUnit = Temperature.Unit.BaseUnit

			txtProposedDescription.Text = mobjProposedDirectFurnace.Description
			txtProposedFurnaceTemperature.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.FurnaceTemperature.Value(TemperatureDefaultUnit), 0)
			txtProposedOperatingHours.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.OperatingHours, 0)
			If mobjProposedDirectFurnace.Burners.Count >= txtProposedNbFossilFuel.Minimum And mobjProposedDirectFurnace.Burners.Count <= DirectFurnace.MAX_FUELS Then
				txtProposedNbFossilFuel.Value = mobjProposedDirectFurnace.Burners.Count
			Else
				txtProposedNbFossilFuel.Value = DirectFurnace.MAX_FUELS
			End If
			chkProposedIsAirInjected.Checked = mobjProposedDirectFurnace.IsInjectingAir
			chkProposedIsO2Injected.Checked = mobjProposedDirectFurnace.IsInjectingO2
			UcCollapsiblePanelInjection.Visible = True


			chkProposedHasWalls.Checked = mobjProposedDirectFurnace.HasWalls
		End If

	End Sub


	''' <summary>
	''' The walls panel is visible in every case. Each side's wall inputs are enabled only when its
	''' object exists and HasWalls is set, and wall values are refreshed only for an object that
	''' exists.
	''' </summary>
	Private Sub RefreshWallsInformation()
		If mobjBaseDirectFurnace Is Nothing And mobjProposedDirectFurnace Is Nothing Then
			UcCollapsiblePanelWalls.Visible = True
		Else
			If mobjBaseDirectFurnace IsNot Nothing Then
				If mobjBaseDirectFurnace.HasWalls Then
					SetEnableBaseWalls(True)
				Else
					SetEnableBaseWalls(False)
				End If
				RefreshBaseWallsInformation()
			Else
				SetEnableBaseWalls(False)
			End If
			If mobjProposedDirectFurnace IsNot Nothing Then
				If mobjProposedDirectFurnace.HasWalls Then
					SetEnableProposedWalls(True)
				Else
					SetEnableProposedWalls(False)
				End If
				RefreshProposedWallInformation()
			Else
				SetEnableProposedWalls(False)
			End If
			UcCollapsiblePanelWalls.Visible = True

		End If
	End Sub

	''' <summary>
	''' Toggles the three base wall boxes and the base half of the shared emissivity control.
	''' </summary>
	Private Sub SetEnableBaseWalls(ByVal Enabled As Boolean)
		txtBaseWallsAmbientTemperature.Enabled = Enabled
		txtBaseWallsAverageTemperatureSurface.Enabled = Enabled
		txtBaseWallsCoveringSurface.Enabled = Enabled
		UcEmissivityWall.BaseEnabled = Enabled
	End Sub
	''' <summary>
	''' Toggles the proposed wall boxes and the proposed half of the shared emissivity control.
	''' </summary>
	Private Sub SetEnableProposedWalls(ByVal Enabled As Boolean)
		txtProposedWallsAmbientTemperature.Enabled = Enabled
		txtProposedWallsAverageTemperatureSurface.Enabled = Enabled
		txtProposedWallsCoveringSurface.Enabled = Enabled
		UcEmissivityWall.ProposedEnabled = Enabled
	End Sub


	''' <summary>
	''' Sets the enable state first, then the values. When both objects exist, each side still needs
	''' its own HasGasInjection, so a base that injects air next to a proposed side without gas
	''' injection gets base air enabled and proposed air and O2 disabled.
	''' </summary>
	Private Sub RefreshGasInjectionInformation()
		If mobjBaseDirectFurnace IsNot Nothing And mobjProposedDirectFurnace IsNot Nothing Then
			If mobjBaseDirectFurnace.HasGasInjection Or mobjProposedDirectFurnace.HasGasInjection Then
				If mobjBaseDirectFurnace.IsInjectingAir And mobjBaseDirectFurnace.HasGasInjection Then
					SetEnableBaseAirInjection(True)
				Else
					SetEnableBaseAirInjection(False)
				End If
				If mobjBaseDirectFurnace.IsInjectingO2 And mobjBaseDirectFurnace.HasGasInjection Then
					SetEnableBaseO2Injection(True)
				Else
					SetEnableBaseO2Injection(False)
				End If
				If mobjProposedDirectFurnace.IsInjectingAir And mobjProposedDirectFurnace.HasGasInjection Then
					SetEnableProposedAirInjection(True)
				Else
					SetEnableProposedAirInjection(False)
				End If
				If mobjProposedDirectFurnace.IsInjectingO2 And mobjProposedDirectFurnace.HasGasInjection Then
					SetEnableProposedO2Injection(True)
				Else
					SetEnableProposedO2Injection(False)
				End If
			Else
				SetEnableBaseAirInjection(False)
				SetEnableBaseO2Injection(False)
				SetEnableProposedAirInjection(False)
				SetEnableProposedO2Injection(False)
			End If
		Else
			' With only one object present, the missing side's injection controls keep their
			' current enable state.
			If mobjBaseDirectFurnace IsNot Nothing Then
				If mobjBaseDirectFurnace.HasGasInjection Then
					If mobjBaseDirectFurnace.IsInjectingAir Then
						SetEnableBaseAirInjection(True)
					Else
						SetEnableBaseAirInjection(False)
					End If
					If mobjBaseDirectFurnace.IsInjectingO2 Then
						SetEnableBaseO2Injection(True)
					Else
						SetEnableBaseO2Injection(False)
					End If
				Else
					SetEnableBaseAirInjection(False)
					SetEnableBaseO2Injection(False)
				End If
			End If
			If mobjProposedDirectFurnace IsNot Nothing Then
				If mobjProposedDirectFurnace.HasGasInjection Then
					If mobjProposedDirectFurnace.IsInjectingAir Then
						SetEnableProposedAirInjection(True)
					Else
						SetEnableProposedAirInjection(False)
					End If
					If mobjProposedDirectFurnace.IsInjectingO2 Then
						SetEnableProposedO2Injection(True)
					Else
						SetEnableProposedO2Injection(False)
					End If
				Else
					SetEnableProposedAirInjection(False)
					SetEnableProposedO2Injection(False)
				End If
			End If
		End If
		' Units are read from the shared unit combos on each refresh, falling back to the base
		' unit, so both sides display in the same unit.
		Dim AirInjectionAbsoluteHumidityDefaultUnit As AirSteam.Units.Humidity.Unit = CType(UcCoolAirInjectionAbsoluteHumidity.ComboBox1.SelectedItem, AirSteam.Units.Humidity.Unit)
		If AirInjectionAbsoluteHumidityDefaultUnit Is Nothing Then AirInjectionAbsoluteHumidityDefaultUnit = AirSteam.Units.Humidity.Unit.BaseUnit

		Dim AirInjectionTemperatureDefaultUnit As Temperature.Unit = CType(UcCoolAirInjectionTemperature.ComboBox1.SelectedItem, Temperature.Unit)
		If AirInjectionTemperatureDefaultUnit Is Nothing Then AirInjectionTemperatureDefaultUnit = Temperature.Unit.BaseUnit

		Dim AirInjectionFlowrateDefaultUnit As MassFlow.Unit = CType(UcCoolAirInjectionFlowrate.ComboBox1.SelectedItem, MassFlow.Unit)
		If AirInjectionFlowrateDefaultUnit Is Nothing Then AirInjectionFlowrateDefaultUnit = MassFlow.Unit.BaseUnit

		Dim O2InjectionTemperatureDefaultUnit As Temperature.Unit = CType(UcCoolO2InjectionTemperature.ComboBox1.SelectedItem, Temperature.Unit)
		If O2InjectionTemperatureDefaultUnit Is Nothing Then O2InjectionTemperatureDefaultUnit = Temperature.Unit.BaseUnit

		Dim O2InjectionFlowrateDefaultUnit As MassFlow.Unit = CType(UcCoolO2InjectionFlowrate.ComboBox1.SelectedItem, MassFlow.Unit)
		If O2InjectionFlowrateDefaultUnit Is Nothing Then O2InjectionFlowrateDefaultUnit = MassFlow.Unit.BaseUnit

		If mobjBaseDirectFurnace IsNot Nothing Then
			If mobjBaseDirectFurnace.IsInjectingAir And mobjBaseDirectFurnace.HasGasInjection Then
				txtBaseAirInjectionTemperature.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.AirInjectionTemperature.Value(AirInjectionTemperatureDefaultUnit), 0)
				' Humidity decimals come from the unit's DecimalPrecisionBonus; temperature uses 0
				' decimals and air flow uses 2.
				txtBaseAirInjectionAbsoluteHumidity.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.AirInjectionAbsoluteHumidity.Value(AirInjectionAbsoluteHumidityDefaultUnit), AirInjectionAbsoluteHumidityDefaultUnit.DecimalPrecisionBonus)
				txtBaseAirInjectionFlowrate.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.AirInjectionFlowrate.Value(AirInjectionFlowrateDefaultUnit), 2)
			Else
				' Boxes are blanked when this injection is off, so they don't keep values from an
				' earlier object.
				txtBaseAirInjectionAbsoluteHumidity.Text = ""
				txtBaseAirInjectionFlowrate.Text = ""
				txtBaseAirInjectionTemperature.Text = ""
			End If
			If mobjBaseDirectFurnace.IsInjectingO2 And mobjBaseDirectFurnace.HasGasInjection Then
				' Purity is shown with 2 decimals, and the O2 temperature and flow with 0.
				txtBaseO2InjectionPurity.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.O2InjectionPurity, 2)
				txtBaseO2InjectionTemperature.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.O2InjectionTemperature.Value(O2InjectionTemperatureDefaultUnit), 0)
				txtBaseO2InjectionFlowrate.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.O2InjectionFlowrate.Value(O2InjectionFlowrateDefaultUnit), 0)
			Else
				txtBaseO2InjectionFlowrate.Text = ""
				txtBaseO2InjectionPurity.Text = ""
				txtBaseO2InjectionTemperature.Text = ""
			End If
		End If
		' Same display rules for the proposed side, using the same shared units.
		If mobjProposedDirectFurnace IsNot Nothing Then
			If mobjProposedDirectFurnace.IsInjectingAir And mobjProposedDirectFurnace.HasGasInjection Then
				txtProposedAirInjectionTemperature.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.AirInjectionTemperature.Value(AirInjectionTemperatureDefaultUnit), 0)
				txtProposedAirInjectionAbsoluteHumidity.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.AirInjectionAbsoluteHumidity.Value(AirInjectionAbsoluteHumidityDefaultUnit), AirInjectionAbsoluteHumidityDefaultUnit.DecimalPrecisionBonus)
				txtProposedAirInjectionFlowrate.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.AirInjectionFlowrate.Value(AirInjectionFlowrateDefaultUnit), 2)
			Else
				txtProposedAirInjectionAbsoluteHumidity.Text = ""
				txtProposedAirInjectionFlowrate.Text = ""
				txtProposedAirInjectionTemperature.Text = ""
			End If
			If mobjProposedDirectFurnace.IsInjectingO2 And mobjProposedDirectFurnace.HasGasInjection Then
				txtProposedO2injectionFlowrate.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.O2InjectionFlowrate.Value(O2InjectionFlowrateDefaultUnit), 0)
				txtProposedO2injectionTemperature.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.O2InjectionTemperature.Value(O2InjectionTemperatureDefaultUnit), 0)
				txtProposedO2injectionPurity.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.O2InjectionPurity, 2)
			Else
				txtProposedO2injectionFlowrate.Text = ""
				txtProposedO2injectionPurity.Text = ""
				txtProposedO2injectionTemperature.Text = ""
			End If
		End If
	End Sub

#End Region

End Class
End Namespace
