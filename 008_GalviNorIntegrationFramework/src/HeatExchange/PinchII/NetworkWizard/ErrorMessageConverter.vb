' Builds the wizard's error text from the bound NetworkCreator. It asks the creator's string
' indexer for the message about the Name property, then about InitialNetwork, and returns the
' first one that is not empty.
Imports System.Globalization
Imports System.Text
Imports System.Windows.Data

Namespace HeatExchange.PinchII.NetworkWizard
    Public Class ErrorMessageConverter
        Implements IMultiValueConverter

        ''' <summary>
        ''' These strings are passed as property names to NetworkCreator.Item and must match the
        ''' names it checks.
        ''' </summary>
        Private Const PROPERTY_NAME As String = "Name"
        Private Const PROPERTY_INITIAL_NETWORK As String = "InitialNetwork"


        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert

            Dim networkCreator As Model.NetworkCreator = Nothing

            For Each value In values
                If TypeOf value Is HeatExchange.PinchII.Model.NetworkCreator Then networkCreator = value
            Next

            ' With no creator the result is an empty string, but with no error it is Nothing; both
            ' read as "no message".
            If networkCreator Is Nothing Then Return ""

            Dim propertyMessage As String = ""
            propertyMessage = networkCreator.Item(PROPERTY_NAME)
            ' Name is checked first, so its message hides any InitialNetwork message until the
            ' name is valid. A Nothing from Item compares equal to "" in VB, so it is skipped.
            If propertyMessage <> "" Then
                Return propertyMessage
            End If

            propertyMessage = networkCreator.Item(PROPERTY_INITIAL_NETWORK)
            If propertyMessage <> "" Then
                Return propertyMessage
            End If

            Return Nothing
        End Function

        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Throw New NotSupportedException()
        End Function

    End Class
End Namespace
