' Decides whether the delete-branch control beside an exchanger connector is shown. It resolves
' the connector to the stream it labels in the design network, and shows the control only when
' that stream is a branch or a bypass. The multi-binding may deliver the network and the connector
' in any order.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
    Public Class DeleteBranchFromExchangerConnVisibilityConverter
        Implements IMultiValueConverter

        Public Function Convert(ByVal values() As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
            Dim network As ADesignNetwork = Nothing
            Dim connector As ExchangerConnector = Nothing
            Dim linkedStream As Model.Stream

            ' Values are matched by type, not by position, so the last network and the last
            ' connector in the array win, and anything else is ignored.
            For Each value As Object In values
                If TypeOf value Is ADesignNetwork Then
                    network = DirectCast(value, ADesignNetwork)
                ElseIf TypeOf value Is ExchangerConnector Then
                    connector = DirectCast(value, ExchangerConnector)
                End If
            Next

            If network Is Nothing OrElse connector Is Nothing Then Return Visibility.Collapsed

            ' The connector's GUID is the lookup key, and a connector with no linked stream keeps
            ' the control collapsed.
            linkedStream = network.FindStreamByStreamLabelConnector(connector.GUID)
            If linkedStream Is Nothing Then Return Visibility.Collapsed

            If linkedStream.TrunkBranchOrBypass = TrunkBranchOrBypass.Branch Or linkedStream.TrunkBranchOrBypass = TrunkBranchOrBypass.Bypass Then Return Visibility.Visible

            Return Visibility.Collapsed
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Return DirectCast(DependencyProperty.UnsetValue, Object())
        End Function
    End Class
End Namespace
