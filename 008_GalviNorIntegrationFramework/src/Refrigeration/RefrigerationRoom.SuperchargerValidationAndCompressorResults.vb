#Region "Imports"

Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.BaseFramework

Imports GalviNor.Util.Collections
Imports GalviNor.Units
Imports GalviNor.Units.UnitUtil
Imports GalviNor.Util
Imports GalviNor.Util.Constants
Imports GalviNor.Util.UtilModule
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.GUI
Imports GalviNor.Integration.Framework.Refrigeration.GUI

#End Region

Namespace Refrigeration
    Partial Public Class RefrigerationRoom
        Inherits AEquipmentRoom

#Region "Language resource string ID"

#End Region

#Region "Delegates"

        ''' <summary>
        ''' Called when the saving pourcentage changed
        ''' </summary>
        Public Delegate Sub SavingPourcentageChangedEventHandler()

#End Region


        ''' <summary>
        ''' Pushes one error item per failing field onto ErrorStack, or onto a new stack when none
        ''' is given, and returns that stack. IsValid is set to True first and cleared by any
        ''' failure, so it reflects only this run. Each item is labelled with the supercharger's
        ''' name followed by NameSuffix in parentheses. Every bound is inclusive, so a value equal
        ''' to a limit passes.
        ''' </summary>
        Private Function ValidateSupercharger(ByRef Supercharger As Supercharger, ByVal NameSuffix As String, Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing)
            ' Both limits are reassigned before each use, so the starting MaxValue never reaches a
            ' comparison.
            Dim tempHiLimitValue As Decimal = Decimal.MaxValue
            Dim tempLowLimitValue As Decimal = Decimal.MaxValue

            Dim tUnit As AUnit

            'Evaluate if supercharger is not nothing
            If Supercharger Is Nothing Then
                ' A Nothing supercharger yields a new empty stack, not the ErrorStack passed in.
                ' No closing name-only item is pushed in this case.
                Return New Stack(Of ValidationItem)
            End If

            'Evaluate error stack
            If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)

            'Initialis isvalid property of the supercharger
            Supercharger.IsValid = True

            'Validate temp approach
            If UnitUtil.IsValidNumber(Supercharger.DeltaTHX) Then
                ' The limits are converted into the unit the value is currently shown in, so the
                ' comparison and the numbers in the message both use that unit.
                tUnit = UnitUtil.SymbolToUnit(Supercharger.DeltaTHX.CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit)
                tempLowLimitValue = (New DeltaTemperature(0D, DeltaTemperature.Unit.Celsius)).Value(tUnit)
                ' Limits are defined as 0 to 5000 Celsius degrees of difference. If they are shown
                ' in Fahrenheit degrees, the upper bound becomes 9000, because a temperature
                ' difference scales by 1.8 with no offset.
                tempHiLimitValue = (New DeltaTemperature(5000D, DeltaTemperature.Unit.Celsius)).Value(tUnit)
                If Supercharger.DeltaTHX.Value(tUnit) < tempLowLimitValue Or Supercharger.DeltaTHX.Value(tUnit) > tempHiLimitValue Then
                    ' The message is built from the range text, the low bound, resource string
                    ' 994, the high bound, then the unit symbol and a closing parenthesis. Bounds
                    ' print with no decimals. The number after the severity is 1 here and rises to
                    ' 6 through the fields checked below, one number per field.
                    ErrorStack.Push(New ValidationItem(Supercharger.Name & " (" & NameSuffix & ")", ResourcesUtil.GetString(STR_MINIMUM_TEMP_APPROACH_OUTSIDE_EXPECTED_RANGE_OPERATION) & FormatNumber(tempLowLimitValue, 0, Nothing) & ResourcesUtil.GetString(994) & FormatNumber(tempHiLimitValue, 0, Nothing) & " " & tUnit.Symbol & ").", enumSeverity.Errors, 1, BaseEquipmentType.NONE))
                    Supercharger.IsValid = False
                End If
            Else
                ' A value that is not a valid number gets the invalid message, which carries no
                ' range.
                ErrorStack.Push(New ValidationItem(Supercharger.Name & " (" & NameSuffix & ")", ResourcesUtil.GetString(STR_MINIMUM_TEMP_APPROACH_INVALID), enumSeverity.Errors, 1, BaseEquipmentType.NONE))
                Supercharger.IsValid = False
            End If

            'Validate discharge pressure
            If UnitUtil.IsValidNumber(Supercharger.DischargePressure) Then
                tUnit = UnitUtil.SymbolToUnit(Supercharger.DischargePressure.CurrentUnitSymbol, Pressure.Unit.Baseunit)
                ' Same approach as the temperature check, with limits of 0 to 5000 psiG converted
                ' into the displayed unit before comparing and formatting.
                tempLowLimitValue = (New Pressure(0D, Pressure.Unit.psiG)).Value(tUnit)
                tempHiLimitValue = (New Pressure(5000D, Pressure.Unit.psiG)).Value(tUnit)
                If Supercharger.DischargePressure.Value(tUnit) < tempLowLimitValue Or Supercharger.DischargePressure.Value(tUnit) > tempHiLimitValue Then
                    ErrorStack.Push(New ValidationItem(Supercharger.Name & " (" & NameSuffix & ")", ResourcesUtil.GetString(STR_COMPRESSOR_DISCHARGE_PRESSURE_OUTSIDE_EXPECTED_RANGE_OPERATION) & FormatNumber(tempLowLimitValue, 0, Nothing) & ResourcesUtil.GetString(994) & FormatNumber(tempHiLimitValue, 0, Nothing) & " " & tUnit.Symbol & ").", enumSeverity.Errors, 2, BaseEquipmentType.NONE))
                    Supercharger.IsValid = False
                ElseIf ((IsValidNumber(Supercharger.P2_RC)) AndAlso (Supercharger.DischargePressure.Value(Pressure.Unit.psiG) < Supercharger.P2_RC - 14.7D) And (IsLinkedWithCompressor(Supercharger.Name) Or IsLinkedWithDesuperheater(Supercharger.Name))) Then
                    ErrorStack.Push(New ValidationItem(Supercharger.Name & " (" & NameSuffix & ")", ResourcesUtil.GetString(STR_SUPERCHARGER_DISCHARGE_PRESSURE_SMALLER_THAN_INLET_PRESSURE), enumSeverity.Errors, 2, BaseEquipmentType.NONE))
                    Supercharger.IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(Supercharger.Name & " (" & NameSuffix & ")", ResourcesUtil.GetString(STR_COMPRESSOR_DISCHARGE_PRESSURE_INVALID), enumSeverity.Errors, 2, BaseEquipmentType.NONE))
                Supercharger.IsValid = False
            End If

            'Validate isentropic efficiency
            If IsValidNumber(Supercharger.IsentropicEfficacitY) Then
                ' Efficiencies are on a percent scale from 1 to 100. A fraction such as 0.85 falls
                ' below the lower bound and is rejected.
                tempLowLimitValue = Decimal.One
                tempHiLimitValue = 100D
                If Supercharger.IsentropicEfficacitY < tempLowLimitValue Or Supercharger.IsentropicEfficacitY > tempHiLimitValue Then
                    ErrorStack.Push(New ValidationItem(Supercharger.Name & " (" & NameSuffix & ")", ResourcesUtil.GetString(STR_ISENTROPIC_EFFICIENCY_AT_FULL_LOAD_OUTSIDE_EXPECTED_RANGE_OPERATION) & FormatNumber(tempLowLimitValue, 0, Nothing) & ResourcesUtil.GetString(994) & FormatNumber(tempHiLimitValue, 0, Nothing) & ").", enumSeverity.Errors, 3, BaseEquipmentType.NONE))
                    Supercharger.IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(Supercharger.Name & " (" & NameSuffix & ")", ResourcesUtil.GetString(STR_ISENTROPIC_EFFICIENCY_AT_FULL_LOAD_INVALID), enumSeverity.Errors, 3, BaseEquipmentType.NONE))
                Supercharger.IsValid = False
            End If

            'Validate percentage of full load
            If IsValidNumber(Supercharger.PercOfFullLoad) Then
                ' The lower bound of 12.5 is printed with one decimal, so the message shows 12.5
                ' rather than a rounded whole number.
                tempLowLimitValue = 12.5D
                tempHiLimitValue = 100D
                If Supercharger.PercOfFullLoad < tempLowLimitValue Or Supercharger.PercOfFullLoad > tempHiLimitValue Then
                    ErrorStack.Push(New ValidationItem(Supercharger.Name & " (" & NameSuffix & ")", ResourcesUtil.GetString(STR_PERCENTAGE_AT_FULL_LOAD_OUTSIDE_EXPECTED_RANGE_OPERATION) & FormatNumber(tempLowLimitValue, 1, Nothing) & ResourcesUtil.GetString(994) & FormatNumber(tempHiLimitValue, 1, Nothing) & ").", enumSeverity.Errors, 4, BaseEquipmentType.NONE))
                    Supercharger.IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(Supercharger.Name & " (" & NameSuffix & ")", ResourcesUtil.GetString(STR_PERCENTAGE_AT_FULL_LOAD_INVALID), enumSeverity.Errors, 4, BaseEquipmentType.NONE))
                Supercharger.IsValid = False
            End If
            'Validate motor efficiency
            If IsValidNumber(Supercharger.MotorEfficiency) Then
                ' Same 1 to 100 percent scale as the isentropic efficiency.
                tempLowLimitValue = Decimal.One
                tempHiLimitValue = 100D
                If Supercharger.MotorEfficiency < tempLowLimitValue Or Supercharger.MotorEfficiency > tempHiLimitValue Then
                    ErrorStack.Push(New ValidationItem(Supercharger.Name & " (" & NameSuffix & ")", ResourcesUtil.GetString(STR_MOTOR_EFFICIENCY_OUTSIDE_EXPECTED_RANGE_OPERATION) & FormatNumber(tempLowLimitValue, 0, Nothing) & ResourcesUtil.GetString(994) & FormatNumber(tempHiLimitValue, 0, Nothing) & ").", enumSeverity.Errors, 5, BaseEquipmentType.NONE))
                    Supercharger.IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(Supercharger.Name & " (" & NameSuffix & ")", ResourcesUtil.GetString(STR_PERCENTAGE_AT_FULL_LOAD_INVALID), enumSeverity.Errors, 5, BaseEquipmentType.NONE))
                Supercharger.IsValid = False
            End If

            'Validate hour operation
            If IsValidNumber(Supercharger.OperatingHours) Then
                tempLowLimitValue = 0D
                ' 8784 is 366 days times 24 hours, the hours in a leap year. Zero hours is
                ' accepted.
                tempHiLimitValue = 8784D
                If Supercharger.OperatingHours < tempLowLimitValue Or Supercharger.OperatingHours > tempHiLimitValue Then
                    ErrorStack.Push(New ValidationItem(Supercharger.Name & " (" & NameSuffix & ")", ResourcesUtil.GetString(STR_OPERATING_HOURS_OUTSIDE_EXPECTED_RANGE_OPERATION) & FormatNumber(tempLowLimitValue, 0, Nothing) & ResourcesUtil.GetString(994) & FormatNumber(tempHiLimitValue, 0, Nothing) & ").", enumSeverity.Errors, 6, BaseEquipmentType.NONE))
                    Supercharger.IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(Supercharger.Name & " (" & NameSuffix & ")", ResourcesUtil.GetString(STR_HOUR_OPERATION_INVALID), enumSeverity.Errors, 6, BaseEquipmentType.NONE))
                Supercharger.IsValid = False
            End If

            ' Pushed after every check, whether or not an error was found, so the stack returned
            ' for a supercharger that is not Nothing is never empty. Because it is pushed last,
            ' this name-only item is the first one popped.
            ErrorStack.Push(New ValidationItem(Supercharger.Name & " (" & NameSuffix & ")", BaseEquipmentType.NONE))

            Return ErrorStack
        End Function


    End Class

