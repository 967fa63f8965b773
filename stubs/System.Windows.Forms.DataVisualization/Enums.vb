' Stands in for the WinForms charting library under Mono: the enumerations and event arguments the callers name.
Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum SeriesChartType
        Line = 3
    End Enum

    Public Enum ChartDashStyle
        NotSet = 0
        Dash = 1
        Solid = 5
    End Enum

    Public Enum GradientStyle
        None = 0
        DiagonalLeft = 4
    End Enum

    Public Enum ChartImageFormat
        Png = 1
    End Enum

    ''' <summary>Raised with Chart.AxisViewChanged after the user zooms an area.</summary>
    Public Class ViewEventArgs
        Inherits EventArgs
    End Class

End Namespace
