Imports GalviNor.Integration
Imports GalviNor.Integration.Framework
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger.NTU
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Units
Imports MigraDocCore.DocumentObjectModel

''' <summary>
''' Process streams, the NTU exchanger definition and heat recovery, through the main controller's
''' process-stream and heat-recovery controllers as the program joins them.
''' </summary>
Public Class HeatExchangeTests

    ''' <summary>
    ''' A liquid stream heated from 20 to 80 degC at 2 kg/s with two stages handed in below its flow (other heat
    ''' recovery at 1 kg/s, then the hot utility at 0.5 kg/s): a stage's flow never falls below the flow before
    ''' it, and the hot utility ends at the stream's final temperature.
    ''' </summary>
    <Fact>
    Public Sub StreamDivisions_TakeTheStreamFlowAndEndAtItsFinalTemperature()
        Dim objMain As New MainController()
        Dim objController As ProcessStreamController = objMain.ProcessStreamController
        Dim objStream As New ProcessStream("S1") With {
            .FluidType = StreamType.enumStreamType.ProcessLiquid,
            .InitialTemperature = New Temperature(20, Temperature.Unit.Celsius),
            .FinalTemperature = New Temperature(80, Temperature.Unit.Celsius),
            .FlowRate = New MassFlow(2, MassFlow.Unit.KiloPerSecond)}
        objStream.Divisions.Add(1, New structDivision With {.Name = Parser.HeatRecoveryStepToString(Parser.enumHeatRecoveryStep.OtherHeatRecovery), .Flow = 1D})
        objStream.Divisions.Add(2, New structDivision With {.Name = Parser.HeatRecoveryStepToString(Parser.enumHeatRecoveryStep.HotUtility), .Flow = 0.5D})

        objController.UpdateStream("S1", objStream, False)

        Dim objDivisions = objController.GetStream("S1", False).Divisions
        Assert.Equal(2D, objDivisions(1).Flow)
        Assert.Equal(2D, objDivisions(2).Flow)
        Assert.Equal(80D, objDivisions(2).MaxTemperature)
    End Sub

    ''' <summary>
    ''' A counterflow concentric-tube exchanger as the definition dialog leaves it: the base case (equipment
    ''' 150 to 90 degC at 2 kg/s, stream from 20 degC at 3 kg/s, water on both sides) fixes the NTU, the proposed
    ''' case doubles the stream flow. The proposed outlets follow the effectiveness-NTU relation of counterflow.
    ''' </summary>
    <Fact>
    Public Sub CalculateNTU_FollowsTheCounterflowEffectivenessRelation()
        Dim objWater As New SpecificHeat(4.18D, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
        Dim objCalculator As New NTUCalculator() With {
            .HxType = enumHxType.ConcentricTube, .FlowArrangement = enumFlowArrangement.CounterFlow,
            .BaseEquipTin = New Temperature(150, Temperature.Unit.Celsius), .BaseEquipTout = New Temperature(90, Temperature.Unit.Celsius),
            .BaseEquipFlowRate = 2D, .BaseEquipCp = objWater,
            .BaseStreamTin = New Temperature(20, Temperature.Unit.Celsius), .BaseStreamFlowRate = 3D, .BaseStreamCp = objWater,
            .ProposedEquipTin = New Temperature(150, Temperature.Unit.Celsius), .ProposedEquipTout = New Temperature(90, Temperature.Unit.Celsius),
            .ProposedEquipFlowRate = 2D, .ProposedEquipCp = objWater,
            .ProposedStreamTin = New Temperature(20, Temperature.Unit.Celsius), .ProposedStreamFlowRate = 6D, .ProposedStreamCp = objWater}

        Dim objResult As StructNTU = objCalculator.CalculateNTU()

        ' Base: effectiveness 60 / 130 with a capacity ratio of 2 / 3 gives NTU = ln((e - 1) / (e Cr - 1)) / (Cr - 1).
        Dim dblEffectiveness As Double = 60 / 130, dblRatio As Double = 2 / 3
        Dim dblNTU As Double = Math.Log((dblEffectiveness - 1) / (dblEffectiveness * dblRatio - 1)) / (dblRatio - 1)
        ' Proposed: the same NTU at a ratio of 1 / 3.
        dblRatio = 1 / 3
        Dim dblExp As Double = Math.Exp(-dblNTU * (1 - dblRatio))
        Dim dblProposed As Double = (1 - dblExp) / (1 - dblRatio * dblExp)
        Assert.Equal(150 - dblProposed * 130, CDbl(objResult.EquipmentTout.Value(Temperature.Unit.Celsius)), 2)
        Assert.Equal(20 + dblProposed * 130 * 2 / 6, CDbl(objResult.StreamTout.Value(Temperature.Unit.Celsius)), 2)
        Assert.Equal(20D, objResult.StreamTin.Value(Temperature.Unit.Celsius))
    End Sub

    ''' <summary>
    ''' A heat-recovery stream of water at 2 kg/s from 20 degC: other heat recovery to 50 degC, then the hot utility
    ''' to 80 degC, put in the base case as the stream form does.
    ''' </summary>
    Private Shared Function NewHeatRecoveryStream(Controller As HeatRecoveryController) As HeatRecoveryStream
        Dim objStream As New HeatRecoveryStream("HR1") With {
            .InitialTemperature = New Temperature(20, Temperature.Unit.Celsius),
            .FlowRate = New MassFlow(2, MassFlow.Unit.KiloPerSecond)}
        objStream.Exchangers.AddFirst(New OtherHeatRecoveryExchanger())
        SetOutlet(objStream.Exchangers.First.Value, 50)
        SetOutlet(objStream.Exchangers.Last.Value, 80)
        Controller.UpdateEquipment(objStream, False)
        Return DirectCast(Controller.GetEquipment("HR1", False), HeatRecoveryStream)
    End Function

    Private Shared Sub SetOutlet(Exchanger As AHRExchanger, Celsius As Decimal)
        Dim objColdSide As ExchangerStream = Exchanger.ColdSide
        objColdSide.FinalTemperature = New Temperature(Celsius, Temperature.Unit.Celsius)
        Exchanger.ColdSide = objColdSide
    End Sub

    <Fact>
    Public Sub HeatRecoveryUpdate_GivesStageTemperaturesAndHeatRecovered()
        Dim objStream = NewHeatRecoveryStream(New MainController().HeatRecoveryController)

        Dim objStage = objStream.Exchangers.First.Value
        Dim objUtility = objStream.Exchangers.Last.Value
        Assert.Equal(20D, objStage.ColdSide.InitialTemperature.Value(Temperature.Unit.Celsius))
        Assert.Equal(50D, objStage.ColdSide.FinalTemperature.Value(Temperature.Unit.Celsius))
        Assert.Equal(50D, objUtility.ColdSide.InitialTemperature.Value(Temperature.Unit.Celsius))
        Assert.Equal(80D, objStream.FinalTemperature.Value(Temperature.Unit.Celsius))
        ' 2 kg/s x 4.18 kJ/kg.degC x 30 degC on each stage: recovered by the first, supplied by the hot utility.
        Assert.Equal(250.8D, objStream.HeatRecovered().Value(HeatLoad.Unit.KiloWatt), 1)
        Assert.Equal(250.8D, objStream.HotUtilityUsage().Value(HeatLoad.Unit.KiloWatt), 1)
    End Sub

    ''' <summary>
    ''' The stream's report section (the stream form's print and PDF): its title, the inputs, the heating
    ''' sequence with each stage's outlet and duty, then the results.
    ''' </summary>
    <Fact>
    Public Sub HeatRecoveryReport_HasTheStreamSection()
        Dim objController As HeatRecoveryController = New MainController().HeatRecoveryController
        NewHeatRecoveryStream(objController)
        Dim objDocument As New Document()
        objDocument.AddSection()

        objDocument = objController.BuildEquipmentReport(objDocument, "HR1")

        Dim lstTexts As New List(Of String)
        For Each objElement As DocumentObject In objDocument.LastSection.Elements
            If TypeOf objElement Is Paragraph Then
                lstTexts.Add(ParagraphText(DirectCast(objElement, Paragraph)))
            ElseIf TypeOf objElement Is Tables.Table Then
                Dim objTable = DirectCast(objElement, Tables.Table)
                For intRow = 0 To objTable.Rows.Count - 1
                    For intColumn = 0 To objTable.Columns.Count - 1
                        For Each objParagraph In objTable.Rows(intRow).Cells(intColumn).Elements.OfType(Of Paragraph)()
                            lstTexts.Add(ParagraphText(objParagraph))
                        Next
                    Next
                Next
            End If
        Next
        Assert.Contains(lstTexts, Function(s) s.EndsWith(" - HR1"))
        ' The inputs (initial temperature), each stage's outlet and duty, and the heat recovered.
        Assert.Contains("20.0", lstTexts)
        Assert.Contains(lstTexts, Function(s) s.Contains("50.0") AndAlso s.Contains("250.8"))
        Assert.Contains(lstTexts, Function(s) s.Contains("80.0") AndAlso s.Contains("250.8"))
        Assert.Contains("250.8", lstTexts)
    End Sub

    Private Shared Function ParagraphText(objParagraph As Paragraph) As String
        Return String.Concat(objParagraph.Elements.OfType(Of MigraDocCore.DocumentObjectModel.Text)().Select(Function(t) t.Content))
    End Function

    ''' <summary>
    ''' A heat-recovery stream read back from the project file: raising its first stage's outlet to 60 degC
    ''' moves the hot utility's inlet to 60 degC.
    ''' </summary>
    <Fact>
    Public Sub HeatRecoveryStreamReadBack_ChainsItsStagesAgain()
        Dim objStream As HeatRecoveryStream = ProjectXml.RoundTrip(NewHeatRecoveryStream(New MainController().HeatRecoveryController))

        SetOutlet(objStream.Exchangers.First.Value, 60)

        Assert.Equal(60D, objStream.Exchangers.Last.Value.ColdSide.InitialTemperature.Value(Temperature.Unit.Celsius))
    End Sub

    ''' <summary>
    ''' Copying the whole project from the base case to the proposed case copies its process streams too.
    ''' </summary>
    <Fact>
    Public Sub CopyProjectBaseToProposed_CopiesTheProcessStreams()
        Dim objMain As New MainController()
        objMain.ProcessStreamController.UpdateStream("S1", New ProcessStream("S1") With {
            .FluidType = StreamType.enumStreamType.ProcessLiquid,
            .InitialTemperature = New Temperature(20, Temperature.Unit.Celsius),
            .FinalTemperature = New Temperature(80, Temperature.Unit.Celsius),
            .FlowRate = New MassFlow(2, MassFlow.Unit.KiloPerSecond)}, False)

        Using AnswerNextDialog(Sub(objForm As System.Windows.Forms.Form) objForm.DialogResult = System.Windows.Forms.DialogResult.Yes)
            objMain.CopyProjectBaseToProposed()
        End Using

        Assert.NotNull(objMain.ProcessStreamController.GetStream("S1", True))
    End Sub

    ''' <summary>
    ''' A feed water stream held without its make-up and condensate-return streams takes its new name.
    ''' </summary>
    <Fact>
    Public Sub FeedwaterRename_WithoutItsMakeUpAndCondensateReturn()
        Dim objController As HeatRecoveryController = New MainController().HeatRecoveryController
        objController.UpdateEquipment(New Framework.HeatExchange.Stream.BoilerStreams.FeedwaterStream("FW1"), False)

        objController.Rename("FW1", "FW2")

        Assert.NotNull(objController.GetEquipment("FW2", False))
    End Sub

    ''' <summary>
    ''' A heat-recovery stream burning fuel oil no. 2, written by its own writer and read back.
    ''' </summary>
    <Fact>
    Public Sub HeatRecoveryStreamOwnXml_ReadsBackItsFuel()
        Dim objText As New System.Text.StringBuilder()
        Using objWriter = System.Xml.XmlWriter.Create(objText)
            objWriter.WriteStartElement("Streams")
            Dim objSaved As New HeatRecoveryStream("HR1") With {.FuelType = GalviNor.Combustion.Fuel.Fuels.Oil2, .UtilityEfficiency = 75D}
            objSaved.WriteXml(objWriter)
            objWriter.WriteEndElement()
        End Using
        Dim objStream As New HeatRecoveryStream()

        Using objReader = System.Xml.XmlReader.Create(New System.IO.StringReader(objText.ToString()))
            objReader.MoveToContent()
            objStream.ReadXml(objReader)
        End Using

        Assert.Equal(GalviNor.Combustion.Fuel.Fuels.Oil2.Name, objStream.FuelType.Name)
        Assert.Equal(75D, objStream.UtilityEfficiency)
    End Sub

    ''' <summary>
    ''' The liquid list's fuel oil has the specific heat of the substance inventory's fuel oil.
    ''' </summary>
    <Fact>
    Public Sub LiquidFluidList_FuelOilSpecificHeat()
        Dim objFuelOil As Framework.HeatExchange.Stream.Substance.ASubstance = Framework.HeatExchange.Stream.Substance.SubstancesInventory.GetInventory().GetLiquidSubstance(Framework.HeatExchange.Stream.Substance.LiquidSubstance.enumLiquidSubstance.Fuel_oil)

        Dim objListed As PhysicalProperty = ModuleStream.LiquidFluidList()(10)

        Assert.Equal(objFuelOil.Cp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius), objListed.PropertyCoefficient.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius))
    End Sub

    Private Shared Function NewExchangerStream(Tin As Decimal, Tout As Decimal) As ExchangerStream
        Return New ExchangerStream("S1") With {
            .InitialTemperature = New Temperature(Tin, Temperature.Unit.Celsius),
            .FinalTemperature = New Temperature(Tout, Temperature.Unit.Celsius)}
    End Function

    ''' <summary>
    ''' A stream that may not change state, copied onto another stream, gives it both its temperatures and
    ''' its state: a cold stream 20 to 60 degC onto a hot one 80 to 40 degC, and a hot stream 300 to 200 degC
    ''' onto a hot one 150 to 60 degC.
    ''' </summary>
    <Fact>
    Public Sub StreamCopy_TakesBothTemperaturesOfAStreamThatMayNotChangeState()
        For Each objCase As Decimal(,) In {New Decimal(,) {{80D, 40D}, {20D, 60D}}, New Decimal(,) {{150D, 60D}, {300D, 200D}}}
            Dim objStream = NewExchangerStream(objCase(0, 0), objCase(0, 1))
            Dim objOther = NewExchangerStream(objCase(1, 0), objCase(1, 1))
            objOther.CanChangeState = False

            Assert.True(objStream.CopyObjectProperties(objOther))

            Assert.Equal(objCase(1, 0), objStream.InitialTemperature.Value(Temperature.Unit.Celsius))
            Assert.Equal(objCase(1, 1), objStream.FinalTemperature.Value(Temperature.Unit.Celsius))
            Assert.Equal(objOther.IsHotColdOrUndefined, objStream.IsHotColdOrUndefined)
            Assert.False(objStream.CanChangeState)
        Next
    End Sub

End Class
