Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.PinchII
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports Model = GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Public Class PinchIITests

    Private Shared Function NewStream(name As String, tin As Decimal, tout As Decimal, mcp As Decimal) As ProcessStreamGroup
        Return New ProcessStreamGroup() With {
            .Name = name,
            .StreamType = StreamType.enumStreamType.ProcessLiquid,
            .InitialTemperature = New Temperature(tin, Temperature.Unit.Celsius),
            .FinalTemperature = New Temperature(tout, Temperature.Unit.Celsius),
            .MCp = New HeatCapacityFlowRate(mcp, HeatCapacityFlowRate.Unit.KiloWattPerCelsius),
            .Duty = New HeatLoad(mcp * Math.Abs(tin - tout), HeatLoad.Unit.KiloWatt)}
    End Function

    ''' <summary>
    ''' The four streams of the textbook example: hot 170 to 60 °C (3 kW/°C) and 150 to 30 °C
    ''' (1.5 kW/°C), cold 20 to 135 °C (2 kW/°C) and 80 to 140 °C (4 kW/°C).
    ''' </summary>
    Private Shared Function AddFourStreams(network As ANetwork) As ProcessStreamGroup()
        Dim streams = {NewStream("H1", 170, 60, 3), NewStream("H2", 150, 30, 1.5D), NewStream("C1", 20, 135, 2), NewStream("C2", 80, 140, 4)}
        For Each stream In streams
            network.AddOrUpdateNetworkItem(stream)
        Next
        Return streams
    End Function

    ''' <summary>
    ''' An original network made by the wizard's NetworkCreator, with a global ΔTmin of 10 °C.
    ''' </summary>
    Private Shared Function CreateOriginalNetwork(name As String) As OriginalNetwork
        Dim created As ANetwork = Nothing
        Dim creator As New NetworkCreator(Function(n) False, Nothing, Sub(n) created = n, New Networks()) With {
            .Name = name, .AnalysisType = AnalysisTypeUtil.AnalysisType.Design}
        creator.CreatesNetworks()
        created.GlobalDt = New DeltaTemperature(10, DeltaTemperature.Unit.Celsius)
        Return DirectCast(created, OriginalNetwork)
    End Function

    Private Shared Function Segment(network As ANetwork, group As Model.StreamGroup) As Model.Stream
        Return network.GetNetworkItems(Of Model.Stream)().First(Function(s) s.StreamGroupId = group.GUID)
    End Function

    ''' <summary>
    ''' Puts a heater or cooler over the whole stream, on the given utility, as the unit editor does:
    ''' the process temperatures are given and the duty is the unknown.
    ''' </summary>
    Private Shared Function AddUtilityExchanger(network As ADesignNetwork, unit As UtilityExchangerConnector, group As Model.StreamGroup, utility As UtilityStream) As UtilityExchangerConnector
        If Not network.NetworkItems.ContainsKey(utility.GUID) Then network.AddOrUpdateNetworkItem(utility)
        unit.StreamId = Segment(network, group).GUID
        network.AddOrUpdateNetworkItem(unit)
        Dim calculator = DirectCast(network.FindUnknownsCalculatorByIUnitId(unit.GUID), UtilityExchangerEditorCalculator)
        calculator.Unknowns.Clear()
        calculator.Unknowns.SetOn(UtilityExchangerEditorUnknowns.UnknownFlags.Duty)
        calculator.UtilityStream = utility
        calculator.ProcessTin = group.InitialTemperature.Clone()
        calculator.ProcessTout = group.FinalTemperature.Clone()
        network.NetworkBalancingTool.BalanceNetwork()
        Return unit
    End Function

    Private Shared Function NewUtility(name As String, type As StreamType.enumStreamType, tin As Decimal, tout As Decimal) As UtilityStream
        Return New UtilityStream() With {.Name = name, .StreamType = type,
            .InitialTemperature = New Temperature(tin, Temperature.Unit.Celsius),
            .FinalTemperature = New Temperature(tout, Temperature.Unit.Celsius)}
    End Function

    <Fact>
    Public Sub CreatesOriginalNetworkFromStreams()
        Dim network = CreateOriginalNetwork("Design")
        Dim streams = AddFourStreams(network)

        Assert.Equal("Design", network.Name)
        Assert.Equal(4, network.GetNetworkItems(Of ProcessStreamGroup)().Count())
        ' Each stream gets its trunk segment over the stream's whole range.
        Dim c2 = Segment(network, streams(3))
        Assert.Equal(80D, c2.InitialTemperature.Value(Temperature.Unit.Celsius))
        Assert.Equal(140D, c2.FinalTemperature.Value(Temperature.Unit.Celsius))
        Assert.Equal(4D, c2.MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius))
    End Sub

    <Fact>
    Public Sub BalancesStreamChangesIntoItsSegments()
        Dim network = CreateOriginalNetwork("Design")
        Dim h1 = AddFourStreams(network)(0)

        h1.MCp = New HeatCapacityFlowRate(5, HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
        h1.InitialTemperature = New Temperature(180, Temperature.Unit.Celsius)
        network.NetworkBalancingTool.BalanceNetwork()

        Dim segment1 = Segment(network, h1)
        Assert.Equal(5D, segment1.MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius))
        Assert.Equal(180D, segment1.InitialTemperature.Value(Temperature.Unit.Celsius))
    End Sub

    ''' <summary>
    ''' Problem table by hand (ΔTmin 10 °C, shifted 5 °C each way): the cascade bottoms out at -20 kW
    ''' at the shifted 85 °C, so 20 kW of hot utility, 60 kW of cold utility, pinch at 90 / 80 °C.
    ''' </summary>
    <Fact>
    Public Sub TargetsFourStreams()
        Dim network As New TargetingNetwork() With {.Name = "Four streams", .InputDataFormat = InputDataFormatUtil.InputDataFormat.StreamsOnly}
        network.DTMinType = DTMinType.GlobalContribution
        network.GlobalDt = New DeltaTemperature(10, DeltaTemperature.Unit.Celsius)
        Dim streams = AddFourStreams(network)

        Dim results As TargetingResults = TargetingTool.CalculateTargetingResults(network)
        TargetingTool.RebuildFilteredExchangers(network)
        Dim diagnosis = network.TargetingTool.CalculateDiagnosticList(Parser.enumStreamDiagnosisFilter.All)

        Assert.Equal(20D, results.MinimumHotUtility.Value(HeatLoad.Unit.KiloWatt))
        Assert.Equal(60D, results.MinimumColdUtility.Value(HeatLoad.Unit.KiloWatt))
        Assert.Equal(90D, results.HotPinchTemperature.Value(Temperature.Unit.Celsius))
        Assert.Equal(80D, results.ColdPinchTemperature.Value(Temperature.Unit.Celsius))
        Assert.Equal(streams.Select(Function(s) s.GUID).OrderBy(Function(g) g), diagnosis.OrderBy(Function(g) g))
    End Sub

    <Fact>
    Public Sub GivesTheEconomicsMatrixOfAMatch()
        Dim network = CreateOriginalNetwork("Design")
        Dim h1 = NewStream("H1", 170, 60, 3), c1 = NewStream("C1", 20, 135, 2)
        network.AddOrUpdateNetworkItem(h1)
        network.AddOrUpdateNetworkItem(c1)

        Dim match = Assert.Single(network.EconomicsTool.GetEconomicsMatrixItems())

        Assert.Same(c1, match.ColdStream)
        Assert.Same(h1, match.HotStream)
        ' A new match takes the default law of process exchangers.
        Assert.Same(network.EconomicsTool.CapitalCosts(0), match.CapitalCost)
        Assert.True(match.CapitalCost.IsDefault)
    End Sub

    ''' <summary>
    ''' An exchanger drawn onto an effluent after its environment connector is refused: it is taken
    ''' out of the network again and no stream is split for it.
    ''' </summary>
    <Fact>
    Public Sub RefusesAnExchangerAfterTheEnvironment()
        Dim network = CreateOriginalNetwork("Design")
        Dim c1 = NewStream("C1", 20, 60, 2)
        network.AddOrUpdateNetworkItem(c1)
        ' The effluent is added empty and given its values after, and gets its environment connector.
        Dim effluent As New EffluentStreamGroup() With {.Name = "E1", .StreamType = StreamType.enumStreamType.ProcessLiquid}
        network.AddOrUpdateNetworkItem(effluent)
        effluent.InitialTemperature = New Temperature(90, Temperature.Unit.Celsius)
        effluent.FinalTemperature = New Temperature(30, Temperature.Unit.Celsius)
        effluent.MCp = New HeatCapacityFlowRate(2, HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
        network.NetworkBalancingTool.BalanceNetwork()
        Dim segments = network.GetNetworkItems(Of Model.Stream)().Select(Function(s) s.GUID).OrderBy(Function(g) g).ToList()
        Dim afterEnvironment = network.GetNetworkItems(Of Model.Stream)().Single(Function(s) network.ContainsEnvironmentBefore(s))

        Dim exchanger As New Exchanger() With {
            .From = DirectCast(network.FindStreamLabelConnectorByStream(afterEnvironment.GUID), INetworkItem).GUID,
            .To = DirectCast(network.FindStreamLabelConnectorByStream(Segment(network, c1).GUID), INetworkItem).GUID}
        network.AddOrUpdateNetworkItem(exchanger)

        Assert.False(network.NetworkItems.ContainsKey(exchanger.GUID))
        Assert.Equal(segments, network.GetNetworkItems(Of Model.Stream)().Select(Function(s) s.GUID).OrderBy(Function(g) g))
    End Sub

    ''' <summary>
    ''' A network saved with a 7.5 % rate of interest and opened where the decimal separator is a
    ''' comma keeps its economics.
    ''' </summary>
    <Fact>
    Public Sub ReadsSavedEconomicsUnderACommaCulture()
        Dim network = CreateOriginalNetwork("Design")
        AddFourStreams(network)
        network.EconomicsTool.RateOfInterest = 7.5D
        Dim factor = network.EconomicsTool.AnnualizationFactor
        Dim networks As New Networks()
        networks.Add(network)

        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Dim reopened As Networks
        Try
            reopened = ProjectXml.RoundTrip(networks)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try

        Dim economics = DirectCast(reopened.Item(0), OriginalNetwork).EconomicsTool
        Assert.Equal(7.5D, economics.RateOfInterest)
        Assert.Equal(factor, economics.AnnualizationFactor)
    End Sub

    ''' <summary>
    ''' Two designs of the same streams on utilities only; the second heats C1 to 100 °C only.
    ''' </summary>
    <Fact>
    Public Sub ComparesTwoDesigns()
        Dim steam = NewUtility("Steam", StreamType.enumStreamType.HotUtility, 200, 199.9D)
        Dim water = NewUtility("Water", StreamType.enumStreamType.ColdUtility, 15, 15.1D)
        Dim results As New List(Of DesignComparisonsResults)
        For Each target As Decimal In {135D, 100D}
            Dim network = CreateOriginalNetwork("Design " & target)
            Dim h1 = NewStream("H1", 170, 60, 3), c1 = NewStream("C1", 20, target, 2)
            network.AddOrUpdateNetworkItem(h1)
            network.AddOrUpdateNetworkItem(c1)
            AddUtilityExchanger(network, New Heater() With {.Name = "Heater"}, c1, DirectCast(steam.Clone(), UtilityStream))
            AddUtilityExchanger(network, New Cooler() With {.Name = "Cooler"}, h1, DirectCast(water.Clone(), UtilityStream))
            results.Add(network.DesignComparisonsTool.CalculateResults())
        Next

        Assert.Equal(230D, results(0).HotUtility.Value(HeatLoad.Unit.KiloWatt))
        Assert.Equal(160D, results(1).HotUtility.Value(HeatLoad.Unit.KiloWatt))
        Assert.Equal(330D, results(1).ColdUtility.Value(HeatLoad.Unit.KiloWatt))
        Assert.Equal(2, results(1).Units)
    End Sub

    ''' <summary>
    ''' What the networks tree's Duplicate and Lock do (PinchIIController, a WPF host, runs them
    ''' through the model): the copy is a clone under a new id and name with its diagram rebuilt,
    ''' and a locked network keeps its targets while its streams change.
    ''' </summary>
    <Fact>
    Public Sub DuplicatesAndLocksANetwork()
        Dim model As New PinchIIModel()
        Dim network = CreateOriginalNetwork("Design")
        AddFourStreams(network)
        model.UpdateEquipment(network)

        Dim copy = DirectCast(network.Clone(), OriginalNetwork)
        copy.GUID = Guid.NewGuid()
        copy.Name = "Design - copy"
        copy.RebuiltGridDiagramModel()
        model.UpdateEquipment(copy)
        Dim copyH1 = copy.GetNetworkItems(Of ProcessStreamGroup)().First(Function(g) g.Name = "H1")
        copyH1.MCp = New HeatCapacityFlowRate(5, HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
        Dim lockedTargets = TargetingTool.CalculateTargetingResults(network)
        network.IsLocked = True
        network.GetNetworkItems(Of ProcessStreamGroup)().First(Function(g) g.Name = "C2").MCp = New HeatCapacityFlowRate(8, HeatCapacityFlowRate.Unit.KiloWattPerCelsius)

        Assert.Equal(2, model.Networks.Count)
        Assert.Equal(3D, network.GetNetworkItems(Of ProcessStreamGroup)().First(Function(g) g.Name = "H1").MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius))
        Assert.Same(lockedTargets, TargetingTool.CalculateTargetingResults(network))
    End Sub

    ''' <summary>
    ''' A workbook with a Heat Exchanger sheet (a process match, a steam heater whose ID is left
    ''' blank, a cooling-water cooler) and a Stream sheet (one active cold stream and one hot stream
    ''' marked off), read through the Excel stand-in into a targeting network.
    ''' </summary>
    <Fact>
    Public Sub ImportsExchangersAndStreamsFromAWorkbook()
        Dim book As New TestWorkbook()
        Dim exchangers = book.AddSheet("Heat Exchanger")
        TestWorkbook.SetRow(exchangers, 1, "Global DTmin", Nothing, 10)
        TestWorkbook.SetRow(exchangers, 3, "ID", "Name", "Duty", "Hot stream", "Type", "Tin", "Tout", "Cold stream", "Type", "Tin", "Tout", "Comments")
        TestWorkbook.SetRow(exchangers, 4, "E1", "H1-C1", 500, "H1", "P-L", 150, 100, "C1", "P-L", 40, 90, "process match")
        TestWorkbook.SetRow(exchangers, 5, Nothing, "Steam heater", 300, "Steam", "U-S", Nothing, Nothing, "C2", "P-L", 80, 140)
        TestWorkbook.SetRow(exchangers, 6, "E3", "Cooling water", 200, "H2", "P-L", 120, 40, "CW", "U-W")
        Dim streams = book.AddSheet("Stream")
        TestWorkbook.SetRow(streams, 1, "Global DTmin", Nothing, 10)
        TestWorkbook.SetRow(streams, 2, "ID", "Name", "Supply", "Target", "Heat rate", "Heat load", "Type", "Activity", "Comment")
        TestWorkbook.SetRow(streams, 3, "1", "S1", 30, 90, 2, 120, "P-L", "on")
        TestWorkbook.SetRow(streams, 4, "2", "S2", 200, 100, 0.8, 80, "P-G", "off")
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "pinch2-import-" & Guid.NewGuid().ToString("N") & ".xlsx")
        book.Save(path)
        Try
            Dim manager As New Model.Importation.NetworkImportManager(path, "Imported", Nothing) With {
                .Mode = AnalysisTypeUtil.AnalysisType.TargetingOnly}

            Assert.True(manager.IsValid())
            Assert.Equal(InputDataFormatUtil.InputDataFormat.HeatExchangers, manager.ValidateExcelFileType())
            Assert.True(manager.ImportFromExcel())

            Dim network = DirectCast(manager.Network, TargetingNetwork)
            Assert.Equal("Imported", network.Name)
            Assert.Equal({True, True, True, True, True}, manager.ImportResults)
            Assert.Equal(10D, network.GlobalDt.Value(DeltaTemperature.Unit.Celsius))
            Dim match = network.GetNetworkItems(Of Exchanger)().Single()
            Assert.Equal("H1-C1", match.Name)
            Assert.Equal(500D, match.Duty.Value(HeatLoad.Unit.KiloWatt))
            Dim h1 = network.FindExchangerHotStream(match)
            Assert.Equal("H1", h1.Name)
            Assert.Equal(150D, h1.InitialTemperature.Value(Temperature.Unit.Celsius))
            Assert.Equal(100D, h1.FinalTemperature.Value(Temperature.Unit.Celsius))
            Assert.Equal("C1", network.FindExchangerColdStream(match).Name)
            ' The Stream sheet's rows become utility exchangers named after their streams.
            Assert.Equal({"S1", "Steam heater"}, network.GetNetworkItems(Of Heater)().Select(Function(h) h.Name).OrderBy(Function(n) n))
            Assert.Equal({"Cooling water", "S2"}, network.GetNetworkItems(Of Cooler)().Select(Function(c) c.Name).OrderBy(Function(n) n))
            Dim s2 = network.GetNetworkItems(Of Cooler)().Single(Function(c) c.Name = "S2")
            Assert.Contains(s2.GUID, network.TargetingTool.IgnoreList)
            Assert.Equal(InputDataFormatUtil.InputDataFormat.HeatExchangers, network.InputDataFormat)
        Finally
            IO.File.Delete(path)
        End Try
    End Sub

    ''' <summary>
    ''' A workbook with only a Stream sheet gives a streams-only targeting network with the sheet's
    ''' ΔTmin; a utility row is refused there.
    ''' </summary>
    <Fact>
    Public Sub ImportsAStreamsWorkbook()
        Dim book As New TestWorkbook()
        Dim streams = book.AddSheet("Stream")
        TestWorkbook.SetRow(streams, 1, "Global DTmin", Nothing, 15)
        TestWorkbook.SetRow(streams, 3, "1", "H1", 170, 60, 3, 330, "P-L", "on")
        TestWorkbook.SetRow(streams, 4, "2", "C1", 20, 135, 2, 230, "P-L", "on")
        TestWorkbook.SetRow(streams, 5, "3", "Steam", 250, 249, 0, 100, "U-S", "on")
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "pinch2-streams-" & Guid.NewGuid().ToString("N") & ".xlsx")
        book.Save(path)
        Try
            Dim manager As New Model.Importation.NetworkImportManager(path, "Streams", Nothing)

            Assert.True(manager.ImportFromExcel())

            Dim network = DirectCast(manager.Network, TargetingNetwork)
            Assert.Equal({True, True, False}, manager.ImportResults)
            Assert.Equal(1, Model.Importation.NetworkImportManager.HowManyFailed(manager.ImportResults))
            Assert.Equal(InputDataFormatUtil.InputDataFormat.StreamsOnly, network.InputDataFormat)
            Assert.Equal(15D, network.GlobalDt.Value(DeltaTemperature.Unit.Celsius))
            Dim h1 = network.GetNetworkItems(Of Model.Stream)().Single(Function(s) s.Name = "H1")
            Assert.Equal(330D, h1.Duty.Value(HeatLoad.Unit.KiloWatt))
            Assert.Equal(60D, h1.FinalTemperature.Value(Temperature.Unit.Celsius))
        Finally
            IO.File.Delete(path)
        End Try
    End Sub

    ''' <summary>
    ''' The retrofit page's first step as its background work runs it: the pinching exchangers
    ''' search stops at the missing GAMS model file and, with a model file in place, at the GAMS
    ''' stand-in's "no solver" answer. Both reach the caller, where the page shows them through its
    ''' own error path.
    ''' </summary>
    <Fact>
    Public Sub RetrofitStopsWhereGamsCannotRun()
        Dim creator = CreateRetrofitCreator()
        Dim work = IO.Path.Combine(IO.Path.GetTempPath(), "pinch2-retrofit-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(work)
        Dim modelPath As String = Nothing
        Try
            Dim missing = Assert.Throws(Of IO.FileNotFoundException)(
                Sub() Call New GAMSSolverService(creator.InitialNetworkForRetrofitOptions, creator).GetPinchingExchangers(work))
            Assert.EndsWith("ModelWithoutSegmentation.g00", missing.FileName)

            modelPath = missing.FileName.Replace("\"c, IO.Path.DirectorySeparatorChar)
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(modelPath))
            IO.File.WriteAllText(modelPath, "")
            Dim noSolver = Assert.Throws(Of GAMS.GAMSException)(
                Sub() Call New GAMSSolverService(creator.InitialNetworkForRetrofitOptions, creator).GetPinchingExchangers(work))
            Assert.Contains("No GAMS system", noSolver.Message)
        Finally
            If modelPath IsNot Nothing Then IO.File.Delete(modelPath)
            IO.Directory.Delete(work, True)
        End Try
    End Sub

    ''' <summary>
    ''' Hiding the effluent in the targeting (IncludeEffluent off) rebuilds the list of exchangers
    ''' taken into account; the exchangers themselves stay whole in the network.
    ''' </summary>
    <Fact>
    Public Sub HidingTheEffluentKeepsTheExchangers()
        Dim network = CreateOriginalNetwork("Design")
        Dim h1 = NewStream("H1", 170, 60, 3), c1 = NewStream("C1", 20, 135, 2)
        network.AddOrUpdateNetworkItem(h1)
        network.AddOrUpdateNetworkItem(c1)
        Dim exchanger As New Exchanger() With {.Name = "E1",
            .From = DirectCast(network.FindStreamLabelConnectorByStream(Segment(network, h1).GUID), INetworkItem).GUID,
            .To = DirectCast(network.FindStreamLabelConnectorByStream(Segment(network, c1).GUID), INetworkItem).GUID}
        network.AddOrUpdateNetworkItem(exchanger)

        network.TargetingTool.IncludeEffluent = False

        Assert.True(network.NetworkItems.ContainsKey(exchanger.GUID))
        Assert.NotNull(exchanger.Duty)
    End Sub

    ''' <summary>
    ''' A heat transfer coefficient of zero is refused like a negative one: the stream table shows
    ''' the "must be positive" error.
    ''' </summary>
    <Fact>
    Public Sub RefusesAZeroHeatTransferCoefficient()
        Dim h1 = NewStream("H1", 170, 60, 3)
        h1.Htc = New HeatTransferCoefficient(0, HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius)

        Assert.NotEqual("", h1.Item("Htc"))
    End Sub

    Private Class CompositePoints
        Inherits NetworkForm.CompositePointsCalculatorService
        Public Function Sanitize(points As IEnumerable(Of PinchPoint)) As List(Of PinchPoint)
            Return SanitizePinchPoints(points, HeatLoad.Unit.KiloWatt, Temperature.Unit.Celsius)
        End Function
    End Class

    ''' <summary>
    ''' Cleaning the composite points of a network without streams gives no points.
    ''' </summary>
    <Fact>
    Public Sub CleansAnEmptyListOfPinchPoints()
        Assert.Empty(New CompositePoints().Sanitize(New List(Of PinchPoint)()))
    End Sub

    ''' <summary>
    ''' The creator of the retrofit page for a two-stream design network with a heater and a cooler.
    ''' </summary>
    Private Shared Function CreateRetrofitCreator() As NetworkCreator
        Dim network = CreateOriginalNetwork("Design")
        Dim h1 = NewStream("H1", 170, 60, 3), c1 = NewStream("C1", 20, 135, 2)
        network.AddOrUpdateNetworkItem(h1)
        network.AddOrUpdateNetworkItem(c1)
        AddUtilityExchanger(network, New Heater() With {.Name = "Heater"}, c1, NewUtility("Steam", StreamType.enumStreamType.HotUtility, 200, 199.9D))
        AddUtilityExchanger(network, New Cooler() With {.Name = "Cooler"}, h1, NewUtility("Water", StreamType.enumStreamType.ColdUtility, 15, 15.1D))
        Dim networks As New Networks()
        networks.Add(network)
        ' The root of an original network is itself, as the controller's GetRootNetwork gives.
        Dim creator As New NetworkCreator(Function(n) False, Function(n) TryCast(n, OriginalNetwork), Sub(n) Return, networks) With {
            .Name = "Retrofit", .AnalysisType = AnalysisTypeUtil.AnalysisType.Design,
            .RetrofitChanges = RetrofitChanges.AddExchanger, .InitialNetwork = network}
        creator.PreparesBeforeRetrofitting()
        Return creator
    End Function

    ''' <summary>
    ''' The pinching exchangers search that cannot copy the GAMS model into its working folder (the folder
    ''' is not there) reaches the caller instead of answering with no pinching exchangers.
    ''' </summary>
    <Fact>
    Public Sub PinchingExchangersSearchReportsAFailedModelCopy()
        Dim creator = CreateRetrofitCreator()
        Dim service As New GAMSSolverService(creator.InitialNetworkForRetrofitOptions, creator)
        Dim work = IO.Path.Combine(IO.Path.GetTempPath(), "pinch2-retrofit-" & Guid.NewGuid().ToString("N"))
        Dim modelPath = Assert.Throws(Of IO.FileNotFoundException)(Sub() service.GetPinchingExchangers(work)).FileName.Replace("\"c, IO.Path.DirectorySeparatorChar)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(modelPath))
        IO.File.WriteAllText(modelPath, "")
        Try
            Assert.Throws(Of IO.DirectoryNotFoundException)(Sub() service.GetPinchingExchangers(work))
        Finally
            IO.File.Delete(modelPath)
        End Try
    End Sub

    ''' <summary>
    ''' Solving a retrofit option without the GAMS model file reaches the caller, where the retrofit page
    ''' shows it, instead of leaving the option unsolved in silence.
    ''' </summary>
    <Fact>
    Public Sub SolvingAnOptionReportsAMissingModelFile()
        Dim creator = CreateRetrofitCreator()
        Dim work = IO.Path.Combine(IO.Path.GetTempPath(), "pinch2-retrofit-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(work)
        Try
            Assert.Throws(Of IO.FileNotFoundException)(
                Sub() Call New GAMSSolverService(creator.InitialNetworkForRetrofitOptions, creator).DefinesMissingInputs(work))
        Finally
            IO.Directory.Delete(work, True)
        End Try
    End Sub

    ''' <summary>
    ''' Composite points whose cold loads fall 5, 3, 2 kW: both later points are marked -1, so the cold curve
    ''' never goes back.
    ''' </summary>
    <Fact>
    Public Sub CompositeColdLoadsNeverGoBack()
        Dim points As New List(Of PinchPoint) From {New PinchPoint(10D, 50D, 5D), New PinchPoint(20D, 60D, 3D), New PinchPoint(30D, 70D, 2D)}
        Dim cleaned = New CompositePoints().Sanitize(points)
        Assert.Equal(-1D, cleaned(1).Courbe2XCold.Value)
        Assert.Equal(-1D, cleaned(2).Courbe2XCold.Value)
    End Sub

End Class
