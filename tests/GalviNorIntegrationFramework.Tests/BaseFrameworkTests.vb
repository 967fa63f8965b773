Imports GalviNor.Integration
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.Compression
Imports MigraDocCore.DocumentObjectModel
Imports MigraDocCore.DocumentObjectModel.Tables

''' <summary>
''' The rules the base holds for every module, shown on the compressed-air module.
''' </summary>
Public Class BaseFrameworkTests

    ''' <summary>
    ''' The program's main controller, keeping what reaches its error log.
    ''' </summary>
    Private Class LoggingMainController
        Inherits MainController

        Public ReadOnly Logged As New List(Of ValidationItem)

        Public Overrides Sub AddErrorLog(ValidationItems As Stack(Of ValidationItem))
            Logged.AddRange(ValidationItems)
            MyBase.AddErrorLog(ValidationItems)
        End Sub
    End Class

    <Fact>
    Public Sub Validation_GoesIntoTheErrorLog()
        Dim objMain As New LoggingMainController()
        Dim objController As CompressionController = objMain.CompressionController
        Dim objCompressor As New Compressor("C1")
        objCompressor.MotorEfficiency = 150D
        objController.UpdateEquipment(objCompressor, False)

        ' A validation asked without a stack is the outermost one: it hands its stack to the log.
        objController.ValidateAll()

        Dim objItem As ValidationItem = objMain.Logged.Single(Function(i) i.PropertyID = enumInputField.MotorEfficiency)
        Assert.StartsWith("C1 (", objItem.Name)
        Assert.Equal(enumSeverity.Errors, objItem.Severity)
        Assert.False(String.IsNullOrEmpty(objItem.Comment))

        ' A nested validation only fills the stack it is given.
        objMain.Logged.Clear()
        Dim objStack As Stack(Of ValidationItem) = objController.ValidateAll(New Stack(Of ValidationItem))
        Assert.Empty(objMain.Logged)
        Assert.Contains(objStack, Function(i) i.PropertyID = enumInputField.MotorEfficiency)
    End Sub

    <Fact>
    Public Sub BaseAndProposed_CopyThroughIBaseProposedController()
        Dim objMain As New MainController()
        Dim objController As IBaseProposedController = objMain.CompressionController
        Dim objCompressor As New Compressor("C1")
        objCompressor.OperatingHours = 6000D
        objController.UpdateEquipment(objCompressor, False)
        Assert.False(objController.ContainEquipment("C1", True))

        objController.CopyEquipmentBaseToProposed("C1", False)

        Dim objProposed As Compressor = CType(objController.GetEquipment("C1", True), Compressor)
        Assert.NotNull(objProposed)
        Assert.NotSame(objController.GetEquipment("C1", False), objProposed)
        Assert.Equal(6000D, objProposed.OperatingHours)

        ' The copies are separate: a change to the proposed one stays there until copied back.
        Dim objChanged As New Compressor(objProposed)
        objChanged.OperatingHours = 3000D
        objController.UpdateEquipment(objChanged, True)
        Assert.Equal(6000D, CType(objController.GetEquipment("C1", False), Compressor).OperatingHours)
        objController.CopyEquipmentProposedToBase("C1", False)
        Assert.Equal(3000D, CType(objController.GetEquipment("C1", False), Compressor).OperatingHours)
    End Sub

    <Fact>
    Public Sub ReportSection_BuiltByReportUtil()
        Dim objMain As New MainController()
        Dim objController As CompressionController = objMain.CompressionController
        objController.UpdateEquipment(New Compressor("C1"), False)
        Dim objDocument As New Document()
        objDocument.AddSection()

        objController.BuildEquipmentReport(objDocument, "C1")

        Dim lstTables As List(Of Table) = objDocument.LastSection.Elements.OfType(Of Table)().ToList()
        Assert.NotEmpty(lstTables)
        ' ReportUtil's input table: a header row (unit, base case, proposed case), then a row per input.
        Dim objInputs As Table = lstTables(0)
        Assert.Equal(4, objInputs.Columns.Count)
        Assert.True(objInputs.Rows.Count > 1)
    End Sub

    ''' <summary>
    ''' A collapsed panel that its anchors widen (its form grows) opens again at the height it had.
    ''' </summary>
    <Fact>
    Public Sub CollapsiblePanel_WidenedWhileCollapsed_OpensAtItsHeight()
        Using objPanel As New CustomControl.ucCollapsiblePanel()
            objPanel.Size = New System.Drawing.Size(300, 200)
            objPanel.IsExpanded = False
            objPanel.Width = 400

            objPanel.IsExpanded = True

            Assert.Equal(200, objPanel.Height)
        End Using
    End Sub

    ''' <summary>
    ''' A results line with a sub-line, opened: a unit picked on the sub-line reaches the line's
    ''' listener (the form keeping the choice) once, also after the line was shown again.
    ''' </summary>
    <Fact>
    Public Sub LineNode_UnitPickedOnASubLine_ReachesTheLineOnce()
        Dim objNode As New CustomControl.MeasureLineNode("Steam", GalviNor.Units.SteamProduction.Unit.MetricTonPerHour,
                                                         New GalviNor.Units.SteamProduction(10D), New GalviNor.Units.SteamProduction(12D), 1, "Steam production")
        objNode.UnitsList = GalviNor.Units.SteamProduction.Unit.BaseUnit.Grouping(1)
        Dim objSubNode As New CustomControl.MeasureLineNode("B1", GalviNor.Units.SteamProduction.Unit.MetricTonPerHour,
                                                            New GalviNor.Units.SteamProduction(10D), New GalviNor.Units.SteamProduction(12D), 1, "Steam production")
        objSubNode.UnitsList = GalviNor.Units.SteamProduction.Unit.BaseUnit.Grouping(1)
        objSubNode.Tag = 35
        objNode.Nodes.Add(objSubNode)
        Dim lstTags As New List(Of Integer)

        Using objForm As New System.Windows.Forms.Form()
            Dim objLine As New CustomControl.ucLineNode(objNode)
            AddHandler objLine.UnitChanged, Sub(Unit, Tag) lstTags.Add(Tag)
            objForm.Controls.Add(objLine)
            objForm.Show()
            objLine.IsExpanded = True
            Dim objSubLine As CustomControl.ucLineNode = objLine.Controls.Find("FlowLayoutPanel", False).Single().Controls.OfType(Of CustomControl.ucLineNode)().Single()
            Dim objCombo As System.Windows.Forms.ComboBox = CType(objSubLine.Controls.Find("ComboBox1", True).Single(), System.Windows.Forms.ComboBox)

            objCombo.SelectedIndex = If(objCombo.SelectedIndex = 0, 1, 0)
            Assert.Equal({35}, lstTags)

            ' Shown again twice, as a refresh of the results does.
            objLine.RefreshControl()
            objLine.RefreshControl()
            objCombo.SelectedIndex = If(objCombo.SelectedIndex = 0, 1, 0)
            Assert.Equal({35, 35}, lstTags)
        End Using
    End Sub

End Class
