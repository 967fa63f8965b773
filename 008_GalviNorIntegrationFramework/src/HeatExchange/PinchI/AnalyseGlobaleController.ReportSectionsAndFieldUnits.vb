' Builds the sections of an analysis report into a MigraDoc document and resolves the display unit
' of each results-summary field. Each Build method adds a heading paragraph to the document's last
' section and then appends a table or a curve image. The content comes from the controller's
' streams, its exchanger diagnoses or its calculated results. Numbers are converted into
' DefaultUnits and formatted to each field's decimal precision before the ReportUtil table
' builders receive them as strings. Several sections end with an italic footnote stating whether
' effluent streams are included, so that footnote must come after the content it annotates. Unit
' lookup relies on a lazily created sorted list keyed by result field, in which an empty entry
' means "use the main controller's default unit".
#Region "Imports"

Imports GalviNor.Physics.Fluids
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.Reporting
Imports GalviNor.Integration.Framework.DomainObjects
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger

Imports GalviNor.Util
Imports GalviNor.Util.Collections
Imports GalviNor.Units
Imports GalviNor.Integration.LanguageResources

Imports MigraDocCore.DocumentObjectModel


#End Region

Namespace HeatExchange.PinchI

    Partial Public Class AnalyseGlobaleController
        Inherits AUIController
        Implements IComparer(Of ProcessStream)


#Region "Variables"

        'Flags indicate if this is a Streams only energy study
        'Flags indicate if there are effluent streams in this study

        ' List of all process streams


#End Region

