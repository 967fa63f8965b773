' Produces display text for a binding, wrapped in Prefix and Suffix. A String parameter is
' returned as it stands, and an Integer parameter above zero is a message code looked up in the
' language resources. A bound Integer value is looked up the same way and a bound String is used
' as is; either one replaces the parameter's text. Translation False forces English lookups.
Imports System.Windows.Data
Imports System.Globalization
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util

Namespace BaseFramework.WpfBinding.Converter

    Public Class StringConverter
        Implements IValueConverter

#Region " Properties "

        Public Property Prefix As String = ""

        Public Property Suffix As String = ""

        Public Property Translation As Boolean = True

#End Region

        Public Overridable Function Convert(ByVal value As Object,
                                                        ByVal targetType As Type,
                                                        ByVal parameter As Object,
                                                        ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert

            Dim strResult As String = ""

            Dim intMessageCode As Integer = 0

            If parameter IsNot Nothing Then
                If TypeOf parameter Is String Then
                    ' The value is not read at all in this case.
                    Return Prefix & parameter & Suffix
                ElseIf TypeOf parameter Is Integer Then
                    intMessageCode = CType(parameter, Integer)
                End If
            End If

            ' Codes of zero or less are not looked up and leave the text empty.
            If IsNullOrEmptyString(strResult) And intMessageCode > 0 Then
                If Not Translation Then
                    strResult = ResourcesUtil.GetString(intMessageCode, LanguageSelection.English)
                Else
                    strResult = ResourcesUtil.GetString(intMessageCode, LanguageSelection.Current)
                End If
            End If

            ' Example: parameter 5 with a Nothing value gives Prefix, the resource text for code
            ' 5, then Suffix.
            If value Is Nothing Then
                Return Prefix & strResult & Suffix
            End If

            ' Other value types, such as a Double, keep the text from the parameter's code.
            If TypeOf value Is Integer Then
                If Not Translation Then
                    strResult = ResourcesUtil.GetString(CType(value, Integer), LanguageSelection.English)
                Else
                    strResult = ResourcesUtil.GetString(value)
                End If
            ElseIf TypeOf value Is String Then
                strResult = CType(value, String)

            End If

            Return Prefix & strResult & Suffix

        End Function

        Public Overridable Function ConvertBack(ByVal value As Object,
                                             ByVal targetTypes As Type,
                                             ByVal parameter As Object,
                                             ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            ' Edits are never written back to the source.
            Return Binding.DoNothing
        End Function

    End Class

End Namespace
