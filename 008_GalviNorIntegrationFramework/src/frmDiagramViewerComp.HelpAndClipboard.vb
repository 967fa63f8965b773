' Adds three kinds of helper to the compressor diagram viewer form. It can copy an image of the
' whole form to the clipboard, and it can forward help requests to mobjFormCompressor. It also
' fills the help buttons' Tag properties with localized text looked up by resource id, and
' switches the form's cursor between the hand and default pointers. The help text lives in each
' button's Tag and is refreshed only when UpdateHelpInfo is called.
Imports GalviNor.Integration.LanguageResources

Partial Public Class frmDiagramViewerComp
    Inherits System.Windows.Forms.Form

    Private Sub CopyImageToClipboard()
        ' Width and Height are the outer size of the form, so the capture spans the whole window
        ' rather than only the client area. Using disposes the bitmap once SetImage has been
        ' called.
        Using bmpScreenshot As New Bitmap(Me.Width, Me.Height)
        Me.DrawToBitmap(bmpScreenshot, New Rectangle(0, 0, bmpScreenshot.Width, bmpScreenshot.Height))
        Clipboard.SetImage(bmpScreenshot)
        End Using
    End Sub

    ''' <summary>
    ''' Passes the original sender and event args through unchanged, so the compressor form receives
    ''' the button that raised the request.
    ''' </summary>
    Private Sub ShowHelp(sender As Object, e As EventArgs)
        mobjFormCompressor.ShowHelp(sender, e)
    End Sub

    ''' <summary>
    ''' Each button's Tag gets the string for its resource id. Calling this again reloads every Tag
    ''' from ResourcesUtil, so new buttons must be added here to receive text.
    ''' </summary>
    Public Sub UpdateHelpInfo()
        cmdHelpProposedBaseOnBaseCase.Tag = ResourcesUtil.GetString(STR_HELP_PROPOSED_CASE_FOR_SAME_COMPRESSED_AIR_SYSTEM_WITH_DIFFERENT_OPERATING_CONDITIONS)
        cmdHelpCompressorType.Tag = ResourcesUtil.GetString(STR_HELP_COMPRESSOR_TYPE)
        cmdHelpNumberOfStages.Tag = ResourcesUtil.GetString(STR_HELP_NUMBER_OF_STAGES)
        cmdHelpGasType.Tag = ResourcesUtil.GetString(STR_HELP_GAS_TYPE)
        cmdHelpMolecularWeight.Tag = ResourcesUtil.GetString(STR_HELP_MOLECULAR_WEIGHT)
        cmdHelpSpecificHeatRatio.Tag = ResourcesUtil.GetString(STR_HELP_SPECIFIC_HEAT_RATIO)
        cmdHelpCompressibilityFactor.Tag = ResourcesUtil.GetString(STR_HELP_COMPRESSIBILITY_FACTOR)
        cmdHelpCalculationMethodBasedOn.Tag = ResourcesUtil.GetString(STR_HELP_CALCULATION_METHOD_BASED_ON)
        cmdHelpCompressorCapacity.Tag = ResourcesUtil.GetString(STR_HELP_COMPRESSOR_CAPACITY)
        cmdHelpMotorSize.Tag = ResourcesUtil.GetString(STR_HELP_MOTOR_SIZE)
        cmdHelpMotorEfficiency.Tag = ResourcesUtil.GetString(STR_HELP_MOTOR_EFFICIENCY)
        cmdHelpModulationStrategy.Tag = ResourcesUtil.GetString(STR_HELP_MODULATION_STRATEGY)
        cmdHelpPolytropicEfficiencyAtFullLoad.Tag = ResourcesUtil.GetString(STR_HELP_POLYTROPIC_EFFICIENCY_AT_FULL_LOAD)
        cmdHelpOperatingHoursPerPeriod.Tag = ResourcesUtil.GetString(STR_HELP_OPERATING_HOURS)
        cmdHelpAverageLoadDuringOperation.Tag = ResourcesUtil.GetString(STR_HELP_AVERAGE_LOAD_DURING_OPERATION)
        cmdHelpPercentageTimeStop.Tag = ResourcesUtil.GetString(STR_HELP_PERCENTAGE_TIME_STOP)
        cmdHelpCompressorInletPressure.Tag = ResourcesUtil.GetString(STR_HELP_COMPRESSOR_INLET_PRESSURE)
        cmdHelpCompressorDischargePressure.Tag = ResourcesUtil.GetString(STR_HELP_COMPRESSOR_DISCHARGE_PRESSURE)
        cmdHelpAmbientAirGasTemperature.Tag = ResourcesUtil.GetString(STR_HELP_COMPRESSOR_INLET_TEMPERATURE)
        cmdHelpAverageAirGasLeakPourc.Tag = ResourcesUtil.GetString(STR_HELP_AVERAGE_LEAK_POURC)
        cmdHelpUnregulatedAirGasUsage.Tag = ResourcesUtil.GetString(STR_HELP_UNREGULATED_GAS_USAGE)
        cmdHelpAirGasUsageReduction.Tag = ResourcesUtil.GetString(STR_HELP_REGULATED_GAS_USAGE_REDUCTION)
        cmdHelpUnregulatedAirGasUsageReduction.Tag = ResourcesUtil.GetString(STR_HELP_UNREGULATED_GAS_USAGE_REDUCTION)
        cmdHelpLeakReductionRelativeToBaseCase.Tag = ResourcesUtil.GetString(STR_HELP_LEAK_REDUCTION_RELATIVE_TO_BASE_CASE)
        cmdHelpPressureDropInIntercoolers.Tag = ResourcesUtil.GetString(STR_HELP_PRESSURE_DROP_IN_INTERCOOLER)
        cmdHelpPressureDropInInletFilter.Tag = ResourcesUtil.GetString(STR_HELP_PRESSURE_DROP_IN_INLET_FILTER)
        cmdHelpMechanicalLosses.Tag = ResourcesUtil.GetString(STR_HELP_MECHANICAL_LOSSES)
        cmdHelpOilReturnTemperature.Tag = ResourcesUtil.GetString(STR_HELP_OIL_RETURN_TEMPERATURE)
    End Sub

    ''' <summary>
    ''' Sets the cursor on the whole form rather than on the sender. ShowDefaultCursor below
    ''' restores the normal pointer.
    ''' </summary>
    Private Sub ShowHandCursor(sender As Object, e As EventArgs)
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub ShowDefaultCursor(sender As Object, e As EventArgs)
        Me.Cursor = Cursors.Default
    End Sub
End Class
