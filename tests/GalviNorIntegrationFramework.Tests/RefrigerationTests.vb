Imports System.Windows.Forms
Imports GalviNor.Integration
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Refrigeration
Imports GalviNor.Units

''' <summary>
''' The refrigeration module through the main controller's refrigeration controller, as the program
''' joins them (the forms write equipment into the base model and link it by name; the room calculates).
''' </summary>
Public Class RefrigerationTests

    ''' <summary>
    ''' A refrigeration compressor as a new one is (a twin screw on R22, 400 TR at 85 % load, 4000 h, evaporating at
    ''' 28 psig, thermosiphon oil cooling at 55 degC) condensing at 180 psig (about 35 degC), its gas leaving at 70 degC.
    ''' </summary>
    Private Shared Function NewRefrigeration() As RefrigerationController
        Dim objMain As New MainController()
        Dim objController As RefrigerationController = objMain.RefrigerationController
        Dim objCompressor As New Compressor("R1")
        objCompressor.CondenserPressure = New Pressure(180D, Pressure.Unit.psiG)
        objCompressor.DischargeTemperature = New Temperature(70D, Temperature.Unit.Celsius)
        objController.UpdateEquipment(objCompressor, False)
        Return objController
    End Function

    Private Shared Function Room(Controller As RefrigerationController) As RefrigerationRoom
        Return CType(Controller.ModelBase.Room, RefrigerationRoom)
    End Function

    Private Shared Function CompressorResultsOf(Controller As RefrigerationController, Name As String) As CompressorResults
        Return CType(Room(Controller).CalculateEquipment(Name, BaseEquipmentType.COMPRESSORREFRIGERATION), CompressorResults)
    End Function

    ''' <summary>
    ''' The compressor R1's form as the controller builds it (ShowEquipment), its handlers joined.
    ''' </summary>
    Private Shared Function CompressorForm(Controller As RefrigerationController) As frmCompressor
        Dim objForm As New frmCompressor(Controller, Controller.ModelBase, Controller.ModelProposed, Controller.GetEquipment("R1", False), Nothing)
        CType(objForm, Framework.BaseFramework.View.IForm).AddEventHandlers()
        Return objForm
    End Function

    Private Shared Function Find(Of T As Control)(Parent As Control, Name As String) As T
        Return CType(Parent.Controls.Find(Name, True)(0), T)
    End Function

    <Fact>
    Public Sub R22Compressor_PowerAndCop()
        Dim objController As RefrigerationController = NewRefrigeration()
        Dim objCompressor As Compressor = CType(objController.GetEquipment("R1", False), Compressor)
        Assert.Equal(Physics.Refrigerants.Refrigerant.R22, objCompressor.Refrigerant)
        Assert.Empty(objController.ValidateAll(New Stack(Of ValidationItem)).Where(Function(i) Not String.IsNullOrEmpty(i.Comment)))

        Dim objResults As CompressorResults = CompressorResultsOf(objController, "R1")

        ' The cold made: 85 % of 400 TR.
        Dim decCold As Decimal = New CoolingLoad(0.85D * 400D, CoolingLoad.Unit.TonRefrigeration).Value(CoolingLoad.Unit.KiloWatt)
        Assert.Equal(decCold, objResults.Cooling_Load.Value(CoolingLoad.Unit.KiloWatt), 3)
        ' R22 condenses at about 35 degC under 180 psig.
        Assert.InRange(objResults.CondensingTemperature, 33D, 36D)
        ' The motor's power; the coefficient of performance is the cold over the compressor's shaft work (the
        ' motor's 94 %), about 3 between -15 and 35 degC.
        Dim decPower As Decimal = objResults.CompressorPower
        Assert.InRange(decPower, decCold / 5D, decCold / 2D)
        Assert.Equal(decCold / (decPower * 0.94D), objResults.SystemCOP, 1)
        Assert.InRange(objResults.SystemCOP, 2.5D, 4D)
    End Sub

    <Fact>
    Public Sub NewCompressorForm_KeepsR22ThroughAnEditAndNamesEveryRefrigerant()
        Dim objController As RefrigerationController = NewRefrigeration()
        Using objForm As frmCompressor = CompressorForm(objController)
            Dim cboRefrigerant As ComboBox = Find(Of ComboBox)(objForm, "cboBaseRefrigerant")
            Dim tbCapacity As TextBox = Find(Of TextBox)(objForm, "tbBaseCompressorCapacity")
            tbCapacity.Text = "100"
            ' As the box's Validated event does once the user leaves it.
            objForm.SomethingChanged(tbCapacity, EventArgs.Empty)
            Assert.Equal("R22", cboRefrigerant.Text)
            Assert.Equal(Physics.Refrigerants.Refrigerant.R22, CType(objController.GetEquipment("R1", False), Compressor).Refrigerant)

            ' A refrigerant without property data shows its name; chosen, it ends in the error list.
            Assert.DoesNotContain("", cboRefrigerant.Items.Cast(Of String)())
            cboRefrigerant.SelectedItem = "R12"
            Assert.Equal(Physics.Refrigerants.Refrigerant.R12, CType(objController.GetEquipment("R1", False), Compressor).Refrigerant)
            Assert.NotEmpty(objController.ValidateAll(New Stack(Of ValidationItem)).Where(Function(i) Not String.IsNullOrEmpty(i.Comment)))
        End Using
    End Sub

    <Fact>
    Public Sub DiagramViewer_ShowsTheCompressorsR717()
        Dim objController As RefrigerationController = NewRefrigeration()
        Dim strShown As String = Nothing
        Using objForm As frmCompressor = CompressorForm(objController)
            Find(Of ComboBox)(objForm, "cboBaseRefrigerant").SelectedItem = "R717 (NH3)"
            ' As the equipment bar's diagram button has the form open it.
            Using AnswerNextDialog(Sub(objViewer As Form)
                                       strShown = Find(Of ComboBox)(objViewer, "cboBaseRefrigerant").Text
                                       objViewer.Close()
                                   End Sub)
                objController.ShowDiagram(objForm, CType(objController.ModelBase, RefrigerationModel), CType(objController.ModelProposed, RefrigerationModel), CType(objForm.EquipmentBase, Compressor), Nothing)
            End Using
        End Using
        Assert.Equal("R717 (NH3)", strShown)
    End Sub

    <Fact>
    Public Sub SaturationPressureFromATemperature_AsTheSuperchargerAsksIt()
        ' The supercharger's minimum working pressure (P2_HP): R134a condensing at 40 degC, about 1015 kPa.
        Dim decPsi As Decimal = RefrigerantProperties.Calculate(Physics.Refrigerants.Refrigerant.R134a, Physics.Refrigerants.Gas.KnownProperties.SaturationTemperature, 40D, Decimal.Zero, Physics.Refrigerants.Gas.ThermoDynamicProperty.Pressure)
        Assert.InRange(New Pressure(decPsi, Pressure.Unit.psi).Value(Pressure.Unit.KiloPascal), 1005D, 1025D)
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
        ' The controller validates both cases, as after each change (an equipment counts once valid).
        Assert.Empty(objController.ValidateAll(New Stack(Of ValidationItem)).Where(Function(i) Not String.IsNullOrEmpty(i.Comment)))

        Dim objResults As CompressorResults = CompressorResultsOf(objController, "R1")
        Dim objDesuperheater As DesuperheaterResults = CType(Room(objController).CalculateEquipment("D1", BaseEquipmentType.DESUPERHEATER), DesuperheaterResults)
        Dim objSubcooler As SubcoolerResults = CType(Room(objController).CalculateEquipment("S1", BaseEquipmentType.SUBCOOLER), SubcoolerResults)

        ' The desuperheater takes the compressor's discharge gas (70 degC) and its superheat; with no stream
        ' to heat, nothing is recovered yet.
        Assert.Equal(70D, objDesuperheater.Tin, 3)
        Assert.Equal(objResults.EnergyAvailableFromRefrigerant, objDesuperheater.EnergyAvailableFromRefrigerant.Value(HeatLoad.Unit.KiloWatt), 3)
        Assert.True(objDesuperheater.EnergyCondensingTemperature.Value(HeatLoad.Unit.KiloWatt) > objDesuperheater.EnergyAvailableFromRefrigerant.Value(HeatLoad.Unit.KiloWatt))
        Assert.Equal(0D, objDesuperheater.Energy.Value(HeatLoad.Unit.KiloWatt))

        ' The subcooler takes the liquid from the condenser (condensing temperature less the 2 degC subcooling):
        ' cooling it lowers the flash gas at the expansion valve, which saves compressor power.
        Assert.Equal(Physics.Refrigerants.Refrigerant.R22, objSubcooler.RefrigerantType)
        Assert.Equal(objResults.CondensingTemperature - 2D, objSubcooler.Tin, 2)
        Assert.True(objSubcooler.Tout < objSubcooler.Tin)
        Assert.InRange(objSubcooler.FlashGasRC, 0.2D, 0.35D)
        Assert.True(objSubcooler.FlashGasSC < objSubcooler.FlashGasRC)
        Assert.True(objSubcooler.EnergyPotential.Value(HeatLoad.Unit.KiloWatt) > 0D)
        Assert.InRange(objSubcooler.SavingsKW.Value(ElectricPower.Unit.KiloWatt), 0.01D, objResults.CompressorPower)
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
    Public Sub SavedControllerReopens_WithItsCompressorAndDesuperheaterLink()
        Dim objController As RefrigerationController = NewRefrigeration()
        objController.UpdateEquipment(New Desuperheater("D1"), False)
        objController.CompressorLinkChanged("R1", "D1", True, False)
        Dim decPower As Decimal = CompressorResultsOf(objController, "R1").CompressorPower

        ' The project file holds the controller as the XML serializer writes it; opening a project builds the
        ' working controller from the one read (MainController.Deserialize).
        Dim objReopened As New RefrigerationController(ProjectXml.RoundTrip(objController), New MainController())

        Dim objSaved As Compressor = CType(objReopened.GetEquipment("R1", False), Compressor)
        Assert.Equal(Physics.Refrigerants.Refrigerant.R22, objSaved.Refrigerant)
        Assert.Equal("D1", objSaved.DesuperheaterName)
        Assert.Equal(decPower, CompressorResultsOf(objReopened, "R1").CompressorPower, 3)
    End Sub

    <Fact>
    Public Sub ShowEquipment_BuildsEveryFormJoinedToTheController()
        Dim objController As RefrigerationController = NewRefrigeration()
        objController.UpdateEquipment(New Desuperheater("D1"), False)
        objController.UpdateEquipment(New Subcooler("S1"), False)
        objController.UpdateEquipment(New Oilcooler("O1"), False)
        objController.UpdateEquipment(New Supercharger("SC1"), False)

        ' As the tree and the links open them: each form is built around its equipment and joined.
        For Each strName As String In {"R1", "D1", "S1", "O1", "SC1"}
            objController.ShowEquipment(strName, False)
            Assert.True(objController.ContainForm(strName), strName)
        Next
        objController.ShowGlobalResults()
    End Sub

    <Fact>
    Public Sub CompressorSizedByItsMotor_TakesNinetyPercentOfItAtFullLoad()
        ' R1 with liquid injection, its capacity found from its 100 hp motor (the motor at 90 % at full load): at its
        ' 85 % average load the compressor takes 85 % of that.
        Dim objController As RefrigerationController = NewRefrigeration()
        Dim objCompressor As Compressor = CType(objController.GetEquipment("R1", False), Compressor)
        objCompressor.CalculationMethod = Parser.CompressorEfficiencyCalculation.BasedOnMotorSize
        objCompressor.Oil_Cooling = Parser.OilcoolingType.LiquidInjection
        objCompressor.MotorSize = New ElectricPower(100D, ElectricPower.Unit.HorsePower)
        objController.UpdateEquipment(objCompressor, False)

        Dim objResults As CompressorResults = CompressorResultsOf(objController, "R1")
        Assert.True(CType(objController.GetEquipment("R1", False), Compressor).CompressorCapacity.Value(CoolingLoad.Unit.TonRefrigeration) > 0D)
        Dim decExpected As Decimal = 0.85D * 0.9D * 100D * 0.746D
        Assert.InRange(objResults.CompressorPowerUsage, decExpected * 0.99D, decExpected * 1.01D)
    End Sub

    <Fact>
    Public Sub HotOilGroupOfOneCompressor_CarriesOnlyItsOil()
        ' R1 and R2 alike each give a hot oil stream: a group of R1's alone carries half the oil of a group of both.
        Dim objController As RefrigerationController = NewRefrigeration()
        Dim objSecond As New Compressor("R2")
        objSecond.CondenserPressure = New Pressure(180D, Pressure.Unit.psiG)
        objSecond.DischargeTemperature = New Temperature(70D, Temperature.Unit.Celsius)
        objController.UpdateEquipment(objSecond, False)
        CompressorResultsOf(objController, "R1")
        CompressorResultsOf(objController, "R2")

        Dim objOne As New Framework.HeatExchange.HeatExchanger.ExchangerList()
        Dim objBoth As New Framework.HeatExchange.HeatExchanger.ExchangerList()
        For Each objExchanger As Framework.HeatExchange.HeatExchanger.structExchanger In objController.GenerateHeatExchangers(False)
            If objExchanger.SystemSelection = enumSystemSelection.HotOil Then
                objBoth.Add(objExchanger)
                If objExchanger.ExtractedEquipmentName = "R1" Then objOne.Add(objExchanger)
            End If
        Next
        Assert.Equal(2, objBoth.Count)
        Dim decBoth As Decimal = objController.CalculateGroupHotOil(objBoth, False).Duty
        Assert.True(decBoth > 0D)
        Assert.InRange(objController.CalculateGroupHotOil(objOne, False).Duty, decBoth * 0.45D, decBoth * 0.55D)
    End Sub

    <Fact>
    Public Sub DesuperheaterTakenOffAnother_IsOfferedItAgain()
        ' D1 sent into D2, then taken off it, as D1's form does: D1's list offers D2 again (and the listing ends).
        Dim objController As RefrigerationController = NewRefrigeration()
        objController.UpdateEquipment(New Desuperheater("D1"), False)
        objController.UpdateEquipment(New Desuperheater("D2"), False)
        objController.DesuperheaterLinkChanged("D1", "D2", True, False)
        objController.DesuperheaterLinkChanged("D1", "D2", False, False)

        Dim lstOffered As List(Of String) = Nothing
        Assert.True(Task.Run(Sub() lstOffered = objController.GenerateAvailableDesuperheatersFor("D1", BaseEquipmentType.DESUPERHEATER, False)).Wait(10000))
        Assert.Contains("D2", lstOffered)
    End Sub

    <Fact>
    Public Sub FirstDesuperheaterApproachEmptiedThenTypedAgain_TheSecondIsWorkedOutAgain()
        Dim objController As RefrigerationController = NewRefrigeration()
        objController.UpdateEquipment(New Desuperheater("D0") With {.CondenserName = "D1"}, False)
        objController.UpdateEquipment(New Desuperheater("D1"), False)
        objController.CompressorLinkChanged("R1", "D0", True, False)
        objController.ValidateAll(New Stack(Of ValidationItem))
        Dim decAvailable As Decimal = CType(Room(objController).CalculateEquipment("D1", BaseEquipmentType.DESUPERHEATER), DesuperheaterResults).EnergyAvailableFromRefrigerant.Value(HeatLoad.Unit.KiloWatt)
        Assert.InRange(decAvailable, 1D, CompressorResultsOf(objController, "R1").EnergyAvailableFromRefrigerant)

        ' As the form hands the first desuperheater back when its approach box is emptied, then when 5 is typed again;
        ' the controller validates both cases after each change.
        For Each objApproach As DeltaTemperature In {New DeltaTemperature(Decimal.MaxValue), New DeltaTemperature(5D, DeltaTemperature.Unit.Celsius)}
            Dim objDesuperheater As New Desuperheater(CType(objController.GetEquipment("D0", False), Desuperheater), True)
            objDesuperheater.DeltaTHX = objApproach
            objController.UpdateEquipment(objDesuperheater, False)
            objController.ValidateAll(New Stack(Of ValidationItem))
        Next

        Dim objResults As DesuperheaterResults = CType(Room(objController).CalculateEquipment("D1", BaseEquipmentType.DESUPERHEATER), DesuperheaterResults)
        Assert.Equal(decAvailable, objResults.EnergyAvailableFromRefrigerant.Value(HeatLoad.Unit.KiloWatt), 3)
    End Sub

    <Fact>
    Public Sub Lmtd_WithTheRefrigerantLeavingAtTheStreamOutletTemperature()
        ' Counter-flow ends of 40 and 10 degC, the refrigerant (or the oil) leaving at the stream's outlet temperature:
        ' (40 - 10) / ln 4, about 21.64 degC.
        Dim decLmtd As Decimal = 30D / CDec(Math.Log(4))
        Dim objDesuperheater As New Desuperheater("D1")
        objDesuperheater.DesuperheaterResults = New DesuperheaterResults With {.Energy_condensing_desuperheater = 0D, .Energy = New HeatLoad(50D, HeatLoad.Unit.KiloWatt),
                                                                               .Tin = 80D, .ToutStream = 40D, .Tout = 40D, .TinStream = 30D}
        Assert.Equal(decLmtd, objDesuperheater.LMTD.Value(DeltaTemperature.Unit.Celsius), 3)

        Dim objSubcooler As New Subcooler("S1")
        objSubcooler.SubcoolerResults = New SubcoolerResults With {.Tin = 80D, .ToutStream = 40D, .Tout = 40D, .TinStream = 30D}
        Assert.Equal(decLmtd, objSubcooler.LMTD.Value(DeltaTemperature.Unit.Celsius), 3)

        Dim objOilcooler As New Oilcooler("O1")
        objOilcooler.OilcoolerResults = New OilcoolerResults With {.Tdisch_rc = 80D, .ToutProcessStream = 40D, .T_final_oil = 40D, .TinProcessStream = 30D}
        Assert.Equal(decLmtd, objOilcooler.LMTD.Value(DeltaTemperature.Unit.Celsius), 3)
    End Sub

    <Fact>
    Public Sub OilcoolerWithResults_IsFoundByTheSameOilcoolerNotYetWorkedOut()
        Dim objWorkedOut As New Oilcooler("O1")
        objWorkedOut.OilcoolerResults = New OilcoolerResults With {.Tdisch_rc = 80D, .ToutProcessStream = 40D, .T_final_oil = 40D, .TinProcessStream = 30D}
        Dim objNew As New Oilcooler("O1")

        Assert.True(objNew.Equals(objWorkedOut))
        Assert.Equal(objNew.GetHashCode(), objWorkedOut.GetHashCode())
        Assert.Contains(objNew, New HashSet(Of Oilcooler) From {objWorkedOut})
    End Sub

    <Fact>
    Public Sub Co2EmissionUnitPicks_AreKeptForTheCompressorSuperchargerAndSummary()
        Dim objController As RefrigerationController = NewRefrigeration()
        Dim objManager As Framework.BaseFramework.Controller.AUnitManager = objController.UnitManager
        Dim objDefault As AUnit = UnitUtil.SymbolToUnit(objController.MainController.DefaultUnitMassFlow.CurrentUnitSymbol, MassFlow.Unit.BaseUnit)
        Assert.NotEqual(Of AUnit)(MassFlow.Unit.MetricTonPerYear, objDefault)

        ' As the CO2 lines' unit buttons hand the pick to the unit manager (the emissions show in t/yr until then).
        objManager.SetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.Result_ElectricityCO2Emissions, objDefault)
        objManager.SetUnitFor(BaseEquipmentType.SUPERCHARGER, enumSupercharger.HR_ElectricityCO2Emissions, objDefault)
        objManager.SetUnitFor(BaseEquipmentType.RESULTS_SUMMARY, enumResultsSummary.ElectricityCO2Emissions, objDefault)

        Assert.Equal(objDefault, objManager.GetUnitFor(BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.Result_ElectricityCO2Emissions))
        Assert.Equal(objDefault, objManager.GetUnitFor(BaseEquipmentType.SUPERCHARGER, enumSupercharger.HR_ElectricityCO2Emissions))
        Assert.Equal(objDefault, objManager.GetUnitFor(BaseEquipmentType.RESULTS_SUMMARY, enumResultsSummary.ElectricityCO2Emissions))
    End Sub

    <Fact>
    Public Sub DiagramViewerInTheBaseCase_KeepsTheBaseEvaporatorTemperatureThroughAUnitChange()
        Dim objController As RefrigerationController = NewRefrigeration()
        ' The proposed R1 evaporates at 40 psig, warmer than the base's 28 psig.
        Dim objProposed As New Compressor(CType(objController.GetEquipment("R1", False), Compressor))
        objProposed.SuctionPressure = New Pressure(40D, Pressure.Unit.psiG)
        objController.UpdateEquipment(objProposed, True)
        Dim decBase As Decimal = CompressorResultsOf(objController, "R1").Tsat_evaporator.Value(Temperature.Unit.Fahrenheit)

        Using objForm As frmCompressor = CompressorForm(objController)
            Using objViewer As New Framework.frmDiagramViewerRef(objController, objForm, CType(objController.ModelBase, RefrigerationModel), CType(objController.ModelProposed, RefrigerationModel),
                                                      CType(objController.GetEquipment("R1", False), Compressor), CType(objController.GetEquipment("R1", True), Compressor))
                objViewer.AddEventHandlers()
                ' The base case is shown; the user picks degF for the saturated evaporator temperature.
                Find(Of ComboBox)(Find(Of Control)(objViewer, "UcCoolSaturatedEvaporatorTemperature"), "ComboBox1").SelectedItem = Temperature.Unit.Fahrenheit
                Assert.InRange(Decimal.Parse(Find(Of TextBox)(objViewer, "txtBaseSaturatedEvaporatorTemp").Text), decBase - 0.1D, decBase + 0.1D)
            End Using
        End Using
    End Sub

End Class
