Partial Module ResourcesUtil
    ' The column titles of the design comparisons table, under the numbers its copy to clipboard
    ' reads for the same columns.
    Public ReadOnly Property NetworkName As String
        Get
            Return GetString(13007)
        End Get
    End Property

    Public ReadOnly Property CostOfUtility As String
        Get
            Return GetString(13332)
        End Get
    End Property

    Public ReadOnly Property HotUtility As String
        Get
            Return GetString(13333)
        End Get
    End Property

    Public ReadOnly Property ColdUtility As String
        Get
            Return GetString(13334)
        End Get
    End Property

    Public ReadOnly Property CrossPinchHeat As String
        Get
            Return GetString(13335)
        End Get
    End Property

    Public ReadOnly Property NumberOfNewHXs As String
        Get
            Return GetString(13336)
        End Get
    End Property

    Public ReadOnly Property NumberOfModifiedHXs As String
        Get
            Return GetString(13337)
        End Get
    End Property

    Public ReadOnly Property AdditionalAreaRequired As String
        Get
            Return GetString(13339)
        End Get
    End Property

    Public ReadOnly Property TotalAreaRequired As String
        Get
            Return GetString(13340)
        End Get
    End Property

    Public ReadOnly Property CapitalandInstallationCost As String
        Get
            Return GetString(13341)
        End Get
    End Property

    Public ReadOnly Property PaybackPeriod As String
        Get
            Return GetString(13011)
        End Get
    End Property

    Public ReadOnly Property TotalAnnualCost As String
        Get
            Return GetString(13342)
        End Get
    End Property

    ' Texts of the network screens that have no number: each reads the key of its own name.
    Public ReadOnly Property STR_CopyToClipBoard As String
        Get
            Return GetStringByKey("STR_CopyToClipBoard")
        End Get
    End Property

    Public ReadOnly Property STR_CopyToTheImage As String
        Get
            Return GetStringByKey("STR_CopyToTheImage")
        End Get
    End Property

    Public ReadOnly Property AddMissingUtilitiesToolbarLabel As String
        Get
            Return GetStringByKey("AddMissingUtilitiesToolbarLabel")
        End Get
    End Property

    Public ReadOnly Property AddMissingUtilitiesTooltip As String
        Get
            Return GetStringByKey("AddMissingUtilitiesTooltip")
        End Get
    End Property

    Private ReadOnly _Translations As New Translations

    ''' <summary>
    ''' The texts the network screens bind to by key, as [ProcessStream]
    ''' </summary>
    Public ReadOnly Property Inst As Translations
        Get
            Return _Translations
        End Get
    End Property

    ''' <summary>
    ''' The same texts, bound to by name, as btnSettings
    ''' </summary>
    Public ReadOnly Property AllTranslations As Translations
        Get
            Return _Translations
        End Get
    End Property

End Module
