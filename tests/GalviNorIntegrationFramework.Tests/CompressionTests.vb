Imports GalviNor.Combustion.Fuel
Imports GalviNor.Integration
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Compression
Imports GalviNor.Units

''' <summary>
''' Issue 13: the compressed-air module through the main controller's compression controller, as the program
''' joins them (the compressor form writes a Compressor into the base model, the controller calculates it).
''' </summary>
Public Class CompressionTests

    ''' <summary>
    ''' A new compressor is reciprocating, 1000 cfm at 100 psig from 25 degC with two stages: its first stage's
    ''' intercooler (stage 1) and its aftercooler (stage -1, down to 32 degC).
    ''' </summary>
    Private Shared Function NewCompressedAir(ByRef Controller As CompressionController) As MainController
        Dim objMain As New MainController()
        Controller = objMain.CompressionController
        Dim objCompressor As New Compressor("C1")
        Controller.UpdateEquipment(objCompressor, False)
        Return objMain
    End Function

    <Fact>
    Public Sub TwoStageCompressorWithAftercooler_PowerTemperaturesEnergyCostAndCo2()
        Dim objController As CompressionController = Nothing
        NewCompressedAir(objController)

        Dim objCompressor As Compressor = CType(objController.GetEquipment("C1", False), Compressor)
        Assert.Equal(2, objCompressor.NbOfStage)
        Dim objResults As CompressorResults = objController.GetCompressorResults("C1", False)

        ' Power: the motor draws the shaft power plus its losses (94 % efficiency).
        Dim decShaft As Decimal = objResults.AverageShaftPowerUsage.Value(ElectricPower.Unit.KiloWatt)
        Dim decMotor As Decimal = objResults.AverageMotorPowerUsage.Value(ElectricPower.Unit.KiloWatt)
        Assert.InRange(decShaft, 50D, 400D)
        Assert.True(decMotor > decShaft)
        Assert.Equal(decMotor, objResults.PowerUsage.Value(ElectricPower.Unit.KiloWatt))

        ' Discharge temperatures: each stage heats the air above its inlet; the air leaves the
        ' compressor above the ambient 25 degC.
        Assert.True(objResults.DischargeTemperature.Value(Temperature.Unit.Celsius) > 25D)
        For Each intStage As Integer In New Integer() {1, -1}
            Assert.True(objResults.CompressorStage.ContainsKey(intStage), "stage " & intStage)
        Next

        ' Energy: a reciprocating compressor has no oil; the heat the air carries to its coolers
        ' is taken from the shaft power.
        Dim decAir As Decimal = objResults.EnergyAvailableInAir.Value(HeatLoad.Unit.KiloWatt)
        Dim decOil As Decimal = objResults.EnergyAvailableInOil.Value(HeatLoad.Unit.KiloWatt)
        Assert.True(decAir > 0D)
        Assert.Equal(0D, decOil)
        Assert.True(decAir <= decShaft * 1.05D)

        ' Cost and CO2 of the motor's electricity over the operating hours.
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

        Dim objResults As CompressorResults = objController.GetCompressorResults("C1", False)

        Assert.True(objResults.EnergyAvailableInOil.Value(HeatLoad.Unit.KiloWatt) > 0D)
        ' An oil-injected screw reports the discharge temperature it was given (80 degC).
        Assert.Equal(80D, objResults.DischargeTemperature.Value(Temperature.Unit.Celsius), 3)
    End Sub

    <Fact>
    Public Sub CoolingSystemLinkedToTheStages_TakesTheirHeat()
        Dim objController As CompressionController = Nothing
        NewCompressedAir(objController)
        objController.UpdateEquipment(New CoolingSystem("CS1"), False)

        objController.CompressorLinkChanged("C1", "CS1", True, False, BaseEquipmentType.AFTERCOOLER)

        Dim objModel As CompressionModel = objController.CompressionModel(objController.ModelBase)
        Dim objCompressor As Compressor = CType(objModel.Equipments.Find("C1"), Compressor)
        Assert.Equal("CS1", objCompressor.CompressorStage(-1).CoolingSystemName)
        Assert.True(objModel.IsLinkedWithCompressor("CS1", BaseEquipmentType.COOLINGSYSTEM))

        objController.ValidateAll(New Stack(Of ValidationItem))
        Dim objCoolingSystem As CoolingSystem = CType(objModel.Equipments.Find("CS1"), CoolingSystem)
        Dim objAftercooler As CompressorStage = objController.GetCompressorResults("C1", False).CompressorStage(-1)
        Assert.True(objCoolingSystem.CoolingSystemResults.EnergyAvailable.Value(HeatLoad.Unit.KiloWatt) > 0D)
        Assert.Equal(objAftercooler.QAirAverageLoad.Value(HeatLoad.Unit.KiloWatt),
                     objCoolingSystem.CoolingSystemResults.EnergyAvailableInAftercooler.Value(HeatLoad.Unit.KiloWatt), 3)
    End Sub

    <Fact>
    Public Sub ResultsSummary_ShowsTheRoomTotals()
        Dim objController As CompressionController = Nothing
        NewCompressedAir(objController)
        objController.UpdateEquipment(New Compressor("C2"), False)
        Dim objRoom As CompressionRoom = CType(objController.ModelBase.Room, CompressionRoom)

        Dim decTotal As Decimal = objRoom.AveragePowerUsage().Value(ElectricPower.Unit.KiloWatt)
        Dim decOne As Decimal = objController.GetCompressorResults("C1", False).AverageMotorPowerUsage.Value(ElectricPower.Unit.KiloWatt)
        Assert.Equal(2D * decOne, decTotal, 3)

        Dim objLine As Framework.BaseFramework.CustomControl.AbstractLineNode =
            objController.ResultsBuilder.BuildLine(enumResultsSummary.AveragePowerUsage)
        Assert.NotNull(objLine)
        Assert.False(String.IsNullOrEmpty(objLine.BaseToString))
        Assert.False(String.IsNullOrEmpty(objLine.Topic))
    End Sub

    <Fact>
    Public Sub SavedProjectReopens_WithItsCompressorAndCoolingSystemLink()
        Dim objController As CompressionController = Nothing
        Dim objMain As MainController = NewCompressedAir(objController)
        Dim objCompressor As New Compressor(CType(objController.GetEquipment("C1", False), Compressor))
        objCompressor.OperatingHours = 5000D
        objController.UpdateEquipment(objCompressor, False)
        objController.UpdateEquipment(New CoolingSystem("CS1"), False)
        objController.CompressorLinkChanged("C1", "CS1", True, False, BaseEquipmentType.AFTERCOOLER)
        Dim decPower As Decimal = objController.GetCompressorResults("C1", False).AverageMotorPowerUsage.Value(ElectricPower.Unit.KiloWatt)
        objMain.DefaultFilename = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".hra")
        objMain.Serialize()

        Dim objOpened As New MainController()
        objOpened.DefaultFilename = objMain.DefaultFilename
        objOpened.Deserialize()

        Dim objReopened As CompressionController = objOpened.CompressionController
        Dim objSaved As Compressor = CType(objReopened.GetEquipment("C1", False), Compressor)
        Assert.Equal(5000D, objSaved.OperatingHours)
        Assert.Equal("CS1", objSaved.CompressorStage(-1).CoolingSystemName)
        Assert.Equal(decPower, objReopened.GetCompressorResults("C1", False).AverageMotorPowerUsage.Value(ElectricPower.Unit.KiloWatt), 3)
    End Sub

End Class
