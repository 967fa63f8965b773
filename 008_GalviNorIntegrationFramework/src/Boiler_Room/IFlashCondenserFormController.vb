' Declares the form controller for flash condensers, adding condenser lookups, result and heat
' exchange calculations, heat recovery stream names and deaerator lookups to the generic form and
' stream viewer contracts. Each member declared here except ShowHeatRecovery takes an IsProposed
' flag, which selects the proposed case when True.
Imports GalviNor.Integration.Framework.Boiler_Room.FlashCondenser_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System

Namespace Boiler_Room
Public Interface IFlashCondenserFormController
    Inherits IGenericFormController, IStreamViewer

    ''' <summary>
    ''' Default property, so the controller can be indexed directly, as controller(True), to get one
    ''' case's flash condensers.
    ''' </summary>
    Default ReadOnly Property FlashCondensers(ByVal IsProposed As Boolean) As FlashCondenser_System.FlashCondensers

    Function FlashCondenserCalculateActualResults(ByVal FlashCondenser As IFlashCondenser, ByVal IsProposed As Boolean) As structFlashCondenserActualResults
    ''' <summary>
    ''' OpenBeside defaults to False when omitted.
    ''' </summary>
    Sub ShowHeatRecovery(ByVal StreamName As String, Optional ByVal OpenBeside As Boolean = False)
    Function GenerateHeatRecoveryStreamsNames(ByVal IsProposed As Boolean) As IEnumerable(Of String)

    ''' <summary>
    ''' Gives an index usable with the index-based GetDeaerator overload; the overload below looks
    ''' up by name directly.
    ''' </summary>
    Function GetDeaeratorIndex(ByVal Name As String, ByVal IsProposed As Boolean) As Integer
    Function GetDeaerator(ByVal index As Integer, ByVal IsProposed As Boolean) As Deaerator
    Function GetDeaerator(ByVal Name As String, ByVal IsProposed As Boolean) As Deaerator
    ''' <summary>
    ''' Shares its parameters with FlashCondenserHeatExchange; MaxTemperature is passed as a flag to
    ''' both rather than as a limit value.
    ''' </summary>
    Function CondenserTargetTemperature(ByVal FlashCondenser As FlashCondenser_System.IFlashCondenser, ByVal IsProposed As Boolean, ByVal MaxTemperature As Boolean) As Decimal
    Function FlashCondenserHeatExchange(ByVal FlashCondenser As FlashCondenser_System.IFlashCondenser, ByVal IsProposed As Boolean, ByVal MaxTemperature As Boolean) As Combustion.HeatExchangerCalculationResults
    Function CondensateLiquidHeatExchange(ByVal FlashCondenser As FlashCondenser_System.IFlashCondenser, ByVal IsProposed As Boolean) As Decimal
End Interface
End Namespace
