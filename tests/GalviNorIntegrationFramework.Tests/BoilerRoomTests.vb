Imports System.Reflection
Imports System.Windows.Forms
Imports GalviNor.Integration
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.Boiler_Room
Imports GalviNor.Integration.Framework.Boiler_Room.Blowdown_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer_System
Imports GalviNor.Integration.Framework.Boiler_Room.FlashCondenser_System
Imports GalviNor.Integration.Framework.Boiler_Room.WaterHeater_System
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Units

''' <summary>
''' The boiler room through the main controller's boiler-room controller and the rooms, as the
''' program joins them (the Add* methods fill both rooms this way once a name is chosen, the forms ask the
''' controller for their results).
''' </summary>
Public Class BoilerRoomTests

    ''' <summary>
    ''' A base room holding one new steam boiler, B1 (natural gas, 25 t/h at 200 psig, 4 % blowdown, flue gas at
    ''' 248 degC), and an empty proposed room, as AddNewBoilerOrWaterHeater leaves them for the base case, the boiler
    ''' validated as its form validates it.
    ''' </summary>
    Private Shared Function NewBoilerRoom(ByRef Controller As BoilerRoomController) As MainController
        Dim objMain As New MainController()
        Controller = objMain.BoilerController
        Controller.Project.BaseBoilerroom = New Boilerroom(Controller)
        Controller.Project.ProposedBoilerroom = New Boilerroom(Controller)
        Dim objBoiler As New Boiler("B1")
        Controller.Project.BaseBoilerroom.Boilers.Add(objBoiler)
        Controller.Project.BaseBoilerroom.UpdateNames()
        ' The boiler form validates its boiler (and the boiler its combustion) before asking for results.
        objBoiler.ValidateEquipment("")
        Return objMain
    End Function

    Private Shared Function BaseBoiler(Controller As BoilerRoomController) As Boiler
        Return Controller.Project.BaseBoilerroom.Boilers.Find("B1")
    End Function

    ''' <summary>
    ''' Answers the next name box (InputBox) with Name for both cases.
    ''' </summary>
    Private Shared Function AnswerName(Name As String) As Timer
        Return AnswerNextDialog(
            Sub(objForm As Form)
                CType(objForm.Controls.Find("TextBox1", True)(0), TextBox).Text = Name
                CType(objForm.Controls.Find("rbBoth", True)(0), RadioButton).Checked = True
                objForm.DialogResult = DialogResult.OK
            End Sub)
    End Function

    ''' <summary>
    ''' The form the controller keeps for the named equipment.
    ''' </summary>
    Private Shared Function FormOf(Controller As BoilerRoomController, Name As String) As Form
        Dim objForms As Hashtable = CType(GetType(BoilerRoomController).GetField("marrForms", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Controller), Hashtable)
        Return CType(objForms(Name), Equipmentform).Form
    End Function

    ''' <summary>
    ''' Builds the named equipment's form as on opening it (the base room's names updated first).
    ''' </summary>
    Private Shared Function LoadForm(Controller As BoilerRoomController, Name As String) As Form
        Controller.Project.BaseBoilerroom.UpdateNames()
        Controller.LoadEquipment(Name, False, False)
        Return FormOf(Controller, Name)
    End Function

    <Fact>
    Public Sub Rename_NewNameTakenAndOldNameFreed()
        Dim objController As BoilerRoomController = Nothing
        NewBoilerRoom(objController)
        Dim objRoom As Boilerroom = objController.Project.BaseBoilerroom

        objRoom.Rename("B1", "B2", Framework.BaseFramework.BaseEquipmentType.BOILER)

        Assert.False(objRoom.IsValidName("B2"))
        Assert.True(objRoom.IsValidName("B1"))
    End Sub

    <Fact>
    Public Sub SteamBoiler_EfficiencyLossesFuelCostAndCo2()
        Dim objController As BoilerRoomController = Nothing
        NewBoilerRoom(objController)

        Dim objResults As structBoilerActualResults = objController.BoilerCalculateActualResult(BaseBoiler(objController), False)

        Assert.True(objResults.Recalculated)
        ' A natural-gas boiler with its flue gas at 248 degC: about 80 % from fuel to steam, the rest lost.
        Assert.InRange(objResults.BoilerFuelToSteamEfficiency, 70D, 90D)
        Assert.Equal(100D - objResults.BoilerFuelToSteamEfficiency, objResults.HeatLoss)
        Assert.True(objResults.DryFlueGasLoss > 0D)
        Assert.True(objResults.FlueGasLossDueToMoisture > 0D)
        Assert.Equal(25D, objResults.SteamProduction.Value(SteamProduction.Unit.MetricTonPerHour), 3)

        ' The fuel brings the steam's heat divided by the efficiency: 25 t/h from 106 degC feedwater to
        ' saturated steam at 200 psig is some 16 MW.
        Dim decFuel As Decimal = objResults.FuelConsumptionKW.Value(HeatLoad.Unit.KiloWatt)
        Assert.InRange(decFuel * objResults.BoilerFuelToSteamEfficiency / 100D, 14000D, 19000D)
        Assert.True(objResults.FuelMassFlowCalcul.Value(MassFlow.Unit.KiloPerHour) > 0D)
        Assert.True(objResults.AnnualFuelCost > 0D)
        Assert.True(objResults.CO2Emissions.Value(MassFlow.Unit.KiloPerHour) > 0D)
        Assert.Equal(248D, objResults.FlueGasTemperature.Value(Temperature.Unit.Celsius), 1)
    End Sub

    <Fact>
    Public Sub Blowdown_TakesTheLinkedBoilersBlowdown()
        Dim objController As BoilerRoomController = Nothing
        NewBoilerRoom(objController)
        ' As AddNewBlowdown does: the new blowdown serves the boilers that have none.
        Dim objBlowdown As New Blowdown("BL1", 0, 0, True, "", "", Nothing, "", enumFlashUtilisation.OtherHeatRecovery, True)
        objController.Project.BaseBoilerroom.Blowdowns.Add(objBlowdown)
        objController.Project.BaseBoilerroom.UpdateNames()
        BaseBoiler(objController).BlowdownName = "BL1"
        ' Entered on the blowdown form: the blowdown leaves the boiler at 190 degC.
        objBlowdown.TemperatureBeforeHeatRecovery = New Temperature(190D, Temperature.Unit.Celsius)

        Dim objResults As structBlowdownActualResults = objController.BlowdownCalculateActualResults(objBlowdown, True, False)

        ' 4 % of the feedwater: 25 t/h of steam / 0.96 - 25 t/h = 1.04 t/h.
        Assert.Equal(1.04D, Math.Round(objResults.Flow.Value(MassFlow.Unit.MetricTonPerHour), 2))
        Assert.True(objResults.EnergyInFlash.Value(HeatLoad.Unit.KiloWatt) > 0D)
        Assert.True(objResults.EnergyInLiquid.Value(HeatLoad.Unit.KiloWatt) > 0D)
    End Sub

    ''' <summary>
    ''' A new blowdown, as AddNewBlowdown creates it, sends its flash to other heat recovery and recovers
    ''' its liquid, so the heat-recovery module is offered both as heating equipment.
    ''' </summary>
    <Fact>
    Public Sub Blowdown_NewBlowdownsFlashAndLiquidOfferedForHeatRecovery()
        Dim objController As BoilerRoomController = Nothing
        NewBoilerRoom(objController)
        Dim objBlowdown As New Blowdown("BL1", 0, 0, True, "", "", Nothing, "", enumFlashUtilisation.OtherHeatRecovery, True)
        objController.Project.BaseBoilerroom.Blowdowns.Add(objBlowdown)
        objController.Project.BaseBoilerroom.UpdateNames()
        BaseBoiler(objController).BlowdownName = "BL1"

        Dim lstNames As New List(Of String)
        For Each objExchanger As Framework.HeatExchange.Stream.Exchanger.AHRExchanger In objController.GenerateAvailableHeatingEquipments(False)
            lstNames.Add(CType(objExchanger, Framework.HeatExchange.Stream.Exchanger.EquipmentExchanger).Equipment.Name)
        Next

        Assert.Equal({objBlowdown.BlowdownFlash.Name, objBlowdown.BlowdownLiquid.Name}, lstNames)
    End Sub

    ''' <summary>
    ''' Two blowdowns in the room, B1's BL1 the first: its temperature before heat recovery edited after its
    ''' results were shown, the flash it gives follows the edit.
    ''' </summary>
    <Fact>
    Public Sub Blowdown_EditOfTheFirstOfTwoBlowdownsIsRecalculated()
        Dim objController As BoilerRoomController = Nothing
        NewBoilerRoom(objController)
        Dim objBlowdown As New Blowdown("BL1", 0, 0, True, "", "", Nothing, "", enumFlashUtilisation.OtherHeatRecovery, True)
        objController.Project.BaseBoilerroom.Blowdowns.Add(objBlowdown)
        objController.Project.BaseBoilerroom.Blowdowns.Add(New Blowdown("BL2", 0, 0, True, "", "", Nothing, "", enumFlashUtilisation.OtherHeatRecovery, True))
        objController.Project.BaseBoilerroom.UpdateNames()
        BaseBoiler(objController).BlowdownName = "BL1"
        objBlowdown.TemperatureBeforeHeatRecovery = New Temperature(190D, Temperature.Unit.Celsius)
        Dim decFlashAt190 As Decimal = objController.BlowdownCalculateActualResults(objBlowdown, True, False).EnergyInFlash.Value(HeatLoad.Unit.KiloWatt)

        objBlowdown.TemperatureBeforeHeatRecovery = New Temperature(150D, Temperature.Unit.Celsius)
        Dim decFlashAt150 As Decimal = objController.BlowdownCalculateActualResults(objBlowdown, True, False).EnergyInFlash.Value(HeatLoad.Unit.KiloWatt)

        ' Less flash steam from water at 150 degC than at 190 degC.
        Assert.True(decFlashAt150 < decFlashAt190, decFlashAt150 & " < " & decFlashAt190)
    End Sub

    <Fact>
    Public Sub Deaerator_OnItsFeedwater_HeatsTheBoilersFeedwater()
        Dim objController As BoilerRoomController = Nothing
        NewBoilerRoom(objController)
        ' As AddNewDeaerator does, then the deaerator form's boiler list links B1 to it.
        Dim objDeaerator As New Deaerator("D1")
        objController.Project.BaseBoilerroom.Deaerators.Add(objDeaerator)
        objController.Project.BaseBoilerroom.UpdateNames()
        BaseBoiler(objController).DeaeratorName = "D1"
        BaseBoiler(objController).HasDeaeratorInPlace = True
        ' The deaerator form's new feedwater: the heat-recovery module creates the stream (name box answered).
        Dim objTimer As Timer = AnswerName("FW1")
        Dim objInput As StructInput = objController.AddNewFeedWater("D1", "")
        objTimer.Dispose()
        Assert.Equal("FW1", objInput.Name)
        objDeaerator = objController.Project.BaseBoilerroom.Deaerators.Find("D1")
        Assert.Equal("FW1", objDeaerator.FeedWaterName)

        Dim objResults As structDeaeratorActualResults = objController.DeaeratorCalculateActualResults(objDeaerator, True, False)

        ' All the boiler's feedwater goes through the deaerator, which heats it with steam.
        Assert.Equal(BaseBoiler(objController).BoilerFeedWaterFlow.Value(AbstractVolumeFlow.Unit.KiloPerSecond),
                     objResults.Flow.Value(MassFlow.Unit.KiloPerSecond), 3)
        Assert.True(objResults.TotalSteamUsed.Value(SteamProduction.Unit.MetricTonPerHour) > 0D)
        Assert.True(objResults.InletTemperature.Value(Temperature.Unit.Celsius) < objDeaerator.Temperature.Value(Temperature.Unit.Celsius))
    End Sub

    ''' <summary>
    ''' A deaerator venting 2 kg per tonne of feedwater: its steam use is the same whether or not the
    ''' boiler's production is handed in (B1 is no special case), the vent counted once.
    ''' </summary>
    <Fact>
    Public Sub Deaerator_SteamUsedCountsItsVentOnce()
        Dim objController As BoilerRoomController = Nothing
        NewBoilerRoom(objController)
        Dim objRoom As Boilerroom = objController.Project.BaseBoilerroom
        Dim objDeaerator As New Deaerator("D1")
        objDeaerator.VentEstimationMethod = VentFlowEstimation.TwoKilo
        objRoom.Deaerators.Add(objDeaerator)
        objRoom.UpdateNames()
        BaseBoiler(objController).DeaeratorName = "D1"
        BaseBoiler(objController).HasDeaeratorInPlace = True

        Dim decSteam As Decimal = objRoom.DeaeratorTotalSteamUsed(objDeaerator, False).Value(SteamProduction.Unit.KiloPerHour)
        Dim decWithProduction As Decimal = objRoom.DeaeratorTotalSteamUsed(objDeaerator, False, BaseBoiler(objController).SteamProduced).Value(SteamProduction.Unit.KiloPerHour)

        Assert.True(decSteam > 0D)
        Assert.Equal(decSteam, decWithProduction, 3)
    End Sub

    ''' <summary>
    ''' Two boilers, each on its own feed water with no condensate returned (100 % make-up): the
    ''' room's feed water flow is the two boilers' feed water.
    ''' </summary>
    <Fact>
    Public Sub FeedWaterTotalFlow_TwoMakeUpOnlyFeedWaters()
        Dim objController As BoilerRoomController = Nothing
        NewBoilerRoom(objController)
        Dim objRoom As Boilerroom = objController.Project.BaseBoilerroom
        Dim objB2 As New Boiler("B2")
        objRoom.Boilers.Add(objB2)
        objRoom.UpdateNames()
        objB2.ValidateEquipment("")
        Dim decBoilers As Decimal = 0D
        For Each objBoiler As Boiler In {BaseBoiler(objController), objB2}
            ' The boiler form's new feed water (name box answered), then its make-up share.
            Using AnswerName("FW" & objBoiler.Name)
                objController.AddNewFeedWater()
            End Using
            objBoiler.FeedWaterName = "FW" & objBoiler.Name
            Dim objStream As Framework.HeatExchange.Stream.BoilerStreams.FeedwaterStream = objController.HeatRecoveryTunnel.GetFeedwaterStream("FW" & objBoiler.Name, False)
            objStream.MakeUpPercentage = 100D
            objController.HeatRecoveryTunnel.UpdateHeatRecoveryStream(objStream, False, True)
            decBoilers += objBoiler.BoilerFeedWaterFlow.Value(AbstractVolumeFlow.Unit.KiloPerSecond)
        Next

        Assert.Equal(decBoilers, objRoom.FeedWaterTotalFlowRate(False).Value(MassFlow.Unit.KiloPerSecond), 3)
    End Sub

    <Fact>
    Public Sub CondensingEconomizer_OnTheBoilersFlueGas()
        Dim objController As BoilerRoomController = Nothing
        NewBoilerRoom(objController)
        Dim objEconomizer As New Economizer("E1")
        objController.Project.BaseBoilerroom.Economizers.Add(objEconomizer)
        objController.Project.BaseBoilerroom.UpdateNames()
        BaseBoiler(objController).EconomizerName = "E1"

        Dim objResults As structEconomizerActualResults = objController.EconomizerCalculateActualResults(objEconomizer, Nothing, True, False)

        ' The flue gas of B1 enters at 248 degC; natural-gas flue gas condenses below some 60 degC.
        Assert.Equal(248D, objResults.InletFlueGasTemperature.Value(Temperature.Unit.Celsius), 1)
        Assert.InRange(objResults.DewPoint.Value(Temperature.Unit.Celsius), 40D, 70D)
        Assert.True(objResults.TotalFlueGasFlow.Value(MassFlow.Unit.KiloPerHour) > 0D)
        Assert.True(objResults.EnergyAboveDewpoint.Value(HeatLoad.Unit.KiloWatt) > 0D)
        Assert.True(objResults.TotalEnergy.Value(HeatLoad.Unit.KiloWatt) > objResults.EnergyAboveDewpoint.Value(HeatLoad.Unit.KiloWatt))
        ' No stream heated by it yet.
        Assert.Equal("---", objResults.StreamName)
    End Sub

    <Fact>
    Public Sub FlashCondenser_EnergyInItsFlash()
        Dim objController As BoilerRoomController = Nothing
        NewBoilerRoom(objController)
        Dim objFlashCondenser As New FlashCondenser("FC1")
        objController.Project.BaseBoilerroom.FlashCondensers.Add(objFlashCondenser)
        objController.Project.BaseBoilerroom.UpdateNames()

        Dim objResults As structFlashCondenserActualResults = objController.FlashCondenserCalculateActualResults(objFlashCondenser, False)

        ' 5 t/h of flash steam from 110 degC condensed to 110 degC water: 5 t/h x some 2230 kJ/kg.
        Assert.Equal(5D, objResults.FlashFlow.Value(SteamProduction.Unit.MetricTonPerHour), 3)
        Assert.InRange(objResults.EnergyInFlash.Value(HeatLoad.Unit.KiloWatt), 3000D, 3200D)
    End Sub

    <Fact>
    Public Sub FlashCondensers_GroupedForThePinchKeepTheirDuty()
        Dim objController As BoilerRoomController = Nothing
        NewBoilerRoom(objController)
        ' FC1's flowrate is known (the heat recovery sets it to the flash steam flow), FC2's not yet.
        Dim objFC1 As New FlashCondenser("FC1")
        objFC1.Flowrate = objFC1.SteamFlow.Value(SteamProduction.Unit.KiloPerSecond)
        objController.Project.BaseBoilerroom.FlashCondensers.Add(objFC1)
        objController.Project.BaseBoilerroom.FlashCondensers.Add(New FlashCondenser("FC2"))
        objController.Project.BaseBoilerroom.UpdateNames()
        ' The pinch analysis takes the room's exchangers and groups the two flash condensers'.
        Dim objExchangers As ExchangerList = objController.GenerateHeatExchangers(False)
        Dim objGroup As New ExchangerList()
        objGroup.Add(objExchangers.Find("FC1"))
        objGroup.Add(objExchangers.Find("FC2"))

        Dim objResult As structExchanger = objController.CalculateGroupFlashCondenser(objGroup, False)

        ' Both condensers' duty (5 t/h of flash steam at 110 degC each), at FC1's 110 degC.
        Assert.Equal(objExchangers.Find("FC1").Duty + objExchangers.Find("FC2").Duty, objResult.Duty, 3)
        Assert.Equal(110D, objResult.HotInitialTemperature, 3)
        ' A group of FC2 alone has no flowrate to weight its temperature by: no result, the group keeps its own.
        objGroup.Remove("FC1")
        Assert.Equal(0D, objController.CalculateGroupFlashCondenser(objGroup, False).Duty)
    End Sub

    <Fact>
    Public Sub FlashCondenser_UnrecoveredFlashForThePinchCondensesAtAtmosphericPressure()
        Dim objController As BoilerRoomController = Nothing
        NewBoilerRoom(objController)
        ' 5 t/h of flash steam from liquid at 180 degC, not recovered: the pinch takes it as waste heat.
        Dim objFC1 As New FlashCondenser("FC1")
        objFC1.TemperatureBeforeFlash = New Temperature(180, Temperature.Unit.Celsius)
        objController.Project.BaseBoilerroom.FlashCondensers.Add(objFC1)
        objController.Project.BaseBoilerroom.UpdateNames()

        Dim objExchangers As ExchangerList = objController.GenerateHeatExchangers(False)

        ' Flashed to atmospheric pressure, the steam gives up the latent heat at 100 degC, some 2257 kJ/kg
        ' (about 3135 kW), not the 2015 kJ/kg of 180 degC (about 2800 kW).
        Assert.InRange(objExchangers.Find("FC1").Duty, 3100D, 3170D)
    End Sub

    <Fact>
    Public Sub HotWaterHeater_EfficiencyAndFuel()
        Dim objController As BoilerRoomController = Nothing
        NewBoilerRoom(objController)
        ' As AddNewBoilerOrWaterHeater does for the hot-water choice, then its form validates it.
        Dim objHeater As New WaterHeater("WH1")
        objHeater.ContentType = enumWaterHeaterContentType.Water
        objController.Project.BaseBoilerroom.WaterHeaters.Add(objHeater)
        objController.Project.BaseBoilerroom.UpdateNames()
        objHeater.ValidateEquipment("")

        Dim objResults As structWaterHeaterActualResults = objController.WaterheaterCalculateActualResults(objHeater, False)

        Assert.True(objResults.Recalculated)
        Assert.InRange(objResults.Efficiency, 60D, 99D)
        Assert.Equal(100D - objResults.Efficiency, objResults.HeatLosses)
        Assert.True(objResults.FuelConsumptionKW.Value(HeatLoad.Unit.KiloWatt) > 0D)
        Assert.True(objResults.AnnualCost > 0D)
    End Sub

    <Fact>
    Public Sub CopyBaseToProposed_ProposedRoomGetsItsOwnCopies()
        Dim objController As BoilerRoomController = Nothing
        NewBoilerRoom(objController)
        objController.Project.BaseBoilerroom.Blowdowns.Add(New Blowdown("BL1"))
        objController.Project.BaseBoilerroom.UpdateNames()
        BaseBoiler(objController).BlowdownName = "BL1"
        BaseBoiler(objController).OperatingHours = 6000D

        ' The main controller's project copy calls each module's copy this way.
        objController.CopyBaseToProposed(True)

        Dim objProposed As Boilerroom = objController.Project.ProposedBoilerroom
        Dim objBoiler As Boiler = objProposed.Boilers.Find("B1")
        Assert.NotNull(objBoiler)
        Assert.NotSame(BaseBoiler(objController), objBoiler)
        Assert.Equal(6000D, objBoiler.OperatingHours)
        Assert.Equal("BL1", objBoiler.BlowdownName)
        Assert.NotNull(objProposed.Blowdowns.Find("BL1"))
        Assert.Equal(objController.BoilerCalculateActualResult(BaseBoiler(objController), False).BoilerFuelToSteamEfficiency,
                     objController.BoilerCalculateActualResult(objBoiler, True).BoilerFuelToSteamEfficiency, 3)

        ' One equipment back: the proposed boiler's edit goes to the base.
        objBoiler.OperatingHours = 5000D
        objController.CopyEquipmentProposedToBase("B1", False)
        Assert.Equal(5000D, BaseBoiler(objController).OperatingHours)
    End Sub

    <Fact>
    Public Sub FeedwaterFinalTemperature_EachRoomItsOwn()
        Dim objController As BoilerRoomController = Nothing
        NewBoilerRoom(objController)
        objController.CopyBaseToProposed(True)
        ' The proposed B1 gets a feedwater heater that brings its water to 80 degC.
        Dim objProposedBoiler As Boiler = objController.Project.ProposedBoilerroom.Boilers.Find("B1")
        objProposedBoiler.HasWaterHeater = True
        objProposedBoiler.WaterHeaterTargetTemperature = New Temperature(80D, Temperature.Unit.Celsius)
        objProposedBoiler.ValidateEquipment("")

        ' The boiler forms ask for each room's B1 in turn.
        Dim decBase As Decimal = objController.CalculateBoilerFeedwaterFinalTemperature(BaseBoiler(objController), False).Value(Temperature.Unit.Celsius)
        Dim decProposed As Decimal = objController.CalculateBoilerFeedwaterFinalTemperature(objProposedBoiler, True).Value(Temperature.Unit.Celsius)

        Assert.Equal(objController.Project.ProposedBoilerroom.BoilerFeedWaterFinalTemp(objProposedBoiler, True).Value(Temperature.Unit.Celsius), decProposed, 3)
        Assert.NotEqual(decBase, decProposed)
    End Sub

    <Fact>
    Public Sub ResultsSummary_LinesCompareTheRooms()
        Dim objController As BoilerRoomController = Nothing
        NewBoilerRoom(objController)
        objController.CopyBaseToProposed(True)
        ' The proposed boiler runs 6000 h a year instead of 8760.
        Dim objProposedBoiler As Boiler = objController.Project.ProposedBoilerroom.Boilers.Find("B1")
        objProposedBoiler.OperatingHours = 6000D
        objProposedBoiler.ValidateEquipment("")

        Dim lstLines As List(Of AbstractLineNode) = objController.ResultsSummaryLines()

        Assert.Equal(16, lstLines.Count)
        ' The first line is the steam production, with one line per boiler under it.
        Dim objSteam As MeasureLineNode = CType(lstLines(0), MeasureLineNode)
        Assert.Equal(25D, objSteam.Base.Value(SteamProduction.Unit.MetricTonPerHour), 3)
        Assert.Equal(25D, objSteam.Proposed.Value(SteamProduction.Unit.MetricTonPerHour), 3)
        Assert.Equal("B1", objSteam.Nodes.Single().Topic)
        ' The last line, the annual fuel cost, follows the hours: 6000 / 8760 of the base's.
        Dim objCost As AbstractLineNode = lstLines(15)
        Assert.InRange(Decimal.Parse(objCost.ProposedToString) / Decimal.Parse(objCost.BaseToString), 0.684D, 0.686D)
        For Each objLine As AbstractLineNode In lstLines
            Assert.False(String.IsNullOrEmpty(objLine.Topic))
            Assert.False(String.IsNullOrEmpty(objLine.BaseToString))
        Next

        ' The results summary form shows these lines (the tree's and the toolbar's results summary).
        objController.AddBoilerResults()
        Assert.True(objController.ContainForm(ResourcesUtil.GetString(1033)))
    End Sub

    ''' <summary>
    ''' The proposed room, a copy of the base, has the same primary boiler: it still produces 25 t/h when
    ''' it takes steam to pulverize its fuel (0.2 kg per kg of fuel), as much in both rooms.
    ''' </summary>
    <Fact>
    Public Sub CopyBaseToProposed_PrimaryBoilerPulverizingItsFuelKeepsItsProduction()
        Dim objController As BoilerRoomController = Nothing
        NewBoilerRoom(objController)
        BaseBoiler(objController).PulverizationRatio = 0.2D

        objController.CopyBaseToProposed(True)

        Dim objProposedBoiler As Boiler = objController.Project.ProposedBoilerroom.Boilers.Find("B1")
        Assert.Equal(25D, objProposedBoiler.SteamProduced.Value(SteamProduction.Unit.MetricTonPerHour), 2)
    End Sub

    ''' <summary>
    ''' A second boiler, B2 (25 t/h), preheats its combustion air with steam, to 80 degC in the base and
    ''' to 120 degC in the proposed room: the proposed primary boiler, B1, makes up the extra steam that
    ''' B2's preheater takes at B2's production.
    ''' </summary>
    <Fact>
    Public Sub ProposedPrimaryBoiler_MakesUpTheSteamOfAnotherBoilersAirPreheater()
        Dim objController As BoilerRoomController = Nothing
        NewBoilerRoom(objController)
        Dim objBoiler As New Boiler("B2")
        objController.Project.BaseBoilerroom.Boilers.Add(objBoiler)
        objController.Project.BaseBoilerroom.UpdateNames()
        objBoiler.Combustion.IsUsingSteamAirPreheating = True
        objBoiler.Combustion.SteamAirPreheatingFinalTemperature = New Temperature(80D, Temperature.Unit.Celsius)
        objBoiler.ValidateEquipment("")
        objController.CopyBaseToProposed(True)
        Dim objProposed As Boilerroom = objController.Project.ProposedBoilerroom
        objProposed.Boilers.Find("B2").Combustion.SteamAirPreheatingFinalTemperature = New Temperature(120D, Temperature.Unit.Celsius)
        objProposed.ResetCalcul()

        Dim decBase As Decimal = objController.Project.BaseBoilerroom.CombustionAirPreheatingSteamConsumption(objBoiler, False).Value(SteamProduction.Unit.MetricTonPerHour)
        Dim decProposed As Decimal = objProposed.CombustionAirPreheatingSteamConsumption(objProposed.Boilers.Find("B2"), True).Value(SteamProduction.Unit.MetricTonPerHour)
        Assert.True(decProposed > decBase + 0.1D)
        Assert.Equal(25D + decProposed - decBase, objProposed.Boilers.Find("B1").SteamProduced.Value(SteamProduction.Unit.MetricTonPerHour), 2)
    End Sub

    <Fact>
    Public Sub LoadAllEquipment_BuildsEveryEquipmentsForm()
        Dim objController As BoilerRoomController = Nothing
        NewBoilerRoom(objController)
        Dim objRoom As Boilerroom = objController.Project.BaseBoilerroom
        objRoom.Blowdowns.Add(New Blowdown("BL1"))
        objRoom.Deaerators.Add(New Deaerator("D1"))
        objRoom.Economizers.Add(New Economizer("E1"))
        objRoom.FlashCondensers.Add(New FlashCondenser("FC1"))
        objRoom.WaterHeaters.Add(New WaterHeater("WH1"))
        objRoom.UpdateNames()

        ' As on opening a project: each form is built, given its equipment and joined to the controller.
        objController.LoadAllEquipment()

        For Each strName As String In {"B1", "BL1", "D1", "E1", "FC1", "WH1"}
            Assert.True(objController.ContainForm(strName), strName)
        Next
    End Sub

    ''' <summary>
    ''' A new hot-water heater's form, its fuel list without a selection: its heating type picked, then
    ''' its fields typed one by one (the air temperature before the humidity). Each edit reaches the
    ''' heater, which then computes.
    ''' </summary>
    <Fact>
    Public Sub HotWaterHeater_NewHeatersFormTakesItsEdits()
        Dim objController As BoilerRoomController = Nothing
        NewBoilerRoom(objController)
        objController.Project.BaseBoilerroom.WaterHeaters.Add(New WaterHeater("WH1") With {.ContentType = enumWaterHeaterContentType.Water})
        Dim objForm As frmWaterHeater = CType(LoadForm(objController, "WH1"), frmWaterHeater)

        CType(objForm.Controls.Find("cboBaseHeatingType", True)(0), ComboBox).SelectedIndex = 0
        For Each strField As String In {"Flow=300", "TemperatureIn=60", "TemperatureOut=80", "CpIn=4.19", "CpOut=4.19", "CombustionAirTemperature=25",
                                        "RelativeHumidity=50", "OptionalOperatingHours=6000", "MakeupWaterTemperature=15", "ReturnPercentage=100"}
            objForm.Controls.Find("txtBase" & strField.Split("="c)(0), True)(0).Text = strField.Split("="c)(1)
            objForm.BaseEquipmentChanged(objForm, EventArgs.Empty)
        Next

        Dim objResults As structWaterHeaterActualResults = objController.WaterheaterCalculateActualResults(objForm.Base, False)
        Assert.True(objResults.Recalculated)
        ' 300 l/min of water heated 20 K takes some 420 kW of heat.
        Assert.InRange(objResults.FuelConsumptionKW.Value(HeatLoad.Unit.KiloWatt) * objResults.Efficiency / 100D, 400D, 440D)
    End Sub

    ''' <summary>
    ''' The boiler band's room copy, proposed to base, with B1 in both rooms (the proposed one the
    ''' primary boiler), D1 in both and B2 in the base only, each with its form.
    ''' </summary>
    <Fact>
    Public Sub CopyRoomProposedToBase_BaseTakesTheProposedRoom()
        Dim objController As BoilerRoomController = Nothing
        NewBoilerRoom(objController)
        objController.Project.BaseBoilerroom.Deaerators.Add(New Deaerator("D1"))
        objController.CopyBaseToProposed(True)
        objController.Project.ProposedBoilerroom.Deaerators.Find("D1").Temperature = New Temperature(115D, Temperature.Unit.Celsius)
        objController.Project.BaseBoilerroom.Boilers.Add(New Boiler("B2"))
        For Each strName As String In {"B1", "B2", "D1"}
            LoadForm(objController, strName)
        Next

        objController.CopyProposedToBase(True)

        Assert.Null(objController.Project.BaseBoilerroom.Boilers.Find("B2"))
        ' Only the proposed primary boiler takes its production from the other room.
        Assert.False(BaseBoiler(objController).IsSpecialCase)
        Assert.Equal(25D, objController.BoilerCalculateActualResult(BaseBoiler(objController), False).SteamProduction.Value(SteamProduction.Unit.MetricTonPerHour), 3)
        ' The deaerator form's base side holds the base room's new deaerator.
        Assert.Equal(115D, CType(FormOf(objController, "D1"), frmDeaerator).Base.Temperature.Value(Temperature.Unit.Celsius), 3)
    End Sub

    ''' <summary>
    ''' The deaerator form's feed water list offers the new feed water, which the heat-recovery module
    ''' creates (name box answered) and the deaerator takes.
    ''' </summary>
    <Fact>
    Public Sub Deaerator_NewFeedWaterFromItsFormsList()
        Dim objController As BoilerRoomController = Nothing
        NewBoilerRoom(objController)
        objController.Project.BaseBoilerroom.Deaerators.Add(New Deaerator("D1"))
        Dim objForm As Form = LoadForm(objController, "D1")
        objForm.Show()
        Dim objList As ComboBox = CType(objForm.Controls.Find("cboBaseFeedWaterName", True)(0), ComboBox)

        Using AnswerName("FW1")
            objList.SelectedItem = ResourcesUtil.GetString(902)
        End Using

        Assert.Equal("FW1", objController.Project.BaseBoilerroom.Deaerators.Find("D1").FeedWaterName)
        objForm.Dispose()
    End Sub

    ''' <summary>
    ''' The boiler form's fuel volume line shows the fuel's volume (natural gas, some 0.7 kg/m3).
    ''' </summary>
    <Fact>
    Public Sub SteamBoiler_FuelVolumeLineShowsTheVolume()
        Dim objController As BoilerRoomController = Nothing
        NewBoilerRoom(objController)
        Dim objResults As structBoilerActualResults = objController.BoilerCalculateActualResult(BaseBoiler(objController), False)
        Dim objVolume As MeasureLineNode = CType(New structBoilerLineNodes(objResults, objResults, objController).AnnualFuelConsumption.Nodes(0), MeasureLineNode)
        objVolume.Unit = AbstractVolumeFlow.Unit.CubicMetrePerHour

        Dim decExpected As Decimal = objResults.FuelMassFlowCalcul.Value(MassFlow.Unit.KiloPerHour) / BaseBoiler(objController).Fuel.Density.Value(Density.Unit.KiloPerCubicMeter)
        Assert.InRange(Decimal.Parse(objVolume.BaseToString), decExpected - 1D, decExpected + 1D)
    End Sub

    ''' <summary>
    ''' The boiler form's highlighted panels: under Mono a panel can get a MouseLeave without a
    ''' MouseEnter (shown under a still cursor, as when a tab closes over it).
    ''' </summary>
    <Fact>
    Public Sub SteamBoiler_FormPanelLeftWithoutBeingEntered()
        Dim objController As BoilerRoomController = Nothing
        NewBoilerRoom(objController)
        Dim objForm As Form = LoadForm(objController, "B1")
        objForm.Show()
        Dim objPanel As Control = objForm.Controls.Find("PanelSteamProduction", True)(0)

        GetType(Control).GetMethod("OnMouseLeave", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(objPanel, {EventArgs.Empty})

        objForm.Dispose()
    End Sub

    ''' <summary>
    ''' The equipment report of a hot-water heater that only the proposed room holds: the base
    ''' column shows no values, the proposed column the heater's.
    ''' </summary>
    <Fact>
    Public Sub HotWaterHeater_ReportOfAHeaterInTheProposedRoomOnly()
        Dim objController As BoilerRoomController = Nothing
        NewBoilerRoom(objController)
        Dim objHeater As New WaterHeater("WH1") With {.ContentType = enumWaterHeaterContentType.Water}
        objController.Project.ProposedBoilerroom.WaterHeaters.Add(objHeater)
        Dim objDocument As New MigraDocCore.DocumentObjectModel.Document()
        objDocument.AddSection()

        objController.BuildEquipmentReport(objDocument, "WH1")

        ' The input table's fuel row (after its heading and the heating type).
        Dim objFuelRow As MigraDocCore.DocumentObjectModel.Tables.Row = objDocument.LastSection.Elements.OfType(Of MigraDocCore.DocumentObjectModel.Tables.Table)().First().Rows(2)
        Dim lstCells As New List(Of String)
        For intCell As Integer = 2 To 3
            lstCells.Add(String.Concat(CType(objFuelRow.Cells(intCell).Elements(0), MigraDocCore.DocumentObjectModel.Paragraph).Elements.OfType(Of MigraDocCore.DocumentObjectModel.Text)().Select(Function(t) t.Content)))
        Next
        Assert.Equal({"---", objHeater.Fuel.Name}, lstCells)
    End Sub

    ''' <summary>
    ''' The boiler form's hash of the base feed water (FW1, in both rooms) follows the base room's
    ''' make-up water, not the proposed room's.
    ''' </summary>
    <Fact>
    Public Sub SteamBoiler_BaseFeedwaterHashFollowsTheBaseMakeUp()
        Dim objController As BoilerRoomController = Nothing
        NewBoilerRoom(objController)
        Using AnswerName("FW1")
            objController.AddNewFeedWater()
        End Using
        Dim objForm As frmBoiler = CType(LoadForm(objController, "B1"), frmBoiler)
        Dim objFeedwater As Framework.HeatExchange.Stream.BoilerStreams.FeedwaterStream = objController.HeatRecoveryTunnel.GetFeedwaterStream("FW1", False)
        Dim intHash As Integer = objForm.CalculateFeedwaterStreamHashCode(objFeedwater, False)

        objController.HeatRecoveryTunnel.GetMakeUpStream(True, "", "FW1").InitialTemperature = New Temperature(20D, Temperature.Unit.Celsius)
        Assert.Equal(intHash, objForm.CalculateFeedwaterStreamHashCode(objFeedwater, False))
        objController.HeatRecoveryTunnel.GetMakeUpStream(False, "", "FW1").InitialTemperature = New Temperature(20D, Temperature.Unit.Celsius)
        Assert.NotEqual(intHash, objForm.CalculateFeedwaterStreamHashCode(objFeedwater, False))
    End Sub

    ''' <summary>
    ''' Two boiler economizers that differ only in their next stage or their stream's maximum
    ''' temperature are not equal, as their hash codes differ.
    ''' </summary>
    <Fact>
    Public Sub Economizer_OtherNextStageOrMaxTemperature_NotEqual()
        Assert.False(New Economizer("E1") With {.EconomizerName = "E2"}.Equals(New Economizer("E1")))
        Assert.False(New Economizer("E1") With {.StreamMaxTemperature = New Temperature(90D, Temperature.Unit.Celsius)}.Equals(New Economizer("E1")))
    End Sub

End Class
