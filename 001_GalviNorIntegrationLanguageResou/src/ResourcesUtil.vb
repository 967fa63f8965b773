Imports System.Reflection
Imports System.Resources

Public Enum LanguageSelection
    English = 1
    Francais = 2
    ' Other names the callers give the two languages.
    EN = 1
    LanguageEnglish = 1
    French = 2
    FR = 2
    LanguageFrench = 2
    ' The names the callers give to "the current language": GetString keeps the current
    ' language for 0.
    Current = 0
    [Default] = 0
    CurrentLanguage = 0
    DefaultLanguage = 0
    Default_Language = 0
    Primary = 0
    Dynamic = 0
    Active = 0
    System = 0
    Selected = 0
    IDIOM = 0
    Base = 0
    CurrentUICultureName = 0
    Userselection = 0
End Enum
Public Module ResourcesUtil

    ''' <summary>
    ''' The word a copied equipment's name ends with ("name - Copy")
    ''' </summary>
    Public Const STR_COPY As Integer = 14162

    Private _CurrentLanguage As LanguageSelection = LanguageSelection.Francais

    Public Function GetLanguage() As LanguageSelection
        Return _CurrentLanguage
    End Function
    Public Function GetString(StringID As Integer, Optional LangueID As LanguageSelection = 0) _
    As String
        Dim rm As ResourceManager = Nothing
        Dim Lang As Integer = _CurrentLanguage
        ' Zero, the default, or a negative value keeps the current language.
        If LangueID > 0 Then
            Lang = LangueID
        End If
        Select Case Lang
            Case LanguageSelection.English
                rm = LanguageResources.English.ResourceManager
            Case LanguageSelection.Francais
                rm = LanguageResources.Francais.ResourceManager
            Case Else
                rm = LanguageResources.English.ResourceManager
                ' An unknown language also switches the stored language to English, so later calls
                ' without a language use English too.
                SetLanguage(LanguageSelection.English)
        End Select

        ' For example, 99601 reads key "STR_99601"; a missing key yields Nothing.
        Return rm.GetString("STR_" & StringID.ToString)

    End Function

    Public Function GetString(StringID As Integer, ParamArray Replacements() As String) As String
        Dim text As String
        text = GetString(StringID)
        ' Replacements fill {0}, {1} and so on in order; Nothing text makes String.Format throw.
        Return String.Format(text, Replacements)

    End Function

    Public Function GetString(StringID As String) As String
        Return StringID
    End Function

    Public Function GetString(StringID As String, ParamArray Replacements() As String) As String
        Dim text As String
        text = StringID
        Return String.Format(text, Replacements)
    End Function

    Public Sub SetLanguage(language As LanguageSelection)
        _CurrentLanguage = language
    End Sub

End Module
