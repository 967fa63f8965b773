' Keeps network items keyed by their GUID, follows each item's property changes and re-publishes
' every change through one CollectionChanged event that carries
' CustomNotifyCollectionChangedEventArgs. Items enter through Add, Replace or ReadXml.
' OnCollectionChanged subscribes OnItemPropertyChanged to each added item. OnItemPropertyChanged
' sends an item's property change back through OnCollectionChanged as a Reset notification. Clear,
' the Remove branch of OnCollectionChanged and Dispose detach that handler again. WriteXml and
' ReadXml share an item/key/value layout in which the value element holds the item serialized
' under its own type's root name.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports System.Xml
Imports System.Xml.Serialization
Imports GalviNor.Util.Collections

Namespace HeatExchange.PinchII.Model
Public Class NetworkItemsDictionnary
    Inherits SerializableDictionnaryList(Of Guid, INetworkItem)
    Implements IDisposable

#Region " Constants "

    ''' <summary>
    ''' Element names of the XML layout shared by WriteXml and ReadXml: one item element per entry,
    ''' holding a key element with the GUID text and a value element with the serialized item.
    ''' </summary>
    Protected Const PROPERTY_ITEM As String = "item"
    Protected Const PROPERTY_KEY As String = "key"
    Protected Const PROPERTY_VALUE As String = "value"

#End Region

#Region " Events "

    Public Delegate Sub CollectionChangedEventHandler(ByVal sender As Object, ByVal e As CustomNotifyCollectionChangedEventArgs)

    ''' <summary>
    ''' Raised only from OnCollectionChanged, always with custom args that are either built there or
    ''' passed through unchanged.
    ''' </summary>
    Public Event CollectionChanged As CollectionChangedEventHandler

#End Region

