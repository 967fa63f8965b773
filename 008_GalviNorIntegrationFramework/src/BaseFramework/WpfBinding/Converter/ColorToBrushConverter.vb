' Turns a WPF Color into a brush of that color, and anything else, including Nothing, into a
' transparent brush.
Imports System.Globalization
Imports System.Windows.Media

Namespace BaseFramework.WpfBinding.Converter

    Public Class ColorToBrushConverter
        Inherits AOneWayConverter

#Region " Methods "

        Public Overrides Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object

            If Not TypeOf (value) Is Color Then
                Return Brushes.Transparent
            Else
                Dim objBrushConverter As BrushConverter = New BrushConverter()
                ' Color.ToString gives the color as hex text, which BrushConverter parses into a
                ' new solid brush of that color.
                Dim strValue As String = value.ToString()
                Return objBrushConverter.ConvertFromString(strValue)
            End If

        End Function

#End Region

    End Class

End Namespace
