' Drives a checkbox that shows whether an exchanger stays off the targeting tool's ignore list.
' Convert returns True when the id is not ignored, and ConvertBack adds or removes the id to match
' the checkbox. ConvertBack uses the tool and id that the latest Convert stored in fields, so
' Convert must run first. One instance shared by several bindings acts on the exchanger converted
' last.
Imports System.Windows.Data
Imports System.Globalization
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
    Public Class RemainingSelectionConverter
        Implements System.Windows.Data.IMultiValueConverter
        Private _TargetingTool As TargetingTool = Nothing
        Private _ExchangerId As Guid = Guid.Empty

        Public Function Convert(values() As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            Dim remainingOnly As Boolean = False
            ' The fields are reset so that a call missing values cannot reuse the previous
            ' exchanger.
            _TargetingTool = Nothing
            _ExchangerId = Guid.Empty

            For Each value In values
                If TypeOf (value) Is TargetingTool Then
                    _TargetingTool = CType(value, TargetingTool)
                ElseIf TypeOf (value) Is Guid Then
                    _ExchangerId = CType(value, Guid)
                ElseIf TypeOf (value) Is Boolean Then
                    remainingOnly = CType(value, Boolean)
                End If
            Next

            ' Without both a tool and an id, the checkbox shows unchecked.
            If _TargetingTool Is Nothing OrElse _ExchangerId = Guid.Empty Then Return False

            Return Not _TargetingTool.IgnoreList.Contains(_ExchangerId)
        End Function

        Public Function ConvertBack(value As Object, targetTypes() As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            Dim checkbox As Boolean = CBool(value)

            ' Without a tool, the list is left unchanged.
            If _TargetingTool Is Nothing Then Return New Object() {checkbox, _ExchangerId, Nothing}

            ' The Contains checks keep the list free of duplicates; for example, ticking the box
            ' for an ignored id removes it, so the next Convert returns True.
            If checkbox Then
                If _TargetingTool.IgnoreList.Contains(_ExchangerId) Then
                    _TargetingTool.IgnoreList.Remove(_ExchangerId)
                End If
            Else
                If Not _TargetingTool.IgnoreList.Contains(_ExchangerId) Then
                    _TargetingTool.IgnoreList.Add(_ExchangerId)
                End If
            End If
            ' Nothing is written to the sources; the change takes effect only through the mutated
            ' ignore list.
            Return Nothing
        End Function
    End Class
End Namespace
