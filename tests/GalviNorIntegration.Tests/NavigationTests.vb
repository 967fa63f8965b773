Imports System.Windows.Forms
Imports GalviNor.Integration
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System

Public Class NavigationTests

    ''' <summary>
    ''' A project with one boiler in the base case.
    ''' </summary>
    Private Shared Function NewProject() As MainController
        Dim objController As New MainController()
        Dim objProject As BoilerroomProject = objController.BoilerController.Project
        objProject.BaseBoilerroom = New Boilerroom(objController.BoilerController)
        objProject.ProposedBoilerroom = New Boilerroom(objController.BoilerController)
        objProject.BaseBoilerroom.Boilers.Add(New Boiler("Boiler 1"))
        Return objController
    End Function

    <Fact>
    Public Sub WholeProjectCopiedBaseToProposedAndBack()
        Dim objController As MainController = NewProject()

        Using ProjectFileTests.AnswerNextDialog(Sub(objForm) objForm.DialogResult = DialogResult.Yes)
            objController.CopyProjectBaseToProposed()
        End Using
        Assert.NotNull(objController.BoilerController.Project.ProposedBoilerroom.Boilers.Find("Boiler 1"))

        objController.BoilerController.Project.ProposedBoilerroom.Boilers.Add(New Boiler("Boiler 2"))
        Using ProjectFileTests.AnswerNextDialog(Sub(objForm) objForm.DialogResult = DialogResult.Yes)
            objController.CopyProjectProposedToBase()
        End Using
        Assert.NotNull(objController.BoilerController.Project.BaseBoilerroom.Boilers.Find("Boiler 2"))
    End Sub

    <Fact>
    Public Sub EquipmentRenamedFromItsTreeMenu()
        Dim objController As MainController = NewProject()
        objController.ShowForm("Boiler 1")
        Dim objMenu As ContextMenuStrip = objController.GenerateContextMenu_LevelEquipment("Boiler 1", BaseEquipmentType.BOILER)
        Dim objRename As ToolStripItem = objMenu.Items(3)

        Using ProjectFileTests.AnswerNextDialog(Sub(objForm)
                                                    objForm.Controls.Find("TextBox1", True)(0).Text = "Boiler 3"
                                                    objForm.DialogResult = DialogResult.OK
                                                End Sub)
            objRename.PerformClick()
        End Using

        Assert.NotNull(objController.BoilerController.Project.BaseBoilerroom.Boilers.Find("Boiler 3"))
    End Sub

End Class
