''' <summary>
''' Represents a heat transfer coefficient as a decimal measure built on AMeasure. Its eight units
''' are shared singleton instances of nested Unit subclasses, and each converts to and from the base
''' unit kJ/(h·m²·°C). A value enters through a constructor together with a unit, and it is read in
''' any other unit through the inherited indexer, which both Convert overloads and CalculateU rely
''' on. Decimal.MaxValue in the base unit acts as the "not definable" marker throughout: Null
''' returns it, CalculateU yields it for missing or rejected inputs, and the Double Convert maps it
''' to and from NaN.
''' </summary>
Public Class HeatTransferCoefficient
    Inherits AMeasure

#Region "P: Shared"
    Public Const Denotation As String = "HTC"
#End Region
#Region "P: overrides+shadows"
    ''' <summary>
    ''' Builds a fresh instance on every call, so reference comparisons against Null never match;
    ''' test for the Decimal.MaxValue marker instead.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Null() As HeatTransferCoefficient
        Get
            Return New HeatTransferCoefficient(Decimal.MaxValue, Unit.BaseUnit)
        End Get
    End Property
    Public Overrides Function Clone() As Object
        ' Delegates to the copy constructor, so the clone keeps the source's current unit.
        Return New HeatTransferCoefficient(Me)
    End Function
#End Region
#Region "P: overrides"
    Overrides ReadOnly Property GetBaseUnit As AMeasure.Unit
        Get
            Return HeatTransferCoefficient.Unit.BaseUnit
        End Get
    End Property

#End Region

#Region "S: Operators"

