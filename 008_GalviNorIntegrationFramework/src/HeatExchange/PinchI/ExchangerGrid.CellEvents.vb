' Handles user interaction with the heat exchanger grid. Cell edits, check boxes, combo
' selections, clicks, hovers, key presses and selection changes go through a switch on
' menumExchangerGridMode, which picks the column indexes that apply and the events that are
' raised. Edits end up in CellValidating. It parses the row into a structExchanger, refreshes
' which temperature cells are enabled, fills defaults, and raises RowAdded, RowRenamed, RowUpdated
' or IgnoreListUpdated while keeping marrNames in step with the grid rows. The shared flag
' mboolIsLoading is set around code that writes to cells, so the change handlers that check it
' return early instead of validating again.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Enumerations
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Util.Form
Imports XPTable.Editors
Imports XPTable.Events
Imports XPTable.Models
Imports XPTable.Renderers
Imports GalviNor.Units

Namespace HeatExchange.PinchI
    Partial Public Class ExchangerGrid
        Inherits System.Windows.Forms.UserControl
        Implements IRenderControl

#Region "Implements IRenderControl"

        ''' <summary>
        ''' Stores the theme for the comment input box, which opens later. Both data-entry modes
        ''' paint the grid with the theme's window color, while Analysis and Extraction always use
        ''' white.
        ''' </summary>
        Public Sub ChangeRender(Theme As ColorThemeType) Implements IRenderControl.ChangeRender
            mobjColorTheme = Theme

            Select Case menumExchangerGridMode
                Case enumExchangerGridMode.Data_WithoutDTMin
                    HxGrid.BackColor = ColorTheme.WindowColor(Theme)
                Case enumExchangerGridMode.Data_WithDTMin
                    HxGrid.BackColor = ColorTheme.WindowColor(Theme)
                Case Else
                    HxGrid.BackColor = Color.White
            End Select

        End Sub

#End Region

#Region "Private Sub"

        ''' <summary>
        ''' Makes the temperature cells of one row match its stream types. For a utility stream, the
        ''' inlet and outlet cells (and its DTMin cell when DTMin is shown) are emptied, disabled
        ''' and given mobjDisabledBackColor. Otherwise they are enabled and painted with the hot or
        ''' cold stream color. Extraction uses the column layout of Data_WithoutDTMin, and Analysis
        ''' rows are left untouched. Exchanger is only read here.
        ''' </summary>
        Private Sub RefreshCellsEnableStatus(Row As Integer, ByRef Exchanger As structExchanger)
            ' Does nothing until the grid and its table model exist.
            If HxGrid Is Nothing Then Exit Sub
            If HxGrid.TableModel Is Nothing Then Exit Sub

            Select Case menumExchangerGridMode
                Case enumExchangerGridMode.Data_WithoutDTMin, enumExchangerGridMode.Extraction

                    'Hot Stream
                    If ProcessStream.IsUtility(Exchanger.HotFluidType) Then
                        ' Text is cleared as well as disabled, so a utility row shows no inlet or
                        ' outlet temperatures.
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITHOUT_HOT_TIN).Text = ""
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITHOUT_HOT_TOUT).Text = ""

                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITHOUT_HOT_TIN).Enabled = False
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITHOUT_HOT_TOUT).Enabled = False

                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITHOUT_HOT_TIN).BackColor = mobjDisabledBackColor
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITHOUT_HOT_TOUT).BackColor = mobjDisabledBackColor
                    Else
                        ' Re-enabling is needed because a row can switch from a utility back to a
                        ' process stream. The old text is not restored here; CellValidating blanks
                        ' any leftover value that is not a valid number.
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITHOUT_HOT_TIN).Enabled = True
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITHOUT_HOT_TOUT).Enabled = True

                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITHOUT_HOT_TIN).BackColor = GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.HOT_STREAM_COLOR
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITHOUT_HOT_TOUT).BackColor = GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.HOT_STREAM_COLOR
                    End If

                    'Cold Stream
                    If ProcessStream.IsUtility(Exchanger.ColdFluidType) Then
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITHOUT_COLD_TIN).Text = ""
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITHOUT_COLD_TOUT).Text = ""

                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITHOUT_COLD_TIN).Enabled = False
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITHOUT_COLD_TOUT).Enabled = False

                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITHOUT_COLD_TIN).BackColor = mobjDisabledBackColor
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITHOUT_COLD_TOUT).BackColor = mobjDisabledBackColor
                    Else
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITHOUT_COLD_TIN).Enabled = True
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITHOUT_COLD_TOUT).Enabled = True

                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITHOUT_COLD_TIN).BackColor = GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.COLD_STREAM_COLOR
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITHOUT_COLD_TOUT).BackColor = GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.COLD_STREAM_COLOR
                    End If

                ' Same rules in the wider layout, where each side also has a DTMin cell that
                ' follows its temperature cells.
                Case enumExchangerGridMode.Data_WithDTMin

                    'Hot Stream
                    If ProcessStream.IsUtility(Exchanger.HotFluidType) Then
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_HOT_TIN).Text = ""
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_HOT_TOUT).Text = ""
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_HOTDTMIN).Text = ""

                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_HOT_TIN).Enabled = False
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_HOT_TOUT).Enabled = False
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_HOTDTMIN).Enabled = False

                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_HOT_TIN).BackColor = mobjDisabledBackColor
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_HOT_TOUT).BackColor = mobjDisabledBackColor
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_HOTDTMIN).BackColor = mobjDisabledBackColor
                    Else
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_HOT_TIN).Enabled = True
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_HOT_TOUT).Enabled = True
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_HOTDTMIN).Enabled = True

                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_HOT_TIN).BackColor = GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.HOT_STREAM_COLOR
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_HOT_TOUT).BackColor = GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.HOT_STREAM_COLOR
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_HOTDTMIN).BackColor = GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.HOT_STREAM_COLOR
                    End If

                    'Cold Stream
                    If ProcessStream.IsUtility(Exchanger.ColdFluidType) Then
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_COLD_TIN).Text = ""
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_COLD_TOUT).Text = ""
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_COLDDTMIN).Text = ""

                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_COLD_TIN).Enabled = False
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_COLD_TOUT).Enabled = False
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_COLDDTMIN).Enabled = False

                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_COLD_TIN).BackColor = mobjDisabledBackColor
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_COLD_TOUT).BackColor = mobjDisabledBackColor
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_COLDDTMIN).BackColor = mobjDisabledBackColor
                    Else
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_COLD_TIN).Enabled = True
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_COLD_TOUT).Enabled = True
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_COLDDTMIN).Enabled = True

                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_COLD_TIN).BackColor = GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.COLD_STREAM_COLOR
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_COLD_TOUT).BackColor = GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.COLD_STREAM_COLOR
                        HxGrid.TableModel.Rows(Row).Cells(INDEX_DATA_WITH_COLDDTMIN).BackColor = GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.COLD_STREAM_COLOR
                    End If

            End Select
        End Sub

        ''' <summary>
        ''' Returning False for Tab stops the base control from treating Tab as focus navigation, so
        ''' the key stays with the grid instead of moving focus to the next control. Every other
        ''' dialog key keeps the default handling.
        ''' </summary>
        Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
            If (keyData = Keys.Tab) Then
                Return False
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        End Function

        ''' <summary>
        ''' Validates the edited cell and notifies the changes of the row.
        ''' </summary>
        ''' <param name="Row">Index of the row.</param>
        ''' <param name="Column">Index of the column.</param>
        Private Sub CellValidating(Row As Integer, Column As Integer, Optional Name As String = "", Optional OldName As String = "")
            ' Exits when the change comes from code that is filling the grid or changing check
            ' states, so only user edits are validated and no event is raised twice.
            If mboolIsLoading Then Exit Sub
            If mboolIsModifyingCheckedStatus Then Exit Sub

            ' From here on, every exit path must reset mboolIsLoading and the cursor. The flag
            ' stays True while this method writes cells, so handlers that check it ignore those
            ' writes.
            GridHelper.SetCursor(Cursors.WaitCursor, Me)
            mboolIsLoading = True

            Select Case menumExchangerGridMode
                Case enumExchangerGridMode.Data_WithoutDTMin
                    ' Name checks run first. When either fails, the row is left as the validators
                    ' made it and no event is raised.
                    If Not ValidateEmptyExchangerName(Row, Column, Name, OldName) Then
                        mboolIsLoading = False
                        GridHelper.SetCursor(Cursors.Default, Me)
                        Exit Sub
                    End If

                    If Not ValidateName(Row, Column, Name, OldName) Then
                        mboolIsLoading = False
                        GridHelper.SetCursor(Cursors.Default, Me)
                        Exit Sub
                    End If

                    ' A row without an exchanger name in column 1 is treated as incomplete, so
                    ' nothing is parsed or announced until a name is entered.
                    If UtilModule.IsNullOrEmptyString(HxGrid.TableModel.Rows(Row).Cells(1).Text) Then
                        mboolIsLoading = False
                        GridHelper.SetCursor(Cursors.Default, Me)
                        Exit Sub
                    End If

                    ' The row is parsed before the enable refresh so the refresh works from the
                    ' fluid types just selected.
                    Dim Exchanger As structExchanger = ParseRow(Row)
                    RefreshCellsEnableStatus(Row, Exchanger)

                    'Hot stream type
                    If Column = 6 Then
                        ' When the hot stream type in column 6 is a process stream, temperature
                        ' cells 4 and 5 have just been re-enabled. Any value there that is not a
                        ' valid number is blanked, so only numbers remain.
                        If Not ProcessStream.IsUtility(Exchanger.HotFluidType) Then
                            If Not UtilModule.IsValidNumber(Exchanger.HotInitialTemperature) Then HxGrid.TableModel.Rows(Row).Cells(4).Text = ""
                            If Not UtilModule.IsValidNumber(Exchanger.HotFinalTemperature) Then HxGrid.TableModel.Rows(Row).Cells(5).Text = ""
                        End If
                    End If

                    'Cold stream type
                    If Column = 10 Then
                        ' The cold side does the same with type column 10 and temperature cells 8
                        ' and 9.
                        If Not ProcessStream.IsUtility(Exchanger.ColdFluidType) Then
                            If Not UtilModule.IsValidNumber(Exchanger.ColdInitialTemperature) Then HxGrid.TableModel.Rows(Row).Cells(8).Text = ""
                            If Not UtilModule.IsValidNumber(Exchanger.ColdFinalTemperature) Then HxGrid.TableModel.Rows(Row).Cells(9).Text = ""
                        End If
                    End If

                    ' marrNames holds three entries per row: the row index as key for the
                    ' exchanger name, and the index followed by h or c for the hot and cold stream
                    ' names. Keys made only of digits never contain h or c, so the loop compares
                    ' exchanger names only. For row 3 the keys are 3, 3h and 3c, and only 3 is
                    ' checked.
                    Dim boolNameExists As Boolean = False
                    For Each strKey As String In marrNames.Keys
                        If Not strKey.Contains("h") And Not strKey.Contains("c") Then
                            If marrNames(strKey) = Exchanger.ExchangerName Then
                                boolNameExists = True
                                Exit For
                            End If
                        End If
                    Next

                    ' A pending new row is announced once. The flag is cleared first, any entries
                    ' already stored for this index are removed, and the three names are recorded
                    ' before RowAdded fires. If the exchanger name already exists in marrNames,
                    ' including under this row's own key, the edit takes the update branch
                    ' instead.
                    If mboolAddNewRow And mboolIsValid And Not mboolIsCancelled And Not boolNameExists Then
                        mboolAddNewRow = False

                        ' Removing first means the three Add calls below start from an empty slot
                        ' for this row index.
                        If marrNames.ContainsKey(Row.ToString) Then marrNames.Remove(CStr(Row))
                        If marrNames.ContainsKey(Row & "h") Then marrNames.Remove(Row & "h")
                        If marrNames.ContainsKey(Row & "c") Then marrNames.Remove(Row & "c")

                        marrNames.Add(CStr(Row), Exchanger.ExchangerName)
                        marrNames.Add(Row & "h", Exchanger.HotStreamName)
                        marrNames.Add(Row & "c", Exchanger.ColdStreamName)

                        RaiseEvent RowAdded(Exchanger)
                    ElseIf mboolIsValid And Not mboolIsCancelled Then
                        ' Only an edit to a name cell can rename. RowRenamed receives the old
                        ' exchanger name still stored in marrNames, so the dictionary is updated
                        ' after the event, not before.
                        If IsNameCell(Column, Row) Then
                            If IsInfoNameDifferent(Exchanger, Row) Then
                                RaiseEvent RowRenamed(marrNames(CStr(Row)), Exchanger)

                                marrNames(Row.ToString) = Exchanger.ExchangerName
                                marrNames(Row & "h") = Exchanger.HotStreamName
                                marrNames(Row & "c") = Exchanger.ColdStreamName
                            End If
                        End If

                        ' Every valid, uncancelled edit that is not an add ends in RowUpdated,
                        ' raised after RowRenamed when a rename happened.
                        RaiseEvent RowUpdated(Exchanger)
                    End If

                ' Same flow as the mode above, using the DTMin layout. In addition, choosing a
                ' stream type also sets the DTMin for that side.
                Case enumExchangerGridMode.Data_WithDTMin
                    If Not ValidateEmptyExchangerName(Row, Column, Name, OldName) Then
                        mboolIsLoading = False
                        GridHelper.SetCursor(Cursors.Default, Me)
                        Exit Sub
                    End If

                    If Not ValidateName(Row, Column, Name, OldName) Then
                        mboolIsLoading = False
                        GridHelper.SetCursor(Cursors.Default, Me)
                        Exit Sub
                    End If

                    If UtilModule.IsNullOrEmptyString(HxGrid.TableModel.Rows(Row).Cells(1).Text) Then
                        mboolIsLoading = False
                        GridHelper.SetCursor(Cursors.Default, Me)
                        Exit Sub
                    End If

                    Dim Exchanger As structExchanger = ParseRow(Row)
                    RefreshCellsEnableStatus(Row, Exchanger)

                    'Hot stream type
                    If Column = 7 Then
                        ' For a process hot stream chosen in column 7, a missing or invalid DTMin
                        ' is replaced by the default for its fluid type, read in Celsius and shown
                        ' in cell 6 with one decimal. For a utility, the parsed copy gets
                        ' Decimal.MaxValue, and that is what the raised events carry while the
                        ' cell stays empty.
                        If Not ProcessStream.IsUtility(Exchanger.HotFluidType) Then
                            If Not UtilModule.IsValidNumber(Exchanger.HotDTMin) Then
                                Exchanger.HotDTMin = GetDefaultDTMin(Exchanger.HotFluidType).Value(DeltaTemperature.Unit.Celsius)
                                HxGrid.TableModel.Rows(Row).Cells(6).Text = UtilModule.FormatNumber(Exchanger.HotDTMin, 1, Nothing)
                            End If
                            If Not UtilModule.IsValidNumber(Exchanger.HotInitialTemperature) Then HxGrid.TableModel.Rows(Row).Cells(4).Text = ""
                            If Not UtilModule.IsValidNumber(Exchanger.HotFinalTemperature) Then HxGrid.TableModel.Rows(Row).Cells(5).Text = ""
                        Else
                            Exchanger.HotDTMin = Decimal.MaxValue
                        End If
                    End If

                    'Cold stream type
                    If Column = INDEX_DATA_WITH_COLDSTREAMTYPE Then
                        ' The cold side mirrors this, with its DTMin in cell 11 and temperatures
                        ' in cells 9 and 10.
                        If Not ProcessStream.IsUtility(Exchanger.ColdFluidType) Then
                            If Not UtilModule.IsValidNumber(Exchanger.ColdDTMin) Then
                                Exchanger.ColdDTMin = GetDefaultDTMin(Exchanger.ColdFluidType).Value(DeltaTemperature.Unit.Celsius)
                                HxGrid.TableModel.Rows(Row).Cells(11).Text = UtilModule.FormatNumber(Exchanger.ColdDTMin, 1, Nothing)
                            End If
                            If Not UtilModule.IsValidNumber(Exchanger.ColdInitialTemperature) Then HxGrid.TableModel.Rows(Row).Cells(9).Text = ""
                            If Not UtilModule.IsValidNumber(Exchanger.ColdFinalTemperature) Then HxGrid.TableModel.Rows(Row).Cells(10).Text = ""
                        Else
                            Exchanger.ColdDTMin = Decimal.MaxValue
                        End If
                    End If

                    ' The duplicate check and the add, rename or update steps follow the same
                    ' rules as in Data_WithoutDTMin.
                    Dim boolNameExists As Boolean = False
                    For Each strKey As String In marrNames.Keys
                        If Not strKey.Contains("h") And Not strKey.Contains("c") Then
                            If marrNames(strKey) = Exchanger.ExchangerName Then
                                boolNameExists = True
                                Exit For
                            End If
                        End If
                    Next

                    If mboolAddNewRow And mboolIsValid And Not mboolIsCancelled And Not boolNameExists Then
                        mboolAddNewRow = False

                        If marrNames.ContainsKey(Row.ToString) Then marrNames.Remove(CStr(Row))
                        If marrNames.ContainsKey(Row & "h") Then marrNames.Remove(Row & "h")
                        If marrNames.ContainsKey(Row & "c") Then marrNames.Remove(Row & "c")

                        marrNames.Add(CStr(Row), Exchanger.ExchangerName)
                        marrNames.Add(Row & "h", Exchanger.HotStreamName)
                        marrNames.Add(Row & "c", Exchanger.ColdStreamName)

                        RaiseEvent RowAdded(Exchanger)
                    ElseIf mboolIsValid And Not mboolIsCancelled Then
                        If IsNameCell(Column, Row) Then
                            If IsInfoNameDifferent(Exchanger, Row) Then
                                RaiseEvent RowRenamed(marrNames(CStr(Row)), Exchanger)

                                marrNames(Row.ToString) = Exchanger.ExchangerName
                                marrNames(Row & "h") = Exchanger.HotStreamName
                                marrNames(Row & "c") = Exchanger.ColdStreamName
                            End If
                        End If

                        RaiseEvent RowUpdated(Exchanger)
                    End If

                ' Extraction skips name validation and marrNames bookkeeping, and reports every
                ' change as an update of the parsed row.
                Case enumExchangerGridMode.Extraction
                    Dim Exchanger As structExchanger = ParseRow(Row)
                    RaiseEvent RowUpdated(Exchanger)

                Case enumExchangerGridMode.Analysis
                    ' Analysis only tracks the check box in column 0. It is read as the ignored
                    ' flag for the exchanger named in column 1 and reported as a one-item list.
                    Dim strExchangerName As String = HxGrid.TableModel.Rows(Row).Cells(1).Text
                    Dim boolIgnored As Boolean = HxGrid.TableModel.Rows(Row).Cells(0).Checked
                    Dim lstExchangerNames As New List(Of String)

                    lstExchangerNames.Add(strExchangerName)
                    RaiseEvent IgnoreListUpdated(lstExchangerNames, boolIgnored)

            End Select

            ' Shared tail for every branch that did not exit early. RefreshControlStatus runs
            ' while mboolIsLoading is still True, and only then are the flag and cursor released.
            RefreshControlStatus()
            mboolIsLoading = False
            GridHelper.SetCursor(Cursors.Default, Me)
        End Sub
