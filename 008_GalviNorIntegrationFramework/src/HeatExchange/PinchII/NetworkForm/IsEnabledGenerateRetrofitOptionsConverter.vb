' Combines the values of a multi-binding into one Boolean. The result is True only when a
' NetworkCreator and an ANetwork are both present, the creator's RetrofitChanges is not None, and
' the network is locked. The binding is one-way, and converting back throws.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports System.Windows.Data
Imports System.Globalization

Namespace HeatExchange.PinchII.NetworkForm
Public Class IsEnabledGenerateRetrofitOptionsConverter
    Implements IMultiValueConverter
    Public Function Convert(values As Object(), targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        Dim Creator As NetworkCreator = Nothing
        Dim Network As ANetwork = Nothing
        ' Values are matched by type, not position, so binding order does not matter; if a type
        ' appears twice, the later value wins.
        For Each Value As Object In values
            If TypeOf (Value) Is NetworkCreator Then
                Creator = Value
            ElseIf TypeOf (Value) Is ANetwork Then
                Network = Value
            End If
        Next
        If Creator Is Nothing OrElse Network Is Nothing Then
            Return False
        ElseIf Creator.RetrofitChanges = RetrofitChanges.None Then
            Return False
        ElseIf Not Network.IsLocked Then
            Return False
        Else
            Return True
        End If
    End Function
    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function
End Class
End Namespace
