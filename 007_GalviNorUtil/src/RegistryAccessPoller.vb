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
            ' Demand checks the code-access permission of the call stack and throws if it is not
            ' granted. It neither opens the key nor reads its access list.
            Dim rp As New Security.Permissions.RegistryPermission(Security.Permissions.RegistryPermissionAccess.Read, Path)
            rp.Demand()
            CanRead = True
        Catch
            CanRead = False
        End Try
        Try
            Dim rp As New Security.Permissions.RegistryPermission(Security.Permissions.RegistryPermissionAccess.Write, Path)
            rp.Demand()
            CanWrite = True
        Catch ex As Exception
            CanWrite = False
        End Try
        If CanRead And CanWrite Then : menumresult = enumRegistryAccessRights.ReadAndWrite
        Else
            If CanRead Then : menumresult = enumRegistryAccessRights.Read
            ElseIf CanWrite Then : menumresult = enumRegistryAccessRights.Write
            Else : menumresult = enumRegistryAccessRights.None
            End If
        End If
        Return menumresult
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
        ReadAndWrite = 3
    End Enum
End Class
