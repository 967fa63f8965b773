' Computes the offset of a stream's name label so it sits on one side of the stream line,
' depending on whether the stream's group is cold. The stream and the design network are picked
' from the multi-binding values by type, and the group is looked up in the network's items by the
' stream's group id. The result is a Point whose X is NaN and whose Y carries the shift.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
    Public Class StreamNameOffsetConverter : Implements System.Windows.Data.IMultiValueConverter

#Region "Fields"

        Private Const Hidden As System.Windows.Visibility = Windows.Visibility.Hidden
        Private Const Visible As System.Windows.Visibility = Windows.Visibility.Visible

#End Region ''Fields

#Region "Methods"

        Public Function Convert(ByVal values() As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            Dim currentStream As Model.Stream = Nothing
            Dim network As ADesignNetwork = Nothing

            For Each value As Object In values
                If TypeOf value Is Model.Stream Then
                    currentStream = CType(value, Model.Stream)
                ElseIf TypeOf value Is ADesignNetwork Then
                    network = CType(value, ADesignNetwork)
                End If
            Next

            ' A missing stream, network or group falls back to +10. A cold group gives -13, and
            ' hot or undefined groups give +13, the opposite side from the temperature labels
            ' placed by TemperaturesOffsetConverter.
            If currentStream Is Nothing Or network Is Nothing Then Return New Point(Double.NaN, +10)

            Dim group As StreamGroup = Nothing

            '--- Set  Streams
            network.NetworkItems.TryGetValue(currentStream.StreamGroupId, group)
            If group Is Nothing Then Return New Point(Double.NaN, +10)

            If group.IsHotColdOrUndefined = Stream.HotColdOrUndefined.Cold Then Return New Point(Double.NaN, -13)
            Return New Point(Double.NaN, +13)

        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            Throw New NotSupportedException()
        End Function

#End Region ''Methods

    End Class
End Namespace
