' A WinForms user control that draws one row of a comparison tree: a topic, a unit selector, and
' base, proposed and difference labels. When the row is expanded, it builds one child ucLineNode
' for each child node inside FlowLayoutPanel. Setting Node or any layout property re-runs Display,
' unless the SuspendLayout and ResumeLayout overloads have cleared mboolPerformLayout. Display
' scales and places the labels, reconciles the child controls, then fills the text through
' DisplayInMeasureMode or DisplayInStringMode depending on the node type. Child rows forward
' LinkClicked and UnitChanged to their parent, so the top row reports events for the whole tree.
Namespace BaseFramework.CustomControl
Public Class ucLineNode : Implements GalviNor.Util.Form.IRenderControl

    Public Event CollapseChanged()
    ''' <summary>
    ''' Raised with the Text of a clicked link label in this row, or passed up from any descendant
    ''' row through LinkLabel_Clicked.
    ''' </summary>
    Public Event LinkClicked(ByVal Name As String)
    ''' <summary>
    ''' Raised when a unit is picked in the combo. Tag is the combo's Tag, which InitializeCboUnit
    ''' copies from MeasureLineNode.Tag. Events from child rows are forwarded through
    ''' RaiseUnitChanged and are dropped while this control's layout is suspended.
    ''' </summary>
    Public Event UnitChanged(ByVal Unit As GalviNor.Units.AMeasure.Unit, ByVal Tag As Integer)

#Region "Field"
    ''' <summary>
    ''' Node shown by this row. The Topic and DecimalPrecision accessors create an empty
    ''' MeasureLineNode if none is set, and the Unit accessors create a StringLineNode.
    ''' </summary>
    Private mobjNode As AbstractLineNode
    ''' <summary>
    ''' Layout distances are unscaled pixels that Display multiplies by the DPI ratios. With the
    ''' defaults and a ratio of 1, base starts at x 275, proposed at 275+93+5 = 373, and difference
    ''' at 373+93+5 = 471.
    ''' </summary>
    Private mintTopicLeftMargin As Integer = 15
    Private mintTxtBoxWidth As Integer = 93
    Private mintTxtBoxHeight As Integer = 20
    Private mintUnitWidth As Integer = 55
    Private mintSpaceBetweenTxtBox As Integer = 5
    Private mintBaseLeftMargin As Integer = 275
    Private mintUnitLeftMargin As Integer = 235
    Private mobjTxtBoxBackColor As Color = SystemColors.ControlText
    Private mboolDifferenceVisible As Boolean = True
    Private mboolIsExpanded As Boolean = False
    Private menumUnitStyle As UnitStyle = UnitStyle.Button
    ''' <summary>
    ''' True for the whole of Display. While it is set, OnPaint skips drawing and Unit_Changed
    ''' ignores the combo events caused by setting SelectedItem in code.
    ''' </summary>
    Private mboolIsDisplaying As Boolean = False
    ''' <summary>
    ''' Set only while LineOver changes the cursors, so that OnPaint skips drawing during those
    ''' changes.
    ''' </summary>
    Private mboolIsResizing As Boolean = False
    Private mobjHighLightManager As GalviNor.Util.Form.HighlightManager
    ''' <summary>
    ''' False between SuspendLayout and ResumeLayout. While it is false, property setters skip
    ''' Display and RaiseUnitChanged drops events.
    ''' </summary>
    Private mboolPerformLayout As Boolean = True
    Private mobjColorTheme As GalviNor.Util.Form.ColorThemeType = GalviNor.Util.Form.ColorThemeType.Default
    ''' <summary>
    ''' DPI scale factors used by Display. They stay 1 unless IsCalculatingDPIOffSet is set to True.
    ''' </summary>
    Private _RatioX As Single = 1
    Private _RatioY As Single = 1
    Private _IsCalculatingOffSet As Boolean = False
#End Region

#Region "Properties"
    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Node() As AbstractLineNode
        Get
            Return mobjNode
        End Get
        Set(ByVal Value As AbstractLineNode)
            ' A null node is replaced by an empty MeasureLineNode, so Display and the other
            ' members can read mobjNode without null checks.
            If Value Is Nothing Then Value = New MeasureLineNode("")
            mobjNode = Value
            If mboolPerformLayout Then Display()
            ' The unit combo is refilled after Display here, and InitializeCboUnit does not redraw
            ' the values itself.
            InitializeCboUnit()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(15), _
    System.ComponentModel.Description("Indentation du topic"), _
    System.ComponentModel.Category("Look and feel")> _
    Public Property TopicLeftMargin() As Integer
        Get
            Return mintTopicLeftMargin
        End Get
        Set(ByVal Value As Integer)
            mintTopicLeftMargin = Value
            If mboolPerformLayout Then Display()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(93), _
    System.ComponentModel.Description("Largeur des textboxs base, proposed et difference"), _
    System.ComponentModel.Category("Look and feel")> _
    Public Property TxtBoxWidth() As Integer
        Get
            Return mintTxtBoxWidth
        End Get
        Set(ByVal Value As Integer)
            mintTxtBoxWidth = Value
            If mboolPerformLayout Then Display()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(55), _
    System.ComponentModel.Description("Largeur du bouton des units"), _
    System.ComponentModel.Category("Look and feel")> _
    Public Property UnitWidth() As Integer
        Get
            Return mintUnitWidth
        End Get
        Set(ByVal Value As Integer)
            mintUnitWidth = Value

            ' Resizes the unit control only when both dimensions are non-zero. Display later
            ' resets the width to the DPI-scaled value and keeps the current height.
            If mintUnitWidth <> 0 And mintTxtBoxHeight <> 0 Then
                Me.UcCoolUnit.MinimumSize = New System.Drawing.Size(mintUnitWidth, mintTxtBoxHeight)
                Me.UcCoolUnit.Size = New System.Drawing.Size(mintUnitWidth, mintTxtBoxHeight)
            End If
            If mboolPerformLayout Then Display()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(20), _
    System.ComponentModel.Description("Hauteur des textboxs base, proposed et difference"), _
    System.ComponentModel.Category("Look and feel")> _
    Public Property TxtBoxHeight() As Integer
        Get
            Return mintTxtBoxHeight
        End Get
        Set(ByVal Value As Integer)
            mintTxtBoxHeight = Value
            If mboolPerformLayout Then Display()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(5), _
    System.ComponentModel.Description("Distance entre les textboxs"), _
    System.ComponentModel.Category("Look and feel")> _
    Public Property SpaceBetweenTxtBox() As Integer
        Get
            Return mintSpaceBetweenTxtBox
        End Get
        Set(ByVal Value As Integer)
            mintSpaceBetweenTxtBox = Value
            If mboolPerformLayout Then Display()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(275), _
    System.ComponentModel.Description("Distance entre le textbox base et la gauche du control"), _
    System.ComponentModel.Category("Look and feel")> _
    Public Property BaseLeftMargin() As Integer
        Get
            Return mintBaseLeftMargin
        End Get
        Set(ByVal Value As Integer)
            mintBaseLeftMargin = Value
            If mboolPerformLayout Then Display()
        End Set
    End Property
    <System.ComponentModel.DefaultValue(235), _
    System.ComponentModel.Description("Distance entre le label unit et la gauche du control"), _
    System.ComponentModel.Category("Look and feel")> _
    Public Property UnitLeftMargin() As Integer
        Get
            Return mintUnitLeftMargin
        End Get
        Set(ByVal Value As Integer)
            mintUnitLeftMargin = Value
            If mboolPerformLayout Then Display()
        End Set
    End Property

    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Content), _
    System.ComponentModel.Description("Couleur de fond des textboxs base, proposed et difference"), _
    System.ComponentModel.Category("Look and feel")> _
    Public Property TxtBoxBackColor() As Color
        Get
            Return mobjTxtBoxBackColor
        End Get
        Set(ByVal Value As Color)
            mobjTxtBoxBackColor = Value
            If mboolPerformLayout Then Display()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(True), _
    System.ComponentModel.Description("Statut visible du textbox difference"), _
    System.ComponentModel.Category("Look and feel")> _
    Public Property DifferenceVisible() As Boolean
        Get
            Return mboolDifferenceVisible
        End Get
        Set(ByVal Value As Boolean)
            mboolDifferenceVisible = Value
            If mboolPerformLayout Then Display()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(True), _
    System.ComponentModel.Description("Apparence des unités, soit de style bouton ou de style label"), _
    System.ComponentModel.Category("Look and feel")> _
    Public Property UnitStyle() As UnitStyle
        Get
            Return menumUnitStyle
        End Get
        Set(ByVal Value As UnitStyle)
            menumUnitStyle = Value
            If mboolPerformLayout Then Display()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(False), _
    System.ComponentModel.Description("Statut expanded ou collapsed du control"), _
    System.ComponentModel.Category("Look and feel")> _
    Public Property IsExpanded() As Boolean
        Get
            Return mboolIsExpanded
        End Get
        Set(ByVal Value As Boolean)
            mboolIsExpanded = Value
            ' Keeps the expand icon in step with the state. ExpandCollapse_Click changes the field
            ' and the icon directly instead of going through this setter.
            If mboolIsExpanded Then
                cmdExpandCollapse.Image = My.Resources.ImagesIcone.Minus
            Else
                cmdExpandCollapse.Image = My.Resources.ImagesIcone.Plus
            End If
            If mboolPerformLayout Then Display()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(""), _
    System.ComponentModel.Description("Topic de la ligne"), _
    System.ComponentModel.Category("Look and feel")> _
    Public Property Topic() As String
        Get
            ' Reading the topic creates an empty MeasureLineNode when no node is set, so this
            ' getter has that side effect.
            If mobjNode Is Nothing Then mobjNode = New MeasureLineNode("")
            Return mobjNode.Topic
        End Get
        Set(ByVal Value As String)
            If mobjNode Is Nothing Then mobjNode = New MeasureLineNode("")
            mobjNode.Topic = Value
            If mboolPerformLayout Then Display()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(""), _
   System.ComponentModel.Description("Unit de la ligne"), _
   System.ComponentModel.Category("Look and feel")> _
    Public Property Unit() As String
        Get
            ' For a StringLineNode the stored text is returned. For a MeasureLineNode the selected
            ' unit's Symbol is returned, or an empty string when no unit is chosen. Any other node
            ' type also gives an empty string.
            If mobjNode Is Nothing Then mobjNode = New StringLineNode
            If TypeOf mobjNode Is StringLineNode Then
                Return CType(mobjNode, StringLineNode).Unit
            Else
                If TypeOf mobjNode Is MeasureLineNode Then
                    If CType(mobjNode, MeasureLineNode).Unit IsNot Nothing Then
                        Return CType(mobjNode, MeasureLineNode).Unit.Symbol
                    End If
                End If
                Return ""
            End If
        End Get
        Set(ByVal Value As String)
            If mobjNode Is Nothing Then mobjNode = New StringLineNode
            ' Only a StringLineNode takes the text. A measure node's unit changes only through the
            ' combo.
            If TypeOf mobjNode Is StringLineNode Then
                CType(mobjNode, StringLineNode).Unit = Value
            End If
            If mboolPerformLayout Then Display()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(1), _
    System.ComponentModel.Description("Nombre de chiffre après la virgule"), _
    System.ComponentModel.Category("Look and feel")> _
    Public Property DecimalPrecision() As Integer
        Get
            If mobjNode Is Nothing Then mobjNode = New MeasureLineNode("")
            Return mobjNode.DecimalPrecision
        End Get
        Set(ByVal Value As Integer)
            If mobjNode Is Nothing Then mobjNode = New MeasureLineNode("")
            mobjNode.DecimalPrecision = Value
            If mboolPerformLayout Then Display()
        End Set
    End Property
    ''' <summary>
    ''' Permet de calculer la valeur de l'élargeur des textbox à appliquer dans le cas ou
    ''' il y aurait un changement de mise à l'échelle de l'affichage windows
    ''' </summary>
    ''' <value>True ou false</value>
    ''' <returns>True ou False</returns>
    ''' <remarks></remarks>
    Public Property IsCalculatingDPIOffSet() As Boolean
        Get
            Return _IsCalculatingOffSet
        End Get
        Set(ByVal Value As Boolean)
            _IsCalculatingOffSet = Value
            ' The ratio is the screen DPI divided by 96. At 144 DPI it is 1.5, so a TxtBoxWidth of
            ' 93 becomes CInt(139.5) = 140. The setter does not call Display, so new ratios take
            ' effect on the next Display.
            If _IsCalculatingOffSet = True Then
                Dim g As Graphics = Me.CreateGraphics()
                _RatioX = (g.DpiX / 96)
                _RatioY = (g.DpiY / 96)
                g.Dispose()
            Else
                _RatioX = 1
                _RatioY = 1
            End If
        End Set
    End Property

