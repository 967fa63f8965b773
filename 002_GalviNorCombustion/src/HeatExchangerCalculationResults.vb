Imports GalviNor.Units

    ''' <summary>
    ''' Public structure to calcule LMTD for PinchI
    ''' </summary>
    ''' <remarks></remarks>
    <CLSCompliant(True)>
    Public Structure HeatExchangerCalculationResults

        ''' <summary>
        ''' Mean logarithmic temperature difference in PinchI procedure 
        ''' </summary>
        ''' <remarks></remarks>
        Public LMTD As Decimal

        ''' <summary>
        '''Entering temperature for the hot stream before heat exchanger equipment
        ''' </summary>
        ''' <remarks></remarks>
        Public SupplyTemperatureHotStream As Decimal

        ''' <summary>
        ''' Entering temperature for the cold stream before heat exchanger equipment
        ''' </summary>
        ''' <remarks></remarks>
        Public SupplyTemperatureColdStream As Decimal

        ''' <summary>
        ''' Target temperature for the hot stream after heat exchanger equipment
        ''' </summary>
        ''' <remarks></remarks>
        Public CalculatedTargetTemperatureHotStream As Decimal

        ''' <summary>
        ''' Target temperature for the cold stream after heat exchanger equipment
        ''' </summary>
        ''' <remarks></remarks>
        Public CalculatedTargetTemperatureColdStream As Decimal

        ''' <summary>
        ''' The heat energy transfer calculated base on cold and hot stream supply temperature and temperature over the potential tick off
        ''' </summary>
        ''' <remarks></remarks>
        Public Property EnergyExchanged As HeatLoad

        ''' <summary>
        ''' The complexe value for calcule if tick off is posible or not.
        ''' </summary>
        ''' <remarks></remarks>
        Public PotentialTickOff As TickOff

        ''' <summary>
        ''' Structure for calculating the logarithmic mean temperature difference for Pinch analysis
        ''' </summary>
        ''' <param name="Temperature"></param>
        ''' <remarks></remarks>
        Public Sub New(Temperature As Decimal)
            ' Every field receives the same value, and EnergyExchanged is built in kilowatts from
            ' it. PotentialTickOff keeps its default.
            Me.LMTD = Temperature
            Me.SupplyTemperatureColdStream = Temperature
            Me.SupplyTemperatureHotStream = Temperature
            Me.CalculatedTargetTemperatureColdStream = Temperature
            Me.CalculatedTargetTemperatureHotStream = Temperature
            EnergyExchanged = New HeatLoad(Temperature, HeatLoad.Unit.KiloWatt)
        End Sub
    End Structure
