' Writes the material-load section of a report into a MigraDoc document, comparing the load data
' of a base and a proposed direct furnace side by side. The shared routine first picks one of
' three layouts, depending on whether only the proposed furnace, only the base furnace, or both
' are supplied. It then adds a heading paragraph to the document's last section and collects one
' InputLine per quantity, holding a label, a unit symbol, a base value and a proposed value. Each
' physical quantity is converted through the unit that the supplied unit manager gives for that
' direct-furnace field. The finished list goes to ReportUtil.BuildTable_Input, and the document it
' returns replaces the caller's reference through the ByRef parameter. No instance state is
' touched; the only shared value is the reacting-percentage threshold constant.
Imports GalviNor.Integration.Framework.BaseFramework.Data
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Reporting
Imports GalviNor.Integration.Framework.ThermalEquipment.FilteringProcess
Imports GalviNor.Integration.Framework.ThermalEquipment.IntegrationProcess
Imports GalviNor.Integration.Framework.ThermalEquipment.IST45Process
Imports GalviNor.Integration.Framework.ThermalEquipment.BrickLibrary
Imports GalviNor.Combustion.PhysicalClasses
Imports GalviNor.Integration.Framework.ThermalEquipment.LiquidProcess
Imports GalviNor.Combustion.PhysicalClasses.ThermalProperties
Imports GalviNor.Util.Collections
Imports GalviNor.CustomControls
Imports GalviNor.Integration.BaseFramework.ImportExport.Data
Imports GalviNor.Integration.Framework.ThermalEquipment.Regenerators
Imports GalviNor.Util
Imports MigraDocCore.DocumentObjectModel
Imports MigraDocCore.RtfRendering
Imports GalviNor.Integration.Framework.BaseFramework.Units
Imports GalviNor.Combustion.PhysicalClasses.InternalProcessData.External
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Combustion.PhysicalClasses.Chemical_Reactions
Imports GalviNor.Combustion.PhysicalClasses.Chemical_Reactions.Reactants
Imports GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace


