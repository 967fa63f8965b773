Imports System.Windows.Markup
Imports GalviNor.Integration.LanguageResources

Namespace Presentation.MarkupExtension.Number

    ''' <summary>
    ''' XAML markup extension that gives the text of a language resource from its number, in the
    ''' current language: {Number:NumericResource ResourceId=4700}.
    ''' </summary>
    <MarkupExtensionReturnType(GetType(String))>
    Public Class NumericResource
        Inherits Global.System.Windows.Markup.MarkupExtension

        Public Property ResourceId As Integer

        Public Overrides Function ProvideValue(ByVal serviceProvider As IServiceProvider) As Object
            Return ResourcesUtil.GetString(ResourceId)
        End Function

    End Class

End Namespace
