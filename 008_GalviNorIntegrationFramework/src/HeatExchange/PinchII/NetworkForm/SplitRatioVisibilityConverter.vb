' WPF multi-binding converter that decides whether a stream's split-ratio element shows. It picks
' the stream, the design network and a requested visibility out of the bound values by type, so
' their order in the binding does not matter. The element shows only for a non-trunk stream whose
' From end is a splitting point of the network.
Imports System.Globalization
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports System.Windows
Imports System.Windows.Data

Namespace HeatExchange.PinchII.NetworkForm
    Public Class SplitRatioVisibilityConverter
        Implements IMultiValueConverter

        Private Const Collapsed As Visibility = Visibility.Collapsed
        Private Const Visible As Visibility = Visibility.Visible

        ''' <summary>
        ''' Missing stream or network collapses the element before the requested visibility is
        ''' considered. A requested Hidden or Collapsed is passed through unchanged.
        ''' </summary>
        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            Dim streamItem As Model.Stream = Nothing
            Dim designNetwork As ADesignNetwork = Nothing
            Dim requestedVisibility As Visibility = Visibility.Visible
            ' Values are matched by type, not position. If two values share a type, the later one
            ' wins. Values of any other type, such as DependencyProperty.UnsetValue, are ignored.
            For Each newValue As Object In values
                If TypeOf newValue Is Model.Stream Then
                    streamItem = newValue
                ElseIf TypeOf newValue Is ADesignNetwork Then
                    designNetwork = newValue
                ElseIf TypeOf newValue Is Visibility Then
                    requestedVisibility = newValue
                End If
            Next

            If streamItem Is Nothing Then
                Return Collapsed
            ElseIf designNetwork Is Nothing Then
                Return Collapsed
            ElseIf requestedVisibility <> Visibility.Visible Then
                Return requestedVisibility
            ElseIf Not designNetwork.IsSplittingPoint(streamItem.From) Then
                Return Collapsed
            ElseIf streamItem.TrunkBranchOrBypass <> TrunkBranchOrBypass.Trunk Then
                Return Visible
            Else
                Return Collapsed
            End If

        End Function

        ''' <summary>
        ''' No reverse conversion is done; the element's visibility is only ever computed from the
        ''' sources.
        ''' </summary>
        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            Return Nothing
        End Function
    End Class
End Namespace
