' Wires the water-heater form's controls to their handlers and reloads the form's captions and
' values from a base-case and a proposed-case water-heater object. AddEventHandlers routes each
' input column separately: base text boxes go to Base* handlers and proposed text boxes to
' Proposed* handlers. The unit selectors, the equipment bar and the result lines are shared by
' both columns. RefreshForm rebuilds captions, then refreshes and validates each case whose object
' (mobjBaseWaterHeater, mobjProposedWaterHeater) is set, and recalculates results last.
' RefreshBase and RefreshProposed hold mboolIsloading True while they repopulate controls, and
' they use mobjController for the colour theme and the reports.
Namespace Boiler_Room.WaterHeater_System
Partial Class frmWaterHeater
    Inherits System.Windows.Forms.Form
    Implements Boiler_Room.Boilerroom_System.IBoilerForm
    Implements Boiler_Room.Boilerroom_System.IBoilerForm(Of WaterHeater)
    Implements Boiler_Room.Boilerroom_System.IBoilerForm(Of BoilerCombustion_System.BoilerCombustion)
    Implements GalviNor.Integration.Framework.BaseFramework.View.IForm
    Implements GalviNor.Integration.Framework.BaseFramework.View.IMultiLangualForm
    Implements GalviNor.Integration.Framework.BaseFramework.View.IHelpForm

