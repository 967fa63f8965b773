' Sets the Tin cell's font weight for one segment row from a multi-binding: it takes the segment
' and its stream group from the bound values and makes the text bold only for the group's first
' segment.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.Editor

    Public Class TinCellFontWeightConverter
        Implements IMultiValueConverter

        Public Function Convert(ByVal values() As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IMultiValueConverter.Convert

            Dim currentSegment As Model.Stream = Nothing
            Dim parentGroup As StreamGroup = Nothing

            ' Values of other types are ignored; if several values share a type, the last one is
            ' used.
            For Each value As Object In values
                If TypeOf value Is Model.Stream Then
                    currentSegment = DirectCast(value, Model.Stream)
                ElseIf TypeOf value Is StreamGroup Then
                    parentGroup = DirectCast(value, StreamGroup)
                End If
            Next

            ' Either value missing yields normal weight. Example: for segments A, B, C, row A is
            ' bold and B and C are normal; the match uses the stream's Equals.
            If currentSegment Is Nothing Or parentGroup Is Nothing Then
                Return FontWeights.Normal
            ElseIf parentGroup.Segments(0).Equals(currentSegment) Then
                'The first segment holds the inlet temperature of the group
                Return FontWeights.Bold
            Else
                Return FontWeights.Normal
            End If
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Return CType(DependencyProperty.UnsetValue, Object())
        End Function
    End Class

End Namespace
