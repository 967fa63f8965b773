' Holds the burner settings of a direct furnace: fuel and oxidizer conditions, oxygen percentage,
' humidity, mass ratio and rated power. Callers set the values through the IBurnerInformation
' properties. They then call ValidateEquipment, which checks every quantity, pushes a localized
' ValidationItem onto a shared stack for each one that fails, and records the overall result in
' IsValid. The copy constructor backs Clone, and GetHashCode combines most of the stored values.
' IsValid changes only when ValidateEquipment runs or an instance is copied, so it can lag behind
' later property changes.
Option Explicit On

Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Units
Imports GalviNor.Util

Imports AirSteam.Units

Namespace ThermalEquipment.Direct_Furnace

#Region " Burner Information Class "

    ''' <summary>
    ''' Class that contains all the information about the burner used for the direct furnace
    ''' </summary>
    <Serializable(), CLSCompliant(True)>
    Public Class BurnerInformation
        Implements IBurnerInformation

#Region " Constants "

        ' Constants for the Error, Warning, and Advisory messages.
        ' By adding them here, the changes are automatically updated in those messages.
        Private Const STR_FUEL_INFORMATION_TEMPERATURE_BETWEEN As Integer = 10600
        ''' <summary>
        ''' Each value is a resource identifier passed to ResourcesUtil.GetString. The range and
        ''' lower-bound entries are called with formatted bounds, plus a unit symbol for measured
        ''' quantities, while the _INVALID entries are called with no arguments.
        ''' </summary>
        Private Const STR_FUEL_INFORMATION_TEMPERATURE_INVALID As Integer = 10601
        Private Const STR_FUEL_INFORMATION_O2_PERCENTAGE_BETWEEN As Integer = 10602
        Private Const STR_FUEL_INFORMATION_O2_PERCENTAGE_INVALID As Integer = 10603
        Private Const STR_FUEL_INFORMATION_HUMIDITY_BETWEEN As Integer = 10604
        Private Const STR_FUEL_INFORMATION_HUMIDITY_INVALID As Integer = 10605
        Private Const STR_FUEL_INFORMATION_OXIDIZER_TEMPERATURE_BETWEEN As Integer = 10606
        Private Const STR_FUEL_INFORMATION_OXYDIZER_TEMPERATURE_INVALID As Integer = 10607
        Private Const STR_FUEL_INFORMATION_MASS_RATIO_HIGHER_THAN As Integer = 10608
        Private Const STR_FUEL_INFORMATION_FUEL_MASS_RATIO_INVALID As Integer = 10609
        Private Const STR_FUEL_INFORMATION_BURNER_RATED_POWER_PERCENTAGE_BETWEEN As Integer = 10610
        Private Const STR_FUEL_INFORMATION_BURNER_RATED_POWER_PERCENTAGE_INVALID As Integer = 10611
        Private Const STR_FUEL_INFORMATION_BURNER_RATED_POWER_HIGHER As Integer = 10612
        Private Const STR_FUEL_INFORMATION_BURNER_RATED_POWER_INVALID As Integer = 10613

#End Region

