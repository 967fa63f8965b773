' Pairs a cloned fuel with a weight percentage and the CO2 ratio calculated from that fuel when
' the pair was built. The public constructor rejects a Nothing fuel and caches its CO2 result.
' Cloning goes through the Clone methods of the fuel and the CO2 ratio. Because this is a
' structure, a plain assignment copies the fields, yet both copies refer to the same fuel object
' unless Clone is used.
Imports GalviNor.Units

Namespace Fuel
    ''' <summary>
    ''' a mix is made with fuels using percentages in weight
    ''' </summary>
    <Serializable()> Public Structure FuelMixPercentProperties : Implements ICloneable
        Public Property Fuel() As AFuel
            Get
                Return _Fuel
            End Get
            Set(ByVal value As AFuel)
                _Fuel = value
            End Set
        End Property
        Private _Fuel As AFuel
        Public Property Percentage() As Decimal
            Get
                Return _Percentage
            End Get
            Set(ByVal value As Decimal)
                _Percentage = value
            End Set
        End Property
        Private _Percentage As Decimal
        Public Property CO2() As Co2Ratio
            Get
                Return _CO2
            End Get
            Set(ByVal value As Co2Ratio)
                _CO2 = value
            End Set
        End Property
        Private _CO2 As Co2Ratio
        Public Sub New(ByVal fuelMix As IFuel, ByVal percentageMix As Decimal)
            MyClass.New()
            If fuelMix Is Nothing Then Throw New ArgumentNullException("fuelmix")
            ' Keeps a clone of the passed fuel, not the caller's object.
            Me.Fuel = DirectCast(fuelMix.Clone, AFuel)
            ' CO2 is computed once here and is not refreshed if Fuel is later replaced.
            Me.CO2 = Me.Fuel.CalculateCO2Emissions
            Me.Percentage = percentageMix
        End Sub
        Private Sub New(ByVal value As FuelMixPercentProperties)
            MyClass.New()
            ' The source must have Fuel and CO2 set; a default structure has neither.
            Me.Fuel = DirectCast(value.Fuel.Clone, AFuel)
            Me.Percentage = value.Percentage
            Me.CO2 = CType(value.CO2.Clone, Co2Ratio)
        End Sub
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Return New FuelMixPercentProperties(Me)
        End Function
        ''' <summary>
        ''' Returns a string
        ''' </summary>
        Public Overrides Function ToString() As String
            ' A fuel named X at 25 gives "Mix X @ 25%".
            Return String.Format("Mix {0} @ {1}%", Me.Fuel.Name, Me.Percentage)
        End Function
        Public Overrides Function GetHashCode() As Integer
            Return Me.Fuel.GetHashCode() Xor Me.Percentage.GetHashCode() Xor Me.CO2.GetHashCode()
        End Function
    End Structure
End Namespace
