' Writes furnace and economizer report sections into a MigraDocCore document, always showing a
' base column and a proposed column side by side. GenerateOpeningsReport pairs the base and
' proposed furnace openings by index and writes one input table per opening, then a losses table
' with one row per opening and a total row. GenerateFurnaceActualReport turns the two
' actual-results structs into a fixed list of line nodes for ReportUtil.BuildTable_Results.
' FurnaceEconomizerGenerateReport looks up an economizer by name in the controller's base and
' proposed models and gathers its stream, furnace linkage and users from each room. It computes
' actual results for each side and hands everything to GenerateEconomizerDocument, relying on
' mobjModelBase, mobjModelProposed and mobjUnitManager being set on the instance.
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.ThermalEquipment.Economizer
Imports GalviNor.Integration.Framework.ThermalEquipment.ThermalEquipment_Room
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.BaseFramework.Reporting
Imports GalviNor.Integration.LanguageResources

Namespace ThermalEquipment
    Partial Public Class ThermalEquipmentController
        Inherits AComplexUtilityController
        Implements IHRToFurnaceTunnel

#Region "Resources"

        '1092      "Economizer"

#End Region

#Region "Report functions"

#Region "Furnace Actual"

        ''' <summary>
        ''' Shared method, so it reads only its arguments; each side may be Nothing, and a missing
        ''' side's column is left as an empty string in every row.
        ''' </summary>
        Private Shared Sub GenerateOpeningsReport(ByRef Document As MigraDocCore.DocumentObjectModel.Document, _
                                             ByVal Base As IDirectFurnace, ByVal Proposed As IDirectFurnace, _
                                             BaseResults As structDirectFurnaceLossesResults, ByVal ProposedResults As structDirectFurnaceLossesResults, _
                                             ByVal UnitManager As AUnitManager)

            ' Nothing to report when neither furnace exists; with a single missing side the report
            ' still runs for the other one.
            If Base Is Nothing And Proposed Is Nothing Then Exit Sub
            ' Every row converts through a unit from UnitManager, so no table can be built without
            ' it.
            If UnitManager Is Nothing Then Exit Sub

            Dim objParagraph As MigraDocCore.DocumentObjectModel.Paragraph = Nothing
            Dim objInputLine As InputLine
            Dim objUnit As AMeasure.Unit = Nothing
            Dim objList As New List(Of InputLine)

            Dim BaseCount As Integer = 0
            Dim ProposedCount As Integer = 0
            Dim Count As Integer = 0
            ' A missing furnace counts as zero openings, so the loop below never indexes into a
            ' Nothing side.
            If Base Is Nothing Then
                ProposedCount = Proposed.Openings.Count
            ElseIf Proposed Is Nothing Then
                BaseCount = Base.Openings.Count

            Else
                BaseCount = Base.Openings.Count
                ProposedCount = Proposed.Openings.Count
            End If
            ' The loop runs over the longer list. Example: base has 3 openings and proposed has 1,
            ' so Count = 3; i = 0 fills both columns, and i = 1 and 2 fill only the base column.
            Count = Math.Max(BaseCount, ProposedCount)
            If Count <= 0 Then Exit Sub

            ' Appends to the document's last section, so the caller is expected to have added a
            ' section before calling.
            objParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(10121), "Equipment sub section")
            objParagraph.AddLineBreak()

            'Openings---------------------------------------------------------------------------------
            '"Opening {0} characteristics" 
            For i As Integer = 0 To Count - 1
                ' First case: index i exists on both sides, so both columns are filled from the
                ' same opening position.
                If i <= (BaseCount - 1) And i <= (ProposedCount - 1) Then
                    objList = New List(Of InputLine)
                    ' A numbered "opening n" heading appears only when either side has more than
                    ' one opening; one opening on each side gives a single table with no number.
                    If BaseCount > 1 Or ProposedCount > 1 Then
                        objParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(10912) & " " & GalviNor.Util.FormatNumber(i + 1, 0), "Equipment sub section")
                        objParagraph.AddLineBreak()
                    End If

                    'Report opening Surface
                    objUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 81)
                    ' Each quantity fetches its own display unit, and both sides are converted
                    ' into that same unit before formatting, so the columns are comparable.
                    ' Surface uses one decimal place.
                    objInputLine = New InputLine(ResourcesUtil.GetString(10913), objUnit.Symbol, GalviNor.Util.FormatNumber((Base.Openings(i).OpeningSurface.Value(objUnit)), 1), GalviNor.Util.FormatNumber((Proposed.Openings(i).OpeningSurface.Value(objUnit)), 1))
                    objList.Add(objInputLine)

                    ' Report opening temperature (Furnace)
                    objUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 82)
                    ' Temperatures are converted the same way but rounded to whole numbers.
                    objInputLine = New InputLine(ResourcesUtil.GetString(10914), objUnit.Symbol, GalviNor.Util.FormatNumber((Base.Openings(i).TemperatureInside.Value(objUnit)), 0), GalviNor.Util.FormatNumber((Proposed.Openings(i).TemperatureInside.Value(objUnit)), 0))
                    objList.Add(objInputLine)

                    ' Report ambiant temperature (Ambient)
                    objUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 83)
                    objInputLine = New InputLine(ResourcesUtil.GetString(10915), objUnit.Symbol, GalviNor.Util.FormatNumber((Base.Openings(i).AmbientTemperature.Value(objUnit)), 0), GalviNor.Util.FormatNumber((Proposed.Openings(i).AmbientTemperature.Value(objUnit)), 0))
                    objList.Add(objInputLine)

                    'reportFormFactor
                    objInputLine = New InputLine(ResourcesUtil.GetString(10917), "", GalviNor.Util.FormatNumber(Base.Openings(i).FormFactor, 2), GalviNor.Util.FormatNumber(Proposed.Openings(i).FormFactor, 2))
                    objList.Add(objInputLine)

                    'reportPercentageTimeOpen
                    objInputLine = New InputLine(ResourcesUtil.GetString(10918), "%", GalviNor.Util.FormatNumber(Base.Openings(i).PercentageTimeOpen, 0), GalviNor.Util.FormatNumber(Proposed.Openings(i).PercentageTimeOpen, 0))
                    objList.Add(objInputLine)

                    ' One input table per opening. The returned document is assigned back to the
                    ' ByRef parameter so the caller sees it.
                    Document = ReportUtil.BuildTable_Input(Document, objList)

                ElseIf i <= (BaseCount - 1) Then


                    ' Base-only case: i is past the end of the proposed list, so every proposed
                    ' cell is an empty string.
                    objList = New List(Of InputLine)

                    ' Checking only BaseCount is enough here because BaseCount > ProposedCount in
                    ' this branch. Example: base 2 and proposed 1 gives a heading at i = 1 as it
                    ' did at i = 0.
                    If BaseCount > 1 Then
                        objParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(10912) & " " & GalviNor.Util.FormatNumber(i + 1, 0), "Equipment sub section")
                        objParagraph.AddLineBreak()
                    End If

                    'Report opening Surface
                    objUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 81)
                    objInputLine = New InputLine(ResourcesUtil.GetString(10913), objUnit.Symbol, GalviNor.Util.FormatNumber((Base.Openings(i).OpeningSurface.Value(objUnit)), 1), "")
                    objList.Add(objInputLine)

                    ' Report opening temperature (Furnace)
                    objUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 82)
                    objInputLine = New InputLine(ResourcesUtil.GetString(10914), objUnit.Symbol, GalviNor.Util.FormatNumber((Base.Openings(i).TemperatureInside.Value(objUnit)), 0), "")
                    objList.Add(objInputLine)

                    ' Report ambiant temperature (Ambient)
                    objUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 83)
                    objInputLine = New InputLine(ResourcesUtil.GetString(10915), objUnit.Symbol, GalviNor.Util.FormatNumber((Base.Openings(i).AmbientTemperature.Value(objUnit)), 0), "")
                    objList.Add(objInputLine)

                    'reportFormFactor
                    objInputLine = New InputLine(ResourcesUtil.GetString(10917), "", GalviNor.Util.FormatNumber(Base.Openings(i).FormFactor, 2), "")
                    objList.Add(objInputLine)

                    'reportPercentageTimeOpen
                    objInputLine = New InputLine(ResourcesUtil.GetString(10918), "%", GalviNor.Util.FormatNumber(Base.Openings(i).PercentageTimeOpen, 0), "")
                    objList.Add(objInputLine)

                    Document = ReportUtil.BuildTable_Input(Document, objList)
                ElseIf i <= (ProposedCount - 1) Then
                    ' Proposed-only case, mirroring the base-only branch with the base column left
                    ' empty.
                    objList = New List(Of InputLine)

                    If ProposedCount > 1 Then
                        objParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(10912) & " " & GalviNor.Util.FormatNumber(i + 1, 0), "Equipment sub section")
                        objParagraph.AddLineBreak()
                    End If

                    'Report opening Surface
                    objUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 81)
                    objInputLine = New InputLine(ResourcesUtil.GetString(10913), objUnit.Symbol, "", GalviNor.Util.FormatNumber((Proposed.Openings(i).OpeningSurface.Value(objUnit)), 1))
                    objList.Add(objInputLine)

                    ' Report opening temperature (Furnace)
                    objUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 82)
                    objInputLine = New InputLine(ResourcesUtil.GetString(10914), objUnit.Symbol, "", GalviNor.Util.FormatNumber((Proposed.Openings(i).TemperatureInside.Value(objUnit)), 0))
                    objList.Add(objInputLine)

                    ' Report ambiant temperature (Ambient)
                    objUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 83)
                    objInputLine = New InputLine(ResourcesUtil.GetString(10915), objUnit.Symbol, "", GalviNor.Util.FormatNumber((Proposed.Openings(i).AmbientTemperature.Value(objUnit)), 0))
                    objList.Add(objInputLine)

                    'reportFormFactor
                    objInputLine = New InputLine(ResourcesUtil.GetString(10917), "", "", GalviNor.Util.FormatNumber(Proposed.Openings(i).FormFactor, 2))
                    objList.Add(objInputLine)

                    'reportPercentageTimeOpen
                    objInputLine = New InputLine(ResourcesUtil.GetString(10918), "%", "", GalviNor.Util.FormatNumber(Proposed.Openings(i).PercentageTimeOpen, 0))
                    objList.Add(objInputLine)

                    Document = ReportUtil.BuildTable_Input(Document, objList)
                End If

            Next

            '"Opening {0} results" 
            Dim objLine As InputLine
            ' Second section: a single table with one losses row per opening, taken from the
            ' results structs rather than from the furnaces.
            objList = New List(Of InputLine)
            objParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString("Résultats des ouvertures"), "Equipment sub section")
            objParagraph.AddLineBreak()

            ' Row counts now come from LosseOpening in each results struct, so they can differ
            ' from the opening counts used above. A missing furnace's results struct is never
            ' read.
            If Base Is Nothing Then
                BaseCount = 0
                ProposedCount = ProposedResults.LosseOpening.Count
            ElseIf Proposed Is Nothing Then
                BaseCount = BaseResults.LosseOpening.Count
                ProposedCount = 0
            Else
                BaseCount = BaseResults.LosseOpening.Count
                ProposedCount = ProposedResults.LosseOpening.Count
            End If
            Count = Math.Max(BaseCount, ProposedCount)
            ' With no loss entries the method returns before any total row, and the results
            ' heading just added is left as the last content.
            If Count <= 0 Then Exit Sub

            ' One unit is shared by every loss row and by the total row.
            objUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 123)

            For i As Integer = 0 To Count - 1
                If i <= (BaseCount - 1) And i <= (ProposedCount - 1) Then
                    ' Rows are labelled with the same "opening n" prefix as the input headings
                    ' (index + 1), and each side's loss is shown to one decimal.
                    objLine = New InputLine(ResourcesUtil.GetString(10912) & " " & GalviNor.Util.FormatNumber(i + 1, 0), objUnit.Symbol, GalviNor.Util.FormatNumber((BaseResults.LosseOpening(i).Value(objUnit)), 1), GalviNor.Util.FormatNumber((ProposedResults.LosseOpening(i).Value(objUnit)), 1))
                    objList.Add(objLine)
                ElseIf i <= (BaseCount - 1) Then
                    objLine = New InputLine(ResourcesUtil.GetString(10912) & " " & GalviNor.Util.FormatNumber(i + 1, 0), objUnit.Symbol, GalviNor.Util.FormatNumber((BaseResults.LosseOpening(i).Value(objUnit)), 1), "")
                    objList.Add(objLine)
                ElseIf i <= (ProposedCount - 1) Then
                    objLine = New InputLine(ResourcesUtil.GetString(10912) & " " & GalviNor.Util.FormatNumber(i + 1, 0), objUnit.Symbol, "", GalviNor.Util.FormatNumber((ProposedResults.LosseOpening(i).Value(objUnit)), 1))
                    objList.Add(objLine)
                End If

            Next
            ' The total row always comes last and reads the results struct of each side whose
            ' furnace exists; a missing side's column stays blank.
            objLine = New InputLine(ResourcesUtil.GetString("Chaleur perdue par les ouvertures"), objUnit.Symbol, If(Base Is Nothing, "", GalviNor.Util.FormatNumber((BaseResults.TotalLossesOpenings.Value(objUnit)), 1)), If(Proposed Is Nothing, "", GalviNor.Util.FormatNumber((ProposedResults.TotalLossesOpenings.Value(objUnit)), 1)))
            objList.Add(objLine)

            ' At this point the list holds at least the total row, so the table is built even when
            ' the loop added no rows.
            If objList.Count > 0 Then Document = ReportUtil.BuildTable_Input(Document, objList)

        End Sub


        ''' <summary>
        ''' Shared method. structDirectFurnaceLineNodes pairs the base and proposed actual results
        ''' with their display units, and the method picks eight of its nodes for the results table.
        ''' </summary>
        Private Shared Sub GenerateFurnaceActualReport(ByVal Document As MigraDocCore.DocumentObjectModel.Document, ByVal BaseReport As structDirectFurnaceActualResults, ByVal ProposedReport As structDirectFurnaceActualResults, ByVal UnitManager As AUnitManager)
            Dim objParagraph As MigraDocCore.DocumentObjectModel.Paragraph = Nothing
            Dim objLineNodes As List(Of AbstractLineNode) = New List(Of AbstractLineNode)
            Dim Furnaceresultline As structDirectFurnaceLineNodes = New structDirectFurnaceLineNodes(BaseReport, ProposedReport, UnitManager)

            'adding section
            objParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1229), "Equipment sub section")
            objParagraph.AddLineBreak()

            'Line Node
            objLineNodes.Add(Furnaceresultline.OverallEfficiency)
            objLineNodes.Add(Furnaceresultline.EnergyLosses)
            objLineNodes.Add(Furnaceresultline.EnergyConsumption)
            objLineNodes.Add(Furnaceresultline.EnergyAvailableInFluegas)
            objLineNodes.Add(Furnaceresultline.EnergyAvailableInProduct)
            objLineNodes.Add(Furnaceresultline.EnergyAvailableInByProduct)
            objLineNodes.Add(Furnaceresultline.CO2Emission)
            objLineNodes.Add(Furnaceresultline.OperatingCost)

            'Build table node
            Document = ReportUtil.BuildTable_Results(Document, objLineNodes)
        End Sub

