Imports GalviNor.Integration
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.ThermalEquipment
Imports GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace
Imports GalviNor.Integration.Framework.ThermalEquipment.Economizer
Imports GalviNor.Integration.Framework.ThermalEquipment.ThermalEquipment_Model
Imports GalviNor.Integration.Framework.ThermalEquipment.ThermalEquipment_Room
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units

''' <summary>
''' The direct furnace and its economizer through the main controller's thermal-equipment controller
''' and the rooms, as the program joins them (AddNewThermalEquipment puts a furnace with one burner in the
''' model, the furnace form asks the room for its results).
''' </summary>
Public Class ThermalEquipmentTests

    ''' <summary>
    ''' The base case's furnace F1: a new direct furnace (140 t/h of carbon steel from 25 to 1100 degC, flue gas
    ''' at 800 degC with 3 % O2) with the one natural-gas burner (136 MMBTU/h) it is created with, and its walls
    ''' (8000 sq ft at 55 degC).
    ''' </summary>
    Private Shared Function NewFurnace(ByRef Controller As ThermalEquipmentController) As DirectFurnace
        Dim objMain As New MainController()
        Controller = objMain.ThermalEquipmentController
        Dim objFurnace As New DirectFurnace("F1")
        objFurnace.Burners.Add(New BurnerInformation)
        objFurnace.HasWalls = True
        objFurnace.ValidateEquipment("")
        BaseModel(Controller).UpdateEquipment(objFurnace)
        Return objFurnace
    End Function

    ''' <summary>
    ''' The same furnace F1 heated by 40 MW of electricity instead of its burner.
    ''' </summary>
    Private Shared Function NewElectricFurnace(ByRef Controller As ThermalEquipmentController) As DirectFurnace
        Dim objFurnace As DirectFurnace = NewFurnace(Controller)
        objFurnace.Burners.Clear()
        objFurnace.ElectricRatedPower = New HeatLoad(40000D, HeatLoad.Unit.KiloWatt)
        objFurnace.ElectricRatedPowerPercentage = 100D
        objFurnace.ValidateEquipment("")
        BaseModel(Controller).UpdateEquipment(objFurnace)
        Return objFurnace
    End Function

    Private Shared Function BaseModel(Controller As ThermalEquipmentController) As ThermalEquipmentModel
        Return CType(Controller.ModelBase, ThermalEquipmentModel)
    End Function

    <Fact>
    Public Sub DirectFurnace_ActualAndLossesResults()
        Dim objController As ThermalEquipmentController = Nothing
        Dim objFurnace As DirectFurnace = NewFurnace(objController)
        Assert.True(objFurnace.IsValid)

        ' As the furnace form computes them.
        Dim objResults As structDirectFurnaceActualResults = ThermalEquipmentRoom.DirectFurnaceCalculateActualResults(objFurnace)
        Dim objLosses As structDirectFurnaceLossesResults = CType(BaseModel(objController).Room, ThermalEquipmentRoom).DirectFurnaceCalculateLossesResults(objFurnace)

        ' The burner's 136 MMBTU/h (39.9 MW) is the furnace's whole consumption.
        Assert.InRange(objResults.OverallEnergyConsumption.Value(HeatLoad.Unit.KiloWatt), 39800D, 39900D)
        Assert.Equal(objResults.OverallEnergyConsumption.Value(HeatLoad.Unit.KiloWatt), objResults.FossilFuelConsumption.Value(HeatLoad.Unit.KiloWatt), 3)
        ' The steel takes 140 t/h x 0.49 kJ/kg.K x 1075 K = 20.5 MW.
        Assert.Equal(140D, objResults.ProductFlowrate.Value(MassFlow.Unit.MetricTonPerHour), 3)
        Assert.InRange(objResults.ProductEnergy.Value(HeatLoad.Unit.KiloWatt), 20000D, 21000D)
        Assert.InRange(objResults.OverallEfficiency, 1D, 99D)
        Assert.Equal(800D, objResults.FluegasTemperature.Value(Temperature.Unit.Celsius), 1)
        Assert.True(objResults.EnergyAvailableInFluegas.Value(HeatLoad.Unit.KiloWatt) > 0D)
        Assert.True(objResults.CostAnnualOperating > 0D)

        ' Losses: the flue gas carries most; walls warmer than the air lose some.
        Assert.True(objLosses.TotalLossesFromFlueGases.Value(HeatLoad.Unit.KiloWatt) > 0D)
        Assert.True(objLosses.TotalRadiationLosses.Value(HeatLoad.Unit.KiloWatt) > 0D)
        Assert.True(objLosses.TotalLosses.Value(HeatLoad.Unit.KiloWatt) >= objLosses.TotalRadiationLosses.Value(HeatLoad.Unit.KiloWatt))
    End Sub

    <Fact>
    Public Sub FurnaceEconomizer_OnTheFurnacesFlueGas()
        Dim objController As ThermalEquipmentController = Nothing
        Dim objFurnace As DirectFurnace = NewFurnace(objController)
        ' As AddNewEconomizer does, then the economizer form links the furnace to it.
        Dim objEconomizer As New FurnaceEconomizer("E1")
        BaseModel(objController).UpdateEquipment(objEconomizer)
        objFurnace.EconomizerName = "E1"
        BaseModel(objController).UpdateEquipment(objFurnace)

        Dim objResults As structEconomizerActualResults = objController.EconomizerCalculateActualResults(objEconomizer, Nothing, True, False)

        ' The furnace's flue gas enters at 800 degC.
        Assert.Equal(800D, objResults.InletFlueGasTemperature.Value(Temperature.Unit.Celsius), 1)
        Assert.InRange(objResults.DewPoint.Value(Temperature.Unit.Celsius), 30D, 80D)
        Assert.True(objResults.TotalFlueGasFlow.Value(MassFlow.Unit.KiloPerHour) > 0D)
        Assert.True(objResults.TotalEnergy.Value(HeatLoad.Unit.KiloWatt) > objResults.EnergyAboveDewpoint.Value(HeatLoad.Unit.KiloWatt))
        Assert.True(objResults.EnergyAboveDewpoint.Value(HeatLoad.Unit.KiloWatt) > 0D)
    End Sub

    <Fact>
    Public Sub SummaryReport_BaseAgainstProposed()
        Dim objController As ThermalEquipmentController = Nothing
        Dim objFurnace As DirectFurnace = NewFurnace(objController)
        ' The proposed furnace makes 10 % more steel.
        Dim objProposed As New DirectFurnace(objFurnace)
        objProposed.FlowLoadIn = New MassFlow(154D, MassFlow.Unit.MetricTonPerHour)
        objProposed.FlowLoadOut = New MassFlow(154D, MassFlow.Unit.MetricTonPerHour)
        objProposed.ValidateEquipment("")
        CType(objController.ModelProposed, ThermalEquipmentModel).UpdateEquipment(objProposed)

        Dim objReport As frmFurnaceResults.ThermalEquipmentSummaryReport = objController.CalculateActualSummaryReport()

        Dim objProduction As MeasureLineNode = CType(objReport.LineProduction, MeasureLineNode)
        Assert.Equal(140D, objProduction.Base.Value(MassFlow.Unit.MetricTonPerHour), 3)
        Assert.Equal(154D, objProduction.Proposed.Value(MassFlow.Unit.MetricTonPerHour), 3)
        Assert.Equal("F1", objProduction.Nodes.Single().Topic)
        For Each objLine As AbstractLineNode In {objReport.LineEnergyConsumption, objReport.LineEnergyUsageEfficiency,
                                                  objReport.LineWallsLosses, objReport.LineCO2Emissions, objReport.LineEnergyAnnualCost}
            Assert.NotNull(objLine)
            Assert.False(String.IsNullOrEmpty(objLine.Topic))
            Assert.False(String.IsNullOrEmpty(objLine.BaseToString))
            Assert.False(String.IsNullOrEmpty(objLine.ProposedToString))
        Next

        ' The results summary form shows this report (the tree's results summary node).
        objController.ShowControllerTreeItem("", "node" & ResourcesUtil.GetString("ResultsSummary_ThermalEquipment"), False)
    End Sub

    <Fact>
    Public Sub ProposedEnergyInput_MainBurnerFollowsTheProduct()
        Dim objController As ThermalEquipmentController = Nothing
        Dim objFurnace As DirectFurnace = NewFurnace(objController)
        ' The proposed furnace makes 10 % more steel, so its burner (at 100 % in the base case) goes to 110 %.
        Dim objProposed As New DirectFurnace(objFurnace)
        objProposed.FlowLoadIn = New MassFlow(154D, MassFlow.Unit.MetricTonPerHour)
        objProposed.FlowLoadOut = New MassFlow(154D, MassFlow.Unit.MetricTonPerHour)
        objProposed.ValidateEquipment("")

        Dim objMethod As Reflection.MethodInfo = GetType(Framework.MBo_EnergyInput_ProposedCase).GetMethod("UpdateEnergyInput", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim objResult As DirectFurnace = CType(objMethod.Invoke(New Framework.MBo_EnergyInput_ProposedCase(), {objFurnace, objProposed}), DirectFurnace)

        Assert.Equal(110D, objResult.Burners(0).RatedPowerPercentage, 3)
    End Sub

    <Fact>
    Public Sub FurnaceLossesTree_OpeningsAndRadiationRowsHaveTheirOwnTags()
        Dim objController As ThermalEquipmentController = Nothing
        Dim objFurnace As DirectFurnace = NewFurnace(objController)
        Dim objLosses As structDirectFurnaceLossesResults = CType(BaseModel(objController).Room, ThermalEquipmentRoom).DirectFurnaceCalculateLossesResults(objFurnace)

        ' Each row's tag is the id its unit is read with: openings total, radiation, cooling circuits.
        Dim objTree As New structDirectFurnaceFluegasesLineNodes(objLosses, objLosses, objController)
        Assert.Equal({enumDirectFurnace.TotalLossesOpenings, enumDirectFurnace.TotalRadiationLosses, enumDirectFurnace.TotalCoolingCircuitLosses},
                     objTree.TotalLosses.Nodes.Select(Function(n) CType(CType(n, MeasureLineNode).Tag, enumDirectFurnace)).ToArray())
    End Sub

    <Fact>
    Public Sub ShowEquipment_BuildsTheFurnaceAndEconomizerForms()
        Dim objController As ThermalEquipmentController = Nothing
        NewFurnace(objController)
        BaseModel(objController).UpdateEquipment(New FurnaceEconomizer("E1"))

        ' As the heat-recovery links and the results lines open them: each form is built, given its
        ' equipment and joined to the controller.
        objController.ShowEquipment("F1")
        objController.ShowEquipment("E1")
    End Sub

    <Fact>
    Public Sub ElectricFurnace_TotalLossesCountTheWalls()
        Dim objController As ThermalEquipmentController = Nothing
        Dim objFurnace As DirectFurnace = NewElectricFurnace(objController)

        Dim objLosses As structDirectFurnaceLossesResults = CType(BaseModel(objController).Room, ThermalEquipmentRoom).DirectFurnaceCalculateLossesResults(objFurnace)

        Assert.True(objLosses.TotalRadiationLosses.Value(HeatLoad.Unit.KiloWatt) > 0D)
        Assert.True(objLosses.TotalLosses.Value(HeatLoad.Unit.KiloWatt) >= objLosses.TotalRadiationLosses.Value(HeatLoad.Unit.KiloWatt))
    End Sub

    <Fact>
    Public Sub ProposedBurnerRatedAtZero_GetsNoLoadPercentage()
        Dim objController As ThermalEquipmentController = Nothing
        Dim objFurnace As DirectFurnace = NewFurnace(objController)
        ' The proposed furnace's only burner is rated at 0 kW, so nothing of the base energy is covered.
        Dim objProposed As New DirectFurnace(objFurnace)
        objProposed.Burners(0).RatedPower = New HeatLoad(0D, HeatLoad.Unit.KiloWatt)
        objProposed.ValidateEquipment("")

        Dim objCalculator As New FurnaceCombustionFlowrateCalculation(objController.HeatRecoveryTunnel)
        objCalculator.UpdatePowerRatingPercentage(objFurnace, objProposed)

        Assert.Equal(0D, objProposed.Burners(0).RatedPowerPercentage)
    End Sub

    <Fact>
    Public Sub BurnerPanel_KeepsTheFuelOnTheNextBaseEdit()
        Dim objController As ThermalEquipmentController = New MainController().ThermalEquipmentController
        ' The furnace form's first burner panel shows a natural-gas burner; the user then edits one of its boxes.
        Dim objPanel As New ucBurnerInfo()
        objPanel.Initialize(objController, GalviNor.Combustion.Fuel.Fuels.GenerateFuelNameList(False).ToList(), 0)
        objPanel.Base = New BurnerInformation
        objPanel.RefreshBase()

        objPanel.ValidateBase()

        Assert.NotNull(objPanel.Base.Fuel)
        Assert.Equal(GalviNor.Combustion.Fuel.Fuels.NaturalGas.Name, objPanel.Base.Fuel.Name)
    End Sub

    <Fact>
    Public Sub CoolingCircuitPanel_KeepsAFractionalFlowOnTheNextEdit()
        Dim objController As ThermalEquipmentController = New MainController().ThermalEquipmentController
        ' A cooling circuit of 12.5 (in the flow unit the panel shows); the panel shows it, then the user edits one of
        ' its boxes.
        Dim objUnit As AbstractVolumeFlow.Unit = CType(objController.UnitManager.GetUnitFor(Framework.BaseFramework.BaseEquipmentType.DIRECTFURNANCE, enumDirectFurnace.CoolingCircuitFlowrate), AbstractVolumeFlow.Unit)
        Dim objCircuit As New DirectFurnaceCoolingCircuit()
        objCircuit.Flowrate = New VolumeFlowLiquid(12.5D, Density.GenerateWaterDensity(New Temperature(25D, Temperature.Unit.Celsius)), objUnit)
        Dim objPanel As New ucCoolingCircuit()
        objPanel.Initialize(objController, 0)
        objPanel.Base = objCircuit
        objPanel.RefreshBase()

        objPanel.ValidateBase()

        Assert.Equal(12.5D, objPanel.Base.Flowrate.Value(objUnit), 6)
    End Sub

    <Fact>
    Public Sub ElectricFurnace_AnnualElectricityInGigajoules()
        Dim objController As ThermalEquipmentController = Nothing
        Dim objFurnace As DirectFurnace = NewElectricFurnace(objController)

        Dim objResults As structDirectFurnaceActualResults = ThermalEquipmentRoom.DirectFurnaceCalculateActualResults(objFurnace)

        ' kW x h / 1000 = MWh a year, as the overall annual consumption counts it.
        Dim decMWh As Decimal = objResults.ElectricityConsumption.Value(HeatLoad.Unit.KiloWatt) * objFurnace.OperatingHours / 1000D
        Assert.True(decMWh > 0D)
        Assert.Equal(decMWh, objResults.AnnualElectricityConsumption.Value(FuelConsumption.Unit.MegaWattHours), 0)
    End Sub

    <Fact>
    Public Sub DirectFurnace_EnergyLossesAreTheSumOfTheirShares()
        Dim objController As ThermalEquipmentController = Nothing
        Dim objFurnace As DirectFurnace = NewFurnace(objController)

        Dim objResults As structDirectFurnaceActualResults = ThermalEquipmentRoom.DirectFurnaceCalculateActualResults(objFurnace)

        ' The energy losses row is the sum of the rows listed under it, the dry flue gas first.
        Assert.True(objResults.PercentageDryGasLosses > 0D)
        Assert.Equal(objResults.PercentageDryGasLosses + objResults.PercentageWetGasLosses + objResults.PercentageCOLosses +
                     objResults.PercentageH2Losses + objResults.PercentageCoolingCircuitLosses + objResults.PercentageWallsLosses +
                     objResults.PercentageOpeningLosses, objResults.PercentageEnergyLosses, 3)
    End Sub

    <Fact>
    Public Sub DirectFurnace_CoolingCircuitLossesInKilowatts()
        Dim objController As ThermalEquipmentController = Nothing
        Dim objFurnace As DirectFurnace = NewFurnace(objController)
        ' One cooling circuit: 100 L/min of water from 12 to 36 degC, about 167 kW.
        objFurnace.IsUsingCoolingCircuit = True
        objFurnace.CoolingCircuits.Add(New DirectFurnaceCoolingCircuit(1))
        objFurnace.ValidateEquipment("")
        BaseModel(objController).UpdateEquipment(objFurnace)

        Dim objLosses As structDirectFurnaceLossesResults = CType(BaseModel(objController).Room, ThermalEquipmentRoom).DirectFurnaceCalculateLossesResults(objFurnace)

        Dim decCircuit As Decimal = objFurnace.CoolingCircuits(0).CalculateEnergy.Value(HeatLoad.Unit.KiloWatt)
        Assert.InRange(decCircuit, 160D, 175D)
        Assert.Equal(decCircuit, objLosses.LossesCoolingCircuits.Single().Value(HeatLoad.Unit.KiloWatt), 1)
        Assert.Equal(decCircuit, objLosses.TotalCoolingCircuitLosses.Value(HeatLoad.Unit.KiloWatt), 1)
    End Sub

    <Fact>
    Public Sub SummaryReport_ProposedFurnaceNotValid_OneCostRow()
        Dim objController As ThermalEquipmentController = Nothing
        Dim objFurnace As DirectFurnace = NewFurnace(objController)
        ' The proposed furnace is the same one, left with an input to correct.
        Dim objProposed As New DirectFurnace(objFurnace)
        objProposed.FlowLoadIn = New MassFlow(-1D, MassFlow.Unit.MetricTonPerHour)
        objProposed.ValidateEquipment("")
        Assert.False(objProposed.IsValid)
        CType(objController.ModelProposed, ThermalEquipmentModel).UpdateEquipment(objProposed)

        Dim objReport As frmFurnaceResults.ThermalEquipmentSummaryReport = objController.CalculateActualSummaryReport()

        Assert.Equal("F1", objReport.LineEnergyAnnualCost.Nodes.Single().Topic)
    End Sub

    ''' <summary>
    ''' The economizer on the furnace's flue gas names a heat-recovery stream (water at 2 kg/s from 20 degC) that
    ''' has no stage of its own: its results still come, with the stream's name and flow.
    ''' </summary>
    <Fact>
    Public Sub FurnaceEconomizer_OnAStreamWithoutItsStage()
        Dim objController As ThermalEquipmentController = Nothing
        Dim objFurnace As DirectFurnace = NewFurnace(objController)
        Dim objStream As New Framework.HeatExchange.Stream.HeatRecoveryStream("HR1") With {
            .InitialTemperature = New Temperature(20, Temperature.Unit.Celsius),
            .FlowRate = New MassFlow(2, MassFlow.Unit.KiloPerSecond)}
        objController.HeatRecoveryTunnel.UpdateHeatRecoveryStream(objStream, False)
        Dim objEconomizer As New FurnaceEconomizer("E1")
        objEconomizer.StreamName = "HR1"
        BaseModel(objController).UpdateEquipment(objEconomizer)
        objFurnace.EconomizerName = "E1"
        BaseModel(objController).UpdateEquipment(objFurnace)

        Dim objResults As structEconomizerActualResults = objController.EconomizerCalculateActualResults(objEconomizer, Nothing, True, False)

        Assert.Equal("HR1", objResults.StreamName)
        Assert.Equal(2D, objResults.StreamFlow.Value(MassFlow.Unit.KiloPerSecond), 3)
    End Sub

    ''' <summary>
    ''' The form of an economizer of the base case only, as LoadEconomizer builds it: ticking the proposed Hx
    ''' checkbox, which stays enabled, leaves the form without a proposed economizer.
    ''' </summary>
    <Fact>
    Public Sub EconomizerForm_BaseOnly_HxCheckboxTicked()
        Dim objController As ThermalEquipmentController = Nothing
        NewFurnace(objController)
        BaseModel(objController).UpdateEquipment(New FurnaceEconomizer("E1"))

        Using frm As New frmEconomizer(objController)
            frm.Name = "E1"
            frm.BaseRoomIndex = BaseModel(objController).Equipments.IndexOf("E1")
            frm.ProposedRoomIndex = -1
            frm.Base = CType(BaseModel(objController).Equipments(frm.BaseRoomIndex), FurnaceEconomizer)
            ' Load joins the form's handlers.
            frm.Show()
            Dim cbHx As Windows.Forms.CheckBox = CType(frm.Controls.Find("cbDefineHxToBeReuse", True).Single(), Windows.Forms.CheckBox)
            cbHx.Checked = True

            Assert.Null(frm.Proposed)
        End Using
    End Sub

    ''' <summary>
    ''' Two stages alike but for the stage they feed, or for the stream's highest temperature, are not equal: their hash
    ''' codes differ, so a set holding one must not find the other.
    ''' </summary>
    <Fact>
    Public Sub FurnaceEconomizer_OtherNextStageOrMaxTemperature_NotEqual()
        Assert.False(New FurnaceEconomizer("E1") With {.NextEconomizer = "E2"}.Equals(New FurnaceEconomizer("E1")))
        Assert.False(New FurnaceEconomizer("E1") With {.StreamMaxTemperature = New Temperature(90D, Temperature.Unit.Celsius)}.Equals(New FurnaceEconomizer("E1")))
    End Sub

    ''' <summary>
    ''' The furnace report's gas injection table for a furnace that injects air: the humidity row carries the
    ''' humidity label, as the furnace form shows it, not the temperature row's.
    ''' </summary>
    <Fact>
    Public Sub GasInjectionReport_AirHumidityRowHasItsOwnLabel()
        Dim objController As ThermalEquipmentController = Nothing
        Dim objFurnace As DirectFurnace = NewFurnace(objController)
        objFurnace.IsInjectingAir = True
        Dim objDocument As New MigraDocCore.DocumentObjectModel.Document()
        objDocument.AddSection()

        Dim objMethod As Reflection.MethodInfo = GetType(ThermalEquipmentController).GetMethod("GenerateGasInjectionReport", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        Dim objArguments As Object() = {objDocument, objFurnace, Nothing, objController.UnitManager}
        objMethod.Invoke(Nothing, objArguments)

        Dim objTable As MigraDocCore.DocumentObjectModel.Tables.Table = CType(objDocument.LastSection.Elements.LastObject, MigraDocCore.DocumentObjectModel.Tables.Table)
        ' Header, air injection heading, temperature, humidity, flow rate.
        Dim objLabel As MigraDocCore.DocumentObjectModel.Paragraph = CType(objTable.Rows(3).Cells(0).Elements.LastObject, MigraDocCore.DocumentObjectModel.Paragraph)
        Assert.Equal(ResourcesUtil.GetString(11030), CType(objLabel.Elements.LastObject, MigraDocCore.DocumentObjectModel.Text).Content)
    End Sub

    ''' <summary>
    ''' A unit manager made without a controller has no default units to build its lists from: it gives no unit for
    ''' an economizer or a furnace field, as it gives none for a result, instead of throwing.
    ''' </summary>
    <Fact>
    Public Sub UnitManagerWithoutController_GivesNoUnit()
        Dim objManager As New ThermalEquipmentUnitManager()

        Assert.Null(objManager.GetUnitFor(Framework.BaseFramework.BaseEquipmentType.FURNACEECONOMIZER, CInt(enumEconomizer.FluegasInletTemperature)))
        Assert.Null(objManager.GetUnitFor(Framework.BaseFramework.BaseEquipmentType.DIRECTFURNANCE, CInt(enumDirectFurnace.FurnaceTemperature)))
        Assert.Null(objManager.GetUnitFor(Framework.BaseFramework.BaseEquipmentType.THERMAL_EQUIPMENT, CInt(enumThermalEquipmentResults.Production)))
    End Sub

End Class
