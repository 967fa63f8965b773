' Stand-in for Microsoft.Office.Interop.Excel: Application, Workbooks, Workbook, Sheets, Worksheet and Range, reading real workbooks through ExcelDataReader.
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices
Imports ExcelDataReader

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>The application as the callers hold it.</summary>
    Public Interface _Application
        ReadOnly Property Workbooks() As Workbooks
        Sub Quit()
    End Interface

    ''' <summary>
    ''' Opens workbooks for reading. It carries Excel's ProgId and class id, so a late-bound
    ''' CreateObject("Excel.Application") that looks types up by ProgId finds it.
    ''' </summary>
    <ComVisible(True), ProgId("Excel.Application"), Guid("00024500-0000-0000-C000-000000000046")>
    Public Class Application
        Implements _Application

        Private ReadOnly mobjWorkbooks As New Workbooks()

        Public ReadOnly Property Workbooks() As Workbooks Implements _Application.Workbooks
            Get
                Return mobjWorkbooks
            End Get
        End Property

        ''' <summary>
        ''' Quit only forgets the open workbooks. There is no Excel process to shut down.
        ''' </summary>
        Public Sub Quit() Implements _Application.Quit
            mobjWorkbooks.Close()
        End Sub
    End Class

    ''' <summary>The open workbooks.</summary>
    Public Class Workbooks
        Private ReadOnly mlstBooks As New List(Of Workbook)

        Public ReadOnly Property Count() As Integer
            Get
                Return mlstBooks.Count
            End Get
        End Property

        ''' <summary>
        ''' Reads the whole workbook (.xls or .xlsx) into memory; the file is not kept open and never
        ''' written. Only Filename is used: the file is always read as read-only.
        ''' </summary>
        Public Function Open(ByVal Filename As String, Optional ByVal UpdateLinks As Object = Nothing, Optional ByVal [ReadOnly] As Object = Nothing,
                             Optional ByVal Format As Object = Nothing, Optional ByVal Password As Object = Nothing, Optional ByVal WriteResPassword As Object = Nothing,
                             Optional ByVal IgnoreReadOnlyRecommended As Object = Nothing, Optional ByVal Origin As Object = Nothing, Optional ByVal Delimiter As Object = Nothing,
                             Optional ByVal Editable As Object = Nothing, Optional ByVal Notify As Object = Nothing, Optional ByVal Converter As Object = Nothing,
                             Optional ByVal AddToMru As Object = Nothing, Optional ByVal Local As Object = Nothing, Optional ByVal CorruptLoad As Object = Nothing) As Workbook
            ' Every argument but Filename is ignored, so ReadOnly, Password or Format change
            ' nothing here, unlike Excel. The Workbook constructor reads the whole file and closes
            ' it, so later changes on disk are not seen by an open workbook.
            Dim objBook As New Workbook(Me, Filename)
            mlstBooks.Add(objBook)
            Return objBook
        End Function

        Public Sub Close()
            For Each objBook As Workbook In mlstBooks.ToList()
                objBook.Close()
            Next
        End Sub

        Friend Sub Remove(ByVal Book As Workbook)
            mlstBooks.Remove(Book)
        End Sub
    End Class

    ''' <summary>A workbook read from a file, with its sheets.</summary>
    Public Class Workbook
        Private ReadOnly mobjOwner As Workbooks
        Private ReadOnly mstrFullName As String
        Private ReadOnly mobjSheets As Sheets

        Friend Sub New(ByVal Owner As Workbooks, ByVal Filename As String)
            mobjOwner = Owner
            mstrFullName = Path.GetFullPath(Filename)
            Dim lstSheets As New List(Of Worksheet)
            Using objStream As New FileStream(mstrFullName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Using objReader As IExcelDataReader = ExcelReaderFactory.CreateReader(objStream)
                    Do
                        Dim objSheet As New Worksheet(objReader.Name)
                        Dim intRow As Integer = 0
                        While objReader.Read()
                            intRow += 1
                            For intColumn As Integer = 0 To objReader.FieldCount - 1
                                Dim objValue As Object = objReader.GetValue(intColumn)
                                If objValue IsNot Nothing Then objSheet.SetCell(intRow, intColumn + 1, objValue, objReader.GetNumberFormatString(intColumn))
                            Next
                        End While
                        lstSheets.Add(objSheet)
                    Loop While objReader.NextResult()
                End Using
            End Using
            mobjSheets = New Sheets(lstSheets)
        End Sub

        Public ReadOnly Property FullName() As String
            Get
                Return mstrFullName
            End Get
        End Property

        Public ReadOnly Property Name() As String
            Get
                Return Path.GetFileName(mstrFullName)
            End Get
        End Property

        Public ReadOnly Property Sheets() As Sheets
            Get
                Return mobjSheets
            End Get
        End Property

        Public ReadOnly Property Worksheets() As Sheets
            Get
                Return mobjSheets
            End Get
        End Property

        ''' <summary>Closes the workbook; nothing is saved.</summary>
        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing, Optional ByVal Filename As Object = Nothing, Optional ByVal RouteWorkbook As Object = Nothing)
            ' The arguments are ignored and nothing is ever written back, even with SaveChanges
            ' True, which makes Excel save the workbook.
            mobjOwner.Remove(Me)
        End Sub
    End Class

    ''' <summary>The sheets of a workbook, numbered from 1 or found by name.</summary>
    Public Class Sheets
        Implements IEnumerable

        Private ReadOnly mlstSheets As List(Of Worksheet)

        Friend Sub New(ByVal Sheets As List(Of Worksheet))
            mlstSheets = Sheets
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return mlstSheets.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As Worksheet
            Get
                If TypeOf Index Is String Then
                    Dim objSheet As Worksheet = mlstSheets.FirstOrDefault(Function(s) String.Equals(s.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If objSheet Is Nothing Then Throw New COMException("No sheet named " & CStr(Index) & ".")
                    Return objSheet
                End If
                Dim intIndex As Integer = Convert.ToInt32(Index, CultureInfo.InvariantCulture)
                If intIndex < 1 OrElse intIndex > mlstSheets.Count Then Throw New COMException("Sheet index " & intIndex & " is out of range.")
                Return mlstSheets(intIndex - 1)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mlstSheets.GetEnumerator()
        End Function
    End Class

    ''' <summary>A worksheet: its name and its cells.</summary>
    Public Class Worksheet
        Private ReadOnly mstrName As String
        Private ReadOnly mdicValues As New Dictionary(Of Long, Object)
        Private ReadOnly mdicFormats As New Dictionary(Of Long, String)

        Friend Sub New(ByVal Name As String)
            mstrName = Name
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return mstrName
            End Get
        End Property

        ''' <summary>All the cells; Cells(row, column) is one cell, both counted from 1.</summary>
        Public ReadOnly Property Cells() As Range
            Get
                ' Cells gives only the cell at row 1, column 1, so Cells.Value reads that one cell
                ' here. In Excel, Cells covers the whole sheet and its Value is an array.
                Return New Range(Me, 1, 1)
            End Get
        End Property

        Private Shared Function Key(ByVal Row As Integer, ByVal Column As Integer) As Long
            Return CLng(Row) << 20 Or Column
        End Function

        Friend Sub SetCell(ByVal Row As Integer, ByVal Column As Integer, ByVal Value As Object, ByVal Format As String)
            mdicValues(Key(Row, Column)) = Value
            If Format IsNot Nothing Then mdicFormats(Key(Row, Column)) = Format
        End Sub

        Friend Function GetValue(ByVal Row As Integer, ByVal Column As Integer) As Object
            Dim objValue As Object = Nothing
            mdicValues.TryGetValue(Key(Row, Column), objValue)
            Return objValue
        End Function

        Friend Function GetFormat(ByVal Row As Integer, ByVal Column As Integer) As String
            Dim strFormat As String = Nothing
            mdicFormats.TryGetValue(Key(Row, Column), strFormat)
            Return strFormat
        End Function
    End Class

    ''' <summary>
    ''' A cell (or, for Cells, the sheet from its first cell). Value is the stored value (Double,
    ''' String, Boolean, Date; Nothing when empty); Text is the value as the cell shows it.
    ''' </summary>
    Public Class Range
        Private ReadOnly mobjSheet As Worksheet
        Private ReadOnly mintRow As Integer
        Private ReadOnly mintColumn As Integer

        Friend Sub New(ByVal Sheet As Worksheet, ByVal Row As Integer, ByVal Column As Integer)
            mobjSheet = Sheet
            mintRow = Row
            mintColumn = Column
        End Sub

        ''' <summary>The cell at a row and column counted from this range's first cell (1, 1 is itself).</summary>
        Default Public ReadOnly Property Item(ByVal RowIndex As Object, Optional ByVal ColumnIndex As Object = Nothing) As Range
            Get
                Dim intRow As Integer = Convert.ToInt32(RowIndex, CultureInfo.InvariantCulture)
                ' With a lone index the stub moves down that many rows in the first column, so
                ' Cells(5) is A5. Excel counts a lone index across the columns first, which makes
                ' Cells(5) E1.
                Dim intColumn As Integer = If(ColumnIndex Is Nothing, 1, Convert.ToInt32(ColumnIndex, CultureInfo.InvariantCulture))
                Return New Range(mobjSheet, mintRow + intRow - 1, mintColumn + intColumn - 1)
            End Get
        End Property

        Public ReadOnly Property Row() As Integer
            Get
                Return mintRow
            End Get
        End Property

        Public ReadOnly Property Column() As Integer
            Get
                Return mintColumn
            End Get
        End Property

        Public ReadOnly Property Worksheet() As Worksheet
            Get
                Return mobjSheet
            End Get
        End Property

        ''' <summary>
        ''' Value and Value2 are read-only here, while Excel lets a caller assign a cell's value.
        ''' </summary>
        Public ReadOnly Property Value() As Object
            Get
                Return mobjSheet.GetValue(mintRow, mintColumn)
            End Get
        End Property

        Public ReadOnly Property Value2() As Object
            Get
                Dim objValue As Object = Value
                If TypeOf objValue Is Date Then Return CDate(objValue).ToOADate()
                Return objValue
            End Get
        End Property

        Public ReadOnly Property Text() As Object
            Get
                Return FormatCell(Value, mobjSheet.GetFormat(mintRow, mintColumn))
            End Get
        End Property

        ''' <summary>
        ''' The shown text: General numbers in full, fixed decimals as the format's zeros after the
        ''' point, thousands separators for #,##0, percentages times 100.
        ''' </summary>
        Private Shared Function FormatCell(ByVal Value As Object, ByVal Format As String) As String
            If Value Is Nothing Then Return ""
            If TypeOf Value Is Boolean Then Return If(CBool(Value), "TRUE", "FALSE")
            If TypeOf Value Is Date Then
                Dim datValue As Date = CDate(Value)
                ' Dates ignore the cell's number format and use the current culture's short date,
                ' or date and short time when there is a time part, whereas Excel applies the
                ' stored format.
                Return If(datValue.TimeOfDay = TimeSpan.Zero, datValue.ToShortDateString(), datValue.ToString("g", CultureInfo.CurrentCulture))
            End If
            If Not (TypeOf Value Is Double OrElse TypeOf Value Is Single OrElse TypeOf Value Is Decimal OrElse TypeOf Value Is Integer OrElse TypeOf Value Is Long) Then Return Value.ToString()

            Dim dblValue As Double = Convert.ToDouble(Value, CultureInfo.InvariantCulture)
            ' Only the first format section is used, so a negatives section, currency signs and
            ' literal text drop out. For example, -1234.5 under #,##0.00;(#,##0.00) gives
            ' -1,234.50 in an English culture, where Excel shows (1,234.50). A format with no 0,
            ' such as #,###, shows the number in full, where Excel would round it.
            Dim strSection As String = If(Format, "General").Split(";"c)(0)
            If strSection.Equals("General", StringComparison.OrdinalIgnoreCase) OrElse strSection = "@" OrElse strSection.IndexOf("0"c) < 0 Then
                Return dblValue.ToString("G15", CultureInfo.CurrentCulture)
            End If
            Dim intPoint As Integer = strSection.IndexOf("."c)
            Dim intDecimals As Integer = 0
            If intPoint >= 0 Then
                For Each chrFormat As Char In strSection.Substring(intPoint + 1)
                    If chrFormat = "0"c OrElse chrFormat = "#"c Then intDecimals += 1 Else Exit For
                Next
            End If
            If strSection.Contains("%") Then Return (dblValue * 100).ToString("F" & intDecimals, CultureInfo.CurrentCulture) & "%"
            Return dblValue.ToString(If(strSection.Contains(","), "N", "F") & intDecimals, CultureInfo.CurrentCulture)
        End Function
    End Class

End Namespace
