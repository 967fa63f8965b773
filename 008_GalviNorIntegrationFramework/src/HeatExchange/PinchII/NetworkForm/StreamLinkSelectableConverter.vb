Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
    ''' <summary>
    ''' Convertisseur utilise par la matrice afin de determiner si un lien peut etre selectionne par l'usager ou non.  Les
    ''' lignes qui n'ont pas ete connectees par l'usager ne peuvent etre selectionnees.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class StreamLinkSelectableConverter : Implements IValueConverter

        ''' <summary>
        ''' Trunk links are the only ones refused. Every other kind is selectable.
        ''' </summary>
        Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
            ' The bound value must be a TrunkBranchOrBypass, because the cast is unchecked.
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
