Namespace HeatExchange.PinchII.Model
    ''' <summary>
    ''' None is -1, so an unset field of this type holds 0, which is GetPinchingExchangers, not
    ''' None.
    ''' </summary>
    Public Enum PinchGAMSModel
        None = -1
        ''' <summary>
        ''' Values 0 to 8 are explicit, so moving members does not change their numbers.
        ''' </summary>
        GetPinchingExchangers = 0
        Thermodynamic = 1 'run thermodynamic model
        Economic = 2        'run economic model
        ThermodynamicWithFlexibleTarget = 3    'run thermodynamic model where units can move target
        EconomicWithFlexibleTarget = 4        'run economic model where units can move target
        ThermodynamicWithSplit = 5      'run thermodynamic model with split
        ThermodynamicWithSplitAndFlexibleTarget = 6  'run thermodynamic model with split with flexible target
        EconomicWithSplit = 7        'run economic model with split
        EconomicWithSplitAndFlexibleTarget = 8  'run economic model with split with flexible target
        ' The same models under the names of the optimization modes that run them.
        OperationOptimizationWithoutFlexibleTemperature = Thermodynamic
        OperationOptimizationWithFlexibleTemperature = ThermodynamicWithFlexibleTarget
        EconomicOptimizationWithoutFlexibleTemperature = Economic
        EconomicOptimizationWithFlexibleTemperature = EconomicWithFlexibleTarget

    End Enum
End Namespace
