' Inverts visibility: Visible becomes Collapsed, and Hidden or Collapsed becomes Visible. The
' conversion is one-way only.
Imports System.Windows.Data

Namespace BaseFramework.WpfBinding.Converter
''' <summary>
''' Class to collapse what is visible and show everything else.
''' </summary>
''' <remarks></remarks>
Public Class InvertVisibilityConverter
    Implements IValueConverter

#Region " Methods "
    Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        Dim meVisibility As System.Windows.Visibility
        ' The implicit conversion turns Nothing into the enum's zero value, Visible, so a Nothing
        ' input yields Collapsed.
        meVisibility = value
        Select Case meVisibility
            Case Windows.Visibility.Visible
                Return Windows.Visibility.Collapsed
        End Select
        Return Windows.Visibility.Visible
    End Function


    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        ' Any attempt to convert back throws NotSupportedException, so two-way bindings cannot use
        ' this converter.
        Throw New NotSupportedException()
    End Function
#End Region


End Class
End Namespace
