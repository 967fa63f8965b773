' Screen-side plotter with tracker orientation and location, zoom reset, and screenshot copy,
' render and save members, declared with the same signatures as in IPlotter.
Imports System.IO
Imports System.Windows

Namespace HeatExchange.PinchII.NetworkForm.UI
    ''' <summary>
    ''' represents the plotter the end user sees
    ''' </summary>
    ''' <remarks></remarks>
    Public Interface IPlotterView
        Property TrackerOrientation As CurvesEnum.TrackerOrientation
        Property TrackerLocation As Point

        Sub CopyScreenshotToClipboard()
        Function GetScreenshot() As Media.Imaging.RenderTargetBitmap
        Sub ResetPlotterZoom()
        Sub SaveScreenshotToStream(ByVal stream As System.IO.Stream, ByVal fileExtension As String)

    End Interface
End Namespace
