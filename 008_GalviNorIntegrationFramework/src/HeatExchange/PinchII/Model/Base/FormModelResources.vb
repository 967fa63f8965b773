' Exposes the hot and cold stream labels as shared read-only properties, each looked up from the
' language resources by its integer id.
Imports GalviNor.Integration.LanguageResources

Namespace HeatExchange.PinchII.Model.Base

    ''' <summary>
    ''' Labels the network forms show, in the current language.
    ''' </summary>
    Public NotInheritable Class FormModelResources

        Private Const STR_HOT_STREAM As Integer = 966
        Private Const STR_COLD_STREAM As Integer = 967

        Public Shared ReadOnly Property GlobalHotStream As String
            Get
                ' The string is looked up again on every read and is not cached here.
                Return ResourcesUtil.GetString(STR_HOT_STREAM)
            End Get
        End Property

        Public Shared ReadOnly Property GlobalColdStream As String
            Get
                Return ResourcesUtil.GetString(STR_COLD_STREAM)
            End Get
        End Property

    End Class

End Namespace
