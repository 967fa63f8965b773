Imports System.Collections.ObjectModel

''' <summary>
''' An observable collection that the owners copy with their own copies, compare by content and
''' dispose with themselves.
''' </summary>
<Serializable()> _
Public Class CustomObservableCollection(Of T)
    Inherits ObservableCollection(Of T)
    Implements ICloneable, IDisposable

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Copy As CustomObservableCollection(Of T))
        Me.New()
        For Each element In Copy
            Me.Add(CopyOf(element))
        Next
    End Sub

    ''' <summary>
    ''' Adds the items in order, each raising its own Add.
    ''' </summary>
    Public Sub AddRange(ByVal elements As IEnumerable(Of T))
        For Each element In elements
            Me.Add(element)
        Next
    End Sub

    Public Overridable Function Clone() As Object Implements System.ICloneable.Clone
        Return New CustomObservableCollection(Of T)(Me)
    End Function

    Public Overrides Function Equals(obj As Object) As Boolean
        If Not TypeOf obj Is CustomObservableCollection(Of T) Then
            Return False
        End If
        Return SameItems(Me, DirectCast(obj, CustomObservableCollection(Of T)))
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return ItemsHashCode(Me)
    End Function

    ''' <summary>
    ''' The collection holds no resource and listens to nothing, so there is nothing to release;
    ''' the items are left to their owners, which dispose them themselves.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        GC.SuppressFinalize(Me)
    End Sub

End Class
