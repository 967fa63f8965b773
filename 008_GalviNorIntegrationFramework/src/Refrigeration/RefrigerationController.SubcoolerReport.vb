' Writes the subcooler part of a comparison report for one named piece of equipment, with a base
' and a proposed column side by side. The equipment is looked up by name in the base and the
' proposed model. Each field that the subcooler marks visible is read into a display string. Any
' value that is hidden, empty or missing from a model keeps a shared placeholder. The method then
' adds a heading, three input tables and two results tables to the last section of the document,
' reassigning the document after each table call so that later paragraphs go after the new table.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.Reporting
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util
Imports MigraDocCore.DocumentObjectModel

Namespace Refrigeration
    Partial Public Class RefrigerationController
        Inherits AComplexUtilityController
        Implements IRefrigerationResultsBuilderToControllerTunnel

#Region "Properties"

#Region "Public"
#End Region

#Region "Private"
#End Region

#End Region

#Region "Constructors"
#End Region

#Region "Methods"

#Region "Public"
#End Region

#Region "Private"

#Region "Dynamic Reporting"

        ''' <summary>
        ''' Document is both ByRef and returned, and every table call reassigns it. Callers may use
        ''' either the argument or the return value. If neither model holds a subcooler with this
        ''' name, the document comes back with nothing added.
        ''' </summary>
        Private Function BuildSubcoolerReport(ByRef Document As Document, EquipmentName As String, Optional ReportType As enumReportType = enumReportType.ProjectReport) As Document
            Dim objParagraph As Paragraph = Nothing
            Dim objInputLines As List(Of InputLine)
            Dim TableLines As List(Of AbstractLineNode)
            Dim objEquipment As BaseEquipment
            Dim objSubcoolerBase As Subcooler = Nothing
            Dim objSubcoolerProposed As Subcooler = Nothing

            ' Find may return equipment of another type under the same name. The TypeOf check
            ' leaves the matching variable Nothing in that case, so that model is treated as
            ' having no subcooler.
            objEquipment = mobjModelBase.Room.Equipments.Find(EquipmentName)
            If TypeOf objEquipment Is Subcooler Then objSubcoolerBase = objEquipment
            objEquipment = mobjModelProposed.Room.Equipments.Find(EquipmentName)
            If TypeOf objEquipment Is Subcooler Then objSubcoolerProposed = objEquipment

            If objSubcoolerBase Is Nothing And objSubcoolerProposed Is Nothing Then Return Document

            ' Every display value starts as the placeholder made by formatting Decimal.MaxValue
            ' with one decimal. A field that is hidden, or a model with no subcooler, still gives
            ' a cell. The compressor strings start empty and only get the placeholder after both
            ' models are read.
            Dim STR_SUB_MIN_TEMP_APP As String = FormatNumber(Decimal.MaxValue, 1, Nothing)
            Dim STR_SUB_REFRIGERANT_BASE As String = FormatNumber(Decimal.MaxValue, 1, Nothing)
            Dim STR_SUB_STREAM_NAME_BASE As String = FormatNumber(Decimal.MaxValue, 1, Nothing)
            Dim STR_SUB_COMPR_ASSOCIATED_BASE As String = ""

            Dim STR_SUB_MIN_TEMP_APP_PROPOS As String = FormatNumber(Decimal.MaxValue, 1, Nothing)
            Dim STR_SUB_REFRIGERANT_PROPOS As String = FormatNumber(Decimal.MaxValue, 1, Nothing)
            Dim STR_SUB_STREAM_NAME_PROPOS As String = FormatNumber(Decimal.MaxValue, 1, Nothing)
            Dim STR_SUB_COMPR_ASSOCIATED_PROPOS As String = ""

            ' The unit is looked up once and used both to convert both temperature approach values
            ' and as the unit symbol of their table row, so the numbers and the shown unit always
            ' agree.
            Dim subTempUnit As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.SUBCOOLER, enumSubcooler.MinimumTemperatureApproach)
            ' Get values
            If Not objSubcoolerBase Is Nothing Then
                If objSubcoolerBase.IsFieldVisible(enumSubcooler.CompressorAssociatedToThisSubcooler) Then
                    ' The second argument is False for the base model here and True for the
                    ' proposed model below. The linked compressor names are joined with a comma.
                    STR_SUB_COMPR_ASSOCIATED_BASE = ListOfStringToString(GetCompressorsLinkToSubcooler(objSubcoolerBase.Name, False), ","c)
                End If
                If objSubcoolerBase.IsFieldVisible(enumSubcooler.MinimumTemperatureApproach) Then
                    ' The number of decimals comes from the Subcooler type for this field, not
                    ' from the placeholder's single decimal.
                    STR_SUB_MIN_TEMP_APP = FormatNumber(objSubcoolerBase.DeltaTHX.Value(subTempUnit), Subcooler.GetDecimalPrecision(enumSubcooler.MinimumTemperatureApproach), Nothing)
                End If
                If objSubcoolerBase.IsFieldVisible(enumSubcooler.Refrigerant) Then
                    ' The refrigerant is taken from the base room by equipment name rather than
                    ' from the subcooler object itself.
                    STR_SUB_REFRIGERANT_BASE = Parser.RefrigerantToString(BaseRoom.RefrigerantUsed(EquipmentName))
                End If
                If objSubcoolerBase.IsFieldVisible(enumSubcooler.StreamName) Then
                    STR_SUB_STREAM_NAME_BASE = objSubcoolerBase.StreamName
                End If

                ' A field that is visible but returns an empty string falls back to the
                ' placeholder, so no cell is left blank.
                If IsNullOrEmptyString(STR_SUB_REFRIGERANT_BASE) Then STR_SUB_REFRIGERANT_BASE = FormatNumber(Decimal.MaxValue, 1, Nothing)
                If IsNullOrEmptyString(STR_SUB_STREAM_NAME_BASE) Then STR_SUB_STREAM_NAME_BASE = FormatNumber(Decimal.MaxValue, 1, Nothing)
            End If
            If Not objSubcoolerProposed Is Nothing Then
                If objSubcoolerProposed.IsFieldVisible(enumSubcooler.CompressorAssociatedToThisSubcooler) Then
                    STR_SUB_COMPR_ASSOCIATED_PROPOS = ListOfStringToString(GetCompressorsLinkToSubcooler(objSubcoolerProposed.Name, True), ","c)
                End If
                If objSubcoolerProposed.IsFieldVisible(enumSubcooler.MinimumTemperatureApproach) Then
                    STR_SUB_MIN_TEMP_APP_PROPOS = FormatNumber(objSubcoolerProposed.DeltaTHX.Value(subTempUnit), Subcooler.GetDecimalPrecision(enumSubcooler.MinimumTemperatureApproach), Nothing)
                End If
                If objSubcoolerProposed.IsFieldVisible(enumSubcooler.Refrigerant) Then
                    STR_SUB_REFRIGERANT_PROPOS = Parser.RefrigerantToString(ProposedRoom.RefrigerantUsed(EquipmentName))
                End If
                If objSubcoolerProposed.IsFieldVisible(enumSubcooler.StreamName) Then
                    STR_SUB_STREAM_NAME_PROPOS = objSubcoolerProposed.StreamName
                End If
                If IsNullOrEmptyString(STR_SUB_REFRIGERANT_PROPOS) Then STR_SUB_REFRIGERANT_PROPOS = FormatNumber(Decimal.MaxValue, 1, Nothing)
                If IsNullOrEmptyString(STR_SUB_STREAM_NAME_PROPOS) Then STR_SUB_STREAM_NAME_PROPOS = FormatNumber(Decimal.MaxValue, 1, Nothing)
            End If

            ' These checks sit outside both model blocks. A model with no subcooler, or a hidden
            ' compressor field, therefore also shows the placeholder.
            If IsNullOrEmptyString(STR_SUB_COMPR_ASSOCIATED_BASE) Then STR_SUB_COMPR_ASSOCIATED_BASE = FormatNumber(Decimal.MaxValue, 1, Nothing)
            If IsNullOrEmptyString(STR_SUB_COMPR_ASSOCIATED_PROPOS) Then STR_SUB_COMPR_ASSOCIATED_PROPOS = FormatNumber(Decimal.MaxValue, 1, Nothing)


            ' Write information
            objParagraph = Document.LastSection.AddParagraph(GetString(2088) & " - " & GetString(STR_SUBCOOLER) & " " & EquipmentName, "Equipments")
            objParagraph.AddLineBreak()
            objParagraph.AddLineBreak()

            objParagraph = Document.LastSection.AddParagraph(GetString(1225), "Equipment sub section")
            objParagraph.AddLineBreak()
            objInputLines = New List(Of InputLine)
            ' Each InputLine takes a label, a unit symbol (empty when unitless), the base value
            ' and then the proposed value.
            objInputLines.Add(New InputLine(GetString(2400), "", STR_SUB_COMPR_ASSOCIATED_BASE, STR_SUB_COMPR_ASSOCIATED_PROPOS))
            Document = ReportUtil.BuildTable_Input(Document, objInputLines)

            objParagraph = Document.LastSection.AddParagraph(GetString(2501), "Equipment sub section")
            objParagraph.AddLineBreak()
            objInputLines = New List(Of InputLine)
            ' Any "∆" in the localized label is replaced by the letter "D" before it goes into the
            ' table.
            objInputLines.Add(New InputLine(GetString(2502).Replace("∆", "D"), subTempUnit.Symbol, STR_SUB_MIN_TEMP_APP, STR_SUB_MIN_TEMP_APP_PROPOS))
            objInputLines.Add(New InputLine(GetString(2305), "", STR_SUB_REFRIGERANT_BASE, STR_SUB_REFRIGERANT_PROPOS))
            Document = ReportUtil.BuildTable_Input(Document, objInputLines)

            objParagraph = Document.LastSection.AddParagraph(GetString(1602), "Equipment sub section")
            objParagraph.AddLineBreak()
            objInputLines = New List(Of InputLine)
            objInputLines.Add(New InputLine(GetString(STR_STREAM_NAME), "", STR_SUB_STREAM_NAME_BASE, STR_SUB_STREAM_NAME_PROPOS))
            Document = ReportUtil.BuildTable_Input(Document, objInputLines)

            objParagraph = Document.LastSection.AddParagraph(GetString(1315), "Equipment sub section")
            objParagraph.AddLineBreak()
            TableLines = New List(Of AbstractLineNode)
            ' Results rows are built by numeric index through mobjResultsBuilder for this
            ' equipment name. The order of the Add calls sets the row order in the table.
            TableLines.Add(mobjResultsBuilder.BuildLine(20, EquipmentName))
            TableLines.Add(mobjResultsBuilder.BuildLine(21, EquipmentName))
            TableLines.Add(mobjResultsBuilder.BuildLine(22, EquipmentName))
            TableLines.Add(mobjResultsBuilder.BuildLine(23, EquipmentName))
            TableLines.Add(mobjResultsBuilder.BuildLine(24, EquipmentName))
            Document = ReportUtil.BuildTable_Results(Document, TableLines)

            objParagraph = Document.LastSection.AddParagraph(GetString(1093), "Equipment sub section")
            objParagraph.AddLineBreak()
            TableLines = New List(Of AbstractLineNode)
            TableLines.Add(mobjResultsBuilder.BuildLine(40, EquipmentName))
            TableLines.Add(mobjResultsBuilder.BuildLine(41, EquipmentName))
            TableLines.Add(mobjResultsBuilder.BuildLine(42, EquipmentName))
            TableLines.Add(mobjResultsBuilder.BuildLine(43, EquipmentName))
            TableLines.Add(mobjResultsBuilder.BuildLine(44, EquipmentName))
            TableLines.Add(mobjResultsBuilder.BuildLine(45, EquipmentName))
            ' The stream row comes from GenerateStreamLine rather than the results builder. It is
            ' placed between rows 45 and 51 of the second results table.
            TableLines.Add(GenerateStreamLine(EquipmentName, BaseEquipmentType.SUBCOOLER))
            TableLines.Add(mobjResultsBuilder.BuildLine(51, EquipmentName))
            TableLines.Add(mobjResultsBuilder.BuildLine(52, EquipmentName))
            TableLines.Add(mobjResultsBuilder.BuildLine(53, EquipmentName))
            Document = ReportUtil.BuildTable_Results(Document, TableLines)

            ' The returned document is the same reference that the ByRef parameter now holds.
            Return Document
        End Function

#End Region

#End Region

#End Region

    End Class

End Namespace
