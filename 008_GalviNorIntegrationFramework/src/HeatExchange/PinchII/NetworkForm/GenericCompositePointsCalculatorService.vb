Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm.ClientModel
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Units

Namespace HeatExchange.PinchII.NetworkForm

    ''' <summary>
    ''' Shared calculation for composite-type curves: builds the pinch point list, cleans it, and
    ''' locates the pinch in the user's default units.
    ''' </summary>
    Public MustInherit Class GenericCompositePointsCalculatorService
        Inherits PointsCalculatorService

        Public Const NULL_REFERENCE_GRANDCURVE As String = "A grand curve parameter shouldn't be null"


        Protected _PointList As IList(Of PinchPoint)
        Protected _PinchPointXValue As Double
        Protected _HotPinchTemperature As Temperature
        Protected _ColdPinchTemperature As Temperature
        ''' <summary>
        ''' Set to -1 when no point matches either pinch temperature.
        ''' </summary>
        Protected _intPinchIndex As Integer

        ''' <summary>
        ''' Generate the list of Rectangles needed for the Composite Curve.
        ''' </summary>
        ''' <param name="includeWastedHeat">If we should include wasted heat in the final points calculus.</param>
        ''' <remarks></remarks>
        Public Overrides Sub CalculatePoints(ByVal includeWastedHeat As Boolean)
            'Indicate if we have a valid utility targets.
            Dim utilityValidateTargets As Boolean = False
            Dim newDllCanPinch As New DllCanPinch(False)
            Dim arrRectangles As IList(Of PinchStreamInfo) = New List(Of PinchStreamInfo)
            ' These stay in base units unless points are found; then they switch to the user's
            ' default units before cleaning and the pinch search.
            Dim heatLoadUnit As HeatLoad.Unit = HeatLoad.Unit.BaseUnit
            Dim temperatureUnit As Temperature.Unit = Temperature.Unit.BaseUnit

            'On génère la liste des streams utilisés dans les calculs
            ' le parametre montre si les streams de recuperation sont inclus dans le calcul du pincement 
            _Streams = TargetingTool.GenerateStreamsList(_Network, _Network.TargetingTool.DiagnosisList, includeWastedHeat)

            'On commence par recuperer chaque rectangle dans un itérateur
            If _Streams.Count > 0 Then
                '1- S'il y a des streams, on fait le calcul, sinon, on offre de creer un stream 
                For Each clModelStream As PinchStreamInfo In _Streams
                    'on verifie si les stream chauds et froid sont valides 
                    '   Vu qu'on utilise les températures seulement pour les calculs, on doit verifier si les streams on une temperature Source Valide
                    '   on la verifie avec la validation des Streams du TargetingTools
                    If clModelStream.Stream.IsValid And TargetingTool.ValidateStream(clModelStream.Stream) Then
                        ' Only streams that pass both checks reach the calculus; the rest are
                        ' skipped without notice.
                        arrRectangles.Add(clModelStream)
                    End If
                Next
                '2- Calcul des points critiques pour les courbes T-HEAT (Cascade, Composite and grand composite) 
                '   et generation de l'objet DllCanPinch qui sert a calculer les points
                _PointList = newDllCanPinch.Calculus(_Network.GlobalDt, arrRectangles, (_Network.DTMinType = DTMinType.IndividualContribution))

                'Si la cible de utility chaud et froid est donnée (positive) et =0 on peaufine le calcul de la cascade
                If newDllCanPinch.MinimumColdUtility <= -1 Then
                    'on doit remonter la courbe de composition tout en verifiant que les stream retenus sont compatibles au dTmin
                    '   Remonter la courbe de composition = diminuer le Min des Temperatures Hots Composites en faveur de Cold Composites
                    '   Pour ce faire on doit changer le debit calorifique des Streams TotalHeat Chauds et CP froids 
                    'C'est pour ça, que notre supposition nest correcte que si le MinimumColdUtility =-1 donc False
                    utilityValidateTargets = True
                End If

                'on Set la valeur du pinch semi-options de recod
                _HotPinchTemperature = New Temperature(newDllCanPinch.HotPinchTemperature, Temperature.Unit.Celsius)
                ' The library reports both pinch temperatures in Celsius; they are converted to
                ' the requested unit when compared.
                _ColdPinchTemperature = New Temperature(newDllCanPinch.ColdPinchTemperature, Temperature.Unit.Celsius)

                ' With no points, the list is left empty and the hot starting point keeps its
                ' value.
                If _PointList.Count > 0 Then
                    'Important : On trouve le premier point , ensuite on caclul le pinch
                    _HotStartingPoint = TrouverPremierPointChaud(_PointList)

                    temperatureUnit = _UnitManager.DefaultTemperatureUnit
                    heatLoadUnit = _UnitManager.DefaultHeatLoadUnit

                    ' The utility flag becomes ColdThreshold, which decides which curve keeps zero
                    ' heat loads. SanitizePinchPoints always reassigns _HotStartingPoint,
                    ' replacing the value found just before.
                    _PointList = SanitizePinchPoints(_PointList, heatLoadUnit, temperatureUnit, utilityValidateTargets)
                End If

                'Calcul du point de pincement
                CalculatePinchPoint(heatLoadUnit, temperatureUnit)
            End If
        End Sub

        ''' <summary>
        ''' Calculates the Pinch Point in respect of set temperature and heat load units
        ''' </summary>
        ''' <param name="heatLoadUnit"></param>
        ''' <param name="TemperatureUnit"></param>
        ''' <remarks></remarks>
        Protected Sub CalculatePinchPoint(ByVal heatLoadUnit As HeatLoad.Unit, ByVal TemperatureUnit As Temperature.Unit)

            Dim hotCompositeCurveApproachThruPinch As Boolean = False
            Dim coldCompositeCurveApproachThruPinch As Boolean = False
            Dim pinchPointCoordinate As Decimal
            Dim PinchIndex As Integer = -1

            'The Pinch point coordinate. 
            'The Pinch Point is the Threshold point
            If _HotPinchTemperature.Value(Temperature.Unit.Celsius).Equals(-1) Or _ColdPinchTemperature.Value(Temperature.Unit.Celsius).Equals(-1) Then
                ' Early exit sets _PinchPointXValue to 0 and _intPinchIndex to -1, as with no match.
                _PinchPointXValue = 0
                _intPinchIndex = -1
                Exit Sub
            End If
            ' The first point whose temperature exactly equals either pinch temperature wins, and
            ' on a single point the cold pinch is tested first. Its X comes from the composite
            ' curve that matched.
            For count As Integer = 0 To _PointList.Count - 1
                If coldCompositeCurveApproachThruPinch = False And _PointList(count).Courbe2Y.Value(TemperatureUnit).Equals(_ColdPinchTemperature.Value(TemperatureUnit)) Then
                    pinchPointCoordinate = _PointList(count).Courbe2XCold.Value(heatLoadUnit)
                    coldCompositeCurveApproachThruPinch = True
                    PinchIndex = count
                    Exit For
                ElseIf hotCompositeCurveApproachThruPinch = False And _PointList(count).Courbe2Y.Value(TemperatureUnit).Equals(_HotPinchTemperature.Value(TemperatureUnit)) Then
                    pinchPointCoordinate = _PointList(count).Courbe2XHot.Value(heatLoadUnit)
                    hotCompositeCurveApproachThruPinch = True
                    PinchIndex = count
                    Exit For
                End If
            Next

            ' With no match the coordinate stays 0 and the index -1.
            _PinchPointXValue = Convert.ToDouble(pinchPointCoordinate)

            _intPinchIndex = PinchIndex

        End Sub

        ''' <summary>
        ''' Dispose this object
        ''' </summary>
        ''' <param name="disposing"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' On its first run the base call disposes and clears _HotStartingPoint, so the check
            ' below then finds Nothing.
            MyBase.Dispose(disposing)

            If disposing Then
                ' Each point is disposed before the list is cleared; the list is Nothing if no
                ' streams were found.
                If _PointList IsNot Nothing Then
                    For Each pp As PinchPoint In _PointList
                        pp.Dispose()
                    Next
                    _PointList.Clear()
                End If

                If _HotPinchTemperature IsNot Nothing Then
                    _HotPinchTemperature.Dispose()
                End If
                If _ColdPinchTemperature IsNot Nothing Then
                    _ColdPinchTemperature.Dispose()
                End If

                If _HotStartingPoint IsNot Nothing Then
                    _HotStartingPoint.Dispose()
                End If
            End If

            ' References are dropped even on the finalizer path, where disposing is False.
            _HotStartingPoint = Nothing

            _PointList = Nothing
            _HotPinchTemperature = Nothing
            _ColdPinchTemperature = Nothing
        End Sub

    End Class


End Namespace
