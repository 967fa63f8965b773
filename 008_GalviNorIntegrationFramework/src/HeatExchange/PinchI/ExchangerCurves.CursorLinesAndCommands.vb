' Part of a Windows Forms user control that draws heat-exchange curves: it adjusts pinch-point
' coordinates for two-stream cases, writes cursor annotations naming the streams crossed at a
' temperature or heat load, exports or print-previews charts, and handles the curve, case, ΔTmin
' and button events. The handlers share form state: the stream list marrStreams, the
' composite-curve pinch points, the chart holder mobjGraphs and the selected-curve fields.
' Combo-box handlers first map the chosen text to an enum field, then refresh data and redraw in a
' fixed order, so the drawing always reads the new selection. Button handlers set the numeric
' mintSelectedGraphic instead.
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports System.Drawing.Drawing2D
Imports System.Windows
Imports GalviNor.Integration.Framework.DB.DAO.HeatExchange
Imports GalviNor.Integration.Framework.DB.DAO
Imports GalviNor.Integration.Framework.DB.Compiler
Imports GalviNor.Integration.Framework.DB.Log
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.PinchI.PinchPoint
Imports GalviNor.Integration.Framework.CanPinch
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Parser.Classification
Imports GalviNor.Integration.Framework.HeatExchange.Utility
Imports System.Xml.Serialization
Imports System.Text
Imports System.Windows.Forms.DataVisualization.Charting

