' Lets a text box edit the network's general-information comments through a two-way multi-binding.
' Convert reads the comments from the network in the second bound value and caches that network,
' and ConvertBack writes the edited text into it. Fewer than two values, or a second value that is
' not a network, shows an empty string.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
    Public Class GeneralInformationCommentConverter
        Implements IMultiValueConverter

        Private _Network As ANetwork

        Public Function Convert(ByVal values() As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
            If values.Count < 2 Then Return String.Empty

            _Network = TryCast(values(1), ANetwork)
            If _Network Is Nothing Then Return String.Empty

            Return _Network.GeneralInformationComments
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            If value Is Nothing Or _Network Is Nothing Then Return New Object() {Binding.DoNothing, Binding.DoNothing}

            ' The edit goes to whichever network the last Convert call cached, so Convert must
            ' have run first; returning Binding.DoNothing for both sources keeps the binding
            ' itself from writing anything back.
            _Network.GeneralInformationComments = CType(value, String)

            Dim temp(1) As Object
            temp(0) = Binding.DoNothing
            temp(1) = Binding.DoNothing
            Return temp
        End Function
    End Class
End Namespace
