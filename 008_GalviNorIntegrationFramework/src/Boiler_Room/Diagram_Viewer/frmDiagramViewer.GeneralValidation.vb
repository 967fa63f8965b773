' Keeps the diagram form's base and proposed boiler models in step with its input controls. A
' unit-change handler records the economizer temperature unit in the controller's unit manager and
' refreshes the base display. ValidateGeneralDescription copies fuel, pressure, superheat,
' capacity, load, blowdown and operating-hours input into one boiler, storing Decimal.MaxValue
' wherever the text does not parse. The two connection handlers attach a boiler to an existing or
' newly created deaerator or feedwater when a combo selection changes. They share the form's
' mboolIsLoading flag, which is raised around programmatic control changes so that a handler
' checking it exits early, and they bracket their work with BoilerForm.DiagramIsLoading and
' DiagramIsNotLoading.
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util

Namespace Boiler_Room.Diagram_Viewer
Partial Public Class frmDiagramViewer
    Inherits System.Windows.Forms.Form


#Region "variable declaration"

    'Fix for bad load that causes event bugs in the components
#End Region


#Region "variable Box Edit Event"

    ''' <summary>
    ''' Handles a change in the unit combo beside the flue gas temperature before feedwater field by
    ''' storing the new unit and then redrawing the base boiler's values.
    ''' </summary>
    Private Sub TemperatureBeforeFeedwaterEconomizer_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Acts as a re-entrancy guard: the flag is held true while the unit is stored, so any
        ' event raised meanwhile returns here at once instead of recursing.
        If mboolIsLoading Then Exit Sub
        mboolIsLoading = True
        Dim mobjUnit As Units.Temperature.Unit = ucCoolFlueGasTemperatureBeforeFeedwaterUnit.ComboBox1.SelectedItem
        ' An empty combo selection falls back to the base temperature unit, so SetUnitFor never
        ' receives Nothing from this handler.
        If mobjUnit Is Nothing Then mobjUnit = Units.Temperature.Unit.BaseUnit
        ' Stores the unit under the boiler equipment type and key 11; RefreshBase then runs after
        ' the flag is cleared, so its own control updates are not suppressed.
        mobjController.UnitManager.SetUnitFor(BaseFramework.BaseEquipmentType.BOILER, 11, mobjUnit)
        mboolIsLoading = False

        'now if the boiler is there update the value of the boiler
        If mobjBaseBoiler IsNot Nothing Then RefreshBase()
        If mobjProposedBoiler IsNot Nothing Then
        End If

    End Sub

    ''' <summary>
    ''' Writes either the base boiler (IsProposed False) or the proposed boiler (IsProposed True)
    ''' from the text boxes and combos. Text that does not parse becomes Decimal.MaxValue rather
    ''' than raising an error, and the one exception is process steam reduction, which becomes 0.
    ''' </summary>
    Private Sub ValidateGeneralDescription(ByVal IsProposed As Boolean)
        Dim lngValue As Decimal
        lngValue = 0
        ' Each unit combo with no selection falls back to a fixed default: kilopascal gauge for
        ' pressure, metric tons per hour for steam production and capacity, and the base unit for
        ' superheat and process steam reduction.
        Dim mPrsUnit As Units.Pressure.Unit = ucCoolOperatingPressureUnit.ComboBox1.SelectedItem
        If mPrsUnit Is Nothing Then mPrsUnit = Units.Pressure.Unit.KiloPascalG
        Dim mSteamUnit As Units.SteamProduction.Unit = ucCoolSteamProductionUnit.ComboBox1.SelectedItem
        If mSteamUnit Is Nothing Then mSteamUnit = Units.SteamProduction.Unit.MetricTonPerHour
        Dim mCapUnit As Units.SteamProduction.Unit = UcCoolBoilerCapacityUnit.ComboBox1.SelectedItem
        If mCapUnit Is Nothing Then mCapUnit = Units.SteamProduction.Unit.MetricTonPerHour
        Dim mTempUnit As Units.DeltaTemperature.Unit = ucCoolSuperheatUnit.ComboBox1.SelectedItem
        If mTempUnit Is Nothing Then mTempUnit = Units.DeltaTemperature.Unit.BaseUnit
        Dim mobjFuel As Combustion.Fuel.IFuel = Nothing
        Dim mPSRUnit As GalviNor.Units.SteamProduction.Unit = ucCoolProcessSteamReduction.ComboBox1.SelectedItem
        If mPSRUnit Is Nothing Then mPSRUnit = GalviNor.Units.SteamProduction.Unit.BaseUnit
        If IsProposed = False Then
            If Me.cboBaseFuelType.SelectedItem IsNot Nothing Then
                mobjFuel = Combustion.Fuel.Fuels.SearchFuel(Me.cboBaseFuelType.SelectedItem)
            End If

            ' Only a switch from an electric fuel to a non-electric one resets the combustion
            ' settings, because the old electric boiler has no meaningful combustion values to
            ' keep. Since VB's And does not short-circuit, both IsFuelElectric calls always run.
            If Combustion.Fuel.Fuels.IsFuelElectric(Me.mobjBaseBoiler.Fuel) And Not Combustion.Fuel.Fuels.IsFuelElectric(mobjFuel) Then
                'Get Unit
                Dim mobjFGFTUnit As Units.Temperature.Unit = ucCoolFlueGasFinalTemperatureUnit.ComboBox1.SelectedItem
                Dim mobjECTUnit As Units.Temperature.Unit = ucCoolFlueGasTemperatureBeforeFeedwaterUnit.ComboBox1.SelectedItem
                If mobjFuel IsNot Nothing Then
                    Me.mobjBaseBoiler.Fuel = mobjFuel
                    Me.mobjBaseBoiler.Combustion.Fuel = mobjFuel
                    Me.mobjBaseBoiler.Combustion.IsUsingLoadPreheater = False
                    ' Fresh combustion defaults: no load preheater, 17.4 excess air, and a flue
                    ' gas temperature of 248 °C before the preheater.
                    Me.mobjBaseBoiler.Combustion.ExcessAir = 17.4D
                    ' The 248 °C figure is converted into the unit chosen in the economizer
                    ' temperature combo and rebuilt in that unit, so the stored value carries the
                    ' unit the form displays. With Celsius selected it stays 248.
                    Me.mobjBaseBoiler.Combustion.FlueGasTemperatureBeforeLoadPreheater = New Units.Temperature(New Units.Temperature(248, Units.Temperature.Unit.Celsius).Value(mobjECTUnit), mobjECTUnit)
                    ' Recomputes the combustion efficiency display now that the defaults above
                    ' have replaced the electric boiler's settings.
                    RefreshBaseCombustionEfficiency()
                End If
            Else
                ' Any other fuel change only swaps the fuel on the boiler and on its combustion
                ' object, leaving the existing combustion settings untouched.
                If mobjFuel IsNot Nothing Then
                    Me.mobjBaseBoiler.Fuel = mobjFuel
                    Me.mobjBaseBoiler.Combustion.Fuel = mobjFuel
                End If
            End If
            'Validate Operating Pressure
            If Decimal.TryParse(Me.txtBaseOperatingPressure.Text, lngValue) = False Then
                ' Decimal.MaxValue marks an unparsable pressure. Because the value is kept in the
                ' selected unit, the sentinel is stored rather than rejected.
                Me.mobjBaseBoiler.OperatingPressure = New Units.Pressure(Decimal.MaxValue, mPrsUnit)
            Else
                Me.mobjBaseBoiler.OperatingPressure = New Units.Pressure(lngValue, mPrsUnit)
            End If

            'Validate Superheat
            If Decimal.TryParse(Me.txtBaseSuperheat.Text, lngValue) = False Then
                Me.mobjBaseBoiler.Superheat = New Units.DeltaTemperature(Decimal.MaxValue, mTempUnit)
            Else
                Me.mobjBaseBoiler.Superheat = New Units.DeltaTemperature(lngValue, mTempUnit)
            End If

            'Determine the required temperature (WH, Deaerator, FW)
            Dim mTemp As Units.Temperature
            ' The steam enthalpy depends on the water entering the boiler, so the inlet
            ' temperature is chosen in a fixed order: water heater target, then deaerator
            ' temperature, then the feedwater final temperature (only when both a feedwater name
            ' and a feedwater object exist), and otherwise 106 °C.
            Dim mEnthalpy As Decimal
            If Me.mobjBaseBoiler.HasWaterHeater Then
                mTemp = Me.mobjBaseBoiler.WaterHeaterTargetTemperature
            ElseIf Me.mobjBaseBoiler.HasDeaeratorInPlace Then
                mTemp = Me.mobjBaseDeaerator.Temperature
            ElseIf Not IsNullOrEmptyString(Me.mobjBaseBoiler.FeedWaterName) And Me.mobjBaseFeedwater IsNot Nothing Then
                mTemp = Me.mobjBaseFeedwater.FinalTemperature
            Else
                ' Example: with no water heater, no deaerator and an empty FeedWaterName, the
                ' enthalpy below is computed at 106 °C.
                mTemp = New Units.Temperature(106, Units.Temperature.Unit.Celsius)
            End If
            ' Computed after pressure and superheat are stored on the boiler, and before capacity
            ' and load are built, because every SteamProduction below takes this enthalpy as its
            ' second argument.
            mEnthalpy = Me.mobjBaseBoiler.SteamProductionEnthalpy(mTemp)

            'Validate Boiler capacity
            If Decimal.TryParse(Me.txtBaseBoilerCapacity.Text, lngValue) = False Then
                Me.mobjBaseBoiler.Capacity = New Units.SteamProduction(Decimal.MaxValue, mEnthalpy, mCapUnit)
            Else
                Me.mobjBaseBoiler.Capacity = New Units.SteamProduction(lngValue, mEnthalpy, mCapUnit)
            End If
            'Validate boiler load
            Console.Out.WriteLine("Before enthalpy " & Me.mobjBaseBoiler.SteamProduced.ToString)
            If Decimal.TryParse(Me.txtBaseSteamProduced.Text, lngValue) = False Then
                Me.mobjBaseBoiler.SteamProduced = New Units.SteamProduction(Decimal.MaxValue, mEnthalpy, mSteamUnit)
            Else
                Me.mobjBaseBoiler.SteamProduced = New Units.SteamProduction(lngValue, mEnthalpy, mSteamUnit)
            End If

            ' When the proposed boiler is flagged as a special case, it mirrors the base load and
            ' capacity, so each base edit is pushed across immediately through the SteamProduction
            ' copy constructor.
            If mobjProposedBoiler IsNot Nothing AndAlso mobjProposedBoiler.IsSpecialCase = True Then
                mobjProposedBoiler.SteamProduced = New Units.SteamProduction(mobjBaseBoiler.SteamProduced)
                mobjProposedBoiler.Capacity = New Units.SteamProduction(mobjBaseBoiler.Capacity)
            End If

            Console.Out.WriteLine("After enthalpy " & Me.mobjBaseBoiler.SteamProduced.ToString)
            ' Passing the BlowdownRate property ByRef makes VB write TryParse's result back into
            ' it. A failed parse first writes 0, and the next line then replaces that 0 with the
            ' sentinel.
            If Decimal.TryParse(Me.txtBaseBlowdownPercent.Text, Me.mobjBaseBoiler.BlowdownRate) = False Then
                Me.mobjBaseBoiler.BlowdownRate = Decimal.MaxValue
            End If
            'Validate Operating hours
            If Decimal.TryParse(Me.txtBaseOperatingHours.Text, Me.mobjBaseBoiler.OperatingHours) = False Then
                Me.mobjBaseBoiler.OperatingHours = Decimal.MaxValue
            End If

        Else
            If Me.cboBaseFuelType.SelectedItem IsNot Nothing Then
                mobjFuel = Combustion.Fuel.Fuels.SearchFuel(Me.cboBaseFuelType.SelectedItem)
            End If

            ' The proposed branch mirrors the base fuel handling: only an electric-to-combustion
            ' switch resets excess air, the preheater flag and the pre-preheater flue gas
            ' temperature.
            If Combustion.Fuel.Fuels.IsFuelElectric(Me.mobjProposedBoiler.Fuel) And Not Combustion.Fuel.Fuels.IsFuelElectric(mobjFuel) Then
                'Get Unit
                Dim mobjFGFTUnit As Units.Temperature.Unit = ucCoolFlueGasFinalTemperatureUnit.ComboBox1.SelectedItem
                Dim mobjECTUnit As Units.Temperature.Unit = ucCoolFlueGasTemperatureBeforeFeedwaterUnit.ComboBox1.SelectedItem
                If mobjFuel IsNot Nothing Then
                    Me.mobjProposedBoiler.Fuel = mobjFuel
                    Me.mobjProposedBoiler.Combustion.IsUsingLoadPreheater = False
                    Me.mobjProposedBoiler.Combustion.Fuel = mobjFuel
                    Me.mobjProposedBoiler.Combustion.ExcessAir = 17.4D
                    Me.mobjProposedBoiler.Combustion.FlueGasTemperatureBeforeLoadPreheater = New Units.Temperature(New Units.Temperature(248, Units.Temperature.Unit.Celsius).Value(mobjECTUnit), mobjECTUnit)
                    RefreshProposedCombustionEfficiency()
                End If
            Else
                If mobjFuel IsNot Nothing Then
                    Me.mobjProposedBoiler.Fuel = mobjFuel
                    Me.mobjProposedBoiler.Combustion.Fuel = mobjFuel
                End If
            End If
            ' IsSpecialCase must be set from the load-variation checkbox before the capacity and
            ' load block below, because that block branches on it.
            Me.mobjProposedBoiler.IsSpecialCase = Me.chkProposedLoadVariation.Checked

            'Validate Operating Pressure
            If Decimal.TryParse(Me.txtBaseOperatingPressure.Text, lngValue) = False Then
                Me.mobjProposedBoiler.OperatingPressure = New Units.Pressure(Decimal.MaxValue, mPrsUnit)
            Else
                Me.mobjProposedBoiler.OperatingPressure = New Units.Pressure(lngValue, mPrsUnit)
            End If

            'Validate Superheat
            If Decimal.TryParse(Me.txtBaseSuperheat.Text, lngValue) = False Then
                Me.mobjProposedBoiler.Superheat = New Units.DeltaTemperature(Decimal.MaxValue, mTempUnit)
            Else
                Me.mobjProposedBoiler.Superheat = New Units.DeltaTemperature(lngValue, mTempUnit)
            End If

            'Determine the required temperature (WH, Deaerator, FW)
            Dim mTemp As Units.Temperature
            ' Proposed inlet temperature follows the same precedence as the base branch, but reads
            ' the proposed water heater, deaerator and feedwater objects.
            Dim mEnthalpy As Decimal
            If Me.mobjProposedBoiler.HasWaterHeater Then
                mTemp = Me.mobjProposedBoiler.WaterHeaterTargetTemperature
            ElseIf Me.mobjProposedBoiler.HasDeaeratorInPlace Then
                mTemp = Me.mobjProposedDeaerator.Temperature
            ElseIf Not IsNullOrEmptyString(Me.mobjProposedBoiler.FeedWaterName) And Me.mobjProposedFeedwater IsNot Nothing Then
                mTemp = Me.mobjProposedFeedwater.FinalTemperature
            Else
                mTemp = New Units.Temperature(106, Units.Temperature.Unit.Celsius)
            End If
            mEnthalpy = Me.mobjProposedBoiler.SteamProductionEnthalpy(mTemp)

            'Validate Process Steam Reduction
            If Decimal.TryParse(Me.txtProposedProcessSteamReduction.Text, lngValue) = False Then
                ' Unparsable process steam reduction becomes zero rather than the MaxValue
                ' sentinel, so a blank field simply means no reduction.
                Me.mobjProposedBoiler.ProcessSteamReduction = New Units.SteamProduction(0D, mEnthalpy, mPSRUnit)
            Else
                Me.mobjProposedBoiler.ProcessSteamReduction = New Units.SteamProduction(lngValue, mEnthalpy, mPSRUnit)
            End If

            ' In the special case, load and capacity come from the base boiler whenever it exists
            ' and holds a valid number; otherwise the MaxValue sentinel is stored.
            If Me.mobjProposedBoiler.IsSpecialCase Then
                If Me.mobjBaseBoiler IsNot Nothing AndAlso Units.UnitUtil.IsValidNumber(Me.mobjBaseBoiler.SteamProduced) Then
                    Me.mobjProposedBoiler.SteamProduced = New Units.SteamProduction(Me.mobjBaseBoiler.SteamProduced)
                Else
                    Me.mobjProposedBoiler.SteamProduced = New Units.SteamProduction(Decimal.MaxValue, mEnthalpy, mSteamUnit)
                End If

                If Me.mobjBaseBoiler IsNot Nothing AndAlso Units.UnitUtil.IsValidNumber(Me.mobjBaseBoiler.Capacity) Then
                    Me.mobjProposedBoiler.Capacity = New Units.SteamProduction(Me.mobjBaseBoiler.Capacity)
                Else
                    Me.mobjProposedBoiler.Capacity = New Units.SteamProduction(Decimal.MaxValue, mEnthalpy, mCapUnit)
                End If
            Else
                'Validate Boiler capacity
                If Decimal.TryParse(Me.txtBaseBoilerCapacity.Text, lngValue) = False Then
                    Me.mobjProposedBoiler.Capacity = New Units.SteamProduction(Decimal.MaxValue, mEnthalpy, mCapUnit)
                Else
                    Me.mobjProposedBoiler.Capacity = New Units.SteamProduction(lngValue, mEnthalpy, mCapUnit)
                End If

                'Validate boiler load
                If Decimal.TryParse(Me.txtBaseSteamProduced.Text, lngValue) = False Then
                    Me.mobjProposedBoiler.SteamProduced = New Units.SteamProduction(Decimal.MaxValue, mEnthalpy, mSteamUnit)
                Else
                    Me.mobjProposedBoiler.SteamProduced = New Units.SteamProduction(lngValue, mEnthalpy, mSteamUnit)
                End If
            End If
            'Validate Blowdown Rate
            If Decimal.TryParse(Me.txtBaseBlowdownPercent.Text, Me.mobjProposedBoiler.BlowdownRate) = False Then
                Me.mobjProposedBoiler.BlowdownRate = Decimal.MaxValue
            End If

            'Validate Operating hours
            If Decimal.TryParse(Me.txtBaseOperatingHours.Text, Me.mobjProposedBoiler.OperatingHours) = False Then
                Me.mobjProposedBoiler.OperatingHours = Decimal.MaxValue
            End If

        End If

    End Sub

#End Region

#Region "Combobox"
    ''' <summary>
    ''' Handles a selection change in either the deaerator combo or the feedwater combo for the base
    ''' boiler. Each combo has a detach entry (resource string 903, deaerator combo only), a
    ''' create-new entry (resource string 902), and entries naming existing equipment.
    ''' </summary>
    Private Sub ValidateBaseConnection(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Marks the diagram as loading for the whole rewiring. The matching DiagramIsNotLoading
        ' call is the last statement of the method.
        BoilerForm.DiagramIsLoading()
        Dim mobjAns As BaseFramework.CustomControl.StructInput
        Dim mobjAns2 As BaseFramework.CustomControl.StructInput
        If sender.Equals(Me.cboBaseDeaeratorName) Then
            ' Select Case compares the selected item with localized resource strings, so the
            ' special entries are recognized by their current display text.
            Select Case Me.cboBaseDeaeratorName.SelectedItem
                Case ResourcesUtil.GetString(903)
                    ' Detaching keeps the deaerator's feedwater link by copying its FeedWaterName
                    ' onto the boiler before the deaerator reference is dropped, so the boiler's
                    ' water supply is not lost.
                    Me.mobjBaseBoiler.HasDeaeratorInPlace = False
                    If Me.mobjBaseDeaerator IsNot Nothing Then
                        Me.mobjBaseBoiler.FeedWaterName = Me.mobjBaseDeaerator.FeedWaterName
                    End If
                    If Not IsNullOrEmptyString(Me.mobjBaseBoiler.FeedWaterName) Then ReloadBaseFeedwaterInformation()
                    Me.mobjBaseDeaerator = Nothing
                    ReloadBaseDeaeratorInfo()
                Case ResourcesUtil.GetString(902)
                    Me.mobjBaseBoiler.DeaeratorName = ""
                    'We changed the boiler
                    mboolIsLoading = True
                    ' Clearing the combo selection raises another change event. mboolIsLoading is
                    ' held true around it so that handlers which check the flag do not treat it as
                    ' a user choice.
                    Me.cboBaseDeaeratorName.SelectedItem = Nothing
                    mboolIsLoading = False

                    ' The new deaerator is seeded with whichever feedwater the boiler currently
                    ' draws from: the attached deaerator's feedwater if one is in place, otherwise
                    ' the boiler's own.
                    If Me.mobjBaseBoiler.HasDeaeratorInPlace Then
                        mobjAns = NewDeaerator(Me.mobjBaseDeaerator.FeedWaterName)
                    Else
                        mobjAns = NewDeaerator(Me.mobjBaseBoiler.FeedWaterName)
                    End If
                    ' A non-empty name means a deaerator was actually created, so the boiler is
                    ' linked to it. An empty name, as when nothing was created, leaves
                    ' DeaeratorName cleared.
                    If mobjAns.Name <> "" Then 'We create a new deaerator
                        Me.mobjBaseBoiler.DeaeratorName = mobjAns.Name
                        Me.mobjBaseBoiler.HasDeaeratorInPlace = True
                    End If
                    ' Deaerator info is reloaded only when the creation result is flagged as base
                    ' equipment.
                    If mobjAns.IsBase Then ReloadBaseDeaeratorInfo()
                Case Else
                    ' Picking an existing deaerator links it by name and then reloads the
                    ' deaerator before the feedwater, since the feedwater lookup can depend on the
                    ' deaerator now in place.
                    Me.mobjBaseBoiler.DeaeratorName = CStr(Me.cboBaseDeaeratorName.SelectedItem)
                    Me.mobjBaseBoiler.HasDeaeratorInPlace = True
                    ReloadBaseDeaeratorInfo()
                    ReloadBaseFeedwaterInformation()
            End Select
        ElseIf sender.Equals(Me.cboBaseFeedWaterName) Then
            Select Case Me.cboBaseFeedWaterName.SelectedItem
                Case ResourcesUtil.GetString(902)
                    Me.mobjBaseBoiler.FeedWaterName = ""
                    ' The flag stays raised across both the combo reset and the NewFeedWater call,
                    ' so events fired during creation are also suppressed.
                    mboolIsLoading = True
                    Me.cboBaseFeedWaterName.SelectedItem = Nothing
                    mobjAns2 = NewFeedWater(Me.mobjBaseBoiler.Name, Me.mobjBaseBoiler.DeaeratorName, "")
                    mboolIsLoading = False
                    'Change the FeedWaterName in the Base Deaerator
                    If mobjAns2.Name <> "" Then
                        ' A new feedwater is attached where water enters the boiler: to the
                        ' deaerator when one is in place and loaded, otherwise directly to the
                        ' boiler.
                        If Me.mobjBaseDeaerator IsNot Nothing AndAlso Me.mobjBaseBoiler.HasDeaeratorInPlace Then
                            Me.mobjBaseDeaerator.FeedWaterName = mobjAns2.Name
                        ElseIf Me.mobjBaseBoiler.HasDeaeratorInPlace = False Then
                            Me.mobjBaseBoiler.FeedWaterName = mobjAns2.Name
                        End If
                        ' Refreshes the deaerator display only after a feedwater was actually
                        ' created.
                        RefreshBaseDeaeratorInformation()
                    End If
                Case Else
                    ' An existing feedwater selection follows the same rule: it goes onto the
                    ' deaerator when one is in place, and onto the boiler otherwise.
                    If Me.mobjBaseBoiler.HasDeaeratorInPlace Then
                        If Me.mobjBaseDeaerator IsNot Nothing Then Me.mobjBaseDeaerator.FeedWaterName = CStr(Me.cboBaseFeedWaterName.SelectedItem)
                    Else
                        Me.mobjBaseBoiler.FeedWaterName = CStr(Me.cboBaseFeedWaterName.SelectedItem)
                    End If
            End Select
            ' Runs after every feedwater combo branch, so the displayed feedwater always matches
            ' the name just stored.
            ReloadBaseFeedwaterInformation()
        End If
        BoilerForm.DiagramIsNotLoading()
    End Sub

    ''' <summary>
    ''' Mirrors ValidateBaseConnection but rewires the proposed boiler, proposed deaerator and
    ''' proposed feedwater. Deaerator info is reloaded after creation only when the result is
    ''' flagged as proposed.
    ''' </summary>
    Private Sub ValidateProposedConnection(ByVal sender As System.Object, ByVal e As System.EventArgs)
        BoilerForm.DiagramIsLoading()
        Dim mobjAns As BaseFramework.CustomControl.StructInput
        Dim mobjAns2 As BaseFramework.CustomControl.StructInput
        If sender.Equals(Me.cboBaseDeaeratorName) Then
            Select Case Me.cboBaseDeaeratorName.SelectedItem
                Case ResourcesUtil.GetString(903)
                    ' Detaching moves the proposed deaerator's feedwater name onto the proposed
                    ' boiler before the deaerator reference is cleared.
                    Me.mobjProposedBoiler.HasDeaeratorInPlace = False
                    If Me.mobjProposedDeaerator IsNot Nothing Then
                        Me.mobjProposedBoiler.FeedWaterName = Me.mobjProposedDeaerator.FeedWaterName
                    End If
                    If Not IsNullOrEmptyString(Me.mobjProposedBoiler.FeedWaterName) Then ReloadProposedFeedwaterInformation()
                    Me.mobjProposedDeaerator = Nothing
                    ReloadProposedDeaeratorInfo()
                Case ResourcesUtil.GetString(902)
                    Me.mobjProposedBoiler.DeaeratorName = ""
                    'We changed the boiler
                    mboolIsLoading = True
                    Me.cboBaseDeaeratorName.SelectedItem = Nothing
                    mboolIsLoading = False

                    If Me.mobjProposedBoiler.HasDeaeratorInPlace Then
                        ' Seeds the new deaerator with the feedwater the proposed boiler currently
                        ' uses, taken from its deaerator when one is in place.
                        mobjAns = NewDeaerator(Me.mobjProposedDeaerator.FeedWaterName)
                    Else
                        mobjAns = NewDeaerator(Me.mobjProposedBoiler.FeedWaterName)
                    End If
                    If mobjAns.Name <> "" Then 'We create a new deaerator
                        Me.mobjProposedBoiler.DeaeratorName = mobjAns.Name
                        Me.mobjProposedBoiler.HasDeaeratorInPlace = True
                    End If
                    ' Reloads only when the creation result is flagged as proposed equipment.
                    If mobjAns.IsProposed Then ReloadProposedDeaeratorInfo()
                Case Else
                    Me.mobjProposedBoiler.DeaeratorName = CStr(Me.cboBaseDeaeratorName.SelectedItem)
                    Me.mobjProposedBoiler.HasDeaeratorInPlace = True
                    ReloadProposedDeaeratorInfo()
                    ReloadProposedFeedwaterInformation()
            End Select
        ElseIf sender.Equals(Me.cboBaseFeedWaterName) Then
            Select Case Me.cboBaseFeedWaterName.SelectedItem
                Case ResourcesUtil.GetString(902)
                    Me.mobjProposedBoiler.FeedWaterName = ""
                    ' The flag covers both the combo reset and the creation of the new feedwater.
                    mboolIsLoading = True
                    Me.cboBaseFeedWaterName.SelectedItem = Nothing
                    mobjAns2 = NewFeedWater(Me.mobjProposedBoiler.Name, Me.mobjProposedBoiler.DeaeratorName, "")
                    mboolIsLoading = False
                    'Change the FeedWaterName in the Proposed Deaerator
                    If mobjAns2.Name <> "" Then
                        ' A new feedwater attaches to the proposed deaerator when one is in place
                        ' and loaded, otherwise to the proposed boiler.
                        If Me.mobjProposedDeaerator IsNot Nothing AndAlso Me.mobjProposedBoiler.HasDeaeratorInPlace Then
                            Me.mobjProposedDeaerator.FeedWaterName = mobjAns2.Name
                        ElseIf Me.mobjProposedBoiler.HasDeaeratorInPlace = False Then
                            Me.mobjProposedBoiler.FeedWaterName = mobjAns2.Name
                        End If
                        RefreshProposedDeaeratorInformation()
                    End If
                Case Else
                    If Me.mobjProposedBoiler.HasDeaeratorInPlace Then
                        If Me.mobjProposedDeaerator IsNot Nothing Then Me.mobjProposedDeaerator.FeedWaterName = CStr(Me.cboBaseFeedWaterName.SelectedItem)
                    Else
                        Me.mobjProposedBoiler.FeedWaterName = CStr(Me.cboBaseFeedWaterName.SelectedItem)
                    End If
            End Select
            ' Reloads the proposed feedwater display after every feedwater combo branch.
            ReloadProposedFeedwaterInformation()
        End If
        ' Ends the loading state raised at the start of this handler.
        BoilerForm.DiagramIsNotLoading()
    End Sub

#End Region

End Class
End Namespace
