' Displays the combined individual DTMin contribution of one exchanger when the network uses
' individual contributions. Convert gathers the bound values, resolves the exchanger, adds the two
' contributions the network returns for it, and formats the sum in the bound delta-temperature
' unit through an inner MeasureMultiConverter. ConvertBack always returns Binding.DoNothing, so
' the shown value cannot be edited back into the network.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
Public Class IndividualDTConverter2
    Inherits Framework.BaseFramework.WpfBinding.Converter.AbstractMeasureConverter
    Implements System.Windows.Data.IMultiValueConverter

    Protected _MeasureConverter As New Framework.BaseFramework.WpfBinding.Converter.MeasureMultiConverter()

    Protected _Network As ANetwork = Nothing
    Protected _ExchangerID As Guid = Guid.Empty
    Protected _Exchanger As IUnit = Nothing
    Protected _Unit As GalviNor.Units.DeltaTemperature.Unit = Nothing

#Region " Functions "

    Public Function Convert(ByVal values() As Object,
                               ByVal targetType As System.Type,
                               ByVal parameter As Object,
                               ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert


        ' The exchanger ID and exchanger are cleared on every call, so a binding without them
        ' shows nothing instead of the previous row's exchanger. The network and unit still carry
        ' over from earlier calls.
        _ExchangerID = Guid.Empty
        _Exchanger = Nothing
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

        Dim ni As INetworkItem = Nothing

        If _Network Is Nothing Then Return ""
        If _Unit Is Nothing Then Return ""

        ' A found ID that maps to an IUnit overrides a directly bound IUnit.
        If _ExchangerID <> Guid.Empty Then
            _Network.NetworkItems.TryGetValue(_ExchangerID, ni)
            If TypeOf (ni) Is IUnit Then
                _Exchanger = DirectCast(ni, IUnit)
            End If
        End If
        If _Exchanger Is Nothing Then Return ""

        ' Any other DTMin mode shows an empty string.
        If _Network.DTMinType = DTMinType.IndividualContribution Then
            ' Both contributions, for True and for False, are read in Celsius, added, and wrapped
            ' as a Celsius delta. For example, 4 plus 6 gives a difference of 10 °C, which the
            ' inner converter then shows in the bound unit.
            Dim _measure As GalviNor.Units.DeltaTemperature = New GalviNor.Units.DeltaTemperature(_Network.GetIUnitDTMin(_Exchanger, True).Value(Units.DeltaTemperature.Unit.Celsius) + _Network.GetIUnitDTMin(_Exchanger, False).Value(Units.DeltaTemperature.Unit.Celsius), Units.DeltaTemperature.Unit.Celsius)

            ' The display settings are copied on every call so the inner converter matches this
            ' one.
            _MeasureConverter.DecimalPrecision = Me.DecimalPrecision
            _MeasureConverter.DisplayUnitSymbol = Me.DisplayUnitSymbol
            _MeasureConverter.EquipmentType = Me.EquipmentType
            _MeasureConverter.GetUnitFor = Me.GetUnitFor

            Return _MeasureConverter.Convert(New Object() {_measure, _Unit}, targetType, parameter, culture)
        Else
            Return ""
        End If


    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
        Dim _dt As Decimal
        Dim isError As Boolean = False
        ' Every path of ConvertBack returns Binding.DoNothing, so an edit never changes the
        ' network.
        If Not Decimal.TryParse(CStr(value), _dt) Then isError = True
        If _Network Is Nothing Then Return New Object() {System.Windows.Data.Binding.DoNothing}
        If _Exchanger Is Nothing Then Return New Object() {System.Windows.Data.Binding.DoNothing}
        If _Unit Is Nothing Then Return New Object() {System.Windows.Data.Binding.DoNothing}

        Return New Object() {System.Windows.Data.Binding.DoNothing}

    End Function

#End Region

End Class
End Namespace
