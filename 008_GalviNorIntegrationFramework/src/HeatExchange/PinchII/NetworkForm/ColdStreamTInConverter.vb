Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding.Converter
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Units

Namespace HeatExchange.PinchII.NetworkForm
    ''' <summary>
    ''' Shows the cold stream's inlet temperature in the bound unit, and writes an edited value back
    ''' as a Temperature in that unit.
    ''' </summary>
    Public Class ColdStreamTInConverter
        Inherits AbstractMeasureConverter
        Implements IMultiValueConverter

#Region "Member Declarations"
        ''' <summary>
        ''' Measure converter to convert from and to kelvin.
        ''' </summary>
        Protected _measureConverter As New MeasureMultiConverter

        ''' <summary>
        ''' Underlying <see cref="ANetwork"/>.
        ''' </summary>
        Protected _Network As ANetwork = Nothing

        ''' <summary>
        ''' Underlying <see cref="IUnit"/> ID.
        ''' </summary>
        Protected _ExchangerId As Guid = Guid.Empty

        ''' <summary>
        ''' Underlying <see cref="IUnit"/>.
        ''' </summary>
        Protected _Exchanger As IUnit = Nothing

        ''' <summary>
        ''' Underlying <see cref="T:GalviNor.Units.Temperature.Unit"/>.
        ''' </summary>
        Protected _Unit As Temperature.Unit = Nothing

#End Region

        ''' <summary>
        ''' Compute the cold stream initial temperature for a process exchanger or a energy gain
        ''' </summary>
        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
            ' Values are matched by type, and a Temperature.Unit must be among them. Fields keep
            ' earlier values when a type is absent from this call.
            For Each value In values
                If TypeOf value Is ANetwork Then
                    _Network = CType(value, ANetwork)
                ElseIf TypeOf value Is Guid Then
                    _ExchangerId = CType(value, Guid)
                ElseIf TypeOf value Is IUnit Then
                    _Exchanger = CType(value, IUnit)
                ElseIf TypeOf value Is Temperature.Unit Then
                    Me._Unit = CType(value, Temperature.Unit)
                End If
            Next
            Dim tmp As INetworkItem = Nothing
            ' Both the network and the display unit are needed. Without either one the cell stays
            ' blank.
            If _Network Is Nothing OrElse _Unit Is Nothing Then
                Return String.Empty
            End If
            ' A non-empty ID overrides a bound IUnit only when the network holds an IUnit under
            ' it.
            If _ExchangerId <> Guid.Empty Then
                _Network.NetworkItems.TryGetValue(_ExchangerId, tmp)
                If TypeOf tmp Is IUnit Then _Exchanger = CType(tmp, IUnit)
            End If
            If _Exchanger Is Nothing Then Return String.Empty
            ' Only energy-loss connectors are blanked here. Coolers and utility streams still show
            ' their inlet temperature.
            If TypeOf _Exchanger Is EnergyLossConnector Then Return String.Empty
            ' Energy gain connectors name their stream through StreamId. Other units go through
            ' FindIUnitColdStream.
            Dim coldStream As PinchStream = Nothing
            'We will loop for 2 kind of connections one is a ProcessExchanger with an IUnit and the other is an energy gain
            If TypeOf _Exchanger Is EnergyGainConnector Then
                Dim gainConnector = CType(_Exchanger, EnergyGainConnector)
                _Network.NetworkItems.TryGetValue(gainConnector.StreamId, coldStream)
            Else
                'Exchanger is a Process Exchanger thus IUnit exists in ProcessExchanger.
                coldStream = _Network.FindIUnitColdStream(_Exchanger)
            End If

            If coldStream Is Nothing Then Return String.Empty
            If TypeOf coldStream Is PinchStream Then
                'We are only allowed to change the temperature in Kelvin and in the unit definitions contained in the temperature group.
                'This reduced our possibility. we have to convert from kelvin to kelvin our own way.
                With coldStream
                    ' Display settings are copied onto the inner converter on every call, so later
                    ' changes to precision, symbol, equipment type or unit lookup apply.
                    _measureConverter.DecimalPrecision = Me.DecimalPrecision
                    _measureConverter.DisplayUnitSymbol = Me.DisplayUnitSymbol
                    _measureConverter.EquipmentType = Me.EquipmentType
                    _measureConverter.GetUnitFor = Me.GetUnitFor
                    ' The inner converter receives the temperature and the target unit as a
                    ' two-element array.
                    Return _measureConverter.Convert(New Object() {.InitialTemperature, _Unit}, targetType, parameter, culture)

                End With
            End If
            Return String.Empty
        End Function

        ''' <summary>
        ''' Relies on the network, exchanger and unit captured by the last Convert.
        ''' </summary>
        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Dim temperatureIn As Decimal
            Dim tmp As PinchStream = Nothing
            ' Parsing uses the current culture. Text that does not parse, including an empty
            ' value, returns UnsetValue and is not written.
            If Not Decimal.TryParse(CStr(value), temperatureIn) Then Return {DependencyProperty.UnsetValue}
            If _Network Is Nothing Then Return {DependencyProperty.UnsetValue}
            If _Exchanger Is Nothing Then Return {DependencyProperty.UnsetValue}
            ' Each missing piece returns UnsetValue, and no stream is changed.
            If _Unit Is Nothing Then Return {DependencyProperty.UnsetValue}
            'We will loop for 2 kind of connections one is a ProcessExchanger with an IUnit and the other is an EnergyGain
            If TypeOf _Exchanger Is EnergyGainConnector Then
                Dim gainConnector = CType(_Exchanger, EnergyGainConnector)
                _Network.NetworkItems.TryGetValue(gainConnector.StreamId, tmp)
            Else
                'Exchanger is a ProcessExchanger thus IUnit exists in ProcessExchanger.
                tmp = _Network.FindIUnitColdStream(_Exchanger)
            End If

            If tmp Is Nothing Then Return {DependencyProperty.UnsetValue}
            ' Utility streams are never edited here, although Convert still displays them.
            If TypeOf tmp Is UtilityStream Then Return {DependencyProperty.UnsetValue}
            'We are only allowed to change the temperature in Kelvin and in the unit definitions contained in the temperature group.
            'This reduced our possibility. we have to convert from kelvin to kelvin our own way.
            If TypeOf _Exchanger Is EnvironmentConnector Then Return {DependencyProperty.UnsetValue}

            ' The value is stored with the selected display unit. For example, 20 entered while °C
            ' is chosen becomes Temperature(20, °C).
            tmp.InitialTemperature = New Temperature(temperatureIn, _Unit)
            Return {value}
        End Function

    End Class

End Namespace
