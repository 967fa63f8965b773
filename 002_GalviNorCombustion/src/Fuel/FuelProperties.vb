' Holds one fuel's composition as seven percentage components and derives totals, heating values,
' CO2 ratio and wet/dry conversions from them. LHV is a linear formula over the components. HHV
' adds a hydrogen-based vaporisation term onto LHV. The CO2 ratio combines the carbon figure from
' MolarRatios with HHV. ConvertToWet, ConvertToDry and CleanUpInvalidValues change the fields in
' place, so on this structure they only affect the variable they are called on, not copies handed
' out earlier. Equality and hashing use all seven fields.
Option Strict On

Imports GalviNor.Units

Namespace Fuel

  ''' <summary>
  ''' Represents fuel properties in % / kg for 1 kg of fuel
  ''' </summary>
  <Serializable()>
  Public Structure FuelProperties
    Implements IEquatable(Of FuelProperties),
               ICloneable

#Region " Properties "

    Private _Carbon As Decimal
    Public Property Carbon() As Decimal
      Get
        Return _Carbon
      End Get
      Set(ByVal value As Decimal)
        _Carbon = value
      End Set
    End Property

    Private _Hydrogen As Decimal
    Public Property Hydrogen() As Decimal
      Get
        Return _Hydrogen
      End Get
      Set(ByVal value As Decimal)
        _Hydrogen = value
      End Set
    End Property

    Private _Oxygen As Decimal
    Public Property Oxygen() As Decimal
      Get
        Return _Oxygen
      End Get
      Set(ByVal value As Decimal)
        _Oxygen = value
      End Set
    End Property

    Private _Sulphur As Decimal
    Public Property Sulphur() As Decimal
      Get
        Return _Sulphur
      End Get
      Set(ByVal value As Decimal)
        _Sulphur = value
      End Set
    End Property

    Private _Nitrogen As Decimal
    Public Property Nitrogen() As Decimal
      Get
        Return _Nitrogen
      End Get
      Set(ByVal value As Decimal)
        _Nitrogen = value
      End Set
    End Property

    Private _Ash As Decimal
    Public Property Ash() As Decimal
      Get
        Return _Ash
      End Get
      Set(ByVal value As Decimal)
        _Ash = value
      End Set
    End Property

    Private _Water As Decimal
    Public Property Water() As Decimal
      Get
        Return _Water
      End Get
      Set(ByVal value As Decimal)
        _Water = value
      End Set
    End Property

#End Region

#Region " Constructor "

    Public Sub New(ByVal carbon As Decimal, ByVal hydrogen As Decimal, ByVal oxygen As Decimal, ByVal sulphur As Decimal, ByVal nitrogen As Decimal, ByVal ash As Decimal, ByVal water As Decimal)
      ' Default Constructor
      Me.Carbon = carbon
      Me.Hydrogen = hydrogen
      Me.Oxygen = oxygen
      Me.Sulphur = sulphur
      Me.Nitrogen = nitrogen
      Me.Ash = ash
      Me.Water = water
    End Sub

    Private Sub New(ByVal value As FuelProperties)
      '' copy constructor
      Carbon = value.Carbon
      Hydrogen = value.Hydrogen
      Oxygen = value.Oxygen
      Sulphur = value.Sulphur
      Nitrogen = value.Nitrogen
      Ash = value.Ash
      Water = value.Water
    End Sub

#End Region

#Region " Methods "

    Public Function Clone() As Object Implements ICloneable.Clone
      Clone = New FuelProperties(Me)
    End Function

    Public Overrides Function ToString() As String
      Return ("[FuelProperties]" _
                & "C=" & Fuels.FormatNumber(Carbon, 2, Nothing) _
                & " H=" & Fuels.FormatNumber(Hydrogen, 2, Nothing) _
                & " N=" & Fuels.FormatNumber(Nitrogen, 2, Nothing) _
                & " O=" & Fuels.FormatNumber(Oxygen, 2, Nothing) _
                & " S=" & Fuels.FormatNumber(Sulphur, 2, Nothing) _
                & " Ash=" & Fuels.FormatNumber(Ash, 2, Nothing) _
                & " Water=" & Fuels.FormatNumber(Water, 2, Nothing) _
                & "}")
    End Function

    Public Function TotalDry() As Decimal
      ' Water is left out of the dry total; TotalWet below is the same sum with Water added.
      Return Carbon + Oxygen + Ash + Hydrogen + Nitrogen + Sulphur
    End Function

    Public Function TotalWet() As Decimal
      Return Carbon + Oxygen + Ash + Hydrogen + Nitrogen + Sulphur + Water
    End Function

    Public Sub CleanUpInvalidValues()
      '' Keep every value between 0 and 100
      If Carbon > 100 Then Carbon = 100
      If Oxygen > 100 Then Oxygen = 100
      If Ash > 100 Then Ash = 100
      If Hydrogen > 100 Then Hydrogen = 100
      If Nitrogen > 100 Then Nitrogen = 100
      If Sulphur > 100 Then Sulphur = 100
      If Water > 100 Then Water = 100

      If Carbon < 0 Then Carbon = 0
      If Oxygen < 0 Then Oxygen = 0
      If Ash < 0 Then Ash = 0
      If Hydrogen < 0 Then Hydrogen = 0
      If Nitrogen < 0 Then Nitrogen = 0
      If Sulphur < 0 Then Sulphur = 0
      If Water < 0 Then Water = 0

    End Sub

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
      If obj Is Nothing OrElse Not TypeOf obj Is FuelProperties Then
        Return False
      End If
      ' Unboxes the structure and defers to the typed Equals below.
      Return Equals(DirectCast(obj, FuelProperties))
    End Function

    Public Overloads Function Equals(ByVal other As FuelProperties) As Boolean Implements IEquatable(Of FuelProperties).Equals
      ' Decimal equality is numeric, so 1.0 and 1.00 compare equal; the first differing field ends
      ' the comparison.
      If Not Carbon.Equals(other.Carbon) Then
        Return False
      ElseIf Not Hydrogen.Equals(other.Hydrogen) Then
        Return False
      ElseIf Not Oxygen.Equals(other.Oxygen) Then
        Return False
      ElseIf Not Sulphur.Equals(other.Sulphur) Then
        Return False
      ElseIf Not Nitrogen.Equals(other.Nitrogen) Then
        Return False
      ElseIf Not Ash.Equals(other.Ash) Then
        Return False
      ElseIf Not Water.Equals(other.Water) Then
        Return False
      End If
      Return True
    End Function

    Public Overrides Function GetHashCode() As Integer
      ' XOR of the seven field hashes, so two fields with equal values cancel each other's
      ' contribution.
      Return Carbon.GetHashCode() _
                Xor Hydrogen.GetHashCode() _
                Xor Oxygen.GetHashCode() _
                Xor Sulphur.GetHashCode() _
                Xor Nitrogen.GetHashCode() _
                Xor Ash.GetHashCode() _
                Xor Water.GetHashCode()
    End Function

    Public Function CalculateHHV() As LatentHeat
      Dim HHV As Decimal
      ' Latent Heat of Vaporisation
      Dim Hv As Decimal = ((9 * Hydrogen) / 100) * 2442

      CalculateHHV = CalculateLHV()
      ' LHV and the vaporisation term are both in kJ/kg, so HHV = LHV + Hv in that unit.
      HHV = CalculateHHV.Value(LatentHeat.Unit.KiloJouleKilo) + Hv
      Return New LatentHeat(HHV, LatentHeat.Unit.KiloJouleKilo)
    End Function

    Public Function CalculateLHV() As LatentHeat
      ' Example: Carbon 50, Hydrogen 6, Oxygen 40, rest 0 gives (17.455 + 5.75112 - 4.136) * 1000
      ' = 19070.12 kJ/kg; each percent of water subtracts 24.42 kJ/kg.
      Dim LHV As Decimal = ((((((0.3491D * Carbon) + (0.95852D * Hydrogen) - (0.1034D * Oxygen) + (0.1005D * Sulphur) - (0.0151D * Nitrogen) - (0.0211D * Ash)) - ((2.442D * Water) / 100))) * 1000))
      Return New LatentHeat(LHV, LatentHeat.Unit.KiloJouleKilo)
    End Function

    Public Function CalculateCarbonEmissions() As Decimal
      ' Uses the same carbon expression that CalculateCO2Ratio passes to Co2Ratio.
      Return (CalculateMolarRatios().MolCarbon * 44.01D) / 100
    End Function

    Public Function CalculateCO2Ratio() As Co2Ratio
      ' Passing Nothing makes the overload compute HHV from these properties.
      Return CalculateCO2Ratio(Nothing)
    End Function

    Public Function CalculateCO2Ratio(HHV As LatentHeat) As Co2Ratio
      If HHV Is Nothing Then
        HHV = CalculateHHV()
      End If
      ' A zero heating value is replaced by one gigajoule per kilo, so Co2Ratio never receives
      ' zero.
      If HHV.Value(LatentHeat.Unit.KiloJouleKilo) = 0 Then
        ' HHV = 1 GJ
        HHV = LatentHeat.OneGigaJoulePerKilo()
      End If
      Return New Co2Ratio((CalculateMolarRatios.MolCarbon * 44.01D) / 100D, HHV, Co2Ratio.Co2RatioUnit.KilogramPerKilogram)
    End Function

    Public Function CalculateMolarRatios() As MolarRatios
      ' Built afresh on each call; nothing is cached, so results follow the current field values.
      Return New MolarRatios(Me)
    End Function

    Public Shared Function ConvertDryToWet(ByVal dryValue As Decimal, ByVal dryTotal As Decimal, ByVal waterPercentage As Decimal) As Decimal
      ' Guards run in order: a non-positive value gives 0, all-water fuel gives 0, and a value of
      ' 100 or more gives 100 - water.
      If dryValue <= 0 Then
        '' No dryValue
        Return 0
      ElseIf waterPercentage >= 100 Then
        '' Fuel is only water
        Return 0
      ElseIf dryValue >= 100 Then
        '' valueDry is only dry fuel
        Return 100 - waterPercentage
      End If
      ' Example: dryValue 50, dryTotal 100, water 20 gives 50*80/100 = 40.
      Return (dryValue * (dryTotal - waterPercentage)) / 100
    End Function

    Public Shared Function ConvertWetToDry(ByVal wetValue As Decimal, ByVal wetTotal As Decimal, ByVal waterPercentage As Decimal) As Decimal
      If wetValue <= 0 Then
        '' No value
        Return 0
      ElseIf waterPercentage >= 100 Then
        '' Fuel is only water
        Return 0
      ElseIf wetValue >= 100 Then
        '' value is only fuel
        Return 100
      End If
      ' Example: wetValue 40, wetTotal 100, water 20 gives 40/80*100 = 50, undoing the dry-to-wet
      ' example above.
      Return (wetValue / (wetTotal - waterPercentage)) * wetTotal
    End Function

    Public Sub ConvertToWet()
      ' The dry total is taken once before any field changes, so every component is scaled against
      ' the same base; Water itself is never converted.
      Dim totalDryFuel As Decimal = TotalDry()
      Ash = ConvertDryToWet(Ash, totalDryFuel, Water)
      Carbon = ConvertDryToWet(Carbon, totalDryFuel, Water)
      Nitrogen = ConvertDryToWet(Nitrogen, totalDryFuel, Water)
      Hydrogen = ConvertDryToWet(Hydrogen, totalDryFuel, Water)
      Oxygen = ConvertDryToWet(Oxygen, totalDryFuel, Water)
      Sulphur = ConvertDryToWet(Sulphur, totalDryFuel, Water)
    End Sub

    Public Sub ConvertToDry()
      ' As in ConvertToWet, the total is fixed before the loop of assignments and Water stays
      ' unchanged.
      Dim totalWetFuel As Decimal = TotalWet()
      Ash = ConvertWetToDry(Ash, totalWetFuel, Water)
      Carbon = ConvertWetToDry(Carbon, totalWetFuel, Water)
      Nitrogen = ConvertWetToDry(Nitrogen, totalWetFuel, Water)
      Hydrogen = ConvertWetToDry(Hydrogen, totalWetFuel, Water)
      Oxygen = ConvertWetToDry(Oxygen, totalWetFuel, Water)
      Sulphur = ConvertWetToDry(Sulphur, totalWetFuel, Water)
    End Sub

    Public Shared Function Reset() As FuelProperties
      Return New FuelProperties(0, 0, 0, 0, 0, 0, 0)
    End Function

    Public ReadOnly Property IsDryBased() As WetDryOrNone
      Get
        ' Exact totals are checked first, wet before dry, so a fuel with zero water that totals
        ' 100 reports Wet.
        If TotalWet() = 100 Then
          '' Wet
          Return WetDryOrNone.Wet
        ElseIf TotalDry() = 100 Then
          Return WetDryOrNone.Dry
        End If
        Dim DiffWet As Decimal = Math.Abs(Decimal.Subtract(100D, TotalWet()))
        Dim DiffDry As Decimal = Math.Abs(Decimal.Subtract(100D, TotalDry()))
        ' Otherwise the nearer total wins if it is within 0.5 of 100: TotalWet 100.3 and TotalDry
        ' 95 give Wet; ties or both off by 0.5 or more give None.
        If DiffDry > DiffWet And DiffWet < 0.5D Then
          '' Is Wet Based
          Return WetDryOrNone.Wet
        ElseIf DiffWet > DiffDry And DiffDry < 0.5D Then
          '' Is Dry Based
          Return WetDryOrNone.Dry
        Else
          '' Can't say...
          Return WetDryOrNone.None
        End If
      End Get
    End Property

    Public Shared Operator =(ByVal value1 As FuelProperties, ByVal value2 As FuelProperties) As Boolean
      ' Both operators defer to the typed Equals, so they compare all seven fields.
      Return value1.Equals(value2)
    End Operator

    Public Shared Operator <>(ByVal value1 As FuelProperties, ByVal value2 As FuelProperties) As Boolean
      Return Not value1.Equals(value2)
    End Operator

#End Region

  End Structure

End Namespace