#Region "Report"

        ''' <summary>
        ''' Lists every stream of the study in two tables, hot streams first and then the rest. Each
        ''' row holds the duty, inlet and outlet temperatures and the temperature contribution,
        ''' converted to the default units and formatted as text. If the stream collection is
        ''' Nothing, both tables are still built, from empty lists.
        ''' </summary>
        Private Function BuildUnmatchedStreamsReport(ByRef Document As Document) As Document
            Dim objParagraph As Paragraph = Nothing
            objParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(7602, LanguageSelection.Default), "Equipment sub section")
            objParagraph.AddLineBreak()

            Dim objLine As UnmatchedStreamLine
            Dim lstHotStreamLines As New List(Of UnmatchedStreamLine)
            Dim lstColdStreamLines As New List(Of UnmatchedStreamLine)

            If mobjAllStreams IsNot Nothing Then
                ' Sorting before the split means the hot list and the cold list each keep that
                ' sorted order.
                mobjAllStreams.Sort()
                For Each objStream As ProcessStream In mobjAllStreams
                    objLine = New UnmatchedStreamLine
                    objLine.StreamName = objStream.Name
                    ' Each quantity is read in the default unit of its kind, heat load,
                    ' temperature or delta temperature, and rounded to the precision set for that
                    ' ProcessStream field.
                    objLine.Duty = UtilModule.FormatNumber(objStream.Duty.Value(DefaultUnits(enumUnitType.HeatLoad)), ProcessStream.GetDecimalPrecision(enumProcessStream.Duty), Nothing)
                    objLine.Tin = UtilModule.FormatNumber(objStream.InitialTemperature.Value(DefaultUnits(enumUnitType.Temperature)), ProcessStream.GetDecimalPrecision(enumProcessStream.InitialTemperature), Nothing)
                    objLine.Tout = UtilModule.FormatNumber(objStream.FinalTemperature.Value(DefaultUnits(enumUnitType.Temperature)), ProcessStream.GetDecimalPrecision(enumProcessStream.FinalTemperature), Nothing)
                    objLine.DTmin = UtilModule.FormatNumber(objStream.TemperatureContribution.Value(DefaultUnits(enumUnitType.DeltaTemperature)), ProcessStream.GetDecimalPrecision(enumProcessStream.TemperatureContribution), Nothing)
                    objLine.IsProcessData = objStream.IsProcess()
                    ' Any stream that is not hot goes to the cold list, so together the two tables
                    ' cover every stream.
                    If objStream.IsHotStream() Then
                        lstHotStreamLines.Add(objLine)
                    Else
                        lstColdStreamLines.Add(objLine)
                    End If
                Next
            End If

            ' The boolean argument is True for the hot list and False for the cold list. Two line
            ' breaks separate the two tables.
            Document = ReportUtil.BuildTable_UnmatchedStreams(Document, lstHotStreamLines, DefaultUnits, True)
            ReportUtil.AddLinesBreak(Document, 2)
            Document = ReportUtil.BuildTable_UnmatchedStreams(Document, lstColdStreamLines, DefaultUnits, False)
            Return Document
        End Function

        ''' <summary>
        ''' Builds a single table with one row per stream returned by GenerateListOfStreams. Unlike
        ''' the unmatched-streams section, it also shows heat rate, fluid type and the name of the
        ''' exchanger the stream belongs to. A Nothing result yields an empty table after the
        ''' heading.
        ''' </summary>
        Private Function BuildListOfStreamsReport(ByRef Document As Document) As Document
            Dim objParagraph As Paragraph = Nothing
            Dim objLine As New ListOfStreamLine
            objParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(STR_LIST_OF_STREAMS, LanguageSelection.Default), "Equipment sub section")
            objParagraph.AddLineBreak()

            Dim lstLines As New List(Of ListOfStreamLine)
            Dim objStreams As ProcessStreams = GenerateListOfStreams()

            If objStreams IsNot Nothing Then
                For Each objStream As ProcessStream In objStreams
                    objLine = New ListOfStreamLine
                    objLine.StreamName = objStream.Name
                    objLine.Duty = UtilModule.FormatNumber(objStream.Duty.Value(DefaultUnits(enumUnitType.HeatLoad)), ProcessStream.GetDecimalPrecision(enumProcessStream.Duty), Nothing)
                    objLine.Tin = UtilModule.FormatNumber(objStream.InitialTemperature.Value(DefaultUnits(enumUnitType.Temperature)), ProcessStream.GetDecimalPrecision(enumProcessStream.InitialTemperature), Nothing)
                    objLine.Tout = UtilModule.FormatNumber(objStream.FinalTemperature.Value(DefaultUnits(enumUnitType.Temperature)), ProcessStream.GetDecimalPrecision(enumProcessStream.FinalTemperature), Nothing)
                    objLine.DTmin = UtilModule.FormatNumber(objStream.TemperatureContribution.Value(DefaultUnits(enumUnitType.DeltaTemperature)), ProcessStream.GetDecimalPrecision(enumProcessStream.TemperatureContribution), Nothing)
                    ' HeatRate is formatted exactly as returned, without conversion through
                    ' DefaultUnits, unlike the other numeric columns.
                    objLine.HeatRate = UtilModule.FormatNumber(objStream.HeatRate(), ProcessStream.GetDecimalPrecision(enumProcessStream.HeatRate), Nothing)
                    objLine.FluidType = StreamType.StreamTypeToString(objStream.FluidType)
                    objLine.HeatExchanger = objStream.ExchangerName
                    lstLines.Add(objLine)
                Next
            End If

            Document = ReportUtil.BuildTable_ListOfStreams(Document, lstLines, DefaultUnits)
            Return Document
        End Function

        ''' <summary>
        ''' Reports the exchanger diagnosis, always for the remaining-problem case and with the All
        ''' filter. The heading joins the case name and a resource string with " - ". Each row
        ''' carries the cross-pinch value, the hot and cold stream names, the match penalty and an
        ''' effluent flag.
        ''' </summary>
        Private Function BuildDiagnosisExchangerReport(ByRef Document As Document) As Document
            Dim objParagraph As Paragraph = Nothing
            Dim objLine As New DiagnosisExchangerLine
            Dim strCaseAnalysed As String = Parser.CaseAnalysedToString(Parser.enumCaseAnalysed.RemainingProblem)
            objParagraph = Document.LastSection.AddParagraph(strCaseAnalysed & " - " & ResourcesUtil.GetString(8001, LanguageSelection.Default), "Equipment sub section")
            objParagraph.AddLineBreak()

            Dim lstLines As New List(Of DiagnosisExchangerLine)
            Dim lstDiagnosis As List(Of AnalysisType.structExchangerDiagnosis) = GenerateDiagnosisExchangersRemaining(Parser.enumStreamDiagnosisFilter.All)

            If lstDiagnosis IsNot Nothing Then
                For Each objDiagnosis As AnalysisType.structExchangerDiagnosis In lstDiagnosis
                    objLine = New DiagnosisExchangerLine
                    objLine.ExchangerName = objDiagnosis.Name
                    ' Cross-pinch and match penalty use the HeatExchanger precision settings, not
                    ' the ProcessStream ones.
                    objLine.CrossPinch = UtilModule.FormatNumber(objDiagnosis.CrossPinch, HeatExchanger.HeatExchanger.GetDecimalPrecision(enumHeatExchanger.CrossPinch), Nothing)
                    objLine.HotStream = objDiagnosis.HotStreamName
                    objLine.ColdStream = objDiagnosis.ColdStreamName
                    objLine.MatchPenalty = UtilModule.FormatNumber(objDiagnosis.MatchPenalty, HeatExchanger.HeatExchanger.GetDecimalPrecision(enumHeatExchanger.MatchPenalty), Nothing)
                    objLine.IsEffluent = objDiagnosis.ContainUnmatchedEffluentStream
                    lstLines.Add(objLine)
                Next
            End If

            Document = ReportUtil.BuildTable_DiagnosisExchangers(Document, lstLines, DefaultUnits)
            ' The footnote reflects the controller-wide effluent flag rather than a parameter,
            ' because this section has no per-call effluent choice.
            AddEffluentStreamsCommment(Document, mboolIncludeEffluent)
            Return Document
        End Function

        ''' <summary>
        ''' Embeds the composite curve for the given case as an image on the heading paragraph. The
        ''' footnote then states the effluent choice that was used to draw the curve.
        ''' </summary>
        Private Function BuildCompositeCurveReport(ByRef Document As Document, CaseAnalysed As Parser.enumCaseAnalysed, AreEffluentsInclude As Boolean) As Document
            Dim objParagraph As Paragraph = Nothing
            Dim strCaseAnalysed As String = Parser.CaseAnalysedToString(CaseAnalysed)
            objParagraph = Document.LastSection.AddParagraph(strCaseAnalysed & " - " & ResourcesUtil.GetString(7000, LanguageSelection.Default), "Equipment sub section")
            objParagraph.AddLineBreak()

            Dim objCurves As New ExchangerCurves(Me, enumScreenSize.Normal)
            ' The case and the effluent flag are set before GraphToImagePath renders the image, so
            ' the picture reflects both. Changing them after rendering would not alter the file
            ' that has already been produced.
            objCurves.CaseAnalysed = CaseAnalysed
            objCurves.SetIncludeEffluent(AreEffluentsInclude)
            ' The graph is rendered at 605 by 400 to a file. The image is placed after the line
            ' break inside the same heading paragraph.
            objParagraph.AddImage(MigraDocCore.DocumentObjectModel.MigraDoc.DocumentObjectModel.Shapes.ImageSource.FromFile(objCurves.GraphToImagePath(605, 400, Parser.CurveType.Composite)))
            ' The curves object is disposed only after the image source has been created from the
            ' rendered file path.
            objCurves.Dispose()

            AddEffluentStreamsCommment(Document, AreEffluentsInclude)
            Return Document
        End Function

        ''' <summary>
        ''' Same flow as the composite curve section, but it renders the grand composite curve and
        ''' uses a different heading resource.
        ''' </summary>
        Private Function BuildGrandCompositeCurveReport(ByRef Document As Document, CaseAnalysed As Parser.enumCaseAnalysed, AreEffluentsInclude As Boolean) As Document
            Dim objParagraph As Paragraph = Nothing
            Dim strCaseAnalysed As String = Parser.CaseAnalysedToString(CaseAnalysed)
            objParagraph = Document.LastSection.AddParagraph(strCaseAnalysed & " - " & ResourcesUtil.GetString(7003, LanguageSelection.Default), "Equipment sub section")
            objParagraph.AddLineBreak()

            Dim objCurves As New ExchangerCurves(Me, enumScreenSize.Normal)
            objCurves.CaseAnalysed = CaseAnalysed
            objCurves.SetIncludeEffluent(AreEffluentsInclude)
            objParagraph.AddImage(MigraDocCore.DocumentObjectModel.MigraDoc.DocumentObjectModel.Shapes.ImageSource.FromFile(objCurves.GraphToImagePath(605, 400, Parser.CurveType.GrandComposite)))
            objCurves.Dispose()

            AddEffluentStreamsCommment(Document, AreEffluentsInclude)
            Return Document
        End Function

        ''' <summary>
        ''' Builds the results summary table. Base and remaining diagnosis results are each
        ''' calculated once, and both are passed to every row generator. Rows appear in the table in
        ''' the order they are added here.
        ''' </summary>
        Public Function BuildResultsReport(ByRef Document As Document, Optional ReportType As enumReportType = enumReportType.ProjectReport) As Document
            Dim objParagraph As Paragraph = Nothing
            Dim lstLines As List(Of AbstractLineNode)
            Dim objBaseResults As DiagnosisResults = CalculateBaseDiagnosisResults()
            Dim objRemainingResults As DiagnosisResults = CalculateRemainingDiagnosisResults()

            objParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1229, LanguageSelection.Default), "Equipment sub section")
            objParagraph.AddLineBreak()

            lstLines = New List(Of AbstractLineNode)
            ' The pinch temperature and minimum utility rows appear in every report, whatever the
            ' study type.
            lstLines.Add(GeneratePinchTemperatureLine(objBaseResults, objRemainingResults, True))
            lstLines.Add(GenerateMinimumUtilityConsumptionLine(objBaseResults, objRemainingResults))
            ' In a streams-only study, the five rows for scope, recovered heat and utility loads
            ' are left out. In that case the table has four rows: pinch temperature, minimum
            ' utility and the two stream-load totals.
            If Not mboolIsStreamOnly Then
                lstLines.Add(GenerateScopeIncludingEffluentLine(objBaseResults, objRemainingResults))
                lstLines.Add(GenerateScopeExcludingEffluentLine(objBaseResults, objRemainingResults))
                lstLines.Add(GenerateCurrentHeatRecoveredLine(objBaseResults, objRemainingResults))
                lstLines.Add(GenerateHotUtilityLoadLine(objBaseResults, objRemainingResults))
                lstLines.Add(GenerateColdUtilityLoadLine(objBaseResults, objRemainingResults))
            End If
            lstLines.Add(GenerateTotalHotStreamLoadLine(objBaseResults, objRemainingResults))
            lstLines.Add(GenerateTotalColdStreamLoadLine(objBaseResults, objRemainingResults))

            Document = ReportUtil.BuildTable_ProcessHeatingCoolingResults(Document, lstLines)
            ' Like the exchanger diagnosis, this footnote uses the controller-wide effluent flag.
            AddEffluentStreamsCommment(Document, mboolIncludeEffluent)
            Return Document
        End Function

        ''' <summary>
        ''' Appends a footnote paragraph to the last section, so it lands directly below whatever
        ''' table or image was added just before. The paragraph uses the ItalicComment style and
        ''' starts with "* " and a fixed lead-in text. Then exactly one of two resource strings is
        ''' added, in bold and underlined, chosen by the flag. The same Document instance is
        ''' returned.
        ''' </summary>
        Private Function AddEffluentStreamsCommment(ByRef Document As Document, AreEffluentsInclude As Boolean) As Document
            Dim objParagraph As Paragraph = Document.LastSection.AddParagraph()
            objParagraph.Style = "ItalicComment"
            objParagraph.AddText("* " & ResourcesUtil.GetString(7185, LanguageSelection.Default) & " ")
            If AreEffluentsInclude Then
                objParagraph.AddFormattedText(ResourcesUtil.GetString(7187, LanguageSelection.Default), TextFormat.Bold Or TextFormat.Underline)
            Else
                objParagraph.AddFormattedText(ResourcesUtil.GetString(7186, LanguageSelection.Default), TextFormat.Bold Or TextFormat.Underline)
            End If
            Return Document
        End Function

