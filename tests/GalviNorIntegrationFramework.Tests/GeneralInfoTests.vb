' Tests for the plant's general information, where the dialog tests drive the real modal form.
' AnswerNextDialog starts a timer before ShowGeneralInformations is called, that call blocks
' inside the dialog's message loop, and the timer's callback edits the form and closes it. The
' assertions on the controller run only after the call returns. The other tests check water-cost
' conversion, the print-preview nodes and the fuel lists, which read the shared Fuels selection
' state.
Imports System.Windows.Forms
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Integration
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.GeneralInfo

''' <summary>
''' The plant's general information as the main controller shows it and the modules read it.
''' </summary>
Public Class GeneralInfoTests

    <Fact>
    Public Sub EditedCopyReplacesTheProjectsOnOk_AndRaisesGeneralInformationChanged()
        Dim objMain As New MainController()
        ' Keep the controller's original instance so that, after the dialog, the test can check
        ' whether it was replaced or left alone.
        Dim objBefore As GeneralInformations = objMain.GeneralInformations
        objBefore.ProjectName = "Plant A"
        Dim objEdited As GeneralInformations = Nothing
        Dim intChanged As Integer = 0
        AddHandler objMain.GeneralInformationChanged, Sub() intChanged += 1

        ' The timer has to be started before ShowGeneralInformations, because that call does not
        ' return until the dialog is closed. It is disposed only once the call has returned.
        Dim objTimer As Timer = AnswerNextDialog(
            Sub(objForm As Form)
                Dim frm As frmGeneralInformation = CType(objForm, frmGeneralInformation)
                ' The form edits a copy, never the project's own information.
                objEdited = frm.GeneralInformations
                Assert.NotSame(objBefore, objEdited)
                Assert.Equal("Plant A", objEdited.ProjectName)
                objEdited.ProjectName = "Plant B"
                objEdited.WaterCost = 3D
                ' Clicking the accept button closes the dialog by its OK path, which is the path
                ' under test here.
                frm.AcceptButton.PerformClick()
            End Sub)
        objMain.ShowGeneralInformations()
        objTimer.Dispose()

        ' Assert.Same shows that the controller takes the form's edited instance itself, rather
        ' than copying values into the old one.
        Assert.Same(objEdited, objMain.GeneralInformations)
        Assert.Equal("Plant B", objMain.GeneralInformations.ProjectName)
        Assert.Equal(3D, objMain.GeneralInformations.WaterCost)
        ' The original object still holds "Plant A", so the edits were made only to the copy.
        Assert.Equal("Plant A", objBefore.ProjectName)
        Assert.Equal(1, intChanged)
    End Sub

    <Fact>
    Public Sub CancelKeepsTheProjectsInformation()
        Dim objMain As New MainController()
        Dim objBefore As GeneralInformations = objMain.GeneralInformations
        Dim intChanged As Integer = 0
        AddHandler objMain.GeneralInformationChanged, Sub() intChanged += 1

        Dim objTimer As Timer = AnswerNextDialog(
            Sub(objForm As Form)
                CType(objForm, frmGeneralInformation).GeneralInformations.ProjectName = "Not kept"
                ' Setting DialogResult closes the modal form. The rename made to the copy must not
                ' reach the controller, and the event must not fire.
                objForm.DialogResult = DialogResult.Cancel
            End Sub)
        objMain.ShowGeneralInformations()
        objTimer.Dispose()

        Assert.Same(objBefore, objMain.GeneralInformations)
        Assert.Equal(0, intChanged)
    End Sub

    <Fact>
    Public Sub WaterCostPerCubicMetre()
        Dim objInfo As New GeneralInformations()

        objInfo.WaterUnit = enumWaterUnit.CubicMeter : objInfo.WaterCost = 3D
        Assert.Equal(3D, objInfo.CalculateWaterCostPerCubicMeter())
        objInfo.WaterUnit = enumWaterUnit.Litre : objInfo.WaterCost = 0.002D
        ' 0.002 per litre times 1000 litres per cubic metre gives 2.
        Assert.Equal(2D, objInfo.CalculateWaterCostPerCubicMeter())
        ' 3.78 litres to the US gallon.
        objInfo.WaterUnit = enumWaterUnit.UsGallon : objInfo.WaterCost = 1D
        ' 1 per gallon over 3.78 litres is 1000 / 3.78 ≈ 264.55 per cubic metre, after rounding to
        ' two places.
        Assert.Equal(264.55D, Math.Round(objInfo.CalculateWaterCostPerCubicMeter(), 2))
    End Sub

    ''' <summary>
    ''' What the print preview lists for the plant: the project lines and, after them, the energy data.
    ''' </summary>
    <Fact>
    Public Sub ResultNodesHoldTheProjectAndItsEnergyData()
        Dim objInfo As New GeneralInformations()
        objInfo.ProjectName = "Plant N"

        Dim lstNodes As List(Of AbstractLineNode) = objInfo.GenerateResultNodes()

        ' Two top-level nodes: the first for the project lines, the second for the energy data,
        ' whose first child is Electricity.
        Assert.Equal(2, lstNodes.Count)
        Assert.Equal(Fuels.Electricity.Name, lstNodes(1).Nodes(0).Topic)
        Assert.Contains(lstNodes(1).Nodes, Function(objNode) objNode.Topic = Fuels.NaturalGas.Name)
    End Sub

    <Fact>
    Public Sub GeneratedFuelList_ElectricityFirst_SelectedFuelsOnly()
        Dim objInfo As New GeneralInformations()
        ' Selected lives on the shared Fuels objects, so it is saved here and restored in Finally,
        ' keeping other tests from seeing this test's change.
        Dim blnOil2 As Boolean = Fuels.Oil2.Selected
        Try
            Fuels.Oil2.Selected = False
            ' With no argument, the list holds only selected fuels, so clearing Oil2 removes it.
            Dim lstSelected As List(Of String) = objInfo.GenerateFuelList().Keys.ToList()
            Assert.Equal(Fuels.Electricity.Name, lstSelected(0))
            Assert.Contains(Fuels.NaturalGas.Name, lstSelected)
            Assert.DoesNotContain(Fuels.Oil2.Name, lstSelected)

            Fuels.Oil2.Selected = True
            Assert.Contains(Fuels.Oil2.Name, objInfo.GenerateFuelList().Keys)

            ' Every built-in fuel, selected or not, in the order the list is saved.
            Dim lstAll As List(Of String) = objInfo.GenerateFuelList(False).Keys.ToList()
            Assert.Equal(New String() {Fuels.Electricity.Name, Fuels.NaturalGas.Name, Fuels.Oil2.Name, Fuels.Oil2LowSulphur.Name,
                                       Fuels.Oil6.Name, Fuels.Oil6LowSulphur.Name}, lstAll.Take(6).ToArray())
            objInfo.SetFuelList()
            ' SetFuelList fills FuelList with one entry for each fuel in the unfiltered list.
            Assert.Equal(lstAll.Count, objInfo.FuelList.Count)
        Finally
            Fuels.Oil2.Selected = blnOil2
        End Try
    End Sub

End Class
