' Works out an economizer's actual flue gas and heat recovery results, and answers the heat
' recovery tunnel's questions about furnace streams for either the base model or the proposed
' model. A stream name is an equipment name plus a localized suffix for other air, combustion air
' or load. ExtractEquipmentNameFromStreamName strips that suffix, and each interface method then
' looks the equipment up in mobjModelBase or mobjModelProposed depending on IsProposed. Substance
' and flow answers come from the direct furnace's own properties or from a FurnaceMassBalance.
' That mass balance is kept in a shared cache keyed by furnace and model side. Before
' GetStreamFlowRate reads any flow, it first updates the furnace's power rating percentages.
Imports System.Resources

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.ThermalEquipment
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.Services
Imports GalviNor.Integration.Framework.TankLeg

Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Substance

Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery.Tunnel

Imports GalviNor.Units

Imports GalviNor.Integration.Framework.ThermalEquipment.Economizer


Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Integration.LanguageResources

Imports GalviNor.Units.UnitUtil

Imports GalviNor.Combustion
Imports GalviNor.Units.Temperature
Imports GalviNor.Units.MassFlow
Imports GalviNor.Units.HeatLoad
Imports GalviNor.Units.Power
Imports GalviNor.Units.LiquidVolumeFlow
Imports GalviNor.Units.GasVolumeFlow

Imports GalviNor.Physics.Refrigerants.ACoolantFluid
Imports GalviNor.Physics.Refrigerants.Refrigerants
Imports GalviNor.AirSteam
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.ThermalEquipment.Refrigeration

Imports GalviNor.CustomControls

Imports GalviNor.Util.Collections
Imports GalviNor.Integration.Framework.Chemical_Material.Chemical_Materials

Imports System.Windows.Forms.DataVisualization.Charting

Imports GalviNor.Integration.Framework.ThermalEquipment.Conveyor.Configuration
Imports GalviNor.Integration.Framework.IntegrationProject
Imports GalviNor.Integration.Framework.HeatExchange.Combustion

Imports System.Windows

Imports GalviNor.Integration.Framework.ThermalEquipment.ElectricityProducer
Imports GalviNor.Integration.Framework.Calculation.Conveyor
Imports GalviNor.Integration.Framework.ThermalEquipment.CascadeHeater
Imports GalviNor.Integration.Framework.ThermalEquipment.IntercoolerOption

Namespace ThermalEquipment

    Partial Public Class ThermalEquipmentController
        Inherits AComplexUtilityController
        Implements IHRToFurnaceTunnel

#Region "Resource String Constants"

#End Region


