''' <summary>
''' Numbering starts at 1, so 0 is not a named language.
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

End Enum
