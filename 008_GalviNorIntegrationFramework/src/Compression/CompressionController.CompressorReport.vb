' Writes one compressor's section of a comparison report, with base model values in one column and
' proposed model values in the other. BuildCompressorReport finds the compressor by name in
' mobjModelBase and mobjModelProposed. It turns each field the compressor marks visible into a
' string, in units taken from mobjUnitManager, and leaves every other cell at one shared marker
' string. The strings are grouped into labelled rows and passed table by table to
' ReportUtil.BuildTable_Input, and then a results table is filled from mobjResultsBuilder. Each
' heading and table is appended to the document's last section, so the call order is the page
' order.
#Region " Imports "

Imports System.Text
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.Equipment
Imports GalviNor.Integration.Framework.BaseFramework.Reporting
Imports GalviNor.Integration.Framework.BaseFramework.Utils
Imports GalviNor.Integration.Framework.Compression.DownStream
Imports GalviNor.Integration.Framework.Compression.UpStream
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Util.UtilModule
Imports MigraDocCore.DocumentObjectModel

#End Region
Namespace Compression
    Partial Public Class CompressionController

        Inherits AComplexUtilityController
        Implements ICompressionResultsBuilderToControllerTunnel

#Region " Reporting "

        ''' <summary>
        ''' Appends one compressor's section to the last section of the document. It holds a
        ''' heading, then input tables for performance, operations, pressure drops, stage
        ''' temperatures, each intercooler, the aftercooler and the oil cooler, and then a results
        ''' table. Base values go in one column and proposed values in the other. The updated
        ''' document is returned.
        ''' </summary>
        Private Function BuildCompressorReport(ByRef Document As Document, EquipmentName As String, Optional ReportType As enumReportType = enumReportType.ProjectReport) As Document

            ' obj is only a handle to the heading paragraph most recently added to the last
            ' section. It is reassigned at every heading and used only to add line breaks after
            ' the heading text. Nothing about the tables depends on it, and dropping a
            ' reassignment would put the break after the wrong heading.
            Dim obj As Paragraph = Nothing
            ' input_lines is replaced by a new list before each input table, and the whole list is
            ' passed to ReportUtil.BuildTable_Input. Each InputLine is built from a label, a unit
            ' text, the base string and the proposed string, in that order, so the list order is
            ' the row order of the table.
            Dim input_lines As System.Collections.Generic.List(Of InputLine)
            ' output_lines collects the nodes returned by mobjResultsBuilder.BuildLine for the
            ' closing results table. It is typed to the abstract node class, so it accepts
            ' whatever concrete node BuildLine returns. It is passed to BuildTable_Results rather
            ' than BuildTable_Input.
            Dim output_lines As System.Collections.Generic.List(Of AbstractLineNode)

            ' The raw lookup results are kept apart from the typed compressor references. A name
            ' that matches equipment of another kind still gives a BaseEquipment here, and only
            ' the TypeOf test below decides whether it counts as a compressor for that case.
            Dim BC_Equipment As BaseEquipment
            Dim PR_Equipment As BaseEquipment

            Dim BC_Compressor As Compressor
            Dim PR_Compressor As Compressor

            ' Both typed references start as Nothing and stay so unless the lookup yields a
            ' Compressor. Every later block that reads a compressor tests its reference first. The
            ' proposed average load row and the proposed-only stage loop also test the base
            ' reference, so a missing case leads to no member call on it.
            BC_Compressor = Nothing
            PR_Compressor = Nothing

            ' The base and proposed entries are paired by equipment name. A name found in one case
            ' that is not a Compressor counts as absent for that case.
            BC_Equipment = mobjModelBase.Room.Equipments.Find(EquipmentName)
            ' TypeOf ... Is evaluates to False for a Nothing reference. So when Find returns
            ' Nothing, the reference stays Nothing and no cast is attempted, and the same holds
            ' for the proposed lookup below.
            If TypeOf BC_Equipment Is Compressor Then
                BC_Compressor = CType(BC_Equipment, Compressor)
            End If

            ' The proposed lookup is independent of the base one. A compressor found only in the
            ' proposed model still gets a full section whose base column is all marker, and a
            ' compressor found only in the base model gets one whose proposed column is all
            ' marker.
            PR_Equipment = mobjModelProposed.Room.Equipments.Find(EquipmentName)
            If TypeOf PR_Equipment Is Compressor Then
                PR_Compressor = CType(PR_Equipment, Compressor)
            End If

            ' If neither case has a compressor with this name, the document is returned untouched,
            ' with no heading or tables added.
            If BC_Compressor Is Nothing And PR_Compressor Is Nothing Then
                ' Returning here happens before any unit lookup, resource read or results line is
                ' built, so the caller gets back the same document it passed in.
                Return Document
            End If

            'All variables to define for reports.
            Dim BC_Unregulated_Gas_Usage,
                BC_Compressor_Type,
                BC_Nb_Of_Stage,
                BC_GasType,
                BC_MolarMass,
                BC_spec_heat_Ratio,
                BC_Compressibility_Factor,
                BC_calculation_Method,
                BC_CompressorCapacity,
                BC_MotorSize,
                BC_Motor_Efficiency,
                BC_Modulation_Strategy,
                BC_Blowoff_Load,
                BC_Full_Load_Polytropic_Eff,
                BC_Adiabatic_Eff,
                BC_Operating_Hours_year,
                BC_Average_Load,
                BC_Percentage_Time_Stopped,
                BC_Initial_Pressure,
                BC_Discharge_Pressure,
                BC_Ambiant_Temperature,
                BC_Compressor_Discharge_Temperature,
                BC_Average_Air_Gas_Leak,
                BC_Average_Air_Gas_Leak_ACFM,
                BC_Average_Air_Gas_Intake,
                BC_Regulated_Gas_Usage_Reduction,
                BC_Air_Gas_Leak_Reduction,
                BC_Pressure_Drop_In_Intercooler,
                BC_Pressure_Drop_Inlet_Filter,
                BC_Mechanical_Losses,
                BC_Oil_Return_Temp,
                BC_Temperature_After_Intercoolers,
                BC_Temperature_After_Aftercooler,
                BC_Aftercooler_Cooling_Type,
                BC_Aftercooler_Cooling_System_Name,
                BC_Oilcooler_Cooling_Type,
                BC_Oilcooler_Cooling_System_Name As String

            'All variables to define for reports.
            Dim PR_Unregulated_Gas_Usage,
                PR_Compressor_Type,
                PR_Nb_Of_Stage,
                PR_GasType,
                PR_MolarMass,
                PR_spec_heat_Ratio,
                PR_Compressibility_Factor,
                PR_calculation_Method,
                PR_CompressorCapacity,
                PR_MotorSize,
                PR_Motor_Efficiency,
                PR_Modulation_Strategy,
                PR_Blowoff_Load,
                PR_Full_Load_Polytropic_Eff,
                PR_Adiabatic_Eff,
                PR_Operating_Hours_year,
                PR_Average_Load,
                PR_Percentage_Time_Stopped,
                PR_Initial_Pressure,
                PR_Discharge_Pressure,
                PR_Ambiant_Temperature,
                PR_Compressor_Discharge_Temperature,
                PR_Average_Air_Gas_Leak,
                PR_Average_Air_Gas_Leak_ACFM,
                PR_Average_Air_Gas_Intake,
                PR_Regulated_Gas_Usage_Reduction,
                PR_Air_Gas_Leak_Reduction,
                PR_Pressure_Drop_In_Intercooler,
                PR_Pressure_Drop_Inlet_Filter,
                PR_Mechanical_Losses,
                PR_Oil_Return_Temp,
                PR_Temperature_After_Intercoolers,
                PR_Temperature_After_Aftercooler,
                PR_Aftercooler_Cooling_Type,
                PR_Aftercooler_Cooling_System_Name,
                PR_Oilcooler_Cooling_Type,
                PR_Oilcooler_Cooling_System_name As String

            ' Each unit is fetched by its own enumCompressor key, even where two rows measure the
            ' same kind of quantity. The two pressures, the five temperatures and the three flow
            ' rows each take whatever unit the unit manager returns for their key, so they can
            ' print in different units. The lookups do not depend on either compressor, because
            ' the row symbols are needed even when every cell shows the marker.
            Dim unitMolarMass, unitVolumeFlowRate_ACFM As AUnit
            Dim unitMotorSize As AUnit
            Dim unitPressure, unitDischargePressure As AUnit
            Dim unitAirTemp, unitDischargeTemperature As AUnit
            Dim unitAirLeak_ACFM, unitAirIntake_ACFM As AUnit
            Dim unitPressureDrop, unitPressureDropInletFilter As AUnit
            Dim unitTemperature As AUnit
            Dim unitTemperatureStage, unitTemperatureAftercooler As AUnit

            ' Every field starts as the same formatted Decimal.MaxValue marker. A hidden field, or
            ' a case with no compressor, still hands a value to its table cell. Fields are
            ' overwritten only when the compressor exists and the field is visible.
            BC_Unregulated_Gas_Usage = FormatNumber(Decimal.MaxValue, 1)
            ' Text fields such as the compressor type, gas type and cooling names start with the
            ' same numeric marker as measured fields. A missing value therefore looks the same in
            ' every row, whatever the row normally holds. Changing the marker means changing every
            ' one of these assignments and the later fallbacks to the same new expression.
            BC_Compressor_Type = FormatNumber(Decimal.MaxValue, 1)
            BC_Nb_Of_Stage = FormatNumber(Decimal.MaxValue, 1)
            BC_GasType = FormatNumber(Decimal.MaxValue, 1)
            BC_MolarMass = FormatNumber(Decimal.MaxValue, 1)
            BC_spec_heat_Ratio = FormatNumber(Decimal.MaxValue, 1)
            BC_Compressibility_Factor = FormatNumber(Decimal.MaxValue, 1)
            BC_calculation_Method = FormatNumber(Decimal.MaxValue, 1)
            BC_CompressorCapacity = FormatNumber(Decimal.MaxValue, 1)
            BC_MotorSize = FormatNumber(Decimal.MaxValue, 1)
            BC_Motor_Efficiency = FormatNumber(Decimal.MaxValue, 1)
            BC_Modulation_Strategy = FormatNumber(Decimal.MaxValue, 1)
            BC_Blowoff_Load = FormatNumber(Decimal.MaxValue, 1)
            BC_Full_Load_Polytropic_Eff = FormatNumber(Decimal.MaxValue, 1)
            BC_Adiabatic_Eff = FormatNumber(Decimal.MaxValue, 1)
            BC_Operating_Hours_year = FormatNumber(Decimal.MaxValue, 1)
            BC_Average_Load = FormatNumber(Decimal.MaxValue, 1)
            BC_Percentage_Time_Stopped = FormatNumber(Decimal.MaxValue, 1)
            BC_Initial_Pressure = FormatNumber(Decimal.MaxValue, 1)
            BC_Discharge_Pressure = FormatNumber(Decimal.MaxValue, 1)
            BC_Ambiant_Temperature = FormatNumber(Decimal.MaxValue, 1)
            BC_Compressor_Discharge_Temperature = FormatNumber(Decimal.MaxValue, 1)
            BC_Average_Air_Gas_Leak = FormatNumber(Decimal.MaxValue, 1)
            BC_Average_Air_Gas_Leak_ACFM = FormatNumber(Decimal.MaxValue, 1)
            BC_Average_Air_Gas_Intake = FormatNumber(Decimal.MaxValue, 1)
            BC_Regulated_Gas_Usage_Reduction = FormatNumber(Decimal.MaxValue, 1)
            BC_Air_Gas_Leak_Reduction = FormatNumber(Decimal.MaxValue, 1)
            BC_Pressure_Drop_In_Intercooler = FormatNumber(Decimal.MaxValue, 1)
            BC_Pressure_Drop_Inlet_Filter = FormatNumber(Decimal.MaxValue, 1)
            BC_Mechanical_Losses = FormatNumber(Decimal.MaxValue, 1)
            BC_Oil_Return_Temp = FormatNumber(Decimal.MaxValue, 1)
            BC_Temperature_After_Intercoolers = FormatNumber(Decimal.MaxValue, 1)
            BC_Temperature_After_Aftercooler = FormatNumber(Decimal.MaxValue, 1)
            BC_Aftercooler_Cooling_Type = FormatNumber(Decimal.MaxValue, 1)
            BC_Aftercooler_Cooling_System_Name = FormatNumber(Decimal.MaxValue, 1)
            BC_Oilcooler_Cooling_Type = FormatNumber(Decimal.MaxValue, 1)
            BC_Oilcooler_Cooling_System_Name = FormatNumber(Decimal.MaxValue, 1)

            ' The proposed fields get the same marker so both columns of a row start out alike.
            PR_Unregulated_Gas_Usage = FormatNumber(Decimal.MaxValue, 1)
            PR_Compressor_Type = FormatNumber(Decimal.MaxValue, 1)
            PR_Nb_Of_Stage = FormatNumber(Decimal.MaxValue, 1)
            PR_GasType = FormatNumber(Decimal.MaxValue, 1)
            PR_MolarMass = FormatNumber(Decimal.MaxValue, 1)
            PR_spec_heat_Ratio = FormatNumber(Decimal.MaxValue, 1)
            PR_Compressibility_Factor = FormatNumber(Decimal.MaxValue, 1)
            PR_calculation_Method = FormatNumber(Decimal.MaxValue, 1)
            PR_CompressorCapacity = FormatNumber(Decimal.MaxValue, 1)
            PR_MotorSize = FormatNumber(Decimal.MaxValue, 1)
            PR_Motor_Efficiency = FormatNumber(Decimal.MaxValue, 1)
            PR_Modulation_Strategy = FormatNumber(Decimal.MaxValue, 1)
            PR_Blowoff_Load = FormatNumber(Decimal.MaxValue, 1)
            PR_Full_Load_Polytropic_Eff = FormatNumber(Decimal.MaxValue, 1)
            PR_Adiabatic_Eff = FormatNumber(Decimal.MaxValue, 1)
            PR_Operating_Hours_year = FormatNumber(Decimal.MaxValue, 1)
            PR_Average_Load = FormatNumber(Decimal.MaxValue, 1)
            PR_Percentage_Time_Stopped = FormatNumber(Decimal.MaxValue, 1)
            PR_Initial_Pressure = FormatNumber(Decimal.MaxValue, 1)
            PR_Discharge_Pressure = FormatNumber(Decimal.MaxValue, 1)
            PR_Ambiant_Temperature = FormatNumber(Decimal.MaxValue, 1)
            PR_Compressor_Discharge_Temperature = FormatNumber(Decimal.MaxValue, 1)
            PR_Average_Air_Gas_Leak = FormatNumber(Decimal.MaxValue, 1)
            PR_Average_Air_Gas_Leak_ACFM = FormatNumber(Decimal.MaxValue, 1)
            PR_Average_Air_Gas_Intake = FormatNumber(Decimal.MaxValue, 1)
            PR_Regulated_Gas_Usage_Reduction = FormatNumber(Decimal.MaxValue, 1)
            PR_Air_Gas_Leak_Reduction = FormatNumber(Decimal.MaxValue, 1)
            PR_Pressure_Drop_In_Intercooler = FormatNumber(Decimal.MaxValue, 1)
            PR_Pressure_Drop_Inlet_Filter = FormatNumber(Decimal.MaxValue, 1)
            PR_Mechanical_Losses = FormatNumber(Decimal.MaxValue, 1)
            PR_Oil_Return_Temp = FormatNumber(Decimal.MaxValue, 1)
            PR_Temperature_After_Intercoolers = FormatNumber(Decimal.MaxValue, 1)
            PR_Temperature_After_Aftercooler = FormatNumber(Decimal.MaxValue, 1)
            PR_Aftercooler_Cooling_Type = FormatNumber(Decimal.MaxValue, 1)
            PR_Aftercooler_Cooling_System_Name = FormatNumber(Decimal.MaxValue, 1)
            PR_Oilcooler_Cooling_Type = FormatNumber(Decimal.MaxValue, 1)
            PR_Oilcooler_Cooling_System_name = FormatNumber(Decimal.MaxValue, 1)

            ' Each unit is looked up once and used for both the base and proposed values and for
            ' the row's unit symbol. This keeps the two columns and the symbol in the same unit.
            ' All lookups use the compressed-air equipment type, whatever the gas type.
            unitMolarMass = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.MolecularWeight)
            unitVolumeFlowRate_ACFM = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.CompressorCapacity)
            unitMotorSize = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.MotorSize)
            unitPressure = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.InitialPressure)
            unitDischargePressure = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.CompressorDischargePressure)
            unitAirTemp = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.AmbiantAirGasTemperature)
            unitDischargeTemperature = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.CompressorDischargeTemperature)
            unitAirLeak_ACFM = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.AverageAirGasLeakACFM)
            unitAirIntake_ACFM = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.AverageAirGasIntake)
            unitPressureDrop = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.PressureDropInIntercooler)
            unitPressureDropInletFilter = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.PressureDropInletFilter)
            unitTemperature = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.OilReturnTemperature)
            unitTemperatureStage = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.TemperatureAfterIntercoolers)
            unitTemperatureAftercooler = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.TemperatureAfterAftercooler)

            ' Base case fields are read only when a base compressor exists. Otherwise the whole
            ' base column keeps the marker.
            If (BC_Compressor IsNot Nothing) Then

                'Evaluate if field visible in results for the base case
                If BC_Compressor.IsFieldVisible(enumCompressor.UnregulatedGasUsage) Then
                    ' The decimal places come from GetDecimalPrecision, called with the same field
                    ' key as the visibility check, so each compressor sets its own precision per
                    ' field. The base and proposed columns of one row can therefore show a
                    ' different number of decimals.
                    BC_Unregulated_Gas_Usage = FormatNumber(BC_Compressor.UnregulatedAirUsage, BC_Compressor.GetDecimalPrecision(enumCompressor.UnregulatedGasUsage))
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.CompressorType) Then
                    ' Enumerated settings such as compressor type, gas type, calculation method,
                    ' modulation strategy and cooling types go through a matching conversion
                    ' helper instead of FormatNumber. No precision applies to them, and their rows
                    ' are built with an empty unit text.
                    BC_Compressor_Type = CompressorTypeToString(BC_Compressor.Type_Compressor)
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.NumberOfStage) Then
                    ' The stage count uses plain ToString with no precision lookup. The base count
                    ' also fixes where the proposed-only intercooler loop starts further down, so
                    ' it matters beyond this cell.
                    BC_Nb_Of_Stage = BC_Compressor.NbOfStage.ToString
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.GasType) Then
                    BC_GasType = GasTypeToString(BC_Compressor.GasType)
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.MolecularWeight) Then
                    ' Values are converted with .Value(unit) into the same unit whose Symbol
                    ' labels the row. Changing one without the other makes the printed number and
                    ' its unit disagree.
                    BC_MolarMass = FormatNumber(BC_Compressor.MolarMass.Value(unitMolarMass), BC_Compressor.GetDecimalPrecision(enumCompressor.MolecularWeight))
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.SpecificHeatRatio) Then
                    BC_spec_heat_Ratio = FormatNumber(BC_Compressor.SpecificHeatRatio, BC_Compressor.GetDecimalPrecision(enumCompressor.SpecificHeatRatio))
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.CompressibilityFactor) Then
                    BC_Compressibility_Factor = FormatNumber(BC_Compressor.CompressibilityFactor, BC_Compressor.GetDecimalPrecision(enumCompressor.CompressibilityFactor))
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.CalculationMethod) Then
                    BC_calculation_Method = CalculationMethodToString(BC_Compressor.CalculationMethod)
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.CompressorCapacity) Then
                    ' The capacity, leak flow and intake units are cast to
                    ' GalviNor.Units.AMeasure.Unit before being passed to Value, while the other
                    ' measures take their AUnit directly. The same uncast AUnit still supplies the
                    ' Symbol for the row.
                    BC_CompressorCapacity = FormatNumber(BC_Compressor.CompressorCapacity.Value(CType(unitVolumeFlowRate_ACFM, GalviNor.Units.AMeasure.Unit)), BC_Compressor.GetDecimalPrecision(enumCompressor.CompressorCapacity))
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.MotorSize) Then
                    BC_MotorSize = FormatNumber(BC_Compressor.MotorSize.Value(unitMotorSize), BC_Compressor.GetDecimalPrecision(enumCompressor.MotorSize))
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.MotorEfficiency) Then
                    ' Motor efficiency, like the other efficiency, load, leak and loss fields, is
                    ' printed as the stored number with no scaling, and its row is labelled with a
                    ' literal % when it is built. So the stored value is exactly what the report
                    ' shows: a stored 95 prints as 95, with the field's decimals.
                    BC_Motor_Efficiency = FormatNumber(BC_Compressor.MotorEfficiency, BC_Compressor.GetDecimalPrecision(enumCompressor.MotorEfficiency))
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.ModulationStrategy) Then
                    BC_Modulation_Strategy = ModulationStrategyToString(BC_Compressor.ModulationStrategy)
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.BlowoffLoadPercentage) Then
                    BC_Blowoff_Load = FormatNumber(BC_Compressor.BlowoffLoadPercentage, BC_Compressor.GetDecimalPrecision(enumCompressor.BlowoffLoadPercentage))
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.FullLoadPolytropicEfficiency) Then
                    ' The visibility and precision key is FullLoadPolytropicEfficiency, while the
                    ' number comes from the PolytropicEfficiency property. The key only decides
                    ' whether and how the cell is shown; the property supplies the value.
                    BC_Full_Load_Polytropic_Eff = FormatNumber(BC_Compressor.PolytropicEfficiency, BC_Compressor.GetDecimalPrecision(enumCompressor.FullLoadPolytropicEfficiency))
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.AdiabaticEfficiency) Then
                    ' Adiabatic efficiency is read from the CompressorResults object, not from the
                    ' compressor's inputs. The cell shows whatever that object holds at the moment
                    ' the report is built, and the proposed block reads it the same way from the
                    ' proposed compressor.
                    BC_Adiabatic_Eff = FormatNumber(BC_Compressor.CompressorResults.AdiabaticEfficiency, BC_Compressor.GetDecimalPrecision(enumCompressor.AdiabaticEfficiency))
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.OperatingHours) Then
                    BC_Operating_Hours_year = FormatNumber(BC_Compressor.OperatingHours, BC_Compressor.GetDecimalPrecision(enumCompressor.OperatingHours))
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.AverageLoad) Then
                    BC_Average_Load = FormatNumber(BC_Compressor.AverageLoad, BC_Compressor.GetDecimalPrecision(enumCompressor.AverageLoad))
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.PercentageTimeStop) Then
                    ' The percentage of time stopped is printed unconverted and goes into the
                    ' operations table right after average load.
                    BC_Percentage_Time_Stopped = FormatNumber(BC_Compressor.PercentageTimeStop, BC_Compressor.GetDecimalPrecision(enumCompressor.PercentageTimeStop))
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.InitialPressure) Then
                    BC_Initial_Pressure = FormatNumber(BC_Compressor.InitialPressure.Value(unitPressure), BC_Compressor.GetDecimalPrecision(enumCompressor.InitialPressure))
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.CompressorDischargePressure) Then
                    BC_Discharge_Pressure = FormatNumber(BC_Compressor.DischargePressure.Value(unitDischargePressure), BC_Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargePressure))
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.AmbiantAirGasTemperature) Then
                    BC_Ambiant_Temperature = FormatNumber(BC_Compressor.AmbientAirTemperature.Value(unitAirTemp), BC_Compressor.GetDecimalPrecision(enumCompressor.AmbiantAirGasTemperature))
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.CompressorDischargeTemperature) Then
                    BC_Compressor_Discharge_Temperature = FormatNumber(BC_Compressor.CompressorDischargeTemperature.Value(unitDischargeTemperature), BC_Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargeTemperature))
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.AverageAirGasLeakPerc) Then
                    ' This is the percentage form of the leak, printed unconverted. The flow form,
                    ' read next from CompressorResults, is converted into the leak flow unit, and
                    ' the two end up as neighbouring rows of the operations table.
                    BC_Average_Air_Gas_Leak = FormatNumber(BC_Compressor.AverageAirLeak, BC_Compressor.GetDecimalPrecision(enumCompressor.AverageAirGasLeakPerc))
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.AverageAirGasLeakACFM) Then
                    ' Each column reads the leak flow for its own case: _Base here and _Proposed
                    ' in the proposed block. Average intake reads the same AverageAirIntake
                    ' property in both cases.
                    BC_Average_Air_Gas_Leak_ACFM = FormatNumber(BC_Compressor.CompressorResults.AverageAirLeakACFM_Base.Value(CType(unitAirLeak_ACFM, GalviNor.Units.AMeasure.Unit)), BC_Compressor.GetDecimalPrecision(enumCompressor.AverageAirGasLeakACFM))
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.AverageAirGasIntake) Then
                    BC_Average_Air_Gas_Intake = FormatNumber(BC_Compressor.CompressorResults.AverageAirIntake.Value(CType(unitAirIntake_ACFM, GalviNor.Units.AMeasure.Unit)), BC_Compressor.GetDecimalPrecision(enumCompressor.AverageAirGasIntake))
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.PressureDropInIntercooler) Then
                    ' The intercooler pressure drop is one value for the whole compressor, not one
                    ' per stage. It has its own unit lookup, separate from the inlet filter drop
                    ' read just below.
                    BC_Pressure_Drop_In_Intercooler = FormatNumber(BC_Compressor.PressureDropInIntercooler.Value(unitPressureDrop), BC_Compressor.GetDecimalPrecision(enumCompressor.PressureDropInIntercooler))
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.PressureDropInletFilter) Then
                    BC_Pressure_Drop_Inlet_Filter = FormatNumber(BC_Compressor.PressureDropInletFilter.Value(unitPressureDropInletFilter), BC_Compressor.GetDecimalPrecision(enumCompressor.PressureDropInletFilter))
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.MechanicalLosses) Then
                    ' Mechanical losses are printed unconverted and labelled with a literal % in
                    ' the pressure drop table.
                    BC_Mechanical_Losses = FormatNumber(BC_Compressor.MechanicalLosses, BC_Compressor.GetDecimalPrecision(enumCompressor.MechanicalLosses))
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.OilReturnTemperature) Then
                    ' Oil return temperature has its own unit lookup, separate from the ambient,
                    ' discharge and stage temperature units. Its row sits in the pressure drop
                    ' table rather than the stage temperature table.
                    BC_Oil_Return_Temp = FormatNumber(BC_Compressor.OilReturnTemperature.Value(unitTemperature), BC_Compressor.GetDecimalPrecision(enumCompressor.OilReturnTemperature))
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.TemperatureAfterIntercoolers) Then
                    BC_Temperature_After_Intercoolers = FormatNumber(BC_Compressor.TemperatureAfterIntercoolers.Value(unitTemperatureStage), BC_Compressor.GetDecimalPrecision(enumCompressor.TemperatureAfterIntercoolers))
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.TemperatureAfterAftercooler) Then
                    ' The aftercooler temperature is a measure on the compressor itself, while the
                    ' aftercooler cooling type and name read next come from the -1 stage entry.
                    ' The two sources are separate, so one can be shown while the other is hidden.
                    BC_Temperature_After_Aftercooler = FormatNumber(BC_Compressor.TemperatureAfterAftercooler.Value(unitTemperatureAftercooler), BC_Compressor.GetDecimalPrecision(enumCompressor.TemperatureAfterAftercooler))
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.AftercoolerCoolingType) Then
                    ' The -1 entry is read without a ContainsKey check, unlike -2 below. So a
                    ' compressor whose aftercooler field is visible must have a -1 stage.
                    BC_Aftercooler_Cooling_Type = CompressorCoolingToString(BC_Compressor.CompressorStage(AFTERCOOLER_INDEX).CoolingType)
                End If
                If BC_Compressor.IsFieldVisible(enumCompressor.AftercoolerCoolingSystemName) Then
                    ' The cooling system name is copied as returned, with no formatting, and is
                    ' checked for emptiness just below.
                    BC_Aftercooler_Cooling_System_Name = BC_Compressor.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName
                End If
                ' This runs whether or not the field is visible. An empty or null cooling system
                ' name falls back to the marker, so the cell is never blank. A hidden field
                ' already holds the marker, so nothing changes there.
                If IsNullOrEmptyString(BC_Aftercooler_Cooling_System_Name) Then
                    BC_Aftercooler_Cooling_System_Name = FormatNumber(Decimal.MaxValue, 1)
                End If
                ' The oil cooler (-2) entry is optional. When it is absent, both oil cooler cells
                ' keep the marker, but the oil cooler table is still printed further down.
                If BC_Compressor.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                    If BC_Compressor.IsFieldVisible(enumCompressor.OilcoolerCoolingType) Then
                        ' Inside this block the -2 entry is known to exist, so both reads here
                        ' index it directly.
                        BC_Oilcooler_Cooling_Type = CompressorCoolingToString(BC_Compressor.CompressorStage(OILCOOLER_INDEX).CoolingType)
                    End If
                    If BC_Compressor.IsFieldVisible(enumCompressor.OilcoolerCoolingSystemname) Then
                        BC_Oilcooler_Cooling_System_Name = BC_Compressor.CompressorStage(OILCOOLER_INDEX).CoolingSystemName
                    End If
                    ' This fallback sits inside the ContainsKey block. When there is no -2 entry,
                    ' the name was never overwritten and still holds the marker, so no check is
                    ' needed outside.
                    If IsNullOrEmptyString(BC_Oilcooler_Cooling_System_Name) Then
                        BC_Oilcooler_Cooling_System_Name = FormatNumber(Decimal.MaxValue, 1)
                    End If

                End If

            End If

            ' The proposed block repeats the base reads, with visibility and precision taken from
            ' the proposed compressor. Visibility is decided per case, so one row can show a value
            ' in one column and the marker in the other. This block differs from the base block in
            ' the average load row, the leak flow property and the two reduction rows.
            If (PR_Compressor IsNot Nothing) Then

                'Evaluate if field visible in results for the proposed case
                If PR_Compressor.IsFieldVisible(enumCompressor.UnregulatedGasUsage) Then
                    PR_Unregulated_Gas_Usage = FormatNumber(PR_Compressor.UnregulatedAirUsage, PR_Compressor.GetDecimalPrecision(enumCompressor.UnregulatedGasUsage))
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.CompressorType) Then
                    PR_Compressor_Type = CompressorTypeToString(PR_Compressor.Type_Compressor)
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.NumberOfStage) Then
                    ' The proposed stage count shown here is also the bound of the proposed-only
                    ' intercooler loop, which runs up to NbOfStage - 1.
                    PR_Nb_Of_Stage = PR_Compressor.NbOfStage.ToString
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.GasType) Then
                    PR_GasType = GasTypeToString(PR_Compressor.GasType)
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.MolecularWeight) Then
                    PR_MolarMass = UnitUtil.FormatNumber(PR_Compressor.MolarMass, PR_Compressor.GetDecimalPrecision(enumCompressor.MolecularWeight))
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.SpecificHeatRatio) Then
                    PR_spec_heat_Ratio = FormatNumber(PR_Compressor.SpecificHeatRatio, PR_Compressor.GetDecimalPrecision(enumCompressor.SpecificHeatRatio))
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.CompressibilityFactor) Then
                    PR_Compressibility_Factor = FormatNumber(PR_Compressor.CompressibilityFactor, PR_Compressor.GetDecimalPrecision(enumCompressor.CompressibilityFactor))
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.CalculationMethod) Then
                    PR_calculation_Method = CalculationMethodToString(PR_Compressor.CalculationMethod)
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.CompressorCapacity) Then
                    PR_CompressorCapacity = FormatNumber(PR_Compressor.CompressorCapacity.Value(CType(unitVolumeFlowRate_ACFM, GalviNor.Units.AMeasure.Unit)), PR_Compressor.GetDecimalPrecision(enumCompressor.CompressorCapacity))
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.MotorSize) Then
                    PR_MotorSize = FormatNumber(PR_Compressor.MotorSize.Value(unitMotorSize), PR_Compressor.GetDecimalPrecision(enumCompressor.MotorSize))
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.MotorEfficiency) Then
                    PR_Motor_Efficiency = FormatNumber(PR_Compressor.MotorEfficiency, PR_Compressor.GetDecimalPrecision(enumCompressor.MotorEfficiency))
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.ModulationStrategy) Then
                    PR_Modulation_Strategy = ModulationStrategyToString(PR_Compressor.ModulationStrategy)
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.BlowoffLoadPercentage) Then
                    PR_Blowoff_Load = FormatNumber(PR_Compressor.BlowoffLoadPercentage, PR_Compressor.GetDecimalPrecision(enumCompressor.BlowoffLoadPercentage))
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.FullLoadPolytropicEfficiency) Then
                    PR_Full_Load_Polytropic_Eff = FormatNumber(PR_Compressor.PolytropicEfficiency, PR_Compressor.GetDecimalPrecision(enumCompressor.FullLoadPolytropicEfficiency))
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.AdiabaticEfficiency) Then
                    PR_Adiabatic_Eff = FormatNumber(PR_Compressor.CompressorResults.AdiabaticEfficiency, PR_Compressor.GetDecimalPrecision(enumCompressor.AdiabaticEfficiency))
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.OperatingHours) Then
                    PR_Operating_Hours_year = FormatNumber(PR_Compressor.OperatingHours, PR_Compressor.GetDecimalPrecision(enumCompressor.OperatingHours))
                End If
                ' When the proposed case is calculated from the base case, its average load row
                ' shows the base compressor's value and decimal precision. If there is no base
                ' compressor, the row shows the marker.
                If PR_Compressor.IsCalculBasedOnBaseCase Then
                    If BC_Compressor IsNot Nothing Then
                        If PR_Compressor.IsFieldVisible(enumCompressor.AverageLoad) Then
                            PR_Average_Load = FormatNumber(BC_Compressor.AverageLoad, BC_Compressor.GetDecimalPrecision(enumCompressor.AverageLoad))
                        End If
                    Else
                        If PR_Compressor.IsFieldVisible(enumCompressor.AverageLoad) Then
                            PR_Average_Load = FormatNumber(Decimal.MaxValue, 1)
                        End If
                    End If
                Else
                    If PR_Compressor.IsFieldVisible(enumCompressor.AverageLoad) Then
                        ' In the ordinary case the proposed compressor supplies both the value and
                        ' its precision, as for every other proposed field.
                        PR_Average_Load = FormatNumber(PR_Compressor.AverageLoad, PR_Compressor.GetDecimalPrecision(enumCompressor.AverageLoad))
                    End If
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.PercentageTimeStop) Then
                    PR_Percentage_Time_Stopped = FormatNumber(PR_Compressor.PercentageTimeStop, PR_Compressor.GetDecimalPrecision(enumCompressor.PercentageTimeStop))
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.InitialPressure) Then
                    PR_Initial_Pressure = FormatNumber(PR_Compressor.InitialPressure.Value(unitPressure), PR_Compressor.GetDecimalPrecision(enumCompressor.InitialPressure))
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.CompressorDischargePressure) Then
                    PR_Discharge_Pressure = FormatNumber(PR_Compressor.DischargePressure.Value(unitDischargePressure), PR_Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargePressure))
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.AmbiantAirGasTemperature) Then
                    PR_Ambiant_Temperature = FormatNumber(PR_Compressor.AmbientAirTemperature.Value(unitAirTemp), PR_Compressor.GetDecimalPrecision(enumCompressor.AmbiantAirGasTemperature))
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.CompressorDischargeTemperature) Then
                    PR_Compressor_Discharge_Temperature = FormatNumber(PR_Compressor.CompressorDischargeTemperature.Value(unitDischargeTemperature), PR_Compressor.GetDecimalPrecision(enumCompressor.CompressorDischargeTemperature))
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.AverageAirGasLeakPerc) Then
                    PR_Average_Air_Gas_Leak = FormatNumber(PR_Compressor.AverageAirLeak, PR_Compressor.GetDecimalPrecision(enumCompressor.AverageAirGasLeakPerc))
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.AverageAirGasLeakACFM) Then
                    PR_Average_Air_Gas_Leak_ACFM = FormatNumber(PR_Compressor.CompressorResults.AverageAirLeakACFM_Proposed.Value(CType(unitAirLeak_ACFM, GalviNor.Units.AMeasure.Unit)), PR_Compressor.GetDecimalPrecision(enumCompressor.AverageAirGasLeakACFM))
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.AverageAirGasIntake) Then
                    PR_Average_Air_Gas_Intake = FormatNumber(PR_Compressor.CompressorResults.AverageAirIntake.Value(CType(unitAirIntake_ACFM, GalviNor.Units.AMeasure.Unit)), PR_Compressor.GetDecimalPrecision(enumCompressor.AverageAirGasIntake))
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.RegulatedGasUsageReduction) Then
                    ' Only the proposed case fills the two reduction rows. The base column of
                    ' those rows always keeps the marker.
                    PR_Regulated_Gas_Usage_Reduction = FormatNumber(PR_Compressor.AirUsageReduction, PR_Compressor.GetDecimalPrecision(enumCompressor.RegulatedGasUsageReduction))
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.AirGasLeakReduction) Then
                    PR_Air_Gas_Leak_Reduction = FormatNumber(PR_Compressor.AirLeakReduction, PR_Compressor.GetDecimalPrecision(enumCompressor.AirGasLeakReduction))
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.PressureDropInIntercooler) Then
                    PR_Pressure_Drop_In_Intercooler = FormatNumber(PR_Compressor.PressureDropInIntercooler.Value(unitPressureDrop), PR_Compressor.GetDecimalPrecision(enumCompressor.PressureDropInIntercooler))
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.PressureDropInletFilter) Then
                    PR_Pressure_Drop_Inlet_Filter = FormatNumber(PR_Compressor.PressureDropInletFilter.Value(unitPressureDropInletFilter), PR_Compressor.GetDecimalPrecision(enumCompressor.PressureDropInletFilter))
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.MechanicalLosses) Then
                    PR_Mechanical_Losses = FormatNumber(PR_Compressor.MechanicalLosses, PR_Compressor.GetDecimalPrecision(enumCompressor.MechanicalLosses))
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.OilReturnTemperature) Then
                    PR_Oil_Return_Temp = FormatNumber(PR_Compressor.OilReturnTemperature.Value(unitTemperature), PR_Compressor.GetDecimalPrecision(enumCompressor.OilReturnTemperature))
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.TemperatureAfterIntercoolers) Then
                    PR_Temperature_After_Intercoolers = FormatNumber(PR_Compressor.TemperatureAfterIntercoolers.Value(unitTemperatureStage), PR_Compressor.GetDecimalPrecision(enumCompressor.TemperatureAfterIntercoolers))
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.TemperatureAfterAftercooler) Then
                    PR_Temperature_After_Aftercooler = FormatNumber(PR_Compressor.TemperatureAfterAftercooler.Value(unitTemperatureAftercooler), PR_Compressor.GetDecimalPrecision(enumCompressor.TemperatureAfterAftercooler))
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.AftercoolerCoolingType) Then
                    ' As in the base block, the -1 entry is indexed without a ContainsKey check,
                    ' so a proposed compressor with this field visible must also have that entry.
                    PR_Aftercooler_Cooling_Type = CompressorCoolingToString(PR_Compressor.CompressorStage(AFTERCOOLER_INDEX).CoolingType)
                End If
                If PR_Compressor.IsFieldVisible(enumCompressor.AftercoolerCoolingSystemName) Then
                    PR_Aftercooler_Cooling_System_Name = PR_Compressor.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName
                End If
                If IsNullOrEmptyString(PR_Aftercooler_Cooling_System_Name) Then
                    PR_Aftercooler_Cooling_System_Name = FormatNumber(Decimal.MaxValue, 1)
                End If
                ' The proposed oil cooler entry is checked on its own. The base and proposed cases
                ' can differ here, with one column showing cooler values and the other the marker.
                If PR_Compressor.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                    If PR_Compressor.IsFieldVisible(enumCompressor.OilcoolerCoolingType) Then
                        PR_Oilcooler_Cooling_Type = CompressorCoolingToString(PR_Compressor.CompressorStage(OILCOOLER_INDEX).CoolingType)
                    End If
                    If PR_Compressor.IsFieldVisible(enumCompressor.OilcoolerCoolingSystemname) Then
                        PR_Oilcooler_Cooling_System_name = PR_Compressor.CompressorStage(OILCOOLER_INDEX).CoolingSystemName
                    End If
                    If IsNullOrEmptyString(PR_Oilcooler_Cooling_System_name) Then
                        PR_Oilcooler_Cooling_System_name = FormatNumber(Decimal.MaxValue, 1)
                    End If
                End If

            End If

            ' Every paragraph and table is appended to Document.LastSection, so the order of these
            ' calls is the order on the page. Each sub-heading must be added before the table it
            ' introduces.
            obj = Document.LastSection.AddParagraph(ResourcesUtil.GetString(STR_COMPRESSED_AIR_SYSTEM) & " - " & ResourcesUtil.GetString(STR_COMPRESSOR) & " " & EquipmentName, "Equipments")

            ' The second AddParagraph argument is a MigraDoc style name. The main heading uses
            ' Equipments and every sub-heading uses Equipment sub section, so their look is set
            ' through those styles. The main heading gets two line breaks, and each sub-heading
            ' gets one.
            obj.AddLineBreak()
            obj.AddLineBreak()

            ' All labels, this heading included, come from ResourcesUtil.GetString by resource id,
            ' except the few passed as named constants. The performance table that follows is the
            ' first table of the section.
            obj = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1200), "Equipment sub section")
            obj.AddLineBreak()

            ' A new list is built for each table so every table holds only its own rows.
            input_lines = New System.Collections.Generic.List(Of InputLine)
            'Compressor Performance :
            input_lines.Add(New InputLine(ResourcesUtil.GetString(3401), "%", BC_Unregulated_Gas_Usage, PR_Unregulated_Gas_Usage))
            input_lines.Add(New InputLine(ResourcesUtil.GetString(2201), "", BC_Compressor_Type, PR_Compressor_Type))
            input_lines.Add(New InputLine(ResourcesUtil.GetString(3402), "", BC_Nb_Of_Stage, PR_Nb_Of_Stage))
            input_lines.Add(New InputLine(ResourcesUtil.GetString(3403), "", BC_GasType, PR_GasType))
            input_lines.Add(New InputLine(ResourcesUtil.GetString(3404), unitMolarMass.Symbol, BC_MolarMass, PR_MolarMass))
            input_lines.Add(New InputLine(ResourcesUtil.GetString(3406), "", BC_spec_heat_Ratio, PR_spec_heat_Ratio))
            input_lines.Add(New InputLine(ResourcesUtil.GetString(3407), "", BC_Compressibility_Factor, PR_Compressibility_Factor))
            input_lines.Add(New InputLine(ResourcesUtil.GetString(2204), "", BC_calculation_Method, PR_calculation_Method))
            input_lines.Add(New InputLine(ResourcesUtil.GetString(2207), unitVolumeFlowRate_ACFM.Symbol, BC_CompressorCapacity, PR_CompressorCapacity))
            input_lines.Add(New InputLine(ResourcesUtil.GetString(2205), unitMotorSize.Symbol, BC_MotorSize, PR_MotorSize))
            input_lines.Add(New InputLine(ResourcesUtil.GetString(2206), "%", BC_Motor_Efficiency, PR_Motor_Efficiency))
            input_lines.Add(New InputLine(ResourcesUtil.GetString(3408), "", BC_Modulation_Strategy, PR_Modulation_Strategy))
            input_lines.Add(New InputLine(ResourcesUtil.GetString(3409), "%", BC_Blowoff_Load, PR_Blowoff_Load))
            input_lines.Add(New InputLine(ResourcesUtil.GetString(3410), "%", BC_Full_Load_Polytropic_Eff, PR_Full_Load_Polytropic_Eff))
            input_lines.Add(New InputLine(ResourcesUtil.GetString(3411), "%", BC_Adiabatic_Eff, PR_Adiabatic_Eff))
            ' Operating hours are labelled with a literal h rather than a unit manager symbol, and
            ' the value is not converted, so the number printed is the stored one.
            input_lines.Add(New InputLine(ResourcesUtil.GetString(1212), "h", BC_Operating_Hours_year, PR_Operating_Hours_year))

            ' BuildTable_Input returns the document it works on, and the result is reassigned so
            ' later steps keep appending to it.
            Document = ReportUtil.BuildTable_Input(Document, input_lines)

            ' Each sub-heading is added before its list is built, so it lands directly above the
            ' table that BuildTable_Input appends next.
            obj = Document.LastSection.AddParagraph(ResourcesUtil.GetString(3412), "Equipment sub section")
            obj.AddLineBreak()

            input_lines = New System.Collections.Generic.List(Of InputLine)
            'Compressor Operations :
            input_lines.Add(New InputLine(ResourcesUtil.GetString(2208), "%", BC_Average_Load, PR_Average_Load))
            input_lines.Add(New InputLine(ResourcesUtil.GetString(3413), "%", BC_Percentage_Time_Stopped, PR_Percentage_Time_Stopped))
            input_lines.Add(New InputLine(ResourcesUtil.GetString(3414), unitPressure.Symbol, BC_Initial_Pressure, PR_Initial_Pressure))
            input_lines.Add(New InputLine(ResourcesUtil.GetString(2224), unitDischargePressure.Symbol, BC_Discharge_Pressure, PR_Discharge_Pressure))
            input_lines.Add(New InputLine(ResourcesUtil.GetString(3415), unitAirTemp.Symbol, BC_Ambiant_Temperature, PR_Ambiant_Temperature))
            input_lines.Add(New InputLine(ResourcesUtil.GetString(2225), unitDischargeTemperature.Symbol, BC_Compressor_Discharge_Temperature, PR_Compressor_Discharge_Temperature))
            input_lines.Add(New InputLine(ResourcesUtil.GetString(3416), "%", BC_Average_Air_Gas_Leak, PR_Average_Air_Gas_Leak))
            ' This row uses the same label as the percentage row above. The two are told apart
            ' only by their unit column, % or the flow unit.
            input_lines.Add(New InputLine(ResourcesUtil.GetString(3416), unitAirLeak_ACFM.Symbol, BC_Average_Air_Gas_Leak_ACFM, PR_Average_Air_Gas_Leak_ACFM))
            input_lines.Add(New InputLine(ResourcesUtil.GetString(3417), unitAirIntake_ACFM.Symbol, BC_Average_Air_Gas_Intake, PR_Average_Air_Gas_Intake))
            input_lines.Add(New InputLine(ResourcesUtil.GetString(3418), "%", BC_Regulated_Gas_Usage_Reduction, PR_Regulated_Gas_Usage_Reduction))
            input_lines.Add(New InputLine(ResourcesUtil.GetString(3419), "%", BC_Air_Gas_Leak_Reduction, PR_Air_Gas_Leak_Reduction))

            Document = ReportUtil.BuildTable_Input(Document, input_lines)

            obj = Document.LastSection.AddParagraph(ResourcesUtil.GetString(3420), "Equipment sub section")
            obj.AddLineBreak()

            input_lines = New System.Collections.Generic.List(Of InputLine)
            ' This table mixes two converted pressure drops, each with its own unit symbol, with
            ' mechanical losses as a plain % and the oil return temperature in its own unit.
            input_lines.Add(New InputLine(ResourcesUtil.GetString(3421), unitPressureDrop.Symbol, BC_Pressure_Drop_In_Intercooler, PR_Pressure_Drop_In_Intercooler))
            input_lines.Add(New InputLine(ResourcesUtil.GetString(3422), unitPressureDropInletFilter.Symbol, BC_Pressure_Drop_Inlet_Filter, PR_Pressure_Drop_Inlet_Filter))
            input_lines.Add(New InputLine(ResourcesUtil.GetString(3423), "%", BC_Mechanical_Losses, PR_Mechanical_Losses))
            input_lines.Add(New InputLine(ResourcesUtil.GetString(STR_OIL_RETURN_TEMP), unitTemperature.Symbol, BC_Oil_Return_Temp, PR_Oil_Return_Temp))
            Document = ReportUtil.BuildTable_Input(Document, input_lines)

            obj = Document.LastSection.AddParagraph(ResourcesUtil.GetString(3426), "Equipment sub section")
            obj.AddLineBreak()

            input_lines = New System.Collections.Generic.List(Of InputLine)
            'Temperature per stage
            input_lines.Add(New InputLine(ResourcesUtil.GetString(3424), unitTemperatureStage.Symbol, BC_Temperature_After_Intercoolers, PR_Temperature_After_Intercoolers))
            input_lines.Add(New InputLine(ResourcesUtil.GetString(3425), unitTemperatureAftercooler.Symbol, BC_Temperature_After_Aftercooler, PR_Temperature_After_Aftercooler))

            ' After this table the section turns to cooler tables: one per intercooler stage key,
            ' then the aftercooler and the oil cooler.
            Document = ReportUtil.BuildTable_Input(Document, input_lines)

            ' Base case stages are printed first, one table per stage, in the order the stage
            ' collection returns its keys. A proposed stage with the same key shares that table.
            ' Proposed stages past the base count are added by the next block so they are not
            ' printed twice.
            If (BC_Compressor IsNot Nothing) Then

                'Run through the base case compressor stages, skipping the aftercooler and oil cooler stages
                For Each stage As Integer In BC_Compressor.CompressorStage.Keys
                    ' Keys -1 and -2 are the aftercooler and oil cooler entries. They get their
                    ' own tables further down, so they are kept out of the numbered intercooler
                    ' tables.
                    If stage.Equals(-1) = False And stage.Equals(-2) = False Then
                        ' Per-stage cells start as the marker and are declared inside the loop, so
                        ' values from one stage never carry into the next.
                        Dim BC_Intercooler_Cooling_TypeS As String = FormatNumber(Decimal.MaxValue, 1)
                        Dim BC_Intercooler_Cooling_System_NameS As String = FormatNumber(Decimal.MaxValue, 1)
                        Dim PR_Intercooler_Cooling_TypeS As String = FormatNumber(Decimal.MaxValue, 1)
                        Dim PR_Intercooler_Cooling_System_NameS As String = FormatNumber(Decimal.MaxValue, 1)

                        ' The base values are read without ContainsKey because the key comes from
                        ' the base collection's own Keys, so the entry exists. The marker given to
                        ' the two base cells just above is always replaced here.
                        BC_Intercooler_Cooling_TypeS = CompressorCoolingToString(BC_Compressor.CompressorStage(stage).CoolingType)
                        ' The name is taken as returned and may be empty; the fallback below
                        ' covers that before the row is built.
                        BC_Intercooler_Cooling_System_NameS = BC_Compressor.CompressorStage(stage).CoolingSystemName
                        ' The proposed cells keep the marker when there is no proposed compressor
                        ' or when the proposed case has no stage with this key. The base and
                        ' proposed cases may have different numbers of intercoolers.
                        If (PR_Compressor IsNot Nothing) Then
                            If PR_Compressor.CompressorStage.ContainsKey(stage) Then
                                PR_Intercooler_Cooling_TypeS = CompressorCoolingToString(PR_Compressor.CompressorStage(stage).CoolingType)
                                PR_Intercooler_Cooling_System_NameS = PR_Compressor.CompressorStage(stage).CoolingSystemName
                            End If
                        End If

                        ' An empty cooling system name is replaced by the marker. The cooling type
                        ' string is used as returned.
                        If IsNullOrEmptyString(BC_Intercooler_Cooling_System_NameS) Then
                            BC_Intercooler_Cooling_System_NameS = FormatNumber(Decimal.MaxValue, 1)
                        End If

                        ' This also runs when the proposed cells were never filled. They then hold
                        ' the marker, which is not empty, so nothing changes.
                        If IsNullOrEmptyString(PR_Intercooler_Cooling_System_NameS) Then
                            PR_Intercooler_Cooling_System_NameS = FormatNumber(Decimal.MaxValue, 1)
                        End If

                        ' The heading number is the stage key itself, not a running count, so gaps
                        ' or ordering in the keys show up in the headings.
                        obj = Document.LastSection.AddParagraph(ResourcesUtil.GetString(3122) & " " & stage.ToString, "Equipment sub section")
                        obj.AddLineBreak()

                        input_lines = New System.Collections.Generic.List(Of InputLine)

                        'Intercooler # x - N ( Can vary as a base does not know if the proposed will have the same number of Intercoolers than Baseline and vice versa!  )
                        input_lines.Add(New InputLine(ResourcesUtil.GetString(3501), "", BC_Intercooler_Cooling_TypeS, PR_Intercooler_Cooling_TypeS))
                        ' The two rows use the same label resources, 3501 and 3700, as the
                        ' aftercooler and oil cooler tables. All cooler tables therefore share row
                        ' labels and differ only in their headings.
                        input_lines.Add(New InputLine(ResourcesUtil.GetString(3700), "", BC_Intercooler_Cooling_System_NameS, PR_Intercooler_Cooling_System_NameS))

                        ' One heading and one two-row table are added per intercooler key. For
                        ' example, a base compressor with keys 1 and 2 adds two headings and two
                        ' tables, and any proposed stage 1 or 2 appears in them.
                        Document = ReportUtil.BuildTable_Input(Document, input_lines)

                    End If
                Next

            End If

            If (PR_Compressor IsNot Nothing) Then
                'Run through the proposed case compressor stages beyond the number of base case stages
                'Those stages were possibly not in the base case ( or at least not same)
                Dim begin As Integer = 0
                If BC_Compressor IsNot Nothing Then
                    ' NbOfStage - 1 is taken as the base case's last intercooler key. Only
                    ' proposed keys above begin are visited below, so a proposed key at or below
                    ' begin is printed only if the base loop found the same key.
                    begin = BC_Compressor.NbOfStage - 1
                End If

                ' Intercooler keys are taken to run from 1 to NbOfStage - 1, one fewer than the
                ' number of stages. This loop prints only the proposed stages past the base case's
                ' last intercooler. Example: base with 3 stages gives begin = 2, and a proposed
                ' case with 5 stages then prints stages 3 and 4. If the proposed case has the same
                ' number of stages or fewer, the range is empty and nothing is printed. With no
                ' base compressor, begin stays 0 and stages 1 to NbOfStage - 1 are printed.
                For stage As Integer = begin + 1 To PR_Compressor.NbOfStage - 1
                    ' A key inside the range but missing from the proposed stages is skipped, with
                    ' no heading and no table.
                    If PR_Compressor.CompressorStage.ContainsKey(stage) Then
                        ' These stages have no base counterpart, so the base cells always stay as
                        ' the marker.
                        Dim BC_Intercooler_Cooling_TypeS As String = FormatNumber(Decimal.MaxValue, 1)
                        Dim BC_Intercooler_Cooling_System_NameS As String = FormatNumber(Decimal.MaxValue, 1)
                        ' The proposed values are read directly because ContainsKey has just
                        ' confirmed the key.
                        Dim PR_Intercooler_Cooling_TypeS As String = CompressorCoolingToString(PR_Compressor.CompressorStage(stage).CoolingType)
                        Dim PR_Intercooler_Cooling_System_NameS As String = PR_Compressor.CompressorStage(stage).CoolingSystemName

                        ' An empty proposed cooling system name falls back to the marker, as in
                        ' the base case loop.
                        If IsNullOrEmptyString(PR_Intercooler_Cooling_System_NameS) Then
                            PR_Intercooler_Cooling_System_NameS = FormatNumber(Decimal.MaxValue, 1)
                        End If

                        ' The heading uses the stage key, the same numbering as the base loop.
                        ' With base keys 1 and 2 and proposed keys 1 to 4, the headings run 1, 2,
                        ' 3, 4 in page order, and tables 3 and 4 have a base column of marker
                        ' only.
                        obj = Document.LastSection.AddParagraph(ResourcesUtil.GetString(3122) & " " & stage.ToString, "Equipment sub section")
                        obj.AddLineBreak()

                        input_lines = New System.Collections.Generic.List(Of InputLine)

                        'Intercooler # x - N ( Can vary as a base does not know if the proposed will have the same number of Intercoolers than Baseline and vice versa!  )
                        input_lines.Add(New InputLine(ResourcesUtil.GetString(3501), "", BC_Intercooler_Cooling_TypeS, PR_Intercooler_Cooling_TypeS))
                        input_lines.Add(New InputLine(ResourcesUtil.GetString(3700), "", BC_Intercooler_Cooling_System_NameS, PR_Intercooler_Cooling_System_NameS))

                        Document = ReportUtil.BuildTable_Input(Document, input_lines)
                    End If
                Next
            End If

            ' The aftercooler and oil cooler tables are always printed once either compressor
            ' exists. Missing values show as the marker.
            obj = Document.LastSection.AddParagraph(ResourcesUtil.GetString(STR_AFTERCOOLER), "Equipment sub section")
            obj.AddLineBreak()

            input_lines = New System.Collections.Generic.List(Of InputLine)
            'After Cooler
            input_lines.Add(New InputLine(ResourcesUtil.GetString(3501), "", BC_Aftercooler_Cooling_Type, PR_Aftercooler_Cooling_Type))
            input_lines.Add(New InputLine(ResourcesUtil.GetString(3700), "", BC_Aftercooler_Cooling_System_Name, PR_Aftercooler_Cooling_System_Name))
            Document = ReportUtil.BuildTable_Input(Document, input_lines)

            obj = Document.LastSection.AddParagraph(ResourcesUtil.GetString(STR_OIL_COOLER), "Equipment sub section")
            obj.AddLineBreak()

            input_lines = New System.Collections.Generic.List(Of InputLine)

            'Oilcooler
            input_lines.Add(New InputLine(ResourcesUtil.GetString(3501), "", BC_Oilcooler_Cooling_Type, PR_Oilcooler_Cooling_Type))
            input_lines.Add(New InputLine(ResourcesUtil.GetString(3700), "", BC_Oilcooler_Cooling_System_Name, PR_Oilcooler_Cooling_System_name))
            ' The oil cooler table is the last input table; only the results heading and table
            ' follow.
            Document = ReportUtil.BuildTable_Input(Document, input_lines)


            ' The results table takes its rows from mobjResultsBuilder, not from the field strings
            ' built above, so the visibility checks in this method do not pass through it.
            obj = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1229), "Equipment sub section")
            obj.AddLineBreak()
            ' The results table takes its lines from the results builder for this equipment name.
            ' The order of the BuildLine calls is the row order.
            output_lines = New System.Collections.Generic.List(Of AbstractLineNode)

            ' The numbers are line ids passed to mobjResultsBuilder together with the equipment
            ' name; they run 71, 73 to 75 and 81 to 86. Adding, removing or reordering a results
            ' row means changing these calls.
            output_lines.Add(mobjResultsBuilder.BuildLine(71, EquipmentName))
            output_lines.Add(mobjResultsBuilder.BuildLine(73, EquipmentName))
            output_lines.Add(mobjResultsBuilder.BuildLine(74, EquipmentName))
            output_lines.Add(mobjResultsBuilder.BuildLine(75, EquipmentName))
            output_lines.Add(mobjResultsBuilder.BuildLine(81, EquipmentName))
            output_lines.Add(mobjResultsBuilder.BuildLine(82, EquipmentName))
            output_lines.Add(mobjResultsBuilder.BuildLine(83, EquipmentName))
            output_lines.Add(mobjResultsBuilder.BuildLine(84, EquipmentName))
            output_lines.Add(mobjResultsBuilder.BuildLine(85, EquipmentName))
            output_lines.Add(mobjResultsBuilder.BuildLine(86, EquipmentName))

            ' BuildTable_Results takes abstract line nodes, where BuildTable_Input takes InputLine
            ' rows. Its result is reassigned in the same way as the input tables.
            Document = ReportUtil.BuildTable_Results(Document, output_lines)

            ' Because Document is passed ByRef and reassigned after every table call, the caller's
            ' variable already refers to the same object as this return value.
            Return Document
        End Function

#End Region

    End Class
End Namespace
