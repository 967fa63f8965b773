' A plotter over a list of PinchStreamInfo that gets its points from an IPointsCalculatorService;
' UpdateCurves takes the same wasted-heat flag as CalculatePoints. Its tracker, zoom and
' screenshot members match IPlotterView's, and GetPlotterType separates composite, grand-composite
' and range-target plotters.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports System
Imports System.Collections.Generic
Imports System.IO
Imports System.Windows

Namespace HeatExchange.PinchII.NetworkForm.ClientModel
    Public Interface IPlotter
        Inherits IDisposable

        ReadOnly Property CalculatorService As IPointsCalculatorService
        ReadOnly Property GetPlotterType As CurvesEnum.PlotterType
        ReadOnly Property Name As String

        Property HorizontalAxisUnit As String
        Property TrackerLocation As Point
        Property Streams As List(Of PinchStreamInfo)
        Property SelectedTrackerOrientation As CurvesEnum.TrackerOrientation
        Property VerticalAxisUnit As String

        Sub CopyScreenshotToClipboard()
        Function GetScreenshot() As Media.Imaging.RenderTargetBitmap
        Sub ResetPlotterZoom()
        Sub SaveScreenshotToStream(ByVal stream As System.IO.Stream, ByVal fileExtension As String)
        Sub UpdateCurves(ByVal includeWastedHeat As Boolean)

    End Interface
End Namespace
