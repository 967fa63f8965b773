' Reads a heat-exchange network from an Excel workbook through Excel COM automation and builds a
' TargetingNetwork or an OriginalNetwork from it. ImportFromExcel is the entry point: it picks the
' network class from Mode, checks whether the workbook has a Heat Exchanger sheet, then reads
' exchanger rows, stream rows or both, appending one Boolean per row it reads to ImportResults.
' Each row is parsed into a temporary Stream and then turned into network items (exchangers,
' heaters, coolers, environment connectors or stream groups) by the shared Create helpers. Each
' import method starts its own Excel instance, opens the workbook read-only, releases the COM
' objects it takes and forces a collection before returning. The shared default units, set by
' whichever constructor ran last, apply to every temperature, duty and delta T these helpers
' build.
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports System.ComponentModel
Imports System.Security
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model.PinchNetwork
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Targeting
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Diagram
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.Model.Importation
    ''' <summary>
    ''' Supported network import files (XML and EXCEL)
    ''' </summary>
    <CLSCompliant(True)>
    Public Class NetworkImportManager
        Implements IDisposable, INotifyPropertyChanged
#Region "Attributes"
        ''' <summary>
        ''' Set once the Dispose path has run, so that a second Dispose call returns at once.
        ''' </summary>
        Private _disposed As Boolean
        ''' <summary>
        ''' Workbook read by ImportFromExcel and the validation methods; set by the three-argument
        ''' constructor or ExcelFilePath, and reset to empty by Clear.
        ''' </summary>
        Private _ExcelFilePath As String = ""
        ''' <summary>
        ''' Contains true for each imported exchanger or stream group.
        ''' </summary>
        Private _ImportResults As List(Of Boolean)
        ''' <summary>
        ''' Selects the import route in ImportFromExcel: TargetingOnly builds a TargetingNetwork and
        ''' accepts exchanger sheets, while any other value builds an OriginalNetwork and accepts
        ''' only stream sheets.
        ''' </summary>
        Private _Mode As AnalysisTypeUtil.AnalysisType = AnalysisTypeUtil.AnalysisType.TargetingOnly
        ''' <summary>
        ''' Stays Nothing until ImportFromExcel runs; each run replaces it with a new network, so
        ''' items from an earlier import are not carried over.
        ''' </summary>
        Private _Network As ANetwork = Nothing
        ''' <summary>
        ''' Copied onto the new network's Name at import time, and checked for emptiness and
        ''' availability by IsValid.
        ''' </summary>
        Private _NetworkName As String = ""
        ''' <summary>
        ''' Cleared at the start of each ImportFromExcel and set only when a non-targeting import
        ''' meets a Heat Exchanger sheet or when the file does not exist.
        ''' </summary>
        Private _ErrorMessage As String = ""
        ''' <summary>
        ''' Shared, not per instance: every constructor overwrites these four units, so the last
        ''' manager built decides the units used by all shared creation helpers, including those
        ''' called for managers built earlier.
        ''' </summary>
        Private Shared _DefaultUnitDeltaTemperature As DeltaTemperature.Unit = DeltaTemperature.Unit.Celsius
        Private Shared _DefaultUnitHeatLoad As HeatLoad.Unit = HeatLoad.Unit.KiloWatt
        Private Shared _DefaultUnitMassFlow As MassFlow.Unit = MassFlow.Unit.KiloPerSecond
        Private Shared _DefaultUnitTemperature As Temperature.Unit = Temperature.Unit.Celsius
#End Region

#Region "Constants"
#Region "Exchanger file colum"
        ''' <summary>
        ''' One-based Excel column numbers on the Heat Exchanger sheet, read from row 4 down;
        ''' COL_NAME is also the stream-name column of the Stream sheet.
        ''' </summary>
        Private Const COL_ID As Integer = 1
        Private Const COL_NAME As Integer = 2
        Private Const COL_DUTY As Integer = 3
        ''' <summary>
        ''' Hot side: name, type code (parsed by ParseFluidType with isHotStream True), then inlet
        ''' and outlet temperatures, which are not read for hot utilities.
        ''' </summary>
        Private Const COL_HOT_STREAM_NAME As Integer = 4
        Private Const COL_HOT_STREAM_TYPE As Integer = 5
        Private Const COL_HOT_TEMPERATURE_INITIALE As Integer = 6
        Private Const COL_HOT_TEMPERATURE_FINALE As Integer = 7
        ''' <summary>
        ''' Cold side in the same layout; its temperatures are not read when the cold type parses as
        ''' a cold utility or an environment.
        ''' </summary>
        Private Const COL_COLD_STREAM_NAME As Integer = 8
        Private Const COL_COLD_STREAM_TYPE As Integer = 9
        Private Const COL_COLD_TEMPERATURE_INITIALE As Integer = 10
        Private Const COL_COLD_TEMPERATURE_FINALE As Integer = 11
        Private Const COL_COMMENTS As Integer = 12
#End Region
#Region "Stream file column"
        ''' <summary>
        ''' The streams supply temperature column index in the excel file
        ''' </summary>
        Private Const COL_SUPPLYTEMPERATURE As Integer = 3
        ''' <summary>
        ''' The streams target temperature column index in the excel file
        ''' </summary>
        Private Const COL_TARGETTEMPERATURE As Integer = 4
        ''' <summary>
        ''' The streams heat rate column index in the excel file
        ''' </summary>
        Private Const COL_HEATRATE As Integer = 5
        ''' <summary>
        ''' The streams heat load column index in the excel file
        ''' </summary>
        Private Const COL_HEATLOAD As Integer = 6
        ''' <summary>
        ''' The stream type column index in the excel file
        ''' </summary>
        Private Const COL_STREAMTYPE As Integer = 7
        ''' <summary>
        ''' The activity column index in the excel file
        ''' </summary>
        Private Const COL_ACTIVITY As Integer = 8
        ''' <summary>
        ''' The stream comment column in the excel file
        ''' </summary>
        Private Const COL_COMMENT As Integer = 9
#End Region
#Region "Excel Parsing Properties keywords"
        ''' <summary>
        ''' Property names raised through PropertyChanged by the ExcelFilePath, Mode and NetworkName
        ''' setters.
        ''' </summary>
        Private Const PROPERTY_ANALYSIS_MODE As String = "Mode"
        Private Const PROPERTY_NETWORK_MODE As String = "NetworkMode"
        Private Const PROPERTY_EXCEL_FILE_PATH As String = "ExcelFilePath"
        Private Const PROPERTY_NETWORK_NAME As String = "NetworkName"
        ''' <summary>
        ''' This constant specifies the name of the heat exchanger sheet in excel file.
        ''' </summary>
        ''' <remarks>
        ''' Case sensitive 
        ''' </remarks>
        Private Const PROPERTY_HEAT_EXCHANGER As String = "Heat Exchanger"
        ''' <summary>
        ''' This constant specifies the name of the stream sheet in excel file.
        ''' </summary>
        ''' <remarks>
        ''' Case sensitive 
        ''' </remarks>
        Private Const PROPERTY_STREAM As String = "Stream"
#End Region
#Region "Exchanger Name Constraint"
        ''' <summary>
        ''' This constant raise error when extracting heat exchanger to OpenEdit file or AspenPINCH design network
        ''' </summary>
        Private Const STR_HEAT_EXCHANGER_EXTRACTION_NOT_ALLOWED As Integer = 13276
#End Region
#Region "Stream Type constants"
        ''' <summary>
        ''' Resource ids passed to LanguageResources.ResourcesUtil.GetString to name the utility
        ''' streams that CreateExchangerModeStream generates.
        ''' </summary>
        Private Const STR_HOT_UTILITY As Integer = 1101
        Private Const STR_COLD_UTILITY As Integer = 974
#End Region
        ''' <summary>
        ''' Resource ids for messages: the first becomes ErrorMessage when the file does not exist,
        ''' the second is the text of the exception thrown when no Heat Exchanger worksheet object
        ''' is obtained.
        ''' </summary>
        Private Const STR_FILE_NOT_EXIST As Integer = 13277
        Private Const STR_HEAT_EXCHANGER_SHEET_NOT_FOUND As Integer = 14002
#End Region

