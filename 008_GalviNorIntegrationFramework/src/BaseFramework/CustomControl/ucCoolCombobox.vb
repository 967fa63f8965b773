' Shows a single value as a themed glass button. Clicking the button swaps it for a combobox whose
' dropdown opens at once, and choosing an item or closing the list swaps the button back. Display
' rebuilds the combobox so it holds only the default value, and copies that value onto the button.
' Setting DefaultValue or ConserveDefaultValue therefore discards any items added from outside.
' ReadOnly attaches or detaches the selection handler, and Disposed_Handler removes every handler
' the constructor added.
Imports GalviNor.Util.Form
Imports GalviNor.Util.Form.DefaultBehavior
Imports System.ComponentModel

Namespace BaseFramework.CustomControl
Public Class ucCoolCombobox
    Implements IRenderControl
    <Description("Valeur par défaut"), _
         Category("Look and feel")> Public Property DefaultValue() As String
        Get
            Return Me.mstrDefaultValue
        End Get
        Set(ByVal value As String)
            Me.mstrDefaultValue = value
            ' Redisplays at once, so the button text and the one-item list are replaced by the new
            ' value.
            Me.Display()
        End Set
    End Property
    ''' <summary>
    ''' The constructor overwrites this with "kW", so a new control starts with that value.
    ''' </summary>
    Private mstrDefaultValue As String = ""
    <Description("Conserve la valeur par défaut dans le bouton. Ne l'écrase pas par la valeur sélectionné dans la dropdownlist"), _
          Category("Look and feel")> Public Property ConserveDefaultValue() As Boolean
        Get
            Return Me.mboolConserveDefaultValue
        End Get
        Set(ByVal value As Boolean)
            Me.mboolConserveDefaultValue = value
            Me.Display()
        End Set
    End Property
    Dim mboolConserveDefaultValue As Boolean = False
    <Description("Read only"), _
         Category("Look and feel")> Public Property [ReadOnly]() As Boolean
        Get
            Return Me.mboolIsReadOnly
        End Get
        Set(ByVal value As Boolean)
            ' Only a real change touches the handler, so setting the same value twice never
            ' attaches SelectedIndexChanged a second time. While read-only, a selection no longer
            ' swaps the button back or copies its text.
            If value <> Me.mboolIsReadOnly And value = True Then
                RemoveHandler Me.ComboBox1.SelectedIndexChanged, AddressOf Me.ComboBox1_SelectedIndexChanged
            ElseIf value <> Me.mboolIsReadOnly And value = False Then
                AddHandler Me.ComboBox1.SelectedIndexChanged, AddressOf Me.ComboBox1_SelectedIndexChanged
            End If
            Me.mboolIsReadOnly = value
        End Set
    End Property
    Dim mboolIsReadOnly As Boolean = False
    <Description("Ignore combobox"), _
     Category("Look and feel")> Public Property IgnoreComboBox() As Boolean
        Get
            Return Me.mboolIgnoreComboBox
        End Get
        Set(ByVal value As Boolean)
            Me.mboolIgnoreComboBox = value
        End Set
    End Property
    Dim mboolIgnoreComboBox As Boolean = False
#Region "DEFAULT GLASS BUTON PROPERTY"
    Public ReadOnly Property Button() As Glass.GlassButton
        Get
            Return Me.Button1
        End Get
    End Property
    Private menumColorTheme As ColorThemeType
    Public Property ColorTheme() As ColorThemeType
        Get
            Return Me.menumColorTheme
        End Get
        Set(ByVal value As ColorThemeType)
            Me.menumColorTheme = value
            Me.ChangeRender(value)
        End Set
    End Property
    <Description("Text alignement"), _
Category("Appearance")> Public Property TextAlign As System.Drawing.ContentAlignment
        Get
            TextAlign = Me.Button1.TextAlign
        End Get
        Set(ByVal value As System.Drawing.ContentAlignment)
            Me.Button1.TextAlign = value
        End Set
    End Property
    <Description("Accessible Name"), _
   Category("Accessible UI")> Public Property AccessibleName As String
        Get
            ' Reads and writes the inner button's accessible name, not the one the control itself
            ' inherits.
            AccessibleName = Me.Button1.AccessibleName
        End Get
        Set(ByVal value As String)
            Me.Button1.AccessibleName = value
        End Set
    End Property
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.mstrDefaultValue = "kW"
        ' Display runs before any handler is attached, so the selection it makes here triggers
        ' nothing.
        Me.Display()
        AddHandler Me.Button1.Click, AddressOf TextBox1_Click
        AddHandler ComboBox1.MouseWheel, AddressOf DefaultBehavior.Combobox_MouseWheel
        ' The flag is still False at this point, so construction always attaches the selection
        ' handler.
        If Not mboolIsReadOnly Then
            AddHandler Me.ComboBox1.SelectedIndexChanged, AddressOf Me.ComboBox1_SelectedIndexChanged
        End If
        AddHandler Me.Disposed, AddressOf Disposed_Handler
    End Sub
    ''' <summary>
    ''' Undoes each AddHandler made in the constructor, including this method's own subscription to
    ''' Disposed.
    ''' </summary>
    Public Sub Disposed_Handler(ByVal sender As Object, ByVal e As System.EventArgs)
        RemoveHandler Me.Disposed, AddressOf Me.Disposed_Handler
        RemoveHandler Me.Button1.Click, AddressOf Me.TextBox1_Click
        RemoveHandler ComboBox1.MouseWheel, AddressOf DefaultBehavior.Combobox_MouseWheel
        RemoveHandler Me.ComboBox1.SelectedIndexChanged, AddressOf Me.ComboBox1_SelectedIndexChanged
    End Sub
    Private Sub Display()

        Me.Button1.Text = Me.mstrDefaultValue
        Me.ComboBox1.Items.Clear()
        Me.ComboBox1.Items.Add(Me.mstrDefaultValue)
        ' An ignored or read-only control keeps the default as the only list item but leaves it
        ' unselected and skips copying the fore colour.
        If mboolIgnoreComboBox Or mboolIsReadOnly Then Return
        ' When the selection handler is attached, this raises SelectedIndexChanged, which shows
        ' the button again and writes the same default text back to it.
        Me.ComboBox1.SelectedItem = Me.mstrDefaultValue

        Me.Button1.ForeColor = Me.ForeColor
    End Sub
    Public Sub ChangeRender(ByVal Theme As ColorThemeType) Implements IRenderControl.ChangeRender
        Me.Button1.BackColor = GalviNor.Util.Form.ColorTheme.Heading2_BackColor2(Theme)
        Me.Button1.InnerBorderColor = GalviNor.Util.Form.ColorTheme.Heading2_BorderColor(Theme)
        Me.Button1.OuterBorderColor = Drawing.Color.Transparent
        Me.Button1.ForeColor = GalviNor.Util.Form.ColorTheme.Heading2_ForeColor(Theme)
    End Sub
#End Region
    Private Sub TextBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.mboolIsReadOnly Then Return
        Me.Button1.Visible = False
        Me.ComboBox1.Visible = True
        Me.ComboBox1.DroppedDown = True

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' With IgnoreComboBox set nothing happens here, and the button returns only through
        ' DropDownClosed or LostFocus.
        If Me.IgnoreComboBox Then Return
        Me.ComboBox1.Visible = False
        Me.Button1.Visible = True
        ' ConserveDefaultValue keeps the button showing the default even after another item is
        ' chosen.
        If mboolIsReadOnly = False And Me.mboolConserveDefaultValue = False Then Button1.Text = Me.ComboBox1.Text
    End Sub
    ''' <summary>
    ''' Closing the list or losing focus restores the button whether or not a selection was made, so
    ''' cancelling the dropdown also ends editing.
    ''' </summary>
    Private Sub ComboBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.LostFocus, ComboBox1.DropDownClosed
        Me.ComboBox1.Visible = False
        Me.Button1.Visible = True
    End Sub
    ''' <summary>
    ''' Sizes the control to the widest of the button text and every list item, each measured in its
    ''' own font. It adds 20 pixels and then clamps the result. Example: button text 40 and items 55
    ''' and 30 give 55 + 20 = 75, and with Minimum 100 the width becomes 100. Maximum is applied
    ''' last, so it wins when Minimum exceeds it. Nothing is ignored.
    ''' </summary>
    Public Shared Sub AdjustControlWidth(ByRef Value As ucCoolCombobox, Optional ByVal Minimum As Integer = 0, Optional ByVal Maximum As Integer = Integer.MaxValue)
        If Value Is Nothing Then Return
        Value.Invalidate(True)
        Dim intWidth As Integer = TextRenderer.MeasureText(Value.Button1.Text, Value.Button1.Font).Width
        Dim intItemWidth As Integer = 0
        For Each objItem As Object In Value.ComboBox1.Items
            intItemWidth = TextRenderer.MeasureText(objItem.ToString(), Value.ComboBox1.Font).Width
            If intItemWidth > intWidth Then intWidth = intItemWidth
        Next
        intWidth = intWidth + 20
        If intWidth < Minimum Then intWidth = Minimum
        If intWidth > Maximum Then intWidth = Maximum
        Value.Width = intWidth
    End Sub
End Class
End Namespace
