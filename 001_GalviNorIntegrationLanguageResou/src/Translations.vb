''' <summary>
''' Texts read from the string tables by keys of their own names, for the network screens: by key
''' through the indexer (Path=[TableHeaderDuty]) or by name through the properties (Path=ShowLoad).
''' </summary>
Public Class Translations

    Default Public ReadOnly Property Item(key As String) As String
        Get
            Return GetStringByKey(key)
        End Get
    End Property

    Public ReadOnly Property btnHxTable As String
        Get
            Return Me("btnHxTable")
        End Get
    End Property

    Public ReadOnly Property NetworkComments As String
        Get
            Return Me("NetworkComments")
        End Get
    End Property

    Public ReadOnly Property btnSettings As String
        Get
            Return Me("btnSettings")
        End Get
    End Property

    Public ReadOnly Property ShowExchangerName As String
        Get
            Return Me("ShowExchangerName")
        End Get
    End Property

    Public ReadOnly Property ShowTemperature As String
        Get
            Return Me("ShowTemperature")
        End Get
    End Property

    Public ReadOnly Property ShowLoad As String
        Get
            Return Me("ShowLoad")
        End Get
    End Property

    Public ReadOnly Property ShowArea As String
        Get
            Return Me("ShowArea")
        End Get
    End Property

    Public ReadOnly Property ShowSplitRatio As String
        Get
            Return Me("ShowSplitRatio")
        End Get
    End Property

End Class
