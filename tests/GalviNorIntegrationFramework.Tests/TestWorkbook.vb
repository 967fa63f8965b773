' Builds a minimal .xlsx package and writes it to a file. AddSheet hands back a live cell
' dictionary that the caller fills, directly or through SetRow. Save then walks the sheets in the
' order they were added and writes one worksheet part per sheet. Text from every sheet goes into a
' single shared-strings list, and each text cell holds its index into that list. After the
' worksheets, Save writes the content types, package relationships, workbook, workbook
' relationships and shared strings parts.
Imports System.IO
Imports System.IO.Compression
Imports System.Security

''' <summary>
''' Writes a small .xlsx workbook by hand: each sheet is a name and its cells by (row, column), text
''' cells going to the shared strings and numbers written as they are.
''' </summary>
Friend NotInheritable Class TestWorkbook

    ''' <summary>
    ''' Sheets stay in the order they were added; a sheet's position plus one becomes its sheetId,
    ''' its rId and the number in its part name.
    ''' </summary>
    Private ReadOnly mlstSheets As New List(Of KeyValuePair(Of String, Dictionary(Of Tuple(Of Integer, Integer), Object)))

    ''' <summary>
    ''' The returned dictionary is the one stored, so cells added later still appear in Save.
    ''' Duplicate sheet names are not checked.
    ''' </summary>
    Public Function AddSheet(name As String) As Dictionary(Of Tuple(Of Integer, Integer), Object)
        Dim cells As New Dictionary(Of Tuple(Of Integer, Integer), Object)
        mlstSheets.Add(New KeyValuePair(Of String, Dictionary(Of Tuple(Of Integer, Integer), Object))(name, cells))
        Return cells
    End Function

    ''' <summary>
    ''' Values fill columns 1, 2 and so on in order. Nothing skips a column and leaves any existing
    ''' cell there untouched: SetRow(cells, 2, "a", Nothing, 5) sets only (2,1) and (2,3).
    ''' </summary>
    Public Shared Sub SetRow(cells As Dictionary(Of Tuple(Of Integer, Integer), Object), row As Integer, ParamArray values As Object())
        For column = 1 To values.Length
            If values(column - 1) IsNot Nothing Then cells(Tuple.Create(row, column)) = values(column - 1)
        Next
    End Sub

    ''' <summary>
    ''' Bijective base 26: 1 gives A and 26 gives Z. For 27, (27-1) Mod 26 = 0 gives A, and
    ''' (27-1)\26 = 1 gives a second A, so the result is AA. Zero or a negative column gives an
    ''' empty name.
    ''' </summary>
    Private Shared Function ColumnName(column As Integer) As String
        Dim name = ""
        While column > 0
            Dim remainder = (column - 1) Mod 26
            name = ChrW(AscW("A"c) + remainder) & name
            column = (column - 1) \ 26
        End While
        Return name
    End Function

    Public Sub Save(path As String)
        ' Shared across all sheets and never deduplicated, so a repeated text gets a new entry
        ' each time; count and uniqueCount are therefore equal.
        Dim strings As New List(Of String)
        Using file As New FileStream(path, FileMode.Create)
            Using zip As New ZipArchive(file, ZipArchiveMode.Create)
                Dim sheetEntries As New Text.StringBuilder()
                Dim sheetRels As New Text.StringBuilder()
                Dim sheetTypes As New Text.StringBuilder()
                For index = 1 To mlstSheets.Count
                    Dim sheet = mlstSheets(index - 1)
                    ' The same index ties this sheet entry to its relationship, its content-type
                    ' override and its worksheet part.
                    sheetEntries.AppendFormat("<sheet name=""{0}"" sheetId=""{1}"" r:id=""rId{1}""/>", SecurityElement.Escape(sheet.Key), index)
                    sheetRels.AppendFormat("<Relationship Id=""rId{0}"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/worksheet"" Target=""worksheets/sheet{0}.xml""/>", index)
                    sheetTypes.AppendFormat("<Override PartName=""/xl/worksheets/sheet{0}.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.worksheet+xml""/>", index)

                    Dim data As New Text.StringBuilder()
                    ' Rows are written in ascending row number and cells in ascending column, the
                    ' order the worksheet format expects.
                    For Each row In sheet.Value.Keys.Select(Function(k) k.Item1).Distinct().OrderBy(Function(r) r)
                        data.AppendFormat("<row r=""{0}"">", row)
                        For Each cell In sheet.Value.Where(Function(c) c.Key.Item1 = row).OrderBy(Function(c) c.Key.Item2)
                            Dim reference = ColumnName(cell.Key.Item2) & row
                            If TypeOf cell.Value Is String Then
                                strings.Add(CStr(cell.Value))
                                ' The cell holds the position of the string just appended, which
                                ' is the list's last index.
                                data.AppendFormat("<c r=""{0}"" t=""s""><v>{1}</v></c>", reference, strings.Count - 1)
                            Else
                                ' The invariant culture keeps a period as the decimal separator,
                                ' so 12.5D is written as 12.5 whatever the machine's culture.
                                data.AppendFormat(Globalization.CultureInfo.InvariantCulture, "<c r=""{0}""><v>{1}</v></c>", reference, cell.Value)
                            End If
                        Next
                        data.Append("</row>")
                    Next
                    Write(zip, "xl/worksheets/sheet" & index & ".xml",
                          "<worksheet xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main""><sheetData>" & data.ToString() & "</sheetData></worksheet>")
                Next
                Write(zip, "[Content_Types].xml",
                      "<Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types"">" &
                      "<Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/>" &
                      "<Default Extension=""xml"" ContentType=""application/xml""/>" &
                      "<Override PartName=""/xl/workbook.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml""/>" &
                      "<Override PartName=""/xl/sharedStrings.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.sharedStrings+xml""/>" &
                      sheetTypes.ToString() & "</Types>")
                Write(zip, "_rels/.rels",
                      "<Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships"">" &
                      "<Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument"" Target=""xl/workbook.xml""/></Relationships>")
                Write(zip, "xl/workbook.xml",
                      "<workbook xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main"" xmlns:r=""http://schemas.openxmlformats.org/officeDocument/2006/relationships""><sheets>" &
                      sheetEntries.ToString() & "</sheets></workbook>")
                ' The shared-strings relationship uses the id rIdS, which cannot clash with the
                ' numbered sheet ids.
                Write(zip, "xl/_rels/workbook.xml.rels",
                      "<Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships"">" & sheetRels.ToString() &
                      "<Relationship Id=""rIdS"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/sharedStrings"" Target=""sharedStrings.xml""/></Relationships>")
                Write(zip, "xl/sharedStrings.xml",
                      "<sst xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main"" count=""" & strings.Count & """ uniqueCount=""" & strings.Count & """>" &
                      String.Concat(strings.Select(Function(s) "<si><t>" & SecurityElement.Escape(s) & "</t></si>")) & "</sst>")
            End Using
        End Using
    End Sub

    Private Shared Sub Write(zip As ZipArchive, name As String, content As String)
        ' UTF-8 without a byte order mark makes the XML declaration the first bytes of the entry.
        ' Disposing the writer closes the entry, which has to happen before the next CreateEntry
        ' because a ZipArchive in Create mode allows only one open entry at a time.
        Using writer As New StreamWriter(zip.CreateEntry(name).Open(), New Text.UTF8Encoding(False))
            writer.Write("<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?>")
            writer.Write(content)
        End Using
    End Sub

End Class
