' Turns a stream's trunk, branch or bypass kind into a Boolean: False for a trunk and True for
' every other kind. The value must be a boxed TrunkBranchOrBypass, because DirectCast does no
' conversion, and the converter is one-way only, so ConvertBack throws.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
    Public Class StreamLinkByPassConverter
        Implements IValueConverter

        Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
            Dim branchKind As TrunkBranchOrBypass = DirectCast(value, TrunkBranchOrBypass)

            If branchKind = TrunkBranchOrBypass.Trunk Then
                Return False
            Else
                Return True
            End If

        End Function

        Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New System.NotSupportedException()
        End Function
    End Class
End Namespace
