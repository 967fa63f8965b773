' Loads a saved application file into the main controller after working out which of three formats
' it uses: plain XML, gzip-compressed XML, or a zip archive that is unpacked into the workspace
' and whose LocalFile.hra is read as gzip. Deserialize tries the formats in that order and reopens
' the file for each attempt, because each test reads or closes its stream. The matching stream
' then goes to the stream overload of Deserialize, and the UI is refreshed. InspectStreamVersion
' reads the saved version number from the end of a file and runs the unit and enum upgrades that
' version needs.
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO
Imports System.Text
Imports GalviNor.Units

Imports GalviNor.Integration.Framework.Library.ApplicationModules
Imports GalviNor.Integration.Framework.Library.SerializationModule
Imports GalviNor.Integration.Framework.Library.ErrorModule
Imports GalviNor.Integration.Framework.Library.StorageModule
Imports GalviNor.Integration.Framework.Library.UIUtilityModule
Imports GalviNor.Integration.Framework.Library.FileInspectionModule
Imports System.ComponentModel
Imports System.Windows.Forms
Imports GalviNor.Util
Imports GalviNor.Util.UtilModule
Imports GalviNor.Integration.Framework.Library
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery
Imports GalviNor.Integration.Framework.ToolsOptions

Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Integration.LanguageResources
Imports System.IO.Compression
Imports Ionic.Zip

Partial Public Class MainController
    Inherits Framework.BaseFramework.BaseMainController
    Implements IDisposable


#Region "Attributes"


    ''' <summary>
    ''' Shared serializer for MainController; when it is not Nothing, IsSimpleCompressedFile reuses
    ''' it instead of building a new XmlSerializer.
    ''' </summary>
    Private Shared _Serializer As XmlSerializer

#End Region

#Region "Constants"

    ''' <summary>
    ''' Resource ID of the text shown on the loading progress bar, looked up in the current
    ''' language.
    ''' </summary>
    Private Const STR_MENU_LOADING_DOTS As Integer = 503

#End Region

