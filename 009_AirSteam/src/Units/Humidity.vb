Imports GalviNor.Units
Imports AirSteam.Units.Setting
Imports System.ComponentModel
Imports System.Math

Namespace Units

    ''' <summary>
    ''' Represent the Humidity measure
    ''' </summary>
    <Serializable(), CLSCompliant(True)>
    Public Class Humidity
        Implements INotifyPropertyChanged

#Region " "

        ''' <summary>
        ''' Raised after Value, Temperature, CurrentUnitDenotation and CurrentUnitSymbol are set. It
        ''' is raised even when a unit name or symbol matched nothing and the unit stayed the same.
        ''' </summary>
        Public Event PropertyChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.PropertyChangedEventArgs) Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged

#End Region

#Region " Constant(s) "
        ''' <summary>
        ''' "Humidity"
        ''' </summary>
        Public Const Denotation As String = "Humidity"

#End Region

#Region " Member(s) "

        ''' <summary>
        ''' Always held in the base unit (g/g dry), whatever the current unit. Decimal.MaxValue and
        ''' Decimal.MinValue mark a missing value and bypass every conversion in the Value getters
        ''' and in the constructor.
        ''' </summary>
        Private mdecValueBaseUnit As Decimal = 0
        ''' <summary>
        ''' Only chooses which unit the Value getters convert to. The stored base-unit number does
        ''' not depend on it.
        ''' </summary>
        Private mobjCurrentUnit As Unit = Unit.BaseUnit
        ''' <summary>
        ''' Only relative humidity conversions read this. Absolute units ignore it.
        ''' </summary>
        Private mobjTemperature As Temperature = New Temperature(25, Temperature.Unit.Celsius)
#End Region

#Region " Propertie(s) "

        ''' <summary>
        ''' Returns the Hummidity Base unit 
        ''' </summary>
        ''' <value>Humidity.BaseUnit</value>
        ''' <returns>Humidity.Unit</returns>
        ''' <remarks>Make Call to Unit.BaseUnit</remarks>
        Public ReadOnly Property GetBaseUnit() As Unit
            Get
                ' The shared Unit.BaseUnit, which is the same for every instance.
                Return Unit.BaseUnit
            End Get
        End Property

        ''' <summary>
        ''' The value for the Humidity convert with the CurrentUnit
        ''' </summary>
        ''' <value>Humidity's value</value>
        ''' <returns>Humidity's value</returns>
        ''' <remarks></remarks>
        Public Property Value() As Decimal
            Get
                ' Reads the value in the current unit at the stored temperature. The markers come
                ' back unchanged.
                Return Value(mobjCurrentUnit, mobjTemperature)
            End Get
            Set(ByVal Value As Decimal)
                ' The number is stored as a base-unit value, with no conversion from the current
                ' unit. With the current unit in g/kg dry, setting 0.01 reads back as 10. Setting
                ' CurrentUnitDenotation afterwards converts the stored number (see that setter).
                mdecValueBaseUnit = Value

                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Value"))
            End Set
        End Property

