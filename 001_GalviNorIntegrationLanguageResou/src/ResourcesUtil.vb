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
    currLanguage = 0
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
        ' For example, 99601 reads key "STR_99601"; a missing key yields Nothing.
        Return GetStringByKey("STR_" & StringID.ToString, LangueID)

    End Function

    ''' <summary>
    ''' Reads the string kept under Key in the table of the language; a missing key yields Nothing.
    ''' </summary>
    Friend Function GetStringByKey(Key As String, Optional LangueID As LanguageSelection = 0) As String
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

        Return rm.GetString(Key)

    End Function

    ''' <summary>
    ''' A named string with a number reads "STR_" and its number; one without (a negative value)
    ''' reads the key of its own name, for example "NEW_DOTS".
    ''' </summary>
    Public Function GetString(StringID As ResourcesString, Optional LangueID As LanguageSelection = 0) As String
        If StringID > 0 Then
            Return GetString(CInt(StringID), LangueID)
        End If
        Return GetStringByKey(StringID.ToString(), LangueID)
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
