' Turns a RetrofitOption into a WPF element that shows its network's composite curves. A Windows
' Forms ExchangerCurves control is wrapped in a WindowsFormsHost so a WPF template can show it.
Imports System.Windows.Data
Imports System.Globalization
Imports System.Windows.Forms.Integration
Imports System.Windows.Media
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm

Namespace HeatExchange.PinchII.NetworkWizard
    Public Class CurveConverter
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            Dim retrofitOption As Model.RetrofitOption = TryCast(value, Model.RetrofitOption)
            ' Any other value, including Nothing, yields no element.
            If retrofitOption Is Nothing Then Return Nothing

            ' A new 300 by 200 host with a white background is made on every conversion, so each
            ' binding update rebuilds the chart.
            Dim windowsHost As New WindowsFormsHost()
            windowsHost.Width = 300
            windowsHost.Height = 200
            windowsHost.Background = Brushes.White

            ' The chart is built from the option's retrofit network at preview size.
            Dim parameters As New ExchangerCurves(retrofitOption.RetrofitNetwork, BaseFramework.enumScreenSize.Preview, Nothing)
            ' Marks the exchanger that this option modified or added, so the preview shows what
            ' changed.
            parameters.HighlightedExchangerID = retrofitOption.ModifiedOrAddedHxId
            parameters.SelectedGraphic = BaseFramework.Parser.CurveType.Composite
            ' The WinForms control becomes the host's only child; the host is what the binding
            ' receives.
            windowsHost.Child = parameters

            windowsHost.InvalidateVisual()

            Return windowsHost
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotSupportedException()
        End Function

    End Class
End Namespace
