' Builds MigraDoc tables for a comparison report and appends each one to the last section of the
' Document it is given. Every public BuildTable_ function follows the same pattern: it takes a
' list of prepared line objects, adds fixed-width columns and a header row shaded with
' TABLE_HEADER_BACK_COLOR, writes one or more rows per line, draws a 1.5 pt box around the table
' with SetEdge, and adds the table to Document.LastSection. Tables therefore appear in the order
' the caller invokes these functions, and the caller's Document must already have a section. The
' two results builders first flatten a tree of AbstractLineNode objects with UnrollCollection,
' then hand each node to the measure or string row builder. Legend builders add a small borderless
' table after some tables, using the same module-level colors as the row shading so that swatches
' match the rows.
#Region "Imports"

Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Util.Collections

Imports MigraDocCore.DocumentObjectModel
Imports MigraDocCore.DocumentObjectModel.Styles
Imports MigraDocCore.DocumentObjectModel.Tables

#End Region

Namespace BaseFramework.Reporting
    Public Module ReportUtil 'Global methods
#Region "Global variables"

        ''' <summary>
        ''' Signature for a number formatter that turns a decimal value and a number of decimals
        ''' into display text.
        ''' </summary>
        Public Delegate Function SpecialFormatNumber(ByVal Value As Decimal, ByVal Precision As Integer) As String

        ''' <summary>
        ''' Resource ids passed to ResourcesUtil.GetString to fetch the localized header captions.
        ''' The names describe which caption each id returns.
        ''' </summary>
        Private Const STR_UNIT As Integer = 1201
        Private Const STR_BASE_CASE As Integer = 1202
        Private Const STR_PROPOSED_CASE As Integer = 1203
        Private Const STR_BASE As Integer = 1230
        Private Const STR_PROPOSED As Integer = 1231 'text for proposed
        Private Const STR_DIFFERENCE As Integer = 1232 'text for difference
        ''' <summary>
        ''' Indentation step, in points, that UnrollCollection adds for each nesting level of a
        ''' result node: top level 0, child 5, grandchild 10.
        ''' </summary>
        Private Const OFFSET_INTERVAL As Integer = 5

        ''' <summary>
        ''' Serves two roles. SetEdge-free inner borders use it as 0.75 pt, but several column
        ''' widths pass it to Unit.FromCentimeter, giving 0.75 cm swatch columns and 1.25 cm
        ''' temperature columns, so changing it also resizes those columns.
        ''' </summary>
        Public Const TABLE_BORDER_WIDTH As Double = 0.75
        ''' <summary>
        ''' Row and cell shading for process and non-process data. BuildLegend_ProcessData reads the
        ''' same fields for its swatches, so the table and its legend stay in step.
        ''' </summary>
        Private PROCESS_DATA_COLOR As Color = Colors.White
        Private NON_PROCESS_DATA_COLOR As Color = Colors.LightGray
        Private EFFLUENT_COLOR As Color = Colors.LightGray
        ''' <summary>
        ''' Public and writable, so a caller that changes it alters the header shading of every
        ''' table built afterwards.
        ''' </summary>
        Public TABLE_HEADER_BACK_COLOR As Color = Colors.PaleGoldenrod

#End Region


        ''' <summary>
        ''' Writes a four-column table of description, unit, base case and proposed case, with one
        ''' row per InputLine below a header row. A Nothing list adds nothing and returns the
        ''' Document unchanged. An empty list still adds the header row and its box. The box spans
        ''' Inputs.Count + 1 rows, which is the header plus one row per input; three inputs give a
        ''' four-row box.
        ''' </summary>
        Public Function BuildTable_Input(ByRef Document As Document, Inputs As List(Of InputLine)) As Document
            If Inputs Is Nothing Then Return Document

            Dim tbl As New MigraDocCore.DocumentObjectModel.Tables.Table

            ' Set table Format
            tbl.Borders.Width = TABLE_BORDER_WIDTH
            Dim column As Column
            ' Column widths total 16 cm. The description column is left aligned and the value
            ' columns are centered.
            column = tbl.AddColumn(Unit.FromCentimeter(8)) : column.Format.Alignment = ParagraphAlignment.Left
            column = tbl.AddColumn(Unit.FromCentimeter(2)) : column.Format.Alignment = ParagraphAlignment.Center
            column = tbl.AddColumn(Unit.FromCentimeter(3)) : column.Format.Alignment = ParagraphAlignment.Center
            column = tbl.AddColumn(Unit.FromCentimeter(3)) : column.Format.Alignment = ParagraphAlignment.Center

            ' Add header Row
            Dim row As Row
            Dim cell As Cell
            Dim p As Paragraph
            ' The header's first cell gets an empty paragraph, leaving the description column
            ' untitled.
            row = tbl.AddRow
            row.Shading.Color = TABLE_HEADER_BACK_COLOR
            cell = row.Cells(0) : cell.AddParagraph("")
            cell = row.Cells(1) : cell.AddParagraph(ResourcesUtil.GetString(STR_UNIT))
            cell = row.Cells(2) : cell.AddParagraph(ResourcesUtil.GetString(STR_BASE_CASE))
            cell = row.Cells(3) : cell.AddParagraph(ResourcesUtil.GetString(STR_PROPOSED_CASE))

            ' Add content
            For Each input As InputLine In Inputs
                row = tbl.AddRow
                cell = row.Cells(0)
                cell.AddParagraph(input.Description)
                cell = row.Cells(1)
                p = cell.AddParagraph(input.Unit)
                ' The unit paragraph uses the named style "ResultsUnit", so its look comes from
                ' the styles defined on the Document.
                p.Style = "ResultsUnit"
                cell = row.Cells(2)
                cell.AddParagraph(input.BaseCase)
                cell = row.Cells(3)
                cell.AddParagraph(input.ProposedCase)
            Next

            ' Add border on whole table at once
            tbl.SetEdge(0, 0, 4, Inputs.Count + 1, Edge.Box, BorderStyle.Single, 1.50, Colors.Black)

            ' Add table to document
            Document.LastSection.Add(tbl)
            Return Document
        End Function

        ''' <summary>
        ''' Same layout as BuildTable_Input but without the unit column, giving three columns of 10,
        ''' 3 and 3 cm. The box spans three columns and Inputs.Count + 1 rows.
        ''' </summary>
        Public Function BuildTable_BoilerConnection(ByRef Document As Document, Inputs As List(Of InputLine)) As Document
            If Inputs Is Nothing Then Return Document

            Dim tbl As New MigraDocCore.DocumentObjectModel.Tables.Table

            ' Set table Format
            tbl.Borders.Width = TABLE_BORDER_WIDTH
            Dim column As Column
            column = tbl.AddColumn(Unit.FromCentimeter(10)) : column.Format.Alignment = ParagraphAlignment.Left
            column = tbl.AddColumn(Unit.FromCentimeter(3)) : column.Format.Alignment = ParagraphAlignment.Center
            column = tbl.AddColumn(Unit.FromCentimeter(3)) : column.Format.Alignment = ParagraphAlignment.Center

            ' Add header Row
            Dim row As Row
            Dim cell As Cell
            row = tbl.AddRow
            row.Shading.Color = TABLE_HEADER_BACK_COLOR
            cell = row.Cells(0) : cell.AddParagraph("")
            cell = row.Cells(1) : cell.AddParagraph(ResourcesUtil.GetString(STR_BASE_CASE))
            cell = row.Cells(2) : cell.AddParagraph(ResourcesUtil.GetString(STR_PROPOSED_CASE))

            ' Add content
            For Each input As InputLine In Inputs
                row = tbl.AddRow
                cell = row.Cells(0)
                cell.AddParagraph(input.Description)
                cell = row.Cells(1)
                cell.AddParagraph(input.BaseCase)
                cell = row.Cells(2)
                cell.AddParagraph(input.ProposedCase)
            Next

            ' Add border on whole table at once
            tbl.SetEdge(0, 0, 3, Inputs.Count + 1, Edge.Box, BorderStyle.Single, 1.50, Colors.Black)

            ' Add table to document
            Document.LastSection.Add(tbl)
            Return Document
        End Function

        ''' <summary>
        ''' Builds a five-column table of topic, unit, base, proposed and difference from a tree of
        ''' result nodes. The tree is flattened into display order first, and each node's nesting
        ''' depth becomes its indentation. The box height uses the flattened count plus one header
        ''' row.
        ''' </summary>
        Public Function BuildTable_Results(ByRef Document As Document, Results As List(Of AbstractLineNode)) As Document
            If Results Is Nothing Then Return Document

            Dim tbl As New MigraDocCore.DocumentObjectModel.Tables.Table

            ' Set table Format
            tbl.Borders.Width = TABLE_BORDER_WIDTH
            Dim column As Column
            column = tbl.AddColumn(Unit.FromCentimeter(8)) : column.Format.Alignment = ParagraphAlignment.Left
            column = tbl.AddColumn(Unit.FromCentimeter(2)) : column.Format.Alignment = ParagraphAlignment.Center
            column = tbl.AddColumn(Unit.FromCentimeter(2)) : column.Format.Alignment = ParagraphAlignment.Center
            column = tbl.AddColumn(Unit.FromCentimeter(2)) : column.Format.Alignment = ParagraphAlignment.Center
            column = tbl.AddColumn(Unit.FromCentimeter(2)) : column.Format.Alignment = ParagraphAlignment.Center

            ' Add header Row
            Dim row As Row
            Dim cell As Cell
            row = tbl.AddRow
            row.Shading.Color = TABLE_HEADER_BACK_COLOR
            cell = row.Cells(0) : cell.AddParagraph("")
            cell = row.Cells(1) : cell.AddParagraph(ResourcesUtil.GetString(STR_UNIT))
            cell = row.Cells(2) : cell.AddParagraph(ResourcesUtil.GetString(STR_BASE))
            cell = row.Cells(3) : cell.AddParagraph(ResourcesUtil.GetString(STR_PROPOSED))
            cell = row.Cells(4) : cell.AddParagraph(ResourcesUtil.GetString(STR_DIFFERENCE))

            'unroll results line node to get all lines and identation
            Results = UnrollCollection(Results, 0)

            ' Only MeasureLineNode and StringLineNode items produce a row. Measure rows format
            ' numeric values, while string rows copy text as given.
            For Each item As AbstractLineNode In Results
                If TypeOf item Is MeasureLineNode Then
                    'add numeric values
                    tbl = BuildMeasureResultsRow(tbl, CType(item, MeasureLineNode))
                ElseIf TypeOf item Is StringLineNode Then
                    'add string values
                    tbl = BuildStringResultsRow(tbl, CType(item, StringLineNode))
                End If
            Next

            ' Add border
            tbl.SetEdge(0, 0, 5, Results.Count + 1, Edge.Box, BorderStyle.Single, 1.50, Colors.Black)

            ' Add table to document
            Document.LastSection.Add(tbl)
            Return Document
        End Function

        'Build Measure Line => put all the values
        Private Function BuildMeasureResultsRow(ByRef Table As Table, LineNode As MeasureLineNode, Optional HideDifference As Boolean = False) As Table
            ' Appends one row for a numeric result node to Table and returns the same Table, so
            ' callers can reassign it. With HideDifference True the fifth cell is never touched,
            ' which lets four-column tables use this builder. A Nothing node adds no row.
            If LineNode Is Nothing Then Return Table

            'Add topic
            Dim s As String = ""
            ' The loop runs from 0 to ItemIndentation inclusive, giving ItemIndentation + 1
            ' leading spaces. Indentation 5 yields 6 spaces before the topic.
            For i = 0 To LineNode.ItemIndentation
                s &= " "
            Next
            Dim row As Row = Table.AddRow
            Dim cell As Cell = row.Cells(0)
            ' The topic is also indented by ItemIndentation points through the cell format. The
            ' number is turned into a string such as "5pt", which MigraDoc converts to a Unit, so
            ' nested rows are shifted by both the spaces and the indent.
            cell.Format.LeftIndent = LineNode.ItemIndentation & "pt"
            cell.AddParagraph(s & LineNode.Topic)

            'Add Unit
            cell = row.Cells(1)
            ' The unit cell stays empty when the unit is hidden or the node has no Unit. Its
            ' symbol uses the "ResultsUnit" style.
            If LineNode.UnitVisible Then
                If LineNode.Unit IsNot Nothing Then
                    cell.AddParagraph(LineNode.Unit.Symbol).Style = "ResultsUnit"
                End If
            End If

            'Add Base
            cell = row.Cells(2)
            If LineNode.BaseVisible And LineNode.Base IsNot Nothing Then
                ' The value is read in the node's Unit before formatting. The casts determine
                ' which Value member is called for gas and liquid volume flows. Any other measure
                ' uses its own Value(Unit). DecimalPrecision is passed on as the precision for
                ' formatting.
                If TypeOf (LineNode.Base) Is VolumeFlowGas Then
                    cell.AddParagraph(FormatNumber(CType(LineNode.Base, VolumeFlowGas).Value(CType(LineNode.Unit, AMeasure.Unit)), LineNode.DecimalPrecision))
                ElseIf TypeOf (LineNode.Base) Is VolumeFlowLiquid Then
                    cell.AddParagraph(FormatNumber(CType(CType(LineNode.Base, VolumeFlowLiquid), AbstractVolumeFlow).Value(LineNode.Unit), LineNode.DecimalPrecision))
                Else
                    cell.AddParagraph(FormatNumber(LineNode.Base.Value(LineNode.Unit), LineNode.DecimalPrecision))
                End If
            End If

            'Add Proposed
            cell = row.Cells(3)
            If LineNode.ProposedVisible And LineNode.Proposed IsNot Nothing Then
                If TypeOf (LineNode.Proposed) Is VolumeFlowGas Then
                    cell.AddParagraph(FormatNumber(CType(LineNode.Proposed, VolumeFlowGas).Value(CType(LineNode.Unit, AMeasure.Unit)), LineNode.DecimalPrecision))
                ElseIf TypeOf (LineNode.Proposed) Is VolumeFlowLiquid Then
                    cell.AddParagraph(FormatNumber(CType(CType(LineNode.Proposed, VolumeFlowLiquid), AbstractVolumeFlow).Value(LineNode.Unit), LineNode.DecimalPrecision))
                Else
                    cell.AddParagraph(FormatNumber(LineNode.Proposed.Value(LineNode.Unit), LineNode.DecimalPrecision))
                End If
            End If

            'Add Difference only if not specifically hidden
            If Not HideDifference Then
                ' The difference is already a number on the node, so it is formatted directly with
                ' the same precision and not converted by unit.
                cell = row.Cells(4)
                If LineNode.DifferenceVisible Then
                    cell.AddParagraph(FormatNumber(LineNode.Difference, LineNode.DecimalPrecision))
                End If
            End If
            Return Table
        End Function

        'Build String Line => put all the string
        Private Function BuildStringResultsRow(ByRef Table As Table, LineNode As StringLineNode, Optional HideDifference As Boolean = False) As Table
            ' Appends one row for a text result node and returns the same Table. It mirrors the
            ' measure builder, but its unit, base, proposed and difference are strings copied as
            ' they are. The topic is indented only by the cell's LeftIndent in points, with no
            ' leading spaces. HideDifference skips the fifth cell in the same way.
            If LineNode Is Nothing Then Return Table

            'Add topic
            Dim row As Row = Table.AddRow
            Dim cell As Cell = row.Cells(0)
            cell.Format.LeftIndent = LineNode.ItemIndentation & "pt"
            cell.AddParagraph(LineNode.Topic)

            'Add Unit
            cell = row.Cells(1)
            If LineNode.UnitVisible Then
                ' The unit is text here, so no Nothing check on a Unit object is made before it is
                ' written.
                cell.AddParagraph(LineNode.Unit).Style = "ResultsUnit"
            End If

            'Add Base
            cell = row.Cells(2)
            If LineNode.BaseVisible Then
                cell.AddParagraph(LineNode.Base)
            End If

            'Add Proposed
            cell = row.Cells(3)
            If LineNode.ProposedVisible Then
                cell.AddParagraph(LineNode.Proposed)
            End If

            'Add Difference only if not specifically hidden
            If Not HideDifference Then
                cell = row.Cells(4)
                If LineNode.DifferenceVisible Then
                    cell.AddParagraph(LineNode.Difference)
                End If
            End If

            Return Table
        End Function

        ''' <summary>
        ''' Lays out base and proposed inputs side by side in seven columns. Columns 0–2 hold the
        ''' description, unit and base value, column 3 is a narrow spacer, and columns 4–6 hold the
        ''' description, unit and proposed value. Two separate SetEdge boxes, each three columns
        ''' wide and Inputs.Count + 1 rows tall, frame the two halves and leave the spacer unboxed.
        ''' </summary>
        Public Function BuildTable_HeatRecoveryInput(ByRef Document As Document, Inputs As List(Of InputLine)) As Document
            If Inputs Is Nothing Then Return Document

            Dim tbl As New MigraDocCore.DocumentObjectModel.Tables.Table

            ' Set table Format
            tbl.Borders.Width = TABLE_BORDER_WIDTH
            Dim column As Column
            column = tbl.AddColumn(Unit.FromCentimeter(4)) : column.Format.Alignment = ParagraphAlignment.Left
            column = tbl.AddColumn(Unit.FromCentimeter(1.5)) : column.Format.Alignment = ParagraphAlignment.Center
            column = tbl.AddColumn(Unit.FromCentimeter(2.25)) : column.Format.Alignment = ParagraphAlignment.Center
            column = tbl.AddColumn(Unit.FromCentimeter(0.5)) : column.Format.Alignment = ParagraphAlignment.Left
            column = tbl.AddColumn(Unit.FromCentimeter(4)) : column.Format.Alignment = ParagraphAlignment.Left
            column = tbl.AddColumn(Unit.FromCentimeter(1.5)) : column.Format.Alignment = ParagraphAlignment.Center
            column = tbl.AddColumn(Unit.FromCentimeter(2.25)) : column.Format.Alignment = ParagraphAlignment.Center

            ' Add header Row
            Dim row As Row
            Dim cell As Cell

            ' Header cells 0 and 4 stay empty. Only the unit and case captions are filled.
            row = tbl.AddRow
            row.Shading.Color = TABLE_HEADER_BACK_COLOR
            cell = row.Cells(1) : cell.AddParagraph(ResourcesUtil.GetString(STR_UNIT))
            cell = row.Cells(2) : cell.AddParagraph(ResourcesUtil.GetString(STR_BASE_CASE))
            ' The spacer cell merges down across all Inputs.Count input rows and is shaded white,
            ' overriding the row's header color. This turns column 3 into a blank gap the full
            ' height of the table.
            cell = row.Cells(3)
            cell.MergeDown = Inputs.Count
            cell.Shading.Color = Colors.White
            cell = row.Cells(5) : cell.AddParagraph(ResourcesUtil.GetString(STR_UNIT))
            cell = row.Cells(6) : cell.AddParagraph(ResourcesUtil.GetString(STR_PROPOSED_CASE))

            ' Add content
            For Each input As InputLine In Inputs
                ' Each InputLine fills both halves. The description and unit are repeated on each
                ' side, with BaseCase on the left and ProposedCase on the right. Only the left
                ' unit gets the "ResultsUnit" style.
                row = tbl.AddRow
                cell = row.Cells(0)
                cell.AddParagraph(input.Description)
                cell = row.Cells(1)
                cell.AddParagraph(input.Unit).Style = "ResultsUnit"
                cell = row.Cells(2)
                cell.AddParagraph(input.BaseCase)
                cell = row.Cells(4)
                cell.AddParagraph(input.Description)
                cell = row.Cells(5)
                cell.AddParagraph(input.Unit)
                cell = row.Cells(6)
                cell.AddParagraph(input.ProposedCase)
            Next

            ' Add border on whole table at once
            tbl.SetEdge(0, 0, 3, Inputs.Count + 1, Edge.Box, BorderStyle.Single, 1.50, Colors.Black)
            tbl.SetEdge(4, 0, 3, Inputs.Count + 1, Edge.Box, BorderStyle.Single, 1.50, Colors.Black)

            ' Add table to document
            Document.LastSection.Add(tbl)
            Return Document
        End Function

        ''' <summary>
        ''' Builds a five-column table with base heating sequence lines on the left, proposed lines
        ''' on the right, and a spacer column 2 between them. There are two header rows: the case
        ''' captions, then a row showing BaseTin and ProposedTin next to a label. Then comes one row
        ''' per HeatingSequenceLine, so the table has Inputs.Count + 2 rows, and each side is boxed
        ''' with that height.
        ''' </summary>
        Public Function BuildTable_HeatingSequenceInput(ByRef Document As Document, Inputs As List(Of HeatingSequenceLine), BaseTin As String, ProposedTin As String) As Document
            If Inputs Is Nothing Then Return Document

            Dim tbl As New MigraDocCore.DocumentObjectModel.Tables.Table

            ' Set table Format
            tbl.Borders.Width = TABLE_BORDER_WIDTH
            Dim column As Column
            column = tbl.AddColumn(Unit.FromCentimeter(4.25)) : column.Format.Alignment = ParagraphAlignment.Left
            column = tbl.AddColumn(Unit.FromCentimeter(3.5)) : column.Format.Alignment = ParagraphAlignment.Left
            column = tbl.AddColumn(Unit.FromCentimeter(0.5)) : column.Format.Alignment = ParagraphAlignment.Left
            column = tbl.AddColumn(Unit.FromCentimeter(4.25)) : column.Format.Alignment = ParagraphAlignment.Left
            column = tbl.AddColumn(Unit.FromCentimeter(3.5)) : column.Format.Alignment = ParagraphAlignment.Left

            ' Add header Row
            Dim row As Row
            Dim cell As Cell
            Dim p As Paragraph

            row = tbl.AddRow
            row.Shading.Color = TABLE_HEADER_BACK_COLOR
            cell = row.Cells(0) : cell.AddParagraph(ResourcesUtil.GetString(STR_BASE_CASE))
            ' MergeRight = 1 joins cells 0 and 1, so the case caption spans both base columns.
            ' Cells 3 and 4 are joined the same way below.
            cell.MergeRight = 1
            cell = row.Cells(2)
            ' The spacer merges down Inputs.Count + 1 rows. Together with its own row it covers
            ' all Inputs.Count + 2 rows. Two inputs give a four-row white gap.
            cell.MergeDown = Inputs.Count + 1
            cell.Shading.Color = Colors.White
            cell = row.Cells(3) : cell.AddParagraph(ResourcesUtil.GetString(STR_PROPOSED_CASE))
            cell.MergeRight = 1

            ' The second header row is not given the header shading. It labels each side's inlet
            ' value with resource text 1304.
            row = tbl.AddRow
            cell = row.Cells(0) : cell.AddParagraph(ResourcesUtil.GetString(1304))
            cell = row.Cells(1) : cell.AddParagraph(BaseTin)
            cell = row.Cells(3) : cell.AddParagraph(ResourcesUtil.GetString(1304))
            cell = row.Cells(4) : cell.AddParagraph(ProposedTin)

            ' Add content
            For Each input As HeatingSequenceLine In Inputs
                ' A row is added for every line, even when both sides are empty, so the row count
                ' always matches the box height. An empty side simply leaves its cells blank.
                row = tbl.AddRow
                If Not input.IsBaseEmpty Then
                    cell = row.Cells(0)
                    cell.AddParagraph(input.BaseSource)
                    cell = row.Cells(1)
                    ' Tout, Tmax and Duty are stacked inside a single paragraph with line breaks,
                    ' so one table row shows three values on separate lines.
                    p = cell.AddParagraph
                    p.AddText(input.BaseTout)
                    p.AddLineBreak()
                    p.AddText(input.BaseTmax)
                    p.AddLineBreak()
                    p.AddText(input.BaseDuty)
                End If
                If Not input.IsProposedEmpty Then
                    cell = row.Cells(3)
                    cell.AddParagraph(input.ProposedSource)
                    cell = row.Cells(4)
                    p = cell.AddParagraph
                    p.AddText(input.ProposedTout)
                    p.AddLineBreak()
                    p.AddText(input.ProposedTmax)
                    p.AddLineBreak()
                    p.AddText(input.ProposedDuty)
                End If
            Next

            ' Add border on whole table at once
            tbl.SetEdge(0, 0, 2, Inputs.Count + 2, Edge.Box, BorderStyle.Single, 1.50, Colors.Black)
            tbl.SetEdge(3, 0, 2, Inputs.Count + 2, Edge.Box, BorderStyle.Single, 1.50, Colors.Black)

            ' Add table to document
            Document.LastSection.Add(tbl)
            Return Document
        End Function

        ''' <summary>
        ''' Builds a six-column table from a dictionary that maps a group name to its connection
        ''' lines. The group name and unit appear once and merge down across that group's rows. Base
        ''' and proposed cases each have two columns, the compressor and Tout. Because groups
        ''' contribute different numbers of rows, the box height is taken from tbl.Rows.Count after
        ''' all rows are added, not from Inputs.Count.
        ''' </summary>
        Public Function BuildTable_CoolingSystemConnection(ByRef Document As Document, Inputs As Dictionary(Of String, List(Of InputConnectionLine))) As Document
            If Inputs Is Nothing Then Return Document

            Dim tbl As New MigraDocCore.DocumentObjectModel.Tables.Table

            ' Set table Format
            tbl.Borders.Width = TABLE_BORDER_WIDTH
            Dim column As Column
            column = tbl.AddColumn(Unit.FromCentimeter(8)) : column.Format.Alignment = ParagraphAlignment.Left
            column = tbl.AddColumn(Unit.FromCentimeter(2)) : column.Format.Alignment = ParagraphAlignment.Center
            column = tbl.AddColumn(Unit.FromCentimeter(2.2)) : column.Format.Alignment = ParagraphAlignment.Center
            column = tbl.AddColumn(Unit.FromCentimeter(0.8)) : column.Format.Alignment = ParagraphAlignment.Center
            column = tbl.AddColumn(Unit.FromCentimeter(2.2)) : column.Format.Alignment = ParagraphAlignment.Center
            column = tbl.AddColumn(Unit.FromCentimeter(0.8)) : column.Format.Alignment = ParagraphAlignment.Center

            ' Add header Row
            Dim row As Row
            Dim cell As Cell

            row = tbl.AddRow
            row.Shading.Color = TABLE_HEADER_BACK_COLOR
            cell = row.Cells(0) : cell.AddParagraph("")
            cell = row.Cells(1) : cell.AddParagraph(ResourcesUtil.GetString(STR_UNIT))
            cell = row.Cells(2) : cell.AddParagraph(ResourcesUtil.GetString(STR_BASE_CASE))
            cell.MergeRight = 1
            cell = row.Cells(4) : cell.AddParagraph(ResourcesUtil.GetString(STR_PROPOSED_CASE))
            cell.MergeRight = 1
            ' The second header row puts sub-captions under each case. The columns are ordered
            ' compressor then Tout, for base in cells 2–3 and for proposed in cells 4–5.
            row = tbl.AddRow
            row.Shading.Color = TABLE_HEADER_BACK_COLOR
            cell = row.Cells(2) : cell.AddParagraph(ResourcesUtil.GetString(2200))
            cell = row.Cells(3) : cell.AddParagraph(ResourcesUtil.GetString(4100))
            cell = row.Cells(4) : cell.AddParagraph(ResourcesUtil.GetString(2200))
            cell = row.Cells(5) : cell.AddParagraph(ResourcesUtil.GetString(4100))

            ' Add content
            For Each key As String In Inputs.Keys
                row = tbl.AddRow

                cell = row.Cells(0)
                cell.AddParagraph(key)
                ' A group with an empty list still gets one row showing only its name. Otherwise
                ' the name and unit cells merge down Count − 1 extra rows; a group of 3 lines
                ' gives MergeDown = 2, spanning its first row and two continuation rows.
                If Not (Inputs(key).Count().Equals(0)) Then
                    cell.MergeDown = Inputs(key).Count() - 1

                    cell = row.Cells(1)
                    cell.MergeDown = Inputs(key).Count() - 1
                    ' The unit symbol is taken from the group's first line only, because the
                    ' merged cell shows a single value for the whole group.
                    cell.AddParagraph(Inputs(key)(0).UnitSymbol)
                    cell = row.Cells(2) : cell.AddParagraph(Inputs(key)(0).BaseCompressor)
                    cell = row.Cells(3) : cell.AddParagraph(Inputs(key)(0).BaseTout)
                    cell = row.Cells(4) : cell.AddParagraph(Inputs(key)(0).ProposedCompressor)
                    cell = row.Cells(5) : cell.AddParagraph(Inputs(key)(0).ProposedTout)

                    ' Continuation rows fill only columns 2–5. Columns 0 and 1 are covered by the
                    ' merged cells above, so writing there would add hidden content.
                    For i As Integer = 1 To Inputs(key).Count() - 1 Step 1
                        row = tbl.AddRow

                        cell = row.Cells(2) : cell.AddParagraph(Inputs(key)(i).BaseCompressor)
                        cell = row.Cells(3) : cell.AddParagraph(Inputs(key)(i).BaseTout)
                        cell = row.Cells(4) : cell.AddParagraph(Inputs(key)(i).ProposedCompressor)
                        cell = row.Cells(5) : cell.AddParagraph(Inputs(key)(i).ProposedTout)
                    Next
                End If

            Next

            ' Add border on whole table at once
            tbl.SetEdge(0, 0, 6, tbl.Rows.Count, Edge.Box, BorderStyle.Single, 1.50, Colors.Black)

            ' Add table to document
            Document.LastSection.Add(tbl)
            Return Document
        End Function

        ''' <summary>
        ''' Builds an eight-column exchanger table: name, duty, then a hot-stream group (stream,
        ''' Tin, Tout) and a cold-stream group (stream, Tin, Tout). Two header rows produce a box of
        ''' Inputs.Count + 2 rows. The heading unit symbols come from DefaultUnits, which must hold
        ''' HeatLoad and TEMPERATURE entries. A process-data legend table is added after the
        ''' exchanger table.
        ''' </summary>
        Public Function BuildTable_HeatExchangers(ByRef Document As Document, Inputs As List(Of HeatExchangerLine), DefaultUnits As SerializableSortedList(Of GalviNor.Units.enumUnitType, AUnit)) As Document
            If Inputs Is Nothing Then Return Document

            Dim tbl As New MigraDocCore.DocumentObjectModel.Tables.Table

            ' Set table Format
            tbl.Borders.Width = TABLE_BORDER_WIDTH
            Dim column As Column
            column = tbl.AddColumn(Unit.FromCentimeter(3)) : column.Format.Alignment = ParagraphAlignment.Left
            column = tbl.AddColumn(Unit.FromCentimeter(2)) : column.Format.Alignment = ParagraphAlignment.Center
            column = tbl.AddColumn(Unit.FromCentimeter(3)) : column.Format.Alignment = ParagraphAlignment.Left
            ' The temperature columns are TABLE_BORDER_WIDTH + 0.5 = 1.25 cm wide, so they depend
            ' on that constant.
            column = tbl.AddColumn(Unit.FromCentimeter(TABLE_BORDER_WIDTH + 0.5)) : column.Format.Alignment = ParagraphAlignment.Center
            column = tbl.AddColumn(Unit.FromCentimeter(TABLE_BORDER_WIDTH + 0.5)) : column.Format.Alignment = ParagraphAlignment.Center
            column = tbl.AddColumn(Unit.FromCentimeter(3)) : column.Format.Alignment = ParagraphAlignment.Left
            column = tbl.AddColumn(Unit.FromCentimeter(TABLE_BORDER_WIDTH + 0.5)) : column.Format.Alignment = ParagraphAlignment.Center
            column = tbl.AddColumn(Unit.FromCentimeter(TABLE_BORDER_WIDTH + 0.5)) : column.Format.Alignment = ParagraphAlignment.Center

            ' Add header Row
            Dim row As Row
            Dim cell As Cell

            row = tbl.AddRow
            row.VerticalAlignment = VerticalAlignment.Center
            row.Shading.Color = TABLE_HEADER_BACK_COLOR
            ' The name and duty headings merge down one row so they span both header rows. The
            ' duty heading shows its unit in parentheses as a second paragraph.
            cell = row.Cells(0) : cell.AddParagraph(ResourcesUtil.GetString(7217))
            cell.MergeDown = 1
            cell = row.Cells(1)
            cell.AddParagraph(ResourcesUtil.GetString(956))
            cell.AddParagraph("(" & DefaultUnits(GalviNor.Units.enumUnitType.HeatLoad).Symbol & ")")
            cell.MergeDown = 1
            cell = row.Cells(2)
            cell.AddParagraph(ResourcesUtil.GetString(7180))
            ' MergeRight = 2 makes the hot group caption span columns 2–4. The extra spacing above
            ' and below gives the group caption more height than the sub-captions beneath it.
            cell.MergeRight = 2
            cell.Format.SpaceAfter = "0.25cm"
            cell.Format.SpaceBefore = "0.25cm"
            cell.Format.Alignment = ParagraphAlignment.Center
            cell = row.Cells(5)
            cell.AddParagraph(ResourcesUtil.GetString(7181))
            cell.MergeRight = 2
            cell.Format.SpaceAfter = "0.25cm"
            cell.Format.SpaceBefore = "0.25cm"
            cell.Format.Alignment = ParagraphAlignment.Center

            ' Add 2nd header Row
            row = tbl.AddRow
            ' The second header row holds the per-column sub-captions. Its Tin and Tout captions
            ' each add the temperature unit symbol in parentheses.
            row.VerticalAlignment = VerticalAlignment.Center
            row.Shading.Color = TABLE_HEADER_BACK_COLOR
            cell = row.Cells(2) : cell.AddParagraph(ResourcesUtil.GetString(8107))
            cell = row.Cells(3) : cell.AddParagraph(ResourcesUtil.GetString(7218) & " (" & DefaultUnits(GalviNor.Units.enumUnitType.TEMPERATURE).Symbol & ")")
            cell = row.Cells(4) : cell.AddParagraph(ResourcesUtil.GetString(4100) & " (" & DefaultUnits(GalviNor.Units.enumUnitType.TEMPERATURE).Symbol & ")")
            cell = row.Cells(5) : cell.AddParagraph(ResourcesUtil.GetString(8107))
            cell = row.Cells(6) : cell.AddParagraph(ResourcesUtil.GetString(7218) & " (" & DefaultUnits(GalviNor.Units.enumUnitType.TEMPERATURE).Symbol & ")")
            cell = row.Cells(7) : cell.AddParagraph(ResourcesUtil.GetString(4100) & " (" & DefaultUnits(GalviNor.Units.enumUnitType.TEMPERATURE).Symbol & ")")

            ' Add content
            Dim hotColor As Color
            Dim coldColor As Color
            For Each row_line As HeatExchangerLine In Inputs
                ' The hot and cold sides are shaded independently, so one row can mix process-data
                ' and non-process-data colors across its two groups.
                If row_line.IsHotProcessData Then
                    hotColor = PROCESS_DATA_COLOR
                Else
                    hotColor = NON_PROCESS_DATA_COLOR
                End If

                If row_line.IsColdProcessData Then
                    coldColor = PROCESS_DATA_COLOR
                Else
                    coldColor = NON_PROCESS_DATA_COLOR
                End If

                row = tbl.AddRow
                row.VerticalAlignment = VerticalAlignment.Center
                cell = row.Cells(0) : cell.AddParagraph(row_line.ExchangerName)
                cell = row.Cells(1) : cell.AddParagraph(row_line.Duty)
                ' Only the stream and temperature cells get the side color. The name and duty
                ' cells keep the default background.
                cell = row.Cells(2) : cell.Shading.Color = hotColor : cell.AddParagraph(row_line.HotStream)
                cell = row.Cells(3) : cell.Shading.Color = hotColor : cell.AddParagraph(row_line.HotTin)
                cell = row.Cells(4) : cell.Shading.Color = hotColor : cell.AddParagraph(row_line.HotTout)
                cell = row.Cells(5) : cell.Shading.Color = coldColor : cell.AddParagraph(row_line.ColdStream)
                cell = row.Cells(6) : cell.Shading.Color = coldColor : cell.AddParagraph(row_line.ColdTin)
                cell = row.Cells(7) : cell.Shading.Color = coldColor : cell.AddParagraph(row_line.ColdTout)
            Next

            ' Add border on whole table at once
            tbl.SetEdge(0, 0, 8, Inputs.Count + 2, Edge.Box, BorderStyle.Single, 1.50, Colors.Black)

            ' Add table to document
            Document.LastSection.Add(tbl)

            'Add Legend
            BuildLegend_ProcessData(Document)
            Return Document
        End Function

        ''' <summary>
        ''' Builds a four-column table of unmatched streams, either hot or cold, as chosen by
        ''' AreHotStreams. That flag picks both the title resource and the header color. Each row is
        ''' shaded by whether the stream is process data, and a process-data legend is added after
        ''' the table.
        ''' </summary>
        Public Function BuildTable_UnmatchedStreams(ByRef Document As Document, Inputs As List(Of UnmatchedStreamLine), DefaultUnits As SerializableSortedList(Of GalviNor.Units.enumUnitType, AUnit), AreHotStreams As Boolean) As Document
            If Inputs Is Nothing Then Return Document

            Dim tbl As New MigraDocCore.DocumentObjectModel.Tables.Table

            'Add title
            Dim title As String
            ' The title is the hot or cold caption joined with the stream caption by a space, then
            ' passed through CapitalizedWords, and placed in the first header cell.
            If AreHotStreams Then
                title = ResourcesUtil.GetString(7205) & " " & ResourcesUtil.GetString(8107)
            Else
                title = ResourcesUtil.GetString(7206) & " " & ResourcesUtil.GetString(8107)
            End If
            title = CapitalizedWords(title)

            ' Set table Format
            tbl.Borders.Width = TABLE_BORDER_WIDTH
            Dim column As Column
            column = tbl.AddColumn(Unit.FromCentimeter(7)) : column.Format.Alignment = ParagraphAlignment.Left
            column = tbl.AddColumn(Unit.FromCentimeter(3)) : column.Format.Alignment = ParagraphAlignment.Center
            column = tbl.AddColumn(Unit.FromCentimeter(3)) : column.Format.Alignment = ParagraphAlignment.Center
            column = tbl.AddColumn(Unit.FromCentimeter(3)) : column.Format.Alignment = ParagraphAlignment.Center

            ' Add header Row
            Dim row As Row
            Dim cell As Cell
            row = tbl.AddRow
            row.VerticalAlignment = VerticalAlignment.Center
            ' The header row gets a fixed RGB color that differs between hot and cold tables,
            ' instead of TABLE_HEADER_BACK_COLOR.
            If AreHotStreams Then
                row.Shading.Color = New Color(228, 177, 177)
            Else
                row.Shading.Color = New Color(200, 218, 249)
            End If
            cell = row.Cells(0) : cell.AddParagraph(title)
            cell = row.Cells(1) : cell.AddParagraph(ResourcesUtil.GetString(956) & " (" & DefaultUnits(GalviNor.Units.enumUnitType.HeatLoad).Symbol & ")")
            cell = row.Cells(2) : cell.AddParagraph(ResourcesUtil.GetString(7218) & " (" & DefaultUnits(GalviNor.Units.enumUnitType.TEMPERATURE).Symbol & ")") : cell.Format.Alignment = ParagraphAlignment.Center
            cell = row.Cells(3) : cell.AddParagraph(ResourcesUtil.GetString(4100) & " (" & DefaultUnits(GalviNor.Units.enumUnitType.TEMPERATURE).Symbol & ")") : cell.Format.Alignment = ParagraphAlignment.Center

            ' Add content
            For Each input As UnmatchedStreamLine In Inputs
                row = tbl.AddRow
                ' Row shading uses the same process and non-process colors as the legend that
                ' follows.
                If input.IsProcessData Then
                    row.Shading.Color = PROCESS_DATA_COLOR
                Else
                    row.Shading.Color = NON_PROCESS_DATA_COLOR
                End If
                row.VerticalAlignment = VerticalAlignment.Center
                cell = row.Cells(0) : cell.AddParagraph(input.StreamName)
                cell = row.Cells(1) : cell.AddParagraph(input.Duty)
                cell = row.Cells(2) : cell.AddParagraph(input.Tin)
                cell = row.Cells(3) : cell.AddParagraph(input.Tout)
            Next

            ' Add border on whole table at once
            tbl.SetEdge(0, 0, 4, Inputs.Count + 1, Edge.Box, BorderStyle.Single, 1.50, Colors.Black)

            ' Add table to document
            Document.LastSection.Add(tbl)

            'Add legend
            BuildLegend_ProcessData(Document)
            Return Document
        End Function

        ''' <summary>
        ''' Builds a seven-column list of streams with their temperatures, duty, heat rate, fluid
        ''' type and exchanger, one row per ListOfStreamLine. The box spans Inputs.Count + 1 rows.
        ''' </summary>
        Public Function BuildTable_ListOfStreams(ByRef Document As Document, Inputs As List(Of ListOfStreamLine), DefaultUnits As SerializableSortedList(Of GalviNor.Units.enumUnitType, AUnit)) As Document
            If Inputs Is Nothing Then Return Document

            Dim tbl As New MigraDocCore.DocumentObjectModel.Tables.Table

            ' Set table Format
            tbl.Borders.Width = TABLE_BORDER_WIDTH
            Dim column As Column
            column = tbl.AddColumn(Unit.FromCentimeter(3)) : column.Format.Alignment = ParagraphAlignment.Left
            column = tbl.AddColumn(Unit.FromCentimeter(1.5)) : column.Format.Alignment = ParagraphAlignment.Center
            column = tbl.AddColumn(Unit.FromCentimeter(1.5)) : column.Format.Alignment = ParagraphAlignment.Center
            column = tbl.AddColumn(Unit.FromCentimeter(2)) : column.Format.Alignment = ParagraphAlignment.Center
            column = tbl.AddColumn(Unit.FromCentimeter(2)) : column.Format.Alignment = ParagraphAlignment.Center
            column = tbl.AddColumn(Unit.FromCentimeter(3)) : column.Format.Alignment = ParagraphAlignment.Center
            column = tbl.AddColumn(Unit.FromCentimeter(3)) : column.Format.Alignment = ParagraphAlignment.Left

            ' Add header Row
            Dim row As Row
            Dim cell As Cell
            row = tbl.AddRow
            row.VerticalAlignment = VerticalAlignment.Center
            row.Shading.Color = TABLE_HEADER_BACK_COLOR
            cell = row.Cells(0) : cell.AddParagraph(ResourcesUtil.GetString(8107))
            ' Headings with a unit use two paragraphs, a label and then the unit symbol in
            ' parentheses, so the unit sits on its own line.
            cell = row.Cells(1) : cell.AddParagraph(ResourcesUtil.GetString(7218)) : cell.AddParagraph("(" & DefaultUnits(GalviNor.Units.enumUnitType.TEMPERATURE).Symbol & ")") : cell.Format.Alignment = ParagraphAlignment.Center
            cell = row.Cells(2) : cell.AddParagraph(ResourcesUtil.GetString(4100)) : cell.AddParagraph("(" & DefaultUnits(GalviNor.Units.enumUnitType.TEMPERATURE).Symbol & ")") : cell.Format.Alignment = ParagraphAlignment.Center
            cell = row.Cells(3) : cell.AddParagraph(ResourcesUtil.GetString(956)) : cell.AddParagraph("(" & DefaultUnits(GalviNor.Units.enumUnitType.HeatLoad).Symbol & ")") : cell.Format.Alignment = ParagraphAlignment.Center
            ' The heat-rate unit is built as the heat-load symbol, a slash and the temperature
            ' symbol, both taken from DefaultUnits.
            cell = row.Cells(4) : cell.AddParagraph(ResourcesUtil.GetString(8108)) : cell.AddParagraph("(" & DefaultUnits(GalviNor.Units.enumUnitType.HeatLoad).Symbol & "/" & DefaultUnits(GalviNor.Units.enumUnitType.TEMPERATURE).Symbol & ")") : cell.Format.Alignment = ParagraphAlignment.Center
            cell = row.Cells(5) : cell.AddParagraph(ResourcesUtil.GetString(4200)) : cell.Format.Alignment = ParagraphAlignment.Center
            cell = row.Cells(6) : cell.AddParagraph(ResourcesUtil.GetString(7217)) : cell.Format.Alignment = ParagraphAlignment.Center

            ' Add content
            For Each input As ListOfStreamLine In Inputs
                row = tbl.AddRow
                row.VerticalAlignment = VerticalAlignment.Center
                cell = row.Cells(0) : cell.AddParagraph(input.StreamName)
                cell = row.Cells(1) : cell.AddParagraph(input.Tin)
                cell = row.Cells(2) : cell.AddParagraph(input.Tout)
                cell = row.Cells(3) : cell.AddParagraph(input.Duty)
                cell = row.Cells(4) : cell.AddParagraph(input.HeatRate)
                cell = row.Cells(5) : cell.AddParagraph(input.FluidType)
                cell = row.Cells(6) : cell.AddParagraph(input.HeatExchanger)
            Next

            ' Add border on whole table at once
            tbl.SetEdge(0, 0, 7, Inputs.Count + 1, Edge.Box, BorderStyle.Single, 1.50, Colors.Black)

            ' Add table to document
            Document.LastSection.Add(tbl)
            Return Document
        End Function

        ''' <summary>
        ''' Builds a five-column diagnosis table of exchanger name, cross-pinch value, hot stream,
        ''' cold stream and match penalty. Effluent rows are shaded, and an effluent legend is added
        ''' after the table. The heat-load headings take their unit from DefaultUnits.
        ''' </summary>
        Public Function BuildTable_DiagnosisExchangers(ByRef Document As Document, Inputs As List(Of DiagnosisExchangerLine), DefaultUnits As SerializableSortedList(Of GalviNor.Units.enumUnitType, AUnit)) As Document
            If Inputs Is Nothing Then Return Document

            Dim tbl As New MigraDocCore.DocumentObjectModel.Tables.Table

            ' Set table Format
            tbl.Borders.Width = TABLE_BORDER_WIDTH
            Dim column As Column
            column = tbl.AddColumn(Unit.FromCentimeter(3.5)) : column.Format.Alignment = ParagraphAlignment.Left
            column = tbl.AddColumn(Unit.FromCentimeter(2.75)) : column.Format.Alignment = ParagraphAlignment.Center
            column = tbl.AddColumn(Unit.FromCentimeter(3.5)) : column.Format.Alignment = ParagraphAlignment.Left
            column = tbl.AddColumn(Unit.FromCentimeter(3.5)) : column.Format.Alignment = ParagraphAlignment.Left
            column = tbl.AddColumn(Unit.FromCentimeter(2.75)) : column.Format.Alignment = ParagraphAlignment.Center

            ' Add header Row
            Dim row As Row
            Dim cell As Cell
            row = tbl.AddRow
            row.VerticalAlignment = VerticalAlignment.Center
            row.Shading.Color = TABLE_HEADER_BACK_COLOR
            cell = row.Cells(0) : cell.AddParagraph(ResourcesUtil.GetString(7217))
            cell = row.Cells(1) : cell.AddParagraph(ResourcesUtil.GetString(940)) : cell.AddParagraph("(" & DefaultUnits(GalviNor.Units.enumUnitType.HeatLoad).Symbol & ")") : cell.Format.Alignment = ParagraphAlignment.Center
            cell = row.Cells(2) : cell.AddParagraph(ResourcesUtil.GetString(966)) : cell.Format.Alignment = ParagraphAlignment.Center
            cell = row.Cells(3) : cell.AddParagraph(ResourcesUtil.GetString(967)) : cell.Format.Alignment = ParagraphAlignment.Center
            cell = row.Cells(4) : cell.AddParagraph(ResourcesUtil.GetString(941)) : cell.AddParagraph("(" & DefaultUnits(GalviNor.Units.enumUnitType.HeatLoad).Symbol & ")") : cell.Format.Alignment = ParagraphAlignment.Center

            ' Add content
            For Each input As DiagnosisExchangerLine In Inputs
                row = tbl.AddRow
                ' Only effluent rows get shading. Other rows keep the default background, so there
                ' is no else branch here.
                If input.IsEffluent Then
                    row.Shading.Color = EFFLUENT_COLOR
                End If
                row.VerticalAlignment = VerticalAlignment.Center
                cell = row.Cells(0) : cell.AddParagraph(input.ExchangerName)
                cell = row.Cells(1) : cell.AddParagraph(input.CrossPinch)
                cell = row.Cells(2) : cell.AddParagraph(input.HotStream)
                cell = row.Cells(3) : cell.AddParagraph(input.ColdStream)
                cell = row.Cells(4) : cell.AddParagraph(input.MatchPenalty)
            Next

            ' Add border on whole table at once
            tbl.SetEdge(0, 0, 5, Inputs.Count + 1, Edge.Box, BorderStyle.Single, 1.50, Colors.Black)

            ' Add table to document
            Document.LastSection.Add(tbl)

            ' The legend appends to the same Document. Its return value is assigned back, but the
            ' Document is the same object either way.
            Document = BuildLegend_Effluent(Document)
            Return Document
        End Function


        ''' <summary>
        ''' Adds a one-row, borderless legend with two swatches and their captions for process and
        ''' non-process data. Each swatch is a single-space paragraph with paragraph-level shading
        ''' and a thin black border, so it appears as a small colored box. The swatch columns are
        ''' TABLE_BORDER_WIDTH centimeters wide.
        ''' </summary>
        Private Function BuildLegend_ProcessData(ByRef Document As Document) As Document
            Dim tbl As New MigraDocCore.DocumentObjectModel.Tables.Table

            ' Set table Format
            tbl.TopPadding = 5
            ' No Borders.Width is set on this table, unlike the data tables, so the legend has no
            ' cell grid.
            Dim column As Column
            column = tbl.AddColumn(Unit.FromCentimeter(TABLE_BORDER_WIDTH)) : column.Format.Alignment = ParagraphAlignment.Right
            column = tbl.AddColumn(Unit.FromCentimeter(3)) : column.Format.Alignment = ParagraphAlignment.Left
            column = tbl.AddColumn(Unit.FromCentimeter(TABLE_BORDER_WIDTH)) : column.Format.Alignment = ParagraphAlignment.Right
            column = tbl.AddColumn(Unit.FromCentimeter(4)) : column.Format.Alignment = ParagraphAlignment.Left

            ' Add header Row
            Dim row As Row
            Dim cell As Cell
            Dim p As MigraDocCore.DocumentObjectModel.Paragraph
            row = tbl.AddRow
            row.VerticalAlignment = VerticalAlignment.Center
            cell = row.Cells(0)
            ' Borders.Distance = 1 pads the border away from the space character, giving the
            ' swatch visible size. The shading reads PROCESS_DATA_COLOR, the same field used for
            ' row shading.
            p = cell.AddParagraph(" ")
            p.Style = "LegendText"
            p.Format.Shading.Color = PROCESS_DATA_COLOR
            p.Format.Borders.Width = TABLE_BORDER_WIDTH
            p.Format.Borders.Color = Colors.Black
            p.Format.Borders.Distance = 1
            cell = row.Cells(1)
            p = cell.AddParagraph(ResourcesUtil.GetString(7177))
            p.Style = "LegendText"
            cell = row.Cells(2)
            p = cell.AddParagraph(" ")
            p.Style = "LegendText"
            p.Format.Shading.Color = NON_PROCESS_DATA_COLOR
            p.Format.Borders.Width = TABLE_BORDER_WIDTH
            p.Format.Borders.Color = Colors.Black
            p.Format.Borders.Distance = 1
            cell = row.Cells(3)
            p = cell.AddParagraph(ResourcesUtil.GetString(7178))
            p.Style = "LegendText"

            ' Add table to document
            Document.LastSection.Add(tbl)
            Return Document
        End Function

        ''' <summary>
        ''' Adds a one-row, borderless legend with a single swatch in EFFLUENT_COLOR and its
        ''' caption. It is built the same way as the process-data legend.
        ''' </summary>
        Private Function BuildLegend_Effluent(ByRef Document As Document) As Document
            Dim tbl As New MigraDocCore.DocumentObjectModel.Tables.Table

            ' Set table Format
            tbl.TopPadding = 5
            Dim column As Column
            column = tbl.AddColumn(Unit.FromCentimeter(TABLE_BORDER_WIDTH)) : column.Format.Alignment = ParagraphAlignment.Right
            column = tbl.AddColumn(Unit.FromCentimeter(5)) : column.Format.Alignment = ParagraphAlignment.Left

            ' Add header Row
            Dim row As Row
            Dim cell As Cell
            Dim p As MigraDocCore.DocumentObjectModel.Paragraph
            row = tbl.AddRow
            row.VerticalAlignment = VerticalAlignment.Center
            cell = row.Cells(0)
            p = cell.AddParagraph(" ")
            p.Style = "LegendText"
            p.Format.Shading.Color = EFFLUENT_COLOR
            p.Format.Borders.Width = TABLE_BORDER_WIDTH
            p.Format.Borders.Color = Colors.Black
            p.Format.Borders.Distance = 1
            cell = row.Cells(1)
            p = cell.AddParagraph(ResourcesUtil.GetString(7179))
            p.Style = "LegendText"

            ' Add table to document
            Document.LastSection.Add(tbl)
            Return Document
        End Function


        ''' <summary>
        ''' Builds a four-column results table with topic, unit, base case and a fourth column whose
        ''' caption comes from resource 8000. The result tree is flattened and rendered with the
        ''' shared row builders. The box spans four columns and the flattened count plus one header
        ''' row.
        ''' </summary>
        Public Function BuildTable_ProcessHeatingCoolingResults(ByRef Document As Document, Results As List(Of AbstractLineNode)) As Document
            If Results Is Nothing Then Return Document

            Dim tbl As New MigraDocCore.DocumentObjectModel.Tables.Table

            ' Set table Format
            tbl.Borders.Width = TABLE_BORDER_WIDTH
            Dim column As Column
            column = tbl.AddColumn(Unit.FromCentimeter(8)) : column.Format.Alignment = ParagraphAlignment.Left
            column = tbl.AddColumn(Unit.FromCentimeter(2)) : column.Format.Alignment = ParagraphAlignment.Center
            column = tbl.AddColumn(Unit.FromCentimeter(3)) : column.Format.Alignment = ParagraphAlignment.Center
            column = tbl.AddColumn(Unit.FromCentimeter(3)) : column.Format.Alignment = ParagraphAlignment.Center

            ' Add header Row
            Dim row As Row
            Dim cell As Cell
            row = tbl.AddRow
            row.Shading.Color = TABLE_HEADER_BACK_COLOR
            cell = row.Cells(0) : cell.AddParagraph("")
            cell = row.Cells(1) : cell.AddParagraph(ResourcesUtil.GetString(STR_UNIT))
            cell = row.Cells(2) : cell.AddParagraph(ResourcesUtil.GetString(STR_BASE_CASE))
            cell = row.Cells(3) : cell.AddParagraph(ResourcesUtil.GetString(8000))

            'unroll results line node to get all lines and identation
            Results = UnrollCollection(Results, 0)

            ' HideDifference is passed as True so the row builders never write a fifth cell, which
            ' this four-column table does not have. The proposed value goes into column 3.
            For Each item As AbstractLineNode In Results
                If TypeOf item Is MeasureLineNode Then
                    'add numeric values
                    tbl = BuildMeasureResultsRow(tbl, CType(item, MeasureLineNode), True)
                ElseIf TypeOf item Is StringLineNode Then
                    'add string values
                    tbl = BuildStringResultsRow(tbl, CType(item, StringLineNode), True)
                End If
            Next

            ' Add border
            tbl.SetEdge(0, 0, 4, Results.Count + 1, Edge.Box, BorderStyle.Single, 1.50, Colors.Black)

            ' Add table to document
            Document.LastSection.Add(tbl)
            Return Document
        End Function


        ''' <summary>
        ''' Flattens a tree of line nodes into a list in display order: each node comes first,
        ''' followed by its descendants. Each node's ItemIndentation is set to its depth times
        ''' OFFSET_INTERVAL, starting from OffSet. Null entries are skipped. The nodes are changed
        ''' in place rather than copied, so the new indentation and the blanked expand captions
        ''' remain on the caller's objects.
        ''' </summary>
        Private Function UnrollCollection(Nodes As List(Of AbstractLineNode), OffSet As Integer) As IList(Of AbstractLineNode)
            Dim pResults As New List(Of AbstractLineNode)
            For Each node As AbstractLineNode In Nodes
                If node IsNot Nothing Then
                    ' This overwrites any indentation the node already had. A node at depth 2 ends
                    ' up with 10 when called with OffSet 0.
                    node.ItemIndentation = OffSet

                    'Handle some particular case
                    If TypeOf (node) Is StringLineNode Then
                        'Remove text in string if elligible
                        If CType(node, StringLineNode).Base = ResourcesUtil.GetString(EXPAND_CAPTION) Then
                            ' Base, Proposed and Difference text equal to the expand caption is
                            ' replaced by an empty string. Each field is checked on its own, so
                            ' only matching fields are cleared.
                            CType(node, StringLineNode).Base = ""
                        End If
                        If CType(node, StringLineNode).Proposed = ResourcesUtil.GetString(EXPAND_CAPTION) Then
                            CType(node, StringLineNode).Proposed = ""
                        End If
                        If CType(node, StringLineNode).Difference = ResourcesUtil.GetString(EXPAND_CAPTION) Then
                            CType(node, StringLineNode).Difference = ""
                        End If
                    End If

                    ' The parent is added before its children, which makes each child row appear
                    ' directly under its parent in the table.
                    pResults.Add(node)
                    ' The recursion adds OFFSET_INTERVAL for each level. Leaf nodes end it because
                    ' their Nodes collection is empty.
                    If node.Nodes.Count > 0 Then
                        pResults.AddRange(UnrollCollection(node.Nodes, OffSet + OFFSET_INTERVAL))
                    End If

                End If
            Next
            Return pResults
        End Function

        ''' <summary>
        ''' Adds vertical space to the last section as a single paragraph holding NumberOfLines line
        ''' breaks.
        ''' </summary>
        Public Function AddLinesBreak(ByRef Document As Document, NumberOfLines As Integer) As Document
            ' A missing Document returns Nothing, while a zero or negative count returns the
            ' Document untouched without adding a paragraph.
            If Document Is Nothing Then Return Nothing
            If NumberOfLines <= 0 Then Return Document
            ' All the breaks go into this one new paragraph, so a count of 3 adds one paragraph
            ' with three breaks rather than three paragraphs.
            Dim p As Paragraph = Document.LastSection.AddParagraph
            For i As Integer = 1 To NumberOfLines
                p.AddLineBreak()
            Next
            Return Document
        End Function


    End Module
End Namespace
