' Displays and edits the DTMin of the hot stream linked to an exchanger, in a bound
' delta-temperature unit. Convert gathers the network, exchanger ID or IUnit, and display unit
' from the bound values by type, then finds the exchanger's hot stream and formats a clone of its
' DTMin through an inner MeasureMultiConverter. ConvertBack reads the fields stored by the last
' Convert and assigns a new DTMin to the same stream. Nothing is shown or written when the network
' uses a global DTMin contribution.
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model


Namespace HeatExchange.PinchII.NetworkForm
Public Class HotStreamDTConverter
    Inherits Framework.BaseFramework.WpfBinding.Converter.AbstractMeasureConverter
    Implements System.Windows.Data.IMultiValueConverter

    Protected _MeasureConverter As New Framework.BaseFramework.WpfBinding.Converter.MeasureMultiConverter()

    ''' <summary>
    ''' These fields are shared between Convert and ConvertBack and are not reset at the start of
    ''' Convert, so values from an earlier binding carry over when a later one omits them.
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
        ' Values are matched by type, so their order in the multi-binding is free. A repeated type
        ' keeps the last value.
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
        ' A lookup by ID wins over a directly bound IUnit whenever it finds an IUnit.
        If _ExchangerID <> Guid.Empty Then
            _Network.NetworkItems.TryGetValue(_ExchangerID, ni)
            If TypeOf (ni) Is IUnit Then
                _Exchanger = DirectCast(ni, IUnit)
            End If
        End If
        If _Exchanger Is Nothing Then Return ""

        stream = _Network.FindIUnitHotStream(_Exchanger)
        If stream Is Nothing Then Return ""

        ' The display works on a clone, not on the stream's own DTMin object.
        _dtMin = DirectCast(stream.DTMin.Clone(), Units.DeltaTemperature)

        If _dtMin IsNot Nothing Then
            ' Copying these settings on every call keeps the inner converter consistent with this
            ' converter.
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
        ' Text that fails to parse becomes Decimal.MaxValue before it is written.
        If Not Decimal.TryParse(CStr(value), _dt) Then _dt = Decimal.MaxValue
        If _Network Is Nothing Then Return New Object() {System.Windows.Data.Binding.DoNothing}
        If _Network.DTMinType = PinchII.Model.DTMinType.GlobalContribution Then
            Return New Object() {System.Windows.Data.Binding.DoNothing}
        ElseIf _Exchanger Is Nothing Then
            Return New Object() {System.Windows.Data.Binding.DoNothing}
        ElseIf _Unit Is Nothing Then
            Return New Object() {System.Windows.Data.Binding.DoNothing}
        End If

        stream = _Network.FindIUnitHotStream(_Exchanger)
        If stream Is Nothing Then Return New Object() {System.Windows.Data.Binding.DoNothing}
        ' The number is paired with the unit from the last Convert; for example, entering 5 gives
        ' a DeltaTemperature of 5 in that unit.
        stream.DTMin = New Units.DeltaTemperature(_dt, _Unit)
        Return New Object() {value}

    End Function

#End Region

End Class
End Namespace
