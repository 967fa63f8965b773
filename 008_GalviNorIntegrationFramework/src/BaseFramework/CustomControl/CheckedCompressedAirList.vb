' Shows a scrollable list of compressed-air items, one row each, with a magnifier label, a check
' box with the item name, and an editable outlet-temperature text box. The properties hold the
' item dictionary and three lists: disabled names, checked names and error keys. Every setter
' redraws through DisplayLines, and most also call PositionningControl so the columns line up
' under the headers. DisplayLines reuses existing rows when their tags still match the dictionary,
' and rebuilds them all otherwise. User actions come back to the host as ItemCheckChanged,
' TemperatureOutValidating and LinkClicked.
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util

Namespace BaseFramework.CustomControl
Public Class CheckedCompressedAirList
    Implements Util.Form.IRefreshBackColor

#Region " Constants "
    ''' <summary>
    ''' These are resource identifiers passed to ResourcesUtil.GetString, not literal values.
    ''' </summary>
    Private Const STR_COMPRESSOR As Integer = 2200
    Private Const STR_EMPTY_DOTS As Integer = 4000
    Private Const STR_TOUT As Integer = 4100
    ''' <summary>
    ''' Added to every row's top in DisplayLines; at 0 the rows sit directly against each other.
    ''' </summary>
    Private Const VERTICAL_DISTANCE As Integer = 0
#End Region

