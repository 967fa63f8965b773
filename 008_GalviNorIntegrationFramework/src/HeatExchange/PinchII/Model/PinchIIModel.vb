' Keeps the model's networks in one collection and exposes it two ways. A shared
' ManualSerialization flag decides which way works: when the flag is set, Equipments reads as
' Nothing and ignores writes, and only then may Networks be assigned. Edit operations find a
' network by name or Guid, change or remove it, dispose removed networks, and then raise
' EquipmentChanged. GetRetrofitNetworks follows InitialNetworkId links recursively to gather every
' retrofit network derived, directly or indirectly, from a given network.
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Util


Namespace HeatExchange.PinchII.Model
    Public Class PinchIIModel
        Inherits AEquipmentsModel
        Implements ICloneable

        Private Const PROPERTY_IS_LOCKED As String = "IsLocked"

#Region "member variables"
        ''' <summary>
        ''' Starts as an empty collection. The methods still guard against Nothing because the
        ''' setters can replace it.
        ''' </summary>
        Protected _Networks As Networks = New Networks()
        ''' <summary>
        ''' Shared, so one SetManualSerialization call changes the behaviour of Equipments and
        ''' Networks for every model instance until it is reset.
        ''' </summary>
        Protected Shared ManualSerialization As Boolean = False
#End Region

#Region "properties"
        ''' <summary>
        ''' gives access to the model networks 
        ''' </summary>
        Public Overrides Property Equipments As GalviNor.Integration.Framework.BaseFramework.BaseEquipmentList
            Get
                ' Returns Nothing while manual serialization is on.
                If ManualSerialization Then Return Nothing
                Return _Networks
            End Get
            Set(ByVal value As GalviNor.Integration.Framework.BaseFramework.BaseEquipmentList)
                If ManualSerialization Then Exit Property
                _Networks = value
            End Set
        End Property

        ''' <summary>
        ''' gives access to the model networks 
        ''' </summary>
        Public Property Networks As Networks
            Get
                Return _Networks
            End Get
            Set(ByVal value As Networks)
                ' Throws unless manual serialization is on. Reading is always allowed.
                If ManualSerialization = False Then Throw New InvalidOperationException("Networks property cannot be access outside of serialization.")
                _Networks = value
            End Set
        End Property

#End Region

#Region "Constructor/destructor"
        Public Sub New()
            AddEventHandlers()
        End Sub

        Public Sub New(ByVal Copy As PinchIIModel)
            Me.New()
            ' When ManualSerialization is on, Copy.Equipments is Nothing, the type test fails, and
            ' the copy keeps the empty collection created by Me.New().
            If TypeOf (Copy.Equipments) Is Networks Then _Networks = TryCast(Copy.Equipments, Networks).Clone
            AddEventHandlers()
        End Sub

        Private Sub AddEventHandlers()
            RemoveEventHandlers()
        End Sub

        Private Sub RemoveEventHandlers()
        End Sub
#End Region

