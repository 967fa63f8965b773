' Holds the stoichiometric oxygen and air demand derived from a fuel's molar composition. The
' values are computed once in the MolarRatios constructor and then compared by value. All seven
' properties take part in Equals and GetHashCode, and IsEmpty tests against the instance built
' from MolarRatios.Reset().
Namespace Fuel
    <Serializable()>
    Public Structure OxygenRequirements
        Implements IEquatable(Of OxygenRequirements)
        Implements ICloneable

        'Public properties
        Public Property Carbon As Decimal
        Public Property Hydrogen As Decimal
        Public Property Sulfur As Decimal
        Public Property TotalStochio As Decimal
        Public Property NitrogenFromAir As Decimal
        Public Property MolarAirFlowStoichio As Decimal
        Public Property MassAirFlowStoichio As Decimal

        'Public constructors
        Public Sub New(ByVal molarRatios As MolarRatios)
            Me.Carbon = molarRatios.MolCarbon
            ' Oxygen already in the fuel is subtracted at two hydrogen units per oxygen before
            ' halving. For example, MolHydrogen 4 and MolOxygen 1 give (4 − 2) × 0.5 = 1.
            Me.Hydrogen = (molarRatios.MolHydrogen - (2D * molarRatios.MolOxygen)) * 0.5D
            Me.Sulfur = molarRatios.MolSulfur
            Me.TotalStochio = Me.Carbon + Me.Hydrogen + Me.Sulfur
            ' For Carbon 1 with no hydrogen or sulfur, the total of 1 gives about 3.773 nitrogen,
            ' 4.773 molar air and 4.773 × 28.9625 / 100 ≈ 1.382 mass air.
            Me.NitrogenFromAir = Me.TotalStochio * 3.7732696897374701670644391408D
            Me.MolarAirFlowStoichio = Me.TotalStochio + Me.NitrogenFromAir
            Me.MassAirFlowStoichio = Me.MolarAirFlowStoichio * 28.9625D / 100
        End Sub
        Private Sub New(ByVal value As OxygenRequirements)
            Me.Carbon = value.Carbon
            Me.Hydrogen = value.Hydrogen
            Me.Sulfur = value.Sulfur
            Me.TotalStochio = value.TotalStochio
            Me.NitrogenFromAir = value.NitrogenFromAir
            Me.MolarAirFlowStoichio = value.MolarAirFlowStoichio
            Me.MassAirFlowStoichio = value.MassAirFlowStoichio
        End Sub
        Public Function Clone() As Object Implements ICloneable.Clone
            ' Returns a boxed copy made by the private field-by-field constructor.
            Return New OxygenRequirements(Me)
        End Function

        'Public Methods
        Public Overrides Function GetHashCode() As Integer
            ' Combines the same seven values that Equals compares, so equal instances hash alike.
            Return Me.Carbon.GetHashCode() Xor Me.Hydrogen.GetHashCode() Xor Me.Sulfur.GetHashCode() Xor _
                    Me.TotalStochio.GetHashCode Xor Me.NitrogenFromAir.GetHashCode() Xor Me.MolarAirFlowStoichio.GetHashCode Xor _
                    Me.MassAirFlowStoichio.GetHashCode()
        End Function
        Public Overrides Function Equals(obj As Object) As Boolean
            If obj Is Nothing Then Return False
            If TypeOf (obj) Is OxygenRequirements Then Return Me.Equals(CType(obj, OxygenRequirements))
            Return False
        End Function
        Public Overloads Function Equals(ByVal other As OxygenRequirements) As Boolean Implements IEquatable(Of OxygenRequirements).Equals
            ' Comparison is exact Decimal equality with no tolerance.
            If Me.Carbon <> other.Carbon Then Return False
            If Me.Hydrogen <> other.Hydrogen Then Return False
            If Me.Sulfur <> other.Sulfur Then Return False
            If Me.TotalStochio <> other.TotalStochio Then Return False
            If Me.NitrogenFromAir <> other.NitrogenFromAir Then Return False
            If Me.MolarAirFlowStoichio <> other.MolarAirFlowStoichio Then Return False
            If Me.MassAirFlowStoichio <> other.MassAirFlowStoichio Then Return False
            Return True
        End Function
        Public Shared Function Reset() As OxygenRequirements
            Return New OxygenRequirements(MolarRatios.Reset())
        End Function
        Public Function IsEmpty() As Boolean
            ' Builds a fresh reset instance on each call and compares every field with it.
            Return Me.Equals(OxygenRequirements.Reset())
        End Function

        'Shared operators
        Public Shared Operator =(ByVal value1 As OxygenRequirements, ByVal value2 As OxygenRequirements) As Boolean
            Return value1.Equals(value2)
        End Operator
        Public Shared Operator <>(ByVal value1 As OxygenRequirements, ByVal value2 As OxygenRequirements) As Boolean
            Return Not value1.Equals(value2)
        End Operator
    End Structure
End Namespace
