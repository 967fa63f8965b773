Imports System.Collections.Specialized
Imports System.Reflection
Imports System.Runtime.CompilerServices

Namespace HeatExchange.PinchII.Model
''' <summary>
''' Custom Notify collection changed event Argument 
''' </summary>
''' <remarks></remarks>
Public Class CustomNotifyCollectionChangedEventArgs
    Inherits NotifyCollectionChangedEventArgs

    Private Const PROPERTY_NEW_ITEMS As String = "_newItems"
    Private Const PROPERTY_OLD_ITEM As String = "_oldItems"

    Public Property ItemPropertyName As String

    Public Sub New(action As NotifyCollectionChangedAction)
        MyBase.New(action)
    End Sub

    Public Sub New(action As NotifyCollectionChangedAction, changedItem As Object)
        MyBase.New(action, changedItem)
    End Sub

    ''' <summary>
    '''  initializes a new instance of the System.Collections.Specialized.NotifyCollectionChangedEventArgs
    ''' </summary>
    ''' <param name="action"></param>
    ''' <param name="changedItem">The item that is changed in the collection.</param>
    ''' <param name="itemPropertyName">Property of the item that is changed</param>
    ''' <remarks></remarks>
    Public Sub New(action As NotifyCollectionChangedAction, changedItem As Object, itemPropertyName As String)
        MyBase.New(action, If(action = NotifyCollectionChangedAction.Reset, Nothing, changedItem))
        ' The changed item is wrapped in a one-element list, since NewItems and OldItems are
        ' exposed as IList.
        Dim i As IList = New List(Of Object)({changedItem})
        Dim iStr As String = PROPERTY_NEW_ITEMS
        ' Remove fills the old-items field, and every other action fills the new-items field.
        If action = NotifyCollectionChangedAction.Remove Then
            iStr = PROPERTY_OLD_ITEM
        End If
        Try
            ' The field is found by its private name, so the two constants must match fields of
            ' NotifyCollectionChangedEventArgs.
            GetType(NotifyCollectionChangedEventArgs).GetField(iStr, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Me, i)


        Catch ex As Exception
            ' Rethrows the exception with its original stack trace.
            Throw
        End Try
        Me.ItemPropertyName = itemPropertyName
    End Sub

End Class
End Namespace
