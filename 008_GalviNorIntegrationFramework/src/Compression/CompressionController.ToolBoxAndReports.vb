' Builds the toolbox for the compression controller, dispatches its clicks, and writes the
' cooling-system and results-summary sections of a MigraDoc report. The toolbox is created once
' and cached in mobjControllerToolBox. Its four entries are keyed by localized labels, and the
' same labels are looked up again when refreshing and when handling clicks. Three of the entries
' are enabled only when ContainAtLeastOneCompressor is true. The cooling-system report looks up
' the named cooling system in both mobjModelBase and mobjModelProposed and formats their visible
' fields side by side. It then appends input, connection and result tables through ReportUtil,
' with result rows supplied by mobjResultsBuilder. GenerateCoolingSystem_Connection merges the
' compressors connected on the base side and the proposed side into one list of rows.
Imports WPF = System.Windows.Controls
Imports gModel = Northwoods.GoXam.Model
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.BaseFramework.Reporting
Imports System.Runtime.CompilerServices
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework
Imports System.Text
Imports GalviNor.Integration.Framework.BaseFramework.Controller

Imports MigraDocCore.DocumentObjectModel
Imports MigraDocCore.DocumentObjectModel.Tables

Imports myResources = GalviNor.Integration.Framework.My.Resources

Namespace Compression
    Partial Public Class CompressionController
        Inherits AComplexUtilityController
        Implements ICompressionResultsBuilderToControllerTunnel

#Region "String IDs"

#End Region

