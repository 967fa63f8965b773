Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger

Namespace BaseFramework.WpfBinding.Converter
''' <summary>
''' Class to determine the opacity of the loop depending on the exchanger.
''' </summary>
''' <remarks></remarks>
Public Class LoopOpacityConverter
    Inherits AOneWayConverter
#Region " Methods "
    ''' <summary>
    ''' Double opacity: 1 for an equipment exchanger, 0 for any other value including Nothing.
    ''' </summary>
    Public Overrides Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object
        If (TypeOf (value) Is EquipmentExchanger) Then
            Return 1.0
        Else
            Return 0.0
        End If
    End Function
#End Region


End Class
End Namespace
