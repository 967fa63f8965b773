' Defines the shared base for a pinch heat-exchange network: a GUID-keyed dictionary of streams,
' connectors and units, plus network settings (DTMin mode, global dT, lock flag, comments) and two
' analysis tools kept together in NetworkTools. Lookup helpers resolve a unit to its hot or cold
' stream by following connector GUIDs through NetworkItems, and GetIUnitDTMin uses the same
' lookups to choose a minimum temperature difference. WriteXml writes a fixed set of elements, and
' ReadXml reads them back in any order, stopping once it has counted the nine elements that
' WriteXml emits after the base data. Attachment files are copied into a per-process temp
' workspace folder and tracked by short name in AttachmentFiles. The setter for AttachmentFiles
' raises a notification only when it receives a different list. Derived classes supply Balanced
' and call OnBeginCalculating and OnEndCalculating around their own calculations.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ValidationRules
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Util.Collections
Imports Microsoft.Win32
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Windows
Imports GalviNor.Util.UtilModule

Namespace HeatExchange.PinchII.Model
    ''' <summary>
    ''' Abstract network that derived networks extend. It inherits identity, disposal and change
    ''' notification from BaseEquipment, and it implements IDataErrorInfo so that bound views can
    ''' show the GlobalDT error, warning and message texts produced by NetworkGlobalDtRule.
    ''' </summary>
    Public MustInherit Class ANetwork
        Inherits BaseEquipment
        Implements IDataErrorInfo


#Region " Constants "
        ''' <summary>
        ''' Most PROPERTY_ names serve twice: as XML element names in ReadXml and WriteXml, and as
        ''' the property names passed to NotifyPropertyChanged. Renaming one therefore changes the
        ''' file format as well as the name that bindings listen for.
        ''' </summary>
        Protected Const PROPERTY_NAME As String = "Name"
        Protected Const PROPERTY_NETWORKCOMMENTS As String = "NetworkComments"
        Protected Const PROPERTY_GENERALINFORMATION_COMMENTS As String = "GeneralInformationComments"
        Protected Const PROPERTY_GENERALINFORMATION_ATTACHMENTFILES As String = "AttachmentFiles"
        Protected Const PROPERTY_INITIALNETWORK As String = "InitialNetwork"
        Protected Const PROPERTY_ISLOCKED As String = "IsLocked"
        Protected Const PROPERTY_DTMINTYPE As String = "DTMinType"
        Protected Const PROPERTY_NETWORKITEMS As String = "NetworkItems"
        Protected Const PROPERTY_TARGETINGTOOL As String = "TargetingTool"
        Protected Const PROPERTY_DESIGNCOMPARISONSTOOL As String = "DesignComparisonsTool"
        ''' <summary>
        ''' Prefix for forwarded tool notifications. HandleTargetingToolPropertyChanged prepends it,
        ''' so a change named X inside the targeting tool is raised on the network as
        ''' TargetingTool.X.
        ''' </summary>
        Private Const PROPERTY_TARGETINGTOOL_PREFIX As String = PROPERTY_TARGETINGTOOL & "."
        Protected Const PROPERTY_GLOBALDT As String = "GlobalDT"

        ''' <summary>
        ''' Type-name keys accepted by GenerateSerializerByName; each one selects the XmlSerializer
        ''' for the type of the same name.
        ''' </summary>
        Protected Const STR_STREAM As String = "Stream"
        Protected Const STR_PINCHSTREAM As String = "PinchStream"

        Protected Const STR_EXCHANGERCONNECTOR As String = "ExchangerConnector"
        Protected Const STR_STREAMCONNECTOR As String = "StreamConnector"
        Protected Const STR_PROCESSSTREAMGROUP As String = "ProcessStreamGroup"
        Protected Const STR_EXCHANGER As String = "Exchanger"
        Protected Const STR_UTILITYSTREAM As String = "UtilityStream"
        Protected Const STR_HEATER As String = "Heater"
        Protected Const STR_COOLER As String = "Cooler"
        Protected Const STR_EFFLUENTSTREAMGROUP As String = "EffluentStreamGroup"
        Protected Const STR_ENVIRONMENTCONNECTOR As String = "EnvironmentConnector"
        Protected Const STR_ENERGYLOSSCONNECTOR As String = "EnergyLossConnector"
        Protected Const STR_ENERGYGAINCONNECTOR As String = "EnergyGainConnector"
        ''' <summary>
        ''' WriteXml uses this name for the design comparisons element. It has the same text as
        ''' PROPERTY_DESIGNCOMPARISONSTOOL, which ReadXml matches, so the two must stay equal for
        ''' saved networks to load back.
        ''' </summary>
        Protected Const STR_DESIGNCOMPARISONSTOOL As String = "DesignComparisonsTool"
        Protected Const STR_VALIDATIONTOOL As String = "ValidationTool"
        ''' <summary>
        ''' Integer keys passed to ResourcesUtil.GetString to fetch the localized titles, prompts
        ''' and filter text used by the attachment dialogs and message boxes.
        ''' </summary>
        Private Const STR_FILES As Integer = 750
        Private Const STR_ADD_FILE As Integer = 751
        Private Const STR_DELETE_FILE As Integer = 752
        Private Const STR_DOWNLOAD_FILE As Integer = 753
        Private Const STR_UPDATING_FILE As Integer = 754
        Private Const STR_FILE_ALREADY_EXISTS As Integer = 755
        Private Const STR_DELETING_FILE As Integer = 756
        Private Const STR_WANT_TO_DELETE_FILE As Integer = 757
        Private Const STR_FILTER_FILES As Integer = 758

#End Region 'Constants

#Region " Events "
        ''' <summary>
        ''' Raised through OnBeginCalculating and OnEndCalculating, which derived classes call;
        ''' Dispose drops all subscribers of both events.
        ''' </summary>
        Public Event BeginCalculating As EventHandler
        Public Event EndCalculating As EventHandler
#End Region ' Events

#Region " Fields "

        ''' <summary>
        ''' SuspendUpdating clears this flag and RestartUpdating sets it again, each together with
        ''' suspending or restarting every tool in NetworkTools.
        ''' </summary>
        Protected Property CanUpdate As Boolean = True
        Private _NetworkComments As String
        Private _GeneralInformationComments As String

        ''' <summary>
        ''' Field initializers run after MyBase.New and before the constructor body. This tool and
        ''' _TargetingTool therefore already exist, each bound to this instance, when the
        ''' constructors build NetworkTools from them.
        ''' </summary>
        Private _DesignComparisonsTool As New DesignComparisonsTool(Me)
        Private _DisposedValue As Boolean

        ''' <summary>
        ''' Defines the type of minimum temperature difference for the heat exchanger
        ''' </summary>
        Private _DTMinType As DTMinType

        ''' <summary>
        ''' Defines the global dT of the contribution
        ''' GlobalDT must be superior to 0.0.
        ''' </summary>
        Private _GlobalDt As DeltaTemperature

        ''' <summary>
        ''' Defines if the network is locked for use (no modifications possible)
        ''' </summary>
        ''' <remarks></remarks>
        Private _IsLocked As Boolean = False

        ''' <summary>
        ''' Keyed by each item's GUID. Exchangers refer to connectors through From and To, and
        ''' connectors and utility units refer to streams through StreamId and UtilityStreamId.
        ''' These keys are the links that the Find methods follow.
        ''' </summary>
        Private _NetworkItems As New NetworkItemsDictionnary

        Private _TargetingTool As New TargetingTool(Me)

        ''' <summary>
        ''' AddAttachmentFile sets this flag when it overwrites a file that is already attached, and
        ''' WriteXml clears it. Its only reader is GetHashCode, so an overwritten attachment changes
        ''' the hash until the network is written out.
        ''' </summary>
        Private _HasExistingAttachmentFile As Boolean
        <XmlIgnore()>
        Public ReadOnly NetworkTools As List(Of NetworkTool)
        ''' <summary>
        ''' Short file names, without folder, of the attachments stored in the workspace folder
        ''' returned by GetWorkspacePath.
        ''' </summary>
        Private _AttachmentFiles As List(Of String)
        Protected disposedValue As Boolean
