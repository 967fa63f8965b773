' Reports to a WPF multi-binding whether a network unit is in a targeting tool's base list. It
' scans the bound values for a TargetingTool and an IUnit, returns False when either is missing,
' and otherwise returns whether BaseList holds the unit's GUID.
Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm

    Public Class BaseSelectionConverter
        Implements IMultiValueConverter


        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
            Dim tmp As TargetingTool = Nothing
            Dim exchanger As IUnit = Nothing
            ' When several bound values share a type, the last one wins.
            For Each value As Object In values
                If TypeOf value Is TargetingTool Then
                    tmp = CType(value, TargetingTool)
                ElseIf TypeOf value Is IUnit Then
                    exchanger = CType(value, IUnit)
                End If
            Next
            If tmp Is Nothing Then Return False
            If exchanger Is Nothing Then Return False

            ' The unit is matched by its GUID, not by reference.
            Return tmp.BaseList.Contains(exchanger.GUID)
        End Function

        ''' <summary>
        ''' The binding is one-way, so nothing is written back.
        ''' </summary>
        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Return DependencyProperty.UnsetValue
        End Function
    End Class
End Namespace
