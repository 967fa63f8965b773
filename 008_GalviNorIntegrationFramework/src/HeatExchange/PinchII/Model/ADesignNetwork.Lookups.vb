Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Utility

Imports GalviNor.Units
Imports GalviNor.Util.Collections
Imports GalviNor.Physics.Refrigerants

Namespace HeatExchange.PinchII.Model

    Partial Public MustInherit Class ADesignNetwork : Inherits ANetwork

#Region "Methods "

        ''' <summary>
        ''' Find Temperatures Binder
        ''' </summary>
        ''' <param name="streamConnector">Stream Connector we wants to know if the path cross a TemperaturesBinder.</param>
        ''' <returns>TemperaturesBinder</returns>
        ''' <remarks></remarks>
        Private Function CrossesTemperaturesBinderPath( _
        ByVal streamConnector As StreamConnector) As TemperaturesBinder

            If streamConnector Is Nothing Then Throw New ArgumentNullException("streamConnector")

            For Each tmpTemperaturesBinder As TemperaturesBinder In Me.TemperaturesBinders

                ' The first binder whose path crosses the connector wins. Later binders are not
                ' checked.
                If tmpTemperaturesBinder.CrossesPath(streamConnector) Then Return tmpTemperaturesBinder

            Next

            Return Nothing

        End Function

        ''' <summary>
        ''' Indicates if this instance and a specified object are equal.
        ''' </summary>
        ''' <param name="other">The object this instance is compared to.</param>
        ''' <returns>
        ''' True if this instance and <paramref name="other"/> are equal, false otherwise.
        ''' </returns>
        Public Overrides Function Equals(ByVal other As Object) As Boolean

            ' TypeOf is False for Nothing, so a null argument never reaches the cast or the
            ' comparisons below.
            If Not TypeOf other Is ADesignNetwork Then Return False

            Dim otherNetwork As ADesignNetwork = TryCast(other, ADesignNetwork)

            If Not Me._CoolerHeaterInsallationConstraints.Equals(otherNetwork.CoolerHeaterInstallationConstraints) Then Return False
            ' Optional parts match when both sides are Nothing, or when both are set and equal.
            ' A part set on only one side makes the networks differ.
            If Not Object.Equals(Me._EconomicsTool, otherNetwork.EconomicsTool) Then Return False
            If Not Object.Equals(Me._EconomicValidationTool, otherNetwork.EconomicValidationTool) Then Return False
            If Not Object.Equals(Me._GridValidationTool, otherNetwork.GridValidationTool) Then Return False
            If Not Object.Equals(Me._NetworkBalancingTool, otherNetwork.NetworkBalancingTool) Then Return False
            If Not Me._MatchConstraints.Equals(otherNetwork.MatchConstraints) Then Return False
            If Not Me.OptimizationMode.Equals(otherNetwork.OptimizationMode) Then Return False
            If Not Object.Equals(Me.StreamsTemperatureLinks, otherNetwork.StreamsTemperatureLinks) Then Return False
            If Not Object.Equals(Me._StreamsValidationTool, otherNetwork.StreamsValidationTool) Then Return False
            If Not Object.Equals(Me.TemperaturesBinders, otherNetwork.TemperaturesBinders) Then Return False
            If Not Object.Equals(Me.UnknownsCalculators, otherNetwork.UnknownsCalculators) Then Return False

            ' The base comparison runs last, after all design-specific parts have matched.
            Return MyBase.Equals(other)

        End Function

        ''' <summary>
        ''' Find corresponding branch merging point identifier.
        ''' </summary>
        ''' <param name="startingStream">Stream we start to search from.</param>
        ''' <param name="splittingPointId">Branch splitting point identifier.</param>
        ''' <returns>The corresponding branch merging point id. Guid.Empty if not found.</returns>
        Private Function FindCorrespondingMergingPointId( _
        ByVal splittingPointId As Guid, _
        ByVal startingStream As Stream) As Guid

            If startingStream Is Nothing Then Return Guid.Empty
            If startingStream.From <> splittingPointId Then Return Guid.Empty
            If Not Me.IsSplittingPoint(splittingPointId) Then Return Guid.Empty

            Dim splittingPointsCount As Int32 = 0 'compteur qui incremente chaque fois un splitpoint est trouve.
            Dim mergingPointsCount As Int32 = 0 'compteur qui incremente chaque fois un mergepoint est trouve.

            Dim nextStreams As List(Of Stream) = Nothing
            Dim currentStream As Stream = startingStream

            Do
                ' The merge check runs before the counters are updated. A merge closes the
                ' starting split only when every nested split passed so far has already been
                ' closed. For example, from split S0 the walk passes split S1 (splits = 1), then
                ' merge M1 (merges 0 ≠ 1, so merges becomes 1), then merge M0 (1 = 1), so M0 is
                ' returned.
                If Me.IsMergingPoint(currentStream.To) And splittingPointsCount = mergingPointsCount Then Return currentStream.To
                If Me.IsMergingPoint(currentStream.To) Then mergingPointsCount += 1
                If Me.IsSplittingPoint(currentStream.To) Then splittingPointsCount += 1

                nextStreams = Me.FindNextStreams(currentStream)
                If (nextStreams.Count > 0) Then
                    ' Only the first next stream is followed, so at a nested split the walk goes
                    ' down one sub-branch. The counters are what lead it back to the right merge.
                    currentStream = nextStreams(0)
                Else
                    ' A dead end before the matching merge returns Guid.Empty.
                    Return Guid.Empty
                End If

            Loop While Not currentStream Is Nothing

            Return Guid.Empty

        End Function

        ''' <summary>
        ''' Finds exchanger by exchanger connector.
        ''' </summary>
        Public Function FindExchangerByExchangerConnector(ByVal exchangerConnectorId As Guid) As Exchanger
            Dim tmpINetworkItem As INetworkItem = Nothing
            ' TryGetValue leaves the variable as Nothing when the id is absent, so the TryCast
            ' fails and Nothing is returned.
            Me.NetworkItems.TryGetValue(exchangerConnectorId, tmpINetworkItem)
            Dim exchangerConnector As ExchangerConnector = TryCast(tmpINetworkItem, ExchangerConnector)
            If exchangerConnector Is Nothing Then Return Nothing
            Dim tmpExchanger As Exchanger

            For Each item As INetworkItem In Me.NetworkItems.Values
                If TypeOf item Is Exchanger Then
                    tmpExchanger = DirectCast(item, Exchanger)
                    If tmpExchanger Is Nothing Then Continue For
                    ' An exchanger is linked to the connector through either end. The first one
                    ' found in the items wins.
                    If tmpExchanger.To = exchangerConnector.GUID Or tmpExchanger.From = exchangerConnector.GUID Then Return tmpExchanger
                End If
            Next

            Return Nothing
        End Function

        ''' <summary>
        ''' Finds exchangers having one side on a specified stream group.
        ''' </summary>
        ''' <param name="streamGroupId">The stream group identifier to find exchangers from.</param>
        ''' <returns>All exchangers connected by one line on a stream having a specified stream group identifier.</returns>
        Public Function FindExchangersByStreamGroup(ByVal streamGroupId As Guid) As IEnumerable(Of Exchanger)
            Dim lstFoundExchangers As New List(Of Exchanger)

            ' An exchanger is added once per matching stream, with no de-duplication. An exchanger
            ' reached from two streams of the group therefore appears twice.
            For Each tmpItem As IStreamGroupItem In Me.GetStreamGroupItems(streamGroupId)
                Dim tmpStream As Stream = TryCast(tmpItem, Stream)
                If tmpStream Is Nothing Then Continue For

                ' Streams with no label connector, or whose connector is not an
                ' ExchangerConnector, are skipped.
                Dim exchangerConnector As ExchangerConnector = TryCast(FindStreamLabelConnectorByStream(tmpStream.GUID), ExchangerConnector)
                If exchangerConnector Is Nothing Then Continue For

                Dim tmpFoundExchanger As Exchanger = Me.FindExchangerByExchangerConnector(exchangerConnector.GUID)
                If tmpFoundExchanger Is Nothing Then Continue For

                lstFoundExchangers.Add(tmpFoundExchanger)
            Next

            Return lstFoundExchangers

        End Function

        ''' <summary>
        ''' Finds the first stream of a stream group (previous streams where this stream is the only previous stream).
        ''' </summary>
        ''' <param name="streamGroupId">The identifier of stream group containing all streams.</param>
        ''' <returns>The first stream (without previous stream). Null if not found.</returns>
        Public Function FindFirstStream(ByVal streamGroupId As Guid) As Stream
            Dim foundStream As Stream = Nothing
            Dim foundPrevStreams As Collections.Generic.IEnumerable(Of Stream) = Nothing

            For Each tmpItem As IStreamGroupItem In Me.GetStreamGroupItems(streamGroupId)
                foundStream = TryCast(tmpItem, Stream)
                If foundStream Is Nothing Then Continue For

                ' Only streams whose TrunkBranchOrBypass value is 0 are candidates, so branch and
                ' bypass streams are never returned.
                If foundStream.TrunkBranchOrBypass <> 0 Then Continue For

                foundPrevStreams = Me.FindPreviousStreams(foundStream)

                ' If several candidates have no previous stream, the first one in NetworkItems
                ' enumeration order is returned.
                If foundPrevStreams Is Nothing OrElse foundPrevStreams.Count = 0 Then Return foundStream
            Next

            Return Nothing

        End Function

        ''' <summary>
        ''' Finds the last stream of a stream group (next streams where this stream is the only next stream).
        ''' </summary>
        ''' <param name="streamGroupId">The identifier of stream group containing all streams.</param>
        ''' <returns>The last stream (without next stream). Null if not found.</returns>
        Public Function FindLastStream(ByVal streamGroupId As Guid) As Stream
            Dim foundStream As Stream = Nothing
            Dim foundNextStreams As Generic.IEnumerable(Of Stream) = Nothing

            For Each tmpItem As IStreamGroupItem In Me.GetStreamGroupItems(streamGroupId)
                foundStream = TryCast(tmpItem, Stream)
                If foundStream Is Nothing Then Continue For

                ' Only streams whose TrunkBranchOrBypass value is 0 are candidates. If several
                ' have no next stream, the first one in enumeration order wins.
                If foundStream.TrunkBranchOrBypass <> 0 Then Continue For

                foundNextStreams = Me.FindNextStreams(foundStream)
                If (foundNextStreams Is Nothing) OrElse (foundNextStreams.Count = 0) Then Return foundStream
            Next

            Return Nothing
        End Function

        ''' <summary>
        ''' Find last unit just before the merging point. 
        ''' </summary>
        ''' <param name="streamGroupId">Stream group ID.</param>
        ''' <returns>Last unit or NULL if the stream group does not really end with a unit.</returns>
        Public Function FindLastUnit(ByVal streamGroupId As Guid) As IUnit
            'Recuperer le dernier stream du stream group (dont l'exchanger, si c'est un branch, ne pointe pas sur le join) 
            Dim lastStream As Stream = Me.FindLastStream(streamGroupId)
            If lastStream Is Nothing Then Return Nothing 'Only if ressources are disaligned

            'Si le From du stream est un join (mergePoint) alors pas d'iunit
            If Me.IsMergingPoint(lastStream.From) Then Return Nothing 'dernier stream est stream d'un branch qui se termine par un join

            'si le stream a un stream precedent
            Dim aPrevStreamList As List(Of Stream) = Me.FindPreviousStreams(lastStream)
            ' Zero or several previous streams means a split, a join or the start of the chain, so
            ' there is no single unit.
            If aPrevStreamList.Count <> 1 Then Return Nothing 'Le prev stream n'a pas de iunit car ce soit une task, un split ou un merge)

            Dim streamLabelConnectorCandidate As IStreamLabelConnector

            streamLabelConnectorCandidate = Me.FindStreamLabelConnectorByStream(aPrevStreamList.Item(0).GUID)

            ' Only direct IUnit connectors count here. An ExchangerConnector is not resolved to
            ' its Exchanger, unlike in GetPreviousIUnit.
            If TypeOf streamLabelConnectorCandidate Is IUnit Then Return streamLabelConnectorCandidate 'Unit found!

            Return Nothing

        End Function

        ''' <summary>
        ''' Finds the next streams on the same branch as the specified branch stream.
        ''' </summary>
        Public Function FindSameBranchNextStreams(ByVal streamBranch As Stream) As IEnumerable(Of Stream)
            Dim result As New List(Of Stream)
            If streamBranch Is Nothing Then Return result
            If streamBranch.TrunkBranchOrBypass <> TrunkBranchOrBypass.Branch Then Return result
            'Takes the stream next to the branch.
            Dim streamNextToBranch As List(Of Stream) = FindNextStreams(streamBranch)
            'Takes all the streams that go to the join of it.
            Dim aStreamsToBranchJoin As List(Of Stream) = FindStreamsByToConnector(streamBranch.To)
            Dim havingTentativeRecursiveOnce As Boolean = False
            ' A branch stream that itself ends at a merging point has no successors on the branch,
            ' so the walk is skipped.
            If IsMergingPoint(streamBranch.To) Then
                streamNextToBranch = Nothing
            End If


            ' The loop ends once the current connector is reached by more than one stream, which
            ' is the join where this branch ends.
            While Not aStreamsToBranchJoin.Count > 1

                If streamNextToBranch Is Nothing Then Exit While 'C,est la fin
                'Si ce n'est pas un seul stream mun par la sortie du branch
                If streamNextToBranch.Count > 1 Then

                    Dim aSameBranchOtherStreamList As New List(Of Stream)
                    Dim lastSameBranchStreamItem As Stream = Nothing
                    'Sauve le stream le plus loin que la Branch peut avoir dans les traces du split face au soin...
                    For i As Int32 = 0 To streamNextToBranch.Count - 1
                        aSameBranchOtherStreamList = FindSameBranchStreams(streamNextToBranch(i))
                        For j As Int32 = 0 To aSameBranchOtherStreamList.Count - 1
                            If Not result.Contains(aSameBranchOtherStreamList(j)) Then result.Add(aSameBranchOtherStreamList(j))
                            ' Only the last stream of the first sub-branch is kept as the point to
                            ' continue from.
                            If i = 0 And j = aSameBranchOtherStreamList.Count - 1 Then lastSameBranchStreamItem = aSameBranchOtherStreamList(j)
                        Next
                    Next
                    streamNextToBranch = FindNextStreams(lastSameBranchStreamItem)
                    ' The list is reset to hold at most one stream, so the loop condition passes
                    ' and the walk resumes after the nested merge.
                    aStreamsToBranchJoin.Clear()
                    If streamNextToBranch IsNot Nothing AndAlso streamNextToBranch.Count > 0 Then aStreamsToBranchJoin.Add(streamNextToBranch(0))

                Else
                    If streamNextToBranch.Count = 0 Then Exit While
                    ' A non-branch stream after the branch means the branch is finished.
                    If Not streamNextToBranch.Item(0).TrunkBranchOrBypass = TrunkBranchOrBypass.Branch Then Exit While 'sauve le steam si c'eest encore une branch
                    result.Add(streamNextToBranch.Item(0)) 'Un seul stream suivant la sortie du branch

                    ' A merge ends the walk unless the stream before it ended at a split. In that
                    ' case the merge closes that nested split and the walk goes on.
                    If IsMergingPoint(streamNextToBranch.Item(0).To) And Not havingTentativeRecursiveOnce Then Exit While
                    ' This flag is overwritten on every step, so it only affects the very next
                    ' merge.
                    havingTentativeRecursiveOnce = IsSplittingPoint(streamNextToBranch.Item(0).To)

                    aStreamsToBranchJoin = FindStreamsByToConnector(streamNextToBranch.Item(0).To)
                    streamNextToBranch = FindNextStreams(streamNextToBranch.Item(0))
                End If

            End While

            Return result
        End Function

        ''' <summary>
        ''' Finds the previous streams on the same branch as the specified branch stream.
        ''' </summary>
        Public Function FindSameBranchPreviousStreams(ByVal streamBranch As Stream) As IEnumerable(Of Stream)
            Dim result As New List(Of Stream)
            If streamBranch Is Nothing Then Return result
            If streamBranch.TrunkBranchOrBypass <> TrunkBranchOrBypass.Branch Then Return result
            'Takes the previous streams of the branch.
            Dim streamPreviousToBranch As List(Of Stream) = FindPreviousStreams(streamBranch)
            'Takes all the streams that leave the split of it.
            Dim aStreamsFromBranchSplit As List(Of Stream) = FindStreamsByFromConnector(streamBranch.From)
            Dim havingTentativeRecursiveOnce As Boolean = False
            ' A branch stream that itself starts at a splitting point has no predecessors on the
            ' branch, so the walk is skipped.
            If IsSplittingPoint(streamBranch.From) Then
                streamPreviousToBranch = Nothing
            End If

            ' The loop ends once the current connector is left by more than one stream, which is
            ' the split where this branch starts.
            While Not aStreamsFromBranchSplit.Count > 1

                If streamPreviousToBranch Is Nothing Then Exit While 'Erreur
                If streamPreviousToBranch.Count > 1 Then

                    Dim aSameBranchOtherStreamList As New List(Of Stream)
                    Dim lastSameBranchPrevStream As Stream = Nothing
                    For i As Int32 = 0 To streamPreviousToBranch.Count - 1
                        aSameBranchOtherStreamList = FindSameBranchStreams(streamPreviousToBranch(i))
                        For j As Int32 = 0 To aSameBranchOtherStreamList.Count - 1
                            If Not result.Contains(aSameBranchOtherStreamList(j)) Then result.Add(aSameBranchOtherStreamList(j))
                            ' Only the last stream of the first sub-branch is kept as the point to
                            ' continue backwards from.
                            If i = 0 And j = aSameBranchOtherStreamList.Count - 1 Then lastSameBranchPrevStream = aSameBranchOtherStreamList(j)
                        Next
                    Next

                    streamPreviousToBranch = FindPreviousStreams(lastSameBranchPrevStream)
                    ' The list is reset to hold at most one stream, so the loop condition passes
                    ' and the walk resumes before the nested split.
                    aStreamsFromBranchSplit.Clear()
                    If streamPreviousToBranch IsNot Nothing AndAlso streamPreviousToBranch.Count > 0 Then aStreamsFromBranchSplit.Add(streamPreviousToBranch(0))

                Else
                    If streamPreviousToBranch.Count = 0 Then Exit While
                    If Not streamPreviousToBranch.Item(0).TrunkBranchOrBypass = TrunkBranchOrBypass.Branch Then Exit While
                    result.Add(streamPreviousToBranch.Item(0))

                    ' A split ends the walk unless the stream after it started at a merge. In that
                    ' case the split opens that nested pair and the walk goes on.
                    If IsSplittingPoint(streamPreviousToBranch.Item(0).From) And Not havingTentativeRecursiveOnce Then Exit While
                    havingTentativeRecursiveOnce = IsMergingPoint(streamPreviousToBranch.Item(0).From)

                    aStreamsFromBranchSplit = FindStreamsByFromConnector(streamPreviousToBranch.Item(0).From)
                    streamPreviousToBranch = FindPreviousStreams(streamPreviousToBranch.Item(0))
                End If

            End While

            Return result
        End Function

        ''' <summary>
        ''' Finds all streams of the same branch as the specified branch stream.
        ''' </summary>
        Public Function FindSameBranchStreams(ByVal streamBranch As Stream) As IEnumerable(Of Stream)
            Dim result As New List(Of Stream)
            If streamBranch Is Nothing Then Return result
            If streamBranch.TrunkBranchOrBypass <> TrunkBranchOrBypass.Branch Then Return result

            ' The branch stream comes first, then its predecessors, then its successors. The three
            ' methods recurse into each other for nested splits.
            result.Add(streamBranch)

            result.AddRange(FindSameBranchPreviousStreams(streamBranch))
            result.AddRange(FindSameBranchNextStreams(streamBranch))

            Return result

        End Function

        ''' <summary>
        ''' Finds all next streams of a stream. May be more than one on Branch.
        ''' </summary>
        Public Function FindNextStreams(ByVal currentStream As Stream) As IEnumerable(Of Stream)

            If currentStream Is Nothing Then Return New List(Of Stream)
            ' A stream with no To connector has no successors. Otherwise every stream starting at
            ' that connector is returned, which is several after a split.
            If currentStream.To = Guid.Empty Then Return New List(Of Stream)

            'Here, there is no stream connector null

            Return Me.FindStreamsByFromConnector(currentStream.To)

        End Function

        ''' <summary>
        ''' Finds all previous streams of a stream. May be more than one on Join.
        ''' </summary>
        Public Function FindPreviousStreams(ByVal currentStream As Stream) As IEnumerable(Of Stream)

            If currentStream Is Nothing Then Return New List(Of Stream)
            ' A stream with no From connector has no predecessors. Otherwise every stream ending
            ' at that connector is returned, which is several before a join.
            If currentStream.From = Guid.Empty Then Return New List(Of Stream)

            'Here, there is no stream connector null
            Return Me.FindStreamsByToConnector(currentStream.From)

        End Function

        ''' <summary>
        ''' Finds all previous and next streams of a specific stream.
        ''' Specified list are filled without being cleared. So, if empty, call it with new instance of List(Of Stream).
        ''' </summary>
        Public Sub FindPreviousAndNextStreams(ByVal currentStream As Stream, _
                                              ByRef prevStreams As List(Of Stream), _
                                              ByRef nextStreams As List(Of Stream))

            ' Throws when any argument is Nothing. The lists are appended to and are never cleared
            ' or replaced.
            If currentStream Is Nothing OrElse prevStreams Is Nothing OrElse nextStreams Is Nothing Then Throw New ArgumentNullException()
            Dim tmpStream As Stream = Nothing

            For Each item As INetworkItem In Me.NetworkItems.Values

                tmpStream = TryCast(item, Stream)
                If tmpStream Is Nothing Then Continue For

                ' Both checks run for every stream. A stream whose From equals currentStream.To
                ' and whose To equals currentStream.From lands in both lists.
                If tmpStream.From = currentStream.To Then
                    nextStreams.Add(tmpStream)
                End If

                If tmpStream.To = currentStream.From Then
                    prevStreams.Add(tmpStream)
                End If

            Next

        End Sub

        ''' <summary>
        ''' Finds all streams having a specified stream connector as their origin (From).
        ''' </summary>
        Public Function FindStreamsByFromConnector(ByVal fromConnector As Guid) As IEnumerable(Of Stream)
            Dim result As New List(Of Stream)

            Dim tmpStream As Stream = Nothing

            For Each item As INetworkItem In Me.NetworkItems.Values
                tmpStream = TryCast(item, Stream)
                If tmpStream Is Nothing Then Continue For

                If tmpStream.From = fromConnector Then result.Add(tmpStream)
            Next

            Return result
        End Function

        ''' <summary>
        ''' Finds all streams having a specified stream connector as their destination (To).
        ''' </summary>
        Public Function FindStreamsByToConnector(ByVal toConnector As Guid) As IEnumerable(Of Stream)
            Dim result As New List(Of Stream)

            Dim tmpStream As Stream = Nothing

            For Each item As INetworkItem In Me.NetworkItems.Values
                tmpStream = TryCast(item, Stream)
                If tmpStream Is Nothing Then Continue For

                If tmpStream.To = toConnector Then result.Add(tmpStream)
            Next

            Return result
        End Function

        ''' <summary>
        ''' Finds stream label connector by stream identifier.
        ''' </summary>
        Public Function FindStreamLabelConnectorByStream(ByVal streamId As Guid) As IStreamLabelConnector
            Dim tmpStream As IStreamLabelConnector = Nothing

            For Each item As INetworkItem In Me.NetworkItems.Values
                tmpStream = TryCast(item, IStreamLabelConnector)
                If tmpStream Is Nothing Then Continue For

                ' The first label connector bound to the stream wins.
                If tmpStream.StreamId = streamId Then Return tmpStream
            Next

            Return Nothing
        End Function

        ''' <summary>
        ''' Finds the StreamConnector that represents the enclosing of a stream group.
        ''' </summary>
        Public Function FindStreamConnectorByStreamID(ByVal streamGroupId As Guid) As StreamConnector

            Dim tmpStreamConnector As StreamConnector = Nothing
            For Each item As INetworkItem In Me.NetworkItems.Values
                tmpStreamConnector = TryCast(item, StreamConnector)
                If tmpStreamConnector Is Nothing Then Continue For

                ' This matches on the stream group identifier, not a stream identifier. The first
                ' StreamConnector found wins.
                If tmpStreamConnector.StreamGroupId = streamGroupId Then Return tmpStreamConnector
            Next

            Return Nothing

        End Function

        ''' <summary>
        ''' Finds the streams connected to the specified connector.
        ''' </summary>
        Public Function FindStreamsByConnector(ByVal streamConnectorId As Guid) As IEnumerable(Of Stream)
            Dim result As New List(Of Stream)

            Dim tmpStream As Stream = Nothing
            For Each item As INetworkItem In Me.NetworkItems.Values
                tmpStream = TryCast(item, Stream)
                If tmpStream Is Nothing Then Continue For

                ' A stream with both ends on the connector is added only once.
                If tmpStream.From = streamConnectorId Or tmpStream.To = streamConnectorId Then result.Add(tmpStream)
            Next

            Return result
        End Function

        ''' <summary>
        ''' Finds the TemperaturesBinder between 2 units and a stream group.
        ''' </summary>
        ''' <param name="unit1Id">First Unit identifier. If equals to Guid.Empty, query a temperature binder between NCG and a unit.</param>
        ''' <param name="unit2Id">Second Unit Identifier. If equals to Guid.Empty, query a temperature binder between NCG and a unit.</param>
        ''' <param name="streamGroupId">Stream Group Identifier.</param>
        ''' <returns>Temperatures Binder. Null if not found.</returns>
        Public Function FindTemperaturesBinder( _
        ByVal unit1Id As Guid, _
        ByVal unit2Id As Guid, _
        ByVal streamGroupId As Guid) As TemperaturesBinder

            ' With no binder collection, no binder is found.
            If Me.TemperaturesBinders Is Nothing Then Return Nothing

            For Each tempTemperaturesBinder As TemperaturesBinder In Me.TemperaturesBinders
                ' Unit order matters. A binder stored as (A, B) is not found by a query for (B,
                ' A). Guid.Empty on either side stands for NCG.
                If tempTemperaturesBinder.Unit1Id = unit1Id AndAlso tempTemperaturesBinder.Unit2Id = unit2Id AndAlso tempTemperaturesBinder.StreamGroupId = streamGroupId Then Return tempTemperaturesBinder
            Next

            Return Nothing

        End Function

        ''' <summary>
        ''' Finds the TemperaturesBinder between 2 units and a stream group.
        ''' </summary>
        ''' <param name="unit1">First Unit.  If Nothing, query a temperature binder between NCG and a unit.</param>
        ''' <param name="unit2">Second Unit.  If Nothing, query a temperature binder between NCG and a unit.</param>
        ''' <param name="streamGroupId">Stream Group Identifier.</param>
        ''' <returns>Temperatures Binder. Null if not found.</returns>
        Public Function FindTemperaturesBinder( _
        ByVal unit1 As IUnit, _
        ByVal unit2 As IUnit, _
        ByVal streamGroupId As Guid) As TemperaturesBinder

            Dim unit1Id As Guid = Guid.Empty
            Dim unit2Id As Guid = Guid.Empty

            ' Nothing maps to Guid.Empty, which is the NCG form expected by the identifier
            ' overload.
            If Not unit1 Is Nothing Then unit1Id = unit1.GUID
            If Not unit2 Is Nothing Then unit2Id = unit2.GUID

            Return Me.FindTemperaturesBinder(unit1Id, unit2Id, streamGroupId)

        End Function

        ''' <summary>
        ''' Finds the UnknownCalculator for a unit.
        ''' </summary>
        Public Function FindUnknownsCalculatorByIUnitId(ByVal unitId As Guid) As UnitUnknownCalculator
            ' Entries other than UnitUnknownCalculator are ignored. The first match wins.
            For Each ITmpUnknownsCalculator In Me.UnknownsCalculators
                Dim tmpUnitUnknownCalculator As UnitUnknownCalculator = TryCast(ITmpUnknownsCalculator, UnitUnknownCalculator)
                If tmpUnitUnknownCalculator Is Nothing Then Continue For
                If tmpUnitUnknownCalculator.UnitId = unitId Then Return ITmpUnknownsCalculator
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Determines if a stream comes from a SplittingPoint. i.e. the stream before the current stream has a splitting point as 'From' (can be a branch).
        ''' </summary>
        ''' <param name="stream">Stream to check.</param>
        ''' <returns>True if stream comes from a splitting point, False if not.</returns>
        Public Function FollowsSplittingPoint(ByVal stream As Stream) As Boolean
            If stream Is Nothing Then Return False

            'Get the unique previous stream, trunk or branch
            Dim prevStreams As List(Of Stream) = Me.FindPreviousStreams(stream)

            If prevStreams Is Nothing Then Return False
            ' Exactly one previous stream is required, so a stream that follows a join returns
            ' False.
            If Not prevStreams.Count = 1 Then Return False 'Meme pour un pseudo trunk (least hot) d'un split dont le trunk du srcStrGrp passe par une iUnit.

            ' For example, with split P then branch stream B1 then B2, B2 returns True. B1 returns
            ' False, because B1's previous stream ends at P rather than starting there.
            If Me.IsSplittingPoint(prevStreams(0).From) Then
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Returns the hash code for this design object.
        ''' </summary>
        ''' <returns>A hash code for this instance that is suitable for use in hashing algorithms and datastructures such as a hash table.</returns>
        Public Overrides Function GetHashCode() As Int32
            Dim hash As Int32 = MyBase.GetHashCode

            ' After disposal, only the base hash is used.
            If Not Me.disposedValue Then
                'Me._NetworkItems don't need to be taken into account because this hash code is made to identified Network equality.

                hash = hash Xor Me._OptimizationMode.GetHashCode
                ' Parts are combined with Xor. Parts that are Nothing are left out, in line with
                ' Equals skipping them.
                hash = hash Xor Me._CoolerHeaterInsallationConstraints.GetHashCode
                hash = hash Xor Me._MatchConstraints.GetHashCode

                If Not Me._UnknownsCalculators Is Nothing Then
                    hash = hash Xor Me._UnknownsCalculators.GetHashCode
                End If
                If Not Me._EconomicsTool Is Nothing Then
                    hash = hash Xor Me._EconomicsTool.GetHashCode
                End If
                If Not Me._EconomicValidationTool Is Nothing Then
                    hash = hash Xor Me._EconomicValidationTool.GetHashCode
                End If
                If Not Me._GridValidationTool Is Nothing Then
                    hash = hash Xor Me._GridValidationTool.GetHashCode
                End If
                If Not Me._NetworkBalancingTool Is Nothing Then
                    hash = hash Xor Me._NetworkBalancingTool.GetHashCode
                End If
                If Not Me._StreamsTemperatureLinks Is Nothing Then
                    hash = hash Xor Me._StreamsTemperatureLinks.GetHashCode
                End If
                If Not Me._TemperaturesBinders Is Nothing Then
                    hash = hash Xor Me._TemperaturesBinders.GetHashCode
                End If
                If Not Me._StreamsValidationTool Is Nothing Then
                    hash = hash Xor Me._StreamsValidationTool.GetHashCode
                End If
            End If

            Return hash

        End Function

        ''' <summary>
        ''' Finds the IUnit connected to a specified stream.
        ''' </summary>
        ''' <param name="stream">The specified stream. If Nothing, returns Nothing.</param>
        Public Function GetIUnitByStream(ByVal stream As Stream) As IUnit

            If stream Is Nothing Then Return Nothing

            Dim tmpIstreamLabelconnector As IStreamLabelConnector = Me.FindStreamLabelConnectorByStream(stream.GUID)

            If TypeOf tmpIstreamLabelconnector Is IUnit Then
                Return tmpIstreamLabelconnector
            ElseIf TypeOf tmpIstreamLabelconnector Is ExchangerConnector Then
                Return Me.FindExchangerByExchangerConnector(CType(tmpIstreamLabelconnector, ExchangerConnector).GUID)
            End If

            'Return Nothing if not found
            Return Nothing

        End Function

        ''' <summary>
        ''' Finds the unique IUnit before a specified stream.
        ''' </summary>
        ''' <param name="stream">The specified stream. If Nothing, returns Nothing.</param>
        Public Function GetPreviousIUnit(ByVal stream As Stream) As IUnit

            If stream Is Nothing Then Return Nothing

            'Get the unique previous stream, from trunk, find an IUnit or an ExchangerConnector

            Dim prevStreams As List(Of Stream) = Me.FindPreviousStreams(stream)

            ' Only the immediately previous stream is inspected; there is no walk further back.
            If Not prevStreams.Count = 1 Then Return Nothing

            Dim tmpIstreamLabelconnector As IStreamLabelConnector = Me.FindStreamLabelConnectorByStream(prevStreams(0).GUID)

            If TypeOf tmpIstreamLabelconnector Is IUnit Then
                Return tmpIstreamLabelconnector
            ElseIf TypeOf tmpIstreamLabelconnector Is ExchangerConnector Then
                Return Me.FindExchangerByExchangerConnector(CType(tmpIstreamLabelconnector, ExchangerConnector).GUID)
            End If

            'Return Nothing if not found
            Return Nothing

        End Function

        ''' <summary>
        ''' Finds the unique IUnit before a specified stream label connector.
        ''' </summary>
        ''' <param name="streamLabelConnector">The specified stream label connector. If Nothing, returns Nothing.</param>
        Public Function GetPreviousIUnit(ByVal streamLabelConnector As IStreamLabelConnector) As IUnit

            'Finds the stream connected to the specified IStreamLabelConnector

            'find stream from from (will be only one normally)
            If streamLabelConnector Is Nothing Then Return Nothing

            'Take the stream connected to the converter

            Dim firstStream As Stream = Nothing
            ' The walk starts from the stream bound to the connector. That stream itself is never
            ' tested; the search begins at its predecessor.
            Me.NetworkItems.TryGetValue(streamLabelConnector.StreamId, firstStream)

            If firstStream Is Nothing Then Return Nothing

            Dim aStream As Stream = firstStream
            Dim aPrevStreamList As List(Of Stream) = Nothing

            Do

                aPrevStreamList = Me.FindPreviousStreams(aStream)
                ' The walk stops with Nothing at a join or at the start of the chain. Otherwise it
                ' steps back one stream at a time until it reaches one connected to an IUnit.
                If (aPrevStreamList.Count <> 1) Then Return Nothing
                aStream = aPrevStreamList(0)

                If Me.IsStreamConnectedToIUnit(aStream) Then
                    Dim tmpIstreamLabelconnector As IStreamLabelConnector = Me.FindStreamLabelConnectorByStream(aStream.GUID)

                    If TypeOf tmpIstreamLabelconnector Is ExchangerConnector Then
                        ' An exchanger connector is resolved to the Exchanger that owns it.
                        Return Me.FindExchangerByExchangerConnector(CType(tmpIstreamLabelconnector, ExchangerConnector).GUID)
                    Else
                        Return tmpIstreamLabelconnector
                    End If
                End If

            Loop
        End Function

        ''' <summary>
        ''' Finds the unique next IUnit of a specified stream.
        ''' </summary>
        ''' <param name="stream">The specified stream. If Nothing, returns Nothing.</param>
        Public Function GetNextIUnit(ByVal stream As Stream) As IUnit

            If stream Is Nothing Then Return Nothing

            'Get the unique next stream, from trunk
            Dim nextStreams As List(Of Stream) = Me.FindNextStreams(stream)

            ' Only the immediately next stream is inspected; there is no walk further forward.
            If Not nextStreams.Count = 1 Then Return Nothing

            Dim tmpIstreamLabelconnector As IStreamLabelConnector = Me.FindStreamLabelConnectorByStream(nextStreams(0).GUID)

            If TypeOf tmpIstreamLabelconnector Is IUnit Then
                Return tmpIstreamLabelconnector
            ElseIf TypeOf tmpIstreamLabelconnector Is ExchangerConnector Then
                Return Me.FindExchangerByExchangerConnector(CType(tmpIstreamLabelconnector, ExchangerConnector).GUID)
            End If

            'Return Nothing if not found
            Return Nothing

        End Function


        ''' <summary>
        ''' Finds the next IUnit after a specified streamLabelConnector.
        ''' </summary>
        ''' <param name="streamLabelConnector">The specified streamLabelConnector.</param>
        Public Function GetNextIUnits(ByVal streamLabelConnector As IStreamLabelConnector) As IEnumerable(Of IUnit)

            If streamLabelConnector Is Nothing Then Return New List(Of IUnit)

            'Finds the stream connected to the specified IStreamLabelConnector

            Dim firstStream As Stream = Nothing
            ' The walk starts from the stream bound to the connector. That stream itself is never
            ' tested; the search begins at its successor.
            Me.NetworkItems.TryGetValue(streamLabelConnector.StreamId, firstStream)

            If firstStream Is Nothing Then Return New List(Of IUnit)

            Dim aStream As Stream = firstStream
            Dim aNextStreamList As List(Of Stream) = Nothing
            Dim ChildIStrmLabCnt As IStreamLabelConnector = Nothing
            Dim foundIUnits As New List(Of IUnit)

            Do

                aNextStreamList = Me.FindNextStreams(aStream)
                If (aNextStreamList.Count = 1) Then

                    ' Reaching a merging point gives an empty list, not the units found so far.
                    aStream = aNextStreamList.Item(0)

                    'Il y a un seul flux!

                    If Me.IsMergingPoint(aStream.To) Then Return New List(Of IUnit)

                    If Me.IsStreamConnectedToIUnit(aStream) Then

                        ChildIStrmLabCnt = Me.FindStreamLabelConnectorByStream(aStream.GUID)

                        If (TypeOf ChildIStrmLabCnt Is ExchangerConnector) Then
                            foundIUnits.Add(Me.FindExchangerByExchangerConnector(CType(ChildIStrmLabCnt, ExchangerConnector).GUID))
                            Return foundIUnits
                        Else
                            foundIUnits.Add(ChildIStrmLabCnt)
                            Return foundIUnits
                        End If

                    End If

                ElseIf (aNextStreamList.Count <> 0) Then

                    'Il y a plusieures flux! recurse
                    ChildIStrmLabCnt = Nothing
                    ' At a split, each branch is searched starting from its own first stream,
                    ' which is itself tested for a unit.
                    For Each tmpStream As Stream In aNextStreamList
                        foundIUnits.AddRange(Me.GetIUnitsFromStream(tmpStream))
                    Next
                    ' Results from all branches are concatenated in the order of the next streams.
                    Return foundIUnits

                Else
                    Return New List(Of IUnit)
                End If

            Loop
        End Function

        ''' <summary>
        ''' Finds the next IUnits starting at a specified stream, the stream itself included.
        ''' </summary>
        Private Function GetIUnitsFromStream(ByVal currentStream As Stream) As IEnumerable(Of IUnit)
            Dim result As New List(Of IUnit)
            If Me.IsMergingPoint(currentStream.To) Then Return result
            If Me.IsStreamConnectedToIUnit(currentStream) Then
                result.Add(Me.GetIUnitByStream(currentStream))
                Return result
            End If
            For Each nextStream As Stream In Me.FindNextStreams(currentStream)
                result.AddRange(Me.GetIUnitsFromStream(nextStream))
            Next
            Return result
        End Function

        ''' <summary>
        ''' Finds the unique next IUnit after a specified stream label connector.
        ''' </summary>
        ''' <param name="streamLabelConnector">The specified stream label connector. If Nothing, returns Nothing.</param>
        Public Function GetNextIUnit(ByVal streamLabelConnector As IStreamLabelConnector) As IUnit

            If streamLabelConnector Is Nothing Then Return Nothing

            'Start with the unique stream from the specified streamLabelConnector
            Dim currentStream As Stream = Nothing
            Me.NetworkItems.TryGetValue(streamLabelConnector.StreamId, currentStream)

            If currentStream Is Nothing Then Return Nothing

            'Get the unique next stream, from trunk
            Dim nextStreams As List(Of Stream) = Me.FindNextStreams(currentStream)
            Dim foundStream As Stream = Nothing

            ' This is a fixed two-stream hop: the stream after the connector's stream, then the
            ' one after that. Each step must have exactly one successor, otherwise Nothing is
            ' returned.
            If Not nextStreams.Count = 1 Then Return Nothing
            foundStream = nextStreams.Item(0)

            'Get the unique next stream, from trunk
            nextStreams = Me.FindNextStreams(foundStream)
            Dim foundStream2 As Stream = Nothing

            If Not nextStreams.Count = 1 Then Return Nothing
            foundStream2 = nextStreams.Item(0)

            Dim tmpIstreamLabelconnector As IStreamLabelConnector = Me.FindStreamLabelConnectorByStream(foundStream2.GUID)

            If TypeOf tmpIstreamLabelconnector Is ExchangerConnector Then
                Return Me.FindExchangerByExchangerConnector(CType(tmpIstreamLabelconnector, ExchangerConnector).GUID)
            Else
                Return tmpIstreamLabelconnector
            End If

        End Function

        ''' <summary>
        ''' Gets all streams and stream connectors that has a specified stream group as their parent stream group and located inside.
        ''' </summary>
        Public Function GetStreamGroupItems(ByVal streamGroupId As Guid) As IEnumerable(Of IStreamGroupItem)

            Dim tmpIStreamGroupItem As IStreamGroupItem = Nothing
            Dim SGItemList As New List(Of IStreamGroupItem)

            ' Every item implementing IStreamGroupItem is included, streams and connectors alike.
            For Each itemGuid As Guid In Me.NetworkItems.Keys
                tmpIStreamGroupItem = TryCast(Me.NetworkItems(itemGuid), IStreamGroupItem)
                If tmpIStreamGroupItem Is Nothing Then Continue For
                If tmpIStreamGroupItem.StreamGroupId = streamGroupId Then SGItemList.Add(tmpIStreamGroupItem)
            Next

            Return SGItemList

        End Function

        ''' <summary>
        ''' Gets the InitialTemperature of a stream. If the stream is not used by unit/environnement or grid, get the temperature of the main stream.
        ''' </summary>
        ''' <param name="streamId">The stream identifier.</param>
        ''' <returns>The InitialTemperature of the unit/environnement or grid connected to the stream at the beginning. Null if not found.</returns>
        Public Function GetStreamTinBound(ByVal streamId As Guid) As Temperature

            Dim tmpINetworkItem As INetworkItem = Nothing
            Me.NetworkItems.TryGetValue(streamId, tmpINetworkItem)
            Dim tmpStream As Stream = TryCast(tmpINetworkItem, Stream)
            ' An unknown id, or an id that is not a stream, gives Temperature.Null.
            If tmpStream Is Nothing Then Return Temperature.Null()

            Dim currentStream As Stream = tmpStream

            Do
                ' The walk starts at the predecessor of the requested stream, so the requested
                ' stream's own temperatures are never read.
                Dim prevStreams As IEnumerable(Of Stream) = Me.FindPreviousStreams(currentStream)

                If Not prevStreams Is Nothing AndAlso prevStreams.Count > 0 Then
                    ' At a join, only the first previous stream is followed, in NetworkItems
                    ' enumeration order.
                    currentStream = prevStreams(0)
                Else
                    currentStream = Nothing
                End If

                ' Running out of predecessors means the start of the group is reached, so the
                ' group's InitialTemperature is the bound.
                If currentStream Is Nothing Then
                    Dim tmpStreamGroup As StreamGroup = Nothing
                    Me.NetworkItems.TryGetValue(tmpStream.StreamGroupId, tmpStreamGroup)
                    If tmpStreamGroup Is Nothing Then Return Temperature.Null()

                    ' A Clone is returned rather than the stored instance.
                    Return CType(tmpStreamGroup.InitialTemperature.Clone, Temperature)
                End If

                ' A stream connected to a unit gives its FinalTemperature first. Otherwise any
                ' valid InitialTemperature is used. Streams with neither value are passed over and
                ' the walk continues.
                If Me.IsStreamConnectedToIUnit(currentStream) AndAlso UnitUtil.IsValidNumber(currentStream.FinalTemperature) Then Return CType(currentStream.FinalTemperature.Clone, Temperature)
                If UnitUtil.IsValidNumber(currentStream.InitialTemperature) Then Return CType(currentStream.InitialTemperature.Clone, Temperature)

            Loop

        End Function

        ''' <summary>
        ''' Gets the FinalTemperature of a stream. If the stream is not used by unit/environnement or grid, get the temperature of the main stream.
        ''' </summary>
        ''' <param name="streamId">The stream identifier.</param>
        ''' <returns>The FinalTemperature of the unit/environnement or grid connected to the stream at the beginning. Null if not found.</returns>
        Public Function GetStreamToutBound(ByVal streamId As Guid) As Temperature

            Dim tmpINetworkItem As INetworkItem = Nothing
            Me.NetworkItems.TryGetValue(streamId, tmpINetworkItem)
            Dim tmpStream As Stream = TryCast(tmpINetworkItem, Stream)
            If tmpStream Is Nothing Then Return Temperature.Null()

            Dim currentStream As Stream = tmpStream
            Dim tmpStreamGroup As StreamGroup = Nothing

            Me.NetworkItems.TryGetValue(tmpStream.StreamGroupId, tmpStreamGroup)
            If tmpStreamGroup Is Nothing Then Return Temperature.Null()

            ' Stream group types other than ProcessStreamGroup and EffluentStreamGroup fall
            ' through and return Temperature.Null.
            If TypeOf tmpStreamGroup Is ProcessStreamGroup Then

                Do
                    Dim nextStreams As IEnumerable(Of Stream) = Me.FindNextStreams(currentStream)
                    If Not nextStreams Is Nothing AndAlso nextStreams.Count > 0 Then
                        ' At a split, only the first next stream is followed.
                        currentStream = nextStreams(0)
                    Else
                        currentStream = Nothing
                    End If

                    ' Running out of successors means the end of the group is reached, so the
                    ' group's FinalTemperature is the bound.
                    If currentStream Is Nothing Then Return CType(tmpStreamGroup.FinalTemperature.Clone, Temperature)

                    ' This mirrors GetStreamTinBound in the downstream direction. A stream
                    ' connected to a unit gives its InitialTemperature first, otherwise a valid
                    ' FinalTemperature is used.
                    If Me.IsStreamConnectedToIUnit(currentStream) AndAlso UnitUtil.IsValidNumber(currentStream.InitialTemperature) Then Return CType(currentStream.InitialTemperature.Clone, Temperature)
                    If UnitUtil.IsValidNumber(currentStream.FinalTemperature) Then Return CType(currentStream.FinalTemperature.Clone, Temperature)
                Loop

            ElseIf TypeOf tmpStreamGroup Is EffluentStreamGroup Then

                Do
                    Dim nextStreams As IEnumerable(Of Stream) = Me.FindNextStreams(currentStream)
                    If Not nextStreams Is Nothing AndAlso nextStreams.Count > 0 Then
                        currentStream = nextStreams(0)
                    Else
                        currentStream = Nothing
                    End If

                    'S'il n'y a pas de stream avant le splitpoint, alors la hot stream group 
                    'est un trunk, et les conditions finales devienne les conditions initiales du points!
                    If currentStream Is Nothing Then Return CType(tmpStreamGroup.FinalTemperature.Clone, Temperature)

                    If Me.IsStreamConnectedToIUnit(currentStream) AndAlso UnitUtil.IsValidNumber(currentStream.InitialTemperature) Then
                        Dim tmpIStreamLabelConnector As IStreamLabelConnector = Me.FindStreamLabelConnectorByStream(currentStream.GUID)
                        ' For an environment connector, the stream's FinalTemperature is returned
                        ' instead, and its validity is not checked.
                        If TypeOf tmpIStreamLabelConnector Is EnvironmentConnector Then
                            Return CType(currentStream.FinalTemperature.Clone, Temperature)
                        Else
                            Return CType(currentStream.InitialTemperature.Clone, Temperature)
                        End If
                    End If

                    'Cette condition est la pour parer a une alimentation d'AFCM au stream chaud (afin d'avoir le true AFPM), et de placer un vrai NCG
                    'plus tard dans le courant de la tige chaude pour assurner une condition plus froide a partir du split point. Cette chute est 
                    'assurer plus tard par liason des temperatures.
                    If UnitUtil.IsValidNumber(currentStream.InitialTemperature) Then
                        'There is a bypass from the NCG in th efinal NCG. Get the NCG temperature in this case.
                        If Not tmpStream.FinalTemperature.Equals(currentStream.InitialTemperature) Then
                            ' A valid InitialTemperature is only taken when it differs from the
                            ' requested stream's FinalTemperature. An equal value lets the walk
                            ' continue downstream.
                            Return CType(currentStream.InitialTemperature.Clone, Temperature)
                        End If
                    End If

                Loop

            End If

            Return Temperature.Null()

        End Function

#End Region

#Region "Match Constraints (Private Methods)"

        ''' <summary>
        ''' Check if a stream is a cold stream with either a must match or not stream constraint defined
        ''' </summary>
        ''' <param name="stream">Stream to check (hot or cold) </param>
        ''' <returns>
        '''  True if there is a match constraint defined for this stream
        '''  False if there is no match constraint defined for this stream or if the stream is a cold stream and has a not match 
        '''  Remark: False if stream is a hot stream because hot stream can never have a match constraint
        ''' </returns>
        Private Function IsColdtMatchConstrainStream(ByVal stream As PinchStream) As Boolean

            If stream Is Nothing Then Return False

            ' Only the keys are tested. Any stream listed in MatchConstraints returns True
            ' whatever Boolean values its entries hold, and whether the stream is hot or cold is
            ' not checked.
            For Each colStreamMatch As KeyValuePair(Of Guid, SerializableDictionnaryList(Of Guid, Boolean)) In Me.MatchConstraints

                If colStreamMatch.Key = stream.GUID Then Return True

            Next

            Return False

        End Function

#End Region

    End Class

End Namespace
