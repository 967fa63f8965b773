Imports System.IO
Imports GalviNor.Integration

Public Class LayoutTests

    ''' <summary>
    ''' The bars' visibility the main window saves at its close (VisibilityManager.SaveConfigFile in
    ''' ApplicationClosing) is what the next start reads back (LoadConfigFile in ShowMain), the
    ''' thermal equipment bar's too.
    ''' </summary>
    <Fact>
    Public Sub BarsHiddenAtCloseStayHiddenAtTheNextStart()
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(strFolder)
        Dim objClosing As New VisibilityManager()
        objClosing.BoilerBarVisible = False
        objClosing.ThermalEquipmentBarVisible = False
        objClosing.ErrorListVisible = False
        objClosing.SaveConfigFile(strFolder)

        Dim objStarting As New VisibilityManager()
        objStarting.LoadConfigFile(strFolder)

        Assert.False(objStarting.BoilerBarVisible)
        Assert.False(objStarting.ThermalEquipmentBarVisible)
        Assert.False(objStarting.ErrorListVisible)
        Assert.True(objStarting.StandardBarVisible)
        Directory.Delete(strFolder, True)
    End Sub

End Class