Namespace ThermalEquipment
Partial Public Class ThermalEquipmentController
    Inherits AComplexUtilityController

    Implements IHRToFurnaceTunnel

    ''' <summary>
    ''' A reacting percentage at or below this value counts as zero.
    ''' </summary>
    Private Const DivideByZeroTest As Decimal = 0

#Region "Identified&IO"

#Region "Eqp100"
    ''' <summary>
    ''' Generates the material load report.
    ''' </summary>
    ''' <param name="Document">The document.</param>
    ''' <param name="Base">The base.</param>
    ''' <param name="Proposed">The proposed.</param>
    Private Shared Sub GenerateMaterialLoadReport(ByRef Document As Document, Base As Direct_Furnace.IDirectFurnace, Proposed As Direct_Furnace.IDirectFurnace, UnitManager As AUnitManager)
        ' Nothing is written when neither furnace is supplied. When exactly one is supplied, the
        ' matching branch below fills only that furnace's column and leaves the other column as an
        ' empty string. Both operands of And are plain null tests, so evaluating both has no side
        ' effects.
        If Base Is Nothing And Proposed Is Nothing Then Exit Sub
        ' Every quantity below is converted through a unit taken from this manager, so without one
        ' the method returns before the heading is written, and the document is left unchanged.
        If UnitManager Is Nothing Then Exit Sub

        ' The heading paragraph handle is kept only long enough to append the line break that
        ' follows the heading.
        Dim Document_Paragraph As MigraDocCore.DocumentObjectModel.Paragraph = Nothing
        ' One variable is reused for every row; each row is a New instance before it is added, so
        ' the list never holds the same object twice.
        Dim Document_Line As GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine
        ' Refreshed from the unit manager before each quantity, and the same unit is then used for
        ' the symbol column and for converting the value, so the printed number always matches the
        ' printed symbol.
        Dim Document_Unit As GalviNor.Units.AMeasure.Unit = Nothing
        ' Rows are collected here in display order and turned into a single table after the
        ' branch, so the order of the Add calls is the order of the table rows.
        Dim Document_ListOfInputs As New List(Of GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine)
        ' Proposed-only layout: every value goes in the fourth InputLine argument, and the third,
        ' the base column, is an empty string.
        If Base Is Nothing Then
            ' The heading goes into the document's last section, so the caller must already have
            ' added the section where this part belongs. The second argument is the paragraph
            ' style name, which supplies the heading's formatting.
            Document_Paragraph = Document.LastSection.AddParagraph(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10076), "Equipment sub section")
            ' The break after the heading keeps the table, which is added after the branch, apart
            ' from the heading text.
            Document_Paragraph.AddLineBreak()

            ' Text rows such as the description pass an empty unit symbol, because no conversion
            ' applies to them.
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10100), "", "", Proposed.MaterialDescription)
            Document_ListOfInputs.Add(Document_Line)

            ' The material type is an enum value and is shown as the text that
            ' DirectFurnaceEnumFunctions gives for it.
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10101), "", "", DirectFurnaceEnumFunctions.FurnaceMaterialTypeToString(Proposed.MaterialType))
            Document_ListOfInputs.Add(Document_Line)

            ' The fusing flag is always shown as a row, even when it is false, so the reader can
            ' tell why the fusing rows may be missing.
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10102), "", "", Formatbooleanresults(Proposed.IsFusing))
            Document_ListOfInputs.Add(Document_Line)
            ' The fusing temperature and latent heat rows exist only for a fusing material; for a
            ' non-fusing one the table skips straight to the inlet flow rate.
            If (Proposed.IsFusing) Then
                ' Each quantity asks the unit manager for the unit tied to its own
                ' enumDirectFurnace field, so different rows can use different unit systems.
                Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.FusingTemperature)
                ' FormatNumber is called here without a precision argument, so it uses its default
                ' number of decimals, unlike the flow, humidity and energy rows below.
                Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10104), Document_Unit.Symbol, "", Util.UtilModule.FormatNumber(Proposed.FusingTemperature.Value(Document_Unit)))
                Document_ListOfInputs.Add(Document_Line)
                ' The latent heat takes a fresh unit lookup rather than reusing the temperature
                ' unit, because it is a different kind of quantity.
                Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.FusingLatentHeat)
                Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10103), Document_Unit.Symbol, "", Util.UtilModule.FormatNumber(Proposed.FusingLatentHeat.Value(Document_Unit)))
                Document_ListOfInputs.Add(Document_Line)
            End If
            ' Inlet and outlet rows come in pairs: flow, temperature, humidity and specific heat
            ' in, then the same four out, each with its own unit lookup.
            Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.LoadFlowrateIn)
            ' Flow rates are printed with 2 plus the unit's DecimalPrecisionBonus decimals. For
            ' example, with a bonus of 1 the value shows 3 decimals, and with a bonus of 0 it
            ' shows 2, so units with small numbers keep their significant digits.
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10105), Document_Unit.Symbol, "", Util.UtilModule.FormatNumber(Proposed.FlowLoadIn.Value(Document_Unit), 2 + Document_Unit.DecimalPrecisionBonus))
            Document_ListOfInputs.Add(Document_Line)
            ' The temperature uses the default precision of FormatNumber and no bonus, so changing
            ' a unit's bonus affects only the flow-rate rows.
            Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.TemperatureIn)
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10107), Document_Unit.Symbol, "", Util.UtilModule.FormatNumber(Proposed.TemperatureIn.Value(Document_Unit)))
            Document_ListOfInputs.Add(Document_Line)
            ' Humidity is always printed with exactly 2 decimals, whatever bonus its unit carries.
            Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.HumidityIn)
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10109), Document_Unit.Symbol, "", Util.UtilModule.FormatNumber(Proposed.HumidityIn.Value(Document_Unit), 2))
            Document_ListOfInputs.Add(Document_Line)
            ' The inlet specific heat is converted through its own unit, like the other physical
            ' quantities, and printed at the default precision.
            Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.CpIn)
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10111), Document_Unit.Symbol, "", Util.UtilModule.FormatNumber(Proposed.CpIn.Value(Document_Unit)))
            Document_ListOfInputs.Add(Document_Line)
            ' The outlet flow follows the same 2-plus-bonus precision rule as the inlet flow, so
            ' the two rows line up digit for digit in the same unit.
            Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.LoadFlowrateOut)
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10106), Document_Unit.Symbol, "", Util.UtilModule.FormatNumber(Proposed.FlowLoadOut.Value(Document_Unit), 2 + Document_Unit.DecimalPrecisionBonus))
            Document_ListOfInputs.Add(Document_Line)
            ' The outlet temperature uses its own TemperatureOut unit lookup, even though it is
            ' the same kind of quantity as the inlet temperature.
            Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.TemperatureOut)
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10108), Document_Unit.Symbol, "", Util.UtilModule.FormatNumber(Proposed.TemperatureOut.Value(Document_Unit)))
            Document_ListOfInputs.Add(Document_Line)
            ' The outlet humidity is printed with 2 decimals, matching the inlet row.
            Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.HumidityOut)
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10110), Document_Unit.Symbol, "", Util.UtilModule.FormatNumber(Proposed.HumidityOut.Value(Document_Unit), 2))
            Document_ListOfInputs.Add(Document_Line)
            ' The outlet specific heat closes the block of converted in/out quantities.
            Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.CpOut)
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10112), Document_Unit.Symbol, "", Util.UtilModule.FormatNumber(Proposed.CpOut.Value(Document_Unit)))
            Document_ListOfInputs.Add(Document_Line)
            ' The reacting percentage is a plain number rather than a unit-bearing quantity, so it
            ' is formatted directly and labelled with a fixed percent sign.
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10113), "%", "", Util.UtilModule.FormatNumber(Proposed.MaterialPercentageReacting))
            Document_ListOfInputs.Add(Document_Line)
            ' The released-energy row appears only when the reacting percentage is above the
            ' threshold constant. For example, 0 % omits the row, while 12.5 % adds it, converted
            ' through the MaterialEnergyReleased unit.
            If Proposed.MaterialPercentageReacting > DivideByZeroTest Then
                Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.MaterialEnergyReleased)
                ' Released energy is printed with a single decimal place.
                Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10114), Document_Unit.Symbol, "", Util.UtilModule.FormatNumber(Proposed.MaterialEnergyReleased.Value(Document_Unit), 1))
                Document_ListOfInputs.Add(Document_Line)
            End If
            ' The CO, CO2 and O2 rows are plain numbers with a fixed "kJ/kg" label. They are not
            ' passed through the unit manager, so user unit settings never change these three
            ' rows.
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10115), "kJ/kg", "", Util.UtilModule.FormatNumber(Proposed.COReleased))
            Document_ListOfInputs.Add(Document_Line)
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10116), "kJ/kg", "", Util.UtilModule.FormatNumber(Proposed.CO2Released))
            Document_ListOfInputs.Add(Document_Line)
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10117), "kJ/kg", "", Util.UtilModule.FormatNumber(Proposed.O2Released))
            Document_ListOfInputs.Add(Document_Line)
        ElseIf Proposed Is Nothing Then
            ' Base-only layout: it mirrors the proposed-only rows above, but every value goes in
            ' the third InputLine argument, and the fourth, the proposed column, is empty.
            Document_Paragraph = Document.LastSection.AddParagraph(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10076), "Equipment sub section")
            Document_Paragraph.AddLineBreak()

            ' The description fills the base column here and leaves the proposed column blank, as
            ' in every row of this branch.
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10100), "", Base.MaterialDescription, "")
            Document_ListOfInputs.Add(Document_Line)

            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10101), "", DirectFurnaceEnumFunctions.FurnaceMaterialTypeToString(Base.MaterialType), "")
            Document_ListOfInputs.Add(Document_Line)
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10102), "", Formatbooleanresults(Base.IsFusing), "")
            Document_ListOfInputs.Add(Document_Line)
            ' Fusing rows depend only on the base furnace in this branch, since no proposed
            ' furnace exists.
            If (Base.IsFusing) Then
                Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.FusingTemperature)
                ' Base values are converted with the same units and precision rules as in the
                ' proposed-only branch, so a base-only table and a proposed-only table read the
                ' same way.
                Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10104), Document_Unit.Symbol, Util.UtilModule.FormatNumber(Base.FusingTemperature.Value(Document_Unit)), "")
                Document_ListOfInputs.Add(Document_Line)
                Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.FusingLatentHeat)
                Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10103), Document_Unit.Symbol, Util.UtilModule.FormatNumber(Base.FusingLatentHeat.Value(Document_Unit)), "")
                Document_ListOfInputs.Add(Document_Line)
            End If
            Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.LoadFlowrateIn)
            ' The flow rate again uses 2 plus the unit's DecimalPrecisionBonus decimals, placed in
            ' the base column.
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10105), Document_Unit.Symbol, Util.UtilModule.FormatNumber(Base.FlowLoadIn.Value(Document_Unit), 2 + Document_Unit.DecimalPrecisionBonus), "")
            Document_ListOfInputs.Add(Document_Line)
            Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.TemperatureIn)
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10107), Document_Unit.Symbol, Util.UtilModule.FormatNumber(Base.TemperatureIn.Value(Document_Unit)), "")
            Document_ListOfInputs.Add(Document_Line)
            Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.HumidityIn)
            ' Humidity keeps its fixed 2 decimals in the base column too.
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10109), Document_Unit.Symbol, Util.UtilModule.FormatNumber(Base.HumidityIn.Value(Document_Unit), 2), "")
            Document_ListOfInputs.Add(Document_Line)
            Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.CpIn)
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10111), Document_Unit.Symbol, Util.UtilModule.FormatNumber(Base.CpIn.Value(Document_Unit)), "")
            Document_ListOfInputs.Add(Document_Line)
            Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.LoadFlowrateOut)
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10106), Document_Unit.Symbol, Util.UtilModule.FormatNumber(Base.FlowLoadOut.Value(Document_Unit), 2 + Document_Unit.DecimalPrecisionBonus), "")
            Document_ListOfInputs.Add(Document_Line)
            Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.TemperatureOut)
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10108), Document_Unit.Symbol, Util.UtilModule.FormatNumber(Base.TemperatureOut.Value(Document_Unit)), "")
            Document_ListOfInputs.Add(Document_Line)
            Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.HumidityOut)
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10110), Document_Unit.Symbol, Util.UtilModule.FormatNumber(Base.HumidityOut.Value(Document_Unit), 2), "")
            Document_ListOfInputs.Add(Document_Line)
            Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.CpOut)
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10112), Document_Unit.Symbol, Util.UtilModule.FormatNumber(Base.CpOut.Value(Document_Unit)), "")
            Document_ListOfInputs.Add(Document_Line)
            ' The base reacting percentage is formatted as a plain number beside a fixed percent
            ' sign, with no unit lookup.
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10113), "%", Util.UtilModule.FormatNumber(Base.MaterialPercentageReacting), "")
            Document_ListOfInputs.Add(Document_Line)
            ' The released-energy row is shown only when the base reacting percentage exceeds the
            ' threshold; otherwise the table goes straight to the gas rows.
            If Base.MaterialPercentageReacting > DivideByZeroTest Then
                Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.MaterialEnergyReleased)
                Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10114), Document_Unit.Symbol, Util.UtilModule.FormatNumber(Base.MaterialEnergyReleased.Value(Document_Unit), 1), "")
                Document_ListOfInputs.Add(Document_Line)
            End If
            ' The gas rows for the base furnace use the same fixed "kJ/kg" label and raw values as
            ' in the proposed-only branch.
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10115), "kJ/kg", Util.UtilModule.FormatNumber(Base.COReleased), "")
            Document_ListOfInputs.Add(Document_Line)
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10116), "kJ/kg", Util.UtilModule.FormatNumber(Base.CO2Released), "")
            Document_ListOfInputs.Add(Document_Line)
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10117), "kJ/kg", Util.UtilModule.FormatNumber(Base.O2Released), "")
            Document_ListOfInputs.Add(Document_Line)
        Else
            ' Both-furnaces layout: each row carries the base value in the third argument and the
            ' proposed value in the fourth, so the table compares them line by line.
            Document_Paragraph = Document.LastSection.AddParagraph(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10076), "Equipment sub section")
            Document_Paragraph.AddLineBreak()

            ' Description and material type are shown as they are for each side, with no unit
            ' column.
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10100), "", Base.MaterialDescription, Proposed.MaterialDescription)
            Document_ListOfInputs.Add(Document_Line)
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10101), "", DirectFurnaceEnumFunctions.FurnaceMaterialTypeToString(Base.MaterialType), DirectFurnaceEnumFunctions.FurnaceMaterialTypeToString(Proposed.MaterialType))
            Document_ListOfInputs.Add(Document_Line)

            ' The fusing flag of each furnace gets its own column, so a reader can see when only
            ' one of them fuses.
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10102), "", Formatbooleanresults(Base.IsFusing), Formatbooleanresults(Proposed.IsFusing))
            Document_ListOfInputs.Add(Document_Line)
            ' Or evaluates both flags. The fusing rows appear when either furnace fuses, and then
            ' both columns are filled from each furnace's own fusing properties, whether or not
            ' that furnace fuses.
            If (Base.IsFusing Or Proposed.IsFusing) Then
                Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.FusingTemperature)
                ' One unit lookup serves both columns, so the base and proposed temperatures are
                ' always shown in the same unit and can be compared directly.
                Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10104), Document_Unit.Symbol, Util.UtilModule.FormatNumber(Base.FusingTemperature.Value(Document_Unit)), Util.UtilModule.FormatNumber(Proposed.FusingTemperature.Value(Document_Unit)))
                Document_ListOfInputs.Add(Document_Line)
                Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.FusingLatentHeat)
                Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10103), Document_Unit.Symbol, Util.UtilModule.FormatNumber(Base.FusingLatentHeat.Value(Document_Unit)), Util.UtilModule.FormatNumber(Proposed.FusingLatentHeat.Value(Document_Unit)))
                Document_ListOfInputs.Add(Document_Line)
            End If

            ' Both columns of the flow rows use the same 2-plus-bonus precision, taken from the
            ' one shared unit. For example, a bonus of 2 gives 4 decimals on both sides.
            Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.LoadFlowrateIn)
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10105), Document_Unit.Symbol, Util.UtilModule.FormatNumber(Base.FlowLoadIn.Value(Document_Unit), 2 + Document_Unit.DecimalPrecisionBonus), Util.UtilModule.FormatNumber(Proposed.FlowLoadIn.Value(Document_Unit), 2 + Document_Unit.DecimalPrecisionBonus))
            Document_ListOfInputs.Add(Document_Line)
            Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.TemperatureIn)
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10107), Document_Unit.Symbol, Util.UtilModule.FormatNumber(Base.TemperatureIn.Value(Document_Unit)), Util.UtilModule.FormatNumber(Proposed.TemperatureIn.Value(Document_Unit)))
            Document_ListOfInputs.Add(Document_Line)
            Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.HumidityIn)
            ' Both humidity columns are fixed at 2 decimals.
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10109), Document_Unit.Symbol, Util.UtilModule.FormatNumber(Base.HumidityIn.Value(Document_Unit), 2), Util.UtilModule.FormatNumber(Proposed.HumidityIn.Value(Document_Unit), 2))
            Document_ListOfInputs.Add(Document_Line)
            Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.CpIn)
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10111), Document_Unit.Symbol, Util.UtilModule.FormatNumber(Base.CpIn.Value(Document_Unit)), Util.UtilModule.FormatNumber(Proposed.CpIn.Value(Document_Unit)))
            Document_ListOfInputs.Add(Document_Line)
            Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.LoadFlowrateOut)
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10106), Document_Unit.Symbol, Util.UtilModule.FormatNumber(Base.FlowLoadOut.Value(Document_Unit), 2 + Document_Unit.DecimalPrecisionBonus), Util.UtilModule.FormatNumber(Proposed.FlowLoadOut.Value(Document_Unit), 2 + Document_Unit.DecimalPrecisionBonus))
            Document_ListOfInputs.Add(Document_Line)
            Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.TemperatureOut)
            ' Each outlet row converts both furnaces through the single unit fetched just above,
            ' keeping the two columns in step.
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10108), Document_Unit.Symbol, Util.UtilModule.FormatNumber(Base.TemperatureOut.Value(Document_Unit)), Util.UtilModule.FormatNumber(Proposed.TemperatureOut.Value(Document_Unit)))
            Document_ListOfInputs.Add(Document_Line)
            Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.HumidityOut)
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10110), Document_Unit.Symbol, Util.UtilModule.FormatNumber(Base.HumidityOut.Value(Document_Unit), 2), Util.UtilModule.FormatNumber(Proposed.HumidityOut.Value(Document_Unit), 2))
            Document_ListOfInputs.Add(Document_Line)
            Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.CpOut)
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10112), Document_Unit.Symbol, Util.UtilModule.FormatNumber(Base.CpOut.Value(Document_Unit)), Util.UtilModule.FormatNumber(Proposed.CpOut.Value(Document_Unit)))
            Document_ListOfInputs.Add(Document_Line)
            ' Both reacting percentages are shown as plain numbers under one percent sign.
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10113), "%", Util.UtilModule.FormatNumber(Base.MaterialPercentageReacting), Util.UtilModule.FormatNumber(Proposed.MaterialPercentageReacting))
            Document_ListOfInputs.Add(Document_Line)
            ' The energy row appears when either percentage is above the threshold. For example, a
            ' base of 0 % and a proposed of 5 % still add the row, and the base column then shows
            ' whatever energy value the base furnace reports.
            If (Base.MaterialPercentageReacting > DivideByZeroTest Or Proposed.MaterialPercentageReacting > DivideByZeroTest) Then
                Document_Unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.MaterialEnergyReleased)
                ' Both energy values are converted through the same MaterialEnergyReleased unit
                ' and printed with one decimal.
                Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10114), Document_Unit.Symbol, Util.UtilModule.FormatNumber(Base.MaterialEnergyReleased.Value(Document_Unit), 1), Util.UtilModule.FormatNumber(Proposed.MaterialEnergyReleased.Value(Document_Unit), 1))
                Document_ListOfInputs.Add(Document_Line)
            End If
            ' The gas rows compare raw base and proposed values under the fixed "kJ/kg" label,
            ' with no unit conversion.
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10115), "kJ/kg", Util.UtilModule.FormatNumber(Base.COReleased), Util.UtilModule.FormatNumber(Proposed.COReleased))
            Document_ListOfInputs.Add(Document_Line)
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10116), "kJ/kg", Util.UtilModule.FormatNumber(Base.CO2Released), Util.UtilModule.FormatNumber(Proposed.CO2Released))
            Document_ListOfInputs.Add(Document_Line)
            Document_Line = New GalviNor.Integration.Framework.BaseFramework.Reporting.InputLine(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(10117), "kJ/kg", Util.UtilModule.FormatNumber(Base.O2Released), Util.UtilModule.FormatNumber(Proposed.O2Released))
            ' The O2 row is the last row of every layout. After the branch ends, the collected
            ' rows are passed to the table builder, which places them after the heading added at
            ' the start.
            Document_ListOfInputs.Add(Document_Line)

        End If

        'Build table with filled line
        If (Document_ListOfInputs.Count > 0) Then Document = ReportUtil.BuildTable_Input(Document, Document_ListOfInputs)


    End Sub

#End Region

#End Region


End Class
End Namespace
