' One-way converter that shows an AMeasure as its value rounded to a whole number with group
' separators, followed by its base unit. For example, 1234.6 becomes "1,235" plus the unit.
Imports System.Globalization
Imports System.Text
Imports System.Windows.Data
Imports GalviNor.Units

Namespace HeatExchange.PinchII.NetworkForm.UI.Converters
    Public Class AMeasureRoundConverter
        Implements IValueConverter

        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal Parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert

            Dim result As Object
            If TypeOf value Is AMeasure Then
                Dim nb As AMeasure = CType(value, AMeasure)
                Dim sb As New StringBuilder
                ' Math.Round defaults to rounding halves to even, so 2.5 gives 2. N0 formats with
                ' the current thread culture, not the culture argument.
                sb.Append(Math.Round(nb.Value).ToString("N0"))
                sb.Append(nb.GetBaseUnit)

                ' The StringBuilder itself is returned, and the binding displays its ToString
                ' text.
                result = sb
            Else
                Throw New NotImplementedException("AMeasureRoundConverter convert call wasn't implemented")
            End If

            Return result
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal Parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotImplementedException("Can not convert back")

        End Function

    End Class
End Namespace
