' Shows a heat-exchange network as an editable GoXam diagram and keeps the diagram model and the
' network model in step. The constructor attaches the network's GridDiagramModel, registers
' templates and custom tools, hooks events and then calls UpdateNetwork to synchronise, lay out
' and remeasure. Edits made in the diagram reach the network through HandleDiagramModelChanged.
' The shared _IsUpdating flag stops changes that code itself pushes into the model from being fed
' back into the network. Routed commands open editors, delete or convert items and export images,
' and their CanExecute handlers gate them on IsReadOnly, Network.IsLocked and the network's type.
' Check boxes drive the label-visibility properties, and the add-utility logic attaches heaters
' and coolers to process stream groups that have no connection.
#Region "Imports"

Imports System.ComponentModel
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports System.Windows.Navigation
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports Northwoods.GoXam
Imports Northwoods.GoXam.Model
Imports GalviNor.Units
Imports Northwoods.GoXam.Layout

#End Region

Namespace HeatExchange.PinchII.NetworkForm

    Partial Public Class NetworkGrid
        Implements GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm.INetworkView
        Implements IDisposable
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Raised by each visibility setter right after its dependency property is written. Dispose
        ''' clears the invocation list by setting PropertyChangedEvent to Nothing.
        ''' </summary>
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#Region "Fields"

        ''' <summary>
        ''' Member indicating whether the grid has been disposed.
        ''' </summary>
        Private _DisposedValue As Boolean

        ''' <summary>
        ''' Member indicating whether the initial layout of the diagram has completed.
        ''' </summary>
        Private _InitialLayoutCompleted As Boolean = False

        ''' <summary>
        ''' Member backing the <see cref="IsReadOnly"/> property.
        ''' </summary>
        Private _IsReadOnly As Boolean = False

        ''' <summary>
        ''' Member indicating whether an update is in-progress.
        ''' </summary>
        Private _IsUpdating As Boolean = False

        ''' <summary>
        ''' Looks the resource up by key with TryFindResource and disposes it only if it implements
        ''' IDisposable. A missing key or a resource that cannot be disposed is skipped without
        ''' error. Dispose uses it for the three measure converters.
        ''' </summary>
        Private Sub DiposeResource(ByVal resourceName As String)
            Dim resource As IDisposable = TryCast(TryFindResource(resourceName), IDisposable)
            If (Not resource Is Nothing) Then
                resource.Dispose()
            End If
            resource = Nothing
        End Sub

#End Region

#Region "Translation_Constants"

        Private Const STR_EDITOR_STREAM As String = "Stream Editor"
        ''' <summary>
        ''' Resource ids passed with the current language to ResourcesUtil.GetString. The
        ''' constructor uses the zoom and print ids to relabel GoXam's commands, and STR_DELETE is
        ''' the caption of every delete confirmation box.
        ''' </summary>
        Private Const STR_INCREASE_ZOOM As Integer = 13162
        Private Const STR_DECREASE_ZOOM As Integer = 13163
        Private Const STR_PRINT As Integer = 578
        Private Const STR_DELETE As Integer = 557

#End Region

#Region "Public Properties"

        ''' <summary>
        ''' Backed by a dependency property. The setter raises PropertyChanged on every write, even
        ''' when the value does not change. VisibilityCheckedChanged drives it from cbArea, and
        ''' HandleUnitManagerChanged reads it to decide whether an area unit change needs a
        ''' remeasure.
        ''' </summary>
        Public Property AreaVisibility As Visibility
            Get
                Return GetValue(AreaVisibilityProperty)
            End Get
            Set(value As Visibility)
                SetValue(AreaVisibilityProperty, value)
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("AreaVisibility"))
            End Set
        End Property
        ''' <summary>
        ''' Registered without metadata, so its default is the Visibility type's default value,
        ''' Visible, until a setter runs.
        ''' </summary>
        Private Shared ReadOnly AreaVisibilityProperty As DependencyProperty = DependencyProperty.Register("AreaVisbility", GetType(Visibility), GetType(NetworkGrid))


        ''' <summary>
        ''' Written only by UpdateAddUtilityVisibility, which collapses it unless the add-utility
        ''' action would have something to attach.
        ''' </summary>
        Public Property AddUtilityVisibility As Visibility
            Get
                Return GetValue(AddUtilityVisibilityProperty)
            End Get
            Set(value As Visibility)
                SetValue(AddUtilityVisibilityProperty, value)
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("AddUtilityVisibility"))
            End Set
        End Property
        Private Shared ReadOnly AddUtilityVisibilityProperty As DependencyProperty = DependencyProperty.Register("AddUtilityVisibility", GetType(Visibility), GetType(NetworkGrid))


        ''' <summary>
        ''' Driven by cbExchangerName in VisibilityCheckedChanged. Unlike the area, load and
        ''' temperature flags, no handler here reads it to trigger a remeasure.
        ''' </summary>
        Public Property ExchangerNameVisibility As Visibility
            Get
                Return GetValue(ExchangerNameVisibilityProperty)
            End Get
            Set(value As Visibility)
                SetValue(ExchangerNameVisibilityProperty, value)
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ExchangerNameVisibility"))
            End Set
        End Property
        Private Shared ReadOnly ExchangerNameVisibilityProperty As DependencyProperty = DependencyProperty.Register("ExchangerNameVisbility", GetType(Visibility), GetType(NetworkGrid))

        ''' <summary>
        ''' Gets or sets a boolean value indicating whether the view is read only. A read only view will 
        ''' not allow any modifications of its associated network.
        ''' </summary>
        Public Property IsReadOnly As Boolean
            Get
                ' A plain field, not a dependency property, so changing it raises no property
                ' notification. Only the toolbar visibility is recomputed.
                Return _IsReadOnly
            End Get
            Set(ByVal value As Boolean)
                ' Returning on an unchanged value skips a needless toolbar update. It also means a
                ' setter call before the toolbar exists does no work when the value is still
                ' False.
                If (value = _IsReadOnly) Then
                    Return
                End If

                _IsReadOnly = value
                ' The toolbar stays collapsed when either this flag or Network.IsLocked is set, so
                ' clearing IsReadOnly on a locked network leaves it hidden.
                UpdateToolBarVisibility()
            End Set
        End Property


        ''' <summary>
        ''' Driven by cbLoad. HandleUnitManagerChanged remeasures links for a heat-load unit change
        ''' only while this is Visible.
        ''' </summary>
        Public Property LoadVisibility As Visibility
            Get
                Return GetValue(LoadVisibilityProperty)
            End Get
            Set(value As Visibility)
                SetValue(LoadVisibilityProperty, value)
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("LoadVisibility"))
            End Set
        End Property
        Private Shared ReadOnly LoadVisibilityProperty As DependencyProperty = DependencyProperty.Register("LoadVisbility", GetType(Visibility), GetType(NetworkGrid))


        ''' <summary>
        ''' The setter only writes the dependency property. Attaching HandleNetworkPropertyChanged,
        ''' synchronising the model and laying out are done by UpdateNetwork, so code that needs
        ''' those steps must go through it.
        ''' </summary>
        Public Property Network As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ADesignNetwork
            Get
                Try
                    ' Any exception raised while reading or converting the stored value is
                    ' swallowed, and the getter returns Nothing instead.
                    Return CType(GetValue(NetworkProperty), ANetwork)
                Catch ex As Exception
                    Return Nothing
                End Try
            End Get
            Set(value As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ADesignNetwork)
                SetValue(NetworkProperty, value)
            End Set
        End Property
        Private Shared ReadOnly NetworkProperty As DependencyProperty = DependencyProperty.Register("Network", GetType(GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ADesignNetwork), GetType(NetworkGrid))

        ''' <summary>
        ''' Holds the hash code of the current network. UpdateNetwork refreshes it, and so does each
        ''' network property change after it is posted to the dispatcher.
        ''' </summary>
        Private Property NetworkHashCode As Integer
            Get
                Return GetValue(NetworkHashCodeProperty)
            End Get
            Set(value As Integer)
                SetValue(NetworkHashCodeProperty, value)
            End Set
        End Property
        Private Shared ReadOnly NetworkHashCodeProperty As DependencyProperty = DependencyProperty.Register("NetworkHashCode", GetType(Integer), GetType(NetworkGrid))


        ''' <summary>
        ''' Driven by cbSplitRatio in VisibilityCheckedChanged and exposed with a PropertyChanged
        ''' notification like the other label flags.
        ''' </summary>
        Public Property SplitRatioVisibility As Visibility
            Get
                Return GetValue(SplitRatioVisibilityProperty)
            End Get
            Set(value As Visibility)
                SetValue(SplitRatioVisibilityProperty, value)
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SplitRatioVisibility"))
            End Set
        End Property
        Private Shared ReadOnly SplitRatioVisibilityProperty As DependencyProperty = DependencyProperty.Register("SplitRatioVisbility", GetType(Visibility), GetType(NetworkGrid))

        ''' <summary>
        ''' Driven by cbTemperature. A DefaultTemperatureUnit change triggers a link remeasure only
        ''' while this is Visible.
        ''' </summary>
        Public Property TemperatureVisibility As Visibility
            Get
                Return GetValue(TemperatureVisibilityProperty)
            End Get
            Set(value As Visibility)
                SetValue(TemperatureVisibilityProperty, value)
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("TemperatureVisibility"))
            End Set
        End Property
        Private Shared ReadOnly TemperatureVisibilityProperty As DependencyProperty = DependencyProperty.Register("TemperatureVisbility", GetType(Visibility), GetType(NetworkGrid))


        ''' <summary>
        ''' AddEventHandlers subscribes to this object's PropertyChanged, so it must be set before
        ''' that call. The constructor assigns it first. Every editor dialog and the exchangers
        ''' table also receive it.
        ''' </summary>
        Public Property UnitManager As PinchIIUnitManager
            Get
                Return GetValue(UnitManagerProperty)
            End Get
            Set(value As PinchIIUnitManager)
                SetValue(UnitManagerProperty, value)
            End Set
        End Property
        Private Shared ReadOnly UnitManagerProperty As DependencyProperty = DependencyProperty.Register("UnitManager", GetType(PinchIIUnitManager), GetType(NetworkGrid))


#End Region


        '*****************************************
        'Dispose methods
        '******************************************

#Region "Dispose"

        ''' <summary>
        ''' The <see cref="Dispose(Boolean)"/> method that cleans up any resources being used.
        ''' </summary>
        ''' <param name="disposing">Whether we are currently disposing or not.</param>
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If (_DisposedValue = False) Then
                ' Handlers are detached and the converter resources disposed only for an explicit
                ' Dispose, and the converters only when a network is attached.
                If (disposing) Then
                    ' Remove the event handlers 
                    RemoveEventHandlers()
                    'Dispose 
                    If Network IsNot Nothing Then
                        ' Unhooks the handler that UpdateNetwork attached. Without this, the
                        ' network would keep a reference to this grid through the delegate.
                        RemoveHandler Network.PropertyChanged, AddressOf HandleNetworkPropertyChanged
                        DiposeResource("HeatLoadMeasureMultiConverter")
                        DiposeResource("TemperatureMeasureMultiConverter")
                        DiposeResource("AreaMeasureMultiConverter")
                    End If
                End If

                ' Detach/dispose of references
                PropertyChangedEvent = Nothing
                ' Setting the model to Nothing detaches the network's GridDiagramModel from the
                ' diagram before the diagram reference is dropped.
                If Not (objDiagram Is Nothing) Then
                    'Detach model from diagram
                    objDiagram.Model = Nothing
                End If
                objDiagram = Nothing

            End If

            _DisposedValue = True
        End Sub

        ''' <summary>
        ''' Cleans up any resources being used.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Runs the full cleanup and then tells the garbage collector that no finalizer pass is
            ' needed.
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

