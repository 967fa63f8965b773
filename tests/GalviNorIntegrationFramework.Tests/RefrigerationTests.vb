Imports GalviNor.Integration
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Refrigeration
Imports GalviNor.Units

''' <summary>
''' Issue 14: the refrigeration module through the main controller's refrigeration controller, as the program
''' joins them (the forms write equipment into the base model and link it by name; the room calculates).
''' </summary>
Public Class RefrigerationTests

    ''' <summary>
    ''' A new refrigeration compressor is a twin screw on R22 (85 % load, 4000 h, thermosiphon oil cooling).
    ''' </summary>
    Private Shared Function NewRefrigeration() As RefrigerationController
        Dim objMain As New MainController()
        Dim objController As RefrigerationController = objMain.RefrigerationController
        objController.UpdateEquipment(New Compressor("R1"), False)
        Return objController
    End Function

    Private Shared Function Room(Controller As RefrigerationController) As RefrigerationRoom
        Return CType(Controller.ModelBase.Room, RefrigerationRoom)
    End Function

    Private Shared Function CompressorResultsOf(Controller As RefrigerationController, Name As String) As CompressorResults
        Return CType(Room(Controller).CalculateEquipment(Name, BaseEquipmentType.COMPRESSORREFRIGERATION), CompressorResults)
    End Function

    <Fact>
    Public Sub R22Compressor_PowerAndCop()
        Dim objController As RefrigerationController = NewRefrigeration()
        Dim objCompressor As Compressor = CType(objController.GetEquipment("R1", False), Compressor)
        Assert.Equal(Physics.Refrigerants.Refrigerant.R22, objCompressor.Refrigerant)

        Dim objResults As CompressorResults = CompressorResultsOf(objController, "R1")

        Assert.True(objResults.CompressorPower > 0D AndAlso objResults.CompressorPower < Decimal.MaxValue)
        ' The coefficient of performance of a vapour-compression cycle between its evaporator and
        ' condenser: a few units of cold per unit of work.
        Assert.InRange(objResults.SystemCOP, 1D, 15D)
        ' The condensers take the cold plus the work.
        Assert.True(objResults.CondensersLoad > objResults.Cooling_Load.Value(CoolingLoad.Unit.KiloWatt))
    End Sub

    <Fact>
    Public Sub DesuperheaterAndSubcoolerLinkedToTheCompressor_GiveTheirResults()
        Dim objController As RefrigerationController = NewRefrigeration()
        objController.UpdateEquipment(New Desuperheater("D1"), False)
        objController.UpdateEquipment(New Subcooler("S1"), False)

        objController.CompressorLinkChanged("R1", "D1", True, False)
        objController.CompressorLinkChanged("R1", "S1", True, False)

        Dim objCompressor As Compressor = CType(objController.GetEquipment("R1", False), Compressor)
        Assert.Equal("D1", objCompressor.DesuperheaterName)
        Assert.Equal("S1", objCompressor.SubcoolerName)
        Assert.Contains("R1", objController.GetCompressorsLinkToDesuperheater("D1", False))
        Assert.Contains("R1", objController.GetCompressorsLinkToSubcooler("S1", False))

        Dim objDesuperheater As DesuperheaterResults = CType(Room(objController).CalculateEquipment("D1", BaseEquipmentType.DESUPERHEATER), DesuperheaterResults)
        Dim objSubcooler As SubcoolerResults = CType(Room(objController).CalculateEquipment("S1", BaseEquipmentType.SUBCOOLER), SubcoolerResults)
        Dim objResults As CompressorResults = CompressorResultsOf(objController, "R1")

        ' The desuperheater takes the superheat of the compressor's discharge gas: part of what the
        ' condensers reject.
        Dim decSuperheat As Decimal = objDesuperheater.EnergyAvailableFromRefrigerant.Value(HeatLoad.Unit.KiloWatt)
        Assert.True(decSuperheat > 0D)
        Assert.True(decSuperheat < objResults.CondensersLoad)
        ' The subcooler cools the liquid below the condenser outlet.
        Assert.NotNull(objSubcooler)
        Assert.Equal(Physics.Refrigerants.Refrigerant.R22, objSubcooler.RefrigerantType)
    End Sub

    <Fact>
    Public Sub ResultsSummary_ShowsCoolingLoadAndCop()
        Dim objController As RefrigerationController = NewRefrigeration()

        For Each enumLine As enumResultsSummary In New enumResultsSummary() {enumResultsSummary.CoolingLoad, enumResultsSummary.COP,
                                                                              enumResultsSummary.PowerUsageIncludingMotorEfficiency}
            Dim objLine As Framework.BaseFramework.CustomControl.AbstractLineNode = objController.ResultsBuilder.BuildLine(enumLine)
            Assert.NotNull(objLine)
            Assert.False(String.IsNullOrEmpty(objLine.BaseToString), enumLine.ToString())
        Next
    End Sub

    <Fact>
    Public Sub SavedProjectReopens_WithItsCompressorAndDesuperheaterLink()
        Dim objController As RefrigerationController = NewRefrigeration()
        Dim objMain As MainController = CType(objController.MainController, MainController)
        objController.UpdateEquipment(New Desuperheater("D1"), False)
        objController.CompressorLinkChanged("R1", "D1", True, False)
        Dim decPower As Decimal = CompressorResultsOf(objController, "R1").CompressorPower
        objMain.DefaultFilename = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".hra")
        objMain.Serialize()

        Dim objOpened As New MainController()
        objOpened.DefaultFilename = objMain.DefaultFilename
        objOpened.Deserialize()

        Dim objReopened As RefrigerationController = objOpened.RefrigerationController
        Dim objSaved As Compressor = CType(objReopened.GetEquipment("R1", False), Compressor)
        Assert.Equal("D1", objSaved.DesuperheaterName)
        Assert.Equal(decPower, CompressorResultsOf(objReopened, "R1").CompressorPower, 3)
    End Sub

End Class
