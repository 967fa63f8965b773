''' <summary>
''' A node of SerializableLinkedList: its value and the links to its neighbours, which the list sets.
''' </summary>
<Serializable()> _
Public Class LinkedListNode(Of T)
    Public Property [Next] As LinkedListNode(Of T)
    Public Property Previous As LinkedListNode(Of T)
    Public Property Value As T

    Public Sub New()
    End Sub

    Public Sub New(ByVal value As T)
        Me.Value = value
    End Sub
End Class
