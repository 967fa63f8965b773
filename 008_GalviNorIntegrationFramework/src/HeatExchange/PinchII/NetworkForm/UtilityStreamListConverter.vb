' Lets a list control bound to a HeaterCoolerConstraint show that constraint's candidate utility
' streams; any other bound value yields no items.
Imports System
Imports System.Text
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Base

Namespace HeatExchange.PinchII.NetworkForm
Public Class UtilityStreamListConverter
    Implements System.Windows.Data.IValueConverter

    Public Function Convert(value As Object, targetType As Type, 
                              parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        Dim constraint As HeaterCoolerConstraint = Nothing

        ' Nothing or any other type gives Nothing, so the list shows no items.
        If Not (TypeOf value Is HeaterCoolerConstraint) Then
            Return Nothing
        End If

        constraint = CType(value, HeaterCoolerConstraint)
        ' Returns the constraint's own list instance. List(Of T) raises no change notifications,
        ' so streams added after binding appear only when the binding re-evaluates.
        Return constraint.UtilityStreams

    End Function

    Public Function ConvertBack(value As Object, targetType As Type, 
                                   parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Return New NotSupportedException()

    End Function 'ConvertBack 

End Class
End Namespace
