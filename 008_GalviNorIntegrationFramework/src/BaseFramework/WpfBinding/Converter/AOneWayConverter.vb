' Base for WPF converters that only convert from source to target; derived classes supply Convert.
Imports System.Globalization
Imports System.Windows.Data

Namespace BaseFramework.WpfBinding.Converter

    Public MustInherit Class AOneWayConverter
        Implements IValueConverter

#Region " Methods "

        Protected Sub New()

        End Sub

        ''' <summary>
        ''' Returns Nothing whatever the input, so no reverse conversion ever takes place.
        ''' </summary>
        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Return Nothing
        End Function

        Public MustOverride Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert

#End Region

    End Class

End Namespace