#Region "Serialization"

    ''' <summary>
    ''' Deserialized the MainController file of the saved application.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Deserialize()
        Dim objFileStream As FileStream
        Dim objGzipStream As GZipStream


        ' Stays True for the whole load and is reset on both the success and failure paths, so
        ' code elsewhere can tell that a file is being loaded.
        mboolIsDeserializing = True

        InitializedLoadingProgressBar(ResourcesUtil.GetString(STR_MENU_LOADING_DOTS, LanguageSelection.CurrentLanguage))
        Try
        'Close all current tabs.
        CloseAllTabbedDocument()
        ClearErrorList()

        ' Compatibility mode is switched on only while the file is read, and is switched off again
        ' after the load or before the exception is rethrown.
        AMeasure.CompatibilityMode = True

        objFileStream = New FileStream(mstrDefaultFilePath, FileMode.Open, FileAccess.Read)

        ' IsXmlFile seeks back to position 0, so the same stream can be passed on without
        ' reopening it.
        If IsXmlFile(objFileStream) Then
            Deserialize(objFileStream)
        Else
            If objFileStream.CanRead Then
                objFileStream.Flush()
            End If
            If objFileStream.CanRead Then
                objFileStream.Close()
            End If

            ' The file is reopened because the XML check has already closed the earlier stream.
            objFileStream = New FileStream(mstrDefaultFilePath, FileMode.Open, FileAccess.Read)
            objGzipStream = New GZipStream(objFileStream, CompressionMode.Decompress)
            ' The test fully deserializes the gzip content, so the stream is spent; a new file and
            ' gzip stream are opened below for the real read.
            If IsSimpleCompressedFile(objGzipStream) Then
                If objFileStream.CanRead Then
                    objFileStream.Flush()
                End If
                If objFileStream.CanRead Then
                    objFileStream.Close()
                End If
                If objFileStream.CanRead Then
                    objGzipStream.Flush()
                End If
                If objFileStream.CanRead Then
                    objGzipStream.Close()
                End If
                objFileStream = New FileStream(mstrDefaultFilePath, FileMode.Open, FileAccess.Read)
                objGzipStream = New GZipStream(objFileStream, CompressionMode.Decompress)
                Deserialize(objGzipStream)
            ElseIf IsWorkspaceCompressedFile() Then
                ExtractWorkspaceCompressedFile()
                If objFileStream.CanRead Then
                    objFileStream.Flush()
                End If
                If objFileStream.CanRead Then
                    objFileStream.Close()
                End If
                If objFileStream.CanRead Then
                    objGzipStream.Flush()
                End If
                If objFileStream.CanRead Then
                    objGzipStream.Close()
                End If
                objFileStream = New FileStream(GetWorkspacePath() + Path.DirectorySeparatorChar + "LocalFile.hra", FileMode.Open)
                objGzipStream = New GZipStream(objFileStream, CompressionMode.Decompress)
                Deserialize(objGzipStream)
            Else
                ' Anything that is neither XML, gzip-compressed XML nor a zip archive is rejected
                ' here, and the Catch block below handles it like any other load failure.
                Throw New IOException("Cannot read file")
            End If
        End If
        Catch
            ' Resets the load state and removes the progress bar before rethrowing, so a failed
            ' load does not leave the UI in loading mode.
            AMeasure.CompatibilityMode = False
            RemoveLoadingProgressBar()
            mboolIsDeserializing = False
            Throw
        End Try

        If AMeasure.CompatibilityMode Then
            AMeasure.CompatibilityMode = False
        End If

        If AMeasure.CompatibilityMode Then
            AMeasure.CompatibilityMode = False
        End If

        ' These UI updates run only after a successful load and work from the state the load has
        ' just filled in.
        RemoveLoadingProgressBar()

        'Update application main title.
        UpdateApplicationMainTitle()

        RefreshToolBarVisibility()

        PopulateGlobalTree()

        OpenTabsFromThisFile()

        SelectFirstNonEmptyModule()

        mboolIsDeserializing = False

    End Sub

    Private Sub ExtractWorkspaceCompressedFile()
        ' The trailing separator makes the prefix check below match only paths inside the
        ' workspace folder, not a sibling folder whose name begins the same way.
        Dim strWorkspacePath As String = GetWorkspacePath() + Path.DirectorySeparatorChar
        Dim strFullWorkspacePath As String = Path.GetFullPath(strWorkspacePath)
        Using objZipFile As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(mstrDefaultFilePath)
            ' Every entry is checked before anything is written, so one entry that resolves
            ' outside the workspace (for example "..\x") stops the whole extraction with nothing
            ' extracted.
            For Each objEntry As ZipEntry In objZipFile
                Dim strTargetPath As String = Path.GetFullPath(Path.Combine(strFullWorkspacePath, objEntry.FileName))
                If Not strTargetPath.StartsWith(strFullWorkspacePath, StringComparison.OrdinalIgnoreCase) Then
                    Throw New IOException("Cannot read file")
                End If
            Next
            ' Files already in the workspace are overwritten without a prompt.
            objZipFile.ExtractAll(strWorkspacePath, ExtractExistingFileAction.OverwriteSilently)
        End Using
    End Sub

    Private Function IsXmlFile(ByVal objStream As FileStream) As Boolean
        ' The declaration text "<?xml version="1.0" is 18 characters, so the array holds 22 bytes
        ' and the read below takes 21 of them.
        Dim bytBuffer(0 To "<?xml version=""1.0".Length + 3) As Byte
        Dim intNumberByteRead As Integer
        Dim strBuffer As String
        intNumberByteRead = objStream.Read(bytBuffer, 0, "<?xml version=""1.0".Length + 3)
        ' Contains is used rather than StartsWith, so the check also passes when a few bytes come
        ' before the declaration inside the 21-byte window.
        strBuffer = New UTF8Encoding().GetString(bytBuffer).Trim
        ' Rewinds the stream so the caller can deserialize from its start.
        objStream.Seek(0, SeekOrigin.Begin)
        If strBuffer.Contains("<?xml version=""1.0") Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function IsSimpleCompressedFile(ByVal gzipStream As GZipStream) As Boolean
        Dim objSerializer As XmlSerializer
        If _Serializer IsNot Nothing Then
            objSerializer = _Serializer
        Else
            objSerializer = New XmlSerializer(GetType(MainController))
        End If
        Try
            GalviNor.Integration.Framework.HeatExchange.HeatRecovery.HeatRecoveryController.SetManualSerialization(True)
            ' The result is thrown away; only the success or failure of a full deserialization
            ' decides whether the stream holds gzip-compressed MainController XML.
            Dim objDeserialization As MainController = CType(objSerializer.Deserialize(gzipStream), MainController)
            Return True
        Catch ex As Exception
            ' On failure the gzip stream, and with it the file stream it wraps, is closed here
            ' before False is returned.
            gzipStream.Flush()
            gzipStream.Close()
        Finally
            ' Manual serialization on HeatRecoveryController is turned off whether the test
            ' succeeds or fails.
            GalviNor.Integration.Framework.HeatExchange.HeatRecovery.HeatRecoveryController.SetManualSerialization(False)
        End Try
        Return False
    End Function

    Private Function IsWorkspaceCompressedFile() As Boolean
        Try
            ' ZipFile.Read throws for a file that is not a zip archive, and the Catch turns that
            ' into False.
            Using objZipFile As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(mstrDefaultFilePath)
                If Ionic.Zip.ZipFile.IsZipFile(mstrDefaultFilePath) Then
                    Return True
                End If
            End Using
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Shared Function VerifyFileIsReadOnly(ByVal FileName As String) As Boolean
        ' A missing file counts as not read-only.
        If Not File.Exists(FileName) Then
            Return False
        End If

        ' Test the attributes of the file to see if it is ReadOnly.
        If (File.GetAttributes(FileName) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns a StreamReader opened fresh on FileName, which starts at the beginning of the file.
    ''' It returns one even when the version check or an upgrade failed, as long as the file still
    ''' exists, and returns Nothing only when the file is gone.
    ''' </summary>
    Private Function InspectStreamVersion(ByVal FileName As String) As StreamReader
        Dim objFileStream As FileStream = Nothing
        Try
            objFileStream = New FileStream(FileName, FileMode.Open)
            Dim intBufferSize As Integer = 0
            Dim intNumberReadBytes As Integer = 0
            Dim bytChunck() As Byte
            Dim strChunck As String = ""
            Dim strVersionNumber As String = ""


            ' Only the last 1030 bytes at most are searched, because the version tag is expected
            ' near the end of the file.
            intBufferSize = Math.Min(CInt(objFileStream.Length), 1030)
            If intBufferSize.Equals(0) Then
                ' An empty file is rejected here; the Catch below records the exception through
                ' ExceptionAppend.
                Throw New Exception
            End If
            ReDim bytChunck(0 To intBufferSize)
            If objFileStream.CanSeek Then
                objFileStream.Seek(-intBufferSize, SeekOrigin.End)
            End If
            intNumberReadBytes = objFileStream.Read(bytChunck, 0, intBufferSize)
            Do While intNumberReadBytes > 0
                strChunck = ByteArrayToString(bytChunck)
                If strChunck.Contains("<VersionNumber") And strChunck.Contains("</VersionNumber") Then
                    Dim intPosition As Integer

                    intPosition = strChunck.IndexOf("<VersionNumber")
                    If intPosition > -1 Then
                        Dim intEndPosition As Integer
                        intEndPosition = strChunck.IndexOf("</", intPosition)
                        ' The 15 skipped characters are the length of "<VersionNumber>". For
                        ' example, "<VersionNumber>1.2.1.3730</VersionNumber>" gives "1.2.1.3730",
                        ' which runs up to the next "</".
                        strVersionNumber = strChunck.Substring(intPosition + 15, intEndPosition - (intPosition + 15))
                        Exit Do
                    End If
                End If
                ' Keeps the last 30 bytes so a tag split between two reads can still be found.
                ' When the seek above has worked, the window already reaches the end of the file,
                ' so the next read returns 0 and the loop ends.
                MoveBytesForward(bytChunck, 30)
                intNumberReadBytes = objFileStream.Read(bytChunck, 29, intBufferSize - 30)
            Loop

            ' No upgrade runs when the saved version equals the running version.
            If mstrVersionNumber.CompareTo(strVersionNumber) <> 0 Then
                Select Case strVersionNumber
                    Case "0.3.0.0A"
                        If Not mstrCommandLineArguments.ToLower.Contains("/skip_fileupgrade") Then

                        End If
                    Case "0.3.0.0B"
                        ReplaceRefrigerationUnits(objFileStream)
                        ReplaceCompressedAirUnits(objFileStream)
                    Case "0.4.0.0C"
                        ReplaceRefrigerationEnums_v0400C(objFileStream)
                        ReplaceCompressedAirEnums_v0400C(objFileStream)
                        ReplaceProcessHeatingAndCoolingUnits_v0400C(objFileStream)
                        ReplaceStreamAndHeatRecoveryUnits(objFileStream)
                    Case "0.4.0.2387D"
                        ReplaceStreamAndHeatRecoveryUnits(objFileStream)
                    Case "1.2.1.3730"
                        AMeasure.CompatibilityMode = True
                        ReplaceFurnaceByProductCategory(objFileStream)
                    ' The version stays "" when no VersionNumber tag was found in the window.
                    Case "" ' First version because until version 0.3.0.0A, the version number was never saved
                        ' The /skip_fileupgrade switch turns the upgrades off, matched in any
                        ' letter case.
                        If Not mstrCommandLineArguments.ToLower.Contains("/skip_fileupgrade") Then
                            ReplaceBoilerUnits(objFileStream)
                            ReplaceRefrigerationUnits(objFileStream)
                            ReplaceCompressedAirUnits(objFileStream)

                            'V1.11 SubClass Process Streams have been converted to interfaces
                            'V1.11 ProcessStream.FluidType and Gas.FluidCategory properties have been deleted
                            ReplaceProcessStreamFluidType(objFileStream)
                        End If
                    Case Else
                End Select
            End If

            objFileStream.Flush()
            objFileStream.Close()
        Catch ex As Exception
            If objFileStream IsNot Nothing Then
                objFileStream.Close()
            End If
            ExceptionAppend(ex)
        End Try
        If File.Exists(FileName) Then
            Return New StreamReader(FileName)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Copies the last Count bytes to the front of the array. For a 1031-byte array and Count 30,
    ''' Bytes(0..29) receive Bytes(1001..1030). Arrays shorter than Count are left as they are.
    ''' </summary>
    Private Sub MoveBytesForward(ByRef Bytes As Byte(), ByVal Count As Integer)
        If Bytes.Length >= Count Then
            For i As Integer = 0 To Count - 1
                Bytes(i) = Bytes(Bytes.Length - Count + i)
            Next
        End If
    End Sub

#End Region



End Class
