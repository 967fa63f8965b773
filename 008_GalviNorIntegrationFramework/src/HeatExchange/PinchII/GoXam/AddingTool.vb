' A diagram tool that, while armed through CanAddItem, turns a left click on a stream link or on
' that link's exchanger label node into a new cooler, heater, energy gain or energy loss node on
' that stream. The constructor subscribes the tool to events of the diagram it is given. A right
' click, Escape, node creation or link drawing disarms it. On a left click it hit-tests under the
' mouse, rejects bypass streams, and dispatches by ItemType to an Insert method. That method
' resolves the stream link, checks whether the stream's group is hot or cold, adds the node inside
' a model transaction, and disarms once the node's key is found in the model. CanAddItem and
' ItemType raise PropertyChanged so bound UI can follow them.
Imports System.Windows
Imports System.Windows.Input
Imports Northwoods.GoXam
Imports Northwoods.GoXam.Model
Imports Northwoods.GoXam.Tool
Imports Northwoods.GoXam.Layout
Imports System.Linq
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.GoXam
    ''' <summary>
    ''' The class overrides no DiagramTool methods. All of its behaviour comes from the handlers it
    ''' attaches to the diagram passed to its constructor.
    ''' </summary>
    Public Class AddingTool
        Inherits DiagramTool
        Implements ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' The armed flag: while False, left clicks are ignored. Inside this class it is only ever
        ''' set to False: after a successful insert, on an empty click, on Escape, on a right click,
        ''' or when a node is created or a link drawn. Arming therefore happens through the public
        ''' setter. VerticalInsertionDraggingTool reads this flag and stops moving its insertion
        ''' line while it is True.
        ''' </summary>
        Private _CanAddItem As Boolean = False
        Public Property CanAddItem As Boolean
            Get
                Return _CanAddItem
            End Get
            Set(ByVal value As Boolean)
                ' PropertyChanged is raised only on a real change, so the many disarm paths do not
                ' notify listeners when the tool is already disarmed.
                If value <> _CanAddItem Then
                    _CanAddItem = value
                    NotifyPropertyChanged("CanAddItem")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Chooses which Insert method a click runs. The default ProcessExchanger has no case in
        ''' the left-click dispatch. With that value, an armed click on a part inserts nothing and
        ''' the tool stays armed.
        ''' </summary>
        Private _ItemType As AdditionType = AdditionType.ProcessExchanger
        Public Property ItemType As AdditionType
            Get
                Return _ItemType
            End Get
            Set(ByVal value As AdditionType)
                If value <> _ItemType Then
                    _ItemType = value
                    NotifyPropertyChanged("ItemType")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Diagram is assigned before hooking the handlers, because AddEventHandlers subscribes
        ''' only when Diagram is set.
        ''' </summary>
        Public Sub New(ByVal diagram As CustomDiagram)
            Me.Diagram = diagram
            AddEventHandlers()
        End Sub


        Private Sub AddEventHandlers()
            ' Unsubscribing first means a repeated call cannot attach each handler twice.
            ' RemoveHandler with a delegate that was never added does nothing.
            RemoveEventHandlers()

            If Me.Diagram IsNot Nothing Then
                AddHandler Diagram.NodeCreated, AddressOf HandleNodeCreated
                AddHandler Diagram.LinkDrawn, AddressOf HandleLinkDrawn
                AddHandler Diagram.PreviewMouseRightButtonDown, AddressOf HandleDiagramRightClick
                AddHandler Diagram.PreviewMouseLeftButtonUp, AddressOf HandleDiagramLeftClick
                AddHandler Diagram.KeyUp, AddressOf HandleDiagramKeyUp
            End If
        End Sub

        ''' <summary>
        ''' Walks from the link to its From stream node, then to the group node keyed by that node's
        ''' SubGraphKey, then to the group's data. It returns Nothing when the model is not a
        ''' CustomModel or when any step finds nothing. A Nothing link throws instead. DirectCast
        ''' throws if a found node has an unexpected type.
        ''' </summary>
        Private Function FindStreamGroupByStreamLink(ByVal sourceLink As StreamLink) As PinchII.Model.StreamGroup
            If sourceLink Is Nothing Then
                Throw New ArgumentNullException
            End If

            Dim diagramModel = TryCast(Diagram.Model, CustomModel)
            If diagramModel Is Nothing Then Return Nothing

            Dim fromStreamNode = DirectCast(diagramModel.FindNodeByKey(sourceLink.From), StreamNode)
            If fromStreamNode Is Nothing Then Return Nothing

            Dim groupNode = DirectCast(diagramModel.FindNodeByKey(fromStreamNode.SubGraphKey), StreamGroupNode(Of PinchII.Model.StreamGroup))
            If groupNode Is Nothing Then Return Nothing

            Return TryCast(groupNode.Data, PinchII.Model.StreamGroup)
        End Function

        ''' <summary>
        ''' Returns True when the model already holds an exchanger link registered under this
        ''' connector's GUID. The Insert methods use it to refuse a label node that is already wired
        ''' to an exchanger. A Nothing connector counts as unconnected.
        ''' </summary>
        Private Function IsConnectedToAnExistingExchanger(ByVal exchangerConnector As PinchII.Model.ExchangerConnector) As Boolean
            If exchangerConnector Is Nothing Then Return False

            Dim diagramModel = TryCast(Diagram.Model, CustomModel)
            Dim foundLink = diagramModel.FindExchangerLinkByExchangerConnectorId(exchangerConnector.GUID)
            If foundLink Is Nothing Then Return False

            Return True
        End Function

        ''' <summary>
        ''' Places a cooler on the clicked stream, but only when that stream's group is Hot.
        ''' </summary>
        Private Sub InsertCooler(ByVal overPart As Part)
            If overPart Is Nothing Then Return

            Dim diagramModel = TryCast(Diagram.Model, CustomModel)
            If diagramModel Is Nothing Then Return

            Dim toStreamLink As StreamLink = Nothing
            Dim streamLabelNode As ExchangerNode = Nothing

            ' For a node click, the node's data must be an ExchangerNode that is not yet tied to
            ' an exchanger. Its IStreamLabelConnector StreamId is the key of the stream link it
            ' labels. For a link click, the link is used directly and its label node is found
            ' through LabelNode.
            If TypeOf overPart Is Northwoods.GoXam.Node Then
                streamLabelNode = TryCast(overPart.Data, ExchangerNode)
                If streamLabelNode Is Nothing Then Return

                If Not IsConnectedToAnExistingExchanger(TryCast(streamLabelNode.Data, PinchII.Model.ExchangerConnector)) Then
                    Dim HEstreamHelper = TryCast(streamLabelNode.Data, IStreamLabelConnector)
                    Dim links = diagramModel.FindStreamLinksByFromNode(streamLabelNode.Data.GUID)


                    If HEstreamHelper IsNot Nothing Then
                        toStreamLink = TryCast(diagramModel.FindLinkByKey(HEstreamHelper.StreamId), StreamLink)
                    End If
                End If
            ElseIf TypeOf overPart Is Northwoods.GoXam.Link Then
                toStreamLink = TryCast(overPart.Data, StreamLink)
                If toStreamLink IsNot Nothing Then
                    streamLabelNode = TryCast(diagramModel.FindNodeByKey(toStreamLink.LabelNode), ExchangerNode)
                End If
            End If

            ' Both a stream link and an ExchangerNode label are required. A link whose label node
            ' is missing or of another type is rejected here.
            If toStreamLink Is Nothing Then Return
            If streamLabelNode Is Nothing Then Return
            Dim foundGroup = FindStreamGroupByStreamLink(toStreamLink)
            If foundGroup Is Nothing Then Return
            ' Coolers go only on hot streams, so a group marked Cold or Undefined stops here.
            If foundGroup.IsHotColdOrUndefined <> HeatExchange.Stream.HotColdOrUndefined.Hot Then Return


            ' Creating the node and setting its StreamId happen between StartTransaction and
            ' CommitTransaction, so the model records the addition as one named change.
            diagramModel.StartTransaction("Adding Cooler")
            Dim newNode = New CoolerNode
            ' newNode.Data is expected to be the Cooler built by the CoolerNode constructor.
            ' StreamId ties that cooler to the GUID of the clicked stream's data.
            Dim newCooler = TryCast(newNode.Data, PinchII.Model.Cooler)
            newCooler.StreamId = toStreamLink.Data.GUID
            Try
                diagramModel.AddNode(newNode)
            Catch ex As Exception
                Throw
            End Try
            diagramModel.CommitTransaction("Adding Cooler")
            ' The tool disarms only if the node is actually in the model. Otherwise it stays armed
            ' for another try.
            If diagramModel.FindNodeByKey(newNode.Key) IsNot Nothing Then
                CanAddItem = False
            End If

        End Sub

        ''' <summary>
        ''' Uses the same part resolution and the same Hot-only rule as InsertCooler, but adds an
        ''' EnergyLossNode whose connector gets the stream's GUID.
        ''' </summary>
        Private Sub InsertEnergyLoss(ByVal overPart As Part)
            If overPart Is Nothing Then Return

            Dim diagramModel = TryCast(Diagram.Model, CustomModel)
            If diagramModel Is Nothing Then Return

            Dim toStreamLink As StreamLink = Nothing
            Dim streamLabelNode As ExchangerNode = Nothing

            If TypeOf overPart Is Northwoods.GoXam.Node Then
                streamLabelNode = TryCast(overPart.Data, ExchangerNode)
                If streamLabelNode Is Nothing Then Return

                If Not IsConnectedToAnExistingExchanger(TryCast(streamLabelNode.Data, PinchII.Model.ExchangerConnector)) Then
                    Dim HEstreamHelper = TryCast(streamLabelNode.Data, IStreamLabelConnector)

                    If HEstreamHelper IsNot Nothing Then
                        toStreamLink = TryCast(diagramModel.FindLinkByKey(HEstreamHelper.StreamId), StreamLink)
                    End If
                End If
            ElseIf TypeOf overPart Is Northwoods.GoXam.Link Then
                toStreamLink = TryCast(overPart.Data, StreamLink)
                If toStreamLink IsNot Nothing Then
                    streamLabelNode = TryCast(diagramModel.FindNodeByKey(toStreamLink.LabelNode), ExchangerNode)
                End If
            End If

            If toStreamLink Is Nothing Then Return
            If streamLabelNode Is Nothing Then Return
            Dim foundGroup = FindStreamGroupByStreamLink(toStreamLink)
            If foundGroup Is Nothing Then Return
            If foundGroup.IsHotColdOrUndefined <> HeatExchange.Stream.HotColdOrUndefined.Hot Then Return


            diagramModel.StartTransaction("Adding EnergyLoss")
            Dim newNode = New EnergyLossNode
            Dim energyLoss = TryCast(newNode.Data, PinchII.Model.EnergyLossConnector)
            energyLoss.StreamId = toStreamLink.Data.GUID
            diagramModel.AddNode(newNode)
            diagramModel.CommitTransaction("Adding EnergyLoss")
            If diagramModel.FindNodeByKey(newNode.Key) IsNot Nothing Then
                CanAddItem = False
            End If

        End Sub


        Private Sub InsertEnvironmentUnit(ByVal overPart As Part)
            If overPart Is Nothing Then Return

            Dim diagramModel = TryCast(Diagram.Model, CustomModel)
            If diagramModel Is Nothing Then Return

            Dim toStreamLink As StreamLink = Nothing
            Dim labelNode As ExchangerNode = Nothing

            If TypeOf overPart Is Northwoods.GoXam.Node Then
                labelNode = TryCast(overPart.Data, ExchangerNode)
                If labelNode Is Nothing Then Return

                If Not IsConnectedToAnExistingExchanger(TryCast(labelNode.Data, PinchII.Model.ExchangerConnector)) Then
                    Dim HEstreamHelper = TryCast(labelNode.Data, IStreamLabelConnector)

                    If HEstreamHelper IsNot Nothing Then
                        toStreamLink = TryCast(diagramModel.FindLinkByKey(HEstreamHelper.StreamId), StreamLink)
                    End If
                End If
            ElseIf TypeOf overPart Is Northwoods.GoXam.Link Then
                toStreamLink = TryCast(overPart.Data, StreamLink)
                If toStreamLink IsNot Nothing Then
                    labelNode = TryCast(diagramModel.FindNodeByKey(toStreamLink.LabelNode), ExchangerNode)
                End If
            End If

            If toStreamLink Is Nothing Then Return
            If labelNode Is Nothing Then Return

            'find the streamgroup node
            'check if we meant to insert in the effluent
            Dim groupNode = TryCast(diagramModel.FindNodeByKey(DirectCast(toStreamLink.Data, PinchII.Model.Stream).StreamGroupId), StreamGroupNode(Of PinchII.Model.StreamGroup))

            'If the Dragged Link(bypass) is between current StreamNode its StreamGroup, we are trying to insert the  exchanger inside the Streamgroup not and envrionment, lets exit
            Dim linkStream = TryCast(toStreamLink.Data, PinchII.Model.Stream)
            If linkStream.TrunkBranchOrBypass <> PinchII.Model.TrunkBranchOrBypass.Trunk Then Return

            'we should not insert the Environment between two previous exchangers Environment is at the beginning or end
            For Each aLink In diagramModel.FindPreviousLinks(toStreamLink)
                If TypeOf diagramModel.FindNodeByKey(aLink.LabelNode) Is EnvironmentNode Then Exit Sub
            Next
            For Each aLink In diagramModel.FindNextLinks(toStreamLink)
                If TypeOf diagramModel.FindNodeByKey(aLink.LabelNode) Is EnvironmentNode Then Exit Sub
            Next

            If groupNode Is Nothing Then Return
            If Not TypeOf groupNode.Data Is GalviNor.Integration.Framework.HeatExchange.PinchII.Model.EffluentStreamGroup Then Return

            diagramModel.StartTransaction("Adding Environment")
            Dim newNode = New EnvironmentNode
            Dim newEnvironment = TryCast(newNode.Data, PinchII.Model.EnvironmentConnector)
            newEnvironment.StreamId = toStreamLink.Data.GUID
            diagramModel.AddNode(newNode)
            diagramModel.CommitTransaction("Adding Environment")
            If diagramModel.FindNodeByKey(newNode.Key) IsNot Nothing Then
                CanAddItem = False
            End If

        End Sub

        ''' <summary>
        ''' Mirrors InsertCooler for cold streams. A heater is added only when the stream's group is
        ''' marked Cold.
        ''' </summary>
        Private Sub InsertHeater(ByVal overPart As Part)
            If overPart Is Nothing Then Return

            Dim diagramModel = TryCast(Diagram.Model, CustomModel)
            If diagramModel Is Nothing Then Return

            Dim toStreamLink As StreamLink = Nothing
            Dim streamLabelNode As ExchangerNode = Nothing

            If TypeOf overPart Is Northwoods.GoXam.Node Then
                streamLabelNode = TryCast(overPart.Data, ExchangerNode)
                If streamLabelNode Is Nothing Then Return

                If Not IsConnectedToAnExistingExchanger(TryCast(streamLabelNode.Data, PinchII.Model.ExchangerConnector)) Then
                    Dim HEstreamHelper = TryCast(streamLabelNode.Data, IStreamLabelConnector)

                    If HEstreamHelper IsNot Nothing Then
                        toStreamLink = TryCast(diagramModel.FindLinkByKey(HEstreamHelper.StreamId), StreamLink)
                    End If
                End If
            ElseIf TypeOf overPart Is Northwoods.GoXam.Link Then
                toStreamLink = TryCast(overPart.Data, StreamLink)
                If toStreamLink IsNot Nothing Then
                    streamLabelNode = TryCast(diagramModel.FindNodeByKey(toStreamLink.LabelNode), ExchangerNode)
                End If
            End If

            If toStreamLink Is Nothing Then Return
            If streamLabelNode Is Nothing Then Return
            Dim foundGroup = FindStreamGroupByStreamLink(toStreamLink)
            If foundGroup Is Nothing Then Return
            If foundGroup.IsHotColdOrUndefined <> HeatExchange.Stream.HotColdOrUndefined.Cold Then Return

            diagramModel.StartTransaction("Adding Heater")
            Dim newNode = New HeaterNode
            Dim newHeater = TryCast(newNode.Data, PinchII.Model.Heater)
            newHeater.StreamId = toStreamLink.Data.GUID
            Try
                diagramModel.AddNode(newNode)
            Catch ex As Exception
                Throw
            End Try
            diagramModel.CommitTransaction("Adding Heater")
            If diagramModel.FindNodeByKey(newNode.Key) IsNot Nothing Then
                CanAddItem = False
            End If

        End Sub

        ''' <summary>
        ''' Uses the same part resolution and the same Cold-only rule as InsertHeater, but adds an
        ''' EnergyGainNode.
        ''' </summary>
        Private Sub InsertEnergyGain(ByVal overPart As Part)
            If overPart Is Nothing Then Return

            Dim diagramModel = TryCast(Diagram.Model, CustomModel)
            If diagramModel Is Nothing Then Return

            Dim toStreamLink As StreamLink = Nothing
            Dim streamLabelNode As ExchangerNode = Nothing

            If TypeOf overPart Is Northwoods.GoXam.Node Then
                streamLabelNode = TryCast(overPart.Data, ExchangerNode)
                If streamLabelNode Is Nothing Then Return

                If Not IsConnectedToAnExistingExchanger(TryCast(streamLabelNode.Data, PinchII.Model.ExchangerConnector)) Then
                    Dim HEstreamHelper = TryCast(streamLabelNode.Data, IStreamLabelConnector)

                    If HEstreamHelper IsNot Nothing Then
                        toStreamLink = TryCast(diagramModel.FindLinkByKey(HEstreamHelper.StreamId), StreamLink)
                    End If
                End If
            ElseIf TypeOf overPart Is Northwoods.GoXam.Link Then
                toStreamLink = TryCast(overPart.Data, StreamLink)
                If toStreamLink IsNot Nothing Then
                    streamLabelNode = TryCast(diagramModel.FindNodeByKey(toStreamLink.LabelNode), ExchangerNode)
                End If
            End If

            If toStreamLink Is Nothing Then Return
            If streamLabelNode Is Nothing Then Return
            Dim foundGroup = FindStreamGroupByStreamLink(toStreamLink)
            If foundGroup Is Nothing Then Return
            If foundGroup.IsHotColdOrUndefined <> HeatExchange.Stream.HotColdOrUndefined.Cold Then Return

            diagramModel.StartTransaction("Adding EnergyGain")
            Dim newNode = New EnergyGainNode
            Dim energyGain = TryCast(newNode.Data, PinchII.Model.EnergyGainConnector)
            energyGain.StreamId = toStreamLink.Data.GUID
            diagramModel.AddNode(newNode)
            diagramModel.CommitTransaction("Adding EnergyGain")
            If diagramModel.FindNodeByKey(newNode.Key) IsNot Nothing Then
                CanAddItem = False
            End If

        End Sub

        ''' <summary>
        ''' Resolves the part to a stream link and label node as the Insert methods do, but without
        ''' the existing-exchanger check. It reports True only when the link's Stream data is marked
        ''' Bypass. Missing links, label nodes or stream data all give False.
        ''' </summary>
        Private Function IsBypass(ByVal overPart As Part) As Boolean
            If overPart Is Nothing Then Return False

            Dim diagramModel = TryCast(Diagram.Model, CustomModel)
            If diagramModel Is Nothing Then Return False

            Dim toStreamLink As StreamLink = Nothing
            Dim labelNode As ExchangerNode = Nothing

            If TypeOf overPart Is Northwoods.GoXam.Node Then
                labelNode = TryCast(overPart.Data, ExchangerNode)
                If labelNode Is Nothing Then Return False


                Dim HEstreamHelper = TryCast(labelNode.Data, IStreamLabelConnector)

                If HEstreamHelper IsNot Nothing Then
                    toStreamLink = TryCast(diagramModel.FindLinkByKey(HEstreamHelper.StreamId), StreamLink)
                End If
            ElseIf TypeOf overPart Is Northwoods.GoXam.Link Then
                toStreamLink = TryCast(overPart.Data, StreamLink)
                If toStreamLink IsNot Nothing Then
                    labelNode = TryCast(diagramModel.FindNodeByKey(toStreamLink.LabelNode), ExchangerNode)
                End If
            End If

            If toStreamLink Is Nothing Then Return False
            If labelNode Is Nothing Then Return False

            Dim linkStream = TryCast(toStreamLink.Data, PinchII.Model.Stream)
            If Not linkStream Is Nothing Then
                If linkStream.TrunkBranchOrBypass = PinchII.Model.TrunkBranchOrBypass.Bypass Then
                    Return True
                End If
            End If

            Return False

        End Function


        Private Sub NotifyPropertyChanged(ByVal info As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(info))
        End Sub

        ''' <summary>
        ''' Detaches exactly the handlers AddEventHandlers attaches. AddressOf on the same method of
        ''' the same instance produces a matching delegate, so each RemoveHandler finds its
        ''' counterpart.
        ''' </summary>
        Private Sub RemoveEventHandlers()
            If Me.Diagram IsNot Nothing Then
                RemoveHandler Diagram.NodeCreated, AddressOf HandleNodeCreated
                RemoveHandler Diagram.LinkDrawn, AddressOf HandleLinkDrawn
                RemoveHandler Diagram.PreviewMouseRightButtonDown, AddressOf HandleDiagramRightClick
                RemoveHandler Diagram.PreviewMouseLeftButtonUp, AddressOf HandleDiagramLeftClick
                RemoveHandler Diagram.KeyUp, AddressOf HandleDiagramKeyUp
            End If
        End Sub

        ''' <summary>
        ''' Escape cancels adding mode on key release.
        ''' </summary>
        Private Sub HandleDiagramKeyUp(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs)
            If e.Key = Key.Escape Then
                CanAddItem = False
            End If
        End Sub


        ''' <summary>
        ''' Runs on PreviewMouseLeftButtonUp. It acts only while the tool is armed.
        ''' </summary>
        Private Sub HandleDiagramLeftClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseEventArgs)
            MyBase.OnPreviewMouseLeftButtonDown(e)
            If Not CanAddItem Then Return

            Dim mousePoint = Diagram.LastMousePointInModel
            'The effluent group overlapps the trunklabel and usually add the link to the effluent
            'we ant to make sur Exchangers are not inserted in the effluent so we exclude all item belonging to the same group of the current selected item in the diagram
            Dim clickedPart = Diagram.Panel.FindElementsAt(Of Part)(mousePoint, AddressOf Part.FindAncestor(Of Part), AddressOf Me.SelectedPartsNotContains, SearchLayers.Parts).FirstOrDefault
            ' A click on empty space disarms the tool. A click on a bypass stream exits with the
            ' tool still armed and nothing inserted.
            If clickedPart Is Nothing Then
                CanAddItem = False
            Else
                If IsBypass(clickedPart) Then Exit Sub
                ' Only these four ItemType values insert anything. Each Insert method applies its
                ' own hot or cold rule, so a click on a stream of the wrong kind leaves the tool
                ' armed.
                Select Case ItemType
                    Case AdditionType.Cooler
                        InsertCooler(clickedPart)
                    Case AdditionType.Heater
                        InsertHeater(clickedPart)
                    Case AdditionType.EnergyGain
                        InsertEnergyGain(clickedPart)
                    Case AdditionType.EnergyLoss
                        InsertEnergyLoss(clickedPart)
                End Select
            End If
        End Sub

        Private Sub HandleDiagramRightClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
            If CanAddItem Then
                CanAddItem = False
            End If
        End Sub

        ''' <summary>
        ''' Creating a node or drawing a link by any other means cancels adding mode, so a pending
        ''' insertion does not outlive another edit.
        ''' </summary>
        Private Sub HandleNodeCreated(ByVal sender As Object, ByVal e As Northwoods.GoXam.DiagramEventArgs)
            CanAddItem = False
        End Sub

        Private Sub HandleLinkDrawn(ByVal sender As Object, ByVal e As Northwoods.GoXam.DiagramEventArgs)
            CanAddItem = False
        End Sub

        ''' <summary>
        ''' Predicate for the FindElementsAt hit test. It returns True for parts outside
        ''' Diagram.SelectedParts, so selected parts are passed over and the first unselected part
        ''' under the pointer wins.
        ''' </summary>
        Private Function SelectedPartsNotContains(ByVal item As Part) As Boolean
            If Diagram.SelectedParts.Contains(item) = False Then
                Return True
            End If
            Return False
        End Function

    End Class




End Namespace
