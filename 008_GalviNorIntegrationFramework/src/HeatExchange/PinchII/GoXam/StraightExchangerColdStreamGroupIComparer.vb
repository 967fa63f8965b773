Namespace HeatExchange.PinchII.GoXam
''' <summary>
''' Orders exchangers by LevelX of their cold-side node, ToNodeSecond.
''' </summary>
Public Class StraightExchangerColdStreamGroupIComparer
    Implements IComparer(Of StraightExchangerHelper)
    Public Sub New()
    End Sub
    Public Function Compare(x As StraightExchangerHelper, y As StraightExchangerHelper) As Integer Implements IComparer(Of StraightExchangerHelper).Compare

        If x.ToNodeSecond.LevelX.CompareTo(y.ToNodeSecond.LevelX) = 0 Then
            ' Si les deux Cold se retrouvent sur le meme Niveau X ( théoriquement il sont dans le meme StreamGroup): Appliquer le tri pour HOT Stream
            ' si le node From du premier HOT se trouve sur le meme Niveau X que le Node From du second HOT : Effectuer un tir ppar Y
            If x.FromNodeFirst.GroupId = y.FromNodeFirst.GroupId Then
                Dim objHelper As New StraightExchangerHotStreamGroupIComparer()
                Return objHelper.Compare(x, y)
            Else
                Return x.ToNodeSecond.LevelY.CompareTo(y.ToNodeSecond.LevelY)
            End If
        Else
            Return x.ToNodeSecond.LevelX.CompareTo(y.ToNodeSecond.LevelX)
        End If

    End Function
End Class
End Namespace
