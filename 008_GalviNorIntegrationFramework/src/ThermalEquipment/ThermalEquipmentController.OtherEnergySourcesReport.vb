' Adds the part of a MigraDoc report that covers a direct furnace's energy sources besides its
' main fuel: electric heating, steam and an "other" source, with a base and a proposed furnace
' shown side by side. Each group's flag is the OR of both furnaces' flags, so a group appears
' whenever either furnace uses it. Every row is an InputLine holding a localized label, a unit
' symbol and the base and proposed values, each value converted into the unit the unit manager
' picks. The finished row list goes to ReportUtil.BuildTable_Input, and the document it returns
' replaces the caller's reference. Nothing is written when both furnaces or the unit manager are
' missing, or when neither furnace uses any of these sources.
Imports GalviNor.Util.UtilModule
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Classes
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Reporting
Imports GalviNor.Integration.Framework.BaseFramework.Reporting.Sections
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Units
Imports MigraDocCore.DocumentObjectModel
Imports System.Text
Imports GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace
Imports GalviNor.Integration.Framework.Modules.Natural_Gas_Power_and_Heat.Controller
Imports GalviNor.Integration.Framework.Modules.Natural_Gas_Power_and_Heat.Metrics

Namespace ThermalEquipment

    Partial Public Class ThermalEquipmentController
        Inherits AComplexUtilityController


