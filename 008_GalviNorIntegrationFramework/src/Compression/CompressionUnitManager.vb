' Records, for each field of three kinds of equipment (compressor, cooling system and results
' summary), which display unit the field uses, and falls back to the main controller's default
' units when no choice has been made. Each kind has a sorted list keyed by its field enumeration.
' Each value there is either Nothing, meaning the field follows the controller's current default
' for its quantity, or a measure of value 0 whose only purpose is to carry the chosen unit.
' GetUnitFor and SetUnitFor take an equipment type and an integer field, cast the integer to the
' matching enumeration and pass the call to a per-kind method whose Select Case groups the fields
' by physical quantity. The getters create a missing list on first use, but the setters write
' straight into the existing list, so InitializeUnits or a getter must run before any setter. A
' setter given the default unit stores Nothing, so later changes to the default are followed, and
' it ignores a unit of the wrong quantity.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Units
Imports GalviNor.Util.Collections


Namespace Compression
''' <summary>
''' Handles the default unit for each equipment in the system.
''' </summary>
''' <remarks></remarks>
Public Class CompressionUnitManager
    Inherits AUnitManager

    ''' <summary>
    ''' Holds one entry per compressor field. The setters fill it with Nothing (use the default) or
    ''' a zero-valued measure in the chosen unit. Nothing on Result_ElectricityCO2Emissions means
    ''' metric tons per year, not a controller default.
    ''' </summary>
    Private marrCompressorFieldsUnit As SerializableSortedList(Of enumCompressor, AMeasure)
    ''' <summary>
    ''' Holds one entry per cooling-system field. The text fields in it are never given a unit by
    ''' the setters.
    ''' </summary>
    Private marrCoolingSystemFieldsUnit As SerializableSortedList(Of enumCoolingSystem, AMeasure)
    ''' <summary>
    ''' Holds one entry per results-summary field, with the same Nothing-means-default rule as the
    ''' compressor list.
    ''' </summary>
    Private marrResultsSummaryFieldsUnit As SerializableSortedList(Of enumResultsSummary, GalviNor.Units.AMeasure)

#Region "Constructors"
    ''' <summary>
    ''' UnitManager class.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Passes Nothing to the base constructor, so no main controller is supplied here. The
        ' lookups below still read their defaults through mobjMainController, which this class
        ' never assigns itself.
        MyBase.New(Nothing)
    End Sub

    ''' <summary>
    ''' UnitManager class.
    ''' </summary>
    ''' <param name="MainController">Reference to the MainController object.</param>
    ''' <remarks></remarks>
    Public Sub New(ByRef MainController As BaseMainController)
        ' The controller handed to the base is where every DefaultUnit... value used below is read
        ' from, through mobjMainController.
        MyBase.New(MainController)
    End Sub
