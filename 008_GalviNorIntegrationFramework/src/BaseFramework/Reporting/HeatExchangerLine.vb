' Holds one heat-exchanger report row: the exchanger name and duty, then a hot-side and a
' cold-side group of stream strings, each group with its own process-data flag.
Namespace BaseFramework.Reporting
Public Structure HeatExchangerLine

    Dim ExchangerName As String
    Dim Duty As String

    ''' <summary>
    ''' The hot group and the cold group below have the same five fields in the same order.
    ''' </summary>
    Dim HotStream As String
    Dim HotTin As String
    Dim HotTout As String
    Dim HotDTMin As String
    Dim IsHotProcessData As Boolean

    Dim ColdStream As String
    Dim ColdTin As String
    Dim ColdTout As String
    Dim ColdDTMin As String
    Dim IsColdProcessData As Boolean

    Public Sub New(ByVal ExchangerName As String, ByVal Duty As String, _
                   ByVal HotStream As String, ByVal HotTin As String, ByVal HotTout As String, ByVal HotDTmin As String, ByVal IsHotProcessData As Boolean,
                   ByVal ColdStream As String, ByVal ColdTin As String, ByVal ColdTout As String, ByVal ColdDTmin As String, ByVal IsColdProcessData As Boolean)

        ' Me. is required because each parameter hides the field of the same name. VB ignores
        ' case, so HotDTmin and ColdDTmin bind to HotDTMin and ColdDTMin.
        Me.ExchangerName = ExchangerName
        Me.Duty = Duty
        Me.HotStream = HotStream
        Me.HotTin = HotTin
        Me.HotTout = HotTout
        Me.HotDTMin = HotDTmin
        Me.IsHotProcessData = IsHotProcessData
        Me.ColdStream = ColdStream
        Me.ColdTin = ColdTin
        Me.ColdTout = ColdTout
        Me.ColdDTMin = ColdDTmin
        Me.IsColdProcessData = IsColdProcessData

    End Sub


End Structure
End Namespace
