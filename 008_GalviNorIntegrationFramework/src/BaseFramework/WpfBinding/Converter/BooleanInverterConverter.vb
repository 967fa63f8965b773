' Inverts a bound Boolean for WPF: Convert negates the source value, while ConvertBack declines
' every reverse conversion, so edits never flow back.
Imports System.Windows
Imports System.Windows.Data
Imports System.Globalization

Namespace BaseFramework.WpfBinding.Converter

    Public Class BooleanInverterConverter
        Implements IValueConverter

#Region " Methods "

        ''' <summary>
        ''' Nothing converts to False, so it shows as True.
        ''' </summary>
        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert

            ' CType throws InvalidCastException for values it cannot turn into a Boolean, such as
            ' the string "yes"; the string "True" converts and gives False.
            Return Not CType(value, Boolean)

        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack

            ' UnsetValue leaves the source unchanged.
            Return DependencyProperty.UnsetValue

        End Function

#End Region

    End Class

End Namespace
