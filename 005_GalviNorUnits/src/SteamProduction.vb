''' <summary>
''' Classe pour le debit de la vapeur produite par une chaudière.
''' Seules les unités que l'on retrouve sur les plaques signalétiques et les fiches 
''' techniques de fabricant y figurent
''' </summary>
Public Class SteamProduction
    Inherits AMeasure

    ''' <summary>
    ''' Name of this kind of measure, distinct from the Denotation of each unit, which
    ''' CurrentUnitDenotation matches against.
    ''' </summary>
    Public Const Denotation As String = "Steam production"

    ''' <summary>
    ''' Every stored value in mdecValueBaseUnit is in metric tons per hour. Conversions to and from
    ''' the other units go through the unit returned here.
    ''' </summary>
    Public Overrides ReadOnly Property GetBaseUnit() As AMeasure.Unit
        Get
            ' BaseUnit is the same shared instance as MetricTonPerHour, so comparing against
            ' either gives the same result.
            Return SteamProduction.Unit.BaseUnit
        End Get
    End Property

    ''' <summary>
    ''' L'enthalpie de la vapeur (kJ/kg)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Enthalpie() As Decimal
        Get
            ' Returned in kJ/kg, as set by the constructor, this setter or the field default.
            Return Me.mdecEnthalpie
        End Get
        Set(ByVal Value As Decimal)
            ' The stored base value is not recomputed here, so a flow that already exists keeps
            ' its metric tons per hour. Only the energy units will read differently afterwards.
            Me.mdecEnthalpie = Value
            ' Counts toward the three setter calls that finish deserialization. Outside
            ' deserialization mode the call does nothing.
            Me.ConvertFromDeserialization()
        End Set
    End Property
    ''' <summary>
    ''' The initializer runs before any constructor body, so constructors that pass no enthalpy,
    ''' such as the Base/Proposed one, keep 2257 kJ/kg.
    ''' </summary>
    Protected mdecEnthalpie As Decimal = DEFAULT_ENTHALPIE
    ''' <summary>
    ''' La valeur non typée exprimée dans l'unité courante
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shadows Property Value() As Decimal
        Get
            ' Reads through the overload below, so the same sentinel and enthalpy rules apply in
            ' the current unit.
            Return Me.Value(mobjCurrentUnit)
        End Get
        Set(ByVal Value As Decimal)
            ' The number is stored as is, with no conversion. Outside deserialization it is
            ' therefore taken as metric tons per hour. During deserialization it is converted
            ' later by ConvertFromDeserialization, once the unit and enthalpy are known.
            Me.mdecValueBaseUnit = Value
            ' One of the three counted setters. Setting Value twice while deserializing would
            ' reach the count of three too early.
            Me.ConvertFromDeserialization()
        End Set
    End Property

    ''' <summary>
    ''' Retourne la valeur à l'unité demandée
    ''' </summary>
    ''' <param name="unit"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shadows ReadOnly Property Value(ByVal unit As SteamProduction.Unit) As Decimal
        Get
            ' Sentinel values pass through unchanged, so invalid flows stay recognizable in every
            ' unit.
            If Me.mdecValueBaseUnit = UnitUtil.cNaN Then
                Return UnitUtil.cNaN
            ElseIf Me.mdecValueBaseUnit = Decimal.MinValue Then
                Return Decimal.MinValue
            ElseIf unit Is Nothing Then
                ' A missing unit yields zero rather than an exception, so callers cannot tell it
                ' apart from a real zero flow.
                Return 0
            Else
                ' In compatibility mode every unit uses its fixed conversion, and the energy units
                ' then assume the default 2257 kJ/kg.
                If mboolCompatibilityMode Then
                    Return unit.FromBaseUnit(Me.mdecValueBaseUnit)
                Else
                    If unit.UsingEnthalpie Then
                        ' This flow's own enthalpy is used. Example: 10 T/h at 2257 kJ/kg read in
                        ' MW gives 10 × 2257 / 3600 = 6.2694 MW.
                        Return unit.FromBaseUnitEnthalpie(Me.mdecValueBaseUnit, Me.mdecEnthalpie)
                    Else
                        ' Mass units ignore enthalpy, so this branch gives the same result as the
                        ' enthalpy one for them.
                        Return unit.FromBaseUnit(Me.mdecValueBaseUnit)
                    End If
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Affecte ou retourne la denotation de l'unite courante
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shadows Property CurrentUnitDenotation() As String
        Get
            ' Throws if no current unit has been set, whereas ToString guards against that case.
            Return Me.mobjCurrentUnit.Denotation
        End Get
        Set(ByVal Value As String)
            Dim objUnit As SteamProduction.Unit 'tres important 
            For Each objUnit In Me.mobjCurrentUnit.AllUnits ' ne pas enlever le cast unit est vraiment un Unit et avoir ici <AUnit> n'est pas un Unit
                ' Matching ignores case, so "megawatt" selects the Megawatt unit. If nothing
                ' matches, the unit stays unchanged and the deserialization counter does not
                ' advance.
                If objUnit.Denotation.ToLower.Equals(Value.ToLower()) Then
                    Me.mobjCurrentUnit = objUnit
                    ' Counted only when a unit was actually found.
                    Me.ConvertFromDeserialization()
                    Return
                End If
            Next
        End Set
    End Property
    ''' <summary>
    ''' True only for objects built by the parameterless constructor, until the three setters have
    ''' run.
    ''' </summary>
    Protected mboolDeserializing As Boolean = False
    ''' <summary>
    ''' Counts calls to the Value, Enthalpie and CurrentUnitDenotation setters. Conversion happens
    ''' on the third, whatever order they arrive in.
    ''' </summary>
    Protected mintPropertiesDeserialized As Integer = 0
    ''' <summary>
    ''' Finishes deserialization. The raw value the Value setter stored in the deserialized unit is
    ''' reinterpreted and converted to metric tons per hour.
    ''' </summary>
    Private Sub ConvertFromDeserialization()
        Dim currentUnit As Unit

        If Me.mboolDeserializing Then
            Me.mintPropertiesDeserialized += 1
            ' Example: Value = 6.2694, CurrentUnitDenotation = "Megawatt", Enthalpie = 2257. On
            ' the third call the stored value becomes 6.2694 × 3600 / 2257 = 10 T/h.
            If Me.mintPropertiesDeserialized = 3 Then
                currentUnit = Me.mobjCurrentUnit
                ' Uses the same UsingEnthalpie test as the Value getter, so the read-back returns
                ' the number that was written.
                If currentUnit.UsingEnthalpie Then
                    Me.mdecValueBaseUnit = currentUnit.ToBaseUnitEnthalpie(Me.mdecValueBaseUnit, Me.Enthalpie)
                Else
                    Me.mdecValueBaseUnit = currentUnit.ToBaseUnit(Me.mdecValueBaseUnit)
                End If
                ' Resetting both fields leaves later setter calls inert, so the base value is not
                ' converted a second time.
                Me.mboolDeserializing = False
                Me.mintPropertiesDeserialized = 0
            End If
        End If
    End Sub

#Region "Enthalpie"
    'http://www.chem.purdue.edu/edgrp/chemedu/tutorials/stoich1.htm
    'http://www.engineeringtoolbox.com/steam-table-d_272.html
    ''' <summary>
    ''' Enthalpie par défaut à 100 degrés celsius à pression atmosphérique
    ''' (kJ/kg)
    ''' </summary>
    ''' <remarks></remarks>
    Public Const DEFAULT_ENTHALPIE As Decimal = 2257
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Initialise le nouveau debit de vapeur avec une enthalpie par défaut à 100 C et 
    ''' en tan metrique par heure
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Value As Decimal)
        ' The default enthalpy and the base unit make Value a flow in metric tons per hour.
        Me.New(Value, DEFAULT_ENTHALPIE, SteamProduction.Unit.BaseUnit)
    End Sub
    ''' <summary>
    ''' Initialise un nouveau debit de vapeur dans une unite determinee. L'enthalpie
    ''' par default est à 100 Celsius 1 bar.
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <param name="Unit"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Value As Decimal, ByVal Enthalpie As Decimal, ByVal Unit As SteamProduction.Unit)
        ' The base constructor sets the current unit. Its stored value is then overwritten below
        ' using enthalpy.
        MyBase.New(Value, Unit)
        ' Must be set before the conversion below, which reads the Enthalpie argument rather than
        ' this field.
        Me.mdecEnthalpie = Enthalpie
        ' Both sentinels are kept as given, because converting them would destroy their meaning.
        If Not Value = UnitUtil.cNaN And Not Value = Decimal.MinValue Then
            ' Each unit's enthalpy method is used regardless of UsingEnthalpie, since mass units
            ' ignore the enthalpy argument. Example: 63.912 hp at 2257 kJ/kg becomes about 1 T/h.
            Me.mdecValueBaseUnit = Unit.ToBaseUnitEnthalpie(Value, Enthalpie)
        End If
    End Sub
    ''' <summary>
    ''' Initialise une nouvelle copie de l'objet
    ''' </summary>
    ''' <param name="Copie"></param>
    ''' <remarks>Les comparaisons sont possibles entre les debits de vapeur produite exprimés dans des unités distinctes</remarks>
    Public Sub New(ByVal Copie As SteamProduction)
        ' The copy is rebuilt from the source's value in its current unit, together with its
        ' enthalpy and unit. It therefore shows the same number in the same unit, and its base
        ' value is converted again.
        MyClass.New(Copie.Value, Copie.Enthalpie, CType(Copie.mobjCurrentUnit, SteamProduction.Unit))
    End Sub
    Public Sub New()
        ' Starts as 0 T/h at the default enthalpy before deserialization mode is turned on.
        Me.New(Decimal.Zero)
        ' Set after the chained constructor so that the constructor's own work is not counted. The
        ' three setters must then each be called once.
        Me.mboolDeserializing = True
        Me.mintPropertiesDeserialized = 0
    End Sub
    Public Sub New(ByVal Base As SteamProduction, ByVal Proposed As SteamProduction)
        ' The enthalpy keeps the field default, because the base constructor is not given any.
        MyBase.New(Base, Proposed)
    End Sub
#End Region
    Public Function ToMassFlow() As MassFlow
        ' Metric tons per hour is an identity conversion, so this is the base value unless it is a
        ' sentinel.
        Dim decValue As Decimal = Me.Value(Unit.MetricTonPerHour)
        Return New MassFlow(decValue, MassFlow.Unit.MetricTonPerHour)
    End Function
    Public Function Debug() As String
        ' The N10 format shows ten decimals, so small rounding differences between base and
        ' current unit become visible.
        Return "ValueBaseUnit = " & Me.mdecValueBaseUnit.ToString("N10") & _
            " Enthalpie = " & Me.mdecEnthalpie.ToString("N10") & _
            " CurrentUnit = " & Me.mobjCurrentUnit.Denotation
    End Function
    Public Overrides Function ToString() As String
        ' Without a current unit only the raw base number is shown, with no symbol.
        If Me.mobjCurrentUnit Is Nothing Then
            Return Me.mdecValueBaseUnit.ToString
        Else
            ' Precision is 2 decimals plus the unit's bonus, so GJ/h and MW print with 3. The base
            ' value is always labelled with the T/h symbol.
            Return (UnitUtil.FormatNumber(Me.Value(mobjCurrentUnit), 2 + Me.mobjCurrentUnit.DecimalPrecisionBonus) _
                    & Me.mobjCurrentUnit.Symbol) _
                    & " @ Enthalpie=" & UnitUtil.FormatNumber(Me.mdecEnthalpie, 2) & " Base unit=" & UnitUtil.FormatNumber(Me.mdecValueBaseUnit, 2) & Me.GetBaseUnit.Symbol
        End If
    End Function

    ''' <summary>
    ''' Sums the flows in this object's current unit and weights each enthalpy by its flow. The
    ''' result is expressed in this object's current unit.
    ''' </summary>
    Public Shadows Function Add(ByVal ParamArray Flows() As SteamProduction) As SteamProduction
        Dim newNumeratorSum As Decimal = Me.Value(mobjCurrentUnit)
        ' Numerator and denominator both start from this flow, so this flow is always part of the
        ' average.
        Dim newDenominatorSum As Decimal = Me.Value(mobjCurrentUnit)
        Dim newEnthalpySum As Decimal = Me.Enthalpie

        Dim newAverageEnthalpy As Decimal = Decimal.Zero

        If Not UnitUtil.IsValidNumber(newNumeratorSum) Then
            ' If this flow is invalid, the result is a flow carrying the invalid value at the
            ' default enthalpy.
            Return New SteamProduction(UnitUtil.cInvalidValue, DEFAULT_ENTHALPIE, mobjCurrentUnit)
        End If
        ' This turns the first numerator term into flow × enthalpy, matching the terms added in
        ' the loop.
        newNumeratorSum *= Me.Enthalpie

        Dim currentFlow As SteamProduction
        For Each currentFlow In Flows
            If Not UnitUtil.IsValidNumber(currentFlow) Then
                Return New SteamProduction(UnitUtil.cInvalidValue, DEFAULT_ENTHALPIE, mobjCurrentUnit)
            End If
            ' Example in T/h: 10 at 2000 plus 30 at 3000 gives a numerator of 20000 + 90000 =
            ' 110000 and a denominator of 40. The average enthalpy is then 2750 and the result is
            ' 40 T/h.
            newNumeratorSum += currentFlow.Value(mobjCurrentUnit) * currentFlow.Enthalpie
            ' The plain enthalpy sum is kept only for the fallback below.
            newEnthalpySum += currentFlow.Enthalpie
            ' Values are read in this object's unit. For energy units each term is converted with
            ' that flow's own enthalpy.
            newDenominatorSum += currentFlow.Value(mobjCurrentUnit)
        Next

        ' When the flows sum to an unusable denominator, for example all zero, a weighted mean
        ' cannot be taken.
        If UnitUtil.IsValidDenominator(newDenominatorSum) Then
            newAverageEnthalpy = newNumeratorSum / newDenominatorSum
        ElseIf UnitUtil.IsValidNumber(newEnthalpySum) Then
            ' Arithmetic mean over this flow plus every argument. For example, two zero flows at
            ' 2000 and 3000 give 2500.
            newAverageEnthalpy = newEnthalpySum / (Flows.Count + 1)
        End If


        ' Newly built flows are converted by dividing by a factor derived from enthalpy. The
        ' average enthalpy must therefore be a usable divisor.
        If Not UnitUtil.IsValidDenominator(newAverageEnthalpy) Then
            Return New SteamProduction(UnitUtil.cInvalidValue, DEFAULT_ENTHALPIE, mobjCurrentUnit)
        End If

        ' The sum is passed in the current unit, so the constructor converts it to T/h using the
        ' averaged enthalpy.
        Return New SteamProduction(newDenominatorSum, newAverageEnthalpy, mobjCurrentUnit)
    End Function

    Public Overrides Function Clone() As Object
        ' Goes through the copy constructor, so the clone keeps the same unit, enthalpy and
        ' displayed value.
        Return New SteamProduction(Me)
    End Function

#Region "Units definition"
    ''' <summary>
    ''' Classe definissant une unite de vapeur produite
    ''' </summary>
    ''' <remarks></remarks>
    Public MustInherit Class Unit
        Inherits AMeasure.Unit
        ''' <summary>
        ''' Index values up to this one make Grouping return every unit.
        ''' </summary>
        Public Const DEFAULT_UNITS_LIST_INDEX As Integer = 0

        Public Overrides ReadOnly Property AllUnits() As System.Collections.Generic.IEnumerable(Of AUnit)
            Get
                ' A new list is built on every call, in this order. The CurrentUnitDenotation
                ' setter searches it in this order too.
                Return New List(Of AUnit) From {MetricTonPerHour, _
                                                BoilerHorsePower, _
                                                PoundsPerhours, _
                                                KiloPoundsPerhours, _
                                                MegaWatt, _
                                                KiloWatt, _
                                                GigaJoule, _
                                                MMBtuPerHours, _
                                                KiloPerSecond, _
                                                KiloPerHour}
            End Get
        End Property
        ''' <summary>
        ''' Retourne les unités efficace pour la production d'éléctricité ou non
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property Grouping(ByVal Index As Integer) As System.Collections.Generic.IEnumerable(Of AUnit)
            Get
                ' Zero and negative indexes give every unit.
                If Index <= DEFAULT_UNITS_LIST_INDEX Then
                    Return Me.AllUnits
                Else
                    Dim newGroup As New List(Of AUnit)
                    Select Case Index
                        ' Eight units, leaving out kilowatt and kilogram per second.
                        Case 1 'default
                            newGroup.Add(Me.MetricTonPerHour)
                            newGroup.Add(Me.BoilerHorsePower)
                            newGroup.Add(Me.PoundsPerhours)
                            newGroup.Add(Me.KiloPerHour)
                            newGroup.Add(Me.KiloPoundsPerhours)
                            newGroup.Add(Me.MegaWatt)
                            newGroup.Add(Me.GigaJoule)
                            newGroup.Add(Me.MMBtuPerHours)
                        ' Mass units only. No unit here depends on enthalpy.
                        Case 2
                            newGroup.Add(Me.MetricTonPerHour)
                            newGroup.Add(Me.PoundsPerhours)
                            newGroup.Add(Me.KiloPoundsPerhours)
                        ' Eight units, leaving out kilogram per second and kilogram per hour.
                        Case 3
                            newGroup.Add(Me.MetricTonPerHour)
                            newGroup.Add(Me.BoilerHorsePower)
                            newGroup.Add(Me.PoundsPerhours)
                            newGroup.Add(Me.KiloPoundsPerhours)
                            newGroup.Add(Me.MegaWatt)
                            newGroup.Add(Me.KiloWatt)
                            newGroup.Add(Me.GigaJoule)
                            newGroup.Add(Me.MMBtuPerHours)
                    End Select
                    ' Any index above 3 reaches here with an empty list.
                    Return newGroup
                End If
            End Get
        End Property

        ''' <summary>
        ''' The Boolean sets UsingEnthalpie. Mass units pass False and energy units pass True.
        ''' </summary>
        Public Shared MetricTonPerHour As Unit = New mMetricTonPerhours(False)
        Public Shared BoilerHorsePower As Unit = New mBoilerHorsePower(True)
        Public Shared PoundsPerhours As Unit = New mPoundsPerHours(False)
        Public Shared KiloPoundsPerhours As Unit = New mKiloPoundsPerHours(False)

        Public Shared GigaJoule As Unit = New mGigaJoulePerHour(True)
        Public Shared MegaWatt As Unit = New mMegaWatt(True)
        Public Shared KiloWatt As Unit = New mKiloWatt(True)

        Public Shared MMBtuPerHours As Unit = New mMMBtuPerHours(True)

        ''' <summary>
        ''' Shared fields initialize in textual order, so MetricTonPerHour must stay declared above
        ''' this line or BaseUnit would be Nothing.
        ''' </summary>
        Public Shared BaseUnit As Unit = MetricTonPerHour
        Public Shared KiloPerSecond As Unit = New mKiloPerSeconds(False)
        Public Shared KiloPerHour As Unit = New mKiloPerHour(False)

        Private Const METRICTONS_TO_POUNDS As Decimal = 2204.62262D
        ''' <summary>
        ''' One thousandth of METRICTONS_TO_POUNDS.
        ''' </summary>
        Private Const METRICTONS_TO_KILOPOUNDS As Decimal = 2.20462262D
        Private Const HOUR_TO_SECOND As Decimal = 3600
        Private Const TON_TO_KILO As Decimal = 1000

        ''' <summary>
        ''' Kilowatts per T/h: 1000 kg/h × H kJ/kg / 3600 s. At 2257 kJ/kg this gives 626.94 kW.
        ''' </summary>
        Private Shared Function METRICTONS_TO_KILOWATT(Enthalpie As Decimal) As Decimal
            Return Enthalpie / HOUR_TO_SECOND * TON_TO_KILO
        End Function

        ''' <summary>
        ''' Megawatts per T/h at enthalpy H. At 2257 kJ/kg this gives 0.62694 MW.
        ''' </summary>
        Private Shared Function METRICTONS_TO_MEGAWATT(Enthalpie As Decimal) As Decimal
            Return Enthalpie / HOUR_TO_SECOND
        End Function

        ''' <summary>
        ''' Simplifies to Enthalpie / 1000 GJ/h per T/h. At 2257 kJ/kg this gives 2.257 GJ/h.
        ''' </summary>
        Private Shared Function METRICTONS_TO_GJ(Enthalpie As Decimal) As Decimal
            Return Enthalpie / HOUR_TO_SECOND * 3.6D
        End Function

        Private Shared Function METRICTONS_TO_BHP(Enthalpie As Decimal) As Decimal
            ' At 2257 kJ/kg this gives 0.62694 × 101.942, or about 63.91 hp per T/h.
            Return METRICTONS_TO_MEGAWATT(Enthalpie) * 101.94199500484224476273000663D ' boiler hp par MW
        End Function

        Private Shared Function METRICTONS_TO_MMBTU(Enthalpie As Decimal) As Decimal
            ' At 2257 kJ/kg this gives about 2.1393 MMBtu/h per T/h.
            Return Enthalpie / 1055
        End Function

        ''' <summary>
        ''' Traduit la valeur donnee à partir de l'unite de base vers une
        ''' autre unite pour la vapeur produite en utilisant l'enthalpie
        ''' </summary>
        ''' <param name="Value">En unité de débit de combustible</param>
        ''' <param name="Enthalpie">Enthalpie avec lequel effectuer le calcul</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public MustOverride Function FromBaseUnitEnthalpie(ByVal Value As Decimal, ByVal Enthalpie As Decimal) As Decimal
        ''' <summary>
        ''' Traduit la valeur donnee à partir de l'unite source vers l'unite
        ''' de base pour la vapeur produite en utilisant l'enthalpie
        ''' </summary>
        ''' <param name="Value">En l'unité désignée par la fonction FromBaseUnit</param>
        ''' <param name="Enthalpie">Enthalpie avec lequel effectuer le calcul</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public MustOverride Function ToBaseUnitEnthalpie(ByVal Value As Decimal, ByVal Enthalpie As Decimal) As Decimal

        ''' <summary>
        ''' Read by SteamProduction to choose between the enthalpy and the fixed conversions.
        ''' </summary>
        Public ReadOnly Property UsingEnthalpie() As Boolean
            Get
                Return Me.mboolEnthalpie
            End Get
        End Property
        ''' <summary>
        ''' Each concrete unit assigns this in its constructor, after the base constructor has run.
        ''' </summary>
        Private mboolEnthalpie As Boolean
        Private mdecEnthalpie As Decimal = Nothing

        Protected Sub New(ByVal Unit As Unit)
            MyBase.New(Unit.Symbol, Unit.Denotation)
        End Sub

        ''' <summary>
        ''' Nested unit classes can call this private constructor. They pass only two arguments, so
        ''' the precision bonus stays 0 unless a unit overrides DecimalPrecisionBonus.
        ''' </summary>
        Private Sub New(ByVal Symbol As String, _
                        ByVal Denotation As String, _
                        Optional ByRef DecimalPrecisionBonus As Integer = 0)
            MyBase.New(Symbol, Denotation)
            Me.mintDecimalPrecisionBonus = DecimalPrecisionBonus
        End Sub

#Region "Units implementation"
        ''' <summary>
        ''' The base unit. All four conversions are identities, so enthalpy has no effect.
        ''' </summary>
        Protected Class mMetricTonPerhours
            Inherits Unit
            Sub New(ByVal UseEnthalpie As Boolean)
                MyBase.New("T/h", _
                           "metric ton per hour")
                Me.mboolEnthalpie = UseEnthalpie
            End Sub
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value

            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value
            End Function

            Public Overrides Function FromBaseUnitEnthalpie(ByVal Value As Decimal, ByVal enthalpie As Decimal) As Decimal
                Return Value
            End Function

            Public Overrides Function ToBaseUnitEnthalpie(ByVal Value As Decimal, ByVal Enthalpie As Decimal) As Decimal
                Return Value
            End Function
        End Class

        ''' <summary>
        ''' The enthalpy variants scale through the megawatt factor, while the fixed variants assume
        ''' 2257 kJ/kg.
        ''' </summary>
        Protected Class mBoilerHorsePower
            Inherits Unit
            Sub New(ByVal UseEnthalpie As Boolean)
                MyBase.New("hp",
                           "boiler horse power")
                Me.mboolEnthalpie = UseEnthalpie
            End Sub
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value * METRICTONS_TO_BHP(Enthalpie:=DEFAULT_ENTHALPIE)

            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value / METRICTONS_TO_BHP(Enthalpie:=DEFAULT_ENTHALPIE)
            End Function

            Public Overrides Function FromBaseUnitEnthalpie(ByVal Value As Decimal, ByVal enthalpie As Decimal) As Decimal
                Return Value * METRICTONS_TO_BHP(Enthalpie:=enthalpie)
            End Function

            Public Overrides Function ToBaseUnitEnthalpie(ByVal Value As Decimal, ByVal Enthalpie As Decimal) As Decimal
                Return Value / METRICTONS_TO_BHP(Enthalpie:=Enthalpie)
            End Function
        End Class

        ''' <summary>
        ''' A pure mass conversion. The enthalpy argument is accepted but ignored.
        ''' </summary>
        Protected Class mPoundsPerHours
            Inherits Unit
            Sub New(ByVal UseEnthalpie As Boolean)
                MyBase.New("#/h",
                           "pounds per hour")
                Me.mboolEnthalpie = UseEnthalpie
            End Sub
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value * METRICTONS_TO_POUNDS

            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value / METRICTONS_TO_POUNDS
            End Function

            Public Overrides Function FromBaseUnitEnthalpie(ByVal Value As Decimal, ByVal enthalpie As Decimal) As Decimal
                Return Value * METRICTONS_TO_POUNDS
            End Function

            Public Overrides Function ToBaseUnitEnthalpie(ByVal Value As Decimal, ByVal Enthalpie As Decimal) As Decimal
                Return Value / METRICTONS_TO_POUNDS
            End Function
        End Class

        ''' <summary>
        ''' Same as pounds per hour, scaled down by 1000.
        ''' </summary>
        Protected Class mKiloPoundsPerHours
            Inherits Unit
            Sub New(ByVal UseEnthalpie As Boolean)
                MyBase.New("k#/h",
                           "kiloPounds per hour")
                Me.mboolEnthalpie = UseEnthalpie
            End Sub
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value * METRICTONS_TO_KILOPOUNDS

            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value / METRICTONS_TO_KILOPOUNDS
            End Function

            Public Overrides Function FromBaseUnitEnthalpie(ByVal Value As Decimal, ByVal enthalpie As Decimal) As Decimal
                Return Value * METRICTONS_TO_KILOPOUNDS
            End Function

            Public Overrides Function ToBaseUnitEnthalpie(ByVal Value As Decimal, ByVal Enthalpie As Decimal) As Decimal
                Return Value / METRICTONS_TO_KILOPOUNDS
            End Function
        End Class

        ''' <summary>
        ''' Energy per hour, so the factor depends on enthalpy. Only the fixed variants use the
        ''' default.
        ''' </summary>
        Protected Class mGigaJoulePerHour
            Inherits Unit
            Sub New(ByVal UseEnthalpie As Boolean)
                MyBase.New("GJ/h",
                           "GigaJoule per hour")
                Me.mboolEnthalpie = UseEnthalpie
            End Sub
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value * METRICTONS_TO_GJ(DEFAULT_ENTHALPIE)

            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value / METRICTONS_TO_GJ(DEFAULT_ENTHALPIE)
            End Function

            Public Overrides Function FromBaseUnitEnthalpie(ByVal Value As Decimal, ByVal enthalpie As Decimal) As Decimal
                Return Value * METRICTONS_TO_GJ(enthalpie)
            End Function

            Public Overrides Function ToBaseUnitEnthalpie(ByVal Value As Decimal, ByVal Enthalpie As Decimal) As Decimal
                Return Value / METRICTONS_TO_GJ(Enthalpie)
            End Function

            ''' <summary>
            ''' Adds one decimal in ToString, which gives three for GJ/h.
            ''' </summary>
            Public Overrides ReadOnly Property DecimalPrecisionBonus As Integer
                Get
                    Return 1
                End Get
            End Property
        End Class

        ''' <summary>
        ''' The MW value grows with enthalpy. For example, 10 T/h is 6.27 MW at 2257 kJ/kg.
        ''' </summary>
        Protected Class mMegaWatt
            Inherits Unit
            Sub New(ByVal UseEnthalpie As Boolean)
                MyBase.New("MW",
                           "Megawatt")
                Me.mboolEnthalpie = UseEnthalpie
            End Sub
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value * METRICTONS_TO_MEGAWATT(DEFAULT_ENTHALPIE)

            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value / METRICTONS_TO_MEGAWATT(DEFAULT_ENTHALPIE)
            End Function

            Public Overrides Function FromBaseUnitEnthalpie(ByVal Value As Decimal, ByVal enthalpie As Decimal) As Decimal
                Return Value * METRICTONS_TO_MEGAWATT(enthalpie)
            End Function

            Public Overrides Function ToBaseUnitEnthalpie(ByVal Value As Decimal, ByVal Enthalpie As Decimal) As Decimal
                Return Value / METRICTONS_TO_MEGAWATT(Enthalpie)
            End Function

            ''' <summary>
            ''' Adds one decimal in ToString, which gives three for MW.
            ''' </summary>
            Public Overrides ReadOnly Property DecimalPrecisionBonus As Integer
                Get
                    Return 1
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Exactly 1000 times the megawatt result for the same enthalpy.
        ''' </summary>
        Protected Class mKiloWatt
            Inherits Unit
            Sub New(ByVal UseEnthalpie As Boolean)
                MyBase.New("kW",
                           "Kilowatt")
                Me.mboolEnthalpie = UseEnthalpie
            End Sub
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value * METRICTONS_TO_KILOWATT(DEFAULT_ENTHALPIE)

            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value / METRICTONS_TO_KILOWATT(DEFAULT_ENTHALPIE)
            End Function

            Public Overrides Function FromBaseUnitEnthalpie(ByVal Value As Decimal, Enthalpie As Decimal) As Decimal

                Return Value * METRICTONS_TO_KILOWATT(Enthalpie)
            End Function

            Public Overrides Function ToBaseUnitEnthalpie(ByVal Value As Decimal, ByVal Enthalpie As Decimal) As Decimal
                Return Value / METRICTONS_TO_KILOWATT(Enthalpie)
            End Function

        End Class

        ''' <summary>
        ''' The enthalpy variants scale linearly with the enthalpy passed in.
        ''' </summary>
        Protected Class mMMBtuPerHours
            Inherits Unit
            Sub New(ByVal UseEnthalpie As Boolean)
                MyBase.New("MMBtu/h",
                           "MMBtu per hour")
                Me.mboolEnthalpie = UseEnthalpie
            End Sub
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value * METRICTONS_TO_MMBTU(DEFAULT_ENTHALPIE)

            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value / METRICTONS_TO_MMBTU(DEFAULT_ENTHALPIE)
            End Function

            Public Overrides Function FromBaseUnitEnthalpie(ByVal Value As Decimal, Enthalpie As Decimal) As Decimal
                Return Value * METRICTONS_TO_MMBTU(Enthalpie)
            End Function

            Public Overrides Function ToBaseUnitEnthalpie(ByVal Value As Decimal, ByVal Enthalpie As Decimal) As Decimal
                Return Value / METRICTONS_TO_MMBTU(Enthalpie)
            End Function
        End Class

        ''' <summary>
        ''' A mass rate that ignores enthalpy. For example, 3.6 T/h becomes 1 kg/s.
        ''' </summary>
        Protected Class mKiloPerSeconds
            Inherits Unit
            Sub New(ByVal UseEnthalpie As Boolean)
                MyBase.New("kg/s",
                           "kilogram per second")
                Me.mboolEnthalpie = UseEnthalpie
            End Sub
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Try
                    If UnitUtil.IsValidNumber(Value) Then
                        Return Value * TON_TO_KILO / HOUR_TO_SECOND
                    End If
                Catch ex As Exception

                End Try
                ' Reached when the value is not a valid number or the arithmetic throws. Nothing
                ' is a Decimal zero here.
                Return Nothing
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                ' This direction has no validity check, unlike FromBaseUnit.
                Return Value / TON_TO_KILO * HOUR_TO_SECOND
            End Function

            Public Overrides Function FromBaseUnitEnthalpie(ByVal Value As Decimal, enthalpie As Decimal) As Decimal
                Return FromBaseUnit(Value)
            End Function

            Public Overrides Function ToBaseUnitEnthalpie(ByVal Value As Decimal, ByVal Enthalpie As Decimal) As Decimal
                Return ToBaseUnit(Value)
            End Function

        End Class

        ''' <summary>
        ''' A mass rate that ignores enthalpy. For example, 2.5 T/h becomes 2500 kg/h.
        ''' </summary>
        Protected Class mKiloPerHour
            Inherits Unit
            Sub New(ByVal UseEnthalpie As Boolean)
                MyBase.New("kg/h",
                           "kilogram per hour")
                Me.mboolEnthalpie = UseEnthalpie
            End Sub
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Try
                    If UnitUtil.IsValidNumber(Value) Then
                        Return Value * TON_TO_KILO
                    End If
                Catch ex As Exception

                End Try
                ' Invalid input or a thrown exception yields Decimal zero.
                Return Nothing
            End Function

            Public Overrides Function FromBaseUnitEnthalpie(Value As Decimal, Enthalpie As Decimal) As Decimal
                Return FromBaseUnit(Value)
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                ' For example, 2500 kg/h becomes 2.5 T/h, with no validity check.
                Return Value / TON_TO_KILO
            End Function

            Public Overrides Function ToBaseUnitEnthalpie(ByVal Value As Decimal, ByVal Enthalpie As Decimal) As Decimal
                Return ToBaseUnit(Value)
            End Function

        End Class
#End Region
    End Class
#End Region

End Class
