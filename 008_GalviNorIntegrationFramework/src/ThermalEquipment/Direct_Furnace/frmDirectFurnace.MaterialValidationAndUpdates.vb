' Copies what the user typed into the direct-furnace form back into the base and proposed furnace
' models, and routes change events from embedded user controls (cooling circuits, openings, wall
' emissivity, burners) into those models. Each Validate method reads the unit chosen in a unit
' user control's combo box and falls back to that unit type's BaseUnit when nothing is selected.
' It then parses the matching text box with Decimal.TryParse and stores either the parsed number
' or -1 in that unit. When a checkbox switches a feature on (fusing, air injection or O2
' injection), the model's values for that feature are reset and the form is refreshed with
' mboolIsLoading held True, so handlers that test the flag ignore the repopulation. The update
' handlers replace one element of a model collection, or a set of model properties, and then call
' BaseEquipmentChanged or ProposedEquipmentChanged, depending on the event's IsProposed flag.
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.LanguageResources

Namespace ThermalEquipment.Direct_Furnace
Partial Public Class frmDirectFurnace
    Inherits System.Windows.Forms.Form
    Implements IBoilerForm(Of GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace.DirectFurnace)
    Implements IForm
    Implements IMultiLangualForm
    Implements IHelpForm


    ''' <summary>
    ''' Writes the proposed furnace's air-injection and O2-injection settings from the form into
    ''' mobjProposedDirectFurnace. The order of steps matters: the old IsInjecting flags are
    ''' compared with the checkboxes before they are overwritten, so the method can tell which
    ''' injection was just switched on.
    ''' </summary>
    Private Sub ValidateProposedInjectionInformation()
        Dim objHumidityUnit As AirSteam.Units.Humidity.Unit
        Dim objTemperatureUnit As GalviNor.Units.Temperature.Unit
        Dim objMassFlowUnit As GalviNor.Units.MassFlow.Unit

        Dim objSourceTemperatureUnit As GalviNor.Units.Temperature.Unit
        Dim objAirInjectionMassFlowUnit As GalviNor.Units.MassFlow.Unit

        ' decTemp is reused by every TryParse below. When parsing fails, TryParse sets it to zero,
        ' but each Else branch stores -1 instead, so a zero in the model always comes from text
        ' that actually parsed as zero.
        Dim decTemp As Decimal = Nothing
        Dim boolAddAirInjection As Boolean = False
        Dim boolAddO2Injection As Boolean = False

        ' DirectCast of an empty selection yields Nothing, and the unit type's BaseUnit is used in
        ' that case, so none of the quantities built below receive a Nothing unit.
        objHumidityUnit = DirectCast(UcCoolAirInjectionAbsoluteHumidity.ComboBox1.SelectedItem, AirSteam.Units.Humidity.Unit)
        If objHumidityUnit Is Nothing Then objHumidityUnit = AirSteam.Units.Humidity.Unit.BaseUnit

        objTemperatureUnit = DirectCast(UcCoolAirInjectionTemperature.ComboBox1.SelectedItem, GalviNor.Units.Temperature.Unit)
        If objTemperatureUnit Is Nothing Then objTemperatureUnit = GalviNor.Units.Temperature.Unit.BaseUnit

        objMassFlowUnit = DirectCast(UcCoolAirInjectionFlowrate.ComboBox1.SelectedItem, GalviNor.Units.MassFlow.Unit)
        If objMassFlowUnit Is Nothing Then objMassFlowUnit = GalviNor.Units.MassFlow.Unit.BaseUnit

        ' The O2 fields take their units from the UcCoolO2Injection controls, which are separate
        ' from the air-injection unit controls read above.
        objSourceTemperatureUnit = DirectCast(UcCoolO2InjectionTemperature.ComboBox1.SelectedItem, GalviNor.Units.Temperature.Unit)
        If objSourceTemperatureUnit Is Nothing Then objSourceTemperatureUnit = GalviNor.Units.Temperature.Unit.BaseUnit

        objAirInjectionMassFlowUnit = DirectCast(UcCoolO2InjectionFlowrate.ComboBox1.SelectedItem, GalviNor.Units.MassFlow.Unit)
        If objAirInjectionMassFlowUnit Is Nothing Then objAirInjectionMassFlowUnit = GalviNor.Units.MassFlow.Unit.BaseUnit

        decTemp = Nothing


        ' This flag is True only on an off-to-on change, where the model is False and the checkbox
        ' is ticked. Turning injection off, or leaving it unchanged, leaves the flag False and
        ' skips both resets.
        If mobjProposedDirectFurnace.IsInjectingAir = False And chkProposedIsAirInjected.Checked = True Then boolAddAirInjection = True
        If mobjProposedDirectFurnace.IsInjectingO2 = False And chkProposedIsO2Injected.Checked = True Then boolAddO2Injection = True

        ' The new flags are stored before the reset and refresh below, and before the If blocks
        ' that decide which fields get parsed.
        mobjProposedDirectFurnace.IsInjectingAir = chkProposedIsAirInjected.Checked
        mobjProposedDirectFurnace.IsInjectingO2 = chkProposedIsO2Injected.Checked

        If boolAddAirInjection Or boolAddO2Injection Then
            ' The reset gives the newly enabled injection the model's reset values. The refresh
            ' then redraws the injection controls while mboolIsLoading is True, so handlers in
            ' this file that test the flag return early.
            If boolAddAirInjection Then mobjProposedDirectFurnace.ResetInjectingAirValues()
            If boolAddO2Injection Then mobjProposedDirectFurnace.ResetInjectingO2Values()

            mboolIsLoading = True
            RefreshGasInjectionInformation()
            mboolIsLoading = False
        End If

        ' Air fields are parsed only while air injection is on. With it off, the model's air
        ' values are left as they were.
        If mobjProposedDirectFurnace.IsInjectingAir Then
            ' For example, the text "12.5" stores 12.5 in the selected flow unit, while empty text
            ' or "abc" fails TryParse and stores -1 in that unit.
            If Decimal.TryParse(txtProposedAirInjectionFlowrate.Text, decTemp) Then
                mobjProposedDirectFurnace.AirInjectionFlowrate = New GalviNor.Units.MassFlow(decTemp, objMassFlowUnit)
            Else
                mobjProposedDirectFurnace.AirInjectionFlowrate = New GalviNor.Units.MassFlow(-1, objMassFlowUnit)
            End If

            If Decimal.TryParse(txtProposedAirInjectionTemperature.Text, decTemp) Then
                mobjProposedDirectFurnace.AirInjectionTemperature = New GalviNor.Units.Temperature(decTemp, objTemperatureUnit)
            Else
                mobjProposedDirectFurnace.AirInjectionTemperature = New GalviNor.Units.Temperature(-1, objTemperatureUnit)
            End If

            ' Humidity is built with the air-injection temperature object stored just above, so
            ' temperature must be parsed first. If the temperature text failed to parse, the
            ' humidity receives the -1 temperature.
            If Decimal.TryParse(txtProposedAirInjectionAbsoluteHumidity.Text, decTemp) Then
                mobjProposedDirectFurnace.AirInjectionAbsoluteHumidity = New AirSteam.Units.Humidity(decTemp, objHumidityUnit, mobjProposedDirectFurnace.AirInjectionTemperature)
            Else
                mobjProposedDirectFurnace.AirInjectionAbsoluteHumidity = New AirSteam.Units.Humidity(-1, objHumidityUnit, mobjProposedDirectFurnace.AirInjectionTemperature)
            End If
        End If

        ' Every O2 value is written on each call: parsed values while O2 injection is on, and -1
        ' for all three when it is off.
        If mobjProposedDirectFurnace.IsInjectingO2 Then
            If Decimal.TryParse(txtProposedO2injectionFlowrate.Text, decTemp) Then
                mobjProposedDirectFurnace.O2InjectionFlowrate = New GalviNor.Units.MassFlow(decTemp, objAirInjectionMassFlowUnit)
            Else
                mobjProposedDirectFurnace.O2InjectionFlowrate = New GalviNor.Units.MassFlow(-1, objAirInjectionMassFlowUnit)
            End If

            If Decimal.TryParse(txtProposedO2injectionTemperature.Text, decTemp) Then
                mobjProposedDirectFurnace.O2InjectionTemperature = New GalviNor.Units.Temperature(decTemp, objSourceTemperatureUnit)
            Else
                mobjProposedDirectFurnace.O2InjectionTemperature = New GalviNor.Units.Temperature(-1, objSourceTemperatureUnit)
            End If

            ' Purity is stored as a bare Decimal with no unit object, and text that does not parse
            ' stores -1.
            If Decimal.TryParse(txtProposedO2injectionPurity.Text, decTemp) Then
                mobjProposedDirectFurnace.O2InjectionPurity = decTemp
            Else
                mobjProposedDirectFurnace.O2InjectionPurity = -1
            End If
        Else
            ' With O2 injection off, the flowrate, temperature and purity are forced to -1 rather
            ' than kept.
            mobjProposedDirectFurnace.O2InjectionFlowrate = New GalviNor.Units.MassFlow(-1, objAirInjectionMassFlowUnit)
            mobjProposedDirectFurnace.O2InjectionTemperature = New GalviNor.Units.Temperature(-1, objSourceTemperatureUnit)
            mobjProposedDirectFurnace.O2InjectionPurity = -1
        End If

        ' The resets run a second time after parsing. On the call that switches an injection on,
        ' the model therefore ends with the reset values rather than whatever the text boxes held
        ' at that moment.
        If boolAddAirInjection Then mobjProposedDirectFurnace.ResetInjectingAirValues()
        If boolAddO2Injection Then mobjProposedDirectFurnace.ResetInjectingO2Values()

    End Sub

    ''' <summary>
    ''' Writes the base furnace's material description and type, fusing data, load flows,
    ''' temperatures, humidities, specific heats and reaction figures from the txtBase controls into
    ''' mobjBaseDirectFurnace.
    ''' </summary>
    Private Sub ValidateBaseMaterialInformation()
        Dim objLatentHeatUnit As GalviNor.Units.LatentHeat.Unit
        Dim objTemperatureUnit As GalviNor.Units.Temperature.Unit
        Dim objMassFlowInUnit As GalviNor.Units.MassFlow.Unit
        Dim objMassFlowOutUnit As GalviNor.Units.MassFlow.Unit

        Dim objTemperatureInUnit As GalviNor.Units.Temperature.Unit
        Dim objTemperatureOutUnit As GalviNor.Units.Temperature.Unit

        Dim objHumidityInUnit As GalviNor.Units.DryWet.Unit
        Dim objHumidityOutUnit As GalviNor.Units.DryWet.Unit

        Dim objCpInUnit As GalviNor.Units.SpecificHeat.Unit
        Dim objCpOutUnit As GalviNor.Units.SpecificHeat.Unit

        Dim objLatentHeatReleasedUnit As GalviNor.Units.LatentHeat.Unit

        ' With no base furnace loaded the method returns before reading any unit or text box.
        If mobjBaseDirectFurnace Is Nothing Then Exit Sub

        ' These unit controls are the same ones read by ValidateProposedMaterialInformation, so
        ' the base and proposed values of each field share one unit.
        objLatentHeatUnit = DirectCast(UcCoolFusingLatentHeat.ComboBox1.SelectedItem, GalviNor.Units.LatentHeat.Unit)
        If objLatentHeatUnit Is Nothing Then objLatentHeatUnit = GalviNor.Units.LatentHeat.Unit.BaseUnit

        objTemperatureUnit = DirectCast(UcCoolFusingTemperature.ComboBox1.SelectedItem, GalviNor.Units.Temperature.Unit)
        If objTemperatureUnit Is Nothing Then objTemperatureUnit = GalviNor.Units.Temperature.Unit.BaseUnit

        objMassFlowInUnit = DirectCast(UcCoolLoadFlowrateIn.ComboBox1.SelectedItem, GalviNor.Units.MassFlow.Unit)
        If objMassFlowInUnit Is Nothing Then objMassFlowInUnit = GalviNor.Units.MassFlow.Unit.BaseUnit

        objMassFlowOutUnit = DirectCast(UcCoolLoadFlowrateOut.ComboBox1.SelectedItem, GalviNor.Units.MassFlow.Unit)
        If objMassFlowOutUnit Is Nothing Then objMassFlowOutUnit = GalviNor.Units.MassFlow.Unit.BaseUnit

        objTemperatureInUnit = DirectCast(UcCoolTemperatureIn.ComboBox1.SelectedItem, GalviNor.Units.Temperature.Unit)
        If objTemperatureInUnit Is Nothing Then objTemperatureInUnit = GalviNor.Units.Temperature.Unit.BaseUnit

        objTemperatureOutUnit = DirectCast(UcCoolTemperatureOut.ComboBox1.SelectedItem, GalviNor.Units.Temperature.Unit)
        If objTemperatureOutUnit Is Nothing Then objTemperatureOutUnit = GalviNor.Units.Temperature.Unit.BaseUnit

        objHumidityInUnit = DirectCast(UcCoolHumidityIn.ComboBox1.SelectedItem, GalviNor.Units.DryWet.Unit)
        If objHumidityInUnit Is Nothing Then objHumidityInUnit = GalviNor.Units.DryWet.Unit.BaseUnit

        objHumidityOutUnit = DirectCast(UcCoolHumidityOut.ComboBox1.SelectedItem, GalviNor.Units.DryWet.Unit)
        If objHumidityOutUnit Is Nothing Then objHumidityOutUnit = GalviNor.Units.DryWet.Unit.BaseUnit

        objCpInUnit = DirectCast(UcCoolCpIn.ComboBox1.SelectedItem, GalviNor.Units.SpecificHeat.Unit)
        If objCpInUnit Is Nothing Then objCpInUnit = GalviNor.Units.SpecificHeat.Unit.BaseUnit

        objCpOutUnit = DirectCast(UcCoolCpOut.ComboBox1.SelectedItem, GalviNor.Units.SpecificHeat.Unit)
        If objCpOutUnit Is Nothing Then objCpOutUnit = GalviNor.Units.SpecificHeat.Unit.BaseUnit

        objLatentHeatReleasedUnit = DirectCast(UcCoolMaterialEnergyReleased.ComboBox1.SelectedItem, GalviNor.Units.LatentHeat.Unit)
        If objLatentHeatReleasedUnit Is Nothing Then objLatentHeatReleasedUnit = GalviNor.Units.LatentHeat.Unit.BaseUnit


        Dim decTemp As Decimal = Nothing
        Dim boolFusingChange As Boolean

        mobjBaseDirectFurnace.MaterialDescription = txtBaseMaterialDescription.Text
        ' The selected item is cast to String before parsing. With no selection, Nothing is what
        ' gets passed to ParseFurnaceMaterial.
        mobjBaseDirectFurnace.MaterialType = DirectFurnaceEnumFunctions.ParseFurnaceMaterial(CType(cboBaseMaterialType.SelectedItem, String))

        ' Example: model IsFusing False and checkbox True gives (True <> False) And True = True.
        ' Model True and checkbox False gives True And False = False. So only switching fusing on
        ' triggers the reset.
        boolFusingChange = (chkBaseIsFusing.Checked <> mobjBaseDirectFurnace.IsFusing) And chkBaseIsFusing.Checked

        ' IsFusing is updated before the branch below reads it, so the checkbox state decides
        ' whether the fusing fields are parsed.
        mobjBaseDirectFurnace.IsFusing = chkBaseIsFusing.Checked

        ' The fusing values are reset and the load section is redrawn under mboolIsLoading.
        ' Parsing still runs afterwards, so the model ends with whatever the fusing text boxes
        ' hold after the refresh.
        If boolFusingChange Then
            mboolIsLoading = True

            mobjBaseDirectFurnace.ResetFusingValues()

            RefreshBaseMaterialLoadInformation()

            mboolIsLoading = False
        End If

        ' Latent heat and fusing temperature are parsed only while fusing is on. Otherwise both
        ' are set to -1 in their selected units.
        If mobjBaseDirectFurnace.IsFusing Then
            If Decimal.TryParse(txtBaseFusingLatentHeat.Text, decTemp) Then
                mobjBaseDirectFurnace.FusingLatentHeat = New GalviNor.Units.LatentHeat(decTemp, objLatentHeatUnit)
            Else
                mobjBaseDirectFurnace.FusingLatentHeat = New GalviNor.Units.LatentHeat(-1, objLatentHeatUnit)
            End If

            If Decimal.TryParse(txtBaseFusingTemperature.Text, decTemp) Then
                mobjBaseDirectFurnace.FusingTemperature = New GalviNor.Units.Temperature(decTemp, objTemperatureUnit)
            Else
                mobjBaseDirectFurnace.FusingTemperature = New GalviNor.Units.Temperature(-1, objTemperatureUnit)
            End If
        Else
            mobjBaseDirectFurnace.FusingLatentHeat = New GalviNor.Units.LatentHeat(-1, objLatentHeatUnit)
            mobjBaseDirectFurnace.FusingTemperature = New GalviNor.Units.Temperature(-1, objTemperatureUnit)
        End If

        ' The fields from here on are parsed whatever the fusing state, and each falls back to -1
        ' in its own selected unit.
        If Decimal.TryParse(txtBaseLoadFlowIn.Text, decTemp) Then
            mobjBaseDirectFurnace.FlowLoadIn = New GalviNor.Units.MassFlow(decTemp, objMassFlowInUnit)
        Else
            mobjBaseDirectFurnace.FlowLoadIn = New GalviNor.Units.MassFlow(-1, objMassFlowInUnit)
        End If

        If Decimal.TryParse(txtBaseLoadFlowOut.Text, decTemp) Then
            mobjBaseDirectFurnace.FlowLoadOut = New GalviNor.Units.MassFlow(decTemp, objMassFlowOutUnit)
        Else
            mobjBaseDirectFurnace.FlowLoadOut = New GalviNor.Units.MassFlow(-1, objMassFlowOutUnit)
        End If

        If Decimal.TryParse(txtBaseTemperatureIn.Text, decTemp) Then
            mobjBaseDirectFurnace.TemperatureIn = New GalviNor.Units.Temperature(decTemp, objTemperatureInUnit)
        Else
            mobjBaseDirectFurnace.TemperatureIn = New GalviNor.Units.Temperature(-1, objTemperatureInUnit)
        End If

        If Decimal.TryParse(txtBaseTemperatureOut.Text, decTemp) Then
            mobjBaseDirectFurnace.TemperatureOut = New GalviNor.Units.Temperature(decTemp, objTemperatureOutUnit)
        Else
            mobjBaseDirectFurnace.TemperatureOut = New GalviNor.Units.Temperature(-1, objTemperatureOutUnit)
        End If

        ' Humidity in and out are DryWet quantities, built from the value and unit alone, unlike
        ' the injection humidity that also takes a temperature.
        If Decimal.TryParse(txtBaseHumidityIn.Text, decTemp) Then
            mobjBaseDirectFurnace.HumidityIn = New GalviNor.Units.DryWet(decTemp, objHumidityInUnit)
        Else
            mobjBaseDirectFurnace.HumidityIn = New GalviNor.Units.DryWet(-1, objHumidityInUnit)
        End If

        If Decimal.TryParse(txtBaseHumidityOut.Text, decTemp) Then
            mobjBaseDirectFurnace.HumidityOut = New GalviNor.Units.DryWet(decTemp, objHumidityOutUnit)
        Else
            mobjBaseDirectFurnace.HumidityOut = New GalviNor.Units.DryWet(-1, objHumidityOutUnit)
        End If

        If Decimal.TryParse(txtBaseCpIn.Text, decTemp) Then
            mobjBaseDirectFurnace.CpIn = New GalviNor.Units.SpecificHeat(decTemp, objCpInUnit)
        Else
            mobjBaseDirectFurnace.CpIn = New GalviNor.Units.SpecificHeat(-1, objCpInUnit)
        End If

        If Decimal.TryParse(txtBaseCpOut.Text, decTemp) Then
            mobjBaseDirectFurnace.CpOut = New GalviNor.Units.SpecificHeat(decTemp, objCpOutUnit)
        Else
            mobjBaseDirectFurnace.CpOut = New GalviNor.Units.SpecificHeat(-1, objCpOutUnit)
        End If

        ' The reacting percentage, like the CO, CO2 and O2 release figures below, is stored as a
        ' bare Decimal with -1 for unparsable text.
        If Decimal.TryParse(txtBaseMaterialReactingPercentage.Text, decTemp) Then
            mobjBaseDirectFurnace.MaterialPercentageReacting = decTemp
        Else
            mobjBaseDirectFurnace.MaterialPercentageReacting = -1
        End If

        ' Energy released uses the LatentHeat unit read from UcCoolMaterialEnergyReleased, not the
        ' fusing latent-heat unit.
        If Decimal.TryParse(txtBaseMaterialEnergyReleased.Text, decTemp) Then
            mobjBaseDirectFurnace.MaterialEnergyReleased = New GalviNor.Units.LatentHeat(decTemp, objLatentHeatReleasedUnit)
        Else
            mobjBaseDirectFurnace.MaterialEnergyReleased = New GalviNor.Units.LatentHeat(-1, objLatentHeatReleasedUnit)
        End If

        If Decimal.TryParse(txtBaseCOReleased.Text, decTemp) Then
            mobjBaseDirectFurnace.COReleased = decTemp
        Else
            mobjBaseDirectFurnace.COReleased = -1
        End If

        If Decimal.TryParse(txtBaseCO2Released.Text, decTemp) Then
            mobjBaseDirectFurnace.CO2Released = decTemp
        Else
            mobjBaseDirectFurnace.CO2Released = -1
        End If

        If Decimal.TryParse(txtBaseO2Released.Text, decTemp) Then
            mobjBaseDirectFurnace.O2Released = decTemp
        Else
            mobjBaseDirectFurnace.O2Released = -1
        End If


    End Sub

    ''' <summary>
    ''' Runs the same steps as ValidateBaseMaterialInformation against the txtProposed controls and
    ''' mobjProposedDirectFurnace, using the same unit controls.
    ''' </summary>
    Private Sub ValidateProposedMaterialInformation()
        Dim objLatentHeatUnit As GalviNor.Units.LatentHeat.Unit
        Dim objTemperatureUnit As GalviNor.Units.Temperature.Unit
        Dim objMassFlowInUnit As GalviNor.Units.MassFlow.Unit
        Dim objMassFlowOutUnit As GalviNor.Units.MassFlow.Unit

        Dim objTemperatureInUnit As GalviNor.Units.Temperature.Unit
        Dim objTemperatureOutUnit As GalviNor.Units.Temperature.Unit

        Dim objHumidityInUnit As GalviNor.Units.DryWet.Unit
        Dim objHumidityOutUnit As GalviNor.Units.DryWet.Unit

        Dim objCpInUnit As GalviNor.Units.SpecificHeat.Unit
        Dim objCpOutUnit As GalviNor.Units.SpecificHeat.Unit

        Dim objLatentHeatReleasedUnit As GalviNor.Units.LatentHeat.Unit

        ' With no proposed furnace loaded the method returns before reading any unit or text box.
        If mobjProposedDirectFurnace Is Nothing Then Exit Sub

        objLatentHeatUnit = DirectCast(UcCoolFusingLatentHeat.ComboBox1.SelectedItem, GalviNor.Units.LatentHeat.Unit)
        If objLatentHeatUnit Is Nothing Then objLatentHeatUnit = GalviNor.Units.LatentHeat.Unit.BaseUnit

        objTemperatureUnit = DirectCast(UcCoolFusingTemperature.ComboBox1.SelectedItem, GalviNor.Units.Temperature.Unit)
        If objTemperatureUnit Is Nothing Then objTemperatureUnit = GalviNor.Units.Temperature.Unit.BaseUnit

        objMassFlowInUnit = DirectCast(UcCoolLoadFlowrateIn.ComboBox1.SelectedItem, GalviNor.Units.MassFlow.Unit)
        If objMassFlowInUnit Is Nothing Then objMassFlowInUnit = GalviNor.Units.MassFlow.Unit.BaseUnit

        objMassFlowOutUnit = DirectCast(UcCoolLoadFlowrateOut.ComboBox1.SelectedItem, GalviNor.Units.MassFlow.Unit)
        If objMassFlowOutUnit Is Nothing Then objMassFlowOutUnit = GalviNor.Units.MassFlow.Unit.BaseUnit

        objTemperatureInUnit = DirectCast(UcCoolTemperatureIn.ComboBox1.SelectedItem, GalviNor.Units.Temperature.Unit)
        If objTemperatureInUnit Is Nothing Then objTemperatureInUnit = GalviNor.Units.Temperature.Unit.BaseUnit

        objTemperatureOutUnit = DirectCast(UcCoolTemperatureOut.ComboBox1.SelectedItem, GalviNor.Units.Temperature.Unit)
        If objTemperatureOutUnit Is Nothing Then objTemperatureOutUnit = GalviNor.Units.Temperature.Unit.BaseUnit

        objHumidityInUnit = DirectCast(UcCoolHumidityIn.ComboBox1.SelectedItem, GalviNor.Units.DryWet.Unit)
        If objHumidityInUnit Is Nothing Then objHumidityInUnit = GalviNor.Units.DryWet.Unit.BaseUnit

        objHumidityOutUnit = DirectCast(UcCoolHumidityOut.ComboBox1.SelectedItem, GalviNor.Units.DryWet.Unit)
        If objHumidityOutUnit Is Nothing Then objHumidityOutUnit = GalviNor.Units.DryWet.Unit.BaseUnit

        objCpInUnit = DirectCast(UcCoolCpIn.ComboBox1.SelectedItem, GalviNor.Units.SpecificHeat.Unit)
        If objCpInUnit Is Nothing Then objCpInUnit = GalviNor.Units.SpecificHeat.Unit.BaseUnit

        objCpOutUnit = DirectCast(UcCoolCpOut.ComboBox1.SelectedItem, GalviNor.Units.SpecificHeat.Unit)
        If objCpOutUnit Is Nothing Then objCpOutUnit = GalviNor.Units.SpecificHeat.Unit.BaseUnit

        objLatentHeatReleasedUnit = DirectCast(UcCoolMaterialEnergyReleased.ComboBox1.SelectedItem, GalviNor.Units.LatentHeat.Unit)
        If objLatentHeatReleasedUnit Is Nothing Then objLatentHeatReleasedUnit = GalviNor.Units.LatentHeat.Unit.BaseUnit


        Dim decTemp As Decimal = Nothing
        Dim boolFusingChange As Boolean

        mobjProposedDirectFurnace.MaterialDescription = txtProposedMaterialDescription.Text
        mobjProposedDirectFurnace.MaterialType = DirectFurnaceEnumFunctions.ParseFurnaceMaterial(CType(cboProposedMaterialType.SelectedItem, String))

        ' This uses the same off-to-on test as the base side and is True only when the checkbox is
        ' ticked and the model was not fusing.
        boolFusingChange = (chkProposedIsFusing.Checked <> mobjProposedDirectFurnace.IsFusing) And chkProposedIsFusing.Checked

        mobjProposedDirectFurnace.IsFusing = chkProposedIsFusing.Checked

        If boolFusingChange Then
            mboolIsLoading = True

            ' After the reset, RefreshProposedMaterialLoadInformation redraws only the proposed
            ' side while the loading flag is raised.
            mobjProposedDirectFurnace.ResetFusingValues()

            RefreshProposedMaterialLoadInformation()

            mboolIsLoading = False
        End If


        ' Fusing fields are parsed only while fusing is on. Otherwise both are stored as -1 in
        ' their selected units.
        If mobjProposedDirectFurnace.IsFusing Then
            If Decimal.TryParse(txtProposedFusingLatentHeat.Text, decTemp) Then
                mobjProposedDirectFurnace.FusingLatentHeat = New GalviNor.Units.LatentHeat(decTemp, objLatentHeatUnit)
            Else
                mobjProposedDirectFurnace.FusingLatentHeat = New GalviNor.Units.LatentHeat(-1, objLatentHeatUnit)
            End If

            If Decimal.TryParse(txtProposedFusingTemperature.Text, decTemp) Then
                mobjProposedDirectFurnace.FusingTemperature = New GalviNor.Units.Temperature(decTemp, objTemperatureUnit)
            Else
                mobjProposedDirectFurnace.FusingTemperature = New GalviNor.Units.Temperature(-1, objTemperatureUnit)
            End If
        Else
            mobjProposedDirectFurnace.FusingLatentHeat = New GalviNor.Units.LatentHeat(-1, objLatentHeatUnit)
            mobjProposedDirectFurnace.FusingTemperature = New GalviNor.Units.Temperature(-1, objTemperatureUnit)
        End If

        ' The remaining proposed fields follow the same pattern: the parsed value in its selected
        ' unit, or -1 when the text does not parse.
        If Decimal.TryParse(txtProposedLoadFlowIn.Text, decTemp) Then
            mobjProposedDirectFurnace.FlowLoadIn = New GalviNor.Units.MassFlow(decTemp, objMassFlowInUnit)
        Else
            mobjProposedDirectFurnace.FlowLoadIn = New GalviNor.Units.MassFlow(-1, objMassFlowInUnit)
        End If

        If Decimal.TryParse(txtProposedLoadFlowOut.Text, decTemp) Then
            mobjProposedDirectFurnace.FlowLoadOut = New GalviNor.Units.MassFlow(decTemp, objMassFlowOutUnit)
        Else
            mobjProposedDirectFurnace.FlowLoadOut = New GalviNor.Units.MassFlow(-1, objMassFlowOutUnit)
        End If

        If Decimal.TryParse(txtProposedTemperatureIn.Text, decTemp) Then
            mobjProposedDirectFurnace.TemperatureIn = New GalviNor.Units.Temperature(decTemp, objTemperatureInUnit)
        Else
            mobjProposedDirectFurnace.TemperatureIn = New GalviNor.Units.Temperature(-1, objTemperatureInUnit)
        End If

        If Decimal.TryParse(txtProposedTemperatureOut.Text, decTemp) Then
            mobjProposedDirectFurnace.TemperatureOut = New GalviNor.Units.Temperature(decTemp, objTemperatureOutUnit)
        Else
            mobjProposedDirectFurnace.TemperatureOut = New GalviNor.Units.Temperature(-1, objTemperatureOutUnit)
        End If

        If Decimal.TryParse(txtProposedHumidityIn.Text, decTemp) Then
            mobjProposedDirectFurnace.HumidityIn = New GalviNor.Units.DryWet(decTemp, objHumidityInUnit)
        Else
            mobjProposedDirectFurnace.HumidityIn = New GalviNor.Units.DryWet(-1, objHumidityInUnit)
        End If

        If Decimal.TryParse(txtProposedHumidityOut.Text, decTemp) Then
            mobjProposedDirectFurnace.HumidityOut = New GalviNor.Units.DryWet(decTemp, objHumidityOutUnit)
        Else
            mobjProposedDirectFurnace.HumidityOut = New GalviNor.Units.DryWet(-1, objHumidityOutUnit)
        End If

        If Decimal.TryParse(txtProposedCpIn.Text, decTemp) Then
            mobjProposedDirectFurnace.CpIn = New GalviNor.Units.SpecificHeat(decTemp, objCpInUnit)
        Else
            mobjProposedDirectFurnace.CpIn = New GalviNor.Units.SpecificHeat(-1, objCpInUnit)
        End If

        If Decimal.TryParse(txtProposedCpOut.Text, decTemp) Then
            mobjProposedDirectFurnace.CpOut = New GalviNor.Units.SpecificHeat(decTemp, objCpOutUnit)
        Else
            mobjProposedDirectFurnace.CpOut = New GalviNor.Units.SpecificHeat(-1, objCpOutUnit)
        End If

        ' The reacting percentage and the gas release figures below are stored as bare Decimals
        ' with the same -1 fallback.
        If Decimal.TryParse(txtProposedMaterialReactingPercentage.Text, decTemp) Then
            mobjProposedDirectFurnace.MaterialPercentageReacting = decTemp
        Else
            mobjProposedDirectFurnace.MaterialPercentageReacting = -1
        End If

        If Decimal.TryParse(txtProposedMaterialEnergyReleased.Text, decTemp) Then
            mobjProposedDirectFurnace.MaterialEnergyReleased = New GalviNor.Units.LatentHeat(decTemp, objLatentHeatReleasedUnit)
        Else
            mobjProposedDirectFurnace.MaterialEnergyReleased = New GalviNor.Units.LatentHeat(-1, objLatentHeatReleasedUnit)
        End If

        If Decimal.TryParse(txtProposedCOReleased.Text, decTemp) Then
            mobjProposedDirectFurnace.COReleased = decTemp
        Else
            mobjProposedDirectFurnace.COReleased = -1
        End If

        If Decimal.TryParse(txtProposedCO2Released.Text, decTemp) Then
            mobjProposedDirectFurnace.CO2Released = decTemp
        Else
            mobjProposedDirectFurnace.CO2Released = -1
        End If

        If Decimal.TryParse(txtProposedO2Released.Text, decTemp) Then
            mobjProposedDirectFurnace.O2Released = decTemp
        Else
            mobjProposedDirectFurnace.O2Released = -1
        End If

    End Sub

    ''' <summary>
    ''' Asks each cooling-circuit user control to validate its base data. With no base model, or
    ''' while mboolIsLoading is True, no control is touched.
    ''' </summary>
    Private Sub ValidateBaseCoolingCircuitInformation()
        If mobjBaseDirectFurnace Is Nothing Then Exit Sub
        If mboolIsLoading Then Exit Sub

        ' Controls are tied to list positions. A count of 3 validates UcCoolingCircuit1 to 3 and
        ' skips 4 to 10, and circuits past the tenth have no control here.
        If mobjBaseDirectFurnace.CoolingCircuits.Count > 0 Then UcCoolingCircuit1.ValidateBase()
        If mobjBaseDirectFurnace.CoolingCircuits.Count > 1 Then UcCoolingCircuit2.ValidateBase()
        If mobjBaseDirectFurnace.CoolingCircuits.Count > 2 Then UcCoolingCircuit3.ValidateBase()
        If mobjBaseDirectFurnace.CoolingCircuits.Count > 3 Then UcCoolingCircuit4.ValidateBase()
        If mobjBaseDirectFurnace.CoolingCircuits.Count > 4 Then UcCoolingCircuit5.ValidateBase()
        If mobjBaseDirectFurnace.CoolingCircuits.Count > 5 Then UcCoolingCircuit6.ValidateBase()
        If mobjBaseDirectFurnace.CoolingCircuits.Count > 6 Then UcCoolingCircuit7.ValidateBase()
        If mobjBaseDirectFurnace.CoolingCircuits.Count > 7 Then UcCoolingCircuit8.ValidateBase()
        If mobjBaseDirectFurnace.CoolingCircuits.Count > 8 Then UcCoolingCircuit9.ValidateBase()
        If mobjBaseDirectFurnace.CoolingCircuits.Count > 9 Then UcCoolingCircuit10.ValidateBase()
    End Sub

    ''' <summary>
    ''' This is the proposed counterpart and calls ValidateProposed on the same ten controls, again
    ''' gated by the proposed model's circuit count.
    ''' </summary>
    Private Sub ValidateProposedCoolingCircuitInformation()
        If mobjProposedDirectFurnace Is Nothing Then Exit Sub
        If mboolIsLoading Then Exit Sub

        If mobjProposedDirectFurnace.CoolingCircuits.Count > 0 Then UcCoolingCircuit1.ValidateProposed()
        If mobjProposedDirectFurnace.CoolingCircuits.Count > 1 Then UcCoolingCircuit2.ValidateProposed()
        If mobjProposedDirectFurnace.CoolingCircuits.Count > 2 Then UcCoolingCircuit3.ValidateProposed()
        If mobjProposedDirectFurnace.CoolingCircuits.Count > 3 Then UcCoolingCircuit4.ValidateProposed()
        If mobjProposedDirectFurnace.CoolingCircuits.Count > 4 Then UcCoolingCircuit5.ValidateProposed()
        If mobjProposedDirectFurnace.CoolingCircuits.Count > 5 Then UcCoolingCircuit6.ValidateProposed()
        If mobjProposedDirectFurnace.CoolingCircuits.Count > 6 Then UcCoolingCircuit7.ValidateProposed()
        If mobjProposedDirectFurnace.CoolingCircuits.Count > 7 Then UcCoolingCircuit8.ValidateProposed()
        If mobjProposedDirectFurnace.CoolingCircuits.Count > 8 Then UcCoolingCircuit9.ValidateProposed()
        If mobjProposedDirectFurnace.CoolingCircuits.Count > 9 Then UcCoolingCircuit10.ValidateProposed()
    End Sub

    ''' <summary>
    ''' Stores a circuit edited in one of the cooling-circuit controls into the model named by
    ''' e.IsProposed. e.Index is zero-based, so an index of 2 on a model holding two circuits fails
    ''' the Count test and is ignored.
    ''' </summary>
    Private Sub ucCoolingCircuit_ObjectUpdated(sender As Object, e As CoolingCircuitUpdateEventArgs)
        ' This handler returns early during loading, so repopulating the controls neither writes
        ' back into the models nor raises change notifications.
        If mboolIsLoading Then Exit Sub

        If e.IsProposed Then
            If mobjProposedDirectFurnace.CoolingCircuits.Count > e.Index Then
                mobjProposedDirectFurnace.CoolingCircuits(e.Index) = e.Value
                ' The control's sender and event args are passed through to the change handler
                ' unchanged.
                ProposedEquipmentChanged(sender, e)
            End If
        Else
            If mobjBaseDirectFurnace.CoolingCircuits.Count > e.Index Then
                mobjBaseDirectFurnace.CoolingCircuits(e.Index) = e.Value
                BaseEquipmentChanged(sender, e)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Openings carry their own one-based Index, so a value with Index 1 replaces Openings(0). The
    ''' Count &gt; Index - 1 test ignores openings past the end of the list.
    ''' </summary>
    Private Sub ucOpening_ObjectUpdated(sender As Object, e As OpeningUpdateArgs)
        If e.IsProposed Then
            If mobjProposedDirectFurnace.Openings.Count > (e.Value.Index - 1) Then
                mobjProposedDirectFurnace.Openings(e.Value.Index - 1) = e.Value
                ' Me and Nothing are passed to the change handler in place of the control and its
                ' event args.
                ProposedEquipmentChanged(Me, Nothing)
            End If
        Else
            If mobjBaseDirectFurnace.Openings.Count > (e.Value.Index - 1) Then
                mobjBaseDirectFurnace.Openings(e.Value.Index - 1) = e.Value
                BaseEquipmentChanged(Me, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the convection coefficient, material emissivity and emissivity from the wall control
    ''' into the model named by the event, then raises the matching change notification. If that
    ''' model is Nothing, the event changes nothing.
    ''' </summary>
    Private Sub UcEmissivityWall_ObjectUpdate(sender As Object, e As EmissivityUpdateArgs)
        If e.IsProposed And mobjProposedDirectFurnace IsNot Nothing Then
            mobjProposedDirectFurnace.WallsConvectionCoefficient = e.WallConvectionCoefficient
            mobjProposedDirectFurnace.WallsMaterialEmissivity = e.MaterialEmissivity
            mobjProposedDirectFurnace.WallsEmissivity = e.Emissivity

            ProposedEquipmentChanged(Me, Nothing)
        ElseIf Not e.IsProposed And mobjBaseDirectFurnace IsNot Nothing Then
            mobjBaseDirectFurnace.WallsConvectionCoefficient = e.WallConvectionCoefficient
            mobjBaseDirectFurnace.WallsMaterialEmissivity = e.MaterialEmissivity
            mobjBaseDirectFurnace.WallsEmissivity = e.Emissivity

            BaseEquipmentChanged(Me, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Replaces the burner at zero-based e.Index in the named model, but only when that model
    ''' exists and already holds more than e.Index burners.
    ''' </summary>
    Private Sub ucFossilFuel_ObjectUpdate(sender As Object, e As BurnerUpdatedEventArgs)
        If e.IsProposed And mobjProposedDirectFurnace IsNot Nothing Then
            If mobjProposedDirectFurnace.Burners.Count > e.Index Then
                mobjProposedDirectFurnace.Burners(e.Index) = e.BurnerInformation

                ProposedEquipmentChanged(Me, Nothing)
            End If
        ElseIf Not e.IsProposed And mobjBaseDirectFurnace IsNot Nothing Then
            If mobjBaseDirectFurnace.Burners.Count > e.Index Then
                mobjBaseDirectFurnace.Burners(e.Index) = e.BurnerInformation

                BaseEquipmentChanged(Me, Nothing)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Keeps the three fuel controls on one humidity unit by copying a changed unit into the other
    ''' two: Case 0 updates UcFossilFuel2 and UcFossilFuel3. Negative indexes or a Nothing unit
    ''' return early, and indexes above 2 match no Case and do nothing.
    ''' </summary>
    Private Sub ucFossilFuel_HumidityUpdated(sender As Object, e As HumidityUpdatedEventArgs)
        If e.Index <= -1 Or e.Value Is Nothing Then Exit Sub

        Select Case e.Index
            Case 0
                Me.UcFossilFuel2.UpdateHumidityUnit(e.Value)
                Me.UcFossilFuel3.UpdateHumidityUnit(e.Value)
            Case 1
                Me.UcFossilFuel1.UpdateHumidityUnit(e.Value)
                Me.UcFossilFuel3.UpdateHumidityUnit(e.Value)
            Case 2
                Me.UcFossilFuel1.UpdateHumidityUnit(e.Value)
                Me.UcFossilFuel2.UpdateHumidityUnit(e.Value)
        End Select

    End Sub

End Class
End Namespace
