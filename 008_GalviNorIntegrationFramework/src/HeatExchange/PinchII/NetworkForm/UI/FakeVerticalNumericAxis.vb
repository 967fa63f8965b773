' Vertical axis over doubles that rejects horizontal placement: Bottom or Top throws
' ArgumentException, while Left and Right are accepted.
Imports Microsoft.Research.DynamicDataDisplay.Charts
Imports System.Windows

Namespace HeatExchange.PinchII.NetworkForm.UI
    Public Class FakeVerticalNumericAxis
        Inherits AxisBase(Of Double)
        Protected Overrides Sub ValidatePlacement(ByVal newPlacement As AxisPlacement)
            If (newPlacement = AxisPlacement.Bottom OrElse newPlacement = AxisPlacement.Top) Then
                Throw New ArgumentException("VerticalAxisCannotBeHorizontal")
            End If
        End Sub
    End Class
End Namespace
