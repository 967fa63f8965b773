' Shows a panel only while no stream is bound. Any value that is not an AStream, including
' Nothing, gives Visible, and a stream gives Collapsed.
Imports GalviNor.Integration.Framework.HeatExchange.Stream

Namespace BaseFramework.WpfBinding.Converter
Public Class IsNothingPanelVisibilityConverter
    Inherits AOneWayConverter
#Region " Methods "
    Public Overrides Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object
        If (TypeOf (value) IsNot AStream) Then Return Windows.Visibility.Visible
        Return Windows.Visibility.Collapsed
    End Function
#End Region


End Class
End Namespace