#Region " Indexor "
        ''' <summary>
        ''' Indexor for access to value of Humidity in selected unit
        ''' </summary>
        ''' <value></value>
        ''' <returns>The value expressed in Unit</returns>
        ''' <remarks>Use the internal temperature (or 25 °C when there is none) to convert since we did not passed one in parameter
        ''' </remarks>
        Public ReadOnly Property Value(ByVal Unit As Unit) As Decimal
            Get
                ' The markers return before any conversion. Scaling them, for example
                ' Decimal.MaxValue × 1000 for g/kg dry, would overflow Decimal and throw.
                If mdecValueBaseUnit = Decimal.MaxValue Then Return Decimal.MaxValue
                If mdecValueBaseUnit = Decimal.MinValue Then Return Decimal.MinValue

                ' In this overload, Temperature is the instance property.
                If Temperature Is Nothing Then
                    ' With no stored temperature, the conversion uses 25 °C.
                    Return Unit.FromBaseUnitTemperature(mdecValueBaseUnit, New Temperature(25, Temperature.Unit.Celsius))
                Else
                    Return Unit.FromBaseUnitTemperature(mdecValueBaseUnit, Temperature)
                End If

            End Get
        End Property


        ''' <summary>
        ''' Indexor for access to value of Humidity in selected unit
        ''' </summary>
        ''' <param name="Unit">Humidity Unit to convert to</param>
        ''' <param name="Temperature">Temperature needed to convert</param>
        ''' <value></value>
        ''' <returns>The value expressed in Unit</returns>
        ''' <remarks>Use Temperature from parameter to convert
        ''' </remarks>
        Public ReadOnly Property Value(ByVal unit As Unit, ByVal Temperature As Temperature) As Decimal

            Get
                ' The markers return before the unit is even checked.
                If mdecValueBaseUnit = Decimal.MaxValue Then Return Decimal.MaxValue
                If mdecValueBaseUnit = Decimal.MinValue Then Return Decimal.MinValue

                ' A Nothing unit yields 0 instead of throwing.
                If unit Is Nothing Then
                    Return 0
                Else
                    ' A Nothing temperature argument falls back to a new Temperature built from
                    ' the stored one.
                    If Temperature Is Nothing Then Temperature = New Temperature(Me.mobjTemperature)

                    ' Absolute units ignore the temperature. Only RelativeHumidity uses it.
                    Return unit.FromBaseUnitTemperature(mdecValueBaseUnit, Temperature)

                End If

            End Get
        End Property

        ''' <summary>
        ''' Indexor for access to value of Humidity in selected unit
        ''' </summary>
        ''' <value></value>
        ''' <returns>The value expressed in Unit, rounded to Decimales digits</returns>
        ''' <remarks>Use Temperature from parameter to convert</remarks>
        Public ReadOnly Property Value(ByVal unit As Unit, ByVal Decimales As Integer, ByVal Temperature As Temperature) As Decimal
            Get
                ' MaxValue is returned before rounding. Math.Round on Decimal rounds halves to
                ' even, so 0.125 to 2 digits gives 0.12. Decimales must be 0 to 28, or Round
                ' throws ArgumentOutOfRangeException.
                If mdecValueBaseUnit = Decimal.MaxValue Then Return Decimal.MaxValue
                Return Round(Value(unit, Temperature), Decimales)
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Changing the temperature leaves the base-unit value alone. A reading in % rel. therefore
        ''' changes, while absolute readings stay the same.
        ''' </summary>
        Public Property Temperature() As Temperature
            Get
                Return mobjTemperature
            End Get
            Set(ByVal obj As Temperature)
                ' Unless clamped, the caller's object is kept by reference. The constructor, by
                ' contrast, builds a new Temperature.
                mobjTemperature = obj
                ' Clamped to -15..70 °C: setting 80 °C stores 70 °C, and setting -20 °C stores -15
                ' °C. The constructor does not clamp.
                If Temperature.Value(Temperature.Unit.Celsius) > 70 Then mobjTemperature = New Temperature(70, Temperature.Unit.Celsius)
                If Temperature.Value(Temperature.Unit.Celsius) < -15 Then mobjTemperature = New Temperature(-15, Temperature.Unit.Celsius)
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Temperature"))
            End Set
        End Property

        ''' <summary>
        ''' Return a boolean Homethere Humidity is absolute or relative
        ''' </summary>
        ''' <value></value>
        ''' <returns>True if Humidity is Absolute, FAlse if Relative</returns>
        ''' <remarks></remarks>
        Public ReadOnly Property IsAbsolute As Boolean
            Get
                ' If Unit is nothing, return 'True'
                If mobjCurrentUnit Is Nothing Then Return True
                ' Return if Actual Unit is Absolute by calling Unit Method
                Return mobjCurrentUnit.IsAbsoluteHumidity

            End Get
        End Property

        ''' <summary>
        ''' Return absoute Humidity status in a string
        ''' </summary>
        ''' <value></value>
        ''' <returns>"Absolute humidity" or "Relative humidity"</returns>
        ''' <remarks></remarks>
        Public ReadOnly Property CurrentUnitIsAbsoluteToString As String
            Get
                ' Always the long text, "Absolute humidity" or "Relative humidity".
                Return mobjCurrentUnit.IsAbsoluteHumidityToString
            End Get
        End Property

        ''' <summary>
        ''' Accepts the long and short texts from Unit.IsAbsoluteHumidityToString, compared
        ''' case-sensitively. Any other text reaches the end of the function and returns the Boolean
        ''' default, False, the same as a relative match. A Nothing text throws
        ''' NullReferenceException.
        ''' </summary>
        Public Shared Function ParseIsAbsoluteHumidity(ByVal Value As String) As Boolean
            If Value.Equals(Unit.IsAbsoluteHumidityToString(True, True)) Or Value.Equals(Unit.IsAbsoluteHumidityToString(True, False)) Then Return True
            If Value.Equals(Unit.IsAbsoluteHumidityToString(False, True)) Or Value.Equals(Unit.IsAbsoluteHumidityToString(False, False)) Then Return False
        End Function


#Region " Current unit's "

        ''' <summary>
        ''' Get or Set Humidity's Name of current Unit
        ''' </summary>
        ''' <value>You must choose one string in Denotation Property list on Humidity.Unit class, like
        ''' "RelativeHumidity", "GramPerKilogramDry", "GramPerGramDry","KilogramPerKilogramDry","PoundsPerPoundsDry"
        ''' Else, the current unit stays unchanged
        ''' </value>
        ''' <returns>Humidity current unit's name</returns>
        Public Property CurrentUnitDenotation() As String
            Get
                Return mobjCurrentUnit.Denotation
            End Get
            Set(ByVal Value As String)
                ' Get the Name from Current Unit (HumidityUnit is 'absolute'-'relative' sensible) 
                For Each AUnit As Unit In mobjCurrentUnit.AllUnits
                    ' Matched case-insensitively, lower-cased with the current culture. A name
                    ' that matches nothing leaves both unit and value unchanged. Only units listed
                    ' in AllUnits can be chosen.
                    If AUnit.Denotation.ToLower.Equals(Value.ToLower) Then
                        ' Unlike CurrentUnitSymbol, this setter re-reads the stored number as a
                        ' value in the new unit and converts it to base unit. Setting Value = 10
                        ' and then CurrentUnitDenotation = "GramPerKilogramDry" stores 0.01 g/g,
                        ' and Value then reads 10.
                        mobjCurrentUnit = AUnit
                        ' The relative conversion needs a valid temperature. An invalid one is
                        ' replaced by 25 °C before converting, and the replacement stays stored.
                        If Not UnitUtil.IsValidNumber(mobjTemperature) Then mobjTemperature = New Temperature(25, Temperature.Unit.Celsius)
                        ' Affectation at Value(Unit As IUnit) As Decimal 
                        mdecValueBaseUnit = mobjCurrentUnit.ToBaseUnitTemperature(mdecValueBaseUnit, mobjTemperature)
                        ' The first match wins.
                        Exit For
                    End If
                Next

                ' Inform observer that value has been updated
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("CurrentUnitDenotation"))

            End Set
        End Property

        ''' <summary>
        ''' Get/Set Humidity's Symbol of current Unit
        ''' </summary>
        ''' <value>AUnit.Symbol</value>
        ''' <returns>Humidity current unit's symbol</returns>
        ''' <remarks>Make call to Humidity.AUnit.Symbol properties
        ''' If you set CurrentUnitSymbol with a not referenced symbol, the current unit stays unchanged
        ''' </remarks>
        <System.Xml.Serialization.XmlIgnore()>
        Public Property CurrentUnitSymbol() As String
            Get
                ' Left out of XML serialization, so the unit is written and read only through
                ' CurrentUnitDenotation.
                Return mobjCurrentUnit.Symbol
            End Get
            Set(ByVal Value As String)
                ' Find Symbol from All Units
                For Each AUnit As Unit In mobjCurrentUnit.AllUnits
                    ' Matched case-insensitively; the first match wins. Only the unit changes, not
                    ' the stored number, so 0.01 g/g switched to "g/kg dry" reads 10.
                    If AUnit.Symbol.ToLower.Equals(Value.ToLower) Then
                        mobjCurrentUnit = AUnit
                        Exit For
                    End If
                Next
                ' Inform observer that value has been updated
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("CurrentUnitSymbol"))
            End Set
        End Property

        ''' <summary>
        ''' Get Unit's Decimal PrecisionBonus
        ''' </summary>
        ''' <value>AUnit.DecimalPrecisionBonus</value>
        ''' <returns>Number of decimal to add</returns>
        ''' <remarks>Add a bonus to the Precision to add more decimal in String format</remarks>
        Public ReadOnly Property CurrentUnitDecimalPrecisionBonus() As Integer
            Get
                ' Extra decimals that FormatHumidity adds to its precision. They are 2 for g/kg
                ' dry and % rel., and 5 for g/g, kg/kg and lb/lb dry.
                Return mobjCurrentUnit.DecimalPrecisionBonus
            End Get
        End Property

