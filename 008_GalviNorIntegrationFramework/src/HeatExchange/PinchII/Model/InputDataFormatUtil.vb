' Converts between the InputDataFormat choices and their localized labels, taken from the language
' resources in the default language. Parsing compares the input against the same labels, so the
' two functions round-trip as long as the two resource strings differ.
Imports GalviNor.Integration.LanguageResources

Namespace HeatExchange.PinchII.Model
    <CLSCompliantAttribute(True)> _
    Public Module InputDataFormatUtil
        <CLSCompliantAttribute(True)> _
        Public Enum InputDataFormat
            HeatExchangers
            StreamsOnly
        End Enum

        Public Function InputDataFormatToString(ByVal value As InputDataFormat) As String
            Select Case value
                Case InputDataFormatUtil.InputDataFormat.HeatExchangers
                    Return ResourcesUtil.GetString(13005, LanguageSelection.Default)
                Case InputDataFormatUtil.InputDataFormat.StreamsOnly
                    Return ResourcesUtil.GetString(13006, LanguageSelection.Default)
            End Select
            ' Reached only for a value outside the two members, such as an integer cast to the
            ' enum.
            Return ""
        End Function

        Public Function ParseInputDataFormat(ByVal value As String) As InputDataFormat
            Select Case value
                Case InputDataFormatToString(InputDataFormatUtil.InputDataFormat.HeatExchangers)
                    Return InputDataFormat.HeatExchangers
                Case InputDataFormatToString(InputDataFormatUtil.InputDataFormat.StreamsOnly)
                    Return InputDataFormat.StreamsOnly
                ' Text matching neither label falls back to HeatExchangers. If both labels were
                ' equal, StreamsOnly could never be returned.
                Case Else
                    Return InputDataFormat.HeatExchangers
            End Select
        End Function
    End Module

End Namespace
