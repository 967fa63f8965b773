' Defines the guide line orientations and converts them to and from display names fetched from the
' language resources for the currently selected language.
Namespace HeatExchange.PinchII.Model
    Public Module GuideLine
        Public Enum GuideLineOrientation
            Disabled = 0
            Vertical = 1
            Horizontal = 2
        End Enum

        ''' <summary>
        ''' Resource identifiers passed to ResourcesUtil.GetString for each orientation's display
        ''' name.
        ''' </summary>
        Private Const STR_HORIZONTAL As Integer = 7033
        Private Const STR_VERTICAL As Integer = 7032
        Private Const STR_DISABLED As Integer = 7034

        Public Function GuideLineOrientationToString(ByVal value As GuideLineOrientation) As String
            Select Case value
                Case GuideLineOrientation.Horizontal
                    Return LanguageResources.ResourcesUtil.GetString(STR_HORIZONTAL, LanguageResources.LanguageSelection.Selected)
                Case GuideLineOrientation.Vertical
                    Return LanguageResources.ResourcesUtil.GetString(STR_VERTICAL, LanguageResources.LanguageSelection.Selected)
                Case GuideLineOrientation.Disabled
                    Return LanguageResources.ResourcesUtil.GetString(STR_DISABLED, LanguageResources.LanguageSelection.Selected)
                Case Else
                    ' Values outside the enum map to an empty string.
                    Return ""
            End Select
        End Function

        ''' <summary>
        ''' Compares the text against names for the currently selected language, so a name from
        ''' another language does not match. Unmatched text leaves the function without a Return,
        ''' which yields the default enum value 0, Disabled.
        ''' </summary>
        Public Function ParseGuideLineOrientation(ByVal value As String) As GuideLineOrientation
            Select Case value
                Case GuideLineOrientationToString(GuideLineOrientation.Horizontal)
                    Return GuideLineOrientation.Horizontal
                Case GuideLineOrientationToString(GuideLineOrientation.Vertical)
                    Return GuideLineOrientation.Vertical
                Case GuideLineOrientationToString(GuideLineOrientation.Disabled)
                    Return GuideLineOrientation.Disabled
                Case Else
            End Select
        End Function
    End Module
End Namespace
