' Checks the language resource lookup: a numbered string reads the same text in English and
' French, replacements are added in parentheses after the text, and named strings or keys give
' their number's text, their own name, or Nothing when unknown.
Imports GalviNor.Integration.LanguageResources

Public Class LanguageResourcesTests

    <Fact>
    Public Sub GetStringReadsEachLanguage()
        Assert.Equal("STR_606", ResourcesUtil.GetString(606, LanguageSelection.English))
        Assert.Equal("STR_606", ResourcesUtil.GetString(606, LanguageSelection.Francais))
        Assert.Null(ResourcesUtil.GetString(102030, LanguageSelection.English))
    End Sub

    <Fact>
    Public Sub GetStringFormatsItsReplacements()
        Assert.Equal("STR_13353 (Stream 1)", ResourcesUtil.GetString(13353, "Stream 1"))
    End Sub

    <Fact>
    Public Sub NamedStringsReadTheirNumberOrTheKeyOfTheirName()
        Assert.Equal("STR_4100", ResourcesUtil.GetString(ResourcesString.TOUT, LanguageSelection.English))
        ' Unlike TOUT, NEW_DOTS reads back its own name rather than a STR_ number, so not every
        ' named string maps to a number.
        Assert.Equal("NEW_DOTS", ResourcesUtil.GetString(ResourcesString.NEW_DOTS, LanguageSelection.Francais))
        Assert.Equal("STR_13333", ResourcesUtil.HotUtility)
        Assert.Equal("TableHeaderDuty", ResourcesUtil.Inst("TableHeaderDuty"))
        Assert.Equal("ShowLoad", ResourcesUtil.AllTranslations.ShowLoad)
        Assert.Null(ResourcesUtil.Inst("NoSuchKey"))
    End Sub

End Class
