' Shows the StreamName of the INTUEquipment wrapped by an EquipmentExchanger. It shows "n/a" when
' the value is not an EquipmentExchanger, including Nothing, or when its Equipment is not an
' INTUEquipment. The conversion is one-way through AOneWayConverter.
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger.NTU

Namespace BaseFramework.WpfBinding.Converter
''' <summary>
''' Class to identify the correct modulename.
''' </summary>
''' <remarks></remarks>
Public Class DivisionStreamNameConverter
    Inherits AOneWayConverter
#Region " Methods "
    Public Overrides Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object
        If (TypeOf (value) IsNot EquipmentExchanger) Then Return "n/a"
        Dim eqe As EquipmentExchanger = value
        If (TypeOf (eqe.Equipment) IsNot INTUEquipment) Then Return "n/a"
        Return CType(eqe.Equipment, INTUEquipment).StreamName
    End Function
#End Region
End Class
End Namespace