#End Region

#End Region

#Region " Constructor(s) "

        ''' <summary>
        ''' Constructs a Humidity object representing the humidity in base unit (GramPerGramDry)
        ''' </summary>
        ''' <param name="Value">The value of humidity in base unit</param>
        ''' <remarks>Default temperature is 25 °C</remarks>
        ''' <seealso cref="Value()">Value Property</seealso>
        ''' <seealso cref="Temperature()">Temperature Property</seealso>        
        Public Sub New(ByVal Value As Decimal)
            ' Value is taken as g/g dry at 25 °C.
            Me.New(Value, Unit.BaseUnit, New Temperature(25, Temperature.Unit.Celsius))
        End Sub

        ''' <summary>
        ''' Constructs a Humidity object representing the value in base individualy parameterized
        ''' </summary>
        ''' <param name="Value">The value of humidty in BaseUnit</param>
        ''' <param name="BaseUnit">The Unit of Value</param>
        ''' <param name="Temperature">Temperature required to convert</param>
        ''' <remarks></remarks>
        ''' <seealso cref="Value()">Value</seealso>
        ''' <seealso cref="Temperature()">Temperature Property</seealso>        
        Public Sub New(ByVal Value As Decimal, ByVal BaseUnit As Unit, ByVal Temperature As Temperature)

            ' CurrentUnit take the Parameter 'BaseUnit', BaseUnit can't be nothing
            If BaseUnit Is Nothing Then
                ' A Nothing unit throws InvalidOperationException, not ArgumentNullException.
                Throw New InvalidOperationException("BaseUnit is nothing")
            Else
                mobjCurrentUnit = BaseUnit
            End If

            ' Set temperature 
            If Temperature IsNot Nothing Then
                ' A new Temperature is built from the argument. The -15..70 °C clamp of the
                ' Temperature property is not applied here.
                mobjTemperature = New Temperature(Temperature)
            Else
                mobjTemperature = New Temperature(25, Temperature.Unit.Celsius)
            End If

            ' Check the Value for 'NanNeg', 'NanPos', '0' or another value.
            ' Check 'NaN_NEG'
            If Value = Decimal.MaxValue Then
                ' Markers are stored as is, with no conversion, whatever the unit.
                mdecValueBaseUnit = Value
                Exit Sub
            End If
            ' Check 'NaN_POS'
            If Value = Decimal.MinValue Then
                mdecValueBaseUnit = Value
                Exit Sub
            End If
            ' Check '0'
            If Value = 0 Then
                ' Zero is zero in every unit, including % rel., so it needs no conversion or
                ' temperature. Other values are converted from BaseUnit, so 10 in g/kg dry becomes
                ' 0.01 g/g. A Nothing Temperature argument makes the relative unit use 25 °C.
                mdecValueBaseUnit = 0
                Exit Sub
            End If
            ' Then set 'mdecValueBaseUnit' with the 'BaseUnit' convert to 'Unit' with 'Temperature' (and conditionnal 'RelativeHumidity'),
            ' ex when BaseUnit = GramPerKilogramDry
            mdecValueBaseUnit = BaseUnit.ToBaseUnitTemperature(Value, Temperature)
        End Sub

        ''' <summary>
        ''' Constructs a copy of Humidity
        ''' </summary>
        ''' <param name="Copie">The Humidity to copy</param>
        ''' <remarks>Constructs a copy of Humidity. Use Clone() to get an object reference</remarks>
        '''<seealso cref="Clone()">Clone()</seealso>
        Public Sub New(ByVal Copie As Humidity)
            ' The chained call converts Copie.Value back to base unit; for % rel. that goes
            ' through two air-property conversions. The next line overwrites the result with the
            ' exact base value, so the copy matches. A Nothing Copie throws
            ' NullReferenceException.
            Me.New(Copie.Value, Copie.mobjCurrentUnit, Copie.mobjTemperature)
            mdecValueBaseUnit = Copie.mdecValueBaseUnit
        End Sub

        ''' <summary>
        ''' Constructs a Humidity object equal to zero
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            ' Zero in g/g dry at 25 °C.
            Me.New(0)
        End Sub

#End Region