#Region "Toolbox"
        ''' <summary>
        ''' With Reinitialize set, the cached toolbox is unhooked and disposed so that a fresh one
        ''' is built. Without it, an existing toolbox only has its enabled flags refreshed and is
        ''' returned as is, so its items are never rebuilt.
        ''' </summary>
        Public Overrides Function CreateControllerToolBox(Optional Reinitialize As Boolean = False) As CustomControl.ucToolBox
            If Reinitialize Then
                If mobjControllerToolBox IsNot Nothing Then
                    ' The handler is detached before disposal so that the discarded toolbox no
                    ' longer calls ToolBoxItem_Click on this controller.
                    RemoveHandler mobjControllerToolBox.ItemClick, AddressOf ToolBoxItem_Click
                    mobjControllerToolBox.Dispose()
                End If
                mobjControllerToolBox = Nothing
            End If

            ' Create and Refresh call each other without looping: this branch runs only when a
            ' toolbox exists, and Refresh calls Create only when none exists.
            If mobjControllerToolBox IsNot Nothing Then
                RefreshControllerToolBox()
                Return mobjControllerToolBox
            End If

            ' Items are keyed by their localized labels, which RefreshControllerToolBox and
            ' ToolBoxItem_Click rebuild and compare against. If two of these resource strings were
            ' equal, Dictionary.Add would throw.
            mobjControllerToolBox = New ucToolBox(_MainController.ColorTheme)
            Dim lobjDic As New Dictionary(Of String, ucToolBox.ToolBoxItem)

            ' The Compressor entry is always enabled, while the other three follow this flag. For
            ' example, a room with no compressor leaves only Compressor clickable.
            Dim lblnEnable As Boolean = ContainAtLeastOneCompressor()
            lobjDic.Add(ResourcesUtil.GetString(STR_COMPRESSOR, LanguageSelection.Current), New ucToolBox.ToolBoxItem(BaseMainController.EquipmentTypetoImage(BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumImageSize._32x32pixel), True))
            lobjDic.Add(ResourcesUtil.GetString(STR_COOLING_SYSTEM, LanguageSelection.Current), New ucToolBox.ToolBoxItem(BaseMainController.EquipmentTypetoImage(BaseFramework.BaseEquipmentType.COOLINGSYSTEM, enumImageSize._32x32pixel), lblnEnable))
            lobjDic.Add(ResourcesUtil.GetString(STR_HEAT_RECOVERY_SMALL, LanguageSelection.Current), New ucToolBox.ToolBoxItem(BaseMainController.EquipmentTypetoImage(BaseFramework.BaseEquipmentType.STREAM, enumImageSize._32x32pixel), lblnEnable))
            lobjDic.Add(ResourcesUtil.GetString(STR_RESULTS_SUMMARY, LanguageSelection.Current), New ucToolBox.ToolBoxItem(BaseMainController.EquipmentTypetoImage(BaseFramework.BaseEquipmentType.RESULTS_SUMMARY, enumImageSize._32x32pixel), lblnEnable))

            mobjControllerToolBox.Items = lobjDic

            ' The handler is attached only to a newly created toolbox, so repeated calls through
            ' the cached branch never stack handlers.
            AddHandler mobjControllerToolBox.ItemClick, AddressOf ToolBoxItem_Click
            Return mobjControllerToolBox
        End Function

        ''' <summary>
        ''' Recomputes the enabled state of each entry from the current model. If no toolbox exists
        ''' yet, it builds one instead, and creation already sets the same flags.
        ''' </summary>
        Public Overrides Sub RefreshControllerToolBox()
            If mobjControllerToolBox Is Nothing Then
                CreateControllerToolBox(False)
                Return
            End If
            Dim blnEnable As Boolean = ContainAtLeastOneCompressor()
            ' Keys are rebuilt with the current language each time. If LanguageSelection.Current
            ' yields different text than when the items were created, ContainsKey fails and that
            ' entry keeps its previous state.
            If mobjControllerToolBox.Items.ContainsKey(ResourcesUtil.GetString(STR_COMPRESSOR, LanguageSelection.Current)) Then
                mobjControllerToolBox.Items(ResourcesUtil.GetString(STR_COMPRESSOR, LanguageSelection.Current)).Enabled = True
            End If
            If mobjControllerToolBox.Items.ContainsKey(ResourcesUtil.GetString(STR_COOLING_SYSTEM, LanguageSelection.Current)) Then
                mobjControllerToolBox.Items(ResourcesUtil.GetString(STR_COOLING_SYSTEM, LanguageSelection.Current)).Enabled = blnEnable
            End If

            If mobjControllerToolBox.Items.ContainsKey(ResourcesUtil.GetString(STR_HEAT_RECOVERY_SMALL, LanguageSelection.Current)) Then
                mobjControllerToolBox.Items(ResourcesUtil.GetString(STR_HEAT_RECOVERY_SMALL, LanguageSelection.Current)).Enabled = blnEnable
            End If

            If mobjControllerToolBox.Items.ContainsKey(ResourcesUtil.GetString(STR_RESULTS_SUMMARY, LanguageSelection.Current)) Then
                mobjControllerToolBox.Items(ResourcesUtil.GetString(STR_RESULTS_SUMMARY, LanguageSelection.Current)).Enabled = blnEnable
            End If

            ' Refresh runs once, after all flags are set, so the control redraws with the final
            ' state.
            mobjControllerToolBox.Refresh()
        End Sub

        ''' <summary>
        ''' ItemName is matched against labels fetched in the current language, and a name matching
        ''' none of them does nothing. The heat-recovery entry creates a stream rather than an
        ''' equipment, and the results-summary entry calls ShowGlobalResults(False).
        ''' </summary>
        Public Overrides Sub ToolBoxItem_Click(ItemName As String)
            Select Case ItemName
                Case ResourcesUtil.GetString(STR_COMPRESSOR, LanguageSelection.Current)
                    NewEquipment(BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, True)
                Case ResourcesUtil.GetString(STR_COOLING_SYSTEM, LanguageSelection.Current)
                    NewEquipment(BaseFramework.BaseEquipmentType.COOLINGSYSTEM, True)
                Case ResourcesUtil.GetString(STR_HEAT_RECOVERY_SMALL, LanguageSelection.Current)
                    NewStream()
                Case ResourcesUtil.GetString(STR_RESULTS_SUMMARY, LanguageSelection.Current)
                    ShowGlobalResults(False)
            End Select
        End Sub
