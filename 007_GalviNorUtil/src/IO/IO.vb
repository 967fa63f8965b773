Imports System.IO
Imports System.Text
Imports System.Xml.Serialization
Imports System.IO.Compression
Imports Microsoft.VisualBasic.FileIO

Namespace IO
Public Module IO

#Region "File"

    ''' <summary>
    ''' Remove all files and subdirectory of the directory. (Does not remove 
    ''' the directory itself unless deleteDirectory is set to true.
    ''' </summary>
    ''' <param name="path">Path to the directory to empty</param>
    ''' <param name="deleteDirectory">True - Remove the directory after it has been emptied.</param>
    ''' <remarks></remarks>
    Public Sub EmptyDirectory(ByVal path As String, Optional deleteDirectory As Boolean = False)

        ' A missing directory is silently ignored.
        If System.IO.Directory.Exists(path) Then
            For Each file As String In System.IO.Directory.GetFiles(path)
                If System.IO.File.Exists(file) Then
                    Try
                        ' A file that raises IOException is skipped so the rest are still removed.
                        ' Other exceptions, such as access denied, propagate.
                        System.IO.File.Delete(file)
                    Catch ex As IOException
                    End Try
                End If
            Next
            For Each subdirectory As String In System.IO.Directory.GetDirectories(path)
                If System.IO.Directory.Exists(subdirectory) Then
                    Try
                        ' The recursion empties each subdirectory and then deletes it.
                        EmptyDirectory(subdirectory, True)
                    Catch ex As IOException
                    End Try
                End If
            Next
            If deleteDirectory Then
                Try
                    ' Directory.Delete without recursion only succeeds on an empty directory. If
                    ' anything survived, the IOException is swallowed and the directory stays.
                    System.IO.Directory.Delete(path)
                Catch ex As IOException
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deserialize an object from the given file name
    ''' </summary>
    ''' <param name="FileName">File to deserialize.</param>
    ''' <returns>Return the deserialize object from the given arguments.</returns>
    ''' <remarks></remarks>
    Public Function Deserialize(FileName As String, Type As Type) As Object

        ' Up to 40 bytes are read to detect a plain XML declaration. Any other file is read as
        ' gzip, the format written by Serialize.
        Dim objStream As FileStream = New FileStream(FileName, FileMode.Open)
        Dim Buffer(40) As Byte
        Dim headers As String

        objStream.Read(Buffer, 0, 40)
        ' A UTF-8 byte order mark decodes to U+FEFF, which is trimmed before the comparison.
        ' Unread trailing bytes stay zero and do not affect StartsWith.
        headers = (New UTF8Encoding()).GetString(Buffer)
        ' Rewinds so the reader starts again at the first byte.
        objStream.Seek(0, SeekOrigin.Begin)

        Dim streamReader As Object
        'Check if the file is a zip file or not
        If headers.TrimStart(ChrW(&HFEFF)).StartsWith("<?xml version=""1.0"" encoding=""utf-8""?>", StringComparison.Ordinal) Then
            streamReader = New StreamReader(objStream)
        Else
            ' A file that neither starts with that exact declaration nor is gzip fails when the
            ' XmlSerializer reads it.
            streamReader = New GZipStream(objStream, CompressionMode.Decompress)
        End If

        Dim xs As XmlSerializer = New XmlSerializer(Type)
        Dim obj As Object
        Try
            obj = xs.Deserialize(streamReader)
        Catch ex As Exception
            Throw ex
        Finally
            streamReader.Close()
        End Try
        Return obj
    End Function

    ''' <summary>
    ''' Create a temporary directory.
    ''' </summary>
    ''' <returns>Return the path of the temporary directory</returns>
    ''' <remarks></remarks>
    Public Function GetTemporaryDirectory() As String
        ' The random name is created right away, so the returned path always exists.
        Dim tempDirectory As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        System.IO.Directory.CreateDirectory(tempDirectory)
        Return tempDirectory
    End Function

    ''' <summary>
    ''' Serialize and object in the given filename
    ''' </summary>
    ''' <param name="Value">Object to be serialized</param>
    ''' <param name="FileName">Filename where the object will be serialized.</param>
    ''' <remarks></remarks>
    Public Sub Serialize(Value As Object, FileName As String, Type As Type)

        ' FileMode.Create overwrites an existing file.
        Dim objFileStream As FileStream = New FileStream(FileName, FileMode.Create)
        Dim gzStream As GZipStream = New GZipStream(objFileStream, CompressionMode.Compress)
        Try
            Dim xs = New XmlSerializer(Type)
            xs.Serialize(gzStream, Value)
        Catch ex As Exception
            Throw ex
        Finally
            If gzStream IsNot Nothing Then
                gzStream.Flush()
                ' Closing the gzip stream writes its final block and closes the file. The size
                ' below is read afterwards, so it reflects the complete file.
                gzStream.Close()
                System.Console.Out.WriteLine("Serialized file size : " + CStr(FileSystem.GetFileInfo(FileName).Length) + " bytes")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Serialize and object in the given filename
    ''' </summary>
    ''' <param name="Value">Object to be serialized</param>
    ''' <param name="Filename">Filename where the object will be serialized.</param>
    ''' <remarks></remarks>
    Public Sub Serialize(Value As Object, Filename As String, Serializer As XmlSerializer)
        ' Same format as the overload above. The caller supplies the serializer, so one instance
        ' can be reused.
        Dim objFileStream As FileStream = New FileStream(Filename, FileMode.Create)
        Dim gzStream As GZipStream = New GZipStream(objFileStream, CompressionMode.Compress)
        Try
            Serializer.Serialize(gzStream, Value)
        Catch ex As Exception
            Throw ex
        Finally
            If gzStream IsNot Nothing Then
                gzStream.Flush()
                gzStream.Close()
            End If
        End Try
    End Sub

#End Region

End Module
End Namespace
