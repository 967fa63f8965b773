' A context menu strip that, when disposed, detaches handlers from itself and from its items down
' to three menu levels. It then disposes and clears its top-level items before the base dispose
' runs. Handler removal runs on every call, including from the finalizer; item disposal runs only
' when disposing is True.
Namespace Form
Public Class CustomContextMenuStrip
    Inherits ContextMenuStrip


#Region "Dispose Methods"
    Protected Overrides Sub Dispose(disposing As Boolean)
        RemoveAllHandlers()
        UtilModule.RemoveAllHandlers(Me)
        If disposing Then
            ' Items are collected first and disposed afterwards, so disposal does not alter Items
            ' while the loop is still enumerating it.
            Dim disposableList As New Stack(Of ToolStripItem)
            For Each item As ToolStripItem In Me.Items
                If TypeOf item Is IDisposable Then
                    disposableList.Push(item)
                End If
            Next item

            While disposableList.Count > 0
                Dim item As ToolStripItem = disposableList.Pop
                item.Dispose()
            End While
            ' Cleared only on Dispose: from the finalizer the items' windows are gone already.
            Me.Items.Clear()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Visits the top-level items, each menu item's drop-down and one level below that; items
    ''' nested deeper are not passed to RemoveAllHandlers.
    ''' </summary>
    Protected Sub RemoveAllHandlers()
        For Each item As ToolStripItem In Me.Items
            Dim mitem As ToolStripMenuItem
            UtilModule.RemoveAllHandlers(item)
            mitem = TryCast(item, ToolStripMenuItem)
            If mitem IsNot Nothing Then
                For Each subItem As ToolStripItem In mitem.DropDownItems
                    Dim msubitem As ToolStripMenuItem
                    UtilModule.RemoveAllHandlers(subItem)
                    msubitem = TryCast(subItem, ToolStripMenuItem)
                    If msubitem IsNot Nothing Then
                        For Each ssubitem As ToolStripItem In msubitem.DropDownItems
                            UtilModule.RemoveAllHandlers(ssubitem)
                        Next
                    End If
                Next
            End If
        Next
    End Sub

#End Region

End Class
End Namespace