#Region "Calculation functions"

        ''' <summary>
        ''' Builds the result for one economizer in the base model (IsProposed False) or the
        ''' proposed model (True). Flue gas values come from CondensingEconomizerIndirectContact,
        ''' and recovered energy and stream data come from the heat recovery stream named by the
        ''' economizer. Decimal.MaxValue is this method's marker for unavailable stream values, as
        ''' the fallback branches show.
        ''' </summary>
        Public Function EconomizerCalculateActualResults(ByVal Economizer As FurnaceEconomizer, ByVal Stream As HeatRecoveryStream, ByVal FurnaceOrOtherEconomizerChecked As Boolean, ByVal IsProposed As Boolean) As structEconomizerActualResults
            Dim Results As FluegasPropertiesList = New FluegasPropertiesList
            ' Any field this method does not assign keeps the value it receives from Reset.
            Dim EconomizerActualResults As structEconomizerActualResults = structEconomizerActualResults.Reset
            ' Used only to read the economizer exchanger's cold side final temperature.
            Dim Exchanger As AHRExchanger = Nothing

            If Not IsProposed Then
                ' When there is no economizer or the option is unchecked, nothing is calculated
                ' and only the stream fields are set to the marker.
                If Economizer IsNot Nothing And FurnaceOrOtherEconomizerChecked Then
                    ' Entry 0 of the returned list holds the inlet flue gas conditions and entry 1
                    ' the outlet conditions. The second argument is False here and True in the
                    ' proposed branch.
                    Results = Me.CondensingEconomizerIndirectContact(Economizer, False, False)
                    If Results.ContainsKey(0) Then
                        ' Flow1 is scaled by (1 + Humidity) to give the total flue gas flow. For
                        ' example, 100 kg/min with a Humidity of 0.05 gives 105 kg/min.
                        EconomizerActualResults.TotalFlueGasFlow = New MassFlow(Results(0).Flow1.Value(MassFlow.Unit.KiloPerMinute) * (1 + Results(0).Humidity), MassFlow.Unit.KiloPerMinute)
                        EconomizerActualResults.DewPoint = New Temperature(Results(0).CalculateDewPoint)
                        EconomizerActualResults.EnergyAboveDewpoint = New HeatLoad(Results(0).CalculateEnergyAbovedewPoint)
                        EconomizerActualResults.InletFlueGasTemperature = New Temperature(Results(0).Temperature)
                        EconomizerActualResults.OutletTemperature = New Temperature(Results(1).Temperature)
                        EconomizerActualResults.TotalEnergy = New HeatLoad(Results(0).CalculateEnergyAt20Celsius)
                    End If
                    ' The Stream argument is replaced by a lookup using the economizer's stream
                    ' name, so the value passed in by the caller is not used.
                    Stream = Me._MainController.GetHeatRecoveryStream(Economizer.StreamName, IsProposed)
                    If Stream Is Nothing Then
                        ' Clearing the name changes the economizer itself. After this, the name
                        ' check further down fails, so the stream fields get the marker values.
                        Economizer.StreamName = ""
                    End If
                    If Stream IsNot Nothing Then
                        ' In the base branch, the recovered energy is read only from a valid
                        ' stream that has at least one exchanger. Otherwise TotalEnergyRecovered
                        ' keeps its Reset value.
                        If Not Stream Is Nothing AndAlso Stream.IsValid Then
                            If Stream.Exchangers.Count > 0 Then
                                EconomizerActualResults.TotalEnergyRecovered = Stream.GetExchangerEnergy(Economizer.Name)
                            End If
                        End If
                        ' The above and below dew point split is skipped when the recovered energy
                        ' equals the Decimal.MaxValue marker.
                        If Not EconomizerActualResults.TotalEnergyRecovered.Equals(Decimal.MaxValue) Then
                            ' Recovered heat counts as above dew point first, and any excess
                            ' counts as below it. With 50 kW available above dew point: recovering
                            ' 40 kW gives 40 above and 0 below, while recovering 80 kW gives 50
                            ' above and 30 below.
                            If EconomizerActualResults.EnergyAboveDewpoint > EconomizerActualResults.TotalEnergyRecovered Then
                                EconomizerActualResults.HeatRecoveredAboveDewpoint = EconomizerActualResults.TotalEnergyRecovered
                                EconomizerActualResults.HeatRecoveredBelowDewPoint = New HeatLoad(Decimal.Zero, HeatLoad.Unit.KiloWatt)
                            Else
                                EconomizerActualResults.HeatRecoveredAboveDewpoint = EconomizerActualResults.EnergyAboveDewpoint
                                EconomizerActualResults.HeatRecoveredBelowDewPoint = EconomizerActualResults.TotalEnergyRecovered.Substract(EconomizerActualResults.EnergyAboveDewpoint)
                            End If
                        End If
                        ' The remaining heat is clamped at zero in kW. A total of 200 kW with 80
                        ' kW recovered leaves 120 kW, but 250 kW recovered leaves 0 instead of
                        ' -50.
                        EconomizerActualResults.RemainingHeat = New HeatLoad(Math.Max(EconomizerActualResults.TotalEnergy.Substract(EconomizerActualResults.TotalEnergyRecovered).Value(HeatLoad.Unit.KiloWatt), Decimal.Zero), HeatLoad.Unit.KiloWatt)
                    End If
                    ' Stream details are filled in only when the economizer still has a stream
                    ' name and the lookup found the stream.
                    If (Not IsNullOrEmptyString(Economizer.StreamName)) And (Stream IsNot Nothing) Then
                        EconomizerActualResults.StreamName = Economizer.StreamName
                        ' Outlet and inlet temperatures are read only when the flow rate is a
                        ' valid number. With an invalid flow, only the flow is copied and the
                        ' temperatures keep their Reset values.
                        If UnitUtil.IsValidNumber(Stream.FlowRate) Then
                            EconomizerActualResults.StreamFlow = New MassFlow(Stream.FlowRate)
                            ' The outlet temperature is taken from this economizer's exchanger on
                            ' the stream. It is set only when the stream contains an exchanger
                            ' with the economizer's name.
                            If Stream.Exchangers.Contains(Economizer.Name) Then
                                Exchanger = Stream.Exchangers.Find(Economizer.Name).Value
                                EconomizerActualResults.StreamTemperatureOut = CType(Exchanger.ColdSide.FinalTemperature.Clone, Temperature)
                            End If
                            EconomizerActualResults.StreamTemperatureIn = Stream.GetExchangerTin(Economizer.Name)
                        Else
                            EconomizerActualResults.StreamFlow = New MassFlow(Stream.FlowRate)
                        End If
                    Else
                        ' The stream name field receives the Decimal.MaxValue marker formatted as
                        ' text to one decimal place, matching the numeric marker fields below.
                        EconomizerActualResults.StreamName = GalviNor.Util.UtilModule.FormatNumber(Decimal.MaxValue, 1)
                        EconomizerActualResults.StreamFlow = New MassFlow(Decimal.MaxValue)
                        EconomizerActualResults.StreamTemperatureIn = New Temperature(Decimal.MaxValue)
                        EconomizerActualResults.StreamTemperatureOut = New Temperature(Decimal.MaxValue)
                    End If
                Else
                    ' This branch runs when there is no economizer or the option is unchecked. The
                    ' flue gas and energy fields then keep their Reset values.
                    EconomizerActualResults.StreamName = GalviNor.Util.UtilModule.FormatNumber(Decimal.MaxValue, 1)
                    EconomizerActualResults.StreamFlow = New MassFlow(Decimal.MaxValue)
                    EconomizerActualResults.StreamTemperatureIn = New Temperature(Decimal.MaxValue)
                    EconomizerActualResults.StreamTemperatureOut = New Temperature(Decimal.MaxValue)
                End If
            Else
                ' Mirrors the base branch for the proposed model, with two differences. The
                ' recovered energy is read without the IsValid and exchanger count checks. The
                ' stream temperatures are read whether or not the flow rate is a valid number.
                If Economizer IsNot Nothing And FurnaceOrOtherEconomizerChecked Then
                    Results = Me.CondensingEconomizerIndirectContact(Economizer, True, False)
                    If Results.ContainsKey(0) Then
                        EconomizerActualResults.TotalFlueGasFlow = New MassFlow(Results(0).Flow1.Value(MassFlow.Unit.KiloPerMinute) * (1 + Results(0).Humidity), MassFlow.Unit.KiloPerMinute)
                        EconomizerActualResults.DewPoint = New Temperature(Results(0).CalculateDewPoint)
                        EconomizerActualResults.EnergyAboveDewpoint = New HeatLoad(Results(0).CalculateEnergyAbovedewPoint)
                        EconomizerActualResults.InletFlueGasTemperature = New Temperature(Results(0).Temperature)
                        EconomizerActualResults.OutletTemperature = New Temperature(Results(1).Temperature)
                        EconomizerActualResults.TotalEnergy = New HeatLoad(Results(0).CalculateEnergyAt20Celsius)
                    End If
                    ' Proposed streams are looked up by the same name, with IsProposed selecting
                    ' the proposed set.
                    Stream = Me._MainController.GetHeatRecoveryStream(Economizer.StreamName, IsProposed)
                    If Stream Is Nothing Then
                        Economizer.StreamName = ""
                    End If
                    If Stream IsNot Nothing Then
                        If Not Stream Is Nothing Then
                            EconomizerActualResults.TotalEnergyRecovered = Stream.GetExchangerEnergy(Economizer.Name)
                        End If
                        If Not EconomizerActualResults.TotalEnergyRecovered.Equals(Decimal.MaxValue) Then
                            If EconomizerActualResults.EnergyAboveDewpoint > EconomizerActualResults.TotalEnergyRecovered Then
                                EconomizerActualResults.HeatRecoveredAboveDewpoint = EconomizerActualResults.TotalEnergyRecovered
                                EconomizerActualResults.HeatRecoveredBelowDewPoint = New HeatLoad(Decimal.Zero, HeatLoad.Unit.KiloWatt)
                            Else
                                EconomizerActualResults.HeatRecoveredAboveDewpoint = EconomizerActualResults.EnergyAboveDewpoint
                                ' Worked the same way as the base branch: recovered energy beyond
                                ' the above dew point share is reported as below dew point heat.
                                EconomizerActualResults.HeatRecoveredBelowDewPoint = EconomizerActualResults.TotalEnergyRecovered.Substract(EconomizerActualResults.EnergyAboveDewpoint)
                            End If
                        End If
                        EconomizerActualResults.RemainingHeat = New HeatLoad(Math.Max(EconomizerActualResults.TotalEnergy.Substract(EconomizerActualResults.TotalEnergyRecovered).Value(HeatLoad.Unit.KiloWatt), Decimal.Zero), HeatLoad.Unit.KiloWatt)
                    End If
                    If Not IsNullOrEmptyString(Economizer.StreamName) And Stream IsNot Nothing Then
                        EconomizerActualResults.StreamName = Economizer.StreamName
                        ' Both branches store the stream flow rate as it is, so a flow that is not
                        ' a valid number still reaches the result.
                        If UnitUtil.IsValidNumber(Stream.FlowRate) Then
                            EconomizerActualResults.StreamFlow = New MassFlow(Stream.FlowRate)
                        Else
                            EconomizerActualResults.StreamFlow = New MassFlow(Stream.FlowRate)
                        End If
                        ' The outlet temperature is set only when the stream holds an exchanger
                        ' named after the economizer. The inlet temperature on the next step is
                        ' requested in every case.
                        If Stream.Exchangers.Contains(Economizer.Name) Then
                            Exchanger = Stream.Exchangers.Find(Economizer.Name).Value
                            EconomizerActualResults.StreamTemperatureOut = CType(Exchanger.ColdSide.FinalTemperature.Clone, Temperature)
                        End If
                        EconomizerActualResults.StreamTemperatureIn = Stream.GetExchangerTin(Economizer.Name)
                    Else
                        EconomizerActualResults.StreamName = GalviNor.Util.UtilModule.FormatNumber(Decimal.MaxValue, 1)
                        EconomizerActualResults.StreamFlow = New MassFlow(Decimal.MaxValue)
                        EconomizerActualResults.StreamTemperatureIn = New Temperature(Decimal.MaxValue)
                        EconomizerActualResults.StreamTemperatureOut = New Temperature(Decimal.MaxValue)
                    End If
                Else
                    ' This branch runs when there is no proposed economizer or the option is
                    ' unchecked, and it leaves only the marker values in the stream fields.
                    EconomizerActualResults.StreamName = GalviNor.Util.UtilModule.FormatNumber(Decimal.MaxValue, 1)
                    EconomizerActualResults.StreamFlow = New MassFlow(Decimal.MaxValue)
                    EconomizerActualResults.StreamTemperatureIn = New Temperature(Decimal.MaxValue)
                    EconomizerActualResults.StreamTemperatureOut = New Temperature(Decimal.MaxValue)
                End If
            End If
            Return EconomizerActualResults
        End Function

#End Region

#Region "HR To Furnace Stream"
#Region "Interface functions"

        ''' <summary>
        ''' Decides whether a furnace stream may be copied into the proposed model. The equipment is
        ''' checked in the proposed model, which is the destination.
        ''' </summary>
        Private Function CanCopyStreamFromBaseToProposed(ByVal StreamName As String) As Boolean Implements IHRToFurnaceTunnel.CanCopyStreamFromBaseToProposed
            Dim EquipmentName As String = ExtractEquipmentNameFromStreamName(StreamName)
            ' A name without a recognised stream suffix gives an empty equipment name, so the
            ' stream is refused.
            If IsNullOrEmptyString(EquipmentName) Then
                Return False
            End If
            Dim StreamType As String = ""
            ' The stream type is " -" plus the text after the last hyphen. For example, "Oven A
            ' -Load" splits into "Oven A " and "Load", giving " -Load". The Case labels below can
            ' only match when the resource strings have this form.
            Dim Tokens() As String = StreamName.Split("-".ToCharArray)
            If Tokens.Length > 1 Then StreamType = " -" & Tokens(Tokens.Length - 1)

            Dim Equipment As IEquipment = mobjModelProposed.GetEquipment(EquipmentName)
            Dim Furnace As ThermalEquipment.Direct_Furnace.IDirectFurnace = Nothing
            ' If the destination model has no equipment with that name, the stream cannot be
            ' copied.
            If Equipment Is Nothing Then Return False
            If TypeOf (Equipment) Is ThermalEquipment.Direct_Furnace.IDirectFurnace Then Furnace = CType(Equipment, ThermalEquipment.Direct_Furnace.IDirectFurnace)
            ' Equipment that is not a direct furnace, and any stream type not listed below, can
            ' always be copied.
            If Furnace IsNot Nothing Then
                Select Case StreamType
                    Case ResourcesUtil.GetString(STR_STREAM_OTHER_AIR)
                        ' An other air stream is refused when the destination furnace injects no
                        ' air. A combustion air stream is refused when it burns no fossil fuel.
                        If Not Furnace.IsInjectingAir Then Return False

                    Case ResourcesUtil.GetString(STR_STREAM_COMBUSTION_AIR)
                        If Not Furnace.IsUsingFossilFuels Then Return False

                End Select
            End If
            Return True
        End Function

        ''' <summary>
        ''' Turns a stream name back into its equipment name. The suffixes are tested in the order
        ''' other air, combustion air, load, and the first match wins. Replace removes every
        ''' occurrence of the matched text, including any found inside the equipment name itself.
        ''' </summary>
        Private Shared Function ExtractEquipmentNameFromStreamName(ByVal StreamNames As String) As String
            Dim EquipmentName As String = ""
            If StreamNames.EndsWith(ResourcesUtil.GetString(STR_STREAM_OTHER_AIR)) Then
                Return StreamNames.Replace(ResourcesUtil.GetString(STR_STREAM_OTHER_AIR), "")
            ElseIf StreamNames.EndsWith(ResourcesUtil.GetString(STR_STREAM_COMBUSTION_AIR)) Then
                Return StreamNames.Replace(ResourcesUtil.GetString(STR_STREAM_COMBUSTION_AIR), "")
            ElseIf StreamNames.EndsWith(ResourcesUtil.GetString(STR_STREAM_LOAD)) Then
                Return StreamNames.Replace(ResourcesUtil.GetString(STR_STREAM_LOAD), "")
            Else
                ' An empty result means the name has no recognised suffix. The copy checks and
                ' OnHeatRecoveryStreamUpdated stop when they get it.
                Return EquipmentName
            End If
        End Function

        ''' <summary>
        ''' Same rules as CanCopyStreamFromBaseToProposed, but the equipment is checked in the base
        ''' model, which is the destination here.
        ''' </summary>
        Private Function CanCopyStreamFromProposedToBase(ByVal StreamName As String) As Boolean Implements IHRToFurnaceTunnel.CanCopyStreamFromProposedToBase
            Dim EquipmentName As String = ExtractEquipmentNameFromStreamName(StreamName)
            If IsNullOrEmptyString(EquipmentName) Then
                Return False
            End If
            Dim StreamType As String = ""
            Dim Tokens() As String = StreamName.Split("-".ToCharArray)
            If Tokens.Length > 1 Then StreamType = " -" & Tokens(Tokens.Length - 1)

            Dim Equipment As IEquipment = mobjModelBase.GetEquipment(EquipmentName)
            Dim Furnace As ThermalEquipment.Direct_Furnace.IDirectFurnace = Nothing
            If Equipment Is Nothing Then Return False
            If TypeOf (Equipment) Is ThermalEquipment.Direct_Furnace.IDirectFurnace Then Furnace = CType(Equipment, ThermalEquipment.Direct_Furnace.IDirectFurnace)
            If Furnace IsNot Nothing Then
                Select Case StreamType
                    Case ResourcesUtil.GetString(STR_STREAM_OTHER_AIR)
                        If Not Furnace.IsInjectingAir Then Return False

                    Case ResourcesUtil.GetString(STR_STREAM_COMBUSTION_AIR)
                        If Not Furnace.IsUsingFossilFuels Then Return False

                End Select
            End If
            Return True
        End Function

        ''' <summary>
        ''' Classifies a stream as a process liquid or process solid only when it is a load stream
        ''' of a direct furnace whose material type is Liquid or Solid. Every other case returns
        ''' Other.
        ''' </summary>
        Private Function GetFurnaceLoadStreamType(ByVal Name As String, ByVal IsProposed As Boolean) As Stream.StreamType.enumStreamType Implements IHRToFurnaceTunnel.GetFurnaceLoadStreamType
            Dim EquipmentName As String = ExtractEquipmentNameFromStreamName(Name)
            Dim Equipment As IEquipment = Nothing
            Dim Furnace As ThermalEquipment.Direct_Furnace.IDirectFurnace = Nothing
            If IsProposed Then
                Equipment = mobjModelProposed.GetEquipment(EquipmentName)
            Else
                Equipment = mobjModelBase.GetEquipment(EquipmentName)
            End If
            ' The equipment name may be empty here because it is not checked first. Whatever
            ' GetEquipment returns for an empty name, a missing equipment gives Other.
            If Equipment Is Nothing Then Return StreamType.enumStreamType.Other
            If TypeOf (Equipment) Is ThermalEquipment.Direct_Furnace.IDirectFurnace Then
                Furnace = CType(Equipment, ThermalEquipment.Direct_Furnace.IDirectFurnace)
                If Name.EndsWith(ResourcesUtil.GetString(STR_STREAM_LOAD)) Then
                    Select Case Furnace.MaterialType
                        Case ThermalEquipment.Direct_Furnace.enumFurnaceMaterialType.Liquid
                            Return StreamType.enumStreamType.ProcessLiquid
                        Case ThermalEquipment.Direct_Furnace.enumFurnaceMaterialType.Solid
                            Return StreamType.enumStreamType.ProcessSolid
                    End Select
                End If
            End If
            Return StreamType.enumStreamType.Other
        End Function

        ''' <summary>
        ''' Returns the substance that flows in a furnace stream on the chosen model side. When no
        ''' case applies, the result is an unnamed solid with a null specific heat.
        ''' </summary>
        Private Function GetStreamSubstance(ByVal Name As String, ByVal IsProposed As Boolean) As ASubstance Implements IHRToFurnaceTunnel.GetStreamSubstance
            Dim EquipmentName As String = ExtractEquipmentNameFromStreamName(Name)
            Dim Equipment As IEquipment = Nothing
            Dim Furnace As ThermalEquipment.Direct_Furnace.IDirectFurnace = Nothing
            ' This placeholder is returned when the furnace or stream type is not recognised.
            Dim Substance As ASubstance = New CustomSubstance("", SpecificHeat.Null, Stream.Substance.enumSubstanceState.Solid)

            If IsProposed Then
                Equipment = mobjModelProposed.GetEquipment(EquipmentName)
            Else
                Equipment = mobjModelBase.GetEquipment(EquipmentName)
            End If
            If Equipment Is Nothing Then
                'If equipment is not found it can be a combustion air stream after a burner transition. 
                If (Name.EndsWith(ResourcesUtil.GetString(STR_STREAM_COMBUSTION_AIR))) Then
                    ' The tunnel's combustion air stream is looked up by the extracted name and
                    ' model side. Its substance is used only when both the stream and its
                    ' substance exist.
                    Dim comb_AirStream As AStream = Me.HeatRecoveryTunnel.GetCombustionAirStream(EquipmentName, IsProposed)
                    If (comb_AirStream IsNot Nothing AndAlso comb_AirStream.Substance IsNot Nothing) Then
                        Return CType(comb_AirStream.Substance.Clone, ASubstance)
                    End If
                End If
                Return Substance
            End If
            If TypeOf (Equipment) Is ThermalEquipment.Direct_Furnace.IDirectFurnace Then
                Furnace = CType(Equipment, ThermalEquipment.Direct_Furnace.IDirectFurnace)

                If Name.EndsWith(ResourcesUtil.GetString(STR_STREAM_LOAD)) Then
                    Select Case Furnace.MaterialType
                        Case ThermalEquipment.Direct_Furnace.enumFurnaceMaterialType.Liquid
                            ' A load stream takes the furnace material's description and a clone
                            ' of its inlet specific heat. Its state is liquid or solid according
                            ' to the material type. Any other material type leaves the placeholder
                            ' in place.
                            Substance = New CustomSubstance(Furnace.MaterialDescription, CType(Furnace.CpIn.Clone, SpecificHeat), Stream.Substance.enumSubstanceState.Liquid)
                        Case ThermalEquipment.Direct_Furnace.enumFurnaceMaterialType.Solid
                            Substance = New CustomSubstance(Furnace.MaterialDescription, CType(Furnace.CpIn.Clone, SpecificHeat), Stream.Substance.enumSubstanceState.Solid)
                    End Select
                ElseIf Name.EndsWith(ResourcesUtil.GetString(STR_STREAM_COMBUSTION_AIR)) Then
                    ' A combustion air stream starts from the inventory's air substance, and its
                    ' Cp is then replaced by the furnace's humid oxidizer specific heat.
                    Substance = CType(SubstancesInventory.GetInventory.GetGasSubstance(GasSubstance.enumGasSubstance.Air).Clone, ASubstance)
                    Dim massBalance As ThermalEquipment.Direct_Furnace.FurnaceMassBalance
                    ' The mass balance is taken from the shared cache for this furnace and side.
                    ' On a miss it is calculated and stored, so later calls, including
                    ' GetStreamFlowRate, reuse it.
                    If ThermalEquipment.Direct_Furnace.FurnaceMassBalance.IsInCache(CType(Furnace, ThermalEquipment.Direct_Furnace.DirectFurnace), IsProposed) Then
                        massBalance = ThermalEquipment.Direct_Furnace.FurnaceMassBalance.GetCachedValue(CType(Furnace, ThermalEquipment.Direct_Furnace.DirectFurnace), IsProposed)
                    Else
                        massBalance = New ThermalEquipment.Direct_Furnace.FurnaceMassBalance
                        massBalance.Calculate(Furnace)
                        ThermalEquipment.Direct_Furnace.FurnaceMassBalance.SetCachedValue(CType(Furnace, ThermalEquipment.Direct_Furnace.DirectFurnace), IsProposed, massBalance)
                    End If
                    ' Only the first humid oxidizer specific heat is used. If the list is empty,
                    ' the air substance is dropped and the placeholder is returned.
                    If massBalance.CpOxidizerHumid.Count > 0 Then
                        Substance.Cp = massBalance.CpOxidizerHumid(0)
                    Else
                        Substance = New CustomSubstance("", SpecificHeat.Null, Stream.Substance.enumSubstanceState.Solid)
                    End If

                ElseIf Name.EndsWith(ResourcesUtil.GetString(STR_STREAM_OTHER_AIR)) Then
                    Substance = CType(SubstancesInventory.GetInventory.GetGasSubstance(GasSubstance.enumGasSubstance.Air).Clone, ASubstance)
                    ' For other air, a new mass balance is calculated on each call and is not
                    ' placed in the cache.
                    Dim massBalance As New ThermalEquipment.Direct_Furnace.FurnaceMassBalance
                    massBalance.Calculate(Furnace)
                    Substance.Cp = CType(massBalance.CpOtherAir.Clone, SpecificHeat)
                End If
            End If
            Return Substance
        End Function

        ''' <summary>
        ''' Returns a furnace stream's mass flow for the chosen model side. Before doing so, it
        ''' recalculates the furnace's power rating percentages through the tunnel-backed
        ''' calculator. Unknown equipment, equipment that is not a furnace, and unmatched suffixes
        ''' all give MassFlow.Null.
        ''' </summary>
        Private Function GetStreamFlowRate(ByVal Name As String, ByVal IsProposed As Boolean) As MassFlow Implements IHRToFurnaceTunnel.GetStreamFlowRate
            Dim EquipmentName As String = ExtractEquipmentNameFromStreamName(Name)
            Dim Equipment As IEquipment = Nothing
            Dim Furnace As ThermalEquipment.Direct_Furnace.IDirectFurnace = Nothing
            If IsProposed Then
                Equipment = mobjModelProposed.GetEquipment(EquipmentName)
            Else
                Equipment = mobjModelBase.GetEquipment(EquipmentName)
            End If
            If Equipment Is Nothing Then Return MassFlow.Null
            If TypeOf (Equipment) Is ThermalEquipment.Direct_Furnace.IDirectFurnace Then
                Furnace = CType(Equipment, ThermalEquipment.Direct_Furnace.IDirectFurnace)
            Else
                Return MassFlow.Null
            End If

            Dim calculator As New ThermalEquipment.Direct_Furnace.FurnaceCombustionFlowrateCalculation(Me.HeatRecoveryTunnel)

            ' The actual furnace always comes from the base model, even when the request is for
            ' the proposed side.
            Dim actualFurnace As ThermalEquipment.Direct_Furnace.IDirectFurnace = CType(mobjModelBase.GetEquipment(EquipmentName), ThermalEquipment.Direct_Furnace.IDirectFurnace)
            Dim proposedFurnace As ThermalEquipment.Direct_Furnace.IDirectFurnace = Nothing

            ' An auto-rated proposed furnace is passed in directly. Otherwise, if the proposed
            ' model holds the same name, a new DirectFurnace is built from that proposed equipment
            ' and passed in. Base side requests therefore also reach the proposed rating
            ' calculation.
            If IsProposed And Furnace.AutoCalculatePowerRating Then
                proposedFurnace = Furnace
            ElseIf mobjModelProposed.Contains(EquipmentName) Then
                proposedFurnace = New ThermalEquipment.Direct_Furnace.DirectFurnace(CType(mobjModelProposed.GetEquipment(EquipmentName), ThermalEquipment.Direct_Furnace.IDirectFurnace))
            End If
            ' proposedFurnace stays Nothing when the proposed model has no equipment with this
            ' name.
            calculator.UpdatePowerRatingPercentage(actualFurnace, proposedFurnace)

            ' Only the trace depends on this: the first burner's rated percentage is logged, or
            ' the electrical percentage, or the other energy sources value.
            If Furnace.Burners.Count > 0 Then
                WriteTrace("Proposed furnace burner rated power : " & GalviNor.Util.UtilModule.FormatNumber(Furnace.Burners.Item(0).RatedPowerPercentage, 2) & "%")
            ElseIf Furnace.IsUsingElectricity Then
                WriteTrace("Proposed furnace electrical rated power : " & GalviNor.Util.UtilModule.FormatNumber(Furnace.ElectricRatedPowerPercentage, 2) & "%")
            ElseIf Furnace.IsUsingOtherEnergySources Then
                WriteTrace("Proposed furnace other energy source power : " & UnitUtil.FormatNumber(Furnace.OtherEnergySources, 2) & "%")
            End If
            ' For an auto-rated proposed furnace, the furnace is stored back at its own index in
            ' the proposed equipment list.
            If Furnace.AutoCalculatePowerRating And IsProposed Then
                Dim FurnacelIndex As Integer = Me.ModelProposed.Equipments.IndexOf(Equipment)
                mobjModelProposed.Equipments(FurnacelIndex) = CType(Furnace, BaseEquipment)
            End If

            ' Other air returns a clone of the furnace's air injection flow rate.
            If Name.EndsWith(ResourcesUtil.GetString(STR_STREAM_OTHER_AIR)) Then
                Return CType(Furnace.AirInjectionFlowrate.Clone, MassFlow)
            ElseIf Name.EndsWith(ResourcesUtil.GetString(STR_STREAM_COMBUSTION_AIR)) Then
                ' Combustion air has a flow only for furnaces using fossil fuel. Otherwise it
                ' returns MassFlow.Null.
                If Furnace.IsUsingFossilFuels Then
                    Dim massBalance As ThermalEquipment.Direct_Furnace.FurnaceMassBalance
                    ' Uses the same per-furnace, per-side cache as GetStreamSubstance, so
                    ' whichever method runs first does the calculation.
                    If ThermalEquipment.Direct_Furnace.FurnaceMassBalance.IsInCache(CType(Furnace, ThermalEquipment.Direct_Furnace.DirectFurnace), IsProposed) Then
                        massBalance = ThermalEquipment.Direct_Furnace.FurnaceMassBalance.GetCachedValue(CType(Furnace, ThermalEquipment.Direct_Furnace.DirectFurnace), IsProposed)
                    Else
                        massBalance = New ThermalEquipment.Direct_Furnace.FurnaceMassBalance
                        massBalance.Calculate(Furnace)
                        ThermalEquipment.Direct_Furnace.FurnaceMassBalance.SetCachedValue(CType(Furnace, ThermalEquipment.Direct_Furnace.DirectFurnace), IsProposed, massBalance)
                    End If

                    ' The tunnel's combustion air stream is read here only to trace its recovered
                    ' heat. It does not change the returned flow.
                    Dim lobjCombustionAirStream As FurnaceStreams.CombustionAirStream = Me.HeatRecoveryTunnel.GetCombustionAirStream(EquipmentName, IsProposed)
                    If lobjCombustionAirStream IsNot Nothing Then
                        If UnitUtil.IsValidNumber(lobjCombustionAirStream.HeatRecovered) Then
                            WriteTrace("Combustion air stream HeatRecovered : " & GalviNor.Util.UtilModule.FormatNumber(lobjCombustionAirStream.HeatRecovered.Value(HeatLoad.Unit.KiloWatt), 2) & " kW")
                        Else
                            WriteTrace("Combustion air stream HeatRecovered : " & "Null")
                        End If
                    End If
                    If massBalance.OxidizerHumidMassFlowRate.Count > 0 Then
                        ' The first humid oxidizer mass flow rate is read as kg/s. An empty list
                        ' gives MassFlow.Null.
                        Return New MassFlow(massBalance.OxidizerHumidMassFlowRate(0), MassFlow.Unit.KiloPerSecond)
                    Else
                        Return MassFlow.Null
                    End If
                Else
                    Return MassFlow.Null
                End If
            ElseIf Name.EndsWith(ResourcesUtil.GetString(STR_STREAM_LOAD)) Then
                ' Load streams return a clone of the furnace's inlet load flow.
                Return CType(Furnace.FlowLoadIn.Clone, MassFlow)
            End If
            Return MassFlow.Null
        End Function

#End Region

        ''' <summary>
        ''' After the base class has handled a stream update, refreshes the form of the furnace that
        ''' owns the stream on the same model side.
        ''' </summary>
        Public Overrides Sub OnHeatRecoveryStreamUpdated(ByVal Name As String, ByVal Stream As HeatRecoveryStream, ByVal IsProposed As Boolean)
            MyBase.OnHeatRecoveryStreamUpdated(Name, Stream, IsProposed)
            Dim EquipmentName As String = ExtractEquipmentNameFromStreamName(Name)
            ' Names without a recognised furnace stream suffix leave the form unchanged.
            If IsNullOrEmptyString(EquipmentName) Then Return
            Me.UpdateForm(EquipmentName, IsProposed)
        End Sub

#End Region

    End Class

End Namespace
