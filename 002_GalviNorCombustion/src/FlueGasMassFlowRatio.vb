Option Explicit On
Option Strict On
Option Infer Off
Imports GalviNor.Units
''' <summary>
''' Define the mass flow ratio between different species. Each ratio value represent the ratio in the type of fuel defined.
''' </summary>
<Serializable()>
Public Structure FlueGasMassFlowRatio
    Implements System.ICloneable, IEquatable(Of FlueGasMassFlowRatio)
#Region "Constructor"



    ''' <summary>
    ''' The fuel-dependent ratios must be set before Calculate runs, because Calculate sums
    ''' CO2MassFlow, N2MassFlow and N2AirMassFlow and reads H2OMassFlowCombustion.
    ''' </summary>
    Public Sub New(ByVal fuel As Fuel.IFuel, ByVal excessAir As Decimal, ByVal airAbsoluteHumidy As Decimal, ByVal atomizationRatio As Decimal)
        If fuel Is Nothing Then Throw New System.ArgumentNullException("fuel")
        ' The fuel properties are kept so that Calculate can read the stoichiometric air flows
        ' again on each call.
        FuelProperties = fuel.Properties
        ' Calculation for single ratio of mass flow based on stechiometric combustion
        ' Compute fluegas massflow for incomplete combustion separately including ratio of fuel
        ' that produce CO2 could be different
        CO2MassFlow = fuel.CO2.Value(Co2Ratio.Co2RatioUnit.KilogramPerKilogram)
        ' 18.015 is the molar mass of water. The fuel's own Water content is added before the
        ' division by 100, so both terms share one basis.
        H2OMassFlowCombustion = (FuelProperties.CalculateMolarRatios.MolHydrogen * 18.015D + FuelProperties.Water) / New Decimal(100)
        ' 64 is the molar mass of SO2, on the same per-100 basis as the water term.
        SO2MassFlow = FuelProperties.CalculateMolarRatios.MolSulfur * 64 / New Decimal(100)
        N2MassFlow = FuelProperties.CalculateMolarRatios.MolNitrogen * 28 / New Decimal(100)
        ' Nitrogen that comes with the stoichiometric air is kept apart from nitrogen in the fuel
        ' and nitrogen in the excess air.
        N2AirMassFlow = FuelProperties.CalculateMolarRatios.OxygenRequirements.NitrogenFromAir * 28 / New Decimal(100)
        Calculate(excessAir, airAbsoluteHumidy, atomizationRatio)
    End Sub
    ''' <summary>
    ''' FuelProperties and RatioExcessAirMassFlow are not copied. A clone carries only the computed
    ''' flows.
    ''' </summary>
    Private Sub New(ByVal value As FlueGasMassFlowRatio)
        ' Ratios
        CO2MassFlow = value.CO2MassFlow
        H2OMassFlowCombustion = value.H2OMassFlowCombustion
        SO2MassFlow = value.SO2MassFlow
        O2ExcessAirMassFlow = value.O2ExcessAirMassFlow
        N2ExcessAirMassFlow = value.N2ExcessAirMassFlow
        N2MassFlow = value.N2MassFlow
        N2AirMassFlow = value.N2AirMassFlow
        RatioDryflueGasFlow = value.RatioDryflueGasFlow
        RatioWetFlueGasFlow = value.RatioWetFlueGasFlow
        H2OExcessAirMassFlow = value.H2OExcessAirMassFlow
        H2OFluegasFlow = value.H2OFluegasFlow
        FlueGasAbsoluteHumidity = value.FlueGasAbsoluteHumidity
        RatioTotalFlueGasMassFlow = value.RatioTotalFlueGasMassFlow
        H2OAirMassFlow = value.H2OAirMassFlow
        RatioDryAirMassFlow = value.RatioDryAirMassFlow
        RatioTotalHumidAirMassFlow = value.RatioTotalHumidAirMassFlow
    End Sub
#End Region
#Region "Method"
    Public Function IsEmptyFluegasMassRatio() As Boolean
        Return IsEmptyFluegasMassRatio(Me)
    End Function

    Public Function Clone() As Object Implements System.ICloneable.Clone
        Return New FlueGasMassFlowRatio(Me)
    End Function
    Public Function Dewpoint() As Decimal
        ' The dew point is taken from the flue gas absolute humidity, so it reflects the last
        ' Calculate call.
        Return (New AirSteam.AirProperties()).DewPoint(FlueGasAbsoluteHumidity)
    End Function

    ''' <summary>
    ''' Only the air-dependent ratios are recomputed here. The fuel-dependent ratios set by the
    ''' constructor are read and kept as they are.
    ''' </summary>
    Friend Sub Calculate(ByVal excessAir As Decimal, ByVal airAbsoluteHumidy As Decimal, ByVal atomizationRatio As Decimal)
        ' Inputs that CombustionUtil.IsValidNumber rejects are treated as zero, so a bad input
        ' never stops the calculation.
        If Not CombustionUtil.IsValidNumber(excessAir) Then excessAir = Decimal.Zero
        If Not CombustionUtil.IsValidNumber(airAbsoluteHumidy) Then airAbsoluteHumidy = Decimal.Zero
        If Not CombustionUtil.IsValidNumber(atomizationRatio) Then atomizationRatio = Decimal.Zero
        ' If we have combustion with no excess air
        Dim molarExcessAir As Decimal = (FuelProperties.CalculateMolarRatios.OxygenRequirements.MolarAirFlowStoichio * excessAir) / New Decimal(100)
        ' Reset passes -1 for humidity, so it always lands in this no-air branch. Excess-air and
        ' air-humidity flows are all set to zero here, whatever excessAir is.
        If airAbsoluteHumidy <= Decimal.MinusOne Or molarExcessAir <= Decimal.MinusOne Then
            ' No air - no combustion air humidity
            O2ExcessAirMassFlow = Decimal.Zero
            N2ExcessAirMassFlow = Decimal.Zero
            RatioDryflueGasFlow = CO2MassFlow + N2MassFlow + N2AirMassFlow
            H2OAirMassFlow = Decimal.Zero
            H2OExcessAirMassFlow = Decimal.Zero
        Else
            ' mass O2 excess air
            O2ExcessAirMassFlow = molarExcessAir * 20.95D * 28.9625D / New Decimal(10000)
            ' mass N2 excess air
            N2ExcessAirMassFlow = molarExcessAir * 79.05D * 28.9625D / New Decimal(10000)
            ' Dry flue gas flow
            RatioDryflueGasFlow = CO2MassFlow + N2MassFlow + N2AirMassFlow + N2ExcessAirMassFlow + O2ExcessAirMassFlow
            ' Moisture carried by the stoichiometric air is counted here. Moisture in the excess
            ' air is added separately on the next line, so the two are never counted twice.
            H2OAirMassFlow = FuelProperties.CalculateMolarRatios.OxygenRequirements.MassAirFlowStoichio * airAbsoluteHumidy
            ' The O2 and N2 fractions add up to 100, so this excess-air mass is molarExcessAir *
            ' 28.9625 / 100. For example, molarExcessAir 1 gives 0.06068 + 0.22895 = 0.289625.
            H2OExcessAirMassFlow = (O2ExcessAirMassFlow + N2ExcessAirMassFlow) * airAbsoluteHumidy
        End If
        ' The atomization ratio is added directly as water per unit of fuel, so it enters the wet
        ' flue gas even when there is no air.
        H2OFluegasFlow = H2OExcessAirMassFlow + H2OMassFlowCombustion + H2OAirMassFlow + atomizationRatio
        RatioWetFlueGasFlow = RatioDryflueGasFlow + H2OFluegasFlow
        RatioDryAirMassFlow = FuelProperties.CalculateMolarRatios.OxygenRequirements.MassAirFlowStoichio + (O2ExcessAirMassFlow + N2ExcessAirMassFlow)
        RatioTotalHumidAirMassFlow = RatioDryAirMassFlow + H2OAirMassFlow + H2OExcessAirMassFlow
        ' Calculate fluegas absolute humidity
        If CombustionUtil.IsValidDenominator(RatioDryflueGasFlow) Then
            FlueGasAbsoluteHumidity = H2OFluegasFlow / RatioDryflueGasFlow
        Else
            FlueGasAbsoluteHumidity = Decimal.Zero
        End If
        ' The total flue gas ratio sums the components, the excess air and its water, as
        ' Combustion does.
        RatioTotalFlueGasMassFlow = CO2MassFlow + H2OMassFlowCombustion + SO2MassFlow + N2MassFlow + N2AirMassFlow + O2ExcessAirMassFlow + N2ExcessAirMassFlow + H2OExcessAirMassFlow
    End Sub

    ''' <summary>
    ''' This builds the ratio from a new SolidFuel and forces the no-air branch through the -1
    ''' humidity.
    ''' </summary>
    Public Shared Function Reset() As FlueGasMassFlowRatio
        Return New FlueGasMassFlowRatio(New Fuel.SolidFuel(), -1, -1, -1)
    End Function

    ''' <summary>
    ''' This returns True only when every checked field is exactly zero. One non-zero field returns
    ''' False at once.
    ''' </summary>
    Public Shared Function IsEmptyFluegasMassRatio(ByVal value As FlueGasMassFlowRatio) As Boolean
        If value.CO2MassFlow <> 0 Then Return False
        If value.FlueGasAbsoluteHumidity <> 0 Then Return False
        If value.FlueGasAbsoluteHumidity <> 0 Then Return False
        If value.H2OAirMassFlow <> 0 Then Return False
        If value.H2OExcessAirMassFlow <> 0 Then Return False
        If value.H2OMassFlowCombustion <> 0 Then Return False
        If value.H2OFluegasFlow <> 0 Then Return False
        If value.N2AirMassFlow <> 0 Then Return False
        If value.N2ExcessAirMassFlow <> 0 Then Return False
        If value.N2MassFlow <> 0 Then Return False
        If value.O2ExcessAirMassFlow <> 0 Then Return False
        If value.RatioDryflueGasFlow <> 0 Then Return False
        If value.RatioExcessAirMassFlow <> 0 Then Return False
        If value.RatioDryAirMassFlow <> 0 Then Return False
        If value.RatioTotalFlueGasMassFlow <> 0 Then Return False
        If value.RatioWetFlueGasFlow <> 0 Then Return False
        If value.SO2MassFlow <> 0 Then Return False
        ' All ratios are zero
        Return True
    End Function
#End Region
#Region "Overloading"
    '''<exclude/>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing Then
            Return False
        End If

        If Not (TypeOf obj Is FlueGasMassFlowRatio) Then
            Return False
        End If

        Return Equals(DirectCast(obj, FlueGasMassFlowRatio))
    End Function 'Equals

    ' This method is implemented to match System.IEquatable(Of FlueGasMassFlowRatio) interface
    '''<exclude/>
    Public Overloads Function Equals(ByVal other As FlueGasMassFlowRatio) As Boolean Implements IEquatable(Of FlueGasMassFlowRatio).Equals

        If Not CO2MassFlow.Equals(other.CO2MassFlow) Then Return False
        If Not H2OMassFlowCombustion.Equals(other.H2OMassFlowCombustion) Then Return False
        If Not SO2MassFlow.Equals(other.SO2MassFlow) Then Return False
        If Not O2ExcessAirMassFlow.Equals(other.O2ExcessAirMassFlow) Then Return False
        If Not N2ExcessAirMassFlow.Equals(other.N2ExcessAirMassFlow) Then Return False
        If Not N2MassFlow.Equals(other.N2MassFlow) Then Return False
        If Not N2AirMassFlow.Equals(other.N2AirMassFlow) Then Return False
        If Not RatioDryflueGasFlow.Equals(other.RatioDryflueGasFlow) Then Return False
        If Not RatioWetFlueGasFlow.Equals(other.RatioWetFlueGasFlow) Then Return False
        If Not H2OExcessAirMassFlow.Equals(other.H2OExcessAirMassFlow) Then Return False
        If Not H2OFluegasFlow.Equals(other.H2OFluegasFlow) Then Return False
        If Not FlueGasAbsoluteHumidity.Equals(other.FlueGasAbsoluteHumidity) Then Return False
        If Not RatioTotalFlueGasMassFlow.Equals(other.RatioTotalFlueGasMassFlow) Then Return False
        If Not H2OAirMassFlow.Equals(other.H2OAirMassFlow) Then Return False
        If Not RatioDryAirMassFlow.Equals(other.RatioDryAirMassFlow) Then Return False
        If Not RatioTotalHumidAirMassFlow.Equals(other.RatioTotalHumidAirMassFlow) Then Return False
        Return True
    End Function 'Equals 
    '''<exclude/>
    Public Shared Operator =(ByVal value1 As FlueGasMassFlowRatio, ByVal value2 As FlueGasMassFlowRatio) As Boolean
        Return value1.Equals(value2)
    End Operator

    '''<exclude/>
    Public Shared Operator <>(ByVal value1 As FlueGasMassFlowRatio, ByVal value2 As FlueGasMassFlowRatio) As Boolean
        Return Not value1.Equals(value2)
    End Operator

#End Region
#Region "Component Properties"
    ''' <summary>
    ''' Gets the ratio of total flue gas mass flow
    ''' </summary>
    Public Property RatioTotalFlueGasMassFlow As Decimal
    ''' <summary>
    ''' Get the value of the ratio carbone dioxide or the ratio of fuel stream concerted into CO2 gas in incomplete combustion
    ''' </summary>
    Public Property CO2MassFlow As Decimal
    ''' <summary>
    ''' Get the value of ratio of water from the combustion of hydrogen and the moisture of the fuel.
    ''' </summary>
    Public Property H2OMassFlowCombustion As Decimal
    ''' <summary>
    ''' Get the value of the ratio of dry sulfur dioxide contained in the fluegas
    ''' </summary>
    Public Property SO2MassFlow As Decimal
    ''' <summary>
    ''' Gets the value of the ratio of Excess of Oxygen in the Flue gas
    ''' </summary>
    Public Property O2ExcessAirMassFlow As Decimal
    ''' <summary>
    ''' Gets the value ratio of Nitrogen from excess air in the flue gas
    ''' </summary>
    Public Property N2ExcessAirMassFlow As Decimal
    ''' <summary>
    ''' Gets the value of the fuel derived nitrogen. (Diatomic Nitrogen from Fuel)
    ''' </summary>
    Public Property N2MassFlow As Decimal
    ''' <summary>
    ''' Gets the value of diatomic nitrogen from air
    ''' </summary>
    Public Property N2AirMassFlow As Decimal

    ''' <summary>
    ''' Gets the ratio of dry Fluegas directly dependent of the fuel
    ''' </summary>
    Public Property RatioDryflueGasFlow As Decimal
    ''' <summary>
    ''' Gets the ratio of wet Fluegas directly dependent of the fuel
    ''' </summary>
    Public Property RatioWetFlueGasFlow As Decimal
    ''' <summary>
    ''' Gets the value of ratio water from excess air humidity
    ''' </summary>
    Public Property H2OExcessAirMassFlow As Decimal
    ''' <summary>
    '''  Gets the water content in the flue gas (Total Absolute Humidity expressed as a ratio)
    ''' </summary>
    Public Property H2OFluegasFlow As Decimal
    ''' <summary>
    ''' Get the value of Fluegas absolute humidity ratio
    ''' </summary>
    Public Property FlueGasAbsoluteHumidity As Decimal

    ''' <summary>
    ''' Gets the value of air flow water ratio based on the stoichiometric mass flow of air
    ''' </summary>
    Public Property H2OAirMassFlow As Decimal
    Public Property RatioDryAirMassFlow As Decimal
    Public Property RatioExcessAirMassFlow As Decimal
    Public Property RatioTotalHumidAirMassFlow As Decimal
#End Region
#Region "Private Properties"
    Private Property FuelProperties As Fuel.FuelProperties

#End Region
End Structure ' FlueGasMassFlowRatio