#Region " Public Method(s) "

        ''' <summary>
        ''' Return a new copy of Humidity with Same Unit and/or Temperature that this instance
        ''' </summary>
        ''' <returns>An Humidity with same Unit/Temperature)</returns>
        ''' <remarks></remarks>
        Public Function Clone() As Object
            ' Returns Object, so callers need CType to Humidity.
            Return New Humidity(Me)
        End Function

#End Region

#Region " Operator(s) "

        ''' <summary>
        ''' return True if Humidity are equal
        ''' </summary>
        ''' <param name="m1">Humidity #1</param>
        ''' <param name="m2">Humidity #2</param>
        ''' <returns>True if both are nothing or their base unit values are equal</returns>
        ''' <remarks></remarks>
        Public Shared Operator =(ByVal m1 As Humidity, ByVal m2 As Humidity) As Boolean

            ' Compares base-unit values only; unit and temperature are ignored. Two Nothing
            ' operands are equal, and one Nothing operand is not equal to a value.
            If m1 Is Nothing And m2 Is Nothing Then Return True
            If m1 IsNot Nothing And m2 IsNot Nothing Then Return m1.mdecValueBaseUnit = m2.mdecValueBaseUnit

            Return False

        End Operator

        ''' <summary>
        ''' Stricter than the = operator: the unit symbol and temperature must match too. 0.01 g/g
        ''' held in g/g dry and the same value held in g/kg dry are = but not Equals.
        ''' </summary>
        Public Overloads Function Equals(ByVal other As Humidity) As Boolean
            ' check for null
            If other Is Nothing Then Return False

            ' default equality tests
            If Not CurrentUnitSymbol.Equals(other.CurrentUnitSymbol) Then Return False
            If Not Me.mdecValueBaseUnit.Equals(other.mdecValueBaseUnit) Then Return False
            If Not Me.mobjTemperature.Equals(other.mobjTemperature) Then Return False

            ' all tests succeeded
            Return True
        End Function

        ''' <summary>
        ''' return True if Humidity are equal
        ''' </summary>
        ''' <param name="obj">Humidity Object to equal</param>
        ''' <returns>True if obj is an equal Humidity or a Decimal equal to the base unit value</returns>
        ''' <remarks></remarks>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            ' A Decimal argument is compared with the base-unit value, not with the reading in the
            ' current unit.
            If TypeOf obj Is Humidity Then Return Equals(CType(obj, Humidity))
            If TypeOf obj Is Decimal Then Return Me.mdecValueBaseUnit.Equals(CType(obj, Decimal))
            Return False
        End Function

        ''' <summary>
        ''' return true if  Are different
        ''' </summary>
        ''' <param name="m1">Humidity #1</param>
        ''' <param name="m2">Humidity #2</param>
        ''' <returns>Object</returns>
        ''' <remarks>Employ the = operator</remarks>
        ''' <seealso cref="Operator =">Operator =</seealso>
        Public Shared Operator <>(ByVal m1 As Humidity, ByVal m2 As Humidity) As Boolean
            ' Shares the = operator's rule, so unit and temperature are ignored here too.
            Return Not (m1 = m2)
        End Operator

#Region " Borne "

        ''' <summary>
        ''' Return true if Humidity #1 is less than Humidity #2
        ''' </summary>
        ''' <param name="m1">Humidity #1</param>
        ''' <param name="m2">Humidity #2</param>
        ''' <returns>True if Humidity #1 is less than Humidity #2</returns>
        ''' <remarks></remarks>
        Public Shared Operator <(ByVal m1 As Humidity, ByVal m2 As Humidity) As Boolean
            ' Compares base-unit values, so units and temperatures do not matter. A Nothing
            ' operand throws NullReferenceException. The MaxValue marker sorts above every value,
            ' and MinValue sorts below every value.
            Return m1.mdecValueBaseUnit < m2.mdecValueBaseUnit
        End Operator

        ''' <summary>
        ''' Return true if Humidity #1 is less than or equal to Humidity #2
        ''' </summary>
        ''' <param name="m1">Humidity #1</param>
        ''' <param name="m2">Humidity #2</param>
        ''' <returns>True if Humidity #1 is less than or equal to Humidity #2</returns>
        ''' <remarks></remarks>
        Public Shared Operator <=(ByVal m1 As Humidity, ByVal m2 As Humidity) As Boolean
            Return m1.mdecValueBaseUnit <= m2.mdecValueBaseUnit
        End Operator

        ''' <summary>
        ''' Return true if Humidity #1 is greater than Humidity #2
        ''' </summary>
        ''' <param name="m1">Humidity #1</param>
        ''' <param name="m2">Humidity #2</param>
        ''' <returns>True if Humidity #1 is greater than Humidity #2</returns>
        ''' <remarks></remarks>
        Public Shared Operator >(ByVal m1 As Humidity, ByVal m2 As Humidity) As Boolean
            Return m1.mdecValueBaseUnit > m2.mdecValueBaseUnit
        End Operator

        ''' <summary>
        ''' Return true if Humidity #1 is greater than or equal to Humidity #2
        ''' </summary>
        ''' <param name="m1">Humidity #1</param>
        ''' <param name="m2">Humidity #2</param>
        ''' <returns>True if Humidity #1 is greater than or equal to Humidity #2</returns>
        ''' <remarks></remarks>
        Public Shared Operator >=(ByVal m1 As Humidity, ByVal m2 As Humidity) As Boolean
            Return m1.mdecValueBaseUnit >= m2.mdecValueBaseUnit
        End Operator

#End Region

#End Region

#Region " Override(s) "

        ''' <summary>
        ''' Built from the base-unit value only. Both Equals overloads require equal base values, so
        ''' equal objects share a hash.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Return Me.mdecValueBaseUnit.GetHashCode
        End Function

        ''' <summary>
        ''' Returns the actual value of the Humidity object including symbol and temp
        ''' </summary>
        ''' <returns>Expression value </returns>
        ''' <remarks>Calls sub-objet Unit.ToString() method</remarks>
        ''' <seealso cref="Value Property">Value Property</seealso>
        Public Overrides Function ToString() As String
            If mobjCurrentUnit Is Nothing Then
                Return mdecValueBaseUnit.ToString
            Else
                ' The reading is printed unrounded, followed by the unit text, " @" and the
                ' temperature. The MaxValue and MinValue markers print as raw Decimal digits,
                ' whereas FormatHumidity turns them into "---" and "0".
                Return Value(mobjCurrentUnit).ToString & mobjCurrentUnit.ToString & " @" & Temperature.ToString
            End If
        End Function

        ''' <summary>
        ''' Project Humidity class 
        ''' </summary>
        <System.CLSCompliant(True)>
        MustInherit Class Unit

