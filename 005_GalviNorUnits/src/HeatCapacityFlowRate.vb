''' <summary>
''' HEAT CAPACITY FLOW RATE - Heat capacity flow rate
''' </summary>
''' <remarks></remarks>
Public Class HeatCapacityFlowRate
    Inherits AMeasure

    Public Const Denotation As String = "Heat capacity flow rate"

    ''' <summary>
    ''' Gets the value of the current instance (expressed in its current unit)
    ''' </summary>
    ''' <value></value>
    ''' <returns>A Decimal value</returns>
    ''' <remarks></remarks>
    Public Property Value() As Decimal
        Get
            Return Me(mobjCurrentUnit)
        End Get
        Set(ByVal value As Decimal)
            ' The number is read in the current unit and converted to the base field; invalid
            ' markers are stored as is.
            If UnitUtil.IsValidNumber(value) Then mdecValueBaseUnit = mobjCurrentUnit.ToBaseUnit(value) Else mdecValueBaseUnit = value
        End Set
    End Property

    ''' <summary>
    ''' Gets the value of the current instance expressed in the provided measure's unit
    ''' </summary>
    ''' <param name="unit">The unit in which the value of the current instance will be expressed</param>
    ''' <value></value>
    ''' <returns>A Decimal value representing the value of the current instance expressed in the provided unit</returns>
    ''' <remarks>If the provided unit is Nothing then it will return the current instance's value expressed in its current unit</remarks>
    Public ReadOnly Property Value(ByVal unit As AUnit) As Decimal 'Get only, set only accepts instances of same type
        Get
            ' Both markers are returned before any factor is applied, so scaling never turns them
            ' into ordinary numbers.
            If mdecValueBaseUnit = NOT_VALID_NUMBER Then Return NOT_VALID_NUMBER
            If mdecValueBaseUnit = NOT_VALID_NUMBER_NEGATIVE Then Return NOT_VALID_NUMBER_NEGATIVE 'Preserve neg and pos infinity values - Consequences in the rule "Forget most values" 
            ' A Nothing unit yields the value in the current unit. A unit of another measure
            ' falls back to kJ/(h·°C), which returns the stored base value.
            If unit Is Nothing Then Return mobjCurrentUnit.FromBaseUnit(mdecValueBaseUnit) Else If Not TypeOf (unit) Is HeatCapacityFlowRate.Unit Then Return HeatCapacityFlowRate.Unit.KiloJoulePerCelsiusHour.FromBaseUnit(mdecValueBaseUnit)
            Return unit.FromBaseUnit(mdecValueBaseUnit)
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the symbol of the current (unit used for expressed the mValue field) unit 
    ''' </summary>
    ''' <value>A string representing one of the HeatCapacityFlowRate.Unit denotations </value>
    ''' <returns>A string</returns>
    ''' <remarks>
    ''' If the provided string matches no unit denotation then the unit doesn't change
    ''' </remarks>
    Public Property CurrentUnitDenotation() As String
        Get
            Return Me.mobjCurrentUnit.Denotation
        End Get
        Set(ByVal value As String)
            ' Only the six units in AllUnits are matched, so the two cal units can never be chosen
            ' by denotation. A Nothing value throws on ToLower, and a string matching no unit
            ' leaves both unit and value unchanged.
            Dim lobjAllUnit As List(Of AUnit) = Unit.BaseUnit.AllUnits
            For Each resUnit As AUnit In lobjAllUnit
                If value.ToLower.Equals(resUnit.Denotation.ToLower) Then
                    mobjCurrentUnit = resUnit
                    ' For an invalid value only the unit changes; the marker is kept as is.
                    If Not UnitUtil.IsValidNumber(mdecValueBaseUnit) Then Exit For
                    If mboolCompatibilityMode Then
                        If Not UnitUtil.IsValidNumber(mdecValueBaseUnit) Then Exit For
                        ' The stored number is read as a value in the newly chosen unit and
                        ' converted to base. For example, 2 becomes 7.2 when the unit is set to
                        ' WattPerCelsius.
                        mdecValueBaseUnit = resUnit.ToBaseUnit(mdecValueBaseUnit)
                    Else
                        If Not UnitUtil.IsValidNumber(mdecValueBaseUnit) Then Exit For
                        ' Outside compatibility mode the converted base value is rounded to 5
                        ' decimals, so 1.234567 becomes 1.23457.
                        mdecValueBaseUnit = Math.Round(resUnit.ToBaseUnit(mdecValueBaseUnit), 5)
                    End If
                    Exit For
                End If
            Next
        End Set
    End Property

    ''' <summary>
    ''' Creates a new instance of the specified value expressed in the provided unit
    ''' </summary>
    ''' <param name="Value">The numeric value of the new instance</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Value As Decimal)
        Me.New(Value, HeatCapacityFlowRate.Unit.KiloJoulePerCelsiusHour)
    End Sub

    ''' <summary>
    ''' Creates a new instance of the specified value expressed in the provided unit
    ''' </summary>
    ''' <param name="Value">The numeric value of the new instance</param>
    ''' <param name="Unit">The unit used to express the provided value</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Value As Decimal, ByVal Unit As HeatCapacityFlowRate.Unit)
        MyBase.New(Value, Unit)
    End Sub

    ''' <summary>
    ''' Creates a copy of the provided HeatCapacityFlowRate instance
    ''' </summary>
    ''' <param name="Copie">The HeatCapacityFlowRate instance to be copied</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Copie As HeatCapacityFlowRate)
        ' Value already returns the number in the current unit, so pairing it with that unit
        ' reproduces the same base value.
        Me.New(Copie.Value, Copie.mobjCurrentUnit)
    End Sub

    ''' <summary>
    ''' Creates a new instance with a value equal to 0
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        Me.New(0, HeatCapacityFlowRate.Unit.KiloJoulePerCelsiusHour)
    End Sub

    ''' <summary>
    ''' Returns the current instance with the values provided by the HeatCapacityFlowRate arguments added to its own value
    ''' </summary>
    ''' <param name="Values">n specified number of HeatCapacityFlowRate objects to be added to the current instance</param>
    ''' <returns>Returns the HeatCapacityFlowRate result of the addition (expressed in the current instance unit) </returns>
    ''' <remarks>
    ''' If any of the HeatCapacityFlowRate instances used in the addition has an undefined value (not valid number) then the result
    ''' of the addition will also be an undefined value. </remarks>
    Public Function Add(ByVal ParamArray Values As HeatCapacityFlowRate()) As HeatCapacityFlowRate
        Dim lValue As Decimal = Me.Value(mobjCurrentUnit)
        ' An invalid own value, or any invalid argument, makes the whole result NOT_VALID_NUMBER.
        ' With no arguments the result is a copy in the current unit.
        If Not IsValidNumber(lValue) Then Return New HeatCapacityFlowRate(NOT_VALID_NUMBER, mobjCurrentUnit)
        For Each lMass As HeatCapacityFlowRate In Values
            If Not IsValidNumber(lMass) Then Return New HeatCapacityFlowRate(NOT_VALID_NUMBER, mobjCurrentUnit)
            ' Each argument is converted into this instance's unit before adding. For example, 1
            ' W/°C added to 3.6 kJ/(h·°C) gives 7.2 kJ/(h·°C).
            lValue += lMass(mobjCurrentUnit)
        Next
        Return New HeatCapacityFlowRate(lValue, mobjCurrentUnit)
    End Function

    ''' <summary>
    ''' Returns the current instance with the values provided by the HeatCapacityFlowRate arguments substracted to its own value
    ''' </summary>
    ''' <param name="Values">n specified number of HeatCapacityFlowRate objects to be substracted to the current instance</param>
    ''' <returns>Returns the HeatCapacityFlowRate result of the substraction (expressed in the current instance unit) </returns>
    ''' <remarks>
    ''' If any of the HeatCapacityFlowRate instances used in the substraction has an undefined value (not valid number) then the result
    ''' of the substraction will also be an undefined value. </remarks>
    Public Function Substract(ByVal ParamArray Values As HeatCapacityFlowRate()) As HeatCapacityFlowRate
        Dim lValue As Decimal = Me.Value(mobjCurrentUnit)
        If Not IsValidNumber(lValue) Then Return New HeatCapacityFlowRate(NOT_VALID_NUMBER, mobjCurrentUnit)
        For Each lMass As HeatCapacityFlowRate In Values
            If Not IsValidNumber(lMass) Then Return New HeatCapacityFlowRate(NOT_VALID_NUMBER, mobjCurrentUnit)
            lValue -= lMass(mobjCurrentUnit)
        Next
        Return New HeatCapacityFlowRate(lValue, mobjCurrentUnit)
    End Function

    Public Overrides Function Clone() As Object
        Return New HeatCapacityFlowRate(Me)
    End Function

    ''' <summary>
    ''' Returns a null instance of HeatCapacityFlowRate
    ''' </summary>
    ''' <returns>Returns a null instance of HeatCapacityFlowRate</returns>
    ''' <remarks></remarks>
    Public Shared Function Null() As HeatCapacityFlowRate
        ' The marker is stored in kJ/(h·°C), the default unit.
        Return New HeatCapacityFlowRate(NOT_VALID_NUMBER)
    End Function

    ''' <summary>
    ''' Converts a specified value from one heat capacity flow rate unit to an other heat capacity flow rate unit
    ''' </summary>
    ''' <param name="value">A decimal value expressed in the unit denoted by the From parameter</param>
    ''' <param name="From">An HeatCapacityFlowRate.Unit representing the current unit of the provided value</param>
    ''' <param name="[To]">An HeatCapacityFlowRate.Unit representing the unit of the converted value</param>
    ''' <returns>Returns the converted value as a decimal value
    ''' If any HeatCapacityFlowRate.Unit parameter is nothing then the function returns NOT_VALID_NUMBER</returns>
    ''' <remarks></remarks>
    Public Shared Function Convert(ByVal value As Decimal, ByVal From As HeatCapacityFlowRate.Unit, ByVal [To] As HeatCapacityFlowRate.Unit) As Decimal
        If From Is Nothing Or [To] Is Nothing Then Return NOT_VALID_NUMBER
        Return (New HeatCapacityFlowRate(value, From))([To])
    End Function

    Public Shared Function Convert(ByVal value As Double, ByVal From As HeatCapacityFlowRate.Unit, ByVal [To] As HeatCapacityFlowRate.Unit) As Double
        If From Is Nothing Or [To] Is Nothing Then Return NOT_VALID_NUMBER_DOUBLE
        Dim val As Decimal
        ' NaN, infinities and values beyond the Decimal range have no Decimal form, so they are
        ' mapped to the invalid marker here and mapped back to NaN below. Every other Double goes
        ' through the implicit Decimal conversion.
        If Double.IsNaN(value) OrElse Math.Abs(value) >= CDbl(Decimal.MaxValue) Then
            val = NOT_VALID_NUMBER_DECIMAL
        Else
            val = value
        End If
        Dim lCelsiusValue = New HeatCapacityFlowRate(val, From)
        If lCelsiusValue.Value = NOT_VALID_NUMBER_DECIMAL Then
            Return Double.NaN
        Else
            Return lCelsiusValue([To])
        End If
    End Function

    Public Overrides ReadOnly Property GetBaseUnit() As AMeasure.Unit
        Get
            Return HeatCapacityFlowRate.Unit.KiloJoulePerCelsiusHour
        End Get
    End Property

    ''' <summary>
    ''' Unit class for heat capacity flow rate conversion (base unit = kJ/(h·°C))
    ''' </summary>
    Public MustInherit Class Unit
        Inherits AMeasure.Unit

        Public Const DEFAULT_UNITS_LIST_INDEX As Integer = 5
        Public Shared KiloJoulePerCelsiusHour As HeatCapacityFlowRate.Unit = New mKiloJoulePerCelsiusHour
        Public Shared KiloJoulePerCelsiusSecond As HeatCapacityFlowRate.Unit = New mKiloJoulePerCelsiusSecond
        Public Shared WattPerCelsius As HeatCapacityFlowRate.Unit = New mWattPerCelsius
        Public Shared KiloWattPerCelsius As HeatCapacityFlowRate.Unit = New mKiloWattPerCelsius
        Public Shared BtuPerFarenheitHour As HeatCapacityFlowRate.Unit = New mBtuPerFarenheittHour
        Public Shared KCalPerCelsiusHour As HeatCapacityFlowRate.Unit = New mKcalPerCelsiusHour
        Public Shared CalPerCelsiusSecond As HeatCapacityFlowRate.Unit = New mCalPerSecondCelsius
        Public Shared CalPerCelsiusHour As HeatCapacityFlowRate.Unit = New mCalPerHourCelsius
        ''' <summary>
        ''' Shared fields initialize in declaration order, so BaseUnit must stay below
        ''' KiloJoulePerCelsiusHour or it would be Nothing.
        ''' </summary>
        Public Shared BaseUnit As Unit = Unit.KiloJoulePerCelsiusHour

#Region "Conversion factors"
        Private Const SECONDS_PER_HOUR = 60 * 60D
#End Region

        Private Sub New(ByVal Symbol As String, ByVal Denotation As String)
            MyBase.New(Symbol, Denotation)
        End Sub

        Public Overrides ReadOnly Property AllUnits() As IEnumerable(Of AUnit)
            Get
                ' The two cal units are left out of this list and out of every grouping.
                Return New List(Of AUnit)(New AUnit() {Unit.KiloJoulePerCelsiusHour, Unit.KiloJoulePerCelsiusSecond, Unit.WattPerCelsius, Unit.KiloWattPerCelsius, Unit.BtuPerFarenheitHour, Unit.KCalPerCelsiusHour})
            End Get
        End Property

        Default Public Overrides ReadOnly Property Grouping(ByVal Index As Integer) As IEnumerable(Of AUnit)
            Get
                ' Any positive index builds the same six units, in the same order as AllUnits.
                If Index <= 0 Then Return AllUnits
                Dim lUnits As New List(Of AUnit)
                lUnits.Add(Unit.KiloJoulePerCelsiusHour)
                lUnits.Add(Unit.KiloJoulePerCelsiusSecond)
                lUnits.Add(Unit.WattPerCelsius)
                lUnits.Add(Unit.KiloWattPerCelsius)
                lUnits.Add(Unit.BtuPerFarenheitHour)
                lUnits.Add(Unit.KCalPerCelsiusHour)
                Select Case Index
                    Case Else
                        Return lUnits
                End Select
            End Get
        End Property

        Protected Class mKiloJoulePerCelsiusSecond
            Inherits Unit
            Public Sub New()
                MyBase.New("kJ/(s·°C)", "KiloJoulePerCelsiusSecond")
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                ' A value at Decimal.MaxValue is returned as NOT_VALID_NUMBER instead of being
                ' scaled, because multiplying it would throw OverflowException. The same guard
                ' appears in every non-base unit.
                If Value >= 79228162514264337593543949335D Then Return NOT_VALID_NUMBER
                ' 7200 kJ/(h·°C) is 2 kJ/(s·°C).
                Return Value / SECONDS_PER_HOUR
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                If Value >= 79228162514264337593543949335D Then Return NOT_VALID_NUMBER
                Return Value * SECONDS_PER_HOUR
            End Function
        End Class

        Protected Class mKiloJoulePerCelsiusHour
            Inherits Unit
            Public Sub New()
                MyBase.New("kJ/(h·°C)", "KiloJoulePerCelsiusHour")
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value
            End Function
        End Class

        Protected Class mWattPerCelsius
            Inherits Unit
            Public Sub New()
                MyBase.New("W/°C", "WattPerCelsius")
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                If Value >= 79228162514264337593543949335D Then Return NOT_VALID_NUMBER
                ' One W is 3.6 kJ/h, so 36 kJ/(h·°C) is 10 W/°C.
                Return Value / 3.6D
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                If Value >= 79228162514264337593543949335D Then Return NOT_VALID_NUMBER
                Return Value * 3.6D
            End Function
        End Class

        Protected Class mKiloWattPerCelsius
            Inherits Unit
            Public Sub New()
                MyBase.New("kW/°C", "KiloWattPerCelsius")
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                If Value >= 79228162514264337593543949335D Then Return NOT_VALID_NUMBER
                ' One kW is one kJ/s, so this unit uses the same 3600 factor as kJ/(s·°C).
                Return Value / (SECONDS_PER_HOUR)
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                If Value >= 79228162514264337593543949335D Then Return NOT_VALID_NUMBER
                Return Value * (SECONDS_PER_HOUR)
            End Function
        End Class

        Protected Class mBtuPerFarenheittHour
            Inherits Unit
            Public Sub New()
                MyBase.New("Btu/(h·°F)", "BtuPerFarenheittHour")
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                If Value >= 79228162514264337593543949335D Then Return NOT_VALID_NUMBER
                ' One Btu/(h·°F) is taken as 1.899 kJ/(h·°C), so 3.798 kJ/(h·°C) gives 2.
                Return Value / 1.899D
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                If Value >= 79228162514264337593543949335D Then Return NOT_VALID_NUMBER
                Return Value * 1.899D
            End Function
        End Class

        Protected Class mKcalPerCelsiusHour
            Inherits Unit
            Public Sub New()
                MyBase.New("kcal/(h·°C)", "KcalPerCelsiusHour")
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                If Value >= 79228162514264337593543949335D Then Return NOT_VALID_NUMBER
                ' One kcal is 4.184 kJ, so 8.368 kJ/(h·°C) gives 2 kcal/(h·°C).
                Return Value / 4.184D
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                If Value >= 79228162514264337593543949335D Then Return NOT_VALID_NUMBER
                Return Value * 4.184D
            End Function
        End Class


        Protected Class mCalPerSecondCelsius
            Inherits Unit
            Public Sub New()
                MyBase.New("cal/(s·°C)", "CalPerSecondCelsius")
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                If Value >= 79228162514264337593543949335D Then Return NOT_VALID_NUMBER
                ' One cal/s is 0.004184 kJ/s, which is 15.0624 kJ/h, so a base value of 15.0624
                ' gives 1 cal/(s·°C).
                Return Value / (4.184D * 0.001D) / 3600
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                If Value >= 79228162514264337593543949335D Then Return NOT_VALID_NUMBER
                Return Value * (4.184D * 0.001D) * 3600
            End Function
        End Class

        Protected Class mCalPerHourCelsius
            Inherits Unit
            Public Sub New()
                MyBase.New("cal/(h·°C)", "CalPerHourCelsius")
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                If Value >= 79228162514264337593543949335D Then Return NOT_VALID_NUMBER
                ' One cal is 0.004184 kJ, so 4.184 kJ/(h·°C) gives 1000 cal/(h·°C).
                Return Value / (4.184D * 0.001D)
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                If Value >= 79228162514264337593543949335D Then Return NOT_VALID_NUMBER
                Return Value * (4.184D * 0.001D)
            End Function
        End Class

    End Class

End Class
