' Turns an EnergyCost, HeatTransferCoefficient or HeatCapacityFlowRate into a scientific-notation
' string, each measured in one fixed unit. The conversion is one-way only.
Imports GalviNor.Units

Namespace HeatExchange.PinchII.NetworkForm
Public Class ScientificalNotationConverter
    Implements System.Windows.Data.IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object,
      culture As Globalization.CultureInfo) As Object _
             Implements System.Windows.Data.IValueConverter.Convert
        ' Any other type keeps -1, which is formatted as "-1.0e+00".
        Dim val As Decimal = -1
        If TypeOf (value) Is EnergyCost Then
            val = CType(value, EnergyCost).Value(EnergyCost.EnergyUnit.DollarPerGigaJoule)
        ElseIf TypeOf (value) Is HeatTransferCoefficient Then
            val = CType(value, HeatTransferCoefficient).Value(HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius)
        ElseIf TypeOf (value) Is HeatCapacityFlowRate Then
            val = CType(value, HeatCapacityFlowRate).Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
        Else
            Stop
        End If
        ' For example, 1234 becomes "1.2e+03". ToString here uses the current culture, not the
        ' culture argument.
        Return val.ToString("0.0e+00")
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object,
      culture As Globalization.CultureInfo) As Object _
             Implements System.Windows.Data.IValueConverter.ConvertBack

        ' Returning Nothing means edits made in the bound control are never converted back to a
        ' value.
        Return Nothing
    End Function
End Class
End Namespace
