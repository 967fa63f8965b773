' Computes curve points, with or without wasted heat, and fills the given curves.
' PopulatePointsFromStreams takes its two curves ByRef, so it may hand back different curve
' objects.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports System
Imports System.Collections.Generic

Namespace HeatExchange.PinchII.NetworkForm.ClientModel
    Public Interface IPointsCalculatorService
        Inherits IDisposable

        Sub CalculatePoints(ByVal includeWastedHeat As Boolean)
        Sub PopulatePoints(ByVal curvesList As IList(Of ICurve))
        Sub PopulatePointsFromStreams(ByRef coldCurve As ICurve, ByRef hotCurve As ICurve, ByVal hotStream As PinchStreamInfo, ByVal coldStream As PinchStreamInfo)

    End Interface
End Namespace
