' Wraps an IConnector model object as GoXam node data and keeps the node's Key equal to the
' object's GUID in both directions. An _IsUpdating flag stops each direction from re-triggering
' the other. Changes on the wrapped object arrive through OnDataPropertyChanged and refresh the
' node. GoXam property changes on the node go through OnPropertyChanged and push Key back onto the
' object. StreamNode handles StreamConnector data and also mirrors the connector's StreamGroupId
' with the node's SubGraphKey, using overrides of the two update methods guarded by its own flag.
Imports System.Xml.Linq
Imports GalviNor.Integration.Framework.Extensions.Linq
Imports GalviNor.Integration.Framework.BaseFramework.Model

Namespace HeatExchange.PinchII.GoXam
    Public Class Node
        Inherits Northwoods.GoXam.Model.GraphLinksModelNodeData(Of Guid)
        Implements ICopyableProperties
        Implements IDisposable

#Region "Data"
        ''' <summary>
        ''' The model object this node mirrors; it may be Nothing, which the handler, update and
        ''' dispose paths check for.
        ''' </summary>
        Private _Data As Model.IConnector
        Private _IsUpdating As Boolean = False
#End Region

#Region "Properties"
        Public Property Data As Model.IConnector
            Get
                Return (_Data)
            End Get
            Set(ByVal value As Model.IConnector)
                ' Reassigning an object equal to the current one does nothing: no handlers are
                ' rewired and no change is raised. Assigning Nothing always goes through.
                If value IsNot Nothing Then
                    If value.Equals(_Data) Then Return
                End If
                RemoveEventHandlers()
                Dim oldData As Model.IConnector = _Data
                _Data = value
                AddEventHandlers()
                ' Pulls the new object's GUID into Key.
                UpdateNodeProperties()
                RaisePropertyChanged("Data", oldData, value)
            End Set
        End Property
#End Region

#Region "Constructors"
        ''' <summary>
        ''' Leaves Data as Nothing, so Key keeps whatever value it is given until Data is assigned.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New(ByVal data As Model.IConnector)
            _Data = data
            AddEventHandlers()
            UpdateNodeProperties()
        End Sub

        ''' <summary>
        ''' Clones the data when present so the copy owns a separate object. Key is copied here, but
        ''' when data exists UpdateNodeProperties then sets Key from the clone's GUID.
        ''' </summary>
        Protected Sub New(copy As Node)
            If copy.Data IsNot Nothing Then _Data = CType(copy.Data.Clone(), Model.IConnector)
            Location = copy.Location
            Category = copy.Category
            IsLinkLabel = copy.IsLinkLabel
            IsSubGraph = copy.IsSubGraph
            IsSubGraphExpanded = copy.IsSubGraphExpanded
            Key = copy.Key
            SubGraphKey = copy.SubGraphKey
            Text = copy.Text
            WasSubGraphExpanded = copy.WasSubGraphExpanded
            AddEventHandlers()
            UpdateNodeProperties()
        End Sub
#End Region

        Private Sub AddEventHandlers()
            ' Removing first keeps the handler from being attached twice when this runs again for
            ' the same object.
            RemoveEventHandlers()
            If _Data IsNot Nothing Then
                AddHandler _Data.PropertyChanged, AddressOf OnDataPropertyChanged
            End If
        End Sub

#Region "Cloneable"
        Public Overrides Function Clone() As Object
            Return (New Node(Me))
        End Function
#End Region

