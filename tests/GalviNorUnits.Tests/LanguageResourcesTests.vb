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

End Class