#End Region

#Region "Furnace Economizer"
        ''' <summary>
        ''' Verify if the economizer is linked to at least one furnace (direct furnace or furnace economizer)
        ''' </summary>
        ''' <param name="Economizer"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function IsEconomizerLinkedToAtLeastOneFurnace(ByVal Economizer As IFurnaceEconomizer, ByVal IsProposed As Boolean) As Boolean
            ' Looks in the base or proposed model, as IsProposed selects. A Nothing economizer or
            ' one with an empty name is never linked, which lets the caller pass a missing side
            ' straight in.
            Dim objModel As AEquipmentsModel
            If Economizer Is Nothing OrElse UtilModule.IsNullOrEmptyString(Economizer.Name) Then
                Return False
            Else
                If IsProposed Then
                    objModel = Me.mobjModelProposed
                Else
                    objModel = Me.mobjModelBase
                End If

                Dim Furnace As IDirectFurnace
                ' Direct link: a furnace whose EconomizerName equals this economizer's name.
                ' String.Equals here is an ordinal, case-sensitive comparison.
                For Each obj As BaseEquipment In objModel.Equipments.Filter(AddressOf DirectFurnace.IsFilter)
                    Furnace = CType(obj, IDirectFurnace)
                    If Furnace.EconomizerName.Equals(Economizer.Name) Then
                        Return True
                    End If
                Next

                ' Indirect link: an economizer whose NextEconomizer is this one counts if it is
                ' itself linked. Example: furnace F names E1, and E1's NextEconomizer is E2; for
                ' E2 no furnace matches, but recursion on E1 finds F and returns True.
                For Each obj As BaseEquipment In objModel.Equipments.Filter(AddressOf FurnaceEconomizer.IsFilter)
                    Dim Economizer2 As IFurnaceEconomizer = CType(obj, IFurnaceEconomizer)
                    If Economizer2.NextEconomizer.Equals(Economizer.Name) Then
                        ' Every economizer whose NextEconomizer matches is followed until one of
                        ' them is found to be linked.
                        If IsEconomizerLinkedToAtLeastOneFurnace(Economizer2, IsProposed) Then Return True
                    End If
                Next
                ' Reached only when no furnace names this economizer and no upstream economizer
                ' chain leads to a furnace.
                Return False
            End If

        End Function

        ''' <summary>
        ''' Implantation report furnace economizer
        ''' </summary>
        ''' <param name="Document"></param>
        ''' <param name="Name"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function FurnaceEconomizerGenerateReport(ByVal Document As MigraDocCore.DocumentObjectModel.Document, ByVal Name As String) As MigraDocCore.DocumentObjectModel.Document
            Dim objParagraph As MigraDocCore.DocumentObjectModel.Paragraph = Nothing
            Dim objEconomizerBase As IFurnaceEconomizer = Nothing
            Dim objEconomizerProposed As IFurnaceEconomizer = Nothing

            ' The same name is looked up in both models, so an economizer may exist on only one
            ' side.
            objEconomizerBase = CType(mobjModelBase.GetEquipment(Name), IFurnaceEconomizer)
            objEconomizerProposed = CType(mobjModelProposed.GetEquipment(Name), IFurnaceEconomizer)

            ' When neither model holds the name, the document is returned without a title or any
            ' section.
            If objEconomizerBase Is Nothing And objEconomizerProposed Is Nothing Then Return Document
            ' Both rooms are read whatever side is missing, because the user lists below are built
            ' from each room by name alone.
            Dim BaseRoom As ThermalEquipmentRoom = CType(mobjModelBase.Room, ThermalEquipmentRoom)
            Dim ProposedRoom As ThermalEquipmentRoom = CType(mobjModelProposed.Room, ThermalEquipmentRoom)

            'Titre
            Dim strName As String = String.Format("{0} - {1} {2}", ResourcesUtil.GetString(STR_THERMALEQUIPMENT), ResourcesUtil.GetString(STR_ECONOMIZER), Name)
            objParagraph = Document.LastSection.AddParagraph(strName, "Equipments")
            objParagraph.AddLineBreak()
            objParagraph.AddLineBreak()
            'Titre
            objParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString("Description"), "Equipment sub section")
            objParagraph.AddLineBreak()

            'Quels fournaises et economiseur condensant utilisent cet economiseur


            Dim objHRStreamBase As HeatRecoveryStream = Nothing
            Dim objHRStreamProposed As HeatRecoveryStream = Nothing
            ' A stream is looked up only for a side that has the economizer; the Boolean picks the
            ' proposed model. A missing side keeps a Nothing stream.
            If objEconomizerBase IsNot Nothing Then objHRStreamBase = GetHeatRecoveryStream(objEconomizerBase.StreamName, False)
            If objEconomizerProposed IsNot Nothing Then objHRStreamProposed = GetHeatRecoveryStream(objEconomizerProposed.StreamName, True)

            ' Safe to call with a missing side's Nothing economizer, because the function returns
            ' False for it.
            Dim IsLinkedToAtLeastOneFurnaceBase As Boolean = IsEconomizerLinkedToAtLeastOneFurnace(objEconomizerBase, False)
            Dim IsLinkedToAtLeastOneFurnaceProposed As Boolean = IsEconomizerLinkedToAtLeastOneFurnace(objEconomizerProposed, True)

            ' Names of the furnaces and condensing economizers that use this economizer, from each
            ' side's room, for the description part of the document.
            Dim objLineOfFurnacesUsingFurnaceEconomizerBase As List(Of String) = BaseRoom.FurnaceEconomizerUsers(Name)
            Dim objLineOfFurnacesUsingFurnaceEconomizerProposed As List(Of String) = ProposedRoom.FurnaceEconomizerUsers(Name)
            Dim objLineOfCondensingEconomizerUsingEconomizerBase As List(Of String) = BaseRoom.CondensingEconomizerUsingEconomizer(Name)
            Dim objLineOfCondensingEconomizerUsingEconomizerProposed As List(Of String) = ProposedRoom.CondensingEconomizerUsingEconomizer(Name)

            ' The CType to the concrete FurnaceEconomizer passes Nothing through for a missing
            ' side. Results for each side take that side's stream and linkage flag, and the last
            ' argument marks the proposed side.
            Dim objResultsBase As structEconomizerActualResults = EconomizerCalculateActualResults(CType(objEconomizerBase, FurnaceEconomizer), objHRStreamBase, IsLinkedToAtLeastOneFurnaceBase, False)
            Dim objResultsProposed As structEconomizerActualResults = EconomizerCalculateActualResults(CType(objEconomizerProposed, FurnaceEconomizer), objHRStreamProposed, IsLinkedToAtLeastOneFurnaceProposed, True)

            ' Line nodes use the controller's unit manager, so the values are shown in its
            ' configured units.
            Dim objLineNodes As structEconomizerLineNodes = New structEconomizerLineNodes(objResultsBase, objResultsProposed, Me.mobjUnitManager)
            ' GenerateEconomizerDocument writes everything below the Description heading, using
            ' the equipment, both sides' user lists and the result line nodes.
            GenerateEconomizerDocument(Document, _
                                       objEconomizerBase, objEconomizerProposed, _
                                       objLineOfFurnacesUsingFurnaceEconomizerBase, objLineOfFurnacesUsingFurnaceEconomizerProposed, _
                                       objLineOfCondensingEconomizerUsingEconomizerBase, objLineOfCondensingEconomizerUsingEconomizerProposed, _
                                       objLineNodes)

            ' The same document object passed in is returned, now holding the economizer title,
            ' the Description heading and whatever GenerateEconomizerDocument appended.
            Return Document
        End Function

#End Region

#End Region

    End Class
End Namespace
