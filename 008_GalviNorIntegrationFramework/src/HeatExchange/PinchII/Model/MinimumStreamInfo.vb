Namespace HeatExchange.PinchII.Model
    ''' <summary> Represents the minimum stream info about the stream for this pinch origing. </summary> 
    Public Structure MinimumStreamInfo
        Implements IMinimumStreamInfo

        ''' <summary> <inheritdoc/> </summary>    
        Property Name As String Implements IMinimumStreamInfo.Name
        ''' <summary> <inheritdoc/> </summary>    
        Property InitialTemperature As Decimal Implements IMinimumStreamInfo.InitialTemperature
        ''' <summary> <inheritdoc/> </summary>    
        Property FinalTemperature As Decimal Implements IMinimumStreamInfo.FinalTemperature
        ''' <summary> <inheritdoc/> </summary>    
        Property HeatRate As Decimal Implements IMinimumStreamInfo.HeatRate

        ''' <summary>
        ''' When set through the constructor this holds kilowatts, the same unit PinchPoint uses for
        ''' heat loads. The setter is public, so any value may be stored.
        ''' </summary>
        Property HeatLoad As Decimal Implements IMinimumStreamInfo.HeatLoad

        ''' <summary> Creates a new instance <see cref="MinimumStreamInfo"/>.</summary>
        ''' <param name="name"> name of this stream.</param>
        ''' <param name="initialTemperature"> initial temperature of this stream.
        ''' <para> boundary condition only.</para></param>
        ''' <param name="finalTemperature"> final temperature of this stream.
        ''' <para> boundary condition only.</para></param>
        ''' <param name="heatRate">The heat rate of this stream</param>
        ''' <param name="heatLoad">Heat load for this stream</param>
        Public Sub New(name As String,
                       initialTemperature As Decimal,
                       finalTemperature As Decimal,
                       heatRate As Decimal,
                       heatLoad As Units.HeatLoad)

            ' The structure starts from its default value, with every field zeroed or Nothing,
            ' before the arguments are copied in.
            MyClass.New
            Me.Name = name
            Me.InitialTemperature = initialTemperature
            Me.FinalTemperature = finalTemperature
            Me.HeatRate = heatRate
            ' Only the number in kilowatts is kept, so the stored Decimal carries no unit and the
            ' HeatLoad object is not held.
            Me.HeatLoad = heatLoad.Value(Units.HeatLoad.Unit.KiloWatt)
        End Sub
    End Structure
End Namespace