#End Region

        ''' <summary>
        ''' Appends the cooling-system section for EquipmentName to Document.LastSection, in the
        ''' order title, inputs, connections, results. A cooling system found in either model is
        ''' enough to write the section; the missing side keeps the default text in every input
        ''' cell. If neither model has it, Document is returned untouched.
        ''' </summary>
        Private Function BuildCoolingSystemReport(ByRef Document As Document, EquipmentName As String, Optional ReportType As Reporting.enumReportType = Reporting.enumReportType.ProjectReport) As Document
            Dim lobjParagraph As Paragraph = Nothing

            Dim llstInputLines As List(Of InputLine)
            Dim llstResultLines As List(Of AbstractLineNode)

            Dim lobjBaseEquipment As BaseEquipment

            Dim lobjCoolingSystemBase As CoolingSystem = Nothing
            Dim lobjCoolingSystemProposed As CoolingSystem = Nothing

            lobjBaseEquipment = mobjModelBase.Room.Equipments.Find(EquipmentName)
            ' Find may return equipment of another type with the same name. The TypeOf check
            ' treats that case exactly like a missing cooling system.
            If TypeOf lobjBaseEquipment Is CoolingSystem Then
                lobjCoolingSystemBase = lobjBaseEquipment
            End If
            lobjBaseEquipment = mobjModelProposed.Room.Equipments.Find(EquipmentName)
            If TypeOf lobjBaseEquipment Is CoolingSystem Then
                lobjCoolingSystemProposed = lobjBaseEquipment
            End If
            If lobjCoolingSystemBase Is Nothing And lobjCoolingSystemProposed Is Nothing Then
                Return Document
            End If

            'Preparation of the connectivity
            Dim llstConnectivity As Dictionary(Of String, List(Of Reporting.InputConnectionLine)) = New Dictionary(Of String, List(Of Reporting.InputConnectionLine))

            'Preparation of results
            Dim lstrCoolingType_Base As String = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
            ' Like the line above it, every value string starts as the text FormatNumber returns
            ' for Decimal.MaxValue. It is overwritten only when that side exists and the field is
            ' visible, so hidden fields and missing sides print that same default.
            Dim lstrCoolingWaterAirTemperature_Base As String = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
            Dim lstrHeatRecovery_base As String = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
            Dim lstrDeltaThx_Base As String = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
            Dim lstrBuildingHeating_Base As String = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
            Dim lstrCombustionAir_Base As String = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
            Dim lstrStreamName_Base As String = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
            Dim lstrCoolingType_Proposed As String = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
            Dim lstrCoolingWaterAirTemperature_Proposed As String = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
            Dim lstrHeatRecovery_Proposed As String = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
            Dim lstrDeltaThx_Proposed As String = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
            Dim lstrBuildingHeating_Proposed As String = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
            Dim lstrCombustionAir_Proposed As String = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
            Dim lstrStreamName_Proposed As String = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)

            'Units
            Dim lunitWater As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COOLINGSYSTEM, 5)
            ' Units are fetched once and used both to convert values and to supply the symbol
            ' column. This keeps each printed number consistent with the symbol shown beside it.
            Dim lunitDeltaThx As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COOLINGSYSTEM, 4)
            Dim lunitAftercooler As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COOLINGSYSTEM, 10)
            Dim lunitIntercoolerCooler As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COOLINGSYSTEM, 9)
            Dim lunitOilCoolerCooler As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COOLINGSYSTEM, 11)

            ' Each visible numeric field is first converted into the unit fetched above, then
            ' formatted with the precision CoolingSystem.GetDecimalPrecision gives for that field.
            If Not lobjCoolingSystemBase Is Nothing Then
                If lobjCoolingSystemBase.IsFieldVisible(enumCoolingSystem.CoolingType) Then lstrCoolingType_Base = Parser.CompressorCoolingToString(lobjCoolingSystemBase.CoolingSystemResults.CoolingType)
                If lobjCoolingSystemBase.IsFieldVisible(enumCoolingSystem.CoolingWaterAirTemperature) Then lstrCoolingWaterAirTemperature_Base = UtilModule.FormatNumber(lobjCoolingSystemBase.CoolingWaterAirTemp.Value(lunitWater), CoolingSystem.GetDecimalPrecision(enumCoolingSystem.CoolingWaterAirTemperature), Nothing)
                ' Heat recovery becomes the literal text Direct or Indirect depending on
                ' IsDirectHeatRecovery, but only when that field is visible.
                If lobjCoolingSystemBase.IsDirectHeatRecovery Then
                    If lobjCoolingSystemBase.IsFieldVisible(enumCoolingSystem.HeatRecovery) Then lstrHeatRecovery_base = "Direct"
                Else
                    If lobjCoolingSystemBase.IsFieldVisible(enumCoolingSystem.HeatRecovery) Then lstrHeatRecovery_base = "Indirect"
                End If
                If lobjCoolingSystemBase.IsFieldVisible(enumCoolingSystem.DeltaThx) Then lstrDeltaThx_Base = UtilModule.FormatNumber(lobjCoolingSystemBase.DeltaTHX.Value(lunitDeltaThx), CoolingSystem.GetDecimalPrecision(enumCoolingSystem.DeltaThx), Nothing)
                If lobjCoolingSystemBase.IsFieldVisible(enumCoolingSystem.BuildingHeating) Then lstrBuildingHeating_Base = UtilModule.FormatNumber(lobjCoolingSystemBase.BuildingHeating, CoolingSystem.GetDecimalPrecision(enumCoolingSystem.BuildingHeating), Nothing)
                If lobjCoolingSystemBase.IsFieldVisible(enumCoolingSystem.CombustionAir) Then lstrCombustionAir_Base = UtilModule.FormatNumber(lobjCoolingSystemBase.CombustionAir, CoolingSystem.GetDecimalPrecision(enumCoolingSystem.CombustionAir), Nothing)
                If lobjCoolingSystemBase.IsFieldVisible(enumCoolingSystem.StreamName) Then lstrStreamName_Base = lobjCoolingSystemBase.StreamName
                ' A visible but empty or null stream name falls back to the default text, so the
                ' stream cell is never blank.
                If UtilModule.IsNullOrEmptyString(lstrStreamName_Base) Then lstrStreamName_Base = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
            End If

            ' Mirrors the base block for the proposed model, with the same visibility rules and
            ' defaults.
            If Not lobjCoolingSystemProposed Is Nothing Then
                If lobjCoolingSystemProposed.IsFieldVisible(enumCoolingSystem.CoolingType) Then lstrCoolingType_Proposed = Parser.CompressorCoolingToString(lobjCoolingSystemProposed.CoolingSystemResults.CoolingType)
                If lobjCoolingSystemProposed.IsFieldVisible(enumCoolingSystem.CoolingWaterAirTemperature) Then lstrCoolingWaterAirTemperature_Proposed = UtilModule.FormatNumber(lobjCoolingSystemProposed.CoolingWaterAirTemp.Value(lunitWater), CoolingSystem.GetDecimalPrecision(enumCoolingSystem.CoolingWaterAirTemperature), Nothing)
                If lobjCoolingSystemProposed.IsDirectHeatRecovery Then
                    If lobjCoolingSystemProposed.IsFieldVisible(enumCoolingSystem.HeatRecovery) Then lstrHeatRecovery_Proposed = "Direct"
                Else
                    If lobjCoolingSystemProposed.IsFieldVisible(enumCoolingSystem.HeatRecovery) Then lstrHeatRecovery_Proposed = "Indirect"
                End If
                If lobjCoolingSystemProposed.IsFieldVisible(enumCoolingSystem.DeltaThx) Then lstrDeltaThx_Proposed = UtilModule.FormatNumber(lobjCoolingSystemProposed.DeltaTHX.Value(lunitDeltaThx), CoolingSystem.GetDecimalPrecision(enumCoolingSystem.DeltaThx), Nothing)
                If lobjCoolingSystemProposed.IsFieldVisible(enumCoolingSystem.BuildingHeating) Then lstrBuildingHeating_Proposed = UtilModule.FormatNumber(lobjCoolingSystemProposed.BuildingHeating, CoolingSystem.GetDecimalPrecision(enumCoolingSystem.BuildingHeating), Nothing)
                If lobjCoolingSystemProposed.IsFieldVisible(enumCoolingSystem.CombustionAir) Then lstrCombustionAir_Proposed = UtilModule.FormatNumber(lobjCoolingSystemProposed.CombustionAir, CoolingSystem.GetDecimalPrecision(enumCoolingSystem.CombustionAir), Nothing)
                If lobjCoolingSystemProposed.IsFieldVisible(enumCoolingSystem.StreamName) Then lstrStreamName_Proposed = lobjCoolingSystemProposed.StreamName
                If UtilModule.IsNullOrEmptyString(lstrStreamName_Proposed) Then lstrStreamName_Proposed = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
            End If

