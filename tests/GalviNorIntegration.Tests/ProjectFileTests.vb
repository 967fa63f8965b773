Imports System.IO
Imports System.Windows.Forms
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Integration
Imports GalviNor.Integration.Framework.Boiler_Room
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer_System
Imports GalviNor.Units
Imports Ionic.Zip

Public Class ProjectFileTests

    ''' <summary>
    ''' A project with its plant information and one boiler in the base case.
    ''' </summary>
    Private Shared Function NewProject(ProjectName As String) As MainController
        Dim objController As New MainController()
        objController.GeneralInformations.ProjectName = ProjectName
        Dim objProject As BoilerroomProject = objController.BoilerController.Project
        objProject.BaseBoilerroom = New Boilerroom(objController.BoilerController)
        objProject.ProposedBoilerroom = New Boilerroom(objController.BoilerController)
        objProject.BaseBoilerroom.Boilers.Add(New Boiler("Boiler 1"))
        Return objController
    End Function

    Private Shared Function SaveProject(objController As MainController) As String
        objController.DefaultFilename = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".hra")
        objController.Serialize()
        Return objController.DefaultFilename
    End Function

    Private Shared Function OpenProject(FileName As String) As MainController
        Dim objController As New MainController()
        objController.DefaultFilename = FileName
        objController.Deserialize()
        Return objController
    End Function

    ''' <summary>
    ''' Answers the next dialog box (message box or form) that shows on this thread; disposing the
    ''' timer returned withdraws the answer.
    ''' </summary>
    Friend Shared Function AnswerNextDialog(Answer As Action(Of Form)) As Timer
        Dim objTimer As New Timer With {.Interval = 100}
        AddHandler objTimer.Tick, Sub()
                                      For Each objForm As Form In Application.OpenForms
                                          If objForm.Modal Then
                                              objTimer.Stop()
                                              Try
                                                  Answer(objForm)
                                              Catch
                                                  ' A failed answer still closes the dialog, so the test fails instead of waiting.
                                                  objForm.DialogResult = DialogResult.Cancel
                                                  Throw
                                              End Try
                                              Return
                                          End If
                                      Next
                                  End Sub
        objTimer.Start()
        Return objTimer
    End Function

    <Fact>
    Public Sub SavedProjectOpensWithItsPlantInformationAndBoiler()
        Dim strFileName As String = SaveProject(NewProject("Plant A"))

        Dim objOpened As MainController = OpenProject(strFileName)

        Assert.Equal("Plant A", objOpened.GeneralInformations.ProjectName)
        Assert.NotNull(objOpened.BoilerController.Project.BaseBoilerroom.Boilers.Find("Boiler 1"))
    End Sub

    <Fact>
    Public Sub ProjectWrittenAsGzipOrAsZipWorkspaceOpens()
        Dim strZipFile As String = SaveProject(NewProject("Plant B"))
        ' The workspace zip holds the project as a gzip file; that file alone is the plain form.
        Dim strGzipFile As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".hra")
        Using objZip As ZipFile = ZipFile.Read(strZipFile)
            Using objStream As New FileStream(strGzipFile, FileMode.Create)
                objZip("LocalFile.hra").Extract(objStream)
            End Using
        End Using

        Assert.Equal("Plant B", OpenProject(strZipFile).GeneralInformations.ProjectName)
        Assert.Equal("Plant B", OpenProject(strGzipFile).GeneralInformations.ProjectName)
    End Sub

    <Fact>
    Public Sub ChangedProjectAsksToBeSavedAndUnchangedOneDoesNot()
        Dim strFileName As String = SaveProject(NewProject("Plant C"))
        Dim objController As New MainController()
        ' A new controller may ask whether to save its empty project first.
        Using AnswerNextDialog(Sub(objForm) objForm.DialogResult = DialogResult.No)
            objController.OpenPreviousFile_Click(New Control() With {.Tag = strFileName}, EventArgs.Empty)
        End Using
        Assert.Equal(DialogResult.No, objController.NeedSaving())

        objController.GeneralInformations.ProjectName = "Plant D"
        Dim boolAsked As Boolean = False
        Using AnswerNextDialog(Sub(objForm)
                                   boolAsked = True
                                   objForm.DialogResult = DialogResult.Cancel
                               End Sub)
            Assert.Equal(DialogResult.Cancel, objController.NeedSaving())
        End Using
        Assert.True(boolAsked)
    End Sub

    <Fact>
    Public Sub OpenedProjectIsInTheRecentList()
        Dim strFileName As String = SaveProject(NewProject("Plant E"))
        Dim objController As New MainController()
        objController.DefaultFilename = strFileName
        ' The open dialog starts on the default file name: its Open button takes it.
        Using AnswerNextDialog(Sub(objForm) FindButton(objForm, "Open").PerformClick())
            objController.OpenProject()
        End Using

        Assert.Contains(strFileName, objController.GetRecentProjectsList())
        Assert.Equal("Plant E", objController.GeneralInformations.ProjectName)
    End Sub

    ''' <summary>
    ''' Tools > Plant information (the menu item) takes the prices with the fuel list the project
    ''' file keeps, as the navigation pane's button does; a price of three decimals stays whole when
    ''' a fuel ticked afterwards shows the prices again to two.
    ''' </summary>
    <Fact>
    Public Sub PriceEnteredThroughToolsPlantInformationIsSavedWithTheProject()
        Dim objDefault As EnergyCost = Fuels.NaturalGas.Cost
        Dim objElectricity As EnergyCost = Fuels.Electricity.Cost
        Dim blnOil2 As Boolean = Fuels.Oil2.Selected
        Try
            Dim objController As New MainController()
            Using AnswerNextDialog(Sub(objForm)
                                       objForm.Controls.Find("txtNaturalGasCost", True)(0).Text = "0.42"
                                       objForm.Controls.Find("txtElectricityCost", True)(0).Text = "0.082"
                                       objForm.ValidateChildren(ValidationConstraints.None)
                                       CType(objForm.Controls.Find("chkOil2Cost", True)(0), CheckBox).Checked = True
                                       objForm.ValidateChildren(ValidationConstraints.None)
                                       objForm.DialogResult = DialogResult.OK
                                   End Sub)
                objController.ShowPlantInformation()
            End Using
            Dim strFileName As String = SaveProject(objController)
            ' A new start holds the default prices until the project is opened.
            Fuels.NaturalGas.Cost = objDefault
            Fuels.Electricity.Cost = objElectricity

            OpenProject(strFileName)

            Assert.Equal(0.42D, Math.Round(Fuels.NaturalGas.Cost.Value(EnergyCost.EnergyUnit.DollarPerCubicMetre), 2))
            Assert.Equal(0.082D, Math.Round(Fuels.Electricity.Cost.Value(EnergyCost.EnergyUnit.DollarPerKiloWattHour), 3))
        Finally
            Fuels.NaturalGas.Cost = objDefault
            Fuels.Electricity.Cost = objElectricity
            Fuels.Oil2.Selected = blnOil2
        End Try
    End Sub

    ''' <summary>
    ''' New project (File > New, the start page's link) with an economizer's form open, never entered:
    ''' its tab closes with the others and nothing is thrown out of a handler (under Mono that closes
    ''' the main window and ends the program).
    ''' </summary>
    <Fact>
    Public Sub NewProjectWithAnEconomizerOpenThrowsNothingAndEmptiesTheProject()
        Dim objController As New MainController()
        Dim objError As Exception = Nothing
        Dim blnEmptied As Boolean = False
        ' Every question (save? plant information) is answered No; the main window is left alone.
        Dim objAnswers As New Timer With {.Interval = 100}
        AddHandler objAnswers.Tick, Sub()
                                        For Each objForm As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                            If objForm.Modal AndAlso Not TypeOf objForm Is frmMainMDI Then objForm.DialogResult = DialogResult.No
                                        Next
                                    End Sub
        Dim objSteps As New Timer With {.Interval = 200}
        AddHandler objSteps.Tick, Sub()
                                      Dim objMain As frmMainMDI = Application.OpenForms.OfType(Of frmMainMDI)().FirstOrDefault()
                                      If objMain Is Nothing OrElse Not objMain.Visible Then Return
                                      objSteps.Stop()
                                      Dim objProject As BoilerroomProject = objController.BoilerController.Project
                                      objProject.BaseBoilerroom = New Boilerroom(objController.BoilerController)
                                      objProject.ProposedBoilerroom = New Boilerroom(objController.BoilerController)
                                      objProject.BaseBoilerroom.Economizers.Add(New Economizer("Eco 1"))
                                      objController.ShowForm("Eco 1")
                                      objAnswers.Start()
                                      objController.NewProject()
                                      blnEmptied = objController.IsValidName("Eco 1", False)
                                      objMain.Close()
                                  End Sub
        Dim objHandler As New Threading.ThreadExceptionEventHandler(Sub(sender, e) objError = e.Exception)
        AddHandler Application.ThreadException, objHandler
        Try
            objSteps.Start()
            objController.ShowMain()
        Finally
            RemoveHandler Application.ThreadException, objHandler
            objAnswers.Dispose()
            objSteps.Dispose()
        End Try

        Assert.Null(objError)
        Assert.True(blnEmptied)
    End Sub

    ''' <summary>
    ''' A project file of version 0.4.0.2387D is brought up to date in place: its stream temperatures take their unit,
    ''' and a stream name with accented letters keeps them, as the file is written and read in UTF-8.
    ''' </summary>
    <Fact>
    Public Sub OlderProjectUpgradedInPlaceKeepsAccentedStreamNames()
        Dim strStreams As String = "<ProcessStreamController><BaseStreams><Name>Eau de séchage à 80 °C</Name><InitialTemperature>80</InitialTemperature></BaseStreams></ProcessStreamController>"
        Dim bytFile As Byte() = System.Text.Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""utf-8""?><MainController>" & strStreams & "<VersionNumber>0.4.0.2387D</VersionNumber></MainController>")
        Using objStream As New MemoryStream()
            objStream.Write(bytFile, 0, bytFile.Length)

            GetType(MainController).Assembly.GetType("GalviNor.Integration.FileInspectionModule").GetMethod("ReplaceStreamAndHeatRecoveryUnits").Invoke(Nothing, {objStream})

            Dim strFile As String = System.Text.Encoding.UTF8.GetString(objStream.ToArray())
            Assert.Contains("<Name>Eau de séchage à 80 °C</Name>", strFile)
            Assert.Contains("<InitialTemperature><Value>80</Value><CurrentUnitDenotation>Celsius</CurrentUnitDenotation></InitialTemperature>", strFile)
            Assert.EndsWith("</ProcessStreamController><VersionNumber>0.4.0.2387D</VersionNumber></MainController>", strFile)
        End Using
    End Sub

    Private Shared Function FindButton(objParent As Control, Text As String) As Button
        For Each objControl As Control In objParent.Controls
            If TypeOf objControl Is Button AndAlso objControl.Text.Replace("&", "") = Text Then Return CType(objControl, Button)
            Dim objFound As Button = FindButton(objControl, Text)
            If objFound IsNot Nothing Then Return objFound
        Next
        Return Nothing
    End Function

End Class
