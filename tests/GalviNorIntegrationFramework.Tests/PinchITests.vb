Imports System.Windows.Forms
Imports GalviNor.Integration
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.HeatExchange.PinchI
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Units

''' <summary>
''' Pinch I (global analysis) through its controller, as the program joins it: the data form's grids
''' hand their rows to AddNewUnmatchedStream / AddNewExchanger, the analysis form asks CalculateBaseDiagnosisResults
''' and GenerateDiagnosisExchangersBase, the import box calls ImportStreams.
''' </summary>
Public Class PinchITests

    Private Const P As StreamType.enumStreamType = StreamType.enumStreamType.ProcessLiquid

    ''' <summary>
    ''' A checked row of the stream table, as the stream grid builds it.
    ''' </summary>
    Private Shared Function NewStream(name As String, tin As Decimal, tout As Decimal, mcp As Decimal) As ProcessStream
        Return New ProcessStream(New structStreamGridInfo() With {
            .Selected = True, .StreamName = name, .FluidType = P, .Comment = "",
            .InitialTemperature = New Temperature(tin, Temperature.Unit.Celsius),
            .FinalTemperature = New Temperature(tout, Temperature.Unit.Celsius),
            .Duty = New HeatLoad(mcp * Math.Abs(tin - tout), HeatLoad.Unit.KiloWatt)})
    End Function

    ''' <summary>
    ''' A checked row of the exchanger table (°C, kW), as the exchanger grid builds it; a utility side has no
    ''' temperatures (the grid leaves them unparsed).
    ''' </summary>
    Private Shared Function NewExchanger(name As String, duty As Decimal,
                                         hot As String, hotType As StreamType.enumStreamType, hotIn As Decimal, hotOut As Decimal,
                                         cold As String, coldType As StreamType.enumStreamType, coldIn As Decimal, coldOut As Decimal) As structExchanger
        Return New structExchanger() With {.Selected = True, .ExchangerName = name, .Duty = duty, .Comment = "",
            .HotStreamName = hot, .HotFluidType = hotType, .HotInitialTemperature = hotIn, .HotFinalTemperature = hotOut,
            .ColdStreamName = cold, .ColdFluidType = coldType, .ColdInitialTemperature = coldIn, .ColdFinalTemperature = coldOut}
    End Function

    Private Shared Sub SetGlobalDeltaT(controller As AnalyseGlobaleController, celsius As Decimal)
        controller.GlobalDeltaT = True
        controller.DeltaT = New DeltaTemperature(celsius, DeltaTemperature.Unit.Celsius)
    End Sub

    ''' <summary>
    ''' Stream-only analysis (the mode the project file and the import set), four streams, global ΔTmin 10 °C:
    ''' hot 170 to 60 °C (3 kW/°C) and 150 to 30 °C (1.5 kW/°C), cold 20 to 135 °C (2 kW/°C) and 80 to 140 °C
    ''' (4 kW/°C). Problem table on shifted temperatures 165, 145, 140, 85, 55, 25 °C: interval surpluses +60,
    ''' +2.5, -82.5, +75, -15 kW; cascade 0, 60, 62.5, -20, 55, 40, so the minimum hot utility is 20 kW; fed
    ''' with it the cascade ends at 60 kW (minimum cold utility) and is zero at 85 °C: hot pinch 90 °C, cold 80 °C.
    ''' </summary>
    <Fact>
    Public Sub CanPinchGivesPinchAndMinimumUtilitiesOfFourStreams()
        Dim controller As New AnalyseGlobaleController(New MainController()) With {.UnitTesting = True, .IsStreamOnly = True}
        For Each stream In {NewStream("H1", 170, 60, 3), NewStream("H2", 150, 30, 1.5D), NewStream("C1", 20, 135, 2), NewStream("C2", 80, 140, 4)}
            controller.AddNewUnmatchedStream(stream)
        Next
        SetGlobalDeltaT(controller, 10)

        Dim results = controller.CalculateBaseDiagnosisResults()

        Assert.Equal(20D, results.MinimumHotUtility.Value(HeatLoad.Unit.KiloWatt))
        Assert.Equal(60D, results.MinimumColdUtility.Value(HeatLoad.Unit.KiloWatt))
        Assert.Equal(90D, results.HotPinchTemperature.Value(Temperature.Unit.Celsius))
        Assert.Equal(80D, results.ColdPinchTemperature.Value(Temperature.Unit.Celsius))
        Assert.Equal(510D, results.TotalHotStreamLoad.Value(HeatLoad.Unit.KiloWatt))
        Assert.Equal(470D, results.TotalColdStreamLoad.Value(HeatLoad.Unit.KiloWatt))
    End Sub

    ''' <summary>
    ''' The report's composite curve image (GraphToImagePath, as BuildCompositeCurveReport asks it) of a threshold
    ''' problem: hot 170 to 60 °C (3 kW/°C), cold 20 to 135 °C (2 kW/°C), ΔTmin 10 °C, no hot utility, 100 kW of
    ''' cold utility. The hot curve runs 0 to 330 kW, the cold one 100 to 330 kW; the points the curve code marks
    ''' as off a curve (no hot stream at 20 °C, no cold one at 170 °C) stay out of the chart, so its X axis ends
    ''' near 330 kW.
    ''' </summary>
    <Fact>
    Public Sub CompositeCurveImageLeavesOutTheMarkedPoints()
        Dim controller As New AnalyseGlobaleController(New MainController()) With {.UnitTesting = True, .IsStreamOnly = True}
        controller.AddNewUnmatchedStream(NewStream("H1", 170, 60, 3))
        controller.AddNewUnmatchedStream(NewStream("C1", 20, 135, 2))
        SetGlobalDeltaT(controller, 10)
        Using curves As New ExchangerCurves(controller, enumScreenSize.Normal) With {.CaseAnalysed = Parser.enumCaseAnalysed.BaseCase}
            IO.File.Delete(curves.GraphToImagePath(605, 400, Parser.CurveType.Composite))

            Dim controls As New List(Of Control) From {curves}
            Dim i = 0
            Do While i < controls.Count
                controls.AddRange(controls(i).Controls.Cast(Of Control)())
                i += 1
            Loop
            Dim composite = controls.OfType(Of DataVisualization.Charting.Chart)().Single(Function(c) c.Series.FindByName("ColdCurve") IsNot Nothing)
            Assert.InRange(composite.ChartAreas(0).AxisX.Maximum, 330.0, 400.0)
        End Using
    End Sub

    ''' <summary>
    ''' Existing plant on the same four streams (pinch 90 / 80 °C, minimum hot utility 20 kW): E1 recovers 240 kW
    ''' from H1 (170 to 90 °C) into C2, steam heats all of C1 (230 kW, of which 2 × (80 - 20) = 120 kW below the
    ''' pinch) and cooling water takes the rest of H1 (90 to 60 °C, below the pinch) and all of H2 (180 kW, of
    ''' which 1.5 × (150 - 90) = 90 kW above the pinch). The diagnosis finds those two cross-pinch loads and a
    ''' savings scope of 230 - 20 = 210 kW.
    ''' </summary>
    <Fact>
    Public Sub DiagnosisFindsCrossPinchExchangersAndScope()
        Dim controller As New AnalyseGlobaleController(New MainController()) With {.UnitTesting = True}
        Dim none = Decimal.MaxValue
        controller.AddNewExchanger(NewExchanger("E1", 240, "H1", P, 170, 90, "C2", P, 80, 140))
        controller.AddNewExchanger(NewExchanger("HU1", 230, "Steam", StreamType.enumStreamType.HotUtility, none, none, "C1", P, 20, 135))
        controller.AddNewExchanger(NewExchanger("CU1", 90, "H1", P, 90, 60, "CW", StreamType.enumStreamType.ColdUtility, none, none))
        controller.AddNewExchanger(NewExchanger("CU2", 180, "H2", P, 150, 30, "CW", StreamType.enumStreamType.ColdUtility, none, none))
        SetGlobalDeltaT(controller, 10)

        Dim crossPinch = controller.GenerateDiagnosisExchangersBase(Parser.enumStreamDiagnosisFilter.All).ToDictionary(Function(d) d.Name, Function(d) d.CrossPinch)
        Dim results = controller.CalculateBaseDiagnosisResults()

        Assert.Equal(New Dictionary(Of String, Decimal) From {{"E1", 0}, {"HU1", 120}, {"CU1", 0}, {"CU2", 90}}, crossPinch)
        Assert.Equal(230D, results.HotUtilityLoad.Value(HeatLoad.Unit.KiloWatt))
        Assert.Equal(240D, results.CurrentHeatRecovered.Value(HeatLoad.Unit.KiloWatt))
        Assert.Equal(20D, results.MinimumHotUtility.Value(HeatLoad.Unit.KiloWatt))
        Assert.Equal(210D, results.ScopeExcludingEffluent.Value(HeatLoad.Unit.KiloWatt))
    End Sub

    ''' <summary>
    ''' The streams import reads the workbook's Stream sheet (ΔTmin in C1, a header row, then one stream a row)
    ''' through the Excel stand-in, in the import's own unit-testing mode (no main window). Excel's registry key
    ''' is not found here, so the program asks whether to go on: OK.
    ''' </summary>
    <Fact>
    Public Sub ImportsStreamsFromAWorkbook()
        Dim book As New TestWorkbook()
        Dim sheet = book.AddSheet("Stream")
        TestWorkbook.SetRow(sheet, 1, "Global DTmin", Nothing, 15)
        TestWorkbook.SetRow(sheet, 2, "ID", "Name", "Supply", "Target", "Heat rate", "Heat load", "Type", "Activity", "Comment")
        TestWorkbook.SetRow(sheet, 3, "1", "H1", 170, 60, 3, 330, "P-L", "on")
        TestWorkbook.SetRow(sheet, 4, "2", "C1", 20, 135, 2, 230, "P-G", "off")
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "pinch1-streams-" & Guid.NewGuid().ToString("N") & ".xlsx")
        book.Save(path)
        Try
            Dim controller As New AnalyseGlobaleController() With {.UnitTesting = True}
            Using AnswerNextDialog(Sub(objForm As Form) objForm.DialogResult = DialogResult.OK)
                controller.ImportStreams(path, True)
            End Using

            Assert.True(controller.IsStreamOnly)
            Assert.Equal(15D, controller.DeltaT.Value(DeltaTemperature.Unit.Celsius))
            Assert.Equal(2, controller.AllStreams.Count)
            Dim h1 = controller.AllStreams.Find("H1")
            Assert.Equal(170D, h1.InitialTemperature.Value(Temperature.Unit.Celsius))
            Assert.Equal(60D, h1.FinalTemperature.Value(Temperature.Unit.Celsius))
            Assert.Equal(330D, h1.Duty.Value(HeatLoad.Unit.KiloWatt))
            Assert.True(h1.ModuleGlobalChecked)
            Dim c1 = controller.AllStreams.Find("C1")
            Assert.Equal(StreamType.enumStreamType.ProcessGas, c1.FluidType)
            Assert.False(c1.ModuleGlobalChecked)
        Finally
            IO.File.Delete(path)
        End Try
    End Sub

    ''' <summary>
    ''' The data form's exchanger grid as a new user fills it: Add opens the new row's name cell, the name left
    ''' empty is refused, then the name E1 typed in that cell reaches the project.
    ''' </summary>
    <Fact>
    Public Sub ExchangerGridTakesANameAfterARefusedOne()
        Dim controller As New AnalyseGlobaleController(New MainController()) With {.UnitTesting = True}
        Using form As New frmModuleGlobal(controller)
            form.Show()
            Dim grid = CType(form.Controls.Find("HxGrid", True)(0), XPTable.Models.Table)
            CType(form.Controls.Find("cmdAdd", True)(0), Button).PerformClick()
            grid.StopEditing()

            grid.EditCell(0, 1)
            grid.Controls.OfType(Of TextBox)().Single().Text = "E1"
            grid.StopEditing()

            Assert.NotNull(controller.HeatExchangers.Find("E1"))
        End Using
    End Sub

    ''' <summary>
    ''' Renaming an exchanger in the data form's grid (its name cell: RowRenamed, then RowUpdated) after an edit
    ''' has put its streams in the selected list: the selected streams follow the new name, so none is left
    ''' under the old one.
    ''' </summary>
    <Fact>
    Public Sub RenamedExchangerKeepsItsSelectedStreams()
        Dim controller As New AnalyseGlobaleController(New MainController()) With {.UnitTesting = True}
        controller.AddNewExchanger(NewExchanger("E1", 240, "H1", P, 170, 90, "C1", P, 80, 140))
        controller.UpdateExchanger(NewExchanger("E1", 240, "H1", P, 170, 90, "C1", P, 80, 140))

        controller.RenameExchanger("E1", NewExchanger("E2", 240, "H1", P, 170, 90, "C1", P, 80, 140))
        controller.UpdateExchanger(NewExchanger("E2", 240, "H1", P, 170, 90, "C1", P, 80, 140))

        Assert.Equal({"E2/C1", "E2/H1"}, controller.SelectedStreams.Cast(Of ProcessStream)().Select(Function(s) s.ExchangerName & "/" & s.Name).OrderBy(Function(n) n))
    End Sub

    ''' <summary>
    ''' A stream-only project with S1 recorded in the data form's stream grid: Add opens a blank row, the user
    ''' leaves it unnamed and changes S1's supply temperature instead, then names the blank row S2. The edit
    ''' reaches S1 and S2 is added.
    ''' </summary>
    <Fact>
    Public Sub StreamGridTakesAnEditOfARecordedRowWhileANewRowIsOpen()
        Dim controller As New AnalyseGlobaleController(New MainController()) With {.UnitTesting = True, .IsStreamOnly = True}
        controller.AddNewUnmatchedStream(NewStream("S1", 170, 60, 3))
        SetGlobalDeltaT(controller, 10)
        Using form As New frmModuleGlobal(controller)
            form.Show()
            Dim streams = CType(form.Controls.Find("UnmatchedGrid", True)(0), StreamGrid)
            Dim grid = CType(streams.Controls.Find("StreamsGrid1", True)(0), XPTable.Models.Table)
            CType(streams.Controls.Find("cmdAdd", True)(0), Button).PerformClick()
            grid.StopEditing()

            grid.EditCell(0, 3)
            grid.Controls.OfType(Of TextBox)().Single().Text = "180"
            grid.StopEditing()
            grid.EditCell(1, 1)
            grid.Controls.OfType(Of TextBox)().Single().Text = "S2"
            grid.StopEditing()

            Assert.Equal(180D, controller.AllStreams.Find("S1").InitialTemperature.Value(Temperature.Unit.Celsius))
            Assert.NotNull(controller.AllStreams.Find("S2"))
        End Using
    End Sub

    ''' <summary>
    ''' The data form's exchanger grid in the per-stream ΔTmin layout (no global ΔTmin): E1's name cell opened
    ''' and committed unchanged is taken without a message, and the editor closes.
    ''' </summary>
    <Fact>
    Public Sub ExchangerGridWithStreamDeltaTTakesAnUnchangedName()
        Dim controller As New AnalyseGlobaleController(New MainController()) With {.UnitTesting = True, .GlobalDeltaT = False}
        controller.AddNewExchanger(NewExchanger("E1", 240, "H1", P, 170, 90, "C1", P, 80, 140))
        Using form As New frmModuleGlobal(controller)
            form.Show()
            Dim grid = CType(form.Controls.Find("HxGrid", True)(0), XPTable.Models.Table)
            Dim refused = False
            Using AnswerNextDialog(Sub(objForm As Form)
                                       refused = True
                                       objForm.DialogResult = DialogResult.OK
                                   End Sub)
                grid.EditCell(0, 1)
                grid.StopEditing()
            End Using

            Assert.False(refused)
            Assert.False(grid.IsEditing)
            Assert.NotNull(controller.HeatExchangers.Find("E1"))
        End Using
    End Sub

    ''' <summary>
    ''' The data form's exchanger grid given an error stack that holds an error on E1's duty, then one on H2,
    ''' a stream name (of E2) that no exchanger row bears: only E1's duty turns red.
    ''' </summary>
    <Fact>
    Public Sub ExchangerGridMarksNoRowForAStreamNameError()
        Dim controller As New AnalyseGlobaleController(New MainController()) With {.UnitTesting = True}
        controller.AddNewExchanger(NewExchanger("E1", 240, "H1", P, 170, 90, "C1", P, 80, 140))
        controller.AddNewExchanger(NewExchanger("E2", 180, "H2", P, 150, 30, "C2", P, 20, 110))
        Using form As New frmModuleGlobal(controller)
            form.Show()
            Dim grid = CType(form.Controls.Find("HxGrid", True)(0), XPTable.Models.Table)
            Dim errors As New Stack(Of ValidationItem)
            errors.Push(New ValidationItem("H2", "Hot initial temperature is invalid.", enumSeverity.Errors, 3, BaseEquipmentType.ANALYSEGLOBALE))
            errors.Push(New ValidationItem("E1", "Duty is invalid.", enumSeverity.Errors, 1, BaseEquipmentType.ANALYSEGLOBALE))

            CType(form.Controls.Find("ExchangerGrid", True)(0), ExchangerGrid).UpdateInvalidTextbox(errors)

            Dim e1 = grid.TableModel.Rows.Cast(Of XPTable.Models.Row)().Single(Function(r) r.Cells(1).Text = "E1")
            Assert.Equal(GalviNor.Util.Constants.INVALID_FORECOLOR, e1.Cells(2).ForeColor)
            Assert.NotEqual(GalviNor.Util.Constants.INVALID_FORECOLOR, e1.Cells(4).ForeColor)
        End Using
    End Sub

    ''' <summary>
    ''' Opens a data form panel's full-screen grid with the panel's header button and closes it with OK; gives
    ''' back the table of the closed dialog.
    ''' </summary>
    Private Shared Function OpenAndCloseFullScreen(form As Form, panel As String, table As String) As XPTable.Models.Table
        Dim closed As XPTable.Models.Table = Nothing
        Dim onClick = GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Using AnswerNextDialog(Sub(objForm As Form)
                                   closed = CType(objForm.Controls.Find(table, True)(0), XPTable.Models.Table)
                                   objForm.DialogResult = DialogResult.OK
                               End Sub)
            onClick.Invoke(form.Controls.Find(panel, True)(0).Controls.Find("cmdFullScreen", True)(0), {EventArgs.Empty})
        End Using
        Return closed
    End Function

    ''' <summary>
    ''' The full-screen exchanger and stream grids, each opened and closed: an exchanger edit made afterwards
    ''' that the controller finds out of range (E1's duty of 20,000,000 kW) no longer marks the closed exchanger
    ''' grid; the controller's stream list and stream validation keep the form's own stream grid as listener, but
    ''' not the closed one.
    ''' </summary>
    <Fact>
    Public Sub ClosedFullScreenGridsTakeNoMoreUpdates()
        Dim controller As New AnalyseGlobaleController(New MainController()) With {.UnitTesting = True}
        controller.AddNewExchanger(NewExchanger("E1", 240, "H1", P, 170, 90, "C1", P, 80, 140))
        Using form As New frmModuleGlobal(controller)
            form.Show()
            Dim closed = OpenAndCloseFullScreen(form, "panelHeatExchangers", "HxGrid")
            Assert.Equal("E1", closed.TableModel.Rows(0).Cells(1).Text)

            controller.UpdateExchanger(NewExchanger("E1", 20000000, "H1", P, 170, 90, "C1", P, 80, 140))

            Assert.NotEqual(GalviNor.Util.Constants.INVALID_FORECOLOR, closed.TableModel.Rows(0).Cells(2).ForeColor)
        End Using

        controller = New AnalyseGlobaleController(New MainController()) With {.UnitTesting = True, .IsStreamOnly = True}
        controller.AddNewUnmatchedStream(NewStream("S1", 170, 60, 3))
        SetGlobalDeltaT(controller, 10)
        Using form As New frmModuleGlobal(controller)
            form.Show()
            Dim closed As Control = OpenAndCloseFullScreen(form, "panelStreams", "StreamsGrid1")
            Assert.Equal("S1", CType(closed, XPTable.Models.Table).TableModel.Rows(0).Cells(1).Text)
            Do Until TypeOf closed Is StreamGrid
                closed = closed.Parent
            Loop

            For Each name In {"StreamsUpdatedEvent", "UnmatchedStreamValidatedEvent"}
                Dim handlers = CType(GetType(AnalyseGlobaleController).GetField(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(controller), [Delegate])
                Assert.Contains(form.Controls.Find("UnmatchedGrid", True)(0), handlers.GetInvocationList().Select(Function(d) d.Target))
                Assert.DoesNotContain(closed, handlers.GetInvocationList().Select(Function(d) d.Target))
            Next
        End Using
    End Sub

    Private Shared Function NewSide(type As StreamType.enumStreamType, tin As Decimal, tout As Decimal, flow As Decimal, cp As Decimal) As ProcessStream
        Return New ProcessStream() With {.FluidType = type,
            .InitialTemperature = New Temperature(tin, Temperature.Unit.Celsius),
            .FinalTemperature = New Temperature(tout, Temperature.Unit.Celsius),
            .FlowRate = New MassFlow(flow, MassFlow.Unit.KiloPerSecond),
            .SpecificHeat = New SpecificHeat(cp, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)}
    End Function

    Private Shared Function Calculate(hot As ProcessStream, cold As ProcessStream, unknown1 As Parser.enumExchangerUnknownInput) As ExchangerDetailsCalculator
        Dim calculator As New ExchangerDetailsCalculator() With {
            .CalculationMethod = Parser.enumExchangerCalculationMethod.DutyUnknown,
            .Unknown1 = unknown1, .Unknown2 = Parser.enumExchangerUnknownInput.Duty, .Unknown3 = Parser.enumExchangerUnknownInput.Efficiency,
            .HeatExchanger = New HeatExchanger() With {.Duty = New HeatLoad(Decimal.MaxValue)},
            .HotStream = hot, .ColdStream = cold}
        calculator.CalculateUnknowns()
        Return calculator
    End Function

    ''' <summary>
    ''' The exchanger details dialog's calculation with the duty unknown. A hot liquid 150 to 100 °C at 2 kg/s
    ''' and 2 kJ/kg°C gives 200 kW; cold water leaving at 80 °C at 1 kg/s and 4 kJ/kg°C then enters at 30 °C.
    ''' Steam at 0 psig (1 bar, 99.6 °C, about 2257 kJ/kg of latent heat), 1 kg/s, gives about 2257 kW; water
    ''' leaving at 80 °C at 10 kg/s and 4.18 kJ/kg°C then enters at about 26 °C. A steam utility keeps a new
    ''' stream's 5 / 60 °C, which the calculation replaces: water from 20 to 80 °C at 10 kg/s takes 2508 kW,
    ''' about 1.11 kg/s of that steam.
    ''' </summary>
    <Fact>
    Public Sub ExchangerDetailsBalanceTheUnknownDuty()
        Dim liquid = Calculate(NewSide(P, 150, 100, 2, 2), NewSide(P, Decimal.MaxValue, 80, 1, 4), Parser.enumExchangerUnknownInput.ColdInitialTemperature)
        Assert.Equal(200D, liquid.Duty)
        Assert.Equal(30D, liquid.ColdTin)

        Dim steam = NewSide(StreamType.enumStreamType.HotUtility, 5, 60, 1, 2.26D)
        steam.Fluid = 0
        steam.SteamPressure = 0
        Dim condensing = Calculate(steam, NewSide(P, Decimal.MaxValue, 80, 10, 4.18D), Parser.enumExchangerUnknownInput.ColdInitialTemperature)
        Assert.InRange(condensing.Duty, 2250D, 2265D)
        Assert.InRange(condensing.ColdTin, 25.8D, 26.2D)

        Dim raising = Calculate(steam, NewSide(P, 20, 80, 10, 4.18D), Parser.enumExchangerUnknownInput.HotFlowRate)
        Assert.Equal(2508D, raising.Duty)
        Assert.InRange(raising.HotFlowRate, 1.105D, 1.115D)
    End Sub

    ''' <summary>
    ''' The exchanger details dialog opened on a liquid hot stream of the list's sixth fluid (ammonia, 104 °F)
    ''' whose specific heat was set to 3.3 kJ/kg°C: OK gives back that fluid and that specific heat.
    ''' </summary>
    <Fact>
    Public Sub ExchangerDetailsKeepTheStreamsFluidAndSpecificHeat()
        Dim hot = NewSide(P, 150, 100, 2, 3.3D)
        hot.Fluid = 5
        Dim cold = NewSide(P, 20, 80, 1, 4.18D)
        Dim exchanger As New HeatExchanger() With {.Duty = New HeatLoad(100, HeatLoad.Unit.KiloWatt)}
        Dim saved As ProcessStream = Nothing
        Using form As New frmHeatExchangerDetails(exchanger, hot, cold)
            AddHandler form.ExchangerChanged, Sub(e, h, c) saved = h
            form.Show()
            CType(form.Controls.Find("cmdOK", True)(0), Button).PerformClick()
        End Using

        Assert.Equal(5, saved.Fluid)
        Assert.Equal(3.3D, saved.SpecificHeat.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius))
    End Sub

    ''' <summary>
    ''' The details dialog of an exchanger whose hot stream runs at 2 kg/s and cold stream at 4 kg/s shows those
    ''' flow rates in the default mass-flow unit, the unit its labels name.
    ''' </summary>
    <Fact>
    Public Sub ExchangerDetailsShowTheStreamsFlowRates()
        Dim controller As New AnalyseGlobaleController(New MainController()) With {.UnitTesting = True}
        Dim exchanger = NewExchanger("E1", 240, "H1", P, 170, 90, "C1", P, 80, 140)
        exchanger.HotFlowrate = 2
        exchanger.ColdFlowrate = 4
        controller.AddNewExchanger(exchanger)
        Dim unit = controller.DefaultUnits.Item(enumUnitType.massFlow)
        Using form As New frmDetails(controller, "E1")
            form.Show()
            Assert.Equal(Util.UtilModule.FormatNumber(New MassFlow(2, MassFlow.Unit.KiloPerSecond).Value(unit), 1, Nothing), form.Controls.Find("lblHotFlowRate", True)(0).Text)
            Assert.Equal(Util.UtilModule.FormatNumber(New MassFlow(4, MassFlow.Unit.KiloPerSecond).Value(unit), 1, Nothing), form.Controls.Find("lblColdFlowRate", True)(0).Text)
        End Using
    End Sub

    ''' <summary>
    ''' A ΔTmin of 15 committed with Enter in the data form while the controller holds no selected-stream
    ''' collection reaches the controller.
    ''' </summary>
    <Fact>
    Public Sub DataFormTakesDeltaTWithoutSelectedStreams()
        Dim controller As New AnalyseGlobaleController(New MainController()) With {.UnitTesting = True}
        SetGlobalDeltaT(controller, 10)
        Using form As New frmModuleGlobal(controller)
            form.Show()
            controller.SelectedStreams = Nothing
            Dim txtDT = CType(form.Controls.Find("txtDT", True)(0), TextBox)
            txtDT.Text = "15"
            Dim onKeyPress = GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            onKeyPress.Invoke(txtDT, {New KeyPressEventArgs(ChrW(13))})
            Assert.Equal(15D, controller.DeltaT.Value(controller.DefaultUnits.Item(enumUnitType.DeltaTemperature)))
        End Using
    End Sub

    ''' <summary>
    ''' The CanPinch result sheet: a row whose ΔT cell is not a number fails even though its hot pinch cell
    ''' holds the accepted literal "threshold"; parsing stops there and the row is not kept.
    ''' </summary>
    <Fact>
    Public Sub ExchangerResultsStopAtABadRowWithAThresholdPinch()
        Dim book As New TestWorkbook()
        Dim sheet = book.AddSheet("CanPinch DLL")
        TestWorkbook.SetRow(sheet, 1, "Name", "DT", "Hot pinch", "Cold pinch", "Min hot", "Max cold", "Hot load", "Cold load", "Hot utility", "Cold utility", "Scope")
        TestWorkbook.SetRow(sheet, 2, "E1", "ten", "threshold", "threshold", 20, 250, 330, 230, 0, 100, 0)
        TestWorkbook.SetRow(sheet, 3, "E2", 10, 90, 80, 20, 250, 510, 470, 20, 60, 210)
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "pinch1-results-" & Guid.NewGuid().ToString("N") & ".xlsx")
        book.Save(path)
        Try
            Dim parser As New ExcelParser.ExchangerResultParser(path)
            Assert.False(parser.ParseFile())
            Assert.Empty(parser.Results)
        Finally
            IO.File.Delete(path)
        End Try
    End Sub

    ''' <summary>
    ''' An exchanger workbook whose global ΔTmin cell (row 1 of the duty column) is left empty is refused, as
    ''' one whose cell holds text is.
    ''' </summary>
    <Fact>
    Public Sub ExchangerSheetWithAnEmptyDeltaTIsRefused()
        Dim book As New TestWorkbook()
        Dim sheet = book.AddSheet("Heat Exchanger")
        TestWorkbook.SetRow(sheet, 1, "Global DTmin")
        TestWorkbook.SetRow(sheet, 3, "ID", "Name", "Duty", "Hot stream", "Type", "Tin", "Tout", "Cold stream", "Type", "Tin", "Tout", "Comments")
        TestWorkbook.SetRow(sheet, 4, "E1", "H1-C1", 500, "H1", "P-L", 150, 100, "C1", "P-L", 40, 90, "process match")
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "pinch1-exchangers-" & Guid.NewGuid().ToString("N") & ".xlsx")
        book.Save(path)
        Try
            Assert.False(New Framework.HeatExchange.ExchangerFileReducer(path).Reduce())
        Finally
            IO.File.Delete(path)
        End Try
    End Sub

    ''' <summary>
    ''' The CanPinch result sheet: a named row whose cold load cell is left empty fails the parse and is not kept.
    ''' </summary>
    <Fact>
    Public Sub ExchangerResultsStopAtARowWithAnEmptyNumber()
        Dim book As New TestWorkbook()
        Dim sheet = book.AddSheet("CanPinch DLL")
        TestWorkbook.SetRow(sheet, 1, "Name", "DT", "Hot pinch", "Cold pinch", "Min hot", "Max cold", "Hot load", "Cold load", "Hot utility", "Cold utility", "Scope")
        TestWorkbook.SetRow(sheet, 2, "E1", 10, 90, 80, 20, 250, 510, Nothing, 20, 60, 210)
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "pinch1-results-" & Guid.NewGuid().ToString("N") & ".xlsx")
        book.Save(path)
        Try
            Dim parser As New ExcelParser.ExchangerResultParser(path)
            Assert.False(parser.ParseFile())
            Assert.Empty(parser.Results)
        Finally
            IO.File.Delete(path)
        End Try
    End Sub

End Class
