' Represents a connector bound to one stream through its Guid. WriteXml emits an
' ExchangerConnector element holding the base equipment fields through Serialize, followed by a
' StreamId child. ReadXml walks the children of the current element: it hands the base field
' elements to Deserialize and parses StreamId itself. It stops after the end tag whose name
' matches the element it started on. Equality, hashing, copying and cloning all carry StreamId
' alongside the base state.
Imports GalviNor.Integration.Framework.BaseFramework
Imports System.Xml

Namespace HeatExchange.PinchII.Model
    ''' <summary>
    ''' copy of enthalpy stream
    ''' </summary>
    Public Class ExchangerConnector
        Inherits Connector
        Implements IStreamLabelConnector


        Private Const PROPERTY_EXCHANGERCONNECTOR As String = "ExchangerConnector"
        Private Const PROPERTY_STREAMID As String = "StreamId"
        Private Const PROPERTY_NAME As String = "Name"


        ''' <summary>
        ''' Guid.Empty is also what Dispose and a failed parse leave here.
        ''' </summary>
        Public Property StreamId As Guid = Guid.Empty Implements IStreamLabelConnector.StreamId


        Protected Sub New()

        End Sub

        ''' <summary>
        ''' Only the stream is set. The base part comes from its parameterless constructor.
        ''' </summary>
        Public Sub New(ByVal streamGuid As Guid)
            _StreamId = streamGuid
        End Sub

        Public Sub New(ByVal copy As ExchangerConnector)
            MyBase.New(copy)
            _StreamId = copy.StreamId
        End Sub

        Public Overrides Function Clone() As Object
            Return New ExchangerConnector(Me)
        End Function

        ''' <summary>
        ''' Returns False without changing anything when the source is not an ExchangerConnector.
        ''' Otherwise StreamId is copied before the base properties.
        ''' </summary>
        Public Overrides Function CopyObjectProperties(ByVal otherObject As Object) As Boolean
            Dim copy As ExchangerConnector = TryCast(otherObject, ExchangerConnector)
            If copy Is Nothing Then
                Return False
            End If
            StreamId = copy.StreamId
            Return MyBase.CopyObjectProperties(copy)
        End Function

        Public Overrides Function Equals(ByVal other As Object) As Boolean
            Dim otherConnector As ExchangerConnector = TryCast(other, ExchangerConnector)
            If otherConnector Is Nothing Then
                Return False
            End If
            If StreamId <> otherConnector.StreamId Then
                Return False
            End If
            Return MyBase.Equals(other)
        End Function

        Public Overrides Function GetHashCode() As Integer
            Dim result As Integer = MyBase.GetHashCode()
            result = result Xor StreamId.GetHashCode()
            Return result
        End Function

        Public Overrides Sub ReadXml(ByVal reader As XmlReader)
            ' The reader must be positioned on this connector's start element. Its name is kept so
            ' the loop can recognise the matching end tag.
            Dim currentElement As String = reader.Name
            Dim read As Boolean = True
            ' Moves past the start element to the first child.
            reader.Read()
            While Not reader.EOF
                Select Case reader.NodeType
                    Case XmlNodeType.Element
                        Select Case reader.Name
                            Case PROPERTY_NAME, "BaseEquipment", "IsValid", "EquipmentType", "GUID"
                                ' Deserialize advances the reader itself, so read is cleared to
                                ' skip the extra Read below for this pass.
                                Deserialize(reader, Me)
                                read = False
                            Case PROPERTY_STREAMID
                                If Not reader.IsEmptyElement Then
                                    reader.Read()
                                    If reader.HasValue = True Then
                                        Dim value As String = reader.Value
                                        Dim parsedId As Guid = StreamId
                                        ' When the text is not a Guid, TryParse writes Guid.Empty
                                        ' into parsedId. For example, "abc" yields Guid.Empty.
                                        Guid.TryParse(value, parsedId)
                                        StreamId = parsedId
                                    End If
                                    ' Moves from the text node to the StreamId end tag. The Read
                                    ' below then steps past it. An empty StreamId element is
                                    ' stepped over by that Read alone.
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
                ' Ends the loop on the node named like the starting element, normally its end tag,
                ' and consumes it so the caller resumes at the next sibling.
                If reader.Name = currentElement Then
                    reader.Read()
                    Exit While
                End If
            End While
        End Sub


        Public Overrides Sub WriteXml(ByVal writer As XmlWriter)
            ' Writes its own wrapping element, so the caller must not open one for it.
            writer.WriteStartElement(PROPERTY_EXCHANGERCONNECTOR)
            Serialize(writer, Me)
            writer.WriteStartElement(PROPERTY_STREAMID)
            writer.WriteValue(StreamId.ToString())
            writer.WriteEndElement()
            writer.WriteEndElement()
        End Sub

#Region "IDisposable Support"
        ''' <summary>
        ''' Makes repeated Dispose calls skip the cleanup after the first.
        ''' </summary>
        Private disposedValue As Boolean ' To detect redundant calls

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    ' Assigning Nothing to a Guid sets it to Guid.Empty.
                    StreamId = Nothing
                End If

            End If
            Me.disposedValue = True
        End Sub

        Public Overrides Sub Dispose()
            ' This class's cleanup runs before the base Dispose. Finalization is then suppressed
            ' because all cleanup is done.
            Dispose(True)
            MyBase.Dispose()
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class
End Namespace