#End Region

#Region "New"
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' Double buffering and user painting reduce flicker while Display moves many labels.
        ' OnPaint builds on this by skipping drawing during updates.
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or _
           ControlStyles.AllPaintingInWmPaint Or _
           ControlStyles.UserPaint, True)
        cmdExpandCollapse.Image = My.Resources.ImagesIcone.Plus
        mobjHighLightManager = New GalviNor.Util.Form.HighlightManager

        UcCoolUnit.Visible = True

        ' In a new instance this flag still holds its initial False, so the ratios start at 1
        ' until IsCalculatingDPIOffSet is set.
        If _IsCalculatingOffSet = True Then
            Dim g As Graphics = Me.CreateGraphics()
            _RatioX = (g.DpiX / 96)
            _RatioY = (g.DpiY / 96)
        Else
            _RatioX = 1
            _RatioY = 1
        End If
        mobjHighLightManager.AddControlToHighlight(panelFirstLine)
    End Sub

    Public Sub New(ByVal Node As AbstractLineNode)
        Me.New()
        If Node Is Nothing Then Node = New MeasureLineNode("")
        mobjNode = Node
        ' This constructor fills the unit combo before the first Display, so the first drawn
        ' values already use the node's unit list.
        InitializeCboUnit()
        Display()
    End Sub

    Public Sub New(ByVal Topic As String, ByVal Unit As String, ByVal Base As String, _
                ByVal Proposed As String, ByVal Difference As String)

        Me.New()
        ' A string row needs no unit list. Its unit text is shown on the unit control's button by
        ' DisplayInStringMode.
        mobjNode = New StringLineNode
        With CType(mobjNode, StringLineNode)
            .Topic = Topic
            .Unit = Unit
            .Base = Base
            .Proposed = Proposed
            .Difference = Difference
        End With
        Display()
    End Sub

    ''' <summary>
    ''' Crée une ligne avec arbre (node)
    ''' </summary>
    ''' <param name="Node">L'abre de donnée</param>
    ''' <param name="TopicIndentation">Espacement entre la gauche du controle et le topic</param>
    ''' <param name="BaseLeftMargin">Espacement entre la gauche du controle et le textbox Base</param>
    ''' <param name="UnitLeftMargin">Espacement entre la gauche du controle et l'unit</param>
    ''' <param name="SpaceBetweenTxtbox">Espace les textbox entre eux</param>
    ''' <param name="TxtboxWidth">Largeur des textboxs Base, Proposed et Difference</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Node As AbstractLineNode, ByVal TopicIndentation As Integer, ByVal BaseLeftMargin As Integer, ByVal UnitLeftMargin As Integer, ByVal SpaceBetweenTxtbox As Integer, ByVal TxtboxWidth As Integer)

        Me.New(Node)
        ' Me.New(Node) has already displayed once with the default margins. Assigning the fields
        ' directly skips the per-setter Display calls, and the single Display at the end applies
        ' all the values.
        mintTopicLeftMargin = TopicIndentation
        mintBaseLeftMargin = BaseLeftMargin
        mintUnitLeftMargin = UnitLeftMargin
        mintSpaceBetweenTxtBox = SpaceBetweenTxtbox
        mintTxtBoxWidth = TxtboxWidth
        Display()

    End Sub

#End Region

    ''' <summary>
    ''' Makes the whole first line act as one hover and click target. Every part switches the cursor
    ''' on hover, and all of them except the unit control toggle expansion on click, so picking a
    ''' unit does not collapse the row.
    ''' </summary>
    Private Sub InitializeEventHandler()
        AddHandler Me.lbTopic.MouseEnter, AddressOf On_MouseEnter
        AddHandler Me.UcCoolUnit.MouseEnter, AddressOf On_MouseEnter
        AddHandler Me.lbBase.MouseEnter, AddressOf On_MouseEnter
        AddHandler Me.lbProposed.MouseEnter, AddressOf On_MouseEnter
        AddHandler Me.lbDifference.MouseEnter, AddressOf On_MouseEnter
        AddHandler Me.cmdExpandCollapse.MouseEnter, AddressOf On_MouseEnter
        AddHandler Me.MouseEnter, AddressOf On_MouseEnter
        AddHandler Me.panelFirstLine.MouseEnter, AddressOf On_MouseEnter

        AddHandler Me.lbTopic.MouseLeave, AddressOf On_MouseLeave
        AddHandler Me.UcCoolUnit.MouseLeave, AddressOf On_MouseLeave
        AddHandler Me.lbBase.MouseLeave, AddressOf On_MouseLeave
        AddHandler Me.lbProposed.MouseLeave, AddressOf On_MouseLeave
        AddHandler Me.lbDifference.MouseLeave, AddressOf On_MouseLeave
        AddHandler Me.cmdExpandCollapse.MouseLeave, AddressOf On_MouseLeave
        AddHandler Me.MouseLeave, AddressOf On_MouseLeave
        AddHandler Me.panelFirstLine.MouseLeave, AddressOf On_MouseLeave

        AddHandler Me.lbTopic.Click, AddressOf ExpandCollapse_Click
        AddHandler Me.lbBase.Click, AddressOf ExpandCollapse_Click
        AddHandler Me.lbProposed.Click, AddressOf ExpandCollapse_Click
        AddHandler Me.lbDifference.Click, AddressOf ExpandCollapse_Click
        AddHandler Me.cmdExpandCollapse.Click, AddressOf ExpandCollapse_Click
        AddHandler Me.Click, AddressOf ExpandCollapse_Click
        AddHandler Me.panelFirstLine.Click, AddressOf ExpandCollapse_Click

        ' A unit change reaches Unit_Changed through the inner combo's SelectedIndexChanged.
        AddHandler Me.UcCoolUnit.ComboBox1.SelectedIndexChanged, AddressOf Unit_Changed

    End Sub

    ''' <summary>
    ''' Removes exactly the handlers that InitializeEventHandler adds. The Load handler calls this
    ''' first so that a repeated Load does not attach them twice; removing a handler that is not
    ''' attached does nothing.
    ''' </summary>
    Private Sub RemoveEventHandler()
        RemoveHandler Me.lbTopic.MouseEnter, AddressOf On_MouseEnter
        RemoveHandler Me.UcCoolUnit.MouseEnter, AddressOf On_MouseEnter
        RemoveHandler Me.lbBase.MouseEnter, AddressOf On_MouseEnter
        RemoveHandler Me.lbProposed.MouseEnter, AddressOf On_MouseEnter
        RemoveHandler Me.lbDifference.MouseEnter, AddressOf On_MouseEnter
        RemoveHandler Me.cmdExpandCollapse.MouseEnter, AddressOf On_MouseEnter
        RemoveHandler Me.MouseEnter, AddressOf On_MouseEnter
        RemoveHandler Me.panelFirstLine.MouseEnter, AddressOf On_MouseEnter

        RemoveHandler Me.lbTopic.MouseLeave, AddressOf On_MouseLeave
        RemoveHandler Me.UcCoolUnit.MouseLeave, AddressOf On_MouseLeave
        RemoveHandler Me.lbBase.MouseLeave, AddressOf On_MouseLeave
        RemoveHandler Me.lbProposed.MouseLeave, AddressOf On_MouseLeave
        RemoveHandler Me.lbDifference.MouseLeave, AddressOf On_MouseLeave
        RemoveHandler Me.cmdExpandCollapse.MouseLeave, AddressOf On_MouseLeave
        RemoveHandler Me.MouseLeave, AddressOf On_MouseLeave
        RemoveHandler Me.panelFirstLine.MouseLeave, AddressOf On_MouseLeave

        RemoveHandler Me.lbTopic.Click, AddressOf ExpandCollapse_Click
        RemoveHandler Me.lbBase.Click, AddressOf ExpandCollapse_Click
        RemoveHandler Me.lbProposed.Click, AddressOf ExpandCollapse_Click
        RemoveHandler Me.lbDifference.Click, AddressOf ExpandCollapse_Click
        RemoveHandler Me.cmdExpandCollapse.Click, AddressOf ExpandCollapse_Click
        RemoveHandler Me.Click, AddressOf ExpandCollapse_Click
        RemoveHandler Me.panelFirstLine.Click, AddressOf ExpandCollapse_Click

        RemoveHandler Me.UcCoolUnit.ComboBox1.SelectedIndexChanged, AddressOf Unit_Changed

    End Sub

    ''' <summary>
    ''' Refills the unit combo only for a MeasureLineNode whose UnitsList is not Nothing. It selects
    ''' the node's current Unit, or the first unit when none is set. With an empty list the combo is
    ''' cleared and left without a selection, and its Tag is still updated.
    ''' </summary>
    Private Sub InitializeCboUnit()

        If mobjNode Is Nothing Then Return

        If TypeOf mobjNode Is MeasureLineNode Then
            With CType(mobjNode, MeasureLineNode)
                If .UnitsList Is Nothing Then Return
                Me.UcCoolUnit.ComboBox1.Items.Clear()
                ' The Tag is copied so that Unit_Changed can report it with CInt(Tag) as the
                ' UnitChanged tag.
                Me.UcCoolUnit.ComboBox1.Tag = CType(mobjNode, MeasureLineNode).Tag
                If .UnitsList.Count > 0 Then

                    For Each unit As GalviNor.Units.AUnit In .UnitsList
                        Me.UcCoolUnit.ComboBox1.Items.Add(unit)
                    Next
                    ' mboolIsDisplaying is false here, so once the Load handlers are attached,
                    ' changing SelectedItem fires Unit_Changed. That can raise UnitChanged and
                    ' write the selection back into the node's Unit.
                    If .Unit Is Nothing Then
                        Me.UcCoolUnit.ComboBox1.SelectedItem = .UnitsList(0)
                    Else
                        Me.UcCoolUnit.ComboBox1.SelectedItem = .Unit
                    End If
                End If
            End With
        End If

    End Sub


