' Two attached properties for the content control, such as a scroll viewer, that holds a GoXam
' Diagram. Setting AllowDrop copies its value onto the element's own UIElement.AllowDrop through
' the change callback. Setting DeleteOnDelKey attaches or detaches one shared KeyUp handler. On
' Delete, that handler reads the control's Content as a Diagram and passes its selected parts to
' the part manager. Elements that are not UIElements are ignored by both callbacks.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports Northwoods.GoXam

Namespace HeatExchange.PinchII.GoXam

    ''' <summary>
    ''' Set on the grid's scroll viewer: lets the tool bar's units be dropped on the diagram it holds.
    ''' </summary>
    Public NotInheritable Class DiagramGridDropEffectBehavior

        ''' <summary>
        ''' Defaults to False, and the callback runs only when the value changes, so setting False
        ''' on a fresh element does nothing.
        ''' </summary>
        Public Shared ReadOnly AllowDropProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("AllowDrop", GetType(Boolean), GetType(DiagramGridDropEffectBehavior),
                                                New PropertyMetadata(False, AddressOf HandleAllowDropChanged))

        Public Shared Function GetAllowDrop(ByVal element As DependencyObject) As Boolean
            Return CBool(element.GetValue(AllowDropProperty))
        End Function

        Public Shared Sub SetAllowDrop(ByVal element As DependencyObject, ByVal value As Boolean)
            element.SetValue(AllowDropProperty, value)
        End Sub

        Private Shared Sub HandleAllowDropChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
            Dim element As UIElement = TryCast(d, UIElement)
            ' Only the element's own AllowDrop is set; the Diagram inside is not touched here.
            If element IsNot Nothing Then element.AllowDrop = CBool(e.NewValue)
        End Sub

    End Class

    ''' <summary>
    ''' Set on the grid's scroll viewer: the Delete key deletes the parts selected in the diagram it
    ''' holds (through the diagram's part manager, which removes the network items).
    ''' </summary>
    Public NotInheritable Class DiagramGridKeysBehavior

        Public Shared ReadOnly DeleteOnDelKeyProperty As DependencyProperty =
            DependencyProperty.RegisterAttached("DeleteOnDelKey", GetType(Boolean), GetType(DiagramGridKeysBehavior),
                                                New PropertyMetadata(False, AddressOf HandleDeleteOnDelKeyChanged))

        Public Shared Function GetDeleteOnDelKey(ByVal element As DependencyObject) As Boolean
            Return CBool(element.GetValue(DeleteOnDelKeyProperty))
        End Function

        Public Shared Sub SetDeleteOnDelKey(ByVal element As DependencyObject, ByVal value As Boolean)
            element.SetValue(DeleteOnDelKeyProperty, value)
        End Sub

        Private Shared Sub HandleDeleteOnDelKeyChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
            Dim element As UIElement = TryCast(d, UIElement)
            If element Is Nothing Then Return
            ' Removing first keeps at most one subscription per element: True adds the handler
            ' once and False leaves it detached.
            RemoveHandler element.KeyUp, AddressOf HandleKeyUp
            If CBool(e.NewValue) Then AddHandler element.KeyUp, AddressOf HandleKeyUp
        End Sub

        Private Shared Sub HandleKeyUp(ByVal sender As Object, ByVal e As KeyEventArgs)
            If e.Key <> Key.Delete Then Return
            ' The sender is the element the handler was attached to; only a ContentControl whose
            ' Content is a Diagram gets as far as deleting.
            Dim viewer As ContentControl = TryCast(sender, ContentControl)
            If viewer Is Nothing Then Return
            Dim diagram As Diagram = TryCast(viewer.Content, Diagram)
            If diagram Is Nothing OrElse diagram.SelectedParts.Count = 0 Then Return
            ' ToList passes a copy, so the deletion does not run over the live selection it may
            ' change.
            diagram.PartManager.DeleteParts(diagram.SelectedParts.ToList())
            ' Marked handled only after a deletion; other keys and empty selections pass on.
            e.Handled = True
        End Sub

    End Class

End Namespace
