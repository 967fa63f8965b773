''' <summary>
''' Represents a recurring cost tied to mass, stored on a scale where the
''' dollars-per-kilogram-per-year unit converts unchanged. Instances come from a number with a unit,
''' from a multiple of a MassCost, or from a $/kg cost combined with a mass flow in kg/s and a
''' number of operating hours per year. The unit classes are declared directly in MassCostTime,
''' outside Unit, and inherit from it. Each one divides by a mass factor (0.001 for tons, 2.2046 for
''' pounds, 0.0022046 for kilopounds), and the monthly variants also divide by 12. Convert offers
''' only a Decimal overload, which builds a temporary instance to translate between units.
''' </summary>
Public Class MassCostTime : Inherits AMeasure

    Public Const Denotation As String = "Mass Cost Time"
    Public Overrides ReadOnly Property GetBaseUnit() As AMeasure.Unit
        Get
            Return Unit.BaseUnit
        End Get
    End Property

    ''' <summary>
    ''' A bare number is taken as dollars per kilogram per year, which is the base unit.
    ''' </summary>
    Public Sub New(ByVal Value As Decimal)
        Me.New(Value, Unit.BaseUnit)
    End Sub

    Public Sub New(ByVal Value As Decimal, ByVal Unit As Unit)
        MyBase.New(Value, Unit)
    End Sub

    ''' <summary>
    ''' Copies both the value and the current unit. The CType narrows the inherited unit field to a
    ''' MassCostTime unit.
    ''' </summary>
    Public Sub New(ByVal Copie As MassCostTime)
        Me.New(Copie.Value, CType(Copie.mobjCurrentUnit, Unit))
    End Sub

    Public Sub New()
        Me.New(0)
    End Sub

    Public Sub New(ByVal Value As Decimal, ByVal Cost As MassCost, ByVal Unit As MassCostTime.Unit)
        ' Multiplies Value by the cost in $/kg and treats the product as a number in Unit. For
        ' example, 1000 at 0.05 $/kg gives 50; with Unit set to TonPerYear, that 50 is stored as
        ' 0.05 on the base scale.
        Me.New(Value * Cost(MassCost.Unit.DollarPerKilo), Unit)
    End Sub

    ''' <summary>
    ''' Construct Dollar per kg per year from DollarPerKilo, kg/s and nb hours.
    ''' </summary>
    ''' <param name="CostMass">$/kg</param>
    ''' <param name="Flow">kg/s</param>
    ''' <param name="HoursInYear">Hours in year</param>
    Public Sub New(ByVal CostMass As MassCost, ByVal Flow As MassFlow, _
     Optional ByVal HoursInYear As Integer = 8000)

        ' Me.New() starts from zero in the base unit. The next line then overwrites the base field
        ' directly, so the product must already be in dollars per kilogram per year.
        Me.New()
        ' kg/s multiplied by 3600 gives kg per hour; multiplying by the hours and by $/kg then
        ' gives dollars per year. For example, 0.05 $/kg at 2 kg/s over 8000 hours is 0.05 × 7200
        ' × 8000 = 2,880,000. HoursInYear is applied as given, so a value of zero gives zero.
        mdecValueBaseUnit = CostMass(MassCost.Unit.DollarPerKilo) * (Flow(MassFlow.Unit.KiloPerSecond) * 3600) * HoursInYear 'Convert kg/s to kg/H
        ' Only the reporting unit is set here, and because it is the identity unit, the example
        ' above reads back as 2,880,000.
        mobjCurrentUnit = Unit.KilogramPerYear

    End Sub

    Public Overrides Function Clone() As Object
        Return New MassCostTime(Me)
    End Function

    Public Shared Function Convert(ByVal value As Decimal, ByVal From As Unit, ByVal [To] As Unit) As Decimal

        ' If either unit is Nothing, the result is Null_De. Otherwise the value is wrapped in From
        ' and read back in To, so 120 in KilogramPerMonth reads as 1440 in KilogramPerYear.
        If From Is Nothing Or [To] Is Nothing Then
            Return Null_De
        Else
            Return New MassCostTime(value, From).Item([To])
        End If
    End Function

    Public MustInherit Class Unit : Inherits AMeasure.Unit

        Public Const DEFAULT_UNITS_LIST_INDEX As Integer = 1

        ''' <summary>
        ''' These symbol indices are Protected so that the unit classes declared outside Unit can
        ''' pass them to the base constructor.
        ''' </summary>
        Protected Const STR_COST_PER_TON_YEAR As Integer = 107
        Protected Const STR_COST_PER_KG_YEAR As Integer = 114
        Protected Const STR_COST_PER_KG_MONTH As Integer = 115
        Protected Const STR_COST_PER_TON_MONTH As Integer = 116
        Protected Const STR_COST_PER_POUNDS_YEAR As Integer = 117
        Protected Const STR_COST_PER_POUNDS_MONTH As Integer = 118
        Protected Const STR_COST_PER_KILOPOUNDS_YEAR As Integer = 119
        Protected Const STR_COST_PER_KILOPOUNDS_MONTH As Integer = 120

        ''' <summary>
        ''' This is a separate mKilogramPerYear instance, not the same object as KilogramPerYear;
        ''' the two share conversions but not identity.
        ''' </summary>
        Public Shared BaseUnit As Unit = New mKilogramPerYear
        Public Shared KilogramPerYear As Unit = New mKilogramPerYear
        Public Shared TonPerYear As Unit = New mTonPerYear
        Public Shared KiloPoundPerYear As Unit = New mKiloPoundPerYear
        Public Shared PoundPerYear As Unit = New mPoundPerYear
        Public Shared KilogramPerMonth As Unit = New mKilogramPerMonth
        Public Shared TonPerMonth As Unit = New mTonPerMonth
        Public Shared KiloPoundPerMonth As Unit = New mKiloPoundPerMonth
        Public Shared PoundPerMonth As Unit = New mPoundPerMonth

        ''' <summary>
        ''' Only mKilogramPerMonth uses this constant; the other monthly units write 12 directly, so
        ''' both forms have to change together.
        ''' </summary>
        Protected Const MONTHS_IN_A_YEAR As Decimal = 12

        ''' <summary>
        ''' The constructors are Protected rather than Private because the unit classes below are
        ''' declared outside Unit and reach these constructors through MyBase.New.
        ''' </summary>
        Protected Sub New(ByVal Symbol As String, ByVal Denotation As String)
            MyBase.New(Symbol, Denotation)
        End Sub

        Protected Sub New(ByVal SymbolIndex As Integer, ByVal Denotation As String)
            MyBase.New(SymbolIndex, Denotation)
        End Sub

        Public Overrides ReadOnly Property AllUnits() As IEnumerable(Of AUnit)
            Get
                ' The list order groups the kilogram and ton units before the pound units, which
                ' differs from the order of the shared fields.
                Dim mycoll As List(Of AUnit) = New List(Of AUnit)
                mycoll.Add(KilogramPerYear)
                mycoll.Add(TonPerYear)
                mycoll.Add(KilogramPerMonth)
                mycoll.Add(TonPerMonth)
                mycoll.Add(KiloPoundPerYear)
                mycoll.Add(PoundPerYear)
                mycoll.Add(KiloPoundPerMonth)
                mycoll.Add(PoundPerMonth)

                Return mycoll
            End Get
        End Property

        Public Overrides ReadOnly Property Grouping(ByVal Index As Integer) As IEnumerable(Of AUnit)
            Get
                ' Every index, whether positive, zero or negative, returns the full list, because
                ' this measure defines no subsets.
                If Index <= 0 Then
                    Return Me.AllUnits
                Else
                    Select Case Index
                        Case Else
                            Return Me.AllUnits
                    End Select
                End If

            End Get
        End Property

    End Class

    ''' <summary>
    ''' This is the base unit, so both conversions return the value unchanged.
    ''' </summary>
    Protected Class mKilogramPerYear : Inherits Unit
        Public Sub New()
            MyBase.New(STR_COST_PER_KG_YEAR, "DollarPerKilogramYear")
        End Sub
        Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
            Return Value
        End Function
        Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
            Return Value
        End Function
    End Class

    Protected Class mTonPerYear : Inherits Unit
        Public Sub New()
            MyBase.New(STR_COST_PER_TON_YEAR, "DollarPerTonYear")
        End Sub
        Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
            ' Dividing by 0.001 multiplies by 1000, so 0.05 $/kg per year reads as 50 $/t per
            ' year.
            Return Value / 0.001D
        End Function
        Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
            Return Value * 0.001D
        End Function
    End Class

    Protected Class mKilogramPerMonth : Inherits Unit
        Public Sub New()
            MyBase.New(STR_COST_PER_KG_MONTH, "DollarPerKiloMonth")
        End Sub
        Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
            ' Divides by 12, so 120 on the base scale reads as 10 per month.
            Return Value / MONTHS_IN_A_YEAR
        End Function
        Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
            Return Value * MONTHS_IN_A_YEAR
        End Function
    End Class

    Protected Class mTonPerMonth : Inherits Unit
        Public Sub New()
            MyBase.New(STR_COST_PER_TON_MONTH, "DollarPerTonMonth")
        End Sub
        Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
            ' Applies the ton and month factors together, so 0.05 on the base scale reads as 50 /
            ' 12, about 4.1667 $/t per month.
            Return Value / 0.001D / 12
        End Function
        Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
            Return Value * 0.001D * 12
        End Function
    End Class

    Protected Class mPoundPerYear : Inherits Unit
        Public Sub New()
            MyBase.New(STR_COST_PER_POUNDS_YEAR, "DollarPerPoundYear")
        End Sub
        Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
            ' Divides by 2.2046, so 0.5 $/kg per year reads as about 0.2268 $/lb per year.
            Return Value / 2.2046D
        End Function
        Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
            Return Value * 2.2046D
        End Function
    End Class

    Protected Class mPoundPerMonth : Inherits Unit
        Public Sub New()
            MyBase.New(STR_COST_PER_POUNDS_MONTH, "DollarPerPoundMonth")
        End Sub
        Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
            ' Applies the pound and month factors, so 0.5 on the base scale reads as about 0.0189
            ' $/lb per month.
            Return (Value / 2.2046D) / 12
        End Function
        Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
            Return (Value * 2.2046D) * 12
        End Function
    End Class

    Protected Class mKiloPoundPerYear : Inherits Unit
        Public Sub New()
            MyBase.New(STR_COST_PER_KILOPOUNDS_YEAR, "DollarPerKiloPoundYear")
        End Sub
        Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
            ' Divides by 0.0022046, so 0.5 $/kg per year reads as about 226.8 $/klb per year.
            Return Value / 0.0022046D
        End Function
        Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
            Return Value * 0.0022046D
        End Function
    End Class

    Protected Class mKiloPoundPerMonth : Inherits Unit
        Public Sub New()
            MyBase.New(STR_COST_PER_KILOPOUNDS_MONTH, "DollarPerKiloPoundMonth")
        End Sub
        Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
            ' Applies the kilopound and month factors, so 0.5 on the base scale reads as about
            ' 18.9 $/klb per month.
            Return Value / 0.0022046D / 12
        End Function
        Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
            Return Value * 0.0022046D * 12
        End Function
    End Class


End Class
