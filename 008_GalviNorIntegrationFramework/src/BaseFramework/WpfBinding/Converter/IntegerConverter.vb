Imports System.Windows.Data

Namespace BaseFramework.WpfBinding.Converter
''' <summary>
''' Converter that changes data from integer to string and back.
''' If a new converter of an integer value is needed, use this as a base class.
''' </summary>
''' <remarks></remarks>
Public Class IntegerConverter
    Implements IValueConverter

#Region " Attributes "
    ''' <summary>
    ''' If the converter fails it will return this value instead.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property NaNValue() As Integer = Integer.MaxValue
#End Region

#Region " Methods "
    ''' <summary>
    ''' Integer.MaxValue marks "no value" and is shown as an empty box. Every other value is shown
    ''' with ToString.
    ''' </summary>
    Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        If (value = Integer.MaxValue) Then Return ""
        Return value.ToString()
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Dim dblValue As Integer
        ' Empty or unparsable text becomes NaNValue. With the default NaNValue, clearing the box
        ' stores Integer.MaxValue, which Convert shows as empty again. Parsing uses the current
        ' thread culture.
        If Integer.TryParse(value, dblValue) = False Then dblValue = NaNValue
        Return dblValue
    End Function
#End Region
End Class
End Namespace
