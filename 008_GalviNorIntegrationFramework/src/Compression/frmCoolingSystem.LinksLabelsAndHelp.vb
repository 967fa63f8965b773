' Handles user actions on the cooling system form and applies its localized captions and help
' topics. Each handler passes the edit to mobjCompressionController or mobjController and then
' refreshes the affected part of the form. Checking a compressor in the proposed intercooler list
' is first validated by the controller, and a warning answered with 0 reverts the check before the
' link is stored. Inline outlet temperature edits are routed by sender to one of six lists, split
' by base or proposed case and by cooler type. UpdateHelpInfo stores help keywords in control
' Tags, which ShowHelp later reads when a help button or result panel is clicked.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Model

Namespace Compression
Partial Public Class frmCoolingSystem
    Inherits BaseFramework.View.AUtilityEquipmentForm
    Implements ICompressionForm

    ''' <summary>
    ''' Implements of compressor link changed behaviour
    ''' </summary>
    ''' <param name="ItemName">Name of the link clicked</param>
    Private Sub ProposedIntercooler_CompressorCheckedChanged(ByVal ItemName As String, ByVal isChecked As Boolean)
        ' Starts at -1 so that when no warning dialog is shown, the user's choice stands; only a
        ' dialog result of 0 reverts the check.
        Dim result As Integer = -1
        ' Raised while the controller and the result panels are updated, and lowered before the
        ' list is rebuilt at the end of this handler.
        mboolListIsHaveBeenChanged = True
        ' Validation runs only when a compressor is being checked; unchecking goes straight to
        ' CompressorLinkChanged with the value unchanged.
        If isChecked Then
            ' First test: whether the proposed equipment's cooling system is valid for an
            ' intercooler link to this compressor. If it is not, a warning is shown; for example,
            ' if compressor "C1" fails this test and the dialog returns 0, CompressorLinkChanged
            ' receives False for "C1".
            If Not mobjCompressionController.IsCoolingSystemValid(mobjProposedEquip, BaseFramework.BaseEquipmentType.INTERCOOLER, ItemName, True) Then
                result = mobjCompressionController.ShowIndirectAndAirWarning(ItemName, BaseFramework.BaseEquipmentType.INTERCOOLER, True)
                If result = 0 Then
                    isChecked = False
                End If
            ElseIf Not mobjCompressionController.IsIntercoolerCoolingTypeValid(mobjProposedEquip, ItemName, True) Then
                ' Same handling as the first warning: a result of 0 forces the link to stay
                ' unchecked, any other result keeps it checked.
                result = mobjCompressionController.ShowIntercoolerCoolingTypeForIntercooler(ItemName, True)
                If result = 0 Then
                    isChecked = False
                End If
            End If
        End If
        ' Called on every path, including when a warning reverted the check, so the controller
        ' always receives the final state; the True argument marks the proposed case, as in the
        ' validation calls above.
        mobjCompressionController.CompressorLinkChanged(ItemName, mobjProposedEquip.Name, isChecked, True, BaseFramework.BaseEquipmentType.INTERCOOLER)
        ' Both result panels depend on which compressors are linked, so they are recalculated only
        ' after the link has been stored.
        RefreshPotentialResults()
        RefreshHeatRecoveryResults()
        mboolListIsHaveBeenChanged = False
        ' The list is rebuilt from the updated data after the flag has been lowered.
        RefreshProposedIntercooler_CompressorsList()
    End Sub
    ''' <summary>
    ''' Compares the clicked text with the localized "new..." resource string: a match starts
    ''' creation of a new stream, any other text is treated as the name of an existing stream to
    ''' show.
    ''' </summary>
    Private Sub Stream_HyperLinkClick(ByVal StreamName As String)
        Select Case StreamName
            ' The comparison uses the DEFAULT language text, so it matches only when the list
            ' shows that same localized string.
            Case LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.NEW_DOTS, LanguageResources.LanguageSelection.DEFAULT)
                mobjController.NewStream()
            Case Else
                mobjController.ShowStream(StreamName, False)
        End Select

    End Sub

    ''' <summary>
    ''' The clicked display name is first turned into a compressor name by the compression model
    ''' parsed from mobjModelBase, and that name is what gets shown.
    ''' </summary>
    Private Sub Equipment_HyperLinkClick(ByVal Name As String)
        mobjController.ShowEquipment(CompressionModel.Parse(mobjModelBase).ParseCompressorName(Name), False)
    End Sub

    ''' <summary>
    ''' Handle for Tout inline editing validation.
    ''' </summary>
    Private Sub TemperatureOutValidating(ByVal sender As Object, ByVal ItemName As String, ByVal Tout As GalviNor.Units.Temperature)
        ' The sender tells which of the six compressor lists was edited: the three base lists pass
        ' False and the three proposed lists pass True, and each list maps to aftercooler,
        ' intercooler or compressed-air oil cooler. A sender matching none of them changes
        ' nothing. Every branch runs the same three steps: store Tout, log the stage validation,
        ' refresh the list's error markers.
        If (sender.Equals(ucBaseAftercoolerCompList)) Then
            ' Tout is converted to Celsius whatever unit it was entered in, so 77 °F is stored as
            ' 25.
            mobjCompressionController.UpdateCompressorStageTout(ItemName, BaseEquipmentType.AFTERCOOLER, Tout.Value(GalviNor.Units.Temperature.Unit.Celsius), False)
            ' The stage is validated after the new Tout is stored, so the logged result reflects
            ' the edited value.
            mobjController.AddErrorLog(mobjCompressionController.ValidateCompressorStage(ItemName, False))
            ' ErrorItems is replaced with the controller's current list of invalid stages for this
            ' compressor, which lets the list mark the offending rows.
            ucBaseAftercoolerCompList.ErrorItems = mobjCompressionController.GenerateCompressorInvalidStageList(ItemName, False)
        ElseIf (sender.Equals(ucBaseIntercoolerCompList)) Then
            mobjCompressionController.UpdateCompressorStageTout(ItemName, BaseEquipmentType.INTERCOOLER, Tout.Value(GalviNor.Units.Temperature.Unit.Celsius), False)
            mobjController.AddErrorLog(mobjCompressionController.ValidateCompressorStage(ItemName, False))
            ucBaseIntercoolerCompList.ErrorItems = mobjCompressionController.GenerateCompressorInvalidStageList(ItemName, False)
        ElseIf (sender.Equals(ucBaseOilcoolerCompList)) Then
            mobjCompressionController.UpdateCompressorStageTout(ItemName, BaseEquipmentType.OILCOOLERCOMPRESSEDAIR, Tout.Value(GalviNor.Units.Temperature.Unit.Celsius), False)
            mobjController.AddErrorLog(mobjCompressionController.ValidateCompressorStage(ItemName, False))
            ucBaseOilcoolerCompList.ErrorItems = mobjCompressionController.GenerateCompressorInvalidStageList(ItemName, False)
        ElseIf (sender.Equals(ucProposedAftercoolerCompList)) Then
            ' Proposed branches mirror the base ones, with True selecting the proposed case in all
            ' three calls.
            mobjCompressionController.UpdateCompressorStageTout(ItemName, BaseEquipmentType.AFTERCOOLER, Tout.Value(GalviNor.Units.Temperature.Unit.Celsius), True)
            mobjController.AddErrorLog(mobjCompressionController.ValidateCompressorStage(ItemName, True))
            ucProposedAftercoolerCompList.ErrorItems = mobjCompressionController.GenerateCompressorInvalidStageList(ItemName, True)
        ElseIf (sender.Equals(ucProposedIntercoolerCompList)) Then
            mobjCompressionController.UpdateCompressorStageTout(ItemName, BaseEquipmentType.INTERCOOLER, Tout.Value(GalviNor.Units.Temperature.Unit.Celsius), True)
            mobjController.AddErrorLog(mobjCompressionController.ValidateCompressorStage(ItemName, True))
            ucProposedIntercoolerCompList.ErrorItems = mobjCompressionController.GenerateCompressorInvalidStageList(ItemName, True)
        ElseIf (sender.Equals(ucProposedOilcoolerCompList)) Then
            mobjCompressionController.UpdateCompressorStageTout(ItemName, BaseEquipmentType.OILCOOLERCOMPRESSEDAIR, Tout.Value(GalviNor.Units.Temperature.Unit.Celsius), True)
            mobjController.AddErrorLog(mobjCompressionController.ValidateCompressorStage(ItemName, True))
            ucProposedOilcoolerCompList.ErrorItems = mobjCompressionController.GenerateCompressorInvalidStageList(ItemName, True)
        End If

    End Sub

    ''' <summary>
    ''' Opens the heat exchanger definition dialog on the proposed equipment's NTU calculator;
    ''' without proposed equipment the click does nothing.
    ''' </summary>
    Private Sub ShowHxDefinition(ByVal sender As Object, ByVal e As EventArgs)
        If mobjProposedEquip IsNot Nothing Then
            Dim form As New frmHxDefinition(mobjProposedEquip.NTUCalculator)
            ' Subscribed before the dialog opens so that changes made inside it reach
            ' NTUCalculatorChanged while it is still showing.
            AddHandler form.NTUCalculatorChanged, AddressOf NTUCalculatorChanged
            form.ShowDialog()
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' once ShowDialog returns.
            form.Dispose()
        End If

    End Sub
