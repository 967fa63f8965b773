' Reads exchanger result rows from the "CanPinch DLL" worksheet of an Excel workbook into a list
' of ExcelParsing.structExchangerResults. The constructor stores the path and an empty list.
' ParseFile opens the workbook read-only in a new Excel instance and walks down from row 2 while
' the name column has text, converting eleven fixed columns of each row into one struct. It then
' releases its COM objects and quits Excel. Results exposes the list that ParseFile fills, so it
' is meaningful only after ParseFile has run.
Imports Excel = Microsoft.Office.Interop.Excel

Namespace HeatExchange.PinchI.ExcelParser
Public Class ExchangerResultParser

    ''' <summary>
    ''' Filled by ParseFile. A row is added only when each of its columns parsed as a number, or
    ''' read "threshold" in a column that allows it.
    ''' </summary>
    Private marrResults As List(Of ExcelParsing.structExchangerResults)
    Private mstrFilename As String = ""

    ''' <summary>
    ''' One-based Excel column numbers of the fields in each result row, in sheet order from name to
    ''' scope.
    ''' </summary>
    Private Const COL_NAME As Int32 = 1
    Private Const COL_DELTAT As Int32 = 2
    Private Const COL_HOTPINCH As Int32 = 3
    Private Const COL_COLDPINCH As Int32 = 4
    Private Const COL_MINHOTTEMP As Int32 = 5
    Private Const COL_MAXCOLDTEMP As Int32 = 6
    Private Const COL_HOTSTREAMLOAD As Int32 = 7
    Private Const COL_COLDSTREAMLOAD As Int32 = 8
    Private Const COL_HOTUTILITY As Int32 = 9
    Private Const COL_COLDUTILITY As Int32 = 10
    Private Const COL_SCOPE As Int32 = 11

    Public ReadOnly Property Results() As List(Of ExcelParsing.structExchangerResults)
        Get
            Return marrResults
        End Get
    End Property

    Public Sub New(ByVal FileName As String)
        mstrFilename = FileName
        marrResults = New List(Of ExcelParsing.structExchangerResults)
    End Sub

    Public Function ParseFile() As Boolean
        Dim intRetval As Int32 = -1
        Dim boolRetval As Boolean = True

        ' A missing file returns False before Excel is started, and Results keeps whatever it held
        ' before.
        If IO.File.Exists(mstrFilename) = False Then
            boolRetval = False
        End If

        If boolRetval = False Then
            Return boolRetval
        End If

        ' Data rows start at row 2; row 1 is never read.
        Dim lineNumber As Int32 = 2
        Dim strName As String = ""
        Dim decDeltaT As Decimal = 0.0, decTempValue As Decimal = 0.0, decHotPinchTemp As Decimal = 0.0, decColdPinchTemp As Decimal = 0.0
        Dim decMinTempHotUtil As Decimal = 0.0, decMaxTempColdUtil As Decimal = 0.0
        Dim decHotLoad As Decimal = 0.0, decColdLoad As Decimal = 0.0
        Dim decHotUtil As Decimal = 0.0, decColdUtil As Decimal = 0.0, decScope As Decimal = 0.0
        Dim strNum As String = ""
        Dim structResult As ExcelParsing.structExchangerResults

        Dim xlsApp As Excel.Application = New Excel.Application

        Dim xlsWB As Excel.Workbook = xlsApp.Workbooks.Open(mstrFilename, UpdateLinks:=False, ReadOnly:=True)
        Dim intMatchingSheet As Int32 = ExcelParsing.FindExcelSheetIndex("CanPinch DLL", xlsWB)
        Dim exchangerSheet As Excel.Worksheet = CType(xlsWB.Sheets(intMatchingSheet), Excel.Worksheet)
        ' Each call replaces earlier results instead of appending to them.
        marrResults.Clear()
        Dim xlsRange As Excel.Range = CType(exchangerSheet.Cells(lineNumber, COL_NAME), Excel.Range)

        ' The loop ends at a row whose name cell shows no text, or right after a row that failed
        ' to parse. A failed row is not added, but rows added before it stay in Results.
        While xlsRange.Text.Equals("") = False And boolRetval = True
            structResult = New ExcelParsing.structExchangerResults
            strName = xlsRange.Value.ToString
            structResult.Name = strName
            ' Each Range is released before the next cell is fetched, so only one cell reference
            ' is held at a time.
            intRetval = ReleaseComObject(xlsRange)
            xlsRange = CType(exchangerSheet.Cells(lineNumber, COL_DELTAT), Excel.Range)
            ' An empty cell converts to an empty string, which TryParse rejects, so a blank
            ' numeric cell fails the row. Decimal.TryParse follows the current thread culture, so
            ' the decimal separator in the cell text matters.
            strNum = Convert.ToString(xlsRange.Value)
            If Decimal.TryParse(strNum, decDeltaT) = False Then
                boolRetval = False
            Else
                ' Temperatures are kept to one decimal place. Math.Round on Decimal rounds halves
                ' to even, so 12.25 becomes 12.2 and 12.35 becomes 12.4.
                structResult.DeltaT = Math.Round(decDeltaT, 1)
            End If
            intRetval = ReleaseComObject(xlsRange)

            xlsRange = CType(exchangerSheet.Cells(lineNumber, COL_HOTPINCH), Excel.Range)
            strNum = Convert.ToString(xlsRange.Value)
            ' The word "threshold", in any letter case, is accepted instead of a number. The field
            ' is then set to Decimal.MinValue as a marker and the row can still be added. Any
            ' other non-numeric text fails the row, even though the same marker is written.
            If Decimal.TryParse(strNum, decHotPinchTemp) = False Then
                If strNum.ToLower <> "threshold" Then
                    boolRetval = False
                End If
                structResult.HotPinchTemperature = Decimal.MinValue
            Else
                structResult.HotPinchTemperature = Math.Round(decHotPinchTemp, 1)
            End If
            intRetval = ReleaseComObject(xlsRange)

            xlsRange = CType(exchangerSheet.Cells(lineNumber, COL_COLDPINCH), Excel.Range)
            strNum = Convert.ToString(xlsRange.Value)
            If Decimal.TryParse(strNum, decColdPinchTemp) = False Then
                If strNum.ToLower <> "threshold" Then
                    boolRetval = False
                End If
                structResult.ColdPinchTemperature = Decimal.MinValue
            Else
                structResult.ColdPinchTemperature = Math.Round(decColdPinchTemp, 1)
            End If
            intRetval = ReleaseComObject(xlsRange)
            xlsRange = CType(exchangerSheet.Cells(lineNumber, COL_MINHOTTEMP), Excel.Range)
            strNum = Convert.ToString(xlsRange.Value)
            If Decimal.TryParse(strNum, decMinTempHotUtil) = False Then
                boolRetval = False
            Else
                structResult.MinTemperatureForHotUtilityUsage = Math.Round(decMinTempHotUtil, 1)
            End If
            intRetval = ReleaseComObject(xlsRange)
            xlsRange = CType(exchangerSheet.Cells(lineNumber, COL_MAXCOLDTEMP), Excel.Range)
            strNum = Convert.ToString(xlsRange.Value)
            If Decimal.TryParse(strNum, decMaxTempColdUtil) = False Then
                boolRetval = False
            Else
                structResult.MaxTemperatureForColdUtilityUsage = Math.Round(decMaxTempColdUtil, 1)
            End If
            intRetval = ReleaseComObject(xlsRange)
            xlsRange = CType(exchangerSheet.Cells(lineNumber, COL_HOTSTREAMLOAD), Excel.Range)
            strNum = Convert.ToString(xlsRange.Value)
            If Decimal.TryParse(strNum, decHotLoad) = False Then
                boolRetval = False
            Else
                ' Loads are rounded to whole numbers with halves to even, so 1234.5 becomes 1234
                ' and 1235.5 becomes 1236.
                structResult.HotStreamLoad = Math.Round(decHotLoad, 0)
            End If
            intRetval = ReleaseComObject(xlsRange)
            xlsRange = CType(exchangerSheet.Cells(lineNumber, COL_COLDSTREAMLOAD), Excel.Range)
            strNum = Convert.ToString(xlsRange.Value)
            If Decimal.TryParse(strNum, decColdLoad) = False Then
                boolRetval = False
            Else
                structResult.ColdstreamLoad = Math.Round(decColdLoad, 0)
            End If
            intRetval = ReleaseComObject(xlsRange)

            ' Hot utility, cold utility and scope accept "threshold" in the same way as the pinch
            ' temperatures, but are rounded to whole numbers.
            xlsRange = CType(exchangerSheet.Cells(lineNumber, COL_HOTUTILITY), Excel.Range)
            strNum = Convert.ToString(xlsRange.Value)
            If Decimal.TryParse(strNum, decHotUtil) = False Then
                If strNum.ToLower <> "threshold" Then
                    boolRetval = False
                End If
                structResult.MinimumHotUtility = Decimal.MinValue
            Else
                structResult.MinimumHotUtility = Math.Round(decHotUtil, 0)
            End If
            intRetval = ReleaseComObject(xlsRange)
            xlsRange = CType(exchangerSheet.Cells(lineNumber, COL_COLDUTILITY), Excel.Range)
            strNum = Convert.ToString(xlsRange.Value)
            If Decimal.TryParse(strNum, decColdUtil) = False Then
                If strNum.ToLower <> "threshold" Then
                    boolRetval = False
                End If
                structResult.MinimumColdUtility = Decimal.MinValue
            Else
                structResult.MinimumColdUtility = Math.Round(decColdUtil, 0)
            End If
            intRetval = ReleaseComObject(xlsRange)

            xlsRange = CType(exchangerSheet.Cells(lineNumber, COL_SCOPE), Excel.Range)
            strNum = Convert.ToString(xlsRange.Value)
            If Decimal.TryParse(strNum, decScope) = False Then
                If strNum.ToLower <> "threshold" Then
                    boolRetval = False
                End If
                structResult.Scope = Decimal.MinValue
            Else
                structResult.Scope = Math.Round(decScope, 0)
            End If
            ' The check comes after all eleven columns are read, so a failure in any column keeps
            ' the whole row out.
            If boolRetval = True Then
                marrResults.Add(structResult)
            End If
            lineNumber += 1
            intRetval = ReleaseComObject(xlsRange)
            ' After each row, one blank name cell is stepped over, so records may be separated by
            ' a single empty row. Two consecutive blank rows end the loop.
            xlsRange = CType(exchangerSheet.Cells(lineNumber, COL_NAME), Excel.Range)
            If xlsRange.Text.ToString.Equals("") Then
                lineNumber += 1
                intRetval = ReleaseComObject(xlsRange)
                xlsRange = CType(exchangerSheet.Cells(lineNumber, COL_NAME), Excel.Range)
            End If
        End While

        ' Cleanup releases the last cell, then the sheet. It then closes the workbook before
        ' releasing it, and quits the Excel instance started above before releasing that.
        intRetval = ReleaseComObject(xlsRange)
        xlsRange = Nothing
        intRetval = ReleaseComObject(exchangerSheet)
        exchangerSheet = Nothing
        xlsWB.Close()
        intRetval = ReleaseComObject(xlsWB)
        xlsWB = Nothing
        xlsApp.Workbooks.Close()
        xlsApp.Quit()
        intRetval = ReleaseComObject(xlsApp)
        xlsApp = Nothing

        ExcelParsing.COMCollect()
        ' True only when the file existed and every row read parsed. On False, the rows added
        ' before the failure remain in Results.
        ParseFile = boolRetval
    End Function

End Class
End Namespace
