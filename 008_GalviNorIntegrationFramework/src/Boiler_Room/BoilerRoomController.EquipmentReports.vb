' Builds the report content for boiler room equipment (a blowdown, a deaerator or an economizer)
' by comparing the base boiler room with the proposed one. Each method looks up the equipment by
' the same name in both rooms, works out whether it is connected, computes results for each side
' and wraps the base and proposed results in a line-node structure. When neither room holds the
' name, the method returns at once: the blowdown method returns an empty list and the other two
' return the document unchanged. The deaerator and economizer methods append to the document's
' last section in a fixed order: a title, a connection table, an inputs table, then one or more
' results tables. A side that is absent, or a cell that has no value, is filled with the text
' produced by formatting Decimal.MaxValue to one decimal.
Imports GalviNor.Integration.Framework.BaseFramework.Reporting
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.Boiler_Room.BoilerRoomModule
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer_System
Imports GalviNor.Integration.Framework.Boiler_Room.Blowdown_System
Imports GalviNor.Integration.Framework.Boiler_Room.Feedwater_System
Imports GalviNor.Integration.Framework.Boiler_Room.Flash_Condenser_System
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.LanguageResources
Imports System.Text
Imports MigraDocCore.DocumentObjectModel

Namespace Boiler_Room
    Partial Public Class BoilerRoomController
        Inherits BaseFramework.Controller.AUtilityController
        Implements IHRToBoilerTunnel, IDeaeratorFormController, IEconomizerFormController, IBoilerFormController, IWaterheaterFormController, IFlashCondenserFormController

