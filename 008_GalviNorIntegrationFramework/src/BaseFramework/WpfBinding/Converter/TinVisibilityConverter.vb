' Makes the bound element Visible only for a HeatRecoveryStream whose FirstExchangerIsMixed
' returns False. A value that is not such a stream, including Nothing, or a stream whose first
' exchanger is mixed, collapses it.
Imports GalviNor.Integration.Framework.HeatExchange.Stream

Namespace BaseFramework.WpfBinding.Converter
''' <summary>
''' Class to determine if the Exchanger should be shown or not.
''' </summary>
''' <remarks></remarks>
Public Class TinVisibilityConverter
    Inherits AOneWayConverter

#Region " Methods "
    Public Overrides Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object
        If (TypeOf (value) IsNot HeatRecoveryStream) Then Return Windows.Visibility.Collapsed
        Dim meHeatRecoveryStream As HeatRecoveryStream
        meHeatRecoveryStream = CType(value, HeatRecoveryStream)

        If (meHeatRecoveryStream.FirstExchangerIsMixed()) Then Return Windows.Visibility.Collapsed
        Return Windows.Visibility.Visible
    End Function
#End Region
End Class
End Namespace