#End Region

#Region "Properties"

        ''' <summary>
        ''' Exposes the per-field unit overrides of the results summary. Assigning Nothing is
        ''' allowed, because the next unit lookup rebuilds the list with empty entries.
        ''' </summary>
        Public Property ResultsSummaryFieldsUnit() As SerializableSortedList(Of AnalysisType.enumAnalysisResults, AMeasure)
            Get
                Return marrResultsSummaryFieldsUnit
            End Get
            Set(value As SerializableSortedList(Of AnalysisType.enumAnalysisResults, AMeasure))
                marrResultsSummaryFieldsUnit = value
            End Set
        End Property

#End Region


#Region "Methods"

        ''' <summary>
        ''' Registers an entry for every result field that GetAnalysisResultsFieldUnit handles, 19
        ''' in all, each with a Nothing measure. Nothing means the field shows in the main
        ''' controller's default unit for its kind until a measure is stored. A field handled in the
        ''' lookup but missing here would have no entry to read.
        ''' </summary>
        Private Sub InitializeResultsSummaryFieldsUnit()
            marrResultsSummaryFieldsUnit = New SerializableSortedList(Of AnalysisType.enumAnalysisResults, AMeasure)()
            marrResultsSummaryFieldsUnit.Add(AnalysisType.enumAnalysisResults.PinchTemperature, Nothing)
            marrResultsSummaryFieldsUnit.Add(AnalysisType.enumAnalysisResults.ColdPinchTemperature, Nothing)
            marrResultsSummaryFieldsUnit.Add(AnalysisType.enumAnalysisResults.HotPinchTemperature, Nothing)
            marrResultsSummaryFieldsUnit.Add(AnalysisType.enumAnalysisResults.MinimumTemperatureApproach, Nothing)
            marrResultsSummaryFieldsUnit.Add(AnalysisType.enumAnalysisResults.MinimumTemperatureForHotUtilityUsage, Nothing)
            marrResultsSummaryFieldsUnit.Add(AnalysisType.enumAnalysisResults.MaximumTemperatureForColdUtilityUsage, Nothing)
            marrResultsSummaryFieldsUnit.Add(AnalysisType.enumAnalysisResults.MinimumUtilityConsumption, Nothing)
            marrResultsSummaryFieldsUnit.Add(AnalysisType.enumAnalysisResults.MinimumHotUtility, Nothing)
            marrResultsSummaryFieldsUnit.Add(AnalysisType.enumAnalysisResults.HeatRecoveryPotentialFromEffluent, Nothing)
            marrResultsSummaryFieldsUnit.Add(AnalysisType.enumAnalysisResults.Penalty, Nothing)
            marrResultsSummaryFieldsUnit.Add(AnalysisType.enumAnalysisResults.MinimumColdUtility, Nothing)
            marrResultsSummaryFieldsUnit.Add(AnalysisType.enumAnalysisResults.NonRequiredEffluentHeat, Nothing)
            marrResultsSummaryFieldsUnit.Add(AnalysisType.enumAnalysisResults.ScopeExcludingEffluent, Nothing)
            marrResultsSummaryFieldsUnit.Add(AnalysisType.enumAnalysisResults.ScopeIncludingEffluent, Nothing)
            marrResultsSummaryFieldsUnit.Add(AnalysisType.enumAnalysisResults.HeatRecovered, Nothing)
            marrResultsSummaryFieldsUnit.Add(AnalysisType.enumAnalysisResults.HotUtilityLoad, Nothing)
            marrResultsSummaryFieldsUnit.Add(AnalysisType.enumAnalysisResults.ColdUtilityLoad, Nothing)
            marrResultsSummaryFieldsUnit.Add(AnalysisType.enumAnalysisResults.TotalHotStreamLoad, Nothing)
            marrResultsSummaryFieldsUnit.Add(AnalysisType.enumAnalysisResults.TotalColdStreamLoad, Nothing)
        End Sub

        ''' <summary>
        ''' Entry point for field unit lookups by equipment type. Only RESULTS_SUMMARY is handled,
        ''' and the integer field is cast to the analysis result enum. Any other equipment type
        ''' returns Nothing.
        ''' </summary>
        Public Function GetEquipmentFieldUnit(EquipmentType As BaseEquipmentType, Field As Integer) As AUnit
            Select EquipmentType
                Case BaseEquipmentType.RESULTS_SUMMARY
                    Return GetAnalysisResultsFieldUnit(CType(Field, AnalysisType.enumAnalysisResults))
            End Select
            Return Nothing
        End Function

        ''' <summary>
        ''' Maps a result field to its unit in two steps. The Select picks the unit family:
        ''' temperature, delta temperature or heat load. The stored measure, or the main
        ''' controller's default when none is stored, then supplies the unit symbol, which
        ''' SymbolToUnit turns into a unit with that family's base unit as its second argument. For
        ''' example, HotPinchTemperature with a Nothing entry gives the unit for
        ''' DefaultUnitTemperature's current symbol. A field outside the three groups returns
        ''' Nothing.
        ''' </summary>
        Private Function GetAnalysisResultsFieldUnit(Field As AnalysisType.enumAnalysisResults) As AUnit

            ' Lazy creation lets the lookup work before any units have been set, and also after
            ' the property has been set to Nothing.
            If marrResultsSummaryFieldsUnit Is Nothing Then InitializeResultsSummaryFieldsUnit()

            Select Case Field
                Case AnalysisType.enumAnalysisResults.PinchTemperature, AnalysisType.enumAnalysisResults.ColdPinchTemperature, AnalysisType.enumAnalysisResults.HotPinchTemperature,
                     AnalysisType.enumAnalysisResults.MinimumTemperatureForHotUtilityUsage, AnalysisType.enumAnalysisResults.MaximumTemperatureForColdUtilityUsage
                    If marrResultsSummaryFieldsUnit(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(_MainController.DefaultUnitTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrResultsSummaryFieldsUnit(Field).CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    End If
                ' The minimum temperature approach is a difference between temperatures, so it
                ' uses the delta temperature family rather than absolute temperature.
                Case AnalysisType.enumAnalysisResults.MinimumTemperatureApproach
                    If marrResultsSummaryFieldsUnit(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(_MainController.DefaultUnitDeltaTemperature.CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrResultsSummaryFieldsUnit(Field).CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit)
                    End If
                ' Every energy quantity in the summary, whether a utility, penalty, scope,
                ' recovered heat, load or effluent heat, shares the heat load family.
                Case AnalysisType.enumAnalysisResults.MinimumUtilityConsumption, AnalysisType.enumAnalysisResults.MinimumHotUtility, AnalysisType.enumAnalysisResults.Penalty,
                     AnalysisType.enumAnalysisResults.MinimumColdUtility, AnalysisType.enumAnalysisResults.HeatRecoveryPotentialFromEffluent, AnalysisType.enumAnalysisResults.ScopeExcludingEffluent,
                     AnalysisType.enumAnalysisResults.ScopeIncludingEffluent, AnalysisType.enumAnalysisResults.HeatRecovered, AnalysisType.enumAnalysisResults.HotUtilityLoad, AnalysisType.enumAnalysisResults.ColdUtilityLoad,
                     AnalysisType.enumAnalysisResults.TotalHotStreamLoad, AnalysisType.enumAnalysisResults.TotalColdStreamLoad, AnalysisType.enumAnalysisResults.NonRequiredEffluentHeat
                    If marrResultsSummaryFieldsUnit(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(_MainController.DefaultUnitHeatLoad.CurrentUnitSymbol, HeatLoad.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrResultsSummaryFieldsUnit(Field).CurrentUnitSymbol, HeatLoad.Unit.BaseUnit)
                    End If
                Case Else
                    Return Nothing
            End Select
        End Function

        ''' <summary>
        ''' Counterpart of GetEquipmentFieldUnit. It forwards only RESULTS_SUMMARY fields, cast to
        ''' the result enum, and does nothing for any other equipment type.
        ''' </summary>
        Public Sub SetEquipmentFieldUnit(EquipmentType As BaseEquipmentType, Field As Integer, Value As AUnit)

            Select EquipmentType
                Case BaseEquipmentType.RESULTS_SUMMARY
                    SetAnalysisResultsFieldUnit(CType(Field, AnalysisType.enumAnalysisResults), Value)
            End Select
        End Sub


#End Region

    End Class

End Namespace