#Region "Report"

        ''' <summary>
        ''' Create list of line node for reporting
        ''' </summary>
        Private Function BlowdownOutputReport(BlowdownName As String) As List(Of AbstractLineNode)
            '****************************
            'Init Variables
            '****************************
            Dim baseBlowdown As Blowdown_System.Blowdown = Nothing
            ' Either lookup below may yield Nothing, and the rest of the method has to handle each
            ' side on its own.
            Dim proposedBlowdown As Blowdown_System.Blowdown = Nothing

            ' Returned as is, with no rows, when neither room holds the blowdown, so callers must
            ' accept an empty list.
            Dim res As New List(Of AbstractLineNode)
            Dim strActualFlowRate As String = UtilModule.FormatNumber(Decimal.MaxValue, 1)
            Dim strProposedFlowRate As String = UtilModule.FormatNumber(Decimal.MaxValue, 1)

            '****************************
            'Get proce and propose object from name
            '****************************
            baseBlowdown = Me.mobjBoilerRoomProject.BaseBoilerroom.Blowdowns.Find(BlowdownName)
            ' Both lookups use the same name, so the base and proposed blowdowns are paired only
            ' by name.
            proposedBlowdown = Me.mobjBoilerRoomProject.ProposedBoilerroom.Blowdowns.Find(BlowdownName)

            ' Continues when at least one side exists, so one of the two objects passed to the
            ' calculations below may still be Nothing.
            If baseBlowdown Is Nothing And proposedBlowdown Is Nothing Then Return res
            '****************************
            'Check which connection is connected
            '****************************
            Dim listActualUsingFed As List(Of String) = Me.mobjBoilerRoomProject.BaseBoilerroom.BlowdownUsers(BlowdownName)
            ' The user lists are fetched by name even for a side whose blowdown is missing.
            Dim listProposedUsingFed As List(Of String) = Me.mobjBoilerRoomProject.ProposedBoilerroom.BlowdownUsers(BlowdownName)

            ' A blowdown counts as connected when at least one user in that boiler room refers to
            ' it by name. For example, a list with two users gives True and an empty list gives
            ' False.
            Dim blnActualIsConnected As Boolean = listActualUsingFed.Count > 0
            Dim blnProposedIsConnected As Boolean = listProposedUsingFed.Count > 0

            ' The last argument is False for the base room and True for the proposed room. A side
            ' that was not found is passed in as Nothing.
            Dim instBaseResults As structBlowdownActualResults = Me.BlowdownCalculateActualResults(baseBlowdown, blnActualIsConnected, False)
            Dim instProposedResults As structBlowdownActualResults = Me.BlowdownCalculateActualResults(proposedBlowdown, blnProposedIsConnected, True)
            ' Pairs both result sets into the nodes appended below, with each node carrying a base
            ' value and a proposed value. This structure receives the controller itself, while the
            ' deaerator and economizer structures receive only the unit manager.
            Dim instStructLN As New structBlowdownLineNodes(instBaseResults, instProposedResults, Me)
            '****************************
            'Assign values to node
            '****************************
            res.Add(instStructLN.BlowdownFlowRateNode)
            ' The order of these Add calls sets the row order the caller receives, from flow rate
            ' first through final temperature last. Reordering them reorders the report.
            res.Add(instStructLN.EnergyAvailableInFlashSteamNode)
            res.Add(instStructLN.EnergyAvailableInBlowdownWaterNode)
            res.Add(instStructLN.FlashStreamDeaeratorNameNode)
            res.Add(instStructLN.FlashHeatRecoveryNode)
            res.Add(instStructLN.FlashRemainingEnergyNode)
            res.Add(instStructLN.LiquidStreamNode)
            res.Add(instStructLN.LiquidHeatRecoveryNode)
            res.Add(instStructLN.LiquidRemainingenergyNode)
            res.Add(instStructLN.LMTDNode)
            res.Add(instStructLN.BlowdownFinalTemperatureNode)

            Return res
        End Function

#Region "DÉAÉRATEUR"

        ''' <summary>
        ''' Create report for deaerator
        ''' </summary>
        Private Function DeaeratorGenerateReport(ByRef Document As Document, _
                                                 ByVal DeaeratorName As String, _
                                                 ByVal ReportType As enumReportType) As Document
            ' Document is passed ByRef and is also returned. Each ReportUtil builder below
            ' reassigns it, so the caller's variable follows those reassignments.
            Dim p As Paragraph = Nothing
            Dim baseDeaerator As IDeaerator = Nothing
            Dim proposedDeaerator As IDeaerator = Nothing
            ' Base and proposed deaerators are matched by name, and either lookup may return
            ' Nothing.
            baseDeaerator = Me.mobjBoilerRoomProject.BaseBoilerroom.Deaerators.Find(DeaeratorName)
            proposedDeaerator = Me.mobjBoilerRoomProject.ProposedBoilerroom.Deaerators.Find(DeaeratorName)

            ''****************************
            ''Check if object exist in proce or propose
            ''****************************
            If baseDeaerator Is Nothing And proposedDeaerator Is Nothing Then Return Document
            ''****************************
            ''Declaration
            '****************************
            Dim res As List(Of AbstractLineNode)
            ' Section title made of the localized boiler-system and deaerator labels plus the
            ' equipment name, written in the "Equipments" paragraph style.
            Dim strBoilerSystem As String = String.Format("{0} - {1} {2}", ResourcesUtil.GetString(STR_BOILER_SYSTEM), _
                                                                           ResourcesUtil.GetString(STR_DEAERATOR), _
                                                                           DeaeratorName)
            p = Document.LastSection.AddParagraph(strBoilerSystem, "Equipments")
            ' Two line breaks separate the title from the connection table that follows.
            p.AddLineBreak()
            p.AddLineBreak()
            ''****************************
            ''Get data
            '****************************
            Dim listActualUsingFed As List(Of String) = Me.mobjBoilerRoomProject.BaseBoilerroom.DeaeratorUsers(DeaeratorName)
            Dim listProposedUsingFed As List(Of String) = Me.mobjBoilerRoomProject.ProposedBoilerroom.DeaeratorUsers(DeaeratorName)
            ' A side is connected when its room lists at least one user of this deaerator name.
            Dim blnActualIsConnected As Boolean = listActualUsingFed.Count > 0
            Dim blnProposedIsConnected As Boolean = listProposedUsingFed.Count > 0


            ' Results are computed for both sides even if one deaerator is Nothing. False marks
            ' the base room and True marks the proposed room, as in the blowdown report.
            Dim baseResults As structDeaeratorActualResults = Me.DeaeratorCalculateActualResults(baseDeaerator, blnActualIsConnected, False)
            Dim proposeResults As structDeaeratorActualResults = Me.DeaeratorCalculateActualResults(proposedDeaerator, blnProposedIsConnected, True)

            ' Wraps the two result sets into the line nodes used for the heat recovery table at
            ' the end of the method.
            Dim structLN As New structDeaeratorLineNode(baseResults, proposeResults, Me.mobjUnitManager)

            ' Connection subsection: rows are built from the users of this deaerator in both
            ' rooms, under the label from resource 1500.
            p = Document.LastSection.AddParagraph(ResourcesUtil.GetString(STR_CONNECTION), "Equipment sub section")
            p.AddLineBreak()
            Dim listInputLine As New List(Of InputLine)
            listInputLine = InputLine.ConnectionListToStringLineNodes(ResourcesUtil.GetString(1500), listActualUsingFed, listProposedUsingFed)
            ' The builder returns the document, which must be reassigned so later paragraphs land
            ' after this table.
            Document = ReportUtil.BuildTable_BoilerConnection(Document, listInputLine)

            ' Inputs subsection: the branches below fill the rows for temperature, pressure and
            ' feed water.
            p = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1501), "Equipment sub section")
            p.AddLineBreak()
            listInputLine = New List(Of InputLine)
            Dim lNumber As InputLine

            ' Judging by the placeholder positions, each InputLine takes a label, a unit text, a
            ' base value and a proposed value. Exactly one branch runs, depending on which side
            ' exists.
            If baseDeaerator Is Nothing Then ' only proposed
                ' Stays as the placeholder unless the proposed deaerator has a non-empty feed
                ' water name.
                Dim strFeedWatername As String = UtilModule.FormatNumber(Decimal.MaxValue, 1)
                'Proposed temperature
                Dim unitTemperature As AMeasure.Unit = DirectCast(mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DEAERATOR, Deaerator_System.enumDeaerator.OperatingTemperature), AMeasure.Unit)
                ' Temperature is converted to the unit the unit manager assigns to the deaerator
                ' operating temperature and shown with 0 decimals. The base cell holds the
                ' placeholder.
                lNumber = New InputLine(ResourcesUtil.GetString(1502), _
                                              unitTemperature.Symbol, _
                                              UtilModule.FormatNumber(Decimal.MaxValue, 1), _
                                              UtilModule.FormatNumber(proposedDeaerator.Temperature.Value(unitTemperature), 0))
                listInputLine.Add(lNumber)

                'Proposed pression
                Dim unitPression As AMeasure.Unit = DirectCast(mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DEAERATOR, Deaerator_System.enumDeaerator.OperatingPressure), AMeasure.Unit)
                ' The pressure comes from CalculatePression, is converted to the
                ' operating-pressure unit and is shown with 0 decimals in the proposed cell only.
                Dim propressEquipmentPression As New Pressure(proposedDeaerator.CalculatePression().Value(unitPression), DirectCast(unitPression, Pressure.Unit))
                lNumber = New InputLine(ResourcesUtil.GetString(1503), _
                                        unitPression.Symbol, _
                                        UtilModule.FormatNumber(Decimal.MaxValue, 1), _
                                        UtilModule.FormatNumber(propressEquipmentPression.Value(unitPression), 0))
                listInputLine.Add(lNumber)
                ' Feed water
                If Not IsNullOrEmptyString(proposedDeaerator.FeedWaterName) Then strFeedWatername = proposedDeaerator.FeedWaterName
                ' Feed water is a name rather than a measure, so the unit cell also holds the
                ' placeholder.
                lNumber = New InputLine(ResourcesUtil.GetString(1228), _
                                        UtilModule.FormatNumber(Decimal.MaxValue, 1), _
                                        UtilModule.FormatNumber(Decimal.MaxValue, 1), _
                                        strFeedWatername)
                listInputLine.Add(lNumber)
            ElseIf proposedDeaerator Is Nothing Then ' only base
                ' Mirrors the proposed-only branch, with the values placed in the base cell and
                ' the placeholder in the proposed cell.
                Dim strFeedWatername As String = UtilModule.FormatNumber(Decimal.MaxValue, 1)
                'Actual temperature
                Dim unitTemperature As AMeasure.Unit = DirectCast(mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DEAERATOR, Deaerator_System.enumDeaerator.OperatingTemperature), AMeasure.Unit)
                lNumber = New InputLine(ResourcesUtil.GetString(1502), _
                                              unitTemperature.Symbol, _
                                              UtilModule.FormatNumber(baseDeaerator.Temperature.Value(unitTemperature), 0), _
                                              UtilModule.FormatNumber(Decimal.MaxValue, 1))
                listInputLine.Add(lNumber)
                'Actual pression
                Dim unitPression As AMeasure.Unit = DirectCast(mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DEAERATOR, Deaerator_System.enumDeaerator.OperatingPressure), AMeasure.Unit)
                Dim realdeaeratorPression As New Pressure(baseDeaerator.CalculatePression().Value(unitPression), DirectCast(unitPression, Pressure.Unit))
                lNumber = New InputLine(ResourcesUtil.GetString(1503), _
                                        unitPression.Symbol, _
                                        UtilModule.FormatNumber(realdeaeratorPression.Value(unitPression), 0), _
                                        UtilModule.FormatNumber(Decimal.MaxValue, 1))
                listInputLine.Add(lNumber)
                ' Feed water
                If Not IsNullOrEmptyString(baseDeaerator.FeedWaterName) Then strFeedWatername = baseDeaerator.FeedWaterName
                lNumber = New InputLine(ResourcesUtil.GetString(1228), _
                                        UtilModule.FormatNumber(Decimal.MaxValue, 1), _
                                        strFeedWatername, _
                                        UtilModule.FormatNumber(Decimal.MaxValue, 1))
                listInputLine.Add(lNumber)
            Else
                ' Both sides exist, so each keeps its own feed water placeholder and each is
                ' replaced independently.
                Dim strFeedWatername As String = UtilModule.FormatNumber(Decimal.MaxValue, 1)
                Dim strFeedWatername2 As String = UtilModule.FormatNumber(Decimal.MaxValue, 1)
                ' Actual temperature
                Dim unitTemperature As AMeasure.Unit = DirectCast(mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DEAERATOR, Deaerator_System.enumDeaerator.OperatingTemperature), AMeasure.Unit)
                ' The base temperature is converted explicitly, while the proposed temperature is
                ' formatted through UnitUtil from its measure.
                lNumber = New InputLine(ResourcesUtil.GetString(1502), _
                                              unitTemperature.Symbol, _
                                              UtilModule.FormatNumber(baseDeaerator.Temperature.Value(unitTemperature), 0), _
                                              UnitUtil.FormatNumber(proposedDeaerator.Temperature, 0))
                listInputLine.Add(lNumber)
                'Proposed pression
                Dim unitPression As AMeasure.Unit = DirectCast(mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DEAERATOR, Deaerator_System.enumDeaerator.OperatingPressure), AMeasure.Unit)
                ' Both pressures are calculated first, then read in the same operating-pressure
                ' unit when the row is built.
                Dim realBasedeaeratorPression As Pressure = baseDeaerator.CalculatePression()
                Dim realPropressDeaeratorPression As Pressure = proposedDeaerator.CalculatePression()

                lNumber = New InputLine(ResourcesUtil.GetString(1503), _
                                        unitPression.Symbol, _
                                        UtilModule.FormatNumber(realBasedeaeratorPression.Value(unitPression), 0), _
                                        UtilModule.FormatNumber(realPropressDeaeratorPression.Value(unitPression), 0))
                listInputLine.Add(lNumber)
                ' Actual feed water
                If Not IsNullOrEmptyString(baseDeaerator.FeedWaterName) Then strFeedWatername = baseDeaerator.FeedWaterName
                ' proposed feed water
                If Not IsNullOrEmptyString(proposedDeaerator.FeedWaterName) Then strFeedWatername2 = proposedDeaerator.FeedWaterName
                ' The unit cell holds the placeholder, and the base and proposed names fill the
                ' two value cells.
                lNumber = New InputLine(ResourcesUtil.GetString(1228), _
                                         UtilModule.FormatNumber(Decimal.MaxValue, 1), _
                                         strFeedWatername, _
                                         strFeedWatername2)
                listInputLine.Add(lNumber)
            End If

            ' Turns the three input rows into the inputs table, whichever branch built them.
            Document = ReportUtil.BuildTable_Input(Document, listInputLine)


            ' Heat recovery potential subsection with three result rows, in this order: steam
            ' used, inlet temperature and outlet flow.
            p = Document.LastSection.AddParagraph(ResourcesUtil.GetString(STR_HEAT_RECOVERY_POTENTIAL), "Equipment sub section")
            p.AddLineBreak()

            res = New List(Of AbstractLineNode)
            res.Add(structLN.SteamUsed)
            res.Add(structLN.InletTemperature)
            res.Add(structLN.OutletFlow)
            Document = ReportUtil.BuildTable_Results(Document, res)

            Return Document

        End Function

