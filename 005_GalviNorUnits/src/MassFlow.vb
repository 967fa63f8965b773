' Holds a mass flow as one Decimal in kilograms per year, mdecValueBaseUnit, plus a current unit,
' mobjCurrentUnit; both fields are used here but declared in AMeasure. Reading a value passes the
' stored number through a unit's FromBaseUnit, and the nested Unit subclasses each supply one
' scale to and from kg/yr. Decimal.MaxValue acts as the null value throughout: Null() creates it,
' Value returns it unchanged, Add and Substract return it when any operand is invalid, and the
' Double Convert turns it into NaN. Constructors also derive a flow from heat duty, specific heat
' and temperature difference, or from a volume flow. Grouping and AllUnits give the lists of units
' a caller may offer.
#Region "Imports"

Imports System.Collections.Generic

#End Region

''' <summary>
''' The mass flow is represented based on kilogram per year (kg/yr).
''' </summary>
Public Class MassFlow
    Inherits AMeasure


#Region "Declarations"


#Region "Constants"

    Public Const Denotation = "Mass flow"

#End Region


#End Region


#Region "Properties"

    ''' <summary>
    ''' Returns the shared KiloPerYear instance; this is a different object from Unit.BaseUnit,
    ''' though both convert identically.
    ''' </summary>
    Public Overrides ReadOnly Property GetBaseUnit As AMeasure.Unit
        Get
            Return MassFlow.Unit.KiloPerYear
        End Get
    End Property

    Public Overloads Property Value As Decimal
        Get
            ' Reads the flow in the current unit; for example, a stored 63,108,000 kg/yr with kg/s
            ' current reads as 2.
            Return Me.Value(Me.mobjCurrentUnit)
        End Get
        Set(ByVal value As Decimal)
            Me.mdecValueBaseUnit = value
        End Set
    End Property

    Public Overloads ReadOnly Property Value(ByVal unit As AUnit) As Decimal
        Get
            ' Both extremes are passed back before any conversion, so the sentinel never goes
            ' through a unit's arithmetic.
            If (Me.mdecValueBaseUnit = Decimal.MaxValue) Then
                Return Decimal.MaxValue
            ElseIf (Me.mdecValueBaseUnit = Decimal.MinValue) Then
                Return Decimal.MinValue
            ElseIf (unit Is Nothing) Then
                ' Nothing in a Decimal property becomes 0, so a missing unit reads as zero flow
                ' rather than as the MaxValue sentinel.
                Return Nothing
            ElseIf ((TypeOf unit Is MassFlow.Unit) = True) Then
                Return unit.FromBaseUnit(Me.mdecValueBaseUnit)
            Else
                ' A unit that is not a MassFlow.Unit gets the value in kg/s, whatever unit was
                ' asked for.
                Return MassFlow.Unit.KiloPerSecond.FromBaseUnit(Me.mdecValueBaseUnit)
            End If
        End Get
    End Property

    Public Overloads Property CurrentUnitDenotation As String
        Get
            Return Me.mobjCurrentUnit.Denotation
        End Get
        Set(ByVal value As String)
            ' BaseUnit.AllUnits builds a new List each time, so the DirectCast holds; only the
            ' nine units in that list can be matched, so MetricTonPerDay, KiloPerYear or the
            ' yearly pound units never become current through this setter.
            For Each obj As AUnit In DirectCast(MassFlow.Unit.BaseUnit.AllUnits, List(Of AUnit)).OrderByDescending(Function(u) u.Denotation.Length)
                ' The unit with the longest denotation that appears in the text wins, ignoring
                ' case, then AllUnits order, so a denotation wins over one it contains. A
                ' Nothing value throws NullReferenceException on ToLower. Text with
                ' no match leaves both unit and value unchanged.
                If value.ToLower.Contains(obj.Denotation.ToLower) = True Then
                    ' Example: for the text "KiloPoundsPerHour", the 17-character
                    ' KiloPoundsPerHour is tried before the 13-character PoundsPerHour it
                    ' contains, so kilopounds per hour is chosen.
                    Me.mobjCurrentUnit = obj

                    ' UnitUtil.IsValidNumber decides this; a stored value it rejects, such as the
                    ' sentinel, only gets the new unit and keeps its number.
                    If UnitUtil.IsValidNumber(Me.mdecValueBaseUnit) = False Then
                        Exit Property

                    ElseIf UnitUtil.IsValidNumber(Me.mdecValueBaseUnit) = True Then
                        ' The stored number goes through the matched unit's ToBaseUnit and is
                        ' rounded to five decimals; a stored 2 with a kg/s match becomes
                        ' 63,108,000.
                        Me.mdecValueBaseUnit = Math.Round(obj.ToBaseUnit(Me.mdecValueBaseUnit), 5)
                        Exit Property
                    End If
                End If
            Next
        End Set
    End Property

#End Region


#Region "Constructors"

#Region "Conventional Constructors"

    ''' <summary>
    ''' Without a unit the number is taken as kg/s, so New(5) is 5 kg/s.
    ''' </summary>
    Public Sub New(ByVal Value As Decimal)
        MyClass.New(Value, MassFlow.Unit.KiloPerSecond)
    End Sub

    Public Sub New(ByVal Value As Decimal, ByVal Unit As MassFlow.Unit)
        MyBase.New(Value, Unit)
    End Sub

    Public Sub New(ByVal Copie As MassFlow)
        ' The copy gets the source's number as read in its current unit, along with that unit, so
        ' both report the same value and unit.
        MyClass.New(Copie.Value, Copie.mobjCurrentUnit)
    End Sub

    Public Sub New()
        MyClass.New(0, MassFlow.Unit.KiloPerSecond)
    End Sub

