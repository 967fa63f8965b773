' A tree item that works out its depth the first time Level is read and keeps that value
' afterwards.
Imports System.Windows.Controls

Namespace BaseFramework.CustomControl.Wpf

    Public Class TreeListViewItem
        Inherits TreeViewItem

        Private _Level As Integer = -1

        Public Sub New()

        End Sub

        Public Property Level() As Integer
            Get
                ' -1 means not yet computed. Once computed, the value stays fixed unless it is set
                ' again.
                If _Level = -1 Then
                    Dim parent As TreeListViewItem = TryCast(ItemsControlFromItemContainer(Me), TreeListViewItem)
                    If parent IsNot Nothing Then
                        ' For example, a root item gets 0, its child 1 and a grandchild 2.
                        _Level = parent.Level + 1
                    Else
                        _Level = 0
                    End If
                End If
                Return _Level
            End Get

            Set(value As Integer)
                _Level = value
            End Set

        End Property

    End Class

End Namespace
