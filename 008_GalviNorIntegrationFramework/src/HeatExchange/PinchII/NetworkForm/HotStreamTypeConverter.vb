' Produces a localized label for the kind of hot side an exchanger has. The exchanger's own type
' is checked first (heater, environment, energy loss or energy gain connector). Otherwise the
' label comes from its hot stream: a utility stream, an effluent stream as judged by
' TargetingTool.IsEffluentStream, or another PinchStream. No state is kept between calls, and
' ConvertBack returns Nothing.
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
Public Class HotStreamTypeConverter
    Implements System.Windows.Data.IMultiValueConverter

    Public Function Convert(ByVal values() As Object,
                               ByVal targetType As System.Type,
                               ByVal parameter As Object,
                               ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert

        ' These are locals rather than fields, so each call starts empty and no value leaks in
        ' from an earlier binding.
        Dim _Network As ANetwork = Nothing
        Dim _ExchangerID As Guid = Guid.Empty
        Dim _Exchanger As IUnit = Nothing

        For Each value As Object In values
            If TypeOf (value) Is ANetwork Then
                _Network = DirectCast(value, ANetwork)
            ElseIf TypeOf (value) Is Guid Then
                _ExchangerID = DirectCast(value, Guid)
            ElseIf TypeOf (value) Is IUnit Then
                _Exchanger = DirectCast(value, IUnit)
            End If
        Next
        Dim ni As INetworkItem = Nothing
        If _Network Is Nothing Then Return ""
        ' A found ID that maps to an IUnit overrides a directly bound IUnit.
        If _ExchangerID <> Guid.Empty Then
            _Network.NetworkItems.TryGetValue(_ExchangerID, ni)
            If TypeOf (ni) Is IUnit Then
                _Exchanger = DirectCast(ni, IUnit)
            End If
        End If
        If _Exchanger Is Nothing Then Return ""
        ' The exchanger's type is checked before any stream lookup, so heaters and connectors get
        ' a label without a hot stream. The environment connector shares its resource with
        ' effluent streams, and the energy-loss connector shares its resource with other
        ' PinchStreams.
        If TypeOf (_Exchanger) Is Heater Then
            Return ResourcesUtil.GetString(1101, LanguageSelection.Current) 'UTILITY
        ElseIf TypeOf (_Exchanger) Is EnvironmentConnector Then
            Return ResourcesUtil.GetString(7233, LanguageSelection.Current)
        ElseIf TypeOf (_Exchanger) Is EnergyLossConnector Then
            Return ResourcesUtil.GetString(13042, LanguageSelection.Current)
        ElseIf TypeOf (_Exchanger) Is EnergyGainConnector Then
            Return ResourcesUtil.GetString(13130, LanguageSelection.Current)
        End If


        Dim stream As PinchStream = _Network.FindIUnitHotStream(_Exchanger)
        If stream Is Nothing Then Return ""

        ' The order of these branches matters: a utility stream is labeled before the effluent
        ' test, and the last branch takes any PinchStream not matched earlier.
        If TypeOf (stream) Is UtilityStream Then
            Return ResourcesUtil.GetString(1101, LanguageSelection.Current) 'UTILITY
        ElseIf TypeOf (stream) Is PinchII.Model.Stream AndAlso TargetingTool.IsEffluentStream(_Network, stream) Then
            Return ResourcesUtil.GetString(7233, LanguageSelection.Current)
        ElseIf TypeOf (stream) Is PinchStream Then
            Return ResourcesUtil.GetString(13042, LanguageSelection.Current)
        End If

        Return ""
    End Function

    Public Function ConvertBack(ByVal value As Object,
                                   ByVal targetTypes() As System.Type,
                                   ByVal parameter As Object,
                                   ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack

        'Won't be implemented.
        Return Nothing
    End Function

End Class
End Namespace
