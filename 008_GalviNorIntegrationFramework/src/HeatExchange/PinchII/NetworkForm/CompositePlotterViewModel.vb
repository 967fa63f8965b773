' Builds the curves for the composite-curve plot: localized hot, cold and pinch-location curves,
' or a hot and cold pair taken from two chosen streams. The calculator service inherited from
' PlotterViewModel fills each curve with points, and each curve is then wrapped in a colored view
' model and added to Curves. On top of these, CreateHighlight draws a yellow highlight for one
' side. It replaces any earlier highlight of that side, shifts the temperature band by dtMin in
' individual-delta-T mode, and FillHighlightCurveNew copies the matching stretch of composite
' points, interpolating its ends with ExtrapolateHeatLoad. Highlights live in Curves next to the
' composites and are told apart by IHighlightCurve and IsHot.
Imports System.Collections.Generic
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm.ClientModel
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Namespace HeatExchange.PinchII.NetworkForm
    Public Class CompositePlotterViewModel
        Inherits PlotterViewModel

#Region "Constants"
        ''' <summary>
        ''' Resource ids passed to ResourcesUtil.GetString for the localized curve names, axis
        ''' captions and plot name.
        ''' </summary>
        Const STR_HOT_COMPOSITE As Integer = 7011
        Const STR_COLD_COMPOSITE As Integer = 7012
        Const STR_PINCH_LOCATION As Integer = 7013
        Const STR_TEMPERATURE As Integer = 7000015
        Const STR_HEAT_LOAD As Integer = 7001
        Const STR_COMPOSITE As Integer = 7000001
#End Region

#Region "Attributes"
        ''' <summary>
        ''' Set from the constructor argument; when True, CreateHighlight shifts the highlight
        ''' temperatures by dtMin before matching them against the composites.
        ''' </summary>
        Dim _IsIndividualDT As Boolean = False
#End Region

#Region "Properties"
        Public Overrides ReadOnly Property GetPlotterType As CurvesEnum.PlotterType
            Get
                Return CurvesEnum.PlotterType.Composite
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return ResourcesUtil.GetString(STR_COMPOSITE)
            End Get
        End Property
#End Region

#Region "Constructor"
        ''' <summary>
        ''' IsIndividualDT goes both to the base class and to _IsIndividualDT, which CreateHighlight
        ''' reads.
        ''' </summary>
        Public Sub New(ByVal pointsCalculatorService As IPointsCalculatorService, ByVal streams As List(Of PinchStreamInfo), ByVal unitManager As PinchIIUnitManager, ByVal IsIndividualDT As Boolean)
            MyBase.New(pointsCalculatorService, streams, unitManager, IsIndividualDT)

            Me._VerticalAxisText = ResourcesUtil.GetString(STR_TEMPERATURE) & " "
            Me._HorizontalAxisText = ResourcesUtil.GetString(STR_HEAT_LOAD) & " "
            Me._IsIndividualDT = IsIndividualDT
        End Sub
#End Region

