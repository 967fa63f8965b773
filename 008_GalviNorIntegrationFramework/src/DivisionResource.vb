''' <summary>
''' Declares the class only; it has no members of its own.
''' </summary>
Public Class DivisionResource

End Class
