' Axis control over doubles that uses exponential labels and the delegating ticks provider, with
' identity conversion to double and an initial range of 0 to 10.
Imports Microsoft.Research.DynamicDataDisplay.Charts
Imports Microsoft.Research.DynamicDataDisplay.Charts.Axes

Namespace HeatExchange.PinchII.NetworkForm.UI
    Public Class FakeNumericAxisControl
        Inherits AxisControl(Of Double)

        Public Sub New()
            Me.LabelProvider = New ExponentialLabelProvider()
            Me.TicksProvider = New FakeNumericTicksProvider()

            Me.ConvertToDouble = Function(d As Double) d
            Me.Range = New Range(Of Double)(0, 10)
        End Sub

    End Class
End Namespace
