' Models a fuel blended from component fuels by percentage share. Its HHV, LHV, density, CO2 ratio
' and cost are share-weighted averages of the components. Components live in the
' FuelMixPercentList held in _Fuels. AddUpdateFuel is the path that edits that list and then
' refreshes the values stored on AFuel, except where the matching custom flag is set. The Cost and
' Density getters recompute on every read unless their custom flag is set. Weights are divided by
' the actual percentage total, so a mix summing to 99.8 is still normalised to one.
Namespace Fuel
    <Serializable()>
    <Xml.Serialization.XmlInclude(GetType(FuelMixPercentProperties))>
    Public Class MixedFuelPercentage
        Inherits AFuel
        Implements IMixedFuelPercentage

        'Private Variables
        Private _HasCustomCost As Boolean
        Private _HasCustomDensity As Boolean
        ''' <summary>
        ''' Component list that every calculation iterates; Properties switches to its combined
        ''' properties once it holds at least one entry.
        ''' </summary>
        Private _Fuels As FuelMixPercentList

        'Public read only properties
        <Xml.Serialization.XmlElement("FuelMixList")>
        Public ReadOnly Property MixList As FuelMixPercentList Implements IMixedFuelPercentage.MixList
            Get
                Return Me._Fuels
            End Get
        End Property

        'Override Properties
        Public Overrides Property Properties() As FuelProperties
            Get
                If Me._Fuels IsNot Nothing AndAlso Me._Fuels.Count > 0 Then
                    Return Me._Fuels.FuelProperties
                Else
                    Return MyBase.Properties
                End If
            End Get
            Set(ByVal value As FuelProperties)
                MyBase.Properties = value
            End Set
        End Property
        ''' <summary>
        ''' A custom cost is returned as stored. Otherwise the cost is rebuilt from the components
        ''' on each read, so a value set while HasCustomCost is False is not what the getter
        ''' returns.
        ''' </summary>
        Public Overrides Property Cost As Units.EnergyCost
            Get
                If Me.HasCustomCost Then
                    Return MyBase.Cost
                Else
                    Return Me.CalculateCost()
                End If
            End Get
            Set(ByVal value As Units.EnergyCost)
                MyBase.Cost = value
                ' Stamps the mix's current density onto the stored cost; that density is
                ' calculated unless HasCustomDensity is set.
                If MyBase.Cost IsNot Nothing Then
                    MyBase.Cost.Density = Me.Density
                End If
            End Set
        End Property
        ''' <summary>
        ''' Follows the same rule as Cost: the stored base density is read back only when
        ''' HasCustomDensity is True.
        ''' </summary>
        Public Overrides Property Density As GalviNor.Units.Density
            Get
                If Me.HasCustomDensity Then
                    Return MyBase.Density
                Else
                    Return Me.CalculateDensity
                End If
            End Get
            Set(ByVal value As GalviNor.Units.Density)
                MyBase.Density = value
            End Set
        End Property

        'Public properties
        Public Property HasCustomCost As Boolean Implements IMixFuel.HasCustomCost
            Get
                Return Me._HasCustomCost
            End Get
            Set(ByVal value As Boolean)
                Me._HasCustomCost = value
            End Set
        End Property
        Public Property HasCustomDensity As Boolean Implements IMixFuel.HasCustomDensity
            Get
                Return Me._HasCustomDensity
            End Get
            Set(ByVal value As Boolean)
                Me._HasCustomDensity = value
            End Set
        End Property

        'Constants
        Public ReadOnly Property MIN_TOTAL As Decimal Implements IMixFuel.MIN_TOTAL
            Get
                ' Together with MAX_TOTAL this gives a band of 99.5 to 100.5 for a percentage
                ' total.
                Return 99.5D
            End Get
        End Property
        Public ReadOnly Property MAX_TOTAL As Decimal Implements IMixFuel.MAX_TOTAL
            Get
                Return 100.5D
            End Get
        End Property

        'Public constructor
        Public Sub New()
            MyBase.New()
            Me._Fuels = New FuelMixPercentList
            Me._Fuels = New FuelMixPercentList
        End Sub
        Public Sub New(ByVal name As String)
            Me.New()
            Me.Name = name
        End Sub
        ''' <summary>
        ''' Components are re-added through AddUpdateFuel so every derived value without a custom
        ''' flag is recalculated for the copy.
        ''' </summary>
        Private Sub New(ByVal value As MixedFuelPercentage)
            ' Flags are copied before the components are re-added, so each AddUpdateFuel call
            ' already skips recalculating a custom cost or density.
            MyBase.New(value, value.Name)
            Me._Fuels = New FuelMixPercentList
            Me.HasCustomCost = value.HasCustomCost
            Me.HasCustomDensity = value.HasCustomDensity
            For Each Fuel As FuelMixPercentProperties In value.MixList
                Me.AddUpdateFuel(Fuel.Fuel, Fuel.Percentage)
            Next
        End Sub
        ''' <summary>
        ''' Starts with an empty component list, so Properties falls back to the base properties
        ''' until components are added.
        ''' </summary>
        Public Sub New(ByVal value As IFuel)
            MyBase.New(value, value.Name)
            Me._Fuels = New FuelMixPercentList()
        End Sub
        Public Sub New(ByVal value As IMixedFuelFlow)
            MyBase.New(value, value.Name)
            Me._Fuels = New FuelMixPercentList()
            Me.HasCustomCost = value.HasCustomCost
            ' Flows become shares of the total flow rounded to two decimals. Flows of 3 and 1 give
            ' 75.00 and 25.00, while three equal flows give 33.33 each for a total of 99.99. A
            ' zero total gives every component 0.
            Dim TotalFlow As Decimal = value.MixList.CalculateTotalFlow()
            Dim TotalPercent As Decimal
            For Each Fuel As FuelMixFlowProperties In value.MixList
                If TotalFlow > 0 Then
                    TotalPercent = Math.Round((Fuel.FlowKps / TotalFlow) * 100D, 2)
                Else
                    TotalPercent = 0
                End If
                ' Entries go straight into the list rather than through AddUpdateFuel, so no
                ' stored value is recalculated here.
                Me._Fuels.Add(New FuelMixPercentProperties(Fuel.Fuel, TotalPercent))
            Next
        End Sub

        'Public methods
        Public Overrides Function GetHashCode() As Integer
            ' XOR makes the hash independent of component order.
            Dim HashCode As Integer = MyBase.GetHashCode()
            For Each Fuel As FuelMixPercentProperties In Me.MixList
                HashCode = HashCode Xor Fuel.GetHashCode()
            Next
            Return HashCode
        End Function
        Public Overrides Function CalculateCO2Emissions() As Units.Co2Ratio
            Dim CO2 As Decimal = 0
            ' Without a list the ratio is zero, paired with the stored HHV.
            If Me._Fuels Is Nothing Then Return New Units.Co2Ratio(CO2, Me.HHV, Units.Co2Ratio.Co2RatioUnit.KilogramPerKilogram)
            Dim Percent As Decimal = Me._Fuels.CalculateTotalPercent()
            If Percent > 0 Then
                For Each Fuel As FuelMixPercentProperties In Me._Fuels
                    ' Any component without a valid CO2 ratio makes the whole result -1.
                    If Not Units.Co2Ratio.IsValidNumber(Fuel.Fuel.CO2) Then Return New Units.Co2Ratio(CType(-1, [Decimal]), CalculateHHV(), Units.Co2Ratio.Co2RatioUnit.KilogramPerKilogram)
                    ' The weight is the share over the actual total: 60 and 40 percent of ratios 3
                    ' and 2 kg/kg give 3×0.6 + 2×0.4 = 2.6.
                    CO2 += Fuel.Fuel.CO2.Value(Units.Co2Ratio.Co2RatioUnit.KilogramPerKilogram) * (Fuel.Percentage / Percent)
                Next
            End If
            Return New Units.Co2Ratio(CO2, CalculateHHV(), Units.Co2Ratio.Co2RatioUnit.KilogramPerKilogram)
        End Function
        Public Overrides Function CalculateHHV() As Units.LatentHeat
            Dim HHV As Decimal = 0
            If Me._Fuels Is Nothing Then Return New Units.LatentHeat(0, Units.LatentHeat.Unit.MegaJoulePerKilogram)
            Dim Percent As Decimal = Me._Fuels.CalculateTotalPercent()
            If Percent > 0 Then
                For Each Fuel As FuelMixPercentProperties In Me._Fuels
                    ' An invalid component HHV yields -1 MJ/kg for the whole mix.
                    If Not CombustionUtil.IsValidNumber(Fuel.Fuel.HHV) Then Return New Units.LatentHeat(CType(-1, [Decimal]), Units.LatentHeat.Unit.MegaJoulePerKilogram)
                    ' Fuels at 60 and 39.8 percent total 99.8, so their weights are 60/99.8 and
                    ' 39.8/99.8 and still sum to one.
                    HHV += Fuel.Fuel.HHV.Value(Units.LatentHeat.Unit.MegaJoulePerKilogram) * (Fuel.Percentage / Percent)
                Next
            End If
            Return New Units.LatentHeat(HHV, Units.LatentHeat.Unit.MegaJoulePerKilogram)
        End Function
        Public Overrides Function CalculateLHV() As Units.LatentHeat
            Dim LHV As Decimal = 0
            If Me._Fuels Is Nothing Then Return New Units.LatentHeat(0, Units.LatentHeat.Unit.MegaJoulePerKilogram)
            Dim Percent As Decimal = Me._Fuels.CalculateTotalPercent()
            If Percent > 0 Then
                For Each Fuel As FuelMixPercentProperties In Me._Fuels
                    If Not CombustionUtil.IsValidNumber(CType(Fuel.Fuel, IFuel).LHV) Then Return New Units.LatentHeat(CType(-1, [Decimal]), Units.LatentHeat.Unit.MegaJoulePerKilogram)
                    ' Multiplying before dividing gives the same weighted average as the other
                    ' calculations.
                    LHV += (CType(Fuel.Fuel, IFuel).LHV.Value(Units.LatentHeat.Unit.MegaJoulePerKilogram) * Fuel.Percentage) / Percent
                Next
            End If
            Return New Units.LatentHeat(LHV, Units.LatentHeat.Unit.MegaJoulePerKilogram)
        End Function
        Public Overrides Function CalculateDensity() As Units.Density
            Dim Density As Decimal = 0
            If Me._Fuels Is Nothing Then Return New Units.Density(Density, Units.Density.Unit.KiloPerCubicMeter)
            Dim Percent As Decimal = Me._Fuels.CalculateTotalPercent()
            If Percent > 0 Then
                For Each Fuel As FuelMixPercentProperties In Me._Fuels
                    ' An invalid component density yields -1 kg/m³ for the mix.
                    If Not CombustionUtil.IsValidNumber(Fuel.Fuel.Density) Then Return New Units.Density(CType(-1, [Decimal]), Units.Density.Unit.KiloPerCubicMeter)
                    Density += Fuel.Fuel.Density.Value(Units.Density.Unit.KiloPerCubicMeter) * (Fuel.Percentage / Percent)
                Next
            End If
            Return New Units.Density(Density, Units.Density.Unit.KiloPerCubicMeter)
        End Function
        Public Function CalculateCost() As Units.EnergyCost Implements IMixFuel.CalculateCost
            Dim Cost As Decimal = 0
            ' An empty list gives a total of 0 and therefore a zero cost.
            Dim Percent As Decimal = Me._Fuels.CalculateTotalPercent()
            If Percent > 0 Then
                For Each Fuel As FuelMixPercentProperties In Me._Fuels
                    ' One invalid component cost makes the result EnergyCost.Null rather than a
                    ' partial average.
                    If Not Units.EnergyCost.IsValidNumber(Fuel.Fuel.Cost) Then Return Units.EnergyCost.Null
                    Cost += Fuel.Fuel.Cost.Value(Units.EnergyCost.EnergyUnit.DollarPerGigaJoule) * (Fuel.Percentage / Percent)
                Next
            End If
            ' The dollar-per-gigajoule figure is paired with the current HHV and Density property
            ' values.
            Return New Units.EnergyCost(Cost, Me.HHV, Units.EnergyCost.EnergyUnit.DollarPerGigaJoule, Me.Density)
        End Function

        ''' <summary>
        ''' A percentage of -1 means keep. An existing component keeps its share and only its fuel
        ''' data is replaced, while a new component enters at 0.
        ''' </summary>
        Public Sub AddUpdateFuel(ByVal fuel As IFuel, Optional ByVal percentage As Decimal = -1) Implements IMixedFuelPercentage.AddUpdateFuel
            If fuel Is Nothing Then Throw New ArgumentNullException("fuel")
            Dim Index As Integer = Me._Fuels.IndexOf(fuel.Name)
            If Index > -1 Then
                If percentage <= -1 Then percentage = Me._Fuels(Index).Percentage
                ' A share of exactly 0 removes an existing component, but a new component added at
                ' 0 stays in the list.
                If percentage = 0 Then
                    Me._Fuels.RemoveAt(Index)
                Else
                    Me._Fuels(Index) = New FuelMixPercentProperties(fuel, percentage)
                End If
            Else
                If percentage <= -1 Then percentage = 0
                Me._Fuels.Add(New FuelMixPercentProperties(fuel, percentage))
            End If
            ' Properties is set first, and HHV is refreshed before cost because CalculateCost
            ' reads Me.HHV. The base Cost is written directly, which skips the density stamping
            ' done by the override setter.
            Me.Properties = Me._Fuels.FuelProperties
            If Not Me.HasCustomLHV Then Me.LHV = Me.CalculateLHV
            If Not Me.HasCustomHHV Then Me.HHV = Me.CalculateHHV
            If Not Me.HasCustomCost Then MyBase.Cost = Me.CalculateCost
            If Not Me.HasCustomCO2 Then Me.CO2 = Me.CalculateCO2Emissions
            If Not Me.HasCustomDensity Then MyBase.Density = Me.CalculateDensity
        End Sub
        Public Overrides Function Clone() As Object
            ' The copy goes through the private constructor, which rebuilds the component list.
            Return New MixedFuelPercentage(Me)
        End Function
        Public Function Contains(ByVal name As String) As Boolean Implements IMixFuel.Contains
            Return Me._Fuels.Contains(name)
        End Function
    End Class
End Namespace
