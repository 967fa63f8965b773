' Lets a text box edit the network comments through a two-way multi-binding. Convert reads
' NetworkComments from the network in the second bound value and caches that network, and
' ConvertBack writes the edited text to it, so ConvertBack relies on an earlier Convert call.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
    Public Class NetworkCommentConverter
        Implements IMultiValueConverter

        Private _Network As ANetwork

        Public Function Convert(ByVal values() As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
            If values.Count < 2 Then Return String.Empty

            _Network = TryCast(values(1), ANetwork)
            If _Network Is Nothing Then Return String.Empty

            Return _Network.NetworkComments
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            ' With no text or no cached network this returns Nothing instead of an array;
            ' otherwise both sources receive Binding.DoNothing.
            If value Is Nothing Or _Network Is Nothing Then Return Nothing

            _Network.NetworkComments = CType(value, String)

            Dim temp(1) As Object
            temp(0) = Binding.DoNothing
            temp(1) = Binding.DoNothing
            Return temp
        End Function
    End Class
End Namespace
