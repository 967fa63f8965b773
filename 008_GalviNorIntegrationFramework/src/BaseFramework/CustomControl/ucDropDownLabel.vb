' A title label that doubles as a drop-down selector. Clicking the title, arrow or title panel
' toggles a list shown just below the title. Picking an item raises DropDownMenuItemChanged with
' its text and changes the title to "Title (item)". Items come only from the DropDownMenuList
' setter. When the list is empty, the toggle, cursor and arrow all stay inert.
Imports GalviNor.Util

Namespace BaseFramework.CustomControl
Public Class ucDropDownLabel
  Public Event DropDownMenuItemChanged(ItemName As String)
  Private mstrTitle As String = "Unit"
  ''' <summary>
  ''' Set only by ShowDropDownMenu and HideDropDownMenu; changing DropDownList.Visible elsewhere
  ''' would make the next toggle act the wrong way round.
  ''' </summary>
  Private mboolIsOpen As Boolean = False
  Private marrDropDownList As New List(Of String)
  Private mobjHighlightColor As Color = SystemColors.ControlDarkDark
#Region "Contructeurs "
  Sub New()
    InitializeComponent()
    InitializeEventHandlers()
    RefreshControl()
  End Sub
#End Region
#Region "PROPRIETES"
  <System.ComponentModel.Description("Titre de la barre")>
  <System.ComponentModel.Category("Look and feel")>
  Public Property Title() As String
    Get
      Return (mstrTitle)
    End Get
    Set(ByVal Value As String)
      mstrTitle = Value
      RefreshControl()
    End Set
  End Property

  Public Property DropDownMenuList() As List(Of String)
    Get
      Return marrDropDownList
    End Get
    Set(ByVal value As List(Of String))
      ' Items reload only here, so editing the list returned by the getter does not change the
      ' shown items until the setter is called again.
      marrDropDownList = value
      LoadDropDownList()
    End Set
  End Property
  <System.ComponentModel.Description("Couleur du background lorsque le titre est highlight")>
  <System.ComponentModel.Category("Look and feel")>
  Public Property HighlightColor() As Color
    Get
      Return (mobjHighlightColor)
    End Get
    Set(ByVal Value As Color)
      mobjHighlightColor = Value
    End Set
  End Property
#End Region
  Private Sub InitializeEventHandlers()
    AddHandler lbTitle.MouseEnter, Sub() HighlightTitle()
    AddHandler cmdExpand.MouseEnter, Sub() HighlightTitle()
    AddHandler PanelTitle.MouseEnter, Sub() HighlightTitle()
    AddHandler Me.MouseEnter, Sub() HighlightTitle()

    AddHandler lbTitle.MouseLeave, Sub() UnlightTitle()
    AddHandler cmdExpand.MouseLeave, Sub() UnlightTitle()
    AddHandler PanelTitle.MouseLeave, Sub() UnlightTitle()
    AddHandler Me.MouseLeave, Sub() UnlightTitle()

    AddHandler lbTitle.Click, Sub() HideAndShowDropDownMenu()
    AddHandler cmdExpand.Click, Sub() HideAndShowDropDownMenu()
    AddHandler PanelTitle.Click, Sub() HideAndShowDropDownMenu()
    ' A click in the list closes it after the selection is made.
    AddHandler DropDownList.Click, Sub() HideDropDownMenu()
    AddHandler DropDownList.SelectedIndexChanged, AddressOf DropDownItemChanged
  End Sub
  Private Sub HighlightTitle()
    ' With no items the cursor stays default, so the control does not look clickable.
    If DropDownList.Items.Count = 0 Then Exit Sub
    Me.Cursor = Cursors.Hand
  End Sub
  Private Sub UnlightTitle()
    If DropDownList.Items.Count = 0 Then Exit Sub
    Me.Cursor = Cursors.Default
  End Sub

  Private Sub HideAndShowDropDownMenu()
    If mboolIsOpen Then
      HideDropDownMenu()
    Else
      ShowDropDownMenu()
    End If
  End Sub
  Private Sub ShowDropDownMenu()
    If DropDownList.Items.Count = 0 Then Exit Sub
    DropDownList.Visible = True
    DropDownList.BringToFront()
    mboolIsOpen = True

  End Sub

  Private Sub HideDropDownMenu()
    If DropDownList.Items.Count = 0 Then Exit Sub
    DropDownList.Visible = False
    DropDownList.BringToFront()
    mboolIsOpen = False
  End Sub

  Private Sub RefreshControl()
    ' With title "Unit" and "mm" selected, the label reads "Unit (mm)". With no items or an empty
    ' title, only the bare title shows and the arrow is hidden.
    If DropDownList.Items.Count = 0 Or UtilModule.IsNullOrEmptyString(mstrTitle) Then
      lbTitle.Text = mstrTitle
      cmdExpand.Visible = False
    Else
      lbTitle.Text = mstrTitle & " (" & DropDownList.SelectedItem & ")"
      cmdExpand.Visible = True
    End If
    ' The arrow sits just right of the label, and the list sits under the title panel at the same
    ' width.
    cmdExpand.Left = lbTitle.Left + lbTitle.Width
    DropDownList.Top = PanelTitle.Top + PanelTitle.Height
    DropDownList.Width = PanelTitle.Width
  End Sub
  Private Sub DropDownItemChanged(sender As Object, e As EventArgs)
    ' The event is raised before RefreshControl, so handlers still see the previous title text.
    RaiseEvent DropDownMenuItemChanged(DropDownList.SelectedItem)
    RefreshControl()
  End Sub


  Private Sub LoadDropDownList()
    ' A Nothing list keeps the current items.
    If marrDropDownList Is Nothing Then Exit Sub
    DropDownList.Items.Clear()
    For Each Item In marrDropDownList
      DropDownList.Items.Add(Item)
    Next
    If DropDownList.Items.Count > 0 Then
      ' Moving from no selection to index 0 fires SelectedIndexChanged, so each load reports the
      ' first item through DropDownMenuItemChanged.
      DropDownList.SelectedIndex = 0
    End If
    RefreshControl()
  End Sub

End Class
End Namespace
