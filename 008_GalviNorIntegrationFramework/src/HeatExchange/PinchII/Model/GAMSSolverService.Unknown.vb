Namespace HeatExchange.PinchII.Model

    Partial Public Class GAMSSolverService

        ''' <summary>
        ''' What each calculator solves once the solver has fixed the temperatures, as the flags of
        ''' its own unknowns: the exchanger's area, the heater's / cooler's duty, the energy unit's
        ''' outlet. Streams, LMTD and U have no flag: they are left as they are or always computed.
        ''' </summary>
        Public Enum Unknown As Short
            Pressure = 0
            LMTD = 0
            U = 0
            AreaValue = ExchangerEditorUknowns.UnknownFlags.Area
            Duty = UtilityExchangerEditorUnknowns.UnknownFlags.Duty
            OutletEnthalpy = EnergyUnknowns.UnknownFlags.Tout
        End Enum

    End Class

End Namespace
