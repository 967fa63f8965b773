' Stand-in for HXTool.exe: takes the program's call ("integration <language> <workspace>"), leaves the workspace's Integration.hxt as it is and ends.
Imports System.IO

Module Program

    ''' <summary>
    ''' Checks the call the program makes: the word "integration", a culture (en-CA or fr-CA) and the
    ''' workspace folder (the program quotes it; a path that still arrives in pieces is joined
    ''' again; the folder is made only once a project is made, opened or saved). Returns 0
    ''' for that call and 1 for any other, with a line on the console either way.
    ''' </summary>
    Function Main(ByVal Args() As String) As Integer
        If Args.Length >= 3 AndAlso Args(0) = "integration" AndAlso (Args(1) = "en-CA" OrElse Args(1) = "fr-CA") Then
            Dim strWorkspace As String = String.Join(" ", Args, 2, Args.Length - 2)
            Console.WriteLine("HX Tool stand-in: no heat exchanger tool here; workspace " & strWorkspace & " (" & Args(1) &
                              If(Directory.Exists(strWorkspace), "", ", not made yet") & ") left unchanged.")
            Return 0
        End If
        Console.Error.WriteLine("Usage: HXTool integration <en-CA|fr-CA> <workspace folder>")
        Return 1
    End Function

End Module
