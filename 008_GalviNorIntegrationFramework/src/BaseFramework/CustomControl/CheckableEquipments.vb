' Shows a list of item names as a column of checkboxes, each preceded by a small clickable image
' label, inside the designer panel flpPanel. Three string lists drive the display: all names,
' checked names and disabled names. DisplayLines reconciles the child panels with those lists, and
' each property setter and resize calls it. When the user clicks a checkbox, the control rebuilds
' the lists from the checkbox states and then raises its events. An empty list shows a centred
' link label instead.
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Util

Namespace BaseFramework.CustomControl
Public Class CheckableEquipments
    Implements GalviNor.Util.Form.IRenderControl
    Implements GalviNor.Util.Form.IRefreshBackColor

#Region " Variable "
    ''' <summary>
    ''' Resource identifiers passed to GetString for the message shown by New_Click, the button
    ''' caption and the empty-list text.
    ''' </summary>
    Private Const STR_NEW_COMPRESSOR_DOTS As Integer = 2066
    Private Const STR_NEW As Integer = 3304
    Private Const STR_EMPTY_DOTS As Integer = 4000

    ''' <summary>
    ''' Items are matched against these lists by exact string equality. A name in CheckedItems or
    ''' DisabledItems that is absent from AllItems has no effect.
    ''' </summary>
    Private mcolAllItems As List(Of String)
    Private mcolCheckedItems As List(Of String)
    Private mcolDisabledItems As List(Of String)
    Private mlbEmptyLabel As New Label()
    Private mcmdNew As New Button()
    Private mlbEmptyLinkLabel As New LinkLabel()
    ''' <summary>
    ''' Re-entrancy flag for DisplayLines, set at its start and cleared at its end.
    ''' </summary>
    Private mboolIsDisplaying As Boolean = False
    ''' <summary>
    ''' Remembers the last theme passed to ChangeRender, so the Enabled setter can reapply it.
    ''' </summary>
    Private mobjColorTheme As Form.ColorThemeType
#End Region

#Region " Constructor Destructor "
    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        ' Resizing re-runs DisplayLines, which re-centres the empty-list label against the new
        ' size.
        AddHandler SizeChanged, AddressOf Me.DisplayLines
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        mcolAllItems = New List(Of String)
        mcolCheckedItems = New List(Of String)
        mcolDisabledItems = New List(Of String)

        mlbEmptyLabel.Text = [GetString](STR_EMPTY_DOTS)
        mlbEmptyLabel.AutoSize = True
        mlbEmptyLabel.BackColor = Color.Transparent
        mcmdNew.Text = [GetString](STR_NEW)
        mcmdNew.TextImageRelation = TextImageRelation.ImageAboveText
        mcmdNew.FlatStyle = FlatStyle.Standard
        mcmdNew.FlatAppearance.BorderSize = 0
        mcmdNew.FlatAppearance.MouseOverBackColor = SystemColors.Control
        mcmdNew.FlatAppearance.MouseDownBackColor = SystemColors.Control
        mcmdNew.FlatAppearance.BorderColor = SystemColors.Control
        mcmdNew.AutoSize = True
        mcmdNew.Text = [GetString](STR_NEW)

        mlbEmptyLinkLabel.Text = [GetString](STR_EMPTY_DOTS)
        mlbEmptyLinkLabel.LinkArea = New LinkArea(0, 0)
        mlbEmptyLinkLabel.AutoSize = True
        mlbEmptyLinkLabel.BackColor = Color.Transparent

        Me.Controls.Add(mlbEmptyLabel)
        Me.Controls.Add(mcmdNew)
        Me.Controls.Add(mlbEmptyLinkLabel)

        ' Builds the initial display, which shows the empty link label because all three lists
        ' start empty.
        DisplayLines()

        ' The button and the link label both lead to the same message box. The button also gets
        ' the hand cursor used by the item image labels.
        AddHandler mcmdNew.Click, AddressOf New_Click
        AddHandler mlbEmptyLinkLabel.LinkClicked, AddressOf New_Click
        AddHandler mcmdNew.MouseEnter, AddressOf Loupe_MouseEnter
        AddHandler mcmdNew.MouseLeave, AddressOf Loupe_MouseLeave
    End Sub
#End Region

