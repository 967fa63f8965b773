' Decides whether a division arrow is shown on an exchanger row. A multi-binding supplies a
' HeatRecoveryStream and an AHRExchanger in any order, and each is recognised by its type. The
' ArrowDirection property picks which end of the stream's exchanger list hides the arrow: Down
' hides it on the last exchanger and Up hides it on the first. The conversion is one-way.
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl.Wpf
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Integration.Framework.HeatExchange.Stream

Namespace BaseFramework.WpfBinding.Converter
''' <summary>
''' Class to identify when to show the arrows depending on the conditions.
''' </summary>
''' <remarks></remarks>
Public Class DivisionArrowVisibilityConverter
    Implements IMultiValueConverter

#Region " Attributes "
    ''' <summary>
    ''' Read on every Convert call. A value other than Up or Down makes every result Hidden.
    ''' </summary>
    Private mobjArrowDirection As Direction
#End Region

#Region " Properties "
    ''' <summary>
    ''' Current Arrow Direction
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ArrowDirection() As Direction
        Get
            Return mobjArrowDirection
        End Get
        Set(ByVal value As Direction)
            mobjArrowDirection = value
        End Set
    End Property
#End Region

#Region " Methods "
    Public Function Convert(ByVal values() As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert

        Dim opHRStream As HeatRecoveryStream = Nothing
        Dim opHRExchanger As AHRExchanger = Nothing
        ' Values are matched by type, not by position. If two values share a type, the later one
        ' wins.
        For Each obj As Object In values
            If (TypeOf (obj) Is HeatRecoveryStream) Then
                opHRStream = obj
            ElseIf (TypeOf (obj) Is AHRExchanger) Then
                opHRExchanger = obj
            End If
        Next
        ' If either object is missing, for example while the binding is still unresolved, the
        ' arrow stays hidden.
        If (opHRStream Is Nothing Or opHRExchanger Is Nothing) Then Return Windows.Visibility.Hidden

        Select Case (mobjArrowDirection)
            Case Direction.Down
                ' For a stream with exchangers A, B and C, Down is Hidden for C and Visible for A
                ' and B.
                If (opHRStream.Exchangers.Last.Value.Equals(opHRExchanger)) Then Return Windows.Visibility.Hidden
                Return Windows.Visibility.Visible
            Case Direction.Up
                'Last index Go up
                If (opHRStream.Exchangers.First.Value.Equals(opHRExchanger)) Then Return Windows.Visibility.Hidden
                Return Windows.Visibility.Visible
        End Select
        Return Windows.Visibility.Hidden
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
        ' Returning Nothing sends nothing back to the sources, so this converter only serves
        ' one-way bindings.
        Return Nothing
    End Function
#End Region

End Class
End Namespace
