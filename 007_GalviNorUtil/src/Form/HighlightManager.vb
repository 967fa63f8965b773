Namespace Form
''' <summary>
''' Highlights one registered control at a time by tinting its back color while the mouse is over it
''' or over one of its direct children. mobjActualControl holds that control, or Nothing.
''' </summary>
Public Class HighlightManager
    Implements IDisposable

#Region "Constructors"

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        mcolControls = New List(Of Control)
    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Add a single control to handle the highlight functionality
    ''' </summary>
    ''' <param name="Control">Control to handle the highlight functionality</param>
    ''' <remarks></remarks>
    Public Sub AddControlToHighlight(ByRef Control As Control)
        If mcolControls Is Nothing Then mcolControls = New List(Of Windows.Forms.Control)
        ' Re-adding a control detaches its old handlers first, so it is listed once and its events
        ' do not fire twice.
        If mcolControls.Contains(Control) Then
            RemoveEventHandlersOn(Control)
            mcolControls.Remove(Control)
        End If
        mcolControls.Add(Control)
        AddEventHandlersOn(Control)
    End Sub

    ''' <summary>
    ''' Add an array of controls to handle the highlight functionality
    ''' </summary>
    ''' <param name="Controls">Controls to handle the highlight functionality</param>
    ''' <remarks></remarks>
    Public Sub AddControlsToHighlight(ByRef Controls As Control())
        If mcolControls Is Nothing Then mcolControls = New List(Of Windows.Forms.Control)
        For Each Control As Control In Controls
            If mcolControls.Contains(Control) Then
                ' Entries already listed are detached with UtilModule.RemoveAllHandlers and
                ' dropped before the whole array is added again.
                UtilModule.RemoveAllHandlers(Control)
                mcolControls.Remove(Control)
            End If
        Next
        mcolControls.AddRange(Controls)
        For Each Control As Control In Controls
            AddEventHandlersOn(Control)
        Next
    End Sub

    ''' <summary>
    ''' Add a panel control to handle the highlight functionality
    ''' </summary>
    ''' <param name="Controls"></param>
    ''' <remarks></remarks>
    Public Sub AddControlsToHighlight(ByRef Controls As Control.ControlCollection)
        ' A Nothing collection is ignored.
        If Controls IsNot Nothing Then
            If mcolControls Is Nothing Then mcolControls = New List(Of Windows.Forms.Control)

            'Remove controls that might have already been referenced.
            '(Time consumming process but garanties the referenced controls are up to date)
            For Each Control As Control In Controls
                If mcolControls.Contains(Control) Then
                    UtilModule.RemoveAllHandlers(Control)
                    mcolControls.Remove(Control)
                End If
            Next

            'Add all the controls to the list and assign events handlers.
            For Each Control As Control In Controls
                mcolControls.Add(Control)
                AddEventHandlersOn(Control)
            Next
        End If
    End Sub
#End Region

#Region "Private Methods"

#Region "Assign/Remove Event Handlers"

    Private Sub Control_MouseEnter(ByVal sender As Object, ByVal e As EventArgs)
        Dim x As Control

        If TypeOf sender Is Control Then
            x = DirectCast(sender, Control)
            ' Moving straight from one registered control to another clears the previous tint
            ' before the new control is tinted.
            If Not mobjActualControl Is Nothing AndAlso Not mobjActualControl.Equals(x) Then
                UnHighLightControl(mobjActualControl)
            End If
            mobjActualControl = x
            HighLightControl(mobjActualControl)
        End If
    End Sub

    Private Sub Control_MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        ' MouseLeave also fires when the cursor moves onto a child control. The position check
        ' keeps the panel highlighted in that case. Under Mono a control the cursor never entered
        ' (shown under a still cursor) can get a MouseLeave while none is highlighted.
        If mobjActualControl IsNot Nothing AndAlso Not CBool(IsCursorOverControl(mobjActualControl)) Then UnHighLightControl(mobjActualControl)
    End Sub

    Private Sub ChildControl_MouseEnter(ByVal sender As Object, ByVal e As EventArgs)
        Dim x As Control

        If TypeOf sender Is Control Then
            x = CType(sender, Control)
            ' A child only highlights its direct parent, and only when that parent is registered.
            If mobjActualControl Is Nothing Then
                'No control is highlighted.
                If mcolControls.Contains(x.Parent) Then
                    'If the parent control is part of the list of controls that can be highlighted, highlight it.
                    mobjActualControl = x.Parent
                    HighLightControl(mobjActualControl)
                End If
            Else
                If x.Parent.Equals(mobjActualControl) Then
                    'If the parent control is already highlighted do nothing.
                    HighLightControl(mobjActualControl)
                Else
                    'If they are different, then un-highlight the current one
                    'and highlight the new one.
                    UnHighLightControl(mobjActualControl)
                    mobjActualControl = x.Parent
                    HighLightControl(mobjActualControl)
                End If
            End If
        End If
    End Sub

    Private Sub ChildControl_MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        Dim x As Control

        If TypeOf sender Is Control Then
            x = CType(sender, Control)
            If x.Parent IsNot Nothing AndAlso mobjActualControl IsNot Nothing Then
                Dim y As Control = x.Parent
                If y.Equals(mobjActualControl) = False Then
                    UnHighLightControl(mobjActualControl)
                Else
                    ' Leaving a child onto its parent's own surface keeps the parent tinted.
                    ' Leaving past the parent's edge clears it.
                    If Not IsCursorOverControl(y) Then
                        UnHighLightControl(mobjActualControl)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Add all events handler on the given control
    ''' </summary>
    ''' <param name="Control">Control to add events handlers to</param>
    ''' <remarks></remarks>
    Private Sub AddEventHandlersOn(ByRef Control As Control)
        AddHandler Control.MouseEnter, AddressOf Control_MouseEnter
        AddHandler Control.MouseLeave, AddressOf Control_MouseLeave

        'Loop through all the child controls and set their event handlers.
        'If the control is a label, it's backcolor is set to transparent 
        'to avoid being higlighted with the parent panel.
        For Each ChildControl As Control In Control.Controls
            ' RadioButton and Panel children are made transparent like labels. Only direct
            ' children get handlers, so grandchildren do not trigger highlighting.
            If TypeOf ChildControl Is Label Or TypeOf ChildControl Is RadioButton Or TypeOf ChildControl Is Panel Then
                ChildControl.BackColor = Color.Transparent
            End If
            AddHandler ChildControl.MouseEnter, AddressOf ChildControl_MouseEnter
            AddHandler ChildControl.MouseLeave, AddressOf ChildControl_MouseLeave
        Next
    End Sub

    ''' <summary>
    ''' Remove all events handler from the given control
    ''' </summary>
    ''' <param name="Control">Control to remove events handlers</param>
    ''' <remarks></remarks>
    Private Sub RemoveEventHandlersOn(ByRef Control As Control)
        RemoveHandler Control.MouseEnter, AddressOf Control_MouseEnter
        RemoveHandler Control.MouseLeave, AddressOf Control_MouseLeave

        'For each child control of the given one, remove all registered events handlers.
        For Each ChildControl As Control In Control.Controls
            RemoveHandler ChildControl.MouseEnter, AddressOf ChildControl_MouseEnter
            RemoveHandler ChildControl.MouseLeave, AddressOf ChildControl_MouseLeave
        Next
    End Sub
#End Region

#Region "Controls BackColor Manipulation"
    ''' <summary>
    ''' Check if the BackColor of the given control can be changed
    ''' </summary>
    ''' <param name="Control">Control to check</param>
    ''' <returns>True - Can change backcolor, False - otherwise</returns>
    ''' <remarks></remarks>
    Private Function CanChangeBackColor(ByVal Control As Control) As Boolean
        ' TextBox and ComboBox are never tinted or made transparent.
        If TypeOf Control Is TextBox Or TypeOf Control Is ComboBox Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Check if the mouse cursor is over a given control
    ''' </summary>
    ''' <param name="Control">Control to check the cursor position on</param>
    ''' <returns>Return true if the cursor is over the given control, False otherwise</returns>
    ''' <remarks></remarks>
    Private Function IsCursorOverControl(ByVal Control As Control)
        Dim objPoint As Point = Control.PointToClient(Cursor.Position)

        ' Edges count as outside. For a control 100 pixels wide, only X values from 1 to 99 are
        ' over it.
        If (objPoint.X >= Control.Width _
                    Or objPoint.Y >= Control.Height _
                    Or objPoint.X <= 0 _
                    Or objPoint.Y <= 0) Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Set the backcolor of the given control to a gray color with a specific alpha value.
    ''' </summary>
    ''' <param name="Control">Control</param>
    ''' <remarks></remarks>
    Private Sub HighLightControl(ByRef Control As Control)
        If Control IsNot Nothing AndAlso CanChangeBackColor(Control) Then
            ' Alpha 90 of 255 gives the header color at about 35% opacity.
            Control.BackColor = Color.FromArgb(90, DefaultBehavior.PANEL_HEADER_COLOR())
        End If
    End Sub

    ''' <summary>
    ''' Set the backcolor of the given control to transparent.
    ''' </summary>
    ''' <param name="Control">Control</param>
    ''' <remarks></remarks>
    Private Sub UnHighLightControl(ByRef Control As Control)
        If Control IsNot Nothing AndAlso CanChangeBackColor(Control) Then
            Control.BackColor = Color.Transparent
        End If
    End Sub
#End Region

#End Region

#Region "Properties"

    Private disposedValue As Boolean
    Private mcolControls As List(Of Windows.Forms.Control)
    ''' <summary>
    ''' The single control currently tinted, or Nothing when none is.
    ''' </summary>
    Private mobjActualControl As Windows.Forms.Control

#End Region

#Region "IDisposable Support"

    ''' <summary>
    ''' Disposing the manager also disposes every registered control, not only its handlers.
    ''' Registration therefore hands over the controls' lifetime.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then

                ' Dispose Managed State (Managed Objects)
                UtilModule.RemoveAllHandlers(mobjActualControl)
                For Each item As Control In mcolControls
                    If item IsNot Nothing Then UtilModule.RemoveAllHandlers(item)
                    item.Dispose()
                Next

                If mcolControls IsNot Nothing Then
                    mcolControls.Clear()
                End If
            End If

            mcolControls = Nothing

        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
End Namespace