#End Region 'Fields

#Region " Properties"
        Public Property NetworkComments As String
            Get
                Return _NetworkComments
            End Get
            Set(ByVal value As String)
                ' A Nothing value is stored as an empty string, so the getter does not return
                ' Nothing after a set, and assigning the current text raises no notification.
                If value Is Nothing Then value = ""
                If Not value = _NetworkComments Then
                    _NetworkComments = value
                    NotifyPropertyChanged(PROPERTY_NETWORKCOMMENTS)
                End If
            End Set
        End Property

        Public Property GeneralInformationComments As String
            Get
                Return _GeneralInformationComments
            End Get
            Set(ByVal value As String)
                ' Same normalisation as NetworkComments: Nothing becomes an empty string, and an
                ' unchanged value raises no notification.
                If value Is Nothing Then value = ""
                If Not value = _GeneralInformationComments Then
                    _GeneralInformationComments = value
                    NotifyPropertyChanged(PROPERTY_GENERALINFORMATION_COMMENTS)
                End If
            End Set
        End Property

        Public Property AttachmentFiles As List(Of String)
            Get
                Return _AttachmentFiles
            End Get
            Set(value As List(Of String))
                ' Three cases. Nothing clears the list without a notification. The first list
                ' assigned is stored and announced. After that, a list is announced only when its
                ' contents differ element by element from the current list. Changing the current
                ' list in place raises nothing, which is why AddFileToAttachmentFiles and
                ' RemoveFileToAttachmentFiles clear the field before they assign.
                If value Is Nothing Then
                    _AttachmentFiles = Nothing
                ElseIf _AttachmentFiles Is Nothing Then
                    _AttachmentFiles = value
                    NotifyPropertyChanged(PROPERTY_GENERALINFORMATION_ATTACHMENTFILES)
                Else
                    'Make sure it is correct
                    If Not value.SequenceEqual(_AttachmentFiles) Then
                        _AttachmentFiles = value
                        NotifyPropertyChanged(PROPERTY_GENERALINFORMATION_ATTACHMENTFILES)
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Network design heuristics tool that are used to generate a network
        ''' It does not necessarly contains subtools for each process pinch location
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <XmlIgnore()>
        Public Property DesignComparisonsTool() As DesignComparisonsTool
            Get
                Return _DesignComparisonsTool
            End Get
            Set(ByVal value As DesignComparisonsTool)
                _DesignComparisonsTool = value
                NotifyPropertyChanged("DesignComparisonsTool")
            End Set
        End Property

        ''' <summary>
        ''' Gives the way units delta DT are calculated in the exchanger temerpature results
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property DTMinType() As DTMinType
            Get
                Return _DTMinType
            End Get
            Set(ByVal value As DTMinType)
                ' GetIUnitDTMin reads this setting: GlobalContribution makes every unit use
                ' GlobalDt, and any other value switches to the DTMin values of the streams.
                If Not value = _DTMinType Then
                    _DTMinType = value
                    NotifyPropertyChanged(PROPERTY_DTMINTYPE)
                End If
            End Set
        End Property

        ''' <summary>
        ''' IDataError Implementation Does nothing
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private ReadOnly Property IError_Error() As String Implements IDataErrorInfo.Error
            Get
                ' Returning Nothing reports no object-level error; validation is done per property
                ' through Item.
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Unit's dT Global value.
        ''' GlobalDT must be superior to 0.0.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property GlobalDt() As DeltaTemperature
            Get
                Return _GlobalDt
            End Get
            Set(ByVal value As DeltaTemperature)
                ' Nothing is replaced by DeltaTemperature.Null, and value.Clone is stored rather
                ' than the caller's instance.
                If value Is Nothing Then value = DeltaTemperature.Null

                If Not value.Equals(_GlobalDt) Then
                    _GlobalDt = value.Clone
                    NotifyPropertyChanged(PROPERTY_GLOBALDT)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Property defining if the network is locked for use (no modifications possible)
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property IsLocked() As Boolean
            Get
                Return _IsLocked
            End Get
            Set(ByVal value As Boolean)
                ' Notifies even when the value is unchanged. HandlePropertyChanged reacts to that
                ' notification, so setting True again re-runs the design comparison calculation.
                _IsLocked = value
                NotifyPropertyChanged(PROPERTY_ISLOCKED)
            End Set
        End Property

        ''' <summary>
        ''' Intentionnaly Left BLANK. Only used for Data Validtion
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property Item(ByVal columnName As String) As String Implements System.ComponentModel.IDataErrorInfo.Item
            Get
                ' IDataErrorInfo lookup. GlobalDT returns the rule's error text, and the
                ' GlobalDTWarning and GlobalDTMessage pseudo-columns let views bind to its warning
                ' and message texts. Any other name returns an empty string, which WPF binding
                ' treats as no error.
                Select Case columnName
                    Case PROPERTY_GLOBALDT
                        Return NetworkGlobalDtRule.GetValidator.ValidateError(Me)
                    Case "GlobalDTWarning"
                        Return NetworkGlobalDtRule.GetValidator.ValidateWarning(Me)
                    Case "GlobalDTMessage"
                        Return NetworkGlobalDtRule.GetValidator.ValidateMessage(Me)
                    Case Else
                        Return ""
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Dictionnary of network items containing all exchangers, utility streams, environment temperatures, effluent streams, process streams, etc.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property NetworkItems() As NetworkItemsDictionnary
            Get
                Return _NetworkItems
            End Get
            Set(ByVal value As NetworkItemsDictionnary)
                ' A locked network ignores the assignment silently and raises no notification, so
                ' a caller cannot tell from the setter alone that the dictionary was not replaced.
                If IsLocked Then Exit Property 'The network is locked and is not editable

                _NetworkItems = Nothing
                _NetworkItems = value

                NotifyPropertyChanged(PROPERTY_NETWORKITEMS)
            End Set

        End Property


        ''' <summary>
        ''' Gets or sets the targeting tool object, which is a network design heuristics tool
        ''' used to generate a network
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property TargetingTool() As TargetingTool
            Get
                Return _TargetingTool
            End Get
            Set(ByVal value As TargetingTool)
                ' Swaps the tool while keeping its slot in NetworkTools. The old tool's index is
                ' found, the old tool is removed and the new one is inserted at that index; with
                ' [targeting, comparisons], the new tool lands at index 0 again. If the old tool
                ' was not in the list, the new tool is appended, and assigning Nothing only
                ' removes the old entry. The change handler moves from the old tool to the new
                ' one.
                If _TargetingTool IsNot Nothing Then RemoveHandler _TargetingTool.PropertyChanged, AddressOf HandleTargetingToolPropertyChanged
                Dim index As Integer = NetworkTools.IndexOf(_TargetingTool)
                If index >= 0 Then NetworkTools.RemoveAt(index) Else index = NetworkTools.Count
                _TargetingTool = value
                If value IsNot Nothing Then NetworkTools.Insert(index, value)
                If value IsNot Nothing Then AddHandler value.PropertyChanged, AddressOf HandleTargetingToolPropertyChanged
                NotifyPropertyChanged(PROPERTY_TARGETINGTOOL)
            End Set
        End Property

#End Region 'Properties

        ''' <summary>
        ''' Defaults are global contribution mode with a 10 °C global dT, empty comments and an
        ''' empty attachment list. AttachmentFiles is set through its setter, whose first-assignment
        ''' branch raises a notification. AddEventHandlers runs last because it hooks
        ''' _TargetingTool.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            _DTMinType = DTMinType.GlobalContribution
            _GlobalDt = New DeltaTemperature(10, DeltaTemperature.Unit.Celsius)
            _NetworkComments = String.Empty
            _GeneralInformationComments = String.Empty
            NetworkTools = New List(Of NetworkTool)(New NetworkTool() {_TargetingTool, _DesignComparisonsTool})
            AttachmentFiles = New List(Of String)
            _HasExistingAttachmentFile = False
            AddEventHandlers()
        End Sub

