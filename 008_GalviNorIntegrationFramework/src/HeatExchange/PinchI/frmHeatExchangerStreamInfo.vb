' Dialog for editing one heat exchanger's name, comment, and hot and cold stream names,
' temperatures and fluid types. The constructor fills the combo boxes and wires events, then
' RefreshForm copies the exchanger into the controls; mboolIsLoading keeps those control writes
' from feeding back into UpdateObject. After that, each edit, or leaving a name box, runs
' UpdateObject. It copies the controls back into mstructExchanger, collects problems into a stack
' raised through ValidationErrors, and enables OK only when every check passed. Names are checked
' for uniqueness against a name table keyed by row, skipping the field being edited in the
' exchanger's own row.
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Util.Form.DefaultBehavior

Namespace HeatExchange.PinchI
Public Class frmHeatExchangerStreamInfo

    ''' <summary>
    ''' Raised at the end of every UpdateObject run, even with no errors, because a final entry is
    ''' always pushed onto the stack.
    ''' </summary>
    Public Event ValidationErrors(ByVal ValidationItems As Stack(Of ValidationItem))

#Region "Members & Constants"
    'Text Definition ID
    Const STR_OK As Integer = 3604
    Const STR_CANCEL As Integer = 3605

    Const STR_EXCHANGER_NAME_SMALL As Integer = 7217
    Const STR_COMMENTS As Integer = 7700

    Const STR_HOT_STREAM_NAME As Integer = 7701
    Const STR_HOT_STREAM_INIT_TEMP As Integer = 7702
    Const STR_HOT_STREAM_FINAL_TEMP As Integer = 7703
    Const STR_HOT_STREAM_TYPE As Integer = 7704

    Const STR_COLD_STREAM_NAME As Integer = 7705
    Const STR_COLD_STREAM_INIT_TEMP As Integer = 7706
    Const STR_COLD_STREAM_FINAL_TEMP As Integer = 7707
    Const STR_COLD_STREAM_TYPE As Integer = 7708


    ''' <summary>
    ''' Working copy of the exchanger. UpdateObject writes accepted values into it as the user
    ''' edits, and callers read it back through Exchanger.
    ''' </summary>
    Private mstructExchanger As HeatExchanger.structExchanger
    ''' <summary>
    ''' Name table for all rows: key i holds row i's exchanger name, key i &amp; "h" its hot stream
    ''' name and key i &amp; "c" its cold stream name, so there are three entries per row.
    ''' </summary>
    Private marrNames As Hashtable = Nothing
    ''' <summary>
    ''' Row being edited, which IsNameAlreadyTaken treats as the exchanger's own row; at -1 no row
    ''' is treated that way.
    ''' </summary>
    Private mintRowIndex As Integer = -1
    ''' <summary>
    ''' Set while RefreshForm writes the controls, so the TextChanged and Validating handlers return
    ''' without calling UpdateObject.
    ''' </summary>
    Private mboolIsLoading As Boolean
    ''' <summary>
    ''' Result of the last UpdateObject run; it drives cmdOK.Enabled.
    ''' </summary>
    Private mboolValid As Boolean = True
#End Region

#Region "Properties"

    Public Property Exchanger() As HeatExchanger.structExchanger
        Get
            Return mstructExchanger
        End Get
        Set(ByVal Value As HeatExchanger.structExchanger)
            mstructExchanger = Value
        End Set
    End Property
#End Region

#Region "Construct / Destruct / Initialize"

    ''' <summary>
    ''' Events are wired before the fields are assigned, so RefreshForm must run with mboolIsLoading
    ''' set. Otherwise each control write would call UpdateObject before the other controls hold the
    ''' exchanger's values.
    ''' </summary>
    Public Sub New(ByVal Exchanger As HeatExchanger.structExchanger, ByVal NameList As Hashtable, ByVal RowIndex As Integer)

        'Apply default behavior
        DefaultBehavior.InitializeForm(Me)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        InitializeComboBoxes()

        InitializeEvents()

        mstructExchanger = Exchanger
        marrNames = NameList
        mintRowIndex = RowIndex

        Me.Text = mstructExchanger.ExchangerName
        RefreshForm()
    End Sub
#End Region
  ''' <summary>
  ''' Tells IsNameAlreadyTaken which field of the edited row the name belongs to, so that field is
  ''' not compared with its own stored value.
  ''' </summary>
  Private Enum enumTextType
    ExchangerName
    HotStreamName
    ColdStreamName
  End Enum

