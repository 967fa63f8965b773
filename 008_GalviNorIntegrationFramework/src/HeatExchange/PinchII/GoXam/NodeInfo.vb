' Holds the layout coordinates, diagram node, optional fake node, stream and group identifiers and
' exchanger link for one diagram node, along with a cold flag and a direction flag. Its only
' behaviour is equality, which delegates to the wrapped Node.
Imports Northwoods.GoXam
Imports Northwoods.GoXam.Layout
Imports Northwoods.GoXam.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.Stream

Namespace HeatExchange.PinchII.GoXam


    ''' <summary>
    ''' Layout data for one diagram node.
    ''' </summary>
    Public Class NodeInfo
        Public Property LevelX As Double = 0
        Public Property LevelY As Double = 0
        Public Property Node As Northwoods.GoXam.Node = Nothing
        Public Property FakeNode As Northwoods.GoXam.Node = Nothing
        Public Property IsFakeNode As Boolean = False
        Public Property NoFalseNode As Integer = 0
        Public Property StreamId As Guid
        Public Property GroupId As Guid
        Public Property IsCold As Boolean = False
        Public Property ExchangerLink As ExchangerLink = Nothing

        Public Property IsRightToLeft As Boolean = False

        ''' <summary>
        ''' Equality depends only on Node. An instance whose Node is Nothing never equals anything,
        ''' not even itself.
        ''' </summary>
        Public Overrides Function Equals(obj As Object) As Boolean
            Dim inf As NodeInfo = Nothing
            ' Both tests use And and are always evaluated together; each only checks for Nothing,
            ' so neither reads a member.
            If Node IsNot Nothing And obj IsNot Nothing Then
                inf = TryCast(obj, NodeInfo)
                If inf IsNot Nothing AndAlso inf.Node IsNot Nothing Then
                    ' Two NodeInfo objects with different coordinates or identifiers still compare
                    ' equal when they wrap the same Node.
                    If Node.Equals(inf.Node) Then
                        Return True
                    End If
                End If
            Else
                Return False
            End If
            ' Reached when obj is not a NodeInfo, its Node is Nothing, or the two Nodes differ.
            Return False
        End Function


    End Class

End Namespace
