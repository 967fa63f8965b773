' Holds one energy price, always stored as dollars per gigajoule, and converts it on demand to
' energy, mass or volume price units. Input enters through the constructors, UpdateProperties or
' CurrentUnitDenotation, where the chosen EnergyUnit's ToBaseUnit turns it into $/GJ; output
' leaves through Value(Unit), which calls that unit's FromBaseUnit. Energy units only rescale by
' their size in gigajoules, while mass and volume units pass through FromMassCostToBaseUnit and
' FromBaseUnitToMassCost, which use the instance's HHV in kJ/kg, with the density in kg/m³ adding
' the step from mass to volume. Because that HHV and density are shared by every conversion, they
' must be in place before a mass or volume value is entered. The UnitUtil sentinels Null and
' NegativeValue are stored unconverted, and each unit is one shared instance that the combo box
' fillers find by reference.
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices

''' <summary>
''' Represents an Energy cost with different measurement units
''' </summary>
''' <remarks>Special units (like dollar per barrel or, dollar per cubic metre)
''' should be handled by some kind of static "converter" class 
''' </remarks>
Public Class EnergyCost
    Implements ICloneable, IDisposable
    Public Const Denotation As String = "Energy Cost"
    ''' <summary>
    ''' Density in kg/m³ used only by the volume units; the constructors replace this field with a
    ''' copy of the density passed in, or of a 1 kg/m³ default when none is given.
    ''' </summary>
    Protected mobjDensity As New Density(1, Density.Unit.KiloPerCubicMeter)
    ''' <summary>
    ''' Higher heating value in kJ/kg, the only link between energy-based and mass-based prices;
    ''' every $/kg, $/t, $/lb and volume conversion scales by it.
    ''' </summary>
    Protected mobjHHV As New LatentHeat(0, LatentHeat.Unit.KiloJouleKilo)
    ''' <summary>
    ''' The price held in $/GJ, or one of the UnitUtil sentinels Null and NegativeValue stored
    ''' unchanged; every reading is converted from this single field.
    ''' </summary>
    Protected mdecBaseUnitValue As Decimal = 0
    ''' <summary>
    ''' Unit used by the parameterless Value getter, ToString and Equals; it governs how the stored
    ''' number is read, not how it is stored.
    ''' </summary>
    Protected mobjCurrentUnit As EnergyCost.EnergyUnit = EnergyCost.GetBaseUnit

    ''' <summary>
    ''' Provides a base unit value that should be used for arithmetic.
    ''' </summary>
    Public Shared ReadOnly Property GetBaseUnit() As EnergyCost.EnergyUnit
        Get
            ' Every ToBaseUnit and FromBaseUnit pair converts to and from this unit, which is why
            ' the mGigaJoule conversions are the identity.
            Return EnergyUnit.DollarPerGigaJoule
        End Get
    End Property
    ''' <summary>
    ''' Provides a special instance that represents Null
    ''' </summary>
    Public Shared ReadOnly Property Null() As EnergyCost
        Get
            ' Builds a fresh instance on each call, so reference comparison against it never
            ' matches; because the constructor stores UnitUtil.Null without converting it, every
            ' Value read on the result returns UnitUtil.Null.
            Return New EnergyCost(UnitUtil.Null _
                               , New LatentHeat(UnitUtil.Null) _
                                 , EnergyUnit.DollarPerGigaJoule _
                                 , Nothing)
        End Get
    End Property

    ''' <summary>
    ''' Gets the value set in the unit provided.
    ''' </summary>
    Public ReadOnly Property Value(ByVal Unit As EnergyCost.EnergyUnit) As Decimal
        Get

            ' OK ends up False only when the requested unit is not $/kWh and the HHV is rejected
            ' by UnitUtil.IsValidDenominator.
            Dim OK As Boolean = True

            ' A sentinel or otherwise invalid base value ends the read before any conversion, so a
            ' Null cost stays Null in whatever unit is asked for.
            If Not UnitUtil.IsValidNumber(mdecBaseUnitValue) Then
                Return UnitUtil.Null
            ElseIf Unit Is Nothing Then
                Return UnitUtil.Null
            End If
            If Not (Unit Is EnergyUnit.DollarPerKiloWattHour) _
                AndAlso Not UnitUtil.IsValidDenominator(mobjHHV, LatentHeat.Unit.KiloJouleKilo) Then
                OK = False
            End If
            ' Because And does not short-circuit, all three operands are evaluated, the HHV read
            ' included. Null is returned here only for units whose IsMass is True (mass and volume
            ' units) when the HHV is both rejected as a denominator and not positive; other HHV
            ' problems reach FromBaseUnit, which then works through a MassCost built from
            ' UnitUtil.Null.
            If Unit.IsMass And Not OK _
                 And mobjHHV.Value(LatentHeat.Unit.KiloJouleKilo) <= 0 Then
                Return UnitUtil.Null
            End If

            ' Example: a base of 10 $/GJ with an HHV of 20000 kJ/kg read in $/kg gives 10 /
            ' 1000000 * 20000 = 0.2; read in $/kWh it gives 10 * 0.0036 = 0.036.
            Return Unit.FromBaseUnit(mdecBaseUnitValue, mobjHHV, mobjDensity)

        End Get
    End Property

    ''' <summary>
    ''' Selecting by symbol only repoints the display unit and keeps the stored $/GJ number, so the
    ''' same cost is then read in the new unit. The match ignores case, and a null, empty or unknown
    ''' symbol leaves the unit unchanged.
    ''' </summary>
    Public Property CurrentUnitSymbol() As String
        Get
            Return mobjCurrentUnit.Symbol
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                ' Only units listed in AllUnits are searched, so $/MJ, $/kJ, $/cal and $/kCal can
                ' never be chosen here.
                For Each Unit As EnergyCost.EnergyUnit In EnergyCost.EnergyUnit.AllUnits
                    If Unit.Symbol.ToLower.Equals(value.ToLower) Then
                        mobjCurrentUnit = Unit
                        Return
                    End If
                Next
            End If
        End Set
    End Property


    ''' <summary>
    ''' Gets the value set in the unit provided.
    ''' </summary>
    ''' <param name="Decimales">Total number of decimale.</param>
    ''' <returns>Return the value with the number of decimals </returns>
    Public ReadOnly Property Value(ByVal Unit As EnergyCost.EnergyUnit, ByVal Decimales As Integer) As Decimal
        Get
            ' Only the Null sentinel is caught here; every other invalid state is left to the
            ' checks in Value(Unit).
            If mdecBaseUnitValue = UnitUtil.Null Then
                Return UnitUtil.Null
            End If
            ' The unrounded figure comes from Value(Unit), so all of its validity checks run
            ' before rounding.
            Dim tempValue As Decimal = (Value(Unit))
            ' Math.Round on a Decimal rounds midpoints to the even digit: 0.125 to 2 decimals
            ' gives 0.12, while 0.135 gives 0.14.
            Return Math.Round(tempValue, Decimales)
        End Get
    End Property

    ''' <summary>
    ''' Gets the value in the current unit; sets the value in the base unit.
    ''' </summary>
    ''' <remarks>You should not use this value directly for any calculations.</remarks>
    Public Property Value() As Decimal
        Get
            ' Reading converts the stored $/GJ number into whatever unit is current at the time of
            ' the call.
            Return Value(mobjCurrentUnit)
        End Get
        Set(ByVal Value As Decimal)
            ' The setter stores its argument as $/GJ without any conversion: with $/kWh current,
            ' setting 5 and reading back gives 5 * 0.0036 = 0.018. UpdateProperties is the path
            ' that converts a value entered in a given unit.
            mdecBaseUnitValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets the HHV set in the base unit.
    ''' </summary>
    ''' <remarks>You should not use this value directly for any calculations.</remarks>
    Public Property HHV() As LatentHeat
        Get
            ' Returns the held object itself, so changes made to it through this reference affect
            ' later conversions of this cost.
            Return mobjHHV
        End Get
        Set(ByVal Value As LatentHeat)
            ' The object is stored as given rather than copied, and the stored $/GJ number is not
            ' recomputed, so readings in mass and volume units change with the new HHV while
            ' energy-unit readings stay the same.
            mobjHHV = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets the density set in the base unit.
    ''' </summary>
    ''' <remarks>You should not use this value directly for any calculations.</remarks>
    Public Property Density() As Density
        Get
            ' Returns the held object itself, so changes to it alter later volume conversions of
            ' this cost.
            Return mobjDensity
        End Get
        Set(ByVal Value As Density)
            ' Stored as given and not copied; only $/l, $/bbl and $/m³ read the density. Assigning
            ' Nothing sends those units' FromBaseUnit into the no-density branches, which return
            ' the $/kg figure.
            mobjDensity = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the current unit used to provide the value.
    ''' </summary>
    Public Property CurrentUnitDenotation() As String
        Get
            ' Denotation is the language-independent name of the unit, unlike Symbol.
            Return mobjCurrentUnit.Denotation
        End Get
        Set(ByVal value As String)
            ' value must not be Nothing, since ToLower is called on it; matching ignores case,
            ' searches only AllUnits, and an unknown denotation leaves both unit and value
            ' unchanged.
            For Each Unit As EnergyCost.EnergyUnit In EnergyCost.EnergyUnit.AllUnits
                If Unit.Denotation.ToLower.Equals(value.ToLower) Then
                    mobjCurrentUnit = Unit
                    'change the base value to correspond to the new unit...
                    mdecBaseUnitValue = mobjCurrentUnit.ToBaseUnit(mdecBaseUnitValue, mobjHHV, mobjDensity)
                    Return
                End If
            Next
        End Set
    End Property

    ''' <summary>
    ''' Retrieves the decimal precision bonus for the current unit.
    ''' </summary>
    Public ReadOnly Property CurrentUnitDecimalPrecisionBonus() As Integer
        Get
            ' Read from the current unit, so the bonus changes whenever CurrentUnitSymbol or
            ' CurrentUnitDenotation switches units.
            Return mobjCurrentUnit.DecimalPrecisionBonus
        End Get
    End Property

    Public Sub New()
        ' A zero cost in $/GJ with an HHV of 0 kJ/kg and the 1 kg/m³ default density.
        Me.New(0, New LatentHeat(0, LatentHeat.Unit.KiloJouleKilo))
    End Sub

    Public Sub New(ByVal Value As Decimal, ByVal Unit As EnergyCost.EnergyUnit)
        ' With no HHV, the main constructor stores an HHV built from UnitUtil.Null, so a mass or
        ' volume value entered here converts through that HHV; energy-unit values convert
        ' normally.
        Me.New(Value, Nothing, Unit, Nothing)
    End Sub

    Public Sub New(ByVal Value As Decimal, ByVal HHV As LatentHeat)
        ' The value is taken as $/GJ, so the HHV given here only matters for later mass and volume
        ' reads.
        Me.New(Value, HHV, EnergyUnit.DollarPerGigaJoule _
               , New Density(1, Density.Unit.KiloPerCubicMeter))
    End Sub

    ''' <summary>
    ''' Initializes a new instance of a 'EnergyCost' object.
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <param name="Unit"></param>
    Public Sub New(ByVal Value As Decimal _
                       , ByVal HHV As LatentHeat _
                       , ByVal Unit As EnergyCost.EnergyUnit _
                       , Optional ByVal Density As Density = Nothing)
        ' The unit is dereferenced for the conversion below, so a missing unit is rejected before
        ' any field is set.
        If Unit Is Nothing Then Throw New System.ArgumentNullException("Unit is nothing")
        If Density Is Nothing Then Density = New Density(1, Density.Unit.KiloPerCubicMeter) 'set default density for volume cost

        ' HHV and density are copied so later changes to the caller's objects do not alter this
        ' cost; these copies are what Dispose releases.
        If HHV IsNot Nothing Then
            mobjHHV = New LatentHeat(HHV)
        Else
            mobjHHV = New LatentHeat(UnitUtil.Null)
        End If

        mobjDensity = New Density(Density)

        ' Sentinels bypass conversion, because scaling them through ToBaseUnit would turn them
        ' into ordinary numbers. HHV and density are assigned above this step because the
        ' conversion reads them.
        If Value = UnitUtil.Null Then
            mdecBaseUnitValue = Value
        ElseIf Value = UnitUtil.NegativeValue Then
            mdecBaseUnitValue = Value
        Else
            ' Examples: 0.036 $/kWh becomes 0.036 / 0.0036 = 10 $/GJ; 0.2 $/kg with an HHV of
            ' 20000 kJ/kg becomes 0.2 / 20000 * 1000000 = 10 $/GJ.
            mdecBaseUnitValue = Unit.ToBaseUnit(Value, mobjHHV, mobjDensity)
        End If

        ' Set last; from here on the unit only governs how the value is read, displayed and
        ' compared.
        mobjCurrentUnit = Unit

    End Sub

    ''' <summary>
    ''' Copy constructor
    ''' </summary>
    ''' <param name="Copie">Object to copy</param>
    Public Sub New(ByVal Copie As EnergyCost)
        ' HHV and density are copied through their copy constructors, while the unit reference is
        ' shared because each unit is a single shared instance.
        mobjDensity = New Density(Copie.mobjDensity)
        mobjHHV = New LatentHeat(Copie.mobjHHV)
        mdecBaseUnitValue = Copie.mdecBaseUnitValue
        mobjCurrentUnit = Copie.mobjCurrentUnit 'We can directly set the value as EnergyUnit is a Protected Class
    End Sub

    ''' <summary>
    ''' The copy gets its own HHV and density objects; callers receive Object and must cast it back
    ''' to EnergyCost.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Return New EnergyCost(Me)
    End Function

    ''' <summary>
    ''' Converts an Energy cost to a Massic cost
    ''' </summary>
    ''' <remarks>Unavoidable conversion. Uses the HHV to convert.</remarks>
    Public Function ToMassCost() As MassCost
        ' Goes through Value with $/kg, so an invalid base value or an HHV rejected there yields a
        ' MassCost built from UnitUtil.Null. Example: 10 $/GJ at 20000 kJ/kg gives 0.2 $/kg.
        Return New MassCost(Me.Value(EnergyUnit.DollarPerKilo), MassCost.Unit.DollarPerKilo)
    End Function


    ''' <summary>
    ''' Overload ToString to display cost and unit
    ''' Ex.      13.084 €/GJ
    ''' </summary>
    ''' <returns>The decimal value and the unit as a string</returns>
    Public Overrides Function ToString() As String
        ' The number is shown in the current unit and unrounded; the density and HHV text comes
        ' from their own ToString overrides.
        Return Value(mobjCurrentUnit).ToString & " " & mobjCurrentUnit.Symbol _
            & "(@ density: " & mobjDensity.ToString & "HHV:" & mobjHHV.ToString() & ")"
    End Function

    ''' <remarks>
    ''' We will handle the cases in the Equals method.
    ''' </remarks>
    Public Shared Operator <>(ByVal m1 As EnergyCost _
                              , ByVal m2 As EnergyCost) As Boolean

        ' Delegates entirely to the = operator, so the same Nothing rules apply in reverse.
        Return Not (m1 = m2)

    End Operator

    ''' <remarks>
    ''' We will handle the cases in the Equals method.
    ''' </remarks>
    Public Shared Operator =(ByVal m1 As EnergyCost _
                             , ByVal m2 As EnergyCost) As Boolean
        ' Two Nothing operands are equal; when only m2 is Nothing, Equals returns False; when only
        ' m1 is Nothing, the final Return False applies.
        If m1 Is Nothing And m2 Is Nothing Then Return True 'null = null is true
        If m1 IsNot Nothing Then Return m1.Equals(m2)
        Return False

    End Operator

    ''' <remarks>
    ''' The equal operator '=' must be overloaded as well).
    ''' </remarks>
    Public Overloads Function Equals(ByVal other As EnergyCost) As Boolean

        ' Two costs are equal when they share the current unit's symbol and the stored $/GJ
        ' number; HHV and density are ignored, so costs differing only in HHV are equal even
        ' though their $/kg readings differ.
        If other Is Nothing Then
            Return False
        ElseIf Not Me.CurrentUnitSymbol.Equals(other.CurrentUnitSymbol) Then
            Return False
        ElseIf Not Me.mdecBaseUnitValue.Equals(other.mdecBaseUnitValue) Then
            Return False
        End If

        Return True

    End Function

    ''' <remarks>
    ''' If you overload Equal, you must overload GetHashCode()
    ''' </remarks>
    Public Overrides Function GetHashCode() As Integer

        ' Only the base value is hashed; objects equal under Equals share that value and therefore
        ' share a hash, and Decimal gives 10.0 and 10.00 the same hash.
        Return mdecBaseUnitValue.GetHashCode

    End Function
    ''' <summary>
    ''' Updates the current properties
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <param name="Unit"></param>
    Public Sub UpdateProperties(ByVal Value As Decimal _
                                , ByVal Unit As EnergyCost.EnergyUnit)

        ' Unlike the constructor, a missing unit raises InvalidOperationException here.
        If Unit Is Nothing Then
            Throw New InvalidOperationException("BaseUnit is nothing")
        End If

        ' The unit is switched before conversion, and the HHV and density already held are reused,
        ' so they must be updated first when entering a mass or volume value.
        mobjCurrentUnit = Unit

        ' Same sentinel handling as the constructor: Null and NegativeValue are stored without
        ' conversion.
        If Value = UnitUtil.Null Then
            mdecBaseUnitValue = Value
        ElseIf Value = UnitUtil.NegativeValue Then
            mdecBaseUnitValue = Value
        Else
            mdecBaseUnitValue = Unit.ToBaseUnit(Value, mobjHHV, mobjDensity)
        End If


    End Sub

    ''' <summary>
    ''' Converts a value in dollar per gigaJoule to a dollar per kilo.
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <param name="HHV"></param>
    ''' <remarks>This conversion is usually unavoidable conversion and usually depends on a particular case.</remarks>
    Private Shared Function FromBaseUnitToMassCost(ByVal Value As Decimal _
                                                   , ByVal HHV As LatentHeat) _
                                                   As MassCost


        ' HHV validity here uses UnitUtil.IsValidNumber, a different test from the
        ' IsValidDenominator check in the inverse conversion below.
        If Not UnitUtil.IsValidNumber(HHV) Then
            Return New MassCost(UnitUtil.Null, MassCost.Unit.DollarPerKilo)
        Else
            ' 1 GJ = 1000000 kJ, so $/GJ divided by 1000000 gives $/kJ, and multiplying by kJ/kg
            ' gives $/kg: 10 $/GJ at 20000 kJ/kg gives 0.2 $/kg. The result is returned as a
            ' MassCost so callers can read it per kilo, metric ton or pound.
            Return New MassCost(Value / 1000000 * HHV.Value(LatentHeat.Unit.KiloJouleKilo), MassCost.Unit.DollarPerKilo)
        End If

    End Function

    ''' <summary>
    ''' Converts a value in dollar per kilo to dollar per gigaJoule (the base unit). Uses the HHV.
    ''' </summary>
    ''' <param name="Cost"></param>
    ''' <param name="HHV"></param>
    ''' <remarks>This conversion also depends on many factors and is usually unavoidable</remarks>
    Private Shared Function FromMassCostToBaseUnit(ByVal Cost As MassCost _
                                                   , ByVal HHV As LatentHeat) _
                                                   As Decimal

        ' The HHV is the divisor here, so it is checked with UnitUtil.IsValidDenominator and
        ' UnitUtil.Null is returned when it is rejected.
        If Not UnitUtil.IsValidDenominator(HHV, LatentHeat.Unit.KiloJouleKilo) Then
            Return UnitUtil.Null
        Else
            ' Division runs before multiplication: 0.2 $/kg / 20000 kJ/kg = 0.00001 $/kJ, times
            ' 1000000 = 10 $/GJ. MassCost supplies the cost in $/kg whatever unit it was built
            ' with.
            Return Cost.Value(MassCost.Unit.DollarPerKilo) / HHV.Value(LatentHeat.Unit.KiloJouleKilo) * 1000000
        End If

    End Function
    ''' <summary>
    ''' Finds the unit matching the provided symbol.
    ''' </summary>
    ''' <param name="Symbol"></param>
    Public Shared Function SymbolToUnit(ByVal Symbol As String) As EnergyCost.EnergyUnit
        ' Matching is exact and case-sensitive, unlike the CurrentUnitSymbol setter, and covers
        ' only AllUnits; an unmatched symbol returns Nothing, which the EnergyCost constructors
        ' reject with ArgumentNullException.
        For Each Element As EnergyCost.EnergyUnit In EnergyCost.EnergyUnit.AllUnits
            If Element.Symbol.Equals(Symbol) Then Return Element
        Next

        Return Nothing
    End Function
    ''' <summary>
    ''' Fills the passed in combobox with the items in this enumerator.
    ''' </summary>
    ''' <param name="Combo"></param>
    Public Shared Sub FeedUnitsToComboBox(ByVal Combo As System.Windows.Forms.ComboBox _
                                               , ByVal Index As Integer _
                                               , Optional ByVal DefaultUnit As EnergyCost.EnergyUnit = Nothing _
                                               , Optional ByVal IsMass As Boolean = True)
        ' Grouping(Index) decides which units are offered and in what order; GetBaseUnit only
        ' supplies an instance to call Grouping on, since Grouping reads no instance state.
        Combo.Items.Clear()
        Dim Units As List(Of EnergyCost.EnergyUnit) = EnergyCost.GetBaseUnit.Grouping(Index)

        ' With IsMass False, every unit whose IsMass is True is hidden, which covers the volume
        ' units $/l, $/bbl and $/m³ as well as $/kg, $/t and $/lb.
        If IsMass Then
            ' Affiche Toutes les Unit 
            For Each Unit As EnergyCost.EnergyUnit In Units
                ' Items are symbol strings, so the chosen unit has to be recovered from the
                ' selected text, for instance with SymbolToUnit.
                Combo.Items.Add(Unit.Symbol)
            Next
        Else
            ' Affiche Toutes les Unit Autre que Masse 
            For Each Unit As EnergyCost.EnergyUnit In Units
                If Not Unit.IsMass Then
                    Combo.Items.Add(Unit.Symbol)
                End If
            Next
        End If

        ' With no default, the first unit of the group is selected; a default outside the group
        ' leaves nothing selected, because the list was just cleared.
        If DefaultUnit Is Nothing Then
            Combo.SelectedItem = Units(0).Symbol
        ElseIf Units.Contains(DefaultUnit) Then
            Combo.SelectedItem = DefaultUnit.Symbol
        End If

    End Sub

    ''' <summary>
    ''' Fills the passed in combobox with the items in this enumerator.
    ''' </summary>
    ''' <param name="Combo"></param>
    Public Shared Sub FeedUnitsToComboBox(ByVal Combo As System.Windows.Controls.ComboBox _
                                               , ByVal Index As Integer _
                                               , Optional ByVal DefaultUnit As EnergyCost.EnergyUnit = Nothing _
                                               , Optional ByVal IsMass As Boolean = True)

        ' Items here are the unit objects themselves; the control displays them through
        ' EnergyUnit.ToString, which returns the symbol, and SelectedItem yields the unit
        ' directly.
        Combo.Items.Clear()
        Dim Units As List(Of EnergyCost.EnergyUnit) = EnergyCost.GetBaseUnit.Grouping(Index)

        If IsMass Then
            ' Affiche Toutes les Unit 
            For Each Unit As EnergyCost.EnergyUnit In Units
                Combo.Items.Add(Unit)
            Next
        Else
            ' Affiche Toutes les Unit Autre que Masse 
            For Each Unit As EnergyCost.EnergyUnit In Units
                If Not Unit.IsMass Then
                    Combo.Items.Add(Unit)
                End If
            Next
        End If

        ' Same default-selection rule as the Windows Forms overload: with no default, the group's
        ' first unit is picked.
        If DefaultUnit Is Nothing Then
            Combo.SelectedItem = Units(0)
        ElseIf Units.Contains(DefaultUnit) Then
            Combo.SelectedItem = DefaultUnit
        End If

    End Sub

    ''' <summary>
    ''' Determines whether the value passed in is a valid Energy Cost.
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns>True if the value provided is a valid Energy Cost, false otherwise</returns>
    ''' <remarks>This is a valid energy cost, regardless of the unit used to provide the value.</remarks>
    Public Shared Function IsValidNumber(ByVal Value As EnergyCost) As Boolean
        ' The test runs on the value converted to the current unit, so a valid $/GJ number still
        ' fails when the conversion to a mass or volume unit returns UnitUtil.Null.
        If Value Is Nothing Then
            Return False
        ElseIf Value.Value = UnitUtil.Null Then
            Return False
        ElseIf Value.Value = UnitUtil.NegativeValue Then
            Return False
        End If

        Return True
    End Function

#Region " Nested Class "

    ''' <summary>
    ''' Provides a base class to manage the different Energy Cost measurement units.
    ''' </summary>
    Public MustInherit Class EnergyUnit


