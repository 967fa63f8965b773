' Keeps the outlet temperature of one unit and the inlet temperature of a following unit on the
' same hot or cold stream group in step. InitializeProperties resolves both unit ids against the
' network, finds each unit's unknowns calculator and its hot or cold stream, and looks up the
' stream group. It then refreshes the two unknown flags, pushes one temperature according to the
' bind direction and stores a path id. After that, PropertyChanged handlers on the network, both
' streams, the group and both calculators keep temperatures and flags current. Every setter that
' changes what is bound detaches handlers, re-runs InitializeProperties and reattaches, because
' handlers are found through the same fields that the re-run replaces.
Imports GalviNor.Integration.Framework.BaseFramework

Namespace HeatExchange.PinchII.Model
    Public Class TemperaturesBinder
        Inherits BaseEquipment

        ''' <summary>
        ''' Chooses which unit InitializeProperties fills when it applies the binding. None
        ''' pushes no temperature there. The event handlers below do not check this value.
        ''' </summary>
        Public Enum BindDirection
            ''' <summary>
            ''' None makes InitializeProperties skip every temperature push. In the one-stream cases
            ''' any other value enables the push, and it does not matter which of the two it is.
            ''' </summary>
            None = -1
            BindFromUnit1 = 0
            BindFromUnit2 = 1
        End Enum

