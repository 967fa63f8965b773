' Produces an enabled flag for a stream group: False when its Segments count exceeds one, True
' otherwise.
Imports System.Globalization
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm

    ''' <summary>
    ''' IF streamGroup.Segments.count > 1 then false else true
    ''' </summary>
    Public Class MCpIsEnabledConverter
        Implements IMultiValueConverter

        Public Function Convert(values() As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            Dim currentGroup As StreamGroup = Nothing

            ' Only the last StreamGroup among the bound values is used; other values are ignored.
            For Each value In values
                If TypeOf value Is StreamGroup Then
                    currentGroup = value
                End If
            Next

            ' A missing group or a null Segments list counts as enabled, so the control stays
            ' usable rather than failing; for example, one segment gives True and two give False.
            If currentGroup Is Nothing Then Return True
            If currentGroup.Segments Is Nothing Then Return True
            If currentGroup.Segments.Count > 1 Then Return False
            Return True
        End Function

        Public Function ConvertBack(value As Object, targetTypes() As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            Return Nothing
        End Function

    End Class

End Namespace
