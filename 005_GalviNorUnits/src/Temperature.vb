''' <summary>
''' Represents a temperature as an AMeasure value with Celsius as the base unit. Nested unit classes
''' convert to and from Fahrenheit, Kelvin and Rankine using scale factors and offsets. Because of
''' those offsets, arithmetic goes through DeltaTemperature: subtracting two temperatures gives a
''' delta, and adding or removing a delta happens in the temperature's own unit, with the delta unit
''' looked up by the same symbol. Decimal.MaxValue marks invalid values, and the rounding
''' constructors apply Math.Round before passing the value on.
''' </summary>
Public Class Temperature : Inherits AMeasure

    Public Const Denotation As String = "Temperature"

#Region "Constructor"
    Public Sub New(ByVal value As Decimal)
        ' Without a unit the value is taken as Celsius.
        Me.New(value,Unit.BaseUnit)
    End Sub 'New

    Public Sub New(ByVal value As Decimal, ByVal Unit As Unit)
        MyBase.New(value,Unit)
    End Sub 'New

    Public Sub New(ByVal copie As Temperature)
        Me.New(copie.Value,copie.mobjCurrentUnit)
    End Sub 'New

    Public Sub New()
        Me.New(0D)
    End Sub 'New

    Public Sub New(ByVal Copie As Temperature, ByVal Decimales As Integer)
        ' Rounds the copy's value in its own unit. Math.Round on Decimal rounds halves to even, so
        ' 2.125 at 2 decimals becomes 2.12. Decimales outside 0 to 28 throws
        ' ArgumentOutOfRangeException.
        Me.New(Math.Round(Copie.Value, Decimales),Copie.mobjCurrentUnit)
    End Sub

    Public Sub New(ByVal Value As Decimal, ByVal Unit As Unit, ByVal Decimales As Integer)
        ' Same rounding as the copy overload, applied to the given value in the given unit.
        Me.New(Math.Round(Value, Decimales), Unit)
    End Sub

    Public Sub New(ByVal Base As Temperature, ByVal Proposed As Temperature)
        MyBase.new(Base, Proposed)
    End Sub
#End Region

