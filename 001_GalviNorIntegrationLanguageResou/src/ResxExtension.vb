Imports System.Windows.Markup

''' <summary>
''' Markup extension of the network screens, {language:Resx GUI:RessourcesGUI,6233}: the text of
''' the number in the string tables, in the current language. The first argument names the table
''' the screen was written for; the program keeps all its numbered texts in one set of tables.
''' </summary>
<MarkupExtensionReturnType(GetType(String))>
Public Class ResxExtension
    Inherits MarkupExtension

    Private ReadOnly _Id As Integer

    Public Sub New(table As String, id As Integer)
        _Id = id
    End Sub

    Public Overrides Function ProvideValue(serviceProvider As IServiceProvider) As Object
        Return GetString(_Id)
    End Function

End Class
