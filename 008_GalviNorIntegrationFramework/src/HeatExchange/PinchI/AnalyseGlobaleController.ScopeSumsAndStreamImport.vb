' Computes pinch-analysis figures for a chosen scope of streams or heat exchangers, and imports
' streams from a spreadsheet into the module. Each calculation first gathers process streams from
' mobjAllStreams, then runs InitializeDllCanPinch, DllCanPinchCalculus and CopyCanPinchTemperature
' in that order before reading results from mobjDllCanPinch or the diagnosis list. Results are the
' hot-utility scope (current hot utility minus the computed minimum), the summed cross-pinch, or
' the heat recovered between process streams. The import replaces mobjAllStreams and
' mobjSelectedStreams, the DeltaT and the stream-only flag, then raises the update events.
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.HeatExchange.PinchI.ExcelParser
Imports AnalysisType
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.PinchI.CanPinch
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Units
Imports GalviNor.Util


Namespace HeatExchange.PinchI
  Partial Public Class AnalyseGlobaleController
    Inherits AUIController
    Implements IComparer(Of ProcessStream)

#Region " Events "
#Region " ModuleInformationUpdated "
#End Region

#Region " StreamsUpdated "


#End Region

#End Region

#Region " Members "

#Region " String ressources "
    ''' <summary>
    ''' Resource ids passed to ResourcesUtil.GetString for the messages shown or written at the end
    ''' of ImportStreams.
    ''' </summary>
    Private Const STR_STREAM_PARSING_FAILED_IMPORT_OPERATION_CANCELLED As Int32 = 7139
    Private Const STR_EXCHANGERS_CONVERTED_TO_STREAMS As Int32 = 7188
    Private Const STR_NO_STREAMS_FOUND_EXCHANGERS_CONVERTED As Int32 = 7189
    Private Const STR_NO_STREAMS_OR_EXCHANGERS_FOUND As Int32 = 7190

    ''' <summary>
    ''' Resource ids for the unit-mismatch dialog in ConfirmDefaultUnit; the text ids receive the
    ''' application's current unit symbols as arguments.
    ''' </summary>
    Private Const STR_DIALOG_EXTRACTION_CAPTION As Int32 = 7605
    Private Const STR_DIALOG_EXTRACTION_HEATLOAD_DIFFERENT As Int32 = 7606
    Private Const STR_DIALOG_EXTRACTION_TEMPERATURE_DIFFERENT As Int32 = 7607
    Private Const STR_DIALOG_EXTRACTION_HEATLOAD_AND_TEMPERATURE_DIFFERENT As Int32 = 7608



#End Region

#End Region