#Region "Subs"
#Region "Constructor"
        ''' <summary>
        ''' Builds a manager with no unit manager, which resets the shared default units to Celsius,
        ''' kilowatt and kilogram per second; the typed Nothing selects the unit-manager overload.
        ''' </summary>
        Public Sub New()
            Me.New(DirectCast(Nothing, PinchIIUnitManager))
        End Sub

        ''' <summary>
        ''' Leaves the file path and network name empty, so IsValid returns False until both are set
        ''' through the properties.
        ''' </summary>
        <CLSCompliant(False)>
        Public Sub New(ByVal unitManager As PinchIIUnitManager)
            Me.New("", "", unitManager)
        End Sub

        ''' <summary>
        ''' The Excel file path is not required for XML, but rather for EXCEL file. 
        ''' </summary>
        <CLSCompliant(False)>
        Public Sub New(ByVal fileName As String, ByVal importNetworkName As String, ByVal unitManager As PinchIIUnitManager)
            ' Starts with an empty result list so ImportResults and HowManyFailed have a list to
            ' work on before any import.
            MyBase.New
            Me._ExcelFilePath = fileName
            Me._ImportResults = New List(Of Boolean)()
            Me._NetworkName = importNetworkName
            ' The four shared default units are rewritten here on every construction, and the
            ' change is seen by all instances.
            If Not unitManager Is Nothing Then

                ' Each unit falls back to the hard-coded default when the unit manager gives none;
                ' mass flow is fetched through the generic GetDefaultUnit lookup by unit type.
                _DefaultUnitTemperature = If(unitManager.DefaultTemperatureUnit, Temperature.Unit.Celsius)

                _DefaultUnitMassFlow = If(DirectCast(unitManager.GetDefaultUnit(GetType(GalviNor.Units.MassFlow)), MassFlow.Unit), MassFlow.Unit.KiloPerSecond)
                _DefaultUnitHeatLoad = If(unitManager.DefaultHeatLoadUnit, HeatLoad.Unit.KiloWatt)
                _DefaultUnitDeltaTemperature = If(unitManager.DefaultDeltaTemperatureUnit, DeltaTemperature.Unit.Celsius)
            Else

                _DefaultUnitTemperature = Temperature.Unit.Celsius
                _DefaultUnitMassFlow = MassFlow.Unit.KiloPerSecond
                _DefaultUnitHeatLoad = HeatLoad.Unit.KiloWatt
                _DefaultUnitDeltaTemperature = DeltaTemperature.Unit.Celsius
            End If
        End Sub

#End Region


#Region "Private Methods"
        ''' <summary>
        ''' Add exchanger from Excel sheet parameters
        ''' </summary>
        ''' <param name="importNetwork"></param>
        ''' <param name="name"></param>
        ''' <param name="duty"></param>
        ''' <param name="hotStreamName"></param>
        ''' <param name="hotExtractedType"></param>
        ''' <param name="hotTin"></param>
        ''' <param name="hotTOut"></param>
        ''' <param name="coldStreamName"></param>
        ''' <param name="coldExtractedType"></param>
        ''' <param name="coldTIn"></param>
        ''' <param name="coldTOut"></param>
        ''' <returns></returns>
        Private Shared Function _
        AddExchanger(ByVal importNetwork As TargetingNetwork, ByVal name As String, ByVal duty As Decimal, ByVal hotStreamName As String, ByVal hotExtractedType As String, ByVal hotTin As Decimal, ByVal hotTOut As Decimal, _
        ByVal coldStreamName As String, ByVal coldExtractedType As String, ByVal coldTIn As Decimal, ByVal coldTOut As Decimal, ByVal nbDigits As Integer) As Boolean

            ' Turns one parsed exchanger row into network items and returns whether its hot/cold
            ' type pair is supported; the Boolean becomes that row's entry in the import results.
            If importNetwork Is Nothing Then Throw New ArgumentNullException("network", "Parameter is null in ExchangerFileReduced.AddExchanger call")
            If String.IsNullOrEmpty(name) Then Throw New ArgumentNullException("name", "Parameter is null in ExchangerFileReduced.AddExchanger call")
            If hotStreamName Is Nothing Then Throw New ArgumentNullException("hotStreamName", "Parameter is null in ExchangerFileReduced.AddExchanger call")
            If coldStreamName Is Nothing Then Throw New ArgumentNullException("coldStreamName", "Parameter is null in ExchangerFileReduced.AddExchanger call")

            ' connects exchanger
            Dim bConnected As Boolean = False

            'dig rounding to match current unit manager
            duty = Math.Round(duty, nbDigits)
            ' Rounding happens before any stream is built; Decimal Math.Round rounds halves to
            ' even, so with nbDigits 1 a duty of 85.26 becomes 85.3 while 85.25 becomes 85.2.
            hotTin = Math.Round(hotTin, nbDigits)
            hotTOut = Math.Round(hotTOut, nbDigits)
            coldTIn = Math.Round(coldTIn, nbDigits)
            coldTOut = Math.Round(coldTOut, nbDigits)

            ' Parse substance names into enumerations for processing below
            Dim hotStreamType As StreamType.enumStreamType = ParseFluidType(hotExtractedType, True)
            ' The same type code maps differently per side: a bare utility code such as U becomes
            ' HotUtility on the hot side and ColdUtility on the cold side.
            Dim coldStreamType As StreamType.enumStreamType = ParseFluidType(coldExtractedType, False)
            ' The duty is in the shared default heat-load unit; each create helper stores Clone
            ' results of it on the items it touches.
            Dim exchangerDuty As New HeatLoad(duty, _DefaultUnitHeatLoad)

            ' Create substance to save retrieved data
            Dim hotStream As Stream =
                    CreateStream(hotStreamName, hotTin, hotTOut, duty, hotStreamType)

            ' Both temporary streams carry the exchanger duty; they are not added to the network
            ' themselves, only their names, temperatures and types are copied onto items the
            ' network holds.
            Dim coldStream As Stream =
                    CreateStream(coldStreamName, coldTIn, coldTOut, duty, coldStreamType)

            ' Create needed components by exchanger according to the fluid types
            Select Case hotStreamType
                    '###################################################################################################
                    'Process Hot Streams
                    '###################################################################################################
                Case StreamType.enumStreamType.ProcessLiquid, StreamType.enumStreamType.ProcessGas, StreamType.enumStreamType.ProcessSolid

                    ' Hot process stream: a process cold side makes a process exchanger, a cold
                    ' utility side makes a utility exchanger, and any other cold type
                    ' (environment, effluent, Other) is reported as not connected.
                    Select Case coldStreamType
                            '###################################################################################################
                            'Process Cold Streams
                            '###################################################################################################
                        Case StreamType.enumStreamType.ProcessLiquid, StreamType.enumStreamType.ProcessGas, _