#End Region

#Region "Specialized Constructors"

    ''' <summary>
    ''' Computes m = Q / (Cp × ΔT) with each input read in kW, kJ/kg·C and C; for example 100 kW, 4
    ''' kJ/kg·C and 5 C give 5 kg/s. If the product Cp × ΔT is zero the flow is 0 rather than a
    ''' division error.
    ''' </summary>
    Public Sub New(ByVal Duty As HeatLoad, ByVal Cp As SpecificHeat, ByVal Delta As DeltaTemperature)

        ' m [kg/s] = Q [kW] / (Cp [kJ/kg*C] * Delta_T [C])

        Me.New(If(Cp(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * Delta(DeltaTemperature.Unit.Celsius) = 0, 0D,
                  Duty(HeatLoad.Unit.KiloWatt) / (Cp(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * Delta(DeltaTemperature.Unit.Celsius))),
               MassFlow.Unit.KiloPerSecond)

        Exit Sub
    End Sub

    Public Sub New(ByVal Duty As Decimal, ByVal Cp As Decimal, ByVal Delta As Decimal)
        ' Wraps the plain numbers as kW, kJ/kg·C and C, so callers must pass them in those units.
        Me.New(New HeatLoad(Duty, HeatLoad.Unit.KiloWatt), _
               New SpecificHeat(Cp, SpecificHeat.Unit.KiloJoulePerKilogramCelsius), _
               New DeltaTemperature(Delta, DeltaTemperature.Unit.Celsius))
   
        Exit Sub
    End Sub

    Public Sub New(ByVal duty As Decimal, ByVal Cp As Decimal, ByVal Temp1 As Decimal, ByVal Temp2 As Decimal)
        ' Order matters: Temp1 = 80 and Temp2 = 60 give ΔT = 20, while swapping them gives −20 and
        ' a negative flow.
        Me.New(duty, Cp, Temp1 - Temp2)
    End Sub

#Region "Constructors used for specific process"

    Public Sub New(ByVal Value As VolumeFlowLiquid)
        ' The volume flow is read in its own KiloPerSecond unit, and that number becomes this flow
        ' in kg/s.
        MyClass.New(Value(AbstractVolumeFlow.Unit.KiloPerSecond), MassFlow.Unit.KiloPerSecond)

        ' Picks the display unit whose denotation matches the volume flow's unit, falling back to
        ' kg/s. Writing the field directly does not run the CurrentUnitDenotation setter, so the
        ' stored number is not reconverted.
        Select Case Value.CurrentUnitDenotation
            Case AbstractVolumeFlow.Unit.KiloPerSecond.Denotation : mobjCurrentUnit = MassFlow.Unit.KiloPerSecond
            Case AbstractVolumeFlow.Unit.KiloPerMinute.Denotation : mobjCurrentUnit = MassFlow.Unit.KiloPerMinute
            Case AbstractVolumeFlow.Unit.MetricTonPerHour.Denotation : mobjCurrentUnit = MassFlow.Unit.MetricTonPerHour
            Case AbstractVolumeFlow.Unit.PoundsPerHour.Denotation : mobjCurrentUnit = MassFlow.Unit.PoundsPerHour
            Case AbstractVolumeFlow.Unit.PoundsPerMinute.Denotation : mobjCurrentUnit = MassFlow.Unit.PoundsPerMinute
            Case Else : mobjCurrentUnit = MassFlow.Unit.KiloPerSecond
        End Select

    End Sub


    Public Sub New(ByVal Value As VolumeFlowGas)
        ' Same mapping as the liquid constructor: the number is taken in kg/s and only the display
        ' unit follows the source.
        MyClass.New(Value(AbstractVolumeFlow.Unit.KiloPerSecond), MassFlow.Unit.KiloPerSecond)

        Select Case Value.CurrentUnitDenotation
            Case AbstractVolumeFlow.Unit.KiloPerSecond.Denotation : mobjCurrentUnit = MassFlow.Unit.KiloPerSecond
            Case AbstractVolumeFlow.Unit.KiloPerMinute.Denotation : mobjCurrentUnit = MassFlow.Unit.KiloPerMinute
            Case AbstractVolumeFlow.Unit.MetricTonPerHour.Denotation : mobjCurrentUnit = MassFlow.Unit.MetricTonPerHour
            Case AbstractVolumeFlow.Unit.PoundsPerHour.Denotation : mobjCurrentUnit = MassFlow.Unit.PoundsPerHour
            Case AbstractVolumeFlow.Unit.PoundsPerMinute.Denotation : mobjCurrentUnit = MassFlow.Unit.PoundsPerMinute
            Case Else : mobjCurrentUnit = MassFlow.Unit.KiloPerSecond
        End Select

    End Sub

#End Region

#End Region

#End Region


#Region "Methods"

#Region "Mathematic Functions"

    ''' <summary>
    ''' Sums this flow and each given flow in this flow's current unit and returns a new MassFlow in
    ''' that unit; neither this object nor any operand is changed.
    ''' </summary>
    Public Function Add(ByVal ParamArray Flows As MassFlow()) As MassFlow
        Dim decNewValue As Decimal = Me(Me.mobjCurrentUnit)

        ' An invalid starting value, or any invalid operand below, gives a MaxValue result at
        ' once, so the sentinel spreads instead of being summed.
        If (UnitUtil.IsValidNumber(decNewValue) = False) Then
            Return New MassFlow(Decimal.MaxValue, Me.mobjCurrentUnit)
        End If

        For Each objFlow As MassFlow In Flows
            If UnitUtil.IsValidNumber(objFlow) = False Then
                Return New MassFlow(Decimal.MaxValue, Me.mobjCurrentUnit)
            Else
                ' Each operand is converted into this flow's unit before adding; with kg/s
                ' current, 2 kg/s plus 3,600 kg/h (1 kg/s) gives 3 kg/s.
                decNewValue += objFlow(Me.mobjCurrentUnit)
            End If
        Next

        ' With no arguments, this returns a new flow equal to this one.
        Return New MassFlow(decNewValue, Me.mobjCurrentUnit)
    End Function

    ''' <summary>
    ''' Same as Add, but subtracts each flow in turn from this flow's value.
    ''' </summary>
    Public Function Substract(ByVal ParamArray Flows As MassFlow()) As MassFlow
        Dim decNewValue As Decimal = Me(Me.mobjCurrentUnit)

        If (UnitUtil.IsValidNumber(decNewValue) = False) Then
            Return New MassFlow(Decimal.MaxValue, Me.mobjCurrentUnit)
        End If

        For Each objFlow As MassFlow In Flows
            If UnitUtil.IsValidNumber(objFlow) = False Then
                Return New MassFlow(Decimal.MaxValue, Me.mobjCurrentUnit)
            Else
                ' With kg/s current, 2 kg/s minus 60 kg/min (1 kg/s) gives 1 kg/s.
                decNewValue -= objFlow(Me.mobjCurrentUnit)
            End If
        Next

        Return New MassFlow(decNewValue, Me.mobjCurrentUnit)
    End Function

