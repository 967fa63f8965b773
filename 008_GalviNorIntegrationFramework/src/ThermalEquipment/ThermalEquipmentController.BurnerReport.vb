' Adds a burner comparison section to a MigraDoc report, setting a base direct-furnace
' configuration beside a proposed one. The method walks burner indices up to the larger of the two
' burner counts and builds one list of InputLine rows per index. Each row holds a label, a unit
' symbol, a base value and a proposed value. Each list becomes its own table through
' ReportUtil.BuildTable_Input. Units come from the supplied AUnitManager, so values appear in the
' units it returns for each direct-furnace quantity.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Reporting
Imports GalviNor.Integration.Framework.ThermalEquipment.Combustor
Imports GalviNor.Integration.Framework.ThermalEquipment.Cooling_Power_Plant
Imports GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace
Imports GalviNor.Integration.Framework.ThermalEquipment.Dryer
Imports GalviNor.Integration.Framework.ThermalEquipment.Enhanced_Indirect_Fired_Heater
Imports GalviNor.Integration.Framework.ThermalEquipment.Generic
Imports GalviNor.Integration.Framework.ThermalEquipment.Heat_Recovery
Imports GalviNor.Integration.Framework.ThermalEquipment.Heat_Treatment
Imports GalviNor.Integration.Framework.ThermalEquipment.Pre_design
Imports GalviNor.Integration.Framework.ThermalEquipment.Tunnel
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util


