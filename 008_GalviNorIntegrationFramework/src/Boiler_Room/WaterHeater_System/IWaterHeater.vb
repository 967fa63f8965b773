' Declares the water heater contract. It reuses the boiler combustion contract for fuel and
' combustion. It adds the heated flow with its temperatures and specific heats, the return share,
' make-up water, flue gas, radiation and operating time. Two calculations give an average
' temperature and the radiation losses.
Imports GalviNor.Units

Namespace Boiler_Room.WaterHeater_System
Public Interface IWaterHeater
    Inherits BaseFramework.IEquipment, BaseFramework.IValidateEquipment, Boilerroom_System.IBoilerCombustionEquipment
#Region "Properties"
    Property CombustionairTemperature() As Temperature
    Property Direct() As Boolean
    Property ContentType() As enumWaterHeaterContentType
    Property LoopWithExchanger() As Boolean
    Property MakeupWaterTemperature() As Temperature
    Property ReturnPercentage() As Decimal
    Property FlowTemperatureReturn() As Temperature
    Property FlowTemperatureOut() As Temperature
    ''' <summary>
    ''' Flow is a MassFlow while WaterFlow is a VolumeFlowLiquid; both are settable.
    ''' </summary>
    Property Flow() As MassFlow
    Property WaterFlow() As VolumeFlowLiquid
    Property FlowCpIn() As SpecificHeat
    Property FlowCpOut() As SpecificHeat
    ''' <summary>
    ''' Global. resolves AirSteam from the root namespace rather than relative to the GalviNor
    ''' namespaces.
    ''' </summary>
    Property CombustionAirHumidity() As Global.AirSteam.Units.Humidity
    Property FlueGasFinalTemperature() As Temperature
    ''' <summary>
    ''' The radiation surface, temperature and emissivity below sit beside this flag;
    ''' CalculateRadiationLosses returns a plain Decimal.
    ''' </summary>
    Property IsUsingOptionalRadiationInformation() As Boolean
    Property AmbiantTemperature() As Temperature
    Property RadiationSurface() As Surface
    Property RadiationTemperature() As Temperature
    Property EmissivityFactor() As Decimal
    ''' <summary>
    ''' The same three Decimal operating-time members that IBoiler declares.
    ''' </summary>
    Property OperatingHours() As Decimal
    Property OperatingDays() As Decimal
    Property OperatingWeeks() As Decimal
#End Region

#Region "Functions"
    Function CalculateAverageTemperature() As Temperature
    Function CalculateRadiationLosses() As Decimal
#End Region
End Interface
End Namespace
