' Copies values typed into the boiler editor's text boxes into either the base or the proposed
' equipment model, chosen by an IsProposed flag or by showBase, with one shared set of txtBase
' controls serving both sides. Feedwater edits go to cloned stream objects and reach the heat
' recovery tunnel through UpdateHeatRecoveryStream only when the edited text box is the sender.
' Deaerator and combustion values are written straight into the model objects, and text that does
' not parse is stored as Decimal.MaxValue in the field's unit. UpdateControlsStatus and
' UpdateInvalidTextbox set layout, enabled state and text color from the same boiler fields.
' BaseKey_Pressed filters keystrokes, and Enter runs BaseEquipmentChanged and then moves focus.
#Region " Imports "

Option Explicit On
Option Infer Off

Imports GalviNor.Integration.Framework.BaseFramework.View.EditBoilerForm
Imports AirSteam.Units
Imports GalviNor.Combustion
Imports System.Xml.Serialization
Imports System.IO
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.BaseFramework

Imports GoWPF = Northwoods.GoWPF
Imports JABacnetServerService.JAWSServer
Imports GalviNor.Integration.Framework.BaseFramework.BacnetManager
Imports Constants = GalviNor.Util.Constants

#End Region ' Imports

Namespace Boiler_Room.Diagram_Viewer
Partial Public Class frmDiagramViewer
    Inherits System.Windows.Forms.Form
    Implements GalviNor.Integration.Framework.BaseFramework.View.IForm, GalviNor.Integration.Framework.BaseFramework.View.IMultiLangualForm


#Region " Methods "