#Region " Inherits AMeasure.Unit "
            Inherits AMeasure.Unit

            ''' <summary>
            ''' Builds a new list on each call. The denotation and symbol setters can select only
            ''' the units listed here.
            ''' </summary>
            Public Overrides ReadOnly Property AllUnits As IEnumerable(Of AUnit)
                Get
                    Return New List(Of AUnit) From {
                        GramPerGramDry,
                        GramPerKilogramDry,
                        PoundsPerPoundsDry,
                        RelativeHumidity,
                        KilogramPerKilogramDry
                    }
                End Get
            End Property

            ''' <summary>
            ''' Get the grouping Index to use specific units list
            ''' </summary>
            ''' <param name="Index">Grouping Index</param>
            ''' <returns>IEnumerable of All Unit</returns>
            ''' <remarks>
            ''' Index = 0 then all units   
            ''' Index = 1 then RelativeHumidity
            ''' Index = 2 then Absolute Humidity list
            ''' </remarks>
            Default Public Overrides ReadOnly Property Grouping(Index As Integer) As IEnumerable(Of AUnit)
                Get
                    ' Index 1 (RelativeHumidityGrouping) gives only % rel., and 2
                    ' (AbsoluteHumidityGrouping) gives the absolute units. Any other index,
                    ' including 0 and negatives, gives all units.
                    Select Case Index
                        Case 1 : Return New List(Of AUnit) From {RelativeHumidity}
                        Case 2 : Return New List(Of AUnit) From {
                                GramPerGramDry,
                                GramPerKilogramDry,
                                PoundsPerPoundsDry
                            }
                        Case Else : Return AllUnits
                    End Select
                End Get
            End Property

            ''' <summary>
            ''' Default Unit when  Units list is selected
            ''' </summary>
            ''' <remarks></remarks>
            Public Const DEFAULT_UNITS_LIST_INDEX As Integer = 1

#End Region

#Region " Constants "

            Public Const RelativeHumidityGrouping As Integer = 1
            Public Const AbsoluteHumidityGrouping As Integer = 2

            Private Const STR_DRY As String = "dry"
            Private Const STR_REL As String = "% rel."
            Private Const SMALL_DECIMAL As Integer = 2
            Private Const LARGE_DECIMAL As Integer = 5

            ''' <summary>
            ''' The flag passed here, not the subclass, sets IsAbsoluteHumidity. RelativeHumidity is
            ''' the only unit built with False, and FeedHumidityToCombobox and IsAbsolute rely on
            ''' that flag.
            ''' </summary>
            Public Shared RelativeHumidity As Unit = New mRelativeHumidity(False)
            Public Shared GramPerKilogramDry As Unit = New mGramPerKilogramDry(True)
            ''' <summary>
            ''' Shared fields initialise in text order. BaseUnit below reads this field, so this
            ''' declaration must stay above BaseUnit, or BaseUnit would be Nothing.
            ''' </summary>
            Public Shared GramPerGramDry As Unit = New mGramPerGramDry(True)
            Public Shared KilogramPerKilogramDry As Unit = New mKilogramPerKilogramDry(True)
            Public Shared PoundsPerPoundsDry As Unit = New mPoundsPerPoundsDry(True)

            ' Assume Absolute Humidity as defaut
            Public Shared BaseUnit As Unit = GramPerGramDry

            Private Const GRAINS_PER_POUND_TO_GRAM_PER_GRAM As Decimal = 7000
            ''' <summary>
            ''' Scales the fraction used by the air-property calls to a percentage, so 0.2 becomes
            ''' 20 % rel.
            ''' </summary>
            Private Const PERCENTAGE_TO_GRAM_PER_GRAM As Decimal = 100

            ''' <summary>
            ''' One instance is shared by every relative conversion of every Humidity.
            ''' </summary>
            Private Shared AirProp As AirProperties = New AirProperties()

