' Maps either a network or an analysis type to a visibility, so that only a non-design network or
' a targeting-only analysis collapses the target. Everything else, including Nothing and values of
' other types, stays visible.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model.AnalysisTypeUtil

Namespace HeatExchange.PinchII.NetworkForm
    Public Class UnitVisibilityConverter : Implements IValueConverter

#Region "Methods"

        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
            If TypeOf value Is ANetwork Then
                Dim network As ANetwork = TryCast(value, ANetwork)
                If network Is Nothing Then Return Visibility.Visible

                If TypeOf network Is ADesignNetwork Then Return Visibility.Visible
                Return Visibility.Collapsed
            End If
            If TypeOf value Is Model.AnalysisTypeUtil.AnalysisType Then
                ' Design shows the target and TargetingOnly collapses it, while any other analysis
                ' type falls through to Visible.
                Select Case value
                    Case Model.AnalysisTypeUtil.AnalysisType.Design
                        Return Visibility.Visible
                    Case Model.AnalysisTypeUtil.AnalysisType.TargetingOnly
                        Return Visibility.Collapsed
                End Select
            End If

            Return Visibility.Visible
        End Function
        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
            ' Binding.DoNothing leaves the source untouched if the binding ever writes back.
            Return Binding.DoNothing
        End Function

#End Region ''Methods

    End Class
End Namespace
