' Computes the actual results that the economizer and flash condenser forms display, and builds
' the base-versus-proposed report rows for steam production and boiler efficiencies. Each method
' works on either the base or the proposed boiler room, chosen through
' mobjBoilerRoomProject(IsProposed) or its BaseBoilerroom and ProposedBoilerroom properties.
' Recovered heat, stream flows and temperatures are read from heat recovery streams found by name,
' and from the exchanger on that stream that carries the equipment's name. The report methods list
' base boilers first, paired by name with proposed boilers, then append proposed-only boilers,
' writing Decimal.MaxValue on the side that lacks the boiler. The efficiency reports change boiler
' combustion state while reading values and reset it afterwards, so the order of calls inside each
' loop matters.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer_System
Imports GalviNor.Integration.Framework.Boiler_Room.FlashCondenser_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Generator_Gas_Turbine.GGTGroup_System
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.Hot_Water_Heating_System.Hot_Water_Heating
Imports GalviNor.Integration.Framework.Steam_Header.Header_System
Imports GalviNor.Integration.Framework.Turbine_System.Turbine_System
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Units

Namespace Boiler_Room
    Partial Public Class BoilerRoomController
        Inherits BaseFramework.Controller.AUtilityController
        Implements IHRToBoilerTunnel, IDeaeratorFormController, IEconomizerFormController, IBoilerFormController, IWaterheaterFormController, IFlashCondenserFormController

