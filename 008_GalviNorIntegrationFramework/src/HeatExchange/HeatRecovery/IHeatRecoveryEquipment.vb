Imports GalviNor.Units

Namespace HeatExchange.HeatRecovery

    ''' <summary>
    ''' An equipment whose heat goes to a heat-recovery stream, named by StreamName.
    ''' </summary>
    Public Interface IHeatRecoveryEquipment
        Property StreamName As String
    End Interface

    ''' <summary>
    ''' An exchanger of an equipment: the flow through it and its inlet and outlet temperatures.
    ''' </summary>
    Public Interface IHeatRecoveryExchanger
        Property Flowrate As Decimal
        Property Tin As Temperature
        Property Tout As Temperature
    End Interface

End Namespace

Namespace Boiler_Room

    ''' <summary>
    ''' An equipment of the boiler room whose exchanger heats the feedwater.
    ''' </summary>
    Public Interface IBoilerHeatRecoveryEquipment
        Inherits HeatExchange.HeatRecovery.IHeatRecoveryExchanger
    End Interface

End Namespace
