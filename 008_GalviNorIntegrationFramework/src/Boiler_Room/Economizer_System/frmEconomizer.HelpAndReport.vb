Namespace Boiler_Room.Economizer_System
Partial Class frmEconomizer
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Private Sub ShowHandCursor(sender As Object, e As System.EventArgs)
        Me.Cursor = Windows.Forms.Cursors.Hand
    End Sub

    Private Sub ShowDefaultCursor(sender As Object, e As System.EventArgs)
        Me.Cursor = Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Only a PictureBox or collapsible panel sender is read, and its Tag holds the help topic. Any
    ''' other sender, a missing Tag or an empty topic exits without opening help.
    ''' </summary>
    Private Sub ShowHelp(sender As Object, e As System.EventArgs) Implements BaseFramework.View.IHelpForm.ShowHelp
        Dim l_strMessage As String = ""
        Dim strFile As String = ""
        If TypeOf sender Is System.Windows.Forms.PictureBox Then
            Dim pic As System.Windows.Forms.PictureBox = CType(sender, System.Windows.Forms.PictureBox)
            If pic.Tag Is Nothing Then Exit Sub
            l_strMessage = pic.Tag.ToString()
        ElseIf TypeOf sender Is BaseFramework.CustomControl.ucCollapsiblePanel Then
            Dim c As BaseFramework.CustomControl.ucCollapsiblePanel = CType(sender, BaseFramework.CustomControl.ucCollapsiblePanel)
            If c.Tag Is Nothing Then Exit Sub
            l_strMessage = c.Tag.ToString()
        End If
        If Util.UtilModule.IsNullOrEmptyString(l_strMessage) Then Exit Sub
        strFile = mobjController.HelpFilePath
        ' Opens the topic in the controller's help file, with this form as the owner.
        Help.ShowHelp(Me, strFile, HelpNavigator.Topic, l_strMessage)
    End Sub

    Public Sub PrintReport() Implements Boiler_Room.Boilerroom_System.IBoilerForm.PrintReport
        ' The form's Name is passed to the controller, so renaming the form changes the report
        ' request.
        mobjController.PrintEquipmentReport(Me.Name)
    End Sub

    Public Sub ShowPdfReport() Implements Boiler_Room.Boilerroom_System.IBoilerForm.ShowPdfReport
        mobjController.ShowEquipmentPdfReport(Me.Name)

    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                ' Handlers are released before the designer components are disposed, and only when
                ' disposing.
                RemoveEventHandlers()
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub


End Class
End Namespace