#Region "IChangeRender"

    ''' <summary>
    ''' The theme is stored so that every Display reapplies it at its end, including to child rows
    ''' created after the theme was chosen.
    ''' </summary>
    Public Sub ChangeRender(ByVal Theme As GalviNor.Util.Form.ColorThemeType) Implements GalviNor.Util.Form.IRenderControl.ChangeRender

        Me.mobjColorTheme = Theme
        Me.UcCoolUnit.ChangeRender(Theme)
        GalviNor.Util.Form.ColorTheme.ApplyThemeTo(FlowLayoutPanel, Theme)
    End Sub

#End Region

    Public Sub RefreshControl()

        Display()

    End Sub

    ''' <summary>
    ''' Builds the whole row. It sizes and places the labels, sets link and visibility states, adds,
    ''' updates or removes child rows, fills in the values, and then reapplies the theme.
    ''' mboolIsDisplaying stays set throughout, so painting and combo events are ignored until the
    ''' end.
    ''' </summary>
    Private Sub Display()

        If mobjNode Is Nothing Then Return
        mboolIsDisplaying = True

        ' The expand button appears only when the node has children.
        If mobjNode.Nodes.Count > 0 Then
            cmdExpandCollapse.Visible = True
        Else
            cmdExpandCollapse.Visible = False
        End If

        panelFirstLine.MinimumSize = Me.MinimumSize
        ' Each label is resized only when its current size differs from the scaled size, which
        ' avoids needless relayout on repeated Display calls.
        If lbBase.Width <> mintTxtBoxWidth * _RatioY Or lbBase.Height <> mintTxtBoxHeight * _RatioX Then
            lbBase.Size = New System.Drawing.Size(CInt(mintTxtBoxWidth * _RatioY), CInt(mintTxtBoxHeight * _RatioX))
        End If
        If lbProposed.Width <> mintTxtBoxWidth * _RatioY Or lbProposed.Height <> mintTxtBoxHeight * _RatioX Then
            lbProposed.Size = New System.Drawing.Size(CInt(mintTxtBoxWidth * _RatioY), CInt(mintTxtBoxHeight * _RatioX))
        End If
        If lbDifference.Width <> mintTxtBoxWidth * _RatioY Or lbDifference.Height <> mintTxtBoxHeight * _RatioX Then
            lbDifference.Size = New System.Drawing.Size(CInt(mintTxtBoxWidth * _RatioY), CInt(mintTxtBoxHeight * _RatioX))
        End If
        Me.UcCoolUnit.MinimumSize = New System.Drawing.Size(CInt(mintUnitWidth * _RatioY), Me.UcCoolUnit.Height)
        Me.UcCoolUnit.Size = New System.Drawing.Size(CInt(mintUnitWidth * _RatioY), Me.UcCoolUnit.Height)
        lbTopic.Location = New System.Drawing.Point(CInt(mintTopicLeftMargin * _RatioY), lbTopic.Top)
        Me.UcCoolUnit.Location = New System.Drawing.Point(CInt(mintUnitLeftMargin * _RatioY), Me.UcCoolUnit.Top)
        Dim centerlocation As Point
        centerlocation = GalviNor.Util.UtilModule.CalculateCenterPosition(Me.UcCoolUnit.Size, Me.UcCoolUnit.Size)

        lbBase.Location = New System.Drawing.Point(CInt(mintBaseLeftMargin * _RatioY), lbBase.Top)
        ' Proposed and difference are chained from the previous label's right edge plus the scaled
        ' gap, so changing TxtBoxWidth shifts both of them.
        lbProposed.Location = New System.Drawing.Point(CInt(lbBase.Left + lbBase.Width + mintSpaceBetweenTxtBox * _RatioY), lbProposed.Top)
        lbDifference.Location = New System.Drawing.Point(CInt(lbProposed.Left + lbProposed.Width + mintSpaceBetweenTxtBox * _RatioY), lbDifference.Top)

        ' The expand button sits 15 unscaled pixels left of the topic. Each child level adds 15 to
        ' TopicLeftMargin, so at depth two the topic is at 30 and the button at 15.
        cmdExpandCollapse.Location = New System.Drawing.Point(CInt((mintTopicLeftMargin - 15) * _RatioY), cmdExpandCollapse.Top)

        ' A label acts as a link only when the node flags it. The difference label is never a
        ' link.
        CustomizeLinkLabel(lbTopic, mobjNode.TopicLinked)
        CustomizeLinkLabel(lbBase, mobjNode.BaseLinked)
        CustomizeLinkLabel(lbProposed, mobjNode.ProposedLinked)

        CustomizeLinkLabel(lbDifference, False)

        lbTopic.Visible = mobjNode.TopicVisible
        Me.UcCoolUnit.Visible = mobjNode.UnitVisible
        lbBase.Visible = mobjNode.BaseVisible
        lbProposed.Visible = mobjNode.ProposedVisible
        ' The difference shows only when both the node and the DifferenceVisible property allow
        ' it.
        lbDifference.Visible = mobjNode.DifferenceVisible And mboolDifferenceVisible


        ' Layout of the child panel is paused while child rows are reconciled, so adding or
        ' updating several of them does not relayout after each one.
        FlowLayoutPanel.SuspendLayout()
        If mboolIsExpanded Then

            If Not FlowLayoutPanel.AutoSize Then FlowLayoutPanel.AutoSize = True
            Dim ucnode As ucLineNode = Nothing

            For Each node As AbstractLineNode In mobjNode.Nodes

                ' Child rows are matched by the control name Topic plus the cleaned UnitType. A
                ' node whose name already exists updates that control instead of adding a new one.
                If FlowLayoutPanel.Controls.ContainsKey(node.Topic & GalviNor.Util.UtilModule.RemoveSpecialCarac(node.UnitType)) Then

                    For Each ctrl As Control In FlowLayoutPanel.Controls
                        If ctrl.Name = node.Topic & GalviNor.Util.UtilModule.RemoveSpecialCarac(node.UnitType) Then
                            If TypeOf ctrl Is ucLineNode Then
                                Dim uc As ucLineNode = CType(ctrl, ucLineNode)
                                ' Suspending the child stops each of the following setters from
                                ' calling Display on it. ResumeLayout then redraws the child once,
                                ' and only if this row is itself performing layout.
                                uc.SuspendLayout()
                                uc.TopicLeftMargin = mintTopicLeftMargin + 15
                                uc.BaseLeftMargin = mintBaseLeftMargin
                                uc.UnitLeftMargin = mintUnitLeftMargin
                                uc.UnitWidth = mintUnitWidth
                                uc.SpaceBetweenTxtBox = mintSpaceBetweenTxtBox
                                uc.TxtBoxWidth = mintTxtBoxWidth
                                uc.Node = node
                                ' Removing before adding keeps exactly one UnitChanged
                                ' subscription on a reused child. The LinkClicked subscription was
                                ' made when the child was created.
                                RemoveHandler uc.UnitChanged, AddressOf RaiseUnitChanged
                                AddHandler uc.UnitChanged, AddressOf RaiseUnitChanged
                                uc.ResumeLayout(mboolPerformLayout)
                                Exit For
                            End If
                        End If

                    Next

                Else
                    ' The child row is indented 15 pixels further than this row, and its
                    ' constructor already fills and displays it.
                    ucnode = New ucLineNode(node, mintTopicLeftMargin + 15, mintBaseLeftMargin, mintUnitLeftMargin, mintSpaceBetweenTxtBox, mintTxtBoxWidth)
                    AddHandler ucnode.LinkClicked, AddressOf LinkLabel_Clicked
                    AddHandler ucnode.UnitChanged, AddressOf RaiseUnitChanged
                    FlowLayoutPanel.Controls.Add(ucnode)
                    ' The name is set to the same key that ContainsKey looks up, which is what
                    ' lets the next Display reuse this child.
                    ucnode.Name = node.Topic & GalviNor.Util.UtilModule.RemoveSpecialCarac(node.UnitType)
                    ucnode.MaximumSize = Me.MaximumSize
                    ucnode.MinimumSize = Me.MinimumSize
                    ' The child's unit control gets a fixed unscaled height of 21, scaled by the
                    ' DPI ratio.
                    ucnode.UcCoolUnit.Size = New System.Drawing.Size(CInt(mintUnitWidth * _RatioY), CInt(21 * _RatioX))
                    ucnode.UcCoolUnit.MinimumSize = New System.Drawing.Size(CInt(mintUnitWidth * _RatioY), CInt(21 * _RatioX))
                End If

            Next

        Else
            ' Collapsing turns off AutoSize and sets the height to 0. This hides the children
            ' without disposing them, so expanding again reuses the same controls.
            If FlowLayoutPanel.AutoSize Then
                FlowLayoutPanel.AutoSize = False
                FlowLayoutPanel.Height = 0
            End If
        End If


        FlowLayoutPanel.ResumeLayout()

        ' Values are filled according to the node type. A node that is neither a MeasureLineNode
        ' nor a StringLineNode keeps the previous label text.
        If TypeOf mobjNode Is MeasureLineNode Then
            DisplayInMeasureMode()
        ElseIf TypeOf mobjNode Is StringLineNode Then
            DisplayInStringMode()
        End If


        ' Removes child rows whose topic is no longer a child of the node, and disposes each one.
        ' The scan starts over after every removal because the collection changes while it is
        ' being enumerated. This runs whether the row is expanded or collapsed.
        Dim boolremoved As Boolean = True
        While boolremoved
            boolremoved = False
            For Each ctrl As Control In FlowLayoutPanel.Controls
                If TypeOf ctrl Is ucLineNode Then
                    Dim uc As ucLineNode = CType(ctrl, ucLineNode)
                    If Not mobjNode.ContainChild(uc.Node.Topic) Then
                        FlowLayoutPanel.Controls.Remove(ctrl)
                        ctrl.Dispose()
                        boolremoved = True
                        Exit For
                    End If
                End If
            Next
        End While

        ChangeRender(mobjColorTheme)
        Me.Refresh()

        mboolIsDisplaying = False
    End Sub

    ''' <summary>
    ''' Converts Base and Proposed into the unit currently selected in the combo. Each label is
    ''' updated only when its value and that unit are both present; otherwise it keeps its old text.
    ''' </summary>
    Private Sub DisplayInMeasureMode()

        If mobjNode Is Nothing Then Return

        If TypeOf mobjNode Is MeasureLineNode Then

            With CType(mobjNode, MeasureLineNode)
                Dim unit As GalviNor.Units.AUnit = Nothing

                If TypeOf UcCoolUnit.ComboBox1.SelectedItem Is GalviNor.Units.AUnit Then
                    unit = CType(UcCoolUnit.ComboBox1.SelectedItem, GalviNor.Units.AUnit)
                End If
                If lbTopic.Text <> mobjNode.Topic Then lbTopic.Text = mobjNode.Topic

                If .Base IsNot Nothing And unit IsNot Nothing Then
                    ' Gas and liquid flows always use DecimalPrecision. Other measures add the
                    ' unit's DecimalPrecisionBonus when VariablePrecision is set, so a precision
                    ' of 1 with a bonus of 2 shows three decimals.
                    If TypeOf .Base Is GalviNor.Units.VolumeFlowGas Then
                        Dim flowgas As GalviNor.Units.VolumeFlowGas = CType(.Base, GalviNor.Units.VolumeFlowGas)
                        lbBase.Text = Util.UtilModule.FormatNumber(flowgas.Value(CType(unit, GalviNor.Units.AMeasure.Unit)), mobjNode.DecimalPrecision)
                    ElseIf TypeOf .Base Is GalviNor.Units.VolumeFlowLiquid Then
                        Dim flowliquid As GalviNor.Units.VolumeFlowLiquid = CType(.Base, GalviNor.Units.VolumeFlowLiquid)
                        lbBase.Text = Util.UtilModule.FormatNumber(flowliquid.Value(unit), mobjNode.DecimalPrecision)
                    Else
                        If .VariablePrecision Then
                            lbBase.Text = Util.UtilModule.FormatNumber(.Base.Value(unit), mobjNode.DecimalPrecision + unit.DecimalPrecisionBonus)
                        Else
                            lbBase.Text = Util.UtilModule.FormatNumber(.Base.Value(unit), mobjNode.DecimalPrecision)
                        End If

                    End If


                End If
                If .Proposed IsNot Nothing And unit IsNot Nothing Then
                    If TypeOf .Proposed Is GalviNor.Units.VolumeFlowGas Then
                        Dim flowgas As GalviNor.Units.VolumeFlowGas = CType(.Proposed, GalviNor.Units.VolumeFlowGas)
                        lbProposed.Text = Util.UtilModule.FormatNumber(flowgas.Value(CType(unit, GalviNor.Units.AMeasure.Unit)), mobjNode.DecimalPrecision)

                    ElseIf TypeOf .Proposed Is GalviNor.Units.VolumeFlowLiquid Then
                        Dim flowliquid As GalviNor.Units.VolumeFlowLiquid = CType(.Proposed, GalviNor.Units.VolumeFlowLiquid)
                        lbProposed.Text = Util.UtilModule.FormatNumber(flowliquid.Value(unit), mobjNode.DecimalPrecision)

                    Else
                        If .VariablePrecision Then
                            lbProposed.Text = Util.UtilModule.FormatNumber(.Proposed.Value(unit), mobjNode.DecimalPrecision + unit.DecimalPrecisionBonus)
                        Else
                            lbProposed.Text = Util.UtilModule.FormatNumber(.Proposed.Value(unit), mobjNode.DecimalPrecision)
                        End If

                    End If
                End If

                ' The difference is always written, and the unit bonus is added only when a unit
                ' is selected and VariablePrecision is set.
                If .VariablePrecision And unit IsNot Nothing Then
                    lbDifference.Text = Util.UtilModule.FormatNumber(.Difference(), mobjNode.DecimalPrecision + unit.DecimalPrecisionBonus)
                Else
                    lbDifference.Text = Util.UtilModule.FormatNumber(.Difference(), mobjNode.DecimalPrecision)
                End If

                ' Re-selects the node's unit in the combo. The resulting SelectedIndexChanged is
                ' ignored because both callers keep mboolIsDisplaying set, so this cannot re-enter
                ' through Unit_Changed.
                If .Unit IsNot Nothing Then
                    UcCoolUnit.ComboBox1.SelectedItem = .Unit

                End If
                Me.UcCoolUnit.Visible = .UnitVisible
                CustomizeLinkLabel(lbBase, mobjNode.BaseLinked)
                CustomizeLinkLabel(lbProposed, mobjNode.ProposedLinked)
                CustomizeLinkLabel(lbDifference, False)

            End With

        End If

    End Sub

    ''' <summary>
    ''' Copies all texts directly from the StringLineNode, shows the unit as the unit control's
    ''' button text, and makes the unit control read-only so it cannot be changed.
    ''' </summary>
    Private Sub DisplayInStringMode()

        If mobjNode Is Nothing Then Return

        If TypeOf mobjNode Is StringLineNode Then

            With CType(mobjNode, StringLineNode)
                lbTopic.Text = .Topic
                Me.UcCoolUnit.Button.Text = .Unit
                lbBase.Text = .Base
                lbProposed.Text = .Proposed
                lbDifference.Text = .Difference
                Select Case Me.menumUnitStyle
                    Case GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
                        Me.UcCoolUnit.Visible = .UnitVisible
                    Case GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Label
                        Me.UcCoolUnit.Visible = .UnitVisible
                End Select
                Me.UcCoolUnit.ReadOnly = True
            End With
        End If

    End Sub

    ''' <summary>
    ''' Shows a hand cursor on hover only for rows with children, since only those rows can expand.
    ''' Rows without children keep their cursors unchanged.
    ''' </summary>
    Private Sub LineOver(ByVal IsOver As Boolean)

        mboolIsResizing = True

        Dim MyCursor As Cursor = Cursors.Default
        If IsOver Then
            MyCursor = Cursors.Hand
        End If
        If mobjNode IsNot Nothing AndAlso mobjNode.Nodes.Count > 0 Then
            Cursor.Current = MyCursor
            Me.Cursor = MyCursor
            lbTopic.Cursor = MyCursor
            Me.UcCoolUnit.Cursor = MyCursor
            lbBase.Cursor = MyCursor
            lbProposed.Cursor = MyCursor
            lbDifference.Cursor = MyCursor
        End If


        mboolIsResizing = False

    End Sub

