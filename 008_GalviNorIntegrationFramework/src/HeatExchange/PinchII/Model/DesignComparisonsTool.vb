' Builds a summary that compares a heat-exchanger network with its original network: unit counts,
' new and modified units, utility loads, capital and annual utility costs, total and added area,
' cross-pinch load, payback period and energy savings. CalculateResults walks the network's units
' once, accumulating totals, and calls CalculateIExchangerCapitalCost, CalculateAnnualUtilityCost
' and GetUtilityExchangerCostIndex, which read cost data from the design network's economics tool
' and its utility streams. The four Original* heat loads are the shared baseline: a run on an
' OriginalNetwork writes them, and runs on other networks read them to compute savings and
' percentages. That baseline is the state carried by Clone, Equals, GetHashCode and the XML
' read/write pair.
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Xml.Schema
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Util.UtilModule

Namespace HeatExchange.PinchII.Model

    ''' <summary>
    ''' Represents the calculator to display the design comparison results.
    ''' </summary>
    Public Class DesignComparisonsTool : Inherits NetworkTool : Implements IXmlSerializable

#Region "Attributes"
        ''' <summary>
        ''' Baseline loads start as HeatLoad.Null and only change through the setters, the copy
        ''' constructor, a CalculateResults run on an OriginalNetwork, or ReadXml.
        ''' </summary>
        Private _OriginalColdUtility As HeatLoad = HeatLoad.Null
        Private _OriginalHotUtility As HeatLoad = HeatLoad.Null
        Private _OriginalScopeExcludingEffluent As HeatLoad = HeatLoad.Null
        Private _OriginalScopeIncludingEffluent As HeatLoad = HeatLoad.Null
#End Region

#Region "Constants"
        ''' <summary>
        ''' XML element names for the baseline values; WriteXml emits all of them except
        ''' "OriginalScope", which ReadXml accepts only as another name for the including-effluent
        ''' scope.
        ''' </summary>
        Private Const PROPERTY_ORIGINAL_COLD_UTILITY As String = "OriginalColdUtility"
        Private Const PROPERTY_ORIGINAL_HOT_UTILITY As String = "OriginalHotUtility"
        Private Const PROPERTY_ORIGINAL_SCOPE As String = "OriginalScope"
        Private Const PROPERTY_ORIGINAL_SCOPE_EXCLUDING_EFFLUENT As String = "OriginalScopeExcludingEffluent"
        Private Const PROPERTY_ORIGINAL_SCOPE_INCLUDING_EFFLUENT As String = "OriginalScopeIncludingEffluent"
#End Region

#Region "Properties"

        Public Property OriginalColdUtility As HeatLoad
            Get
                Return Me._OriginalColdUtility
            End Get
            Set(ByVal value As HeatLoad)
                ' A null value is replaced by HeatLoad.Null so the getter never returns Nothing
                ' through this path; an equal value is ignored, and otherwise the result of Clone
                ' is stored rather than the caller's instance.
                If value Is Nothing Then value = HeatLoad.Null
                If value.Equals(Me._OriginalColdUtility) Then Exit Property
                Me._OriginalColdUtility = CType(value.Clone, HeatLoad)
            End Set
        End Property


        Public Property OriginalHotUtility As HeatLoad
            Get
                Return Me._OriginalHotUtility
            End Get
            Set(ByVal value As HeatLoad)
                ' Same rule as OriginalColdUtility: null becomes HeatLoad.Null, an equal value is
                ' ignored, and a clone is stored.
                If value Is Nothing Then value = HeatLoad.Null
                If value.Equals(Me._OriginalHotUtility) Then Exit Property
                Me._OriginalHotUtility = CType(value.Clone, HeatLoad)
            End Set
        End Property

        Public Property OriginalScopeExcludingEffluent As HeatLoad
            Get
                Return Me._OriginalScopeExcludingEffluent
            End Get
            Set(ByVal value As HeatLoad)
                ' Same rule as the other baseline setters: null becomes HeatLoad.Null, an equal
                ' value is ignored, and a clone is stored.
                If value Is Nothing Then value = HeatLoad.Null
                If value.Equals(Me._OriginalScopeExcludingEffluent) Then Exit Property
                Me._OriginalScopeExcludingEffluent = CType(value.Clone, HeatLoad)
            End Set
        End Property

        Public Property OriginalScopeIncludingEffluent As HeatLoad
            Get
                Return Me._OriginalScopeIncludingEffluent
            End Get
            Set(ByVal value As HeatLoad)
                ' Same rule as the other baseline setters; this value is the denominator for
                ' HotPercentageScope in CalculateResults.
                If value Is Nothing Then value = HeatLoad.Null
                If value.Equals(Me._OriginalScopeIncludingEffluent) Then Exit Property
                Me._OriginalScopeIncludingEffluent = CType(value.Clone, HeatLoad)
            End Set
        End Property
#End Region

