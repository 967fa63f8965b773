' Drives the main controller through user actions: copying the whole project from base to proposed
' and back, renaming equipment from its tree menu, and opening the heat-recovery stream and pinch
' views where WPF cannot load. Each test builds its own MainController. Each action that raises a
' modal dialog runs inside a ProjectFileTests.AnswerNextDialog Using block, which answers that
' dialog and withdraws the answer when the action returns.
Imports System.Windows.Forms
Imports GalviNor.Integration
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.HeatExchange.Stream

Public Class NavigationTests

    ''' <summary>
    ''' A project with one boiler in the base case.
    ''' </summary>
    Private Shared Function NewProject() As MainController
        Dim objController As New MainController()
        Dim objProject As BoilerroomProject = objController.BoilerController.Project
        ' Both cases get a boilerroom, so a copy in either direction has a source and a target.
        objProject.BaseBoilerroom = New Boilerroom(objController.BoilerController)
        objProject.ProposedBoilerroom = New Boilerroom(objController.BoilerController)
        objProject.BaseBoilerroom.Boilers.Add(New Boiler("Boiler 1"))
        Return objController
    End Function

    <Fact>
    Public Sub WholeProjectCopiedBaseToProposedAndBack()
        Dim objController As MainController = NewProject()

        ' The copy asks for confirmation first, and Yes lets it go ahead.
        Using ProjectFileTests.AnswerNextDialog(Sub(objForm) objForm.DialogResult = DialogResult.Yes)
            objController.CopyProjectBaseToProposed()
        End Using
        Assert.NotNull(objController.BoilerController.Project.ProposedBoilerroom.Boilers.Find("Boiler 1"))

        ' Boiler 2 exists only in the proposed case, so finding it in the base afterwards proves
        ' the reverse copy.
        objController.BoilerController.Project.ProposedBoilerroom.Boilers.Add(New Boiler("Boiler 2"))
        Using ProjectFileTests.AnswerNextDialog(Sub(objForm) objForm.DialogResult = DialogResult.Yes)
            objController.CopyProjectProposedToBase()
        End Using
        Assert.NotNull(objController.BoilerController.Project.BaseBoilerroom.Boilers.Find("Boiler 2"))
    End Sub

    <Fact>
    Public Sub EquipmentRenamedFromItsTreeMenu()
        Dim objController As MainController = NewProject()
        ' The equipment's form is opened before its context menu is built.
        objController.ShowForm("Boiler 1")
        Dim objMenu As ContextMenuStrip = objController.GenerateContextMenu_LevelEquipment("Boiler 1", BaseEquipmentType.BOILER)
        ' The rename entry is taken by its position, so a change in the menu's item order breaks
        ' this test.
        Dim objRename As ToolStripItem = objMenu.Items(3)

        Using ProjectFileTests.AnswerNextDialog(Sub(objForm)
                                                    ' The rename dialog's text box is found by control
                                                    ' name anywhere in the form.
                                                    objForm.Controls.Find("TextBox1", True)(0).Text = "Boiler 3"
                                                    objForm.DialogResult = DialogResult.OK
                                                End Sub)
            objRename.PerformClick()
        End Using

        Assert.NotNull(objController.BoilerController.Project.BaseBoilerroom.Boilers.Find("Boiler 3"))
    End Sub

    ''' <summary>
    ''' The tests run where WPF is absent: the stream form cannot load, the program says so and the stream stays.
    ''' </summary>
    <Fact>
    Public Sub HeatRecoveryStreamShownWithoutWpfEndsOnAMessage()
        Dim objController As New MainController()
        ' The stream is added with the same False flag that the final ContainEquipment check uses.
        objController.HeatRecoveryController.UpdateEquipment(New HeatRecoveryStream("HR1"), False)
        Dim boolAsked As Boolean = False

        Using ProjectFileTests.AnswerNextDialog(Sub(objForm)
                                                    boolAsked = True
                                                    objForm.DialogResult = DialogResult.OK
                                                End Sub)
            objController.ShowHeatRecoveryStream("HR1")
        End Using

        ' The message box must have appeared, and the stream must still be in the project after
        ' the failed load.
        Assert.True(boolAsked)
        Assert.True(objController.HeatRecoveryController.ContainEquipment("HR1", False))
    End Sub

    <Fact>
    Public Sub PinchNewNetworkWithoutWpfEndsOnAMessage()
        Dim objController As New MainController()
        ' DirectCast throws if the projects box's first control is not a Button.
        Dim objButton As Button = DirectCast(objController.PinchIIController.CreateProjectsBox().Controls(0), Button)
        Dim boolAsked As Boolean = False

        Using ProjectFileTests.AnswerNextDialog(Sub(objForm)
                                                    boolAsked = True
                                                    objForm.DialogResult = DialogResult.OK
                                                End Sub)
            objButton.PerformClick()
        End Using

        Assert.True(boolAsked)
    End Sub

End Class
