' Bundles one chart with its own chart area, the hosting control, a curve type and display
' switches for the guide line, cursor line and annotations. The constructor creates the chart and
' area, adds the area to the chart, and starts with every switch off and ClientIndex at -1.
' Dispose releases the chart and area through the standard disposable pattern.
Imports System.Windows.Forms.DataVisualization.Charting

Namespace HeatExchange.PinchII.Model
    Public Class GraphInfo
        Implements IDisposable

        Public Chart As System.Windows.Forms.DataVisualization.Charting.Chart
        Public Name As String
        Public ClientContainer As Control
        Public ChartArea As ChartArea
        Public ClientIndex As Integer
        Public CurveType As BaseFramework.Parser.CurveType
        Public GuideLineOrientation As GuideLine.GuideLineOrientation
        Public IsCursorLineVisible As Boolean
        Public IsXYAnnotationVisible As Boolean
        Public IsStreamsAnnotationVisible As Boolean

        Public Sub New(ByVal container As Control, ByVal name As String, ByVal curveType As BaseFramework.Parser.CurveType)
            Me.ClientContainer = container
            Me.Name = name
            Me.ClientIndex = -1
            Me.CurveType = curveType
            Me.Chart = New Chart
            Me.ChartArea = New ChartArea
            Me.Chart.ChartAreas.Add(Me.ChartArea)
            Me.GuideLineOrientation = GuideLine.GuideLineOrientation.Disabled
            Me.IsCursorLineVisible = False
            Me.IsXYAnnotationVisible = False
            Me.IsStreamsAnnotationVisible = False
        End Sub

        Private _Disposed As Boolean = False

        ''' <summary>
        ''' Disposes the chart and its area only when disposing is True.
        ''' </summary>
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me._Disposed Then
                If disposing Then
                    If Me.Chart IsNot Nothing Then
                        Me.Chart.Dispose()
                    End If
                    If Me.ChartArea IsNot Nothing Then
                        Me.ChartArea.Dispose()
                    End If
                End If
            End If
            ' The flag is set even when disposing is False, so a later Dispose(True) releases
            ' nothing.
            Me._Disposed = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
    End Class
End Namespace