#End Region

            Private mboolAbsoluteHumidity As Boolean

            ' Must create from the Child like ''' Public Shared GramPerKilogramDry As Unit = New mGramPerKilogramDry
            Private Sub New(ByVal Symbol As String, ByVal Denotation As String, ByVal IsAbsoluteHumidity As Boolean, Optional ByVal DecimalPrecisionBonus As Integer = 0)
                ' Private, so only the types nested in Unit can call it and derive from Unit.
                MyBase.New(Symbol, Denotation)
                mboolAbsoluteHumidity = IsAbsoluteHumidity
                mintDecimalPrecisionBonus = DecimalPrecisionBonus
            End Sub

            Public ReadOnly Property IsAbsoluteHumidity As Boolean
                Get
                    Return mboolAbsoluteHumidity
                End Get
            End Property

            ''' <summary>
            ''' Get unit status Absolute/Relative
            ''' </summary>
            ''' <returns>"Absolute humidity" or "Relative humidity"</returns>
            ''' <remarks>Call shared method IsAbsoluteHumidityToString sending the relative 'IsAbsoluteHumidity'</remarks>
            Public Function IsAbsoluteHumidityToString() As String
                Return IsAbsoluteHumidityToString(mboolAbsoluteHumidity)
            End Function

            ''' <summary>
            ''' Return the string status Absolte/relative for a boolean 'Value'
            ''' </summary>
            ''' <param name="Value">True/False</param>
            ''' <param name="LongStringAnswer">Define if return Long String answer</param>
            ''' <returns>"Absolute humidity" or "Relative humidity" when 'LongStringAnswer' true, or 'Abs and Rel" when 'LongStringAnswer' is false</returns>
            ''' <remarks>Call shared method IsAbsoluteHumidityToString sending the relative 'IsAbsoluteHumidity'</remarks>
            Public Shared Function IsAbsoluteHumidityToString(ByVal Value As Boolean, Optional ByVal LongStringAnswer As Boolean = True) As String
                ' short answer
                If Not LongStringAnswer Then
                    ' Changing these texts changes what both ParseIsAbsoluteHumidity functions
                    ' accept. It also changes what FeedIsAbsoluteHumidityCombobox shows and
                    ' selects.
                    Return If(Value, "Abs", "Rel")
                End If
                ' long answer string
                Return If(Value, "Absolute humidity", "Relative humidity")
            End Function
            ''' <summary>
            ''' From Humidity string definition return '1' for Absolute/'0' for Relative
            ''' </summary>
            ''' <returns>
            ''' '1' for Absolute
            ''' '0' for Relative
            ''' Decimal.MaxValue if none
            ''' </returns>
            Public Shared Function ParseIsAbsoluteHumidity(ByVal Value As String) As Decimal
                ' Compared case-sensitively, in long or short form. No match gives
                ' Decimal.MaxValue, the same marker Humidity uses for a missing value.
                If Value.Equals(IsAbsoluteHumidityToString(True, False)) Or Value.Equals(IsAbsoluteHumidityToString(True)) Then Return 1
                If Value.Equals(IsAbsoluteHumidityToString(False, False)) Or Value.Equals(IsAbsoluteHumidityToString(False)) Then Return 0
                Return Decimal.MaxValue
            End Function

#Region " Nested type(s)  "

            ''' <summary>
            ''' Project Implementation RelativeHumidity Class
            ''' </summary>
            ''' <remarks>This class contains the relation between BaseUnit and RelativeHumidity</remarks>
            Protected Class mRelativeHumidity
                Inherits Unit

#Region " Constructor(s) (1) "

                ''' <summary>
                ''' False marks this unit as relative. It gets 2 extra decimals in FormatHumidity.
                ''' </summary>
                Public Sub New(ByVal IsAbsolutehumidity As Boolean)
                    ' Code symbol, Denotation, ...significative denotation, number of decimal to add in ToString()
                    MyBase.New("% rel.", "RelativeHumidity", IsAbsolutehumidity, 2)
                End Sub

#End Region

                ''' <summary>
                ''' Convert from 'Base unit value' to 'RelativeHumidity value' 
                ''' </summary>
                ''' <param name="Value">BaseUnit value to convert</param>
                ''' <returns>RelativeHumidity value</returns>
                ''' <remarks></remarks>
                ''' <comments>(not needed in this case due to the particularity of the relative humidity the temperature is taken to 25 °C)</comments>
                Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                    ' Passing Nothing makes the temperature conversion use 25 °C.
                    Return FromBaseUnitTemperature(Value, Nothing)
                End Function

                ''' <summary>
                ''' Convert from 'RelativeHumidity value' to 'Base unit value'
                ''' </summary>
                ''' <param name="Value">Humidity's value (RelativeHumidity)</param>
                ''' <returns>Humidity expressed in Base unit (BaseUnit)</returns>
                ''' <remarks></remarks>
                ''' <comments>(not needed in this case due to the particularity of the relative humidity the temperature is taken to 25 °C)</comments>
                Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                    Return ToBaseUnitTemperature(Value, Nothing)
                End Function

                ''' <summary>
                ''' Convert from 'Humidity value Temperature' to 'RelativeHumidity value' 
                ''' </summary>
                ''' <param name="Value">Humidity value</param>
                ''' <param name="Temperature">The Temperature to convert</param>
                ''' <returns>RelativeHumidity value</returns>
                ''' <remarks></remarks>
                Public Overrides Function FromBaseUnitTemperature(ByVal Value As Decimal, ByVal Temperature As Temperature) As Decimal

                    ' Zero returns before the air-property call and before any temperature check.
                    If Value.Equals(0) Then
                        Return 0
                    Else

                        ' A Nothing or invalid temperature becomes 25 °C. Only the local reference
                        ' changes; the caller's object is not reassigned.
                        If Temperature Is Nothing OrElse Not UnitUtil.IsValidNumber(Temperature) Then
                            Temperature = New Temperature(25, Temperature.Unit.Celsius)
                        End If

                        ' The temperature is passed in °C and the value in g/g dry, and the result
                        ' is a fraction.
                        Dim relHumidity As Decimal = AirProp.ConvertToRelativeHumidity(CDec(Temperature.Value(Temperature.Unit.Celsius)), Value)

                        ' If the result is not a valid number, the base value itself is returned,
                        ' unscaled and still in g/g.
                        If Utils.IsValidNumber(relHumidity) Then
                            ' when convert to relative humidity we convert it to actual percentage (they are expressed in decimal for consistency and to be used as is in computation)
                            ' like: 20 % rel. would read 0.2
                            Value = relHumidity * PERCENTAGE_TO_GRAM_PER_GRAM

                        End If

                        Return Value
                    End If

                End Function

                ''' <summary>
                ''' Convert from 'RelativeHumidity value Temperature' to 'Base unit (BaseUnit) value'
                ''' </summary>
                ''' <param name="Value">Humidity's value (RelativeHumidity)</param>
                ''' <param name="Temperature">Temperature to use to make the convert</param>
                ''' <returns>Humidity expressed in Base units (BaseUnit)</returns>
                ''' <remarks></remarks>
                Public Overrides Function ToBaseUnitTemperature(ByVal Value As Decimal, ByVal Temperature As Temperature) As Decimal

                    ' Zero % rel. maps to zero g/g without needing a temperature.
                    If Value.Equals(0) Then
                        Return 0
                    Else

                        If Temperature Is Nothing OrElse Not UnitUtil.IsValidNumber(Temperature) Then
                            Temperature = New Temperature(25, Temperature.Unit.Celsius)
                        End If

                        ' Converted from percent to fraction before the call, so 20 % rel. passes
                        ' 0.2, at the temperature in °C.
                        Value = AirProp.ConvertToAbsoluteHumidity(CDec(Temperature.Value(Temperature.Unit.Celsius)), Value / PERCENTAGE_TO_GRAM_PER_GRAM)

                        Return Value
                    End If

                End Function

            End Class

            ''' <summary>
            ''' Project Implementation GramPerKilogramDry Class
            ''' </summary>
            ''' <remarks>This class contains the relation between BaseUnit and GramPerKilogramDry</remarks>
            Protected Class mGramPerKilogramDry : Inherits Unit

#Region " Constructor(s) (2) "

                ''' <summary>
                ''' 
                ''' </summary>
                ''' <param name="IsAbsoluteHumidity">Absolute Humidity is True, </param>
                ''' <remarks></remarks>
                Public Sub New(ByVal IsAbsoluteHumidity As Boolean)
                    ' Code Symbol, Denotation, ...Significant Denotation, to add decimal in ToString()
                    MyBase.New("g/kg dry", "GramPerKilogramDry", IsAbsoluteHumidity, 2)
                End Sub

