' Decides whether an upper or lower bound marker for a stream is shown, from a multi-binding that
' supplies a design network and a stream. The UpperOrLowerBound property, set in markup, picks
' which network test applies. Missing inputs or an unrecognised setting give Hidden.
Imports System.Windows
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
Public Class BoundVisibilityConverter : Implements System.Windows.Data.IMultiValueConverter
    Private Const STR_LOWER As String = "Lower"
    Private Const STR_UPPER As String = "Upper"

    ''' <summary>
    ''' Must match "Lower" or "Upper" to have any effect; the empty default makes every conversion
    ''' return Hidden.
    ''' </summary>
    Public Property UpperOrLowerBound As String = ""

    Public Function Convert(ByVal values() As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
        Dim network As ADesignNetwork = Nothing
        Dim stream As Model.Stream = Nothing

        ' Values are matched by type, not position, so binding order does not matter; if two
        ' values share a type, the later one wins.
        For Each obj In values
            If TypeOf obj Is ADesignNetwork Then
                network = DirectCast(obj, ADesignNetwork)
            ElseIf TypeOf obj Is Model.Stream Then
                stream = DirectCast(obj, Model.Stream)
            End If
        Next

        If network Is Nothing OrElse stream Is Nothing Then Return Visibility.Hidden

        Select Case UpperOrLowerBound
            Case STR_LOWER
                ' The lower bound is hidden for a stream that the network reports as following a
                ' splitting point, and shown otherwise.
                If network.FollowsSplittingPoint(stream) Then Return Visibility.Hidden Else Return Visibility.Visible
            Case STR_UPPER
                ' The upper bound is hidden for a stream that precedes a merging point.
                If network.PrecedesMergingPoint(stream) Then Return Visibility.Hidden Else Return Visibility.Visible
            Case Else
                Return Visibility.Hidden
        End Select
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
        Throw New System.NotSupportedException

    End Function

End Class
End Namespace
