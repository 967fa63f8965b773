' Fills the exchanger grid's table from heat-exchanger data, with a row layout that depends on the
' grid's current mode. SetHeatExchangersCollection runs only in Analysis mode. It resets the grid,
' brings the filter combo and DTMin in line with its arguments, and walks the diagnosis list,
' passing each exchanger to UpdateExchanger or RemoveExchanger according to the filter, the
' effluent switch and the ignore list. Under the All filter it then appends one placeholder row
' per ignored name through UpdateRow and sorts the table by the name column. UpdateRow builds a
' shaped row when none exists at the given index, then writes its cells from the class's default
' units and colors.
Imports GalviNor.Physics
Imports GalviNor.Util
Imports System.Data.OleDb
Imports XPTable.Models
Imports GalviNor.Integration.Framework.HeatExchange.Stream.StreamType
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Util.Form.DefaultBehavior
Imports GalviNor.Units
Imports GalviNor.Util.Collections
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports System.Deployment.Internal.CodeSigning

Namespace HeatExchange.PinchI
Partial Public Class ExchangerGrid
    Inherits System.Windows.Forms.UserControl
    Implements GalviNor.Util.Form.IRenderControl

#Region " Constants "

#End Region
#Region "Fields"

#End Region
#Region "Functions & Subroutines"

    ''' <summary>
    ''' Loads the Analysis-mode diagnosis view. An exchanger is checked unless its name is in
    ''' DiagnosisIgnoreList. IncludeEffluent decides whether exchangers with an unmatched effluent
    ''' stream are considered at all. EffluentIgnoreList is read only for the placeholder rows added
    ''' for ignored names.
    ''' </summary>
    Public Sub SetHeatExchangersCollection(ByVal [Filter] As enumStreamDiagnosisFilter, ByVal [DTMin] As DeltaTemperature, ByVal [HeatExchangers] As List(Of AnalysisType.structExchangerDiagnosis), ByVal [DiagnosisIgnoreList] As List(Of String), ByVal EffluentIgnoreList As List(Of String), ByVal [IncludeEffluent] As Boolean)

        ' Every other mode returns at once, leaving the grid, the filter combo, DTMin and the
        ' effluent setting untouched.
        If Me.menumExchangerGridMode <> enumExchangerGridMode.Analysis Then Exit Sub
        ' The grid is reinitialized before the loading flag is raised, and its rows are then
        ' rebuilt from the lists passed in.
        Me.InitializeGrid()


        ' Stays raised for the whole fill and is lowered only after the final sort.
        Me.mboolIsLoading = True


        ' The combo is written only when the filter actually changes. The loop below reads the
        ' filter back from the combo's selected item, not from the Filter parameter, so the two
        ' must stay in step.
        If Me.menumFilterMode <> [Filter] Then
            Me.menumFilterMode = [Filter]
            Me.cboFilter.SelectedItem = StreamDiagnosisFilterToString(Me.menumFilterMode)
        End If

        ' Compared with Equals so that RefreshDTMin runs only on a real change of DTMin.
        If Not Me.mdecDTMin.Equals([DTMin]) Then
            Me.mdecDTMin = [DTMin]
            Me.RefreshDTMin()
        End If


        ' Stored before the loop because the loop's effluent test reads this field, not the
        ' parameter.
        Me.mboolIncludeEffluent = [IncludeEffluent]

        For Each objExchanger As AnalysisType.structExchangerDiagnosis In [HeatExchangers]

            ' Equivalent to "no unmatched effluent stream, or effluent included". With
            ' IncludeEffluent False, an exchanger flagged with an unmatched effluent stream is
            ' skipped entirely: it is neither updated nor removed.
            If (objExchanger.ContainUnmatchedEffluentStream And Me.mboolIncludeEffluent) Or Not objExchanger.ContainUnmatchedEffluentStream Then
                ' The checked state is the inverse of membership in the ignore list, so an
                ' exchanger named in that list arrives unchecked.
                objExchanger.IsChecked = Not [DiagnosisIgnoreList].Contains(objExchanger.Name)

                ' The filter is parsed from the combo text on every pass of the loop.
                Select Case ParseStreamDiagnosisFilter(Me.cboFilter.SelectedItem)
                    Case enumStreamDiagnosisFilter.All
                        ' Under All, every exchanger is passed on, including ignored ones, which
                        ' only lose their check mark.
                        Me.UpdateExchanger(objExchanger)
                    Case enumStreamDiagnosisFilter.CrossPinch
                        ' A row is kept only with a nonzero, valid CrossPinch and a name not on
                        ' the ignore list. For example, CrossPinch 0 leads to RemoveExchanger, and
                        ' so does an ignored name with CrossPinch 12.5. VB's And evaluates both
                        ' sides, so IsValidNumber is called even when the value is zero.
                        If (objExchanger.CrossPinch <> 0 And IsValidNumber(objExchanger.CrossPinch)) And
                            Not [DiagnosisIgnoreList].Contains(objExchanger.Name) Then

                            Me.UpdateExchanger(objExchanger)

                        Else
                            Me.RemoveExchanger(objExchanger)
                        End If
                    Case enumStreamDiagnosisFilter.MatchPenalty
                        ' Same rule as the cross-pinch case, applied to MatchPenalty.
                        If (objExchanger.MatchPenalty <> 0 And IsValidNumber(objExchanger.MatchPenalty)) And
                            Not [DiagnosisIgnoreList].Contains(objExchanger.Name) Then
                            Me.UpdateExchanger(objExchanger)
                        Else
                            Me.RemoveExchanger(objExchanger)
                        End If
                End Select
            End If

        Next

        ' Only the All filter adds rows for ignored names. The CrossPinch and MatchPenalty
        ' branches already excluded those names.
        If ParseStreamDiagnosisFilter(Me.cboFilter.SelectedItem) = enumStreamDiagnosisFilter.All Then
            Dim objExchanger As HeatExchanger.structExchanger
            For Each strExchangerName As String In [DiagnosisIgnoreList]
                ' A fresh instance per name keeps fields set for the previous name from carrying
                ' over.
                objExchanger = New HeatExchanger.structExchanger
                objExchanger.ExchangerName = strExchangerName
                ' Both penalties sit at Decimal.MaxValue and Selected is False. In Analysis mode,
                ' UpdateRow therefore shows MaxValue in the two penalty cells, and because the
                ' stream names are left empty, it shows MaxValue in the two stream cells as well.
                objExchanger.MatchPenalty = Decimal.MaxValue
                objExchanger.CrossPinch = Decimal.MaxValue
                objExchanger.Selected = False
                ' Effluent status here comes from EffluentIgnoreList. UpdateRow uses it to color
                ' the name and cross-pinch cells.
                objExchanger.ContainUnmatchedEffluentStream = [EffluentIgnoreList].Contains(strExchangerName)

                ' Passing the current row count as the index points just past the last row.
                ' UpdateRow's Is Nothing check is expected to insert a new row there, so each
                ' placeholder is appended.
                Me.UpdateRow(Me.HxGrid.TableModel.Rows.Count, [objExchanger])
            Next
        End If
        ' Sorts ascending on column 1, which holds the exchanger name in every layout UpdateRow
        ' builds. The sort runs after the placeholders are added, so they are ordered together
        ' with the real rows.
        Me.Sort(1, SortOrder.Ascending)
        ' Lowered only after the sort, so the flag covers every row change made by this method.
        Me.mboolIsLoading = False

    End Sub

    ''' <summary>
    ''' Writes one exchanger into row RowIndex using the cell layout of the current grid mode, first
    ''' inserting a blank shaped row when none exists at that index. The mode sets the number and
    ''' meaning of the cells: 12 in Data_WithoutDTMin, 14 in Data_WithDTMin, 11 in Extraction and 7
    ''' in Analysis.
    ''' </summary>
    Private Sub UpdateRow(ByVal RowIndex As Integer, ByVal Exchanger As HeatExchanger.structExchanger)

        ' A missing model is created so the row lookups below have a collection to work on.
        If Me.HxGrid.TableModel Is Nothing Then Me.HxGrid.TableModel = New XPTable.Models.TableModel
        ' Raised while the cells are written and lowered at the end, before RefreshControlStatus
        ' runs.
        Me.mboolIsUpdating = True

        Select Case Me.menumExchangerGridMode

            ' Layout: 0 check box, 1 name, 2 duty, 3 to 6 the hot stream name, inlet, outlet and
            ' type in the hot color, 7 to 10 the same fields for the cold stream in the cold
            ' color, and 11 the comment icon.
            Case enumExchangerGridMode.Data_WithoutDTMin
                If Me.HxGrid.TableModel.Rows.Item(RowIndex) Is Nothing Then

                    Dim objShapeRow As New XPTable.Models.Row(New XPTable.Models.Cell() {New XPTable.Models.Cell("", True),
                                            New XPTable.Models.Cell(""),
                                            New XPTable.Models.Cell(""),
                                            New XPTable.Models.Cell("", Me.FORE_COLOR, HOT_STREAM_COLOR(), Control.DefaultFont),
                                            New XPTable.Models.Cell("", Me.FORE_COLOR, HOT_STREAM_COLOR(), Control.DefaultFont),
                                            New XPTable.Models.Cell("", Me.FORE_COLOR, HOT_STREAM_COLOR(), Control.DefaultFont),
                                            New XPTable.Models.Cell("", Me.FORE_COLOR, HOT_STREAM_COLOR(), Control.DefaultFont),
                                            New XPTable.Models.Cell("", Me.FORE_COLOR, COLD_STREAM_COLOR(), Control.DefaultFont),
                                            New XPTable.Models.Cell("", Me.FORE_COLOR, COLD_STREAM_COLOR(), Control.DefaultFont),
                                            New XPTable.Models.Cell("", Me.FORE_COLOR, COLD_STREAM_COLOR(), Control.DefaultFont),
                                            New XPTable.Models.Cell("", Me.FORE_COLOR, COLD_STREAM_COLOR(), Control.DefaultFont),
                                            New XPTable.Models.Cell("", My.Resources.ImagesIcone.comments_16x16px)})
                    objShapeRow.Alignment = RowAlignment.Center


                    ' Inserted at RowIndex so the cell writes below find a row of the right shape.
                    Me.HxGrid.TableModel.Rows.Insert(RowIndex, objShapeRow)
                End If


                ' Unlike Analysis mode, the data and extraction layouts refresh the enabled state
                ' of the cells before writing their text.
                Me.RefreshCellsEnableStatus(RowIndex, [Exchanger])
                Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells.Item(0).Checked = [Exchanger].Selected
                Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(1).Text = [Exchanger].ExchangerName

                ' Duty shows no decimals when the heat-load unit is kilowatt and two otherwise.
                ' For example, 1234.567 becomes 1235 or 1234.57, before any digit grouping.
                If Me.marrDefaultUnits.Item(enumUnitType.HeatLoad).Symbol = HeatLoad.Unit.KiloWatt.Symbol Then
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(2).Text = FormatNumber([Exchanger].Duty, 0, Nothing)
                Else
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(2).Text = FormatNumber([Exchanger].Duty, 2, Nothing)
                End If

                Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(3).Text = [Exchanger].HotStreamName

                ' Temperatures are written only for process streams. For a utility, the two cells
                ' keep their previous text, which is blank on a freshly inserted row.
                If Not ProcessStream.IsUtility([Exchanger].HotFluidType) Then
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(4).Text = FormatNumber([Exchanger].HotInitialTemperature, 1, Nothing)
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(5).Text = FormatNumber([Exchanger].HotFinalTemperature, 1, Nothing)
                End If
                Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(6).Text = StreamTypeToString([Exchanger].HotFluidType)

                Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(7).Text = [Exchanger].ColdStreamName
                If Not ProcessStream.IsUtility([Exchanger].ColdFluidType) Then
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(8).Text = FormatNumber([Exchanger].ColdInitialTemperature, 1, Nothing)
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(9).Text = FormatNumber([Exchanger].ColdFinalTemperature, 1, Nothing)
                End If
                Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(10).Text = StreamTypeToString([Exchanger].ColdFluidType)

                ' The raw comment is kept in the Tag of the comment cell, and the icon turns green
                ' when the comment is non-empty.
                Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(11).Tag = [Exchanger].Comment

                If IsNullOrEmptyString([Exchanger].Comment) Then
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(11).Image = My.Resources.ImagesIcone.comments_16x16px
                Else
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(11).Image = My.Resources.ImagesIcone.commentsGreen_16x16px
                End If


                ' Every cell of the row shows the comment as its tooltip, not only the comment
                ' cell.
                For Each objCell As XPTable.Models.Cell In Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells
                    objCell.ToolTipText = [Exchanger].Comment
                Next

            ' Layout adds a DTMin cell on each side: 3 to 7 hold the hot name, inlet, outlet,
            ' DTMin and type, 8 to 12 the same for the cold stream, and 13 the comment. The cold
            ' type and comment cells are addressed by index constants rather than literal numbers.
            Case enumExchangerGridMode.Data_WithDTMin
                If Me.HxGrid.TableModel.Rows.Item(RowIndex) Is Nothing Then

                    Dim objShapeRow As New XPTable.Models.Row(New XPTable.Models.Cell() {New XPTable.Models.Cell("", True),
                                            New XPTable.Models.Cell(""),
                                            New XPTable.Models.Cell(""),
                                            New XPTable.Models.Cell("", Me.FORE_COLOR, HOT_STREAM_COLOR(), Control.DefaultFont),
                                            New XPTable.Models.Cell("", Me.FORE_COLOR, HOT_STREAM_COLOR(), Control.DefaultFont),
                                            New XPTable.Models.Cell("", Me.FORE_COLOR, HOT_STREAM_COLOR(), Control.DefaultFont),
                                            New XPTable.Models.Cell("", Me.FORE_COLOR, HOT_STREAM_COLOR(), Control.DefaultFont),
                                            New XPTable.Models.Cell("", Me.FORE_COLOR, HOT_STREAM_COLOR(), Control.DefaultFont),
                                            New XPTable.Models.Cell("", Me.FORE_COLOR, COLD_STREAM_COLOR(), Control.DefaultFont),
                                            New XPTable.Models.Cell("", Me.FORE_COLOR, COLD_STREAM_COLOR(), Control.DefaultFont),
                                            New XPTable.Models.Cell("", Me.FORE_COLOR, COLD_STREAM_COLOR(), Control.DefaultFont),
                                            New XPTable.Models.Cell("", Me.FORE_COLOR, COLD_STREAM_COLOR(), Control.DefaultFont),
                                            New XPTable.Models.Cell("", Me.FORE_COLOR, COLD_STREAM_COLOR(), Control.DefaultFont),
                                            New XPTable.Models.Cell("", My.Resources.ImagesIcone.comments_16x16px)})
                    objShapeRow.Alignment = RowAlignment.Center


                    Me.HxGrid.TableModel.Rows.Insert(RowIndex, objShapeRow)
                End If


                Me.RefreshCellsEnableStatus(RowIndex, [Exchanger])
                Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells.Item(0).Checked = [Exchanger].Selected
                Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(1).Text = [Exchanger].ExchangerName

                If Me.marrDefaultUnits.Item(enumUnitType.HeatLoad).Symbol = HeatLoad.Unit.KiloWatt.Symbol Then
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(2).Text = FormatNumber([Exchanger].Duty, 0, Nothing)
                Else
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(2).Text = FormatNumber([Exchanger].Duty, 2, Nothing)
                End If
                Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(3).Text = [Exchanger].HotStreamName

                If Not ProcessStream.IsUtility([Exchanger].HotFluidType) Then
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(4).Text = FormatNumber([Exchanger].HotInitialTemperature, 1, Nothing)
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(5).Text = FormatNumber([Exchanger].HotFinalTemperature, 1, Nothing)
                    ' DTMin is written together with the temperatures, so it too stays blank for a
                    ' utility stream.
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(6).Text = FormatNumber([Exchanger].HotDTMin, 1, Nothing)
                End If
                Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(7).Text = StreamTypeToString([Exchanger].HotFluidType)

                Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(8).Text = [Exchanger].ColdStreamName
                If Not ProcessStream.IsUtility([Exchanger].ColdFluidType) Then
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(9).Text = FormatNumber([Exchanger].ColdInitialTemperature, 1, Nothing)
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(10).Text = FormatNumber([Exchanger].ColdFinalTemperature, 1, Nothing)
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(11).Text = FormatNumber([Exchanger].ColdDTMin, 1, Nothing)
                End If
                ' Addressed by constant, so those constants must match the 14-cell shape built
                ' above.
                Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(INDEX_DATA_WITH_COLDSTREAMTYPE).Text = StreamTypeToString([Exchanger].ColdFluidType)


                Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(INDEX_DATA_WITH_COMMENT).Tag = [Exchanger].Comment

                If IsNullOrEmptyString([Exchanger].Comment) Then
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(INDEX_DATA_WITH_COMMENT).Image = My.Resources.ImagesIcone.comments_16x16px
                Else
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(INDEX_DATA_WITH_COMMENT).Image = My.Resources.ImagesIcone.commentsGreen_16x16px
                End If

                For Each objCell As XPTable.Models.Cell In Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells
                    objCell.ToolTipText = [Exchanger].Comment
                Next

            ' Cell 0 is built without the check flag, and there is no comment cell, so this mode
            ' sets no comment icon and no tooltips. Cells 1 to 10 follow the Data_WithoutDTMin
            ' order.
            Case enumExchangerGridMode.Extraction
                If Me.HxGrid.TableModel.Rows.Item(RowIndex) Is Nothing Then

                    Dim objShapeRow As New XPTable.Models.Row(New XPTable.Models.Cell() {New XPTable.Models.Cell(""),
                                            New XPTable.Models.Cell(""),
                                            New XPTable.Models.Cell(""),
                                            New XPTable.Models.Cell("", Me.FORE_COLOR, HOT_STREAM_COLOR(), Control.DefaultFont),
                                            New XPTable.Models.Cell("", Me.FORE_COLOR, HOT_STREAM_COLOR(), Control.DefaultFont),
                                            New XPTable.Models.Cell("", Me.FORE_COLOR, HOT_STREAM_COLOR(), Control.DefaultFont),
                                            New XPTable.Models.Cell("", Me.FORE_COLOR, HOT_STREAM_COLOR(), Control.DefaultFont),
                                            New XPTable.Models.Cell("", Me.FORE_COLOR, COLD_STREAM_COLOR(), Control.DefaultFont),
                                            New XPTable.Models.Cell("", Me.FORE_COLOR, COLD_STREAM_COLOR(), Control.DefaultFont),
                                            New XPTable.Models.Cell("", Me.FORE_COLOR, COLD_STREAM_COLOR(), Control.DefaultFont),
                                            New XPTable.Models.Cell("", Me.FORE_COLOR, COLD_STREAM_COLOR(), Control.DefaultFont)})
                    objShapeRow.Alignment = RowAlignment.Center

                    Me.HxGrid.TableModel.Rows.Insert(RowIndex, objShapeRow)

                End If
                Me.RefreshCellsEnableStatus(RowIndex, [Exchanger])
                Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells.Item(0).Checked = [Exchanger].Selected

                Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(1).Text = [Exchanger].ExchangerName

                ' Duty uses the same precision rule as the other data layouts.
                If Me.marrDefaultUnits.Item(enumUnitType.HeatLoad).Symbol = HeatLoad.Unit.KiloWatt.Symbol Then
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(2).Text = FormatNumber([Exchanger].Duty, 0, Nothing)
                Else
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(2).Text = FormatNumber([Exchanger].Duty, 2, Nothing)
                End If
                Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(3).Text = [Exchanger].HotStreamName

                If Not ProcessStream.IsUtility([Exchanger].HotFluidType) Then
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(4).Text = FormatNumber([Exchanger].HotInitialTemperature, 1, Nothing)
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(5).Text = FormatNumber([Exchanger].HotFinalTemperature, 1, Nothing)
                End If
                Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(6).Text = StreamTypeToString([Exchanger].HotFluidType)

                Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(7).Text = [Exchanger].ColdStreamName
                If Not ProcessStream.IsUtility([Exchanger].ColdFluidType) Then
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(8).Text = FormatNumber([Exchanger].ColdInitialTemperature, 1, Nothing)
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(9).Text = FormatNumber([Exchanger].ColdFinalTemperature, 1, Nothing)
                End If
                Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(10).Text = StreamTypeToString([Exchanger].ColdFluidType)

            ' Layout: 0 check box, 1 name, 2 cross pinch, 3 hot stream in the hot color, 4 cold
            ' stream in the cold color, 5 match penalty, 6 comment. RefreshCellsEnableStatus is
            ' not called in this mode.
            Case enumExchangerGridMode.Analysis
                If Me.HxGrid.TableModel.Rows.Item(RowIndex) Is Nothing Then

                    Dim objShapeRow As New XPTable.Models.Row(New XPTable.Models.Cell() {New XPTable.Models.Cell("", True),
                                            New XPTable.Models.Cell(""),
                                            New XPTable.Models.Cell(""),
                                            New XPTable.Models.Cell("", Me.FORE_COLOR, HOT_STREAM_COLOR(), Control.DefaultFont),
                                            New XPTable.Models.Cell("", Me.FORE_COLOR, COLD_STREAM_COLOR(), Control.DefaultFont),
                                            New XPTable.Models.Cell(""),
                                            New XPTable.Models.Cell("", My.Resources.ImagesIcone.comments_16x16px)})
                    objShapeRow.Alignment = RowAlignment.Center


                    Me.HxGrid.TableModel.Rows.Insert(RowIndex, objShapeRow)

                End If

                Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells.Item(0).Checked = [Exchanger].Selected
                Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(1).Text = [Exchanger].ExchangerName

                ' An unselected row shows Decimal.MaxValue in both penalty cells instead of its
                ' own values. The placeholder rows built for ignored names take this path.
                If Not [Exchanger].Selected Then
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(2).Text = FormatNumber(Decimal.MaxValue, 1, Nothing)
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(5).Text = FormatNumber(Decimal.MaxValue, 1, Nothing)
                Else
                    ' Penalty precision is one decimal in kilowatt and two otherwise. For example,
                    ' a CrossPinch of 42.367 shows as 42.4 or 42.37.
                    If Me.marrDefaultUnits.Item(enumUnitType.HeatLoad).Symbol = HeatLoad.Unit.KiloWatt.Symbol Then
                        Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(2).Text = FormatNumber([Exchanger].CrossPinch, 1, Nothing)
                        Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(5).Text = FormatNumber([Exchanger].MatchPenalty, 1, Nothing)
                    Else
                        Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(2).Text = FormatNumber([Exchanger].CrossPinch, 2, Nothing)
                        Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(5).Text = FormatNumber([Exchanger].MatchPenalty, 2, Nothing)
                    End If
                End If

                ' An empty stream name is shown as the formatted Decimal.MaxValue, the same marker
                ' used for unselected penalties.
                If IsNullOrEmptyString([Exchanger].HotStreamName) Then
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(3).Text = FormatNumber(Decimal.MaxValue, 1, Nothing)
                Else
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(3).Text = [Exchanger].HotStreamName
                End If
                If IsNullOrEmptyString([Exchanger].ColdStreamName) Then
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(4).Text = FormatNumber(Decimal.MaxValue, 1, Nothing)
                Else
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(4).Text = [Exchanger].ColdStreamName
                End If

                ' Either effluent flag colors the name and cross-pinch text. The else branch
                ' restores the normal color because an existing row may be rewritten with a
                ' different exchanger.
                If [Exchanger].ContainUnmatchedEffluentStream Or [Exchanger].ContainEffluentStream Then
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(2).ForeColor = Me.mobjEffluentColor
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(1).ForeColor = Me.mobjEffluentColor
                Else
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(2).ForeColor = Me.FORE_COLOR
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(1).ForeColor = Me.FORE_COLOR

                End If

                ' As in the data layouts, the comment is kept in the Tag and the icon turns green
                ' when the comment is non-empty.
                Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(6).Tag = [Exchanger].Comment

                If IsNullOrEmptyString([Exchanger].Comment) Then
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(6).Image = My.Resources.ImagesIcone.comments_16x16px
                Else
                    Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells(6).Image = My.Resources.ImagesIcone.commentsGreen_16x16px
                End If


                ' Every cell of the row shows the comment as its tooltip.
                For Each objCell As XPTable.Models.Cell In Me.HxGrid.TableModel.Rows.Item(RowIndex).Cells
                    objCell.ToolTipText = [Exchanger].Comment
                Next

        End Select


        ' Cleared before RefreshControlStatus, which therefore runs once for every row written
        ' through this method.
        Me.mboolIsUpdating = False
        Me.RefreshControlStatus()


    End Sub

#End Region

End Class
End Namespace