#End Region

                ''' <summary>
                ''' Convert from 'Base unit value' to 'GramPerKilogramDry value'
                ''' </summary>
                ''' <param name="Value">BaseUnit value to convert</param>
                ''' <returns>GramPerKilogramDry value</returns>
                ''' <remarks></remarks>
                Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal ' VALUE * 1000 g/kg = g/g
                    ' 0.012 g/g dry gives 12 g/kg dry. Decimal.MaxValue would overflow here, so
                    ' Humidity's Value getters return the markers before calling this.
                    Return Value * 1000
                End Function

                ''' <summary>
                ''' Convert from 'GramPerKilogramDry' value to 'Base unit value'
                ''' </summary>
                ''' <param name="Value">Humidity's value (GramPerKilogramDry)</param>
                ''' <returns>Humidity expressed in Base unit (BaseUnit)</returns>
                ''' <remarks></remarks>
                Public Overrides Function ToBaseUnit(ByVal value As Decimal) As Decimal
                    ' 12 g/kg dry gives 0.012 g/g.
                    Return value / 1000
                End Function

                ''' <summary>
                ''' Convert from 'Humidity (BaseUnit) value Temperature' to 'GramPerKilogramDry value'
                ''' </summary>
                ''' <param name="Value">Humidity value</param>
                ''' <param name="Temperature">Temperature or nothing to use the default</param>
                ''' <returns>GramPerKilogramDry value</returns>
                ''' <remarks></remarks>
                Public Overrides Function FromBaseUnitTemperature(Value As Decimal, Temperature As Temperature) As Decimal
                    ' The temperature is ignored, since absolute units do not depend on it.
                    Return FromBaseUnit(Value)
                End Function

                ''' <summary>
                ''' Convert from 'GramPerKilogramDry value Temperature' to 'Base unit (BaseUnit) value'
                ''' </summary>
                ''' <param name="Value">Humidity's value (GramPerKilogramDry)</param>
                ''' <param name="Temperature">Temperature to use or nothing to use the default</param>
                ''' <returns>Humidity expressed in Base units (BaseUnit)</returns>
                ''' <remarks></remarks>
                Public Overrides Function ToBaseUnitTemperature(Value As Decimal, Temperature As Temperature) As Decimal
                    Return ToBaseUnit(Value)
                End Function
            End Class
#End Region


#Region " Nested type(s) KilogramPerKilogramDry class "

            ''' <summary>
            ''' Project Implementation KilogramPerKilogramDry Class
            ''' </summary>
            ''' <remarks>This class contains the relation between BaseUnit and KilogramPerKilogramDry</remarks>
            Protected Class mKilogramPerKilogramDry : Inherits Unit

                ''' <summary>
                ''' A mass ratio, so it has the same number as g/g; it gets 5 extra decimals.
                ''' </summary>
                Public Sub New(ByVal IsAbsoluteHumidity As Boolean)
                    ' Code Symbol, Denotation, ...Significant Denotation, to add decimal in ToString()
                    MyBase.New("kg/kg dry", "KilogramPerKilogramDry", IsAbsoluteHumidity, 5)
                End Sub


                ''' <summary>
                ''' Convert from 'Base unit value' to 'KilogramPerKilogramDry value'
                ''' </summary>
                ''' <param name="value">BaseUnit value to convert</param>
                ''' <returns>KilogramPerKilogramDry value</returns>
                ''' <remarks></remarks>
                Public Overrides Function FromBaseUnit(ByVal value As Decimal) As Decimal
                    ' Identity, since kg/kg equals g/g numerically.
                    Return value
                End Function

                ''' <summary>
                ''' Convert from 'KilogramPerKilogramDry' value to 'Base unit value'
                ''' </summary>
                ''' <param name="value">Humidity's value (KilogramPerKilogramDry)</param>
                ''' <returns>Humidity expressed in Base unit (BaseUnit)</returns>
                ''' <remarks></remarks>
                Public Overrides Function ToBaseUnit(ByVal value As Decimal) As Decimal
                    Return value
                End Function

                ''' <summary>
                ''' Convert from 'Humidity (BaseUnit) value Temperature' to 'KilogramPerKilogramDry value'
                ''' </summary>
                ''' <param name="value">Humidity value</param>
                ''' <param name="Temperature">Temperature or nothing to use the default</param>
                ''' <returns>KilogramPerKilogramDry value</returns>
                ''' <remarks></remarks>
                Public Overrides Function FromBaseUnitTemperature(value As Decimal, Temperature As Temperature) As Decimal
                    Return FromBaseUnit(value)
                End Function

                Public Overrides Function ToBaseUnitTemperature(value As Decimal, Temperature As Temperature) As Decimal
                    Return ToBaseUnit(value)
                End Function
            End Class
