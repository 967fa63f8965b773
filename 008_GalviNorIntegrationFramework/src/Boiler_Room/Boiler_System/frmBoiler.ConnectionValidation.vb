' Moves user input from the boiler form into the base and proposed boiler models, and keeps each
' boiler's links to its deaerator and feedwater stream in step with the combo boxes.
' ValidateCombustionAir copies combustion text boxes into the chosen boiler's Combustion object,
' storing -1 wherever the text does not parse. The two Validate*Connection handlers read which
' combo raised the event and the selected entry, then detach, create or attach equipment through
' the controller and reload the affected panels. The state they share is the boiler, deaerator and
' feedwater fields, plus mboolIsLoading, which is set True while the code itself clears a combo
' selection. The Show handlers open related equipment through the controller, and
' ShowGeneralInformation re-binds each boiler's fuel if the shared fuel list changed while that
' dialog was open.
Imports GalviNor.Combustion
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Reports
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Util.Collections
Namespace Boiler_Room.Boiler_System
Partial Public Class frmBoiler
    Inherits System.Windows.Forms.Form
    Implements Boilerroom_System.IBoilerForm(Of BoilerCombustion_System.BoilerCombustion)
    Implements BaseFramework.View.IMultiLangualForm
    Implements BaseFramework.View.IHelpForm
