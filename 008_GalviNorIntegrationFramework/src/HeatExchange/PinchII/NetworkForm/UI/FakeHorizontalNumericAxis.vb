' Horizontal axis over doubles that rejects vertical placement: Left or Right throws
' ArgumentException, while Top and Bottom are accepted.
Imports Microsoft.Research.DynamicDataDisplay.Charts
Imports System.Windows

Namespace HeatExchange.PinchII.NetworkForm.UI
    Public Class FakeHorizontalNumericAxis
        Inherits AxisBase(Of Double)

        Protected Overrides Sub ValidatePlacement(ByVal newPlacement As AxisPlacement)
            If (newPlacement = AxisPlacement.Left OrElse newPlacement = AxisPlacement.Right) Then
                Throw New ArgumentException("HorizontalAxisCannotBeVertical")
            End If
        End Sub

    End Class
End Namespace