#End Region

#Region "ÉCONOMISEUR-ÉPARGNANT"

        ''' <summary>
        ''' Create report for economizer
        ''' </summary>
        Private Function EconomizerGenerateReport(ByRef Document As Document, _
                                                  ByVal EconomizerName As String, _
                                                  ByVal ReportType As enumReportType) As Document
            ' Follows the same pattern as the deaerator report. ReportType is accepted but not
            ' read here.
            Dim p As Paragraph = Nothing
            Dim baseEconomizer As IEconomizer = Nothing
            Dim proposedEconomizer As IEconomizer = Nothing
            ' Economizers are paired by name across the base and proposed rooms.
            baseEconomizer = Me.mobjBoilerRoomProject.BaseBoilerroom.Economizers.Find(EconomizerName)
            proposedEconomizer = Me.mobjBoilerRoomProject.ProposedBoilerroom.Economizers.Find(EconomizerName)

            ''****************************
            ''Check if object exist in proce or propose
            ''****************************
            If baseEconomizer Is Nothing And proposedEconomizer Is Nothing Then Return Document

            '****************************
            'Declaration
            ''****************************
            Dim res As List(Of AbstractLineNode)
            ' The title uses the condensing economizer label, not a generic economizer label.
            Dim strBOILERSYSTEM As String = String.Format("{0} - {1} {2}", _
                                                                           ResourcesUtil.GetString(STR_BOILER_SYSTEM), _
                                                                           ResourcesUtil.GetString(STR_CONDENSING_ECONOMIZER), _
                                                                           EconomizerName)
            p = Document.LastSection.AddParagraph(strBOILERSYSTEM, "Equipments")
            p.AddLineBreak()
            p.AddLineBreak()
            ''****************************
            ''Get data
            '****************************
            ' from boiler
            Dim listActualUsingFed As List(Of String) = Me.mobjBoilerRoomProject.BaseBoilerroom.BoilerEconomizerUsers(EconomizerName)
            ' Boilers that use this economizer, listed for each room.
            Dim listProposedUsingFed As List(Of String) = Me.mobjBoilerRoomProject.ProposedBoilerroom.BoilerEconomizerUsers(EconomizerName)

            ' from Condending Economizer
            Dim listActualUsingCondensing As List(Of String) = Me.mobjBoilerRoomProject.BaseBoilerroom.CondensingEconomizerUsingEconomizer(EconomizerName)
            ' Condensing economizers that use this economizer. They form a second group in the
            ' connection table.
            Dim listProposedUsingCondensing As List(Of String) = Me.mobjBoilerRoomProject.ProposedBoilerroom.CondensingEconomizerUsingEconomizer(EconomizerName)

            ' A heat recovery stream is fetched only for a side whose economizer exists. Otherwise
            ' it stays Nothing and is passed as Nothing to the calculation.
            Dim streambase As HeatExchange.Stream.HeatRecoveryStream = Nothing
            Dim streamproces As HeatExchange.Stream.HeatRecoveryStream = Nothing
            If Not baseEconomizer Is Nothing Then
                streambase = GetHeatRecoveryStream(baseEconomizer.StreamName, False)
            End If
            If Not proposedEconomizer Is Nothing Then
                streamproces = GetHeatRecoveryStream(proposedEconomizer.StreamName, True)
            End If

            ' Unlike the deaerator, the connection state comes from IsEconomizerLinkedToConnector
            ' rather than from a user count, and it is called even when the economizer is Nothing.
            Dim blnActualIsConnected As Boolean = IsEconomizerLinkedToConnector(baseEconomizer, False)
            Dim blnProposedIsConnected As Boolean = IsEconomizerLinkedToConnector(proposedEconomizer, True)

            ' The calculation takes the side's stream as well as its connection flag. False and
            ' True again mark base and proposed.
            Dim baseResults As structEconomizerActualResults = Me.EconomizerCalculateActualResults(baseEconomizer, streambase, blnActualIsConnected, False)
            Dim proposeResults As structEconomizerActualResults = Me.EconomizerCalculateActualResults(proposedEconomizer, streamproces, blnProposedIsConnected, True)

            Dim structLN As New structEconomizerLineNodes(baseResults, proposeResults, Me.mobjUnitManager)

            p = Document.LastSection.AddParagraph(ResourcesUtil.GetString(STR_CONNECTION), "Equipment sub section")
            p.AddLineBreak()
            Dim listInputLine As New List(Of InputLine)
            ' The boiler rows under resource 1600 come first, then AddRange appends the
            ' condensing-economizer rows under resource 1601, and both groups form one table.
            listInputLine = InputLine.ConnectionListToStringLineNodes(ResourcesUtil.GetString(1600), listActualUsingFed, listProposedUsingFed)
            listInputLine.AddRange(InputLine.ConnectionListToStringLineNodes(ResourcesUtil.GetString(1601), listActualUsingCondensing, listProposedUsingCondensing))
            Document = ReportUtil.BuildTable_BoilerConnection(Document, listInputLine)

            'inputs
            p = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1602), "Equipment sub section")
            p.AddLineBreak()
            listInputLine = New List(Of InputLine)
            ' Stream name
            If baseEconomizer Is Nothing Then
                ' The stream name is shown only in the cell of the side that exists, and the other
                ' value cell holds the placeholder.
                listInputLine.Add(New InputLine(ResourcesUtil.GetString(1324), _
                                                 UtilModule.FormatNumber(Decimal.MaxValue, 1), _
                                                 UtilModule.FormatNumber(Decimal.MaxValue, 1), _
                                                 GalviNor.Util.UtilModule.FormatString(proposedEconomizer.StreamName, "", "---")))
            ElseIf proposedEconomizer Is Nothing Then
                listInputLine.Add(New InputLine(ResourcesUtil.GetString(1324), _
                                                 UtilModule.FormatNumber(Decimal.MaxValue, 1), _
                                                 GalviNor.Util.UtilModule.FormatString(baseEconomizer.StreamName, "", "---"), _
                                                 UtilModule.FormatNumber(Decimal.MaxValue, 1)))
            Else
                listInputLine.Add(New InputLine(ResourcesUtil.GetString(1324), _
                                                 UtilModule.FormatNumber(Decimal.MaxValue, 1), _
                                                 GalviNor.Util.UtilModule.FormatString(baseEconomizer.StreamName, "", "---"), _
                                                 GalviNor.Util.UtilModule.FormatString(proposedEconomizer.StreamName, "", "---")))
            End If
            ' This single input row is rendered with the connection table builder, not
            ' BuildTable_Input as the deaerator does.
            Document = ReportUtil.BuildTable_BoilerConnection(Document, listInputLine)

            'Outputs
            p = Document.LastSection.AddParagraph(ResourcesUtil.GetString(STR_HEAT_RECOVERY_POTENTIAL), "Equipment sub section")
            p.AddLineBreak()

            res = New List(Of AbstractLineNode)
            res.Add(structLN.FluegasInletTemperature)
            res.Add(structLN.FlueGasFlowRate)
            res.Add(structLN.FlueGasWaterDewpoint)
            res.Add(structLN.EnergyAvailableInFluegasAboveDewpoint)
            res.Add(structLN.TotalEnergyAvailableFluegas)
            Document = ReportUtil.BuildTable_Results(Document, res)

            ' A second results table for recovered heat, placed after the potential table.
            p = Document.LastSection.AddParagraph(ResourcesUtil.GetString(STR_HEAT_RECOVERY), "Equipment sub section")
            p.AddLineBreak()
            res = New List(Of AbstractLineNode)
            res.Add(structLN.HeatRecoveredAboveDewpoint)
            res.Add(structLN.HeatRecoveryBelowDewpoint)

            res.Add(structLN.FinalFlueGasTemperature)
            res.Add(structLN.RemainingHeat)
            ' Stream information is the last row of the heat recovery table.
            res.Add(structLN.StreamInfo)
            Document = ReportUtil.BuildTable_Results(Document, res)

            Return Document
        End Function

#End Region

#End Region

    End Class

End Namespace
