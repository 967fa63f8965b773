' Handles validation feedback and row colouring for the exchanger grid. Validation items are read
' from a stack and mapped to grid cells or the DTMin textbox, which are turned red, and the stack
' is then rebuilt in its original order for other readers. Name edits are checked for duplicate
' exchanger names, for matching hot and cold stream names and for blank exchanger names; a
' rejected edit is rolled back and the cell editor is reopened. Row highlight and unhighlight
' rebuild cell colours from the grid mode and the current cell state, so red error marks and
' disabled cells survive selection changes. Comment icons, tooltips, localized labels and the
' DTMin display are also refreshed here.
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Util.XmlUtil
Imports GalviNor.Util.Form
Imports GalviNor.Util.Constants

Namespace HeatExchange.PinchI
	''' <summary>
	''' A Grid where it's possible to add, remove and modify exchangers 
	''' </summary>
	''' <remarks></remarks>
	Partial Public Class ExchangerGrid
		Inherits System.Windows.Forms.UserControl
		Implements IRenderControl

#Region " Methods used for data verification. Updates graphical elements "
		''' <summary>
		''' Highlights (makes red) all textboxes of the components with error in their names/unit type.
		''' </summary>
		''' <param name="ErrorStack"></param>
		''' <remarks></remarks>
		Public Sub UpdateInvalidTextbox(ByVal ErrorStack As Stack(Of Integration.Framework.BaseFramework.ValidationItem))
			' Only the two data modes have editable value columns to mark, so analysis and
			' extraction grids are left untouched.
			If menumExchangerGridMode <> enumExchangerGridMode.Data_WithDTMin And menumExchangerGridMode <> enumExchangerGridMode.Data_WithoutDTMin Then Exit Sub
			If HxGrid.TableModel Is Nothing Then Exit Sub
			' The flag stays set while cell colours change, so that grid change handling does not
			' treat these colour writes as user edits.
			mboolIsLoading = True
			Dim StackCopy As New Stack(Of Integration.Framework.BaseFramework.ValidationItem)
			Dim Current As New Integration.Framework.BaseFramework.ValidationItem
			Dim ExchangerIndex As Integer = -1
			Dim PreviousIndex As Integer = -1
			Dim Color As Color
			Dim item As String

			' Each item is popped to be examined and pushed onto StackCopy; the loop at the end
			' pops StackCopy back, which restores the caller's order. For example, with A on top
			' of B, StackCopy ends with B on top, and refilling ErrorStack from it puts A back on
			' top.
			While ErrorStack.Count > 0
				Current = ErrorStack.Pop()
				StackCopy.Push(Current)
				' Items whose name is not a known exchanger, such as stream-level errors, are
				' skipped but still preserved in the stack.
				If marrNames.ContainsValue(Current.Name) Then
					ExchangerIndex = -1
					' Keys that contain neither "h" nor "c" are treated as exchanger row indices,
					' and the matching key is parsed into ExchangerIndex. If parsing fails,
					' TryParse leaves 0 in ExchangerIndex.
					For Each item In marrNames.Keys
						If Not item.Contains("h") AndAlso Not item.Contains("c") AndAlso marrNames(item).Equals(Current.Name) Then
							Integer.TryParse(item, ExchangerIndex)
							Exit For
						End If
					Next item
					If ExchangerIndex >= 0 Then
						' The "valid" colour depends on selection: a selected row has a highlight
						' background, so white text is used there instead of VALID_FORECOLOR.
						If Me.IsRowSelected(ExchangerIndex) Then
							Color = Color.White
						Else
							Color = VALID_FORECOLOR
						End If
						' The row's checked cells are reset to the valid colour only when the
						' exchanger differs from the one handled just before. Consecutive errors
						' for the same exchanger therefore do not clear each other's red marks.
						' Cells in the disabled colour keep it.
						If Not ExchangerIndex = PreviousIndex Then
							Select Case menumExchangerGridMode
								Case enumExchangerGridMode.Data_WithoutDTMin
									If HxGrid.TableModel.Rows(ExchangerIndex).Cells(2).ForeColor <> mobjDisabledForeColor Then HxGrid.TableModel.Rows(ExchangerIndex).Cells(2).ForeColor = Color
									If HxGrid.TableModel.Rows(ExchangerIndex).Cells(4).ForeColor <> mobjDisabledForeColor Then HxGrid.TableModel.Rows(ExchangerIndex).Cells(4).ForeColor = Color
									If HxGrid.TableModel.Rows(ExchangerIndex).Cells(5).ForeColor <> mobjDisabledForeColor Then HxGrid.TableModel.Rows(ExchangerIndex).Cells(5).ForeColor = Color
									If HxGrid.TableModel.Rows(ExchangerIndex).Cells(8).ForeColor <> mobjDisabledForeColor Then HxGrid.TableModel.Rows(ExchangerIndex).Cells(8).ForeColor = Color
									If HxGrid.TableModel.Rows(ExchangerIndex).Cells(9).ForeColor <> mobjDisabledForeColor Then HxGrid.TableModel.Rows(ExchangerIndex).Cells(9).ForeColor = Color
								Case enumExchangerGridMode.Data_WithDTMin
									If HxGrid.TableModel.Rows(ExchangerIndex).Cells(2).ForeColor <> mobjDisabledForeColor Then HxGrid.TableModel.Rows(ExchangerIndex).Cells(2).ForeColor = Color
									If HxGrid.TableModel.Rows(ExchangerIndex).Cells(4).ForeColor <> mobjDisabledForeColor Then HxGrid.TableModel.Rows(ExchangerIndex).Cells(4).ForeColor = Color
									If HxGrid.TableModel.Rows(ExchangerIndex).Cells(5).ForeColor <> mobjDisabledForeColor Then HxGrid.TableModel.Rows(ExchangerIndex).Cells(5).ForeColor = Color
									If HxGrid.TableModel.Rows(ExchangerIndex).Cells(6).ForeColor <> mobjDisabledForeColor Then HxGrid.TableModel.Rows(ExchangerIndex).Cells(6).ForeColor = Color
									If HxGrid.TableModel.Rows(ExchangerIndex).Cells(9).ForeColor <> mobjDisabledForeColor Then HxGrid.TableModel.Rows(ExchangerIndex).Cells(9).ForeColor = Color
									If HxGrid.TableModel.Rows(ExchangerIndex).Cells(10).ForeColor <> mobjDisabledForeColor Then HxGrid.TableModel.Rows(ExchangerIndex).Cells(10).ForeColor = Color
									If HxGrid.TableModel.Rows(ExchangerIndex).Cells(11).ForeColor <> mobjDisabledForeColor Then HxGrid.TableModel.Rows(ExchangerIndex).Cells(11).ForeColor = Color
							End Select
						End If

						PreviousIndex = ExchangerIndex
						' PropertyID maps to a different column in each mode because DTMin mode
						' has one more hot-stream column. For example, PropertyID 8 marks column 8
						' without DTMin but column 9 with DTMin, and PropertyID 5 is only marked
						' in DTMin mode.
						Select Case menumExchangerGridMode
							Case enumExchangerGridMode.Data_WithoutDTMin
								If Current.PropertyID = 1 Then HxGrid.TableModel.Rows(ExchangerIndex).Cells(2).ForeColor = INVALID_FORECOLOR
								If Current.PropertyID = 3 Then HxGrid.TableModel.Rows(ExchangerIndex).Cells(4).ForeColor = INVALID_FORECOLOR
								If Current.PropertyID = 4 Then HxGrid.TableModel.Rows(ExchangerIndex).Cells(5).ForeColor = INVALID_FORECOLOR
								If Current.PropertyID = 8 Then HxGrid.TableModel.Rows(ExchangerIndex).Cells(8).ForeColor = INVALID_FORECOLOR
								If Current.PropertyID = 9 Then HxGrid.TableModel.Rows(ExchangerIndex).Cells(9).ForeColor = INVALID_FORECOLOR
							Case enumExchangerGridMode.Data_WithDTMin
								If Current.PropertyID = 1 Then HxGrid.TableModel.Rows(ExchangerIndex).Cells(2).ForeColor = INVALID_FORECOLOR
								If Current.PropertyID = 3 Then HxGrid.TableModel.Rows(ExchangerIndex).Cells(4).ForeColor = INVALID_FORECOLOR
								If Current.PropertyID = 4 Then HxGrid.TableModel.Rows(ExchangerIndex).Cells(5).ForeColor = INVALID_FORECOLOR
								If Current.PropertyID = 5 Then HxGrid.TableModel.Rows(ExchangerIndex).Cells(6).ForeColor = INVALID_FORECOLOR
								If Current.PropertyID = 8 Then HxGrid.TableModel.Rows(ExchangerIndex).Cells(9).ForeColor = INVALID_FORECOLOR
								If Current.PropertyID = 9 Then HxGrid.TableModel.Rows(ExchangerIndex).Cells(10).ForeColor = INVALID_FORECOLOR
								If Current.PropertyID = 10 Then HxGrid.TableModel.Rows(ExchangerIndex).Cells(11).ForeColor = INVALID_FORECOLOR
						End Select
					End If
				End If
			End While

			' Refilling from StackCopy reverses the reversed order, so the caller gets the same
			' stack it passed in.
			While StackCopy.Count > 0
				ErrorStack.Push(StackCopy.Pop())
			End While
			mboolIsLoading = False
		End Sub

		''' <summary>
		''' Highlights the textbox where the delta T are entered on the pinch checking form, if they are invalid.
		''' </summary>
		''' <param name="ErrorStack"></param>
		''' <remarks></remarks>
		Public Sub UpdateInvalidDeltaT(ByVal ErrorStack As Stack(Of Integration.Framework.BaseFramework.ValidationItem))
			Dim StackCopy As New Stack(Of Integration.Framework.BaseFramework.ValidationItem)
			Dim It As New Integration.Framework.BaseFramework.ValidationItem
			' The textbox is reset first, so it stays valid unless this pass finds a matching
			' error.
			tbDTMin.ForeColor = VALID_FORECOLOR
			Do Until ErrorStack.Count = 0
				It = ErrorStack.Pop
				StackCopy.Push(It)
				' Only the item with this exact name and PropertyID 1 marks the DTMin textbox red;
				' every other item is only copied and restored.
				If It.Name = "Process Heating and Cooling" Then
					Select Case It.PropertyID
						Case 1
							tbDTMin.ForeColor = INVALID_FORECOLOR
					End Select
				End If
			Loop

			' Restores ErrorStack to its original order, as in UpdateInvalidTextbox.
			Do Until StackCopy.Count = 0
				ErrorStack.Push(StackCopy.Pop)
			Loop
		End Sub

		''' <summary>
		''' Gets the cell background color
		''' </summary>
		''' <param name="Row"></param>
		''' <param name="Column"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Function GetCellBackColor(ByVal Row As Integer, ByVal Column As Integer) As System.Drawing.Color
			' Default background by column group: white for the name columns and the last column,
			' the hot colour for hot-stream columns and the cold colour for cold-stream columns.
			' DTMin mode shifts the cold group and the last column by one. Analysis, Extraction
			' and unlisted columns reach the end without a Return, so the default Color value is
			' returned.
			Select Case menumExchangerGridMode
				Case enumExchangerGridMode.Data_WithoutDTMin
					Select Case Column
						Case 1, 2, 11
							Return Color.White
						Case 3, 4, 5, 6
							Return DefaultBehavior.DefaultBehavior.HOT_STREAM_COLOR
						Case 7, 8, 9, 10
							Return DefaultBehavior.DefaultBehavior.COLD_STREAM_COLOR
					End Select
				Case enumExchangerGridMode.Data_WithDTMin
					Select Case Column
						Case 1, 2, 13
							Return Color.White
						Case 3, 4, 5, 6, 7
							Return DefaultBehavior.DefaultBehavior.HOT_STREAM_COLOR
						Case 8, 9, 10, 11, 12
							Return DefaultBehavior.DefaultBehavior.COLD_STREAM_COLOR
					End Select
				Case enumExchangerGridMode.Analysis
				Case enumExchangerGridMode.Extraction
			End Select
		End Function

		''' <summary>
		''' Gets the cell fore color
		''' </summary>
		''' <param name="Row"></param>
		''' <param name="Column"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Function GetCellForeColor(ByVal Row As Integer, ByVal Column As Integer) As System.Drawing.Color

			' If the row or cell check exits early, the function returns the default Color value.
			If HxGrid.TableModel.Rows(Row) Is Nothing Then Exit Function

			If HxGrid.TableModel.Rows(Row).Cells(Column) Is Nothing Then Exit Function

			' Colour priority: red error marks first, then the disabled colour, then white for a
			' selected row, otherwise black. This lets highlight and unhighlight repaint a row
			' without losing validation state.
			If HxGrid.TableModel.Rows(Row).Cells(Column).ForeColor = INVALID_FORECOLOR Then
				Return INVALID_FORECOLOR
			ElseIf HxGrid.TableModel.Rows(Row).Cells(Column).ForeColor = mobjDisabledForeColor Then
				Return mobjDisabledForeColor
			ElseIf Me.IsRowSelected(Row) Then
				Return Color.White
			Else
				Return Color.Black
			End If

		End Function

		''' <summary>
		''' Indicates whether the name is valid or not
		''' </summary>
		''' <param name="Name"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Function IsValidExchangerName(ByVal Name As String) As Boolean
			' Returns False when another exchanger entry already uses Name. Only keys with neither
			' "c" nor "h" are compared, so stream names do not clash with exchanger names.
			For Each item As String In marrNames.Keys
				If Not item.Contains("c") And Not item.Contains("h") Then
					If marrNames(item) = Name Then Return False
				End If
			Next item
			Return True
		End Function

		''' <summary>
		''' Indicaets whether it is the specified line selected or not
		''' </summary>
		''' <param name="Row"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Function IsRowSelected(ByVal Row As Integer) As Boolean
			If HxGrid Is Nothing Then Return False
			If HxGrid.SelectedIndicies Is Nothing Then Return False
			' Linear scan of the grid's selected row indices; a missing grid or selection list
			' counts as not selected.
			For Each i As Integer In HxGrid.SelectedIndicies
				If i.Equals(Row) Then
					Return True
				End If
			Next
			Return False
		End Function

		''' <summary>
		''' The name is valid or not.
		''' </summary>
		''' <param name="e"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Function ValidateName(ByVal e As XPTable.Events.CellEventArgs) As Boolean
			' Forwards the cell event's new text and its OldValue to the positional overload.
			Return ValidateName(e.Row, e.Column, e.Cell.Text, e.OldValue)
		End Function

		''' <summary>
		''' The name is valid or no
		''' </summary>
		''' <param name="Row"></param>
		''' <param name="Column"></param>
		''' <param name="Name"></param>
		''' <param name="OldName"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Function ValidateName(ByVal Row As Integer, ByVal Column As Integer, ByVal Name As String, ByVal OldName As String) As Boolean
			' Column layout differs by mode: the exchanger name is always column 1 and the hot
			' stream name column 3, while the cold stream name is column 7 in the no-DTMin and
			' Extraction modes and column 8 in DTMin mode.
			Select Case menumExchangerGridMode
				Case enumExchangerGridMode.Data_WithoutDTMin, enumExchangerGridMode.Extraction

					'exchanger name is valid
					If Column = 1 Then
						' An unchanged name is accepted first, because the duplicate check would
						' otherwise find the exchanger's own name in marrNames.
						If OldName.Equals(Name) Then Return True
						If Not IsValidExchangerName(Name) Then
							MessageBox.Show(ResourcesUtil.GetString(STR_THIS_EXCHANGER_NAME_ALREADY_EXIST_SELECT_ANOTHER_NAME), ResourcesUtil.GetString(STR_MESSBOX_ERROR_RENAMING_HEAT_EXCHANGER_TITLE), MessageBoxButtons.OK, MessageBoxIcon.Error)
							mboolIsLoading = True ' we don't want the system to treat that move as an update
							HxGrid.TableModel.Rows(Row).Cells(Column).Text = OldName
							mboolIsLoading = False
							' After rolling back to the old text, the editor is reopened on the
							' same cell so the user can type another name.
							HxGrid.EditCell(Row, Column)
							Return False
						End If


						'name of the hot stream
					ElseIf Column = 3 Then
						' The row's hot and cold stream names must differ; the check runs on the
						' text already in the cells, after the edit.
						If HxGrid.TableModel.Rows(Row).Cells(3).Text = HxGrid.TableModel.Rows(Row).Cells(7).Text Then
							MessageBox.Show(ResourcesUtil.GetString(STR_MESSBOX_HOT_STREAM_NAME_MUST_BE_DIFFERENT_OF_COLD_STREAM_FOR_SAME_EXCHANGER_SPECIFY_DIFFERENT_HOT_STREAM_NAME), ResourcesUtil.GetString(STR_MESSBOX_ERROR_RENAMING_HOT_STREAM_TITLE), MessageBoxButtons.OK, MessageBoxIcon.Error)
							mboolIsLoading = True ' we don't want the system to treat that move as an update
							' If the old hot name already equalled the cold name, restoring it
							' would not resolve the clash, so "(1)" is appended and the edit is
							' accepted. For example, hot "S1" next to cold "S1" becomes "S1(1)".
							If OldName.Equals(HxGrid.TableModel.Rows(Row).Cells(7).Text) Then
								HxGrid.TableModel.Rows(Row).Cells(Column).Text = OldName & "(1)"
								Return True
							Else
								HxGrid.TableModel.Rows(Row).Cells(Column).Text = OldName
								mboolIsLoading = False
								HxGrid.EditCell(Row, Column)
								Return False
							End If

						End If

						'name of the cold stream
					ElseIf Column = 7 Then
						' Mirror of the hot stream check. When the old cold name equals the hot
						' name, "(1)" is appended instead of restoring the old name.
						If HxGrid.TableModel.Rows(Row).Cells(3).Text = HxGrid.TableModel.Rows(Row).Cells(7).Text Then
							MessageBox.Show(ResourcesUtil.GetString(STR_MESSBOX_COLD_STREAM_NAME_MUST_BE_DIFFERENT_OF_HOT_STREAM_FOR_SAME_EXCHANGER_SPECIFY_DIFFERENT_COLD_STREAM_NAME), ResourcesUtil.GetString(STR_MESSBOX_ERROR_RENAMING_COLD_STREAM_TITLE), MessageBoxButtons.OK, MessageBoxIcon.Error)
							mboolIsLoading = True ' we don't want the system to treat that move as an update
							If OldName.Equals(HxGrid.TableModel.Rows(Row).Cells(3).Text) Then
								HxGrid.TableModel.Rows(Row).Cells(Column).Text = OldName & "(1)"
								Return True
							Else
								HxGrid.TableModel.Rows(Row).Cells(Column).Text = OldName
								mboolIsLoading = False
								HxGrid.EditCell(Row, Column)
								Return False
							End If
						End If
					End If
				Case enumExchangerGridMode.Data_WithDTMin
					'exchanger name is valid
					If Column = 1 Then
						' As without DTMin, an unchanged name is accepted before the duplicate
						' check, since it would otherwise match itself in marrNames.
						If OldName.Equals(Name) Then Return True
						If Not IsValidExchangerName(Name) Then
							MessageBox.Show(ResourcesUtil.GetString(STR_THIS_EXCHANGER_NAME_ALREADY_EXIST_SELECT_ANOTHER_NAME), ResourcesUtil.GetString(STR_MESSBOX_ERROR_RENAMING_HEAT_EXCHANGER_TITLE), MessageBoxButtons.OK, MessageBoxIcon.Error)
							mboolIsLoading = True ' we don't want the system to treat that move as an update
							HxGrid.TableModel.Rows(Row).Cells(Column).Text = OldName
							mboolIsLoading = False
							HxGrid.EditCell(Row, Column)
							Return False
						End If

						'name of the hot stream
					ElseIf Column = 3 Then
						' In DTMin mode a clash always restores the old name and reopens the
						' editor, with no "(1)" suffix.
						If HxGrid.TableModel.Rows(Row).Cells(3).Text = HxGrid.TableModel.Rows(Row).Cells(8).Text Then
							MessageBox.Show(ResourcesUtil.GetString(STR_MESSBOX_HOT_STREAM_NAME_MUST_BE_DIFFERENT_OF_COLD_STREAM_FOR_SAME_EXCHANGER_SPECIFY_DIFFERENT_HOT_STREAM_NAME), ResourcesUtil.GetString(STR_MESSBOX_ERROR_RENAMING_HOT_STREAM_TITLE), MessageBoxButtons.OK, MessageBoxIcon.Error)
							mboolIsLoading = True ' we don't want the system to treat that move as an update
							HxGrid.TableModel.Rows(Row).Cells(Column).Text = OldName
							mboolIsLoading = False
							HxGrid.EditCell(Row, Column)
							Return False
						End If

						'name of the cold stream
					ElseIf Column = 8 Then
						If HxGrid.TableModel.Rows(Row).Cells(3).Text = HxGrid.TableModel.Rows(Row).Cells(8).Text Then
							MessageBox.Show(ResourcesUtil.GetString(STR_MESSBOX_COLD_STREAM_NAME_MUST_BE_DIFFERENT_OF_HOT_STREAM_FOR_SAME_EXCHANGER_SPECIFY_DIFFERENT_COLD_STREAM_NAME), ResourcesUtil.GetString(STR_MESSBOX_ERROR_RENAMING_COLD_STREAM_TITLE), MessageBoxButtons.OK, MessageBoxIcon.Error)
							mboolIsLoading = True ' we don't want the system to treat that move as an update
							HxGrid.TableModel.Rows(Row).Cells(Column).Text = OldName
							mboolIsLoading = False
							HxGrid.EditCell(Row, Column)
							Return False
						End If
					End If
				' Analysis mode performs no name checks, so every edit there falls through to
				' True.
				Case enumExchangerGridMode.Analysis

			End Select
			Return True
		End Function

		''' <summary>
		''' Sets the exchanger's new name which is already valid. If the exchanger name is empty, sets the old one
		''' </summary>
		''' <param name="Row"></param>
		''' <param name="Column"></param>
		''' <param name="Name"></param>
		''' <param name="OldName"></param>
		''' <remarks></remarks>
		Private Function ValidateEmptyExchangerName(ByVal Row As Integer, ByVal Column As Integer, ByVal Name As String, ByVal OldName As String)
			' Applies only to the exchanger name column. In the no-DTMin mode, clearing an
			' existing name shows an error and restores the old name, while a row whose old and
			' new names are both blank is rejected silently. In DTMin mode, any blank name
			' triggers the error.
			Select Case menumExchangerGridMode
				Case enumExchangerGridMode.Data_WithoutDTMin
					If Column = 1 Then
						If IsNullOrEmptyString(Name) And Not IsNullOrEmptyString(OldName) Then
							MessageBox.Show(ResourcesUtil.GetString(STR_MESSBOX_INVALID_HEAT_EXCHANGER_NAME), ResourcesUtil.GetString(STR_MESSBOX_ERROR_NAMING_HEAT_EXCHANGER_TITLE), MessageBoxButtons.OK, MessageBoxIcon.Error)
							HxGrid.TableModel.Rows(Row).Cells(Column).Text = OldName
							' Focus is moved to the restored cell before the editor is reopened,
							' so editing resumes where the blank name was typed.
							HxGrid.FocusedCell = New XPTable.Models.CellPos(Row, Column)
							HxGrid.EditCell(Row, Column)
							Return False
						ElseIf IsNullOrEmptyString(Name) And IsNullOrEmptyString(OldName) Then
							Return False
						End If
					End If
				Case enumExchangerGridMode.Data_WithDTMin
					If Column = 1 Then
						If IsNullOrEmptyString(Name) Then
							MessageBox.Show(ResourcesUtil.GetString(STR_MESSBOX_INVALID_HEAT_EXCHANGER_NAME), ResourcesUtil.GetString(STR_MESSBOX_ERROR_NAMING_HEAT_EXCHANGER_TITLE), MessageBoxButtons.OK, MessageBoxIcon.Error)
							HxGrid.TableModel.Rows(Row).Cells(Column).Text = OldName
							HxGrid.EditCell(Row, Column)
							Return False
						ElseIf IsNullOrEmptyString(Name) And IsNullOrEmptyString(OldName) Then
							Return False
						End If
					End If
			End Select

			' Other columns, other modes and non-blank names are accepted.
			Return True
		End Function

		''' <summary>
		''' Higlights the row
		''' </summary>
		''' <param name="Row"></param>
		''' <remarks></remarks>
		Private Sub HighlightRow(ByVal Row As Integer)
			Dim i As Integer = -1
			' The selection background is the system highlight colour with alpha 190, so it is
			' partly transparent over the cell.
			Dim c As Color = Color.FromArgb(190, SystemColors.Highlight)
			Dim ForeColor As Color = Color.White

			If HxGrid.TableModel.Rows(Row) Is Nothing Then Exit Sub
			i = 0
			' Cells are visited from index 0 until the row returns Nothing for an index, which is
			' how the row's length is found here.
			Do While Not (HxGrid.TableModel.Rows(Row).Cells(i) Is Nothing)
				' Cells painted with the disabled background are skipped, so their disabled look
				' is kept while the row is selected.
				If Not HxGrid.TableModel.Rows(Row).Cells(i).BackColor.Equals(mobjDisabledBackColor) Then
					' The fore colour goes through GetCellForeColor so red and disabled text stay
					' as they are. Other text becomes white only if HxGrid already lists the row
					' as selected; otherwise it becomes black.
					ForeColor = GetCellForeColor(Row, i)
					HxGrid.TableModel.Rows(Row).Cells(i).BackColor = c
					HxGrid.TableModel.Rows(Row).Cells(i).ForeColor = ForeColor
				End If
				i += 1
			Loop
		End Sub

		''' <summary>
		''' Unlights the row
		''' </summary>
		''' <param name="Row"></param>
		''' <remarks></remarks>
		Private Sub UnlightRow(ByVal Row As Integer)
			Dim i As Integer = -1
			Dim BackColor As Color
			Dim ForeColor As Color = Color.Black

			If HxGrid.TableModel.Rows(Row) Is Nothing Then Exit Sub
			i = 0
			Do While Not (HxGrid.TableModel.Rows(Row).Cells(i) Is Nothing)
				If Not HxGrid.TableModel.Rows(Row).Cells(i).BackColor.Equals(mobjDisabledBackColor) Then
					' The background is rebuilt from the column's hot, cold or white group instead
					' of being saved, so UnlightRow depends on GetCellBackColor matching the
					' mode's column layout.
					BackColor = GetCellBackColor(Row, i)
					ForeColor = GetCellForeColor(Row, i)
					HxGrid.TableModel.Rows(Row).Cells(i).BackColor = BackColor
					HxGrid.TableModel.Rows(Row).Cells(i).ForeColor = ForeColor
				End If
				i += 1
			Loop
		End Sub

		''' <summary>
		''' Gets the default Dtmin for a specifix fluid type
		''' </summary>
		''' <param name="FluidType"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Function GetDefaultDTMin(ByVal FluidType As Integration.Framework.HeatExchange.Stream.StreamType.enumStreamType) As Units.DeltaTemperature
			' Delegates to ProcessStream, so the default DTMin contribution comes from the stream
			' type alone.
			Return Integration.Framework.HeatExchange.Stream.ProcessStream.GetDefaultTemperatureContribution(FluidType)
		End Function

		''' <summary>
		''' Updates the form labels
		''' </summary>
		''' <remarks></remarks>
		Private Sub UpdateFormLabels()
			' Label captions, tooltips and button texts are read again from the resource strings,
			' so calling this after a language change updates the visible text.
			Label3.Text = ResourcesUtil.GetString(STR_HOT_STREAM)
			Label7.Text = ResourcesUtil.GetString(STR_COLD_STREAM)
			Label1.Text = ResourcesUtil.GetString(STR_HOT_STREAM)
			Label2.Text = ResourcesUtil.GetString(STR_COLD_STREAM)
			Label9.Text = ResourcesUtil.GetString(STR_EFFLUENT_STREAM)
			Label11.Text = ResourcesUtil.GetString(STR_VIEW)
			lbDTMin.Text = ResourcesUtil.GetString(STR_MINIMUM_TEMP_APPROACH_TMIN)
			HxGrid.Text = ResourcesUtil.GetString(STR_HEAT_EXCHANGERS)
			HxGrid.NoItemsText = ResourcesUtil.GetString(STR_THERE_ARE_NO_HEAT_EXCHANGER)

			ToolTip1.SetToolTip(cmdAdd, ResourcesUtil.GetString(STR_ADD_HEAT_EXCHANGER))
			ToolTip1.SetToolTip(cmdRemove, ResourcesUtil.GetString(STR_REMOVE_HEAT_EXCHANGER))
			ToolTip1.SetToolTip(cmdHeatExchangerDetails, ResourcesUtil.GetString(STR_HEAT_EXCHANGER_DETAILS_SMALL))

			cmdAdd.Text = ResourcesUtil.GetString(STR_ADD)
			cmdRemove.Text = ResourcesUtil.GetString(STR_REMOVE)
			cmdHeatExchangerDetails.Text = ResourcesUtil.GetString(STR_HEAT_EXCHANGER_DETAILS_SMALL)
		End Sub

		''' <summary>
		''' Updates the exchanger's comment.
		''' </summary>
		''' <param name="ExchangerName"></param>
		''' <param name="Comment"></param>
		''' <remarks></remarks>
		Public Sub UpdateExchangerComment(ByVal ExchangerName As String, ByVal Comment As String)
			' Only the two data modes are handled; other modes return without searching the rows.
			Dim ColumnIndex As Integer = -1
			Dim CommentColumn As Integer = -1
			Select Case menumExchangerGridMode
				Case enumExchangerGridMode.Data_WithDTMin
					ColumnIndex = 1
					CommentColumn = INDEX_DATA_WITH_COMMENT
				Case enumExchangerGridMode.Data_WithoutDTMin
					ColumnIndex = 1
					CommentColumn = INDEX_DATA_WITHOUT_COMMENT
				Case Else
					Exit Sub
			End Select

			' Every row whose column 1 text equals ExchangerName is updated, so duplicate names
			' would all receive the comment.
			For Each Row As XPTable.Models.Row In HxGrid.TableModel.Rows
				If Row.Cells(ColumnIndex).Text.Equals(ExchangerName) Then
					UpdateExchangerComment(Row, Comment)
				End If
			Next

		End Sub

		''' <summary>
		''' Updates the exchanger's comment
		''' </summary>
		''' <param name="Row"></param>
		''' <param name="Comment"></param>
		''' <remarks></remarks>
		Public Sub UpdateExchangerComment(ByVal Row As XPTable.Models.Row, ByVal Comment As String)
			' The comment column index depends on the mode; Extraction mode has no comment column
			' and returns without changes.
			If Row Is Nothing Then Exit Sub
			Dim CommentColumn As Integer = -1
			Select Case menumExchangerGridMode
				Case enumExchangerGridMode.Data_WithDTMin
					CommentColumn = INDEX_DATA_WITH_COMMENT
				Case enumExchangerGridMode.Data_WithoutDTMin
					CommentColumn = INDEX_DATA_WITHOUT_COMMENT
				Case enumExchangerGridMode.Analysis
					CommentColumn = INDEX_ANALYSIS_COMMENT
				Case enumExchangerGridMode.Extraction
					Exit Sub
			End Select

			' The comment text is kept in the cell's Tag, while each cell's tooltip shows it, so
			' hovering anywhere on the row displays the comment.
			Row.Cells(CommentColumn).Tag = Comment
			For Each cell As XPTable.Models.Cell In Row.Cells
				cell.ToolTipText = Comment
			Next

			' A null or empty comment shows the plain icon, and any other text shows the green
			' icon, which marks rows that have a comment.
			If IsNullOrEmptyString(Comment) Then
				Row.Cells(CommentColumn).Image = My.Resources.ImagesIcone.comments_16x16px
			Else
				Row.Cells(CommentColumn).Image = My.Resources.ImagesIcone.commentsGreen_16x16px
			End If
		End Sub

		''' <summary>
		''' Updates the DTMin
		''' </summary>
		''' <remarks></remarks>
		Private Sub RefreshDTMin()
			' ReadOnly is cleared while the unit button and combo box are set, then restored, so
			' the user still cannot change the DTMin unit.
			UcCoolDTMin.ReadOnly = False
			UcCoolDTMin.Button.Text = marrDefaultUnits.Item(Units.enumUnitType.DeltaTemperature).Symbol
			UcCoolDTMin.ComboBox1.SelectedItem = marrDefaultUnits.Item(Units.enumUnitType.DeltaTemperature)
			UcCoolDTMin.ReadOnly = True
			' DTMin is converted to the default delta-temperature unit, the same unit just set on
			' UcCoolDTMin, so the number matches the unit shown. The value is formatted with 1
			' passed to FormatNumber.
			tbDTMin.Text = UtilModule.FormatNumber(DTMin.Value(marrDefaultUnits.Item(Units.enumUnitType.DeltaTemperature)), 1)
		End Sub

#End Region

		''' <summary>
		''' Copy the exchanger
		''' </summary>
		''' <remarks></remarks>
		Private Sub CopySelectedRows()
			' Copying is delegated to GridHelper, working on the rows currently selected in
			' HxGrid.
			GridHelper.CopySelectedRows(HxGrid)
		End Sub

	End Class
End Namespace
