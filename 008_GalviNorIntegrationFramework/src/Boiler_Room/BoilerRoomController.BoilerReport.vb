' Builds the report section for one steam boiler and sets the base and proposed boiler rooms side
' by side. BoilerGenerateReport finds the boiler by name in both rooms. It then appends a title
' and sub sections for inputs, combustion air, flue gases, connections and results to the last
' section of the MigraDoc document. Each sub section gathers rows into a list and passes it to a
' ReportUtil table builder. The builder returns the document, and later steps keep appending to
' it. A side whose boiler is missing, or that lacks a given setting, gets a placeholder made from
' Decimal.MaxValue in its column.
Option Explicit On
Imports GalviNor.Integration.Framework.BaseFramework.Reporting
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.LanguageResources.LanguageSelection

Namespace Boiler_Room
Partial Public Class BoilerRoomController
    Inherits GalviNor.Integration.Framework.BaseFramework.Controller.AUtilityController
    Implements IHRToBoilerTunnel, IDeaeratorFormController, IEconomizerFormController, IBoilerFormController, IWaterheaterFormController, IFlashCondenserFormController

#Region "Report"
    ''' <summary>
    ''' Appends the report for the boiler named BoilerName and returns the document. The document
    ''' travels both ByRef and as the return value, and every table builder call reassigns Document,
    ''' so the caller's variable and the returned object stay the same. When neither room holds the
    ''' name, the document comes back with nothing added.
    ''' </summary>
    Private Function BoilerGenerateReport(ByRef Document As MigraDocCore.DocumentObjectModel.Document,
                                              ByVal BoilerName As String,
                                              ByVal ReportType As enumReportType) As MigraDocCore.DocumentObjectModel.Document

        Dim CurParagraph As MigraDocCore.DocumentObjectModel.Paragraph = Nothing

        ' Rows for the results table only; the input-style tables use InputList instead.
        Dim CurListAbstractLineNode As List(Of AbstractLineNode)
        Dim objBaseBoiler As Boiler = Nothing
        Dim objProposedBoiler As Boiler = Nothing

        ' Find looks the boiler up by name in each room, and either lookup can give Nothing; the
        ' rest of the method branches on which of the two were found.
        objBaseBoiler = mobjBoilerRoomProject.BaseBoilerroom.Boilers.Find(BoilerName)
        objProposedBoiler = mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Find(BoilerName)

        ' The early return covers only the case where both are missing, so past this point at
        ' least one boiler is set. The "base is Nothing" branches below rely on this and
        ' dereference the proposed boiler without a check.
        If objBaseBoiler Is Nothing And objProposedBoiler Is Nothing Then
            Return Document
        End If

        ' The title joins two localized strings and the boiler name in the pattern "{0} - {1}
        ' {2}", e.g. "<system> - <steam boiler> B1" for a boiler named B1.
        Dim sTitle As String = String.Format("{0} - {1} {2}", LanguageResources.ResourcesUtil.GetString(STR_BOILER_SYSTEM), LanguageResources.ResourcesUtil.GetString(STR_STEAM_BOILER), BoilerName)

        ' The second argument to AddParagraph is a MigraDoc style name; the title uses
        ' "Equipments" and every sub section heading uses "Equipment sub section". The two line
        ' breaks leave space under the title.
        CurParagraph = Document.LastSection.AddParagraph(sTitle, "Equipments")
        CurParagraph.AddLineBreak()
        CurParagraph.AddLineBreak()

        'Input
        CurParagraph = Document.LastSection.AddParagraph(LanguageResources.ResourcesUtil.GetString(1200), "Equipment sub section")
        CurParagraph.AddLineBreak()

        ' InputList holds the rows for one table at a time; each later sub section replaces it
        ' with a new list, or with Nothing.
        Dim InputList As New List(Of InputLine)
        Dim CurInputLine As InputLine

        ' The formatted Decimal.MaxValue is the placeholder written into any cell that has no
        ' value for that side; the same expression fills the unit column of rows that have no
        ' unit.
        Dim Base_FuelName As String = Util.FormatNumber(Decimal.MaxValue)
        Dim Proposed_FuelName As String = Util.FormatNumber(Decimal.MaxValue)
        ' Actual results are calculated for both sides before the branches, even when one boiler
        ' is Nothing; the flag is False for base and True for proposed. In the input table only
        ' SteamTemperature is read from them, and only for a side whose boiler exists.
        Dim structBoilerActualResult As structBoilerActualResults = BoilerCalculateActualResult(objBaseBoiler, False)
        Dim structProposedBoilerActualResult As structBoilerActualResults = BoilerCalculateActualResult(objProposedBoiler, True)

        ' A side that exists shows its fuel's name; a missing side keeps the placeholder, so the
        ' Else only reassigns the starting value.
        If objBaseBoiler IsNot Nothing Then
            Base_FuelName = objBaseBoiler.Fuel.Name
        Else
            Base_FuelName = Util.FormatNumber(Decimal.MaxValue)
        End If

        If objProposedBoiler IsNot Nothing Then
            Proposed_FuelName = objProposedBoiler.Fuel.Name
        Else
            Proposed_FuelName = Util.FormatNumber(Decimal.MaxValue)
        End If
        ' CurUnit is fetched again before each measured row from the boiler equipment type and a
        ' field index. The same unit converts the value and supplies the symbol column, so the
        ' number and its printed unit always match.
        Dim CurUnit As GalviNor.Units.AMeasure.Unit = Nothing

        ' Three cases: proposed only, base only, or both. Each writes the same row sequence with
        ' placeholders in the missing column. The process steam reduction row appears only when a
        ' proposed boiler exists.
        If (objBaseBoiler Is Nothing) Then

            ' Each InputLine here is built as label, unit text, base column, proposed column. Fuel
            ' has no unit, so its unit column gets the placeholder.
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1205), Util.FormatNumber(Decimal.MaxValue), Util.FormatNumber(Decimal.MaxValue), Proposed_FuelName)
            InputList.Add(CurInputLine)

            CurUnit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, 1)
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1206), CurUnit.Symbol, Util.FormatNumber(Decimal.MaxValue), Util.FormatNumber(objProposedBoiler.Capacity.Value(CurUnit)))
            InputList.Add(CurInputLine)

            CurUnit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, 2)
            ' Steam production reads the mdblSteamProduced member of the boiler directly and
            ' converts it with unit index 2.
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(STR_STEAM_PRODUCTION), CurUnit.Symbol, Util.FormatNumber(Decimal.MaxValue), Util.FormatNumber(objProposedBoiler.mdblSteamProduced.Value(CurUnit)))
            InputList.Add(CurInputLine)

            CurUnit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, 37)
            ' Process steam reduction is shown for the proposed side only; its base column holds
            ' the placeholder here and in the both-sides branch.
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1256), CurUnit.Symbol, Util.FormatNumber(Decimal.MaxValue), Util.FormatNumber(objProposedBoiler.ProcessSteamReduction.Value(CurUnit)))
            InputList.Add(CurInputLine)

            CurUnit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, 3)
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1208), CurUnit.Symbol, Util.FormatNumber(Decimal.MaxValue), Util.FormatNumber(objProposedBoiler.OperatingPressure.Value(CurUnit)))
            InputList.Add(CurInputLine)

            CurUnit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, 4)
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1209), CurUnit.Symbol, Util.FormatNumber(Decimal.MaxValue), Util.FormatNumber(objProposedBoiler.Superheat.Value(CurUnit)))
            InputList.Add(CurInputLine)

            CurUnit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, 30)
            ' Steam temperature comes from the calculated actual results, not from a boiler input.
            ' The column therefore shows what BoilerCalculateActualResult produced for that side.
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1210), CurUnit.Symbol, Util.FormatNumber(Decimal.MaxValue), Util.FormatNumber(structProposedBoilerActualResult.SteamTemperature.Value(CurUnit)))
            InputList.Add(CurInputLine)

            ' Blowdown rate is printed as a plain number with a literal "%" in the unit column, so
            ' it does not go through the unit manager.
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1211), "%", Util.FormatNumber(Decimal.MaxValue), Util.FormatNumber(objProposedBoiler.BlowdownRate))
            InputList.Add(CurInputLine)

            'Current Line for Operating Hour
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1212), LanguageResources.ResourcesUtil.GetString(110), Util.FormatNumber(Decimal.MaxValue), Util.FormatNumber(objProposedBoiler.OperatingHours, 0))
            ' Operating hours are formatted with zero decimals, and the unit column holds a
            ' localized string instead of a unit symbol.
            InputList.Add(CurInputLine)

        ElseIf (objProposedBoiler Is Nothing) Then

            ' Base-only mirror of the branch above, with no process steam reduction row, so this
            ' table has one row fewer than in the other two cases.
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1205), Util.FormatNumber(Decimal.MaxValue), Base_FuelName, Util.FormatNumber(Decimal.MaxValue))
            InputList.Add(CurInputLine)

            CurUnit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, 1)
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1206), CurUnit.Symbol, Util.FormatNumber(objBaseBoiler.Capacity.Value(CurUnit)), Util.FormatNumber(Decimal.MaxValue))
            InputList.Add(CurInputLine)

            CurUnit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, 2)
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(STR_STEAM_PRODUCTION), CurUnit.Symbol, Util.FormatNumber(objBaseBoiler.mdblSteamProduced.Value(CurUnit)), Util.FormatNumber(Decimal.MaxValue))
            InputList.Add(CurInputLine)

            CurUnit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, 3)
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1208), CurUnit.Symbol, Util.FormatNumber(objBaseBoiler.OperatingPressure.Value(CurUnit)), Util.FormatNumber(Decimal.MaxValue))
            InputList.Add(CurInputLine)

            CurUnit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, 4)
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1209), CurUnit.Symbol, Util.FormatNumber(objBaseBoiler.Superheat.Value(CurUnit)), Util.FormatNumber(Decimal.MaxValue))
            InputList.Add(CurInputLine)

            CurUnit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, 30)
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1210), CurUnit.Symbol, Util.FormatNumber(structBoilerActualResult.SteamTemperature.Value(CurUnit)), Util.FormatNumber(Decimal.MaxValue))
            InputList.Add(CurInputLine)

            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1211), "%", Util.FormatNumber(objBaseBoiler.BlowdownRate), Util.FormatNumber(Decimal.MaxValue))
            InputList.Add(CurInputLine)


            'Current Line for Operating Hour
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1212), LanguageResources.ResourcesUtil.GetString(110), Util.FormatNumber(objBaseBoiler.OperatingHours, 0), Util.FormatNumber(Decimal.MaxValue))
            InputList.Add(CurInputLine)
        Else

            ' Both boilers exist. Each measured row converts both values with the same CurUnit, so
            ' the two columns can be compared directly under one symbol.
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1205), Util.FormatNumber(Decimal.MaxValue), Base_FuelName, Proposed_FuelName)
            InputList.Add(CurInputLine)

            CurUnit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, 1)
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1206), CurUnit.Symbol, Util.FormatNumber(objBaseBoiler.Capacity.Value(CurUnit)), Util.FormatNumber(objProposedBoiler.Capacity.Value(CurUnit)))
            InputList.Add(CurInputLine)

            CurUnit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, 2)
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(STR_STEAM_PRODUCTION), CurUnit.Symbol, Util.FormatNumber(objBaseBoiler.mdblSteamProduced.Value(CurUnit)), Util.FormatNumber(objProposedBoiler.mdblSteamProduced.Value(CurUnit)))
            InputList.Add(CurInputLine)

            CurUnit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, 37)
            ' A base boiler exists here too, yet only the proposed process steam reduction is
            ' written.
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1256), CurUnit.Symbol, Util.FormatNumber(Decimal.MaxValue), Util.FormatNumber(objProposedBoiler.ProcessSteamReduction.Value(CurUnit)))
            InputList.Add(CurInputLine)

            CurUnit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, 3)
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1208), CurUnit.Symbol, Util.FormatNumber(objBaseBoiler.OperatingPressure.Value(CurUnit)), Util.FormatNumber(objProposedBoiler.OperatingPressure.Value(CurUnit)))
            InputList.Add(CurInputLine)

            CurUnit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, 4)
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1209), CurUnit.Symbol, Util.FormatNumber(objBaseBoiler.Superheat.Value(CurUnit)), Util.FormatNumber(objProposedBoiler.Superheat.Value(CurUnit)))
            InputList.Add(CurInputLine)

            CurUnit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, 30)
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1210), CurUnit.Symbol, Util.FormatNumber(structBoilerActualResult.SteamTemperature.Value(CurUnit)), Util.FormatNumber(structProposedBoilerActualResult.SteamTemperature.Value(CurUnit)))
            InputList.Add(CurInputLine)

            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1211), "%", Util.FormatNumber(objBaseBoiler.BlowdownRate), Util.FormatNumber(objProposedBoiler.BlowdownRate))
            InputList.Add(CurInputLine)

            'Current Line for Operating Hour
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1212), LanguageResources.ResourcesUtil.GetString(110), Util.FormatNumber(objBaseBoiler.OperatingHours, 0), Util.FormatNumber(objProposedBoiler.OperatingHours, 0))
            InputList.Add(CurInputLine)
        End If

        ' Writes the input table. The returned document is the one that every later heading and
        ' table is added to.
        Document = ReportUtil.BuildTable_Input(Document, InputList)
        ' The combustion air rows are written only for a side whose IsUsingCombustion is set and
        ' whose Combustion exists. A side that fails either test gets placeholders. When both
        ' sides fail, no heading is added here, and InputList stays Nothing, so no table either.
        InputList = Nothing
        ' VB's And evaluates both operands, but each operand guards itself with OrElse or AndAlso,
        ' so no member of a Nothing boiler is read. Example: a base boiler without combustion and
        ' a proposed boiler with combustion and a Combustion object takes this first branch.
        If ((objBaseBoiler Is Nothing OrElse Not objBaseBoiler.IsUsingCombustion) _
            And (objProposedBoiler IsNot Nothing AndAlso objProposedBoiler.IsUsingCombustion AndAlso objProposedBoiler.Combustion IsNot Nothing)) Then

            ' The combustion air heading is added only inside a matching branch, so it never
            ' appears without its rows.
            CurParagraph = Document.LastSection.AddParagraph(LanguageResources.ResourcesUtil.GetString(1218), "Equipment sub section")
            CurParagraph.AddLineBreak()

            InputList = New List(Of InputLine)
            CurUnit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, 6)
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1214), CurUnit.Symbol, Util.FormatNumber(Decimal.MaxValue), Util.FormatNumber(objProposedBoiler.Combustion.InitialTemperature.Value(CurUnit)))
            InputList.Add(CurInputLine)

            ' Humidity is always read in relative humidity units, which matches the literal "%" in
            ' the unit column.
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1215), "%", Util.FormatNumber(Decimal.MaxValue), Util.FormatNumber(objProposedBoiler.Combustion.Humidity.Value(AirSteam.Units.Humidity.Unit.RelativeHumidity)))
            InputList.Add(CurInputLine)

        ElseIf ((objProposedBoiler Is Nothing OrElse Not objProposedBoiler.IsUsingCombustion) And (objBaseBoiler IsNot Nothing AndAlso objBaseBoiler.IsUsingCombustion AndAlso objBaseBoiler.Combustion IsNot Nothing)) Then

            ' Base-only combustion air: reached when the proposed side is missing or does not use
            ' combustion, and the base side uses combustion and has a Combustion object.
            CurParagraph = Document.LastSection.AddParagraph(LanguageResources.ResourcesUtil.GetString(1218), "Equipment sub section")
            CurParagraph.AddLineBreak()

            InputList = New List(Of InputLine)
            CurUnit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, 6)
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1214), CurUnit.Symbol, Util.FormatNumber(objBaseBoiler.Combustion.InitialTemperature.Value(CurUnit)), Util.FormatNumber(Decimal.MaxValue))
            InputList.Add(CurInputLine)

            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1215), "%", Util.FormatNumber(objBaseBoiler.Combustion.Humidity.Value(AirSteam.Units.Humidity.Unit.RelativeHumidity)), Util.FormatNumber(Decimal.MaxValue))
            InputList.Add(CurInputLine)

        ElseIf objBaseBoiler IsNot Nothing And objProposedBoiler IsNot Nothing AndAlso (objBaseBoiler.IsUsingCombustion And objProposedBoiler.IsUsingCombustion And (objBaseBoiler.Combustion IsNot Nothing And objProposedBoiler.Combustion IsNot Nothing)) Then

            ' Both sides use combustion. And binds tighter than AndAlso, so both null checks are
            ' evaluated first, and the parenthesised part runs only when both boilers exist. If
            ' both use combustion but either Combustion is Nothing, no branch matches.
            CurParagraph = Document.LastSection.AddParagraph(LanguageResources.ResourcesUtil.GetString(1218), "Equipment sub section")
            CurParagraph.AddLineBreak()

            InputList = New List(Of InputLine)
            CurUnit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, 6)
            ' Initial air temperature uses unit index 6 for both columns.
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1214), CurUnit.Symbol, Util.FormatNumber(objBaseBoiler.Combustion.InitialTemperature.Value(CurUnit)), Util.FormatNumber(objProposedBoiler.Combustion.InitialTemperature.Value(CurUnit)))
            InputList.Add(CurInputLine)

            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1215), "%", Util.FormatNumber(objBaseBoiler.Combustion.Humidity.Value(AirSteam.Units.Humidity.Unit.RelativeHumidity)), Util.FormatNumber(objProposedBoiler.Combustion.Humidity.Value(AirSteam.Units.Humidity.Unit.RelativeHumidity)))
            InputList.Add(CurInputLine)
        End If


        Document = ReportUtil.BuildTable_Input(Document, InputList)

        'Fluegases
        CurParagraph = Document.LastSection.AddParagraph(LanguageResources.ResourcesUtil.GetString(STR_FLUEGAS), "Equipment sub section")
        CurParagraph.AddLineBreak()

        InputList = New List(Of InputLine)

        ' Preheater values start as "No" with a placeholder temperature; only the branches below
        ' switch a side to "Yes" and read its temperature.
        Dim Base_HasFeedwaterPreeheater As String = LanguageResources.ResourcesUtil.GetString(STR_NO)
        Dim Base_InletFeedwaterTemperature As String = Util.FormatNumber(Decimal.MaxValue)
        Dim Proposed_HasFeedwaterPreeheater As String = LanguageResources.ResourcesUtil.GetString(STR_NO)
        Dim Proposed_InletFeedwaterTemperature As String = Util.FormatNumber(Decimal.MaxValue)

        ' The three conditions match those of the combustion air section word for word, so both
        ' sections always pick the same case.
        If ((objBaseBoiler Is Nothing OrElse Not objBaseBoiler.IsUsingCombustion) And (objProposedBoiler IsNot Nothing AndAlso objProposedBoiler.IsUsingCombustion AndAlso objProposedBoiler.Combustion IsNot Nothing)) Then
            ' ExcessAirCalculation selects the quantity: 0 shows ExcessAir at default precision,
            ' and any other value shows FlueGasO2Percentage with two decimals.
            ' ExcessAirCalculationToString builds the row label from the same setting, so the
            ' label matches the number.
            If (objProposedBoiler.Combustion.ExcessAirCalculation = 0) Then
                CurInputLine = New InputLine(GalviNor.Combustion.CombustionUtil.ExcessAirCalculationToString(objProposedBoiler.Combustion.ExcessAirCalculation), "%", Util.FormatNumber(Decimal.MaxValue), Util.FormatNumber(objProposedBoiler.Combustion.ExcessAir))

            Else
                CurInputLine = New InputLine(GalviNor.Combustion.CombustionUtil.ExcessAirCalculationToString(objProposedBoiler.Combustion.ExcessAirCalculation), "%", Util.FormatNumber(Decimal.MaxValue), Util.FormatNumber(objProposedBoiler.Combustion.FlueGasO2Percentage, 2))
            End If
            InputList.Add(CurInputLine)

            ' The label of the CO row depends on COLevelType; the unit column is fixed to "ppm".
            CurInputLine = New InputLine(GalviNor.Combustion.CombustionUtil.CombustionairCOtoString(objProposedBoiler.Combustion.COLevelType), "ppm", Util.FormatNumber(Decimal.MaxValue), Util.FormatNumber(objProposedBoiler.Combustion.COLevel))
            InputList.Add(CurInputLine)

            ' Unit 11 is fetched before the preheater test, so the same unit converts the inlet
            ' temperature and supplies the symbol in the conditional row below.
            CurUnit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, 11)
            If objProposedBoiler.Combustion.IsUsingLoadPreheater Then
                Proposed_HasFeedwaterPreeheater = LanguageResources.ResourcesUtil.GetString(STR_YES)
                Proposed_InletFeedwaterTemperature = Util.FormatNumber(objProposedBoiler.Combustion.FlueGasTemperatureBeforeLoadPreheater.Value(CurUnit))
            Else
                Proposed_InletFeedwaterTemperature = Util.FormatNumber(Decimal.MaxValue)
            End If

            ' The preheater row holds Yes/No text, so its unit column gets the placeholder.
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1220), Util.FormatNumber(Decimal.MaxValue), Util.FormatNumber(Decimal.MaxValue), Proposed_HasFeedwaterPreeheater)
            InputList.Add(CurInputLine)

            ' The flue gas temperature before the preheater is listed only when a preheater is
            ' used. Otherwise the whole row is left out instead of being filled with a
            ' placeholder.
            If objProposedBoiler.Combustion.IsUsingLoadPreheater Then
                CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1222), CurUnit.Symbol, Util.FormatNumber(Decimal.MaxValue), Proposed_InletFeedwaterTemperature)
                InputList.Add(CurInputLine)
            End If

            CurUnit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, 12)
            ' The final flue gas temperature is written in every combustion case and uses its own
            ' unit index, 12.
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1224), CurUnit.Symbol, Util.FormatNumber(Decimal.MaxValue), Util.FormatNumber(objProposedBoiler.Combustion.FlueGasFinalTemperature.Value(CurUnit)))
            InputList.Add(CurInputLine)

        ElseIf ((objProposedBoiler Is Nothing OrElse Not objProposedBoiler.IsUsingCombustion) And (objBaseBoiler IsNot Nothing AndAlso objBaseBoiler.IsUsingCombustion AndAlso objBaseBoiler.Combustion IsNot Nothing)) Then
            ' Base-only counterpart of the branch above, with the same choice between ExcessAir
            ' and a two-decimal O2 percentage.
            If (objBaseBoiler.Combustion.ExcessAirCalculation = 0) Then
                CurInputLine = New InputLine(GalviNor.Combustion.CombustionUtil.ExcessAirCalculationToString(objBaseBoiler.Combustion.ExcessAirCalculation), "%", Util.FormatNumber(objBaseBoiler.Combustion.ExcessAir), Util.FormatNumber(Decimal.MaxValue))
            Else
                CurInputLine = New InputLine(GalviNor.Combustion.CombustionUtil.ExcessAirCalculationToString(objBaseBoiler.Combustion.ExcessAirCalculation), "%", Util.FormatNumber(objBaseBoiler.Combustion.FlueGasO2Percentage, 2), Util.FormatNumber(Decimal.MaxValue))
            End If
            InputList.Add(CurInputLine)

            CurInputLine = New InputLine(GalviNor.Combustion.CombustionUtil.CombustionairCOtoString(objBaseBoiler.Combustion.COLevelType), "ppm", Util.FormatNumber(objBaseBoiler.Combustion.COLevel), Util.FormatNumber(Decimal.MaxValue))
            InputList.Add(CurInputLine)

            CurUnit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, 11)

            If objBaseBoiler.Combustion.IsUsingLoadPreheater Then
                Base_HasFeedwaterPreeheater = LanguageResources.ResourcesUtil.GetString(STR_YES)
                Base_InletFeedwaterTemperature = Util.FormatNumber(objBaseBoiler.Combustion.FlueGasTemperatureBeforeLoadPreheater.Value(CurUnit))
            Else
                Base_InletFeedwaterTemperature = Util.FormatNumber(Decimal.MaxValue)
            End If

            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1220), Util.FormatNumber(Decimal.MaxValue), Base_HasFeedwaterPreeheater, Util.FormatNumber(Decimal.MaxValue))
            InputList.Add(CurInputLine)

            If objBaseBoiler.Combustion.IsUsingLoadPreheater Then
                ' Base_InletFeedwaterTemperature is already formatted text, so it is passed as is.
                CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1222), CurUnit.Symbol, Base_InletFeedwaterTemperature, Util.FormatNumber(Decimal.MaxValue))
                InputList.Add(CurInputLine)
            End If

            CurUnit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, 12)
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1224), CurUnit.Symbol, Util.FormatNumber(objBaseBoiler.Combustion.FlueGasFinalTemperature.Value(CurUnit)), Util.FormatNumber(Decimal.MaxValue))
            InputList.Add(CurInputLine)

        ElseIf objBaseBoiler IsNot Nothing And objProposedBoiler IsNot Nothing AndAlso (objBaseBoiler.IsUsingCombustion And objProposedBoiler.IsUsingCombustion And (objBaseBoiler.Combustion IsNot Nothing And objProposedBoiler.Combustion IsNot Nothing)) Then
            ' In the both-sides case, the row label and the choice between ExcessAir and
            ' FlueGasO2Percentage follow the base boiler's ExcessAirCalculation, and the proposed
            ' column shows that same quantity. Example: if base is 0 and proposed is nonzero, both
            ' columns show ExcessAir.
            If (objBaseBoiler.Combustion.ExcessAirCalculation = 0) Then
                CurInputLine = New InputLine(GalviNor.Combustion.CombustionUtil.ExcessAirCalculationToString(objBaseBoiler.Combustion.ExcessAirCalculation), "%", Util.FormatNumber(objBaseBoiler.Combustion.ExcessAir), Util.FormatNumber(objProposedBoiler.Combustion.ExcessAir))
            Else
                CurInputLine = New InputLine(GalviNor.Combustion.CombustionUtil.ExcessAirCalculationToString(objBaseBoiler.Combustion.ExcessAirCalculation), "%", Util.FormatNumber(objBaseBoiler.Combustion.FlueGasO2Percentage, 2), Util.FormatNumber(objProposedBoiler.Combustion.FlueGasO2Percentage, 2))
            End If
            InputList.Add(CurInputLine)

            CurInputLine = New InputLine(GalviNor.Combustion.CombustionUtil.CombustionairCOtoString(objBaseBoiler.Combustion.COLevelType), "ppm", Util.FormatNumber(objBaseBoiler.Combustion.COLevel), Util.FormatNumber(objProposedBoiler.Combustion.COLevel))
            InputList.Add(CurInputLine)

            CurUnit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, 11)

            If objBaseBoiler.Combustion.IsUsingLoadPreheater Then
                Base_HasFeedwaterPreeheater = LanguageResources.ResourcesUtil.GetString(STR_YES)
                Base_InletFeedwaterTemperature = Util.FormatNumber(objBaseBoiler.Combustion.FlueGasTemperatureBeforeLoadPreheater.Value(CurUnit))
            Else
                Base_InletFeedwaterTemperature = Util.FormatNumber(Decimal.MaxValue)
            End If

            ' Each side's preheater values are set on their own, so one side can show "Yes" and a
            ' temperature while the other keeps "No" and the placeholder.
            If objProposedBoiler.Combustion.IsUsingLoadPreheater Then
                Proposed_HasFeedwaterPreeheater = LanguageResources.ResourcesUtil.GetString(STR_YES)
                Proposed_InletFeedwaterTemperature = Util.FormatNumber(objProposedBoiler.Combustion.FlueGasTemperatureBeforeLoadPreheater.Value(CurUnit))
            Else
                Proposed_InletFeedwaterTemperature = Util.FormatNumber(Decimal.MaxValue)
            End If

            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1220), Util.FormatNumber(Decimal.MaxValue), Base_HasFeedwaterPreeheater, Proposed_HasFeedwaterPreeheater)
            InputList.Add(CurInputLine)

            CurUnit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, 11)
            ' The inlet temperature row appears when either side uses a preheater. The side
            ' without one shows the placeholder set above; for example, a base with a preheater
            ' and a proposed boiler without one gives a base temperature and a proposed
            ' placeholder.
            If objBaseBoiler.Combustion.IsUsingLoadPreheater Or objProposedBoiler.Combustion.IsUsingLoadPreheater Then
                CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1222), CurUnit.Symbol, Base_InletFeedwaterTemperature, Proposed_InletFeedwaterTemperature)
                InputList.Add(CurInputLine)
            End If

            CurUnit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILER, 12)
            CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1224), CurUnit.Symbol, Util.FormatNumber(objBaseBoiler.Combustion.FlueGasFinalTemperature.Value(CurUnit)), Util.FormatNumber(objProposedBoiler.Combustion.FlueGasFinalTemperature.Value(CurUnit)))
            InputList.Add(CurInputLine)

        End If
        ' Writes the flue gas table whether or not any rows were added.
        Document = ReportUtil.BuildTable_Input(Document, InputList)

        'Links & Connections
        CurParagraph = Document.LastSection.AddParagraph(LanguageResources.ResourcesUtil.GetString(STR_CONNECTION), "Equipment sub section")
            CurParagraph.AddLineBreak()

        InputList = New List(Of InputLine)


        ' Connection target per side: the deaerator name when HasDeaeratorInPlace is set,
        ' otherwise FeedWaterName. The placeholder stays when the chosen name is null or empty, or
        ' when the boiler is missing.
        Dim Base_FeedWaterName As String = Util.FormatNumber(Decimal.MaxValue)
        Dim Proposed_FeedWaterName As String = Util.FormatNumber(Decimal.MaxValue)

        If objBaseBoiler IsNot Nothing Then
            If objBaseBoiler.HasDeaeratorInPlace Then
                If Not Util.IsNullOrEmptyString(objBaseBoiler.DeaeratorName) Then
                    Base_FeedWaterName = objBaseBoiler.DeaeratorName
                End If
            Else
                If Not Util.IsNullOrEmptyString(objBaseBoiler.FeedWaterName) Then
                    Base_FeedWaterName = objBaseBoiler.FeedWaterName
                End If
            End If
        Else
            Base_FeedWaterName = Util.FormatNumber(Decimal.MaxValue)
        End If

        If objProposedBoiler IsNot Nothing Then
            If objProposedBoiler.HasDeaeratorInPlace Then
                If Not Util.IsNullOrEmptyString(objProposedBoiler.DeaeratorName) Then
                    Proposed_FeedWaterName = objProposedBoiler.DeaeratorName
                End If
            Else
                If Not Util.IsNullOrEmptyString(objProposedBoiler.FeedWaterName) Then
                    Proposed_FeedWaterName = objProposedBoiler.FeedWaterName
                End If
            End If
        Else
            Proposed_FeedWaterName = Util.FormatNumber(Decimal.MaxValue)
        End If

        ' Label 1227 is used for a side with a deaerator in place and 1228 for one without. Here
        ' the base is Nothing, so the proposed boiler is set because of the early return.
        ' Connection rows carry no unit, so the unit column is always the placeholder.
        If (objBaseBoiler Is Nothing) Then
            If (objProposedBoiler.HasDeaeratorInPlace) Then
                CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1227), Util.FormatNumber(Decimal.MaxValue), Util.FormatNumber(Decimal.MaxValue), Proposed_FeedWaterName)
                InputList.Add(CurInputLine)
            Else
                CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1228), Util.FormatNumber(Decimal.MaxValue), Util.FormatNumber(Decimal.MaxValue), Proposed_FeedWaterName)
                InputList.Add(CurInputLine)
            End If
        ElseIf (objProposedBoiler Is Nothing) Then
            If (objBaseBoiler.HasDeaeratorInPlace) Then
                CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1227), Util.FormatNumber(Decimal.MaxValue), Base_FeedWaterName, Util.FormatNumber(Decimal.MaxValue))
                InputList.Add(CurInputLine)
            Else
                CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1228), Util.FormatNumber(Decimal.MaxValue), Base_FeedWaterName, Util.FormatNumber(Decimal.MaxValue))
                InputList.Add(CurInputLine)
            End If
        Else
            ' When both sides have the same kind of connection, one row holds both names. When
            ' they differ, two rows are written, each filled only on the side that has that kind.
            ' Example: base with a deaerator and proposed without gives a 1227 row with the base
            ' name and a 1228 row with the proposed name.
            If (objBaseBoiler.HasDeaeratorInPlace And objProposedBoiler.HasDeaeratorInPlace) Then
                CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1227), Util.FormatNumber(Decimal.MaxValue), Base_FeedWaterName, Proposed_FeedWaterName)
                InputList.Add(CurInputLine)
            ElseIf (Not objBaseBoiler.HasDeaeratorInPlace And Not objProposedBoiler.HasDeaeratorInPlace) Then
                CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1228), Util.FormatNumber(Decimal.MaxValue), Base_FeedWaterName, Proposed_FeedWaterName)
                InputList.Add(CurInputLine)
            ElseIf (objBaseBoiler.HasDeaeratorInPlace And Not objProposedBoiler.HasDeaeratorInPlace) Then
                CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1227), Util.FormatNumber(Decimal.MaxValue), Base_FeedWaterName, Util.FormatNumber(Decimal.MaxValue))
                InputList.Add(CurInputLine)

                CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1228), Util.FormatNumber(Decimal.MaxValue), Util.FormatNumber(Decimal.MaxValue), Proposed_FeedWaterName)
                InputList.Add(CurInputLine)
            Else
                CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1227), Util.FormatNumber(Decimal.MaxValue), Util.FormatNumber(Decimal.MaxValue), Proposed_FeedWaterName)
                InputList.Add(CurInputLine)

                CurInputLine = New InputLine(LanguageResources.ResourcesUtil.GetString(1228), Util.FormatNumber(Decimal.MaxValue), Base_FeedWaterName, Util.FormatNumber(Decimal.MaxValue))
                InputList.Add(CurInputLine)
            End If
        End If

        ' Connections go through BuildTable_BoilerConnection, not BuildTable_Input, though the
        ' rows are the same InputLine type.
        Document = ReportUtil.BuildTable_BoilerConnection(Document, InputList)

        'Results
        Dim BaseActualResult As structBoilerActualResults = BoilerCalculateActualResult(objBaseBoiler, False)
        Dim ProposedActualResult As structBoilerActualResults = BoilerCalculateActualResult(objProposedBoiler, True)
        Dim StructLineNode As structBoilerLineNodes = New structBoilerLineNodes(BaseActualResult, ProposedActualResult, Me)

        CurParagraph = Document.LastSection.AddParagraph(LanguageResources.ResourcesUtil.GetString(STR_RESULTS), "Equipment sub section")
            CurParagraph.AddLineBreak()

        ' The order of the Add calls below sets the row order of the results table.
        CurListAbstractLineNode = New List(Of AbstractLineNode)

        CurListAbstractLineNode.Add(StructLineNode.BoilerFuelToSteamEfficiency) 'Fuel to Steam Efficiency
        CurListAbstractLineNode.Add(StructLineNode.SteamProductionResults) 'Steam Production from Boiler
        CurListAbstractLineNode.Add(StructLineNode.SteamUsers) 'Steam Users at Boiler Operating Pressure
        CurListAbstractLineNode.Add(StructLineNode.AnnualFuelConsumption) 'Annual Fuel Consumption
        CurListAbstractLineNode.Add(StructLineNode.CombustionAirFlowRate) 'Combustion Air Flow Rate
        CurListAbstractLineNode.Add(StructLineNode.EnergyFlueGas) 'Flue Gas Energy
        CurListAbstractLineNode.Add(StructLineNode.EnergyBlowdown) 'Blowdown Energy
        CurListAbstractLineNode.Add(StructLineNode.SteamCost) 'Specific Steam Cost
        CurListAbstractLineNode.Add(StructLineNode.CO2Emissions) 'CO2 Emissions
        CurListAbstractLineNode.Add(StructLineNode.AnnualFuelCost) 'Annual Fuel Cost

        ' Writes the results table; the document it returns is what this method gives back to the
        ' caller.
        Document = ReportUtil.BuildTable_Results(Document, CurListAbstractLineNode)
        Return Document

    End Function
#End Region

End Class
End Namespace
