' Gives the drawn width of a stream node from the current adding tool and the node's connector. No
' tool gives 1.0. A Split tool that can add an item gives 10.0. With any other tool, a connector
' that the network reports as a splitting point gives 10.0 and another connector gives 2.0. If the
' connector or network is missing, the width is 4.0.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam
Imports System.Windows
Imports System.Windows.Data
Imports System.Globalization

Namespace HeatExchange.PinchII.NetworkForm
    Public Class StreamNodeWidthConverter
        Implements IMultiValueConverter

        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
            Dim toolAdd As AddingTool = Nothing
            Dim network As ADesignNetwork = Nothing
            Dim connector As StreamConnector = Nothing

            ' Values are matched by runtime type, so their order in the binding does not matter.
            For Each newValue As Object In values
                If TypeOf newValue Is AddingTool Then
                    toolAdd = newValue
                ElseIf TypeOf newValue Is ADesignNetwork Then
                    network = newValue
                ElseIf TypeOf newValue Is StreamConnector Then
                    connector = newValue
                End If
            Next

            If toolAdd Is Nothing Then
                Return 1.0
            ElseIf toolAdd.ItemType = AdditionType.Split And toolAdd.CanAddItem Then
                Return 10.0
            Else
                If connector Is Nothing OrElse network Is Nothing Then
                    Return 4.0
                ElseIf network.IsSplittingPoint(connector.GUID) Then
                    Return 10.0
                Else
                    Return 2.0
                End If
            End If
        End Function

        ''' <summary>
        ''' One-way only; ConvertBack returns Nothing.
        ''' </summary>
        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            Return Nothing
        End Function
    End Class
End Namespace