#Region " Windows Form Designer generated methods "

    ''' <summary>
    ''' Subscribes every control event the form uses. AddHandler does not skip a handler that is
    ''' already attached, so each extra call on the same instance makes every handler run one more
    ''' time per event. When a new input field is added, it needs a Validating, a TextChanged and a
    ''' KeyPress line in both the base and the proposed blocks to behave like the other sixteen
    ''' fields of each column.
    ''' </summary>
    Public Overloads Sub AddEventHandlers() Implements BaseFramework.View.IForm.AddEventHandlers


        'Non base related
        AddHandler chkOptionalRadiationInformation.CheckedChanged, AddressOf GeneralEquipmentChanged

        'Base handler
        AddHandler txtBaseAmbientTemperature.Validating, AddressOf BaseEquipmentChanged
        ' Validating is raised when focus leaves a text box, not on every keystroke, so
        ' BaseEquipmentChanged reacts once per finished edit of a base field. The sixteen base
        ' boxes registered here are the same sixteen that get TextChanged and KeyPress below.
        AddHandler txtBaseCombustionAirTemperature.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseFlow.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseTemperatureIn.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseTemperatureOut.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseCpIn.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseCpOut.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseFlueGasFinalTemperature.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseOptionalEmissivityFactor.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseOptionalOperatingHours.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseOptionalRadiationSurface.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseOptionalSurfaceTemperature.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseRelativeHumidity.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseExcessAir.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseMakeupWaterTemperature.Validating, AddressOf BaseEquipmentChanged
        AddHandler txtBaseReturnPercentage.Validating, AddressOf BaseEquipmentChanged

        ' The fuel type and heating type combo boxes report through SelectedValueChanged, which
        ' fires on any change of the selected value, including one made from code, and not through
        ' Validating like the text boxes.
        AddHandler cboBaseFuelType.SelectedValueChanged, AddressOf BaseCboEquipmentChanged
        AddHandler cboBaseHeatingType.SelectedValueChanged, AddressOf BaseCboEquipmentChanged

        ' Both the base and the proposed Show General Info buttons are wired to this same handler.
        AddHandler cmdBaseShowGeneralInfo.Click, AddressOf ShowGeneralInformation
        ' TextChanged goes to a shared static handler in the utility library rather than to a form
        ' method. This keeps per-keystroke behaviour separate from the recalculation hooked to
        ' Validating above.
        AddHandler txtBaseAmbientTemperature.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseCombustionAirTemperature.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseFlow.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseTemperatureIn.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseTemperatureOut.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseCpIn.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseCpOut.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseFlueGasFinalTemperature.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseOptionalEmissivityFactor.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseOptionalOperatingHours.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseOptionalRadiationSurface.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseOptionalSurfaceTemperature.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseRelativeHumidity.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseExcessAir.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseMakeupWaterTemperature.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtBaseReturnPercentage.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged

        ' Keystrokes in the same sixteen base boxes go to BaseKey_Pressed. The proposed boxes use
        ' ProposedKey_Pressed instead, so each column keeps its own key handling.
        AddHandler txtBaseAmbientTemperature.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseCombustionAirTemperature.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseFlow.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseTemperatureIn.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseTemperatureOut.KeyPress, AddressOf BaseKey_Pressed

        AddHandler txtBaseCpIn.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseCpOut.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseFlueGasFinalTemperature.KeyPress, AddressOf BaseKey_Pressed


        AddHandler txtBaseOptionalEmissivityFactor.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseOptionalOperatingHours.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseOptionalRadiationSurface.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseOptionalSurfaceTemperature.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseRelativeHumidity.KeyPress, AddressOf BaseKey_Pressed

        AddHandler txtBaseExcessAir.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseMakeupWaterTemperature.KeyPress, AddressOf BaseKey_Pressed
        AddHandler txtBaseReturnPercentage.KeyPress, AddressOf BaseKey_Pressed

        'Proposed eventhandlers
        AddHandler txtProposedAmbientTemperature.Validating, AddressOf ProposedEquipmentChanged
        ' The proposed column mirrors the base wiring field for field, with the same sixteen boxes
        ' in a different order, routed to ProposedEquipmentChanged.
        AddHandler txtProposedCombustionAirTemperature.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedFlow.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedRelativeHumidity.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedCpIn.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedCpOut.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedExcessAir.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedFlueGasFinalTemperature.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedMakeupWaterTemperature.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedOptionalEmissivityFactor.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedOptionalOperatingHours.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedOptionalRadiationSurface.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedOptionalSurfaceTemperature.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedReturnPercentage.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedTemperatureIn.Validating, AddressOf ProposedEquipmentChanged
        AddHandler txtProposedTemperatureOut.Validating, AddressOf ProposedEquipmentChanged

        ' Proposed combo changes go to ProposedCboEquipmentChanged, so a selection in one column
        ' never reaches the other column's handler.
        AddHandler cboProposedFuelType.SelectedValueChanged, AddressOf ProposedCboEquipmentChanged
        AddHandler cboProposedHeatingType.SelectedValueChanged, AddressOf ProposedCboEquipmentChanged

        AddHandler cmdProposedShowGeneralInfo.Click, AddressOf ShowGeneralInformation
        ' Same shared utility TextChanged handler as the base column uses.
        AddHandler txtProposedAmbientTemperature.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtProposedCombustionAirTemperature.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtProposedFlow.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtProposedTemperatureIn.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtProposedTemperatureOut.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtProposedCpIn.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtProposedCpOut.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtProposedFlueGasFinalTemperature.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtProposedOptionalEmissivityFactor.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtProposedOptionalOperatingHours.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtProposedOptionalRadiationSurface.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtProposedOptionalSurfaceTemperature.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtProposedRelativeHumidity.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtProposedExcessAir.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtProposedMakeupWaterTemperature.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
        AddHandler txtProposedReturnPercentage.TextChanged, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged

        ' Proposed keystroke handling; the set of boxes matches the proposed Validating and
        ' TextChanged lists.
        AddHandler txtProposedAmbientTemperature.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedCombustionAirTemperature.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedFlow.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedTemperatureIn.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedTemperatureOut.KeyPress, AddressOf ProposedKey_Pressed

        AddHandler txtProposedCpIn.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedCpOut.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedFlueGasFinalTemperature.KeyPress, AddressOf ProposedKey_Pressed

        AddHandler txtProposedOptionalEmissivityFactor.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedOptionalOperatingHours.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedOptionalRadiationSurface.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedOptionalSurfaceTemperature.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedRelativeHumidity.KeyPress, AddressOf ProposedKey_Pressed

        AddHandler txtProposedExcessAir.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedMakeupWaterTemperature.KeyPress, AddressOf ProposedKey_Pressed
        AddHandler txtProposedReturnPercentage.KeyPress, AddressOf ProposedKey_Pressed

        ' Entering the form is forwarded to its own focus handling through Form_Enter.
        AddHandler Me.Enter, AddressOf Form_Enter
        ' The excess-air unit selector has its own change handler. It is also one of the five
        ' combo boxes that get the shared mouse-wheel handler below.
        AddHandler ucCoolExcessAirUnit.ComboBox1.SelectedValueChanged, AddressOf cboExcessAir_Changed


        '  a bunch of events to disable mouse wheel on combo box
        AddHandler ucCoolExcessAirUnit.ComboBox1.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel
        ' Only the fuel type and heating type combos of both columns receive the wheel handler
        ' here, together with the excess-air unit combo. The unit selectors wired next do not get
        ' it.
        AddHandler cboBaseFuelType.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel
        AddHandler cboProposedFuelType.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel
        AddHandler cboBaseHeatingType.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel
        AddHandler cboProposedHeatingType.MouseWheel, AddressOf GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.Combobox_MouseWheel

        ' One unit selector per quantity is wired here, each with a dedicated handler, rather than
        ' one selector per column. Changing a unit is therefore handled once for a quantity shown
        ' in both base and proposed columns.
        AddHandler UcCoolRelativeHumidityUnit.ComboBox1.SelectedValueChanged, AddressOf AirHumidity_UnitChanged
        AddHandler ucCoolMakeupWaterTemperatureUnit.ComboBox1.SelectedValueChanged, AddressOf MakeupWaterTemperature_UnitChanged
        AddHandler ucCoolFlowUnit.ComboBox1.SelectedValueChanged, AddressOf Flow_UnitChanged
        AddHandler ucCoolTemperatureInUnit.ComboBox1.SelectedValueChanged, AddressOf TemperatureIn_UnitChanged
        AddHandler ucCoolTemperatureOutUnit.ComboBox1.SelectedValueChanged, AddressOf TemperatureOut_UnitChanged
        AddHandler ucCoolCpInUnit.ComboBox1.SelectedValueChanged, AddressOf CpIn_UnitChanged
        AddHandler ucCoolCpOutUnit.ComboBox1.SelectedValueChanged, AddressOf CpOut_UnitChanged
        AddHandler ucCoolFlueGasFinalTemperatureUnit.ComboBox1.SelectedValueChanged, AddressOf FlueGasFinalTemperature_UnitChanged
        AddHandler UcCoolRadiationsurfaceUnit.ComboBox1.SelectedValueChanged, AddressOf RadiationSurface_UnitChanged
        AddHandler UcCoolRadiationTemperatureUnit.ComboBox1.SelectedValueChanged, AddressOf RadiationSurfaceTemperature_Unitchanged
        AddHandler UcCoolCombustionAirTemperatureUnit.ComboBox1.SelectedValueChanged, AddressOf CombustionAirTemperature_UnitChanged
        AddHandler UcCoolAmbientTemperatureUnit.ComboBox1.SelectedValueChanged, AddressOf AmbientTemperature_Unitchanged


        ' The equipment bar raises command events that map onto form methods. Its ShowPdfReport
        ' event is routed to PrintPDF, not to the ShowPdfReport method of this form.
        AddHandler UcEquipmentBar1.CopyBaseToProposed, AddressOf CopyBaseToProposed
        AddHandler UcEquipmentBar1.CopyProposedToBase, AddressOf CopyProposedToBase
        AddHandler UcEquipmentBar1.Delete, AddressOf Delete
        AddHandler UcEquipmentBar1.Print, AddressOf Print
        AddHandler UcEquipmentBar1.ShowPdfReport, AddressOf PrintPDF

        ' All six result lines share LineNode_UnitChanged when their display unit is switched.
        AddHandler LineEfficiency.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler LineFuelConsumption.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler LineEnergyFlueGas.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler LineCO2Emissions.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler LineAnnualFuelCost.UnitChanged, AddressOf LineNode_UnitChanged
        AddHandler LineCondensate.UnitChanged, AddressOf LineNode_UnitChanged
    End Sub
#End Region

    ''' <summary>
    ''' Calling OnGotFocus raises the form's GotFocus event, so GotFocus subscribers also run
    ''' whenever the form becomes the active control through Enter.
    ''' </summary>
    Private Sub Form_Enter(sender As Object, e As EventArgs)
        Me.OnGotFocus(e)
    End Sub
    Public Sub RemoveEventHandlers() Implements GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System.IBoilerForm(Of Boiler_Room.WaterHeater_System.WaterHeater).RemoveEventHandlers

    End Sub


    ''' <summary>
    ''' Captions are rebuilt first because the equipment bar title reads the name from the
    ''' water-heater objects. Each case is refreshed and then validated only when its object exists.
    ''' </summary>
    Public Sub RefreshForm() Implements GalviNor.Integration.Framework.BaseFramework.View.IForm.RefreshForm
        UpdateFormLabels()

        ' A form holding only a proposed case skips the base refresh and validation entirely, and
        ' the reverse holds for the proposed block below.
        If Not mobjBaseWaterHeater Is Nothing Then
            RefreshBase()
            ValidateBase()
        End If

        If Not mobjProposedWaterHeater Is Nothing Then
            RefreshProposed()
            ValidateProposed()
        End If

        ' This runs after both columns are loaded, and it also runs when neither object is set.
        ' RefreshBase and RefreshProposed each call it as well, so a full refresh with both cases
        ' recalculates three times.
        CalculateActualResults()

    End Sub

    Public Sub ShowHelp(ByVal sender As Object, ByVal e As System.EventArgs) Implements GalviNor.Integration.Framework.BaseFramework.View.IHelpForm.ShowHelp

    End Sub

    Public Sub UpdateHelpInfo() Implements GalviNor.Integration.Framework.BaseFramework.View.IHelpForm.UpdateHelpInfo

    End Sub

    ''' <summary>
    ''' Every caption is reloaded from the language resources, so calling this after the UI language
    ''' changes relabels the form without rebuilding it.
    ''' </summary>
    Public Sub UpdateFormLabels() Implements GalviNor.Integration.Framework.BaseFramework.View.IMultiLangualForm.UpdateFormLabels
        Dim strEquipName As String = ""

        ' The base name wins when both cases exist. If only a proposed object is set its name is
        ' used, and with neither the name stays empty.
        If Not mobjBaseWaterHeater Is Nothing Then
            strEquipName = mobjBaseWaterHeater.Name
        ElseIf Not mobjProposedWaterHeater Is Nothing Then
            strEquipName = mobjProposedWaterHeater.Name
        End If
        ' The general description panel only needs a title. The input panels below also get three
        ' column headers each.
        UcCollapsibleGeneralDescription.HeaderTitle = LanguageResources.ResourcesUtil.GetString(STR_GENERALDESCRIPTION)

        ' The two input panels use unit, base case and proposed case headers. The results panel
        ' further down uses the shorter base and proposed labels and adds a fourth difference
        ' column.
        UcCollapsiblePanel3.HeaderTitle = LanguageResources.ResourcesUtil.GetString(1946)
        UcCollapsiblePanel3.HeaderCol1 = LanguageResources.ResourcesUtil.GetString(STR_UNIT)
        UcCollapsiblePanel3.HeaderCol2 = LanguageResources.ResourcesUtil.GetString(STR_BASE_CASE)
        UcCollapsiblePanel3.HeaderCol3 = LanguageResources.ResourcesUtil.GetString(STR_PROPOSED_CASE)

        UcCollapsiblePanel1.HeaderTitle = LanguageResources.ResourcesUtil.GetString(STR_OPTIONALINFORMATION)
        UcCollapsiblePanel1.HeaderCol1 = LanguageResources.ResourcesUtil.GetString(STR_UNIT)
        UcCollapsiblePanel1.HeaderCol2 = LanguageResources.ResourcesUtil.GetString(STR_BASE_CASE)
        UcCollapsiblePanel1.HeaderCol3 = LanguageResources.ResourcesUtil.GetString(STR_PROPOSED_CASE)

        UcCollapsiblePanel6.HeaderTitle = LanguageResources.ResourcesUtil.GetString(STR_RESULTS)
        UcCollapsiblePanel6.HeaderCol1 = LanguageResources.ResourcesUtil.GetString(STR_UNIT)
        UcCollapsiblePanel6.HeaderCol2 = LanguageResources.ResourcesUtil.GetString(STR_BASE)
        UcCollapsiblePanel6.HeaderCol3 = LanguageResources.ResourcesUtil.GetString(STR_PROPOSED)
        UcCollapsiblePanel6.HeaderCol4 = LanguageResources.ResourcesUtil.GetString(STR_DIFFERENCE)

        ' The title starts with the heater-type text chosen by ContentType, then " - " and the
        ' equipment name. For example, a water heater named WH2 with no base object gets the
        ' STR_WATERHEATER text followed by " - WH2". With no object at all the title ends in " -
        ' ".
        If Me.ContentType = enumWaterHeaterContentType.Water Then
            UcEquipmentBar1.Title = LanguageResources.ResourcesUtil.GetString(STR_WATERHEATER) & " - " + strEquipName
        Else
            UcEquipmentBar1.Title = LanguageResources.ResourcesUtil.GetString(STR_OILHEATER) & " - " + strEquipName

        End If

        ' General items control


        lblXFuelType.Text = LanguageResources.ResourcesUtil.GetString(STR_FUELTYPE)
        lblXMakeupWaterTemperature.Text = LanguageResources.ResourcesUtil.GetString(STR_MAKEUPWATERTEMPERATURE)
        lblXReturnPercentage.Text = LanguageResources.ResourcesUtil.GetString(STR_RETURNPERCENTAGE)

        lblXFlow.Text = LanguageResources.ResourcesUtil.GetString(STR_FLOW)
        lblXFlowTemperatureIn.Text = LanguageResources.ResourcesUtil.GetString(STR_TEMPERATURE_IN)
        lblXFlowTemperatureOut.Text = LanguageResources.ResourcesUtil.GetString(STR_TEMPERATURE_OUT)


        lblXFlowCpIn.Text = LanguageResources.ResourcesUtil.GetString(STR_CPIN)
        lblXFlowCpOut.Text = LanguageResources.ResourcesUtil.GetString(STR_CPOUT)

        lblXRelativeHumidity.Text = LanguageResources.ResourcesUtil.GetString(STR_AIRHUMIDITY)
        lblXFluegasTemperature.Text = LanguageResources.ResourcesUtil.GetString(STR_FLUEGASTEMPERATURE)

        lblXSurface.Text = LanguageResources.ResourcesUtil.GetString(STR_SURFACE)
        lblXSurfaceTemperature.Text = LanguageResources.ResourcesUtil.GetString(STR_SURFACETEMPERATURE)
        lblXEmissivityFactor.Text = LanguageResources.ResourcesUtil.GetString(STR_EMISSIVITYFACTOR)
        lblXOperatingHours.Text = LanguageResources.ResourcesUtil.GetString(STR_OPERATINGHOURS)

        ' The radiation checkbox caption is reset here too; its CheckedChanged event is wired to
        ' GeneralEquipmentChanged in AddEventHandlers.
        chkOptionalRadiationInformation.Text = LanguageResources.ResourcesUtil.GetString(STR_RADIATION)
        lblXHeatingType.Text = LanguageResources.ResourcesUtil.GetString(1943)

        ' This caption depends on menumContent, while the title above depends on the ContentType
        ' property.
        If (menumContent = enumWaterHeaterContentType.Water) Then
            lblxHotwaterThermalOil.Text = LanguageResources.ResourcesUtil.GetString(STR_HOTWATER)
        Else
            lblxHotwaterThermalOil.Text = LanguageResources.ResourcesUtil.GetString(STR_THERMALOIL)
        End If

        lblXExcessAir.Text = LanguageResources.ResourcesUtil.GetString(STR_EXCESS_AIR)
        lblXAmbientTemperature.Text = LanguageResources.ResourcesUtil.GetString(STR_AMBIENTTEMPERATURE)
        lblXCombustionAirTemperature.Text = LanguageResources.ResourcesUtil.GetString(STR_COMBUSTIONAIRTEMPERATURE)

        ' The operating-hours unit is set as a default text from resources, so its wording follows
        ' the selected language like the labels.
        ucCoolOperatingHoursUnit.DefaultValue = LanguageResources.ResourcesUtil.GetString(STR_H_PER_YR)


    End Sub


    ''' <summary>
    ''' The form's Name is what the controller receives to pick the equipment report, so renaming
    ''' the form changes which report is requested.
    ''' </summary>
    Public Sub PrintReport() Implements BaseFramework.View.IReportBuilderForm.PrintReport
        mobjController.PrintEquipmentReport(Me.Name)
    End Sub

    ''' <summary>
    ''' Like PrintReport, the PDF report is requested by passing the form's Name to the controller.
    ''' </summary>
    Public Sub ShowPdfReport() Implements BaseFramework.View.IReportBuilderForm.ShowPdfReport
        mobjController.ShowEquipmentPdfReport(Me.Name)
    End Sub

    ''' <summary>
    ''' Reloads the general section and the base column's three sections from the base object.
    ''' RefreshGeneralDescription is shared with RefreshProposed, so a full RefreshForm with both
    ''' cases runs it twice.
    ''' </summary>
    Public Sub RefreshBase() Implements Boiler_Room.Boilerroom_System.IBoilerForm.RefreshBase
        ' The flag is raised before any control is repopulated and stays set through the results
        ' calculation.
        mboolIsloading = True

        RefreshGeneralDescription()
        RefreshBaseCombustionEfficiency()
        RefreshBaseOptionalInformation()
        RefreshBaseResults()

        ' The Boolean selects the column: False here for base, True in RefreshProposed.
        UpdateControlsStatus(False)
        CalculateActualResults()
        ' The loading flag is cleared before the colour theme is applied, so theme changes happen
        ' outside the loading window.
        mboolIsloading = False

        ' The theme is applied to the whole form, not only to the base column, using the
        ' controller's current colour theme.
        Util.Form.ColorTheme.RefreshControlBackColor(Me, mobjController.ColorTheme)
    End Sub

    ''' <summary>
    ''' Mirror of RefreshBase for the proposed column, with the same order of loading flag, section
    ''' refreshes, control status, calculation and theme.
    ''' </summary>
    Public Sub RefreshProposed() Implements Boiler_Room.Boilerroom_System.IBoilerForm.RefreshProposed
        mboolIsloading = True
        RefreshGeneralDescription()
        RefreshProposedCombustionEfficiency()
        RefreshProposedOptionalInformation()
        RefreshProposedResults()

        ' True marks the proposed column for UpdateControlsStatus.
        UpdateControlsStatus(True)
        CalculateActualResults()
        mboolIsloading = False

        ' Reapplied after every proposed refresh, so colours follow the controller's theme even
        ' when only the proposed column changed.
        Util.Form.ColorTheme.RefreshControlBackColor(Me, mobjController.ColorTheme)
    End Sub


End Class
End Namespace
