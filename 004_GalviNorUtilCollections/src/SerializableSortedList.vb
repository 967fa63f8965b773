Imports System.Xml
Imports System.Xml.Serialization
Imports System.Xml.Schema

''' <summary>
''' Callers write the Dictionary root element. WriteXml emits only the item elements inside it.
''' </summary>
<XmlRoot("Dictionary")> _
<CLSCompliant(True)> _
Public Class SerializableSortedList(Of TKey, TValue)
    Inherits SortedList(Of TKey, TValue)
    Implements IXmlSerializable

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Value As IDictionary(Of TKey, TValue))

        Me.New()

        ' The source must not be Nothing. Its keys are already unique, so Add cannot hit a
        ' duplicate here.
        For Each key As TKey In Value.Keys
            MyBase.Add(key, Value(key))
        Next key

    End Sub


    '/ --- Returns an xml schema (no support for schema importing/exporting)
    Public Function GetSchema() As XmlSchema Implements IXmlSerializable.GetSchema
        Return Nothing
    End Function

    '/ --- Deletes a key/value pair from a generic list
    '/ --- T is the type of Key
    '/ --- <IN> Key is the key we want to delete
    Public Sub RemoveAt(ByVal Key As TKey)

        ' A missing key is ignored silently.
        Dim index As Integer

        'obj.containskey(key) checks if the generic obj contains the specified key
        If MyBase.ContainsKey(Key) Then
            'retrieves the index of the repeated key
            index = MyBase.IndexOfKey(Key)
            'deletes the object at the index location
            MyBase.RemoveAt(index)
        End If

    End Sub


    '/ --- Loads a SortedList generic object from a XML file
    '/ --- T is the type of Key; U is the type of Value
    '/ --- <IN> Reader is used to read the XML file and it load it into the generic object   
    Public Sub ReadXml(ByVal Reader As XmlReader) Implements IXmlSerializable.ReadXml

        Dim keySerializer As New XmlSerializer(GetType(TKey))
        Dim valueSerializer As New XmlSerializer(GetType(TValue))

        ' This must be read before Read moves past the element. An empty container yields an empty
        ' list.
        Dim wasEmpty As Boolean = Reader.IsEmptyElement

        ' move past container
        Reader.Read()

        If wasEmpty Then
            Return
        End If

        ' Each item is expected as item, then key, then value, in that exact order.
        Do While (Not Reader.NodeType = XmlNodeType.EndElement)
            Reader.ReadStartElement("item")

            'retrieves key
            Reader.ReadStartElement("key")
            Dim key As TKey = CType(keySerializer.Deserialize(Reader), TKey)
            Reader.ReadEndElement()

            'retrieves value
            Reader.ReadStartElement("value")
            Dim value As TValue = CType(valueSerializer.Deserialize(Reader), TValue)
            Reader.ReadEndElement()

            'adds retrieved key/value new item to the list
            MyBase.Add(key, value)

            Reader.ReadEndElement()
            ' This skips whitespace so the loop test sees the closing container tag.
            Reader.MoveToContent()

        Loop

        ' This consumes the container's end tag and leaves the reader after it.
        Reader.ReadEndElement()

    End Sub

    '/ --- Writes the Generic List object and its contents to the XML document file
    '/ --- T is type of Key; U is type of indexable Value
    '/ --- <IN> Writer is a XmlWriter defined used to save the object to XML file
    Public Sub WriteXml(ByVal Writer As XmlWriter) Implements IXmlSerializable.WriteXml

        Dim keySerializer As New XmlSerializer(GetType(TKey))
        Dim valueSerializer As New XmlSerializer(GetType(TValue))

        'retrieves keys from generic object
        For Each key As TKey In MyBase.Keys

            'opens the XML element containing KEY AND VALUE
            Writer.WriteStartElement("item")

            'serialize key and save to XML file
            Writer.WriteStartElement("key")
            keySerializer.Serialize(Writer, key)
            Writer.WriteEndElement()

            'serialize value
            Writer.WriteStartElement("value")
            ' Because of Finally, the value element is closed even when serialization fails.
            Try
                Dim value As TValue = MyBase.Item(key)
                valueSerializer.Serialize(Writer, value)
            Finally
                'ensures that no open tags end up in the XML File
                Writer.WriteEndElement()
            End Try

            'closes the XML Element containing the key and value
            Writer.WriteEndElement()

            'writes the content of Writer to XML File
            Writer.Flush()

        Next key

    End Sub

    '/ --- This is an enumerator to return the values generic list object
    '/ --- T is the type of Key
    Public Function GetEnumeratorT() As System.Collections.Generic.IEnumerator(Of TValue)
        ' This enumerates values only, in key order. Keys are not returned.
        Return New BaseEnumerator(Of TValue)(MyBase.Values)
    End Function

    Public Function GetEnumerator() As System.Collections.IEnumerator
        Return New BaseEnumerator(Of TValue)(MyBase.Values)
    End Function

    Public Overrides Function GetHashCode() As Integer
        Dim hc As Integer = 23

        ' Keys do not contribute and Nothing values are skipped. XOR makes the result independent
        ' of order.
        For Each current As TValue In MyBase.Values
            If current IsNot Nothing Then
                hc = hc Xor current.GetHashCode
            End If
        Next current

        Return hc
    End Function

End Class
