Imports System.ComponentModel

''' <summary>
''' A description read from the string tables by its key, in the current language, as
''' &lt;LocalizedDescription("Temperature", GetType(CILResources_Parameter))&gt;. The type names the
''' table the key belongs to; its keys are kept in the tables of the two languages.
''' </summary>
<AttributeUsage(AttributeTargets.All)>
Public Class LocalizedDescriptionAttribute
    Inherits DescriptionAttribute

    Private ReadOnly _Key As String

    Public Sub New(key As String, resourceType As Type)
        _Key = key
    End Sub

    Public Overrides ReadOnly Property Description As String
        Get
            Return GetStringByKey(_Key)
        End Get
    End Property

End Class

''' <summary>
''' The table of the result parameter names that the LocalizedDescription keys of the equipment
''' enums name.
''' </summary>
Public NotInheritable Class CILResources_Parameter

    Private Sub New()
    End Sub

End Class