StreamType.enumStreamType.ProcessSolid
                            CreateProcessExchanger(importNetwork, hotStream, coldStream, name, exchangerDuty)
                            bConnected = True
                            '###################################################################################################
                            'Cold Utilities
                            '###################################################################################################
                        Case StreamType.enumStreamType.ColdUtility
                            ' The cold utility's temperatures are replaced by a fixed rising 0 to
                            ' 1 range in the default temperature unit, the same range
                            ' ImportExchangersFromExcel already assigned; CreateUtilityExchanger
                            ' then picks Heater or Cooler from the utility side's hot/cold
                            ' classification.
                            coldStream.InitialTemperature =
                                New Temperature(0, _DefaultUnitTemperature)
                            coldStream.FinalTemperature =
                                New Temperature(1, _DefaultUnitTemperature)
                            ' The utility stream is passed as utilitySide and the hot process
                            ' stream as processSide, so the process stream keeps the temperatures
                            ' from the sheet.
                            CreateUtilityExchanger(importNetwork, coldStream, hotStream, name, exchangerDuty)
                            bConnected = True
                        Case Else
                            bConnected = False
                    End Select
                    '###################################################################################################
                    'Hot Utilities
                    '###################################################################################################
                Case StreamType.enumStreamType.HotUtility
                    ' A hot utility is connected only to a process cold stream; its range is
                    ' forced to 1000 down to 999 in the default temperature unit before the
                    ' exchanger is created.
                    If StreamType.IsStreamTypeProcess(coldStreamType) Then
                        hotStream.InitialTemperature =
                            New Temperature(1000, _DefaultUnitTemperature)
                        hotStream.FinalTemperature =
                            New Temperature(999, _DefaultUnitTemperature)
                        CreateUtilityExchanger(importNetwork, hotStream, coldStream, name, exchangerDuty)
                        bConnected = True
                    Else
                        bConnected = False
                    End If
                ' Effluent hot streams connect either to a process cold stream, as an ordinary
                ' process exchanger, or to an environment, through an environment connector; other
                ' cold types give False.
                Case StreamType.enumStreamType.LiquidEffluent, StreamType.enumStreamType.GasEffluent, StreamType.enumStreamType.SolidEffluent
                    'if cold stream type is not effluent, simulate an exchanger the way it's inputed
                    If StreamType.IsStreamTypeProcess(coldStreamType) Then
                        'Process stream
                        CreateProcessExchanger(importNetwork, hotStream, coldStream, name, exchangerDuty)
                        bConnected = True
                    ElseIf (coldStreamType = StreamType.enumStreamType.Environment) Then
                        'If cold stream is an environment we create an effluent exchanger condensation
                        hotStream = CreateStream(name, hotTin, hotTOut, duty, hotStreamType)
                        ' For the environment case the hot stream is rebuilt with the exchanger
                        ' name in place of the sheet's hot stream name, so the environment item
                        ' ends up named after the exchanger.
                        CreateEnvironment(importNetwork, hotStream, name, exchangerDuty)
                        bConnected = True
                    Else
                        bConnected = False
                    End If
                ' Hot types not listed, including Environment and the Other type produced by
                ' unknown codes, give False without adding anything to the network.
                Case Else
                    bConnected = False
            End Select

            Return bConnected
        End Function

        ''' <summary>
        ''' Reset all member variables
        ''' </summary>
        Public Sub Clear()
            ' Reset member values
            _NetworkName = ""
            ' Only these three settings are reset; the built network, the import results and the
            ' error message stay, and no PropertyChanged event is raised because the fields are
            ' written directly.
            _ExcelFilePath = ""
            _Mode = AnalysisTypeUtil.AnalysisType.TargetingOnly
        End Sub

        ''' <summary>
        ''' Forces the collection of released COM objects
        ''' </summary>
        ''' <remarks></remarks>
        Private Shared Sub COMCollect()
            ' Two collect-and-wait rounds: the first collects unreachable runtime callable
            ' wrappers and runs their finalizers, which drop the COM references; the second
            ' collects what those finalizers freed.
            GC.Collect()
            GC.WaitForPendingFinalizers()
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Sub

        ''' <summary>
        ''' Create an environment connector in TargetingNetwork
        ''' </summary>
        ''' <param name="importNetwork"></param>
        ''' <param name="group"></param>
        ''' <param name="name"></param>
        ''' <param name="duty"></param>
        ''' <remarks></remarks>
        Private Shared Sub CreateEnvironment(ByVal importNetwork As TargetingNetwork,
                                             ByVal group As Stream,
                                             ByVal name As String,
                                             ByVal duty As HeatLoad)

            ' Adds an environment connector carrying the duty, then copies the temporary stream's
            ' temperatures, name and duty onto the stream the network links to that connector.
            If importNetwork Is Nothing Then Throw New ArgumentNullException("network", "Parameter is null in call to CreateEnvironment")
            If group Is Nothing Then Throw New ArgumentNullException("group", "Parameter is null in call to CreateEnvironment")
            If name Is Nothing Then Throw New ArgumentNullException("name", "Parameter is null in call to CreateEnvironment")
            If duty Is Nothing Then Throw New ArgumentNullException("duty", "Parameter is null in call to CreateEnvironment")

            Dim env As Stream = Nothing

            ' create environment connector
            Dim compagnyHotStreamAdapter As New EnvironmentConnector

            compagnyHotStreamAdapter.Duty = DirectCast(duty.Clone(), HeatLoad)
            compagnyHotStreamAdapter.Name = name
            ' The connector is added first and its StreamId is then looked up in NetworkItems;
            ' when no item is found under that id the connector keeps only its name and duty.
            importNetwork.AddOrUpdateNetworkItem(compagnyHotStreamAdapter)

            ' update the exchnager hot stream
            compagnyHotStreamAdapter.Name = name
            importNetwork.NetworkItems.TryGetValue(compagnyHotStreamAdapter.StreamId, env)

            If Not (env Is Nothing) Then
                env.InitialTemperature = DirectCast(group.InitialTemperature.Clone(), Temperature)
                env.FinalTemperature = DirectCast(group.FinalTemperature.Clone(), Temperature)
                env.Name = group.Name
                env.Duty = DirectCast(duty.Clone(), HeatLoad)
                ' Passing the updated stream back through AddOrUpdateNetworkItem stores its new
                ' values in the network.
                importNetwork.AddOrUpdateNetworkItem(env)
            End If
        End Sub

        ''' <summary>
        '''   Create Cold and Hot Stream for process exchanger
        ''' </summary>
        ''' <param name="importNetwork"></param>
        ''' <param name="hotSide"></param>
        ''' <param name="coldSide"></param>
        ''' <param name="name"></param>
        Private Shared Sub CreateProcessExchanger(ByVal importNetwork As TargetingNetwork, _
        ByVal hotSide As Stream, ByVal coldSide As Stream, ByVal name As String, ByVal duty As HeatLoad)

            ' Adds a process exchanger and then fills in the hot and cold streams the network
            ' associates with it, taking names, temperatures and types from the temporary streams
            ' and the duty from the exchanger.
            If importNetwork Is Nothing Then Throw New ArgumentNullException("network", "Parameter is null in CreateProcessExchanger call")
            If hotSide Is Nothing Then Throw New ArgumentNullException("hotSide", "Parameter is null in CreateProcessExchanger call")
            If coldSide Is Nothing Then Throw New ArgumentNullException("coldSide", "Parameter is null in CreateProcessExchanger call")
            If name Is Nothing Then Throw New ArgumentNullException("name", "Parameter is null in CreateProcessExchanger call")
            If duty Is Nothing Then Throw New ArgumentNullException("duty", "Parameter is null in CreateProcessExchanger call")

            Dim processHotStream As PinchStream
            Dim processColdStream As PinchStream

            'create a process exchanger connector
            Const bIsEffluents As Boolean = False
            Dim processExchanger As Exchanger = Nothing

            ' create a process exchanger connector
            processExchanger = New Exchanger()
            processExchanger.Name = name
            processExchanger.Duty = DirectCast(duty.Clone(), HeatLoad)
            ' The exchanger is added before FindExchangerHotStream and FindExchangerColdStream are
            ' called; a side that either lookup does not find is left as the network made it.
            importNetwork.AddOrUpdateNetworkItem(processExchanger)


            ' update exchanger process hot stream
            processHotStream = importNetwork.FindExchangerHotStream(processExchanger)
            If (Not processHotStream Is Nothing) Then
                processHotStream.Name = hotSide.Name
                processHotStream.InitialTemperature = DirectCast(hotSide.InitialTemperature.Clone(), Temperature)
                processHotStream.FinalTemperature = DirectCast(hotSide.FinalTemperature.Clone(), Temperature)
                processHotStream.StreamType = hotSide.StreamType
                ' The exchanger and both streams each receive a Clone of the same duty, so all
                ' three start with equal loads.
                processHotStream.Duty = DirectCast(duty.Clone(), HeatLoad)
                importNetwork.AddOrUpdateNetworkItem(processHotStream)
            End If

            ' update exchanger process cold stream
            processColdStream = importNetwork.FindExchangerColdStream(processExchanger)
            If (Not processColdStream Is Nothing) Then
                processColdStream.Name = coldSide.Name
                processColdStream.InitialTemperature = DirectCast(coldSide.InitialTemperature.Clone(), Temperature)
                processColdStream.FinalTemperature = DirectCast(coldSide.FinalTemperature.Clone(), Temperature)
                processColdStream.StreamType = coldSide.StreamType
                processColdStream.Duty = DirectCast(duty.Clone(), HeatLoad)
                importNetwork.AddOrUpdateNetworkItem(processColdStream)
            End If

        End Sub


        <CLSCompliant(False)>
        Protected Friend Shared Function CreateStream(ByVal name As String,
                                                      ByVal temperatureIn As Decimal,
                                                      ByVal temperatureOut As Decimal,
                                                      ByVal duty As Decimal,
                                                      ByVal streamType As StreamType.enumStreamType) As Stream

            ' Builds a Stream that this function adds to no network, in the shared default
            ' temperature and heat-load units; the other helpers use it to carry parsed row
            ' values.
            If name Is Nothing Then Throw New ArgumentNullException("name", "Parameter is null in CreateStream call")

            Dim newStream As Stream = New Stream()
            newStream.Name = name
            newStream.InitialTemperature = New Temperature(temperatureIn, _DefaultUnitTemperature)
            newStream.FinalTemperature = New Temperature(temperatureOut, _DefaultUnitTemperature)
            newStream.Duty = New HeatLoad(duty, _DefaultUnitHeatLoad)
            newStream.StreamType = streamType

            Return newStream
        End Function

        ''' <summary>
        '''   Create Cold and Hot Stream for utilities exchanger
        ''' </summary>
        ''' <param name="importNetwork"></param>
        ''' <param name="utilitySide"></param>
        ''' <param name="processSide"></param>
        ''' <param name="name"></param>
        Private Shared Sub CreateUtilityExchanger(ByVal importNetwork As TargetingNetwork, _
        ByVal utilitySide As Stream, ByVal processSide As Stream, ByVal name As String, ByVal duty As HeatLoad, Optional isChecked As Boolean = True)

            ' Adds a Heater or a Cooler for one utility/process pair, then updates the utility
            ' stream and the process stream the network links to it; with isChecked False the
            ' exchanger's GUID goes on the targeting ignore list.
            If importNetwork Is Nothing Then Throw New ArgumentNullException("network", "Parameter is null in CreateUtilityExchanger call")
            If utilitySide Is Nothing Then Throw New ArgumentNullException("utilitySide", "Parameter is null in CreateUtilityExchanger call")
            If processSide Is Nothing Then Throw New ArgumentNullException("processSide", "Parameter is null in CreateUtilityExchanger call")
            If name Is Nothing Then Throw New ArgumentNullException("name", "Parameter is null in CreateUtilityExchanger call")
            If duty Is Nothing Then Throw New ArgumentNullException("duty", "Parameter is null in CreateUtilityExchanger call")

            Dim processStream As PinchStream
            Dim utilityItem As UtilityStream
            Dim utilityExchanger As UtilityExchangerConnector = Nothing

            ' create a process exchanger connector
            If utilitySide.IsHotColdOrUndefined = HotColdOrUndefined.Hot Then
                utilityExchanger = New Heater
            ElseIf utilitySide.IsHotColdOrUndefined = HotColdOrUndefined.Cold Then
                utilityExchanger = New Cooler
            Else
                Return
            End If

            'Assigning names
            utilityExchanger.Name = name
            utilityExchanger.Duty = DirectCast(duty.Clone(), HeatLoad)
            importNetwork.AddOrUpdateNetworkItem(utilityExchanger)

            ' update exchanger utility stream
            utilityExchanger.Name = name
            ' Only the utility stream's name and duty are copied, its temperatures stay as the
            ' network set them; these lookups are not tested for success, so both items must exist
            ' under the new exchanger's ids.
            importNetwork.NetworkItems.TryGetValue(utilityExchanger.UtilityStreamId, utilityItem)
            utilityItem.Name = utilitySide.Name
            utilityItem.Duty = DirectCast(duty.Clone(), HeatLoad)
            importNetwork.AddOrUpdateNetworkItem(utilityItem)

            ' update exchanger process stream
            importNetwork.NetworkItems.TryGetValue(utilityExchanger.StreamId, processStream)
            ' The process stream receives the sheet temperatures, the stream type and the duty.
            processStream.Name = processSide.Name
            processStream.InitialTemperature = DirectCast(processSide.InitialTemperature.Clone(), Temperature)
            processStream.FinalTemperature = DirectCast(processSide.FinalTemperature.Clone(), Temperature)
            processStream.StreamType = processSide.StreamType
            processStream.Duty = DirectCast(duty.Clone(), HeatLoad)
            importNetwork.AddOrUpdateNetworkItem(processStream)

            ' Only CreateExchangerModeStream passes isChecked; exchanger-sheet rows use the
            ' default True and are never put on the ignore list.
            If Not isChecked Then
                importNetwork.TargetingTool.IgnoreList.Add(utilityExchanger.GUID)
            End If
        End Sub

#End Region

#End Region

#Region "Functions"
#Region "Private Methods"
        ''' <summary>
        ''' Releases an Excel COM object; an object of a workbook reader that is not COM has nothing
        ''' to release.
        ''' </summary>
        Private Shared Function ReleaseComObject(ByVal o As Object) As Integer
            ' Returns the wrapper's remaining reference count from Marshal.ReleaseComObject, or 0
            ' for Nothing and for non-COM objects, so callers can release every variable without
            ' testing it first.
            If o Is Nothing OrElse Not Marshal.IsComObject(o) Then Return 0
            Return Marshal.ReleaseComObject(o)
        End Function

        ''' <summary>
        '''   Find the Excel sheet object in the workbook based on it's name
        ''' </summary>
        ''' <param name="name">Name of the Excel sheet for which the index is to be found</param>
        <SecurityCritical()>
        Private Shared Function FindExcelSheetIndex(ByVal name As String, ByVal book As Microsoft.Office.Interop.Excel.Workbook) As Integer
            ' Returns the one-based position of the first sheet whose name matches ignoring case,
            ' or -1 when none does; callers compare the result with -1.
            If GalviNor.Util.IsNullOrEmptyString(name) Then Throw New ArgumentNullException("name", "Name arguement is null in FindExcelSheetIndex call")

            If book Is Nothing Then Throw New ArgumentNullException("book", "Book arguement is null in FindExcelSheetIndex call")

            Dim sheet As Worksheet = Nothing
            Dim sWorkSheet As Integer
            Dim index_ As Integer = -1
            Dim sheetCount As Integer
            Dim releasedCount As Integer

            ' Sheets.Count is read once; each sheet wrapper is released before moving on, whether
            ' or not it matched.
            sheetCount = CInt(book.Sheets.Count)
            For sWorkSheet = 1 To sheetCount Step 1
                sheet = DirectCast(book.Sheets(sWorkSheet), Microsoft.Office.Interop.Excel.Worksheet)
                ' Upper-casing both sides makes a sheet named stream or STREAM match the Stream
                ' constant.
                If (sheet.Name.ToUpper().Equals(name.ToUpper())) Then
                    releasedCount = ReleaseComObject(sheet)
                    sheet = Nothing
                    index_ = sWorkSheet
                    Exit For
                End If
                releasedCount = ReleaseComObject(sheet)
            Next sWorkSheet
            sheet = Nothing
            ' A full COM collection runs on every call, so each sheet lookup costs two
            ' garbage-collection rounds.
            COMCollect()
            Return index_
        End Function

        ''' <summary>
        ''' Loops through a network and themcreate a alternate name that is 
        ''' not already assigned to another stream
        ''' </summary>
        ''' <param name="name"></param>
        ''' <param name="importNetwork"></param>
        ''' <returns></returns>
        Private Shared Function FindNewStreamName(ByVal name As String, ByVal importNetwork As ANetwork) As String

            ' Appends a counter starting at 2 until the network reports the name free: for P1 it
            ' tries P1(2), then P1(3), and returns the first one IsNameAvailable accepts; the loop
            ' has no upper bound.
            If importNetwork Is Nothing Then Throw New ArgumentNullException("network", "Parameter is null in FindNewStream function call")
            If name Is Nothing Then Throw New ArgumentNullException("name", "Parameter is null in FindNewStream function call")

            Dim bNameAvailable As Boolean = False
            Dim i As Integer = 2
            Dim newName As String = ""

            ' keep a copy to verify that it's not null
            Dim dummyExchanger As Exchanger = New Exchanger()
            dummyExchanger.GUID = Guid.Empty

            Do While bNameAvailable = False
                'not dealing with special names, only streams like IP(21)&PULP(22) will be excluded
                newName = name & "(" & i.ToString & ")"
                bNameAvailable = importNetwork.IsNameAvailable(newName, dummyExchanger)
                i += 1
            Loop

            Return newName
        End Function
