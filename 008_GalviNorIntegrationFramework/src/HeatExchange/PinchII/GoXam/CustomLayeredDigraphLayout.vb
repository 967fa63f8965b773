' Lays out a heat-exchange stream diagram for GoXam by giving each stream node an integer column
' (LevelX) and row (LevelY) inside its stream group, then scaling those levels to pixels. DoLayout
' first rebuilds the private link and node lookup dictionaries, then walks each group
' breadth-first for columns and recursively from its trunk for rows, adding placeholder NodeInfo
' entries for branches that run straight from a split into its merge. Exchanger links and utility
' label nodes become StraightExchangerHelper records that are clustered, ordered and used to shift
' columns so both streams of an exchanger share one pair of adjacent columns. Nodes are then
' placed band by band per group, ports and custom routes are set around splits and merges, and
' exchanger label nodes are sized to their link span. The dictionaries hold state for one pass, so
' FillAllLinksDictionnaries must run before anything that reads them.
#Region "Imports"
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Util
Imports Northwoods.GoXam
Imports Northwoods.GoXam.Model
#End Region
Namespace HeatExchange.PinchII.GoXam
    ''' <summary>
    ''' Derives from GoXam's DiagramLayout, so GoXam calls DoLayout with the nodes and links to
    ''' arrange; it also exposes Largeur for binding and implements IDisposable to detach its
    ''' SizeChanged handler and drop its lookup tables.
    ''' </summary>
    Public Class CustomLayeredDigraphLayout
        Inherits Northwoods.GoXam.Layout.DiagramLayout
        Implements System.ComponentModel.INotifyPropertyChanged
        Implements IDisposable

        ''' <summary>
        ''' Set to True by ExchangerAdded whenever the model raises ProcessExchangerAdded.
        ''' </summary>
        Private _ExchangerAdded As Boolean = False
        ''' <summary>
        ''' SizeChanged delegate and the diagram it is attached to, so it can be detached again.
        ''' </summary>
        Private _SizeChangedHandler As System.Windows.SizeChangedEventHandler = Nothing
        ''' <summary>
        ''' Kept apart from Me.Diagram so RemoveSizeChangedHandler detaches from the diagram that
        ''' was actually subscribed, even if the layout's Diagram has changed since.
        ''' </summary>
        Private _SizeChangedDiagram As Northwoods.GoXam.Diagram = Nothing
        ''' <summary>
        ''' XOR fingerprint of the nodes, links, their streams and the diagram width taken at the
        ''' last pass that got past the check in DoLayout; a matching fingerprint makes DoLayout
        ''' return without moving anything.
        ''' </summary>
        Private _CurrentHashCode As Integer = 0
        ''' <summary>
        ''' Maps each stream link to the non-bypass links leaving the node it ends at, matched by
        ''' StreamNode key; the breadth-first column walk follows these lists round by round.
        ''' </summary>
        Private _NextLinksByLinkGroupDictionnary As Dictionary(Of Northwoods.GoXam.Link, List(Of Northwoods.GoXam.Link)) = Nothing
        ''' <summary>
        ''' Maps a node to the target nodes of its outgoing non-bypass stream links;
        ''' IsTheLastExchanger, MoveNodes and SetXLastUtilityExchangers use it to look one or two
        ''' steps downstream.
        ''' </summary>
        Private _NodesWithFromNodeDictionnary As Dictionary(Of Northwoods.GoXam.Node, List(Of Northwoods.GoXam.Node)) = Nothing
        ''' <summary>
        ''' Maps a node to its outgoing non-bypass stream links; it is filled as a side effect of
        ''' FindNextNorthwoodsLinksMod and read by the split and merge walks, row placement and
        ''' GetNumberOfLevels.
        ''' </summary>
        Private _LinksWithFromNodeDictionnary As Dictionary(Of Northwoods.GoXam.Node, List(Of Northwoods.GoXam.Link)) = Nothing
        ''' <summary>
        ''' Maps a node to every link ending at it, bypass stream links excepted; nodes that only
        ''' start links get an empty list so lookups on a stream's first node still succeed.
        ''' </summary>
        Private _PreviousLinksByNodeDictionnary As Dictionary(Of Northwoods.GoXam.Node, List(Of Northwoods.GoXam.Link)) = Nothing
        ''' <summary>
        ''' Parallel to the previous-links map, holding the start node of each incoming link;
        ''' MoveNodes walks it for right-to-left members and SetXLastUtilityExchangers reads it to
        ''' find a single predecessor.
        ''' </summary>
        Private _PreviousNodesByNodeDictionnary As Dictionary(Of Northwoods.GoXam.Node, List(Of Northwoods.GoXam.Node)) = Nothing
        ''' <summary>
        ''' Maps each merging node to the splitting node that opens the same branch block;
        ''' FillNodesByGroupDictionnary replaces it on each pass, and row placement uses it to put a
        ''' merge back on its split's row.
        ''' </summary>
        Private _MergingWithSplittingPointDictionnary As New Dictionary(Of Northwoods.GoXam.Node, Northwoods.GoXam.Node)
        ''' <summary>
        ''' Maps a node to the placeholder NodeInfos of direct split-to-merge branches that must
        ''' shift together with that node when MoveNodes moves it.
        ''' </summary>
        Private _FakeNodeInfosWithFromNodeDictionnary As Dictionary(Of Northwoods.GoXam.Node, List(Of NodeInfo)) = Nothing
        ''' <summary>
        ''' Maps a stream group id to the exchanger helpers touching that group; each list is sorted
        ''' in flow order before successors are derived from it.
        ''' </summary>
        Private _streamGroupExchangersDictionnary As Dictionary(Of Guid, List(Of StraightExchangerHelper)) = Nothing
        ''' <summary>
        ''' Maps each helper to the helpers that follow it: its successor in the group list being
        ''' scanned and its successor in the first other group list that also holds it, so at most
        ''' two entries.
        ''' </summary>
        Private _exchangerNextExchangersDictionnary As Dictionary(Of StraightExchangerHelper, List(Of StraightExchangerHelper)) = Nothing
        ''' <summary>
        ''' Pixels kept free when the diagram width is shared among columns; for example a
        ''' 1000-pixel-wide diagram whose right-most LevelX is 12 gives CInt(960 / 12) = 80 pixels
        ''' per column.
        ''' </summary>
        Private Const FULL_WIDTH_LIBRE As Integer = 40
        Public Const STREAM_NODE_WIDTH As Integer = 10
        ''' <summary>
        ''' Vertical gap in pixels added after each stream group's band before the next group's band
        ''' starts.
        ''' </summary>
        Private Const Y_SPACING As Integer = 50
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        ''' <summary>
        ''' Registered as Decimal; DoLayout writes the pixel width of one column into it through
        ''' Largeur, so anything bound to it sees the same scale used for node positions.
        ''' </summary>
        Public Shared ReadOnly LargeurProperty As System.Windows.DependencyProperty = System.Windows.DependencyProperty.Register("Largeur", GetType(Decimal), GetType(CustomLayeredDigraphLayout))

        ''' <summary>
        ''' Besides storing through the dependency property, the setter raises the
        ''' INotifyPropertyChanged event, so listeners on either mechanism are told of each
        ''' assignment, including one that repeats the current value.
        ''' </summary>
        Public Property Largeur() As Decimal
            Get
                Return GetValue(LargeurProperty)
            End Get
            Set(ByVal value As Decimal)
                SetValue(LargeurProperty, value)
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("Largeur"))
            End Set
        End Property
        ''' <summary>
        ''' Runs the whole layout pass; each stage reads what the stages before it produced, so
        ''' their order matters. Any exception goes to ExceptionAppend and the pass stops where it
        ''' failed, leaving whatever positions and routes were already set.
        ''' </summary>
        Public Overrides Sub DoLayout(ByVal nodes As IEnumerable(Of Northwoods.GoXam.Node), ByVal links As IEnumerable(Of Northwoods.GoXam.Link))

            Try

                ' Order-independent fingerprint: XOR gives the same result for any enumeration
                ' order of nodes and links, and an item appearing twice cancels itself out.
                Dim listNodesHashCode As Integer = 0
                Dim currentStream As Model.Stream = Nothing
                Dim currentStreamLink As StreamLink = Nothing


                For Each node As Northwoods.GoXam.Node In nodes
                    listNodesHashCode = listNodesHashCode Xor node.GetHashCode
                Next

                ' Links that carry a stream also mix in the stream object's hash, so replacing a
                ' link's stream data changes the fingerprint even when the link objects stay the
                ' same.
                For Each lnk As Northwoods.GoXam.Link In links
                    currentStreamLink = TryCast(lnk.Data, StreamLink)
                    If currentStreamLink IsNot Nothing Then
                        currentStream = TryCast(currentStreamLink.Data, Model.Stream)
                    End If
                    If currentStream IsNot Nothing Then
                        listNodesHashCode = listNodesHashCode Xor lnk.GetHashCode Xor currentStream.GetHashCode
                    Else
                        listNodesHashCode = listNodesHashCode Xor lnk.GetHashCode
                    End If
                Next
                ' Width is part of the fingerprint because column spacing is derived from it; a
                ' resize therefore forces a full relayout instead of being skipped.
                listNodesHashCode = listNodesHashCode Xor Me.Diagram.ActualWidth.GetHashCode

                ' Nothing in the fingerprint changed since the last accepted pass, so the previous
                ' positions and routes are kept as they are.
                If listNodesHashCode = _CurrentHashCode Then
                    Exit Sub
                Else
                    ' The fingerprint is stored before any work starts, so if this pass later
                    ' fails, the same input is not tried again until something in the fingerprint
                    ' changes.
                    _CurrentHashCode = listNodesHashCode
                    ' Handlers are re-attached on each real pass; AddEventHandlers detaches first,
                    ' so subscriptions do not pile up over repeated passes.
                    AddEventHandlers()
                End If

                ' Multiplies LevelX into pixel X when nodes are placed; the 800 default stays in
                ' use only when no member exists to derive a column width from the diagram width.
                Dim defaultFirstYCoordinate As Integer = 800
                ' Running top offset in pixels of the current group's band; it grows group by
                ' group as bands are stacked.
                Dim FirstYCoordinate As Integer = 0
                ' Pixels per LevelY row; it also scales each band's height and the top shift for
                ' rows above a trunk.
                Dim nextYCoordinate As Integer = 25
                ' Groups already handled, so each group is computed once even though many of its
                ' links are enumerated.
                Dim listOfGroupProcessed As List(Of Guid) = New List(Of Guid)()
                Dim listOfMembers As List(Of NodeInfo) = Nothing
                ' Per group id, the NodeInfo list for that group including placeholders; all later
                ' stages modify these same objects rather than copies.
                Dim listOfListOfMembers As Dictionary(Of Guid, List(Of NodeInfo)) = New Dictionary(Of Guid, List(Of NodeInfo))
                Dim mergeNumber As Integer = 0
                Dim splitNumber As Integer = 0
                Dim streamLink As StreamLink = Nothing
                Dim stream As Model.Stream = Nothing
                Dim currentGroup As Guid = Guid.Empty
                Dim isCold As Boolean = False
                Dim nbOfLevels As Integer = 0
                Dim echangeur As ExchangerLink = Nothing
                Dim linkTroncCoté1 As Northwoods.GoXam.Link = Nothing
                Dim linkTroncCoté2 As Northwoods.GoXam.Link = Nothing
                Dim monInfoCoté1 As NodeInfo = Nothing
                Dim monInfoCoté2 As NodeInfo = Nothing
                Dim monInfoCoté1Echanger As NodeInfo = Nothing
                Dim monInfoCoté2Echanger As NodeInfo = Nothing
                ' Flat list of members from all groups, used where a node has to be found without
                ' knowing its group, as for the two ends of an exchanger.
                Dim lesMembresUtility As List(Of NodeInfo) = New List(Of NodeInfo)()
                Dim currentUtilityNode As NodeInfo = Nothing
                Dim listOfExchangerInfosByMember As New List(Of StraightExchangerHelper)
                Dim currentExchangerInfoByMember As StraightExchangerHelper = Nothing
                ' Exchanger links already aligned; IsAlreadyExchangerOnLevelX consults it so later
                ' exchangers avoid the columns these have taken.
                Dim currentExchangerLinks As New List(Of ExchangerLink)

                ' The model is expected to be a CustomModel; it is read here for group nodes, and
                ' IsBypass and the split and merge tests cast it again on each call.
                Dim currentModel As CustomModel = TryCast(Diagram.Model, CustomModel)
                Dim listOfStreamGroupNode As New List(Of StreamGroupNode(Of Model.StreamGroup))
                Dim currentStreamGroupNode As StreamGroupNode(Of Model.StreamGroup) = Nothing
                Dim listOfStraightHelperGroup As New List(Of StraightExchangerHelperGroup)

                Dim NodesByGroupDictionnary As New Dictionary(Of Guid, List(Of Northwoods.GoXam.Node))
                Dim LinksByGroupDictionnary As New Dictionary(Of Guid, List(Of Northwoods.GoXam.Link))
                ' Link dictionaries must be built first: FillNodesByGroupDictionnary pairs merges
                ' with splits by walking _PreviousLinksByNodeDictionnary, which
                ' FillAllLinksDictionnaries creates.
                FillAllLinksDictionnaries(links, LinksByGroupDictionnary)
                FillNodesByGroupDictionnary(nodes, NodesByGroupDictionnary, links)

                ' The first stream link met for each group triggers the column and row computation
                ' for that whole group; later links of the same group are passed over.
                For Each lnk As Northwoods.GoXam.Link In links
                    streamLink = TryCast(lnk.Data, StreamLink)

                    If streamLink Is Nothing Then
                        Continue For
                    End If
                    ' Every link carrying a StreamLink loses its custom route here, even when no
                    ' group is processed for it; only links given a route during placement get one
                    ' back.
                    lnk.Route = Nothing
                    stream = TryCast(streamLink.Data, Model.Stream)
                    If stream Is Nothing Then
                        Continue For
                    End If

                    If listOfGroupProcessed.Contains(stream.StreamGroupId) Then
                        Continue For
                    Else
                        listOfGroupProcessed.Add(stream.StreamGroupId)
                        currentGroup = stream.StreamGroupId
                        Dim listLink As List(Of Northwoods.GoXam.Link) = Nothing

                        listLink = LinksByGroupDictionnary(currentGroup)
                        ' Cold groups get mirrored columns so their stream runs right to left;
                        ' IsRightToLeft tells MoveNodes to walk predecessors instead of successors
                        ' for these members.
                        isCold = IsStreamGroupCold(currentGroup)

                        If isCold Then
                            listOfMembers = CalculateCoordinatesNodesOfColdStreamGroup(NodesByGroupDictionnary, currentGroup, LinksByGroupDictionnary)
                            For Each monInfo As NodeInfo In listOfMembers
                                monInfo.IsRightToLeft = True
                            Next
                        Else
                            listOfMembers = CalculateCoordinatesNodesOfHotStreamGroup(NodesByGroupDictionnary, currentGroup, LinksByGroupDictionnary)
                        End If
                        listOfListOfMembers.Add(currentGroup, listOfMembers)
                    End If

                Next

                ' The NodeInfo objects are shared between the per-group lists and this flat list,
                ' so a change made through either one is seen through both.
                For Each listOfDiagramMember As KeyValuePair(Of Guid, List(Of NodeInfo)) In listOfListOfMembers
                    For Each monInfo As NodeInfo In listOfDiagramMember.Value
                        lesMembresUtility.Add(monInfo)
                    Next
                Next

                ' The two exchanger dictionaries live across passes and are emptied rather than
                ' recreated once they exist.
                If _streamGroupExchangersDictionnary Is Nothing Then
                    _streamGroupExchangersDictionnary = New Dictionary(Of Guid, List(Of StraightExchangerHelper))
                    _exchangerNextExchangersDictionnary = New Dictionary(Of StraightExchangerHelper, List(Of StraightExchangerHelper))
                Else
                    _streamGroupExchangersDictionnary.Clear()
                    _exchangerNextExchangersDictionnary.Clear()
                End If

                ' Each exchanger link names, by label Guid, the stream link on each of its sides;
                ' side one is the From stream and side two the To stream.
                For Each lnk As Northwoods.GoXam.Link In links
                    echangeur = TryCast(lnk.Data, ExchangerLink)
                    If echangeur Is Nothing Then
                        Continue For
                    Else
                        linkTroncCoté1 = GetStreamLinkWithLabelNode(echangeur.From, links)
                        linkTroncCoté2 = GetStreamLinkWithLabelNode(echangeur.To, links)
                        currentExchangerInfoByMember = New StraightExchangerHelper

                        ' If either side's stream link cannot be found, the exchanger takes no
                        ' part in ordering or column alignment.
                        If linkTroncCoté1 Is Nothing Or linkTroncCoté2 Is Nothing Then
                            Continue For
                        Else
                            ' Side-one members are flagged IsCold False and side-two members
                            ' IsCold True, and all four record the exchanger;
                            ' IsAlreadyExchangerOnLevelX reads these. A member shared by two
                            ' exchangers keeps the flags and ExchangerLink of the last one
                            ' processed.
                            currentExchangerInfoByMember.FromNodeFirst = GetMemberWithNode(linkTroncCoté1.FromNode, lesMembresUtility)
                            GetMemberWithNode(linkTroncCoté1.FromNode, lesMembresUtility).IsCold = False
                            GetMemberWithNode(linkTroncCoté1.FromNode, lesMembresUtility).ExchangerLink = echangeur
                            currentExchangerInfoByMember.ToNodeFirst = GetMemberWithNode(linkTroncCoté1.ToNode, lesMembresUtility)
                            GetMemberWithNode(linkTroncCoté1.ToNode, lesMembresUtility).IsCold = False
                            GetMemberWithNode(linkTroncCoté1.ToNode, lesMembresUtility).ExchangerLink = echangeur
                            currentExchangerInfoByMember.FromNodeSecond = GetMemberWithNode(linkTroncCoté2.FromNode, lesMembresUtility)
                            GetMemberWithNode(linkTroncCoté2.FromNode, lesMembresUtility).IsCold = True
                            GetMemberWithNode(linkTroncCoté2.FromNode, lesMembresUtility).ExchangerLink = echangeur
                            currentExchangerInfoByMember.ToNodeSecond = GetMemberWithNode(linkTroncCoté2.ToNode, lesMembresUtility)
                            GetMemberWithNode(linkTroncCoté2.ToNode, lesMembresUtility).IsCold = True
                            GetMemberWithNode(linkTroncCoté2.ToNode, lesMembresUtility).ExchangerLink = echangeur

                            monInfoCoté1 = currentExchangerInfoByMember.FromNodeFirst
                            monInfoCoté2 = currentExchangerInfoByMember.ToNodeFirst
                            monInfoCoté1Echanger = currentExchangerInfoByMember.FromNodeSecond
                            monInfoCoté2Echanger = currentExchangerInfoByMember.ToNodeSecond

                            ' Index orders exchangers along the flow: the smallest plus the
                            ' largest of the four columns, nudged by a half depending on which
                            ' side starts further right. Columns 2, 3, 5 and 4 give 2 + 5 = 7;
                            ' FromNodeFirst at 2 lies left of ToNodeSecond at 4, so Index becomes
                            ' 6.5.
                            Dim listOfXCoordinates As Integer() = {CInt(currentExchangerInfoByMember.FromNodeFirst.LevelX), CInt(currentExchangerInfoByMember.ToNodeFirst.LevelX), CInt(currentExchangerInfoByMember.FromNodeSecond.LevelX), CInt(currentExchangerInfoByMember.ToNodeSecond.LevelX)}
                            Dim _biggest As Integer = 0
                            For Each _i As Integer In listOfXCoordinates
                                _biggest = System.Math.Max(_biggest, _i)
                            Next
                            Dim _smallest = _biggest
                            For Each _i As Integer In listOfXCoordinates
                                _smallest = System.Math.Min(_smallest, _i)
                            Next
                            currentExchangerInfoByMember.Index = _smallest + _biggest

                            If currentExchangerInfoByMember.FromNodeFirst.LevelX > currentExchangerInfoByMember.ToNodeSecond.LevelX Then
                                currentExchangerInfoByMember.Index = currentExchangerInfoByMember.Index + 0.5
                            ElseIf currentExchangerInfoByMember.FromNodeFirst.LevelX < currentExchangerInfoByMember.ToNodeSecond.LevelX Then
                                currentExchangerInfoByMember.Index = currentExchangerInfoByMember.Index - 0.5
                            End If

                            ' IsTheLast is set when the side-one outlet is followed by exactly one
                            ' node and that node has no successor, so the exchanger sits one step
                            ' before the stream's end.
                            currentExchangerInfoByMember.IsTheLast = IsTheLastExchanger(currentExchangerInfoByMember.ToNodeFirst.Node)
                            listOfExchangerInfosByMember.Add(currentExchangerInfoByMember)
                            ' Clusters the helper with others that share a stream group and
                            ' registers it in the lists of both its groups in
                            ' _streamGroupExchangersDictionnary.
                            AddExchangerInfoToList(currentExchangerInfoByMember, listOfStraightHelperGroup)
                        End If

                    End If
                Next

                'Do the faux StraightExchangerHelper
                For Each lnk As Northwoods.GoXam.Link In links
                    ' Utility label nodes (environment, energy loss, heater, energy gain, cooler)
                    ' become faux helpers whose two sides are the same two members, so they belong
                    ' to one group and take part in ordering and column blocking but are never
                    ' aligned themselves.
                    currentExchangerInfoByMember = New StraightExchangerHelper
                    currentExchangerInfoByMember.FauxHelper = True
                    If lnk.LabelNode IsNot Nothing Then
                        If TypeOf lnk.LabelNode.Data Is EnvironmentNode Or
                           TypeOf lnk.LabelNode.Data Is EnergyLossNode Or
                           TypeOf lnk.LabelNode.Data Is HeaterNode Or
                           TypeOf lnk.LabelNode.Data Is EnergyGainNode Or
                           TypeOf lnk.LabelNode.Data Is EnergyGainNode Or
                           TypeOf lnk.LabelNode.Data Is CoolerNode Then
                            Dim currentMemberInfo As NodeInfo
                            ' Only links whose start node is a known member produce a faux helper;
                            ' the others are passed over.
                            currentMemberInfo = GetMemberWithNode(lnk.FromNode, lesMembresUtility)
                            If currentMemberInfo IsNot Nothing Then
                                ' For a cold group the first side is stored To before From,
                                ' because mirrored columns put the stream's later node on the
                                ' left; for a link drawn in flow order this makes FromNodeFirst
                                ' the left-hand node in either direction.
                                If IsStreamGroupCold(GetMemberWithNode(lnk.FromNode, lesMembresUtility).GroupId) Then
                                    currentExchangerInfoByMember.FromNodeFirst = GetMemberWithNode(lnk.ToNode, lesMembresUtility)
                                    currentExchangerInfoByMember.ToNodeFirst = GetMemberWithNode(lnk.FromNode, lesMembresUtility)
                                    currentExchangerInfoByMember.FromNodeSecond = GetMemberWithNode(lnk.FromNode, lesMembresUtility)
                                    currentExchangerInfoByMember.ToNodeSecond = GetMemberWithNode(lnk.ToNode, lesMembresUtility)
                                Else
                                    currentExchangerInfoByMember.FromNodeFirst = GetMemberWithNode(lnk.FromNode, lesMembresUtility)
                                    currentExchangerInfoByMember.ToNodeFirst = GetMemberWithNode(lnk.ToNode, lesMembresUtility)
                                    currentExchangerInfoByMember.FromNodeSecond = GetMemberWithNode(lnk.ToNode, lesMembresUtility)
                                    currentExchangerInfoByMember.ToNodeSecond = GetMemberWithNode(lnk.FromNode, lesMembresUtility)
                                End If
                                ' Coolers and environment steps can be flagged as a stream's last
                                ' step; the alignment loop and IsAlreadyExchangerOnLevelX skip
                                ' those, and SetXLastUtilityExchangers moves their stream ends
                                ' toward the right edge.
                                If TypeOf lnk.LabelNode.Data Is CoolerNode Then
                                    currentExchangerInfoByMember.IsCooler = True
                                    currentExchangerInfoByMember.IsTheLast = IsTheLastExchanger(currentExchangerInfoByMember.ToNodeFirst.Node)
                                End If

                                If TypeOf lnk.LabelNode.Data Is HeaterNode Then
                                    currentExchangerInfoByMember.IsHeater = True
                                End If

                                If TypeOf lnk.LabelNode.Data Is EnvironmentNode Then
                                    currentExchangerInfoByMember.IsEnvironment = True
                                    currentExchangerInfoByMember.IsTheLast = IsTheLastExchanger(currentExchangerInfoByMember.ToNodeFirst.Node)
                                End If
                                ' The sum of the two columns is on the same scale as the
                                ' min-plus-max Index of real exchangers, so both kinds sort
                                ' together.
                                currentExchangerInfoByMember.Index = currentExchangerInfoByMember.FromNodeFirst.LevelX + currentExchangerInfoByMember.ToNodeFirst.LevelX
                                listOfExchangerInfosByMember.Add(currentExchangerInfoByMember)
                                AddExchangerInfoToList(currentExchangerInfoByMember, listOfStraightHelperGroup)
                            End If
                        End If
                    End If

                Next

                FillLastUtilityExchangers(listOfExchangerInfosByMember, listOfListOfMembers)

                ' Each group's helpers are put in flow order with the comparer for that group's
                ' direction; the successor relation built next depends on this order.
                For Each valuePair As KeyValuePair(Of Guid, List(Of StraightExchangerHelper)) In _streamGroupExchangersDictionnary
                    If IsStreamGroupCold(valuePair.Key) Then
                        valuePair.Value.Sort(New StraightExchangerColdStreamGroupIComparer())
                    Else
                        valuePair.Value.Sort(New StraightExchangerHotStreamGroupIComparer())
                    End If
                Next

                'Fill the exchanger next exchangers dictionnary
                For Each valuePair As KeyValuePair(Of Guid, List(Of StraightExchangerHelper)) In _streamGroupExchangersDictionnary
                    ' A real helper sits in both its hot and its cold group list. For hot list [A,
                    ' B, C] and cold list [D, B, E], B gets successors C and E. The ContainsKey
                    ' test keeps the entry built while scanning the first group that lists the
                    ' helper.
                    For Each exchanger As StraightExchangerHelper In valuePair.Value
                        If _exchangerNextExchangersDictionnary.ContainsKey(exchanger) = False Then
                            Dim nextExchangers As List(Of StraightExchangerHelper) = New List(Of StraightExchangerHelper)
                            Dim nextexchangerIndex As Integer = valuePair.Value.IndexOf(exchanger)
                            If nextexchangerIndex < valuePair.Value.Count - 1 Then
                                nextExchangers.Add(valuePair.Value(nextexchangerIndex + 1))
                            End If
                            For Each pair As KeyValuePair(Of Guid, List(Of StraightExchangerHelper)) In _streamGroupExchangersDictionnary
                                If pair.Key <> valuePair.Key Then
                                    If pair.Value.Contains(exchanger) Then
                                        Dim nextexchangerIndex1 As Integer = pair.Value.IndexOf(exchanger)
                                        If nextexchangerIndex1 < pair.Value.Count - 1 Then
                                            nextExchangers.Add(pair.Value(nextexchangerIndex1 + 1))
                                        End If
                                        Exit For
                                    End If
                                End If
                            Next
                            _exchangerNextExchangersDictionnary.Add(exchanger, nextExchangers)
                        End If
                    Next
                Next


                'Reindex the StraightExchangerHelper
                For Each valuePair As KeyValuePair(Of Guid, List(Of StraightExchangerHelper)) In _streamGroupExchangersDictionnary
                    ' When a successor carries a smaller Index than the helper before it, indexes
                    ' are pushed forward along successor chains; pairs that list each other as
                    ' successors are left alone.
                    For Each exchanger As StraightExchangerHelper In valuePair.Value
                        For Each exchangerNext As StraightExchangerHelper In _exchangerNextExchangersDictionnary(exchanger)
                            If exchangerNext.Index < exchanger.Index Then
                                If _exchangerNextExchangersDictionnary(exchangerNext).Contains(exchanger) = False Then
                                    reindexStraightExchangerHelper(exchanger)
                                    ' One reindex call already raises every lagging successor of
                                    ' this helper, so the scan of its successors stops here.
                                    Exit For
                                End If
                            End If
                        Next
                    Next
                Next

                'fill list of site and group
                Dim streamGroupNodesByGuid As New Dictionary(Of Guid, StreamGroupNode(Of Model.StreamGroup))
                ' StreamGroupNodes are read from the model's NodesSource; the same GUID appearing
                ' twice would make Dictionary.Add throw.
                For Each node As Node In currentModel.NodesSource
                    currentStreamGroupNode = TryCast(node, StreamGroupNode(Of Model.StreamGroup))
                    If currentStreamGroupNode IsNot Nothing Then
                        listOfStreamGroupNode.Add(currentStreamGroupNode)
                        streamGroupNodesByGuid.Add(currentStreamGroupNode.Data.GUID, currentStreamGroupNode)
                    End If
                Next

                ' The working list is rebuilt cluster by cluster, each sorted with
                ' StraightExchangerIComparer; this order decides which exchanger claims a column
                ' first in the alignment loop.
                listOfExchangerInfosByMember.Clear()
                For Each echanger As StraightExchangerHelperGroup In listOfStraightHelperGroup
                    echanger.ListOfStraightExchangerHelper.Sort(New StraightExchangerIComparer(streamGroupNodesByGuid))
                    listOfExchangerInfosByMember.AddRange(echanger.ListOfStraightExchangerHelper)
                Next

                ' Members already positioned by an earlier exchanger; MoveNodes leaves them in
                ' place so a later exchanger cannot pull them out of alignment.
                Dim lesMembresUtilityDoneButNotSorted As List(Of NodeInfo) = New List(Of NodeInfo)

                ' Column alignment: each real, non-cross exchanger gets its four members into two
                ' adjacent columns c and c + 1, with side one flowing one way and side two the
                ' other; c comes from the current columns and is bumped past columns held by
                ' exchangers placed earlier.
                For Each exchanger As StraightExchangerHelper In listOfExchangerInfosByMember
                    If exchanger.FauxHelper = False And exchanger.IsCrossExchanger = False Then
                        If exchanger.IsTheLast = True And (exchanger.IsCooler = True Or exchanger.IsEnvironment) Then
                            Continue For
                        End If
                        Dim lastLevelX As Integer = 0
                        monInfoCoté1 = exchanger.FromNodeFirst
                        monInfoCoté2 = exchanger.ToNodeFirst
                        monInfoCoté1Echanger = exchanger.FromNodeSecond
                        monInfoCoté2Echanger = exchanger.ToNodeSecond
                        ' All four ends are recorded as placed before anything moves, so the
                        ' MoveNodes calls for this same exchanger leave them alone.
                        If Not lesMembresUtilityDoneButNotSorted.Contains(monInfoCoté1) Then
                            lesMembresUtilityDoneButNotSorted.Add(monInfoCoté1)
                        End If
                        If Not lesMembresUtilityDoneButNotSorted.Contains(monInfoCoté2) Then
                            lesMembresUtilityDoneButNotSorted.Add(monInfoCoté2)
                        End If
                        If Not lesMembresUtilityDoneButNotSorted.Contains(monInfoCoté1Echanger) Then
                            lesMembresUtilityDoneButNotSorted.Add(monInfoCoté1Echanger)
                        End If
                        If Not lesMembresUtilityDoneButNotSorted.Contains(monInfoCoté2Echanger) Then
                            lesMembresUtilityDoneButNotSorted.Add(monInfoCoté2Echanger)
                        End If


                        ' Side one's inlet and side two's outlet share a column. Example: both at
                        ' 3, ToNodeFirst at 4, column 3 taken: c becomes 4, side-one members
                        ' beyond column 4 shift right by 1, side one goes to 4 and 5, side two's
                        ' inlet to 5 and outlet to 4. The two cases below then no longer apply.
                        If monInfoCoté1.LevelX = monInfoCoté2Echanger.LevelX Then
                            lastLevelX = CInt(monInfoCoté1.LevelX)
                            ' IsAlreadyExchangerOnLevelX is asked column by column until a free
                            ' one is found; each step moves the exchanger one column to the right.
                            While IsAlreadyExchangerOnLevelX(monInfoCoté1.ExchangerLink, lastLevelX, currentExchangerLinks, listOfExchangerInfosByMember)
                                lastLevelX = lastLevelX + 1
                            End While

                            ' Side-one members beyond the outlet are shifted first, by the
                            ' distance the outlet is about to travel, so that part of the stream
                            ' keeps its spacing.
                            If lastLevelX > monInfoCoté1.LevelX Then
                                MoveNodes(listOfListOfMembers(monInfoCoté1.GroupId), monInfoCoté2, lastLevelX + 1)
                            End If

                            monInfoCoté1.LevelX = lastLevelX
                            monInfoCoté2.LevelX = lastLevelX + 1
                            ' Side two's members beyond its inlet are shifted to the inlet's new
                            ' column, skipping members already placed by earlier exchangers,
                            ' before the inlet and outlet themselves are written.
                            MoveNodes(listOfListOfMembers(monInfoCoté2Echanger.GroupId), monInfoCoté1Echanger, CInt(monInfoCoté2.LevelX), lesMembresUtilityDoneButNotSorted)
                            monInfoCoté2Echanger.LevelX = monInfoCoté1.LevelX
                            monInfoCoté1Echanger.LevelX = monInfoCoté2.LevelX


                        End If

                        ' Side one runs right to left. The base column is the larger of side two's
                        ' inlet column and side one's outlet column; when the two are equal
                        ' nothing is moved in this branch.
                        If monInfoCoté1.LevelX > monInfoCoté2.LevelX Then
                            ' Side two's inlet lies further right, so it sets c: side two runs c
                            ' to c + 1 and side one is laid over it in the opposite direction, its
                            ' outlet at c and inlet at c + 1.
                            If monInfoCoté1Echanger.LevelX > monInfoCoté2.LevelX Then


                                lastLevelX = CInt(monInfoCoté1Echanger.LevelX)
                                While IsAlreadyExchangerOnLevelX(monInfoCoté1.ExchangerLink, lastLevelX, currentExchangerLinks, listOfExchangerInfosByMember)
                                    lastLevelX = lastLevelX + 1
                                End While


                                If lastLevelX > monInfoCoté1Echanger.LevelX Then
                                    MoveNodes(listOfListOfMembers(monInfoCoté2Echanger.GroupId), monInfoCoté2Echanger, lastLevelX + 1)
                                End If

                                monInfoCoté1Echanger.LevelX = lastLevelX
                                monInfoCoté2Echanger.LevelX = lastLevelX + 1
                                MoveNodes(listOfListOfMembers(monInfoCoté2.GroupId), monInfoCoté1, CInt(monInfoCoté2Echanger.LevelX), lesMembresUtilityDoneButNotSorted)
                                monInfoCoté2.LevelX = monInfoCoté1Echanger.LevelX
                                monInfoCoté1.LevelX = monInfoCoté2Echanger.LevelX


                            ElseIf monInfoCoté1Echanger.LevelX < monInfoCoté2.LevelX Then

                                lastLevelX = CInt(monInfoCoté2.LevelX)

                                While IsAlreadyExchangerOnLevelX(monInfoCoté1.ExchangerLink, lastLevelX, currentExchangerLinks, listOfExchangerInfosByMember)
                                    lastLevelX = lastLevelX + 1
                                End While

                                If lastLevelX > monInfoCoté2.LevelX Then
                                    MoveNodes(listOfListOfMembers(monInfoCoté1.GroupId), monInfoCoté1, lastLevelX + 1)
                                End If

                                monInfoCoté2.LevelX = lastLevelX
                                monInfoCoté1.LevelX = lastLevelX + 1
                                MoveNodes(listOfListOfMembers(monInfoCoté1Echanger.GroupId), monInfoCoté2Echanger, CInt(monInfoCoté1.LevelX), lesMembresUtilityDoneButNotSorted)
                                monInfoCoté1Echanger.LevelX = monInfoCoté2.LevelX
                                monInfoCoté2Echanger.LevelX = monInfoCoté1.LevelX

                            End If
                        ElseIf monInfoCoté1Echanger.LevelX > monInfoCoté2Echanger.LevelX Then
                            If monInfoCoté1.LevelX > monInfoCoté2Echanger.LevelX Then

                                lastLevelX = CInt(monInfoCoté1.LevelX)
                                While IsAlreadyExchangerOnLevelX(monInfoCoté1.ExchangerLink, lastLevelX, currentExchangerLinks, listOfExchangerInfosByMember)
                                    lastLevelX = lastLevelX + 1
                                End While

                                If lastLevelX > monInfoCoté1.LevelX Then
                                    MoveNodes(listOfListOfMembers(monInfoCoté2.GroupId), monInfoCoté2, lastLevelX + 1)
                                End If

                                monInfoCoté1.LevelX = lastLevelX
                                monInfoCoté2.LevelX = lastLevelX + 1
                                MoveNodes(listOfListOfMembers(monInfoCoté2Echanger.GroupId), monInfoCoté1Echanger, CInt(monInfoCoté2.LevelX), lesMembresUtilityDoneButNotSorted)
                                monInfoCoté2Echanger.LevelX = monInfoCoté1.LevelX
                                monInfoCoté1Echanger.LevelX = monInfoCoté2.LevelX

                            ElseIf monInfoCoté1.LevelX < monInfoCoté2Echanger.LevelX Then

                                lastLevelX = CInt(monInfoCoté2Echanger.LevelX)
                                While IsAlreadyExchangerOnLevelX(monInfoCoté1.ExchangerLink, lastLevelX, currentExchangerLinks, listOfExchangerInfosByMember)
                                    lastLevelX = lastLevelX + 1
                                End While

                                If lastLevelX > monInfoCoté2Echanger.LevelX Then
                                    MoveNodes(listOfListOfMembers(monInfoCoté1Echanger.GroupId), monInfoCoté1Echanger, lastLevelX + 1)
                                End If

                                monInfoCoté2Echanger.LevelX = lastLevelX
                                monInfoCoté1Echanger.LevelX = lastLevelX + 1
                                MoveNodes(listOfListOfMembers(monInfoCoté1.GroupId), monInfoCoté2, CInt(monInfoCoté1Echanger.LevelX), lesMembresUtilityDoneButNotSorted)
                                monInfoCoté1.LevelX = monInfoCoté2Echanger.LevelX
                                monInfoCoté2.LevelX = monInfoCoté1Echanger.LevelX

                            End If
                        End If
                        ' Recorded after placement so IsAlreadyExchangerOnLevelX treats this
                        ' exchanger's columns as taken for the exchangers that follow.
                        currentExchangerLinks.Add(monInfoCoté1.ExchangerLink)
                    End If
                Next
                ' Moves the last cooler and environment steps toward the right edge now that
                ' exchanger columns are fixed.
                SetXLastUtilityExchangers(listOfExchangerInfosByMember, listOfListOfMembers)

                ' Gives each group's right-most member the same column, so the stream ends line up
                ' on the right.
                SetAllLastXToSame(listOfListOfMembers)

                ' The right-most member over all groups, placeholders included, decides the column
                ' width.
                Dim maximumX As NodeInfo = GetHighestXNodeInfo(lesMembresUtility)
                If maximumX IsNot Nothing Then
                    ' The diagram width minus FULL_WIDTH_LIBRE is shared evenly up to the largest
                    ' LevelX and rounded by CInt, so column 0 sits at the left edge and the last
                    ' column about that margin from the right.
                    defaultFirstYCoordinate = CInt((Diagram.ActualWidth - FULL_WIDTH_LIBRE) / maximumX.LevelX)
                    Largeur = defaultFirstYCoordinate
                End If

                'Per site descending order
                listOfStreamGroupNode.Sort(New GroupIComparer())
                ' Each group gets a horizontal band of rows whose top offset is FirstYCoordinate.
                For Each group As StreamGroupNode(Of Model.StreamGroup) In listOfStreamGroupNode
                    Dim listLink As List(Of Northwoods.GoXam.Link) = Nothing
                    listLink = LinksByGroupDictionnary(group.Data.GUID)
                    listOfMembers = listOfListOfMembers(group.Data.GUID)
                    isCold = IsStreamGroupCold(group.Data.GUID())
                    ' Rows above the trunk are negative, so the band is pushed down by its deepest
                    ' negative row; a lowest LevelY of -2 adds 2 * 25 = 50 pixels.
                    If listOfMembers.Count > 0 Then
                        ' On met le premier decalage au plus gros du dernier split
                        FirstYCoordinate = FirstYCoordinate + System.Math.Abs(GetLowestYNodeInfo(listOfMembers).LevelY) * nextYCoordinate
                    End If

                    Dim _HighestYLevel As Double = 0
                    Dim _HighestY As Integer = 0
                    For Each member As NodeInfo In listOfMembers
                        _HighestYLevel = 0
                        If member.Node IsNot Nothing Then
                            ' Pixel position is LevelX times the column width and LevelY times 25
                            ' plus the band offset; with an 80-pixel column, LevelX 3 and LevelY
                            ' -1 in a band at 50 the node lands at (240, 25). Placeholders have no
                            ' Node and get no location.
                            member.Node.Location = New System.Windows.Point(member.LevelX * defaultFirstYCoordinate, member.LevelY * nextYCoordinate + FirstYCoordinate)
                            ' Cold members take links out on their left and in on their right,
                            ' matching their right-to-left columns; hot members do the reverse.
                            If IsStreamGroupCold(member.GroupId) Then
                                For Each port As System.Windows.FrameworkElement In member.Node.Ports

                                    Northwoods.GoXam.Node.SetFromSpot(port, Spot.MiddleLeft)
                                    Northwoods.GoXam.Node.SetToSpot(port, Spot.MiddleRight)

                                Next
                            Else
                                For Each port As System.Windows.FrameworkElement In member.Node.Ports
                                    Northwoods.GoXam.Node.SetFromSpot(port, Spot.MiddleRight)
                                    Northwoods.GoXam.Node.SetToSpot(port, Spot.MiddleLeft)

                                Next
                            End If
                        End If
                        ' Only rows at or below the trunk add to the band height, since rows above
                        ' it were accounted for before the band started.
                        If member.LevelY >= 0 Then
                            If _HighestY < member.LevelY * nextYCoordinate Then
                                _HighestY = CInt(member.LevelY * nextYCoordinate)
                            End If
                        End If
                        ' Links leaving a split toward a node that is not a merge get a route that
                        ' starts at the split's level and ends at the target member's level.
                        If IsSplittingPoint(member.Node, listLink) Then
                            'Determine link to create the Route on
                            Dim linksAfterSplittingPoint As List(Of Northwoods.GoXam.Link) = Nothing

                            linksAfterSplittingPoint = GetLinkAfterSplittingPoint(member.Node, listLink, listOfMembers)
                            If linksAfterSplittingPoint IsNot Nothing Then
                                For Each linkAfter As Northwoods.GoXam.Link In linksAfterSplittingPoint
                                    linkAfter.Route = New CustomRouteFirstLink(member.LevelX, member.LevelY, defaultFirstYCoordinate, nextYCoordinate, FirstYCoordinate, isCold, GetMemberWithNode(linkAfter.ToNode, listOfMembers).LevelY, GetMemberWithNode(linkAfter.ToNode, listOfMembers).LevelX)
                                    linkAfter.InvalidateRelationships()
                                Next
                            End If

                        End If
                        ' nombreLevels starts at the number of incoming links that have nodes
                        ' behind them or span more than one column from their split, and any such
                        ' link sets hasBypass. Failures in that search, such as a merge with no
                        ' recorded split, are swallowed and leave 0 and False.
                        If IsMergingPoint(member.Node, listLink) Then
                            Dim nombreLevels As Integer = 0
                            Dim hasBypass As Boolean = False


                            Try
                                nombreLevels = GetLinkWithNodesBetweenInSplitOrWithMoreThanOneLayerSpace(member.Node, listLink, listOfMembers, isCold).Count
                                If nombreLevels > 0 Then
                                    hasBypass = True
                                End If
                            Catch ex As Exception

                            End Try

                            Dim link1 As Northwoods.GoXam.Link() = Nothing
                            Dim test1 As List(Of Northwoods.GoXam.Link) = Nothing
                            Dim test2 As List(Of Northwoods.GoXam.Link) = Nothing
                            Dim streamToProcess As Model.Stream = Nothing

                            'MASTER FUNCTION NO EXCHANGER
                            GetLinkWithoutNodesBetweenInSplitAndLastLinksBeforeMergingPoint(member.Node, listLink, test1, test2, listOfMembers)
                            ' test1 holds the direct split-to-merge links into this merge and
                            ' test2 the last links of branches with nodes; test2 links get a route
                            ' that comes from the previous member's row into the merge.
                            link1 = test1.ToArray()
                            If test2 IsNot Nothing Then
                                For Each linkx As Northwoods.GoXam.Link In test2
                                    linkx.Route = New CustomRouteLastLink(member.LevelX, member.LevelY, defaultFirstYCoordinate, nextYCoordinate, FirstYCoordinate, isCold, GetMemberWithNode(linkx.FromNode, listOfMembers).LevelY)
                                    linkx.InvalidateRelationships()

                                Next

                            End If
                            If link1 IsNot Nothing Then
                                If link1.Length >= 1 Then

                                    ' Each direct link is routed through its two placeholders,
                                    ' found by stream id: NoFalseNode 1 is the one after the split
                                    ' and any other number the one before the merge; when several
                                    ' match, the last in the list wins.
                                    For Each lnk As Northwoods.GoXam.Link In link1
                                        Dim monInfoBranche1 As NodeInfo = Nothing
                                        Dim monInfoBranche2 As NodeInfo = Nothing
                                        streamToProcess = TryCast(TryCast(lnk.Data, StreamLink).Data, Model.Stream)
                                        For Each info As NodeInfo In listOfMembers
                                            If info.StreamId = streamToProcess.GUID Then
                                                If info.IsFakeNode = True Then
                                                    If info.NoFalseNode = 1 Then
                                                        monInfoBranche1 = info

                                                    Else
                                                        monInfoBranche2 = info
                                                    End If
                                                End If

                                            End If
                                        Next

                                        ' nombreLevels grows by one for each direct link, so
                                        ' successive direct links into the same merge get
                                        ' increasing values.
                                        nombreLevels = nombreLevels + 1

                                        ' The split that opens this merge's block supplies the
                                        ' route's starting column.
                                        Dim monInfoBranche3 As NodeInfo = GetMemberWithNode(_MergingWithSplittingPointDictionnary(member.Node), listOfMembers)
                                        ' Without a NoFalseNode 1 placeholder for the stream, the
                                        ' link is left without a route.
                                        If monInfoBranche1 IsNot Nothing Then
                                            ' monInfoCoté4 is the real member of the merge node
                                            ' the placeholder points to; when it is missing, 0 is
                                            ' passed in its place.
                                            Dim monInfoCoté4 As NodeInfo = GetMemberWithNode(monInfoBranche1.FakeNode, listOfMembers)
                                            If monInfoCoté4 IsNot Nothing Then
                                                lnk.Route = New CustomRoute(member.LevelX,
                                                                                member.LevelY,
                                                                                nombreLevels,
                                                                                defaultFirstYCoordinate,
                                                                                nextYCoordinate,
                                                                                hasBypass,
                                                                                monInfoBranche1.LevelX,
                                                                                monInfoBranche1.LevelY,
                                                                                monInfoBranche2.LevelX,
                                                                                monInfoBranche2.LevelY,
                                                                                FirstYCoordinate,
                                                                                isCold,
                                                                                monInfoCoté4.LevelX,
                                                                                monInfoBranche3.LevelX)
                                            Else
                                                lnk.Route = New CustomRoute(member.LevelX,
                                                                                member.LevelY,
                                                                                nombreLevels,
                                                                                defaultFirstYCoordinate,
                                                                                nextYCoordinate,
                                                                                hasBypass,
                                                                                monInfoBranche1.LevelX,
                                                                                monInfoBranche1.LevelY,
                                                                                monInfoBranche2.LevelX,
                                                                                monInfoBranche2.LevelY,
                                                                                FirstYCoordinate,
                                                                                isCold,
                                                                                0,
                                                                                monInfoBranche3.LevelX)
                                            End If
                                        End If
                                        lnk.InvalidateRelationships()
                                    Next
                                End If
                            End If

                        End If
                    Next
                    ' The next band starts below this band's deepest row plus Y_SPACING; a band at
                    ' 50 whose deepest row is 3 ends at 125, so the next band starts at 175.
                    FirstYCoordinate = FirstYCoordinate + System.Math.Abs(_HighestY) + Y_SPACING
                Next

                Dim currentExchanger As ExchangerNode = Nothing
                ' Exchanger label nodes are stretched to the horizontal distance between their
                ' link's ends, less 20 pixels when wider than 20, with a fixed height of 15; this
                ' reads positions set above, so it must come after placement.
                For Each lnk As Northwoods.GoXam.Link In links
                    If lnk.LabelNode IsNot Nothing Then
                        currentExchanger = TryCast(lnk.LabelNode.Data, ExchangerNode)

                        If currentExchanger IsNot Nothing Then

                            If lnk.FromNode IsNot Nothing And lnk.ToNode IsNot Nothing Then
                                If lnk.FromNode.Position.X < lnk.ToNode.Position.X Then

                                    lnk.LabelNode.Width = lnk.ToNode.Position.X - lnk.FromNode.Position.X
                                Else
                                    lnk.LabelNode.Width = lnk.FromNode.Position.X - lnk.ToNode.Position.X
                                End If

                                If lnk.LabelNode.Width > 20 Then lnk.LabelNode.Width = lnk.LabelNode.Width - 20
                                lnk.LabelNode.Height = 15
                                lnk.Route.FromSpot = Spot.Default
                                lnk.Route.ToSpot = Spot.Default



                            End If
                        End If
                    End If
                Next
            Catch ex As Exception
                ' Errors are reported through ExceptionAppend rather than rethrown, so the diagram
                ' keeps whatever positions were set before the failure.
                ExceptionAppend(ex)
            End Try
        End Sub

        ''' <summary>
        ''' Keeps list as clusters of stream groups connected by helpers: the helper's FromNodeFirst
        ''' and FromNodeSecond groups end up in one cluster, merging two clusters when needed, and
        ''' the helper joins it. For clusters {A, B} and {C}, a helper joining A and C leaves one
        ''' cluster {A, B, C} holding both helper lists.
        ''' </summary>
        Private Sub AddExchangerInfoToList(exchangerInfo As StraightExchangerHelper, ByRef list As List(Of StraightExchangerHelperGroup))
            Dim traite As Boolean = False
            Dim supprimer As Boolean = False
            Dim exchangerpourSupprimer As StraightExchangerHelperGroup = New StraightExchangerHelperGroup
            For Each exchanger As StraightExchangerHelperGroup In list
                ' The first cluster holding either group takes the helper; the search for the
                ' other group's cluster runs only if this cluster lacks that group.
                If exchanger.ListOfGroupId.Contains(exchangerInfo.FromNodeFirst.GroupId) Then
                    If exchanger.ListOfGroupId.Contains(exchangerInfo.FromNodeSecond.GroupId) = False Then
                        For Each exchangerpour As StraightExchangerHelperGroup In list
                            If exchangerpour.ListOfGroupId.Contains(exchangerInfo.FromNodeSecond.GroupId) Then
                                exchangerpourSupprimer = exchangerpour
                                supprimer = True
                                Exit For
                            End If
                        Next
                        If supprimer Then
                            exchanger.ListOfGroupId.AddRange(exchangerpourSupprimer.ListOfGroupId)
                            exchanger.ListOfStraightExchangerHelper.AddRange(exchangerpourSupprimer.ListOfStraightExchangerHelper)
                        Else
                            exchanger.ListOfGroupId.Add(exchangerInfo.FromNodeSecond.GroupId)
                        End If
                    End If
                    exchanger.ListOfStraightExchangerHelper.Add(exchangerInfo)
                    traite = True
                    Exit For
                ElseIf exchanger.ListOfGroupId.Contains(exchangerInfo.FromNodeSecond.GroupId) Then
                    If exchanger.ListOfGroupId.Contains(exchangerInfo.FromNodeFirst.GroupId) = False Then
                        For Each exchangerpour As StraightExchangerHelperGroup In list
                            If exchangerpour.ListOfGroupId.Contains(exchangerInfo.FromNodeFirst.GroupId) Then
                                exchangerpourSupprimer = exchangerpour
                                supprimer = True
                                Exit For
                            End If
                        Next
                        If supprimer Then
                            exchanger.ListOfGroupId.AddRange(exchangerpourSupprimer.ListOfGroupId)
                            exchanger.ListOfStraightExchangerHelper.AddRange(exchangerpourSupprimer.ListOfStraightExchangerHelper)
                        Else
                            exchanger.ListOfGroupId.Add(exchangerInfo.FromNodeFirst.GroupId)
                        End If
                    End If
                    exchanger.ListOfStraightExchangerHelper.Add(exchangerInfo)
                    traite = True
                    Exit For
                End If
            Next
            ' The absorbed cluster is removed only after the loop, because removing it from list
            ' during the For Each would break the enumeration.
            If supprimer = True Then
                list.Remove(exchangerpourSupprimer)
            End If
            ' No cluster holds either group, so a new one starts; it gets a single group id when
            ' both sides are in the same group, as with faux helpers.
            If traite = False Then
                Dim ToAdd As New StraightExchangerHelperGroup
                ToAdd.ListOfGroupId.Add(exchangerInfo.FromNodeFirst.GroupId)
                If ToAdd.ListOfGroupId.Contains(exchangerInfo.FromNodeSecond.GroupId) = False Then
                    ToAdd.ListOfGroupId.Add(exchangerInfo.FromNodeSecond.GroupId)
                End If
                ToAdd.ListOfStraightExchangerHelper.Add(exchangerInfo)
                list.Add(ToAdd)
            End If
            'Fill the streamGroupExchangersDictionnary where the exchanger is present with both cold and hot stream group
            If _streamGroupExchangersDictionnary.ContainsKey(exchangerInfo.FromNodeFirst.GroupId) Then
                If _streamGroupExchangersDictionnary(exchangerInfo.FromNodeFirst.GroupId).Contains(exchangerInfo) = False Then
                    _streamGroupExchangersDictionnary(exchangerInfo.FromNodeFirst.GroupId).Add(exchangerInfo)
                End If
            Else
                Dim streamExchangers As List(Of StraightExchangerHelper) = New List(Of StraightExchangerHelper)
                streamExchangers.Add(exchangerInfo)
                _streamGroupExchangersDictionnary.Add(exchangerInfo.FromNodeFirst.GroupId, streamExchangers)
            End If

            If _streamGroupExchangersDictionnary.ContainsKey(exchangerInfo.ToNodeSecond.GroupId) Then
                If _streamGroupExchangersDictionnary(exchangerInfo.ToNodeSecond.GroupId).Contains(exchangerInfo) = False Then
                    _streamGroupExchangersDictionnary(exchangerInfo.ToNodeSecond.GroupId).Add(exchangerInfo)
                End If
            Else
                Dim streamExchangers As List(Of StraightExchangerHelper) = New List(Of StraightExchangerHelper)
                streamExchangers.Add(exchangerInfo)
                _streamGroupExchangersDictionnary.Add(exchangerInfo.ToNodeSecond.GroupId, streamExchangers)
            End If
        End Sub
        ''' <summary>
        ''' When the branch link at position indice runs straight from a split into a merge, two
        ''' placeholders stand in for the empty branch: NoFalseNode 1 one column after the split and
        ''' NoFalseNode 2 one column before the merge, both on the branch row. Cold groups step
        ''' -1/+1 because their columns are already mirrored, hot ones +1/-1. Other links are
        ''' ignored.
        ''' </summary>
        Private Sub AddFakeNodes(indice As Integer, ByRef nextLinks As List(Of Northwoods.GoXam.Link), ByRef links As IEnumerable(Of Northwoods.GoXam.Link), ByRef pMembreDiagramme As NodeInfo, ByRef listOfMembers As List(Of NodeInfo), originY As Integer, upDownFactor As Integer, ColdStreamGroup As Boolean, pairlevels As Integer, impairLevels As Integer, nblevels As Integer)

            If IsMergingPoint(nextLinks(indice).ToNode, links) Then
                Dim ancienneRef As Northwoods.GoXam.Node = Nothing
                Dim fakeMemberAfterSplit As New NodeInfo
                Dim fakeMemberBeforeMerge As New NodeInfo
                Dim mergeMember As NodeInfo = GetMemberWithNode(nextLinks(indice).ToNode, listOfMembers)
                Dim FromNodeOfFakeNodes As Northwoods.GoXam.Node = New Northwoods.GoXam.Node
                If ColdStreamGroup Then

                    fakeMemberAfterSplit.FakeNode = nextLinks(indice).ToNode
                    fakeMemberAfterSplit.LevelX = pMembreDiagramme.LevelX - 1
                    fakeMemberAfterSplit.LevelY = pMembreDiagramme.LevelY
                    fakeMemberAfterSplit.IsFakeNode = True
                    fakeMemberAfterSplit.NoFalseNode = 1
                    fakeMemberAfterSplit.StreamId = TryCast(TryCast(nextLinks(indice).Data, StreamLink).Data, Model.Stream).GUID

                    fakeMemberBeforeMerge.FakeNode = nextLinks(indice).ToNode
                    fakeMemberBeforeMerge.LevelX = mergeMember.LevelX + 1
                    fakeMemberBeforeMerge.LevelY = mergeMember.LevelY
                    fakeMemberBeforeMerge.IsFakeNode = True
                    fakeMemberBeforeMerge.NoFalseNode = 2
                    fakeMemberBeforeMerge.StreamId = TryCast(TryCast(nextLinks(indice).Data, StreamLink).Data, Model.Stream).GUID
                    FromNodeOfFakeNodes = nextLinks(indice).ToNode

                Else
                    fakeMemberAfterSplit.FakeNode = nextLinks(indice).ToNode
                    fakeMemberAfterSplit.LevelX = pMembreDiagramme.LevelX + 1
                    fakeMemberAfterSplit.LevelY = pMembreDiagramme.LevelY
                    fakeMemberAfterSplit.IsFakeNode = True
                    fakeMemberAfterSplit.NoFalseNode = 1
                    fakeMemberAfterSplit.StreamId = TryCast(TryCast(nextLinks(indice).Data, StreamLink).Data, Model.Stream).GUID

                    fakeMemberBeforeMerge.FakeNode = nextLinks(indice).ToNode
                    fakeMemberBeforeMerge.LevelX = mergeMember.LevelX - 1
                    fakeMemberBeforeMerge.LevelY = mergeMember.LevelY
                    fakeMemberBeforeMerge.IsFakeNode = True
                    fakeMemberBeforeMerge.NoFalseNode = 2
                    fakeMemberBeforeMerge.StreamId = TryCast(TryCast(nextLinks(indice).Data, StreamLink).Data, Model.Stream).GUID

                    FromNodeOfFakeNodes = pMembreDiagramme.Node
                End If
                ' The row is half the level count rounded up to even, plus the rows already used
                ' on that side, times the direction. For originY 0, nblevels 3 and 2 rows already
                ' used going down: 0 + (4 / 2 + 2) * 1 = 4.
                Dim nblevels1 As Integer = nblevels
                If nblevels Mod 2 = 1 Then
                    nblevels1 = nblevels1 + 1
                End If

                If upDownFactor = 1 Then
                    fakeMemberAfterSplit.LevelY = originY + ((nblevels1 / 2) + pairlevels) * upDownFactor
                Else
                    fakeMemberAfterSplit.LevelY = originY + ((nblevels1 / 2) + impairLevels) * upDownFactor
                End If

                fakeMemberBeforeMerge.LevelY = fakeMemberAfterSplit.LevelY
                ' The merge is put back on the row of its matching split, so the block closes on
                ' the row it opened from.
                ancienneRef = _MergingWithSplittingPointDictionnary(nextLinks(indice).ToNode)
                GetMemberWithNode(nextLinks(indice).ToNode, listOfMembers).LevelY = GetMemberWithNode(ancienneRef, listOfMembers).LevelY

                listOfMembers.Add(fakeMemberAfterSplit)
                listOfMembers.Add(fakeMemberBeforeMerge)

                'Fill the FakeNodeInfoWithFromNodeDictionnary
                Dim listNodeInfos As New List(Of NodeInfo)
                listNodeInfos.Add(fakeMemberAfterSplit)
                listNodeInfos.Add(fakeMemberBeforeMerge)
                If _FakeNodeInfosWithFromNodeDictionnary.ContainsKey(FromNodeOfFakeNodes) = False Then
                    _FakeNodeInfosWithFromNodeDictionnary.Add(FromNodeOfFakeNodes, listNodeInfos)
                Else
                    Dim nodeInfoList As New List(Of NodeInfo)
                    nodeInfoList = _FakeNodeInfosWithFromNodeDictionnary(FromNodeOfFakeNodes)
                    For Each nodeInfo As NodeInfo In listNodeInfos
                        If nodeInfoList.Contains(nodeInfo) = False Then
                            nodeInfoList.Add(nodeInfo)
                        End If
                    Next
                    _FakeNodeInfosWithFromNodeDictionnary(FromNodeOfFakeNodes) = nodeInfoList
                End If

            End If
        End Sub
        ''' <summary>
        ''' Computes columns for a cold group: a breadth-first walk from the first node of the
        ''' group's link chain gives each node the round in which it is reached, bypass links are
        ''' not followed, and the columns are then mirrored so the stream runs right to left. Rows
        ''' come afterwards because placeholder columns are taken from the mirrored split and merge
        ''' columns.
        ''' </summary>
        Private Function CalculateCoordinatesNodesOfColdStreamGroup(ByRef NodesByGroupDictionnary As Dictionary(Of Guid, List(Of Northwoods.GoXam.Node)), Group As Guid, LinksByGroupDictionnary As Dictionary(Of Guid, List(Of Northwoods.GoXam.Link))) As List(Of NodeInfo)
            Dim listOfNodes As New List(Of NodeInfo)
            Dim currentStreamLink As StreamLink = Nothing
            Dim listNode As List(Of Northwoods.GoXam.Node) = Nothing
            Dim listLinks As List(Of Northwoods.GoXam.Link) = Nothing
            Dim listNextLinks As List(Of Northwoods.GoXam.Link) = Nothing
            Dim lnk As Northwoods.GoXam.Link = Nothing
            Dim pNodeInfo As NodeInfo = Nothing
            Dim lowestXCoordinatesOfTree As Integer = 0
            Dim lowestYCoordinatesOfTree As Integer = 0
            Dim nextLinks As List(Of Northwoods.GoXam.Link) = Nothing
            Dim filteredNextLinks As List(Of Northwoods.GoXam.Link) = Nothing
            Dim highestX As Integer = 0
            listNode = NodesByGroupDictionnary(Group)
            listLinks = LinksByGroupDictionnary(Group)
            ' FindFirstNorthwoodsLink walks back from any link of the group to the chain's first
            ' link, so the walk starts at the stream's inlet.
            lnk = FindFirstNorthwoodsLink(listLinks)
            pNodeInfo = New NodeInfo
            pNodeInfo.Node = lnk.FromNode
            pNodeInfo.LevelX = lowestXCoordinatesOfTree
            pNodeInfo.LevelY = lowestYCoordinatesOfTree
            pNodeInfo.GroupId = Group
            listOfNodes.Add(pNodeInfo)
            lowestXCoordinatesOfTree = lowestXCoordinatesOfTree + 1
            nextLinks = New List(Of Northwoods.GoXam.Link)
            nextLinks.Add(lnk)
            While nextLinks.Count > 0
                filteredNextLinks = New List(Of Northwoods.GoXam.Link)()
                For Each link As Northwoods.GoXam.Link In nextLinks
                    pNodeInfo = New NodeInfo
                    pNodeInfo.Node = link.ToNode
                    pNodeInfo.LevelX = lowestXCoordinatesOfTree
                    pNodeInfo.LevelY = lowestYCoordinatesOfTree
                    pNodeInfo.GroupId = Group
                    ' When Contains reports an equal entry, that entry is replaced, so a node
                    ' reached again in a later round keeps the deeper column, as a merge reached
                    ' by a short and a long branch does.
                    If listOfNodes.Contains(pNodeInfo) = False Then
                        listOfNodes.Add(pNodeInfo)
                    Else
                        listOfNodes.Remove(pNodeInfo)
                        listOfNodes.Add(pNodeInfo)
                    End If
                    listNextLinks = _NextLinksByLinkGroupDictionnary(link)
                    For Each lnk2 As Northwoods.GoXam.Link In listNextLinks
                        If IsBypass(lnk2) Then

                        Else
                            filteredNextLinks.Add(lnk2)
                        End If

                    Next
                Next
                lowestXCoordinatesOfTree = lowestXCoordinatesOfTree + 1
                nextLinks = filteredNextLinks
            End While

            ' The last entry comes from the final round and therefore holds the largest column;
            ' each column c becomes highest minus c, so rounds 0 to 4 become columns 4 to 0.
            highestX = CInt(listOfNodes.Last().LevelX)
            For Each infoNode As NodeInfo In listOfNodes
                infoNode.LevelX = highestX - infoNode.LevelX
            Next
            MasterYCoordinates(FindFirstNorthwoodsLink(listLinks).FromNode, listNode, listLinks, Group, listOfNodes, True)
            Return listOfNodes
        End Function
        ''' <summary>
        ''' Same breadth-first column walk as for cold groups but without mirroring, so the hot
        ''' stream runs left to right; a group missing from either dictionary yields an empty list.
        ''' </summary>
        Private Function CalculateCoordinatesNodesOfHotStreamGroup(ByRef NodesByGroupDictionnary As Dictionary(Of Guid, List(Of Northwoods.GoXam.Node)), Group As Guid, LinksByGroupDictionnary As Dictionary(Of Guid, List(Of Northwoods.GoXam.Link))) As List(Of NodeInfo)
            Dim listOfNodes As New List(Of NodeInfo)
            Dim listNode As List(Of Northwoods.GoXam.Node) = Nothing
            Dim listLinks As List(Of Northwoods.GoXam.Link) = Nothing
            Dim listNextLinks As List(Of Northwoods.GoXam.Link) = Nothing
            Dim lnk As Northwoods.GoXam.Link = Nothing
            Dim pNodeInfo As NodeInfo = Nothing
            Dim lastpNodeInfo As NodeInfo = Nothing
            Dim lowestXCoordinatesOfTree As Integer = 0
            Dim lowestYCoordinatesOfTree As Integer = 0
            Dim nextLinks As List(Of Northwoods.GoXam.Link) = Nothing
            Dim filteredNextLinks As List(Of Northwoods.GoXam.Link) = Nothing
            If NodesByGroupDictionnary.ContainsKey(Group) = True And LinksByGroupDictionnary.ContainsKey(Group) = True Then
                listNode = NodesByGroupDictionnary(Group)
                listLinks = LinksByGroupDictionnary(Group) ' LaListedeLinkparGroup

                lnk = FindFirstNorthwoodsLink(listLinks)

                pNodeInfo = New NodeInfo 'definition info membre dia
                pNodeInfo.Node = lnk.FromNode
                pNodeInfo.LevelX = lowestXCoordinatesOfTree
                pNodeInfo.LevelY = lowestYCoordinatesOfTree
                pNodeInfo.GroupId = Group
                listOfNodes.Add(pNodeInfo)

                lastpNodeInfo = pNodeInfo
                lowestXCoordinatesOfTree = lowestXCoordinatesOfTree + 1


                nextLinks = New List(Of Northwoods.GoXam.Link)
                nextLinks.Add(lnk)
                While nextLinks.Count > 0
                    filteredNextLinks = New List(Of Northwoods.GoXam.Link)()
                    For Each link As Northwoods.GoXam.Link In nextLinks
                        pNodeInfo = New NodeInfo
                        pNodeInfo.Node = link.ToNode
                        pNodeInfo.LevelX = lowestXCoordinatesOfTree
                        pNodeInfo.LevelY = lowestYCoordinatesOfTree
                        pNodeInfo.GroupId = Group
                        If listOfNodes.Contains(pNodeInfo) = False Then
                            listOfNodes.Add(pNodeInfo)
                        Else
                            listOfNodes.Remove(pNodeInfo)
                            listOfNodes.Add(pNodeInfo)
                        End If
                        listNextLinks = _NextLinksByLinkGroupDictionnary(link)
                        For Each lnk2 As Northwoods.GoXam.Link In listNextLinks
                            If IsBypass(lnk2) Then

                            Else
                                filteredNextLinks.Add(lnk2)
                            End If
                        Next
                    Next
                    lowestXCoordinatesOfTree = lowestXCoordinatesOfTree + 1
                    nextLinks = filteredNextLinks
                End While
                ' Rows are placed once columns are known, since placeholders take their columns
                ' from the split and merge members.
                MasterYCoordinates(FindFirstNorthwoodsLink(listLinks).FromNode, listNode, listLinks, Group, listOfNodes, IsStreamGroupCold(Group))

            End If


            Return listOfNodes
        End Function
        ''' <summary>
        ''' Scans the helpers and builds, per stream group, the cooler or environment helper whose
        ''' FromNodeFirst is furthest right and, for real exchangers, the right-most member on each
        ''' side: the inlet for right-to-left members and the outlet otherwise.
        ''' </summary>
        Private Sub FillLastUtilityExchangers(ByRef exchangerHelpers As List(Of StraightExchangerHelper), ByRef listOfListOfDiagramMember As Dictionary(Of Guid, List(Of NodeInfo)))
            Dim dicoLastStraightExchangerIsCoolerEnvironmentByGroup As New Dictionary(Of Guid, StraightExchangerHelper)
            Dim dicoLastMemberIsNotCoolerEnvironmentByGroup As New Dictionary(Of Guid, NodeInfo)
            For Each exchanger As StraightExchangerHelper In exchangerHelpers
                If exchanger.IsCooler = True Or exchanger.IsEnvironment = True Then
                    If dicoLastStraightExchangerIsCoolerEnvironmentByGroup.ContainsKey(exchanger.FromNodeFirst.GroupId) Then
                        If dicoLastStraightExchangerIsCoolerEnvironmentByGroup(exchanger.FromNodeFirst.GroupId).FromNodeFirst.LevelX < exchanger.FromNodeFirst.LevelX Then
                            dicoLastStraightExchangerIsCoolerEnvironmentByGroup(exchanger.FromNodeFirst.GroupId) = exchanger
                        End If
                    Else
                        dicoLastStraightExchangerIsCoolerEnvironmentByGroup.Add(exchanger.FromNodeFirst.GroupId, exchanger)
                    End If
                Else

                    If exchanger.FauxHelper = False Then

                        If dicoLastMemberIsNotCoolerEnvironmentByGroup.ContainsKey(exchanger.FromNodeFirst.GroupId) Then
                            ' For a right-to-left member the inlet is the right-hand end and
                            ' replaces the stored entry when further right; for a left-to-right
                            ' member the outlet plays that role.
                            If exchanger.FromNodeFirst.IsRightToLeft = True AndAlso dicoLastMemberIsNotCoolerEnvironmentByGroup(exchanger.FromNodeFirst.GroupId).LevelX < exchanger.FromNodeFirst.LevelX Then
                                dicoLastMemberIsNotCoolerEnvironmentByGroup(exchanger.FromNodeFirst.GroupId) = exchanger.FromNodeFirst
                            Else
                                If exchanger.FromNodeFirst.IsRightToLeft = False AndAlso dicoLastMemberIsNotCoolerEnvironmentByGroup(exchanger.ToNodeFirst.GroupId).LevelX < exchanger.ToNodeFirst.LevelX Then
                                    dicoLastMemberIsNotCoolerEnvironmentByGroup(exchanger.FromNodeFirst.GroupId) = exchanger.ToNodeFirst
                                End If
                            End If
                        Else
                            If exchanger.FromNodeFirst.IsRightToLeft = True Then
                                dicoLastMemberIsNotCoolerEnvironmentByGroup.Add(exchanger.FromNodeFirst.GroupId, exchanger.FromNodeFirst)
                            Else
                                If exchanger.FromNodeFirst.IsRightToLeft = False Then
                                    dicoLastMemberIsNotCoolerEnvironmentByGroup.Add(exchanger.FromNodeFirst.GroupId, exchanger.ToNodeFirst)
                                End If
                            End If

                        End If

                        If dicoLastMemberIsNotCoolerEnvironmentByGroup.ContainsKey(exchanger.FromNodeSecond.GroupId) Then
                            If exchanger.FromNodeSecond.IsRightToLeft = True AndAlso dicoLastMemberIsNotCoolerEnvironmentByGroup(exchanger.FromNodeSecond.GroupId).LevelX < exchanger.FromNodeSecond.LevelX Then
                                dicoLastMemberIsNotCoolerEnvironmentByGroup(exchanger.FromNodeSecond.GroupId) = exchanger.FromNodeSecond
                            Else
                                If exchanger.FromNodeSecond.IsRightToLeft = False AndAlso dicoLastMemberIsNotCoolerEnvironmentByGroup(exchanger.ToNodeSecond.GroupId).LevelX < exchanger.ToNodeSecond.LevelX Then
                                    dicoLastMemberIsNotCoolerEnvironmentByGroup(exchanger.FromNodeSecond.GroupId) = exchanger.ToNodeSecond
                                End If
                            End If
                        Else
                            If exchanger.FromNodeSecond.IsRightToLeft = True Then
                                dicoLastMemberIsNotCoolerEnvironmentByGroup.Add(exchanger.FromNodeSecond.GroupId, exchanger.FromNodeSecond)
                            Else
                                If exchanger.FromNodeSecond.IsRightToLeft = False Then
                                    dicoLastMemberIsNotCoolerEnvironmentByGroup.Add(exchanger.FromNodeSecond.GroupId, exchanger.ToNodeSecond)
                                End If
                            End If
                        End If


                    End If


                End If
            Next
        End Sub
        ''' <summary>
        ''' Groups the diagram's stream-connector nodes by stream group id without duplicates and
        ''' rebuilds _MergingWithSplittingPointDictionnary by pairing each merging node with its
        ''' split. It must run after FillAllLinksDictionnaries, whose predecessor map the split
        ''' search walks.
        ''' </summary>
        Private Sub FillNodesByGroupDictionnary(ByRef nodes As IEnumerable(Of Northwoods.GoXam.Node), ByRef NodesByGroupDictionnary As Dictionary(Of Guid, List(Of Northwoods.GoXam.Node)), ByRef links As IEnumerable(Of Northwoods.GoXam.Link))
            Dim lstNode As List(Of Northwoods.GoXam.Node) = New List(Of Northwoods.GoXam.Node)()
            Dim strm As StreamNode = Nothing
            Dim strmStreamConnector As StreamConnector = Nothing
            Dim foundNode As Northwoods.GoXam.Node = Nothing
            ' Recreated on each pass so pairs from an earlier diagram do not survive into this
            ' one.
            _MergingWithSplittingPointDictionnary = New Dictionary(Of Northwoods.GoXam.Node, Northwoods.GoXam.Node)()
            For Each nodeToProcess As Northwoods.GoXam.Node In nodes
                strm = TryCast(nodeToProcess.Data, StreamNode)

                If (IsMergingPoint(nodeToProcess, links) = True) Then
                    ' A merge whose split cannot be found gets no entry; later lookups of it then
                    ' throw and end in the surrounding Try blocks.
                    foundNode = FindSplittingNodeCorrespondingToMergingNode(nodeToProcess, links)
                    If foundNode IsNot Nothing And nodeToProcess IsNot Nothing Then
                        _MergingWithSplittingPointDictionnary.Add(nodeToProcess, foundNode)
                    End If
                End If

                ' Only nodes whose StreamNode data is a StreamConnector are grouped; other nodes
                ' still take part in link walks but get no group entry.
                If strm IsNot Nothing Then
                    strmStreamConnector = TryCast(strm.Data, StreamConnector)

                    If strmStreamConnector IsNot Nothing Then
                        If NodesByGroupDictionnary.ContainsKey(strmStreamConnector.StreamGroupId) = False Then
                            lstNode = New List(Of Northwoods.GoXam.Node)
                            lstNode.Add(nodeToProcess)
                            NodesByGroupDictionnary.Add(strmStreamConnector.StreamGroupId, lstNode)
                        Else
                            lstNode = Nothing
                            lstNode = NodesByGroupDictionnary(strmStreamConnector.StreamGroupId)
                            If lstNode IsNot Nothing Then
                                If lstNode.Contains(nodeToProcess) = False Then
                                    lstNode.Add(nodeToProcess)
                                End If
                            Else
                                lstNode = New List(Of Northwoods.GoXam.Node)
                                lstNode.Add(nodeToProcess)
                            End If
                        End If

                    End If
                End If

            Next
        End Sub
        ''' <summary>
        ''' Recreates the shared lookup dictionaries for this pass and fills them: non-bypass stream
        ''' links by group, each stream link's successor links, and for every node its incoming
        ''' links and their start nodes. The outgoing maps are filled inside
        ''' FindNextNorthwoodsLinksMod, which scans all links on each call, so the work grows with
        ''' the square of the link count.
        ''' </summary>
        Private Sub FillAllLinksDictionnaries(ByRef links As IEnumerable(Of Northwoods.GoXam.Link), ByRef LinksByGroupDictionnary As Dictionary(Of Guid, List(Of Northwoods.GoXam.Link)))
            Dim strm As StreamLink = Nothing
            Dim currentstreamgroup As Model.Stream = Nothing
            Dim listLinks As List(Of Northwoods.GoXam.Link) = Nothing
            Dim nodeList As List(Of Northwoods.GoXam.Node) = Nothing
            Dim listOfAllLinks = New List(Of Northwoods.GoXam.Link)()
            _PreviousLinksByNodeDictionnary = New Dictionary(Of Northwoods.GoXam.Node, List(Of Northwoods.GoXam.Link))()
            _PreviousNodesByNodeDictionnary = New Dictionary(Of Northwoods.GoXam.Node, List(Of Northwoods.GoXam.Node))()
            _LinksWithFromNodeDictionnary = New Dictionary(Of Northwoods.GoXam.Node, List(Of Northwoods.GoXam.Link))
            _NextLinksByLinkGroupDictionnary = New Dictionary(Of Northwoods.GoXam.Link, List(Of Northwoods.GoXam.Link))
            _NodesWithFromNodeDictionnary = New Dictionary(Of Northwoods.GoXam.Node, List(Of Northwoods.GoXam.Node))
            _FakeNodeInfosWithFromNodeDictionnary = New Dictionary(Of Northwoods.GoXam.Node, List(Of NodeInfo))
            For Each lnk As Northwoods.GoXam.Link In links
                strm = TryCast(lnk.Data, StreamLink)

                If strm IsNot Nothing Then
                    currentstreamgroup = TryCast(strm.Data, Model.Stream)

                    If currentstreamgroup IsNot Nothing Then

                        ' Bypass stream links are left out of every map built in this loop, so the
                        ' column and row walks never follow them.
                        If currentstreamgroup.TrunkBranchOrBypass = Model.TrunkBranchOrBypass.Bypass Then
                            Continue For
                        End If

                        If LinksByGroupDictionnary.ContainsKey(currentstreamgroup.StreamGroupId) = False Then
                            listLinks = New List(Of Northwoods.GoXam.Link)
                            listLinks.Add(lnk)
                            LinksByGroupDictionnary.Add(currentstreamgroup.StreamGroupId, listLinks)
                        Else
                            listLinks = Nothing
                            listLinks = LinksByGroupDictionnary(currentstreamgroup.StreamGroupId)
                            If listLinks IsNot Nothing Then
                                If listLinks.Contains(lnk) = False Then
                                    listLinks.Add(lnk)
                                End If
                            Else
                                listLinks = New List(Of Northwoods.GoXam.Link)
                                listLinks.Add(lnk)
                            End If
                        End If

                    End If

                    ' Added for each stream link that gets this far, including links whose data is
                    ' not a Stream.
                    _NextLinksByLinkGroupDictionnary.Add(lnk, FindNextNorthwoodsLinksMod(links, lnk))

                End If

                ' Start nodes get an empty entry so that lookups of a chain's first node, which
                ' has no incoming link, still succeed.
                If lnk.FromNode IsNot Nothing Then
                    If _PreviousLinksByNodeDictionnary.ContainsKey(lnk.FromNode) = False Then
                        _PreviousLinksByNodeDictionnary.Add(lnk.FromNode, New List(Of Northwoods.GoXam.Link))

                        _PreviousNodesByNodeDictionnary.Add(lnk.FromNode, New List(Of Northwoods.GoXam.Node))
                    End If
                End If

                ' Incoming links are recorded for every link that is not a bypass stream link, not
                ' only for stream links.
                If lnk.ToNode IsNot Nothing Then
                    If _PreviousLinksByNodeDictionnary.ContainsKey(lnk.ToNode) = False Then
                        _PreviousLinksByNodeDictionnary.Add(lnk.ToNode, New List(Of Northwoods.GoXam.Link))
                        _PreviousLinksByNodeDictionnary(lnk.ToNode).Add(lnk)

                        _PreviousNodesByNodeDictionnary.Add(lnk.ToNode, New List(Of Northwoods.GoXam.Node))
                        _PreviousNodesByNodeDictionnary(lnk.ToNode).Add(lnk.FromNode)


                    Else
                        _PreviousLinksByNodeDictionnary(lnk.ToNode).Add(lnk)

                        _PreviousNodesByNodeDictionnary(lnk.ToNode).Add(lnk.FromNode)
                    End If
                End If
            Next
        End Sub
        ''' <summary>
        ''' Starts at the list's first link and steps to a preceding link in the same list until
        ''' none exists, returning the chain's first link; an empty list returns Nothing. For links
        ''' listed as b→c, S→a, a→b it steps b→c, a→b, S→a and returns S→a.
        ''' </summary>
        Private Function FindFirstNorthwoodsLink(linkList As List(Of Northwoods.GoXam.Link)) As Northwoods.GoXam.Link
            Dim currentLink As Northwoods.GoXam.Link = Nothing
            Dim previousLink As Northwoods.GoXam.Link = Nothing

            If linkList.Count >= 1 Then
                currentLink = linkList(0)
            End If

            While currentLink IsNot Nothing
                previousLink = currentLink
                currentLink = FindPreviousNorthWoodsLink(linkList, currentLink)
            End While

            Return previousLink
        End Function
        ''' <summary>
        ''' Returns the non-bypass links starting at the node where link ends, matching nodes by
        ''' StreamNode key rather than by object. While scanning it also collects the links leaving
        ''' link's start and end nodes and stores them, with their targets, in the outgoing maps.
        ''' </summary>
        Private Function FindNextNorthwoodsLinksMod(links As IEnumerable(Of Northwoods.GoXam.Link), link As Northwoods.GoXam.Link) As List(Of Northwoods.GoXam.Link)
            Dim listLink = New List(Of Northwoods.GoXam.Link)()
            Dim streamLink As StreamLink = Nothing
            Dim currentstream As Model.Stream = Nothing
            Dim LinksWithFromNodeList As List(Of Northwoods.GoXam.Link) = New List(Of Northwoods.GoXam.Link)()
            Dim NodeswithFromNodeList As List(Of Northwoods.GoXam.Node) = New List(Of Northwoods.GoXam.Node)()
            Dim LinksWithToNodeList As List(Of Northwoods.GoXam.Link) = New List(Of Northwoods.GoXam.Link)()
            Dim NodeswithToNodeList As List(Of Northwoods.GoXam.Node) = New List(Of Northwoods.GoXam.Node)()

            For Each lnk As Northwoods.GoXam.Link In links
                streamLink = TryCast(lnk.Data, StreamLink)
                If streamLink IsNot Nothing Then
                    currentstream = TryCast(streamLink.Data, Model.Stream)
                    If currentstream IsNot Nothing Then
                        If currentstream.TrunkBranchOrBypass = Model.TrunkBranchOrBypass.Bypass Then
                            Continue For
                        End If
                    End If
                End If

                If lnk.FromNode IsNot Nothing Then


                    If TypeOf lnk.FromNode.Data Is StreamNode Then
                        If link.FromNode IsNot Nothing Then
                            ' Nodes are matched by Key, so two node objects with equal keys count
                            ' as the same point of the stream.
                            If (TryCast(lnk.FromNode.Data, StreamNode).Key = TryCast(link.FromNode.Data, StreamNode).Key) Then
                                LinksWithFromNodeList.Add(lnk)
                                NodeswithFromNodeList.Add(lnk.ToNode)
                            End If
                        End If
                        If link.ToNode IsNot Nothing Then
                            If (TryCast(lnk.FromNode.Data, StreamNode).Key = TryCast(link.ToNode.Data, StreamNode).Key) Then
                                listLink.Add(lnk)
                                LinksWithToNodeList.Add(lnk)
                                NodeswithToNodeList.Add(lnk.ToNode)
                            End If
                        End If

                    End If
                End If
            Next


            ' Outgoing lists are stored only when the node has none yet; every call builds them
            ' from the full link set, so a later call would produce the same lists.
            If _LinksWithFromNodeDictionnary.ContainsKey(link.FromNode) = False Then
                _LinksWithFromNodeDictionnary.Add(link.FromNode, LinksWithFromNodeList)
                _NodesWithFromNodeDictionnary.Add(link.FromNode, NodeswithFromNodeList)
            End If
            If _LinksWithFromNodeDictionnary.ContainsKey(link.ToNode) = False Then
                _LinksWithFromNodeDictionnary.Add(link.ToNode, LinksWithToNodeList)
                _NodesWithFromNodeDictionnary.Add(link.ToNode, NodeswithToNodeList)
            End If

            Return listLink
        End Function
        ''' <summary>
        ''' Collects every link whose start node has the same StreamNode key as node, with those
        ''' links' targets, and hands both lists back through the ByRef parameters; bypass links are
        ''' not filtered out here.
        ''' </summary>
        Private Sub FindNextNorthwoodsLinksFromNode(links As IEnumerable(Of Northwoods.GoXam.Link), node As Northwoods.GoXam.Node, ByRef nextLinks As List(Of Northwoods.GoXam.Link), ByRef nextNodes As List(Of Northwoods.GoXam.Node))
            Dim listLink = New List(Of Northwoods.GoXam.Link)()
            Dim listNode = New List(Of Northwoods.GoXam.Node)()

            For Each lnk As Northwoods.GoXam.Link In links
                If lnk.FromNode IsNot Nothing Then
                    If TypeOf lnk.FromNode.Data Is StreamNode Then
                        If (TryCast(lnk.FromNode.Data, StreamNode).Key = TryCast(node.Data, StreamNode).Key) Then
                            listLink.Add(lnk)
                            listNode.Add(lnk.ToNode)
                        End If
                    End If
                End If
            Next

            nextLinks = listLink
            nextNodes = listNode
        End Sub
        ''' <summary>
        ''' Returns the first link whose end node has the same StreamNode key as link's start node,
        ''' or Nothing; at a merge, where several links arrive, only the first found is returned.
        ''' </summary>
        Private Function FindPreviousNorthWoodsLink(links As IEnumerable(Of Northwoods.GoXam.Link), link As Northwoods.GoXam.Link) As Northwoods.GoXam.Link

            For Each lnk As Northwoods.GoXam.Link In links

                If lnk.ToNode IsNot Nothing And lnk.FromNode IsNot Nothing And link.FromNode IsNot Nothing Then
                    If TypeOf lnk.ToNode.Data Is StreamNode Then
                        If (TryCast(lnk.ToNode.Data, StreamNode).Key = TryCast(link.FromNode.Data, StreamNode).Key) Then
                            Return lnk
                        End If
                    End If
                End If

            Next

            Return Nothing
        End Function
        ''' <summary>
        ''' Returns all links ending at a node with node's StreamNode key, unlike
        ''' FindPreviousNorthWoodsLink, which stops at the first.
        ''' </summary>
        Private Function FindPreviousNorthwoodsLinksFromNode(links As IEnumerable(Of Northwoods.GoXam.Link), node As Northwoods.GoXam.Node) As List(Of Northwoods.GoXam.Link)
            Dim listLink = New List(Of Northwoods.GoXam.Link)()

            For Each lnk As Northwoods.GoXam.Link In links
                If TypeOf lnk.ToNode.Data Is StreamNode Then
                    If (TryCast(lnk.ToNode.Data, StreamNode).Key = TryCast(node.Data, StreamNode).Key) Then
                        listLink.Add(lnk)
                    End If
                End If
            Next

            Return listLink
        End Function
        ''' <summary>
        ''' Walks backward from a merge counting merges and splits; the first node where the counts
        ''' are equal is its split. From outer merge M back through inner merge m, inner split s and
        ''' outer split S the counts are merges 2, splits 1 at s and 2, 2 at S, so S is returned.
        ''' </summary>
        Private Function FindSplittingNodeCorrespondingToMergingNode(pNode As Northwoods.GoXam.Node, links As IEnumerable(Of Northwoods.GoXam.Link)) As Northwoods.GoXam.Node
            Dim nodeReturn As Northwoods.GoXam.Node = Nothing
            Dim numberSplit As Integer = 0
            Dim numberMerge As Integer = 0
            If IsMergingPoint(pNode, links) Then
                LoopThroughUntilReachingSplit(pNode, links, numberSplit, numberMerge, nodeReturn)
            End If
            Return nodeReturn
        End Function
        ''' <summary>
        ''' Mirror of the split search: walks forward from a split through the outgoing map,
        ''' counting splits and merges, and returns the first node where they balance; a node that
        ''' is not a split yields Nothing.
        ''' </summary>
        Private Function FindMergingNodeCorrespondingToSplittingNode(pNode As Northwoods.GoXam.Node, links As IEnumerable(Of Northwoods.GoXam.Link)) As Northwoods.GoXam.Node
            Dim nodeReturn As Northwoods.GoXam.Node = Nothing
            Dim numberSplit As Integer = 0
            Dim numberMerge As Integer = 0
            If IsSplittingPoint(pNode, links) Then
                LoopThroughUntilReachingMerging(pNode, links, numberSplit, numberMerge, nodeReturn)
            End If
            Return nodeReturn
        End Function
        ''' <summary>
        ''' Returns the first placeholder tied to node whose row equals y, or Nothing; real members
        ''' are not matched because only placeholders are given a FakeNode in this class.
        ''' </summary>
        Private Function FindMemberWithFakeNodeAndY(node As Northwoods.GoXam.Node, y As Integer, ByRef listOfMembers As List(Of NodeInfo)) As NodeInfo

            For Each member As NodeInfo In listOfMembers
                If member.FakeNode IsNot Nothing Then
                    If member.FakeNode.Equals(node) And member.LevelY = y Then
                        Return member
                    End If
                End If

            Next
            Return Nothing
        End Function
        ''' <summary>
        ''' Walks back from link while the current link's start node has at most one outgoing link,
        ''' collecting the links passed. For S→a→b→M with S a split, starting at b→M it collects a→b
        ''' and S→a and stops at S; for a direct S→M the result is empty. Exceptions end the walk
        ''' with what was collected.
        ''' </summary>
        Private Function GetListWhileNotSplittingPoint(links As IEnumerable(Of Northwoods.GoXam.Link), link As Northwoods.GoXam.Link) As List(Of Northwoods.GoXam.Link)
            Dim whileNotSplitting As List(Of Northwoods.GoXam.Link) = New List(Of Northwoods.GoXam.Link)
            Dim previousNorthWoodsLink As Northwoods.GoXam.Link = Nothing
            previousNorthWoodsLink = link
            Try

                While GetAllLinkWithFromNode(previousNorthWoodsLink.FromNode, links).Count <= 1
                    previousNorthWoodsLink = FindPreviousNorthWoodsLink(links, previousNorthWoodsLink)
                    If previousNorthWoodsLink IsNot Nothing Then
                        whileNotSplitting.Add(previousNorthWoodsLink)
                    Else
                        Exit While
                    End If
                End While

            Catch ex As Exception

            End Try

            Return whileNotSplitting
        End Function
        ''' <summary>
        ''' Returns the first real member for pNode, or Nothing; placeholders are skipped, so the
        ''' result carries the node's own column and row.
        ''' </summary>
        Private Function GetMemberWithNode(pNode As Northwoods.GoXam.Node, ByRef listOfMembers As List(Of NodeInfo)) As NodeInfo
            For Each member As NodeInfo In listOfMembers
                If member.Node IsNot Nothing Then
                    If member.Node.Equals(pNode) And member.IsFakeNode = False Then
                        Return member
                    End If
                End If
            Next
            Return Nothing
        End Function
        ''' <summary>
        ''' Starts from the first member matching pNode, real or placeholder, then moves to any
        ''' later placeholder further from row 0. A placeholder off rows 1 and -1 may then give way
        ''' to a counterpart on the opposite side of row 0 found through FindMemberWithFakeNodeAndY
        ''' or the lowest or highest placeholder, depending on UpOrDown.
        ''' </summary>
        Private Function GetMemberWithNodeFaux(pNode As Northwoods.GoXam.Node, ByRef listOfMembers As List(Of NodeInfo), UpOrDown As Integer) As NodeInfo
            Dim foundMember As NodeInfo = Nothing
            Dim replacementMember As NodeInfo = Nothing

            For Each member As NodeInfo In listOfMembers


                If member.Node IsNot Nothing Then
                    If member.Node.Equals(pNode) Then
                        If foundMember Is Nothing Then
                            foundMember = member
                        End If
                    End If
                Else
                    If member.FakeNode IsNot Nothing Then
                        If member.FakeNode.Equals(pNode) Then
                            If foundMember Is Nothing Then
                                foundMember = member
                            Else
                                If Math.Abs(foundMember.LevelY) < Math.Abs(member.LevelY) Then
                                    foundMember = member
                                End If
                            End If

                        End If
                    End If
                End If
            Next


            ' For a row above 0 with nothing at the negated row, the entry one row closer to 0 on
            ' the negated side is taken, else the lowest placeholder when UpOrDown is -1; for rows
            ' at or below 0, the entry at the positive row, else the highest when UpOrDown is 1.
            If foundMember.FakeNode IsNot Nothing Then
                If foundMember.LevelY <> 1 And foundMember.LevelY <> -1 Then
                    If foundMember.LevelY > 0 Then
                        If FindMemberWithFakeNodeAndY(foundMember.FakeNode, CInt(foundMember.LevelY * -1), listOfMembers) Is Nothing Then
                            replacementMember = FindMemberWithFakeNodeAndY(foundMember.FakeNode, CInt((foundMember.LevelY - 1) * -1), listOfMembers)
                            If replacementMember Is Nothing And UpOrDown = -1 Then
                                replacementMember = GetLowestYNodeInfo(pNode, listOfMembers)
                            End If
                        End If
                    Else
                        replacementMember = FindMemberWithFakeNodeAndY(foundMember.FakeNode, CInt(Math.Abs(foundMember.LevelY)), listOfMembers)
                        If replacementMember Is Nothing And UpOrDown = 1 Then
                            replacementMember = GetHighestYNodeInfo(pNode, listOfMembers)
                        End If
                    End If
                End If
            End If
            If replacementMember IsNot Nothing Then
                foundMember = replacementMember
            End If

            Return foundMember
        End Function
        ''' <summary>
        ''' Returns the member with the smallest row, the first one on ties, or Nothing for an empty
        ''' list.
        ''' </summary>
        Private Function GetLowestYNodeInfo(ByRef listOfMembers As List(Of NodeInfo)) As NodeInfo
            Dim lowestY As NodeInfo = Nothing

            For Each member As NodeInfo In listOfMembers
                If lowestY Is Nothing Then
                    lowestY = member
                Else
                    If lowestY.LevelY > member.LevelY Then
                        lowestY = member
                    End If
                End If
            Next
            Return lowestY
        End Function
        ''' <summary>
        ''' Same search restricted to placeholders tied to node; Nothing when the node has none.
        ''' </summary>
        Private Function GetLowestYNodeInfo(node As Northwoods.GoXam.Node, ByRef listOfMembers As List(Of NodeInfo)) As NodeInfo
            Dim lowestY As NodeInfo = Nothing

            For Each member As NodeInfo In listOfMembers
                If member.FakeNode IsNot Nothing Then
                    If member.FakeNode.Equals(node) Then
                        If lowestY Is Nothing Then
                            lowestY = member
                        Else
                            If lowestY.LevelY > member.LevelY Then
                                lowestY = member
                            End If
                        End If

                    End If
                End If
            Next
            Return lowestY
        End Function
        ''' <summary>
        ''' Returns the member with the largest column, placeholders included, the first one on
        ''' ties, or Nothing for an empty list.
        ''' </summary>
        Private Function GetHighestXNodeInfo(ByRef listOfMembers As List(Of NodeInfo)) As NodeInfo
            Dim highestX As NodeInfo = Nothing
            For Each member As NodeInfo In listOfMembers
                If highestX Is Nothing Then
                    highestX = member
                Else
                    If highestX.LevelX < member.LevelX Then
                        highestX = member
                    End If
                End If
            Next
            Return highestX
        End Function
        ''' <summary>
        ''' Returns the placeholder tied to node with the largest row, the first one on ties, or
        ''' Nothing when the node has none.
        ''' </summary>
        Private Function GetHighestYNodeInfo(node As Northwoods.GoXam.Node, ByRef listOfMembers As List(Of NodeInfo)) As NodeInfo
            Dim highestY As NodeInfo = Nothing

            For Each member As NodeInfo In listOfMembers
                If member.FakeNode IsNot Nothing Then
                    If member.FakeNode.Equals(node) Then
                        If highestY Is Nothing Then
                            highestY = member
                        Else
                            If highestY.LevelY < member.LevelY Then
                                highestY = member
                            End If
                        End If

                    End If
                End If
            Next
            Return highestY
        End Function
        ''' <summary>
        ''' Matches start nodes by object equality, unlike the key-based searches, and returns an
        ''' empty list for Nothing; GetListWhileNotSplittingPoint uses the count to recognise a
        ''' split.
        ''' </summary>
        Private Function GetAllLinkWithFromNode(node As Northwoods.GoXam.Node, links As IEnumerable(Of Northwoods.GoXam.Link)) As List(Of Northwoods.GoXam.Link)
            Dim linklist As List(Of Northwoods.GoXam.Link) = New List(Of Northwoods.GoXam.Link)()

            If node IsNot Nothing Then
                For Each lnk As Northwoods.GoXam.Link In links
                    If lnk.FromNode IsNot Nothing Then
                        If lnk.FromNode.Equals(node) Then
                            linklist.Add(lnk)
                        End If
                    End If
                Next
            End If


            Return linklist
        End Function
        ''' <summary>
        ''' Returns the links whose end node equals node by object equality.
        ''' </summary>
        Private Function GetAllLinkWithToNode(node As Northwoods.GoXam.Node, links As IEnumerable(Of Northwoods.GoXam.Link)) As List(Of Northwoods.GoXam.Link)
            Dim linklist As List(Of Northwoods.GoXam.Link) = New List(Of Northwoods.GoXam.Link)()

            For Each lnk As Northwoods.GoXam.Link In links
                If lnk.ToNode.Equals(node) Then
                    linklist.Add(lnk)
                End If
            Next

            Return linklist
        End Function
        ''' <summary>
        ''' Sorts the links ending at node into direct links, whose start node is a split or has no
        ''' preceding link, and last links of branches with nodes whose two ends lie in different
        ''' columns; links whose ends share a column go into neither list. If a branch's end members
        ''' cannot be found, it returns early with the lists as filled so far.
        ''' </summary>
        Private Sub GetLinkWithoutNodesBetweenInSplitAndLastLinksBeforeMergingPoint(node As Northwoods.GoXam.Node, links As IEnumerable(Of Northwoods.GoXam.Link), ByRef listLinksWithoutNodes As List(Of Northwoods.GoXam.Link), ByRef listLastLink As List(Of Northwoods.GoXam.Link), ByRef listOfMembers As List(Of NodeInfo))

            Dim currentCoordinateFrom As Double = 0
            Dim currentCoordinateTo As Double = 0

            listLinksWithoutNodes = New List(Of Northwoods.GoXam.Link)
            listLastLink = New List(Of Northwoods.GoXam.Link)

            For Each lnk As Northwoods.GoXam.Link In links

                If lnk.ToNode Is Nothing Then
                Else
                    If lnk.ToNode.Equals(node) = True Then
                        If GetListWhileNotSplittingPoint(links, lnk).Count = 0 Then
                            listLinksWithoutNodes.Add(lnk)

                        Else
                            Dim lastNodeInfoFrom As NodeInfo = GetMemberWithNode(lnk.FromNode, listOfMembers)
                            Dim lastNodeInfoTo As NodeInfo = GetMemberWithNode(lnk.ToNode, listOfMembers)
                            If lastNodeInfoFrom IsNot Nothing And lastNodeInfoTo IsNot Nothing Then

                                currentCoordinateFrom = lastNodeInfoFrom.LevelX
                                currentCoordinateTo = lastNodeInfoTo.LevelX
                            Else
                                Exit Sub
                            End If

                            If currentCoordinateFrom < currentCoordinateTo Then
                                listLastLink.Add(lnk)

                            ElseIf currentCoordinateFrom > currentCoordinateTo Then
                                listLastLink.Add(lnk)

                            End If
                        End If
                    End If
                End If

            Next
        End Sub
        ''' <summary>
        ''' Returns the links leaving a split toward nodes that are not merges and lie in a
        ''' different column, which are the first links of branches that carry nodes.
        ''' </summary>
        Private Function GetLinkAfterSplittingPoint(node As Northwoods.GoXam.Node, links As IEnumerable(Of Northwoods.GoXam.Link), ByRef listOfMembers As List(Of NodeInfo)) As List(Of Northwoods.GoXam.Link)
            Dim linkList As List(Of Northwoods.GoXam.Link) = New List(Of Northwoods.GoXam.Link)
            Dim currentCoordinateFrom As Double = 0
            Dim currentCoordinateTo As Double = 0

            For Each lnk As Northwoods.GoXam.Link In links
                If lnk.FromNode.Equals(node) Then
                    If IsMergingPoint(lnk.ToNode, links) = False Then
                        currentCoordinateFrom = GetMemberWithNode(lnk.FromNode, listOfMembers).LevelX
                        currentCoordinateTo = GetMemberWithNode(lnk.ToNode, listOfMembers).LevelX
                        If currentCoordinateFrom < currentCoordinateTo Then
                            'We got the branch after the splitting point
                            linkList.Add(lnk)
                        ElseIf currentCoordinateFrom > currentCoordinateTo Then
                            linkList.Add(lnk)
                        End If
                    End If
                End If
            Next
            Return linkList
        End Function
        ''' <summary>
        ''' Returns the links into a merge that either have nodes behind them back to the split, or
        ''' are direct but leave the merge more than one column from its split: hot groups need the
        ''' split exactly one column left of the merge, cold groups one column right. With a hot
        ''' split at 3 and merge at 5, 5 - 1 = 4 differs from 3, so the direct link is returned.
        ''' </summary>
        Private Function GetLinkWithNodesBetweenInSplitOrWithMoreThanOneLayerSpace(node As Northwoods.GoXam.Node, links As IEnumerable(Of Northwoods.GoXam.Link), listOfMembers As List(Of NodeInfo), froid As Boolean) As List(Of Northwoods.GoXam.Link)
            Dim retourne As List(Of Northwoods.GoXam.Link) = New List(Of Northwoods.GoXam.Link)
            Dim noeud1 As NodeInfo = Nothing
            Dim noeud2 As NodeInfo = Nothing

            'On evalue s'il y a un lien entre les membres
            For Each lnk As Northwoods.GoXam.Link In links
                If lnk.ToNode Is Nothing Then
                Else

                    If lnk.ToNode.Equals(node) = True Then
                        If GetListWhileNotSplittingPoint(links, lnk).Count <> 0 Then
                            retourne.Add(lnk)
                        Else
                            If froid = True Then
                                noeud1 = GetMemberWithNode(node, listOfMembers)
                                noeud2 = GetMemberWithNode(_MergingWithSplittingPointDictionnary(node), listOfMembers)
                                If noeud1 IsNot Nothing And noeud2 IsNot Nothing Then
                                    If noeud1.LevelX + 1 <> noeud2.LevelX Then
                                        retourne.Add(lnk)
                                    End If
                                End If
                            Else

                                noeud1 = GetMemberWithNode(node, listOfMembers) 'M
                                noeud2 = GetMemberWithNode(_MergingWithSplittingPointDictionnary(node), listOfMembers) 'SplitingPoint du merge
                                If noeud1 IsNot Nothing And noeud2 IsNot Nothing Then
                                    If noeud1.LevelX - 1 <> noeud2.LevelX Then
                                        retourne.Add(lnk)
                                    End If
                                End If
                            End If

                        End If
                    End If
                End If

            Next

            Return retourne
        End Function
        ''' <summary>
        ''' Counts the rows one branch of a split needs until its matching merge: 1 for the branch
        ''' itself plus the largest nested block met along it. A plain branch returns 1; a branch
        ''' holding one nested split with two plain sub-branches returns 1 + (1 + 1) = 3. Without a
        ''' matching merge it returns 1.
        ''' </summary>
        Private Function GetNumberOfLevels(splittingNode As Northwoods.GoXam.Node, branch As Northwoods.GoXam.Link, links As IEnumerable(Of Northwoods.GoXam.Link)) As Integer
            Dim currentLevels = 1

            'First we find the merging point corresponding to the splitting node
            Dim mergingNodeCorrespondingToSplittingNode As Northwoods.GoXam.Node = FindMergingNodeCorrespondingToSplittingNode(splittingNode, links)
            If mergingNodeCorrespondingToSplittingNode Is Nothing Then
                Return currentLevels
            End If
            Dim lnklist As List(Of Northwoods.GoXam.Link) = New List(Of Northwoods.GoXam.Link)()
            'First we add the first branch found
            lnklist.Add(branch)

            Dim totalmax As Integer = 0
            While True

                If lnklist.Count = 1 Then
                    If lnklist(0).ToNode.Equals(mergingNodeCorrespondingToSplittingNode) Then
                        'we have end of the branch (case 1 link between split and merge)
                        Exit While

                    Else

                        ' A single link that has not reached the merge: the walk follows the chain
                        ' one node further.
                        lnklist = _LinksWithFromNodeDictionnary(lnklist(0).ToNode)
                    End If

                ElseIf lnklist.Count > 1 Then
                    ' Several links mean the branch splits again: the nested block needs the sum
                    ' of its sub-branches' levels, only the largest nested block along the branch
                    ' counts, and the walk resumes after the nested merge.
                    Dim newSplittingNode As Northwoods.GoXam.Node = lnklist(0).FromNode
                    Dim newMergingNode As Northwoods.GoXam.Node = FindMergingNodeCorrespondingToSplittingNode(newSplittingNode, links)
                    If newMergingNode Is Nothing Then
                        Exit While
                    End If


                    Dim totalForMultiple As Integer = 0
                    For Each lnk As Northwoods.GoXam.Link In lnklist
                        totalForMultiple = totalForMultiple + GetNumberOfLevels(newSplittingNode, lnk, links)
                    Next

                    totalmax = Math.Max(totalmax, totalForMultiple)
                    lnklist = _LinksWithFromNodeDictionnary(newMergingNode)
                Else
                    Exit While
                End If

            End While

            Return currentLevels + totalmax
        End Function
        ''' <summary>
        ''' Places the branches of a split on rows around originY, then recurses into nested splits.
        ''' Branches are sorted with LinkIComparer, the first half go up and the rest down, and each
        ''' side stacks its branches outward by their level counts. Nodes along a branch share one
        ''' row, merges return to their split's row, and direct split-to-merge branches get
        ''' placeholders through AddFakeNodes.
        ''' </summary>
        Private Sub SetBranchNodeYCoordinate(splittingNode As Northwoods.GoXam.Node, links As IEnumerable(Of Northwoods.GoXam.Link), listOfMembers As List(Of NodeInfo), originY As Integer, isColdStreamGroup As Boolean)
            If splittingNode Is Nothing Then
                Exit Sub
            End If

            If Not IsSplittingPoint(splittingNode, links) Then
                Exit Sub
            End If

            Dim correspondMergingNode As Northwoods.GoXam.Node = Nothing
            Dim destinationLinksFromSplittingPoint As List(Of Northwoods.GoXam.Link) = Nothing
            Dim secondaryLinks As List(Of Northwoods.GoXam.Link) = Nothing
            Dim currentlink As Northwoods.GoXam.Link = Nothing
            Dim upDownFactor As Integer = 1 '1 down -1 up
            Dim nblevelsSplitted As Integer = 0
            Dim nblevelsSplittedUp As Integer = 0
            Dim nblevelsSplitted2 As Integer = 0
            Dim nonBypassLinks As List(Of Northwoods.GoXam.Link) = New List(Of Northwoods.GoXam.Link)()
            Dim currentStream As Model.Stream = Nothing
            Dim tupdate As StreamLink = Nothing
            'Retirer les liens Bypass de la liste des liens
            correspondMergingNode = FindMergingNodeCorrespondingToSplittingNode(splittingNode, links)
            destinationLinksFromSplittingPoint = _LinksWithFromNodeDictionnary(splittingNode)

            ' Only links whose Stream is not a bypass are kept; links without stream data are
            ' dropped as well.
            For i As Integer = 0 To destinationLinksFromSplittingPoint.Count() - 1
                tupdate = TryCast(destinationLinksFromSplittingPoint(i).Data, StreamLink)
                If tupdate IsNot Nothing Then
                    currentStream = TryCast(tupdate.Data, Model.Stream)
                    If currentStream IsNot Nothing Then
                        If currentStream.TrunkBranchOrBypass <> Model.TrunkBranchOrBypass.Bypass Then
                            nonBypassLinks.Add(destinationLinksFromSplittingPoint(i))
                        End If
                    End If
                End If


            Next

            'Glouton qui trie , commence par faire le plus petit et finit par faire le plus grand 
            nonBypassLinks.Sort(New LinkIComparer())
            For i As Integer = 0 To nonBypassLinks.Count() - 1

                Dim sortedStreamLink As StreamLink = TryCast(nonBypassLinks(i).Data, StreamLink)
                If sortedStreamLink IsNot Nothing Then
                    Dim sortedStream As Model.Stream = TryCast(sortedStreamLink.Data, Model.Stream)
                    If sortedStream IsNot Nothing Then
                        If sortedStream.TrunkBranchOrBypass = Model.TrunkBranchOrBypass.Bypass Then
                            Continue For
                        End If
                    End If
                End If
                nblevelsSplitted2 = GetNumberOfLevels(splittingNode, nonBypassLinks(i), links)


                ' The first half of the sorted branches go up: with 2 branches index 0, with 3
                ' only index 0, with 4 indexes 0 and 1, because (count - 1) / 2 is a fractional
                ' division.
                If i < (nonBypassLinks.Count() - 1) / 2 Then
                    upDownFactor = -1
                Else
                    upDownFactor = 1

                End If


                ' A branch that is only a link from split to merge gets placeholders instead of a
                ' real member row.
                If nonBypassLinks(i).ToNode.Equals(correspondMergingNode) Then
                    AddFakeNodes(i, nonBypassLinks, links, GetMemberWithNode(nonBypassLinks(i).FromNode, listOfMembers), listOfMembers, originY, upDownFactor, isColdStreamGroup, nblevelsSplitted, nblevelsSplittedUp, nblevelsSplitted2)

                Else
                    secondaryLinks = New List(Of Northwoods.GoXam.Link)
                    secondaryLinks.Add(nonBypassLinks(i))

                    While True

                        For j As Integer = secondaryLinks.Count() - 1 To 0 Step -1

                            ' Partie bypass : on retire les liens bypass
                            Dim secondaryStreamLink As StreamLink = TryCast(secondaryLinks(j).Data, StreamLink)
                            If secondaryStreamLink Is Nothing Then
                                Continue For
                            End If
                            Dim secondaryStream As Model.Stream = TryCast(secondaryStreamLink.Data, Model.Stream)
                            If secondaryStream Is Nothing Then
                                Continue For
                            End If
                            If secondaryStream.TrunkBranchOrBypass = Model.TrunkBranchOrBypass.Bypass Then

                                secondaryLinks.RemoveAt(j)

                            End If
                        Next


                        ' The chain continues one link at a time; reaching the matching merge puts
                        ' the merge back on the split's row and ends this branch.
                        If secondaryLinks.Count() = 1 Then

                            If secondaryLinks(0).ToNode.Equals(correspondMergingNode) Then
                                GetMemberWithNode(correspondMergingNode, listOfMembers).LevelY = GetMemberWithNode(splittingNode, listOfMembers).LevelY
                                Exit While
                            Else

                                ' A branch node goes to originY plus half the even-rounded level
                                ' count plus the levels already used on its side, times the
                                ' direction. Two single-level branches from a split at row 0 land
                                ' on rows -1 and 1; a third lands at 0 + (2 / 2 + 1) * 1 = 2.
                                Dim roundedUpLevels As Integer = nblevelsSplitted2

                                If nblevelsSplitted2 Mod 2 = 1 Then
                                    roundedUpLevels = roundedUpLevels + 1
                                End If

                                If upDownFactor = 1 Then
                                    GetMemberWithNode(secondaryLinks(0).ToNode, listOfMembers).LevelY = originY + ((roundedUpLevels / 2) + nblevelsSplitted) * (upDownFactor)

                                    ' With an even level count, a nested split on the branch is
                                    ' moved one row: toward row 0 on a downward branch and away
                                    ' from it on an upward one.
                                    If nblevelsSplitted2 Mod 2 = 0 Then
                                        If IsSplittingPoint(secondaryLinks(0).ToNode, links) Then
                                            If GetMemberWithNode(secondaryLinks(0).ToNode, listOfMembers).LevelY < 0 Then
                                                GetMemberWithNode(secondaryLinks(0).ToNode, listOfMembers).LevelY += 1
                                            Else
                                                GetMemberWithNode(secondaryLinks(0).ToNode, listOfMembers).LevelY -= 1
                                            End If
                                        End If
                                    End If
                                Else
                                    GetMemberWithNode(secondaryLinks(0).ToNode, listOfMembers).LevelY = originY + ((roundedUpLevels / 2) + nblevelsSplittedUp) * (upDownFactor)

                                    If nblevelsSplitted2 Mod 2 = 0 Then
                                        If IsSplittingPoint(secondaryLinks(0).ToNode, links) Then
                                            If GetMemberWithNode(secondaryLinks(0).ToNode, listOfMembers).LevelY < 0 Then
                                                GetMemberWithNode(secondaryLinks(0).ToNode, listOfMembers).LevelY -= 1
                                            Else
                                                GetMemberWithNode(secondaryLinks(0).ToNode, listOfMembers).LevelY += 1
                                            End If
                                        End If
                                    End If
                                End If

                                ' A nested split is laid out recursively around its own row, and
                                ' the walk then skips to the links after its merge.
                                If IsSplittingPoint(secondaryLinks(0).ToNode, links) Then
                                    Dim correspondingMergePoint = FindMergingNodeCorrespondingToSplittingNode(secondaryLinks(0).ToNode, links)
                                    SetBranchNodeYCoordinate(secondaryLinks(0).ToNode, links, listOfMembers, CInt(GetMemberWithNode(secondaryLinks(0).ToNode, listOfMembers).LevelY), isColdStreamGroup)
                                    secondaryLinks = _LinksWithFromNodeDictionnary(correspondingMergePoint)
                                Else
                                    secondaryLinks = _LinksWithFromNodeDictionnary(secondaryLinks(0).ToNode)
                                End If

                            End If
                        ElseIf secondaryLinks.Count() > 1 Then
                            Dim newMergingNode As Northwoods.GoXam.Node = FindMergingNodeCorrespondingToSplittingNode(secondaryLinks(0).FromNode, links)
                            If newMergingNode IsNot Nothing Then
                                SetBranchNodeYCoordinate(secondaryLinks(0).FromNode, links, listOfMembers, CInt(GetMemberWithNode(secondaryLinks(0).FromNode, listOfMembers).LevelY), isColdStreamGroup)
                                secondaryLinks = _LinksWithFromNodeDictionnary(newMergingNode)
                            Else
                                Exit While
                            End If

                        Else
                            Exit While
                        End If

                    End While

                End If

                ' Levels used by this branch are added to the counter of the side it went to,
                ' pushing later branches on that side further out.
                If upDownFactor = 1 Then
                    nblevelsSplitted = nblevelsSplitted + nblevelsSplitted2
                Else
                    nblevelsSplittedUp = nblevelsSplittedUp + nblevelsSplitted2
                End If
            Next

        End Sub
        ''' <summary>
        ''' Recursive row assignment from a member toward endingNode: where two or more links leave
        ''' a node each branch gets its own row, stacked by accumulated level counts; where one link
        ''' leaves, the next node takes the current row, or its split's row if it is a merge. On the
        ''' trunk, odd-indexed branches go below and even-indexed ones above; off the trunk,
        ''' branches stack in the upDownFactor direction.
        ''' </summary>
        Private Sub GetYCoordinatesOfSplit(pMembreDiagramme As NodeInfo, endingNode As Northwoods.GoXam.Node, links As IEnumerable(Of Northwoods.GoXam.Link), listOfMembers As List(Of NodeInfo), originY As Integer, isTruncNode As Boolean, upDownFactor As Integer, coldStreamGroup As Boolean)
            'Si le node est le endingNode on sort

            If pMembreDiagramme.Node.Equals(endingNode) Then
                Exit Sub
            End If

            Dim exhaustLinks As List(Of Northwoods.GoXam.Link) = _LinksWithFromNodeDictionnary(pMembreDiagramme.Node)
            Dim numberOfLevelsUpBranch As Integer = 0
            Dim numberOfLevelsDownBranch As Integer = 0
            Dim numberOfLevelsNoSplitBranch As Integer = 0
            For i As Integer = 0 To exhaustLinks.Count - 1
                If exhaustLinks.Count >= 2 Then

                    Dim nblevels As Integer = GetNumberOfLevels(exhaustLinks(i).FromNode, exhaustLinks(i), links)

                    Dim nextEndingNode As Northwoods.GoXam.Node
                    If IsSplittingPoint(exhaustLinks(i).ToNode, links) Then
                        nextEndingNode = FindMergingNodeCorrespondingToSplittingNode(exhaustLinks(i).ToNode, links)
                    Else
                        nextEndingNode = endingNode
                    End If


                    If isTruncNode Then

                        If i Mod 2 = 1 Then
                            'branch will go bellow followed by the other
                            GetMemberWithNode(exhaustLinks(i).ToNode, listOfMembers).LevelY = originY + numberOfLevelsUpBranch + (nblevels \ 2) + 1
                            AddFakeNodes(i, exhaustLinks, links, pMembreDiagramme, listOfMembers, originY, upDownFactor, coldStreamGroup, numberOfLevelsUpBranch, numberOfLevelsDownBranch, nblevels)
                            GetYCoordinatesOfSplit(GetMemberWithNode(exhaustLinks(i).ToNode, listOfMembers), nextEndingNode, links, listOfMembers, originY + numberOfLevelsUpBranch, False, 1, coldStreamGroup)
                            numberOfLevelsUpBranch = numberOfLevelsUpBranch + nblevels
                        Else
                            'branch will go above following the first branch
                            GetMemberWithNode(exhaustLinks(i).ToNode, listOfMembers).LevelY = originY - numberOfLevelsDownBranch - (nblevels \ 2) - 1
                            AddFakeNodes(i, exhaustLinks, links, pMembreDiagramme, listOfMembers, originY, upDownFactor, coldStreamGroup, numberOfLevelsUpBranch, numberOfLevelsDownBranch, nblevels)
                            GetYCoordinatesOfSplit(GetMemberWithNode(exhaustLinks(i).ToNode, listOfMembers), nextEndingNode, links, listOfMembers, originY - numberOfLevelsDownBranch, False, -1, coldStreamGroup)
                            numberOfLevelsDownBranch = numberOfLevelsDownBranch + nblevels
                        End If
                    Else


                        ' Off the trunk every branch stacks in one direction, offset by the side
                        ' branches already placed.
                        GetMemberWithNode(exhaustLinks(i).ToNode, listOfMembers).LevelY = originY + numberOfLevelsNoSplitBranch * upDownFactor + (nblevels \ 2) * upDownFactor + 1 * upDownFactor
                        ' A direct link into a merge gets two placeholders built here as in
                        ' AddFakeNodes, on the branch row, and the merge returns to its split's
                        ' row; these placeholders are not registered for MoveNodes.
                        If IsMergingPoint(exhaustLinks(i).ToNode, links) Then

                            Dim ancienneRef As Northwoods.GoXam.Node = Nothing
                            Dim fakeMemberAfterSplit As New NodeInfo
                            Dim fakeMemberBeforeMerge As New NodeInfo
                            Dim mergeMember As NodeInfo = GetMemberWithNode(exhaustLinks(i).ToNode, listOfMembers)
                            If coldStreamGroup Then


                                fakeMemberAfterSplit.FakeNode = exhaustLinks(i).ToNode
                                fakeMemberAfterSplit.LevelX = pMembreDiagramme.LevelX - 1
                                fakeMemberAfterSplit.LevelY = pMembreDiagramme.LevelY
                                fakeMemberAfterSplit.IsFakeNode = True
                                fakeMemberAfterSplit.NoFalseNode = 1
                                fakeMemberAfterSplit.StreamId = TryCast(TryCast(exhaustLinks(i).Data, StreamLink).Data, Model.Stream).GUID

                                fakeMemberBeforeMerge.FakeNode = exhaustLinks(i).ToNode
                                fakeMemberBeforeMerge.LevelX = mergeMember.LevelX + 1
                                fakeMemberBeforeMerge.LevelY = mergeMember.LevelY
                                fakeMemberBeforeMerge.IsFakeNode = True
                                fakeMemberBeforeMerge.NoFalseNode = 2
                                fakeMemberBeforeMerge.StreamId = TryCast(TryCast(exhaustLinks(i).Data, StreamLink).Data, Model.Stream).GUID

                            Else
                                fakeMemberAfterSplit.FakeNode = exhaustLinks(i).ToNode
                                fakeMemberAfterSplit.LevelX = pMembreDiagramme.LevelX + 1
                                fakeMemberAfterSplit.LevelY = pMembreDiagramme.LevelY
                                fakeMemberAfterSplit.IsFakeNode = True
                                fakeMemberAfterSplit.NoFalseNode = 1
                                fakeMemberAfterSplit.StreamId = TryCast(TryCast(exhaustLinks(i).Data, StreamLink).Data, Model.Stream).GUID

                                fakeMemberBeforeMerge.FakeNode = exhaustLinks(i).ToNode
                                fakeMemberBeforeMerge.LevelX = mergeMember.LevelX - 1
                                fakeMemberBeforeMerge.LevelY = mergeMember.LevelY
                                fakeMemberBeforeMerge.IsFakeNode = True
                                fakeMemberBeforeMerge.NoFalseNode = 2
                                fakeMemberBeforeMerge.StreamId = TryCast(TryCast(exhaustLinks(i).Data, StreamLink).Data, Model.Stream).GUID

                            End If


                            fakeMemberAfterSplit.LevelY = originY + numberOfLevelsNoSplitBranch * upDownFactor + (nblevels \ 2) * upDownFactor + 1 * upDownFactor
                            fakeMemberBeforeMerge.LevelY = originY + numberOfLevelsNoSplitBranch * upDownFactor + (nblevels \ 2) * upDownFactor + 1 * upDownFactor
                            ancienneRef = _MergingWithSplittingPointDictionnary(exhaustLinks(i).ToNode)
                            GetMemberWithNode(exhaustLinks(i).ToNode, listOfMembers).LevelY = GetMemberWithNode(ancienneRef, listOfMembers).LevelY

                            'autre bout
                            listOfMembers.Add(fakeMemberAfterSplit)
                            listOfMembers.Add(fakeMemberBeforeMerge)
                        End If

                        If nextEndingNode Is Nothing Then
                            nextEndingNode = endingNode
                        End If

                        GetYCoordinatesOfSplit(GetMemberWithNode(exhaustLinks(i).ToNode, listOfMembers), nextEndingNode, links, listOfMembers, originY + numberOfLevelsNoSplitBranch * upDownFactor, False, upDownFactor, coldStreamGroup)

                        ' After the first side branch the offset jumps to 2; later branches add
                        ' their own level count.
                        If numberOfLevelsNoSplitBranch = 0 Then
                            numberOfLevelsNoSplitBranch = 2
                        Else
                            numberOfLevelsNoSplitBranch = numberOfLevelsNoSplitBranch + nblevels

                        End If
                    End If
                Else
                    If IsMergingPoint(exhaustLinks(i).ToNode, links) Then
                        Dim ancienneRef As Northwoods.GoXam.Node = Nothing
                        ancienneRef = _MergingWithSplittingPointDictionnary(exhaustLinks(i).ToNode)
                        GetMemberWithNode(exhaustLinks(i).ToNode, listOfMembers).LevelY = GetMemberWithNode(ancienneRef, listOfMembers).LevelY
                    Else

                        GetMemberWithNode(exhaustLinks(i).ToNode, listOfMembers).LevelY = pMembreDiagramme.LevelY
                    End If
                    GetYCoordinatesOfSplit(GetMemberWithNode(exhaustLinks(i).ToNode, listOfMembers), endingNode, links, listOfMembers, originY + numberOfLevelsNoSplitBranch * upDownFactor, False, upDownFactor, coldStreamGroup)
                End If
            Next
        End Sub
        ''' <summary>
        ''' Returns the last stream link whose LabelNode Guid equals Label, or Nothing when none
        ''' matches; the search does not stop at the first match.
        ''' </summary>
        Private Function GetStreamLinkWithLabelNode(Label As Guid, links As IEnumerable(Of Northwoods.GoXam.Link)) As Northwoods.GoXam.Link
            Dim streamlnk As StreamLink = Nothing
            Dim retour As Northwoods.GoXam.Link = Nothing

            For Each lnk As Northwoods.GoXam.Link In links
                streamlnk = TryCast(lnk.Data, StreamLink)
                If streamlnk Is Nothing Then
                    Continue For
                End If

                If streamlnk.LabelNode = Label Then
                    retour = lnk
                End If
            Next

            Return retour
        End Function
        ''' <summary>
        ''' Reports whether column x already anchors another exchanger: a helper whose first-side
        ''' members are both flagged hot blocks its FromNodeFirst column, one flagged cold on both
        ''' blocks its ToNodeFirst column, and mixed flags block nothing. Last coolers or
        ''' environment steps and the current exchanger are ignored, real exchangers count only once
        ''' placed, and faux helpers whose member has no ExchangerLink count regardless of
        ''' placement.
        ''' </summary>
        Private Function IsAlreadyExchangerOnLevelX(currentExchanger As ExchangerLink, x As Integer, exchangersAlreadyPlaced As List(Of ExchangerLink), listOfExchangerInfo As List(Of StraightExchangerHelper)) As Boolean
            For Each exch As StraightExchangerHelper In listOfExchangerInfo
                Dim echangeurtest As ExchangerLink = exch.FromNodeFirst.ExchangerLink
                If echangeurtest Is Nothing And exch.FauxHelper = False Then
                    Continue For
                End If

                If exch.IsTheLast = True And (exch.IsCooler = True Or exch.IsEnvironment) Then
                    Continue For
                End If


                If echangeurtest IsNot Nothing Then
                    If echangeurtest.Equals(currentExchanger) Then
                        Continue For
                    Else
                        If exchangersAlreadyPlaced.Contains(echangeurtest) = False Then
                            Continue For
                        End If
                    End If
                End If

                If exch.FromNodeFirst.IsCold = True And exch.ToNodeFirst.IsCold Then
                    If exch.ToNodeFirst.LevelX = x Then
                        Return True
                    End If
                ElseIf exch.FromNodeFirst.IsCold = False And exch.ToNodeFirst.IsCold = False Then
                    If exch.FromNodeFirst.LevelX = x Then
                        Return True
                    End If
                End If
            Next

            Return False
        End Function
        ''' <summary>
        ''' The bypass test comes from the model; a Nothing link returns False.
        ''' </summary>
        Private Function IsBypass(pLink As Northwoods.GoXam.Link) As Boolean
            Dim currentModel As CustomModel

            If pLink Is Nothing Then
                Return False
            End If
            currentModel = TryCast(Diagram.Model, CustomModel)
            Return currentModel.IsBypassStream(TryCast(pLink.Data, StreamLink))
        End Function
        ''' <summary>
        ''' The merge test comes from the model's view of the node's StreamNode; links is not
        ''' consulted, and a Nothing node returns False.
        ''' </summary>
        Private Function IsMergingPoint(pNode As Northwoods.GoXam.Node, links As IEnumerable(Of Northwoods.GoXam.Link)) As Boolean
            Dim currentModel As CustomModel

            If pNode Is Nothing Then
                Return False
            End If
            currentModel = TryCast(Diagram.Model, CustomModel)
            Return currentModel.IsBranchMerginPoint(TryCast(pNode.Data, StreamNode))
        End Function
        ''' <summary>
        ''' The split test comes from the model's view of the node's StreamNode; links is not
        ''' consulted, and a Nothing node returns False.
        ''' </summary>
        Private Function IsSplittingPoint(pNode As Northwoods.GoXam.Node, links As IEnumerable(Of Northwoods.GoXam.Link)) As Boolean
            Dim currentModel As CustomModel

            If pNode Is Nothing Then
                Return False
            End If

            currentModel = TryCast(Diagram.Model, CustomModel)
            Return currentModel.IsBranchSplittingPoint(TryCast(pNode.Data, StreamNode))
        End Function
        ''' <summary>
        ''' Looks up the group's StreamGroupNode in the model's NodesSource and returns True only
        ''' when it is marked Cold; an unknown group counts as not cold. Each call is a linear scan,
        ''' and it is called inside loops over members.
        ''' </summary>
        Private Function IsStreamGroupCold(Group As Guid) As Boolean
            Dim groupNode As StreamGroupNode(Of Model.StreamGroup) = Nothing
            Dim retour As Boolean = False

            For Each node As Node In Diagram.Model.NodesSource
                groupNode = TryCast(node, StreamGroupNode(Of Model.StreamGroup))

                If groupNode IsNot Nothing Then
                    If groupNode.Data IsNot Nothing Then
                        If (TryCast(groupNode.Data, Model.StreamGroup)).GUID = Group Then
                            retour = (TryCast(groupNode.Data, Model.StreamGroup)).IsHotColdOrUndefined = GalviNor.Integration.Framework.HeatExchange.Stream.HotColdOrUndefined.Cold
                            Return retour
                        End If
                    End If
                End If
            Next

            Return retour
        End Function
        ''' <summary>
        ''' True when node has exactly one successor and that successor has none; for a stream a→b
        ''' ending at b, IsTheLastExchanger(a) is True and IsTheLastExchanger(b) is False because b
        ''' has no successor.
        ''' </summary>
        Private Function IsTheLastExchanger(node As Northwoods.GoXam.Node) As Boolean
            Dim linklist As New List(Of Northwoods.GoXam.Node)()
            Dim nextNodes As New List(Of Northwoods.GoXam.Node)()

            linklist = _NodesWithFromNodeDictionnary(node)
            If linklist.Count <> 1 Then
                Return False
            Else
                nextNodes = _NodesWithFromNodeDictionnary(linklist(0))
                If nextNodes.Count = 0 Then
                    Return True
                Else
                    Return False
                End If

            End If
        End Function
        ''' <summary>
        ''' Walks forward from Node until splits and merges balance, adding each split's outgoing
        ''' link count to numberLevels; splits after the first also append their link count plus one
        ''' to listLevels. A merge counts only while more splits than merges have been seen, and all
        ''' branches share the counters through ByRef.
        ''' </summary>
        Private Sub LoopThroughSplitToGetLevels(ByRef Node As Northwoods.GoXam.Node, links As IEnumerable(Of Northwoods.GoXam.Link), ByRef numberLevels As Integer, ByRef numberSplit As Integer, ByRef numberMerge As Integer, Optional ByRef listLevels As List(Of Integer) = Nothing)
            Dim linkNumber As Integer = 0
            If listLevels Is Nothing Then
                listLevels = New List(Of Integer)
            End If
            If IsSplittingPoint(Node, links) Then
                linkNumber = GetAllLinkWithFromNode(Node, links).Count
                If numberLevels <> 0 Then
                    listLevels.Add(linkNumber + 1)
                End If
                numberLevels = numberLevels + linkNumber
                numberSplit = numberSplit + 1
            ElseIf IsMergingPoint(Node, links) Then
                If (numberSplit > numberMerge) Then
                    numberMerge = numberMerge + 1
                End If
            End If

            If numberSplit <> numberMerge Then
                For Each lnk As Northwoods.GoXam.Link In _LinksWithFromNodeDictionnary(Node)
                    LoopThroughSplitToGetLevels(lnk.ToNode, links, numberLevels, numberSplit, numberMerge, listLevels)
                Next
            End If
        End Sub
        ''' <summary>
        ''' Recursive backward walk behind FindSplittingNodeCorrespondingToMergingNode; the counters
        ''' and nodeReturn are shared by reference across branches, so the first balanced node found
        ''' is kept even though other predecessor branches may still be walked.
        ''' </summary>
        Private Sub LoopThroughUntilReachingSplit(node As Northwoods.GoXam.Node, links As IEnumerable(Of Northwoods.GoXam.Link), ByRef numberSplit As Integer, ByRef numberMerge As Integer, ByRef nodeReturn As Northwoods.GoXam.Node)
            If IsSplittingPoint(node, links) Then
                numberSplit = numberSplit + 1
            ElseIf IsMergingPoint(node, links) Then
                numberMerge = numberMerge + 1
            End If

            If (numberSplit <> numberMerge) Then
                If node IsNot Nothing Then
                    For Each lnk As Northwoods.GoXam.Link In _PreviousLinksByNodeDictionnary(node)
                        LoopThroughUntilReachingSplit(lnk.FromNode, links, numberSplit, numberMerge, nodeReturn)
                    Next
                End If
            Else
                If nodeReturn Is Nothing Then
                    nodeReturn = node
                End If
                Exit Sub
            End If
        End Sub
        ''' <summary>
        ''' Forward counterpart of the backward walk, following the outgoing map; a Nothing node
        ''' ends that path, and the first node where splits and merges balance is kept.
        ''' </summary>
        Private Sub LoopThroughUntilReachingMerging(node As Northwoods.GoXam.Node, links As IEnumerable(Of Northwoods.GoXam.Link), ByRef numberSplit As Integer, ByRef numberMerge As Integer, ByRef nodeReturn As Northwoods.GoXam.Node)
            If IsSplittingPoint(node, links) Then
                numberSplit = numberSplit + 1
            ElseIf IsMergingPoint(node, links) Then
                numberMerge = numberMerge + 1
            End If
            If (numberSplit <> numberMerge) Then
                If node IsNot Nothing Then
                    For Each lnk As Northwoods.GoXam.Link In _LinksWithFromNodeDictionnary(node)
                        LoopThroughUntilReachingMerging(lnk.ToNode, links, numberSplit, numberMerge, nodeReturn)
                    Next
                Else
                    Return
                End If
            Else
                If nodeReturn Is Nothing Then
                    nodeReturn = node
                End If
                Return
            End If
        End Sub
        ''' <summary>
        ''' Walks the trunk from node: a single successor is followed, a split has its branches
        ''' placed around row 0 and the walk jumps to its matching merge, and the walk ends at a
        ''' node with no outgoing links or where no merge is found. Trunk nodes other than merges
        ''' are not written here, so they keep row 0 from the column walk.
        ''' </summary>
        Private Sub MasterYCoordinates(node As Northwoods.GoXam.Node, nodes As IEnumerable(Of Northwoods.GoXam.Node), links As IEnumerable(Of Northwoods.GoXam.Link), Group As Guid, listOfnodes As List(Of NodeInfo), ColdStreamGroup As Boolean)

            If node IsNot Nothing Then
                Dim listLinks As List(Of Northwoods.GoXam.Link) = _LinksWithFromNodeDictionnary(node)
                Dim mergeNode As Northwoods.GoXam.Node = Nothing
                Dim firstLink As Northwoods.GoXam.Link = Nothing


                If listLinks.Count() > 1 Then
                    'Point de split
                    mergeNode = FindMergingNodeCorrespondingToSplittingNode(node, links)
                    SetBranchNodeYCoordinate(node, links, listOfnodes, 0, ColdStreamGroup)
                    MasterYCoordinates(mergeNode, nodes, links, Group, listOfnodes, ColdStreamGroup)
                ElseIf (listLinks.Count() = 1) Then
                    MasterYCoordinates(listLinks(0).ToNode, nodes, links, Group, listOfnodes, ColdStreamGroup)
                End If                 'Recursive

            End If


        End Sub
        ''' <summary>
        ''' Shifts members of listOfNodeInfo that lie to the right of lastNodeInfo along the stream
        ''' graph (successors for left-to-right members, predecessors for right-to-left ones) by
        ''' newCoordinate minus its column; lastNodeInfo itself is left for the caller. With
        ''' lastNodeInfo at 4 and newCoordinate 6, reachable members at 5 and 7 move to 7 and 9.
        ''' </summary>
        Private Sub MoveNodes(listOfNodeInfo As List(Of NodeInfo), lastNodeInfo As NodeInfo, newCoordinate As Integer, Optional listAlreadyPlacedNodes As List(Of NodeInfo) = Nothing)
            Dim diff As Integer = CInt(newCoordinate - lastNodeInfo.LevelX)
            Dim nodeTocheck As New Stack(Of NodeInfo)
            Dim noDouble As New List(Of NodeInfo)
            Dim previouNodeFromList As New List(Of Northwoods.GoXam.Node)
            Dim nextNodeFromList As New List(Of Northwoods.GoXam.Node)
            Dim currentNodeInfo As NodeInfo = lastNodeInfo
            Dim temporaryNode As New Northwoods.GoXam.Node
            Dim traite As Boolean = False
            If listAlreadyPlacedNodes Is Nothing Then
                listAlreadyPlacedNodes = New List(Of NodeInfo)
            End If

            While currentNodeInfo IsNot Nothing
                ' Only members of listOfNodeInfo are moved, and only if not already placed;
                ' placeholders registered under a moved node move by the same amount.
                If listOfNodeInfo.Contains(currentNodeInfo) Then
                    ' Strictly greater: members in the start's column or left of it are reached
                    ' but not moved, though the walk continues through them.
                    If currentNodeInfo.LevelX > lastNodeInfo.LevelX Then
                        If listAlreadyPlacedNodes.Contains(currentNodeInfo) = False Then
                            currentNodeInfo.LevelX = currentNodeInfo.LevelX + diff
                            If _FakeNodeInfosWithFromNodeDictionnary.ContainsKey(currentNodeInfo.Node) Then
                                For Each nodeInfo As NodeInfo In _FakeNodeInfosWithFromNodeDictionnary(currentNodeInfo.Node)
                                    nodeInfo.LevelX = nodeInfo.LevelX + diff
                                Next
                            End If

                        End If
                    End If
                End If
                noDouble.Add(currentNodeInfo)
                ' Right-to-left members have mirrored columns, so the nodes to their right are
                ' their predecessors.
                If currentNodeInfo.IsRightToLeft Then
                    previouNodeFromList = _PreviousNodesByNodeDictionnary(currentNodeInfo.Node)
                Else
                    previouNodeFromList = _NodesWithFromNodeDictionnary(currentNodeInfo.Node)
                End If

                ' Neighbour nodes join a shared candidate list; members matching a candidate are
                ' pushed for a visit, and the last candidate matched for each member is removed
                ' from the list.
                For Each nodeToAdd As Northwoods.GoXam.Node In previouNodeFromList
                    nextNodeFromList.Add(nodeToAdd)
                Next

                For Each memberInfo As NodeInfo In listOfNodeInfo


                    If nextNodeFromList.Count = 0 Then
                        Exit For
                    End If
                    If memberInfo.Node Is Nothing Then
                        Continue For
                    End If
                    For Each candidateNode As Northwoods.GoXam.Node In nextNodeFromList
                        If memberInfo.Node.Equals(candidateNode) Then
                            nodeTocheck.Push(memberInfo)

                            temporaryNode = candidateNode
                            traite = True
                        End If

                    Next
                    If traite Then
                        nextNodeFromList.Remove(temporaryNode)
                        traite = False
                    End If

                Next
                ' Pops until an unvisited member appears; an empty stack ends the walk.
                Do
                    If nodeTocheck.Count = 0 Then
                        currentNodeInfo = Nothing
                        Exit Do
                    Else
                        currentNodeInfo = nodeTocheck.Pop()
                    End If
                Loop Until noDouble.Contains(currentNodeInfo) = False
            End While
        End Sub

        ''' <summary>
        ''' Raises every successor whose Index is below helper's to helper's Index plus 1 and
        ''' carries the raise along successor chains with reindexRecursive; the shared list of
        ''' raised helpers keeps the recursion from revisiting one. With helper at 7, a successor at
        ''' 6.5 becomes 8 and its own successor at 7.5 becomes 9.
        ''' </summary>
        Private Sub reindexStraightExchangerHelper(ByRef helper As StraightExchangerHelper)
            Dim pourFaireReindex As New List(Of StraightExchangerHelper)()

            For Each test As StraightExchangerHelper In _exchangerNextExchangersDictionnary(helper)
                If helper.Index > test.Index Then
                    test.Index = helper.Index + 1
                    pourFaireReindex.Add(test)
                    reindexRecursive(test, pourFaireReindex)
                End If
            Next
        End Sub
        ''' <summary>
        ''' Same raise one level further down; a helper already in listOfReindexedHelpers is not
        ''' raised or followed again.
        ''' </summary>
        Private Sub reindexRecursive(ByRef helper As StraightExchangerHelper, listOfReindexedHelpers As List(Of StraightExchangerHelper))
            For Each test As StraightExchangerHelper In _exchangerNextExchangersDictionnary(helper)
                If helper.Index > test.Index Then
                    If listOfReindexedHelpers.Contains(test) = False Then
                        test.Index = helper.Index + 1
                        listOfReindexedHelpers.Add(test)
                        reindexRecursive(test, listOfReindexedHelpers)
                    End If
                End If
            Next
        End Sub
        ''' <summary>
        ''' Finds the largest column over all groups and assigns it to each group's right-most
        ''' member, the first one when several share that column; no other member is shifted. For
        ''' groups ending at 9 and 12, the member at 9 moves to 12.
        ''' </summary>
        Private Sub SetAllLastXToSame(ByRef listOfListOfDiagramMember As Dictionary(Of Guid, List(Of NodeInfo)))
            Dim currentHighest As Integer = 0
            Dim maxHighest As Integer = 0
            For Each listOfDiagramMember As KeyValuePair(Of Guid, List(Of NodeInfo)) In listOfListOfDiagramMember
                If listOfDiagramMember.Value.Count > 0 Then
                    currentHighest = CInt(GetHighestXNodeInfo(listOfDiagramMember.Value).LevelX)
                    If currentHighest > maxHighest Then
                        maxHighest = currentHighest
                    End If
                End If
            Next
            For Each listOfDiagramMember As KeyValuePair(Of Guid, List(Of NodeInfo)) In listOfListOfDiagramMember
                If listOfDiagramMember.Value.Count > 0 Then
                    GetHighestXNodeInfo(listOfDiagramMember.Value).LevelX = maxHighest
                End If
            Next
        End Sub
        ''' <summary>
        ''' Moves the last cooler and environment steps of each stream toward the right edge, three
        ''' columns before the largest column, or two when a last real exchanger already sits one
        ''' column before that edge.
        ''' </summary>
        Private Sub SetXLastUtilityExchangers(ByRef listOfExchangerInfo As List(Of StraightExchangerHelper), ByRef listOfListOfDiagramMember As Dictionary(Of Guid, List(Of NodeInfo)))
            Dim lastExchangerOffset As Integer = 0
            Dim previousNodes As New List(Of Northwoods.GoXam.Node)
            Dim currentHighest As Integer = 0
            Dim maxHighest As Integer = 0

            'Find the highest coordinate from x
            For Each listOfDiagramMember As KeyValuePair(Of Guid, List(Of NodeInfo)) In listOfListOfDiagramMember
                If listOfDiagramMember.Value.Count > 0 Then
                    currentHighest = CInt(GetHighestXNodeInfo(listOfDiagramMember.Value).LevelX)
                    If currentHighest > maxHighest Then
                        maxHighest = currentHighest
                    End If
                End If
            Next


            ' lastExchangerOffset becomes 1 when a last real exchanger's right-hand member sits at
            ' maxHighest - 1 and is followed by exactly one node that ends the stream.
            For Each exchanger As StraightExchangerHelper In listOfExchangerInfo

                If exchanger.IsTheLast Then
                    If exchanger.IsCooler Then
                        Continue For
                    End If
                    If exchanger.IsEnvironment Then
                        Continue For
                    End If
                    Dim sonMembre As NodeInfo = New NodeInfo
                    Dim mesNodes As New List(Of Northwoods.GoXam.Node)
                    Dim mesNextNodes As New List(Of Northwoods.GoXam.Node)
                    If exchanger.ToNodeFirst.LevelX > exchanger.FromNodeFirst.LevelX Then
                        sonMembre = exchanger.ToNodeFirst

                    Else
                        sonMembre = exchanger.FromNodeFirst

                    End If

                    mesNodes = _NodesWithFromNodeDictionnary(sonMembre.Node)
                    If mesNodes.Count <> 1 Then
                        Continue For
                    Else
                        mesNextNodes = _NodesWithFromNodeDictionnary(mesNodes(0))
                        If mesNextNodes.Count <> 0 Then
                            Continue For
                        Else
                            If sonMembre.LevelX = maxHighest - 1 Then
                                lastExchangerOffset = 1
                                Exit For
                            End If
                        End If
                    End If

                End If

            Next


            ' For each last cooler or environment step whose FromNodeFirst has one predecessor,
            ' members beyond that predecessor shift by the distance from its column to maxHighest
            ' - 3 + offset; with maxHighest 12, offset 0 and the predecessor at 5, members at 6
            ' and 7 move to 10 and 11.
            For Each exchanger As StraightExchangerHelper In listOfExchangerInfo
                If exchanger.IsTheLast Then
                    'Il faut que je trouve si le cooler est vraiment le dernier
                    If exchanger.IsCooler Or exchanger.IsEnvironment Then
                        previousNodes = _PreviousNodesByNodeDictionnary(exchanger.FromNodeFirst.Node)
                        If previousNodes.Count = 1 Then
                            'Maintenant je cherche mon member correspondant au node
                            For Each nodeInfo As NodeInfo In listOfListOfDiagramMember(exchanger.FromNodeFirst.GroupId)
                                If nodeInfo.Node.Equals(previousNodes(0)) Then
                                    MoveNodes(listOfListOfDiagramMember(exchanger.FromNodeFirst.GroupId), nodeInfo, maxHighest - 3 + lastExchangerOffset)
                                    Exit For
                                End If
                            Next
                        End If

                    End If


                End If

            Next


        End Sub
        ''' <summary>
        ''' Detaches first so repeated passes keep a single subscription, then listens for the
        ''' model's ProcessExchangerAdded and the diagram's SizeChanged, remembering the subscribed
        ''' diagram for detaching later.
        ''' </summary>
        Private Sub AddEventHandlers()
            RemoveEventHandlers()
            Dim monModel As CustomModel = TryCast(Diagram.Model, CustomModel)
            If monModel IsNot Nothing Then
                AddHandler monModel.ProcessExchangerAdded, AddressOf ExchangerAdded
            End If

            If Me.Diagram IsNot Nothing Then
                _SizeChangedHandler = AddressOf ChangedSizeGrid
                AddHandler Me.Diagram.SizeChanged, _SizeChangedHandler
                _SizeChangedDiagram = Me.Diagram
            End If
        End Sub

        ''' <summary>
        ''' Has no parameters; Visual Basic's relaxed delegate conversion lets it handle
        ''' SizeChanged. Invalidating makes GoXam run the layout again, and the new width changes
        ''' the fingerprint, so that pass is not skipped.
        ''' </summary>
        Private Sub ChangedSizeGrid()
            Me.InvalidateLayout()
        End Sub

        Private Sub ExchangerAdded()
            _ExchangerAdded = True
        End Sub

        ''' <summary>
        ''' RemoveHandler with a new AddressOf delegate still detaches, because Visual Basic matches
        ''' the handler by target and method.
        ''' </summary>
        Private Sub RemoveEventHandlers()
            Dim monModel As CustomModel = TryCast(Diagram.Model, CustomModel)
            If monModel IsNot Nothing Then
                RemoveHandler monModel.ProcessExchangerAdded, AddressOf ExchangerAdded
            End If
            RemoveSizeChangedHandler()
        End Sub

        ''' <summary>
        ''' Uses the stored diagram rather than Me.Diagram and clears it, so a second call does
        ''' nothing.
        ''' </summary>
        Private Sub RemoveSizeChangedHandler()
            If _SizeChangedDiagram IsNot Nothing Then
                RemoveHandler _SizeChangedDiagram.SizeChanged, _SizeChangedHandler
                _SizeChangedDiagram = Nothing
            End If
        End Sub

