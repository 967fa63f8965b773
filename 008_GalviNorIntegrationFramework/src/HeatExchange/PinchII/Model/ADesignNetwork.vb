' Holds the design-specific state of an abstract heat-exchange network built on ANetwork: match
' constraints between cold and hot stream groups or utility streams, cooler/heater installation
' constraints per process stream group, a DTmin matrix, temperature binders, unknown calculators,
' and five network tools for economics, balancing and validation. Both constructors create or
' deep-copy that state, register the tools in NetworkTools, and call AddEventHandlers last, so
' handlers attach to the final instances. Balanced combines the validation tools' verdicts,
' checking the economic one only in Economic mode. The two conversion methods swap a stream group
' between process and effluent by building a new group with a fresh GUID, re-pointing its members
' to it, then re-initialising binders and forcing a targeting recalculation.
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports GalviNor.Util.Collections
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Util
Imports GalviNor.Units
Imports GAMS

Namespace HeatExchange.PinchII.Model

    Partial Public MustInherit Class ADesignNetwork
        Inherits ANetwork

#Region " Enums "

        ''' <summary>
        ''' Property-name strings passed to NotifyPropertyChanged; each must match the name of the
        ''' property it reports, or listeners filtering by name will miss the change.
        ''' </summary>
        Private Const PROPERTY_COOLERHEATER_INSTALLATION_CONSTRAINTS As String = "CoolerHeaterInstallationConstraints"

        Private Const PROPERTY_DTMINMATRIX As String = "DTMinMatrix"

        Private Const PROPERTY_MATCHCONSTRAINTS As String = "MatchConstraints"

        Private Const PROPERTY_OPTIMIZATIONMODE As String = "OptimizationMode"

        ''' <summary>
        ''' The value, not the constant's name, is what matters: it must stay "GridDiagramModel"
        ''' because the GridDiagramModel setter raises it.
        ''' </summary>
        Private Const PROPERTY_MODEL As String = "GridDiagramModel"

        Private Const PROPERTY_STREAMSTEMPERATURELINK As String = "StreamsTemperatureLinks"

        Private Const PROPERTY_UNKNOWNSCALCULATORS As String = "UnknownsCalculators"

        Private Const PROPERTY_ECONOMICSTOOL As String = "EconomicsTool"

        Private Const PROPERTY_ECONOMICSTOOL_PREFIX As String = "EconomicsTool."

        Private Const PROPERTY_DICTIONARY As String = "Dictionary"

        Private Const PROPERTY_NETWORK_BALANCING_TOOL As String = "NetworkBalancingTool"

        Private Const PROPERTY_NAME As String = "Name"

        Private Const PROPERTY_NETWORK_BALANCING_TOOL_PREFIX As String = "NetworkBalancingTool."

        Private Const PROPERTY_NETWORK_ITEMS As String = "NetworkItems"

        Private Const PROPERTY_TEMPERATURES_BINDERS As String = "TemperaturesBinders"

        ''' <summary>
        ''' Node and link category names and data key names, kept as plain strings.
        ''' </summary>
        Private Const STR_STREAMLINK As String = "StreamLink"

        Private Const STR_EXCHANGERLINK As String = "ExchangerLink"

        Private Const STR_STREAMNODE As String = "StreamNode"

        Private Const STR_STREAMGROUPNODE As String = "StreamGroupNode"

        Private Const STR_EXCHANGERNODE As String = "ExchangerNode"

        Private Const STR_HEATERNODE As String = "HeaterNode"

        Private Const STR_COOLERNODE As String = "CoolerNode"

        Private Const STR_ENVIRONMENTNODE As String = "EnvironmentNode"

        Private Const STR_ENERGYLOSSNODE As String = "EnergyLossNode"

        Private Const STR_ENERGYGAINNODE As String = "EnergyGainNode"

        Private Const STR_CATEGORY As String = "Category"

        Private Const STR_KEY As String = "Key"

        Private Const STR_SUBGRAPHKEY As String = "SubGraphKey"

        Private Const STR_ISSUBGRAPH As String = "IsSubGraph"

        Private Const STR_ISLINKLABEL As String = "IsLinkLabel"

        Private Const STR_TO As String = "To"

        Private Const STR_FROM As String = "From"

        Private Const STR_LABELNODE As String = "LabelNode"

        ''' <summary>
        ''' Integer identifiers despite the STR_ prefix; they are kept as the numbers shown.
        ''' </summary>
        Private Const STR_ENERGY_LOSS As Integer = 14031

        Private Const STR_ENERGY_GAIN As Integer = 14029

        Private Const STR_ENVIRONMENT As Integer = 14033

        Private Const STR_HX As Integer = 14087

        Private Const STR_EFFLUENT As Integer = 14027

        Private Const STR_STREAM_NAME As Integer = 14126

        Private Const STR_HEATER_NAME As Integer = 14076

        Private Const STR_COOLER_NAME As Integer = 14018

        Private Const STR_UTILITY_STREAM As Integer = 14140

