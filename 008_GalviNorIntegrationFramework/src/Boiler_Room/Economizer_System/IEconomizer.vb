' Declares the economizer contract on top of the equipment, heat-recovery, validation, NTU and
' connector contracts. It adds the contact type, the stream's maximum temperature and flow, the
' flue gas used and the energy of one stage.
Imports GalviNor.Units

Namespace Boiler_Room.Economizer_System
<CLSCompliant(True)>
Public Interface IEconomizer
    Inherits BaseFramework.IEquipment, IBoilerHeatRecoveryEquipment, BaseFramework.IValidateEquipment, HeatExchange.HeatExchanger.NTU.INTUEquipment, Boilerroom_System.IEconomizerConnector

    ReadOnly Property EconomizerType() As enumEconomizerType
    ''' <summary>
    ''' Takes five plain Decimals, unlike the Units-typed properties beside it.
    ''' </summary>
    Function EnergyOfAStage(ByVal TargetTemperature As Decimal, ByVal StackHumidity As Decimal, ByVal Dewpoint As Decimal, ByVal StackFlow As Decimal, ByVal FlueGasTemp As Decimal) As Decimal
    Property StreamMaxTemperature() As Temperature
    Function [ToString]() As String
    Property FluegasUsed() As Decimal
    Property StreamFlowrate() As MassFlow

End Interface
End Namespace