#End Region


#Region "Inherited"

    Public Overrides Function Clone() As Object
        ' Uses the copy constructor, so the clone keeps the current unit.
        Return New MassFlow(Me)
    End Function

#End Region


#Region "Shared"

    Public Shared Function Null() As MassFlow
        ' A flow holding Decimal.MaxValue in kg/s; the unit guards keep MaxValue as MaxValue, so
        ' Value returns it for any unit.
        Return New MassFlow(Decimal.MaxValue)
    End Function

#End Region

#End Region

#Region "Shared Methods"

#Region "Decimal"

    ''' <summary>
    ''' Builds a flow in From and reads it in To; for example, 1 t/h is 8,765,000 kg/yr, which is
    ''' about 0.27778 kg/s. A missing unit returns the MaxValue sentinel.
    ''' </summary>
    Public Shared Function Convert(ByVal value As Decimal, ByVal From As MassFlow.Unit, ByVal [To] As MassFlow.Unit) As Decimal
        If (From Is Nothing) Or ([To] Is Nothing) Then
            Return Decimal.MaxValue
        Else
            Return New MassFlow(value, From).Value([To])
        End If
    End Function

#End Region

#Region "Double"

    ''' <summary>
    ''' Double version of Convert: NaN goes in as the MaxValue sentinel and a MaxValue result comes
    ''' back as NaN.
    ''' </summary>
    Public Shared Function Convert(ByVal value As Double, ByVal From As MassFlow.Unit, ByVal [To] As MassFlow.Unit) As Double
        Dim decValue As Decimal

        If (From Is Nothing) Or ([To] Is Nothing) Then
            ' Missing units give MaxValue as a Double (about 7.9E+28), not NaN as on the
            ' invalid-value path.
            Return CDbl(Decimal.MaxValue)
        Else

            If Double.IsNaN(value) Then
                decValue = Decimal.MaxValue
            Else
                ' CDec throws OverflowException for infinity or any magnitude beyond the Decimal
                ' range.
                decValue = CDec(value)
            End If

            Dim obj As New MassFlow(decValue, From)

            ' Value is read in From here, so the sentinel is caught before any conversion to To.
            If obj.Value = Decimal.MaxValue Then
                Return Double.NaN
            Else
                Return obj.Value([To])
            End If
        End If

    End Function

