' Decides whether a wizard element that depends on the analysis type is visible. It is shown only
' for a targeting-only analysis that has no initial network for retrofit options. In every other
' case it stays collapsed.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model.AnalysisTypeUtil
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Namespace HeatExchange.PinchII.NetworkWizard
    Public Class AnalysisBasedOnVisibilityConverter
        Implements IMultiValueConverter

        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert

            Dim networkCreator As Model.NetworkCreator = Nothing
            ' Bound values arrive in any order; only a NetworkCreator is kept, and if several are
            ' bound, the last one wins.
            For Each value In values
                If TypeOf value Is HeatExchange.PinchII.Model.NetworkCreator Then networkCreator = value
            Next

            ' Until a NetworkCreator is bound, the element stays collapsed.
            If networkCreator Is Nothing Then Return Visibility.Collapsed

            Select Case networkCreator.AnalysisType
                Case AnalysisType.Design
                    Return Visibility.Collapsed
                ' Visible only when InitialNetworkForRetrofitOptions is Nothing.
                Case AnalysisType.TargetingOnly
                    If networkCreator.InitialNetworkForRetrofitOptions IsNot Nothing Then
                        Return Visibility.Collapsed
                    Else
                        Return Visibility.Visible
                    End If
                ' Any other analysis type, like Design, collapses the element.
                Case Else
                    Return Visibility.Collapsed
            End Select
        End Function

        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Throw New NotSupportedException()
        End Function

    End Class
End Namespace
