' Extends the general combustion model with boiler-specific defaults, cloning and two validation
' passes over the user's combustion inputs. InitializeCombustionValues lays air temperature,
' humidity, ash temperature and flue-gas analysis defaults over the base defaults, and Clone
' copies through the protected constructor. ValidateEquipment and ValidateAshes each reset the
' shared IsValid flag to True and skip electric fuels. For each failed check they push a
' ValidationItem onto a caller-supplied or fresh stack and clear IsValid. Because both methods
' reset the same flag, IsValid reflects only the most recent of the two calls, so a caller needing
' both results should read the flag or the stack after each call.
Imports System.Text

Imports GalviNor.Combustion
Imports GalviNor.Util
Imports GalviNor.Units
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Util.Collections
Imports AirSteam.Units
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework

Namespace Boiler_Room.BoilerCombustion_System

    ''' <summary>
    ''' Boiler Combustion class.
    ''' This object will only work with the new BoilerWizard_vwr
    ''' (vanilla implementation)
    ''' This object extends the combustion process and adds properties
    ''' focused toward the combustion process used in a boiler.
    ''' </summary>
    ''' <remarks></remarks>
    <CLSCompliant(True), Serializable()> _
    Public Class BoilerCombustion
        Inherits GalviNor.Combustion.Combustion
        Implements IBoilerCombustion


#Region " Error Message Constants"

        'Combustion Validation
        Private Const STR_FLUE_GAS_TEMP_OUTSIDE_EXPECTED_RANGE As Integer = 1009
        ''' <summary>
        ''' These integer constants are message keys passed to ResourcesUtil.GetString, which
        ''' returns the text placed in each ValidationItem; changing a number changes which message
        ''' the user sees.
        ''' </summary>
        Private Const STR_FLUE_GAS_TEMP_INVALID As Integer = 1010
        Private Const STR_EXCESS_AIR_PERCENT_0_TO_100 As Integer = 1015
        Private Const STR_EXCESS_AIR_INVALID As Integer = 1016
        Private Const STR_FLUE_GAS_TEMP_AFTER_ECONOMIZER_OUTSIDE_EXPECTED_RANGE As Integer = 1017
        Private Const STR_FLUE_GAS_TEMP_AFTER_ECONOMIZER_BELOW_ACID_DEW_POINT As Integer = 1018
        Private Const STR_FLUE_GAS_COMBUSTION_TEMP_AFTER_ECONOMIZER_INVALID As Integer = 1019
        Private Const STR_COMBUSTION_AIR_INIT_TEMP_LOWER_THAN As Integer = 1105
        Private Const STR_COMBUSTION_AIR_INIT_TEMP_INVALID As Integer = 1106
        Private Const STR_COMBUSTION_AIR_FINAL_TEMP_LOWER_THAN As Integer = 1107
        Private Const STR_COMBUSTION_AIR_FINAL_TEMP_INVALID As Integer = 1108
        Private Const STR_COMBUSTION_AIR_RELATIVE_HUMIDITY_OUT_OF_RANGE As Integer = 1109
        Private Const STR_COMBUSTION_AIR_RELATIVE_HUMIDITY_INVALID As Integer = 1110
        Private Const STR_COMBUSTION_AIR_INIT_TEMP_HIGHER_THAN_FINAL_TEMP As Integer = 1111
        Private Const STR_COMBUSTION_AIR_INIT_TEMP_HIGHER_THAN_ As Integer = 1145
        Private Const STR_COMBUSTION_AIR_FINAL_TEMP_HIGHER_THAN_ As Integer = 1146
        Private Const STR_TEMP_BEFORE_AIRHEATER As Integer = 1328
        Private Const STR_TEMP_BEFORE_FEEDWATER As Integer = 1329

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Default constructor
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            ' No boiler-specific state is set here; the boiler defaults live in
            ' InitializeCombustionValues rather than in field initialisers.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(ByVal Name As String)
            ' The display name is forwarded unchanged; both validation methods later remove
            ' resource text 906 from it and append NameSuffix to build the source name of each
            ' error.
            MyBase.New(Name)
        End Sub

        ''' <summary>
        ''' Protected Constructor, used for the cloning process
        ''' </summary>
        ''' <param name="value"></param>
        ''' <remarks></remarks>
        Protected Sub New(ByVal value As GalviNor.Combustion.ICombustion)
            ' Copy constructor used by Clone; all copying of combustion values is left to the base
            ' class, since this file declares no instance fields of its own.
            MyBase.New(value)

        End Sub

#End Region

