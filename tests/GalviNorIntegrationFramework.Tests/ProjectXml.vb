Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' A module controller written and read back as the project file holds it (XML).
''' </summary>
Friend Module ProjectXml

    Friend Function RoundTrip(Of T)(Value As T) As T
        Dim objSerializer As New XmlSerializer(GetType(T))
        Using objWriter As New StringWriter()
            objSerializer.Serialize(objWriter, Value)
            Using objReader As New StringReader(objWriter.ToString())
                Return CType(objSerializer.Deserialize(objReader), T)
            End Using
        End Using
    End Function

End Module