#Region " Properties "
    <System.ComponentModel.Description("Liste de tous les noms des checkboxs")> _
    <System.ComponentModel.Editor("System.Windows.Forms.Design.StringCollectionEditor, System.Design, " + "Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor))> _
    <System.ComponentModel.Category("Box Content")> _
    Public Property AllItems() As List(Of String)
        Get
            Return mcolAllItems
        End Get
        Set(ByVal value As List(Of String))
            ' Only assigning a new list redraws the control. Adding to or removing from the list
            ' returned by the getter changes nothing on screen until the next DisplayLines call,
            ' for example from a resize.
            mcolAllItems = value
            DisplayLines()
        End Set
    End Property

    <System.ComponentModel.Description("Liste des checkboxs qui sont cochés")> _
   <System.ComponentModel.Editor("System.Windows.Forms.Design.StringCollectionEditor, System.Design, " + "Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor))> _
   <System.ComponentModel.Category("Box Content")> _
    Public Property CheckedItems() As List(Of String)
        Get
            Return mcolCheckedItems
        End Get
        Set(ByVal value As List(Of String))
            mcolCheckedItems = value
            DisplayLines()
        End Set
    End Property

    <System.ComponentModel.Description("Liste des checkboxs qui sont disabled")> _
   <System.ComponentModel.Editor("System.Windows.Forms.Design.StringCollectionEditor, System.Design, " + "Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor))> _
   <System.ComponentModel.Category("Box Content")> _
    Public Property DisabledItems() As List(Of String)
        Get
            Return mcolDisabledItems
        End Get
        Set(ByVal value As List(Of String))
            mcolDisabledItems = value
            DisplayLines()
        End Set
    End Property

    ''' <summary>
    ''' Shadows the base property so that every change to Enabled also reapplies the stored colour
    ''' theme through ChangeRender.
    ''' </summary>
    Public Shadows Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)
            MyBase.Enabled = value
            ChangeRender(mobjColorTheme)
        End Set
    End Property
#End Region

#Region " Event "
    ''' <summary>
    ''' StatusChanged is raised before ItemChecked on every checkbox click, and both are raised
    ''' after the three lists have been rebuilt.
    ''' </summary>
    Public Event StatusChanged()
    Public Event LinkClicked(ByVal Name As String)
    Public Event ItemChecked(ByVal ItemName As String, ByVal isChecked As Boolean)
#End Region

#Region " Method "
    Private Sub DisplayLines()
        Dim objPanel As Panel = Nothing
        Dim objLoupe As Label = Nothing
        Dim objChk As CheckBox = Nothing
        Dim bDone As Boolean = True

        If Me.IsDisposed Then Exit Sub
        ' Prevents a nested run, for example when a SizeChanged raised while controls are being
        ' added calls back into this method.
        If mboolIsDisplaying Then Exit Sub
        mboolIsDisplaying = True

        ' Replaces any list set to Nothing with an empty one, so the later Contains and Sort calls
        ' never see a null list.
        If mcolCheckedItems Is Nothing Then mcolCheckedItems = New List(Of String)
        If mcolDisabledItems Is Nothing Then mcolDisabledItems = New List(Of String)
        If mcolAllItems Is Nothing Then mcolAllItems = New List(Of String)

        ' Something to display
        If mcolAllItems Is Nothing Then
            ' No data to display setup empty label
            mlbEmptyLabel.Visible = True
            mlbEmptyLabel.BringToFront()
            mlbEmptyLabel.Location = [CalculateCenterPosition](mlbEmptyLabel.Size, Me.Size)
        Else
            ' No items: hides the button and centres the link label. The label's position comes
            ' from its current auto-sized Size and this control's Size.
            If mcolAllItems.Count = 0 Then
                mcmdNew.Visible = False
                mlbEmptyLabel.Visible = False
                mlbEmptyLinkLabel.Visible = True
                mlbEmptyLinkLabel.BringToFront()
                mlbEmptyLinkLabel.Location = [CalculateCenterPosition](mlbEmptyLinkLabel.Size, Me.Size)
            Else
                mlbEmptyLinkLabel.Visible = False
                mcmdNew.Visible = False
            End If
        End If

        ' First remove all controls that are not in all items
        While bDone
            ' Removing a control during For Each would break the enumeration, so each pass removes
            ' at most one stale panel and starts over. Example: panels A, B, C with AllItems {B}:
            ' pass 1 removes A, pass 2 removes C, pass 3 finds nothing and the loop ends.
            bDone = False
            For Each objCtl As Control In flpPanel.Controls
                If Not mcolAllItems.Contains(objCtl.Name) Then
                    flpPanel.Controls.Remove(objCtl)
                    For Each objChild As Control In objCtl.Controls
                        ToolTip1.SetToolTip(objChild, Nothing)
                    Next
                    ' Tooltips on the panel's children are cleared first, then the panel and its
                    ' children are disposed.
                    objCtl.Dispose()
                    bDone = True
                    Exit For
                End If
            Next
        End While

        ' Add all items missing in control list
        If mcolAllItems IsNot Nothing Then
            ' Sorts the caller's own list in place. New panels are appended after any that already
            ' exist, so only the newly added items follow the sorted order.
            mcolAllItems.Sort()
            For Each strItem As String In mcolAllItems
                ' ControlCollection keys are compared case-insensitively, so duplicate names, or
                ' names differing only in case, produce a single panel.
                If Not flpPanel.Controls.ContainsKey(strItem) Then
                    ' Generate items controls
                    objPanel = New Panel()
                    objPanel.Margin = New Padding(0)
                    ' The panel and its checkbox share the item name as their Name, which lets
                    ' later code find the checkbox with
                    ' objCtlPanel.Controls.Item(objCtlPanel.Name).
                    objPanel.Name = strItem
                    objPanel.AutoSize = True
                    objPanel.BackColor = Color.Transparent
                    flpPanel.Controls.Add(objPanel)

                    objLoupe = New Label()
                    AddHandler objLoupe.MouseEnter, AddressOf Loupe_MouseEnter
                    AddHandler objLoupe.MouseLeave, AddressOf Loupe_MouseLeave
                    AddHandler objLoupe.Click, AddressOf Loupe_Click
                    objLoupe.Text = ""
                    ' The image label has no Name; its Tag carries the item name that Loupe_Click
                    ' sends in LinkClicked.
                    objLoupe.Tag = strItem
                    objLoupe.Size = New System.Drawing.Size(10, 10)
                    objLoupe.Margin = New Padding(0)
                    objLoupe.ImageList = ImageList1
                    objLoupe.ImageIndex = 0
                    objLoupe.BackColor = Color.Transparent
                    objPanel.Controls.Add(objLoupe)
                    objLoupe.Location = New System.Drawing.Point(1, 3)

                    objChk = New CheckBox
                    objChk.Margin = New Padding(0)
                    AddHandler objChk.Click, AddressOf chkbox_Click
                    AddHandler objChk.MouseEnter, AddressOf Mouse_Enter
                    AddHandler objChk.MouseLeave, AddressOf Mouse_Leave
                    AddHandler objChk.MouseHover, AddressOf ShowToolTip
                    objPanel.Controls.Add(objChk)
                    ' The checkbox sits 15 pixels right of the panel's left edge, leaving room for
                    ' the 10-pixel image label placed at x = 1.
                    objChk.Location = New System.Drawing.Point(15, 0)
                    objChk.Checked = False
                    objChk.AutoSize = True
                    objChk.Name = strItem
                    objChk.Text = strItem
                    objChk.BackColor = Color.Transparent
                End If
            Next

            ' Check all checkeditems and disables
            For Each objCtlPanel As Control In flpPanel.Controls
                ' Example: AllItems {"B","A"}, CheckedItems {"A"}, DisabledItems {"B"} gives
                ' checkbox A checked and enabled, and checkbox B unchecked and disabled.
                If objCtlPanel.Controls.ContainsKey(objCtlPanel.Name) Then
                    If TypeOf objCtlPanel.Controls.Item(objCtlPanel.Name) Is CheckBox Then
                        If mcolCheckedItems.Contains(CType(objCtlPanel.Controls.Item(objCtlPanel.Name), CheckBox).Text) Then
                            CType(objCtlPanel.Controls.Item(objCtlPanel.Name), CheckBox).Checked = True
                        Else
                            CType(objCtlPanel.Controls.Item(objCtlPanel.Name), CheckBox).Checked = False
                        End If

                        If mcolDisabledItems.Contains(CType(objCtlPanel.Controls.Item(objCtlPanel.Name), CheckBox).Text) Then
                            CType(objCtlPanel.Controls.Item(objCtlPanel.Name), CheckBox).Enabled = False
                        Else
                            CType(objCtlPanel.Controls.Item(objCtlPanel.Name), CheckBox).Enabled = True
                        End If
                    End If
                End If
            Next
        Else
            flpPanel.Controls.Clear()
        End If
        mboolIsDisplaying = False
    End Sub

    ''' <summary>
    ''' Rebuilds the three lists from the checkboxes in panel order. It clears the same list objects
    ''' that callers assigned through the properties, so those callers see the new contents.
    ''' </summary>
    Private Sub GenerateSelectionList()
        mcolAllItems.Clear()
        mcolCheckedItems.Clear()
        mcolDisabledItems.Clear()
        ' Add all items missing in control list
        For Each objCtlPanel As Control In flpPanel.Controls
            mcolAllItems.Add(objCtlPanel.Name)
            If objCtlPanel.Controls.ContainsKey(objCtlPanel.Name) Then
                If TypeOf objCtlPanel.Controls.Item(objCtlPanel.Name) Is CheckBox Then
                    Dim objChk As CheckBox = CType(objCtlPanel.Controls.Item(objCtlPanel.Name), CheckBox)
                    If objChk.Checked Then mcolCheckedItems.Add(objChk.Text)
                    If Not objChk.Enabled Then mcolDisabledItems.Add(objChk.Text)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Stores the theme before applying it, so the Enabled setter can repeat it later.
    ''' </summary>
    Public Sub ChangeRender(ByVal Theme As Form.ColorThemeType) Implements Form.IRenderControl.ChangeRender
        mobjColorTheme = Theme
        Form.ColorTheme.RefreshControlBackColor(Me, Theme)
    End Sub

#End Region

    ''' <summary>
    ''' Shows a fixed resource string. No item is added.
    ''' </summary>
    Private Sub New_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MessageBox.Show([GetString](STR_NEW_COMPRESSOR_DOTS))
    End Sub

    ''' <summary>
    ''' Re-enables flpPanel first, then passes this control's Enabled state to EnabledControl along
    ''' with the panel.
    ''' </summary>
    Private Sub Control_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        flpPanel.Enabled = True
        [EnabledControl](flpPanel, Me.Enabled)
        mlbEmptyLabel.Enabled = Me.Enabled
    End Sub

    ''' <summary>
    ''' Forwards mouse enter and leave from each checkbox to this control's own MouseEnter and
    ''' MouseLeave events.
    ''' </summary>
    Private Sub Mouse_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.OnMouseEnter(e)
    End Sub

    Private Sub Mouse_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.OnMouseLeave(e)
    End Sub

    Private Sub chkbox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' A CheckBox toggles Checked before raising Click, so the rebuilt lists and the
        ' ItemChecked argument already hold the new state.
        GenerateSelectionList()
        RaiseEvent StatusChanged()
        If sender IsNot Nothing Then
            If TypeOf sender Is CheckBox Then
                RaiseEvent ItemChecked(CType(sender, CheckBox).Text, CType(sender, CheckBox).Checked)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared by the item image labels and the new button to show a hand cursor while hovering.
    ''' </summary>
    Private Sub Loupe_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf sender Is Control Then
            CType(sender, Control).Cursor = Cursors.Hand
        End If
    End Sub

    Private Sub Loupe_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf sender Is Control Then
            CType(sender, Control).Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Takes focus first, then raises LinkClicked with the item name held in Tag. Controls without
    ''' a Tag raise nothing.
    ''' </summary>
    Private Sub Loupe_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Focus()
        If TypeOf sender Is Control Then
            If CType(sender, Control).Tag IsNot Nothing Then
                RaiseEvent LinkClicked(CType(CType(sender, Control).Tag, String))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the tooltip text to the checkbox's own text each time the mouse hovers over it.
    ''' </summary>
    Private Sub ShowToolTip(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ctrTmp As Control = Nothing

        If TypeOf sender Is Control Then
            ctrTmp = CType(sender, Control)
            ToolTip1.SetToolTip(ctrTmp, ctrTmp.Text)
        End If
    End Sub

End Class
End Namespace
