' The enum stands inside the Language module so that files importing both GalviNor.Units and
' GalviNor.Integration.LanguageResources read LanguageSelection unqualified as the one of
' LanguageResources (same names, same values), while GalviNor.Units.LanguageSelection still names this one.
Partial Public Module Language
''' <summary>
''' Numbering starts at 1; 0 keeps the current language.
''' </summary>
Public Enum LanguageSelection

    ''' <summary>
    ''' Self-explainatory
    ''' </summary>
    English = 1

    ''' <summary>
    ''' Self-explainatory
    ''' </summary>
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
End Module