#End Region
#Region "C: New"


    ''' <summary>
    ''' Defaults to the base unit, so New(5) means 5 kJ/(h·m²·°C).
    ''' </summary>
    Public Sub New(value As Decimal)
        Me.New(value, Unit.BaseUnit)
    End Sub
    Public Sub New(value As Decimal, Unit As AMeasure.Unit)
        MyBase.New(value, Unit)
    End Sub
    Public Sub New(value As HeatTransferCoefficient)
        ' Reads the source through its own current unit and passes that same unit, so the copy
        ' shows the same number in the same unit as the original.
        MyBase.New(value(value.mobjCurrentUnit), value.mobjCurrentUnit)
    End Sub

    Public Sub New()
        ' Zero in the base unit.
        Me.New(0D)
    End Sub

#End Region

#Region "S: Utilities"
    ''' <summary>
    ''' Combines the two stream coefficients as resistances in series, U = 1/(1/hc + 1/hh), always
    ''' computed and returned in kW/(m²·°C) whatever the input units, except the marker, which is held
    ''' in the base unit. Example: hot 2 and cold 3
    ''' kW/(m²·°C) give 1/(0.5 + 0.333) = 1.2.
    ''' </summary>
    Public Shared Function CalculateU(hotStreamHTC As HeatTransferCoefficient, coldStreamHTC As HeatTransferCoefficient) As HeatTransferCoefficient
        Dim retval As HeatTransferCoefficient
        ' A missing stream yields the marker instead of throwing during the division below.
        If (hotStreamHTC Is Nothing) Or (coldStreamHTC Is Nothing) Then
            retval = New HeatTransferCoefficient(Decimal.MaxValue, Unit.BaseUnit)
        ElseIf (Not UnitUtil.IsValidDenominator(hotStreamHTC(Unit.KiloWattSquareMetreCelsius))) _
            Or (Not UnitUtil.IsValidDenominator(coldStreamHTC(Unit.KiloWattSquareMetreCelsius))) Then
            ' Both inputs are checked in kW/(m²·°C), the same unit the division uses, so the test
            ' covers exactly the denominators on the next branch.
            retval = New HeatTransferCoefficient(Decimal.MaxValue, Unit.BaseUnit)
        Else
            ' Inputs are converted first, so mixed units are fine: a hot stream of 2000 W/(m²·°C)
            ' becomes 7200 in the base unit and 7200/3600 = 2 kW, a cold stream of 6000 W becomes
            ' 6 kW, and 1/(1/6 + 1/2) = 1.5.
            Dim val As Decimal = 1 / ((1 / coldStreamHTC(Unit.KiloWattSquareMetreCelsius)) + (1 / hotStreamHTC(Unit.KiloWattSquareMetreCelsius)))
            ' The result's current unit is kW/(m²·°C), not the base unit.
            retval = New HeatTransferCoefficient(val, Unit.KiloWattSquareMetreCelsius)
        End If
        Return retval
    End Function

    Public Shared Shadows Function Convert(value As Decimal, From As HeatTransferCoefficient.Unit, [To] As HeatTransferCoefficient.Unit) As Decimal
        Dim retDec As Decimal
        ' Either unit being Nothing returns the marker without building a measure.
        If (From Is Nothing) Or ([To] Is Nothing) Then
            retDec = Decimal.MaxValue ' = Not definable
        Else
            ' Builds a temporary measure in From and reads it back through the indexer in To; for
            ' example, 1 W/(m²·°C) becomes 3.6 in the base unit and 3.6/3600 = 0.001 kW/(m²·°C).
            retDec = (New HeatTransferCoefficient(value, From))([To])
        End If
        Return retDec
    End Function
    Public Shared Shadows Function Convert(value As Double, From As HeatTransferCoefficient.Unit, [To] As HeatTransferCoefficient.Unit) As Double
        Dim retDbl As Double, mesTemp As HeatTransferCoefficient
        If (From Is Nothing) Or ([To] Is Nothing) Then
            ' Decimal.MaxValue is widened to Double here rather than set to NaN, so a missing unit
            ' and a NaN input give different results.
            retDbl = Decimal.MaxValue ' = Not definable
        Else
            Dim givenValue As Decimal
            If Double.IsNaN(value) Then
                givenValue = Decimal.MaxValue 'Accept NaN, do not throw except for convnonconv
            Else
                ' The implicit conversion from Double to Decimal throws OverflowException for
                ' infinities and magnitudes beyond the Decimal range.
                givenValue = value
            End If
            mesTemp = New HeatTransferCoefficient(givenValue, From)
            ' The marker is checked after construction, so a NaN input comes back as NaN instead
            ' of being scaled by a unit factor.
            If mesTemp.Value = Decimal.MaxValue Then
                retDbl = Double.NaN
            Else
                retDbl = mesTemp([To])
            End If

        End If
        Return retDbl
    End Function
#End Region


    Public Shadows MustInherit Class Unit
        Inherits AMeasure.Unit

#Region "Declarations"

        Public Shared KiloJoulePerSecondSquareMetreCelsius As Unit = New mKiloJouleSecondSquareMetreCelsius
        Public Shared KiloJouleHourSquareMetreCelsius As Unit = New mKiloJouleHourSquareMetreCelsius
        Public Shared WattSquareMetreCelsius As Unit = New mWattSquareMetreCelsius
        Public Shared KiloWattSquareMetreCelsius As Unit = New mKiloWattSquareMetreCelsius
        Public Shared BtuPerHourSquareFeetFahrenheit As Unit = New mBtuPerHourSquareFeetFahrenheit
        Public Shared KiloCalPerHourSquareMetreCelsius As Unit = New mKiloCalPerHourSquareMetreCelsius
        Public Shared CalPerSecondSquareMetreCelsius As Unit = New mCalPerSecondSquareMetreCelsius
        Public Shared CalPerSecondSquareCentimetreCelsius As Unit = New mCalPerSecondSquareCentimetreCelsius

        ''' <summary>
        ''' Must stay below the field it references, because shared initializers run in textual
        ''' order; placed above it, BaseUnit would be Nothing.
        ''' </summary>
        Public Shared BaseUnit As Unit = KiloJouleHourSquareMetreCelsius

        Protected Const SECONDS_TO_HOUR As Decimal = 3600
        ''' <summary>
        ''' One watt is 1 J/s, which equals 3.6 kJ per hour.
        ''' </summary>
        Protected Const WATT_TO_KILOJOULEHOUR As Decimal = 3.6
        ''' <summary>
        ''' One kilowatt is 1 kJ/s, which equals 3600 kJ per hour.
        ''' </summary>
        Protected Const KILOWATT_TO_KILOJOULEHOUR As Decimal = 3600
        Protected Const BTUFEET_TO_KILOJOULEMETRE As Decimal = 20.44
        Protected Const KCAL_TO_KILOJOULE As Decimal = 4.18
        Protected Const CAL_SEC_METRE_TO_KILOJOULE As Decimal = 15.062383D
        ''' <summary>
        ''' This factor is 10,000 times the per-square-metre one, matching 1 m² = 10,000 cm².
        ''' </summary>
        Protected Const CAL_SEC_CENTIMETRE_TO_KILOJOULE As Decimal = 150623.830000D

