' Checks that the help file path follows the language: French gives a path ending in
' IHRToolFR.chm, and English one ending in IHRTool.chm.
Imports GalviNor.Integration
Imports GalviNor.Integration.LanguageResources

Public Class WindowHelpTests

    <Fact>
    Public Sub HelpFileFollowsTheLanguageChosen()
        Dim objController As New MainController()
        Dim enumBefore As LanguageSelection = objController.Language
        Dim strFrench As String
        Dim strEnglish As String
        Try
            objController.Language = LanguageSelection.French
            strFrench = objController.GetHelpFilePath()
            objController.Language = LanguageSelection.English
            strEnglish = objController.GetHelpFilePath()
        Finally
            ' Restored in Finally, so an exception from GetHelpFilePath still leaves the
            ' controller's language as it was.
            objController.Language = enumBefore
        End Try

        Assert.EndsWith("IHRToolFR.chm", strFrench)
        Assert.EndsWith("IHRTool.chm", strEnglish)
    End Sub

End Class
