' Prepares pinch-point data for the exchanger composite-curve control and refreshes parts of its
' display. SanitizePinchPoints and SanitizePinchPointsSelection each copy the incoming points, in
' order, into a new collection. Near-zero heat loads become either exactly 0 kW or a
' Decimal.MaxValue marker, and later steps compare against that marker to drop a point from one
' curve. For selections, AllStreamPointsDifferents chooses between DifferentStreams,
' DifferentStreamsIndividual and MixedStreams. SanitizePinchPoints also stores the hot curve's
' starting temperature in mdecHotStartingPoint, while the remaining methods relocalize labels and
' recolor the ΔTmin box from the validation stack.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.PinchI.PinchPoint
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Units

Namespace HeatExchange.PinchI
Partial Public Class ExchangerCurves
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Scans the whole validation stack for an entry named "Process Heating and Cooling" with
    ''' property 1, and shows tbDTMin in the invalid color if one exists. The stack is emptied into
    ''' stTemp and then pushed back, so callers find the same items in the same order: with A on top
    ''' of B, stTemp holds B above A, and popping that back puts A on top again.
    ''' </summary>
    Private Sub UpdateInvalidTextbox(ByVal ErrorStack As Stack(Of ValidationItem))
        Dim stTemp As New Stack(Of ValidationItem)
        Dim myStep As New ValidationItem
        ' The color is reset first so that an error flagged earlier clears once the stack no
        ' longer holds it.
        tbDTMin.ForeColor = Util.Constants.VALID_FORECOLOR
        While ErrorStack.Count > 0
            myStep = ErrorStack.Pop()
            stTemp.Push(myStep)
            If myStep.Name = "Process Heating and Cooling" Then
                Select Case myStep.PropertyID
                    Case 1
                        tbDTMin.ForeColor = Util.Constants.INVALID_FORECOLOR
                End Select
            End If
        End While
        While stTemp.Count > 0
            ErrorStack.Push(stTemp.Pop)
        End While
    End Sub

    ''' <summary>
    ''' Reloads every caption from ResourcesUtil so the control follows the current language;
    ''' calling it again just overwrites the text.
    ''' </summary>
    Private Sub UpdateFormLabels()
        Label3.Text = ResourcesUtil.GetString(STR_CASE_ANALYSED)
        Label1.Text = ResourcesUtil.GetString(STR_CURVE_TYPE)
        Label25.Text = ResourcesUtil.GetString(STR_HOT_COMPOSITE)
        Label24.Text = ResourcesUtil.GetString(STR_COLD_COMPOSITE)
        Label26.Text = ResourcesUtil.GetString(STR_PINCH_LOCATION)
        Label2.Text = ResourcesUtil.GetString(STR_TMIN_RANGE)
        Label4.Text = ResourcesUtil.GetString(STR_TO)
        lblXSteps.Text = ResourcesUtil.GetString(STR_STEP_INTERVAL)
        lbDTMin.Text = ResourcesUtil.GetString(STR_MINIMUM_TEMP_APPROACH_TMIN)
        lbCurveNotAvailable.Text = ResourcesUtil.GetString(STR_CURVE_NOT_AVAILABLE)
        radioViewSelection.Text = ResourcesUtil.GetString(STR_VIEW_SELECTED_STREAMS)
        radioViewAll.Text = ResourcesUtil.GetString(STR_VIEW_ALL_STREAMS)
        lbDemand.Text = ResourcesUtil.GetString(STR_COLD_STREAMS_DEMANDS)
        lbSource.Text = ResourcesUtil.GetString(STR_HOT_STREAMS_SOURCES)
        TabExchangers.Text = ResourcesUtil.GetString(STR_EXCHANGERS)
        TabStreams.Text = ResourcesUtil.GetString(STR_STREAMS)
        rbIncludeUnmatchedEffluent.Text = ResourcesUtil.GetString(STR_INCLUDE_UTILITY_WATSE_HEAT_EFFLUENT_STREAMS)
        cboCursorLine.Text = ResourcesUtil.GetString(STR_CURSOR_LINE)
        cmdResetZoom.Text = ResourcesUtil.GetString(STR_RESET_ZOOM)
    End Sub
    ''' <summary>
    ''' Trouver la température (Y) du premier point dont le X chaud est valide
    ''' </summary>
    Private Function TrouverPremierPointChaud(ByVal arrPinchPoints As PinchPointCollection) As Decimal
        ' Points are scanned in collection order, and the first valid hot X wins, with its Y
        ' returned in the controller's default temperature unit.
        Dim i As Integer
        For i = 0 To arrPinchPoints.Count - 1
            If UnitUtil.IsValidNumber(arrPinchPoints(i).Courbe2XHot) Then
                Return arrPinchPoints(i).Courbe2Y.Value(mobjController.DefaultUnits(enumUnitType.Temperature))
            End If
        Next i
        ' When no point has a valid hot X, including an empty collection, Nothing yields 0 for a
        ' Decimal return.
        Return Nothing
    End Function
    ''' <summary>
    ''' Cette méthode permet de nettoyer le tableau de pinch virtuel.
    ''' Il vire les points chauds qui sont superflus pour la construction
    '''  des courbes
    '''     - Lorsque valeur = 0 ou Série de valeurs = 0
    ''' </summary>
    ''' <param name="ColdThreshold">True pour garder Points supplémentaires quand X Cold =0</param>
    Private Function SanitizePinchPoints(ByVal PinchPoints As PinchPointCollection,
                                         Optional ByVal ColdThreshold As Boolean = False) As PinchPointCollection

        'Vidage des Points chauds qui ont xCourbe2 = 0
        Dim arrSorted As PinchPointCollection
        Dim bFlag As Boolean = True
        Dim decCold, decHot As Decimal

        'Initialiser les valeurs lorsque null...
        decCold = Decimal.MaxValue
        ' decCold and decHot hold the last accepted cold and hot X in kW. They start at
        ' Decimal.MaxValue, the same value used as the drop marker, and are replaced only by X
        ' values that pass IsValidNumber.
        decHot = Decimal.MaxValue

        arrSorted = New PinchPointCollection
        For Each item As PinchPoint.PinchPoint In PinchPoints
            ' Loads are rounded to 5 decimals in kW before the zero test, so 0.000004 kW counts as
            ' zero. With ColdThreshold False, a zero cold X becomes the MaxValue marker and a zero
            ' hot X becomes exactly 0 kW; with True the roles swap, so the cold curve keeps its
            ' zero point and the hot one drops it.
            If ColdThreshold = False Then
                If Math.Round((item.Courbe2XCold.Value(HeatLoad.Unit.KiloWatt)), 5) = 0 Then
                    item.Courbe2XCold = New HeatLoad(Decimal.MaxValue)
                End If
                If Math.Round((item.Courbe2XHot).Value(HeatLoad.Unit.KiloWatt), 5) = 0 Then
                    item.Courbe2XHot = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                End If
            Else
                If Math.Round(item.Courbe2XCold.Value(HeatLoad.Unit.KiloWatt), 5) = 0 Then
                    item.Courbe2XCold = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                End If
                If Math.Round((item.Courbe2XHot).Value(HeatLoad.Unit.KiloWatt), 5) = 0 Then
                    item.Courbe2XHot = New HeatLoad(Decimal.MaxValue)
                End If
            End If

            ' Each X is compared with the last X that was kept, after that point's own
            ' replacement. When that value passes IsValidNumber, a smaller X is marked with
            ' MaxValue, so a curve read in order has no decreasing step. Example: previous hot X
            ' 120 kW, current 80 kW, and the current one becomes MaxValue.
            If UtilModule.IsValidNumber(decCold) AndAlso decCold > item.Courbe2XCold.Value(HeatLoad.Unit.KiloWatt) Then
                item.Courbe2XCold = New HeatLoad(Decimal.MaxValue)
            End If
            If UtilModule.IsValidNumber(decHot) AndAlso decHot > item.Courbe2XHot.Value(HeatLoad.Unit.KiloWatt) Then
                item.Courbe2XHot = New HeatLoad(Decimal.MaxValue)
            End If

            ' Curve 1 gets no marker: an invalid X or Y is replaced by 0 so the point still has
            ' coordinates.
            If Not (UnitUtil.IsValidNumber(item.Courbe1X)) Then
                item.Courbe1X = New GalviNor.Units.HeatLoad(0)
            End If
            If Not (UnitUtil.IsValidNumber((item.Courbe1Y))) Then
                item.Courbe1Y = New GalviNor.Units.Temperature(0)
            End If
            ' Points keep their input order; nothing here sorts them.
            arrSorted.Add(item)
            ' The references are updated only after the checks above, so each point is compared
            ' with the previously kept X and not with itself.
            If UtilModule.IsValidNumber(item.Courbe2XCold.Value(HeatLoad.Unit.KiloWatt)) Then decCold = item.Courbe2XCold.Value(HeatLoad.Unit.KiloWatt)
            If UtilModule.IsValidNumber(item.Courbe2XHot.Value(HeatLoad.Unit.KiloWatt)) Then decHot = item.Courbe2XHot.Value(HeatLoad.Unit.KiloWatt)
        Next

        ' Walks the leading points whose hot X is 0 kW or the MaxValue marker; the run ends at the
        ' first point with any other hot X, or at the end of the collection.
        Dim i As Integer = 0

        While i < arrSorted.Count AndAlso
                ((arrSorted(i).Courbe2XHot.Value(HeatLoad.Unit.KiloWatt) = 0) Or
                ((arrSorted(i).Courbe2XHot.Value = Decimal.MaxValue)))
            ' When the first point has a nonzero cold X, a leading point followed by another 0 kW
            ' hot point is marked MaxValue, so only the last zero of the run remains. The i <
            ' Count - 2 test keeps i + 1 in range. Example: hot X 0, 0, 0, 50 kW makes points 0
            ' and 1 MaxValue, the test fails at i = 2, and the loop stops at i = 3.
            If arrSorted(0).Courbe2XCold.Value(HeatLoad.Unit.KiloWatt) <> 0 And
                    i < arrSorted.Count - 2 AndAlso
                    arrSorted(i + 1).Courbe2XHot.Value(HeatLoad.Unit.KiloWatt) = 0 Then
                arrSorted(i).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
            End If
            i += 1
        End While

        ' The last point of the leading run, index 2 in that example, becomes the hot curve's
        ' zero-load start, and its Y goes into mdecHotStartingPoint. If every point was in the
        ' run, i equals Count and the last point is used.
        If i > 0 Then
            arrSorted(i - 1).Courbe2XHot = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            mdecHotStartingPoint = arrSorted(i - 1).Courbe2Y.Value(mobjController.DefaultUnits(enumUnitType.Temperature))
        ElseIf i = 0 Then
            ' With no leading run the first point is used; this branch reads index 0, so the
            ' collection must not be empty.
            mdecHotStartingPoint = arrSorted(i).Courbe2Y.Value(mobjController.DefaultUnits(enumUnitType.Temperature))
            arrSorted(i).Courbe2XHot = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        End If
        Return arrSorted

    End Function
    ''' <summary>
    ''' Cette méthode est utilisée en remplacement pour lorsque la courbe de la liste d'objets PinchPoint n'est associée
    ''' qu'à un seul objet PinchPointStream
    ''' </summary>
    Private Function SanitizePinchPointsSelection(ByVal PinchPoints As PinchPointCollection, ByVal Streams As ProcessStreams) _
    As PinchPointCollection
        'Vidage des Points chauds qui ont xCourbe2 = 0
        Dim arrSorted As PinchPointCollection

        ' Unlike SanitizePinchPoints, both curves' near-zero X values become exactly 0 kW here,
        ' and no MaxValue markers are set before the dispatch.
        arrSorted = New PinchPointCollection
        For Each item As PinchPoint.PinchPoint In PinchPoints
            If Math.Round((item.Courbe2XCold.Value(HeatLoad.Unit.KiloWatt)), 5) = 0 Then
                item.Courbe2XCold = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            End If
            If Math.Round((item.Courbe2XHot).Value(HeatLoad.Unit.KiloWatt), 5) = 0 Then
                item.Courbe2XHot = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            End If
            arrSorted.Add(item)
        Next
        ' Points are traced before and after the dispatch, so the two traces show what the
        ' stream-specific step changed.
        PinchPointCollection.TracePinchPoints(arrSorted)
        Streams.TraceStreams()

        ' When the first temperatures differ, the controller's GlobalDeltaT flag picks between
        ' DifferentStreams and DifferentStreamsIndividual; otherwise MixedStreams handles the
        ' points.
        If AllStreamPointsDifferents(arrSorted) Then
            If mobjController.GlobalDeltaT Then
                DifferentStreams(arrSorted, Streams)
            Else
                DifferentStreamsIndividual(arrSorted, Streams)
            End If
        Else
            MixedStreams(arrSorted, Streams)
        End If

        PinchPointCollection.TracePinchPoints(arrSorted)

        Return arrSorted
    End Function
    ''' <summary>
    ''' Détermine si tous les points sont différent. Cas où CC = CH
    ''' </summary>
    Private Function AllStreamPointsDifferents(ByVal Points As PinchPointCollection) As Boolean
        ' Returns True only for at least four points whose first four Y values each differ from
        ' their neighbour; points 0 and 2 may still be equal. Example: 150, 120, 80, 40 gives
        ' True, while 150, 150, 80, 40 gives False. Any exception goes to ExceptionAppend and is
        ' reported as False.
        Try
            If Points.Count < 4 Then Return False
            ' And does not short-circuit, so all three comparisons are evaluated.
            Return (Not (Points(0).Courbe2Y = Points(1).Courbe2Y) And
                        Not (Points(1).Courbe2Y = Points(2).Courbe2Y) And
                        Not (Points(2).Courbe2Y = Points(3).Courbe2Y))
        Catch exp As Exception
            ExceptionAppend(exp)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Cette méthode prend une liste de PinchPoint et invalide les X des courbes chaude ou froide
    '''  aux points dont le Y correspond aux températures initiale et finale des deux courants
    ''' </summary>
    Private Sub DifferentStreams(ByVal arrPinchPoints As PinchPointCollection, ByVal Streams As ProcessStreams)
        ' Reads Streams(0), Streams(1) and points 0 to 3; from SanitizePinchPointsSelection it
        ' runs only after AllStreamPointsDifferents has confirmed at least four points. Each
        ' stream's initial and final temperature is matched against the first four Y values, and
        ' the matching point loses its X on the other stream's curve. A temperature with no match
        ' changes nothing.
        Dim ListeTemp As Temperature
        ' Only Streams(0) is tested: if it is cold, its temperatures mark hot X values and those
        ' of Streams(1) mark cold X; otherwise the roles swap. Example: cold 40 to 80, hot 150 to
        ' 120, Y values 150, 120, 80, 40: points 3 and 2 lose hot X, and points 0 and 1 lose cold
        ' X.
        If Streams(0).IsColdStream Then
            ListeTemp = Streams(0).InitialTemperature
            If ListeTemp = arrPinchPoints(0).Courbe2Y Then
                arrPinchPoints(0).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
            ElseIf ListeTemp = arrPinchPoints(1).Courbe2Y Then
                arrPinchPoints(1).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
            ElseIf ListeTemp = arrPinchPoints(2).Courbe2Y Then
                arrPinchPoints(2).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
            ElseIf ListeTemp = arrPinchPoints(3).Courbe2Y Then
                arrPinchPoints(3).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
            End If
            ListeTemp = Streams(0).FinalTemperature
            If ListeTemp = arrPinchPoints(0).Courbe2Y Then
                arrPinchPoints(0).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
            ElseIf ListeTemp = arrPinchPoints(1).Courbe2Y Then
                arrPinchPoints(1).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
            ElseIf ListeTemp = arrPinchPoints(2).Courbe2Y Then
                arrPinchPoints(2).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
            ElseIf ListeTemp = arrPinchPoints(3).Courbe2Y Then
                arrPinchPoints(3).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
            End If
            ListeTemp = Streams(1).InitialTemperature
            If ListeTemp = arrPinchPoints(0).Courbe2Y Then
                arrPinchPoints(0).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
            ElseIf ListeTemp = arrPinchPoints(1).Courbe2Y Then
                arrPinchPoints(1).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
            ElseIf ListeTemp = arrPinchPoints(2).Courbe2Y Then
                arrPinchPoints(2).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
            ElseIf ListeTemp = arrPinchPoints(3).Courbe2Y Then
                arrPinchPoints(3).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
            End If
            ListeTemp = Streams(1).FinalTemperature
            If ListeTemp = arrPinchPoints(0).Courbe2Y Then
                arrPinchPoints(0).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
            ElseIf ListeTemp = arrPinchPoints(1).Courbe2Y Then
                arrPinchPoints(1).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
            ElseIf ListeTemp = arrPinchPoints(2).Courbe2Y Then
                arrPinchPoints(2).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
            ElseIf ListeTemp = arrPinchPoints(3).Courbe2Y Then
                arrPinchPoints(3).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
            End If
        Else
            ListeTemp = Streams(0).InitialTemperature
            If ListeTemp = arrPinchPoints(0).Courbe2Y Then
                arrPinchPoints(0).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
            ElseIf ListeTemp = arrPinchPoints(1).Courbe2Y Then
                arrPinchPoints(1).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
            ElseIf ListeTemp = arrPinchPoints(2).Courbe2Y Then
                arrPinchPoints(2).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
            ElseIf ListeTemp = arrPinchPoints(3).Courbe2Y Then
                arrPinchPoints(3).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
            End If
            ListeTemp = Streams(0).FinalTemperature
            If ListeTemp = arrPinchPoints(0).Courbe2Y Then
                arrPinchPoints(0).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
            ElseIf ListeTemp = arrPinchPoints(1).Courbe2Y Then
                arrPinchPoints(1).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
            ElseIf ListeTemp = arrPinchPoints(2).Courbe2Y Then
                arrPinchPoints(2).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
            ElseIf ListeTemp = arrPinchPoints(3).Courbe2Y Then
                arrPinchPoints(3).Courbe2XCold = New HeatLoad(Decimal.MaxValue)
            End If
            ' In this branch Streams(1) takes the cold role, so its temperatures mark hot X
            ' values.
            ListeTemp = Streams(1).InitialTemperature
            If ListeTemp = arrPinchPoints(0).Courbe2Y Then
                arrPinchPoints(0).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
            ElseIf ListeTemp = arrPinchPoints(1).Courbe2Y Then
                arrPinchPoints(1).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
            ElseIf ListeTemp = arrPinchPoints(2).Courbe2Y Then
                arrPinchPoints(2).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
            ElseIf ListeTemp = arrPinchPoints(3).Courbe2Y Then
                arrPinchPoints(3).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
            End If
            ListeTemp = Streams(1).FinalTemperature
            If ListeTemp = arrPinchPoints(0).Courbe2Y Then
                arrPinchPoints(0).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
            ElseIf ListeTemp = arrPinchPoints(1).Courbe2Y Then
                arrPinchPoints(1).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
            ElseIf ListeTemp = arrPinchPoints(2).Courbe2Y Then
                arrPinchPoints(2).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
            ElseIf ListeTemp = arrPinchPoints(3).Courbe2Y Then
                arrPinchPoints(3).Courbe2XHot = New HeatLoad(Decimal.MaxValue)
            End If
        End If
    End Sub

End Class
End Namespace
