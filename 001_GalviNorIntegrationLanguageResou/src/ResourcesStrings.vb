''' <summary>
''' Keys of the texts that the retrofit options table looks up as dynamic resources
''' ({DynamicResource {x:Static res:ResourcesStrings.Str_TitleName}}). Each key is the name of its
''' string in the string tables; the first use puts the texts in the resources of the application,
''' where the lookup finds them.
''' </summary>
Public NotInheritable Class ResourcesStrings

    ''' <summary>
    ''' Each field holds its own key rather than the text: AddText stores the text in the
    ''' application resources under that key and returns the key, so x:Static gives the
    ''' DynamicResource lookup a key it can find. These initializers run in this order, once, when
    ''' the class is first used.
    ''' </summary>
    Public Shared ReadOnly Str_BtnCopyToClipboard As String = AddText("Str_BtnCopyToClipboard")
    Public Shared ReadOnly Str_BtnSelectAll As String = AddText("Str_BtnSelectAll")
    Public Shared ReadOnly Str_BtnSelectNone As String = AddText("Str_BtnSelectNone")
    Public Shared ReadOnly Str_ExportGridToImage As String = AddText("Str_ExportGridToImage")
    Public Shared ReadOnly Str_Label_Additional_area As String = AddText("Str_Label_Additional_area")
    Public Shared ReadOnly Str_Label_Cold_Utility As String = AddText("Str_Label_Cold_Utility")
    Public Shared ReadOnly Str_Label_Cold_utility_cost_savings As String = AddText("Str_Label_Cold_utility_cost_savings")
    Public Shared ReadOnly Str_Label_Cross_pinch As String = AddText("Str_Label_Cross_pinch")
    Public Shared ReadOnly Str_Label_Heat_exchanger_network As String = AddText("Str_Label_Heat_exchanger_network")
    Public Shared ReadOnly Str_Label_Hot_Utility As String = AddText("Str_Label_Hot_Utility")
    Public Shared ReadOnly Str_Label_Plot_composite_curve As String = AddText("Str_Label_Plot_composite_curve")
    Public Shared ReadOnly Str_Label_Utility_cost As String = AddText("Str_Label_Utility_cost")
    Public Shared ReadOnly Str_Label_Utility_cost_savings As String = AddText("Str_Label_Utility_cost_savings")
    Public Shared ReadOnly Str_StarDefinition As String = AddText("Str_StarDefinition")
    Public Shared ReadOnly Str_TTAdditionalArea As String = AddText("Str_TTAdditionalArea")
    Public Shared ReadOnly Str_TTCapitalInstallationCost As String = AddText("Str_TTCapitalInstallationCost")
    ''' <summary>
    ''' The string passed here serves as both the key in the string tables and the resource key, so
    ''' it must match the key in the string tables.
    ''' </summary>
    Public Shared ReadOnly Str_TTCloseWindow As String = AddText("Str_TTCloseWindow")
    Public Shared ReadOnly Str_TTColdUtilityLoad As String = AddText("Str_TTColdUtilityLoad")
    Public Shared ReadOnly Str_TTColdUtilitySavings As String = AddText("Str_TTColdUtilitySavings")
    Public Shared ReadOnly Str_TTHotUtilityLoad As String = AddText("Str_TTHotUtilityLoad")
    Public Shared ReadOnly Str_TTHotUtilitySavings As String = AddText("Str_TTHotUtilitySavings")
    Public Shared ReadOnly Str_TTModifiedUnits As String = AddText("Str_TTModifiedUnits")
    Public Shared ReadOnly Str_TTNewUnits As String = AddText("Str_TTNewUnits")
    Public Shared ReadOnly Str_TTPaybackPeriod As String = AddText("Str_TTPaybackPeriod")
    Public Shared ReadOnly Str_TTSelectAll As String = AddText("Str_TTSelectAll")
    Public Shared ReadOnly Str_TTSelectNone As String = AddText("Str_TTSelectNone")
    Public Shared ReadOnly Str_TTSettings As String = AddText("Str_TTSettings")
    Public Shared ReadOnly Str_TTTotalArea As String = AddText("Str_TTTotalArea")
    Public Shared ReadOnly Str_TTTotalUnits As String = AddText("Str_TTTotalUnits")
    Public Shared ReadOnly Str_TTUtilityCost As String = AddText("Str_TTUtilityCost")
    Public Shared ReadOnly Str_TitleName As String = AddText("Str_TitleName")
    Public Shared ReadOnly Str_TitlePlotCompositeCurveHelp As String = AddText("Str_TitlePlotCompositeCurveHelp")
    Public Shared ReadOnly Str_TotalAnnualCost As String = AddText("Str_TotalAnnualCost")

    ''' <summary>
    ''' When there is no current Application, as when the class is used outside a running WPF
    ''' application, nothing is stored, but the key is still returned.
    ''' </summary>
    Private Shared Function AddText(key As String) As String
        Dim app As System.Windows.Application = System.Windows.Application.Current
        If app IsNot Nothing Then
            ' The indexer adds the entry or replaces one with the same key. This code reads the
            ' text and writes each entry only once, in the language current when the class was
            ' first used.
            app.Resources(key) = GetStringByKey(key)
        End If
        ' The key comes back unchanged whether or not a resource was stored, so the field value
        ' never depends on the text.
        Return key
    End Function

End Class