#End Region

        '****************************************
        'Private methods
        '**************************************


#Region "Private_Methods"

        ''' <summary>
        ''' Maps a selected diagram part to the network unit behind it by looking up the part data's
        ''' key in Network.NetworkItems. Exchanger links are checked first. Then plain node data
        ''' keyed by Guid is tried, with the result cast to IUnit. A null part, an unknown key or
        ''' any other data type gives Nothing.
        ''' </summary>
        Private Function FindIUnitByPartData(ByVal partData As Northwoods.GoXam.Part) As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.IUnit
            If (partData Is Nothing) Then
                Return Nothing
            Else
                If (TypeOf partData.Data Is GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.ExchangerLink) Then
                    Dim ldata As GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.ExchangerLink = partData.Data
                    Dim exchanger As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Exchanger = Nothing
                    ' The key of the link data is the exchanger's id in NetworkItems. If the
                    ' lookup misses, exchanger stays Nothing and the method falls through to
                    ' return Nothing.
                    Network.NetworkItems.TryGetValue(ldata.Key, exchanger)
                    If (Not exchanger Is Nothing) Then
                        Return exchanger
                    End If
                ElseIf (TypeOf partData.Data Is Northwoods.GoXam.Model.GraphLinksModelNodeData(Of Guid)) Then
                    Dim nlData As Northwoods.GoXam.Model.GraphLinksModelNodeData(Of Guid) = partData.Data
                    Dim item As INetworkItem = Nothing
                    Network.NetworkItems.TryGetValue(nlData.Key, item)
                    ' Items that are not units, such as streams, turn into Nothing through TryCast
                    ' instead of raising an error.
                    Return TryCast(item, GalviNor.Integration.Framework.HeatExchange.PinchII.Model.IUnit)
                End If
                Return Nothing
            End If
        End Function


        ''' <summary>
        ''' Resolves a selection to its stream group in three ways. A stream link goes through its
        ''' Stream's StreamGroupId. A stream group node carries the group directly. An exchanger
        ''' node goes from its connector to the stream that owns the label connector and then to
        ''' that stream's group. So clicking a stream segment or its label both reach the same
        ''' group.
        ''' </summary>
        Private Function FindStreamGroupByPartData(ByVal partData As Northwoods.GoXam.Part) As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.StreamGroup
            If (partData Is Nothing) Then
                Return Nothing
            Else
                Dim streamGroup As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.StreamGroup = Nothing

                If (TypeOf partData.Data Is GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.StreamLink) Then
                    Dim stream As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Stream = TryCast(CType(partData.Data, GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.StreamLink).Data,  _
                                                                                                      GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Stream)

                    If (stream IsNot Nothing) Then
                        ' The group is found by the stream's StreamGroupId. If the id is missing
                        ' from NetworkItems, streamGroup stays Nothing.
                        Network.NetworkItems.TryGetValue(stream.StreamGroupId, streamGroup)
                    End If

                ElseIf (TypeOf partData.Data Is GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.StreamGroupNode(Of GalviNor.Integration.Framework.HeatExchange.PinchII.Model.StreamGroup)) Then
                    streamGroup = TryCast(CType(partData.Data, GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.StreamGroupNode(Of GalviNor.Integration.Framework.HeatExchange.PinchII.Model.StreamGroup)).Data, _
                                          GalviNor.Integration.Framework.HeatExchange.PinchII.Model.StreamGroup)
                ElseIf (TypeOf partData.Data Is GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.ExchangerNode) Then
                    Dim exchangerNode As GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.ExchangerNode = CType(partData.Data, GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.ExchangerNode)
                    Dim connector As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ExchangerConnector = TryCast(exchangerNode.Data, GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ExchangerConnector)
                    If (connector IsNot Nothing) Then
                        ' The connector's GUID identifies the stream whose label it belongs to. A
                        ' connector that belongs to no stream gives Nothing here and leaves the
                        ' group unresolved.
                        Dim stream As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Stream = Network.FindStreamByStreamLabelConnector(connector.GUID)
                        If (stream IsNot Nothing) Then
                            Network.NetworkItems.TryGetValue(stream.StreamGroupId, streamGroup)
                        End If
                    End If
                End If

                Return streamGroup
            End If
        End Function

        ''' <summary>
        ''' Calls Remeasure on every link so routes are recomputed after label contents change size.
        ''' UpdateNetwork, editor returns and unit changes all use it. It does nothing before a
        ''' diagram exists or after Dispose.
        ''' </summary>
        Private Sub ForceRemeasureOnEachLink()
            If (objDiagram Is Nothing) Then
                Return
            End If

            For Each link As Northwoods.GoXam.Link In objDiagram.Links
                link.Remeasure()
            Next
        End Sub

        ''' <summary>
        ''' Fetches the node, link and group template dictionaries from the control's resources and
        ''' fills them with the category keys the diagram data uses. It has to run after
        ''' InitializeComponent so the named resources can be found. The constructor calls it once.
        ''' </summary>
        Private Sub InitializeDataTemplateDictionary()
            Dim nodeTemplates As Northwoods.GoXam.DataTemplateDictionary = Northwoods.GoXam.Diagram.FindResource(Of Northwoods.GoXam.DataTemplateDictionary)(Me, "DiagramNodeTemplateDictionary")
            Dim linkTemplates As Northwoods.GoXam.DataTemplateDictionary = Northwoods.GoXam.Diagram.FindResource(Of Northwoods.GoXam.DataTemplateDictionary)(Me, "DiagramLinkTemplateDictionary")
            Dim groupTemplates = Northwoods.GoXam.Diagram.FindResource(Of Northwoods.GoXam.DataTemplateDictionary)(Me, "DiagramGroupTemplateDictionary")

            ' Making the stream template the default means any node category not registered below
            ' is drawn as a stream node.
            nodeTemplates.[Default] = Northwoods.GoXam.Diagram.FindResource(Of DataTemplate)(Me, "StreamNodeTemplate")
            Dim environmentTemplate As DataTemplate = Northwoods.GoXam.Diagram.FindResource(Of DataTemplate)(Me, "EnvironmentNodeTemplate")
            nodeTemplates.Add("EnvironmentNode", environmentTemplate)
            Dim exchangerTemplate As DataTemplate = Northwoods.GoXam.Diagram.FindResource(Of DataTemplate)(Me, "ExchangerNodeTemplate")
            nodeTemplates.Add("ExchangerNode", exchangerTemplate)
            Dim energyGainTemplate As DataTemplate = Northwoods.GoXam.Diagram.FindResource(Of DataTemplate)(Me, "EnergyGainNodeTemplate")
            nodeTemplates.Add("EnergyGainNode", energyGainTemplate)
            Dim energyLossTemplate As DataTemplate = Northwoods.GoXam.Diagram.FindResource(Of DataTemplate)(Me, "EnergyLossNodeTemplate")
            nodeTemplates.Add("EnergyLossNode", energyLossTemplate)
            Dim coolerTemplate As DataTemplate = Northwoods.GoXam.Diagram.FindResource(Of DataTemplate)(Me, "CoolerNodeTemplate")
            nodeTemplates.Add("CoolerNode", coolerTemplate)
            Dim heaterTemplate As DataTemplate = Northwoods.GoXam.Diagram.FindResource(Of DataTemplate)(Me, "HeaterNodeTemplate")
            nodeTemplates.Add("HeaterNode", heaterTemplate)

            ' Link categories StreamLink and ExchangerLink must match the category strings of the
            ' link data, or GoXam falls back to its own default template.
            Dim streamLinkTemplate As DataTemplate = Northwoods.GoXam.Diagram.FindResource(Of DataTemplate)(Me, "StreamLinkTemplate")
            linkTemplates.Add("StreamLink", streamLinkTemplate)
            linkTemplates.Add("ExchangerLink", Northwoods.GoXam.Diagram.FindResource(Of DataTemplate)(Me, "ExchangerLinkTemplate"))
            ' Stream groups are GoXam groups, so their template goes into the separate group
            ' dictionary under StreamGroupNode.
            groupTemplates.Add("StreamGroupNode", Northwoods.GoXam.Diagram.FindResource(Of DataTemplate)(Me, "StreamGroupTemplate"))
        End Sub

        ''' <summary>
        ''' Calls RemoveEventHandlers first, so repeated calls never subscribe the same handler
        ''' twice. Subscribing to objDiagram.Model.Changed requires a non-null model, so callers
        ''' assign the model before calling this.
        ''' </summary>
        Private Sub AddEventHandlers() Implements INetworkView.AddEventHandlers
            RemoveEventHandlers()

            If (Not objDiagram Is Nothing) Then
                ' The subscription is tied to the current model instance. Code that swaps the
                ' model, as the convert commands do, must remove the handlers before the swap and
                ' add them again afterwards.
                AddHandler objDiagram.Model.Changed, AddressOf HandleDiagramModelChanged
                AddHandler objDiagram.InitialLayoutCompleted, AddressOf HandleDiagramInitialLayoutCompleted
            End If

            If (Not UnitManager Is Nothing) Then
                AddHandler UnitManager.PropertyChanged, AddressOf HandleUnitManagerChanged
            End If
        End Sub

        ''' <summary>
        ''' Mirror of AddEventHandlers. Removing a handler that was never added has no effect, so it
        ''' is safe to call at any time before Dispose.
        ''' </summary>
        Private Sub RemoveEventHandlers() Implements INetworkView.RemoveEventHandlers
            If (Not objDiagram Is Nothing) Then
                RemoveHandler objDiagram.Model.Changed, AddressOf HandleDiagramModelChanged
                RemoveHandler objDiagram.InitialLayoutCompleted, AddressOf HandleDiagramInitialLayoutCompleted
            End If

            If (Not UnitManager Is Nothing) Then
                RemoveHandler UnitManager.PropertyChanged, AddressOf HandleUnitManagerChanged
            End If
        End Sub

        ''' <summary>
        ''' Takes one of two paths. If the new network equals the current one, the model is only
        ''' resynchronised. Otherwise the network is swapped, the model resynchronised, the links
        ''' source rebound, visibility refreshed, DataContext set and the diagram laid out and
        ''' remeasured. _IsUpdating is held during each synchronisation so HandleDiagramModelChanged
        ''' ignores the model changes it produces.
        ''' </summary>
        Private Sub UpdateNetwork(ByVal newNetwork As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ANetwork)
            If Not newNetwork Is Nothing Then
                ' The hash is stored before the comparison, so it is refreshed on both paths.
                NetworkHashCode = newNetwork.GetHashCode()
            End If

            ' Equal networks skip the handler swap and the layout. Only the grid diagram model is
            ' brought back in line with the network.
            If Network IsNot Nothing AndAlso Network.Equals(newNetwork) Then
                _IsUpdating = True
                Network.SynchronizeGridDiagramModel()
                _IsUpdating = False
                Return
            End If

            ' The old network's handler is removed before the new one is assigned, so it stops
            ' posting updates to this grid.
            If Not Network Is Nothing Then
                RemoveHandler Network.PropertyChanged, AddressOf HandleNetworkPropertyChanged
            End If

            If Not newNetwork Is Nothing Then
                ' Passing through Nothing means two dependency property changes are recorded, even
                ' if the new value would otherwise compare equal to the old one.
                Network = Nothing
                Network = newNetwork
                newNetwork = Nothing
                AddHandler Network.PropertyChanged, AddressOf HandleNetworkPropertyChanged
            End If

            _IsUpdating = True
            Network.SynchronizeGridDiagramModel()
            _IsUpdating = False
            objDiagram.LinksSource = Nothing 'in case go xam does not recognized that changes were made to the link list
            ' Rebinds links to the synchronised model's list after the reset on the line above.
            objDiagram.LinksSource = Network.GridDiagramModel.LinksSource


            UpdateToolBarVisibility()
            UpdateAddUtilityVisibility()

            ' Bindings in the control that have no explicit source resolve against the grid's own
            ' properties, such as the visibility flags and UnitManager.
            Me.DataContext = Me

            ' A full layout comes first and then each link is remeasured, so link geometry
            ' reflects the final node positions.
            objDiagram.LayoutDiagram()
            ForceRemeasureOnEachLink()

        End Sub

        ''' <summary>
        ''' Decides toolbar visibility from IsReadOnly and Network.IsLocked. It returns early while
        ''' objToolBar does not exist yet.
        ''' </summary>
        Private Sub UpdateToolBarVisibility()
            If (objToolBar Is Nothing) Then
                Return
            End If

            ' The toolbar is visible only if we are allowed to modify the view

            If (IsReadOnly OrElse Network.IsLocked) Then
                objToolBar.Visibility = Visibility.Collapsed
            Else
                objToolBar.Visibility = Visibility.Visible
            End If
        End Sub

#Region "Handlers"

        ''' <summary>
        ''' Converts the selected effluent group into a process group. The diagram model has to be
        ''' rebuilt for this: handlers bound to the old model are removed, the model is detached
        ''' from both the network and the diagram, the conversion runs, a new model is built and
        ''' attached, and the handlers are re-added. _IsUpdating covers the whole sequence so model
        ''' events raised meanwhile are ignored.
        ''' </summary>
        Private Sub HandleConvertEffluentToProcessCommandExecuted(ByVal sender As Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)
            If (Network Is Nothing) Then
                Return
            End If

            If (objDiagram Is Nothing) Then
                Return
            End If

            'Retrieve the StreamGroup
            Dim streamGroup As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.StreamGroup = FindStreamGroupByPartData(objDiagram.SelectedPart)

            If (streamGroup Is Nothing) Then
                Return
            End If

            _IsUpdating = True

            'Change to Process
            RemoveEventHandlers()
            ' Both references to the old model are cleared before the conversion, so neither the
            ' network nor the diagram works on a model that the rebuild replaces.
            Network.GridDiagramModel = Nothing
            objDiagram.Model = Nothing
            Network.ConvertEffluentToProcess(streamGroup.GUID)
            Network.RebuiltGridDiagramModel()
            objDiagram.Model = Network.GridDiagramModel
            ' Has to come after the new model is assigned, because AddEventHandlers subscribes to
            ' objDiagram.Model.Changed.
            AddEventHandlers()

            _IsUpdating = False
        End Sub

        ''' <summary>
        ''' Enabled only for an OriginalNetwork that is neither read-only nor locked, with a
        ''' selection that resolves to an EffluentStreamGroup. The early returns leave CanExecute at
        ''' its default of False.
        ''' </summary>
        Private Sub HandleConvertEffluentToProcessCommandCanExecuted(ByVal sender As Object, ByVal e As System.Windows.Input.CanExecuteRoutedEventArgs)
            If Not (Network Is Nothing) AndAlso TypeOf Network Is GalviNor.Integration.Framework.HeatExchange.PinchII.Model.OriginalNetwork Then

                If IsReadOnly OrElse Network.IsLocked Then
                    e.CanExecute = False
                    Return
                Else
                    If (objDiagram Is Nothing) Then
                        Return
                    End If

                    'Retrieve the StreamGroup
                    Dim streamGroup As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.StreamGroup = FindStreamGroupByPartData(objDiagram.SelectedPart)

                    If (streamGroup Is Nothing) Then
                        Return
                    End If

                    If TypeOf streamGroup Is GalviNor.Integration.Framework.HeatExchange.PinchII.Model.EffluentStreamGroup Then
                        e.CanExecute = True
                    Else
                        e.CanExecute = False
                    End If
                End If
            Else

                e.CanExecute = False

            End If
        End Sub

        ''' <summary>
        ''' Same rebuild sequence as the effluent-to-process conversion, calling
        ''' ConvertProcessToEffluent on the selected group instead.
        ''' </summary>
        Private Sub HandleConvertProcessToEffluentCommandExecuted(ByVal sender As Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)
            If (Network Is Nothing) Then
                Return
            End If

            If (objDiagram Is Nothing) Then
                Return
            End If

            'Retrieve the StreamGroup
            Dim streamGroup As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.StreamGroup = FindStreamGroupByPartData(objDiagram.SelectedPart)

            If (streamGroup Is Nothing) Then
                Return
            End If

            _IsUpdating = True

            'Change to Effluent
            RemoveEventHandlers()
            Network.GridDiagramModel = Nothing
            objDiagram.Model = Nothing

            Network.ConvertProcessToEffluent(streamGroup.GUID)
            Network.RebuiltGridDiagramModel()
            objDiagram.Model = Network.GridDiagramModel
            AddEventHandlers()

            _IsUpdating = False

        End Sub

        ''' <summary>
        ''' Enabled only for a process group classified Hot in an editable OriginalNetwork. For
        ''' example, selecting a Cold process group gives False. A null network fails the TypeOf
        ''' test and also gives False.
        ''' </summary>
        Private Sub HandleConvertProcessToEffluentCommandCanExecuted(ByVal sender As Object, ByVal e As System.Windows.Input.CanExecuteRoutedEventArgs)
            If TypeOf Network Is GalviNor.Integration.Framework.HeatExchange.PinchII.Model.OriginalNetwork Then

                If IsReadOnly OrElse Network.IsLocked Then
                    e.CanExecute = False
                    Return
                Else
                    If (objDiagram Is Nothing) Then
                        Return
                    End If

                    'Retrieve the StreamGroup
                    Dim streamGroup As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.StreamGroup = FindStreamGroupByPartData(objDiagram.SelectedPart)

                    If (streamGroup Is Nothing) Then
                        Return
                    End If

                    If TypeOf streamGroup Is GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ProcessStreamGroup AndAlso streamGroup.IsHotColdOrUndefined = GalviNor.Integration.Framework.HeatExchange.Stream.HotColdOrUndefined.Hot Then
                        e.CanExecute = True
                    Else
                        e.CanExecute = False
                    End If
                End If
            Else
                e.CanExecute = False
            End If
        End Sub

        ''' <summary>
        ''' Deletes the selected node or link after confirmation. e.OriginalSource must be a
        ''' CustomDiagram with a selection. Removal goes through Network.GridDiagramModel, so the
        ''' matching network item is removed by HandleDiagramModelChanged's RemovedLink or
        ''' RemovedNode branch, not here.
        ''' </summary>
        Private Sub HandleDeleteIUnitCommandExecuted(ByVal sender As Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)
            'Find the diagram
            Dim diagram As CustomDiagram = TryCast(e.OriginalSource, CustomDiagram)
            If (diagram Is Nothing) Then
                Return
            End If

            If diagram.SelectedPart Is Nothing Then
                Return
            End If

            'The Environment exchanger can not be delete
            If (TypeOf diagram.SelectedPart.Data Is GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.EnvironmentNode) Then
                Return
            End If

            ' The name is filled only when the part wraps a BaseEquipment. Otherwise the
            ' confirmation text shows an empty name.
            Dim unitName As String = ""
            If diagram.SelectedPart.Data IsNot Nothing Then
                If (TypeOf diagram.SelectedPart.Data Is GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.Node OrElse TypeOf diagram.SelectedPart.Data Is GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.Link) Then
                    If (TypeOf diagram.SelectedPart.Data.Data Is GalviNor.Integration.Framework.BaseFramework.BaseEquipment) Then
                        unitName = diagram.SelectedPart.Data.Data.Name
                    End If
                End If
            End If

            ' The localized string is used as a format whose single placeholder receives the unit
            ' name. Only a Yes answer deletes anything.
            If (MessageBox.Show(String.Format(ResourcesUtil.GetString(13353, LanguageSelection.Current), unitName), _
                              ResourcesUtil.GetString(STR_DELETE, LanguageSelection.Current), MessageBoxButton.YesNo, MessageBoxImage.Question) = Windows.MessageBoxResult.Yes) Then
                'Retrieve the link or node
                If (TypeOf diagram.SelectedPart.Data Is GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.Link) Then
                    Dim link = diagram.SelectedPart.Data
                    Dim linkdata = CType(diagram.SelectedPart.Data, GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.Link).Data
                    ' The wrapper and its model object are captured before removal and disposed
                    ' only afterwards, so the model change handler still sees a live object. The
                    ' Dispose calls are late-bound on Object and run only when the type implements
                    ' IDisposable.
                    Network.GridDiagramModel.RemoveLink(diagram.SelectedPart.Data)
                    If (TypeOf link Is System.IDisposable) Then
                        link.Dispose()
                    End If

                    If (TypeOf linkdata Is System.IDisposable) Then
                        linkdata.Dispose()
                    End If
                ElseIf (TypeOf diagram.SelectedPart.Data Is GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.Node) Then

                    Dim node = diagram.SelectedPart.Data
                    Dim nodedata = CType(diagram.SelectedPart.Data, GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.Node).Data
                    ' Same order for nodes: remove from the model first, then dispose the node
                    ' wrapper and its data when they are disposable.
                    Network.GridDiagramModel.RemoveNode(diagram.SelectedPart.Data)
                    If (TypeOf node Is System.IDisposable) Then
                        node.Dispose()
                    End If
                    If (TypeOf nodedata Is System.IDisposable) Then
                        nodedata.Dispose()
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Unlike the stream commands, unit deletion is allowed on any network type. It is blocked
        ''' only when the grid is read-only or the network is locked.
        ''' </summary>
        Private Sub HandleDeleteIUnitCommandCanExecuted(ByVal sender As Object, ByVal e As System.Windows.Input.CanExecuteRoutedEventArgs)
            If IsReadOnly Then
                e.CanExecute = False
            ElseIf (Not Network Is Nothing) AndAlso Network.IsLocked Then
                e.CanExecute = False
            Else
                e.CanExecute = True
            End If
        End Sub

        ''' <summary>
        ''' The command parameter may be the Stream itself or the ExchangerConnector of its label,
        ''' which is mapped back to its stream. Any other parameter does nothing.
        ''' </summary>
        Private Sub HandleDeleteBranchCommandExecuted(ByVal sender As Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)
            Dim stream As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Stream = Nothing

            If (TypeOf e.Parameter Is GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Stream) Then
                stream = CType(e.Parameter, GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Stream)
            ElseIf (TypeOf e.Parameter Is GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ExchangerConnector) Then
                stream = Me.Network.FindStreamByStreamLabelConnector(CType(e.Parameter, ExchangerConnector).GUID)
            End If

            If (stream Is Nothing) Then
                Return
            End If

            If (MessageBox.Show(String.Format(ResourcesUtil.GetString(13354, LanguageSelection.Current), stream.Name), _
                ResourcesUtil.GetString(STR_DELETE, LanguageSelection.Current), MessageBoxButton.YesNo, MessageBoxImage.Question) = Windows.MessageBoxResult.Yes) Then

                ' Stream links are keyed by the stream's GUID. Removing the link from the model
                ' lets HandleDiagramModelChanged delete the stream from the network.
                Me.Network.GridDiagramModel.RemoveLink(Network.GridDiagramModel.FindLinkByKey(stream.GUID))

            End If
        End Sub



        ''' <summary>
        ''' Unlike unit deletion, a stream group is removed directly from Network.NetworkItems, not
        ''' through the diagram model.
        ''' </summary>
        Private Sub HandleDeleteStreamCommandExecuted(ByVal sender As Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)
            Dim diagram As CustomDiagram = TryCast(e.OriginalSource, CustomDiagram)
            If (diagram Is Nothing) Then
                Return
            End If

            Dim streamGroup As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.StreamGroup = FindStreamGroupByPartData(diagram.SelectedPart)

            If (streamGroup Is Nothing) Then
                Return
            End If

            If (MessageBox.Show(String.Format(ResourcesUtil.GetString(13353, LanguageSelection.Current), streamGroup.Name), _
                                        ResourcesUtil.GetString(STR_DELETE, LanguageSelection.Current), MessageBoxButton.YesNo, MessageBoxImage.Question) = Windows.MessageBoxResult.Yes) Then
                Network.NetworkItems.Remove(streamGroup.GUID)
            End If
        End Sub


        ''' <summary>
        ''' The type test comes first, so a null network, for which TypeOf is False, is disabled
        ''' before IsLocked is ever read.
        ''' </summary>
        Private Sub HandleDeleteStreamCommandCanExecuted(sender As Object, e As CanExecuteRoutedEventArgs)
            If Not (TypeOf Network Is GalviNor.Integration.Framework.HeatExchange.PinchII.Model.OriginalNetwork) Then
                e.CanExecute = False
            ElseIf IsReadOnly Then
                e.CanExecute = False
            ElseIf (Not Network Is Nothing) AndAlso Network.IsLocked Then
                e.CanExecute = False
            Else
                e.CanExecute = True
            End If
        End Sub

        Private Sub HandleUnitManagerChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
            Dim relayout As Boolean = False

            ' A remeasure is triggered only for a unit change on a label that is currently
            ' Visible. Other property names never trigger one.
            Select Case (e.PropertyName)
                Case "DefaultAreaUnit"
                    If (AreaVisibility = Visibility.Visible) Then
                        relayout = True
                    End If
                Case "DefaultHeatLoadUnit"
                    If (LoadVisibility = Visibility.Visible) Then
                        relayout = True
                    End If
                Case "DefaultTemperatureUnit"
                    If (TemperatureVisibility = Visibility.Visible) Then
                        relayout = True
                    End If
            End Select

            If (Not relayout) Then
                Return
            End If

            ' A unit change only alters label text, so links are remeasured without a full layout.
            ' For example, changing DefaultAreaUnit while AreaVisibility is Collapsed does
            ' nothing.
            ForceRemeasureOnEachLink()

        End Sub

        ''' <summary>
        ''' Copies user edits from the diagram into the network. It ignores changes while the model
        ''' is absent, changes not marked IsUpdatedFromDiagram, changes made while _IsUpdating is
        ''' set, and the case where there is no network. It sets _IsUpdating itself, so the
        ''' SynchronizeGridDiagramModel calls below cannot re-enter it.
        ''' </summary>
        Private Sub HandleDiagramModelChanged(ByVal sender As System.Object, ByVal e As Northwoods.GoXam.Model.ModelChangedEventArgs)
            If (objDiagram.Model Is Nothing) Then
                Return
            End If

            ' The grid's model is expected to be a CustomModel, because only that type carries
            ' IsUpdatedFromDiagram.
            Dim model As GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.CustomModel = objDiagram.Model

            If (Not model.IsUpdatedFromDiagram) Then
                Return
            End If

            If (_IsUpdating) Then
                Return
            End If

            If (Network Is Nothing) Then
                Return
            End If

            ' Indicate that we are updating
            _IsUpdating = True

            Select Case (e.Change)
                ' A new link's model object is added to or updated in the network and the model
                ' resynchronised. Adding mode is then switched off, so one toolbar pick creates
                ' one link, and the diagram is laid out again.
                Case ModelChange.AddedLink
                    ' Ensure that network pictures and visibility states match those of the 
                    ' diagram
                    Dim link As GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.Link = TryCast(e.Data,  _
                                                                                                             GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.Link)

                    If (Not link Is Nothing) Then
                        Me.Network.AddOrUpdateNetworkItem(link.Data)

                        'Syncronise the GridDiagramm with the new changes
                        Network.SynchronizeGridDiagramModel()
                        objDiagram.AddingTool.CanAddItem = False
                        objDiagram.LayoutDiagram()
                    End If

                ' New nodes are added to the network and synchronised, but no relayout or reset of
                ' the adding tool happens here.
                Case ModelChange.AddedNode
                    ' Ensure that network pictures match those of the diagram
                    Dim Node As GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.Node = TryCast(e.Data,  _
                                                                                                             GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.Node)

                    If (Not Node Is Nothing) Then
                        Me.Network.AddOrUpdateNetworkItem(Node.Data)

                        'Syncronise the GridDiagramm with the new changes
                        Network.SynchronizeGridDiagramModel()
                    End If

                ' A removed link deletes the network item keyed by its data's GUID. This is the
                ' path that completes the delete-unit and delete-branch commands.
                Case ModelChange.RemovedLink
                    Dim link As GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.Link = TryCast(e.Data,  _
                                                                                                             GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.Link)
                    If (Not link Is Nothing) Then

                        Me.Network.NetworkItems.Remove(link.Data.GUID)
                        'Syncronise the GridDiagramm with the new changes
                        Network.SynchronizeGridDiagramModel()
                        link = Nothing

                    End If

                Case ModelChange.RemovedNode
                    Dim nn As GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.Node = TryCast(e.Data,  _
                                                                                                             GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.Node)
                    ' Only nodes whose data is an IUnit are removed from the network. Other
                    ' removed nodes leave the network untouched.
                    If (Not nn Is Nothing) AndAlso TypeOf nn.Data Is GalviNor.Integration.Framework.HeatExchange.PinchII.Model.IUnit Then

                        Me.Network.NetworkItems.Remove(nn.Data.GUID)
                        'Syncronise the GridDiagramm with the new changes
                        Network.SynchronizeGridDiagramModel()
                        nn = Nothing

                    End If

            End Select

            _IsUpdating = False
        End Sub

        ''' <summary>
        ''' On resize, the custom layered layout is run directly over every node and link. Any other
        ''' layout type ignores size changes.
        ''' </summary>
        Private Sub HandleDiagramSizeChanged(ByVal sender As System.Object, ByVal e As System.Windows.SizeChangedEventArgs)
            If (TypeOf objDiagram.Layout Is CustomLayeredDigraphLayout) Then
                CType(objDiagram.Layout, CustomLayeredDigraphLayout).DoLayout(objDiagram.Nodes, objDiagram.Links)
            End If
        End Sub


        ''' <summary>
        ''' Opens the editor matching the unit's concrete type, passing its GUID, the network, the
        ''' unit manager and the read-only flag. The checks run in order and the first match wins. A
        ''' unit of any type not listed opens nothing.
        ''' </summary>
        Private Sub HandleEditIUnitCommandExecuted(ByVal sender As Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)
            'Find the diagram
            Dim diagram As CustomDiagram = TryCast(e.OriginalSource, CustomDiagram)
            If (diagram Is Nothing) Then
                Return
            End If
            Dim unit As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.IUnit = FindIUnitByPartData(diagram.SelectedPart)

            If (unit Is Nothing) Then
                Return
            End If

            If (TypeOf unit Is GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Exchanger) Then
                GalviNor.Integration.Framework.HeatExchange.PinchII.ExchangerEditor.ExchangerEditor.ShowDialog(unit.GUID, Network, UnitManager, IsReadOnly)
            ElseIf (TypeOf unit Is GalviNor.Integration.Framework.HeatExchange.PinchII.Model.EnergyConnector) Then
                GalviNor.Integration.Framework.HeatExchange.PinchII.EnergyEditor.EnergyEditor.ShowDialog(unit.GUID, Network, UnitManager, IsReadOnly)
            ElseIf (TypeOf unit Is GalviNor.Integration.Framework.HeatExchange.PinchII.Model.UtilityExchangerConnector) Then
                GalviNor.Integration.Framework.HeatExchange.PinchII.UtilityExchangerEditor.UtilityExchangerEditor.ShowDialog(unit.GUID, Network, UnitManager, IsReadOnly)
            ElseIf (TypeOf unit Is GalviNor.Integration.Framework.HeatExchange.PinchII.Model.EnvironmentConnector) Then
                GalviNor.Integration.Framework.HeatExchange.PinchII.EnvironmentEditor.EnvironmentEditor.ShowDialog(unit.GUID, Network, UnitManager, IsReadOnly)
            End If
        End Sub

        ''' <summary>
        ''' Retrofit networks always open the stream editor read-only, whatever IsReadOnly says.
        ''' Other networks follow the grid's flag.
        ''' </summary>
        Private Sub HandleEditStreamCommandExecuted(ByVal sender As Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)
            'Find the diagram
            Dim diagram As CustomDiagram = TryCast(e.OriginalSource, CustomDiagram)
            If (diagram Is Nothing) Then
                Return
            End If

            ' Retrieve Stream group from part data
            Dim streamGroup As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.StreamGroup = FindStreamGroupByPartData(diagram.SelectedPart)

            If (streamGroup Is Nothing) Then
                Return
            End If
            Dim readOnlyValue As Boolean = IsReadOnly
            If TypeOf Network Is GalviNor.Integration.Framework.HeatExchange.PinchII.Model.RetrofitNetwork Then
                readOnlyValue = True
            End If
            GalviNor.Integration.Framework.HeatExchange.PinchII.Editor.StreamEditor.ShowDialog(streamGroup, Network, UnitManager, readOnlyValue)
        End Sub

        ''' <summary>
        ''' Handles a double click on an energy node's element. Part.FindAncestor climbs from the
        ''' clicked element to its GoXam part. Marking the event handled stops further double-click
        ''' handling once a part is found. Loss nodes are tried first, then gain nodes.
        ''' </summary>
        Private Sub HandleEnergyDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
            If (Not TypeOf sender Is UIElement) Then
                Return
            End If

            If (DiagramPanel.IsDoubleClick(e)) Then
                Dim part As Part = Northwoods.GoXam.Part.FindAncestor(Of Northwoods.GoXam.Part)(sender)

                If (part Is Nothing) Then
                    Exit Sub
                End If

                e.Handled = True

                Dim node As GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.Node = TryCast(part.Data, GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.EnergyLossNode)

                If (node Is Nothing) Then
                    node = TryCast(part.Data, GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.EnergyGainNode)
                End If
                Dim energy As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.EnergyConnector = TryCast(node.Data,  _
                                                                                                         GalviNor.Integration.Framework.HeatExchange.PinchII.Model.EnergyConnector)
                GalviNor.Integration.Framework.HeatExchange.PinchII.EnergyEditor.EnergyEditor.ShowDialog(energy.GUID, Network, UnitManager, IsReadOnly)

            End If
        End Sub

        ''' <summary>
        ''' A Nothing result gets no remeasure. Any other result remeasures links, since editing may
        ''' change label sizes.
        ''' </summary>
        Private Sub HandleEditorReturn(ByVal sender As Object, ByVal e As ReturnEventArgs(Of GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ANetwork))
            If (e.Result Is Nothing) Then
                Return
            End If

            ' Ensure that the links are properly sized to accommodate 
            ' the new pictures
            ForceRemeasureOnEachLink()
        End Sub

        ''' <summary>
        ''' Same pattern as the energy handler. A part whose data is not an EnvironmentNode is
        ''' ignored after the event has already been marked handled.
        ''' </summary>
        Private Sub HandleEnvironmentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
            If (Not TypeOf sender Is UIElement) Then
                Return
            End If

            If (DiagramPanel.IsDoubleClick(e)) Then
                Dim part As Part = Northwoods.GoXam.Part.FindAncestor(Of Northwoods.GoXam.Part)(sender)

                If (part Is Nothing) Then
                    Exit Sub
                End If

                e.Handled = True

                Dim node As GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.EnvironmentNode = TryCast(part.Data, GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.EnvironmentNode)

                If (node Is Nothing) Then
                    Return
                End If
                Dim ec As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.EnvironmentConnector = TryCast(node.Data,   _
                                                                                                         GalviNor.Integration.Framework.HeatExchange.PinchII.Model.EnvironmentConnector)
                GalviNor.Integration.Framework.HeatExchange.PinchII.EnvironmentEditor.EnvironmentEditor.ShowDialog(ec.GUID, Network, UnitManager, IsReadOnly)

            End If
        End Sub

        ''' <summary>
        ''' Exchangers are drawn as links, so the part data is tested for ExchangerLink and its
        ''' model Exchanger is edited.
        ''' </summary>
        Private Sub HandleExchangerDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
            If (Not TypeOf sender Is UIElement) Then
                Return
            End If

            If (DiagramPanel.IsDoubleClick(e)) Then
                Dim part As Part = Northwoods.GoXam.Part.FindAncestor(Of Northwoods.GoXam.Part)(sender)

                If (part Is Nothing) Then
                    Exit Sub
                End If

                e.Handled = True
                Dim link As GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.ExchangerLink = TryCast(part.Data, GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.ExchangerLink)
                If (link Is Nothing) Then
                    Return
                End If

                Dim exchanger As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Exchanger = TryCast(link.Data,  _
                                                                                                         GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Exchanger)
                GalviNor.Integration.Framework.HeatExchange.PinchII.ExchangerEditor.ExchangerEditor.ShowDialog(exchanger.GUID, Network, UnitManager, IsReadOnly)

            End If
        End Sub

        ''' <summary>
        ''' Each click builds a new ExchangersTable over the current network and adds it to
        ''' HxTableHoster, then anchors the shared popup to the clicked button.
        ''' HandleHxTablePopupClosed disposes and clears these children.
        ''' </summary>
        Private Sub HandleHxTableClick(sender As Object, e As RoutedEventArgs)
            Dim btn As Button = TryCast(sender, Button)
            If (btn Is Nothing) Then
                Exit Sub
            End If
            Try

                Dim hxTable As New ExchangersTable(Network, UnitManager)

                HxTableHoster.Children.Add(hxTable)
            Catch ex As Exception
                Throw

            End Try


            HxTablePopup.PlacementTarget = btn
            HxTablePopup.IsOpen = True

        End Sub


        ''' <summary>
        ''' Shares HxTableHoster and HxTablePopup with the exchangers table, so both closing
        ''' handlers apply to the comment box too.
        ''' </summary>
        Private Sub HandleShowComments(sender As Object, e As RoutedEventArgs)
            Dim btn As Button = TryCast(sender, Button)
            If (btn Is Nothing) Then
                Exit Sub
            End If
            Try

                Dim CommentBox As New NetworkComments(Network)

                HxTableHoster.Children.Add(CommentBox)
            Catch ex As Exception
                Throw

            End Try


            HxTablePopup.PlacementTarget = btn
            HxTablePopup.IsOpen = True

        End Sub

        Private Sub HandleHxTablePopupClosing(sender As Object, e As System.EventArgs)
            HxTablePopup.IsOpen = False
        End Sub


        Private Sub HandleHxTablePopupClosed(sender As Object, e As System.EventArgs)
            For Each child As Object In HxTableHoster.Children
                ' Only ExchangersTable children are disposed. Other children, such as the
                ' comment box, are simply removed.
                Dim hxTable As ExchangersTable = TryCast(child, ExchangersTable)
                If hxTable IsNot Nothing Then
                    hxTable.Dispose()
                    hxTable = Nothing
                End If
            Next
            ' Clearing after disposal means the next opening starts with only the child added by
            ' that click.
            HxTableHoster.Children.Clear()
            HxTablePopup.IsOpen = False
        End Sub

        ''' <summary>
        ''' Posts the work to the application dispatcher, so the dependency properties are written
        ''' on the dispatcher's thread whichever thread raised the event. The delegate runs later
        ''' and reads Network at that time. NetworkItemsCount is refreshed only for the NetworkItems
        ''' property, while the hash and both visibilities refresh on every change.
        ''' </summary>
        Private Sub HandleNetworkPropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)

            Application.Current.Dispatcher.BeginInvoke(
           Sub()
               NetworkHashCode = Network.GetHashCode()
               If e.PropertyName = "NetworkItems" Then
                   NetworkItemsCount = Network.NetworkItems.Count
               End If
               UpdateToolBarVisibility()
               UpdateAddUtilityVisibility()
           End Sub)

        End Sub

        ''' <summary>
        ''' Creates an empty ProcessStreamGroup, adds it to the network and opens the stream editor
        ''' on it. The group is read back from NetworkItems by GUID, so the editor receives the
        ''' instance the network holds under that key.
        ''' </summary>
        Private Sub HandleNewProcessStreamCommandExecuted(ByVal sender As Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)
            If (Network Is Nothing) Then
                Return
            End If

            Dim StreamGroup As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.StreamGroup = New GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ProcessStreamGroup()
            Network.AddOrUpdateNetworkItem(StreamGroup)

            Network.NetworkItems.TryGetValue(StreamGroup.GUID, StreamGroup)

            If Network Is Nothing Then
                Exit Sub
            End If
            ' Same read-only rule as editing: retrofit networks open the editor read-only.
            Dim readOnlyValue As Boolean = IsReadOnly
            If TypeOf Network Is GalviNor.Integration.Framework.HeatExchange.PinchII.Model.RetrofitNetwork Then
                readOnlyValue = True
            End If
            GalviNor.Integration.Framework.HeatExchange.PinchII.Editor.StreamEditor.ShowDialog(StreamGroup, Network, UnitManager, readOnlyValue)
        End Sub

        ''' <summary>
        ''' New streams are allowed only in an OriginalNetwork that is editable and unlocked.
        ''' </summary>
        Private Sub HandleNewProcessStreamCommandCanExecuted(ByVal sender As Object, ByVal e As System.Windows.Input.CanExecuteRoutedEventArgs)
            If Not TypeOf Network Is GalviNor.Integration.Framework.HeatExchange.PinchII.Model.OriginalNetwork Then
                e.CanExecute = False
            ElseIf IsReadOnly Then
                e.CanExecute = False
            ElseIf (Not Network Is Nothing) AndAlso Network.IsLocked Then
                e.CanExecute = False
            Else
                e.CanExecute = True
            End If
        End Sub


        ''' <summary>
        ''' Same flow as a new process stream, creating an EffluentStreamGroup instead.
        ''' </summary>
        Private Sub HandleNewEffluentStreamCommandExecuted(ByVal sender As Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)
            If (Network Is Nothing) Then
                Return
            End If


            Dim StreamGroup As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.StreamGroup = New GalviNor.Integration.Framework.HeatExchange.PinchII.Model.EffluentStreamGroup()
            Network.AddOrUpdateNetworkItem(StreamGroup)

            Network.NetworkItems.TryGetValue(StreamGroup.GUID, StreamGroup)

            If Network Is Nothing Then
                Exit Sub
            End If
            Dim readOnlyValue As Boolean = IsReadOnly
            If TypeOf Network Is GalviNor.Integration.Framework.HeatExchange.PinchII.Model.RetrofitNetwork Then
                readOnlyValue = True
            End If
            GalviNor.Integration.Framework.HeatExchange.PinchII.Editor.StreamEditor.ShowDialog(StreamGroup, Network, UnitManager, readOnlyValue)
        End Sub


        Private Sub HandleNewEffluentStreamCommandCanExecuted(ByVal sender As Object, ByVal e As System.Windows.Input.CanExecuteRoutedEventArgs)

            If Not TypeOf Network Is GalviNor.Integration.Framework.HeatExchange.PinchII.Model.OriginalNetwork Then
                e.CanExecute = False
            ElseIf IsReadOnly Then
                e.CanExecute = False
            ElseIf (Not Network Is Nothing) AndAlso Network.IsLocked Then
                e.CanExecute = False
            Else
                e.CanExecute = True
            End If
        End Sub

        ''' <summary>
        ''' Sets the panel scale back to 1, which is 100 percent zoom.
        ''' </summary>
        Private Sub HandleResetZoomCommandExecuted(ByVal sender As Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)
            If (objDiagram Is Nothing) Then
                Return
            End If

            objDiagram.Panel.Scale = 1
        End Sub


        Private Sub HandleResetZoomCommandCanExecuted(ByVal sender As Object, ByVal e As System.Windows.Input.CanExecuteRoutedEventArgs)
            If (objDiagram Is Nothing) Then
                Return
            End If
            ' Enabled only while zoomed. At scale 1 the reset would do nothing, so it reports
            ' False.
            If Not objDiagram.Panel.Scale = 1 Then
                e.CanExecute = True
            Else
                e.CanExecute = False
            End If

        End Sub



        ''' <summary>
        ''' Copies the diagram to the clipboard as an image. It measures the diagram, swaps in a
        ''' white background, renders the panel to a bitmap, applies a transform, PNG-encodes the
        ''' result into memory and loads it as a System.Drawing image for the Windows Forms
        ''' clipboard. The finally block sets the clipboard only if an image was produced.
        ''' </summary>
        Private Sub HandleCopyCommandExecuted(ByVal sender As Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)

            If (objDiagram Is Nothing) Then
                Return
            End If

            Dim menuOptions As New System.IO.MemoryStream
            Dim copyImage As New System.Windows.Media.Imaging.PngBitmapEncoder
            Dim postCopy As System.Drawing.Image = Nothing
            Dim elementSize As New Size(Double.PositiveInfinity, Double.PositiveInfinity)

            Try

                ' Ensure that the diagram has been measured to its desired size (this assures that
                ' the details of the diagram are rendered in the RenderTargetBitmap object).
                objDiagram.Measure(elementSize)
                elementSize = New Size(objDiagram.ActualWidth, objDiagram.ActualHeight)
                elementSize.Height = elementSize.Height + 0
                elementSize.Width = elementSize.Width + 0

                Dim offset As Point = New Point(-5, -25)

                Dim temp As Brush = objDiagram.Background.Clone
                ' Temporarily replaces the background so the image has white behind it. The
                ' original was cloned above and is restored after rendering.
                objDiagram.Background = New RadialGradientBrush(Color.FromRgb(255, 255, 255), Color.FromRgb(255, 255, 255))
                ' MakeBitmap renders the panel at 96 dpi and scale 1 for the given size and
                ' offset.
                Dim temp_img As BitmapSource = objDiagram.Panel.MakeBitmap(elementSize, 96, offset, 1)
                Dim temp_tr As New System.Windows.Media.Imaging.TransformedBitmap
                Dim temp_transform As Transform = New TranslateTransform(500, 500)
                temp_tr.BeginInit()
                temp_tr.Source = temp_img
                temp_tr.Transform = temp_transform
                temp_tr.EndInit()

                copyImage.Frames.Add(BitmapFrame.Create(temp_tr))
                ' The memory stream stays open until after the clipboard call, because an image
                ' created by System.Drawing.Image.FromStream needs its stream for as long as it
                ' lives.
                copyImage.Save(menuOptions)
                postCopy = System.Drawing.Image.FromStream(menuOptions)

                objDiagram.Background = temp

            Finally

                If Not postCopy Is Nothing Then
                    System.Windows.Forms.Clipboard.SetImage(postCopy)
                    postCopy.Dispose()
                End If
                menuOptions.Dispose()

            End Try
        End Sub


        Private Sub HandleCopyCommandCanExecuted(ByVal sender As Object, ByVal e As System.Windows.Input.CanExecuteRoutedEventArgs)
            If (objDiagram Is Nothing) Then
                e.CanExecute = False
            End If

            e.CanExecute = True
        End Sub

        ''' <summary>
        ''' Saves the diagram as an image file in the format the user picks. The dialog's
        ''' FilterIndex is 1-based and follows the order of the filter string. For example, choosing
        ''' the PNG entry gives index 4 and a PngBitmapEncoder. Cancelling leaves the encoder as
        ''' Nothing and returns.
        ''' </summary>
        Private Sub HandleSaveAsCommandExecuted(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
            If (objDiagram Is Nothing) Then
                Return
            End If

            Dim encoder As BitmapEncoder = Nothing

            'Get the output file name
            Dim dialog As New System.Windows.Forms.SaveFileDialog()
            dialog.CheckPathExists = True
            dialog.CheckFileExists = False
            dialog.AddExtension = True
            dialog.ValidateNames = True
            dialog.Filter = "Bitmap (*.bmp)|*.bmp|GIF (*.gif)|*.gif|JPEG (*.jpg,*.jpeg)|*.jpg;*jpeg|PNG (*.png)|*.png|TIFF (*.tif,*.tiff)|*.tif;*.tiff"

            If (System.Windows.Forms.DialogResult.OK = dialog.ShowDialog()) Then
                Select Case (dialog.FilterIndex)
                    Case 1
                        encoder = New BmpBitmapEncoder()
                    Case 2
                        encoder = New GifBitmapEncoder()
                    Case 3
                        encoder = New JpegBitmapEncoder()
                    Case 4
                        encoder = New PngBitmapEncoder()
                    Case 5
                        encoder = New TiffBitmapEncoder()

                End Select
            End If

            If (encoder Is Nothing) Then
                Return
            End If

            ' OpenFile creates the chosen file, or overwrites it if it exists, for writing.
            Dim stream As System.IO.Stream = dialog.OpenFile()
            Dim elementSize As New Size(Double.PositiveInfinity, Double.PositiveInfinity)

            Dim oldBackground As Brush = objDiagram.Background

            If Not stream Is Nothing Then
                Try
                    ' Ensure that the diagram has been measured to its desired size (this assures that
                    ' the details of the diagram are rendered in the RenderTargetBitmap object).
                    objDiagram.Measure(elementSize)
                    ' Uses DesiredSize from the infinite measure, where the clipboard copy uses
                    ' ActualWidth and ActualHeight instead.
                    elementSize = objDiagram.DesiredSize
                    Dim color As Color = System.Windows.Media.Color.FromRgb(255, 255, 255)
                    Dim brush As Brush = New SolidColorBrush(color)
                    objDiagram.Background = brush
                    Dim offset As Point = New Point(-25, -25)
                    Dim frame As BitmapFrame = BitmapFrame.Create(objDiagram.Panel.MakeBitmap(elementSize, 96, offset, 1.0))


                    encoder.Frames.Add(frame)
                    encoder.Save(stream)
                Finally
                    ' The finally block restores the original background and closes the file even
                    ' if rendering or encoding throws.
                    objDiagram.Background = oldBackground
                    stream.Flush()
                    stream.Close()
                End Try

            End If
        End Sub

        Private Sub HandleSaveAsCommandCanExecuted(ByVal sender As Object, ByVal e As System.Windows.Input.CanExecuteRoutedEventArgs)
            If (objDiagram Is Nothing) Then
                e.CanExecute = False
            End If

            e.CanExecute = True
        End Sub

        Private Sub HandleSettingsClick(sender As Object, e As RoutedEventArgs)
            Dim btn As Button = TryCast(sender, Button)
            If (btn Is Nothing) Then
                Exit Sub
            End If

            ' Anchors the settings popup, which presumably holds the label check boxes, to the
            ' button that opened it.
            SettingsPopup.PlacementTarget = btn
            SettingsPopup.IsOpen = True

        End Sub

        Private Sub HandleSettingsPopupClosed(sender As Object, e As System.EventArgs)

            SettingsPopup.IsOpen = False

        End Sub


        ''' <summary>
        ''' Disposes every child of the split editor host that implements IDisposable, then clears
        ''' the host so the next stream click starts fresh.
        ''' </summary>
        Private Sub HandleSplitEditorPopupClosed(sender As Object, e As System.EventArgs)
            For Each child As Object In SplitEditorHoster.Children
                Dim spliteditor As System.IDisposable = TryCast(child, IDisposable)
                If spliteditor IsNot Nothing Then
                    spliteditor.Dispose()
                    spliteditor = Nothing
                End If
            Next
            SplitEditorHoster.Children.Clear()
        End Sub

        Private Sub HandleSplitEditorPopupCloseButtonClick(sender As Object, e As System.Windows.RoutedEventArgs)
            SplitEditorPopup.IsOpen = False
        End Sub

        ''' <summary>
        ''' Disposes the temperature links tables added by HandleStreamsLinksTableClick, then
        ''' empties the host and closes the popup.
        ''' </summary>
        Private Sub HandleStreamsLinksTablePopupClosed(sender As Object, e As System.EventArgs)


            For Each child As Object In StreamsLinksTableHoster.Children
                Dim handsonTable As StreamsTemperatureLinksTable = TryCast(child, StreamsTemperatureLinksTable)
                If handsonTable IsNot Nothing Then
                    handsonTable.Dispose()
                    handsonTable = Nothing
                End If
            Next
            StreamsLinksTableHoster.Children.Clear()
            StreamsLinksTablePopup.IsOpen = False
        End Sub

        Private Sub HandleStreamsLinksTableClick(sender As Object, e As RoutedEventArgs)
            Dim btn As Button = TryCast(sender, Button)
            If (btn Is Nothing) Then
                Exit Sub
            End If
            Try

                ' The table is read-only when either the grid is read-only or the network is
                ' locked.
                Dim handsonTable As New StreamsTemperatureLinksTable(Network) With {.IsReadOnly = Me.IsReadOnly Or Network.IsLocked}

                StreamsLinksTableHoster.Children.Add(handsonTable)
            Catch ex As Exception
                Throw

            End Try


            StreamsLinksTablePopup.PlacementTarget = btn
            StreamsLinksTablePopup.IsOpen = True

        End Sub

        ''' <summary>
        ''' The clicked element's Tag is expected to carry the StreamConnector. A new SplitEditor
        ''' for that connector is added on each click and stays until the popup is closed.
        ''' </summary>
        Private Sub HandleStreamNodeClick(sender As Object, e As MouseButtonEventArgs)
            Dim fe As FrameworkElement = TryCast(sender, FrameworkElement)
            If fe Is Nothing Then
                Exit Sub
            End If
            Dim streamConnector As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.StreamConnector = TryCast(fe.Tag, GalviNor.Integration.Framework.HeatExchange.PinchII.Model.StreamConnector)

            SplitEditorHoster.Children.Add(New GalviNor.Integration.Framework.HeatExchange.PinchII.SplitEditor.SplitEditor(streamConnector.GUID, Network))
            SplitEditorPopup.IsOpen = True
        End Sub


        ''' <summary>
        ''' Pressing Escape in the toolbar cancels adding mode, the same reset
        ''' HandleDiagramModelChanged performs after a link is added.
        ''' </summary>
        Private Sub HandleToolBarKeyUp(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs)
            If (objDiagram Is Nothing) Then
                Return
            End If
            If (objDiagram.AddingTool Is Nothing) Then
                Return
            End If
            If (e.Key = Key.Escape) Then
                objDiagram.AddingTool.CanAddItem = False
            End If
        End Sub


        ''' <summary>
        ''' When a unit name label changes size, the part stored in its Tag has its relationships
        ''' and measure invalidated and its layout updated, so attached links reroute around the new
        ''' size. Size changes during the initial layout are ignored until
        ''' HandleDiagramInitialLayoutCompleted sets the flag.
        ''' </summary>
        Private Sub HandleUnitNameSizeChanged(ByVal sender As System.Object, ByVal e As System.Windows.SizeChangedEventArgs)
            ' Attempt InvalidateRelationship calls after the initial layout was performed
            If (_InitialLayoutCompleted = False) Then
                Return
            End If

            Dim textBlock As TextBlock = TryCast(sender, TextBlock)

            If (textBlock Is Nothing) Then
                Exit Sub
            End If

            Dim part As Part = TryCast(textBlock.Tag, Part)

            If (part Is Nothing) Then
                Return
            End If

            part.InvalidateRelationships()
            part.InvalidateMeasure()
            part.UpdateLayout()
        End Sub

        ''' <summary>
        ''' Same double-click pattern for utility exchanger nodes, opening the utility exchanger
        ''' editor for the node's connector.
        ''' </summary>
        Private Sub HandleUtilityExchangerDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
            If (Not TypeOf sender Is UIElement) Then
                Return
            End If

            If (DiagramPanel.IsDoubleClick(e)) Then
                Dim part As Part = Northwoods.GoXam.Part.FindAncestor(Of Northwoods.GoXam.Part)(sender)

                If (part Is Nothing) Then
                    Exit Sub
                End If
                e.Handled = True

                Dim node As GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.UtilityExchangerNode = TryCast(part.Data, GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.UtilityExchangerNode)
                If (node Is Nothing) Then
                    Return
                End If
                Dim connector As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.UtilityExchangerConnector = TryCast(node.Data,  _
                                                                                                         GalviNor.Integration.Framework.HeatExchange.PinchII.Model.UtilityExchangerConnector)
                GalviNor.Integration.Framework.HeatExchange.PinchII.UtilityExchangerEditor.UtilityExchangerEditor.ShowDialog(connector.GUID, Network, UnitManager, IsReadOnly)
            End If
        End Sub

        ''' <summary>
        ''' Recomputes all five label flags from their check boxes on any change. GetValueOrDefault
        ''' treats an indeterminate check box, whose IsChecked is Nothing, as unchecked, so that
        ''' flag becomes Collapsed.
        ''' </summary>
        Private Sub VisibilityCheckedChanged(sender As Object, e As RoutedEventArgs)
            If (cbArea.IsChecked.GetValueOrDefault) Then
                AreaVisibility = Visibility.Visible
            Else
                AreaVisibility = Visibility.Collapsed
            End If

            If (cbExchangerName.IsChecked.GetValueOrDefault) Then
                ExchangerNameVisibility = Visibility.Visible
            Else
                ExchangerNameVisibility = Visibility.Collapsed
            End If

            If (cbTemperature.IsChecked.GetValueOrDefault) Then
                TemperatureVisibility = Visibility.Visible
            Else
                TemperatureVisibility = Visibility.Collapsed
            End If

            If (cbLoad.IsChecked.GetValueOrDefault) Then
                LoadVisibility = Visibility.Visible
            Else
                LoadVisibility = Visibility.Collapsed
            End If

            If (cbSplitRatio.IsChecked.GetValueOrDefault) Then
                SplitRatioVisibility = Visibility.Visible
            Else
                SplitRatioVisibility = Visibility.Collapsed
            End If


        End Sub

        Private Sub HandleDiagramInitialLayoutCompleted(sender As Object, e As DiagramEventArgs)
            ' Lets HandleUnitNameSizeChanged start invalidating parts. Before this it returns at
            ' once.
            Me._InitialLayoutCompleted = True
        End Sub