#Region "Internationalisation"
    ''' <summary>
    ''' Reapplies every caption from the language resources using LanguageSelection.DEFAULT, so
    ''' calling it again after a language change relabels the form in place.
    ''' </summary>
    Public Overrides Sub UpdateFormLabels()


        ' The information panels use three header columns: unit, base case and proposed case.
        UcCollapsiblePanel4.HeaderTitle = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.COOLING_SYSEM_INFORMATION, LanguageResources.LanguageSelection.DEFAULT)
        UcCollapsiblePanel4.HeaderCol1 = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.UNIT, LanguageResources.LanguageSelection.DEFAULT)
        UcCollapsiblePanel4.HeaderCol2 = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.BASE_CASE, LanguageResources.LanguageSelection.DEFAULT)
        UcCollapsiblePanel4.HeaderCol3 = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.PROPOSED_CASE, LanguageResources.LanguageSelection.DEFAULT)

        Label12.Text = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.COOLING_TYPE, LanguageResources.LanguageSelection.DEFAULT)
        Label34.Text = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.COOLING_WATER_AIR_TEMP, LanguageResources.LanguageSelection.DEFAULT)

        ' Only columns 2 and 3 are set for the connection panel; column 1 is left as it is.
        UcCollapsiblePanel2.HeaderTitle = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.CONNECTION, LanguageResources.LanguageSelection.DEFAULT)
        UcCollapsiblePanel2.HeaderCol2 = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.BASE_CASE, LanguageResources.LanguageSelection.DEFAULT)
        UcCollapsiblePanel2.HeaderCol3 = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.PROPOSED_CASE, LanguageResources.LanguageSelection.DEFAULT)

        Label15.Text = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.INTERCOOLERS_ASSOCIATED_WITH_THIS_COOLING_SYSTEM, LanguageResources.LanguageSelection.DEFAULT)
        Label16.Text = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.AFTERCOOLERS_ASSOCIATED_WITH_THIS_COOLING_SYSTEM, LanguageResources.LanguageSelection.DEFAULT)
        ' A colon is appended here because this resource string is used without one.
        Label65.Text = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.CENTRALIZED_AFTERCOOLER, LanguageResources.LanguageSelection.DEFAULT) & ":"
        Button2.Text = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.NEW, LanguageResources.LanguageSelection.DEFAULT)
        Button4.Text = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.EDIT_DOTS, LanguageResources.LanguageSelection.DEFAULT)
        Button7.Text = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.DELETE, LanguageResources.LanguageSelection.DEFAULT)
        Label19.Text = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.OIL_COOLERS_ASSOCIATED_WITH_THIS_COOLING_SYSTEM, LanguageResources.LanguageSelection.DEFAULT)
        ' All six compressor lists get the same TOUT caption for their second column; their first
        ' column is labelled further down.
        ucBaseIntercoolerCompList.Header2Caption = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.TOUT, LanguageResources.LanguageSelection.DEFAULT)
        ucBaseAftercoolerCompList.Header2Caption = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.TOUT, LanguageResources.LanguageSelection.DEFAULT)
        ucBaseOilcoolerCompList.Header2Caption = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.TOUT, LanguageResources.LanguageSelection.DEFAULT)
        ucProposedIntercoolerCompList.Header2Caption = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.TOUT, LanguageResources.LanguageSelection.DEFAULT)
        ucProposedAftercoolerCompList.Header2Caption = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.TOUT, LanguageResources.LanguageSelection.DEFAULT)
        ucProposedOilcoolerCompList.Header2Caption = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.TOUT, LanguageResources.LanguageSelection.DEFAULT)

        UcCollapsiblePanel1.HeaderTitle = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.HEAT_RECOVERY_INFORMATION, LanguageResources.LanguageSelection.DEFAULT)
        UcCollapsiblePanel1.HeaderCol1 = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.UNIT, LanguageResources.LanguageSelection.DEFAULT)
        UcCollapsiblePanel1.HeaderCol2 = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.BASE_CASE, LanguageResources.LanguageSelection.DEFAULT)
        UcCollapsiblePanel1.HeaderCol3 = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.PROPOSED_CASE, LanguageResources.LanguageSelection.DEFAULT)

        Label23.Text = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.HEAT_RECOVERY_SMALL, LanguageResources.LanguageSelection.DEFAULT)

        rbBaseDirectHeatRecovery.Text = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.DIRECT, LanguageResources.LanguageSelection.DEFAULT)
        rbBaseIndirectHeatRecovery.Text = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.INDIRECT, LanguageResources.LanguageSelection.DEFAULT)

        rbProposedDirectHeatRecovery.Text = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.DIRECT, LanguageResources.LanguageSelection.DEFAULT)
        rbProposedIndirectHeatRecovery.Text = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.INDIRECT, LanguageResources.LanguageSelection.DEFAULT)

        Label2.Text = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.MINIMUM_TEMP_APPROACH_TMIN, LanguageResources.LanguageSelection.DEFAULT)

        Label13.Text = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.BUILDING_HEATING, LanguageResources.LanguageSelection.DEFAULT)

        Label18.Text = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.COMBUSTION_AIR_SMALL, LanguageResources.LanguageSelection.DEFAULT)

        Label3.Text = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.STREAM_NAME, LanguageResources.LanguageSelection.DEFAULT)

        Label6.Text = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.DEFINE_HX_TO_BE_REUSE, LanguageResources.LanguageSelection.DEFAULT)
        cmdHxDefinition.Text = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.HX_TYPE, LanguageResources.LanguageSelection.DEFAULT)

        ' The two result panels use four columns and the shorter BASE and PROPOSED strings, with a
        ' DIFFERENCE column added.
        PanelHeatRecoveryPotential.HeaderTitle = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.HEAT_RECOVERY_POTENTIAL, LanguageResources.LanguageSelection.DEFAULT)
        PanelHeatRecoveryPotential.HeaderCol1 = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.UNIT, LanguageResources.LanguageSelection.DEFAULT)
        PanelHeatRecoveryPotential.HeaderCol2 = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.BASE, LanguageResources.LanguageSelection.DEFAULT)
        PanelHeatRecoveryPotential.HeaderCol3 = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.PROPOSED, LanguageResources.LanguageSelection.DEFAULT)
        PanelHeatRecoveryPotential.HeaderCol4 = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.DIFFERENCE, LanguageResources.LanguageSelection.DEFAULT)

        PanelHeatRecovery.HeaderTitle = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.HEAT_RECOVERY, LanguageResources.LanguageSelection.DEFAULT)
        PanelHeatRecovery.HeaderCol1 = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.UNIT, LanguageResources.LanguageSelection.DEFAULT)
        PanelHeatRecovery.HeaderCol2 = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.BASE, LanguageResources.LanguageSelection.DEFAULT)
        PanelHeatRecovery.HeaderCol3 = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.PROPOSED, LanguageResources.LanguageSelection.DEFAULT)
        PanelHeatRecovery.HeaderCol4 = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.DIFFERENCE, LanguageResources.LanguageSelection.DEFAULT)

        ' First column of all six compressor lists names the compressor, pairing with the TOUT
        ' column set above.
        ucBaseAftercoolerCompList.Header1Caption = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.COMPRESSOR, LanguageResources.LanguageSelection.DEFAULT)
        ucBaseIntercoolerCompList.Header1Caption = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.COMPRESSOR, LanguageResources.LanguageSelection.DEFAULT)
        ucBaseOilcoolerCompList.Header1Caption = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.COMPRESSOR, LanguageResources.LanguageSelection.DEFAULT)
        ucProposedAftercoolerCompList.Header1Caption = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.COMPRESSOR, LanguageResources.LanguageSelection.DEFAULT)
        ucProposedIntercoolerCompList.Header1Caption = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.COMPRESSOR, LanguageResources.LanguageSelection.DEFAULT)
        ucProposedOilcoolerCompList.Header1Caption = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.COMPRESSOR, LanguageResources.LanguageSelection.DEFAULT)

    End Sub
