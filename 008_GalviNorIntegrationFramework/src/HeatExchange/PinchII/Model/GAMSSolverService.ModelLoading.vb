' Helpers that classify the streams and connectors of the current network by trunk, branch or
' bypass role, check whether an item is absent from the initial network, build GAMS data-loading
' text and write solved temperatures back into unit calculators. The topology checks read
' _CurrentNetwork through FindPreviousStreams, FindNextStreams, FindStreamsByToConnector and
' FindStreamsByFromConnector. IsNewNetworkItem instead compares against the root of
' _NetworkCreator.InitialNetwork. The two loading methods return $load blocks that differ only in
' their segmentation symbols. SetIUnitTemperatures picks its target from the calculator type found
' for a unit and stores every value in Kelvin.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Controller
Imports GalviNor.Units
Imports MigraDocCore.DocumentObjectModel

Namespace HeatExchange.PinchII.Model
    Partial Public Class GAMSSolverService
        Implements IDisposable

#Region " Fields "


#End Region 'Fields


#Region " Methods "

        ''' <summary>
        ''' Indicates whether the given branch stream is connected to trunk from the left or right (trunk on right or on left)
        ''' Tests the first and last stream of the branch.
        ''' </summary>
        ''' <param name="branch">The branch to test.</param>
        ''' <returns>True if conected to trunk.</returns>
        Private Function IsBranchConnectToTrunk(ByVal branch As Stream) As Boolean

            ' A null branch is a caller error, so it throws rather than returning False.
            If branch Is Nothing Then Throw New ArgumentNullException()

            Dim branchFirstStream As Stream

            ' First tests the upstream side: if the first stream feeding the branch is Trunk, the
            ' branch leaves the trunk there. Only index 0 is checked, even when several streams
            ' feed the branch.
            Dim streams As List(Of Stream) = _CurrentNetwork.FindPreviousStreams(branch)
            If streams.Count > 0 AndAlso streams(0).TrunkBranchOrBypass = TrunkBranchOrBypass.Trunk Then
                Return True
            Else 'last stream
                ' Otherwise tests the downstream side: the variable takes the result of
                ' FindLastBranchStream, and the streams that follow it are examined. If that
                ' lookup returns Nothing, the method falls through to False.
                branchFirstStream = FindLastBranchStream(branch)

                If branchFirstStream IsNot Nothing Then
                    streams = _CurrentNetwork.FindNextStreams(branchFirstStream)
                    ' As upstream, only the first following stream decides: Trunk there means the
                    ' branch rejoins the trunk.
                    If streams.Count > 0 AndAlso streams(0).TrunkBranchOrBypass = TrunkBranchOrBypass.Trunk Then
                        Return True
                    End If
                End If
            End If
            'IF WE ARE HERE : NOT A TRUNK BRANCH

            Return False

        End Function

        ''' <summary>
        ''' True only when exactly two streams enter the connector and at least one of them is
        ''' Bypass. For example, a trunk plus a bypass gives True, while three inputs give False
        ''' even if one is a bypass.
        ''' </summary>
        Private Function IsBypassMergingPoint(ByVal mergingPointId As Guid) As Boolean

            Dim flows As List(Of Stream) = _CurrentNetwork.FindStreamsByToConnector(mergingPointId)

            If flows.Count <> 2 Then
                Return False
            Else

                For Each s As Stream In flows

                    If s.TrunkBranchOrBypass = TrunkBranchOrBypass.Bypass Then
                        Return True
                    End If
                Next

            End If
            Return False
        End Function


        ''' <summary>
        ''' The result depends only on how many streams enter the connector and their roles. Three
        ''' or more inputs always give True, whatever their roles. Exactly two give True only if
        ''' both are Branch, so a trunk plus a branch gives False. Zero or one input gives False.
        ''' </summary>
        Private Function IsMergingPointWithoutBypass(ByVal pointId As Guid) As Boolean

            Dim inputStreams As List(Of Stream) = _CurrentNetwork.FindStreamsByToConnector(pointId)

            If inputStreams.Count = 1 Then
                Return False
            ElseIf inputStreams.Count = 2 AndAlso inputStreams(0).TrunkBranchOrBypass = TrunkBranchOrBypass.Branch AndAlso inputStreams(1).TrunkBranchOrBypass = TrunkBranchOrBypass.Branch Then
                Return True
            ElseIf inputStreams.Count > 2 Then
                Return True
            Else
                Return False
            End If

        End Function


        ''' <summary>
        ''' The root network is found by passing the initial network to the GetRootNetworkFct
        ''' delegate. If no root network comes back, the item is reported as not new, so nothing
        ''' counts as added when there is nothing to compare with.
        ''' </summary>
        Private Function IsNewNetworkItem(ByVal itemId As Guid) As Boolean

            Dim iniNetwork As ADesignNetwork = _NetworkCreator.GetRootNetworkFct.Invoke(_NetworkCreator.InitialNetwork)

            If iniNetwork Is Nothing Then
                Return False
            End If

            ' Being new means only that the id is not a key of the root network's NetworkItems.
            ' The current network is not consulted.
            If iniNetwork.NetworkItems.ContainsKey(itemId) Then
                Return False
            End If

            Return True

        End Function

        ''' <summary>
        ''' Mirrors IsMergingPointWithoutBypass but counts the streams leaving the connector. Three
        ''' or more outputs give True, two give True only if both are Branch, and fewer give False.
        ''' </summary>
        Private Function IsSplittingPointWithoutBypass(ByVal pointId As Guid) As Boolean

            Dim outputStreams As List(Of Stream) = _CurrentNetwork.FindStreamsByFromConnector(pointId)

            If outputStreams.Count = 1 Then
                Return False
            ElseIf outputStreams.Count = 2 AndAlso outputStreams(0).TrunkBranchOrBypass = TrunkBranchOrBypass.Branch AndAlso outputStreams(1).TrunkBranchOrBypass = TrunkBranchOrBypass.Branch Then
                Return True
            ElseIf outputStreams.Count > 2 Then
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Returns the data loading statements, with the segmentation data
        ''' </summary>
        Private Function LoadModelWithSegmentationData() As String

            ' The XElement only holds text. Its name plays no part, since Value returns the text
            ' content alone.
            Dim _model As New XElement("a")

            ' The GAMS text aborts compilation if the gdxincname control variable is not set. It
            ' then opens that GDX file, loads each listed symbol and closes the file with the
            ' final $gdxin. Every symbol named must exist in the GDX file. This version loads the
            ' segmentation sets (such as mm, nn and the smm and snn families) and the per-segment
            ' temperatures and heat capacities (TShmm, TThmm, cphs, TScnn, TTcnn, cpcs).
            _model.Add(
"
$if not set gdxincname $abort 'no include file name for data file provided'
$gdxin %gdxincname%
$onMulti
$load i j ii jj k l kk ll u r s rr ss mm nn  
$load HBYP CBYP HSPLIT CSPLIT HBR CBR HBR2 CBR2
$load  m mshp mscp mshc c cs h hs cr
$load lasth lastc lastsh lastsc lastmmr lastnns lastimm lastjnn 
$load firstk firstl firstkk firstll firstimm firstjnn firstrmm firstsnn
$load sk spk sj spj skk spkk sjj spjj smm snn smmr snns smmp snnp smmpr snnps  OrgStR OrgStS PUi Puj PUr PUs
$load LinkedStrii LinkedStrjj LinkedStrij LinkedStrji
$load min_CU_Sav min_HU_Sav max_PBP
$load Apex 
$load Apsaex
$load Apsbex
$load Apscex
$load Ahex
$load Ahsex
$load Acex
$load Acsex
$load hh
$load hc
$load hu
$load hhr
$load hcs
$load TShmm
$load TThmm
$load cphs
$load TScnn
$load TTcnn
$load cpcs
$load Fhin
$load Fcin
$load Fhbyp
$load Fcbyp
$load Tin
$load Tout
$load AUC
$load sigma
$load EMATij
$load EMATui
$load EMATuj
$load c6ij
$load c6is
$load c6rj
$load c6rs
$load c6uj
$load c6us
$load c6ui
$load c6ur
$load c7ij
$load c7is
$load c7rj
$load c7rs
$load c7uj
$load c7us
$load c7ui
$load c7ur
$load FixCostij
$load FixCostis 
$load FixCostrj
$load FixCostrs
$load FixCostuj
$load FixCostus
$load FixCostui
$load FixCostur
$load Exist_Util_Cost
$load QPUiEx
$load QPUjEx
$load QPUrEx
$load QPUsEx
$load c1ujl
$load c1uik
$load parInv
$load ParH
$load ParC
$load ParPBP
$load Investment_Limit
$load FTBio
$load FTBjo
$load FTBii
$load FTBji
$load x1 x2 x3 x4 x5 x6 x7
$load Q_Hot_Exis Q_Cold_Exis
$load re se rn sn sb rb
$load x8h x8c x8r x8s Thfx Tcfx Thrfx Tcsfx
$gdxin
                   ")


            ' Value returns the concatenated text, including the leading line break and trailing
            ' spaces of the literal.
            Return _model.Value

        End Function

        ''' <summary>
        ''' Returns the data loading statements, without the segmentation data
        ''' </summary>
        Private Function LoadModelWithoutSegmentationData() As String

            ' As in the segmented version, the element serves only as a text holder.
            Dim _model As New XElement("a")

            ' Same structure as the segmented block, but without the mm and nn sets and their
            ' first, last and s-indexed symbols. Instead it loads whole-stream temperatures and
            ' heat capacities (TTh, TTc, TSh, TSc, cph, cpc).
            _model.Add(
"
$if not set gdxincname $abort 'no include file name for data file provided'
$gdxin %gdxincname%
$onMulti
$load i j ii jj k l kk ll u r s rr ss 
$load HBYP CBYP HSPLIT CSPLIT HBR CBR HBR2 CBR2
$load  m mshp mscp mshc c cs h hs cr
$load lasth lastc lastsh lastsc
$load firstk firstl firstkk firstll 
$load sk spk sj spj skk spkk sjj spjj  OrgStR OrgStS PUi Puj PUr PUs
$load LinkedStrii LinkedStrjj LinkedStrij LinkedStrji
$load min_CU_Sav min_HU_Sav max_PBP
$load Apex 
$load Apsaex
$load Apsbex
$load Apscex
$load Ahex
$load Ahsex
$load Acex
$load Acsex
$load hh
$load hc
$load hu
$load hhr
$load hcs
$load Fhin
$load Fcin
$load Fhbyp
$load Fcbyp
$load Tin
$load Tout
$load AUC
$load sigma
$load EMATij
$load EMATui
$load EMATuj
$load c6ij
$load c6is
$load c6rj
$load c6rs
$load c6uj
$load c6us
$load c6ui
$load c6ur
$load c7ij
$load c7is
$load c7rj
$load c7rs
$load c7uj
$load c7us
$load c7ui
$load c7ur
$load FixCostij
$load FixCostis 
$load FixCostrj
$load FixCostrs
$load FixCostuj
$load FixCostus
$load FixCostui
$load FixCostur
$load Exist_Util_Cost
$load QPUiEx
$load QPUjEx
$load QPUrEx
$load QPUsEx
$load c1ujl
$load c1uik
$load parInv
$load ParH
$load ParC
$load ParPBP
$load Investment_Limit
$load FTBio
$load FTBjo
$load FTBii
$load FTBji
$load x1 x2 x3 x4 x5 x6 x7
$load Q_Hot_Exis Q_Cold_Exis
$load re se rn sn sb rb
$load TTh TTc TSh TSc
$load cph cpc
$load  x8h x8c x8r x8s Thfx Tcfx Thrfx Tcsfx
$gdxin
                   ")


            Return _model.Value

        End Function

        ''' <summary>
        ''' tin and tout are taken as Kelvin values. A Nothing unit returns silently, and a
        ''' calculator of any type not handled below is left unchanged.
        ''' </summary>
        Private Sub SetIUnitTemperatures(ByVal iExchanger As IUnit, ByVal streamGroupId As Guid, ByVal tin As Double, ByVal tout As Double)

            If iExchanger Is Nothing Then
                Return
            End If

            Dim iExUnknownsCalculator As UnitUnknownCalculator = _CurrentNetwork.FindUnknownsCalculatorByIUnitId(iExchanger.GUID)

            ' For a utility exchanger only the process side is set, and streamGroupId is not used.
            If TypeOf iExUnknownsCalculator Is UtilityExchangerEditorCalculator Then

                Dim iExcalc As UtilityExchangerEditorCalculator = DirectCast(iExUnknownsCalculator, UtilityExchangerEditorCalculator)

                iExcalc.ProcessTin = New GalviNor.Units.Temperature(tin, Temperature.Unit.Kelvin)
                iExcalc.ProcessTout = New GalviNor.Units.Temperature(tout, Temperature.Unit.Kelvin)

            ElseIf TypeOf iExUnknownsCalculator Is ExchangerEditorCalculator Then

                Dim iExcalc As ExchangerEditorCalculator = DirectCast(iExUnknownsCalculator, ExchangerEditorCalculator)

                ' The stream group decides which side of a process exchanger gets the values. Cold
                ' is compared first, then hot. If neither side matches, nothing is written.
                If iExcalc.ColdStream.StreamGroupId = streamGroupId Then

                    iExcalc.ColdTin = New GalviNor.Units.Temperature(tin, Temperature.Unit.Kelvin)
                    iExcalc.ColdTout = New GalviNor.Units.Temperature(tout, Temperature.Unit.Kelvin)

                ElseIf iExcalc.HotStream.StreamGroupId = streamGroupId Then

                    iExcalc.HotTin = New GalviNor.Units.Temperature(tin, Temperature.Unit.Kelvin)
                    iExcalc.HotTout = New GalviNor.Units.Temperature(tout, Temperature.Unit.Kelvin)

                End If

            ElseIf TypeOf iExUnknownsCalculator Is EnergyEditorCalculator Then

                ' An energy editor calculator has a single Tin and Tout pair, so both are set
                ' directly.
                Dim iExcalc As EnergyEditorCalculator = DirectCast(iExUnknownsCalculator, EnergyEditorCalculator)

                iExcalc.Tin = New GalviNor.Units.Temperature(tin, Temperature.Unit.Kelvin)
                iExcalc.Tout = New GalviNor.Units.Temperature(tout, Temperature.Unit.Kelvin)

            ElseIf TypeOf iExUnknownsCalculator Is EnvironmentCalculator Then

                ' For environment units the values go into the network items rather than a
                ' calculator. The unit is cast to EnvironmentConnector to get its effluent stream,
                ' and the stream's group is looked up by StreamGroupId.
                Dim effluent As Stream = Nothing
                Dim effluentStreamGroup As EffluentStreamGroup = Nothing

                _CurrentNetwork.NetworkItems.TryGetValue(DirectCast(iExchanger, EnvironmentConnector).StreamId, effluent)
                _CurrentNetwork.NetworkItems.TryGetValue(effluent.StreamGroupId, effluentStreamGroup)

                ' The effluent stream receives both its initial and final temperature, while its
                ' group receives only the final one.
                effluent.InitialTemperature = New GalviNor.Units.Temperature(tin, Temperature.Unit.Kelvin)
                effluent.FinalTemperature = New GalviNor.Units.Temperature(tout, Temperature.Unit.Kelvin)

                effluentStreamGroup.FinalTemperature = New GalviNor.Units.Temperature(tout, Temperature.Unit.Kelvin)


            End If

        End Sub

#End Region 'methods

    End Class


End Namespace
