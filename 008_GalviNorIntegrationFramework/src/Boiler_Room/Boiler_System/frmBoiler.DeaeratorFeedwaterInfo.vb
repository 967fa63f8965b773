' Shows and edits the deaerator and feedwater sections of the boiler form, once for a base boiler
' and once for a proposed boiler. The Reload methods look up the deaerator or feedwater stream
' through the controller and cache it in form fields. The Refresh methods write those cached
' objects into the text boxes, radio buttons and unit combos, using the units stored in the
' controller's UnitManager. ValidateDeaeratorInformation parses typed text back into the cached
' deaerator, and the unit-changed handlers store a new unit and redraw both sides. The shared
' mboolIsLoading flag is raised around programmatic control changes, and the unit handlers ignore
' any change made while it is set.
Option Explicit On

Imports System.Windows.Forms
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.HeatExchange.Stream.BoilerStreams
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Util.ExtensionMethods
Imports GalviNor.Util.AExtendedList


Namespace Boiler_Room.Boiler_System
Partial Public Class frmBoiler
    Inherits System.Windows.Forms.Form
    Implements Boilerroom_System.IBoilerForm
    Implements Boilerroom_System.IBoilerForm(Of Boiler)
    Implements Boilerroom_System.IBoilerForm(Of BoilerCombustion_System.BoilerCombustion)
    Implements BaseFramework.View.IForm
    Implements BaseFramework.View.IMultiLangualForm
    Implements BaseFramework.View.IHelpForm

#Region "Fields"


    ' Selected Base Boiler

    ' Selected Proposed Boiler

    ' Selected Base Deaerator

    ' Selected Proposed Deaerator

    ' Selected Base Feedwater

    ' Selected Proposed Feedwater

    ' Selected Controller

    ' Base deaerator selected index 

    ' Proposed deaerator selected index 

    ' Is the form loading

#End Region

#Region "Methods"