#Region "Inputs"
            'Header
            lobjParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(STR_COMPRESSED_AIR_SYSTEM, LanguageSelection.Current) & " - " & ResourcesUtil.GetString(STR_COOLING_SYSTEM, LanguageSelection.Current) & " " & EquipmentName, "Equipments")
            ' The two breaks separate the equipment title from the first sub-section heading.
            lobjParagraph.AddLineBreak()
            lobjParagraph.AddLineBreak()

            'Header Inputs
            lobjParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(3500, LanguageSelection.Current), "Equipment sub section")
            ' Each sub-section heading is followed by one break before its table.
            lobjParagraph.AddLineBreak()

            llstInputLines = New List(Of Reporting.InputLine)
            llstInputLines.Add(New Reporting.InputLine(ResourcesUtil.GetString(3501, LanguageSelection.Current), "", lstrCoolingType_Base, lstrCoolingType_Proposed))
            llstInputLines.Add(New Reporting.InputLine(ResourcesUtil.GetString(3511, LanguageSelection.Current), lunitWater.Symbol, lstrCoolingWaterAirTemperature_Base, lstrCoolingWaterAirTemperature_Proposed))
            ' BuildTable_Input takes and returns the document, and each table lands after the last
            ' paragraph. The order of these calls is therefore the order of the printed report.
            Document = ReportUtil.BuildTable_Input(Document, llstInputLines)

            lobjParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1602, LanguageSelection.Current), "Equipment sub section")
            lobjParagraph.AddLineBreak()

            llstInputLines = New List(Of Reporting.InputLine)
            llstInputLines.Add(New Reporting.InputLine(ResourcesUtil.GetString(1415, LanguageSelection.Current), "", lstrHeatRecovery_base, lstrHeatRecovery_Proposed))
            ' The label's ∆ character is replaced by the letter D before it goes into the table.
            llstInputLines.Add(New Reporting.InputLine(ResourcesUtil.GetString(3508, LanguageSelection.Current).Replace("∆", "D"), lunitDeltaThx.Symbol, lstrDeltaThx_Base, lstrDeltaThx_Proposed))
            ' Building heating and combustion air are formatted without unit conversion and get a
            ' fixed % symbol, unlike the temperatures above.
            llstInputLines.Add(New Reporting.InputLine(ResourcesUtil.GetString(3509, LanguageSelection.Current), "%", lstrBuildingHeating_Base, lstrBuildingHeating_Proposed))
            llstInputLines.Add(New Reporting.InputLine(ResourcesUtil.GetString(1414, LanguageSelection.Current), "%", lstrCombustionAir_Base, lstrCombustionAir_Proposed))
            llstInputLines.Add(New Reporting.InputLine(ResourcesUtil.GetString(STR_STREAM_NAME, LanguageSelection.Current), "", lstrStreamName_Base, lstrStreamName_Proposed))
            Document = ReportUtil.BuildTable_Input(Document, llstInputLines)

            'Cooling system connection  
            'Create of the section
            lobjParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1225, LanguageSelection.Current), "Equipment sub section")
            ' The heading for the connection table comes before the three connection lists are
            ' built.
            lobjParagraph.AddLineBreak()
            'Add connection lines
            'Intercooler level
            llstConnectivity.Add(ResourcesUtil.GetString(3502, LanguageSelection.Current), GenerateCoolingSystem_Connection(EquipmentName, BaseEquipmentType.INTERCOOLER, lunitIntercoolerCooler))
            ' The dictionary is keyed by localized cooler labels, so these three labels must
            ' differ or Add throws. Each list is built with the unit that belongs to its cooler
            ' type.
            llstConnectivity.Add(ResourcesUtil.GetString(3503, LanguageSelection.Current), GenerateCoolingSystem_Connection(EquipmentName, BaseEquipmentType.AFTERCOOLER, lunitAftercooler))
            llstConnectivity.Add(ResourcesUtil.GetString(3505, LanguageSelection.Current), GenerateCoolingSystem_Connection(EquipmentName, BaseEquipmentType.OILCOOLERCOMPRESSEDAIR, lunitOilCoolerCooler))
            ' All three cooler lists go into a single connection table.
            Document = ReportUtil.BuildTable_CoolingSystemConnection(Document, llstConnectivity)

