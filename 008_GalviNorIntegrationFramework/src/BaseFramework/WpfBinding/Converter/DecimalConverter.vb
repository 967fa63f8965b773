Imports System.Windows.Data
Imports GalviNor.Util

Namespace BaseFramework.WpfBinding.Converter
''' <summary>
''' Converter that changes data from decimal to string. If a new converter of a decimal value is needed, use this as a base class.
''' </summary>
''' <remarks></remarks>
Public Class DecimalConverter
    Inherits AbstractMeasureConverter
    Implements IValueConverter


#Region " Attributes "
    ''' <summary>
    ''' If the converter fails it will return this value instead.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property NaNValue() As Decimal = Decimal.MaxValue
#End Region

#Region " Methods "
    ''' <summary>
    ''' Other numeric values are converted to Decimal; Nothing or anything that cannot be
    ''' converted shows the NaNValue text at one decimal.
    ''' </summary>
    Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        If value Is Nothing Then Return FormatNumber(NaNValue, 1)
        If (TypeOf (value) IsNot Decimal) Then
            Try
                value = System.Convert.ToDecimal(value, culture)
            Catch ex As Exception
                Return FormatNumber(NaNValue, 1)
            End Try
        End If
        Dim dblValue As Decimal

        dblValue = value
        ' Uses DecimalPrecision with no unit bonus.
        Return FormatNumber(dblValue, DecimalPrecision)
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        ' Non-string input returns Decimal.MaxValue regardless of NaNValue. Unparsable text
        ' returns NaNValue.
        If TypeOf (value) IsNot String Then Return Decimal.MaxValue

        Dim strValue As String = CType(value, String)
        Dim dblValue As Decimal

        ' Parsing uses the current thread culture, not the culture argument.
        If Decimal.TryParse(strValue, dblValue) = False Then dblValue = NaNValue
        Return dblValue
    End Function
#End Region

End Class
End Namespace
