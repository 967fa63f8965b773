' A TreeView whose generated item containers are TreeListViewItem, so each row can report its
' depth. It also exposes a column collection that is created on first access.
Imports System.Windows.Controls

Namespace BaseFramework.CustomControl.Wpf

    Public Class TreeListView
        Inherits TreeView

        Private _Columns As GridViewColumnCollection

        Public Sub New()
        End Sub

        Public ReadOnly Property Columns() As GridViewColumnCollection

            Get
                If _Columns Is Nothing Then _Columns = New GridViewColumnCollection
                Return _Columns
            End Get

        End Property

        ''' <summary>
        ''' Each item that is not already a TreeListViewItem is wrapped in a new one.
        ''' </summary>
        Protected Overrides Function GetContainerForItemOverride() As System.Windows.DependencyObject

            Return New TreeListViewItem

        End Function

        Protected Overrides Function IsItemItsOwnContainerOverride(ByVal item As Object) As Boolean

            ' Items that are already TreeListViewItem instances are used directly as their own
            ' containers.
            If TypeOf item Is TreeListViewItem Then

                Return True

            Else

                Return False

            End If

        End Function

    End Class

End Namespace
