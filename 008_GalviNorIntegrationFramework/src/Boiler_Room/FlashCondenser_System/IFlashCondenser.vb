' Declares the flash condenser contract on top of the equipment, validation and NTU contracts. It
' holds where flash goes, the deaerator by name, liquid and steam flows, the temperature before
' flashing and a two-phase flag. It adds steam enthalpy, liquid-to-flash flow and heat-load
' calculations.
Imports GalviNor.Integration.Framework.Boiler_Room.FlashCondenser_System
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger.NTU

Namespace Boiler_Room.FlashCondenser_System
   <CLSCompliant(True)>
    Public Interface IFlashCondenser
    Inherits BaseFramework.IEquipment, BaseFramework.IValidateEquipment, INTUEquipment
#Region "Properties"
    Property FlashUtilisation() As Boilerroom_System.enumFlashUtilisation
    Property DeaeratorName() As String
    ''' <summary>
    ''' Holds SteamFlowRate (1) or TemperatureDifference (2).
    ''' </summary>
    Property EstimationMethod() As enumEstimationMethod
    Property LiquidFlow() As VolumeFlowLiquid
    Property SteamFlow() As Units.SteamProduction
    Property TemperatureBeforeFlash() As Units.Temperature
    Property TwoPhaseFlow() As Boolean
#End Region

#Region "Functions"

    Function SteamEnthalpie() As Decimal
    Function LiquidToFlashFlow() As Units.SteamProduction
    Function CalculateHeatLoad() As Units.HeatLoad
#End Region
End Interface
    End Namespace
