' Turns a bound Boolean into display text through BaseProposedCaseToString, falling back to an
' empty string for other values; as an AOneWayConverter subclass it overrides Convert only.
#Region " Imports "

Imports System.Globalization
Imports GalviNor.Integration.LanguageResources

#End Region

Namespace BaseFramework.WpfBinding.Converter

    Public Class BaseProposedToStringConverter
        Inherits AOneWayConverter

#Region " Methods "

        ''' <summary>
        ''' Anything that is not a Boolean, Nothing included, gives "".
        ''' </summary>
        Public Overrides Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object

            If Not TypeOf value Is Boolean Then
                Return ""
            Else
                ' The TypeOf check above makes this cast always succeed, so
                ' BaseProposedCaseToString only ever receives True or False.
                Return BaseProposedCaseToString(CType(value, Boolean))
            End If

        End Function

#End Region

    End Class

End Namespace
