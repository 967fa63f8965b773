' Decides whether an OK button is enabled from a multi-binding of up to three values: an error
' collection, a warning collection and a container Guid. The button is disabled when either
' collection holds an item whose Id equals that Guid, so warnings block it just as errors do.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Util.Collections

Namespace HeatExchange.PinchII.Editor

    Public Class OKButtonIsEnabledConverter
        Implements IMultiValueConverter

        Public Function Convert(ByVal values() As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
            ' With nothing bound there is nothing to check, so the button stays enabled.
            If values Is Nothing Then Return True
            If values.Count = 0 Then Return True

            Dim errors As CustomObservableCollection(Of ValidationItem) = Nothing
            Dim warnings As CustomObservableCollection(Of ValidationItem) = Nothing
            ' Stays Guid.Empty when the third value is absent or still unset, and then only items
            ' with an empty Id count.
            Dim containerId = Guid.Empty
            If values.Count > 0 Then
                ' TryCast leaves the collection Nothing when the bound value has another type, and
                ' that collection is then skipped.
                errors = TryCast(values(0), CustomObservableCollection(Of ValidationItem))
            End If
            If values.Count > 1 Then
                warnings = TryCast(values(1), CustomObservableCollection(Of ValidationItem))
            End If
            If values.Count > 2 Then

                If Not values(2) Is DependencyProperty.UnsetValue Then
                    containerId = CType(values(2), Guid)

                End If
            End If
            If errors IsNot Nothing Then
                If errors.Where(Function(validationItem) validationItem.Id = containerId).Count > 0 Then
                    Return False 'If the errors collection holds items of this container, disable the OK button
                End If
            End If

            If warnings IsNot Nothing Then
                If warnings.Where(Function(validationItem) validationItem.Id = containerId).Count > 0 Then
                    Return False
                End If
            End If
            Return True
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Return CType(DependencyProperty.UnsetValue, Object())
        End Function
    End Class

End Namespace