#Region "Create Stream Mode Utilities (Design and Targeting)"
        ''' <summary>
        ''' Adds one Stream-sheet row to a design network as a single stream group whose class
        ''' follows the parsed type: effluent types give an EffluentStreamGroup, utility types a
        ''' UtilityStream, all others, including Other, a ProcessStreamGroup; returns True whenever
        ''' it does not throw.
        ''' </summary>
        Private Shared Function CreateDesignStreamModeStream(ByVal importNetwork As ADesignNetwork, ByVal name_ As String, ByVal supplyTemperature_ As Decimal, ByVal targetTemperature_ As Decimal, ByVal heatLoadValue As Decimal, ByVal streamTypeValue As String, ByVal isChecked As Boolean) As Boolean
            If (importNetwork Is Nothing) Then Throw New ArgumentNullException("Network", "Parameter is null in StreamExcelParser.GenerateNewStream call")
            If name_ Is Nothing Then Throw New ArgumentNullException("name", "Parameter is null in StreamExcelParser.GenerateNewStream call")
            If streamTypeValue Is Nothing Then Throw New ArgumentNullException("streamTypeValue", "Parameter is null in StreamExcelParser.GenerateNewStream call")
            ' Parsed with isHotStream True, so a bare utility code is always HotUtility here;
            ' whether the utility acts hot or cold is decided below from its temperatures instead.
            Dim fluidType As StreamType.enumStreamType = ParseFluidType(streamTypeValue, True)

            Dim processStream As PinchStream = Nothing

            If StreamType.IsStreamTypeEffluent(fluidType) Then
                processStream = New EffluentStreamGroup()
            ElseIf StreamType.IsUtilityType(fluidType) Then
                processStream = New UtilityStream()
            Else
                processStream = New ProcessStreamGroup()
            End If
            processStream.Name = name_
            processStream.InitialTemperature = New Temperature(supplyTemperature_, _DefaultUnitTemperature)
            ' Utilities keep only a 0.1-degree span from the supply temperature, in the sheet's
            ' direction: supply 250 and target 200 give a final 249.9, supply 15 and target 25
            ' give 15.1; equal temperatures count as hot.
            If IsHotUtilityStream(fluidType, supplyTemperature_, targetTemperature_) Then
                processStream.FinalTemperature = New Temperature(CDbl(supplyTemperature_ - 0.1), _DefaultUnitTemperature)
            ElseIf IsColdUtilityStream(fluidType, supplyTemperature_, targetTemperature_) Then
                processStream.FinalTemperature = New Temperature(CDbl(supplyTemperature_ + 0.1), _DefaultUnitTemperature)
            Else
                processStream.FinalTemperature = New Temperature(targetTemperature_, _DefaultUnitTemperature)
            End If
            processStream.StreamType = fluidType
            processStream.Duty = New HeatLoad(heatLoadValue, _DefaultUnitHeatLoad)
            ' MCp is flagged as the unknown before CalculateUnknowns runs, after the temperatures
            ' and duty have been set.
            processStream.UnknownCalculator.Unknowns.SetOn(StreamUnknown.UnknownFlags.MCp)
            processStream.UnknownCalculator.CalculateUnknowns()
            importNetwork.AddOrUpdateNetworkItem(processStream)
            ' Inactive rows are still added to the network, but their GUID goes on the targeting
            ' ignore list.
            If Not isChecked Then
                importNetwork.TargetingTool.IgnoreList.Add(processStream.GUID)
            End If
            Return True
        End Function

        ''' <summary>
        ''' True only for utility types whose inlet is at or above the outlet; IsColdUtilityStream
        ''' is its complement among utility types, so exactly one of the two holds for any utility
        ''' and neither for other types.
        ''' </summary>
        Private Shared Function IsHotUtilityStream(ByVal fluidType As StreamType.enumStreamType, ByVal tin As Decimal, ByVal tout As Decimal) As Boolean
            If Not StreamType.IsUtilityType(fluidType) Then
                Return False
            Else
                If tin >= tout Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Function
        Private Shared Function IsColdUtilityStream(ByVal fluidType As StreamType.enumStreamType, ByVal tin As Decimal, ByVal tout As Decimal) As Boolean
            If Not StreamType.IsUtilityType(fluidType) Then
                Return False
            Else
                If tin < tout Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Function
        ''' <summary>
        ''' Adds one Stream-sheet row to a targeting network as a plain Stream; only process and
        ''' effluent types are accepted, while utility, environment and unknown types return False,
        ''' add nothing and count as failed rows.
        ''' </summary>
        Private Shared Function CreateTargetingStreamModeStream(ByVal importNetwork As TargetingNetwork, ByVal name_ As String, ByVal supplyTemperature_ As Decimal, ByVal targetTemperature_ As Decimal, ByVal heatLoadValue As Decimal, ByVal streamTypeValue As String, ByVal isChecked As Boolean) As Boolean
            If (importNetwork Is Nothing) Then Throw New ArgumentNullException("Network", "Parameter is null in StreamExcelParser.GenerateNewStream call")
            If name_ Is Nothing Then Throw New ArgumentNullException("name", "Parameter is null in StreamExcelParser.GenerateNewStream call")
            If streamTypeValue Is Nothing Then Throw New ArgumentNullException("streamTypeValue", "Parameter is null in StreamExcelParser.GenerateNewStream call")
            Dim fluidType As StreamType.enumStreamType = ParseFluidType(streamTypeValue, True)

            Dim processStream As Stream = Nothing
            If StreamType.IsStreamTypeProcess(fluidType) Or StreamType.IsStreamTypeEffluent(fluidType) Then
                processStream = CreateStream(name_, supplyTemperature_, targetTemperature_, heatLoadValue, fluidType)
            Else
                'Element potentially changed order, in which case we need to return false with the stream name
                Return False
            End If

            ' A name the network already uses is blanked rather than replaced by another, and the
            ' stream is still added.
            If Not importNetwork.IsNameAvailable(name_, processStream) Then processStream.Name = ""

            processStream.Duty = New HeatLoad(heatLoadValue, _DefaultUnitHeatLoad)

            importNetwork.AddOrUpdateNetworkItem(processStream)
            If Not isChecked Then
                importNetwork.TargetingTool.IgnoreList.Add(processStream.GUID)
            End If
            Return True
        End Function

        ''' <summary>
        ''' Used when the workbook also has exchanger rows: each process or effluent stream is
        ''' paired with a generated utility so it enters the network through a Heater or Cooler
        ''' named after the stream; other types and streams with an undefined hot/cold
        ''' classification return False.
        ''' </summary>
        Private Shared Function CreateExchangerModeStream(ByVal importNetwork As ANetwork, ByVal name_ As String, ByVal supplyTemperature_ As Decimal, ByVal targetTemperature_ As Decimal, ByVal heatLoadValue As Decimal, ByVal streamTypeValue As String, ByVal isChecked As Boolean) As Boolean
            If (importNetwork Is Nothing) Then Throw New ArgumentNullException("Network", "Parameter is null in StreamExcelParser.GenerateNewStream call")
            If name_ Is Nothing Then Throw New ArgumentNullException("name", "Parameter is null in StreamExcelParser.GenerateNewStream call")
            If streamTypeValue Is Nothing Then Throw New ArgumentNullException("streamTypeValue", "Parameter is null in StreamExcelParser.GenerateNewStream call")
            Dim fluidType As StreamType.enumStreamType = ParseFluidType(streamTypeValue, True)

            Dim processStream As Stream = Nothing
            Dim utilityItem As Stream = Nothing

            Dim exchangerDuty As New HeatLoad(heatLoadValue, _DefaultUnitHeatLoad)

            If StreamType.IsStreamTypeProcess(fluidType) Or StreamType.IsStreamTypeEffluent(fluidType) Then
                processStream = CreateStream(name_, supplyTemperature_, targetTemperature_, heatLoadValue, fluidType)

                ' A cold process stream is given a hot utility spanning 1000 to 999 and a hot one
                ' a cold utility spanning 0 to 1, the same fixed ranges the exchanger sheet uses,
                ' with names taken from the language resources.
                If processStream.IsHotColdOrUndefined = HotColdOrUndefined.Cold Then
                    utilityItem = CreateStream(LanguageResources.ResourcesUtil.GetString(STR_HOT_UTILITY), 1000, 999, heatLoadValue, StreamType.enumStreamType.HotUtility)
                ElseIf processStream.IsHotColdOrUndefined = HotColdOrUndefined.Hot Then
                    utilityItem = CreateStream(LanguageResources.ResourcesUtil.GetString(STR_COLD_UTILITY), 0, 1, heatLoadValue, StreamType.enumStreamType.ColdUtility)
                Else
                    Return False
                End If

            Else
                Return False
            End If
            ' Both sides carry separate Clone results of the row's heat load.
            processStream.Duty = DirectCast(exchangerDuty.Clone(), HeatLoad)
            utilityItem.Duty = DirectCast(exchangerDuty.Clone(), HeatLoad)

            ' isChecked is forwarded, so an inactive row puts the new heater or cooler, not the
            ' stream, on the ignore list.
            CreateUtilityExchanger(importNetwork, utilityItem, processStream, name_, exchangerDuty, isChecked)

            Return True
        End Function