#Region "Math function"

    ''' <summary>
    ''' The difference of two temperatures is a DeltaTemperature, which carries no scale offset.
    ''' </summary>
    Public Shared Operator -(ByVal m1 As Temperature, ByVal m2 As Temperature) As DeltaTemperature

        ' If either operand fails UnitUtil's check, the result is the marker delta.
        If Not UnitUtil.AreValidNumbers(m1, m2) Then Return New DeltaTemperature(Decimal.MaxValue)

        ' Both units are looked up by m1's symbol, one among temperature units and one among delta
        ' units, each call given that family's base unit.
        Dim unit As Temperature.Unit = CType(UnitUtil.SymbolToUnit(m1.CurrentUnitSymbol, Temperature.Unit.BaseUnit), Temperature.Unit)
        Dim deltaUnit As DeltaTemperature.Unit = CType(UnitUtil.SymbolToUnit(m1.CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit), DeltaTemperature.Unit)

        ' Both operands are read in m1's unit: 77 °F − 20 °C reads the second as 68 °F and gives a
        ' 9 °F delta.
        Dim decValue As Decimal = m1(unit) - m2(unit)

        Return New DeltaTemperature(decValue, deltaUnit)
    End Operator

    Public Shared Operator +(ByVal m1 As Temperature, ByVal m2 As DeltaTemperature) As Temperature
        ' Delegates to Add, so a Nothing left operand raises NullReferenceException.
        Return m1.Add(m2)
    End Operator

    Public Shared Operator -(ByVal m1 As Temperature, ByVal m2 As DeltaTemperature) As Temperature
        Return m1.Substract(m2)
    End Operator

    Public Overloads Function Add(ByVal Delta As DeltaTemperature) As Temperature
        ' Certain number checks.
        If Not UnitUtil.IsValidNumber(Delta) OrElse Not UnitUtil.IsValidNumber(Me.mdecValueBaseUnit) Then Return New Temperature(Decimal.MaxValue)

        ' Works in this temperature's current unit rather than in Celsius, and reads the delta in
        ' the delta unit with the same symbol, so no scale offset enters the sum.
        Dim res As Decimal = mobjCurrentUnit.FromBaseUnit(Me.mdecValueBaseUnit)
        Dim deltaUnit As DeltaTemperature.Unit = CType(UnitUtil.SymbolToUnit(mobjCurrentUnit.Symbol, DeltaTemperature.Unit.BaseUnit), DeltaTemperature.Unit)
        res += Delta(deltaUnit)

        ' Example: 20 °C plus a 5 °C delta gives 25 °C, and the result keeps this instance's unit.
        Return New Temperature(res, CType(mobjCurrentUnit, Temperature.Unit))
    End Function

    Public Overloads Function Substract(ByVal Delta As DeltaTemperature) As Temperature
        ' Certain number checks.
        If Not UnitUtil.IsValidNumber(Delta) OrElse Not UnitUtil.IsValidNumber(Me.mdecValueBaseUnit) Then Return New Temperature(Decimal.MaxValue)

        Dim res As Decimal = mobjCurrentUnit.FromBaseUnit(Me.mdecValueBaseUnit)
        Dim deltaUnit As DeltaTemperature.Unit = CType(UnitUtil.SymbolToUnit(mobjCurrentUnit.Symbol, DeltaTemperature.Unit.BaseUnit), DeltaTemperature.Unit)
        ' Mirror of Add: 68 °F minus a 9 °F delta gives 59 °F.
        res -= Delta(deltaUnit)

        Return New Temperature(res, CType(mobjCurrentUnit, Temperature.Unit))
    End Function

#End Region

#Region "Overridings"
    Public Overrides Function Clone() As Object
        Return New Temperature(Me)
    End Function

    Public Overrides ReadOnly Property GetBaseUnit As AMeasure.Unit
        Get
            Return Unit.BaseUnit
        End Get
    End Property

    ''' <summary>
    ''' Decimal.MaxValue in Celsius marks a missing or invalid temperature.
    ''' </summary>
    Public Shared Function Null() As Temperature
        Return New Temperature(Decimal.MaxValue)
    End Function

#End Region