#Region "Boiler room controller implementation"
#Region "IEconomizerFormController"
        ''' <summary>
        ''' Calculates the actuals results for the economizer
        ''' </summary>
        ''' <param name="Economizer">Economizer to get results for.</param>
        ''' <param name="Stream">Stream the economizer is attached to. This may speed up calculation.</param>
        ''' <param name="BoilerOrEconomizerChecked">Real/Actual options is checked (volume, flow rate, etc).</param>
        ''' <param name="IsProposed">Is the boiler in proposed mode (true) or base mode (false).</param>
        ''' <returns>Economizer's actual results as an economizerActualResult structure.</returns>
        ''' <remarks>It uses the stream to get the energy recovered because the results format are different. If it's a direct, the stream results exchanger. If it's a runaround or a chain,
        ''' the stream results are total. Therefore, the energy recovered may also be a total, not just one economizer. Always get the energy recovery from streams, not directly from the
        ''' economizer or AVeolumEquipment.</remarks>
        Public Function EconomizerCalculateActualResults(ByVal Economizer As IEconomizer, ByVal Stream As HeatRecoveryStream, ByVal BoilerOrEconomizerChecked As Boolean, ByVal IsProposed As Boolean) As structEconomizerActualResults Implements IEconomizerFormController.EconomizerCalculateActualResults
            ' Keyed flue gas states: key 0 is read as the economizer inlet and key 1 as its
            ' outlet. The empty list made here is replaced when the economizer branch runs.
            Dim resultProperty As New SortedList(Of Integer, GalviNor.Combustion.FlueGasProperties)
            ' Reset gives the defaults returned for any field the branches below leave unset.
            Dim results As structEconomizerActualResults = structEconomizerActualResults.Reset
            Dim otherSideResults As Exchanger.AHRExchanger = Nothing
            Dim boilerRoom As Boilerroom
            boilerRoom = mobjBoilerRoomProject(IsProposed)

            ' Flue gas and stream figures are filled in only when an economizer is supplied and
            ' the real/actual option is checked. Otherwise the Else branch fills only the empty
            ' stream fields.
            If Economizer IsNot Nothing And BoilerOrEconomizerChecked Then
                resultProperty = boilerRoom.CondensingEconomizerCalculateFluegasProperties(Economizer, IsProposed, False)

                ' Without an inlet state (key 0), the flue gas totals keep their Reset values. The
                ' outlet temperature is set only when key 1 is also present.
                If resultProperty.ContainsKey(0) Then
                    results.TotalFlueGasFlow = resultProperty(0).CalculateTotalFlow
                    results.DewPoint = New Temperature(resultProperty(0).CalculateDewPoint)
                    results.EnergyAboveDewpoint = New HeatLoad(resultProperty(0).CalculateEnergyAbovedewPoint)
                    results.InletFlueGasTemperature = New Temperature(resultProperty(0).GasTemperature)
                    If resultProperty.ContainsKey(1) Then results.OutletTemperature = New Temperature(resultProperty(1).GasTemperature)
                    ' Total energy is taken from the inlet state relative to 20 °C, and
                    ' RemainingHeat is later measured against it.
                    results.TotalEnergy = New HeatLoad(resultProperty(0).CalculateEnergyAt20Celsius)
                End If

                ' A stream named on the economizer overrides the Stream argument, so the argument
                ' is used only when the economizer names no stream.
                If Not Util.IsNullOrEmptyString(Economizer.StreamName) Then
                    Stream = _MainController.GetHeatRecoveryStream(Economizer.StreamName, IsProposed)
                End If
                ' This changes the economizer itself: when no stream resolves, its stream name is
                ' cleared, which also sends the block further down into the "---" branch.
                If Stream Is Nothing Then Economizer.StreamName = ""

                If Stream IsNot Nothing AndAlso Stream.IsValid Then
                    ' Per the remarks above, recovered energy comes from the stream. For a
                    ' runaround or chain stream this can be a total rather than this economizer's
                    ' share.
                    If Stream.Exchangers.Count > 0 Then results.TotalEnergyRecovered = Stream.GetExchangerEnergy(Economizer.Name)
                End If

                ' Splits recovered heat at the dew point. With 100 kW above dew point and 150 kW
                ' recovered, 100 kW counts above and 50 kW below; with only 80 kW recovered, all
                ' 80 kW counts above and 0 below.
                If UnitUtil.IsValidNumber(results.TotalEnergyRecovered) Then
                    If results.EnergyAboveDewpoint > results.TotalEnergyRecovered Then
                        results.HeatRecoveredAboveDewpoint = results.TotalEnergyRecovered
                        results.HeatRecoveredBelowDewPoint = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
                    Else
                        results.HeatRecoveredAboveDewpoint = results.EnergyAboveDewpoint
                        results.HeatRecoveredBelowDewPoint = results.TotalEnergyRecovered.Substract(results.EnergyAboveDewpoint)
                    End If
                    ' Remaining heat is total energy minus recovered energy, clamped at zero. For
                    ' example, 200 kW − 150 kW = 50 kW, while recovering 230 kW gives 0 rather
                    ' than −30 kW.
                    results.RemainingHeat = New HeatLoad(Math.Max(results.TotalEnergy.Substract(results.TotalEnergyRecovered).Value(HeatLoad.Unit.KiloWatt), 0), HeatLoad.Unit.KiloWatt)
                End If

                ' Both conditions are evaluated here (And, not AndAlso). This is harmless because
                ' the name check reads only the economizer.
                If Not Util.IsNullOrEmptyString(Economizer.StreamName) And Stream IsNot Nothing Then
                    results.StreamName = Economizer.StreamName
                    If UnitUtil.IsValidNumber(Stream.FlowRate) Then
                        results.StreamFlow = New MassFlow(Stream.FlowRate)
                        ' The exchanger registered on the stream under the economizer's name
                        ' supplies the stream-side outlet temperature, taken from its cold side.
                        If Stream.Exchangers.Contains(Economizer.Name) Then otherSideResults = Stream.Exchangers.Find(Economizer.Name).Value
                        results.StreamTemperatureIn = Stream.GetExchangerTin(Economizer.Name)
                        If otherSideResults IsNot Nothing Then results.StreamTemperatureOut = otherSideResults.ColdSide.FinalTemperature.Clone
                    Else
                        ' When the stream flow is not a valid number, the flow is still copied,
                        ' but the inlet and outlet temperatures keep their Reset values.
                        results.StreamFlow = New MassFlow(Stream.FlowRate)
                    End If
                Else
                    ' Without a resolved stream, the form shows "---" with empty flow and
                    ' temperature values.
                    results.StreamName = "---"
                    results.StreamFlow = New MassFlow
                    results.StreamTemperatureIn = New Temperature
                    results.StreamTemperatureOut = New Temperature
                End If
            Else
                ' This branch runs when no economizer is supplied or the option is unchecked;
                ' every flue gas field keeps its Reset value.
                results.StreamName = "---"
                results.StreamFlow = New MassFlow
                results.StreamTemperatureIn = New Temperature
                results.StreamTemperatureOut = New Temperature
            End If
            Return results
        End Function

#End Region

#Region "IFlashCondenserFormController"
        ''' <summary>
        ''' Calculate the actual results
        ''' </summary>
        ''' <param name="FlashCondenser">Flash condenser to get actual results for.</param>
        ''' <param name="IsProposed">Is the flash condenser supposed to be proposed or base mode?</param>
        Public Function FlashCondenserCalculateActualResults(ByVal FlashCondenser As IFlashCondenser, ByVal IsProposed As Boolean) As structFlashCondenserActualResults Implements IFlashCondenserFormController.FlashCondenserCalculateActualResults
            ' When the condenser is null or not valid, these Reset defaults are returned
            ' unchanged.
            Dim result As structFlashCondenserActualResults = structFlashCondenserActualResults.Reset
            Dim proj As Boilerroom = mobjBoilerRoomProject(IsProposed)

            If FlashCondenser IsNot Nothing AndAlso FlashCondenser.IsValid Then
                ' The flash energy is computed against a fixed 110 °C passed to
                ' FlashCondenserEnergy.
                result.EnergyInFlash = proj.FlashCondenserEnergy(FlashCondenser, New Temperature(110, Temperature.Unit.Celsius))
                result.FlashFlow = New SteamProduction(FlashCondenser.LiquidToFlashFlow)

                ' Flash use takes one of two paths. OtherHeatRecovery reads a heat recovery
                ' stream; every other utilisation reads the deaerator named on the condenser.
                If FlashCondenser.FlashUtilisation = enumFlashUtilisation.OtherHeatRecovery Then
                    ' The stream is looked up through this controller's GetHeatRecoveryStream,
                    ' whereas the economizer path goes through _MainController.
                    result.FlashStream = GetHeatRecoveryStream(FlashCondenser.StreamName, IsProposed)
                    result.FlashStreamName = FlashCondenser.StreamName

                    If result.FlashStream IsNot Nothing AndAlso result.FlashStream.IsValid Then
                        Dim resultside As Exchanger.AHRExchanger = Nothing

                        ' The exchanger named after the condenser supplies cold-side flow and
                        ' outlet temperature. If the stream has no such exchanger, zero flow and 0
                        ' °C are reported instead.
                        If result.FlashStream.Exchangers.Contains(FlashCondenser.Name) Then resultside = result.FlashStream.Exchangers.Find(FlashCondenser.Name).Value
                        If resultside IsNot Nothing Then
                            result.FlashStreamFlow = resultside.ColdSide.FlowRate.Clone
                            result.FlashStreamTemperatureOut = resultside.ColdSide.FinalTemperature.Clone
                        Else
                            result.FlashStreamFlow = New MassFlow(0, MassFlow.Unit.MetricTonPerHour)
                            result.FlashStreamTemperatureOut = New Temperature(0, Temperature.Unit.Celsius)
                        End If
                        ' The inlet temperature and recovered energy are read from the stream by
                        ' exchanger name, even when no exchanger of that name was found above.
                        result.FlashStreamTemperatureIn = result.FlashStream.GetExchangerTin(FlashCondenser.Name)
                        result.FlashHeatRecovery = result.FlashStream.GetExchangerEnergy(FlashCondenser.Name)
                        ' Remaining flash energy is clamped at zero. For example, 300 kW in flash
                        ' with 120 kW recovered leaves 180 kW, and 350 kW recovered leaves 0.
                        result.FlashRemainingEnergy = New HeatLoad(Math.Max(result.EnergyInFlash.Value(HeatLoad.Unit.KiloWatt) - result.FlashHeatRecovery.Value(HeatLoad.Unit.KiloWatt), 0), HeatLoad.Unit.KiloWatt)
                    End If
                Else
                    ' The deaerator is found by name in the same boiler room (base or proposed) as
                    ' the condenser.
                    Dim deaer As IDeaerator = proj.Deaerators.Find(FlashCondenser.DeaeratorName)

                    ' The deaerator name is shown as the stream name even when no deaerator of
                    ' that name exists; in that case the remaining fields keep their Reset values.
                    result.FlashStreamName = FlashCondenser.DeaeratorName
                    If deaer IsNot Nothing Then
                        ' Stream flow is the deaerator's raw outflow; recovery and remaining
                        ' energy come from the project's flash condenser calculations, called with
                        ' False.
                        result.FlashStreamFlow = proj.DeaeratorRawFlowOut(deaer, Nothing)
                        result.FlashHeatRecovery = proj.FlashCondenserHeatRecovery(FlashCondenser, False)
                        result.FlashRemainingEnergy = proj.FlashCondenserEnergyRemaining(FlashCondenser, False)
                        result.FlashStreamTemperatureIn = proj.DeaeratorInletTemperature(deaer, False)

                        ' The outlet temperature reported is the deaerator's own operating
                        ' temperature, not a value computed from the exchange.
                        result.FlashStreamTemperatureOut = New Temperature(deaer.Temperature)
                    End If
                End If
            End If
            Return result
        End Function

