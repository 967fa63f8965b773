''' <summary>
''' Facilitates implementing of gas volumes.
''' </summary>
''' <remarks>
''' <alert class="warning">On this class, you should ALWAYS use Minimum and Maximum of acceptable value before doing conversion with Me.Value.
''' </alert>
''' </remarks>
''' <history>
''' </history>
Public Class VolumeFlowGas : Inherits AbstractVolumeFlow



    ''' <summary>
    ''' Display name of this measure; the liquid class uses "Volumetric flow (liquid)".
    ''' </summary>
    Public Const Denotation As String = "Volumetric flow (gas)"


    'molar mass
    Private mdecMolecularWeight As MolecularWeight


    ''' <summary>
    ''' Molecular weight (molar mass) in kg/mol.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history></history>
    Public Property MolecularWeight() As MolecularWeight
        Get
            Return mdecMolecularWeight
        End Get
        Set(ByVal value As MolecularWeight)
            ' A new MolecularWeight is built from value, so the field never holds the caller's
            ' instance.
            mdecMolecularWeight = New MolecularWeight(value)
        End Set
    End Property

    'Number of moles (n)
    Private mdecNumberOfMoles As Decimal

    ''' <summary>
    ''' Number of moles: M = n / MW.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history></history>
    Public Property NumberOfMoles() As Decimal
        Get
            Return mdecNumberOfMoles
        End Get
        Set(ByVal value As Decimal)
            ' Gas units read the flow from this count, so changing it changes what Value
            ' returns in Nm³/h while the stored base value stays as it was.
            mdecNumberOfMoles = value
        End Set
    End Property

    ''' <summary>
    ''' Allows to get or set a value with the current unit.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history></history>
    Public Overloads Property Value() As Decimal
        Get
            ' A gas unit (Nm³/h) is read from the number of moles through the indexer; every
            ' other unit goes through the base conversion of the stored base value.
            If TypeOf mobjCurrentUnit Is VolumeFlowGas.Unit Then
                Value = Me.Value(CType(mobjCurrentUnit, VolumeFlowGas.Unit))
            Else
                Value = Me(mobjCurrentUnit)
            End If
        End Get
        Set(ByVal value As Decimal)
            ' A gas unit (Nm³/h) is written back to the number of moles and the base value is
            ' rebuilt from it; every other unit is converted to the base unit.
            If TypeOf mobjCurrentUnit Is VolumeFlowGas.Unit Then
                Dim objGasUnit As VolumeFlowGas.Unit = CType(mobjCurrentUnit, VolumeFlowGas.Unit)
                If UnitUtil.IsValidNumber(value) Then
                    mdecNumberOfMoles = value / CType(objGasUnit.FromBaseUnitNumberOfMol(1D), Decimal)
                Else
                    mdecNumberOfMoles = Decimal.MaxValue
                End If
                mdecValueBaseUnit = objGasUnit.ToBaseUnitNumberOfMol(mobjDensity, mdecMolecularWeight, mdecNumberOfMoles)
            Else
                mdecValueBaseUnit = CType(mobjCurrentUnit, AbstractVolumeFlow.Unit).ToBaseUnitDensity(value, mobjDensity)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Allows to get the absolute value in the given unit.
    ''' </summary>
    ''' <param name="unit">The unit used to get the value.</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history></history>
    Default Public Shadows ReadOnly Property Item(ByVal unit As AMeasure.Unit) As Decimal
        Get
            Return Value(unit)
        End Get
    End Property

    Public Overloads ReadOnly Property Value(ByVal unit As AMeasure.Unit) As Decimal
        Get
            ' For gas units the result depends only on mdecNumberOfMoles, not on
            ' mdecValueBaseUnit; the Object result is converted to Decimal.
            If (TypeOf unit Is VolumeFlowGas.Unit) Then
                Return CType(CType(unit, VolumeFlowGas.Unit).FromBaseUnitNumberOfMol(mdecNumberOfMoles), Decimal)
            Else
                ' CType throws InvalidCastException when unit is not an
                ' AbstractVolumeFlow.Unit.
                Return MyBase.Value(CType(unit, AbstractVolumeFlow.Unit))
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property GetBaseUnit() As AMeasure.Unit
        Get
            ' Nm³/h is the base unit of gas flows.
            Return VolumeFlowGas.Unit.BaseUnit
        End Get
    End Property


    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <param name="Value">The value in given unit</param>
    ''' <param name="Density">Density of gas (kg/m3)</param>
    ''' <param name="M">Molecular weight (kg/mol)</param>
    ''' <param name="n">Number of moles</param>
    ''' <remarks></remarks>
    ''' <history></history>
    Public Sub New(ByVal Value As Decimal, ByVal Density As Density, ByVal M As MolecularWeight, ByVal n As Decimal)
        ' Without a unit the value is taken as kilograms per second; the CType only narrows
        ' the declared type.
        Me.New(Value, Density, M, n, CType(AbstractVolumeFlow.Unit.KiloPerSecond, AbstractVolumeFlow.Unit))
    End Sub

    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <param name="Value">The value in given unit</param>
    ''' <param name="Density">Density of gas (kg/m3)</param>
    ''' <param name="M">Molecular weight (kg/mol)</param>
    ''' <param name="n">Number of moles</param>
    ''' <remarks></remarks>
    ''' <history></history>
    Public Sub New(ByVal Value As Decimal, ByVal Density As Density, ByVal M As MolecularWeight, ByVal n As _
                   Decimal, ByVal Unit As AbstractVolumeFlow.Unit)

        '---- 1st Define Value in Base Unit 
        '-------------------------------------
        If (Value = Decimal.MinValue) Then
            ' Minimum and maximum pass through unconverted, so no conversion scales or
            ' overflows them.
            MyBase.mdecValueBaseUnit = Decimal.MinValue
        ElseIf (Value = Decimal.MaxValue) Then
            MyBase.mdecValueBaseUnit = Decimal.MaxValue
        Else

            'UPDATED TO SUPPORT PART DENSITY
            If (TypeOf Unit Is VolumeFlowGas.Unit) Then
                ' On this branch the Value argument is not used: the base value comes from n
                ' and M alone, e.g. n = 2 and M = 28 g/mol give 2 × 28 / 1000 = 0.056.
                MyBase.mdecValueBaseUnit = CType(Unit, VolumeFlowGas.Unit).ToBaseUnitNumberOfMol(Density, M, n)
            Else
                ' Other units convert Value through the unit's density-aware conversion.
                MyBase.mdecValueBaseUnit = Unit.ToBaseUnitDensity(Value, Density)
            End If

        End If

        '---- 2nd Calculate other values
        '----------------------------------
        mobjCurrentUnit = Unit
        ' Density and molar mass are stored as new instances built from the arguments.
        mobjDensity = New Density(Density)
        mdecMolecularWeight = New MolecularWeight(M)
        ' n is stored as given; it is what gas-unit reads convert.
        mdecNumberOfMoles = n

    End Sub

    ''' <summary>
    ''' Copy Constructor.
    ''' </summary>
    ''' <param name="Copie">The instance to clone.</param>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Public Sub New(ByVal Copie As VolumeFlowGas)
        ' The current-unit reading and the current unit are passed back in; for a gas unit
        ' that reading is ignored and the base value is rebuilt from n and M.
        Me.New(Copie(Copie.mobjCurrentUnit), Copie.Density, Copie.MolecularWeight, Copie.NumberOfMoles, CType(Copie.mobjCurrentUnit, AbstractVolumeFlow.Unit))
    End Sub

    ''' <summary>
    ''' Default Constructor.
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Public Sub New()
        ' The base constructor runs first; molar mass and moles then get Decimal.MaxValue, the
        ' same value the conversions return for unusable input.
        MyBase.New()
        mdecMolecularWeight = New MolecularWeight(Decimal.MaxValue)
        mdecNumberOfMoles = Decimal.MaxValue
    End Sub


    ''' <summary>
    ''' Constructor based on a Mass, density and molecular weight.
    ''' </summary>
    ''' <param name="Value">The value in given unit</param>
    ''' <param name="Density">Density of gas (kg/m3)</param>
    ''' <param name="M">Molecular weight (kg/mol)</param>
    ''' <param name="n">Number of moles</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Value As MassFlow, ByVal Density As Density, ByVal M As MolecularWeight, ByVal n As Decimal)
        ' n is taken as given here and is not checked against the mass flow; the
        ' three-argument constructor derives it instead.
        MyBase.New(Value, Density)
        mdecMolecularWeight = New MolecularWeight(M)
        mdecNumberOfMoles = n
    End Sub

    ''' <summary>
    ''' Constructor based on a Mass, density and molecular weight.
    ''' </summary>
    ''' <param name="Mass">Mass of the gas.</param>
    ''' <param name="Density">Density of the gas.</param>
    ''' <param name="MolarMass">Molar mass of the gas.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Mass As MassFlow, ByVal Density As Density, ByVal MolarMass As MolecularWeight)
        MyBase.New(Mass, Density)
        mdecMolecularWeight = New MolecularWeight(MolarMass)
        'Calculate Number of moles
        If (UnitUtil.IsValidNumber(Mass) And UnitUtil.IsValidDenominator(MolarMass(MolecularWeight.Unit.GramPerMol))) Then
            ' kg/s × 1000 gives g/s, divided by g/mol gives mol/s: 0.029 kg/s at 29 g/mol is 1
            ' mol/s.
            mdecNumberOfMoles = (Mass(MassFlow.Unit.KiloPerSecond) * 1000) / mdecMolecularWeight(MolecularWeight.Unit.GramPerMol)
        Else
            ' An unusable mass or molar mass leaves the mole count at Decimal.MaxValue.
            mdecNumberOfMoles = Decimal.MaxValue
        End If
    End Sub

    ''' <summary>
    ''' Constructor useful to declare operators.
    ''' </summary>
    ''' <param name="Base">The base object.</param>
    ''' <param name="Proposed">The object containing the proposed changes.</param>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Public Sub New(ByVal Base As VolumeFlowGas, ByVal Proposed As VolumeFlowGas)
        ' Merging of Base and Proposed is done entirely by the base class; molar mass and mole
        ' count are not set here.
        MyBase.New(Base, Proposed)
    End Sub

    ''' <summary>
    ''' Enable the develper to clone the object without knowing what he is cloning.
    ''' </summary>
    ''' <returns>The new instance of the object.</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Public Overrides Function Clone() As Object
        ' Goes through the copy constructor, so the clone carries the same unit, density,
        ' molar mass and moles.
        Return New VolumeFlowGas(Me)
    End Function

    ''' <summary>
    ''' Represent all unit proper to this measure.
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Public MustInherit Shadows Class Unit
        Inherits AbstractVolumeFlow.Unit

        ''' <summary>
        ''' Keys for Grouping; Shadows hides the inherited constant of the same name.
        ''' </summary>
        Public Shadows Const DEFAULT_UNITS_LIST_INDEX As Integer = 1
        Public Const COMPRESSED_AIR_UNITS_LIST_INDEX As Integer = 2
        Public Const COMPRESSOR_CAPACITY_UNITS_LIST_INDEX As Integer = 3

        ''' <summary>
        ''' Declared as the general unit type but still a VolumeFlowGas.Unit at run time, so
        ''' TypeOf checks for gas units succeed. It is a separate instance from BaseUnit, so Is
        ''' between the two is False.
        ''' </summary>
        Public Shared NormalCubicMetrePerHour As AbstractVolumeFlow.Unit = New mNormalCubicMetrePerHour

        Public Shared BaseUnit As Unit = New mNormalCubicMetrePerHour

        ' Define unit used for gas volume flows
        Private Const NORMAL_TEMPERATURE As Decimal = 273.15@
        ''' <summary>
        ''' Normal conditions for Nm³ are 273.15 K (0 °C) and 101325 Pa; the gas constant is in
        ''' J/(mol·K).
        ''' </summary>
        Private Const NORMAL_PRESSURE As Decimal = 101325@
        Private Const GAS_CONSTANT As Decimal = 8.314472@
        ''' <summary>
        ''' Converts a per-second count to per hour.
        ''' </summary>
        Private Const SECOND_TO_HOUR As Decimal = 3600@
        Private Const KILOGRAM_TO_GRAM As Decimal = 1000@

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="Symbol">The symbol.</param>
        ''' <param name="Denotation">The denotation.</param>
        ''' <remarks></remarks>
        ''' <history>
        ''' </history>
        Public Sub New(ByVal Symbol As String, ByVal Denotation As String)
            MyBase.New(Symbol, Denotation)
        End Sub

        ''' <summary>
        ''' Represent a list of all unit of this measure
        ''' </summary>
        ''' <value>Il the array of all unit</value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        ''' <history>
        ''' </history>
        Public Overrides ReadOnly Property AllUnits() As IEnumerable(Of AUnit)
            Get
                Dim tmpList As New List(Of AUnit)
                tmpList.AddRange(MyBase.AllUnits)
                ' The gas list is the shared volume-flow units plus Nm³/h.
                tmpList.Add(NormalCubicMetrePerHour)
                Return tmpList
            End Get
        End Property

        ''' <summary>
        ''' Represent a list of subset units of this measure, using intenal class list or definition
        ''' </summary>
        ''' <param name="Index"></param>
        ''' <value></value>
        ''' <returns>Retrun array of units based on given index.</returns>
        ''' <remarks></remarks>
        ''' <history>
        ''' </history>
        Public Overloads Overrides ReadOnly Property Grouping(ByVal Index As Integer) As IEnumerable(Of AUnit)
            Get
                Dim objUnits As IEnumerable(Of AUnit)
                ' Zero and negative indexes return every unit.
                If (Index <= 0) Then
                    objUnits = Me.AllUnits
                Else
                    Dim tmpArrayList As New List(Of AUnit)
                    Select Case Index
                        Case DEFAULT_UNITS_LIST_INDEX
                            tmpArrayList.Add(CubicMetrePerSeconde)
                            tmpArrayList.Add(CubicMetrePerMinute)
                            tmpArrayList.Add(CubicMetrePerHour)
                            tmpArrayList.Add(NormalCubicMetrePerHour)
                            tmpArrayList.Add(cfm)

                        ' Compressed air adds the mass-flow units to the default volume units.
                        Case COMPRESSED_AIR_UNITS_LIST_INDEX
                            tmpArrayList.Add(CubicMetrePerSeconde)
                            tmpArrayList.Add(CubicMetrePerMinute)
                            tmpArrayList.Add(CubicMetrePerHour)
                            tmpArrayList.Add(NormalCubicMetrePerHour)
                            tmpArrayList.Add(cfm)
                            tmpArrayList.Add(KiloPerSecond)
                            tmpArrayList.Add(KiloPerMinute)
                            tmpArrayList.Add(PoundsPerSeconde)
                            tmpArrayList.Add(PoundsPerMinute)

                        ' Compressor capacity lists only actual volume units, without Nm³/h or
                        ' mass units.
                        Case COMPRESSOR_CAPACITY_UNITS_LIST_INDEX
                            tmpArrayList.Add(CubicMetrePerSeconde)
                            tmpArrayList.Add(CubicMetrePerMinute)
                            tmpArrayList.Add(CubicMetrePerHour)
                            tmpArrayList.Add(cfm)

                        Case 0
                            Return Me.AllUnits

                    End Select
                    ' An index with no case (above 3) yields an empty list, not all units.
                    objUnits = tmpArrayList
                End If
                Return objUnits
            End Get
        End Property

        ''' <summary>
        ''' Converts a mole count per second to this unit; the result is an Object that callers
        ''' convert to Decimal.
        ''' </summary>
        Public MustOverride Function FromBaseUnitNumberOfMol(ByVal n As Decimal) As Object

        ''' <summary>
        ''' Builds the stored base value from molar mass and mole count.
        ''' </summary>
        Public MustOverride Function ToBaseUnitNumberOfMol(ByVal Density As Density, ByVal M As MolecularWeight, _
                                                             ByVal n As Decimal) As Decimal

        Protected Class mNormalCubicMetrePerHour
            Inherits Unit

            ''' <summary>
            ''' Constructor.
            ''' </summary>
            ''' <remarks></remarks>
            ''' <history>
            ''' </history>
            Public Sub New()
                MyBase.New("Nm³/h", "NormalCubicMetrePerHour")
            End Sub

            ''' <summary>
            ''' Convert a number of moles to the progress unit.
            ''' </summary>
            ''' <param name="n">The value who will be converted.</param>
            ''' <returns><c>True</c>Value is valid, return the current object, <c>False</c>No density available, return NoValue; otherwise return ErrorValue.</returns>
            Public Overrides Function FromBaseUnitNumberOfMol(ByVal n As Decimal) As Object
                ' An invalid count returns Decimal.MaxValue, boxed as Object.
                If Not (UnitUtil.IsValidNumber(n)) Then Return Decimal.MaxValue

                ' Ideal gas law V = nRT/P at normal conditions, per second times 3600: 1 mol/s
                ' gives 1 × 3600 × 8.314472 × 273.15 / 101325 ≈ 80.69 Nm³/h.
                Return ((((n * SECOND_TO_HOUR) * GAS_CONSTANT) * NORMAL_TEMPERATURE) / NORMAL_PRESSURE)

            End Function

            ''' <summary>
            ''' Convert a number of moles to the base unit.
            ''' </summary>
            ''' <param name="Density">The Density of the gazes.</param>
            ''' <param name="M">The molecular weight of the gazes.</param>
            ''' <param name="n">The value who will be converted.</param>
            ''' <returns><c>True</c>Value is valid, MolecularWeight and Density are not Nothing, return the converted value; otherwise return ErrorValue.</returns>
            Public Overrides Function ToBaseUnitNumberOfMol(ByVal Density As Density, ByVal M As MolecularWeight, _
                                                            ByVal n As Decimal) As Decimal
                ' Density is only checked for validity; it does not enter the result.
                If Not (UnitUtil.AreValidNumbers(Density, M)) Then Return Decimal.MaxValue
                If Not (UnitUtil.AreValidNumbers(n)) Then Return Decimal.MaxValue
                ' mol × g/mol divided by 1000 gives kilograms: n = 10 and M = 18 g/mol give
                ' 0.18.
                Return (n * M(MolecularWeight.Unit.GramPerMol)) / KILOGRAM_TO_GRAM
            End Function

            ''' <summary>
            ''' Convert a value from the base unit to the progress unit.
            ''' </summary>
            ''' <param name="Value">The value who will be converted.</param>
            ''' <returns><c>True</c>Value is valid, return the converted value; otherwise return ErrorValue.</returns>
            ''' <remarks></remarks>
            ''' <history>
            ''' </history>
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                ' Nm³/h is the base unit itself, so valid values pass through unchanged.
                If Not (UnitUtil.IsValidNumber(Value)) Then _
                    Return Decimal.MaxValue

                Return Value
            End Function

            ''' <summary>
            ''' Convert a value from the progress unit to the base unit.
            ''' </summary>
            ''' <param name="Value">The value who will be converted.</param>
            ''' <returns><c>True</c>Value is valid, return the converted value; otherwise return ErrorValue.</returns>
            ''' <remarks></remarks>
            ''' <history>
            ''' </history>
            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                If Not (UnitUtil.IsValidNumber(Value)) Then _
                    Return Decimal.MaxValue

                Return Value
            End Function

            ''' <summary>
            '''   Converts the value from the base unit to the given unit
            ''' </summary>
            ''' <param name="Value">The value in the base unit.</param>
            ''' <param name="Density">The given Density object</param>
            ''' <returns>The value in the given unit.</returns>
            Public Overrides Function FromBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                ' This unit needs no density, so the plain conversion is used.
                Return FromBaseUnit(Value)
            End Function

            ''' <summary>
            '''   Converts the value from the given unit to the base unit
            ''' </summary>
            ''' <param name="Value">The value in the given unit.</param>
            ''' <param name="Density">The given Density object</param>
            ''' <returns>The value in the base unit.</returns>
            Public Overrides Function ToBaseUnitDensity(ByVal Value As Decimal, ByVal Density As Density) As Decimal
                Return ToBaseUnit(Value)
            End Function

        End Class

    End Class
End Class
