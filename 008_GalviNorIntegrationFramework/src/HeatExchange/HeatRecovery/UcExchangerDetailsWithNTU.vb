Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data

Namespace BaseFramework.CustomControl.Wpf
    ''' <summary>
    ''' The frame of the heat-recovery exchanger-details popup (ucHeatRecoveryExchangers): a rounded
    ''' border in the control's colours, under the details and the close button the popup lays over
    ''' it.
    ''' </summary>
    Public Class UcExchangerDetailsWithNTU
        Inherits ContentControl

        Public Shared ReadOnly CornerRadiusProperty As DependencyProperty =
            Border.CornerRadiusProperty.AddOwner(GetType(UcExchangerDetailsWithNTU))

        Public Property CornerRadius As CornerRadius
            Get
                Return CType(GetValue(CornerRadiusProperty), CornerRadius)
            End Get
            Set(value As CornerRadius)
                SetValue(CornerRadiusProperty, value)
            End Set
        End Property

        Public Sub New()
            Dim objFrame As New Border()
            objFrame.SetBinding(Border.BackgroundProperty, New Binding("Background") With {.Source = Me})
            objFrame.SetBinding(Border.BorderBrushProperty, New Binding("BorderBrush") With {.Source = Me})
            objFrame.SetBinding(Border.BorderThicknessProperty, New Binding("BorderThickness") With {.Source = Me})
            objFrame.SetBinding(Border.CornerRadiusProperty, New Binding("CornerRadius") With {.Source = Me})
            Me.Content = objFrame
        End Sub
    End Class
End Namespace
