' Fills the compressor form's captions and help wiring from localized resource strings, and opens
' help topics on request. UpdateFormLabels writes panel headers, label texts and the two
' auto/manual button captions through GetString. UpdateHelpInfo points HelpProvider1 at the
' controller's help file, gives each input row panel an F1 topic keyword, and stores the same
' keyword in the matching help icon's Tag. ShowHelp later reads that Tag back from the clicked
' control, so UpdateHelpInfo must run before any icon click can open a topic. Two private routines
' forward base/proposed copy requests to dg using the form's Name.
Imports GalviNor.Integration.Framework.frmDiagramViewerRef
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Util

Namespace Refrigeration
Partial Public Class frmCompressor
    Implements IRefrigerationForm

    ''' <summary>
    ''' Every caption is re-read through GetString on each call, so calling this again after a
    ''' language change refreshes the whole form.
    ''' </summary>
    Public Overrides Sub UpdateFormLabels()

        ' Each collapsible panel gets a title plus three column headers, in the order unit, base
        ' case, proposed case; the input columns below follow that layout.
        UcCollapsiblePanel4.HeaderTitle = GetString(STR_GENERAL_DESCRIPTION)
        UcCollapsiblePanel4.HeaderCol1 = GetString(STR_UNIT)
        UcCollapsiblePanel4.HeaderCol2 = GetString(STR_BASE_CASE)
        UcCollapsiblePanel4.HeaderCol3 = GetString(STR_PROPOSED_CASE)
        lbProposedCaseForTheSameRefrigerationSystem.Text = GetString(STR_PROPOSED_CASE_FOR_THE_SAME_REFRIGERATION_SYSTEM)
        Label2.Text = GetString(STR_COMPRESSOR_TYPE)
        Label3.Text = GetString(STR_REFRIGERANT_TYPE)
        lbBaseOil_Cooling.Text = GetString(STR_OIL_COOLING_TYPE)
        Label62.Text = GetString(STR_CALCULATION_METHOD_BASED_ON)
        Label1.Text = GetString(STR_MOTOR_SIZE)
        Label51.Text = GetString(STR_MOTOR_EFFICIENCY)
        Label83.Text = GetString(STR_COMPRESSOR_CAPACITY)
        lbRefrigerationLoadReduction.Text = GetString(STR_REFRIGERATION_LOAD_REDUCTION)
        Label6.Text = GetString(STR_AVERAGE_LOAD)
        Label47.Text = GetString(STR_ISENTROPIC_EFFICENCY_AT_AVERAGE_LOAD)
        Label52.Text = GetString(STR_SPECIFIC_CONSUMPTIUM_AT_AVERAGE_LOAD)
        Label69.Text = GetString(STR_OPERATING_HOURS)
        ' The caption follows the base equipment's AutoCalculateIsentropicEff flag. OrElse
        ' short-circuits, so when mobjBaseEquip is Nothing the flag is never read and the button
        ' shows Manual, letting labels be set before any equipment is assigned.
        If mobjBaseEquip Is Nothing OrElse Not mobjBaseEquip.AutoCalculateIsentropicEff Then cmdBaseCalculAuto.Text = GetString(STR_MANUAL) Else cmdBaseCalculAuto.Text = GetString(STR_AUTOMATIC)
        ' The proposed button is decided on its own from mobjProposedEquip, so base and proposed
        ' can show different modes, e.g. base Automatic and proposed Manual.
        If mobjProposedEquip Is Nothing OrElse Not mobjProposedEquip.AutoCalculateIsentropicEff Then cmdProposedCalculAuto.Text = GetString(STR_MANUAL) Else cmdProposedCalculAuto.Text = GetString(STR_AUTOMATIC)
        UcCollapsiblePanel1.HeaderTitle = GetString(STR_SUCTION_CONDITION)
        UcCollapsiblePanel1.HeaderCol1 = GetString(STR_UNIT)
        UcCollapsiblePanel1.HeaderCol2 = GetString(STR_BASE_CASE)
        UcCollapsiblePanel1.HeaderCol3 = GetString(STR_PROPOSED_CASE)
        Label35.Text = GetString(STR_COMPRESSOR_SUCTION_PRESSURE)
        Label37.Text = GetString(STR_EVAPORATOR_SUPERHEAT)
        lbPaSuctionLosses.Text = GetString(STR_PRESSURE_DROP_IN_SUCTION_LINE)
        Label39.Text = GetString(STR_HEAT_INGRESS)
        Label76.Text = GetString(STR_EVAPORATOR_PRESSURE)
        Label36.Text = GetString(STR_SATURED_EVAPORATOR_TEMP)
        Label58.Text = GetString(STR_TEMP_AT_COMPRESSOR_INLET)
        UcCollapsiblePanel3.HeaderTitle = GetString(STR_DISCHARGE_CONDITION)
        UcCollapsiblePanel3.HeaderCol1 = GetString(STR_UNIT)
        UcCollapsiblePanel3.HeaderCol2 = GetString(STR_BASE_CASE)
        UcCollapsiblePanel3.HeaderCol3 = GetString(STR_PROPOSED_CASE)
        Label40.Text = GetString(STR_CONDENSER_PRESSURE)
        Label41.Text = GetString(STR_CONDENSING_TEMP)
        lbPaDischLosses.Text = GetString(STR_PRESSURE_DROP_IN_DISCHARGE_LINE)
        Label43.Text = GetString(STR_COMPRESSOR_DISCHARGE_PRESSURE)
        lbAver_Temp.Text = GetString(STR_COMPRESSOR_DISCHARGE_TEMP)
        Label45.Text = GetString(STR_CONDENSER_SUBCOOLING)
        lbBaseOilReturnTemp.Text = GetString(STR_OIL_RETURN_TEMP)
        ' The results panel uses the shorter base/proposed strings and is the only panel here with
        ' a fourth column, for the difference between the two cases.
        PanelResults.HeaderTitle = GetString(STR_RESULTS)
        PanelResults.HeaderCol1 = GetString(STR_UNIT)
        PanelResults.HeaderCol2 = GetString(STR_BASE)
        PanelResults.HeaderCol3 = GetString(STR_PROPOSED)
        PanelResults.HeaderCol4 = GetString(STR_DIFFERENCE)

    End Sub

    ''' <summary>
    ''' Must run before ShowHelp can do anything useful, because the icon Tags it sets are the only
    ''' keyword source ShowHelp reads.
    ''' </summary>
    Public Overrides Sub UpdateHelpInfo()
        ' The help file comes from the main controller at the time this runs; if that path changes
        ' later, this method has to be called again for F1 to follow it.
        HelpProvider1.HelpNamespace = mobjRefrigerationController.MainController.GetHelpFilePath()
        ' Every input row uses the same three-step pattern: Topic navigator and keyword on the row
        ' panel enable F1 help, and the same keyword in the row's help icon Tag serves clicks
        ' through ShowHelp. When adding a row, set all three or F1 and the icon will open
        ' different topics.
        HelpProvider1.SetHelpNavigator(Panel12, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel12, GetString(STR_HELP_COMPRESSOR_TYPE))
        cmdHelpCompressorType.Tag = GetString(STR_HELP_COMPRESSOR_TYPE)
        HelpProvider1.SetHelpNavigator(Panel14, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel14, GetString(STR_HELP_REFRIGERANT_TYPE))
        cmdHelpRefrigerantUsed.Tag = GetString(STR_HELP_REFRIGERANT_TYPE)
        HelpProvider1.SetHelpNavigator(PanelOilCoolingType, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(PanelOilCoolingType, GetString(STR_HELP_OIL_COOLING_TYPE))
        cmdHelpOilCoolingType.Tag = GetString(STR_HELP_OIL_COOLING_TYPE)
        HelpProvider1.SetHelpNavigator(Panel18, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel18, GetString(STR_HELP_CALCULATION_METHOD_BASED_ON))
        cmdHelpCaclulationMethodBasedOn.Tag = GetString(STR_HELP_CALCULATION_METHOD_BASED_ON)
        HelpProvider1.SetHelpNavigator(PanelMotorSize, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(PanelMotorSize, GetString(STR_HELP_MOTOR_SIZE))
        cmdHelpMotorSize.Tag = GetString(STR_HELP_MOTOR_SIZE)
        HelpProvider1.SetHelpNavigator(Panel24, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel24, GetString(STR_HELP_MOTOR_EFFICIENCY))
        cmdHelpMotorEfficiency.Tag = GetString(STR_HELP_MOTOR_EFFICIENCY)
        HelpProvider1.SetHelpNavigator(Panel23, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel23, GetString(STR_HELP_COMPRESSOR_CAPACITY))
        cmdHelpCompressorCapacity.Tag = GetString(STR_HELP_COMPRESSOR_CAPACITY)
        HelpProvider1.SetHelpNavigator(Panel22, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel22, GetString(STR_HELP_AVERAGE_LOAD))
        cmdHelpAverageLoad.Tag = GetString(STR_HELP_AVERAGE_LOAD)
        HelpProvider1.SetHelpNavigator(Panel21, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel21, GetString(STR_HELP_ISENTROPIC_EFFICENCY_AT_AVERAGE_LOAD))
        cmdHelpIsentropicEfficiencyAtAverageLoad.Tag = GetString(STR_HELP_ISENTROPIC_EFFICENCY_AT_AVERAGE_LOAD)
        HelpProvider1.SetHelpNavigator(Panel20, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel20, GetString(STR_HELP_SPECIFIC_CONSUMPTIUM_AT_AVERAGE_LOAD))
        cmdHelpSpecificConsumptionAtAverageLoad.Tag = GetString(STR_HELP_SPECIFIC_CONSUMPTIUM_AT_AVERAGE_LOAD)
        HelpProvider1.SetHelpNavigator(Panel25, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel25, GetString(STR_HELP_OPERATING_HOURS))
        cmdHelpOperatingHoursPerPeriod.Tag = GetString(STR_HELP_OPERATING_HOURS)
        HelpProvider1.SetHelpNavigator(Panel15, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel15, GetString(STR_HELP_COMPRESSOR_SUCTION_PRESSURE))
        cmdHelpSuctionPressure.Tag = GetString(STR_HELP_COMPRESSOR_SUCTION_PRESSURE)
        HelpProvider1.SetHelpNavigator(Panel26, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel26, GetString(STR_HELP_EVAPORATOR_SUPERHEAT))
        cmdHelpEvaporatorSuperheat.Tag = GetString(STR_HELP_EVAPORATOR_SUPERHEAT)
        HelpProvider1.SetHelpNavigator(Panel28, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel28, GetString(STR_HELP_PRESSURE_DROP_IN_SUCTION_LINE))
        cmdHelpPressureDropInSuctionLine.Tag = GetString(STR_HELP_PRESSURE_DROP_IN_SUCTION_LINE)
        HelpProvider1.SetHelpNavigator(Panel27, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel27, GetString(STR_HELP_HEAT_INGRESS))
        cmdHelpHeatIngress.Tag = GetString(STR_HELP_HEAT_INGRESS)
        HelpProvider1.SetHelpNavigator(Panel30, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel30, GetString(STR_HELP_EVAPORATOR_PRESSURE))
        cmdHelpEvaporatorPressure.Tag = GetString(STR_HELP_EVAPORATOR_PRESSURE)
        HelpProvider1.SetHelpNavigator(Panel29, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel29, GetString(STR_HELP_SATURED_EVAPORATOR_TEMP))
        cmdHelpSaturatedEvaporatorTemperature.Tag = GetString(STR_HELP_SATURED_EVAPORATOR_TEMP)
        HelpProvider1.SetHelpNavigator(Panel32, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel32, GetString(STR_HELP_TEMP_AT_COMPRESSOR_INLET))
        cmdHelpTemperatureAtCompressorInlet.Tag = GetString(STR_HELP_TEMP_AT_COMPRESSOR_INLET)
        HelpProvider1.SetHelpNavigator(Panel38, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel38, GetString(STR_HELP_CONDENSER_PRESSURE))
        cmdHelpCondenserPressure.Tag = GetString(STR_HELP_CONDENSER_PRESSURE)
        HelpProvider1.SetHelpNavigator(Panel37, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel37, GetString(STR_HELP_CONDENSING_TEMP))
        cmdHelpCondensingTemperature.Tag = GetString(STR_HELP_CONDENSING_TEMP)
        HelpProvider1.SetHelpNavigator(Panel36, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel36, GetString(STR_HELP_PRESSURE_DROP_IN_DISCHARGE_LINE))
        cmdHelpPressureDropInDischargeLine.Tag = GetString(STR_HELP_PRESSURE_DROP_IN_DISCHARGE_LINE)
        HelpProvider1.SetHelpNavigator(Panel35, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel35, GetString(STR_HELP_COMPRESSOR_DISCHARGE_PRESSURE))
        cmdHelpCompressorDischargePressure.Tag = GetString(STR_HELP_COMPRESSOR_DISCHARGE_PRESSURE)
        HelpProvider1.SetHelpNavigator(Panel34, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel34, GetString(STR_HELP_COMPRESSOR_DISCHARGE_TEMP))
        cmdHelpCompressorDischargeTemperature.Tag = GetString(STR_HELP_COMPRESSOR_DISCHARGE_TEMP)
        HelpProvider1.SetHelpNavigator(Panel33, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Panel33, GetString(STR_HELP_CONDENSER_SUBCOOLING))
        cmdHelpCondenserSubcooling.Tag = GetString(STR_HELP_CONDENSER_SUBCOOLING)
        HelpProvider1.SetHelpNavigator(PanelOilReturnTemperature, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(PanelOilReturnTemperature, GetString(STR_HELP_OIL_RETURN_TEMP))
        cmdHelpOilReturnTemperature.Tag = GetString(STR_HELP_OIL_RETURN_TEMP)
        ' The results panel gets only a Tag and no HelpProvider keyword, so its topic opens only
        ' when the panel itself is passed to ShowHelp as sender, not through F1.
        PanelResults.Tag = GetString(STR_HELP_REFRIGERATION_RESULTS)
    End Sub

    ''' <summary>
    ''' Shared handler for help icons and collapsible panels; the keyword always comes from the
    ''' sender's Tag, never from the event arguments.
    ''' </summary>
    Public Overrides Sub ShowHelp(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim strNameSpace As String = ""
        Dim strKeyword As String = ""
        ' Only PictureBox and ucCollapsiblePanel senders are recognized; any other sender keeps
        ' the initial empty keyword and is stopped by the check below.
        If TypeOf sender Is PictureBox Then
            Dim ctrl As PictureBox = DirectCast(sender, PictureBox)
            ' An icon whose Tag was never set by UpdateHelpInfo ends the handler here instead of
            ' failing on ToString.
            If ctrl.Tag Is Nothing Then Exit Sub
            strKeyword = ctrl.Tag.ToString()
        ElseIf TypeOf sender Is BaseFramework.CustomControl.ucCollapsiblePanel Then
            Dim ctrl As BaseFramework.CustomControl.ucCollapsiblePanel = DirectCast(sender, BaseFramework.CustomControl.ucCollapsiblePanel)
            ' Collapsible panels other than PanelResults get no Tag in UpdateHelpInfo, so clicks
            ' passed in from them stop here.
            If ctrl.Tag Is Nothing Then Exit Sub
            strKeyword = ctrl.Tag.ToString()
        End If

        ' Catches senders that fell through both type checks with the initial empty keyword, so
        ' Help.ShowHelp is never called without a topic.
        If IsNullOrEmptyString(strKeyword) Then Exit Sub
        ' The path is fetched again at click time rather than reused from
        ' HelpProvider1.HelpNamespace, so it matches the controller's current value.
        strNameSpace = mobjRefrigerationController.MainController.GetHelpFilePath()
        ' HelpNavigator.Topic makes the keyword be used as a topic name inside the help file, the
        ' same navigator that UpdateHelpInfo registers for F1.
        Help.ShowHelp(Me, strNameSpace, HelpNavigator.Topic, strKeyword)
    End Sub

    ''' <summary>
    ''' Takes no sender or event arguments and has no Handles clause, so it runs only where it is
    ''' wired or called from; the form's Name and False are the only values passed to dg.
    ''' </summary>
    Private Sub CopyBaseToProposed_Click()
        dg.CopyEquipmentBaseToProposed(Me.Name, False)
    End Sub

    ''' <summary>
    ''' Mirror of the routine above for the opposite direction, passing the same form Name and the
    ''' same False flag.
    ''' </summary>
    Private Sub CopyProposedToBase_Click()
        dg.CopyEquipmentProposedToBase(Me.Name, False)
    End Sub

End Class
End Namespace