#Region " Constructors "
        ''' <summary>
        ''' Protected Constructor that copy information from another ANetwork
        ''' </summary>
        ''' <param name="copy"></param>
        ''' <remarks></remarks>
        Protected Sub New(ByVal copy As ANetwork)
            ' The field initializers first create fresh tools bound to this instance. Those tools
            ' are then replaced by clones of the source's tools, items and global dT, and the loop
            ' below sets each tool's Network to this instance, whatever the clones carried over.
            ' Attachments are not copied, so the new network starts with an empty list.
            MyBase.New(copy)
            _NetworkComments = copy.NetworkComments

            _DesignComparisonsTool = copy.DesignComparisonsTool.Clone
            _DTMinType = copy.DTMinType
            _GlobalDt = copy.GlobalDt.Clone
            _IsLocked = copy.IsLocked

            _NetworkItems = copy.NetworkItems.Clone

            _TargetingTool = copy.TargetingTool.Clone

            _NetworkComments = copy.NetworkComments
            _GeneralInformationComments = copy.GeneralInformationComments

            NetworkTools = New List(Of NetworkTool)(New NetworkTool() {_TargetingTool, _DesignComparisonsTool})
            AttachmentFiles = New List(Of String)
            _HasExistingAttachmentFile = False

            For Each nt In NetworkTools
                nt.Network = Me
            Next
            AddEventHandlers()

        End Sub
#End Region 'Constructors

#Region " Methods "
        Protected Overridable Sub AddEventHandlers()
            ' Removing first makes repeated calls harmless. The constructors and ReadXml both call
            ' this method, and a handler attached twice would forward each targeting tool change
            ' twice.
            RemoveEventHandlers()
            If _TargetingTool IsNot Nothing Then AddHandler _TargetingTool.PropertyChanged, AddressOf HandleTargetingToolPropertyChanged
        End Sub


        Public Sub AddOrUpdateNetworkItem(ByVal networkItem As INetworkItem)
            ' Items are matched by GUID. For a new GUID, Replace receives Nothing as the previous
            ' item; otherwise it receives the stored item to swap out. A Nothing argument, or a
            ' dictionary already released by Dispose, makes the call do nothing.
            If networkItem Is Nothing Then Exit Sub
            If _NetworkItems Is Nothing Then Exit Sub

            Dim previousNetworkItem As INetworkItem = Nothing
            If _NetworkItems.ContainsKey(networkItem.GUID) Then previousNetworkItem = _NetworkItems.Item(networkItem.GUID)
            _NetworkItems.Replace(previousNetworkItem, networkItem)

        End Sub
        ''' <summary>
        ''' Checks if the subobjects are determined with a simple
        ''' count
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public MustOverride Function Balanced() As Boolean

        Public Overrides Function Equals(ByVal other As Object) As Boolean
            ' Compares the design comparisons tool, lock flag, DTMin mode, global dT, items and
            ' targeting tool, then defers to BaseEquipment.Equals; comments and attachment files
            ' take no part. A tool or item dictionary that is Nothing on this side is skipped
            ' rather than compared.
            If TypeOf (other) Is ANetwork Then
                Dim otherNetwork As ANetwork = CType(other, ANetwork)

                If _DesignComparisonsTool IsNot Nothing Then
                    If Not _DesignComparisonsTool.Equals(otherNetwork.DesignComparisonsTool) Then
                        Return False
                    End If
                End If

                If Not IsLocked.Equals(otherNetwork.IsLocked) Then
                    Return False
                End If

                If Not _DTMinType = otherNetwork.DTMinType Then Return False
                If Not _GlobalDt.Equals(otherNetwork.GlobalDt) Then Return False

                If NetworkItems IsNot Nothing Then
                    If Not NetworkItems.Equals(otherNetwork.NetworkItems) Then Return False
                End If

                If _TargetingTool IsNot Nothing Then
                    If Not _TargetingTool.Equals(otherNetwork.TargetingTool) Then Return False
                End If

                Return MyBase.Equals(other)
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Two hops: exchanger.To is the GUID of the cold-side connector, which must be an
        ''' IStreamLabelConnector, and that connector's StreamId names the stream. Any missing link
        ''' returns Nothing: no exchanger, an unknown GUID, a connector of another type or an
        ''' unknown stream.
        ''' </summary>
        Public Function FindExchangerColdStream(ByVal exchanger As Exchanger) As Stream
            If exchanger Is Nothing Then Return Nothing
            Dim exConnector As INetworkItem = Nothing
            If _NetworkItems.TryGetValue(exchanger.To, exConnector) Then

                Dim streamLabelConnector As IStreamLabelConnector = TryCast(exConnector, IStreamLabelConnector)
                If streamLabelConnector Is Nothing Then Return Nothing

                Dim outputStream As Stream = Nothing
                _NetworkItems.TryGetValue(streamLabelConnector.StreamId, outputStream)

                Return outputStream
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Mirror of FindExchangerColdStream that starts from exchanger.From, the hot-side
        ''' connector.
        ''' </summary>
        Public Function FindExchangerHotStream(ByVal exchanger As Exchanger) As Stream
            If exchanger Is Nothing Then Return Nothing
            Dim exConnector As INetworkItem = Nothing
            If _NetworkItems.TryGetValue(exchanger.From, exConnector) Then

                Dim streamLabelConnector As IStreamLabelConnector = TryCast(exConnector, IStreamLabelConnector)
                If streamLabelConnector Is Nothing Then Return Nothing

                Dim inputStream As Stream = Nothing
                _NetworkItems.TryGetValue(streamLabelConnector.StreamId, inputStream)

                Return inputStream
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Resolves the cold stream according to the unit's type. An exchanger goes through its To
        ''' connector. An energy connector goes through its StreamId, and its stream is kept only
        ''' when classed Cold. A heater yields its process StreamId and a cooler its
        ''' UtilityStreamId. Any other unit type, EnvironmentConnector included, returns Nothing.
        ''' </summary>
        Public Function FindIUnitColdStream(ByVal unit As IUnit) As PinchStream
            If unit Is Nothing Then Return Nothing
            Dim retStream As PinchStream = Nothing
            If TypeOf (unit) Is Exchanger Then
                Dim ex As Exchanger = CType(unit, Exchanger)
                retStream = FindStreamByStreamLabelConnector(ex.To)

            ElseIf TypeOf (unit) Is EnergyConnector Then
                Dim con As EnergyConnector = CType(unit, EnergyConnector)
                _NetworkItems.TryGetValue(con.StreamId, retStream)
                If retStream Is Nothing Then Return Nothing
                If Not retStream.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold Then retStream = Nothing

            ElseIf TypeOf (unit) Is Heater Then
                Dim heaterUnit As Heater = CType(unit, Heater)
                _NetworkItems.TryGetValue(heaterUnit.StreamId, retStream)
                If retStream Is Nothing Then Return Nothing

            ElseIf TypeOf (unit) Is Cooler Then
                Dim coolerUnit As Cooler = CType(unit, Cooler)
                _NetworkItems.TryGetValue(coolerUnit.UtilityStreamId, retStream)
                If retStream Is Nothing Then Return Nothing
            End If
            Return retStream
        End Function


        ''' <summary>
        ''' Counterpart for the hot side. A heater yields its utility stream and a cooler its
        ''' process stream, the reverse of FindIUnitColdStream. Energy and environment connectors
        ''' keep their stream only when it is classed Hot.
        ''' </summary>
        Public Function FindIUnitHotStream(ByVal unit As IUnit) As PinchStream
            If unit Is Nothing Then Return Nothing
            Dim retStream As PinchStream = Nothing
            If TypeOf (unit) Is Exchanger Then
                Dim ex As Exchanger = CType(unit, Exchanger)
                retStream = FindStreamByStreamLabelConnector(ex.From)

            ElseIf TypeOf (unit) Is EnergyConnector Then
                Dim con As EnergyConnector = CType(unit, EnergyConnector)
                _NetworkItems.TryGetValue(con.StreamId, retStream)
                If retStream Is Nothing Then Return Nothing
                If Not retStream.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then retStream = Nothing

            ElseIf TypeOf (unit) Is Heater Then
                Dim heaterUnit As Heater = CType(unit, Heater)
                _NetworkItems.TryGetValue(heaterUnit.UtilityStreamId, retStream)
                If retStream Is Nothing Then Return Nothing

            ElseIf TypeOf (unit) Is Cooler Then
                Dim coolerUnit As Cooler = CType(unit, Cooler)
                _NetworkItems.TryGetValue(coolerUnit.StreamId, retStream)
                If retStream Is Nothing Then Return Nothing

            ElseIf TypeOf (unit) Is EnvironmentConnector Then
                Dim enviro As EnvironmentConnector = CType(unit, EnvironmentConnector)
                _NetworkItems.TryGetValue(enviro.StreamId, retStream)
                If retStream Is Nothing Then Return Nothing
                If Not retStream.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then retStream = Nothing
            End If
            Return retStream
        End Function


        ''' <summary>
        ''' Finds a stream from a streamLabelConnector
        ''' </summary>
        ''' <param name="streamLabelConnId">Stream Label Connector that direclty points to a stream</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function FindStreamByStreamLabelConnector(ByVal streamLabelConnId As Guid) As Stream
            Dim streamLabelConn As IStreamLabelConnector = Nothing
            _NetworkItems.TryGetValue(streamLabelConnId, streamLabelConn)
            If streamLabelConn Is Nothing Then Return Nothing

            Dim retstream As Stream = Nothing
            _NetworkItems.TryGetValue(streamLabelConn.StreamId, retstream)
            Return retstream
        End Function

        ''' <summary>
        ''' Maps a type-name string, one of the STR_ constants, to a new XmlSerializer for that
        ''' type. An unknown name calls Debugger.Break and then returns Nothing, so callers must
        ''' check the result.
        ''' </summary>
        Public Shared Function GenerateSerializerByName(ByVal TypeName As String) As XmlSerializer
            Dim ret As XmlSerializer = Nothing
            Select Case TypeName
                Case STR_STREAM
                    ret = New XmlSerializer(GetType(Stream))
                Case STR_PINCHSTREAM
                    ret = New XmlSerializer(GetType(PinchStream))
                Case STR_EXCHANGERCONNECTOR
                    ret = New XmlSerializer(GetType(ExchangerConnector))
                Case STR_STREAMCONNECTOR
                    ret = New XmlSerializer(GetType(StreamConnector))
                Case STR_PROCESSSTREAMGROUP
                    ret = New XmlSerializer(GetType(ProcessStreamGroup))
                Case STR_EXCHANGER
                    ret = New XmlSerializer(GetType(Exchanger))
                Case STR_UTILITYSTREAM
                    ret = New XmlSerializer(GetType(UtilityStream))
                Case STR_HEATER
                    ret = New XmlSerializer(GetType(Heater))
                Case STR_COOLER
                    ret = New XmlSerializer(GetType(Cooler))
                Case STR_EFFLUENTSTREAMGROUP
                    ret = New XmlSerializer(GetType(EffluentStreamGroup))
                Case STR_ENVIRONMENTCONNECTOR
                    ret = New XmlSerializer(GetType(EnvironmentConnector))
                Case STR_ENERGYLOSSCONNECTOR
                    ret = New XmlSerializer(GetType(EnergyLossConnector))
                Case STR_ENERGYGAINCONNECTOR
                    ret = New XmlSerializer(GetType(EnergyGainConnector))
                Case Else
                    Debugger.Break()
            End Select
            Return ret
        End Function

        ''' <summary>
        ''' Returns a new list of the utility streams classed Cold. Streams classed Undefined appear
        ''' neither here nor in GetHotUtilityStreams.
        ''' </summary>
        Public Function GetColdUtilityStreams() As IEnumerable(Of UtilityStream)
            Dim result As New List(Of UtilityStream)

            For Each key In _NetworkItems.Keys
                Dim utilStream As UtilityStream = TryCast(_NetworkItems.Item(key), UtilityStream)
                If utilStream Is Nothing Then Continue For
                If utilStream.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold Then result.Add(utilStream)
            Next

            Return result
        End Function

        ''' <summary>
        ''' In GlobalContribution mode, GlobalDt is returned for every unit, even Nothing, and
        ''' isHotStream is ignored. Otherwise dtmin1 collects the hot-side stream's DTMin in Celsius
        ''' and dtmin2 the cold side's: exchanger From and To, cooler process and utility, heater
        ''' utility and process. An environment connector fills only the hot side, from its process
        ''' stream.
        ''' </summary>
        Public Function GetIUnitDTMin(ByVal unit As IUnit, ByVal isHotStream As Boolean) As DeltaTemperature
            If DTMinType = DTMinType.GlobalContribution Then Return GlobalDt
            If unit Is Nothing Then Return DeltaTemperature.Null
            ' Both slots start at the same initial value. A side with no stream keeps that value,
            ' and the IsValidNumber checks at the end decide whether the side is returned or
            ' DeltaTemperature.Null is used instead.
            Dim dtmin1 As New Decimal(-1, -1, -1, False, 0)
            Dim dtmin2 As New Decimal(-1, -1, -1, False, 0)

            If TypeOf (unit) Is Exchanger Then
                Dim ex As Exchanger = CType(unit, Exchanger)
                Dim streamHot As Stream = FindStreamByStreamLabelConnector(ex.From)
                Dim streamCold As Stream = FindStreamByStreamLabelConnector(ex.To)

                If Not streamHot Is Nothing Then dtmin1 = streamHot.DTMin.Value(DeltaTemperature.Unit.Celsius)
                If Not streamCold Is Nothing Then dtmin2 = streamCold.DTMin.Value(DeltaTemperature.Unit.Celsius)

            ElseIf TypeOf (unit) Is Cooler Then
                Dim coolerUnit As Cooler = CType(unit, Cooler)
                Dim processStream As Stream = Nothing
                _NetworkItems.TryGetValue(coolerUnit.StreamId, processStream)
                Dim utilStream As UtilityStream = Nothing
                _NetworkItems.TryGetValue(coolerUnit.UtilityStreamId, utilStream)
                If Not processStream Is Nothing Then dtmin1 = processStream.DTMin.Value(DeltaTemperature.Unit.Celsius)
                If Not utilStream Is Nothing Then dtmin2 = utilStream.DTMin.Value(DeltaTemperature.Unit.Celsius)

            ElseIf TypeOf (unit) Is Heater Then
                Dim heaterUnit As Heater = CType(unit, Heater)
                Dim processStream As Stream = Nothing
                _NetworkItems.TryGetValue(heaterUnit.StreamId, processStream)
                Dim utilStream As UtilityStream = Nothing
                _NetworkItems.TryGetValue(heaterUnit.UtilityStreamId, utilStream)
                If Not processStream Is Nothing Then dtmin2 = processStream.DTMin.Value(DeltaTemperature.Unit.Celsius)
                If Not utilStream Is Nothing Then dtmin1 = utilStream.DTMin.Value(DeltaTemperature.Unit.Celsius)

            ElseIf TypeOf (unit) Is EnvironmentConnector Then
                Dim envConnector As EnvironmentConnector = CType(unit, EnvironmentConnector)
                Dim processStream As Stream = Nothing
                _NetworkItems.TryGetValue(envConnector.StreamId, processStream)
                If Not processStream Is Nothing Then dtmin1 = processStream.DTMin.Value(DeltaTemperature.Unit.Celsius)


            End If

            ' isHotStream picks the side. Example: a heater whose utility DTMin is 5 °C and whose
            ' process DTMin is 10 °C returns 5 °C for True and 10 °C for False, provided
            ' IsValidNumber accepts those values.
            If (isHotStream = True) And (IsValidNumber(dtmin1)) Then
                Return New DeltaTemperature(dtmin1, DeltaTemperature.Unit.Celsius)
            ElseIf (isHotStream = False) And (IsValidNumber(dtmin2)) Then
                Return New DeltaTemperature(dtmin2, DeltaTemperature.Unit.Celsius)
            Else
                Return DeltaTemperature.Null
            End If

        End Function

        ''' <summary>
        ''' Returns the units in he netork
        ''' </summary>
        ''' <returns>Collection of IUnits</returns>
        ''' <remarks></remarks>
        Public Function GetIUnits() As CustomObservableCollection(Of IUnit)
            Dim units As New CustomObservableCollection(Of IUnit)
            For Each key As Guid In NetworkItems.Keys
                If TypeOf (NetworkItems(key)) Is IUnit Then
                    units.Add(CType(NetworkItems(key), IUnit))
                End If

            Next
            Return units
        End Function
        Public Function GetHotUtilityStreams() As IEnumerable(Of UtilityStream)
            Dim result As New List(Of UtilityStream)

            For Each key In _NetworkItems.Keys
                Dim utilStream As UtilityStream = TryCast(_NetworkItems.Item(key), UtilityStream)
                If utilStream Is Nothing Then Continue For
                If utilStream.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then result.Add(utilStream)
            Next

            Return result
        End Function

        ''' <summary>
        ''' Gets the hashCode of the network by adding all subobjects and
        ''' an id generated at creation time
        ''' </summary>
        ''' <returns>Hash Code of the complete network</returns>
        ''' <remarks></remarks>
        Public Overrides Function GetHashCode() As Integer
            ' XORs the base hash with each part: lock flag, tools, items, global dT, DTMin mode,
            ' each non-null attachment name, and the overwrite flag only while it is True.
            ' Comments are not included.
            Dim result As Integer = MyBase.GetHashCode

            result = result Xor _IsLocked.GetHashCode
            If _DesignComparisonsTool IsNot Nothing Then
                result = result Xor _DesignComparisonsTool.GetHashCode
            End If

            If _NetworkItems IsNot Nothing Then result = result Xor _NetworkItems.GetHashCode
            result = result Xor _GlobalDt.GetHashCode

            result = result Xor _DTMinType.GetHashCode
            If _TargetingTool IsNot Nothing Then
                result = result Xor _TargetingTool.GetHashCode
            End If
            If AttachmentFiles IsNot Nothing Then
                For Each attachmentFile In AttachmentFiles
                    If attachmentFile IsNot Nothing Then result = result Xor attachmentFile.GetHashCode
                Next
            End If
            If _HasExistingAttachmentFile Then result = result Xor _HasExistingAttachmentFile.GetHashCode
            Return result
        End Function


        ''' <summary>
        ''' Uses exact type equality, so items whose runtime type is a subclass of T are excluded;
        ''' GetStreams tests with TypeOf and so includes them.
        ''' </summary>
        Public Function GetNetworkItems(Of T As INotifyPropertyChanged)() As CustomObservableCollection(Of T)
            Dim result As New CustomObservableCollection(Of T)

            For Each key As Guid In Me.NetworkItems.Keys
                If NetworkItems(key).GetType().Equals(GetType(T)) Then result.Add(CType(NetworkItems(key), T))
            Next
            Return result
        End Function

        ''' <summary>
        ''' Name of the network item by adding (x) 
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetNetworkItemDefaultName(prefix As String) As String
            For index = 1 To Integer.MaxValue
                Dim found As Boolean = False
                For Each item As INetworkItem In NetworkItems.Values
                    If item.Name = String.Format("{0}({1})", prefix, index) Then found = True
                    If found Then Exit For
                Next
                If Not found Then
                    Return String.Format("{0}({1})", prefix, index)
                End If
            Next
        End Function

        Public Function GetStreams() As CustomObservableCollection(Of Stream)
            Dim Streams As New CustomObservableCollection(Of Stream)
            For Each key As Guid In NetworkItems.Keys
                If TypeOf (NetworkItems(key)) Is Stream Then
                    Streams.Add(CType(NetworkItems(key), Stream))
                End If

            Next
            Return Streams
        End Function

        ''' <summary>
        ''' Defines if the stream name can be used by another stream in the network
        ''' </summary>
        ''' <param name="newName">New name for the stream</param>
        ''' <param name="networkItem">Network item from which the name is changed</param>
        ''' <returns>Returns True if the name change is possible, False otherwise</returns>
        ''' <remarks></remarks>
        Public Function IsNameAvailable(ByVal newName As String, ByVal networkItem As INetworkItem) As Boolean
            If newName Is Nothing Then Return False
            If newName = "" Then Return False
            If networkItem Is Nothing Then Return False

            For Each otherNetworkItem As INetworkItem In NetworkItems.Values
                If otherNetworkItem.GUID = networkItem.GUID Then Continue For
                If otherNetworkItem.Name = newName Then Return False
            Next

            Return True
        End Function

        Public Sub LockNetwork()
        End Sub

        Protected Overridable Sub RemoveEventHandlers()
            If _TargetingTool IsNot Nothing Then RemoveHandler _TargetingTool.PropertyChanged, AddressOf HandleTargetingToolPropertyChanged
        End Sub

        ''' <summary>
        ''' Reads elements in any order until one of four things happens: an unknown element
        ''' appears, nine counted elements have been read, the end tag of the outer class element is
        ''' reached, or the file ends. When the reader starts on the element named
        ''' concreteclassname, that name is remembered and the reader steps inside, so the matching
        ''' end tag can be recognised later.
        ''' </summary>
        Protected Overridable Sub ReadXml(ByVal reader As XmlReader, ByVal concreteclassname As String)

            Try
                Dim numpropread As Integer = 0
                Dim mainelement As String = ""

                If reader.Name.Equals(concreteclassname) Then
                    mainelement = reader.Name
                    reader.Read()
                End If

                ' incrementNode says whether the node just handled still needs a Read to move on.
                ' Branches whose own reader already advances, the base deserialiser or a tool's
                ' ReadXml, set it to False. After each pass it is reset to True, so a node left in
                ' place is read past on the next pass.
                Dim incrementNode As Boolean = False

                While Not reader.EOF
                    Select Case reader.NodeType
                        Case XmlNodeType.Element
                            Select Case reader.Name
                                ' Name data goes through BaseEquipment.Deserialize, which
                                ' positions the reader itself, and it is not counted toward the
                                ' nine.
                                Case PROPERTY_NAME
                                    BaseEquipment.Deserialize(reader, Me)
                                    incrementNode = False
                                ' Text elements are read as start, text, end: the first Read moves
                                ' to the text node, the second to the end tag, and the Read after
                                ' the Select moves past that tag. An empty element goes straight
                                ' to that final Read and leaves the current value unchanged. An
                                ' element named Comments is accepted as another name for this one.
                                Case PROPERTY_NETWORKCOMMENTS, "Comments"
                                    If Not reader.IsEmptyElement Then
                                        reader.Read()
                                        If reader.HasValue Then _NetworkComments = CType(reader.Value, String)
                                        reader.Read()

                                    End If
                                    numpropread += 1
                                    incrementNode = True
                                Case PROPERTY_GENERALINFORMATION_COMMENTS
                                    If Not reader.IsEmptyElement Then
                                        reader.Read()
                                        If reader.HasValue Then _GeneralInformationComments = CType(reader.Value, String)
                                        reader.Read()

                                    End If
                                    numpropread += 1
                                    incrementNode = True
                                ' InitialNetwork is counted, but its content is stepped over and
                                ' discarded.
                                Case PROPERTY_INITIALNETWORK
                                    If Not reader.IsEmptyElement Then
                                        reader.Read()
                                        reader.Read()
                                    End If
                                    numpropread += 1
                                    incrementNode = True

                                Case PROPERTY_ISLOCKED
                                    If Not reader.IsEmptyElement Then
                                        reader.Read()
                                        If reader.HasValue Then _IsLocked = CType(reader.Value, Boolean)
                                        reader.Read()
                                    End If
                                    numpropread += 1
                                    incrementNode = True

                                Case PROPERTY_DTMINTYPE
                                    If Not reader.IsEmptyElement Then
                                        reader.Read()
                                        ' The text must match a DTMinType member name, as WriteXml
                                        ' writes it with ToString; other text makes Enum.Parse
                                        ' throw.
                                        If reader.HasValue Then _DTMinType = CType([Enum].Parse(GetType(DTMinType), reader.Value), DTMinType)
                                        reader.Read()
                                    End If
                                    numpropread += 1
                                    incrementNode = True
                                Case PROPERTY_NETWORKITEMS
                                    ' This Read moves from the wrapper element to the serialized
                                    ' dictionary, which XmlSerializer consumes whole; the Read
                                    ' after the Select then passes the wrapper's end tag.
                                    reader.Read()

                                    Dim ser As New XmlSerializer(GetType(NetworkItemsDictionnary))
                                    _NetworkItems = CType(ser.Deserialize(reader), NetworkItemsDictionnary)

                                    incrementNode = True
                                    numpropread += 1

                                Case PROPERTY_TARGETINGTOOL
                                    ' The tools read their own element and leave the reader
                                    ' positioned, so no extra Read follows; an empty element
                                    ' leaves the tool as it is.
                                    If Not reader.IsEmptyElement Then
                                        _TargetingTool.ReadXml(reader)

                                        incrementNode = False
                                    Else
                                        incrementNode = True
                                    End If
                                    numpropread += 1

                                Case PROPERTY_DESIGNCOMPARISONSTOOL
                                    If Not reader.IsEmptyElement Then
                                        _DesignComparisonsTool.ReadXml(reader)

                                        incrementNode = False
                                    Else
                                        incrementNode = True
                                    End If
                                    numpropread += 1

                                Case PROPERTY_GLOBALDT
                                    reader.Read()
                                    Dim ser As New XmlSerializer(GetType(DeltaTemperature))
                                    _GlobalDt = CType(ser.Deserialize(reader), DeltaTemperature)

                                    incrementNode = True
                                    numpropread += 1

                                ' Attachment names come from a subtree reader, so the loop cannot
                                ' run past the files element. Each file element's text is added,
                                ' and closing the subtree reader puts the outer reader on the
                                ' files end tag for the final Read. The list is replaced through
                                ' the setter and then filled in place, so only the replacement is
                                ' announced.
                                Case "files"
                                    If Not reader.IsEmptyElement Then
                                        AttachmentFiles = New List(Of String)
                                        Dim sub_reader = reader.ReadSubtree
                                        sub_reader.ReadToFollowing("file")
                                        Do
                                            If sub_reader.Read() Then
                                                If sub_reader.HasValue Then
                                                    AttachmentFiles.Add(CType(sub_reader.Value, String))
                                                End If
                                            End If
                                        Loop While sub_reader.ReadToFollowing("file")
                                        sub_reader.Close()


                                    End If
                                    numpropread += 1
                                    incrementNode = True
                                Case Else
                                    Exit While
                            End Select

                    End Select

                    ''reads the next node
                    If incrementNode Then
                        reader.Read()
                    End If

                    If Not incrementNode Then
                        incrementNode = True
                    End If

                    '' All Properties are read so exit
                    If numpropread = 9 Then
                        Exit While
                    End If
                    ' Reaching the outer element's end tag also ends the read, after stepping past
                    ' that tag so the caller continues at the next sibling.
                    If Not IsNullOrEmptyString(mainelement) And reader.Name.Equals(mainelement) Then
                        reader.Read()
                        Exit While
                    End If

                End While
                ' Handlers are re-attached only when reading succeeds; an exception is rethrown
                ' unchanged and skips this call.
                AddEventHandlers()
            Catch ex As Exception
                Throw
            End Try
        End Sub

        Public Sub RestartNetworkTools()
            For Each nt In Me.NetworkTools
                nt.Restart()
            Next
        End Sub


        ''' <summary>
        ''' RestartUpdating and SuspendUpdating are an overridable pair: the CanUpdate flag and the
        ''' tools' state change together, and derived overrides can add their own work.
        ''' </summary>
        Public Overridable Sub RestartUpdating()
            Me.CanUpdate = True
            RestartNetworkTools()
        End Sub

        Public Sub SuspendNetworkTools()
            For Each nt In Me.NetworkTools
                nt.Suspend()
            Next
        End Sub


        Public Overridable Sub SuspendUpdating()
            Me.CanUpdate = False
            SuspendNetworkTools()
        End Sub

        ''' <summary>
        ''' Writes the base data, then one element for each setting: comments, general comments,
        ''' lock flag, DTMin mode as its enum name, items, targeting tool, design comparisons tool,
        ''' global dT and files. Complex values are nested as their serializer output inside a
        ''' wrapper element, which ReadXml unwraps with a single Read.
        ''' </summary>
        Protected Overridable Sub WriteXml(ByVal writer As XmlWriter)
            BaseEquipment.Serialize(writer, Me)

            writer.WriteStartElement(PROPERTY_NETWORKCOMMENTS)
            writer.WriteValue(_NetworkComments)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_GENERALINFORMATION_COMMENTS)
            writer.WriteValue(_GeneralInformationComments)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_ISLOCKED)
            writer.WriteValue(_IsLocked)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_DTMINTYPE)
            writer.WriteValue(_DTMinType.ToString)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_NETWORKITEMS)
            Dim serializer As New XmlSerializer(GetType(NetworkItemsDictionnary))
            serializer.Serialize(writer, CObj(_NetworkItems))
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_TARGETINGTOOL)
            _TargetingTool.WriteXml(writer)
            writer.WriteEndElement()
            writer.WriteStartElement(STR_DESIGNCOMPARISONSTOOL)
            _DesignComparisonsTool.WriteXml(writer)
            writer.WriteEndElement()


            writer.WriteStartElement(PROPERTY_GLOBALDT)
            serializer = New XmlSerializer(GetType(DeltaTemperature))
            serializer.Serialize(writer, CObj(_GlobalDt))
            writer.WriteEndElement()

            ' Each attachment becomes a file element holding its short name. Only the names are
            ' written; the files themselves stay in the workspace folder.
            writer.WriteStartElement("files")
            For Each attachmentFile In AttachmentFiles
                writer.WriteElementString("file", attachmentFile)
            Next
            writer.WriteEndElement()


            ' Saving clears the overwrite flag, so GetHashCode stops including it.
            _HasExistingAttachmentFile = False
            writer.Flush()
        End Sub

        ''' <summary>
        ''' Makes sure that all subtools are connected with
        ''' this network
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub SynchronizeNetworkAndTools()
            For Each nt In Me.NetworkTools
                nt.Network = Me
            Next
        End Sub


        ''' <summary>
        ''' Copies the chosen file into the workspace under its short name. If that name is already
        ''' attached or already present there, the user must confirm the overwrite; the name is then
        ''' not added again, and the overwrite flag is set. A new name is copied and then appended,
        ''' which raises an AttachmentFiles notification.
        ''' </summary>
        Public Sub AddAttachmentFile()
            Dim fileDialog = GetOpenDialog(ResourcesUtil.GetString(STR_ADD_FILE, LanguageSelection.Default) & "...", "*.*", ResourcesUtil.GetString(STR_FILTER_FILES, LanguageSelection.Default))

            If fileDialog.ShowDialog() Then
                Dim filename = fileDialog.FileName

                If IsFileExistsInWorkspace(filename) Then
                    Dim messageResult = MessageBox.Show(ResourcesUtil.GetString(STR_FILE_ALREADY_EXISTS, LanguageSelection.Default), ResourcesUtil.GetString(STR_UPDATING_FILE, LanguageSelection.Default), MessageBoxButton.YesNo, MessageBoxImage.Question)
                    If messageResult = MessageBoxResult.Yes Then
                        CopyFileToWorkspace(filename)
                        _HasExistingAttachmentFile = True
                    End If
                Else
                    CopyFileToWorkspace(filename)
                    AddFileToAttachmentFiles(System.IO.Path.GetFileName(filename))
                End If
            End If
        End Sub

        ''' <summary>
        ''' Asks the user first. On Yes, the workspace copy is deleted before the name is removed
        ''' from the list.
        ''' </summary>
        Public Sub DeleteAttachmentFile(filename As String)
            Dim messageResult = MessageBox.Show(ResourcesUtil.GetString(STR_WANT_TO_DELETE_FILE, LanguageSelection.Default), ResourcesUtil.GetString(STR_DELETING_FILE, LanguageSelection.Default) & "...", MessageBoxButton.YesNo, MessageBoxImage.Question)
            If messageResult = MessageBoxResult.Yes Then
                DeleteFileToWorkspace(filename)
                RemoveFileToAttachmentFiles(filename)
            End If
        End Sub

        ''' <summary>
        ''' Offers the attachment's short name as the default target, then copies the workspace file
        ''' there and overwrites any file already at the destination.
        ''' </summary>
        Public Sub DownloadAttachmentFile(filename As String)
            Dim fileDialog = GetSaveFileDialog(ResourcesUtil.GetString(STR_DOWNLOAD_FILE, LanguageSelection.Default) & "...", "*.*", "All File(s)|*.*", filename)

            If fileDialog.ShowDialog(Nothing) Then
                Dim destinationFileName = fileDialog.FileName
                DownloadFileFromWorkspace(filename, destinationFileName)
            End If
        End Sub

        ''' <summary>
        ''' Overwrite is enabled, so adding a name again replaces the workspace copy; the folder
        ''' returned by GetWorkspacePath must already exist.
        ''' </summary>
        Private Sub CopyFileToWorkspace(fullPathName As String)
            Dim shortName = System.IO.Path.GetFileName(fullPathName)
            System.IO.File.Copy(fullPathName, GetWorkspacePath() & System.IO.Path.DirectorySeparatorChar & shortName, True)
        End Sub

        Private Sub DeleteFileToWorkspace(fileName As String)
            System.IO.File.Delete(GetWorkspacePath() & System.IO.Path.DirectorySeparatorChar & fileName)
        End Sub

        Private Sub DownloadFileFromWorkspace(fileNameInWorkspace As String, destinationFileName As String)
            System.IO.File.Copy(GetWorkspacePath() & System.IO.Path.DirectorySeparatorChar & fileNameInWorkspace, destinationFileName, True)
        End Sub

        ''' <summary>
        ''' The list is edited in place and copied, then the field is set to Nothing and the copy is
        ''' assigned through the setter. Because the field is Nothing, the setter takes its
        ''' first-assignment branch and raises a notification even though the contents were already
        ''' updated, and listeners receive a new list instance.
        ''' </summary>
        Private Sub AddFileToAttachmentFiles(fileName As String)
            _AttachmentFiles.Add(fileName)
            Dim newAttachmentsFiles = New List(Of String)(_AttachmentFiles)
            _AttachmentFiles = Nothing
            AttachmentFiles = New List(Of String)(newAttachmentsFiles)
        End Sub

        ''' <summary>
        ''' Uses the same refresh as AddFileToAttachmentFiles; removing a name that is not in the
        ''' list still reassigns the list and notifies.
        ''' </summary>
        Private Sub RemoveFileToAttachmentFiles(fileName As String)
            _AttachmentFiles.Remove(fileName)
            Dim newAttachmentsFiles = New List(Of String)(_AttachmentFiles)
            _AttachmentFiles = Nothing
            AttachmentFiles = New List(Of String)(newAttachmentsFiles)
        End Sub

        ''' <summary>
        ''' CheckFileExists is off, so the user may type a new destination name; the dialog opens on
        ''' the given file name.
        ''' </summary>
        Private Function GetSaveFileDialog(title As String, defaultExt As String, filter As String, filename As String) As SaveFileDialog
            Dim dialog As New SaveFileDialog
            dialog.CheckPathExists = True
            dialog.CheckFileExists = False
            dialog.FilterIndex = 0
            dialog.Title = title
            dialog.DefaultExt = defaultExt
            dialog.Filter = filter
            dialog.FileName = filename
            Return dialog
        End Function

        ''' <summary>
        ''' Requires an existing file and allows only one selection, so FileName holds a single full
        ''' path.
        ''' </summary>
        Private Function GetOpenDialog(title As String, defaultExt As String, filter As String) As OpenFileDialog
            Dim loadFileDialog As New OpenFileDialog
            loadFileDialog.CheckPathExists = True
            loadFileDialog.CheckFileExists = True
            loadFileDialog.Title = title
            loadFileDialog.DefaultExt = defaultExt
            loadFileDialog.Filter = filter
            loadFileDialog.FilterIndex = 0
            loadFileDialog.Multiselect = False

            Return loadFileDialog
        End Function

        ''' <summary>
        ''' Matches by short name: a file counts as existing if the workspace folder holds that name
        ''' or the list already contains it. With no attachments listed, the result is False without
        ''' a check of the disk. Or evaluates both sides.
        ''' </summary>
        Private Function IsFileExistsInWorkspace(fullFileName As String) As Boolean
            Dim fileName = System.IO.Path.GetFileName(fullFileName)

            If AttachmentFiles.Count = 0 Then Return False

            Return System.IO.File.Exists(GetWorkspacePath() & System.IO.Path.DirectorySeparatorChar & fileName) _
                Or AttachmentFiles.Contains(fileName)
        End Function

        ''' <summary>
        ''' The layout is &lt;temp path&gt;GalviNor\INTEGRATION\&lt;version&gt;\&lt;process id&gt;,
        ''' and GetTempPath already ends with a separator. The process id gives each running
        ''' instance its own folder, so attachments copied by one process are not found by another.
        ''' File.Copy does not create directories, so this folder must exist before files are copied
        ''' into it.
        ''' </summary>
        Private Function GetWorkspacePath() As String
            Return System.IO.Path.GetTempPath & "GalviNor" & System.IO.Path.DirectorySeparatorChar & "INTEGRATION" & System.IO.Path.DirectorySeparatorChar & GetVersion() & System.IO.Path.DirectorySeparatorChar & System.Diagnostics.Process.GetCurrentProcess().Id
        End Function

        Private Function GetVersion() As String
            Dim executeAssembly = System.Reflection.Assembly.GetEntryAssembly
            If executeAssembly Is Nothing Then executeAssembly = System.Reflection.Assembly.GetExecutingAssembly
            Dim v = executeAssembly.GetName().Version
            Return String.Format("{0}.{1}.{2}.{3}", v.Major, v.Minor, v.Build, v.Revision)
        End Function

        ''' <summary>
        ''' Handles the base class's PropertyChanged, so it sees this class's own notifications.
        ''' Locking the network starts the design comparison calculation; unlocking does nothing
        ''' here.
        ''' </summary>
        Private Sub HandlePropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Handles MyBase.PropertyChanged
            Select Case e.PropertyName
                Case PROPERTY_ISLOCKED
                    If IsLocked Then
                        _DesignComparisonsTool.CalculateResults()
                    End If
            End Select
        End Sub

        ''' <summary>
        ''' AddEventHandlers and the TargetingTool setter attach this forwarder to the current
        ''' targeting tool.
        ''' </summary>
        Private Sub HandleTargetingToolPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
            NotifyPropertyChanged(PROPERTY_TARGETINGTOOL_PREFIX & e.PropertyName)
        End Sub

        ''' <summary>
        ''' Protected raisers for derived classes; after Dispose, the events have no subscribers.
        ''' </summary>
        Protected Sub OnBeginCalculating(ByVal e As System.EventArgs)
            RaiseEvent BeginCalculating(Me, e)
        End Sub

        Protected Sub OnEndCalculating(ByVal e As System.EventArgs)
            RaiseEvent EndCalculating(Me, e)
        End Sub

        '''<summary>
        ''' Implements the IDisposable.Dispose method and will clean up subobjects.
        '''</summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' disposedValue makes repeated calls do nothing. When disposing is True, the base is
            ' disposed first, then each tool, each network item and the dictionary, the design
            ' comparisons tool, the global dT and the targeting tool. RemoveEventHandlers runs
            ' before the tool fields are cleared, because it needs _TargetingTool to detach from
            ' it.
            If Not Me.disposedValue Then
                If disposing Then
                    MyBase.Dispose(disposing)
                    'dispose managed state (managed objects).
                    For Each oTools In Me.NetworkTools
                        oTools.Dispose()
                    Next
                    Me.NetworkTools.Clear()
                    If Me._NetworkItems IsNot Nothing Then
                        For Each oNetItem In Me._NetworkItems.Values
                            oNetItem.Dispose()
                        Next
                        Me._NetworkItems.Dispose()
                        Me._NetworkItems = Nothing
                    End If

                    If Me._DesignComparisonsTool IsNot Nothing Then
                        Me._DesignComparisonsTool.Dispose()
                    End If
                    Me._DesignComparisonsTool = Nothing

                    If Me._GlobalDt IsNot Nothing Then
                        Me._GlobalDt.Dispose()
                    End If
                    If Me._TargetingTool IsNot Nothing Then
                        Me._TargetingTool.Dispose()
                    End If
                End If

                'free unmanaged resources (unmanaged objects).
                'set large fields to null.
                RemoveEventHandlers()


                ' These are the hidden delegate fields behind the two events; setting them to
                ' Nothing drops all subscribers.
                BeginCalculatingEvent = Nothing
                EndCalculatingEvent = Nothing

                ' These fields are cleared even when disposing is False, so a disposed network
                ' returns Nothing from its tool, item and global dT properties.
                Me._DesignComparisonsTool = Nothing
                Me._TargetingTool = Nothing

                Me._NetworkItems = Nothing
                Me._GlobalDt = Nothing
            End If
            Me.disposedValue = True
        End Sub
#End Region 'Methods

    End Class
End Namespace