#Region " Declarations "
        Private Const IsUnit1ToutUnknown_PropertyName As String = "IsUnit1ToutUnknown"
        Private Const IsUnit2TinUnknown_PropertyName As String = "IsUnit2TinUnknown"
        ''' <summary>
        ''' Only InitializeProperties reads this, and only the public constructor sets it. Binders
        ''' built by the protected or copy constructors keep None and never push a temperature on
        ''' initialization.
        ''' </summary>
        Private _BindDirection As BindDirection = BindDirection.None
        Private _DisposedValue As Boolean
        ''' <summary>
        ''' StopBinding clears this and RestartBinding sets it again. While it is false, the
        ''' handlers stop forwarding temperatures and refreshing the unknown flags.
        ''' HandleNetworkPropertyChanged and the InitialTemperature branch of
        ''' HandleStream1PropertyChanged do not check it.
        ''' </summary>
        Private _IsStarted As Boolean = True
        Private _IsUnit1ToutUnknown As Boolean
        Private _IsUnit2TinUnknown As Boolean
        ''' <summary>
        ''' Set around each push made by a stream handler. If that push raises a change back on
        ''' Stream1 or Stream2, the stream handlers return at once instead of sending it back the
        ''' other way.
        ''' </summary>
        Private _IsUpdatingTemperatures As Boolean = False
        Private _Network As ADesignNetwork
        ''' <summary>
        ''' Holds the value GetPathId returned at the end of the last InitializeProperties, or
        ''' whatever the PathId setter stored. PathIdHasChanged compares a fresh GetPathId against
        ''' it.
        ''' </summary>
        Private _PathId As Integer
        ''' <summary>
        ''' Normally Unit1's stream on the chosen side. When only Unit2's stream is found and it
        ''' sits after a merging or splitting point, InitializeProperties puts an upstream stream
        ''' here instead, so Stream1 handlers listen to that stream.
        ''' </summary>
        Private _Stream1 As Stream
        Private _Stream2 As Stream
        ''' <summary>
        ''' Looked up from Stream1's group id, or from Stream2's when Stream1 is missing.
        ''' </summary>
        Private _StreamGroup As StreamGroup
        Private _Unit1 As IUnit
        Private _Unit1Id As Guid
        Private _Unit2Id As Guid
        Private _Unit2 As IUnit
        Private _UnitsSide As HeatExchange.Stream.HotColdOrUndefined
        Private _UnknownCalculator1 As UnitUnknownCalculator
        Private _UnknownCalculator2 As UnitUnknownCalculator
#End Region

#Region " Properties "
        Public ReadOnly Property IsUnit1ToutUnknown As Boolean
            Get
                Return _IsUnit1ToutUnknown
            End Get
        End Property
        Public ReadOnly Property IsUnit2TinUnknown As Boolean
            Get
                Return _IsUnit2TinUnknown
            End Get
        End Property
        ''' <summary>
        ''' Excluded from XML serialization, unlike the ids and side. Handlers must be removed
        ''' before the assignment, because RemoveEventHandlers detaches from whatever the fields
        ''' reference at that moment; InitializeProperties then replaces those fields.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore>
        Public Property Network As ADesignNetwork
            Get
                Return _Network
            End Get
            Set(value As ADesignNetwork)
                'REMOVE EVENT HANDLERS
                RemoveEventHandlers()
                'SET NETWORK
                _Network = value
                'INITIALIZE PROPERTIES
                InitializeProperties()
                'ADD EVENT HANDLERS
                AddEventHandlers()
            End Set
        End Property
        Public Property PathId As Integer
            Get
                Return _PathId
            End Get
            Set(value As Integer)
                ' Only stores the value; nothing is walked or recomputed. PathIdHasChanged reports
                ' a change whenever the stored value differs from what GetPathId now yields.
                If value = _PathId Then Return
                _PathId = value
            End Set
        End Property
        Public ReadOnly Property StreamGroupId As Guid
            Get
                ' Guid.Empty until InitializeProperties finds a stream group, for instance before
                ' a network is set.
                If _StreamGroup Is Nothing Then Return Guid.Empty
                Return _StreamGroup.GUID
            End Get
        End Property
        Public ReadOnly Property Unit1 As IUnit
            Get
                Return _Unit1
            End Get
        End Property
        Public Property Unit1Id As Guid
            Get
                Return _Unit1Id
            End Get
            Set(value As Guid)
                ' A repeated value returns early, so no re-initialization or notification takes
                ' place. Otherwise the same remove, initialize, add order as the Network setter is
                ' kept.
                If value = _Unit1Id Then Return
                'REMOVE EVENT HANDLERS
                RemoveEventHandlers()
                'SET ID
                _Unit1Id = value
                'INITIALIZE PROPERTIES
                InitializeProperties()
                'ADD EVENT HANDLERS
                AddEventHandlers()
                'NOTIFY
                NotifyPropertyChanged("Unit1Id")
            End Set
        End Property
        Public ReadOnly Property Unit2 As IUnit
            Get
                Return _Unit2
            End Get
        End Property
        Public Property Unit2Id As Guid
            Get
                Return _Unit2Id
            End Get
            Set(value As Guid)
                If value = _Unit2Id Then Return
                'REMOVE EVENT HANDLERS
                RemoveEventHandlers()
                'SET ID
                _Unit2Id = value
                'INITIALIZE PROPERTIES
                InitializeProperties()
                'ADD EVENT HANDLERS
                AddEventHandlers()
                'NOTIFY
                NotifyPropertyChanged("Unit2Id")
            End Set
        End Property
        Public Property UnitsSide As HeatExchange.Stream.HotColdOrUndefined
            Get
                Return _UnitsSide
            End Get
            Set(value As HeatExchange.Stream.HotColdOrUndefined)
                ' Switching side makes InitializeProperties take the other stream from each
                ' calculator, which can also change the stream group. Unlike the constructor, this
                ' setter accepts Undefined, which leaves both streams unresolved.
                If value = _UnitsSide Then Return
                RemoveEventHandlers()
                _UnitsSide = value
                InitializeProperties()
                AddEventHandlers()
                NotifyPropertyChanged("UnitsSide")
            End Set
        End Property
#End Region

#Region " Constructors "
        Protected Sub New()
            MyBase.New()
            ' Attaches nothing here, since every source field is still Nothing and both handler
            ' methods skip Nothing fields.
            AddEventHandlers()
        End Sub
        Public Sub New(network As ADesignNetwork, unit1Id As Guid, unit2Id As Guid, unitsSide As HeatExchange.Stream.HotColdOrUndefined, bindDirection As BindDirection)
            Me.New()
            _Network = network
            _Unit1Id = unit1Id
            _Unit2Id = unit2Id
            _UnitsSide = unitsSide
            ' Undefined is refused because InitializeProperties only resolves streams for Hot or
            ' Cold.
            If unitsSide = HeatExchange.Stream.HotColdOrUndefined.Undefined Then Throw New ArgumentException("unitsSide must be Hot or Cold")
            _BindDirection = bindDirection
            ' Resolves units, streams and group and pushes the initial temperature.
            ' AddEventHandlers then hooks the objects just resolved.
            InitializeProperties()
            AddEventHandlers()
        End Sub
        ''' <summary>
        ''' The copy takes only the two unit ids and the side. Network, bind direction and all
        ''' resolved objects stay unset, so the clone attaches nothing until its Network is
        ''' assigned. Even then it pushes no temperature, because its direction is None.
        ''' </summary>
        Private Sub New(copy As TemperaturesBinder)
            MyBase.New(DirectCast(copy, IEquipment))
            _Unit1Id = copy.Unit1Id
            _Unit2Id = copy.Unit2Id
            _UnitsSide = copy.UnitsSide
            AddEventHandlers()
        End Sub
