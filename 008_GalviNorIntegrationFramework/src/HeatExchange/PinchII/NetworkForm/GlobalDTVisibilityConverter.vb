' Maps the selected DTMinType to a visibility, so that controls for global contribution appear
' only when that type is chosen.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
Public Class GlobalDTVisibilityConverter : Implements System.Windows.Data.IValueConverter
    Public Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        ' A null value or any value of another type collapses the target.
        If Not TypeOf value Is DTMinType Then Return Windows.Visibility.Collapsed
        Dim selectedType As DTMinType = CType(value, DTMinType)
        Select Case selectedType
            ' GlobalContribution is the only Visible case; every other member falls through to
            ' Collapsed.
            Case DTMinType.GlobalContribution
                Return Windows.Visibility.Visible
            Case Else
        End Select
        Return Windows.Visibility.Collapsed
    End Function

    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Throw New NotSupportedException

    End Function
End Class
End Namespace
