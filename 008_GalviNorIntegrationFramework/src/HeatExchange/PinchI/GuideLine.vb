Namespace HeatExchange.PinchI
    ''' <summary>
    ''' Handles the different orientation options, enanbled through the Pinch GUI.
    ''' </summary>
    Public Module GuideLine
        Private Const STR_HORIZONTAL As Int32 = 7033
        Private Const STR_VERTICAL As Int32 = 7032
        Private Const STR_DISABLED As Int32 = 7034

        ''' <summary>
        ''' Gives the used orientation as a string, to enable consulting it directly within the GUI, as well
        ''' as saving the current state of the user's session.
        ''' </summary>
        Public Function GuideLineOrientationToString(ByVal Value As GuideLineOrientation) As String
            Select Case Value
                Case GuideLineOrientation.Horizontal
                    Return LanguageResources.ResourcesUtil.GetString(STR_HORIZONTAL, LanguageResources.LanguageSelection.Current)
                Case GuideLineOrientation.Vertical
                    Return LanguageResources.ResourcesUtil.GetString(STR_VERTICAL, LanguageResources.LanguageSelection.Current)
                Case GuideLineOrientation.Disabled
                    Return LanguageResources.ResourcesUtil.GetString(STR_DISABLED, LanguageResources.LanguageSelection.Current)
            End Select

            ' Reached only for an integer outside the enum, e.g. CType(5, GuideLineOrientation).
            Return ""
        End Function

        Public Function ParseGuideLineOrientation(ByVal Value As String) As GuideLineOrientation
            ' Matching uses the current language's text, so text saved in another language matches
            ' no case. The function then ends without a Return and yields Disabled, the enum
            ' default 0.
            Select Case Value
                Case GuideLineOrientationToString(GuideLineOrientation.Horizontal)
                    Return GuideLineOrientation.Horizontal
                Case GuideLineOrientationToString(GuideLineOrientation.Vertical)
                    Return GuideLineOrientation.Vertical
                Case GuideLineOrientationToString(GuideLineOrientation.Disabled)
                    Return GuideLineOrientation.Disabled
            End Select
        End Function

        ''' <summary>
        ''' XML serialization uses this type name, not the enum's own.
        ''' </summary>
        <System.Xml.Serialization.XmlType("GuideLineOrientationPinch1")> _
        Public Enum GuideLineOrientation
            ''' <summary>
            ''' Disabled must stay first: as value 0 it is what an unmatched parse returns.
            ''' </summary>
            Disabled
            Vertical
            Horizontal
        End Enum
    End Module
End Namespace
