' Decides whether an exchanger node can be linked, using three bound values identified by type: an
' enabled flag, the selected addition type and the active diagram tool. The relinking tool always
' allows linking; otherwise linking needs the flag on and the process exchanger addition type.
Imports System.Globalization
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports Northwoods.GoXam.Tool

Namespace HeatExchange.PinchII.NetworkForm
    Public Class IsExchangerLinkableConverter
        Implements IMultiValueConverter

        ''' <summary>
        ''' Returns true for the relinking tool, or when enabled with AdditionType.ProcessExchanger
        ''' </summary>
        Public Function Convert(values() As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            Dim isEnabled As Boolean
            Dim selectedAdditionType As AdditionType
            Dim currentTool As DiagramTool = Nothing

            For Each value In values
                If TypeOf value Is Boolean Then
                    isEnabled = value
                ElseIf TypeOf value Is AdditionType Then
                    selectedAdditionType = value
                ElseIf TypeOf value Is DiagramTool Then
                    currentTool = value
                End If
            Next

            ' With no tool bound, nothing is linkable.
            If currentTool Is Nothing Then Return False
            ' The relinking tool is tested before isEnabled, so relinking keeps working while
            ' additions are switched off; swapping these lines would block it.
            If TypeOf currentTool Is CustomRelinkingTool Then Return True
            If Not isEnabled Then Return False
            If selectedAdditionType = AdditionType.ProcessExchanger Then Return True

            ' For example, enabled with AdditionType.Cooler gives False.
            Return False
        End Function

        Public Function ConvertBack(value As Object, targetTypes() As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            Return Nothing
        End Function

    End Class

End Namespace