Namespace HeatExchange.PinchI
''' <summary>
''' Display exchanger return curve
''' </summary>
Partial Public Class ExchangerCurves
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Carriage return plus line feed, used to put each stream name on its own line in the cursor
    ''' annotation text.
    ''' </summary>
    Private Const NEW_LINE As String = vbCrLf

    ''' <summary>
    ''' For a pair made of one hot and one cold stream, compares each stream's start and end
    ''' temperature, shifted by its TemperatureContribution, with Courbe2Y of pinch points 0 to 3.
    ''' The cold stream is shifted up and sets Courbe2XHot, and the hot stream is shifted down and
    ''' sets Courbe2XCold. Each chain stops at the first match, so only one pinch point per
    ''' temperature becomes -1. When there is no earlier match, indices up to 3 are read, so the
    ''' collection needs four entries.
    ''' </summary>
    Private Sub DifferentStreamsIndividual(ByVal arrPinchPoints As PinchPoint.PinchPointCollection, _
                                 ByVal Streams As Stream.ProcessStreams)
        ' The branches mirror each other: whichever index holds the cold stream gets the upward
        ' shift (Add), and the other gets the downward shift (Substract).
        If Streams(0).IsColdStream Then
            Dim oInitialTemperature As Temperature = Streams(0).InitialTemperature.Add(Streams(0).TemperatureContribution)
            ' Example: cold stream starting at 40 with contribution 5 gives 45. If pinch point 1
            ' has Courbe2Y = 45 and point 0 does not, only point 1's Courbe2XHot becomes -1.
            If oInitialTemperature = arrPinchPoints(0).Courbe2Y Then
                arrPinchPoints(0).Courbe2XHot = New HeatLoad(-1)
            ElseIf oInitialTemperature = arrPinchPoints(1).Courbe2Y Then
                arrPinchPoints(1).Courbe2XHot = New HeatLoad(-1)
            ElseIf oInitialTemperature = arrPinchPoints(2).Courbe2Y Then
                arrPinchPoints(2).Courbe2XHot = New HeatLoad(-1)
            ElseIf oInitialTemperature = arrPinchPoints(3).Courbe2Y Then
                arrPinchPoints(3).Courbe2XHot = New HeatLoad(-1)
            End If
            Dim oFinalTemperature As Temperature = Streams(0).FinalTemperature.Add(Streams(0).TemperatureContribution)
            If oFinalTemperature = arrPinchPoints(0).Courbe2Y Then
                arrPinchPoints(0).Courbe2XHot = New HeatLoad(-1)
            ElseIf oFinalTemperature = arrPinchPoints(1).Courbe2Y Then
                arrPinchPoints(1).Courbe2XHot = New HeatLoad(-1)
            ElseIf oFinalTemperature = arrPinchPoints(2).Courbe2Y Then
                arrPinchPoints(2).Courbe2XHot = New HeatLoad(-1)
            ElseIf oFinalTemperature = arrPinchPoints(3).Courbe2Y Then
                arrPinchPoints(3).Courbe2XHot = New HeatLoad(-1)
            End If
            ' The second stream is shifted the opposite way, so its matches clear the cold-side X
            ' rather than the hot-side X.
            Dim oInitialTemperature2 As Temperature = Streams(1).InitialTemperature.Substract(Streams(1).TemperatureContribution)
            If oInitialTemperature2 = arrPinchPoints(0).Courbe2Y Then
                arrPinchPoints(0).Courbe2XCold = New HeatLoad(-1)
            ElseIf oInitialTemperature2 = arrPinchPoints(1).Courbe2Y Then
                arrPinchPoints(1).Courbe2XCold = New HeatLoad(-1)
            ElseIf oInitialTemperature2 = arrPinchPoints(2).Courbe2Y Then
                arrPinchPoints(2).Courbe2XCold = New HeatLoad(-1)
            ElseIf oInitialTemperature2 = arrPinchPoints(3).Courbe2Y Then
                arrPinchPoints(3).Courbe2XCold = New HeatLoad(-1)
            End If
            Dim oFinalTemperature2 As Temperature = Streams(1).FinalTemperature.Substract(Streams(1).TemperatureContribution)
            If oFinalTemperature2 = arrPinchPoints(0).Courbe2Y Then
                arrPinchPoints(0).Courbe2XCold = New HeatLoad(-1)
            ElseIf oFinalTemperature2 = arrPinchPoints(1).Courbe2Y Then
                arrPinchPoints(1).Courbe2XCold = New HeatLoad(-1)
            ElseIf oFinalTemperature2 = arrPinchPoints(2).Courbe2Y Then
                arrPinchPoints(2).Courbe2XCold = New HeatLoad(-1)
            ElseIf oFinalTemperature2 = arrPinchPoints(3).Courbe2Y Then
                arrPinchPoints(3).Courbe2XCold = New HeatLoad(-1)
            End If
        Else
            ' Mirror case: stream 0 is not cold, so its shifted-down temperatures clear
            ' Courbe2XCold, and stream 1's shifted-up temperatures clear Courbe2XHot.
            Dim oInitialTemperature As Temperature = Streams(0).InitialTemperature.Substract(Streams(0).TemperatureContribution)
            If oInitialTemperature = arrPinchPoints(0).Courbe2Y Then
                arrPinchPoints(0).Courbe2XCold = New HeatLoad(-1)
            ElseIf oInitialTemperature = arrPinchPoints(1).Courbe2Y Then
                arrPinchPoints(1).Courbe2XCold = New HeatLoad(-1)
            ElseIf oInitialTemperature = arrPinchPoints(2).Courbe2Y Then
                arrPinchPoints(2).Courbe2XCold = New HeatLoad(-1)
            ElseIf oInitialTemperature = arrPinchPoints(3).Courbe2Y Then
                arrPinchPoints(3).Courbe2XCold = New HeatLoad(-1)
            End If
            Dim oFinalTemperature As Temperature = Streams(0).FinalTemperature.Substract(Streams(0).TemperatureContribution)
            If oFinalTemperature = arrPinchPoints(0).Courbe2Y Then
                arrPinchPoints(0).Courbe2XCold = New HeatLoad(-1)
            ElseIf oFinalTemperature = arrPinchPoints(1).Courbe2Y Then
                arrPinchPoints(1).Courbe2XCold = New HeatLoad(-1)
            ElseIf oFinalTemperature = arrPinchPoints(2).Courbe2Y Then
                arrPinchPoints(2).Courbe2XCold = New HeatLoad(-1)
            ElseIf oFinalTemperature = arrPinchPoints(3).Courbe2Y Then
                arrPinchPoints(3).Courbe2XCold = New HeatLoad(-1)
            End If
            Dim oInitialTemperature2 As Temperature = Streams(1).InitialTemperature.Add(Streams(1).TemperatureContribution)
            If oInitialTemperature2 = arrPinchPoints(0).Courbe2Y Then
                arrPinchPoints(0).Courbe2XHot = New HeatLoad(-1)
            ElseIf oInitialTemperature2 = arrPinchPoints(1).Courbe2Y Then
                arrPinchPoints(1).Courbe2XHot = New HeatLoad(-1)
            ElseIf oInitialTemperature2 = arrPinchPoints(2).Courbe2Y Then
                arrPinchPoints(2).Courbe2XHot = New HeatLoad(-1)
            ElseIf oInitialTemperature2 = arrPinchPoints(3).Courbe2Y Then
                arrPinchPoints(3).Courbe2XHot = New HeatLoad(-1)
            End If
            Dim oFinalTemperature2 As Temperature = Streams(1).FinalTemperature.Add(Streams(1).TemperatureContribution)
            If oFinalTemperature2 = arrPinchPoints(0).Courbe2Y Then
                arrPinchPoints(0).Courbe2XHot = New HeatLoad(-1)
            ElseIf oFinalTemperature2 = arrPinchPoints(1).Courbe2Y Then
                arrPinchPoints(1).Courbe2XHot = New HeatLoad(-1)
            ElseIf oFinalTemperature2 = arrPinchPoints(2).Courbe2Y Then
                arrPinchPoints(2).Courbe2XHot = New HeatLoad(-1)
            ElseIf oFinalTemperature2 = arrPinchPoints(3).Courbe2Y Then
                arrPinchPoints(3).Courbe2XHot = New HeatLoad(-1)
            End If
        End If
    End Sub

    'Affiche seulement ce qu'il y a à affiche
    'dans le cas où on traite plusieurs courants
    'de soutirage et de fourniture
    Private Sub MixedStreams(ByVal arrPinchPoints As PinchPoint.PinchPointCollection, _
                                 ByVal Streams As Stream.ProcessStreams)
        'If the pinch point is defined by this stream initial/final temperature
        'set the othe stream coldheat/hotheat
        For Each oPinchPoint As PinchPoint.PinchPoint In arrPinchPoints
            ' Unlike DifferentStreamsIndividual, the raw start and end temperatures are compared
            ' with no contribution shift, and every pinch point is visited. Example: stream 0 cold
            ' 20→80, stream 1 hot 150→60, pinch Y = 80. The first test fails, so cold X is kept,
            ' and the second test passes, so hot X becomes -1.
            If Not oPinchPoint.Courbe2Y = Streams(0).InitialTemperature And Not oPinchPoint.Courbe2Y = Streams(0).FinalTemperature Then   'Si l'autre point de pincement est situé à la température finale
                If Streams(0).IsColdStream Then
                    oPinchPoint.Courbe2XCold = New HeatLoad(-1) 'Alors on le voit point plus à droite
                Else
                    oPinchPoint.Courbe2XHot = New HeatLoad(-1)
                End If
            End If

            ' If both streams are the same type, both tests write the same field. A pinch point
            ' matching neither stream loses both X values when the streams differ in type.
            If Not oPinchPoint.Courbe2Y = Streams(1).InitialTemperature And Not oPinchPoint.Courbe2Y = Streams(1).FinalTemperature Then   'Si l'autre point de pincement est situé à la température finale
                If Streams(1).IsColdStream Then
                    oPinchPoint.Courbe2XCold = New HeatLoad(-1) 'Alors on le voit point plus à droite
                Else
                    oPinchPoint.Courbe2XHot = New HeatLoad(-1)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the position of the first diagnosis whose Name equals ExchangerName using ordinal,
    ''' case-sensitive String.Equals. It returns -1 when the list is Nothing or nothing matches.
    ''' </summary>
    Private Function GetIndexOfExchanger(ByVal ExchangerName As String) As Integer
        Dim intReturn As Integer = -1
        If marrExchangers Is Nothing Then Return intReturn

        For Each oExchanger As AnalysisType.structExchangerDiagnosis In marrExchangers
            If oExchanger.Name.Equals(ExchangerName) Then
                ' IndexOf searches again by element equality, so it returns the first element
                ' equal to the match, which is the first such element when there are duplicates.
                intReturn = marrExchangers.IndexOf(oExchanger)
                Exit For
            End If
        Next
        Return intReturn
    End Function

    ''' <summary>
    ''' Refreshes the form and redraws the composite or grand composite curve before rendering it at
    ''' the given pixel size. Other curve types are rendered in whatever state they already hold.
    ''' The returned string comes directly from mobjGraphs.GraphToImage.
    ''' </summary>
    Function GraphToImagePath(ByVal Width As Integer, ByVal Height As Integer, ByVal CurveType As BaseFramework.Parser.CurveType) As String
        Me.RefreshForm()

        Select Case CurveType
            Case BaseFramework.Parser.CurveType.Composite
                Me.AffichageCourbe1()
            Case BaseFramework.Parser.CurveType.GrandComposite
                Me.AffichageCourbe2()
        End Select

        Return mobjGraphs.GraphToImage(Width, Height, CurveType)
    End Function

    ''' <summary>
    ''' Opens the chart control's print preview for the curve currently selected. A selection
    ''' outside the four listed types does nothing.
    ''' </summary>
    Private Sub PrintPreview(sender As Object, e As EventArgs)
        Select Case menumSelectedGraphic
            Case BaseFramework.Parser.CurveType.Composite
                mobjGraphs.Item(BaseFramework.Parser.CurveType.Composite).Chart.Printing.PrintPreview()
            Case BaseFramework.Parser.CurveType.GrandComposite
                mobjGraphs.Item(BaseFramework.Parser.CurveType.GrandComposite).Chart.Printing.PrintPreview()
            Case BaseFramework.Parser.CurveType.TargetHot
                mobjGraphs.Item(BaseFramework.Parser.CurveType.TargetHot).Chart.Printing.PrintPreview()
            Case BaseFramework.Parser.CurveType.TargetCold
                mobjGraphs.Item(BaseFramework.Parser.CurveType.TargetCold).Chart.Printing.PrintPreview()
        End Select
    End Sub

    ''' <summary>
    ''' Returns names of non-utility streams whose temperature range strictly contains Value. Hot
    ''' streams run from Initial (high) down to Final, and cold streams from Initial up to Final.
    ''' Endpoints are excluded: for a hot stream 150→60, Value 150 is not listed and Value 100 is.
    ''' </summary>
    Private Function GetStreamsAt(ByVal Value As Temperature, ByVal IsHot As Boolean) As List(Of String)
        Dim lst As New List(Of String)
        For Each s As Stream.ProcessStream In marrStreams
            If IsHot And s.IsHotStream And Not s.IsUtility Then
                If Value > s.FinalTemperature And Value < s.InitialTemperature Then
                    lst.Add(s.Name)
                End If
            ElseIf Not IsHot And s.IsColdStream And Not s.IsUtility Then
                If Value > s.InitialTemperature And Value < s.FinalTemperature Then
                    lst.Add(s.Name)
                End If
            End If
        Next
        Return lst
    End Function

    ''' <summary>
    ''' Converts a heat load into the temperature of the hot or cold composite curve at that load by
    ''' interpolating over the composite-curve pinch points. It then lists streams with the
    ''' temperature overload.
    ''' </summary>
    Private Function GetStreamsAt(ByVal Value As HeatLoad, ByVal IsHot As Boolean) As List(Of String)
        Dim ht As Temperature = AnalyseGlobaleController.InterpolateCCTemperature(marrCompositeCurvePinchPoints, Value, IsHot)
        Return GetStreamsAt(ht, IsHot)
    End Function

    ''' <summary>
    ''' Builds the annotation for a horizontal cursor. YValue is read as a temperature in the user's
    ''' current display unit and converted before the stream lookup, and the same temperature is
    ''' used for both the hot and cold lists.
    ''' </summary>
    Private Sub UpdateHCursorLineOverStreams(ByVal XValue As [Decimal], ByVal YValue As [Decimal])
        Dim strUnit As String = mobjController.MainController.DefaultUnitTemperature.CurrentUnitSymbol
        Dim unit As AUnit = UnitUtil.SymbolToUnit(strUnit, Temperature.Unit.BaseUnit)
        ' Header format is "label  value unit:" followed by a line break, and stream names are
        ' appended one per line after it.
        Dim strHotInfo As String = String.Format("{0}  {1}{2}:{3}", ResourcesUtil.GetString(STR_HOT_STREAMS), UtilModule.FormatNumber(YValue, 0, Nothing), strUnit, NEW_LINE)
        Dim strColdInfo As String
        Dim lstStreams As List(Of String) = GetStreamsAt(New Temperature(YValue, unit), True)
        For Each strStream As String In lstStreams
            strHotInfo += strStream + NEW_LINE
        Next
        ' With no hot stream, the header is discarded as well and the whole text becomes the "no
        ' hot stream" message.
        If lstStreams.Count = 0 Then
            strHotInfo = ResourcesUtil.GetString(STR_NO_HOT_STREAM)
        End If
        strColdInfo = String.Format("{0}  {1}{2}:{3}", ResourcesUtil.GetString(STR_COLD_STREAMS), UtilModule.FormatNumber(YValue, 0, Nothing), strUnit, NEW_LINE)
        lstStreams = GetStreamsAt(New Temperature(YValue, unit), False)
        For Each strStream As String In lstStreams
            strColdInfo += strStream + NEW_LINE
        Next
        If lstStreams.Count = 0 Then
            strColdInfo = ResourcesUtil.GetString(STR_NO_COLD_STREAM)
        End If
        mobjGraphs.UpdateCCStreamsAnnotation(strHotInfo, strColdInfo)
    End Sub

    ''' <summary>
    ''' Builds the annotation for a vertical cursor. XValue is a heat load in the display unit, and
    ''' the hot and cold composite curves are interpolated separately, so the two lists can refer to
    ''' different temperatures.
    ''' </summary>
    Private Sub UpdateVCursorLineOverStreams(ByVal XValue As [Decimal], ByVal YValue As [Decimal])
        Dim strHotInfo As String
        Dim strColdInfo As String
        Dim strHeatLoadUnit As String = mobjController.MainController.DefaultUnitHeatLoad.CurrentUnitSymbol
        Dim strTemperatureUnit As String = mobjController.MainController.DefaultUnitTemperature.CurrentUnitSymbol
        Dim unitTemperature As AUnit = UnitUtil.SymbolToUnit(strTemperatureUnit, Temperature.Unit.BaseUnit)
        Dim unitHeatLoad As AUnit = UnitUtil.SymbolToUnit(strHeatLoadUnit, HeatLoad.Unit.BaseUnit)
        Dim ht As Temperature = AnalyseGlobaleController.InterpolateCCTemperature(marrCompositeCurvePinchPoints, New HeatLoad(XValue, unitHeatLoad), True)
        Dim lt As Temperature = AnalyseGlobaleController.InterpolateCCTemperature(marrCompositeCurvePinchPoints, New HeatLoad(XValue, unitHeatLoad), False)
        Dim lstStreams As List(Of String)
        ' If interpolation yields no valid number, the no-stream message is shown without a
        ' lookup.
        If (UnitUtil.IsValidNumber(ht)) Then
            ' The interpolated temperature is converted back to the display unit for the header.
            strHotInfo = String.Format("{0}  {1}{2}:{3}", ResourcesUtil.GetString(STR_HOT_STREAMS), UtilModule.FormatNumber(ht.Value(unitTemperature), 0, Nothing), strTemperatureUnit, NEW_LINE)
            lstStreams = GetStreamsAt(ht, True)
            For Each strStream As String In lstStreams
                strHotInfo += strStream + NEW_LINE
            Next
            If lstStreams.Count = 0 Then
                strHotInfo = ResourcesUtil.GetString(STR_NO_HOT_STREAM)
            End If
        Else
            strHotInfo = ResourcesUtil.GetString(STR_NO_HOT_STREAM)
        End If
        If (UnitUtil.IsValidNumber(lt)) Then
            strColdInfo = String.Format("{0}  {1}{2}:{3}", ResourcesUtil.GetString(STR_COLD_STREAMS), UtilModule.FormatNumber(lt.Value(unitTemperature), 0, Nothing), strTemperatureUnit, NEW_LINE)
            lstStreams = GetStreamsAt(lt, False)
            For Each strStream As String In lstStreams
                strColdInfo += strStream + NEW_LINE
            Next
            If lstStreams.Count = 0 Then
                strColdInfo = ResourcesUtil.GetString(STR_NO_COLD_STREAM)
            End If
        Else
            strColdInfo = ResourcesUtil.GetString(STR_NO_COLD_STREAM)
        End If

        mobjGraphs.UpdateCCStreamsAnnotation(strHotInfo, strColdInfo)
    End Sub

    ''' <summary>
    ''' Resets the zoom of the currently selected chart only, then updates control states that may
    ''' depend on zoom.
    ''' </summary>
    Private Sub ResetZoom()
        mobjGraphs.ResetZoom(menumSelectedGraphic)
        RefreshControlStatus()
    End Sub

    ''' <summary>
    ''' Maps the combo text back to a curve type by comparing it with CurveTypeToString for each
    ''' type. Text matching none leaves the previous selection in place. The redraw, control refresh
    ''' and container rename then run in that order against the stored selection.
    ''' </summary>
    Private Sub SelectedCurveChanged(sender As Object, e As EventArgs)
        Select Case cboCurveType.SelectedItem.ToString
            Case CurveTypeToString(Parser.CurveType.Composite)
                menumSelectedGraphic = Parser.CurveType.Composite
            Case CurveTypeToString(Parser.CurveType.GrandComposite)
                menumSelectedGraphic = Parser.CurveType.GrandComposite
            Case CurveTypeToString(Parser.CurveType.TargetHot)
                menumSelectedGraphic = Parser.CurveType.TargetHot
            Case CurveTypeToString(Parser.CurveType.TargetCold)
                menumSelectedGraphic = Parser.CurveType.TargetCold
        End Select
        Me.ShowGraph()
        Me.RefreshControlStatus()
        RenameContainerNameOccur()
    End Sub

    ''' <summary>
    ''' Maps the chosen case text to menumCaseAnalysed, then rebuilds exchangers and streams before
    ''' ShowGraph, so the graph is drawn from the new case's data.
    ''' </summary>
    Private Sub CaseAnalysedChanged(sender As Object, e As EventArgs)
        Select Case cboCaseAnalysed.SelectedItem.ToString
            Case CaseAnalysedToString(Parser.enumCaseAnalysed.BaseCase)
                menumCaseAnalysed = Parser.enumCaseAnalysed.BaseCase
            Case CaseAnalysedToString(Parser.enumCaseAnalysed.RemainingProblem)
                menumCaseAnalysed = Parser.enumCaseAnalysed.RemainingProblem
        End Select
        UpdateExchangersAndStreams()
        Me.ShowGraph()
        RenameContainerNameOccur()
    End Sub

    ''' <summary>
    ''' Ignored while loading or before a controller exists. The unit comes from the ΔTmin unit
    ''' combo and falls back to Celsius when none is selected.
    ''' </summary>
    Private Sub DeltaTMinChanged()
        If mboolIsLoading Then Return
        If mobjController Is Nothing Then Return
        Dim unit As AUnit = CType(UcCoolDTMin.ComboBox1.SelectedItem, AUnit)
        If unit Is Nothing Then unit = DeltaTemperature.Unit.Celsius
        Dim dDTMin As [Decimal]
        ' TryParse uses the current culture. Text that does not parse stores DeltaTemperature(-1),
        ' while "10" with Celsius stores a 10 °C difference.
        If Not [Decimal].TryParse(tbDTMin.Text, dDTMin) Then
            mobjController.DeltaT = New DeltaTemperature(-1)
        Else
            mobjController.DeltaT = New DeltaTemperature(dDTMin, unit)
        End If
    End Sub

    ''' <summary>
    ''' The effluent option changes which streams are included, so the stream set is rebuilt before
    ''' the whole form is refreshed.
    ''' </summary>
    Private Sub IncludeEffluentChanged(sender As Object, e As EventArgs)
        UpdateExchangersAndStreams()
        Me.RefreshForm()
    End Sub

    ''' <summary>
    ''' Sets the numeric selection to 1 and refreshes the source, demand and exchanger lists before
    ''' drawing the composite curve, so the drawing matches the lists.
    ''' </summary>
    Private Sub cmdCC_Click()
        Me.mintSelectedGraphic = 1
        RefreshSourceAndDemandLists()
        RefreshExchangersList()
        Me.AffichageCourbe1()
    End Sub

    ''' <summary>
    ''' Grand composite view: sets the numeric selection to 2 and redraws without refreshing the
    ''' lists.
    ''' </summary>
    Private Sub cmdGCC_Click()
        Me.mintSelectedGraphic = 2
        Me.AffichageCourbe2()
    End Sub

    ''' <summary>
    ''' The CanPinch computation is initialized, then run on the current streams, before the hot
    ''' supertarget curve is drawn from its results.
    ''' </summary>
    Private Sub cmdSupertargetHot_Click()
        Me.mintSelectedGraphic = 3
        mobjController.InitializeDllCanPinch()
        mobjController.DllCanPinchCalculus(marrStreams)
        Me.AffichageCourbe3()
    End Sub

    ''' <summary>
    ''' Same sequence as the hot supertarget, ending with the cold supertarget curve and selection
    ''' index 4.
    ''' </summary>
    Private Sub cmdSupertargetCold_Click()
        Me.mintSelectedGraphic = 4
        mobjController.InitializeDllCanPinch()
        mobjController.DllCanPinchCalculus(marrStreams)
        Me.AffichageCourbe4()
    End Sub
End Class
End Namespace
