''' <summary>
''' Keeps the library's current language in a module field, French until SetLanguage changes it, and
''' resolves numbered text through the matching resource class. GetString picks the stored or passed
''' language, sets that resource class's culture on first use, and looks up the key built from the
''' number.
''' </summary>
Public Module Language
    Private _CurrentLanguage As LanguageSelection = LanguageSelection.Francais

    Public Function GetLanguage() As LanguageSelection
        Return _CurrentLanguage
    End Function
    Friend Function GetString(StringID As Integer, Optional LangueID As LanguageSelection = Nothing) As String
        Dim objRM As Resources.ResourceManager = Nothing
        Dim objCurrentLanguage As Integer = _CurrentLanguage
        ' An omitted LangueID is the enum's zero value, so only a positive value overrides the
        ' stored language.
        If LangueID > 0 Then
            objCurrentLanguage = LangueID
        End If

        Select Case objCurrentLanguage
            Case LanguageSelection.English
                objRM = English.ResourceManager
                If English.Culture Is Nothing Then English.Culture = Globalization.CultureInfo.GetCultureInfo("en")

            Case LanguageSelection.Francais
                objRM = Francais.ResourceManager
                If Francais.Culture Is Nothing Then Francais.Culture = Globalization.CultureInfo.GetCultureInfo("fr")

            Case Else   'Par défaut Anglais
                objRM = English.ResourceManager
                ' An unknown language falls back to English and also switches the stored language,
                ' so later calls use English too.
                SetLanguage(LanguageSelection.English)
        End Select

        Return objRM.GetString("STR_" & StringID.ToString)
    End Function
    Friend Function GetString(value As String) As String
        ''do not remove string 
        Return value
    End Function

    ''' <summary>
    ''' Changes the language of the library
    ''' </summary>
    ''' <param name="language">language to use</param>
    ''' <remarks></remarks>
    Public Sub SetLanguage(language As LanguageSelection)

        _CurrentLanguage = language

    End Sub

End Module
