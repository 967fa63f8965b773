' Writes one named blowdown heat-recovery unit into a MigraDoc report, setting the base and
' proposed boiler rooms side by side. The function looks the blowdown up by name in both cases and
' computes the result line nodes once. It then appends a heading and a fixed series of
' sub-sections, each a styled paragraph followed by a ReportUtil table built from InputLine rows
' or result nodes. Every row has a base column and a proposed column. Where a case lacks the
' blowdown or a row has no unit, the formatted Decimal.MaxValue marker fills that cell. The
' Document reference is reassigned after each table builder and returned.
Imports GalviNor.Integration.Framework.BaseFramework.Reporting
Imports GalviNor.Integration.Framework.BaseFramework.Reporting.ReportUtil
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports MigraDocCore.DocumentObjectModel
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl.AbstractLineNode
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Units
Imports GalviNor.Util.UtilModule

Namespace Boiler_Room
    Partial Public Class BoilerRoomController
        Inherits BaseFramework.Controller.AUtilityController
        Implements IHRToBoilerTunnel, IDeaeratorFormController, IEconomizerFormController, IBoilerFormController, IWaterheaterFormController, IFlashCondenserFormController

        ''' <summary>
        ''' Returns the document untouched when neither case has a blowdown called BlowdownName.
        ''' Otherwise it appends, in order: heading, connection, blowdown information, flash
        ''' recovery, liquid recovery, recovery potential and heat recovery results. Document is
        ''' ByRef and is reassigned by every table builder, so the caller's variable also ends up
        ''' pointing at the returned document.
        ''' </summary>
        Private Function BlowdownGenerateReport(ByRef Document As Document, BlowdownName As String, ReportType As enumReportType) As Document

            'blowdown heat recovery section
            Dim BlowdownEquipementPara As Paragraph = Nothing
            Dim baseBlowdown As Blowdown_System.Blowdown = Nothing
            Dim proposedBlowdown As Blowdown_System.Blowdown = Nothing


            Dim BlowdownLineNodes As List(Of BaseFramework.CustomControl.AbstractLineNode)
            Dim listInputs As List(Of InputLine)
            Dim LineInput As InputLine

            ' These start as the absence marker and are overwritten later, in the liquid heat
            ' recovery section, with the yes/no answer for liquid energy recovery of each case.
            Dim baseBlowdownIsInsulated As String = FormatNumber(Decimal.MaxValue)
            Dim propBlowdownIsInsulated As String = FormatNumber(Decimal.MaxValue)

            ' Either lookup may come back Nothing, because a blowdown can exist in only one of the
            ' two cases. Every later branch tests both references before dereferencing one.
            baseBlowdown = mobjBoilerRoomProject.BaseBoilerroom.Blowdowns.Find(BlowdownName)
            proposedBlowdown = mobjBoilerRoomProject.ProposedBoilerroom.Blowdowns.Find(BlowdownName)

            ' Past this test at least one blowdown exists. The single-case branches below rely on
            ' that when they dereference the other reference without checking it.
            If baseBlowdown Is Nothing And proposedBlowdown Is Nothing Then
                ' no blowdown in either case
            Else


                'Add Equipement name heading
                Dim strHeading As String = String.Format("{0} - {1} {2}", GetString(STR_BOILER_SYSTEM), GetString(STR_BLOWDOWN_RECOVERY), BlowdownName)

                ' The heading combines two localized labels with the blowdown name and uses the
                ' "Equipments" paragraph style. The two line breaks separate it from the first
                ' sub-section.
                BlowdownEquipementPara = Document.LastSection.AddParagraph(strHeading, "Equipments")
                BlowdownEquipementPara.AddLineBreak()
                BlowdownEquipementPara.AddLineBreak()


                'connection Water Line report
                Dim baseBlowdownUsers As List(Of String) = mobjBoilerRoomProject.BaseBoilerroom.BlowdownUsers(BlowdownName)
                Dim proposedBlowdownUsers As List(Of String) = mobjBoilerRoomProject.ProposedBoilerroom.BlowdownUsers(BlowdownName)

                ' A case counts as having a user only when its user list is non-empty. The flag
                ' feeds the result calculation rather than the connection table.
                Dim baseHasUser As Boolean = (baseBlowdownUsers.Count > 0)
                Dim proposedHasUser As Boolean = (proposedBlowdownUsers.Count > 0)

                ' Results are computed once, before any table is written, and are reused by both
                ' results tables at the end. The base case passes False and the proposed case
                ' passes True, and the blowdown passed in may be Nothing when that case lacks it.
                Dim baseCalculatedResult As structBlowdownActualResults = BlowdownCalculateActualResults(baseBlowdown, baseHasUser, False)
                Dim propCalculatedresult As structBlowdownActualResults = BlowdownCalculateActualResults(proposedBlowdown, proposedHasUser, True)

                ' The node bundle wraps both calculated results together with this controller. Its
                ' properties become the rows of the two results tables, so it must be built before
                ' those sections.
                Dim blowdownResultNodes As structBlowdownLineNodes = New structBlowdownLineNodes(baseCalculatedResult, propCalculatedresult, Me)

                'Connection
                'This section is from HX but very similare

                BlowdownEquipementPara = Document.LastSection.AddParagraph(GetString(STR_CONNECTION), "Equipment sub section")
                BlowdownEquipementPara.AddLineBreak()

                listInputs = New List(Of InputLine)
                ' The connection rows come from the base and proposed user lists of this blowdown,
                ' under the label resource 1301.
                listInputs = InputLine.ConnectionListToStringLineNodes(GetString(1301), baseBlowdownUsers, proposedBlowdownUsers)
                ' The connection table builder is reused below for the flash and liquid sections,
                ' while the blowdown information section uses BuildTable_Input.
                Document = ReportUtil.BuildTable_BoilerConnection(Document, listInputs)

                'blowdown information

                BlowdownEquipementPara = Document.LastSection.AddParagraph(GetString(STR_BLOWDOWN_INFORMATION), "Equipment sub section")
                BlowdownEquipementPara.AddLineBreak()

                listInputs = New List(Of InputLine)

                Dim baseIsInsulated As String
                ' A missing blowdown gets the absence marker instead of Yes/No, so that column
                ' stays blank-coded rather than claiming the pipe is uninsulated.
                If baseBlowdown IsNot Nothing Then
                    If baseBlowdown.IsInsulated Then
                        baseIsInsulated = GetString(STR_YES)
                    Else : baseIsInsulated = GetString(STR_NO)
                    End If
                Else : baseIsInsulated = FormatNumber(Decimal.MaxValue)
                End If

                Dim propIsInsulated As String
                If proposedBlowdown IsNot Nothing Then
                    If proposedBlowdown.IsInsulated Then
                        propIsInsulated = GetString(STR_YES)
                    Else : propIsInsulated = GetString(STR_NO)
                    End If
                Else : propIsInsulated = FormatNumber(Decimal.MaxValue)
                End If

                ' The unit column holds the marker because a yes/no answer has no unit.
                LineInput = New InputLine(GetString(STR_PIPE_INSULATED), FormatNumber(Decimal.MaxValue), baseIsInsulated, propIsInsulated)
                listInputs.Add(LineInput)

                ' ThisUnit is reassigned before each row. Each value is converted with
                ' Value(ThisUnit), so the number and the unit symbol in that row always match.
                Dim ThisUnit As AMeasure.Unit = Nothing
                ' Only the proposed blowdown exists here. That case always gets the
                ' temperature-before-heat-recovery row. The inlet temperature and flow rate rows
                ' are added only when its pipe is uninsulated.
                If baseBlowdown Is Nothing Then
                    If proposedBlowdown.IsInsulated = False Then
                        ' Unit index 1 is paired with the initial temperature row, index 0 with
                        ' temperature before heat recovery, and index 2 with flow rate, throughout
                        ' this section.
                        ThisUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BLOWDOWN, 1)
                        ' The inlet temperature and the flow are asked of the proposed boiler room
                        ' for this blowdown. The temperature before heat recovery is read from the
                        ' blowdown object itself.
                        LineInput = New InputLine(GetString(STR_INIT_TEMP), ThisUnit.Symbol,
                                FormatNumber(Decimal.MaxValue),
                                FormatNumber(mobjBoilerRoomProject.ProposedBoilerroom.BlowdownTemperatureIn(proposedBlowdown).Value(ThisUnit)))
                        listInputs.Add(LineInput)

                        ThisUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BLOWDOWN, 0)
                        LineInput = New InputLine(GetString(STR_TEMP_BEFORE_HEAT_RECOVERY), ThisUnit.Symbol,
                                FormatNumber(Decimal.MaxValue),
                                FormatNumber(proposedBlowdown.TemperatureBeforeHeatRecovery.Value(ThisUnit)))
                        listInputs.Add(LineInput)

                        ThisUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BLOWDOWN, 2)
                        LineInput = New InputLine(GetString(STR_FLOW_RATE), ThisUnit.Symbol,
                                FormatNumber(Decimal.MaxValue),
                                FormatNumber(mobjBoilerRoomProject.ProposedBoilerroom.BlowdownFlow(proposedBlowdown).Value(ThisUnit)))
                        listInputs.Add(LineInput)
                    Else
                        'only temperature before heat recovery

                        ThisUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BLOWDOWN, 0)
                        LineInput = New InputLine(GetString(STR_TEMP_BEFORE_HEAT_RECOVERY), ThisUnit.Symbol,
                                FormatNumber(Decimal.MaxValue),
                                FormatNumber(proposedBlowdown.TemperatureBeforeHeatRecovery.Value(ThisUnit)))
                        listInputs.Add(LineInput)
                    End If
                ElseIf proposedBlowdown Is Nothing Then
                    If baseBlowdown.IsInsulated = False Then
                        ThisUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BLOWDOWN, 1)
                        LineInput = New InputLine(GetString(STR_INIT_TEMP), ThisUnit.Symbol,
                                FormatNumber(mobjBoilerRoomProject.BaseBoilerroom.BlowdownTemperatureIn(baseBlowdown).Value(ThisUnit)),
                                FormatNumber(Decimal.MaxValue))
                        listInputs.Add(LineInput)

                        ThisUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BLOWDOWN, 0)
                        LineInput = New InputLine(GetString(STR_TEMP_BEFORE_HEAT_RECOVERY), ThisUnit.Symbol,
                                FormatNumber(baseBlowdown.TemperatureBeforeHeatRecovery.Value(ThisUnit)),
                                FormatNumber(Decimal.MaxValue))
                        listInputs.Add(LineInput)

                        ThisUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BLOWDOWN, 2)
                        LineInput = New InputLine(GetString(STR_FLOW_RATE), ThisUnit.Symbol,
                                FormatNumber(mobjBoilerRoomProject.BaseBoilerroom.BlowdownFlow(baseBlowdown).Value(ThisUnit)),
                                FormatNumber(Decimal.MaxValue))
                        listInputs.Add(LineInput)
                    Else
                        'only temperature before heat recovery

                        ThisUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BLOWDOWN, 0)
                        LineInput = New InputLine(GetString(STR_TEMP_BEFORE_HEAT_RECOVERY), ThisUnit.Symbol,
                                FormatNumber(baseBlowdown.TemperatureBeforeHeatRecovery.Value(ThisUnit)),
                                FormatNumber(Decimal.MaxValue))
                        listInputs.Add(LineInput)
                    End If
                Else
                    ' Both cases exist here. The three-row form is used only when both pipes are
                    ' uninsulated. For example, base uninsulated and proposed insulated yields
                    ' just the temperature-before-heat-recovery row, so the base inlet temperature
                    ' and flow are not shown.
                    If baseBlowdown.IsInsulated = False And proposedBlowdown.IsInsulated = False Then
                        ThisUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BLOWDOWN, 1)
                        LineInput = New InputLine(GetString(STR_INIT_TEMP), ThisUnit.Symbol,
                                FormatNumber(mobjBoilerRoomProject.BaseBoilerroom.BlowdownTemperatureIn(baseBlowdown).Value(ThisUnit)),
                                FormatNumber(mobjBoilerRoomProject.ProposedBoilerroom.BlowdownTemperatureIn(proposedBlowdown).Value(ThisUnit)))
                        listInputs.Add(LineInput)

                        ThisUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BLOWDOWN, 0)
                        LineInput = New InputLine(GetString(STR_TEMP_BEFORE_HEAT_RECOVERY), ThisUnit.Symbol,
                                FormatNumber(baseBlowdown.TemperatureBeforeHeatRecovery.Value(ThisUnit)),
                                FormatNumber(proposedBlowdown.TemperatureBeforeHeatRecovery.Value(ThisUnit)))
                        listInputs.Add(LineInput)

                        ThisUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BLOWDOWN, 2)
                        LineInput = New InputLine(GetString(STR_FLOW_RATE), ThisUnit.Symbol,
                                FormatNumber(mobjBoilerRoomProject.BaseBoilerroom.BlowdownFlow(baseBlowdown).Value(ThisUnit)),
                                FormatNumber(mobjBoilerRoomProject.ProposedBoilerroom.BlowdownFlow(proposedBlowdown).Value(ThisUnit)))
                        listInputs.Add(LineInput)
                    Else
                        'only temperature before heat recovery

                        ThisUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BLOWDOWN, 0)
                        ' When either case is insulated, the single shared row still shows both
                        ' cases' temperatures before heat recovery, in the same unit-0 conversion.
                        LineInput = New InputLine(GetString(STR_TEMP_BEFORE_HEAT_RECOVERY), ThisUnit.Symbol,
                                FormatNumber(baseBlowdown.TemperatureBeforeHeatRecovery.Value(ThisUnit)),
                                FormatNumber(proposedBlowdown.TemperatureBeforeHeatRecovery.Value(ThisUnit)))
                        listInputs.Add(LineInput)

                    End If
                End If

                ' The blowdown information rows go through BuildTable_Input, unlike the other
                ' InputLine sections, which use the connection table builder.
                Document = ReportUtil.BuildTable_Input(Document, listInputs)


                '
                'Flashed Blowdown Recovery
                '


                BlowdownEquipementPara = Document.LastSection.AddParagraph(GetString(STR_FLASH_HEAT_RECOVERY), "Equipment sub section")
                BlowdownEquipementPara.AddLineBreak()

                listInputs = New List(Of InputLine)

                ' Each cell stays the marker unless its case has a blowdown, in which case the
                ' flash utilisation is turned into display text.
                Dim baseFlashUtilisation As String = FormatNumber(Decimal.MaxValue)
                Dim propFlashUtilisation As String = FormatNumber(Decimal.MaxValue)
                If baseBlowdown IsNot Nothing Then baseFlashUtilisation = Boilerroom_System.BoilerRoomStringFunctions.FlashUtilisationToString(baseBlowdown.FlashUtilisation)
                If proposedBlowdown IsNot Nothing Then propFlashUtilisation = Boilerroom_System.BoilerRoomStringFunctions.FlashUtilisationToString(proposedBlowdown.FlashUtilisation)

                ' This row always appears, even for a case without a blowdown. Only the value
                ' cells differ.
                LineInput = New InputLine(GetString(STR_FLASH_STEAM_HEAT_RECOVERY), FormatNumber(Decimal.MaxValue), baseFlashUtilisation, propFlashUtilisation)
                listInputs.Add(LineInput)

                'display the use of the flashed blowdown water along with it's unit
                If baseBlowdown Is Nothing Then

                    ' Proposed-only case. OtherHeatRecovery adds the flash stream name row, and
                    ' SentToDeaerator adds the resource 1227 row showing UsedBy. Any other
                    ' utilisation adds no second row.
                    If proposedBlowdown.FlashUtilisation = Boilerroom_System.enumFlashUtilisation.OtherHeatRecovery Then
                        LineInput = New InputLine(GetString(STR_STREAM_NAME_FLASH_STEAM),
                                FormatNumber(Decimal.MaxValue),
                                FormatNumber(Decimal.MaxValue),
                                FormatString(proposedBlowdown.BlowdownFlash.StreamName))
                        listInputs.Add(LineInput)
                    ElseIf proposedBlowdown.FlashUtilisation = Boilerroom_System.enumFlashUtilisation.SentToDeaerator Then
                        ' The deaerator-style row shows the UsedBy text of the blowdown, not a
                        ' stream name.
                        LineInput = New InputLine(GetString(1227),
                                FormatNumber(Decimal.MaxValue),
                                FormatNumber(Decimal.MaxValue),
                                FormatString(proposedBlowdown.UsedBy))
                        listInputs.Add(LineInput)
                    End If

                Else
                    ' Base-only case, mirroring the proposed-only branch with the base column
                    ' filled.
                    If proposedBlowdown Is Nothing Then
                        'BaseCase
                        If baseBlowdown.FlashUtilisation = Boilerroom_System.enumFlashUtilisation.OtherHeatRecovery Then
                            LineInput = New InputLine(GetString(STR_STREAM_NAME_FLASH_STEAM),
                                    FormatNumber(Decimal.MaxValue),
                                    FormatString(baseBlowdown.BlowdownFlash.StreamName),
                                    FormatNumber(Decimal.MaxValue))
                            listInputs.Add(LineInput)
                        ElseIf baseBlowdown.FlashUtilisation = Boilerroom_System.enumFlashUtilisation.SentToDeaerator Then
                            LineInput = New InputLine(GetString(1227),
                                    FormatNumber(Decimal.MaxValue),
                                    FormatString(baseBlowdown.UsedBy),
                                    FormatNumber(Decimal.MaxValue))
                            listInputs.Add(LineInput)
                        End If
                    Else
                        ' Both cases exist. When both share a utilisation, one row carries both
                        ' values. When they differ, each case gets its own row with the other
                        ' column set to the marker.
                        If baseBlowdown.FlashUtilisation = Boilerroom_System.enumFlashUtilisation.OtherHeatRecovery Then
                            If proposedBlowdown.FlashUtilisation = Boilerroom_System.enumFlashUtilisation.OtherHeatRecovery Then
                                LineInput = New InputLine(GetString(STR_STREAM_NAME_FLASH_STEAM),
                                        FormatNumber(Decimal.MaxValue),
                                        FormatString(baseBlowdown.BlowdownFlash.StreamName),
                                        FormatString(proposedBlowdown.BlowdownFlash.StreamName))
                                listInputs.Add(LineInput)
                            ElseIf proposedBlowdown.FlashUtilisation = Boilerroom_System.enumFlashUtilisation.SentToDeaerator Then
                                ' Example: base OtherHeatRecovery and proposed SentToDeaerator
                                ' gives a 1227 row with only the proposed UsedBy, then a stream
                                ' row with only the base stream name.
                                LineInput = New InputLine(GetString(1227),
                                        FormatNumber(Decimal.MaxValue),
                                        FormatNumber(Decimal.MaxValue),
                                        FormatString(proposedBlowdown.UsedBy))
                                listInputs.Add(LineInput)
                                LineInput = New InputLine(GetString(STR_STREAM_NAME_FLASH_STEAM),
                                        FormatNumber(Decimal.MaxValue),
                                        FormatString(baseBlowdown.BlowdownFlash.StreamName),
                                        FormatNumber(Decimal.MaxValue))
                                listInputs.Add(LineInput)
                            Else
                                ' The proposed utilisation is neither recognised value, so only
                                ' the base stream row is shown.
                                LineInput = New InputLine(GetString(STR_STREAM_NAME_FLASH_STEAM),
                                        FormatNumber(Decimal.MaxValue),
                                        FormatString(baseBlowdown.BlowdownFlash.StreamName),
                                        FormatNumber(Decimal.MaxValue))
                                listInputs.Add(LineInput)
                            End If
                        ElseIf baseBlowdown.FlashUtilisation = Boilerroom_System.enumFlashUtilisation.SentToDeaerator Then
                            ' Base sent to the deaerator. A matching proposed case shares one 1227
                            ' row, and an OtherHeatRecovery proposal adds a separate stream row
                            ' after the base's 1227 row.
                            If proposedBlowdown.FlashUtilisation = Boilerroom_System.enumFlashUtilisation.SentToDeaerator Then
                                LineInput = New InputLine(GetString(1227),
                                        FormatNumber(Decimal.MaxValue),
                                        FormatString(baseBlowdown.UsedBy),
                                        FormatString(proposedBlowdown.UsedBy))
                                listInputs.Add(LineInput)
                            ElseIf proposedBlowdown.FlashUtilisation = Boilerroom_System.enumFlashUtilisation.OtherHeatRecovery Then
                                LineInput = New InputLine(GetString(1227),
                                        FormatNumber(Decimal.MaxValue),
                                        FormatString(baseBlowdown.UsedBy),
                                        FormatNumber(Decimal.MaxValue))
                                listInputs.Add(LineInput)
                                LineInput = New InputLine(GetString(STR_STREAM_NAME_FLASH_STEAM),
                                        FormatNumber(Decimal.MaxValue),
                                        FormatNumber(Decimal.MaxValue),
                                        FormatString(proposedBlowdown.BlowdownFlash.StreamName))
                                listInputs.Add(LineInput)

                            Else
                                ' The proposed utilisation is neither recognised value, so only
                                ' the base UsedBy row appears.
                                LineInput = New InputLine(GetString(1227),
                                        FormatNumber(Decimal.MaxValue),
                                        FormatString(baseBlowdown.UsedBy),
                                        FormatNumber(Decimal.MaxValue))
                                listInputs.Add(LineInput)

                            End If
                        Else
                            ' The base utilisation is neither recognised value, so only the
                            ' proposed side can contribute a second row, exactly as in the
                            ' proposed-only case.
                            If proposedBlowdown.FlashUtilisation = Boilerroom_System.enumFlashUtilisation.OtherHeatRecovery Then
                                LineInput = New InputLine(GetString(STR_STREAM_NAME_FLASH_STEAM),
                                        FormatNumber(Decimal.MaxValue),
                                        FormatNumber(Decimal.MaxValue),
                                        FormatString(proposedBlowdown.BlowdownFlash.StreamName))
                                listInputs.Add(LineInput)
                            ElseIf proposedBlowdown.FlashUtilisation = Boilerroom_System.enumFlashUtilisation.SentToDeaerator Then
                                LineInput = New InputLine(GetString(1227),
                                        FormatNumber(Decimal.MaxValue),
                                        FormatNumber(Decimal.MaxValue),
                                        FormatString(proposedBlowdown.UsedBy))
                                listInputs.Add(LineInput)
                            End If
                        End If
                    End If
                End If

                ' The flash rows reuse the connection table layout.
                Document = ReportUtil.BuildTable_BoilerConnection(Document, listInputs)

                '
                'Blowdown Heat recovery
                '

                BlowdownEquipementPara = Document.LastSection.AddParagraph(GetString(STR_LIQUID_HEAT_RECOVERY), "Equipment sub section")
                BlowdownEquipementPara.AddLineBreak()

                listInputs = New List(Of InputLine)


                ' The variable named as an insulation flag holds, here, whether liquid energy is
                ' recovered in the base case. A missing blowdown keeps the marker.
                If baseBlowdown IsNot Nothing Then
                    If baseBlowdown.IsLiquidEnergyRecovered Then
                        baseBlowdownIsInsulated = GetString(STR_YES)
                    Else : baseBlowdownIsInsulated = GetString(STR_NO)
                    End If
                Else : baseBlowdownIsInsulated = FormatNumber(Decimal.MaxValue)
                End If


                If proposedBlowdown IsNot Nothing Then
                    If proposedBlowdown.IsLiquidEnergyRecovered Then
                        propBlowdownIsInsulated = GetString(STR_YES)
                    Else : propBlowdownIsInsulated = GetString(STR_NO)
                    End If
                Else : propBlowdownIsInsulated = FormatNumber(Decimal.MaxValue)
                End If

                ' Label resource 1313 heads the liquid recovery yes/no row, with no unit.
                LineInput = New InputLine(GetString(1313), FormatNumber(Decimal.MaxValue), baseBlowdownIsInsulated, propBlowdownIsInsulated)
                listInputs.Add(LineInput)

                ' Stream names default to the marker, so a case without a blowdown stays
                ' distinguishable from one with a stream name.
                Dim baseLiquidstream As String = FormatNumber(Decimal.MaxValue)
                Dim propLiquidStream As String = FormatNumber(Decimal.MaxValue)
                If baseBlowdown IsNot Nothing Then baseLiquidstream = FormatString(baseBlowdown.BlowdownLiquid.StreamName)
                If proposedBlowdown IsNot Nothing Then propLiquidStream = FormatString(proposedBlowdown.BlowdownLiquid.StreamName)

                ' The liquid stream row is added only if at least one column differs from the
                ' marker. When both hold it, the row is skipped rather than printed empty.
                If Not baseLiquidstream = FormatNumber(Decimal.MaxValue) Or Not propLiquidStream = FormatNumber(Decimal.MaxValue) Then
                    LineInput = New InputLine(GetString(1314), FormatNumber(Decimal.MaxValue), FormatString(baseLiquidstream), FormatString(propLiquidStream))
                    listInputs.Add(LineInput)
                End If

                Document = ReportUtil.BuildTable_BoilerConnection(Document, listInputs)


                '
                'Heat recovery Results
                '

                BlowdownEquipementPara = Document.LastSection.AddParagraph(GetString(STR_HEAT_RECOVERY_POTENTIAL), "Equipment sub section")
                BlowdownEquipementPara.AddLineBreak()

                ' A fresh list is used per results table. The row order here fixes the row order
                ' in the report: flow rate, flash steam energy, then blowdown water energy.
                BlowdownLineNodes = New List(Of BaseFramework.CustomControl.AbstractLineNode)

                BlowdownLineNodes.Add(blowdownResultNodes.BlowdownFlowRateNode)
                BlowdownLineNodes.Add(blowdownResultNodes.EnergyAvailableInFlashSteamNode)
                BlowdownLineNodes.Add(blowdownResultNodes.EnergyAvailableInBlowdownWaterNode)

                ' Both results sections go through BuildTable_Results, which takes line nodes from
                ' the precomputed bundle instead of InputLine rows.
                Document = ReportUtil.BuildTable_Results(Document, BlowdownLineNodes)

                '
                'New report with the results
                '

                BlowdownEquipementPara = Document.LastSection.AddParagraph(GetString(STR_HEAT_RECOVERY), "Equipment sub section")
                BlowdownEquipementPara.AddLineBreak()

                ' The second results table lists flash recovery first, then liquid recovery, then
                ' the LMTD and the final blowdown temperature, all taken from the same node bundle
                ' built near the top.
                BlowdownLineNodes = New List(Of BaseFramework.CustomControl.AbstractLineNode)

                BlowdownLineNodes.Add(blowdownResultNodes.FlashStreamDeaeratorNameNode)
                BlowdownLineNodes.Add(blowdownResultNodes.FlashHeatRecoveryNode)
                BlowdownLineNodes.Add(blowdownResultNodes.FlashRemainingEnergyNode)
                BlowdownLineNodes.Add(blowdownResultNodes.LiquidStreamNode)
                BlowdownLineNodes.Add(blowdownResultNodes.LiquidHeatRecoveryNode)
                BlowdownLineNodes.Add(blowdownResultNodes.LiquidRemainingenergyNode)
                BlowdownLineNodes.Add(blowdownResultNodes.LMTDNode)
                BlowdownLineNodes.Add(blowdownResultNodes.BlowdownFinalTemperatureNode)

                Document = ReportUtil.BuildTable_Results(Document, BlowdownLineNodes)

            End If
            ' When both lookups failed, this returns the document as received, with no heading or
            ' tables added.
            Return Document

        End Function
    End Class
End Namespace