#Region " Variables "
    Private mintSplitterDistance As Integer
    ''' <summary>
    ''' Set while PositionningControl moves the splitter itself, so Splitter_Moved ignores the
    ''' SplitterMoved event that this raises.
    ''' </summary>
    Private mboolIsPositionning As Boolean = False
    ''' <summary>
    ''' Set while Key_Pressed moves focus after Enter, so the Validating event raised by leaving the
    ''' text box does not report the value a second time.
    ''' </summary>
    Private mboolToutChanging As Boolean = False
    Private mstrHeader1Caption As String = ResourcesUtil.GetString(STR_COMPRESSOR)
    Private mstrHeader2Caption As String = ResourcesUtil.GetString(STR_TOUT)
    ''' <summary>
    ''' Key is the row identifier stored in the check box and text box Tags; the value's Name is the
    ''' check box caption.
    ''' </summary>
    Private mcolAllItems As Dictionary(Of String, StructCoolingSystemLink)
    ''' <summary>
    ''' Disabled and checked items are matched by item Name, while mcolErrorItems is matched by
    ''' dictionary key (see DisplayLines).
    ''' </summary>
    Private mcolDisabledItems As List(Of String)
    Private mcolCheckedItems As List(Of String)
    Private mcolErrorItems As List(Of String)
    ''' <summary>
    ''' Lives in panelBottom and is shown centred there only when there are no items.
    ''' </summary>
    Private mlbEmptyLabel As New Label
    Private mobjTemperatureUnit As AUnit = Temperature.Unit.Celsius
#End Region

#Region " Events "
    Public Event ItemCheckChanged(ByVal ItemName As String, ByVal IsChecked As Boolean)
    Public Event TemperatureOutValidating(ByVal Sender As Object, ByVal ItemName As String, ByVal Tout As Temperature)
    Public Event LinkClicked(ByVal Name As String)
#End Region

#Region " Constructor "
    Public Sub New()
        InitializeComponent()
        ' Assigns the Integer 20 through implicit conversion to its string form.
        TextBox1.Text = 20
        InitializeEventHandler()

        mlbEmptyLabel.Text = ResourcesUtil.GetString(STR_EMPTY_DOTS)
        mlbEmptyLabel.AutoSize = True
        mlbEmptyLabel.BackColor = Color.Transparent
        panelBottom.Controls.Add(mlbEmptyLabel)

        ' Captures the splitter position present at construction, so PositionningControl has a
        ' value to restore before any caller sets one.
        mintSplitterDistance = SplitContainer1.SplitterDistance

        mcolAllItems = New Dictionary(Of String, StructCoolingSystemLink)
        mcolDisabledItems = New List(Of String)
        mcolCheckedItems = New List(Of String)
        mcolErrorItems = New List(Of String)

        'Delete dummy
        SplitContainer2.Panel1.Controls.Clear()
        ' Row controls are only ever created by DisplayLines, which expects both panels to hold
        ' nothing but its own labels, check boxes and text boxes.
        SplitContainer2.Panel2.Controls.Clear()
    End Sub
#End Region

#Region " Event Handler "
    Private Sub InitializeEventHandler()
        AddHandler SplitContainer1.SplitterMoved, AddressOf Splitter_Moved

        AddHandler Me.SizeChanged, AddressOf Control_SizeChanged
    End Sub
#End Region

#Region " Accessors "
    <System.ComponentModel.Description("Distance du splitter")> _
    <System.ComponentModel.Category("Look and feel")> _
    Public Property SplitterDistance() As Integer
        Get
            Return mintSplitterDistance
        End Get
        Set(ByVal value As Integer)
            Me.mintSplitterDistance = value
            PositionningControl()
        End Set
    End Property

    ''' <summary>
    ''' Changing the unit redraws every text box, converting each stored Tout into the new unit, and
    ''' also updates the header symbol.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property TemperatureUnit() As AUnit
        Get
            Return Me.mobjTemperatureUnit
        End Get
        Set(ByVal value As AUnit)
            Me.mobjTemperatureUnit = value
            DisplayLines()
            PositionningControl()
        End Set
    End Property

    <System.ComponentModel.Description("Texte du titre de la 1ère colonne")> _
    <System.ComponentModel.Category("Look and feel")> _
    Public Property Header1Caption() As String
        Get
            Return mstrHeader1Caption
        End Get
        Set(ByVal value As String)
            mstrHeader1Caption = value
            DisplayLines()
        End Set
    End Property

    <System.ComponentModel.Description("Texte du titre de la 2ème colonne")> _
    <System.ComponentModel.Category("Look and feel")> _
    Public Property Header2Caption() As String
        Get
            Return mstrHeader2Caption
        End Get
        Set(ByVal value As String)
            mstrHeader2Caption = value
            DisplayLines()
        End Set
    End Property

    ''' <summary>
    ''' Replacing the dictionary is the main way to load data. Rows whose key and name still match
    ''' are reused, and any mismatch rebuilds all rows.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property AllItems() As Dictionary(Of String, StructCoolingSystemLink)
        Get
            Return Me.mcolAllItems
        End Get
        Set(ByVal value As Dictionary(Of String, StructCoolingSystemLink))
            Me.mcolAllItems = value
            DisplayLines()
            PositionningControl()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property DisabledItems() As List(Of String)
        Get
            Return Me.mcolDisabledItems
        End Get
        Set(ByVal value As List(Of String))
            Me.mcolDisabledItems = value
            DisplayLines()
            PositionningControl()
        End Set
    End Property

    ''' <summary>
    ''' Item_CheckChanged edits this same list instance in place when the user ticks a box, so
    ''' callers holding the reference see live changes.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property CheckedItems() As List(Of String)
        Get
            Return Me.mcolCheckedItems
        End Get
        Set(ByVal value As List(Of String))
            Me.mcolCheckedItems = value
            DisplayLines()
            PositionningControl()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property ErrorItems() As List(Of String)
        Get
            Return Me.mcolErrorItems
        End Get
        Set(ByVal value As List(Of String))
            Me.mcolErrorItems = value
            DisplayLines()
            PositionningControl()
        End Set
    End Property

    ''' <summary>
    ''' The getter reads panelBottom rather than the base control. Keeping both in step is what lets
    ''' new text boxes copy panelBottom.BackColor.
    ''' </summary>
    Public Overrides Property BackColor() As System.Drawing.Color
        Get
            Return panelBottom.BackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            panelBottom.BackColor = Value

            MyBase.BackColor = Value
        End Set
    End Property
#End Region

