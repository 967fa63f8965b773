' Builds the boiler room part of a MigraDoc project report by comparing the base and proposed
' boiler rooms held in mobjBoilerRoomProject. BuildReport adds a title page, then one section for
' each equipment type found in either boiler room, then the results summary table.
' DefineResultsSummaryReport writes the summary headings and passes the rows from
' ResultsSummaryLines to ReportUtil.BuildTable_Results. The Document object is passed along
' through each call and returned, so every step appends after the content the previous step wrote.
#Region "Imports"
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Projects
Imports GalviNor.Integration.Framework.BaseFramework.Reporting
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Physics.Refrigerants.Properties
Imports MigraDocCore.DocumentObjectModel
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
#End Region ' Imports

Namespace Boiler_Room
    ''' <summary>
    ''' Boiler room data 
    ''' Boiler room assumption
    ''' </summary>
    Partial Public Class BoilerRoomController
        Inherits BaseFramework.Controller.AUtilityController
        Implements IHRToBoilerTunnel,
                   IDeaeratorFormController,
                   IEconomizerFormController,
                   IBoilerFormController,
                   IWaterheaterFormController,
                   IFlashCondenserFormController

        ''' <summary>
        ''' Appends nothing and returns the document unchanged when there is nothing to report;
        ''' otherwise the document comes back with the title, the equipment sections and the summary
        ''' added in that order.
        ''' </summary>
        Public Overrides Function BuildReport(ByRef Document As MigraDocCore.DocumentObjectModel.Document) As MigraDocCore.DocumentObjectModel.Document
            ' Plain And is harmless here because both operands are only null checks; the method
            ' returns when neither a base nor a proposed boiler room exists.
            If mobjBoilerRoomProject.BaseBoilerroom Is Nothing And _
                mobjBoilerRoomProject.ProposedBoilerroom Is Nothing Then
                Return Document
            ElseIf (Not mobjBoilerRoomProject.BaseBoilerroom Is Nothing) AndAlso mobjBoilerRoomProject.BaseBoilerroom.EquipmentTotalCount <= 0 AndAlso _
                (Not mobjBoilerRoomProject.ProposedBoilerroom Is Nothing) AndAlso mobjBoilerRoomProject.ProposedBoilerroom.EquipmentTotalCount <= 0 Then
                ' This return happens only when both boiler rooms exist and each has an
                ' EquipmentTotalCount of zero or less.
                Return Document
            End If
            'Declaration
            Dim lobjParagraph As Paragraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1033, LanguageSelection.CurrentUICultureName), "Section")

            ' The 12 cm space pushes the section title down the page, and the page break that
            ' follows leaves it alone on its own page.
            lobjParagraph.Format.SpaceBefore = "12cm"

            'Skip lines
            Document = ReportUtil.AddLinesBreak(Document, 2)

            'ajout d'une page
            Document.LastSection.AddPageBreak()

            ' The order of these checks sets the order of the equipment sections in the report,
            ' and a type is skipped unless the base or proposed room holds at least one of it.
            If ContainsAtLeastOne(BaseEquipmentType.BOILER) Then Document = BuildEquipmentsReport(Document, BaseEquipmentType.BOILER)
            If ContainsAtLeastOne(BaseEquipmentType.DEAERATOR) Then Document = BuildEquipmentsReport(Document, BaseEquipmentType.DEAERATOR)
            If ContainsAtLeastOne(BaseEquipmentType.FEEDWATER) Then Document = BuildEquipmentsReport(Document, BaseEquipmentType.FEEDWATER)
            If ContainsAtLeastOne(BaseEquipmentType.BLOWDOWN) Then Document = BuildEquipmentsReport(Document, BaseEquipmentType.BLOWDOWN)
            If ContainsAtLeastOne(BaseEquipmentType.ECONOMIZER) Then Document = BuildEquipmentsReport(Document, BaseEquipmentType.ECONOMIZER)
            If ContainsAtLeastOne(BaseEquipmentType.FLASHCONDENSER) Then Document = BuildEquipmentsReport(Document, BaseEquipmentType.FLASHCONDENSER)
            If ContainsAtLeastOne(BaseEquipmentType.WATERHEATER) Then Document = BuildEquipmentsReport(Document, BaseEquipmentType.WATERHEATER)

            ' The empty name leaves the equipment title line blank, so the summary heading stands
            ' for the whole boiler system rather than one unit.
            Document = DefineResultsSummaryReport(Document, "", enumReportType.ProjectReport)

            Return Document
        End Function
        ''' <summary>
        ''' Writes the system and summary headings, then the results table, at the end of the
        ''' document's last section.
        ''' </summary>
        Public Function DefineResultsSummaryReport(ByRef Document As MigraDocCore.DocumentObjectModel.Document, _
                                                   ByVal EquipmentName As String, _
                                                   Optional ByVal ReportType As enumReportType = enumReportType.ProjectReport) As MigraDocCore.DocumentObjectModel.Document


            'Declaration
            Dim lobjParagraph As Paragraph = Nothing


            lobjParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(STR_BOILER_SYSTEM, LanguageSelection.CurrentUICultureName) & " - " & ResourcesUtil.GetString(STR_RESULTS_SUMMARY, LanguageSelection.CurrentUICultureName), "Equipments")

            'Titre - Nom de l'équipement
            lobjParagraph = Document.LastSection.AddParagraph(EquipmentName, "Equipment")
            ' The two breaks add blank space between the equipment title and the Results
            ' subheading.
            lobjParagraph.AddLineBreak()
            lobjParagraph.AddLineBreak()

            '"Section" 
            lobjParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(STR_RESULTS, LanguageSelection.CurrentUICultureName), "Equipment sub section")

            lobjParagraph.AddLineBreak()

            '"Table" 
            Dim loListOfLines As List(Of AbstractLineNode) = ResultsSummaryLines()

            ' The rows are built fresh on each call, so the table shows the current state of the
            ' project.
            Document = ReportUtil.BuildTable_Results(Document, loListOfLines)

            Return Document
        End Function

        ''' <summary>
        ''' The lines of the base versus proposed results summary, as the summary form shows them
        ''' and the report prints them.
        ''' </summary>
        Public Function ResultsSummaryLines() As List(Of AbstractLineNode)
            ' Each Generate call adds one row, and the order of the Add calls is the row order in
            ' both the form and the report.
            Dim loListOfLines As New List(Of AbstractLineNode)

            loListOfLines.Add(GenerateSteamProduction())
            loListOfLines.Add(GenerateSteamDeliveredtoProcess())
            loListOfLines.Add(GenerateSteamUsersConsumption)
            loListOfLines.Add(GenerateBoilerCombustionEfficiency)
            loListOfLines.Add(GenerateFuelUsageEfficiency)
            loListOfLines.Add(GenerateFuelToProcessSteamEfficiency)
            loListOfLines.Add(GenerateFlueGasTemperature)
            loListOfLines.Add(GenerateFuelUsage)
            loListOfLines.Add(GenerateFeedWater)
            loListOfLines.Add(GenerateCombustionAir)
            loListOfLines.Add(GenerateHeatRecovered)
            loListOfLines.Add(GenerateRemainingEnergyAvailable)
            loListOfLines.Add(GenerateCO2Emissions)
            loListOfLines.Add(GenerateSteamCost)
            loListOfLines.Add(GenerateSteamToProcessCostPerTonOnAnnualBase)
            loListOfLines.Add(GenerateAnnualFuelCost)

            Return loListOfLines
        End Function
        ''' <summary>
        ''' Returns False when no project is loaded. Otherwise it is True if either room has an item
        ''' of the type; for example, with no base boilers and two proposed boilers, the base check
        ''' fails and the proposed check returns True.
        ''' </summary>
        Private Function ContainsAtLeastOne(EquipmentType As BaseFramework.BaseEquipmentType) As Boolean
            If mobjBoilerRoomProject Is Nothing Then Return False

            ' The nested single-line If keeps the indexer from being read on a missing boiler
            ' room.
            If Not mobjBoilerRoomProject.BaseBoilerroom Is Nothing Then If mobjBoilerRoomProject.BaseBoilerroom(EquipmentType).Count > 0 Then Return True
            If Not mobjBoilerRoomProject.ProposedBoilerroom Is Nothing Then If mobjBoilerRoomProject.ProposedBoilerroom(EquipmentType).Count > 0 Then Return True
            Return False
        End Function

        ''' <summary>
        ''' True only when the fuel's ash property is strictly above zero; Boiler and its Fuel must
        ''' be set, or reading the ash value fails.
        ''' </summary>
        Public Function IsBoilerGeneratingAshes(Boiler As IBoiler) As Boolean
            Return Boiler.Fuel.Properties.Ash > 0
        End Function
    End Class
End Namespace