#End Region

#End Region

        ''' <summary>
        ''' A second reference to the diagram, captured in the constructor. It stays set after
        ''' Dispose clears objDiagram, so the Unloaded handler can still reach the layout.
        ''' </summary>
        Private _Diagram As CustomDiagram

        ''' <summary>
        ''' Disposes the diagram's layout when it is the custom layered layout, then drops the
        ''' reference, so a later Unloaded event returns at once.
        ''' </summary>
        Private Sub NetworkGrid_Unloaded(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded
            If (_Diagram Is Nothing) Then
                Return
            End If
            Dim myLayout As CustomLayeredDigraphLayout = TryCast(_Diagram.Layout, CustomLayeredDigraphLayout)
            If (myLayout IsNot Nothing) Then
                myLayout.Dispose()
            End If
            _Diagram = Nothing

        End Sub

        Public Sub Relayout()
            ' Runs a full GoXam layout on demand for callers outside the grid.
            Me.objDiagram.LayoutDiagram()
        End Sub

        Private Sub objDiagram_PreviewMouseWheel(sender As Object, e As MouseWheelEventArgs)

            ' Scrolls the outer scroller by the wheel delta. A positive delta moves toward the
            ' top, so a delta of 120 lowers the offset by 120. The event is not marked handled.
            Scroller.ScrollToVerticalOffset(Scroller.VerticalOffset - e.Delta)

        End Sub

        ''' <summary>
        ''' Auto-scrolls while the left button is held near the top or bottom edge. With an
        ''' ActualHeight of 500 and the 10 percent band, y below 50 scrolls up and y above 450
        ''' scrolls down, 3 units per mouse-move event.
        ''' </summary>
        Private Sub objDiagram_PreviewMouseMove(sender As Object, e As MouseEventArgs)
            If e.LeftButton <> MouseButtonState.Pressed Then
                Exit Sub
            End If
            Dim verticalSpeedFactor As Double = 3
            Dim verticalScrollPercent As Double = 0.1  'When the mouse hover the vertical veiport margin, it will starts to scroll manually, you can adjust this value to another percentage

            If e.GetPosition(Scroller).Y < (Scroller.ActualHeight * verticalScrollPercent) Then
                Scroller.ScrollToVerticalOffset(Scroller.VerticalOffset - verticalSpeedFactor)

            End If

            If e.GetPosition(Scroller).Y > (Scroller.ActualHeight * (1 - verticalScrollPercent)) Then
                Scroller.ScrollToVerticalOffset(Scroller.VerticalOffset + verticalSpeedFactor)

            End If

        End Sub

        ''' <summary>
        ''' Attaches a utility to every process stream group that has no connection on its side: a
        ''' cooler for Hot groups and a heater for Cold groups. Groups classified as undefined are
        ''' skipped. The single coolest and hottest utility streams are chosen once and reused for
        ''' every new unit. Afterwards the button's visibility is recomputed, which normally hides
        ''' it.
        ''' </summary>
        Private Sub HandleAddUtilityClick(sender As Object, e As RoutedEventArgs)

            Dim connectedStreamGroups As List(Of ProcessStreamGroup) = GetAllConnectedStreamGroups()
            Dim allProcessStreamGroups As List(Of ProcessStreamGroup) = Network.NetworkItems.Values.OfType(Of ProcessStreamGroup).ToList
            Dim allProcessStreams As IEnumerable(Of GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Stream) = Network.NetworkItems.Values.OfType(Of GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Stream).ToList

            Dim coolestCooler As UtilityStream = FindCoolestCooler()
            Dim hottestHeater As UtilityStream = FindHottestHeater()

            ' Except compares by default equality and returns distinct items, so duplicate entries
            ' in the connected list do not matter.
            Dim unconnectedProcessStreamGroups As List(Of ProcessStreamGroup) = allProcessStreamGroups.Except(connectedStreamGroups).ToList


            For Each unconnectedProcessStreamGroup As ProcessStreamGroup In unconnectedProcessStreamGroups

                If unconnectedProcessStreamGroup.IsHotColdOrUndefined = Stream.HotColdOrUndefined.Hot Then
                    AddCooler(unconnectedProcessStreamGroup, allProcessStreams, coolestCooler)
                ElseIf unconnectedProcessStreamGroup.IsHotColdOrUndefined = Stream.HotColdOrUndefined.Cold Then

                    AddHeater(unconnectedProcessStreamGroup, allProcessStreams, hottestHeater)
                End If
            Next

            UpdateAddUtilityVisibility()

        End Sub

        ''' <summary>
        ''' Shows the add-utility action only when utilities exist, some process group is
        ''' unconnected, and every needed kind of utility exists. An unconnected Hot group needs a
        ''' Cold utility, and an unconnected Cold group needs a Hot one. For example, one
        ''' unconnected Hot group with only Hot utilities collapses it.
        ''' </summary>
        Private Sub UpdateAddUtilityVisibility()
            Dim allUtilities As List(Of UtilityStream) = Network.NetworkItems.Values.OfType(Of UtilityStream).ToList

            If Not allUtilities.Any Then
                AddUtilityVisibility = Visibility.Collapsed
            Else
                Dim allProcessStreamGroups As List(Of ProcessStreamGroup) = Network.NetworkItems.Values.OfType(Of ProcessStreamGroup).ToList
                Dim connectedProcessStreamGroups As List(Of ProcessStreamGroup) = GetAllConnectedStreamGroups()
                Dim unconnectedProcessStreamGroups As IList(Of ProcessStreamGroup) = allProcessStreamGroups.Except(connectedProcessStreamGroups).ToList

                If unconnectedProcessStreamGroups.Any Then
                    Dim candAddCooler As Boolean = unconnectedProcessStreamGroups.Any(Function(s) s.IsHotColdOrUndefined = Stream.HotColdOrUndefined.Hot)
                    Dim canAddHeater As Boolean = unconnectedProcessStreamGroups.Any(Function(s) s.IsHotColdOrUndefined = Stream.HotColdOrUndefined.Cold)

                    If candAddCooler And Not allUtilities.Any(Function(s) s.IsHotColdOrUndefined = Stream.HotColdOrUndefined.Cold) Then
                        AddUtilityVisibility = Visibility.Collapsed

                    ElseIf canAddHeater And Not allUtilities.Any(Function(s) s.IsHotColdOrUndefined = Stream.HotColdOrUndefined.Hot) Then
                        AddUtilityVisibility = Visibility.Collapsed
                    Else
                        AddUtilityVisibility = Visibility.Visible
                    End If

                Else

                    AddUtilityVisibility = Visibility.Collapsed
                End If

            End If


        End Sub


        ''' <summary>
        ''' Collects the process groups that already have a relevant connection. Groups are split by
        ''' temperatures: initial above final is hot, initial below final is cold. Hot groups are
        ''' checked against coolers and the From side of exchangers, cold groups against heaters and
        ''' the To side. A group whose initial and final temperatures are equal falls in neither
        ''' list, so it is never reported as connected.
        ''' </summary>
        Private Function GetAllConnectedStreamGroups() As List(Of ProcessStreamGroup)
            Dim unconnectedcoldStreamGroups As New List(Of ProcessStreamGroup)
            Dim processStreamGroups As List(Of ProcessStreamGroup) = Network.NetworkItems.Values.OfType(Of ProcessStreamGroup).ToList
            Dim allStreams As IList(Of GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Stream) = Network.NetworkItems.Values.OfType(Of GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Stream).ToList


            Dim hotProcessStreamGroups As IList(Of ProcessStreamGroup) = processStreamGroups.Where(Function(stream) CType(stream.InitialTemperature, AMeasure) > CType(stream.FinalTemperature, AMeasure)).ToList
            Dim coldProcessStreamGroups As IList(Of ProcessStreamGroup) = processStreamGroups.Where(Function(stream) CType(stream.InitialTemperature, AMeasure) < CType(stream.FinalTemperature, AMeasure)).ToList

            Dim utilities As IList(Of UtilityExchangerConnector) = Network.NetworkItems.Values.OfType(Of Heater).Cast(Of UtilityExchangerConnector).ToList
            Dim coolers As IList(Of UtilityExchangerConnector) = Network.NetworkItems.Values.OfType(Of Cooler).Cast(Of UtilityExchangerConnector).ToList

            Dim allExchangers As IList(Of Exchanger) = Network.NetworkItems.Values.OfType(Of Exchanger).ToList
            Dim allConnectors As IList(Of ExchangerConnector) = Network.NetworkItems.Values.OfType(Of ExchangerConnector).ToList


            unconnectedcoldStreamGroups.AddRange(FindAllConnectedStreams(True, hotProcessStreamGroups, allStreams, coolers, allExchangers, allConnectors))
            unconnectedcoldStreamGroups.AddRange(FindAllConnectedStreams(False, coldProcessStreamGroups, allStreams, utilities, allExchangers, allConnectors))

            Return unconnectedcoldStreamGroups
        End Function

        ''' <summary>
        ''' Works only from its arguments. A group counts as connected if any of its streams is the
        ''' StreamId of a connector in utilities. Otherwise it counts if some exchanger's From
        ''' connector, for hot, or To connector, for cold, sits on one of its streams. Groups with
        ''' no streams are skipped. A group may be added more than once, once per matching stream or
        ''' exchanger.
        ''' </summary>
        Private Shared Function FindAllConnectedStreams(isHot As Boolean, streamGroups As IEnumerable(Of ProcessStreamGroup), streams As IList(Of GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Stream), utilities As IList(Of UtilityExchangerConnector), exchangers As IList(Of Exchanger), connectors As IList(Of ExchangerConnector)) As List(Of ProcessStreamGroup)
            Dim connectedCoolerstreamGroups As New List(Of ProcessStreamGroup)
            For Each stream As ProcessStreamGroup In streamGroups
                Dim streamsUsingCooler As IList(Of GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Stream) = streams.Where(Function(s) s.StreamGroupId.Equals(stream.GUID)).ToList
                If Not streamsUsingCooler.Any Then
                    Continue For
                End If
                Dim isStreamConnectedToCooler As Boolean = False

                For Each streamItem As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Stream In streamsUsingCooler
                    If utilities.Any(Function(groupItem) groupItem.StreamId.Equals(streamItem.GUID)) Then
                        connectedCoolerstreamGroups.Add(stream)
                        isStreamConnectedToCooler = True
                    Else

                    End If
                Next

                ' A utility connection settles the group, so the exchanger scan is skipped.
                If isStreamConnectedToCooler Then
                    Continue For
                End If

                For Each groupItem As Exchanger In exchangers

                    Dim connector As ExchangerConnector
                    If isHot Then

                        connector = connectors.FirstOrDefault(Function(c) c.GUID.Equals(groupItem.[From]))
                    Else
                        connector = connectors.FirstOrDefault(Function(c) c.GUID.Equals(groupItem.[To]))

                    End If
                    If connector Is Nothing Then
                        Continue For
                    End If
                    ' Maps the exchanger's connector to its stream so the stream's group can be
                    ' compared with the current one.
                    Dim stream_Group As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Stream = streams.FirstOrDefault(Function(cs) cs.GUID.Equals(connector.StreamId))

                    If stream_Group Is Nothing Then
                        Continue For
                    End If

                    If stream_Group.StreamGroupId.Equals(stream.GUID) Then
                        connectedCoolerstreamGroups.Add(stream)

                    End If

                Next

            Next


            Return connectedCoolerstreamGroups

        End Function

        ''' <summary>
        ''' Scans every UtilityStream, hot or cold, for the lowest initial temperature in Celsius.
        ''' The strict comparison keeps the first of equal values. With no utility streams it
        ''' returns Nothing. For example, utilities at 15 and 30 degrees give the 15 degree one.
        ''' </summary>
        Private Function FindCoolestCooler() As UtilityStream
            Dim temperatureLevel As Decimal = Decimal.MaxValue
            Dim cooler As UtilityStream = Nothing
            For Each item As UtilityStream In Network.NetworkItems.Values.OfType(Of UtilityStream)
                If item.InitialTemperature.Value(Temperature.Unit.Celsius) < temperatureLevel Then
                    temperatureLevel = item.InitialTemperature.Value(Temperature.Unit.Celsius)
                    cooler = item

                End If
            Next
            Return cooler
        End Function

        ''' <summary>
        ''' Mirror of FindCoolestCooler: the highest initial temperature in Celsius wins, ties keep
        ''' the first, and it returns Nothing when there are no utility streams.
        ''' </summary>
        Private Function FindHottestHeater() As UtilityStream
            Dim temperatureLevel As Decimal = Decimal.MinValue
            Dim heater As UtilityStream = Nothing
            For Each item As UtilityStream In Network.NetworkItems.Values.OfType(Of UtilityStream)
                If item.InitialTemperature.Value(Temperature.Unit.Celsius) > temperatureLevel Then
                    temperatureLevel = item.InitialTemperature.Value(Temperature.Unit.Celsius)
                    heater = item

                End If
            Next
            Return heater
        End Function

        ''' <summary>
        ''' Create and Add a Heater for each stream of the ProcessStreamGroup and associated Utility Stream
        ''' </summary>
        Private Sub AddHeater(streamGroup As ProcessStreamGroup, streams As IEnumerable(Of GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Stream), hottestUtilityStream As UtilityStream)
            ' Every stream of the group gets its own heater, unlike AddCooler, which serves only
            ' the first stream.
            Dim processStreamItems As IEnumerable(Of GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Stream) = streams.Where(Function(s) s.StreamGroupId.Equals(streamGroup.GUID))
            For Each processStreamItem As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Stream In processStreamItems
                Dim heater As New Heater
                heater.StreamId = processStreamItem.GUID
                heater.StreamGroupId = processStreamItem.StreamGroupId
                If hottestUtilityStream IsNot Nothing Then
                    heater.UtilityStreamId = hottestUtilityStream.GUID

                End If
                ' The group's duty is copied only when it is a valid number. Otherwise the
                ' heater's duty is left for the unknowns calculation below.
                If UnitUtil.IsValidNumber(streamGroup.Duty) Then
                    heater.Duty = streamGroup.Duty.Clone
                End If
                Network.AddOrUpdateNetworkItem(heater)


                'UpdateTemperatureForProcessStream
                Dim ProcessStreamGrp As IEnumerable(Of GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Stream) = Network.NetworkItems.Values.OfType(Of GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Stream).Where(Function(s) s.StreamGroupId.Equals(streamGroup.GUID) And Not s.GUID.Equals(processStreamItem.GUID) And s.IsHotColdOrUndefined = Stream.HotColdOrUndefined.Cold)

                For Each stream As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Stream In ProcessStreamGrp


                    ' Keeps the lowest initial temperature. For example, a current initial of 50
                    ' and another stream's initial of 30 become a clone of 30. An invalid current
                    ' value is simply replaced.
                    If UnitUtil.IsValidNumber(stream.InitialTemperature) Then
                        If Not UnitUtil.IsValidNumber(processStreamItem.InitialTemperature) Then
                            processStreamItem.InitialTemperature = CType(stream.InitialTemperature.Clone, Temperature)

                        ElseIf processStreamItem.InitialTemperature > stream.InitialTemperature Then
                            processStreamItem.InitialTemperature = CType(stream.InitialTemperature.Clone, Temperature)
                        End If
                    End If

                    ' Keeps the highest final temperature, for example 80 against 95 becomes 95.
                    ' Values are cloned so the streams do not share temperature objects.
                    If UnitUtil.IsValidNumber(stream.FinalTemperature) Then
                        If Not UnitUtil.IsValidNumber(processStreamItem.FinalTemperature) Then
                            processStreamItem.FinalTemperature = CType(stream.FinalTemperature.Clone, Temperature)

                        ElseIf processStreamItem.FinalTemperature < stream.FinalTemperature Then
                            processStreamItem.FinalTemperature = CType(stream.FinalTemperature.Clone, Temperature)
                        End If
                    End If

                    'Update the Process Stream total Duty
                    If UnitUtil.IsValidNumber(stream.Duty) Then
                        ' When the other stream's duty is valid, the current stream takes a clone
                        ' of the group's duty, not that stream's own duty.
                        processStreamItem.Duty = CType(streamGroup.Duty.Clone, HeatLoad)
                    End If

                Next

                ' The calculator is found by the heater's GUID after the heater was added.
                ' Clearing and then setting only Duty makes duty the one flagged unknown before
                ' CalculateUnknowns runs.
                Dim unknownCalculator As UnknownsCalculator = Network.FindUnknownsCalculatorByIUnitId(heater.GUID)
                unknownCalculator.Unknowns.Clear()
                unknownCalculator.Unknowns.SetOn(UtilityExchangerEditorUnknowns.UnknownFlags.Duty)
                unknownCalculator.CalculateUnknowns()

            Next
        End Sub


        ''' <summary>
        ''' Create and Add Cooler for the ProcessStreamGroup and associated Utility Stream
        ''' </summary>
        Private Sub AddCooler(streamGroup As ProcessStreamGroup, streams As IEnumerable(Of GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Stream), coolestUtilitySteam As UtilityStream)

            ' Only the first stream of the group, if any, gets a cooler. A group with no streams
            ' gets nothing.
            Dim processStreamItem As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Stream = streams.FirstOrDefault(Function(s) s.StreamGroupId.Equals(streamGroup.GUID))
            If Not processStreamItem Is Nothing Then

                Dim cooler As New Cooler
                cooler.StreamId = processStreamItem.GUID
                cooler.StreamGroupId = processStreamItem.StreamGroupId

                If coolestUtilitySteam IsNot Nothing Then
                    cooler.UtilityStreamId = coolestUtilitySteam.GUID
                End If

                If UnitUtil.IsValidNumber(streamGroup.Duty) Then
                    cooler.Duty = streamGroup.Duty.Clone
                End If
                Network.AddOrUpdateNetworkItem(cooler)

                'UpdateTemperatureForProcessStream
                Dim ProcessStreamGrp As IEnumerable(Of GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Stream) = Network.NetworkItems.Values.OfType(Of GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Stream).Where(Function(s) s.StreamGroupId.Equals(streamGroup.GUID) And Not s.GUID.Equals(processStreamItem.GUID) And s.IsHotColdOrUndefined = Stream.HotColdOrUndefined.Hot)

                For Each stream As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.Stream In ProcessStreamGrp


                    ' Mirror of the heater rule: the highest initial temperature among the group's
                    ' other Hot streams is kept, for example 120 against 140 becomes 140.
                    If UnitUtil.IsValidNumber(stream.InitialTemperature) Then
                        If Not UnitUtil.IsValidNumber(processStreamItem.InitialTemperature) Then
                            processStreamItem.InitialTemperature = CType(stream.InitialTemperature.Clone, Temperature)

                        ElseIf processStreamItem.InitialTemperature < stream.InitialTemperature Then
                            processStreamItem.InitialTemperature = CType(stream.InitialTemperature.Clone, Temperature)
                        End If
                    End If

                    ' Keeps the lowest final temperature, for example 40 against 30 becomes 30. An
                    ' invalid current value is replaced outright.
                    If UnitUtil.IsValidNumber(stream.FinalTemperature) Then
                        If Not UnitUtil.IsValidNumber(processStreamItem.FinalTemperature) Then
                            processStreamItem.FinalTemperature = CType(stream.FinalTemperature.Clone, Temperature)

                        ElseIf processStreamItem.FinalTemperature > stream.FinalTemperature Then
                            processStreamItem.FinalTemperature = CType(stream.FinalTemperature.Clone, Temperature)
                        End If
                    End If

                    'Update the Process Stream total Duty
                    If UnitUtil.IsValidNumber(stream.Duty) Then
                        processStreamItem.Duty = CType(streamGroup.Duty.Clone, HeatLoad)
                    End If

                Next

                ' Same unknowns setup as for heaters: only Duty is flagged before the cooler is
                ' calculated.
                Dim unknownCalculator As UnknownsCalculator = Network.FindUnknownsCalculatorByIUnitId(cooler.GUID)
                unknownCalculator.Unknowns.Clear()
                unknownCalculator.Unknowns.SetOn(UtilityExchangerEditorUnknowns.UnknownFlags.Duty)
                unknownCalculator.CalculateUnknowns()

            End If

        End Sub


        ''' <summary>
        ''' Mirrors Network.NetworkItems.Count and is set from HandleNetworkPropertyChanged. The
        ''' setter writes only when the count differs, so an unchanged count raises no dependency
        ''' property change.
        ''' </summary>
        Private Property NetworkItemsCount As Integer
            Get
                Return GetValue(NetworkItemsCountProperty)
            End Get
            Set(ByVal value As Integer)
                If Not value = NetworkItemsCount Then

                    SetValue(NetworkItemsCountProperty, value)
                End If
            End Set
        End Property
        Private Shared ReadOnly NetworkItemsCountProperty As DependencyProperty = DependencyProperty.Register("NetworkItemsCount", GetType(Integer), GetType(NetworkGrid))

        ''' <summary>
        ''' Constructor of a network grid initialized to represent the specified network.
        ''' </summary>
        ''' <param name="designNetwork">The network to which the grid will be initialized.</param>
        ''' <param name="pinchUnitManager">The unit manager used by the grid.</param>
        Public Sub New(ByVal designNetwork As GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ADesignNetwork, ByVal pinchUnitManager As PinchIIUnitManager)
            ' GoXam's command objects are reached through the type, so relabelling them here
            ' changes their text wherever those commands are used in the process.
            Northwoods.GoXam.Commands.IncreaseZoom.Text = ResourcesUtil.GetString(STR_INCREASE_ZOOM, LanguageSelection.Current)
            Northwoods.GoXam.Commands.DecreaseZoom.Text = ResourcesUtil.GetString(STR_DECREASE_ZOOM, LanguageSelection.Current)
            Northwoods.GoXam.Commands.Print.Text = ResourcesUtil.GetString(STR_PRINT, LanguageSelection.Current)


            InitializeComponent()
            ' Keeps the diagram reference the Unloaded handler needs to dispose the layout.
            _Diagram = objDiagram
            ' Must come before AddEventHandlers, which subscribes to the unit manager's
            ' PropertyChanged.
            UnitManager = pinchUnitManager
            objDiagram.Model = Nothing

            ' A network without a grid diagram model gets one built now, so the diagram always
            ' receives a model.
            If (designNetwork.GridDiagramModel Is Nothing) Then

                designNetwork.RebuiltGridDiagramModel()

            End If

            ' The model is attached before the templates and tools are set up and before
            ' AddEventHandlers subscribes to its Changed event.
            objDiagram.Model = designNetwork.GridDiagramModel

            InitializeDataTemplateDictionary()

            ' Replaces GoXam's default tools with custom linking, relinking, click-creating and
            ' adding tools.
            objDiagram.LinkingTool = New CustomLinkingTool()
            objDiagram.RelinkingTool = New CustomRelinkingTool()
            objDiagram.ClickCreatingTool = New CustomClickCreatingTool()
            objDiagram.AddingTool = New GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam.AddingTool(objDiagram)
            ' The toolbar shares the diagram's adding tool, so the Escape key and the added-link
            ' branch both reset the same instance.
            objToolBar.AddingTool = objDiagram.AddingTool

            AddEventHandlers()
            ' The Network property is still at its default of Nothing here, so UpdateNetwork takes
            ' the full path: it hooks network events, synchronises, lays out and remeasures.
            UpdateNetwork(designNetwork)


            ' Starting state for the label check boxes: names, temperatures, loads and split
            ' ratios checked, and areas unchecked.
            cbExchangerName.IsChecked = True
            cbTemperature.IsChecked = True
            cbLoad.IsChecked = True
            cbSplitRatio.IsChecked = True
            cbArea.IsChecked = False


        End Sub

    End Class
End Namespace
