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

    Public Sub New(ByVal Copy As CustomList(Of T))
        Me.New()
        For Each element In Copy
            ' ICloneable items are cloned, other items go into the copy as they are.
            If TypeOf element Is ICloneable Then
                Me.Add(DirectCast(DirectCast(element, ICloneable).Clone, T))
            Else
                Me.Add(element)
            End If
        Next
    End Sub

    Public Overridable Function Clone() As Object Implements System.ICloneable.Clone
        Return New CustomList(Of T)(Me)
    End Function

    Public Overrides Function Equals(obj As Object) As Boolean
        If Not TypeOf obj Is CustomList(Of T) Then
            Return False
        End If
        Dim other As CustomList(Of T) = DirectCast(obj, CustomList(Of T))
        ' Equal when the items are equal one by one, in the same order.
        If Not Me.Count.Equals(other.Count) Then
            Return False
        End If
        For index = 0 To Me.Count - 1
            If Not Object.Equals(Me(index), other(index)) Then
                Return False
            End If
        Next
        Return True
    End Function

    Public Overrides Function GetHashCode() As Integer
        Dim HashCode As Integer = 0
        For Each element In Me
            If element IsNot Nothing Then
                HashCode = HashCode Xor element.GetHashCode()
            End If
        Next
        Return HashCode
    End Function

End Class
