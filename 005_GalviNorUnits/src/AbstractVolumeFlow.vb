''' <summary>
''' Models a flow whose number is held as a mass flow in kg/s alongside a density, so that it can be
''' read or written in mass units (kilograms, tons or pounds per time) or in volume units (litres,
''' US and imperial gallons, cubic metres or cubic feet per time). Each nested unit object converts
''' to and from kg/s with ToBaseUnit/FromBaseUnit, and adds a density-aware pair that multiplies or
''' divides by the density in KiloPerCubicMeter for volume units. Value(unit) takes the density pair
''' only when the unit's UsesDensity flag is set and the density is positive. The constructors, the
''' Density setter and the CurrentUnitDenotation setter all rewrite mdecValueBaseUnit through
''' ToBaseUnitDensity, and Decimal.MaxValue is returned throughout as the marker for an unusable
''' number or density. The XmlInclude attributes let XmlSerializer write and read the two derived
''' flow types through this abstract type.
''' </summary>
<System.Xml.Serialization.XmlInclude(GetType(VolumeFlowGas))>
<System.Xml.Serialization.XmlInclude(GetType(VolumeFlowLiquid))>
Public MustInherit Class AbstractVolumeFlow
    Inherits AMeasure
#Region " A t t r i b u t e s "
    ''' <summary>
    ''' Density used by every conversion in this class. Each constructor replaces this initial
    ''' Nothing with a Density object, and the Value getter reads mobjDensity.Value without a null
    ''' check, so it depends on that. A density value of Decimal.MaxValue makes every read return
    ''' Decimal.MaxValue.
    ''' </summary>
    Protected mobjDensity As Density = Nothing
#End Region

#Region " P r o p e r t i e s "

    ''' <summary>
    ''' Shadows the base Value so that reads and writes go through this class's density-aware
    ''' conversion rather than through AMeasure's plain one.
    ''' </summary>
    Public Shadows Property Value As Decimal
        Get
            ' Passes through the default Item property to Value(unit), so the current unit follows
            ' the same density rules as any other unit that is asked for.
            Return Me(mobjCurrentUnit)
        End Get
        Set(value As Decimal)
            ' The number is read in the current unit and converted to kg/s with the flow's
            ' density, as the constructor converts it.
            mdecValueBaseUnit = CType(mobjCurrentUnit, Unit).ToBaseUnitDensity(value, mobjDensity)
        End Set
    End Property

    ''' <summary>
    ''' The short form m(unit) converts through this class, with the flow's density, as Value does.
    ''' </summary>
    Default Public Shadows ReadOnly Property Item(ByVal unit As AMeasure.Unit) As Decimal
        Get
            ' CType narrows the AMeasure.Unit to this class's Unit. A unit whose runtime type is
            ' not AbstractVolumeFlow.Unit raises InvalidCastException here.
            Return Value(CType(unit, Unit))
        End Get
    End Property

    ''' <summary>
    ''' Converts the stored kg/s number into the requested unit. Three checks come first: a density
    ''' of Decimal.MaxValue, a Nothing unit, or a stored number of Decimal.MaxValue each return
    ''' Decimal.MaxValue, so those inputs never reach the arithmetic.
    ''' </summary>
    Public Shadows ReadOnly Property Value(ByVal unit As Unit) As Decimal
        Get
            If mobjDensity.Value = Decimal.MaxValue Then Return Decimal.MaxValue
            If unit Is Nothing Then Return Decimal.MaxValue
            If mdecValueBaseUnit = Decimal.MaxValue Then Return Decimal.MaxValue
            ' The density path is taken only for a volume unit with a positive density, which also
            ' keeps the divisions by density in FromBaseUnitDensity away from zero. Example: 2
            ' kg/s read in l/min with 1000 kg/m³ gives 2 × 60 / 1000 × 1000 = 120.
            If unit.UsesDensity AndAlso mobjDensity.Value > 0 Then
                Return unit.FromBaseUnitDensity(mdecValueBaseUnit, Me.mobjDensity)
            Else
                ' Mass units take the plain conversion with no density factor. Volume units do too
                ' when the density is zero or negative, and then the kg/s number is only rescaled
                ' in time: 2 kg/s read in m³/h gives 2 × 3600 = 7200, whatever the density holds.
                Return unit.FromBaseUnit(mdecValueBaseUnit)
            End If

        End Get
    End Property

    ''' <summary>
    ''' The getter returns the held Density object itself, so any change made through that reference
    ''' affects later conversions of this flow.
    ''' </summary>
    Public Property Density() As Density
        Get
            Return mobjDensity
        End Get
        Set(value As Density)
            ' Stores a Density newly built from the argument rather than the argument object
            ' itself.
            mobjDensity = New Density(value)
            ' With a positive density, the stored number is treated as a reading in the current
            ' unit and put through that unit's ToBaseUnitDensity again. For kg/s this leaves the
            ' number unchanged, but for a volume unit it rescales mdecValueBaseUnit. The order in
            ' which density and unit are set therefore changes the stored number.
            If mobjDensity IsNot Nothing AndAlso mobjDensity.Value > 0 Then
                mdecValueBaseUnit = CType(mobjCurrentUnit, Unit).ToBaseUnitDensity(mdecValueBaseUnit, mobjDensity)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shadows the base property so that switching units can also reconvert the stored number with
    ''' the density.
    ''' </summary>
    Public Shadows Property CurrentUnitDenotation As String
        Get
            Return mobjCurrentUnit.Denotation
        End Get
        Set(value As String)
            ' Searches only the twenty units in AllUnits, comparing denotations with
            ' case-sensitive String.Equals, and the first match ends the loop. An unknown
            ' denotation matches nothing and leaves both the current unit and the stored number as
            ' they were.
            For Each lobjUnit As Unit In mobjCurrentUnit.AllUnits
                If (lobjUnit.Denotation.Equals(value)) Then
                    mobjCurrentUnit = lobjUnit
                    ' A reconversion happens only when the new unit is density-based and the
                    ' density is positive. Switching to a mass unit only changes which unit later
                    ' reads use.
                    If lobjUnit.UsesDensity And mobjDensity IsNot Nothing Then
                        If mobjDensity.Value > 0 Then mdecValueBaseUnit = lobjUnit.ToBaseUnitDensity(mdecValueBaseUnit, mobjDensity)
                    End If
                    Exit For
                End If
            Next
        End Set
    End Property