#Region " Constants "

        ''' <summary>
        ''' These are resource indexes, not symbols: units built with them look up their symbol
        ''' through Language.GetString, so $/t and $/bbl are displayed in the current language.
        ''' </summary>
        Protected Const STR_DOLLAR_PER_TON As Integer = 11041
        Protected Const STR_DOLLAR_PER_BARREL As Integer = 149

#End Region

#Region " Instance Variables "

        ''' <summary>
        ''' Used as the symbol only when _SymbolIndex is 0.
        ''' </summary>
        Protected mstrSymbol As String = ""
        Protected mstrDenotation As String = ""
        ''' <summary>
        ''' Extra decimal places a display may add for this unit; every unit defined below leaves it
        ''' at the constructor default of 0.
        ''' </summary>
        Protected mintDecimalPrecisionBonus As Integer = 0

        ''' <summary>
        ''' Holds a value used to retrieve a string from the language resource file.
        ''' </summary>
        <CLSCompliant(False)> _
        Protected _SymbolIndex As Integer = 0

#End Region

#Region " Instances "
        '$/GJ
        Public Shared DollarPerGigaJoule As EnergyCost.EnergyUnit = New mGigaJoule()

        '$/MJ
        Public Shared DollarPerMegaJoule As EnergyCost.EnergyUnit = New mMegaJoule()

        '$/kJ
        Public Shared DollarPerKiloJoule As EnergyCost.EnergyUnit = New mKiloJoule()

        '$/cal
        Public Shared DollarPerCal As EnergyCost.EnergyUnit = New mCal()

        '$/kCal
        Public Shared DollarPerKiloCal As EnergyCost.EnergyUnit = New mKiloCal()

        '$/J
        Public Shared DollarPerJoule As EnergyCost.EnergyUnit = New mJoule()

        ' In currencies per ton
        Public Shared DollarPerKilo As EnergyCost.EnergyUnit = New mKilo()

        ''' <summary>
        ''' The $/t instance takes its symbol from the resource index STR_DOLLAR_PER_TON rather than
        ''' from a fixed string.
        ''' </summary>
        Public Shared DollarPerTon As EnergyCost.EnergyUnit = New mTon()

        Public Shared DollarPerPound As EnergyCost.EnergyUnit = New mPound()

        ''' <summary>
        ''' $/MMBtu appears in screen groupings 1, 2 and 4 but not in 3.
        ''' </summary>
        Public Shared DollarPerMMBtu As EnergyCost.EnergyUnit = New mMMBTU()

        Public Shared DollarPerBtu As EnergyCost.EnergyUnit = New mBtu()

        'In currencies per volume
        Public Shared DollarPerLitre As EnergyCost.EnergyUnit = New mLitre()

        ''' <summary>
        ''' The $/bbl instance also takes its symbol from a resource index, STR_DOLLAR_PER_BARREL.
        ''' </summary>
        Public Shared DollarPerBarrel As EnergyCost.EnergyUnit = New mBarrel()

        ''' <summary>
        ''' $/m³ converts through the density alone, while $/l and $/bbl add the 1000 litres per
        ''' cubic metre factor.
        ''' </summary>
        Public Shared DollarPerCubicMetre As EnergyCost.EnergyUnit = New mCubicMetre()

        'In Currency per Energy into a combustion system
        Public Shared DollarPerKiloWattHour As EnergyCost.EnergyUnit = New mKiloWattHour()

        ''' <summary>
        ''' $/MWh is offered only by AllUnits and screen grouping 4.
        ''' </summary>
        Public Shared DollarPerMegaWattHour As EnergyCost.EnergyUnit = New mMegaWattHour()

#End Region

#Region " Conversion Factors "

        Friend Const KILOGRAM_TO_POUND As Decimal = 2.2046D
        ''' <summary>
        ''' 1 MMBtu = 1.05506 GJ, so a $/MMBtu price divided by it gives $/GJ: 5 / 1.05506 ≈ 4.739.
        ''' </summary>
        Friend Const MMBTU_TO_GIGAJOULE As Decimal = 1.05506D

        ''' <summary>
        ''' Each factor is the named unit's size in gigajoules; ToBaseUnit divides a price by it and
        ''' FromBaseUnit multiplies, e.g. 0.01 $/MJ / 0.001 = 10 $/GJ.
        ''' </summary>
        Friend Const MEGAJOULE_TO_GIGAJOULE As Decimal = 0.001D
        Friend Const KILOJOULE_TO_GIGAJOULE As Decimal = 0.000001D
        Friend Const JOULE_TO_GIGAJOULE As Decimal = 0.000000001D
        ''' <summary>
        ''' The calorie factors use 4.184 J per calorie.
        ''' </summary>
        Friend Const CALORIE_TO_GIGAJOULE As Decimal = 0.000000004184D
        Friend Const KILOCALORIE_TO_GIGAJOULE As Decimal = 0.000004184D
        Friend Const BTU_TO_GIGAJOULE As Decimal = 0.00000105506D

        ''' <summary>
        ''' Used by $/l and $/bbl to move between litres and the kg/m³ density.
        ''' </summary>
        Friend Const LITRE_PER_CUBIC_METRE As Decimal = 1000D

        ''' <summary>
        ''' 1 kWh = 3.6 MJ = 0.0036 GJ, and 1 MWh = 3.6 GJ.
        ''' </summary>
        Friend Const KILOWATTHOUR_TO_GIGAJOULE As Decimal = 0.0036D
        Friend Const MEGAWATTHOUR_TO_GIGAJOULE As Decimal = 3.6D


#End Region

        ''' <summary>
        ''' Both constructors are private, so only classes nested inside EnergyUnit can derive from
        ''' it, which keeps the set of units closed to those nested classes.
        ''' </summary>
        Private Sub New(ByVal Symbol As String _
                        , ByVal Denotation As String _
                        , Optional ByVal DecimalPrecision As Integer = 0)
            mstrSymbol = Symbol
            mstrDenotation = Denotation
            mintDecimalPrecisionBonus = DecimalPrecision
        End Sub

        ''' <summary>
        ''' The symbol is left empty and resolved later from the language resources by index, so its
        ''' text follows the language selected when it is read.
        ''' </summary>
        Private Sub New(ByVal SymbolIndex As Integer _
                        , ByVal Denotation As String _
                        , Optional ByVal DecimalPrecision As Integer = 0)
            mstrSymbol = ""
            _SymbolIndex = SymbolIndex
            mstrDenotation = Denotation
            mintDecimalPrecisionBonus = DecimalPrecision
        End Sub

        ''' <summary>
        ''' The fixed, language-independent name matched by the CurrentUnitDenotation setter.
        ''' </summary>
        Public ReadOnly Property Denotation() As String
            Get
                Return mstrDenotation
            End Get
        End Property

        Public ReadOnly Property Symbol() As String
            Get
                ' A nonzero index takes precedence over mstrSymbol, and LanguageSelection.Current
                ' is read on every access, so the same unit can report different symbols over
                ' time.
                If _SymbolIndex <> 0 Then
                    Return Language.GetString(_SymbolIndex, LanguageSelection.Current)
                Else
                    Return mstrSymbol
                End If
            End Get
        End Property

        Public Overrides Function ToString() As String
            ' The WPF combo box displays each unit through this override.
            Return Me.Symbol
        End Function

        ''' <summary>
        '''Property to get decimal percision for each unit
        ''' </summary>
        Public ReadOnly Property DecimalPrecisionBonus() As Integer
            Get
                Return mintDecimalPrecisionBonus
            End Get
        End Property


        ''' <summary>
        ''' A list of all Units
        ''' </summary>
        Public Shared Function AllUnits() As System.Collections.Generic.IEnumerable(Of EnergyCost.EnergyUnit)

            ' Builds a new list on each call, in the order combo boxes show the units; $/MJ, $/kJ,
            ' $/cal and $/kCal are not in it, so symbol and denotation lookups cannot reach them.
            Return New List(Of EnergyCost.EnergyUnit) _
                (New EnergyCost.EnergyUnit() _
                         {EnergyCost.EnergyUnit.DollarPerGigaJoule _
                          , EnergyCost.EnergyUnit.DollarPerKilo _
                          , EnergyCost.EnergyUnit.DollarPerTon _
                          , EnergyCost.EnergyUnit.DollarPerPound _
                          , EnergyCost.EnergyUnit.DollarPerMMBtu _
                          , EnergyCost.EnergyUnit.DollarPerLitre _
                          , EnergyCost.EnergyUnit.DollarPerBarrel _
                          , EnergyCost.EnergyUnit.DollarPerCubicMetre _
                          , EnergyCost.EnergyUnit.DollarPerKiloWattHour _
                          , EnergyCost.EnergyUnit.DollarPerMegaWattHour _
                          , EnergyCost.EnergyUnit.DollarPerJoule _
                          , EnergyCost.EnergyUnit.DollarPerBtu _
                          })

        End Function

        ''' <summary>
        ''' A list of the grouping of all units, per need or subject
        ''' </summary>
        ''' <param name="Index"></param>
        Public ReadOnly Property Grouping(ByVal Index As Integer) As System.Collections.Generic.IEnumerable(Of EnergyCost.EnergyUnit)
            Get
                ' Zero, negative and any index above 4 all yield the full AllUnits list.
                If Index <= 0 Then
                    Return AllUnits()
                End If

                Dim Units As List(Of EnergyCost.EnergyUnit)

                ' The first unit added in each case becomes the combo box default when no default
                ' unit is passed: $/GJ for 1 and 2, $/kWh for 3 and 4.
                Select Case Index
                    Case 1 ' PrecurorScreen
                        Units = New List(Of EnergyCost.EnergyUnit)
                        Units.Add(EnergyCost.EnergyUnit.DollarPerGigaJoule)
                        Units.Add(EnergyCost.EnergyUnit.DollarPerKilo)
                        Units.Add(EnergyCost.EnergyUnit.DollarPerTon)
                        Units.Add(EnergyCost.EnergyUnit.DollarPerPound)
                        Units.Add(EnergyCost.EnergyUnit.DollarPerMMBtu)
                        Units.Add(EnergyCost.EnergyUnit.DollarPerLitre)
                        Units.Add(EnergyCost.EnergyUnit.DollarPerBarrel)
                        Units.Add(EnergyCost.EnergyUnit.DollarPerCubicMetre)

                    Case 2 'SensitivityScreen
                        Units = New List(Of EnergyCost.EnergyUnit)
                        Units.Add(EnergyCost.EnergyUnit.DollarPerGigaJoule)
                        Units.Add(EnergyCost.EnergyUnit.DollarPerKilo)
                        Units.Add(EnergyCost.EnergyUnit.DollarPerTon)
                        Units.Add(EnergyCost.EnergyUnit.DollarPerPound)
                        Units.Add(EnergyCost.EnergyUnit.DollarPerMMBtu)

                    Case 3 'ACCScreen
                        Units = New List(Of EnergyCost.EnergyUnit)
                        Units.Add(EnergyCost.EnergyUnit.DollarPerKiloWattHour)
                        Units.Add(EnergyCost.EnergyUnit.DollarPerGigaJoule)
                    Case 4 'TpiView
                        Units = New List(Of EnergyCost.EnergyUnit)
                        Units.Add(EnergyCost.EnergyUnit.DollarPerKiloWattHour)
                        Units.Add(EnergyCost.EnergyUnit.DollarPerMegaWattHour)
                        Units.Add(EnergyCost.EnergyUnit.DollarPerGigaJoule)
                        Units.Add(EnergyCost.EnergyUnit.DollarPerMegaJoule)
                        Units.Add(EnergyCost.EnergyUnit.DollarPerMMBtu)

                    Case Else
                        Units = AllUnits()
                End Select

                ' The result is a List in every case, which the combo fillers depend on when they
                ' assign it to a List variable.
                Return Units
            End Get
        End Property

