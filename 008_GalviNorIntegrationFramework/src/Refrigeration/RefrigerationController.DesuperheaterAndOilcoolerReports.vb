' Builds the per-equipment sections of a base-versus-proposed report for desuperheaters and oil
' coolers, and provides small helpers that lay out measures as three-column tables. Each report
' builder looks up the named equipment in both the base and the proposed model and turns every
' visible input into a display string. Wherever a field is hidden, missing or empty, it
' substitutes a formatted Decimal.MaxValue placeholder. It then appends a title, input tables and
' results tables to the last section of the MigraDoc document in a fixed order. Input rows are
' InputLine objects passed to ReportUtil.BuildTable_Input, and result rows come from
' mobjResultsBuilder and GenerateStreamLine and go through BuildTable_Results. The table helpers
' return a standalone Table and never touch a document.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic
Imports System.IO
Imports System.Collections.Generic
Imports GalviNor.Integration.Framework.BaseFramework
Imports System.ComponentModel.Design
Imports GalviNor.Util
Imports GalviNor.Units
Imports System.Data
Imports MigraDocCore.DocumentObjectModel
Imports MigraDocCore.DocumentObjectModel.Tables
Imports GalviNor.Integration.Framework.BaseFramework.Reporting
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.LanguageResources

Namespace Refrigeration
Partial Public Class RefrigerationController
    Inherits BaseFramework.Controller.AComplexUtilityController
    Implements IRefrigerationResultsBuilderToControllerTunnel

#Region "Resource Constants"
    
#End Region

#Region "Report, functions and variables"

