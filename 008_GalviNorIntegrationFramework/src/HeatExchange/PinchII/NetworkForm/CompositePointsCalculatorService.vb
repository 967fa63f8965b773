' Turns pinch calculation points into rows of the cold, hot and pinch composite curves. The public
' constructor validates the network and unit manager, stores them and runs the inherited
' CalculatePoints. PopulatePoints then reads the inherited point list and pinch values.
' PopulatePointsFromStreams instead runs DllCanPinch on one pair of streams and passes the result
' through SanitizePinchPointsSelection. That method snaps near-zero heat loads to zero and tags
' with Decimal.MaxValue any point that does not belong to a curve. Both populate methods skip
' tagged values and convert what they add into the unit manager's default units.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm.ClientModel
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Util.UtilModule

Namespace HeatExchange.PinchII.NetworkForm
    ''' <summary>
    ''' PopulatePoints reads the inherited fields _PointList, _HotStartingPoint, _intPinchIndex,
    ''' _PinchPointXValue and the two pinch temperatures, which this class never assigns.
    ''' </summary>
    Public Class CompositePointsCalculatorService
        Inherits GenericCompositePointsCalculatorService
        ''' <summary>
        ''' Both dependencies are checked before any field is set, so a null argument throws
        ''' ArgumentNullException and nothing is calculated; includeWastedHeat is only passed on to
        ''' CalculatePoints.
        ''' </summary>
        Public Sub New(network As ANetwork, unitManager As PinchIIUnitManager, includeWastedHeat As Boolean)
            If network Is Nothing Then
                Throw New ArgumentNullException(NULL_REFERENCE_NETWORK)
            End If

            If unitManager Is Nothing Then
                Throw New ArgumentNullException(NULL_REFERENCE_UNITMANAGER)
            End If

            _Network = network
            _UnitManager = unitManager

            ' Both fields are assigned first, so they are already set when CalculatePoints runs.
            CalculatePoints(includeWastedHeat)
        End Sub

        ''' <summary>
        ''' Performs no validation and no calculation, leaving _Network and _UnitManager unset;
        ''' PopulatePoints then adds no rows while _PointList is Nothing.
        ''' </summary>
        Protected Sub New()
        End Sub

        ''' <summary>
        ''' Populate the rows of a CompositeCurve View, all curves passed as parameter are updated
        ''' </summary>
        ''' <param name="curvesList">List of curves</param>
        Public Overrides Sub PopulatePoints(curvesList As IList(Of ICurve))
            If curvesList Is Nothing Then
                Throw New ArgumentNullException(NULL_REFERENCE_CURVESLIST)
            End If

            Dim ColdCurve As ICurve = Nothing
            Dim HotCurve As ICurve = Nothing
            Dim PinchCurve As ICurve = Nothing

            ' Curves are sorted by interface, with cold tested first: an IColdCurve goes to
            ' ColdCurve, an IHotCurve to HotCurve, and any other curve becomes PinchCurve. If
            ' several curves fall into one role, the last one in the list wins.
            For Each curve As ICurve In curvesList
                If TypeOf curve Is IColdCurve Then
                    ColdCurve = curve
                    Continue For
                End If
                If TypeOf curve Is IHotCurve Then
                    HotCurve = curve
                    Continue For
                End If
                PinchCurve = curve
            Next
            ' All three roles must be filled, so a list holding only a cold and a hot curve throws
            ' here even though curvesList itself is not null.
            If ColdCurve Is Nothing Then
                Throw New ArgumentNullException(NULL_REFERENCE_COLDCURVE)
            End If
            If HotCurve Is Nothing Then
                Throw New ArgumentNullException(NULL_REFERENCE_HOTCURVE)
            End If
            If PinchCurve Is Nothing Then
                Throw New ArgumentNullException(NULL_REFERENCE_PINCHCURVE)
            End If

            ' When no points are held, all three curves are left unchanged and no pinch segment is
            ' added.
            If _PointList IsNot Nothing Then
                For Each ListPoint As PinchPoint In _PointList
                    'Cold flow
                    If Not ListPoint.Courbe2XCold.Equals(Decimal.MaxValue) Then
                        ' A point whose cold heat load carries the Decimal.MaxValue tag is
                        ' skipped; each other point becomes a (heat load, temperature) row in the
                        ' unit manager's default units.
                        ColdCurve.Points.Rows.Add(ListPoint.Courbe2XCold.Value(_UnitManager.DefaultHeatLoadUnit), ListPoint.Courbe2Y.Value(_UnitManager.DefaultTemperatureUnit)) '"New Cold curve"
                    End If 'Cold curve points

                    'Hot flow
                    If Not ListPoint.Courbe2XHot.Equals(Decimal.MaxValue) Then
                        ' A hot point must pass the tag check and also have a non-zero heat load,
                        ' unless its temperature equals _HotStartingPoint. A zero-load hot point
                        ' is therefore kept only at the starting temperature. Or does not
                        ' short-circuit, so both sides are always evaluated.
                        If Not ListPoint.Courbe2XHot.Value(_UnitManager.DefaultHeatLoadUnit).Equals(0D) Or ListPoint.Courbe2Y.Equals(_HotStartingPoint) Then
                            HotCurve.Points.Rows.Add(ListPoint.Courbe2XHot.Value(_UnitManager.DefaultHeatLoadUnit), ListPoint.Courbe2Y.Value(_UnitManager.DefaultTemperatureUnit)) '"New Hot curve"
                        End If
                    End If 'Hot curve points

                Next
                'Add a new Pinch Point
                If _intPinchIndex <> -1 And IsValidNumber(_PinchPointXValue) Then
                    ' Two rows at the same heat load, one at the cold pinch temperature and one at
                    ' the hot, draw a vertical segment between the curves. They are added only
                    ' when _intPinchIndex is not -1 and _PinchPointXValue passes IsValidNumber.
                    PinchCurve.Points.Rows.Add((New HeatLoad(_PinchPointXValue, _UnitManager.DefaultHeatLoadUnit)).Value, _ColdPinchTemperature.Value(_UnitManager.DefaultTemperatureUnit))
                    PinchCurve.Points.Rows.Add((New HeatLoad(_PinchPointXValue, _UnitManager.DefaultHeatLoadUnit)).Value, _HotPinchTemperature.Value(_UnitManager.DefaultTemperatureUnit))
                End If
            End If
        End Sub

        ''' <summary>
        ''' Populate the rows of a CompositeCurve View, all curves passed as parameter are updated
        ''' </summary>
        ''' <param name="coldCurve">Cold curve</param>
        ''' <param name="hotStream">Stream to populate Hot curve</param>
        ''' <param name="hotCurve">Hot curve</param>
        ''' <param name="coldStream">Stream to populate Cold curve</param>
        Public Overrides Sub PopulatePointsFromStreams(ByRef coldCurve As ICurve, ByRef hotCurve As ICurve, hotStream As PinchStreamInfo, coldStream As PinchStreamInfo)
            If coldCurve Is Nothing Then
                Throw New ArgumentNullException(NULL_REFERENCE_COLDCURVE)
            End If
            If hotCurve Is Nothing Then
                Throw New ArgumentNullException(NULL_REFERENCE_HOTCURVE)
            End If
            Dim ptList As IList(Of PinchPoint)
            Dim lstStream As IList(Of PinchStreamInfo) = New List(Of PinchStreamInfo)
            Dim clsPinch As DllCanPinch = New DllCanPinch(False)

            ' The list holds hot then cold, so Streams(0) in the helpers below is hotStream;
            ' neither stream is checked for Nothing here.
            lstStream.Add(hotStream)
            lstStream.Add(coldStream)
            ' Calculus gets the network's global DT and a flag that is True only for
            ' DTMinType.IndividualContribution. Its points are snapped and tagged before any row
            ' is added.
            ptList = SanitizePinchPointsSelection(clsPinch.Calculus(_Network.GlobalDt, lstStream, _Network.DTMinType = DTMinType.IndividualContribution), lstStream)

            For Each ListPoint As PinchPoint In ptList
                'Cold flow
                If Not ListPoint.Courbe2XCold.Equals(Decimal.MaxValue) Then
                    ' Rows are appended to the curves passed in, without clearing existing rows.
                    coldCurve.Points.Rows.Add(ListPoint.Courbe2XCold.Value(_UnitManager.DefaultHeatLoadUnit), ListPoint.Courbe2Y.Value(_UnitManager.DefaultTemperatureUnit)) '"New Cold curve"
                End If 'Cold curve points

                'Hot flow
                If Not ListPoint.Courbe2XHot.Equals(Decimal.MaxValue) Then
                    ' Unlike PopulatePoints, zero hot heat loads are not filtered here; only the
                    ' Decimal.MaxValue tag decides which points reach each curve.
                    hotCurve.Points.Rows.Add(ListPoint.Courbe2XHot.Value(_UnitManager.DefaultHeatLoadUnit), ListPoint.Courbe2Y.Value(_UnitManager.DefaultTemperatureUnit)) '"New Hot curve"
                End If 'Hot curve points
            Next
        End Sub