#Region " MustOverride "

        ''' <summary>
        ''' True for the mass units and also for the three volume units; Value and the combo fillers
        ''' use it to single out prices that need an HHV. Overrides implement FromBaseUnit and
        ''' ToBaseUnit as inverses around $/GJ: energy units ignore HHV and density, mass units use
        ''' the HHV, and volume units use both.
        ''' </summary>
        Public MustOverride ReadOnly Property IsMass() As Boolean

        ''' <summary>
        ''' Converts a value from the base unit to this current unit
        ''' </summary>
        ''' <param name="Value"></param>
        ''' <param name="HHV"></param>
        ''' <param name="Density"></param>
        Public MustOverride Function FromBaseUnit(ByVal Value As Decimal _
                                                  , ByVal HHV As LatentHeat _
                                                  , Optional ByVal Density As Density = Nothing) As Decimal

        ''' <summary>
        ''' Converts a value from this unit to the base unit.
        ''' </summary>
        ''' <param name="Value"></param>
        ''' <param name="LatentHeat"></param>
        Public MustOverride Function ToBaseUnit(ByVal Value As Decimal _
                                                , ByVal LatentHeat As LatentHeat _
                                                , Optional ByVal Density As Density = Nothing) As Decimal

#End Region

#Region " Mass Units "

        ' In currencies per ton
        Protected Class mKilo : Inherits EnergyCost.EnergyUnit

            ''' <summary>
            ''' $/kg is the pivot for all mass and volume units: it maps straight onto
            ''' FromMassCostToBaseUnit and FromBaseUnitToMassCost with the cost read in $/kg.
            ''' </summary>
            Public Sub New()
                MyBase.New("$/kg", "DollarPerKilogram")
            End Sub

            Public Overrides ReadOnly Property IsMass() As Boolean
                Get
                    Return True
                End Get
            End Property

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal _
                                                 , ByVal HHV As LatentHeat _
                                                 , Optional ByVal Density As Density = Nothing) As Decimal

                ' Density is ignored; 0.2 $/kg at 20000 kJ/kg gives 10 $/GJ.
                Return EnergyCost.FromMassCostToBaseUnit(New MassCost(Value, MassCost.Unit.DollarPerKilo), HHV)

            End Function

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal _
                                                   , ByVal HHV As LatentHeat _
                                                   , Optional ByVal Density As Density = Nothing) As Decimal

                Return EnergyCost.FromBaseUnitToMassCost(Value, HHV).Value(MassCost.Unit.DollarPerKilo)

            End Function

        End Class

        Protected Class mTon : Inherits EnergyCost.EnergyUnit

            Public Sub New()
                ' The symbol comes from the language resources through STR_DOLLAR_PER_TON.
                MyBase.New(EnergyCost.EnergyUnit.STR_DOLLAR_PER_TON, "DollarPerTon")
            End Sub

            Public Overrides ReadOnly Property IsMass() As Boolean
                Get
                    Return True
                End Get
            End Property

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal _
                                                 , ByVal HHV As LatentHeat _
                                                 , Optional ByVal Density As Density = Nothing) As Decimal

                ' MassCost performs the step from $/t to $/kg before the HHV division.
                Return EnergyCost.FromMassCostToBaseUnit(New MassCost(Value, MassCost.Unit.DollarPerMetricTon), HHV)

            End Function

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal _
                                                   , ByVal HHV As LatentHeat _
                                                   , Optional ByVal Density As Density = Nothing) As Decimal

                ' FromBaseUnitToMassCost yields a MassCost, and reading it per metric ton hands
                ' the ton conversion to MassCost.
                Return EnergyCost.FromBaseUnitToMassCost(Value, HHV).Value(MassCost.Unit.DollarPerMetricTon)

            End Function

        End Class

        Protected Class mPound : Inherits EnergyCost.EnergyUnit

            Public Sub New()
                MyBase.New("$/lb", "DollarPerPound")
            End Sub

            Public Overrides ReadOnly Property IsMass() As Boolean
                Get
                    Return True
                End Get
            End Property

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal _
                                                 , ByVal HHV As LatentHeat _
                                                 , Optional ByVal Density As Density = Nothing) As Decimal

                ' The pound conversion is delegated to MassCost in both directions, so no pound
                ' factor is applied here.
                Return EnergyCost.FromMassCostToBaseUnit(New MassCost(Value, MassCost.Unit.DollarPerPound), HHV)

            End Function

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal _
                                                   , ByVal HHV As LatentHeat _
                                                   , Optional ByVal Density As Density = Nothing) As Decimal

                Return EnergyCost.FromBaseUnitToMassCost(Value, HHV).Value(MassCost.Unit.DollarPerPound)

            End Function

        End Class

        Protected Class mCubicMetre : Inherits EnergyCost.EnergyUnit

            Public Sub New()
                MyBase.New("$/m³", "DollarPerCubicMetre")
            End Sub

            Public Overrides ReadOnly Property IsMass() As Boolean
                Get
                    Return True
                End Get
            End Property

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal _
                                                 , ByVal HHV As LatentHeat _
                                                 , Optional ByVal Density As Density = Nothing) As Decimal
                ' The $/m³ figure is wrapped as if it were $/kg so that the HHV step can run; the
                ' later division by density turns per-volume into per-mass.
                Dim oVolumeCost As New MassCost(Value, MassCost.Unit.DollarPerKilo)

                ' If No density then do the old conversion
                If Density Is Nothing OrElse Density.Value(Density.Unit.KiloPerCubicMeter) = 0 Then
                    ' With no density, or a density of zero, the $/m³ figure is treated as $/kg;
                    ' the zero test also keeps the division below from dividing by zero.
                    Return EnergyCost.FromMassCostToBaseUnit(oVolumeCost, HHV)
                Else
                    ' Example: 160 $/m³ at 20000 kJ/kg and 800 kg/m³ gives 160 / 20000 * 1000000 =
                    ' 8000, then / 800 = 10 $/GJ.
                    Return EnergyCost.FromMassCostToBaseUnit(oVolumeCost, HHV) / Density.Value(Density.Unit.KiloPerCubicMeter)
                End If
            End Function

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal _
                                                   , ByVal HHV As LatentHeat _
                                                   , Optional ByVal Density As Density = Nothing) As Decimal
                ' Only Nothing takes the no-density branch here, whereas ToBaseUnit also treats
                ' zero as absent; a zero density gives 0. Example: 10 $/GJ gives 0.2 $/kg * 800 =
                ' 160 $/m³.
                If Density Is Nothing Then
                    Return EnergyCost.FromBaseUnitToMassCost(Value, HHV).Value(MassCost.Unit.DollarPerKilo)
                Else
                    ' Must convert from []/kg to []/volume
                    Return EnergyCost.FromBaseUnitToMassCost(Value, HHV).Value(MassCost.Unit.DollarPerKilo) _
                                                    * Density.Value(Density.Unit.KiloPerCubicMeter)
                End If
            End Function

        End Class

        '1000 litres = 1m3
        '$/m3 = (1/ 1000)  * $/l
        Protected Class mLitre : Inherits EnergyCost.EnergyUnit

            Public Sub New()
                MyBase.New("$/l", "DollarPerLitre")
            End Sub

            Public Overrides ReadOnly Property IsMass() As Boolean
                Get
                    Return True
                End Get
            End Property

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal _
                                                 , ByVal HHV As LatentHeat _
                                                 , Optional ByVal Density As Density = Nothing) As Decimal

                ' The per-litre figure goes through FromMassCostToBaseUnit as if it were $/kg; the
                ' MassCost is checked first so an invalid input returns UnitUtil.Null.
                Dim oVolumeCost As New MassCost(Value, MassCost.Unit.DollarPerKilo)

                If Not UnitUtil.IsValidNumber(oVolumeCost) Then
                    Return UnitUtil.Null
                End If

                If Density Is Nothing Then
                    Return EnergyCost.FromMassCostToBaseUnit(oVolumeCost, HHV)
                Else
                    ' Example: 0.16 $/l at 20000 kJ/kg and 800 kg/m³ gives 0.16 / 20000 * 1000000
                    ' = 8, * 1000 = 8000, / 800 = 10 $/GJ.
                    Return EnergyCost.FromMassCostToBaseUnit(oVolumeCost, HHV) * LITRE_PER_CUBIC_METRE / Density.Value(Density.Unit.KiloPerCubicMeter)
                End If

            End Function

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal _
                                                   , ByVal HHV As LatentHeat _
                                                   , Optional ByVal Density As Density = Nothing) As Decimal
                ' If we don't have a density convert as done previously
                If Density Is Nothing Then
                    ' With no density, the $/kg figure is returned as the per-litre price.
                    Return EnergyCost.FromBaseUnitToMassCost(Value, HHV).Value(MassCost.Unit.DollarPerKilo)
                End If

                Dim VolumeCost As Decimal = EnergyCost.FromBaseUnitToMassCost(Value, HHV).Value(MassCost.Unit.DollarPerKilo)

                ' Both the intermediate $/kg figure and the density must pass
                ' UnitUtil.AreValidNumbers before the volume step.
                If Not (UnitUtil.AreValidNumbers(VolumeCost, Density.Value(Density.Unit.KiloPerCubicMeter))) Then
                    Return UnitUtil.Null
                End If

                ' Example: 10 $/GJ gives 0.2 $/kg * 800 kg/m³ / 1000 = 0.16 $/l.
                Return VolumeCost * Density.Value(Density.Unit.KiloPerCubicMeter) / LITRE_PER_CUBIC_METRE

            End Function

        End Class

        '1bbl = 158.987 litres
        '$/m3 = (1 /  158.987) * $/bbl

        Protected Class mBarrel : Inherits EnergyCost.EnergyUnit

            Public Sub New()
                MyBase.New(EnergyCost.EnergyUnit.STR_DOLLAR_PER_BARREL, "DollarPerBarrel")
            End Sub

            Public Overrides ReadOnly Property IsMass() As Boolean
                Get
                    Return True
                End Get
            End Property

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal _
                                                 , ByVal HHV As LatentHeat _
                                                 , Optional ByVal Density As Density = Nothing) As Decimal

                ' The per-barrel figure is wrapped as $/kg, and the HHV is checked up front with
                ' UnitUtil.IsValidNumber.
                Dim oVolumeCost As New MassCost(Value, MassCost.Unit.DollarPerKilo)

                If Not UnitUtil.IsValidNumber(HHV) Then
                    Return UnitUtil.Null
                End If

                If Density Is Nothing Then
                    Return EnergyCost.FromMassCostToBaseUnit(oVolumeCost, HHV)
                Else
                    ' After the litre steps used by mLitre, dividing by 158.987 litres per barrel
                    ' gives $/GJ: 25.43792 $/bbl at 20000 kJ/kg and 800 kg/m³ gives 1271.896 *
                    ' 1000 / 800 / 158.987 = 10 $/GJ.
                    Return EnergyCost.FromMassCostToBaseUnit(oVolumeCost, HHV) * LITRE_PER_CUBIC_METRE / Density.Value(Density.Unit.KiloPerCubicMeter) / 158.987D
                End If

            End Function

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal _
                                                   , ByVal HHV As LatentHeat _
                                                   , Optional ByVal Density As Density = Nothing) As Decimal
                ' If we don't have a density convert as done previously
                If Density Is Nothing Then
                    ' With no density, the $/kg figure is returned as the per-barrel price.
                    Return EnergyCost.FromBaseUnitToMassCost(Value, HHV).Value(MassCost.Unit.DollarPerKilo)
                Else
                    ' we will then have to convert for a volume formula
                    If Not UnitUtil.IsValidNumber(EnergyCost.FromBaseUnitToMassCost(Value, HHV)) Then
                        ' An invalid intermediate MassCost ends the conversion with UnitUtil.Null.
                        Return UnitUtil.Null
                    Else
                        ' Example: 10 $/GJ gives 0.2 * 800 * 158.987 / 1000 = 25.43792 $/bbl.
                        Return EnergyCost.FromBaseUnitToMassCost(Value, HHV).Value(MassCost.Unit.DollarPerKilo) _
                        * Density.Value(Density.Unit.KiloPerCubicMeter) * 158.987D / LITRE_PER_CUBIC_METRE
                    End If
                End If
            End Function

        End Class
#End Region

#Region " Energy Units "

        ' In currencies per MMBtu
        Protected Class mMMBTU : Inherits EnergyCost.EnergyUnit

            Public Sub New()
                MyBase.New("$/MMBtu", "DollarPerMMBTU")
            End Sub

            Public Overrides ReadOnly Property IsMass() As Boolean
                Get
                    Return False
                End Get
            End Property

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal _
                                                 , ByVal HHV As LatentHeat _
                                                 , Optional ByVal Density As Density = Nothing) As Decimal

                ' Energy units never use the HHV or density; the price is only rescaled by the
                ' unit's size in GJ.
                Return Value / EnergyCost.EnergyUnit.MMBTU_TO_GIGAJOULE

            End Function

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal _
                                                   , ByVal HHV As LatentHeat _
                                                   , Optional ByVal Density As Density = Nothing) As Decimal

                ' Example: 4.739 $/GJ * 1.05506 ≈ 5 $/MMBtu.
                Return Value * EnergyCost.EnergyUnit.MMBTU_TO_GIGAJOULE

            End Function

        End Class

        Protected Class mGigaJoule : Inherits EnergyCost.EnergyUnit

            Public Sub New()
                MyBase.New("$/GJ", "DollarPerGigaJoule")
            End Sub

            Public Overrides ReadOnly Property IsMass() As Boolean
                Get
                    Return False
                End Get
            End Property

            ''' <summary>
            ''' Both conversions are the identity, so stored and displayed numbers match when $/GJ
            ''' is current.
            ''' </summary>
            Public Overrides Function ToBaseUnit(ByVal Value As Decimal _
                                                 , ByVal HHV As LatentHeat _
                                                 , Optional ByVal Density As Density = Nothing) As Decimal

                Return Value

            End Function

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal _
                                                   , ByVal HHV As LatentHeat _
                                                   , Optional ByVal Density As Density = Nothing) As Decimal

                Return Value

            End Function

        End Class

        Protected Class mMegaJoule : Inherits EnergyCost.EnergyUnit

            Public Sub New()
                MyBase.New("$/MJ", "DollarPerMegaJoule")
            End Sub

            Public Overrides ReadOnly Property IsMass() As Boolean
                Get
                    Return False
                End Get
            End Property

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal _
                                                 , ByVal HHV As LatentHeat _
                                                 , Optional ByVal Density As Density = Nothing) As Decimal

                ' Example: 0.01 $/MJ / 0.001 = 10 $/GJ, and 10 $/GJ * 0.001 = 0.01 $/MJ.
                Return Value / EnergyCost.EnergyUnit.MEGAJOULE_TO_GIGAJOULE

            End Function

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal _
                                                   , ByVal HHV As LatentHeat _
                                                   , Optional ByVal Density As Density = Nothing) As Decimal

                Return Value * EnergyCost.EnergyUnit.MEGAJOULE_TO_GIGAJOULE

            End Function

        End Class

        Protected Class mKiloJoule : Inherits EnergyCost.EnergyUnit

            Public Sub New()
                MyBase.New("$/kJ", "DollarPerKiloJoule")
            End Sub

            Public Overrides ReadOnly Property IsMass() As Boolean
                Get
                    Return False
                End Get
            End Property

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal _
                                                 , ByVal HHV As LatentHeat _
                                                 , Optional ByVal Density As Density = Nothing) As Decimal

                ' Example: 0.00001 $/kJ / 0.000001 = 10 $/GJ.
                Return Value / EnergyCost.EnergyUnit.KILOJOULE_TO_GIGAJOULE

            End Function

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal _
                                                   , ByVal HHV As LatentHeat _
                                                   , Optional ByVal Density As Density = Nothing) As Decimal

                Return Value * EnergyCost.EnergyUnit.KILOJOULE_TO_GIGAJOULE

            End Function

        End Class

        Protected Class mJoule : Inherits EnergyCost.EnergyUnit

            Public Sub New()
                MyBase.New("$/J", "DollarPerJoule")
            End Sub

            Public Overrides ReadOnly Property IsMass() As Boolean
                Get
                    Return False
                End Get
            End Property

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal _
                                                 , ByVal HHV As LatentHeat _
                                                 , Optional ByVal Density As Density = Nothing) As Decimal

                ' Dividing by 0.000000001 scales a $/J price up by a factor of 1000000000 into
                ' $/GJ.
                Return Value / EnergyCost.EnergyUnit.JOULE_TO_GIGAJOULE

            End Function

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal _
                                                   , ByVal HHV As LatentHeat _
                                                   , Optional ByVal Density As Density = Nothing) As Decimal

                Return Value * EnergyCost.EnergyUnit.JOULE_TO_GIGAJOULE

            End Function


        End Class

        Protected Class mCal : Inherits EnergyCost.EnergyUnit

            Public Sub New()
                MyBase.New("$/cal", "DollarPerCalorie")
            End Sub

            Public Overrides ReadOnly Property IsMass() As Boolean
                Get
                    Return False
                End Get
            End Property

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal _
                                                 , ByVal HHV As LatentHeat _
                                                 , Optional ByVal Density As Density = Nothing) As Decimal

                ' Example: 1 $/cal / 0.000000004184 ≈ 239005736 $/GJ.
                Return Value / EnergyCost.EnergyUnit.CALORIE_TO_GIGAJOULE

            End Function

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal _
                                                   , ByVal HHV As LatentHeat _
                                                   , Optional ByVal Density As Density = Nothing) As Decimal

                Return Value * EnergyCost.EnergyUnit.CALORIE_TO_GIGAJOULE

            End Function


        End Class

        Protected Class mKiloCal : Inherits EnergyCost.EnergyUnit

            Public Sub New()
                MyBase.New("$/kCal", "DollarPerKiloCalorie")
            End Sub

            Public Overrides ReadOnly Property IsMass() As Boolean
                Get
                    Return False
                End Get
            End Property

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal _
                                                 , ByVal HHV As LatentHeat _
                                                 , Optional ByVal Density As Density = Nothing) As Decimal

                ' Example: 0.00004184 $/kCal / 0.000004184 = 10 $/GJ.
                Return Value / EnergyCost.EnergyUnit.KILOCALORIE_TO_GIGAJOULE

            End Function

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal _
                                                   , ByVal HHV As LatentHeat _
                                                   , Optional ByVal Density As Density = Nothing) As Decimal

                Return Value * EnergyCost.EnergyUnit.KILOCALORIE_TO_GIGAJOULE

            End Function


        End Class

        Protected Class mBtu : Inherits EnergyCost.EnergyUnit

            Public Sub New()
                MyBase.New("$/Btu", "DollarPerBtu")
            End Sub

            Public Overrides ReadOnly Property IsMass() As Boolean
                Get
                    Return False
                End Get
            End Property

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal _
                                                 , ByVal HHV As LatentHeat _
                                                 , Optional ByVal Density As Density = Nothing) As Decimal

                ' Example: 0.0000105506 $/Btu / 0.00000105506 = 10 $/GJ.
                Return Value / EnergyCost.EnergyUnit.BTU_TO_GIGAJOULE

            End Function

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal _
                                                   , ByVal HHV As LatentHeat _
                                                   , Optional ByVal Density As Density = Nothing) As Decimal

                Return Value * EnergyCost.EnergyUnit.BTU_TO_GIGAJOULE

            End Function


        End Class

        Protected Class mKiloWattHour : Inherits EnergyCost.EnergyUnit

            Public Sub New()
                MyBase.New("$/kWh", "DollarPerKiloWattHour")
            End Sub

            Public Overrides ReadOnly Property IsMass() As Boolean
                Get
                    Return False
                End Get
            End Property

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal _
                                                 , ByVal HHV As LatentHeat _
                                                 , Optional ByVal Density As Density = Nothing) As Decimal

                ' Example: 0.036 $/kWh / 0.0036 = 10 $/GJ; $/kWh is also the one unit exempted
                ' from the HHV denominator test in Value.
                Return Value / EnergyCost.EnergyUnit.KILOWATTHOUR_TO_GIGAJOULE

            End Function

            Public Overrides Function FromBaseUnit(ByVal Value As Decimal _
                                                   , ByVal HHV As LatentHeat _
                                                   , Optional ByVal Density As Density = Nothing) As Decimal

                Return Value * EnergyCost.EnergyUnit.KILOWATTHOUR_TO_GIGAJOULE

            End Function

        End Class

        Protected Class mMegaWattHour : Inherits EnergyCost.EnergyUnit

            Public Sub New()
                MyBase.New("$/MWh", "DollarPerMegaWattHour")
            End Sub
            ''' <summary>
            ''' Example: 10 $/GJ * 3.6 = 36 $/MWh.
            ''' </summary>
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal, ByVal HHV As LatentHeat, Optional ByVal Density As Density = Nothing) As Decimal
                Return Value * EnergyCost.EnergyUnit.MEGAWATTHOUR_TO_GIGAJOULE
            End Function
            Public Overrides ReadOnly Property IsMass() As Boolean
                Get
                    Return False
                End Get
            End Property

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal _
                                                 , ByVal LatentHeat As LatentHeat _
                                                 , Optional ByVal Density As Density = Nothing) As Decimal

                ' Example: 36 $/MWh / 3.6 = 10 $/GJ.
                Return Value / EnergyCost.EnergyUnit.MEGAWATTHOUR_TO_GIGAJOULE

            End Function

        End Class

#End Region

    End Class

#End Region

#Region "IDisposable Support"
    ''' <summary>
    ''' Set once Dispose has run, so repeated calls skip releasing the HHV and density again.
    ''' </summary>
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' The objects released here are the copies made by the constructors, or whatever objects
        ' were last assigned through the HHV and Density setters, which store them without
        ' copying.
        If Not Me.disposedValue Then
            If disposing Then
                If Not mobjDensity Is Nothing Then
                    mobjDensity.Dispose()
                End If
                If Not mobjHHV Is Nothing Then
                    mobjHHV.Dispose()
                End If
            End If

            ' Fields are cleared whether or not disposing is True, so a later Value, ToString or
            ' Equals call on this instance has no HHV, density or unit to work with.
            mobjDensity = Nothing
            mobjHHV = Nothing
            mobjCurrentUnit = Nothing
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        ' Tells the garbage collector not to run a finalizer for this object, since cleanup has
        ' already been done.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