#Region " Methods "
    ''' <summary>
    ''' Sums cross-pinch over the given exchangers: both streams of each exchanger that Find
    ''' resolves join one stream set, CanPinch runs on that set, and the CrossPinch values of the
    ''' filtered diagnosis are added up. An exchanger whose streams are not found contributes
    ''' nothing, and an empty diagnosis gives 0.
    ''' </summary>
    Public Function CalculateScopeSumCrossPinch(ByVal Exchangers As HeatExchangers) As Decimal
      Dim objStream As ProcessStream
      Dim objScopeAnalyseStreams As New ProcessStreams
      For Each objExchanger As HeatExchanger.HeatExchanger In Exchangers
        objStream = mobjAllStreams.Find(objExchanger.Name, objExchanger.HotStreamName)

        If objStream IsNot Nothing Then
          objScopeAnalyseStreams.Add(objStream)
        End If

        objStream = mobjAllStreams.Find(objExchanger.Name, objExchanger.ColdStreamName)

        If objStream IsNot Nothing Then
          objScopeAnalyseStreams.Add(objStream)
        End If
      Next

      ' These three calls must run in this order, because the diagnosis below reads the
      ' temperatures that CopyCanPinchTemperature copies from the CanPinch run.
      InitializeDllCanPinch()
      DllCanPinchCalculus(objScopeAnalyseStreams)
      CopyCanPinchTemperature()
      Dim lstobjStreamDiagnosis = GenerateDiagnosisExchangersRemaining(enumStreamDiagnosisFilter.CrossPinch)
      Dim decTotalCrosspinch As Decimal
      For Each objStreamDiagnosis In lstobjStreamDiagnosis
        decTotalCrosspinch += objStreamDiagnosis.CrossPinch
      Next
      Return decTotalCrosspinch

    End Function

    ''' <summary>
    ''' Returns the current hot utility duty of the given streams minus the CanPinch minimum hot
    ''' utility, in kilowatts. For example, hot utilities of 500 kW and 300 kW against a minimum of
    ''' 600 kW give a scope of 200 kW.
    ''' </summary>
    Private Function CalculateScopeSumDuty(ByVal Streams As ProcessStreams) As HeatLoad
      Dim decScope As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
      InitializeDllCanPinch()
      DllCanPinchCalculus(Streams)
      CopyCanPinchTemperature()

      Dim decMinimumHotUtility As New HeatLoad(mobjDllCanPinch.MinimumHotUtility, HeatLoad.Unit.KiloWatt)

      ' When IsTreshold flags the minimum, Decimal.MinValue is returned as a marker instead of a
      ' load; callers must test for it before using the value.
      If IsTreshold(decMinimumHotUtility.Value(HeatLoad.Unit.KiloWatt)) Then
        Return New HeatLoad(Decimal.MinValue)
      Else
        For Each objStream In Streams.Filter(AddressOf ProcessStreams.IsHotStreamUtility)
          ' Only streams that pass the filter and are also hot streams of type HotUtility are
          ' added.
          If objStream.IsHotStream = True And objStream.FluidType = StreamType.enumStreamType.HotUtility Then
            decScope = decScope.Add(objStream.Duty)
          End If
        Next

        If UnitUtil.AreValidNumbers(decScope, decMinimumHotUtility) Then
          Return decScope.Substract(decMinimumHotUtility)
        Else
          ' Decimal.MaxValue marks a sum or minimum that UnitUtil rejects as invalid.
          Return New HeatLoad(Decimal.MaxValue)
        End If
      End If
    End Function

    ''' <summary>
    ''' Exchanger-based variant that also reports the current hot and cold utility totals. Unlike
    ''' the stream overload, a flagged minimum is replaced by zero, so the scope then equals the
    ''' whole current hot utility. Utility duties that fail IsValidNumber are skipped rather than
    ''' spoiling the total.
    ''' </summary>
    Private Function CalculateScopeSumDuty(ByVal Exchangers As HeatExchangers) As ScopeAndCurrentUtilityLoad
      Dim decScope As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
      Dim decTotalCurrentHotUtility As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
      Dim decTotalCurrentColdUtility As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
      Dim objScopeAnalyseStreams As New ProcessStreams
      Dim result As New ScopeAndCurrentUtilityLoad()
      Dim objTempStream As ProcessStream
      ' CanPinch is initialised before the streams are collected, but its calculation still runs
      ' only after the full stream set is built.
      InitializeDllCanPinch()
      For Each objExchanger As HeatExchanger.HeatExchanger In Exchangers
        objTempStream = mobjAllStreams.Find(objExchanger.Name, objExchanger.HotStreamName)

        If objTempStream IsNot Nothing Then
          objScopeAnalyseStreams.Add(objTempStream)
        End If

        objTempStream = mobjAllStreams.Find(objExchanger.Name, objExchanger.ColdStreamName)

        If objTempStream IsNot Nothing Then
          objScopeAnalyseStreams.Add(objTempStream)
        End If
      Next
      DllCanPinchCalculus(objScopeAnalyseStreams)
      CopyCanPinchTemperature()

      Dim decMinimumHotUtility As New HeatLoad(mobjDllCanPinch.MinimumHotUtility, HeatLoad.Unit.KiloWatt)

      If IsTreshold(decMinimumHotUtility.Value(HeatLoad.Unit.KiloWatt)) Then
        decMinimumHotUtility = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
      End If
      For Each objStream In objScopeAnalyseStreams.Filter(AddressOf ProcessStreams.IsHotStreamUtility)

        If objStream.IsHotStream = True And objStream.FluidType = StreamType.enumStreamType.HotUtility Then
          If UnitUtil.IsValidNumber(objStream.Duty) Then
            decTotalCurrentHotUtility = decTotalCurrentHotUtility.Add(objStream.Duty)
          End If
        End If
      Next
      ' The cold utility total is only reported and does not enter the scope, which depends on hot
      ' utility alone.
      For Each objStream In objScopeAnalyseStreams.Filter(AddressOf ProcessStreams.IsColdStreamUtility)
        If objStream.IsColdStream = True And objStream.FluidType = StreamType.enumStreamType.ColdUtility Then
          If UnitUtil.IsValidNumber(objStream.Duty) Then
            decTotalCurrentColdUtility = decTotalCurrentColdUtility.Add(objStream.Duty)
          End If
        End If
      Next
      If UnitUtil.AreValidNumbers(decTotalCurrentHotUtility, decMinimumHotUtility) Then
        ' For example, 900 kW of current hot utility against a 650 kW minimum gives a scope of
        ' 250.
        result.Scope = decTotalCurrentHotUtility.Substract(decMinimumHotUtility).Value(HeatLoad.Unit.KiloWatt)
      Else
        result.Scope = Decimal.MaxValue
      End If
      result.CurrentHotUtilityLoad = decTotalCurrentHotUtility.Value(HeatLoad.Unit.KiloWatt)
      result.CurrentColdUtilityLoad = decTotalCurrentColdUtility.Value(HeatLoad.Unit.KiloWatt)
      Return result

    End Function


    ''' <summary>
    ''' Adds the hot-stream duty of every exchanger that links a hot effluent, waste, process or
    ''' waste-heat stream to a cold process or boiler-feed-water stream. Utility-to-process
    ''' exchangers are left out.
    ''' </summary>
    Public Function CalculateCurrentHeatRecovered(ByVal Exchangers As List(Of structExchangerDiagnosis)) As HeatLoad
      Dim objHotStream As ProcessStream = Nothing
      Dim objColdStream As ProcessStream = Nothing
      ' Decimal.MaxValue is the result when no exchanger qualifies; the first qualifying pair
      ' resets it to zero before adding, so two pairs with hot duties 120 kW and 80 kW give 200
      ' kW.
      Dim decHeatrecovered As New HeatLoad(Decimal.MaxValue)
      For Each structExchanger As structExchangerDiagnosis In Exchangers
        objHotStream = mobjAllStreams.Find(structExchanger.Name, structExchanger.HotStreamName)
        objColdStream = mobjAllStreams.Find(structExchanger.Name, structExchanger.ColdStreamName)


        If objHotStream IsNot Nothing And objColdStream IsNot Nothing Then

          If (objHotStream.FluidType = StreamType.enumStreamType.LiquidEffluent Or
              objHotStream.FluidType = StreamType.enumStreamType.GasEffluent Or
              objHotStream.FluidType = StreamType.enumStreamType.SolidEffluent Or
              objHotStream.FluidType = StreamType.enumStreamType.WasteFlashSteam Or
               objHotStream.FluidType = StreamType.enumStreamType.ProcessLiquid Or
              objHotStream.FluidType = StreamType.enumStreamType.ProcessGas Or
              objHotStream.FluidType = StreamType.enumStreamType.ProcessSolid Or
              objHotStream.FluidType = StreamType.enumStreamType.UtilityWasteHeat) And
              (objColdStream.FluidType = StreamType.enumStreamType.ProcessLiquid Or
              objColdStream.FluidType = StreamType.enumStreamType.ProcessGas Or
              objColdStream.FluidType = StreamType.enumStreamType.ProcessSolid Or
             objColdStream.FluidType = StreamType.enumStreamType.BoilerFeedWater) Then
            If Not UnitUtil.IsValidNumber(decHeatrecovered) Then
              decHeatrecovered = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            End If
            ' A hot stream whose duty is invalid still qualifies the pair, which moves the result
            ' off the MaxValue marker, but it adds nothing.
            If UnitUtil.IsValidNumber(objHotStream.Duty) Then
              decHeatrecovered = decHeatrecovered.Add(objHotStream.Duty)
            End If
          End If
        End If
      Next
      Return decHeatrecovered
    End Function
    ''' <summary>
    ''' Passing an empty file name makes the chosen import open the file dialog; the stream-only
    ''' flag selects between stream and exchanger import.
    ''' </summary>
    Public Sub ImportFromExcel()
      If mboolIsStreamOnly Then
        ImportStreams("", False)
      Else
        ImportExchangers("", False)
      End If
    End Sub

    ''' <summary>
    ''' Returns False only when the parser's default temperature or heat-load unit differs from the
    ''' application's and the user cancels the dialog. The message names whichever unit differs, or
    ''' both, and matching units return True without a dialog.
    ''' </summary>
    Private Function ConfirmDefaultUnit(ByVal Parser As FileMapReducer) As Boolean

      If Parser.DefaultUnitTemperature.Symbol <> _MainController.DefaultUnitTemperature.CurrentUnitSymbol Or
           Parser.DefaultUnitHeatLoad.Symbol <> _MainController.DefaultUnitHeatLoad.CurrentUnitSymbol Then
        Dim result As DialogResult
        If Parser.DefaultUnitTemperature.Symbol = _MainController.DefaultUnitTemperature.CurrentUnitSymbol Then
          result = MessageBox.Show(ResourcesUtil.GetString(STR_DIALOG_EXTRACTION_HEATLOAD_DIFFERENT, _MainController.DefaultUnitHeatLoad.CurrentUnitSymbol), ResourcesUtil.GetString(STR_DIALOG_EXTRACTION_CAPTION), MessageBoxButtons.OKCancel)
        ElseIf Parser.DefaultUnitHeatLoad.Symbol = _MainController.DefaultUnitHeatLoad.CurrentUnitSymbol Then
          result = MessageBox.Show(ResourcesUtil.GetString(STR_DIALOG_EXTRACTION_TEMPERATURE_DIFFERENT, _MainController.DefaultUnitTemperature.CurrentUnitSymbol), ResourcesUtil.GetString(STR_DIALOG_EXTRACTION_CAPTION), MessageBoxButtons.OKCancel)
        Else
          result = MessageBox.Show(ResourcesUtil.GetString(STR_DIALOG_EXTRACTION_HEATLOAD_AND_TEMPERATURE_DIFFERENT, _MainController.DefaultUnitHeatLoad.CurrentUnitSymbol,
                                                                                                                    _MainController.DefaultUnitTemperature.CurrentUnitSymbol), ResourcesUtil.GetString(STR_DIALOG_EXTRACTION_CAPTION), MessageBoxButtons.OKCancel)
        End If


        If result = DialogResult.Cancel Then
          Return False
        End If
      End If
      Return True
    End Function
    ''' <summary>
    ''' Loads streams from a spreadsheet, chosen by dialog when FileName is empty. A cancelled
    ''' dialog or unit confirmation leaves the current data untouched, because ResetData and
    ''' CleanUpErrorLog run only after those checks.
    ''' </summary>
    Public Sub ImportStreams(Optional ByVal FileName As String = "", Optional ByVal IsUnitTesting As Boolean = False)
      Dim strFileName As String

      strFileName = FileName

      If strFileName = "" Then
        strFileName = InvokeFileOpenDialog()
      End If

      ' An empty name after the dialog means the user cancelled.
      If strFileName = "" Then
        Exit Sub
      End If

      If _MainController IsNot Nothing Then
        _MainController.MainForm.Cursor = System.Windows.Forms.Cursors.WaitCursor
      End If

      Dim objParser = New FileMapReducer(strFileName)
      objParser.ParseSelection = ExcelParsing.enumParseSelection.Streams
      'Parse only Streams
      If _MainController IsNot Nothing Then

        ' Unit confirmation and the override below are skipped when there is no main controller,
        ' so the parser keeps its own default units.
        If Not ConfirmDefaultUnit(objParser) Then
          _MainController.MainForm.Cursor = System.Windows.Forms.Cursors.Default
          Exit Sub
        Else
          ' After confirmation the parser is forced to the application's current temperature,
          ' mass-flow and heat-load units, even though mass flow is not compared in the dialog.
          objParser.DefaultUnitTemperature = CType(UnitUtil.SymbolToUnit(_MainController.DefaultUnitTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit), Temperature.Unit)
          objParser.DefaultUnitMassFlow = CType(UnitUtil.SymbolToUnit(_MainController.DefaultUnitMassFlow.CurrentUnitSymbol, MassFlow.Unit.BaseUnit), MassFlow.Unit)
          objParser.DefaultUnitHeatLoad = CType(UnitUtil.SymbolToUnit(_MainController.DefaultUnitHeatLoad.CurrentUnitSymbol, HeatLoad.Unit.BaseUnit), HeatLoad.Unit)
        End If

      End If


      ' From here on a failed parse still leaves the module after ResetData and CleanUpErrorLog,
      ' not with the previous import.
      ResetData()
      CleanUpErrorLog()
      mstrImportPath = ExtractPath(strFileName)
      Dim mboolContinue As Boolean = True

      Try
        objParser.Map()
      Catch ex As InvalidOperationException
        If Not mboolUnitTesting Then
          MessageBox.Show(ex.Message)
        Else
          Console.Out.WriteLine(ex.Message)
        End If

        mboolContinue = False
      Catch ex As Exception

        mboolContinue = False
      Finally

        ' Success requires a completed Map and at least one parsed stream; otherwise the
        ' cancellation message is given.
        If mboolContinue AndAlso objParser.Streams.Count > 0 Then

          ' The informational message depends on whether exchangers and unmatched streams were
          ' found; when only unmatched streams exist, no message is given.
          If objParser.ExchangersFound Then

            If objParser.UnmatchedstreamsFound Then

              ' Messages go to the console when the mboolUnitTesting field is set, while the form
              ' and menu below are guarded by the IsUnitTesting parameter instead.
              If Not mboolUnitTesting Then
                MessageBox.Show(ResourcesUtil.GetString(STR_EXCHANGERS_CONVERTED_TO_STREAMS))
              Else
                Console.Out.WriteLine(ResourcesUtil.GetString(STR_EXCHANGERS_CONVERTED_TO_STREAMS))
              End If
            Else

              If Not mboolUnitTesting Then
                MessageBox.Show(ResourcesUtil.GetString(STR_NO_STREAMS_FOUND_EXCHANGERS_CONVERTED))
              Else
                Console.Out.WriteLine(ResourcesUtil.GetString(STR_NO_STREAMS_FOUND_EXCHANGERS_CONVERTED))
              End If
            End If
          Else

            If Not objParser.UnmatchedstreamsFound Then

              If Not mboolUnitTesting Then
                MessageBox.Show(ResourcesUtil.GetString(STR_NO_STREAMS_OR_EXCHANGERS_FOUND))
              Else
                Console.Out.WriteLine(ResourcesUtil.GetString(STR_NO_STREAMS_OR_EXCHANGERS_FOUND))
              End If
            End If
          End If

          For Each obj In objParser.Streams
            ' Assigning each property to itself runs its setter once for every parsed stream.
            obj.ModuleGlobalChecked = obj.ModuleGlobalChecked
            obj.Name = obj.Name

          Next
          ' The all-streams and selected-streams collections are two separate ProcessStreams
          ' objects built from the same parsed list.
          mobjAllStreams = New ProcessStreams(objParser.Streams)
          mobjSelectedStreams = New ProcessStreams(objParser.Streams)

          ' The first pinch result in the file supplies DeltaT, which falls back to 10 °C when the
          ' file has none.
          If objParser.PinchResults.Count > 0 Then
            mdecDeltaT = New DeltaTemperature(objParser.PinchResults(0).DeltaT, DeltaTemperature.Unit.Celsius)
          Else
            mdecDeltaT = New DeltaTemperature(10, DeltaTemperature.Unit.Celsius)
          End If

          ' Marks the module as stream-only, so a later ImportFromExcel takes the stream import
          ' path.
          mboolIsStreamOnly = True
        Else

          If Not mboolUnitTesting Then
            MessageBox.Show(ResourcesUtil.GetString(STR_STREAM_PARSING_FAILED_IMPORT_OPERATION_CANCELLED))
          Else
            Console.Out.WriteLine(ResourcesUtil.GetString(STR_STREAM_PARSING_FAILED_IMPORT_OPERATION_CANCELLED))
          End If
        End If
      End Try

      ' The cursor is restored and the pinch-analysis tab selected whether or not the import
      ' succeeded.
      If _MainController IsNot Nothing Then
        _MainController.MainForm.Cursor = System.Windows.Forms.Cursors.Default
        _MainController.SelectNavigationPaneTab(enumModuleType.PinchAnalysis)
      End If

      If mboolContinue AndAlso objParser.Streams.Count > 0 Then

        If Not IsUnitTesting Then
          ShowDataForm(False)
        End If

        If Not IsUnitTesting Then
          ReloadMenu()
        End If

        ' Validation runs on the freshly loaded streams before the events notify listeners of the
        ' new module information and streams.
        AddErrorLog(ValidateAll(Nothing))
        RaiseEvent ModuleInformationUpdated(mstrName)
        RaiseEvent StreamsUpdated(mobjAllStreams)


      End If

    End Sub

#End Region
  End Class
End Namespace
