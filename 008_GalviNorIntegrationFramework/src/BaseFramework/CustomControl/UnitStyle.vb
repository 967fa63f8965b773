Namespace BaseFramework.CustomControl

    ''' <summary>
    ''' How a result line shows its unit: a button that opens the unit list, or a plain label.
    ''' </summary>
    Public Enum UnitStyle
        Button = 1
        Label = 2
    End Enum

End Namespace
