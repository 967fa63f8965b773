Imports System.IO
Imports GalviNor.Util.EnumsAndStrings
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.General
Imports GalviNor.Integration.Framework.PinchAnalysis
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util.Collections
Imports GalviNor.Units
Imports System.Windows
Imports GAMS
Imports GalviNor.Util
Imports Microsoft.Win32

Namespace HeatExchange.PinchII.Model
    Partial Public Class GAMSSolverService
        Implements IDisposable

#Region "Fields"

        Private Const _UseDefaultGAMSDirectory = True

        Private Const _DebugGAMS = False
        'set it to true to see the GAMSSolverServiceShell.log and GAMSSolverService.log
        'logs in the Debug folder

        'Model path

        'Property to set the Gams location
        Private Const PROPERTY_CURRENT_USER = "HKEY_CURRENT_USER\" 'OK
        Private Const PROPERTY_GAMS_LOCATION = "gams.location" 'OK
        Private Const PROPERTY_GAMS_FOLDER = "\gams" 'OK


        Private ReadOnly _CurrentNetwork As ADesignNetwork
        Private _DisposedValue As Boolean 'Flag utilisé pour détecté les appels redondants dans le fonction Dispose
        Private ReadOnly _NetworkCreator As NetworkCreator

        Private ReadOnly _RetrofitOption As RetrofitOption

        '5.2 SP2
        Private _IsGAMSVerified As Boolean = False

        Private _WorkSpace As GAMSWorkspace = Nothing
        Private _CpBase As GAMSCheckpoint = Nothing
        Private _GamsJob As GAMSJob = Nothing
        Private _Opt As GAMSOptions = Nothing
        Private _DB As GAMSDatabase = Nothing

#End Region 'Fields

#Region "Constructors"

        ''' <summary>
        ''' This is the constructor that sets _RetrofitOption, which DefinesMissingInputs writes its
        ''' results and matched-unit penalties into.
        ''' </summary>
        Public Sub New(ByVal retrofitOption As RetrofitOption, ByVal networkCreator As NetworkCreator)
            If retrofitOption Is Nothing Then Throw New ArgumentNullException("retrofitOption")
            If networkCreator Is Nothing Then Throw New ArgumentNullException("networkCreator")
            If retrofitOption.RetrofitNetwork Is Nothing Then Throw New ArgumentNullException("RetofitNetwork")
            _NetworkCreator = networkCreator
            _RetrofitOption = retrofitOption
            _CurrentNetwork = retrofitOption.RetrofitNetwork
        End Sub

        ''' <summary>
        ''' _RetrofitOption stays Nothing here, so a full DefinesMissingInputs run needs the other
        ''' constructor.
        ''' </summary>
        Public Sub New(ByVal network As ADesignNetwork, ByVal networkCreator As NetworkCreator)
            If networkCreator Is Nothing Then Throw New ArgumentNullException("networkCreator")
            If network Is Nothing Then Throw New ArgumentNullException("network")
            _NetworkCreator = networkCreator
            _CurrentNetwork = network
        End Sub

#End Region 'Constructors