#End Region

#Region " Private Methods "
        ''' <summary>
        ''' Starts with RemoveEventHandlers, so calling it twice never subscribes a handler twice to
        ''' the same source.
        ''' </summary>
        Private Sub AddEventHandlers()
            'REMOVE
            RemoveEventHandlers()
            'NETWORK
            If (_Network IsNot Nothing) Then
                AddHandler _Network.PropertyChanged, AddressOf HandleNetworkPropertyChanged
            End If
            'STREAM1
            If (_Stream1 IsNot Nothing) Then
                AddHandler _Stream1.PropertyChanged, AddressOf HandleStream1PropertyChanged
            End If
            'STREAM2
            If (_Stream2 IsNot Nothing) Then
                AddHandler _Stream2.PropertyChanged, AddressOf HandleStream2PropertyChanged
            End If
            'STREAMGROUP
            If (_StreamGroup IsNot Nothing) Then
                AddHandler _StreamGroup.PropertyChanged, AddressOf HandleStreamGroupPropertyChanged
            End If
            'UNITKNOWNCALCULATOR1
            If (_UnknownCalculator1 IsNot Nothing) Then
                AddHandler _UnknownCalculator1.PropertyChanged, AddressOf HandleUnknownCalculator1PropertyChanged
            End If
            'UNITKNOWNCALCULATOR2
            If (_UnknownCalculator2 IsNot Nothing) Then
                AddHandler _UnknownCalculator2.PropertyChanged, AddressOf HandleUnknownCalculator2PropertyChanged
            End If
        End Sub
        ''' <summary>
        ''' Only detaches from the objects the fields currently reference. It must run before any of
        ''' those fields is reassigned, or the old objects keep calling this binder.
        ''' </summary>
        Private Sub RemoveEventHandlers()
            'NETWORK
            If (_Network IsNot Nothing) Then
                RemoveHandler _Network.PropertyChanged, AddressOf HandleNetworkPropertyChanged
            End If
            'STREAM1
            If (_Stream1 IsNot Nothing) Then
                RemoveHandler _Stream1.PropertyChanged, AddressOf HandleStream1PropertyChanged
            End If
            'STREAM2
            If (_Stream2 IsNot Nothing) Then
                RemoveHandler _Stream2.PropertyChanged, AddressOf HandleStream2PropertyChanged
            End If
            'STREAMGROUP
            If (_StreamGroup IsNot Nothing) Then
                RemoveHandler _StreamGroup.PropertyChanged, AddressOf HandleStreamGroupPropertyChanged
            End If
            'UNITKNOWNCALCULATOR1
            If (_UnknownCalculator1 IsNot Nothing) Then
                RemoveHandler _UnknownCalculator1.PropertyChanged, AddressOf HandleUnknownCalculator1PropertyChanged
            End If
            'UNITKNOWNCALCULATOR2
            If (_UnknownCalculator2 IsNot Nothing) Then
                RemoveHandler _UnknownCalculator2.PropertyChanged, AddressOf HandleUnknownCalculator2PropertyChanged
            End If
        End Sub
#End Region

