' Turns one or more pinch-analysis Excel workbooks into stream and heat exchanger collections plus
' per-file result records. Callers set ParseSelection, the default units and NumberOfDigits, then
' call Map, which switches the thread to en-US culture and dispatches to MapStreams or
' MapExchangers. Both read each file twice: first with a StreamFileReducer for stream data and
' deltaT, then with an ExchangerFileReducer for exchanger definitions. The default units are
' passed to each reducer before it reduces. Results land in the Streams, Exchangers, PinchResults
' and ExchangerResults properties and in the two found flags.
Imports System.Runtime.InteropServices


Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Stream.StreamType
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util

Namespace HeatExchange.PinchI.ExcelParser
Public Class FileMapReducer

    ''' <summary>
    ''' Copied into every reducer before Reduce. Unless the caller changes them, results come back
    ''' in Celsius, kilowatts and kilograms per second.
    ''' </summary>
    Private mobjDefaultUnitTemperature As Units.Temperature.Unit = Units.Temperature.Unit.Celsius
    Private mobjDefaultUnitHeatLoad As Units.HeatLoad.Unit = Units.HeatLoad.Unit.KiloWatt
    Private mobjDefaultUnitMassFlow As Units.MassFlow.Unit = Units.MassFlow.Unit.KiloPerSecond

    Private Const STR_EXCEL_PARSING_FAILED As String = "Excel spreadsheet parsing failed. Please make sure the formatting is " & _
                                                "conform to the template."
    ''' <summary>
    ''' Passed only to ExchangerFileReducer.NumberOfDigits; the stream reducer does not receive it.
    ''' </summary>
    Private mintNbdigits As Integer = 1
    Private arrFiles As List(Of String)
    ''' <summary>
    ''' One entry per successfully reduced stream sheet, plus extra entries for the specially named
    ''' workbooks in MapStreams.
    ''' </summary>
    Private arrPinchResults As List(Of ExcelParsing.structPinchResults)
    Private arrExchangerResults As List(Of ExcelParsing.structExchangerResults)
    Private marrExchangers As HeatExchange.HeatExchanger.HeatExchangers
    Private marrStreams As HeatExchange.Stream.ProcessStreams
    Private menumParseSelection As ExcelParsing.enumParseSelection = ExcelParsing.enumParseSelection.Streams
    ''' <summary>
    ''' Both flags are set True by the map routines but set False only by the constructor. After a
    ''' Map that finds nothing, they still report what an earlier Map found.
    ''' </summary>
    Private mboolUnmatchedStreamsFound As Boolean = False
    Private mboolExchangersFound As Boolean = False

    Public ReadOnly Property PinchResults() As List(Of ExcelParsing.structPinchResults)
        Get
            Return arrPinchResults
        End Get
    End Property

    Public ReadOnly Property ExchangerResults() As List(Of ExcelParsing.structExchangerResults)
        Get
            Return arrExchangerResults
        End Get
    End Property

    Public Property ParseSelection() As ExcelParsing.enumParseSelection
        Get
            Return menumParseSelection
        End Get
        Set(ByVal Value As ExcelParsing.enumParseSelection)
            menumParseSelection = Value
        End Set
    End Property

    Public ReadOnly Property Exchangers() As HeatExchange.HeatExchanger.HeatExchangers
        Get
            Return marrExchangers
        End Get
    End Property

    Public ReadOnly Property Streams() As HeatExchange.Stream.ProcessStreams
        Get
            Return marrStreams
        End Get
    End Property

    Public Property NumberOfDigits() As Integer
        Get
            Return mintNbdigits
        End Get
        Set(ByVal value As Integer)
            mintNbdigits = value
        End Set
    End Property

    Public ReadOnly Property UnmatchedstreamsFound() As Boolean
        Get
            UnmatchedstreamsFound = mboolUnmatchedStreamsFound
        End Get
    End Property

    Public ReadOnly Property ExchangersFound() As Boolean
        Get
            ExchangersFound = mboolExchangersFound
        End Get
    End Property

    ''' <summary>
    ''' Default temperature unit for data returned by reducer classes. This data is expressed in this unit
    ''' (Celsius or Kelvin).
    ''' </summary>
    Public Property DefaultUnitTemperature() As Units.Temperature.Unit
        Get
            Return mobjDefaultUnitTemperature
        End Get
        Set(ByVal value As Units.Temperature.Unit)
            mobjDefaultUnitTemperature = value
        End Set
    End Property

    ''' <summary>
    ''' Default heat load unit for data returned by reducer classes. This data is expressed in this
    ''' unit (KiloWatt or MMBTuH).
    ''' </summary>
    Public Property DefaultUnitHeatLoad() As Units.HeatLoad.Unit
        Get
            Return mobjDefaultUnitHeatLoad
        End Get
        Set(ByVal value As Units.HeatLoad.Unit)
            mobjDefaultUnitHeatLoad = value
        End Set
    End Property

    ''' <summary>
    ''' Default mass flow unit
    ''' </summary>
    Public Property DefaultUnitMassFlow As Units.MassFlow.Unit
        Get
            Return mobjDefaultUnitMassFlow
        End Get
        Set(ByVal Value As Units.MassFlow.Unit)
            mobjDefaultUnitMassFlow = Value
        End Set
    End Property

    Public Sub New()
        arrFiles = New List(Of String)
        arrPinchResults = New List(Of ExcelParsing.structPinchResults)
        arrExchangerResults = New List(Of ExcelParsing.structExchangerResults)
        mboolUnmatchedStreamsFound = False
        mboolExchangersFound = False
    End Sub

    Public Sub New(ByVal File As String)
        Me.New()
        arrFiles.Add(File)
    End Sub

    ''' <summary>
    ''' The given list is stored by reference, so changes the caller later makes to it are seen by
    ''' Map.
    ''' </summary>
    Public Sub New(ByVal Files As List(Of String))
        Me.New()
        arrFiles = Files
    End Sub

    Public Sub Map()
        ' Number parsing on this thread during the map uses en-US rules whatever the user's
        ' settings are. The Finally block restores the previous culture even when a map routine
        ' throws.
        Dim usEnglishCulture As New System.Globalization.CultureInfo("en-US")
        Dim previousCulture As System.Globalization.CultureInfo = _
            System.Threading.Thread.CurrentThread.CurrentCulture
        System.Threading.Thread.CurrentThread.CurrentCulture = usEnglishCulture
        Try
            ' Any selection other than Streams takes the exchanger path.
            If menumParseSelection = ExcelParsing.enumParseSelection.Streams Then
                MapStreams(arrFiles)
            Else
                MapExchangers(arrFiles)
            End If
        Finally
            System.Threading.Thread.CurrentThread.CurrentCulture = previousCulture
        End Try
    End Sub

    ''' <summary>
    ''' Per file, unmatched process streams from the stream sheet become converted exchangers with a
    ''' utility partner stream, and the exchanger sheet then adds its exchangers and streams.
    ''' Exchangers and Streams are recreated for every file, so after the loop they hold only the
    ''' last file's data. PinchResults and ExchangerResults gain one entry per successful file.
    ''' </summary>
    Private Sub MapExchangers(ByVal Files As List(Of String))
        If UtilModule.IsExcellInstalled(True) = False Then
            Throw New InvalidOperationException()
        End If
        arrExchangerResults.Clear()
        arrPinchResults.Clear()

        Dim exchangerMapper As ExchangerFileReducer, exchangerPostMapper As structExchangerResults
        Dim streamMapper As StreamFileReducer, pinchResults As structPinchResults

        For Each Filename As String In Files
            marrExchangers = New HeatExchange.HeatExchanger.HeatExchangers
            marrStreams = New Stream.ProcessStreams
            ' A failure while reading streams is only written to the console; the exchanger sheet
            ' of the same file is still read.
            Try
                streamMapper = New StreamFileReducer(Filename)
                streamMapper.DefaultUnitTemperature = mobjDefaultUnitTemperature
                streamMapper.DefaultUnitMassFlow = mobjDefaultUnitMassFlow
                streamMapper.DefaultUnitHeatLoad = mobjDefaultUnitHeatLoad
                If streamMapper.Reduce = True Then
                    pinchResults = New structPinchResults(Filename, streamMapper.DeltaT, streamMapper.Streams)
                    For Each pS As Stream.ProcessStream In streamMapper.Streams
                        ' Each process or boiler feed water stream from the stream sheet becomes
                        ' an unmatched exchanger of its own.
                        If pS.IsProcess Or pS.FluidType = StreamType.enumStreamType.BoilerFeedWater Then
                            ' Duties are stored as positive kilowatts whatever their sign, so a
                            ' stream read as -250 kW is kept as 250 kW.
                            pS.Duty = New HeatLoad(Math.Abs(pS.Duty.Value(HeatLoad.Unit.KiloWatt)), HeatLoad.Unit.KiloWatt)
                            pS.ExchangerName = pS.Name
                            ' The exchanger and the first stream copy are both built before the
                            ' stream is altered below, so both use its original name and
                            ' temperatures.
                            Dim unmatchedHeatExchanger As New HeatExchange.HeatExchanger.HeatExchanger(pS)
                            unmatchedHeatExchanger.IsConvertedUnmatched = True
                            marrExchangers.Add(unmatchedHeatExchanger)
                            marrStreams.Add(New HeatExchange.Stream.ProcessStream(pS, True))
                            mboolUnmatchedStreamsFound = True
                            pS.Name = "*" & pS.Name
                            ' The same stream object is then reshaped into the utility on the
                            ' other side. A hot stream becomes a cold utility running from 0 to 1
                            ' °C, and a cold stream becomes a hot utility running from 1000 to 999
                            ' °C. A copy is then added as a second stream, so each converted
                            ' stream adds one exchanger and two streams.
                            If pS.IsHotStream Then
                                pS.InitialTemperature = New Temperature(0, Temperature.Unit.Celsius)
                                pS.FinalTemperature = New Temperature(1, Temperature.Unit.Celsius)
                                pS.FluidType = StreamType.enumStreamType.ColdUtility
                                pS.Name = ResourcesUtil.GetString(974, LanguageSelection.English)
                            Else
                                pS.InitialTemperature = New Temperature(1000, Temperature.Unit.Celsius)
                                pS.FinalTemperature = New Temperature(999, Temperature.Unit.Celsius)
                                pS.FluidType = StreamType.enumStreamType.HotUtility
                                pS.Name = ResourcesUtil.GetString(1101, LanguageSelection.English)
                            End If
                            marrStreams.Add(New HeatExchange.Stream.ProcessStream(pS, True))

                        Else
                            ' Streams that are neither process nor boiler feed water get the same
                            ' positive-duty conversion but no exchanger.
                            pS.Duty = New HeatLoad(Math.Abs(pS.Duty.Value(HeatLoad.Unit.KiloWatt)), HeatLoad.Unit.KiloWatt)
                            marrStreams.Add(New HeatExchange.Stream.ProcessStream(pS, True))
                        End If
                    Next
                    COMCollect()
                    arrPinchResults.Add(pinchResults)
                End If
            Catch ex As Exception
                Console.Out.WriteLine("MapExchanger exception " & ex.ToString)
            Finally

            End Try
            ' Runs even when the stream step failed or returned False, so a file can still add
            ' exchangers without adding a pinch result.
            exchangerMapper = New ExchangerFileReducer(Filename)
            exchangerMapper.DefaultUnitTemperature = mobjDefaultUnitTemperature
            exchangerMapper.DefaultUnitMassFlow = mobjDefaultUnitMassFlow
            exchangerMapper.DefaultUnitHeatLoad = mobjDefaultUnitHeatLoad
            exchangerMapper.NumberOfDigits = mintNbdigits
            If exchangerMapper.Reduce Then
                ' Objects built from the reducer's exchangers and streams are appended after any
                ' unmatched ones added above.
                For Each HX As HeatExchange.HeatExchanger.HeatExchanger In exchangerMapper.Exchangers
                    marrExchangers.Add(New HeatExchange.HeatExchanger.HeatExchanger(HX))
                Next
                For Each pS As Stream.ProcessStream In exchangerMapper.Streams
                    pS.ModuleGlobalChecked = True
                    marrStreams.Add(New Stream.ProcessStream(pS, True))
                Next
                ' The controller gets its own collections built from the current exchangers and
                ' streams, with the exchanger sheet's deltaT in Celsius, before the scope is
                ' calculated over the exchangers.
                Dim deltaT As Decimal = exchangerMapper.DeltaT
                Dim analysisController As New AnalyseGlobaleController()
                analysisController.HeatExchangers = New HeatExchange.HeatExchanger.HeatExchangers(marrExchangers)
                analysisController.AllStreams = New Stream.ProcessStreams(marrStreams)
                analysisController.DeltaT = New DeltaTemperature(deltaT, DeltaTemperature.Unit.Celsius)
                Dim scopeAndCurrent As AnalysisType.ScopeAndCurrentUtilityLoad = analysisController.CalculateScope(marrExchangers)

                exchangerMapper = Nothing
                COMCollect()
                exchangerPostMapper = New structExchangerResults(Filename, deltaT, marrStreams, marrExchangers)
                arrExchangerResults.Add(exchangerPostMapper)
                mboolExchangersFound = True
            Else
                ' When the exchanger sheet cannot be reduced, this throws only if neither
                ' collection exists. Otherwise a missing collection is replaced by an empty one,
                ' so callers get an empty collection rather than Nothing.
                If marrExchangers Is Nothing And marrStreams Is Nothing Then
                    Throw New InvalidOperationException(STR_EXCEL_PARSING_FAILED)
                End If

                If marrExchangers Is Nothing Then
                    marrExchangers = New HeatExchange.HeatExchanger.HeatExchangers
                End If

                If marrStreams Is Nothing Then
                    marrStreams = New HeatExchange.Stream.ProcessStreams
                End If
            End If
            ' Reducer references are dropped and COMCollect runs after each file, before the next
            ' workbook is opened.
            streamMapper = Nothing
            COMCollect()
        Next
    End Sub

    ''' <summary>
    ''' Each successfully reduced stream sheet replaces marrStreams. The final collection therefore
    ''' holds the last such file's streams plus the exchanger-sheet streams of that file and of any
    ''' later files.
    ''' </summary>
    Private Sub MapStreams(ByVal Files As List(Of String))
        Dim strExcelFilename As String = ""
        If UtilModule.IsExcellInstalled(True) = False Then
            Throw New InvalidOperationException("Cannot detect Excel on your computer. Import operation aborted. " & _
                                                "Make sure you have Excel 2003 installed on this computer before trying " & _
                                                "to import streams.")
        End If
        arrPinchResults.Clear()
        marrStreams = New HeatExchange.Stream.ProcessStreams
        For Each strFile As String In Files
            strExcelFilename = StripFilename(strFile.Replace(".xls", ""))
            Dim reducer As StreamFileReducer = New StreamFileReducer(strFile)
            reducer.DefaultUnitTemperature = mobjDefaultUnitTemperature
            reducer.DefaultUnitMassFlow = mobjDefaultUnitMassFlow
            reducer.DefaultUnitHeatLoad = mobjDefaultUnitHeatLoad
            If reducer.Reduce() Then
                ' Any streams found on a stream sheet count as unmatched streams.
                If reducer.Streams.Count > 0 Then
                    mboolUnmatchedStreamsFound = True
                End If
                Dim pinchResults As New ExcelParsing.structPinchResults(strFile, reducer.DeltaT, reducer.Streams)
                arrPinchResults.Add(pinchResults)
                ' marrStreams now refers to the reducer's own collection, so the streams added
                ' below from the exchanger sheet go into that same collection.
                marrStreams = reducer.Streams
                ' For four workbooks recognised by file name alone, a second pinch result is added
                ' with a fixed deltaT and a name suffix showing that deltaT, for example "_DT 5"
                ' when the deltaT is 5.
                Select Case StripFilename(strFile)
                    Case "TMP Paper.xls"
                        pinchResults = New ExcelParsing.structPinchResults(strFile, 5, reducer.Streams)
                        pinchResults.Name &= "_DT 5"
                        arrPinchResults.Add(pinchResults)
                    Case "Batch Kraft.xls"
                        'BatchKraft spreadsheet is poorly formatted. We have to hardcode the threshold deltaT
                        pinchResults = New ExcelParsing.structPinchResults(strFile, 15, reducer.Streams)
                        pinchResults.Name &= "_DT 15"
                        arrPinchResults.Add(pinchResults)
                    Case "BTX.xls"
                        'BTX Spreadsheet is poorly formatted. We have to hardcode the deltaT
                        pinchResults = New ExcelParsing.structPinchResults(strFile, 25, reducer.Streams)
                        pinchResults.Name &= "_DT25"
                        arrPinchResults.Add(pinchResults)
                    Case "Caustic Mercury.xls"
                        'Formatting problem
                        pinchResults = New ExcelParsing.structPinchResults(strFile, 7, reducer.Streams)
                        pinchResults.Name &= "_DT7"
                        arrPinchResults.Add(pinchResults)
                End Select
            End If
            reducer = Nothing
            COMCollect()

            'Stream Definitions and exchanger definitions
            Dim exchangerDefns As ExchangerFileReducer

            exchangerDefns = New ExchangerFileReducer(strFile)
            exchangerDefns.DefaultUnitTemperature = mobjDefaultUnitTemperature
            exchangerDefns.DefaultUnitMassFlow = mobjDefaultUnitMassFlow
            exchangerDefns.DefaultUnitHeatLoad = mobjDefaultUnitHeatLoad
            exchangerDefns.NumberOfDigits = mintNbdigits
            If exchangerDefns.Reduce Then
                For Each pS As Stream.ProcessStream In exchangerDefns.Streams
                    pS.ModuleGlobalChecked = True
                    ' Utility and environment streams from the exchanger sheet are skipped. Adding
                    ' any remaining stream marks exchangers as found.
                    If pS.FluidType <> StreamType.enumStreamType.HotUtility And pS.FluidType <> StreamType.enumStreamType.ColdUtility _
                        And pS.FluidType <> StreamType.enumStreamType.Environment Then
                        ' When a stream with the same name is already in the collection, the new
                        ' stream takes the name returned by FindNewStreamName before it is added.
                        If marrStreams.Contains(pS.Name) Then
                            pS.Name = StreamFileReducer.FindNewStreamName(pS.Name, marrStreams)
                        End If
                        marrStreams.Add(New Stream.ProcessStream(pS, True))
                        mboolExchangersFound = True
                    End If
                Next
                Dim deltaT As Decimal = exchangerDefns.DeltaT
                Dim analysisController As New AnalyseGlobaleController()
                analysisController.HeatExchangers = New HeatExchange.HeatExchanger.HeatExchangers(marrExchangers)
                analysisController.AllStreams = New Stream.ProcessStreams(marrStreams)
                analysisController.DeltaT = New DeltaTemperature(deltaT, DeltaTemperature.Unit.Celsius)
                exchangerDefns = Nothing
                COMCollect()
            End If
            exchangerDefns = Nothing
            COMCollect()
        Next
        ' Throws the template error only when both collections are missing after all files. The
        ' empty collections created first mean Streams and Exchangers are not Nothing even after
        ' the throw.
        If marrStreams Is Nothing And marrExchangers Is Nothing Then
            If marrStreams Is Nothing Then
                marrStreams = New HeatExchange.Stream.ProcessStreams
            End If
            If marrExchangers Is Nothing Then
                marrExchangers = New HeatExchange.HeatExchanger.HeatExchangers
            End If
            Throw New InvalidOperationException(STR_EXCEL_PARSING_FAILED)
        End If
    End Sub

    ''' <summary>
    ''' Returns the text after the last backslash, so "C:\data\BTX.xls" gives "BTX.xls". For a path
    ''' with no backslash, LastIndexOf returns -1 and the whole string is returned.
    ''' </summary>
    Public Shared Function StripFilename(ByVal FilePath As String) As String
        Dim intIdx As Int32 = 0
        intIdx = FilePath.LastIndexOf("\")
        StripFilename = FilePath.Substring(intIdx + 1)
    End Function
End Class
End Namespace
