' Holds the results of a pinch targeting run as nineteen measures carrying units: temperatures,
' one temperature difference and heat loads. It tells listeners through PropertyChanged whenever
' one of those values changes. Every public setter replaces Nothing with its type's Null()
' measure, stores the value only when it differs from the current one, and then raises
' PropertyChanged with a name taken from the string constants. The public constructor runs Clear,
' which fills every field with a Decimal.MaxValue measure, and IsEmpty detects that state by
' comparing against a freshly built instance. Clone copies each measure through a private
' constructor, ZeroAllProperties overwrites everything with zero in Celsius or kilowatts, and
' HeatRecoveryPotentialFromEffluent is worked out from the two scope loads each time it is read.
Imports System.ComponentModel
Imports GalviNor.Units
Namespace HeatExchange.PinchII.Model

    ''' <summary>
    ''' The type combines change notification for binding, copying through ICloneable and comparison
    ''' field by field through IEquatable; all of its state lives in the private measure fields
    ''' below and is reached through the matching properties.
    ''' </summary>
    Public Class TargetingResults
        Implements INotifyPropertyChanged
        Implements ICloneable
        Implements IEquatable(Of TargetingResults)

        ' Attributes
        Private _PinchTemperature As Temperature
        ''' <summary>
        ''' The hot and cold pinch temperatures are handled exactly like PinchTemperature in every
        ''' setter, in Clear, ZeroAllProperties, IsNull, Equals, GetHashCode and the copy
        ''' constructor.
        ''' </summary>
        Private _HotPinchTemperature As Temperature
        Private _ColdPinchTemperature As Temperature
        ''' <summary>
        ''' This is the only DeltaTemperature field, so it is the one member that uses
        ''' DeltaTemperature.Null() in its setter and DeltaTemperature.Unit.Celsius when zeroed.
        ''' </summary>
        Private _MinimumTemperatureApproach As DeltaTemperature
        Private _MinTempForHotUtilityUsage As Temperature
        Private _MaxTempForColdUtilityUsage As Temperature
        ''' <summary>
        ''' From here to the end of the fields every member is a HeatLoad: a setter given Nothing
        ''' stores HeatLoad.Null(), and ZeroAllProperties resets it to zero kilowatts.
        ''' </summary>
        Private _MinimumUtilityConsumption As HeatLoad
        Private _MinimumHotUtility As HeatLoad
        Private _Penalty As HeatLoad
        Private _MinimumColdUtility As HeatLoad
        Private _NonRequiredEffluentHeat As HeatLoad

        ''' <summary>
        ''' These two scope loads are the only inputs of the read-only
        ''' HeatRecoveryPotentialFromEffluent, which has no field of its own.
        ''' </summary>
        Private _ScopeExcludingEffluent As HeatLoad
        Private _ScopeIncludingEffluent As HeatLoad

        ''' <summary>
        ''' This field is kept apart from ScopeIncludingEffluent and takes no part in
        ''' HeatRecoveryPotentialFromEffluent; it is only stored, cleared, zeroed, copied, compared
        ''' and hashed.
        ''' </summary>
        Private _ScopeIncludingEffluentWhenDTIsZero As HeatLoad

        ''' <summary>
        ''' The five loads from here down have no derived property; they are plain stored results
        ''' that follow the same setter rule as every other field.
        ''' </summary>
        Private _CurrentHeatRecovered As HeatLoad
        Private _HotUtilityLoad As HeatLoad
        Private _ColdUtilityLoad As HeatLoad
        Private _TotalHotStreamLoad As HeatLoad
        Private _TotalColdStreamLoad As HeatLoad

        ' Constant
        Private Const PROPERTY_PINCH_TEMPERATURE As String = "PinchTemperature"
        ''' <summary>
        ''' Each string is passed to PropertyChangedEventArgs and must stay identical to the public
        ''' property it announces, because listeners match on that text; if a property is renamed
        ''' without its string, listeners no longer recognise the notification.
        ''' </summary>
        Private Const PROPERTY_HOT_PINCH_TEMPERATURE As String = "HotPinchTemperature"
        Private Const PROPERTY_COLD_PINCH_TEMPERATURE As String = "ColdPinchTemperature"

        Private Const PROPERTY_MINIMUM_TEMPERATURE_APPROACH As String = "MinimumTemperatureApproach"
        ''' <summary>
        ''' The constant's own name differs from its text; only the text reaches listeners, and it
        ''' matches the property MinTempForHotUtilityUsage.
        ''' </summary>
        Private Const PROPERTY_MINIMUM_TEMPERATURE_HOT_UTILITY_USAGE As String = "MinTempForHotUtilityUsage"
        Private Const PROPERTY_MAXIMUM_TEMPERATURE_COLD_UTILITY_USAGE As String = "MaxTempForColdUtilityUsage"
        Private Const PROPERTY_MINIMUM_UTILITY_CONSUMPTION As String = "MinimumUtilityConsumption"
        Private Const PROPERTY_MINIMUM_HOT_UTILITY As String = "MinimumHotUtility"
        Private Const PROPERTY_PENALTY As String = "Penalty"
        Private Const PROPERTY_MINIMUM_COLD_UTILITY As String = "MinimumColdUtility"
        Private Const PROPERTY_NON_REQUIRED_EFFLUENT_HEAT As String = "NonRequiredEffluentHeat"

        Private Const PROPERTY_SCOPE_EXCLUDING_EFFLUENT As String = "ScopeExcludingEffluent"
        Private Const PROPERTY_SCOPE_INCLUDING_EFFLUENT As String = "ScopeIncludingEffluent"

        ''' <summary>
        ''' The text must match the long property name ScopeIncludingEffluentWhenDTIsZero exactly,
        ''' even though the constant's name is shorter.
        ''' </summary>
        Private Const PROPERTY_SCOPE_INCLUDING_EFFLUENT_DT_ZERO As String = "ScopeIncludingEffluentWhenDTIsZero"

        Private Const PROPERTY_CURRENT_HEAT_RECOVERED As String = "CurrentHeatRecovered"

        Private Const PROPERTY_HOT_UTILITY_LOAD As String = "HotUtilityLoad"

        Private Const PROPERTY_COLD_UTILITY_LOAD As String = "ColdUtilityLoad"
        Private Const PROPERTY_TOTAL_HOT_STREAM_LOAD As String = "TotalHotStreamLoad"
        Private Const PROPERTY_TOTAL_COLD_STREAM_LOAD As String = "TotalColdStreamLoad"

        ' Follow Observer pattern
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        'Constructors
        Public Sub New()
            ' Clear goes through the public setters, so each field starts as a Decimal.MaxValue
            ' measure; no handler can be attached yet, so the change events raised here reach
            ' nobody.
            Me.Clear()
        End Sub

        ''' <summary>
        ''' This constructor is reached only through Clone. It writes fields directly instead of
        ''' going through the setters, so building the copy raises no PropertyChanged and brings
        ''' along none of the source's handlers. If any source field were Nothing, the Clone call on
        ''' it would throw a NullReferenceException.
        ''' </summary>
        Private Sub New(ByVal Copie As TargetingResults)
            ' Each value is read through the source's getter, cloned, and cast back to its own
            ' measure type, so the copy holds whatever that measure's Clone returns rather than
            ' the source's own reference.
            Me._PinchTemperature = DirectCast(Copie.PinchTemperature.Clone(), Temperature)
            Me._HotPinchTemperature = DirectCast(Copie.HotPinchTemperature.Clone(), Temperature)
            Me._ColdPinchTemperature = DirectCast(Copie.ColdPinchTemperature.Clone(), Temperature)
            Me._MinimumTemperatureApproach = DirectCast(Copie.MinimumTemperatureApproach.Clone(), DeltaTemperature)
            Me._MinTempForHotUtilityUsage = DirectCast(Copie.MinTempForHotUtilityUsage.Clone(), Temperature)
            Me._MaxTempForColdUtilityUsage = DirectCast(Copie.MaxTempForColdUtilityUsage.Clone(), Temperature)
            Me._MinimumUtilityConsumption = DirectCast(Copie.MinimumUtilityConsumption.Clone(), HeatLoad)
            Me._MinimumHotUtility = DirectCast(Copie.MinimumHotUtility.Clone(), HeatLoad)
            Me._Penalty = DirectCast(Copie.Penalty.Clone(), HeatLoad)
            Me._MinimumColdUtility = DirectCast(Copie.MinimumColdUtility.Clone(), HeatLoad)
            Me._NonRequiredEffluentHeat = DirectCast(Copie.NonRequiredEffluentHeat.Clone(), HeatLoad)

            Me._ScopeExcludingEffluent = DirectCast(Copie.ScopeExcludingEffluent.Clone(), HeatLoad)
            Me._ScopeIncludingEffluent = DirectCast(Copie.ScopeIncludingEffluent.Clone(), HeatLoad)

            Me._ScopeIncludingEffluentWhenDTIsZero = DirectCast(Copie.ScopeIncludingEffluentWhenDTIsZero.Clone(), HeatLoad)

            Me._CurrentHeatRecovered = DirectCast(Copie.CurrentHeatRecovered.Clone(), HeatLoad)
            Me._HotUtilityLoad = DirectCast(Copie.HotUtilityLoad.Clone(), HeatLoad)
            Me._ColdUtilityLoad = DirectCast(Copie.ColdUtilityLoad.Clone(), HeatLoad)
            Me._TotalHotStreamLoad = DirectCast(Copie.TotalHotStreamLoad.Clone(), HeatLoad)
            Me._TotalColdStreamLoad = DirectCast(Copie.TotalColdStreamLoad.Clone(), HeatLoad)

        End Sub


        ' Properties
        Public Property PinchTemperature() As Temperature
            Get
                Return Me._PinchTemperature
            End Get
            Set(ByVal Value As Temperature)
                ' Nothing is replaced with Temperature.Null(), so this setter never stores
                ' Nothing; the cast to AMeasure selects the base-class Equals, and an equal value
                ' is neither stored nor announced, so assigning the current value again raises no
                ' event.
                If Value Is Nothing Then Value = Temperature.Null()
                If Not DirectCast(Value, AMeasure).Equals(Me._PinchTemperature) Then
                    Me._PinchTemperature = Value
                    ' The notification comes after the field is written, so a handler that reads
                    ' PinchTemperature already sees the new value.
                    NotifyPropertyChanged(PROPERTY_PINCH_TEMPERATURE)
                End If
            End Set
        End Property

        Public Property HotPinchTemperature() As Temperature
            Get
                Return Me._HotPinchTemperature
            End Get
            Set(ByVal Value As Temperature)
                If Value Is Nothing Then Value = Temperature.Null()
                If Not DirectCast(Value, AMeasure).Equals(Me._HotPinchTemperature) Then
                    Me._HotPinchTemperature = Value
                    NotifyPropertyChanged(PROPERTY_HOT_PINCH_TEMPERATURE)
                End If
            End Set
        End Property

        Public Property ColdPinchTemperature() As Temperature
            Get
                Return Me._ColdPinchTemperature
            End Get
            Set(ByVal Value As Temperature)
                If Value Is Nothing Then Value = Temperature.Null()
                If Not DirectCast(Value, AMeasure).Equals(Me._ColdPinchTemperature) Then
                    Me._ColdPinchTemperature = Value
                    NotifyPropertyChanged(PROPERTY_COLD_PINCH_TEMPERATURE)
                End If
            End Set
        End Property

        Public Property MinimumTemperatureApproach() As DeltaTemperature
            Get
                Return Me._MinimumTemperatureApproach
            End Get
            Set(ByVal Value As DeltaTemperature)
                ' This follows the same pattern as the Temperature setters, but a missing value
                ' becomes DeltaTemperature.Null() instead.
                If Value Is Nothing Then Value = DeltaTemperature.Null()
                If Not DirectCast(Value, AMeasure).Equals(Me._MinimumTemperatureApproach) Then
                    Me._MinimumTemperatureApproach = Value
                    NotifyPropertyChanged(PROPERTY_MINIMUM_TEMPERATURE_APPROACH)
                End If
            End Set
        End Property

        Public Property MinTempForHotUtilityUsage() As Temperature
            Get
                Return Me._MinTempForHotUtilityUsage
            End Get
            Set(ByVal Value As Temperature)
                If Value Is Nothing Then Value = Temperature.Null()
                If Not DirectCast(Value, AMeasure).Equals(Me._MinTempForHotUtilityUsage) Then
                    Me._MinTempForHotUtilityUsage = Value
                    NotifyPropertyChanged(PROPERTY_MINIMUM_TEMPERATURE_HOT_UTILITY_USAGE)
                End If
            End Set
        End Property

        Public Property MaxTempForColdUtilityUsage() As Temperature
            Get
                Return Me._MaxTempForColdUtilityUsage
            End Get
            Set(ByVal Value As Temperature)
                If Value Is Nothing Then Value = Temperature.Null()
                If Not DirectCast(Value, AMeasure).Equals(Me._MaxTempForColdUtilityUsage) Then
                    Me._MaxTempForColdUtilityUsage = Value
                    NotifyPropertyChanged(PROPERTY_MAXIMUM_TEMPERATURE_COLD_UTILITY_USAGE)
                End If
            End Set
        End Property

        Public Property MinimumUtilityConsumption() As HeatLoad
            Get
                Return Me._MinimumUtilityConsumption
            End Get
            Set(ByVal Value As HeatLoad)
                ' The load setters use the same rule with HeatLoad.Null(): setting
                ' MinimumUtilityConsumption to Nothing stores HeatLoad.Null() and raises an event
                ' only if the field did not already equal it.
                If Value Is Nothing Then Value = HeatLoad.Null()
                If Not DirectCast(Value, AMeasure).Equals(Me._MinimumUtilityConsumption) Then
                    Me._MinimumUtilityConsumption = Value
                    NotifyPropertyChanged(PROPERTY_MINIMUM_UTILITY_CONSUMPTION)
                End If
            End Set
        End Property

        Public Property MinimumHotUtility() As HeatLoad
            Get
                Return Me._MinimumHotUtility
            End Get
            Set(ByVal Value As HeatLoad)
                If Value Is Nothing Then Value = HeatLoad.Null()
                If Not DirectCast(Value, AMeasure).Equals(Me._MinimumHotUtility) Then
                    Me._MinimumHotUtility = Value
                    NotifyPropertyChanged(PROPERTY_MINIMUM_HOT_UTILITY)
                End If
            End Set
        End Property

        Public Property Penalty() As HeatLoad
            Get
                Return Me._Penalty
            End Get
            Set(ByVal Value As HeatLoad)
                If Value Is Nothing Then Value = HeatLoad.Null()
                If Not DirectCast(Value, AMeasure).Equals(Me._Penalty) Then
                    Me._Penalty = Value
                    NotifyPropertyChanged(PROPERTY_PENALTY)
                End If
            End Set
        End Property

        Public Property MinimumColdUtility() As HeatLoad
            Get
                Return Me._MinimumColdUtility
            End Get
            Set(ByVal Value As HeatLoad)
                If Value Is Nothing Then Value = HeatLoad.Null()
                If Not DirectCast(Value, AMeasure).Equals(Me._MinimumColdUtility) Then
                    Me._MinimumColdUtility = Value
                    NotifyPropertyChanged(PROPERTY_MINIMUM_COLD_UTILITY)
                End If
            End Set
        End Property

        Public Property NonRequiredEffluentHeat() As HeatLoad
            Get
                Return Me._NonRequiredEffluentHeat
            End Get
            Set(ByVal Value As HeatLoad)
                If Value Is Nothing Then Value = HeatLoad.Null()
                If Not DirectCast(Value, AMeasure).Equals(Me._NonRequiredEffluentHeat) Then
                    Me._NonRequiredEffluentHeat = Value
                    NotifyPropertyChanged(PROPERTY_NON_REQUIRED_EFFLUENT_HEAT)
                End If
            End Set
        End Property

        ''' <summary>
        ''' The value is worked out on every read from the including and excluding scopes and is
        ''' never stored, so no event carries its name; a listener learns of a change only through
        ''' the names ScopeIncludingEffluent or ScopeExcludingEffluent.
        ''' </summary>
        Public ReadOnly Property HeatRecoveryPotentialFromEffluent() As HeatLoad
            Get
                ' Both scopes must pass UnitUtil.AreValidNumbers, and the including scope must be
                ' strictly larger; otherwise the result is zero kilowatts. For example, including
                ' 500 and excluding 320 in the same unit gives 500 minus 320, which is 180, while
                ' 320 and 500 give 0 instead of a negative load. On a freshly cleared instance
                ' both scopes hold the same Decimal.MaxValue measure, so the strict comparison
                ' fails and zero is returned.
                If UnitUtil.AreValidNumbers(Me._ScopeIncludingEffluent, Me._ScopeExcludingEffluent) And DirectCast(Me._ScopeIncludingEffluent, AMeasure) > DirectCast(Me._ScopeExcludingEffluent, AMeasure) Then
                    ' The excluding scope is passed in a one-element array as the amount taken off
                    ' the including scope; the unit of the result is whatever Substract produces.
                    Return Me._ScopeIncludingEffluent.Substract(New HeatLoad() {Me._ScopeExcludingEffluent})
                Else
                    ' A new zero-kilowatt measure is built on each read rather than shared between
                    ' calls.
                    Return New HeatLoad(Decimal.Zero, HeatLoad.Unit.KiloWatt)
                End If
            End Get
        End Property

        Public Property ScopeExcludingEffluent() As HeatLoad
            Get
                Return Me._ScopeExcludingEffluent
            End Get
            Set(ByVal Value As HeatLoad)
                If Value Is Nothing Then Value = HeatLoad.Null()
                If Not DirectCast(Value, AMeasure).Equals(Me._ScopeExcludingEffluent) Then
                    Me._ScopeExcludingEffluent = Value
                    NotifyPropertyChanged(PROPERTY_SCOPE_EXCLUDING_EFFLUENT)
                End If
            End Set
        End Property

        Public Property ScopeIncludingEffluent() As HeatLoad
            Get
                Return Me._ScopeIncludingEffluent
            End Get
            Set(ByVal Value As HeatLoad)
                If Value Is Nothing Then Value = HeatLoad.Null()
                If Not DirectCast(Value, AMeasure).Equals(Me._ScopeIncludingEffluent) Then
                    Me._ScopeIncludingEffluent = Value
                    NotifyPropertyChanged(PROPERTY_SCOPE_INCLUDING_EFFLUENT)
                End If
            End Set
        End Property

        Public Property ScopeIncludingEffluentWhenDTIsZero() As HeatLoad
            Get
                Return Me._ScopeIncludingEffluentWhenDTIsZero
            End Get
            Set(ByVal Value As HeatLoad)
                If Value Is Nothing Then Value = HeatLoad.Null()
                If Not DirectCast(Value, AMeasure).Equals(Me._ScopeIncludingEffluentWhenDTIsZero) Then
                    Me._ScopeIncludingEffluentWhenDTIsZero = Value
                    NotifyPropertyChanged(PROPERTY_SCOPE_INCLUDING_EFFLUENT_DT_ZERO)
                End If
            End Set
        End Property

        Public Property CurrentHeatRecovered() As HeatLoad
            Get
                Return Me._CurrentHeatRecovered
            End Get
            Set(ByVal Value As HeatLoad)
                If Value Is Nothing Then Value = HeatLoad.Null()
                If Not DirectCast(Value, AMeasure).Equals(Me._CurrentHeatRecovered) Then
                    Me._CurrentHeatRecovered = Value
                    NotifyPropertyChanged(PROPERTY_CURRENT_HEAT_RECOVERED)
                End If
            End Set
        End Property

        Public Property HotUtilityLoad() As HeatLoad
            Get
                Return Me._HotUtilityLoad
            End Get
            Set(ByVal Value As HeatLoad)
                If Value Is Nothing Then Value = HeatLoad.Null()
                If Not DirectCast(Value, AMeasure).Equals(Me._HotUtilityLoad) Then
                    Me._HotUtilityLoad = Value
                    NotifyPropertyChanged(PROPERTY_HOT_UTILITY_LOAD)
                End If
            End Set
        End Property

        Public Property ColdUtilityLoad() As HeatLoad
            Get
                Return Me._ColdUtilityLoad
            End Get
            Set(ByVal Value As HeatLoad)
                If Value Is Nothing Then Value = HeatLoad.Null()
                If Not DirectCast(Value, AMeasure).Equals(Me._ColdUtilityLoad) Then
                    Me._ColdUtilityLoad = Value
                    NotifyPropertyChanged(PROPERTY_COLD_UTILITY_LOAD)
                End If
            End Set
        End Property

        Public Property TotalHotStreamLoad() As HeatLoad
            Get
                Return Me._TotalHotStreamLoad
            End Get
            Set(ByVal Value As HeatLoad)
                If Value Is Nothing Then Value = HeatLoad.Null()
                If Not DirectCast(Value, AMeasure).Equals(Me._TotalHotStreamLoad) Then
                    Me._TotalHotStreamLoad = Value
                    NotifyPropertyChanged(PROPERTY_TOTAL_HOT_STREAM_LOAD)
                End If
            End Set
        End Property

        Public Property TotalColdStreamLoad() As HeatLoad
            Get
                Return Me._TotalColdStreamLoad
            End Get
            Set(ByVal Value As HeatLoad)
                If Value Is Nothing Then Value = HeatLoad.Null()
                If Not DirectCast(Value, AMeasure).Equals(Me._TotalColdStreamLoad) Then
                    Me._TotalColdStreamLoad = Value
                    NotifyPropertyChanged(PROPERTY_TOTAL_COLD_STREAM_LOAD)
                End If
            End Set
        End Property

        ' Methods
        Public Sub Clear()
            ' Every assignment goes through its setter, so an instance that already has handlers
            ' raises one PropertyChanged for each field whose value actually changes; unlike
            ' ZeroAllProperties, these constructor calls pass no unit.
            Me.PinchTemperature = New Temperature(Decimal.MaxValue)
            Me.HotPinchTemperature = New Temperature(Decimal.MaxValue)
            Me.ColdPinchTemperature = New Temperature(Decimal.MaxValue)
            Me.MinimumTemperatureApproach = New DeltaTemperature(Decimal.MaxValue)
            Me.MinTempForHotUtilityUsage = New Temperature(Decimal.MaxValue)
            Me.MaxTempForColdUtilityUsage = New Temperature(Decimal.MaxValue)
            Me.MinimumUtilityConsumption = New HeatLoad(Decimal.MaxValue)
            Me.MinimumHotUtility = New HeatLoad(Decimal.MaxValue)
            Me.Penalty = New HeatLoad(Decimal.MaxValue)
            Me.MinimumColdUtility = New HeatLoad(Decimal.MaxValue)
            Me.NonRequiredEffluentHeat = New HeatLoad(Decimal.MaxValue)
            Me.ScopeExcludingEffluent = New HeatLoad(Decimal.MaxValue)
            Me.ScopeIncludingEffluent = New HeatLoad(Decimal.MaxValue)
            Me.ScopeIncludingEffluentWhenDTIsZero = New HeatLoad(Decimal.MaxValue)
            Me.CurrentHeatRecovered = New HeatLoad(Decimal.MaxValue)
            Me.HotUtilityLoad = New HeatLoad(Decimal.MaxValue)
            Me.ColdUtilityLoad = New HeatLoad(Decimal.MaxValue)
            Me.TotalHotStreamLoad = New HeatLoad(Decimal.MaxValue)
            ' IsEmpty builds its reference state through New and therefore through this method, so
            ' a change to any value here changes what counts as empty.
            Me.TotalColdStreamLoad = New HeatLoad(Decimal.MaxValue)
        End Sub

        Public Function IsNull() As Boolean
            ' Returns True only when all nineteen properties equal their type's Null() measure
            ' under the one-argument AMeasure.Equals; the first property that differs returns
            ' False straight away, so the order of the checks affects only speed.
            If Not DirectCast(Me.PinchTemperature, AMeasure).Equals(Temperature.Null()) Then
                Return False
            ElseIf Not DirectCast(Me.HotPinchTemperature, AMeasure).Equals(Temperature.Null()) Then
                Return False
            ElseIf Not DirectCast(Me.ColdPinchTemperature, AMeasure).Equals(Temperature.Null()) Then
                Return False
            ElseIf Not DirectCast(Me.MinimumTemperatureApproach, AMeasure).Equals(DeltaTemperature.Null()) Then
                Return False
            ElseIf Not DirectCast(Me.MinTempForHotUtilityUsage, AMeasure).Equals(Temperature.Null()) Then
                Return False
            ElseIf Not DirectCast(Me.MaxTempForColdUtilityUsage, AMeasure).Equals(Temperature.Null()) Then
                Return False
            ElseIf Not DirectCast(Me.MinimumUtilityConsumption, AMeasure).Equals(HeatLoad.Null()) Then
                Return False
            ElseIf Not DirectCast(Me.MinimumHotUtility, AMeasure).Equals(HeatLoad.Null()) Then
                Return False
            ElseIf Not DirectCast(Me.Penalty, AMeasure).Equals(HeatLoad.Null()) Then
                Return False
            ElseIf Not DirectCast(Me.MinimumColdUtility, AMeasure).Equals(HeatLoad.Null()) Then
                Return False
            ElseIf Not DirectCast(Me.NonRequiredEffluentHeat, AMeasure).Equals(HeatLoad.Null()) Then
                Return False
            ElseIf Not DirectCast(Me.ScopeExcludingEffluent, AMeasure).Equals(HeatLoad.Null()) Then
                Return False
            ElseIf Not DirectCast(Me.ScopeIncludingEffluent, AMeasure).Equals(HeatLoad.Null()) Then
                Return False
            ElseIf Not DirectCast(Me.ScopeIncludingEffluentWhenDTIsZero, AMeasure).Equals(HeatLoad.Null()) Then
                Return False
            ElseIf Not DirectCast(Me.CurrentHeatRecovered, AMeasure).Equals(HeatLoad.Null()) Then
                Return False
            ElseIf Not DirectCast(Me.HotUtilityLoad, AMeasure).Equals(HeatLoad.Null()) Then
                Return False
            ElseIf Not DirectCast(Me.ColdUtilityLoad, AMeasure).Equals(HeatLoad.Null()) Then
                Return False
            ElseIf Not DirectCast(Me.TotalHotStreamLoad, AMeasure).Equals(HeatLoad.Null()) Then
                Return False
            ElseIf Not DirectCast(Me.TotalColdStreamLoad, AMeasure).Equals(HeatLoad.Null()) Then
                Return False
            End If
            ' Execution reaches this point only when none of the nineteen checks found a
            ' difference.
            Return True
        End Function

        Public Function Clone() As Object Implements System.ICloneable.Clone
            ' The new object is returned typed as Object, as ICloneable requires, so callers cast
            ' it back to TargetingResults.
            Return New TargetingResults(Me)
        End Function

        Public Overloads Function Equals(ByVal other As TargetingResults) As Boolean Implements IEquatable(Of TargetingResults).Equals
            ' A Nothing argument is simply unequal rather than an error; after that check, all
            ' nineteen fields are compared in declaration order and the first one that differs
            ' ends the comparison.
            If other Is Nothing Then
                Return False
            ElseIf Not DirectCast(Me._PinchTemperature, AMeasure).Equals(other._PinchTemperature, 1, True) Then
                Return False
            ElseIf Not DirectCast(Me._HotPinchTemperature, AMeasure).Equals(other._HotPinchTemperature, 1, True) Then
                Return False
            ElseIf Not DirectCast(Me._ColdPinchTemperature, AMeasure).Equals(other._ColdPinchTemperature, 1, True) Then
                Return False
            ElseIf Not DirectCast(Me._MinimumTemperatureApproach, AMeasure).Equals(other._MinimumTemperatureApproach, 1, True) Then
                Return False
            ElseIf Not DirectCast(Me._MinTempForHotUtilityUsage, AMeasure).Equals(other._MinTempForHotUtilityUsage, 1, True) Then
                Return False
            ElseIf Not DirectCast(Me._MaxTempForColdUtilityUsage, AMeasure).Equals(other._MaxTempForColdUtilityUsage, 1, True) Then
                Return False
            ElseIf Not DirectCast(Me._MinimumUtilityConsumption, AMeasure).Equals(other._MinimumUtilityConsumption, 1, True) Then
                Return False
            ElseIf Not DirectCast(Me._MinimumHotUtility, AMeasure).Equals(other._MinimumHotUtility, 1, True) Then
                Return False
            ElseIf Not DirectCast(Me._Penalty, AMeasure).Equals(other._Penalty, 1, True) Then
                Return False
            ElseIf Not DirectCast(Me._MinimumColdUtility, AMeasure).Equals(other._MinimumColdUtility, 1, True) Then
                Return False
            ElseIf Not DirectCast(Me._NonRequiredEffluentHeat, AMeasure).Equals(other._NonRequiredEffluentHeat, 1, True) Then
                Return False
            ElseIf Not DirectCast(Me._ScopeExcludingEffluent, AMeasure).Equals(other._ScopeExcludingEffluent, 1, True) Then
                Return False
            ElseIf Not DirectCast(Me._ScopeIncludingEffluent, AMeasure).Equals(other._ScopeIncludingEffluent, 1, True) Then
                Return False
            ElseIf Not DirectCast(Me._ScopeIncludingEffluentWhenDTIsZero, AMeasure).Equals(other._ScopeIncludingEffluentWhenDTIsZero, 1, True) Then
                Return False
            ElseIf Not DirectCast(Me._CurrentHeatRecovered, AMeasure).Equals(other._CurrentHeatRecovered, 1, True) Then
                Return False
            ElseIf Not DirectCast(Me._HotUtilityLoad, AMeasure).Equals(other._HotUtilityLoad, 1, True) Then
                Return False
            ElseIf Not DirectCast(Me._ColdUtilityLoad, AMeasure).Equals(other._ColdUtilityLoad, 1, True) Then
                Return False
            ElseIf Not DirectCast(Me._TotalHotStreamLoad, AMeasure).Equals(other._TotalHotStreamLoad, 1, True) Then
                Return False
            ElseIf Not DirectCast(Me._TotalColdStreamLoad, AMeasure).Equals(other._TotalColdStreamLoad, 1, True) Then
                Return False
            End If
            ' True is reached only when every one of the nineteen comparisons succeeded.
            Return True
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' The result starts from PinchTemperature's hash, and the other eighteen fields are
            ' XORed in; XOR is commutative and associative, so the order of these lines does not
            ' change the result.
            Dim result As Integer = DirectCast(Me._PinchTemperature, AMeasure).GetHashCode()
            result = result Xor DirectCast(Me._HotUtilityLoad, AMeasure).GetHashCode()
            result = result Xor DirectCast(Me._ColdUtilityLoad, AMeasure).GetHashCode()
            result = result Xor DirectCast(Me._TotalHotStreamLoad, AMeasure).GetHashCode()
            result = result Xor DirectCast(Me._TotalColdStreamLoad, AMeasure).GetHashCode()
            result = result Xor DirectCast(Me._HotPinchTemperature, AMeasure).GetHashCode()
            result = result Xor DirectCast(Me._ColdPinchTemperature, AMeasure).GetHashCode()
            result = result Xor DirectCast(Me._MinimumTemperatureApproach, AMeasure).GetHashCode()
            result = result Xor DirectCast(Me._MinTempForHotUtilityUsage, AMeasure).GetHashCode()
            result = result Xor DirectCast(Me._MaxTempForColdUtilityUsage, AMeasure).GetHashCode()
            result = result Xor DirectCast(Me._MinimumUtilityConsumption, AMeasure).GetHashCode()
            result = result Xor DirectCast(Me._MinimumHotUtility, AMeasure).GetHashCode()
            result = result Xor DirectCast(Me._Penalty, AMeasure).GetHashCode()
            result = result Xor DirectCast(Me._MinimumColdUtility, AMeasure).GetHashCode()
            result = result Xor DirectCast(Me._NonRequiredEffluentHeat, AMeasure).GetHashCode()
            result = result Xor DirectCast(Me._ScopeExcludingEffluent, AMeasure).GetHashCode()
            result = result Xor DirectCast(Me._ScopeIncludingEffluent, AMeasure).GetHashCode()
            result = result Xor DirectCast(Me._ScopeIncludingEffluentWhenDTIsZero, AMeasure).GetHashCode()
            result = result Xor DirectCast(Me._CurrentHeatRecovered, AMeasure).GetHashCode()
            Return result
        End Function

        Private Sub NotifyPropertyChanged(ByVal propertyName As String)
            ' Me is passed as the sender. The setters call this only after storing the new value,
            ' so handlers observe the updated property.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' ZeroAllProperties set all properties to 0
        ''' </summary>
        ''' <param name="value">Targeting results</param>
        ''' <returns>Return Targeting results with all properties intilaize to 0</returns>
        ''' <remarks></remarks>
        Public Shared Function ZeroAllProperties(ByVal value As TargetingResults) As TargetingResults
            ' This method changes the instance it is given and returns that same reference, so
            ' callers may ignore the return value. A Nothing argument throws on this first
            ' assignment. Because the assignments go through the setters, the listeners of value
            ' receive PropertyChanged for each field that actually changes.
            value.PinchTemperature = New Temperature(Decimal.Zero, Temperature.Unit.Celsius)
            value.HotPinchTemperature = New Temperature(Decimal.Zero, Temperature.Unit.Celsius)
            value.ColdPinchTemperature = New Temperature(Decimal.Zero, Temperature.Unit.Celsius)
            ' The temperature difference is zeroed in DeltaTemperature.Unit.Celsius, while the
            ' temperatures above use Temperature.Unit.Celsius and the loads below use kilowatts.
            value.MinimumTemperatureApproach = New DeltaTemperature(Decimal.Zero, DeltaTemperature.Unit.Celsius)
            value.MinTempForHotUtilityUsage = New Temperature(Decimal.Zero, Temperature.Unit.Celsius)
            value.MaxTempForColdUtilityUsage = New Temperature(Decimal.Zero, Temperature.Unit.Celsius)
            value.MinimumUtilityConsumption = New HeatLoad(Decimal.Zero, HeatLoad.Unit.KiloWatt)
            value.MinimumHotUtility = New HeatLoad(Decimal.Zero, HeatLoad.Unit.KiloWatt)
            value.Penalty = New HeatLoad(Decimal.Zero, HeatLoad.Unit.KiloWatt)
            value.MinimumColdUtility = New HeatLoad(Decimal.Zero, HeatLoad.Unit.KiloWatt)
            value.NonRequiredEffluentHeat = New HeatLoad(Decimal.Zero, HeatLoad.Unit.KiloWatt)

            value.ScopeExcludingEffluent = New HeatLoad(Decimal.Zero, HeatLoad.Unit.KiloWatt)
            value.ScopeIncludingEffluent = New HeatLoad(Decimal.Zero, HeatLoad.Unit.KiloWatt)
            value.ScopeIncludingEffluentWhenDTIsZero = New HeatLoad(Decimal.Zero, HeatLoad.Unit.KiloWatt)
            value.CurrentHeatRecovered = New HeatLoad(Decimal.Zero, HeatLoad.Unit.KiloWatt)
            value.HotUtilityLoad = New HeatLoad(Decimal.Zero, HeatLoad.Unit.KiloWatt)
            value.ColdUtilityLoad = New HeatLoad(Decimal.Zero, HeatLoad.Unit.KiloWatt)
            value.TotalHotStreamLoad = New HeatLoad(Decimal.Zero, HeatLoad.Unit.KiloWatt)
            value.TotalColdStreamLoad = New HeatLoad(Decimal.Zero, HeatLoad.Unit.KiloWatt)
            ' The result is the same object that was passed in, not a copy; use Clone first if the
            ' original must be kept.
            Return value
        End Function
        Private Shared Function IsTargetingResultsEmpty(ByVal Value As TargetingResults) As Boolean
            ' A new instance runs Clear in its constructor, so it holds the Decimal.MaxValue state
            ' that counts as empty.
            Dim clearedResults As New TargetingResults
            ' The comparison goes through the IEquatable Equals, so Value counts as empty when all
            ' nineteen fields match the cleared instance under that method's three-argument
            ' comparison.
            If Value.Equals(clearedResults) Then Return True
            Return False
        End Function
        Public ReadOnly Property IsEmpty() As Boolean
            Get
                ' A new cleared instance is built on every read, so the answer is a comparison
                ' made each time rather than a stored flag; it is separate from IsNull, which
                ' tests against the Null() measures instead.
                Return IsTargetingResultsEmpty(Me)
            End Get
        End Property
    End Class

End Namespace