#Region "Convert"

    Public Shared Function Convert(ByVal value As Decimal, ByVal From As Unit, ByVal [To] As Unit) As Decimal

        ' Null check.
        If From Is Nothing Or [To] Is Nothing Then Return Decimal.MaxValue

        ' Reading the temporary in To applies the offsets: 100 from °C to °F gives 212.
        Dim temp As New Temperature(value, From)

        Return temp([To])
    End Function

    ''' <summary>
    ''' For GUI purposes
    ''' </summary>
    Public Shared Function Convert(ByVal value As Double, ByVal From As Unit, ByVal [To] As Unit) As Double
        ' Null check.
        If From Is Nothing Or [To] Is Nothing Then Return 7.922816251426434E+28

        Dim decValue As Decimal
        ' NaN becomes the marker, which the check below turns back into NaN; infinities or
        ' magnitudes beyond Decimal's range make CType throw OverflowException.
        If Double.IsNaN(value) Then
            decValue = Decimal.MaxValue
        Else
            decValue = CType(value, Decimal)
        End If

        Dim temp As New Temperature(decValue, From)

        If temp.Value = Decimal.MaxValue Then
            Return Double.NaN
        End If

        Return CType(temp([To]), Double)
    End Function

#End Region

    Public MustInherit Class Unit : Inherits AMeasure.Unit
        ''' <summary>
        ''' Selects the Grouping list of Celsius and Fahrenheit.
        ''' </summary>
        Public Const DEFAULT_UNITS_LIST_INDEX As Integer = 1

        Public Overrides ReadOnly Property AllUnits As IEnumerable(Of AUnit)
            Get
                Return New Collections.Generic.List(Of AUnit) From 
                    {
                        Celsius,
                        Fahrenheit,
                        Kelvin,
                        Rankine
                    }
            End Get
        End Property

        ''' <summary>
        ''' Zero or a negative index gives all four units, 1 gives Celsius and Fahrenheit, 2 gives
        ''' all four in a new list, and any index above 2 gives an empty list.
        ''' </summary>
        Default Public Overloads Overrides ReadOnly Property Grouping(ByVal Index As Integer) As IEnumerable(Of AUnit)
            Get
                If (Index <= 0) Then
                    Return AllUnits
                Else
                    Dim UnitList = New Collections.Generic.List(Of AUnit)
                    Select Case Index
                        Case 1
                            UnitList.Add(Celsius)
                            UnitList.Add(Fahrenheit)
                        Case 2
                            UnitList.Add(Celsius)
                            UnitList.Add(Fahrenheit)
                            UnitList.Add(Kelvin)
                            UnitList.Add(Rankine)
                    End Select
                    Return UnitList
                End If
            End Get
        End Property

        Private Const CELSIUS_TO_Fahrenheit As Decimal = 1.8D
        ''' <summary>
        ''' A factor of 1, which keeps the Kelvin formulas the same shape as the Fahrenheit ones.
        ''' </summary>
        Private Const CELSIUS_TO_KELVIN As Decimal = 1.0D
        Private Const Fahrenheit_ADJUSTMENT As Decimal = 32.0D
        Private Const KELVIN_ADJUSTMENT As Decimal = 273.15D

        Public Shared Celsius As Unit = New mCelsius
        Public Shared Fahrenheit As Unit = New mFahrenheit
        Public Shared Kelvin As Unit = New mKelvin
        Public Shared Rankine As Unit = New mRankine

        ''' <summary>
        ''' Must stay below Celsius, because shared fields initialise in declaration order and an
        ''' earlier declaration would hold Nothing.
        ''' </summary>
        Public Shared BaseUnit As Unit = Celsius

        ''' <summary>
        ''' Private, so only the nested unit classes below can create units.
        ''' </summary>
        Private Sub New(ByVal Symbol As String, ByVal Denotation As String)
            MyBase.New(Symbol, Denotation)
        End Sub

        Protected Class mCelsius : Inherits Unit
            Public Sub New()
                MyBase.New("°C", "Celsius")
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value
            End Function
        End Class

        Protected Class mFahrenheit : Inherits Unit
            Public Sub New()
                MyBase.New("°F", "Fahrenheit")
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                ' Example: 100 °C becomes 100 × 1.8 + 32 = 212 °F.
                Return Value * CELSIUS_TO_Fahrenheit + Fahrenheit_ADJUSTMENT
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                ' Example: 212 °F becomes (212 − 32) / 1.8 = 100 °C.
                Return (Value - Fahrenheit_ADJUSTMENT) / CELSIUS_TO_Fahrenheit
            End Function
        End Class

        Protected Class mKelvin : Inherits Unit
            Public Sub New()
                MyBase.New("K", "Kelvin")
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                ' Example: 0 °C becomes 0 × 1 + 273.15 = 273.15 K.
                Return Value * CELSIUS_TO_KELVIN + KELVIN_ADJUSTMENT
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return (Value - KELVIN_ADJUSTMENT) / CELSIUS_TO_KELVIN
            End Function
        End Class

        Protected Class mRankine : Inherits Unit
            Public Sub New()
                MyBase.New("°R", "Rankine")
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                ' Goes through Kelvin: 0 °C becomes (0 + 273.15) × 1.8 = 491.67 °R.
                Return (Value + KELVIN_ADJUSTMENT) * CELSIUS_TO_Fahrenheit
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                ' 491.67 equals KELVIN_ADJUSTMENT × CELSIUS_TO_Fahrenheit, the Rankine reading of
                ' 0 °C, so 491.67 °R gives 0 °C and 671.67 °R gives 100 °C.
                Return (Value - 491.670D) / CELSIUS_TO_Fahrenheit
            End Function
        End Class

    End Class

End Class