#Region "Copyable"
        ''' <summary>
        ''' Shares the other node's data reference rather than cloning it, then copies each GoXam
        ''' field only where it differs. Returns False for anything that is not a Node.
        ''' </summary>
        Public Overridable Function CopyObjectProperties(ByVal otherObject As Object) As Boolean Implements ICopyableProperties.CopyObjectProperties
            Dim otherNode As Node = TryCast(otherObject, Node)
            If otherNode Is Nothing Then Return (False)
            RemoveEventHandlers()
            Me.Data = otherNode.Data
            AddEventHandlers()

            With otherNode
                If Me.Location <> .Location Then Me.Location = .Location
                If Me.Category <> .Category Then Me.Category = .Category
                If Me.IsLinkLabel <> .IsLinkLabel Then Me.IsLinkLabel = .IsLinkLabel
                If IsSubGraph <> otherNode.IsSubGraph Then IsSubGraph = otherNode.IsSubGraph
                If Me.IsSubGraphExpanded <> .IsSubGraphExpanded Then Me.IsSubGraphExpanded = .IsSubGraphExpanded
                ' Key is copied after Data, so this node ends with the other node's Key rather
                ' than the GUID just pulled by the Data setter.
                If Me.Key <> .Key Then Me.Key = .Key
                If Me.SubGraphKey <> .SubGraphKey Then Me.SubGraphKey = .SubGraphKey
                If Me.Text <> .Text Then Me.Text = .Text
                If Me.WasSubGraphExpanded <> .WasSubGraphExpanded Then Me.WasSubGraphExpanded = .WasSubGraphExpanded
            End With

            Return (True)
        End Function
#End Region

