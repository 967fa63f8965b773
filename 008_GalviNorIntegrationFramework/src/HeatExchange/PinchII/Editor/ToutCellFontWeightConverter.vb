' Mirrors the Tin converter for the Tout column: from a bound segment and its stream group it
' returns bold only when the segment is the group's last one, and normal otherwise.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.Editor

    Public Class ToutCellFontWeightConverter
        Implements IMultiValueConverter

        Public Function Convert(ByVal values() As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IMultiValueConverter.Convert

            Dim currentSegment As Model.Stream = Nothing
            Dim parentGroup As StreamGroup = Nothing

            ' Non-matching values are skipped; with several of one type the last one wins.
            For Each value As Object In values
                If TypeOf value Is Model.Stream Then
                    currentSegment = DirectCast(value, Model.Stream)
                ElseIf TypeOf value Is StreamGroup Then
                    parentGroup = DirectCast(value, StreamGroup)
                End If
            Next

            ' Example: for segments A, B, C the index is Count - 1 = 2, so row C is bold and A and
            ' B are normal; a group of one segment makes that segment bold in both the Tin and
            ' Tout columns.
            If currentSegment Is Nothing Or parentGroup Is Nothing Then
                Return FontWeights.Normal
            ElseIf parentGroup.Segments(parentGroup.Segments.Count - 1).Equals(currentSegment) Then
                'The last segment holds the outlet temperature of the group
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
