' Base class for forms that edit one named piece of equipment side by side, as a base version and
' a proposed version. ShowEquipments finishes construction. It gives the form the equipment's
' name, clears and disables a missing side through InitializeControls and SetControlsEnableStatus,
' and then calls both refresh methods that derived forms supply. JoinInputHandlers walks the
' control tree by Tag and ties input controls to SomethingChanged, while OnKeyPressed turns Enter
' into a move to the next control and filters other keys. Delete, Rename and the report actions
' hand the form's Name to the controller, so the name set in ShowEquipments identifies the
' equipment from then on.
#Region " Imports "

Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Util.Form
Imports GalviNor.Util.Form.DefaultBehavior

#End Region

Namespace BaseFramework.View

    Public MustInherit Class AEquipmentForm
        Inherits AResultsForm
        Implements IEquipmentForm

#Region " Fields "

        Protected mobjHighlightManager As New HighlightManager

#End Region

#Region " Methods "

#Region " Constructor \ Destructor "

        ''' <summary>
        ''' The ByRef parameters only pass the references on; nothing here reassigns them.
        ''' </summary>
        Protected Sub New(ByRef Controller As AComplexUtilityController,
                  ByRef ModelBase As AUtilityModel,
                  ByRef ModelProposed As AUtilityModel)

            MyBase.New(Controller, ModelBase, ModelProposed)
        End Sub

        ''' <summary>
        ''' The end of a form's construction for the base and the proposed equipment of one name
        ''' (either may be Nothing): the form takes the equipment's name, which the refreshes look the
        ''' equipment up by; a side without equipment is cleared and disabled; both sides are shown.
        ''' </summary>
        Protected Sub ShowEquipments(ByVal EquipBase As BaseEquipment, ByVal EquipProposed As BaseEquipment)
            ' The base equipment's name wins when both sides exist; with neither, the form keeps
            ' the Name it already had.
            If EquipBase IsNot Nothing Then
                Me.Name = EquipBase.Name
            ElseIf EquipProposed IsNot Nothing Then
                Me.Name = EquipProposed.Name
            End If

            ' A missing side is still refreshed below, after its controls have been cleared and
            ' disabled, so a derived refresh method has to handle a side with no equipment.
            If EquipBase Is Nothing Then
                InitializeControls(False)
                SetControlsEnableStatus(False, False)
            End If
            If EquipProposed Is Nothing Then
                InitializeControls(True)
                SetControlsEnableStatus(False, True)
            End If

            RefreshBaseEquipment()
            RefreshProposedEquipment()
        End Sub

#End Region

#Region " Event Handler "

        ''' <summary>
        ''' Override this method, not Delete1. Calls through the interface reach it too. The form's
        ''' Name is the argument, and nothing happens while the controller is Nothing.
        ''' </summary>
        Protected Overridable Sub Delete(sender As Object, e As EventArgs)
            If mobjController Is Nothing Then Exit Sub
            mobjController.Delete(Me.Name)
        End Sub

        Private Sub Delete1(sender As Object, e As EventArgs) Implements IEquipmentForm.Delete
            Call Delete(sender, e)
        End Sub

        ''' <summary>
        ''' Follows the same pattern as Delete: it is overridable, does nothing while there is no
        ''' controller, and the controller receives the form's current Name.
        ''' </summary>
        Protected Overridable Sub Rename(sender As Object, e As EventArgs)
            If mobjController Is Nothing Then Exit Sub
            mobjController.Rename(Me.Name)
        End Sub

        ''' <summary>
        ''' Routes interface calls to the overridable Rename, so overrides in derived forms are
        ''' reached through IEquipmentForm as well.
        ''' </summary>
        Private Sub Rename1(sender As Object, e As EventArgs) Implements IEquipmentForm.Rename
            Call Rename(sender, e)
        End Sub

#End Region

#End Region

#Region " Properties "

        ''' <summary>
        ''' Reads and writes the same field as the AResultsForm property; this override and the next
        ''' one add no behavior of their own.
        ''' </summary>
        Public Overrides Property ModelBase As AUtilityModel
            Get
                Return mobjModelBase
            End Get
            Set(value As AUtilityModel)
                mobjModelBase = value
            End Set
        End Property
        Public Overrides Property ModelProposed As AUtilityModel
            Get
                Return mobjModelProposed
            End Get
            Set(value As AUtilityModel)
                mobjModelProposed = value
            End Set
        End Property

        Public MustOverride Property EquipmentBase() As BaseEquipment Implements IEquipmentForm.EquipmentBase
        Public MustOverride Property EquipmentProposed() As BaseEquipment Implements IEquipmentForm.EquipmentProposed

#End Region

