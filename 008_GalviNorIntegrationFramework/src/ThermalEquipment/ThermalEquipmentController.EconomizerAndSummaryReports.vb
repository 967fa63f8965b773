' Builds the thermal-equipment part of a MigraDoc report and computes the furnace summary figures
' that go into it. BuildReport is the entry point: it returns at once when neither the base nor
' the proposed model exists, and otherwise uses ContainsAtLeastOne to look for direct furnaces or
' furnace economizers in either model. When it finds any, it adds a title, delegates the per-type
' sections to BuildEquipmentsReport and ends with ResultsSummaryGenerateReport. That summary comes
' from CalculateActualSummaryReport, which reuses or fills per-furnace calculation caches keyed by
' furnace and a base/proposed flag. GenerateEconomizerDocument is a shared helper that lays out
' the connection, stream and result tables for one base/proposed economizer pair.
Option Explicit On
Imports System.Windows.Forms
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Reporting
Imports GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace
Imports GalviNor.Integration.Framework.ThermalEquipment.Economizer
Imports GalviNor.Integration.LanguageResources
Imports MigraDocCore.DocumentObjectModel
Imports GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace.frmFurnaceResults
Imports GalviNor.Integration.Framework.HeatRecoveryEquipment
Imports GalviNor.Integration.Framework.Utility
Imports GalviNor.Units
Imports System.IO
Imports GalviNor.Integration.Framework.ThermalEquipment.Furnace
Imports GalviNor.Integration.Framework.UtilityEquipment
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Util


Namespace ThermalEquipment
Partial Public Class ThermalEquipmentController
    Inherits BaseFramework.Controller.AComplexUtilityController
    Implements IHRToFurnaceTunnel

