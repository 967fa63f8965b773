' Orders straight-exchanger helpers by the LevelX of their FromNodeFirst, ascending, and breaks
' ties by that node's LevelY, also ascending.
Namespace HeatExchange.PinchII.GoXam
Public Class StraightExchangerHotStreamGroupIComparer
    Implements IComparer(Of StraightExchangerHelper)
    Public Sub New()

    End Sub
    Public Function Compare(x As StraightExchangerHelper, y As StraightExchangerHelper) As Integer Implements IComparer(Of StraightExchangerHelper).Compare
        If x.FromNodeFirst.LevelX.CompareTo(y.FromNodeFirst.LevelX) = 0 Then
            Return x.FromNodeFirst.LevelY.CompareTo(y.FromNodeFirst.LevelY)
        Else
            Return x.FromNodeFirst.LevelX.CompareTo(y.FromNodeFirst.LevelX)
        End If
    End Function
End Class
End Namespace