#Region " Methods "
    ''' <summary>
    ''' Fills 26 sample items. Even indexes are disabled and multiples of 5 are checked, so item 10
    ''' is both disabled and checked.
    ''' </summary>
    Private Sub InitializeCollection()
        mcolAllItems.Clear()
        For i As Integer = 0 To 25
            Dim objItem As New StructCoolingSystemLink
            objItem.Name = ResourcesUtil.GetString(STR_COMPRESSOR) & i.ToString
            objItem.Tout = New Temperature(i, TemperatureUnit)

            ' The Integer key is converted to String, so the keys are "0" to "25".
            mcolAllItems.Add(i, objItem)
            If i Mod 2 = 0 Then
                mcolDisabledItems.Add(objItem.Name)
            End If
            If i Mod 5 = 0 Then
                mcolCheckedItems.Add(objItem.Name)
            End If
        Next
        DisplayLines()
    End Sub

    ''' <summary>
    ''' Aligns the row area with the header: SplitContainer2 takes the same splitter distance as
    ''' SplitContainer1, and the row area's height follows its content.
    ''' </summary>
    Private Sub PositionningControl()
        mboolIsPositionning = True
        Dim intControlHeight = 0

        ' This raises SplitterMoved; mboolIsPositionning keeps Splitter_Moved from re-entering.
        SplitContainer1.SplitterDistance = mintSplitterDistance
        panelBottom.Location = New Point(0, SplitContainer1.Height)
        SplitContainer2.Location = New Point(0, 0)
        SplitContainer2.SplitterDistance = SplitContainer1.SplitterDistance

        ' The bottom edge of the lowest control in Panel1 gives the height of all rows. With 3
        ' rows of 17 pixels it is 51.
        For Each ctr As Control In SplitContainer2.Panel1.Controls
            If ctr.Top + ctr.Height > intControlHeight Then intControlHeight = ctr.Top + ctr.Height
        Next

        ' Fills the space under the header with a 5 pixel margin. A 300x200 control with a 25
        ' pixel header gives a 295x170 panel.
        panelBottom.Size = New Size(Me.Width - 5, Me.Height - SplitContainer1.Height - 5)
        SplitContainer2.Size = New Size(SplitContainer1.Width - 20, intControlHeight)

        mboolIsPositionning = False
    End Sub

    Private Sub DisposeRows()
        For Each pnl As Control In New Control() {SplitContainer2.Panel1, SplitContainer2.Panel2}
            ' Iterates backwards because disposing a child removes it from its parent's Controls
            ' collection, which would make a forward index skip items.
            For i As Integer = pnl.Controls.Count - 1 To 0 Step -1
                pnl.Controls(i).Dispose()
            Next
            pnl.Controls.Clear()
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds or refreshes every row from mcolAllItems and the three lists. Setting Checked here
    ''' raises CheckedChanged when the value changes, so ItemCheckChanged can fire during a redraw.
    ''' </summary>
    Private Sub DisplayLines()
        Dim lbLoupe As New System.Windows.Forms.Label
        Dim ckName As System.Windows.Forms.CheckBox
        Dim txbTemperature As System.Windows.Forms.TextBox = Nothing
        Dim Top As Integer = 0
        Dim boolGoodTag As Boolean = True

        Dim cknNameDic As New Dictionary(Of String, CheckBox)

        Label1.Text = mstrHeader1Caption
        ' The second header always shows the current unit symbol in parentheses after the caption.
        lbTemperatureHeader.Text = mstrHeader2Caption & " (" & mobjTemperatureUnit.Symbol & ")"


        ' A Nothing or empty dictionary shows the centred empty label and disposes all rows before
        ' leaving.
        If mcolAllItems Is Nothing Then
            SplitContainer2.BackColor = SystemColors.Control
            SplitContainer2.Panel1.BackColor = Color.Transparent
            SplitContainer2.Panel2.BackColor = Color.Transparent

            mlbEmptyLabel.Visible = True
            mlbEmptyLabel.BringToFront()
            mlbEmptyLabel.Location = CalculateCenterPosition(mlbEmptyLabel.Size, panelBottom.Size)
            DisposeRows()
            Exit Sub
        ElseIf mcolAllItems.Count = 0 Then
            SplitContainer2.BackColor = SystemColors.Control
            SplitContainer2.Panel1.BackColor = Color.Transparent
            SplitContainer2.Panel2.BackColor = Color.Transparent

            mlbEmptyLabel.Visible = True
            mlbEmptyLabel.BringToFront()

            mlbEmptyLabel.Location = CalculateCenterPosition(mlbEmptyLabel.Size, panelBottom.Size)
            DisposeRows()
            Exit Sub
        Else
            SplitContainer2.BackColor = System.Drawing.SystemColors.Window
            SplitContainer2.Panel1.BackColor = Color.Transparent
            SplitContainer2.Panel2.BackColor = Color.Transparent

            mlbEmptyLabel.Visible = False
        End If

        'We will consider that if tag don't match code, we should construct a new collection
        For Each cn As Control In SplitContainer2.Panel1.Controls
            ' A check box is stale if its Tag key is missing from the dictionary or now maps to a
            ' different name. One stale box forces a full rebuild. Boxes are then indexed by their
            ' text for reuse, and for a duplicate name the first one wins.
            If TypeOf cn Is CheckBox Then
                If mcolAllItems.ContainsKey(cn.Tag) Then
                    If Not mcolAllItems(cn.Tag).Name.Equals(cn.Text) Then
                        boolGoodTag = False
                    End If
                Else
                    boolGoodTag = False
                End If
                If Not cknNameDic.ContainsKey(cn.Text) Then
                    cknNameDic.Add(cn.Text, cn)
                End If
            End If
        Next

        ' Added keys alone do not trigger a rebuild: matching rows are kept and only the new keys
        ' get fresh rows below.
        If Not boolGoodTag Then
            DisposeRows()
            cknNameDic = New Dictionary(Of String, CheckBox)
        End If

        For Each strName As String In mcolAllItems.Keys
            If cknNameDic.ContainsKey(mcolAllItems(strName).Name) Then
                'Si déjà dans la liste
                ckName = cknNameDic(mcolAllItems(strName).Name)
                For Each ctr As Control In SplitContainer2.Panel1.Controls
                    ' The magnifier label is found by item Name, because its Tag holds the name.
                    If ctr.Tag = mcolAllItems(strName).Name Then
                        lbLoupe = CType(ctr, Label)
                        Exit For
                    End If
                Next
                For Each ctr As Control In SplitContainer2.Panel2.Controls
                    ' The text box shares the check box's Tag, which is the dictionary key.
                    If ctr.Tag = ckName.Tag Then
                        txbTemperature = ctr
                        Exit For
                    End If
                Next
            Else
                'Si nouveau
                'Creation des items
                lbLoupe = New System.Windows.Forms.Label
                SplitContainer2.Panel1.Controls.Add(lbLoupe)

                AddHandler lbLoupe.MouseEnter, AddressOf Loupe_MouseEnter
                AddHandler lbLoupe.MouseLeave, AddressOf Loupe_MouseLeave
                AddHandler lbLoupe.Click, AddressOf Loupe_Click

                lbLoupe.Name = "lbLoupe" & strName.ToString
                ' LinkClicked reports this Tag, so the host receives the item Name, not the key.
                lbLoupe.Tag = mcolAllItems(strName).Name
                lbLoupe.BackColor = Color.Transparent

                ckName = New System.Windows.Forms.CheckBox
                SplitContainer2.Panel1.Controls.Add(ckName)

                AddHandler ckName.CheckedChanged, AddressOf Item_CheckChanged
                AddHandler ckName.MouseHover, AddressOf ShowToolTip

                ckName.Text = mcolAllItems(strName).Name
                ' The key in this Tag ties the check box to its text box in Item_CheckChanged and
                ' TemperatureOut_Validating.
                ckName.Tag = strName.ToString
                ckName.BackColor = Color.Transparent

                txbTemperature = New TextBox
                txbTemperature.TextAlign = HorizontalAlignment.Center
                SplitContainer2.Panel2.Controls.Add(txbTemperature)

                AddHandler txbTemperature.Validating, AddressOf TemperatureOut_Validating
                AddHandler txbTemperature.KeyPress, AddressOf Key_Pressed
                AddHandler txbTemperature.TextChanged, AddressOf Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged

                txbTemperature.Tag = strName.ToString
                txbTemperature.Width = SplitContainer2.Panel2.Width

                txbTemperature.BorderStyle = System.Windows.Forms.BorderStyle.None
                txbTemperature.BackColor = panelBottom.BackColor
            End If

            If lbLoupe IsNot Nothing Then
                lbLoupe.AutoSize = False
                lbLoupe.Text = ""
                ' Offset 3 pixels down and placed left of the check box, which starts at x = 16.
                lbLoupe.Location = New System.Drawing.Point(3, Top + VERTICAL_DISTANCE + 3)
                lbLoupe.Size = New System.Drawing.Size(10, 10)
                lbLoupe.ImageList = ImageList1
                lbLoupe.ImageIndex = 0
            End If

            ckName.AutoSize = True
            ckName.AutoEllipsis = True
            ' Each row's top is the previous check box's bottom (see the end of the loop), so rows
            ' stack without gaps.
            ckName.Location = New System.Drawing.Point(16, Top + VERTICAL_DISTANCE)

            'Set disabled value
            If mcolDisabledItems.Contains(mcolAllItems(strName).Name) Then
                ckName.Enabled = False
            Else
                ckName.Enabled = True
            End If

            'Set checked value
            If mcolCheckedItems.Contains(mcolAllItems(strName).Name) Then
                ckName.Checked = True
            Else
                ckName.Checked = False
            End If

            ' The final Enabled state comes from the last test below: the text box is editable
            ' only when its item is checked and not disabled.
            If txbTemperature IsNot Nothing Then
                'Set disabled item
                If mcolDisabledItems.Contains(mcolAllItems(strName).Name) Then
                    txbTemperature.Enabled = False
                Else
                    txbTemperature.Enabled = True
                End If

                'Set error item
                If mcolErrorItems.Contains(strName) Then
                    ' Error highlighting looks up the dictionary key, unlike the disabled and
                    ' checked lookups, which use the Name.
                    txbTemperature.ForeColor = Util.Constants.INVALID_FORECOLOR
                Else
                    txbTemperature.ForeColor = Util.Constants.VALID_FORECOLOR
                End If

                'Set temperature out enabled
                If ckName IsNot Nothing AndAlso ckName.Checked AndAlso Not mcolDisabledItems.Contains(mcolAllItems(strName).Name) Then
                    txbTemperature.Enabled = True
                Else
                    txbTemperature.Enabled = False
                End If

                ' Converts the stored Tout into the current display unit and shows one decimal, so
                ' 20 displays as 20.0 in the current culture's format.
                txbTemperature.Text = FormatNumber(mcolAllItems(strName).Tout.Value(mobjTemperatureUnit), 1)
                txbTemperature.BackColor = System.Drawing.Color.White
                txbTemperature.Location = New Point(3, ckName.Top + 1)
                txbTemperature.Anchor = AnchorStyles.Right Or AnchorStyles.Left Or AnchorStyles.Top

            End If

            ' Advances by the auto-sized check box height. With height 17, rows start at 0, 17, 34
            ' and so on.
            Top = ckName.Top + ckName.Height
        Next

    End Sub
