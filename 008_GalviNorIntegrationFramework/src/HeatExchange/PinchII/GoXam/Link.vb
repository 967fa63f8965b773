' Wraps an IGraphLink model object as GoXam link data and keeps the two in step in both
' directions. Changes on the wrapped object arrive through OnDataPropertyChanged, which copies its
' From, To and GUID onto the link. GoXam property changes on the link go through
' OnPropertyChanged, which pushes From, To and Key back onto the object. A shared _IsUpdating flag
' stops each direction from re-triggering the other. The Guid Key is written to and read from XML
' beside the base class's attributes.
Imports System.Xml.Linq
Imports GalviNor.Integration.Framework.Extensions.Linq
Imports GalviNor.Integration.Framework.BaseFramework.Model

Namespace HeatExchange.PinchII.GoXam
    Public Class Link
        Inherits Northwoods.GoXam.Model.GraphLinksModelLinkData(Of Guid, String)
        Implements ICopyableProperties
        Implements IDisposable

#Region "Data"
        ''' <summary>
        ''' The model object this link mirrors; its PropertyChanged event is subscribed while it is
        ''' held.
        ''' </summary>
        Private _Data As Model.IGraphLink
        ''' <summary>
        ''' Set while one direction of synchronisation is writing, so that change notifications
        ''' caused by those writes do not start the opposite copy.
        ''' </summary>
        Private _IsUpdating As Boolean = False
        Private _Key As Guid
#End Region

#Region "Properties"
        Public Property Data As Model.IGraphLink
            Get
                Return (_Data)
            End Get
            Set(ByVal value As Model.IGraphLink)
                ' Detach from the old object first so its events no longer reach this link, then
                ' attach to the new one and pull its endpoints and GUID onto the link.
                RemoveEventHandlers()
                Dim oldData As Model.IGraphLink = _Data
                _Data = value
                AddEventHandlers()
                UpdateLinkProperties()
                RaisePropertyChanged("Data", oldData, value)

            End Set
        End Property

        ''' <summary>
        ''' Shadows the base Key with a Guid backing field, and raises a change only when the value
        ''' actually differs.
        ''' </summary>
        Public Shadows Property Key As Guid
            Get
                Return (_Key)
            End Get
            Set(value As Guid)
                If value <> _Key Then
                    Dim oldKey As Guid = _Key
                    _Key = value
                    RaisePropertyChanged("Key", oldKey, value)
                End If
            End Set
        End Property

#End Region

#Region "Constructors"
        ''' <summary>
        ''' Wraps a fresh Stream object, but unlike the other constructors it does not pull From, To
        ''' or Key from it, so they keep their defaults.
        ''' </summary>
        Public Sub New()
            _Data = New Model.Stream
            AddEventHandlers()
        End Sub

        Public Sub New(ByVal data As Model.IGraphLink)
            _Data = data
            AddEventHandlers()
            UpdateLinkProperties()
        End Sub

        ''' <summary>
        ''' The data is cloned so the copy does not share the source's model object. The GoXam
        ''' fields are assigned while _IsUpdating is raised, so they are not pushed into the clone
        ''' mid-copy. Afterwards UpdateLinkProperties overwrites From, To and Key with the clone's
        ''' values.
        ''' </summary>
        Protected Sub New(copy As Link)
            _Data = CType(copy.Data.Clone(), Model.IGraphLink)
            _IsUpdating = True
            Category = copy.Category
            From = copy.From
            FromPort = copy.FromPort
            LabelNode = copy.LabelNode
            Points = copy.Points
            [To] = copy.To
            ToPort = copy.ToPort
            Text = copy.Text
            _IsUpdating = False
            AddEventHandlers()
            UpdateLinkProperties()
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
            Return (New Link(Me))
        End Function
#End Region

