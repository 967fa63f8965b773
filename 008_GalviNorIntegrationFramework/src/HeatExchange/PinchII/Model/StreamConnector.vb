' Represents a connector tied to a stream group through its Guid. XML reading and writing mirror
' ExchangerConnector: a StreamConnector element holds the base fields through
' Serialize/Deserialize plus a StreamGroupId child. The group id is also included in copying,
' cloning, equality and hashing. Setting the group id raises a change notification only when the
' value actually changes.
Imports GalviNor.Integration.Framework.BaseFramework
Imports System.Xml

Namespace HeatExchange.PinchII.Model
    ''' <summary>
    ''' copy of enthalpy stream
    ''' </summary>
    Public Class StreamConnector
        Inherits Connector
        Implements IStreamGroupItem


        ''' <summary>
        ''' Guid.Empty until set. A failed parse in ReadXml also leaves Guid.Empty.
        ''' </summary>
        Private _StreamGroupId As Guid

        ''' <summary>
        ''' These are overridable instance fields, not constants. ReadXml and WriteXml both use
        ''' them, so a file round-trips only if they hold the same names on write and on read.
        ''' </summary>
        Protected STR_STREAMCONNECTOR As String = "StreamConnector"
        Protected STR_STREAMGROUPID As String = "StreamGroupId"

        Public Property StreamGroupId As Guid Implements IStreamGroupItem.StreamGroupId
            Get
                Return _StreamGroupId
            End Get
            Set(ByVal value As Guid)
                ' Equal Guids return early, so no notification is raised.
                If value = _StreamGroupId Then
                    Exit Property
                End If
                _StreamGroupId = value
                NotifyPropertyChanged(STR_STREAMGROUPID)
            End Set
        End Property

        Public Sub New()

        End Sub

        Public Sub New(ByVal copy As StreamConnector)
            MyBase.New(copy)
            _StreamGroupId = copy.StreamGroupId
        End Sub

        Public Overrides Function Clone() As Object
            Return New StreamConnector(Me)
        End Function

        Public Overrides Function CopyObjectProperties(ByVal otherObject As Object) As Boolean
            ' Returns False and changes nothing for a non-StreamConnector. Otherwise the group id
            ' goes through the setter, which can notify, before the base copy runs.
            Dim copy As StreamConnector = TryCast(otherObject, StreamConnector)
            If copy Is Nothing Then
                Return False
            End If
            StreamGroupId = copy.StreamGroupId
            Return MyBase.CopyObjectProperties(copy)
        End Function

        Public Overrides Function Equals(ByVal other As Object) As Boolean
            Dim otherConnector As StreamConnector = TryCast(other, StreamConnector)
            If otherConnector Is Nothing Then
                Return False
            End If
            ' The group id is compared first, so objects in different groups are unequal without
            ' consulting the base.
            If Not _StreamGroupId.Equals(otherConnector.StreamGroupId) Then
                Return False
            End If
            Return MyBase.Equals(other)
        End Function

        Public Overrides Function GetHashCode() As Integer
            Dim result As Integer = MyBase.GetHashCode()
            result = result Xor _StreamGroupId.GetHashCode()
            Return result
        End Function

        Public Overrides Sub ReadXml(ByVal reader As XmlReader)
            ' The reader must sit on this connector's start element. Its name marks the end tag
            ' that stops the loop.
            Dim currentElement As String = reader.Name
            Dim read As Boolean = True
            reader.Read()
            While Not reader.EOF
                Select Case reader.NodeType
                    Case XmlNodeType.Element
                        Select Case reader.Name
                            Case "Name", "BaseEquipment", "IsValid", "EquipmentType", "GUID"
                                ' Deserialize moves the reader on by itself, so the following Read
                                ' is skipped once.
                                Deserialize(reader, Me)
                                read = False
                            Case STR_STREAMGROUPID
                                If Not reader.IsEmptyElement Then
                                    reader.Read()
                                    If reader.HasValue = True Then
                                        Dim value As String = reader.Value
                                        Dim parsedId As Guid = StreamGroupId
                                        ' Text that is not a Guid makes TryParse store Guid.Empty
                                        ' in parsedId.
                                        Guid.TryParse(value, parsedId)
                                        ' Assigning through the property raises a notification
                                        ' when the parsed id differs from the current one.
                                        StreamGroupId = parsedId
                                    End If
                                    ' Steps from the text node to the StreamGroupId end tag, which
                                    ' the Read below then passes.
                                    reader.Read()
                                End If
                                read = True
                        End Select
                End Select
                If read Then
                    reader.Read()
                End If
                If Not read Then
                    read = True
                End If
                ' Stops on the node carrying the starting element's name, normally its end tag,
                ' and moves past it for the caller.
                If reader.Name = currentElement Then
                    reader.Read()
                    Exit While
                End If
            End While
        End Sub


        Public Overrides Sub WriteXml(ByVal writer As XmlWriter)
            ' Opens its own wrapping element, named by the protected field.
            writer.WriteStartElement(STR_STREAMCONNECTOR)
            Serialize(writer, Me)
            writer.WriteStartElement(STR_STREAMGROUPID)
            writer.WriteValue(StreamGroupId.ToString())
            writer.WriteEndElement()
            writer.WriteEndElement()
        End Sub

    End Class
End Namespace
