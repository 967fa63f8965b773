' Subclasses the GoXam click-creating tool; InsertNode just defers to the base insertion, and any
' exception propagates unchanged.
Imports Northwoods.GoXam.Tool
Namespace HeatExchange.PinchII.GoXam
    Public Class CustomClickCreatingTool
        Inherits ClickCreatingTool
        Public Sub New()
            MyBase.New()
        End Sub

        Public Overrides Sub InsertNode(loc As System.Windows.Point)
            Try
                MyBase.InsertNode(loc)
            Catch ex As Exception
                Throw
            End Try
        End Sub
    End Class
End Namespace
