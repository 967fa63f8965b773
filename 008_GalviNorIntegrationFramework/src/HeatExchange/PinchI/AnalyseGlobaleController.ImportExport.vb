' Loads heat exchangers and their streams from a spreadsheet into the pinch analysis controller,
' then derives stream lists, duties, default heat capacities and pinch points from that loaded
' state. ImportExchangers empties the module, has a FileMapReducer parse the file, fills
' mobjAllStreams, mobjSelectedStreams and mobjHeatExchangers, and takes mdecDeltaT from the first
' exchanger result. Later calls such as UpdateDataExchangerList, GenerateListOfStreams and
' GeneratePinchPoints read those fields. Pinch figures live in member fields: ClearPinchResults
' sets them to zero or Decimal.MaxValue, and the Copy methods fill them from the
' CanPinch.DllCanPinch instance held in mobjDllCanPinch.
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.HeatExchange.PinchI.ExcelParser
Imports GalviNor.Integration.Framework.HeatExchange

Namespace HeatExchange.PinchI
    Partial Public Class AnalyseGlobaleController
        Inherits AUIController
        Implements IComparer(Of ProcessStream)
#Region "Import Export"
        ''' <summary>
        ''' An empty FileName opens a file dialog, and cancelling it returns before anything is
        ''' touched. Messages go to the console or a message box according to the mboolUnitTesting
        ''' field, while the IsUnitTesting parameter only controls whether the data form and menu
        ''' are refreshed.
        ''' </summary>
        Public Sub ImportExchangers(Optional ByVal FileName As String = "", Optional ByVal IsUnitTesting As Boolean = False)
            Dim lstrFileName As String = FileName
            If lstrFileName = "" Then lstrFileName = InvokeFileOpenDialog()
            If lstrFileName = "" Then Exit Sub
            ' The main controller is optional here, so every use of it is guarded; without it, no
            ' default units are pushed to the reader and no confirmation is asked.
            If _MainController IsNot Nothing Then _MainController.MainForm.Cursor = Cursors.WaitCursor
            Dim objFReader As FileMapReducer = New FileMapReducer(lstrFileName)
            objFReader.ParseSelection = ExcelParsing.enumParseSelection.Exchangers
            If _MainController IsNot Nothing Then
                ' When ConfirmDefaultUnit returns False, the sub returns before ResetData, so the
                ' data already loaded stays in place.
                If Not ConfirmDefaultUnit(objFReader) Then Exit Sub
                ' Converts the symbol of each unit currently chosen in the main controller into
                ' the matching unit value, so that spreadsheet values without an explicit unit are
                ' read in the units the user sees.
                objFReader.DefaultUnitTemperature =
                    GalviNor.Units.UnitUtil.SymbolToUnit(CType(_MainController.DefaultUnitTemperature, GalviNor.Units.AMeasure).CurrentUnitSymbol, GalviNor.Units.Temperature.Unit.BaseUnit)
                objFReader.DefaultUnitMassFlow =
                    GalviNor.Units.UnitUtil.SymbolToUnit(CType(_MainController.DefaultUnitMassFlow, GalviNor.Units.AMeasure).CurrentUnitSymbol, GalviNor.Units.MassFlow.Unit.BaseUnit)
                objFReader.DefaultUnitHeatLoad =
                    GalviNor.Units.UnitUtil.SymbolToUnit(CType(_MainController.DefaultUnitHeatLoad, GalviNor.Units.AMeasure).CurrentUnitSymbol, GalviNor.Units.HeatLoad.Unit.BaseUnit)
            End If
            ' Existing streams, exchangers and pinch results are discarded before parsing starts.
            ' A failed import therefore leaves the module empty.
            ResetData()
            ' The error log is cleared here as well as inside ResetData.
            CleanUpErrorLog()
            ' Remembering the folder lets InvokeFileOpenDialog open the next dialog in the same
            ' place.
            mstrImportPath = ExtractPath(lstrFileName)


            ' The success flag starts as True and is cleared only by an exception from Map or by
            ' an empty stream list.
            Dim lboolSuccess As Boolean = True
            Try
                ' An InvalidOperationException has its message shown to the user; any other
                ' exception is absorbed without a message and only marks the import as failed.
                objFReader.Map()
            Catch e As System.InvalidOperationException
                If Not mboolUnitTesting Then
                    MessageBox.Show(e.Message)
                Else
                    Console.Out.WriteLine(e.Message)
                End If
                lboolSuccess = False
            Catch e As System.Exception
                lboolSuccess = False
            Finally
                ' The Finally block runs after both success and failure. Data is only stored when
                ' parsing did not throw and produced at least one stream; otherwise the single
                ' "parsing failed" message is shown.
                If lboolSuccess And objFReader.Streams.Count > 0 Then
                    ' The reader's two flags choose the warning: unmatched streams with
                    ' exchangers, unmatched streams without exchangers, or neither unmatched
                    ' streams nor exchangers. When there are exchangers and no unmatched streams,
                    ' no message is shown.
                    If objFReader.UnmatchedstreamsFound Then
                        If objFReader.ExchangersFound Then
                            If Not mboolUnitTesting Then
                                MessageBox.Show(ResourcesUtil.GetString(STR_UNMATCHED_STREAMS_CONVERTED, LanguageSelection.Default))
                            Else
                                Console.Out.WriteLine(ResourcesUtil.GetString(STR_UNMATCHED_STREAMS_CONVERTED, LanguageSelection.Default))
                            End If
                        Else
                            If Not mboolUnitTesting Then
                                MessageBox.Show(ResourcesUtil.GetString(STR_NO_EXCHANGERS_FOUND_UNMATCHED_CONVERTED, LanguageSelection.Default))
                            Else
                                Console.Out.WriteLine(ResourcesUtil.GetString(STR_NO_EXCHANGERS_FOUND_UNMATCHED_CONVERTED, LanguageSelection.Default))
                            End If
                        End If
                    Else
                        If Not objFReader.ExchangersFound Then
                            If Not mboolUnitTesting Then
                                MessageBox.Show(ResourcesUtil.GetString(STR_NO_EXCHANGERS_OR_UNMATCHED_FOUND, LanguageSelection.Default))
                            Else
                                Console.Out.WriteLine(ResourcesUtil.GetString(STR_NO_EXCHANGERS_OR_UNMATCHED_FOUND, LanguageSelection.Default))
                            End If
                        End If
                    End If

                    ' New collections are built from the reader's results. The selected list keeps
                    ' only streams whose ModuleGlobalChecked flag is set.
                    mobjAllStreams = New ProcessStreams(objFReader.Streams)
                    mobjSelectedStreams = New ProcessStreams(objFReader.Streams.Filter(AddressOf ProcessStreams.IsModuleGlobalChecked))
                    mobjHeatExchangers = New HeatExchanger.HeatExchangers(objFReader.Exchangers)
                    UpdateDiagnosisExchangers()
                    ' mboolIsStreamOnly is passed to every DllCanPinch created in this class, so
                    ' it marks the data as exchanger based for later pinch calculations.
                    mboolIsStreamOnly = False
                Else
                    If Not mboolUnitTesting Then
                        MessageBox.Show(ResourcesUtil.GetString(STR_EXCHANGER_PARSING_FAILED_IMPORT_OPERATION_CANCELLED, LanguageSelection.Default))
                    Else
                        Console.Out.WriteLine(ResourcesUtil.GetString(STR_EXCHANGER_PARSING_FAILED_IMPORT_OPERATION_CANCELLED, LanguageSelection.Default))
                    End If
                End If
            End Try


            ' Runs whether or not the import succeeded. The first exchanger result's DeltaT, read
            ' as Celsius, becomes the global minimum approach temperature; with no results
            ' mdecDeltaT keeps its earlier value, because ResetData does not touch it.
            If objFReader.ExchangerResults.Count > 0 Then _
                mdecDeltaT = New GalviNor.Units.DeltaTemperature(objFReader.ExchangerResults(0).DeltaT, GalviNor.Units.DeltaTemperature.Unit.Celsius)

            ' The cursor is restored and the pinch analysis tab is selected after both success and
            ' failure.
            If _MainController IsNot Nothing Then
                _MainController.MainForm.Cursor = Cursors.Default
                _MainController.SelectNavigationPaneTab(GalviNor.Integration.Framework.BaseFramework.enumModuleType.PinchAnalysis)
            End If

            ' On success, the validation messages for all data are added to the error log, and
            ' listeners are told that both the module information and the exchanger set have
            ' changed.
            If lboolSuccess Then
                If Not IsUnitTesting Then ShowDataForm(False)
                If Not IsUnitTesting Then ReloadMenu()
                AddErrorLog(ValidateAll(Nothing))
                RaiseEvent ModuleInformationUpdated(mstrName)
                RaiseEvent HeatExchangersUpdated(mobjHeatExchangers, mobjAllStreams)
            End If


        End Sub

        ''' <summary>
        ''' Returns an empty string when the user cancels, which ImportExchangers treats as "no
        ''' file".
        ''' </summary>
        Private Function InvokeFileOpenDialog() As String
            Dim lstrFileName As String = ""

            Dim diaFileOpen As New OpenFileDialog
            diaFileOpen.CheckPathExists = True
            diaFileOpen.CheckFileExists = True
            diaFileOpen.DefaultExt = "*.xls"
            ' Starts the dialog in the folder of the last import, as stored by ImportExchangers.
            diaFileOpen.InitialDirectory = mstrImportPath
            ' The filter text comes from the language resources, so the listed file types follow
            ' the selected language.
            diaFileOpen.Filter = ResourcesUtil.GetString(STR_EXCEL_FILES_ALL_FILES, LanguageSelection.Default)
            diaFileOpen.FilterIndex = 0
            diaFileOpen.FileName = lstrFileName
            ' The main form owns the dialog, so the dialog stays modal to it.
            If DialogResult.OK.Equals(diaFileOpen.ShowDialog(MainController.MainForm)) Then lstrFileName = diaFileOpen.FileName

            Return lstrFileName
        End Function



        ''' <summary>
        ''' Returns the parent directory of the file to simplify navigation
        ''' </summary>
        Public Function ExtractPath(ByVal Filename As String) As String
            ' "C:\data\plant.xls" gives "C:\data", with no trailing separator; the separator is the
            ' system's own, so a path of any system the program runs on gives its folder.
            Return System.IO.Path.GetDirectoryName(Filename)
        End Function
#End Region

        ''' <summary>
        ''' Adds up the duty of every checked exchanger whose hot-side stream is a hot utility,
        ''' starting from 0 kW. For example, checked exchangers of 100 kW (steam as the hot side)
        ''' and 50 kW (a process stream as the hot side) give 100 kW. An exchanger whose hot stream
        ''' cannot be found by exchanger name and stream name adds nothing.
        ''' </summary>
        Public Function GetTotalDuty() As GalviNor.Units.HeatLoad

            Dim ldblTotal As New GalviNor.Units.HeatLoad(0, GalviNor.Units.HeatLoad.Unit.KiloWatt)
            Dim lobjStream As ProcessStream
            For Each lobjExchanger As HeatExchanger.HeatExchanger In mobjHeatExchangers.Filter(New HeatExchanger.HeatExchangers.FilterFunction(AddressOf HeatExchanger.HeatExchangers.IsModuleGlobalChecked))
                lobjStream = mobjAllStreams.Find(lobjExchanger.Name, lobjExchanger.HotStreamName)
                If lobjStream IsNot Nothing Then
                    If ProcessStreams.IsHotStreamUtility(lobjStream) Then ldblTotal = ldblTotal.Add(lobjExchanger.Duty)
                End If
            Next


            Return ldblTotal
        End Function


        ''' <summary>
        ''' Picks a specific heat by fluid type. Gas-like types, Environment, ColdUtility and
        ''' UtilityWasteHeat use the air value; liquids and BoilerFeedWater use the water value;
        ''' solids use the solid value. HotUtility gets a fixed 2200 kJ/kg°C, and any other type
        ''' gets 1 kJ/kg°C.
        ''' </summary>
        Public Function GetDefaultCp(ByVal FluidType As StreamType.enumStreamType) As GalviNor.Units.SpecificHeat
            Select Case FluidType
                Case StreamType.enumStreamType.ProcessGas, StreamType.enumStreamType.GasEffluent
                    Return GalviNor.Units.SpecificHeat.GenerateAirCP()
                Case StreamType.enumStreamType.ProcessLiquid, StreamType.enumStreamType.LiquidEffluent
                    Return GalviNor.Units.SpecificHeat.GenerateWaterCP()
                Case StreamType.enumStreamType.ProcessSolid, StreamType.enumStreamType.SolidEffluent
                    Return GalviNor.Units.SpecificHeat.GenerateSolidCP()
                Case StreamType.enumStreamType.Environment
                    Return GalviNor.Units.SpecificHeat.GenerateAirCP()
                Case StreamType.enumStreamType.BoilerFeedWater
                    Return GalviNor.Units.SpecificHeat.GenerateWaterCP()
                Case StreamType.enumStreamType.HotUtility
                    Return New GalviNor.Units.SpecificHeat(2200D, GalviNor.Units.SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                Case StreamType.enumStreamType.ColdUtility
                    Return GalviNor.Units.SpecificHeat.GenerateAirCP()
                Case StreamType.enumStreamType.UtilityWasteHeat
                    Return GalviNor.Units.SpecificHeat.GenerateAirCP()
                Case Else
                    Return New GalviNor.Units.SpecificHeat(1D, GalviNor.Units.SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
            End Select

        End Function

        ''' <summary>
        ''' Gives the temperature shift applied to one stream. With a non-zero global DeltaT, each
        ''' stream takes half of it, so 10 °C gives 5 °C for the hot side and 5 °C for the cold
        ''' side, 10 °C in total. Otherwise the stream's own contribution is used, with negative
        ''' values clamped to 0 °C (for example -3 °C gives 0 °C).
        ''' </summary>
        Public Function ContribTemp(ByVal ps As ProcessStream) As GalviNor.Units.DeltaTemperature

            If mboolGlobalDeltaT Then
                ' A global DeltaT of zero falls back to the per-stream contribution, in the same
                ' way as when the global option is off.
                If mdecDeltaT.Value(GalviNor.Units.Temperature.Unit.Celsius) = 0 Then
                    If ps.TemperatureContribution.Value(GalviNor.Units.DeltaTemperature.Unit.Celsius) < 0 Then
                        Return New GalviNor.Units.DeltaTemperature(0, GalviNor.Units.DeltaTemperature.Unit.Celsius)
                    Else
                        Return New GalviNor.Units.DeltaTemperature(ps.TemperatureContribution) ''Contribution global temp
                    End If
                Else
                    Return New GalviNor.Units.DeltaTemperature(mdecDeltaT.Value(GalviNor.Units.Temperature.Unit.Celsius) / 2, GalviNor.Units.DeltaTemperature.Unit.Celsius)
                End If
            Else
                If ps.TemperatureContribution.Value(GalviNor.Units.DeltaTemperature.Unit.Celsius) < 0 Then
                    Return New GalviNor.Units.DeltaTemperature(0, GalviNor.Units.DeltaTemperature.Unit.Celsius)
                Else
                    Return New GalviNor.Units.DeltaTemperature(ps.TemperatureContribution) ' TemperatureContribution (ou pas de DeltaTGlobal) // on retourne le TemperatureContribution pour créer une copy de l'objet.
                End If
            End If
        End Function

        ''' <summary>
        ''' Uses the duty of the exchanger named on the stream when one exists, and otherwise the
        ''' stream's own duty. The result is in kW, rounded to one decimal with midpoint-to-even
        ''' rounding: 123.46 gives 123.5 and 12.25 gives 12.2.
        ''' </summary>
        Public Function TrouverDuty(ByVal ps As ProcessStream) As GalviNor.Units.HeatLoad

            Dim lobjExchanger As HeatExchanger.HeatExchanger
            lobjExchanger = mobjHeatExchangers.Find(ps.ExchangerName)

            If lobjExchanger Is Nothing Then
                Return New GalviNor.Units.HeatLoad(Math.Round(ps.Duty.Value(GalviNor.Units.HeatLoad.Unit.KiloWatt), 1), GalviNor.Units.HeatLoad.Unit.KiloWatt)
            Else
                Return New GalviNor.Units.HeatLoad(Math.Round(lobjExchanger.Duty.Value(GalviNor.Units.HeatLoad.Unit.KiloWatt), 1), GalviNor.Units.HeatLoad.Unit.KiloWatt)
            End If

        End Function


        ''' <summary>
        ''' Rebuilds the display lists from scratch. Checked exchangers are copied; checked streams
        ''' that belong to no exchanger are each wrapped in an exchanger built from the stream and
        ''' also added to marrDataStreams. In a final pass, each listed exchanger's hot and cold
        ''' streams are looked up and appended.
        ''' </summary>
        Public Sub UpdateDataExchangerList()

            Dim lobjStream As ProcessStream
            Dim lobjExchanger As HeatExchanger.HeatExchanger
            marrDataExchangers = New HeatExchanger.HeatExchangers()
            marrDataStreams = New ProcessStreams()

            'transforme les streams en project stream en non_LCheck.
            For Each lobjExchanger In mobjHeatExchangers
                If lobjExchanger.ModuleGlobalChecked Then
                    marrDataExchangers.Add(New HeatExchanger.HeatExchanger(lobjExchanger))
                End If
            Next

            For Each lobjStream In mobjAllStreams
                If lobjStream.ModuleGlobalChecked And (Not lobjStream.IsInExchanger) Then
                    lobjExchanger = New HeatExchanger.HeatExchanger(lobjStream)
                    ' The asterisk prefix marks entries built from a lone stream, so they can be
                    ' told apart from real exchangers by name.
                    lobjExchanger.Name = "*" & lobjExchanger.Name
                    marrDataExchangers.Add(lobjExchanger)
                    marrDataStreams.Add(lobjStream)
                End If
            Next


            'rajoute les streams avec les exchangers
            For Each lobjExchanger In marrDataExchangers
                ' The lookup uses the exchanger name as stored in the list, which includes the
                ' asterisk for entries built from a lone stream.
                lobjStream = mobjAllStreams.Find(lobjExchanger.Name, lobjExchanger.HotStreamName)
                If lobjStream IsNot Nothing Then marrDataStreams.Add(lobjStream)
                lobjStream = mobjAllStreams.Find(lobjExchanger.Name, lobjExchanger.ColdStreamName)
                If lobjStream IsNot Nothing Then marrDataStreams.Add(lobjStream)
            Next

        End Sub

        ''' <summary>
        ''' Returns every non-utility stream. Streams inside an exchanger are returned as they are,
        ''' after their checked flag is set to match their exchanger; streams outside any exchanger
        ''' are replaced by a new ProcessStream built from them.
        ''' </summary>
        Public Function GenerateListOfStreams() As ProcessStreams

            Dim lobjProjectStream As ProcessStream = Nothing
            Dim larrStreams As New ProcessStreams
            Dim lobjExchanger As HeatExchanger.HeatExchanger
            For Each lobjStream As ProcessStream In mobjAllStreams.Filter(AddressOf ProcessStreams.IsNotUtility)
                If lobjStream.IsInExchanger Then
                    lobjExchanger = mobjHeatExchangers.Find(lobjStream.ExchangerName)
                    ' This writes the exchanger's flag onto the stream object itself, not onto a
                    ' new object, so the stream keeps the flag after this call.
                    If lobjExchanger IsNot Nothing Then lobjStream.ModuleGlobalChecked = lobjExchanger.ModuleGlobalChecked
                    larrStreams.Add(lobjStream)
                Else
                    lobjProjectStream = New ProcessStream(lobjStream, True)
                    larrStreams.Add(lobjProjectStream)
                End If
            Next

            Return larrStreams

        End Function

        ''' <summary>
        ''' Only valid streams are passed to the calculator. The condition amounts to
        ''' "ContainEffluent or not an effluent type", so False drops effluent streams. A new
        ''' DllCanPinch is used and discarded, leaving mobjDllCanPinch unchanged, and nothing is
        ''' cached.
        ''' </summary>
        Public Function GeneratePinchPoints(ByVal Streams As ProcessStreams, ByVal ContainEffluent As Boolean) As PinchPoint.PinchPointCollection

            Dim larrPoints As New PinchPoint.PinchPointCollection
            Dim lobjDllCanPinch = New CanPinch.DllCanPinch(mboolIsStreamOnly)

            Dim larrStreams As ProcessStreams = New ProcessStreams
            For Each lobjStream As ProcessStream In Streams
                If lobjStream.IsValid Then
                    If ContainEffluent Or ((Not IsFluidTypeEffluent(lobjStream.FluidType)) And (Not ContainEffluent)) Then
                        larrStreams.Add(lobjStream)
                    End If
                End If
            Next
            larrPoints = lobjDllCanPinch.Calculus(mdecDeltaT.Value(GalviNor.Units.Temperature.Unit.Celsius), mboolGlobalDeltaT, larrStreams)

            Return larrPoints
        End Function

        ''' <summary>
        ''' Results are cached under the key "GeneratePinchPoints" with the collection's hash code,
        ''' so a later call whose collection gives the same hash code gets the cached collection
        ''' instance back without a new calculation. The lookup happens before invalid streams are
        ''' filtered out.
        ''' </summary>
        Public Function GeneratePinchPoints(ByVal Streams As ProcessStreams) As PinchPoint.PinchPointCollection
            Dim lintKey As Integer

            If Streams IsNot Nothing Then lintKey = Streams.GetHashCode
            ' A Nothing collection leaves the key at 0.
            Dim lstrCacheKey As Object = marrCache.GetValue("GeneratePinchPoints", "", lintKey)

            If TypeOf lstrCacheKey Is PinchPoint.PinchPointCollection Then
                Dim larrCacheValue As PinchPoint.PinchPointCollection = CType(lstrCacheKey, PinchPoint.PinchPointCollection)
                If larrCacheValue IsNot Nothing Then Return larrCacheValue
            End If

            Dim larrPinchPoints As New PinchPoint.PinchPointCollection

            Dim lobjDllCanPinch = New CanPinch.DllCanPinch(mboolIsStreamOnly)


            Dim larrStreams As ProcessStreams = New ProcessStreams
            For Each lobjStream As ProcessStream In Streams
                If lobjStream.IsValid Then
                    larrStreams.Add(lobjStream)
                End If
            Next

            ' Uses the global DeltaT in Celsius and the global-DeltaT option together with the
            ' valid streams only.
            larrPinchPoints = lobjDllCanPinch.Calculus(mdecDeltaT.Value(GalviNor.Units.Temperature.Unit.Celsius), mboolGlobalDeltaT, larrStreams)

            If Streams IsNot Nothing Then lintKey = Streams.GetHashCode
            marrCache.SetValue("GeneratePinchPoints", "", lintKey, larrPinchPoints)

            Return larrPinchPoints
        End Function
        ''' <summary>
        ''' Adds up the duty of cold streams of type Environment, in kW. A Nothing collection or any
        ''' exception returns a HeatLoad of Decimal.MaxValue instead of a sum.
        ''' </summary>
        Public Function CaculateDutyStreamsEnvironnement(ByVal Streams As ProcessStreams) As GalviNor.Units.HeatLoad
            If Streams Is Nothing Then Return New GalviNor.Units.HeatLoad(Decimal.MaxValue)
            Dim ldecTotalDutyStreamEnvironment As New GalviNor.Units.HeatLoad(0, GalviNor.Units.HeatLoad.Unit.KiloWatt)
            Try
                For Each lobjStream As ProcessStream In Streams
                    If lobjStream.FluidType = StreamType.enumStreamType.Environment And lobjStream.IsColdStream() Then
                        ' If the running total is not a valid number, it restarts at 0 kW before
                        ' this stream's duty is added.
                        If Not GalviNor.Units.UnitUtil.IsValidNumber(ldecTotalDutyStreamEnvironment) Then ldecTotalDutyStreamEnvironment = New GalviNor.Units.HeatLoad(0, GalviNor.Units.HeatLoad.Unit.KiloWatt)
                        ldecTotalDutyStreamEnvironment = ldecTotalDutyStreamEnvironment.Add(lobjStream.Duty)
                    End If
                Next

                Return ldecTotalDutyStreamEnvironment
            Catch lobjException As Exception
                GalviNor.Util.UtilModule.ExceptionAppend(lobjException)
                Return New GalviNor.Units.HeatLoad(Decimal.MaxValue)
            End Try
        End Function

        ''' <summary>
        ''' Mass flow from m = Q / (Cp × ΔT), in kg/s: 100 kW with a Cp of 4.18 kJ/kg°C and a ΔT of
        ''' 10 °C gives 100 / 41.8 ≈ 2.39 kg/s. Invalid inputs, a denominator rejected by
        ''' IsValidDenominator, or an exception return Decimal.MaxValue.
        ''' </summary>
        <Obsolete()>
        Public Function CalculateFlowrate(ByVal Duty As GalviNor.Units.HeatLoad, ByVal Cp As GalviNor.Units.SpecificHeat, ByVal DeltaT As GalviNor.Units.DeltaTemperature) As GalviNor.Units.MassFlow
            Try

                If Not GalviNor.Units.UnitUtil.AreValidNumbers(DeltaT, Cp, Duty) Then Return New GalviNor.Units.MassFlow(Decimal.MaxValue)

                If Not GalviNor.Util.UtilModule.IsValidDenominator(Cp.Value(GalviNor.Units.SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * DeltaT.Value(GalviNor.Units.DeltaTemperature.Unit.Celsius)) Then Return New GalviNor.Units.MassFlow(Decimal.MaxValue)

                Return New GalviNor.Units.MassFlow(Duty.Value(GalviNor.Units.HeatLoad.Unit.KiloWatt) / _
                                                       (Cp.Value(GalviNor.Units.SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * DeltaT.Value(GalviNor.Units.DeltaTemperature.Unit.Celsius)), GalviNor.Units.MassFlow.Unit.KiloPerSecond)

            Catch lobjException As Exception
                GalviNor.Util.UtilModule.ExceptionAppend(lobjException)
                Return New GalviNor.Units.MassFlow(Decimal.MaxValue)
            End Try
        End Function

        ''' <summary>
        ''' Empties every collection in place rather than replacing it, so any other holder of the
        ''' same collection object also sees it empty. It then resets the pinch figures, drops the
        ''' calculator and notifies listeners. The global DeltaT and its option are kept.
        ''' </summary>
        Public Sub ResetData()

            If mobjHeatExchangers IsNot Nothing Then mobjHeatExchangers.Clear()
            If mobjAllStreams IsNot Nothing Then mobjAllStreams.Clear()
            If mobjSelectedStreams IsNot Nothing Then mobjSelectedStreams.Clear()

            If marrDataExchangers IsNot Nothing Then marrDataExchangers.Clear()
            If marrDataStreams IsNot Nothing Then marrDataStreams.Clear()

            If marrDiagnosticExchangers IsNot Nothing Then marrDiagnosticExchangers.Clear()
            If marrDiagnosticIgnoreList IsNot Nothing Then marrDiagnosticIgnoreList.Clear()

            If marrPinchPoints IsNot Nothing Then marrPinchPoints.Clear()
            ClearPinchResults()
            ' Dropping the calculator means CopyCanPinchTemperature will create a new one on its
            ' next call.
            mobjDllCanPinch = Nothing

            CleanUpErrorLog()
            RaiseEvent ModuleInformationUpdated(mstrName)
        End Sub

        ''' <summary>
        ''' Temperature results are set to Decimal.MaxValue and utility and load figures to zero,
        ''' which are the same values CopyCanPinchTemperature uses when there is no pinch.
        ''' </summary>
        Public Sub ClearPinchResults()
            mdecPinchTemperature = Decimal.MaxValue
            mdecScope = 0D
            mdecMinimumHotUtility = 0D
            mdecMinimumColdUtility = 0D
            mdecHotStreamLoad = 0D
            mdecColdStreamLoad = 0D
            mdblHotPinchTemperature = Decimal.MaxValue
            mdblColdPinchTemperature = Decimal.MaxValue
            ' Added ajout de variable de sauvegarde
            mdecMinTemperatureForHotUtilityUsage = Decimal.MaxValue
            mdecMaxTemperatureForColdUtilityUsage = Decimal.MaxValue
            ' fin modif
        End Sub

        ''' <summary>
        ''' Copies in the order utilities, loads, then temperatures. The first two read
        ''' mobjDllCanPinch without a Nothing check, so a calculator must already be assigned before
        ''' this call.
        ''' </summary>
        Public Sub CopyPinchResults()
            Me.CopyCanPinchUtility()
            Me.CopyCanPinchStreamLoad()
            Me.CopyCanPinchTemperature()
        End Sub

        Public Sub CopyCanPinchUtility()
            mdecMinimumHotUtility = mobjDllCanPinch.MinimumHotUtility
            mdecMinimumColdUtility = mobjDllCanPinch.MinimumColdUtility
        End Sub

        Public Sub CopyCanPinchStreamLoad()
            mdecHotStreamLoad = mobjDllCanPinch.HotStreamLoad
            mdecColdStreamLoad = mobjDllCanPinch.ColdStreamLoad
        End Sub

        Public Sub CopyCanPinchTemperature()
            If mobjDllCanPinch Is Nothing Then mobjDllCanPinch = New CanPinch.DllCanPinch(mboolIsStreamOnly)


            ' Pinch temperatures are kept only when both minimum utilities are above zero after
            ' rounding to two decimals. For example, a hot utility of 12.3 with a cold utility of
            ' 0.004 rounds the cold value to 0.00, so both temperatures become Decimal.MaxValue.
            If Math.Round(mobjDllCanPinch.MinimumHotUtility, 2) > 0 And Math.Round(mobjDllCanPinch.MinimumColdUtility, 2) > 0 Then
                mdblHotPinchTemperature = mobjDllCanPinch.HotPinchTemperature
                mdblColdPinchTemperature = mobjDllCanPinch.ColdPinchTemperature
            Else
                mdblHotPinchTemperature = Decimal.MaxValue
                mdblColdPinchTemperature = Decimal.MaxValue
            End If

        End Sub


    End Class
End Namespace