#Region "Report"

    ''' <summary>
    ''' Appends four headed blocks to Document.LastSection: connections, stream, flue-gas inputs and
    ''' heat recovery. Document is ByRef and is reassigned from each table builder, so the caller
    ''' ends up holding the document those builders return. At least one of objBase and objProposed
    ''' must be non-Nothing, because the branch taken when objBase is Nothing reads
    ''' objProposed.StreamName.
    ''' </summary>
    Private Shared Sub GenerateEconomizerDocument(ByRef Document As Document, ByVal objBase As IFurnaceEconomizer, ByVal objProposed As IFurnaceEconomizer, ByVal BaseFurnaceEconomizerUserList As System.Collections.Generic.List(Of String), ByVal ProposedFurnaceEconomizerUserList As System.Collections.Generic.List(Of String), ByVal BaseEconomizerEconomizerUserList As System.Collections.Generic.List(Of String), ByVal ProposedEconomizerEconomizerUserList As System.Collections.Generic.List(Of String), ByVal Results As structEconomizerLineNodes)

        Dim parLines As Paragraph = Nothing
        Dim Lines As System.Collections.Generic.List(Of GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine) = New System.Collections.Generic.List(Of GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine)

        ' Each block starts with a localized heading in the "Equipment sub section" style,
        ' followed by a line break that separates it from its table.
        parLines = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1225, LanguageSelection.Current), "Equipment sub section")
        parLines.AddLineBreak()

        Lines = New System.Collections.Generic.List(Of GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine)
        'Connection Level
        Lines = InputLine.ConnectionListToStringLineNodes(
                                     ResourcesUtil.GetString(11023, LanguageSelection.Current), _
                                     BaseFurnaceEconomizerUserList, ProposedFurnaceEconomizerUserList)
        ' The economizer-to-economizer connection rows are appended after the
        ' furnace-to-economizer rows, each set under its own localized label, so both render as a
        ' single connection table.
        Lines.AddRange(InputLine.ConnectionListToStringLineNodes(
                                     ResourcesUtil.GetString(1601, LanguageSelection.Current), _
                                     BaseEconomizerEconomizerUserList, ProposedEconomizerEconomizerUserList))
        ' The reassignment keeps the later Document.LastSection calls working on the document that
        ' the table builder returned.
        Document = Reporting.ReportUtil.BuildTable_BoilerConnection(Document, Lines)

        'Stream info
        parLines = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1602, LanguageSelection.Current), "Equipment sub section")
        parLines.AddLineBreak()

        ' A fresh list is needed here; reusing the old one would repeat the connection rows in the
        ' stream table.
        Lines = New System.Collections.Generic.List(Of GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine)

        ' The stream row has a label, then a second column formatted from Decimal.MaxValue, then
        ' the base and proposed stream names. A side that is Nothing is filled with the same
        ' Decimal.MaxValue text instead of a stream name.
        If objBase Is Nothing Then
            Lines.Add(New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(ResourcesUtil.GetString(1324, LanguageSelection.Current), _
                                                                      GalviNor.Util.FormatNumber(Decimal.MaxValue, 1, Nothing), _
                                                                      GalviNor.Util.FormatNumber(Decimal.MaxValue, 1, Nothing), _
                                                                      GalviNor.Util.FormatString(objProposed.StreamName, "", "---")))
        ElseIf objProposed Is Nothing Then
            ' Only the proposed side is missing here, so its column takes the Decimal.MaxValue
            ' text while base shows its stream name.
            Lines.Add(New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(ResourcesUtil.GetString(1324, LanguageSelection.Current), _
                                                                      GalviNor.Util.FormatNumber(Decimal.MaxValue, 1, Nothing), _
                                                                      GalviNor.Util.FormatString(objBase.StreamName, "", "---"), _
                                                                      GalviNor.Util.FormatNumber(Decimal.MaxValue, 1, Nothing)))
        Else
            ' Both sides are present, so both columns show stream names passed through
            ' FormatString.
            Lines.Add(New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(ResourcesUtil.GetString(1324, LanguageSelection.Current), _
                                                                      GalviNor.Util.FormatNumber(Decimal.MaxValue, 1, Nothing), _
                                                                      GalviNor.Util.FormatString(objBase.StreamName, "", "---"), _
                                                                      GalviNor.Util.FormatString(objProposed.StreamName, "", "---")))
        End If

        ' The single stream row is rendered with the same connection-table layout as the block
        ' above.
        Document = Reporting.ReportUtil.BuildTable_BoilerConnection(Document, Lines)

        parLines = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1315, LanguageSelection.Current), "Equipment sub section")
        parLines.AddLineBreak()

        ' Inputs
        Dim ResultsLines = New List(Of AbstractLineNode)
        ' The order in which rows are added is the order the results table shows them; these five
        ' cover flue-gas temperature, flow, dew point and the available energy.
        ResultsLines.Add(Results.FluegasInletTemperature)
        ResultsLines.Add(Results.FlueGasFlowRate)
        ResultsLines.Add(Results.FlueGasWaterDewpoint)
        ResultsLines.Add(Results.EnergyAvailableInFluegasAboveDewpoint)
        ResultsLines.Add(Results.TotalEnergyAvailableFluegas)
        ' Unlike the connection tables, these rows are AbstractLineNode items taken directly from
        ' Results, so they go through BuildTable_Results.
        Document = Reporting.ReportUtil.BuildTable_Results(Document, ResultsLines)

        parLines = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1093, LanguageSelection.Current), "Equipment sub section")
        parLines.AddLineBreak()

        ' A new list is used so the input rows are not repeated in the recovery table.
        ResultsLines = New List(Of AbstractLineNode)
        ResultsLines.Add(Results.HeatRecoveredAboveDewpoint)
        ResultsLines.Add(Results.HeatRecoveryBelowDewpoint)
        ResultsLines.Add(Results.FinalFlueGasTemperature)
        ResultsLines.Add(Results.RemainingHeat)
        ' StreamInfo is the last row of the heat-recovery table.
        ResultsLines.Add(Results.StreamInfo)
        Document = Reporting.ReportUtil.BuildTable_Results(Document, ResultsLines)
    End Sub

    ''' <summary>
    ''' Recomputes the summary on every call, then adds one heading and a twelve-row results table.
    ''' Document is passed ByVal, but MigraDoc's Document is a class, so paragraphs and tables added
    ''' to its LastSection still reach the caller's document.
    ''' </summary>
    Private Sub ResultsSummaryGenerateReport(ByVal Document As Document)
        Dim parLines As Paragraph = Nothing

        Dim ResultsLines = New List(Of AbstractLineNode)

        ' The full furnace calculation, which is served from cache where possible, runs here each
        ' time the report is built.
        Dim Results As ThermalEquipmentSummaryReport = CalculateActualSummaryReport()

        parLines = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1229, LanguageSelection.Current), "Equipment sub section")
        parLines.AddLineBreak()

        ' This is the display order. LineSpecificEnergyConsumption sits fourth here even though
        ' CalculateActualSummaryReport fills it last.
        ResultsLines.Add(Results.LineProduction)
        ResultsLines.Add(Results.LineEnergyConsumption)
        ResultsLines.Add(Results.LineEnergyConsumptionPerSource)
        ResultsLines.Add(Results.LineSpecificEnergyConsumption)
        ResultsLines.Add(Results.LineEnergyUsageEfficiency)
        ResultsLines.Add(Results.LineEnergyAvailable)
        ResultsLines.Add(Results.LineWallsLosses)
        ResultsLines.Add(Results.LineOpeningsLosses)
        ResultsLines.Add(Results.LineCO2Emissions)
        ResultsLines.Add(Results.LinespecificCO2Emissions)
        ResultsLines.Add(Results.LineEnergyAnnualCost)
        ResultsLines.Add(Results.LineEnergyAnnualCostPerSource)

        ' Assigning to the ByVal parameter only changes the local variable; the caller relies on
        ' the in-place additions made to the document.
        Document = ReportUtil.BuildTable_Results(Document, ResultsLines)
    End Sub

    ''' <summary>
    ''' Walks every direct furnace, base model first and then proposed. For each one it obtains a
    ''' mass balance, a material energy balance, an energy/gas-stream balance, a flue-gas flowrate
    ''' and a losses evaluation, and files each under furnace.Name. Each base/proposed pair of
    ''' tables is then handed to a Generate...Results helper, which fills one line of the returned
    ''' report.
    ''' </summary>
    Public Function CalculateActualSummaryReport() As ThermalEquipmentSummaryReport
        Dim Result As New ThermalEquipmentSummaryReport

        ' The tables without a suffix hold proposed-model results, and the tables ending in Base
        ' hold base-model results.
        Dim CMMaterials As New Hashtable
        Dim CMMaterialsBase As New Hashtable

        Dim ffmb As New Hashtable
        Dim ffmbBase As New Hashtable

        Dim fluegasFlowrate As New Hashtable
        Dim fluegasFlowrateBase As New Hashtable
        Dim GasComSubstep As New Hashtable
        Dim GasComSubstepBase As New Hashtable

        Dim losses As New Hashtable
        Dim lossesBase As New Hashtable

        ' When a model is Nothing its tables stay empty, and the generators receive them empty.
        If mobjModelBase IsNot Nothing Then
        ' DirectFurnace.IsFilter limits this loop to direct furnaces, so economizers contribute
        ' nothing to the summary.
        For Each furnace As IDirectFurnace In mobjModelBase.Equipments.Filter(AddressOf DirectFurnace.IsFilter)
            Dim ffmb2 = New FurnaceMassBalance
            ' The False flag selects the base-model cache entries. On a hit the cached object
            ' replaces the fresh one; on a miss the object is calculated and stored so later
            ' report builds reuse it.
            If (FurnaceMassBalance.IsInCache(furnace, False)) Then
                ffmb2 = FurnaceMassBalance.GetCachedValue(furnace, False)
            Else
                ffmb2.Calculate(furnace)
                FurnaceMassBalance.SetCachedValue(furnace, False, ffmb2)
            End If
            ' Furnace names must be unique within a model, because Hashtable.Add throws
            ' ArgumentException on a duplicate key.
            ffmbBase.Add(furnace.Name, ffmb2)

            Dim CMMaterials2 = New FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial
            If (FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial.IsInCache(furnace, False)) Then
                CMMaterials2 = FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial.GetCachedValue(furnace, False)
            Else
                ' This calculation needs ffmb2, so the mass balance must be resolved before it.
                CMMaterials2.FurnaceEnergyMassBalance_ChargeMaterial_AdditionalMaterial_Product_Calcs(furnace, ffmb2)
                FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial.SetCachedValue(furnace, False, CMMaterials2)
            End If
            CMMaterialsBase.Add(furnace.Name, CMMaterials2)

            Dim gasCombstionSubsteps2 = New FurnaceEnergyBalance_EnergyAndGasStreamsInputs
            If (FurnaceEnergyBalance_EnergyAndGasStreamsInputs.IsInCache(furnace, False)) Then
                gasCombstionSubsteps2 = FurnaceEnergyBalance_EnergyAndGasStreamsInputs.GetCachedValue(furnace, False)
            Else
                gasCombstionSubsteps2.FurnaceEnergyBalance_EnergyAndGasStreamsInputsCalcs(furnace, ffmb2)
                FurnaceEnergyBalance_EnergyAndGasStreamsInputs.SetCachedValue(furnace, False, gasCombstionSubsteps2)
            End If
            GasComSubstepBase.Add(furnace.Name, gasCombstionSubsteps2)

            Dim fluegasFlowrate2 = New FurnaceFluegasFlowrate
            If (FurnaceFluegasFlowrate.IsInCache(furnace, False)) Then
                fluegasFlowrate2 = FurnaceFluegasFlowrate.GetCachedValue(furnace, False)
            Else
                ' The flue-gas flowrate also comes from the mass balance, and it is needed by the
                ' losses step below.
                fluegasFlowrate2.Calculations(furnace, ffmb2)
                FurnaceFluegasFlowrate.SetCachedValue(furnace, False, fluegasFlowrate2)
            End If
            fluegasFlowrateBase.Add(furnace.Name, fluegasFlowrate2)

            ' Losses are never cached. They are recomputed on every call from the mass balance and
            ' the flue-gas flowrate, so this step must come after both of those.
            Dim furnacelossesValues = New FurnaceLossesEvaluation
            furnacelossesValues.Furnace_Losses_FlueGasLosses_Calcs(furnace, ffmb2, fluegasFlowrate2)
            lossesBase.Add(furnace.Name, furnacelossesValues)
        Next
        End If

        If mobjModelProposed IsNot Nothing Then
        For Each furnace As IDirectFurnace In mobjModelProposed.Equipments.Filter(AddressOf DirectFurnace.IsFilter)
            Dim ffmb2 = New FurnaceMassBalance
            ' The True flag selects the proposed-model cache entries; otherwise this follows the
            ' same reuse-or-calculate pattern as the base loop.
            If (FurnaceMassBalance.IsInCache(furnace, True)) Then
                ffmb2 = FurnaceMassBalance.GetCachedValue(furnace, True)
            Else
                ffmb2.Calculate(furnace)
                FurnaceMassBalance.SetCachedValue(furnace, True, ffmb2)
            End If
            ffmb.Add(furnace.Name, ffmb2)

            Dim CMMaterials2 = New FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial
            If (FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial.IsInCache(furnace, True)) Then
                CMMaterials2 = FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial.GetCachedValue(furnace, True)
            Else
                CMMaterials2.FurnaceEnergyMassBalance_ChargeMaterial_AdditionalMaterial_Product_Calcs(furnace, ffmb2)
                FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial.SetCachedValue(furnace, True, CMMaterials2)
            End If
            CMMaterials.Add(furnace.Name, CMMaterials2)

            Dim gasCombstionSubsteps2 = New FurnaceEnergyBalance_EnergyAndGasStreamsInputs
            If (FurnaceEnergyBalance_EnergyAndGasStreamsInputs.IsInCache(furnace, True)) Then
                gasCombstionSubsteps2 = FurnaceEnergyBalance_EnergyAndGasStreamsInputs.GetCachedValue(furnace, True)
            Else
                gasCombstionSubsteps2.FurnaceEnergyBalance_EnergyAndGasStreamsInputsCalcs(furnace, ffmb2)
                FurnaceEnergyBalance_EnergyAndGasStreamsInputs.SetCachedValue(furnace, True, gasCombstionSubsteps2)
            End If
            GasComSubstep.Add(furnace.Name, gasCombstionSubsteps2)

            Dim fluegasFlowrate2 = New FurnaceFluegasFlowrate
            If (FurnaceFluegasFlowrate.IsInCache(furnace, True)) Then
                fluegasFlowrate2 = FurnaceFluegasFlowrate.GetCachedValue(furnace, True)
            Else
                fluegasFlowrate2.Calculations(furnace, ffmb2)
                FurnaceFluegasFlowrate.SetCachedValue(furnace, True, fluegasFlowrate2)
            End If
            fluegasFlowrate.Add(furnace.Name, fluegasFlowrate2)

            Dim furnacelossesValues = New FurnaceLossesEvaluation
            furnacelossesValues.Furnace_Losses_FlueGasLosses_Calcs(furnace, ffmb2, fluegasFlowrate2)
            losses.Add(furnace.Name, furnacelossesValues)
        Next
        End If

        ' Every generator takes the base table first and the proposed table second.
        Result.LineProduction = GenerateProductionResults(CMMaterialsBase, CMMaterials)
        Result.LineEnergyConsumption = GenerateEnergyConsumptionResults(GasComSubstepBase, GasComSubstep)
        Result.LineEnergyConsumptionPerSource = GenerateEnergyConsumptionPerSourceResults(GasComSubstepBase, GasComSubstep)
        Result.LineEnergyUsageEfficiency = GenerateEnergyUsageEfficiencyResults(CMMaterialsBase, CMMaterials, GasComSubstepBase, GasComSubstep)
        ' Energy available combines three sources: materials, gas-stream inputs and losses, each
        ' for both base and proposed.
        Result.LineEnergyAvailable = GenerateEnergyAvailableResults(CMMaterialsBase, CMMaterials, GasComSubstepBase, GasComSubstep, lossesBase, losses)
        Result.LineWallsLosses = GenerateWallsLossesResults(lossesBase, losses)
        Result.LineOpeningsLosses = GenerateOpeningsLossesResults(lossesBase, losses)
        ' CO2 emissions come from the flue-gas flowrates alone; the specific CO2 figure on the
        ' next line also takes the material balances, which supply production.
        Result.LineCO2Emissions = GenerateCO2EmissionsResults(fluegasFlowrateBase, fluegasFlowrate)
        Result.LinespecificCO2Emissions = GenerateSpecificCO2EmissionsResults(fluegasFlowrateBase, fluegasFlowrate, CMMaterialsBase, CMMaterials)
        Result.LineEnergyAnnualCost = GenerateEnergyAnnualCostResults(GasComSubstepBase, GasComSubstep)
        Result.LineEnergyAnnualCostPerSource = GenerateEnergyAnnualCostPerSourceResults(GasComSubstepBase, GasComSubstep)
        Result.LineSpecificEnergyConsumption = GenerateSpecificEnergyConsumptionResults(CMMaterialsBase, CMMaterials, GasComSubstepBase, GasComSubstep)
        Return Result
    End Function

    ''' <summary>
    ''' Check the furnances only
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ContainsAtLeastOne(ByVal FurnaceEquipmentType As BaseEquipmentType) As Boolean
        ' The filter is chosen from the requested type. Any other type leaves Filter as Nothing,
        ' and the function then returns False.
        Dim Filter As BaseList(Of IEquipment).FilterFunction = Nothing

        Select Case FurnaceEquipmentType
            Case BaseEquipmentType.DIRECTFURNANCE
                Filter = AddressOf DirectFurnace.IsFilter

            Case BaseEquipmentType.FURNACEECONOMIZER
                Filter = AddressOf FurnaceEconomizer.IsFilter

        End Select

        If (Filter IsNot Nothing) Then
            If mobjModelBase IsNot Nothing Then
                ' Each model is scanned in full, base first and then proposed, and the search
                ' stops at the first matching equipment.
                For Each equip As IEquipment In mobjModelBase.Equipments
                    If Filter(equip) Then
                        Return True
                    End If
                Next
            End If

            If mobjModelProposed IsNot Nothing Then
                For Each equip As IEquipment In mobjModelProposed.Equipments
                    If Filter(equip) Then
                        Return True
                    End If
                Next
            End If
        End If

        Return False
    End Function

    Public Overrides Function BuildReport(ByRef Document As MigraDocCore.DocumentObjectModel.Document) As MigraDocCore.DocumentObjectModel.Document
        ' With no models there is nothing to report, so the document comes back unchanged.
        If mobjModelBase Is Nothing And mobjModelProposed Is Nothing Then
            Return Document
        End If

        ' Or does not short-circuit, so both type scans always run even when the first one already
        ' matches.
        If ContainsAtLeastOne(BaseEquipmentType.DIRECTFURNANCE) Or ContainsAtLeastOne(BaseEquipmentType.FURNACEECONOMIZER) Then
            Dim parLines As Paragraph = Nothing
            ' The section title, two line breaks and a page break make the equipment sections
            ' start on a new page.
            parLines = Document.LastSection.AddParagraph(ResourcesUtil.GetString(STR_THERMAL_EQUIPMENT_RESULT_TITLE, LanguageSelection.Current), "Section")
            Document = ReportUtil.AddLinesBreak(Document, 2)
            Document.LastSection.AddPageBreak()

            ' Direct-furnace sections come before economizer sections, and each type is rescanned
            ' before its section is built.
            If ContainsAtLeastOne(BaseEquipmentType.DIRECTFURNANCE) Then Document = BuildEquipmentsReport(Document, BaseEquipmentType.DIRECTFURNANCE)
            If ContainsAtLeastOne(BaseEquipmentType.FURNACEECONOMIZER) Then Document = BuildEquipmentsReport(Document, BaseEquipmentType.FURNACEECONOMIZER)
            ' The summary table is appended only after both per-type sections have been added.
            If ContainsAtLeastOne(BaseEquipmentType.DIRECTFURNANCE) Or ContainsAtLeastOne(BaseEquipmentType.FURNACEECONOMIZER) Then
                ResultsSummaryGenerateReport(Document)
            End If
        End If

        Return Document
    End Function

#End Region
    ''' <summary>
    ''' EquipmentName is not used; the method only shows a localized message box and copies nothing.
    ''' </summary>
    Public Overrides Sub CopyAsNewEquipment(ByVal EquipmentName As String)


        MessageBox.Show(ResourcesUtil.GetString(136, LanguageSelection.Current))

    End Sub

End Class
End Namespace
