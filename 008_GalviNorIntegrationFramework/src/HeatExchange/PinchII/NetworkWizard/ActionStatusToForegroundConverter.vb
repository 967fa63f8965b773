' Maps an ActionStatus to the text brush for a wizard step: black while in progress, yellow-green
' when done, gray otherwise.
Imports System.Globalization
Imports System.Windows.Data
Imports System.Windows.Media

Namespace HeatExchange.PinchII.NetworkWizard
    Public Class ActionStatusToForegroundConverter
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            ' A bound Nothing becomes the enum's default value; a value that cannot convert to
            ' ActionStatus throws. Each call builds a new brush.
            Select Case CType(value, ActionStatus)
                Case ActionStatus.InProgress : Return New SolidColorBrush(Colors.Black)
                Case ActionStatus.Done : Return New SolidColorBrush(Colors.YellowGreen)
                Case ActionStatus.NotDone : Return New SolidColorBrush(Colors.Gray)
                ' Statuses other than the three named ones get the same gray as NotDone.
                Case Else : Return New SolidColorBrush(Colors.Gray)
            End Select
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            ' One-way only; writing back through this converter throws.
            Throw New NotImplementedException()
        End Function

    End Class
End Namespace