#End Region

#Region " C o n s t r u c t o r s "

    ''' <summary>
    ''' The unit defaults to the base unit kg/s, so the given number is taken as kilograms per
    ''' second.
    ''' </summary>
    Public Sub New(ByVal Value As Decimal, ByVal Density As Density)
        Me.New(Value, Density, Unit.BaseUnit)
    End Sub

    ''' <summary>
    ''' Main constructor. Every other constructor except the Base/Proposed one chains to it. The
    ''' base constructor runs first with the raw number and unit, and the lines that follow
    ''' overwrite the current unit and the stored base number using this class's density-aware
    ''' conversion.
    ''' </summary>
    Public Sub New(ByVal Value As Decimal, ByVal Density As Density, ByVal Unit As Unit)
        MyBase.New(Value, Unit)
        mobjDensity = New Density(Density)
        mobjCurrentUnit = Unit
        ' A number that fails IsValidNumber leaves mdecValueBaseUnit as the base constructor set
        ' it. Example of a valid case: 60 l/min with a density of 1000 kg/m³ stores 60 / 60 × 1000
        ' / 1000 = 1 kg/s.
        If UnitUtil.IsValidNumber(Value) Then
            ' A density that fails IsValidNumber is replaced, for this conversion only, by a
            ' density of 1 in Density's base unit. The mobjDensity field still holds the density
            ' that was given.
            If UnitUtil.IsValidNumber(mobjDensity) Then mdecValueBaseUnit = Unit.ToBaseUnitDensity(Value, mobjDensity) Else mdecValueBaseUnit = Unit.ToBaseUnitDensity(Value, New Density(1D, GalviNor.Units.Density.Unit.BaseUnit))
        End If

    End Sub

    ''' <summary>
    ''' Copy constructor. Chaining rebuilds the unit and density from the source and derives a base
    ''' number by converting out to the current unit and back. The raw base number is then copied
    ''' over that derived one, so the copy holds exactly the source's stored kg/s value.
    ''' </summary>
    Public Sub New(ByVal Copie As AbstractVolumeFlow)
        Me.New(Copie.Value(Copie.mobjCurrentUnit), Copie.Density, Copie.mobjCurrentUnit)
        mdecValueBaseUnit = Copie.mdecValueBaseUnit
    End Sub

    ''' <summary>
    ''' Builds a flow of 0 with a density of 0 in Density's base unit. With a zero density, reads in
    ''' volume units fall back to the plain FromBaseUnit conversion.
    ''' </summary>
    Public Sub New()
        Me.New(0D, New Density(0D, GalviNor.Units.Density.Unit.BaseUnit))
    End Sub

    ''' <summary>
    ''' Builds from a mass flow. The number is taken in kg/s, and the current unit is then matched
    ''' to the mass flow's own unit by denotation. Five mass units have a counterpart here, and any
    ''' other denotation falls back to kg/s. Reassigning mobjCurrentUnit afterwards does not touch
    ''' the stored number, only how it reads: with 2 kg/s stored, the kg/min counterpart reads 120.
    ''' </summary>
    Public Sub New(ByVal Value As MassFlow, ByVal Density As Density)
        ' Here Value is the MassFlow parameter, so Value(...) is that object's default indexer and
        ' not this class's property.
        Me.New(Value(MassFlow.Unit.KiloPerSecond), Density, Unit.KiloPerSecond)
        Select Case Value.CurrentUnitDenotation
            Case MassFlow.Unit.KiloPerSecond.Denotation
                Me.mobjCurrentUnit = AbstractVolumeFlow.Unit.KiloPerSecond
            Case MassFlow.Unit.KiloPerMinute.Denotation
                Me.mobjCurrentUnit = AbstractVolumeFlow.Unit.KiloPerMinute
            Case MassFlow.Unit.MetricTonPerHour.Denotation
                Me.mobjCurrentUnit = AbstractVolumeFlow.Unit.MetricTonPerHour
            Case MassFlow.Unit.PoundsPerHour.Denotation
                Me.mobjCurrentUnit = AbstractVolumeFlow.Unit.PoundsPerHour
            Case MassFlow.Unit.PoundsPerMinute.Denotation
                Me.mobjCurrentUnit = AbstractVolumeFlow.Unit.PoundsPerMinute
            Case Else
                Me.mobjCurrentUnit = AbstractVolumeFlow.Unit.KiloPerSecond
        End Select
    End Sub
#End Region
    ''' <summary>
    ''' Create a new AbstractVolumeFlow with both base and proposed values
    ''' </summary>
    ''' <param name="Base"></param>
    ''' <param name="Proposed"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Base As AbstractVolumeFlow, ByVal Proposed As AbstractVolumeFlow)
        MyBase.New(Base, Proposed)
        ' The density is combined from both sides' densities with Density's two-argument
        ' constructor. Assigning it through the property runs the Density setter, which reconverts
        ' the number set by the base constructor when the combined density is positive.
        Me.Density = New Density(Base.Density, Proposed.Density)
    End Sub

    ''' <summary>
    ''' KiloPerSecond does not use density, so this read returns the stored base number unchanged,
    ''' and it is handed to MassFlow in its own kg/s unit. A Decimal.MaxValue marker is passed on as
    ''' it is.
    ''' </summary>
    Public Function ToMassFlow() As MassFlow
        Return New MassFlow(Me(AbstractVolumeFlow.Unit.KiloPerSecond), MassFlow.Unit.KiloPerSecond)
    End Function

    ''' <summary>
    ''' Abstract unit for this flow. It adds to AMeasure.Unit a density-aware conversion pair and a
    ''' per-instance UsesDensity flag. The flag, not the concrete class, decides whether Value(unit)
    ''' takes the density path, and each concrete unit below takes it from its constructor argument.
    ''' </summary>
    Public MustInherit Class Unit
        Inherits AMeasure.Unit

