' Draws one row of a collapsible tree. The row holds a topic link label, a unit selector
' (UcCoolUnit) and a row of result cells taken from a VariableGenericLineNode; child nodes appear
' as nested instances of this same control inside FlowLayoutPanel. Constructors, most property
' setters, Refresh, ResumeLayout and the click handler all funnel into Display. Display rebuilds
' the result cells (labels, or text boxes in input mode) only when their count differs from the
' node's result count, then fills them through DisplayInMeasureMode or DisplayInStringMode, chosen
' by the type of the first result. Setters redisplay only while _IsPerformingLayout is True, so
' batched changes belong between SuspendLayout and ResumeLayout(True). The flags _IsDisplaying and
' _IsResizing stop painting, and stop unit-change handling from re-entering, while the row is
' being rebuilt.
Imports System.ComponentModel
Imports GalviNor.Util
Imports GalviNor.Util.Form
Imports GalviNor.Util.UtilModule
Imports GalviNor.Units
Imports GalviNor.Util.Collections

Namespace BaseFramework.CustomControl
''' <summary>
''' Implements IRenderControl through ChangeRender, which Display also calls at its end so that
''' freshly created cells and child lines pick up the stored theme.
''' </summary>
Public Class ucVariableLineNode
    Implements Global.GalviNor.Util.Form.IRenderControl

    Private Const ucCoolHeight = 21
    ''' <summary>
    ''' Sizes below are in pixels at 96 DPI and are multiplied by _RatioX or _RatioY wherever they
    ''' are applied.
    ''' </summary>
    Private Const labelHeight = 13
    ''' <summary>
    ''' Minimum text box height in input mode: when ResultsHeight is 19, text boxes are still made
    ''' 20 high.
    ''' </summary>
    Private Const txtHeight = 20
    ''' <summary>
    ''' Indent step per tree level and the expand button's offset: the button's X is TopicLeftMargin
    ''' minus 15, so the default margin of 15 puts the button at 0 and a child topic at 30.
    ''' </summary>
    Private Const topicSpacing = 15
    ''' <summary>
    ''' Row height given to this control and to every child line that Display creates or updates.
    ''' </summary>
    Private Const defaultHeight As Integer = 19

    Public Enum VarLineNodeUnitStyle
        Button = 1
        Label = 2
    End Enum

    Public Event CollapseChanged()
    Public Event LinkClicked(ByVal Name As String)
    ''' <summary>
    ''' Tag is the combobox Tag, which InitializeCboUnit copies from this control's Tag, so a
    ''' listener can tell which line changed unit; child lines bubble this event up through
    ''' RaiseUnitChanged.
    ''' </summary>
    Public Event UnitChanged(ByVal Unit As GalviNor.Units.AMeasure.Unit, ByVal Tag As Integer)
    ''' <summary>
    ''' Raised only by input-mode text boxes, carrying the edited text and the cell's index.
    ''' </summary>
    Public Event ValueChanged As EventHandler(Of ValueChangedArgs)

    ''' <summary>
    ''' Read only while cells are being created, so a new alignment shows once Display next rebuilds
    ''' the cells because their count changed.
    ''' </summary>
    Private _Alignment As HorizontalAlignment = HorizontalAlignment.Left
    ''' <summary>
    ''' Alignement des valeurs proposed, base et différence
    ''' </summary>
    Public Property Alignment() As HorizontalAlignment
        Get
            Return _Alignment
        End Get
        Set(ByVal value As HorizontalAlignment)
            _Alignment = value
        End Set
    End Property

    ''' <summary>
    ''' Stored on the node rather than on the control, so assigning a different Node also changes
    ''' the precision used by MeasureToString and the fill routines.
    ''' </summary>
    <System.ComponentModel.Category("Look and feel"), _
    System.ComponentModel.Description("Nombre de chiffre après la virgule"), _
    System.ComponentModel.DefaultValue(1)> _
    Public Property DecimalPrecision() As Integer
        Get
            Return _CurrentNode.DecimalPrecision
        End Get
        Set(ByVal value As Integer)
            _CurrentNode.DecimalPrecision = value
            If _IsPerformingLayout Then Display()
        End Set
    End Property

    Private _InputMode As Boolean = False
    Private _ColorTheme As ColorThemeType = ColorThemeType.BLACK
    ''' <summary>
    ''' Holds a node from the first constructor onwards; the Node setter ignores Nothing and the
    ''' Node constructor throws on it, so the getters here can dereference it.
    ''' </summary>
    Private _CurrentNode As VariableGenericLineNode
    Private _Disposed As Boolean = False
    Private _HighLightManager As Global.GalviNor.Util.Form.HighlightManager
    ''' <summary>
    ''' Gère l'état de AutoScaleDimension de la form
    ''' </summary>
    Private _IsCalculatingOffSet As Boolean = False

    ''' <summary>
    ''' Permet de savoir si le render est en cours
    ''' </summary>
    Private _IsDisplaying As Boolean = False
    Private _IsExpanded As Boolean = False
    ''' <summary>
    ''' Cleared by SuspendLayout and set again by ResumeLayout; while False, setters skip Display
    ''' and RaiseUnitChanged drops unit events.
    ''' </summary>
    Private _IsPerformingLayout As Boolean = True
    ''' <summary>
    ''' Raised only during LineOver so that OnPaint skips painting while cursors are swapped.
    ''' </summary>
    Private _IsResizing As Boolean = False
    ''' <summary>
    ''' At 144 DPI the ratio is 1.5, so defaultHeight 19 becomes 28.5, which VB rounds half-to-even
    ''' to 28 when it is stored in an Integer size.
    ''' </summary>
    Private _RatioX As Single = 1.0
    Private _RatioY As Single = 1.0
    Private _ResultsBackColor As System.Drawing.Color = SystemColors.ControlText
    Private _ResultsHeight As Integer = defaultHeight
    Private _ResultsPadding As Integer = 5
    Private _ResultsWidth As Integer = 93
    Private _TopicLeftMargin As Integer = topicSpacing
    Private _UnitWidth As Integer = 55
    Private _UnitLeftMargin As Integer = 235
    Private _UnitStyle As VarLineNodeUnitStyle = VarLineNodeUnitStyle.Button
    ''' <summary>
    ''' Design-time tops of the topic, unit and expand controls, captured once; Display scales these
    ''' base values on each pass, so repeated displays don't compound the scaling.
    ''' </summary>
    Private _TopicTop As Integer
    Private _UnitTop As Integer
    Private _ExpandTop As Integer

    ''' <summary>
    ''' InitializeComponent must run first so the child controls exist before their designer tops
    ''' are captured.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        _TopicTop = lbTopic.Top
        _UnitTop = UcCoolUnit.Top
        _ExpandTop = cmdExpandCollapse.Top
        _InputMode = False

        ' Double buffering with all painting done in WM_PAINT reduces flicker while cells are
        ' rebuilt.
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or _
                    ControlStyles.AllPaintingInWmPaint Or _
                    ControlStyles.UserPaint, True)

        _CurrentNode = New VariableGenericLineNode
        Me.cmdExpandCollapse.Image = My.Resources.ImagesIcone.Plus

        _HighLightManager = New HighlightManager
        UcCoolUnit.Visible = True

        ' _IsCalculatingOffSet is still False at this point in a new instance, so the else branch
        ' runs and the ratios stay at 1.0 until IsCalculatingDPIOffSet is set.
        If _IsCalculatingOffSet Then
            Dim g As Graphics = Me.CreateGraphics()
            _RatioX = g.DpiX / 96
            _RatioY = g.DpiY / 96
        Else
            _RatioX = 1.0
            _RatioY = 1.0
        End If
        Me.Height = defaultHeight * _RatioY
        Me.UcCoolUnit.Height = _ResultsHeight * _RatioY
        Me.lbTopic.Height = labelHeight * _RatioY


        ' Lets the highlight manager track the first line, the panel that holds the topic and the
        ' unit.
        _HighLightManager.AddControlToHighlight(Me.panelFirstLine)
    End Sub

    ''' <summary>
    ''' Runs the parameterless constructor first, then replaces its empty node.
    ''' </summary>
    Public Sub New(ByVal Node As VariableGenericLineNode)
        Me.New()

        If Node Is Nothing Then Throw New ArgumentNullException("Node", "Node parameter is null in ucVarLineNode constructor call")
        _CurrentNode = Node

        ' The unit list is loaded before Display so that DisplayInMeasureMode finds a selected
        ' AUnit in the combobox.
        Me.InitializeCboUnit()
        Me.Display()
    End Sub

    ''' <summary>
    ''' String results lead Display into string mode, where UnitSymbol is shown as the unit button's
    ''' text; no unit list is loaded.
    ''' </summary>
    Public Sub New(ByVal Topic As String, ByVal Unit As String, ByVal Results As IEnumerable(Of String))
        Me.New()

        _CurrentNode = New VariableGenericLineNode

        With _CurrentNode
            .Topic = Topic
            .UnitSymbol = Unit
            For Each Value In Results
                .Results.Add(Value)
            Next
        End With

        Me.Display()
    End Sub

    ''' <summary>
    ''' AMeasure results make Display choose measure mode; the unit combobox is not filled here, so
    ''' values are formatted with CurrentUnit.
    ''' </summary>
    Public Sub New(ByVal Topic As String, ByVal Unit As AUnit, ByVal Results As IEnumerable(Of AMeasure))
        Me.New()

        _CurrentNode = New VariableGenericLineNode
        With _CurrentNode
            .Topic = Topic
            .CurrentUnit = Unit
            For Each Value In Results
                .Results.Add(Value)
            Next
        End With
        Me.Display()
    End Sub

    ''' <summary>
    ''' Used by Display for child lines; Me.New(Node) has already displayed once with default
    ''' margins, so Display runs again after the layout values are copied in.
    ''' </summary>
    Public Sub New(ByVal Node As VariableGenericLineNode, ByVal TopicIndentation As Integer, ByVal ResultsPadding As Integer, ByVal UnitLeftMargin As Integer, ByVal TxtboxWidth As Integer)
        Me.New(Node)

        _TopicLeftMargin = TopicIndentation
        _ResultsPadding = ResultsPadding
        _UnitLeftMargin = UnitLeftMargin
        _ResultsWidth = TxtboxWidth
        Me.Display()
    End Sub

    ''' <summary>
    ''' Rebuilds the unit combobox from the node. It selects CurrentUnit, or the first unit when
    ''' CurrentUnit is Nothing, and leaves the box empty when the list is empty. After Load has
    ''' wired handlers, the selection fires Unit_Changed.
    ''' </summary>
    Private Sub InitializeCboUnit()
        If _CurrentNode Is Nothing Then Exit Sub
        If _CurrentNode.UnitList Is Nothing Then Exit Sub
        Me.UcCoolUnit.ComboBox1.Items.Clear()
        ' The combobox Tag becomes the Tag argument of UnitChanged.
        Me.UcCoolUnit.ComboBox1.Tag = Me.Tag
        If _CurrentNode.UnitList.Count > 0 Then
            For Each Item In _CurrentNode.UnitList
                Me.UcCoolUnit.ComboBox1.Items.Add(Item)
            Next
            If Me._CurrentNode.CurrentUnit Is Nothing Then
                Me.UcCoolUnit.ComboBox1.SelectedItem = _CurrentNode.UnitList(0)
            Else
                Me.UcCoolUnit.ComboBox1.SelectedItem = _CurrentNode.CurrentUnit
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hover changes the cursor, and a click anywhere on the first line toggles expansion; result
    ''' cells get their own handlers when Display creates them.
    ''' </summary>
    Private Sub InitializeEventHandler()
        AddHandler lbTopic.MouseEnter, AddressOf On_MouseEnter
        AddHandler UcCoolUnit.MouseEnter, AddressOf On_MouseEnter
        AddHandler cmdExpandCollapse.MouseEnter, AddressOf On_MouseEnter
        AddHandler Me.MouseEnter, AddressOf On_MouseEnter
        AddHandler Me.panelFirstLine.MouseEnter, AddressOf On_MouseEnter

        AddHandler lbTopic.MouseLeave, AddressOf On_MouseLeave
        AddHandler UcCoolUnit.MouseLeave, AddressOf On_MouseLeave
        AddHandler cmdExpandCollapse.MouseLeave, AddressOf On_MouseLeave
        AddHandler Me.MouseLeave, AddressOf On_MouseLeave
        AddHandler Me.panelFirstLine.MouseLeave, AddressOf On_MouseLeave

        AddHandler lbTopic.Click, AddressOf ExpandCollapse_Click
        AddHandler cmdExpandCollapse.Click, AddressOf ExpandCollapse_Click
        AddHandler Me.Click, AddressOf ExpandCollapse_Click
        AddHandler Me.panelFirstLine.Click, AddressOf ExpandCollapse_Click

        AddHandler UcCoolUnit.ComboBox1.SelectedIndexChanged, AddressOf Unit_Changed
    End Sub

    ''' <summary>
    ''' Mirrors InitializeEventHandler. Load calls this first so that a repeated Load can't
    ''' subscribe the same handlers twice; removing a handler that isn't attached does nothing.
    ''' </summary>
    Private Sub RemoveEventHandler()
        RemoveHandler lbTopic.MouseEnter, AddressOf On_MouseEnter
        RemoveHandler UcCoolUnit.MouseEnter, AddressOf On_MouseEnter
        RemoveHandler cmdExpandCollapse.MouseEnter, AddressOf On_MouseEnter
        RemoveHandler Me.MouseEnter, AddressOf On_MouseEnter
        RemoveHandler Me.panelFirstLine.MouseEnter, AddressOf On_MouseEnter

        RemoveHandler lbTopic.MouseLeave, AddressOf On_MouseLeave
        RemoveHandler UcCoolUnit.MouseLeave, AddressOf On_MouseLeave
        RemoveHandler cmdExpandCollapse.MouseLeave, AddressOf On_MouseLeave
        RemoveHandler Me.MouseLeave, AddressOf On_MouseLeave
        RemoveHandler Me.panelFirstLine.MouseLeave, AddressOf On_MouseLeave

        RemoveHandler lbTopic.Click, AddressOf ExpandCollapse_Click
        RemoveHandler cmdExpandCollapse.Click, AddressOf ExpandCollapse_Click
        RemoveHandler Me.Click, AddressOf ExpandCollapse_Click
        RemoveHandler Me.panelFirstLine.Click, AddressOf ExpandCollapse_Click

        RemoveHandler UcCoolUnit.ComboBox1.SelectedIndexChanged, AddressOf Unit_Changed
    End Sub

    ''' <summary>
    ''' Formatter handed to the node through SetResultsToStringFunction. Nothing gives an empty
    ''' string, and a value that is not an AMeasure throws. Measures are converted to UnitType and
    ''' rounded to DecimalPrecision. Passing Nothing as FormatNumber's third argument means
    ''' TriState.False, so values below 1 print without a leading zero: 0.5 at one decimal gives .5.
    ''' </summary>
    Private Function MeasureToString(ByVal Value As Object, ByVal UnitType As AUnit) As String
        If Value Is Nothing Then
            Return ""
        ElseIf TypeOf Value Is AMeasure Then
            Select Case True
                Case TypeOf Value Is GalviNor.Units.VolumeFlowGas
                    ' The gas-flow overload takes an AMeasure.Unit, so the AUnit is cast before
                    ' conversion.
                    Return FormatNumber(DirectCast(Value, GalviNor.Units.VolumeFlowGas).Value(CType(UnitType, GalviNor.Units.AMeasure.Unit)), _CurrentNode.DecimalPrecision, Nothing)
                Case TypeOf Value Is GalviNor.Units.VolumeFlowLiquid
                    Return FormatNumber(DirectCast(Value, GalviNor.Units.VolumeFlowLiquid).Value(UnitType), _CurrentNode.DecimalPrecision, Nothing)
                Case Else
                    Return FormatNumber(DirectCast(Value, AMeasure).Value(UnitType), _CurrentNode.DecimalPrecision, Nothing)
            End Select
        Else
            Throw New InvalidOperationException("MeasureToString cannot recognize this type of value")
        End If
    End Function

