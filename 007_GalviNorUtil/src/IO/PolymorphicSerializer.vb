' Reads and writes XML-serialized objects of type T, caching the XmlSerializer in a shared
' dictionary. Writing always compresses the XML with GZip. Reading inspects the first bytes: plain
' UTF-8 XML with the standard declaration is read directly, and anything else is decompressed as
' GZip. Each call opens its own file stream and closes it through the reader or compression stream
' wrapped around it.
Imports System.IO
Imports System.IO.Compression
Imports System.Text
Imports System.Xml.Serialization

Namespace IO
Public Class PolymorphicSerializer(Of T)
    ''' <summary>
    ''' Each closed type such as PolymorphicSerializer(Of X) has its own copy of this shared field,
    ''' so the dictionary only ever holds the key GetType(T).
    ''' </summary>
    Private Shared _serializers As Dictionary(Of Type, XmlSerializer)

    Public Shared ReadOnly Property Serializer As XmlSerializer
        Get
            ' The dictionary is created lazily here as well as in the constructor, so the shared
            ' property works before any instance exists.
            If PolymorphicSerializer(Of T)._serializers Is Nothing Then
                PolymorphicSerializer(Of T)._serializers = New Dictionary(Of Type, XmlSerializer)()
            End If
            If PolymorphicSerializer(Of T)._serializers.ContainsKey(GetType(T)) = False Then
                PolymorphicSerializer(Of T)._serializers.Add(GetType(T), New XmlSerializer(GetType(T)))
            End If

            Return PolymorphicSerializer(Of T)._serializers(GetType(T))
        End Get
    End Property

    Public Sub New()
        If PolymorphicSerializer(Of T)._serializers Is Nothing Then
            PolymorphicSerializer(Of T)._serializers = New Dictionary(Of Type, XmlSerializer)()
        End If
    End Sub

    ''' <summary>
    ''' Deserialize an object from the given file name
    ''' </summary>
    ''' <param name="FileName">File to deserialize.</param>
    ''' <returns>Return the deserialize object from the given arguments.</returns>
    ''' <remarks></remarks>
    Public Function Deserialize(FileName As String) As T
        Dim objStream As FileStream = New FileStream(FileName, FileMode.Open)
        Dim Buffer(40) As Byte
        Dim headers As String

        ' Buffer(40) holds 41 bytes, but only 40 are read, and a short file leaves zeros. The
        ' trailing NUL characters do not affect the StartsWith test. The seek rewinds so the
        ' deserializer starts at the first byte.
        objStream.Read(Buffer, 0, 40)
        headers = (New UTF8Encoding()).GetString(Buffer)
        objStream.Seek(0, SeekOrigin.Begin)

        ' A UTF-8 byte order mark decodes to U+FEFF and is trimmed before the comparison. A
        ' declaration written with single quotes or uppercase UTF-8 does not match and is read as
        ' GZip.
        Dim streamReader As Object
        'Check if the file is a zip file or not
        If headers.TrimStart(ChrW(&HFEFF)).StartsWith("<?xml version=""1.0"" encoding=""utf-8""?>", StringComparison.Ordinal) Then
            streamReader = New StreamReader(objStream)
        Else
            streamReader = New GZipStream(objStream, CompressionMode.Decompress)
        End If

        Dim xs As XmlSerializer = PolymorphicSerializer(Of T).Serializer
        Try
            ' streamReader is typed Object, so the choice between the Stream and TextReader
            ' overloads of Deserialize happens at run time.
            Return CType(xs.Deserialize(streamReader), T)
        Catch ex As Exception
            Throw ex
        Finally
            If streamReader IsNot Nothing Then
                streamReader.Close()
            End If
        End Try
    End Function

    Public Sub Serialize(Value As T, FileName As String)
        Dim objFileStream As FileStream = New FileStream(FileName, FileMode.Create)
        Dim gzStream As GZipStream = New GZipStream(objFileStream, CompressionMode.Compress)
        Try
            PolymorphicSerializer(Of T).Serializer.Serialize(gzStream, Value)
        Catch ex As Exception
            Throw ex
        Finally
            ' Closing the GZip stream in Finally writes the compressed trailer and closes the file
            ' stream beneath it.
            If gzStream IsNot Nothing Then
                gzStream.Flush()
                gzStream.Close()
            End If
        End Try
    End Sub
End Class
End Namespace
