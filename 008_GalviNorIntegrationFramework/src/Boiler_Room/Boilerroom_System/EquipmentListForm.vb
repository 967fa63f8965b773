' Builds a run of checkboxes, one per equipment string, inside a supplied control collection and
' keeps a list of selected names and a list of excluded names in step with them. GenerateList lays
' the boxes out left to right from Top/Left and wraps to a new row when a row goes past Left +
' Width. It then reports the row count through ListLayoutDone. Each box is named "chk" & Name &
' text, and that prefix is how the other methods find this list's boxes. The shared mboolIsLoading
' flag stops the other methods from running while the boxes are being changed from code.
Imports GalviNor.Util
Imports GalviNor.Integration.LanguageResources

Namespace Boiler_Room.Boilerroom_System
Public Class EquipmentListForm
    Private mstrName As String
    Private mstrEquipments As List(Of String)
    Private mobjControls As System.Windows.Forms.Control.ControlCollection
    ''' <summary>
    ''' Holds only the boxes made by the last GenerateList. ClearList replaces it with a new empty
    ''' list after removing those boxes from the form.
    ''' </summary>
    Private marrCheckBoxes As IList(Of CheckBox) = New List(Of CheckBox)
    Private mintTop As Integer
    Private mintWidth As Integer
    Private mintLeft As Integer
    ''' <summary>
    ''' Row count of the current layout. It starts at 1 in GenerateList, is set to 0 by ClearList,
    ''' and is passed out with ListLayoutDone.
    ''' </summary>
    Private mintCptLignes As Integer
    Private strSelectedNames As List(Of String)
    Private strExcludedNames As List(Of String)
    ''' <summary>
    ''' Guard flag: while it is True, clicks, selection rebuilds, re-checking and exclusion all exit
    ''' at once. Each of them sets it back to False when it finishes.
    ''' </summary>
    Private mboolIsLoading As Boolean = False

    Private Const STR_CHECKBOX_EQUIP_LIST_IN_FORM_NOT_INIT_PROPERLY As Integer = 1104

    Public Event StatusChanged()
    Public Event ListLayoutDone(ByVal Lines As Integer)
    Public Property Controls() As System.Windows.Forms.Control.ControlCollection
        Get
            Controls = mobjControls
        End Get
        Set(ByVal Value As System.Windows.Forms.Control.ControlCollection)
            mobjControls = Value
        End Set
    End Property
    Public Property Equipments() As List(Of String)
        Get
            Equipments = mstrEquipments
        End Get
        Set(ByVal Value As List(Of String))
            mstrEquipments = Value
        End Set
    End Property
    Public Property Top() As Integer
        Get
            Top = mintTop
        End Get
        Set(ByVal Value As Integer)
            mintTop = Value
        End Set
    End Property
    Public Property Left() As Integer
        Get
            Left = mintLeft
        End Get
        Set(ByVal Value As Integer)
            mintLeft = Value
        End Set
    End Property
    Public Property Width() As Integer
        Get
            Width = mintWidth
        End Get
        Set(ByVal Value As Integer)
            mintWidth = Value
        End Set
    End Property
    Public Property Name() As String
        Get
            Name = mstrName
        End Get
        Set(ByVal Value As String)
            mstrName = Value
        End Set
    End Property
    Public Property SelectionList() As List(Of String)
        Get
            ' The getter rebuilds the list from the boxes' current Checked state, so the value
            ' read reflects clicks made since the last read.
            Call GenerateSelectionList()
            SelectionList = strSelectedNames
        End Get
        Set(ByVal Value As List(Of String))
            strSelectedNames = Value
            Call CheckSelectedNames()
        End Set
    End Property
    Public Property ExclusionList() As List(Of String)
        Get
            ' Setting this disables and unchecks every matching box straight away. GenerateList
            ' applies it again after a new layout.
            ExclusionList = strExcludedNames
        End Get
        Set(ByVal Value As List(Of String))
            strExcludedNames = Value
            Call ExcludeNames()
        End Set
    End Property

    Public Sub New(ByVal [Name] As String)
        ' Top, Left and Width default to 1, so a Width left at its default makes almost every box
        ' wrap onto its own row.
        strSelectedNames = Nothing
        mobjControls = Nothing
        mstrEquipments = Nothing
        mstrName = [Name]
        mintTop = 1
        mintLeft = 1
        mintWidth = 1
    End Sub
    Public Sub New(ByVal EquipmentList As EquipmentListForm)
        ' The copy takes the selection and equipment names into new lists but shares the same
        ' Controls collection as the source. The exclusion list is not copied.
        Me.New(EquipmentList.Name)
        mboolIsLoading = True
        strSelectedNames = New List(Of String)
        For Each itm As String In EquipmentList.SelectionList
            strSelectedNames.Add(itm)
        Next
        mstrEquipments = New List(Of String)
        Dim str As String
        For Each str In EquipmentList.Equipments
            mstrEquipments.Add(str)
        Next
        mobjControls = EquipmentList.Controls
        mintTop = EquipmentList.Top
        mintLeft = EquipmentList.Left
        mintWidth = EquipmentList.Width
        mboolIsLoading = False
    End Sub
    Public Sub GenerateList()
        ' Equipments, Controls and a non-empty Name are all required. A missing one raises
        ' EquipmentListFormUninitializedException before any box is touched.
        If mstrEquipments Is Nothing Then Throw New EquipmentListFormUninitializedException
        If mobjControls Is Nothing Then Throw New EquipmentListFormUninitializedException
        If UtilModule.IsNullOrEmptyString(mstrName) = True _
        Or mstrName Is Nothing Then Throw New EquipmentListFormUninitializedException
        Dim equChkbox As CheckBox
        Dim x As Integer
        Dim y As Integer
        Dim intXMax As Integer
        mboolIsLoading = True
        x = mintLeft
        y = mintTop
        intXMax = mintLeft + mintWidth
        ' Boxes from any earlier layout are removed first, so calling GenerateList again replaces
        ' the list instead of adding to it.
        Call ClearList()
        mintCptLignes = 1
        For Each str As String In mstrEquipments
            equChkbox = New CheckBox
            equChkbox.Checked = False
            ' A box starts checked only when its text exactly equals one of the selected names
            ' (case-sensitive).
            If strSelectedNames Is Nothing = False Then
                For Each itm As String In strSelectedNames
                    If str.Equals(itm) = True Then
                        equChkbox.Checked = True
                        Exit For
                    End If
                Next
            End If
            ' This name prefix is the key used by GenerateSelectionList, CheckSelectedNames,
            ' ExcludeNames and ClearList.
            equChkbox.Name = "chk" & mstrName & str
            equChkbox.Text = str
            equChkbox.Visible = True
            equChkbox.AutoSize = True
            equChkbox.Height = 17
            equChkbox.Left = x
            ' Worked example with Left 10 and Width 100 (so intXMax is 110) and boxes 60 wide: the
            ' first box sits at 10 and x becomes 75. The second box is placed at 75, x becomes 140
            ' and passes 110, so that box moves to x 10 on the next row.
            x = x + equChkbox.Width + 5
            If x > intXMax Then
                ' Rows are 22 apart: the fixed height of 17 plus a 5 gap. A box wider than Width
                ' still trips the wrap even at the start of a row, which leaves that row empty.
                y = y + equChkbox.Height + 5
                x = mintLeft
                equChkbox.Left = x
                x = x + equChkbox.Width + 5
                mintCptLignes += 1
            End If
            equChkbox.Top = y
            AddHandler equChkbox.Click, AddressOf Me.chkbox_Click
            marrCheckBoxes.Add(equChkbox)
            mobjControls.Add(equChkbox)
        Next
        mboolIsLoading = False
        ' Rebuilding after layout drops selected names that match no equipment string.
        ' ExcludeNames then unchecks excluded boxes, but their names stay in strSelectedNames
        ' until SelectionList is next read.
        Call GenerateSelectionList()
        Call ExcludeNames()
        RaiseEvent ListLayoutDone(mintCptLignes)
    End Sub
    Private Sub GenerateSelectionList()
        If mboolIsLoading = True Then Exit Sub
        mboolIsLoading = True
        strSelectedNames = New List(Of String)
        If mobjControls Is Nothing Then Exit Sub
        ' Scans the whole control collection, not marrCheckBoxes. Only controls whose exact type
        ' is CheckBox (not subclasses) and whose name has this list's prefix are counted.
        For Each c As Control In mobjControls
            If c.GetType.Equals(GetType(CheckBox)) = True And _
            c.Name.StartsWith("chk" & mstrName) = True Then
                If DirectCast(c, CheckBox).Checked = True Then
                    strSelectedNames.Add(c.Text)
                End If
            End If
        Next
        mboolIsLoading = False
    End Sub
    Private Sub CheckSelectedNames()
        If mboolIsLoading = True Then Exit Sub
        mboolIsLoading = True
        ' Each of this list's boxes is first cleared, then checked if its text is in
        ' strSelectedNames. The result is exactly that list, not added to the old state.
        For Each chk As CheckBox In marrCheckBoxes
            If chk.Name.StartsWith("chk" & mstrName) = True Then
                chk.Checked = False
                If strSelectedNames.Contains(chk.Text) = True Then
                    chk.Checked = True
                End If
            End If
        Next
        mboolIsLoading = False
    End Sub
    Private Sub ExcludeNames()
        ' Nothing happens until an exclusion list has been set. Boxes not in it are enabled again,
        ' so a smaller list re-enables the names it no longer contains.
        If strExcludedNames Is Nothing = True Then Exit Sub
        If mboolIsLoading = True Then Exit Sub
        mboolIsLoading = True
        For Each chk As CheckBox In marrCheckBoxes
            If chk.Name.StartsWith("chk" & mstrName) = True Then
                chk.Enabled = True
                If strExcludedNames.Contains(chk.Text) Then
                    chk.Enabled = False
                    chk.Checked = False
                End If
            End If
        Next
        mboolIsLoading = False
    End Sub
    Public Sub ClearList()

        '--PRECONDITION : The collection contains items which need to be deleted.
        If marrCheckBoxes Is Nothing Then Exit Sub

        ' Matching controls are first gathered into a stack and removed afterwards, because
        ' removing controls from a collection while a For Each runs over it would break the
        ' enumeration.
        Dim arrstrControlsToRemove As New Stack(Of Control)
        Dim objControl As Control

        '--INITIALIZATION
        mintCptLignes = 0

        ' With no boxes there is nothing to remove, and the loading flag is never set.
        If marrCheckBoxes.Count = 0 Then Exit Sub

        mboolIsLoading = True

        '--SEARCHING LOOP : Search all checkbox controls which concerns the current
        '                   equipment list form.
        For Each objControl In mobjControls
            If IsCheckbox(objControl.GetType) = True And _
            objControl.Name.StartsWith("chk" & mstrName) = True Then
                '--CHECKBOX CONDITION : If the loop reads a checkbox which concerns
                '                       the current equipment list then push the
                '                       control into the stack.
                If marrCheckBoxes.Contains(DirectCast(objControl, CheckBox)) Then arrstrControlsToRemove.Push(objControl)
            End If
        Next

        '--DELETING LOOP : The loop will remove all the controls found into the stack
        '                  from the form.
        While arrstrControlsToRemove.Count > 0

            objControl = arrstrControlsToRemove.Pop()

            '--REMOVING : Removing process
            RemoveHandler objControl.Click, AddressOf Me.chkbox_Click
            mobjControls.Remove(objControl)
            ' The click handler is removed and the control disposed, so a removed box cannot raise
            ' StatusChanged again.
            objControl.Dispose()

        End While

        marrCheckBoxes = New List(Of CheckBox)
        mboolIsLoading = False

    End Sub

    Private Sub chkbox_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Clicks caused while the list is being built or changed from code are ignored. A user
        ' click rebuilds the selection and then raises StatusChanged.
        If mboolIsLoading = True Then Exit Sub
        Call GenerateSelectionList()
        RaiseEvent StatusChanged()
    End Sub

    Private Shared Function IsCheckbox(ByVal controlType As Type) As Boolean
        If controlType.Equals(GetType(CheckBox)) = True Then Return True
        Return False
    End Function
#Region " Exceptions "
    Public Class EquipmentListFormUninitializedException : Inherits Exception

        Sub New()
            ' The message is looked up in the resources by the numeric id constant, always in
            ' English.
            MyBase.New(ResourcesUtil.GetString(STR_CHECKBOX_EQUIP_LIST_IN_FORM_NOT_INIT_PROPERLY, LanguageSelection.English))
        End Sub
        Sub New(ByVal Info As System.Runtime.Serialization.SerializationInfo, ByVal Context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(Info, Context)
        End Sub
    End Class
#End Region
End Class
End Namespace
