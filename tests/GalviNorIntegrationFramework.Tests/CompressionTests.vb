Imports GalviNor.Combustion.Fuel
Imports GalviNor.Integration
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Compression
Imports GalviNor.Units
Imports System.Windows.Forms
Imports TD.SandDock

''' <summary>
''' The compressed-air module through the main controller's compression controller, as the program
''' joins them (the compressor form writes a Compressor into the base model and has the room calculate it).
''' </summary>
Public Class CompressionTests

    ''' <summary>
    ''' A new compressor is reciprocating, 1000 cfm at 100 psig from 25 degC with two stages: stage 1, which its
    ''' intercooler cools to 32 degC, and stage -1, which its aftercooler cools to 32 degC.
    ''' </summary>
    Private Shared Function NewCompressedAir(ByRef Controller As CompressionController) As MainController
        Dim objMain As New MainController()
        Controller = objMain.CompressionController
        Controller.UpdateEquipment(New Compressor("C1"), False)
        Return objMain
    End Function

    ''' <summary>
    ''' The results as the compressor form has them calculated.
    ''' </summary>
    Private Shared Function ResultsOf(Controller As CompressionController, Name As String) As CompressorResults
        Return CType(Controller.ModelBase.Room.CalculateEquipment(Name, BaseEquipmentType.COMPRESSORCOMPRESSEDAIR), CompressorResults)
    End Function

    <Fact>
    Public Sub TwoStageCompressorWithAftercooler_PowerTemperaturesEnergyCostAndCo2()
        Dim objController As CompressionController = Nothing
        NewCompressedAir(objController)
        Dim objCompressor As Compressor = CType(objController.GetEquipment("C1", False), Compressor)
        Assert.Equal(2, objCompressor.NbOfStage)

        Dim objResults As CompressorResults = ResultsOf(objController, "C1")

        ' Air: 1000 cfm of air at 25 degC is about 0.55 kg/s at full load.
        Assert.Equal(0.55D, objResults.FullLoadAirDeliveryKgS.Value(MassFlow.Unit.KiloPerSecond), 2)
        ' Power: the motor draws the shaft power plus its losses (94 % efficiency).
        Dim decShaft As Decimal = objResults.AverageShaftPowerUsage.Value(ElectricPower.Unit.KiloWatt)
        Dim decMotor As Decimal = objResults.AverageMotorPowerUsage.Value(ElectricPower.Unit.KiloWatt)
        Assert.InRange(decShaft, 50D, 200D)
        Assert.True(decMotor > decShaft)
        Assert.Equal(decMotor, objResults.PowerUsage.Value(ElectricPower.Unit.KiloWatt))

        ' Discharge temperatures: stage 1 takes the air at the ambient 25 degC, stage -1 after the intercooler at
        ' 32 degC; each heats it well above its inlet, and the compressor's discharge temperature is their mean.
        Dim objFirst As CompressorStage = objResults.CompressorStage(1)
        Dim objSecond As CompressorStage = objResults.CompressorStage(-1)
        Assert.Equal(298.15D, objFirst.Tin, 2)
        Assert.Equal(305.15D, objSecond.Tin, 2)
        Assert.True(objFirst.ToutFullLoad > objFirst.Tin + 50D)
        Assert.True(objSecond.ToutFullLoad > objSecond.Tin + 50D)
        Assert.True(objSecond.Pout > objFirst.Pout)
        Assert.InRange(objResults.DischargeTemperature.Value(Temperature.Unit.Celsius), 100D, 250D)

        ' Energy: the heat the air carries to its coolers comes from the shaft power; a reciprocating compressor
        ' has no oil (-1, the module's mark for "not this compressor").
        Assert.InRange(objResults.EnergyAvailableInAir.Value(HeatLoad.Unit.KiloWatt), decShaft * 0.5D, decShaft)
        Assert.Equal(-1D, objResults.EnergyAvailableInOil.Value(HeatLoad.Unit.KiloWatt))

        ' Cost (in thousands) and CO2 of the motor's electricity over the operating hours.
        Dim decKWh As Decimal = decMotor * objCompressor.OperatingHours
        Assert.Equal(decKWh * Fuels.Electricity.Cost.Value(EnergyCost.EnergyUnit.DollarPerKiloWattHour) / 1000D, objResults.ElectricityCost, 6)
        Assert.Equal(decKWh * Fuels.Electricity.CO2.Value(Co2Ratio.Co2RatioUnit.KiloPerKiloWattHour), objResults.ElectricityCO2Emissions, 6)
    End Sub

    <Fact>
    Public Sub OilInjectedScrew_GivesItsHeatToTheOil()
        Dim objController As CompressionController = Nothing
        NewCompressedAir(objController)
        Dim objCompressor As New Compressor(CType(objController.GetEquipment("C1", False), Compressor))
        objCompressor.Type_Compressor = CompressorType.ScrewOilInjected
        objController.UpdateEquipment(objCompressor, False)

        Dim objResults As CompressorResults = ResultsOf(objController, "C1")

        Dim decShaft As Decimal = objResults.AverageShaftPowerUsage.Value(ElectricPower.Unit.KiloWatt)
        Dim decOil As Decimal = objResults.EnergyAvailableInOil.Value(HeatLoad.Unit.KiloWatt)
        Assert.InRange(decOil, 0.01D, decShaft)
        ' An oil-injected screw reports the discharge temperature it was given (80 degC).
        Assert.Equal(80D, objResults.DischargeTemperature.Value(Temperature.Unit.Celsius), 3)
    End Sub

    <Fact>
    Public Sub CoolingSystemLinkedToTheAftercooler_TakesItsHeat()
        Dim objController As CompressionController = Nothing
        NewCompressedAir(objController)
        objController.UpdateEquipment(New CoolingSystem("CS1"), False)

        objController.CompressorLinkChanged("C1", "CS1", True, False, BaseEquipmentType.AFTERCOOLER)

        Dim objModel As CompressionModel = objController.CompressionModel(objController.ModelBase)
        Dim objCompressor As Compressor = CType(objModel.Equipments.Find("C1"), Compressor)
        Assert.Equal("CS1", objCompressor.CompressorStage(-1).CoolingSystemName)
        Assert.True(objModel.IsLinkedWithCompressor("CS1", BaseEquipmentType.AFTERCOOLER))
        Assert.NotEqual("CS1", objCompressor.CompressorStage(1).CoolingSystemName)

        ' The controller calculates every equipment of both cases, as after each change.
        objController.ValidateAll(New Stack(Of ValidationItem))
        Dim objCoolingSystem As CoolingSystem = CType(objModel.Equipments.Find("CS1"), CoolingSystem)
        Dim objAftercooler As CompressorStage = objController.GetCompressorResults("C1", False).CompressorStage(-1)
        Dim decAftercooler As Decimal = objCoolingSystem.CoolingSystemResults.EnergyAvailableInAftercooler.Value(HeatLoad.Unit.KiloWatt)
        Assert.True(decAftercooler > 0D)
        Assert.Equal(objAftercooler.QAirAverageLoad.Value(HeatLoad.Unit.KiloWatt), decAftercooler, 3)
    End Sub

    <Fact>
    Public Sub CoolingSystemOnTheAftercoolerAndTheOilCooler_TakesBackItsCoolantAtItsOwnTemperature()
        Dim objController As CompressionController = Nothing
        NewCompressedAir(objController)
        Dim objCompressor As New Compressor(CType(objController.GetEquipment("C1", False), Compressor))
        objCompressor.Type_Compressor = CompressorType.ScrewOilInjected
        objController.UpdateEquipment(objCompressor, False)
        objController.UpdateEquipment(New CoolingSystem("CS1"), False)
        objController.ValidateAll(New Stack(Of ValidationItem))

        objController.CompressorLinkChanged("C1", "CS1", True, False, BaseEquipmentType.AFTERCOOLER)
        objController.CompressorLinkChanged("C1", "CS1", True, False, BaseEquipmentType.OILCOOLERCOMPRESSEDAIR)
        objController.ValidateAll(New Stack(Of ValidationItem))

        Dim objModel As CompressionModel = objController.CompressionModel(objController.ModelBase)
        Dim objCoolingSystem As CoolingSystem = CType(objModel.Equipments.Find("CS1"), CoolingSystem)
        Dim objResults As CoolingSystemResults = objCoolingSystem.CoolingSystemResults
        Assert.True(objResults.CoolingWaterAirFlowRateInAftercooler.Value(MassFlow.Unit.KiloPerMinute) > 0D)
        Assert.True(objResults.CoolingWaterAirFlowRateInOilcooler.Value(MassFlow.Unit.KiloPerMinute) > 0D)
        ' Both coolers take their coolant from the system at its 15 degC, so their blend is at 15 degC too.
        Assert.Equal(15D, objResults.FinalCoolingWaterAirTemperatureWithoutHRInOilcooler.Value(Temperature.Unit.Celsius), 3)
        Assert.Equal(15D, objResults.FinalCoolingWaterAirTemperatureWithoutHR, 3)
    End Sub

    <Fact>
    Public Sub ResultsSummary_ShowsTheRoomTotals()
        Dim objController As CompressionController = Nothing
        NewCompressedAir(objController)
        objController.UpdateEquipment(New Compressor("C2"), False)
        objController.ValidateAll(New Stack(Of ValidationItem))
        Dim objRoom As CompressionRoom = CType(objController.ModelBase.Room, CompressionRoom)

        Dim decOne As Decimal = objController.GetCompressorResults("C1", False).AverageMotorPowerUsage.Value(ElectricPower.Unit.KiloWatt)
        Assert.True(decOne > 0D)
        Assert.Equal(2D * decOne, objRoom.AveragePowerUsage().Value(ElectricPower.Unit.KiloWatt), 3)

        Dim objLine As Framework.BaseFramework.CustomControl.AbstractLineNode =
            objController.ResultsBuilder.BuildLine(enumResultsSummary.AveragePowerUsage)
        Assert.NotNull(objLine)
        Assert.False(String.IsNullOrEmpty(objLine.Topic))
        Assert.False(String.IsNullOrEmpty(objLine.BaseToString))
    End Sub

    <Fact>
    Public Sub OilInjectedScrewAftercoolerOnDirectHeatRecovery_TakesItsDefaultOutletTemperature()
        Dim objController As CompressionController = Nothing
        NewCompressedAir(objController)
        Dim objCompressor As New Compressor(CType(objController.GetEquipment("C1", False), Compressor))
        objCompressor.Type_Compressor = CompressorType.ScrewOilInjected
        objController.UpdateEquipment(objCompressor, False)
        objController.UpdateEquipment(New CoolingSystem("CS1") With {.IsDirectHeatRecovery = True}, False)

        objController.CompressorLinkChanged("C1", "CS1", True, False, BaseEquipmentType.AFTERCOOLER)

        ' The water-cooled aftercooler of an oil-injected screw on direct heat recovery starts at 70 degC.
        Dim objStage As CompressorStage = CType(objController.GetEquipment("C1", False), Compressor).CompressorStage(-1)
        Assert.Equal(70D, objStage.ToutCoolingStage.Value(Temperature.Unit.Celsius), 3)
    End Sub

    <Fact>
    Public Sub CoolingSystemResults_ListAnIntercoolerMovedOntoItInTheProposedCase()
        ' C1's intercooler (stage 1) is on CS2 in the base case and on CS1 in the proposed case.
        Dim objController As CompressionController = Nothing
        NewCompressedAir(objController)
        For Each blnProposed As Boolean In {False, True}
            objController.UpdateEquipment(New CoolingSystem("CS1"), blnProposed)
            objController.UpdateEquipment(New CoolingSystem("CS2"), blnProposed)
        Next
        Dim objBase As New Compressor(CType(objController.GetEquipment("C1", False), Compressor))
        objBase.CompressorStage(1).CoolingSystemName = "CS2"
        objController.UpdateEquipment(objBase, False)
        Dim objProposed As New Compressor(objBase)
        objProposed.CompressorStage(1).CoolingSystemName = "CS1"
        objController.UpdateEquipment(objProposed, True)

        ' CS1's inlet water temperature and its water flow each list the intercooler once.
        For Each enuField As enumCoolingSystem In {enumCoolingSystem.HR_InletCoolingWaterAirTemperature, enumCoolingSystem.HR_CoolingWaterAirFlowRate}
            Dim objIntercoolers As Framework.BaseFramework.CustomControl.AbstractLineNode = objController.ResultsBuilder.BuildLine(enuField, "CS1").Nodes(0)
            Assert.Single(objIntercoolers.Nodes, Function(objRow) objRow.Topic.StartsWith("C1"))
        Next
    End Sub

    <Fact>
    Public Sub CopyAsNewEquipment_BesideACoolingSystem_AddsTheCopy()
        Dim objController As CompressionController = Nothing
        NewCompressedAir(objController)
        objController.UpdateEquipment(New CoolingSystem("CS1"), False)

        ' As the tree's copy command does.
        objController.CopyAsNewEquipment("C1")

        Dim lstCompressors As List(Of Compressor) = objController.ModelBase.Equipments.OfType(Of Compressor)().ToList()
        Assert.Equal(2, lstCompressors.Count)
        Assert.Contains(lstCompressors, Function(objCopy) objCopy.Name.StartsWith("C1 - "))
    End Sub

    ''' <summary>
    ''' The program's main controller with a window whose docking manager shows the tabs, as ShowMain joins them.
    ''' </summary>
    Private Class WindowedMainController
        Inherits MainController

        Public ReadOnly Window As New Form()
        Private mobjDockingManager As SandDockManager

        Public Overrides ReadOnly Property DockingManager As SandDockManager
            Get
                If mobjDockingManager Is Nothing Then mobjDockingManager = New SandDockManager() With {.DockSystemContainer = Window}
                Return mobjDockingManager
            End Get
        End Property

        ''' <summary>As the main controller answers: the tab of that name is shown.</summary>
        Public Overrides Function IsTabbedDocumentVisible(TabName As String) As Boolean
            Return DockingManager.GetDockControls().Any(Function(objTab) objTab.Text = TabName AndAlso objTab.Visible)
        End Function
    End Class

    <Fact>
    Public Sub ResultsSummaryOpenedInItsTab_ShowsTheRoomTotalsAtOnce()
        Dim objMain As New WindowedMainController()
        Using objMain.Window
            objMain.Window.Show()
            Dim objController As CompressionController = objMain.CompressionController
            objController.UpdateEquipment(New Compressor("C1"), False)
            objController.UpdateEquipment(New Compressor("C2"), False)

            ' From the tool bar's summary button, with no edit after.
            objController.ShowGlobalResults()

            Dim objLine As Framework.BaseFramework.CustomControl.ucLineNode =
                CType(objMain.Window.Controls.Find("LineAveragePowerUsage", True).Single(), Framework.BaseFramework.CustomControl.ucLineNode)
            Assert.Equal(objController.ResultsBuilder.BuildLine(enumResultsSummary.AveragePowerUsage).BaseToString, objLine.Node.BaseToString)
        End Using
    End Sub

    <Fact>
    Public Sub ResultsSummaryRefreshedInItsTab_ShowsTheScenarioName()
        Dim objMain As New WindowedMainController()
        Using objMain.Window
            objMain.Window.Show()
            objMain.GeneralInformations.ScenarioName = "Night shift"
            Dim objController As CompressionController = objMain.CompressionController
            objController.UpdateEquipment(New Compressor("C1"), False)

            objController.ShowGlobalResults()
            ' The shown summary refreshes on the next change.
            objController.UpdateEquipment(New Compressor("C2"), False)

            Dim tbScenario As TextBox = CType(objMain.Window.Controls.Find("tbScenario", True).Single(), TextBox)
            Assert.Equal("Night shift", tbScenario.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SavedControllerReopens_WithItsCompressorAndCoolingSystemLink()
        Dim objController As CompressionController = Nothing
        Dim objMain As MainController = NewCompressedAir(objController)
        Dim objCompressor As New Compressor(CType(objController.GetEquipment("C1", False), Compressor))
        objCompressor.OperatingHours = 5000D
        objController.UpdateEquipment(objCompressor, False)
        objController.UpdateEquipment(New CoolingSystem("CS1"), False)
        objController.CompressorLinkChanged("C1", "CS1", True, False, BaseEquipmentType.AFTERCOOLER)
        Dim decPower As Decimal = ResultsOf(objController, "C1").AverageMotorPowerUsage.Value(ElectricPower.Unit.KiloWatt)

        ' The project file holds the controller as the XML serializer writes it; opening a project builds the
        ' working controller from the one read (MainController.Deserialize).
        Dim objReopened As New CompressionController(ProjectXml.RoundTrip(objController), New MainController())

        Dim objSaved As Compressor = CType(objReopened.GetEquipment("C1", False), Compressor)
        Assert.Equal(5000D, objSaved.OperatingHours)
        Assert.Equal(1000D, objSaved.CompressorCapacity.Value(CType(VolumeFlowGas.Unit.cfm, AbstractVolumeFlow.Unit)), 3)
        Assert.Equal("CS1", objSaved.CompressorStage(-1).CoolingSystemName)
        Assert.Equal(decPower, ResultsOf(objReopened, "C1").AverageMotorPowerUsage.Value(ElectricPower.Unit.KiloWatt), 3)
    End Sub

    <Fact>
    Public Sub ShowEquipment_BuildsEveryFormJoinedToTheController()
        Dim objController As CompressionController = Nothing
        NewCompressedAir(objController)
        objController.UpdateEquipment(New CoolingSystem("CS1"), False)
        objController.UpdateEquipment(New CentralizedAftercooler("CA1"), False)

        ' As the tree and the links open them: each form is built around its equipment and joined.
        For Each strName As String In {"C1", "CS1", "CA1"}
            objController.ShowEquipment(strName, False)
            Assert.True(objController.ContainForm(strName), strName)
        Next
        objController.ShowGlobalResults()
    End Sub

    <Fact>
    Public Sub CoolingSystemsCompressorList_EmptiedKeepsNoRow()
        ' The cooling system form's list of compressors: C1 shown, then the list set again without it.
        Dim ucList As New CustomControl.CheckedCompressedAirList()
        ucList.AllItems = New Dictionary(Of String, StructCoolingSystemLink) From {
            {"C1", New StructCoolingSystemLink With {.Name = "C1", .Tout = New Temperature(32D, Temperature.Unit.Celsius)}}}
        Assert.Contains(CheckBoxesOf(ucList), Function(c) c.Text = "C1")

        ucList.AllItems = New Dictionary(Of String, StructCoolingSystemLink)
        Assert.DoesNotContain(CheckBoxesOf(ucList), Function(c) c.Text = "C1")
    End Sub

    Private Shared Function CheckBoxesOf(Parent As Control) As List(Of CheckBox)
        Dim lstBoxes As New List(Of CheckBox)
        For Each objControl As Control In Parent.Controls
            If TypeOf objControl Is CheckBox Then lstBoxes.Add(CType(objControl, CheckBox))
            lstBoxes.AddRange(CheckBoxesOf(objControl))
        Next
        Return lstBoxes
    End Function

    <Fact>
    Public Sub CentralizedAftercoolerLMTD_TakesItsCoolingInletTemperature()
        Dim objController As CompressionController = Nothing
        NewCompressedAir(objController)
        Dim objRoom As CompressionRoom = CType(objController.ModelBase.Room, CompressionRoom)
        ' Air from 80 to 32 degC, cooling water (no cooling system: its own 20 degC inlet) up to 45 degC.
        Dim objAftercooler As New CentralizedAftercooler("CA1") With {
            .CentralizedAftercoolerResults = New CentralizedAftercoolerResults With {.TinCentralizedAftercooler = New Temperature(80D, Temperature.Unit.Celsius)}}

        Dim decExpected As Decimal = CDec((35D - 12D) / Math.Log(35D / 12D))
        Assert.Equal(decExpected, objRoom.CalculateLMTD(objAftercooler).Value(DeltaTemperature.Unit.Celsius), 3)
    End Sub

End Class
