' Holds one exchanger diagnosis row as strings plus an effluent flag. Fields declared with Dim in
' a Structure are Public, and the constructor copies each argument into the field of the same
' name.
Namespace BaseFramework.Reporting
Public Structure DiagnosisExchangerLine

    Dim ExchangerName As String
    Dim CrossPinch As String
    Dim HotStream As String
    Dim ColdStream As String
    Dim MatchPenalty As String
    Dim IsEffluent As Boolean

    Public Sub New(ByVal ExchangerName As String, ByVal CrossPinch As String, _
                   ByVal HotStream As String, ByVal ColdStream As String, ByVal MatchPenalty As String, ByVal IsEffluent As Boolean)

        Me.ExchangerName = ExchangerName
        Me.CrossPinch = CrossPinch
        Me.HotStream = HotStream
        Me.ColdStream = ColdStream
        Me.MatchPenalty = MatchPenalty
        Me.IsEffluent = IsEffluent

    End Sub


End Structure
End Namespace
