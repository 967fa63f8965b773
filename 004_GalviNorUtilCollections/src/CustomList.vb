''' <summary>
''' A list that the owners copy with their own copies and compare by content.
''' </summary>
<Serializable()> _
Public Class CustomList(Of T)
    Inherits List(Of T)
    Implements ICloneable

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Each element of Copy goes through CopyOf before it is added, and the elements keep Copy's
    ''' order.
    ''' </summary>
    Public Sub New(ByVal Copy As CustomList(Of T))
        Me.New()
        For Each element In Copy
            Me.Add(CopyOf(element))
        Next
    End Sub

    Public Overridable Function Clone() As Object Implements System.ICloneable.Clone
        Return New CustomList(Of T)(Me)
    End Function

    ''' <summary>
    ''' Any object that is not a CustomList(Of T), including Nothing, compares unequal; otherwise
    ''' SameItems decides.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        If Not TypeOf obj Is CustomList(Of T) Then
            Return False
        End If
        Return SameItems(Me, DirectCast(obj, CustomList(Of T)))
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return ItemsHashCode(Me)
    End Function

End Class