#End Region

#End Region


#Region "Units"

    ''' <summary>
    ''' Each concrete unit is a nested subclass that converts between its scale and the kg/yr base;
    ''' the shared fields below hold one instance of each.
    ''' </summary>
    Public MustInherit Class Unit
        Inherits AMeasure.Unit


#Region "Constants"

        ''' <summary>
        ''' Used as one of the Case values in Grouping.
        ''' </summary>
        Public Const DEFAULT_UNITS_LIST_INDEX = 5

#Region "Location + Conversions"

        ''' <summary>
        ''' Index of the symbol to be used with the metric ton per year
        ''' </summary>
        Private Const STR_MT_PER_YEAR As Integer = 101

        ''' <summary>
        ''' Constant to convert Kilogram to Metric Ton
        ''' </summary>
        Friend Const KILOGRAM_TO_METRIC_TON As Decimal = 0.001D

        ''' <summary>
        ''' Constant to convert Kilogram to Pound
        ''' </summary>
        Friend Const KILOGRAM_TO_POUND As Decimal = 2.2046D

        ''' <summary>
        ''' Equals KILOGRAM_TO_POUND / 1000, so the pound and kilopound units agree.
        ''' </summary>
        Friend Const KILOGRAM_TO_KILOPOUND As Decimal = 0.0022046D

        ''' <summary>
        ''' The time constants are built from HOURS_PER_YEAR: 8765 × 60 = 525,900 minutes and 8765 ×
        ''' 3600 = 31,554,000 seconds. If only one of them changes, kg/s, kg/min and kg/h stop
        ''' agreeing.
        ''' </summary>
        Private Const SECOND_PER_MINUTE As Decimal = 60
        Private Const SECOND_PER_HOUR As Decimal = 3600
        Private Const MINUTES_PER_YEAR As Decimal = 525900
        Private Const SECOND_PER_YEAR As Decimal = 31554000
        Private Const HOURS_PER_YEAR As Decimal = 8765
        Private Const HOURS_PER_DAY As Decimal = 24
        ''' <summary>
        ''' Applied only by the air-dry ton unit.
        ''' </summary>
        Private Const DRY_TON_COEFFICIENT As Decimal = 0.9

#End Region

#End Region

#Region "Declarations"

        ''' <summary>
        ''' Each unit is one shared instance that callers and the Select Case mappings above refer
        ''' to.
        ''' </summary>
        Public Shared KiloPerSecond As Unit = New mKiloPerSecond
        Public Shared KiloPerMinute As Unit = New mKiloPerMinute

        Public Shared KiloPerHour As Unit = New mKiloPerHour
        Public Shared KiloPerYear As Unit = New mKiloPerYear

        Public Shared MetricTonPerHour As Unit = New mMetricTonPerHour
        Public Shared MetricTonPerDay As Unit = New mMetricTonPerDay
        Public Shared OvenDryMetricTonPerDay As Unit = New mOvenDryMetricTonPerDay
        Public Shared AirDryMetricTonPerDay As Unit = New mAirDryMetricTonPerDay
        Public Shared MetricTonPerYear As Unit = New mMetricTonPerYear

        Public Shared PoundsPerSecond As Unit = New mPoundsPerSecond
        Public Shared PoundsPerMinute As Unit = New mPoundsPerMinute
        Public Shared PoundsPerHour As Unit = New mPoundsPerHour
        Public Shared PoundsPerYear As Unit = New mPoundsPerYear

        Public Shared KiloPoundsPerHour As Unit = New mKiloPoundsPerHour
        Public Shared KiloPoundsPerYear As Unit = New mKiloPoundsPerYear

        ''' <summary>
        ''' A separate mKiloPerYear instance rather than KiloPerYear itself, so the two are equal in
        ''' behaviour but not by reference.
        ''' </summary>
        Public Shared BaseUnit As Unit = New mKiloPerYear

#End Region


#Region "Properties"

        ''' <summary>
        ''' Returns a new list of nine units on each call, so a caller may change it without
        ''' affecting later calls; the yearly kg and pound units, the daily ton units and the
        ''' dry-ton units are not in it.
        ''' </summary>
        Public Overrides ReadOnly Property AllUnits As System.Collections.Generic.IEnumerable(Of AUnit)
            Get
                Return New List(Of AUnit)() From {KiloPerSecond,
                                                  KiloPerMinute,
                                                  KiloPerHour,
                                                  MetricTonPerHour,
                                                  MetricTonPerYear,
                                                  PoundsPerSecond,
                                                  PoundsPerMinute,
                                                  PoundsPerHour,
                                                  KiloPoundsPerHour}
            End Get
        End Property

        ''' <summary>
        ''' Index 0 or below returns AllUnits. Any other index starts from the six kg and lb per
        ''' second, minute and hour units and adds extras by case; for example, index 2 gives seven
        ''' units, ending with MetricTonPerYear.
        ''' </summary>
        Default Public Overrides ReadOnly Property Grouping(ByVal Index As Integer) As System.Collections.Generic.IEnumerable(Of AUnit)
            Get
                If Index <= 0 Then
                    Return Me.AllUnits

                Else
                    Dim units As New List(Of AUnit)

                    units.Add(KiloPerSecond)
                    units.Add(KiloPerMinute)
                    units.Add(KiloPerHour)

                    units.Add(PoundsPerSecond)
                    units.Add(PoundsPerMinute)
                    units.Add(PoundsPerHour)

                    ' Indexes 1, 3 and 5 add the same two units. Index 4 and any index above 7
                    ' match no case and get only the six common units.
                    Select Case Index
                        Case 1
                            units.Add(MetricTonPerHour)
                            units.Add(KiloPoundsPerHour)

                        Case 2
                            units.Add(MetricTonPerYear)

                        Case 3
                            units.Add(MetricTonPerHour)
                            units.Add(KiloPoundsPerHour)

                        Case DEFAULT_UNITS_LIST_INDEX
                            units.Add(MetricTonPerHour)
                            units.Add(KiloPoundsPerHour)

                        Case 6
                            units.Add(KiloPoundsPerHour)
                            units.Add(MetricTonPerHour)
                            units.Add(MetricTonPerDay)
                            units.Add(OvenDryMetricTonPerDay)
                            units.Add(AirDryMetricTonPerDay)
                            units.Add(MetricTonPerYear)

                        Case 7
                            ' Index 7 clears the common units, so it lists only the four yearly
                            ' units.
                            units.Clear()
                            units.Add(MetricTonPerYear)
                            units.Add(KiloPerYear)
                            units.Add(PoundsPerYear)
                            units.Add(KiloPoundsPerYear)

                    End Select

                    Return units
                End If
            End Get
        End Property

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Private constructors allow only the nested unit classes to create units, so the set of
        ''' units is fixed inside this class.
        ''' </summary>
        Private Sub New(ByVal Symbol As String, ByVal Denotation As String)
            MyBase.New(Symbol, Denotation)
        End Sub

        Private Sub New(ByVal SymbolIndex As Integer, ByVal Denotation As String)
            MyBase.New(SymbolIndex, Denotation)
        End Sub

#End Region


#Region "Nested type"


        ''' <summary>
        ''' The base unit itself, so both conversions return the input unchanged.
        ''' </summary>
        Protected Class mKiloPerYear
            Inherits Unit

            Public Sub New()
                MyBase.New("kg/yr", "KiloGramPerYear")
            End Sub


            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value
            End Function


            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value
            End Function

        End Class

        ''' <summary>
        ''' 31,554,000 kg/yr is 1 kg/s.
        ''' </summary>
        Protected Class mKiloPerSecond
            Inherits Unit

            Public Sub New()
                MyBase.New("kg/s", "KiloPerSecond")
            End Sub


            ''' <summary>
            ''' In every unit, inputs within 1000 of Decimal.MaxValue return MaxValue, so the null
            ''' sentinel passes through conversions unchanged.
            ''' </summary>
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal

                'MASS FLOW

                If (Value >= Decimal.MaxValue - 1000D) Then : Return Decimal.MaxValue
                Else : Return Value / SECOND_PER_YEAR
                End If

            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal

                'MASS FLOW

                If (Value >= Decimal.MaxValue - 1000D) Then : Return Decimal.MaxValue
                Else : Return Value * SECOND_PER_YEAR
                End If

            End Function

        End Class

        ''' <summary>
        ''' 525,900 kg/yr is 1 kg/min.
        ''' </summary>
        Protected Class mKiloPerMinute
            Inherits Unit

            Public Sub New()
                MyBase.New("kg/min", "KiloPerMinute")
            End Sub


            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal

                'MASS FLOW

                If (Value >= Decimal.MaxValue - 1000D) Then : Return Decimal.MaxValue
                Else : Return Value / MINUTES_PER_YEAR
                End If

            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal

                'MASS FLOW

                If (Value >= Decimal.MaxValue - 1000D) Then : Return Decimal.MaxValue
                Else : Return Value * MINUTES_PER_YEAR
                End If

            End Function

        End Class

        ''' <summary>
        ''' 8,765 kg/yr is 1 kg/h.
        ''' </summary>
        Protected Class mKiloPerHour
            Inherits Unit

            Public Sub New()
                MyBase.New("kg/h", "KiloPerHour")
            End Sub


            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal

                'MASS FLOW

                If (Value >= Decimal.MaxValue - 1000D) Then : Return Decimal.MaxValue
                Else : Return Value / HOURS_PER_YEAR
                End If

            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal

                'MASS FLOW

                If (Value >= Decimal.MaxValue - 1000D) Then : Return Decimal.MaxValue
                Else : Return Value * HOURS_PER_YEAR
                End If

            End Function

        End Class

        ''' <summary>
        ''' 8,765,000 kg/yr is 1 t/h, because dividing by 0.001 multiplies by 1000.
        ''' </summary>
        Protected Class mMetricTonPerHour
            Inherits Unit

            Public Sub New()
                MyBase.New("t/h", "MetricTonPerHour")
            End Sub


            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal

                'MASS FLOW

                If (Value >= Decimal.MaxValue - 1000D) Then : Return Decimal.MaxValue
                Else : Return Value * KILOGRAM_TO_METRIC_TON / HOURS_PER_YEAR
                End If

            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal

                'MASS FLOW

                If (Value >= Decimal.MaxValue - 1000D) Then : Return Decimal.MaxValue
                Else : Return Value * HOURS_PER_YEAR / KILOGRAM_TO_METRIC_TON
                End If

            End Function

        End Class

        ''' <summary>
        ''' 1 t/d is 8765 / 24 / 0.001 ≈ 365,208.33 kg/yr.
        ''' </summary>
        Protected Class mMetricTonPerDay
            Inherits Unit

            Public Sub New()
                MyBase.New("t/d", "MetricTonPerDay")
            End Sub


            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal

                'MASS FLOW

                If (Value >= Decimal.MaxValue - 1000D) Then : Return Decimal.MaxValue
                Else : Return Value * KILOGRAM_TO_METRIC_TON * HOURS_PER_DAY / HOURS_PER_YEAR
                End If

            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal

                'MASS FLOW

                If (Value >= Decimal.MaxValue - 1000D) Then : Return Decimal.MaxValue
                Else : Return Value * HOURS_PER_YEAR / HOURS_PER_DAY / KILOGRAM_TO_METRIC_TON
                End If

            End Function

        End Class

        ''' <summary>
        ''' Uses the same arithmetic as MetricTonPerDay; only the symbol and denotation differ.
        ''' </summary>
        Protected Class mOvenDryMetricTonPerDay
            Inherits Unit

            Public Sub New()
                MyBase.New("ODt/d", "OvenDryMetricTonPerDay")
            End Sub


            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal

                'MASS FLOW

                If (Value >= Decimal.MaxValue - 1000D) Then : Return Decimal.MaxValue
                Else : Return Value * KILOGRAM_TO_METRIC_TON * HOURS_PER_DAY / HOURS_PER_YEAR
                End If

            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal

                'MASS FLOW

                If (Value >= Decimal.MaxValue - 1000D) Then : Return Decimal.MaxValue
                Else : Return Value * HOURS_PER_YEAR / HOURS_PER_DAY / KILOGRAM_TO_METRIC_TON
                End If

            End Function

        End Class

        ''' <summary>
        ''' Like MetricTonPerDay, but also divided by DRY_TON_COEFFICIENT on the way in, so 1 ADt/d
        ''' is about 405,787.04 kg/yr; FromBaseUnit multiplies by 0.9 to undo this.
        ''' </summary>
        Protected Class mAirDryMetricTonPerDay
            Inherits Unit

            Public Sub New()
                MyBase.New("ADt/d", "AirDryMetricTonPerDay")
            End Sub


            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal

                'MASS FLOW

                If (Value >= Decimal.MaxValue - 1000D) Then : Return Decimal.MaxValue
                Else : Return Value * KILOGRAM_TO_METRIC_TON * HOURS_PER_DAY * DRY_TON_COEFFICIENT / HOURS_PER_YEAR
                End If

            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal

                'MASS FLOW

                If (Value >= Decimal.MaxValue - 1000D) Then : Return Decimal.MaxValue
                Else : Return Value * HOURS_PER_YEAR / HOURS_PER_DAY / KILOGRAM_TO_METRIC_TON / DRY_TON_COEFFICIENT
                End If

            End Function

        End Class

        ''' <summary>
        ''' Passes an integer symbol index to the base constructor instead of a symbol string. 1,000
        ''' kg/yr is 1 t/yr.
        ''' </summary>
        Protected Class mMetricTonPerYear
            Inherits Unit

            Public Sub New()
                MyBase.New(STR_MT_PER_YEAR, "MetricTonPerYear")
            End Sub


            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal

                'MASS FLOW

                If (Value >= Decimal.MaxValue - 1000D) Then : Return Decimal.MaxValue
                Else : Return Value * KILOGRAM_TO_METRIC_TON
                End If

            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal

                'MASS FLOW

                If (Value >= Decimal.MaxValue - 1000D) Then : Return Decimal.MaxValue
                Else : Return Value / KILOGRAM_TO_METRIC_TON
                End If

            End Function

        End Class

        ''' <summary>
        ''' 31,554,000 kg/yr is 2.2046 lb/s.
        ''' </summary>
        Protected Class mPoundsPerSecond
            Inherits Unit

            Public Sub New()
                MyBase.New("lb/s", "PoundsPerSecond")
            End Sub


            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal

                'MASS FLOW

                If (Value >= Decimal.MaxValue - 1000D) Then : Return Decimal.MaxValue
                Else : Return Value * KILOGRAM_TO_POUND / SECOND_PER_YEAR
                End If

            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal

                'MASS FLOW

                If (Value >= Decimal.MaxValue - 1000D) Then : Return Decimal.MaxValue
                Else : Return Value * SECOND_PER_YEAR / KILOGRAM_TO_POUND
                End If

            End Function

        End Class

        ''' <summary>
        ''' 525,900 kg/yr is 2.2046 lb/min.
        ''' </summary>
        Protected Class mPoundsPerMinute
            Inherits Unit

            Public Sub New()
                MyBase.New("lb/min", "PoundsPerMinute")
            End Sub


            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal

                'MASS FLOW

                If (Value >= Decimal.MaxValue - 1000D) Then : Return Decimal.MaxValue
                Else : Return Value * KILOGRAM_TO_POUND / MINUTES_PER_YEAR
                End If

            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal

                'MASS FLOW

                If (Value >= Decimal.MaxValue - 1000D) Then : Return Decimal.MaxValue
                Else : Return Value * MINUTES_PER_YEAR / KILOGRAM_TO_POUND
                End If

            End Function

        End Class

        ''' <summary>
        ''' 8,765 kg/yr is 2.2046 lb/h.
        ''' </summary>
        Protected Class mPoundsPerHour
            Inherits Unit

            Public Sub New()
                MyBase.New("lb/h", "PoundsPerHour")
            End Sub


            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal

                'MASS FLOW

                If (Value >= Decimal.MaxValue - 1000D) Then : Return Decimal.MaxValue
                Else : Return Value * KILOGRAM_TO_POUND / HOURS_PER_YEAR
                End If

            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal

                'MASS FLOW

                If (Value >= Decimal.MaxValue - 1000D) Then : Return Decimal.MaxValue
                Else : Return Value * HOURS_PER_YEAR / KILOGRAM_TO_POUND
                End If
            End Function

        End Class

        ''' <summary>
        ''' 1 kg/yr is 2.2046 lb/yr; ToBaseUnit divides by the same factor.
        ''' </summary>
        Protected Class mPoundsPerYear
            Inherits Unit

            Public Sub New()
                MyBase.New("lb/yr", "PoundsPerYear")
            End Sub


            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal

                'MASS FLOW

                If (Value >= Decimal.MaxValue - 1000D) Then : Return Decimal.MaxValue
                Else : Return Value * KILOGRAM_TO_POUND
                End If

            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal

                'MASS FLOW

                If (Value >= Decimal.MaxValue - 1000D) Then : Return Decimal.MaxValue
                Else : Return Value / KILOGRAM_TO_POUND
                End If
            End Function

        End Class

        ''' <summary>
        ''' 8,765 kg/yr is 0.0022046 klb/h.
        ''' </summary>
        Protected Class mKiloPoundsPerHour
            Inherits Unit

            Public Sub New()
                MyBase.New("klb/h", "KiloPoundsPerHour")
            End Sub


            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal

                'MASS FLOW

                If (Value >= Decimal.MaxValue - 1000D) Then : Return Decimal.MaxValue
                Else : Return Value * KILOGRAM_TO_KILOPOUND / HOURS_PER_YEAR
                End If

            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal

                'MASS FLOW

                If (Value >= Decimal.MaxValue - 1000D) Then : Return Decimal.MaxValue
                Else : Return Value * HOURS_PER_YEAR / KILOGRAM_TO_KILOPOUND
                End If
            End Function

        End Class

        ''' <summary>
        ''' 1,000 kg/yr is 2.2046 klb/yr.
        ''' </summary>
        Protected Class mKiloPoundsPerYear
            Inherits Unit

            Public Sub New()
                MyBase.New("klb/yr", "KiloPoundsPerYear")
            End Sub


            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal

                'MASS FLOW

                If (Value >= Decimal.MaxValue - 1000D) Then : Return Decimal.MaxValue
                Else : Return Value * KILOGRAM_TO_KILOPOUND
                End If

            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal

                'MASS FLOW

                If (Value >= Decimal.MaxValue - 1000D) Then : Return Decimal.MaxValue
                Else : Return Value / KILOGRAM_TO_KILOPOUND
                End If

            End Function

        End Class


#End Region

    End Class

#End Region

End Class
