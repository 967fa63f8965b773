' Holds a base-case and a proposed-case heating sequence row side by side as strings. Either side
' can be blank, and IsBaseEmpty and IsProposedEmpty test that through the side's Source string
' alone.
Imports GalviNor.Util

Namespace BaseFramework.Reporting
Public Structure HeatingSequenceLine
    Public Sub New(ByVal BaseSource As String, ByVal BaseTout As String, ByVal BaseTmax As String, ByVal BaseDuty As String,
                   ByVal ProposedSource As String, ByVal ProposedTout As String, ByVal ProposedTmax As String, ByVal ProposedDuty As String)
        Me.BaseSource = BaseSource
        Me.BaseTout = BaseTout
        Me.BaseTmax = BaseTmax
        Me.BaseDuty = BaseDuty
        Me.ProposedSource = ProposedSource
        Me.ProposedTout = ProposedTout
        Me.ProposedTmax = ProposedTmax
        Me.ProposedDuty = ProposedDuty
    End Sub

    Dim BaseSource As String
    Dim BaseTout As String
    Dim BaseTmax As String
    Dim BaseDuty As String

    Dim ProposedSource As String
    Dim ProposedTout As String
    Dim ProposedTmax As String
    Dim ProposedDuty As String


    ''' <summary>
    ''' Only BaseSource decides this. A row with a blank BaseSource but a filled BaseTout, BaseTmax
    ''' or BaseDuty still reports empty.
    ''' </summary>
    Public Function IsBaseEmpty() As Boolean
        If Util.UtilModule.IsNullOrEmptyString(BaseSource) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Same rule for the proposed side, keyed on ProposedSource only.
    ''' </summary>
    Public Function IsProposedEmpty() As Boolean
        If Util.UtilModule.IsNullOrEmptyString(ProposedSource) Then
            Return True
        End If
        Return False
    End Function

End Structure
End Namespace
