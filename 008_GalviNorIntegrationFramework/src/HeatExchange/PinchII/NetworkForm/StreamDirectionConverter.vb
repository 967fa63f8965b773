Imports System.Globalization
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
    ''' <summary>
    ''' Uses a value converter in XAML to determine the direction of a stream
    ''' </summary>
    Public Class StreamDirectionConverter
        Implements IMultiValueConverter

        ''' <summary>
        ''' The angle when the stream has a direction from Left To Right
        ''' </summary>
        Const LeftToRight As Double = 0
        ''' <summary>
        ''' The angle when the stream has a direction from Right To Left
        ''' </summary>
        Const RightToLeft As Double = 180

        ''' <summary>
        ''' See <see cref="IMultiValueConverter.Convert"/>
        ''' </summary>
        ''' <param name="values">Array of objects from the binding - in order. Values are allowed to be null, if both bindings in the MultiBinding allow nulls.</param>
        ''' <param name="targetType">the target type.</param>
        ''' <param name="parameter">No parameter; it's null.</param>
        ''' <param name="culture">the culture to use in the conversion</param>
        ''' <returns>the RotateAngle (double)</returns>
        Public Function Convert(values() As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            Dim data As StreamGroup = Nothing

            ' Unlike the other converters here, the first StreamGroup found is used. Exit For
            ' stops later values from replacing it.
            For Each value In values
                data = TryCast(value, StreamGroup)

                If data IsNot Nothing Then
                    Exit For
                End If
            Next

            ' No group gives 0 degrees, the same as a hot stream.
            If data Is Nothing Then
                Return LeftToRight
            End If

            ' Cold streams are rotated 180 degrees so they run right to left. Hot and undefined
            ' streams keep 0.
            If data.IsHotColdOrUndefined = Stream.HotColdOrUndefined.Cold Then
                Return RightToLeft
            ElseIf data.IsHotColdOrUndefined = Stream.HotColdOrUndefined.Hot Then
                Return LeftToRight
            Else
                Return LeftToRight
            End If

        End Function

        Public Function ConvertBack(value As Object, targetTypes() As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            Return Nothing
        End Function

    End Class

End Namespace
