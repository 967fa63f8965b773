' Subclasses the GoXam dragging tool with no added behaviour beyond a parameterless constructor.
Imports System.Windows
Imports Northwoods.GoXam
Imports Northwoods.GoXam.Model
Imports Northwoods.GoXam.Tool

Namespace HeatExchange.PinchII.GoXam
    Public Class CustomDraggingTool
        Inherits DraggingTool

        Public Sub New()
        End Sub

    End Class
End Namespace
