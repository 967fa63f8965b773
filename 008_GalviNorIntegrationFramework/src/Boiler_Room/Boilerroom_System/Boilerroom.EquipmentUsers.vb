' Answers which boilers, deaerators, water heaters and economizers are connected to a given
' feedwater tank, blowdown system, deaerator or economizer, by comparing the connection name each
' piece of equipment stores. The link-info functions return per-equipment selected and enabled
' flags for a feedwater tank, while the user functions return plain name lists. The flue gas
' function follows the same name links upstream. It gathers every boiler, water heater and
' upstream economizer that sends flue gas into an economizer, recursing through chained
' economizers, mixes their streams by dry gas mass flow, and passes the mix with the economizer's
' heat recovery stream to the condensing economizer calculation.
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer_System
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.CombustionAir_System
Imports GalviNor.Integration.Framework.Boiler_Room.WaterHeater_System
Imports GalviNor.Combustion
Imports AirSteam
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.Financial.FinancialModels
Imports GalviNor.Integration.Framework.SteamHeatLoadModel
Imports GalviNor.Integration.Framework.BoilerEfficiency
Imports GalviNor.Util
Imports GalviNor.Units


Namespace Boiler_Room.Boilerroom_System


    Partial Public Class Boilerroom
        Inherits BaseEquipmentRoom
#Region "Members"
#End Region

