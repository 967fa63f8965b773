' Builds the walls-losses part of a furnace comparison report, with base and proposed values in
' side-by-side columns. One shared method chooses which scenario to show from whether each is
' present and has walls. It collects one input line per quantity and hands the list to a table
' builder that returns the updated document. Measure-backed quantities are converted to the unit
' manager's unit before formatting, while emissivity and the convection coefficient are formatted
' as plain numbers. When neither scenario has walls, no heading and no table are written.
Imports GAMS
Imports GalviNor.Util
Imports GalviNor.Units
Imports GalviNor.Util.Collections
Imports GalviNor.Combustion.Data
Imports GalviNor.Combustion.Calculations

Imports GalviNor.CustomControls
Imports System.Text
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery.Tunnel

Imports MigraDocCore.DocumentObjectModel

Imports MigraDocCore.DocumentObjectModel.Tables

Imports WF = System.Windows.Forms

Namespace ThermalEquipment
    Partial Public Class ThermalEquipmentController
        Inherits AComplexUtilityController
        Implements IHRToFurnaceTunnel


#Region "Reporting"

        ''' <summary>
        ''' Document is passed ByRef because the table builder at the end returns a document, and
        ''' that result must replace the caller's reference. The two results structs supply the
        ''' computed radiation losses, while the furnace objects supply the wall inputs. Each branch
        ''' below adds the same six rows in the same order, so the table layout stays stable
        ''' whichever scenario is shown.
        ''' </summary>
        Private Shared Sub GenerateWallsLossesReport(ByRef Document As Document, ByVal Base As Direct_Furnace.IDirectFurnace, ByVal Proposed As Direct_Furnace.IDirectFurnace, ByVal BaseResults As Direct_Furnace.structDirectFurnaceLossesResults, ByVal ProposedResults As Direct_Furnace.structDirectFurnaceLossesResults, ByVal UnitManager As AUnitManager)

            ' Leaves only when both scenarios are missing; a single missing scenario is handled
            ' below by leaving its column empty.
            If Base Is Nothing And Proposed Is Nothing Then Exit Sub
            ' Every branch resolves display units through UnitManager, so no row can be built
            ' without it.
            If UnitManager Is Nothing Then Exit Sub

            ' Each measure row sets unit first and then uses it for both the symbol column and the
            ' converted value, so the label and the number always match.
            Dim unit As AMeasure.Unit = Nothing
            Dim Inline As Reporting.InputLine
            Dim objParagraph As Paragraph = Nothing
            Dim list As New List(Of Reporting.InputLine)
            ' Fills the value column of a scenario that is absent or has no walls. It also fills
            ' the unit column of the dimensionless emissivity row.
            Dim emptyvalue As String = ""

            ' Only the proposed column is filled here. If Proposed has no walls, nothing is added
            ' and the method ends without writing anything.
            If Base Is Nothing Then '============================ Base empty=========================================================================
                If Proposed.HasWalls Then
                    ' The sub-section heading is added inside each branch rather than before the
                    ' If, so a heading is written only when rows follow it.
                    objParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(10006), "Equipment sub section")

                    objParagraph.AddLineBreak()
                    ' InputLine takes label, unit symbol, base value and proposed value in that
                    ' order, which is why the base slot gets emptyvalue in this branch. Surfaces
                    ' use 2 decimals, temperatures 0 and losses 1.
                    unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.WallsCoveringSurface) : Inline = New Reporting.InputLine(ResourcesUtil.GetString(10130), unit.Symbol, emptyvalue, UtilModule.FormatNumber(DirectCast(Proposed.WallsCoveringSurface, AMeasure).Value(unit), 2)) : list.Add(Inline) 'Walls covering surface ()
                    unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.WallsAverageTemperatureSurface) : Inline = New Reporting.InputLine(ResourcesUtil.GetString(10131), unit.Symbol, emptyvalue, UtilModule.FormatNumber(DirectCast(Proposed.WallsAverageTemperatureSurface, AMeasure).Value(unit), 0)) : list.Add(Inline) 'Walls average temperature surface ($)
                    unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.WallsAmbientTemperature) : Inline = New Reporting.InputLine(ResourcesUtil.GetString(10132), unit.Symbol, emptyvalue, UtilModule.FormatNumber(DirectCast(Proposed.WallsAmbientTemperature, AMeasure).Value(unit), 0)) : list.Add(Inline) 'Walls ambient temperature ($)
                    ' Emissivity has no unit, so both the unit column and the base column are
                    ' empty.
                    Inline = New Reporting.InputLine(ResourcesUtil.GetString(10800), emptyvalue, emptyvalue, UtilModule.FormatNumber(Proposed.WallsEmissivity, 2)) : list.Add(Inline) 'Walls emissivity ($)

                    ' The unit label is a fixed string, and the coefficient is formatted as stored
                    ' without going through UnitManager. Its shown unit therefore does not follow
                    ' the chosen unit system.
                    Inline = New Reporting.InputLine(ResourcesUtil.GetString(10801), "W/K m²", emptyvalue, UtilModule.FormatNumber(Proposed.WallsConvectionCoefficient, 2)) : list.Add(Inline) 'Walls convective heat transfer coefficient ($)

                    ' The label is looked up by a text key rather than a numeric id. The value
                    ' comes from ProposedResults, the computed losses passed in, not from the
                    ' furnace object.
                    unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.TotalRadiationLosses) : Inline = New Reporting.InputLine(ResourcesUtil.GetString("Chaleur perdue par les parois du four"), unit.Symbol, emptyvalue, UtilModule.FormatNumber(DirectCast(ProposedResults.TotalRadiationLosses, AMeasure).Value(unit), 1)) : list.Add(Inline) 'Heat total losses radiation ($)


                End If
            ElseIf Proposed Is Nothing Then '================================== Proposed empty ====================================================
                ' This mirrors the base-empty branch: only the base column is filled, and
                ' Proposed's slot gets emptyvalue in every row.
                If Base.HasWalls Then
                    objParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(10006), "Equipment sub section")

                    objParagraph.AddLineBreak()


                    ' The converted value sits in the third argument here, so it lands in the base
                    ' column.
                    unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.WallsCoveringSurface) : Inline = New Reporting.InputLine(ResourcesUtil.GetString(10130), unit.Symbol, UtilModule.FormatNumber(DirectCast(Base.WallsCoveringSurface, AMeasure).Value(unit), 2), emptyvalue) : list.Add(Inline) 'Walls covering surface ()
                    unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.WallsAverageTemperatureSurface) : Inline = New Reporting.InputLine(ResourcesUtil.GetString(10131), unit.Symbol, UtilModule.FormatNumber(DirectCast(Base.WallsAverageTemperatureSurface, AMeasure).Value(unit), 0), emptyvalue) : list.Add(Inline) 'Walls average temperature surface ($)
                    unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.WallsAmbientTemperature) : Inline = New Reporting.InputLine(ResourcesUtil.GetString(10132), unit.Symbol, UtilModule.FormatNumber(DirectCast(Base.WallsAmbientTemperature, AMeasure).Value(unit), 0), emptyvalue) : list.Add(Inline) 'Walls ambient temperature ($)
                    Inline = New Reporting.InputLine(ResourcesUtil.GetString(10800), emptyvalue, UtilModule.FormatNumber(Base.WallsEmissivity, 2), emptyvalue) : list.Add(Inline) 'Walls emissivity ($)

                    Inline = New Reporting.InputLine(ResourcesUtil.GetString(10801), "W/K m²", UtilModule.FormatNumber(Base.WallsConvectionCoefficient, 2), emptyvalue) : list.Add(Inline) 'Walls convective heat transfer coefficient ($)

                    ' The losses come from BaseResults, keeping the computed figure tied to the
                    ' base scenario.
                    unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.TotalRadiationLosses) : Inline = New Reporting.InputLine(ResourcesUtil.GetString("Chaleur perdue par les parois du four"), unit.Symbol, UtilModule.FormatNumber(DirectCast(BaseResults.TotalRadiationLosses, AMeasure).Value(unit), 1), emptyvalue) : list.Add(Inline) 'Heat total losses radiation ($)


                End If
            Else
                ' With both scenarios present there are three cases, and the case where neither
                ' has walls matches no branch. For example, if Base.HasWalls is False and
                ' Proposed.HasWalls is True, this branch runs and the base column stays empty. If
                ' both are False, the list stays empty and nothing is written.
                If Not Base.HasWalls And Proposed.HasWalls Then '============================= Base don't have walls => Proposed only data ================================
                    objParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(10006), "Equipment sub section")

                    objParagraph.AddLineBreak()


                    ' These are the same rows as the base-empty branch, because a base without
                    ' walls has nothing to compare.
                    unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.WallsCoveringSurface) : Inline = New Reporting.InputLine(ResourcesUtil.GetString(10130), unit.Symbol, emptyvalue, UtilModule.FormatNumber(DirectCast(Proposed.WallsCoveringSurface, AMeasure).Value(unit), 2)) : list.Add(Inline) 'Walls covering surface ()
                    unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.WallsAverageTemperatureSurface) : Inline = New Reporting.InputLine(ResourcesUtil.GetString(10131), unit.Symbol, emptyvalue, UtilModule.FormatNumber(DirectCast(Proposed.WallsAverageTemperatureSurface, AMeasure).Value(unit), 0)) : list.Add(Inline) 'Walls average temperature surface ($)
                    unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.WallsAmbientTemperature) : Inline = New Reporting.InputLine(ResourcesUtil.GetString(10132), unit.Symbol, emptyvalue, UtilModule.FormatNumber(DirectCast(Proposed.WallsAmbientTemperature, AMeasure).Value(unit), 0)) : list.Add(Inline) 'Walls ambient temperature ($)
                    Inline = New Reporting.InputLine(ResourcesUtil.GetString(10800), emptyvalue, emptyvalue, UtilModule.FormatNumber(Proposed.WallsEmissivity, 2)) : list.Add(Inline) 'Walls emissivity ($)

                    Inline = New Reporting.InputLine(ResourcesUtil.GetString(10801), "W/K m²", emptyvalue, UtilModule.FormatNumber(Proposed.WallsConvectionCoefficient, 2)) : list.Add(Inline) 'Walls convective heat transfer coefficient ($)

                    unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.TotalRadiationLosses) : Inline = New Reporting.InputLine(ResourcesUtil.GetString("Chaleur perdue par les parois du four"), unit.Symbol, emptyvalue, UtilModule.FormatNumber(DirectCast(ProposedResults.TotalRadiationLosses, AMeasure).Value(unit), 1)) : list.Add(Inline) 'Heat total losses radiation ($)

                ElseIf Not Proposed.HasWalls And Base.HasWalls Then '======================== Proposed don't have walls => Base only data =========================================================================
                    ' This branch is reached when Base has walls and Proposed does not, so only
                    ' base values are reported.
                    objParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(10006), "Equipment sub section")

                    objParagraph.AddLineBreak()


                    ' The base value is in the third argument and the proposed slot is empty,
                    ' matching the branch where Proposed is Nothing.
                    unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.WallsCoveringSurface) : Inline = New Reporting.InputLine(ResourcesUtil.GetString(10130), unit.Symbol, UtilModule.FormatNumber(DirectCast(Base.WallsCoveringSurface, AMeasure).Value(unit), 2), emptyvalue) : list.Add(Inline) 'Walls covering surface ()
                    unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.WallsAverageTemperatureSurface) : Inline = New Reporting.InputLine(ResourcesUtil.GetString(10131), unit.Symbol, UtilModule.FormatNumber(DirectCast(Base.WallsAverageTemperatureSurface, AMeasure).Value(unit), 0), emptyvalue) : list.Add(Inline) 'Walls average temperature surface ($)
                    unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.WallsAmbientTemperature) : Inline = New Reporting.InputLine(ResourcesUtil.GetString(10132), unit.Symbol, UtilModule.FormatNumber(DirectCast(Base.WallsAmbientTemperature, AMeasure).Value(unit), 0), emptyvalue) : list.Add(Inline) 'Walls ambient temperature ($)
                    Inline = New Reporting.InputLine(ResourcesUtil.GetString(10800), emptyvalue, UtilModule.FormatNumber(Base.WallsEmissivity, 2), emptyvalue) : list.Add(Inline) 'Walls emissivity ($)

                    Inline = New Reporting.InputLine(ResourcesUtil.GetString(10801), "W/K m²", UtilModule.FormatNumber(Base.WallsConvectionCoefficient, 2), emptyvalue) : list.Add(Inline) 'Walls convective heat transfer coefficient ($)

                    ' The losses are taken from BaseResults; ProposedResults is not read in this
                    ' branch.
                    unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.TotalRadiationLosses) : Inline = New Reporting.InputLine(ResourcesUtil.GetString("Chaleur perdue par les parois du four"), unit.Symbol, UtilModule.FormatNumber(DirectCast(BaseResults.TotalRadiationLosses, AMeasure).Value(unit), 1), emptyvalue) : list.Add(Inline) 'Heat total losses radiation ($)

                ElseIf Base.HasWalls And Proposed.HasWalls Then '============================ Base & Proposed have walls============================================================
                    ' Both scenarios have walls, so every row carries two values.
                    objParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(10006), "Equipment sub section")

                    objParagraph.AddLineBreak()


                    ' Both values are converted with the same unit fetched once for the row, so
                    ' the two columns can be compared directly.
                    unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.WallsCoveringSurface) : Inline = New Reporting.InputLine(ResourcesUtil.GetString(10130), unit.Symbol, UtilModule.FormatNumber(DirectCast(Base.WallsCoveringSurface, AMeasure).Value(unit), 2), UtilModule.FormatNumber(DirectCast(Proposed.WallsCoveringSurface, AMeasure).Value(unit), 2)) : list.Add(Inline) 'Walls covering surface ()
                    unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.WallsAverageTemperatureSurface) : Inline = New Reporting.InputLine(ResourcesUtil.GetString(10131), unit.Symbol, UtilModule.FormatNumber(DirectCast(Base.WallsAverageTemperatureSurface, AMeasure).Value(unit), 0), UtilModule.FormatNumber(DirectCast(Proposed.WallsAverageTemperatureSurface, AMeasure).Value(unit), 0)) : list.Add(Inline) 'Walls average temperature surface ($)
                    unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.WallsAmbientTemperature) : Inline = New Reporting.InputLine(ResourcesUtil.GetString(10132), unit.Symbol, UtilModule.FormatNumber(DirectCast(Base.WallsAmbientTemperature, AMeasure).Value(unit), 0), UtilModule.FormatNumber(DirectCast(Proposed.WallsAmbientTemperature, AMeasure).Value(unit), 0)) : list.Add(Inline) 'Walls ambient temperature ($)
                    ' Both emissivities use 2 decimals. The unit column stays empty as in the
                    ' single-scenario branches.
                    Inline = New Reporting.InputLine(ResourcesUtil.GetString(10800), emptyvalue, UtilModule.FormatNumber(Base.WallsEmissivity, 2), UtilModule.FormatNumber(Proposed.WallsEmissivity, 2)) : list.Add(Inline) 'Walls emissivity ($)

                    ' Both coefficients share the fixed unit label and are formatted as stored,
                    ' with no conversion.
                    Inline = New Reporting.InputLine(ResourcesUtil.GetString(10801), "W/K m²", UtilModule.FormatNumber(Base.WallsConvectionCoefficient, 2), UtilModule.FormatNumber(Proposed.WallsConvectionCoefficient, 2)) : list.Add(Inline) 'Walls convective heat transfer coefficient ($)

                    ' Base and proposed losses each come from their own results struct and are
                    ' converted to the same unit.
                    unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.TotalRadiationLosses) : Inline = New Reporting.InputLine(ResourcesUtil.GetString("Chaleur perdue par les parois du four"), unit.Symbol, UtilModule.FormatNumber(DirectCast(BaseResults.TotalRadiationLosses, AMeasure).Value(unit), 1), UtilModule.FormatNumber(DirectCast(ProposedResults.TotalRadiationLosses, AMeasure).Value(unit), 1)) : list.Add(Inline) 'Heat total losses radiation ($)

                End If

            End If

            ' The list is non-empty only when one of the branches ran, and each of those also
            ' added the heading. Skipping the builder on an empty list therefore leaves the
            ' document exactly as it was received.
            If list.Count > 0 Then
                ' The returned document is assigned back to the ByRef parameter, so the caller
                ' sees the appended table.
                Document = Reporting.ReportUtil.BuildTable_Input(Document, list)
            End If


        End Sub


#End Region

    End Class

End Namespace
