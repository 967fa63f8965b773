' Turns a multi-binding into a WPF Visibility by scanning the bound values for a
' Model.NetworkCreator and checking its AnalysisType. Only the Design analysis type makes the
' target visible. TargetingOnly, any other type, or no creator at all collapses it. The conversion
' runs one way only.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model.AnalysisTypeUtil
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports System.Xml.Serialization
Namespace HeatExchange.PinchII.NetworkWizard
    <XmlType("OptimizationModeVisibilityConverterWizard")> _
    Public Class OptimizationModeVisibilityConverter
        Implements IMultiValueConverter

        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert

            Dim networkCreator As Model.NetworkCreator = Nothing
            ' If more than one bound value is a NetworkCreator, the last one in the array wins,
            ' and all other values are ignored.
            For Each value In values
                If TypeOf value Is HeatExchange.PinchII.Model.NetworkCreator Then networkCreator = value
            Next

            If networkCreator Is Nothing Then Return Visibility.Collapsed

            Select Case networkCreator.AnalysisType
                Case AnalysisType.Design
                    Return Visibility.Visible
                Case AnalysisType.TargetingOnly
                    Return Visibility.Collapsed
                Case Else
                    Return Visibility.Collapsed
            End Select
        End Function

        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            ' Converting back is not supported, so any binding using this converter must be
            ' one-way.
            Throw New NotSupportedException()
        End Function
    End Class
End Namespace
