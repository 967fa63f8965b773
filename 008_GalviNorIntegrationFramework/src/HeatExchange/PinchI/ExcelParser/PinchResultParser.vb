' Reads pinch results from the first worksheet of an Excel workbook, which is opened read-only,
' and keeps them in a list of structExpectedPinchResult, one per row. The constructor only stores
' the file name and creates an empty list, so Results stays empty until ParseFile runs. ParseFile
' starts at row 2 and reads the name from column 1 and nine decimals from columns 2 to 10. It
' stops at the first empty name cell, but a single blank row between entries is stepped over.
' Every Excel COM object is released and Excel is quit before ExcelParsing.COMCollect is called.
Imports Microsoft.Office.Interop
Imports MigraDocCore.DocumentObjectModel
Imports System.IO

Namespace HeatExchange.PinchI.ExcelParser

    ''' <summary>
    ''' Parses an Excel file created by the fortran pinch code in order to acquire the pinch results
    ''' </summary>
    Public Class PinchResultParser

        ''' <summary>
        ''' Parsed pinch results (a list containing a structure for every pinch result)
        ''' </summary>
        Private _Results As Generic.List(Of ExcelParsing.structExpectedPinchResult)
        ''' <summary>
        ''' Filename of Excel File to parse
        ''' </summary>
        Private _Filename As String = ""

#Region "Excel file constants"
        ''' <summary>
        ''' Excel column indexes are 1-based, as Cells(row, column) expects, and they follow the
        ''' argument order of the structExpectedPinchResult constructor.
        ''' </summary>
        Private Const COL_NAME As Integer = 1 'number 1 included
        Private Const COL_DELTAT As Integer = 2
        Private Const COL_HOTPINCH As Integer = 3
        Private Const COL_COLDPINCH As Integer = 4
        Private Const COL_MINHOTUTILITY As Integer = 5
        Private Const COL_MINCOLDUTILITY As Integer = 6
        Private Const COL_POTENTIAL As Integer = 7
        Private Const COL_HEATRECOVERED As Integer = 8
        Private Const COL_HOTSTREAMLOAD As Integer = 9
        Private Const COL_COLDSTREAMLOAD As Integer = 10
#End Region

        ''' <summary>
        ''' Returns the list of structures containing all pinch results from an Excel pinch results file
        ''' </summary>
        ReadOnly Property Results() As Generic.List(Of ExcelParsing.structExpectedPinchResult)
            Get
                ' Returns the same list instance that ParseFile clears and refills, so a caller
                ' holding it sees each new parse.
                Return _Results
            End Get
        End Property

        Public Sub New(ByVal FileName As String)
            _Filename = FileName
            _Results = New Generic.List(Of ExcelParsing.structExpectedPinchResult)
        End Sub


        ''' <summary>
        ''' Parses the Excel file and fills the list of results
        ''' </summary>
        ''' <returns>Returns a boolean indicating if parsing succeeded</returns>
        Public Function ParseFile() As Boolean
            Dim result As Integer = -1
            ' A missing file returns False before Excel is started, so the results of any earlier
            ' parse stay in the list.
            If Not System.IO.File.Exists(_Filename) Then Return False

            ' Row 1 is never read, so data starts on row 2.
            Dim currentRow As Integer = 2
            Dim name As String = ""
            Dim deltaT, hotPinch, ColdPinch, MinHotUtility, MinColdUtility, potential, heatRecovered, hotStreamLoad, coldStreamLoad As Decimal
            deltaT = Decimal.Zero
            hotPinch = Decimal.Zero
            ColdPinch = Decimal.Zero
            MinHotUtility = Decimal.Zero
            MinColdUtility = Decimal.Zero
            potential = Decimal.Zero
            heatRecovered = Decimal.Zero
            hotStreamLoad = Decimal.Zero
            coldStreamLoad = Decimal.Zero
            Dim pinchResults As ExcelParsing.structExpectedPinchResult = Nothing
            Dim excelApp As New Excel.Application
            ' The positional arguments are UpdateLinks = False and ReadOnly = True, so the file on
            ' disk is not changed.
            Dim excelWorkbook As Excel.Workbook = excelApp.Workbooks.Open(_Filename, False, True)
            Dim excelWorksheet As Excel.Worksheet = excelWorkbook.Sheets(1)
            ' The list is cleared only after the workbook is open, so calling ParseFile again
            ' replaces the earlier results instead of adding to them.
            _Results.Clear()
            Dim excelRange As Excel.Range = excelWorksheet.Cells(currentRow, COL_NAME)
            ' The test uses the cell's displayed Text, so a name cell that shows nothing ends the
            ' loop.
            While Not excelRange.Text.Equals("")
                ' The name comes from Value, not Text, so a numeric name gives its raw number
                ' rather than its formatted display.
                name = excelRange.Value.ToString()
                result = ReleaseComObject(excelRange)
                excelRange = excelWorksheet.Cells(currentRow, COL_DELTAT)
                ' An empty cell has no Value, so it converts to an empty string and TryParse
                ' fails. The method then returns False, and the rows already added stay in
                ' Results. TryParse uses the current culture, so "12.5" parses only where '.' is
                ' the decimal separator.
                If Not Decimal.TryParse(Convert.ToString(excelRange.Value), deltaT) Then Return False
                result = ReleaseComObject(excelRange)
                excelRange = excelWorksheet.Cells(currentRow, COL_HOTPINCH)
                If Not Decimal.TryParse(Convert.ToString(excelRange.Value), hotPinch) Then Return False
                result = ReleaseComObject(excelRange)
                excelRange = excelWorksheet.Cells(currentRow, COL_COLDPINCH)
                If Not Decimal.TryParse(Convert.ToString(excelRange.Value), ColdPinch) Then Return False
                result = ReleaseComObject(excelRange)
                excelRange = excelWorksheet.Cells(currentRow, COL_MINHOTUTILITY)
                If Not Decimal.TryParse(Convert.ToString(excelRange.Value), MinHotUtility) Then Return False
                result = ReleaseComObject(excelRange)
                excelRange = excelWorksheet.Cells(currentRow, COL_MINCOLDUTILITY)
                If Not Decimal.TryParse(Convert.ToString(excelRange.Value), MinColdUtility) Then Return False
                result = ReleaseComObject(excelRange)
                excelRange = excelWorksheet.Cells(currentRow, COL_POTENTIAL)
                If Not Decimal.TryParse(Convert.ToString(excelRange.Value), potential) Then Return False
                result = ReleaseComObject(excelRange)
                excelRange = excelWorksheet.Cells(currentRow, COL_HEATRECOVERED)
                If Not Decimal.TryParse(Convert.ToString(excelRange.Value), heatRecovered) Then Return False
                result = ReleaseComObject(excelRange)
                excelRange = excelWorksheet.Cells(currentRow, COL_HOTSTREAMLOAD)
                If Not Decimal.TryParse(Convert.ToString(excelRange.Value), hotStreamLoad) Then Return False
                result = ReleaseComObject(excelRange)
                excelRange = excelWorksheet.Cells(currentRow, COL_COLDSTREAMLOAD)
                If Not Decimal.TryParse(Convert.ToString(excelRange.Value), coldStreamLoad) Then Return False
                result = ReleaseComObject(excelRange)
                pinchResults = New ExcelParsing.structExpectedPinchResult(name, deltaT, hotPinch, ColdPinch, MinHotUtility, MinColdUtility, potential, heatRecovered, hotStreamLoad, coldStreamLoad)
                _Results.Add(pinchResults)
                ' Moves to the next row before its name cell is fetched for the checks below.
                currentRow += 1
                result = ReleaseComObject(excelRange)
                excelRange = excelWorksheet.Cells(currentRow, COL_NAME)
                ' Allows one blank row. If rows 2 and 3 are filled, row 4 is blank and row 5 is
                ' filled, row 5 is read next. If rows 4 and 5 are both blank, the loop ends.
                If excelRange.Text.ToString.Equals("") Then
                    currentRow += 1
                    result = ReleaseComObject(excelRange)
                    excelRange = excelWorksheet.Cells(currentRow, COL_NAME)
                End If
            End While
            ' Releases in order: the range, then the worksheet, then the workbook after it is
            ' closed, then the Excel application after it has quit. COMCollect runs only after
            ' every reference has been set to Nothing.
            result = ReleaseComObject(excelRange)
            excelRange = Nothing
            result = ReleaseComObject(excelWorksheet)
            excelWorksheet = Nothing
            excelWorkbook.Close()
            result = ReleaseComObject(excelWorkbook)
            excelWorkbook = Nothing
            excelApp.Workbooks.Close()
            excelApp.Quit()
            result = ReleaseComObject(excelApp)
            excelApp = Nothing
            ExcelParsing.COMCollect()
            Return True
        End Function

    End Class

End Namespace
