' Maps an ActionStatus to the icon shown beside a wizard step: an arrow while in progress, a check
' mark when done, and an image with no source otherwise.
Imports System.Globalization
Imports System.Windows.Data
Imports System.Windows.Media.Imaging

Namespace HeatExchange.PinchII.NetworkWizard
    Public Class ActionStatusToImageConverter
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            ' Each call creates a new BitmapImage, so the icon file is loaded again on every
            ' binding update.
            Select Case CType(value, ActionStatus)
                Case ActionStatus.InProgress
                    ' The relative URI climbs four folders before Images, so it depends on where
                    ' the resource is resolved from; moving the icons or this file's folder breaks
                    ' it.
                    Return New BitmapImage(New Uri("../../../../Images/Icons/RightArrow_16x16px.png", UriKind.Relative))
                Case ActionStatus.Done
                    Return New BitmapImage(New Uri("../../../../Images/Icons/Check_16x16px.png", UriKind.Relative))
                Case ActionStatus.NotDone
                    ' Not-done steps still get a non-null result: a BitmapImage with no source
                    ' set.
                    Return New BitmapImage()
                Case Else
                    Return New BitmapImage()
            End Select
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
