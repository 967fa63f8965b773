' Computes the offset of a stream's temperature labels so they sit on the side of the stream line
' opposite its name label. The stream and the design network are found among the multi-binding
' values by type, and the stream's group is looked up in the network items by its group id. The
' returned Point keeps X as NaN and sets only Y.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
    Public Class TemperaturesOffsetConverter : Implements System.Windows.Data.IMultiValueConverter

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

            ' A missing stream, network or group falls back to -10, the same as hot or undefined
            ' groups, and only a cold group moves the labels to +10. StreamNameOffsetConverter
            ' puts a cold group's name at -13, on the other side.
            If currentStream Is Nothing Or network Is Nothing Then Return New Point(Double.NaN, -10)

            Dim group As StreamGroup = Nothing

            '--- Set  Streams
            network.NetworkItems.TryGetValue(currentStream.StreamGroupId, group)
            If group Is Nothing Then Return New Point(Double.NaN, -10)


            If group.IsHotColdOrUndefined = Stream.HotColdOrUndefined.Cold Then Return New Point(Double.NaN, 10)
            Return New Point(Double.NaN, -10)

        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            Throw New NotSupportedException()
        End Function

#End Region ''Methods

    End Class
End Namespace
