' Builds the supercharger and results-summary sections of a MigraDoc project report for the
' refrigeration controller, and creates the controller's toolbox. The supercharger section looks
' up the named equipment in both the base and proposed models and formats each visible input into
' a pair of strings. It then writes headings and input tables through ReportUtil.BuildTable_Input,
' and result tables whose rows come from mobjResultsBuilder. Both report builders append to
' Document.LastSection, so the caller must already have added a section. The toolbox is cached in
' mobjControllerToolBox and rebuilt only when none exists or Reinitialize is requested.
Imports MigraDocCore.DocumentObjectModel
Imports GalviNor.Util
Imports GalviNor.Units
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Reporting
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl

Namespace Refrigeration

    Partial Public Class RefrigerationController

        Inherits AComplexUtilityController
        Implements IRefrigerationResultsBuilderToControllerTunnel

#Region " Constants "


#End Region

#Region " Building Layout Methods "

#Region " Reporting "

        ''' <summary>
        ''' Appends a two-column report for one supercharger, with a base column and a proposed
        ''' column. Each model is read on its own, so a supercharger that exists in only one model
        ''' still gets a section, and the other column shows the placeholder string. Document is
        ''' passed ByRef and also returned after each table call replaces it.
        ''' </summary>
        Private Function BuildSuperchargerReport(ByRef Document As Document, EquipmentName As String, Optional ReportType As enumReportType = enumReportType.ProjectReport) As Document

            Dim mobjParagraph As Paragraph = Nothing
            Dim mlstInputLines As List(Of InputLine)
            Dim mlstResultLines As List(Of AbstractLineNode)

            ' Reused for both lookups; only the typed Supercharger variables are read after the
            ' two TypeOf checks.
            Dim mobjEquipment As BaseEquipment
            Dim mobjSuperchargerBase As Supercharger = Nothing
            Dim mobjSuperchargerProposed As Supercharger = Nothing

            ' Find looks the equipment up by name. The TypeOf test keeps an item of another type
            ' with the same name out of the report. A Nothing result also fails TypeOf, so the
            ' supercharger variable stays Nothing.
            mobjEquipment = mobjModelBase.Room.Equipments.Find(EquipmentName)
            If TypeOf mobjEquipment Is Supercharger Then mobjSuperchargerBase = mobjEquipment
            mobjEquipment = mobjModelProposed.Room.Equipments.Find(EquipmentName)
            If TypeOf mobjEquipment Is Supercharger Then mobjSuperchargerProposed = mobjEquipment
            ' Only when neither model holds a supercharger of this name is the document returned
            ' untouched, without even a heading.
            If mobjSuperchargerBase Is Nothing And mobjSuperchargerProposed Is Nothing Then Return Document

            ' Every base value starts as Decimal.MaxValue formatted to one decimal. It keeps that
            ' placeholder when the supercharger is absent from the base model or the field is
            ' hidden, so every missing cell carries the same string.
            Dim mstrHRMinTempApproach As String = FormatNumber(Decimal.MaxValue, 1)
            Dim mstrHRSuperchargerAirDischargePressure As String = FormatNumber(Decimal.MaxValue, 1)
            Dim mstrHRSuperchargerSaturatedDischargeTemperature As String = FormatNumber(Decimal.MaxValue, 1)
            Dim mstrHRIsentropicEfficiency As String = FormatNumber(Decimal.MaxValue, 1)
            Dim mstrHRAvgLoad As String = FormatNumber(Decimal.MaxValue, 1)
            Dim mstrHRMotorEfficiency As String = FormatNumber(Decimal.MaxValue, 1)
            Dim mstrHRSuperchargerOperatingHours As String = FormatNumber(Decimal.MaxValue, 1)
            Dim mstrHRSuperchargerRefrigerantSubcooler As String = FormatNumber(Decimal.MaxValue, 1)
            Dim mstrHRSuperchargerRefrigerantUsed As String = FormatNumber(Decimal.MaxValue, 1)
            Dim mstrHRStreamName As String = FormatNumber(Decimal.MaxValue, 1)
            ' The two association lists start empty rather than as the placeholder. After both
            ' model blocks they are converted, so the empty-to-placeholder step must stay there.
            Dim mstrHRCompressorAssociatedToThisSupercharger As String = ""
            Dim mstrHRDesuperheaterAssociatedToThisSupercharger As String = ""

            ' Mirrors the base set for the proposed model and adds the calculation method, which
            ' only the proposed column reports.
            Dim mstrSCHRCalculationMethod As String = FormatNumber(Decimal.MaxValue, 1)
            Dim mstrSCHRMinTempApproach As String = FormatNumber(Decimal.MaxValue, 1)
            Dim mstrSCHRSuperchargerAirDischargePressure As String = FormatNumber(Decimal.MaxValue, 1)
            Dim mstrSCHRSuperchargerSaturatedDischargeTemperature As String = FormatNumber(Decimal.MaxValue, 1)
            Dim mstrSCHRIsentropicEfficiency As String = FormatNumber(Decimal.MaxValue, 1)
            Dim mstrSCHRAvgLoad As String = FormatNumber(Decimal.MaxValue, 1)
            Dim mstrSCHRMotorEfficiency As String = FormatNumber(Decimal.MaxValue, 1)
            Dim mstrSCHRSuperchargerOperatingHours As String = FormatNumber(Decimal.MaxValue, 1)
            Dim mstrSCHRSuperchargerRefrigerantSubcooler As String = FormatNumber(Decimal.MaxValue, 1)
            Dim mstrSCHRSuperchargerRefrigerantUsed As String = FormatNumber(Decimal.MaxValue, 1)
            Dim mstrSCHRStreamName As String = FormatNumber(Decimal.MaxValue, 1)
            Dim mstrSCHRCompressorAssociatedToThisSupercharger As String = ""
            Dim mstrSCHRDesuperheaterAssociatedToThisSupercharger As String = ""

            ' The units are resolved once and shared by both columns, so base and proposed values
            ' in one row are converted to the same unit. The same objects supply the unit symbols
            ' printed in the table.
            Dim mobjUnitSmallTemp As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.SUPERCHARGER, enumSupercharger.MinimumTemperatureApproach)
            Dim mobjUnitAirDischargePressure As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.SUPERCHARGER, enumSupercharger.SuperchargerDischargePressure)
            Dim mobjUnitSaturatedDischargeTemperature As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.SUPERCHARGER, enumSupercharger.SaturatedTemperature)
            'Part A
            If mobjSuperchargerBase IsNot Nothing Then
                ' Linked compressor names are joined with commas. This base block passes False and
                ' the proposed block passes True for the same call.
                If mobjSuperchargerBase.IsFieldVisible(enumSupercharger.CompressorAssociatedToThisSupercharger) Then mstrHRCompressorAssociatedToThisSupercharger = ListOfStringToString(GetCompressorsLinkToSupercharger(mobjSuperchargerBase.Name, False), ","c)
                If mobjSuperchargerBase.IsFieldVisible(enumSupercharger.DesuperheaterAssociatedToThisSupercharger) Then mstrHRDesuperheaterAssociatedToThisSupercharger = ListOfStringToString(GetDesuperheatersLinkToSupercharger(mobjSuperchargerBase.Name, False), ","c)
                ' Each assignment runs only when IsFieldVisible allows it. The value is converted
                ' to the shared unit and rounded to the places that
                ' Supercharger.GetDecimalPrecision gives for the same enum field.
                If mobjSuperchargerBase.IsFieldVisible(enumSupercharger.MinimumTemperatureApproach) Then mstrHRMinTempApproach = FormatNumber(mobjSuperchargerBase.DeltaTHX.Value(mobjUnitSmallTemp), Supercharger.GetDecimalPrecision(enumSupercharger.MinimumTemperatureApproach))
                If mobjSuperchargerBase.IsFieldVisible(enumSupercharger.SuperchargerDischargePressure) Then mstrHRSuperchargerAirDischargePressure = FormatNumber(mobjSuperchargerBase.DischargePressure.Value(mobjUnitAirDischargePressure), Supercharger.GetDecimalPrecision(enumSupercharger.SuperchargerDischargePressure))
                ' Saturated discharge temperature is read from the base room's
                ' CompressorDischargeTemperature for this equipment name, not from the
                ' supercharger object.
                If mobjSuperchargerBase.IsFieldVisible(enumSupercharger.SaturatedTemperature) Then mstrHRSuperchargerSaturatedDischargeTemperature = FormatNumber(BaseRoom.CompressorDischargeTemperature(EquipmentName).Value(mobjUnitSaturatedDischargeTemperature), Supercharger.GetDecimalPrecision(enumSupercharger.SaturatedTemperature))
                If mobjSuperchargerBase.IsFieldVisible(enumSupercharger.IsentropicEfficiencyAtFullLoad) Then mstrHRIsentropicEfficiency = FormatNumber(mobjSuperchargerBase.IsentropicEfficacitY, Supercharger.GetDecimalPrecision(enumSupercharger.IsentropicEfficiencyAtFullLoad))
                If mobjSuperchargerBase.IsFieldVisible(enumSupercharger.AverageLoad) Then mstrHRAvgLoad = FormatNumber(mobjSuperchargerBase.PercOfFullLoad, Supercharger.GetDecimalPrecision(enumSupercharger.AverageLoad))
                If mobjSuperchargerBase.IsFieldVisible(enumSupercharger.MotorEfficiency) Then mstrHRMotorEfficiency = FormatNumber(mobjSuperchargerBase.MotorEfficiency, Supercharger.GetDecimalPrecision(enumSupercharger.MotorEfficiency))
                If mobjSuperchargerBase.IsFieldVisible(enumSupercharger.OperatingHours) Then mstrHRSuperchargerOperatingHours = FormatNumber(mobjSuperchargerBase.OperatingHours, Supercharger.GetDecimalPrecision(enumSupercharger.OperatingHours))
                ' The subcooler flag becomes yes/no text instead of a number, but it still falls
                ' back to the placeholder when hidden.
                If mobjSuperchargerBase.IsFieldVisible(enumSupercharger.SuperchargerRefrigerantSubcooler) Then mstrHRSuperchargerRefrigerantSubcooler = TrueFalseToYesNo(mobjSuperchargerBase.RefrigerantSubcooler)
                ' Refrigerant comes from the base room for this name and is turned into text by
                ' the framework parser.
                If mobjSuperchargerBase.IsFieldVisible(enumSupercharger.Refrigerant) Then mstrHRSuperchargerRefrigerantUsed = GalviNor.Integration.Framework.BaseFramework.Parser.RefrigerantToString(BaseRoom.RefrigerantUsed(EquipmentName))
                If mobjSuperchargerBase.IsFieldVisible(enumSupercharger.StreamName) Then mstrHRStreamName = mobjSuperchargerBase.StreamName
                ' Refrigerant and stream name can come back empty even when visible. They are then
                ' reset to the placeholder so they read like any other missing value.
                If IsNullOrEmptyString(mstrHRSuperchargerRefrigerantUsed) Then mstrHRSuperchargerRefrigerantUsed = FormatNumber(Decimal.MaxValue, 1)
                If IsNullOrEmptyString(mstrHRStreamName) Then mstrHRStreamName = FormatNumber(Decimal.MaxValue, 1)
            End If
            'Part B
            If mobjSuperchargerProposed IsNot Nothing Then
                ' The same sequence as the base block, reading the proposed supercharger and
                ' ProposedRoom and passing True for the link lookups.
                If mobjSuperchargerProposed.IsFieldVisible(enumSupercharger.CompressorAssociatedToThisSupercharger) Then mstrSCHRCompressorAssociatedToThisSupercharger = ListOfStringToString(GetCompressorsLinkToSupercharger(mobjSuperchargerProposed.Name, True), ","c)
                If mobjSuperchargerProposed.IsFieldVisible(enumSupercharger.DesuperheaterAssociatedToThisSupercharger) Then mstrSCHRDesuperheaterAssociatedToThisSupercharger = ListOfStringToString(GetDesuperheatersLinkToSupercharger(mobjSuperchargerProposed.Name, True), ","c)
                ' The calculation method is read only here, so the base column has no value for
                ' that row.
                If mobjSuperchargerProposed.IsFieldVisible(enumSupercharger.CalculationMethod) Then mstrSCHRCalculationMethod = GalviNor.Integration.Framework.BaseFramework.Parser.SuperchargerCalculationMethodToString(mobjSuperchargerProposed.CalculationMethod)
                If mobjSuperchargerProposed.IsFieldVisible(enumSupercharger.MinimumTemperatureApproach) Then mstrSCHRMinTempApproach = FormatNumber(mobjSuperchargerProposed.DeltaTHX.Value(mobjUnitSmallTemp), Supercharger.GetDecimalPrecision(enumSupercharger.MinimumTemperatureApproach))
                If mobjSuperchargerProposed.IsFieldVisible(enumSupercharger.SuperchargerDischargePressure) Then mstrSCHRSuperchargerAirDischargePressure = FormatNumber(mobjSuperchargerProposed.DischargePressure.Value(mobjUnitAirDischargePressure), Supercharger.GetDecimalPrecision(enumSupercharger.SuperchargerDischargePressure))
                If mobjSuperchargerProposed.IsFieldVisible(enumSupercharger.SaturatedTemperature) Then mstrSCHRSuperchargerSaturatedDischargeTemperature = FormatNumber(ProposedRoom.CompressorDischargeTemperature(EquipmentName).Value(mobjUnitSaturatedDischargeTemperature), Supercharger.GetDecimalPrecision(enumSupercharger.SaturatedTemperature))
                If mobjSuperchargerProposed.IsFieldVisible(enumSupercharger.IsentropicEfficiencyAtFullLoad) Then mstrSCHRIsentropicEfficiency = FormatNumber(mobjSuperchargerProposed.IsentropicEfficacitY, Supercharger.GetDecimalPrecision(enumSupercharger.IsentropicEfficiencyAtFullLoad))
                If mobjSuperchargerProposed.IsFieldVisible(enumSupercharger.AverageLoad) Then mstrSCHRAvgLoad = FormatNumber(mobjSuperchargerProposed.PercOfFullLoad, Supercharger.GetDecimalPrecision(enumSupercharger.AverageLoad))
                If mobjSuperchargerProposed.IsFieldVisible(enumSupercharger.MotorEfficiency) Then mstrSCHRMotorEfficiency = FormatNumber(mobjSuperchargerProposed.MotorEfficiency, Supercharger.GetDecimalPrecision(enumSupercharger.MotorEfficiency))
                If mobjSuperchargerProposed.IsFieldVisible(enumSupercharger.OperatingHours) Then mstrSCHRSuperchargerOperatingHours = FormatNumber(mobjSuperchargerProposed.OperatingHours, Supercharger.GetDecimalPrecision(enumSupercharger.OperatingHours))
                If mobjSuperchargerProposed.IsFieldVisible(enumSupercharger.SuperchargerRefrigerantSubcooler) Then mstrSCHRSuperchargerRefrigerantSubcooler = TrueFalseToYesNo(mobjSuperchargerProposed.RefrigerantSubcooler)
                If mobjSuperchargerProposed.IsFieldVisible(enumSupercharger.Refrigerant) Then mstrSCHRSuperchargerRefrigerantUsed = GalviNor.Integration.Framework.BaseFramework.Parser.RefrigerantToString(ProposedRoom.RefrigerantUsed(EquipmentName))
                If mobjSuperchargerProposed.IsFieldVisible(enumSupercharger.StreamName) Then mstrSCHRStreamName = mobjSuperchargerProposed.StreamName

                ' The same empty-text fallback as in the base block, for the proposed column.
                If IsNullOrEmptyString(mstrSCHRSuperchargerRefrigerantUsed) Then mstrSCHRSuperchargerRefrigerantUsed = FormatNumber(Decimal.MaxValue, 1)
                If IsNullOrEmptyString(mstrSCHRStreamName) Then mstrSCHRStreamName = FormatNumber(Decimal.MaxValue, 1)
            End If

            ' These run outside the model blocks because the association strings start empty. The
            ' placeholder therefore fills them when a model lacks the supercharger, when the field
            ' is hidden, or when the joined list is empty.
            If IsNullOrEmptyString(mstrHRCompressorAssociatedToThisSupercharger) Then mstrHRCompressorAssociatedToThisSupercharger = FormatNumber(Decimal.MaxValue, 1)
            If IsNullOrEmptyString(mstrSCHRCompressorAssociatedToThisSupercharger) Then mstrSCHRCompressorAssociatedToThisSupercharger = FormatNumber(Decimal.MaxValue, 1)
            If IsNullOrEmptyString(mstrHRDesuperheaterAssociatedToThisSupercharger) Then mstrHRDesuperheaterAssociatedToThisSupercharger = FormatNumber(Decimal.MaxValue, 1)
            If IsNullOrEmptyString(mstrSCHRDesuperheaterAssociatedToThisSupercharger) Then mstrSCHRDesuperheaterAssociatedToThisSupercharger = FormatNumber(Decimal.MaxValue, 1)

            ''''''''''''''''''''''''''''''
            ' Building the input section '
            ''''''''''''''''''''''''''''''
            mobjParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(2088, LanguageSelection.Primary) & " - " & ResourcesUtil.GetString(STR_SUPERCHARGER, LanguageSelection.Primary) & " " & EquipmentName, "Equipments")
            ' Two breaks separate the equipment heading from the first sub-section heading.
            mobjParagraph.AddLineBreak()
            mobjParagraph.AddLineBreak()

            ' Each sub-section adds its heading paragraph to the last section, then a table built
            ' from a fresh list. The order of these call pairs is the order of the report.
            mobjParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1225, LanguageSelection.Primary), "Equipment sub section")
            mobjParagraph.AddLineBreak()
            mlstInputLines = New List(Of InputLine)
            ' Each InputLine is label, unit symbol, base value, proposed value. The unit is blank
            ' for these text rows.
            mlstInputLines.Add(New InputLine(ResourcesUtil.GetString(2600, LanguageSelection.Primary), "", mstrHRCompressorAssociatedToThisSupercharger, mstrSCHRCompressorAssociatedToThisSupercharger))
            mlstInputLines.Add(New InputLine(ResourcesUtil.GetString(2601, LanguageSelection.Primary), "", mstrHRDesuperheaterAssociatedToThisSupercharger, mstrSCHRDesuperheaterAssociatedToThisSupercharger))
            ' BuildTable_Input returns the document that later headings are added to, so the local
            ' reference must be replaced before the next AddParagraph.
            Document = ReportUtil.BuildTable_Input(Document, mlstInputLines)

            mobjParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(2602, LanguageSelection.Primary), "Equipment sub section")
            mobjParagraph.AddLineBreak()
            mlstInputLines = New List(Of InputLine)
            ' The base value is passed as an empty string, so only the proposed cell of this row
            ' shows a calculation method.
            mlstInputLines.Add(New InputLine(ResourcesUtil.GetString(2204, LanguageSelection.Primary), "", "", mstrSCHRCalculationMethod))
            ' Any "∆" character in the resource label is replaced with a plain "D" before the
            ' label goes into the table.
            mlstInputLines.Add(New InputLine(ResourcesUtil.GetString(2603, LanguageSelection.Primary).Replace("∆", "D"), mobjUnitSmallTemp.Symbol, mstrHRMinTempApproach, mstrSCHRMinTempApproach))
            mlstInputLines.Add(New InputLine(ResourcesUtil.GetString(2604, LanguageSelection.Primary), mobjUnitAirDischargePressure.Symbol, mstrHRSuperchargerAirDischargePressure, mstrSCHRSuperchargerAirDischargePressure))
            mlstInputLines.Add(New InputLine(ResourcesUtil.GetString(2605, LanguageSelection.Primary), mobjUnitSaturatedDischargeTemperature.Symbol, mstrHRSuperchargerSaturatedDischargeTemperature, mstrSCHRSuperchargerSaturatedDischargeTemperature))
            ' Percent and hour rows use literal unit symbols rather than symbols from the unit
            ' manager, so their values are not unit-converted.
            mlstInputLines.Add(New InputLine(ResourcesUtil.GetString(2606, LanguageSelection.Primary), "%", mstrHRIsentropicEfficiency, mstrSCHRIsentropicEfficiency))
            mlstInputLines.Add(New InputLine(ResourcesUtil.GetString(2208, LanguageSelection.Primary), "%", mstrHRAvgLoad, mstrSCHRAvgLoad))
            mlstInputLines.Add(New InputLine(ResourcesUtil.GetString(2206, LanguageSelection.Primary), "%", mstrHRMotorEfficiency, mstrSCHRMotorEfficiency))
            mlstInputLines.Add(New InputLine(ResourcesUtil.GetString(1212, LanguageSelection.Primary), "h", mstrHRSuperchargerOperatingHours, mstrSCHRSuperchargerOperatingHours))
            mlstInputLines.Add(New InputLine(ResourcesUtil.GetString(2607, LanguageSelection.Primary), "", mstrHRSuperchargerRefrigerantSubcooler, mstrSCHRSuperchargerRefrigerantSubcooler))
            mlstInputLines.Add(New InputLine(ResourcesUtil.GetString(2305, LanguageSelection.Primary), "", mstrHRSuperchargerRefrigerantUsed, mstrSCHRSuperchargerRefrigerantUsed))
            Document = ReportUtil.BuildTable_Input(Document, mlstInputLines)

            mobjParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1602, LanguageSelection.Primary), "Equipment sub section")
            mobjParagraph.AddLineBreak()
            mlstInputLines = New List(Of InputLine)
            ' The stream name gets its own sub-section with a single row.
            mlstInputLines.Add(New InputLine(ResourcesUtil.GetString(STR_STREAM_NAME, LanguageSelection.Primary), "", mstrHRStreamName, mstrSCHRStreamName))
            Document = ReportUtil.BuildTable_Input(Document, mlstInputLines)

            ''''''''''''''''''''''''''''''''
            ' Building the OUTPUT section  '
            ' create the content of result '
            ''''''''''''''''''''''''''''''''
            mobjParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1315, LanguageSelection.Primary), "Equipment sub section")
            mobjParagraph.AddLineBreak()
            mlstResultLines = New List(Of AbstractLineNode)
            ' The output rows are built by the results builder from an enum field and the
            ' equipment name. None of the input strings formatted above are used here.
            mlstResultLines.Add(mobjResultsBuilder.BuildLine(enumSupercharger.HRP_MaximumEnergyAvailable, EquipmentName))
            mlstResultLines.Add(mobjResultsBuilder.BuildLine(enumSupercharger.HRP_MaximumRefrigerantFlowRate, EquipmentName))
            ' BuildTable_Results renders the AbstractLineNode rows just as BuildTable_Input
            ' renders the input rows, returning the document to continue with.
            Document = ReportUtil.BuildTable_Results(Document, mlstResultLines)

            mobjParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1093, LanguageSelection.Primary), "Equipment sub section")
            mobjParagraph.AddLineBreak()

            mlstResultLines = New List(Of AbstractLineNode)
            ' The heat-recovery rows print in the order they are added.
            mlstResultLines.Add(mobjResultsBuilder.BuildLine(enumSupercharger.HR_HeatRecovered, EquipmentName))
            mlstResultLines.Add(mobjResultsBuilder.BuildLine(enumSupercharger.HR_COP, EquipmentName))
            mlstResultLines.Add(mobjResultsBuilder.BuildLine(enumSupercharger.HR_SuperchargerDischargePressure, EquipmentName))
            mlstResultLines.Add(mobjResultsBuilder.BuildLine(enumSupercharger.HR_SuperchargerPowerUsage, EquipmentName))
            mlstResultLines.Add(mobjResultsBuilder.BuildLine(enumSupercharger.HR_MotorPowerUsage, EquipmentName))
            mlstResultLines.Add(mobjResultsBuilder.BuildLine(enumSupercharger.HR_SuperchargerDischargeTemperature, EquipmentName))
            mlstResultLines.Add(mobjResultsBuilder.BuildLine(enumSupercharger.HR_CondensingTemperatureAtSuperchargerDischarge, EquipmentName))
            mlstResultLines.Add(mobjResultsBuilder.BuildLine(enumSupercharger.HR_RefrigerantFlowRate, EquipmentName))

            ' The stream row is generated separately and sits between refrigerant flow rate and
            ' electricity cost. Moving this call moves the row.
            mlstResultLines.Add(GenerateStreamLine(EquipmentName, BaseEquipmentType.SUPERCHARGER))

            mlstResultLines.Add(mobjResultsBuilder.BuildLine(enumSupercharger.HR_ElectricityCost, EquipmentName))

            ' The returned document is the updated one from the last table.
            Document = ReportUtil.BuildTable_Results(Document, mlstResultLines)
            Return Document
        End Function


        ''' <summary>
        ''' Appends the project-wide results summary: a heading, a sub-heading and one results
        ''' table. It takes no values from any single supercharger.
        ''' </summary>
        Private Function BuildResultsSummaryReport(ByRef Document As Document, EquipmentName As String, Optional ReportType As enumReportType = enumReportType.ProjectReport) As Document
            Dim mobjParagraph As Paragraph = Nothing

            ' The same two-break heading layout as the supercharger section, using the
            ' results-summary title instead of an equipment name.
            mobjParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(2088, LanguageSelection.Primary) & " - " & ResourcesUtil.GetString(STR_RESULTS_SUMMARY, LanguageSelection.Primary), "Equipments")
            mobjParagraph.AddLineBreak()
            mobjParagraph.AddLineBreak()

            mobjParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1229, LanguageSelection.Primary), "Equipment sub section")
            mobjParagraph.AddLineBreak()
            Dim mlstResultLines As List(Of AbstractLineNode) = New List(Of AbstractLineNode)
            ' Rows print in this order: with-recovery gas equivalent, COP, without-recovery gas
            ' equivalent, then the supercharger totals.
            ' The summary lines of the results form (frmRefrigerationResults.RefreshResults)
            For Each intField As Integer In {enumResultsSummary.CoolingLoad, enumResultsSummary.COP, enumResultsSummary.MainCondenserLoad, enumResultsSummary.PowerUsageIncludingMotorEfficiency, enumResultsSummary.PowerUsageAtCompressorShaft, enumResultsSummary.ElectricityCost, enumResultsSummary.ElectricityCO2Emissions, enumResultsSummary.HeatRecovered, enumResultsSummary.RemainingEnergyAvailable}
                ' Builds one row per enum value with no equipment name, because these totals are
                ' not tied to one item. The array order sets the row order, so the nine rows run
                ' from cooling load and COP to heat recovered and remaining energy available.
                mlstResultLines.Add(mobjResultsBuilder.BuildLine(intField, ""))
            Next
            ' The whole list is rendered as a single results table.
            Document = ReportUtil.BuildTable_Results(Document, mlstResultLines)
            Return Document

        End Function