#Region "Builder"

    'Desuperheater
    Private Function BuildDesuperheaterReport(ByRef Document As Document,
                                              ByVal EquipmentName As String,
                                              Optional ByVal ReportType As Reporting.enumReportType = Reporting.enumReportType.ProjectReport) As Document
        ' Appends one desuperheater section to the end of the document and returns the document.
        ' The first half fills eight strings, four for each case, from the base and proposed
        ' models. The second half writes them, plus the results lines, under headings in a fixed
        ' order. Document is ByRef and is reassigned after every table call, so the caller's
        ' variable ends up holding the same object that is returned.
        Dim para As Paragraph = Nothing
        Dim rs As List(Of InputLine)
        Dim ls As List(Of AbstractLineNode)

        Dim BaseEquipment, ProposedEquipment As BaseFramework.BaseEquipment
        Dim BaseDesuperheater As Desuperheater = Nothing
        Dim ProposedDesuperheater As Desuperheater = Nothing

        Dim BaseCompressors, ProposedCompressors, BaseDesuperheaters, ProposedDesuperheaters As String
        Dim BaseMinimumTempApproach, ProposedMinimumTempApproach, BaseRefrigerant, ProposedRefrigerant, BaseStreamName, ProposedStreamName As String
        ' Every display value starts as Decimal.MaxValue formatted to one decimal. Whatever
        ' FormatNumber renders for it is what the report shows for a field that is hidden or
        ' absent in that case.
        BaseMinimumTempApproach = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
        BaseRefrigerant = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
        BaseStreamName = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)

        ' The compressor and linked-desuperheater strings start empty instead of with the
        ' placeholder. The single empty-check after both case blocks then covers three situations:
        ' the field is hidden, the case has no desuperheater, or the linked list is empty.
        BaseCompressors = ""
        BaseDesuperheaters = ""

        ProposedMinimumTempApproach = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
        ProposedRefrigerant = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
        ProposedStreamName = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)

        ProposedCompressors = ""
        ProposedDesuperheaters = ""

        ' One unit is fetched here and used for both cases. Both temperature approaches are
        ' therefore converted to the same unit, and the row label at the input table shows that
        ' unit's Symbol, so values and label stay consistent.
        Dim unit As AUnit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DESUPERHEATER, 1)

        'Get the right data
        BaseEquipment = mobjModelBase.Room.Equipments.Find(EquipmentName)
        ' Option Strict Off allows the implicit cast from BaseEquipment on the next line. The
        ' TypeOf test keeps that cast from failing when the name belongs to another equipment
        ' type. If Find returns Nothing, the test is False and the variable stays Nothing.
        If TypeOf BaseEquipment Is Desuperheater Then
            BaseDesuperheater = BaseEquipment
        End If

        ProposedEquipment = mobjModelProposed.Room.Equipments.Find(EquipmentName)
        If TypeOf ProposedEquipment Is Desuperheater Then
            ProposedDesuperheater = ProposedEquipment
        End If

        ' The section is skipped only when neither model holds a desuperheater under this name. If
        ' just one case has it, the other case's column keeps its placeholders.
        If BaseDesuperheater Is Nothing And ProposedDesuperheater Is Nothing Then
            'Nothing to print
            Return Document
        End If

        'Parse all the values into strings
        'Base Case desuperheater
        If BaseDesuperheater IsNot Nothing Then
            If BaseDesuperheater.IsFieldVisible(enumDesuperheater.CompressorAssociatedToThisDesuperheater) Then
                ' Linked compressor names are joined with commas. The second argument is False in
                ' the base block and True in the proposed block, and that flag is the only
                ' difference between the two lookups.
                BaseCompressors = UtilModule.ListOfStringToString(GetCompressorsLinkToDesuperheater(BaseDesuperheater.Name, False), ","c)
            End If

            If BaseDesuperheater.IsFieldVisible(enumDesuperheater.DesuperheaterAssociatedToThisDesuperheater) Then
                BaseDesuperheaters = UtilModule.ListOfStringToString(GetDesuperheatersLinkToDesuperheater(BaseDesuperheater.Name, False), ","c)
            End If

            If BaseDesuperheater.IsFieldVisible(enumDesuperheater.MinimumTemperatureApproach) Then
                ' The stored temperature difference is converted to the report unit and rounded to
                ' the precision Desuperheater declares for this field. For example, a precision of
                ' 1 gives a single decimal place.
                BaseMinimumTempApproach = UtilModule.FormatNumber(BaseDesuperheater.DeltaTHX.Value(unit), Desuperheater.GetDecimalPrecision(enumDesuperheater.MinimumTemperatureApproach), Nothing)
            End If

            If BaseDesuperheater.IsFieldVisible(enumDesuperheater.Refrigerant) Then
                ' The refrigerant comes from the room by equipment name, not from the
                ' desuperheater object, and is then converted to text by Parser.
                BaseRefrigerant = Parser.RefrigerantToString(Me.BaseRoom.RefrigerantUsed(BaseDesuperheater.Name))
            End If
            If BaseDesuperheater.IsFieldVisible(enumDesuperheater.StreamName) Then
                BaseStreamName = BaseDesuperheater.StreamName
            End If

            ' The refrigerant and stream name can come back empty even when visible. In that case
            ' they are reset to the placeholder so the table never shows a blank cell for them.
            If UtilModule.IsNullOrEmptyString(BaseRefrigerant) Then
                BaseRefrigerant = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
            End If
            If UtilModule.IsNullOrEmptyString(BaseStreamName) Then
                BaseStreamName = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
            End If
        End If

        'Proposed case desuperheater
        If ProposedDesuperheater IsNot Nothing Then
            ' Mirrors the base block, but reads from the proposed model and ProposedRoom, passing
            ' True to the link lookups.
            If ProposedDesuperheater.IsFieldVisible(enumDesuperheater.CompressorAssociatedToThisDesuperheater) Then
                ProposedCompressors = UtilModule.ListOfStringToString(GetCompressorsLinkToDesuperheater(ProposedDesuperheater.Name, True), ","c)
            End If

            If ProposedDesuperheater.IsFieldVisible(enumDesuperheater.DesuperheaterAssociatedToThisDesuperheater) Then
                ProposedDesuperheaters = UtilModule.ListOfStringToString(GetDesuperheatersLinkToDesuperheater(ProposedDesuperheater.Name, True), ","c)
            End If

            If ProposedDesuperheater.IsFieldVisible(enumDesuperheater.MinimumTemperatureApproach) Then
                ProposedMinimumTempApproach = UtilModule.FormatNumber(ProposedDesuperheater.DeltaTHX.Value(unit), Desuperheater.GetDecimalPrecision(enumDesuperheater.MinimumTemperatureApproach), Nothing)
            End If

            If ProposedDesuperheater.IsFieldVisible(enumDesuperheater.Refrigerant) Then
                ProposedRefrigerant = Parser.RefrigerantToString(Me.ProposedRoom.RefrigerantUsed(ProposedDesuperheater.Name))
            End If
            If ProposedDesuperheater.IsFieldVisible(enumDesuperheater.StreamName) Then
                ProposedStreamName = ProposedDesuperheater.StreamName
            End If

            If UtilModule.IsNullOrEmptyString(ProposedRefrigerant) Then
                ProposedRefrigerant = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
            End If
            If UtilModule.IsNullOrEmptyString(ProposedStreamName) Then
                ProposedStreamName = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
            End If
        End If

        ' This check runs after both case blocks, so it also fills in the placeholder for a case
        ' whose desuperheater does not exist.
        If UtilModule.IsNullOrEmptyString(BaseCompressors) Then
            BaseCompressors = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
        End If
        If UtilModule.IsNullOrEmptyString(ProposedCompressors) Then
            ProposedCompressors = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
        End If

        If UtilModule.IsNullOrEmptyString(BaseDesuperheaters) Then
            BaseDesuperheaters = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
        End If
        If UtilModule.IsNullOrEmptyString(ProposedDesuperheaters) Then
            ProposedDesuperheaters = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
        End If

        'Add title of the equipment
        para = Document.LastSection.AddParagraph(ResourcesUtil.GetString(2088, LanguageSelection.Default) & " - " & ResourcesUtil.GetString(STR_DESUPERHEATER, LanguageSelection.Default) & " " & EquipmentName, "Equipments")
        ' The title paragraph uses the "Equipments" style and each heading below uses "Equipment
        ' sub section". These style names must already be defined in the document, because the
        ' paragraphs only refer to them by name.
        para.AddLineBreak()
        para.AddLineBreak()

        'Add input section
        para = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1225, LanguageSelection.Default), "Equipment sub section")
        para.AddLineBreak()

        'First table of inputs 
        rs = New List(Of InputLine)
        ' Each InputLine holds a label, a unit symbol (empty for text values), the base value and
        ' the proposed value. The order of the rows in the list is the order of the rows in the
        ' table.
        rs.Add(New InputLine(ResourcesUtil.GetString(2301, LanguageSelection.Default), "", BaseCompressors, ProposedCompressors))
        rs.Add(New InputLine(ResourcesUtil.GetString(2302, LanguageSelection.Default), "", BaseDesuperheaters, ProposedDesuperheaters))
        ' Each table is appended after the paragraph just added to LastSection. Reordering these
        ' calls reorders the printed report.
        Document = Reporting.ReportUtil.BuildTable_Input(Document, rs)

        'Radio button input selections 
        para = Document.LastSection.AddParagraph(ResourcesUtil.GetString(2303, LanguageSelection.Default), "Equipment sub section")
        para.AddLineBreak()

        'First table of inputs 
        rs = New List(Of InputLine)
        ' The delta sign in the label is replaced by the letter D before the label goes into the
        ' table.
        rs.Add(New InputLine(ResourcesUtil.GetString(2304, LanguageSelection.Default).Replace("∆", "D"), unit.Symbol, BaseMinimumTempApproach, ProposedMinimumTempApproach))
        rs.Add(New InputLine(ResourcesUtil.GetString(2305, LanguageSelection.Default), "", BaseRefrigerant, ProposedRefrigerant))
        Document = Reporting.ReportUtil.BuildTable_Input(Document, rs)

        'Add stream name
        para = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1602, LanguageSelection.Default), "Equipment sub section")
        para.AddLineBreak()

        'First table of inputs 
        rs = New List(Of InputLine)
        rs.Add(New InputLine(ResourcesUtil.GetString(STR_STREAM_NAME, LanguageSelection.Default), "", BaseStreamName, ProposedStreamName))
        Document = Reporting.ReportUtil.BuildTable_Input(Document, rs)

        'Add results section
        para = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1315, LanguageSelection.Default), "Equipment sub section")
        para.AddLineBreak()

        'Results            
        ls = New List(Of AbstractLineNode)
        ' Result rows are fetched by numeric line id and equipment name. The desuperheater uses
        ' ids 20 to 24 here, while the oil cooler report stops at 23.
        ls.Add(mobjResultsBuilder.BuildLine(20, EquipmentName))
        ls.Add(mobjResultsBuilder.BuildLine(21, EquipmentName))
        ls.Add(mobjResultsBuilder.BuildLine(22, EquipmentName))
        ls.Add(mobjResultsBuilder.BuildLine(23, EquipmentName))
        ls.Add(mobjResultsBuilder.BuildLine(24, EquipmentName))

        Document = Reporting.ReportUtil.BuildTable_Results(Document, ls)

        'Heat flow line
        para = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1093, LanguageSelection.Default), "Equipment sub section")
        para.AddLineBreak()

        ls = New List(Of AbstractLineNode)
        ls.Add(mobjResultsBuilder.BuildLine(40, EquipmentName))
        ls.Add(mobjResultsBuilder.BuildLine(41, EquipmentName))
        ls.Add(mobjResultsBuilder.BuildLine(42, EquipmentName))
        ls.Add(mobjResultsBuilder.BuildLine(43, EquipmentName))
        ls.Add(mobjResultsBuilder.BuildLine(44, EquipmentName))
        ls.Add(mobjResultsBuilder.BuildLine(45, EquipmentName))
        ' The stream line is produced separately from the numbered lines and placed after id 45
        ' and before id 50, so it prints in that position in the heat flow table.
        ls.Add(GenerateStreamLine(EquipmentName, BaseFramework.BaseEquipmentType.DESUPERHEATER))
        ls.Add(mobjResultsBuilder.BuildLine(50, EquipmentName))

        ' The heat flow table is the last element of the section. The next equipment section added
        ' by a caller starts after it.
        Document = Reporting.ReportUtil.BuildTable_Results(Document, ls)

        Return Document

    End Function

    'Oilcooler
    Private Function BuildOilcoolerReport(ByRef Document As Document,
                                          ByVal EquipmentName As String,
                                          Optional ByVal ReportType As Reporting.enumReportType = Reporting.enumReportType.ProjectReport) As Document
        ' Same pattern as the desuperheater report, but with fewer inputs: the oil cooler has no
        ' linked-desuperheater list and no refrigerant row. Its temperature unit is requested for
        ' the OILCOOLERREFRIGERATION equipment type.
        Dim para As Paragraph = Nothing
        Dim rs As List(Of InputLine)
        Dim ls As List(Of AbstractLineNode)

        Dim BaseEquipment, ProposedEquipment As BaseFramework.BaseEquipment
        Dim BaseOilcooler As Oilcooler = Nothing
        Dim ProposedOilcooler As Oilcooler = Nothing

        Dim BaseCompressors, ProposedCompressors As String
        Dim BaseMinimumTempApproach, ProposedMinimumTempApproach, BaseStreamName, ProposedStreamName As String
        BaseMinimumTempApproach = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
        BaseStreamName = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)

        BaseCompressors = ""

        ProposedMinimumTempApproach = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
        ProposedStreamName = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)

        ProposedCompressors = ""

        Dim unitTemperatureDiff As AUnit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.OILCOOLERREFRIGERATION, 1)

        'Get the right data
        BaseEquipment = mobjModelBase.Room.Equipments.Find(EquipmentName)
        ' Find may return Nothing or another equipment type. Both leave BaseOilcooler as Nothing
        ' instead of failing the implicit cast that Option Strict Off permits.
        If TypeOf BaseEquipment Is Oilcooler Then
            BaseOilcooler = BaseEquipment
        End If

        ProposedEquipment = mobjModelProposed.Room.Equipments.Find(EquipmentName)
        If TypeOf ProposedEquipment Is Oilcooler Then
            ProposedOilcooler = ProposedEquipment
        End If

        ' Returns the document untouched only when both cases lack an oil cooler with this name.
        ' Otherwise the missing side prints placeholders.
        If BaseOilcooler Is Nothing And ProposedOilcooler Is Nothing Then
            'Nothing to print
            Return Document
        End If

        'Parse all the values into strings
        'Base Case Oilcooler
        If BaseOilcooler IsNot Nothing Then
            If BaseOilcooler.IsFieldVisible(enumOilcooler.CompressorAssociatedToThisOilcooler) Then
                ' Same join as in the desuperheater report. The False flag selects the base-case
                ' link lookup, and True selects the proposed-case lookup below.
                BaseCompressors = UtilModule.ListOfStringToString(GetCompressorsLinkToOilcooler(BaseOilcooler.Name, False), ","c)
            End If

            If BaseOilcooler.IsFieldVisible(enumOilcooler.MinimumTemperatureApproach) Then
                ' Converted with unitTemperatureDiff, the same unit whose Symbol labels the row in
                ' the input table.
                BaseMinimumTempApproach = UtilModule.FormatNumber(BaseOilcooler.DeltaTHX.Value(unitTemperatureDiff), Oilcooler.GetDecimalPrecision(enumOilcooler.MinimumTemperatureApproach), Nothing)
            End If

            If BaseOilcooler.IsFieldVisible(enumOilcooler.StreamName) Then
                BaseStreamName = BaseOilcooler.StreamName
            End If

            ' An empty stream name falls back to the placeholder. Only the stream name needs this
            ' check here, because the temperature approach is always produced by FormatNumber.
            If UtilModule.IsNullOrEmptyString(BaseStreamName) Then
                BaseStreamName = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
            End If
        End If

        'Proposed case Oilcooler
        If ProposedOilcooler IsNot Nothing Then
            If ProposedOilcooler.IsFieldVisible(enumOilcooler.CompressorAssociatedToThisOilcooler) Then
                ProposedCompressors = UtilModule.ListOfStringToString(GetCompressorsLinkToOilcooler(ProposedOilcooler.Name, True), ","c)
            End If

            If ProposedOilcooler.IsFieldVisible(enumOilcooler.MinimumTemperatureApproach) Then
                ProposedMinimumTempApproach = UtilModule.FormatNumber(ProposedOilcooler.DeltaTHX.Value(unitTemperatureDiff), Oilcooler.GetDecimalPrecision(enumOilcooler.MinimumTemperatureApproach), Nothing)
            End If

            If ProposedOilcooler.IsFieldVisible(enumOilcooler.StreamName) Then
                ProposedStreamName = ProposedOilcooler.StreamName
            End If

            If UtilModule.IsNullOrEmptyString(ProposedStreamName) Then
                ProposedStreamName = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
            End If
        End If

        ' Runs after both blocks, so it covers a hidden field, an empty link list and a missing
        ' oil cooler alike.
        If UtilModule.IsNullOrEmptyString(BaseCompressors) Then
            BaseCompressors = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
        End If
        If UtilModule.IsNullOrEmptyString(ProposedCompressors) Then
            ProposedCompressors = UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
        End If

        'Add title of the equipment
        para = Document.LastSection.AddParagraph(ResourcesUtil.GetString(2088, LanguageSelection.Default) & " - " & ResourcesUtil.GetString(STR_OIL_COOLER, LanguageSelection.Default) & " " & EquipmentName, "Equipments")
        para.AddLineBreak()
        para.AddLineBreak()

        'Add input section
        para = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1225, LanguageSelection.Default), "Equipment sub section")
        para.AddLineBreak()

        'First table of inputs 
        rs = New List(Of InputLine)
        rs.Add(New InputLine(ResourcesUtil.GetString(2400, LanguageSelection.Default), "", BaseCompressors, ProposedCompressors))
        Document = Reporting.ReportUtil.BuildTable_Input(Document, rs)

        'Radio button input selections 
        para = Document.LastSection.AddParagraph(ResourcesUtil.GetString(2401, LanguageSelection.Default), "Equipment sub section")
        para.AddLineBreak()

        'First table of inputs 
        rs = New List(Of InputLine)
        ' The delta sign is swapped for the letter D, as in the desuperheater report. The unit
        ' symbol column comes from the same unit used to convert both values.
        rs.Add(New InputLine(ResourcesUtil.GetString(2402, LanguageSelection.Default).Replace("∆", "D"), unitTemperatureDiff.Symbol, BaseMinimumTempApproach, ProposedMinimumTempApproach))
        Document = Reporting.ReportUtil.BuildTable_Input(Document, rs)

        'Add stream name
        para = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1602, LanguageSelection.Default), "Equipment sub section")
        para.AddLineBreak()

        'First table of inputs 
        rs = New List(Of InputLine)
        rs.Add(New InputLine(ResourcesUtil.GetString(STR_STREAM_NAME, LanguageSelection.Default), "", BaseStreamName, ProposedStreamName))
        Document = Reporting.ReportUtil.BuildTable_Input(Document, rs)

        'Add results section
        para = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1315, LanguageSelection.Default), "Equipment sub section")
        para.AddLineBreak()

        'Results  
        ls = New List(Of AbstractLineNode)
        ' The oil cooler results use line ids 20 to 23. The heat flow table below ends with id 51,
        ' where the desuperheater ends with id 50.
        ls.Add(mobjResultsBuilder.BuildLine(20, EquipmentName))
        ls.Add(mobjResultsBuilder.BuildLine(21, EquipmentName))
        ls.Add(mobjResultsBuilder.BuildLine(22, EquipmentName))
        ls.Add(mobjResultsBuilder.BuildLine(23, EquipmentName))

        Document = Reporting.ReportUtil.BuildTable_Results(Document, ls)

        'Heat flow line
        para = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1093, LanguageSelection.Default), "Equipment sub section")
        para.AddLineBreak()

        ls = New List(Of AbstractLineNode)
        ls.Add(mobjResultsBuilder.BuildLine(40, EquipmentName))
        ls.Add(mobjResultsBuilder.BuildLine(41, EquipmentName))
        ls.Add(mobjResultsBuilder.BuildLine(42, EquipmentName))
        ls.Add(mobjResultsBuilder.BuildLine(43, EquipmentName))
        ls.Add(mobjResultsBuilder.BuildLine(44, EquipmentName))
        ls.Add(mobjResultsBuilder.BuildLine(45, EquipmentName))
        ' The stream line sits between id 45 and id 51, matching the position used in the
        ' desuperheater heat flow table.
        ls.Add(GenerateStreamLine(EquipmentName, BaseFramework.BaseEquipmentType.OILCOOLERREFRIGERATION))
        ls.Add(mobjResultsBuilder.BuildLine(51, EquipmentName))

        ' The returned document is the one produced by the last table call. It is also written
        ' back through the ByRef parameter.
        Document = Reporting.ReportUtil.BuildTable_Results(Document, ls)

        Return Document

    End Function