#Region " Properties "

    ''' <summary>
    ''' The setter only recomputes the ratios, for example 120 DPI gives 1.25; the new scale shows
    ''' at the next Display.
    ''' </summary>
    Public Property IsCalculatingDPIOffSet() As Boolean
        Get
            Return _IsCalculatingOffSet
        End Get
        Set(ByVal value As Boolean)
            _IsCalculatingOffSet = value
            If _IsCalculatingOffSet Then
                Dim g As Graphics = Me.CreateGraphics()
                _RatioX = g.DpiX / 96
                _RatioY = g.DpiY / 96
                g.Dispose()
            Else
                _RatioX = 1.0
                _RatioY = 1.0
            End If
        End Set
    End Property

    ''' <summary>
    ''' Applies to result labels and to the unit box; in input mode text boxes never go below
    ''' txtHeight.
    ''' </summary>
    <System.ComponentModel.Category("Look and feel"), _
    System.ComponentModel.Description("Hauteur des textboxs base, proposed et difference"), _
    System.ComponentModel.DefaultValue(20)> _
    Public Property ResultsHeight() As Integer
        Get
            Return _ResultsHeight
        End Get
        Set(ByVal value As Integer)
            _ResultsHeight = value
            If _IsPerformingLayout Then Display()
        End Set
    End Property

    <System.ComponentModel.Category("Look and feel"), _
    System.ComponentModel.Description("Distance entre les textboxs"), _
    System.ComponentModel.DefaultValue(5)> _
    Public Property ResultsPadding() As Integer
        Get
            Return _ResultsPadding
        End Get
        Set(ByVal value As Integer)
            _ResultsPadding = value
            If _IsPerformingLayout Then Display()
        End Set
    End Property

    ''' <summary>
    ''' Existing cells get the new width when the fill routines run; the unit box is also reset to
    ''' the unscaled UnitWidth by ResultsHeight whenever both are nonzero.
    ''' </summary>
    <System.ComponentModel.Category("Look and feel"), _
    System.ComponentModel.Description("Largeur des textboxs base, proposed et difference"), _
    System.ComponentModel.DefaultValue(93)> _
    Public Property ResultsWidth() As Integer
        Get
            Return _ResultsWidth
        End Get
        Set(ByVal value As Integer)
            _ResultsWidth = value
            If _UnitWidth <> 0 And _ResultsHeight <> 0 Then
                Me.UcCoolUnit.MinimumSize = New Size(_UnitWidth, _ResultsHeight)
                Me.UcCoolUnit.Size = New Size(_UnitWidth, _ResultsHeight)
            End If
            If _IsPerformingLayout Then Display()
        End Set
    End Property

    <System.ComponentModel.Category("Look and feel"), _
    System.ComponentModel.Description("Indentation du topic"), _
    System.ComponentModel.DefaultValue(15)> _
    Public Property TopicLeftMargin() As Integer
        Get
            Return _TopicLeftMargin
        End Get
        Set(ByVal value As Integer)
            _TopicLeftMargin = value
            If _IsPerformingLayout Then Display()
        End Set
    End Property

    ''' <summary>
    ''' Left edge of the unit box; the result cells are placed right after it, so this also moves
    ''' the results.
    ''' </summary>
    <System.ComponentModel.Category("Look and feel"), _
    System.ComponentModel.Description("Distance entre le label unit et la gauche du control"), _
    System.ComponentModel.DefaultValue(235)> _
    Public Property UnitLeftMargin() As Integer
        Get
            Return _UnitLeftMargin
        End Get
        Set(ByVal value As Integer)
            _UnitLeftMargin = value
            If _IsPerformingLayout Then Display()
        End Set
    End Property

    <System.ComponentModel.Category("Look and feel"), _
    System.ComponentModel.Description("Apparence des unités, soit de style bouton ou de style label"), _
    System.ComponentModel.DefaultValue(True)> _
    Public Property UnitStyle() As VarLineNodeUnitStyle
        Get
            Return _UnitStyle
        End Get
        Set(ByVal value As VarLineNodeUnitStyle)
            _UnitStyle = value
            If _IsPerformingLayout Then Display()
        End Set
    End Property

    <System.ComponentModel.Category("Look and feel"), _
    System.ComponentModel.Description("Largeur du bouton des units"), _
    System.ComponentModel.DefaultValue(55)> _
    Public Property UnitWidth() As Integer
        Get
            Return _UnitWidth
        End Get
        Set(ByVal value As Integer)
            _UnitWidth = value
            If _UnitWidth <> 0 And _ResultsHeight <> 0 Then
                Me.UcCoolUnit.MinimumSize = New Size(_UnitWidth, _ResultsHeight)
                Me.UcCoolUnit.Size = New Size(_UnitWidth, _ResultsHeight)
            End If
            If _IsPerformingLayout Then Display()
        End Set
    End Property

    <System.ComponentModel.Category("Look and feel"), _
    System.ComponentModel.Description("Topic de la ligne"), _
    System.ComponentModel.DefaultValue("")> _
    Public Property Topic() As String
        Get
            Return _CurrentNode.Topic
        End Get
        Set(ByVal value As String)
            _CurrentNode.Topic = value
            If _IsPerformingLayout Then Display()
        End Set
    End Property

    ''' <summary>
    ''' Writes the node's UnitSymbol; string mode shows it as the unit button text, and measure mode
    ''' assigns it as the combobox SelectedItem.
    ''' </summary>
    <System.ComponentModel.Category("Look and feel"), _
    System.ComponentModel.Description("Unité de la ligne"), _
    System.ComponentModel.DefaultValue("")> _
    Public Property Unit() As String
        Get
            Return _CurrentNode.UnitSymbol
        End Get
        Set(ByVal value As String)
            _CurrentNode.UnitSymbol = value
            If _IsPerformingLayout Then Display()
        End Set
    End Property

    <System.ComponentModel.Category("Look and feel"), _
    System.ComponentModel.Description("Couleur de fond des textboxs base, proposed et difference"), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content), _
    System.ComponentModel.Browsable(True)> _
    Public Property ResultsBackColor() As System.Drawing.Color
        Get
            Return _ResultsBackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            _ResultsBackColor = value
            If _IsPerformingLayout Then Display()
        End Set
    End Property

    ''' <summary>
    ''' Unlike a click, this setter does not swap the plus and minus image of the expand button.
    ''' </summary>
    <System.ComponentModel.Category("Look and feel"), _
    System.ComponentModel.Description("Statut expanded ou collapsed du control"), _
    System.ComponentModel.DefaultValue(False)> _
    Public Property IsExpanded() As Boolean
        Get
            Return _IsExpanded
        End Get
        Set(ByVal value As Boolean)
            _IsExpanded = value
            If _IsPerformingLayout Then Display()
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the designer because it holds a runtime object graph.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Node() As VariableGenericLineNode
        Get
            Return _CurrentNode
        End Get
        Set(ByVal Node As VariableGenericLineNode)
            ' Nothing is ignored, which keeps _CurrentNode non-null.
            If Node Is Nothing Then Exit Property
            _CurrentNode = Node
            ' Display runs before the unit list is rebuilt, so it formats with whatever unit the
            ' combobox still holds. InitializeCboUnit then selects the new node's unit, and once
            ' Load has wired handlers, that change reformats the measures through Unit_Changed.
            If _IsPerformingLayout Then Display()
            Me.InitializeCboUnit()
        End Set
    End Property

    Public Property Results() As List(Of Object)
        Get
            If _CurrentNode Is Nothing Then Return Nothing
            Return _CurrentNode.Results
        End Get
        Set(ByVal RValue As List(Of Object))
            _CurrentNode.Results = RValue
        End Set
    End Property


    ''' <summary>
    ''' Stores the theme so Display can reapply it, and passes it into the child panel so nested
    ''' lines are themed as well.
    ''' </summary>
    Public Sub ChangeRender(ByVal Theme As Global.GalviNor.Util.Form.ColorThemeType) Implements Global.GalviNor.Util.Form.IRenderControl.ChangeRender
        _ColorTheme = Theme
        UcCoolUnit.ChangeRender(Theme)
        Global.GalviNor.Util.Form.ColorTheme.ApplyThemeTo(FlowLayoutPanel, Theme)
    End Sub


    ''' <summary>
    ''' Redisplays before the base Refresh so the repaint shows current node data.
    ''' </summary>
    Public Overrides Sub Refresh()
        Display()
        MyBase.Refresh()
    End Sub

    Public Property InputMode() As Boolean
        Get
            Return _InputMode
        End Get
        Set(ByVal value As Boolean)
            Me.ClearResultFlowPanel()
            _InputMode = value
            Me.cmdExpandCollapse.Visible = Not value
        End Set
    End Property
    ''' <summary>
    ''' Direct access to the result panel's top, which Display otherwise sets through Location.
    ''' </summary>
    Public Property FlowTop As Integer
        Get
            Return ResultFlowPanel.Top
        End Get
        Set(ByVal value As Integer)
            ResultFlowPanel.Top = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Detaches the handlers Display attached and disposes each cell of the current mode's type,
    ''' then empties the panel.
    ''' </summary>
    Private Sub ClearResultFlowPanel()
        If _InputMode Then
            Dim Txt As TextBox
            ' Iterates over a copy, because disposing a control removes it from
            ' ResultFlowPanel.Controls during enumeration.
            For Each obj In New System.Collections.ArrayList(ResultFlowPanel.Controls)
                If TypeOf obj Is TextBox Then
                    Txt = obj
                    RemoveHandler Txt.MouseEnter, AddressOf On_MouseEnter
                    RemoveHandler Txt.MouseLeave, AddressOf On_MouseLeave
                    RemoveHandler Txt.Validated, AddressOf txtResult_Validated
                    RemoveHandler Txt.KeyPress, AddressOf txtResult_KeyPressed
                    Txt.Dispose()
                End If
            Next
        Else
            Dim Txt As Label
            For Each obj In New System.Collections.ArrayList(ResultFlowPanel.Controls)
                If TypeOf obj Is Label Then
                    Txt = obj
                    RemoveHandler Txt.MouseEnter, AddressOf On_MouseEnter
                    RemoveHandler Txt.MouseLeave, AddressOf On_MouseLeave
                    RemoveHandler Txt.Click, AddressOf ExpandCollapse_Click
                    Txt.Dispose()
                End If

            Next
        End If
        ResultFlowPanel.Controls.Clear()
    End Sub

    ''' <summary>
    ''' Lays out the first line, rebuilds the result cells if their number changed, adds, updates or
    ''' removes child lines, fills the cell text and reapplies the theme. Run it whenever node data
    ''' or layout values change.
    ''' </summary>
    Private Sub Display()

        ' Préliminaires
        If _CurrentNode Is Nothing Then Exit Sub
        _IsDisplaying = True


        ' Set visibility
        If _CurrentNode.Nodes.Count > 0 And Not _InputMode Then
            Me.cmdExpandCollapse.Visible = True
        Else
            Me.cmdExpandCollapse.Visible = False
        End If



        ' Set the size components
        Me.panelFirstLine.MinimumSize = Me.MinimumSize
        Me.UcCoolUnit.MinimumSize = New Size(_UnitWidth * _RatioX, _ResultsHeight * _RatioY)

        Me.UcCoolUnit.Size = New Size(_UnitWidth * _RatioX, _ResultsHeight * _RatioY)


        ' Set all location of labels, button or combobox
        Me.lbTopic.Location = New Drawing.Point(_TopicLeftMargin * _RatioX, _TopicTop * _RatioY)
        Me.UcCoolUnit.Location = New Drawing.Point(_UnitLeftMargin * _RatioX, _UnitTop * _RatioY)

        If _InputMode Then
            ' Results start after the unit box plus ResultsPadding: at ratio 1 with defaults that
            ' is 235 + 55 + 5 = 295. In input mode they sit 1 pixel lower than the unit box.
            Me.ResultFlowPanel.Location = New Drawing.Point((UcCoolUnit.Location.X + UcCoolUnit.Size.Width + ResultsPadding) * _RatioX, (UcCoolUnit.Top + 1) * _RatioY)
        Else
            Me.ResultFlowPanel.Location = New Drawing.Point((UcCoolUnit.Location.X + UcCoolUnit.Size.Width + ResultsPadding) * _RatioX, UcCoolUnit.Top * _RatioY)
        End If
        ' The expand button sits one indent step left of the topic.
        Me.cmdExpandCollapse.Location = New Drawing.Point((Me._TopicLeftMargin - topicSpacing) * _RatioX, _ExpandTop * _RatioY)

        ' Cells are reused when the counts match, for example 3 results and 3 cells. With 4
        ' results and 3 cells, all cells are disposed and 4 are created.
        If Me.ResultFlowPanel.Controls.Count <> _CurrentNode.Results.Count Then
            Me.ClearResultFlowPanel()
            If _InputMode Then
                For Index As Integer = 0 To _CurrentNode.Results.Count - 1
                    Dim txt As New TextBox
                    If _ResultsHeight < txtHeight Then
                        txt.Size = New Size(_ResultsWidth * _RatioX, txtHeight * _RatioY)
                    Else
                        txt.Size = New Size(_ResultsWidth * _RatioX, _ResultsHeight * _RatioY)
                    End If
                    ' Text boxes use a fixed 5-pixel left margin, while labels use ResultsPadding.
                    txt.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
                    txt.TextAlign = _Alignment
                    Me.ResultFlowPanel.Controls.Add(txt)

                    AddHandler txt.MouseEnter, AddressOf On_MouseEnter
                    AddHandler txt.MouseLeave, AddressOf On_MouseLeave

                    AddHandler txt.Validated, AddressOf txtResult_Validated
                    AddHandler txt.KeyPress, AddressOf txtResult_KeyPressed
                Next

            Else
                For Index As Integer = 0 To _CurrentNode.Results.Count - 1
                    Dim Lbl As New Label
                    Me.ResultFlowPanel.Controls.Add(Lbl)
                    Lbl.Size = New Size(_ResultsWidth * _RatioX, _ResultsHeight * _RatioY)
                    Lbl.Margin = New System.Windows.Forms.Padding(_ResultsPadding, 0, 0, 0)
                    ' Maps the text box style alignment to the middle row of ContentAlignment so
                    ' that labels and text boxes align the same way.
                    Select Case _Alignment
                        Case Windows.Forms.HorizontalAlignment.Center
                            Lbl.TextAlign = ContentAlignment.MiddleCenter
                        Case Windows.Forms.HorizontalAlignment.Left
                            Lbl.TextAlign = ContentAlignment.MiddleLeft
                        Case Windows.Forms.HorizontalAlignment.Right
                            Lbl.TextAlign = ContentAlignment.MiddleRight
                    End Select

                    AddHandler Lbl.MouseEnter, AddressOf On_MouseEnter
                    AddHandler Lbl.MouseLeave, AddressOf On_MouseLeave
                    AddHandler Lbl.Click, AddressOf ExpandCollapse_Click
                Next
            End If
        End If

        ' Set text Description
        CustomizeLinkLabel(Me.lbTopic, _CurrentNode.TopicLinked)

        UcCoolUnit.Visible = _CurrentNode.UnitVisible

        Me.FlowLayoutPanel.SuspendLayout()
        ' Children start 2 scaled pixels below the unit box.
        FlowLayoutPanel.Top = UcCoolUnit.Top + UcCoolUnit.Height + (2 * _RatioY)

        ' Child lines are identified by the Name Topic & RemoveSpecialCarac(Topic), so two
        ' children with the same topic share one control.
        If Me._IsExpanded Then
            If Not FlowLayoutPanel.AutoSize Then FlowLayoutPanel.AutoSize = True
            Dim NewVarLine As ucVariableLineNode = Nothing
            For Each Node As VariableGenericLineNode In _CurrentNode.Nodes
                If Me.FlowLayoutPanel.Controls.ContainsKey(Node.Topic & RemoveSpecialCarac(Node.Topic)) Then
                    For Each ctrl As System.Windows.Forms.Control In FlowLayoutPanel.Controls
                        If ctrl.Name = Node.Topic & RemoveSpecialCarac(Node.Topic) Then
                            If TypeOf ctrl Is ucVariableLineNode Then
                                Dim CurLine As ucVariableLineNode = ctrl
                                ' The child is suspended so its setters don't each redisplay it,
                                ' and so the unit selection caused by assigning Node doesn't
                                ' bubble up as a UnitChanged event.
                                CurLine.SuspendLayout()
                                CurLine.TopicLeftMargin = (_TopicLeftMargin + topicSpacing) * _RatioX
                                CurLine.UnitLeftMargin = (_UnitLeftMargin) * _RatioX
                                CurLine.UnitWidth = _UnitWidth * _RatioX
                                CurLine.ResultsPadding = _ResultsPadding * _RatioX
                                CurLine.ResultsWidth = _ResultsWidth * _RatioX
                                CurLine.Node = Node
                                CurLine.Height = defaultHeight * _RatioY
                                ' Removing first keeps exactly one subscription however often the
                                ' line is refreshed.
                                RemoveHandler CurLine.UnitChanged, AddressOf RaiseUnitChanged
                                AddHandler CurLine.UnitChanged, AddressOf RaiseUnitChanged
                                ' The child redisplays once here, but only if this line is not
                                ' itself suspended.
                                CurLine.ResumeLayout(_IsPerformingLayout)
                                Exit For
                            End If
                        End If
                    Next
                Else
                    ' New children are indented one more step and forward link clicks and unit
                    ' changes through this line.
                    NewVarLine = New ucVariableLineNode(Node, _TopicLeftMargin + topicSpacing, _ResultsPadding, _UnitLeftMargin, _ResultsWidth)
                    NewVarLine.ResultsHeight = _ResultsHeight
                    AddHandler NewVarLine.LinkClicked, AddressOf LinkLabel_Clicked
                    AddHandler NewVarLine.UnitChanged, AddressOf RaiseUnitChanged
                    FlowLayoutPanel.Controls.Add(NewVarLine)
                    ' The Name is the lookup key used on later passes to find and reuse this
                    ' child.
                    NewVarLine.Name = Node.Topic & RemoveSpecialCarac(Node.Topic)
                    NewVarLine.Height = defaultHeight * _RatioY
                    NewVarLine.MaximumSize = Me.MaximumSize
                    NewVarLine.MinimumSize = Me.MinimumSize
                    NewVarLine.UcCoolUnit.Size = New Size(_UnitWidth * _RatioX, _ResultsHeight * _RatioY)
                    NewVarLine.UcCoolUnit.MinimumSize = New Size(_UnitWidth * _RatioX, _ResultsHeight * _RatioY)
                End If
            Next
        Else
            ' Collapsing only shrinks the panel to zero height; the children stay in it and are
            ' found again by Name on the next expansion.
            If FlowLayoutPanel.AutoSize Then
                FlowLayoutPanel.AutoSize = False
                FlowLayoutPanel.Height = 0
            End If
        End If
        FlowLayoutPanel.ResumeLayout()


        ' The first result's type decides the mode for the whole row; with no results neither fill
        ' routine runs.
        If _CurrentNode.Results.Count > 0 Then
            If TypeOf _CurrentNode.Results.Item(0) Is AMeasure Then
                DisplayInMeasureMode()
            Else
                DisplayInStringMode()
            End If

        End If
        ' After each removal the scan restarts, because removing a control invalidates the running
        ' enumeration of FlowLayoutPanel.Controls. Child lines whose topic the node no longer
        ' contains are dropped.
        Dim Recall As Boolean = True
        While Recall
            Recall = False
            For Each ctrl As Control In FlowLayoutPanel.Controls
                If TypeOf ctrl Is ucVariableLineNode Then
                    Dim varLine As ucVariableLineNode = DirectCast(ctrl, ucVariableLineNode)
                    If Not _CurrentNode.ContainChild(varLine.Node.Topic) Then
                        FlowLayoutPanel.Controls.Remove(ctrl)
                        Recall = True
                        Exit For
                    End If

                End If
            Next

        End While
        ' New cells and child lines are created with default colors, so the theme is applied again
        ' after every rebuild.
        Me.ChangeRender(_ColorTheme)
        _IsDisplaying = False
    End Sub


    ''' <summary>
    ''' Fills existing cells with measures converted to the selected unit. It uses the combobox's
    ''' AUnit when one is selected, else the node's CurrentUnit, and registers MeasureToString with
    ''' the node for the same unit.
    ''' </summary>
    Private Sub DisplayInMeasureMode()

        If _CurrentNode Is Nothing Then Exit Sub
        Dim CurrentUnit As AUnit = _CurrentNode.CurrentUnit
        If TypeOf Me.UcCoolUnit.ComboBox1.SelectedItem Is AUnit Then CurrentUnit = CType(UcCoolUnit.ComboBox1.SelectedItem, GalviNor.Units.AUnit)
        _CurrentNode.SetResultsToStringFunction(AddressOf MeasureToString, CurrentUnit)

        If Not Me.lbTopic.Text = _CurrentNode.Topic Then Me.lbTopic.Text = _CurrentNode.Topic

        ' Only indexes present in both the cells and the results are filled; the guards below also
        ' skip cells whose type or value doesn't fit the mode, leaving their old text.
        Dim CountResult = Math.Min(ResultFlowPanel.Controls.Count, _CurrentNode.Results.Count)
        Dim CurMeasureValue As GalviNor.Units.AMeasure = Nothing
        If _InputMode Then
            Dim txt As TextBox = Nothing
            For Index As Integer = 0 To CountResult - 1
                If Index > ResultFlowPanel.Controls.Count - 1 Then Continue For
                If Index > _CurrentNode.Results.Count - 1 Then Continue For
                If Not (TypeOf _CurrentNode.Results(Index) Is GalviNor.Units.AMeasure) Then Continue For
                If Not (TypeOf ResultFlowPanel.Controls(Index) Is TextBox) Then Continue For
                CurMeasureValue = CType(_CurrentNode.Results(Index), GalviNor.Units.AMeasure)
                txt = ResultFlowPanel.Controls(Index)
                Select Case True
                    Case TypeOf CurMeasureValue Is GalviNor.Units.VolumeFlowGas
                        txt.Text = FormatNumber(DirectCast(CurMeasureValue, GalviNor.Units.VolumeFlowGas).Value(CType(CurrentUnit, GalviNor.Units.AMeasure.Unit)), _CurrentNode.DecimalPrecision, Nothing)
                    Case TypeOf CurMeasureValue Is GalviNor.Units.VolumeFlowLiquid
                        txt.Text = FormatNumber(DirectCast(CurMeasureValue, GalviNor.Units.VolumeFlowLiquid).Value(CurrentUnit), _CurrentNode.DecimalPrecision, Nothing)
                    Case Else
                        txt.Text = FormatNumber(CurMeasureValue.Value(CurrentUnit), _CurrentNode.DecimalPrecision, Nothing)
                End Select

                txt.Width = Me.ResultsWidth
                ' The index in Tag identifies the cell in ValueChanged; a text box without a Tag
                ' raises nothing.
                txt.Tag = Index

            Next
        Else
            Dim lbl As Label = Nothing
            For Index As Integer = 0 To CountResult - 1
                If Index > ResultFlowPanel.Controls.Count - 1 Then Continue For
                If Index > _CurrentNode.Results.Count - 1 Then Continue For
                If Not (TypeOf _CurrentNode.Results(Index) Is GalviNor.Units.AMeasure) Then Continue For
                If Not (TypeOf ResultFlowPanel.Controls(Index) Is Label) Then Continue For
                CurMeasureValue = CType(_CurrentNode.Results(Index), GalviNor.Units.AMeasure)
                lbl = ResultFlowPanel.Controls(Index)
                Select Case True
                    Case TypeOf CurMeasureValue Is GalviNor.Units.VolumeFlowGas
                        lbl.Text = FormatNumber(DirectCast(CurMeasureValue, GalviNor.Units.VolumeFlowGas).Value(CType(CurrentUnit, GalviNor.Units.AMeasure.Unit)), _CurrentNode.DecimalPrecision, Nothing)
                    Case TypeOf CurMeasureValue Is GalviNor.Units.VolumeFlowLiquid
                        lbl.Text = FormatNumber(DirectCast(CurMeasureValue, GalviNor.Units.VolumeFlowLiquid).Value(CurrentUnit), _CurrentNode.DecimalPrecision, Nothing)
                    Case Else
                        lbl.Text = FormatNumber(CurMeasureValue.Value(CurrentUnit), _CurrentNode.DecimalPrecision, Nothing)

                End Select
                lbl.Width = Me.ResultsWidth

            Next
        End If
        ' Selects the node's unit symbol in the combobox so that the box reflects the node after
        ' formatting.
        UcCoolUnit.ComboBox1.SelectedItem = _CurrentNode.UnitSymbol
        Me.UcCoolUnit.Visible = _CurrentNode.UnitVisible
    End Sub

    ''' <summary>
    ''' Copies string results into existing cells by index and shows the unit symbol as read-only
    ''' button text, so the unit can't be changed in this mode.
    ''' </summary>
    Private Sub DisplayInStringMode()
        If _CurrentNode Is Nothing Then Exit Sub

        Me.lbTopic.Text = _CurrentNode.Topic

        Me.UcCoolUnit.Button.Text = _CurrentNode.UnitSymbol

        Dim CountResult = Math.Min(ResultFlowPanel.Controls.Count, _CurrentNode.Results.Count)
        If _InputMode Then
            Dim txt As TextBox = Nothing

            For Index As Integer = 0 To CountResult - 1
                If Index > ResultFlowPanel.Controls.Count - 1 Then Continue For
                If Index > _CurrentNode.Results.Count - 1 Then Continue For
                If Not (TypeOf _CurrentNode.Results(Index) Is String) Then Continue For
                If Not (TypeOf ResultFlowPanel.Controls(Index) Is TextBox) Then Continue For
                txt = ResultFlowPanel.Controls(Index)
                txt.Text = CStr(_CurrentNode.Results(Index))
                txt.Width = Me.ResultsWidth
                txt.Tag = Index
            Next
        Else
            Dim lbl As Label = Nothing
            For Index As Integer = 0 To CountResult - 1
                If Index > ResultFlowPanel.Controls.Count - 1 Then Continue For
                If Index > _CurrentNode.Results.Count - 1 Then Continue For
                If Not (TypeOf _CurrentNode.Results(Index) Is String) Then Continue For
                If Not (TypeOf ResultFlowPanel.Controls(Index) Is Label) Then Continue For
                lbl = ResultFlowPanel.Controls(Index)
                lbl.Text = CStr(_CurrentNode.Results(Index))
                lbl.Width = Me.ResultsWidth
            Next
        End If
        Me.UcCoolUnit.Visible = Me._CurrentNode.UnitVisible
        Me.UcCoolUnit.ReadOnly = True
    End Sub

    ''' <summary>
    ''' The hand cursor appears only when the node has children, which is when a click can expand or
    ''' collapse the line.
    ''' </summary>
    Private Sub LineOver(ByVal IsOver As Boolean)
        _IsResizing = True
        Dim Cursor As Windows.Forms.Cursor
        If IsOver Then
            Cursor = Windows.Forms.Cursors.Hand
        Else
            Cursor = Windows.Forms.Cursors.Default
        End If
        If _CurrentNode Is Nothing Then Exit Sub
        If _CurrentNode.Nodes.Count > 0 Then
            System.Windows.Forms.Cursor.Current = Cursor
            Me.Cursor = Cursor
            lbTopic.Cursor = Cursor
            UcCoolUnit.Cursor = Cursor
            ResultFlowPanel.Cursor = Cursor
        End If
        _IsResizing = False
    End Sub

    ''' <summary>
    ''' A nonzero link area marks the topic as a link; LinkLabel_Click tests this length to decide
    ''' whether to raise LinkClicked.
    ''' </summary>
    Private Sub CustomizeLinkLabel(ByRef Label As LinkLabel, ByVal IsLink As Boolean)
        If IsLink Then
            Label.LinkArea = New LinkArea(0, Label.Width)
        Else
            Label.LinkArea = New LinkArea(0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Shadows rather than overrides, so the flag changes only through a reference typed as
    ''' ucVariableLineNode, as Display's child update uses.
    ''' </summary>
    Public Shadows Sub SuspendLayout()
        _IsPerformingLayout = False
        MyBase.SuspendLayout()
    End Sub

    ''' <summary>
    ''' Setting the flag before Display lets the queued changes render in a single pass when
    ''' performLayout is True.
    ''' </summary>
    Public Shadows Sub ResumeLayout(Optional ByVal performLayout As Boolean = False)
        _IsPerformingLayout = True
        If performLayout Then Display()
        MyBase.ResumeLayout(performLayout)
    End Sub

#Region " Event handler "
    ''' <summary>
    ''' A click on a linked topic first raises LinkClicked and then also toggles expansion; lines
    ''' without children only get focus.
    ''' </summary>
    Private Sub ExpandCollapse_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.LinkLabel_Click(sender, e)
        Me.Focus()
        If _CurrentNode Is Nothing Then Exit Sub
        If _CurrentNode.Nodes.Count <= 0 Then Exit Sub
        If _IsExpanded Then
            _IsExpanded = False
            cmdExpandCollapse.Image = My.Resources.ImagesIcone.Plus
        Else
            _IsExpanded = True
            cmdExpandCollapse.Image = My.Resources.ImagesIcone.Minus
        End If
        Display()
    End Sub

    ''' <summary>
    ''' Raised whenever a text box loses focus after validation, even if its text didn't change.
    ''' </summary>
    Private Sub txtResult_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If TypeOf sender Is TextBox Then
            Dim txt As TextBox = sender
            If txt.Tag Is Nothing Then Exit Sub

            RaiseEvent ValueChanged(Me, New ValueChangedArgs(txt.Text, txt.Tag))
        End If
    End Sub

    ''' <summary>
    ''' Enter raises ValueChanged at once; leaving the box later raises it again through Validated
    ''' with the same text.
    ''' </summary>
    Private Sub txtResult_KeyPressed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If TypeOf sender Is TextBox Then
            Dim txt As TextBox = sender
            If txt.Tag Is Nothing Then Exit Sub
            If e.KeyChar.Equals(ChrW(Keys.Return)) Then
                RaiseEvent ValueChanged(Me, New ValueChangedArgs(txt.Text, txt.Tag))
            End If
        End If
    End Sub

    Private Sub LinkLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf sender Is LinkLabel Then
            Dim sender2 As LinkLabel = sender
            If sender2.LinkArea.Length > 0 Then
                RaiseEvent LinkClicked(sender2.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Forwards link clicks from child lines, so a handler on the top line receives clicks from the
    ''' whole tree.
    ''' </summary>
    Private Sub LinkLabel_Clicked(ByVal Name As String)
        RaiseEvent LinkClicked(Name)
    End Sub

    Private Sub On_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        LineOver(True)
    End Sub

    Private Sub On_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        LineOver(False)
    End Sub

    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        MyBase.OnLeave(e)

    End Sub
    ''' <summary>
    ''' Painting is skipped while Display or LineOver is running, which avoids drawing a half-built
    ''' row.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        If _IsDisplaying Then Exit Sub
        If _IsResizing Then Exit Sub
        MyBase.OnPaint(e)
    End Sub

    ''' <summary>
    ''' Shared by this line's combobox and by child lines; events are dropped while the line is
    ''' suspended.
    ''' </summary>
    Private Sub RaiseUnitChanged(ByVal Unit As Global.GalviNor.Units.AMeasure.Unit, ByVal Tag As Integer)
        If Not _IsPerformingLayout Then Exit Sub
        RaiseEvent UnitChanged(Unit, Tag)
    End Sub

    ''' <summary>
    ''' Handlers are wired at Load rather than in the constructor, so combobox selections made
    ''' during construction don't raise UnitChanged.
    ''' </summary>
    Private Sub ucVarLineNode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.RemoveEventHandler()
        Me.InitializeEventHandler()
    End Sub
    ''' <summary>
    ''' Ignores changes caused by Display. Otherwise it raises UnitChanged before storing the new
    ''' unit on the node, so handlers still see the old CurrentUnit, and then reformats the
    ''' measures.
    ''' </summary>
    Private Sub Unit_Changed(ByVal sender As Object, ByVal e As EventArgs)
        If _IsDisplaying Then Exit Sub
        If TypeOf UcCoolUnit.ComboBox1.SelectedItem Is AUnit Then
            RaiseUnitChanged(CType(UcCoolUnit.ComboBox1.SelectedItem, AMeasure.Unit), CType(UcCoolUnit.ComboBox1.Tag, Integer))
            _CurrentNode.CurrentUnit = CType(UcCoolUnit.ComboBox1.SelectedItem, AUnit)
        End If
        ' The flag stops the SelectedItem assignment inside DisplayInMeasureMode from re-entering
        ' this handler.
        _IsDisplaying = True
        DisplayInMeasureMode()
        _IsDisplaying = False
    End Sub

#End Region
End Class
End Namespace
