' Shows a stream picker made of an icon, a label, a combobox and a show button. It raises
' ShowStreamClicked with the combobox text when the button is clicked or the selection changes.
' Each layout and content property stores its value and calls DisplayControl. DisplayControl
' re-applies positions, width, label text and visibility, then rebuilds the list as a localized
' new-item caption followed by the streams. The mboolIsLoading flag keeps LinkClick silent while
' the selection is being changed in code. Moving the mouse into or out of any child is reported as
' the whole control's MouseEnter or MouseLeave.
Imports GalviNor.Util
Imports GalviNor.Util.Form.DefaultBehavior
Imports GalviNor.Integration.LanguageResources
Imports System.ComponentModel

Namespace BaseFramework.CustomControl
Public Class ucStreamLink
    Public Delegate Sub ShowStreamClickedEventHandler(ByVal StreamName As String)
    Public Event ShowStreamClicked As ShowStreamClickedEventHandler

    'Left margin for positionin
    <Description("Distance entre le côté gauche du control et l'icone de la stream"), _
    Category("Look and feel")> Public Property IconeLeftMargin() As Integer
        Get
            Return Me.mintIconeLeftMargin
        End Get
        Set(ByVal [value] As Integer)
            Me.mintIconeLeftMargin = value
            Me.DisplayControl()
        End Set
    End Property
    <Description("Distance entre le côté gauche du control et le label Stream Name"), _
    Category("Look and feel")> Public Property StreamLabelLeftMargin() As Integer
        Get
            Return Me.mintStreamLabelLeftMargin
        End Get
        Set(ByVal [value] As Integer)
            Me.mintStreamLabelLeftMargin = value
            Me.DisplayControl()
        End Set
    End Property
    <Description("Distance entre le côté gauche du control et la combobox"), _
    Category("Look and feel")> Public Property ComboboxLeftMargin() As Integer
        Get
            Return Me.mintComboboxLeftMargin
        End Get
        Set(ByVal [value] As Integer)
            Me.mintComboboxLeftMargin = value
            Me.DisplayControl()
        End Set
    End Property
    <Description("Largeur de la combobox"), _
       Category("Look and feel")> Public Property ComboboxWidth() As Integer
        Get
            Return Me.mintComboboxWidth
        End Get
        Set(ByVal [value] As Integer)
            Me.mintComboboxWidth = value
            Me.DisplayControl()
        End Set
    End Property
    <Description("Distance entre le côté gauche du control et l'icone loupe"), _
    Category("Look and feel")> Public Property IconeShowLeftMargin() As Integer
        Get
            Return Me.mintIconeShowLeftMargin
        End Get
        Set(ByVal [value] As Integer)
            Me.mintIconeShowLeftMargin = value
            Me.DisplayControl()
        End Set
    End Property
    <Description("Nom du label de la stream"), _
  Category("Look and feel")> Public Property StreamLabel() As String
        Get
            Return Me.mstrStreamLabel
        End Get
        Set(ByVal [value] As String)
            Me.mstrStreamLabel = value
            Me.DisplayControl()
        End Set
    End Property

    <Description("Indique si l'icone est visible"), _
Category("Look and feel")> Public Property IsIconVisible() As Boolean
        Get
            Return Me.mboolIsIconVisible
        End Get
        Set(ByVal [value] As Boolean)
            Me.mboolIsIconVisible = value
            Me.DisplayControl()
        End Set
    End Property
    <Description("Indique si le label est visible"), _
