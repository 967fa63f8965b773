Namespace HeatExchange.PinchII.Model

    ''' <summary>
    ''' A list that clones itself and compares item by item (diagnosis filter, pinching exchangers,
    ''' retrofit options).
    ''' </summary>
    Public Class CustomList(Of T)
        Inherits List(Of T)
        Implements ICloneable

        Public Sub New()
        End Sub

        Public Sub New(ByVal items As IEnumerable(Of T))
            MyBase.New(items)
        End Sub

        Public Function Clone() As Object Implements ICloneable.Clone
            Return New CustomList(Of T)(Me)
        End Function

        Public Overrides Function Equals(ByVal other As Object) As Boolean
            Dim otherList As IEnumerable(Of T) = TryCast(other, IEnumerable(Of T))
            If otherList Is Nothing Then Return False
            Return Me.SequenceEqual(otherList)
        End Function

        Public Overrides Function GetHashCode() As Integer
            Dim code As Integer = 0
            For Each item As T In Me
                If item IsNot Nothing Then code = code Xor item.GetHashCode()
            Next
            Return code
        End Function

    End Class

End Namespace