#Region "Reporting"

        ''' <summary>
        ''' The method is private and shared, so it reads only its arguments and no controller
        ''' state. Document is ByRef because the table builder's returned document is written back
        ''' to the caller.
        ''' </summary>
        Private Shared Sub GenerateOtherEnergySourcesReport(ByRef Document As Document, Base As IDirectFurnace, Proposed As IDirectFurnace, UnitManager As AUnitManager)

            ' One furnace is enough to report. The section is skipped only when both are missing.
            If Base Is Nothing And Proposed Is Nothing Then Exit Sub
            ' Every value row needs a unit from the manager, so without one the whole section is
            ' skipped rather than printed with gaps.
            If UnitManager Is Nothing Then Exit Sub

            Dim subSection As Paragraph = Nothing
            Dim input As InputLine
            Dim unit As AMeasure.Unit = Nothing
            Dim InputList As List(Of InputLine)
            ' These flags start false and are only ever set to true below, so each ends up as the
            ' OR of the two furnaces. For example, Base using steam and Proposed not still gives
            ' usingSteam = True.
            Dim usingElectricity = False
            Dim usingSteam = False
            Dim usingOtherEnergy = False

            If Base IsNot Nothing Then
                If Base.IsUsingElectricity Then usingElectricity = True
                If Base.IsUsingSteam Then usingSteam = True
                If Base.IsUsingOtherEnergySources Then usingOtherEnergy = True
            End If
            If Proposed IsNot Nothing Then
                If Proposed.IsUsingElectricity Then usingElectricity = True
                If Proposed.IsUsingSteam Then usingSteam = True
                If Proposed.IsUsingOtherEnergySources Then usingOtherEnergy = True
            End If

            ' When no group applies, not even the heading is added, so the document is left
            ' unchanged.
            If usingElectricity Or usingSteam Or usingOtherEnergy Then

                ' The heading is appended to the document's last section, so a section must
                ' already exist. The same resource string 10082 is reused below as the header row
                ' of the other-energy group.
                subSection = Document.LastSection.AddParagraph(ResourcesUtil.GetString(10082, LanguageSelection.Current), _
                                                           "Equipment sub section")
                ' The line break separates the heading from the table that follows.
                subSection.AddLineBreak()

                InputList = New List(Of InputLine)


                ' The three branches differ only in which value cells are filled: both, Base only,
                ' or Proposed only. Because the flags are combined, when both furnaces exist a
                ' group shows both furnaces' values even if only one of them uses that source.
                If Base IsNot Nothing And Proposed IsNot Nothing Then
                    ' Electric heaters
                    If usingElectricity Then
                        ' This is a group header row: a label with empty unit and value cells,
                        ' followed by the group's value rows.
                        input = New InputLine(ResourcesUtil.GetString(10084, LanguageSelection.Current), "", "", "")
                        InputList.Add(input)

                        ' The unit is looked up per quantity. It serves both as the shown symbol
                        ' and as the target of Value(unit), so both value cells in the row are in
                        ' the same unit.
                        unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 13) ' ALT_DIRECT_FURNACE_ELECTRICITY_RATED_POWER
                        ' Measures are rounded to zero decimals. For example, 1234.6 in the chosen
                        ' unit shows as 1,235, with digit grouping taken from regional settings.
                        input = New InputLine(ResourcesUtil.GetString(10085, LanguageSelection.Current), unit.Symbol, FormatNumber(Base.ElectricRatedPower.Value(unit), 0, Nothing), FormatNumber(Proposed.ElectricRatedPower.Value(unit), 0, Nothing))
                        InputList.Add(input)

                        ' The percentage is a plain number rather than a measure, so there is no
                        ' unit conversion. The symbol is fixed to % and two decimals are kept,
                        ' e.g. 87.456 shows as 87.46.
                        input = New InputLine(ResourcesUtil.GetString(10086, LanguageSelection.Current), "%", FormatNumber(Base.ElectricRatedPowerPercentage, 2, Nothing), FormatNumber(Proposed.ElectricRatedPowerPercentage, 2, Nothing))
                        InputList.Add(input)
                    End If


                    ' steam
                    If usingSteam Then

                        input = New InputLine(ResourcesUtil.GetString(10087, LanguageSelection.Current), "", "", "")
                        InputList.Add(input)

                        ' Flow rate, pressure and superheat are different quantities, so each gets
                        ' its own lookup. The shared unit variable is overwritten before each use.
                        unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 25) ' ALT_DIRECT_FURNACE_SATURATED_STEAM_FLOW_RATE
                        input = New InputLine(ResourcesUtil.GetString(10088, LanguageSelection.Current), unit.Symbol, FormatNumber(Base.SteamFlowRate.Value(unit), 0, Nothing), FormatNumber(Proposed.SteamFlowRate.Value(unit), 0, Nothing))
                        InputList.Add(input)

                        unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 26) ' ALT_DIRECT_FURNACE_SATURATED_STEAM_PRESSURE
                        input = New InputLine(ResourcesUtil.GetString(10089, LanguageSelection.Current), unit.Symbol, FormatNumber(Base.SteamPressure.Value(unit), 0, Nothing), FormatNumber(Proposed.SteamPressure.Value(unit), 0, Nothing))
                        InputList.Add(input)

                        unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 27) ' ALT_DIRECT_FURNACE_SATURATED_STEAM_SUPERHEAT
                        input = New InputLine(ResourcesUtil.GetString(10090, LanguageSelection.Current), unit.Symbol, FormatNumber(Base.SteamSuperheat.Value(unit), 0, Nothing), FormatNumber(Proposed.SteamSuperheat.Value(unit), 0, Nothing))
                        InputList.Add(input)

                        ' Efficiency follows the same pattern as the electric percentage: a fixed
                        ' % symbol and two decimals.
                        input = New InputLine(ResourcesUtil.GetString(10091, LanguageSelection.Current), "%", FormatNumber(Base.SteamEfficiency, 2, Nothing), FormatNumber(Proposed.SteamEfficiency, 2, Nothing))
                        InputList.Add(input)
                    End If


                    ' Other
                    If usingOtherEnergy Then

                        ' The header row of this group uses the same resource text as the section
                        ' heading.
                        input = New InputLine(ResourcesUtil.GetString(10082, LanguageSelection.Current), "", "", "")
                        InputList.Add(input)

                        unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 15) ' ALT_DIRECT_FURNACE_OTHER_RATE
                        input = New InputLine(ResourcesUtil.GetString(10092, LanguageSelection.Current), unit.Symbol, FormatNumber(Base.OtherEnergySources.Value(unit), 0, Nothing), FormatNumber(Proposed.OtherEnergySources.Value(unit), 0, Nothing))
                        InputList.Add(input)

                    End If

                ElseIf Base IsNot Nothing Then

                    ' electric
                    If usingElectricity Then

                        ' In this Base-only branch the Proposed cell is an empty string, so every
                        ' row still has its four cells.
                        input = New InputLine(ResourcesUtil.GetString(10084, LanguageSelection.Current), "", "", "")
                        InputList.Add(input)

                        unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 13) ' ALT_DIRECT_FURNACE_ELECTRICITY_RATED_POWER
                        input = New InputLine(ResourcesUtil.GetString(10085, LanguageSelection.Current), unit.Symbol, FormatNumber(Base.ElectricRatedPower.Value(unit), 0, Nothing), "")
                        InputList.Add(input)

                        input = New InputLine(ResourcesUtil.GetString(10086, LanguageSelection.Current), "%", FormatNumber(Base.ElectricRatedPowerPercentage, 2, Nothing), "")
                        InputList.Add(input)
                    End If


                    ' steam
                    If usingSteam Then

                        input = New InputLine(ResourcesUtil.GetString(10087, LanguageSelection.Current), "", "", "")
                        InputList.Add(input)

                        unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 25) ' ALT_DIRECT_FURNACE_SATURATED_STEAM_FLOW_RATE
                        ' Only Base is read here, so a missing Proposed furnace is never
                        ' dereferenced.
                        input = New InputLine(ResourcesUtil.GetString(10088, LanguageSelection.Current), unit.Symbol, FormatNumber(Base.SteamFlowRate.Value(unit), 0, Nothing), "")
                        InputList.Add(input)

                        unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 26) ' ALT_DIRECT_FURNACE_SATURATED_STEAM_PRESSURE
                        input = New InputLine(ResourcesUtil.GetString(10089, LanguageSelection.Current), unit.Symbol, FormatNumber(Base.SteamPressure.Value(unit), 0, Nothing), "")
                        InputList.Add(input)

                        unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 27) ' ALT_DIRECT_FURNACE_SATURATED_STEAM_SUPERHEAT
                        input = New InputLine(ResourcesUtil.GetString(10090, LanguageSelection.Current), unit.Symbol, FormatNumber(Base.SteamSuperheat.Value(unit), 0, Nothing), "")
                        InputList.Add(input)

                        input = New InputLine(ResourcesUtil.GetString(10091, LanguageSelection.Current), "%", FormatNumber(Base.SteamEfficiency, 2, Nothing), "")
                        InputList.Add(input)
                    End If


                    ' Other
                    If usingOtherEnergy Then

                        input = New InputLine(ResourcesUtil.GetString(10082, LanguageSelection.Current), "", "", "")
                        InputList.Add(input)

                        unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 15) ' ALT_DIRECT_FURNACE_OTHER_RATE
                        input = New InputLine(ResourcesUtil.GetString(10092, LanguageSelection.Current), unit.Symbol, FormatNumber(Base.OtherEnergySources.Value(unit), 0, Nothing), "")
                        InputList.Add(input)

                    End If

                ElseIf Proposed IsNot Nothing Then

                    ' Electric heaters
                    If usingElectricity Then
                        ' The Proposed-only branch mirrors the one above, with the Base cell left
                        ' empty instead.
                        input = New InputLine(ResourcesUtil.GetString(10084, LanguageSelection.Current), "", "", "")
                        InputList.Add(input)

                        unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 13) ' ALT_DIRECT_FURNACE_ELECTRICITY_RATED_POWER
                        input = New InputLine(ResourcesUtil.GetString(10085, LanguageSelection.Current), unit.Symbol, "", FormatNumber(Proposed.ElectricRatedPower.Value(unit), 0, Nothing))
                        InputList.Add(input)

                        input = New InputLine(ResourcesUtil.GetString(10086, LanguageSelection.Current), "%", "", FormatNumber(Proposed.ElectricRatedPowerPercentage, 2, Nothing))
                        InputList.Add(input)
                    End If


                    ' steam
                    If usingSteam Then

                        input = New InputLine(ResourcesUtil.GetString(10087, LanguageSelection.Current), "", "", "")
                        InputList.Add(input)

                        unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 25) ' ALT_DIRECT_FURNACE_SATURATED_STEAM_FLOW_RATE
                        ' Only Proposed is read here, so a missing Base furnace is never
                        ' dereferenced.
                        input = New InputLine(ResourcesUtil.GetString(10088, LanguageSelection.Current), unit.Symbol, "", FormatNumber(Proposed.SteamFlowRate.Value(unit), 0, Nothing))
                        InputList.Add(input)

                        unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 26) ' ALT_DIRECT_FURNACE_SATURATED_STEAM_PRESSURE
                        input = New InputLine(ResourcesUtil.GetString(10089, LanguageSelection.Current), unit.Symbol, "", FormatNumber(Proposed.SteamPressure.Value(unit), 0, Nothing))
                        InputList.Add(input)

                        unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 27) ' ALT_DIRECT_FURNACE_SATURATED_STEAM_SUPERHEAT
                        input = New InputLine(ResourcesUtil.GetString(10090, LanguageSelection.Current), unit.Symbol, "", FormatNumber(Proposed.SteamSuperheat.Value(unit), 0, Nothing))
                        InputList.Add(input)

                        input = New InputLine(ResourcesUtil.GetString(10091, LanguageSelection.Current), "%", "", FormatNumber(Proposed.SteamEfficiency, 2, Nothing))
                        InputList.Add(input)
                    End If


                    ' Other
                    If usingOtherEnergy Then

                        input = New InputLine(ResourcesUtil.GetString(10082, LanguageSelection.Current), "", "", "")
                        InputList.Add(input)

                        unit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 15) ' ALT_DIRECT_FURNACE_OTHER_RATE
                        ' The row order within each branch is electric, steam, then other, and the
                        ' table shows rows in the order they were added.
                        input = New InputLine(ResourcesUtil.GetString(10092, LanguageSelection.Current), unit.Symbol, "", FormatNumber(Proposed.OtherEnergySources.Value(unit), 0, Nothing))
                        InputList.Add(input)

                    End If

                End If

                'Make table only if inputs exist
                If InputList.Count > 0 Then
                    ' BuildTable_Input receives the document and the rows, and its return value is
                    ' assigned to the ByRef parameter, so the caller continues with that instance.
                    Document = ReportUtil.BuildTable_Input(Document, InputList)
                End If
            End If
        End Sub
#End Region

    End Class
End Namespace