#Region "Methods"

    Public Sub RefreshForm()
    
        ' Re-entrancy guard: a nested call during loading returns at once.
        If mboolIsLoading Then Return
        mboolIsLoading = True

        txtExchangerName.Text = mstructExchanger.ExchangerName
        ' UpdateObject strips the same substring, so it does not survive a load and save.
        txtComments.Text = mstructExchanger.Comment.Replace("?           ", "")

        txtHotStreamName.Text = mstructExchanger.HotStreamName
        ' Temperatures are shown at full precision, so UpdateObject reads back the same value
        ' with Decimal.TryParse.
        txtHotStreamInitialTemperature.Text = mstructExchanger.HotInitialTemperature.ToString()
        ' Decimal.ToString and Decimal.TryParse both use the current culture, so the decimal
        ' separator shown is the one accepted back.
        txtHotStreamFinalTemperature.Text = mstructExchanger.HotFinalTemperature.ToString()
        ' The stream type is shown as the string from StreamTypeToString, which must already be an
        ' item filled in by InitializeComboBoxes; ParseStreamType turns it back in UpdateObject.
        cboHotStreamType.SelectedItem = Stream.StreamType.StreamTypeToString(mstructExchanger.HotFluidType)

        txtColdStreamName.Text = mstructExchanger.ColdStreamName
        txtColdStreamInitialTemperature.Text = mstructExchanger.ColdInitialTemperature.ToString()
        txtColdStreamFinalTemperature.Text = mstructExchanger.ColdFinalTemperature.ToString()
        cboColdStreamType.SelectedItem = Stream.StreamType.StreamTypeToString(mstructExchanger.ColdFluidType)

        UpdateFormLabels()
        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' Copies every control into mstructExchanger and validates. A taken name leaves the previous
    ''' name in the struct, while an unparsable temperature stores 0. Each error entry is tagged
    ''' with mstructExchanger.ExchangerName as it stands at that moment: the new name if it was
    ''' accepted, the old one if not.
    ''' </summary>
    Public Sub UpdateObject()
        ' Reset first; any failing check below clears it.
        mboolValid = True
        Dim dec As New Decimal
        Dim listValidationItems As New Stack(Of ValidationItem)

        'Name
        If IsNameAlreadyTaken(txtExchangerName.Text, enumTextType.ExchangerName) Then
            listValidationItems.Push(New ValidationItem(mstructExchanger.ExchangerName, "Exchanger name is already used.", -1, BaseEquipmentType.NONE))
            mboolValid = False
        Else
            mstructExchanger.ExchangerName = txtExchangerName.Text
        End If

        If IsNameAlreadyTaken(txtHotStreamName.Text, enumTextType.HotStreamName) Then
            listValidationItems.Push(New ValidationItem(mstructExchanger.ExchangerName, "Hot stream name is already used.", -1, BaseEquipmentType.NONE))
            mboolValid = False
        Else
            mstructExchanger.HotStreamName = txtHotStreamName.Text
        End If

        If IsNameAlreadyTaken(txtColdStreamName.Text, enumTextType.ColdStreamName) Then
            listValidationItems.Push(New ValidationItem(mstructExchanger.ExchangerName, "Cold stream name is already used", -1, BaseEquipmentType.NONE))
            mboolValid = False
        Else
            mstructExchanger.ColdStreamName = txtColdStreamName.Text
        End If

        'Comment
        mstructExchanger.Comment = txtComments.Text.Replace("?           ", "")


    
        ' Fluid types are not validated; the selected string is parsed straight back to the type.
        mstructExchanger.HotFluidType = Stream.StreamType.ParseStreamType(cboHotStreamType.SelectedItem.ToString)
        mstructExchanger.ColdFluidType = Stream.StreamType.ParseStreamType(cboColdStreamType.SelectedItem.ToString)

        'Inlet & outlet temperatures
        If Decimal.TryParse(txtHotStreamInitialTemperature.Text, dec) = False Then
            listValidationItems.Push(New ValidationItem(mstructExchanger.ExchangerName, "Hot initial temperature is invalid.", -1, BaseEquipmentType.NONE))
            mboolValid = False
            ' On failure the temperature becomes 0 rather than keeping its earlier value; for
            ' example, text "abc" stores 0 and reports an error.
            mstructExchanger.HotInitialTemperature = 0
        Else
            mstructExchanger.HotInitialTemperature = dec
        End If

        If Decimal.TryParse(txtHotStreamFinalTemperature.Text, dec) = False Then
            listValidationItems.Push(New ValidationItem(mstructExchanger.ExchangerName, "Hot final temperature is invalid.", -1, BaseEquipmentType.NONE))
            mboolValid = False
            mstructExchanger.HotFinalTemperature = 0
        Else
            mstructExchanger.HotFinalTemperature = dec
        End If

        If Decimal.TryParse(txtColdStreamInitialTemperature.Text, dec) = False Then
            listValidationItems.Push(New ValidationItem(mstructExchanger.ExchangerName, "Cold initial temperature as invalid.", -1, BaseEquipmentType.NONE))
            mboolValid = False
            mstructExchanger.ColdInitialTemperature = 0
        Else
            mstructExchanger.ColdInitialTemperature = dec
        End If

        If Decimal.TryParse(txtColdStreamFinalTemperature.Text, dec) = False Then
            listValidationItems.Push(New ValidationItem(mstructExchanger.ExchangerName, "Cold final temperature is invalid", -1, BaseEquipmentType.NONE))
            mboolValid = False
            mstructExchanger.ColdFinalTemperature = 0
        Else
            mstructExchanger.ColdFinalTemperature = dec
        End If


        ' This entry, built from only the exchanger name and type, is pushed last, so it sits on
        ' top of the stack above any error entries.
        listValidationItems.Push(New ValidationItem(mstructExchanger.ExchangerName, BaseEquipmentType.NONE))
        RaiseEvent ValidationErrors(listValidationItems)
        ' OK is enabled only when every check in this run passed.
        cmdOK.Enabled = mboolValid
    End Sub

    ''' <summary>
    ''' Must run before RefreshForm so the combo boxes hold the items that SelectedItem is set to.
    ''' </summary>
    Public Sub InitializeComboBoxes()
        AnalyseGlobaleController.InitializeCboHeatExchangerStreamHot(cboHotStreamType)
        AnalyseGlobaleController.InitializeCboHeatExchangerStreamCold(cboColdStreamType)
    End Sub


    ''' <summary>
    ''' Temperature, comment and type controls update on every change. The three name boxes update
    ''' only on Validating, so a half-typed name is not checked on each keystroke.
    ''' </summary>
    Private Sub InitializeEvents()
        AddHandler txtExchangerName.Validating, AddressOf txtExchangerName_Validating
        AddHandler txtHotStreamName.Validating, AddressOf txtHotStreamName_Validating
        AddHandler txtHotStreamInitialTemperature.TextChanged, AddressOf txtExchanger_TextChanged
        AddHandler txtHotStreamFinalTemperature.TextChanged, AddressOf txtExchanger_TextChanged

        AddHandler txtComments.TextChanged, AddressOf txtExchanger_TextChanged

        AddHandler txtColdStreamName.Validating, AddressOf txtColdStreamName_Validating
        AddHandler txtColdStreamInitialTemperature.TextChanged, AddressOf txtExchanger_TextChanged
        AddHandler txtColdStreamFinalTemperature.TextChanged, AddressOf txtExchanger_TextChanged

        AddHandler cboHotStreamType.SelectedIndexChanged, AddressOf txtExchanger_TextChanged
        AddHandler cboColdStreamType.SelectedIndexChanged, AddressOf txtExchanger_TextChanged

        AddHandler txtComments.GotFocus, AddressOf Me.txtComments_GotFocus
        AddHandler txtComments.LostFocus, AddressOf Me.txtComments_LostFocus


        'Allow form to get the focus
        AddHandler Me.Enter, AddressOf Form_Enter
    End Sub

    ''' <summary>
    ''' Forwards the Enter event to the form's own GotFocus handling.
    ''' </summary>
    Private Sub Form_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.OnGotFocus(e)
    End Sub

    ''' <summary>
    ''' Labels and button captions are looked up by text ID in the default language on every
    ''' RefreshForm.
    ''' </summary>
    Private Sub UpdateFormLabels()

        lblXExchangerName.Text = ResourcesUtil.GetString(STR_EXCHANGER_NAME_SMALL, LanguageSelection.Default)
        lblXComment.Text = ResourcesUtil.GetString(STR_COMMENTS, LanguageSelection.Default)

        lblXHotStreamName.Text = ResourcesUtil.GetString(STR_HOT_STREAM_NAME, LanguageSelection.Default)
        lblXHotStreamInitialTemperature.Text = ResourcesUtil.GetString(STR_HOT_STREAM_INIT_TEMP, LanguageSelection.Default)
        lblXHotStreamFinalTemperature.Text = ResourcesUtil.GetString(STR_HOT_STREAM_FINAL_TEMP, LanguageSelection.Default)
        lblHotStreamType.Text = ResourcesUtil.GetString(STR_HOT_STREAM_TYPE, LanguageSelection.Default)

        lblXColdStreamName.Text = ResourcesUtil.GetString(STR_COLD_STREAM_NAME, LanguageSelection.Default)
        lblXColdStreamInitialTemperature.Text = ResourcesUtil.GetString(STR_COLD_STREAM_INIT_TEMP, LanguageSelection.Default)
        lblXColdStreamFinalTemperature.Text = ResourcesUtil.GetString(STR_COLD_STREAM_FINAL_TEMP, LanguageSelection.Default)
        lblColdStreamType.Text = ResourcesUtil.GetString(STR_COLD_STREAM_TYPE, LanguageSelection.Default)
        
        cmdOK.Text = ResourcesUtil.GetString(STR_OK, LanguageSelection.Default)
        cmdCancel.Text = ResourcesUtil.GetString(STR_CANCEL, LanguageSelection.Default)
    End Sub


    ''' <summary>
    ''' cmdOK is disabled whenever the last UpdateObject found an error, so closing with OK means
    ''' the last run, if any, passed; the caller then reads Exchanger.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtExchanger_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Return
        UpdateObject()
    End Sub

    ''' <summary>
    ''' Clearing AcceptButton while the comment box has focus stops Enter there from triggering OK;
    ''' LostFocus restores it.
    ''' </summary>
    Private Sub txtComments_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        AcceptButton = Nothing
    End Sub

    Private Sub txtComments_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        AcceptButton = cmdOK
    End Sub

    ''' <summary>
    ''' Validating runs when focus leaves the box. Cancelling it on a taken name keeps focus there
    ''' until the name changes.
    ''' </summary>
    Private Sub txtHotStreamName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        If mboolIsLoading Then Return
        UpdateObject()
        ' The whole form is updated here, but focus stays in the name box only while this name
        ' is already taken.
        e.Cancel = IsNameAlreadyTaken(txtHotStreamName.Text, enumTextType.HotStreamName)
    End Sub

    Private Sub txtColdStreamName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        If mboolIsLoading Then Return
        UpdateObject()
        e.Cancel = IsNameAlreadyTaken(txtColdStreamName.Text, enumTextType.ColdStreamName)
    End Sub

    Private Sub txtExchangerName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        If mboolIsLoading Then Return
        UpdateObject()
        e.Cancel = IsNameAlreadyTaken(txtExchangerName.Text, enumTextType.ExchangerName)
    End Sub
    ''' <summary>
    ''' Returns True when Name matches any name stored for another row, or another field of the
    ''' edited row. Count \ 3 gives the row count; for example, 6 entries give rows 0 and 1.
    ''' Matching uses Equals on the stored value, which is exact and case-sensitive when the values
    ''' are strings.
    ''' </summary>
    Private Function IsNameAlreadyTaken(ByVal Name As String, ByVal Type As enumTextType) As Boolean
        For i As Integer = 0 To marrNames.Count \ 3 - 1

            ' Other rows: all three of their names are compared.
            If i <> mintRowIndex Then

                If marrNames(i).Equals(Name) Then Return True
                If marrNames(CStr(i) & "h").Equals(Name) Then Return True
                If marrNames(CStr(i) & "c").Equals(Name) Then Return True

            Else 'If it's the same line we can have hot and cold names equal, but not with others lines
        
                ' Edited row: the field named by Type is skipped, since its stored value is that
                ' field's old name. For example, checking a hot stream name in row 1 compares it
                ' only with key 1 and key "1c". It may equal its own old value, but not the row's
                ' exchanger or cold stream name.
                If Type <> enumTextType.ExchangerName Then
                    If marrNames(i).Equals(Name) Then Return True
        
                End If
                If Type <> enumTextType.HotStreamName Then
                    If marrNames(CStr(i) & "h").Equals(Name) Then Return True
                End If
                If Type <> enumTextType.ColdStreamName Then
                    If marrNames(CStr(i) & "c").Equals(Name) Then Return True
                End If
            End If
        Next

        ' No match in any row, including an empty table, means the name is free.
        Return False
    End Function

#End Region
End Class
End Namespace