#Region "Methods (Sub)"

    ''' <summary>
    ''' Writes the cached base deaerator into the base controls. The two deaerator unit combos are
    ''' shared with the proposed side, so this method also re-selects their units. Nothing below the
    ''' unit step runs when mobjBaseBoiler is Nothing. Temperature or pressure is editable according
    ''' to the deaerator's IsTemperatureSelected flag, and the other box is read-only.
    ''' </summary>
    Private Sub RefreshBaseDeaeratorInformation()

        'Set unit 
        Dim objTemperatureUnit As Temperature.Unit = Me.mobjController.UnitManager.GetUnitFor(Framework.BaseFramework.BaseEquipmentType.DEAERATOR, Deaerator_System.enumDeaerator.OperatingTemperature)
        ' With no stored unit, the display falls back to the base units of Temperature and
        ' Pressure.
        If objTemperatureUnit Is Nothing Then objTemperatureUnit = Temperature.Unit.BaseUnit

        Dim objPressureUnit As Pressure.Unit = Me.mobjController.UnitManager.GetUnitFor(Framework.BaseFramework.BaseEquipmentType.DEAERATOR, Deaerator_System.enumDeaerator.OperatingPressure)
        If objPressureUnit Is Nothing Then objPressureUnit = Pressure.Unit.Baseunit
        ' Absolute kPa and psi are swapped for their gauge counterparts, so a stored KiloPascal
        ' shows as KiloPascalG. The combo and the pressure text then both use the gauge unit.
        If objPressureUnit Is Pressure.Unit.KiloPascal Then objPressureUnit = Pressure.Unit.KiloPascalG
        If objPressureUnit Is Pressure.Unit.psi Then objPressureUnit = Pressure.Unit.psiG

        ' The combo is only reassigned when its unit differs, and the loading flag is raised while
        ' it changes. This makes DeaeratorTemperature_UnitChanged return at once instead of
        ' writing the unit back and redrawing.
        If Not ucCoolDeaeratorOperatingTemperatureUnit.ComboBox1.SelectedItem.Equals(objTemperatureUnit) Then
            Me.mboolIsLoading = True
            ucCoolDeaeratorOperatingTemperatureUnit.ComboBox1.SelectedItem = objTemperatureUnit
            Me.mboolIsLoading = False
        End If

        ' The comparison is called on objPressureUnit, which the defaults above have made
        ' non-Nothing.
        If Not objPressureUnit.Equals(ucCoolDeaeratorOperatingPressureUnit.ComboBox1.SelectedItem) Then
            Me.mboolIsLoading = True
            ucCoolDeaeratorOperatingPressureUnit.ComboBox1.SelectedItem = objPressureUnit
            Me.mboolIsLoading = False
        End If

        'Update Temperature 
        If Not Me.mobjBaseBoiler Is Nothing Then
            ' Check if has deaerator in place 
            If Me.mobjBaseBoiler.HasDeaeratorInPlace And Not IsNullOrEmptyString(Me.mobjBaseBoiler.DeaeratorName) Then
                ' Has deaerator in place 
                Me.PanelRadioBase.Enabled = True
                Me.cboBaseDeaeratorName.SelectedItem = Me.mobjBaseBoiler.DeaeratorName
                ' The boiler names a deaerator, but ReloadBaseDeaeratorInfo did not find it, so
                ' both inputs are emptied and disabled.
                If Me.mobjBaseDeaerator Is Nothing Then
                    'Empty textbox
                    Me.mboolIsLoading = True
                    Me.txtBaseDeaeratorOperatingTemperature.Enabled = False
                    Me.txtBaseDeaeratorPressure.Enabled = False
                    Me.txtBaseDeaeratorOperatingTemperature.Text = ""
                    Me.txtBaseDeaeratorPressure.Text = ""
                    Me.mboolIsLoading = False
                Else
                    ' Setting the radio buttons may raise their own events, so the loading flag
                    ' covers the whole block.
                    Me.mboolIsLoading = True

                    Me.radioBaseTemperature.Checked = Me.mobjBaseDeaerator.IsTemperatureSelected
                    Me.radioBasePressure.Checked = Not Me.mobjBaseDeaerator.IsTemperatureSelected

                    Me.txtBaseDeaeratorOperatingTemperature.Enabled = Me.mobjBaseDeaerator.IsTemperatureSelected
                    ' Temperatures are formatted with a digit argument of 0 and pressures with 2,
                    ' each in the display unit chosen above.
                    Me.txtBaseDeaeratorOperatingTemperature.Text = UtilModule.FormatNumber(Me.mobjBaseDeaerator.Temperature.Value(objTemperatureUnit), 0)

                    Me.txtBaseDeaeratorPressure.Enabled = Not Me.mobjBaseDeaerator.IsTemperatureSelected
                    Me.txtBaseDeaeratorPressure.Text = UtilModule.FormatNumber(Me.mobjBaseDeaerator.Pressure.Value(objPressureUnit), 2)

                    Me.mboolIsLoading = False
                End If

            Else
                ' Has no deaerator in place 
                Me.mboolIsLoading = True
                Me.PanelRadioBase.Enabled = False
                ' An existing selection of resource string 902 or 903 is kept. Any other entry is
                ' replaced with 903, the same entry ReloadBaseDeaeratorInfo selects when no
                ' deaerator is found.
                If Me.cboBaseDeaeratorName.SelectedItem <> ResourcesUtil.GetString(903) And Me.cboBaseDeaeratorName.SelectedItem <> ResourcesUtil.GetString(902) Then _
                    Me.cboBaseDeaeratorName.SelectedItem = ResourcesUtil.GetString(903)
                Me.txtBaseDeaeratorOperatingTemperature.Enabled = False
                Me.txtBaseDeaeratorOperatingTemperature.Text = ""
                Me.txtBaseDeaeratorPressure.Enabled = False
                Me.txtBaseDeaeratorPressure.Text = ""
                Me.mboolIsLoading = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Mirrors RefreshBaseDeaeratorInformation for the proposed boiler and proposed deaerator, with
    ''' the same shared unit combos and unit fallbacks. It also greys the pressure box's background
    ''' when pressure is not the selected input.
    ''' </summary>
    Private Sub RefreshProposedDeaeratorInformation()

        'Set unit 
        Dim objTemperatureUnit As GalviNor.Units.AUnit = Me.mobjController.UnitManager.GetUnitFor(Framework.BaseFramework.BaseEquipmentType.DEAERATOR, Deaerator_System.enumDeaerator.OperatingTemperature)
        If objTemperatureUnit Is Nothing Then objTemperatureUnit = Temperature.Unit.BaseUnit
        Dim objPressureUnit As Pressure.Unit = Me.mobjController.UnitManager.GetUnitFor(Framework.BaseFramework.BaseEquipmentType.DEAERATOR, Deaerator_System.enumDeaerator.OperatingPressure)
        If objPressureUnit Is Nothing Then objPressureUnit = Pressure.Unit.Baseunit
        If objPressureUnit Is Pressure.Unit.KiloPascal Then objPressureUnit = Pressure.Unit.KiloPascalG
        If objPressureUnit Is Pressure.Unit.psi Then objPressureUnit = Pressure.Unit.psiG

        ' Both Refresh methods re-sync the same shared combos, so calling both in turn leaves the
        ' combos unchanged the second time.
        If Not ucCoolDeaeratorOperatingTemperatureUnit.ComboBox1.SelectedItem.Equals(objTemperatureUnit) Then
            Me.mboolIsLoading = True
            ucCoolDeaeratorOperatingTemperatureUnit.ComboBox1.SelectedItem = objTemperatureUnit
            Me.mboolIsLoading = False
        End If

        If Not objPressureUnit.Equals(ucCoolDeaeratorOperatingPressureUnit.ComboBox1.SelectedItem) Then
            Me.mboolIsLoading = True
            ucCoolDeaeratorOperatingPressureUnit.ComboBox1.SelectedItem = objPressureUnit
            Me.mboolIsLoading = False
        End If

        ' Nothing runs past this point when no proposed boiler is selected.
        If (Not Me.mobjProposedBoiler Is Nothing) Then
            ' Check if has deaerator in place 
            If Me.mobjProposedBoiler.HasDeaeratorInPlace And Not IsNullOrEmptyString(Me.mobjProposedBoiler.DeaeratorName) Then
                ' Has deaerator in place 
                Me.PanelRadioProposed.Enabled = True
                Me.cboProposedDeaeratorName.SelectedItem = Me.mobjProposedBoiler.DeaeratorName
                If mobjProposedDeaerator Is Nothing Then
                    'Empty textbox
                    Me.mboolIsLoading = True
                    Me.txtProposedDeaeratorOperatingTemperature.Enabled = False
                    Me.txtProposedDeaeratorPressure.Enabled = False
                    Me.txtProposedDeaeratorOperatingTemperature.Text = ""
                    Me.txtProposedDeaeratorPressure.Text = ""
                    Me.mboolIsLoading = False
                Else
                    Me.mboolIsLoading = True
                    ' Temperature or pressure selected 
                    Me.radioProposedTemperature.Checked = Me.mobjProposedDeaerator.IsTemperatureSelected
                    Me.radioProposedPressure.Checked = Not Me.mobjProposedDeaerator.IsTemperatureSelected
                    Me.txtProposedDeaeratorOperatingTemperature.Enabled = Me.mobjProposedDeaerator.IsTemperatureSelected
                    Me.txtProposedDeaeratorOperatingTemperature.Text = UtilModule.FormatNumber(Me.mobjProposedDeaerator.Temperature.Value(objTemperatureUnit), 0)

                    Me.txtProposedDeaeratorPressure.Enabled = Not Me.mobjProposedDeaerator.IsTemperatureSelected
                    ' Only this side recolours the pressure box: Window when it is editable and
                    ' Control when it is read-only.
                    If Me.txtProposedDeaeratorPressure.Enabled Then
                        Me.txtProposedDeaeratorPressure.BackColor = SystemColors.Window
                    Else
                        Me.txtProposedDeaeratorPressure.BackColor = SystemColors.Control
                    End If
                    Me.txtProposedDeaeratorPressure.Text = UtilModule.FormatNumber(Me.mobjProposedDeaerator.Pressure.Value(objPressureUnit), 2)
                    Me.mboolIsLoading = False
                End If

            Else
                ' Has no deaerator in place 
                Me.mboolIsLoading = True
                Me.PanelRadioProposed.Enabled = False
                ' Same rule as the base side: a selection other than resource strings 902 and 903
                ' becomes 903.
                If Me.cboProposedDeaeratorName.SelectedItem <> ResourcesUtil.GetString(903) And Me.cboProposedDeaeratorName.SelectedItem <> ResourcesUtil.GetString(902) Then _
                    Me.cboProposedDeaeratorName.SelectedItem = ResourcesUtil.GetString(903)
                Me.txtProposedDeaeratorOperatingTemperature.Enabled = False
                Me.txtProposedDeaeratorOperatingTemperature.Text = ""
                Me.txtProposedDeaeratorPressure.Text = ""
                Me.txtProposedDeaeratorPressure.Enabled = False
                Me.mboolIsLoading = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Resolves the base boiler's DeaeratorName to the controller's base deaerator list (the False
    ''' argument), then redraws. mobjBaseBoiler must not be Nothing, because it is read before any
    ''' check. The boiler and mobjBaseDeaerator are left agreeing: either both name the found
    ''' deaerator, or the boiler has no deaerator and the field is Nothing.
    ''' </summary>
    Private Sub ReloadBaseDeaeratorInfo()

        ' Check if at least one deaerator is selected
        Me.mintBaseDeaeratorIndex = Me.mobjController.GetDeaeratorIndex(Me.mobjBaseBoiler.DeaeratorName, False)
        ' An index of -1 means the name was not found. An empty name takes this same path.
        If mintBaseDeaeratorIndex > -1 Then
            ' Retrieve base deaerator
            Me.mobjBaseDeaerator = New Deaerator_System.Deaerator(Me.mobjController.GetDeaerator(mintBaseDeaeratorIndex, False), True)
            ' The boiler's name is rewritten from the found deaerator, and HasDeaeratorInPlace is
            ' forced to True to match it.
            Me.mobjBaseBoiler.DeaeratorName = Me.mobjBaseDeaerator.Name
            Me.mobjBaseBoiler.HasDeaeratorInPlace = True
        Else
            ' No base deaerator selected 
            Me.mobjBaseDeaerator = Nothing
            ' Unlike the Refresh path, this selection is not wrapped in the loading flag.
            Me.cboBaseDeaeratorName.SelectedItem = ResourcesUtil.GetString(903)
            Me.mobjBaseBoiler.HasDeaeratorInPlace = False
            Me.mobjBaseBoiler.DeaeratorName = ""
        End If

        ' Refresh base deaerator information 
        Me.RefreshBaseDeaeratorInformation()

    End Sub

    ''' <summary>
    ''' Proposed-side version of ReloadBaseDeaeratorInfo. It uses the True argument to search the
    ''' proposed deaerator list, and it requires mobjProposedBoiler to be set.
    ''' </summary>
    Private Sub ReloadProposedDeaeratorInfo()

        ' Check if at least one deaerator is selected
        mintProposedDeaeratorIndex = Me.mobjController.GetDeaeratorIndex(Me.mobjProposedBoiler.DeaeratorName, True)
        ' -1 again means not found. The proposed boiler is then cleared to have no deaerator and
        ' an empty name.
        If mintProposedDeaeratorIndex > -1 Then
            ' Retrieve proposed deaerator
            Me.mobjProposedDeaerator = New Deaerator_System.Deaerator(Me.mobjController.GetDeaerator(mintProposedDeaeratorIndex, True), True)

            Me.mobjProposedBoiler.DeaeratorName = Me.mobjProposedDeaerator.Name
            Me.mobjProposedBoiler.HasDeaeratorInPlace = True
        Else
            ' No proposed deaerator selected 
            Me.mobjProposedDeaerator = Nothing
            Me.cboProposedDeaeratorName.SelectedItem = ResourcesUtil.GetString(903)
            Me.mobjProposedBoiler.HasDeaeratorInPlace = False
            Me.mobjProposedBoiler.DeaeratorName = ""
        End If

        ' Refresh proposed deaerator information 
        Me.RefreshProposedDeaeratorInformation()
    End Sub

    ''' <summary>
    ''' Copies the typed value into the cached deaerator for the side chosen by IsProposed, then
    ''' redraws that side. This redraw reformats the text, so typing 101.6 into a temperature box
    ''' stores 101.6 and then shows it with the 0-digit format.
    ''' </summary>
    Private Sub ValidateDeaeratorInformation(ByVal IsProposed As Boolean)

        Dim objTemperatureUnit As GalviNor.Units.AUnit
        Dim objPressureUnit As Pressure.Unit
        Dim decValue As Decimal = -1

        objTemperatureUnit = Me.mobjController.UnitManager.GetUnitFor(Framework.BaseFramework.BaseEquipmentType.DEAERATOR, Deaerator_System.enumDeaerator.OperatingTemperature)
        If objTemperatureUnit Is Nothing Then objTemperatureUnit = Temperature.Unit.BaseUnit
        ' Here the gauge unit comes from Pressure.MakeGaugeUnit, rather than the explicit kPa and
        ' psi swaps used in the Refresh methods. A Nothing result still falls back to the base
        ' pressure unit.
        objPressureUnit = Pressure.MakeGaugeUnit(Me.mobjController.UnitManager.GetUnitFor(Framework.BaseFramework.BaseEquipmentType.DEAERATOR, Deaerator_System.enumDeaerator.OperatingPressure))
        If objPressureUnit Is Nothing Then objPressureUnit = Pressure.Unit.Baseunit
        ' Base
        If Not IsProposed Then

            ' Check if Base deaerator exist
            If Me.mobjBaseDeaerator Is Nothing Then
                ' With no cached deaerator, the redraw just empties and disables the inputs, so
                ' the text is discarded.
                RefreshBaseDeaeratorInformation()
                Exit Sub
            End If
            If radioBaseTemperature.Checked Then
                mobjBaseDeaerator.IsTemperatureSelected = True
                ' Text that does not parse as a Decimal is stored as -1. For example, "abc"
                ' becomes Temperature(-1, unit), and the -1 is then displayed back.
                If Not Decimal.TryParse(txtBaseDeaeratorOperatingTemperature.Text, decValue) Then decValue = -1
                mobjBaseDeaerator.Temperature = New Temperature(decValue, objTemperatureUnit)
            ElseIf radioBasePressure.Checked Then
                mobjBaseDeaerator.IsTemperatureSelected = False
                If Not Decimal.TryParse(txtBaseDeaeratorPressure.Text, decValue) Then decValue = -1
                mobjBaseDeaerator.Pressure = New Pressure(decValue, objPressureUnit)
            End If

            ' When neither radio button is checked, nothing is stored, but the side is still
            ' redrawn from the cached values.
            Me.RefreshBaseDeaeratorInformation()
            Exit Sub

        Else
            ' Check if proposed deaerator exist     
            If Me.mobjProposedDeaerator Is Nothing Then

                Me.RefreshProposedDeaeratorInformation()
                Exit Sub
            End If
            ' Proposed branch, with the same parse, -1 fallback and redraw rules as the base
            ' branch.
            If Me.radioProposedTemperature.Checked Then
                Me.mobjProposedDeaerator.IsTemperatureSelected = True
                If Not Decimal.TryParse(Me.txtProposedDeaeratorOperatingTemperature.Text, decValue) Then decValue = -1
                Me.mobjProposedDeaerator.Temperature = New Temperature(decValue, objTemperatureUnit)
            ElseIf Me.radioProposedPressure.Checked Then
                Me.mobjProposedDeaerator.IsTemperatureSelected = False
                If Not Decimal.TryParse(Me.txtProposedDeaeratorPressure.Text, decValue) Then decValue = -1
                Me.mobjProposedDeaerator.Pressure = New Pressure(decValue, objPressureUnit)
            End If

            Me.RefreshProposedDeaeratorInformation()
        End If

    End Sub

    ''' <summary>
    ''' Stores the newly chosen deaerator pressure unit and redraws both boilers in that unit.
    ''' Values are held with their own unit objects, so only the displayed figures change.
    ''' </summary>
    Private Sub DeaeratorPressure_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Programmatic combo changes made by the Refresh methods set this flag, so they end here.
        If mboolIsLoading Then Exit Sub
        Me.mboolIsLoading = True
        Dim objUnit As Pressure.Unit = ucCoolDeaeratorOperatingPressureUnit.ComboBox1.SelectedItem

        If objUnit Is Nothing Then objUnit = Pressure.Unit.Baseunit
        ' The same absolute-to-gauge swap as the Refresh methods, so the stored unit matches what
        ' those methods would select. This keeps a later equality check from seeing a mismatch.
        If objUnit Is Pressure.Unit.KiloPascal Then objUnit = Pressure.Unit.KiloPascalG
        If objUnit Is Pressure.Unit.psi Then objUnit = Pressure.Unit.psiG

        ' The flag stays raised during the store, and is cleared before RefreshBase and
        ' RefreshProposed run.
        Me.mobjController.UnitManager.SetUnitFor(Framework.BaseFramework.BaseEquipmentType.DEAERATOR, Deaerator_System.enumDeaerator.OperatingPressure, objUnit)
        Me.mboolIsLoading = False
        'Refresh display 
        If Not mobjBaseBoiler Is Nothing Then Me.RefreshBase()
        ' Each side is redrawn only if its boiler is selected.
        If Not mobjProposedBoiler Is Nothing Then Me.RefreshProposed()
    End Sub

    ''' <summary>
    ''' Temperature counterpart of DeaeratorPressure_UnitChanged. It stores the chosen unit without
    ''' any mapping, then redraws both boilers.
    ''' </summary>
    Private Sub DeaeratorTemperature_UnitChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub
        Me.mboolIsLoading = True
        Dim objUnit As Temperature.Unit = ucCoolDeaeratorOperatingTemperatureUnit.ComboBox1.SelectedItem

        ' An empty combo selection stores the base temperature unit.
        If objUnit Is Nothing Then objUnit = Temperature.Unit.BaseUnit

        Me.mobjController.UnitManager.SetUnitFor(Framework.BaseFramework.BaseEquipmentType.DEAERATOR, Deaerator_System.enumDeaerator.OperatingTemperature, objUnit)
        Me.mboolIsLoading = False

        'Refresh display 
        If Not mobjBaseBoiler Is Nothing Then Me.RefreshBase()
        If Not mobjProposedBoiler Is Nothing Then Me.RefreshProposed()

    End Sub

    ''' <summary>
    ''' Finds the base feedwater stream and shows its makeup temperature, makeup percent and
    ''' condensate return temperature. It reads mobjBaseDeaerator, so it should run after
    ''' ReloadBaseDeaeratorInfo. When no feedwater name is found, the inputs and the heat recovery
    ''' sequence button are disabled.
    ''' </summary>
    Private Sub ReloadBaseFeedwaterInformation()

        ' Check if base boiler exist
        If Me.mobjBaseBoiler Is Nothing Then
            Exit Sub
        End If

        ' With a deaerator in place, the name comes from the deaerator, and it stays empty if that
        ' deaerator was not resolved. Without one, the boiler's own FeedWaterName is used.
        Dim strFeedwaterName As String = ""
        ' Check if has deaerator is in place 
        If Me.mobjBaseBoiler.HasDeaeratorInPlace Then
            ' Has deaerator
            If Me.mobjBaseDeaerator IsNot Nothing Then strFeedwaterName = Me.mobjBaseDeaerator.FeedWaterName
        Else
            ' Has no deaerator 
            strFeedwaterName = Me.mobjBaseBoiler.FeedWaterName
            ' If the boiler has no feedwater name, the name selected in the base feedwater combo
            ' is used instead.
            If IsNullOrEmptyString(strFeedwaterName) Then
                If Not IsNullOrEmptyString(CType(Me.cboBaseFeedWaterName.SelectedItem, String)) Then _
                    strFeedwaterName = CType(Me.cboBaseFeedWaterName.SelectedItem, String)
            End If
        End If

        ' Update temperature 
        Dim objMakeupWaterTemperatureUnit As GalviNor.Units.Temperature.Unit = Me.mobjController.UnitManager.GetUnitFor(Framework.BaseFramework.BaseEquipmentType.BOILER, enumBoiler.FeedwaterMakeupInitialTemperature)
        ' Check Temperature Unit 
        If objMakeupWaterTemperatureUnit Is Nothing Then objMakeupWaterTemperatureUnit = Temperature.Unit.BaseUnit
        ' Makeup and condensate temperature units are stored under the BOILER equipment type, not
        ' under the deaerator. Their combos are synced under the loading flag, as in the deaerator
        ' methods.
        If Not objMakeupWaterTemperatureUnit.Equals(Me.ucCoolMakeupWaterInitialTemperature.ComboBox1.SelectedItem) Then
            Me.mboolIsLoading = True
            Me.ucCoolMakeupWaterInitialTemperature.ComboBox1.SelectedItem = objMakeupWaterTemperatureUnit
            Me.mboolIsLoading = False
        End If

        ' Update temperature 
        Dim objCondensateReturnTemperatureUnit As GalviNor.Units.Temperature.Unit = Me.mobjController.UnitManager.GetUnitFor(Framework.BaseFramework.BaseEquipmentType.BOILER, enumBoiler.CondensateReturnTemperature)
        ' Check Temperature Unit 
        If objCondensateReturnTemperatureUnit Is Nothing Then objCondensateReturnTemperatureUnit = Temperature.Unit.BaseUnit
        If Not objCondensateReturnTemperatureUnit.Equals(Me.ucCoolCondensateReturnTemperature.ComboBox1.SelectedItem) Then
            Me.mboolIsLoading = True
            Me.ucCoolCondensateReturnTemperature.ComboBox1.SelectedItem = objCondensateReturnTemperatureUnit
            Me.mboolIsLoading = False
        End If

        ' Update data in stream display (only if the feedwater defined)
        If IsNullOrEmptyString(strFeedwaterName) Then
            ' No feedwater name: all three inputs are cleared and disabled, and the heat recovery
            ' sequence button is disabled too. mobjBaseFeedwater is not updated on this path.
            Me.txtBaseMakeUpWaterInitialTemp.Enabled = False
            Me.txtBaseMakeupPercent.Enabled = False
            Me.txtBaseCondensateTemperature.Enabled = False
            Me.cmdBaseHeatRecoverySequence.Enabled = False

            Me.txtBaseMakeUpWaterInitialTemp.Text = ""
            Me.txtBaseMakeupPercent.Text = ""
            Me.txtBaseCondensateTemperature.Text = ""
        Else

            Me.txtBaseMakeUpWaterInitialTemp.Enabled = True
            Me.txtBaseMakeupPercent.Enabled = True
            Me.txtBaseCondensateTemperature.Enabled = True
            Me.cmdBaseHeatRecoverySequence.Enabled = True

            ' Feedwater defined
            mobjBaseFeedwater = Me.mobjController.HeatRecoveryTunnel.GetFeedwaterStream(strFeedwaterName, False)

            ' The lookup can return Nothing for a name the heat recovery tunnel does not know.
            ' That case is handled in the Else branch below.
            If mobjBaseFeedwater IsNot Nothing Then
                Me.txtBaseMakeUpWaterInitialTemp.Enabled = True
                Me.txtBaseMakeupPercent.Enabled = True
                Me.txtBaseCondensateTemperature.Enabled = True

                Dim objMakeupStream As MakeUpStream = Nothing
                Dim objCondensateReturnStream As CondensateReturnStream = Nothing

                ''BOILER_MAKEUP_WATER_TEMPERATURE
                If Not IsNullOrEmptyString((mobjBaseFeedwater.MakeUpName)) Then objMakeupStream = Me.mobjController.HeatRecoveryTunnel.GetMakeUpStream(False, mobjBaseFeedwater.MakeUpName, mobjBaseFeedwater.Name)
                ' Each child stream is looked up by its own name together with the feedwater's
                ' name. It is only looked up when the feedwater names it, so an empty name leaves
                ' the stream Nothing.
                If Not IsNullOrEmptyString((mobjBaseFeedwater.CondensateReturnName)) Then objCondensateReturnStream = Me.mobjController.HeatRecoveryTunnel.GetCondensateReturnStream(False, mobjBaseFeedwater.CondensateReturnName, mobjBaseFeedwater.Name)

                If objMakeupStream IsNot Nothing Then
                    Me.txtBaseMakeUpWaterInitialTemp.Text = UtilModule.FormatNumber(objMakeupStream.InitialTemperature.Value(objMakeupWaterTemperatureUnit), 1)
                Else
                    ' A missing makeup stream shows -1, the same figure
                    ' ValidateDeaeratorInformation stores for unparseable input.
                    Me.txtBaseMakeUpWaterInitialTemp.Text = UtilModule.FormatNumber(-1D, 0)
                End If
                'BOILER_MAKEUPWATER_PERCENTAGE
                Me.txtBaseMakeupPercent.Text = UtilModule.FormatNumber(mobjBaseFeedwater.MakeUpPercentage, 1)
                ''BOILER_CONDENSATE_RETURN_TEMPERATURE
                If objCondensateReturnStream IsNot Nothing Then
                    Me.txtBaseCondensateTemperature.Text = UtilModule.FormatNumber(objCondensateReturnStream.InitialTemperature.Value(objCondensateReturnTemperatureUnit), 1)
                Else
                    ' A missing condensate return stream also shows -1. Found streams use a digit
                    ' argument of 1 in the unit synced above.
                    Me.txtBaseCondensateTemperature.Text = UtilModule.FormatNumber(-1D, 0)
                End If

            Else
                ' No Feedwater 
                Me.txtBaseMakeUpWaterInitialTemp.Enabled = False
                ' The name exists but no stream was found. The three inputs are disabled and keep
                ' whatever text they held, while the heat recovery sequence button stays enabled
                ' from above.
                Me.txtBaseMakeupPercent.Enabled = False
                Me.txtBaseCondensateTemperature.Enabled = False
            End If

        End If
    End Sub


    ''' <summary>
    ''' Proposed-side version of ReloadBaseFeedwaterInformation. It passes True to the tunnel
    ''' lookups and reads the proposed deaerator and feedwater combo, so it should follow
    ''' ReloadProposedDeaeratorInfo.
    ''' </summary>
    Private Sub ReloadProposedFeedwaterInformation()

        ' Check if proposed boiler exist
        If Me.mobjProposedBoiler Is Nothing Then
            Exit Sub
        End If

        ' The name comes from the deaerator's feedwater when a deaerator is in place. Otherwise it
        ' is the proposed boiler's own name, falling back to the combo selection.
        Dim strFeedwaterName As String = ""
        ' Check if has deaerator is in place 
        If Me.mobjProposedBoiler.HasDeaeratorInPlace Then
            ' Has deaerator
            If Me.mobjProposedDeaerator IsNot Nothing Then strFeedwaterName = Me.mobjProposedDeaerator.FeedWaterName
        Else
            ' Has no deaerator 
            strFeedwaterName = Me.mobjProposedBoiler.FeedWaterName
            If IsNullOrEmptyString(strFeedwaterName) Then
                If Not IsNullOrEmptyString(CType(Me.cboProposedFeedWaterName.SelectedItem, String)) Then _
                    strFeedwaterName = CType(Me.cboProposedFeedWaterName.SelectedItem, String)
            End If
        End If

        ' Update temperature 
        Dim objMakeupWaterTemperatureUnit As GalviNor.Units.Temperature.Unit = Me.mobjController.UnitManager.GetUnitFor(Framework.BaseFramework.BaseEquipmentType.BOILER, enumBoiler.FeedwaterMakeupInitialTemperature)
        ' Check Temperature Unit 
        If objMakeupWaterTemperatureUnit Is Nothing Then objMakeupWaterTemperatureUnit = Temperature.Unit.BaseUnit
        If Not objMakeupWaterTemperatureUnit.Equals(Me.ucCoolMakeupWaterInitialTemperature.ComboBox1.SelectedItem) Then
            Me.mboolIsLoading = True
            Me.ucCoolMakeupWaterInitialTemperature.ComboBox1.SelectedItem = objMakeupWaterTemperatureUnit
            Me.mboolIsLoading = False
        End If

        ' Update temperature 
        Dim objCondensateReturnTemperatureUnit As GalviNor.Units.Temperature.Unit = Me.mobjController.UnitManager.GetUnitFor(Framework.BaseFramework.BaseEquipmentType.BOILER, enumBoiler.CondensateReturnTemperature)
        ' Check Temperature Unit 
        If objCondensateReturnTemperatureUnit Is Nothing Then objCondensateReturnTemperatureUnit = Temperature.Unit.BaseUnit
        If Not objCondensateReturnTemperatureUnit.Equals(Me.ucCoolCondensateReturnTemperature.ComboBox1.SelectedItem) Then
            Me.mboolIsLoading = True
            Me.ucCoolCondensateReturnTemperature.ComboBox1.SelectedItem = objCondensateReturnTemperatureUnit
            Me.mboolIsLoading = False
        End If

        ' Update data in stream display (only if the feedwater defined)
        If IsNullOrEmptyString(strFeedwaterName) Then
            ' Empty name: the inputs are cleared and disabled, the heat recovery sequence button
            ' is disabled, and mobjProposedFeedwater keeps its previous value.
            Me.txtProposedMakeUpWaterInitialTemp.Enabled = False
            Me.txtProposedMakeupPercent.Enabled = False
            Me.txtProposedCondensateTemperature.Enabled = False
            Me.cmdProposedHeatRecoverySequence.Enabled = False

            Me.txtProposedMakeUpWaterInitialTemp.Text = ""
            Me.txtProposedMakeupPercent.Text = ""
            Me.txtProposedCondensateTemperature.Text = ""
        Else

            Me.txtProposedMakeUpWaterInitialTemp.Enabled = True
            Me.txtProposedMakeupPercent.Enabled = True
            Me.txtProposedCondensateTemperature.Enabled = True
            Me.cmdProposedHeatRecoverySequence.Enabled = True

            ' Feedwater defined
            mobjProposedFeedwater = Me.mobjController.HeatRecoveryTunnel.GetFeedwaterStream(strFeedwaterName, True)
            ' Only a resolved feedwater stream fills the text boxes. Child streams are fetched by
            ' name only when the feedwater names them.
            If mobjProposedFeedwater IsNot Nothing Then
                Me.txtProposedMakeupPercent.Enabled = True
                Me.txtProposedMakeUpWaterInitialTemp.Enabled = True
                Me.txtProposedCondensateTemperature.Enabled = True

                Dim objMakeupStream As MakeUpStream = Nothing
                Dim objCondensateReturnStream As CondensateReturnStream = Nothing

                ''BOILER_MAKEUP_WATER_TEMPERATURE
                If Not IsNullOrEmptyString((mobjProposedFeedwater.MakeUpName)) Then objMakeupStream = Me.mobjController.HeatRecoveryTunnel.GetMakeUpStream(True, mobjProposedFeedwater.MakeUpName, mobjProposedFeedwater.Name)
                If Not IsNullOrEmptyString((mobjProposedFeedwater.CondensateReturnName)) Then objCondensateReturnStream = Me.mobjController.HeatRecoveryTunnel.GetCondensateReturnStream(True, mobjProposedFeedwater.CondensateReturnName, mobjProposedFeedwater.Name)

                ' A missing makeup or condensate stream shows -1. Found streams are shown in the
                ' shared boiler temperature units with a digit argument of 1.
                If Not objMakeupStream Is Nothing Then
                    Me.txtProposedMakeUpWaterInitialTemp.Text = UtilModule.FormatNumber(objMakeupStream.InitialTemperature.Value(objMakeupWaterTemperatureUnit), 1)
                Else
                    Me.txtProposedMakeUpWaterInitialTemp.Text = UtilModule.FormatNumber(-1D, 0)
                End If
                'BOILER_MAKEUPWATER_PERCENTAGE
                Me.txtProposedMakeupPercent.Text = UtilModule.FormatNumber(mobjProposedFeedwater.MakeUpPercentage, 1)
                ''BOILER_CONDENSATE_RETURN_TEMPERATURE
                If Not objCondensateReturnStream Is Nothing Then
                    Me.txtProposedCondensateTemperature.Text = UtilModule.FormatNumber(objCondensateReturnStream.InitialTemperature.Value(objCondensateReturnTemperatureUnit), 1)
                Else
                    Me.txtProposedCondensateTemperature.Text = UtilModule.FormatNumber(-1D, 0)
                End If
            Else
                ' No Feedwater 
                Me.txtProposedMakeUpWaterInitialTemp.Enabled = False
                ' The name exists but the tunnel has no such stream. The inputs are disabled with
                ' their text untouched, while the heat recovery sequence button stays enabled.
                Me.txtProposedMakeupPercent.Enabled = False
                Me.txtProposedCondensateTemperature.Enabled = False
            End If

        End If

    End Sub


#End Region

#End Region

End Class
End Namespace
