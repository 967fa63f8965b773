Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm.ClientModel
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Units

Namespace HeatExchange.PinchII.NetworkForm

    ''' <summary>
    ''' This class is a service used to calculate the points for the Grand Composite form.
    ''' </summary>
    Public Class GrandCompositePointsCalculatorService
        Inherits GenericCompositePointsCalculatorService

        ''' <summary>
        ''' Message for PopulatePointsFromStreams, which always throws here; per-stream hot and cold
        ''' points come from the composite service.
        ''' </summary>
        Public Const USE_COMPOSITE_INSTEAD As String = "Use the CompositePointsCalculatorService if you need these points."
        Public Const POPULATEPOINTS_LIST_ARGUMENT As String = "The curve list must contain exactly 1 grand composite curve."

        ''' <summary>
        ''' Default constructor
        ''' </summary>
        ''' <param name="network"></param>
        ''' <param name="unitManager"></param>
        ''' <param name="includeWastedHeat"></param>
        Public Sub New(ByVal network As ANetwork, ByVal unitManager As PinchIIUnitManager, ByVal includeWastedHeat As Boolean)
            If network Is Nothing Then Throw New ArgumentNullException(NULL_REFERENCE_NETWORK)
            If unitManager Is Nothing Then Throw New ArgumentNullException(NULL_REFERENCE_UNITMANAGER)

            ' Both fields must be set before CalculatePoints runs, since it reads the network and
            ' the unit manager.
            _Network = network
            _UnitManager = unitManager

            'Calcul de la courbe composee
            CalculatePoints(includeWastedHeat)
        End Sub

        ''' <summary>
        ''' Fills the curve data table with Grand Composite points data
        ''' </summary>
        ''' <param name="curvesList"></param>
        ''' <remarks></remarks>
        Public Overrides Sub PopulatePoints(curvesList As IList(Of ICurve))
            If curvesList Is Nothing Then Throw New ArgumentNullException(NULL_REFERENCE_CURVESLIST)
            ' An empty list or more than one curve is rejected; only that single entry is filled.
            If Not (curvesList.Count.Equals(1)) Then Throw New ArgumentException(POPULATEPOINTS_LIST_ARGUMENT)

            Dim grandComposite As ICurve = curvesList.ElementAt(0)
            If grandComposite Is Nothing Then Throw New ArgumentNullException(NULL_REFERENCE_GRANDCURVE)

            ' The point list stays Nothing when the network has no streams, leaving the curve
            ' table empty. Rows are appended, so a second call adds the same points again.
            If _PointList IsNot Nothing Then
                For Each pp As PinchPoint In _PointList
                    'on ajoute les donnés à la table des données
                    grandComposite.Points.Rows.Add(
                        (pp.Courbe1X.Value(_UnitManager.DefaultHeatLoadUnit)),
                        (pp.Courbe1Y.Value(_UnitManager.DefaultTemperatureUnit))
                    )
                Next
            End If

        End Sub

        ' <summary>
        ' Populate cold and hot points from Pinch Streams
        ' </summary>
        Public Overrides Sub PopulatePointsFromStreams(ByRef coldCurve As ICurve, ByRef hotCurve As ICurve, ByVal hotStream As PinchStreamInfo, ByVal coldStream As PinchStreamInfo)
            Throw New NotImplementedException(USE_COMPOSITE_INSTEAD)
        End Sub

    End Class

End Namespace