#Region "Object"
        ''' <summary>
        ''' Compares GoXam fields, including Key, but not Location or Data. Category and Text are
        ''' read with Equals on this side, so they must not be Nothing here.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Dim n As Node = TryCast(obj, Node)
            If n Is Nothing Then Return (False)
            If Not Me.Category.Equals(n.Category) Then Return False
            If Not Me.IsLinkLabel.Equals(n.IsLinkLabel) Then Return False
            If Not IsSubGraph.Equals(n.IsSubGraph) Then Return False
            If Not Me.IsSubGraphExpanded.Equals(n.IsSubGraphExpanded) Then Return False
            If Not Me.Key.Equals(n.Key) Then Return False
            If Not Me.SubGraphKey.Equals(n.SubGraphKey) Then Return False
            If Not Me.Text.Equals(n.Text) Then Return False
            If Not Me.WasSubGraphExpanded.Equals(n.WasSubGraphExpanded) Then Return False
            Return True
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return MyBase.GetHashCode()
        End Function
#End Region

#Region "Private"
        Private Sub RemoveEventHandlers()
            If _Data IsNot Nothing Then
                RemoveHandler _Data.PropertyChanged, AddressOf OnDataPropertyChanged
            End If
        End Sub

        ''' <summary>
        ''' Node-to-data direction: writes the GUID only when it differs from Key. It is Overridable
        ''' so that StreamNode can add the group id step.
        ''' </summary>
        Protected Overridable Sub UpdateDataProperties()
            If _IsUpdating Then Return

            _IsUpdating = True
            If _Data IsNot Nothing Then
                If _Data.GUID <> Key Then _Data.GUID = Key
            End If
            _IsUpdating = False
        End Sub

        ''' <summary>
        ''' Data-to-node direction: when data exists, Key is set from its GUID; with no data, Key is
        ''' left as it is.
        ''' </summary>
        Protected Overridable Sub UpdateNodeProperties()
            If _IsUpdating Then Return

            _IsUpdating = True
            If _Data IsNot Nothing Then Me.Key = _Data.GUID
            _IsUpdating = False
        End Sub

#End Region

#Region "XElement"
        Public Overrides Function MakeXElement(ByVal n As System.Xml.Linq.XName) As System.Xml.Linq.XElement
            Dim result As XElement = MyBase.MakeXElement(n)
            Return (result)
        End Function

        Public Overrides Sub LoadFromXElement(ByVal e As System.Xml.Linq.XElement)
            With e
                If .HasAttributes Then
                End If
            End With

            MyBase.LoadFromXElement(e)
        End Sub
#End Region

#Region "Events"
        ''' <summary>
        ''' Any property change on the wrapped object, whatever its name, re-pulls the node's
        ''' values.
        ''' </summary>
        Private Sub OnDataPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
            UpdateNodeProperties()
        End Sub
#End Region

#Region "PropertyChanged"
        ''' <summary>
        ''' Every GoXam change on the node first pushes its values into the data, then lets the base
        ''' raise the change.
        ''' </summary>
        Public Overrides Sub OnPropertyChanged(ByVal e As Northwoods.GoXam.Model.ModelChangedEventArgs)
            UpdateDataProperties()

            MyBase.OnPropertyChanged(e)
        End Sub
#End Region

#Region "IDisposable Support"
        Private disposedValue As Boolean ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            ' Unlike Link, the managed path disposes the data object itself. A node that took
            ' shared data through CopyObjectProperties therefore disposes that shared object too.
            If Not disposedValue Then
                If disposing Then
                    If _Data IsNot Nothing Then _Data.Dispose()
                End If
                _Data = Nothing
            End If
            Me.disposedValue = True
        End Sub

#Region " IDisposable Support "
        ' Do not change this code. 
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code. 
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

#End Region

    End Class

    ''' <summary>
    ''' A Node for StreamConnector data whose public constructors fix Category to "StreamNode", and
    ''' which keeps the connector's StreamGroupId matched with SubGraphKey.
    ''' </summary>
    Public Class StreamNode
        Inherits Node

        ''' <summary>
        ''' Separate from the base flag, which is private to Node; it guards only the group id step.
        ''' </summary>
        Private _IsUpdating As Boolean = False
        ''' <summary>
        ''' Unlike Node's parameterless form, this creates a fresh StreamConnector, so Key comes
        ''' from that connector's GUID.
        ''' </summary>
        Public Sub New()
            MyBase.New(New Model.StreamConnector)
            MyBase.Category = "StreamNode"
        End Sub
        Public Sub New(ByVal data As Model.StreamConnector)
            MyBase.New(data)
            MyBase.Category = "StreamNode"
        End Sub
        ''' <summary>
        ''' Category is not set here; the base copy constructor copies it from the source.
        ''' </summary>
        Protected Sub New(copy As StreamNode)
            MyBase.New(copy)
        End Sub

#Region "Cloneable"
        Public Overrides Function Clone() As Object
            Return (New StreamNode(Me))
        End Function
#End Region


        ''' <summary>
        ''' The base step runs first, so the GUID is pushed even when the data is not a
        ''' StreamConnector. Then the group id follows SubGraphKey: for example, moving the node
        ''' into a group with key G sets StreamGroupId to G.
        ''' </summary>
        Protected Overrides Sub UpdateDataProperties()
            MyBase.UpdateDataProperties()
            Dim sNode As Model.StreamConnector = TryCast(Data, Model.StreamConnector)
            If sNode Is Nothing Then Return

            If _IsUpdating Then Return

            _IsUpdating = True
            If sNode.StreamGroupId <> MyBase.SubGraphKey Then sNode.StreamGroupId = MyBase.SubGraphKey
            _IsUpdating = False
        End Sub
        ''' <summary>
        ''' The flag is raised before calling the base. If the base's Key assignment leads back into
        ''' UpdateDataProperties, the override then returns early instead of writing a stale
        ''' SubGraphKey into StreamGroupId before the group id is read below.
        ''' </summary>
        Protected Overrides Sub UpdateNodeProperties()
            If _IsUpdating Then Return

            _IsUpdating = True
            MyBase.UpdateNodeProperties()

            Dim sNode As Model.StreamConnector = TryCast(Data, Model.StreamConnector)
            ' The flag must also be cleared on this early return, or every later update on this
            ' node would be skipped.
            If sNode Is Nothing Then
                _IsUpdating = False
                Return
            End If

            ' The data wins here: the node's SubGraphKey is moved to the connector's group.
            If sNode.StreamGroupId <> MyBase.SubGraphKey Then MyBase.SubGraphKey = sNode.StreamGroupId
            _IsUpdating = False

        End Sub


    End Class
End Namespace