#End Region

    ''' <summary>
    ''' Returns the live list rather than a copy, so edits made through it change what GetUnitFor
    ''' returns. Assigning Nothing makes the next compressor lookup rebuild the list with every
    ''' field back on its default.
    ''' </summary>
    Public Property CompressorFieldsUnit() As SerializableSortedList(Of enumCompressor, AMeasure)
        Get
            Return marrCompressorFieldsUnit
        End Get
        Set(ByVal value As SerializableSortedList(Of enumCompressor, AMeasure))
            marrCompressorFieldsUnit = value
        End Set
    End Property

    ''' <summary>
    ''' Works the same way as CompressorFieldsUnit, but for the cooling-system list.
    ''' </summary>
    Public Property CoolingSystemFieldsUnit() As SerializableSortedList(Of enumCoolingSystem, AMeasure)
        Get
            Return marrCoolingSystemFieldsUnit
        End Get
        Set(ByVal value As SerializableSortedList(Of enumCoolingSystem, AMeasure))
            marrCoolingSystemFieldsUnit = value
        End Set
    End Property

    ''' <summary>
    ''' Works the same way as CompressorFieldsUnit, but for the results-summary list.
    ''' </summary>
    Public Property ResultsSummaryFieldsUnit() As SerializableSortedList(Of enumResultsSummary, AMeasure)
        Get
            Return marrResultsSummaryFieldsUnit
        End Get
        Set(ByVal value As SerializableSortedList(Of enumResultsSummary, AMeasure))
            marrResultsSummaryFieldsUnit = value
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds all three lists from scratch. This discards every unit chosen earlier and puts all
    ''' fields back on the controller defaults. The three calls fill separate lists, so their order
    ''' does not matter.
    ''' </summary>
    Public Overrides Sub InitializeUnits()
        InitializeCompressorFieldsUnit()
        InitializeCoolingSystemFieldsUnit()
        InitializeResultsSummaryFieldsUnit()
    End Sub

    ''' <summary>
    ''' Gives every compressor field, inputs and results alike, an entry of Nothing, so each field
    ''' starts on its default. The trailing notes name the intended quantity, but the text,
    ''' percentage, hours and plain-number fields have no case in GetUnitForCompressor and resolve
    ''' to Nothing whatever is stored.
    ''' </summary>
    Private Sub InitializeCompressorFieldsUnit()
        ' A new list replaces any previous one, so calling this again resets every compressor
        ' field.
        marrCompressorFieldsUnit = New SerializableSortedList(Of enumCompressor, AMeasure)()
        marrCompressorFieldsUnit.Add(enumCompressor.UnregulatedGasUsage, Nothing) 'kg_h
        marrCompressorFieldsUnit.Add(enumCompressor.CompressorType, Nothing) 'Text
        marrCompressorFieldsUnit.Add(enumCompressor.NumberOfStage, Nothing) 'Text
        marrCompressorFieldsUnit.Add(enumCompressor.GasType, Nothing) 'Text
        marrCompressorFieldsUnit.Add(enumCompressor.MolecularWeight, Nothing) 'kg_mol
        marrCompressorFieldsUnit.Add(enumCompressor.SpecificHeatRatio, Nothing) 'NoDim
        marrCompressorFieldsUnit.Add(enumCompressor.CompressibilityFactor, Nothing) 'NoDim
        marrCompressorFieldsUnit.Add(enumCompressor.CalculationMethod, Nothing) 'Text
        marrCompressorFieldsUnit.Add(enumCompressor.CompressorCapacity, Nothing) 'ACFM
        marrCompressorFieldsUnit.Add(enumCompressor.MotorSize, Nothing) 'KW
        marrCompressorFieldsUnit.Add(enumCompressor.MotorEfficiency, Nothing) 'Percentage
        marrCompressorFieldsUnit.Add(enumCompressor.ModulationStrategy, Nothing) 'Double
        marrCompressorFieldsUnit.Add(enumCompressor.BlowoffLoadPercentage, Nothing) 'Percentage
        marrCompressorFieldsUnit.Add(enumCompressor.FullLoadPolytropicEfficiency, Nothing) 'Percentage
        marrCompressorFieldsUnit.Add(enumCompressor.AdiabaticEfficiency, Nothing) 'Percentage
        marrCompressorFieldsUnit.Add(enumCompressor.OperatingHours, Nothing) 'Hours
        marrCompressorFieldsUnit.Add(enumCompressor.AverageLoad, Nothing) 'Percentage
        marrCompressorFieldsUnit.Add(enumCompressor.PercentageTimeStop, Nothing) 'Percentage
        ' Although noted as absolute pressure, InitialPressure shares a case with
        ' CompressorDischargePressure. Both therefore resolve through the same
        ' DefaultUnitPressure.
        marrCompressorFieldsUnit.Add(enumCompressor.InitialPressure, Nothing) 'psia
        marrCompressorFieldsUnit.Add(enumCompressor.CompressorDischargePressure, Nothing) 'PSIG
        marrCompressorFieldsUnit.Add(enumCompressor.AmbiantAirGasTemperature, Nothing) 'F
        marrCompressorFieldsUnit.Add(enumCompressor.CompressorDischargeTemperature, Nothing) 'F
        marrCompressorFieldsUnit.Add(enumCompressor.AverageAirGasLeakPerc, Nothing) 'Percentage
        marrCompressorFieldsUnit.Add(enumCompressor.AverageAirGasLeakACFM, Nothing) 'ACFM
        marrCompressorFieldsUnit.Add(enumCompressor.AverageAirGasIntake, Nothing) 'ACFM
        marrCompressorFieldsUnit.Add(enumCompressor.RegulatedGasUsageReduction, Nothing) 'Percentage
        marrCompressorFieldsUnit.Add(enumCompressor.UnregulatedGasUsageReduction, Nothing) 'Percentage
        marrCompressorFieldsUnit.Add(enumCompressor.AirGasLeakReduction, Nothing) 'Percentage
        ' The two pressure drops use the separate pressure-drop default, not the pressure default
        ' used by the two pressures above.
        marrCompressorFieldsUnit.Add(enumCompressor.PressureDropInIntercooler, Nothing) 'PSIG
        marrCompressorFieldsUnit.Add(enumCompressor.PressureDropInletFilter, Nothing) 'PSIG
        marrCompressorFieldsUnit.Add(enumCompressor.MechanicalLosses, Nothing) 'Double
        marrCompressorFieldsUnit.Add(enumCompressor.OilReturnTemperature, Nothing) 'F
        marrCompressorFieldsUnit.Add(enumCompressor.TemperatureAfterIntercoolers, Nothing) 'F
        marrCompressorFieldsUnit.Add(enumCompressor.TemperatureAfterAftercooler, Nothing) 'F

        'Results
        marrCompressorFieldsUnit.Add(enumCompressor.Result_AirDeliveryCFM, Nothing)
        ' Result fields get entries as well, so a unit picked for a computed value is kept beside
        ' the input units and uses the same lookup rules.
        marrCompressorFieldsUnit.Add(enumCompressor.Result_FullLoadAirDeliveryCFM, Nothing)
        marrCompressorFieldsUnit.Add(enumCompressor.Result_DischargeTemperature, Nothing)
        marrCompressorFieldsUnit.Add(enumCompressor.Result_PowerUsage, Nothing)
        marrCompressorFieldsUnit.Add(enumCompressor.Result_AverageShaft, Nothing)
        marrCompressorFieldsUnit.Add(enumCompressor.Result_AverageMotor, Nothing)
        marrCompressorFieldsUnit.Add(enumCompressor.Result_FullLoadShaft, Nothing)
        marrCompressorFieldsUnit.Add(enumCompressor.Result_FullLoadMotor, Nothing)
        marrCompressorFieldsUnit.Add(enumCompressor.Result_IdealFullLoadShaft, Nothing)
        marrCompressorFieldsUnit.Add(enumCompressor.Result_SpecificPowerUsage, Nothing)
        marrCompressorFieldsUnit.Add(enumCompressor.Result_EnergyAvailableInOil, Nothing)
        marrCompressorFieldsUnit.Add(enumCompressor.Result_CoolingWaterAirFlowRate, Nothing)
        marrCompressorFieldsUnit.Add(enumCompressor.Result_EnergyAvailableInAir, Nothing)
        marrCompressorFieldsUnit.Add(enumCompressor.Result_OilFlowRate, Nothing)
        ' Result_ElectricityCost has an entry but no case in the getter or setter, so it always
        ' resolves to Nothing.
        marrCompressorFieldsUnit.Add(enumCompressor.Result_ElectricityCost, Nothing)
        ' This entry starts as Nothing, which GetUnitForCompressor reads as metric tons per year
        ' rather than as the controller's mass-flow default.
        marrCompressorFieldsUnit.Add(enumCompressor.Result_ElectricityCO2Emissions, Nothing)
    End Sub

    ''' <summary>
    ''' Creates a fresh cooling-system list with every field on Nothing. Calling it again wipes any
    ''' units chosen before.
    ''' </summary>
    Private Sub InitializeCoolingSystemFieldsUnit()
        marrCoolingSystemFieldsUnit = New SerializableSortedList(Of enumCoolingSystem, AMeasure)()
        marrCoolingSystemFieldsUnit.Add(enumCoolingSystem.CoolingType, Nothing) 'Text
        marrCoolingSystemFieldsUnit.Add(enumCoolingSystem.CoolingWaterAirTemperature, Nothing) 'F
        marrCoolingSystemFieldsUnit.Add(enumCoolingSystem.HeatRecovery, Nothing) 'Text
        marrCoolingSystemFieldsUnit.Add(enumCoolingSystem.DeltaThx, Nothing) 'F
        marrCoolingSystemFieldsUnit.Add(enumCoolingSystem.BuildingHeating, Nothing) 'Text
        marrCoolingSystemFieldsUnit.Add(enumCoolingSystem.CombustionAir, Nothing) 'Text
        marrCoolingSystemFieldsUnit.Add(enumCoolingSystem.StreamName, Nothing) 'Text
        ' The three cooler associations are noted as F and are resolved as temperatures by
        ' GetUnitForCoolingSystem.
        marrCoolingSystemFieldsUnit.Add(enumCoolingSystem.AftercoolerAssociatedWithCoolingSystem, Nothing) 'F
        marrCoolingSystemFieldsUnit.Add(enumCoolingSystem.IntercoolerAssociatedWithCoolingSystem, Nothing) 'F
        marrCoolingSystemFieldsUnit.Add(enumCoolingSystem.OilcoolerAssociatedWithCoolingSystem, Nothing) 'F

        ' The HRP_ and HR_ entries carry no notes. Their quantity is fixed only by the case they
        ' fall under in GetUnitForCoolingSystem.
        marrCoolingSystemFieldsUnit.Add(enumCoolingSystem.HRP_EnergyAvailable, Nothing)
        marrCoolingSystemFieldsUnit.Add(enumCoolingSystem.HRP_InitialCompressedAirTemperature, Nothing)
        marrCoolingSystemFieldsUnit.Add(enumCoolingSystem.HRP_FinalCompressedAirTemperature, Nothing)
        marrCoolingSystemFieldsUnit.Add(enumCoolingSystem.HRP_InitialCoolingWaterAirTemperature, Nothing)
        marrCoolingSystemFieldsUnit.Add(enumCoolingSystem.HRP_AirFlowRate, Nothing)
        marrCoolingSystemFieldsUnit.Add(enumCoolingSystem.HRP_InitialOilTemperature, Nothing)
        marrCoolingSystemFieldsUnit.Add(enumCoolingSystem.HRP_OilReturnTemperature, Nothing)
        marrCoolingSystemFieldsUnit.Add(enumCoolingSystem.HRP_OilFlowRate, Nothing)

        marrCoolingSystemFieldsUnit.Add(enumCoolingSystem.HR_HeatRecovered, Nothing)
        marrCoolingSystemFieldsUnit.Add(enumCoolingSystem.HR_RemainingEnergyAvailable, Nothing)
        marrCoolingSystemFieldsUnit.Add(enumCoolingSystem.HR_InletCoolingWaterAirTemperature, Nothing)
        marrCoolingSystemFieldsUnit.Add(enumCoolingSystem.HR_OutletCoolingWaterAirTemperature, Nothing)
        marrCoolingSystemFieldsUnit.Add(enumCoolingSystem.HR_CoolingWaterAirFlowRate, Nothing)
        marrCoolingSystemFieldsUnit.Add(enumCoolingSystem.HR_StreamName, Nothing)
        marrCoolingSystemFieldsUnit.Add(enumCoolingSystem.HR_ProcessStreamInletTemperature, Nothing)
        marrCoolingSystemFieldsUnit.Add(enumCoolingSystem.HR_ProcessStreamOutletTemperature, Nothing)
        marrCoolingSystemFieldsUnit.Add(enumCoolingSystem.HR_ProcessStreamFlowRate, Nothing)
        marrCoolingSystemFieldsUnit.Add(enumCoolingSystem.HR_TmaxProcessStream, Nothing)
        marrCoolingSystemFieldsUnit.Add(enumCoolingSystem.HR_LMTDInHeatExchanger, Nothing)
        marrCoolingSystemFieldsUnit.Add(enumCoolingSystem.HR_ByPassFlowRate, Nothing)
        ' HR_EquipmentNotRequired matches no case in the getter or setter, so it never gets a
        ' unit.
        marrCoolingSystemFieldsUnit.Add(enumCoolingSystem.HR_EquipmentNotRequired, Nothing)
    End Sub

    ''' <summary>
    ''' Creates the eight summary entries on Nothing. ElectricityCost has no unit case, and
    ''' ElectricityCO2emissions reads Nothing as metric tons per year.
    ''' </summary>
    Private Sub InitializeResultsSummaryFieldsUnit()
        marrResultsSummaryFieldsUnit = New SerializableSortedList(Of enumResultsSummary, AMeasure)()
        marrResultsSummaryFieldsUnit.Add(enumResultsSummary.AirDeliveryCFM, Nothing)
        marrResultsSummaryFieldsUnit.Add(enumResultsSummary.AveragePowerUsage, Nothing)
        marrResultsSummaryFieldsUnit.Add(enumResultsSummary.EnergyAvailableInAir, Nothing)
        marrResultsSummaryFieldsUnit.Add(enumResultsSummary.EnergyAvailableInOil, Nothing)
        marrResultsSummaryFieldsUnit.Add(enumResultsSummary.HeatRecovered, Nothing)
        marrResultsSummaryFieldsUnit.Add(enumResultsSummary.RemainingEnergyAvailable, Nothing)
        marrResultsSummaryFieldsUnit.Add(enumResultsSummary.ElectricityCost, Nothing)
        marrResultsSummaryFieldsUnit.Add(enumResultsSummary.ElectricityCO2emissions, Nothing)
    End Sub

    ''' <summary>
    ''' Casts the untyped field number to the enumeration of the given equipment type without
    ''' checking its range. A number that matches no case yields Nothing, as does any equipment type
    ''' other than these three.
    ''' </summary>
    Public Overrides Function GetUnitFor(ByVal EquipmentType As BaseEquipmentType, ByVal Field As Integer) As GalviNor.Units.AUnit
        Select Case EquipmentType
            Case BaseEquipmentType.COMPRESSORCOMPRESSEDAIR
                Return GetUnitForCompressor(CType(Field, enumCompressor))
            Case BaseEquipmentType.COOLINGSYSTEM
                Return GetUnitForCoolingSystem(CType(Field, enumCoolingSystem))
            Case BaseEquipmentType.RESULTS_SUMMARY
                Return GetUnitForResultsSummary(CType(Field, enumResultsSummary))
        End Select
        ' Reached only for equipment types this manager does not handle, because each handled type
        ' returns from its case.
        Return Nothing
    End Function

    ''' <summary>
    ''' Example: with nothing stored for CompressorDischargeTemperature, the controller's
    ''' DefaultUnitTemperature symbol is turned back into a unit. Once a different temperature unit
    ''' has been stored, the stored measure's CurrentUnitSymbol is used instead. The default is read
    ''' again on each call, so a changed controller default reaches every field still on Nothing at
    ''' once.
    ''' </summary>
    Private Function GetUnitForCompressor(ByVal Field As enumCompressor) As GalviNor.Units.AUnit
        ' Creates the list on demand with all entries on Nothing, so a lookup made before
        ' InitializeUnits still falls back to the defaults.
        If (marrCompressorFieldsUnit Is Nothing) Then InitializeCompressorFieldsUnit()
        Select Case Field
            ' Every case below follows one pattern. A Nothing entry takes the controller's default
            ' for that quantity; otherwise the stored measure's symbol is converted back into a
            ' unit, with the family's base unit passed along.
            Case enumCompressor.MolecularWeight : If (marrCompressorFieldsUnit.Item(Field) Is Nothing) Then Return GalviNor.Units.UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitMolecularWeight.CurrentUnitSymbol, MolecularWeight.Unit.Baseunit) Else Return GalviNor.Units.UnitUtil.SymbolToUnit(marrCompressorFieldsUnit.Item(Field).CurrentUnitSymbol, MolecularWeight.Unit.Baseunit)
            ' Oil flow is a liquid volume flow, unlike the gas volume flows in the next case.
            Case enumCompressor.Result_OilFlowRate : If (marrCompressorFieldsUnit.Item(Field) Is Nothing) Then Return GalviNor.Units.UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitVolumeFlowLiquid.CurrentUnitSymbol, VolumeFlowLiquid.Unit.Baseunit) Else Return GalviNor.Units.UnitUtil.SymbolToUnit(marrCompressorFieldsUnit.Item(Field).CurrentUnitSymbol, VolumeFlowLiquid.Unit.Baseunit)
            ' Capacity, leak, intake and both air-delivery results share the gas volume-flow
            ' default, so changing that one default moves all five fields that are still on
            ' Nothing.
            Case enumCompressor.CompressorCapacity, enumCompressor.AverageAirGasLeakACFM, enumCompressor.AverageAirGasIntake, enumCompressor.Result_AirDeliveryCFM, enumCompressor.Result_FullLoadAirDeliveryCFM : If (marrCompressorFieldsUnit.Item(Field) Is Nothing) Then Return GalviNor.Units.UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitVolumeFlowGas.CurrentUnitSymbol, VolumeFlowGas.Unit.Baseunit) Else Return GalviNor.Units.UnitUtil.SymbolToUnit(marrCompressorFieldsUnit.Item(Field).CurrentUnitSymbol, VolumeFlowGas.Unit.Baseunit)
            ' The cooling water/air flow result is treated as a mass flow, not a volume flow.
            Case enumCompressor.Result_CoolingWaterAirFlowRate : If (marrCompressorFieldsUnit.Item(Field) Is Nothing) Then Return GalviNor.Units.UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitMassFlow.CurrentUnitSymbol, MassFlow.Unit.Baseunit) Else Return GalviNor.Units.UnitUtil.SymbolToUnit(marrCompressorFieldsUnit.Item(Field).CurrentUnitSymbol, MassFlow.Unit.Baseunit)
            ' Unlike the other cases, the fallback here is a fixed unit, metric tons per year,
            ' rather than a controller default. A stored choice is still read back as a mass-flow
            ' unit.
            Case enumCompressor.Result_ElectricityCO2Emissions : If (marrCompressorFieldsUnit.Item(Field) Is Nothing) Then Return MassFlow.Unit.MetricTonPerYear Else Return GalviNor.Units.UnitUtil.SymbolToUnit(marrCompressorFieldsUnit.Item(Field).CurrentUnitSymbol, MassFlow.Unit.Baseunit)
            ' Motor size sits with the two energy results under the heat-load default, not under
            ' the electric-power default used by the power results below.
            Case enumCompressor.MotorSize, enumCompressor.Result_EnergyAvailableInOil, enumCompressor.Result_EnergyAvailableInAir : If (marrCompressorFieldsUnit.Item(Field) Is Nothing) Then Return GalviNor.Units.UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatLoad.CurrentUnitSymbol, HeatLoad.Unit.Baseunit) Else Return GalviNor.Units.UnitUtil.SymbolToUnit(marrCompressorFieldsUnit.Item(Field).CurrentUnitSymbol, HeatLoad.Unit.Baseunit)
            ' The initial and discharge pressures share the pressure default.
            Case enumCompressor.InitialPressure, enumCompressor.CompressorDischargePressure : If (marrCompressorFieldsUnit.Item(Field) Is Nothing) Then Return GalviNor.Units.UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitPressure.CurrentUnitSymbol, Pressure.Unit.Baseunit) Else Return GalviNor.Units.UnitUtil.SymbolToUnit(marrCompressorFieldsUnit.Item(Field).CurrentUnitSymbol, Pressure.Unit.Baseunit)
            ' The two pressure drops use the pressure-drop default and their own stored choices.
            Case enumCompressor.PressureDropInIntercooler, enumCompressor.PressureDropInletFilter : If (marrCompressorFieldsUnit.Item(Field) Is Nothing) Then Return GalviNor.Units.UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitPressureDrop.CurrentUnitSymbol, PressureDrop.Unit.Baseunit) Else Return GalviNor.Units.UnitUtil.SymbolToUnit(marrCompressorFieldsUnit.Item(Field).CurrentUnitSymbol, PressureDrop.Unit.Baseunit)
            ' All six shaft, motor and power-usage results resolve through the electric-power
            ' default.
            Case enumCompressor.Result_PowerUsage, enumCompressor.Result_AverageShaft, enumCompressor.Result_AverageMotor, enumCompressor.Result_FullLoadShaft, enumCompressor.Result_FullLoadMotor, enumCompressor.Result_IdealFullLoadShaft : If (marrCompressorFieldsUnit.Item(Field) Is Nothing) Then Return GalviNor.Units.UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitElectricPower.CurrentUnitSymbol, ElectricPower.Unit.Baseunit) Else Return GalviNor.Units.UnitUtil.SymbolToUnit(marrCompressorFieldsUnit.Item(Field).CurrentUnitSymbol, ElectricPower.Unit.Baseunit)
            ' The six compressor temperatures, including the discharge temperature result, share
            ' one temperature default.
            Case enumCompressor.AmbiantAirGasTemperature, enumCompressor.TemperatureAfterIntercoolers, enumCompressor.CompressorDischargeTemperature, enumCompressor.OilReturnTemperature, enumCompressor.TemperatureAfterAftercooler, enumCompressor.Result_DischargeTemperature : If (marrCompressorFieldsUnit.Item(Field) Is Nothing) Then Return GalviNor.Units.UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitTemperature.CurrentUnitSymbol, Temperature.Unit.Baseunit) Else Return GalviNor.Units.UnitUtil.SymbolToUnit(marrCompressorFieldsUnit.Item(Field).CurrentUnitSymbol, Temperature.Unit.Baseunit)
            ' Specific power usage has its own quantity and default.
            Case enumCompressor.Result_SpecificPowerUsage : If (marrCompressorFieldsUnit.Item(Field) Is Nothing) Then Return GalviNor.Units.UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitSpecificConsumptionCompressedAir.CurrentUnitSymbol, SpecificConsumptionCompressedAir.Unit.Baseunit) Else Return GalviNor.Units.UnitUtil.SymbolToUnit(marrCompressorFieldsUnit.Item(Field).CurrentUnitSymbol, SpecificConsumptionCompressedAir.Unit.Baseunit)
        End Select
        ' Fields with no case above, such as the text, percentage, hours and cost fields, have no
        ' unit and return Nothing.
        Return Nothing
    End Function


    ''' <summary>
    ''' Resolves a cooling-system field to its unit in the same way as GetUnitForCompressor: the
    ''' stored unit if there is one, else the controller default for the field's quantity.
    ''' </summary>
    Private Function GetUnitForCoolingSystem(ByVal Field As enumCoolingSystem) As GalviNor.Units.AUnit
        ' Creates the list on demand, so a lookup made before InitializeUnits still sees every
        ' field on its default.
        If (marrCoolingSystemFieldsUnit Is Nothing) Then InitializeCoolingSystemFieldsUnit()
        Select Case Field
            ' Fourteen fields share the temperature default, the three cooler associations among
            ' them.
            Case enumCoolingSystem.CoolingWaterAirTemperature, enumCoolingSystem.IntercoolerAssociatedWithCoolingSystem, enumCoolingSystem.AftercoolerAssociatedWithCoolingSystem, enumCoolingSystem.OilcoolerAssociatedWithCoolingSystem, enumCoolingSystem.HRP_InitialCompressedAirTemperature, enumCoolingSystem.HRP_FinalCompressedAirTemperature, enumCoolingSystem.HRP_InitialCoolingWaterAirTemperature, enumCoolingSystem.HRP_InitialOilTemperature, enumCoolingSystem.HRP_OilReturnTemperature, enumCoolingSystem.HR_InletCoolingWaterAirTemperature, enumCoolingSystem.HR_OutletCoolingWaterAirTemperature, enumCoolingSystem.HR_ProcessStreamInletTemperature, enumCoolingSystem.HR_ProcessStreamOutletTemperature, enumCoolingSystem.HR_TmaxProcessStream : If (marrCoolingSystemFieldsUnit.Item(Field) Is Nothing) Then Return GalviNor.Units.UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitTemperature.CurrentUnitSymbol, Temperature.Unit.Baseunit) Else Return GalviNor.Units.UnitUtil.SymbolToUnit(marrCoolingSystemFieldsUnit.Item(Field).CurrentUnitSymbol, Temperature.Unit.Baseunit)
            ' DeltaThx and the log-mean temperature difference use a separate delta-temperature
            ' default. A difference converts differently from an absolute temperature: a 10 degree
            ' C difference is 18 degree F, whereas 10 degree C is 50 degree F.
            Case enumCoolingSystem.DeltaThx, enumCoolingSystem.HR_LMTDInHeatExchanger : If (marrCoolingSystemFieldsUnit.Item(Field) Is Nothing) Then Return GalviNor.Units.UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitDeltaTemperature.CurrentUnitSymbol, DeltaTemperature.Unit.Baseunit) Else Return GalviNor.Units.UnitUtil.SymbolToUnit(marrCoolingSystemFieldsUnit.Item(Field).CurrentUnitSymbol, DeltaTemperature.Unit.Baseunit)
            ' The available, recovered and remaining energies share the heat-load default.
            Case enumCoolingSystem.HRP_EnergyAvailable, enumCoolingSystem.HR_HeatRecovered, enumCoolingSystem.HR_RemainingEnergyAvailable : If (marrCoolingSystemFieldsUnit.Item(Field) Is Nothing) Then Return GalviNor.Units.UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatLoad.CurrentUnitSymbol, HeatLoad.Unit.Baseunit) Else Return GalviNor.Units.UnitUtil.SymbolToUnit(marrCoolingSystemFieldsUnit.Item(Field).CurrentUnitSymbol, HeatLoad.Unit.Baseunit)
            ' The air, cooling water/air, process stream and bypass flow rates are all treated as
            ' mass flows.
            Case enumCoolingSystem.HRP_AirFlowRate, enumCoolingSystem.HR_CoolingWaterAirFlowRate, enumCoolingSystem.HR_ProcessStreamFlowRate, enumCoolingSystem.HR_ByPassFlowRate : If (marrCoolingSystemFieldsUnit.Item(Field) Is Nothing) Then Return GalviNor.Units.UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitMassFlow.CurrentUnitSymbol, MassFlow.Unit.Baseunit) Else Return GalviNor.Units.UnitUtil.SymbolToUnit(marrCoolingSystemFieldsUnit.Item(Field).CurrentUnitSymbol, MassFlow.Unit.Baseunit)
            ' Only the oil flow rate is a liquid volume flow here, matching Result_OilFlowRate on
            ' the compressor side.
            Case enumCoolingSystem.HRP_OilFlowRate : If (marrCoolingSystemFieldsUnit.Item(Field) Is Nothing) Then Return GalviNor.Units.UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitVolumeFlowLiquid.CurrentUnitSymbol, VolumeFlowLiquid.Unit.Baseunit) Else Return GalviNor.Units.UnitUtil.SymbolToUnit(marrCoolingSystemFieldsUnit.Item(Field).CurrentUnitSymbol, VolumeFlowLiquid.Unit.Baseunit)
                'Note The Cooling Type and the Heat recovery strategies are single selection lists of units.
            Case enumCoolingSystem.CoolingType 'Dont need a conversion here.
            ' Like CoolingType, these text fields match a case only so that nothing happens.
            ' Control leaves the Select and returns Nothing.
            Case enumCoolingSystem.HeatRecovery 'Dont need a conversion here.
            Case enumCoolingSystem.StreamName 'Dont need a conversion here.
            Case enumCoolingSystem.HR_StreamName 'Dont need a conversion here.
        End Select
        ' Reached by the text cases above and by fields without a case, such as
        ' HR_EquipmentNotRequired, CombustionAir and BuildingHeating.
        Return Nothing
    End Function

    ''' <summary>
    ''' Resolves a results-summary field to its unit with the same stored-or-default rule as the
    ''' compressor lookups.
    ''' </summary>
    Private Function GetUnitForResultsSummary(ByVal Field As enumResultsSummary) As GalviNor.Units.AUnit
        ' Creates the list on demand with all entries on Nothing.
        If (marrResultsSummaryFieldsUnit Is Nothing) Then InitializeResultsSummaryFieldsUnit()
        Select Case Field
            ' Summary air delivery uses the same gas volume-flow default as the compressor's
            ' air-delivery results, but its stored choice is kept apart from theirs.
            Case enumResultsSummary.AirDeliveryCFM : If (marrResultsSummaryFieldsUnit.Item(Field) Is Nothing) Then Return GalviNor.Units.UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitVolumeFlowGas.CurrentUnitSymbol, VolumeFlowGas.Unit.Baseunit) Else Return GalviNor.Units.UnitUtil.SymbolToUnit(marrResultsSummaryFieldsUnit.Item(Field).CurrentUnitSymbol, VolumeFlowGas.Unit.Baseunit)
            ' Average power usage follows the electric-power default.
            Case enumResultsSummary.AveragePowerUsage : If (marrResultsSummaryFieldsUnit.Item(Field) Is Nothing) Then Return GalviNor.Units.UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitElectricPower.CurrentUnitSymbol, ElectricPower.Unit.Baseunit) Else Return GalviNor.Units.UnitUtil.SymbolToUnit(marrResultsSummaryFieldsUnit.Item(Field).CurrentUnitSymbol, ElectricPower.Unit.Baseunit)
            ' All four energy figures share the heat-load default.
            Case enumResultsSummary.EnergyAvailableInAir, enumResultsSummary.EnergyAvailableInOil, enumResultsSummary.HeatRecovered, enumResultsSummary.RemainingEnergyAvailable : If (marrResultsSummaryFieldsUnit.Item(Field) Is Nothing) Then Return GalviNor.Units.UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatLoad.CurrentUnitSymbol, HeatLoad.Unit.Baseunit) Else Return GalviNor.Units.UnitUtil.SymbolToUnit(marrResultsSummaryFieldsUnit.Item(Field).CurrentUnitSymbol, HeatLoad.Unit.Baseunit)
            ' Uses the same fixed fallback as the compressor emissions result: Nothing means
            ' metric tons per year.
            Case enumResultsSummary.ElectricityCO2emissions : If (marrResultsSummaryFieldsUnit.Item(Field) Is Nothing) Then Return MassFlow.Unit.MetricTonPerYear Else Return GalviNor.Units.UnitUtil.SymbolToUnit(marrResultsSummaryFieldsUnit.Item(Field).CurrentUnitSymbol, MassFlow.Unit.Baseunit)
            ' ElectricityCost and any number outside the enumeration end here with no unit.
            Case Else : Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Uses the same dispatch as GetUnitFor. An equipment type outside the three does nothing, and
    ''' Value is checked only by the per-kind setter, against the field's quantity.
    ''' </summary>
    Public Overrides Sub SetUnitFor(ByVal EquipmentType As BaseEquipmentType, ByVal Field As Integer, ByVal Value As GalviNor.Units.AUnit)
        Select Case EquipmentType
            Case BaseEquipmentType.COMPRESSORCOMPRESSEDAIR
                SetUnitForCompressor(CType(Field, enumCompressor), Value)
            Case BaseEquipmentType.COOLINGSYSTEM
                SetUnitForCoolingSystem(CType(Field, enumCoolingSystem), Value)
            Case BaseEquipmentType.RESULTS_SUMMARY
                SetUnitForResultsSummary(CType(Field, enumResultsSummary), Value)
        End Select
    End Sub

    ''' <summary>
    ''' Example: if the unit passed for InitialPressure equals what DefaultUnitPressure resolves to,
    ''' the entry becomes Nothing and keeps following the default. A different Pressure.Unit stores
    ''' New Pressure(0, unit), whose zero value is never read, only its unit. An ElectricPower unit
    ''' passed for that field changes nothing. Unlike GetUnitForCompressor, this writes to
    ''' marrCompressorFieldsUnit without creating it, so the list must already exist.
    ''' </summary>
    Private Sub SetUnitForCompressor(ByVal Field As enumCompressor, ByVal Value As GalviNor.Units.AUnit)
        Select Case Field
            ' Each branch compares against the default before the type check, so picking the
            ' default clears any stored choice.
            Case enumCompressor.MolecularWeight : If (UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitMolecularWeight.CurrentUnitSymbol, MolecularWeight.Unit.Baseunit).Equals(Value)) Then : marrCompressorFieldsUnit.Item(Field) = Nothing : ElseIf (TypeOf (Value) Is MolecularWeight.Unit) Then : marrCompressorFieldsUnit.Item(Field) = New MolecularWeight(0, CType(Value, MolecularWeight.Unit)) : End If
            ' Accepts either a liquid-flow unit or the abstract volume-flow unit and stores it as
            ' a liquid flow with zero density. The getter reads back only the unit symbol.
            Case enumCompressor.Result_OilFlowRate : If (UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitVolumeFlowLiquid.CurrentUnitSymbol, VolumeFlowLiquid.Unit.Baseunit).Equals(Value)) Then : marrCompressorFieldsUnit.Item(Field) = Nothing : ElseIf (TypeOf (Value) Is VolumeFlowLiquid.Unit OrElse TypeOf (Value) Is AbstractVolumeFlow.Unit) Then : marrCompressorFieldsUnit.Item(Field) = New VolumeFlowLiquid(0, New Density(0), CType(Value, AbstractVolumeFlow.Unit)) : End If
            ' Gas-flow measures are built with zero density, zero molecular weight and a zero
            ' fourth argument. Only the unit matters, since the getter reads CurrentUnitSymbol
            ' alone.
            Case enumCompressor.CompressorCapacity, enumCompressor.AverageAirGasLeakACFM, enumCompressor.AverageAirGasIntake, enumCompressor.Result_AirDeliveryCFM, enumCompressor.Result_FullLoadAirDeliveryCFM : If (UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitVolumeFlowGas.CurrentUnitSymbol, VolumeFlowGas.Unit.Baseunit).Equals(Value)) Then : marrCompressorFieldsUnit.Item(Field) = Nothing : ElseIf (TypeOf (Value) Is VolumeFlowGas.Unit OrElse TypeOf (Value) Is AbstractVolumeFlow.Unit) Then : marrCompressorFieldsUnit.Item(Field) = New VolumeFlowGas(0, New Density(0), New MolecularWeight(0), 0, CType(Value, AbstractVolumeFlow.Unit)) : End If
            ' The emissions field shares this branch, but its chosen unit is always stored,
            ' since the getter reads Nothing as metric tons per year.
            Case enumCompressor.Result_CoolingWaterAirFlowRate, enumCompressor.Result_ElectricityCO2Emissions : If (Field <> enumCompressor.Result_ElectricityCO2Emissions AndAlso UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitMassFlow.CurrentUnitSymbol, MassFlow.Unit.Baseunit).Equals(Value)) Then : marrCompressorFieldsUnit.Item(Field) = Nothing : ElseIf (TypeOf (Value) Is MassFlow.Unit) Then : marrCompressorFieldsUnit.Item(Field) = New MassFlow(0, CType(Value, MassFlow.Unit)) : End If
            ' The check is for HeatLoad.Unit, so an electric-power unit is rejected even for
            ' MotorSize.
            Case enumCompressor.MotorSize, enumCompressor.Result_EnergyAvailableInOil, enumCompressor.Result_EnergyAvailableInAir : If (UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatLoad.CurrentUnitSymbol, HeatLoad.Unit.Baseunit).Equals(Value)) Then : marrCompressorFieldsUnit.Item(Field) = Nothing : ElseIf (TypeOf (Value) Is HeatLoad.Unit) Then : marrCompressorFieldsUnit.Item(Field) = New HeatLoad(0, CType(Value, HeatLoad.Unit)) : End If
            ' Only a Pressure.Unit is stored for the two pressures.
            Case enumCompressor.InitialPressure, enumCompressor.CompressorDischargePressure : If (UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitPressure.CurrentUnitSymbol, Pressure.Unit.Baseunit).Equals(Value)) Then : marrCompressorFieldsUnit.Item(Field) = Nothing : ElseIf (TypeOf (Value) Is Pressure.Unit) Then : marrCompressorFieldsUnit.Item(Field) = New Pressure(0, CType(Value, Pressure.Unit)) : End If
            ' Only a PressureDrop.Unit is stored for the two pressure drops.
            Case enumCompressor.PressureDropInIntercooler, enumCompressor.PressureDropInletFilter : If (UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitPressureDrop.CurrentUnitSymbol, PressureDrop.Unit.Baseunit).Equals(Value)) Then : marrCompressorFieldsUnit.Item(Field) = Nothing : ElseIf (TypeOf (Value) Is PressureDrop.Unit) Then : marrCompressorFieldsUnit.Item(Field) = New PressureDrop(0, CType(Value, PressureDrop.Unit)) : End If
            ' A unit equal to the electric-power default clears all six power results; any other
            ' ElectricPower.Unit is stored.
            Case enumCompressor.Result_PowerUsage, enumCompressor.Result_AverageShaft, enumCompressor.Result_AverageMotor, enumCompressor.Result_FullLoadShaft, enumCompressor.Result_FullLoadMotor, enumCompressor.Result_IdealFullLoadShaft : If (UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitElectricPower.CurrentUnitSymbol, ElectricPower.Unit.Baseunit).Equals(Value)) Then : marrCompressorFieldsUnit.Item(Field) = Nothing : ElseIf (TypeOf (Value) Is ElectricPower.Unit) Then : marrCompressorFieldsUnit.Item(Field) = New ElectricPower(0, CType(Value, ElectricPower.Unit)) : End If
            ' Any Temperature.Unit other than the default is stored for the six temperatures.
            Case enumCompressor.AmbiantAirGasTemperature, enumCompressor.TemperatureAfterIntercoolers, enumCompressor.CompressorDischargeTemperature, enumCompressor.OilReturnTemperature, enumCompressor.TemperatureAfterAftercooler, enumCompressor.Result_DischargeTemperature : If (UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitTemperature.CurrentUnitSymbol, Temperature.Unit.Baseunit).Equals(Value)) Then : marrCompressorFieldsUnit.Item(Field) = Nothing : ElseIf (TypeOf (Value) Is Temperature.Unit) Then : marrCompressorFieldsUnit.Item(Field) = New Temperature(0, CType(Value, Temperature.Unit)) : End If
            ' Only a SpecificConsumptionCompressedAir.Unit is accepted for specific power usage.
            Case enumCompressor.Result_SpecificPowerUsage : If (UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitSpecificConsumptionCompressedAir.CurrentUnitSymbol, SpecificConsumptionCompressedAir.Unit.Baseunit).Equals(Value)) Then : marrCompressorFieldsUnit.Item(Field) = Nothing : ElseIf (TypeOf (Value) Is SpecificConsumptionCompressedAir.Unit) Then : marrCompressorFieldsUnit.Item(Field) = New SpecificConsumptionCompressedAir(0, CType(Value, SpecificConsumptionCompressedAir.Unit)) : End If

        End Select
    End Sub

    ''' <summary>
    ''' Applies the same default-clears, matching-type-stores rule to cooling-system fields. Like
    ''' the compressor setter, it needs the list to exist already.
    ''' </summary>
    Private Sub SetUnitForCoolingSystem(ByVal Field As enumCoolingSystem, ByVal Value As GalviNor.Units.AUnit)
        Select Case Field
            ' Picking the temperature default for any of the fourteen temperature fields stores
            ' Nothing; another Temperature.Unit is stored in a zero-valued Temperature.
            Case enumCoolingSystem.CoolingWaterAirTemperature, enumCoolingSystem.IntercoolerAssociatedWithCoolingSystem, enumCoolingSystem.AftercoolerAssociatedWithCoolingSystem, enumCoolingSystem.OilcoolerAssociatedWithCoolingSystem, enumCoolingSystem.HRP_InitialCompressedAirTemperature, enumCoolingSystem.HRP_FinalCompressedAirTemperature, enumCoolingSystem.HRP_InitialCoolingWaterAirTemperature, enumCoolingSystem.HRP_InitialOilTemperature, enumCoolingSystem.HRP_OilReturnTemperature, enumCoolingSystem.HR_InletCoolingWaterAirTemperature, enumCoolingSystem.HR_OutletCoolingWaterAirTemperature, enumCoolingSystem.HR_ProcessStreamInletTemperature, enumCoolingSystem.HR_ProcessStreamOutletTemperature, enumCoolingSystem.HR_TmaxProcessStream : If (UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitTemperature.CurrentUnitSymbol, Temperature.Unit.Baseunit).Equals(Value)) Then : marrCoolingSystemFieldsUnit.Item(Field) = Nothing : ElseIf (TypeOf (Value) Is Temperature.Unit) Then : marrCoolingSystemFieldsUnit.Item(Field) = New Temperature(0, CType(Value, Temperature.Unit)) : End If
            ' A plain Temperature.Unit is not accepted here, only a DeltaTemperature.Unit.
            Case enumCoolingSystem.DeltaThx, enumCoolingSystem.HR_LMTDInHeatExchanger : If (UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitDeltaTemperature.CurrentUnitSymbol, DeltaTemperature.Unit.Baseunit).Equals(Value)) Then : marrCoolingSystemFieldsUnit.Item(Field) = Nothing : ElseIf (TypeOf (Value) Is DeltaTemperature.Unit) Then : marrCoolingSystemFieldsUnit.Item(Field) = New DeltaTemperature(0, CType(Value, DeltaTemperature.Unit)) : End If
            ' The three energy fields accept only a HeatLoad.Unit.
            Case enumCoolingSystem.HRP_EnergyAvailable, enumCoolingSystem.HR_HeatRecovered, enumCoolingSystem.HR_RemainingEnergyAvailable : If (UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatLoad.CurrentUnitSymbol, HeatLoad.Unit.Baseunit).Equals(Value)) Then : marrCoolingSystemFieldsUnit.Item(Field) = Nothing : ElseIf (TypeOf (Value) Is HeatLoad.Unit) Then : marrCoolingSystemFieldsUnit.Item(Field) = New HeatLoad(0, CType(Value, HeatLoad.Unit)) : End If
            ' The four flow rates accept only a MassFlow.Unit.
            Case enumCoolingSystem.HRP_AirFlowRate, enumCoolingSystem.HR_CoolingWaterAirFlowRate, enumCoolingSystem.HR_ProcessStreamFlowRate, enumCoolingSystem.HR_ByPassFlowRate : If (UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitMassFlow.CurrentUnitSymbol, MassFlow.Unit.Baseunit).Equals(Value)) Then : marrCoolingSystemFieldsUnit.Item(Field) = Nothing : ElseIf (TypeOf (Value) Is MassFlow.Unit) Then : marrCoolingSystemFieldsUnit.Item(Field) = New MassFlow(0, CType(Value, MassFlow.Unit)) : End If
            ' Works the same way as the compressor's oil-flow case: a liquid or abstract
            ' volume-flow unit is stored with zero density.
            Case enumCoolingSystem.HRP_OilFlowRate : If (UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitVolumeFlowLiquid.CurrentUnitSymbol, VolumeFlowLiquid.Unit.Baseunit).Equals(Value)) Then : marrCoolingSystemFieldsUnit.Item(Field) = Nothing : ElseIf (TypeOf (Value) Is VolumeFlowLiquid.Unit OrElse TypeOf (Value) Is AbstractVolumeFlow.Unit) Then : marrCoolingSystemFieldsUnit.Item(Field) = New VolumeFlowLiquid(0, New Density(0), CType(Value, AbstractVolumeFlow.Unit)) : End If
            ' Text fields carry no unit, so a Value passed for them is dropped and the entry is
            ' left unchanged.
            Case enumCoolingSystem.CoolingType 'Dont need a conversion here.
            Case enumCoolingSystem.HeatRecovery 'Dont need a conversion here.
            Case enumCoolingSystem.StreamName 'Dont need a conversion here.
            Case enumCoolingSystem.HR_StreamName 'Dont need a conversion here.
        End Select
    End Sub

    ''' <summary>
    ''' Applies the same rule to the summary fields. ElectricityCost has no case, so a unit passed
    ''' for it is ignored.
    ''' </summary>
    Private Sub SetUnitForResultsSummary(ByVal Field As enumResultsSummary, ByVal Value As GalviNor.Units.AUnit)
        Select Case Field
            ' Gas-flow units are stored in a zero-valued VolumeFlowGas, as in the compressor
            ' air-delivery case.
            Case enumResultsSummary.AirDeliveryCFM : If (UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitVolumeFlowGas.CurrentUnitSymbol, VolumeFlowGas.Unit.Baseunit).Equals(Value)) Then : marrResultsSummaryFieldsUnit.Item(Field) = Nothing : ElseIf (TypeOf (Value) Is VolumeFlowGas.Unit OrElse TypeOf (Value) Is AbstractVolumeFlow.Unit) Then : marrResultsSummaryFieldsUnit.Item(Field) = New VolumeFlowGas(0, New Density(0), New MolecularWeight(0), 0, CType(Value, AbstractVolumeFlow.Unit)) : End If
            ' Only an ElectricPower.Unit is stored for average power usage.
            Case enumResultsSummary.AveragePowerUsage : If (UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitElectricPower.CurrentUnitSymbol, ElectricPower.Unit.Baseunit).Equals(Value)) Then : marrResultsSummaryFieldsUnit.Item(Field) = Nothing : ElseIf (TypeOf (Value) Is ElectricPower.Unit) Then : marrResultsSummaryFieldsUnit.Item(Field) = New ElectricPower(0, CType(Value, ElectricPower.Unit)) : End If
            ' The four energy figures accept only a HeatLoad.Unit.
            Case enumResultsSummary.EnergyAvailableInAir, enumResultsSummary.EnergyAvailableInOil, enumResultsSummary.HeatRecovered, enumResultsSummary.RemainingEnergyAvailable : If (UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatLoad.CurrentUnitSymbol, HeatLoad.Unit.Baseunit).Equals(Value)) Then : marrResultsSummaryFieldsUnit.Item(Field) = Nothing : ElseIf (TypeOf (Value) Is HeatLoad.Unit) Then : marrResultsSummaryFieldsUnit.Item(Field) = New HeatLoad(0, CType(Value, HeatLoad.Unit)) : End If
            ' Picking metric tons per year stores Nothing here, which the getter reads back as
            ' metric tons per year.
            Case enumResultsSummary.ElectricityCO2emissions : If (MassFlow.Unit.MetricTonPerYear.Equals(Value)) Then : marrResultsSummaryFieldsUnit.Item(Field) = Nothing : ElseIf (TypeOf (Value) Is MassFlow.Unit) Then : marrResultsSummaryFieldsUnit.Item(Field) = New MassFlow(0, CType(Value, MassFlow.Unit)) : End If
        End Select
    End Sub

End Class
End Namespace
