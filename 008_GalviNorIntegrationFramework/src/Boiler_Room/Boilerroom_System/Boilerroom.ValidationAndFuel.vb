' Checks a boiler room's model for problems and works out how much fuel its boilers use.
' ValidateBoilerroom and ValidateRoom push ValidationItems onto a stack the caller owns.
' ValidateRoom passes that stack through ValidateEquipment, which hands a name to whichever
' equipment list holds it, while ValidateIntegrity clears links to equipment the room no longer
' holds. The fuel figures build on each other: BoilerFuelEnergy turns feedwater heating,
' evaporation and superheat into fuel heat through the fuel-to-steam efficiency, BoilerFuelFlow
' divides that by the fuel's higher heating value, and the volume-flow and flue-gas methods start
' from that fuel flow. The remaining members compare, hash and list the room's equipment
' collections by type.
Imports GalviNor.Util
Imports GalviNor.Units
Imports GalviNor.Combustion
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Boiler_Room.Blowdown_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.WaterHeater_System
Imports GalviNor.Integration.Framework.Boiler_Room.FlashCondenser_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer_System
Imports GalviNor.Util.Collections
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery.Tunnel

Namespace Boiler_Room.Boilerroom_System


    Partial Public Class Boilerroom
        Inherits BaseEquipmentRoom
        Implements IEquatable(Of Boilerroom)


#Region " Variables "
        ''''' Variables '''''
        ' Lists

        ' Strings