#End Region

#Region "Results"
            lobjParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1315, LanguageSelection.Current), "Equipment sub section")
            ' Result rows come from mobjResultsBuilder by numeric id for this equipment, in the
            ' order they are listed here.
            lobjParagraph.AddLineBreak()

            llstResultLines = New List(Of AbstractLineNode)
            llstResultLines.Add(mobjResultsBuilder.BuildLine(30, EquipmentName))
            llstResultLines.Add(mobjResultsBuilder.BuildLine(31, EquipmentName))
            llstResultLines.Add(mobjResultsBuilder.BuildLine(32, EquipmentName))
            llstResultLines.Add(mobjResultsBuilder.BuildLine(33, EquipmentName))
            llstResultLines.Add(mobjResultsBuilder.BuildLine(34, EquipmentName))
            llstResultLines.Add(mobjResultsBuilder.BuildLine(35, EquipmentName))
            llstResultLines.Add(mobjResultsBuilder.BuildLine(36, EquipmentName))
            llstResultLines.Add(mobjResultsBuilder.BuildLine(37, EquipmentName))
            Document = ReportUtil.BuildTable_Results(Document, llstResultLines)

            'Specific Recovery Works
            lobjParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1093, LanguageSelection.Current), "Equipment sub section")
            lobjParagraph.AddLineBreak()

            llstResultLines = New List(Of AbstractLineNode)
            llstResultLines.Add(mobjResultsBuilder.BuildLine(60, EquipmentName))
            llstResultLines.Add(mobjResultsBuilder.BuildLine(61, EquipmentName))
            llstResultLines.Add(mobjResultsBuilder.BuildLine(62, EquipmentName))
            llstResultLines.Add(mobjResultsBuilder.BuildLine(63, EquipmentName))
            llstResultLines.Add(mobjResultsBuilder.BuildLine(64, EquipmentName))
            ' This row is the only one not built by mobjResultsBuilder. Its position between ids
            ' 64 and 70 fixes where it appears in the table.
            llstResultLines.Add(GenerateCoolingSystem_StreamLine(EquipmentName))
            llstResultLines.Add(mobjResultsBuilder.BuildLine(70, EquipmentName))
            ' The second results table is appended after the first, under its own heading.
            Document = ReportUtil.BuildTable_Results(Document, llstResultLines)
