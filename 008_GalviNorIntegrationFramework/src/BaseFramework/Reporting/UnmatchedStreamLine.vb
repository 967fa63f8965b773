' Holds one unmatched-stream report row as strings plus a process-data flag. Dim fields in a
' Structure are Public, and the constructor copies each argument into its namesake.
Namespace BaseFramework.Reporting
Public Structure UnmatchedStreamLine
    Dim StreamName As String
    Dim Duty As String
    Dim Tin As String
    Dim Tout As String
    Dim DTmin As String
    Dim IsProcessData As Boolean

    Public Sub New(ByVal StreamName As String, ByVal Duty As String, ByVal Tin As String, ByVal Tout As String, ByVal DTmin As String, ByVal IsProcessData As Boolean)
        Me.StreamName = StreamName
        Me.Duty = Duty
        Me.Tin = Tin
        Me.Tout = Tout
        Me.DTmin = DTmin
        Me.IsProcessData = IsProcessData
    End Sub
End Structure
End Namespace
