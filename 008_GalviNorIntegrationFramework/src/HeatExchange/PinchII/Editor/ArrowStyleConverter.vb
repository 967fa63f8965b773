' Picks a WPF Style for a stream's arrow from a multi-binding by finding a PinchStream among the
' bound values and choosing among the four style properties. Effluent groups get their own style
' whatever their hot or cold classification, and other streams are styled by IsHotColdOrUndefined.
' The conversion is one-way.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.Editor

    Public Class ArrowStyleConverter
        Implements IMultiValueConverter


#Region "Properties"
        Public Property ColdStreamStyle As Style
        Public Property EffluentStyle As Style
        Public Property HotStreamStyle As Style
        Public Property UndefinedStreamStyle As Style
#End Region

#Region "Methode"
        Public Function Convert(ByVal values() As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IMultiValueConverter.Convert

            Dim stream As PinchStream = Nothing

            ' If several bound values are PinchStreams, the last one wins; values of other types,
            ' including unset ones, are ignored.
            For Each value In values
                If TypeOf value Is PinchStream Then
                    stream = DirectCast(value, PinchStream)
                End If
            Next

            If stream Is Nothing Then
                'Setting Hot style at first creation
                Return HotStreamStyle
            ElseIf TypeOf stream Is EffluentStreamGroup Then
                ' The effluent test comes before the hot/cold switch, so an effluent group never
                ' gets the hot, cold or undefined style.
                Return EffluentStyle
            Else
                Select Case stream.IsHotColdOrUndefined
                    Case Is = HotColdOrUndefined.Hot
                        Return HotStreamStyle
                    Case Is = HotColdOrUndefined.Cold
                        Return ColdStreamStyle
                    Case Is = HotColdOrUndefined.Undefined
                        Return UndefinedStreamStyle
                End Select
            End If

            ' Reached only when IsHotColdOrUndefined holds a value outside the three cases handled
            ' above.
            Return Nothing

        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Throw New NotSupportedException
        End Function
#End Region

    End Class
End Namespace
