Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data

Namespace Converters

    ''' <summary>
    ''' Shows a value through the composite format the converter parameter gives ("{0:N2} °C"),
    ''' or as plain text without one; text typed back is read into the source's type.
    ''' </summary>
    Public Class StringFormatConverter
        Implements IValueConverter

        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
            If value Is Nothing Then Return ""
            If parameter Is Nothing Then Return System.Convert.ToString(value, culture)
            Return String.Format(culture, parameter.ToString(), value)
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            ' Text that does not read as the source's type leaves the source unchanged.
            Try
                Return System.Convert.ChangeType(value, If(Nullable.GetUnderlyingType(targetType), targetType), culture)
            Catch ex As Exception
                Return DependencyProperty.UnsetValue
            End Try
        End Function

    End Class

End Namespace
