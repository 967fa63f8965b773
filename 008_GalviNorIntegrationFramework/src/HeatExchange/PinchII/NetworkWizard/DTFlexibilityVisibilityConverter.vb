' Shows the ΔT-flexibility element only when the bound NetworkCreator uses thermodynamic
' optimization. Economic mode, any other mode or a missing creator collapses it.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Namespace HeatExchange.PinchII.NetworkWizard
    Public Class DTFlexibilityVisibilityConverter
        Implements IMultiValueConverter

        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert

            Dim networkCreator As Model.NetworkCreator = Nothing
            ' Only a NetworkCreator among the bound values counts; if several are bound, the last
            ' one wins.
            For Each value In values
                If TypeOf value Is HeatExchange.PinchII.Model.NetworkCreator Then networkCreator = value
            Next

            If networkCreator Is Nothing Then Return Visibility.Collapsed

            ' Visible only for the Thermodynamic mode.
            Select Case networkCreator.OptimizationMode
                Case Model.OptimizationMode.enumOptimizationMode.Economic : Return Visibility.Collapsed
                Case Model.OptimizationMode.enumOptimizationMode.Thermodynamic : Return Visibility.Visible
                ' An unknown mode value collapses the element, just as Economic does.
                Case Else : Return Visibility.Collapsed
            End Select
        End Function

        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Throw New NotSupportedException()
        End Function
    End Class
End Namespace