#Region " Constructors "

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Adds a clone of each item rather than the item itself, keyed by the clone's GUID.
    ''' </summary>
    Public Sub New(ByVal copy As NetworkItemsDictionnary)
        For Each key As Guid In copy.Keys
            Add(copy(key).Clone())
        Next
    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' The key is taken from the item's own GUID; a Nothing item is ignored without error.
    ''' </summary>
    Public Overloads Sub Add(ByVal value As INetworkItem)
        If value Is Nothing Then Return
        MyBase.Add(value.GUID, value)
    End Sub

    ''' <summary>
    ''' A Nothing array is ignored; each element goes through the single-item Add, so Nothing
    ''' entries are skipped too.
    ''' </summary>
    Public Overloads Sub Add(ByVal ParamArray values As INetworkItem())
        If values Is Nothing Then Return
        For Each value As INetworkItem In values
            Add(value)
        Next
    End Sub

    ''' <summary>
    ''' Detaches OnItemPropertyChanged from every item before emptying the base, so removed items
    ''' stop sending their changes into this dictionary.
    ''' </summary>
    Public Overrides Sub Clear()
        For Each networkItem As Object In Values
            Dim INetworkItemObject As INotifyPropertyChanged = TryCast(networkItem, INotifyPropertyChanged)
            If INetworkItemObject Is Nothing Then Continue For
            RemoveHandler INetworkItemObject.PropertyChanged, AddressOf OnItemPropertyChanged
        Next
        MyBase.Clear()
    End Sub

    Public Overrides Function Clone() As Object
        Return New NetworkItemsDictionnary(Me)
    End Function

    ''' <summary>
    ''' Expects the reader on the root element. Each item element resets the key and the item. The
    ''' key element's text is parsed as a GUID, and the name of the element inside value selects the
    ''' serializer. The pair is added once both are known. An entry whose key is missing or
    ''' unparsable (TryParse leaves Guid.Empty) is dropped, and a key already present keeps its
    ''' first item.
    ''' </summary>
    Public Overrides Sub ReadXml(reader As XmlReader)

        Dim nameSerializer As New XmlSerializer(GetType(Guid))
        Dim networkItemSerializer As XmlSerializer
        Dim key As Guid = Guid.Empty
        Dim networkItemObject As INetworkItem = Nothing
        Dim rootName As String = reader.Name
        Dim readerProceeded As Boolean = True
        Dim isEmpty As Boolean = reader.IsEmptyElement

        'Avance au premier element
        reader.Read()

        'Evite la boucle infinie si la collection est vide
        If (isEmpty) Then Exit Sub

        While Not reader.EOF Or reader.Name = rootName

            Select Case reader.NodeType

                Case XmlNodeType.Element

                    Select Case True

                        Case reader.Name = PROPERTY_ITEM

                            'Reset de la clé
                            key = Guid.Empty
                            'Reset de la Networkitem
                            networkItemObject = Nothing
                            readerProceeded = True

                        Case reader.Name = PROPERTY_KEY

                            'Si la clé ne contient pas vide
                            If (Not reader.IsEmptyElement) Then
                                'L'avance au noeud de de contenu
                                reader.Read()
                                'Valide la présence d'une valeur
                                If reader.HasValue Then Guid.TryParse(reader.Value, key)
                                'Avance au prochain Element
                                reader.Read()
                            End If

                            readerProceeded = True

                        Case reader.Name = PROPERTY_VALUE

                            'Avance au prochain Element
                            reader.Read()
                            'Analyse la valeur en serialisant
                            networkItemSerializer = ANetwork.GenerateSerializerByName(reader.Name)
                            ' Deserialize consumes the whole item element, leaving the reader
                            ' after it.
                            networkItemObject = CType(networkItemSerializer.Deserialize(reader), INetworkItem)
                            readerProceeded = True

                    End Select

            End Select

            'Valide si les circuits et la clé a ajouter sont d'un type valide
            If Not key.Equals(Guid.Empty) And networkItemObject IsNot Nothing Then
                If Not ContainsKey(key) Then
                    'Ajoute la valeur serialisée
                    Add(key, networkItemObject)
                End If
            End If

            'Avance au prochain element
            If readerProceeded Then reader.Read()
            If (Not readerProceeded) Then readerProceeded = True

            'Valide si le lecteur à finie de lire l'element racine soit la collection de circuit
            If reader.Name = rootName Then
                ' Consumes the closing root tag so the caller continues after this collection.
                reader.Read()
                Return
            End If

        End While

    End Sub

    ''' <summary>
    ''' If oldValue is Nothing or its GUID is not a key, newValue is simply added. Otherwise the
    ''' stored instance with that GUID keeps its identity and takes newValue's properties through
    ''' CopyObjectProperties. An Add notification for it then goes through OnCollectionChanged,
    ''' which relays it unchanged to CollectionChanged listeners.
    ''' </summary>
    Public Overloads Sub [Replace](ByVal oldValue As INetworkItem, ByVal newValue As INetworkItem)

        If oldValue Is Nothing OrElse Not ContainsKey(oldValue.GUID) Then
            Add(newValue)
            Return
        End If

        ' Uses the instance held in the dictionary, which may be a different object from the
        ' argument that only shares its GUID.
        oldValue = Me(oldValue.GUID)
        oldValue.CopyObjectProperties(newValue)

        OnCollectionChanged(New CustomNotifyCollectionChangedEventArgs(NotifyCollectionChangedAction.Add, oldValue))

    End Sub

    Public Overrides Function Remove(key As Guid) As Boolean

        If Not ContainsKey(key) Then Return False
        Dim element As INetworkItem = Me(key)

        Return MyBase.Remove(key)

    End Function

    ''' <summary>
    ''' Each item is written with a serializer for its runtime type, so the element inside value is
    ''' named after that type, and ReadXml picks the matching serializer from that name.
    ''' </summary>
    Public Overrides Sub WriteXml(ByVal writer As XmlWriter)

        Dim nameSerializer As New XmlSerializer(GetType(Guid))
        Dim networkItemSerializer As XmlSerializer

        For Each key As Guid In Keys
            writer.WriteStartElement(PROPERTY_ITEM)
            writer.WriteStartElement(PROPERTY_KEY)
            writer.WriteValue(key.ToString())
            writer.WriteEndElement()
            writer.WriteStartElement(PROPERTY_VALUE)
            Try
                If ContainsKey(key) Then
                    Dim networkItemObject As INetworkItem = Me(key)
                    networkItemSerializer = New XmlSerializer(networkItemObject.GetType())
                    networkItemSerializer.Serialize(writer, networkItemObject)
                End If
            Finally
                ' Runs even if serialization throws, so the value element is closed before the
                ' exception leaves.
                writer.WriteEndElement()
            End Try
            writer.WriteEndElement()
        Next

    End Sub

    ''' <summary>
    ''' On Add, each new item that raises PropertyChanged is unsubscribed and then subscribed again.
    ''' An item announced twice, for example by Replace, therefore still reaches
    ''' OnItemPropertyChanged once per change.
    ''' </summary>
    Protected Overrides Sub OnCollectionChanged(ByVal e As NotifyCollectionChangedEventArgs)

        If e.Action = NotifyCollectionChangedAction.Add Then
            For Each networkItem As Object In e.NewItems
                Dim networkItemObject As INotifyPropertyChanged
                networkItemObject = TryCast(networkItem, INotifyPropertyChanged)
                If networkItemObject Is Nothing Then Continue For
                RemoveHandler networkItemObject.PropertyChanged, AddressOf OnItemPropertyChanged
                AddHandler networkItemObject.PropertyChanged, AddressOf OnItemPropertyChanged
            Next
        End If

        ' The first matching case wins. Custom args are forwarded as they are, whatever their
        ' action. Plain Add and Remove args are wrapped around their first item only, Reset
        ' carries no item, and any other action raises nothing.
        Select Case True
            Case TypeOf e Is CustomNotifyCollectionChangedEventArgs
                RaiseEvent CollectionChanged(Me, CType(e, CustomNotifyCollectionChangedEventArgs))
            Case (e.Action = NotifyCollectionChangedAction.Add)
                RaiseEvent CollectionChanged(Me, New CustomNotifyCollectionChangedEventArgs(e.Action, e.NewItems(0)))
            Case (e.Action = NotifyCollectionChangedAction.Remove)
                ' Detaches the removed item so later changes to it no longer reach this
                ' dictionary.
                Dim networkItemObject = TryCast(e.OldItems(0), INotifyPropertyChanged)
                If networkItemObject IsNot Nothing Then
                    RemoveHandler networkItemObject.PropertyChanged, AddressOf OnItemPropertyChanged
                End If
                RaiseEvent CollectionChanged(Me, New CustomNotifyCollectionChangedEventArgs(e.Action, e.OldItems(0)))

            Case (e.Action = NotifyCollectionChangedAction.Reset)
                RaiseEvent CollectionChanged(Me, New CustomNotifyCollectionChangedEventArgs(e.Action))
        End Select


    End Sub

    ''' <summary>
    ''' Turns an item's property change into a Reset notification carrying the item and the property
    ''' name; in OnCollectionChanged it takes the custom-args path.
    ''' </summary>
    Protected Overrides Sub OnItemPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)

        Try
            Me.OnCollectionChanged(New CustomNotifyCollectionChangedEventArgs(NotifyCollectionChangedAction.Reset, sender, e.PropertyName))
        Catch ex As Exception
            Throw
        End Try

    End Sub

#Region "Dispose Pattern"
    'Pour détecter des appels redondants

    Private disposedValue As Boolean

    ''' <summary>
    ''' Detaches every item and sets CollectionChangedEvent, the backing field of CollectionChanged,
    ''' to Nothing so no listener is called afterwards; the cleanup runs only once.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue AndAlso disposing Then
            For Each networkItem As Object In Values
                Dim itm As INotifyPropertyChanged = TryCast(networkItem, INotifyPropertyChanged)
                If itm Is Nothing Then
                    Continue For
                End If
                RemoveHandler itm.PropertyChanged, AddressOf OnItemPropertyChanged
            Next
            CollectionChangedEvent = Nothing
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        System.GC.SuppressFinalize(Me)
    End Sub

#End Region

#End Region


End Class
End Namespace
