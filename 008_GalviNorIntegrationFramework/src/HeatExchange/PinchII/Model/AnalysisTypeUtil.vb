' Maps the two analysis types to localized display strings looked up by resource id, and parses
' those strings back. Parsing compares against the same lookups, so a round trip works only while
' the two resource strings differ from each other.
Imports GalviNor.Integration.LanguageResources
Namespace HeatExchange.PinchII.Model
    ''' <summary>
    ''' Enumeration used to specify the analysis type (targeting only, design)
    ''' </summary>
    <CLSCompliant(True)>
    Public Module AnalysisTypeUtil
        Public Enum AnalysisType
            TargetingOnly
            Design
        End Enum

        Public Function NetworkModeToString(ByVal Value As AnalysisType) As String
            Select Case Value
                Case AnalysisType.Design
                    Return ResourcesUtil.GetString(13002)
                Case AnalysisType.TargetingOnly
                    Return ResourcesUtil.GetString(13003)
            End Select
            ' Reached only for a value outside the enum, such as CType(5, AnalysisType).
            Return ""
        End Function

        Public Function ParseNetworkMode(ByVal Value As String) As AnalysisType
            Select Case Value
                Case NetworkModeToString(AnalysisType.Design)
                    Return AnalysisType.Design
                Case NetworkModeToString(AnalysisType.TargetingOnly)
                    Return AnalysisType.TargetingOnly
            End Select
            ' Any text that matches neither localized string falls back to Design.
            Return AnalysisType.Design
        End Function
    End Module
End Namespace
