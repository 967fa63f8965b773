' Enables a cell of the match-constraint matrix unless its item pairs two utility streams. Values
' that are not a MatchConstraintItem also give False, and every other pairing gives True.
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
    Public Class MatrixCellItemIsEnabledConverter
        Implements IValueConverter

        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
            Dim constraintItem As MatchConstraintItem = TryCast(value, MatchConstraintItem)
            If constraintItem Is Nothing Then Return False
            ' Both sides must be UtilityStream for the cell to be disabled, so a utility matched
            ' with any other stream stays enabled.
            If TypeOf (constraintItem.ColdStream) Is UtilityStream And TypeOf (constraintItem.HotStream) Is UtilityStream Then Return False

            Return True
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
            Return System.Windows.DependencyProperty.UnsetValue
        End Function
    End Class
End Namespace