#Region "Results"

    ''' <summary>
    ''' Stores all the calculated results for the compressor.
    ''' </summary>
    ''' <remarks>
    ''' When new calculated results are added, they need to be added here in order to be populated in the results table. 
    ''' </remarks>
    <XmlType("RefrigerationCompressorResults")> _
    Public Class CompressorResults
        Implements IEquatable(Of CompressorResults)
        Implements IEquipmentResults
#Region "Variables Declaration"
        ''' The OilCoolingType variable stores the calculated CompressorsOilCoolingHeatExchanger.
        Public OilCoolingType As Decimal

        ''' The SavingPourcentageFract variable stores the saving percentage.
        Public SavingPourcentageFract As Decimal

        ''' The SystemCOP variable stores the system COP.
        Public SystemCOP As Decimal
        ''' The Compressor Power stores the value calculated by CompressorsWaterSystemModule.CompressorsPowerCalculation.
        Public CompressorPower As Decimal

        ''' The Compressor Power Cost stores the value calculated by CompressorsWaterSystemModule.CompressorsPowerCalculation.
        Public ElectricityCost As Decimal

        ''' The Compressor Power Co2 Emissions stores the value calculated by CompressorsWaterSystemModule.CompressorsPowerCalculation.
        Public ElectricityCO2Emissions As Decimal


        ''' The Cooling_Load variable stores the cooling load.
        Public Cooling_Load As CoolingLoad
        ''' The CondensersLoad variable stores the calculated Compressors Condensation Heat Exchanger Load.
        Public CondensersLoad As Decimal
        ''' The EnergyAvailableFromOil variable stores the calculated Energy Available From The Oil.
        Public EnergyAvailableFromOil As Decimal
        ''' The EnergyAvailableFromRefrigerant variable stores the calculated Energy Available From Refrigerant.
        Public EnergyAvailableFromRefrigerant As Decimal
        ''' The M_refri variable stores the calculated M_refri.
        Public M_refri As Decimal
        ''' The EnergyCondensingTemperature variable stores the calculated Condensing Temperature.
        Public EnergyCondensingTemperature As Decimal
        ''' The P1_RC variable stores the calculated compressor inlet pressure.
        Public P1_RC As Decimal
        ''' The P2_RC variable stores the calculated compressor discharge pressure.
        Public P2_RC As Decimal
        ''' The H3_RC variable stores the calculated H3_RC.
        Public H3_RC As Decimal
        ''' The T2 variable stores the calculated T2.
        Public T2 As Decimal
        ''' <summary>
        ''' The Aver_dish_temp variable stores the calculated Aver_dish_temp.
        ''' </summary>
        Public Aver_dish_temp As Decimal

        ''' The MaxTemperatureRefrigerant variable stores the calculated MaxTemperatureRefrigerant.
        Public MaxTemperatureRefrigerant As Decimal
        ''' The MaxTemperatureOil variable stores the calculated MaxTemperatureOil.
        Public MaxTemperatureOil As Decimal
        ''' The CompressorPowerUsage variable stores the calculated compressors power usage value.
        Public CompressorPowerUsage As Decimal
        ''' The CompressorDischargeTemperature variable stores the calculated compressor's discharge temperature (based on user input).
        Public CompressorDischargeTemperature As Decimal
        ''' The CondensingTemperature variable stores the calculated condensing temperature.
        Public CondensingTemperature As Decimal
        ''' The OilTemperature variable stores the calculated Tmoil.
        Public OilTemperature As Decimal
        ''' The EnergyAvailableInTheOil variable stores the calculated Calories Available In The Oil.
        Public EnergyAvailableInTheOil As Decimal

        ''' The StreamFlowRate variable stores the calculated Mdot_steam.
        Public StreamFlowRate As Decimal

        ''' The MinSpecificConsumption variable stores the calculated Minimum Specific Consumption.
        Public MinSpecificConsumption As Decimal
        ''' The SpecificConsumption variable stores the calculated Specific Consumption.
        Public SpecificConsumption As Decimal

        ''' The IsentropicEfficiency variable stores the calculated IsentropicEfficiency.
        Public IsentropicEfficiency As Decimal

        ''' The H2_Screw variable stores the calculated H2.
        Public H2_Screw As Decimal

        ''' The H2_Losses variable stores the calculated H2_Losses .
        Public H2_Losses As Decimal

        ''' The MassFlowSubcoolerBeforeSubcooling variable stores the calculated M_Subcooler.
        Public MassFlowSubcoolerBeforeSubcooling As Decimal
        ''' The MassFlowSubcoolerAfterSubcooling variable stores the calculated M_Subcooler.
        Public MassFlowSubcoolerAfterSubcooling As Decimal

        ''' The H_EvaporatorGas variable stores the calculated H6.
        Public H_EvaporatorGas As Decimal

        ''' The H_EvaporatorSatGas variable stores the calculated H7.
        Public H_EvaporatorSatGas As Decimal

        ''' The H_EvaporatorLiquid variable stores the calculated H1.
        Public H_EvaporatorLiquid As Decimal

        ''' The FlashGasBeforeSubcooling variable stores the calculated VRefri_5.
        Public FlashGasBeforeSubcooling As Decimal

        ''' The FlashGasAfterSubcooling variable stores the calculated VRefri_7.
        Public FlashGasAfterSubcooling As Decimal

        ''' The M_Oil variable stores the calculated M_Oil.
        Public M_Oil As Decimal

        ''' <summary>
        ''' The EvaporatorPressure variable stores the calculated evaporator pressure (P1 pressure in the Rankine cycle calculation).
        ''' </summary>
        Public EvaporatorPressure As Pressure

        ''' The Tsat_evaporator variable stores the calculated Tsat_evaporator.
        Public Tsat_evaporator As Temperature
        ''' <summary>
        ''' The EnergyTotalAvailableRefrigerant variable stores the calculated total energy available in the refrigerant.
        ''' </summary>
        Public EnergyTotalAvailableRefrigerant As Decimal

        ''' The H2S variable stores the calculated H2S.
        Public H2S As Decimal

        ''' <summary>
        ''' The T1_Gas variable stores the calculated T1 gas temperature.
        ''' </summary>
        Public T1_Gas As Temperature
#End Region

        ''' <summary>
        ''' Creates a new instance of CompressorResults with default values.
        ''' </summary>
        Public Sub New()
            ' XmlSerializer needs this public parameterless constructor. Every field starts at
            ' Decimal.MaxValue instead of zero. The unit-bearing fields hold that value in psi or
            ' Celsius.
            SetAllResults(Decimal.MaxValue)
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the compressor results class with a copy of the values.
        ''' </summary>
        ''' <param name="Obj"></param>
        Public Sub New(ByVal Obj As CompressorResults)
            ' A Nothing source gives the same state as the parameterless constructor.
            If Obj Is Nothing Then
                SetAllResults(Decimal.MaxValue)
            Else
                Me.OilCoolingType = Obj.OilCoolingType
                Me.SavingPourcentageFract = Obj.SavingPourcentageFract
                Me.SystemCOP = Obj.SystemCOP
                Me.CompressorPower = Obj.CompressorPower
                Me.ElectricityCost = Obj.ElectricityCost
                Me.ElectricityCO2Emissions = Obj.ElectricityCO2Emissions
                ' Object-valued fields go through constructors rather than plain assignment, so
                ' the copy gets its own CoolingLoad, Pressure and Temperature instances instead of
                ' the source's references. The Decimal fields are values and are copied by
                ' assignment.
                Me.Cooling_Load = New CoolingLoad(Obj.Cooling_Load)
                Me.CondensersLoad = Obj.CondensersLoad
                Me.EnergyAvailableFromOil = Obj.EnergyAvailableFromOil
                Me.EnergyAvailableFromRefrigerant = Obj.EnergyAvailableFromRefrigerant
                Me.M_refri = Obj.M_refri
                Me.EnergyCondensingTemperature = Obj.EnergyCondensingTemperature
                Me.P1_RC = Obj.P1_RC
                Me.P2_RC = Obj.P2_RC
                Me.H3_RC = Obj.H3_RC
                Me.T2 = Obj.T2
                Me.Aver_dish_temp = Obj.Aver_dish_temp
                Me.MaxTemperatureRefrigerant = Obj.MaxTemperatureRefrigerant
                Me.MaxTemperatureOil = Obj.MaxTemperatureOil
                Me.CompressorPowerUsage = Obj.CompressorPowerUsage
                Me.CompressorDischargeTemperature = Obj.CompressorDischargeTemperature
                Me.CondensingTemperature = Obj.CondensingTemperature
                Me.OilTemperature = Obj.OilTemperature
                Me.EnergyAvailableInTheOil = Obj.EnergyAvailableInTheOil
                Me.StreamFlowRate = Obj.StreamFlowRate
                Me.MinSpecificConsumption = Obj.MinSpecificConsumption
                Me.SpecificConsumption = Obj.SpecificConsumption
                Me.IsentropicEfficiency = Obj.IsentropicEfficiency
                Me.H2_Screw = Obj.H2_Screw
                Me.H2_Losses = Obj.H2_Losses
                Me.MassFlowSubcoolerBeforeSubcooling = Obj.MassFlowSubcoolerBeforeSubcooling
                Me.MassFlowSubcoolerAfterSubcooling = Obj.MassFlowSubcoolerAfterSubcooling
                Me.H_EvaporatorGas = Obj.H_EvaporatorGas
                Me.H_EvaporatorSatGas = Obj.H_EvaporatorSatGas
                Me.H_EvaporatorLiquid = Obj.H_EvaporatorLiquid
                Me.FlashGasBeforeSubcooling = Obj.FlashGasBeforeSubcooling
                Me.FlashGasAfterSubcooling = Obj.FlashGasAfterSubcooling
                Me.M_Oil = Obj.M_Oil
                Me.EvaporatorPressure = New Pressure(Obj.EvaporatorPressure)
                Me.Tsat_evaporator = New Temperature(Obj.Tsat_evaporator)
                Me.EnergyTotalAvailableRefrigerant = Obj.EnergyTotalAvailableRefrigerant
                Me.H2S = Obj.H2S
                Me.T1_Gas = New Temperature(Obj.T1_Gas)
            End If
        End Sub
        ''' <summary>
        ''' Resets all the results and set them to the Value specified.
        ''' </summary>
        ''' <param name="Value">The value to be used</param>
        Public Sub SetAllResults(Value As Decimal)
            ' Each result field must appear here, in the copy constructor, in GetHashCode and in
            ' Equals. A field left out of one of them keeps its previous value on reset, is not
            ' copied, or is ignored when comparing.
            Me.OilCoolingType = Value
            Me.SavingPourcentageFract = Value
            Me.SystemCOP = Value
            Me.CompressorPower = Value
            Me.ElectricityCost = Value
            Me.ElectricityCO2Emissions = Value
            ' CoolingLoad, EvaporatorPressure, Tsat_evaporator and T1_Gas are replaced with new
            ' objects on every reset. References held elsewhere to the old objects no longer
            ' follow this instance.
            Me.Cooling_Load = New CoolingLoad(Value)
            Me.CondensersLoad = Value
            Me.EnergyAvailableFromOil = Value
            Me.EnergyAvailableFromRefrigerant = Value
            Me.M_refri = Value
            Me.EnergyCondensingTemperature = Value
            Me.P1_RC = Value
            Me.P2_RC = Value
            Me.H3_RC = Value
            Me.T2 = Value
            Me.Aver_dish_temp = Value
            Me.MaxTemperatureRefrigerant = Value
            Me.MaxTemperatureOil = Value
            Me.CompressorPowerUsage = Value
            Me.CompressorDischargeTemperature = Value
            Me.CondensingTemperature = Value
            Me.OilTemperature = Value
            Me.EnergyAvailableInTheOil = Value
            Me.StreamFlowRate = Value
            Me.MinSpecificConsumption = Value
            Me.SpecificConsumption = Value
            Me.IsentropicEfficiency = Value
            Me.H2_Screw = Value
            Me.H2_Losses = Value
            Me.MassFlowSubcoolerBeforeSubcooling = Value
            Me.MassFlowSubcoolerAfterSubcooling = Value
            Me.H_EvaporatorGas = Value
            Me.H_EvaporatorSatGas = Value
            Me.H_EvaporatorLiquid = Value
            Me.FlashGasBeforeSubcooling = Value
            Me.FlashGasAfterSubcooling = Value
            Me.M_Oil = Value
            ' Evaporator pressure is reset in psi, while the supercharger validation works in
            ' psiG.
            Me.EvaporatorPressure = New Pressure(Value, Pressure.Unit.psi)
            Me.Tsat_evaporator = New Temperature(Value, Temperature.Unit.Celsius)
            Me.EnergyTotalAvailableRefrigerant = Value
            Me.H2S = Value
            Me.T1_Gas = New Temperature(Value, Temperature.Unit.Celsius)
        End Sub

        Public Overrides Function GetHashCode() As Integer
            ' Combines, with XOR, the hash codes of the same fields that Equals compares.
            Return MyBase.GetHashCode Xor Me.OilCoolingType.GetHashCode Xor Me.SavingPourcentageFract.GetHashCode Xor Me.SystemCOP.GetHashCode Xor Me.CompressorPower.GetHashCode Xor Me.ElectricityCost.GetHashCode Xor Me.ElectricityCO2Emissions.GetHashCode Xor Me.Cooling_Load.GetHashCode Xor Me.CondensersLoad.GetHashCode Xor Me.EnergyAvailableFromOil.GetHashCode Xor Me.EnergyAvailableFromRefrigerant.GetHashCode Xor Me.M_refri.GetHashCode Xor Me.EnergyCondensingTemperature.GetHashCode Xor Me.P1_RC.GetHashCode Xor Me.P2_RC.GetHashCode Xor Me.H3_RC.GetHashCode Xor Me.T2.GetHashCode Xor Me.Aver_dish_temp.GetHashCode Xor Me.MaxTemperatureRefrigerant.GetHashCode Xor Me.MaxTemperatureOil.GetHashCode Xor Me.CompressorPowerUsage.GetHashCode Xor Me.CompressorDischargeTemperature.GetHashCode Xor Me.CondensingTemperature.GetHashCode Xor Me.OilTemperature.GetHashCode Xor Me.EnergyAvailableInTheOil.GetHashCode Xor Me.StreamFlowRate.GetHashCode Xor Me.MinSpecificConsumption.GetHashCode Xor Me.SpecificConsumption.GetHashCode Xor Me.IsentropicEfficiency.GetHashCode Xor Me.H2_Screw.GetHashCode Xor Me.H2_Losses.GetHashCode Xor Me.MassFlowSubcoolerBeforeSubcooling.GetHashCode Xor Me.MassFlowSubcoolerAfterSubcooling.GetHashCode Xor Me.H_EvaporatorGas.GetHashCode Xor Me.H_EvaporatorSatGas.GetHashCode Xor Me.H_EvaporatorLiquid.GetHashCode Xor Me.FlashGasBeforeSubcooling.GetHashCode Xor Me.FlashGasAfterSubcooling.GetHashCode Xor Me.M_Oil.GetHashCode Xor Me.EvaporatorPressure.GetHashCode Xor Me.Tsat_evaporator.GetHashCode Xor Me.EnergyTotalAvailableRefrigerant.GetHashCode Xor Me.H2S.GetHashCode Xor Me.T1_Gas.GetHashCode
        End Function

        ''' <summary>
        ''' Compares field by field and stops at the first difference. A Nothing argument is never
        ''' equal.
        ''' </summary>
        Public Overloads Function Equals(ByVal other As CompressorResults) As Boolean Implements IEquatable(Of CompressorResults).Equals
            If other Is Nothing Then Return False
            ' Object.Equals on Decimal compares by value, so 1.0 and 1.00 are equal even though
            ' they print differently.
            If Not Object.Equals(Me.OilCoolingType, other.OilCoolingType) Then Return False
            If Not Object.Equals(Me.SavingPourcentageFract, other.SavingPourcentageFract) Then Return False
            If Not Object.Equals(Me.SystemCOP, other.SystemCOP) Then Return False
            If Not Object.Equals(Me.CompressorPower, other.CompressorPower) Then Return False
            If Not Object.Equals(Me.ElectricityCost, other.ElectricityCost) Then Return False
            If Not Object.Equals(Me.ElectricityCO2Emissions, other.ElectricityCO2Emissions) Then Return False
            ' Object-valued fields are compared through this instance's own Equals. Cooling_Load,
            ' EvaporatorPressure, Tsat_evaporator and T1_Gas must therefore not be Nothing on this
            ' side, or a NullReferenceException is thrown.
            If Not Me.Cooling_Load.Equals(other.Cooling_Load) Then Return False
            If Not Object.Equals(Me.CondensersLoad, other.CondensersLoad) Then Return False
            If Not Object.Equals(Me.EnergyAvailableFromOil, other.EnergyAvailableFromOil) Then Return False
            If Not Object.Equals(Me.EnergyAvailableFromRefrigerant, other.EnergyAvailableFromRefrigerant) Then Return False
            If Not Object.Equals(Me.M_refri, other.M_refri) Then Return False
            If Not Object.Equals(Me.EnergyCondensingTemperature, other.EnergyCondensingTemperature) Then Return False
            If Not Object.Equals(Me.P1_RC, other.P1_RC) Then Return False
            If Not Object.Equals(Me.P2_RC, other.P2_RC) Then Return False
            If Not Object.Equals(Me.H3_RC, other.H3_RC) Then Return False
            If Not Object.Equals(Me.T2, other.T2) Then Return False
            If Not Object.Equals(Me.Aver_dish_temp, other.Aver_dish_temp) Then Return False
            If Not Object.Equals(Me.MaxTemperatureRefrigerant, other.MaxTemperatureRefrigerant) Then Return False
            If Not Object.Equals(Me.MaxTemperatureOil, other.MaxTemperatureOil) Then Return False
            If Not Object.Equals(Me.CompressorPowerUsage, other.CompressorPowerUsage) Then Return False
            If Not Object.Equals(Me.CompressorDischargeTemperature, other.CompressorDischargeTemperature) Then Return False
            If Not Object.Equals(Me.CondensingTemperature, other.CondensingTemperature) Then Return False
            If Not Object.Equals(Me.OilTemperature, other.OilTemperature) Then Return False
            If Not Object.Equals(Me.EnergyAvailableInTheOil, other.EnergyAvailableInTheOil) Then Return False
            If Not Object.Equals(Me.StreamFlowRate, other.StreamFlowRate) Then Return False
            If Not Object.Equals(Me.MinSpecificConsumption, other.MinSpecificConsumption) Then Return False
            If Not Object.Equals(Me.SpecificConsumption, other.SpecificConsumption) Then Return False
            If Not Object.Equals(Me.IsentropicEfficiency, other.IsentropicEfficiency) Then Return False
            If Not Object.Equals(Me.H2_Screw, other.H2_Screw) Then Return False
            If Not Object.Equals(Me.H2_Losses, other.H2_Losses) Then Return False
            If Not Object.Equals(Me.MassFlowSubcoolerBeforeSubcooling, other.MassFlowSubcoolerBeforeSubcooling) Then Return False
            If Not Object.Equals(Me.MassFlowSubcoolerAfterSubcooling, other.MassFlowSubcoolerAfterSubcooling) Then Return False
            If Not Object.Equals(Me.H_EvaporatorGas, other.H_EvaporatorGas) Then Return False
            If Not Object.Equals(Me.H_EvaporatorSatGas, other.H_EvaporatorSatGas) Then Return False
            If Not Object.Equals(Me.H_EvaporatorLiquid, other.H_EvaporatorLiquid) Then Return False
            If Not Object.Equals(Me.FlashGasBeforeSubcooling, other.FlashGasBeforeSubcooling) Then Return False
            If Not Object.Equals(Me.FlashGasAfterSubcooling, other.FlashGasAfterSubcooling) Then Return False
            If Not Object.Equals(Me.M_Oil, other.M_Oil) Then Return False
            If Not Me.EvaporatorPressure.Equals(other.EvaporatorPressure) Then Return False
            If Not Me.Tsat_evaporator.Equals(other.Tsat_evaporator) Then Return False
            If Not Object.Equals(Me.EnergyTotalAvailableRefrigerant, other.EnergyTotalAvailableRefrigerant) Then Return False
            If Not Object.Equals(Me.H2S, other.H2S) Then Return False
            If Not Me.T1_Gas.Equals(other.T1_Gas) Then Return False
            Return True
        End Function
    End Class

#End Region

End Namespace
