' Enables the stream-link button only when the design network has at least one stream group whose
' temperature flexibility is a valid value other than zero degrees Celsius. The network is found
' by type among the multi-binding values, and the rest are ignored.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
    Public Class StreamLinkButtonEnabledConverter
        Implements IMultiValueConverter

#Region "Methods"

        Public Function Convert(ByVal values() As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
            Dim network As ADesignNetwork = Nothing
            Dim group As StreamGroup

            For Each value As Object In values
                If TypeOf value Is ADesignNetwork Then
                    network = CType(value, ADesignNetwork)
                End If
            Next

            If network Is Nothing Then Return False
            group = Nothing
            ' Scans every network item, skips anything that is not a StreamGroup, and stops at the
            ' first qualifying group. For example, groups at 0 °C and 2 °C give True, while groups
            ' that are all 0 °C or invalid give False.
            For Each networkItem As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.INetworkItem In network.NetworkItems.Values
                group = TryCast(networkItem, Model.StreamGroup)
                If group Is Nothing Then Continue For
                If UnitUtil.IsValidNumber(group.TemperatureFlexibility) AndAlso group.TemperatureFlexibility.Value(DeltaTemperature.Unit.Celsius) <> 0 Then Return True
            Next
            Return False
        End Function
        Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As Type, ByVal parameter As Object, ByVal culture As Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            Throw New System.NotSupportedException()
        End Function

#End Region

    End Class
End Namespace