#End Region

#Region "Popper APIs"
    ''' <summary>
    ''' Generate a table for the discharge pressure
    ''' </summary>
    ''' <param name="MeasureName">Name of the measure</param>
    ''' <param name="BaseValue">Base value of measure</param>
    ''' <param name="ProposedValue">Proposed value of measure</param>
    ''' <param name="Precision">Precision of value</param>
    ''' <param name="ReportType">Type of report</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GenerateDischargePressureReport(ByVal MeasureName As String,
                                                     ByVal BaseValue As AMeasure,
                                                     ByVal ProposedValue As AMeasure,
                                                     ByVal Precision As Integer,
                                                     Optional ByVal Minimum As AMeasure = Nothing,
                                                     Optional ByVal Maximum As AMeasure = Nothing,
                                                     Optional ByVal ReportType As enumReportType = enumReportType.ProjectReport) As Table

        ' Builds a one-row, three-column table with widths of 4.5, 1.5 and 4 cm, 10 cm in total,
        ' and no visible borders: column 0 holds the name, column 1 the base value and column 2
        ' the proposed value. It is not attached to any document; the caller must add the returned
        ' table itself.
        Dim i As Integer = 0
        Dim strCombine As String
        Dim strBase As String
        Dim strProposed As String
        ' The unit is taken from BaseValue, so BaseValue must not be Nothing. The proposed value
        ' is also converted into this unit, which keeps both columns directly comparable even if
        ' the two measures were stored in different units.
        Dim oUnit As AUnit = BaseValue.GetBaseUnit

        Dim table As New Table
        ' A border width of 0 suppresses the table rules, so only the text is visible.
        table.Borders.Width = 0

        With table
            .AddColumn(Unit.FromCentimeter(4.5))
            .AddColumn(Unit.FromCentimeter(1.5))
            .AddColumn(Unit.FromCentimeter(4))
        End With

        Dim row As Row

        'First line
        row = table.AddRow
        row.Cells(0).AddParagraph(MeasureName)

        ' The unit symbol and the value, formatted to Precision decimals, are combined by
        ' JoinString into a single cell. For example, a Precision of 2 gives two decimal places in
        ' the number part.
        strCombine = UtilModule.JoinString(oUnit.Symbol, UtilModule.FormatNumber(BaseValue.Value(oUnit), Precision))
        row.Cells(1).AddParagraph(strCombine)

        ' The proposed value uses the base value's unit, not its own, so both cells show the same
        ' symbol.
        strCombine = UtilModule.JoinString(oUnit.Symbol, UtilModule.FormatNumber(ProposedValue.Value(oUnit), Precision))
        row.Cells(2).AddParagraph(strCombine)

        Return table
    End Function


    ''' <summary>
    ''' Produces the same single-row, three-column table as GenerateDischargePressureReport, with
    ''' identical widths, borders and unit handling. It is an overload of the three-row version
    ''' below and is chosen when only one measure is passed. BaseValue must not be Nothing, because
    ''' its base unit is read first and applied to both values.
    ''' </summary>
    Private Function BuildDesuperheaterHeatFlow(ByVal MeasureName As String,
                                            ByVal BaseValue As AMeasure,
                                            ByVal ProposedValue As AMeasure,
                                            ByVal Precision As Integer,
                                            Optional ByVal Minimum As AMeasure = Nothing,
                                            Optional ByVal Maximum As AMeasure = Nothing,
                                            Optional ByVal ReportType As enumReportType = enumReportType.ProjectReport) As Table

        Dim i As Integer = 0
        Dim strCombine As String
        Dim strBase As String
        Dim strProposed As String
        Dim oUnit As AUnit = BaseValue.GetBaseUnit

        Dim table As New Table
        table.Borders.Width = 0

        With table
            .AddColumn(Unit.FromCentimeter(4.5))
            .AddColumn(Unit.FromCentimeter(1.5))
            .AddColumn(Unit.FromCentimeter(4))
        End With

        Dim row As Row

        'First line
        row = table.AddRow
        row.Cells(0).AddParagraph(MeasureName)

        ' Formats the base value in its own base unit. The same unit is reused for the proposed
        ' cell below, so both columns share one symbol.
        strCombine = UtilModule.JoinString(oUnit.Symbol, UtilModule.FormatNumber(BaseValue.Value(oUnit), Precision))
        row.Cells(1).AddParagraph(strCombine)

        strCombine = UtilModule.JoinString(oUnit.Symbol, UtilModule.FormatNumber(ProposedValue.Value(oUnit), Precision))
        row.Cells(2).AddParagraph(strCombine)


        Return table
    End Function


    ''' <summary>
    ''' Builds a three-row table: power consumption, water temperature and water heat flow, in that
    ''' order. It uses the same 4.5, 1.5 and 4 cm columns as the single-measure helpers. Each row
    ''' takes its unit from its own base value, so the three base measures must all be non-Nothing.
    ''' Each row's proposed value is converted to that row's base unit, and each row has its own
    ''' precision.
    ''' </summary>
    Private Function BuildDesuperheaterHeatFlow(ByVal MeasureName_PowerConsumption As String,
                                                ByVal BaseValue_PowerConsumption As AMeasure,
                                                ByVal ProposedValue_PowerConsumption As AMeasure,
                                                ByVal Precision_PowerConsumption As Integer,
                                                ByVal MeasureName_WaterTemp As String,
                                                ByVal BaseValue_WaterTemp As AMeasure,
                                                ByVal ProposedValue_WaterTemp As AMeasure,
                                                ByVal Precision_WaterTemp As Integer,
                                                ByVal MeasureName_WaterHeatFlow As String,
                                                ByVal BaseValue_WaterHeatFlow As AMeasure,
                                                ByVal ProposedValue_WaterHeatFlow As AMeasure,
                                                ByVal Precision_WaterHeatFlow As Integer,
                                                Optional ByVal ReportType As enumReportType = enumReportType.ProjectReport) As Table

        Dim i As Integer = 0
        Dim strCombine As String
        Dim strBase As String
        Dim strProposed As String
        ' Three separate units are captured because the rows measure different quantities, and one
        ' shared unit could not convert all of them.
        Dim oUnit_PowerConsumption As AUnit = BaseValue_PowerConsumption.GetBaseUnit
        Dim oUnit_WaterTemp As AUnit = BaseValue_WaterTemp.GetBaseUnit
        Dim oUnit_WaterHeatFlow As AUnit = BaseValue_WaterHeatFlow.GetBaseUnit

        Dim table As New Table
        table.Borders.Width = 0

        With table
            .AddColumn(Unit.FromCentimeter(4.5))
            .AddColumn(Unit.FromCentimeter(1.5))
            .AddColumn(Unit.FromCentimeter(4))
        End With

        Dim row As Row

        'First line
        row = table.AddRow
        row.Cells(0).AddParagraph(MeasureName_PowerConsumption)

        ' First row: the power consumption values in the power unit, rounded to
        ' Precision_PowerConsumption decimals.
        strCombine = UtilModule.JoinString(oUnit_PowerConsumption.Symbol, UtilModule.FormatNumber(BaseValue_PowerConsumption.Value(oUnit_PowerConsumption), Precision_PowerConsumption))
        row.Cells(1).AddParagraph(strCombine)

        strCombine = UtilModule.JoinString(oUnit_PowerConsumption.Symbol, UtilModule.FormatNumber(ProposedValue_PowerConsumption.Value(oUnit_PowerConsumption), Precision_PowerConsumption))
        row.Cells(2).AddParagraph(strCombine)

        'Second Line
        row = table.AddRow
        row.Cells(0).AddParagraph(MeasureName_WaterTemp)

        ' Second row: the water temperatures are converted to the base temperature measure's unit,
        ' so base and proposed read in the same scale.
        strCombine = UtilModule.JoinString(oUnit_WaterTemp.Symbol, UtilModule.FormatNumber(BaseValue_WaterTemp.Value(oUnit_WaterTemp), Precision_WaterTemp))
        row.Cells(1).AddParagraph(strCombine)

        strCombine = UtilModule.JoinString(oUnit_WaterTemp.Symbol, UtilModule.FormatNumber(ProposedValue_WaterTemp.Value(oUnit_WaterTemp), Precision_WaterTemp))
        row.Cells(2).AddParagraph(strCombine)

        'Third line
        row = table.AddRow
        row.Cells(0).AddParagraph(MeasureName_WaterHeatFlow)

        ' Third row: the water heat flow in its own base unit. Rows appear in the order AddRow is
        ' called, so moving these blocks changes the printed order.
        strCombine = UtilModule.JoinString(oUnit_WaterHeatFlow.Symbol, UtilModule.FormatNumber(BaseValue_WaterHeatFlow.Value(oUnit_WaterHeatFlow), Precision_WaterHeatFlow))
        row.Cells(1).AddParagraph(strCombine)

        strCombine = UtilModule.JoinString(oUnit_WaterHeatFlow.Symbol, UtilModule.FormatNumber(ProposedValue_WaterHeatFlow.Value(oUnit_WaterHeatFlow), Precision_WaterHeatFlow))
        row.Cells(2).AddParagraph(strCombine)

        ' The table is returned detached from any document. Its rows follow the call order above.
        Return table
    End Function

#End Region

#End Region

End Class

End Namespace