#Region "Methods"

        ''' <summary>
        ''' Counts units along a branch from the splitter until the path forks, leaves the branch or
        ''' reaches a merging point. Zero or one unit gives 2, and three units give 4.
        ''' </summary>
        Private Function BranchNodesCount(ByVal branch As Stream) As Integer
            Dim count As Integer = 0
            Dim nextStreams As List(Of Stream) = Me._CurrentNetwork.FindNextStreams(branch)
            While nextStreams.Count = 1
                If nextStreams(0).TrunkBranchOrBypass <> TrunkBranchOrBypass.Branch Then Exit While
                If _CurrentNetwork.IsMergingPoint(nextStreams(0).To) Then Exit While

                If _CurrentNetwork.IsStreamConnectedToIUnit(nextStreams(0)) Then count += 1
                nextStreams = Me._CurrentNetwork.FindNextStreams(nextStreams(0))
            End While
            'add 1 for Thermal Node when there is UEC on branch
            If count = 0 Then 'UEC is not directly connect to the splitter
                ' A branch with no unit still reports two nodes, the same as a branch with one
                ' unit.
                count = 2
            Else
                count += 1
            End If
            Return count

        End Function

        Private Sub CopyBaronInWorkingDirectory(ByVal workingDirectory As String)
            Dim app As String = My.Application.Info.DirectoryPath

            Dim sourceDir As String
            sourceDir = app & "\GAMS\baron.opt"

            'Copy "baron.opt" in current working directory
            File.Copy(sourceDir, workingDirectory & "\baron.opt")
        End Sub

        ''' <summary>
        ''' Runs the GAMS model for the current network and writes the solution back into it.
        ''' A failure reaches the caller, and a failure part-way leaves whatever was already
        ''' written. An unaccepted solver status returns early with the network untouched.
        ''' </summary>
        Public Sub DefinesMissingInputs(ByVal workingDirectory As String)

            Dim sw As New Stopwatch()
            Dim updatingSuspended As Boolean = False


            Try

                Dim containsSegmentation As Boolean = Me._CurrentNetwork.ContainsSegmentation()
                Dim app As String = My.Application.Info.DirectoryPath
                Dim sourceDir As String
                If containsSegmentation Then
                    sourceDir = app & PATH_WITHSEGMENTATION
                Else
                    sourceDir = app & PATH_WITHOUTSEGMENTATION
                End If
                ' A missing model file means no solve and no change to the network: it reaches the
                ' caller, and the retrofit page shows it through its own error path.
                If Not File.Exists(sourceDir) Then Throw New FileNotFoundException()

                'if not verified in Network, check now
                VerifyGAMSPath()

                'Copy "Model.g00" in current working directory
                File.Copy(sourceDir, workingDirectory & PROPERTY_MODEL_FILENAME)

                Dim success As Boolean = True

                ' The workspace is rooted in the working directory so the job finds the copied
                ' Model.g00 and baron.opt there.
                _WorkSpace = New GAMSWorkspace(workingDirectory, Nothing, DebugLevel.Off)
                ' _DB is created before SetModelData and is the same database handed to Run and
                ' named through gdxincname.
                _DB = _WorkSpace.AddDatabase(Nothing, Nothing)

                Me.SetModelData(_NetworkCreator.GetPinchGAMSModelType)

                _CpBase = _WorkSpace.AddCheckpoint("Model")
                If containsSegmentation Then
                    _GamsJob = _WorkSpace.AddJobFromString(LoadModelWithSegmentationData(), _CpBase, Nothing)
                Else
                    _GamsJob = _WorkSpace.AddJobFromString(LoadModelWithoutSegmentationData(), _CpBase, Nothing)
                End If

                _Opt = _WorkSpace.AddOptions(Nothing)
                ' The model source reads its input data through the gdxincname define, so this
                ' must name the database passed to Run.
                _Opt.Defines.Add("gdxincname", _DB.Name)

                _Opt.AllModelTypes = "cbc"
                _Opt.MIP = "cbc"
                ' OptFile = 1 makes the solver read its own <solver>.opt from the working
                ' directory, so baron.opt must be there before Run. This copy also fails if the
                ' file already exists.
                Me.CopyBaronInWorkingDirectory(workingDirectory)

                _Opt.NLP = "baron"

                _Opt.OptFile = 1
                _Opt.License = Path.GetTempPath & "INTDEP.dll"
                sw.Start()
                'https://www.gams.com/latest/docs/UG_GamsCall.html#UG_GamsCall_GeneralUsage

                _GamsJob.Run(_Opt, _DB)
                sw.Stop()


                ' Updating stays suspended while results are written and is restarted only near
                ' the end, before diagnosis and validation.
                _CurrentNetwork.SuspendUpdating()
                updatingSuspended = True

                Dim mstat = -1
                Dim sstat = -1
                Dim ninfes = -1
                Dim mtype = -1
                ' Each status starts at -1 so a missing parameter fails the acceptance tests
                ' below. The other statuses are Integer variables; sinfes is a Double so the
                ' later < 0.000001 tests compare its unrounded value.
                Dim sinfes As Double = -1

                ' These are scalars, so each loop runs at most once. With several records the last
                ' one would win.
                For Each rec As GAMSParameterRecord In _GamsJob.OutDB.GetParameter("mstat")
                    mstat = CInt(rec.Value)
                Next
                For Each rec As GAMSParameterRecord In _GamsJob.OutDB.GetParameter("sstat")
                    sstat = CInt(rec.Value)
                Next
                For Each rec As GAMSParameterRecord In _GamsJob.OutDB.GetParameter("ninfes")
                    ninfes = CInt(rec.Value)
                Next
                For Each rec As GAMSParameterRecord In _GamsJob.OutDB.GetParameter("mtype")
                    mtype = CInt(rec.Value)
                Next
                For Each rec As GAMSParameterRecord In _GamsJob.OutDB.GetParameter("sinfes")
                    sinfes = rec.Value
                Next

                'Model Solved to optimality (1) or Integer solution (8) or locally optimal(2)  
                '1: Optimal, LP. Solution Status Normal completion, optimal solution.  The work has been completed, I have found an optimal solution as defined by the usual tolerances, no errors of any kind have been detected. 
                '7: IntegerInfeasible, Capacity limit reached before finding integer solution.  The integer solution is reported as a zero until a solution has been found. A capacity limit (time or iteration limit) was reached before an integer solution was found.  This is not an error condition as such but is included for coverage of all model types. 
                '8: Solved,  Integer solution returned.  The integer solution’s model status is the LP-relaxation’s model status. Same as 1.
                Select Case mtype
                    ' Only mtype 1, 2 and 4 are checked. Any other value, including -1 when mtype
                    ' is absent, skips the check and the results are applied.
                    Case 4
                        'Mixed Integer Rep. Amount Infeasibility Minimization (MIRINFMIP)
                        If (sstat = 1 Or sstat = 2 Or sstat = 3 Or sstat = 4) And
                                (mstat = 1 Or mstat = 2 Or mstat = 7) And
                                (ninfes = 0 Or sinfes < 0.000001) Then
                            'Good solution
                        Else
                            ' Leaving here still runs Finally, which releases the GAMS objects,
                            ' but the network keeps its prior values.
                            Exit Sub
                        End If
                    Case 1
                        'Rep. Amount Infeasibility Minimization (RINFMIP)
                        If (sstat = 1 Or sstat = 2 Or sstat = 3 Or sstat = 4) And
                                (mstat = 1 Or mstat = 7) And
                                (ninfes = 0 Or sinfes < 0.000001) Then
                            'Good solution
                        Else
                            Exit Sub
                        End If
                    Case 2
                        'Standard LP
                        If (sstat = 1 Or sstat = 2 Or sstat = 3 Or sstat = 4) And
                                (mstat = 1 Or mstat = 7 Or mstat = 8) And
                                (ninfes = 0 Or sinfes < 0.000001) Then
                            'Good solution
                        Else
                            Exit Sub
                        End If
                End Select

                ' Define The Arrays that define the modified Th,Tc,Thr,Tcs values
                Dim ThDictionary As New Dictionary(Of Guid, Dictionary(Of Integer, Double))
                Dim TcDictionary As New Dictionary(Of Guid, Dictionary(Of Integer, Double))
                Dim ThrDictionary As New Dictionary(Of Guid, Dictionary(Of Integer, Double))
                Dim TcsDictionary As New Dictionary(Of Guid, Dictionary(Of Integer, Double))

                ' Keys(0) is the stream-group GUID text and Keys(1) is the 1-based node number. A
                ' repeated node number makes Add throw, which ends the run before anything is
                ' written.
                Dim ThVariable = _GamsJob.OutDB().GetVariable("Th") 'Retrieve Th,Tc values from result DB
                For Each ThRecord As GAMSVariableRecord In ThVariable
                    Dim _SId As Guid = New Guid(ThRecord.Keys(0))
                    Dim _SNodeNumber As Integer = CInt(ThRecord.Keys(1))
                    Dim _Th As Double = ThRecord.Level
                    If Not ThDictionary.ContainsKey(_SId) Then
                        ThDictionary.Add(_SId, New Dictionary(Of Integer, Double))
                    End If
                    ThDictionary(_SId).Add(_SNodeNumber, _Th)
                Next
                Dim TcVariable = _GamsJob.OutDB().GetVariable("Tc") 'Retrieve Th,Tc values from result DB
                For Each TcRecord As GAMSVariableRecord In TcVariable
                    Dim _SId As Guid = New Guid(CType(TcRecord, GAMSVariableRecord).Keys(0))
                    Dim _SNodeNumber As Integer = CInt(CType(TcRecord, GAMSVariableRecord).Keys(1))
                    Dim _Tc As Double = CType(TcRecord, GAMSVariableRecord).Level
                    If Not TcDictionary.ContainsKey(_SId) Then
                        TcDictionary.Add(_SId, New Dictionary(Of Integer, Double))
                    End If
                    TcDictionary(_SId).Add(_SNodeNumber, _Tc)
                Next

                Dim ThrVariable = _GamsJob.OutDB().GetVariable("Thr") 'Retrieve Thr,Tcs values from result DB
                For Each ThrRecord As GAMSVariableRecord In ThrVariable
                    Dim _SId As Guid = New Guid(ThrRecord.Keys(0))
                    Dim _SNodeNumber As Integer = CInt(ThrRecord.Keys(1))
                    Dim _Thr As Double = ThrRecord.Level
                    If Not ThrDictionary.ContainsKey(_SId) Then
                        ThrDictionary.Add(_SId, New Dictionary(Of Integer, Double))
                    End If
                    ThrDictionary(_SId).Add(_SNodeNumber, _Thr)
                Next

                Dim TcsVariable = _GamsJob.OutDB().GetVariable("Tcs")  'Retrieve Thr,Tcs values from result DB
                For Each TcsRecord As GAMSVariableRecord In TcsVariable
                    Dim _SId As Guid = New Guid(TcsRecord.Keys(0))
                    Dim _SNodeNumber As Integer = CInt(TcsRecord.Keys(1))
                    Dim _Tcs As Double = TcsRecord.Level
                    If Not TcsDictionary.ContainsKey(_SId) Then
                        TcsDictionary.Add(_SId, New Dictionary(Of Integer, Double))
                    End If
                    TcsDictionary(_SId).Add(_SNodeNumber, _Tcs)
                Next
                ' Retrieve HSplit/CSplit Ratio & ID Dictionary for Hot/Cold
                Dim HSplitRatioDictionary As New Dictionary(Of Guid, Double)
                Dim CSplitRatioDictionary As New Dictionary(Of Guid, Double)
                For Each HSplitRatioRecord As GAMSParameterRecord In _GamsJob.OutDB().GetParameter("HSplitRatio")
                    ' Zero ratios are skipped. Keys(2) is the split id, and only the first nonzero
                    ' ratio per split is kept.
                    If HSplitRatioRecord.Value = 0 Then Continue For
                    Dim _HSplitId As New Guid(HSplitRatioRecord.Keys(2))
                    Dim _HSplitRatio As Double = HSplitRatioRecord.Value
                    If Not HSplitRatioDictionary.ContainsKey(_HSplitId) Then HSplitRatioDictionary.Add(_HSplitId, _HSplitRatio)
                Next
                For Each CSplitRatioRecord As GAMSParameterRecord In _GamsJob.OutDB().GetParameter("CSplitRatio")
                    If CSplitRatioRecord.Value = 0 Then Continue For
                    Dim _CSplitId As New Guid(CSplitRatioRecord.Keys(2))
                    Dim _CSplitRatio As Double = CSplitRatioRecord.Value
                    If Not CSplitRatioDictionary.ContainsKey(_CSplitId) Then CSplitRatioDictionary.Add(_CSplitId, _CSplitRatio)
                Next


                'GAMS After process
                _WorkSpace = Nothing

                If _DB IsNot Nothing Then _DB.Dispose()
                _DB = Nothing

                _CpBase = Nothing
                _GamsJob = Nothing

                If _Opt IsNot Nothing Then _Opt.Dispose()
                _Opt = Nothing


                ' Populating all the Values
                ' from the 4 Dictionaries generated
                '  Into the network
                _CurrentNetwork.NetworkBalancingTool.Suspend()
                ' All unknowns are cleared first so each stream below recalculates only pressure.
                ' The unknowns for the final balance are set afterwards.
                For Each Unknowncalculator As UnitUnknownCalculator In _CurrentNetwork.UnknownsCalculators
                    Unknowncalculator.Unknowns.Clear()
                Next

                Dim currentstream As PinchStream = Nothing, currentstreamgroup As StreamGroup = Nothing


                For Each item In _CurrentNetwork.NetworkItems.Values

                    currentstream = TryCast(item, PinchStream)
                    If currentstream Is Nothing Then Continue For

                    currentstream.UnknownCalculator.Unknowns.Clear()
                    currentstream.UnknownCalculator.Unknowns.SetOn(Unknown.Pressure)

                    currentstream.UnknownCalculator.CalculateUnknowns()

                    currentstreamgroup = TryCast(currentstream, StreamGroup)
                    If currentstreamgroup Is Nothing Then Continue For

                    For Each seg In currentstreamgroup.Segments
                        seg.UnknownCalculator.Unknowns.Clear()
                        seg.UnknownCalculator.Unknowns.SetOn(Unknown.Pressure)
                        seg.UnknownCalculator.CalculateUnknowns()
                    Next
                Next

                Dim currentstreamgroup2 As StreamGroup = Nothing

                ' Node numbers must run 1..n without gaps. With nodes 1..4, node 1 sets the
                ' initial temperature, node 4 (equal to Count) sets the final one, and the pairs
                ' (1,2), (2,3), (3,4) set unit inlet and outlet temperatures.
                For Each key In ThDictionary.Keys 'first assign values to the streamgroup initial an final temp (ID = Key)
                    _CurrentNetwork.NetworkItems.TryGetValue(key, currentstreamgroup2)
                    For Each key2 As Integer In ThDictionary(key).Keys 'loop over the dictionary for Th/Tc (NodeNumber)
                        If key2 = 1 Then currentstreamgroup2.InitialTemperature = New Temperature(CType(ThDictionary(key).Item(key2), Decimal), Temperature.Unit.Kelvin)
                        If ThDictionary(key).Count = key2 Then currentstreamgroup2.FinalTemperature = New Temperature(CType(ThDictionary(key).Item(key2), Decimal), Temperature.Unit.Kelvin)
                        ' The last node has no outlet partner, so it only sets the final
                        ' temperature.
                        If Not ThDictionary(key).ContainsKey(key2 + 1) Then Continue For
                        Dim ThranchIUnit = FindIUnitByNodePositionOnTrunk(key, key2)
                        If ThranchIUnit Is Nothing Then Continue For
                        ' Only utility exchangers new to this network are removed. An existing one
                        ' is kept even when its temperatures do not change.
                        If TypeOf ThranchIUnit Is UtilityExchangerConnector AndAlso IsNewNetworkItem(ThranchIUnit.GUID) Then
                            ' A zero temperature change at three decimals marks the exchanger as
                            ' unused. For example, 350.0004 and 350.0001 both round to 350.000.
                            If Math.Round(ThDictionary(key).Item(key2), 3) = Math.Round(ThDictionary(key).Item(key2 + 1), 3) Then
                                'remove utility exchanger
                                _CurrentNetwork.RestartUpdating()
                                _CurrentNetwork.SuspendNetworkTools()

                                Dim uec As UtilityExchangerConnector = CType(ThranchIUnit, UtilityExchangerConnector)
                                ' The utility stream is dropped only if it was also added in this
                                ' network, and it is removed before its exchanger.
                                If IsNewNetworkItem(uec.UtilityStreamId) Then _CurrentNetwork.NetworkItems.Remove(uec.UtilityStreamId)
                                _CurrentNetwork.NetworkItems.Remove(ThranchIUnit.GUID)

                                _CurrentNetwork.SuspendUpdating()
                                ' The removed unit must not receive temperatures.
                                Continue For
                            End If
                        End If
                        SetIUnitTemperatures(ThranchIUnit, key, ThDictionary(key).Item(key2), ThDictionary(key).Item(key2 + 1)) 'Using the key value we change the unit temperature
                    Next

                Next
                For Each key In TcDictionary.Keys

                    _CurrentNetwork.NetworkItems.TryGetValue(key, currentstreamgroup2)
                    For Each key2 As Integer In TcDictionary(key).Keys
                        If key2 = 1 Then currentstreamgroup2.InitialTemperature = New Temperature(CType(TcDictionary(key).Item(key2), Decimal), Temperature.Unit.Kelvin)
                        If TcDictionary(key).Count = key2 Then currentstreamgroup2.FinalTemperature = New Temperature(CType(TcDictionary(key).Item(key2), Decimal), Temperature.Unit.Kelvin)
                        If Not TcDictionary(key).ContainsKey(key2 + 1) Then Continue For
                        Dim Tcranch As IUnit
                        Tcranch = FindIUnitByNodePositionOnTrunk(key, key2)
                        If Tcranch Is Nothing Then Continue For

                        If TypeOf Tcranch Is UtilityExchangerConnector AndAlso IsNewNetworkItem(Tcranch.GUID) Then
                            If Math.Round(TcDictionary(key).Item(key2), 3) = Math.Round(TcDictionary(key).Item(key2 + 1), 3) Then
                                'remove utility exchanger
                                _CurrentNetwork.RestartUpdating()
                                _CurrentNetwork.SuspendNetworkTools()

                                Dim uec As UtilityExchangerConnector = CType(Tcranch, UtilityExchangerConnector)
                                If IsNewNetworkItem(uec.UtilityStreamId) Then _CurrentNetwork.NetworkItems.Remove(uec.UtilityStreamId)
                                _CurrentNetwork.NetworkItems.Remove(Tcranch.GUID)

                                _CurrentNetwork.SuspendUpdating()
                                Continue For
                            End If
                        End If
                        SetIUnitTemperatures(Tcranch, key, TcDictionary(key).Item(key2), TcDictionary(key).Item(key2 + 1))
                    Next
                Next
                ' Branch temperatures are keyed by branch stream id, not by group, so the unit is
                ' found along the branch. Temperatures are attributed to the branch's stream
                ' group. Branch utility exchangers are never removed here.
                For Each key In ThrDictionary.Keys

                    For Each key2 As Integer In ThrDictionary(key).Keys
                        If Not ThrDictionary(key).ContainsKey(key2 + 1) Then Continue For
                        Dim Thrbranch As IUnit
                        Thrbranch = FindIUnitByNodePositionOnBranch(key, key2)

                        If Thrbranch Is Nothing Then Continue For
                        Dim branch As Stream = Nothing
                        'StreamGroup SId
                        Me._CurrentNetwork.NetworkItems.TryGetValue(key, branch)
                        ' The branch exists here because FindIUnitByNodePositionOnBranch returned
                        ' a unit only after finding it.
                        SetIUnitTemperatures(Thrbranch, branch.StreamGroupId, ThrDictionary(key).Item(key2), ThrDictionary(key).Item(key2 + 1))
                    Next
                Next
                For Each key In TcsDictionary.Keys

                    For Each key2 As Integer In TcsDictionary(key).Keys
                        If Not TcsDictionary(key).ContainsKey(key2 + 1) Then Continue For
                        Dim Tcsbranch As IUnit
                        Tcsbranch = Me.FindIUnitByNodePositionOnBranch(key, key2)
                        If Tcsbranch Is Nothing Then Continue For
                        Dim branch As Stream = Nothing
                        Me._CurrentNetwork.NetworkItems.TryGetValue(key, branch)
                        SetIUnitTemperatures(Tcsbranch, branch.StreamGroupId, TcsDictionary(key).Item(key2), TcsDictionary(key).Item(key2 + 1))
                    Next
                Next
                ' Split ratios are applied after all temperatures are set.
                UpdateSplitRatio(HSplitRatioDictionary)
                UpdateSplitRatio(CSplitRatioDictionary)

                ' With temperatures fixed, exchangers solve for area, LMTD and U, utility
                ' exchangers for duty, and energy units for outlet enthalpy. Other calculators are
                ' left with no unknowns.
                For Each unknowncalc As UnitUnknownCalculator In _CurrentNetwork.UnknownsCalculators
                    unknowncalc.Unknowns.Clear()
                    If TypeOf unknowncalc Is ExchangerEditorCalculator Then
                        unknowncalc.Unknowns.SetOn(Unknown.AreaValue)
                        unknowncalc.Unknowns.SetOn(Unknown.LMTD)
                        unknowncalc.Unknowns.SetOn(Unknown.U)
                    ElseIf TypeOf unknowncalc Is UtilityExchangerEditorCalculator Then
                        unknowncalc.Unknowns.SetOn(Unknown.Duty)
                    ElseIf TypeOf unknowncalc Is EnergyEditorCalculator Then
                        unknowncalc.Unknowns.SetOn(Unknown.OutletEnthalpy)
                    End If
                Next
                ' Balancing runs before recalculation, and both run before the balancing tool is
                ' restarted.
                _CurrentNetwork.NetworkBalancingTool.BalanceNetwork()
                _CurrentNetwork.NetworkBalancingTool.RecalculateUnknownCalculators()

                _CurrentNetwork.NetworkBalancingTool.Restart()
                For Each item In _CurrentNetwork.NetworkItems.Values
                    If TypeOf item Is Exchanger Then
                        Dim exchItem As Exchanger = TryCast(item, Exchanger)

                        ' Areas are compared at 0.1 m². 10.04 against 10.0 is not an increase, but
                        ' 10.06 (rounded to 10.1) is. The flag is only ever set here, never
                        ' cleared.
                        If UnitUtil.AreValidNumbers(exchItem.Area, exchItem.OriginalArea) Then
                            If Math.Round(exchItem.Area.Value(Surface.Unit.SquareMetre), 1) >
                                    Math.Round(exchItem.OriginalArea.Value(Surface.Unit.SquareMetre), 1) Then _
                            exchItem.AreaImproved = True
                        End If
                    ElseIf TypeOf item Is IUtilityExchanger Then
                        Dim utilExch As IUtilityExchanger = TryCast(item, IUtilityExchanger)
                        ' Duties are likewise compared at one decimal, and the flag is only ever
                        ' set.
                        If UnitUtil.AreValidNumbers(utilExch.Duty, utilExch.OriginalDuty) Then
                            If Math.Round(utilExch.Duty.Value(HeatLoad.Unit.KiloWatt), 1) >
                                    Math.Round(utilExch.OriginalDuty.Value(HeatLoad.Unit.KiloWatt), 1) Then _
                            utilExch.DutyImproved = True
                        End If
                    End If
                Next
                Dim rootNetwork As OriginalNetwork = _NetworkCreator.GetRootNetworkFct.Invoke(_CurrentNetwork)

                ' These arguments build Decimal.MaxValue, which is stored when there is no root
                ' network to take the existing utility cost from.
                Dim existingUtilityCost As Decimal = New Decimal(-1, -1, -1, False, 0)
                If rootNetwork IsNot Nothing Then existingUtilityCost = rootNetwork.DesignComparisonsTool.CalculateResults.UtilityCost
                ' The network must be a RetrofitNetwork. Otherwise the cast throws to the caller,
                ' and diagnosis, validation and results are skipped.
                CType(_CurrentNetwork, RetrofitNetwork).ExistingAnnualUtilityCost = existingUtilityCost

                ' Updating is restarted before diagnosis and validation so they see the written
                ' values.
                _CurrentNetwork.RestartUpdating()
                updatingSuspended = False
                _CurrentNetwork.TargetingTool.RecalculateDiagnosis()

                _CurrentNetwork.StreamsValidationTool.ValidateNetwork()
                _CurrentNetwork.GridValidationTool.ValidateNetwork()
                _CurrentNetwork.EconomicValidationTool.ValidateNetwork()
                _RetrofitOption.NetworkResults = _CurrentNetwork.DesignComparisonsTool.CalculateResults

                Dim iunit As IUnit = Nothing
                ' Penalty and cross-pinch values are copied only when the modified or added
                ' exchanger is still in the network.
                _CurrentNetwork.NetworkItems.TryGetValue(_RetrofitOption.ModifiedOrAddedHxId, iunit)

                If iunit IsNot Nothing Then
                    _RetrofitOption.NetworkResults.MatchPenalty = iunit.MatchPenalty.Clone
                    _RetrofitOption.NetworkResults.CrossPinch = iunit.CrossPinch.Clone
                End If

            Catch ex As Exception
                Throw
            Finally
                ' Finally runs on every exit, including the early status returns, and releases the
                ' GAMS objects a second time if they were not already released.
                Dim gdxFilePath As Object = workingDirectory & "\_gams_net_gdb0.gdx"
                Dim gdxFolderPath As Object = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\PinchII GDXs"

                'GAMS After process

                If _DB IsNot Nothing Then _DB.Dispose()
                _DB = Nothing

                _CpBase = Nothing
                _GamsJob = Nothing

                If _Opt IsNot Nothing Then _Opt.Dispose()
                _Opt = Nothing

                _WorkSpace = Nothing

                ' RestartUpdating restarts every network tool, the balancing tool among them.
                If updatingSuspended Then _CurrentNetwork.RestartUpdating()
            End Try
        End Sub

        ''' <summary>
        ''' Dispose les ressources gérées et non gérées utilisées par cette instance.
        ''' </summary>
        ''' <param name="disposing">Flag utilisé pour savoir si le garbage collector est en train de disposer cette classe ou si c'est laps par l'utilisateur. N'a pour effet que de protéger les éléments gérés lorsque les objets non gérés sont disposés</param>
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' Repeated calls do nothing once _DisposedValue is set. Managed GAMS objects are
            ' disposed only when called with disposing = True.
            If Not Me._DisposedValue Then
                If disposing Then
                    ' L'objet est libéré par l'utilisateur, dispose les objets managés
                    If Me._Opt IsNot Nothing Then Me._Opt.Dispose()
                    If _DB IsNot Nothing Then _DB.Dispose()
                End If

                Me._WorkSpace = Nothing
                Me._CpBase = Nothing
                Me._GamsJob = Nothing
                Me._Opt = Nothing
                Me._DB = Nothing
            End If
            Me._DisposedValue = True
        End Sub

        ''' <summary>
        ''' Dispose les ressources gérées et non gérées utilisées par cette instance
        ''' </summary>
        ''' <remarks>
        ''' Ne pas modifier ce code. Insérez le code de nettoyage dans la méthode Dispose(ByVal disposing As Boolean).
        ''' </remarks>
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Ne changez pas ce code. Insérez le code de nettoyage dans la méthode Dispose(ByVal disposing As Boolean).
            Me.Dispose(True)

            GC.SuppressFinalize(Me)
        End Sub

        ''' <summary>
        ''' Returns the unit at the 1-based nodePosition among the units after the branch, counting
        ''' only streams connected to a unit. It returns Nothing at a fork, on reaching the trunk,
        ''' or when nodePosition exceeds the unit count.
        ''' </summary>
        Private Function FindIUnitByNodePositionOnBranch(ByVal branchId As Guid, ByVal nodePosition As Integer) As IUnit
            Dim branch As Stream = Nothing
            Me._CurrentNetwork.NetworkItems.TryGetValue(branchId, branch)
            If branch Is Nothing Then Return Nothing
            'Check for connection with bypass
            'because the algorithm is different.
            If Me.IsBypassMergingPoint(branch.To) Then Return Nothing

            Dim currentNodePosition As Integer = 1

            Dim nextStreams As List(Of Stream) = Me._CurrentNetwork.FindNextStreams(branch)
            While nextStreams.Count = 1
                If nextStreams(0).TrunkBranchOrBypass = TrunkBranchOrBypass.Trunk Then Return Nothing
                If Me._CurrentNetwork.IsStreamConnectedToIUnit(nextStreams(0)) Then
                    If currentNodePosition = nodePosition Then
                        Return Me.FindIUnitByStream(nextStreams(0))
                    Else
                        currentNodePosition += 1
                    End If
                End If
                nextStreams = Me._CurrentNetwork.FindNextStreams(nextStreams(0))
            End While
            Return Nothing
        End Function

#End Region 'Methods

    End Class
End Namespace