#End Region

            Return Document
        End Function

        ''' <summary>
        ''' Writes the compressed-air results summary as a title, one heading and one results table.
        ''' Rows use ids 2 through 8 and pass an empty equipment name rather than EquipmentName.
        ''' </summary>
        Private Function BuildResultsSummaryReport(ByRef Document As Document, EquipmentName As String, Optional ReportType As Reporting.enumReportType = Reporting.enumReportType.ProjectReport) As Document
            Dim lobjParagraph As Paragraph = Nothing

            lobjParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(STR_COMPRESSED_AIR_SYSTEM, LanguageSelection.Current) & " - " & ResourcesUtil.GetString(STR_RESULTS_SUMMARY, LanguageSelection.Current), "Equipments")
            lobjParagraph.AddLineBreak()
            ' As in the cooling-system report, two breaks follow the section title.
            lobjParagraph.AddLineBreak()

            lobjParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1229, LanguageSelection.Current), "Equipment sub section")
            lobjParagraph.AddLineBreak()

            Dim llstResultLines As New List(Of AbstractLineNode)
            llstResultLines.Add(mobjResultsBuilder.BuildLine(2, ""))
            llstResultLines.Add(mobjResultsBuilder.BuildLine(3, ""))
            llstResultLines.Add(mobjResultsBuilder.BuildLine(4, ""))
            llstResultLines.Add(mobjResultsBuilder.BuildLine(5, ""))
            llstResultLines.Add(mobjResultsBuilder.BuildLine(6, ""))
            llstResultLines.Add(mobjResultsBuilder.BuildLine(7, ""))
            llstResultLines.Add(mobjResultsBuilder.BuildLine(8, ""))

            ' The summary table is appended after the heading above, under the last section.
            Document = ReportUtil.BuildTable_Results(Document, llstResultLines)

            Return Document
        End Function

        ''' <summary>
        ''' Declared without a return type, so the function returns Object, which the caller stores
        ''' into a Dictionary of List(Of InputConnectionLine). It first lists every compressor
        ''' connected on the base side, filling the proposed columns when that compressor is also
        ''' connected there. It then adds compressors connected only on the proposed side, leaving
        ''' the base columns empty. For example, base {C1, C2} and proposed {C2, C3} give rows C1
        ''' (base only), C2 (both), C3 (proposed only).
        ''' </summary>
        Private Function GenerateCoolingSystem_Connection(EquipmentName As String, EquipmentType As BaseEquipmentType, Unit As AUnit)
            Dim lobjline As Reporting.InputConnectionLine

            ' The checked and all-compressor lists are fetched with the flag False for the base
            ' side and True for the proposed side.
            Dim llstConnectedEquipments As List(Of String) = GenerateCoolingSystem_CheckedCompressorsList(EquipmentType, EquipmentName, False)

            Dim llstAllEquipments_Base As Dictionary(Of String, StructCoolingSystemLink) = Nothing
            llstAllEquipments_Base = GenerateCoolingSystem_AllCompressorsList(EquipmentType, False)

            Dim llstConnectedEquipments_Proposed As List(Of String) = GenerateCoolingSystem_CheckedCompressorsList(EquipmentType, EquipmentName, True)

            Dim llstAllEquipments_Proposed As Dictionary(Of String, StructCoolingSystemLink) = Nothing
            llstAllEquipments_Proposed = GenerateCoolingSystem_AllCompressorsList(EquipmentType, True)

            Dim lstrEquipmentName As String
            Dim lobjLine_Base As StructCoolingSystemLink
            Dim lobjLine_Proposed As StructCoolingSystemLink

            'Préparation du résultat
            Dim llstResultLines As New List(Of Reporting.InputConnectionLine)

            For Each lstrEquipmentName In llstConnectedEquipments
                lobjline = New Reporting.InputConnectionLine("", "", "", "", "")
                lobjline.UnitSymbol = Unit.Symbol

                ' Each connected name must also be a key in the all-compressors dictionary for the
                ' same side, or this indexer throws KeyNotFoundException.
                lobjLine_Base = llstAllEquipments_Base(lstrEquipmentName)
                lobjline.BaseCompressor = lstrEquipmentName
                ' Tout is converted to the given unit and passed through CStr rather than
                ' FormatNumber, so no decimal precision is applied.
                lobjline.BaseTout = CStr(lobjLine_Base.Tout.Value(Unit))
                'PROPOSED
                If llstConnectedEquipments_Proposed.Contains(lstrEquipmentName) Then
                    lobjline.ProposedCompressor = lstrEquipmentName
                    ' Reached only for names in the proposed connected list, so the same key rule
                    ' holds for the proposed dictionary.
                    lobjLine_Proposed = llstAllEquipments_Proposed(lstrEquipmentName)
                    lobjline.ProposedTout = CStr(lobjLine_Proposed.Tout.Value(Unit))
                End If

                llstResultLines.Add(lobjline)
            Next

            ' Second pass: compressors connected only on the proposed side are appended after all
            ' base rows, in proposed-list order.
            For Each litem As String In llstConnectedEquipments_Proposed
                If Not llstConnectedEquipments.Contains(litem) Then
                    lobjline = New Reporting.InputConnectionLine("", "", "", "", "")
                    lobjline.UnitSymbol = Unit.Symbol

                    ' BaseCompressor and BaseTout stay empty here, marking a proposed-only
                    ' connection.
                    lobjline.ProposedCompressor = litem
                    lobjLine_Proposed = llstAllEquipments_Proposed(litem)
                    lobjline.ProposedTout = CStr(lobjLine_Proposed.Tout.Value(Unit))
                    llstResultLines.Add(lobjline)
                End If
            Next

            ' The list is empty when no compressor is connected on either side.
            Return llstResultLines


        End Function

    End Class

End Namespace
