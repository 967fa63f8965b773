' Holds one connection row: a unit symbol with the base and proposed compressor and Tout strings.
' The constructor copies each argument into the public field of the same name.
Namespace BaseFramework.Reporting
Public Structure InputConnectionLine

    Public Sub New(ByVal UnitSymbol As String, ByVal BaseCompressor As String,
                   ByVal BaseTout As String, ByVal ProposedCompressor As String,
                   ByVal ProposedTout As String)
        Me.UnitSymbol = UnitSymbol
        Me.BaseCompressor = BaseCompressor
        Me.BaseTout = BaseTout
        Me.ProposedCompressor = ProposedCompressor
        Me.ProposedTout = ProposedTout
    End Sub

    Public UnitSymbol As String
    Public BaseCompressor As String
    Public BaseTout As String
    Public ProposedCompressor As String
    Public ProposedTout As String

End Structure
End Namespace
