' Field strings of one CSV line, plus the raw line text they were split from.
Namespace IO
Public Class CsvRow
    Inherits List(Of String)

    Private m_LineText As String
    Public Property LineText() As String
        Get
            Return m_LineText
        End Get
        Set(ByVal value As String)
            m_LineText = Value
        End Set
    End Property
End Class
End Namespace