#Region "Copyable"
        ''' <summary>
        ''' Takes over another Link's data reference (shared, not cloned) and its GoXam fields. Each
        ''' field is assigned only when it differs, so unchanged values raise no change events.
        ''' Anything that is not a Link returns False.
        ''' </summary>
        Public Overridable Function CopyObjectProperties(ByVal otherObject As Object) As Boolean Implements ICopyableProperties.CopyObjectProperties
            Dim otherLink As Link = TryCast(otherObject, Link)
            If otherLink Is Nothing Then Return (False)

            RemoveEventHandlers()
            ' The Data setter already detaches, reattaches and pulls From, To and Key from the new
            ' object, so the fields below override only those that differ on the other link.
            Me.Data = otherLink.Data
            AddEventHandlers()

            With otherLink
                If Me.Category <> .Category Then Me.Category = .Category
                If Me.From <> .From Then Me.From = .From
                If Me.FromPort <> .FromPort Then Me.FromPort = .FromPort
                If Me.LabelNode <> .LabelNode Then Me.LabelNode = .LabelNode
                ' Either side's Points may be Nothing; checking first avoids calling Equals on a
                ' null value.
                If Me.Points Is Nothing Then
                    If .Points IsNot Nothing Then Me.Points = .Points
                Else
                    If Not Me.Points.Equals(.Points) Then Me.Points = .Points
                End If
                If Me.To <> .[To] Then Me.To = .[To]
                If Me.ToPort <> .ToPort Then Me.ToPort = .ToPort
                If Me.Text <> .Text Then Me.Text = .Text
            End With

            Return (True)
        End Function

#End Region

#Region "Object"
        ''' <summary>
        ''' Compares Key and the GoXam fields but not Data. The ports and Points are compared only
        ''' when this link's value is set, so a Nothing on this side matches anything on the other
        ''' side.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Dim l As Link = TryCast(obj, Link)
            If l Is Nothing Then Return (False)
            If Me.Key <> l.Key Then Return (False)
            If Not Me.Category.Equals(l.Category) Then Return False
            If Not Me.From.Equals(l.From) Then Return False
            If Not Me.[To].Equals(l.[To]) Then Return False
            If Not Me.LabelNode.Equals(l.LabelNode) Then Return False
            If Me.FromPort IsNot Nothing Then
                If Not Me.FromPort.Equals(l.FromPort) Then Return False
            End If
            If Me.ToPort IsNot Nothing Then
                If Not Me.ToPort.Equals(l.ToPort) Then Return False
            End If
            If Me.Points IsNot Nothing Then
                If Not Me.Points.Equals(l.Points) Then Return False
            End If
            If Not Me.Text.Equals(l.Text) Then Return False
            Return True
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return MyBase.GetHashCode()
        End Function
#End Region

#Region "XElement"
        Public Overrides Sub LoadFromXElement(ByVal e As System.Xml.Linq.XElement)
            ' The Key attribute must be present and a valid Guid string. Otherwise Guid.Parse
            ' throws before the base attributes are read.
            Me.Key = Guid.Parse(CType(e.Attribute("Key"), String))
            MyBase.LoadFromXElement(e)
        End Sub

        Public Overrides Function MakeXElement(ByVal n As System.Xml.Linq.XName) As System.Xml.Linq.XElement
            Dim result As XElement = MyBase.MakeXElement(n)
            ' Stored in the Guid's string form so that LoadFromXElement can parse it back.
            result.SetAttributeValue("Key", Me.Key.ToString())
            Return (result)
        End Function
#End Region

#Region "Private"
        Private Sub RemoveEventHandlers()
            If _Data IsNot Nothing Then
                RemoveHandler _Data.PropertyChanged, AddressOf OnDataPropertyChanged
            End If
        End Sub

        ''' <summary>
        ''' Link-to-data direction. With the flag raised, any change events the data fires in
        ''' response are ignored by UpdateLinkProperties rather than copied back.
        ''' </summary>
        Private Sub UpdateDataProperties()
            If _IsUpdating Then Return

            _IsUpdating = True
            _Data.From = Me.From
            _Data.To = Me.To
            If _Data.GUID <> Key Then _Data.GUID = Key
            _IsUpdating = False
        End Sub

        ''' <summary>
        ''' Data-to-link direction. _IsUpdating stays set during these assignments, so any
        ''' OnPropertyChanged they trigger returns from UpdateDataProperties at once instead of
        ''' writing back into the data.
        ''' </summary>
        Private Sub UpdateLinkProperties()
            If _IsUpdating Then Return

            _IsUpdating = True
            If (Me.From <> _Data.From) Then Me.From = _Data.From
            If (Me.To <> _Data.To) Then Me.To = _Data.To
            If Key <> _Data.GUID Then Key = _Data.GUID
            _IsUpdating = False
        End Sub

        Private Sub OnDataPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
            UpdateLinkProperties()
        End Sub
#End Region

#Region "PropertyChanged"
        ''' <summary>
        ''' Every GoXam property change on the link first pushes From, To and Key into the data,
        ''' then lets the base raise the change.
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
            ' Only the managed path detaches the handler, and the reference is dropped either way.
            ' The data object itself is not disposed here, unlike in Node.
            If Not disposedValue Then
                If disposing Then
                    RemoveEventHandlers()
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
End Namespace
