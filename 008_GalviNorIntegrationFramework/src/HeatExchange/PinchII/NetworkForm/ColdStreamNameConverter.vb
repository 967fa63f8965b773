Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.LanguageResources

Namespace HeatExchange.PinchII.NetworkForm
    ''' <summary>
    ''' Shows the name of the cold stream served by an exchanger or connector, and writes an edited
    ''' name back to that stream.
    ''' </summary>
    Public Class ColdStreamNameConverter
        Implements IMultiValueConverter

        ''' <summary>
        ''' These fields keep the last values seen by Convert, because ConvertBack receives only the
        ''' edited text and must find the same stream again.
        ''' </summary>
        Protected _Network As ANetwork = Nothing
        Protected _ExchangerID As Guid = Guid.Empty
        Protected _Exchanger As IUnit = Nothing

#Region "Non-localized constants"
        ''' <summary>
        ''' Waste heat to environment
        ''' </summary>
        Private Const STR_WASTE_HEAT_TO_ENVIRONMENT = 14144

#End Region

        ''' <summary>
        ''' Compute the cold stream name for an IUnit
        ''' </summary>
        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
            ' Values are picked by type, so binding order does not matter. A value of another type
            ' is ignored, and a later value of the same type replaces an earlier one.
            For Each value As Object In values
                If TypeOf value Is ANetwork Then
                    _Network = CType(value, ANetwork)
                ElseIf TypeOf value Is Guid Then
                    _ExchangerID = CType(value, Guid)
                ElseIf TypeOf value Is IUnit Then
                    _Exchanger = CType(value, IUnit)
                End If
            Next

            Dim tmp As INetworkItem = Nothing
            If _Network Is Nothing Then
                Return String.Empty
            End If
            ' A non-empty ID overrides a bound IUnit when the network holds an IUnit under that
            ' ID. If it does not, the exchanger from the bound values or an earlier call is kept.
            If _ExchangerID <> Guid.Empty Then
                _Network.NetworkItems.TryGetValue(_ExchangerID, tmp)
                If TypeOf tmp Is IUnit Then _Exchanger = CType(tmp, IUnit)
            End If

            If _Exchanger Is Nothing Then Return String.Empty
            ' Environment and energy-loss connectors have no cold stream, so they show a localized
            ' label instead.
            If TypeOf _Exchanger Is EnvironmentConnector Then
                Return ResourcesUtil.GetString(STR_WASTE_HEAT_TO_ENVIRONMENT)
            End If
            If TypeOf _Exchanger Is EnergyLossConnector Then
                Return ResourcesUtil.GetString(CStr(13137))
            End If

            ' Energy gain connectors name their stream through StreamId. Every other unit goes
            ' through FindIUnitColdStream.
            Dim istream As PinchStream = Nothing
            'We will loop for 2 kind of connections one is a ProcessExchanger with an IUnit and the other is an energy gain
            If TypeOf _Exchanger Is EnergyGainConnector Then
                Dim gainConnector = CType(_Exchanger, EnergyGainConnector)
                _Network.NetworkItems.TryGetValue(gainConnector.StreamId, istream)
            Else
                'Exchanger is a ProcessExchanger. Thus IUnit is not null.
                istream = _Network.FindIUnitColdStream(_Exchanger)
            End If

            If istream Is Nothing Then Return String.Empty
            If TypeOf istream Is PinchStream Then
                Return istream.Name
            End If
            Return String.Empty
        End Function

        ''' <summary>
        ''' Works only on the state left by the last Convert. Before any Convert it returns Nothing.
        ''' </summary>
        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Dim coldStream As PinchStream = Nothing
            If _Network Is Nothing Then Return Nothing
            If _Exchanger Is Nothing Then Return Nothing
            ' An environment connector has no stream name to edit, so the edit is refused.
            If TypeOf _Exchanger Is EnvironmentConnector Then Return {DependencyProperty.UnsetValue}
            'We will loop for 2 kind of connections one is a ProcessExchanger with an IUnit and the other is an EnergyGain
            If TypeOf _Exchanger Is EnergyGainConnector Then
                Dim gainConnector = CType(_Exchanger, EnergyGainConnector)
                _Network.NetworkItems.TryGetValue(gainConnector.StreamId, coldStream)
            Else
                'Exchanger is a ProcessExchanger. thus IUnit is not null.
                coldStream = _Network.FindIUnitColdStream(_Exchanger)
            End If

            If coldStream Is Nothing Then Return Nothing
            ' The new name is set on the stream, which is then passed back to the network through
            ' AddOrUpdateNetworkItem.
            coldStream.Name = CStr(value)
            _Network.AddOrUpdateNetworkItem(coldStream)
            Return {value}
        End Function

    End Class

End Namespace
