' Makes the bound element Visible only for an EquipmentExchanger. Any other value, including
' Nothing, collapses it.
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger

Namespace BaseFramework.WpfBinding.Converter
''' <summary>
''' Class to determine grid Visibility
''' </summary>
''' <remarks></remarks>
Public Class TMaxVisibilityConverter
    Inherits AOneWayConverter
#Region " Methods "
    Public Overrides Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object
        If (TypeOf (value) Is EquipmentExchanger) Then Return Windows.Visibility.Visible
        Return Windows.Visibility.Collapsed
    End Function

#End Region
End Class
End Namespace
