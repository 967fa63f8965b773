' Abstract base for multi-value converters that decide whether a button is enabled; each subclass
' supplies Convert and can read the settable CurrentPage string.
Imports System.Globalization
Imports System.Text
Imports System.Windows.Data

Namespace HeatExchange.PinchII.NetworkWizard
    Public MustInherit Class AIsButtonEnabledConverter
        Implements IMultiValueConverter

        Protected Sub New()
        End Sub

        Public MustOverride Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        Public Property CurrentPage As String
        ''' <summary>
        ''' Returns Nothing, so bindings that use these converters only flow from source to target.
        ''' </summary>
        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Return Nothing
        End Function

    End Class

End Namespace