Category("Look and feel")> Public Property IsLabelVisible() As Boolean
        Get
            Return Me.mboolIsLabelVisible
        End Get
        Set(ByVal [value] As Boolean)
            Me.mboolIsLabelVisible = value
            Me.DisplayControl()
        End Set
    End Property

    Public Property StreamsList() As IEnumerable(Of String)
        Get
            Return Me.marrStreams
        End Get
        Set(ByVal [value] As IEnumerable(Of String))
            ' A List(Of String) is kept as the same instance, so later changes by the caller
            ' appear on the next DisplayControl. Any other sequence is copied, and Nothing makes
            ' the List constructor throw ArgumentNullException.
            Me.marrStreams = If(TryCast(value, List(Of String)), New List(Of String)(value))
            Me.DisplayControl()
        End Set
    End Property
    Public Property StreamName() As String
        Get
            Return Me.mstrStreamName
        End Get
        Set(ByVal [value] As String)
            Me.mstrStreamName = value
            Me.DisplayControl()
        End Set
    End Property
    Public Sub New()

        InitializeUserControl(Me, GalviNor.Util.Constants.DEFAULT_FONT)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.mintIconeLeftMargin = Me.picStream.Left
        Me.mintStreamLabelLeftMargin = Me.lbStream.Left
        Me.mintComboboxLeftMargin = Me.cboStreams.Left
        Me.mintIconeShowLeftMargin = Me.cmdShowStream.Left
        Me.mintComboboxWidth = Me.cboStreams.Width
        Me.mstrStreamLabel = Me.lbStream.Text
        Me.marrStreams = New List(Of String)
        Me.mstrStreamName = ""
        ' The button and a new selection both lead to LinkClick, so either one raises
        ' ShowStreamClicked.
        AddHandler Me.cmdShowStream.Click, AddressOf Me.LinkClick
        AddHandler Me.cboStreams.SelectedIndexChanged, AddressOf Me.LinkClick

        AddHandler cboStreams.MouseWheel, AddressOf DefaultBehavior.Combobox_MouseWheel
        ' Hovering any child raises the control's own MouseEnter, and leaving it raises
        ' MouseLeave. Moving between two children produces a leave followed by an enter.
        AddHandler Me.lbStream.MouseEnter, AddressOf On_MouseEnter
        AddHandler Me.picStream.MouseEnter, AddressOf On_MouseEnter
        AddHandler Me.cboStreams.MouseEnter, AddressOf On_MouseEnter
        AddHandler Me.cmdShowStream.MouseEnter, AddressOf On_MouseEnter
        AddHandler Me.lbStream.MouseLeave, AddressOf On_MouseLeave
        AddHandler Me.picStream.MouseLeave, AddressOf On_MouseLeave
        AddHandler Me.cboStreams.MouseLeave, AddressOf On_MouseLeave
        AddHandler Me.cmdShowStream.MouseLeave, AddressOf On_MouseLeave
        Me.DisplayControl()
    End Sub
    Private mintIconeLeftMargin As Integer
    Private mintStreamLabelLeftMargin As Integer
    Private mintComboboxLeftMargin As Integer
    Private mintIconeShowLeftMargin As Integer
    Private mintComboboxWidth As Integer
    Private mstrStreamLabel As String
    Private mboolIsIconVisible As Boolean = True
    Private mboolIsLabelVisible As Boolean = True
    Private mstrStreamName As String
    Private marrStreams As List(Of String)
    Private mboolIsLoading As Boolean = False
    ''' <summary>
    ''' Keeps mboolIsLoading set for its whole run, so selection changes caused by rebuilding and
    ''' reselecting the list return early in LinkClick.
    ''' </summary>
    Private Sub DisplayControl()
        mboolIsLoading = True
        ' Each position, size and text is written only when it differs, which avoids needless
        ' layout work.
        If Me.picStream.Left <> Me.mintIconeLeftMargin Then Me.picStream.Location = New Drawing.Point(Me.mintIconeLeftMargin, Me.picStream.Top)
        If Me.lbStream.Left <> Me.mintStreamLabelLeftMargin Then Me.lbStream.Location = New Drawing.Point(Me.mintStreamLabelLeftMargin, Me.lbStream.Top)
        If Me.cboStreams.Left <> Me.mintComboboxLeftMargin Then Me.cboStreams.Location = New Drawing.Point(Me.mintComboboxLeftMargin, Me.cboStreams.Top)
        If Me.cmdShowStream.Left <> Me.mintIconeShowLeftMargin Then Me.cmdShowStream.Location = New Drawing.Point(Me.mintIconeShowLeftMargin, Me.cmdShowStream.Top)
        If Me.cboStreams.Width <> Me.mintComboboxWidth Then Me.cboStreams.Size = New Drawing.Size(Me.mintComboboxWidth, Me.cboStreams.Height)
        If Me.lbStream.Text <> Me.mstrStreamLabel Then Me.lbStream.Text = Me.mstrStreamLabel
        Me.lbStream.Visible = Me.mboolIsLabelVisible
        Me.picStream.Visible = Me.mboolIsIconVisible
        Me.cboStreams.Items.Clear()
        ' Index 0 is always the new-item caption in the current language, so a list of n stream
        ' names gives n + 1 items.
        Me.cboStreams.Items.Add(ResourcesUtil.GetString(NEW_CAPTION, LanguageSelection.Current))
        For Each str As String In Me.marrStreams
            Me.cboStreams.Items.Add(str)
        Next
        ' Reselects the current stream name after the rebuild, since clearing the items dropped
        ' the previous selection.
        Me.cboStreams.SelectedItem = Me.mstrStreamName
        AdjustDropDownWidth(Me.cboStreams)
        mboolIsLoading = False
    End Sub
    ''' <summary>
    ''' Raises ShowStreamClicked with whatever the combobox shows, then returns the selection to
    ''' StreamName when that name is non-empty and listed, and clears it otherwise. Example: with
    ''' StreamName "A", picking "B" sends "B" to the event and the list goes back to "A".
    ''' </summary>
    Private Sub LinkClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Return
        ' While this flag stays set, a nested SelectedIndexChanged returns at once instead of
        ' raising the event again.
        mboolIsLoading = True
        RaiseEvent ShowStreamClicked(Me.cboStreams.Text)
        If UtilModule.IsNullOrEmptyString(Me.mstrStreamName) = False AndAlso Me.cboStreams.Items.Contains(Me.mstrStreamName) Then
            Me.cboStreams.SelectedItem = Me.mstrStreamName
        Else
            Me.cboStreams.SelectedItem = Nothing
        End If
        mboolIsLoading = False
    End Sub
    Private Sub On_MouseEnter(ByVal sender As Object, ByVal e As EventArgs)
        Me.OnMouseEnter(e)
    End Sub
    Private Sub On_MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        Me.OnMouseLeave(e)
    End Sub

    ''' <summary>
    ''' Copies the new back colour to the icon, label and show button, while the combobox keeps its
    ''' own colour.
    ''' </summary>
    Protected Overrides Sub OnBackColorChanged(ByVal e As EventArgs)
        MyBase.OnBackColorChanged(e)
        Me.picStream.BackColor = Me.BackColor
        Me.lbStream.BackColor = Me.BackColor
        Me.cmdShowStream.BackColor = Me.BackColor
    End Sub
End Class
End Namespace