#End Region

#Region " Control Event "
    ''' <summary>
    ''' First turns the containers on, then pushes Me.Enabled into each panel through
    ''' EnabledControl, and finally sets the containers themselves to match.
    ''' </summary>
    Private Sub Control_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        SplitContainer1.Enabled = True
        panelBottom.Enabled = True
        SplitContainer2.Enabled = True

        EnabledControl(SplitContainer1.Panel1, Me.Enabled)
        EnabledControl(SplitContainer1.Panel2, Me.Enabled)
        SplitContainer1.Enabled = Me.Enabled
        EnabledControl(SplitContainer2.Panel1, Me.Enabled)
        EnabledControl(SplitContainer2.Panel2, Me.Enabled)
        SplitContainer2.Enabled = Me.Enabled
        panelBottom.Enabled = Me.Enabled
        mlbEmptyLabel.Enabled = Me.Enabled
    End Sub
#End Region

#Region " Splitter Event "
    Private Sub Splitter_Moved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs)
        ' This runs only for a splitter drag by the user; the new distance is stored so later
        ' repositioning keeps it.
        If mboolIsPositionning Then Exit Sub

        mintSplitterDistance = SplitContainer1.SplitterDistance
        PositionningControl()
    End Sub
#End Region

#Region " Controls Event "
    Private Sub Control_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        PositionningControl()
    End Sub

    Private Sub Item_CheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not TypeOf sender Is CheckBox Then Exit Sub
        Dim ckSender As CheckBox = sender

        If ckSender.Checked Then
            ' Keeps mcolCheckedItems in step with the user's click by item Name, without adding
            ' duplicates.
            If Not mcolCheckedItems.Contains(ckSender.Text) Then mcolCheckedItems.Add(ckSender.Text)
        Else
            If mcolCheckedItems.Contains(ckSender.Text) Then mcolCheckedItems.Remove(ckSender.Text)
        End If

        ' Enables the text box that has the same key Tag, so temperatures can be edited only on
        ' checked rows.
        For Each ctr As Control In SplitContainer2.Panel2.Controls
            If ctr.Tag = ckSender.Tag Then
                ctr.Enabled = ckSender.Checked
                Exit For
            End If
        Next

        RaiseEvent ItemCheckChanged(ckSender.Text, ckSender.Checked)
    End Sub

    ''' <summary>
    ''' Text that does not parse as a Decimal in the current culture is reported as -1 in the
    ''' current display unit.
    ''' </summary>
    Private Sub TemperatureOut_Validating(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolToutChanging Then Exit Sub
        If Not TypeOf sender Is TextBox Then Exit Sub
        Dim txbSender As TextBox = CType(sender, TextBox)

        Dim dclTemperature As Decimal = -1
        Dim strName As String = ""

        If Not Decimal.TryParse(txbSender.Text, dclTemperature) Then
            dclTemperature = -1
        End If

        mboolToutChanging = True
        mboolToutChanging = False

        ' Looks in Panel1 for the control whose Tag equals this text box's key; that key becomes
        ' the ItemName of the event.
        For Each ctr As Control In SplitContainer2.Panel1.Controls
            If ctr.Tag.Equals(txbSender.Tag) Then
                strName = ctr.Tag
                Exit For
            End If
        Next

        RaiseEvent TemperatureOutValidating(Me, strName, New Temperature(dclTemperature, mobjTemperatureUnit))
    End Sub

    Private Sub ShowToolTip(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not TypeOf sender Is Control Then Exit Sub
        Dim ctrSender As Control = sender

        ' Shows the full name as a tooltip, since AutoEllipsis may cut it short on narrow columns.
        ToolTip1.SetToolTip(ctrSender, ctrSender.Text)
    End Sub


    Private Sub Loupe_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not TypeOf sender Is Control Then Exit Sub
        Dim ctrSender As Control = sender

        ctrSender.Cursor = Cursors.Hand
    End Sub

    Private Sub Loupe_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not TypeOf sender Is Control Then Exit Sub
        Dim ctrSender As Control = sender

        ctrSender.Cursor = Cursors.Default
    End Sub

    Private Sub Loupe_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Focus moves to this control before the host is notified.
        Me.Focus()
        If Not TypeOf sender Is Control Then Exit Sub
        Dim ctrSender As Control = sender
        If ctrSender.Tag Is Nothing Then Exit Sub

        RaiseEvent LinkClicked(ctrSender.Tag)
    End Sub

    Private Sub Key_Pressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Enter is swallowed and validates explicitly, then moves focus to the next control.
        If e.KeyChar = ChrW(Keys.Return) Then
            e.Handled = True
            TemperatureOut_Validating(sender, e)
            If TypeOf sender Is Control Then
                Dim ctrSender As Control = sender
                ' Guards the Validating event raised by leaving the text box, so Enter reports the
                ' value only once.
                mboolToutChanging = True
                Try
                    Me.SelectNextControl(ctrSender, True, True, True, True)
                Finally
                    mboolToutChanging = False
                End Try
            End If
        Else
            ' Any other key rejected by IsValidDigit is dropped, so it never reaches the text box.
            If Not IsValidDigit(e.KeyChar) Then
                e.Handled = True
            End If
        End If
    End Sub
#End Region
End Class
End Namespace
