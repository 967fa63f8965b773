Imports System.Globalization
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports System.Windows.Media.Imaging

Namespace HeatExchange.PinchII.NetworkForm
    ''' <summary>
    ''' Returns the image of a stream group depending on whether it is hot or cold
    ''' </summary>
    Public Class HotColdImageConverter
        Implements IMultiValueConverter

        ''' <summary>
        ''' Same lookup as the segment image but without a segment count: a cold group maps to
        ''' StreamCold.png, a hot group to StreamHot.png.
        ''' </summary>
        Public Function Convert(values() As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            Dim currentGroup As StreamGroup = Nothing
            Dim imagePath As String

            For Each value In values
                If TypeOf value Is StreamGroup Then
                    currentGroup = value
                End If
            Next

            If currentGroup Is Nothing Then
                Return ""
            Else
                ' Undefined groups keep the empty path and show no image. A missing group returns an empty string
                ' rather than an image.
                imagePath = ""
                If currentGroup.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold Then
                    imagePath = "../../../../../Images/PinchII/StreamCold.png"
                ElseIf currentGroup.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
                    imagePath = "../../../../../Images/PinchII/StreamHot.png"
                End If
                If imagePath = "" Then
                    Return Nothing
                End If
                Return New BitmapImage(New Uri(imagePath, UriKind.RelativeOrAbsolute))
            End If
        End Function

        Public Function ConvertBack(value As Object, targetTypes() As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            Return Nothing
        End Function

    End Class

End Namespace
