' Computes utility-targeting curves over a range of minimum temperature approaches. For each ΔT
' step it runs a DllCanPinch calculation on the network's streams and records the minimum hot and
' minimum cold utility as pinch points. The constructor stores the network and unit manager and
' calculates at once, so the lists exist before PopulatePoints copies them into the hot and cold
' curve tables. This instance owns the point lists: each recalculation and Dispose disposes the
' old points and clears the lists. Per-stream population is not supported and throws.
#Region "Usings"

Imports System.Collections.Generic
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm.ClientModel
Imports GalviNor.Units

#End Region '"Usings"

Namespace HeatExchange.PinchII.NetworkForm
    ''' <summary>
    ''' TargetPoint Service for ReducedCurves
    ''' </summary>
    ''' <remarks></remarks>
    Public Class TargetPointsCalculatorService
        Inherits PointsCalculatorService
#Region "fields"

        ''' <summary>
        ''' Message of the NotImplementedException thrown by PopulatePointsFromStreams.
        ''' </summary>
        Public Const USE_COMPOSITE_INSTEAD As String = "Use the CompositePointsCalculatorService if you need these points."

        ''' <summary>
        ''' List of hot <see cref="Model.PinchPoint"/>.
        ''' </summary>
        ''' <remarks></remarks>
        Private _HotPointList As IList(Of Model.PinchPoint)

        ''' <summary>
        ''' List of cold <see cref="Model.PinchPoint"/>.
        ''' </summary>
        ''' <remarks></remarks>
        Private _ColdPointList As IList(Of Model.PinchPoint)

#End Region 'fields

#Region "Properties"
        ''' <summary>
        ''' ΔT range and step for the sweep; with the defaults of 0 to 100 °C by 1 there are 101
        ''' points per curve. CalculatePoints reads these through their backing fields, and the
        ''' constructor runs it before a caller can set them, so new values only take effect on a
        ''' later CalculatePoints call.
        ''' </summary>
        Public Property DeltaTMinimum() As DeltaTemperature = New DeltaTemperature(0, DeltaTemperature.Unit.Celsius)
        Public Property DeltaTMaximum() As DeltaTemperature = New DeltaTemperature(100, DeltaTemperature.Unit.Celsius)
        Public Property DeltaTSteps() As Double = 1
#End Region 'Properties


#Region "Constructor"

        Public Sub New(network As Model.ANetwork, unitManager As PinchIIUnitManager, includeWastedHeat As Boolean)

            ' Checked before storing because CalculatePoints, called next, dereferences both.
            If network Is Nothing Then Throw New ArgumentNullException(NULL_REFERENCE_NETWORK)
            If unitManager Is Nothing Then Throw New ArgumentNullException(NULL_REFERENCE_UNITMANAGER)

            _Network = network
            _UnitManager = unitManager

            CalculatePoints(includeWastedHeat)

        End Sub
#End Region 'Constructor

#Region "Methods"

        ''' <summary>
        ''' Regenerates the stream list from the network's targeting diagnosis list, rebuilds both
        ''' point lists from it, and sanitizes them in the default heat load and temperature units.
        ''' When the stream list is Nothing, nothing changes. When it is empty, the lists from a
        ''' previous call are kept and sanitized again.
        ''' </summary>
        Public Overrides Sub CalculatePoints(includeWastedHeat As Boolean)

            'Get the default user units
            Dim defaultHeatLoadUnit = _UnitManager.DefaultHeatLoadUnit
            Dim defaultTemperatureUnit = _UnitManager.DefaultTemperatureUnit

            ' Get the streams
            _Streams = Model.TargetingTool.GenerateStreamsList(_Network, _Network.TargetingTool.DiagnosisList, includeWastedHeat)


            If (_Streams IsNot Nothing) Then

                Dim hotCurvePinchList As IList(Of Model.PinchPoint) = Nothing

                If _Streams.Count > 0 Then

                    DisposeAndClearPinchPointList(_HotPointList)
                    DisposeAndClearPinchPointList(_ColdPointList)

                    ' The network's individual-contribution setting selects how DllCanPinch treats
                    ' ΔT. Both sweeps use the same range, so the hot and cold lists have the same
                    ' length.
                    _HotPointList = GenerateSuperTargetHotPinchPoints(_Streams, _DeltaTMinimum, _DeltaTMaximum, _DeltaTSteps, (_Network.DTMinType = Model.DTMinType.IndividualContribution), _UnitManager).ToList
                    _ColdPointList = GenerateSuperTargetColdPinchPoints(_Streams, _DeltaTMinimum, _DeltaTMaximum, _DeltaTSteps, (_Network.DTMinType = Model.DTMinType.IndividualContribution), _UnitManager).ToList

                End If

                If _HotPointList IsNot Nothing Then
                    If (_HotPointList.Count > 0) Then
                        ' The sanitized list is built from the current points before they are
                        ' disposed and cleared, then copied into a new list for the field.
                        Dim newPinchPointList As IList(Of Model.PinchPoint) = SanitizePinchPoints(_HotPointList, defaultHeatLoadUnit, defaultTemperatureUnit, ColdThreshold:=False)

                        DisposeAndClearPinchPointList(_HotPointList)
                        _HotPointList = newPinchPointList.ToList
                    End If
                End If

                If _ColdPointList IsNot Nothing Then
                    If (_ColdPointList.Count > 0) Then
                        ' Same replacement as for the hot list, applied to the cold points.
                        Dim newPinchPointList As IList(Of Model.PinchPoint) = SanitizePinchPoints(_ColdPointList, defaultHeatLoadUnit, defaultTemperatureUnit, ColdThreshold:=False)

                        DisposeAndClearPinchPointList(_ColdPointList)
                        _ColdPointList = newPinchPointList.ToList
                    End If
                End If

            End If

        End Sub

        ''' <summary>
        ''' Generate the hot target points for PinchII.
        ''' </summary>
        ''' <param name="StreamList"/>
        ''' <param name="DTMinimum"></param>
        ''' <param name="DTMaximum"></param>
        ''' <param name="Steps"></param>
        ''' <param name="IsIndividualDT"></param>
        ''' <param name="unitManager">Service easy access to region-based units</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Shared Function GenerateSuperTargetHotPinchPoints(StreamList As IEnumerable(Of Model.PinchStreamInfo), DTMinimum As DeltaTemperature, DTMaximum As DeltaTemperature, Steps As Integer, IsIndividualDT As Boolean, unitManager As PinchIIUnitManager) As List(Of Model.PinchPoint)
            ' Sweeps ΔT from DTMinimum to DTMaximum, stepping by Steps; both bounds are rounded to
            ' whole numbers in the default delta temperature unit by Convert.ToInt32. Each step
            ' runs one DllCanPinch calculation. Example: 10 to 20 with step 5 gives points at 10,
            ' 15 and 20. A minimum above the maximum, with a positive step, gives an empty list.
            Dim pinchPoints As IList(Of Model.PinchPoint) = New List(Of Model.PinchPoint)
            Dim newPinchPoint As Model.PinchPoint = Nothing
            Dim output_q_hu As HeatLoad
            ' One calculator instance serves every ΔT step; its MinimumHotUtility is read right
            ' after each Calculus call.
            Dim proxyTargetTool As Model.DllCanPinch = New Model.DllCanPinch(False)
            Dim dt As DeltaTemperature

            Dim DTMinValue As Integer = Convert.ToInt32(DTMinimum.Value(unitManager.DefaultDeltaTemperatureUnit))
            Dim DTMaxValue As Integer = Convert.ToInt32(DTMaximum.Value(unitManager.DefaultDeltaTemperatureUnit))

            For i = DTMinValue To DTMaxValue Step Steps

                newPinchPoint = New Model.PinchPoint
                dt = New DeltaTemperature(i, unitManager.DefaultDeltaTemperatureUnit)

                proxyTargetTool.Calculus(dt, StreamList, IsIndividualDT)
                ' The result is taken as kilowatts and converted to the default heat load unit for
                ' the X value.
                output_q_hu = New HeatLoad(proxyTargetTool.MinimumHotUtility, HeatLoad.Unit.KiloWatt)

                With newPinchPoint
                    .Courbe1X = New HeatLoad(output_q_hu.Value(unitManager.DefaultHeatLoadUnit), unitManager.DefaultHeatLoadUnit)
                    ' Y holds the ΔT step value itself, stored as a Temperature in the default
                    ' temperature unit, so the curve plots minimum hot utility against ΔT.
                    .Courbe1Y = New Temperature(i, unitManager.DefaultTemperatureUnit)
                End With

                pinchPoints.Add(newPinchPoint)
            Next

            Return pinchPoints.ToList
        End Function

        ''' <summary>
        ''' Generate the Cold target points for PinchII.
        ''' </summary>
        ''' <param name="StreamList"></param>
        ''' <param name="DTMinimum"></param>
        ''' <param name="DTMaximum"></param>
        ''' <param name="Steps"></param>
        ''' <param name="IsIndividualDT"></param>
        ''' <param name="unitManager">Service easy access to region-based units</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Shared Function GenerateSuperTargetColdPinchPoints(StreamList As IEnumerable(Of Model.PinchStreamInfo), DTMinimum As DeltaTemperature, DTMaximum As DeltaTemperature, Steps As Integer, IsIndividualDT As Boolean, unitManager As PinchIIUnitManager) As List(Of Model.PinchPoint)
            ' Mirror of the hot sweep that records MinimumColdUtility instead; the range and
            ' rounding are the same as in GenerateSuperTargetHotPinchPoints.
            Dim pinchPoints As IList(Of Model.PinchPoint) = New List(Of Model.PinchPoint)
            Dim newPinchPoint As Model.PinchPoint = Nothing

            'Local variables
            Dim output_q_cu As HeatLoad
            Dim proxyTargetTool As Model.DllCanPinch = New Model.DllCanPinch(False)
            Dim dt As DeltaTemperature

            Dim DTMinValue As Integer = Convert.ToInt32(DTMinimum.Value(unitManager.DefaultDeltaTemperatureUnit))
            Dim DTMaxValue As Integer = Convert.ToInt32(DTMaximum.Value(unitManager.DefaultDeltaTemperatureUnit))

            For i = DTMinValue To DTMaxValue Step Steps

                newPinchPoint = New Model.PinchPoint
                dt = New DeltaTemperature(i, unitManager.DefaultDeltaTemperatureUnit)

                proxyTargetTool.Calculus(dt, StreamList, IsIndividualDT)
                ' Cold utility is likewise taken as kilowatts before conversion.
                output_q_cu = New HeatLoad(proxyTargetTool.MinimumColdUtility, HeatLoad.Unit.KiloWatt)

                With newPinchPoint
                    .Courbe1X = New HeatLoad(output_q_cu.Value(unitManager.DefaultHeatLoadUnit), unitManager.DefaultHeatLoadUnit)
                    .Courbe1Y = New Temperature(i, unitManager.DefaultTemperatureUnit)
                End With

                pinchPoints.Add(newPinchPoint)

            Next

            Return pinchPoints.ToList
        End Function

        ''' <summary>
        ''' Data binding of the calculated <see cref="ClientModel.ICurve"/> <see cref="DataTable">Points</see> property.
        ''' </summary>
        ''' <param name="curvesList">The <see cref="ClientModel.ICurve">ICurve</see> List.</param>
        ''' <remarks></remarks>
        Public Overrides Sub PopulatePoints(curvesList As IList(Of ClientModel.ICurve))
            If curvesList Is Nothing Then Throw New ArgumentNullException(NULL_REFERENCE_CURVESLIST)

            Dim CpTemp As ClientModel.ICurve = Nothing
            Dim ChTemp As ClientModel.ICurve = Nothing

            ' Keeps the last IColdCurve and the last IHotCurve found in the list and ignores other
            ' curve types. A missing hot or cold curve raises ArgumentNullException below.
            For Each item In curvesList
                If TypeOf item Is ClientModel.IColdCurve Then
                    CpTemp = item
                ElseIf TypeOf item Is ClientModel.IHotCurve Then
                    ChTemp = item
                End If
            Next

            If CpTemp Is Nothing Then Throw New ArgumentNullException(NULL_REFERENCE_COLDCURVE)
            If ChTemp Is Nothing Then Throw New ArgumentNullException(NULL_REFERENCE_HOTCURVE)


            ' Generate the temperature list
            ' Changed temperature (volatility) to minimum and maximum temp for P2
            If _HotPointList IsNot Nothing Then

                For Each item In _HotPointList
                    ' Each row gets the temperature first, then the heat load, both in the default
                    ' units; rows are appended to whatever the table already holds.
                    ChTemp.Points.Rows.Add(New Object() {item.Courbe1Y.Value(_UnitManager.DefaultTemperatureUnit), item.Courbe1X.Value(_UnitManager.DefaultHeatLoadUnit)})
                Next
            End If

            If _ColdPointList IsNot Nothing Then

                For Each item In _ColdPointList
                    CpTemp.Points.Rows.Add(New Object() {item.Courbe1Y.Value(_UnitManager.DefaultTemperatureUnit), item.Courbe1X.Value(_UnitManager.DefaultHeatLoadUnit)})
                Next

            End If

        End Sub

        Public Overrides Sub PopulatePointsFromStreams(ByRef coldCurve As ClientModel.ICurve, ByRef hotCurve As ClientModel.ICurve, hotStream As Model.PinchStreamInfo, coldStream As Model.PinchStreamInfo)
            Throw New NotImplementedException(USE_COMPOSITE_INSTEAD)
        End Sub

        ''' <summary>
        ''' Disposes each point and empties the list in place; a Nothing list is left untouched.
        ''' </summary>
        Private Shared Sub DisposeAndClearPinchPointList(ByRef pinchPoints As IList(Of Model.PinchPoint))
            If pinchPoints IsNot Nothing Then
                For Each pp In pinchPoints
                    pp.Dispose()
                Next

                pinchPoints.Clear()
            End If
        End Sub

#Region "IDisposable Support"
        ''' <summary>
        ''' The point lists and the hot starting point are disposed only when disposing is True. The
        ''' references are dropped in both cases, after the base class has run its own Dispose.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            MyBase.Dispose(disposing)

            If (disposing) Then
                If (_HotPointList IsNot Nothing) Then
                    For Each item In _HotPointList
                        item.Dispose()
                    Next
                    _HotPointList.Clear()
                End If

                If (_ColdPointList IsNot Nothing) Then
                    For Each item In _ColdPointList
                        item.Dispose()
                    Next
                    _ColdPointList.Clear()
                End If

                If _HotStartingPoint IsNot Nothing Then
                    _HotStartingPoint.Dispose()
                End If
            End If


            _HotStartingPoint = Nothing
            _HotPointList = Nothing
            _ColdPointList = Nothing

        End Sub

#End Region 'IDisposable Support

#End Region 'Methods

    End Class
End Namespace