#End Region


#Region " Nested type(s)  GramPerGramDry class "

            ''' <summary>
            ''' Project Implementation GramPerGramDry Class
            ''' </summary>
            ''' <remarks>This class contains the relation between BaseUnit and GramPerGramDry</remarks>
            Protected Class mGramPerGramDry : Inherits Unit

                Public Sub New(ByVal IsAbsoluteHumidity As Boolean)
                    ' Code Symbol, Denotation, ...Significant Denotation, to add decimal in ToString()
                    MyBase.New("g/g dry", "GramPerGramDry", IsAbsoluteHumidity, 5)
                End Sub

                ''' <summary>
                ''' Convert from 'Base unit value' to 'GramPerGramDry value' 
                ''' </summary>
                ''' <param name="Value">BaseUnit value to convert</param>
                ''' <returns>GramPerGramDry value</returns>
                ''' <remarks></remarks>
                Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                    Return Value
                End Function

                ''' <summary>
                ''' Convert from 'GramPerGramDry' value to 'Base unit value'
                ''' </summary>
                ''' <param name="Value">Humidity's value (GramPerGramDry)</param>
                ''' <returns>Humidity expressed in Base unit (BaseUnit)</returns>
                ''' <remarks></remarks>
                Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                    Return Value
                End Function

                ''' <summary>
                ''' Convert from 'Humidty value Temperature' to 'GramPerGramDry value' 
                ''' </summary>
                ''' <param name="Value">Humidity's value</param>
                ''' <param name="Temperature">The Temperature or nothing to take the default value(25 °C)</param>
                ''' <returns>GramPerGramDry value</returns>
                ''' <remarks></remarks>
                Public Overrides Function FromBaseUnitTemperature(Value As Decimal, Temperature As Temperature) As Decimal
                    Return FromBaseUnit(Value)
                End Function

                ''' <summary>
                ''' Convert from 'GramPerGramDry value Temperature' to 'Base unit (BaseUnit) value'
                ''' </summary>
                ''' <param name="Value">Humidity's value (GramPerGramDry)</param>
                ''' <param name="Temperature">Temperature to use to make the convert or nothing to take the default value(25 °C)</param>
                ''' <returns>Humidity expressed in Base units (BaseUnit)</returns>
                ''' <remarks></remarks>
                Public Overrides Function ToBaseUnitTemperature(Value As Decimal, Temperature As Temperature) As Decimal
                    Return ToBaseUnit(Value)
                End Function


            End Class
#End Region


#Region " Nested type(s) PoundsPerPoundsDry class  "

            ''' <summary>
            ''' Project Implementation PoundsPerPoundsDry Class
            ''' </summary>
            ''' <remarks>This class contains the relation between BaseUnit and PoundsPerPoundsDry</remarks>
            Protected Class mPoundsPerPoundsDry : Inherits Unit

                ''' <summary>
                ''' lb/lb is a mass ratio with the same number as g/g, so both conversions are the
                ''' identity.
                ''' </summary>
                Public Sub New(ByVal IsAbsoluteHumidity As Boolean)
                    ' Code Symbol, Denotation, ...Significant Denotation, to add decimal in ToString()
                    MyBase.New("lb/lb dry", "PoundsPerPoundsDry", IsAbsoluteHumidity, 5)
                End Sub

                ''' <summary>
                ''' Convert from 'Base unit value' to 'PoundsPerPoundsDry value' 
                ''' </summary>
                ''' <param name="Value">BaseUnit value to convert</param>
                ''' <returns>PoundsPerPoundsDry value</returns>
                ''' <remarks></remarks>
                Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                    Return Value
                End Function

                ''' <summary>
                ''' Convert from 'PoundsPerPoundsDry' value to 'Base unit value'
                ''' </summary>
                ''' <param name="Value">Humidity's value (PoundsPerPoundsDry)</param>
                ''' <returns>Humidity expressed in Base unit (BaseUnit)</returns>
                ''' <remarks></remarks>
                Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                    Return Value
                End Function

                ''' <summary>
                ''' Convert from 'Humidty value Temperature' to 'PoundsPerPoundsDry value' 
                ''' </summary>
                ''' <param name="Value">Humidity's value</param>
                ''' <param name="Temperature">The temperature or nothing to take the default value(25 °C)</param>
                ''' <returns>PoundsPerPoundsDry value</returns>
                ''' <remarks></remarks>
                Public Overrides Function FromBaseUnitTemperature(Value As Decimal, Temperature As Temperature) As Decimal
                    Return FromBaseUnit(Value)
                End Function

                ''' <summary>
                ''' Convert from 'PoundsPerPoundsDry value Temperature' to 'Base unit (BaseUnit) value'
                ''' </summary>
                ''' <param name="Value">Humidity's value (PoundsPerPoundsDry)</param>
                ''' <param name="Temperature">Temperature to use to make the convert or nothing to take the default value(25 °C)</param>
                ''' <returns>Humidity expressed in Base units (BaseUnit)</returns>
                ''' <remarks></remarks>
                Public Overrides Function ToBaseUnitTemperature(Value As Decimal, Temperature As Temperature) As Decimal
                    Return ToBaseUnit(Value)
                End Function

            End Class
#End Region


#Region " Methods "

            ' Conversions that need a temperature, implemented by each Unit
            Public MustOverride Function FromBaseUnitTemperature(ByVal Value As Decimal, ByVal Temperature As Temperature) As Decimal
            ''' <summary>
            ''' Each absolute unit ignores the temperature. Only RelativeHumidity reads it, and it
            ''' substitutes 25 °C for Nothing.
            ''' </summary>
            Public MustOverride Function ToBaseUnitTemperature(ByVal Value As Decimal, ByVal Temperature As Temperature) As Decimal


#End Region

        End Class

#End Region

    End Class

End Namespace
