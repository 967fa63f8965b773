' Enables optimization-mode controls by comparing an original design network with a modified one.
Imports System.Windows
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
Public Class OptimizationModeIsEnabledConverter
    Implements System.Windows.Data.IMultiValueConverter
    Public Function Convert(values() As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
        If values Is Nothing Then Return False
        Dim originalNetwork As ADesignNetwork = Nothing
        Dim modifiedNetwork As ADesignNetwork = Nothing
        ' Position matters here: values(0) is the original network and values(1) is the modified
        ' one. Fewer than two values, or entries that are not networks, give False.
        If values.Count >= 1 Then
            originalNetwork = TryCast(values(0), ADesignNetwork)
        End If
        If values.Count >= 2 Then
            modifiedNetwork = TryCast(values(1), ADesignNetwork)
        End If
        If originalNetwork Is Nothing Or modifiedNetwork Is Nothing Then Return False
        ' A matching GUID means both values are the same network, so the control is enabled
        ' whatever the mode is.
        If originalNetwork.GUID = modifiedNetwork.GUID Then Return True
        ' Otherwise only the Economic optimization mode on the modified network enables the
        ' control.
        If modifiedNetwork.OptimizationMode = Model.OptimizationMode.enumOptimizationMode.Economic Then Return True
        Return False
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
        Return Nothing

    End Function
End Class
End Namespace
