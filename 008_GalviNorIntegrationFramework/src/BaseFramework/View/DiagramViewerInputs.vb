Imports System.Windows.Forms

Namespace BaseFramework.View

    ''' <summary>
    ''' The input joining of the compressed-air and refrigeration diagram viewers, which hand in their
    ''' own handlers.
    ''' </summary>
    Friend Module DiagramViewerInputs

        ''' <summary>
        ''' Joins (or leaves) the inputs under Parent to Changed (text boxes when the user leaves
        ''' them, combo boxes, numeric and check boxes; not the unit lists) and the help icons to the help.
        ''' </summary>
        Friend Sub JoinInputs(ByVal Parent As Control, ByVal Join As Boolean, ByVal Changed As EventHandler, ByVal KeyPressed As KeyPressEventHandler,
                              ByVal Help As EventHandler, ByVal HandCursor As EventHandler, ByVal DefaultCursor As EventHandler)
            For Each ctl As Control In Parent.Controls
                If TypeOf ctl Is TextBox AndAlso Not ctl.Name.StartsWith("Label") Then
                    If Join Then
                        AddHandler ctl.Validated, Changed
                        AddHandler ctl.KeyPress, KeyPressed
                    Else
                        RemoveHandler ctl.Validated, Changed
                        RemoveHandler ctl.KeyPress, KeyPressed
                    End If
                ElseIf TypeOf ctl Is ComboBox Then
                    If Join Then AddHandler CType(ctl, ComboBox).SelectedIndexChanged, Changed Else RemoveHandler CType(ctl, ComboBox).SelectedIndexChanged, Changed
                ElseIf TypeOf ctl Is NumericUpDown Then
                    If Join Then AddHandler CType(ctl, NumericUpDown).ValueChanged, Changed Else RemoveHandler CType(ctl, NumericUpDown).ValueChanged, Changed
                ElseIf TypeOf ctl Is CheckBox Then
                    If Join Then AddHandler CType(ctl, CheckBox).CheckedChanged, Changed Else RemoveHandler CType(ctl, CheckBox).CheckedChanged, Changed
                ElseIf TypeOf ctl Is PictureBox AndAlso ctl.Name.StartsWith("cmdHelp") Then
                    If Join Then
                        AddHandler ctl.Click, Help
                        AddHandler ctl.MouseEnter, HandCursor
                        AddHandler ctl.MouseLeave, DefaultCursor
                    Else
                        RemoveHandler ctl.Click, Help
                        RemoveHandler ctl.MouseEnter, HandCursor
                        RemoveHandler ctl.MouseLeave, DefaultCursor
                    End If
                End If
                If Not TypeOf ctl Is CustomControl.ucCoolCombobox Then JoinInputs(ctl, Join, Changed, KeyPressed, Help, HandCursor, DefaultCursor)
            Next
        End Sub

    End Module

End Namespace