#End Region

        ''' <summary>
        ''' Private, so only the nested subclasses can create units, and the shared fields above are
        ''' the only instances.
        ''' </summary>
        Private Sub New(Symbo As String, Denotation As String)
            MyBase.New(Symbo, Denotation)
        End Sub
        Public Overrides ReadOnly Property AllUnits As IEnumerable(Of AUnit)
            Get
                ' Builds a new list on every call; the order here is the order callers see when
                ' they enumerate.
                Return New List(Of AUnit) From {KiloJoulePerSecondSquareMetreCelsius, KiloJouleHourSquareMetreCelsius, WattSquareMetreCelsius, KiloWattSquareMetreCelsius, BtuPerHourSquareFeetFahrenheit, KiloCalPerHourSquareMetreCelsius, CalPerSecondSquareMetreCelsius, CalPerSecondSquareCentimetreCelsius}
            End Get
        End Property
        ''' <summary>
        ''' Index is ignored, so every index returns the full set of units.
        ''' </summary>
        Default Public Overrides ReadOnly Property Grouping(Index As Integer) As IEnumerable(Of AUnit)
            Get
                Return AllUnits
            End Get
        End Property

#Region "Subclasses - Conversions"
        Protected Class mKiloJouleSecondSquareMetreCelsius
            Inherits Unit

            Public Sub New()
                MyBase.New("kJ/(s·m²·°C)", "KiloJouleSecondSquareMetreCelsius")
            End Sub
            Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
                ' Converting per second to per hour multiplies by 3600, so 2 kJ/(s·m²·°C) becomes
                ' 7200 in the base unit.
                Return Value * SECONDS_TO_HOUR
            End Function
            Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
                Return Value / SECONDS_TO_HOUR
            End Function
        End Class

        Protected Class mKiloJouleHourSquareMetreCelsius
            Inherits Unit

            Public Sub New()
                MyBase.New("kJ/(h·m²·°C)", "KiloJouleHourSquareMetreCelsius")
            End Sub
            Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
                Return Value
            End Function
            Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
                Return Value
            End Function
        End Class

        Protected Class mWattSquareMetreCelsius
            Inherits Unit

            Public Sub New()
                MyBase.New("W/(m²·°C)", "WattSquareMetreCelsius")
            End Sub
            Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
                ' 10 W/(m²·°C) becomes 36 kJ/(h·m²·°C); FromBaseUnit divides by the same factor,
                ' so a round trip returns the input.
                Return Value * WATT_TO_KILOJOULEHOUR
            End Function
            Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
                Return Value / WATT_TO_KILOJOULEHOUR
            End Function
        End Class

        Protected Class mKiloWattSquareMetreCelsius
            Inherits Unit

            Public Sub New()
                MyBase.New("kW/(m²·°C)", "KiloWattSquareMetreCelsius")
            End Sub
            Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
                Return Value * KILOWATT_TO_KILOJOULEHOUR
            End Function
            Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
                Return Value / KILOWATT_TO_KILOJOULEHOUR
            End Function
        End Class

        Protected Class mBtuPerHourSquareFeetFahrenheit
            Inherits Unit

            Public Sub New()
                MyBase.New("Btu/(h·ft²·°F)", "BtuPerHourSquareFeetFahrenheit")
                ' Adds one to the inherited mintDecimalPrecisionBonus for this unit only; every
                ' other unit leaves it unchanged.
                mintDecimalPrecisionBonus += 1
            End Sub
            Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
                ' 1 Btu/(h·ft²·°F) becomes 20.44 in the base unit.
                Return Value * BTUFEET_TO_KILOJOULEMETRE
            End Function
            Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
                Return Value / BTUFEET_TO_KILOJOULEMETRE
            End Function
        End Class

        Protected Class mKiloCalPerHourSquareMetreCelsius
            Inherits Unit

            Public Sub New()
                MyBase.New("kcal/(h·m²·°C)", "KiloCalPerHourSquareMetreCelsius")
            End Sub
            Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
                ' 2 kcal/(h·m²·°C) becomes 8.36 in the base unit.
                Return Value * KCAL_TO_KILOJOULE
            End Function
            Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
                Return Value / KCAL_TO_KILOJOULE
            End Function
        End Class

        Protected Class mCalPerSecondSquareMetreCelsius
            Inherits Unit

            Public Sub New()
                MyBase.New("cal/(s·m²·°C)", "CalPerSecondSquareMetreCelsius")
            End Sub
            Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
                Return Value * CAL_SEC_METRE_TO_KILOJOULE
            End Function
            Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
                Return Value / CAL_SEC_METRE_TO_KILOJOULE
            End Function
        End Class

        Protected Class mCalPerSecondSquareCentimetreCelsius
            Inherits Unit

            Public Sub New()
                MyBase.New("cal/(s·cm²·°C)", "CalPerSecondSquareCentimetreCelsius")
            End Sub
            Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
                Return Value * CAL_SEC_CENTIMETRE_TO_KILOJOULE
            End Function
            Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
                Return Value / CAL_SEC_CENTIMETRE_TO_KILOJOULE
            End Function
        End Class
#End Region

    End Class

End Class
