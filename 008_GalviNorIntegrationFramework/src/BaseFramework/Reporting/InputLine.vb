' Holds one report input row as description, unit, base-case and proposed-case strings. It also
' turns two parallel string lists into such rows so they can be shown side by side.
Imports GalviNor.Integration.Framework.GeneralInfo
Imports GalviNor.Util

Namespace BaseFramework.Reporting
Public Structure InputLine

    Public Sub New(ByVal Description As String, ByVal Unit As String, ByVal BaseCase As String, ByVal ProposedCase As String)
        Me.Description = Description
        Me.Unit = Unit
        Me.BaseCase = BaseCase
        Me.ProposedCase = ProposedCase
    End Sub

    Dim Description As String
    Dim Unit As String
    Dim BaseCase As String
    Dim ProposedCase As String

    Public Shared Function ConnectionListToStringLineNodes(Description As String, BaseList As List(Of String), ProposedList As List(Of String)) As List(Of InputLine)
        ' The row count is the longer list's length, so unequal lists still give every entry a
        ' row. Two empty lists give an empty result, and a Nothing list throws on Count.
        Dim MaxSize As Integer = Math.Max(BaseList.Count, ProposedList.Count)
        Dim listOfInputLine As New List(Of InputLine)
        For i As Integer = 0 To MaxSize - 1
            ' Every field starts as the -1 placeholder text from FormatNumber. Unit is never
            ' overwritten, and Description is set only on the first row. Example: 3 base entries
            ' and 1 proposed entry give 3 rows, and rows 1 and 2 keep the placeholder in
            ' ProposedCase and Description.
            Dim curline As New InputLine(UtilModule.FormatNumber(-1D, 1, Nothing), UtilModule.FormatNumber(-1D, 1, Nothing), UtilModule.FormatNumber(-1D, 1, Nothing), UtilModule.FormatNumber(-1D, 1, Nothing))
            If i = 0 Then
                curline.Description = Description
            End If
            If i <= BaseList.Count - 1 Then
                curline.BaseCase = BaseList.Item(i)
            Else
                curline.BaseCase = UtilModule.FormatNumber(-1D, 1, Nothing)
            End If
            If i <= ProposedList.Count - 1 Then
                curline.ProposedCase = ProposedList.Item(i)
            Else
                curline.ProposedCase = UtilModule.FormatNumber(-1D, 1, Nothing)
            End If
            ' All fields are set before Add because InputLine is a value type, and the list stores
            ' a copy.
            listOfInputLine.Add(curline)
        Next
        Return listOfInputLine
    End Function

End Structure
End Namespace