#Region "methods"

        Public Function Clone() As Object Implements ICloneable.Clone
            Return New PinchIIModel(Me)
        End Function

        Public Overrides Function Contains(ByVal NetworkName As String) As Boolean
            ' A missing collection is treated as holding no networks.
            If _Networks Is Nothing Then Return False
            Return _Networks.Contains(NetworkName)
        End Function

        Public Overrides Sub DeleteEquipment(ByVal Name As String)
            If _Networks Is Nothing Then Exit Sub
            Dim network As ANetwork = _Networks.Find(Name)
            If network Is Nothing Then Exit Sub
            ' The network is removed first, then disposed, and only then is the Removed event
            ' raised with the name passed in.
            _Networks.Remove(network)
            network.Dispose()
            OnEquipmentChanged(New EquipmentChangedEventArgs(Name, EquipmentChanged.Removed))
        End Sub

        Public Function GetRetrofitNetworks(ByVal baseNetworkId As Guid) As IEnumerable(Of RetrofitNetwork)
            ' First pass keeps only retrofit networks whose InitialNetworkId equals the given id.
            ' Other network types are skipped.
            Dim retrofitNetworks As New List(Of RetrofitNetwork)
            For Each baseRN As ANetwork In _Networks
                Dim rn As RetrofitNetwork = TryCast(baseRN, RetrofitNetwork)
                If rn Is Nothing Then
                    Continue For
                End If
                If rn.InitialNetworkId = baseNetworkId Then
                    retrofitNetworks.Add(rn)
                End If
            Next
            Dim newRetrofitNetwork As New List(Of RetrofitNetwork)
            ' Each direct child is searched for its own children. For A <- B <- C, asking for A
            ' returns [B, C], with direct children before deeper ones. The links must not form a
            ' cycle, or the recursion never ends.
            For Each rn As RetrofitNetwork In retrofitNetworks
                newRetrofitNetwork.AddRange(GetRetrofitNetworks(rn.GUID))
            Next
            retrofitNetworks.AddRange(newRetrofitNetwork)
            Return retrofitNetworks
        End Function

        Public Sub RemoveNetwork(ByVal networkId As Guid)
            ' Missing ids and items that are not ANetwork both exit with no event.
            Dim network As ANetwork = TryCast(_Networks.Find(networkId), ANetwork)
            If network Is Nothing Then Exit Sub
            _Networks.Remove(network)
            network.Dispose()
            ' network.Name is read after Dispose, so the name must remain readable on a disposed
            ' network.
            OnEquipmentChanged(New EquipmentChangedEventArgs(network.Name, EquipmentChanged.Removed))
        End Sub

        ''' <summary>
        ''' Renames a given equipment
        ''' </summary>
        Public Overrides Sub RenameEquipment(ByVal OldName As String, ByVal NewName As String)
            ' Every failure exits silently with no event. Renaming to the current name also exits
            ' here, because Contains(NewName) is already true.
            If _Networks Is Nothing Then Exit Sub
            If _Networks.Contains(NewName) Then Exit Sub
            If IsNullOrEmptyString(NewName) Then Exit Sub
            Dim network As ANetwork = _Networks.Find(OldName)
            If network Is Nothing Then Exit Sub
            network.Name = NewName
            OnEquipmentChanged(New EquipmentChangedEventArgs(network, EquipmentChanged.Renamed))
        End Sub

        ''' <summary>
        ''' Updates a given equipment
        ''' </summary>
        Public Overrides Sub UpdateEquipment(ByVal Equipment As BaseEquipment)
            If _Networks Is Nothing Then Exit Sub
            If Equipment Is Nothing Then Exit Sub
            Dim list As BaseEquipmentList = _Networks
            ' A known Guid only raises the event. An unknown one is first added, and both cases
            ' raise Updated.
            If list.Contains(Equipment.GUID) Then
                OnEquipmentChanged(New EquipmentChangedEventArgs(Equipment, EquipmentChanged.Updated))
            Else
                list.Add(Equipment)
                OnEquipmentChanged(New EquipmentChangedEventArgs(Equipment, EquipmentChanged.Updated))
            End If
        End Sub

        Public Overrides Function ValidateAll(Optional ByVal ErrorStack As System.Collections.Generic.Stack(Of ValidationItem) = Nothing) As System.Collections.Generic.Stack(Of ValidationItem)
            Return Nothing
        End Function

        Public Overloads Shared Sub SetManualSerialization(ByVal Value As Boolean)
            ' Sets the shared flag read by Equipments and Networks for all instances.
            ManualSerialization = Value
        End Sub
#End Region

        Protected Overloads Overrides Sub OnEquipmentChanged(ByVal e As EquipmentChangedEventArgs)
            MyBase.OnEquipmentChanged(e)
            ' Handlers are set up again after each change notification.
            AddEventHandlers()
        End Sub
    End Class
End Namespace