#Region "Relations between boilers and other equipment"
        ''' <summary>
        ''' Builds one entry per boiler, keyed by boiler name. A boiler that has a deaerator in
        ''' place and names one is neither selected nor enabled. A boiler without a deaerator and
        ''' with no feedwater tank is enabled but not selected. One already on this tank is both,
        ''' and one on another tank is neither. Names compare with String.Equals, which is ordinal
        ''' and case-sensitive.
        ''' </summary>
        Public Function GetBoilersLinkedToFeedwaterInfo(ByVal FeedwaterName As String) As Dictionary(Of String, BaseFramework.LinkedEquipmentInfo)
            Dim linkedBoilers As New Dictionary(Of String, LinkedEquipmentInfo)
            Dim boolSelection As Boolean = False
            Dim boolEnable As Boolean = False
            For Each boiler As IBoiler In Boilers
                If Not IsNullOrEmptyString(boiler.DeaeratorName) And boiler.HasDeaeratorInPlace Then
                    boolSelection = False
                    boolEnable = False
                ElseIf IsNullOrEmptyString(boiler.FeedWaterName) And Not boiler.HasDeaeratorInPlace Then
                    boolSelection = False
                    boolEnable = True
                ElseIf boiler.FeedWaterName.Equals(FeedwaterName) And Not boiler.HasDeaeratorInPlace Then
                    boolSelection = True
                    boolEnable = True
                ElseIf Not boiler.HasDeaeratorInPlace Then
                    boolSelection = False
                    boolEnable = False
                End If
                ' Dictionary.Add throws an ArgumentException if two boilers share a name.
                linkedBoilers.Add(boiler.Name, New BaseFramework.LinkedEquipmentInfo(boiler.Name, boolSelection, boolEnable))
            Next
            Return linkedBoilers
        End Function

        ''' <summary>
        ''' Applies the same flag rules as the boiler version, but with no deaerator test. For
        ''' example, a deaerator with an empty feedwater name is enabled and unselected, one naming
        ''' this tank is both, and one naming "Tank2" when asked about "Tank1" is neither.
        ''' </summary>
        Public Function GetDeaeratorsLinkedToFeedwaterInfo(ByVal FeedwaterName As String) As Dictionary(Of String, BaseFramework.LinkedEquipmentInfo)
            Dim linkedDeaerator As New Dictionary(Of String, LinkedEquipmentInfo)
            Dim boolSelection As Boolean = False
            Dim boolEnable As Boolean = False
            For Each deaerator As IDeaerator In Deaerators
                If IsNullOrEmptyString(deaerator.FeedWaterName) Then
                    boolSelection = False
                    boolEnable = True
                ElseIf deaerator.FeedWaterName.Equals(FeedwaterName) Then
                    boolSelection = True
                    boolEnable = True
                Else
                    boolSelection = False
                    boolEnable = False
                End If
                ' Duplicate deaerator names make Add throw.
                linkedDeaerator.Add(deaerator.Name, New BaseFramework.LinkedEquipmentInfo(deaerator.Name, boolSelection, boolEnable))
            Next
            Return linkedDeaerator
        End Function

        ''' <summary>
        ''' Follows each economizer's EconomizerName link to the end of the chain. If A names B and
        ''' B names nothing, passing "A" finds A, then B, and returns B. An economizer that names
        ''' nothing returns itself.
        ''' </summary>
        Public Function GetLastEconomizer(ByVal EconomizerName As String) As Economizer
            Dim currentEconomizer As IEconomizer = marrEconomizers.Find(EconomizerName)
            ' Returns Nothing if the starting economizer, or any economizer named along the chain,
            ' is not found.
            If currentEconomizer Is Nothing Then Return Nothing
            Dim currentName As String = currentEconomizer.EconomizerName
            Do Until (IsNullOrEmptyString(currentName))
                currentEconomizer = marrEconomizers.Find(currentName)
                If currentEconomizer Is Nothing Then Return Nothing
                currentName = currentEconomizer.EconomizerName
            Loop
            Return currentEconomizer
        End Function

        ''' <summary>
        ''' Returns the names of the Boilers using the input blowdown system.
        ''' </summary>
        ''' <param name="BlowdownName">The blowdown system name.</param>
        ''' <returns>Returns a list of boilers names using the input blowdown system.</returns>
        ''' <remarks></remarks>
        Public Function BlowdownUsers(ByVal BlowdownName As String) As List(Of String)
            Dim users As New List(Of String)
            ' With no boiler collection, the caller still gets an empty list rather than Nothing.
            If Not marrBoilers Is Nothing Then
                For Each boiler As IBoiler In marrBoilers
                    ' This is an ordinal, case-sensitive match against each boiler's blowdown
                    ' name.
                    If boiler.BlowdownName.Equals(BlowdownName) Then
                        users.Add(boiler.Name)
                    End If
                Next
            End If
            Return users
        End Function

        ''' <summary>
        ''' Returns the names of the Boilers using the input deaerator.
        ''' </summary>
        ''' <param name="DeaeratorName">The deaerator name.</param>
        ''' <returns>Returns a list of boiler names using the input deaerator.</returns>
        ''' <remarks></remarks>
        Public Function DeaeratorUsers(ByVal DeaeratorName As String) As List(Of String)
            Dim users As New List(Of String)
            ' An empty list comes back when there is no boiler collection.
            If Not marrBoilers Is Nothing Then
                For Each boiler As IBoiler In marrBoilers
                    ' A boiler is a user only if its DeaeratorName matches exactly, including
                    ' case.
                    If boiler.DeaeratorName.Equals(DeaeratorName) Then
                        users.Add(boiler.Name)
                    End If
                Next
            End If
            Return users
        End Function

        ''' <summary>
        ''' Returns the names of the Boilers using the input economizer.
        ''' </summary>
        ''' <param name="EconomizerName">The economizer system name.</param>
        ''' <returns>Returns a list of boilers names using the input economizer.</returns>
        ''' <remarks></remarks>
        Public Function BoilerEconomizerUsers(ByVal EconomizerName As String) As List(Of String)
            Dim users As New List(Of String)
            If Not marrBoilers Is Nothing Then
                For Each boiler As IBoiler In marrBoilers
                    ' This is the same boiler-to-economizer link that the flue gas calculation
                    ' uses to decide which boilers feed an economizer.
                    If boiler.EconomizerName.Equals(EconomizerName) Then
                        users.Add(boiler.Name)
                    End If
                Next
            End If
            Return users
        End Function

        ''' <summary>
        ''' Returns the names of the condensing economizers accessing this economizer
        ''' </summary>
        ''' <param name="EconomizerName">The economizer system name.</param>
        ''' <returns>Returns a list of economizers names accessing this economizer.</returns>
        ''' <remarks></remarks>
        Public Function CondensingEconomizerUsingEconomizer(ByVal EconomizerName As String) As List(Of String)
            ' Finds upstream economizers, whose own EconomizerName points at the given one. The
            ' flue gas calculation treats these as sources that pass their gas on.
            Dim users As New List(Of String)
            If Not marrBoilers Is Nothing Then
                For Each Economizer As IEconomizer In marrEconomizers
                    If Economizer.EconomizerName.Equals(EconomizerName) Then
                        users.Add(Economizer.Name)
                    End If
                Next
            End If
            Return users
        End Function

        ''' <summary>
        ''' Returns the names of the Boilers using the input feedwater tank.
        ''' </summary>
        ''' <param name="FeedwaterName">The feedwater tank name.</param>
        ''' <returns>Returns a list of boilers names using the input feedwater tank.</returns>
        ''' <remarks></remarks>
        Public Function BoilerFeedwaterUsers(ByVal FeedwaterName As String) As List(Of String)
            Dim users As New List(Of String)
            If Not marrBoilers Is Nothing Then
                For Each boiler As IBoiler In marrBoilers
                    ' Boilers with a deaerator in place are left out even if their feedwater name
                    ' matches.
                    If Not boiler.HasDeaeratorInPlace And boiler.FeedWaterName.Equals(FeedwaterName) Then
                        users.Add(boiler.Name)
                    End If
                Next
            End If
            Return users
        End Function
        ''' <summary>
        ''' Returns the names of the deaerators using the input feedwater tank.
        ''' </summary>
        ''' <param name="FeedwaterName">The feedwater tank name.</param>
        ''' <returns>Returns a list of deaerator names using the input feedwater tank.</returns>
        ''' <remarks></remarks>
        Public Function DeaeratorFeedwaterUsers(ByVal FeedwaterName As String) As List(Of String)
            Dim users As New List(Of String)
            If Not marrEconomizers Is Nothing Then
                For Each deaerator As IDeaerator In marrDeaerators
                    ' Deaerators are matched on their own feedwater name alone.
                    If deaerator.FeedWaterName.Equals(FeedwaterName) Then
                        users.Add(deaerator.Name)
                    End If
                Next
            End If
            Return users
        End Function

        ''' <summary>
        ''' Returns flue gas states keyed by integer. The list is empty when nothing feeds the
        ''' economizer. It holds one object under keys 0 and 1 when there is no heat recovery stream
        ''' or no usable flow. Otherwise it holds whatever the matching
        ''' CondensingEconomizerFluegasProperties overload returns.
        ''' </summary>
        Public Function CondensingEconomizerCalculateFluegasProperties(ByVal Economizer As IEconomizer, ByVal IsProposed As Boolean, Optional ByVal FindMaxTemperature As Boolean = False) As SortedList(Of Integer, FlueGasProperties)
            Dim fluegasResult As SortedList(Of Integer, FlueGasProperties) = New SortedList(Of Integer, FlueGasProperties)
            Dim flueGasProperty As FlueGasProperties = New FlueGasProperties()
            Dim heatRecoveyStream As HeatRecoveryStream = New HeatRecoveryStream()
            Dim nFluegasProductionFound As Boolean = False
            Dim dhFLueGas As FlueGasProperties = New FlueGasProperties()
            Dim nCurrentFuelFlow As Decimal = Decimal.MaxValue
            Dim sEnteringFluegas As SortedList(Of Integer, FlueGasProperties) = New SortedList(Of Integer, FlueGasProperties)
            ' These are running sums: total dry gas flow in kg/s, plus flow-weighted humidity,
            ' temperature and enthalpy, later divided by the total to give mass-weighted mixed
            ' values.
            Dim dDryGasFlow As Decimal = 0
            Dim nDryFlowHum As Decimal = 0
            Dim nDryFlowH As Decimal = 0
            Dim nDryFlowT As Decimal = 0

            For Each boiler As IBoiler In marrBoilers
                If boiler.EconomizerName.Equals(Economizer.Name) Then
                    nFluegasProductionFound = True
                    ' Fuel property ratios are computed on demand, because RatioDryflueGasFlow is
                    ' read on the next step.
                    If boiler.Combustion.IsFuelPropertiesCalculated = False Then
                        DirectCast(boiler, IBoilerCombustionEquipment).CalculateFuelPropertyRatios()
                    End If
                    ' Dry flue gas flow is the dry-gas-per-fuel ratio times the fuel flow for the
                    ' current or proposed case. For example, a ratio of 15 with 0.1 kg/s fuel
                    ' gives 1.5 kg/s.
                    nCurrentFuelFlow = boiler.Combustion.Fluegas.RatioDryflueGasFlow * BoilerFuelFlow(boiler, IsProposed).Value(MassFlow.Unit.KiloPerSecond)

                    dDryGasFlow += nCurrentFuelFlow
                    nDryFlowHum += boiler.Combustion.AbsoluteHumidityFluegas() * nCurrentFuelFlow

                    nDryFlowT += boiler.Combustion.FlueGasFinalTemperature.Value(Temperature.Unit.Celsius) * nCurrentFuelFlow
                    ' Enthalpy at the final flue gas temperature and humidity is weighted by dry
                    ' flow, so dividing by total flow later gives the mixed enthalpy per kg of dry
                    ' gas.
                    nDryFlowH += nCurrentFuelFlow * AirProp.EnthalpyAbsoluteHumidity(boiler.Combustion.FlueGasFinalTemperature.Value(Temperature.Unit.Celsius), boiler.Combustion.AbsoluteHumidityFluegas())
                End If
            Next

            ' Water heaters contribute the same way as boilers, but their fuel flow comes from
            ' WaterHeaterFuelFlow with no IsProposed argument.
            For Each watherheater As IWaterHeater In marrWaterHeaters
                If watherheater.EconomizerName.Equals(Economizer.Name) Then
                    nFluegasProductionFound = True
                    If watherheater.Combustion.IsFuelPropertiesCalculated = False Then
                        DirectCast(watherheater, IBoilerCombustionEquipment).CalculateFuelPropertyRatios()
                    End If
                    nCurrentFuelFlow = watherheater.Combustion.Fluegas.RatioDryflueGasFlow * WaterHeaterFuelFlow(watherheater).Value(MassFlow.Unit.KiloPerSecond)

                    dDryGasFlow += nCurrentFuelFlow
                    nDryFlowHum += watherheater.Combustion.AbsoluteHumidityFluegas() * nCurrentFuelFlow

                    nDryFlowT += watherheater.Combustion.FlueGasFinalTemperature.Value(Temperature.Unit.Celsius) * nCurrentFuelFlow
                    nDryFlowH += nCurrentFuelFlow * AirProp.EnthalpyAbsoluteHumidity(watherheater.Combustion.FlueGasFinalTemperature.Value(Temperature.Unit.Celsius), watherheater.Combustion.AbsoluteHumidityFluegas())
                End If
            Next
            ' For upstream economizers, the recursive call computes their own result first, so
            ' chains of any length resolve depth-first before their gas is mixed in here.
            For Each econ As IEconomizer In marrEconomizers
                If econ.EconomizerName.Equals(Economizer.Name) Then
                    nFluegasProductionFound = True
                    sEnteringFluegas = CondensingEconomizerCalculateFluegasProperties(econ, IsProposed)
                    ' Item takes a key, not an index. Key 1 is used when there are several entries
                    ' and key 0 when there is one, and an empty result adds nothing.
                    ' CalculateEnergy in kW is already flow times enthalpy, so it adds straight
                    ' into the enthalpy sum.
                    If sEnteringFluegas.Count > 1 Then
                        dDryGasFlow += sEnteringFluegas.Item(1).DryGasFlow.Value(MassFlow.Unit.KiloPerSecond)
                        nDryFlowHum += sEnteringFluegas.Item(1).DryGasFlow.Value(MassFlow.Unit.KiloPerSecond) * sEnteringFluegas.Item(1).Humidity
                        nDryFlowH += sEnteringFluegas.Item(1).CalculateEnergy.Value(HeatLoad.Unit.KiloWatt)
                    ElseIf sEnteringFluegas.Count = 1 Then
                        dDryGasFlow += sEnteringFluegas.Item(0).DryGasFlow.Value(MassFlow.Unit.KiloPerSecond)
                        nDryFlowHum += sEnteringFluegas.Item(0).DryGasFlow.Value(MassFlow.Unit.KiloPerSecond) * sEnteringFluegas.Item(0).Humidity
                        nDryFlowT += sEnteringFluegas.Item(0).GasTemperature.Value(Temperature.Unit.Celsius) * dDryGasFlow
                        nDryFlowH += sEnteringFluegas.Item(0).CalculateEnergy.Value(HeatLoad.Unit.KiloWatt)
                    End If
                End If
            Next

            ' If no boiler, water heater or economizer links to this economizer, an empty list is
            ' returned.
            If nFluegasProductionFound = False Then
                Return New SortedList(Of Integer, FlueGasProperties)
            Else
                ' Zero total flow, or a FluegasUsed percentage outside the range above 0 and up to
                ' 100, gives a zero state. Its zero flow then skips the stream calculation and is
                ' returned under keys 0 and 1.
                If dDryGasFlow.Equals(Decimal.Zero) Or (Economizer.FluegasUsed <= 0) _
                 Or (Economizer.FluegasUsed > 100) Then
                    dhFLueGas.Humidity = 0
                    dDryGasFlow = 0
                    dhFLueGas.GasTemperature = New Temperature(0, Temperature.Unit.Celsius)
                    dhFLueGas.DryGasFlow = New MassFlow(0, MassFlow.Unit.KiloPerSecond)
                Else
                    dDryGasFlow = dDryGasFlow
                    ' For example, 2 kg/s at humidity 0.10 mixed with 1 kg/s at 0.04 gives (0.20 +
                    ' 0.04) / 3 = 0.08.
                    dhFLueGas.Humidity = nDryFlowHum / dDryGasFlow
                    Dim dEnthalpy As Decimal = nDryFlowH / dDryGasFlow
                    ' The mixed temperature is recovered from the mixed enthalpy and humidity, so
                    ' the mix follows an energy balance rather than a plain temperature average.
                    dhFLueGas.GasTemperature = New Temperature(AirProp.TemperatureEnthalpyAbsHum(dEnthalpy, dhFLueGas.Humidity), Temperature.Unit.Celsius)
                    ' Only the flow is scaled by the FluegasUsed percentage, while humidity and
                    ' temperature stay those of the full mix. For example, 3 kg/s at 40 gives 1.2
                    ' kg/s.
                    dhFLueGas.DryGasFlow = New MassFlow(dDryGasFlow * (Economizer.FluegasUsed / 100), MassFlow.Unit.KiloPerSecond)
                End If

                ' The stream is looked up by the economizer's StreamName for the current or
                ' proposed case.
                heatRecoveyStream = mobjController.GetHeatRecoveryStream(Economizer.StreamName, IsProposed)

                If Not heatRecoveyStream Is Nothing And dhFLueGas.DryGasFlow.Value(MassFlow.Unit.KiloPerSecond) <> 0 Then
                    ' The economizer's Flowrate is set as a side effect from the mix's total flow
                    ' before the condensing calculation runs.
                    Economizer.Flowrate = dhFLueGas.CalculateTotalFlow.Value(MassFlow.Unit.KiloPerSecond)
                    ' DirectEconomizer is tested first, and only the Economizer overload receives
                    ' FindMaxTemperature. If neither type matches, the result stays empty.
                    If TypeOf (Economizer) Is DirectEconomizer Then
                        fluegasResult = CondensingEconomizerFluegasProperties(DirectCast(Economizer, DirectEconomizer), dhFLueGas, heatRecoveyStream, IsProposed)
                    ElseIf TypeOf (Economizer) Is Economizer Then
                        fluegasResult = CondensingEconomizerFluegasProperties(DirectCast(Economizer, Economizer), dhFLueGas, heatRecoveyStream, IsProposed, FindMaxTemperature)
                    End If
                Else
                    ' The same object is stored under both keys, so a change made through one key
                    ' shows through the other. Callers that read key 1, such as the upstream
                    ' branch above, see the gas unchanged.
                    fluegasResult.Add(0, dhFLueGas)
                    fluegasResult.Add(1, dhFLueGas)
                End If
                Return fluegasResult
            End If
        End Function

#End Region
    End Class
End Namespace
