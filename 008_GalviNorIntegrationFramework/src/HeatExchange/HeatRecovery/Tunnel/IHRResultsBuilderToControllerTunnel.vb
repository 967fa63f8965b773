' Gives the results builder the base and proposed equipment models and a stream's hot-utility
' annual cost. The stream is passed ByRef, so the callee may replace the caller's reference.
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.BaseFramework.Controller

Namespace HeatExchange.HeatRecovery.Tunnel
    Public Interface IHRResultsBuilderToControllerTunnel
        Inherits BaseFramework.Controller.IResultsBuilderToControllerTunnel

        Property ModelBase As AEquipmentsModel
        Property ModelProposed As AEquipmentsModel
        Function CalculateHotUtilityAnnualCost(ByRef Stream As Stream.HeatRecoveryStream) As Decimal

    End Interface
End Namespace
