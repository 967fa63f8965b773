' Builds the heat-exchange part of the analysis report and the summary lines that compare the base
' case with the remaining problem. BuildReport adds a section heading and hands over to
' BuildProcessAndHeatingCoolingReport, which picks an exchanger-based sequence or a stream-only
' sequence depending on mboolIsStreamOnly. The exchanger tables are filled from the class state
' mobjHeatExchangers and mobjAllStreams. Every builder receives the Document by reference and
' returns it, and callers reassign the result, so each section is appended after the previous one.
' The Generate...Line methods each turn one heat load figure from two DiagnosisResults into a
' measure line.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.Reporting
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Units
Imports GalviNor.Util
Imports MigraDocCore.DocumentObjectModel
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util.Collections
Namespace HeatExchange.PinchI
    Partial Public Class AnalyseGlobaleController
        Inherits AUIController
        Implements IComparer(Of ProcessStream)

#Region "Constants"
#End Region

#Region "Members"
#End Region

#Region "Methods - Section - Results"
        ''' <summary>
        ''' Builds a measure line that shows the recovered heat of the base results beside that of
        ''' the remaining results. The display unit comes from the results-summary equipment field
        ''' configuration. The list of selectable units is always built from the heat load base unit
        ''' and its default index. The difference is hidden, so only the two values appear, each
        ''' with one decimal place.
        ''' </summary>
        Public Function GenerateCurrentHeatRecoveredLine(ByRef BaseResults As DiagnosisResults, ByRef RemainingResults As DiagnosisResults) As AbstractLineNode
            Dim BaseUnit As Units.HeatLoad.Unit = GetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 14)
            Dim lstUnits As List(Of AUnit) = UnitUtil.GetUnitsList(HeatLoad.Unit.BaseUnit, HeatLoad.Unit.DEFAULT_UNITS_LIST_INDEX)
            Dim pLine As MeasureLineNode = New MeasureLineNode("Heat load")
            pLine.Topic = ResourcesUtil.GetString(1803, LanguageSelection.Current)
            pLine.Unit = BaseUnit
            pLine.DifferenceVisible = False
            ' Both figures are wrapped in new HeatLoad measures. The line therefore holds measure
            ' objects and not the raw numbers from DiagnosisResults.
            pLine.Base = New HeatLoad(BaseResults.CurrentHeatRecovered)
            pLine.Proposed = New HeatLoad(RemainingResults.CurrentHeatRecovered)
            pLine.UnitsList = lstUnits
            pLine.DecimalPrecision = 1
            Return pLine
        End Function

        ''' <summary>
        ''' Same layout as the recovered-heat line, but for hot utility load. Only the field index
        ''' passed to GetEquipmentFieldUnit, the topic resource and the DiagnosisResults property
        ''' differ. A change to the shared pattern must be repeated in all five Generate...Line
        ''' methods.
        ''' </summary>
        Public Function GenerateHotUtilityLoadLine(ByRef BaseResults As DiagnosisResults, ByRef RemainingResults As DiagnosisResults) As AbstractLineNode
            Dim BaseUnit As Units.HeatLoad.Unit = GetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 15)
            Dim lstUnits As List(Of AUnit) = UnitUtil.GetUnitsList(HeatLoad.Unit.BaseUnit, HeatLoad.Unit.DEFAULT_UNITS_LIST_INDEX)
            Dim pLine As MeasureLineNode = New MeasureLineNode("Heat load")
            pLine.Topic = ResourcesUtil.GetString(8015, LanguageSelection.Current)
            pLine.Unit = BaseUnit
            pLine.DifferenceVisible = False
            pLine.Base = New HeatLoad(BaseResults.HotUtilityLoad)
            pLine.Proposed = New HeatLoad(RemainingResults.HotUtilityLoad)
            pLine.UnitsList = lstUnits
            pLine.DecimalPrecision = 1
            Return pLine
        End Function

        ''' <summary>
        ''' Cold utility counterpart of the hot utility line. It reads ColdUtilityLoad from both
        ''' results and uses its own field index and topic resource.
        ''' </summary>
        Public Function GenerateColdUtilityLoadLine(ByRef BaseResults As DiagnosisResults, ByRef RemainingResults As DiagnosisResults) As AbstractLineNode
            Dim BaseUnit As Units.HeatLoad.Unit = GetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 16)
            Dim lstUnits As List(Of AUnit) = UnitUtil.GetUnitsList(HeatLoad.Unit.BaseUnit, HeatLoad.Unit.DEFAULT_UNITS_LIST_INDEX)
            Dim pLine As MeasureLineNode = New MeasureLineNode("Heat load")
            pLine.Topic = ResourcesUtil.GetString(8016, LanguageSelection.Current)
            pLine.Unit = BaseUnit
            pLine.DifferenceVisible = False
            pLine.Base = New HeatLoad(BaseResults.ColdUtilityLoad)
            pLine.Proposed = New HeatLoad(RemainingResults.ColdUtilityLoad)
            pLine.UnitsList = lstUnits
            pLine.DecimalPrecision = 1
            Return pLine
        End Function

        ''' <summary>
        ''' Compares the total hot stream load of the base and remaining results. It uses the same
        ''' unit list, hidden difference and one-decimal display as the other summary lines.
        ''' </summary>
        Public Function GenerateTotalHotStreamLoadLine(ByRef BaseResults As DiagnosisResults, ByRef RemainingResults As DiagnosisResults) As AbstractLineNode
            Dim BaseUnit As Units.HeatLoad.Unit = GetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 17)
            Dim lstUnits As List(Of AUnit) = UnitUtil.GetUnitsList(HeatLoad.Unit.BaseUnit, HeatLoad.Unit.DEFAULT_UNITS_LIST_INDEX)
            Dim pLine As MeasureLineNode = New MeasureLineNode("Heat load")
            pLine.Topic = ResourcesUtil.GetString(8017, LanguageSelection.Current)
            pLine.Unit = BaseUnit
            pLine.DifferenceVisible = False
            pLine.Base = New HeatLoad(BaseResults.TotalHotStreamLoad)
            pLine.Proposed = New HeatLoad(RemainingResults.TotalHotStreamLoad)
            pLine.UnitsList = lstUnits
            pLine.DecimalPrecision = 1
            Return pLine
        End Function

        ''' <summary>
        ''' Compares the total cold stream load of the base and remaining results. This is the last
        ''' of the five lines built on the same pattern.
        ''' </summary>
        Public Function GenerateTotalColdStreamLoadLine(ByRef BaseResults As DiagnosisResults, ByRef RemainingResults As DiagnosisResults) As AbstractLineNode
            Dim BaseUnit As Units.HeatLoad.Unit = GetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 18)
            Dim lstUnits As List(Of AUnit) = UnitUtil.GetUnitsList(HeatLoad.Unit.BaseUnit, HeatLoad.Unit.DEFAULT_UNITS_LIST_INDEX)
            Dim pLine As MeasureLineNode = New MeasureLineNode("Heat load")
            pLine.Topic = ResourcesUtil.GetString(8018, LanguageSelection.Current)
            pLine.Unit = BaseUnit
            pLine.DifferenceVisible = False
            pLine.Base = New HeatLoad(BaseResults.TotalColdStreamLoad)
            pLine.Proposed = New HeatLoad(RemainingResults.TotalColdStreamLoad)
            pLine.UnitsList = lstUnits
            pLine.DecimalPrecision = 1
            Return pLine
        End Function
#End Region

#Region "Methods - Report"
        ''' <summary>
        ''' Entry point for the project report. When there are no streams, the document is returned
        ''' untouched, so no heat-exchange heading or page break is added at all.
        ''' </summary>
        Public Overrides Function BuildReport(ByRef Document As Document) As Document
            Dim oPara As Paragraph

            If mobjAllStreams Is Nothing OrElse mobjAllStreams.Count = 0 Then
                Return Document
            End If

            'SECTION: PROCESS HEATING AND COOLING
            'Add heading to the report
            oPara = Document.LastSection.AddParagraph(ResourcesUtil.GetString(STR_PROCESS_HEATING_AND_COOLING, LanguageSelection.Current), "Section")
            ' The large space before the heading pushes the section title far down its page. The
            ' line breaks and page break that follow then make the content start on a new page.
            oPara.Format.SpaceBefore = "12cm"

            'Add line breaks
            Document = ReportUtil.AddLinesBreak(Document, 2)
            'Add page break
            Document.LastSection.AddPageBreak()

            ' The project report passes an empty equipment name and ProjectReport. Because of
            ' this, the equipment-style heading inside the called method is not added a second
            ' time.
            Document = BuildProcessAndHeatingCoolingReport(Document, "", enumReportType.ProjectReport)

            Return Document

        End Function

        ''' <summary>
        ''' Chooses which tables and charts make up the process heating and cooling section and
        ''' appends them in a fixed order. The results summary always comes last.
        ''' </summary>
        Public Function BuildProcessAndHeatingCoolingReport(ByRef Document As Document,
                                                           EquipmentName As String,
                                                           Optional ReportType As enumReportType = enumReportType.ProjectReport) As Document

            Dim oPara As Paragraph = Nothing

            ' Only equipment reports get a heading here. For the project report, BuildReport has
            ' already written one.
            If ReportType = enumReportType.EquipmentReport Then
                oPara = Document.LastSection.AddParagraph(ResourcesUtil.GetString(STR_PROCESS_HEATING_AND_COOLING, LanguageSelection.Current), "Equipments")

                oPara.AddLineBreak()
                oPara.AddLineBreak()
            End If

            ' With exchangers, the base case comes first: exchanger table, composite curve and
            ' grand composite curve. The remaining problem follows: remaining exchangers, the
            ' stream-oriented diagnosis and its curves. Page breaks separate the groups, so each
            ' table or chart block starts on a new page.
            If mboolIsStreamOnly = False Then
                '############## Base case
                Document = BuildBaseHeatExchangersReport(Document)

                Document.LastSection.AddPageBreak()

                ' mboolIncludeEffluent is passed to every curve builder. This keeps the curves
                ' consistent with the effluent filter used in the remaining exchanger table.
                Document = BuildCompositeCurveReport(Document, enumCaseAnalysed.BaseCase, mboolIncludeEffluent)
                Document = BuildGrandCompositeCurveReport(Document, enumCaseAnalysed.BaseCase, mboolIncludeEffluent)

                Document.LastSection.AddPageBreak()

                '############## Remaining case
                'Exchanger centric
                Document = BuildRemainingHeatExchangersReport(Document)
                Document.LastSection.AddPageBreak()

                'Stream oriented
                Document = BuildDiagnosisExchangerReport(Document)
                Document.LastSection.AddPageBreak()

                Document = BuildCompositeCurveReport(Document, enumCaseAnalysed.RemainingProblem, mboolIncludeEffluent)
                Document = BuildGrandCompositeCurveReport(Document, enumCaseAnalysed.RemainingProblem, mboolIncludeEffluent)
                Document.LastSection.AddPageBreak()

                ' The results section is requested as a project report even when this method was
                ' called for an equipment report.
                Document = BuildResultsReport(Document, enumReportType.ProjectReport)

            Else
                ' In stream-only mode there are no exchanger tables. The unmatched streams table
                ' takes their place, and only the base-case curves are drawn before the results.
                Document = BuildUnmatchedStreamsReport(Document)
                Document.LastSection.AddPageBreak()

                Document = BuildCompositeCurveReport(Document, enumCaseAnalysed.BaseCase, mboolIncludeEffluent)
                Document = BuildGrandCompositeCurveReport(Document, enumCaseAnalysed.BaseCase, mboolIncludeEffluent)

                Document.LastSection.AddPageBreak()

                Document = BuildResultsReport(Document, enumReportType.ProjectReport)
            End If

            Return Document

        End Function

        ''' <summary>
        ''' Lists each exchanger flagged ModuleGlobalChecked with its duty and the temperatures of
        ''' its hot and cold streams, in the order of mobjHeatExchangers. Streams are looked up in
        ''' mobjAllStreams using both the exchanger name and the stream name. When a stream is not
        ''' found, the row is kept and its cells are filled with a placeholder text instead of being
        ''' dropped.
        ''' </summary>
        Private Function BuildBaseHeatExchangersReport(ByRef Document As Document) As Document

            Dim oPara As Paragraph = Nothing
            Dim thisHA As HeatExchangerLine
            Dim hotStream As ProcessStream
            Dim coldStream As ProcessStream
            Dim varHeaderText As String

            varHeaderText = CaseAnalysedToString(enumCaseAnalysed.BaseCase)
            oPara = Document.LastSection.AddParagraph(varHeaderText & " - " & ResourcesUtil.GetString(7176, LanguageSelection.Current), "Equipment sub section")
            oPara.AddLineBreak()

            Dim lstHA As New List(Of HeatExchangerLine)
            ' If the exchanger collection is Nothing, the heading is still written and an empty
            ' table is built.
            If mobjHeatExchangers IsNot Nothing Then
                For Each oExch As HeatExchanger.HeatExchanger In mobjHeatExchangers
                    If oExch.ModuleGlobalChecked Then

                        hotStream = mobjAllStreams.Find(oExch.Name, oExch.HotStreamName)
                        coldStream = mobjAllStreams.Find(oExch.Name, oExch.ColdStreamName)

                        thisHA = New HeatExchangerLine()
                        thisHA.ExchangerName = oExch.Name

                        ' Duty is converted to the report's default heat load unit and rounded
                        ' with the precision defined for the exchanger duty field.
                        thisHA.Duty = FormatNumber(oExch.Duty.Value(DefaultUnits(Units.enumUnitType.HeatLoad)), HeatExchanger.HeatExchanger.GetDecimalPrecision(enumHeatExchanger.Duty), Nothing)

                        If Not hotStream Is Nothing Then
                            thisHA.HotStream = hotStream.Name

                            ' For a hot utility, the stream temperatures are not printed. Both
                            ' cells receive Decimal.MaxValue formatted with one decimal instead.
                            ' The DTmin contribution below is still read from the stream.
                            If (hotStream.FluidType = StreamType.enumStreamType.HotUtility) Then
                                thisHA.HotTin = FormatNumber(Decimal.MaxValue, 1, Nothing)
                                thisHA.HotTout = FormatNumber(Decimal.MaxValue, 1, Nothing)
                            Else
                                thisHA.HotTin = FormatNumber(hotStream.InitialTemperature.Value(DefaultUnits(Units.enumUnitType.Temperature)), ProcessStream.GetDecimalPrecision(enumProcessStream.InitialTemperature), Nothing)
                                thisHA.HotTout = FormatNumber(hotStream.FinalTemperature.Value(DefaultUnits(Units.enumUnitType.Temperature)), ProcessStream.GetDecimalPrecision(enumProcessStream.FinalTemperature), Nothing)
                            End If

                            ' Temperature contributions use the delta-temperature default unit,
                            ' not the absolute temperature unit used for Tin and Tout.
                            thisHA.HotDTMin = FormatNumber(hotStream.TemperatureContribution.Value(DefaultUnits(Units.enumUnitType.DeltaTemperature)), ProcessStream.GetDecimalPrecision(enumProcessStream.TemperatureContribution), Nothing)
                            ' The process flag is stored beside the text cells and reaches
                            ' BuildTable_HeatExchangers with the row.
                            thisHA.IsHotProcessData = hotStream.IsProcess()
                        Else
                            ' Without a hot stream, every hot column, including the stream name,
                            ' receives the same Decimal.MaxValue text. The row is still flagged as
                            ' process data.
                            thisHA.HotStream = FormatNumber(Decimal.MaxValue, 1, Nothing)
                            thisHA.HotTin = FormatNumber(Decimal.MaxValue, 1, Nothing)
                            thisHA.HotTout = FormatNumber(Decimal.MaxValue, 1, Nothing)
                            thisHA.HotDTMin = FormatNumber(Decimal.MaxValue, 1, Nothing)
                            thisHA.IsHotProcessData = True
                        End If

                        If Not coldStream Is Nothing Then
                            thisHA.ColdStream = coldStream.Name
                            ' Environment and cold utility streams get the same temperature
                            ' substitution on the cold side that hot utilities get on the hot
                            ' side.
                            If (coldStream.FluidType = StreamType.enumStreamType.Environment) Or (coldStream.FluidType = StreamType.enumStreamType.ColdUtility) Then
                                thisHA.ColdTin = FormatNumber(Decimal.MaxValue, 1, Nothing)
                                thisHA.ColdTout = FormatNumber(Decimal.MaxValue, 1, Nothing)
                            Else
                                thisHA.ColdTin = FormatNumber(coldStream.InitialTemperature.Value(DefaultUnits(Units.enumUnitType.Temperature)), ProcessStream.GetDecimalPrecision(enumProcessStream.InitialTemperature), Nothing)
                                thisHA.ColdTout = FormatNumber(coldStream.FinalTemperature.Value(DefaultUnits(Units.enumUnitType.Temperature)), ProcessStream.GetDecimalPrecision(enumProcessStream.FinalTemperature), Nothing)

                            End If

                            thisHA.ColdDTMin = FormatNumber(coldStream.TemperatureContribution.Value(DefaultUnits(Units.enumUnitType.DeltaTemperature)), ProcessStream.GetDecimalPrecision(enumProcessStream.TemperatureContribution), Nothing)
                            thisHA.IsColdProcessData = coldStream.IsProcess()
                        Else
                            ' A missing cold stream is handled the same way as a missing hot
                            ' stream: all cold cells get the Decimal.MaxValue text and the process
                            ' flag is True.
                            thisHA.ColdStream = FormatNumber(Decimal.MaxValue, 1, Nothing)
                            thisHA.ColdTin = FormatNumber(Decimal.MaxValue, 1, Nothing)
                            thisHA.ColdTout = FormatNumber(Decimal.MaxValue, 1, Nothing)
                            thisHA.ColdDTMin = FormatNumber(Decimal.MaxValue, 1, Nothing)
                            thisHA.IsColdProcessData = True
                        End If

                        ' Only checked exchangers reach this point, so unchecked ones never appear
                        ' in the base table.
                        lstHA.Add(thisHA)
                    End If
                Next
            End If

            ' Build table report
            Document = ReportUtil.BuildTable_HeatExchangers(Document, lstHA, DefaultUnits)

            Return Document

        End Function

        ''' <summary>
        ''' Lists the remaining-problem exchangers in the order returned by
        ''' GenerateDiagnosisExchangersRemaining with the All filter, not in the order of
        ''' mobjHeatExchangers. Unlike the base table, ModuleGlobalChecked is not tested here.
        ''' Utility temperatures are printed as actual values, not replaced. A diagnosis entry is
        ''' skipped when its name has no exchanger or when either of its streams cannot be found.
        ''' </summary>
        Private Function BuildRemainingHeatExchangersReport(ByRef Document As Document) As Document
            Dim oPara As Paragraph = Nothing

            Dim thisHA As HeatExchangerLine
            Dim oExchanger As HeatExchanger.HeatExchanger
            Dim hotStream As ProcessStream
            Dim coldStream As ProcessStream
            Dim varHeaderText As String

            varHeaderText = CaseAnalysedToString(enumCaseAnalysed.RemainingProblem)
            'Diagnosis table
            Dim lstDiagnostics As List(Of AnalysisType.structExchangerDiagnosis) = GenerateDiagnosisExchangersRemaining(enumStreamDiagnosisFilter.All)

            oPara = Document.LastSection.AddParagraph(varHeaderText & " - " & ResourcesUtil.GetString(7176, LanguageSelection.Current), "Equipment sub section")
            oPara.AddLineBreak()

            Dim lstHA As New List(Of HeatExchangerLine)

            If mobjHeatExchangers IsNot Nothing Then
                For Each tmp As AnalysisType.structExchangerDiagnosis In lstDiagnostics
                    ' Diagnosis entries are matched back to exchangers by name only.
                    oExchanger = mobjHeatExchangers.Find(tmp.Name)
                    If oExchanger IsNot Nothing Then
                        hotStream = mobjAllStreams.Find(oExchanger.Name, oExchanger.HotStreamName)
                        coldStream = mobjAllStreams.Find(oExchanger.Name, oExchanger.ColdStreamName)
                        ' Both streams must resolve for the exchanger to get a row.
                        If hotStream IsNot Nothing And coldStream IsNot Nothing Then
                            ' Equivalent to: keep the row when effluent is included, or when the
                            ' stream pair does not form an exchanger with unmatched effluent.
                            ' Example: if mboolIncludeEffluent is False and
                            ' IsExchangerContainUnmatchedEffluent returns True, both operands of
                            ' the Or are False and the exchanger is left out.
                            If (Not mboolIncludeEffluent And Not HeatExchanger.HeatExchanger.IsExchangerContainUnmatchedEffluent(hotStream.FluidType, coldStream.FluidType)) Or
                                            mboolIncludeEffluent Then
                                thisHA = New HeatExchangerLine()
                                thisHA.ExchangerName = oExchanger.Name
                                ' Duty uses the same default-unit conversion and exchanger
                                ' precision as in the base table.
                                thisHA.Duty = FormatNumber(oExchanger.Duty.Value(DefaultUnits(Units.enumUnitType.HeatLoad)), HeatExchanger.HeatExchanger.GetDecimalPrecision(enumHeatExchanger.Duty), Nothing)

                                If Not hotStream Is Nothing Then
                                    thisHA.HotStream = hotStream.Name
                                    ' Temperatures are always taken from the stream here, whatever
                                    ' the FluidType.
                                    thisHA.HotTin = FormatNumber(hotStream.InitialTemperature.Value(DefaultUnits(Units.enumUnitType.Temperature)), ProcessStream.GetDecimalPrecision(enumProcessStream.InitialTemperature), Nothing)
                                    thisHA.HotTout = FormatNumber(hotStream.FinalTemperature.Value(DefaultUnits(Units.enumUnitType.Temperature)), ProcessStream.GetDecimalPrecision(enumProcessStream.FinalTemperature), Nothing)
                                    thisHA.HotDTMin = FormatNumber(hotStream.TemperatureContribution.Value(DefaultUnits(Units.enumUnitType.DeltaTemperature)), ProcessStream.GetDecimalPrecision(enumProcessStream.TemperatureContribution), Nothing)
                                    thisHA.IsHotProcessData = hotStream.IsProcess()
                                Else
                                    thisHA.HotStream = FormatNumber(Decimal.MaxValue, 1, Nothing)
                                    thisHA.HotTin = FormatNumber(Decimal.MaxValue, 1, Nothing)
                                    thisHA.HotTout = FormatNumber(Decimal.MaxValue, 1, Nothing)
                                    thisHA.HotDTMin = FormatNumber(Decimal.MaxValue, 1, Nothing)
                                    thisHA.IsHotProcessData = True
                                End If
                                If Not coldStream Is Nothing Then
                                    thisHA.ColdStream = coldStream.Name
                                    thisHA.ColdTin = FormatNumber(coldStream.InitialTemperature.Value(DefaultUnits(Units.enumUnitType.Temperature)), ProcessStream.GetDecimalPrecision(enumProcessStream.InitialTemperature), Nothing)
                                    thisHA.ColdTout = FormatNumber(coldStream.FinalTemperature.Value(DefaultUnits(Units.enumUnitType.Temperature)), ProcessStream.GetDecimalPrecision(enumProcessStream.FinalTemperature), Nothing)
                                    thisHA.ColdDTMin = FormatNumber(coldStream.TemperatureContribution.Value(DefaultUnits(Units.enumUnitType.DeltaTemperature)), ProcessStream.GetDecimalPrecision(enumProcessStream.TemperatureContribution), Nothing)
                                    thisHA.IsColdProcessData = coldStream.IsProcess()
                                Else
                                    thisHA.ColdStream = FormatNumber(Decimal.MaxValue, 1, Nothing)
                                    thisHA.ColdTin = FormatNumber(Decimal.MaxValue, 1, Nothing)
                                    thisHA.ColdTout = FormatNumber(Decimal.MaxValue, 1, Nothing)
                                    thisHA.ColdDTMin = FormatNumber(Decimal.MaxValue, 1, Nothing)
                                    thisHA.IsColdProcessData = True
                                End If

                                lstHA.Add(thisHA)
                            End If

                        End If
                    End If
                Next
            End If

            ' Build table report
            Document = ReportUtil.BuildTable_HeatExchangers(Document, lstHA, DefaultUnits)

            ' The table is built by the same ReportUtil routine with the same DefaultUnits as the
            ' base table. The two exchanger tables therefore differ only in which rows they
            ' contain and how the cells are filled.
            Return Document

        End Function

#End Region

    End Class
End Namespace