#End Region

#End Region 'Building Layout Methods

#Region " Tollbox Setup and content "

        ''' <summary>
        ''' Create and return a toolbox for this controller.
        ''' </summary>
        ''' <param name="Reinitialize">Force control reinitialisation </param>
        Public Overrides Function CreateControllerToolBox(Optional ByVal Reinitialize As Boolean = False) As ucToolBox

            ' On reinitialization the old toolbox is torn down and the reference cleared, so the
            ' code below always builds a new one.
            If Reinitialize Then
                If mobjControllerToolBox IsNot Nothing Then
                    ' The click handler is removed before Dispose so the disposed control no
                    ' longer calls back into this controller.
                    RemoveHandler mobjControllerToolBox.ItemClick, AddressOf ToolBoxItem_Click
                    mobjControllerToolBox.Dispose()
                End If
                mobjControllerToolBox = Nothing
            End If

            ' A cached toolbox is refreshed and returned as is; its items and enabled flags are
            ' not rebuilt here.
            If mobjControllerToolBox IsNot Nothing Then
                RefreshControllerToolBox()
                Return mobjControllerToolBox
            Else

                ' The new toolbox takes the main controller's colour theme.
                Me.mobjControllerToolBox = New ucToolBox(_MainController.ColorTheme)
                Dim mdicItem As New Dictionary(Of String, ucToolBox.ToolBoxItem)

                ' Computed once when the toolbox is built. With no compressor in the model, every
                ' item except the compressor gets False.
                Dim mblnShowHRToolBoxItems As Boolean = ContainAtLeastOneCompressor()

                ' The compressor item always passes True; every other item passes the compressor
                ' check. The keys are localized strings, so Dictionary.Add throws if two resource
                ' texts are identical.
                mdicItem.Add(ResourcesUtil.GetString(STR_COMPRESSOR, LanguageSelection.Primary), New ucToolBox.ToolBoxItem(BaseMainController.EquipmentTypetoImage(BaseEquipmentType.COMPRESSORREFRIGERATION, BaseFramework.enumImageSize._32x32pixel), True))
                mdicItem.Add(ResourcesUtil.GetString(STR_DESUPERHEATER, LanguageSelection.Primary), New ucToolBox.ToolBoxItem(BaseMainController.EquipmentTypetoImage(BaseEquipmentType.DESUPERHEATER, BaseFramework.enumImageSize._32x32pixel), mblnShowHRToolBoxItems))
                mdicItem.Add(ResourcesUtil.GetString(STR_OIL_COOLER, LanguageSelection.Primary), New ucToolBox.ToolBoxItem(BaseMainController.EquipmentTypetoImage(BaseEquipmentType.OILCOOLERREFRIGERATION, BaseFramework.enumImageSize._32x32pixel), mblnShowHRToolBoxItems))
                mdicItem.Add(ResourcesUtil.GetString(STR_SUBCOOLER, LanguageSelection.Primary), New ucToolBox.ToolBoxItem(BaseMainController.EquipmentTypetoImage(BaseEquipmentType.SUBCOOLER, BaseFramework.enumImageSize._32x32pixel), mblnShowHRToolBoxItems))
                mdicItem.Add(ResourcesUtil.GetString(STR_SUPERCHARGER, LanguageSelection.Primary), New ucToolBox.ToolBoxItem(BaseMainController.EquipmentTypetoImage(BaseEquipmentType.SUPERCHARGER, BaseFramework.enumImageSize._32x32pixel), mblnShowHRToolBoxItems))
                ' The heat-recovery item uses the stream equipment image.
                mdicItem.Add(ResourcesUtil.GetString(STR_HEAT_RECOVERY_SMALL, LanguageSelection.Primary), New ucToolBox.ToolBoxItem(BaseMainController.EquipmentTypetoImage(BaseEquipmentType.STREAM, BaseFramework.enumImageSize._32x32pixel), mblnShowHRToolBoxItems))

                'OUTPUT 
                mdicItem.Add(ResourcesUtil.GetString(STR_RESULTS_SUMMARY, LanguageSelection.Primary), New ucToolBox.ToolBoxItem(BaseMainController.EquipmentTypetoImage(BaseEquipmentType.RESULTS_SUMMARY, BaseFramework.enumImageSize._32x32pixel), mblnShowHRToolBoxItems))

                ' The items dictionary is assigned in one step after all entries are added.
                Me.mobjControllerToolBox.Items = mdicItem
                ' The handler is attached only on a newly built toolbox, so each instance has one
                ' subscription, and the reinitialize path removes it.
                AddHandler Me.mobjControllerToolBox.ItemClick, AddressOf ToolBoxItem_Click
                Return Me.mobjControllerToolBox
            End If
        End Function

#End Region

    End Class

End Namespace
