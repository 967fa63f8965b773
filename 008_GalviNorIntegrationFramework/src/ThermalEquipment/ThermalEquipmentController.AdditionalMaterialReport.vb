' Builds the additional-material part of a direct-furnace comparison report. For each material
' index it writes a numbered heading and a table whose rows hold a label, a unit symbol, the Base
' text and the Proposed text. The method counts both material lists, loops up to the larger count,
' and picks one of three branches: both sides present, Base only, or Proposed only. Each branch
' fills a fresh list of InputLine rows and passes it to ReportUtil.BuildTable_Input, and the
' document that call returns replaces the caller's Document. Measured values are read in units
' that UnitManager.GetUnitFor returns for numbered codes under the direct-furnace equipment type,
' while percentage and released-gas rows are printed as stored.
Imports System.Collections.Generic
Imports GalviNor.Util
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.ThermalEquipment
Imports GalviNor.Integration.Framework.ThermalEquipment.Furnace
Imports GalviNor.Integration.Framework.BaseFramework.Reporting
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Common
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.ThermalEquipment.Utility
Imports WinForms = System.Windows.Forms
Imports Gui = System.Windows
Imports GalviNor.Integration.Framework.ThermalEquipment.Boiler
Imports GalviNor.Integration.Framework.ThermalEquipment.Furnace.Heat_Recovery
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Combustion.Oxidizer
Imports System.Collections.Hashtable
Imports GalviNor.Integration.Framework.ThermalEquipment.Common
Imports System.Windows.Forms.DataVisualization.Charting
Imports ChartForm
Imports GalviNor.Combustion
Imports GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace

Namespace ThermalEquipment
Partial Public Class ThermalEquipmentController

    Inherits AComplexUtilityController
    Implements IHRToFurnaceTunnel

