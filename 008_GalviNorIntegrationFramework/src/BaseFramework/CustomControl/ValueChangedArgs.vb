' Carries a string value and an integer index as the data of a value-change event.
Namespace BaseFramework.CustomControl
Public Class ValueChangedArgs
    Inherits EventArgs
    Public Property Value As String

    Public Property Index As Integer
    Public Sub New(ByVal value As String, ByVal index As Integer)
        Me.Value = value
        Me.Index = index
    End Sub
End Class
End Namespace
