Namespace HeatExchange.PinchII.Model

    ''' <summary>
    ''' The exchanger editor's unknowns under the names its calculator uses: the flags of
    ''' ExchangerEditorUknowns.
    ''' </summary>
    Public Enum ExchangerUknownsType As Short
        TinCold = ExchangerEditorUknowns.UnknownFlags.ColdTin
        ToutCold = ExchangerEditorUknowns.UnknownFlags.ColdTout
        TinHot = ExchangerEditorUknowns.UnknownFlags.HotTin
        ToutHot = ExchangerEditorUknowns.UnknownFlags.HotTout
        Duty = ExchangerEditorUknowns.UnknownFlags.Duty
        Area = ExchangerEditorUknowns.UnknownFlags.Area
    End Enum

End Namespace