#Region " Reporting "
    ''' <summary>
    ''' Adds one table per additional material to the last section of Document, with the Base values
    ''' in one column and the Proposed values in the other. Either furnace may be Nothing, but not
    ''' both. Document is ByRef because each table build returns a document that is stored back into
    ''' it.
    ''' </summary>
    Private Shared Sub GenerateAdditionalMaterialReport(ByRef Document As MigraDocCore.DocumentObjectModel.Document, _
                                                        ByVal Base As Direct_Furnace.IDirectFurnace, _
                                                        ByVal Proposed As IDirectFurnace, _
                                                        ByVal UnitManager As AUnitManager)


        ' The method returns silently and leaves Document untouched, so a caller cannot tell this
        ' case from one where neither furnace has materials.
        If Base Is Nothing And Proposed Is Nothing Then Exit Sub
        ' Without a UnitManager nothing is written at all, not even the percentage and gas rows
        ' that do not use it. No half-built table is left behind.
        If UnitManager Is Nothing Then Exit Sub

        ' Holds only the most recent heading paragraph. It is reassigned for every material and
        ' used just to append a line break after that heading.
        Dim Sub_Section As MigraDocCore.DocumentObjectModel.Paragraph = Nothing

        ' Reused for every row. Each New InputLine replaces the previous reference after the old
        ' one has been added to the list, so earlier rows are not affected.
        Dim InputLine As InputLine
        ' Stays Nothing until a unit-bearing row is built. Rows with a fixed label such as " % "
        ' or "kJ/kg" never read it.
        Dim InputUnit As GalviNor.Units.AMeasure.Unit = Nothing
        ' This first list is never filled. Every branch assigns a new list before it adds any row.
        Dim InputCollection As New List(Of InputLine)

        ' These counts are set once, before the loop, and are not changed inside it. The branch
        ' tests rely on them rather than on the furnaces themselves.
        Dim BaseAddMaterialCount As Integer = 0
        Dim PropAddMaterialCount As Integer = 0
        Dim MaxAddMaterialCount As Integer = 0

        ' A missing furnace counts as having zero materials. Its column then stays blank, and its
        ' collection is never read. When Base is Nothing, the check above guarantees Proposed is
        ' set, and the reverse also holds.
        If Base Is Nothing Then
            ' Only Proposed's collection is touched here, because Base is Nothing in this branch
            ' and reading its member would raise a NullReferenceException.
            PropAddMaterialCount = Proposed.AdditionalMaterialInformations.Count
        ElseIf Proposed Is Nothing Then
            ' Mirror of the case above. Proposed is Nothing, so only Base's collection is counted.
            BaseAddMaterialCount = Base.AdditionalMaterialInformations.Count
        Else
            ' Both furnaces exist. The two lists may differ in length, which is what the one-sided
            ' branches inside the loop handle.
            BaseAddMaterialCount = Base.AdditionalMaterialInformations.Count
            PropAddMaterialCount = Proposed.AdditionalMaterialInformations.Count
        End If

        ' Loops over the longer of the two lists. For example, with 3 Base materials and 1
        ' Proposed material, index 0 fills both columns and indexes 1 and 2 take the Base-only
        ' branch.
        MaxAddMaterialCount = Math.Max(BaseAddMaterialCount, PropAddMaterialCount)


        ' When neither furnace has materials, nothing is written, not even the section heading.
        If MaxAddMaterialCount <= 0 Then Exit Sub

        ' Writes the section heading once, before the per-material tables. This needs Document to
        ' already have a last section.
        Sub_Section = Document.LastSection.AddParagraph(ResourcesUtil.GetString(10500), "Equipment sub section")
        ' Separates the section heading from the first material's numbered heading that follows.
        Sub_Section.AddLineBreak()

        ' The first branch covers every index below the shorter count. Any index past that belongs
        ' to the longer list alone, so in a single call at most one of the two one-sided branches
        ' can run. For example, with 2 Base and 4 Proposed materials, indexes 0 and 1 are
        ' two-sided and indexes 2 and 3 are Proposed-only.
        For AddMatIdx As Integer = 0 To MaxAddMaterialCount - 1
            ' Picks the branch by which lists still hold an entry at this index. A Nothing furnace
            ' has a count of 0, so the comparison fails and its list is never indexed.
            If AddMatIdx <= BaseAddMaterialCount - 1 And AddMatIdx <= PropAddMaterialCount - 1 Then
                ' Starts a new list for each material so that rows from the previous table are not
                ' repeated.
                InputCollection = New List(Of InputLine)

                ' Material numbers in the report are 1-based: index 0 is printed as material 1.
                Sub_Section = Document.LastSection.AddParagraph(ResourcesUtil.GetString(10502) & UtilModule.FormatNumber(AddMatIdx + 1, 0), "Equipment sub section")


                ' Puts a break after the numbered heading so that the table built for this
                ' material starts on its own line.
                Sub_Section.AddLineBreak()
                ' The first row repeats the numbered heading as its label and shows each side's
                ' Description. Text-only rows pass an empty unit column.
                InputLine = New InputLine(ResourcesUtil.GetString(10502) & UtilModule.FormatNumber(AddMatIdx + 1, 0), _
                                          "", _
                                          Base.AdditionalMaterialInformations(AddMatIdx).Description, _
                                          Proposed.AdditionalMaterialInformations(AddMatIdx).Description)
                InputCollection.Add(InputLine)


                ' The material type is an enum value, and DirectFurnaceEnumFunctions turns it into
                ' display text for each side separately.
                InputLine = New InputLine(ResourcesUtil.GetString(10504), _
                                          "", _
                                          DirectFurnaceEnumFunctions.FurnaceMaterialTypeToString(Base.AdditionalMaterialInformations(AddMatIdx).MaterialType), _
                                          DirectFurnaceEnumFunctions.FurnaceMaterialTypeToString(Proposed.AdditionalMaterialInformations(AddMatIdx).MaterialType))
                InputCollection.Add(InputLine)

                ' Each side's IsFusing flag goes through FormatBooleanResults, so both columns use
                ' the same wording for the flag.
                InputLine = New InputLine(ResourcesUtil.GetString(10505), _
                                          "", _
                                          FormatBooleanResults(Base.AdditionalMaterialInformations(AddMatIdx).IsFusing), _
                                          FormatBooleanResults(Proposed.AdditionalMaterialInformations(AddMatIdx).IsFusing))
                InputCollection.Add(InputLine)

                ' The fusion rows appear when either side fuses, so both columns line up. The side
                ' that does not fuse still prints its own stored fusion values.
                If Base.AdditionalMaterialInformations(AddMatIdx).IsFusing Or Proposed.AdditionalMaterialInformations(AddMatIdx).IsFusing Then
                    ' InputUnit is shared by every row, so it must be looked up again just before
                    ' each row that prints its Symbol. Otherwise the row would show the previous
                    ' row's unit.
                    InputUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 52)
                    ' Each value is read through Value(InputUnit) with the same unit whose Symbol
                    ' fills this row's unit column, so the number and its label agree. The value
                    ' is printed with 2 decimals.
                    InputLine = New InputLine(ResourcesUtil.GetString(10507), _
                                              InputUnit.Symbol, _
                                              UtilModule.FormatNumber(Base.AdditionalMaterialInformations(AddMatIdx).FusingTemperature.Value(InputUnit), 2), _
                                              UtilModule.FormatNumber(Proposed.AdditionalMaterialInformations(AddMatIdx).FusingTemperature.Value(InputUnit), 2))
                    InputCollection.Add(InputLine)


                    ' Code 51 is looked up after code 52 because the temperature row is printed
                    ' before the latent-heat row. Table order follows the order of the Add calls,
                    ' not the codes.
                    InputUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 51)
                    ' Latent heat is printed with 0 decimals, so for example 334.6 in the chosen
                    ' unit appears as 335, assuming FormatNumber rounds.
                    InputLine = New InputLine(ResourcesUtil.GetString(10506), _
                                              InputUnit.Symbol, _
                                              UtilModule.FormatNumber(Base.AdditionalMaterialInformations(AddMatIdx).FusingLatentHeat.Value(InputUnit), 0), _
                                              UtilModule.FormatNumber(Proposed.AdditionalMaterialInformations(AddMatIdx).FusingLatentHeat.Value(InputUnit), 0))
                    InputCollection.Add(InputLine)
                End If

                ' Flowrate is printed for every material, whatever its fusing or reacting state.
                InputUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 53)
                ' Only the flowrate row adds the unit's DecimalPrecisionBonus to the base
                ' precision. A bonus of 0 gives 2 decimals and a bonus of 2 gives 4 decimals, so
                ' small-magnitude units keep visible digits.
                InputLine = New InputLine(ResourcesUtil.GetString(10508), _
                                          InputUnit.Symbol, _
                                          UtilModule.FormatNumber(Base.AdditionalMaterialInformations(AddMatIdx).Flowrate.Value(InputUnit), 2 + InputUnit.DecimalPrecisionBonus), _
                                          UtilModule.FormatNumber(Proposed.AdditionalMaterialInformations(AddMatIdx).Flowrate.Value(InputUnit), 2 + InputUnit.DecimalPrecisionBonus))
                InputCollection.Add(InputLine)


                ' Inlet temperature uses its own unit code (54), separate from the
                ' fusing-temperature code (52), so the two rows can show different units.
                InputUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 54)
                ' Inlet temperature is printed with 0 decimals, while the fusing temperature above
                ' uses 2.
                InputLine = New InputLine(ResourcesUtil.GetString(10509), _
                                          InputUnit.Symbol, _
                                          UtilModule.FormatNumber(Base.AdditionalMaterialInformations(AddMatIdx).TemperatureIn.Value(InputUnit), 0), _
                                          UtilModule.FormatNumber(Proposed.AdditionalMaterialInformations(AddMatIdx).TemperatureIn.Value(InputUnit), 0))
                InputCollection.Add(InputLine)


                ' Humidity goes through UnitManager like the other measured values, unlike the
                ' percentage rows further down.
                InputUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 55)
                InputLine = New InputLine(ResourcesUtil.GetString(10510), _
                                          InputUnit.Symbol, _
                                          UtilModule.FormatNumber(Base.AdditionalMaterialInformations(AddMatIdx).Humidity.Value(InputUnit), 2), _
                                           UtilModule.FormatNumber(Proposed.AdditionalMaterialInformations(AddMatIdx).Humidity.Value(InputUnit), 2))
                InputCollection.Add(InputLine)


                ' The specific-heat row uses code 56 and is printed with 2 decimals on both sides.
                InputUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 56)
                InputLine = New InputLine(ResourcesUtil.GetString(10511), _
                                          InputUnit.Symbol, _
                                          UtilModule.FormatNumber(Base.AdditionalMaterialInformations(AddMatIdx).Cp.Value(InputUnit), 2), _
                                          UtilModule.FormatNumber(Proposed.AdditionalMaterialInformations(AddMatIdx).Cp.Value(InputUnit), 2))
                InputCollection.Add(InputLine)

                ' Percentages are printed as stored, with a fixed " % " label, and are not
                ' converted through UnitManager.
                InputLine = New InputLine(ResourcesUtil.GetString(10512), " % ", _
                                        UtilModule.FormatNumber(Base.AdditionalMaterialInformations(AddMatIdx).ReactingPercentage, 2), _
                                        UtilModule.FormatNumber(Proposed.AdditionalMaterialInformations(AddMatIdx).ReactingPercentage, 2))
                InputCollection.Add(InputLine)

                ' The energy row appears only when at least one side has a ReactingPercentage
                ' above zero. A value of zero or below on both sides hides it.
                If Base.AdditionalMaterialInformations(AddMatIdx).ReactingPercentage > 0 Or Proposed.AdditionalMaterialInformations(AddMatIdx).ReactingPercentage > 0 Then
                    ' Shown with 1 decimal. For example, with Base at 0 and Proposed at 12.5
                    ' percent reacting, the row appears and the Base column still prints Base's
                    ' own stored EnergyReleased value.
                    InputUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 58)
                    InputLine = New InputLine(ResourcesUtil.GetString(10513), _
                                              InputUnit.Symbol, _
                                              UtilModule.FormatNumber(Base.AdditionalMaterialInformations(AddMatIdx).EnergyReleased.Value(InputUnit), 1), _
                                              UtilModule.FormatNumber(Proposed.AdditionalMaterialInformations(AddMatIdx).EnergyReleased.Value(InputUnit), 1))
                    InputCollection.Add(InputLine)
                End If

                ' Unlike the energy row, this percentage row is always added, even when both sides
                ' have nothing reacting.
                InputLine = New InputLine(ResourcesUtil.GetString(10514), " % ", _
                                        UtilModule.FormatNumber(Base.AdditionalMaterialInformations(AddMatIdx).PercentageFoundInFinalProduct, 2), _
                                        UtilModule.FormatNumber(Proposed.AdditionalMaterialInformations(AddMatIdx).PercentageFoundInFinalProduct, 2))
                InputCollection.Add(InputLine)


                ' The released-gas values are printed as stored under a fixed "kJ/kg" label. The
                ' user's unit choice in UnitManager does not change them.
                InputLine = New InputLine(ResourcesUtil.GetString(10115), "kJ/kg", _
                                         UtilModule.FormatNumber(Base.AdditionalMaterialInformations(AddMatIdx).COReleased, 2), _
                                         UtilModule.FormatNumber(Proposed.AdditionalMaterialInformations(AddMatIdx).COReleased, 2))
                ' The three released-gas rows are always present and always in the order CO, CO2,
                ' O2, in every branch.
                InputCollection.Add(InputLine)

                InputLine = New InputLine(ResourcesUtil.GetString(10116), "kJ/kg", _
                                         UtilModule.FormatNumber(Base.AdditionalMaterialInformations(AddMatIdx).CO2Released, 2), _
                                         UtilModule.FormatNumber(Proposed.AdditionalMaterialInformations(AddMatIdx).CO2Released, 2))
                InputCollection.Add(InputLine)

                InputLine = New InputLine(ResourcesUtil.GetString(10117), "kJ/kg", _
                                         UtilModule.FormatNumber(Base.AdditionalMaterialInformations(AddMatIdx).O2Released, 2), _
                                         UtilModule.FormatNumber(Proposed.AdditionalMaterialInformations(AddMatIdx).O2Released, 2))
                InputCollection.Add(InputLine)

                ' The table is built only from the rows gathered for this index, because the list
                ' was replaced at the top of the branch.
                If InputCollection.Count > 0 Then
                    ' Keeps the document returned by the table build, so that later tables and the
                    ' caller work on it.
                    Document = ReportUtil.BuildTable_Input(Document, InputCollection)
                End If
            ElseIf AddMatIdx <= BaseAddMaterialCount - 1 Then
                ' Base-only branch. Every Proposed cell is an empty string, and the rows follow
                ' the same order as in the two-sided branch so the tables stay comparable. Row
                ' changes made in one branch need to be repeated in all three.
                InputCollection = New List(Of InputLine)

                ' LastSection is read again from Document on every pass, because BuildTable_Input
                ' may have returned a different document object for the previous material.
                Sub_Section = Document.LastSection.AddParagraph(ResourcesUtil.GetString(10502) & UtilModule.FormatNumber(AddMatIdx + 1, 0), "Equipment sub section")


                ' Same heading break as in the two-sided branch, so one-sided tables line up with
                ' the others.
                Sub_Section.AddLineBreak()
                ' The empty fourth argument leaves the Proposed column blank while the label and
                ' Base description stay in place.
                InputLine = New InputLine(ResourcesUtil.GetString(10502) & UtilModule.FormatNumber(AddMatIdx + 1, 0), _
                                          "", _
                                          Base.AdditionalMaterialInformations(AddMatIdx).Description, _
                                          "")
                ' Rows are added in the same order as in the two-sided branch, so each row label
                ' sits at the same position in every table.
                InputCollection.Add(InputLine)


                InputLine = New InputLine(ResourcesUtil.GetString(10504), _
                                          "", _
                                          DirectFurnaceEnumFunctions.FurnaceMaterialTypeToString(Base.AdditionalMaterialInformations(AddMatIdx).MaterialType), _
                                          "")
                InputCollection.Add(InputLine)

                InputLine = New InputLine(ResourcesUtil.GetString(10505), _
                                          "", _
                                          FormatBooleanResults(Base.AdditionalMaterialInformations(AddMatIdx).IsFusing), _
                                          "")
                InputCollection.Add(InputLine)

                ' Only Base decides the fusion rows here, because there is no Proposed material at
                ' this index.
                If Base.AdditionalMaterialInformations(AddMatIdx).IsFusing Then
                    ' Same code 52 lookup and 2-decimal format as the two-sided branch, with the
                    ' Proposed cell left empty.
                    InputUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 52)
                    InputLine = New InputLine(ResourcesUtil.GetString(10507), _
                                              InputUnit.Symbol, _
                                              UtilModule.FormatNumber(Base.AdditionalMaterialInformations(AddMatIdx).FusingTemperature.Value(InputUnit), 2), _
                                              "")
                    InputCollection.Add(InputLine)


                    ' Latent heat keeps the 0-decimal format used in the other branches.
                    InputUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 51)
                    InputLine = New InputLine(ResourcesUtil.GetString(10506), _
                                              InputUnit.Symbol, _
                                              UtilModule.FormatNumber(Base.AdditionalMaterialInformations(AddMatIdx).FusingLatentHeat.Value(InputUnit), 0), _
                                              "")
                    InputCollection.Add(InputLine)
                End If

                ' The same precision bonus is applied here, so a one-sided flowrate shows as many
                ' decimals as a two-sided one.
                InputUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 53)
                InputLine = New InputLine(ResourcesUtil.GetString(10508), _
                                          InputUnit.Symbol, _
                                          UtilModule.FormatNumber(Base.AdditionalMaterialInformations(AddMatIdx).Flowrate.Value(InputUnit), 2 + InputUnit.DecimalPrecisionBonus), _
                                          "")
                InputCollection.Add(InputLine)


                ' Inlet temperature, with 0 decimals and the Proposed cell blank.
                InputUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 54)
                InputLine = New InputLine(ResourcesUtil.GetString(10509), _
                                          InputUnit.Symbol, _
                                          UtilModule.FormatNumber(Base.AdditionalMaterialInformations(AddMatIdx).TemperatureIn.Value(InputUnit), 0), _
                                          "")
                InputCollection.Add(InputLine)


                ' Humidity row, with 2 decimals and the Proposed cell blank.
                InputUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 55)
                InputLine = New InputLine(ResourcesUtil.GetString(10510), _
                                          InputUnit.Symbol, _
                                          UtilModule.FormatNumber(Base.AdditionalMaterialInformations(AddMatIdx).Humidity.Value(InputUnit), 2), _
                                          "")
                InputCollection.Add(InputLine)


                ' Specific-heat row, with 2 decimals and the Proposed cell blank.
                InputUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 56)
                InputLine = New InputLine(ResourcesUtil.GetString(10511), _
                                          InputUnit.Symbol, _
                                          UtilModule.FormatNumber(Base.AdditionalMaterialInformations(AddMatIdx).Cp.Value(InputUnit), 2), _
                                          "")
                InputCollection.Add(InputLine)

                ' Printed even when the value is zero. Only the energy row below depends on this
                ' percentage.
                InputLine = New InputLine(ResourcesUtil.GetString(10512), " % ", _
                                        UtilModule.FormatNumber(Base.AdditionalMaterialInformations(AddMatIdx).ReactingPercentage, 2), _
                                        "")
                InputCollection.Add(InputLine)

                ' The energy row depends only on Base's ReactingPercentage here.
                If Base.AdditionalMaterialInformations(AddMatIdx).ReactingPercentage > 0 Then
                    ' For example, a Base ReactingPercentage of 0 drops this row, so that table is
                    ' one row shorter than one whose material reacts.
                    InputUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 58)
                    InputLine = New InputLine(ResourcesUtil.GetString(10513), _
                                              InputUnit.Symbol, _
                                              UtilModule.FormatNumber(Base.AdditionalMaterialInformations(AddMatIdx).EnergyReleased.Value(InputUnit), 1), _
                                              "")
                    InputCollection.Add(InputLine)
                End If

                ' Always added, whatever Base's reacting or fusing state.
                InputLine = New InputLine(ResourcesUtil.GetString(10514), " % ", _
                                        UtilModule.FormatNumber(Base.AdditionalMaterialInformations(AddMatIdx).PercentageFoundInFinalProduct, 2), _
                                        "")
                InputCollection.Add(InputLine)


                ' Gas rows keep the fixed "kJ/kg" label and the stored values, with the Proposed
                ' column empty.
                InputLine = New InputLine(ResourcesUtil.GetString(10115), "kJ/kg", _
                                         UtilModule.FormatNumber(Base.AdditionalMaterialInformations(AddMatIdx).COReleased, 2), _
                                         "")
                InputCollection.Add(InputLine)

                InputLine = New InputLine(ResourcesUtil.GetString(10116), "kJ/kg", _
                                         UtilModule.FormatNumber(Base.AdditionalMaterialInformations(AddMatIdx).CO2Released, 2), _
                                         "")
                InputCollection.Add(InputLine)

                InputLine = New InputLine(ResourcesUtil.GetString(10117), "kJ/kg", _
                                         UtilModule.FormatNumber(Base.AdditionalMaterialInformations(AddMatIdx).O2Released, 2), _
                                         "")
                InputCollection.Add(InputLine)

                ' Always true here, because the branch adds at least the fixed rows above before
                ' this test.
                If InputCollection.Count > 0 Then
                    ' The returned document is stored so that the next material's heading is added
                    ' to its last section.
                    Document = ReportUtil.BuildTable_Input(Document, InputCollection)
                End If
            ElseIf AddMatIdx <= PropAddMaterialCount - 1 Then
                ' Proposed-only branch. Every Base cell is an empty string, and the row order
                ' matches the other two branches.
                InputCollection = New List(Of InputLine)

                ' The heading number comes from the loop index, so a Proposed-only material at
                ' index 2 is labeled 3, matching its position in Proposed's list.
                Sub_Section = Document.LastSection.AddParagraph(ResourcesUtil.GetString(10502) & UtilModule.FormatNumber(AddMatIdx + 1, 0), "Equipment sub section")


                ' Break after the heading, the same as in the other branches.
                Sub_Section.AddLineBreak()
                ' Here the third argument is empty, which blanks the Base column, and the
                ' description goes into the Proposed column.
                InputLine = New InputLine(ResourcesUtil.GetString(10502) & UtilModule.FormatNumber(AddMatIdx + 1, 0), _
                                          "", _
                                          "", _
                                          Proposed.AdditionalMaterialInformations(AddMatIdx).Description)
                InputCollection.Add(InputLine)


                ' Material type for Proposed only, with an empty Base cell.
                InputLine = New InputLine(ResourcesUtil.GetString(10504), _
                                          "", _
                                          "", _
                                          DirectFurnaceEnumFunctions.FurnaceMaterialTypeToString(Proposed.AdditionalMaterialInformations(AddMatIdx).MaterialType))
                InputCollection.Add(InputLine)

                ' Fusing flag for Proposed only. It decides whether the two fusion rows below
                ' appear.
                InputLine = New InputLine(ResourcesUtil.GetString(10505), _
                                          "", _
                                          "", _
                                          FormatBooleanResults(Proposed.AdditionalMaterialInformations(AddMatIdx).IsFusing))
                InputCollection.Add(InputLine)

                ' Only Proposed decides the fusion rows here, because there is no Base material at
                ' this index.
                If Proposed.AdditionalMaterialInformations(AddMatIdx).IsFusing Then
                    ' Unit for code 52 is fetched right before use, as in the other branches, so
                    ' the Symbol matches this row.
                    InputUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 52)
                    InputLine = New InputLine(ResourcesUtil.GetString(10507), _
                                              InputUnit.Symbol, _
                                              "", _
                                              UtilModule.FormatNumber(Proposed.AdditionalMaterialInformations(AddMatIdx).FusingTemperature.Value(InputUnit), 2))
                    InputCollection.Add(InputLine)


                    ' Latent heat for Proposed only, printed with 0 decimals.
                    InputUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 51)
                    InputLine = New InputLine(ResourcesUtil.GetString(10506), _
                                              InputUnit.Symbol, _
                                              "", _
                                              UtilModule.FormatNumber(Proposed.AdditionalMaterialInformations(AddMatIdx).FusingLatentHeat.Value(InputUnit), 0))
                    InputCollection.Add(InputLine)
                End If

                ' Flowrate keeps the bonus-adjusted precision, so its digits match the same row in
                ' the other branches.
                InputUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 53)
                InputLine = New InputLine(ResourcesUtil.GetString(10508), _
                                          InputUnit.Symbol, _
                                          "", _
                                          UtilModule.FormatNumber(Proposed.AdditionalMaterialInformations(AddMatIdx).Flowrate.Value(InputUnit), 2 + InputUnit.DecimalPrecisionBonus))
                InputCollection.Add(InputLine)


                ' Inlet temperature for Proposed only, printed with 0 decimals.
                InputUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 54)
                InputLine = New InputLine(ResourcesUtil.GetString(10509), _
                                          InputUnit.Symbol, _
                                          "", _
                                          UtilModule.FormatNumber(Proposed.AdditionalMaterialInformations(AddMatIdx).TemperatureIn.Value(InputUnit), 0))
                InputCollection.Add(InputLine)


                ' Humidity for Proposed only, printed with 2 decimals.
                InputUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 55)
                InputLine = New InputLine(ResourcesUtil.GetString(10510), _
                                          InputUnit.Symbol, _
                                          "", _
                                          UtilModule.FormatNumber(Proposed.AdditionalMaterialInformations(AddMatIdx).Humidity.Value(InputUnit), 2))
                InputCollection.Add(InputLine)


                ' Specific heat for Proposed only, printed with 2 decimals.
                InputUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 56)
                InputLine = New InputLine(ResourcesUtil.GetString(10511), _
                                          InputUnit.Symbol, _
                                           "", _
                                          UtilModule.FormatNumber(Proposed.AdditionalMaterialInformations(AddMatIdx).Cp.Value(InputUnit), 2))
                InputCollection.Add(InputLine)

                ' The reacting percentage is printed as stored under the fixed " % " label, with
                ' the Base cell empty.
                InputLine = New InputLine(ResourcesUtil.GetString(10512), " % ", _
                                         "", _
                                        UtilModule.FormatNumber(Proposed.AdditionalMaterialInformations(AddMatIdx).ReactingPercentage, 2))
                InputCollection.Add(InputLine)

                ' The energy row depends only on Proposed's ReactingPercentage here.
                If Proposed.AdditionalMaterialInformations(AddMatIdx).ReactingPercentage > 0 Then
                    ' Proposed's EnergyReleased is printed with 1 decimal, and only when its
                    ' ReactingPercentage is above zero.
                    InputUnit = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, 58)
                    InputLine = New InputLine(ResourcesUtil.GetString(10513), _
                                              InputUnit.Symbol, _
                                              "", _
                                              UtilModule.FormatNumber(Proposed.AdditionalMaterialInformations(AddMatIdx).EnergyReleased.Value(InputUnit), 1))
                    InputCollection.Add(InputLine)
                End If

                ' Always added, with the Base cell blank.
                InputLine = New InputLine(ResourcesUtil.GetString(10514), " % ", _
                                        "", _
                                        UtilModule.FormatNumber(Proposed.AdditionalMaterialInformations(AddMatIdx).PercentageFoundInFinalProduct, 2))
                InputCollection.Add(InputLine)


                ' The three gas rows follow the same fixed order and "kJ/kg" label as in the other
                ' branches.
                InputLine = New InputLine(ResourcesUtil.GetString(10115), "kJ/kg", _
                                        "", _
                                        UtilModule.FormatNumber(Proposed.AdditionalMaterialInformations(AddMatIdx).COReleased, 2))
                InputCollection.Add(InputLine)

                ' CO2 row for Proposed only.
                InputLine = New InputLine(ResourcesUtil.GetString(10116), "kJ/kg", _
                                        "", _
                                        UtilModule.FormatNumber(Proposed.AdditionalMaterialInformations(AddMatIdx).CO2Released, 2))
                InputCollection.Add(InputLine)

                ' O2 row for Proposed only. This is the last row of the table.
                InputLine = New InputLine(ResourcesUtil.GetString(10117), "kJ/kg", _
                                        "", _
                                        UtilModule.FormatNumber(Proposed.AdditionalMaterialInformations(AddMatIdx).O2Released, 2))
                InputCollection.Add(InputLine)

                ' Builds this material's table from the rows gathered in this pass only.
                If InputCollection.Count > 0 Then
                    ' Storing the result back into the ByRef Document makes the final document
                    ' visible to the caller once the loop ends.
                    Document = ReportUtil.BuildTable_Input(Document, InputCollection)
                End If
            End If
        Next

    End Sub
#End Region


End Class
End Namespace
