' Maps a stream's trunk, branch or bypass kind to the visibility of a delete-branch control, which
' shows only for branches and bypasses.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
    Public Class DeleteBranchVisibilityConverter
        Implements IValueConverter

        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
            Dim branchKind As TrunkBranchOrBypass = Model.TrunkBranchOrBypass.Trunk

            ' Nothing, or any value that is not a boxed TrunkBranchOrBypass, collapses the
            ' control; the Trunk default set above is always overwritten before it is read.
            If TypeOf value Is TrunkBranchOrBypass Then
                branchKind = CType(value, TrunkBranchOrBypass)
            Else
                Return Visibility.Collapsed
            End If

            If branchKind = Model.TrunkBranchOrBypass.Branch Or branchKind = Model.TrunkBranchOrBypass.Bypass Then Return Visibility.Visible

            Return Visibility.Collapsed
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
            Return DependencyProperty.UnsetValue
        End Function
    End Class
End Namespace