#End Region
#End Region

#Region "Public Methods"

        Public Overrides Function GetHashCode() As Integer
            ' Starts at 0 and XORs in the mode times 23 (multiplication binds tighter than Xor)
            ' with the hash codes of the path and network name, so it changes whenever any of the
            ' three settings changes.
            Dim hashMe As Integer

            hashMe = hashMe Xor CInt(_Mode) * 23
            hashMe = hashMe Xor _ExcelFilePath.GetHashCode()
            hashMe = hashMe Xor _NetworkName.GetHashCode()

            Return hashMe
        End Function

        ''' <summary>
        ''' Returns the number of times  a false value occured in the given
        ''' enumarateble.
        ''' </summary>
        ''' <param name="resultList"></param>
        ''' <returns></returns>
        Public Shared Function HowManyFailed(ByVal resultList As IEnumerable(Of Boolean)) As Integer

            ' Counts False entries and returns 0 for Nothing: for results True, False, False it
            ' returns 2; ImportFromExcel returns True even when some rows failed, so this is how
            ' callers find partial failures.
            Dim nbFailed As Integer = 0

            If (resultList Is Nothing) Then Return nbFailed

            For Each bResult In resultList
                If bResult = False Then
                    nbFailed += 1
                End If
            Next bResult
            Return nbFailed

        End Function

        ''' <summary>
        ''' Determine whether the Excel file content has Heat Exchanger tab
        ''' </summary>
        ''' <param name="filename"></param>
        ''' <returns></returns>

        Private Shared Function ValidateExcelContentHasHeatExchangerTab(ByVal filename As String) As Boolean

            ' Starts a separate Excel instance by ProgId, opens the workbook without updating
            ' links and read-only, looks for the Heat Exchanger sheet, then closes the workbook,
            ' quits Excel and collects; a targeting import of an exchanger workbook therefore
            ' starts Excel three times.
            Dim hasHeatExchangerSheet As Boolean = False

            ' Look for the Heat Exchanger sheet in the *.xlsx file. Excel is started by its ProgId,
            ' as the import functions do.
            Dim app As _Application =
                    CType(CreateObject("Excel.Application"), _Application)
            'Opening a read only file will keep possibility of several read only instances open.
            Dim book As Workbook = app.Workbooks.Open(filename,
        False,
        True,
        Missing.Value,
        Missing.Value,
        Missing.Value,
        Missing.Value,
        Missing.Value,
        Missing.Value,
        Missing.Value,
        Missing.Value,
        Missing.Value,
        Missing.Value,
        Missing.Value,
        Missing.Value)

            Dim releasedCount As Integer

            Dim heatExchangerSheetIndex As Integer =
                    FindExcelSheetIndex(PROPERTY_HEAT_EXCHANGER, book)
            Dim sheetObjectIndex As Integer = -1

            ' FindExcelSheetIndex returns -1 when the sheet is absent, so any index above -1 means
            ' the sheet exists.
            If heatExchangerSheetIndex <= sheetObjectIndex Then
                hasHeatExchangerSheet = False
            Else
                hasHeatExchangerSheet = True
            End If

            book.Close()
            releasedCount = ReleaseComObject(book)
            book = Nothing
            app.Quit()
            releasedCount = ReleaseComObject(app)
            app = Nothing
            COMCollect()

            Return hasHeatExchangerSheet
        End Function

        ''' <summary>
        ''' Import an Excel file content into a network
        ''' </summary>
        ''' <param name="fileName"></param>
        ''' <param name="importNetwork"></param>
        ''' <returns>A list of boolean. Each true value ensure the import is validated for the given index
        ''' </returns>
        <SecurityCritical()>
        Private Shared Function ImportExchangersFromExcel(ByVal fileName As String, ByVal importNetwork As TargetingNetwork, ByVal nbDigits As Integer) As List(Of Boolean)

            ' Reads the Heat Exchanger sheet: cell C1 holds the global delta T and exchanger rows
            ' start at row 4, each giving one AddExchanger result; no file, no sheet or an
            ' unparsable delta T gives an empty list, while an unparsable duty or temperature
            ' returns Nothing and keeps the exchangers already added.
            If GalviNor.Util.IsNullOrEmptyString(fileName) Then Throw New ArgumentNullException("fileName", "Empty or null filename used in ImportFromExcel function call")
            If importNetwork Is Nothing Then Throw New ArgumentNullException("network", "Network parameter is null in ImportFromExcel function call")

            ' Network initialization
            importNetwork.InputDataFormat = InputDataFormatUtil.InputDataFormat.HeatExchangers

            ' Import stream data from Excel file
            Dim results As New List(Of Boolean)

            Dim indexNotOf As Integer = -1

            ' A file that does not exist returns an empty list before Excel is started;
            ' ImportFromExcel then sets the file-not-found message.
            If Not System.IO.File.Exists(fileName) Then
                Return results
            End If


            ' Counter used to name the exchangers without id
            Dim userId As Integer = 0
            ' Exchanger parameters
            Dim exchangerId_ As String = ""
            Dim exchangerName As String = ""
            Dim duty As Decimal = Nothing
            ' Hot stream parameters
            Dim hotStreamName_ As String = ""
            Dim hotStreamInitialTemperature_ As Decimal = Nothing
            Dim hotStreamFinalTemperature_ As Decimal = Nothing
            ' Cold stream parameters
            Dim coldStreamName_ As String = ""
            Dim coldStreamInitialTemperature_ As Decimal = Nothing
            Dim coldStreamFinalTemperature_ As Decimal = Nothing
            Dim coldSubstanceComments_ As String = ""
            '
            Dim hotStreamTypeValue_ As String = ""
            Dim coldStreamTypeValue_ As String = ""
            ' Get the value of Default Delta T
            Dim deltaT_ As Decimal = Nothing
            Dim range_ As Range = Nothing
            Dim sheetIndex As Integer
            Dim rowNb As Integer = 1
            ' Initialization of excel parser
            Dim sheetObject_ As Worksheet = Nothing
            ''''''''''''''''''''''''''''''''''''''Release COM object to avoid memory leaks
            Dim releasedCount As Integer

            Dim x As Range = Nothing, y As Range = Nothing
            Dim sTemp As String = ""
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Dim app As _Application =
                    CType(CreateObject("Excel.Application"), _Application)
            Dim book As Workbook = Nothing
            ' Opened with links not updated and read-only, as in the other Excel methods here.
            book = app.Workbooks.Open(fileName,
        False,
        True,
        Missing.Value,
        Missing.Value,
        Missing.Value,
        Missing.Value,
        Missing.Value,
        Missing.Value,
        Missing.Value,
        Missing.Value,
        Missing.Value,
        Missing.Value,
        Missing.Value,
        Missing.Value)

            sheetIndex = FindExcelSheetIndex(PROPERTY_HEAT_EXCHANGER, book)
            ' Without a Heat Exchanger sheet Excel is shut down and the empty list returned.
            If sheetIndex <= indexNotOf Then
                book.Close()
                releasedCount = ReleaseComObject(book)
                book = Nothing
                app.Quit()
                releasedCount = ReleaseComObject(app)
                app = Nothing
                COMCollect()
                Return results
            Else
                sheetObject_ = CType(book.Sheets(sheetIndex), Microsoft.Office.Interop.Excel.Worksheet)
            End If

            ' Read or Import the elements located in the Heat Exchanger sheet of Excel workbook
            If Not sheetObject_ Is Nothing Then
                rowNb = 1

                ' Row 1, column 3 holds the default delta T, read from the cell's underlying
                ' value.
                range_ = CType(sheetObject_.Cells.Item(rowNb, 3), Range)

                Dim defaultDeltaT As Decimal
                If Not Decimal.TryParse(Convert.ToString(range_.Value), defaultDeltaT) Then
                    book.Close()
                    releasedCount = ReleaseComObject(book)
                    book = Nothing
                    app.Quit()
                    releasedCount = ReleaseComObject(app)
                    app = Nothing
                    COMCollect()
                    Return results
                End If

                deltaT_ = defaultDeltaT

                ' Initialization of Network
                deltaT_ = Math.Round(deltaT_, nbDigits)
                ' The delta T is rounded like the other values and built without an explicit unit,
                ' so the DeltaTemperature constructor's own default unit applies, whereas the
                ' stream sheet passes the shared default unit.
                importNetwork.GlobalDt = New DeltaTemperature(deltaT_)

                ' Rows 2 and 3 are skipped; exchanger data starts at row 4.
                rowNb = 4
                x = CType(sheetObject_.Cells(rowNb, COL_ID), Range)
                ' The loop ends at the first row whose id and name cells both display empty text,
                ' so a row with only one of them filled is still read.
                y = CType(sheetObject_.Cells(rowNb, COL_NAME), Microsoft.Office.Interop.Excel.Range)
                ' Loop through the exchangers in the Excel sheet until both
                ' the id and the name cells are empty
                Do While Not (x.Text.Equals("") And y.Text.Equals(""))

                    ' The id cell may be left empty
                    exchangerId_ = CType(x.Text, String)
                    ' Exchangers without an id are numbered HX1, HX2 and so on, counting only the
                    ' blank ids.
                    If exchangerId_ = "" Then
                        userId += 1
                        exchangerId_ = "HX" + userId.ToString
                    End If

                    ' Find the exchanger properties: name, id and duty
                    exchangerName = CType(y.Text, String)

                    releasedCount = ReleaseComObject(range_)
                    range_ =
                        CType(sheetObject_.Cells.Item(rowNb, COL_DUTY), Microsoft.Office.Interop.Excel.Range)

                    ' Cells on this sheet are parsed from their displayed Text, so the sheet's
                    ' number format decides the precision that reaches the network: a cell holding
                    ' 12.345 but showing 12.3 yields 12.3.
                    sTemp = range_.Text.ToString

                    If (Not Decimal.TryParse(sTemp, duty)) Then Return Nothing
                    ' The duty is taken as an absolute value, so -500 and 500 give the same
                    ' exchanger.
                    duty = Math.Abs(duty)

                    releasedCount = ReleaseComObject(range_)
                    range_ =
                        CType(sheetObject_.Cells.Item(rowNb, COL_HOT_STREAM_NAME), Microsoft.Office.Interop.Excel.Range)
                    ' Find the hot stream properties: name, type and temperature (in, out)
                    hotStreamName_ = CType(range_.Text, String)
                    releasedCount = ReleaseComObject(range_)
                    range_ =
                        CType(sheetObject_.Cells.Item(rowNb, COL_HOT_STREAM_TYPE), Microsoft.Office.Interop.Excel.Range)
                    hotStreamTypeValue_ = CType(range_.Text.ToString(), String)

                    Dim hotStreamType As StreamType.enumStreamType =
                        ParseFluidType(hotStreamTypeValue_, True)
                    ' A hot utility's temperature cells are not read; the fixed 1000 to 999 range
                    ' is used, matching what AddExchanger forces later.
                    If hotStreamType = StreamType.enumStreamType.HotUtility Then
                        hotStreamInitialTemperature_ = 1000
                        hotStreamFinalTemperature_ = 999
                    Else
                        releasedCount = ReleaseComObject(range_)
                        range_ =
                            CType(sheetObject_.Cells.Item(rowNb, COL_HOT_TEMPERATURE_INITIALE), Microsoft.Office.Interop.Excel.Range)

                        sTemp = range_.Text.ToString

                        If (Not Decimal.TryParse(sTemp, hotStreamInitialTemperature_)) Then Return Nothing



                        releasedCount = ReleaseComObject(range_)
                        range_ =
                            CType(sheetObject_.Cells.Item(rowNb, COL_HOT_TEMPERATURE_FINALE), Microsoft.Office.Interop.Excel.Range)
                        sTemp = range_.Text.ToString
                        If (Not Decimal.TryParse(sTemp, hotStreamFinalTemperature_)) Then Return Nothing
                    End If


                    releasedCount = ReleaseComObject(range_)
                    range_ =
                        CType(sheetObject_.Cells.Item(rowNb, COL_COLD_STREAM_NAME), Microsoft.Office.Interop.Excel.Range)

                    coldStreamName_ = CType(range_.Text, String)
                    releasedCount = ReleaseComObject(range_)

                    range_ =
                        CType(sheetObject_.Cells.Item(rowNb, COL_COLD_STREAM_TYPE), Microsoft.Office.Interop.Excel.Range)

                    coldStreamTypeValue_ = CType(range_.Text.ToString(), String)
                    Dim coldStreamType As StreamType.enumStreamType = ParseFluidType(coldStreamTypeValue_, False)
                    ' Cold utilities and environments likewise skip their temperature cells and
                    ' get the 0 to 1 range.
                    If coldStreamType = StreamType.enumStreamType.ColdUtility Or coldStreamType = StreamType.enumStreamType.Environment Then
                        coldStreamInitialTemperature_ = 0.0
                        coldStreamFinalTemperature_ = 1.0
                    Else

                        releasedCount = ReleaseComObject(range_)
                        range_ =
                            CType(sheetObject_.Cells.Item(rowNb, COL_COLD_TEMPERATURE_INITIALE), Microsoft.Office.Interop.Excel.Range)
                        Dim sTemp1 As String = range_.Text.ToString
                        If (Not Decimal.TryParse(sTemp1, coldStreamInitialTemperature_)) Then Return Nothing


                        releasedCount = ReleaseComObject(range_)
                        range_ =
                            CType(sheetObject_.Cells.Item(rowNb, COL_COLD_TEMPERATURE_FINALE), Microsoft.Office.Interop.Excel.Range)
                        sTemp = range_.Text.ToString
                        If (Not Decimal.TryParse(sTemp, coldStreamFinalTemperature_)) Then Return Nothing

                    End If



                    ' comments
                    releasedCount = ReleaseComObject(range_)
                    range_ =
                        CType(sheetObject_.Cells.Item(rowNb, COL_COMMENTS),
                              Microsoft.Office.Interop.Excel.Range)

                    coldSubstanceComments_ = CType(range_.Text, String)

                    ' Each row appends AddExchanger's result, so an unsupported hot/cold type pair
                    ' shows up as False while a parsing error ends the whole sheet.
                    results.Add( _
                    AddExchanger(importNetwork, exchangerName, duty, hotStreamName_, hotStreamTypeValue_, hotStreamInitialTemperature_, hotStreamFinalTemperature_, _
                    coldStreamName_, coldStreamTypeValue_, coldStreamInitialTemperature_, coldStreamFinalTemperature_, nbDigits))

                    ' The next row's id and name cells are fetched for the loop test, each
                    ' previous wrapper being released first.
                    rowNb += 1

                    releasedCount = ReleaseComObject(x)
                    x =
                        CType(sheetObject_.Cells.Item(rowNb, 1),
                            Microsoft.Office.Interop.Excel.Range)

                    releasedCount = ReleaseComObject(y)
                    y = CType(sheetObject_.Cells(rowNb, COL_NAME), Microsoft.Office.Interop.Excel.Range)
                Loop

                ' Cleanup order: close the workbook, release the range, id-cell, sheet and
                ' workbook wrappers, quit Excel and release its wrapper, then force a collection.
                book.Close()

                releasedCount = ReleaseComObject(range_)
                range_ = Nothing
                releasedCount = ReleaseComObject(x)
                x = Nothing
                releasedCount = ReleaseComObject(sheetObject_)
                sheetObject_ = Nothing
                releasedCount = ReleaseComObject(book)
                book = Nothing
                app.Quit()
                releasedCount = ReleaseComObject(app)

                app = Nothing
                COMCollect()
                Return results
            Else
                ' Reached only when the sheet cast yields Nothing; Excel is shut down first, and
                ' the caller then gets an exception instead of an empty list.
                book.Close()
                releasedCount = ReleaseComObject(book)
                book = Nothing
                app.Quit()
                releasedCount = ReleaseComObject(app)
                app = Nothing
                COMCollect()
                Throw New InvalidOperationException(LanguageResources.ResourcesUtil.GetString(STR_HEAT_EXCHANGER_SHEET_NOT_FOUND))
            End If

        End Function

        ''' <summary>
        ''' Import from an Excel file content either a network or a stream only.
        ''' </summary>
        ''' <remarks>Requires NORMAL SECURITY as it is handled by a SECURED method.</remarks>
        <SecurityCritical()>
        <CLSCompliant(False)>
        Public Function ImportFromExcel(Optional ByVal nbDigits As Integer = 1) As Boolean

            ' Builds a fresh network and fills it from the Excel file; True means at least one row
            ' result was recorded, not that every row succeeded, and ImportResults keeps one entry
            ' per row read.
            _ErrorMessage = ""

            If _Mode = AnalysisTypeUtil.AnalysisType.TargetingOnly Then
                ' TargetingOnly uses a TargetingNetwork; every other mode uses an OriginalNetwork.
                _Network = New TargetingNetwork()
            Else
                _Network = New OriginalNetwork()
            End If
            ' The configured name is given to the network before any item is added, and batch
            ' updating is switched on for the duration of the import.
            _Network.Name = _NetworkName

            ' Disable the network update during the import
            _Network.TargetingTool.IsBatchUpdating = True


            ' Begin the import

            If _Mode = AnalysisTypeUtil.AnalysisType.TargetingOnly Then
                ' In targeting mode an exchanger workbook is read in two passes, exchanger rows
                ' first and then Stream-sheet rows in HeatExchangers format appended after them;
                ' if the first pass returned Nothing the second is skipped and False is returned;
                ' 3 exchanger rows and 2 stream rows give 5 results.
                If ValidateExcelContentHasHeatExchangerTab(_ExcelFilePath) Then
                    'As UPS is an exchanger file, even in design mode, it is imported as such.
                    _ImportResults = ImportExchangersFromExcel(_ExcelFilePath, _Network, nbDigits)
                    'Then gets streams from the non UPS streams
                    If _ImportResults IsNot Nothing Then
                        _ImportResults.AddRange(ImportStreamsFromExcel(_ExcelFilePath, _Network, nbDigits, InputDataFormatUtil.InputDataFormat.HeatExchangers))
                    End If
                Else
                    ' Without a Heat Exchanger sheet only the Stream sheet is read, in StreamsOnly
                    ' format, which also takes the global delta T from that sheet.
                    _ImportResults = ImportStreamsFromExcel(_ExcelFilePath, _Network, nbDigits, InputDataFormatUtil.InputDataFormat.StreamsOnly)
                End If
            Else
                ' Outside targeting mode a workbook with a Heat Exchanger sheet is refused: a
                ' resource message goes into ErrorMessage and False is returned.
                If ValidateExcelContentHasHeatExchangerTab(_ExcelFilePath) Then
                    _ErrorMessage = LanguageResources.ResourcesUtil.GetString(STR_HEAT_EXCHANGER_EXTRACTION_NOT_ALLOWED)
                    Return False
                Else
                    _ImportResults = ImportStreamsFromExcel(_ExcelFilePath, _Network, nbDigits, InputDataFormatUtil.InputDataFormat.StreamsOnly)
                End If
            End If
            _Network.TargetingTool.IsBatchUpdating = False

            ' An empty or absent result list means failure; ErrorMessage is filled only when the
            ' file itself does not exist, so a workbook lacking the needed sheet returns False
            ' with an empty message.
            If _ImportResults Is Nothing OrElse _ImportResults.Count = 0 Then
                If Not (System.IO.File.Exists(_ExcelFilePath)) Then
                    _ErrorMessage = LanguageResources.ResourcesUtil.GetString(STR_FILE_NOT_EXIST)
                End If
                Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' Import an Excel file content into a network
        ''' </summary>
        ''' <param name="fileName"></param>
        ''' <param name="importNetwork"></param>
        ''' <returns>A list of boolean. Each true value ensure the import is validated for the given index
        ''' </returns>
        Private Shared Function ImportStreamsFromExcel(ByVal fileName As String, ByVal importNetwork As ANetwork, ByVal nbDigits As Integer, ByVal analysisBasedOn As InputDataFormatUtil.InputDataFormat) As List(Of Boolean)

            ' Reads the Stream sheet: C1 may hold the global delta T, and stream rows start at row
            ' 3 and continue while the activity column shows text; unlike the exchanger sheet, an
            ' unparsable temperature or heat load adds False for that row and moves on.
            If importNetwork Is Nothing Then Throw New ArgumentNullException("network", "Parametre is null in ImportStreamsFromExcel call")
            If fileName Is Nothing Then Throw New ArgumentNullException("fileName", "Parametre is null in ImportStreamsFromExcel call")

            ' Network initialization
            If TypeOf (importNetwork) Is TargetingNetwork Then DirectCast(importNetwork, TargetingNetwork).InputDataFormat = analysisBasedOn

            Dim indexNotOf As Integer = -1

            ' Import stream data from Excel file
            Dim results As New List(Of Boolean)


            ' A file that does not exist gives an empty list before Excel is started.
            If Not System.IO.File.Exists(fileName) Then
                Return results
            End If

            Dim rowNb As Integer = 1

            ' Stream parameters
            Dim streamName_ As String = ""
            Dim streamInitialTemperature_ As Decimal = Nothing
            Dim streamFinalTemperature_ As Decimal = Nothing
            ' Default delta T
            Dim deltaT_ As Decimal = Nothing
            '
            Dim bIsActiveStream As Boolean
            Dim streamTypeValue As String = ""
            Dim streamHeatLoad As Decimal
            Dim scenario As String
            ' Initialization of excel parser
            Dim range_ As Range = Nothing
            Dim sheetIndex As Integer
            Dim sheetObject_ As Worksheet = Nothing

            ''''''''''''''''''''''''''''''''''''''Release COM object to avoid memory leaks
            Dim releasedCount As Integer

            Dim app As _Application =
                    CType(CreateObject("Excel.Application"), _Application)
            Dim book As Workbook =
                    app.Workbooks.Open(fileName,
        False,
        True,
        Missing.Value,
        Missing.Value,
        Missing.Value,
        Missing.Value,
        Missing.Value,
        Missing.Value,
        Missing.Value,
        Missing.Value,
        Missing.Value,
        Missing.Value,
        Missing.Value,
        Missing.Value)


            sheetIndex = FindExcelSheetIndex(PROPERTY_STREAM, book)

            ' Without a Stream sheet Excel is shut down and an empty list returned, which in the
            ' two-pass targeting import adds nothing after the exchanger results.
            If sheetIndex <= indexNotOf Then
                book.Close()
                releasedCount = ReleaseComObject(book)
                book = Nothing
                app.Quit()
                releasedCount = ReleaseComObject(app)
                app = Nothing
                COMCollect()
                Return results
            Else
                sheetObject_ = CType(book.Sheets(sheetIndex), Microsoft.Office.Interop.Excel.Worksheet)

            End If
            range_ =
                    CType(sheetObject_.Cells.Item(rowNb, 3), Microsoft.Office.Interop.Excel.Range)

            ' The sheet's delta T is used only in StreamsOnly format, so in HeatExchangers format
            ' the exchanger sheet's value stays; an unparsable cell leaves GlobalDt unchanged.
            If analysisBasedOn = InputDataFormatUtil.InputDataFormat.StreamsOnly Then
                Dim defaultDeltaT As Decimal
                If Decimal.TryParse(range_.Text.ToString, defaultDeltaT) Then
                    deltaT_ = defaultDeltaT

                    ' Initialization of Network
                    importNetwork.GlobalDt = New DeltaTemperature(deltaT_, _DefaultUnitDeltaTemperature)
                End If
            End If


            ' Data starts at row 3; the first row with an empty activity cell ends the loop even
            ' if later rows hold data.
            rowNb = 3
            releasedCount = ReleaseComObject(range_)

            ' Loop through the streams in the Excel sheet until the activity cell
            ' is empty
            range_ = CType(sheetObject_.Cells.Item(rowNb, COL_ACTIVITY), Microsoft.Office.Interop.Excel.Range)
            While Not range_.Text.Equals("")
                releasedCount = ReleaseComObject(range_)
                ' The stream name is read from column 2, the same column as the exchanger name on
                ' the other sheet.
                range_ = CType(sheetObject_.Cells.Item(rowNb, COL_NAME), Microsoft.Office.Interop.Excel.Range)


                ' Finds the stream properties: name, type, temperature (in, out),
                ' heat load and activity
                streamName_ = CType(range_.Text().ToString(), String)
                releasedCount = ReleaseComObject(range_)


                range_ =
                    CType(sheetObject_.Cells.Item(rowNb, COL_STREAMTYPE), Microsoft.Office.Interop.Excel.Range)
                ' The type is read from the cell's Value rather than its Text and parsed with
                ' isHotStream True.
                streamTypeValue = range_.Value.ToString()
                Dim fluidType As StreamType.enumStreamType = ParseFluidType(streamTypeValue, True)
                ' Environment rows skip their temperature cells and take the fixed 1000 to 999
                ' range.
                If (fluidType = StreamType.enumStreamType.Environment) Then
                    streamInitialTemperature_ = 1000
                    streamFinalTemperature_ = 999
                Else

                    releasedCount = ReleaseComObject(range_)
                    range_ = CType(sheetObject_.Cells.Item(rowNb, COL_SUPPLYTEMPERATURE), Microsoft.Office.Interop.Excel.Range)

                    ' Temperatures and heat load come from the cell's underlying value, so display
                    ' formatting does not reduce precision; Convert.ToString turns an empty cell
                    ' into an empty string, which then fails to parse.
                    scenario = Convert.ToString(range_.Value)

                    ' On failure the row counts as False and the loop moves to the next row's
                    ' activity cell, skipping the rest of this row.
                    If (Not Decimal.TryParse(scenario, streamInitialTemperature_)) Then
                        results.Add(False)
                        rowNb += 1
                        releasedCount = ReleaseComObject(range_)
                        range_ = CType(sheetObject_.Cells.Item(rowNb, COL_ACTIVITY), Microsoft.Office.Interop.Excel.Range)
                        Continue While

                    End If

                    releasedCount = ReleaseComObject(range_)
                    range_ = CType(sheetObject_.Cells.Item(rowNb, COL_TARGETTEMPERATURE), Microsoft.Office.Interop.Excel.Range)

                    scenario = Convert.ToString(range_.Value)

                    If (Not Decimal.TryParse(scenario, streamFinalTemperature_)) Then
                        results.Add(False)
                        rowNb += 1
                        releasedCount = ReleaseComObject(range_)
                        range_ = CType(sheetObject_.Cells.Item(rowNb, COL_ACTIVITY), Microsoft.Office.Interop.Excel.Range)
                        Continue While

                    End If
                End If

                releasedCount = ReleaseComObject(range_)


                range_ = CType(sheetObject_.Cells.Item(rowNb, COL_HEATLOAD), Microsoft.Office.Interop.Excel.Range)
                scenario = Convert.ToString(range_.Value)
                If (Not Decimal.TryParse(scenario, streamHeatLoad)) Then
                    releasedCount = ReleaseComObject(range_)
                    results.Add(False)
                    rowNb += 1
                    range_ = CType(sheetObject_.Cells.Item(rowNb, COL_ACTIVITY), Microsoft.Office.Interop.Excel.Range)
                    Continue While
                End If
                ' The heat load is taken as an absolute value, so -300 and 300 give the same
                ' stream.
                streamHeatLoad = Math.Abs(streamHeatLoad)

                releasedCount = ReleaseComObject(range_)
                range_ =
                    CType(sheetObject_.Cells.Item(rowNb, COL_ACTIVITY), Microsoft.Office.Interop.Excel.Range)
                scenario = CType(range_.Text.ToString(), String)

                ' Only the text off, in any letter case, marks a row inactive; anything else, such
                ' as on or yes, keeps it active.
                If scenario.ToLower.Equals("off") Then
                    bIsActiveStream = False
                Else
                    bIsActiveStream = True
                End If

                ' The builder depends on network class and format: targeting networks use
                ' CreateTargetingStreamModeStream for StreamsOnly and CreateExchangerModeStream
                ' otherwise, other networks use CreateDesignStreamModeStream for StreamsOnly and
                ' add no result otherwise; values are rounded to nbDigits first.
                If TypeOf (importNetwork) Is TargetingNetwork Then

                    If (analysisBasedOn = InputDataFormatUtil.InputDataFormat.StreamsOnly) Then
                        results.Add(CreateTargetingStreamModeStream(importNetwork, streamName_, _
                                                                    Math.Round(streamInitialTemperature_, nbDigits), _
                                                                    Math.Round(streamFinalTemperature_, nbDigits), Math.Round(streamHeatLoad, nbDigits), _
                            streamTypeValue, bIsActiveStream))
                    Else
                        results.Add(CreateExchangerModeStream(importNetwork, streamName_, _
                                                                    Math.Round(streamInitialTemperature_, nbDigits), _
                                                                    Math.Round(streamFinalTemperature_, nbDigits), Math.Round(streamHeatLoad, nbDigits), _
                            streamTypeValue, bIsActiveStream))
                    End If
                Else
                    If (analysisBasedOn = InputDataFormatUtil.InputDataFormat.StreamsOnly) Then
                        'Assuming that Design network are not HEX
                        results.Add(CreateDesignStreamModeStream(importNetwork, streamName_, _
                                                                    Math.Round(streamInitialTemperature_, nbDigits), _
                                                                    Math.Round(streamFinalTemperature_, nbDigits), Math.Round(streamHeatLoad, nbDigits), _
                            streamTypeValue, bIsActiveStream))
                    End If
                End If

                ' Moves to the next row and fetches its activity cell for the loop test.
                rowNb += 1
                releasedCount = ReleaseComObject(range_)
                range_ =
                    CType(sheetObject_.Cells.Item(rowNb, COL_ACTIVITY),
                        Microsoft.Office.Interop.Excel.Range)
            End While

            releasedCount = ReleaseComObject(range_)
            range_ = Nothing
            releasedCount = ReleaseComObject(sheetObject_)
            sheetObject_ = Nothing
            book.Close()
            releasedCount = ReleaseComObject(book)
            book = Nothing
            ' All workbooks of this Excel instance are closed before Quit.
            app.Workbooks.Close()
            app.Quit()

            releasedCount = ReleaseComObject(app)
            app = Nothing
            '
            COMCollect()

            Return results
        End Function

        ''' <summary>
        '''   Returns the corresponding fluid type enumeration corresponding to
        '''   the english text string name used in the Excel stream
        '''   files.
        ''' </summary>
        ''' <param name="typeValue">Text string name to be identified</param>
        ''' <param name="isHotStream">Whether the string is for an hot stream or not
        ''' </param>
        ''' <returns>Corresponding fluid type String</returns>
        Protected Friend Shared Function ParseFluidType(ByVal typeValue As String, _
        ByVal isHotStream As Boolean) As StreamType.enumStreamType
            ' Maps a sheet type code, ignoring case, to a stream type; empty and unknown codes
            ' give Other, which the callers treat as unsupported, and only the utility codes
            ' depend on isHotStream.
            If (GalviNor.Util.IsNullOrEmptyString(typeValue)) Then Return StreamType.enumStreamType.Other

            Dim formatedTypeValue As String = typeValue.ToUpper()
            Select Case formatedTypeValue
                Case "U-S", "U-O", "U-A", "U-W", "U-R", "U-WCT", "U"
                    Return If(isHotStream, StreamType.enumStreamType.HotUtility, StreamType.enumStreamType.ColdUtility)
                ' These three codes are read as process liquid, not as utilities.
                Case "U-B", "BFW", "P"
                    Return StreamType.enumStreamType.ProcessLiquid
                Case "P-L"
                    Return StreamType.enumStreamType.ProcessLiquid
                Case "P-S"
                    Return StreamType.enumStreamType.ProcessSolid
                Case "P-G"
                    Return StreamType.enumStreamType.ProcessGas
                Case "ENV"
                    Return StreamType.enumStreamType.Environment
                    'legacy match
                Case "E-L", "UWH", "WFS"
                    ' UWH and WFS map to liquid effluent alongside E-L.
                    Return StreamType.enumStreamType.LiquidEffluent
                Case "E-S"
                    Return StreamType.enumStreamType.SolidEffluent
                Case "E-G"
                    Return StreamType.enumStreamType.GasEffluent
                Case Else
                    Return StreamType.enumStreamType.Other
            End Select
        End Function
        ''' <summary>
        '''   Check to see whether all required properties of Network Import
        '''   Manager are set to be significant. If so, it is checked as True;
        '''   if not, it is checked as False
        ''' </summary>
        Public Function IsValid() As Boolean
            ' First checks path, file and name, then asks subscribers through
            ' IsNetworkNameAvailable; the argument starts with IsAvailable True, so with no
            ' handler attached a valid manager passes, and the value left after all handlers run
            ' is returned.
            If ValidateNetworkImportManager(Me) Then

                Dim argument As IsNetworkNameAvailableArgument = _
                    New IsNetworkNameAvailableArgument(_NetworkName)
                RaiseEvent IsNetworkNameAvailable(Me, argument)

                Return argument.IsAvailable
            Else
                Return False
            End If
        End Function

#End Region

        Public Function ValidateExcelFileType() As InputDataFormatUtil.InputDataFormat
            ' Instance shortcut to the shared check on this manager's file path.
            Return NetworkImportManager.ValidateExcelFileType(Me)
        End Function

        ''' <summary>
        ''' Check the Excel Content type.
        ''' </summary>
        ''' <param name="manager">NetworkImport Manager</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function ValidateExcelFileType(ByVal manager As NetworkImportManager) As InputDataFormatUtil.InputDataFormat
            ' Starts Excel to look for the Heat Exchanger sheet; any workbook without it,
            ' including one that also has no Stream sheet, is reported as StreamsOnly.
            If ValidateExcelContentHasHeatExchangerTab(manager.ExcelFilePath) Then
                Return InputDataFormatUtil.InputDataFormat.HeatExchangers
            Else
                Return InputDataFormatUtil.InputDataFormat.StreamsOnly
            End If
        End Function

        ''' <summary>
        ''' Check to see whether all required parameters of Network Import
        '''   Manager are set to be significant. If so, it is checked as True;
        '''   if not, it is checked as False
        ''' </summary>
        Public Shared Function ValidateNetworkImportManager(ByVal manager As NetworkImportManager) As Boolean

            ' Checks only the path, the file's existence and a non-empty network name; the
            ' workbook's sheets and the mode are not examined, and name uniqueness is left to
            ' IsValid.
            If (GalviNor.Util.IsNullOrEmptyString(manager.ExcelFilePath)) Then
                Return False
            End If

            If Not System.IO.File.Exists(manager.ExcelFilePath) Then
                Return False
            End If

            If (GalviNor.Util.IsNullOrEmptyString(manager._NetworkName)) Then
                ' Empty name
                Return False
            End If

            Return True
        End Function

        Public Overrides Function ToString() As String
            ' For a network named Plant A in targeting mode this gives NetworkImportManager :
            ' [Plant A] Mode : [TargetingOnly].
            Return String.Format("NetworkImportManager : [{0}] Mode : [{1}]",
        Me.NetworkName, Me._Mode.ToString())
        End Function
