' Checks the project report that the main controller builds through its non-public
' BuildProjectReport, which is reached by reflection. The first test gives the base room one
' boiler. It flattens each paragraph of the last section into a "style: text" string, renders the
' document to PDF, and checks those strings and the page count. The second test puts a natural gas
' price on the shared fuel list, gathers the text of every table cell, and restores the fuel's
' previous cost whatever the outcome.
Imports System.Reflection
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Integration
Imports GalviNor.Integration.Framework.Boiler_Room
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports MigraDocCore.DocumentObjectModel

Public Class ReportTests

    ''' <summary>
    ''' Tools > Generate project report: ShowPdfReport builds the document with BuildProjectReport,
    ''' then renders it to the PDF as here.
    ''' </summary>
    <Fact>
    Public Sub ProjectReportWithABoilerHoldsEachModuleSection()
        Dim objController As New MainController()
        objController.GeneralInformations.ProjectName = "Plant R"
        Dim objProject As BoilerroomProject = objController.BoilerController.Project
        objProject.BaseBoilerroom = New Boilerroom(objController.BoilerController)
        ' Both rooms are set before the report is built, but only the base room gets a boiler, so
        ' the proposed room stays empty.
        objProject.ProposedBoilerroom = New Boilerroom(objController.BoilerController)
        ' A boiler of the base case only, as the new boiler dialog's base choice adds it.
        objProject.BaseBoilerroom.Boilers.Add(New Boiler("Boiler 1"))

        ' GetMethod returns Nothing if the non-public method is renamed or made shared, so the
        ' test would fail here with a NullReferenceException rather than at an assertion.
        Dim objDocument As Document = CType(GetType(MainController).GetMethod("BuildProjectReport", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(objController, Nothing), Document)
        Dim lstParagraphs As New List(Of String)
        For Each objParagraph As Paragraph In objDocument.LastSection.Elements.OfType(Of Paragraph)()
            ' Only Text elements are joined, and other paragraph elements are dropped by the
            ' OfType filter. For example, an Equipments paragraph whose text is "Boiler 1" becomes
            ' "Equipments: Boiler 1", which a later check matches by prefix and suffix.
            lstParagraphs.Add(objParagraph.Style & ": " & String.Concat(objParagraph.Elements.OfType(Of Text)().Select(Function(objText) objText.Content)))
        Next
        ' The PageCount check below reads the renderer's PdfDocument, which is filled only by
        ' RenderDocument.
        Dim objRenderer As New MigraDocCore.Rendering.PdfDocumentRenderer(False)
        objRenderer.Document = objDocument
        objRenderer.RenderDocument()

        ' Plant information, then the boiler module's title page, its boiler and its results summary.
        Assert.Contains("Equipment: " & ResourcesUtil.GetString(556), lstParagraphs)
        Assert.Contains("Section: " & ResourcesUtil.GetString(1033), lstParagraphs)
        Assert.Contains(lstParagraphs, Function(strParagraph) strParagraph.StartsWith("Equipments: ") AndAlso strParagraph.EndsWith("Boiler 1"))
        Assert.Contains(lstParagraphs, Function(strParagraph) strParagraph.StartsWith("Equipments: " & ResourcesUtil.GetString(1094) & " - "))
        ' Only a lower bound is checked, so extra pages added to the report do not break the test.
        Assert.True(objRenderer.PdfDocument.PageCount >= 5)
    End Sub

    <Fact>
    Public Sub EnergyTableShowsTheNaturalGasPriceTheProjectHolds()
        Dim objController As New MainController()
        objController.GeneralInformations.ProjectName = "Plant P"
        ' Fuels.NaturalGas is shared state, so its cost is saved here and put back in Finally,
        ' keeping the 0.42 price out of other tests.
        Dim objDefault As EnergyCost = Fuels.NaturalGas.Cost
        Try
            ' The plant information form writes a price into the shared fuel.
            Fuels.NaturalGas.Cost = New EnergyCost(0.42D, Fuels.NaturalGas.HHV, EnergyCost.EnergyUnit.DollarPerCubicMetre, Fuels.NaturalGas.Density)

            Dim objDocument As Document = CType(GetType(MainController).GetMethod("BuildProjectReport", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(objController, Nothing), Document)

            Dim lstCells As New List(Of String)
            For Each objTable As Tables.Table In objDocument.LastSection.Elements.OfType(Of Tables.Table)()
                For Each objRow As Tables.Row In objTable.Rows
                    For Each objCell As Tables.Cell In objRow.Cells
                        ' A cell's text is the Text runs of all its paragraphs, joined without
                        ' separators.
                        lstCells.Add(String.Concat(objCell.Elements.OfType(Of Paragraph)().SelectMany(Function(objParagraph) objParagraph.Elements.OfType(Of Text)()).Select(Function(objText) objText.Content)))
                    Next
                Next
            Next
            ' The trailing space requires more text after the number, so "0.42 " matches but a
            ' cell reading "0.420" would not.
            Assert.Contains(lstCells, Function(strCell) strCell.StartsWith("0.42 "))
        Finally
            Fuels.NaturalGas.Cost = objDefault
        End Try
    End Sub

End Class
