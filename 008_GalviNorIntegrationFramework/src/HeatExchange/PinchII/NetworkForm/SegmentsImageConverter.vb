' Chooses the segment image for a stream group that is split into more than one segment, using the
' cold or hot image to match the group's state. The group is found by type among the bound values,
' and the chosen path is opened as a BitmapImage from a relative URI.
Imports System.Globalization
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports System.Windows.Media.Imaging

Namespace HeatExchange.PinchII.NetworkForm
    ''' <summary>
    ''' Returns the segment image of a hot or cold stream group that has several segments
    ''' </summary>
    Public Class SegmentsImageConverter
        Implements IMultiValueConverter

        Public Function Convert(values() As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            Dim currentGroup As StreamGroup = Nothing
            Dim imagePath As String

            For Each value In values
                If TypeOf value Is StreamGroup Then
                    currentGroup = value
                End If
            Next

            If currentGroup Is Nothing Then
                ' A missing group returns an empty string, while a group that needs no image
                ' returns Nothing further down.
                Return ""
            Else
                imagePath = ""
                ' Segments must be non-null here, unlike in MCpIsEnabledConverter. For example, a
                ' hot group with two segments gets SegmentHot.png, while a single segment or an
                ' undefined group leaves the path empty.
                If currentGroup.Segments.Count > 1 Then
                    If currentGroup.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold Then
                        imagePath = "../../../../../Images/PinchII/SegmentCold.png"
                    ElseIf currentGroup.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
                        imagePath = "../../../../../Images/PinchII/SegmentHot.png"
                    End If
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
