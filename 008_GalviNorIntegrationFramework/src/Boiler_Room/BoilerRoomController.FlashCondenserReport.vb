' Builds the flash condenser part of a boiler room report by appending headings and tables to the
' last section of a MigraDoc document. The one function looks up the base and proposed flash
' condensers by name, turns their visible inputs into text, and computes result nodes for both. It
' then writes a title, an input table comparing base and proposed values, and two results tables.
' Everything is added to Document.LastSection in call order, so the order of the steps is the
' order of the report.
Imports System.Windows.Forms
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Sankey
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Controller.ControllerUtil
Imports GalviNor.Util.MathFunctions
Imports GalviNor.Units
Imports GalviNor.Units.AFlow
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util.MessageLog
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer_System
Imports GalviNor.Integration.Framework.Boiler_Room.FlashCondenser_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System

Namespace Boiler_Room
    Partial Public Class BoilerRoomController
        Inherits GalviNor.Integration.Framework.BaseFramework.Controller.AUtilityController
        Implements IHRToBoilerTunnel, IDeaeratorFormController, IEconomizerFormController, IBoilerFormController, IWaterheaterFormController, IFlashCondenserFormController

#Region "Flash Condenser Form"

        ''' <summary>
        ''' Returns the same document it was given, with content added. Because Document is ByRef
        ''' and is reassigned from the ReportUtil table builders, the caller's variable also ends up
        ''' holding that returned document. If neither scenario has a condenser with this name,
        ''' nothing is added.
        ''' </summary>
        Private Function FlashCondenserGenerateReport(ByRef Document As MigraDocCore.DocumentObjectModel.Document, ByVal FlashCondenserName As String, ByVal ReportType As GalviNor.Integration.Framework.BaseFramework.Reporting.enumReportType) As MigraDocCore.DocumentObjectModel.Document

            ' Reused for each heading paragraph so that line breaks can be added after it.
            Dim Title As MigraDocCore.DocumentObjectModel.Paragraph = Nothing

            'BoilerRoom Base elements
            Dim baseFlash As FlashCondenser = Nothing

            'BoilerRoom Proposed elements
            Dim proposedFlash As FlashCondenser = Nothing

            ' Both scenarios are searched with the same name. Either lookup may come back Nothing,
            ' and the report still runs when only one side exists.
            baseFlash = mobjBoilerRoomProject.BaseBoilerroom.FlashCondensers.Find(FlashCondenserName)
            proposedFlash = mobjBoilerRoomProject.ProposedBoilerroom.FlashCondensers.Find(FlashCondenserName)

            'Abort if no equipments were found
            If baseFlash Is Nothing And proposedFlash Is Nothing Then Return Document

            'Equipment Title
            Dim Title_Equipment As String = String.Format("{0} - {1} {2}", _
                                                          ResourcesUtil.GetString(STR_BOILER_SYSTEM), _
                                                          ResourcesUtil.GetString(STR_FLASH_RECOVERY_SMALL), _
                                                          FlashCondenserName)

            'Equipment Title
            Title = Document.LastSection.AddParagraph(Title_Equipment, "Equipments")
            ' Two breaks put a blank line between the equipment title and the first subsection
            ' heading.
            Title.AddLineBreak()
            Title.AddLineBreak()

            ' Every base input starts as the text FormatNumber gives for Decimal.MaxValue. A value
            ' is kept when the equipment is missing or the field is hidden, so those cells all
            ' look the same.
            Dim InputBaseEstimationMethod As String = UtilModule.FormatNumber(Decimal.MaxValue, 1)
            Dim InputBaseSteamFlow As String = UtilModule.FormatNumber(Decimal.MaxValue, 1)
            Dim InputBaseLiquidFlow As String = UtilModule.FormatNumber(Decimal.MaxValue, 1)
            Dim InputBaseFlashTemp As String = UtilModule.FormatNumber(Decimal.MaxValue, 1)
            Dim InputBaseFlashHeatRecovery As String = UtilModule.FormatNumber(Decimal.MaxValue, 1)
            Dim InputBaseDeaeratorName As String = UtilModule.FormatNumber(Decimal.MaxValue, 1)
            Dim InputBaseStreamName As String = UtilModule.FormatNumber(Decimal.MaxValue, 1)

            ' Proposed defaults work like the base ones, so a base-only or proposed-only condenser
            ' still fills all rows of the input table.
            Dim InputProposedEstimationMethod As String = UtilModule.FormatNumber(Decimal.MaxValue, 1)
            Dim InputProposedSteamFlow As String = UtilModule.FormatNumber(Decimal.MaxValue, 1)
            Dim InputProposedLiquidFlow As String = UtilModule.FormatNumber(Decimal.MaxValue, 1)
            Dim InputProposedFlashTemp As String = UtilModule.FormatNumber(Decimal.MaxValue, 1)
            Dim InputProposedFlashHeatRecovery As String = UtilModule.FormatNumber(Decimal.MaxValue, 1)
            Dim InputProposedDeaeratorName As String = UtilModule.FormatNumber(Decimal.MaxValue, 1)
            Dim InputProposedStreamName As String = UtilModule.FormatNumber(Decimal.MaxValue, 1)

            ' Each unit is looked up once per equipment type and field, not per instance. So base
            ' and proposed values are converted to the same unit, and that unit's symbol labels
            ' the row.
            Dim SteamUnit As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.FLASHCONDENSER, enumFlashCondenser.Steamflowrate)

            Dim FlowUnit As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.FLASHCONDENSER, enumFlashCondenser.Flow)

            Dim TemperatureUnit As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.FLASHCONDENSER, enumFlashCondenser.LiquidTemperatureBeforeFlash)

            ' The second argument tells the calculation which scenario it runs for. baseFlash or
            ' proposedFlash may be Nothing here, and each is passed on as it is.
            Dim actualBaseResults As structFlashCondenserActualResults = FlashCondenserCalculateActualResults(baseFlash, False)
            Dim actualProposedResults As structFlashCondenserActualResults = FlashCondenserCalculateActualResults(proposedFlash, True)

            ' Combines both result sets, with this controller, into the line nodes that the two
            ' results tables use later.
            Dim lineNodes As New structFlashCondenserLineNode(actualBaseResults, actualProposedResults, Me)

            'get inputLines
            If baseFlash IsNot Nothing Then
                ' Only fields that the condenser reports as visible are filled in, so the report
                ' shows what the input form shows. The numeric fields are converted to the shared
                ' units and formatted to two decimals. The estimation method and heat recovery use
                ' BoilerRoomStringFunctions text, and the names go through FormatString.
                If baseFlash.IsFieldVisible(FlashCondenser_System.enumFlashCondenser.CalculationMethodBasedOn) Then InputBaseEstimationMethod = BoilerRoomStringFunctions.FlashEstimationToString(baseFlash.EstimationMethod)
                If baseFlash.IsFieldVisible(FlashCondenser_System.enumFlashCondenser.Steamflowrate) Then InputBaseSteamFlow = UtilModule.FormatNumber(baseFlash.SteamFlow.Value(SteamUnit), 2)
                If baseFlash.IsFieldVisible(FlashCondenser_System.enumFlashCondenser.Flow) Then InputBaseLiquidFlow = UtilModule.FormatNumber(baseFlash.LiquidFlow.Value(FlowUnit), 2)
                If baseFlash.IsFieldVisible(FlashCondenser_System.enumFlashCondenser.LiquidTemperatureBeforeFlash) Then InputBaseFlashTemp = UtilModule.FormatNumber(baseFlash.TemperatureBeforeFlash.Value(TemperatureUnit), 2)
                If baseFlash.IsFieldVisible(FlashCondenser_System.enumFlashCondenser.FlashSteamHeatRecovery) Then InputBaseFlashHeatRecovery = BoilerRoomStringFunctions.FlashUtilisationToString(baseFlash.FlashUtilisation)
                If baseFlash.IsFieldVisible(FlashCondenser_System.enumFlashCondenser.DeaeratorName) Then InputBaseDeaeratorName = UtilModule.FormatString(baseFlash.DeaeratorName, "", "---")
                If baseFlash.IsFieldVisible(FlashCondenser_System.enumFlashCondenser.StreamName) Then InputBaseStreamName = UtilModule.FormatString(baseFlash.FlashStreamName, "", "---")
            End If
            ' Mirrors the base block field for field. The checks are made on the proposed
            ' instance, so a field can be visible on one side and hidden on the other.
            If proposedFlash IsNot Nothing Then
                If proposedFlash.IsFieldVisible(FlashCondenser_System.enumFlashCondenser.CalculationMethodBasedOn) Then InputProposedEstimationMethod = BoilerRoomStringFunctions.FlashEstimationToString(proposedFlash.EstimationMethod)
                If proposedFlash.IsFieldVisible(FlashCondenser_System.enumFlashCondenser.Steamflowrate) Then InputProposedSteamFlow = UtilModule.FormatNumber(proposedFlash.SteamFlow.Value(SteamUnit), 2)
                If proposedFlash.IsFieldVisible(FlashCondenser_System.enumFlashCondenser.Flow) Then InputProposedLiquidFlow = UtilModule.FormatNumber(proposedFlash.LiquidFlow.Value(FlowUnit), 2)
                If proposedFlash.IsFieldVisible(FlashCondenser_System.enumFlashCondenser.LiquidTemperatureBeforeFlash) Then InputProposedFlashTemp = UtilModule.FormatNumber(proposedFlash.TemperatureBeforeFlash.Value(TemperatureUnit), 2)
                If proposedFlash.IsFieldVisible(FlashCondenser_System.enumFlashCondenser.FlashSteamHeatRecovery) Then InputProposedFlashHeatRecovery = BoilerRoomStringFunctions.FlashUtilisationToString(proposedFlash.FlashUtilisation)
                If proposedFlash.IsFieldVisible(FlashCondenser_System.enumFlashCondenser.DeaeratorName) Then InputProposedDeaeratorName = UtilModule.FormatString(proposedFlash.DeaeratorName, "", "---")
                If proposedFlash.IsFieldVisible(FlashCondenser_System.enumFlashCondenser.StreamName) Then InputProposedStreamName = UtilModule.FormatString(proposedFlash.FlashStreamName, "", "---")
            End If
            ' Each InputLine holds a label, a unit column, the base value and the proposed value,
            ' in that order.
            Dim inputLines As New List(Of Reporting.InputLine)

            ' The number passed to GetString is a resource key, so the heading text comes from the
            ' language resources.
            Title = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1800), "Equipment sub section")
            Title.AddLineBreak()

            ' Rows that have no physical unit get the same Decimal.MaxValue text in the unit
            ' column that hidden values use.
            inputLines.Add(New Reporting.InputLine(ResourcesUtil.GetString(1801), UtilModule.FormatNumber(Decimal.MaxValue, 1), InputBaseEstimationMethod, InputProposedEstimationMethod))

            ' The order of these rows sets the row order in the input table, and each row's unit
            ' symbol matches the unit its values were converted to.
            inputLines.Add(New Reporting.InputLine(ResourcesUtil.GetString(1805), SteamUnit.Symbol, InputBaseSteamFlow, InputProposedSteamFlow))
            inputLines.Add(New Reporting.InputLine(ResourcesUtil.GetString(1802), FlowUnit.Symbol, InputBaseLiquidFlow, InputProposedLiquidFlow))
            inputLines.Add(New Reporting.InputLine(ResourcesUtil.GetString(1804), TemperatureUnit.Symbol, InputBaseFlashTemp, InputProposedFlashTemp))
            inputLines.Add(New Reporting.InputLine(ResourcesUtil.GetString(STR_FLASH_STEAM_HEAT_RECOVERY), UtilModule.FormatNumber(Decimal.MaxValue, 1), InputBaseFlashHeatRecovery, InputProposedFlashHeatRecovery))
            inputLines.Add(New Reporting.InputLine(ResourcesUtil.GetString(1227), UtilModule.FormatNumber(Decimal.MaxValue, 1), InputBaseDeaeratorName, InputProposedDeaeratorName))
            inputLines.Add(New Reporting.InputLine(ResourcesUtil.GetString(1324), UtilModule.FormatNumber(Decimal.MaxValue, 1), InputBaseStreamName, InputProposedStreamName))

            ' Appends the input table after the heading just added to the last section.
            Document = Reporting.ReportUtil.BuildTable_Input(Document, inputLines)

            'Heat Recovery Potential
            Title = Document.LastSection.AddParagraph(ResourcesUtil.GetString(STR_HEAT_RECOVERY_POTENTIAL), "Equipment sub section")
            Title.AddLineBreak()

            ' The list is built again for each table, so each BuildTable_Results call sees only
            ' its own nodes.
            Dim results As List(Of GalviNor.Integration.Framework.BaseFramework.CustomControl.AbstractLineNode)

            results = New List(Of GalviNor.Integration.Framework.BaseFramework.CustomControl.AbstractLineNode)
            ' The first results table compares the energy in the flash steam with the steam flow
            ' rate for base and proposed.
            results.Add(lineNodes.EnergyAvailableInFlashSteam)
            results.Add(lineNodes.SteamFlowRate)
            Document = Reporting.ReportUtil.BuildTable_Results(Document, results)

            Title = Document.LastSection.AddParagraph(ResourcesUtil.GetString(STR_HEAT_RECOVERY), "Equipment sub section")
            Title.AddLineBreak()

            ' The second table covers recovered and remaining energy and the stream name, under
            ' the heat recovery heading.
            results = New List(Of GalviNor.Integration.Framework.BaseFramework.CustomControl.AbstractLineNode)
            results.Add(lineNodes.HeatRecovery)
            results.Add(lineNodes.RemainingEnergy)
            results.Add(lineNodes.StreamName)
            Document = Reporting.ReportUtil.BuildTable_Results(Document, results)

            ' The document now ends with the last results table, ready for the caller to append
            ' the next piece of equipment.
            Return Document

        End Function

#End Region

    End Class

End Namespace