#Region " Methods"

        ''' <Summary>Sets the default values for the object.</Summary>
        ''' <Remarks>
        ''' It is important to note here that if the values are instantiated in the declaration
        ''' (ex.: Private m_Pressure As Decimal = 0.0), they will be lost when the object is cloned.
        ''' This does not happen if the default values are set here.
        ''' </Remarks>
        Public Overrides Sub InitializeCombustionValues()

            ' The base defaults are applied first so the assignments below override them;
            ' reversing the order would let the base values win.
            Call MyBase.InitializeCombustionValues()

            'Flue Gas Initial Temperature (To check Boiler room)
            'Not supported by this object: Because in the boiler wizard
            'If 1st point is home by default location 5473 is not serialized on the location tree

            'Flue Gas Final Temperature
            'Not supported by this object: Because in the boiler wizard
            'If 1st point is home by default location 5473 is not serialized on the location tree

            'Combustion Air Initial Temperature
            InitialTemperature = New Temperature(25, Temperature.Unit.Celsius)

            ' Ash temperature defaults to 25 °C, inside the window ValidateAshes accepts, so a
            ' fresh object passes that check. The relative humidity set below is built against
            ' InitialTemperature, so the air temperature must be assigned before it.
            AshesTemperature = New Temperature(25, Temperature.Unit.Celsius)

            'Combustion Air Relative Humidity
            Humidity = New Humidity(50, Humidity.Unit.RelativeHumidity, InitialTemperature)


            'Combustion Air disabled
            'Not supported by this object: Because in the boiler wizard
            'If 1st point is home by default location 5473 is not serialized on the location tree

            'Combustion Air Final Temperature
            'Not supported by this object: Because in the boiler wizard
            'If 1st point is home by default location 5473 is not serialized on the location tree

            'Combustion Analysis: Analysis type isn't Loss...
            COLevelType = CombustionAirCO.COInFlueGasDry
            ' The CO level of 100 is set together with the COInFlueGasDry type chosen on the line
            ' above, so the level is read under that type.
            COLevel = 100

            'Combustion Analysis: Type is O2...
            FlueGasO2Percentage = 3.1

            'Combustion Analysis: Computation...
            ExcessAir = 17.4
            ' With the mode set to O2InFlueGasDry, ValidateEquipment range-checks
            ' FlueGasO2Percentage (default 3.1, inside 0–100) and leaves ExcessAir unchecked; the
            ' 17.4 excess-air default is only checked once the mode is switched to ExcessAir.
            ExcessAirCalculation = ExcessAirCalculation.O2InFlueGasDry

        End Sub

        ''' <summary>
        ''' Clone method
        ''' </summary>
        ''' <returns>Object</returns>
        ''' <remarks></remarks>
        Public Overrides Function Clone() As Object
            ' Returns a new BoilerCombustion rather than a base Combustion, so the copy keeps this
            ' class's overrides and its IBoilerCombustion implementation.
            Return New BoilerCombustion(Me)
        End Function

        ''' <summary>
        ''' Validates the boiler combustion equipment
        ''' </summary>
        ''' <param name="NameSuffix">Optional parameter added at the end of the 
        ''' name field when pushing the error in the stack</param>
        ''' <param name="ErrorStack">Optional input parameter used to reference
        ''' the stack to be used. If the reference is null, the function will
        ''' create a new stack itself.</param>
        ''' <returns>Returns the reference of the error stack created in the function
        ''' or passed if a reference was specified in the parameters</returns>
        ''' <remarks>
        ''' Validates the following values: 
        ''' * Flue Gas Final Temperature
        ''' * Flue Gas Final Temperature Before Combustion air Heating
        ''' * Flue Gas Final Temperature Before Water Heating
        ''' * Excess Air
        ''' * O2 Percentage
        ''' * Temperature Initiale de l'air
        ''' * Temperature Finale de l'air
        ''' * Humidite de l'air
        ''' </remarks>
        Public Function ValidateEquipment(ByVal NameSuffix As String, _
                           Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements IBoilerCombustion.ValidateEquipment

            ' A caller-supplied stack is reused, so several components can collect errors in one
            ' stack. Since it is a Stack, the last error pushed is the first one popped.
            If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)

            ' The limits and display unit are shared by every temperature block below, and each
            ' block reassigns them before use.
            Dim MinimumTemperature As AMeasure = Nothing
            Dim MaximumTemperature As AMeasure = Nothing
            Dim BoundMeasure As AMeasure.Unit = Nothing

            ' After this reset IsValid is only ever cleared, so it ends False if any check pushes
            ' an error. For electric fuels the method returns at once with IsValid True and the
            ' stack unchanged.
            Me.IsValid = True

            'Do not validate electric fuel boilers...
            If GalviNor.Combustion.Fuel.Fuels.IsFuelElectric(Me.Fuel) = True Then Return ErrorStack

            '-------------------------------------------------------------------------------
            ' *** Flue Gas Final Temperature ***
            ' Initial Flue Gas Temperature removed on 2007-09-09
            '-------------------------------------------------------------------------------

            Dim Name As String = Me.Name.Replace(ResourcesUtil.GetString(906), "")
            ' *** Combustion Air Initial and Final Temperature ***
            If UnitUtil.IsValidNumber(InitialTemperature) Then
                ' Air initial temperature must be above -50 °C and at most 800 °C. Because the
                ' lower test uses <=, exactly -50 °C is rejected while exactly 800 °C passes. A
                ' non-numeric value skips this range test and gets the invalid message instead.
                MinimumTemperature = New Temperature(-50, Temperature.Unit.Celsius)
                MaximumTemperature = New Temperature(800, Temperature.Unit.Celsius)
                If InitialTemperature > MaximumTemperature Then
                    ' The limit is reported in the unit the user entered. The entered symbol is
                    ' mapped back to a unit, with the base temperature unit as fallback, so an
                    ' entry made in Fahrenheit would show the 800 °C limit as 1472.
                    BoundMeasure = UnitUtil.SymbolToUnit(InitialTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    If BoundMeasure Is Nothing Then BoundMeasure = Temperature.Unit.BaseUnit
                    ' The message is the resource text, a space, the limit converted to the
                    ' entered unit, then the unit symbol directly after the number.
                    ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), String.Concat(ResourcesUtil.GetString(STR_COMBUSTION_AIR_INIT_TEMP_LOWER_THAN), " ", MaximumTemperature.Value(BoundMeasure), BoundMeasure.Symbol), enumSeverity.Errors, Boiler_System.enumBoiler.CombustionAirInitialTemperature, BaseEquipmentType.NONE))
                    Me.IsValid = False
                ElseIf InitialTemperature <= MinimumTemperature Then
                    BoundMeasure = UnitUtil.SymbolToUnit(InitialTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    If BoundMeasure Is Nothing Then BoundMeasure = Temperature.Unit.BaseUnit
                    ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), String.Concat(ResourcesUtil.GetString(STR_COMBUSTION_AIR_INIT_TEMP_HIGHER_THAN_), " ", MinimumTemperature.Value(BoundMeasure), BoundMeasure.Symbol), enumSeverity.Errors, Boiler_System.enumBoiler.CombustionAirInitialTemperature, BaseEquipmentType.NONE))
                    Me.IsValid = False
                End If
            Else
                ' Reached only when InitialTemperature is not a valid number; no range check is
                ' attempted then.
                ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), ResourcesUtil.GetString(STR_COMBUSTION_AIR_INIT_TEMP_INVALID), enumSeverity.Errors, Boiler_System.enumBoiler.CombustionAirInitialTemperature, BaseEquipmentType.NONE))
                Me.IsValid = False
            End If

            ' *** Flue Gas Temperature After Economizer ***
            If Me.IsUsingOtherHeatRecoveryAirPreheating = True Then

                ' Each air-preheating source is checked only when it is enabled. Its final
                ' temperature gets the same -50 to 800 °C window as the air initial temperature,
                ' but here the lower test is strict, so exactly -50 °C is accepted.
                If UnitUtil.IsValidNumber(Me.OtherHeatRecoveryAirPreheatingFinalTemperature) Then

                    MinimumTemperature = New Temperature(-50, Temperature.Unit.Celsius)
                    MaximumTemperature = New Temperature(800, Temperature.Unit.Celsius)
                    If Me.OtherHeatRecoveryAirPreheatingFinalTemperature > MaximumTemperature Then
                        BoundMeasure = UnitUtil.SymbolToUnit(Me.OtherHeatRecoveryAirPreheatingFinalTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                        If BoundMeasure Is Nothing Then BoundMeasure = Temperature.Unit.BaseUnit
                        ' Items from the preheating blocks carry the numeric field identifier 15,
                        ' and the rise check below uses 13; both values are passed through
                        ' unchanged instead of enumBoiler members.
                        ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), String.Concat(ResourcesUtil.GetString(STR_COMBUSTION_AIR_FINAL_TEMP_LOWER_THAN), " ", MaximumTemperature.Value(BoundMeasure), BoundMeasure.Symbol), enumSeverity.Errors, 15, BaseEquipmentType.NONE))
                        Me.IsValid = False
                    ElseIf Me.OtherHeatRecoveryAirPreheatingFinalTemperature < MinimumTemperature Then
                        BoundMeasure = UnitUtil.SymbolToUnit(OtherHeatRecoveryAirPreheatingFinalTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                        If BoundMeasure Is Nothing Then BoundMeasure = Temperature.Unit.BaseUnit
                        ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), String.Concat(ResourcesUtil.GetString(STR_COMBUSTION_AIR_FINAL_TEMP_HIGHER_THAN_), " ", MinimumTemperature.Value(BoundMeasure), BoundMeasure.Symbol), enumSeverity.Errors, 15, BaseEquipmentType.NONE))
                        Me.IsValid = False
                    End If

                    ' The rise check runs whether or not the range check failed, so one value can
                    ' push two items. For example, initial 40 °C and final 30 °C fails here even
                    ' though 30 °C is in range. Equal temperatures pass.
                    If Me.OtherHeatRecoveryAirPreheatingFinalTemperature < Me.OtherHeatRecoveryAirPreheatingInitialTemperature Then
                        ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), ResourcesUtil.GetString(STR_COMBUSTION_AIR_INIT_TEMP_HIGHER_THAN_FINAL_TEMP), enumSeverity.Errors, 13, BaseEquipmentType.NONE))
                        Me.IsValid = False
                    End If

                Else
                    ' An invalid final temperature skips both the range check and the rise check.
                    ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), ResourcesUtil.GetString(STR_COMBUSTION_AIR_FINAL_TEMP_INVALID), enumSeverity.Errors, 15, BaseEquipmentType.NONE))
                    Me.IsValid = False
                End If
            End If


            ' Steam preheating repeats the same validity, range and rise checks on
            ' SteamAirPreheatingFinalTemperature.
            If Me.IsUsingSteamAirPreheating = True Then
                If UnitUtil.IsValidNumber(Me.SteamAirPreheatingFinalTemperature) Then

                    MinimumTemperature = New Temperature(-50, Temperature.Unit.Celsius)
                    MaximumTemperature = New Temperature(800, Temperature.Unit.Celsius)
                    If Me.SteamAirPreheatingFinalTemperature > MaximumTemperature Then
                        BoundMeasure = UnitUtil.SymbolToUnit(Me.SteamAirPreheatingFinalTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                        If BoundMeasure Is Nothing Then BoundMeasure = Temperature.Unit.BaseUnit
                        ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), String.Concat(ResourcesUtil.GetString(STR_COMBUSTION_AIR_FINAL_TEMP_LOWER_THAN), " ", MaximumTemperature.Value(BoundMeasure), BoundMeasure.Symbol), enumSeverity.Errors, 15, BaseEquipmentType.NONE))
                        Me.IsValid = False
                    ElseIf Me.SteamAirPreheatingFinalTemperature < MinimumTemperature Then
                        BoundMeasure = UnitUtil.SymbolToUnit(Me.SteamAirPreheatingFinalTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                        If BoundMeasure Is Nothing Then BoundMeasure = Temperature.Unit.BaseUnit
                        ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), String.Concat(ResourcesUtil.GetString(STR_COMBUSTION_AIR_FINAL_TEMP_HIGHER_THAN_), " ", MinimumTemperature.Value(BoundMeasure), BoundMeasure.Symbol), enumSeverity.Errors, 15, BaseEquipmentType.NONE))
                        Me.IsValid = False
                    End If

                    ' Compared with the steam preheater's own initial temperature, not with the
                    ' combustion air InitialTemperature.
                    If Me.SteamAirPreheatingFinalTemperature < Me.SteamAirPreheatingInitialTemperature Then
                        ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), ResourcesUtil.GetString(STR_COMBUSTION_AIR_INIT_TEMP_HIGHER_THAN_FINAL_TEMP), enumSeverity.Errors, 13, BaseEquipmentType.NONE))
                        Me.IsValid = False
                    End If

                Else
                    ' Pushed only when steam preheating is enabled but its final temperature is
                    ' not a usable number.
                    ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), ResourcesUtil.GetString(STR_COMBUSTION_AIR_FINAL_TEMP_INVALID), enumSeverity.Errors, 15, BaseEquipmentType.NONE))
                    Me.IsValid = False
                End If
            End If

            ' Economizer preheating validates one of two values, chosen by the selection: the flue
            ' gas temperature when FluegasTemperature is selected, otherwise the air temperature.
            ' The value not selected is not checked at all.
            If Me.IsUsingEconomizerAirPreheating = True Then
                If Me.EconomizerAirPreheatingFinalTemperatureSelected = EconomizerAirPreheatingFinalTemperatureSelection.FluegasTemperature Then
                    If UnitUtil.IsValidNumber(Me.EconomizerAirPreheatingFluegasTemperature) Then

                        MinimumTemperature = New Temperature(-50, Temperature.Unit.Celsius)
                        MaximumTemperature = New Temperature(800, Temperature.Unit.Celsius)
                        If Me.EconomizerAirPreheatingFluegasTemperature > MaximumTemperature Then
                            BoundMeasure = UnitUtil.SymbolToUnit(Me.EconomizerAirPreheatingFluegasTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                            If BoundMeasure Is Nothing Then BoundMeasure = Temperature.Unit.BaseUnit
                            ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), String.Concat(ResourcesUtil.GetString(STR_COMBUSTION_AIR_FINAL_TEMP_LOWER_THAN), " ", MaximumTemperature.Value(BoundMeasure), BoundMeasure.Symbol), enumSeverity.Errors, 15, BaseEquipmentType.NONE))
                            Me.IsValid = False
                        ElseIf Me.EconomizerAirPreheatingFluegasTemperature < MinimumTemperature Then
                            BoundMeasure = UnitUtil.SymbolToUnit(Me.EconomizerAirPreheatingFluegasTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                            If BoundMeasure Is Nothing Then BoundMeasure = Temperature.Unit.BaseUnit
                            ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), String.Concat(ResourcesUtil.GetString(STR_COMBUSTION_AIR_FINAL_TEMP_HIGHER_THAN_), " ", MinimumTemperature.Value(BoundMeasure), BoundMeasure.Symbol), enumSeverity.Errors, 15, BaseEquipmentType.NONE))
                            Me.IsValid = False
                        End If

                        ' The selected value must not be below
                        ' EconomizerAirPreheatingInitialTemperature; equal values pass.
                        If Me.EconomizerAirPreheatingFluegasTemperature < Me.EconomizerAirPreheatingInitialTemperature Then
                            ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), ResourcesUtil.GetString(STR_COMBUSTION_AIR_INIT_TEMP_HIGHER_THAN_FINAL_TEMP), enumSeverity.Errors, 13, BaseEquipmentType.NONE))
                            Me.IsValid = False
                        End If

                    Else
                        ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), ResourcesUtil.GetString(STR_COMBUSTION_AIR_FINAL_TEMP_INVALID), enumSeverity.Errors, 15, BaseEquipmentType.NONE))
                        Me.IsValid = False
                    End If
                Else
                    ' Air-temperature selection: the same validity, range and rise checks are
                    ' applied to EconomizerAirPreheatingAirTemperature.
                    If UnitUtil.IsValidNumber(Me.EconomizerAirPreheatingAirTemperature) Then

                        MinimumTemperature = New Temperature(-50, Temperature.Unit.Celsius)
                        MaximumTemperature = New Temperature(800, Temperature.Unit.Celsius)
                        If Me.EconomizerAirPreheatingAirTemperature > MaximumTemperature Then
                            BoundMeasure = UnitUtil.SymbolToUnit(Me.EconomizerAirPreheatingAirTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                            If BoundMeasure Is Nothing Then BoundMeasure = Temperature.Unit.BaseUnit
                            ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), String.Concat(ResourcesUtil.GetString(STR_COMBUSTION_AIR_FINAL_TEMP_LOWER_THAN), " ", MaximumTemperature.Value(BoundMeasure), BoundMeasure.Symbol), enumSeverity.Errors, 15, BaseEquipmentType.NONE))
                            Me.IsValid = False
                        ElseIf Me.EconomizerAirPreheatingAirTemperature < MinimumTemperature Then
                            BoundMeasure = UnitUtil.SymbolToUnit(Me.EconomizerAirPreheatingAirTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                            If BoundMeasure Is Nothing Then BoundMeasure = Temperature.Unit.BaseUnit
                            ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), String.Concat(ResourcesUtil.GetString(STR_COMBUSTION_AIR_FINAL_TEMP_HIGHER_THAN_), " ", MinimumTemperature.Value(BoundMeasure), BoundMeasure.Symbol), enumSeverity.Errors, 15, BaseEquipmentType.NONE))
                            Me.IsValid = False
                        End If

                        If Me.EconomizerAirPreheatingAirTemperature < Me.EconomizerAirPreheatingInitialTemperature Then
                            ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), ResourcesUtil.GetString(STR_COMBUSTION_AIR_INIT_TEMP_HIGHER_THAN_FINAL_TEMP), enumSeverity.Errors, 13, BaseEquipmentType.NONE))
                            Me.IsValid = False
                        End If

                    Else
                        ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), ResourcesUtil.GetString(STR_COMBUSTION_AIR_FINAL_TEMP_INVALID), enumSeverity.Errors, 15, BaseEquipmentType.NONE))
                        Me.IsValid = False
                    End If
                End If
            End If

            '-------------------------------------------------------------------------------
            ' *** Humidite de l'air ***
            '-------------------------------------------------------------------------------
            If UnitUtil.IsValidNumber(Me.InitialTemperature) Then

                ' Humidity is checked only when InitialTemperature is a valid number, because both
                ' bounds are built at that temperature. An invalid air temperature therefore
                ' yields only the temperature error above and no humidity item.
                Dim MinHumidity As Humidity = New Humidity(0, Humidity.Unit.RelativeHumidity, Me.InitialTemperature)
                Dim MaxHumidity As Humidity = New Humidity(100, Humidity.Unit.RelativeHumidity, Me.InitialTemperature)
                ' The range is 0 to 100 % relative humidity with both ends valid. An unusable
                ' humidity value pushes the invalid message instead.
                If HumidityLibrary.IsValidHumidity(Me.Humidity) Then
                    Dim BoundUnit As AMeasure.Unit = UnitUtil.SymbolToUnit(Me.Humidity.CurrentUnitSymbol, Humidity.Unit.BaseUnit)
                    If Me.Humidity > MaxHumidity Or Me.Humidity < MinHumidity Then
                        ' Here the bounds and unit symbol are passed to GetString as arguments for
                        ' the resource text, rather than concatenated after it. The bounds are
                        ' formatted in the user's humidity unit.
                        ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), ResourcesUtil.GetString(STR_COMBUSTION_AIR_RELATIVE_HUMIDITY_OUT_OF_RANGE, UtilModule.FormatNumber(MinHumidity.Value(BoundUnit), BoundUnit.DecimalPrecisionBonus), UtilModule.FormatNumber(MaxHumidity.Value(BoundUnit), BoundUnit.DecimalPrecisionBonus), BoundUnit.Symbol), enumSeverity.Errors, 14, BaseEquipmentType.NONE))
                        Me.IsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), ResourcesUtil.GetString(STR_COMBUSTION_AIR_RELATIVE_HUMIDITY_INVALID), enumSeverity.Errors, 14, BaseEquipmentType.NONE))
                    Me.IsValid = False
                End If
            End If

            '-------------------------------------------------------------------------------
            ' *** Pourcentage d'oxygene ***
            ' Exclusively validate O2 components if O2 is the calculation driver.
            '-------------------------------------------------------------------------------
            If Me.ExcessAirCalculation <> ExcessAirCalculation.ExcessAir Then
                ' The O2 percentage is checked for every mode except ExcessAir, and the excess air
                ' value only in that mode, so exactly one of the two fields is validated per call.
                If UtilModule.IsValidNumber(Me.FlueGasO2Percentage) Then
                    Dim decMin As Decimal = 0.0
                    Dim decMax As Decimal = 100

                    If Me.FlueGasO2Percentage < decMin Or Me.FlueGasO2Percentage > decMax Then
                        ' The message joins resource text 1009, the lower bound, resource text
                        ' 994, the upper bound and a closing ")."; bounds are shown without
                        ' decimals. The test is inclusive, so 0 and 100 both pass.
                        ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), String.Concat(ResourcesUtil.GetString(STR_FLUE_GAS_TEMP_OUTSIDE_EXPECTED_RANGE), UtilModule.FormatNumber(decMin, 0), ResourcesUtil.GetString(994), UtilModule.FormatNumber(decMax, 0), ")."), enumSeverity.Errors, Boiler_System.enumBoiler.ExcessAir, BaseEquipmentType.NONE))
                        Me.IsValid = False
                    End If
                Else
                    ' Both the invalid-O2 and out-of-range items are tagged with the ExcessAir
                    ' field.
                    ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), ResourcesUtil.GetString(STR_FLUE_GAS_TEMP_INVALID), enumSeverity.Errors, Boiler_System.enumBoiler.ExcessAir, BaseEquipmentType.NONE))
                    Me.IsValid = False
                End If
            Else
                '-------------------------------------------------------------------------------
                ' *** Pourcentage d'exces d'air ***
                '-------------------------------------------------------------------------------
                If UtilModule.IsValidNumber(Me.ExcessAir) Then
                    ' Excess air uses the same inclusive 0–100 window; for example 17.4 passes and
                    ' 120 fails.
                    Dim decMin As Decimal = 0.0
                    Dim decMax As Decimal = 100
                    If Me.ExcessAir < decMin Or Me.ExcessAir > decMax Then
                        ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), ResourcesUtil.GetString(STR_EXCESS_AIR_PERCENT_0_TO_100), enumSeverity.Errors, Boiler_System.enumBoiler.ExcessAir, BaseEquipmentType.NONE))
                        Me.IsValid = False
                    End If
                Else
                    ' Pushed when the mode is ExcessAir and the excess air value is not a usable
                    ' number.
                    ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), ResourcesUtil.GetString(STR_EXCESS_AIR_INVALID), enumSeverity.Errors, Boiler_System.enumBoiler.ExcessAir, BaseEquipmentType.NONE))
                    Me.IsValid = False
                End If
            End If

            ' *** Flue Gas Temperature After Economizer ***
            If UnitUtil.IsValidNumber(Me.FlueGasFinalTemperature) Then

                ' Flue gas final temperature must be from 1 to 1500 °C inclusive. Values under 1
                ' °C get the acid-dew-point message, which carries no limit. Values over 1500 °C
                ' get a message listing both bounds in the entered unit.
                Dim FlueGasAfterEco_MinimumTemperature As New Temperature(1, Temperature.Unit.Celsius)
                Dim FlueGasAfterEco_MaximumTemperature As New Temperature(1500, Temperature.Unit.Celsius)

                If Me.FlueGasFinalTemperature > FlueGasAfterEco_MaximumTemperature Then
                    BoundMeasure = UnitUtil.SymbolToUnit(Me.FlueGasFinalTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    If BoundMeasure Is Nothing Then BoundMeasure = Temperature.Unit.BaseUnit
                    ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), String.Concat(ResourcesUtil.GetString(STR_FLUE_GAS_TEMP_AFTER_ECONOMIZER_OUTSIDE_EXPECTED_RANGE), UtilModule.FormatNumber(FlueGasAfterEco_MinimumTemperature.Value(BoundMeasure), 0), ResourcesUtil.GetString(994), UtilModule.FormatNumber(FlueGasAfterEco_MaximumTemperature.Value(BoundMeasure), 0), " ", BoundMeasure.Symbol, ")."), enumSeverity.Errors, Boiler_System.enumBoiler.FluegasFinalTemperature, BaseEquipmentType.NONE))
                    Me.IsValid = False
                ElseIf Me.FlueGasFinalTemperature < FlueGasAfterEco_MinimumTemperature Then
                    BoundMeasure = UnitUtil.SymbolToUnit(Me.FlueGasFinalTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    If BoundMeasure Is Nothing Then BoundMeasure = Temperature.Unit.BaseUnit
                    ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), ResourcesUtil.GetString(STR_FLUE_GAS_TEMP_AFTER_ECONOMIZER_BELOW_ACID_DEW_POINT), enumSeverity.Errors, Boiler_System.enumBoiler.FluegasFinalTemperature, BaseEquipmentType.NONE))
                    Me.IsValid = False
                End If
            Else
                ' Unlike the optional preheater values, this temperature is always required: apart
                ' from electric fuels, an invalid value always pushes an error.
                ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), ResourcesUtil.GetString(STR_FLUE_GAS_COMBUSTION_TEMP_AFTER_ECONOMIZER_INVALID), enumSeverity.Errors, Boiler_System.enumBoiler.FluegasFinalTemperature, BaseEquipmentType.NONE))
                Me.IsValid = False
            End If

            ' *** Flue Gas Temperature Be From Water Heating ***
            If UnitUtil.AreValidNumbers(Me.FlueGasTemperatureBeforeLoadPreheater, Me.FlueGasTemperatureBeforeAirHeater) Then
                ' Along the gas path, the temperature before the load preheater must not be below
                ' the one before the air heater; for example 250 °C against 280 °C fails. The
                ' check is skipped unless both values are valid numbers.
                If Me.FlueGasTemperatureBeforeLoadPreheater < Me.FlueGasTemperatureBeforeAirHeater Then
                    ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), ResourcesUtil.GetString(STR_TEMP_BEFORE_AIRHEATER), enumSeverity.Errors, Boiler_System.enumBoiler.TemperatureBeforeAirHeater, BaseEquipmentType.NONE))
                    Me.IsValid = False
                End If
            End If

            ' *** Flue Gas Temperature Before Combustion Air Heating ***
            If UnitUtil.AreValidNumbers(Me.FlueGasTemperatureBeforeAirHeater, Me.FlueGasFinalTemperature) Then
                ' The temperature before the air heater must be at least the final flue gas
                ' temperature. With 300, 250 and 180 °C in path order both comparisons pass, while
                ' 170 °C before the air heater against a 180 °C final fails here.
                If Me.FlueGasTemperatureBeforeAirHeater < Me.FlueGasFinalTemperature Then
                    ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), ResourcesUtil.GetString(STR_TEMP_BEFORE_FEEDWATER), enumSeverity.Errors, 17, BaseEquipmentType.NONE))
                    Me.IsValid = False
                End If
            End If

            ' The same stack instance is returned whether it was passed in or created here, so a
            ' caller that supplied one may ignore the return value.
            Return ErrorStack
        End Function

        ''' <summary>
        ''' Validates only the ash temperature, with the same stack handling and electric-fuel rule
        ''' as ValidateEquipment. Items already on a shared stack stay there even though IsValid is
        ''' reset.
        ''' </summary>
        Public Function ValidateAshes(ByVal NameSuffix As String, _
                           Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements IBoilerCombustion.ValidateAshes

            If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)

            Dim MinimumTemperature As AMeasure = Nothing
            Dim MaximumTemperature As AMeasure = Nothing
            Dim BoundMeasure As AMeasure.Unit = Nothing

            Me.IsValid = True

            'Do not validate electric fuel boilers...
            If GalviNor.Combustion.Fuel.Fuels.IsFuelElectric(Me.Fuel) = True Then Return ErrorStack

            ' The error source name is built the same way as in ValidateEquipment: resource text
            ' 906 removed, NameSuffix appended.
            Dim Name As String = Me.Name.Replace(ResourcesUtil.GetString(906), "")
            ' *** Combustion Air Initial and Final Temperature ***
            If UnitUtil.IsValidNumber(AshesTemperature) Then
                ' Ash temperature must be above 0 °C and at most 1500 °C; exactly 0 °C is rejected
                ' by the <= test, and exactly 1500 °C is accepted.
                MinimumTemperature = New Temperature(0, Temperature.Unit.Celsius)
                MaximumTemperature = New Temperature(1500, Temperature.Unit.Celsius)
                If AshesTemperature > MaximumTemperature Then
                    BoundMeasure = UnitUtil.SymbolToUnit(AshesTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    If BoundMeasure Is Nothing Then BoundMeasure = Temperature.Unit.BaseUnit
                    ' These messages pass literal French text to ResourcesUtil.GetString instead
                    ' of a numeric key. The limit and unit symbol are appended after it, as in the
                    ' other blocks.
                    ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), String.Concat(ResourcesUtil.GetString("La température des cendres est trop élevé. La température maximum est"), " ", MaximumTemperature.Value(BoundMeasure), BoundMeasure.Symbol), enumSeverity.Errors, Boiler_System.enumBoiler.Ashestemperature, BaseEquipmentType.NONE))
                    Me.IsValid = False
                ElseIf AshesTemperature <= MinimumTemperature Then
                    BoundMeasure = UnitUtil.SymbolToUnit(AshesTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    If BoundMeasure Is Nothing Then BoundMeasure = Temperature.Unit.BaseUnit
                    ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), String.Concat(ResourcesUtil.GetString("La température des cendres est trop basse. La température minimum est"), " ", MinimumTemperature.Value(BoundMeasure), BoundMeasure.Symbol), enumSeverity.Errors, Boiler_System.enumBoiler.Ashestemperature, BaseEquipmentType.NONE))
                    Me.IsValid = False
                End If
            Else
                ' Reached when the ash temperature is not a usable number; no range check is made
                ' then.
                ErrorStack.Push(New ValidationItem(String.Concat(Name, NameSuffix), ResourcesUtil.GetString("La température des cendres est invalide."), enumSeverity.Errors, Boiler_System.enumBoiler.Ashestemperature, BaseEquipmentType.NONE))
                Me.IsValid = False
            End If
            ' For electric fuels the stack was already returned above, without any ash check.
            Return ErrorStack
        End Function

#End Region

#Region " Constants "

        Private Const CARBON_MONOXIDE_CALORIFIC_VALUE As Decimal = 10111 'KJ / km...
        ''' <summary>
        ''' 28.01 is the molar mass of carbon monoxide in g/mol.
        ''' </summary>
        Private Const CARBON_MONOXIDE_MOLECULAR_WEIGHT As Decimal = 28.01
        ''' <summary>
        ''' 1.01325 is standard atmospheric pressure expressed in bar.
        ''' </summary>
        Private Const PRESSION_ATMOSPHERIQUE_NORMALE As Decimal = 1.01325

#End Region

    End Class

End Namespace