#Region "Constructors"

        ''' <summary>
        ''' Leaves the network to the base class and registers no event handlers, unlike the two
        ''' other constructors.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal network As ANetwork)
            MyBase.New(network)
            Me.AddEventHandlers()
        End Sub

        ''' <summary>
        ''' Copy constructor used by Clone; each baseline load is cloned from the source's property
        ''' so the copy holds its own instances.
        ''' </summary>
        Private Sub New(ByVal toolToCopy As DesignComparisonsTool)
            MyBase.New(toolToCopy)
            Me._OriginalColdUtility = toolToCopy.OriginalColdUtility.Clone
            Me._OriginalHotUtility = toolToCopy.OriginalHotUtility.Clone
            Me._OriginalScopeIncludingEffluent = toolToCopy.OriginalScopeIncludingEffluent.Clone
            Me._OriginalScopeExcludingEffluent = toolToCopy.OriginalScopeExcludingEffluent.Clone
            Me.AddEventHandlers()
        End Sub

#End Region

#Region "Methods"

        Protected Overrides Sub AddEventHandlers()
            Me.RemoveEventHandlers()
        End Sub

        ''' <summary>
        ''' Returns the capital cost of one exchanger: zero on an OriginalNetwork, Decimal.MaxValue
        ''' when any input is missing or invalid. An exchanger with a valid OriginalArea is charged
        ''' only for area added beyond it, without the fixed term ParamA; a new exchanger pays
        ''' ParamA plus the area term. With A=10000, B=800 $/m², C=1: an exchanger going from 50 to
        ''' 80 m² costs 800*30 = 24000, while a new 80 m² exchanger costs 10000+800*80 = 74000.
        ''' </summary>
        Private Function CalculateIExchangerCapitalCost(ByVal iexchanger As IExchanger) As Decimal
            Dim designNetwork As ADesignNetwork = TryCast(Me.Network, ADesignNetwork)
            ' A network that is not an ADesignNetwork has no economics tool, so the cost cannot be
            ' known.
            If designNetwork Is Nothing Then Return Decimal.MaxValue
            If TypeOf designNetwork Is OriginalNetwork Then
                Return 0
            Else
                If iexchanger Is Nothing Then Return Decimal.MaxValue

                'Find the present exchanger area
                Dim presentArea As New Units.Surface(Decimal.Zero, Units.Surface.Unit.SquareMetre)
                ' An exchanger with no valid original area is treated as new, with a present area
                ' of zero.
                If UnitUtil.IsValidNumber(iexchanger.OriginalArea) Then presentArea = iexchanger.OriginalArea.Clone

                'Obtain the new area corresponding to the difference between the __PROJECT__ area and the ORIGINAL area
                Dim capitalCostCoefficients As CapitalCost = designNetwork.EconomicsTool.GetIExchangerCapitalCost(iexchanger)
                If capitalCostCoefficients Is Nothing Then Return Decimal.MaxValue
                ' ParamB is read in dollars per square metre, matching the square-metre areas used
                ' below.
                If Not AreValidNumbers(capitalCostCoefficients.ParamA, capitalCostCoefficients.ParamB.Value(Units.SurfaceCost.Unit.DollarPerSquareMetre), capitalCostCoefficients.ParamC) Then Return Decimal.MaxValue
                Dim unknownCalculator As UnitUnknownCalculator = CType(designNetwork.FindUnknownsCalculatorByIUnitId(iexchanger.GUID), UnitUnknownCalculator)
                Dim projectArea As New Units.Surface(Decimal.Zero, Units.Surface.Unit.SquareMetre)
                ' Only the two editor calculator types supply an area; for any other calculator
                ' the project area stays zero, so only ParamA (or nothing, for an existing
                ' exchanger) is charged.
                If TypeOf unknownCalculator Is ExchangerEditorCalculator Then
                    If Not UnitUtil.IsValidNumber(CType(unknownCalculator, ExchangerEditorCalculator).Area) Then Return Decimal.MaxValue
                    projectArea = CType(unknownCalculator, ExchangerEditorCalculator).Area - presentArea
                ElseIf TypeOf unknownCalculator Is UtilityExchangerEditorCalculator Then
                    If Not UnitUtil.IsValidNumber(CType(unknownCalculator, UtilityExchangerEditorCalculator).Area) Then Return Decimal.MaxValue
                    projectArea = CType(unknownCalculator, UtilityExchangerEditorCalculator).Area - presentArea
                End If
                ' Clamps shrinking exchangers at zero so removed area never produces a negative
                ' capital cost.
                If projectArea.Value(Units.Surface.Unit.SquareMetre) < Decimal.Zero Then projectArea = New Units.Surface(Decimal.Zero, Units.Surface.Unit.SquareMetre)

                'Calculate the capital cost corresponding only to the added area for new exchanger
                If UnitUtil.IsValidNumber(iexchanger.OriginalArea) Then
                    Return CDec(capitalCostCoefficients.ParamB.Value(Units.SurfaceCost.Unit.DollarPerSquareMetre) * (projectArea.Value(Units.Surface.Unit.SquareMetre) ^ capitalCostCoefficients.ParamC))
                Else
                    Return CDec(capitalCostCoefficients.ParamA + (capitalCostCoefficients.ParamB.Value(Units.SurfaceCost.Unit.DollarPerSquareMetre) * (projectArea.Value(Units.Surface.Unit.SquareMetre) ^ capitalCostCoefficients.ParamC)))
                End If
            End If
        End Function

        ''' <summary>
        ''' Builds the comparison for the current network. An unbalanced network yields only
        ''' sentinel values (MaxValue or Null). Otherwise totals start at zero in kW and m², are
        ''' accumulated per unit, and then the annual cost, payback period and savings against the
        ''' baseline are derived.
        ''' </summary>
        Public Function CalculateResults() As DesignComparisonsResults
            Dim designComparisonResults As New DesignComparisonsResults

            ' Every field gets a sentinel so callers can tell that no figure was computed for an
            ' unbalanced network.
            If Not Me.Network.Balanced Then
                designComparisonResults.Units = Integer.MaxValue
                designComparisonResults.NumberOfModifiedUnits = Integer.MaxValue
                designComparisonResults.NumberOfNewUnits = Integer.MaxValue
                designComparisonResults.TotalAnnualCost = Decimal.MaxValue
                designComparisonResults.CapitalCost = Decimal.MaxValue
                designComparisonResults.UtilityCost = Decimal.MaxValue
                designComparisonResults.TotalArea = Surface.Null
                designComparisonResults.HotUtility = HeatLoad.Null
                designComparisonResults.ColdUtility = HeatLoad.Null
                designComparisonResults.CrossPinch = HeatLoad.Null
                designComparisonResults.MatchPenalty = HeatLoad.Null
                designComparisonResults.PaybackPeriod = Decimal.MaxValue
                designComparisonResults.HotCostSavings = Decimal.MaxValue
                designComparisonResults.HotEnergyUnit = HeatLoad.Null
                designComparisonResults.HotPercentageBaseConsumption = Decimal.MaxValue
                designComparisonResults.HotPercentageScope = Decimal.MaxValue
                designComparisonResults.ColdCostSavings = Decimal.MaxValue
                designComparisonResults.ColdEnergyUnit = HeatLoad.Null
                designComparisonResults.ColdPercentageBaseConsumption = Decimal.MaxValue
                designComparisonResults.ColdPercentageScope = Decimal.MaxValue
                designComparisonResults.AdditionnalArea = Surface.Null
            Else
                'Initialize Results
                designComparisonResults.Units = 0
                designComparisonResults.TotalAnnualCost = Decimal.Zero
                designComparisonResults.CapitalCost = Decimal.Zero
                designComparisonResults.UtilityCost = Decimal.Zero
                designComparisonResults.TotalArea = New Units.Surface(Decimal.Zero, Units.Surface.Unit.SquareMetre)
                designComparisonResults.PaybackPeriod = Decimal.Zero
                designComparisonResults.HotUtility = New Units.HeatLoad(Decimal.Zero, Units.HeatLoad.Unit.KiloWatt)
                designComparisonResults.ColdUtility = New Units.HeatLoad(Decimal.Zero, Units.HeatLoad.Unit.KiloWatt)
                designComparisonResults.CrossPinch = New Units.HeatLoad(Decimal.Zero, Units.HeatLoad.Unit.KiloWatt)
                designComparisonResults.MatchPenalty = New Units.HeatLoad(Decimal.Zero, Units.HeatLoad.Unit.KiloWatt)
                designComparisonResults.HotCostSavings = Decimal.Zero
                designComparisonResults.HotEnergyUnit = New Units.HeatLoad(Decimal.Zero, Units.HeatLoad.Unit.KiloWatt)
                designComparisonResults.HotPercentageBaseConsumption = Decimal.Zero
                designComparisonResults.HotPercentageScope = Decimal.Zero
                designComparisonResults.ColdCostSavings = Decimal.Zero
                designComparisonResults.ColdEnergyUnit = New Units.HeatLoad(Decimal.Zero, Units.HeatLoad.Unit.KiloWatt)
                designComparisonResults.ColdPercentageBaseConsumption = Decimal.Zero
                designComparisonResults.ColdPercentageScope = Decimal.Zero
                designComparisonResults.AdditionnalArea = New Units.Surface(Decimal.Zero, Units.Surface.Unit.SquareMetre)
                designComparisonResults.NumberOfModifiedUnits = 0
                designComparisonResults.NumberOfNewUnits = 0

                'Setting Results
                For Each networkItem As INetworkItem In Me.Network.NetworkItems.Values
                    Dim unit As IUnit = TryCast(networkItem, IUnit)
                    If unit Is Nothing Then Continue For
                    If TypeOf unit Is Exchanger OrElse TypeOf unit Is Heater OrElse TypeOf unit Is Cooler Then designComparisonResults.Units += 1

                    ' Added units count as new only; a unit counts as modified only when it was
                    ' not added and was either modified or had its area improved, so no unit is
                    ' counted twice.
                    If TypeOf unit Is IWasRetrofitted Then
                        Dim retrofitUnit As IWasRetrofitted = TryCast(unit, IWasRetrofitted)
                        If retrofitUnit.WasAdded Then designComparisonResults.NumberOfNewUnits += 1
                        If Not retrofitUnit.WasAdded AndAlso (retrofitUnit.WasModified OrElse retrofitUnit.AreaImproved) Then designComparisonResults.NumberOfModifiedUnits += 1
                    End If

                    ' Savings are (original duty − current duty) × cost index. A heater at 300 kW
                    ' that was 500 kW with index 8 adds (500−300)*8 = 1600; a heater with no
                    ' original duty counts as new, so its whole duty gives negative savings.
                    If TypeOf unit Is Heater Then
                        If UnitUtil.IsValidNumber(unit.Duty) Then
                            designComparisonResults.HotUtility = New HeatLoad(designComparisonResults.HotUtility.Value(Units.HeatLoad.Unit.KiloWatt) + unit.Duty.Value(Units.HeatLoad.Unit.KiloWatt), Units.HeatLoad.Unit.KiloWatt)
                            Dim heaterUnit As Heater = DirectCast(unit, Heater)
                            ' Heater is passed as a UtilityExchangerConnector here, so its cost
                            ' index comes from the utility stream it references.
                            Dim costIndex As Decimal = Me.GetUtilityExchangerCostIndex(heaterUnit)
                            If UnitUtil.IsValidNumber(heaterUnit.OriginalDuty) Then
                                designComparisonResults.HotCostSavings += (heaterUnit.OriginalDuty.Value(Units.HeatLoad.Unit.KiloWatt) - heaterUnit.Duty.Value(Units.HeatLoad.Unit.KiloWatt)) * costIndex
                            Else
                                designComparisonResults.HotCostSavings += (Decimal.Zero - heaterUnit.Duty.Value(Units.HeatLoad.Unit.KiloWatt)) * costIndex
                            End If
                        End If
                    End If

                    ' Mirrors the heater block for coolers, summing cold utility and cold cost
                    ' savings the same way.
                    If TypeOf unit Is Cooler Then
                        If UnitUtil.IsValidNumber(unit.Duty) Then
                            designComparisonResults.ColdUtility = New HeatLoad(designComparisonResults.ColdUtility.Value(Units.HeatLoad.Unit.KiloWatt) + unit.Duty.Value(Units.HeatLoad.Unit.KiloWatt), Units.HeatLoad.Unit.KiloWatt)
                            Dim coolerUnit As Cooler = DirectCast(unit, Cooler)
                            Dim costIndex As Decimal = Me.GetUtilityExchangerCostIndex(coolerUnit)
                            If UnitUtil.IsValidNumber(coolerUnit.OriginalDuty) Then
                                designComparisonResults.ColdCostSavings += (coolerUnit.OriginalDuty.Value(Units.HeatLoad.Unit.KiloWatt) - coolerUnit.Duty.Value(Units.HeatLoad.Unit.KiloWatt)) * costIndex
                            Else
                                designComparisonResults.ColdCostSavings += (Decimal.Zero - coolerUnit.Duty.Value(Units.HeatLoad.Unit.KiloWatt)) * costIndex
                            End If
                        End If
                    End If

                    ' When a unit's cost fails validation the total becomes Decimal.MaxValue, and
                    ' this outer check keeps later units from adding to that marker.
                    If IsValidNumber(designComparisonResults.CapitalCost) Then
                        If TypeOf unit Is IExchanger Then
                            ' The capital cost is computed twice per exchanger, once for
                            ' validation and once to add; both calls read the same data, so they
                            ' agree.
                            If Not IsValidNumber(Me.CalculateIExchangerCapitalCost(TryCast(unit, IExchanger))) Then
                                designComparisonResults.CapitalCost = Decimal.MaxValue
                            Else
                                designComparisonResults.CapitalCost += Me.CalculateIExchangerCapitalCost(TryCast(unit, IExchanger))
                            End If
                        End If
                    End If

                    ' Utility cost follows the same marker pattern as capital cost: one invalid
                    ' utility exchanger makes the whole total Decimal.MaxValue.
                    If IsValidNumber(designComparisonResults.UtilityCost) Then
                        If TypeOf unit Is UtilityExchangerConnector Then
                            If IsValidNumber(Me.CalculateAnnualUtilityCost(DirectCast(unit, UtilityExchangerConnector))) Then
                                designComparisonResults.UtilityCost += Me.CalculateAnnualUtilityCost(DirectCast(unit, UtilityExchangerConnector))
                            Else
                                designComparisonResults.UtilityCost = Decimal.MaxValue
                            End If
                        End If
                    End If

                    ' Area totals are only meaningful for design networks; for any other network
                    ' the total area is overwritten with a MaxValue surface on each unit.
                    If TypeOf Me.Network Is ADesignNetwork Then
                        If TypeOf unit Is Exchanger Then
                            Dim exchangerUnit As Exchanger = DirectCast(unit, Exchanger)
                            If UnitUtil.IsValidNumber(exchangerUnit.Area) Then
                                designComparisonResults.TotalArea += exchangerUnit.Area
                                ' Additional area is current area minus original area for existing
                                ' exchangers (80 m² from 50 m² adds 30) and the full area for new
                                ' ones; unlike the capital cost it is not clamped, so shrinking
                                ' exchangers reduce it.
                                If UnitUtil.IsValidNumber(exchangerUnit.OriginalArea) Then
                                    designComparisonResults.AdditionnalArea = New Units.Surface(designComparisonResults.AdditionnalArea.Value(Units.Surface.Unit.SquareMetre) + exchangerUnit.Area.Value(Units.Surface.Unit.SquareMetre) - exchangerUnit.OriginalArea.Value(Units.Surface.Unit.SquareMetre), Units.Surface.Unit.SquareMetre)
                                Else
                                    designComparisonResults.AdditionnalArea = New Units.Surface(designComparisonResults.AdditionnalArea.Value(Units.Surface.Unit.SquareMetre) + exchangerUnit.Area.Value(Units.Surface.Unit.SquareMetre))
                                End If
                            End If
                        End If
                        If TypeOf unit Is UtilityExchangerConnector Then
                            Dim utilityConnector As UtilityExchangerConnector = DirectCast(unit, UtilityExchangerConnector)
                            Dim utilityalgo As UtilityExchangerEditorCalculator = TryCast(CType(Me.Network, ADesignNetwork).FindUnknownsCalculatorByIUnitId(unit.GUID), UtilityExchangerEditorCalculator)
                            ' Utility exchanger area counts toward total area but not toward
                            ' additional area.
                            If UnitUtil.IsValidNumber(utilityConnector.Area) Then
                                designComparisonResults.TotalArea += utilityConnector.Area
                            End If
                        End If
                    Else
                        designComparisonResults.TotalArea = New Units.Surface(Decimal.MaxValue)
                    End If

                    ' Cross pinch sums each unit's cross-pinch load; one invalid unit value turns
                    ' the total into HeatLoad.Null, and this check then stops further
                    ' accumulation.
                    If UnitUtil.IsValidNumber(designComparisonResults.CrossPinch) Then
                        If Not UnitUtil.IsValidNumber(unit.CrossPinch) Then
                            designComparisonResults.CrossPinch = Units.HeatLoad.Null
                        Else
                            designComparisonResults.CrossPinch = New Units.HeatLoad(designComparisonResults.CrossPinch.Value(Units.HeatLoad.Unit.KiloWatt) + unit.CrossPinch.Value(Units.HeatLoad.Unit.KiloWatt), Units.HeatLoad.Unit.KiloWatt)
                        End If
                    End If
                Next
                ' Total annual cost = utility cost + capital cost × annualization factor. With
                ' utility 259200, capital 100000 and factor 0.2 this gives 279200; any invalid
                ' input gives Decimal.MaxValue.
                If TypeOf Me.Network Is ADesignNetwork Then
                    Dim designNetwork As ADesignNetwork = DirectCast(Me.Network, ADesignNetwork)
                    If AreValidNumbers(designComparisonResults.CapitalCost, designComparisonResults.UtilityCost, designNetwork.EconomicsTool.AvailabilityFactor, designNetwork.EconomicsTool.AnnualizationFactor) Then
                        designComparisonResults.TotalAnnualCost = designComparisonResults.UtilityCost + (designComparisonResults.CapitalCost * designNetwork.EconomicsTool.AnnualizationFactor)
                    Else
                        designComparisonResults.TotalAnnualCost = Decimal.MaxValue
                    End If
                Else
                    designComparisonResults.TotalAnnualCost = Decimal.MaxValue
                End If

                ' Payback applies only to retrofits: capital cost divided by the reduction in
                ' annual utility cost. Capital 100000, existing 50000 and new 30000 give
                ' 100000/20000 = 5; a zero difference is rejected by IsValidDenominator.
                If TypeOf Me.Network Is RetrofitNetwork Then
                    Dim retrofit As RetrofitNetwork = DirectCast(Me.Network, RetrofitNetwork)
                    Dim existingAnnualUtilityCost As Decimal = retrofit.ExistingAnnualUtilityCost
                    If AreValidNumbers(existingAnnualUtilityCost, designComparisonResults.UtilityCost, designComparisonResults.CapitalCost) AndAlso IsValidDenominator(existingAnnualUtilityCost - designComparisonResults.UtilityCost) Then
                        designComparisonResults.PaybackPeriod = designComparisonResults.CapitalCost / (existingAnnualUtilityCost - designComparisonResults.UtilityCost)
                    Else
                        designComparisonResults.PaybackPeriod = Decimal.MaxValue
                    End If
                Else
                    designComparisonResults.PaybackPeriod = Decimal.MaxValue
                End If

                ' A run on the original network records its own totals as the baseline. For other
                ' networks, whatever baseline these properties already hold (copied, set by a
                ' caller or read from XML) is used below.
                If TypeOf Me.Network Is OriginalNetwork Then
                    Me.OriginalHotUtility = designComparisonResults.HotUtility.Clone
                    Me.OriginalColdUtility = designComparisonResults.ColdUtility.Clone
                    ' Without a targeting tool the scope baselines keep their previous values.
                    If Me.Network.TargetingTool IsNot Nothing Then
                        Me.OriginalScopeIncludingEffluent = Me.Network.TargetingTool.TargetingResults.ScopeIncludingEffluent.Clone
                        Me.OriginalScopeExcludingEffluent = Me.Network.TargetingTool.TargetingResults.ScopeExcludingEffluent.Clone
                    End If
                End If

                ' Energy savings are original minus current, so a positive value is a reduction:
                ' 1000 kW originally and 700 kW now gives 300 kW. If the checks fail, the field
                ' keeps its initial zero, not a sentinel.
                If UnitUtil.AreValidNumbers(designComparisonResults.HotUtility, Me.OriginalHotUtility) Then
                    If UnitUtil.IsValidNumber(Me.OriginalHotUtility) Then
                        designComparisonResults.HotEnergyUnit = New Units.HeatLoad(Me.OriginalHotUtility.Value(Units.HeatLoad.Unit.KiloWatt) - designComparisonResults.HotUtility.Value(Units.HeatLoad.Unit.KiloWatt), Units.HeatLoad.Unit.KiloWatt)
                    End If
                End If

                If UnitUtil.AreValidNumbers(designComparisonResults.ColdUtility, Me.OriginalColdUtility) Then
                    If UnitUtil.IsValidNumber(Me.OriginalColdUtility) Then
                        designComparisonResults.ColdEnergyUnit = New Units.HeatLoad(Me.OriginalColdUtility.Value(Units.HeatLoad.Unit.KiloWatt) - designComparisonResults.ColdUtility.Value(Units.HeatLoad.Unit.KiloWatt), Units.HeatLoad.Unit.KiloWatt)
                    End If
                End If

                ' Percentage of base consumption: 300 kW saved on a 1000 kW baseline gives
                ' 300/1000*100 = 30. A zero baseline is rejected, leaving the initial zero.
                If UnitUtil.AreValidNumbers(designComparisonResults.HotEnergyUnit, Me.OriginalHotUtility) Then
                    If UnitUtil.IsValidDenominator(Me.OriginalHotUtility, Units.HeatLoad.Unit.KiloWatt) Then
                        designComparisonResults.HotPercentageBaseConsumption = designComparisonResults.HotEnergyUnit.Value(Units.HeatLoad.Unit.KiloWatt) / Me.OriginalHotUtility.Value(Units.HeatLoad.Unit.KiloWatt) * 100
                    End If
                End If

                If UnitUtil.AreValidNumbers(designComparisonResults.ColdEnergyUnit, Me.OriginalColdUtility) Then
                    If UnitUtil.IsValidDenominator(Me.OriginalColdUtility, Units.HeatLoad.Unit.KiloWatt) Then
                        designComparisonResults.ColdPercentageBaseConsumption = designComparisonResults.ColdEnergyUnit.Value(Units.HeatLoad.Unit.KiloWatt) / Me.OriginalColdUtility.Value(Units.HeatLoad.Unit.KiloWatt) * 100
                    End If
                End If

                ' Hot savings are measured against the scope including effluent, while cold
                ' savings below use the scope excluding effluent.
                If UnitUtil.AreValidNumbers(designComparisonResults.HotEnergyUnit, Me.OriginalScopeIncludingEffluent) Then
                    If UnitUtil.IsValidDenominator(Me.OriginalScopeIncludingEffluent, Units.HeatLoad.Unit.KiloWatt) Then
                        designComparisonResults.HotPercentageScope = designComparisonResults.HotEnergyUnit.Value(Units.HeatLoad.Unit.KiloWatt) / Me.OriginalScopeIncludingEffluent.Value(Units.HeatLoad.Unit.KiloWatt) * 100
                    End If
                End If

                If UnitUtil.AreValidNumbers(designComparisonResults.ColdEnergyUnit, Me.OriginalScopeExcludingEffluent) Then
                    If UnitUtil.IsValidDenominator(Me.OriginalScopeExcludingEffluent, Units.HeatLoad.Unit.KiloWatt) Then
                        designComparisonResults.ColdPercentageScope = designComparisonResults.ColdEnergyUnit.Value(Units.HeatLoad.Unit.KiloWatt) / Me.OriginalScopeExcludingEffluent.Value(Units.HeatLoad.Unit.KiloWatt) * 100
                    End If
                End If
            End If

            Return designComparisonResults
        End Function

        Private Function CalculateUnits() As Integer
            If Me.Network Is Nothing Then Return 0
        End Function

        ''' <summary>
        ''' Annual cost = index ($/GJ) × duty (kW) × 1e-6 × hours × 3600 × availability/100. Here kW
        ''' × seconds gives kJ, and 1e-6 turns kJ into GJ. At 10 $/GJ, 1000 kW, 8000 h and 90 % this
        ''' is 28800 GJ × 10 × 0.9 = 259200.
        ''' </summary>
        Private Function CalculateAnnualUtilityCost(ByVal utilityExchanger As UtilityExchangerConnector) As Decimal
            If utilityExchanger Is Nothing Then Return Decimal.MaxValue
            Dim designNetwork As ADesignNetwork = TryCast(Me.Network, ADesignNetwork)
            If designNetwork Is Nothing Then Return Decimal.MaxValue
            If Not UnitUtil.IsValidNumber(utilityExchanger.Duty) Then Return Decimal.MaxValue

            Dim utilityCostIndex As Decimal = Me.GetUtilityExchangerCostIndex(utilityExchanger)

            ' Returns Decimal.MaxValue when hours, availability or the index is invalid, including
            ' when the utility stream is missing and the index comes back as MaxValue.
            If Not AreValidNumbers(designNetwork.EconomicsTool.OperatingHours, designNetwork.EconomicsTool.AvailabilityFactor) Or Not IsValidNumber(utilityCostIndex) Then Return Decimal.MaxValue
            Dim utilityDuty As Decimal = utilityExchanger.Duty.Value(Units.HeatLoad.Unit.KiloWatt)
            Dim operatingHours As Decimal = designNetwork.EconomicsTool.OperatingHours
            Dim availabilityFactor As Decimal = designNetwork.EconomicsTool.AvailabilityFactor
            ' 0.000001 is a Double literal, so the product is computed in Double and converted
            ' back with CDec.
            Return CDec(utilityCostIndex * utilityDuty * 0.000001 * operatingHours * 3600 * availabilityFactor / 100)
        End Function
#End Region

#Region "Functions"

        ''' <summary>
        ''' Copies through the private copy constructor, so the baseline loads are cloned and event
        ''' handlers are registered on the copy.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Return New DesignComparisonsTool(Me)
        End Function

        ''' <summary>
        ''' Two tools are equal when all four baseline loads match and the base class comparison
        ''' also holds; a baseline that is Nothing on this side is not compared.
        ''' </summary>
        Public Overrides Function Equals(ByVal other As Object) As Boolean
            Dim otherTool As DesignComparisonsTool = TryCast(other, DesignComparisonsTool)
            If otherTool Is Nothing Then Return False

            If Me.OriginalColdUtility IsNot Nothing AndAlso Not Me.OriginalColdUtility.Equals(otherTool.OriginalColdUtility) Then Return False
            If Me.OriginalHotUtility IsNot Nothing AndAlso Not Me.OriginalHotUtility.Equals(otherTool.OriginalHotUtility) Then Return False
            If Me.OriginalScopeIncludingEffluent IsNot Nothing AndAlso Not Me.OriginalScopeIncludingEffluent.Equals(otherTool.OriginalScopeIncludingEffluent) Then Return False
            If Me.OriginalScopeExcludingEffluent IsNot Nothing AndAlso Not Me.OriginalScopeExcludingEffluent.Equals(otherTool.OriginalScopeExcludingEffluent) Then Return False

            Return MyBase.Equals(other)
        End Function

        ''' <summary>
        ''' XORs the base hash with the hash of each non-null baseline load, the same values Equals
        ''' compares.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Dim hashCode As Integer = MyBase.GetHashCode
            If Me.OriginalColdUtility IsNot Nothing Then hashCode = hashCode Xor Me.OriginalColdUtility.GetHashCode
            If Me.OriginalHotUtility IsNot Nothing Then hashCode = hashCode Xor Me.OriginalHotUtility.GetHashCode
            If Me.OriginalScopeIncludingEffluent IsNot Nothing Then hashCode = hashCode Xor Me.OriginalScopeIncludingEffluent.GetHashCode
            If Me.OriginalScopeExcludingEffluent IsNot Nothing Then hashCode = hashCode Xor Me.OriginalScopeExcludingEffluent.GetHashCode
            Return hashCode
        End Function

        ''' <summary>
        ''' Returning Nothing is the usual IXmlSerializable convention; the format is defined by
        ''' ReadXml and WriteXml.
        ''' </summary>
        Public Function GetSchema() As XmlSchema Implements IXmlSerializable.GetSchema
            Return Nothing
        End Function

        ''' <summary>
        ''' Looks up the utility stream referenced by the exchanger in the network items and returns
        ''' its cost index in dollars per gigajoule; if no stream is found it returns
        ''' Decimal.MaxValue instead of throwing.
        ''' </summary>
        Private Function GetUtilityExchangerCostIndex(utilityExchanger As UtilityExchangerConnector) As Decimal
            If utilityExchanger Is Nothing Then Throw New ArgumentNullException("utilityExchanger can not be null")

            Dim utilityCostIndex As Decimal

            Dim stream As UtilityStream = Nothing
            Me.Network.NetworkItems.TryGetValue(utilityExchanger.UtilityStreamId, stream)
            If stream Is Nothing Then Return Decimal.MaxValue
            utilityCostIndex = stream.CostIndex.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule)

            Return utilityCostIndex
        End Function

        ''' <summary>
        ''' Reads child elements in any order until the reader returns to an element with the same
        ''' name as the one it started on, then steps past it. Each recognised wrapper holds one
        ''' serialized HeatLoad. Fields are assigned directly, so the setters' null substitution and
        ''' cloning do not apply.
        ''' </summary>
        Public Sub ReadXml(ByVal reader As XmlReader) Implements IXmlSerializable.ReadXml
            Dim serializer As XmlSerializer
            Dim parentElementName As String = reader.Name
            Dim skipRead As Boolean = True
            reader.Read()
            Do While Not reader.EOF
                Select Case reader.NodeType
                    Case XmlNodeType.Element

                        Select Case reader.Name
                            Case PROPERTY_ORIGINAL_COLD_UTILITY
                                ' Moves from the wrapper start tag onto the inner HeatLoad element
                                ' so the serializer sees that element as its root.
                                reader.Read()
                                serializer = New XmlSerializer(GetType(Units.HeatLoad))
                                Me._OriginalColdUtility = DirectCast(serializer.Deserialize(reader), Units.HeatLoad)
                                skipRead = True
                            Case PROPERTY_ORIGINAL_HOT_UTILITY
                                reader.Read()
                                serializer = New XmlSerializer(GetType(Units.HeatLoad))
                                Me._OriginalHotUtility = DirectCast(serializer.Deserialize(reader), Units.HeatLoad)
                                skipRead = True
                            ' The "OriginalScope" element name is accepted here as well, and fills
                            ' the including-effluent value.
                            Case PROPERTY_ORIGINAL_SCOPE, PROPERTY_ORIGINAL_SCOPE_INCLUDING_EFFLUENT
                                reader.Read()
                                serializer = New XmlSerializer(GetType(Units.HeatLoad))
                                Me._OriginalScopeIncludingEffluent = DirectCast(serializer.Deserialize(reader), Units.HeatLoad)
                                skipRead = True
                            Case PROPERTY_ORIGINAL_SCOPE_EXCLUDING_EFFLUENT
                                reader.Read()
                                serializer = New XmlSerializer(GetType(Units.HeatLoad))
                                Me._OriginalScopeExcludingEffluent = DirectCast(serializer.Deserialize(reader), Units.HeatLoad)
                                skipRead = True
                        End Select

                End Select

                ' After a deserialize the reader sits on the wrapper's end tag, so this extra Read
                ' moves to the next sibling; unrecognised nodes are also stepped over one at a
                ' time.
                If skipRead Then
                    reader.Read()
                Else
                    skipRead = True
                End If

                'If we reach the end of the DesignComparisonsTool element
                If reader.Name = parentElementName Then
                    reader.Read()
                    Return
                End If
            Loop
        End Sub

        Protected Overrides Sub RemoveEventHandlers()
        End Sub

        ''' <summary>
        ''' Writes the four baseline loads, each inside a wrapper element named by its constant, in
        ''' the order cold, hot, including scope, excluding scope; ReadXml does not depend on this
        ''' order.
        ''' </summary>
        Public Sub WriteXml(ByVal writer As XmlWriter) Implements IXmlSerializable.WriteXml
            If writer Is Nothing Then Throw New ArgumentNullException("writer can not be null")
            Dim serializer As XmlSerializer

            ' Write element PROPERTY_ORIGINAL_COLD_UTILITY
            writer.WriteStartElement(PROPERTY_ORIGINAL_COLD_UTILITY)
            ' Each wrapper contains a HeatLoad serialized by XmlSerializer, which is the shape
            ' ReadXml expects after stepping into the wrapper.
            serializer = New XmlSerializer(GetType(Units.HeatLoad))
            serializer.Serialize(writer, Me._OriginalColdUtility)
            writer.WriteEndElement()

            ' Write element PROPERTY_ORIGINAL_HOT_UTILITY
            writer.WriteStartElement(PROPERTY_ORIGINAL_HOT_UTILITY)
            serializer = New XmlSerializer(GetType(Units.HeatLoad))
            serializer.Serialize(writer, Me._OriginalHotUtility)
            writer.WriteEndElement()

            ' Write element PROPERTY_ORIGINAL_SCOPE_INCLUDING_EFFLUENT
            writer.WriteStartElement(PROPERTY_ORIGINAL_SCOPE_INCLUDING_EFFLUENT)
            serializer = New XmlSerializer(GetType(Units.HeatLoad))
            serializer.Serialize(writer, Me._OriginalScopeIncludingEffluent)
            writer.WriteEndElement()

            ' Write element PROPERTY_ORIGINAL_SCOPE_EXCLUDING_EFFLUENT
            writer.WriteStartElement(PROPERTY_ORIGINAL_SCOPE_EXCLUDING_EFFLUENT)
            serializer = New XmlSerializer(GetType(Units.HeatLoad))
            serializer.Serialize(writer, Me._OriginalScopeExcludingEffluent)
            writer.WriteEndElement()

            writer.Flush()
        End Sub

        ''' <summary>
        ''' The tool keeps no per-item state, and results are rebuilt on every CalculateResults
        ''' call, so collection changes need no handling here.
        ''' </summary>
        Public Overrides Sub OnNetworkItemsCollectionChanged(sender As Object, e As CustomNotifyCollectionChangedEventArgs)
            'Do nothing
        End Sub
#End Region

    End Class

End Namespace