#End Region

#Region "Properties"

#Region "Class properties"
        Public ReadOnly Property ErrorMessage As String
            Get
                ' Empty after a successful import; ImportFromExcel sets it only on the
                ' refused-sheet and file-not-found paths.
                Return _ErrorMessage
            End Get
        End Property

        ''' <summary>
        ''' Gets the EXCEL file path
        ''' </summary>
        Public Property ExcelFilePath As String
            Get
                Return _ExcelFilePath
            End Get
            Set(ByVal value As String)
                ' The event is raised on every set, even when the value does not change.
                _ExcelFilePath = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PROPERTY_EXCEL_FILE_PATH))
            End Set
        End Property

        ''' <summary>
        ''' Returns the import result for each element.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property ImportResults() As List(Of Boolean)
            Get

                ' Returns the list itself rather than a copy; each ImportFromExcel replaces it,
                ' and it can be Nothing after an exchanger sheet with an unparsable cell.
                Return _ImportResults

            End Get

        End Property

        ''' <summary>
        ''' Gets the activity type
        ''' </summary>
        Public Property Mode As AnalysisTypeUtil.AnalysisType
            Get
                Return _Mode
            End Get
            Set(ByVal value As AnalysisTypeUtil.AnalysisType)
                ' Read by ImportFromExcel to choose the network class and route; changing it after
                ' an import does not alter the network already built.
                _Mode = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PROPERTY_ANALYSIS_MODE))
            End Set
        End Property

        <CLSCompliant(False)>
        Public ReadOnly Property Network As ANetwork
            Get
                ' Nothing until ImportFromExcel runs; afterwards a TargetingNetwork or an
                ' OriginalNetwork, depending on the mode at import time.
                Return _Network
            End Get
        End Property
        Public Property NetworkName As String
            Get
                Return _NetworkName
            End Get
            Set(ByVal value As String)
                ' Used as the network's name at import and as the name IsValid checks.
                _NetworkName = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PROPERTY_NETWORK_NAME))
            End Set
        End Property


        ''' <summary>
        ''' return whether the proposed name within the network structure.
        ''' The Network name uniqueness has no impact on the export and 
        ''' the conversion name point of view.
        ''' WARNING ; this is not performance optimized!
        ''' </summary>
        Public Event IsNetworkNameAvailable As EventHandler(Of IsNetworkNameAvailableArgument)

        ''' <summary>
        ''' Raised by the ExcelFilePath, Mode and NetworkName setters with the matching
        ''' property-name constant.
        ''' </summary>
        Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

