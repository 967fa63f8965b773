' Models one steam boiler as a piece of equipment. It holds the operating inputs (pressure,
' superheat, capacity, steam produced, blowdown, extra steam usages and the names of linked
' equipment) and derives from them the feedwater and blowdown flows, the saturation and steam
' temperatures, the steam-production enthalpy, load ratios and yearly cost figures. Fuel and
' flue-gas data live in a BoilerCombustion object that the boiler creates or clones, and Fuel,
' IsUsingCombustion and CalculateFuelPropertyRatios delegate to it. Each constructor, and each set
' of OperatingPressure, recomputes the saturation temperature kept in TemperatureOut and refreshes
' the enthalpy carried by SteamProduced and Capacity, so changes to BlowdownRate or Superheat
' reach those enthalpies only at the next such call. SteamProduced can be switched to a
' caller-supplied delegate, and ValidateEquipment range-checks every input, pushes messages onto a
' shared stack and folds in the combustion object's own validation.
#Region "Imports"

Imports AirSteam
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.LanguageResources
#End Region

Namespace Boiler_Room.Boiler_System

    ''' <summary>
    ''' Marked Serializable, so its fields take part in binary serialization; the Fuel property is
    ''' also excluded from XML serialization because it is only a pass-through to the combustion
    ''' object's fuel.
    ''' </summary>
    <Serializable()> _
    <CLSCompliant(True)> _
    Public Class Boiler
        Inherits BaseFramework.BaseEquipment
        Implements IBoiler

#Region "Ignore: Equipment Updates From Piping Network"
        ''' <summary>
        ''' Kept as a ratio per kilogram of fuel: CalculateFuelPropertyRatios copies it into the
        ''' combustion object's AtomizationRatioPerKgOfFuel, CalculatePulverizationUsage multiplies
        ''' it by a fuel flow in t/h, and ValidateEquipment accepts values from 0 to 100 inclusive.
        ''' </summary>
        Property PulverizationRatio As Decimal = 0D Implements IBoiler.PulverizationRatio
        ''' <summary>
        ''' The unit text is never used in arithmetic here; the class only copies it in the copy
        ''' constructor, compares it in Equals and mixes it into GetHashCode.
        ''' </summary>
        Property PulverizationRatioUnit As String = "kg/kg" Implements IBoiler.PulverizationRatioUnit
        Property FuelEnergy As HeatLoad
        Property FuelFlow As MassFlow
#End Region


#Region "Ignore : Combustion Input-Output"
        ''' <summary>
        ''' The backing field mobjCombustion is typed as IBoilerCombustion, and the getter's
        ''' DirectCast needs the stored object to really be a BoilerCombustion; the copy constructor
        ''' stores a clone, so the clone must also be of that type or every read of Combustion
        ''' fails.
        ''' </summary>
        Public Property Combustion As BoilerCombustion Implements IBoiler.Combustion
            Set(value As BoilerCombustion)
                mobjCombustion = value
            End Set
            Get
                Return DirectCast(mobjCombustion, BoilerCombustion)
            End Get
        End Property
#End Region