#Region "We need on this case to set the unused CompositeCurvePoint to zero"

        ''' <summary>
        ''' Check if the first 4 points of the list belongs to different streams, in this case would
        ''' We to be setting the CurveAXPosition or CurveBXPosition to zero depending which one should
        ''' Be zero
        ''' </summary>
        ''' <param name="Points">List of points</param>
        ''' <returns>True if the first four points have different temperatures or false in other case</returns>
        Protected Function AllStreamPointsDifferents(Points As IEnumerable(Of PinchPoint)) As Boolean
            ' Any exception is recorded through ExceptionAppend and treated as False, which sends
            ' the caller to MixedStreams.
            Try
                ' Fewer than four points always gives False, so DifferentStreams, which indexes
                ' points 0 to 3, is reached only with at least four points.
                If Points.Count < 4 Then
                    Return False
                End If
                ' Only neighbouring pairs are compared, so temperatures 20, 80, 20, 150 return
                ' True even though points 0 and 2 match. And does not short-circuit, so all three
                ' comparisons run.
                Return Not (Points(0).Courbe2Y = Points(1).Courbe2Y) And _
                   Not (Points(1).Courbe2Y = Points(2).Courbe2Y) And _
                   Not (Points(2).Courbe2Y = Points(3).Courbe2Y)
            Catch ex As Exception
                UtilModule.ExceptionAppend(ex)
                Return False
            End Try
        End Function
#End Region

#Region "Calculation Points First Hot"

        ''' <summary>
        ''' Each stream's initial and final temperatures are matched against the first four points
        ''' only. At most one point per temperature is tagged, the first in index order. A point
        ''' belonging to a stream gets the Decimal.MaxValue tag on the other curve. Example: a cold
        ''' Streams(0) from 20 to 80, a hot Streams(1) from 150 to 100, and points at 20, 80, 100,
        ''' 150. Points 0 and 1 lose their hot value and points 2 and 3 their cold value, so each
        ''' curve keeps only its own two points.
        ''' </summary>
        Protected Sub DifferentStreams(arrPinchPoints As IEnumerable(Of PinchPoint), Streams As IEnumerable(Of PinchStreamInfo))
            ' Only Streams(0) decides the branch; Streams(1) is then handled as the opposite kind
            ' without reading its IsColdStream.
            If Streams(0).IsColdStream Then
                Dim ValueToSearch As Temperature = Streams(0).Stream.InitialTemperature
                If ValueToSearch = arrPinchPoints(0).Courbe2Y Then
                    arrPinchPoints(0).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
                ElseIf ValueToSearch = arrPinchPoints(1).Courbe2Y Then
                    arrPinchPoints(1).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
                ElseIf ValueToSearch = arrPinchPoints(2).Courbe2Y Then
                    arrPinchPoints(2).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
                ElseIf ValueToSearch = arrPinchPoints(3).Courbe2Y Then
                    arrPinchPoints(3).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
                End If

                ' If a stream's final temperature equals its initial one, the same point is tagged
                ' twice, which changes nothing.
                ValueToSearch = Streams(0).Stream.FinalTemperature
                If ValueToSearch = arrPinchPoints(0).Courbe2Y Then
                    arrPinchPoints(0).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
                ElseIf ValueToSearch = arrPinchPoints(1).Courbe2Y Then
                    arrPinchPoints(1).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
                ElseIf ValueToSearch = arrPinchPoints(2).Courbe2Y Then
                    arrPinchPoints(2).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
                ElseIf ValueToSearch = arrPinchPoints(3).Courbe2Y Then
                    arrPinchPoints(3).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
                End If

                ValueToSearch = Streams(1).Stream.InitialTemperature
                If ValueToSearch = arrPinchPoints(0).Courbe2Y Then
                    arrPinchPoints(0).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
                ElseIf ValueToSearch = arrPinchPoints(1).Courbe2Y Then
                    arrPinchPoints(1).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
                ElseIf ValueToSearch = arrPinchPoints(2).Courbe2Y Then
                    arrPinchPoints(2).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
                ElseIf ValueToSearch = arrPinchPoints(3).Courbe2Y Then
                    arrPinchPoints(3).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
                End If

                ValueToSearch = Streams(1).Stream.FinalTemperature
                If ValueToSearch = arrPinchPoints(0).Courbe2Y Then
                    arrPinchPoints(0).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
                ElseIf ValueToSearch = arrPinchPoints(1).Courbe2Y Then
                    arrPinchPoints(1).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
                ElseIf ValueToSearch = arrPinchPoints(2).Courbe2Y Then
                    arrPinchPoints(2).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
                ElseIf ValueToSearch = arrPinchPoints(3).Courbe2Y Then
                    arrPinchPoints(3).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
                End If
            Else
                ' This mirrors the cold branch: a hot Streams(0) removes its points from the cold
                ' curve and Streams(1) removes its points from the hot curve.
                Dim ValueToSearch As Temperature = Streams(0).Stream.InitialTemperature
                If ValueToSearch = arrPinchPoints(0).Courbe2Y Then
                    arrPinchPoints(0).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
                ElseIf ValueToSearch = arrPinchPoints(1).Courbe2Y Then
                    arrPinchPoints(1).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
                ElseIf ValueToSearch = arrPinchPoints(2).Courbe2Y Then
                    arrPinchPoints(2).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
                ElseIf ValueToSearch = arrPinchPoints(3).Courbe2Y Then
                    arrPinchPoints(3).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
                End If

                ValueToSearch = Streams(0).Stream.FinalTemperature
                If ValueToSearch = arrPinchPoints(0).Courbe2Y Then
                    arrPinchPoints(0).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
                ElseIf ValueToSearch = arrPinchPoints(1).Courbe2Y Then
                    arrPinchPoints(1).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
                ElseIf ValueToSearch = arrPinchPoints(2).Courbe2Y Then
                    arrPinchPoints(2).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
                ElseIf ValueToSearch = arrPinchPoints(3).Courbe2Y Then
                    arrPinchPoints(3).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
                End If

                ValueToSearch = Streams(1).Stream.InitialTemperature
                If ValueToSearch = arrPinchPoints(0).Courbe2Y Then
                    arrPinchPoints(0).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
                ElseIf ValueToSearch = arrPinchPoints(1).Courbe2Y Then
                    arrPinchPoints(1).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
                ElseIf ValueToSearch = arrPinchPoints(2).Courbe2Y Then
                    arrPinchPoints(2).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
                ElseIf ValueToSearch = arrPinchPoints(3).Courbe2Y Then
                    arrPinchPoints(3).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
                End If

                ValueToSearch = Streams(1).Stream.FinalTemperature
                If ValueToSearch = arrPinchPoints(0).Courbe2Y Then
                    arrPinchPoints(0).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
                ElseIf ValueToSearch = arrPinchPoints(1).Courbe2Y Then
                    arrPinchPoints(1).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
                ElseIf ValueToSearch = arrPinchPoints(2).Courbe2Y Then
                    arrPinchPoints(2).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
                ElseIf ValueToSearch = arrPinchPoints(3).Courbe2Y Then
                    arrPinchPoints(3).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Every point is tested against both streams. Each stream tags its own curve, cold or hot
        ''' by IsColdStream, at any point whose temperature is neither of its endpoints. Example: a
        ''' cold stream from 20 to 80, a hot stream from 150 to 100, and points at 20, 80, 100, 150.
        ''' The cold curve keeps 20 and 80 and the hot curve keeps 100 and 150. Unlike
        ''' DifferentStreams, this needs no minimum point count.
        ''' </summary>
        Protected Sub MixedStreams(PinchPointList As IEnumerable(Of PinchPoint), Streams As IEnumerable(Of PinchStreamInfo))
            'Hot Streams first, we are looking for similar temperatures to reset the CompositeCurveQ
            For Each pt As PinchPoint In PinchPointList
                'for each point check the Initial and Final temperatures of each stream; a point that matches
                'neither of them gets an invalid value on that stream's curve
                If Not (Streams(0).Stream Is Nothing) Then
                    ' This is reached only when Streams(0).Stream exists, so a stream without one
                    ' tags nothing; a point matching either endpoint stays on this curve.
                    If (Not pt.Courbe2Y = Streams(0).Stream.InitialTemperature) And (Not pt.Courbe2Y = Streams(0).Stream.FinalTemperature) Then
                        If Streams(0).IsColdStream Then
                            pt.Courbe2XCold = New HeatLoad(Decimal.MaxValue)
                        Else
                            pt.Courbe2XHot = New HeatLoad(Decimal.MaxValue)
                        End If
                    End If
                End If

                'Stream 2
                If Not (Streams(1).Stream Is Nothing) Then
                    ' When both streams are of the same kind, both checks write to the same curve,
                    ' so a point stays on it only if its temperature is an endpoint of each
                    ' stream.
                    If (Not pt.Courbe2Y = Streams(1).Stream.InitialTemperature) And (Not pt.Courbe2Y = Streams(1).Stream.FinalTemperature) Then
                        If Streams(1).IsColdStream Then
                            pt.Courbe2XCold = New HeatLoad(Decimal.MaxValue)
                        Else
                            pt.Courbe2XHot = New HeatLoad(Decimal.MaxValue)
                        End If
                    End If
                End If
            Next 'PointList.
        End Sub

        ''' <summary>
        ''' Points are changed in place and collected in input order, so the caller's PinchPoint
        ''' objects carry the same changes as the returned list.
        ''' </summary>
        Protected Function SanitizePinchPointsSelection(PinchPoints As IEnumerable(Of PinchPoint), Streams As IEnumerable(Of PinchStreamInfo)) As List(Of PinchPoint)

            Dim OutputList As IList(Of PinchPoint) = New List(Of PinchPoint)

            ' Cold Curve
            For Each Point As PinchPoint In PinchPoints
                'Cold flow
                If CDec(Point.Courbe2XCold.Value(HeatLoad.Unit.KiloWatt, 5)) = 0D Then
                    ' A heat load that reads as zero in kilowatts at the precision 5 passed to
                    ' Value is replaced by an exact 0 kW, so tiny residues no longer count as
                    ' non-zero in PopulatePoints' zero test.
                    Point.Courbe2XCold = New HeatLoad(0D, HeatLoad.Unit.KiloWatt)
                End If

                ' Hot Curve
                'Hot flow
                If CDec(Point.Courbe2XHot.Value(HeatLoad.Unit.KiloWatt, 5)) = 0D Then
                    Point.Courbe2XHot = New HeatLoad(0D, HeatLoad.Unit.KiloWatt)
                End If

                OutputList.Add(Point)
            Next

            ' DifferentStreams runs only for four or more points whose neighbouring temperatures
            ' differ; any other list, including one with fewer than four points, goes to
            ' MixedStreams.
            If AllStreamPointsDifferents(OutputList) Then
                DifferentStreams(OutputList, Streams)
            Else
                'at the moment, (both hot streams, Both cold streams or Cold streams and hot streams)
                MixedStreams(OutputList, Streams)
            End If

            ' Tagging runs after zero-snapping, so this method never resets a tagged value to
            ' zero.
            Return OutputList
        End Function

#End Region

    End Class
End Namespace
