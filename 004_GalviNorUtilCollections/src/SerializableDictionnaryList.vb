' Wraps a generic Dictionary so that every change made through this class raises
' CollectionChanged, and lets the dictionary round-trip through XML as item elements that each
' hold a key and a value. Each IDictionary member delegates to the private dictionary. Each
' mutating member sends its event through OnCollectionChanged, which attaches or detaches
' PropertyChanged handlers on values that implement INotifyPropertyChanged before raising the
' event. A property change on any tracked value is reported as a Reset. Clone goes through the
' copy constructor, which clones ICloneable values and shares the others.
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Collections.Specialized
''' <summary>
''' When XmlSerializer writes this type as the document root, the outer element is named Dictionary.
''' WriteXml and ReadXml only handle the item elements inside it.
''' </summary>
<XmlRoot("Dictionary")> _
Public Class SerializableDictionnaryList(Of TKey, TValue) : Implements IDictionary(Of TKey, TValue), IXmlSerializable, ICloneable, INotifyCollectionChanged

    ''' <summary>
    ''' The backing store for all members. Keys and Values return its own live collections, so they
    ''' reflect later changes.
    ''' </summary>
    Private _Dictionnary As New Dictionary(Of TKey, TValue)

    ''' <summary>
    ''' Raised only from OnCollectionChanged, after the handler bookkeeping for the change is done.
    ''' </summary>
    Public Event CollectionChanged As NotifyCollectionChangedEventHandler Implements INotifyCollectionChanged.CollectionChanged

#Region "Iddictionnary"
    Default Public Property Item(ByVal key As TKey) As TValue Implements IDictionary(Of TKey, TValue).Item
        Get
            Return Me._Dictionnary(key)
        End Get
        Set(value As TValue)
            ' The current value is read before comparing, so setting a key that is absent throws
            ' KeyNotFoundException instead of adding it. Assigning an equal value raises nothing.
            ' The Replace event carries both values, so OnCollectionChanged can hook the new one
            ' and unhook the old one.
            If Not EqualityComparer(Of TValue).Default.Equals(value, Me._Dictionnary(key)) Then
                Dim old As TValue = Me._Dictionnary(key)
                Me._Dictionnary(key) = value
                Me.OnCollectionChanged(New NotifyCollectionChangedEventArgs(Specialized.NotifyCollectionChangedAction.Replace, New TValue() {value}, New TValue() {old}))
            End If
        End Set
    End Property

    Public ReadOnly Property Keys As ICollection(Of TKey) Implements IDictionary(Of TKey, TValue).Keys
        Get
            Return Me._Dictionnary.Keys
        End Get
    End Property

    Public ReadOnly Property Count As Integer Implements IDictionary(Of TKey, TValue).Count
        Get
            Return Me._Dictionnary.Count
        End Get
    End Property

    Public ReadOnly Property IsReadOnly As Boolean Implements IDictionary(Of TKey, TValue).IsReadOnly
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns the backing dictionary's enumerator, so changing the collection during enumeration
    ''' fails the same way Dictionary does.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.Generic.IEnumerator(Of System.Collections.Generic.KeyValuePair(Of TKey, TValue)) Implements System.Collections.Generic.IEnumerable(Of System.Collections.Generic.KeyValuePair(Of TKey, TValue)).GetEnumerator
        Return Me._Dictionnary.GetEnumerator
    End Function

    Public Overridable Sub Add(item As System.Collections.Generic.KeyValuePair(Of TKey, TValue)) Implements System.Collections.Generic.ICollection(Of System.Collections.Generic.KeyValuePair(Of TKey, TValue)).Add
        ' A duplicate key makes Dictionary.Add throw before the event line, so a failed add
        ' notifies nobody. The event carries only the value, not the key.
        Me._Dictionnary.Add(item.Key, item.Value)
        Me.OnCollectionChanged(New NotifyCollectionChangedEventArgs(Specialized.NotifyCollectionChangedAction.Add, item.Value))
    End Sub

    Public Overridable Sub Clear() Implements System.Collections.Generic.ICollection(Of System.Collections.Generic.KeyValuePair(Of TKey, TValue)).Clear
        ' A Reset event carries no old items, so OnCollectionChanged cannot unhook them. Every
        ' value is detached here, before the store is emptied.
        For Each oldItem As Object In Me._Dictionnary.Values
            Dim notifier As INotifyPropertyChanged = TryCast(oldItem, INotifyPropertyChanged)
            If notifier IsNot Nothing Then
                RemoveHandler notifier.PropertyChanged, AddressOf Me.OnItemPropertyChanged
            End If
        Next
        Me._Dictionnary.Clear()
        Me.OnCollectionChanged(New NotifyCollectionChangedEventArgs(Specialized.NotifyCollectionChangedAction.Reset))
    End Sub

    Public Function Contains(item As System.Collections.Generic.KeyValuePair(Of TKey, TValue)) As Boolean Implements System.Collections.Generic.ICollection(Of System.Collections.Generic.KeyValuePair(Of TKey, TValue)).Contains
        ' Returns True only when a pair with this key and an equal value is present, not merely
        ' the key.
        Return Me._Dictionnary.Contains(item)
    End Function

    Private Sub CopyTo(array() As System.Collections.Generic.KeyValuePair(Of TKey, TValue), arrayIndex As Integer) Implements System.Collections.Generic.ICollection(Of System.Collections.Generic.KeyValuePair(Of TKey, TValue)).CopyTo
        Throw New InvalidOperationException("This method is not implemented")
    End Sub

    Public Overridable Function Remove(item As System.Collections.Generic.KeyValuePair(Of TKey, TValue)) As Boolean Implements System.Collections.Generic.ICollection(Of System.Collections.Generic.KeyValuePair(Of TKey, TValue)).Remove
        Dim storedValue As TValue = Nothing
        ' TryGetValue runs first to capture the stored value for the event. The removal matches on
        ' the key alone, so a pair whose value differs from the stored one still removes the
        ' entry.
        Dim Removed As Boolean = Me._Dictionnary.TryGetValue(item.Key, storedValue) AndAlso Me._Dictionnary.Remove(item.Key)
        If Removed Then
            Me.OnCollectionChanged(New NotifyCollectionChangedEventArgs(Specialized.NotifyCollectionChangedAction.Remove, storedValue))
        End If
        Return Removed
    End Function

    Public Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return Me._Dictionnary.GetEnumerator()
    End Function

    ''' <summary>
    ''' Same contract as the pair overload: a duplicate key throws before any event is raised.
    ''' </summary>
    Public Overridable Sub Add(key As TKey, value As TValue) Implements System.Collections.Generic.IDictionary(Of TKey, TValue).Add
        Me._Dictionnary.Add(key, value)
        Me.OnCollectionChanged(New NotifyCollectionChangedEventArgs(Specialized.NotifyCollectionChangedAction.Add, value))
    End Sub

    Public Function ContainsKey(key As TKey) As Boolean Implements System.Collections.Generic.IDictionary(Of TKey, TValue).ContainsKey
        Return Me._Dictionnary.ContainsKey(key)
    End Function

    Public Overridable Function Remove(key As TKey) As Boolean Implements System.Collections.Generic.IDictionary(Of TKey, TValue).Remove
        Dim oldValue As TValue
        ' When the key is absent, oldValue stays at its default. It is only used when the removal
        ' succeeded.
        Me._Dictionnary.TryGetValue(key, oldValue)
        Dim removed As Boolean = Me._Dictionnary.Remove(key)
        If removed Then
            Me.OnCollectionChanged(New NotifyCollectionChangedEventArgs(Specialized.NotifyCollectionChangedAction.Remove, oldValue))
        End If
        Return removed
    End Function


    Public Function TryGetValue(key As TKey, ByRef value As TValue) As Boolean Implements System.Collections.Generic.IDictionary(Of TKey, TValue).TryGetValue
        Return Me._Dictionnary.TryGetValue(key, value)
    End Function

    Public ReadOnly Property Values As ICollection(Of TValue) Implements IDictionary(Of TKey, TValue).Values
        Get
            Return Me._Dictionnary.Values
        End Get
    End Property
#End Region

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Keys are reused as they are. Each value that implements ICloneable is replaced by its Clone
    ''' result. Every entry goes through Me.Add, so each one raises an Add event and gets its
    ''' handler attached.
    ''' </summary>
    Public Sub New(ByVal Copy As SerializableDictionnaryList(Of TKey, TValue))
        Me.New()
        For Each key In Copy.Keys
            If TypeOf Copy(key) Is ICloneable Then
                Me.Add(key, DirectCast(Copy(key), ICloneable).Clone)
            Else
                Me.Add(key, Copy(key))
            End If
        Next
    End Sub

    Public Overridable Function Clone() As Object Implements System.ICloneable.Clone
        Return New SerializableDictionnaryList(Of TKey, TValue)(Me)
    End Function

    Public Overrides Function Equals(obj As Object) As Boolean
        ' This check also rejects Nothing. Instances of derived types pass it.
        If Not TypeOf obj Is SerializableDictionnaryList(Of TKey, TValue) Then
            Return False
        End If
        Dim other As SerializableDictionnaryList(Of TKey, TValue) = DirectCast(obj, SerializableDictionnaryList(Of TKey, TValue))
        ' Equal counts plus every key of this instance found in the other with an equal value
        ' means both hold the same entries. Insertion order is ignored.
        If Not Me.Count.Equals(other.Count) Then
            Return False
        End If
        For Each key In Me.Keys
            If other.ContainsKey(key) Then
                If Not EqualityComparer(Of TValue).Default.Equals(Me(key), other(key)) Then
                    Return False
                End If
            Else
                Return False
            End If
        Next
        Return True
    End Function

    Public Overrides Function GetHashCode() As Integer
        ' Only the value hashes are combined, and keys are ignored. Equal dictionaries hold the
        ' same values, so they get the same hash whatever the order. XOR cancels pairs: two
        ' Integer values of 5 contribute 5 Xor 5 = 0.
        Dim HashCode As Integer = 0
        For Each key In Me.Keys
            HashCode = HashCode Xor EqualityComparer(Of TValue).Default.GetHashCode(Me(key))
        Next
        Return HashCode
    End Function


    Public Function GetSchema() As System.Xml.Schema.XmlSchema Implements System.Xml.Serialization.IXmlSerializable.GetSchema
        ' No schema is supplied, which is the usual return value for IXmlSerializable.GetSchema.
        Return Nothing
    End Function

    ''' <summary>
    ''' Expects the reader on the dictionary element, whose children are item elements holding key
    ''' then value. Each child of key and value is a complete element in the XmlSerializer format
    ''' for its type.
    ''' </summary>
    Public Overridable Sub ReadXml(ByVal Reader As System.Xml.XmlReader) Implements System.Xml.Serialization.IXmlSerializable.ReadXml
        Dim keyserializer As New XmlSerializer(GetType(TKey))
        Dim valueserializer As New XmlSerializer(GetType(TValue))
        ' An empty dictionary element has no end tag. It must be consumed and the method must
        ' return, or the loop below would read past it.
        Dim wasempty As Boolean = Reader.IsEmptyElement
        ' The element name is kept so the loop can recognise the closing tag of the dictionary.
        Dim root As String = Reader.Name
        ' Move past container
        Reader.Read()

        If wasempty Then
            Return
        End If

        Dim readsuccessful As Boolean = True
        Dim key As TKey = Nothing
        Dim value As TValue = Nothing
        Dim valuenotnull As Boolean = False

        While Not Reader.EOF
            If Reader.NodeType = System.Xml.XmlNodeType.Element Then
                Select Case Reader.Name
                    Case "item"
                        'reset
                        key = Nothing
                        value = Nothing
                        valuenotnull = False

                        readsuccessful = True
                    Case "key"
                        ' Steps from the key element onto the serialized key inside it.
                        ' Deserialize then consumes that element, and the Read below moves past
                        ' the closing key tag.
                        Reader.Read()
                        key = DirectCast(keyserializer.Deserialize(Reader), TKey)
                        readsuccessful = True
                    Case "value"
                        ' Same stepping as for key. After this, the entry can be added on this
                        ' pass of the loop.
                        Reader.Read()
                        value = DirectCast(valueserializer.Deserialize(Reader), TValue)
                        valuenotnull = True
                        readsuccessful = True
                    Case Else

                End Select
            End If

            ' Fix up to allow nullable
            If valuenotnull AndAlso Not ContainsKey(key) Then
                ' An entry is added as soon as its value is read, using the key read most
                ' recently, so key must come before value inside each item. When a key repeats,
                ' the first value wins. Add raises one event per entry.
                Me.Add(key, value)
                valuenotnull = False
            End If

            If readsuccessful Then
                Reader.Read()
            End If

            If Not readsuccessful Then
                readsuccessful = True
            End If

            ' On reaching the closing dictionary tag, it is consumed so the reader is left after
            ' this element, as the caller's XmlSerializer expects.
            If Reader.Name = root Then
                Reader.Read()
                Exit While
            End If
        End While

    End Sub

    Public Overridable Sub WriteXml(ByVal Writer As System.Xml.XmlWriter) Implements System.Xml.Serialization.IXmlSerializable.WriteXml
        ' Builds the same serializer types that ReadXml uses, so the element shapes match on the
        ' way back in.
        Dim keyserializer As New XmlSerializer(GetType(TKey))
        Dim valueserializer As New XmlSerializer(GetType(TValue))
        For Each key In Me.Keys
            Writer.WriteStartElement("item")
            Writer.WriteStartElement("key")
            keyserializer.Serialize(Writer, key)
            Writer.WriteEndElement()
            Writer.WriteStartElement("value")
            Try
                If Me.ContainsKey(key) Then
                    Dim value As TValue = Me(key)
                    valueserializer.Serialize(Writer, value)
                End If
            Finally
                ' Closes the value element even when serialization of the value throws.
                Writer.WriteEndElement() ' End value
            End Try
            Writer.WriteEndElement() 'item
        Next
    End Sub

    ''' <summary>
    ''' Runs after the backing store has already changed, so the ContainsValue check below sees the
    ''' new state.
    ''' </summary>
    Protected Overridable Sub OnCollectionChanged(ByVal e As NotifyCollectionChangedEventArgs)
        Dim value As INotifyPropertyChanged
        If e.Action = NotifyCollectionChangedAction.Add OrElse e.Action = NotifyCollectionChangedAction.Replace Then
            For Each newItem As Object In e.NewItems
                value = TryCast(newItem, INotifyPropertyChanged)
                If value IsNot Nothing Then
                    ' Removing the handler before adding it keeps one handler per value, even when
                    ' the same instance is stored under several keys or added twice.
                    RemoveHandler value.PropertyChanged, AddressOf Me.OnItemPropertyChanged
                    AddHandler value.PropertyChanged, AddressOf Me.OnItemPropertyChanged
                End If
            Next
        End If
        If e.Action = NotifyCollectionChangedAction.Remove OrElse e.Action = NotifyCollectionChangedAction.Replace Then
            For Each oldItem As Object In e.OldItems
                value = TryCast(oldItem, INotifyPropertyChanged)
                ' An old value keeps its handler while the same value is still stored under
                ' another key. Removing it there would stop notifications for that remaining
                ' entry.
                If value IsNot Nothing AndAlso Not Me._Dictionnary.ContainsValue(DirectCast(oldItem, TValue)) Then
                    RemoveHandler value.PropertyChanged, AddressOf Me.OnItemPropertyChanged
                End If
            Next
        End If

        RaiseEvent CollectionChanged(Me, e)
    End Sub

    Protected Overridable Sub OnItemPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        Try
            ' The property event does not say which entry changed, so the whole collection is
            ' reported as Reset and listeners must re-read it.
            Me.OnCollectionChanged(New Specialized.NotifyCollectionChangedEventArgs(Specialized.NotifyCollectionChangedAction.Reset))
        Catch ex As Exception
            Throw
        End Try
    End Sub

End Class
