' Displays and edits the DTMin of the cold stream linked to an exchanger in a pinch network, in a
' bound delta-temperature unit. Convert sorts the bound values by type into fields, resolves the
' exchanger, finds its cold stream and formats a clone of that stream's DTMin through an inner
' MeasureMultiConverter. ConvertBack depends on the fields the last Convert stored, so it acts
' only after a Convert has run. When the network uses a global DTMin contribution, both directions
' do nothing.
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
Public Class ColdStreamDTConverter
    Inherits Framework.BaseFramework.WpfBinding.Converter.AbstractMeasureConverter
    Implements System.Windows.Data.IMultiValueConverter

    Protected _MeasureConverter As New Framework.BaseFramework.WpfBinding.Converter.MeasureMultiConverter()

    ''' <summary>
    ''' These fields persist between calls so that ConvertBack can use them. They are never cleared,
    ''' so a value missing from a later binding keeps the one from an earlier call.
    ''' </summary>
    Protected _Network As ANetwork = Nothing
    Protected _ExchangerID As Guid = Guid.Empty
    Protected _Exchanger As IUnit = Nothing
    Protected _Unit As GalviNor.Units.DeltaTemperature.Unit = Nothing

#Region " Functions "

    Public Function Convert(ByVal values() As Object,
                               ByVal targetType As System.Type,
                               ByVal parameter As Object,
                               ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert

        Dim stream As PinchStream = Nothing
        Dim _dtMin As Units.DeltaTemperature = Nothing
        ' Values are matched by runtime type, not by position. Other types are ignored, and a
        ' later value of the same type overwrites an earlier one.
        For Each value As Object In values
            If TypeOf (value) Is ANetwork Then
                _Network = DirectCast(value, ANetwork)
            ElseIf TypeOf (value) Is Guid Then
                _ExchangerID = DirectCast(value, Guid)
            ElseIf TypeOf (value) Is IUnit Then
                _Exchanger = DirectCast(value, IUnit)
            ElseIf TypeOf (value) Is GalviNor.Units.DeltaTemperature.Unit Then
                _Unit = DirectCast(value, Units.DeltaTemperature.Unit)
            End If
        Next

        If _Network Is Nothing OrElse _Unit Is Nothing Then Return ""
        If _Network.DTMinType = PinchII.Model.DTMinType.GlobalContribution Then Return "" 'Do nothing in this case
        Dim ni As INetworkItem = Nothing
        ' An ID that resolves to an IUnit overrides a directly bound IUnit. If the ID is missing
        ' or maps to another kind of item, the bound or earlier exchanger stays.
        If _ExchangerID <> Guid.Empty Then
            _Network.NetworkItems.TryGetValue(_ExchangerID, ni)
            If TypeOf (ni) Is IUnit Then
                _Exchanger = DirectCast(ni, IUnit)
            End If
        End If
        If _Exchanger Is Nothing Then Return ""

        stream = _Network.FindIUnitColdStream(_Exchanger)
        If stream Is Nothing Then Return ""

        ' The clone, not the stream's own DTMin object, is handed to the inner converter.
        _dtMin = DirectCast(stream.DTMin.Clone(), Units.DeltaTemperature)

        If _dtMin IsNot Nothing Then
            ' Display settings are copied on every call, so the inner converter follows this
            ' converter's current properties.
            _MeasureConverter.DecimalPrecision = Me.DecimalPrecision
            _MeasureConverter.DisplayUnitSymbol = Me.DisplayUnitSymbol
            _MeasureConverter.EquipmentType = Me.EquipmentType
            _MeasureConverter.GetUnitFor = Me.GetUnitFor

            Return _MeasureConverter.Convert(New Object() {_dtMin, _Unit}, targetType, parameter, culture)
        Else
            Return ""
        End If
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
        Dim _dt As Decimal
        Dim stream As PinchStream = Nothing
        ' Text that does not parse becomes Decimal.MaxValue and is then written like any other
        ' number.
        If Not Decimal.TryParse(CStr(value), _dt) Then _dt = Decimal.MaxValue
        If _Network Is Nothing Then Return New Object() {System.Windows.Data.Binding.DoNothing}
        If _Network.DTMinType = PinchII.Model.DTMinType.GlobalContribution Then
            Return New Object() {System.Windows.Data.Binding.DoNothing}
        ElseIf _Exchanger Is Nothing Then
            Return New Object() {System.Windows.Data.Binding.DoNothing}
        ElseIf _Unit Is Nothing Then
            Return New Object() {System.Windows.Data.Binding.DoNothing}
        End If

        ' The stream is looked up again here instead of being cached, so it is the exchanger's
        ' current cold stream.
        stream = _Network.FindIUnitColdStream(_Exchanger)
        If stream Is Nothing Then Return New Object() {System.Windows.Data.Binding.DoNothing}
        ' The new DTMin is built in the unit stored by the last Convert; for example, typing 10
        ' stores 10 in that unit.
        stream.DTMin = New Units.DeltaTemperature(_dt, _Unit)
        Return New Object() {value}

    End Function

#End Region

End Class
End Namespace
