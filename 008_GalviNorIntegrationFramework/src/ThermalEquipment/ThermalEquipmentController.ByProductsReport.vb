' Adds a by-products section to a furnace comparison report for a base and a proposed
' direct-furnace model. Each by-product property becomes a table row holding a label, a display
' unit and two values, with the base value in the first value column and the proposed value in the
' second. Which rows are built, and what fills an empty column, depends on which models are
' present and which have a by-product. A heading paragraph is added to the document's last section
' first, and the rows are then handed to the shared table builder, which returns the document.
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace
Imports GalviNor.Integration.LanguageResources

Namespace ThermalEquipment
    Partial Public Class ThermalEquipmentController
        Inherits AComplexUtilityController
        Implements IHRToFurnaceTunnel

#Region "Reporting"
        ''' <summary>
        ''' Builds rows for whichever of Base and Proposed is supplied. A model that is missing, or
        ''' that has no by-product, gets a placeholder in its column. Document is ByRef because it
        ''' is replaced by the object that BuildTable_Input returns at the end, so the caller keeps
        ''' working with the document that holds the table. Rows always come in the same order:
        ''' description, category, flowrate, temperature, then the three fusion rows when they
        ''' apply, then outlet heat capacity. That gives five rows, or eight with the fusion rows.
        ''' </summary>
        Private Shared Sub GenerateByProductsReport(ByRef Document As MigraDocCore.DocumentObjectModel.Document,
                                                    Base As Direct_Furnace.IDirectFurnace,
                                                    Proposed As Direct_Furnace.IDirectFurnace,
                                                    UnitManager As BaseFramework.Controller.AUnitManager)


            ' With neither model there is nothing to compare, so the method returns before
            ' touching Document. Both operands are plain null tests, so evaluating both with And
            ' has no side effect.
            If Base Is Nothing And Proposed Is Nothing Then Exit Sub

            ' Holds the heading paragraph so a line break can follow the title. It is only
            ' assigned in branches that also add rows, so the heading never appears without a
            ' table.
            Dim paragraph As MigraDocCore.DocumentObjectModel.Paragraph = Nothing

            ' A single InputLine variable is reused for every row; each New creates a separate
            ' object, and that object is stored in InputRows before the variable is overwritten.
            Dim InputLine As Reporting.InputLine
            ' Reassigned before each numeric row from the unit manager. The same unit converts
            ' both the base and the proposed value, so the two columns of a row share the symbol
            ' printed beside them.
            Dim unit As Units.AMeasure.Unit = Nothing
            ' Collects every row for the table; an empty list at the end means no table is built.
            Dim InputRows As New List(Of Reporting.InputLine)

            ' Text placed in the value column of a model that has nothing to show. It stays an
            ' empty string in the single-model branches and is set to a formatted number in the
            ' comparison branch.
            Dim Valuenotprovided As String = ""

            ' Only the proposed model exists here, so every row puts the placeholder in the base
            ' column and the proposed data in the second column.
            If Base Is Nothing Then
                'Only proposed
                Valuenotprovided = ""

                ' If the proposed model has no by-product, this branch adds nothing, and the empty
                ' row list later suppresses both heading and table.
                If Proposed.HasByProduct Then

                    ' The heading text comes from the by-products form's resource string and is
                    ' styled "Equipment sub section", placing it under the current equipment
                    ' section of the last document section.
                    paragraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_TITLE), "Equipment sub section")
                    paragraph.AddLineBreak()

                    ' Text rows pass an empty string as the unit symbol because description and
                    ' category carry no unit.
                    InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_DESCRIPTION), "", Valuenotprovided, Proposed.ByProductDescription)
                    InputRows.Add(InputLine)

                    ' The category enum is turned into display text by the shared enum helper
                    ' rather than by ToString, so the report shows the same wording as the rest of
                    ' the furnace code.
                    InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_CATEGORY), "", Valuenotprovided, Direct_Furnace.DirectFurnaceEnumFunctions.FurnaceMaterialFusionTypeToString(Proposed.ByProductCategory))
                    InputRows.Add(InputLine)

                    ' The unit is looked up per property, keyed by the direct-furnace equipment
                    ' type and the property's form identifier, so each row can carry its own
                    ' display unit.
                    unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductFlowrate_Form)
                    ' Value(unit) converts the stored measure into the unit fetched above before
                    ' formatting. Flowrate and temperature rows use 0 decimals, while latent heat
                    ' and heat capacity rows below use 2. For example, a converted flowrate of
                    ' 1234.6 would be formatted with no decimals, whereas a heat capacity would
                    ' keep two.
                    InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_FLOWRATE), unit.Symbol, Valuenotprovided, GalviNor.Util.UtilModule.FormatNumber(Proposed.ByProductFlowrate.Value(unit), 0, Nothing))
                    InputRows.Add(InputLine)

                    ' The temperature row follows the same lookup, convert and format steps as the
                    ' flowrate row, with 0 decimals.
                    unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductTemperature_Form)
                    InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_TEMPERATURE), unit.Symbol, Valuenotprovided, GalviNor.Util.UtilModule.FormatNumber(Proposed.ByProductTemperature.Value(unit), 0, Nothing))
                    InputRows.Add(InputLine)

                    ' Melting point, latent heat of fusion and solid heat capacity only make sense
                    ' for a by-product of the Fusion category. Any other category skips them,
                    ' leaving five rows instead of eight.
                    If Proposed.ByProductCategory = enumFurnaceMaterialFusionType.Fusion Then

                        ' The melting-point unit key is used to convert the value read from
                        ' ByProductFusionTemperature, so the key name and the property name differ
                        ' for this row.
                        unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductMeltingPoint)
                        InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_TEMPERATURE_FUSION), unit.Symbol, Valuenotprovided, GalviNor.Util.UtilModule.FormatNumber(Proposed.ByProductFusionTemperature.Value(unit), 0, Nothing))
                        InputRows.Add(InputLine)

                        unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductFusingLatentHeat)
                        ' Latent heat is shown with 2 decimals, unlike the fusion temperature just
                        ' before it.
                        InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_LATENTHEAT_FUSION), unit.Symbol, Valuenotprovided, GalviNor.Util.UtilModule.FormatNumber(Proposed.ByProductFusingLatentHeat.Value(unit), 2, Nothing))
                        InputRows.Add(InputLine)

                        unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductSpecificHeatSolid)
                        InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_CP_SOLID), unit.Symbol, Valuenotprovided, GalviNor.Util.UtilModule.FormatNumber(Proposed.ByProductHeatCapacitySolid.Value(unit), 2, Nothing))
                        InputRows.Add(InputLine)

                    End If

                    ' Outlet heat capacity sits outside the Fusion test, so every model with a
                    ' by-product reports it.
                    unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductSpecificHeatOutlet)
                    InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_CP_OUTLET), unit.Symbol, Valuenotprovided, GalviNor.Util.UtilModule.FormatNumber(Proposed.ByProductHeatCapacityOutlet.Value(unit), 2, Nothing))
                    InputRows.Add(InputLine)
                End If
            ElseIf Proposed Is Nothing Then
                ' The mirror case: only the base model exists, so its values go in the first
                ' column and the placeholder in the second.
                Valuenotprovided = ""
                ' With no base by-product the branch adds no rows, and so no heading or table
                ' either.
                If Base.HasByProduct Then

                    paragraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_TITLE), "Equipment sub section")
                    paragraph.AddLineBreak()

                    ' Argument order matches the proposed-only branch, except that the base value
                    ' now fills the first value column and the placeholder the second.
                    InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_DESCRIPTION), "", Base.ByProductDescription, Valuenotprovided)
                    InputRows.Add(InputLine)

                    InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_CATEGORY), "", Direct_Furnace.DirectFurnaceEnumFunctions.FurnaceMaterialFusionTypeToString(Base.ByProductCategory), Valuenotprovided)
                    InputRows.Add(InputLine)

                    unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductFlowrate_Form)
                    ' The base flowrate is converted and formatted exactly as the proposed one is
                    ' elsewhere, keeping a single-model report consistent with a comparison
                    ' report.
                    InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_FLOWRATE), unit.Symbol, GalviNor.Util.UtilModule.FormatNumber(Base.ByProductFlowrate.Value(unit), 0, Nothing), Valuenotprovided)
                    InputRows.Add(InputLine)

                    unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductTemperature_Form)
                    InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_TEMPERATURE), unit.Symbol, GalviNor.Util.UtilModule.FormatNumber(Base.ByProductTemperature.Value(unit), 0, Nothing), Valuenotprovided)
                    InputRows.Add(InputLine)

                    ' The fusion-only rows are again gated on the category, here the base model's.
                    If Base.ByProductCategory = enumFurnaceMaterialFusionType.Fusion Then

                        unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductMeltingPoint)
                        InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_TEMPERATURE_FUSION), unit.Symbol, GalviNor.Util.UtilModule.FormatNumber(Base.ByProductFusionTemperature.Value(unit), 0, Nothing), Valuenotprovided)
                        InputRows.Add(InputLine)

                        unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductFusingLatentHeat)
                        InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_LATENTHEAT_FUSION), unit.Symbol, GalviNor.Util.UtilModule.FormatNumber(Base.ByProductFusingLatentHeat.Value(unit), 2, Nothing), Valuenotprovided)
                        InputRows.Add(InputLine)

                        unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductSpecificHeatSolid)
                        InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_CP_SOLID), unit.Symbol, GalviNor.Util.UtilModule.FormatNumber(Base.ByProductHeatCapacitySolid.Value(unit), 2, Nothing), Valuenotprovided)
                        InputRows.Add(InputLine)

                    End If

                    ' Outlet heat capacity closes the base-only table, with 2 decimals.
                    unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductSpecificHeatOutlet)
                    InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_CP_OUTLET), unit.Symbol, GalviNor.Util.UtilModule.FormatNumber(Base.ByProductHeatCapacityOutlet.Value(unit), 2, Nothing), Valuenotprovided)
                    InputRows.Add(InputLine)
                End If
            Else
                ' Both models exist, so the placeholder becomes the text that FormatNumber gives
                ' for Decimal.MaxValue at one decimal. In a comparison, a column with no matching
                ' data therefore gets that number-formatted text instead of an empty string.
                Valuenotprovided = GalviNor.Util.UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)
                ' Of the four has/has-not combinations, three get a branch. When neither model has
                ' a by-product, none of them matches, no rows are added and the section is left
                ' out.
                If Not Base.HasByProduct And Proposed.HasByProduct Then

                    ' Only the proposed model has a by-product. The base column holds the
                    ' placeholder in every row, which keeps the table two-sided even though one
                    ' side is empty.
                    paragraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_TITLE), "Equipment sub section")
                    paragraph.AddLineBreak()

                    ' The base column receives the placeholder even for text rows such as
                    ' description, so the column reads the same from top to bottom.
                    InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_DESCRIPTION), "", Valuenotprovided, Proposed.ByProductDescription)
                    InputRows.Add(InputLine)

                    InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_CATEGORY), "", Valuenotprovided, Direct_Furnace.DirectFurnaceEnumFunctions.FurnaceMaterialFusionTypeToString(Proposed.ByProductCategory))
                    InputRows.Add(InputLine)

                    unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductFlowrate_Form)
                    InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_FLOWRATE), unit.Symbol, Valuenotprovided, GalviNor.Util.UtilModule.FormatNumber(Proposed.ByProductFlowrate.Value(unit), 0, Nothing))
                    InputRows.Add(InputLine)

                    unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductTemperature_Form)
                    InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_TEMPERATURE), unit.Symbol, Valuenotprovided, GalviNor.Util.UtilModule.FormatNumber(Proposed.ByProductTemperature.Value(unit), 0, Nothing))
                    InputRows.Add(InputLine)

                    ' Only the proposed category matters here because the base model has no
                    ' by-product to test.
                    If Proposed.ByProductCategory = enumFurnaceMaterialFusionType.Fusion Then

                        unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductMeltingPoint)
                        InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_TEMPERATURE_FUSION), unit.Symbol, Valuenotprovided, GalviNor.Util.UtilModule.FormatNumber(Proposed.ByProductFusionTemperature.Value(unit), 0, Nothing))
                        InputRows.Add(InputLine)

                        unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductFusingLatentHeat)
                        InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_LATENTHEAT_FUSION), unit.Symbol, Valuenotprovided, GalviNor.Util.UtilModule.FormatNumber(Proposed.ByProductFusingLatentHeat.Value(unit), 2, Nothing))
                        InputRows.Add(InputLine)

                        unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductSpecificHeatSolid)
                        InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_CP_SOLID), unit.Symbol, Valuenotprovided, GalviNor.Util.UtilModule.FormatNumber(Proposed.ByProductHeatCapacitySolid.Value(unit), 2, Nothing))
                        InputRows.Add(InputLine)

                    End If

                    unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductSpecificHeatOutlet)
                    InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_CP_OUTLET), unit.Symbol, Valuenotprovided, GalviNor.Util.UtilModule.FormatNumber(Proposed.ByProductHeatCapacityOutlet.Value(unit), 2, Nothing))
                    InputRows.Add(InputLine)

                ElseIf Not Proposed.HasByProduct And Base.HasByProduct Then

                    ' Only the base model has a by-product, so the proposed column holds the
                    ' placeholder in every row, mirroring the branch above.
                    paragraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_TITLE), "Equipment sub section")
                    paragraph.AddLineBreak()

                    InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_DESCRIPTION), "", Base.ByProductDescription, Valuenotprovided)
                    InputRows.Add(InputLine)

                    InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_CATEGORY), "", Direct_Furnace.DirectFurnaceEnumFunctions.FurnaceMaterialFusionTypeToString(Base.ByProductCategory), Valuenotprovided)
                    InputRows.Add(InputLine)

                    unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductFlowrate_Form)
                    InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_FLOWRATE), unit.Symbol, GalviNor.Util.UtilModule.FormatNumber(Base.ByProductFlowrate.Value(unit), 0, Nothing), Valuenotprovided)
                    InputRows.Add(InputLine)

                    unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductTemperature_Form)
                    InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_TEMPERATURE), unit.Symbol, GalviNor.Util.UtilModule.FormatNumber(Base.ByProductTemperature.Value(unit), 0, Nothing), Valuenotprovided)
                    InputRows.Add(InputLine)

                    If Base.ByProductCategory = enumFurnaceMaterialFusionType.Fusion Then

                        unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductMeltingPoint)
                        InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_TEMPERATURE_FUSION), unit.Symbol, GalviNor.Util.UtilModule.FormatNumber(Base.ByProductFusionTemperature.Value(unit), 0, Nothing), Valuenotprovided)
                        InputRows.Add(InputLine)

                        unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductFusingLatentHeat)
                        InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_LATENTHEAT_FUSION), unit.Symbol, GalviNor.Util.UtilModule.FormatNumber(Base.ByProductFusingLatentHeat.Value(unit), 2, Nothing), Valuenotprovided)
                        InputRows.Add(InputLine)

                        unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductSpecificHeatSolid)
                        InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_CP_SOLID), unit.Symbol, GalviNor.Util.UtilModule.FormatNumber(Base.ByProductHeatCapacitySolid.Value(unit), 2, Nothing), Valuenotprovided)
                        InputRows.Add(InputLine)

                    End If

                    unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductSpecificHeatOutlet)
                    InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_CP_OUTLET), unit.Symbol, GalviNor.Util.UtilModule.FormatNumber(Base.ByProductHeatCapacityOutlet.Value(unit), 2, Nothing), Valuenotprovided)
                    InputRows.Add(InputLine)

                ElseIf Base.HasByProduct And Proposed.HasByProduct Then

                    ' Both models have a by-product, so the four common rows always show both
                    ' values side by side. The fusion rows below depend on the two categories
                    ' separately.
                    paragraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_TITLE), "Equipment sub section")
                    paragraph.AddLineBreak()

                    ' Description and category are taken from each model on its own, so differing
                    ' categories are visible in the same row.
                    InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_DESCRIPTION), "", Base.ByProductDescription, Proposed.ByProductDescription)
                    InputRows.Add(InputLine)

                    InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_CATEGORY), "", Direct_Furnace.DirectFurnaceEnumFunctions.FurnaceMaterialFusionTypeToString(Base.ByProductCategory), Direct_Furnace.DirectFurnaceEnumFunctions.FurnaceMaterialFusionTypeToString(Proposed.ByProductCategory))
                    InputRows.Add(InputLine)


                    unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductFlowrate_Form)
                    ' Both sides are converted with the one unit fetched above and formatted with
                    ' the same precision, so their numbers can be compared directly.
                    InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_FLOWRATE), unit.Symbol, GalviNor.Util.UtilModule.FormatNumber(Base.ByProductFlowrate.Value(unit), 0, Nothing), GalviNor.Util.UtilModule.FormatNumber(Proposed.ByProductFlowrate.Value(unit), 0, Nothing))
                    InputRows.Add(InputLine)

                    unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductTemperature_Form)
                    InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_TEMPERATURE), unit.Symbol, GalviNor.Util.UtilModule.FormatNumber(Base.ByProductTemperature.Value(unit), 0, Nothing), GalviNor.Util.UtilModule.FormatNumber(Proposed.ByProductTemperature.Value(unit), 0, Nothing))
                    InputRows.Add(InputLine)

                    ' If both by-products are of the Fusion category, all three fusion rows are
                    ' filled on both sides. The ElseIf branches that follow cover the case where
                    ' only one side is Fusion.
                    If Base.ByProductCategory = enumFurnaceMaterialFusionType.Fusion And Proposed.ByProductCategory = enumFurnaceMaterialFusionType.Fusion Then

                        unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductMeltingPoint)
                        InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_TEMPERATURE_FUSION), unit.Symbol, GalviNor.Util.UtilModule.FormatNumber(Base.ByProductFusionTemperature.Value(unit), 0, Nothing), GalviNor.Util.UtilModule.FormatNumber(Proposed.ByProductFusionTemperature.Value(unit), 0, Nothing))
                        InputRows.Add(InputLine)

                        unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductFusingLatentHeat)
                        InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_LATENTHEAT_FUSION), unit.Symbol, GalviNor.Util.UtilModule.FormatNumber(Base.ByProductFusingLatentHeat.Value(unit), 2, Nothing), GalviNor.Util.UtilModule.FormatNumber(Proposed.ByProductFusingLatentHeat.Value(unit), 2, Nothing))
                        InputRows.Add(InputLine)

                        unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductSpecificHeatSolid)
                        InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_CP_SOLID), unit.Symbol, GalviNor.Util.UtilModule.FormatNumber(Base.ByProductHeatCapacitySolid.Value(unit), 2, Nothing), GalviNor.Util.UtilModule.FormatNumber(Proposed.ByProductHeatCapacitySolid.Value(unit), 2, Nothing))
                        InputRows.Add(InputLine)

                    ElseIf Base.ByProductCategory = enumFurnaceMaterialFusionType.Fusion Then

                        ' Only the base is Fusion. For example, with a Fusion base and a proposed
                        ' by-product of any other category, the three rows carry base values and
                        ' the proposed column takes the placeholder, giving eight rows in total.
                        unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductMeltingPoint)
                        InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_TEMPERATURE_FUSION), unit.Symbol, GalviNor.Util.UtilModule.FormatNumber(Base.ByProductFusionTemperature.Value(unit), 0, Nothing), Valuenotprovided)
                        InputRows.Add(InputLine)

                        unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductFusingLatentHeat)
                        InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_LATENTHEAT_FUSION), unit.Symbol, GalviNor.Util.UtilModule.FormatNumber(Base.ByProductFusingLatentHeat.Value(unit), 2, Nothing), Valuenotprovided)
                        InputRows.Add(InputLine)

                        unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductSpecificHeatSolid)
                        InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_CP_SOLID), unit.Symbol, GalviNor.Util.UtilModule.FormatNumber(Base.ByProductHeatCapacitySolid.Value(unit), 2, Nothing), Valuenotprovided)
                        InputRows.Add(InputLine)

                    ElseIf Proposed.ByProductCategory = enumFurnaceMaterialFusionType.Fusion Then

                        ' Only the proposed side is Fusion, so the base column holds the
                        ' placeholder. If neither side is Fusion, no branch matches and the table
                        ' keeps five rows.
                        unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductMeltingPoint)
                        InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_TEMPERATURE_FUSION), unit.Symbol, Valuenotprovided, GalviNor.Util.UtilModule.FormatNumber(Proposed.ByProductFusionTemperature.Value(unit), 0, Nothing))
                        InputRows.Add(InputLine)

                        unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductFusingLatentHeat)
                        InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_LATENTHEAT_FUSION), unit.Symbol, Valuenotprovided, GalviNor.Util.UtilModule.FormatNumber(Proposed.ByProductFusingLatentHeat.Value(unit), 2, Nothing))
                        InputRows.Add(InputLine)

                        unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductSpecificHeatSolid)
                        InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_CP_SOLID), unit.Symbol, Valuenotprovided, GalviNor.Util.UtilModule.FormatNumber(Proposed.ByProductHeatCapacitySolid.Value(unit), 2, Nothing))
                        InputRows.Add(InputLine)

                    End If

                    ' Outlet heat capacity is reported for both sides whatever their categories,
                    ' so it always closes a comparison table.
                    unit = UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.ByProductSpecificHeatOutlet)
                    InputLine = New Reporting.InputLine(ResourcesUtil.GetString(Direct_Furnace.frmByProducts.STR_BYPRODUCT_CP_OUTLET), unit.Symbol, GalviNor.Util.UtilModule.FormatNumber(Base.ByProductHeatCapacityOutlet.Value(unit), 2, Nothing), GalviNor.Util.UtilModule.FormatNumber(Proposed.ByProductHeatCapacityOutlet.Value(unit), 2, Nothing))
                    InputRows.Add(InputLine)
                End If
            End If


            ' An empty row list means no branch added anything, for example when neither model has
            ' a by-product. The table builder is skipped, and Document is left as it was apart
            ' from any heading already added, which only happens alongside rows.
            If (InputRows.Count > 0) Then
                ' The builder receives the document and the collected rows, and its return value
                ' replaces Document. Because the parameter is ByRef, that replacement also reaches
                ' the caller.
                Document = Reporting.ReportUtil.BuildTable_Input(Document, InputRows)
            End If

        End Sub
#End Region

    End Class

End Namespace
