' Stand-in for HXTool.exe: takes the program's call ("integration <language> <workspace>"), leaves the workspace's Integration.hxt as it is and ends.
Imports System.IO

Module Program

    ''' <summary>
    ''' Checks the call the program makes: the word "integration", a culture (en-CA or fr-CA) and an
    ''' existing workspace folder (the program does not quote it, so a path with spaces arrives in
    ''' pieces and is joined again). Returns 0 for that call and 1 for any other, with a line on the
    ''' console either way.
    ''' </summary>
    Function Main(ByVal Args() As String) As Integer
        If Args.Length >= 3 AndAlso Args(0) = "integration" AndAlso (Args(1) = "en-CA" OrElse Args(1) = "fr-CA") Then
            Dim strWorkspace As String = String.Join(" ", Args, 2, Args.Length - 2)
            If Directory.Exists(strWorkspace) Then
                Console.WriteLine("HX Tool stand-in: no heat exchanger tool here; workspace " & strWorkspace & " (" & Args(1) & ") left unchanged.")
                Return 0
            End If
        End If
        Console.Error.WriteLine("Usage: HXTool integration <en-CA|fr-CA> <workspace folder>")
        Return 1
    End Function

End Module