#Region " Private Variables "

        ''' <summary>
        ''' The defaults sit inside every range ValidateEquipment enforces, so a fresh instance
        ''' passes its range checks. For example, the fuel temperature of 25 °C equals the lower
        ''' bound and passes because the comparisons are strict.
        ''' </summary>
        Private mobjFuelTemperature As New Temperature(25, Temperature.Unit.Celsius)
        Private mobjFuelPressure As New Pressure(100, Pressure.Unit.KiloPascal)
        <Obsolete()>
        Private menumOxidizer As enumOxidizer = enumOxidizer.None
        Private mobjO2Percentage As New DryWet(21, DryWet.Unit.Dry)
        ''' <summary>
        ''' Humidity carries its own reference temperature of 25 °C, matching the default oxidizer
        ''' temperature.
        ''' </summary>
        Private mdecHumidity As New Humidity(0.02D, Humidity.Unit.GramPerGramDry, New Temperature(25, Temperature.Unit.Celsius))
        Private mobjOxidizerTemperature As New Temperature(25, Temperature.Unit.Celsius)
        Private mobjOxidizerPressure As New Pressure(100, Pressure.Unit.KiloPascal)
        Private mobjRatedPower As New HeatLoad(136, HeatLoad.Unit.MMBTUPerHour)
        Private mdecRatedPowerPercentage As Decimal = 100
        Private mdecMassRatio As Decimal = 18
        Private mboolIsCombustionAirPreheating As Boolean = False
        ''' <summary>
        ''' Starts True, is recomputed on each ValidateEquipment call, and is copied as-is by the
        ''' copy constructor; outside code can only read it through IsValid.
        ''' </summary>
        Private mboolIsValid As Boolean = True
        Private mintIndex As Integer = -1

#End Region

#Region " Properties "

        Public Property FuelPressure As Pressure Implements IBurnerInformation.FuelPressure
            Get
                Return Me.mobjFuelPressure
            End Get
            Set(value As Pressure)
                Me.mobjFuelPressure = value
            End Set
        End Property

        Public Property FuelTemperature As Temperature Implements IBurnerInformation.FuelTemperature
            Get
                Return Me.mobjFuelTemperature
            End Get
            Set(value As Temperature)
                Me.mobjFuelTemperature = value
            End Set
        End Property

        Public Property O2Percentage As DryWet Implements IBurnerInformation.O2Percentage
            Get
                Return Me.mobjO2Percentage
            End Get
            Set(value As DryWet)
                Me.mobjO2Percentage = value
            End Set
        End Property

        Public Property OxidizerPressure As Pressure Implements IBurnerInformation.OxidizerPressure
            Get
                Return Me.mobjOxidizerPressure
            End Get
            Set(value As Pressure)
                Me.mobjOxidizerPressure = value
            End Set
        End Property

        Public Property OxidizerTemperature As Temperature Implements IBurnerInformation.OxidizerTemperature
            Get
                Return Me.mobjOxidizerTemperature
            End Get
            Set(value As Temperature)
                Me.mobjOxidizerTemperature = value
            End Set
        End Property

        Public Property RatedPower As HeatLoad Implements IBurnerInformation.RatedPower
            Get
                Return Me.mobjRatedPower
            End Get
            Set(value As HeatLoad)
                Me.mobjRatedPower = value
            End Set
        End Property

        Public Property RatedPowerPercentage As Decimal Implements IBurnerInformation.RatedPowerPercentage
            Get
                Return Me.mdecRatedPowerPercentage
            End Get
            Set(value As Decimal)
                Me.mdecRatedPowerPercentage = value
            End Set
        End Property

        Public Property Humidity As Humidity Implements IBurnerInformation.Humidity
            Get
                Return Me.mdecHumidity
            End Get
            Set(value As Humidity)
                Me.mdecHumidity = value
            End Set
        End Property

        ''' <summary>
        ''' Auto-property with no backing field of its own; the default constructor sets it to
        ''' natural gas, and GetHashCode reads it.
        ''' </summary>
        Public Property Fuel As GalviNor.Combustion.Fuel.AFuel Implements IBurnerInformation.Fuel

        Public Property MassRatio As Decimal Implements IBurnerInformation.MassRatio
            Get
                Return Me.mdecMassRatio
            End Get
            Set(value As Decimal)
                Me.mdecMassRatio = value
            End Set
        End Property

        Public Property IsCombustionAirPreheating As Boolean Implements IBurnerInformation.IsCombustionAirPreheating
            Get
                Return Me.mboolIsCombustionAirPreheating
            End Get
            Set(value As Boolean)
                Me.mboolIsCombustionAirPreheating = value
            End Set
        End Property

        ''' <summary>
        ''' Reports the result of the last ValidateEquipment call or the value copied from a source
        ''' instance. Changing a property afterwards does not update it.
        ''' </summary>
        Public ReadOnly Property IsValid As Boolean Implements IBurnerInformation.IsValid
            Get
                Return Me.mboolIsValid
            End Get
        End Property

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Every constructor path runs this first, so Fuel starts as natural gas and the remaining
        ''' fields keep their declared defaults.
        ''' </summary>
        Sub New()
            'when creating a new instance of the Fuel Info then if something is modified only if it something new is selected.
            Me.Fuel = Combustion.Fuel.Fuels.NaturalGas
        End Sub
        ''' <summary>
        ''' Constructor that takes another instance of this class
        ''' </summary>
        ''' <param name="Copie"></param>
        Sub New(ByVal Copie As IBurnerInformation)
            ' Runs the default constructor first, so Fuel is set even when Copie is Nothing; in
            ' that case the instance keeps every default.
            MyClass.New()
            If Copie Is Nothing Then Exit Sub
            ' Temperature, Pressure and HeatLoad values are rebuilt through their own copy
            ' constructors from the source's values.
            mobjFuelTemperature = New Temperature(Copie.FuelTemperature)
            mobjFuelPressure = New Pressure(Copie.FuelPressure)
            Me.Fuel = Copie.Fuel
            mobjOxidizerPressure = New Pressure(Copie.OxidizerPressure)
            mobjOxidizerTemperature = New Temperature(Copie.OxidizerTemperature)
            mobjRatedPower = New HeatLoad(Copie.RatedPower)
            mdecHumidity = Copie.Humidity
            mdecMassRatio = Copie.MassRatio
            mobjO2Percentage = Copie.O2Percentage
            mdecRatedPowerPercentage = Copie.RatedPowerPercentage
            mboolIsCombustionAirPreheating = Copie.IsCombustionAirPreheating
            ' The validation result is carried over without re-running ValidateEquipment, so a
            ' copy reports whatever its source last computed.
            mboolIsValid = Copie.IsValid
        End Sub

#End Region

#Region " Functions "

        ''' <summary>
        ''' Validates the current configuration.  
        ''' </summary>
        ''' <param name="NameSuffix"></param>
        ''' <param name="ErrorStack">A stack for pushing validation messages.</param>
        ''' <returns>Filled stack of validation messages.</returns>
        ''' <remarks>If no stack is provided, a new one is created.</remarks>
        Public Function ValidateEquipment(ByVal NameSuffix As String, Optional ByVal ErrorStack As Stack(Of GalviNor.Integration.Framework.BaseFramework.ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements IValidateEquipment.ValidateEquipment
            ' A caller-supplied stack is appended to rather than cleared, letting several
            ' components collect messages into one stack.
            If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)
            Dim objMinimumValue As AMeasure = Nothing
            Dim objMaximumValue As AMeasure = Nothing
            Dim objMinimumHumidity As Humidity = Nothing
            Dim objMaximumHumidity As Humidity = Nothing
            Dim decMinimumValue As Decimal = Nothing
            Dim decMaximumValue As Decimal = Nothing
            Dim enumUnit As AMeasure.Unit = Nothing

            ' Reset first so only the checks in this call decide the result; every failing check
            ' below sets it back to False, and all checks still run instead of stopping at the
            ' first error.
            mboolIsValid = True

            ' Each quantity follows the same pattern: if the number itself is not valid, an
            ' _INVALID message is pushed; otherwise its value is compared against fixed bounds and
            ' a range message is pushed when it falls outside them.
            If UnitUtil.IsValidNumber(Me.mobjFuelTemperature) Then
                objMinimumValue = New Temperature(25, Temperature.Unit.Celsius)
                objMaximumValue = New Temperature(2000, Temperature.Unit.Celsius)
                ' The strict comparisons make both bounds inclusive. A fuel at 25 °C or 2000 °C
                ' passes, while 24 °C fails.
                If (Me.mobjFuelTemperature > objMaximumValue) Or (Me.mobjFuelTemperature < objMinimumValue) Then
                    ' The message unit is taken from the value's current symbol, so the bounds are
                    ' converted into the user's unit. A temperature entered in Fahrenheit gets a
                    ' message reading 77 to 3632 °F.
                    enumUnit = UnitUtil.SymbolToUnit(Me.mobjFuelTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FUEL_INFORMATION_TEMPERATURE_BETWEEN, _
                                                                     UtilModule.FormatNumber(objMinimumValue.Value(enumUnit)), _
                                                                       UtilModule.FormatNumber(objMaximumValue.Value(enumUnit)), enumUnit.Symbol), _
                                                                       enumSeverity.Errors, 6, BaseEquipmentType.NONE))
                    mboolIsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FUEL_INFORMATION_TEMPERATURE_INVALID), _
                                               enumSeverity.Errors, 6, BaseEquipmentType.NONE))
                mboolIsValid = False

            End If

            If UnitUtil.IsValidNumber(Me.mobjO2Percentage) Then
                ' The O2 bounds are built in the value's own unit, so the limits 10 and 100 apply
                ' unchanged whether the percentage is on a dry or wet basis.
                enumUnit = UnitUtil.SymbolToUnit(Me.mobjO2Percentage.CurrentUnitSymbol, DryWet.Unit.BaseUnit)
                objMinimumValue = New DryWet(10, DirectCast(enumUnit, DryWet.Unit))
                objMaximumValue = New DryWet(100, DirectCast(enumUnit, DryWet.Unit))
                If (Me.mobjO2Percentage > objMaximumValue) Or (Me.mobjO2Percentage < objMinimumValue) Then
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FUEL_INFORMATION_O2_PERCENTAGE_BETWEEN, _
                                                                 UtilModule.FormatNumber(objMinimumValue.Value(enumUnit)), _
                                                                   UtilModule.FormatNumber(objMaximumValue.Value(enumUnit)), _
                                                                    enumUnit.Symbol), _
                                                                       enumSeverity.Errors, 7, BaseEquipmentType.NONE))
                    mboolIsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FUEL_INFORMATION_O2_PERCENTAGE_INVALID), _
                                               enumSeverity.Errors, 7, BaseEquipmentType.NONE))
                mboolIsValid = False
            End If

            ' Oxidizer temperature is limited to -20 °C through 50 °C; a Fahrenheit entry is
            ' reported as -4 to 122 °F.
            If UnitUtil.IsValidNumber(Me.mobjOxidizerTemperature) Then
                objMinimumValue = New Temperature(-20, Temperature.Unit.Celsius)
                objMaximumValue = New Temperature(50, Temperature.Unit.Celsius)
                If (Me.mobjOxidizerTemperature > objMaximumValue) Or (Me.mobjOxidizerTemperature < objMinimumValue) Then
                    enumUnit = UnitUtil.SymbolToUnit(Me.mobjOxidizerTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FUEL_INFORMATION_OXIDIZER_TEMPERATURE_BETWEEN, _
                                                                    UtilModule.FormatNumber(objMinimumValue.Value(enumUnit)), _
                                                                      UtilModule.FormatNumber(objMaximumValue.Value(enumUnit)), enumUnit.Symbol), _
                                                                           enumSeverity.Errors, 5, BaseEquipmentType.NONE))
                    mboolIsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FUEL_INFORMATION_OXYDIZER_TEMPERATURE_INVALID), _
                                               enumSeverity.Errors, 5, BaseEquipmentType.NONE))
                mboolIsValid = False
            End If

            ' Humidity validity is checked through HumidityLibrary instead of UnitUtil, because a
            ' Humidity carries a reference temperature alongside its value.
            If HumidityLibrary.IsValidHumidity(mdecHumidity) = True Then
                ' The bounds use the oxidizer temperature as their reference when it is a valid
                ' number; otherwise they fall back to 25 °C, so an invalid oxidizer temperature
                ' does not feed into the humidity bounds.
                If UnitUtil.IsValidNumber(Me.mobjOxidizerTemperature) Then
                    objMinimumHumidity = New Humidity(0D, Humidity.Unit.GramPerGramDry, Me.mobjOxidizerTemperature)
                    objMaximumHumidity = New Humidity(0.08D, Humidity.Unit.GramPerGramDry, Me.mobjOxidizerTemperature)
                Else
                    objMinimumHumidity = New Humidity(0D, Humidity.Unit.GramPerGramDry, New Temperature(25, Temperature.Unit.Celsius))
                    objMaximumHumidity = New Humidity(0.08D, Humidity.Unit.GramPerGramDry, New Temperature(25, Temperature.Unit.Celsius))
                End If

                ' The unit comes from the stored humidity, so the bounds 0 and 0.08 g/g dry are
                ' shown converted into whatever unit the user chose.
                enumUnit = UnitUtil.SymbolToUnit(mdecHumidity.CurrentUnitSymbol, Humidity.Unit.BaseUnit)
                If (mdecHumidity > objMaximumHumidity) Or (mdecHumidity < objMinimumHumidity) Then
                    ' DecimalPrecisionBonus adds extra decimals when formatting, so a small bound
                    ' such as 0.08 is not rounded away in the message.
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FUEL_INFORMATION_HUMIDITY_BETWEEN, _
                                                                 UtilModule.FormatNumber(objMinimumHumidity.Value(enumUnit), enumUnit.DecimalPrecisionBonus), _
                                                                   UtilModule.FormatNumber(objMaximumHumidity.Value(enumUnit), enumUnit.DecimalPrecisionBonus), enumUnit.Symbol), _
                                                                         enumSeverity.Errors, 12, BaseEquipmentType.NONE))
                    mboolIsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FUEL_INFORMATION_HUMIDITY_INVALID), _
                                               enumSeverity.Errors, 12, BaseEquipmentType.NONE))
                mboolIsValid = False
            End If

            ' Mass ratio has only a lower bound: zero and any positive value pass, so the default
            ' of 18 is accepted.
            If UtilModule.IsValidNumber(Me.mdecMassRatio) Then
                decMinimumValue = 0D
                If Me.mdecMassRatio < decMinimumValue Then
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FUEL_INFORMATION_MASS_RATIO_HIGHER_THAN, _
                                                                    UtilModule.FormatNumber(decMinimumValue)), enumSeverity.Errors, 8, BaseEquipmentType.NONE))
                    mboolIsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FUEL_INFORMATION_FUEL_MASS_RATIO_INVALID), _
                                               enumSeverity.Errors, 8, BaseEquipmentType.NONE))
                mboolIsValid = False
            End If

            If UnitUtil.IsValidNumber(Me.mobjRatedPower) Then
                ' The bound is zero expressed in MMBTU per hour, which is zero in any unit. A
                ' rated power of -5 kW fails, and its message shows the minimum as 0 in kW.
                objMinimumValue = New HeatLoad(0, HeatLoad.Unit.MMBTUPerHour)
                If Me.mobjRatedPower < objMinimumValue Then
                    enumUnit = UnitUtil.SymbolToUnit(Me.mobjRatedPower.CurrentUnitSymbol, HeatLoad.Unit.BaseUnit)
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FUEL_INFORMATION_BURNER_RATED_POWER_HIGHER, _
                                                                    UtilModule.FormatNumber(objMinimumValue.Value(enumUnit)), _
                                                                        enumUnit.Symbol), enumSeverity.Errors, 10, BaseEquipmentType.NONE))
                    mboolIsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FUEL_INFORMATION_BURNER_RATED_POWER_INVALID), _
                                               enumSeverity.Errors, 10, BaseEquipmentType.NONE))
                mboolIsValid = False
            End If

            ' Rated power percentage must lie between 0 and 100 inclusive. A value of 100 passes,
            ' while 100.5 or -1 pushes the range message.
            If UtilModule.IsValidNumber(Me.mdecRatedPowerPercentage) Then
                decMinimumValue = 0D
                decMaximumValue = 100D
                If (Me.mdecRatedPowerPercentage > decMaximumValue) Or (Me.mdecRatedPowerPercentage < decMinimumValue) Then
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FUEL_INFORMATION_BURNER_RATED_POWER_PERCENTAGE_BETWEEN, _
                                                                 UtilModule.FormatNumber(decMinimumValue), _
                                                                 UtilModule.FormatNumber(decMaximumValue)), enumSeverity.Errors, 11, BaseEquipmentType.NONE))
                    mboolIsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FUEL_INFORMATION_BURNER_RATED_POWER_PERCENTAGE_INVALID), _
                                               enumSeverity.Errors, 11, BaseEquipmentType.NONE))
                mboolIsValid = False
            End If
            ' Returns the same stack instance that was passed in, or the one created at the start,
            ' now holding any messages added by this call.
            Return ErrorStack
        End Function

