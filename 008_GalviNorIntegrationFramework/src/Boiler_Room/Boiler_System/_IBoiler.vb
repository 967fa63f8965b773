' Declares the boiler contract: IBoiler joins the general equipment, validation and
' boiler-combustion contracts and adds boiler settings, derived flows and energy calculations.
' Settings mix Units types with plain Decimals, so a caller must check which form each member
' takes. Two members manage a caller-supplied callback for a special production case. Two
' validators pass a stack of validation items along.
Imports GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System
Imports GalviNor.Combustion
Imports GalviNor.Units
Imports System.Collections.Generic
Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System


Namespace Boiler_Room.Boiler_System
         ''' <summary>
         ''' XmlInclude names Boiler as a type the XmlSerializer should know about when it meets
         ''' this type.
         ''' </summary>
         <CLSCompliant(True)>
         <XmlInclude(GetType(Boiler))>
    Public Interface IBoiler
    Inherits BaseFramework.IEquipment, BaseFramework.IValidateEquipment, Boilerroom_System.IBoilerCombustionEquipment
#Region "Properties"

    Property BoilerFeedWaterFinalTemperature() As Units.Temperature
    Property BoilerType() As Boilerroom_System.enumBoilerType

    Property BlowdownRate() As Decimal
    Property BlowdownName() As String


    Property CombustionCombustionAir() As Boilerroom_System.enumCombustionAir
    Property CombustionAirTemp() As Units.Temperature

    Property Capacity() As Units.SteamProduction

    Property DeaeratorName() As String

    Property ProcessSteamReduction() As Units.SteamProduction

    ''' <summary>
    ''' A plain Decimal, unlike CombustionAirTemp, which is a Units.Temperature.
    ''' </summary>
    Property InitialAirTemp() As Decimal

    Property IsSpecialCase() As Boolean


    Property HasDeaeratorInPlace() As Boolean
    Property FeedWaterName() As String

    Property OperatingPressure() As Units.Pressure

    Property OperatingHours() As Decimal
    Property OperatingDays() As Decimal
    Property OperatingWeeks() As Decimal

    Property StandbyFuel() As Combustion.Fuel.AFuel
    Property StandbyFuelUsage() As Decimal
    Property SteamProduced() As Units.SteamProduction

    Property Superheat() As Units.DeltaTemperature

    Property HasWaterHeater() As Boolean
    Property WaterHeaterTargetTemperature() As Units.Temperature

    Property SoothBlowing() As Units.SteamProduction

    Property Pulverization() As Decimal
    Property PulverizationRatio() As Decimal
    ''' <summary>
    ''' The ratio's unit is held as free text beside the Decimal ratio.
    ''' </summary>
    Property PulverizationRatioUnit() As String

    Property OtherRelativeSteamUsage() As Decimal
    Property OtherConstantSteamUsage() As Units.SteamProduction

#End Region

#Region "Functions"
    ReadOnly Property BlowdownFlow() As MassFlow
    ReadOnly Property BoilerFeedWaterFlow() As VolumeFlowLiquid
    ReadOnly Property TemperatureOut() As Temperature

    ''' <summary>
    ''' Takes a callback of the SpecialCaseBoilerProduction delegate declared below; because the
    ''' delegate is nested, outside code names it IBoiler.SpecialCaseBoilerProduction.
    ''' </summary>
    Sub SetSpecialCaseBoilerProduction(Func As SpecialCaseBoilerProduction)
        Sub ResetSpecialCaseBoilerProduction()

    Delegate Function SpecialCaseBoilerProduction() As SteamProduction



    Function CalculatePulverizationUsage(FuelFlow As MassFlow) As MassFlow

    Function CombustionAirFinalTemperatue() As Units.Temperature

    Function ConvertEnergyToRatePerYear(Energy As Decimal, FuelCost As Decimal) As Decimal
    Function ConvertTPerHToRatePerYear(Energy As Decimal, FuelCost As Decimal, DeaeratorTemp As Decimal) As Decimal

    ''' <summary>
    ''' Declared as an interface member, so each implementing class binds a method to it with
    ''' Implements.
    ''' </summary>
    Function [ToString]() As String
    Function CalculateNFR() As Decimal

        Function SteamProductionEnthalpy(BoilerFeedwaterTemperature As Temperature) As Decimal
    Function SteamTemperature() As Temperature
    Function SaturationSteamTemperature() As Temperature
    Function CalculateRatioRayonnement() As Decimal

    ReadOnly Property BoilerAdjustedFeedWaterFlow() As MassFlow

    ''' <summary>
    ''' Takes the deaerator temperature as a Units.Temperature, while ConvertTPerHToRatePerYear
    ''' takes it as a plain Decimal.
    ''' </summary>
    Function BFWEnergyNeed(DeaeratorTemp As Units.Temperature) As HeatLoad
    Function MaxBFWTemperature() As Temperature

    ''' <summary>
    ''' Both validators take an optional stack that defaults to Nothing and return a stack, so a
    ''' caller can pass one call's result into the next; the caller supplies NameSuffix each time.
    ''' </summary>
    Function ValidateWaterHeaterTargetTemperature(FeedwaterTemperature As Temperature, SteamProductionMaximumTemperature As Temperature, NameSuffix As String, Optional ErrorStack As Stack(Of BaseFramework.ValidationItem) = Nothing) As Stack(Of BaseFramework.ValidationItem)
    Function ValidateSteamUsage(NameSuffix As String, Optional ErrorStack As Stack(Of BaseFramework.ValidationItem) = Nothing) As Stack(Of BaseFramework.ValidationItem)

#End Region

End Interface
    End Namespace