#Region " Public Methods "
        Public Overrides Function Clone() As Object
            Return New TemperaturesBinder(Me)
        End Function
        ''' <summary>
        ''' Return if the Stream Group attached to this TemperaturesBinder crosses the path of the StreamConnector
        ''' </summary>
        ''' <param name="streamConnector">A valid  StreamConnector</param>
        ''' <returns>True if the Stream Group crosses the path, False otherwise</returns>
        Public Function CrossesPath(streamConnector As StreamConnector) As Boolean
            ' Walks the same upstream routes as GetPathId and returns True as soon as a visited
            ' stream starts or ends at the connector.
            If streamConnector Is Nothing Then Throw New ArgumentNullException("streamConnector")
            Dim previousStreams As List(Of Stream) = Nothing
            Dim currentStream As Stream = Nothing
            ' Both units: walk back from Stream2, following only the first previous stream at each
            ' step, until Stream1 is reached. Both end streams are tested. Running out of previous
            ' streams first returns False.
            If Unit1 IsNot Nothing AndAlso Unit2 IsNot Nothing Then
                currentStream = _Stream2
                Do
                    If currentStream.From = streamConnector.GUID OrElse currentStream.To = streamConnector.GUID Then
                        Return True
                    End If
                    If currentStream.GUID = _Stream1.GUID Then Exit Do
                    previousStreams = DirectCast(_Network.FindPreviousStreams(currentStream), List(Of Stream))
                    If previousStreams.Count = 0 Then Return False
                    currentStream = previousStreams(0)
                Loop
            ElseIf Unit1 IsNot Nothing Then
                Dim lastStream As Stream = _Network.FindLastStream(_Stream1.StreamGroupId)
                currentStream = lastStream
                Do
                    If currentStream.From = streamConnector.GUID OrElse currentStream.To = streamConnector.GUID Then
                        Return True
                    End If
                    If currentStream.GUID = _Stream1.GUID Then Exit Do
                    previousStreams = DirectCast(_Network.FindPreviousStreams(currentStream), List(Of Stream))
                    If previousStreams.Count = 0 Then Return False
                    currentStream = previousStreams(0)
                Loop
            ElseIf Unit2 IsNot Nothing Then
                Dim firstStream As Stream = _Network.FindFirstStream(_Stream2.StreamGroupId)
                currentStream = _Stream2
                Do
                    If currentStream Is Nothing Then Exit Do
                    If currentStream.From = streamConnector.GUID OrElse currentStream.To = streamConnector.GUID Then
                        Return True
                    End If
                    If currentStream.GUID = firstStream.GUID Then Exit Do
                    If Network.IsMergingPoint(currentStream.From) Then Exit Do
                    previousStreams = DirectCast(_Network.FindPreviousStreams(currentStream), List(Of Stream))
                    If previousStreams.Count = 0 Then Return False
                    currentStream = previousStreams(0)
                Loop
            End If
            Return False
        End Function
        Protected Overrides Sub Dispose(disposing As Boolean)
            If Not _DisposedValue Then
                If (disposing) Then
                    _IsUnit1ToutUnknown = False
                    _IsUnit2TinUnknown = False
                    NotifyPropertyChanged(IsUnit1ToutUnknown_PropertyName)
                    NotifyPropertyChanged(IsUnit2TinUnknown_PropertyName)
                    'REMOVE HANDLERS
                    RemoveEventHandlers()
                End If
                'SET NOTHING
                _StreamGroup = Nothing
                _UnknownCalculator1 = Nothing
                _UnknownCalculator2 = Nothing
                _Stream1 = Nothing
                _Stream2 = Nothing
                _Unit1 = Nothing
                _Unit2 = Nothing
                _Network = Nothing
            End If
            _DisposedValue = True
        End Sub
        Public Overrides Sub Dispose()
            Dispose(True)
            ' This code added by Visual Basic to correctly implement the disposable pattern.
            GC.SuppressFinalize(Me)
        End Sub
        Public Overrides Function Equals(other As Object) As Boolean
            Dim otherBinder As TemperaturesBinder = TryCast(other, TemperaturesBinder)
            If otherBinder Is Nothing Then Return False
            If Unit1Id <> otherBinder.Unit1Id Then Return False
            If Unit2Id <> otherBinder.Unit2Id Then Return False
            If UnitsSide <> otherBinder.UnitsSide Then Return False
            Return MyBase.Equals(other)
        End Function
        Public Overrides Function GetHashCode() As Integer
            Dim retval As Integer = MyBase.GetHashCode()
            retval = retval Xor Unit1Id.GetHashCode()
            retval = retval Xor Unit2Id.GetHashCode()
            retval = retval Xor UnitsSide.GetHashCode()
            Return retval
        End Function
        ''' <summary>
        ''' Return the HashCode of all Guids between the StreamGroup of Unit1 to the StreamGroup of Unit2
        ''' </summary>
        Private Function GetPathId() As Integer
            Dim retval As Integer = 0
            Dim previousStreams As List(Of Stream) = Nothing
            Dim currentStream As Stream = Nothing
            If Unit1 IsNot Nothing AndAlso Unit2 IsNot Nothing Then
                currentStream = _Stream2
                Do
                    If currentStream.GUID = _Stream1.GUID Then Exit Do
                    previousStreams = DirectCast(_Network.FindPreviousStreams(currentStream), List(Of Stream))
                    If previousStreams.Count = 0 Then Return 0
                    Dim previousStream As Stream = previousStreams(0)
                    currentStream = previousStream
                    retval = retval Xor previousStream.GUID.GetHashCode()
                Loop
            ElseIf Unit1 IsNot Nothing Then
                Dim lastStream As Stream = _Network.FindLastStream(_Stream1.StreamGroupId)
                currentStream = lastStream
                Do
                    If currentStream.GUID = _Stream1.GUID Then Exit Do
                    previousStreams = DirectCast(_Network.FindPreviousStreams(currentStream), List(Of Stream))
                    If previousStreams.Count = 0 Then Return 0
                    Dim previousStream As Stream = previousStreams(0)
                    currentStream = previousStream
                    retval = retval Xor previousStream.GUID.GetHashCode()
                Loop
            ElseIf Unit2 IsNot Nothing Then
                Dim firstStream As Stream = _Network.FindFirstStream(_Stream2.StreamGroupId)
                currentStream = _Stream2
                Do
                    If currentStream Is Nothing Then Exit Do
                    If currentStream.GUID = firstStream.GUID Then Exit Do
                    If Network.IsMergingPoint(currentStream.From) Then Exit Do
                    previousStreams = DirectCast(_Network.FindPreviousStreams(currentStream), List(Of Stream))
                    If previousStreams.Count = 0 Then Return 0
                    Dim previousStream As Stream = previousStreams(0)
                    currentStream = previousStream
                    retval = retval Xor previousStream.GUID.GetHashCode()
                Loop
            End If
            Return retval
        End Function
        ''' <summary>
        ''' Setters and the network handler call this between RemoveEventHandlers and
        ''' AddEventHandlers. A direct call replaces the stream, group and calculator fields without
        ''' moving subscriptions, so callers must follow the same order.
        ''' </summary>
        Public Sub InitializeProperties()
            ' Without a network, nothing is resolved and the previous fields and flags are left as
            ' they were.
            If _Network Is Nothing Then Return
            ' Cleared so that a failed lookup below leaves Nothing rather than an object from an
            ' earlier binding. The units are refilled through TryGetValue.
            _Stream1 = Nothing
            _Stream2 = Nothing
            _StreamGroup = Nothing
            _UnknownCalculator1 = Nothing
            _UnknownCalculator2 = Nothing
            _Network.NetworkItems.TryGetValue(Unit1Id, _Unit1)
            _Network.NetworkItems.TryGetValue(Unit2Id, _Unit2)
            If _Unit1 IsNot Nothing Then
                _UnknownCalculator1 = _Network.FindUnknownsCalculatorByIUnitId(_Unit1.GUID)
            End If
            If _Unit2 IsNot Nothing Then
                _UnknownCalculator2 = _Network.FindUnknownsCalculatorByIUnitId(_Unit2.GUID)
            End If
            ' Undefined matches no case and leaves both streams Nothing, so no group or
            ' temperature push follows.
            Select Case _UnitsSide
                Case HeatExchange.Stream.HotColdOrUndefined.Hot
                    If _UnknownCalculator1 IsNot Nothing Then
                        _Stream1 = _UnknownCalculator1.GetHotStream()
                    End If
                    If _UnknownCalculator2 IsNot Nothing Then
                        _Stream2 = _UnknownCalculator2.GetHotStream()
                    End If
                Case HeatExchange.Stream.HotColdOrUndefined.Cold
                    If _UnknownCalculator1 IsNot Nothing Then
                        _Stream1 = _UnknownCalculator1.GetColdStream()
                    End If
                    If _UnknownCalculator2 IsNot Nothing Then
                        _Stream2 = _UnknownCalculator2.GetColdStream()
                    End If
            End Select
            If _Stream1 IsNot Nothing Then
                _Network.NetworkItems.TryGetValue(_Stream1.StreamGroupId, _StreamGroup)
            ElseIf _Stream2 IsNot Nothing Then
                _Network.NetworkItems.TryGetValue(_Stream2.StreamGroupId, _StreamGroup)
            End If
            ' The flags are recomputed only when a group is found; otherwise they keep their
            ' earlier values.
            If _StreamGroup IsNot Nothing Then
                If _UnknownCalculator1 IsNot Nothing Then
                    _IsUnit1ToutUnknown = _UnknownCalculator1.IsToutUnknown(_StreamGroup.GUID)
                    NotifyPropertyChanged(IsUnit1ToutUnknown_PropertyName)
                End If
                If _UnknownCalculator2 IsNot Nothing Then
                    _IsUnit2TinUnknown = _UnknownCalculator2.IsTinUnknown(_StreamGroup.GUID)
                    NotifyPropertyChanged(IsUnit2TinUnknown_PropertyName)
                End If
            End If
            ' Both streams: BindFromUnit1 copies Stream2's initial temperature, for example 80,
            ' into Unit1's outlet on Stream1. BindFromUnit2 copies Stream1's final temperature
            ' into Unit2's inlet on Stream2.
            If _Stream1 IsNot Nothing AndAlso _Stream2 IsNot Nothing Then
                Select Case _BindDirection
                    Case BindDirection.BindFromUnit1
                        _UnknownCalculator1.SetStreamTout(_Stream1, DirectCast(_Stream2.InitialTemperature.Clone(), GalviNor.Units.Temperature))
                    Case BindDirection.BindFromUnit2
                        _UnknownCalculator2.SetStreamTin(_Stream2, DirectCast(_Stream1.FinalTemperature.Clone(), GalviNor.Units.Temperature))
                End Select
            ElseIf _Stream1 IsNot Nothing Then
                If _BindDirection <> BindDirection.None Then
                    _UnknownCalculator1.SetStreamTout(_Stream1, DirectCast(_StreamGroup.FinalTemperature.Clone(), GalviNor.Units.Temperature))
                End If
            ElseIf _Stream2 IsNot Nothing Then
                ' After a merging point, Stream1 becomes the single stream in front of Stream2,
                ' and Unit2's inlet follows that stream's initial temperature.
                If IsUnit2FollowingMergingPoint() Then
                    Dim previousStreams As List(Of Stream) = _Network.FindPreviousStreams(_Stream2)
                    If previousStreams.Count <> 1 Then
                        Throw New Exception("Un unit doit uniquement être précédé d'une stream")
                    End If
                    _Stream1 = previousStreams(0)
                    If _BindDirection <> BindDirection.None Then
                        _UnknownCalculator2.SetStreamTin(_Stream2, DirectCast(_Stream1.InitialTemperature.Clone(), GalviNor.Units.Temperature))
                    End If
                ElseIf IsUnit2FollowingSplittingPoint() Then
                    Dim previousStreams As List(Of Stream) = _Network.FindPreviousStreams(_Stream2)
                    If previousStreams.Count <> 1 Then
                        Throw New Exception("Un unit doit uniquement être précédé d'une stream")
                    End If
                    _Stream1 = previousStreams(0)
                    Dim previousPreviousStreams As List(Of Stream) = _Network.FindPreviousStreams(_Stream1)
                    _Stream1 = previousPreviousStreams(0)
                    If _BindDirection <> BindDirection.None Then
                        _UnknownCalculator2.SetStreamTin(_Stream2, DirectCast(_Stream1.InitialTemperature.Clone(), GalviNor.Units.Temperature))
                    End If
                Else
                    ' Otherwise Unit2's inlet takes the group's initial temperature.
                    If _BindDirection <> BindDirection.None Then
                        _UnknownCalculator2.SetStreamTin(_Stream2, DirectCast(_StreamGroup.InitialTemperature.Clone(), GalviNor.Units.Temperature))
                    End If
                End If
            End If
            ' Stored last so that PathIdHasChanged compares against the path as resolved by this
            ' call.
            _PathId = GetPathId()
        End Sub
        ''' <summary>
        ''' True only when Unit2 is resolved, Stream2 has exactly one previous stream, and that
        ''' stream starts at a merging point.
        ''' </summary>
        Private Function IsUnit2FollowingMergingPoint() As Boolean
            If Unit2 Is Nothing Then Return False
            Dim previousStreams As List(Of Stream) = _Network.FindPreviousStreams(_Stream2)
            If previousStreams.Count <> 1 Then
                Return False
            End If
            Return _Network.IsMergingPoint(previousStreams(0).From)
        End Function
        Private Function IsUnit2FollowingSplittingPoint() As Boolean
            If Unit2 Is Nothing Then Return False
            Dim previousStreams As List(Of Stream) = _Network.FindPreviousStreams(_Stream2)
            If previousStreams.Count <> 1 Then
                Return False
            End If
            Return _Network.IsSplittingPoint(previousStreams(0).From)
        End Function
        Public Function PathIdHasChanged() As Boolean
            Dim currentPathId As Integer = GetPathId()
            If _PathId <> currentPathId Then Return True
            Return False
        End Function
        ''' <summary>
        ''' Only re-enables forwarding. Values that changed while stopped are not pushed until their
        ''' source changes again.
        ''' </summary>
        Public Sub RestartBinding()
            _IsStarted = True
        End Sub
        Public Sub StopBinding()
            _IsStarted = False
        End Sub
        Public Overrides Function ToString() As String
            Dim unit1Name As String = "---"
            If Unit1 IsNot Nothing Then unit1Name = Unit1.Name
            Dim unit2Name As String = "---"
            If Unit2 IsNot Nothing Then unit2Name = Unit2.Name
            Return String.Format("Unit1={0}  , Unit2={1}", unit1Name, unit2Name)
        End Function
#End Region

#Region " Event Handlers "
        ''' <summary>
        ''' Every network property change triggers this check, whatever its name. Rebuilding happens
        ''' only when a bound stream has left NetworkItems. One rebuild re-resolves both streams, so
        ''' the handler returns after the first.
        ''' </summary>
        Private Sub HandleNetworkPropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs)
            If _Stream1 IsNot Nothing Then
                If Not _Network.NetworkItems.ContainsKey(_Stream1.GUID) Then
                    RemoveEventHandlers()
                    _Stream1 = Nothing
                    InitializeProperties()
                    AddEventHandlers()
                    Return
                End If
            End If
            If _Stream2 IsNot Nothing Then
                If Not _Network.NetworkItems.ContainsKey(_Stream2.GUID) Then
                    RemoveEventHandlers()
                    _Stream2 = Nothing
                    InitializeProperties()
                    AddEventHandlers()
                    Return
                End If
            End If
        End Sub
        ''' <summary>
        ''' Forwards from Unit1's side to Unit2's inlet. Without Unit2's calculator there is nowhere
        ''' to push, so the handler returns.
        ''' </summary>
        Private Sub HandleStream1PropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs)
            If _IsUpdatingTemperatures Then Return
            If _UnknownCalculator2 Is Nothing Then Return
            Select Case e.PropertyName
                Case "FinalTemperature"
                    If Not _IsStarted Then Return
                    If _Stream2 IsNot Nothing Then
                        _IsUpdatingTemperatures = True
                        _UnknownCalculator2.SetStreamTin(_Stream2, DirectCast(_Stream1.FinalTemperature.Clone(), GalviNor.Units.Temperature))
                        _IsUpdatingTemperatures = False
                    End If
                ' After a merging point, Stream1 is the single stream ahead of Unit2. Its initial
                ' temperature becomes both Unit2's inlet and its own final temperature, so it
                ' carries no change. The flag keeps that FinalTemperature change from re-running
                ' the branch above.
                Case "InitialTemperature"
                    If IsUnit2FollowingMergingPoint() Then
                        _IsUpdatingTemperatures = True
                        _UnknownCalculator2.SetStreamTin(_Stream2, DirectCast(_Stream1.InitialTemperature.Clone(), GalviNor.Units.Temperature))
                        _Stream1.FinalTemperature = DirectCast(_Stream1.InitialTemperature.Clone(), GalviNor.Units.Temperature)
                        _IsUpdatingTemperatures = False
                    End If
            End Select
        End Sub
        ''' <summary>
        ''' Forwards the reverse way: Stream2's initial temperature becomes Unit1's outlet on
        ''' Stream1.
        ''' </summary>
        Private Sub HandleStream2PropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs)
            If _IsUpdatingTemperatures Then Return
            If Not _IsStarted Then Return
            If _UnknownCalculator1 Is Nothing Then Return
            Select Case e.PropertyName
                Case "InitialTemperature"
                    If _Stream1 IsNot Nothing Then
                        _IsUpdatingTemperatures = True
                        _UnknownCalculator1.SetStreamTout(_Stream1, DirectCast(_Stream2.InitialTemperature.Clone(), GalviNor.Units.Temperature))
                        _IsUpdatingTemperatures = False
                    End If
            End Select
        End Sub
        ''' <summary>
        ''' Mirrors the one-stream cases of InitializeProperties. In the splitting-point case
        ''' Stream1 is set, so a change to the group's initial temperature is not applied here.
        ''' </summary>
        Private Sub HandleStreamGroupPropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs)
            If Not _IsStarted Then Return
            Select Case e.PropertyName
                Case "InitialTemperature"
                    If Not IsUnit2FollowingMergingPoint() Then
                        If _Stream1 Is Nothing AndAlso _Stream2 IsNot Nothing Then
                            _UnknownCalculator2.SetStreamTin(_Stream2, DirectCast(_StreamGroup.InitialTemperature.Clone(), GalviNor.Units.Temperature))
                        End If
                    End If
                Case "FinalTemperature"
                    If _Stream1 IsNot Nothing AndAlso _Stream2 Is Nothing Then
                        _UnknownCalculator1.SetStreamTout(_Stream1, DirectCast(_StreamGroup.FinalTemperature.Clone(), GalviNor.Units.Temperature))
                    End If
            End Select
        End Sub
        ''' <summary>
        ''' Refreshes the flag only when the calculator reports a change to "Unknowns".
        ''' </summary>
        Private Sub HandleUnknownCalculator1PropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs)
            If _StreamGroup Is Nothing Then Return
            If Not _IsStarted Then Return
            Select Case e.PropertyName
                Case "Unknowns"
                    _IsUnit1ToutUnknown = _UnknownCalculator1.IsToutUnknown(_StreamGroup.GUID)
                    NotifyPropertyChanged(IsUnit1ToutUnknown_PropertyName)
            End Select
        End Sub
        Private Sub HandleUnknownCalculator2PropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs)
            If _StreamGroup Is Nothing Then Return
            If Not _IsStarted Then Return
            Select Case e.PropertyName
                Case "Unknowns"
                    _IsUnit2TinUnknown = _UnknownCalculator2.IsTinUnknown(_StreamGroup.GUID)
                    NotifyPropertyChanged(IsUnit2TinUnknown_PropertyName)
            End Select
        End Sub
#End Region

    End Class
End Namespace
