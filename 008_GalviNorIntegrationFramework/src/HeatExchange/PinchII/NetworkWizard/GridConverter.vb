' Supplies the grid diagram model for a RetrofitOption's network, rebuilding it first. Any other
' value gives Nothing.
Imports System.Globalization
Imports System.Windows.Data

Namespace HeatExchange.PinchII.NetworkWizard
    Public Class GridConverter
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            Dim retrofitOption As Model.RetrofitOption = TryCast(value, Model.RetrofitOption)
            If retrofitOption Is Nothing Then Return Nothing

            ' The model is rebuilt on every conversion, so each binding update changes the
            ' network's GridDiagramModel before it is returned.
            retrofitOption.RetrofitNetwork.RebuiltGridDiagramModel()

            Return retrofitOption.RetrofitNetwork.GridDiagramModel
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotSupportedException()
        End Function
    End Class
End Namespace