Namespace ThermalEquipment
    Partial Public Class ThermalEquipmentController
        Inherits AComplexUtilityController
        Implements IHRToFurnaceTunnel


        ''' <summary>
        ''' Shared and stateless. It needs at least one configuration and a unit manager, and it
        ''' reassigns the ByRef Document to whatever BuildTable_Input returns, so the caller's
        ''' reference follows each table that is added.
        ''' </summary>
        Private Shared Sub GenerateBurnerReport(ByRef Document As MigraDocCore.DocumentObjectModel.Document, ByVal Base As Direct_Furnace.IDirectFurnace,
                                        ByVal Proposed As Direct_Furnace.IDirectFurnace, ByVal UnitManager As AUnitManager)
            ' With neither configuration there is nothing to compare. One side may still be
            ' Nothing, and that side is handled by the single-sided branches below.
            If Base Is Nothing And Proposed Is Nothing Then Exit Sub

            ' Every measured row converts through a unit from UnitManager, so without it no row
            ' can be produced.
            If UnitManager Is Nothing Then Exit Sub

            Dim ParaVar As MigraDocCore.DocumentObjectModel.Paragraph = Nothing
            Dim Line As InputLine
            Dim Unit As AMeasure.Unit = Nothing
            Dim ToAdd As List(Of InputLine)

            Dim i As Integer = 0
            ' The value -1 marks a configuration that is absent, which is kept distinct from a
            ' configuration with 0 burners. The placeholder logic at the single-sided branches
            ' depends on this difference.
            Dim nBaseBurners As Integer = -1
            Dim nPropBurners As Integer = -1
            Dim HumidityUnit As AirSteam.Units.Humidity.Unit = Nothing

            If Not Base Is Nothing Then
                nBaseBurners = Base.Burners.Count()
            End If

            If Not Proposed Is Nothing Then
                nPropBurners = Proposed.Burners.Count()
            End If


            ' For example, 3 base burners and 2 proposed gives 3 iterations. Base Nothing and 4
            ' proposed gives Max(-1, 4) = 4.
            Dim nBurners As Integer = Math.Max(nBaseBurners, nPropBurners)

            ' This fills the column of the side that lacks a burner at the current index. It is
            ' not reset inside the loop, so once set it carries into later iterations.
            Dim equipStr = ""

            'Put burners here in PTS 
            If (nBurners > 0) Then

                ' The heading is written only when at least one burner exists. It uses the
                ' "Equipment sub section" style.
                ParaVar = Document.LastSection.AddParagraph(ResourcesUtil.GetString(10022), "Equipment sub section")
                ParaVar.AddLineBreak()
                'Information about the Direct_Furnace: burners
                For i = 0 To nBurners - 1

                    ' A new list is made for each burner index, so each burner gets its own table
                    ' rather than one combined table.
                    ToAdd = New List(Of InputLine)

                    ' This header row shows the burner number counted from 1 (i = 0 gives 1) and
                    ' has empty unit and value columns.
                    Line = New InputLine(ResourcesUtil.GetString(10614) & UtilModule.FormatNumber(i + 1, 0), "", "", "")
                    ToAdd.Add(Line)

                    ' Both sides have a burner at this index. An absent configuration has count
                    ' -1, so it never satisfies the check.
                    If (nBaseBurners > i And nPropBurners > i) Then

                        Line = New InputLine(ResourcesUtil.GetString(10615), "", Base.Burners(i).Fuel.Name, Proposed.Burners(i).Fuel.Name)
                        ToAdd.Add(Line)

                        ' The unit is fetched for each quantity, and Value(Unit) converts the
                        ' stored measure into it. A temperature is shown in whatever symbol the
                        ' manager returns, with 0 decimals.
                        Unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.FuelTemperature)
                        Line = New InputLine(ResourcesUtil.GetString(10616), Unit.Symbol,
                                             UtilModule.FormatNumber(Base.Burners(i).FuelTemperature.Value(Unit), 0),
                                             UtilModule.FormatNumber(Proposed.Burners(i).FuelTemperature.Value(Unit), 0))
                        ToAdd.Add(Line)

                        Unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.FuelO2Percentage)
                        ' The symbol is fixed as "%", but the value is still converted through the
                        ' unit the manager gives for FuelO2Percentage. It is shown with 1 decimal.
                        Line = New InputLine(ResourcesUtil.GetString(10618), "%",
                                             UtilModule.FormatNumber(Base.Burners(i).O2Percentage.Value(Unit), 1),
                                             UtilModule.FormatNumber(Proposed.Burners(i).O2Percentage.Value(Unit), 1))
                        ToAdd.Add(Line)

                        Unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.FuelOxidizerTemperature)
                        Line = New InputLine(ResourcesUtil.GetString(10619), Unit.Symbol,
                                             UtilModule.FormatNumber(Base.Burners(i).OxidizerTemperature.Value(Unit), 0),
                                             UtilModule.FormatNumber(Proposed.Burners(i).OxidizerTemperature.Value(Unit), 0))
                        ToAdd.Add(Line)

                        ' Humidity uses its own unit type from AirSteam. The number of decimals
                        ' comes from that unit's DecimalPrecisionBonus rather than a fixed count.
                        HumidityUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.FuelHumidity)
                        Line = New InputLine(ResourcesUtil.GetString(11030), HumidityUnit.Symbol,
                                             UtilModule.FormatNumber(Base.Burners(i).Humidity.Value(HumidityUnit), HumidityUnit.DecimalPrecisionBonus),
                                             UtilModule.FormatNumber(Proposed.Burners(i).Humidity.Value(HumidityUnit), HumidityUnit.DecimalPrecisionBonus))
                        ToAdd.Add(Line)

                        ' The mass ratio is a plain number with no unit conversion and an empty
                        ' symbol. It is shown with 2 decimals.
                        Line = New InputLine(ResourcesUtil.GetString(10621), "",
                                        UtilModule.FormatNumber(Base.Burners(i).MassRatio, 2),
                                        UtilModule.FormatNumber(Proposed.Burners(i).MassRatio, 2))
                        ToAdd.Add(Line)

                        Unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.FuelBurnerRatedPower)
                        Line = New InputLine(ResourcesUtil.GetString(10622), Unit.Symbol,
                                             UtilModule.FormatNumber(Base.Burners(i).RatedPower.Value(Unit), 2),
                                             UtilModule.FormatNumber(Proposed.Burners(i).RatedPower.Value(Unit), 2))
                        ToAdd.Add(Line)

                        ' The rated power percentage is read directly, with no unit lookup, and
                        ' labelled "%".
                        Line = New InputLine(ResourcesUtil.GetString(10623), "%",
                                             UtilModule.FormatNumber(Base.Burners(i).RatedPowerPercentage, 2),
                                             UtilModule.FormatNumber(Proposed.Burners(i).RatedPowerPercentage, 2))
                        ToAdd.Add(Line)

                    ElseIf (nBaseBurners > i) Then
                        ' Only the base has a burner here. If the proposed configuration exists
                        ' but has fewer burners (count 0 or more), the proposed column gets the
                        ' formatted Decimal.MaxValue. If it is absent (-1), equipStr keeps its
                        ' earlier value.
                        If nPropBurners >= 0 Then equipStr = UtilModule.FormatNumber(Decimal.MaxValue, 1)
                        ' From here on, the rows mirror the two-sided branch in the same order and
                        ' with the same precision, except that equipStr fills the proposed column.
                        Line = New InputLine(ResourcesUtil.GetString(10615), "", Base.Burners(i).Fuel.Name, equipStr)
                        ToAdd.Add(Line)

                        Unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.FuelTemperature)
                        Line = New InputLine(ResourcesUtil.GetString(10616), Unit.Symbol,
                                             UtilModule.FormatNumber(Base.Burners(i).FuelTemperature.Value(Unit), 0),
                                             equipStr)
                        ToAdd.Add(Line)

                        Unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.FuelO2Percentage)
                        Line = New InputLine(ResourcesUtil.GetString(10618), "%",
                                             UtilModule.FormatNumber(Base.Burners(i).O2Percentage.Value(Unit), 1),
                                             equipStr)
                        ToAdd.Add(Line)

                        Unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.FuelOxidizerTemperature)
                        Line = New InputLine(ResourcesUtil.GetString(10619), Unit.Symbol,
                                             UtilModule.FormatNumber(Base.Burners(i).OxidizerTemperature.Value(Unit), 0),
                                             equipStr)
                        ToAdd.Add(Line)

                        HumidityUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.FuelHumidity)
                        Line = New InputLine(ResourcesUtil.GetString(11030), HumidityUnit.Symbol,
                                             UtilModule.FormatNumber(Base.Burners(i).Humidity.Value(HumidityUnit), HumidityUnit.DecimalPrecisionBonus),
                                             equipStr)
                        ToAdd.Add(Line)

                        Line = New InputLine(ResourcesUtil.GetString(10621), "",
                                        UtilModule.FormatNumber(Base.Burners(i).MassRatio, 2),
                                        equipStr)
                        ToAdd.Add(Line)

                        Unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.FuelBurnerRatedPower)
                        Line = New InputLine(ResourcesUtil.GetString(10622), Unit.Symbol,
                                             UtilModule.FormatNumber(Base.Burners(i).RatedPower.Value(Unit), 2),
                                             equipStr)
                        ToAdd.Add(Line)


                        ' This is the last row of the base-only table, matching the rated power
                        ' percentage row of the two-sided branch.
                        Line = New InputLine(ResourcesUtil.GetString(10623), "%",
                                             UtilModule.FormatNumber(Base.Burners(i).RatedPowerPercentage, 2),
                                             equipStr)
                        ToAdd.Add(Line)

                    ElseIf (nPropBurners > i) Then
                        ' This mirrors the base-only case. The base column gets the placeholder
                        ' when the base configuration exists with fewer burners than the proposed
                        ' one.
                        If nBaseBurners >= 0 Then equipStr = UtilModule.FormatNumber(Decimal.MaxValue, 1)
                        ' The rows keep the same labels, units and decimals as the other branches,
                        ' so tables for different indices line up row for row.
                        Line = New InputLine(ResourcesUtil.GetString(10615), "", equipStr, Proposed.Burners(i).Fuel.Name)
                        ToAdd.Add(Line)

                        Unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.FuelTemperature)
                        Line = New InputLine(ResourcesUtil.GetString(10616), Unit.Symbol,
                                             equipStr,
                                             UtilModule.FormatNumber(Proposed.Burners(i).FuelTemperature.Value(Unit), 0))
                        ToAdd.Add(Line)

                        Unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.FuelO2Percentage)
                        Line = New InputLine(ResourcesUtil.GetString(10618), "%",
                                             equipStr,
                                             UtilModule.FormatNumber(Proposed.Burners(i).O2Percentage.Value(Unit), 1))
                        ToAdd.Add(Line)

                        Unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.FuelOxidizerTemperature)
                        Line = New InputLine(ResourcesUtil.GetString(10619), Unit.Symbol,
                                             equipStr,
                                             UtilModule.FormatNumber(Proposed.Burners(i).OxidizerTemperature.Value(Unit), 0))
                        ToAdd.Add(Line)

                        HumidityUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.FuelHumidity)
                        Line = New InputLine(ResourcesUtil.GetString(11030), HumidityUnit.Symbol,
                                             equipStr,
                                             UtilModule.FormatNumber(Proposed.Burners(i).Humidity.Value(HumidityUnit), HumidityUnit.DecimalPrecisionBonus))
                        ToAdd.Add(Line)

                        Line = New InputLine(ResourcesUtil.GetString(10621), "",
                                             equipStr,
                                             UtilModule.FormatNumber(Proposed.Burners(i).MassRatio, 2))
                        ToAdd.Add(Line)

                        Unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.FuelBurnerRatedPower)
                        Line = New InputLine(ResourcesUtil.GetString(10622), Unit.Symbol,
                                             equipStr,
                                             UtilModule.FormatNumber(Proposed.Burners(i).RatedPower.Value(Unit), 2))
                        ToAdd.Add(Line)


                        ' This is the last row of the proposed-only table, shown with 2 decimals
                        ' like its counterparts.
                        Line = New InputLine(ResourcesUtil.GetString(10623), "%",
                                             equipStr,
                                             UtilModule.FormatNumber(Proposed.Burners(i).RatedPowerPercentage, 2))
                        ToAdd.Add(Line)
                    End If

                    ' The header row is added before any branch, so the list holds at least that
                    ' row. BuildTable_Input then returns the document that later tables and the
                    ' caller use.
                    If ToAdd.Count > 0 Then
                        Document = ReportUtil.BuildTable_Input(Document, ToAdd)
                    End If
                Next

            End If

        End Sub


    End Class
End Namespace
