' Appends a cooling-system section to a MigraDoc report that compares a base and a proposed direct
' furnace side by side. First it walks every cooling-circuit index up to the larger of the two
' circuit counts. For each index it builds a three-row input table: inlet temperature, outlet
' temperature and flow rate. A column is left blank where one furnace has no circuit at that
' index. It then adds a results heading and one table of per-circuit losses plus the total. Each
' table goes through ReportUtil.BuildTable_Input, whose return value is written back to the ByRef
' document.
#Region " Imports "

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace
Imports GalviNor.Integration.Framework.BaseFramework.Reporting
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Units
Imports GalviNor.Physics.Combustion
Imports GalviNor.Util
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util.CollectionDictionary
Imports MigraDocCore.DocumentObjectModel


#End Region

#Region " ThermalEquipmentController "

Namespace ThermalEquipment

	Partial Public Class ThermalEquipmentController
		Inherits AComplexUtilityController
		Implements IHRToFurnaceTunnel


#Region " GenerateCoolingSystemLossesReport "

		''' <summary>
		''' Writes nothing when both furnaces are Nothing or there is no unit manager. One furnace
		''' may be Nothing; it then counts as having zero circuits and its column stays empty.
		''' </summary>
		Private Shared Sub GenerateCoolingSystemLossesReport(ByRef Document As MigraDocCore.DocumentObjectModel.Document,
												 ByVal Base As IDirectFurnace,
												 ByVal Proposed As IDirectFurnace,
												 ByVal BaseResults As structDirectFurnaceLossesResults,
												 ByVal ProposedResults As structDirectFurnaceLossesResults,
												 ByVal UnitManager As AUnitManager)

			If Base Is Nothing And Proposed Is Nothing Then
				Exit Sub
			End If

			If UnitManager Is Nothing Then Exit Sub

			Dim CoolingSystemsParagraph As Paragraph = Nothing
			Dim dataLine As InputLine
			Dim Units As AMeasure.Unit = Nothing
			Dim BaseResultsLine As InputLine
			Dim CoolingSystemsLineList As New List(Of InputLine)
			' The counts start at zero, so a furnace that is Nothing adds no rows and no indices
			' to the loops below.
			Dim BaseCount As Integer = 0
			Dim ProposedCount As Integer = 0
			Dim EquipmentCount As Integer = 0

			'determine a work range
			If Base Is Nothing Then
				ProposedCount = Proposed.CoolingCircuits.Count
			ElseIf Proposed Is Nothing Then
				BaseCount = Base.CoolingCircuits.Count
			Else
				BaseCount = Base.CoolingCircuits.Count
				ProposedCount = Proposed.CoolingCircuits.Count
			End If

			' The loop covers the longer of the two circuit lists. For example, with 2 base
			' circuits and 3 proposed ones, EquipmentCount is 3 and index 2 exists only on the
			' proposed side.
			EquipmentCount = Math.Max(BaseCount, ProposedCount)

			' When neither furnace has a cooling circuit, the method returns before writing even
			' the section header.
			If EquipmentCount <= 0 Then Exit Sub

			'add the cooling systems header
			CoolingSystemsParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(10706, LanguageSelection.Current), "Equipment sub section")
			CoolingSystemsParagraph.AddLineBreak()

			'add the inputs

			For i As Integer = 0 To EquipmentCount - 1

				' Picks a branch per index. With counts 2 and 3, indices 0 and 1 fill both
				' columns, and index 2 falls through to the proposed-only branch. A fresh list per
				' index keeps each circuit in its own table.
				If i <= BaseCount - 1 And i <= ProposedCount - 1 Then

					CoolingSystemsLineList = New List(Of InputLine)

					'only write again labels if multiple cooling systems
					If BaseCount > 1 Or ProposedCount > 1 Then
						CoolingSystemsParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(10706, LanguageSelection.Current) & " " & UtilModule.FormatNumber(i + 1, 0, Nothing), "Equipment sub section")
						CoolingSystemsParagraph.AddLineBreak()
					End If


					'inputs
					Units = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.CoolingCircuitTemperatureIn)
					dataLine = New InputLine(ResourcesUtil.GetString(10708, LanguageSelection.Current), Units.Symbol,
											 UtilModule.FormatNumber(Base.CoolingCircuits(i).TemperatureIn.Value(Units), 0, Nothing),
											 UtilModule.FormatNumber(Proposed.CoolingCircuits(i).TemperatureIn.Value(Units), 0, Nothing))
					CoolingSystemsLineList.Add(dataLine)

					Units = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.CoolingCircuitTemperatureOut)
					dataLine = New InputLine(ResourcesUtil.GetString(10710, LanguageSelection.Current), Units.Symbol,
											 UtilModule.FormatNumber(Base.CoolingCircuits(i).TemperatureOut.Value(Units), 0, Nothing),
											 UtilModule.FormatNumber(Proposed.CoolingCircuits(i).TemperatureOut.Value(Units), 0, Nothing))
					CoolingSystemsLineList.Add(dataLine)

					Units = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.CoolingCircuitFlowrate)
					dataLine = New InputLine(ResourcesUtil.GetString(10709, LanguageSelection.Current), Units.Symbol,
											 UtilModule.FormatNumber(Base.CoolingCircuits(i).Flowrate.Value(Units), 2, Nothing),
											 UtilModule.FormatNumber(Proposed.CoolingCircuits(i).Flowrate.Value(Units), 2, Nothing))
					CoolingSystemsLineList.Add(dataLine)

					If CoolingSystemsLineList.Count > 0 Then
						' The returned document replaces the caller's reference, so later
						' AddParagraph calls on LastSection follow this table.
						Document = ReportUtil.BuildTable_Input(Document, CoolingSystemsLineList)
					End If

				ElseIf i <= BaseCount - 1 Then

					CoolingSystemsLineList = New List(Of InputLine)
					' Here only the base side has circuit i. Numbering depends on BaseCount alone,
					' and the proposed column is passed as an empty string.
					If BaseCount > 1 Then
						CoolingSystemsParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(10706, LanguageSelection.Current) & " " & UtilModule.FormatNumber(i + 1, 0, Nothing), "Equipment sub section")
						CoolingSystemsParagraph.AddLineBreak()
					End If

					'inputs
					Units = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.CoolingCircuitTemperatureIn)
					dataLine = New InputLine(ResourcesUtil.GetString(10708, LanguageSelection.Current), Units.Symbol,
											 UtilModule.FormatNumber(Base.CoolingCircuits(i).TemperatureIn.Value(Units), 0, Nothing), "")
					CoolingSystemsLineList.Add(dataLine)

					Units = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.CoolingCircuitTemperatureOut)
					dataLine = New InputLine(ResourcesUtil.GetString(10710, LanguageSelection.Current), Units.Symbol,
											  UtilModule.FormatNumber(Base.CoolingCircuits(i).TemperatureOut.Value(Units), 0, Nothing), "")
					CoolingSystemsLineList.Add(dataLine)

					Units = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.CoolingCircuitFlowrate)
					dataLine = New InputLine(ResourcesUtil.GetString(10709, LanguageSelection.Current), Units.Symbol,
											  UtilModule.FormatNumber(Base.CoolingCircuits(i).Flowrate.Value(Units), 2, Nothing), "")
					CoolingSystemsLineList.Add(dataLine)

					If CoolingSystemsLineList.Count > 0 Then
						Document = ReportUtil.BuildTable_Input(Document, CoolingSystemsLineList)
					End If

				ElseIf i <= ProposedCount - 1 Then
					CoolingSystemsLineList = New List(Of InputLine)
					' This branch is the mirror case: only the proposed side has circuit i, and
					' the base column is left empty.
					If ProposedCount > 1 Then
						CoolingSystemsParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(10706, LanguageSelection.Current) & " " & UtilModule.FormatNumber(i + 1, 0, Nothing), "Equipment sub section")
						CoolingSystemsParagraph.AddLineBreak()
					End If

					'inputs
					Units = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.CoolingCircuitTemperatureIn)
					dataLine = New InputLine(ResourcesUtil.GetString(10708, LanguageSelection.Current), Units.Symbol,
											  "",
											 UtilModule.FormatNumber(Proposed.CoolingCircuits(i).TemperatureIn.Value(Units), 0, Nothing))
					CoolingSystemsLineList.Add(dataLine)

					Units = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.CoolingCircuitTemperatureOut)
					dataLine = New InputLine(ResourcesUtil.GetString(10710, LanguageSelection.Current), Units.Symbol,
											  "",
											 UtilModule.FormatNumber(Proposed.CoolingCircuits(i).TemperatureOut.Value(Units), 0, Nothing))
					CoolingSystemsLineList.Add(dataLine)

					Units = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.CoolingCircuitFlowrate)
					dataLine = New InputLine(ResourcesUtil.GetString(10709, LanguageSelection.Current), Units.Symbol,
											  "",
											 UtilModule.FormatNumber(Proposed.CoolingCircuits(i).Flowrate.Value(Units), 2, Nothing))
					CoolingSystemsLineList.Add(dataLine)

					If CoolingSystemsLineList.Count > 0 Then
						Document = ReportUtil.BuildTable_Input(Document, CoolingSystemsLineList)
					End If

				End If

			Next

			' A fresh list is created so the results table does not repeat the last circuit's
			' input rows.
			CoolingSystemsLineList = New List(Of InputLine)
			'add the results
			CoolingSystemsParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString("Résultats du systeme de refroidissement"), "Equipment sub section")
			CoolingSystemsParagraph.AddLineBreak()

			' Counts are recomputed from the loss results rather than the furnaces' circuit lists,
			' so the results rows can differ in number from the input tables. A side whose furnace
			' is Nothing is forced to zero even if its results hold entries.
			If Base Is Nothing Then
				BaseCount = 0
				ProposedCount = ProposedResults.LossesCoolingCircuits.Count
			ElseIf Proposed Is Nothing Then
				BaseCount = BaseResults.LossesCoolingCircuits.Count
				ProposedCount = 0
			Else
				BaseCount = BaseResults.LossesCoolingCircuits.Count
				ProposedCount = ProposedResults.LossesCoolingCircuits.Count
			End If

			EquipmentCount = Math.Max(BaseCount, ProposedCount)

			' With no loss entries on either side, the method returns after the results heading
			' without adding a table.
			If EquipmentCount <= 0 Then Exit Sub


			' One unit, fetched once, is used for every per-circuit loss row and for the total
			' row.
			Units = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.LossesCoolingCircuits)
			For j As Integer = 0 To EquipmentCount - 1

				' Each row is labelled with the circuit header and its 1-based index, for example
				' j = 0 gives "<header> 1". Losses are shown with 1 decimal, and the blank-column
				' rule is the same as in the input tables.
				If j <= BaseCount - 1 And j <= ProposedCount - 1 Then

					BaseResultsLine = New InputLine(ResourcesUtil.GetString(10706, LanguageSelection.Current) & " " & UtilModule.FormatNumber(j + 1, 0, Nothing), Units.Symbol,
																  UtilModule.FormatNumber(BaseResults.LossesCoolingCircuits(j).Value(Units), 1, Nothing),
																  UtilModule.FormatNumber(ProposedResults.LossesCoolingCircuits(j).Value(Units), 1, Nothing))
					CoolingSystemsLineList.Add(BaseResultsLine)

				ElseIf j <= BaseCount - 1 Then

					BaseResultsLine = New InputLine(ResourcesUtil.GetString(10706, LanguageSelection.Current) & " " & UtilModule.FormatNumber(j + 1, 0, Nothing), Units.Symbol,
																  UtilModule.FormatNumber(BaseResults.LossesCoolingCircuits(j).Value(Units), 1, Nothing),
																  "")
					CoolingSystemsLineList.Add(BaseResultsLine)

				ElseIf j <= ProposedCount - 1 Then

					BaseResultsLine = New InputLine(ResourcesUtil.GetString(10706, LanguageSelection.Current) & " " & UtilModule.FormatNumber(j + 1, 0, Nothing), Units.Symbol,
													 "",
													 UtilModule.FormatNumber(ProposedResults.LossesCoolingCircuits(j).Value(Units), 1, Nothing))
					CoolingSystemsLineList.Add(BaseResultsLine)

				End If


			Next

			'add the total cooling losses
			BaseResultsLine = New InputLine(ResourcesUtil.GetString(10007, LanguageSelection.Current), Units.Symbol,
																   UtilModule.FormatNumber(BaseResults.TotalCoolingCircuitLosses.Value(Units), 1, Nothing),
																   UtilModule.FormatNumber(ProposedResults.TotalCoolingCircuitLosses.Value(Units), 1, Nothing))
			' The total row reads TotalCoolingCircuitLosses from both result structures. Unlike
			' the per-circuit rows, it fills both columns whichever furnace is Nothing.
			CoolingSystemsLineList.Add(BaseResultsLine)

			' The list always holds at least the total row at this point, so the results table is
			' built whenever this line is reached.
			If CoolingSystemsLineList.Count > 0 Then
				Document = ReportUtil.BuildTable_Input(Document, CoolingSystemsLineList)
			End If


		End Sub


#End Region

	End Class

End Namespace

#End Region
