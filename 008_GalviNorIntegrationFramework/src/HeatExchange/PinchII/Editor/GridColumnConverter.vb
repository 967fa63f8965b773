' Maps a stream's hot/cold kind and a "Tin" or "Tout" converter parameter to the integer 0 or 3,
' so the two temperature entries swap places for cold streams. Hot and undefined streams share one
' layout. The conversion is one-way.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.Stream

Namespace HeatExchange.PinchII.Editor

    Public Class GridColumnConverter
        Implements IValueConverter

#Region "Constants"
        Private Const PARAMETER_TIN = "Tin"
        Private Const PARAMETER_TOUT = "Tout"
#End Region


        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert

            ' Any value that is not the enum, a parameter that is not a string, or a string other
            ' than the two constants yields 0.
            If Not TypeOf value Is HotColdOrUndefined Then
                Return 0
            End If
            If Not TypeOf parameter Is String Then
                Return 0
            End If
            Dim paramString = CStr(parameter)
            Dim streamKind = DirectCast(value, HotColdOrUndefined)
            ' Example: a cold stream gives Tin 3 and Tout 0, while a hot stream gives Tin 0 and
            ' Tout 3.
            If paramString = PARAMETER_TIN Then
                Select Case streamKind
                    Case Is = HotColdOrUndefined.Hot
                        Return 0
                    Case Is = HotColdOrUndefined.Cold
                        Return 3
                    Case Is = HotColdOrUndefined.Undefined
                        Return 0
                End Select
            ElseIf paramString = PARAMETER_TOUT Then
                Select Case streamKind
                    Case Is = HotColdOrUndefined.Hot
                        Return 3
                    Case Is = HotColdOrUndefined.Cold
                        Return 0
                    ' Undefined streams get the same numbers as hot streams.
                    Case Is = HotColdOrUndefined.Undefined
                        Return 3
                End Select
            End If
            Return 0
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotSupportedException()
        End Function
    End Class

End Namespace
