' Multi-binding converter that turns a measure and a unit into the measure's numeric value in that
' unit. The bound values can come in any order. The last AMeasure and the last AUnit among them
' are used and other items are ignored. The result is Nothing unless both were found, and only the
' forward direction is supported.
#Region " Imports "

Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Markup
Imports System.Globalization
Imports GalviNor.Units

#End Region

Namespace BaseFramework.WpfBinding.Converter

    Public Class DecimalMeasureMultiConverter
        Implements IMultiValueConverter

#Region " Constructor "

        Public Sub New()
            MyBase.New()
        End Sub

#End Region

#Region " Methods "

        Public Overridable Function Convert(ByVal values As Object(),
                                             ByVal targetType As Type,
                                             ByVal parameter As Object,
                                             ByVal culture As CultureInfo) As Object Implements IMultiValueConverter.Convert

            Dim objMeasure As AMeasure = Nothing
            Dim objUnit As AUnit = Nothing

            If values IsNot Nothing Then
                If values.Count > 0 Then
                    If values(0) Is DependencyProperty.UnsetValue Then
                        objMeasure = Nothing
                    End If
                End If
            End If

            ' An unset binding value is neither type, so it is skipped; a later item of the same
            ' type replaces an earlier one.
            For Each objItem As Object In values

                If TypeOf objItem Is AMeasure Then
                    objMeasure = CType(objItem, AMeasure)
                ElseIf TypeOf objItem Is AUnit Then
                    objUnit = CType(objItem, AUnit)
                End If

            Next

            If objMeasure IsNot Nothing AndAlso objUnit IsNot Nothing Then
                ' Example: a measure bound first and a unit second, or the same pair in reverse
                ' order, give the same number.
                Return objMeasure.Value(objUnit)

            Else
                Return Nothing

            End If

        End Function

        Public Overridable Function ConvertBack(ByVal value As Object,
                                                 ByVal targetTypes() As Type,
                                                 ByVal parameter As Object,
                                                 ByVal culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack

            ' Always throws, so bindings that use this converter must be one-way.
            Throw New NotImplementedException

        End Function

#End Region

    End Class

End Namespace