#Region "IDisposable Support"
        Private disposedValue As Boolean ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            ' disposedValue makes repeated calls do nothing. With disposing True the SizeChanged
            ' handler is detached and the lookup dictionaries are emptied; in either case they are
            ' then set to Nothing.
            If Not Me.disposedValue Then
                If disposing Then
                    RemoveSizeChangedHandler()
                    If _NextLinksByLinkGroupDictionnary IsNot Nothing Then
                        _NextLinksByLinkGroupDictionnary.Clear()
                    End If

                    If _NodesWithFromNodeDictionnary IsNot Nothing Then
                        _NodesWithFromNodeDictionnary.Clear()
                    End If


                    If _LinksWithFromNodeDictionnary IsNot Nothing Then
                        _LinksWithFromNodeDictionnary.Clear()
                    End If
                    If _PreviousLinksByNodeDictionnary IsNot Nothing Then
                        _PreviousLinksByNodeDictionnary.Clear()
                    End If
                    If _PreviousNodesByNodeDictionnary IsNot Nothing Then
                        _PreviousNodesByNodeDictionnary.Clear()
                    End If
                    If _MergingWithSplittingPointDictionnary IsNot Nothing Then
                        _MergingWithSplittingPointDictionnary.Clear()
                    End If
                    If _FakeNodeInfosWithFromNodeDictionnary IsNot Nothing Then
                        _FakeNodeInfosWithFromNodeDictionnary.Clear()
                    End If
                    If _streamGroupExchangersDictionnary IsNot Nothing Then
                        _streamGroupExchangersDictionnary.Clear()
                    End If
                    If _exchangerNextExchangersDictionnary IsNot Nothing Then
                        _exchangerNextExchangersDictionnary.Clear()
                    End If
                End If
                _NextLinksByLinkGroupDictionnary = Nothing
                _NodesWithFromNodeDictionnary = Nothing
                _LinksWithFromNodeDictionnary = Nothing
                _PreviousLinksByNodeDictionnary = Nothing
                _PreviousNodesByNodeDictionnary = Nothing
                _MergingWithSplittingPointDictionnary = Nothing
                _FakeNodeInfosWithFromNodeDictionnary = Nothing
                _streamGroupExchangersDictionnary = Nothing
                _exchangerNextExchangersDictionnary = Nothing
            End If
            ' Set even when disposing is False, so a later Dispose(True) skips the handler removal
            ' and dictionary clearing.
            Me.disposedValue = True
        End Sub

        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
            Dispose(True)
            ' No finalizer is declared in this class; the call follows the usual dispose pattern.
            GC.SuppressFinalize(Me)
        End Sub
#End Region
    End Class
End Namespace
