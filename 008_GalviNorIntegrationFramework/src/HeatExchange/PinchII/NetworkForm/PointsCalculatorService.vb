Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm.ClientModel
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Units
Imports GalviNor.Util

Namespace HeatExchange.PinchII.NetworkForm

    ''' <summary>
    ''' Base for the curve services: it holds the network, unit manager and hot starting point, and
    ''' provides the point cleaning shared by subclasses.
    ''' </summary>
    Public MustInherit Class PointsCalculatorService
        Implements IPointsCalculatorService

        Public Const NULL_REFERENCE_COLDCURVE As String = "A cold curve parameter shouldn't be null"
        Public Const NULL_REFERENCE_CURVESLIST As String = "A list of curves shouldn't be null"
        Public Const NULL_REFERENCE_HOTCURVE As String = "A hot curve parameter shouldn't be null"
        Public Const NULL_REFERENCE_NETWORK As String = "A Network shouldn't be null"
        Public Const NULL_REFERENCE_PINCHCURVE As String = "A pinch curve parameter shouldn't be null"
        Public Const NULL_REFERENCE_UNITMANAGER As String = "An UnitManager shouldn't be null"

        Protected _Network As ANetwork = Nothing
        Protected _Streams As IList(Of PinchStreamInfo) = Nothing
        ''' <summary>
        ''' Stays at 0 °C until a calculation sets it.
        ''' </summary>
        Protected _HotStartingPoint As Temperature = New Temperature(0D, Temperature.Unit.Celsius)
        Protected _UnitManager As PinchIIUnitManager = Nothing

        ''' <summary>
        ''' All of the processes are executed in the Business Object Composite even if the user asks for another type of curve.
        ''' Once the critical points are correctly set, it's trivial to use these points for other types of curves.
        ''' </summary>
        ''' <param name="includeWastedHeat">If we should include wasted heat streams in the final points calculus.</param>
        Public MustOverride Sub CalculatePoints(ByVal includeWastedHeat As Boolean) Implements IPointsCalculatorService.CalculatePoints

        ''' <summary>
        ''' Calculates variable curve        
        ''' </summary>
        ''' <param name="curvesList"></param>
        Public MustOverride Sub PopulatePoints(ByVal curvesList As IList(Of ICurve)) Implements IPointsCalculatorService.PopulatePoints

        ''' <summary>
        ''' Populate cold and hot points from Pinch Streams
        ''' </summary>
        Public MustOverride Sub PopulatePointsFromStreams(ByRef coldCurve As ICurve, ByRef hotCurve As ICurve, ByVal hotStream As PinchStreamInfo, ByVal coldStream As PinchStreamInfo) Implements IPointsCalculatorService.PopulatePointsFromStreams

        ''' <summary>
        ''' Cleans the selected pinch points to be converted into curve points
        ''' </summary>
        ''' <param name="PinchPoints"></param>
        ''' <param name="HeatLoadUnit"></param>
        ''' <param name="TemperatureUnit"></param>
        ''' <remarks></remarks>
        Protected Function SanitizePinchPoints(ByVal PinchPoints As IEnumerable(Of PinchPoint), ByVal HeatLoadUnit As HeatLoad.Unit, ByVal TemperatureUnit As Temperature.Unit, Optional ByVal ColdThreshold As Boolean = False) As List(Of PinchPoint)
            'We sanitize from infinity points
            Dim newList As IList(Of PinchPoint) = New List(Of PinchPoint)
            Dim previousPointX2ColdValue As Decimal = 0
            Dim previousPointX2HotValue As Decimal = 0
            For Each p As PinchPoint In PinchPoints
                'A Test was added so that the Hot and Cold Zero values are kept.

                If Not ColdThreshold Then
                    ' Only one curve keeps its zero point. Without ColdThreshold, a zero cold X
                    ' becomes the -1 marker and a zero hot X becomes an explicit 0 in
                    ' HeatLoadUnit; with it, the reverse happens.
                    If p.Courbe2XCold.Value(HeatLoadUnit, 5).Equals(0) Then
                        p.Courbe2XCold = New HeatLoad(-1)
                    End If
                    If p.Courbe2XHot.Value(HeatLoadUnit, 5).Equals(0) Then
                        p.Courbe2XHot = New HeatLoad(0, HeatLoadUnit)
                    End If
                Else
                    If p.Courbe2XCold.Value(HeatLoadUnit, 5).Equals(0) Then
                        p.Courbe2XCold = New HeatLoad(0, HeatLoadUnit)
                    End If
                    If p.Courbe2XHot.Value(HeatLoadUnit, 5).Equals(0) Then
                        p.Courbe2XHot = New HeatLoad(-1)
                    End If
                End If


                'if this X coordinate is greater than the last X coordinate,
                'then we replace it with -1. This is to avoid having an
                'infinite slope between two successive blocks.
                If UtilModule.IsValidNumber(previousPointX2ColdValue) AndAlso previousPointX2ColdValue > p.Courbe2XCold.Value(HeatLoadUnit) Then
                    ' X must not decrease along the list. For example, if the previous cold X is 5
                    ' and the current one is 3, the current point gets -1.
                    p.Courbe2XCold = New HeatLoad(-1)
                End If

                If UtilModule.IsValidNumber(previousPointX2HotValue) AndAlso previousPointX2HotValue > p.Courbe2XHot.Value(HeatLoadUnit) Then
                    p.Courbe2XHot = New HeatLoad(-1)
                End If

                ' Courbe1X and Courbe1Y are the values plotted on the grand composite, so invalid
                ' ones become 0 instead of reaching the table.
                If Not UnitUtil.IsValidNumber(p.Courbe1X) Then
                    p.Courbe1X = New HeatLoad(0, HeatLoadUnit)
                End If

                If Not UnitUtil.IsValidNumber(p.Courbe1Y) Then
                    p.Courbe1Y = New Temperature(0, TemperatureUnit)
                End If

                ' The changes above also land on the caller's points, because they are made before
                ' cloning; the steps after the loop touch only the clones.
                newList.Add(DirectCast(p.Clone, PinchPoint))

                'on assigne comme valeur precedent si c'est une coordonnee valide des 2 stream
                ' A point marked -1 is not taken as the reference, so the next point is still
                ' compared with the last X that was kept. Cold X values 5, 3, 2 give 5, -1, -1.
                If p.Courbe2XCold.Value <> -1 Then previousPointX2ColdValue = p.Courbe2XCold.Value(HeatLoadUnit)
                If p.Courbe2XHot.Value <> -1 Then previousPointX2HotValue = p.Courbe2XHot.Value(HeatLoadUnit)
            Next

            'Trouver le premier point chaud de la courbe composee (modifie)
            'Le couple des courbes de cascade est modifie avec le MinimumheatSourcesEnergy
            '      on triouwe le premier point de la courbe chaud du stream chaud 
            '      et ajoute le nouveau point couple au point deja existant 
            'le nouveau point a temperature constante et debut d'une inflection (Hot Composite)
            'Exemple de  Premier Point chaud avec courbe chaud 
            '          X                   Y 
            '("Stream Hot Composite Segment (MW)","Stream Hot Composite Temperature (°C)") -12.87	  12.56
            '("Stream Cold Composite Segment (MW)","Stream Cold Composite Temperature (°C)") 0	      111		
            '	 0	    12.56 'le debut de l'inflection de T=12.56

            'Trouver la courbe de base de reference de depart au point 0 
            Dim IndexToStartFromHotCurve As Integer = 0

            ' Skips the leading points whose hot X is 0 or -1; the loop stops at the first real
            ' hot load or at the end of the list.
            While IndexToStartFromHotCurve < newList.Count AndAlso (newList.Item(IndexToStartFromHotCurve).Courbe2XHot.Value(HeatLoadUnit).Equals(0) Or newList.Item(IndexToStartFromHotCurve).Courbe2XHot.Value = -1)
                'Chercher le premier point (ET le seul point) ou l'inflection est a temperature constante

                '       (0,CourbeChaudDebutCouple,TempInflectionChaudDebutCouple) / courbeFroidDebutCouple 
                '           CourbeChaudDebutCouple to change MINIMUM ENERGY
                '        0 / xMe Courbe Froide / TempInflectionFroide

                If Not newList.Item(0).Courbe2XCold.Value(HeatLoadUnit).Equals(0) _
                        And IndexToStartFromHotCurve < newList.Count - 2 Then
                    ' When the first cold X is not zero, each point followed by another zero hot
                    ' point is marked -1, so only the last point of a zero run stays at 0. The
                    ' last two points are never marked. For example, hot X values 0, 0, 0, 40
                    ' become -1, -1, 0, 40, and the loop stops at index 3.
                    If newList.Item(IndexToStartFromHotCurve + 1).Courbe2XHot.Value(HeatLoadUnit).Equals(0) Then
                        newList.Item(IndexToStartFromHotCurve).Courbe2XHot = New HeatLoad(-1)
                    End If
                End If
                IndexToStartFromHotCurve = IndexToStartFromHotCurve + 1
            End While

            ' The point just before the first real hot load is anchored at hot X 0, and its
            ' temperature becomes the hot starting point.
            If IndexToStartFromHotCurve > 0 Then
                'on change le Minimum Hot utility en rapatriant le point le plus bas de la courbe chaude est changer la temperature 
                newList.Item(IndexToStartFromHotCurve - 1).Courbe2XHot = New HeatLoad(0, HeatLoadUnit)
                _HotStartingPoint = DirectCast(newList.Item(IndexToStartFromHotCurve - 1).Courbe2Y.Clone, Temperature)
            ElseIf IndexToStartFromHotCurve = 0 AndAlso newList.Count > 0 Then
                ' When the first point already has a real hot load, it is forced to 0 instead. An
                ' empty list is returned empty.
                _HotStartingPoint = DirectCast(newList.Item(IndexToStartFromHotCurve).Courbe2Y.Clone, Temperature)
                newList.Item(IndexToStartFromHotCurve).Courbe2XHot = New HeatLoad(0, HeatLoadUnit)
            End If
            Return newList
        End Function


        ''' <summary> 
        ''' TrouverPremierPointChaud
        ''' Trouve le premier point chaud de la composite pour son utilisation dans les différentes courbes
        ''' </summary> 
        ''' <param name="arrPinchPoints">Une collection de points calcules par DllcanPinch</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Function TrouverPremierPointChaud(ByVal arrPinchPoints As IEnumerable(Of PinchPoint)) As Temperature

            ' Returns the temperature of the first point with a valid hot X; if there is none, it
            ' returns 0 in base units.
            Dim intIndex As Integer
            For intIndex = 0 To arrPinchPoints.Count - 1
                ' On verifie si c'est un point chaud
                ' à une temperature constante et un vrai changement de phase
                If UnitUtil.IsValidNumber(arrPinchPoints(intIndex).Courbe2XHot) Then
                    Return DirectCast(arrPinchPoints(intIndex).Courbe2Y.Clone, Temperature)
                End If
            Next
            Return New Temperature(0, Temperature.Unit.BaseUnit)
        End Function

#Region "IDisposable Support"
        Private disposedValue As Boolean ' Pour détecter les appels redondants

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    If _HotStartingPoint IsNot Nothing Then
                        _HotStartingPoint.Dispose()
                    End If
                End If
                ' Released whether or not disposing is True, so the finalizer path also drops
                ' these references.
                _HotStartingPoint = Nothing
                _Network = Nothing
                _UnitManager = Nothing
            End If
            Me.disposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Ne modifiez pas ce code. Insérez le code de nettoyage dans Dispose(ByVal disposing As Boolean).
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class


End Namespace
