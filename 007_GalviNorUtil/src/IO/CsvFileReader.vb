' Reads a file line by line and splits each line on commas into a reusable CsvRow, with no quote
' handling. ReadRow overwrites existing entries, appends extra fields and trims leftovers, so one
' row object can serve every call.
Imports System.IO
Namespace IO
Public Class CsvFileReader
    Inherits StreamReader

    Public Sub New(ByVal filename As String)
        MyBase.New(filename)
    End Sub

    Public Function ReadRow(ByVal row As CsvRow) As Boolean
        row.LineText = ReadLine
        ' End of file and an empty line both return False, so a blank line ends a reading loop.
        If String.IsNullOrEmpty(row.LineText) Then Return False

        Dim pos As Integer = 0
        Dim rows As Integer = 0

        While pos < row.LineText.Length
            Dim value As String

            ' Parse unquoted value
            Dim start As Integer = pos
            While pos < row.LineText.Length AndAlso row.LineText(pos) <> ","c
                pos += 1
            End While
            value = row.LineText.Substring(start, pos - start)

            ' Add field to list
            If rows < row.Count Then
                row(rows) = value
            Else
                row.Add(value)
            End If
            rows += 1

            ' Eat up to and including next comma
            While pos < row.LineText.Length AndAlso row.LineText(pos) <> ","c
                pos += 1
            End While
            If pos < row.LineText.Length Then
                pos += 1
            End If
        End While
        ' Delete any unused items
        While row.Count > rows
            row.RemoveAt(rows)
        End While

        ' Return true if any columns read
        Return (row.Count > 0)
    End Function
End Class
End Namespace
