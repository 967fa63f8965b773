''' <summary>
''' Declares the class only; no members, fields or behaviour appear here.
''' </summary>
Public Class UnitComboboxStyle

End Class