#Region "Attributes"
        ''' <summary>
        ''' False unless a concrete unit's constructor sets it. Each constructor below sets it once.
        ''' </summary>
        Protected mboolUsesDensity As Boolean = False
#End Region

#Region "Properties"
        Public ReadOnly Property UsesDensity As Boolean
            Get
                Return Me.mboolUsesDensity
            End Get
        End Property

        ''' <summary>
        ''' Builds a new list on each call, so a caller that changes the list does not affect other
        ''' calls. The same list is the search set for CurrentUnitDenotation, so a unit left out of
        ''' it cannot be selected by denotation.
        ''' </summary>
        Public Overrides ReadOnly Property AllUnits As IEnumerable(Of AUnit)
            Get
                Return New List(Of AUnit) From {MetricTonPerHour,
                        KiloPerSecond,
                        KiloPerMinute,
                        LitrePerMinute,
                        LitrePerHour,
                        LitrePerDay,
                        PoundsPerSeconde,
                        PoundsPerMinute,
                        PoundsPerHour,
                        USGallonPerSecond,
                        USGallonPerMinute,
                        USGallonPerDay,
                        ImpGallonPerSecond,
                        ImpGallonPerMinute,
                        ImpGallonPerDay,
                        CubicMetrePerSeconde,
                        CubicMetrePerMinute,
                        CubicMetrePerHour,
                        CubicMetrePerDay,
                        cfm}
            End Get
        End Property

        ''' <summary>
        ''' Index 0 or below returns all twenty units. Index 1 returns the thirteen litre, gallon
        ''' and cubic-metre units, leaving out the mass units and cfm. Any index above 1 returns an
        ''' empty list.
        ''' </summary>
        Public Overrides ReadOnly Property Grouping(ByVal Index As Integer) As IEnumerable(Of AUnit)
            Get
                If Index <= ALL_UNITS_LIST_INDEX Then
                    Return Me.AllUnits()
                Else
                    Dim lcolUnits As New List(Of AUnit)
                    Select Case Index
                        Case ALL_UNITS_LIST_INDEX
                            Return Me.AllUnits
                        Case 1
                            lcolUnits.Add(LitrePerMinute)
                            lcolUnits.Add(LitrePerHour)
                            lcolUnits.Add(LitrePerDay)
                            lcolUnits.Add(USGallonPerSecond)
                            lcolUnits.Add(USGallonPerMinute)
                            lcolUnits.Add(USGallonPerDay)
                            lcolUnits.Add(ImpGallonPerSecond)
                            lcolUnits.Add(ImpGallonPerMinute)
                            lcolUnits.Add(ImpGallonPerDay)
                            lcolUnits.Add(CubicMetrePerSeconde)
                            lcolUnits.Add(CubicMetrePerMinute)
                            lcolUnits.Add(CubicMetrePerHour)
                            lcolUnits.Add(CubicMetrePerDay)
                    End Select
                    Return lcolUnits
                End If
            End Get
        End Property
#End Region

#Region "Constructors"
        Public Sub New(ByVal Symbol As String, ByVal Denotation As String)
            MyBase.New(Symbol, Denotation)
        End Sub

        Public Sub New(ByVal SymbolIndex As Integer, ByVal Denotation As String)
            MyBase.New(SymbolIndex, Denotation)
        End Sub
#End Region

#Region "Functions and Subroutines"

        ''' <summary>
        ''' Converts a stored kg/s number into this unit using the density. Every concrete unit
        ''' returns Decimal.MaxValue when IsValidNumber rejects either the number or the density.
        ''' </summary>
        Public MustOverride Function FromBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
        ''' <summary>
        ''' Converts a number in this unit into kg/s using the density, with the same
        ''' Decimal.MaxValue result for a rejected number or density.
        ''' </summary>
        Public MustOverride Function ToBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
        ''' <summary>
        ''' Metric tons per kilogram, used by t/h.
        ''' </summary>
        Private Const KILO_TO_METRICTON As Decimal = 0.001D
        ''' <summary>
        ''' US gallons per litre. Only the density-based US gallon conversions apply it.
        ''' </summary>
        Private Const LITRE_TO_USGALLON As Decimal = 0.2641720372D
        ''' <summary>
        ''' Imperial gallons per litre. Only the density-based imperial gallon conversions apply it.
        ''' </summary>
        Private Const LITRE_TO_IMPGALLON As Decimal = 0.219969157D
        ''' <summary>
        ''' Pounds per kilogram, used by the three pound units.
        ''' </summary>
        Private Const KILO_TO_POUND As Decimal = 2.2046D
        Private Const KILO_TO_NORMALCUBICMETRE As Decimal = 1.18401D
        Private Const AIRDENSITY As Decimal = 1.72547D
        ''' <summary>
        ''' Cubic feet per cubic metre, used only by cfm.
        ''' </summary>
        Private Const CUBICMETRE_TO_CUBICFEET As Decimal = 35.31466247D
        ''' <summary>
        ''' Minutes per day. Together with 60 it turns per-second into per-day: 60 × 1440 = 86400.
        ''' </summary>
        Private Const MINUTE_TO_DAY As Decimal = 1440
        Private Const MINUTES_TO_HOUR As Decimal = 60
        Private Const SECONDS_TO_MINUTE As Decimal = 60
        ''' <summary>
        ''' Grouping index that selects the full list.
        ''' </summary>
        Public Const ALL_UNITS_LIST_INDEX As Integer = 0
        ''' <summary>
        ''' This and the following STR_ values are symbol indexes, handed to the integer constructor
        ''' of AMeasure.Unit in place of a literal symbol.
        ''' </summary>
        Private Const STR_CUBIC_METER_PER_DAY As Integer = 102
        Private Const STR_US_GALLON_PER_DAY As Integer = 103
        Private Const STR_IMP_GALLON_PER_DAY As Integer = 11058
        Private Const STR_LITRE_PER_DAY As Integer = 148
        Private Const STR_CFM As Integer = 111
        Private Const STR_ACFM As Integer = 112
        Private Const STR_SCFM As Integer = 113