#Region " Methods "

        ''' <summary>
        ''' IsProposed selects the side for these members: False is the base equipment and True the
        ''' proposed one, which is how ShowEquipments passes them.
        ''' </summary>
        Public MustOverride Sub InitializeControls(IsProposed As Boolean)
        Public MustOverride Sub RefreshBaseEquipment()
        Public MustOverride Sub RefreshProposedEquipment()
        Public MustOverride Sub SetControlsEnableStatus(IsEnabled As Boolean, IsProposed As Boolean)
        Public MustOverride Sub SomethingChanged(sender As Object, e As EventArgs)
        Public MustOverride Function ValidateEquipment(IsProposed As Boolean) As Boolean
        Public MustOverride Sub UpdateControlsStatus()

        ''' <summary>
        ''' Enter is consumed and moves focus to the next tab stop, descending into containers and
        ''' wrapping past the last control. Any other key is swallowed unless IsValidDigit accepts
        ''' it, so the text box never receives it.
        ''' </summary>
        Protected Sub OnKeyPressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
            If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
                e.Handled = True
                If TypeOf sender Is Control Then
                    Dim c As Control
                    c = sender
                    SelectNextControl(c, True, True, True, True)
                End If
            Else
                If Not IsValidDigit(e.KeyChar) Then
                    e.Handled = True
                End If
            End If
        End Sub

        ''' <summary>
        ''' Joins (Join True) or leaves the inputs the designer tags "base" / "proposed" under Parent to
        ''' SomethingChanged (text boxes when the user leaves them, combo boxes, numeric boxes, check and
        ''' radio buttons; radio buttons to CheckedHandler when given), and the help icons (cmdHelp*)
        ''' and panels to ShowHelp. Controls that join their own handlers (IForm) are not entered.
        ''' </summary>
        Protected Sub JoinInputHandlers(ByVal Parent As Control, ByVal Join As Boolean, Optional ByVal CheckedHandler As EventHandler = Nothing)
            ' Depth-first walk: each control is handled first, then its children, at any depth.
            For Each ctl As Control In Parent.Controls
                ' Tags are compared in lowercase, so "Base" and "PROPOSED" also match; a missing
                ' Tag becomes empty text and matches neither.
                Dim strTag As String = If(ctl.Tag Is Nothing, "", ctl.Tag.ToString.ToLower)
                If strTag = "base" Or strTag = "proposed" Then
                    Dim handler As EventHandler = AddressOf SomethingChanged
                    ' The same delegate has to be chosen on join and on leave, so that
                    ' RemoveHandler detaches exactly what AddHandler attached. A leave call with a
                    ' different CheckedHandler leaves the joined radio handlers attached.
                    If TypeOf ctl Is RadioButton AndAlso CheckedHandler IsNot Nothing Then handler = CheckedHandler
                    If TypeOf ctl Is TextBox Then
                        If Join Then
                            ' Joining twice attaches each handler twice, so SomethingChanged would
                            ' run twice per edit; calling with Join False before rejoining avoids
                            ' that.
                            AddHandler ctl.Validated, handler
                            AddHandler ctl.KeyPress, AddressOf OnKeyPressed
                        Else
                            RemoveHandler ctl.Validated, handler
                            RemoveHandler ctl.KeyPress, AddressOf OnKeyPressed
                        End If
                    ElseIf TypeOf ctl Is ComboBox Then
                        If Join Then AddHandler CType(ctl, ComboBox).SelectedIndexChanged, handler Else RemoveHandler CType(ctl, ComboBox).SelectedIndexChanged, handler
                    ElseIf TypeOf ctl Is NumericUpDown Then
                        If Join Then AddHandler CType(ctl, NumericUpDown).ValueChanged, handler Else RemoveHandler CType(ctl, NumericUpDown).ValueChanged, handler
                    ElseIf TypeOf ctl Is RadioButton Then
                        If Join Then AddHandler CType(ctl, RadioButton).CheckedChanged, handler Else RemoveHandler CType(ctl, RadioButton).CheckedChanged, handler
                    ElseIf TypeOf ctl Is CheckBox Then
                        If Join Then AddHandler CType(ctl, CheckBox).CheckedChanged, handler Else RemoveHandler CType(ctl, CheckBox).CheckedChanged, handler
                    End If
                ElseIf TypeOf ctl Is PictureBox AndAlso ctl.Name.StartsWith("cmdHelp") Then
                    If Join Then
                        AddHandler ctl.Click, AddressOf ShowHelp
                        AddHandler ctl.MouseEnter, AddressOf ShowHandCursor
                        AddHandler ctl.MouseLeave, AddressOf ShowDefaultCursor
                    Else
                        RemoveHandler ctl.Click, AddressOf ShowHelp
                        RemoveHandler ctl.MouseEnter, AddressOf ShowHandCursor
                        RemoveHandler ctl.MouseLeave, AddressOf ShowDefaultCursor
                    End If
                ElseIf TypeOf ctl Is CustomControl.ucCollapsiblePanel Then
                    If Join Then AddHandler CType(ctl, CustomControl.ucCollapsiblePanel).Show_Help, AddressOf ShowHelp Else RemoveHandler CType(ctl, CustomControl.ucCollapsiblePanel).Show_Help, AddressOf ShowHelp
                End If
                If Not TypeOf ctl Is IForm Then JoinInputHandlers(ctl, Join, CheckedHandler)
            Next
        End Sub

        ''' <summary>
        ''' Refreshes only the base side; the event arguments are not read.
        ''' </summary>
        Private Sub OnBaseEquipmentChanged(sender As Object, e As EquipmentChangedEventArgs)
            Call RefreshBaseEquipment()
        End Sub

        ''' <summary>
        ''' Counterpart for the proposed side.
        ''' </summary>
        Private Sub OnProposedequipmentChanged(sender As Object, e As EquipmentChangedEventArgs)
            Call RefreshProposedEquipment()
        End Sub

#End Region

    End Class

End Namespace