#Region "Customize LinkLabel"
    ''' <summary>
    ''' A link area of zero length makes the label plain text. LinkLabel_Click relies on the
    ''' non-zero length to decide whether a click counts as a link.
    ''' </summary>
    Private Sub CustomizeLinkLabel(ByRef Label As LinkLabel, ByVal IsLink As Boolean)

        If IsLink Then
            Label.LinkArea = New LinkArea(0, Label.Width)
        Else
            Label.LinkArea = New LinkArea(0, 0)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Clearing mboolPerformLayout makes property setters skip Display and stops UnitChanged
    ''' forwarding until ResumeLayout is called.
    ''' </summary>
    Public Overloads Sub SuspendLayout()
        mboolPerformLayout = False
        MyBase.SuspendLayout()
    End Sub

    ''' <summary>
    ''' Called without an argument, this resumes without redrawing. Passing True runs Display once
    ''' before the base layout resumes.
    ''' </summary>
    Public Overloads Sub ResumeLayout(Optional ByVal performLayout As Boolean = False)
        mboolPerformLayout = True
        If performLayout = True Then Display()
        MyBase.ResumeLayout(performLayout)
    End Sub

#Region "EventHandler"
    ''' <summary>
    ''' The link check runs first, so a click on a linked label both raises LinkClicked and toggles
    ''' expansion. The toggle and the redraw happen only for rows with children.
    ''' </summary>
    Private Sub ExpandCollapse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LinkLabel_Click(sender, e)
        Me.Focus()
        If mobjNode Is Nothing Then Return

        If mobjNode.Nodes.Count > 0 Then
            If mboolIsExpanded Then
                mboolIsExpanded = False
                cmdExpandCollapse.Image = My.Resources.ImagesIcone.Plus
            Else
                mboolIsExpanded = True
                cmdExpandCollapse.Image = My.Resources.ImagesIcone.Minus
            End If
            Display()
        End If


    End Sub

    Private Sub On_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LineOver(True)
    End Sub

    Private Sub On_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LineOver(False)
    End Sub

    ''' <summary>
    ''' Only a LinkLabel with a non-empty link area raises LinkClicked, and its Text is passed as
    ''' the name.
    ''' </summary>
    Private Sub LinkLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If TypeOf sender Is LinkLabel Then
            Dim label As LinkLabel = CType(sender, LinkLabel)
            If label.LinkArea.Length > 0 Then
                RaiseEvent LinkClicked(label.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passes a child row's link click on to this row's subscribers, so a click at any depth
    ''' reaches the top row.
    ''' </summary>
    Private Sub LinkLabel_Clicked(ByVal Name As String)
        RaiseEvent LinkClicked(Name)
    End Sub

    ''' <summary>
    ''' Handlers are attached at Load rather than in the constructor. Removing them first keeps a
    ''' single subscription if Load runs again.
    ''' </summary>
    Private Sub ucLineNode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        RemoveEventHandler()
        InitializeEventHandler()

    End Sub

    ''' <summary>
    ''' Skips drawing while Display or LineOver is changing child controls, which works together
    ''' with double buffering to avoid partial repaints.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        If mboolIsDisplaying Then Return
        If mboolIsResizing Then Return

        MyBase.OnPaint(e)

    End Sub
#End Region

    ''' <summary>
    ''' Used both for this row's own combo and as the handler for child rows. It is gated by this
    ''' row's mboolPerformLayout, so a suspended parent drops its children's events.
    ''' </summary>
    Private Sub RaiseUnitChanged(ByVal Unit As GalviNor.Units.AMeasure.Unit, ByVal Tag As Integer)

        If mboolPerformLayout Then RaiseEvent UnitChanged(Unit, Tag)

    End Sub
    ''' <summary>
    ''' Ignored during Display. For a real unit pick it raises UnitChanged first, then stores the
    ''' unit in the node. It finally redraws only the values, with mboolIsDisplaying set so that the
    ''' combo update inside DisplayInMeasureMode does not trigger this handler again.
    ''' </summary>
    Private Sub Unit_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mboolIsDisplaying Then Return

        If TypeOf UcCoolUnit.ComboBox1.SelectedItem Is GalviNor.Units.AUnit Then
            RaiseUnitChanged(CType(UcCoolUnit.ComboBox1.SelectedItem, GalviNor.Units.AMeasure.Unit), CInt(UcCoolUnit.ComboBox1.Tag))
            With CType(mobjNode, MeasureLineNode)
                .Unit = CType(UcCoolUnit.ComboBox1.SelectedItem, GalviNor.Units.AUnit)
            End With

        End If

        mboolIsDisplaying = True
        DisplayInMeasureMode()
        mboolIsDisplaying = False

    End Sub

    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        MyBase.OnLeave(e)
    End Sub
End Class
End Namespace
