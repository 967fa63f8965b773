' Shows the error area only when one of the bound values is a non-empty string. Any NetworkCreator
' in the values is picked out, but only the string decides the result.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Namespace HeatExchange.PinchII.NetworkWizard
    Public Class ErrorMessageVisibilityConverter
        Implements IMultiValueConverter

        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert

            Dim networkCreator As Model.NetworkCreator = Nothing
            Dim strError As String = ""
            ' If several strings are bound, the last one counts.
            For Each value In values
                If TypeOf value Is HeatExchange.PinchII.Model.NetworkCreator Then
                    networkCreator = value
                ElseIf TypeOf value Is String Then
                    strError = CStr(value)
                End If
            Next

            ' Both Nothing and "" collapse the error area.
            If String.IsNullOrEmpty(strError) Then Return Visibility.Collapsed

            Return Visibility.Visible
        End Function

        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Throw New NotSupportedException()
        End Function

    End Class
End Namespace