#End Region

#Region " ICloneable Interface "

        ''' <summary>
        ''' Creates a clone of this instance.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            ' Delegates to the copy constructor, so the clone also carries over the source's last
            ' validation result in IsValid.
            Return New BurnerInformation(Me)
        End Function

#End Region

#Region " Base Object Overrides "

        ''' <summary>
        ''' Returns a unique hashcode for this instance.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            ' The stored values are folded with XOR starting from 37. XOR does not depend on
            ' order, so the sequence of the lines below does not change the result. Two values
            ' with identical hashes cancel each other, for example two temperatures that hash
            ' alike.
            Dim intHashCode As Integer = 37

            intHashCode = intHashCode Xor mobjFuelTemperature.GetHashCode()
            intHashCode = intHashCode Xor mobjFuelPressure.GetHashCode()
            intHashCode = intHashCode Xor mobjO2Percentage.GetHashCode()
            intHashCode = intHashCode Xor mdecHumidity.GetHashCode()
            intHashCode = intHashCode Xor mobjOxidizerTemperature.GetHashCode()
            intHashCode = intHashCode Xor mobjOxidizerPressure.GetHashCode()
            intHashCode = intHashCode Xor mobjRatedPower.GetHashCode()
            intHashCode = intHashCode Xor mdecRatedPowerPercentage.GetHashCode()
            ' Fuel is read through its auto-property, since it has no explicit backing field in
            ' this class.
            intHashCode = intHashCode Xor Me.Fuel.GetHashCode()
            intHashCode = intHashCode Xor mdecMassRatio.GetHashCode()

            Return intHashCode
        End Function

#End Region

    End Class

#End Region

End Namespace