#End Region

        ''' <summary>
        ''' Adds room-level warnings for one model case and, as a side effect, recomputes each
        ''' insulated blowdown's temperature before heat recovery. The result is always True, so
        ''' every finding reaches the caller only through ValidationErrors.
        ''' </summary>
        Public Overloads Function ValidateBoilerroom(ByVal ValidationErrors As Stack(Of ValidationItem), ByVal IsProposed As Boolean) As Boolean
            ValidateBoilerroom = True

            ' Suffix appended to every item's source so that messages from the proposed and
            ' existing model cases can be told apart; IsProposed picks one of two resource
            ' strings.
            Dim strModelCase As String
            If IsProposed Then
                strModelCase = GetString(901)
            Else
                strModelCase = GetString(900)
            End If

            ' Users must specify a process to receive heat loads (for the Primary Boiler Case)
            If IsNullOrEmptyString(mobjController.Project.PrimaryBoilerName) And (mobjController.Project.ProposedBoilerroom IsNot Nothing AndAlso mobjController.Project.ProposedBoilerroom.Boilers.Count > 0) Then
                ' Raised when no primary boiler name is set but the proposed room holds at least
                ' one boiler; the proposed room is checked whichever case IsProposed names.
                Dim objValidationItem As New ValidationItem(GetString(STR_BOILERROOM) & strModelCase, GetString(STR_BOILERROOM_NO_BOILER_RECEIVING_HEATLOAD), enumSeverity.Warning, BaseEquipmentType.BOILERROOM, BaseEquipmentType.BOILER)
                ValidationErrors.Push(objValidationItem)
            End If

            '>> Blowdown temperature before heat recovery is only applicable in cases where there is an insulated blowdown tank
            For Each objBD As IBlowdown In marrBlowdowns
                If objBD.IsInsulated = True Then
                    ' Flow-weighted mean of the outlet temperatures of the boilers whose
                    ' BlowdownName matches this blowdown. For example, 180 °C at 0.1 kg/s and 160
                    ' °C at 0.3 kg/s give (18 + 48) / 0.4 = 165 °C.
                    Dim decBlowdownTemperatureSum As Decimal = 0.0
                    Dim Flow As New MassFlow(0.0, MassFlow.Unit.KiloPerSecond)
                    For Each objBl As IBoiler In marrBoilers
                        If objBl.BlowdownName.Equals(objBD.Name) = True Then
                            Flow = Flow.Add(objBl.BlowdownFlow)
                            ' Each product is in Celsius times kg/s, so dividing by the total flow
                            ' below brings the sum back to Celsius.
                            decBlowdownTemperatureSum += objBl.TemperatureOut.Value(Temperature.Unit.Celsius) * objBl.BlowdownFlow.Value(MassFlow.Unit.KiloPerSecond)
                        End If
                    Next
                    ' When no boiler feeds this blowdown, or the total flow is not a usable
                    ' denominator, the blowdown keeps its previous temperature.
                    If UnitUtil.IsValidDenominator(Flow, MassFlow.Unit.KiloPerSecond) = True Then
                        decBlowdownTemperatureSum = decBlowdownTemperatureSum / Flow.Value(MassFlow.Unit.KiloPerSecond)
                        ' The weighted mean, worked out in Celsius, is handed to the Temperature
                        ' constructor without an explicit unit.
                        objBD.TemperatureBeforeHeatRecovery = New Temperature(decBlowdownTemperatureSum)
                    End If
                End If
            Next

            ' Deaerator temperature needs to be greater than minimum deaerator water temperature - dont let fallout at 60C
            For Each objDeaerator As IDeaerator In marrDeaerators
                ' A deaerator counts as connected when any boiler names it; flash condensers that
                ' name it are not considered.
                Dim boolConnected As Boolean = IsDeaeratorConnected(objDeaerator.Name)
                ' Runs the deaerator's actual-results calculation for this case. A negative total
                ' steam use is reported as the deaerator temperature being too low, and only as a
                ' warning.
                If mobjController.DeaeratorCalculateActualResults(objDeaerator, boolConnected, IsProposed).TotalSteamUsed.Value(SteamProduction.Unit.MetricTonPerHour) < 0 Then
                    Dim objValidationItem As New ValidationItem(
                        GetString(STR_BOILERROOM) & strModelCase,
                        GetString(STR_DEAERATOR_TEMP_TOO_LOW, objDeaerator.Name),
                        enumSeverity.Warning,
                        BaseEquipmentType.DEAERATOR,
                        BaseEquipmentType.DEAERATOR)
                    ValidationErrors.Push(objValidationItem)
                End If
            Next

            ' Pushed after all the warnings, so this item, which has no equipment type, sits on
            ' top of the stack when the method returns.
            Dim obj As ValidationItem
            obj = New ValidationItem(GetString(STR_BOILERROOM) & strModelCase, BaseEquipmentType.NONE)
            ValidationErrors.Push(obj)
            Return ValidateBoilerroom

        End Function


        ''' <summary>
        ''' Linear scan over the boilers using String.Equals, which is exact and case-sensitive; it
        ''' returns at the first match.
        ''' </summary>
        Private Function IsDeaeratorConnected(ByVal Name As String) As Boolean
            For Each objBoiler As IBoiler In marrBoilers
                If objBoiler.DeaeratorName.Equals(Name) Then
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Validates equipment kind by kind in a fixed order and threads one stack through every
        ''' call. The stack returned is whatever the last call gives back.
        ''' </summary>
        Public Overrides Function ValidateRoom(ByVal NameSuffix As String, Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)

            For Each objB As IBoiler In Boilers
                ErrorStack = ValidateEquipment(objB.Name, NameSuffix, ErrorStack)
            Next

            For Each objDA As IDeaerator In Deaerators
                ErrorStack = ValidateEquipment(objDA.Name, NameSuffix, ErrorStack)
            Next

            ' The tunnel validates all heat recovery streams once, after the deaerator checks and
            ' before the blowdown checks, and its returned stack carries on into them.
            ErrorStack = DirectCast(mobjController.HeatRecoveryTunnel, IUtilityControllerToHRTunnel).ValidateAllHeatRecoveryStream(ErrorStack)

            For Each objBD As IBlowdown In Blowdowns
                ErrorStack = ValidateEquipment(objBD.Name, NameSuffix, ErrorStack)
            Next

            For Each objEco As IEconomizer In Economizers
                ErrorStack = ValidateEquipment(objEco.Name, NameSuffix, ErrorStack)
            Next

            For Each objFC As IFlashCondenser In FlashCondensers
                ErrorStack = ValidateEquipment(objFC.Name, NameSuffix, ErrorStack)
            Next
            Return ErrorStack
        End Function


        ''' <summary>
        ''' Looks the name up in boilers, deaerators, blowdowns, economizers and flash condensers,
        ''' in that order, so the first list holding the name wins. A name found nowhere returns
        ''' ErrorStack unchanged.
        ''' </summary>
        Public Overrides Function ValidateEquipment(ByVal EquipmentName As String, ByVal NameSuffix As String, Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)
            Dim objEquipment As IValidateEquipment

            If Boilers.Contains(EquipmentName) Then
                objEquipment = Boilers.Find(EquipmentName)
                Return objEquipment.ValidateEquipment(NameSuffix, ErrorStack)
            ElseIf Deaerators.Contains(EquipmentName) Then
                objEquipment = Deaerators.Find(EquipmentName)
                Return objEquipment.ValidateEquipment(NameSuffix, ErrorStack)
            Else
                ' This is a call so that the collection of heat recovery streams updates themselves
                DirectCast(mobjController.HeatRecoveryTunnel, IUtilityControllerToHRTunnel).ValidateAllHeatRecoveryStream()

                ' Only names not found among the boilers or deaerators reach the stream refresh
                ' above; the refresh runs even when the name then matches nothing.
                If Blowdowns.Contains(EquipmentName) Then
                    objEquipment = Blowdowns.Find(EquipmentName)
                    Return objEquipment.ValidateEquipment(NameSuffix, ErrorStack)
                ElseIf Economizers.Contains(EquipmentName) Then
                    objEquipment = Economizers.Find(EquipmentName)
                    Return objEquipment.ValidateEquipment(NameSuffix, ErrorStack)
                ElseIf FlashCondensers.Contains(EquipmentName) Then
                    objEquipment = FlashCondensers.Find(EquipmentName)
                    Return objEquipment.ValidateEquipment(NameSuffix, ErrorStack)
                Else
                    Return ErrorStack
                End If
            End If
        End Function

        ''' <summary>
        ''' Clears every equipment link whose name is missing from the room's matching list, so that
        ''' later lookups by name meet either an existing item or an empty string. Links that are
        ''' already empty are left untouched.
        ''' </summary>
        Public Sub ValidateIntegrity()

            For Each boi As IBoiler In marrBoilers
                If Not IsNullOrEmptyString(boi.BlowdownName) Then
                    If Not marrBlowdowns.Contains(boi.BlowdownName) Then
                        ' Only the dangling link is cleared; the boiler itself stays in the room.
                        boi.BlowdownName = ""
                    End If
                End If
                If Not IsNullOrEmptyString(boi.DeaeratorName) Then
                    If Not marrDeaerators.Contains(boi.DeaeratorName) Then
                        boi.DeaeratorName = ""
                    End If
                End If
                If Not IsNullOrEmptyString(boi.EconomizerName) Then
                    If Not marrEconomizers.Contains(boi.EconomizerName) Then
                        boi.EconomizerName = ""
                    End If
                End If
            Next

            For Each fc As IFlashCondenser In marrFlashCondensers
                ' An empty link is valid and is skipped; only a non-empty name missing from the
                ' deaerator list is cleared.
                If IsNullOrEmptyString(fc.DeaeratorName) Then
                    ' Do Nothing
                ElseIf Not marrDeaerators.Contains(fc.DeaeratorName) Then
                    fc.DeaeratorName = ""
                End If
            Next

            For Each objEconomizer As IEconomizer In marrEconomizers
                ' Each economizer's own EconomizerName link is checked against the room's list of
                ' economizers.
                If IsNullOrEmptyString(objEconomizer.EconomizerName) Then
                    ' Do Nothing
                ElseIf Not marrEconomizers.Contains(objEconomizer.EconomizerName) Then
                    objEconomizer.EconomizerName = ""
                End If
            Next

        End Sub

        ' Boiler Fuel Energy - From Gas or Fuel Oil
        Public Function BoilerFuelEnergy(ByVal IsProposed As Boolean) As HeatLoad
            ' Running total in kW of every boiler's fuel energy for the chosen case.
            Dim totalEnergy As Decimal = 0 'KWatt
            Dim decEnergy As Decimal 'KWatt
            For Each objBoiler As IBoiler In marrBoilers
                decEnergy = BoilerFuelEnergy(objBoiler, IsProposed).Value(HeatLoad.Unit.KiloWatt)
                ' A single invalid boiler result abandons the whole sum rather than skipping that
                ' boiler.
                If UtilModule.IsValidNumber(decEnergy) = False Then
                    ' A HeatLoad built from -1 tells callers the total failed; they do not get a
                    ' partial sum.
                    Return New HeatLoad(-1)
                Else
                    totalEnergy += decEnergy
                End If
            Next
            ' With no boilers the total is zero kW.
            Return New HeatLoad(totalEnergy, HeatLoad.Unit.KiloWatt)
        End Function

        ''' <summary>
        ''' Returns zero kW for a missing or invalid boiler, an unusable feedwater temperature or
        ''' zero efficiency, so callers see all these cases only as a zero load.
        ''' </summary>
        Public Function BoilerFuelEnergy(ByVal Boiler As IBoiler, ByVal IsProposed As Boolean, Optional ByVal FeedwaterFlow As MassFlow = Nothing) As HeatLoad ' "Gas Flow * calorific value"

            If Boiler Is Nothing Then
                Return New HeatLoad(0.0, HeatLoad.Unit.KiloWatt)
            ElseIf Boiler.IsValid = False Then
                Return New HeatLoad(0.0, HeatLoad.Unit.KiloWatt)
            End If

            ' Summary:
            '    Find the basic boiler inputs (T17, T15)
            ' 
            ' Dependencies:
            '    Feedwater flow rate from the previous module (deaerator, steam to feedwater heat exchanger etc.)
            '    Boiler feedwater temperature (either water heater target temperature or deaerator temperature) -(T17)
            '    Combustion efficiency module is used to determine the heat loss of the boiler
            '
            ' The calculation process breaks down flow from layers
            '    Feedwater heating [Feedwater temperature to saturated liquid]
            '    Latent Heat conversion [Saturation Point to Saturated Vapour]
            '    Super Heat [Saturated Vapour to Superheated Steam]

            Dim decSteamTemperature As Decimal ' Temperature (C) - T17 Feedwater Temperature

            Dim decFuelEnergy As Decimal ' KiloWatt 
            Dim decSteamFlow As Decimal
            decFuelEnergy = 0
            decSteamFlow = 0

            ' With a water heater, the feedwater temperature is the heater's target; otherwise it
            ' comes from the deaerator lookup.
            If Boiler.HasWaterHeater = True Then
                decSteamTemperature = Boiler.WaterHeaterTargetTemperature.Value(Temperature.Unit.Celsius)
            Else
                decSteamTemperature = BoilerFeedWaterTemperatureFromDeaeratorIfPresent(Boiler).Value(Temperature.Unit.Celsius)
            End If

            ' An invalid number and a lookup result of -1 both give zero fuel energy.
            If UtilModule.IsValidNumber(decSteamTemperature) = False OrElse decSteamTemperature = -1 Then
                Return New HeatLoad(0.0, HeatLoad.Unit.KiloWatt)
            End If
            ' A feedwater temperature of exactly zero is replaced by 106 °C before the enthalpy
            ' lookups.
            If decSteamTemperature = 0 Then
                decSteamTemperature = 106
            End If

            Dim objFuelEfficiency As FuelEfficiencyResults
            ' Saturation temperature at the boiler's conditions; it bounds both the
            ' feedwater-heating term and the evaporation term below.
            Dim objSaturationTemp As Temperature = Boiler.SaturationSteamTemperature

            ' Retreive the efficiency of the boiler
            objFuelEfficiency = BoilerEfficiencyResults(Boiler, IsProposed)

            ' Without a given feedwater flow, the boiler's own adjusted feedwater flow and
            ' produced steam are used. With one, steam flow comes from the blowdown rate: 2 kg/s
            ' at a 5 % rate gives 2 × 0.95 = 1.9 kg/s.
            If FeedwaterFlow Is Nothing Then
                ' Steam Flow was adjusted for the impurity percentage leaving the boiler through the blowdown flow right after the BoilerAdjustedFeedWaterFlow has been calculated
                FeedwaterFlow = Boiler.BoilerAdjustedFeedWaterFlow

                decSteamFlow = Boiler.SteamProduced.Value(SteamProduction.Unit.KiloPerSecond)
            Else
                ' Steam flow is the given feedwater flow less the blowdown rate
                decSteamFlow = FeedwaterFlow.Value(MassFlow.Unit.KiloPerSecond) * (1 - (Boiler.BlowdownRate / 100))
            End If

            ' Guards the division by the efficiency in both formulas below.
            If objFuelEfficiency.FuelToSteamEfficiency = 0 Then
                Return New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            End If

            ' Fuel energy is the feedwater heated to saturated liquid over the whole feedwater
            ' flow, plus evaporation over the steam flow only, divided by the efficiency as a
            ' fraction. For example, 600 kW of heating and 1,900 kW of evaporation at 80 % give
            ' 2,500 / 0.8 = 3,125 kW.
            If Boiler.Superheat.Value(Temperature.Unit.Celsius) = 0 Then
                decFuelEnergy = (FeedwaterFlow.Value(MassFlow.Unit.KiloPerSecond) * (SteamProp.EnthalpyLiquidSaturated(Boiler.SaturationSteamTemperature.Value(Temperature.Unit.Celsius)) - SteamProp.EnthalpyLiquidSaturated(decSteamTemperature)) _
                        + decSteamFlow * (SteamProp.EnthalpyGasSaturated(objSaturationTemp.Value(Temperature.Unit.Celsius)) - SteamProp.EnthalpyLiquidSaturated(objSaturationTemp.Value(Temperature.Unit.Celsius)) _
                      )) / (objFuelEfficiency.FuelToSteamEfficiency / 100)

            Else
                ' With superheat, a third term adds the rise from saturated vapour to the steam's
                ' enthalpy at its temperature and its operating pressure in bar. Like evaporation,
                ' it is counted over the steam flow only.
                decFuelEnergy = (FeedwaterFlow.Value(MassFlow.Unit.KiloPerSecond) * (SteamProp.EnthalpyLiquidSaturated(Boiler.SaturationSteamTemperature.Value(Temperature.Unit.Celsius)) - SteamProp.EnthalpyLiquidSaturated(decSteamTemperature)) _
                        + decSteamFlow * (SteamProp.EnthalpyGasSaturated(objSaturationTemp.Value(Temperature.Unit.Celsius)) - SteamProp.EnthalpyLiquidSaturated(objSaturationTemp.Value(Temperature.Unit.Celsius))) _
                          + decSteamFlow * (SteamProp.Enthalpy(Boiler.SteamTemperature.Value(Temperature.Unit.Celsius), Boiler.OperatingPressure.Value(Pressure.Unit.bar), SteamProp.VolumeGasSaturatedSurCritic(Boiler.SteamTemperature.Value(Temperature.Unit.Celsius))) - SteamProp.EnthalpyGasSaturated(objSaturationTemp.Value(Temperature.Unit.Celsius))) _
                      ) / (objFuelEfficiency.FuelToSteamEfficiency / 100)
            End If

            Return New HeatLoad(decFuelEnergy, HeatLoad.Unit.KiloWatt)
        End Function
#Region "Fuel properties"
        ' Reports the model basis, not the direct input unit
        Public Function BoilerFuelFlow(ByVal Boiler As IBoiler, ByVal FeedwaterFlow As MassFlow, ByVal IsProposed As Boolean) As MassFlow
            ' Fuel mass flow is the fuel energy in kW divided by the HHV in kJ/kg, which gives
            ' kg/s: 3,125 kW over 50,000 kJ/kg is 0.0625 kg/s. A zero energy gives zero flow
            ' rather than -1.
            Dim objFuelEnergy As HeatLoad = BoilerFuelEnergy(Boiler, IsProposed, FeedwaterFlow)
            Dim decFuelFlow As Decimal = -1
            If UnitUtil.IsValidNumber(objFuelEnergy) And UtilModule.IsValidDenominator(Boiler.Combustion.Efficiency.HHV.Value(LatentHeat.Unit.KiloJouleKilo)) Then
                decFuelFlow = objFuelEnergy.Value(HeatLoad.Unit.KiloWatt) / Boiler.Combustion.Efficiency.HHV.Value(LatentHeat.Unit.KiloJouleKilo) ' Kg/s
            End If
            ' -1 kg/s marks an unusable energy or HHV; callers that multiply it, such as the
            ' flue-gas method, get a negative result.
            Return New MassFlow(decFuelFlow, MassFlow.Unit.KiloPerSecond)
        End Function

        Public Function BoilerFuelFlow(ByVal Boiler As IBoiler, ByVal IsProposed As Boolean) As MassFlow
            ' Same as the overload above, except that BoilerFuelEnergy takes the boiler's own
            ' adjusted feedwater flow.
            Dim objFuelEnergy As HeatLoad = BoilerFuelEnergy(Boiler, IsProposed)
            Dim decFuelFlow As Decimal = -1
            If UnitUtil.IsValidNumber(objFuelEnergy) And UtilModule.IsValidDenominator(Boiler.Combustion.Efficiency.HHV.Value(LatentHeat.Unit.KiloJouleKilo)) Then
                decFuelFlow = objFuelEnergy.Value(HeatLoad.Unit.KiloWatt) / Boiler.Combustion.Efficiency.HHV.Value(LatentHeat.Unit.KiloJouleKilo)
            End If
            Return New MassFlow(decFuelFlow, MassFlow.Unit.KiloPerSecond)
        End Function

        Public Function BoilerFuelVolumeFlow(ByVal Boiler As IBoiler, ByVal IsProposed As Boolean) As AbstractVolumeFlow
            ' Unlike the fuel-energy methods, a missing boiler here throws instead of giving zero.
            If Boiler Is Nothing Then
                Throw New ArgumentNullException("Boiler", "Boiler parameter is null in function call BoilerVolumeFlow")
            End If

            If UnitUtil.IsValidNumber(Boiler.Fuel.Density) AndAlso Boiler.Fuel.Density.Value > 0 Then
                ' Converts the fuel mass flow to a liquid volume flow through the fuel density.
                Return New VolumeFlowLiquid(BoilerFuelFlow(Boiler, IsProposed), Boiler.Fuel.Density)
            End If
            ' A missing or non-positive density gives -1 with a zero density rather than dividing
            ' by it.
            Return New VolumeFlowLiquid(-1, New Density(0.0, Density.Unit.GramsPerCubicCentimeter))
        End Function
#End Region

        Public Function BoilerRawFlueGasProperties(ByVal Boiler As IBoiler, ByVal IsProposed As Boolean) As FlueGasProperties
            Dim objDegreeDay As New FlueGasProperties
            Dim decGasFlow As Decimal = 0
            ' Dry flue gas mass flow is the combustion's dry-gas ratio times the fuel mass flow:
            ' 17 × 0.0625 kg/s = 1.0625 kg/s.
            decGasFlow = Boiler.Combustion.Fluegas.RatioDryflueGasFlow * BoilerFuelFlow(Boiler, IsProposed).Value(MassFlow.Unit.KiloPerSecond) ' Kg/s

            ' With no gas flow, or a negative one from an invalid fuel flow, humidity, temperature
            ' and flow are all reported as zero instead of the combustion values.
            If decGasFlow <= 0 Then
                objDegreeDay.Humidity = 0
                objDegreeDay.GasTemperature = New Temperature(0, Temperature.Unit.Celsius)
                objDegreeDay.DryGasFlow = New MassFlow(0, MassFlow.Unit.KiloPerSecond)
            Else
                ' Humidity and final flue gas temperature come straight from the combustion
                ' results; only the flow depends on this room's fuel use.
                objDegreeDay.Humidity = Boiler.Combustion.Fluegas.FlueGasAbsoluteHumidity ' kg moisture / kg dry gas
                objDegreeDay.GasTemperature = New Temperature(Boiler.Combustion.FlueGasFinalTemperature)
                objDegreeDay.DryGasFlow = New MassFlow(decGasFlow, MassFlow.Unit.KiloPerSecond)
            End If

            Return objDegreeDay
        End Function

#Region "Equals"

        Public Overloads Function Equals(other As Boilerroom) As Boolean Implements IEquatable(Of Boilerroom).Equals
            ' Counts are compared first, so lists of different sizes fail before the item-by-item
            ' BaseEquipmentList comparison. Water heaters are not compared.
            If Not marrBlowdowns.Count.Equals(other.Blowdowns.Count) Then
                Return False
            ElseIf Not marrBoilers.Count.Equals(other.Boilers.Count) Then
                Return False
            ElseIf Not marrDeaerators.Count.Equals(other.Deaerators.Count) Then
                Return False
            ElseIf Not marrEconomizers.Count.Equals(other.Economizers.Count) Then
                Return False
            ElseIf Not marrFlashCondensers.Count.Equals(other.FlashCondensers.Count) Then
                Return False
            ElseIf Not DirectCast(marrBlowdowns, BaseEquipmentList).Equals(other.Blowdowns) Then
                Return False
            ElseIf Not DirectCast(marrBoilers, BaseEquipmentList).Equals(other.Boilers) Then
                Return False
            ElseIf Not DirectCast(marrDeaerators, BaseEquipmentList).Equals(other.Deaerators) Then
                Return False
            ElseIf Not DirectCast(marrEconomizers, BaseEquipmentList).Equals(other.Economizers) Then
                Return False
            ElseIf Not DirectCast(marrFlashCondensers, BaseEquipmentList).Equals(other.FlashCondensers) Then
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' XORs the base hash with each non-null equipment list's hash and with the tunnel's heat
        ''' recovery hash. Water heaters are left out.
        ''' </summary>
        Public Overloads Function GetHashCode(Optional ByVal ConsoleOutput As Boolean = False) As Integer
            Dim result As Integer
            result = MyBase.GetHashCode

            If Not marrBlowdowns Is Nothing Then result = result Xor marrBlowdowns.GetHashCode
            If Not marrBoilers Is Nothing Then result = result Xor marrBoilers.GetHashCode
            If Not marrDeaerators Is Nothing Then result = result Xor marrDeaerators.GetHashCode
            If Not marrEconomizers Is Nothing Then result = result Xor marrEconomizers.GetHashCode
            ' IsModelProposed(Me) picks the model case whose heat recovery hash is mixed in, so a
            ' change in that case's heat recovery model changes this room's hash.
            result = result Xor mobjController.HeatRecoveryTunnel.GetHeatRecoveryModelHashCode(mobjController.IsModelProposed(Me))
            If Not marrFlashCondensers Is Nothing Then result = result Xor marrFlashCondensers.GetHashCode

            Return result
        End Function

#End Region

        ''' <summary>
        ''' Any type without a list here gets a new empty list rather than Nothing, so callers can
        ''' iterate the result directly.
        ''' </summary>
        Public Overrides Function GetEquipmentNames(ByVal EquipmentType As BaseEquipmentType) As List(Of String)
            Select Case EquipmentType
                Case BaseEquipmentType.BOILER
                    Return marrBoilers.NameList
                Case BaseEquipmentType.BLOWDOWN
                    Return marrBlowdowns.NameList
                Case BaseEquipmentType.DEAERATOR
                    Return marrDeaerators.NameList
                Case BaseEquipmentType.ECONOMIZER
                    Return marrEconomizers.NameList
                Case BaseEquipmentType.FLASHCONDENSER
                    Return marrFlashCondensers.NameList
                Case BaseEquipmentType.WATERHEATER
                    Return marrWaterHeaters.NameList
                Case Else
                    Return New List(Of String)
            End Select
        End Function

        ''' <summary>
        ''' The room's list of one kind of equipment (its Count, IndexOf / Contains by name, items);
        ''' an empty list for a kind the room does not hold (feedwater), as GetEquipmentNames gives.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal EquipmentType As BaseEquipmentType) As Object
            Get
                ' The result is typed Object, so callers cast it to the list type that matches
                ' EquipmentType; the fallback is a List(Of String), not an equipment list.
                Select Case EquipmentType
                    Case BaseEquipmentType.BOILER
                        Return marrBoilers
                    Case BaseEquipmentType.BLOWDOWN
                        Return marrBlowdowns
                    Case BaseEquipmentType.DEAERATOR
                        Return marrDeaerators
                    Case BaseEquipmentType.ECONOMIZER
                        Return marrEconomizers
                    Case BaseEquipmentType.FLASHCONDENSER
                        Return marrFlashCondensers
                    Case BaseEquipmentType.WATERHEATER
                        Return marrWaterHeaters
                    Case Else
                        Return New List(Of String)
                End Select
            End Get
        End Property

    End Class

End Namespace
