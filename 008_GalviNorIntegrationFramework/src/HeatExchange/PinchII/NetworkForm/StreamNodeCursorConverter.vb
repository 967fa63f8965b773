' Picks the cursor shown over a stream node while an item is being added. The bound values are
' sorted by runtime type. The arrow is returned unless the Boolean flag is True. Then the Split
' addition type gets Cross-Split and every other type gets Cross-Unavailable, both through the
' shared cursor cache in StreamLinkCursorConverter.LoadCursor.
Imports System.Globalization
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Input
Imports System.IO
Namespace HeatExchange.PinchII.NetworkForm
    Public Class StreamNodeCursorConverter
        Implements IMultiValueConverter

        Public Function Convert(values() As Object, targetType As Type,
                                                                parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
            Dim bolEby_ResizingPoint As Boolean
            Dim addType As AdditionType
            ' Set from the bound values but not read when the cursor is chosen.
            Dim network As ANetwork = Nothing


            For Each newValue As Object In values

                If TypeOf newValue Is Boolean Then
                    bolEby_ResizingPoint = newValue
                ElseIf TypeOf newValue Is AdditionType Then
                    addType = newValue
                ElseIf TypeOf newValue Is ANetwork Then
                    network = newValue
                End If
            Next

            ' A missing Boolean leaves the flag False, so the arrow is shown.
            If Not bolEby_ResizingPoint Then
                Return Cursors.Arrow
            Else

                Dim fileName As Uri
                If addType = AdditionType.Split And bolEby_ResizingPoint Then
                    'CustomCursor
                    fileName = New Uri("pack://application:,,,/GalviNor.Integration.Framework;component/" & "Cursors/Cross-Split.cur")
                Else
                    'CustomCursor
                    fileName = New Uri("pack://application:,,,/GalviNor.Integration.Framework;component/" & "Cursors/Cross-Unavailable.cur")
                End If


                ' A Cursor is built from the embedded .cur resource once and then reused.
                Return StreamLinkCursorConverter.LoadCursor(fileName)
            End If

        End Function



        ''' <summary>
        ''' One-way only; ConvertBack returns Nothing.
        ''' </summary>
        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            Return Nothing
        End Function
    End Class
End Namespace
