' Holds the plotter kinds and tracker orientations; Composite and Horizontal are each 0, the
' default.
Namespace HeatExchange.PinchII.NetworkForm
    Public Module CurvesEnum

        Public Enum PlotterType
            Composite
            GrandComposite
            RangeTarget
        End Enum

        Public Enum TrackerOrientation
            Horizontal
            Vertical
            Disabled
        End Enum
    End Module
End Namespace
