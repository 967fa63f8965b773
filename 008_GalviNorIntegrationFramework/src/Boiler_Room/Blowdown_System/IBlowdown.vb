' Declares the contract a blowdown equipment item meets on top of the shared equipment and
' validation interfaces: insulation, the temperature before heat recovery, its user, liquid
' recovery and flash use settings, and separate flash and liquid BlowdownNTU sides.
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System

Namespace Boiler_Room.Blowdown_System
   <CLSCompliant(True)>
    Public Interface IBlowdown
    Inherits BaseFramework.IEquipment, BaseFramework.IValidateEquipment
#Region "Properties"
    Property IsInsulated() As Boolean
    Property TemperatureBeforeHeatRecovery() As Temperature
    Property UsedBy() As String
    Property IsLiquidEnergyRecovered() As Boolean
    Property FlashUtilisation() As enumFlashUtilisation
    ''' <summary>
    ''' The flash and liquid sides are exposed as two separate BlowdownNTU properties.
    ''' </summary>
    Property BlowdownFlash() As BlowdownNTU
    Property BlowdownLiquid() As BlowdownNTU
#End Region


End Interface

    End Namespace