#Region "Inputs : Feedwater"

        Public Property BoilerFeedWaterFinalTemperature As Temperature Implements IBoiler.BoilerFeedWaterFinalTemperature
            Get
                Return mdblBoilerFeedWaterFinalTemperature
            End Get
            Set(value As Temperature)
                mdblBoilerFeedWaterFinalTemperature = value
            End Set
        End Property

        ''' <summary>
        ''' Volume flow of feedwater in t/h, built from the raw stored steam production (not the
        ''' special-case value) and divided by the share of water that leaves as steam; with 25 t/h
        ''' and 4 % blowdown the result is 25 / 0.96 = 26.04 t/h.
        ''' </summary>
        Public ReadOnly Property BoilerFeedWaterFlow As VolumeFlowLiquid Implements IBoiler.BoilerFeedWaterFlow
            Get
                ' Density is fixed at water at 4 °C for every call, so the volume flow does not
                ' depend on the real feedwater temperature.
                Dim BoilerFeedWaterDensity As Density = Density.GenerateWaterDensity(New Temperature(4D, Temperature.Unit.Celsius))

                If UnitUtil.IsValidNumber(mdblSteamProduced) Then
                    ' The denominator is zero only when BlowdownRate is exactly 100; in that case
                    ' the else branch divides by 100.001 instead, which leaves a tiny non-zero
                    ' denominator of about 0.00001 and a flow roughly 100000 times the steam
                    ' production instead of a division error.
                    If UtilModule.IsValidDenominator(1D - (mdblBlowdownRate / 100D)) Then
                        Return New VolumeFlowLiquid(mdblSteamProduced.Value(SteamProduction.Unit.MetricTonPerHour) / (1D - (mdblBlowdownRate / 100D)), BoilerFeedWaterDensity, VolumeFlowLiquid.Unit.MetricTonPerHour)
                    Else
                        Return New VolumeFlowLiquid(mdblSteamProduced.Value(SteamProduction.Unit.MetricTonPerHour) / (1D - (mdblBlowdownRate / 100.001D)), BoilerFeedWaterDensity, VolumeFlowLiquid.Unit.MetricTonPerHour)
                    End If
                Else
                    ' An invalid steam production yields zero flow instead of propagating an
                    ' invalid number to BlowdownFlow and BFWEnergyNeed, which read this property.
                    Return New VolumeFlowLiquid(0D, BoilerFeedWaterDensity, VolumeFlowLiquid.Unit.MetricTonPerHour)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Same blowdown correction as BoilerFeedWaterFlow but returned as mass flow in kg/s and
        ''' based on SteamProduced, so in special-case mode it follows the delegate's result; 25 t/h
        ''' (6.944 kg/s) at 4 % blowdown gives 6.944 / 0.96 = 7.234 kg/s.
        ''' </summary>
        Public ReadOnly Property BoilerAdjustedFeedWaterFlow As MassFlow Implements IBoiler.BoilerAdjustedFeedWaterFlow
            Get
                If Not UnitUtil.IsValidNumber(mdblSteamProduced) Then
                    Return New MassFlow(0D, MassFlow.Unit.KiloPerSecond)
                End If

                ' Reading SteamProduced may invoke the special-case delegate, whose result can be
                ' invalid even when the stored value is valid, hence the second validity check.
                Dim steamProd As SteamProduction = SteamProduced

                If Not UnitUtil.IsValidNumber(steamProd) Then
                    Return New MassFlow(0D, MassFlow.Unit.KiloPerSecond)
                End If

                If UtilModule.IsValidDenominator(1D - (mdblBlowdownRate / 100D)) Then
                    Return New MassFlow(steamProd.Value(SteamProduction.Unit.KiloPerSecond) / (1D - (mdblBlowdownRate / 100D)), MassFlow.Unit.KiloPerSecond)
                Else
                    Return New MassFlow(steamProd.Value(SteamProduction.Unit.KiloPerSecond) / (1D - (mdblBlowdownRate / 100.001D)), MassFlow.Unit.KiloPerSecond)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Difference between feedwater flow and the stored steam production, both in kg/s; for 25
        ''' t/h at 4 % blowdown this is 7.234 − 6.944 = 0.289 kg/s. It has no validity checks of its
        ''' own, so an invalid steam production gives zero feedwater minus an invalid value.
        ''' </summary>
        Public ReadOnly Property BlowdownFlow As MassFlow Implements IBoiler.BlowdownFlow
            Get
                Return New MassFlow(BoilerFeedWaterFlow.Value(VolumeFlowLiquid.Unit.KiloPerSecond) - mdblSteamProduced.Value(SteamProduction.Unit.KiloPerSecond), MassFlow.Unit.KiloPerSecond)
            End Get
        End Property
#End Region

#Region "Outputs : TemperatureOut"
        ''' <summary>
        ''' Saturation temperature at the operating pressure, written only by CalculerTemperatureOut
        ''' and holding Decimal.MaxValue when the boiler is invalid or the pressure is the
        ''' Decimal.MaxValue marker.
        ''' </summary>
        Private mdblTemperatureOut As Temperature
        ''' <summary>
        ''' Saturated steam temperature required to feed air heater. 
        ''' Saturated steam temperature is determined by operating pressure
        ''' </summary>
        Public ReadOnly Property TemperatureOut As Temperature Implements IBoiler.TemperatureOut
            Get
                ' Returns a new Temperature each time, so callers that change the result do not
                ' alter the cached field.
                Return New Temperature(mdblTemperatureOut)
            End Get
        End Property
#End Region

#Region "Outputs : SteamProduced"
        ''' <summary>
        ''' Setting this flag to True without SetSpecialCaseBoilerProduction leaves no delegate, and
        ''' the SteamProduced getter then falls through to the stored mdblSteamProduced.
        ''' </summary>
        Public Property IsSpecialCase As Boolean Implements IBoiler.IsSpecialCase
            Get
                Return mboolIsSpecialCase
            End Get
            Set(value As Boolean)
                mboolIsSpecialCase = value
            End Set
        End Property

#Region "SteamProduced"
        Private mboolIsSpecialCase As Boolean = False

        ''' <summary>
        ''' Delegate supplied by SetSpecialCaseBoilerProduction; the copy constructor shares it with
        ''' the copy only when the source is in special-case mode.
        ''' </summary>
        Private mfuncSpecialCaseBoilerProduction As IBoiler.SpecialCaseBoilerProduction
        ''' <summary>
        ''' Raw steam production entered by the user; Protected Friend so other Boiler instances
        ''' (copy constructor, Equals) can read it without triggering another boiler's special-case
        ''' delegate.
        ''' </summary>
        Protected Friend mdblSteamProduced As SteamProduction

        ''' <summary>
        ''' Re-entrancy guard: True only while the delegate is running, so a delegate that itself
        ''' reads SteamProduced gets a stored value instead of calling itself again without end.
        ''' </summary>
        Private boolIsCalculatingModifiedProduction As Boolean = False
        ''' <summary>
        ''' Last value returned by the delegate, handed out to nested reads made while the delegate
        ''' is still running.
        ''' </summary>
        Protected Friend mdblModifiedSteamProduced As SteamProduction

        Public Property SteamProduced As SteamProduction Implements IBoiler.SteamProduced
            Set(value As SteamProduction)
                ' Stores a new SteamProduction built from the value, so later changes to the
                ' caller's object are not picked up; the enthalpy it carries is replaced by the
                ' next UpdateSteamEnthalpie call.
                mdblSteamProduced = New SteamProduction(value)
            End Set
            Get
                ' In normal mode the stored production is returned as is, without a defensive
                ' copy, so changes to the returned object change the boiler.
                If Not mboolIsSpecialCase Then
                    Return mdblSteamProduced
                Else
                    ' Uses the non-short-circuit And, so both conditions are evaluated; the
                    ' delegate runs only when one exists and no call to it is already in progress.
                    If Not mfuncSpecialCaseBoilerProduction Is Nothing And Not boolIsCalculatingModifiedProduction Then
                        boolIsCalculatingModifiedProduction = True
                        mdblModifiedSteamProduced = mfuncSpecialCaseBoilerProduction.Invoke
                        ' The flag is cleared right after the delegate returns so the next outside
                        ' read runs the delegate again and picks up fresh inputs.
                        boolIsCalculatingModifiedProduction = False
                        Return mdblModifiedSteamProduced
                    Else
                        ' Reached when there is no delegate, or during a nested read from inside
                        ' the delegate; the nested read gets the previous modified value if one
                        ' exists, otherwise the stored user value.
                        If boolIsCalculatingModifiedProduction And Not mdblModifiedSteamProduced Is Nothing Then
                            Return mdblModifiedSteamProduced
                        Else
                            Return mdblSteamProduced
                        End If
                    End If
                End If
            End Get
        End Property

#End Region

#End Region

#Region "SteamProductionMinus ProcessSteamReduction"
        ''' <summary>
        ''' Process steam reduction in the same units as steam production; ValidateEquipment allows
        ''' it down to steam produced minus capacity (a negative number when there is spare
        ''' capacity) and up to Capacity.
        ''' </summary>
        Protected Friend mdblProcessSteamReduction As SteamProduction

        Public Property ProcessSteamReduction As SteamProduction Implements IBoiler.ProcessSteamReduction
            Get
                Return mdblProcessSteamReduction
            End Get
            Set(value As SteamProduction)
                mdblProcessSteamReduction = value
            End Set
        End Property
#End Region

#Region "Inputs : Blowdown"

        Public Property BlowdownName As String Implements IBoiler.BlowdownName
            Set(value As String)
                ' A Nothing value is stored as an empty string, so ToString, Equals and
                ' GetHashCode never see a null name; the same rule holds for the other
                ' equipment-name setters.
                mstrBlowdownName = If(value, "")
            End Set
            Get
                Return mstrBlowdownName
            End Get
        End Property
        Private mstrBlowdownName As String


        ''' <summary>
        ''' Percentage of feedwater lost as blowdown, used by the feedwater flows and by
        ''' SteamProductionEnthalpy; the setter does not refresh the enthalpies already stored in
        ''' SteamProduced and Capacity, which happens at the next OperatingPressure set or
        ''' construction.
        ''' </summary>
        Public Property BlowdownRate As Decimal Implements IBoiler.BlowdownRate
            Get
                Return mdblBlowdownRate
            End Get
            Set(value As Decimal)
                mdblBlowdownRate = value
            End Set
        End Property
        Private mdblBlowdownRate As Decimal

#End Region

#Region "Master Inputs"

#Region "BoilerType"
        Private menumBoilerType As enumBoilerType
        Public Property BoilerType As enumBoilerType Implements IBoiler.BoilerType
            Set(value As enumBoilerType)
                menumBoilerType = value
            End Set
            Get
                Return menumBoilerType
            End Get
        End Property
#End Region

#Region "CAPACITY DES CHAUDIÈRES À VAPEUR UTILIZED IN BOILERS"
        ''' <summary>
        ''' Maximum steam production; CalculateNFR divides by it, ValidateEquipment requires 0 to
        ''' 5000 t/h, and it is also the upper bound for steam produced and for the process steam
        ''' reduction.
        ''' </summary>
        Private mdblCapacity As SteamProduction

        Public Property Capacity As SteamProduction Implements IBoiler.Capacity
            Set(value As SteamProduction)
                mdblCapacity = value
            End Set
            Get
                Return mdblCapacity
            End Get
        End Property

        ''' <summary>
        ''' Combustion model shared by Combustion, Fuel, IsUsingCombustion and the validation code;
        ''' both constructors assign it, and none of those members checks it for Nothing.
        ''' </summary>
        Private mobjCombustion As IBoilerCombustion
#End Region

#Region "Energy Source Type (transfer to BoilerSYstem)"
        <Xml.Serialization.XmlIgnore()> _
        Public Property Fuel As IFuel Implements IBoiler.Fuel
            Set(value As IFuel)
                ' The fuel is stored on the combustion object, so a value whose type is not AFuel
                ' fails the CType conversion.
                mobjCombustion.Fuel = CType(value, AFuel)
            End Set
            Get
                Return mobjCombustion.Fuel
            End Get
        End Property

#End Region

#Region "INITIAL AIR TEMP"
        Public Property InitialAirTemp As Decimal Implements IBoiler.InitialAirTemp
            Get
                Return mdblInitialAirTemp
            End Get
            Set(value As Decimal)
                mdblInitialAirTemp = value
            End Set
        End Property
        Private mdblInitialAirTemp As Decimal

#End Region

#Region "Feed Water Temperature (master input)"
        ''' <summary>
        ''' Feedwater temperature last passed to SteamProductionEnthalpy, which overwrites this
        ''' field on each call; UpdateSteamEnthalpie reads it back, and the copy constructor clones
        ''' it from the source boiler.
        ''' </summary>
        Private mdblFeedwaterTemperatureIn As Temperature = New Temperature(106D, Temperature.Unit.Celsius)
#End Region

#Region "HasDeaeratorInPlace"
        Private mboolHasDeaeratorInPlace As Boolean = False

        Public Property HasDeaeratorInPlace As Boolean Implements IBoiler.HasDeaeratorInPlace
            Set(value As Boolean)
                mboolHasDeaeratorInPlace = value
                ' Only the False branch acts: turning the deaerator off also clears DeaeratorName,
                ' while turning it on keeps whatever name was set before.
                If mboolHasDeaeratorInPlace Then
                Else
                    mstrDeaeratorName = ""
                End If
            End Set
            Get
                Return mboolHasDeaeratorInPlace
            End Get
        End Property
#End Region

#Region "FEED WATER ORIGINALLY 104 DEG C"
        ''' <summary>
        ''' Starts as a default Temperature; within this class it is only stored, copied, compared
        ''' in Equals and hashed, and no calculation here reads it.
        ''' </summary>
        Private mdblBoilerFeedWaterFinalTemperature As Temperature = New Temperature()
#End Region

#Region "FEEDWATER NAME"
        Public Property FeedWaterName As String Implements IBoiler.FeedWaterName
            Set(value As String)
                mstrFeedWaterName = If(value, "")
            End Set
            Get
                ' While a deaerator is in place the feedwater name is hidden as empty, although
                ' the stored name is kept; Equals, GetHashCode and ToString use this getter, so a
                ' hidden name does not affect them.
                If mboolHasDeaeratorInPlace Then
                    Return ""
                Else
                    Return mstrFeedWaterName
                End If
            End Get
        End Property
        Private mstrFeedWaterName As String

#End Region

#Region "Operating Days *7 for 7 days a week and 5 for 5 days a week"
        ''' <summary>
        ''' Within this class OperatingDays is only stored, copied, compared and hashed; the yearly
        ''' conversions read OperatingHours instead.
        ''' </summary>
        Public Property OperatingDays As Decimal Implements IBoiler.OperatingDays
            Get
                Return mdblOperatingDays
            End Get
            Set(value As Decimal)
                mdblOperatingDays = value
            End Set
        End Property
        Private mdblOperatingDays As Decimal

#End Region

#Region "OPERATING HOURS HR/YR"
        ''' <summary>
        ''' Hours per year multiplied into ConvertEnergyToRatePerYear and ConvertTPerHToRatePerYear;
        ''' ValidateEquipment accepts 0 to 8784 and the default constructor sets 8760.
        ''' </summary>
        Public Property OperatingHours As Decimal Implements IBoiler.OperatingHours
            Get
                Return mdblOperatingHours
            End Get
            Set(value As Decimal)
                mdblOperatingHours = value
            End Set
        End Property
        Private mdblOperatingHours As Decimal

#End Region

#Region "boiler pressure OUTPUT KPA's"
        Public Property OperatingPressure As Pressure Implements IBoiler.OperatingPressure
            Set(value As Pressure)
                ' Stores a new Pressure first, because both following steps read the field:
                ' CalculerTemperatureOut converts it to bar for the saturation temperature, and
                ' UpdateSteamEnthalpie recomputes the enthalpy through SteamTemperature.
                mdblOperatingPressure = New Pressure(value)
                CalculerTemperatureOut()
                ' This order matters: the enthalpy refresh checks IsValid and the pressure, and
                ' calling it before the assignment would compute enthalpies for the old pressure.
                UpdateSteamEnthalpie()
            End Set
            Get
                Return mdblOperatingPressure
            End Get
        End Property

        Private mdblOperatingPressure As Pressure
#End Region

#Region "OPERATING WEEKS PER YEAR"
        Public Property OperatingWeeks As Decimal Implements IBoiler.OperatingWeeks
            Get
                Return mdblOperatingWeeks
            End Get
            Set(value As Decimal)
                mdblOperatingWeeks = value
            End Set
        End Property
        Private mdblOperatingWeeks As Decimal

#End Region

#Region "COMBUSTION AIR"
#Region "COMBUSTION AIR"
        Public Property CombustionCombustionAir As enumCombustionAir Implements IBoiler.CombustionCombustionAir
            Set(value As enumCombustionAir)
                menumCombustionCombustionAir = value
            End Set
            Get
                Return menumCombustionCombustionAir
            End Get
        End Property
#End Region
        Private menumCombustionCombustionAir As enumCombustionAir
#Region "COMBUSTION AIR TEMP"
        ''' <summary>
        ''' Defaults to 25 °C in the default constructor; Equals compares it in Celsius, so the same
        ''' temperature entered in different units still counts as equal.
        ''' </summary>
        Public Property CombustionAirTemp As Temperature Implements IBoiler.CombustionAirTemp
            Get
                Return mdblCombustionAirTemp
            End Get
            Set(value As Temperature)
                mdblCombustionAirTemp = value
            End Set
        End Property
        Private mdblCombustionAirTemp As Temperature
#End Region
#End Region
#End Region

#Region "DEAERATOR NAME"
        Public Property DeaeratorName As String Implements IBoiler.DeaeratorName
            Set(value As String)
                mstrDeaeratorName = If(value, "")
                ' Clearing the deaerator name also switches HasDeaeratorInPlace off, which is the
                ' mirror of that property's setter clearing the name.
                If UtilModule.IsNullOrEmptyString(mstrDeaeratorName) Then mboolHasDeaeratorInPlace = False
            End Set
            Get
                Return mstrDeaeratorName
            End Get
        End Property
        Private mstrDeaeratorName As String
#End Region

#Region "Economizer Name"
        Public Property EconomizerName As String Implements IBoiler.EconomizerName
            Get
                Return mstrEconomizerName
            End Get
            Set(value As String)
                mstrEconomizerName = If(value, "")
            End Set
        End Property
        Private mstrEconomizerName As String

#End Region

#Region "Outputs : Secondary fuel"
        Public Property StandbyFuel As AFuel Implements IBoiler.StandbyFuel
            Get
                Return menumStandbyFuel
            End Get
            Set(value As AFuel)
                menumStandbyFuel = value
            End Set
        End Property
        Private menumStandbyFuel As AFuel

        Public Property StandbyFuelUsage As Decimal Implements IBoiler.StandbyFuelUsage
            Get
                Return mdblStandbyFuelUsage
            End Get
            Set(value As Decimal)
                mdblStandbyFuelUsage = value
            End Set
        End Property
        Private mdblStandbyFuelUsage As Decimal

#End Region

#Region "Superheat (master input)"
        ''' <summary>
        ''' Temperature rise above saturation added by SteamTemperature and used by
        ''' SteamProductionEnthalpy to choose its branch; like BlowdownRate, setting it does not
        ''' refresh stored enthalpies. ValidateEquipment accepts 0 to 200 °C.
        ''' </summary>
        Public Property Superheat As DeltaTemperature Implements IBoiler.Superheat
            Get
                Return mdecSuperheat
            End Get
            Set(value As DeltaTemperature)
                mdecSuperheat = value
            End Set
        End Property

        Private mdecSuperheat As DeltaTemperature
#End Region
#Region "BoilerType"

        ''' <Summary>
        ''' if false then isElectric else return True
        ''' </summary>
        Public ReadOnly Property IsUsingCombustion As Boolean Implements IBoiler.IsUsingCombustion
            Get
                ' Only an electric fuel, as judged by Fuels.IsFuelElectric, turns combustion off;
                ' any other fuel counts as combustion, and ValidateEquipment uses this to choose
                ' between flue-gas checks and the economizer warning.
                If Fuels.IsFuelElectric(mobjCombustion.Fuel) Then
                    Return False
                Else
                    Return True
                End If
            End Get
        End Property
#End Region
#Region "WATER HEATER"
#Region "Enable/Disable Water Heater"
        Public Property HasWaterHeater As Boolean Implements IBoiler.HasWaterHeater
            Get
                Return mboolHasWaterHeater
            End Get
            Set(value As Boolean)
                mboolHasWaterHeater = value
            End Set
        End Property

        Private mboolHasWaterHeater As Boolean = False
#End Region

#Region "Target Temperaure of the Water Heater"
        ''' <summary>
        ''' Checked by ValidateWaterHeaterTargetTemperature against the feedwater and maximum
        ''' production temperatures, and by ValidateEquipment for validity, but only when
        ''' HasWaterHeater is True.
        ''' </summary>
        Public Property WaterHeaterTargetTemperature As Temperature Implements IBoiler.WaterHeaterTargetTemperature
            Get
                Return mobjWaterHeaterTargetTemperature
            End Get
            Set(value As Temperature)
                mobjWaterHeaterTargetTemperature = value
            End Set
        End Property

        ''' <summary>
        ''' Default target of 0 °C; it stays inert until the water heater is enabled.
        ''' </summary>
        Private mobjWaterHeaterTargetTemperature As New Temperature(0D, Temperature.Unit.Celsius)
#End Region
#End Region

#Region "SOOTH BLOWING"
        Public Property SoothBlowing As SteamProduction Implements IBoiler.SoothBlowing
            Get
                Return mobjSoothBlowing
            End Get
            Set(value As SteamProduction)
                mobjSoothBlowing = value
            End Set
        End Property
        ''' <summary>
        ''' Soot-blowing steam starts at zero flow with the fixed enthalpy 2257; the validation
        ''' treats it as a constant steam usage that, together with OtherConstantSteamUsage, must
        ''' stay below steam produced.
        ''' </summary>
        Private mobjSoothBlowing As New SteamProduction(0D, 2257D, SteamProduction.Unit.MetricTonPerHour)
#End Region
#Region "ATOMISATION"

        ''' <summary>
        ''' Backs Pulverization, which is stored separately from PulverizationRatio; the
        ''' calculations in this class read PulverizationRatio, not this field.
        ''' </summary>
        Private mdecAtomization As Decimal = 0D

        Public Property Pulverization As Decimal Implements IBoiler.Pulverization
            Set(value As Decimal)
                mdecAtomization = value
            End Set
            Get
                Return mdecAtomization
            End Get
        End Property

#End Region
#Region "OTHER"
        ''' <summary>
        ''' Percentage of steam production taken by other uses; ValidateSteamUsage rejects 100 or
        ''' more and uses it to shrink the steam available for constant usages.
        ''' </summary>
        Public Property OtherRelativeSteamUsage As Decimal Implements IBoiler.OtherRelativeSteamUsage
            Get
                Return mdecOtherRelativeSteamUsage
            End Get
            Set(value As Decimal)
                mdecOtherRelativeSteamUsage = value
            End Set
        End Property
        Private mdecOtherRelativeSteamUsage As Decimal = 0D

        ''' <summary>
        ''' Constant steam usage in steam-production units; ValidateEquipment bounds it between zero
        ''' and the stored steam production, and ValidateSteamUsage adds it to soot blowing.
        ''' </summary>
        Public Property OtherConstantSteamUsage As SteamProduction Implements IBoiler.OtherConstantSteamUsage
            Get
                Return mobjOtherConstantSteamUsage
            End Get
            Set(value As SteamProduction)
                mobjOtherConstantSteamUsage = value
            End Set
        End Property
        Private mobjOtherConstantSteamUsage As New SteamProduction(0D, 2257D, SteamProduction.Unit.MetricTonPerHour)
#End Region

#Region "Other Fields"
        Private mboolIsPrimaryBoiler As Boolean
        ''' <summary>
        ''' Air property helper used only by EnergyAboveAcidDewpoint.
        ''' </summary>
        Private AirProp As New AirProperties

        ''' <summary>
        ''' ACIDDEWPOINT is used with a further 40 °C margin in EnergyAboveAcidDewpoint.
        ''' </summary>
        Private Const ACIDDEWPOINT As Decimal = 140D
        Private Const CONST_MAXBFWTEMPERATURE As Decimal = 130D
#End Region

#Region "Constructors and Clone"
        Public Sub New()
            ' The parameterless form delegates with an empty name so both constructors set the
            ' same defaults.
            Me.New("")
        End Sub

        ''' <summary>
        ''' Field order matters below: SteamProductionEnthalpy reads the operating pressure,
        ''' superheat and blowdown rate, so pressure and superheat are set before the steam
        ''' productions are built.
        ''' </summary>
        Public Sub New(ByVal Name As String)
            MyBase.Name = Name
            EquipmentType = BaseEquipmentType.BOILER
            IsValid = True
            mstrDeaeratorName = "" : mstrEconomizerName = ""
            mstrFeedWaterName = "" : mstrBlowdownName = ""
            menumBoilerType = enumBoilerType.WaterTube
            ' The combustion object's name is a localized resource text followed by the boiler
            ' name.
            mobjCombustion = New BoilerCombustion(ResourcesUtil.GetString(906) & Name)
            mobjCombustion.Fuel = CType(Fuels.NaturalGas, AFuel)
            mdblOperatingPressure = New Pressure(200D, Pressure.Unit.psiG)
            mdecSuperheat = New DeltaTemperature(0D, DeltaTemperature.Unit.Celsius)

            Dim Temp As New Temperature(106D, Temperature.Unit.Celsius)
            ' These enthalpies are computed while mdblBlowdownRate is still 0 (it is set a few
            ' lines later to 4), so they are provisional until UpdateSteamEnthalpie runs at the
            ' end of the constructor.
            mdblCapacity = New SteamProduction(30D, SteamProductionEnthalpy(Temp), SteamProduction.Unit.MetricTonPerHour)
            mdblSteamProduced = New SteamProduction(25D, SteamProductionEnthalpy(Temp), SteamProduction.Unit.MetricTonPerHour)
            mdblProcessSteamReduction = New SteamProduction(0D, SteamProductionEnthalpy(Temp), SteamProduction.Unit.MetricTonPerHour)
            mboolIsPrimaryBoiler = False
            menumCombustionCombustionAir = enumCombustionAir.No : mdblCombustionAirTemp = New Temperature(25D, Temperature.Unit.Celsius)
            mdblBlowdownRate = 4D
            mobjCombustion.SetFluegasFinalTemperature(New Temperature(248D, Temperature.Unit.Celsius))
            mobjCombustion.FlueGasTemperatureBeforeLoadPreheater = New Temperature(248D, Temperature.Unit.Celsius)
            menumStandbyFuel = CType(Fuels.NaturalGas, AFuel) : mdblStandbyFuelUsage = 0D
            mdblOperatingHours = 8760D : mdblOperatingDays = 7D : mdblOperatingWeeks = 52D
            mobjCombustion.IsUsingLoadPreheater = False
            mboolIsSpecialCase = False : mboolHasDeaeratorInPlace = False : mboolHasWaterHeater = False
            mobjWaterHeaterTargetTemperature = New Temperature(0D, Temperature.Unit.Celsius)
            mobjSoothBlowing = New SteamProduction(0D, 2257D, SteamProduction.Unit.MetricTonPerHour)
            PulverizationRatio = 0D
            PulverizationRatioUnit = "kg/kg"
            mdecOtherRelativeSteamUsage = 0D
            mobjOtherConstantSteamUsage = New SteamProduction(0D, 2257D, SteamProduction.Unit.MetricTonPerHour)
            ' Both calls run last so that TemperatureOut and the enthalpies of steam production
            ' and capacity reflect the final defaults, including the 4 % blowdown.
            CalculerTemperatureOut()
            UpdateSteamEnthalpie()
        End Sub
        ''' <summary>
        ''' Copies another boiler; the DirectCast calls below read Boiler-only fields, so Copie must
        ''' be a Boiler instance, not just any IBoiler. With CopyReferences False the links to other
        ''' equipment (blowdown, deaerator, economizer, feedwater names) are left empty.
        ''' </summary>
        Sub New(ByVal Copie As IBoiler, Optional ByVal CopyReferences As Boolean = True)
            MyBase.New(Copie)
            IsValid = Copie.IsValid
            mstrBlowdownName = "" : mstrDeaeratorName = ""
            mstrEconomizerName = "" : mstrFeedWaterName = ""
            mdblOperatingPressure = Copie.OperatingPressure
            mdecSuperheat = New DeltaTemperature(Copie.Superheat)
            mdblBlowdownRate = Copie.BlowdownRate
            menumBoilerType = Copie.BoilerType
            mdblCapacity = New SteamProduction(Copie.Capacity)
            ' The combustion object is cloned, so changes to the copy's fuel or flue-gas data do
            ' not reach the source boiler.
            mobjCombustion = CType(Copie.Combustion.Clone, IBoilerCombustion)
            mdblInitialAirTemp = Copie.InitialAirTemp
            mboolIsSpecialCase = Copie.IsSpecialCase
            mboolIsSpecialCase = Copie.IsSpecialCase
            ' Only the delegate reference is shared; the copy's re-entrancy guard starts False, so
            ' each boiler guards its own calls.
            If mboolIsSpecialCase Then mfuncSpecialCaseBoilerProduction = DirectCast(Copie, Boiler).mfuncSpecialCaseBoilerProduction
            ' Reads the raw stored value, not SteamProduced, so copying a special-case boiler does
            ' not run its delegate.
            mdblSteamProduced = New SteamProduction(DirectCast(Copie, Boiler).mdblSteamProduced)
            mdblProcessSteamReduction = New SteamProduction(Copie.ProcessSteamReduction)
            mdblOperatingDays = Copie.OperatingDays
            mdblOperatingHours = Copie.OperatingHours
            mdblOperatingWeeks = Copie.OperatingWeeks
            menumStandbyFuel = Copie.StandbyFuel
            mdblStandbyFuelUsage = Copie.StandbyFuelUsage
            menumCombustionCombustionAir = Copie.CombustionCombustionAir
            mdblCombustionAirTemp = Copie.CombustionAirTemp
            mboolHasDeaeratorInPlace = Copie.HasDeaeratorInPlace
            mdblBoilerFeedWaterFinalTemperature = Copie.BoilerFeedWaterFinalTemperature
            mboolHasDeaeratorInPlace = Copie.HasDeaeratorInPlace
            mboolHasWaterHeater = Copie.HasWaterHeater
            mobjWaterHeaterTargetTemperature = New Temperature(Copie.WaterHeaterTargetTemperature)
            mobjSoothBlowing = New SteamProduction(Copie.SoothBlowing)
            PulverizationRatio = Copie.PulverizationRatio
            PulverizationRatioUnit = Copie.PulverizationRatioUnit
            mdecOtherRelativeSteamUsage = Copie.OtherRelativeSteamUsage
            mobjOtherConstantSteamUsage = New SteamProduction(Copie.OtherConstantSteamUsage)

            ' Cloned from the source so the copy's UpdateSteamEnthalpie, called at the end, uses
            ' the same feedwater temperature as the source.
            mdblFeedwaterTemperatureIn = CType(CType(Copie, Boiler).mdblFeedwaterTemperatureIn.Clone(), Temperature)
            If CopyReferences Then
                mstrBlowdownName = Copie.BlowdownName()
                mstrEconomizerName = Copie.EconomizerName()
                ' Keeps the rule that a boiler carries either a deaerator name or a feedwater
                ' name: whichever the source's HasDeaeratorInPlace does not select is blanked.
                If Copie.HasDeaeratorInPlace Then
                    mstrDeaeratorName = Copie.DeaeratorName
                    mstrFeedWaterName = ""
                Else
                    mstrDeaeratorName = ""
                    mstrFeedWaterName = Copie.FeedWaterName
                End If
            Else
                mstrBlowdownName = ""
                mstrDeaeratorName = ""
                mstrEconomizerName = ""
                mstrFeedWaterName = ""
            End If

            ' Recomputed rather than copied, so TemperatureOut and the stored enthalpies follow
            ' the copied pressure, superheat, blowdown and feedwater temperature.
            CalculerTemperatureOut()
            UpdateSteamEnthalpie()
        End Sub

        Private Sub CalculerTemperatureOut()
            ' When the boiler is invalid or the pressure holds the Decimal.MaxValue marker,
            ' TemperatureOut gets that same marker, which later checks detect through UnitUtil's
            ' validity functions.
            If IsValid And mdblOperatingPressure.Value < Decimal.MaxValue Then
                mdblTemperatureOut = New Temperature(SteamProp.SaturationTemperature(mdblOperatingPressure.Value(Pressure.Unit.bar)), Temperature.Unit.Celsius)
            Else
                mdblTemperatureOut = New Temperature(Decimal.MaxValue)
            End If
        End Sub
        ''' <summary>
        ''' Update SteamProduced and Capacity enthalpy based on feedwater temperature 
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub UpdateSteamEnthalpie()
            ' Leaves the stored enthalpies untouched unless the boiler is valid and both pressure
            ' and blowdown are usable; SteamProductionEnthalpy is called with the stored feedwater
            ' temperature, which it writes back to the same field.
            If Not (IsValid And UnitUtil.AreValidNumbers(mdblOperatingPressure) And UtilModule.IsValidNumber(mdblBlowdownRate)) Then Exit Sub
            Dim Enthalpie As Decimal = SteamProductionEnthalpy(mdblFeedwaterTemperatureIn)
            If Not UtilModule.IsValidNumber(Enthalpie) Then Exit Sub
            If UnitUtil.IsValidNumber(mdblSteamProduced) Then mdblSteamProduced.Enthalpie = Enthalpie
            ' Only quantities that are already valid receive the new enthalpy, so an invalid steam
            ' production or capacity stays invalid instead of being partly overwritten.
            If UnitUtil.IsValidNumber(mdblCapacity) Then mdblCapacity.Enthalpie = Enthalpie
        End Sub

        ''' <summary>
        ''' Installing a delegate always enters special-case mode and resets the guard, so a guard
        ''' left set by an earlier delegate call does not block the new one.
        ''' </summary>
        Public Sub SetSpecialCaseBoilerProduction(ByVal Func As IBoiler.SpecialCaseBoilerProduction) Implements IBoiler.SetSpecialCaseBoilerProduction
            mfuncSpecialCaseBoilerProduction = Func
            mboolIsSpecialCase = True
            boolIsCalculatingModifiedProduction = False
        End Sub
        ''' <summary>
        ''' Returns SteamProduced to the stored user value; the last modified value in
        ''' mdblModifiedSteamProduced is kept but is no longer returned.
        ''' </summary>
        Public Sub ResetSpecialCaseBoilerProduction() Implements IBoiler.ResetSpecialCaseBoilerProduction
            mfuncSpecialCaseBoilerProduction = Nothing
            mboolIsSpecialCase = False
            boolIsCalculatingModifiedProduction = False
        End Sub
        ''' <summary>
        ''' One SteamProperties instance is shared by every boiler for the saturation and enthalpy
        ''' lookups.
        ''' </summary>
        Private Shared SteamProp As New SteamProperties
#End Region

#Region "Clone() and Other Functions"

#Region "Public Functions : Calculation functions"

        ''' <summary>
        ''' Multiplies the energy by 3600 / 1,000,000, the fuel cost and the operating hours; for
        ''' Energy 1000, FuelCost 2 and 8760 h: 1000 / 1,000,000 × 3600 = 3.6, × 2 = 7.2, × 8760 =
        ''' 63,072.
        ''' </summary>
        Public Function ConvertEnergyToRatePerYear(ByVal Energy As Decimal, ByVal FuelCost As Decimal) As Decimal Implements IBoiler.ConvertEnergyToRatePerYear
            Return Energy * 1D / 1000000D * 3600D * FuelCost * mdblOperatingHours
        End Function

        Public Function ConvertTPerHToRatePerYear(ByVal Energy As Decimal, ByVal FuelCost As Decimal, ByVal DeaeratorTemp As Decimal) As Decimal Implements IBoiler.ConvertTPerHToRatePerYear
            ' The enthalpy difference is taken between saturated steam at the fixed argument 3,
            ' not the boiler's own operating pressure, and saturated liquid at the given deaerator
            ' temperature.
            Dim difEnthalpy As Decimal = SteamProp.EnthalpyGasSaturated(SteamProp.SaturationTemperature(3D)) - SteamProp.EnthalpyLiquidSaturated(DeaeratorTemp)
            ' For Energy 2, 8760 h and FuelCost 10 the result is 2 × 8760 × 10 × 0.001 = 175.2
            ' times the enthalpy difference.
            Return Energy * mdblOperatingHours * FuelCost * difEnthalpy * 0.001D
        End Function

#Region "NFR RAYONNEMENT"
        ''' <summary>
        ''' Returns 0 whenever the stored steam production or capacity is invalid, so callers such
        ''' as CalculateFuelPropertyRatios always get a number.
        ''' </summary>
        Public Function CalculateRatioRayonnement() As Decimal Implements IBoiler.CalculateRatioRayonnement
            If Not UnitUtil.AreValidNumbers(mdblSteamProduced, mdblCapacity) Then Return 0D

            ' CalculateNFR gives a fraction; 25 t/h produced with 30 t/h capacity gives 0.8333,
            ' stored here as 83.33.
            Dim NFRPercent As Decimal = CalculateNFR() * 100D
            Dim CapacityValue As Decimal = 0D
            ' Capacities held in mass-flow units (t/h, lb/h, kg/s) go through ToMassFlow in t/h
            ' and are scaled by the fixed factor; any other unit is read in MMBtu/h directly.
            If mdblCapacity.CurrentUnitDenotation.Equals(SteamProduction.Unit.MetricTonPerHour.Denotation) Or
                    mdblCapacity.CurrentUnitDenotation.Equals(SteamProduction.Unit.PoundsPerhours.Denotation) Or
                    mdblCapacity.CurrentUnitDenotation.Equals(SteamProduction.Unit.KiloPerSecond.Denotation) Then
                CapacityValue = mdblCapacity.ToMassFlow().Value(MassFlow.Unit.MetricTonPerHour) * 2.2075008815165876777251184834D
            Else
                CapacityValue = mdblCapacity.Value(SteamProduction.Unit.MMBtuPerHours)
            End If

            If Not UtilModule.IsValidNumber(CapacityValue) Then Return 0D
            If Not UtilModule.IsValidNumber(NFRPercent) Then Return 0D

            Try
                If UtilModule.IsValidDenominator(NFRPercent) And CapacityValue <> 0D Then
                    ' Power-law fit on the capacity value, divided by the load fraction: 1 /
                    ' (83.33 / 100) = 1.2 in the example above, so lower load gives a larger
                    ' ratio. A zero capacity or load returns 0, and a failing computation is
                    ' recorded through ExceptionAppend and also returns 0.
                    Return CDec(4.75480653019027 * Math.Pow(CDbl(CapacityValue), -0.490426806160163) * CDbl(1D / (NFRPercent / 100D)))
                End If
                Return 0D
            Catch ex As Exception
                UtilModule.ExceptionAppend(ex)
                Return 0D
            End Try
        End Function

        ''' <summary>
        ''' Load fraction of the stored steam production over capacity, both in t/h; 25 / 30 =
        ''' 0.8333, and 0 when the capacity is 0 so no division by zero occurs.
        ''' </summary>
        Public Function CalculateNFR() As Decimal Implements IBoiler.CalculateNFR
            If Capacity.Value(SteamProduction.Unit.MetricTonPerHour) = 0D Then Return 0

            Return mdblSteamProduced.Value(SteamProduction.Unit.MetricTonPerHour) / Capacity.Value(SteamProduction.Unit.MetricTonPerHour)
        End Function
#End Region

        Public Function BFWEnergyNeed(ByVal DeaeratorTemperature As Temperature) As HeatLoad Implements IBoiler.BFWEnergyNeed
            Dim MaxTemperature As Temperature = MaxBFWTemperature()
            ' Energy is needed only when the maximum feedwater temperature lies above the
            ' deaerator temperature; otherwise, or with an invalid input, zero kW is returned.
            If UnitUtil.IsValidNumber(MaxTemperature) And UnitUtil.IsValidNumber(DeaeratorTemperature) And MaxTemperature > DeaeratorTemperature Then
                ' Feedwater flow in kg/s times the rise in saturated-liquid enthalpy from the
                ' deaerator temperature to the maximum temperature gives the heat load in kW.
                Return New HeatLoad(BoilerFeedWaterFlow.Value(VolumeFlowLiquid.Unit.KiloPerSecond) *
                                    (SteamProp.EnthalpyLiquidSaturated(MaxTemperature.Value(Temperature.Unit.Celsius)) - SteamProp.EnthalpyLiquidSaturated(DeaeratorTemperature.Value(Temperature.Unit.Celsius))),
                                    HeatLoad.Unit.KiloWatt)
            Else
                Return New HeatLoad(0D, HeatLoad.Unit.KiloWatt)
            End If
        End Function

        ''' <summary>
        ''' The maximum feedwater temperature is the cached saturation temperature at operating
        ''' pressure, returned as a new object.
        ''' </summary>
        Public Function MaxBFWTemperature() As Temperature Implements IBoiler.MaxBFWTemperature
            Return New Temperature(mdblTemperatureOut)
        End Function

        ''' <summary>
        ''' Unlike TemperatureOut this is recomputed from the current pressure on each call and does
        ''' not check IsValid; an invalid pressure yields the Decimal.MaxValue marker.
        ''' </summary>
        Public Function SaturationSteamTemperature() As Temperature Implements IBoiler.SaturationSteamTemperature
            If Not UtilModule.IsValidNumber(OperatingPressure.Value) Then Return New Temperature(Decimal.MaxValue)
            Dim SaturationTemperature As Decimal = SteamProp.SaturationTemperature(OperatingPressure.Value(Pressure.Unit.bar))
            Return New Temperature(SaturationTemperature, Temperature.Unit.Celsius)
        End Function

        ''' <summary>
        ''' Takes the cold-stream target temperature computed by the combustion object's air heater
        ''' exchanger and reports it in Celsius.
        ''' </summary>
        Public Function CombustionAirFinalTemperatue() As Temperature Implements IBoiler.CombustionAirFinalTemperatue
            Return New Temperature(Combustion.CalculateAirHeaterExchanger().CalculatedTargetTemperatureColdStream, Temperature.Unit.Celsius)
        End Function

        Public Function SteamTemperature() As Temperature Implements IBoiler.SteamTemperature
            ' The Decimal.MaxValue pressure marker is passed through as a temperature marker
            ' instead of being looked up in the steam tables.
            If OperatingPressure.Value = Decimal.MaxValue Then Return New Temperature(Decimal.MaxValue)
            Try
                Dim Temp As Decimal = 0D
                ' An invalid superheat is treated as no superheat, so the steam is reported at its
                ' saturation temperature.
                If Not UnitUtil.IsValidNumber(mdecSuperheat) Then
                    Temp = SteamProp.SaturationTemperature(OperatingPressure.Value(Pressure.Unit.bar))
                Else
                    Temp = SteamProp.SaturationTemperature(OperatingPressure.Value(Pressure.Unit.bar)) + mdecSuperheat.Value(DeltaTemperature.Unit.Celsius)
                End If
                Return New Temperature(Temp, Temperature.Unit.Celsius)
            Catch ex As Exception
                ' Any failure in the lookup returns the Decimal.MaxValue marker instead of
                ' throwing, which SteamProductionEnthalpy then treats as invalid.
                Return New Temperature(Decimal.MaxValue)
            End Try
        End Function

        ''' <summary>
        ''' Counts only heat above ACIDDEWPOINT + 40 = 180 °C: for SourceTemp 200 the result is 20 ×
        ''' the averaged humid heat capacity × StackFlowLocal, and 0 at or below 180.
        ''' </summary>
        Public Function EnergyAboveAcidDewpoint(ByVal StackFlowLocal As Decimal, ByVal SourceTemp As Decimal, ByVal AbsoluteHumidity As Decimal) As Decimal
            If SourceTemp > ACIDDEWPOINT + 40D Then
                Return (SourceTemp - ACIDDEWPOINT - 40D) * AirProp.CpHumideAvg(SourceTemp, 100D, AbsoluteHumidity) * StackFlowLocal
            Else
                Return 0D
            End If
        End Function

        Public Function CalculatePulverizationUsage(ByVal FuelFlow As MassFlow) As MassFlow Implements IBoiler.CalculatePulverizationUsage
            Dim Usage As Decimal = 0D
            ' With a ratio of 0.05 and 10 t/h of fuel the usage is 0.5 t/h; if either input is
            ' invalid the result is 0 t/h.
            If UtilModule.IsValidNumber(PulverizationRatio) And UnitUtil.IsValidNumber(FuelFlow) Then Usage = PulverizationRatio * FuelFlow.Value(MassFlow.Unit.MetricTonPerHour)
            Return New MassFlow(Usage, MassFlow.Unit.MetricTonPerHour)
        End Function

        ''' <summary>
        ''' Original Prod Note: Depending on H2O temps (feed water & deaerator) following calculation of BFW
        '''                     enthalpy change is needed before or within the Converged Boiler loop.
        ''' </summary>
        ''' <param name="BoilerFeedwaterTemperature"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Function SteamProductionEnthalpy(ByVal BoilerFeedwaterTemperature As Temperature) As Decimal Implements IBoiler.SteamProductionEnthalpy
            ' Side effect: every call stores its argument as the feedwater temperature used later
            ' by UpdateSteamEnthalpie, so calls from ValidateEquipment with 106 °C replace the
            ' stored value.
            mdblFeedwaterTemperatureIn = CType(BoilerFeedwaterTemperature.Clone, Temperature)

            ' A zero value in the stored copy is replaced by 106 °C; the calculation below still
            ' reads the argument itself.
            If mdblFeedwaterTemperatureIn.Value = 0 Then
                mdblFeedwaterTemperatureIn = New Temperature(106D, Temperature.Unit.Celsius)
            End If

            Dim Enthalpy As Decimal = 0
            ' Blowdown outside 0 up to but not including 100 would make the blowdown factor
            ' negative or divide by zero, so the fixed enthalpy 2257 is returned instead, as it is
            ' for an invalid pressure or steam temperature.
            If BlowdownRate < 0 Or BlowdownRate >= 100 Then
                Return 2257D
            End If

            If Not UnitUtil.AreValidNumbers(SteamTemperature, mdblOperatingPressure) Then
                Return 2257
            End If

            Dim SatureatedTemperature As Decimal = SaturationSteamTemperature.Value(Temperature.Unit.Celsius)
            Dim SteamTemp As Decimal = SteamTemperature().Value(Temperature.Unit.Celsius)
            Dim SteamEnthalpySat As Decimal = 0
            Dim BFWEnthalpy As Decimal = 0
            Dim SteamEnthalpy As Decimal = 0
            Dim SteamVolume As Decimal = 0
            ' The superheat value is read in Celsius; exactly zero selects the saturated-steam
            ' formula, any other value adds the superheated term.
            If Superheat.Value(Temperature.Unit.Celsius) = 0 Then
                SteamEnthalpySat = SteamProp.EnthalpyLiquidSaturated(SatureatedTemperature)
                BFWEnthalpy = SteamProp.EnthalpyLiquidSaturated(BoilerFeedwaterTemperature.Value(Temperature.Unit.Celsius))
                SteamEnthalpy = SteamProp.EnthalpyGasSaturated(SatureatedTemperature)
                If UtilModule.AreValidNumbers(BlowdownRate, SteamEnthalpySat, BFWEnthalpy, SteamEnthalpy) Then
                    ' Heating the feedwater to saturation is scaled by 1 / (1 − blowdown/100),
                    ' since blowdown water is also heated, and evaporation is added once: with 4 %
                    ' blowdown the first term is multiplied by 1 / 0.96 = 1.0417. If any input is
                    ' invalid Enthalpy stays 0.
                    Enthalpy = (1D / (1D - BlowdownRate / 100D)) * (SteamEnthalpySat - BFWEnthalpy) + (SteamEnthalpy - SteamEnthalpySat)
                End If
            Else
                SteamEnthalpySat = SteamProp.EnthalpyLiquidSaturated(SatureatedTemperature)
                BFWEnthalpy = SteamProp.EnthalpyLiquidSaturated(BoilerFeedwaterTemperature.Value(Temperature.Unit.Celsius))
                SteamEnthalpy = SteamProp.EnthalpyGasSaturated(SatureatedTemperature)
                SteamVolume = SteamProp.VolumeGasSaturatedSurCritic(SteamTemperature.Value(Temperature.Unit.Celsius))
                If UtilModule.AreValidNumbers(BlowdownRate, OperatingPressure.Value(Pressure.Unit.bar), SteamTemp, SteamVolume, SteamEnthalpySat, BFWEnthalpy, SteamEnthalpy) Then
                    ' Adds the enthalpy rise of superheated steam over saturated vapour, looked up
                    ' from steam temperature, pressure in bar and the specific volume computed
                    ' just above.
                    Enthalpy = (1D / (1D - BlowdownRate / 100D)) * (SteamEnthalpySat - BFWEnthalpy) + (SteamEnthalpy - SteamEnthalpySat) + _
                               (SteamProp.Enthalpy(SteamTemp, OperatingPressure.Value(Pressure.Unit.bar), SteamVolume) - SteamEnthalpy)
                End If
            End If

            ' Rounded to 15 decimal places.
            Return Decimal.Round(Enthalpy, 15)
        End Function

#Region "Calculate Fuel properties Ratio"
        Sub CalculateFuelPropertyRatios(Optional ByVal EconomizerFlueGasTemperature As Temperature = Nothing) Implements IBoiler.CalculateFuelPropertyRatios
            If Not IsValid Then Return
            ' An invalid economizer temperature is treated as if none were given, so the
            ' combustion object's economizer temperature is left unchanged.
            If Not UnitUtil.IsValidNumber(EconomizerFlueGasTemperature) Then EconomizerFlueGasTemperature = Nothing

            Dim fuel As IFuel = Combustion.Fuel

            ' Without fuel or with an electric fuel only the radiation ratio is updated;
            ' combustion fuels also get the economizer flue-gas temperature (when given) and the
            ' atomization ratio.
            If fuel Is Nothing OrElse Fuels.IsFuelElectric(fuel) Then
                Combustion.RatioRayonnement = CalculateRatioRayonnement()
            Else
                If Not EconomizerFlueGasTemperature Is Nothing Then Combustion.SetEconomizerFluegasFinalTemperature(EconomizerFlueGasTemperature)
                Combustion.RatioRayonnement = CalculateRatioRayonnement()
                Combustion.AtomizationRatioPerKgOfFuel = PulverizationRatio
            End If

        End Sub
#End Region

#End Region

        ''' <summary>
        ''' Lists either the deaerator or the feedwater name depending on HasDeaeratorInPlace, and
        ''' formats capacity and steam production in t/h with one decimal.
        ''' </summary>
        Public Overrides Function ToString() As String Implements IBoiler.ToString
            Dim Result As String = "[Boiler]{Name=" & Name
            Result = Result & ", BoilerType=" & BoilerRoomStringFunctions.BoilerTypeToString(BoilerType)
            Result = Result & ", Blowdown Name=" & BlowdownName
            If HasDeaeratorInPlace Then Result = Result & ", Deaerator Name=" & DeaeratorName
            Result = Result & ", Economizer Name=" & EconomizerName
            If Not HasDeaeratorInPlace Then Result = Result & ", FeedWater Name=" & FeedWaterName
            Result = Result & ", Capacity=" & mdblCapacity.Value(SteamProduction.Unit.MetricTonPerHour).ToString("N1")
            Result = Result & ", Operating pressure=" & mdblOperatingPressure.Value.ToString("N1")
            Result = Result & ", SteamProduced=" & mdblSteamProduced.Value(SteamProduction.Unit.MetricTonPerHour).ToString("N1")
            Result = Result & ", CombustionAir=" & mdblCombustionAirTemp.Value.ToString("N1")
            Result &= "}"
            Return Result
        End Function

        ''' <summary>
        ''' Field-by-field comparison against any IBoiler, measuring quantities in fixed units so
        ''' the same value in different units compares equal, and finishing with the base class
        ''' comparison.
        ''' </summary>
        Public Overrides Function Equals(ByVal other As Object) As Boolean
            Dim B As IBoiler
            If TypeOf other Is IBoiler Then
                B = CType(other, IBoiler)
            Else
                Return False
            End If
            If Not menumBoilerType.Equals(B.BoilerType) Then Return False
            If Not mdblCapacity.Value(SteamProduction.Unit.MetricTonPerHour).Equals(B.Capacity.Value(SteamProduction.Unit.MetricTonPerHour)) Then Return False
            If Not mdblOperatingPressure.Value(Pressure.Unit.KiloPascalG).Equals(B.OperatingPressure.Value(Pressure.Unit.KiloPascalG)) Then Return False
            ' For a special-case other boiler its raw stored values are compared, so Equals does
            ' not run that boiler's delegate; this cast requires the other object to be a Boiler.
            If B.IsSpecialCase Then
                Dim B2 As Boiler = CType(B, Boiler)
                If Not mdblSteamProduced.Value(SteamProduction.Unit.MetricTonPerHour).Equals(B2.mdblSteamProduced.Value(SteamProduction.Unit.MetricTonPerHour)) Then Return False
                If Not mdblProcessSteamReduction.Value(SteamProduction.Unit.MetricTonPerHour).Equals(B2.mdblProcessSteamReduction.Value(SteamProduction.Unit.MetricTonPerHour)) Then Return False
            Else
                If Not mdblSteamProduced.Value(SteamProduction.Unit.MetricTonPerHour).Equals(B.SteamProduced.Value(SteamProduction.Unit.MetricTonPerHour)) Then Return False
                If Not mdblProcessSteamReduction.Value(SteamProduction.Unit.MetricTonPerHour).Equals(B.ProcessSteamReduction.Value(SteamProduction.Unit.MetricTonPerHour)) Then Return False
            End If
            If Not mboolIsSpecialCase.Equals(B.IsSpecialCase) Then Return False
            If Not menumCombustionCombustionAir.Equals(B.CombustionCombustionAir) Then Return False
            If Not mdblCombustionAirTemp.Value(Temperature.Unit.Celsius).Equals(B.CombustionAirTemp.Value(Temperature.Unit.Celsius)) Then Return False
            If Not mdblBlowdownRate.Equals(B.BlowdownRate) Then Return False
            If Not menumStandbyFuel.Equals(B.StandbyFuel) Then Return False
            If Not mdblStandbyFuelUsage.Equals(B.StandbyFuelUsage) Then Return False
            If Not mdblOperatingHours.Equals(B.OperatingHours) Then Return False
            If Not mdblOperatingDays.Equals(B.OperatingDays) Then Return False
            If Not mdblOperatingWeeks.Equals(B.OperatingWeeks) Then Return False
            If Not mdblInitialAirTemp.Equals(B.InitialAirTemp) Then Return False
            If Not mstrDeaeratorName.Equals(B.DeaeratorName) Then Return False
            ' Uses the FeedWaterName getter on both sides, so a feedwater name hidden by a
            ' deaerator does not count.
            If Not FeedWaterName.Equals(B.FeedWaterName) Then Return False
            If Not mdblBoilerFeedWaterFinalTemperature.Equals(B.BoilerFeedWaterFinalTemperature) Then Return False
            If Not mstrBlowdownName.Equals(B.BlowdownName) Then Return False
            If Not mstrEconomizerName.Equals(B.EconomizerName) Then Return False

            ' Load Preheater
            If Not mobjCombustion.FluegasFinalTemperature.Value(Temperature.Unit.Celsius).Equals(B.Combustion.FlueGasFinalTemperature.Value(Temperature.Unit.Celsius)) Then Return False
            If Not mobjCombustion.FlueGasTemperatureBeforeLoadPreheater.Value(Temperature.Unit.Celsius).Equals(B.Combustion.FlueGasTemperatureBeforeLoadPreheater.Value(Temperature.Unit.Celsius)) Then Return False
            'BFW Preheat
            If Not mboolHasDeaeratorInPlace.Equals(B.HasDeaeratorInPlace) Then Return False

            If Not mdecSuperheat.Equals(B.Superheat) Then Return False

            If Not mboolHasWaterHeater.Equals(B.HasWaterHeater) Then Return False
            If Not mobjWaterHeaterTargetTemperature.Equals(B.WaterHeaterTargetTemperature) Then Return False

            If Not mobjSoothBlowing.Equals(B.SoothBlowing) Then Return False
            If Not PulverizationRatio.Equals(B.PulverizationRatio) Then Return False
            If Not PulverizationRatioUnit.Equals(B.PulverizationRatioUnit) Then Return False
            If Not mdecOtherRelativeSteamUsage.Equals(B.OtherRelativeSteamUsage) Then Return False
            If Not mobjOtherConstantSteamUsage.Equals(B.OtherConstantSteamUsage) Then Return False

            ' Also compares the whole combustion object, after the two flue-gas temperatures
            ' already compared above.
            If Not Combustion.Equals(B.Combustion) Then Return False
            If Not IsValid.Equals(B.IsValid) Then Return False
            Return MyBase.Equals(B)
        End Function

        ''' <summary>
        ''' Combines the field hash codes with XOR; boolean hashes get a distinct constant added so
        ''' two flags with equal values do not cancel each other out.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Dim A As Integer = Name.GetHashCode Xor EquipmentType.GetHashCode
            A = A Xor menumBoilerType.GetHashCode
            A = A Xor mobjWaterHeaterTargetTemperature.GetHashCode
            A = A Xor (mboolHasWaterHeater.GetHashCode + 6637931)
            A = A Xor mobjSoothBlowing.GetHashCode
            A = A Xor PulverizationRatio.GetHashCode
            A = A Xor PulverizationRatioUnit.GetHashCode
            A = A Xor mdecOtherRelativeSteamUsage.GetHashCode
            A = A Xor mobjOtherConstantSteamUsage.GetHashCode
            A = A Xor mdblCapacity.GetHashCode
            A = A Xor mdblOperatingPressure.GetHashCode
            A = A Xor mdblSteamProduced.GetHashCode
            A = A Xor mdblProcessSteamReduction.GetHashCode
            A = A Xor (mboolIsPrimaryBoiler.GetHashCode + 2316961)
            A = A Xor menumCombustionCombustionAir.GetHashCode
            A = A Xor mdblCombustionAirTemp.GetHashCode
            A = A Xor mdblBlowdownRate.GetHashCode
            A = A Xor menumStandbyFuel.GetHashCode
            A = A Xor mdblStandbyFuelUsage.GetHashCode
            A = A Xor mdblOperatingHours.GetHashCode
            A = A Xor mdblOperatingDays.GetHashCode
            A = A Xor mdblOperatingWeeks.GetHashCode
            A = A Xor mdblInitialAirTemp.GetHashCode
            A = A Xor mstrDeaeratorName.GetHashCode
            ' Uses the getter, matching Equals, so a hidden feedwater name does not change the
            ' hash.
            A = A Xor FeedWaterName.GetHashCode
            A = A Xor mstrBlowdownName.GetHashCode
            A = A Xor mstrEconomizerName.GetHashCode
            A = A Xor mdblBoilerFeedWaterFinalTemperature.GetHashCode
            A = A Xor mdblTemperatureOut.GetHashCode
            A = A Xor (mboolHasDeaeratorInPlace.GetHashCode + 44622727)
            A = A Xor (mboolIsSpecialCase.GetHashCode + 20483563)
            A = A Xor mdecSuperheat.GetHashCode
            A = A Xor mobjCombustion.GetHashCode
            Return A
        End Function

        ''' <summary>
        ''' Cloning goes through the copy constructor with CopyReferences left True, so the clone
        ''' keeps the equipment names and any special-case delegate.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Return New Boiler(Me)
        End Function

#End Region


#Region "Public Functions : Validate"

#Region "String Register"

        ''' <summary>
        ''' Resource identifiers passed to ResourcesUtil.GetString for the validation messages
        ''' below.
        ''' </summary>
        Const STR_BOILER_CAPACITY_OUTSIDE_EXPECTED_RANGE = 1003
        Const STR_BOILER_CAPACITY_INVALID = 1004
        Const STR_BOILER_OPERATING_PRESSURE_OUTSIDE_EXPECTED_RANGE = 1005
        Const STR_BOILER_OPERATING_PRESSURE_INVALID = 1006
        Const STR_STREAM_PRODUCED_SHOULD_BE_BETWEEN_0_AND_MAX_BOILER_CAPACITY = 1007
        Const STR_STREAM_PRODUCED_INVALID = 1008
        Const STR_BLOWDOWN_PERCENT_0_TO_100 = 1011
        Const STR_BLOWDOWN_RATE_INVALID = 1012
        Const STR_EXCEED_NUMBER_HOURS_PER_YEAR = 1013
        Const STR_HOUR_OPERATION_INVALID = 1014
        Const STR_FLUE_GAS_TEMP_BEFORE_ECONOMIZER_OUTSIDE_EXPECTED_RANGE = 1020
        Const STR_FLUE_GAS_TEMP_BEFORE_ECONOMIZER_MUST_BE_HIGHER_THEN_AFTER_ECONOMIZER = 1021
        Const STR_FLUE_GAS_COMBUSTION_TEMP_BEFORE_ECONOMIZER_INVALID = 1022
        Const STR_ELECTRIC_BOILER_SHOULD_NOT_CONNECT_CONDENSING_ECONOMIZER = 1023

        Const STR_TEMP_BEFORE_AIR_HEATER_HAVE_TO_BE_BETWEEN_INITIAL_FINAL_FLUE_GAS_TEMP = 1147

        Const STR_PROCESS_STEAM_REDUCTION_SHOULD_BE_BETWEEN_0_AND_MAX_BOILER_CAPACITY = 1257
        Const STR_PROCESS_STEAM_REDUCTION_INVALID = 1258
        Const STR_FLUEGAS_TEMPERATURE_LESS_THAN = 1260
        Const STR_FLUEGAS_LESS_THAN_STEAM_TEMPERATURE = 1261
        Const STR_FLUEGAS_TEMPERATURE_HIGH = 1265
        Const STR_SUPERHEAT_MUST_BE_BETWEEN = 1266
        Const STR_SUPERHEAT_INVALID = 1267
        Const STR_FLUEGAS_TEMPERATURE_TOO_LOW = 1269

        Const STR_WATER_HEATER_BETWEEN = 1960
        Const STR_WATER_HEATER_INVALID = 1961
        Const STR_SOOTHBLOWING_BETWEEN = 1962
        Const STR_SOOTHBLOWING_INVALID = 1963
        Const STR_PULVERIZATION_BETWEEN = 1964
        Const STR_PULVERIZATION_INVALID = 1965
        Const STR_OTHER_RELATIVE_BETWEEN = 1966
        Const STR_OTHER_RELATIVE_INVALID = 1967
        Const STR_OTHER_CONSTANT_BETWEEN = 1968
        Const STR_OTHER_CONSTANT_INVALID = 1969
        Const STR_STEAM_USAGE_CONSTANT_TOO_HIGH = 1970
        Const STR_STEAM_USAGE_RELATIVE_TOO_HIGH = 1971
        Const STR_STEAM_USAGE_TOO_HIGH = 1972

#End Region

#Region "Branch states"
        ''' <summary>
        ''' Verify if the boiler needs an water heater and that the target temperature is between the minimum and maximum temperature.
        ''' </summary>
        ''' <param name="FeedwaterTemperature">Water Temperature before boiler or water heater</param>
        ''' <param name="SteamProductionMaximumTemperature"></param>
        ''' <param name="ErrorStack"></param>
        ''' <remarks></remarks>
        Public Function ValidateWaterHeaterTargetTemperature(ByVal FeedwaterTemperature As Temperature, ByVal SteamProductionMaximumTemperature As Temperature, ByVal NameSuffix As String,
                                                             Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements IBoiler.ValidateWaterHeaterTargetTemperature
            ' A new stack is created when none is passed, and the same stack is returned so
            ' callers can chain several validations into one list.
            If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)
            ' Without a water heater, or with an invalid bound, nothing is checked and IsValid is
            ' left as it was.
            If Not mboolHasWaterHeater Then Return ErrorStack
            If Not UnitUtil.AreValidNumbers(FeedwaterTemperature, SteamProductionMaximumTemperature) Then Return ErrorStack

            Dim WaterHeaterMinimumTemperature As Temperature = FeedwaterTemperature
            Dim WaterHeaterMaximumTemperature As Temperature = SteamProductionMaximumTemperature
            Dim CorrectUnit As AUnit = Nothing

            ' The target must lie between the feedwater temperature and the maximum production
            ' temperature; an invalid target is skipped here and reported by ValidateEquipment
            ' instead.
            If UnitUtil.IsValidNumber(mobjWaterHeaterTargetTemperature) AndAlso
                (mobjWaterHeaterTargetTemperature > WaterHeaterMaximumTemperature Or
                 mobjWaterHeaterTargetTemperature < WaterHeaterMinimumTemperature) Then

                ' The bounds are shown in the unit of the target temperature, falling back to the
                ' base unit, so the message matches what the user entered.
                CorrectUnit = UnitUtil.SymbolToUnit(mobjWaterHeaterTargetTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                ErrorStack.Push(New ValidationItem(Name & NameSuffix,
                                ResourcesUtil.GetString(STR_WATER_HEATER_BETWEEN, {UtilModule.FormatNumber(WaterHeaterMinimumTemperature.Value(CType(CorrectUnit, AMeasure.Unit)), 0), UtilModule.FormatNumber(WaterHeaterMaximumTemperature.Value(CType(CorrectUnit, AMeasure.Unit)), 0), CorrectUnit.Symbol}),
                                enumSeverity.Errors, 41))
                IsValid = False
            End If

            Return ErrorStack
        End Function

        Public Function ValidateSteamUsage(ByVal NameSuffix As String, Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements IBoiler.ValidateSteamUsage

            If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '' OTHER STEAM USAGE CONSTANT : Ensure it is between minimum and maximum allowed value! 
            Dim SteamProduced = mdblSteamProduced.Value(SteamProduction.Unit.MetricTonPerHour)
            ' First check: constant usages alone must stay below steam produced; with 25 t/h
            ' produced, 2 t/h soot blowing and 3 t/h other constant usage, 5 < 25 passes.
            If UnitUtil.AreValidNumbers(mobjOtherConstantSteamUsage, mobjSoothBlowing) And UtilModule.IsValidNumber(SteamProduced) Then
                If mobjOtherConstantSteamUsage.Value(SteamProduction.Unit.MetricTonPerHour) + mobjSoothBlowing.Value(SteamProduction.Unit.MetricTonPerHour) >= SteamProduced Then
                    ErrorStack.Push(New ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_STEAM_USAGE_CONSTANT_TOO_HIGH),
                                    enumSeverity.Errors, 42))
                    IsValid = False
                End If
            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''''''
            '' RELATIVE : Must be less than 100 %
            If UtilModule.IsValidNumber(mdecOtherRelativeSteamUsage) Then
                ' Relative usage of 100 % or more leaves no steam at all and is always an error.
                If mdecOtherRelativeSteamUsage >= 100D Then
                    ErrorStack.Push(New ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_STEAM_USAGE_RELATIVE_TOO_HIGH),
                                    enumSeverity.Errors, 43))
                    IsValid = False
                End If
            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '' Total Steam Usage : sum checks of Constant + sum of overall relative usage should be < 100% 
            If UtilModule.AreValidNumbers(mdecOtherRelativeSteamUsage, SteamProduced) And UnitUtil.AreValidNumbers(mobjOtherConstantSteamUsage, mobjSoothBlowing, mdblSteamProduced) Then
                ' Steam left after relative usage: 25 t/h with 20 % gives 20 t/h and the 5 t/h of
                ' constant usage passes, while 85 % gives 3.75 t/h and 5 ≥ 3.75 raises the error.
                SteamProduced = mdblSteamProduced.Value(SteamProduction.Unit.MetricTonPerHour) * (1D - (mdecOtherRelativeSteamUsage / 100D))
                If mobjOtherConstantSteamUsage.Value(SteamProduction.Unit.MetricTonPerHour) + mobjSoothBlowing.Value(SteamProduction.Unit.MetricTonPerHour) >= SteamProduced Then
                    ErrorStack.Push(New ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_STEAM_USAGE_TOO_HIGH),
                                    enumSeverity.Errors, 43))
                    IsValid = False
                End If
            End If

            Return ErrorStack
        End Function

        Public Function ValidateEquipment(ByVal NameSuffix As String, Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements IValidateEquipment.ValidateEquipment
            If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)
            Dim IntervalMinimum As AMeasure = Nothing, IntervalMaximum As AMeasure = Nothing
            Dim QtyMinimum As Decimal = 0D, QtyMaximum As Decimal = Decimal.MaxValue
            Dim CorrectUnit As AMeasure.Unit = Nothing
            Dim AN As Temperature = New Temperature(106D, Temperature.Unit.Celsius)

            ' IsValid is reset at the start so it reflects only this pass; each failed check below
            ' clears it again and pushes a message with a severity and a numeric code.
            IsValid = True

            ' Capacity 
            If UnitUtil.IsValidNumber(Capacity) Then ' Upper and Lower bounds are determined by Unit Converter
                ' Each SteamProductionEnthalpy(AN) call here also stores 106 °C as the boiler's
                ' feedwater temperature as a side effect.
                IntervalMinimum = New SteamProduction(0D, SteamProductionEnthalpy(AN), SteamProduction.Unit.MetricTonPerHour)
                IntervalMaximum = New SteamProduction(5000D, SteamProductionEnthalpy(AN), SteamProduction.Unit.MetricTonPerHour)
                If Capacity < IntervalMinimum Or Capacity > IntervalMaximum Then
                    CorrectUnit = CType(UnitUtil.SymbolToUnit(Capacity.CurrentUnitSymbol, SteamProduction.Unit.BaseUnit), AMeasure.Unit)
                    If CorrectUnit Is Nothing Then CorrectUnit = SteamProduction.Unit.BaseUnit
                    ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_BOILER_CAPACITY_OUTSIDE_EXPECTED_RANGE) & UtilModule.FormatNumber(IntervalMinimum.Value(CorrectUnit), 0) & ResourcesUtil.GetString(994) & UtilModule.FormatNumber(IntervalMaximum.Value(CorrectUnit), 0) & " " & CorrectUnit.Symbol & ")." _
                        , enumSeverity.Errors, 1))

                    IsValid = False
                End If
            Else
                ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_BOILER_CAPACITY_INVALID), enumSeverity.Errors, 1))
                IsValid = False
            End If

            ' OPERATION PRESSURE 
            If UnitUtil.IsValidNumber(OperatingPressure) Then
                ' The operating pressure must lie between 0 kPaG and 2849 psiG; the message shows
                ' both limits in the unit the user entered, or in the base unit if that symbol is
                ' unknown.
                IntervalMinimum = New Pressure(0D, Pressure.Unit.KiloPascalG)
                IntervalMaximum = New Pressure(2849D, Pressure.Unit.psiG)
                If OperatingPressure < IntervalMinimum Or OperatingPressure > IntervalMaximum Then
                    CorrectUnit = CType(UnitUtil.SymbolToUnit(OperatingPressure.CurrentUnitSymbol, Pressure.Unit.BaseUnit), AMeasure.Unit)
                    If CorrectUnit Is Nothing Then CorrectUnit = Pressure.Unit.BaseUnit
                    ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_BOILER_OPERATING_PRESSURE_OUTSIDE_EXPECTED_RANGE) & UtilModule.FormatNumber(IntervalMinimum.Value(CorrectUnit), 0) & ResourcesUtil.GetString(994) & UtilModule.FormatNumber(IntervalMaximum.Value(CorrectUnit), 0) & " " & CorrectUnit.Symbol & ")." _
                        , enumSeverity.Errors, 3))
                    IsValid = False
                End If
            Else
                ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_BOILER_OPERATING_PRESSURE_INVALID), enumSeverity.Errors, 3))
                IsValid = False
            End If

            ' STREAM PRODUCED 
            If UnitUtil.IsValidNumber(mdblSteamProduced) Then
                If UnitUtil.IsValidNumber(Capacity) Then
                    IntervalMinimum = New SteamProduction(0D, SteamProductionEnthalpy(AN), SteamProduction.Unit.MetricTonPerHour)
                    IntervalMaximum = New SteamProduction(Decimal.MaxValue, SteamProductionEnthalpy(AN), SteamProduction.Unit.MetricTonPerHour)

                    ' Steam produced must lie between 0 and Capacity; the IntervalMaximum built
                    ' just above is not used in this comparison.
                    If mdblSteamProduced < IntervalMinimum Or mdblSteamProduced > Capacity Then
                        CorrectUnit = CType(UnitUtil.SymbolToUnit(mdblSteamProduced.CurrentUnitSymbol, SteamProduction.Unit.BaseUnit), AMeasure.Unit)
                        If CorrectUnit Is Nothing Then CorrectUnit = SteamProduction.Unit.BaseUnit
                        ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_STREAM_PRODUCED_SHOULD_BE_BETWEEN_0_AND_MAX_BOILER_CAPACITY) _
                            , enumSeverity.Errors, 2))

                        IsValid = False
                    End If
                End If
            Else
                ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_STREAM_PRODUCED_INVALID),
                                enumSeverity.Errors, 2))
                IsValid = False
            End If

            ' STEAM BY PROCESS PRODUCED 
            If UnitUtil.IsValidNumber(mdblProcessSteamReduction) Then
                QtyMinimum = 0
                ' When capacity exceeds production the lower bound becomes negative: 25 t/h
                ' produced with 30 t/h capacity allows a reduction down to −5 t/h.
                If UnitUtil.AreValidNumbers(mdblCapacity, mdblSteamProduced) AndAlso mdblCapacity > mdblSteamProduced Then
                    QtyMinimum = mdblSteamProduced.Value(SteamProduction.Unit.MetricTonPerHour) - mdblCapacity.Value(SteamProduction.Unit.MetricTonPerHour)
                End If
                IntervalMinimum = New SteamProduction(QtyMinimum, SteamProductionEnthalpy(AN), SteamProduction.Unit.MetricTonPerHour)
                IntervalMaximum = New SteamProduction(Capacity)

                If mdblProcessSteamReduction < IntervalMinimum Or mdblProcessSteamReduction > IntervalMaximum Then
                    CorrectUnit = CType(UnitUtil.SymbolToUnit(mdblProcessSteamReduction.CurrentUnitSymbol, SteamProduction.Unit.BaseUnit), AMeasure.Unit)
                    If CorrectUnit Is Nothing Then CorrectUnit = SteamProduction.Unit.BaseUnit
                    ' The message text has each character 0 replaced by the formatted minimum, so
                    ' the shown lower limit follows QtyMinimum.
                    ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_PROCESS_STEAM_REDUCTION_SHOULD_BE_BETWEEN_0_AND_MAX_BOILER_CAPACITY).Replace("0", UtilModule.FormatNumber(QtyMinimum, 1)) _
                        , enumSeverity.Errors, 37))
                    IsValid = False
                End If
            Else
                ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_PROCESS_STEAM_REDUCTION_INVALID) _
                                        , enumSeverity.Errors, 37))
                IsValid = False
            End If

            ' BLOWDOWN RATE 
            If UtilModule.IsValidNumber(BlowdownRate) Then
                QtyMinimum = 0D : QtyMaximum = 100D
                ' Blowdown must lie in 0 up to but not including 100, matching the range
                ' SteamProductionEnthalpy accepts and the denominators in the feedwater flows.
                If BlowdownRate < QtyMinimum Or BlowdownRate >= QtyMaximum Then
                    ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_BLOWDOWN_PERCENT_0_TO_100),
                                    enumSeverity.Errors, 9))
                    IsValid = False
                End If
            Else
                ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_BLOWDOWN_RATE_INVALID),
                                enumSeverity.Errors, 9))
                IsValid = False
            End If

            ' OPERATING HOURS 
            If UtilModule.IsValidNumber(OperatingHours) Then
                ' Operating hours above 8784 or below 0 are rejected.
                QtyMinimum = 0D : QtyMaximum = 8784D
                If OperatingHours < QtyMinimum Or OperatingHours > QtyMaximum Then
                    ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_EXCEED_NUMBER_HOURS_PER_YEAR),
                                    enumSeverity.Errors, 16))
                    IsValid = False
                End If
            Else
                ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_HOUR_OPERATION_INVALID),
                                enumSeverity.Errors, 16))
                IsValid = False
            End If

            If IsUsingCombustion Then
                'LOAD PRE HEATER
                If Combustion.IsUsingLoadPreheater Then
                    ' With a load preheater, the flue gas before it must lie between 0 and 1000 °C
                    ' and at least 15 °C above saturation; with saturation at 200 °C that minimum
                    ' is 215 °C.
                    If (UnitUtil.IsValidNumber(Combustion.FlueGasTemperatureBeforeLoadPreheater) Or UnitUtil.IsValidNumber(Combustion.FlueGasFinalTemperature)) And
                            UnitUtil.IsValidNumber(OperatingPressure) Then
                        IntervalMinimum = New Temperature(0D, Temperature.Unit.Celsius)
                        IntervalMaximum = New Temperature(1000D, Temperature.Unit.Celsius)

                        Dim SecureTemp As New Temperature(SaturationSteamTemperature().Value(Temperature.Unit.Celsius) + 15D, Temperature.Unit.Celsius)

                        CorrectUnit = CType(UnitUtil.SymbolToUnit(Combustion.FlueGasTemperatureBeforeLoadPreheater.CurrentUnitSymbol, Temperature.Unit.BaseUnit), AMeasure.Unit)

                        If Combustion.FlueGasTemperatureBeforeLoadPreheater < IntervalMinimum Or Combustion.FlueGasTemperatureBeforeLoadPreheater > IntervalMaximum Then

                            ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_FLUE_GAS_TEMP_BEFORE_ECONOMIZER_OUTSIDE_EXPECTED_RANGE) & UtilModule.FormatNumber(IntervalMinimum.Value(CorrectUnit), 0) & ResourcesUtil.GetString(994) & UtilModule.FormatNumber(IntervalMaximum.Value(CorrectUnit), 0) & " " & CorrectUnit.Symbol & ")." _
                                , enumSeverity.Errors, 11))
                            IsValid = False

                        ElseIf Combustion.FlueGasTemperatureBeforeLoadPreheater < SecureTemp Then
                            IntervalMinimum = SecureTemp
                            IntervalMaximum = New Temperature(1000D, Temperature.Unit.Celsius)
                            ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_FLUE_GAS_TEMP_BEFORE_ECONOMIZER_OUTSIDE_EXPECTED_RANGE) & UtilModule.FormatNumber(IntervalMinimum.Value(CorrectUnit), 0) & ResourcesUtil.GetString(994) & UtilModule.FormatNumber(IntervalMaximum.Value(CorrectUnit), 0) & " " & CorrectUnit.Symbol & ")." _
                                , enumSeverity.Errors, 11))
                            IsValid = False
                        Else
                            If UnitUtil.IsValidNumber(Combustion.FlueGasFinalTemperature) Then
                                ' The flue gas cannot leave hotter than it was before the load
                                ' preheater.
                                If Combustion.FlueGasFinalTemperature > Combustion.FlueGasTemperatureBeforeLoadPreheater And Combustion.IsUsingLoadPreheater Then
                                    ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_FLUE_GAS_TEMP_BEFORE_ECONOMIZER_MUST_BE_HIGHER_THEN_AFTER_ECONOMIZER),
                                                    enumSeverity.Errors, 11))
                                    IsValid = False

                                End If

                            End If

                        End If


                        If UnitUtil.AreValidNumbers(TemperatureOut, Combustion.FlueGasFinalTemperature) Then
                            Dim FlueGasTemperaturePreheatingEvaluation As Boolean = False
                            ' A flue gas more than 100 °C above the saturation temperature only
                            ' raises a warning, so it does not clear IsValid.
                            Dim FlueGasAfterPreheater As New Temperature(TemperatureOut.Value(Temperature.Unit.Celsius) + 100D, Temperature.Unit.Celsius)
                            If Combustion.IsUsingLoadPreheater Then If Combustion.FlueGasTemperatureBeforeLoadPreheater > FlueGasAfterPreheater Then FlueGasTemperaturePreheatingEvaluation = True

                            If Combustion.IsUsingPreheating Then
                                If Combustion.FlueGasFinalTemperature > FlueGasAfterPreheater Or Combustion.FlueGasTemperatureBeforeAirHeater > FlueGasAfterPreheater Then FlueGasTemperaturePreheatingEvaluation = True
                            Else
                                If Combustion.FlueGasFinalTemperature > FlueGasAfterPreheater Then FlueGasTemperaturePreheatingEvaluation = True
                            End If

                            If FlueGasTemperaturePreheatingEvaluation Then
                                ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_FLUEGAS_TEMPERATURE_HIGH), enumSeverity.Warning))
                            End If
                        End If
                    Else
                        ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_FLUE_GAS_COMBUSTION_TEMP_BEFORE_ECONOMIZER_INVALID),
                                        enumSeverity.Errors, 11))
                        IsValid = False
                    End If
                Else
                    ' Without a load preheater only the warning check runs, on the final
                    ' temperature and, when preheating is used, on the temperature before the air
                    ' heater.
                    If UnitUtil.AreValidNumbers(TemperatureOut, Combustion.FlueGasFinalTemperature) Then
                        Dim FlueGasAfterPreheater As New Temperature(TemperatureOut.Value(Temperature.Unit.Celsius) + 100D, Temperature.Unit.Celsius)
                        Dim FlueGasTemperaturePreheatingEvaluation As Boolean = False

                        If Combustion.IsUsingPreheating Then
                            If UnitUtil.IsValidNumber(Combustion.FlueGasFinalTemperature) And Combustion.FlueGasFinalTemperature > FlueGasAfterPreheater Or
                                    UnitUtil.IsValidNumber(Combustion.FlueGasTemperatureBeforeAirHeater) And Combustion.FlueGasTemperatureBeforeAirHeater > FlueGasAfterPreheater Then
                                FlueGasTemperaturePreheatingEvaluation = True
                            End If
                        Else
                            If UnitUtil.IsValidNumber(Combustion.FlueGasFinalTemperature) And Combustion.FlueGasFinalTemperature > FlueGasAfterPreheater Then
                                FlueGasTemperaturePreheatingEvaluation = True
                            End If
                        End If
                        If FlueGasTemperaturePreheatingEvaluation Then ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_FLUEGAS_TEMPERATURE_HIGH), enumSeverity.Warning))
                    End If
                End If
            Else
                ' Electric boilers skip all flue-gas checks and only warn when an economizer is
                ' linked.
                If Not UtilModule.IsNullOrEmptyString(EconomizerName) Then ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_ELECTRIC_BOILER_SHOULD_NOT_CONNECT_CONDENSING_ECONOMIZER), enumSeverity.Warning))
            End If

            ' SUPERHEAT 
            If UnitUtil.IsValidNumber(Superheat) Then
                IntervalMinimum = New Temperature(0D, Temperature.Unit.Celsius)
                IntervalMaximum = New Temperature(200D, Temperature.Unit.Celsius)
                ' Superheat must lie within 0 to 200 °C, compared as Temperature objects.
                If Superheat > IntervalMaximum Or Superheat < IntervalMinimum Then
                    CorrectUnit = CType(UnitUtil.SymbolToUnit(Superheat.CurrentUnitSymbol, Temperature.Unit.BaseUnit), AMeasure.Unit)
                    ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_SUPERHEAT_MUST_BE_BETWEEN) & UtilModule.FormatNumber(IntervalMinimum.Value(CorrectUnit), 0) & ResourcesUtil.GetString(994) & UtilModule.FormatNumber(IntervalMaximum.Value(CorrectUnit), 0) & " " & CorrectUnit.Symbol & ")." _
                                    , enumSeverity.Errors, 4))
                    IsValid = False
                End If
            Else
                ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_SUPERHEAT_INVALID), enumSeverity.Errors, 4))
                IsValid = False
            End If

            ' WATER HEATER 
            If mboolHasWaterHeater AndAlso Not UnitUtil.IsValidNumber(mobjWaterHeaterTargetTemperature) Then
                ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_WATER_HEATER_INVALID),
                                enumSeverity.Errors, 42))
                IsValid = False
            End If

            ' SOOTH BLOWING 
            If UnitUtil.IsValidNumber(mobjSoothBlowing) Then
                IntervalMinimum = New SteamProduction(0D, 2257D, SteamProduction.Unit.MetricTonPerHour)
                ' Soot blowing must lie between zero and the stored steam production.
                IntervalMaximum = New SteamProduction(mdblSteamProduced)
                If mobjSoothBlowing > IntervalMaximum Or mobjSoothBlowing < IntervalMinimum Then
                    CorrectUnit = CType(UnitUtil.SymbolToUnit(mobjSoothBlowing.CurrentUnitSymbol, SteamProduction.Unit.BaseUnit), AMeasure.Unit)
                    ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_SOOTHBLOWING_BETWEEN,
                                                                                          {UtilModule.FormatNumber(IntervalMinimum.Value(CorrectUnit), 1),
                                                                                           UtilModule.FormatNumber(IntervalMaximum.Value(CorrectUnit), 1),
                                                                                           CorrectUnit.Symbol}),
                                    enumSeverity.Errors, 42))
                    IsValid = False
                End If
            Else
                ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_SOOTHBLOWING_INVALID),
                                enumSeverity.Errors, 42))
                IsValid = False
            End If

            ' PULVERISATION 
            If UtilModule.IsValidNumber(PulverizationRatio) Then
                QtyMinimum = 0D
                QtyMaximum = 100D
                ' Pulverization ratio must lie within 0 to 100 inclusive.
                If PulverizationRatio > QtyMaximum Or PulverizationRatio < QtyMinimum Then
                    ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_PULVERIZATION_BETWEEN,
                                                                         {UtilModule.FormatNumber(QtyMinimum, 1),
                                                                         UtilModule.FormatNumber(QtyMaximum, 1)}),
                                    enumSeverity.Errors, 43))
                    IsValid = False
                End If
            Else
                ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_PULVERIZATION_INVALID),
                                enumSeverity.Errors, 43))
                IsValid = False
            End If

            ' OTHER RELATIVE 
            If UtilModule.IsValidNumber(mdecOtherRelativeSteamUsage) Then
                QtyMinimum = 0D
                QtyMaximum = 100D
                ' 0 to 100 inclusive is accepted here, while ValidateSteamUsage also rejects
                ' exactly 100.
                If mdecOtherRelativeSteamUsage > QtyMaximum Or mdecOtherRelativeSteamUsage < QtyMinimum Then
                    ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_OTHER_RELATIVE_BETWEEN,
                                                                         {UtilModule.FormatNumber(QtyMinimum, 1),
                                                                         UtilModule.FormatNumber(QtyMaximum, 1)}),
                                    enumSeverity.Errors, 44))
                    IsValid = False
                End If
            Else
                ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_OTHER_RELATIVE_INVALID),
                                enumSeverity.Errors, 44))
                IsValid = False
            End If

            ' OTHER CONSTANT 
            If UnitUtil.IsValidNumber(mobjOtherConstantSteamUsage) Then
                IntervalMinimum = New SteamProduction(0D, 2257D, SteamProduction.Unit.MetricTonPerHour)
                ' Other constant usage must lie between zero and the stored steam production.
                IntervalMaximum = New SteamProduction(mdblSteamProduced)
                If mobjOtherConstantSteamUsage > IntervalMaximum Or mobjOtherConstantSteamUsage < IntervalMinimum Then
                    CorrectUnit = CType(UnitUtil.SymbolToUnit(mobjOtherConstantSteamUsage.CurrentUnitSymbol, SteamProduction.Unit.BaseUnit), AMeasure.Unit)
                    ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_OTHER_CONSTANT_BETWEEN,
                                                                         {UtilModule.FormatNumber(IntervalMinimum.Value(CorrectUnit), 1),
                                                                         UtilModule.FormatNumber(IntervalMaximum.Value(CorrectUnit), 1),
                                                                         CorrectUnit.Symbol}),
                                    enumSeverity.Errors, 45))
                    IsValid = False
                End If
            Else
                ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_OTHER_CONSTANT_INVALID),
                                enumSeverity.Errors, 45))
                IsValid = False
            End If

            ' COMBUSTION
            ErrorStack = mobjCombustion.ValidateEquipment(NameSuffix, ErrorStack)
            ' The combustion object's messages go on the same stack, and the boiler stays valid
            ' only if both checks pass.
            IsValid = IsValid And mobjCombustion.IsValid

            ' Check Temperature FlueGas before Economizer is not smaller then Saturated steam
            If UnitUtil.AreValidNumbers(Combustion.FlueGasTemperatureBeforeLoadPreheater, SaturationSteamTemperature()) Then
                ' A flue gas before the load preheater at or below saturation temperature is an
                ' error; the shown limit is the steam temperature, in the unit of the final
                ' flue-gas temperature.
                If Not (Combustion.FlueGasTemperatureBeforeLoadPreheater > SaturationSteamTemperature()) Then
                    CorrectUnit = CType(UnitUtil.SymbolToUnit(Combustion.FlueGasFinalTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit), AMeasure.Unit)
                    IntervalMinimum = New Temperature(SteamTemperature())
                    ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_FLUEGAS_TEMPERATURE_TOO_LOW) & UtilModule.FormatNumber(IntervalMinimum.Value(CorrectUnit), 1) & " " & CorrectUnit.Symbol,
                                    enumSeverity.Errors, 12, BaseFramework.BaseEquipmentType.BOILER))
                    IsValid = False
                End If
            End If

            ' Every call ends by pushing one item that carries only the name and
            ' BaseEquipmentType.NONE, after all messages of this boiler.
            ErrorStack.Push(New BaseFramework.ValidationItem(Name & NameSuffix, BaseFramework.BaseEquipmentType.NONE))
            Return ErrorStack

        End Function

#End Region
#End Region
    End Class

End Namespace