#End Region 'Enums

#Region " Fields "


        Private _AddTransaction As String = ""
        ''' <summary>
        ''' Set True on entry to the copy constructor and back to False at its end, so it is True
        ''' only while a copy is being built.
        ''' </summary>
        Private _IsCloning As Boolean = False
        Private _IsDeserializing As Boolean = False
        Private _IsRemovingBranches As Boolean = False
        Private _IsSynchronizingGridDiagramModel As Boolean = False
        Private _IsUpdatingBranches As Boolean = False
        Private _NetworkItemsCollectionChangedId As Guid = Guid.Empty
        Private _RemoveTransaction As String = ""
        Private _UpdatingNetworkTools As Boolean = False
        Private _ActiveItemsUpdating As New List(Of String)

#End Region 'Fields

#Region " Properties "

        ''' <summary>
        ''' Maps a process stream group GUID to a GUID; AddCoolerHeaterInstallationConstraints seeds
        ''' each new group with Guid.Empty. The property is read-only, so the dictionary itself is
        ''' only replaced inside this class (constructor and copy helper).
        ''' </summary>
        Private _CoolerHeaterInsallationConstraints As SerializableDictionnaryList(Of Guid, Guid)
        Public ReadOnly Property CoolerHeaterInstallationConstraints As SerializableDictionnaryList(Of Guid, Guid)
            Get
                Return _CoolerHeaterInsallationConstraints
            End Get
        End Property

        ''' <summary>
        ''' Two-level map from one GUID to another GUID to a DeltaTemperature; CopyDTMinMatrix
        ''' rebuilds both levels when a network is copied.
        ''' </summary>
        Private _DTMinMatrix As SerializableDictionnaryList(Of Guid, SerializableDictionnaryList(Of Guid, DeltaTemperature))
        Public ReadOnly Property DTMinMatrix As SerializableDictionnaryList(Of Guid, SerializableDictionnaryList(Of Guid, DeltaTemperature))
            Get
                Return _DTMinMatrix
            End Get
        End Property

        Private _EconomicsTool As EconomicsTool
        ''' <summary>
        ''' Serialized, unlike the tools marked XmlIgnore. Assigning a new tool here raises the
        ''' notification only: it does not update NetworkTools or move the PropertyChanged handler
        ''' that AddEventHandlers attached to the previous instance.
        ''' </summary>
        Public Property EconomicsTool As EconomicsTool
            Get
                Return _EconomicsTool
            End Get
            Set(value As EconomicsTool)
                _EconomicsTool = value
                NotifyPropertyChanged(PROPERTY_ECONOMICSTOOL)
            End Set
        End Property

        Private _EconomicValidationTool As EconomicValidationTool
        ''' <summary>
        ''' XmlIgnore keeps this tool out of XML serialization; it is rebuilt by the constructors
        ''' instead. It is checked by Balanced only in Economic mode.
        ''' </summary>
        <XmlIgnore>
        Public Property EconomicValidationTool As EconomicValidationTool
            Get
                Return _EconomicValidationTool
            End Get
            Set(value As EconomicValidationTool)
                _EconomicValidationTool = value
                NotifyPropertyChanged("EconomicValidationTool")
            End Set
        End Property

        Private _NetworkBalancingTool As NetworkBalancingTool
        <XmlIgnore>
        Public Property NetworkBalancingTool As NetworkBalancingTool
            Get
                Return _NetworkBalancingTool
            End Get
            Set(value As NetworkBalancingTool)
                _NetworkBalancingTool = value
                NotifyPropertyChanged(PROPERTY_NETWORK_BALANCING_TOOL)
            End Set
        End Property

        Private _GridDiagramModel As GoXam.CustomModel
        ''' <summary>
        ''' Starts as Nothing in the default constructor; the copy constructor shares the same
        ''' instance rather than cloning it.
        ''' </summary>
        <XmlIgnore>
        Public Property GridDiagramModel As GoXam.CustomModel
            Get
                Return _GridDiagramModel
            End Get
            Set(value As GoXam.CustomModel)
                _GridDiagramModel = value
                NotifyPropertyChanged(PROPERTY_MODEL)
            End Set
        End Property

        Private _GridValidationTool As GridValidationTool
        <XmlIgnore>
        Public Property GridValidationTool As GridValidationTool
            Get
                Return _GridValidationTool
            End Get
            Set(value As GridValidationTool)
                _GridValidationTool = value
                NotifyPropertyChanged("GridValidationTool")
            End Set
        End Property

        ''' <summary>
        ''' Outer key is a cold stream's GUID, inner key a hot stream's GUID, as built by
        ''' AddOrUpdateToMatchConstraints. The Boolean is False only when both streams are
        ''' UtilityStream, and True otherwise.
        ''' </summary>
        Private _MatchConstraints As SerializableDictionnaryList(Of Guid, SerializableDictionnaryList(Of Guid, Boolean))
        Public ReadOnly Property MatchConstraints As SerializableDictionnaryList(Of Guid, SerializableDictionnaryList(Of Guid, Boolean))
            Get
                Return _MatchConstraints
            End Get
        End Property

        Private _OptimizationMode As OptimizationMode.enumOptimizationMode
        ''' <summary>
        ''' Defaults to Thermodynamic; switching to Economic makes Balanced also require
        ''' EconomicValidationTool.Balanced().
        ''' </summary>
        Public Property OptimizationMode As OptimizationMode.enumOptimizationMode
            Get
                Return _OptimizationMode
            End Get
            Set(value As OptimizationMode.enumOptimizationMode)
                _OptimizationMode = value
                NotifyPropertyChanged(PROPERTY_OPTIMIZATIONMODE)
            End Set
        End Property

        Private _StreamsTemperatureLinks As CustomObservableCollection(Of StreamsTemperatureLink)
        Public ReadOnly Property StreamsTemperatureLinks As CustomObservableCollection(Of StreamsTemperatureLink)
            Get
                Return _StreamsTemperatureLinks
            End Get
        End Property

        Private _StreamsValidationTool As StreamsValidationTool
        <XmlIgnore>
        Public Property StreamsValidationTool As StreamsValidationTool
            Get
                Return _StreamsValidationTool
            End Get
            Set(value As StreamsValidationTool)
                _StreamsValidationTool = value
                NotifyPropertyChanged("StreamsValidationTool")
            End Set
        End Property

        Private _TemperaturesBinders As CustomObservableCollection(Of TemperaturesBinder)
        Public ReadOnly Property TemperaturesBinders As CustomObservableCollection(Of TemperaturesBinder)
            Get
                Return _TemperaturesBinders
            End Get
        End Property

        Private _UnknownsCalculators As CustomObservableCollection(Of NetworkUnknownCalculator)
        Public ReadOnly Property UnknownsCalculators() As CustomObservableCollection(Of NetworkUnknownCalculator)
            Get
                Return _UnknownsCalculators
            End Get
        End Property

#End Region 'Properties

#Region " Constructors Destructor "

        ''' <summary>
        ''' Builds empty constraint maps and collections and creates each tool with Me as its
        ''' network, then registers the tools. AddEventHandlers runs last because it skips fields
        ''' that are still Nothing.
        ''' </summary>
        Protected Sub New()
            MyBase.New()
            _CoolerHeaterInsallationConstraints = New SerializableDictionnaryList(Of Guid, Guid)
            _DTMinMatrix = New SerializableDictionnaryList(Of Guid, SerializableDictionnaryList(Of Guid, DeltaTemperature))
            _EconomicsTool = New EconomicsTool(Me)
            _EconomicValidationTool = New EconomicValidationTool(Me)
            _NetworkBalancingTool = New NetworkBalancingTool(Me)
            _GridDiagramModel = Nothing
            _GridValidationTool = New GridValidationTool(Me)
            _MatchConstraints = New SerializableDictionnaryList(Of Guid, SerializableDictionnaryList(Of Guid, Boolean))
            _OptimizationMode = Integration.Framework.HeatExchange.PinchII.Model.OptimizationMode.enumOptimizationMode.Thermodynamic
            _StreamsTemperatureLinks = New CustomObservableCollection(Of StreamsTemperatureLink)
            _StreamsValidationTool = New StreamsValidationTool(Me)
            _TemperaturesBinders = New CustomObservableCollection(Of TemperaturesBinder)
            _UnknownsCalculators = New CustomObservableCollection(Of NetworkUnknownCalculator)
            ' NetworkTools receives the five tools in this fixed order; the copy constructor
            ' repeats the same order.
            NetworkTools.AddRange(New NetworkTool() {_EconomicsTool, _
                                                     _NetworkBalancingTool, _
                                                     _StreamsValidationTool, _
                                                     _GridValidationTool, _
                                                     _EconomicValidationTool})
            AddEventHandlers()
        End Sub

        ''' <summary>
        ''' Deep-copies the design state of Copy: collections and tools are cloned, the diagram
        ''' model is shared, and the constraint maps are rebuilt entry by entry. Everything that
        ''' holds a network reference is then pointed back at Me.
        ''' </summary>
        Protected Sub New(ByVal Copy As ADesignNetwork)
            MyBase.New(Copy)
            _IsCloning = True
            ' The cloned calculators are re-bound to this network in the loop below.
            _UnknownsCalculators = Copy.UnknownsCalculators.Clone

            _OptimizationMode = Copy.OptimizationMode
            ' Plain assignment, so the copy and the source refer to the same diagram model.
            _GridDiagramModel = Copy.GridDiagramModel

            ' The cloned tools are re-pointed to Me further down, after they are registered in
            ' NetworkTools.
            _GridValidationTool = Copy.GridValidationTool.Clone
            _EconomicsTool = Copy.EconomicsTool.Clone
            _EconomicValidationTool = Copy.EconomicValidationTool.Clone
            _NetworkBalancingTool = Copy.NetworkBalancingTool.Clone
            _StreamsTemperatureLinks = Copy.StreamsTemperatureLinks.Clone
            _StreamsValidationTool = Copy.StreamsValidationTool.Clone
            _TemperaturesBinders = Copy.TemperaturesBinders.Clone

            ' These helpers allocate fresh dictionaries, so adding or removing constraint entries
            ' on the copy leaves Copy's maps unchanged.
            CopyMatchConstraints(Copy)
            CopyCoolerHeaterInsallationConstraints(Copy)
            CopyDTMinMatrix(Copy)

            ' Walks backwards because RemoveAt shifts later items down. With 5 calculators,
            ' removing index 3 leaves indices 0 to 2 in place for the rest of the loop. A
            ' UnitUnknownCalculator whose Unit is Nothing is dropped; every other calculator is
            ' kept and re-bound to Me.
            For i As Integer = Me._UnknownsCalculators.Count - 1 To 0 Step -1
                _UnknownsCalculators(i).Network = Me
                If TypeOf _UnknownsCalculators(i) Is UnitUnknownCalculator Then
                    If CType(_UnknownsCalculators(i), UnitUnknownCalculator).Unit Is Nothing Then
                        _UnknownsCalculators.RemoveAt(i)
                        Continue For
                    End If
                End If
            Next

            ' Cloned binders are re-bound to this network.
            For Each bind In _TemperaturesBinders
                bind.Network = Me
            Next

            NetworkTools.AddRange(New NetworkTool() {_EconomicsTool, _
                                                     _NetworkBalancingTool, _
                                                     _StreamsValidationTool, _
                                                     _GridValidationTool, _
                                                     _EconomicValidationTool})

            ' Sets each cloned tool's Network to this copy.
            _EconomicsTool.Network = Me
            _EconomicValidationTool.Network = Me
            _GridValidationTool.Network = Me
            _NetworkBalancingTool.Network = Me
            _StreamsValidationTool.Network = Me

            ' Runs only after all fields are assigned, so every non-Nothing collection and tool
            ' gets its handler.
            AddEventHandlers()
            _IsCloning = False
        End Sub

        ''' <summary>
        ''' Two-level copy: each inner dictionary is new, and the Boolean flags are copied by value.
        ''' </summary>
        Private Sub CopyMatchConstraints(ByVal copy As ADesignNetwork)
            _MatchConstraints = New SerializableDictionnaryList(Of Guid, SerializableDictionnaryList(Of Guid, Boolean))
            For Each key In copy.MatchConstraints.Keys
                Dim dic = New SerializableDictionnaryList(Of Guid, Boolean)
                For Each id In copy.MatchConstraints(key).Keys
                    dic.Add(id, copy.MatchConstraints(key)(id))
                Next
                _MatchConstraints.Add(key, dic)
            Next
        End Sub

        ''' <summary>
        ''' Copies each stream group GUID with its paired GUID into a new dictionary.
        ''' </summary>
        Private Sub CopyCoolerHeaterInsallationConstraints(ByVal copy As ADesignNetwork)
            _CoolerHeaterInsallationConstraints = New SerializableDictionnaryList(Of Guid, Guid)
            For Each key In copy.CoolerHeaterInstallationConstraints.Keys
                _CoolerHeaterInsallationConstraints.Add(key, copy.CoolerHeaterInstallationConstraints(key))
            Next
        End Sub

        ''' <summary>
        ''' Same two-level rebuild as CopyMatchConstraints; the inner DeltaTemperature values are
        ''' copied by assignment.
        ''' </summary>
        Private Sub CopyDTMinMatrix(ByVal copy As ADesignNetwork)
            _DTMinMatrix = New SerializableDictionnaryList(Of Guid, SerializableDictionnaryList(Of Guid, DeltaTemperature))
            For Each key In copy.DTMinMatrix.Keys
                Dim dic = New SerializableDictionnaryList(Of Guid, DeltaTemperature)
                For Each id In copy.DTMinMatrix(key).Keys
                    dic.Add(id, copy.DTMinMatrix(key)(id))
                Next
                _DTMinMatrix.Add(key, dic)

            Next
        End Sub

#End Region 'Constructors Destructor

#Region " Methods "

        ''' <summary>
        ''' Calls the base handlers first, then subscribes to this class's own collections and
        ''' tools, skipping any that is Nothing. Both validation tools share one handler, and
        ''' EconomicValidationTool gets none here. Each call adds another subscription, so both
        ''' constructors call it exactly once, at their end.
        ''' </summary>
        Protected Overrides Sub AddEventHandlers()
            MyBase.AddEventHandlers()
            AddHandler PropertyChanged, AddressOf HandlePropertyChanged
            If Not NetworkItems Is Nothing Then
                AddHandler NetworkItems.CollectionChanged, AddressOf HandleNetworksItemCollectionChanged
            End If

            If Not _CoolerHeaterInsallationConstraints Is Nothing Then
                AddHandler _CoolerHeaterInsallationConstraints.CollectionChanged, AddressOf HandleCoolerHeaterInstallationConstraintsCollectionChanged
            End If

            If Not _EconomicsTool Is Nothing Then
                AddHandler _EconomicsTool.PropertyChanged, AddressOf HandleEconomicsToolPropertyChanged
            End If

            If Not _NetworkBalancingTool Is Nothing Then
                AddHandler _NetworkBalancingTool.PropertyChanged, AddressOf HandleNetworkBalancingToolPropertyChanged
            End If

            If Not _TemperaturesBinders Is Nothing Then
                AddHandler _TemperaturesBinders.CollectionChanged, AddressOf HandleTemperaturesBindersCollectionChanged
            End If

            If Not _UnknownsCalculators Is Nothing Then
                AddHandler _UnknownsCalculators.CollectionChanged, AddressOf HandleUnknownCalculatorsCollectionChanged
            End If

            If Not _StreamsValidationTool Is Nothing Then
                AddHandler _StreamsValidationTool.PropertyChanged, AddressOf HandleValidationToolPropertyChanged
            End If

            If Not _GridValidationTool Is Nothing Then
                AddHandler _GridValidationTool.PropertyChanged, AddressOf HandleValidationToolPropertyChanged
            End If

        End Sub

        ''' <summary>
        ''' Ignores Nothing and groups that already have an entry, so an existing value is never
        ''' overwritten with Guid.Empty.
        ''' </summary>
        Private Sub AddCoolerHeaterInstallationConstraints(ByVal stream As ProcessStreamGroup)
            If stream Is Nothing Then Exit Sub
            If Me._CoolerHeaterInsallationConstraints.ContainsKey(stream.GUID) Then Exit Sub
            Me._CoolerHeaterInsallationConstraints.Add(stream.GUID, Guid.Empty)
        End Sub

        ''' <summary>
        ''' Keeps MatchConstraints in step with a stream's hot/cold state. Only StreamGroup or
        ''' UtilityStream is handled. Undefined streams are removed. A hot stream is added as a
        ''' column to every existing cold row. A cold stream gets its own row, filled with every hot
        ''' StreamGroup or UtilityStream in NetworkItems. Existing entries are never overwritten, so
        ''' a flag already set is preserved.
        ''' </summary>
        Private Sub AddOrUpdateToMatchConstraints(ByVal stream As PinchStream)
            If stream Is Nothing Then Exit Sub
            If Not TypeOf (stream) Is StreamGroup And Not TypeOf (stream) Is UtilityStream Then Exit Sub
            Dim areDifferentStreamGroups As Boolean = True
            Select Case stream.IsHotColdOrUndefined
                Case HotColdOrUndefined.Undefined
                    RemoveFromMatchConstraints(stream)
                Case HotColdOrUndefined.Hot
                    ' A stream that turned hot is first removed from the cold side, so it cannot
                    ' appear as both a row key and a column.
                    If IsColdtMatchConstrainStream(stream) Then RemoveFromMatchConstraints(stream)
                    Dim other As PinchStream = Nothing
                    For Each dic In Me.MatchConstraints
                        Me.NetworkItems.TryGetValue(dic.Key, other)
                        ' The flag compares the row's stream with this stream: a utility row with
                        ' a utility hot stream gives False; any other pair gives True.
                        If TypeOf (other) Is UtilityStream And TypeOf (stream) Is UtilityStream Then
                            areDifferentStreamGroups = False
                        Else
                            areDifferentStreamGroups = True
                        End If
                        If Not dic.Value.ContainsKey(stream.GUID) Then
                            dic.Value.Add(stream.GUID, areDifferentStreamGroups)
                        End If
                    Next
                Case HotColdOrUndefined.Cold
                    ' A stream that turned cold is first removed from the hot side before its own
                    ' row is created.
                    If IsHotMatchConstrainStream(stream) Then RemoveFromMatchConstraints(stream)
                    If Not Me._MatchConstraints.ContainsKey(stream.GUID) Then Me._MatchConstraints.Add(stream.GUID, New SerializableDictionnaryList(Of Guid, Boolean))

                    For Each match As INetworkItem In Me.NetworkItems.Values
                        If TypeOf match Is StreamGroup Or TypeOf match Is UtilityStream Then
                            ' Example: a cold utility against a hot utility gives False, while a
                            ' cold utility against a hot StreamGroup gives True.
                            If TypeOf stream Is UtilityStream And TypeOf match Is UtilityStream Then
                                areDifferentStreamGroups = False
                            Else
                                areDifferentStreamGroups = True
                            End If
                            If CType(match, PinchStream).IsHotColdOrUndefined = HotColdOrUndefined.Hot Then
                                If Not Me._MatchConstraints(stream.GUID).ContainsKey(match.GUID) Then
                                    Me._MatchConstraints(stream.GUID).Add(match.GUID, areDifferentStreamGroups)
                                End If
                            End If
                        End If
                    Next
            End Select
        End Sub

        ''' <summary>
        ''' Returns True only when at least one stream leaves firstPointId and every stream leaving
        ''' it ends at secondPointId. Parallel streams A→B and A→B give True; A→B together with A→C
        ''' gives False; no outgoing stream gives False.
        ''' </summary>
        Private Function AreSuccesssivePoints(ByVal firstPointId As Guid, ByVal secondPointId As Guid) As Boolean
            Dim nextStreams As List(Of Stream) = FindStreamsByFromConnector(firstPointId)
            If nextStreams.Count < 1 Then Return False
            For Each stream In nextStreams
                If Not stream.From = firstPointId OrElse Not stream.To = secondPointId Then
                    Return False
                End If
            Next
            Return True
        End Function


        ''' <summary>
        ''' Follows a single route from fromId: the earliest-created outgoing stream first, then
        ''' always the first next stream. Along the way it counts splitting points at each stream's
        ''' From and merging points at each stream's To. The route fails if it dead-ends, or if
        ''' merges ever exceed splits before toId is reached.
        ''' </summary>
        Private Function AreOnSamePath(ByVal fromId As Guid, ByVal toId As Guid) As Boolean
            Dim splittingCount As Integer = 0
            Dim mergingCount As Integer = 0
            Dim nexts As List(Of Stream) = FindStreamsByFromConnector(fromId)
            If nexts.Count = 0 Then Return False
            Dim current As Stream = nexts(0)
            ' Picks the outgoing stream with the smallest CreationTime, so the route starts from
            ' the oldest branch.
            For Each stream In nexts
                If stream.CreationTime < current.CreationTime Then current = stream
            Next

            If IsSplittingPoint(current.From) Then splittingCount += 1
            If IsMergingPoint(current.To) Then mergingCount += 1
            While current.To <> toId
                ' Checked before each step: a merge count above the split count means the route
                ' has already left the branch it started in.
                If mergingCount > splittingCount Then Return False
                nexts = FindNextStreams(current)
                If nexts.Count = 0 Then Return False
                current = nexts(0)
                If IsSplittingPoint(current.From) Then splittingCount += 1
                If IsMergingPoint(current.To) Then mergingCount += 1
            End While
            ' At toId, unequal counts are accepted only when toId is itself a merging point.
            ' Example: one split then one merge gives 1 = 1 and True; one split and no merge,
            ' ending at a point that is not merging, gives False.
            If mergingCount <> splittingCount And Not IsMergingPoint(toId) Then Return False
            Return True
        End Function

        ''' <summary>
        ''' Returns False if any validation tool is Nothing. The grid and streams tools are always
        ''' checked; the economic tool is checked first, and only in Economic mode.
        ''' </summary>
        Public Overrides Function Balanced() As Boolean
            If Me.EconomicValidationTool Is Nothing Then Return False
            If Me.GridValidationTool Is Nothing Then Return False
            If Me.StreamsValidationTool Is Nothing Then Return False

            If Me.OptimizationMode = Integration.Framework.HeatExchange.PinchII.Model.OptimizationMode.enumOptimizationMode.Economic Then
                If Not Me.EconomicValidationTool.Balanced() Then Return False
            End If

            If Not Me.GridValidationTool.Balanced() Then Return False
            If Not Me.StreamsValidationTool.Balanced() Then Return False

            Return True
        End Function

        ''' <summary>
        ''' Returns True only for a stream whose group is an EffluentStreamGroup, where some
        ''' previous stream's label connector is an EnvironmentConnector. A missing group leaves
        ''' streamGroup as Nothing, so the TypeOf test fails and the result is False.
        ''' </summary>
        Public Function ContainsEnvironmentBefore(ByVal stream As Stream) As Boolean
            If stream Is Nothing Then Return False
            Dim streamGroup As StreamGroup = Nothing
            Me.NetworkItems.TryGetValue(stream.StreamGroupId, streamGroup)
            If TypeOf streamGroup Is EffluentStreamGroup Then
                For Each previous As Stream In FindPreviousStreams(stream)
                    Dim destination = FindStreamLabelConnectorByStream(previous.GUID)
                    If TypeOf destination Is EnvironmentConnector Then
                        Return True
                    End If
                Next
            End If
            Return False
        End Function

        ''' <summary>
        ''' Returns on the first StreamGroup that reports segments; items of any other kind are
        ''' skipped.
        ''' </summary>
        Public Function ContainsSegmentation() As Boolean
            Dim group As StreamGroup = Nothing
            For Each item As INetworkItem In NetworkItems.Values
                group = TryCast(item, StreamGroup)
                If group Is Nothing Then Continue For
                If group.ContainsSegments() Then Return True
            Next

            Return False
        End Function

        ''' <summary>
        ''' Replaces an effluent group with a process group under a new GUID. Its
        ''' EnvironmentConnector, if it is the group's last unit, is removed. Member items are moved
        ''' to the new GUID, and hot streams become ProcessLiquid while cold streams keep their
        ''' type. The old group is then removed and the new one added. Does nothing if the ID is not
        ''' an EffluentStreamGroup.
        ''' </summary>
        Public Sub ConvertEffluentToProcess(ByVal streamGroupId As Guid)
            Dim effluent As EffluentStreamGroup = Nothing
            Me.NetworkItems.TryGetValue(streamGroupId, effluent)
            If effluent Is Nothing Then Exit Sub
            Dim process = effluent.ToProcessStreamGroup
            process.GUID = Guid.NewGuid
            Dim envConnector As EnvironmentConnector = TryCast(FindLastUnit(streamGroupId), EnvironmentConnector)
            If Not envConnector Is Nothing Then
                ' The connector is looked up while the old group ID still applies, before members
                ' are re-pointed.
                NetworkItems.Remove(envConnector.GUID)
            End If
            Dim groupItem As IStreamGroupItem = Nothing
            Dim stream As Stream = Nothing
            ' Only item properties change inside the loop; entries are removed from or added to
            ' NetworkItems only outside it, so the dictionary is never modified while it is being
            ' enumerated.
            For Each item As INetworkItem In NetworkItems.Values
                groupItem = TryCast(item, IStreamGroupItem)
                If groupItem Is Nothing Then Continue For
                If Not groupItem.StreamGroupId = streamGroupId Then Continue For
                groupItem.StreamGroupId = process.GUID
                If TypeOf (item) Is Stream Then
                    stream = item
                    If stream.IsHotColdOrUndefined = HotColdOrUndefined.Hot Then
                        stream.StreamType = Global.GalviNor.Integration.Framework.HeatExchange.Stream.StreamType.enumStreamType.ProcessLiquid
                    End If
                End If
            Next
            NetworkItems.Remove(streamGroupId)
            AddOrUpdateNetworkItem(process)

            ' Binders are re-initialised after the swap so they pick up the new group and stream
            ' types.
            For Each bind In TemperaturesBinders
                bind.InitializeProperties()
            Next

            If Not Me.TargetingTool Is Nothing Then
                Me.TargetingTool.ForceDiagnosisRecalculation()
            End If
        End Sub

        ''' <summary>
        ''' Mirror of ConvertEffluentToProcess: the group gets a new GUID and members are re-pointed
        ''' to it, hot streams become LiquidEffluent, and the old group is removed before the new
        ''' one is added. No environment connector is created here. Does nothing if the ID is not a
        ''' ProcessStreamGroup.
        ''' </summary>
        Public Sub ConvertProcessToEffluent(ByVal streamGroupId As Guid)
            Dim process As ProcessStreamGroup = Nothing
            Me.NetworkItems.TryGetValue(streamGroupId, process)
            If process Is Nothing Then Exit Sub

            Dim effluent = process.ToEffluentStreamGroup
            effluent.GUID = Guid.NewGuid
            Dim groupItem As IStreamGroupItem = Nothing
            Dim stream As Stream = Nothing
            For Each item As INetworkItem In NetworkItems.Values
                groupItem = TryCast(item, IStreamGroupItem)
                If groupItem Is Nothing Then Continue For
                If Not groupItem.StreamGroupId = streamGroupId Then Continue For
                groupItem.StreamGroupId = effluent.GUID
                If TypeOf (item) Is Stream Then
                    stream = item
                    If stream.IsHotColdOrUndefined = HotColdOrUndefined.Hot Then
                        stream.StreamType = Global.GalviNor.Integration.Framework.HeatExchange.Stream.StreamType.enumStreamType.LiquidEffluent
                    End If
                End If
            Next

            NetworkItems.Remove(streamGroupId)
            AddOrUpdateNetworkItem(effluent)

            For Each bind In TemperaturesBinders
                bind.InitializeProperties()
            Next

            If Not Me.TargetingTool Is Nothing Then
                Me.TargetingTool.ForceDiagnosisRecalculation()
            End If
        End Sub

        ''' <summary>
        ''' Returns an existing binder for the same unit pair and stream group if one exists,
        ''' otherwise creates, stores and returns a new one. A missing unit is matched as
        ''' Guid.Empty. unitsSide and bindDirection are not part of the lookup, so an existing
        ''' binder is returned even if its side or direction differ. Throws ArgumentNullException
        ''' only when both units are Nothing.
        ''' </summary>
        Public Function CreateNewTemperaturesBinder(unit1 As IUnit,
                                                    unit2 As IUnit,
                                                    unitsSide As HotColdOrUndefined,
                                                    bindDirection As TemperaturesBinder.BindDirection,
                                                    streamGroupId As Guid) As TemperaturesBinder
            If (unit1 Is Nothing AndAlso unit2 Is Nothing) Then Throw New ArgumentNullException
            Dim result As TemperaturesBinder = Nothing

            If Not unit1 Is Nothing AndAlso Not unit2 Is Nothing Then
                result = FindTemperaturesBinder(unit1.GUID,
                                                unit2.GUID,
                                                streamGroupId)
                If Not result Is Nothing Then Return result
            ElseIf Not unit1 Is Nothing AndAlso unit2 Is Nothing Then
                result = FindTemperaturesBinder(unit1.GUID,
                                                Guid.Empty,
                                                streamGroupId)
                If Not result Is Nothing Then Return result
            ElseIf unit1 Is Nothing AndAlso Not unit2 Is Nothing Then
                result = FindTemperaturesBinder(Guid.Empty,
                                                unit2.GUID,
                                                streamGroupId)
                If Not result Is Nothing Then Return result
            End If

            ' Example: unit1 set and unit2 Nothing gives (unit1.GUID, Guid.Empty), the same pair
            ' the lookup above searched for.
            Dim unit1Id As Guid = Guid.Empty,
                unit2Id As Guid = Guid.Empty
            If Not unit1 Is Nothing Then unit1Id = unit1.GUID
            If Not unit2 Is Nothing Then unit2Id = unit2.GUID

            result = New TemperaturesBinder(Me,
                                            unit1Id,
                                            unit2Id,
                                            unitsSide,
                                            bindDirection)

            ' Adding to the collection raises its CollectionChanged event, which AddEventHandlers
            ' subscribed to.
            Me.TemperaturesBinders.Add(result)
            Return result
        End Function

#End Region 'Methods

    End Class

End Namespace