#End Region

#Region "Argument classes"
        ''' <summary>
        ''' Carries the proposed name to IsNetworkNameAvailable handlers and brings their answer
        ''' back; IsAvailable starts True.
        ''' </summary>
        Public Class IsNetworkNameAvailableArgument
            Inherits EventArgs
            Public ReadOnly Property Name As String
                Get
                    Return _Name
                End Get
            End Property
            Public Property IsAvailable As Boolean
                Get
                    Return _IsAvailable
                End Get
                Set(value As Boolean)
                    _IsAvailable = value
                End Set
            End Property
            Private _Name As String = ""
            Private _IsAvailable As Boolean = True
            Public Sub New(proposedName As String)
                _Name = proposedName
            End Sub
        End Class
#End Region

#Region "Dispose"
        ''' <summary>
        ''' Performs the dispose uppon this class.
        ''' The disposal of Excel sheet is done on a COM object, and is not embedded in the .NET
        ''' garbage collection method.
        ''' </summary>
        ''' <param name="disposing"></param>
        ''' <remarks></remarks>
        Protected Overridable Sub Dispose(disposing As Boolean)
            ' Repeated calls return at once after the first.
            If _disposed Then Return

            If disposing Then
                ' Runs only through Dispose(); the Excel instances are quit and released inside
                ' each import method, so no workbook is held here.
                Marshal.CleanupUnusedObjectsInCurrentContext()
            End If


            _disposed = True
        End Sub
#Region " IDisposable Support "


        ''' <summary>
        ''' Clears all COM connexion
        ''' </summary>
        ''' <remarks>
        ''' Called by the Dispose procedure. Issues a COM warning if not self
        ''' disposed
        ''' </remarks>
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Runs the disposing path and then suppresses finalization.
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region
#End Region
#End Region

    End Class

End Namespace
