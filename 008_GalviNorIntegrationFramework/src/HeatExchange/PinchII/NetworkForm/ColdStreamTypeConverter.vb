' Produces a localized label for a WPF multi-binding that classifies the cold side of a
' heat-exchange network unit. The bound values supply the network, plus a unit ID, a unit, or
' both. An ID that resolves to an IUnit in the network takes precedence over the bound unit.
' Connector and cooler types map directly to fixed resource strings, and any other unit is
' classified by the cold stream the network finds for it. The converter only reads, so ConvertBack
' returns Nothing.
Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.LanguageResources

Namespace HeatExchange.PinchII.NetworkForm
    Public Class ColdStreamTypeConverter
        Implements IMultiValueConverter

        Public Function Convert(values() As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            ' The values are held in locals, so nothing carries over between calls.
            Dim tmp As INetworkItem = Nothing
            Dim _Network As ANetwork = Nothing
            Dim _ExchangerID As Guid = Guid.Empty
            Dim _Exchanger As IUnit = Nothing

            For Each value In values
                If TypeOf value Is ANetwork Then
                    _Network = CType(value, ANetwork)
                ElseIf TypeOf value Is Guid Then
                    _ExchangerID = CType(value, Guid)
                ElseIf TypeOf value Is IUnit Then
                    _Exchanger = CType(value, IUnit)
                End If
            Next

            If _Network Is Nothing Then
                Return String.Empty
            End If
            ' An ID that finds no item, or finds an item that is not an IUnit, leaves the bound
            ' unit in place.
            If _ExchangerID <> Guid.Empty Then
                _Network.NetworkItems.TryGetValue(_ExchangerID, tmp)
                If TypeOf tmp Is IUnit Then _Exchanger = CType(tmp, IUnit)
            End If

            If _Exchanger Is Nothing Then Return String.Empty
            ' The type checks run before any stream lookup, so a Cooler gets the same resource as
            ' a utility cold stream without a lookup.
            If TypeOf _Exchanger Is Cooler Then
                Return ResourcesUtil.GetString(CStr(974))
            End If
            If TypeOf _Exchanger Is EnergyLossConnector Then
                Return ResourcesUtil.GetString(CStr(13137))
            End If
            If TypeOf _Exchanger Is EnergyGainConnector Then
                Return ResourcesUtil.GetString(CStr(13042))
            End If
            If TypeOf _Exchanger Is EnvironmentConnector Then
                Return ResourcesUtil.GetString(CStr(13209))
            Else
                ' Any other unit, such as a process exchanger, is classified by its cold stream,
                ' and a missing stream gives an empty label.
                Dim tmpCold As PinchStream
                tmpCold = _Network.FindIUnitColdStream(_Exchanger)
                If tmpCold Is Nothing Then Return String.Empty
                ' The UtilityStream test must stay first, because the PinchStream test below is
                ' true for any non-null value of this variable.
                If TypeOf tmpCold Is UtilityStream Then
                    Return ResourcesUtil.GetString(CStr(974))
                ElseIf TypeOf tmpCold Is PinchStream Then
                    Return ResourcesUtil.GetString(CStr(13042))
                End If
            End If
            Return String.Empty
        End Function

        ''' <summary>
        ''' Edits are not written back.
        ''' </summary>
        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Return Nothing
        End Function

    End Class
End Namespace