#Region " --- validation --- "

    ''' <summary>
    ''' Reads make-up temperature, condensate temperature and make-up percentage from the shared
    ''' text boxes into the feedwater streams of the base or proposed boiler. A value is assigned
    ''' only when it differs from the stored one. The tunnel is updated only for the stream whose
    ''' text box is the sender, so validating one field does not push the others. Returns silently
    ''' when the boiler, the feedwater name or the feedwater stream is missing.
    ''' </summary>
    Private Sub ValidateFeedwaterInformation(ByVal sender As Object, ByVal IsProposed As Boolean)

        Dim number As Decimal = 0D
        ' Units come from the combo boxes beside each field. With no selection the temperature
        ' base unit is used, so the comparisons below still have a unit to convert into.
        Dim coUnit As Temperature.Unit = CType(ucCoolMakeupWaterInitialTemperature.ComboBox1.SelectedItem, Temperature.Unit)
        If coUnit Is Nothing Then
            coUnit = Temperature.Unit.BaseUnit
        End If

        Dim retUnit As Temperature.Unit = CType(ucCoolCondensateReturnTemperature.ComboBox1.SelectedItem, Temperature.Unit)
        If retUnit Is Nothing Then
            retUnit = Temperature.Unit.BaseUnit
        End If

        ' These stay Nothing unless the feedwater names a make-up or condensate stream that the
        ' tunnel can find. The later checks skip that field in that case.
        Dim condstream As GalviNor.Integration.Framework.HeatExchange.Stream.BoilerStreams.CondensateReturnStream = Nothing
        Dim mustream As GalviNor.Integration.Framework.HeatExchange.Stream.BoilerStreams.MakeUpStream = Nothing

        If IsProposed = False Then
            ' Check boiler exists
            If mobjBaseBoiler Is Nothing Then
                Return
            End If

            ' Get associated FeedWater
            Dim feedName As String = ""
            ' With a deaerator in place, the feedwater is found through the deaerator's
            ' FeedWaterName, otherwise through the boiler's own. A deaerator flag with no
            ' deaerator object leaves the name empty, and the method returns at the next check.
            If mobjBaseBoiler.HasDeaeratorInPlace Then
                If Not mobjBaseDeaerator Is Nothing Then
                    feedName = mobjBaseDeaerator.FeedWaterName
                End If
            Else
                feedName = mobjBaseBoiler.FeedWaterName
            End If
            If UtilModule.IsNullOrEmptyString(feedName) Then
                Return
            End If

            ' Get FeedWaterStream.
            mobjBaseFeedwater = mobjController.HeatRecoveryTunnel.GetFeedwaterStream(feedName, False)
            If mobjBaseFeedwater Is Nothing Then
                Return
            End If
            ' The field is replaced by the object Clone returns. The percentage assignment below
            ' changes that object, and the change reaches the tunnel only through
            ' UpdateHeatRecoveryStream. False selects the base side in every tunnel call of this
            ' branch.
            mobjBaseFeedwater = CType(mobjBaseFeedwater.Clone(), GalviNor.Integration.Framework.HeatExchange.Stream.BoilerStreams.FeedwaterStream)
            If Not UtilModule.IsNullOrEmptyString(mobjBaseFeedwater.MakeUpName) Then
                ' Make-up and condensate lookups take the side flag, the stream's own name and the
                ' feedwater name. A null result stays Nothing and is not cloned.
                mustream = mobjController.HeatRecoveryTunnel.GetMakeUpStream(False, mobjBaseFeedwater.MakeUpName, feedName)
                If Not mustream Is Nothing Then
                    mustream = CType(mustream.Clone, GalviNor.Integration.Framework.HeatExchange.Stream.BoilerStreams.MakeUpStream)
                End If
            End If

            ' Condensate
            If Not UtilModule.IsNullOrEmptyString(mobjBaseFeedwater.CondensateReturnName) Then
                condstream = mobjController.HeatRecoveryTunnel.GetCondensateReturnStream(False, mobjBaseFeedwater.CondensateReturnName, feedName)
                If Not condstream Is Nothing Then
                    condstream = CType(condstream.Clone, GalviNor.Integration.Framework.HeatExchange.Stream.BoilerStreams.CondensateReturnStream)
                End If
            End If
            ' Example: a make-up stream at 15 in the combo's unit with text "20" gives Equals
            ' False, so InitialTemperature becomes 20 in that unit. Text "15" or "15.0" equals the
            ' stored value, and nothing is written. Text that does not parse leaves the stream
            ' untouched.
            If Decimal.TryParse(txtBaseMakeUpWaterInitialTemp.Text, number) Then
                If Not mustream Is Nothing AndAlso mustream.InitialTemperature.Value(coUnit).Equals(number) = False Then
                    mustream.InitialTemperature = New Temperature(number, coUnit)
                    ' Comparing sender by reference means a call from any other control changes
                    ' only the clone. The tunnel sees the new temperature only when this text box
                    ' started validation.
                    If sender Is txtBaseMakeUpWaterInitialTemp Then
                        mobjController.HeatRecoveryTunnel.UpdateHeatRecoveryStream(mustream, False, True)
                    End If
                End If
            End If

            ' The condensate value follows the same rule as the make-up value but is compared and
            ' stored in the condensate return combo's unit.
            If Decimal.TryParse(txtBaseCondensateTemperature.Text, number) Then
                If Not condstream Is Nothing AndAlso condstream.InitialTemperature.Value(retUnit).Equals(number) = False Then
                    condstream.InitialTemperature = New Temperature(number, retUnit)
                    If sender Is txtBaseCondensateTemperature Then
                        mobjController.HeatRecoveryTunnel.UpdateHeatRecoveryStream(condstream, False, True)
                    End If
                End If
            End If

            ' The percentage is compared as a plain Decimal with no unit. A changed value is
            ' stored on the cloned feedwater stream, which is itself the object passed to the
            ' tunnel.
            If Decimal.TryParse(txtBaseMakeupPercent.Text, number) Then
                If number.Equals(mobjBaseFeedwater.MakeUpPercentage) = False Then
                    mobjBaseFeedwater.MakeUpPercentage = number
                    If sender Is txtBaseMakeupPercent Then
                        mobjController.HeatRecoveryTunnel.UpdateHeatRecoveryStream(mobjBaseFeedwater, False, True)
                    End If
                End If
            End If
        Else
            ' Check boiler exists
            If mobjProposedBoiler Is Nothing Then
                Return
            End If

            ' Get associated FeedWater
            Dim feedName As String = ""
            ' The proposed branch repeats the base steps against mobjProposedBoiler,
            ' mobjProposedDeaerator and mobjProposedFeedwater. It passes True as the side flag to
            ' every tunnel lookup and update.
            If mobjProposedBoiler.HasDeaeratorInPlace Then
                If Not mobjProposedDeaerator Is Nothing Then
                    feedName = mobjProposedDeaerator.FeedWaterName
                End If
            Else
                feedName = mobjProposedBoiler.FeedWaterName
            End If
            If UtilModule.IsNullOrEmptyString(feedName) Then
                Return
            End If

            ' Get FeedWaterStream.
            mobjProposedFeedwater = mobjController.HeatRecoveryTunnel.GetFeedwaterStream(feedName, True)
            If mobjProposedFeedwater Is Nothing Then
                Return
            End If
            mobjProposedFeedwater = CType(mobjProposedFeedwater.Clone(), GalviNor.Integration.Framework.HeatExchange.Stream.BoilerStreams.FeedwaterStream)
            If Not UtilModule.IsNullOrEmptyString(mobjProposedFeedwater.MakeUpName) Then
                mustream = mobjController.HeatRecoveryTunnel.GetMakeUpStream(True, mobjProposedFeedwater.MakeUpName, feedName)
                If Not mustream Is Nothing Then
                    mustream = CType(mustream.Clone, GalviNor.Integration.Framework.HeatExchange.Stream.BoilerStreams.MakeUpStream)
                End If
            End If

            ' Condensate
            If Not UtilModule.IsNullOrEmptyString(mobjProposedFeedwater.CondensateReturnName) Then
                condstream = mobjController.HeatRecoveryTunnel.GetCondensateReturnStream(True, mobjProposedFeedwater.CondensateReturnName, feedName)
                If Not condstream Is Nothing Then
                    condstream = CType(condstream.Clone, GalviNor.Integration.Framework.HeatExchange.Stream.BoilerStreams.CondensateReturnStream)
                End If
            End If

            ' The same txtBase text boxes and unit combos that feed the base streams are read here
            ' for the proposed streams.
            If Decimal.TryParse(txtBaseMakeUpWaterInitialTemp.Text, number) Then
                If Not mustream Is Nothing AndAlso mustream.InitialTemperature.Value(coUnit).Equals(number) = False Then
                    mustream.InitialTemperature = New Temperature(number, coUnit)
                    If sender Is txtBaseMakeUpWaterInitialTemp Then
                        mobjController.HeatRecoveryTunnel.UpdateHeatRecoveryStream(mustream, True, True)
                    End If
                End If
            End If

            If Decimal.TryParse(txtBaseCondensateTemperature.Text, number) Then
                If Not condstream Is Nothing AndAlso condstream.InitialTemperature.Value(retUnit).Equals(number) = False Then
                    condstream.InitialTemperature = New Temperature(number, retUnit)
                    If sender Is txtBaseCondensateTemperature Then
                        mobjController.HeatRecoveryTunnel.UpdateHeatRecoveryStream(condstream, True, True)
                    End If
                End If
            End If

            If Decimal.TryParse(txtBaseMakeupPercent.Text, number) Then
                If number.Equals(mobjProposedFeedwater.MakeUpPercentage) = False Then
                    mobjProposedFeedwater.MakeUpPercentage = number
                    If sender Is txtBaseMakeupPercent Then
                        mobjController.HeatRecoveryTunnel.UpdateHeatRecoveryStream(mobjProposedFeedwater, True, True)
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes the deaerator operating temperature or pressure, whichever radio button is checked,
    ''' into the base or proposed deaerator, then refreshes that side's deaerator display. With no
    ''' deaerator, the refresh still runs before returning. With neither radio button checked,
    ''' nothing is written but the refresh still happens.
    ''' </summary>
    Private Sub ValidateDeaeratorInformation(ByVal IsProposed As Boolean)
        ' The initial value is irrelevant because each branch either parses into number or
        ' overwrites it with Decimal.MaxValue.
        Dim number As Decimal = Decimal.MaxValue
        ' Units come from the unit manager's deaerator settings rather than from a combo box. The
        ' temperature fallback is the base unit.
        Dim unit As AUnit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DEAERATOR, Deaerator_System.enumDeaerator.OperatingTemperature)
        If unit Is Nothing Then
            unit = Temperature.Unit.BaseUnit
        End If

        ' The configured pressure unit is turned into its gauge form before use. When that result
        ' is Nothing, the pressure base unit is used.
        Dim u As Pressure.Unit = Pressure.MakeGaugeUnit(CType(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.DEAERATOR, Deaerator_System.enumDeaerator.OperatingPressure), Pressure.Unit))
        If u Is Nothing Then
            u = Pressure.Unit.Baseunit
        End If

        If IsProposed Then
            ' ANALYST
            If mobjProposedDeaerator Is Nothing Then
                RefreshProposedDeaeratorInformation()
                Return
            End If

            ' 10.1.0, new radio buttons for deaerator
            If radioBaseTemperature.Checked Then
                ' IsTemperatureSelected records which input drives the deaerator, so it is set
                ' together with the value the user chose. The other quantity keeps its previous
                ' value.
                mobjProposedDeaerator.IsTemperatureSelected = True
                ' Text that does not parse is stored as Decimal.MaxValue rather than skipped, so
                ' clearing the box still replaces the previous value.
                If Decimal.TryParse(txtBaseDeaeratorOperatingTemperature.Text, number) = False Then
                    number = Decimal.MaxValue
                End If
                mobjProposedDeaerator.Temperature = New Temperature(number, CType(unit, Temperature.Unit))
            ElseIf radioBasePressure.Checked Then
                mobjProposedDeaerator.IsTemperatureSelected = False
                If Decimal.TryParse(txtBaseDeaeratorPressure.Text, number) = False Then
                    number = Decimal.MaxValue
                End If
                mobjProposedDeaerator.Pressure = New Pressure(number, u)
            End If

            ' The refresh runs after the write so the display reflects what the deaerator now
            ' holds.
            RefreshProposedDeaeratorInformation()
        Else
            ' BASE
            If mobjBaseDeaerator Is Nothing Then
                RefreshBaseDeaeratorInformation()
                Return
            End If

            ' 10.1.0, new radio buttons for deaerator
            If radioBaseTemperature.Checked Then
                ' The base branch mirrors the proposed one, reading the same radio buttons and
                ' text boxes into mobjBaseDeaerator and refreshing the base display.
                mobjBaseDeaerator.IsTemperatureSelected = True
                If Decimal.TryParse(txtBaseDeaeratorOperatingTemperature.Text, number) = False Then
                    number = Decimal.MaxValue
                End If
                mobjBaseDeaerator.Temperature = New Temperature(number, CType(unit, Temperature.Unit))
            ElseIf radioBasePressure.Checked Then
                mobjBaseDeaerator.IsTemperatureSelected = False
                If Decimal.TryParse(txtBaseDeaeratorPressure.Text, number) = False Then
                    number = Decimal.MaxValue
                End If
                mobjBaseDeaerator.Pressure = New Pressure(number, u)
            End If

            RefreshBaseDeaeratorInformation()
        End If
    End Sub

    ''' <summary>
    ''' Copies the combustion air and flue gas inputs into the Combustion object of the base or
    ''' proposed boiler. Nothing is written when that boiler is Nothing or IsUsingCombustion is
    ''' False. Each handled field that fails to parse is set to Decimal.MaxValue, so a cleared box
    ''' overwrites the old value instead of leaving it.
    ''' </summary>
    Private Sub ValidateCombustionAir(ByVal IsProposed As Boolean)
        Dim number As Decimal = 0D

        ' Each temperature and the humidity take their unit from the neighbouring combo box, and
        ' fall back to the base unit when nothing is selected.
        Dim tinUnit As Temperature.Unit = CType(ucCoolCombustionAirInitialTemperatureUnit.ComboBox1.SelectedItem, Temperature.Unit)
        If tinUnit Is Nothing Then
            tinUnit = Temperature.Unit.BaseUnit
        End If

        Dim btfbfwUnit As Temperature.Unit = CType(ucCoolFlueGasTemperatureBeforeFeedwaterUnit.ComboBox1.SelectedItem, Temperature.Unit)
        If btfbfwUnit Is Nothing Then
            btfbfwUnit = Temperature.Unit.BaseUnit
        End If

        Dim btfbahUnit As Temperature.Unit = CType(ucCoolFlueGasTemperatureBeforeAirHeaterUnit.ComboBox1.SelectedItem, Temperature.Unit)
        If btfbahUnit Is Nothing Then
            btfbahUnit = Temperature.Unit.BaseUnit
        End If

        Dim tfUnit As Temperature.Unit = CType(ucCoolFlueGasFinalTemperatureUnit.ComboBox1.SelectedItem, Temperature.Unit)
        If tfUnit Is Nothing Then
            tfUnit = Temperature.Unit.BaseUnit
        End If

        Dim humUnit As Humidity.Unit = CType(ucCoolCombustionAirHumidityUnit.ComboBox1.SelectedItem, Humidity.Unit)
        If humUnit Is Nothing Then
            humUnit = Humidity.Unit.BaseUnit
        End If

        If IsProposed = False Then ' Base Boiler tab information is retrieved.
            If mobjBaseBoiler Is Nothing Then
                Return
            End If
            If mobjBaseBoiler.IsUsingCombustion Then
                If Decimal.TryParse(txtBaseCombustionAirInitialTemperature.Text, number) = False Then
                    ' The initial temperature is written first because the humidity below is built
                    ' from it.
                    mobjBaseBoiler.Combustion.InitialTemperature = New Temperature(Decimal.MaxValue, tinUnit)
                Else
                    mobjBaseBoiler.Combustion.InitialTemperature = New Temperature(number, tinUnit)
                End If

                If Decimal.TryParse(txtBaseFlueGasTemperatureBeforeFeedwater.Text, number) = False Then
                    mobjBaseBoiler.Combustion.FlueGasTemperatureBeforeLoadPreheater = New Temperature(Decimal.MaxValue, btfbfwUnit)
                Else
                    mobjBaseBoiler.Combustion.FlueGasTemperatureBeforeLoadPreheater = New Temperature(number, btfbfwUnit)
                End If

                If Decimal.TryParse(txtBaseFlueGasTemperatureBeforeAirHeater.Text, number) = False Then
                    mobjBaseBoiler.Combustion.FlueGasTemperatureBeforeAirHeater = New Temperature(Decimal.MaxValue, btfbahUnit)
                Else
                    mobjBaseBoiler.Combustion.FlueGasTemperatureBeforeAirHeater = New Temperature(number, btfbahUnit)
                End If

                ' The final flue gas temperature is written only when it is not read-only, which
                ' matches UpdateControlsStatus disabling that box in the read-only case. The two
                ' temperatures above are written whatever that flag says.
                If mobjBaseBoiler.Combustion.IsFluegasFinalTemperatureReadOnly = False Then
                    If Decimal.TryParse(txtBaseFlueGasFinalTemperature.Text, number) = False Then
                        mobjBaseBoiler.Combustion.SetFluegasFinalTemperature(New Temperature(Decimal.MaxValue, tfUnit))
                    Else
                        mobjBaseBoiler.Combustion.SetFluegasFinalTemperature(New Temperature(number, tfUnit))
                    End If
                End If

                ' Change humidity for dry bulb temperature
                If UnitUtil.IsValidNumber(mobjBaseBoiler.Combustion.InitialTemperature) Then
                    ' With an initial temperature that passes UnitUtil.IsValidNumber, the humidity
                    ' is tied to it. Otherwise the Else branch builds the humidity against a fixed
                    ' reference of 25 degrees Celsius.
                    If Decimal.TryParse(txtBaseCombustionAirHumidity.Text, number) Then
                        mobjBaseBoiler.Combustion.Humidity = New Humidity(number, humUnit, mobjBaseBoiler.Combustion.InitialTemperature)
                    Else
                        mobjBaseBoiler.Combustion.Humidity = New Humidity(Decimal.MaxValue, humUnit, mobjBaseBoiler.Combustion.InitialTemperature)
                    End If
                Else
                    If Decimal.TryParse(txtBaseCombustionAirHumidity.Text, number) Then
                        mobjBaseBoiler.Combustion.Humidity = New Humidity(number, humUnit, New Temperature(New Decimal(25L), Temperature.Unit.Celsius))
                    Else
                        mobjBaseBoiler.Combustion.Humidity = New Humidity(Decimal.MaxValue, humUnit, New Temperature(New Decimal(25L), Temperature.Unit.Celsius))
                    End If
                End If

                ' The excess-air combo decides what the single text box means. When its item
                ' equals the short string for ExcessAir, the value goes to ExcessAir; otherwise it
                ' goes to FlueGasO2Percentage. The property not chosen is left unchanged.
                If ucCoolExcessAirUnit.ComboBox1.SelectedItem = CombustionUtil.ExcessAirCalculationToShortString(ExcessAirCalculation.ExcessAir) Then
                    If Decimal.TryParse(txtBaseExcessAir.Text, number) = False Then
                        mobjBaseBoiler.Combustion.ExcessAir = Decimal.MaxValue
                    Else
                        mobjBaseBoiler.Combustion.ExcessAir = number
                    End If
                Else
                    If Decimal.TryParse(txtBaseExcessAir.Text, number) = False Then
                        mobjBaseBoiler.Combustion.FlueGasO2Percentage = Decimal.MaxValue
                    Else
                        mobjBaseBoiler.Combustion.FlueGasO2Percentage = number
                    End If
                End If

                ' The CO level type is parsed from the CO combo's selected text, and then the
                ' level is stored. An unparsable level becomes Decimal.MaxValue like the other
                ' fields.
                mobjBaseBoiler.Combustion.COLevelType = CombustionUtil.ParseCombustionAirCO(CType(cboCOType.ComboBox1.SelectedItem, String))
                If Decimal.TryParse(txtBaseCO.Text, number) = False Then
                    mobjBaseBoiler.Combustion.COLevel = Decimal.MaxValue
                Else
                    mobjBaseBoiler.Combustion.COLevel = number
                End If
            End If
        Else ' Proposed Boiler tab information is retrieved.
            If (mobjProposedBoiler Is Nothing) Then
                Return
            End If
            If mobjProposedBoiler.IsUsingCombustion Then
                ' The proposed branch mirrors the base branch line for line against
                ' mobjProposedBoiler, reading the same txtBase text boxes and unit combos.
                If Decimal.TryParse(txtBaseCombustionAirInitialTemperature.Text, number) = False Then
                    mobjProposedBoiler.Combustion.InitialTemperature = New Temperature(Decimal.MaxValue, tinUnit)
                Else
                    mobjProposedBoiler.Combustion.InitialTemperature = New Temperature(number, tinUnit)
                End If

                If Decimal.TryParse(txtBaseFlueGasTemperatureBeforeFeedwater.Text, number) = False Then
                    mobjProposedBoiler.Combustion.FlueGasTemperatureBeforeLoadPreheater = New Temperature(Decimal.MaxValue, btfbfwUnit)
                Else
                    mobjProposedBoiler.Combustion.FlueGasTemperatureBeforeLoadPreheater = New Temperature(number, btfbfwUnit)
                End If

                If Decimal.TryParse(txtBaseFlueGasTemperatureBeforeAirHeater.Text, number) = False Then
                    mobjProposedBoiler.Combustion.FlueGasTemperatureBeforeAirHeater = New Temperature(Decimal.MaxValue, btfbahUnit)
                Else
                    mobjProposedBoiler.Combustion.FlueGasTemperatureBeforeAirHeater = New Temperature(number, btfbahUnit)
                End If

                If mobjProposedBoiler.Combustion.IsFluegasFinalTemperatureReadOnly = False Then
                    If Decimal.TryParse(txtBaseFlueGasFinalTemperature.Text, number) = False Then
                        mobjProposedBoiler.Combustion.SetFluegasFinalTemperature(New Temperature(Decimal.MaxValue, tfUnit))
                    Else
                        mobjProposedBoiler.Combustion.SetFluegasFinalTemperature(New Temperature(number, tfUnit))
                    End If
                End If

                ' Change humidity for dry bulb temperature
                If UnitUtil.IsValidNumber(mobjProposedBoiler.Combustion.InitialTemperature) Then
                    If Decimal.TryParse(txtBaseCombustionAirHumidity.Text, number) Then
                        mobjProposedBoiler.Combustion.Humidity = New Humidity(number, humUnit, mobjProposedBoiler.Combustion.InitialTemperature)
                    Else
                        mobjProposedBoiler.Combustion.Humidity = New Humidity(Decimal.MaxValue, humUnit, mobjProposedBoiler.Combustion.InitialTemperature)
                    End If
                Else
                    If Decimal.TryParse(txtBaseCombustionAirHumidity.Text, number) Then
                        mobjProposedBoiler.Combustion.Humidity = New Humidity(number, humUnit, New Temperature(New Decimal(25L), Temperature.Unit.Celsius))
                    Else
                        mobjProposedBoiler.Combustion.Humidity = New Humidity(Decimal.MaxValue, humUnit, New Temperature(New Decimal(25L), Temperature.Unit.Celsius))
                    End If
                End If

                If ucCoolExcessAirUnit.ComboBox1.SelectedItem = CombustionUtil.ExcessAirCalculationToShortString(ExcessAirCalculation.ExcessAir) Then
                    If Decimal.TryParse(txtBaseExcessAir.Text, number) = False Then
                        mobjProposedBoiler.Combustion.ExcessAir = Decimal.MaxValue
                    Else
                        mobjProposedBoiler.Combustion.ExcessAir = number
                    End If
                Else
                    If Decimal.TryParse(txtBaseExcessAir.Text, number) = False Then
                        mobjProposedBoiler.Combustion.FlueGasO2Percentage = Decimal.MaxValue
                    Else
                        mobjProposedBoiler.Combustion.FlueGasO2Percentage = number
                    End If
                End If

                mobjProposedBoiler.Combustion.COLevelType = CombustionUtil.ParseCombustionAirCO(CType(cboCOType.ComboBox1.SelectedItem, String))
                If Decimal.TryParse(txtBaseCO.Text, number) = False Then
                    mobjProposedBoiler.Combustion.COLevel = Decimal.MaxValue
                Else
                    mobjProposedBoiler.Combustion.COLevel = number
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the panel layout for the base or proposed view, then enables or disables the deaerator
    ''' button and combustion inputs from the chosen boiler. The layout is applied before the null
    ''' check, so it changes even with no boiler loaded. In that case the enabled states keep
    ''' whatever values they had.
    ''' </summary>
    Private Sub UpdateControlsStatus(ByVal IsProposed As Boolean)

        If IsProposed = False Then
            ' The base layout hides Panel2 and stacks the four panels at 22, 45, 68 and 91, a
            ' 23-pixel step. The proposed layout shows Panel2 and moves each panel down one step
            ' to 45, 68, 91 and 114. It also grows UcCollapsiblePanel4 from 114 to 138 and
            ' UcCollapsiblePanel2 from 91 to 114.
            UcCollapsiblePanel4.Height = 114
            Panel2.Visible = False
            PanelBoilerCapacity.Location = New Point(PanelBoilerCapacity.Location.X, 22)
            PanelSteamProduction.Location = New Point(PanelSteamProduction.Location.X, 45)
            PanelOperatingHours.Location = New Point(PanelOperatingHours.Location.X, 68)
            PanelFuelType.Location = New Point(PanelFuelType.Location.X, 91)
            UcCollapsiblePanel2.Height = 91
            Panel1.Visible = False
            If mobjBaseBoiler Is Nothing Then
                Return
            End If

            ' Boiler Deaerator
            ' Disable the show deaerator button if no deaerator is available or is selected
            If mobjBaseBoiler.HasDeaeratorInPlace And cboBaseDeaeratorName.Text <> ResourcesUtil.GetString(903) Then
                ' Enabled only when the boiler has a deaerator and the name combo's text differs
                ' from resource string 903. And evaluates both operands.
                cmdBaseShowDeaerator.Enabled = True
            Else
                cmdBaseShowDeaerator.Enabled = False
            End If

            ' Combustion air 
            If mobjBaseBoiler.IsUsingCombustion = False Then
                ' With combustion off, every combustion text box, the preheating button and the
                ' economizer check box are disabled together.
                txtBaseExcessAir.Enabled = False
                txtBaseCO.Enabled = False
                txtBaseCombustionAirInitialTemperature.Enabled = False
                txtBaseCombustionAirHumidity.Enabled = False
                txtBaseFlueGasFinalTemperature.Enabled = False
                cmdBaseShowCombustionAirPreheating.Enabled = False
                txtBaseFlueGasTemperatureBeforeFeedwater.Enabled = False
                txtBaseFlueGasTemperatureBeforeAirHeater.Enabled = False
                chkBaseEconomizerInstalled.Enabled = False
            Else
                txtBaseExcessAir.Enabled = True
                txtBaseCO.Enabled = True
                txtBaseCombustionAirInitialTemperature.Enabled = True
                txtBaseCombustionAirHumidity.Enabled = True
                ' When the final flue gas temperature is read-only, the user enters the
                ' before-feedwater temperature instead, and the before-air-heater box follows
                ' IsUsingLoadPreheater. Otherwise only the final temperature box is editable.
                ' ValidateCombustionAir likewise writes the final temperature only when it is not
                ' read-only.
                If mobjBaseBoiler.Combustion.IsFluegasFinalTemperatureReadOnly Then
                    txtBaseFlueGasFinalTemperature.Enabled = False
                    txtBaseFlueGasTemperatureBeforeFeedwater.Enabled = True
                    txtBaseFlueGasTemperatureBeforeAirHeater.Enabled = mobjBaseBoiler.Combustion.IsUsingLoadPreheater
                Else
                    txtBaseFlueGasFinalTemperature.Enabled = True
                    txtBaseFlueGasTemperatureBeforeFeedwater.Enabled = False
                    txtBaseFlueGasTemperatureBeforeAirHeater.Enabled = False
                End If
                cmdBaseShowCombustionAirPreheating.Enabled = True
                chkBaseEconomizerInstalled.Enabled = True
            End If
        Else
            UcCollapsiblePanel4.Height = 138
            Panel2.Visible = True
            PanelBoilerCapacity.Location = New Point(PanelBoilerCapacity.Location.X, 45)
            PanelSteamProduction.Location = New Point(PanelSteamProduction.Location.X, 68)
            PanelOperatingHours.Location = New Point(PanelOperatingHours.Location.X, 91)
            PanelFuelType.Location = New Point(PanelFuelType.Location.X, 114)
            UcCollapsiblePanel2.Height = 114
            Panel1.Visible = True
            ' The proposed branch applies the same rules using mobjProposedBoiler to the same
            ' shared txtBase controls.
            If mobjProposedBoiler Is Nothing Then
                Return
            End If
            ' Boiler Deaerator
            ' Disable the show deaerator button if no deaerator is available or is selected
            If mobjProposedBoiler.HasDeaeratorInPlace And cboBaseDeaeratorName.Text <> ResourcesUtil.GetString(903) Then
                cmdBaseShowDeaerator.Enabled = True
            Else
                cmdBaseShowDeaerator.Enabled = False
            End If

            ' Combustion air
            If mobjProposedBoiler.IsUsingCombustion = False Then
                txtBaseExcessAir.Enabled = False
                txtBaseCO.Enabled = False
                txtBaseCombustionAirInitialTemperature.Enabled = False
                txtBaseCombustionAirHumidity.Enabled = False
                txtBaseFlueGasFinalTemperature.Enabled = False
                cmdBaseShowCombustionAirPreheating.Enabled = False
                txtBaseFlueGasTemperatureBeforeFeedwater.Enabled = False
                txtBaseFlueGasTemperatureBeforeAirHeater.Enabled = False
                chkBaseEconomizerInstalled.Enabled = False
            Else
                txtBaseExcessAir.Enabled = True
                txtBaseCO.Enabled = True
                txtBaseCombustionAirInitialTemperature.Enabled = True
                txtBaseCombustionAirHumidity.Enabled = True
                If mobjProposedBoiler.Combustion.IsFluegasFinalTemperatureReadOnly Then
                    txtBaseFlueGasFinalTemperature.Enabled = False
                    txtBaseFlueGasTemperatureBeforeFeedwater.Enabled = True
                    txtBaseFlueGasTemperatureBeforeAirHeater.Enabled = mobjProposedBoiler.Combustion.IsUsingLoadPreheater
                Else
                    txtBaseFlueGasFinalTemperature.Enabled = True
                    txtBaseFlueGasTemperatureBeforeFeedwater.Enabled = False
                    txtBaseFlueGasTemperatureBeforeAirHeater.Enabled = False
                End If
                cmdBaseShowCombustionAirPreheating.Enabled = True
                chkBaseEconomizerInstalled.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Key handler for the editor's text boxes. Enter is marked handled, runs BaseEquipmentChanged
    ''' with this sender and event, and then moves focus onward. Any other key that
    ''' UtilModule.IsValidDigit rejects is marked handled so it never reaches the box.
    ''' </summary>
    Private Sub BaseKey_Pressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            BaseEquipmentChanged(sender, e)

            ' Focus moves only when the sender is a Control. It moves after BaseEquipmentChanged
            ' has run, so the entered value is processed before the box loses focus.
            If (TypeOf sender Is System.Windows.Forms.Control) Then
                Dim textbox As System.Windows.Forms.Control = DirectCast(sender, System.Windows.Forms.Control)
                Dim isForwardTraverse As Boolean = True

                ' Arguments ask for forward order, tab-stop controls only, nested children
                ' included, and wrapping from the last control back to the first.
                Me.SelectNextControl(textbox, isForwardTraverse, True, True, True)
            End If

        ElseIf Not UtilModule.IsValidDigit(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Picks the boiler being shown, the base one when showBase is True. If it is Nothing, the
    ''' boxes are marked invalid and the inputs disabled; otherwise the valid color is restored and
    ''' the inputs enabled. RefreshBase runs in either case.
    ''' </summary>
    Private Sub UpdateInvalidTextbox()
        ' text color for invalid input
        Dim bad As Stack(Of BaseFramework.ValidationItem) = New Stack(Of BaseFramework.ValidationItem)()
        Dim vItem As BaseFramework.ValidationItem = Nothing
        If showBase Then
            If (mobjBaseBoiler Is Nothing) Then
                InvalidTextBox()
                SetEnabledStatus(False)
            Else
                validTextBox()
                SetEnabledStatus(True)
            End If
        Else
            If (mobjProposedBoiler Is Nothing) Then
                InvalidTextBox()
                SetEnabledStatus(False)
            Else
                validTextBox()
                SetEnabledStatus(True)
            End If
        End If

        RefreshBase()
    End Sub

    ''' <summary>
    ''' Resets the foreground color of the listed text boxes to Constants.VALID_FORECOLOR, including
    ''' the proposed steam-reduction box. Boxes not listed keep their current color.
    ''' </summary>
    Private Sub validTextBox()
        txtBaseBoilerCapacity.ForeColor = Constants.VALID_FORECOLOR
        txtBaseSteamProduced.ForeColor = Constants.VALID_FORECOLOR
        txtBaseOperatingPressure.ForeColor = Constants.VALID_FORECOLOR
        txtBaseExcessAir.ForeColor = Constants.VALID_FORECOLOR
        txtBaseBlowdownPercent.ForeColor = Constants.VALID_FORECOLOR
        txtBaseFlueGasFinalTemperature.ForeColor = Constants.VALID_FORECOLOR
        txtBaseCombustionAirInitialTemperature.ForeColor = Constants.VALID_FORECOLOR
        txtBaseCombustionAirHumidity.ForeColor = Constants.VALID_FORECOLOR
        txtBaseOperatingHours.ForeColor = Constants.VALID_FORECOLOR
        txtBaseFlueGasTemperatureBeforeFeedwater.ForeColor = Constants.VALID_FORECOLOR
        txtBaseFlueGasTemperatureBeforeAirHeater.ForeColor = Constants.VALID_FORECOLOR

        txtProposedProcessSteamReduction.ForeColor = Constants.VALID_FORECOLOR

    End Sub


#End Region ' --- validation ---


#End Region ' Methods

End Class
End Namespace