#End Region

        ''' <summary>
        ''' The base unit. Both plain directions return the number unchanged, and the density pair
        ''' only validates the density before doing the same.
        ''' </summary>
        Protected Class mKiloPerSecond
            Inherits AbstractVolumeFlow.Unit

            Public Sub New(ByVal UsesDensity As Boolean)
                MyBase.New("kg/s", "Kilogram per second")
                Me.mboolUsesDensity = UsesDensity
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                Else
                    Return Value
                End If
            End Function

            ''' <summary>
            ''' Returns Decimal.MaxValue for an invalid density even though the density plays no
            ''' part in the result.
            ''' </summary>
            Public Overrides Function FromBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    Return Me.FromBaseUnit(Value)
                End If
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value
            End Function

            ''' <summary>
            ''' The constructor reaches this with kg/s as the default unit; it swaps in a density of
            ''' 1 when the given one is invalid, so that call does not return Decimal.MaxValue.
            ''' </summary>
            Public Overrides Function ToBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    Return Me.ToBaseUnit(Value)
                End If
            End Function
        End Class
        ''' <summary>
        ''' Mass unit: 1 kg/s reads as 60 kg/min. The density is only validated.
        ''' </summary>
        Protected Class mKiloPerMinute
            Inherits AbstractVolumeFlow.Unit

            Public Sub New(ByVal UsesDensity As Boolean)
                MyBase.New("kg/min", "KiloPerMinute")
                Me.mboolUsesDensity = UsesDensity
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value * 60D
            End Function

            Public Overrides Function FromBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    Return Me.FromBaseUnit(Value)
                End If
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value / 60D
            End Function

            Public Overrides Function ToBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    Return Me.ToBaseUnit(Value)
                End If
            End Function
        End Class
        ''' <summary>
        ''' Mass unit: 1 kg/s × 0.001 × 3600 = 3.6 t/h. ToBaseUnit undoes this by dividing by the
        ''' same factors.
        ''' </summary>
        Protected Class mMetricTonPerHour
            Inherits AbstractVolumeFlow.Unit

            Public Sub New(ByVal UsesDensity As Boolean)
                MyBase.New("t/h", "MetricTonPerHour")
                Me.mboolUsesDensity = UsesDensity
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value * KILO_TO_METRICTON * 60 * 60
            End Function

            Public Overrides Function FromBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    Return Me.FromBaseUnit(Value)
                End If
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value / KILO_TO_METRICTON / 60 / 60
            End Function

            Public Overrides Function ToBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    Return Me.ToBaseUnit(Value)
                End If
            End Function
        End Class
        ''' <summary>
        ''' Volume unit. The plain pair only rescales time. The density pair also divides or
        ''' multiplies by the density in KiloPerCubicMeter and by 1000 litres per cubic metre.
        ''' </summary>
        Protected Class mLitrePerMinute
            Inherits AbstractVolumeFlow.Unit

            Public Sub New(ByVal UsesDensity As Boolean)
                MyBase.New("l/min", "LitrePerMinute")
                Me.mboolUsesDensity = UsesDensity
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                ' Used for this unit by Value(unit) when the density is not positive, giving the
                ' kg/s number times 60.
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value * 60
            End Function

            Public Overrides Function FromBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    ' Example: 1 kg/s with a density of 1000 gives 60 / 1000 × 1000 = 60 l/min.
                    Return FromBaseUnit(Value) / Density(GalviNor.Units.Density.Unit.KiloPerCubicMeter) * 1000D
                End If
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value / 60D
            End Function

            Public Overrides Function ToBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    ' Example: 60 l/min at 800 kg/m³ gives 1 × 800 / 1000 = 0.8 kg/s.
                    Return ToBaseUnit(Value) * Density(GalviNor.Units.Density.Unit.KiloPerCubicMeter) / 1000D
                End If
            End Function
        End Class
        ''' <summary>
        ''' Volume unit in litres per hour, with the same density handling as l/min but a 3600 time
        ''' factor.
        ''' </summary>
        Protected Class mLitrePerHour
            Inherits AbstractVolumeFlow.Unit

            Public Sub New(ByVal UsesDensity As Boolean)
                MyBase.New("l/hr", "LitrePerHour")
                Me.mboolUsesDensity = UsesDensity
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value * 60D * 60D
            End Function

            Public Overrides Function FromBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    ' Example: 1 kg/s at 1000 kg/m³ gives 3600 / 1000 × 1000 = 3600 l/hr.
                    Return FromBaseUnit(Value) / Density(GalviNor.Units.Density.Unit.KiloPerCubicMeter) * 1000D
                End If
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value / 60D / 60D
            End Function

            Public Overrides Function ToBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    Return ToBaseUnit(Value) * Density(GalviNor.Units.Density.Unit.KiloPerCubicMeter) / 1000D
                End If
            End Function
        End Class
        ''' <summary>
        ''' Volume unit in litres per day. Its symbol comes from a symbol index rather than a
        ''' string.
        ''' </summary>
        Protected Class mLitrePerDay
            Inherits AbstractVolumeFlow.Unit

            Public Sub New(ByVal UsesDensity As Boolean)
                ' This constructor takes a symbol index instead of a symbol string.
                MyBase.New(STR_LITRE_PER_DAY, "LitrePerDay")
                Me.mboolUsesDensity = UsesDensity
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value * 60D * MINUTE_TO_DAY
            End Function

            Public Overrides Function FromBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    ' Example: 1 kg/s at 1000 kg/m³ gives 86400 / 1000 × 1000 = 86400 litres per
                    ' day.
                    Return FromBaseUnit(Value) / Density(GalviNor.Units.Density.Unit.KiloPerCubicMeter) * 1000D
                End If
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value / 60D / MINUTE_TO_DAY
            End Function

            Public Overrides Function ToBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    ' Undoes the conversion above: 86400 litres per day at 1000 kg/m³ gives 1 ×
                    ' 1000 / 1000 = 1 kg/s.
                    Return ToBaseUnit(Value) * Density(GalviNor.Units.Density.Unit.KiloPerCubicMeter) / 1000D
                End If
            End Function
        End Class
        ''' <summary>
        ''' Volume unit. The plain pair is the identity with no gallon factor, so without a positive
        ''' density 1 kg/s reads as 1. Only the density pair applies LITRE_TO_USGALLON.
        ''' </summary>
        Protected Class mUSGallonPerSecond
            Inherits AbstractVolumeFlow.Unit

            Public Sub New(ByVal UsesDensity As Boolean)
                MyBase.New("USgal/s", "US gallon per second")
                Me.mboolUsesDensity = UsesDensity
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value
            End Function

            Public Overrides Function FromBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    ' Example: 1 kg/s at 1000 kg/m³ gives 1 / 1000 × 1000 × 0.2641720372 =
                    ' 0.2641720372 USgal/s.
                    Return FromBaseUnit(Value) / Density(GalviNor.Units.Density.Unit.KiloPerCubicMeter) * 1000D * LITRE_TO_USGALLON
                End If
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value
            End Function

            Public Overrides Function ToBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    ' Divides by the gallon factor to undo the conversion above: 0.2641720372
                    ' USgal/s at 1000 kg/m³ gives 1 kg/s.
                    Return ToBaseUnit(Value) * Density(GalviNor.Units.Density.Unit.KiloPerCubicMeter) / 1000D / LITRE_TO_USGALLON
                End If
            End Function
        End Class
        ''' <summary>
        ''' Volume unit in US gallons per day. Its symbol comes from a symbol index.
        ''' </summary>
        Protected Class mUSGallonPerDay
            Inherits AbstractVolumeFlow.Unit

            Public Sub New(ByVal UsesDensity As Boolean)
                MyBase.New(STR_US_GALLON_PER_DAY, "US gallon per day")
                Me.mboolUsesDensity = UsesDensity
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value * 60D * MINUTE_TO_DAY
            End Function

            Public Overrides Function FromBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    ' Example: 1 kg/s at 1000 kg/m³ gives 86400 × 0.2641720372, about 22824.46 US
                    ' gallons per day.
                    Return FromBaseUnit(Value) / Density(GalviNor.Units.Density.Unit.KiloPerCubicMeter) * 1000D * LITRE_TO_USGALLON
                End If
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value / 60D / MINUTE_TO_DAY
            End Function

            Public Overrides Function ToBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    Return ToBaseUnit(Value) * Density(GalviNor.Units.Density.Unit.KiloPerCubicMeter) / 1000D / LITRE_TO_USGALLON
                End If
            End Function
        End Class
        ''' <summary>
        ''' Volume unit in US gallons per minute. Its plain pair only rescales time.
        ''' </summary>
        Protected Class mUSGallonPerMinute
            Inherits AbstractVolumeFlow.Unit

            Public Sub New(ByVal UsesDensity As Boolean)
                MyBase.New("USgpm", "USGallonPerMinute")
                Me.mboolUsesDensity = UsesDensity
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value * 60D
            End Function

            Public Overrides Function FromBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    ' Example: 1 kg/s at 1000 kg/m³ gives 60 × 0.2641720372, about 15.85 USgpm.
                    Return FromBaseUnit(Value) / Density(GalviNor.Units.Density.Unit.KiloPerCubicMeter) * 1000D * LITRE_TO_USGALLON
                End If
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value / 60D
            End Function

            Public Overrides Function ToBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf (Not UnitUtil.IsValidNumber(Density) Or Density.Value < 0D) Then
                    Return Decimal.MaxValue
                Else
                    Return ToBaseUnit(Value) * Density(GalviNor.Units.Density.Unit.KiloPerCubicMeter) / 1000D / LITRE_TO_USGALLON
                End If
            End Function
        End Class
        ''' <summary>
        ''' Volume unit with the same shape as US gallons per second, but using LITRE_TO_IMPGALLON.
        ''' </summary>
        Protected Class mIMPGallonPerSecond
            Inherits AbstractVolumeFlow.Unit

            Public Sub New(ByVal UsesDensity As Boolean)
                MyBase.New("IMPgal/s", "IMP gallon per second")
                Me.mboolUsesDensity = UsesDensity
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value
            End Function

            Public Overrides Function FromBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    ' Example: 1 kg/s at 1000 kg/m³ gives 0.219969157 IMPgal/s.
                    Return FromBaseUnit(Value) / Density(GalviNor.Units.Density.Unit.KiloPerCubicMeter) * 1000D * LITRE_TO_IMPGALLON
                End If
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value
            End Function

            Public Overrides Function ToBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    ' Undoes the conversion above: 0.219969157 IMPgal/s at 1000 kg/m³ gives 1
                    ' kg/s.
                    Return (ToBaseUnit(Value) * Density(GalviNor.Units.Density.Unit.KiloPerCubicMeter) / 1000D) / LITRE_TO_IMPGALLON
                End If
            End Function
        End Class
        ''' <summary>
        ''' Volume unit in imperial gallons per day. Its symbol comes from a symbol index.
        ''' </summary>
        Protected Class mIMPGallonPerDay
            Inherits AbstractVolumeFlow.Unit

            Public Sub New(ByVal UsesDensity As Boolean)
                MyBase.New(STR_IMP_GALLON_PER_DAY, "IMP gallon per day")
                Me.mboolUsesDensity = UsesDensity
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value * 60D * MINUTE_TO_DAY
            End Function

            Public Overrides Function FromBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    ' Example: 1 kg/s at 1000 kg/m³ gives 86400 × 0.219969157, about 19005.34
                    ' imperial gallons per day.
                    Return FromBaseUnit(Value) / Density(GalviNor.Units.Density.Unit.KiloPerCubicMeter) * 1000D * LITRE_TO_IMPGALLON
                End If
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value / 60D / MINUTE_TO_DAY
            End Function

            Public Overrides Function ToBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    Return (ToBaseUnit(Value) * Density(GalviNor.Units.Density.Unit.KiloPerCubicMeter) / 1000D) / LITRE_TO_IMPGALLON
                End If
            End Function
        End Class
        ''' <summary>
        ''' Volume unit in imperial gallons per minute. Like USgpm, it also rejects a negative
        ''' density when converting into kg/s.
        ''' </summary>
        Protected Class mIMPGallonPerMinute
            Inherits AbstractVolumeFlow.Unit

            Public Sub New(ByVal UsesDensity As Boolean)
                MyBase.New("IMPgpm", "IMPGallonPerMinute")
                Me.mboolUsesDensity = UsesDensity
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value * 60D
            End Function

            Public Overrides Function FromBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    ' Example: 1 kg/s at 1000 kg/m³ gives 60 × 0.219969157, about 13.20 IMPgpm.
                    Return FromBaseUnit(Value) / Density(GalviNor.Units.Density.Unit.KiloPerCubicMeter) * 1000D * LITRE_TO_IMPGALLON
                End If
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value / 60D
            End Function

            Public Overrides Function ToBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf (Not UnitUtil.IsValidNumber(Density) Or Density.Value < 0D) Then
                    Return Decimal.MaxValue
                Else
                    Return (ToBaseUnit(Value) * Density(GalviNor.Units.Density.Unit.KiloPerCubicMeter) / 1000D) / LITRE_TO_IMPGALLON
                End If
            End Function
        End Class

        ''' <summary>
        ''' Volume unit. There is no 1000 factor here because the density is already per cubic
        ''' metre.
        ''' </summary>
        Protected Class mCubicMetrePerSeconde
            Inherits AbstractVolumeFlow.Unit

            Public Sub New(ByVal UsesDensity As Boolean)
                MyBase.New("m³/sec", "CubicMetrePerSeconde")
                Me.mboolUsesDensity = UsesDensity
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value
            End Function

            Public Overrides Function FromBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    ' Example: 1 kg/s at 1000 kg/m³ gives 0.001 m³/sec.
                    Return FromBaseUnit(Value) / Density(GalviNor.Units.Density.Unit.KiloPerCubicMeter)
                End If
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value
            End Function

            Public Overrides Function ToBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    ' Undoes the conversion above: 0.001 m³/sec × 1000 = 1 kg/s.
                    Return ToBaseUnit(Value) * Density(GalviNor.Units.Density.Unit.KiloPerCubicMeter)
                End If
            End Function
        End Class
        ''' <summary>
        ''' Volume unit in cubic metres per minute.
        ''' </summary>
        Protected Class mCubicMetrePerMinute
            Inherits AbstractVolumeFlow.Unit

            Public Sub New(ByVal UsesDensity As Boolean)
                MyBase.New("m³/min", "CubicMetrePerMinute")
                Me.mboolUsesDensity = UsesDensity
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value * 60D
            End Function

            Public Overrides Function FromBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    ' Example: 1 kg/s at 1.2 kg/m³ gives 60 / 1.2 = 50 m³/min.
                    Return FromBaseUnit(Value) / Density(GalviNor.Units.Density.Unit.KiloPerCubicMeter)
                End If
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value / 60D
            End Function

            Public Overrides Function ToBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    Return ToBaseUnit(Value) * Density(GalviNor.Units.Density.Unit.KiloPerCubicMeter)
                End If
            End Function
        End Class
        ''' <summary>
        ''' Volume unit in cubic metres per hour.
        ''' </summary>
        Protected Class mCubicMetrePerHour
            Inherits AbstractVolumeFlow.Unit

            Public Sub New(ByVal UsesDensity As Boolean)
                MyBase.New("m³/h", "CubicMetrePerHour")
                Me.mboolUsesDensity = UsesDensity
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value * 60D * 60D
            End Function

            Public Overrides Function FromBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    ' Example: 1 kg/s at 1000 kg/m³ gives 3600 / 1000 = 3.6 m³/h.
                    Return FromBaseUnit(Value) / Density(GalviNor.Units.Density.Unit.KiloPerCubicMeter)
                End If
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value / 60D / 60D
            End Function

            Public Overrides Function ToBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    Return ToBaseUnit(Value) * Density(GalviNor.Units.Density.Unit.KiloPerCubicMeter)
                End If
            End Function
        End Class
        ''' <summary>
        ''' Volume unit in cubic metres per day. Its symbol comes from a symbol index.
        ''' </summary>
        Protected Class mCubicMeterPerDay
            Inherits AbstractVolumeFlow.Unit

            Public Sub New(ByVal UsesDensity As Boolean)
                MyBase.New(STR_CUBIC_METER_PER_DAY, "CubicMetrePerDay")
                Me.mboolUsesDensity = UsesDensity
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value * 60D * MINUTE_TO_DAY
            End Function

            Public Overrides Function FromBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    ' Example: 1 kg/s at 1000 kg/m³ gives 86400 / 1000 = 86.4 cubic metres per
                    ' day.
                    Return FromBaseUnit(Value) / Density(GalviNor.Units.Density.Unit.KiloPerCubicMeter)
                End If
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value / 60D / MINUTE_TO_DAY
            End Function

            Public Overrides Function ToBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    Return ToBaseUnit(Value) * Density(GalviNor.Units.Density.Unit.KiloPerCubicMeter)
                End If
            End Function
        End Class

        ''' <summary>
        ''' Mass unit: 1 kg/s reads as 2.2046 lb/s. The density is only validated.
        ''' </summary>
        Protected Class mPoundsPerSeconde
            Inherits AbstractVolumeFlow.Unit

            Public Sub New(ByVal UsesDensity As Boolean)
                MyBase.New("lb/s", "PoundsPerSeconde")
                Me.mboolUsesDensity = UsesDensity
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value * KILO_TO_POUND
            End Function

            Public Overrides Function FromBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    Return Me.FromBaseUnit(Value)
                End If
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value / KILO_TO_POUND
            End Function

            Public Overrides Function ToBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    Return Me.ToBaseUnit(Value)
                End If
            End Function
        End Class
        ''' <summary>
        ''' Mass unit: 1 kg/s reads as 60 × 2.2046 = 132.276 lb/min.
        ''' </summary>
        Protected Class mPoundsPerMinute
            Inherits AbstractVolumeFlow.Unit

            Public Sub New(ByVal UsesDensity As Boolean)
                MyBase.New("lb/min", "PoundsPerMinute")
                Me.mboolUsesDensity = UsesDensity
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value * 60D * KILO_TO_POUND
            End Function

            Public Overrides Function FromBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    Return Me.FromBaseUnit(Value)
                End If
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value / 60D / KILO_TO_POUND
            End Function

            Public Overrides Function ToBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    Return Me.ToBaseUnit(Value)
                End If
            End Function
        End Class
        ''' <summary>
        ''' Mass unit: 1 kg/s reads as 3600 × 2.2046 = 7936.56 lb/h.
        ''' </summary>
        Protected Class mPoundsPerHour
            Inherits AbstractVolumeFlow.Unit

            Public Sub New(ByVal UsesDensity As Boolean)
                MyBase.New("lb/h", "PoundsPerHour")
                Me.mboolUsesDensity = UsesDensity
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value * 60D * 60D * KILO_TO_POUND
            End Function

            Public Overrides Function FromBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    Return FromBaseUnit(Value)
                End If
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value / 60D / 60D / KILO_TO_POUND
            End Function

            Public Overrides Function ToBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    Return ToBaseUnit(Value)
                End If
            End Function
        End Class

        ''' <summary>
        ''' Volume unit in cubic feet per minute. Its symbol comes from a symbol index. The density
        ''' pair converts through cubic metres and then CUBICMETRE_TO_CUBICFEET.
        ''' </summary>
        Protected Class mcfm
            Inherits AbstractVolumeFlow.Unit

            Public Sub New(ByVal UsesDensity As Boolean)
                MyBase.New(STR_CFM, "Cubic feet minute")
                Me.mboolUsesDensity = UsesDensity
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                ' Without a positive density this only rescales time, so 1 kg/s reads as 60.
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value * 60
            End Function

            Public Overrides Function FromBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    ' Example: 1 kg/s at 1.2 kg/m³ gives 60 / 1.2 × 35.31466247, about 1765.73
                    ' cfm.
                    Return FromBaseUnit(Value) / Density(GalviNor.Units.Density.Unit.KiloPerCubicMeter) * CUBICMETRE_TO_CUBICFEET
                End If
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then Return Decimal.MaxValue Else Return Value / 60D
            End Function

            Public Overrides Function ToBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                If Not UnitUtil.IsValidNumber(Value) Then
                    Return Decimal.MaxValue
                ElseIf Not UnitUtil.IsValidNumber(Density) Then
                    Return Decimal.MaxValue
                Else
                    ' Undoes the conversion above: 1765.7331235 cfm at 1.2 kg/m³ gives 29.4288854
                    ' × 1.2 / 35.31466247 = 1 kg/s.
                    Return ToBaseUnit(Value) * Density(GalviNor.Units.Density.Unit.KiloPerCubicMeter) / CUBICMETRE_TO_CUBICFEET
                End If
            End Function
        End Class

        ''' <summary>
        ''' Shared single instances of every unit. UsesDensity is False for the kilogram, ton and
        ''' pound units and True for the litre, gallon, cubic-metre and cfm units, and that flag is
        ''' what routes Value(unit). They are typed as AUnit, so callers in this class cast them
        ''' with CType before converting.
        ''' </summary>
        Public Shared MetricTonPerHour As AUnit = New Unit.mMetricTonPerHour(False)
        Public Shared KiloPerSecond As AUnit = New Unit.mKiloPerSecond(False)
        Public Shared KiloPerMinute As AUnit = New Unit.mKiloPerMinute(False)
        Public Shared LitrePerMinute As AUnit = New Unit.mLitrePerMinute(True)
        Public Shared LitrePerHour As AUnit = New Unit.mLitrePerHour(True)
        Public Shared LitrePerDay As AUnit = New Unit.mLitrePerDay(True)
        Public Shared USGallonPerSecond As AUnit = New Unit.mUSGallonPerSecond(True)
        Public Shared USGallonPerMinute As AUnit = New Unit.mUSGallonPerMinute(True)
        Public Shared USGallonPerDay As AUnit = New Unit.mUSGallonPerDay(True)
        Public Shared ImpGallonPerSecond As AUnit = New Unit.mIMPGallonPerSecond(True)
        Public Shared ImpGallonPerMinute As AUnit = New Unit.mIMPGallonPerMinute(True)
        Public Shared ImpGallonPerDay As AUnit = New Unit.mIMPGallonPerDay(True)
        Public Shared CubicMetrePerSeconde As AUnit = New Unit.mCubicMetrePerSeconde(True)
        Public Shared CubicMetrePerMinute As AUnit = New Unit.mCubicMetrePerMinute(True)
        Public Shared CubicMetrePerHour As AUnit = New Unit.mCubicMetrePerHour(True)
        Public Shared CubicMetrePerDay As AUnit = New Unit.mCubicMeterPerDay(True)
        Public Shared PoundsPerSeconde As AUnit = New Unit.mPoundsPerSeconde(False)
        Public Shared PoundsPerMinute As AUnit = New Unit.mPoundsPerMinute(False)
        Public Shared PoundsPerHour As AUnit = New Unit.mPoundsPerHour(False)
        Public Shared cfm As AUnit = New Unit.mcfm(True)

        ' Enregistré dans l'unité de base
        Public Shared BaseUnit As AUnit = AbstractVolumeFlow.Unit.KiloPerSecond
        ''' <summary>
        ''' Shared density of 1 in the KiloPerCubicMeter unit.
        ''' </summary>
        Public Shared BaseDensity As Density = New Density(1D, GalviNor.Units.Density.Unit.KiloPerCubicMeter)
    End Class


End Class
