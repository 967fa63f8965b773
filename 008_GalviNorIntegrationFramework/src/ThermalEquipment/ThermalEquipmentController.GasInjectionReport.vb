' Adds a gas injection section to a report that compares a base and a proposed direct furnace,
' showing air and O2 injection settings side by side. The code first works out whether each
' furnace injects any gas, then picks one of three layouts: base only, proposed only, or both. In
' each layout it writes a heading paragraph to the document's last section and collects InputLine
' rows, each with a label, a unit symbol, a base value and a proposed value. The rows are then
' handed to ReportUtil.BuildTable_Input, which returns the document that the caller receives back
' through the ByRef parameter.
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace

Namespace ThermalEquipment

    Partial Public Class ThermalEquipmentController
        Inherits BaseFramework.Controller.AComplexUtilityController
        Implements IHRToFurnaceTunnel

        ''' <summary>
        ''' Shared helper that takes no controller state, so it can run with only the document, the
        ''' two furnaces and a unit manager. Document is ByRef because the result of
        ''' BuildTable_Input is assigned back to it at the end. Either furnace may be Nothing. A
        ''' missing furnace is treated as one that injects no gas.
        ''' </summary>
        Private Shared Sub GenerateGasInjectionReport(ByRef Document As MigraDocCore.DocumentObjectModel.Document, _
                                                      ByVal Base As IDirectFurnace, _
                                                      ByVal Proposed As IDirectFurnace, _
                                                      ByVal UnitManager As BaseFramework.Controller.AUnitManager)


            ' Only exits when both furnaces are missing. If just one is Nothing, its flag below
            ' stays False, and the branches never touch that furnace.
            If Base Is Nothing And Proposed Is Nothing Then Exit Sub
            ' Checked before anything is written, because every measured row needs UnitManager for
            ' its unit. A missing manager therefore leaves the document unchanged, with no heading
            ' and no table.
            If UnitManager Is Nothing Then Exit Sub

            Dim Paragraph As MigraDocCore.DocumentObjectModel.Paragraph = Nothing
            Dim InputLine As BaseFramework.Reporting.InputLine
            Dim Unit As Units.AMeasure.Unit = Nothing

            ' Rows are collected here and turned into a table once, after the branches. If no
            ' branch adds a row, no table is built.
            Dim ListOfInputLines As New List(Of BaseFramework.Reporting.InputLine)
            ' Each flag becomes True only when its furnace is non-null and injects air, O2 or
            ' both. That is why the later branches can dereference Base or Proposed without a
            ' further null check.
            Dim Boolean_Base As Boolean = False
            Dim Boolean_Proposed As Boolean = False

            If Base IsNot Nothing Then
                If Base.IsInjectingAir Then Boolean_Base = True
                If Base.IsInjectingO2 Then Boolean_Base = True
            End If

            If Proposed IsNot Nothing Then
                If Proposed.IsInjectingAir Then Boolean_Proposed = True
                If Proposed.IsInjectingO2 Then Boolean_Proposed = True
            End If

            ' Three of the four flag combinations are handled. When neither furnace injects
            ' anything, no branch runs, no heading is written and the list stays empty. For
            ' example, Base injecting air with Proposed set to Nothing gives True and False, so
            ' this base-only branch runs.
            If Boolean_Base = True And Boolean_Proposed = False Then

                'ParaGraph
                Paragraph = Document.LastSection.AddParagraph(LanguageResources.ResourcesUtil.GetString(10093), "Equipment sub section")
                ' The line break is added to the heading paragraph itself, which puts space before
                ' the table that BuildTable_Input appends afterwards.
                Paragraph.AddLineBreak()

                ' Base-only layout: each value goes in the third InputLine argument, and the
                ' fourth, used for proposed values, is left empty.
                If Base.IsInjectingAir Then

                    ' A label-only row with empty unit and value cells is placed ahead of the air
                    ' rows to open that group.
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10094), "", "", "")
                    ListOfInputLines.Add(InputLine)

                    'Air Injection Temperature
                    Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 16)
                    ' GetUnitFor picks the display unit by index. The same Unit object supplies
                    ' both the symbol and the conversion through Value(Unit), so the number always
                    ' matches its symbol. FormatNumber with 0 decimals rounds, so 812.6 prints as
                    ' 813. Any digit grouping follows the current regional settings.
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10095), Unit.Symbol, FormatNumber(Base.AirInjectionTemperature.Value(Unit), 0), "")
                    ListOfInputLines.Add(InputLine)

                    'Air Inject Absolute Humidity
                    Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 19)
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(11030), Unit.Symbol, FormatNumber(Base.AirInjectionAbsoluteHumidity.Value(Unit), 0), "")
                    ListOfInputLines.Add(InputLine)

                    'Air Injection Flowrate
                    Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 20)
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10097), Unit.Symbol, FormatNumber(Base.AirInjectionFlowrate.Value(Unit), 0), "")
                    ListOfInputLines.Add(InputLine)

                End If

                ' Not an ElseIf: a furnace can inject both gases. In that case the air group comes
                ' first, then the O2 group, all in one table.
                If Base.IsInjectingO2 Then

                    ' The O2 group opens with its own label-only row. Its purity row uses a fixed
                    ' "%" symbol and the raw O2InjectionPurity number, with no unit lookup or
                    ' conversion.
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10098), "", "", "")
                    ListOfInputLines.Add(InputLine)

                    'O2 Gas Purity
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10099), "%", FormatNumber(Base.O2InjectionPurity, 0), "")
                    ListOfInputLines.Add(InputLine)

                    'O2 Gas Temperature
                    Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 22)
                    ' O2 temperature and flowrate use their own unit indexes rather than the air
                    ' ones. Their display units are therefore looked up separately and may differ
                    ' from the air rows.
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10095), Unit.Symbol, FormatNumber(Base.O2InjectionTemperature.Value(Unit), 0), "")
                    ListOfInputLines.Add(InputLine)

                    'O2 Gas Flowrate
                    Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 24)
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10097), Unit.Symbol, FormatNumber(Base.O2InjectionFlowrate.Value(Unit), 0), "")
                    ListOfInputLines.Add(InputLine)

                End If


            ElseIf Boolean_Base = False And Boolean_Proposed = True Then

                'Paragraph
                Paragraph = Document.LastSection.AddParagraph(LanguageResources.ResourcesUtil.GetString(10093), "Equipment sub section")
                Paragraph.AddLineBreak()

                ' Proposed-only layout mirrors the base-only one. Proposed is non-null here
                ' because its flag is True, and every value moves to the fourth argument while the
                ' third is left empty.
                If Proposed.IsInjectingAir Then

                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10094), "", "", "")
                    ListOfInputLines.Add(InputLine)

                    'Air Injection Temperature
                    Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 16)
                    ' Same conversion and rounding as the base rows. Only the column holding the
                    ' number changes, so one table layout serves all three cases.
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10095), Unit.Symbol, "", FormatNumber(Proposed.AirInjectionTemperature.Value(Unit), 0))
                    ListOfInputLines.Add(InputLine)

                    'Air Inject Absolute Humidity
                    Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 19)
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(11030), Unit.Symbol, "", FormatNumber(Proposed.AirInjectionAbsoluteHumidity.Value(Unit), 0))
                    ListOfInputLines.Add(InputLine)

                    'Air Injection Flowrate
                    Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 20)
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10097), Unit.Symbol, "", FormatNumber(Proposed.AirInjectionFlowrate.Value(Unit), 0))
                    ListOfInputLines.Add(InputLine)

                End If

                If Proposed.IsInjectingO2 Then

                    ' Label-only row for the proposed O2 group. Below it, purity again uses "%"
                    ' and the unconverted O2InjectionPurity value.
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10098), "", "", "")
                    ListOfInputLines.Add(InputLine)

                    'O2 Gas Purity
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10099), "%", "", FormatNumber(Proposed.O2InjectionPurity, 0))
                    ListOfInputLines.Add(InputLine)

                    'O2 Gas Temperature
                    Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 22)
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10095), Unit.Symbol, "", FormatNumber(Proposed.O2InjectionTemperature.Value(Unit), 0))
                    ListOfInputLines.Add(InputLine)

                    'O2 Gas Flowrate
                    Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 24)
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10097), Unit.Symbol, "", FormatNumber(Proposed.O2InjectionFlowrate.Value(Unit), 0))
                    ListOfInputLines.Add(InputLine)

                End If

            ElseIf Boolean_Base = True And Boolean_Proposed = True Then

                'ParaGraph
                Paragraph = Document.LastSection.AddParagraph(LanguageResources.ResourcesUtil.GetString(10093), "Equipment sub section")
                Paragraph.AddLineBreak()

                ' Both furnaces are non-null in this branch, and each gas is compared separately.
                ' For example, Base injecting only air and Proposed injecting only O2 gives a
                ' base-only air group and a proposed-only O2 group. If a furnace does not inject a
                ' gas, that side of the gas's rows stays blank.
                If Base.IsInjectingAir = True And Proposed.IsInjectingAir = False Then

                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10094), "", "", "")
                    ListOfInputLines.Add(InputLine)

                    'Air Injection Temperature
                    Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 16)
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10095), Unit.Symbol, FormatNumber(Base.AirInjectionTemperature.Value(Unit), 0), "")
                    ListOfInputLines.Add(InputLine)

                    'Air Inject Absolute Humidity
                    Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 19)
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(11030), Unit.Symbol, FormatNumber(Base.AirInjectionAbsoluteHumidity.Value(Unit), 0), "")
                    ListOfInputLines.Add(InputLine)

                    'Air Injection Flowrate
                    Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 20)
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10097), Unit.Symbol, FormatNumber(Base.AirInjectionFlowrate.Value(Unit), 0), "")
                    ListOfInputLines.Add(InputLine)

                ElseIf Base.IsInjectingAir = False And Proposed.IsInjectingAir = True Then

                    ' Only the proposed furnace injects air, so the air rows carry proposed values
                    ' alone, as in the proposed-only layout.
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10094), "", "", "")
                    ListOfInputLines.Add(InputLine)

                    'Air Injection Temperature
                    Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 16)
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10095), Unit.Symbol, "", FormatNumber(Proposed.AirInjectionTemperature.Value(Unit), 0))
                    ListOfInputLines.Add(InputLine)

                    'Air Inject Absolute Humidity
                    Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 19)
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(11030), Unit.Symbol, "", FormatNumber(Proposed.AirInjectionAbsoluteHumidity.Value(Unit), 0))
                    ListOfInputLines.Add(InputLine)

                    'Air Injection Flowrate
                    Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 20)
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10097), Unit.Symbol, "", FormatNumber(Proposed.AirInjectionFlowrate.Value(Unit), 0))
                    ListOfInputLines.Add(InputLine)

                ElseIf Base.IsInjectingAir = True And Proposed.IsInjectingAir = True Then

                    ' Both furnaces inject air. Each row fills both value columns.
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10094), "", "", "")
                    ListOfInputLines.Add(InputLine)

                    'Air Injection Temperature
                    Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 16)
                    ' One Unit is used to convert both furnaces' values, so the two columns are
                    ' directly comparable. For example, both temperatures are shown in the same
                    ' unit, with the same rounding to whole numbers.
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10095), Unit.Symbol, FormatNumber(Base.AirInjectionTemperature.Value(Unit), 0), FormatNumber(Proposed.AirInjectionTemperature.Value(Unit), 0))
                    ListOfInputLines.Add(InputLine)

                    'Air Inject Absolute Humidity
                    Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 19)
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(11030), Unit.Symbol, FormatNumber(Base.AirInjectionAbsoluteHumidity.Value(Unit), 0), FormatNumber(Proposed.AirInjectionAbsoluteHumidity.Value(Unit), 0))
                    ListOfInputLines.Add(InputLine)

                    'Air Injection Flowrate
                    Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 20)
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10097), Unit.Symbol, FormatNumber(Base.AirInjectionFlowrate.Value(Unit), 0), FormatNumber(Proposed.AirInjectionFlowrate.Value(Unit), 0))
                    ListOfInputLines.Add(InputLine)

                End If

                ' When neither furnace injects O2, none of these conditions holds and no O2 rows
                ' appear. That is expected, since the outer flags guarantee that at least one gas
                ' group is written.
                If Base.IsInjectingO2 = True And Proposed.IsInjectingO2 = False Then

                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10098), "", "", "")
                    ListOfInputLines.Add(InputLine)

                    'O2 Gas Purity
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10099), "%", FormatNumber(Base.O2InjectionPurity, 0), "")
                    ListOfInputLines.Add(InputLine)

                    'O2 Gas Temperature
                    Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 22)
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10095), Unit.Symbol, FormatNumber(Base.O2InjectionTemperature.Value(Unit), 0), "")
                    ListOfInputLines.Add(InputLine)

                    'O2 Gas Flowrate
                    Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 24)
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10097), Unit.Symbol, FormatNumber(Base.O2InjectionFlowrate.Value(Unit), 0), "")
                    ListOfInputLines.Add(InputLine)

                ElseIf Base.IsInjectingO2 = False And Proposed.IsInjectingO2 = True Then

                    ' Only the proposed furnace injects O2. The base column of each O2 row stays
                    ' empty.
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10098), "", "", "")
                    ListOfInputLines.Add(InputLine)

                    'O2 Gas Purity
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10099), "%", "", FormatNumber(Proposed.O2InjectionPurity, 0))
                    ListOfInputLines.Add(InputLine)

                    'O2 Gas Temperature
                    Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 22)
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10095), Unit.Symbol, "", FormatNumber(Proposed.O2InjectionTemperature.Value(Unit), 0))
                    ListOfInputLines.Add(InputLine)

                    'O2 Gas Flowrate
                    Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 24)
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10097), Unit.Symbol, "", FormatNumber(Proposed.O2InjectionFlowrate.Value(Unit), 0))
                    ListOfInputLines.Add(InputLine)

                ElseIf Base.IsInjectingO2 = True And Proposed.IsInjectingO2 = True Then

                    ' Both furnaces inject O2. Purity is compared as raw numbers under "%", while
                    ' temperature and flowrate are converted through the shared Unit before
                    ' rounding.
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10098), "", "", "")
                    ListOfInputLines.Add(InputLine)

                    'O2 Gas Purity
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10099), "%", FormatNumber(Base.O2InjectionPurity, 0), FormatNumber(Proposed.O2InjectionPurity, 0))
                    ListOfInputLines.Add(InputLine)

                    'O2 Gas Temperature
                    Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 22)
                    ' The Unit for O2 temperature is fetched again here rather than reused from
                    ' the air rows, because the O2 rows use a different unit index.
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10095), Unit.Symbol, FormatNumber(Base.O2InjectionTemperature.Value(Unit), 0), FormatNumber(Proposed.O2InjectionTemperature.Value(Unit), 0))
                    ListOfInputLines.Add(InputLine)

                    'O2 Gas Flowrate
                    Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, 24)
                    InputLine = New BaseFramework.Reporting.InputLine(LanguageResources.ResourcesUtil.GetString(10097), Unit.Symbol, FormatNumber(Base.O2InjectionFlowrate.Value(Unit), 0), FormatNumber(Proposed.O2InjectionFlowrate.Value(Unit), 0))
                    ListOfInputLines.Add(InputLine)

                End If

            End If

            ' Whenever a heading was written, at least one row exists. A True flag means that
            ' furnace injects air or O2, and that gas always matches one of the sub-branches. So
            ' the count check only prevents an empty table when neither furnace injects gas. The
            ' returned document is assigned back so the ByRef caller receives it.
            If ListOfInputLines.Count > 0 Then Document = BaseFramework.Reporting.ReportUtil.BuildTable_Input(Document, ListOfInputLines)

        End Sub

    End Class

End Namespace