#Region "Methods"
#Region "Private"
#Region "Validate"
#Region "Combustion"

    ''' <summary>
    ''' IsProposed picks the target: False fills mobjBaseBoiler from the txtBase* boxes, True fills
    ''' mobjProposedBoiler from the txtProposed* boxes. Both targets read units from the same unit
    ''' combos. Any text that Decimal.TryParse rejects is stored as -1 in the selected unit. For
    ''' example, "abc" in the initial temperature box becomes Temperature(-1, selected unit) and not
    ''' an exception.
    ''' </summary>
    Private Sub ValidateCombustionAir(ByVal IsProposed As Boolean)
        Dim CombustionAirInitialTemperature As Temperature.Unit
        Dim FlueGasTemperatureBeforeFeedwaterUnit As Temperature.Unit
        Dim FlueGasTemperatureBeforeAirHeaterUnit As Temperature.Unit
        Dim FlueGasFinalTemperature As Temperature.Unit
        Dim AirSteamUnit As AirSteam.Units.Humidity.Unit
        ' One buffer serves every TryParse below. Each branch reads it only right after its own
        ' successful parse, so a value left over from an earlier field is never used.
        Dim intOut As Decimal = 0.0
        'Local Temperature Unit
        CombustionAirInitialTemperature = CType(ucCoolCombustionAirInitialTemperatureUnit.ComboBox1.SelectedItem, Temperature.Unit)
        ' If no unit is selected, the base unit is used so that every Temperature built below has
        ' a unit. The same fallback is applied to each unit combo that follows.
        If (CombustionAirInitialTemperature Is Nothing) Then CombustionAirInitialTemperature = Temperature.Unit.BaseUnit
        FlueGasTemperatureBeforeFeedwaterUnit = CType(ucCoolFlueGasTemperatureBeforeFeedwaterUnit.ComboBox1.SelectedItem, Temperature.Unit)
        If (FlueGasTemperatureBeforeFeedwaterUnit Is Nothing) Then FlueGasTemperatureBeforeFeedwaterUnit = Temperature.Unit.BaseUnit
        FlueGasTemperatureBeforeAirHeaterUnit = CType(ucCoolFlueGasTemperatureBeforeAirHeaterUnit.ComboBox1.SelectedItem, Temperature.Unit)
        If (FlueGasTemperatureBeforeAirHeaterUnit Is Nothing) Then FlueGasTemperatureBeforeAirHeaterUnit = Temperature.Unit.BaseUnit
        FlueGasFinalTemperature = CType(ucCoolFlueGasFinalTemperatureUnit.ComboBox1.SelectedItem, Temperature.Unit)
        If (FlueGasFinalTemperature Is Nothing) Then FlueGasFinalTemperature = Temperature.Unit.BaseUnit

        AirSteamUnit = CType(ucCoolCombustionAirHumidityUnit.ComboBox1.SelectedItem, AirSteam.Units.Humidity.Unit)
        ' The humidity unit falls back to its own base unit, the same way as the temperature
        ' units.
        If (AirSteamUnit Is Nothing) Then AirSteamUnit = AirSteam.Units.Humidity.Unit.BaseUnit

        ' The base side writes nothing unless a base boiler exists and IsUsingCombustion is True.
        ' The proposed side, starting at the Else, guards only the preheater flag.
        If Not IsProposed Then
            ' The load-preheater flag follows the economizer checkbox only while combustion is in
            ' use. Otherwise it is forced to False. If the boiler is Nothing, neither branch runs.
            If ((mobjBaseBoiler IsNot Nothing) AndAlso mobjBaseBoiler.IsUsingCombustion) Then
                mobjBaseBoiler.Combustion.IsUsingLoadPreheater = chkBaseEconomizerInstalled.Checked
            ElseIf (mobjBaseBoiler IsNot Nothing) Then
                mobjBaseBoiler.Combustion.IsUsingLoadPreheater = False
            End If
            If (mobjBaseBoiler IsNot Nothing) AndAlso mobjBaseBoiler.IsUsingCombustion Then
                If Not Decimal.TryParse(txtBaseCombustionAirInitialTemperature.Text, intOut) Then
                    mobjBaseBoiler.Combustion.InitialTemperature = New Temperature(-1, CombustionAirInitialTemperature)
                Else
                    mobjBaseBoiler.Combustion.InitialTemperature = New Temperature(intOut, CombustionAirInitialTemperature)
                End If
                If Not Decimal.TryParse(txtBaseFlueGasTemperatureBeforeFeedwater.Text, intOut) Then
                    mobjBaseBoiler.Combustion.FlueGasTemperatureBeforeLoadPreheater = New Temperature(-1, FlueGasTemperatureBeforeFeedwaterUnit)
                Else
                    mobjBaseBoiler.Combustion.FlueGasTemperatureBeforeLoadPreheater = New Temperature(intOut, FlueGasTemperatureBeforeFeedwaterUnit)
                End If
                If Not Decimal.TryParse(txtBaseFlueGasTemperatureBeforeAirHeater.Text, intOut) Then
                    mobjBaseBoiler.Combustion.FlueGasTemperatureBeforeAirHeater = New Temperature(-1, FlueGasTemperatureBeforeAirHeaterUnit)
                Else
                    mobjBaseBoiler.Combustion.FlueGasTemperatureBeforeAirHeater = New Temperature(intOut, FlueGasTemperatureBeforeAirHeaterUnit)

                End If
                ' The final flue gas temperature is written only when the model allows it. It is
                ' set through SetFluegasFinalTemperature instead of a property assignment.
                If Not mobjBaseBoiler.Combustion.IsFluegasFinalTemperatureReadOnly Then
                    If Not Decimal.TryParse(txtBaseFlueGasFinalTemperature.Text, intOut) Then
                        mobjBaseBoiler.Combustion.SetFluegasFinalTemperature(New Temperature(-1, FlueGasFinalTemperature))
                    Else
                        mobjBaseBoiler.Combustion.SetFluegasFinalTemperature(New Temperature(intOut, FlueGasFinalTemperature))
                    End If
                End If
                ' Humidity needs a reference temperature, so this step must follow the
                ' InitialTemperature assignment above. When UnitUtil.IsValidNumber does not accept
                ' the stored initial temperature, for example after "abc" produced -1, a fixed 25
                ' °C reference is used instead.
                If (UnitUtil.IsValidNumber(mobjBaseBoiler.Combustion.InitialTemperature)) Then
                    If Decimal.TryParse(txtBaseCombustionAirHumidity.Text, intOut) Then
                        mobjBaseBoiler.Combustion.Humidity = New AirSteam.Units.Humidity(intOut, AirSteamUnit, mobjBaseBoiler.Combustion.InitialTemperature)
                    Else
                        mobjBaseBoiler.Combustion.Humidity = New AirSteam.Units.Humidity(-1, AirSteamUnit, mobjBaseBoiler.Combustion.InitialTemperature)
                    End If
                Else
                    If Decimal.TryParse(txtBaseCombustionAirHumidity.Text, intOut) Then
                        mobjBaseBoiler.Combustion.Humidity = New AirSteam.Units.Humidity(intOut, AirSteamUnit, New Temperature(25, Temperature.Unit.Celsius))
                    Else
                        mobjBaseBoiler.Combustion.Humidity = New AirSteam.Units.Humidity(-1, AirSteamUnit, New Temperature(25, Temperature.Unit.Celsius))
                    End If
                End If
                ' One text box holds either excess air or flue gas O2, depending on the unit
                ' combo. When the combo matches ExcessAirCalculationToShortString(Nothing), only
                ' ExcessAir is written. Otherwise only FlueGasO2Percentage is written, and the
                ' other property keeps its earlier value.
                If (ucCoolExcessAirUnit.ComboBox1.SelectedItem = CombustionUtil.ExcessAirCalculationToShortString(Nothing)) Then
                    If Not Decimal.TryParse(txtBaseExcessAir.Text, intOut) Then
                        mobjBaseBoiler.Combustion.ExcessAir = -1
                    Else
                        mobjBaseBoiler.Combustion.ExcessAir = intOut
                    End If
                Else
                    If Not Decimal.TryParse(txtBaseExcessAir.Text, intOut) Then
                        mobjBaseBoiler.Combustion.FlueGasO2Percentage = -1
                    Else
                        mobjBaseBoiler.Combustion.FlueGasO2Percentage = intOut
                    End If
                End If
                ' The CO type comes from the single shared combo, the same one the proposed branch
                ' reads. The CO level from the side's own text box follows it.
                mobjBaseBoiler.Combustion.COLevelType = CombustionUtil.ParseCombustionAirCO(cboCOType.ComboBox1.SelectedItem)
                If Not Decimal.TryParse(txtBaseCO.Text, intOut) Then
                    mobjBaseBoiler.Combustion.COLevel = -1
                Else
                    mobjBaseBoiler.Combustion.COLevel = intOut
                End If
            End If
        Else
            ' The proposed branch writes the same properties as the base branch but in a different
            ' order. The only order that matters is that InitialTemperature is set before
            ' Humidity, because Humidity uses it as its reference.
            If ((mobjProposedBoiler IsNot Nothing) AndAlso mobjProposedBoiler.IsUsingCombustion) Then
                mobjProposedBoiler.Combustion.IsUsingLoadPreheater = chkProposedEconomizerInstalled.Checked
            ElseIf (mobjProposedBoiler IsNot Nothing) Then
                mobjProposedBoiler.Combustion.IsUsingLoadPreheater = False
            End If
            If Not Decimal.TryParse(txtProposedCombustionAirInitialTemperature.Text, intOut) Then
                mobjProposedBoiler.Combustion.InitialTemperature = New Temperature(-1, CombustionAirInitialTemperature)
            Else
                mobjProposedBoiler.Combustion.InitialTemperature = New Temperature(intOut, CombustionAirInitialTemperature)
            End If

            If (UnitUtil.IsValidNumber(mobjProposedBoiler.Combustion.InitialTemperature)) Then
                If Not Decimal.TryParse(txtProposedCombustionAirHumidity.Text, intOut) Then
                    mobjProposedBoiler.Combustion.Humidity = New AirSteam.Units.Humidity(-1, AirSteamUnit, mobjProposedBoiler.Combustion.InitialTemperature)
                Else
                    mobjProposedBoiler.Combustion.Humidity = New AirSteam.Units.Humidity(intOut, AirSteamUnit, mobjProposedBoiler.Combustion.InitialTemperature)
                End If
            Else
                If Not Decimal.TryParse(txtProposedCombustionAirHumidity.Text, intOut) Then
                    mobjProposedBoiler.Combustion.Humidity = New AirSteam.Units.Humidity(-1, AirSteamUnit, New Temperature(25, Temperature.Unit.Celsius))
                Else
                    mobjProposedBoiler.Combustion.Humidity = New AirSteam.Units.Humidity(intOut, AirSteamUnit, New Temperature(25, Temperature.Unit.Celsius))
                End If
            End If


            If Not Decimal.TryParse(txtProposedFlueGasTemperatureBeforeAirHeater.Text, intOut) Then
                mobjProposedBoiler.Combustion.FlueGasTemperatureBeforeAirHeater = New Temperature(-1, FlueGasTemperatureBeforeAirHeaterUnit)
            Else
                mobjProposedBoiler.Combustion.FlueGasTemperatureBeforeAirHeater = New Temperature(intOut, FlueGasTemperatureBeforeAirHeaterUnit)
            End If
            If Not Decimal.TryParse(txtProposedFlueGasTemperatureBeforeFeedwater.Text, intOut) Then
                mobjProposedBoiler.Combustion.FlueGasTemperatureBeforeLoadPreheater = New Temperature(-1, FlueGasTemperatureBeforeFeedwaterUnit)
            Else
                mobjProposedBoiler.Combustion.FlueGasTemperatureBeforeLoadPreheater = New Temperature(intOut, FlueGasTemperatureBeforeFeedwaterUnit)
            End If
            If Not mobjProposedBoiler.Combustion.IsFluegasFinalTemperatureReadOnly Then
                If Not Decimal.TryParse(txtProposedFlueGasFinalTemperature.Text, intOut) Then
                    mobjProposedBoiler.Combustion.SetFluegasFinalTemperature(New Temperature(-1, FlueGasFinalTemperature))
                Else
                    mobjProposedBoiler.Combustion.SetFluegasFinalTemperature(New Temperature(intOut, FlueGasFinalTemperature))
                End If
            End If
            ' New Decimal(-1) gives the same -1 marker the base branch assigns as a literal.
            If (ucCoolExcessAirUnit.ComboBox1.SelectedItem = CombustionUtil.ExcessAirCalculationToShortString(Nothing)) Then
                If Not Decimal.TryParse(txtProposedExcessAir.Text, intOut) Then
                    mobjProposedBoiler.Combustion.ExcessAir = New Decimal(-1)
                Else
                    mobjProposedBoiler.Combustion.ExcessAir = intOut
                End If
            Else
                If Not Decimal.TryParse(txtProposedExcessAir.Text, intOut) Then
                    mobjProposedBoiler.Combustion.FlueGasO2Percentage = New Decimal(-1)
                Else
                    mobjProposedBoiler.Combustion.FlueGasO2Percentage = intOut
                End If
            End If
            mobjProposedBoiler.Combustion.COLevelType = CombustionUtil.ParseCombustionAirCO(cboCOType.ComboBox1.SelectedItem)
            If Not Decimal.TryParse(txtProposedCO.Text, intOut) Then
                mobjProposedBoiler.Combustion.COLevel = -1
            Else
                mobjProposedBoiler.Combustion.COLevel = intOut
            End If
        End If
    End Sub
#End Region
#Region "Connection"

    ''' <summary>
    ''' Handles both base combos; sender.Equals decides which one fired. Each combo has three cases:
    ''' the resource-903 entry, the resource-902 entry that leads to NewDeaerator or NewFeedWater,
    ''' and any other entry, which is treated as the name of an existing item.
    ''' </summary>
    Private Sub ValidateBaseConnection(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim DeaeratorVal As New StructInput
        Dim FeedwaterVal As New StructInput
        'Deaertor
        If sender.Equals(cboBaseDeaeratorName) Then
            Select Case cboBaseDeaeratorName.SelectedItem
                ' Before the deaerator is dropped, the boiler takes over the deaerator's feedwater
                ' name, so the feedwater link survives the detachment. Feedwater is reloaded only
                ' when that name is non-empty. The deaerator field is then cleared and the
                ' deaerator panel is reloaded.
                Case ResourcesUtil.GetString(903)
                    mobjBaseBoiler.HasDeaeratorInPlace = False
                    If (mobjBaseDeaerator IsNot Nothing) Then
                        mobjBaseBoiler.FeedWaterName = (mobjBaseDeaerator.FeedWaterName)
                    End If
                    If Not UtilModule.IsNullOrEmptyString(mobjBaseBoiler.FeedWaterName) Then
                        ReloadBaseFeedwaterInformation()
                    End If

                    mobjBaseDeaerator = Nothing
                    ReloadBaseDeaeratorInfo()
                Case ResourcesUtil.GetString(902)
                    'New Deaerator
                    mobjBaseBoiler.DeaeratorName = ""
                    mboolIsLoading = True
                    cboBaseDeaeratorName.SelectedItem = Nothing
                    mboolIsLoading = False
                    ' The new deaerator is seeded with the feedwater currently in use. That is the
                    ' deaerator's feedwater when one is in place, and the boiler's own feedwater
                    ' otherwise.
                    If mobjBaseBoiler.HasDeaeratorInPlace Then
                        DeaeratorVal = New StructInput
                        DeaeratorVal = NewDeaerator(mobjBaseDeaerator.FeedWaterName)
                    Else
                        DeaeratorVal = New StructInput
                        DeaeratorVal = NewDeaerator(mobjBaseBoiler.FeedWaterName)
                    End If
                    ' An empty Name in the returned StructInput means nothing was created. In that
                    ' case HasDeaeratorInPlace and DeaeratorName are left as they were after the
                    ' clearing above.
                    If DeaeratorVal.Name <> "" Then
                        mobjBaseBoiler.DeaeratorName = DeaeratorVal.Name
                        mobjBaseBoiler.HasDeaeratorInPlace = True
                    End If
                    If DeaeratorVal.IsBase Then
                        ReloadBaseDeaeratorInfo()
                    End If
                    ' IsProposed asks to share the new deaerator with the proposed boiler. It is
                    ' applied only when a proposed boiler exists and its feedwater combo has an
                    ' empty selection. ProposedEquipmentChanged then reacts to the new link.
                    If DeaeratorVal.IsProposed Then
                        If (mobjProposedBoiler IsNot Nothing) And cboProposedFeedWaterName.SelectedItem = "" Then
                            mobjProposedBoiler.DeaeratorName = DeaeratorVal.Name
                            ReloadProposedDeaeratorInfo()
                            mboolIsLoading = False
                            ProposedEquipmentChanged(sender, e)
                        End If
                    End If
                ' An existing deaerator name is attached, and HasDeaeratorInPlace is set first.
                ' The deaerator panel is reloaded before feedwater because the feedwater shown may
                ' now come from that deaerator.
                Case Else
                    mobjBaseBoiler.DeaeratorName = CType(cboBaseDeaeratorName.SelectedItem, String)
                    mobjBaseBoiler.HasDeaeratorInPlace = True
                    ReloadBaseDeaeratorInfo()
                    ReloadBaseFeedwaterInformation()
            End Select
        ElseIf sender.Equals(cboBaseFeedWaterName) Then
            Select Case cboBaseFeedWaterName.SelectedItem
                ' The controller receives both boilers' deaerator names. The proposed name is ""
                ' when there is no proposed boiler, so the new feedwater can be offered to either
                ' side.
                Case ResourcesUtil.GetString(902)
                    'New FeedWater
                    mobjBaseBoiler.FeedWaterName = ""
                    mboolIsLoading = True
                    cboBaseFeedWaterName.SelectedItem = Nothing
                    If (mobjProposedBoiler IsNot Nothing) Then
                        FeedwaterVal = NewFeedWater(mobjBaseBoiler.Name, mobjBaseBoiler.DeaeratorName, mobjProposedBoiler.DeaeratorName)
                    Else
                        FeedwaterVal = NewFeedWater(mobjBaseBoiler.Name, mobjBaseBoiler.DeaeratorName, "")
                    End If
                    mboolIsLoading = False

                    ' The feedwater name belongs to the deaerator when one is in place, and to the
                    ' boiler otherwise. If a deaerator is flagged as in place but
                    ' mobjBaseDeaerator is Nothing, the new name is stored nowhere, although the
                    ' deaerator information is still refreshed.
                    If FeedwaterVal.Name <> "" Then
                        If (mobjBaseDeaerator IsNot Nothing) AndAlso (mobjBaseBoiler.HasDeaeratorInPlace) Then
                            mobjBaseDeaerator.FeedWaterName = FeedwaterVal.Name
                        ElseIf (Not mobjBaseBoiler.HasDeaeratorInPlace) Then
                            mobjBaseBoiler.FeedWaterName = FeedwaterVal.Name
                        End If
                        RefreshBaseDeaeratorInformation()
                    End If
                    ' The new feedwater is copied to the proposed boiler only when the controller
                    ' marked it IsProposed and the proposed feedwater combo is empty. The same
                    ' deaerator-or-boiler ownership rule decides where it is stored.
                    If FeedwaterVal.IsProposed And (cboProposedFeedWaterName.SelectedItem = Nothing) Then
                        If (mobjProposedBoiler IsNot Nothing) Then
                            If (mobjProposedBoiler.HasDeaeratorInPlace And (mobjProposedDeaerator IsNot Nothing)) Then
                                mobjProposedDeaerator.FeedWaterName = FeedwaterVal.Name
                            ElseIf (Not mobjProposedBoiler.HasDeaeratorInPlace) Then
                                mobjProposedBoiler.FeedWaterName = FeedwaterVal.Name
                            End If
                            RefreshProposedFeedWaterList()
                            RefreshProposedConnection()
                        End If
                    End If
                ' A selected existing feedwater follows the same ownership rule as above. With a
                ' deaerator in place but not loaded, nothing is written.
                Case Else
                    If mobjBaseBoiler.HasDeaeratorInPlace Then
                        If (mobjBaseDeaerator IsNot Nothing) Then
                            mobjBaseDeaerator.FeedWaterName = CType(cboBaseFeedWaterName.SelectedItem, String)
                        End If
                    Else
                        mobjBaseBoiler.FeedWaterName = CType(cboBaseFeedWaterName.SelectedItem, String)
                    End If
            End Select

            ' Runs after either feedwater case, so the base feedwater panel always reflects the
            ' stored name.
            ReloadBaseFeedwaterInformation()

        End If
    End Sub


    ''' <summary>
    ''' Mirrors ValidateBaseConnection for the proposed combos. The differences are these: a new
    ''' deaerator marked IsBase is pushed to the base boiler, and
    ''' RefreshProposedDeaeratorInformation runs only when a loaded proposed deaerator received the
    ''' new feedwater name.
    ''' </summary>
    Private Sub ValidateProposedConnection(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim DeaeratorVal As New StructInput
        Dim FeedwaterVal As New StructInput
        'Deaertor
        If sender.Equals(cboProposedDeaeratorName) Then
            Select Case cboProposedDeaeratorName.SelectedItem
                ' The boiler takes over the deaerator's feedwater name before
                ' mobjProposedDeaerator is cleared. Reversing these steps would lose the feedwater
                ' link.
                Case ResourcesUtil.GetString(903)
                    mobjProposedBoiler.HasDeaeratorInPlace = False
                    If (mobjProposedDeaerator IsNot Nothing) Then
                        mobjProposedBoiler.FeedWaterName = mobjProposedDeaerator.FeedWaterName
                    End If
                    If Not UtilModule.IsNullOrEmptyString(mobjProposedBoiler.FeedWaterName) Then
                        ReloadProposedFeedwaterInformation()
                    End If
                    mobjProposedDeaerator = Nothing
                    ReloadProposedDeaeratorInfo()
                Case ResourcesUtil.GetString(902)
                    'New Deaerator
                    mobjProposedBoiler.DeaeratorName = ""
                    mboolIsLoading = True
                    cboProposedDeaeratorName.SelectedItem = Nothing
                    mboolIsLoading = False
                    If mobjProposedBoiler.HasDeaeratorInPlace Then
                        DeaeratorVal = New StructInput
                        DeaeratorVal = NewDeaerator(mobjProposedDeaerator.FeedWaterName)
                    Else
                        DeaeratorVal = New StructInput
                        DeaeratorVal = NewDeaerator(mobjProposedBoiler.FeedWaterName)
                    End If
                    If DeaeratorVal.Name <> "" Then
                        mobjProposedBoiler.DeaeratorName = DeaeratorVal.Name
                        mobjProposedBoiler.HasDeaeratorInPlace = True
                    End If
                    ' The new deaerator is pushed to the base boiler only when a base boiler
                    ' exists and its feedwater combo has an empty selection. BaseEquipmentChanged
                    ' then updates the base side.
                    If DeaeratorVal.IsBase Then
                        If (mobjBaseBoiler IsNot Nothing) And cboBaseFeedWaterName.SelectedItem = "" Then
                            mobjBaseBoiler.DeaeratorName = DeaeratorVal.Name
                            ReloadBaseDeaeratorInfo()
                            mboolIsLoading = False
                            BaseEquipmentChanged(sender, e)
                        End If
                    End If
                    If DeaeratorVal.IsProposed Then
                        ReloadProposedDeaeratorInfo()
                    End If
                Case Else
                    mobjProposedBoiler.DeaeratorName = CType(cboProposedDeaeratorName.SelectedItem, String)
                    mobjProposedBoiler.HasDeaeratorInPlace = True
                    ReloadProposedDeaeratorInfo()
                    ReloadProposedFeedwaterInformation()
            End Select
        ElseIf sender.Equals(cboProposedFeedWaterName) Then
            Select Case cboProposedFeedWaterName.SelectedItem
                Case ResourcesUtil.GetString(902)
                    'New FeedWater
                    mobjProposedBoiler.FeedWaterName = ""
                    mboolIsLoading = True
                    cboProposedFeedWaterName.SelectedItem = Nothing
                    If (mobjBaseBoiler IsNot Nothing) Then
                        FeedwaterVal = NewFeedWater(mobjProposedBoiler.Name, mobjBaseBoiler.DeaeratorName, mobjProposedBoiler.DeaeratorName)
                    Else
                        FeedwaterVal = NewFeedWater(mobjProposedBoiler.Name, "", mobjProposedBoiler.DeaeratorName)
                    End If
                    mboolIsLoading = False
                    ' With a deaerator in place, the name goes to the deaerator and its panel is
                    ' refreshed. If no deaerator is loaded, nothing is stored. Without a deaerator
                    ' in place, the boiler keeps the name.
                    If FeedwaterVal.Name <> "" Then
                        If (mobjProposedBoiler.HasDeaeratorInPlace) Then
                            If (mobjProposedDeaerator IsNot Nothing) Then
                                mobjProposedDeaerator.FeedWaterName = FeedwaterVal.Name
                                RefreshProposedDeaeratorInformation()
                            End If
                        Else
                            mobjProposedBoiler.FeedWaterName = FeedwaterVal.Name
                        End If
                    End If
                    ' The new feedwater is shared with the base boiler only when the controller
                    ' marked it IsBase and the base feedwater combo is empty. The base feedwater
                    ' list and connection are then rebuilt.
                    If FeedwaterVal.IsBase And (cboBaseFeedWaterName.SelectedItem = Nothing) Then
                        If (mobjBaseBoiler IsNot Nothing) Then
                            If (mobjBaseBoiler.HasDeaeratorInPlace) Then
                                If (mobjBaseDeaerator IsNot Nothing) Then
                                    mobjBaseDeaerator.FeedWaterName = FeedwaterVal.Name
                                End If
                            Else
                                mobjBaseBoiler.FeedWaterName = FeedwaterVal.Name
                            End If
                            RefreshBaseFeedWaterList()
                            RefreshBaseConnection()
                        End If
                    End If
                Case Else
                    ' These two independent checks apply the usual ownership rule. The boiler
                    ' takes the name when it has no deaerator, and a loaded deaerator takes it
                    ' otherwise.
                    If Not mobjProposedBoiler.HasDeaeratorInPlace Then
                        mobjProposedBoiler.FeedWaterName = CType(cboProposedFeedWaterName.SelectedItem, String)

                    End If
                    If (mobjProposedDeaerator IsNot Nothing) AndAlso (mobjProposedBoiler.HasDeaeratorInPlace) Then
                        mobjProposedDeaerator.FeedWaterName = CType(cboProposedFeedWaterName.SelectedItem, String)
                    End If
            End Select
            ReloadProposedFeedwaterInformation()
        End If
    End Sub
#End Region
#End Region

#Region "Show"

    ''' <summary>
    ''' Opens the selected deaerator through the controller. The base button returns early, before
    ''' any refresh, when its combo is empty or shows the resource-903 entry. The proposed button
    ''' checks only the resource-903 entry. When a deaerator was opened, both boilers' deaerator
    ''' panels are refreshed, whichever button was pressed.
    ''' </summary>
    Private Sub ShowDeaerator(ByVal sender As Object, ByVal e As System.EventArgs)

        If sender.Equals(cmdBaseShowDeaerator) Then
            If UtilModule.IsNullOrEmptyString(cboBaseDeaeratorName.Text) Or cboBaseDeaeratorName.Text = ResourcesUtil.GetString(903) Then Return
            mobjController.LoadDeaerator(cboBaseDeaeratorName.Text, True)

        ElseIf sender.Equals(cmdProposedShowDeaerator) And cboProposedDeaeratorName.Text <> ResourcesUtil.GetString(903) Then
            mobjController.LoadDeaerator(cboProposedDeaeratorName.Text, True)
        End If
        If (mobjBaseBoiler IsNot Nothing) Then
            RefreshBaseDeaeratorInformation()
        End If
        If (mobjProposedBoiler IsNot Nothing) Then
            RefreshProposedDeaeratorInformation()
        End If
    End Sub

    ''' <summary>
    ''' Opens the selected feedwater as a heat recovery stream. Only the base button skips an empty
    ''' name; the proposed text is passed on as it is.
    ''' </summary>
    Private Sub ShowFeedwater(ByVal sender As Object, ByVal e As System.EventArgs)
        If sender.equals(cmdBaseShowFeedWater) Then
            If UtilModule.IsNullOrEmptyString(cboBaseFeedWaterName.Text) Then Exit Sub
            mobjController.ShowHeatRecoveryStream(cboBaseFeedWaterName.Text)
        ElseIf sender.equals(cmdProposedShowFeedWater) Then
            mobjController.ShowHeatRecoveryStream(cboProposedFeedWaterName.Text)
        End If
    End Sub

    ''' <summary>
    ''' Opens the make-up stream named by the loaded feedwater object rather than by a combo. It
    ''' exits quietly when no feedwater is loaded or when the make-up name is empty.
    ''' </summary>
    Private Sub ShowMakeup(ByVal sender As Object, ByVal e As System.EventArgs)
        If sender.equals(cmdBaseHeatRecoverySequence) Then
            If (mobjBaseFeedwater Is Nothing) Then Exit Sub
            If UtilModule.IsNullOrEmptyString(mobjBaseFeedwater.MakeUpName) Then Exit Sub
            mobjController.ShowHeatRecoveryStream(mobjBaseFeedwater.MakeUpName)
        ElseIf sender.equals(cmdProposedHeatRecoverySequence) Then
            If (mobjProposedFeedwater Is Nothing) Then Exit Sub
            If UtilModule.IsNullOrEmptyString(mobjProposedFeedwater.MakeUpName) Then Exit Sub
            mobjController.ShowHeatRecoveryStream(mobjProposedFeedwater.MakeUpName)
        End If
    End Sub

    ''' <summary>
    ''' Hash codes of both fuels are taken before the general information dialog opens. Afterwards,
    ''' each fuel is looked up again by ID, and a different hash means the fuel object changed. For
    ''' example, if the hash was 100 before and the looked-up fuel hashes to 200, the new fuel
    ''' replaces the old one on both the boiler and its Combustion object, the result cache is reset
    ''' and that side is redrawn.
    ''' </summary>
    Private Sub ShowGeneralInformation(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim fuel As IFuel = Nothing
        Dim fuel2 As IFuel = Nothing
        Dim BuHash As Integer = 0
        Dim PuHash As Integer = 0

        If mobjBaseBoiler IsNot Nothing Then
            If Not mobjBaseBoiler.Fuel Is Nothing Then
                BuHash = mobjBaseBoiler.Fuel.GetHashCode()
            End If
        End If
        If mobjProposedBoiler IsNot Nothing Then
            If Not mobjProposedBoiler.Fuel Is Nothing Then
                PuHash = mobjProposedBoiler.Fuel.GetHashCode()
            End If
        End If
        ' The call has to sit between the hash snapshot and the lookups, because the comparison
        ' detects changes made while the dialog was open.
        mobjController.ShowGeneralInformation(1)
        If mobjBaseBoiler IsNot Nothing Then
            If Not mobjBaseBoiler.Fuel Is Nothing Then
                ' DirectCast throws InvalidCastException if the fuel does not implement INameID.
                ' If SearchFuel returns Nothing, the current fuel is kept.
                fuel = Fuels.SearchFuel(DirectCast(mobjBaseBoiler.Fuel, GalviNor.Combustion.Fuel.INameID).ID)
                If Not fuel Is Nothing Then
                    If Not (BuHash.Equals(fuel.GetHashCode)) Then
                        mobjBaseBoiler.Fuel = fuel
                        mobjBaseBoiler.Combustion.Fuel = fuel
                        mobjController.ResetBoilerResultCache()
                        RefreshBase()
                    End If
                End If
                ' BaseEquipmentChanged runs whenever the base boiler has a fuel, even when the
                ' fuel did not change.
                BaseEquipmentChanged(sender, e)
            End If
        End If

        If mobjProposedBoiler IsNot Nothing Then
            If Not mobjProposedBoiler.Fuel Is Nothing Then
                fuel2 = Fuels.SearchFuel(DirectCast(mobjProposedBoiler.Fuel, GalviNor.Combustion.Fuel.INameID).ID)
                If Not fuel2 Is Nothing Then
                    If Not (PuHash.Equals(fuel2.GetHashCode)) Then
                        mobjProposedBoiler.Fuel = fuel2
                        mobjProposedBoiler.Combustion.Fuel = fuel2
                        mobjController.ResetBoilerResultCache()
                        RefreshProposed()
                    End If
                End If
                ' ProposedEquipmentChanged likewise runs whenever the proposed boiler has a fuel,
                ' changed or not.
                ProposedEquipmentChanged(sender, e)
            End If
        End If
    End Sub
#End Region
#Region "Add"

    ''' <summary>
    ''' Delegates to the controller. The returned StructInput carries the new name, empty if nothing
    ''' was created, and the IsBase/IsProposed flags that the callers read.
    ''' </summary>
    Private Function NewDeaerator(ByVal FeedwaterName As String) As StructInput
        Return mobjController.AddNewDeaerator(FeedwaterName)
    End Function

    ''' <summary>
    ''' Only the two deaerator names reach the controller, through the ICanAddNewFeedwater
    ''' interface. DirectCast throws if the controller does not implement that interface.
    ''' </summary>
    Private Function NewFeedWater(ByVal BoilerName As String, ByVal BaseDeaeratorName As String, ByVal ProposedDeaeratorName As String) As StructInput
        Return DirectCast(mobjController, ICanAddNewFeedwater).AddNewFeedWater(BaseDeaeratorName, ProposedDeaeratorName)
    End Function

#End Region
#Region "Change"

    Private Sub Rename(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The form's own Name identifies the item for the controller.
        mobjController.Rename(Me.Name)
    End Sub

    Private Sub Delete(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Deletion has to happen first so that CalculateActualResults works on the remaining
        ' equipment.
        mobjController.Delete(Me.Name)
        Me.CalculateActualResults()
    End Sub
#End Region
#End Region
#End Region
End Class
End Namespace
