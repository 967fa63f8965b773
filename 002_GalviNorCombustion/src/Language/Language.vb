Imports GalviNor.Units

Namespace Language
''' <summary>
''' Turns numeric string ids into English or French text for the current language.
''' </summary>
Friend Module Language
    ''' <summary>
    ''' Get Current Language
    ''' </summary>
    '''  <completionlist cref="GalviNor.Units"></completionlist>
    Function GetLanguage() As LanguageSelection
        Return GalviNor.Units.Language.GetLanguage()
    End Function

    ''' <summary>
    ''' Get String with the defined language
    ''' </summary>
    '''  <completionlist cref="GalviNor.Units"></completionlist>
    Friend Function GetString(ByVal stringId As Integer) As String
        Return GetString(stringId, 0)
    End Function

    Friend Function GetString(ByVal stringId As Integer, ByVal LangueID As LanguageSelection) As String
        Dim resourcemanager As System.Resources.ResourceManager = Nothing
        ' The language is read from the setting held by GalviNor.Units.
        Select Case GetLanguage()
            Case LanguageSelection.English
                resourcemanager = English.ResourceManager
                If English.Culture Is Nothing Then English.Culture = System.Globalization.CultureInfo.GetCultureInfo("en")
            Case LanguageSelection.Francais
                resourcemanager = Francais.ResourceManager
                If Francais.Culture Is Nothing Then Francais.Culture = System.Globalization.CultureInfo.GetCultureInfo("fr")
            Case Else
                resourcemanager = English.ResourceManager
                ' Any other value falls back to English and stores English, so later calls take
                ' the English branch.
                SetLanguage(LanguageSelection.English)
        End Select
        ' The key is "STR_" plus the id: 12003 gives "STR_12003".
        Dim retString As String = resourcemanager.GetString("STR_" + stringId.ToString())
        ' An id with no entry throws instead of returning Nothing.
        If retString Is Nothing Then
            Throw New InvalidOperationException("Translation failed for stringid : " & stringId)
        End If
        Return retString
    End Function

    ''' <summary>
    ''' Changes the language used for GetString().
    ''' </summary>
    ''' <param name="language"></param>
    '''  <completionlist cref="GalviNor.Units"></completionlist>
    Friend Sub SetLanguage(ByVal language As LanguageSelection)
        GalviNor.Units.Language.SetLanguage(language)
    End Sub

End Module
End Namespace
