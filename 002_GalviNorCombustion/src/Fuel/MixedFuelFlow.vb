' Models a fuel blend whose components are listed with individual flows, deriving each combined
' property as a flow-weighted average of the component values. CO2, HHV, LHV, density and cost all
' divide each component's FlowKps by the list's total flow, so only the ratios between flows
' matter. An invalid component value makes the result Decimal.MaxValue, or EnergyCost.Null for
' cost. Density and cost follow the base class's caching rule: a zero stored value is recalculated
' on read unless the matching custom flag is set. AddUpdateFuel maintains the list and refreshes
' cost, and the constructors can turn a percentage mix into flows.
Imports System.Xml.Serialization
Imports GalviNor.Units

Namespace Fuel

    <Serializable>
    <XmlInclude(GetType(FuelMixPercentProperties))>
    Public Class MixedFuelFlow
        Inherits AFuel
        Implements IMixedFuelFlow

        Private _HasCustomCost As Boolean
        Private _HasCustomDensity As Boolean
        ''' <summary>
        ''' VB runs this initialiser only after the base constructor returns, so while AFuel's
        ''' constructors call the overridden members below this field is Nothing; the Nothing checks
        ''' in those members cover that window.
        ''' </summary>
        Private _Fuels As FuelMixFlowList = New FuelMixFlowList()

        <XmlElement("FuelMixList")>
        Public ReadOnly Property MixList As FuelMixFlowList Implements IMixedFuelFlow.MixList
            Get
                Return _Fuels
            End Get
        End Property

        ''' <summary>
        ''' Properties come from the mix list once it exists; the value stored in the base class is
        ''' used only while the list is Nothing during construction.
        ''' </summary>
        Public Overrides Property Properties As FuelProperties
            Get
                If _Fuels Is Nothing Then
                    Return MyBase.Properties
                Else
                    Return _Fuels.FuelProperties
                End If
            End Get
            Set(value As FuelProperties)
                MyBase.Properties = value
            End Set
        End Property

        Public Overrides Property Cost As EnergyCost
            Get
                ' A cost of zero per GJ counts as not calculated and is rebuilt from the
                ' components, unless HasCustomCost is set.
                If HasCustomCost Then
                    Return MyBase.Cost
                Else
                    If MyBase.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule) = 0D Then
                        MyBase.Cost = CalculateCost()
                    End If
                    Return MyBase.Cost
                End If
            End Get
            Set(value As EnergyCost)
                ' Every assigned cost is tied to this fuel's current density, which may itself be
                ' calculated by the Density getter.
                MyBase.Cost = value
                If MyBase.Cost IsNot Nothing Then
                    MyBase.Cost.Density = Density
                End If
            End Set
        End Property

        Public Overrides Property Density As GalviNor.Units.Density
            Get
                If HasCustomDensity Then
                    Return MyBase.Density
                Else
                    ' A zero density, such as the one set by the base constructor, counts as not
                    ' yet calculated here.
                    If MyBase.Density.Value(GalviNor.Units.Density.Unit.GramsPerCubicCentimeter) = 0D Then
                        MyBase.Density = CalculateDensity()
                    End If
                    Return MyBase.Density
                End If
            End Get
            Set(value As GalviNor.Units.Density)
                MyBase.Density = value
            End Set
        End Property

        Public Property HasCustomCost As Boolean Implements IMixFuel.HasCustomCost
            Get
                Return _HasCustomCost
            End Get
            Set(value As Boolean)
                _HasCustomCost = value
            End Set
        End Property

        Public Property HasCustomDensity As Boolean Implements IMixFuel.HasCustomDensity
            Get
                Return _HasCustomDensity
            End Get
            Set(value As Boolean)
                _HasCustomDensity = value
            End Set
        End Property

        ''' <summary>
        ''' The flow totals have no upper bound other than Decimal.MaxValue.
        ''' </summary>
        Public ReadOnly Property MIN_TOTAL As Decimal Implements IMixFuel.MIN_TOTAL
            Get
                Return 0D
            End Get
        End Property

        Public ReadOnly Property MAX_TOTAL As Decimal Implements IMixFuel.MAX_TOTAL
            Get
                Return Decimal.MaxValue
            End Get
        End Property

        Public Sub New()
            _Fuels = New FuelMixFlowList()
        End Sub

        Public Sub New(name As String)
            Me.New()
            Me.Name = name
        End Sub

        ''' <summary>
        ''' Used by Clone; through the base (value, name) constructor the clone gets IsCustom True,
        ''' the source's ID as PrototypeID, and a NameIndex of zero. The mix list is cloned so later
        ''' changes do not reach the source.
        ''' </summary>
        Private Sub New(value As MixedFuelFlow)
            MyBase.New(value, value.Name)
            _Fuels = CType(value.MixList.Clone(), FuelMixFlowList)
            HasCustomCost = value.HasCustomCost
            HasCustomDensity = value.HasCustomDensity
        End Sub

        ''' <summary>
        ''' Copies only the base fuel data; the mix list starts empty.
        ''' </summary>
        Public Sub New(value As IFuel)
            MyBase.New(value, value.Name)
        End Sub

        ''' <summary>
        ''' Each percentage becomes a flow of the same number in KiloPerSecond, e.g. 60 % and 40 %
        ''' become 60 and 40; since all averages divide by the total flow, the weighting is
        ''' unchanged.
        ''' </summary>
        Public Sub New(value As IMixedFuelPercentage)
            MyBase.New(value, value.Name)
            HasCustomCost = value.HasCustomCost
            For Each mixItem As FuelMixPercentProperties In value.MixList
                _Fuels.Add(New FuelMixFlowProperties(mixItem.Fuel, New VolumeFlowLiquid(mixItem.Percentage, mixItem.Fuel.Density, AbstractVolumeFlow.Unit.KiloPerSecond)))
            Next
        End Sub

        Public Sub New(value As IMixedFuelPercentage, totalFlow As VolumeFlowLiquid)
            MyBase.New(value, value.Name)
            ' The total's own unit is recovered from its symbol so the split flows keep it.
            Dim flowUnit As AbstractVolumeFlow.Unit = CType(UnitUtil.SymbolToUnit(totalFlow.CurrentUnitSymbol, AbstractVolumeFlow.Unit.BaseUnit), AbstractVolumeFlow.Unit)
            Dim totalValue As Decimal = totalFlow.Value(flowUnit)
            If totalValue <= 0D Then
                Throw New InvalidOperationException("Mixed fuel total flow cannot be zero or lower")
            End If
            HasCustomCost = value.HasCustomCost
            Dim fuelFlow As Decimal
            Dim totalPercent As Decimal = value.MixList.CalculateTotalPercent()
            If totalPercent <= 0D Then
                Throw New InvalidOperationException("Total percentage cannot be zero or lower")
            End If
            For Each mixItem As FuelMixPercentProperties In value.MixList
                ' Shares the total by percentage and rounds to one decimal with banker's rounding,
                ' so flows need not add up to the total: 10 split as 33.33, 33.33, 33.34 of 100
                ' gives 3.3 each (3.334 rounds down), 9.9 in all.
                fuelFlow = Math.Round(totalValue * mixItem.Percentage / totalPercent, 1)
                _Fuels.Add(New FuelMixFlowProperties(mixItem.Fuel, New VolumeFlowLiquid(fuelFlow, mixItem.Fuel.Density, flowUnit)))
            Next
        End Sub

        ''' <summary>
        ''' XOR makes the result independent of item order.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Dim hash As Integer = MyBase.GetHashCode()
            For Each item As FuelMixFlowProperties In MixList
                hash = hash Xor item.GetHashCode()
            Next
            Return hash
        End Function

        ''' <summary>
        ''' Each component's CO2 in kg/kg is weighted by its share of the total flow, with zero when
        ''' there is no flow, and expressed against the calculated blend HHV.
        ''' </summary>
        Public Overrides Function CalculateCO2Emissions() As Co2Ratio
            Dim total As Decimal = 0D
            If _Fuels Is Nothing Then
                Return New Co2Ratio(total, HHV, Co2Ratio.Co2RatioUnit.KilogramPerKilogram)
            End If
            Dim totalFlow As Decimal = _Fuels.CalculateTotalFlow()
            If totalFlow > 0D Then
                For Each item As FuelMixFlowProperties In _Fuels
                    If Not Co2Ratio.IsValidNumber(item.Fuel.CO2) Then
                        Return New Co2Ratio(Decimal.MaxValue, CalculateHHV(), Co2Ratio.Co2RatioUnit.KilogramPerKilogram)
                    End If
                    total = total + item.Fuel.CO2.Value(Co2Ratio.Co2RatioUnit.KilogramPerKilogram) * (item.FlowKps / totalFlow)
                Next
            End If
            Return New Co2Ratio(total, CalculateHHV(), Co2Ratio.Co2RatioUnit.KilogramPerKilogram)
        End Function

        ''' <summary>
        ''' Worked example: HHV of 50000 and 40000 kJ/kg at flows 3 and 1 give 50000×0.75 +
        ''' 40000×0.25 = 47500 kJ/kg. An empty list or zero total flow yields 0, which the HHV
        ''' getter treats as not calculated.
        ''' </summary>
        Public Overrides Function CalculateHHV() As LatentHeat
            Dim total As Decimal = 0D
            If _Fuels Is Nothing Then
                Return New LatentHeat(0D, LatentHeat.Unit.KiloJouleKilo)
            End If
            Dim totalFlow As Decimal = _Fuels.CalculateTotalFlow()
            If totalFlow > 0D Then
                For Each item As FuelMixFlowProperties In _Fuels
                    ' One invalid component makes the whole result Decimal.MaxValue rather than a
                    ' partial average.
                    If Not CombustionUtil.IsValidNumber(item.Fuel.HHV) Then
                        Return New LatentHeat(Decimal.MaxValue, LatentHeat.Unit.KiloJouleKilo)
                    End If
                    total = total + item.Fuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo) * (item.FlowKps / totalFlow)
                Next
            End If
            Return New LatentHeat(total, LatentHeat.Unit.KiloJouleKilo)
        End Function

        Public Overrides Function CalculateLHV() As LatentHeat
            Dim total As Decimal = 0D
            If _Fuels Is Nothing Then
                Return New LatentHeat(0D, LatentHeat.Unit.KiloJouleKilo)
            End If
            Dim totalFlow As Decimal = _Fuels.CalculateTotalFlow()
            If totalFlow > 0D Then
                For Each item As FuelMixFlowProperties In _Fuels
                    If Not CombustionUtil.IsValidNumber(item.Fuel.LHV) Then
                        Return New LatentHeat(Decimal.MaxValue, LatentHeat.Unit.KiloJouleKilo)
                    End If
                    total = total + item.Fuel.LHV.Value(LatentHeat.Unit.KiloJouleKilo) * item.FlowKps / totalFlow
                Next
            End If
            Return New LatentHeat(total, LatentHeat.Unit.KiloJouleKilo)
        End Function

        Public Overrides Function CalculateDensity() As GalviNor.Units.Density
            Dim total As Decimal = 0D
            If _Fuels Is Nothing Then
                Return New GalviNor.Units.Density(total, GalviNor.Units.Density.Unit.KiloPerCubicMeter)
            End If
            Dim totalFlow As Decimal = _Fuels.CalculateTotalFlow()
            If totalFlow > 0D Then
                For Each item As FuelMixFlowProperties In _Fuels
                    If Not CombustionUtil.IsValidNumber(item.Fuel.Density) Then
                        Return New GalviNor.Units.Density(Decimal.MaxValue, GalviNor.Units.Density.Unit.KiloPerCubicMeter)
                    End If
                    total = total + item.Fuel.Density.Value(GalviNor.Units.Density.Unit.KiloPerCubicMeter) * item.FlowKps / totalFlow
                Next
            End If
            Return New GalviNor.Units.Density(total, GalviNor.Units.Density.Unit.KiloPerCubicMeter)
        End Function

        ''' <summary>
        ''' Unlike the other Calculate methods this one has no Nothing check on the list, so it must
        ''' run only after construction; the result is priced per GJ on the blend's HHV and density.
        ''' </summary>
        Public Function CalculateCost() As EnergyCost Implements IMixFuel.CalculateCost
            Dim total As Decimal = 0D
            Dim totalFlow As Decimal = _Fuels.CalculateTotalFlow()
            If totalFlow > 0D Then
                For Each item As FuelMixFlowProperties In _Fuels
                    If Not EnergyCost.IsValidNumber(item.Fuel.Cost) Then
                        ' Any invalid component cost makes the blend cost EnergyCost.Null.
                        Return EnergyCost.Null
                    End If
                    total = total + item.Fuel.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule) * item.FlowKps / totalFlow
                Next
            End If
            Return New EnergyCost(total, HHV, EnergyCost.EnergyUnit.DollarPerGigaJoule, Density)
        End Function

        ''' <summary>
        ''' Components are matched by name. For a listed fuel, a missing Flow keeps the current flow
        ''' and refreshes only the fuel data, a zero flow removes it, and any other flow replaces
        ''' the entry. An unlisted fuel is added, with zero flow when Flow is missing or at most -1.
        ''' </summary>
        Public Sub AddUpdateFuel(fuel As IFuel, Optional Flow As AbstractVolumeFlow = Nothing) Implements IMixedFuelFlow.AddUpdateFuel
            If fuel Is Nothing Then
                Throw New ArgumentNullException("fuel")
            End If
            Dim index As Integer = _Fuels.IndexOf(fuel.Name)
            If index > -1 Then
                If Flow Is Nothing Then
                    Flow = CType(_Fuels(index).Flow.Clone(), AbstractVolumeFlow)
                End If
                If Flow.Value(AbstractVolumeFlow.Unit.KiloPerSecond) = 0D Then
                    _Fuels.RemoveAt(index)
                Else
                    _Fuels(index) = New FuelMixFlowProperties(fuel, Flow)
                End If
            Else
                If Flow Is Nothing OrElse Flow.Value(AbstractVolumeFlow.Unit.KiloPerSecond) <= -1D Then
                    Flow = New VolumeFlowLiquid(0D, fuel.Density, AbstractVolumeFlow.Unit.KiloPerSecond)
                End If
                _Fuels.Add(New FuelMixFlowProperties(fuel, Flow))
            End If
            ' Stores the list's properties in the base class too, then refreshes the cached cost
            ' unless it is custom.
            Properties = _Fuels.FuelProperties
            If Not HasCustomCost Then
                MyBase.Cost = CalculateCost()
            End If
        End Sub

        Public Overrides Function Clone() As Object
            Return New MixedFuelFlow(Me)
        End Function

        ''' <summary>
        ''' Looks up by name, as AddUpdateFuel does.
        ''' </summary>
        Public Function Contains(name As String) As Boolean Implements IMixFuel.Contains
            Return _Fuels.Contains(name)
        End Function

    End Class

End Namespace
