Imports GalviNor.Units.Language
Imports System.Xml.Serialization
Imports System.ComponentModel

''' -----------------------------------------------------------------------------
''' <summary>
''' The <see cref="AMeasure"/> class and subclasses describes a measure and all
''' associated units
'''
''' </summary>
''' <remarks>
''' </remarks>
''' <history>
''' </history>
''' -----------------------------------------------------------------------------
<Serializable(), XmlInclude(GetType(Temperature)), XmlInclude(GetType(DeltaTemperature)), XmlInclude(GetType(CoolingLoad)), XmlInclude(GetType(Density)), XmlInclude(GetType(ElectricPower)), XmlInclude(GetType(HeatLoad))> _
<XmlInclude(GetType(LatentHeat)), XmlInclude(GetType(MassFlow)), XmlInclude(GetType(MassCost)), XmlInclude(GetType(MassCostTime))> _
<XmlInclude(GetType(VolumeFlowGas)), XmlInclude(GetType(VolumeFlowLiquid)), XmlInclude(GetType(AbstractVolumeFlow))> _
<XmlInclude(GetType(MolecularWeight)), XmlInclude(GetType(Pressure)), XmlInclude(GetType(PressureDrop)), XmlInclude(GetType(Surface))> _
<XmlInclude(GetType(SpecificConsumptionCompressedAir)), XmlInclude(GetType(SpecificConsumptionRefrigeration)), XmlInclude(GetType(SpecificHeat))> _
<XmlInclude(GetType(SteamProduction)), XmlInclude(GetType(Temperature)), XmlInclude(GetType(DryWet))> _
<XmlInclude(GetType(HeatCapacityFlowRate))> _
<XmlInclude(GetType(HeatTransferCoefficient))> _
<XmlInclude(GetType(FuelConsumption))> _
<XmlInclude(GetType(Length))> _
<CLSCompliant(True)>
Public MustInherit Class AMeasure
    Implements ICloneable, IComparable, INotifyPropertyChanged, IDisposable

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The <see cref="ValueBaseUnit"/> stores system for the actual deried measure
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' <example></example>
    ''' <seealso cref=""></seealso>
    Protected mdecValueBaseUnit As Decimal

    ''' <summary>
    ''' This variable idicate the current unit to be used in output
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' <example></example>
    ''' <seealso cref=""></seealso>
    Protected mobjCurrentUnit As AUnit

    Public MustOverride ReadOnly Property GetBaseUnit As Unit

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Clone
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public MustOverride Function Clone() As Object Implements ICloneable.Clone


    ''' <summary>
    ''' Use mboolCompatibilityMode to return The Compatibility Mode for Units
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    Protected Shared mboolCompatibilityMode As Boolean = False

    ''' <summary>
    ''' Return The Compatibility Mode for Units
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    Public Shared Property CompatibilityMode() As Boolean
        Get
            ' Shared by every measure in the process rather than held per instance.
            Return mboolCompatibilityMode
        End Get
        Set(ByVal Value As Boolean)
            mboolCompatibilityMode = Value
        End Set
    End Property

    Private Const STR_EXCEPTION_MESSAGE_FORMAT As Integer = 105

    ''' <summary>
    ''' Exception Message Format -> "{0} is not a valid unit for {1}"
    ''' </summary>
    Private Shared ExceptionMessageFormat As String = "{0} is not a valid unit for {1}"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Value provides the place to save the measure with actual current unit
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Property Value() As Decimal
        Get
            Return Me(CType(mobjCurrentUnit, Unit))
        End Get
        Set(ByVal Value As Decimal)
            If Value = NaN OrElse Value = THRESHOLD Then
                mdecValueBaseUnit = Value
            Else
                mdecValueBaseUnit = mobjCurrentUnit.ToBaseUnit(Value)
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Value"))
        End Set
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' GetValue provides an indexer implementation to automatically convert
    ''' unit
    ''' </summary>
    ''' <param name="unit"></param>
    ''' <value></value>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property Value(ByVal unit As Unit) As Decimal
        Get
            ' NaN and THRESHOLD are stored unconverted, so they are returned as they are in
            ' any unit instead of passing through FromBaseUnit like a real value. Every
            ' sentinel check elsewhere relies on this.
            If mdecValueBaseUnit = Units.NaN Then
                Return Units.NaN
            End If

            If mdecValueBaseUnit = Units.THRESHOLD Then
                Return Units.THRESHOLD
            End If

            ' A Nothing unit yields 0 rather than an exception, and that 0 cannot be told
            ' apart from a real zero.
            If unit Is Nothing Then
                Return 0
            Else
                Return unit.FromBaseUnit(mdecValueBaseUnit)
            End If
        End Get
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' GetValue provides an indexer implementation to automatically convert
    ''' unit
    ''' </summary>
    ''' <param name="unit"></param>
    ''' <value></value>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property Value(ByVal unit As Unit, ByVal Decimales As Integer) As Decimal
        Get
            ' Decimales must lie between 0 and 28 or Math.Round throws. Midpoints round to
            ' even, so 2.345 with 2 decimals gives 2.34.
            If mdecValueBaseUnit = Units.NaN Then
                Return Units.NaN
            End If
            Return Math.Round(Value(unit), Decimales)

        End Get
    End Property

    ''' <summary>
    ''' Default indexer: m(unit) is m.Value(unit).
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal unit As Unit) As Decimal
        Get
            Return Value(unit)
        End Get
    End Property

    Public Property CurrentUnitDenotation() As String
        Get
            Return mobjCurrentUnit.Denotation
        End Get
        Set(ByVal Value As String)
            ' The denotation match is case-insensitive. Value must not be Nothing, because
            ' ToLower is called on it. If no unit matches, the current unit stays and the
            ' event is still raised.
            For Each unitItem As AUnit In mobjCurrentUnit.AllUnits
                If unitItem.Denotation.ToLower.Equals(Value.ToLower) Then
                    mobjCurrentUnit = unitItem
                    mdecValueBaseUnit = mobjCurrentUnit.ToBaseUnit(mdecValueBaseUnit)
                    Exit For
                End If
            Next
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("CurrentUnitDenotation"))
        End Set
    End Property

    ''' <summary>
    ''' The symbol of a unit built from a symbol index is translated for the current language,
    ''' so it is left out of XML. CurrentUnitDenotation is the property that carries the unit
    ''' through serialization.
    ''' </summary>
    <XmlIgnore()> _
    Public Property CurrentUnitSymbol() As String
        Get
            Return mobjCurrentUnit.Symbol
        End Get
        Set(ByVal Value As String)
            ' Nothing or an empty symbol changes nothing and raises no event. Only the unit is
            ' switched and the base value stays, so Value afterwards gives the same quantity
            ' in the new unit. An unknown symbol keeps the old unit but still raises the
            ' event.
            If Not String.IsNullOrEmpty(Value) Then
                For Each unitItem As AUnit In mobjCurrentUnit.AllUnits
                    If unitItem.Symbol.ToLower.Equals(Value.ToLower) Then
                        mobjCurrentUnit = unitItem
                        Exit For
                    End If
                Next
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("CurrentUnitSymbol"))
            End If
        End Set
    End Property

    ''' <summary>
    ''' FormatNumber(AMeasure) adds this to the requested precision.
    ''' </summary>
    Public ReadOnly Property CurrentUnitDecimalPrecisionBonus() As Integer
        Get
            Return mobjCurrentUnit.DecimalPrecisionBonus
        End Get
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Builds a concrete measure based on current value and unit description
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <param name="BaseUnit"></param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Sub New(ByVal Value As Decimal, ByVal BaseUnit As Unit)
        If BaseUnit Is Nothing Then
            Throw New ArgumentNullException("BaseUnit is nothing")
        End If
        ' The given unit becomes the display unit, so the measure shows values in the unit it
        ' was built with.
        mobjCurrentUnit = BaseUnit
        ' Sentinels are kept as they are so that equality checks elsewhere still recognise
        ' them. Any other value is converted from BaseUnit into base units.
        If Value = NaN Then
            mdecValueBaseUnit = Value
        ElseIf Value = THRESHOLD Then
            mdecValueBaseUnit = Value
        Else
            mdecValueBaseUnit = BaseUnit.ToBaseUnit(Value)
        End If
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Builds a concrete measure based on difference of 2 values of same Unit type
    ''' </summary>
    ''' <param name="Base"></param>
    ''' <param name="Proposed"></param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Sub New(ByVal Base As AMeasure, ByVal Proposed As AMeasure)
        ' Both measures must be non-Nothing, and the current unit of Base must derive from
        ' AMeasure.Unit or the cast fails.
        ' The difference is already a base-unit value, so it is stored as is.
        Me.New(0D, CType(Base.mobjCurrentUnit, Unit))
        mdecValueBaseUnit = Proposed.mdecValueBaseUnit - Base.mdecValueBaseUnit
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Returns the formatted decimal value and the actual unit
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Overrides Function ToString() As String
        ' Without a unit, the raw base-unit value is returned with no symbol.
        If mobjCurrentUnit Is Nothing Then
            Return mdecValueBaseUnit.ToString
        End If
        ' The number and the symbol are joined with no space: "12.5" and "MW" give "12.5MW".
        ' The number is not rounded.
        Return Me(CType(mobjCurrentUnit, Unit)).ToString & mobjCurrentUnit.ToString
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Shortcut for value comparing (see Equals). Calls the Equals() function
    ''' </summary>
    ''' <param name="m1"></param>
    ''' <param name="m2"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Shared Operator =(ByVal m1 As AMeasure, ByVal m2 As AMeasure) As Boolean
        If m1 Is Nothing And m2 Is Nothing Then
            Return True
        ElseIf m1 IsNot Nothing And m2 IsNot Nothing Then
            ' Compares base-unit values only, ignoring the current unit and the measure type.
            ' Two measures holding the same quantity in different display units are therefore
            ' =, while Equals(AMeasure) returns False for them.
            Return m1.mdecValueBaseUnit = m2.mdecValueBaseUnit
        Else
            Return False
        End If
    End Operator

    Public Overloads Function Equals(ByVal other As AMeasure) As Boolean
        If other Is Nothing Then
            Return False
        End If
        ' Symbols are compared case-sensitively before the value, so the same quantity shown
        ' in two different units is not Equal.
        If Not CurrentUnitSymbol.Equals(other.CurrentUnitSymbol) Then
            Return False
        End If
        If Not mdecValueBaseUnit.Equals(other.mdecValueBaseUnit) Then
            Return False
        End If
        Return True
    End Function

    Public Overloads Function Equals(ByVal other As AMeasure, ByVal DecimalPrecision As Integer, ByVal CompareCurrentSymbol As Boolean) As Boolean
        If other Is Nothing Then
            Return False
        End If
        If CompareCurrentSymbol Then
            If Not CurrentUnitSymbol.Equals(other.CurrentUnitSymbol) Then
                Return False
            End If
        End If
        ' -1 asks for an exact base-unit comparison. Any other value is a tolerance of
        ' 10^-DecimalPrecision on base units, not display units. With 3, base values 5.0004
        ' and 5.0010 differ by 0.0006 and count as equal.
        If DecimalPrecision = -1 Then
            Return mdecValueBaseUnit.Equals(other.mdecValueBaseUnit)
        ElseIf Not UnitUtil.AreAlmostEqual(mdecValueBaseUnit, other.mdecValueBaseUnit, DecimalPrecision) Then
            Return False
        End If
        Return True
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If TypeOf obj Is AMeasure Then
            Return Equals(CType(obj, AMeasure))
        ElseIf TypeOf obj Is Decimal Then
            ' A Decimal argument is compared with the base-unit value, not with the displayed
            ' Value.
            Return mdecValueBaseUnit.Equals(CType(obj, Decimal))
        Else
            Return False   ''must always be false
        End If
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Shortcut for value comparing  (see Equals). Calls the Equals() function
    ''' </summary>
    ''' <param name="m1"></param>
    ''' <param name="m2"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Shared Operator <>(ByVal m1 As AMeasure, ByVal m2 As AMeasure) As Boolean
        ' Evaluates left to right as (m1 = m2) = False, which negates the = operator and keeps
        ' its handling of Nothing.
        Return m1 = m2 = False
    End Operator

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Shortcut for value comparing
    ''' </summary>
    ''' <param name="m1"></param>
    ''' <param name="m2"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Shared Operator <(ByVal m1 As AMeasure, ByVal m2 As AMeasure) As Boolean
        ' There is no Nothing check, so a Nothing operand raises NullReferenceException. NaN
        ' is Decimal.MaxValue and THRESHOLD is Decimal.MinValue, so NaN compares above every
        ' value and THRESHOLD below every value.
        Return m1.mdecValueBaseUnit < m2.mdecValueBaseUnit
    End Operator

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Shortcut for value comparing
    ''' </summary>
    ''' <param name="m1"></param>
    ''' <param name="m2"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Shared Operator <=(ByVal m1 As AMeasure, ByVal m2 As AMeasure) As Boolean
        Return m1.mdecValueBaseUnit <= m2.mdecValueBaseUnit
    End Operator

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Shortcut for value comparing
    ''' </summary>
    ''' <param name="m1"></param>
    ''' <param name="m2"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Shared Operator >(ByVal m1 As AMeasure, ByVal m2 As AMeasure) As Boolean
        Return m1.mdecValueBaseUnit > m2.mdecValueBaseUnit
    End Operator

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Shortcut for value comparing
    ''' </summary>
    ''' <param name="m1"></param>
    ''' <param name="m2"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Shared Operator >=(ByVal m1 As AMeasure, ByVal m2 As AMeasure) As Boolean
        Return m1.mdecValueBaseUnit >= m2.mdecValueBaseUnit
    End Operator

    Public Overrides Function GetHashCode() As Integer
        ' The hash is built only from the base value, so measures equal by = or by Equals
        ' always hash alike. Decimal 1.0 and 1.00 also hash alike.
        Return mdecValueBaseUnit.GetHashCode()
    End Function

    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        Dim m As AMeasure = TryCast(obj, AMeasure)
        ' Nothing or an object that is not a measure counts as equal rather than raising an
        ' exception.
        If m Is Nothing Then
            Return 0
        End If

        ' Compares base-unit values, so measures shown in different units are ordered by
        ' quantity, as the < operator orders them.
        Dim v1 As Decimal = Me.mdecValueBaseUnit
        Dim v2 As Decimal = m.mdecValueBaseUnit
        If v1 < v2 Then
            Return -1
        ElseIf v1 > v2 Then
            Return 1
        Else
            Return 0
        End If
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Method to update the internal properties of encapsuling object without
    ''' instancing of IX units
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <param name="Unit"></param>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Sub UpdateProperties(ByVal Value As Decimal, ByVal Unit As Unit)
        ' Throws InvalidOperationException, where the constructor throws ArgumentNullException
        ' for the same case.
        If Unit Is Nothing Then
            Throw New InvalidOperationException("BaseUnit is nothing")
        End If
        mobjCurrentUnit = Unit
        ' Follows the same rule as the constructor, but this path raises no PropertyChanged,
        ' so bound listeners are not told of the change.
        If Value = NaN Then
            mdecValueBaseUnit = Value
        ElseIf Value = THRESHOLD Then
            mdecValueBaseUnit = Value
        Else
            mdecValueBaseUnit = Unit.ToBaseUnit(Value)
        End If
    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' To detect redundant calls
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history></history>
    ''' -----------------------------------------------------------------------------
    Private disposedValue As Boolean

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' IDisposable
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' Clearing the hidden event field drops every subscriber, so the measure no
                ' longer keeps their handlers reachable.
                Me.PropertyChangedEvent = Nothing
            End If
        End If
        ' Set outside the check, so repeated calls do nothing more. Nothing else reads this
        ' flag, so the measure stays usable after Dispose, and handlers added later are kept.
        Me.disposedValue = True
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' IDisposable
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        ' Request that the system not bother calling the finalizer implemented by this class, because no finalizer
        ' is required as all required cleanup is already performed by Dispose(True) above.
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Value, ToString and the difference constructor cast the current unit to this type, so
    ''' every unit of a measure must derive from it.
    ''' </summary>
    Public MustInherit Class Unit
        Inherits AUnit

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Create a new Unit
        ''' </summary>
        ''' <param name="Symbol"></param>
        ''' <param name="Denotation"></param>
        ''' <remarks></remarks>
        ''' <history></history>
        ''' -----------------------------------------------------------------------------
        Protected Sub New(ByVal Symbol As String, ByVal Denotation As String)
            MyBase.New(Symbol, Denotation)
        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Create a new Unit
        ''' </summary>
        ''' <param name="SymbolIndex">Index to translated symbol</param>
        ''' <param name="Denotation">Denotation is the unit name (ex: second,metre)</param>
        ''' <remarks></remarks>
        ''' <history></history>
        ''' -----------------------------------------------------------------------------
        Protected Sub New(ByVal SymbolIndex As Integer, ByVal Denotation As String)
            MyBase.New(SymbolIndex, Denotation)
        End Sub

    End Class

End Class

''' -----------------------------------------------------------------------------
''' <summary>
''' The <see cref="AUnit"/> class and subclasses describes an unit and all
''' associated measures
'''
''' </summary>
''' <remarks>
''' </remarks>
''' <history>
''' </history>
''' -----------------------------------------------------------------------------
<CLSCompliant(True)>
Public MustInherit Class AUnit

    ''' <summary>
    ''' A name for category (Base, Alternate, Degree, Time, Temperature,...)
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    Private mstrDenotation As String

    ''' <summary>
    ''' The unit symbol (°F, MW, kBTU,...)
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    Private mstrSymbol As String

    ''' <summary>
    ''' A missing value (<see cref="NaN"/>)
    ''' </summary>
    Friend Const NO_VALUE As Decimal = NaN

    ''' <summary>
    ''' A value that does not apply (<see cref="THRESHOLD"/>)
    ''' </summary>
    Friend Const NOT_APPLICABLE As Decimal = THRESHOLD

    ''' <summary>
    ''' Converts a value from this unit into the base unit
    ''' </summary>
    Public MustOverride Function ToBaseUnit(ByVal Value As Decimal) As Decimal

    ''' <summary>
    ''' Converts a value from the base unit into this unit
    ''' </summary>
    Public MustOverride Function FromBaseUnit(ByVal Value As Decimal) As Decimal

    ''' <summary>
    ''' All the units of this measure
    ''' </summary>
    Public MustOverride ReadOnly Property AllUnits() As IEnumerable(Of AUnit)

    ''' <summary>
    ''' Units grouped by index
    ''' </summary>
    <System.Runtime.CompilerServices.IndexerName("Grouping")> _
    Default Public MustOverride ReadOnly Property Grouping(ByVal Index As Integer) As IEnumerable(Of AUnit)

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Unit denotation
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property Denotation() As String
        Get
            Return mstrDenotation
        End Get
    End Property

    Private _SymbolIndex As Integer = 0

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Unit Symbol
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Overridable ReadOnly Property Symbol() As String
        Get
            ' A nonzero index is looked up on every call, so the returned symbol follows
            ' LanguageSelection.Current. Index 0 means the literal symbol is used.
            If _SymbolIndex <> 0 Then
                Return Language.GetString(_SymbolIndex, LanguageSelection.Current)
            Else
                Return mstrSymbol
            End If
        End Get
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This property can be used by child to increase the number of decimal
    ''' precision. For example, the implementation for the English system to
    ''' increase the decimal precision
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Overridable ReadOnly Property DecimalPrecisionBonus() As Integer
        Get
            Return mintDecimalPrecisionBonus
        End Get
    End Property

    ''' <summary>
    ''' This property can be used by child to increase the number of decimal
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' <example></example>
    ''' <seealso cref=""></seealso>
    Protected mintDecimalPrecisionBonus As Integer = 0

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Create a new Unit
    ''' </summary>
    ''' <param name="Symbol"></param>
    ''' <param name="Denotation"></param>
    ''' <remarks></remarks>
    ''' <history></history>
    ''' -----------------------------------------------------------------------------
    Protected Sub New(ByVal Symbol As String, ByVal Denotation As String)
        mstrSymbol = Symbol
        mstrDenotation = Denotation
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Create a new Unit
    ''' </summary>
    ''' <param name="SymbolIndex">Index to translated symbol</param>
    ''' <param name="Denotation">Denotation is the unit name (ex: second,metre)</param>
    ''' <remarks></remarks>
    ''' <history></history>
    ''' -----------------------------------------------------------------------------
    Protected Sub New(ByVal SymbolIndex As Integer, ByVal Denotation As String)
        ' By default, won't be used
        mstrSymbol = ""
        _SymbolIndex = SymbolIndex
        mstrDenotation = Denotation
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Overridden to provide a unique signature
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Overrides Function ToString() As String
        Return Symbol
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Overridden to provide a unique hashid
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Overrides Function GetHashCode() As Integer
        ' Uses the stored symbol field, not the Symbol property, so the hash of an index-based
        ' unit does not change with the language. Both fields must be non-Nothing.
        Return mstrSymbol.GetHashCode Xor mstrDenotation.GetHashCode
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="Symbol"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Function FindUnitSymbol(ByVal Symbol As String) As AUnit
        For Each unit As AUnit In AllUnits
            ' Exact, case-sensitive match against symbols in the current language. The first
            ' match wins, and Nothing is returned when none matches.
            If unit.Symbol.Equals(Symbol) Then
                Return unit
            End If
        Next
        Return Nothing
    End Function

End Class
