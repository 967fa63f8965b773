' Appends to a report document one section that compares the compressor with a given name in the
' base model and in the proposed model, side by side. The compressor is looked up by name in both
' models' rooms, and each visible field is turned into a display string in a unit shared by both
' sides. The section is a heading, three input tables with base and proposed columns, and a
' results table. The results rows come from the shared results builder. It relies on class state
' set up elsewhere: the two models, the unit manager and the results builder.
Option Strict Off
Option Explicit On

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.InterfaceAdapter
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Reporting
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.LanguageResources

Imports GalviNor.Combustion
Imports GalviNor.Units

Imports GalviNor.Util
Imports GalviNor.Util.UtilModule

Imports System.Runtime.InteropServices

Namespace Refrigeration
Partial Public Class RefrigerationController
    Inherits Controller.AComplexUtilityController
    Implements IRefrigerationResultsBuilderToControllerTunnel

#Region "Report"
    ''' <summary>
    ''' Returns the document after adding the compressor section, or the same document untouched
    ''' when neither model has a compressor by that name. Because Document is passed ByRef and
    ''' reassigned after each table is built, the caller's variable also ends up pointing at the
    ''' returned document. EquipmentName is both the lookup key in each model and the key passed to
    ''' the results builder, so it must match across all three.
    ''' </summary>
    Private Function BuildCompressorReport(ByRef Document As MigraDocCore.DocumentObjectModel.Document,
                                            ByVal EquipmentName As String,
                                            Optional ByVal ReportType As enumReportType = enumReportType.ProjectReport) As MigraDocCore.DocumentObjectModel.Document

        ' Reused for every heading paragraph; each assignment holds only the paragraph just added
        ' so line breaks can be appended to it.
        Dim par As MigraDocCore.DocumentObjectModel.Paragraph = Nothing
        ' Rebuilt from scratch before each input table so that rows from one table never carry
        ' over into the next.
        Dim listInput As List(Of InputLine)
        Dim listResults As List(Of AbstractLineNode)
        Dim equip As BaseEquipment

        ' Each side stays Nothing unless its model holds a Compressor under EquipmentName; a side
        ' left Nothing keeps placeholder text in every cell of its column.
        Dim compressor_base As Compressor = Nothing
        Dim compressor_pro As Compressor = Nothing

        ' Find may return another equipment type, or Nothing, under the same name; TypeOf is False
        ' for both, so compressor_base then stays Nothing rather than failing on the cast.
        equip = mobjModelBase.Room.Equipments.Find(EquipmentName)
        If TypeOf equip Is Compressor Then compressor_base = CType(equip, Compressor)

        ' The same name is looked up independently in the proposed model, so a compressor that
        ' exists on only one side still gets a section with one column filled. For example, if the
        ' name is only in the proposed room, every base cell keeps the placeholder.
        equip = mobjModelProposed.Room.Equipments.Find(EquipmentName)
        If TypeOf equip Is Compressor Then compressor_pro = CType(equip, Compressor)

        ' The early return happens only when both lookups failed; when at least one side was
        ' found, the full section is written.
        If compressor_base Is Nothing And compressor_pro Is Nothing Then
            '-- Nothing to do ... just return the unchanged document
            Return Document
        End If

        ' Every display string starts as the same placeholder produced from Decimal.MaxValue, and
        ' it is replaced only when its compressor exists and the matching field is visible. Hidden
        ' fields and missing sides therefore all show one consistent placeholder in the tables.
        Dim baseComType As String = FormatNumber(Decimal.MaxValue)
        Dim baseRefr As String = FormatNumber(Decimal.MaxValue)
        Dim baseOCT As String = FormatNumber(Decimal.MaxValue)
        Dim baseCalcMethodBasedOn As String = FormatNumber(Decimal.MaxValue)
        Dim baseMotorSize As String = FormatNumber(Decimal.MaxValue)
        Dim baseMotorEff As String = FormatNumber(Decimal.MaxValue)
        Dim baseCompressorCapacity As String = FormatNumber(Decimal.MaxValue)
        Dim baseLoad As String = FormatNumber(Decimal.MaxValue)
        Dim baseIsentropicEfficiecy As String = FormatNumber(Decimal.MaxValue)
        Dim baseSpecificConsumption As String = FormatNumber(Decimal.MaxValue)
        Dim baseOpHours As String = FormatNumber(Decimal.MaxValue)
        Dim basePSuction As String = FormatNumber(Decimal.MaxValue)
        Dim baseEvapSH As String = FormatNumber(Decimal.MaxValue)
        Dim basePaSuction As String = FormatNumber(Decimal.MaxValue)
        Dim baseHeatIngress As String = FormatNumber(Decimal.MaxValue)
        Dim basePEvap As String = FormatNumber(Decimal.MaxValue)
        Dim baseTsatEvap As String = FormatNumber(Decimal.MaxValue)
        Dim baseT1Gas As String = FormatNumber(Decimal.MaxValue)
        Dim basePcond As String = FormatNumber(Decimal.MaxValue)
        Dim baseTcond As String = FormatNumber(Decimal.MaxValue)
        Dim basePaDisch As String = FormatNumber(Decimal.MaxValue)
        Dim basePdisch As String = FormatNumber(Decimal.MaxValue)
        Dim baseTdisch As String = FormatNumber(Decimal.MaxValue)
        Dim baseSC As String = FormatNumber(Decimal.MaxValue)
        Dim baseSH As String = FormatNumber(Decimal.MaxValue)

        ' The proposed side has two strings the base side lacks: whether its calculation is based
        ' on the base case, and the load reduction. Both appear only in the proposed column of the
        ' first table.
        Dim proComType As String = FormatNumber(Decimal.MaxValue)
        Dim proRefr As String = FormatNumber(Decimal.MaxValue)
        Dim proIsCalculBasedOnBaseCase As String = FormatNumber(Decimal.MaxValue)
        Dim proOCT As String = FormatNumber(Decimal.MaxValue)
        Dim proCalcMethodBasedOn As String = FormatNumber(Decimal.MaxValue)
        Dim proMotorSize As String = FormatNumber(Decimal.MaxValue)
        Dim proMotorEff As String = FormatNumber(Decimal.MaxValue)
        Dim proCompressorCapacity As String = FormatNumber(Decimal.MaxValue)
        Dim proLoadReduction As String = FormatNumber(Decimal.MaxValue)
        Dim proLoad As String = FormatNumber(Decimal.MaxValue)
        Dim proIsentropicEfficiecy As String = FormatNumber(Decimal.MaxValue)
        Dim proSpecificConsumption As String = FormatNumber(Decimal.MaxValue)
        Dim proOpHours As String = FormatNumber(Decimal.MaxValue)
        Dim proPSuction As String = FormatNumber(Decimal.MaxValue)
        Dim proEvapSH As String = FormatNumber(Decimal.MaxValue)
        Dim proPaSuction As String = FormatNumber(Decimal.MaxValue)
        Dim proHeatIngress As String = FormatNumber(Decimal.MaxValue)
        Dim proPEvap As String = FormatNumber(Decimal.MaxValue)
        Dim proTsatEvap As String = FormatNumber(Decimal.MaxValue)
        Dim proT1Gas As String = FormatNumber(Decimal.MaxValue)
        Dim proPcond As String = FormatNumber(Decimal.MaxValue)
        Dim proTcond As String = FormatNumber(Decimal.MaxValue)
        Dim proPaDisch As String = FormatNumber(Decimal.MaxValue)
        Dim proPdisch As String = FormatNumber(Decimal.MaxValue)
        Dim proTdisch As String = FormatNumber(Decimal.MaxValue)
        Dim proSC As String = FormatNumber(Decimal.MaxValue)
        Dim proSH As String = FormatNumber(Decimal.MaxValue)

        ' Units are resolved once, by numeric field id, and used for both the base and proposed
        ' conversions and for the unit column. This keeps the two columns in the same unit as the
        ' symbol printed beside them.
        Dim unitMotorSize As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 20)
        Dim unitCompressorCap As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 19)
        Dim unitLoadReduction As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 27)
        Dim unitSpecificConsumption As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 6)
        Dim unitPSuction As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 9)
        Dim unitEvapSH As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 10)
        Dim unitPaSuction As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 11)
        Dim unitHeatIngress As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 12)
        Dim unitPEvap As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 21)
        Dim unitTsatEvap As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 22)
        Dim unitT1Gas As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 23)
        Dim unitPcond As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 13)
        Dim unitTcond As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 24)
        Dim unitPaDisch As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 14)
        Dim unitPdisch As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 25)
        Dim unitTDisch As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 15)
        Dim unitSubCooling As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 16)
        Dim unitOilReturnTSat As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, 17)

        ' Type and refrigerant are always filled for an existing compressor, while every other
        ' field is filled only when IsFieldVisible says the field applies to this compressor's
        ' configuration.
        If Not compressor_base Is Nothing Then
            baseComType = Parser.CompressorTypeToString(compressor_base.CompressorType)
            baseRefr = Parser.RefrigerantToString(compressor_base.Refrigerant)

            ' Visibility is asked per compressor, so base and proposed can differ. A row may then
            ' show a value in one column and the placeholder in the other.
            If (compressor_base.IsFieldVisible(enumCompressor.OilCoolingType)) Then
                baseOCT = Parser.OilcoolingTypeToString(compressor_base.Oil_Cooling)
            End If
            If (compressor_base.IsFieldVisible(enumCompressor.CalculationMethodBasedOn)) Then
                baseCalcMethodBasedOn = Parser.CompressorEfficiencyCalculationToString(compressor_base.CalculationMethod)
            End If
            If (compressor_base.IsFieldVisible(enumCompressor.MotorSize)) Then
                ' Quantity-valued fields are first converted with Value(unit) into the display
                ' unit resolved above. They are then formatted with the precision that
                ' Compressor.GetDecimalPrecision gives for that field, which is shared by both
                ' columns.
                baseMotorSize = FormatNumber(compressor_base.MotorSize.Value(unitMotorSize), Compressor.GetDecimalPrecision(enumCompressor.MotorSize))
            End If
            If (compressor_base.IsFieldVisible(enumCompressor.MotorEfficiency)) Then
                ' Motor efficiency, average load, isentropic efficiency and operating hours are
                ' plain numbers, so they are formatted directly with no unit conversion; their
                ' unit column is a fixed "%" or "h".
                baseMotorEff = FormatNumber(compressor_base.MotorEff, Compressor.GetDecimalPrecision(enumCompressor.MotorEfficiency))
            End If
            If (compressor_base.IsFieldVisible(enumCompressor.CompressorCapacity)) Then
                baseCompressorCapacity = FormatNumber(compressor_base.CompressorCapacity.Value(unitCompressorCap), Compressor.GetDecimalPrecision(enumCompressor.CompressorCapacity))
            End If
            If (compressor_base.IsFieldVisible(enumCompressor.AverageLoad)) Then
                baseLoad = FormatNumber(compressor_base.AverageLoad, Compressor.GetDecimalPrecision(enumCompressor.AverageLoad))
            End If
            If (compressor_base.IsFieldVisible(enumCompressor.IsentropicEfficiency)) Then
                baseIsentropicEfficiecy = FormatNumber(compressor_base.IsentropicEfficiency, Compressor.GetDecimalPrecision(enumCompressor.IsentropicEfficiency))
            End If
            If (compressor_base.IsFieldVisible(enumCompressor.SpecificConsumption)) Then
                ' Specific consumption is not read from the compressor itself but from the base
                ' room, looked up by the compressor's name. The cast assumes the base model's room
                ' is a RefrigerationRoom.
                baseSpecificConsumption = FormatNumber(CType(mobjModelBase.Room, RefrigerationRoom).CompressorSpecificConsumption(compressor_base.Name).Value(unitSpecificConsumption), Compressor.GetDecimalPrecision(enumCompressor.SpecificConsumption))
            End If
            If (compressor_base.IsFieldVisible(enumCompressor.OperatingHours)) Then
                baseOpHours = FormatNumber(compressor_base.OperatingHours, Compressor.GetDecimalPrecision(enumCompressor.OperatingHours))
            End If
            If (compressor_base.IsFieldVisible(enumCompressor.SuctionPressure)) Then
                basePSuction = FormatNumber(compressor_base.SuctionPressure.Value(unitPSuction), Compressor.GetDecimalPrecision(enumCompressor.SuctionPressure))
            End If
            If (compressor_base.IsFieldVisible(enumCompressor.EvaporatedSuperheat)) Then
                baseEvapSH = FormatNumber(compressor_base.EvaporatorSuperheat.Value(unitEvapSH), Compressor.GetDecimalPrecision(enumCompressor.EvaporatedSuperheat))
            End If
            If (compressor_base.IsFieldVisible(enumCompressor.PressureDropInSuctionLine)) Then
                basePaSuction = FormatNumber(compressor_base.PaSuctionLosses.Value(unitPaSuction), Compressor.GetDecimalPrecision(enumCompressor.PressureDropInSuctionLine))
            End If
            If (compressor_base.IsFieldVisible(enumCompressor.HeatIngress)) Then
                baseHeatIngress = FormatNumber(compressor_base.HeatIngress.Value(unitHeatIngress), Compressor.GetDecimalPrecision(enumCompressor.HeatIngress))
            End If
            If (compressor_base.IsFieldVisible(enumCompressor.EvaporatorPressure)) Then
                basePEvap = FormatNumber(compressor_base.EvaporatorPressure.Value(unitPEvap), Compressor.GetDecimalPrecision(enumCompressor.EvaporatorPressure))
            End If
            If (compressor_base.IsFieldVisible(enumCompressor.SaturatedEvaporatorTemperature)) Then
                baseTsatEvap = FormatNumber(compressor_base.Tsat_evaporator.Value(unitTsatEvap), Compressor.GetDecimalPrecision(enumCompressor.SaturatedEvaporatorTemperature))
            End If
            If (compressor_base.IsFieldVisible(enumCompressor.TemperatureAtCompressorInlet)) Then
                baseT1Gas = FormatNumber(compressor_base.T1_Gas.Value(unitT1Gas), Compressor.GetDecimalPrecision(enumCompressor.TemperatureAtCompressorInlet))
            End If
            If (compressor_base.IsFieldVisible(enumCompressor.CondenserPressure)) Then
                basePcond = FormatNumber(compressor_base.CondenserPressure.Value(unitPcond), Compressor.GetDecimalPrecision(enumCompressor.CondenserPressure))
            End If
            If (compressor_base.IsFieldVisible(enumCompressor.CondensingTemperature)) Then
                ' Condensing temperature and discharge pressure are obtained by calling methods on
                ' the compressor rather than reading stored properties.
                baseTcond = FormatNumber(compressor_base.CondensingTemperatureAtCondenser().Value(unitTcond), Compressor.GetDecimalPrecision(enumCompressor.CondensingTemperature))
            End If
            If (compressor_base.IsFieldVisible(enumCompressor.PressureDropInDischargeLine)) Then
                basePaDisch = FormatNumber(compressor_base.PaDischLosses.Value(unitPaDisch), Compressor.GetDecimalPrecision(enumCompressor.PressureDropInDischargeLine))
            End If
            If (compressor_base.IsFieldVisible(enumCompressor.CompressorDischargePressure)) Then
                basePdisch = FormatNumber(compressor_base.CompressorDischargePressure().Value(unitPdisch), Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargePressure))
            End If
            If (compressor_base.IsFieldVisible(enumCompressor.CompressorDischargeTemperature)) Then
                baseTdisch = FormatNumber(compressor_base.CompressorDischargeTemperature.Value(unitTDisch), Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargeTemperature))
            End If
            If (compressor_base.IsFieldVisible(enumCompressor.CondenserSubcooling)) Then
                baseSC = FormatNumber(compressor_base.CondenserSubcooling.Value(unitSubCooling), Compressor.GetDecimalPrecision(enumCompressor.CondenserSubcooling))
            End If
            If (compressor_base.IsFieldVisible(enumCompressor.OilReturnTemperature)) Then
                ' baseSH holds the oil return temperature, converted with the unit fetched for
                ' that field, and it fills the last row of the discharge-side table.
                baseSH = FormatNumber(compressor_base.OilReturnTemperature.Value(unitOilReturnTSat), Compressor.GetDecimalPrecision(enumCompressor.OilReturnTemperature))
            End If

        End If

        ' Mirrors the base block field by field, so any new field added to one block needs the
        ' same treatment here to keep the two columns aligned.
        If Not compressor_pro Is Nothing Then
            proComType = Parser.CompressorTypeToString(compressor_pro.CompressorType)
            proRefr = Parser.RefrigerantToString(compressor_pro.Refrigerant)

            ' This flag exists only on the proposed side and is rendered as a yes/no string
            ' through the parser.
            If (compressor_pro.IsFieldVisible(enumCompressor.IsCalculBasedOnBaseCase)) Then
                proIsCalculBasedOnBaseCase = Parser.BooleanToYesNo(compressor_pro.IsCalculBasedOnBaseCase)
            End If
            If (compressor_pro.IsFieldVisible(enumCompressor.OilCoolingType)) Then
                proOCT = Parser.OilcoolingTypeToString(compressor_pro.Oil_Cooling)
            End If
            If (compressor_pro.IsFieldVisible(enumCompressor.CalculationMethodBasedOn)) Then
                proCalcMethodBasedOn = Parser.CompressorEfficiencyCalculationToString(compressor_pro.CalculationMethod)
            End If
            If (compressor_pro.IsFieldVisible(enumCompressor.MotorSize)) Then
                proMotorSize = FormatNumber(compressor_pro.MotorSize.Value(unitMotorSize), Compressor.GetDecimalPrecision(enumCompressor.MotorSize))
            End If
            If (compressor_pro.IsFieldVisible(enumCompressor.MotorEfficiency)) Then
                proMotorEff = FormatNumber(compressor_pro.MotorEff, Compressor.GetDecimalPrecision(enumCompressor.MotorEfficiency))
            End If
            If (compressor_pro.IsFieldVisible(enumCompressor.CompressorCapacity)) Then
                proCompressorCapacity = FormatNumber(compressor_pro.CompressorCapacity.Value(unitCompressorCap), Compressor.GetDecimalPrecision(enumCompressor.CompressorCapacity))
            End If
            ' Load reduction is read only from the proposed compressor. Its row keeps the
            ' placeholder in the base column.
            If (compressor_pro.IsFieldVisible(enumCompressor.RefrigerationLoadReduction)) Then
                proLoadReduction = FormatNumber(compressor_pro.RefrigerationLoadReduction.Value(unitLoadReduction), Compressor.GetDecimalPrecision(enumCompressor.RefrigerationLoadReduction))
            End If
            If (compressor_pro.IsFieldVisible(enumCompressor.AverageLoad)) Then
                ' Unlike the base side, which reads AverageLoad from the compressor, the proposed
                ' average load is asked of the proposed room by compressor name. The cast assumes
                ' that room is a RefrigerationRoom.
                proLoad = FormatNumber(CType(mobjModelProposed.Room, RefrigerationRoom).GetCompressorAverageLoad(compressor_pro.Name), Compressor.GetDecimalPrecision(enumCompressor.AverageLoad))
            End If
            If (compressor_pro.IsFieldVisible(enumCompressor.IsentropicEfficiency)) Then
                proIsentropicEfficiecy = FormatNumber(compressor_pro.IsentropicEfficiency, Compressor.GetDecimalPrecision(enumCompressor.IsentropicEfficiency))
            End If
            If (compressor_pro.IsFieldVisible(enumCompressor.SpecificConsumption)) Then
                ' Same room-level lookup as on the base side, but against the proposed model's
                ' room.
                proSpecificConsumption = FormatNumber(CType(mobjModelProposed.Room, RefrigerationRoom).CompressorSpecificConsumption(compressor_pro.Name).Value(unitSpecificConsumption), Compressor.GetDecimalPrecision(enumCompressor.SpecificConsumption))
            End If
            If (compressor_pro.IsFieldVisible(enumCompressor.OperatingHours)) Then
                proOpHours = FormatNumber(compressor_pro.OperatingHours, Compressor.GetDecimalPrecision(enumCompressor.OperatingHours))
            End If
            If (compressor_pro.IsFieldVisible(enumCompressor.SuctionPressure)) Then
                proPSuction = FormatNumber(compressor_pro.SuctionPressure.Value(unitPSuction), Compressor.GetDecimalPrecision(enumCompressor.SuctionPressure))
            End If
            If (compressor_pro.IsFieldVisible(enumCompressor.EvaporatedSuperheat)) Then
                proEvapSH = FormatNumber(compressor_pro.EvaporatorSuperheat.Value(unitEvapSH), Compressor.GetDecimalPrecision(enumCompressor.EvaporatedSuperheat))
            End If
            If (compressor_pro.IsFieldVisible(enumCompressor.PressureDropInSuctionLine)) Then
                proPaSuction = FormatNumber(compressor_pro.PaSuctionLosses.Value(unitPaSuction), Compressor.GetDecimalPrecision(enumCompressor.PressureDropInSuctionLine))
            End If
            If (compressor_pro.IsFieldVisible(enumCompressor.HeatIngress)) Then
                proHeatIngress = FormatNumber(compressor_pro.HeatIngress.Value(unitHeatIngress), Compressor.GetDecimalPrecision(enumCompressor.HeatIngress))
            End If
            If (compressor_pro.IsFieldVisible(enumCompressor.EvaporatorPressure)) Then
                proPEvap = FormatNumber(compressor_pro.EvaporatorPressure.Value(unitPEvap), Compressor.GetDecimalPrecision(enumCompressor.EvaporatorPressure))
            End If
            If (compressor_pro.IsFieldVisible(enumCompressor.SaturatedEvaporatorTemperature)) Then
                proTsatEvap = FormatNumber(compressor_pro.Tsat_evaporator.Value(unitTsatEvap), Compressor.GetDecimalPrecision(enumCompressor.SaturatedEvaporatorTemperature))
            End If
            If (compressor_pro.IsFieldVisible(enumCompressor.TemperatureAtCompressorInlet)) Then
                proT1Gas = FormatNumber(compressor_pro.T1_Gas.Value(unitT1Gas), Compressor.GetDecimalPrecision(enumCompressor.TemperatureAtCompressorInlet))
            End If
            If (compressor_pro.IsFieldVisible(enumCompressor.CondenserPressure)) Then
                proPcond = FormatNumber(compressor_pro.CondenserPressure.Value(unitPcond), Compressor.GetDecimalPrecision(enumCompressor.CondenserPressure))
            End If
            If (compressor_pro.IsFieldVisible(enumCompressor.CondensingTemperature)) Then
                proTcond = FormatNumber(compressor_pro.CondensingTemperatureAtCondenser().Value(unitTcond), Compressor.GetDecimalPrecision(enumCompressor.CondensingTemperature))
            End If
            If (compressor_pro.IsFieldVisible(enumCompressor.PressureDropInDischargeLine)) Then
                proPaDisch = FormatNumber(compressor_pro.PaDischLosses.Value(unitPaDisch), Compressor.GetDecimalPrecision(enumCompressor.PressureDropInDischargeLine))
            End If
            If (compressor_pro.IsFieldVisible(enumCompressor.CompressorDischargePressure)) Then
                proPdisch = FormatNumber(compressor_pro.CompressorDischargePressure().Value(unitPdisch), Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargePressure))
            End If
            If (compressor_pro.IsFieldVisible(enumCompressor.CompressorDischargeTemperature)) Then
                proTdisch = FormatNumber(compressor_pro.CompressorDischargeTemperature.Value(unitTDisch), Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargeTemperature))
            End If
            If (compressor_pro.IsFieldVisible(enumCompressor.CondenserSubcooling)) Then
                proSC = FormatNumber(compressor_pro.CondenserSubcooling.Value(unitSubCooling), Compressor.GetDecimalPrecision(enumCompressor.CondenserSubcooling))
            End If
            If (compressor_pro.IsFieldVisible(enumCompressor.OilReturnTemperature)) Then
                proSH = FormatNumber(compressor_pro.OilReturnTemperature.Value(unitOilReturnTSat), Compressor.GetDecimalPrecision(enumCompressor.OilReturnTemperature))
            End If
        End If

        ' The section heading joins two localized strings with the equipment name and uses the
        ' "Equipments" paragraph style. The two line breaks leave space before the first
        ' sub-heading.
        par = Document.LastSection.AddParagraph(ResourcesUtil.GetString(2088, LanguageSelection.CurrentLanguage) & " - " & ResourcesUtil.GetString(STR_COMPRESSOR, LanguageSelection.CurrentLanguage) & " " & EquipmentName, "Equipments")
        par.AddLineBreak()
        par.AddLineBreak()

        '-- Inputs
        par = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1200, LanguageSelection.CurrentLanguage), "Equipment sub section")
        ' Every sub-heading in this section uses the "Equipment sub section" style followed by a
        ' single line break.
        par.AddLineBreak()

        ' Rows are added in display order. Each row holds a localized label, a unit symbol (empty
        ' for text fields), then the base value and the proposed value.
        listInput = New List(Of InputLine)

        ' The base cell is always the placeholder here, since only a proposed compressor carries
        ' this setting.
        listInput.Add(New InputLine(ResourcesUtil.GetString(2236, LanguageSelection.CurrentLanguage), "", FormatNumber(Decimal.MaxValue), proIsCalculBasedOnBaseCase))

        listInput.Add(New InputLine(ResourcesUtil.GetString(2201, LanguageSelection.CurrentLanguage), "", baseComType, proComType))
        listInput.Add(New InputLine(ResourcesUtil.GetString(2202, LanguageSelection.CurrentLanguage), "", baseRefr, proRefr))
        listInput.Add(New InputLine(ResourcesUtil.GetString(2203, LanguageSelection.CurrentLanguage), "", baseOCT, proOCT))
        listInput.Add(New InputLine(ResourcesUtil.GetString(2204, LanguageSelection.CurrentLanguage), "", baseCalcMethodBasedOn, proCalcMethodBasedOn))
        ' The unit column takes its symbol from the same unit object used for conversion, so the
        ' label and the numbers cannot disagree.
        listInput.Add(New InputLine(ResourcesUtil.GetString(2205, LanguageSelection.CurrentLanguage), unitMotorSize.Symbol, baseMotorSize, proMotorSize))
        listInput.Add(New InputLine(ResourcesUtil.GetString(2206, LanguageSelection.CurrentLanguage), "%", baseMotorEff, proMotorEff))
        listInput.Add(New InputLine(ResourcesUtil.GetString(2241, LanguageSelection.CurrentLanguage), unitCompressorCap.Symbol, baseCompressorCapacity, proCompressorCapacity))
        ' The base cell is always the placeholder here, matching the proposed-only load reduction
        ' field.
        listInput.Add(New InputLine(ResourcesUtil.GetString(2235, LanguageSelection.CurrentLanguage), unitLoadReduction.Symbol, FormatNumber(Decimal.MaxValue), proLoadReduction))
        listInput.Add(New InputLine(ResourcesUtil.GetString(2208, LanguageSelection.CurrentLanguage), "%", baseLoad, proLoad))
        listInput.Add(New InputLine(ResourcesUtil.GetString(2209, LanguageSelection.CurrentLanguage), "%", baseIsentropicEfficiecy, proIsentropicEfficiecy))
        listInput.Add(New InputLine(ResourcesUtil.GetString(2210, LanguageSelection.CurrentLanguage), unitSpecificConsumption.Symbol, baseSpecificConsumption, proSpecificConsumption))
        ' Operating hours have a fixed "h" symbol and no unit conversion.
        listInput.Add(New InputLine(ResourcesUtil.GetString(1212, LanguageSelection.CurrentLanguage), "h", baseOpHours, proOpHours))

        ' The first table holds the general compressor and motor inputs. The returned document
        ' replaces the current one before the next heading is added to its last section.
        Document = ReportUtil.BuildTable_Input(Document, listInput)

        par = Document.LastSection.AddParagraph(ResourcesUtil.GetString(2212, LanguageSelection.CurrentLanguage), "Equipment sub section")
        par.AddLineBreak()

        listInput = New List(Of InputLine)

        ' The second table groups the suction and evaporator fields, each shown in the unit
        ' resolved for it at the top.
        listInput.Add(New InputLine(ResourcesUtil.GetString(2213, LanguageSelection.CurrentLanguage), unitPSuction.Symbol, basePSuction, proPSuction))
        listInput.Add(New InputLine(ResourcesUtil.GetString(2214, LanguageSelection.CurrentLanguage), unitEvapSH.Symbol, baseEvapSH, proEvapSH))
        listInput.Add(New InputLine(ResourcesUtil.GetString(2215, LanguageSelection.CurrentLanguage), unitPaSuction.Symbol, basePaSuction, proPaSuction))
        listInput.Add(New InputLine(ResourcesUtil.GetString(2216, LanguageSelection.CurrentLanguage), unitHeatIngress.Symbol, baseHeatIngress, proHeatIngress))
        listInput.Add(New InputLine(ResourcesUtil.GetString(2217, LanguageSelection.CurrentLanguage), unitPEvap.Symbol, basePEvap, proPEvap))
        listInput.Add(New InputLine(ResourcesUtil.GetString(2218, LanguageSelection.CurrentLanguage), unitTsatEvap.Symbol, baseTsatEvap, proTsatEvap))
        listInput.Add(New InputLine(ResourcesUtil.GetString(2219, LanguageSelection.CurrentLanguage), unitT1Gas.Symbol, baseT1Gas, proT1Gas))

        ' The table is appended after the second sub-heading, so the order of the heading and the
        ' table calls sets their order on the page.
        Document = ReportUtil.BuildTable_Input(Document, listInput)

        par = Document.LastSection.AddParagraph(ResourcesUtil.GetString(2220, LanguageSelection.CurrentLanguage), "Equipment sub section")
        par.AddLineBreak()

        listInput = New List(Of InputLine)

        ' The third table groups the condenser and discharge fields, ending with the oil return
        ' temperature row.
        listInput.Add(New InputLine(ResourcesUtil.GetString(2221, LanguageSelection.CurrentLanguage), unitPcond.Symbol, basePcond, proPcond))
        listInput.Add(New InputLine(ResourcesUtil.GetString(2222, LanguageSelection.CurrentLanguage), unitTcond.Symbol, baseTcond, proTcond))
        listInput.Add(New InputLine(ResourcesUtil.GetString(2223, LanguageSelection.CurrentLanguage), unitPaDisch.Symbol, basePaDisch, proPaDisch))
        listInput.Add(New InputLine(ResourcesUtil.GetString(2224, LanguageSelection.CurrentLanguage), unitPdisch.Symbol, basePdisch, proPdisch))
        listInput.Add(New InputLine(ResourcesUtil.GetString(2225, LanguageSelection.CurrentLanguage), unitTDisch.Symbol, baseTdisch, proTdisch))
        listInput.Add(New InputLine(ResourcesUtil.GetString(2226, LanguageSelection.CurrentLanguage), unitSubCooling.Symbol, baseSC, proSC))
        listInput.Add(New InputLine(ResourcesUtil.GetString(2227, LanguageSelection.CurrentLanguage), unitOilReturnTSat.Symbol, baseSH, proSH))

        ' The results heading and table are added after this table, so all input tables come
        ' before the results.
        Document = ReportUtil.BuildTable_Input(Document, listInput)

        '-- Results
        par = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1229, LanguageSelection.CurrentLanguage), "Equipment sub section")
        par.AddLineBreak()

        '-- Compressor Universal Line
        listResults = New List(Of AbstractLineNode)
        ' Each result row is built by the shared results builder from a numeric line id and the
        ' equipment name. The order of the Add calls is the order of rows in the results table.
        listResults.Add(mobjResultsBuilder.BuildLine(50, EquipmentName))
        '-- Total power for compressor
        listResults.Add(mobjResultsBuilder.BuildLine(51, EquipmentName))
        '-- Compression ratio
        listResults.Add(mobjResultsBuilder.BuildLine(52, EquipmentName))
        '-- Volumetric Efficiency
        listResults.Add(mobjResultsBuilder.BuildLine(53, EquipmentName))
        '-- Pressure Efficiency
        listResults.Add(mobjResultsBuilder.BuildLine(54, EquipmentName))
        '-- Compressor Efficiency
        listResults.Add(mobjResultsBuilder.BuildLine(55, EquipmentName))
        '-- Superheat desuperheating
        listResults.Add(mobjResultsBuilder.BuildLine(56, EquipmentName))
        '-- Condenser Load
        listResults.Add(mobjResultsBuilder.BuildLine(57, EquipmentName))
        '-- Superheat power and energy
        listResults.Add(mobjResultsBuilder.BuildLine(58, EquipmentName))
        '-- Subcooling power and energy input
        listResults.Add(mobjResultsBuilder.BuildLine(59, EquipmentName))
        '-- Oil heater power and energy input
        listResults.Add(mobjResultsBuilder.BuildLine(60, EquipmentName))

        ' The results are rendered with the results-table builder rather than the input-table one.
        ' Its returned document becomes the value this method gives back.
        Document = ReportUtil.BuildTable_Results(Document, listResults)

        ' When at least one compressor was found, this returned document carries the heading,
        ' three input tables and one results table, in that order.
        Return Document
    End Function
#End Region

End Class
End Namespace
