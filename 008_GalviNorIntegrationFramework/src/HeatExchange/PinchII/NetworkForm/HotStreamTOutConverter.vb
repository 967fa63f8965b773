' Displays and edits the final temperature of the hot side of an exchanger or connector, in a
' bound temperature unit. Convert resolves the exchanger from the bound values, chooses the stream
' according to the exchanger's kind, and formats the PinchStream's FinalTemperature through an
' inner MeasureMultiConverter. Heaters, energy gain connectors, utility streams and cold
' energy-loss streams give an empty string. ConvertBack reuses the stored fields to choose the
' stream again, set its FinalTemperature and pass it to AddOrUpdateNetworkItem.
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
Public Class HotStreamTOutConverter
    Inherits Framework.BaseFramework.WpfBinding.Converter.AbstractMeasureConverter
    Implements System.Windows.Data.IMultiValueConverter

#Region " Attributes "

    Protected _MeasureConverter As New Framework.BaseFramework.WpfBinding.Converter.MeasureMultiConverter()

    ''' <summary>
    ''' These fields are filled by Convert and read by ConvertBack, and they are never reset between
    ''' calls.
    ''' </summary>
    Protected _Network As ANetwork = Nothing
    Protected _ExchangerID As Guid = Guid.Empty
    Protected _Exchanger As IUnit = Nothing
    Protected _Unit As GalviNor.Units.Temperature.Unit = Nothing

#End Region

#Region " Functions "

    Public Function Convert(ByVal values() As Object,
                               ByVal targetType As System.Type,
                               ByVal parameter As Object,
                               ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert

        For Each value As Object In values
            If TypeOf (value) Is ANetwork Then
                _Network = DirectCast(value, ANetwork)
            ElseIf TypeOf (value) Is Guid Then
                _ExchangerID = DirectCast(value, Guid)
            ElseIf TypeOf (value) Is IUnit Then
                _Exchanger = DirectCast(value, IUnit)
            ElseIf TypeOf (value) Is GalviNor.Units.Temperature.Unit Then
                _Unit = DirectCast(value, Units.Temperature.Unit)
            End If
        Next
        Dim ni As INetworkItem = Nothing
        If _Network Is Nothing OrElse _Unit Is Nothing Then Return ""
        ' If the ID resolves to an IUnit, that IUnit replaces any directly bound one.
        If _ExchangerID <> Guid.Empty Then
            _Network.NetworkItems.TryGetValue(_ExchangerID, ni)
            If TypeOf (ni) Is IUnit Then
                _Exchanger = DirectCast(ni, IUnit)
            End If
        End If
        If _Exchanger Is Nothing Then Return ""

        ' Heaters show no hot outlet temperature in this column.
        If TypeOf (_Exchanger) Is Heater Then
            Return ""
        End If


        Dim stream As PinchStream = Nothing

        ' An energy-loss connector names its stream by StreamId, and that stream is fetched
        ' directly. A cold stream shows nothing.
        If TypeOf (_Exchanger) Is EnergyLossConnector Then
            Dim _ec As EnergyLossConnector = DirectCast(_Exchanger, EnergyLossConnector)
            _Network.NetworkItems.TryGetValue(_ec.StreamId, stream)
            If stream IsNot Nothing Then
                If stream.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold Then Return ""
            End If
        ElseIf TypeOf (_Exchanger) Is EnergyGainConnector Then
            ' Energy gain connectors have no hot stream here, so they reach the empty result
            ' below.
            stream = Nothing

        Else
            stream = _Network.FindIUnitHotStream(_Exchanger)
        End If

        If stream Is Nothing Then Return ""

        ' UtilityStream is tested before PinchStream, so a utility stream shows nothing.
        If TypeOf (stream) Is UtilityStream Then
            Return ""
        ElseIf TypeOf (stream) Is PinchStream Then

            _MeasureConverter.DecimalPrecision = Me.DecimalPrecision
            _MeasureConverter.DisplayUnitSymbol = Me.DisplayUnitSymbol
            _MeasureConverter.EquipmentType = Me.EquipmentType
            _MeasureConverter.GetUnitFor = Me.GetUnitFor

            Return _MeasureConverter.Convert(New Object() {DirectCast(stream, GalviNor.Integration.Framework.HeatExchange.PinchII.Model.PinchStream).FinalTemperature, _Unit}, targetType, parameter, culture)
        Else
            Return ""
        End If

    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
        Dim _Temp As Decimal
        Dim stream As PinchStream = Nothing
        ' Text that does not parse is replaced by Decimal.MaxValue.
        If Not Decimal.TryParse(CStr(value), _Temp) Then _Temp = Decimal.MaxValue
        If _Network Is Nothing Then Return New Object() {System.Windows.Data.Binding.DoNothing}
        If _Exchanger Is Nothing Then Return New Object() {System.Windows.Data.Binding.DoNothing}
        If _Unit Is Nothing Then Return New Object() {System.Windows.Data.Binding.DoNothing}

        ' ConvertBack has one more branch than Convert: an environment connector's stream is found
        ' through its StreamId. The energy-loss branch here does not check whether the stream is
        ' cold.
        If TypeOf (_Exchanger) Is EnergyLossConnector Then
            Dim _ec As EnergyLossConnector = DirectCast(_Exchanger, EnergyLossConnector)
            _Network.NetworkItems.TryGetValue(_ec.StreamId, stream)
        ElseIf TypeOf (_Exchanger) Is EnergyGainConnector Then
            stream = Nothing
        ElseIf TypeOf (_Exchanger) Is EnvironmentConnector Then
            Dim _ec As EnvironmentConnector = DirectCast(_Exchanger, EnvironmentConnector)
            _Network.NetworkItems.TryGetValue(_ec.StreamId, stream)
        Else
            stream = _Network.FindIUnitHotStream(_Exchanger)
        End If
        If stream Is Nothing Then Return New Object() {System.Windows.Data.Binding.DoNothing}
        If TypeOf (stream) Is UtilityStream Then Return New Object() {System.Windows.Data.Binding.DoNothing}
        ' The temperature uses the unit stored by the last Convert, and the changed stream is then
        ' handed to AddOrUpdateNetworkItem.
        stream.FinalTemperature = New GalviNor.Units.Temperature(_Temp, _Unit)
        _Network.AddOrUpdateNetworkItem(stream)
        Return New Object() {value}

    End Function

#End Region

End Class
End Namespace
