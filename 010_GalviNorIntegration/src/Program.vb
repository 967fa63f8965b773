Imports System.IO
Imports System.Runtime.CompilerServices

''' <summary>
''' The start of the program: the WPF application object where WPF exists, the main controller
''' with the command line (a .hra path opens that project) and its main window, whose closing
''' keeps the user settings for the next start.
''' </summary>
Module Program

    <STAThread()>
    Public Sub Main(ByVal Arguments As String())
        Try
            CreateIntegrationApp()
        Catch ex As Exception
            ' Without WPF (Mono) the WinForms program starts without the WPF application object.
        End Try

        Dim objController As New MainController()
        objController.CommandLineArguments = String.Join(" ", Arguments)
        For Each strArgument As String In Arguments
            If strArgument.EndsWith(".hra", StringComparison.OrdinalIgnoreCase) AndAlso File.Exists(strArgument) Then
                objController.DefaultFilename = Path.GetFullPath(strArgument)
                objController.OpenDefaultFilename = True
            End If
        Next

        objController.ShowMain()
        objController.Dispose()
    End Sub

    ''' <summary>
    ''' Kept apart from Main so that the WPF types load only when this runs.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Sub CreateIntegrationApp()
        Dim objApplication As New IntegrationApp()
    End Sub

End Module
