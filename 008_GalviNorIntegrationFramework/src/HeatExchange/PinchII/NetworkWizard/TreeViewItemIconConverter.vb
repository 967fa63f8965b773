' Chooses the tree item icon for a Model.ANetwork binding. A locked network gets the lock image,
' an unlocked one gets the unlock image, and anything that is not an ANetwork gets an empty
' BitmapImage. Only one-way conversion is supported.
Imports System.Globalization
Imports System.Windows.Data
Imports System.Windows.Media.Imaging
Imports System.Xml.Serialization
Namespace HeatExchange.PinchII.NetworkWizard
    <XmlType("TreeViewItemIconConverterWizard")> _
    Public Class TreeViewItemIconConverter
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            ' TryCast yields Nothing for null or any other type instead of throwing, which the
            ' first branch handles.
            Dim network As Model.ANetwork = TryCast(value, Model.ANetwork)

            If network Is Nothing Then
                Return New BitmapImage()
            ElseIf network.IsLocked Then
                Return New BitmapImage(New Uri("../../../../Images/Icons/lock 16x16px.png", UriKind.Relative))
            Else
                Return New BitmapImage(New Uri("../../../../Images/Icons/unlock_16x16px.png", UriKind.Relative))
            End If
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotSupportedException()
        End Function
    End Class
End Namespace