#End Region

#Region "HelpProvider"
    ''' <summary>
    ''' Each input panel gets a Topic navigator and a keyword for F1 help through HelpProvider1, and
    ''' the same keyword is stored in the Tag of its help button so ShowHelp can open that topic on
    ''' click. The help file path is taken from the main controller.
    ''' </summary>
    Public Overrides Sub UpdateHelpInfo()
        HelpProvider1.HelpNamespace = mobjController.MainController.GetHelpFilePath()

        HelpProvider1.SetHelpNavigator(Me.PanelCoolingType, HelpNavigator.Topic)
        ' The keyword string is read twice per panel, once for the HelpProvider and once for the
        ' button Tag, so both always point to the same topic.
        HelpProvider1.SetHelpKeyword(Me.PanelCoolingType, LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.HELP_COOLING_TYPE, LanguageResources.LanguageSelection.DEFAULT))

        Me.cmdHelpCoolingType.Tag = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.HELP_COOLING_TYPE, LanguageResources.LanguageSelection.DEFAULT)

        HelpProvider1.SetHelpNavigator(Me.PanelCoolingWaterAirTemperature, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.PanelCoolingWaterAirTemperature, LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.HELP_COOLING_WATER_AIR_TEMPERATURE, LanguageResources.LanguageSelection.DEFAULT))
        Me.cmdHelpCoolingWaterAirTemperature.Tag = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.HELP_COOLING_WATER_AIR_TEMPERATURE, LanguageResources.LanguageSelection.DEFAULT)

        HelpProvider1.SetHelpNavigator(Me.PanelHeatRecoveryInput, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.PanelHeatRecoveryInput, LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.HELP_HEAT_RECOVERY, LanguageResources.LanguageSelection.DEFAULT))
        Me.cmdHelpHeatRecovery.Tag = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.HELP_HEAT_RECOVERY, LanguageResources.LanguageSelection.DEFAULT)

        HelpProvider1.SetHelpNavigator(Me.PanelDTMin, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.PanelDTMin, LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.HELP_MINIMUM_TEMPERATURE_APPROACH, LanguageResources.LanguageSelection.DEFAULT))
        Me.cmdHelpDTmin.Tag = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.HELP_MINIMUM_TEMPERATURE_APPROACH, LanguageResources.LanguageSelection.DEFAULT)

        HelpProvider1.SetHelpNavigator(Me.PanelBuildingHeating, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.PanelBuildingHeating, LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.HELP_BUILDING_HEATING, LanguageResources.LanguageSelection.DEFAULT))
        Me.cmdHelpBuildingHeating.Tag = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.HELP_BUILDING_HEATING, LanguageResources.LanguageSelection.DEFAULT)

        HelpProvider1.SetHelpNavigator(Me.PanelCombustionAir, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.PanelCombustionAir, LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.HELP_COMBUSTION_AIR, LanguageResources.LanguageSelection.DEFAULT))
        Me.cmdHelpCombustionAir.Tag = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.HELP_COMBUSTION_AIR, LanguageResources.LanguageSelection.DEFAULT)

        HelpProvider1.SetHelpNavigator(Me.PanelStreamName, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.PanelStreamName, LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.HELP_STREAM_NAME, LanguageResources.LanguageSelection.DEFAULT))
        Me.cmdHelpStreamName.Tag = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.HELP_STREAM_NAME, LanguageResources.LanguageSelection.DEFAULT)

        ' Panel18, Panel3, Panel4 and Panel5 follow the same pattern as the named panels above,
        ' each paired with its own help button.
        HelpProvider1.SetHelpNavigator(Me.Panel18, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.Panel18, LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.HELP_USE_BASE_CASE_HEAT_EXCHANGER, LanguageResources.LanguageSelection.DEFAULT))
        Me.cmdHelpDefineHxToBeReuse.Tag = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.HELP_USE_BASE_CASE_HEAT_EXCHANGER, LanguageResources.LanguageSelection.DEFAULT)

        HelpProvider1.SetHelpNavigator(Me.Panel3, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.Panel3, LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.HELP_INTERCOOLER_ASSOCIATED_WITH_THIS_COOLING_SYSTEM, LanguageResources.LanguageSelection.DEFAULT))
        Me.cmdHelpIntercoolerAssociatedToCoolingSystem.Tag = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.HELP_INTERCOOLER_ASSOCIATED_WITH_THIS_COOLING_SYSTEM, LanguageResources.LanguageSelection.DEFAULT)

        HelpProvider1.SetHelpNavigator(Me.Panel4, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.Panel4, LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.HELP_AFTERCOOLER_ASSOCIATED_WITH_THIS_COOLING_SYSTEM, LanguageResources.LanguageSelection.DEFAULT))
        Me.cmdHelpAftercoolerAssociatedToCoolingSystem.Tag = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.HELP_AFTERCOOLER_ASSOCIATED_WITH_THIS_COOLING_SYSTEM, LanguageResources.LanguageSelection.DEFAULT)

        HelpProvider1.SetHelpNavigator(Me.Panel5, HelpNavigator.Topic)
        HelpProvider1.SetHelpKeyword(Me.Panel5, LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.HELP_OILCOOLER_ASSOCIATED_WITH_THIS_COOLING_SYSTEM, LanguageResources.LanguageSelection.DEFAULT))
        Me.cmdHelpOilCoolerAssociatedToCoolingSystem.Tag = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.HELP_OILCOOLER_ASSOCIATED_WITH_THIS_COOLING_SYSTEM, LanguageResources.LanguageSelection.DEFAULT)


        ' The two result panels get only a Tag and no HelpProvider keyword, so their help is
        ' reached only through ShowHelp.
        Me.PanelHeatRecoveryPotential.Tag = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.HELP_COOLING_SYSTEM_HEAT_RECOVERY_POTENTIAL, LanguageResources.LanguageSelection.DEFAULT)
        Me.PanelHeatRecovery.Tag = LanguageResources.ResourcesUtil.GetString(LanguageResources.ResourcesString.HELP_COOLING_SYSTEM_HEAT_RECOVERY, LanguageResources.LanguageSelection.DEFAULT)


    End Sub

    ''' <summary>
    ''' Reads the help topic from the Tag of the clicked PictureBox or collapsible panel. Any other
    ''' sender type leaves helpTag empty and no help is shown. The help file path is read again on
    ''' each call rather than cached.
    ''' </summary>
    Public Overrides Sub ShowHelp(ByVal sender As Object, ByVal e As EventArgs)
        Dim helpTag As String = ""
        Dim helpFilename As String = ""

        If TypeOf sender Is PictureBox Then
            Dim helpButton As PictureBox = CType(sender, PictureBox)
            ' Exits before ToString would be called on a missing Tag, as happens for a button that
            ' UpdateHelpInfo has not tagged.
            If helpButton.Tag Is Nothing Then
                Exit Sub
            End If
            helpTag = helpButton.Tag.ToString()
        ElseIf TypeOf sender Is CustomControl.ucCollapsiblePanel Then
            Dim helpPanel As CustomControl.ucCollapsiblePanel = CType(sender, CustomControl.ucCollapsiblePanel)
            If helpPanel.Tag Is Nothing Then
                Exit Sub
            End If
            helpTag = helpPanel.Tag.ToString()
        End If

        ' An empty topic, for example from a sender of another type, skips the call, so
        ' Help.ShowHelp is never given an empty keyword.
        If Not Util.IsNullOrEmptyString(helpTag) Then
            helpFilename = mobjController.MainController.GetHelpFilePath()
            ' Opens the topic in the help file with this form as the parent window.
            Help.ShowHelp(Me, helpFilename, HelpNavigator.Topic, helpTag)
        End If

    End Sub


#End Region


#Region "Menu Copy"

    ''' <summary>
    ''' Passes this form's Name to the controller with False as the second argument; the copying
    ''' itself is done by the controller.
    ''' </summary>
    Private Sub CopyBaseToProposed_Click()

        mobjController.CopyEquipmentBaseToProposed(Me.Name, False)

    End Sub

    ''' <summary>
    ''' Opposite direction of the handler above, with the same arguments.
    ''' </summary>
    Private Sub CopyProposedToBase_Click()

        mobjController.CopyEquipmentProposedToBase(Me.Name, False)

    End Sub

    ''' <summary>
    ''' Only the base side is redrawn when base equipment changes; the proposed side is left as it
    ''' is.
    ''' </summary>
    Private Sub OnBaseEquipmentChanged(sender As Object, e As EquipmentChangedEventArgs)
        RefreshBaseEquipment()
    End Sub

    ''' <summary>
    ''' Counterpart of the base handler: only the proposed side is redrawn.
    ''' </summary>
    Private Sub OnProposedEquipmentChanged(sender As Object, e As EquipmentChangedEventArgs)
        RefreshProposedEquipment()
    End Sub


#End Region


End Class
End Namespace