#End Region

#Region "Boilerroom report"
        ''' <summary>
        ''' Builds a tree whose root holds room-wide steam production for base and proposed, with
        ''' one child row per boiler.
        ''' </summary>
        Public Function GenerateSteamProduction() As MeasureLineNode
            Dim decimalPrecision As Integer = 1
            Dim baseBoiler As IBoiler
            Dim proposedBoiler As IBoiler = Nothing
            Dim childBoiler As IBoiler
            Dim steamProductionNode As MeasureLineNode
            Dim nodes As New MeasureLineNode("Steam production")
            ' These Decimal.MaxValue values are overwritten by SteamProduced a few lines below.
            Dim baseSteamProduction As New SteamProduction(Decimal.MaxValue)
            Dim proposedSteamProduction As New SteamProduction(Decimal.MaxValue)


            'Steam production
            nodes.Topic = ResourcesUtil.GetString(STR_STEAM_PRODUCTION)
            ' Both the unit and the selectable unit list come from the boiler room results unit,
            ' at index 0.
            nodes.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 0)
            nodes.UnitsList = SteamProduction.Unit.BaseUnit.Grouping(2)
            nodes.Tag = 0

            ' The base room is asked with False and the proposed room with True, the same mode
            ' flag that IsProposed carries elsewhere in the class.
            baseSteamProduction = mobjBoilerRoomProject.BaseBoilerroom.SteamProduced(False)
            proposedSteamProduction = mobjBoilerRoomProject.ProposedBoilerroom.SteamProduced(True)

            nodes.Base = baseSteamProduction
            nodes.Proposed = proposedSteamProduction


            ' Base boilers come first, in base order; each is matched by name to a proposed boiler
            ' for the Proposed column.
            For Each baseBoiler In mobjBoilerRoomProject.BaseBoilerroom.Boilers
                steamProductionNode = New MeasureLineNode("Steam production")
                nodes.Nodes.Add(steamProductionNode)
                steamProductionNode.Topic = baseBoiler.Name
                steamProductionNode.TopicLinked = True
                steamProductionNode.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 0)
                steamProductionNode.Base = baseBoiler.SteamProduced
                steamProductionNode.UnitsList = SteamProduction.Unit.BaseUnit.Grouping(2)
                steamProductionNode.Tag = 0
                steamProductionNode.DecimalPrecision = decimalPrecision


                ' Matching is by name only, so a renamed boiler appears as a base-only row plus a
                ' proposed-only row.
                proposedBoiler = mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Find(baseBoiler.Name)

                If proposedBoiler Is Nothing Then
                    ' A base boiler with no proposed counterpart gets Decimal.MaxValue in the
                    ' Proposed column.
                    steamProductionNode.Proposed = New SteamProduction(Decimal.MaxValue)
                Else
                    steamProductionNode.Proposed = proposedBoiler.SteamProduced
                End If
            Next baseBoiler

            ' Second pass: proposed boilers whose name is absent from the base room are appended,
            ' with Decimal.MaxValue in the Base column.
            For Each childBoiler In mobjBoilerRoomProject.ProposedBoilerroom.Boilers
                If Not mobjBoilerRoomProject.BaseBoilerroom.Boilers.Contains(childBoiler.Name) Then
                    steamProductionNode = New MeasureLineNode("Steam production")
                    nodes.Nodes.Add(steamProductionNode)
                    steamProductionNode.Topic = childBoiler.Name
                    steamProductionNode.TopicLinked = True
                    steamProductionNode.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 0)
                    steamProductionNode.UnitsList = SteamProduction.Unit.BaseUnit.Grouping(2)
                    steamProductionNode.Tag = 0
                    steamProductionNode.Base = New SteamProduction(Decimal.MaxValue)
                    steamProductionNode.Proposed = childBoiler.SteamProduced
                    steamProductionNode.DecimalPrecision = decimalPrecision
                End If
            Next childBoiler
            Return nodes
        End Function

        ''' <summary>
        ''' Builds formatted string rows of combustion efficiency (%) for both rooms, with the room
        ''' row as root and one child per boiler, using the same name pairing as the steam
        ''' production report.
        ''' </summary>
        Public Function GenerateBoilerCombustionEfficiency() As StringLineNode
            Dim decimalPrecision As Integer = 1
            Dim boilerCombustionEfficiencyNode As New StringLineNode
            Dim nodes As New StringLineNode
            Dim childBoiler As IBoiler
            Dim proposedBoiler As IBoiler = Nothing

            nodes.Topic = ResourcesUtil.GetString(STR_BOILER_EFFICIENCY)
            nodes.Unit = "%"
            nodes.Base = Util.FormatNumber(mobjBoilerRoomProject.BaseBoilerroom.BoilerCombustionEfficiency(False), decimalPrecision)
            nodes.Proposed = Util.FormatNumber(mobjBoilerRoomProject.ProposedBoilerroom.BoilerCombustionEfficiency(True), decimalPrecision)
            ' The room efficiencies are computed again here to feed the difference column, one
            ' more call per room.
            nodes.Difference = Util.FormatDifferenceResults(mobjBoilerRoomProject.BaseBoilerroom.BoilerCombustionEfficiency(False), mobjBoilerRoomProject.ProposedBoilerroom.BoilerCombustionEfficiency(True), decimalPrecision)


            For Each childBoiler In mobjBoilerRoomProject.BaseBoilerroom.Boilers
                ' Fuel property ratios are recalculated before each boiler's efficiency is read,
                ' so the value reflects the boiler's current fuel data.
                childBoiler.CalculateFuelPropertyRatios()
                boilerCombustionEfficiencyNode = New StringLineNode
                nodes.Nodes.Add(boilerCombustionEfficiencyNode)
                boilerCombustionEfficiencyNode.Topic = childBoiler.Name
                boilerCombustionEfficiencyNode.TopicLinked = True
                boilerCombustionEfficiencyNode.Unit = "%"
                ' Per-boiler efficiency is obtained from Boilerroom.BoilerCombustionEfficiency
                ' with the boiler passed in, not from a room instance.
                boilerCombustionEfficiencyNode.Base = Util.FormatNumber(Boilerroom.BoilerCombustionEfficiency(childBoiler), decimalPrecision)

                proposedBoiler = mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Find(childBoiler.Name)

                If proposedBoiler Is Nothing Then
                    ' A missing proposed boiler shows Decimal.MaxValue formatted to one decimal in
                    ' both the Proposed and Difference columns.
                    boilerCombustionEfficiencyNode.Proposed = Util.FormatNumber(Decimal.MaxValue, 1)
                    boilerCombustionEfficiencyNode.Difference = Util.FormatNumber(Decimal.MaxValue, 1)
                Else
                    ' The return value is discarded; the call runs for the proposed boiler before
                    ' its efficiency is read.
                    mobjBoilerRoomProject.ProposedBoilerroom.BoilerEfficiencyResults(proposedBoiler, True)
                    boilerCombustionEfficiencyNode.Proposed = Util.FormatNumber(Boilerroom.BoilerCombustionEfficiency(proposedBoiler), decimalPrecision)
                    boilerCombustionEfficiencyNode.Difference = Util.FormatDifferenceResults(Boilerroom.BoilerCombustionEfficiency(childBoiler), Boilerroom.BoilerCombustionEfficiency(proposedBoiler), decimalPrecision)
                End If

            Next childBoiler

            ' Proposed-only boilers are appended after the paired rows; their Base and Difference
            ' columns show Decimal.MaxValue.
            For Each childBoiler In mobjBoilerRoomProject.ProposedBoilerroom.Boilers
                If Not mobjBoilerRoomProject.BaseBoilerroom.Boilers.Contains(childBoiler.Name) Then
                    childBoiler.CalculateFuelPropertyRatios()
                    boilerCombustionEfficiencyNode = New StringLineNode
                    nodes.Nodes.Add(boilerCombustionEfficiencyNode)
                    boilerCombustionEfficiencyNode.Topic = childBoiler.Name
                    boilerCombustionEfficiencyNode.TopicLinked = True
                    boilerCombustionEfficiencyNode.Unit = "%"
                    boilerCombustionEfficiencyNode.Base = Util.FormatNumber(Decimal.MaxValue, 1)
                    boilerCombustionEfficiencyNode.Proposed = Util.FormatNumber(Boilerroom.BoilerCombustionEfficiency(childBoiler), decimalPrecision)
                    boilerCombustionEfficiencyNode.Difference = Util.FormatNumber(Decimal.MaxValue, 1)
                End If
            Next childBoiler
            Return nodes
        End Function

        ''' <summary>
        ''' Builds fuel-to-steam efficiency rows. Per boiler, the figure includes its condensing
        ''' economizer by temporarily applying the economizer's last flue gas temperature.
        ''' </summary>
        Public Function GenerateFuelUsageEfficiency() As StringLineNode
            Dim decimalPrecision As Integer = 1
            Dim fuelUsageEfficiencyNode As New StringLineNode
            Dim nodes As New StringLineNode
            Dim efficiency As Decimal
            Dim childBoiler As IBoiler
            Dim proposedEfficiency As Decimal
            Dim proposedBoiler As IBoiler = Nothing


            nodes.Topic = ResourcesUtil.GetString(STR_FUEL_USAGE_EFFICIENCY)
            nodes.Unit = "%"

            ' efficiency first holds the room value, then is reused for each boiler inside the
            ' loop.
            efficiency = mobjBoilerRoomProject.BaseBoilerroom.FuelEfficiency(False)
            nodes.Base = Util.FormatNumber(efficiency, decimalPrecision)

            proposedEfficiency = mobjBoilerRoomProject.ProposedBoilerroom.FuelEfficiency(True)
            nodes.Proposed = Util.FormatNumber(proposedEfficiency, decimalPrecision)
            nodes.Difference = Util.FormatDifferenceResults(efficiency, proposedEfficiency, decimalPrecision)


            For Each childBoiler In mobjBoilerRoomProject.BaseBoilerroom.Boilers
                childBoiler.CalculateFuelPropertyRatios()
                fuelUsageEfficiencyNode = New StringLineNode

                nodes.Nodes.Add(fuelUsageEfficiencyNode)
                fuelUsageEfficiencyNode.Topic = childBoiler.Name
                fuelUsageEfficiencyNode.TopicLinked = True
                fuelUsageEfficiencyNode.Unit = "%"

                ' With an economizer, the boiler is recomputed at the economizer's final flue gas
                ' temperature, the efficiency is read, and then the economizer flag is cleared and
                ' ratios recomputed. Reading after that reset would give the value without the
                ' economizer.
                If Not Util.IsNullOrEmptyString(childBoiler.EconomizerName) Then
                    childBoiler.Combustion.SetEconomizerFluegasFinalTemperature(mobjBoilerRoomProject.BaseBoilerroom.CondensingEconomizerLastTemperature(childBoiler, False))
                    ' The last temperature is computed twice, once to set it on the combustion
                    ' object and once to pass to the ratio recalculation.
                    childBoiler.CalculateFuelPropertyRatios(mobjBoilerRoomProject.BaseBoilerroom.CondensingEconomizerLastTemperature(childBoiler, False))
                    efficiency = childBoiler.Combustion.Efficiency.FuelToSteamEfficiency
                    childBoiler.Combustion.IsUsingEconomizerFlueGasTemperature = False
                    childBoiler.CalculateFuelPropertyRatios()
                Else
                    ' Without an economizer, the efficiency comes from the recalculation done at
                    ' the top of this iteration.
                    efficiency = childBoiler.Combustion.Efficiency.FuelToSteamEfficiency
                End If


                fuelUsageEfficiencyNode.Base = Util.FormatNumber(efficiency, decimalPrecision)

                ' The proposed boiler with the same name is handled the same way, using the
                ' proposed room and the True mode flag.
                proposedBoiler = mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Find(childBoiler.Name)

                If proposedBoiler Is Nothing Then
                    fuelUsageEfficiencyNode.Proposed = Util.FormatNumber(Decimal.MaxValue, 1)
                    fuelUsageEfficiencyNode.Difference = Util.FormatNumber(Decimal.MaxValue, 1)
                Else
                    If Not Util.IsNullOrEmptyString(proposedBoiler.EconomizerName) Then
                        proposedBoiler.Combustion.SetEconomizerFluegasFinalTemperature(mobjBoilerRoomProject.ProposedBoilerroom.CondensingEconomizerLastTemperature(proposedBoiler, True))
                        proposedBoiler.CalculateFuelPropertyRatios(mobjBoilerRoomProject.ProposedBoilerroom.CondensingEconomizerLastTemperature(proposedBoiler, True))
                        proposedEfficiency = proposedBoiler.Combustion.Efficiency.FuelToSteamEfficiency
                        proposedBoiler.Combustion.IsUsingEconomizerFlueGasTemperature = False
                        proposedBoiler.CalculateFuelPropertyRatios()
                    Else
                        ' Ratios are recalculated here because the proposed boiler was not
                        ' refreshed earlier in this loop.
                        proposedBoiler.CalculateFuelPropertyRatios()
                        proposedEfficiency = proposedBoiler.Combustion.Efficiency.FuelToSteamEfficiency
                    End If


                    fuelUsageEfficiencyNode.Proposed = Util.FormatNumber(proposedEfficiency, decimalPrecision)
                    fuelUsageEfficiencyNode.Difference = Util.FormatDifferenceResults(efficiency, proposedEfficiency, decimalPrecision)

                End If
            Next childBoiler

            ' proposedBoiler is reused as the loop variable for boilers that exist only in the
            ' proposed room.
            For Each proposedBoiler In mobjBoilerRoomProject.ProposedBoilerroom.Boilers
                If Not mobjBoilerRoomProject.BaseBoilerroom.Boilers.Contains(proposedBoiler.Name) Then
                    proposedBoiler.CalculateFuelPropertyRatios()

                    fuelUsageEfficiencyNode = New StringLineNode
                    nodes.Nodes.Add(fuelUsageEfficiencyNode)
                    fuelUsageEfficiencyNode.Topic = proposedBoiler.Name
                    fuelUsageEfficiencyNode.TopicLinked = True
                    fuelUsageEfficiencyNode.Unit = "%"

                    fuelUsageEfficiencyNode.Base = Util.FormatNumber(Decimal.MaxValue, 1)

                    ' The same apply-read-reset sequence as for paired boilers gives the
                    ' economizer-inclusive efficiency.
                    If Not Util.IsNullOrEmptyString(proposedBoiler.EconomizerName) Then
                        proposedBoiler.Combustion.SetEconomizerFluegasFinalTemperature(mobjBoilerRoomProject.ProposedBoilerroom.CondensingEconomizerLastTemperature(proposedBoiler, True))
                        proposedBoiler.CalculateFuelPropertyRatios(mobjBoilerRoomProject.ProposedBoilerroom.CondensingEconomizerLastTemperature(proposedBoiler, True))
                        proposedEfficiency = proposedBoiler.Combustion.Efficiency.FuelToSteamEfficiency
                        proposedBoiler.Combustion.IsUsingEconomizerFlueGasTemperature = False
                        proposedBoiler.CalculateFuelPropertyRatios()
                    Else
                        proposedBoiler.CalculateFuelPropertyRatios()
                        proposedEfficiency = proposedBoiler.Combustion.Efficiency.FuelToSteamEfficiency
                    End If

                    fuelUsageEfficiencyNode.Proposed = Util.FormatNumber(proposedEfficiency, decimalPrecision)
                    ' Without a base value, the difference column shows Decimal.MaxValue formatted
                    ' to one decimal.
                    fuelUsageEfficiencyNode.Difference = Util.FormatNumber(Decimal.MaxValue, 1)
                End If
            Next proposedBoiler
            Return nodes
        End Function

        ''' <summary>
        ''' Returns a single room-level row with no per-boiler children: base and proposed
        ''' fuel-to-process-steam efficiency and their formatted difference.
        ''' </summary>
        Public Function GenerateFuelToProcessSteamEfficiency() As StringLineNode
            Dim decimalPrecision As Integer = 1
            Dim fuelToProcessSteamNode As New StringLineNode
            Dim efficiency As Decimal
            Dim proposedEfficiency As Decimal

            fuelToProcessSteamNode.Topic = ResourcesUtil.GetString(STR_FUEL_PROCESS_STREAM_EFFICIENCY)
            fuelToProcessSteamNode.Unit = "%"

            ' The base room is queried with False and the proposed room with True, as in the other
            ' room-level figures.
            efficiency = mobjBoilerRoomProject.BaseBoilerroom.RoomFuelToProcessSteamEfficiency(False)
            fuelToProcessSteamNode.Base = Util.FormatNumber(efficiency, decimalPrecision)

            proposedEfficiency = mobjBoilerRoomProject.ProposedBoilerroom.RoomFuelToProcessSteamEfficiency(True)
            fuelToProcessSteamNode.Proposed = Util.FormatNumber(proposedEfficiency, decimalPrecision)
            fuelToProcessSteamNode.Difference = Util.FormatDifferenceResults(efficiency, proposedEfficiency, decimalPrecision)
            Return fuelToProcessSteamNode

        End Function
#End Region
#End Region

    End Class
End Namespace