#Region "Methods"
        ''' <summary>
        ''' Creates the 3 curves - hot, cold and pinch location.
        ''' </summary>
        Public Overrides Sub CreateCurves()
            ' The three models go to the calculator service together in this list, in the order
            ' hot, cold, pinch location.
            Dim compositeCurves As IList(Of ICurve) = New List(Of ICurve)

            Dim hotComposite As HotCurve = New HotCurve()
            Dim coldComposite As ColdCurve = New ColdCurve()
            Dim pinchLocation As Curve = New Curve()

            hotComposite.Name = ResourcesUtil.GetString(STR_HOT_COMPOSITE)
            coldComposite.Name = ResourcesUtil.GetString(STR_COLD_COMPOSITE)
            pinchLocation.Name = ResourcesUtil.GetString(STR_PINCH_LOCATION)

            compositeCurves.Add(hotComposite)
            compositeCurves.Add(coldComposite)
            compositeCurves.Add(pinchLocation)

            'add the points to all curves
            Me.CalculatorService.PopulatePoints(compositeCurves)

            ' Each wrapper exposes the points of the model it wraps, so it shows what the service
            ' filled in above. Curves is not cleared in this method, so the three wrappers are
            ' appended after anything Curves already holds.
            Dim hotCurveViewModel As HotCurveViewModel = New HotCurveViewModel(hotComposite)
            hotCurveViewModel.CurveColor = System.Windows.Media.Colors.Red
            hotCurveViewModel.LineThickness = 2
            Curves.Add(hotCurveViewModel)

            Dim coldCurveViewModel As ColdCurveViewModel = New ColdCurveViewModel(coldComposite)
            coldCurveViewModel.CurveColor = System.Windows.Media.Colors.Blue
            coldCurveViewModel.LineThickness = 2
            Curves.Add(coldCurveViewModel)

            Dim pinchLocationViewModel As CurveViewModel = New CurveViewModel(pinchLocation)
            pinchLocationViewModel.CurveColor = System.Windows.Media.Colors.DarkViolet
            pinchLocationViewModel.LineThickness = 2
            Curves.Add(pinchLocationViewModel)
        End Sub

        Public Sub CreateCurvesFromStreams(hotStream As PinchStreamInfo, coldStream As PinchStreamInfo)
            ' Clearing first drops all earlier curves and highlights, so only the two stream
            ' curves remain; this path builds no pinch-location curve.
            Curves.Clear()

            Dim hotComposite As HotCurve = New HotCurve()
            Dim coldComposite As ColdCurve = New ColdCurve()

            ' A Stream that is Nothing leaves the curve's default name. hotStream and coldStream
            ' themselves are dereferenced without a check.
            If (Not hotStream.Stream Is Nothing) Then
                hotComposite.Name = hotStream.Stream.Name
            End If

            If (Not coldStream.Stream Is Nothing) Then
                coldComposite.Name = coldStream.Stream.Name
            End If

            ' The service takes the cold curve first and the hot curve second, the reverse of this
            ' method's parameter order.
            Me.CalculatorService.PopulatePointsFromStreams(coldComposite, hotComposite, hotStream, coldStream)

            Dim hotCurveViewModel As HotCurveViewModel = New HotCurveViewModel(hotComposite)
            hotCurveViewModel.CurveColor = System.Windows.Media.Colors.Red
            hotCurveViewModel.LineThickness = 2
            Curves.Add(hotCurveViewModel)

            Dim coldCurveViewModel As ColdCurveViewModel = New ColdCurveViewModel(coldComposite)
            coldCurveViewModel.CurveColor = System.Windows.Media.Colors.Blue
            coldCurveViewModel.LineThickness = 2
            Curves.Add(coldCurveViewModel)
        End Sub

        ''' <summary>
        ''' Clear both cold and hot highlights.
        ''' </summary>
        Public Sub ClearAllHighlights()
            ClearHighlights(True)
            ClearHighlights(False)
        End Sub

        ''' <summary>
        ''' Clear all the hot or cold highlights.
        ''' </summary>
        ''' <param name="IsHot">Clear hot if true, cold if false.</param>
        Private Sub ClearHighlights(ByVal IsHot As Boolean)
            ' Matches are collected first and removed in a second loop, so Curves is not changed
            ' while it is being enumerated.
            Dim hightlightsToRemove As New List(Of IHighlightCurve)

            For Each existingCurve As ICurve In Curves
                If (TypeOf existingCurve Is IHighlightCurve) Then
                    If (TryCast(existingCurve, IHighlightCurve).IsHot = IsHot) Then
                        hightlightsToRemove.Add(CType(existingCurve, IHighlightCurve))
                    End If
                End If
            Next

            For Each highlight As IHighlightCurve In hightlightsToRemove
                Curves.Remove(highlight)
            Next
        End Sub

        ''' <summary>
        ''' Creates a highlight on hot and cold composites curves based on the heat source needed, temperatures and adjusted deltaT.
        ''' </summary>
        Public Sub CreateHighlight(ByVal temperature1 As Double, ByVal temperature2 As Double, ByVal isHot As Boolean, ByVal dtMin As Double)
            ' Highlights are drawn only when the plot is maximized; otherwise the existing
            ' highlights stay as they are.
            If (IsMaximized = False) Then
                Return
            End If

            ' Removes the previous highlight of this side before building its replacement.
            ClearHighlights(isHot)
            Dim hightlightCurve As HighlightCurve = New HighlightCurve()
            ' A fresh GUID gives each highlight a distinct name.
            hightlightCurve.Name = Guid.NewGuid().ToString
            hightlightCurve.IsHot = isHot

            'adjust for delta t min for individual delta T
            If (_IsIndividualDT = True) Then
                ' Example with dtMin 10: a hot band from 150 to 120 becomes 140 to 110, and a cold
                ' band from 40 to 60 becomes 50 to 70.
                If (isHot = True) Then
                    temperature1 = temperature1 - dtMin
                    temperature2 = temperature2 - dtMin
                Else
                    temperature1 = temperature1 + dtMin
                    temperature2 = temperature2 + dtMin
                End If
            End If

            ' Every curve on the requested side that is not itself a highlight adds its points to
            ' the same highlight curve.
            For Each existingCurve As ICurve In Curves
                If ((TypeOf existingCurve Is IHighlightCurve) = False) Then
                    If (TypeOf existingCurve Is IHotCurve) Then
                        If (isHot = True) Then
                            FillHighlightCurveNew(temperature1, temperature2, hightlightCurve, existingCurve, isHot)
                        End If
                    Else
                        If (TypeOf existingCurve Is IColdCurve) Then
                            If (isHot = False) Then
                                'Fill Highlight Curve
                                FillHighlightCurveNew(temperature1, temperature2, hightlightCurve, existingCurve, isHot)
                            End If
                        End If
                    End If
                End If
            Next

            ' The highlight is added even when no curve produced points, for example when the band
            ' lies outside the composite's range.
            Dim highlightViewModel As HighlightCurveViewModel = New HighlightCurveViewModel(hightlightCurve)
            highlightViewModel.CurveColor = System.Windows.Media.Colors.Yellow
            highlightViewModel.LineThickness = 3
            Curves.Add(highlightViewModel)
        End Sub

        Private Sub FillHighlightCurveNew(initialTemperature As Double, finalTemperature As Double, ByRef hightlightCurve As IHighlightCurve, Curve As ICurve, isHot As Boolean)
            ' Both bounds and all composite values are rounded to one decimal, so the Contains
            ' checks below can match exact breakpoints.
            initialTemperature = Math.Round(initialTemperature, 1)
            finalTemperature = Math.Round(finalTemperature, 1)

            Dim initialHeatload As Double
            Dim finalHeatload As Double

            Dim highlightHeatLoad As New List(Of Double)
            Dim highlightTemperature As New List(Of Double)

            Dim compositeHeatLoad As New List(Of Double)
            Dim compositeTemperature As New List(Of Double)

            ' Values are read with the highlight curve's column names, so the composite table must
            ' use the same X (heat load) and Y (temperature) columns.
            For Each row As DataRow In Curve.Points.Rows
                compositeHeatLoad.Add(Math.Round(row(hightlightCurve.XColumnName), 1))
                compositeTemperature.Add(Math.Round(row(hightlightCurve.YColumnName), 1))
            Next

            ' At least two points are needed to form a segment to interpolate on.
            If (compositeTemperature.Count < 2) Then
                Return
            End If

            ' The band must start at or above the first point's temperature and end at or below
            ' the last point's. These checks also keep both Where filters below non-empty, so Max
            ' and Min always have values.
            If (initialTemperature < compositeTemperature.FirstOrDefault) Then
                Return
            End If

            If (finalTemperature > compositeTemperature.LastOrDefault) Then
                Return
            End If

            Dim initialExists As Boolean = compositeTemperature.Contains(initialTemperature)
            Dim finalExists As Boolean = compositeTemperature.Contains(finalTemperature)

            Dim maxTemperature As Double = compositeTemperature.Where(Function(t) t <= initialTemperature).Max
            Dim minTemperature As Double = compositeTemperature.Where(Function(t) t >= finalTemperature).Min

            ' maxIndex is the last point at or below initialTemperature, and minIndex is the first
            ' point at or above finalTemperature. Example: temperatures 50, 80, 100, 130 with a
            ' band from 90 to 120 give maxIndex 1 and minIndex 3.
            Dim maxIndex As Integer = compositeTemperature.LastIndexOf(maxTemperature)
            Dim minIndex As Integer = compositeTemperature.IndexOf(minTemperature)

            If (maxIndex = -1 Or minIndex = -1 Or maxIndex = minIndex) Then
                Return
            End If

            ' If maxIndex is above minIndex, the loop runs zero times and the count check returns.
            ' Otherwise maxIndex < minIndex, so maxIndex + 1 and minIndex - 1 below stay in range.
            ' highlightHeatLoad receives the temperatures and highlightTemperature receives the
            ' heat loads.
            For i As Integer = maxIndex To minIndex
                highlightHeatLoad.Add(compositeTemperature(i))
                highlightTemperature.Add(compositeHeatLoad(i))
            Next

            If (highlightHeatLoad.Count <= 0) Then
                Return
            End If

            ' An initial temperature between breakpoints replaces the first copied point with an
            ' interpolated one. Example: points (Q 200, T 80) and (Q 400, T 100) with an initial
            ' temperature of 90 give 200 + 10 * 10 = 300, so the band starts at (300, 90). A
            ' result of 0 or less keeps the original point.
            If (initialExists = False) Then
                initialHeatload = ExtrapolateHeatLoad(compositeTemperature(maxIndex), compositeHeatLoad(maxIndex), compositeTemperature(maxIndex + 1), compositeHeatLoad(maxIndex + 1), initialTemperature)
                If (initialHeatload > 0) Then
                    highlightHeatLoad.RemoveAt(0)
                    highlightTemperature.RemoveAt(0)
                    highlightHeatLoad.Insert(0, initialTemperature)
                    highlightTemperature.Insert(0, initialHeatload)
                End If
            End If

            ' The end works the same way: points (Q 400, T 100) and (Q 700, T 130) with a final
            ' temperature of 120 give 400 + 10 * 20 = 600, which replaces the last point.
            If (finalExists = False) Then
                finalHeatload = ExtrapolateHeatLoad(compositeTemperature(minIndex - 1), compositeHeatLoad(minIndex - 1), compositeTemperature(minIndex), compositeHeatLoad(minIndex), finalTemperature)
                If (finalHeatload > 0) Then
                    highlightHeatLoad.RemoveAt(highlightHeatLoad.Count - 1)
                    highlightTemperature.RemoveAt(highlightTemperature.Count - 1)
                    highlightHeatLoad.Add(finalTemperature)
                    highlightTemperature.Add(finalHeatload)
                End If
            End If

            For i As Integer = 0 To highlightHeatLoad.Count - 1
                ' Each row is added with the heat load first and the temperature second.
                hightlightCurve.Points.Rows.Add(highlightTemperature(i), highlightHeatLoad(i))
            Next

        End Sub

        ''' <summary>
        ''' Interpolates linearly on one segment, pairing the lower temperature with the lower heat
        ''' load, so it assumes heat load rises with temperature. It returns 0 to mean no result
        ''' when the temperatures are equal, the heat loads are equal, or the target is below the
        ''' segment. A target above the segment is not checked and extends the line.
        ''' </summary>
        Private Shared Function ExtrapolateHeatLoad(ByVal knownTemperature1 As Double, ByVal knownHeatload1 As Double, ByVal knownTemperature2 As Double, ByVal knownHeatLoad2 As Double, ByVal targetTemperature As Double) As Double
            Dim deltaT As Double = Math.Abs(knownTemperature1 - knownTemperature2)

            If (deltaT = 0) Then
                Return 0
            End If

            Dim deltaQ As Double = Math.Abs(knownHeatload1 - knownHeatLoad2)

            If (deltaQ <= 0) Then
                Return 0
            End If

            Dim minTemperature = Math.Min(knownTemperature1, knownTemperature2)
            Dim minHeatload = Math.Min(knownHeatload1, knownHeatLoad2)

            If (targetTemperature < minTemperature) Then
                Return 0
            End If

            Return minHeatload + (deltaQ / deltaT) * (targetTemperature - minTemperature)
        End Function

#End Region


    End Class
End Namespace
