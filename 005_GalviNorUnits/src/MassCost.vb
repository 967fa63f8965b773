''' <summary>
''' Represents a cost per unit of mass, stored on a scale where the dollars-per-kilogram unit
''' converts unchanged; dollars per metric ton, per pound and per thousand pounds are derived from
''' it by fixed factors. A value comes from a number with a unit, from a copy, or from an energy
''' cost combined with a fuel flow and a steam production rate, and ToEnergyCost turns it back into
''' an EnergyCost. The shared Convert overloads use a temporary MassCost to translate a number
''' between units, mapping missing units and NaN to the Null_De and Null_Do sentinels. The nested
''' Unit class holds one shared instance per unit, along with a per-unit decimal precision bonus.
''' </summary>
Public Class MassCost : Inherits AMeasure

    Public Const Denotation As String = "Mass Cost"
    ''' <summary>
    ''' Reports a separate mDollarPerMetricton instance. The number held in the base field, however,
    ''' is on the scale where DollarPerKilo converts unchanged.
    ''' </summary>
    Public Overrides ReadOnly Property GetBaseUnit() As AMeasure.Unit
        Get
            Return Unit.BaseUnit
        End Get
    End Property

    Public Sub New(ByVal Value As Decimal)
        Me.New(Value, Unit.BaseUnit)
    End Sub

    Public Sub New(ByVal Value As Decimal, ByVal Unit As Unit)
        MyBase.New(Value, Unit)
    End Sub

    ''' <summary>
    ''' Copies both the value and the current unit. The CType narrows the inherited unit field to a
    ''' MassCost unit.
    ''' </summary>
    Public Sub New(ByVal Copie As MassCost)
        Me.New(Copie.Value, CType(Copie.mobjCurrentUnit, Unit))
    End Sub

    Public Sub New()
        Me.New(0)
    End Sub

    ''' <summary>
    ''' Build a MassCost from EnergyCost, the Flow of fuel and the Steam produced
    ''' </summary>
    ''' <param name="EnergyCost">The Energy Cost</param>
    ''' <param name="FuelFlow">The flow of fuel</param>
    ''' <param name="SteamProduced">the Steam produced</param>
    ''' <param name="HoursInYear">The Hours in 1 year, default is 8000 hours.</param>
    Public Sub New(ByVal EnergyCost As EnergyCost, ByVal FuelFlow As MassFlow, _
            ByVal SteamProduced As SteamProduction, Optional ByVal HoursInYear As Integer = 8000)

        ' Me.New() first sets the value to zero in the base unit. The next line then writes the
        ' base field directly, bypassing unit conversion, so whatever is assigned must already be
        ' on the per-kilogram base scale.
        Me.New()
        ' $/t multiplied by fuel in t/h gives dollars per hour. Dividing by steam in t/h gives
        ' dollars per ton of steam, and dividing by 1000 brings that to the per-kilogram base. For
        ' example, 100 $/t with 2 t/h of fuel and 10 t/h of steam gives 20 $/t, which is stored as
        ' 0.02. A steam rate of zero makes the Decimal division throw DivideByZeroException.
        mdecValueBaseUnit = (EnergyCost.Value(EnergyCost.EnergyUnit.DollarPerTon) * FuelFlow(MassFlow.Unit.MetricTonPerHour)) / SteamProduced(SteamProduction.Unit.MetricTonPerHour) / 1000
        ' Only the reporting unit is set here, so the value reads back as 20 in the example above.
        mobjCurrentUnit = Unit.DollarPerMetricTon

    End Sub

    Public Overrides Function Clone() As Object
        Return New MassCost(Me)
    End Function

    Public Function ToEnergyCost(ByVal HHV As LatentHeat, _
            Optional ByVal Density As Density = Nothing) As EnergyCost

        ' Passes the $/kg figure to EnergyCost and declares it as EnergyUnit.DollarPerKilo so that
        ' both sides agree on units. When Density is omitted, it is forwarded as Nothing.
        Return New EnergyCost(Me(Unit.DollarPerKilo), HHV, EnergyCost.EnergyUnit.DollarPerKilo, Density)

    End Function

    Public Overloads Shared Function Convert(ByVal value As Decimal, ByVal From As Unit, ByVal [To] As Unit) As Decimal

        ' If either unit is Nothing, the result is Null_De. Otherwise the value is wrapped in From
        ' and read back in To, so 500 in DollarPerMetricTon reads as 0.5 in DollarPerKilo.
        If From Is Nothing Or [To] Is Nothing Then
            Return Null_De
        Else
            Return New MassCost(value, From).Item([To])
        End If
    End Function

    ''' <summary>
    ''' NaN is mapped to the Null_De sentinel, and a sentinel Value comes back as Double.NaN. CDec
    ''' throws OverflowException for an infinite Double or one outside Decimal range.
    ''' </summary>
    Public Overloads Shared Function Convert(ByVal value As Double, ByVal From As Unit, ByVal [To] As Unit) As Double

        If From Is Nothing Or [To] Is Nothing Then
            Return Null_Do
        Else
            Dim x As Decimal
            If Double.IsNaN(value) Then
                x = Null_De
            Else
                x = CDec(value)
            End If


            Dim buf As MassCost = New MassCost(x, From)
            If buf.Value = Null_De Then
                Return Double.NaN
            Else
                Return CDbl(buf.Item([To]))
            End If

        End If
    End Function

    Public MustInherit Class Unit : Inherits AMeasure.Unit

        Public Const DEFAULT_UNITS_LIST_INDEX As Integer = 1

        ''' <summary>
        ''' These integer symbol indices go to the index constructor in place of literal symbol
        ''' strings.
        ''' </summary>
        Private Const STR_DOLLAR_PER_KILO As Integer = 11038
        Private Const STR_DOLLAR_PER_POUND As Integer = 11039
        Private Const STR_DOLLAR_PER_THOUSAND_POUND As Integer = 11040
        Private Const STR_DOLLAR_PER_TON As Integer = 11041

        ''' <summary>
        ''' This is its own mDollarPerMetricton instance, not the same object as DollarPerMetricTon,
        ''' so the two share conversions but not object identity.
        ''' </summary>
        Public Shared BaseUnit As Unit = New mDollarPerMetricton
        Public Shared DollarPerKilo As Unit = New mDollarPerKilo
        Public Shared DollarPerPound As Unit = New mDollarPerPound
        Public Shared DollarPerKiloPound As Unit = New mDollarPerKiloPound
        Public Shared DollarPerMetricTon As Unit = New mDollarPerMetricton

        ''' <summary>
        ''' DecimalPrecision is stored in the inherited mintDecimalPrecisionBonus. The per-kilo and
        ''' per-pound units pass 2, while the per-metric-ton and per-kilopound units pass 0.
        ''' </summary>
        Private Sub New(ByVal Symbol As String, ByVal Denotation As String, Optional ByVal DecimalPrecision As Integer = 0)
            MyBase.New(Symbol, Denotation)
            mintDecimalPrecisionBonus = DecimalPrecision
        End Sub

        Private Sub New(ByVal SymbolIndex As Integer, ByVal Denotation As String, Optional ByVal DecimalPrecision As Integer = 0)
            MyBase.New(SymbolIndex, Denotation)
            mintDecimalPrecisionBonus = DecimalPrecision
        End Sub

        Public Overrides ReadOnly Property AllUnits() As IEnumerable(Of AUnit)
            Get
                Dim mycoll As List(Of AUnit) = New List(Of AUnit)
                mycoll.Add(DollarPerMetricTon)
                mycoll.Add(DollarPerKilo)
                mycoll.Add(DollarPerPound)
                mycoll.Add(DollarPerKiloPound)
                Return mycoll
            End Get
        End Property

        Public Overrides ReadOnly Property Grouping(ByVal Index As Integer) As IEnumerable(Of AUnit)
            Get
                ' Zero and negative indices return every unit. Group 1 lists all four units in the
                ' same order as AllUnits, and group 2 is dollars per metric ton with dollars per
                ' thousand pounds. Other positive indices fall through to the full list.
                If Index <= 0 Then
                    Return AllUnits
                End If

                Select Case Index
                    Case 1
                        Return New List(Of AUnit) From {DollarPerMetricTon, DollarPerKilo, DollarPerPound, DollarPerKiloPound}
                    Case 2
                        Return New List(Of AUnit) From {DollarPerMetricTon, DollarPerKiloPound}
                    Case Else
                End Select

                Return AllUnits
            End Get
        End Property

        ''' <summary>
        ''' The base scale is dollars per kilogram, so this unit converts unchanged.
        ''' </summary>
        Protected Class mDollarPerKilo : Inherits Unit
            Public Sub New()
                MyBase.New(STR_DOLLAR_PER_KILO, "DollarsPerKilo", 2)
            End Sub
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value
            End Function
            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value
            End Function
        End Class

        Protected Class mDollarPerPound : Inherits Unit
            Public Sub New()
                MyBase.New(STR_DOLLAR_PER_POUND, "DollarPerPound", 2)
            End Sub
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                ' Divides by 2.2046 pounds per kilogram, so 0.5 $/kg reads as about 0.2268 $/lb.
                Return Value / 2.2046D
            End Function
            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value * 2.2046D
            End Function
        End Class

        Protected Class mDollarPerKiloPound : Inherits Unit
            Public Sub New()
                MyBase.New(STR_DOLLAR_PER_THOUSAND_POUND, "DollarPerKiloPound", 0)
            End Sub
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                ' Divides by 0.0022046 thousand pounds per kilogram, so 0.5 $/kg reads as about
                ' 226.8 $/klb.
                Return Value / 0.0022046D
            End Function
            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value * 0.0022046D
            End Function
        End Class

        Protected Class mDollarPerMetricton : Inherits Unit
            Public Sub New()
                MyBase.New(STR_DOLLAR_PER_TON, "DollarPerMetricTon", 0)
            End Sub
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                ' Dividing by 0.001 multiplies by 1000, so 0.5 on the base scale reads as 500 $/t,
                ' and ToBaseUnit turns 500 back into 0.5.
                Return Value / 0.001D
            End Function
            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value * 0.001D
            End Function
        End Class

    End Class

End Class
