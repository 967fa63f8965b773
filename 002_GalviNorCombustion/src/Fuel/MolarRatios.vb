' Turns a fuel's elemental composition into mole amounts by dividing each value by a molar mass.
' Hydrogen, oxygen and nitrogen are counted as the diatomic H2, O2 and N2, while carbon and sulfur
' are counted as atoms. Equality is decided field by field. IsEmpty and Reset both lean on
' FuelProperties.Reset, and OxygenRequirements is built from these mole values.
Namespace Fuel
    ''' <summary>
    ''' Molar ratios for fuels
    ''' </summary>
    ''' <remarks>
    ''' Makes no distinctions of esters and nitro functional groups
    ''' </remarks>
    <Serializable()>
    Public Structure MolarRatios
        Implements IEquatable(Of MolarRatios)
        Implements ICloneable

        'Public Properties
        Public Property MolCarbon As Decimal
        Public Property MolHydrogen As Decimal
        Public Property MolOxygen As Decimal
        Public Property MolSulfur As Decimal
        Public Property MolNitrogen As Decimal
        Public Property MolWater As Decimal

        'Public constructors
        Public Sub New(ByVal fuelProperties As FuelProperties)
            ' For example, a Carbon value of 85 gives 85 / 12.01 ≈ 7.0775, and a Hydrogen value of
            ' 12 gives 12 / 2.016 ≈ 5.9524 moles of H2.
            Me.MolCarbon = fuelProperties.Carbon / 12.01D
            Me.MolHydrogen = fuelProperties.Hydrogen / 2.016D
            Me.MolOxygen = fuelProperties.Oxygen / 32D
            Me.MolSulfur = fuelProperties.Sulphur / 32.064D
            Me.MolNitrogen = fuelProperties.Nitrogen / 28D
            Me.MolWater = fuelProperties.Water / 18.015D
        End Sub
        ''' <summary>
        ''' Private copy constructor, reached only through Clone.
        ''' </summary>
        Private Sub New(ByVal value As MolarRatios)
            Me.MolCarbon = value.MolCarbon
            Me.MolHydrogen = value.MolHydrogen
            Me.MolOxygen = value.MolOxygen
            Me.MolSulfur = value.MolSulfur
            Me.MolNitrogen = value.MolNitrogen
            Me.MolWater = value.MolWater
        End Sub

        'Public Methods
        Public Overrides Function GetHashCode() As Integer
            ' XOR-combining the six hashes keeps equal structures hashing equal. It also makes the
            ' result order-blind, so swapping values between fields gives the same hash, and
            ' Equals must settle such collisions.
            Return Me.MolCarbon.GetHashCode() Xor Me.MolHydrogen.GetHashCode() Xor Me.MolOxygen.GetHashCode() Xor _
                    Me.MolSulfur.GetHashCode Xor Me.MolNitrogen.GetHashCode() Xor Me.MolWater.GetHashCode()
        End Function
        Public Overrides Function Equals(obj As Object) As Boolean
            If obj Is Nothing Then Return False
            ' Unboxes the value and hands it to the typed Equals, so both overloads agree.
            If TypeOf (obj) Is MolarRatios Then Return Me.Equals(CType(obj, MolarRatios))
            Return False
        End Function
        Public Overloads Function Equals(ByVal other As MolarRatios) As Boolean Implements IEquatable(Of MolarRatios).Equals
            ' Exact decimal comparison, so values differing only by rounding are unequal.
            If Me.MolCarbon <> other.MolCarbon Then Return False
            If Me.MolHydrogen <> other.MolHydrogen Then Return False
            If Me.MolOxygen <> other.MolOxygen Then Return False
            If Me.MolSulfur <> other.MolSulfur Then Return False
            If Me.MolNitrogen <> other.MolNitrogen Then Return False
            If Me.MolWater <> other.MolWater Then Return False
            Return True
        End Function

        'Mol
        Public Function SumMol() As Decimal
            ' Water is excluded from the sum.
            Return Me.MolCarbon + Me.MolHydrogen + Me.MolOxygen + Me.MolSulfur + Me.MolNitrogen
        End Function

        'Oxygen Requirements
        Public Function OxygenRequirements() As OxygenRequirements
            ' The oxygen requirement calculation works from this structure's mole values.
            Return New OxygenRequirements(Me)
        End Function

        'Static Functions
        Public Shared Function Reset() As MolarRatios
            ' Going through the FuelProperties constructor means blank ratios follow whatever
            ' FuelProperties.Reset returns.
            Return New MolarRatios(FuelProperties.Reset())
        End Function
        ''' <summary>
        ''' True only when every ratio equals those built from FuelProperties.Reset().
        ''' </summary>
        Public Function IsEmpty() As Boolean
            ' A fresh reset value is built on each call, and the comparison is exact.
            Return Me.Equals(MolarRatios.Reset())
        End Function

        'Shared operators
        Public Shared Operator =(ByVal value1 As MolarRatios, ByVal value2 As MolarRatios) As Boolean
            ' Both operators delegate to the typed Equals.
            Return value1.Equals(value2)
        End Operator
        Public Shared Operator <>(ByVal value1 As MolarRatios, ByVal value2 As MolarRatios) As Boolean
            Return Not value1.Equals(value2)
        End Operator

        'Public cloneable
        Public Function Clone() As Object Implements ICloneable.Clone
            ' The copy is returned boxed as Object, so callers must cast it back with CType.
            Return New MolarRatios(Me)
        End Function
    End Structure
End Namespace
