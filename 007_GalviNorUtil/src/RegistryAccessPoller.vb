' Probes a registry path for the current user by opening it once read-only and once writable, each
' attempt in its own Try, and merges the two outcomes into a flags value. Poll stores that value
' in menumresult and returns it, and CanRead, CanWrite and Result only read what the latest Poll
' left there. OpenKey turns the path text into a hive root plus subkey.
Imports Microsoft.Win32

Public Class RegistryAccessPoller
    ''' <summary>
    ''' This holds the outcome of the last Poll and stays None until Poll is called.
    ''' </summary>
    Protected menumresult As enumRegistryAccessRights = enumRegistryAccessRights.None

    Public Sub New()
    End Sub
    Public ReadOnly Property CanRead() As Boolean
        Get
            ' ReadAndWrite contains the Read bit, so it also reports true here.
            Return (menumresult And enumRegistryAccessRights.Read) = enumRegistryAccessRights.Read
        End Get
    End Property
    Public ReadOnly Property CanWrite() As Boolean
        Get
            Return (menumresult And enumRegistryAccessRights.Write) = enumRegistryAccessRights.Write
        End Get
    End Property
    Public Function Poll(Path As String) As enumRegistryAccessRights
        Dim CanRead As Boolean = False
        Dim CanWrite As Boolean = False
        Try
            ' Opening the key checks the access list of the key for the current user and throws
            ' if the requested access is not granted.
            Using key As RegistryKey = OpenKey(Path, False)
                ' OpenSubKey gives Nothing when the key does not exist, so a missing key reads as
                ' not readable rather than throwing.
                CanRead = key IsNot Nothing
            End Using
        Catch
            CanRead = False
        End Try
        Try
            ' Kept in a separate Try so a refused write cannot cancel a read that already
            ' succeeded.
            Using key As RegistryKey = OpenKey(Path, True)
                CanWrite = key IsNot Nothing
            End Using
        Catch ex As Exception
            CanWrite = False
        End Try
        ' Both true gives ReadAndWrite (3), one alone gives Read (1) or Write (2), and neither
        ' gives None (0).
        If CanRead And CanWrite Then : menumresult = enumRegistryAccessRights.ReadAndWrite
        Else
            If CanRead Then : menumresult = enumRegistryAccessRights.Read
            ElseIf CanWrite Then : menumresult = enumRegistryAccessRights.Write
            Else : menumresult = enumRegistryAccessRights.None
            End If
        End If
        Return menumresult
    End Function
    Private Shared Function OpenKey(Path As String, Writable As Boolean) As RegistryKey
        Dim i As Integer = Path.IndexOf("\"c)
        ' For "hkey_current_user\Software\X", i is 17, so hive is "HKEY_CURRENT_USER" after
        ' uppercasing and subKey is "Software\X".
        Dim hive As String = If(i < 0, Path, Path.Substring(0, i)).ToUpperInvariant()
        Dim subKey As String = If(i < 0, String.Empty, Path.Substring(i + 1))
        Dim root As RegistryKey
        Select Case hive
            Case "HKEY_LOCAL_MACHINE" : root = Registry.LocalMachine
            Case "HKEY_CURRENT_USER" : root = Registry.CurrentUser
            Case "HKEY_CLASSES_ROOT" : root = Registry.ClassesRoot
            Case "HKEY_USERS" : root = Registry.Users
            Case "HKEY_CURRENT_CONFIG" : root = Registry.CurrentConfig
            Case "HKEY_PERFORMANCE_DATA" : root = Registry.PerformanceData
            ' Poll catches this, so an unknown hive ends as None instead of reaching the caller.
            Case Else : Throw New ArgumentException("Unknown registry hive.", "Path")
        End Select
        Return root.OpenSubKey(subKey, Writable)
    End Function
    Public ReadOnly Property Result() As enumRegistryAccessRights
        Get
            Return menumresult
        End Get
    End Property
    <Flags>
    Public Enum enumRegistryAccessRights As Integer
        None = 0
        Read = 1
        Write = 2
        ''' <summary>
        ''' Equal to Read Or Write, so the bit tests in CanRead and CanWrite both pass for it.
        ''' </summary>
        ReadAndWrite = 3
    End Enum
End Class
