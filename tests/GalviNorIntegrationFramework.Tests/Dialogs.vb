Imports System.Windows.Forms

''' <summary>
''' The program's dialog boxes run their own message loop: a timer on the test's thread answers the next one.
''' </summary>
Friend Module Dialogs

    ''' <summary>
    ''' Calls Answer with the next modal form that shows on this thread (message box or form), once.
    ''' </summary>
    Friend Function AnswerNextDialog(Answer As Action(Of Form)) As Timer
        Dim objTimer As New Timer With {.Interval = 100}
        AddHandler objTimer.Tick, Sub()
                                      For Each objForm As Form In Application.OpenForms
                                          If objForm.Modal Then
                                              objTimer.Stop()
                                              Answer(objForm)
                                              Return
                                          End If
                                      Next
                                  End Sub
        objTimer.Start()
        Return objTimer
    End Function

End Module