#End Region


#Region "Events"

        ''' <summary>
        ''' Ignored while loading, while mboolIsUpdating is set, or while a cell editor is open, so
        ''' only completed user clicks reach validation.
        ''' </summary>
        Private Sub CellCheckChanged(ByVal sender As Object, ByVal e As XPTable.Events.CellCheckBoxEventArgs) Handles HxGrid.CellCheckChanged
            If mboolIsLoading Then Exit Sub
            If mboolIsUpdating Then Exit Sub
            If HxGrid.IsEditing = True Then Exit Sub

            ' The horizontal scroll position is saved and restored around validation, so the view
            ' stays in place whatever CellValidating writes to the row.
            Dim intScrollBarPos As Integer = HxGrid.ScrollBarHPosition

            ' Records the clicked row as the current row for other members that read
            ' mintActualSelectedRowIndex.
            mintActualSelectedRowIndex = e.Row

            CellValidating(e.Row, e.Column)

            HxGrid.ScrollBarHPosition = intScrollBarPos
        End Sub

        ''' <summary>
        ''' A new selection in a combo box cell, such as a stream type, goes through the same
        ''' validation as text edits, including the stream-type branches in CellValidating.
        ''' </summary>
        Private Sub CellSelectedIndexChanged(ByVal sender As Object, ByVal e As XPTable.Events.CellEventArgs)
            If mboolIsLoading = True Then Exit Sub

            'Validate the new selected index
            CellValidating(e.Row, e.Column)

            Console.WriteLine("La combobox vient d'être modifiée")

        End Sub

        ''' <summary>
        ''' Clicking the comment column opens the comment editor. The stored comment is kept in the
        ''' cell's Tag, not its Text, and a fixed marker prefix is stripped before it is shown.
        ''' Appending an empty string turns a missing Tag into an empty string.
        ''' </summary>
        Private Sub CellClick(sender As Object, e As CellMouseEventArgs)
            If sender Is Nothing Then Exit Sub
            If HxGrid.TableModel Is Nothing Then Exit Sub

            Select Case menumExchangerGridMode

                Case enumExchangerGridMode.Data_WithoutDTMin
                    If e.Column = INDEX_DATA_WITHOUT_COMMENT Then
                        Dim strComment As String = HxGrid.TableModel.Rows(e.Row).Cells(e.Column).Tag & ""
                        strComment = strComment.Replace("?           ", "")


                        ' The theme is passed so the dialog follows the grid's colors. The
                        ' returned text is written back through UpdateExchangerComment, and the
                        ' reparsed row is announced as an update.
                        strComment = BaseFramework.CustomControl.InputBox.GetInput(ResourcesUtil.GetString(STR_COMMENT, LanguageSelection.Current), ResourcesUtil.GetString(STR_COMMENT, LanguageSelection.Current), strComment, False, mobjColorTheme)

                        UpdateExchangerComment(HxGrid.TableModel.Rows(e.Row), strComment)

                        Dim Exchanger As structExchanger = ParseRow(e.Row)
                        RaiseEvent RowUpdated(Exchanger)
                    End If

                Case enumExchangerGridMode.Data_WithDTMin
                    If e.Column = INDEX_DATA_WITH_COMMENT Then
                        Dim strComment As String = HxGrid.TableModel.Rows(e.Row).Cells(e.Column).Tag & ""
                        strComment = strComment.Replace("?           ", "")

                        strComment = BaseFramework.CustomControl.InputBox.GetInput(ResourcesUtil.GetString(STR_COMMENT, LanguageSelection.Current), ResourcesUtil.GetString(STR_COMMENT, LanguageSelection.Current), strComment, False, mobjColorTheme)

                        UpdateExchangerComment(HxGrid.TableModel.Rows(e.Row), strComment)

                        Dim Exchanger As structExchanger = ParseRow(e.Row)
                        RaiseEvent RowUpdated(Exchanger)
                    End If
                ' In Analysis, the comment is reported together with the exchanger name from
                ' column 1 instead of as a full row update.
                Case enumExchangerGridMode.Analysis
                    If e.Column = INDEX_ANALYSIS_COMMENT Then
                        Dim strComment As String = HxGrid.TableModel.Rows(e.Row).Cells(e.Column).Tag & ""
                        strComment = strComment.Replace("?           ", "")

                        strComment = BaseFramework.CustomControl.InputBox.GetInput(ResourcesUtil.GetString(STR_COMMENT, LanguageSelection.Current), ResourcesUtil.GetString(STR_COMMENT, LanguageSelection.Current), strComment, False, mobjColorTheme)

                        UpdateExchangerComment(HxGrid.TableModel.Rows(e.Row), strComment)

                        RaiseEvent ExchangerCommentChanged(HxGrid.TableModel.Rows(e.Row).Cells(1).Text, strComment)
                    End If
                ' Extraction has no comment action.
                Case enumExchangerGridMode.Extraction


            End Select
        End Sub

        ''' <summary>
        ''' Double-click opens details only in Analysis, naming the exchanger from column 1. The
        ''' other modes do nothing.
        ''' </summary>
        Private Sub CellDoubleClick(sender As Object, e As CellMouseEventArgs) Handles HxGrid.CellDoubleClick
            If HxGrid Is Nothing Then Exit Sub
            If HxGrid.TableModel Is Nothing Then Exit Sub
            If HxGrid.TableModel.Rows(e.Row) Is Nothing Then Exit Sub

            Select Case menumExchangerGridMode

                Case enumExchangerGridMode.Data_WithoutDTMin
                Case enumExchangerGridMode.Data_WithDTMin
                Case enumExchangerGridMode.Analysis
                    RaiseEvent ShowExchangerDetails(HxGrid.TableModel.Rows(e.Row).Cells(1).Text)
                Case enumExchangerGridMode.Extraction

            End Select
        End Sub

        ''' <summary>
        ''' Shows a hand cursor over the comment column of the current mode. The early Exit Sub
        ''' keeps the reset at the bottom from undoing it. Entering any other cell restores the
        ''' default cursor, which also clears a hand left over from a previous cell.
        ''' </summary>
        Private Sub CellMouseEnter(sender As Object, e As CellMouseEventArgs)
            If sender Is Nothing Then Exit Sub
            If HxGrid.TableModel Is Nothing Then Exit Sub

            Select Case menumExchangerGridMode


                Case enumExchangerGridMode.Data_WithoutDTMin
                    If e.Column = INDEX_DATA_WITHOUT_COMMENT Then
                        Cursor.Current = Cursors.Hand
                        HxGrid.Cursor = Cursors.Hand
                        Exit Sub
                    End If
                Case enumExchangerGridMode.Data_WithDTMin
                    If e.Column = INDEX_DATA_WITH_COMMENT Then
                        Cursor.Current = Cursors.Hand
                        HxGrid.Cursor = Cursors.Hand
                        Exit Sub
                    End If
                Case enumExchangerGridMode.Analysis
                    If e.Column = INDEX_ANALYSIS_COMMENT Then
                        Cursor.Current = Cursors.Hand
                        HxGrid.Cursor = Cursors.Hand
                        Exit Sub
                    End If
                Case enumExchangerGridMode.Extraction

            End Select

            Cursor.Current = Cursors.Default
            HxGrid.Cursor = Cursors.Default
        End Sub

        ''' <summary>
        ''' Only leaving a comment cell resets the cursor. Leaving other cells needs nothing,
        ''' because CellMouseEnter sets the cursor for whichever cell is entered next.
        ''' </summary>
        Private Sub CellMouseLeave(sender As Object, e As CellMouseEventArgs)
            If sender Is Nothing Then Exit Sub
            If HxGrid.TableModel Is Nothing Then Exit Sub

            Select Case menumExchangerGridMode

                Case enumExchangerGridMode.Data_WithoutDTMin
                    If e.Column = INDEX_DATA_WITHOUT_COMMENT Then
                        Cursor.Current = Cursors.Default
                        HxGrid.Cursor = Cursors.Default
                    End If
                Case enumExchangerGridMode.Data_WithDTMin
                    If e.Column = INDEX_DATA_WITH_COMMENT Then
                        Cursor.Current = Cursors.Default
                        HxGrid.Cursor = Cursors.Default
                    End If
                Case enumExchangerGridMode.Analysis
                    If e.Column = INDEX_ANALYSIS_COMMENT Then
                        Cursor.Current = Cursors.Default
                        HxGrid.Cursor = Cursors.Default
                    End If
                Case enumExchangerGridMode.Extraction

            End Select

        End Sub

        ''' <summary>
        ''' The context menu is rebuilt on every selection change in every mode, before the null and
        ''' mode checks. Row highlighting applies only in the two data modes.
        ''' </summary>
        Private Sub CellSelected(sender As Object, e As SelectionEventArgs) Handles HxGrid.SelectionChanged
            InitializeContextMenu()

            If HxGrid Is Nothing Then Exit Sub
            If menumExchangerGridMode = enumExchangerGridMode.Analysis Or
                menumExchangerGridMode = enumExchangerGridMode.Extraction Then Exit Sub

            Dim lstSelectedRow As New List(Of Integer)
            ' The flag makes handlers that check mboolIsLoading ignore any cell changes made while
            ' rows are highlighted.
            mboolIsLoading = True

            'Enlighting all selected row
            For Each Row As Integer In e.NewSelectedIndicies
                HighlightRow(Row)
                lstSelectedRow.Add(Row)
            Next

            'Unhighlight all row that was previously selected
            For Each Row As Integer In e.OldSelectedIndicies
                ' Rows that are still selected are skipped so they keep their highlight. With old
                ' selection {1, 2} and new selection {2, 3}, rows 2 and 3 are highlighted and only
                ' row 1 is unlit.
                If Not lstSelectedRow.Contains(Row) Then
                    UnlightRow(Row)
                End If
            Next

            mboolIsLoading = False
            ' Control status is refreshed after the flag is cleared, once the new selection is
            ' fully painted.
            RefreshControlStatus()
        End Sub

        Private Sub CellPropertyChanged(sender As Object, e As CellEventArgs) Handles HxGrid.CellPropertyChanged
        End Sub

        Private Sub CellGotFocus(ByVal sender As Object, ByVal e As XPTable.Events.CellFocusEventArgs) 'Nothing to check here
        End Sub

        Private Sub CellLostFocus(sender As Object, e As CellFocusEventArgs) Handles HxGrid.CellLostFocus
        End Sub

        ''' <summary>
        ''' Ctrl+C and Ctrl+A work in every mode. Escape is matched only so that it never reaches
        ''' the type-to-edit branch.
        ''' </summary>
        Private Sub CellKeyDown(ByVal sender As Object, ByVal e As XPTable.Events.CellKeyEventArgs)
            If e Is Nothing Then Exit Sub
            Select Case e.KeyData
                Case Keys.Control Or Keys.C 'Copy selected rows
                    CopySelectedRows()
                    e.Handled = True
                Case Keys.Control Or Keys.A 'Select all
                    GridHelper.SelectAll(HxGrid)
                    e.Handled = True
                Case Keys.Escape

                Case Else
                    ' Type-to-edit applies only in the data modes, on an editable text column,
                    ' when no editor is already open.
                    If menumExchangerGridMode = enumExchangerGridMode.Analysis Or menumExchangerGridMode = enumExchangerGridMode.Extraction Then Exit Sub
                    If HxGrid.IsEditing Then Exit Sub
                    If Not e.Cell.Editable Then Exit Sub
                    If Not TypeOf HxGrid.ColumnModel.Columns(e.Column) Is XPTable.Models.TextColumn Then Exit Sub

                    ' The flag makes handlers that check mboolIsLoading ignore the text written
                    ' into the cell below.
                    mboolIsLoading = True

                    ' Keys that GridHelper rejects are swallowed, and Enter moves to the next cell
                    ' without editing. Any other key replaces the cell text with the character
                    ' from ConvertToChar and opens the editor, so typing a digit over a cell
                    ' holding 120 starts the edit with that digit alone.
                    If Not GridHelper.IsValidKeyForEditing(e) Then
                        e.Handled = True
                    ElseIf e.KeyData = (Keys.Enter) Then
                        GridHelper.GotoNextCell(HxGrid, e.Row, e.Column)
                        e.Handled = True
                    Else
                        Dim strText As String = ConvertToChar(e.KeyCode)
                        HxGrid.TableModel.Rows(e.Row).Cells(e.Column).Text = strText
                        HxGrid.EditCell(e.CellPos)
                    End If

                    mboolIsLoading = False
            End Select
        End Sub

        ''' <summary>
        ''' Goes to the next cell.
        ''' </summary>
        ''' <param name="Row">Index of the row.</param>
        ''' <param name="Col">Index of the column.</param>
        Private Sub CellEnterKeyPressed(ByVal Row As Integer, ByVal Col As Integer)
            ' An exception from moving to the next cell is logged through
            ' UtilModule.ExceptionAppend instead of being passed to the caller.
            Try
                GridHelper.GotoNextCell(HxGrid, Row, Col)
            Catch ex As Exception
                UtilModule.ExceptionAppend(ex)
            End Try
        End Sub
#End Region

    End Class
End Namespace
