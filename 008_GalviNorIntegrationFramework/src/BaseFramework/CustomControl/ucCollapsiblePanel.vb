' Draws a panel with a coloured title bar that holds a title, four column captions, an icon and
' expand, full-screen and help buttons, and collapses the panel down to that bar or restores it.
' Property setters and event handlers store state in fields and call Display, which rebuilds
' colours, captions, positions, buttons and size from those fields. The constructor must capture
' the designer's caption positions, height and size limits before the first Display runs. Flags
' set during Display stop PanelHeight_Changed and Control_AutoSizeChanged from recording the
' control's own resizes. ChangeRender applies a theme and retints the buttons through
' UpdateButtonColor, and an optional context menu copies the panel's image to the clipboard.
Imports GalviNor.Integration.LanguageResources

Namespace BaseFramework.CustomControl
Public Class ucCollapsiblePanel
    Inherits CustomPanelControl.CustomPanel
    Implements GalviNor.Util.Form.IRenderControl
#Region " Variables "

    ''' <summary>
    ''' Raised by the full-screen button with no arguments; FullScreenClick does nothing else, so
    ''' any resizing is left to the subscribers.
    ''' </summary>
    Public Event FullScreen()
    ''' <summary>
    ''' Raised by the help button, with this panel as sender and EventArgs.Empty as arguments.
    ''' </summary>
    Public Event Show_Help(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Caption texts that Display copies into the header labels; the setters turn Nothing into an
    ''' empty string, so Display can safely call Equals on these fields.
    ''' </summary>
    Private mstrHeaderTitle As String = "Title"
    Private mstrHeaderCol1 As String = "Header1"
    Private mstrHeaderCol2 As String = "Header2"
    Private mstrHeaderCol3 As String = "Header3"
    Private mstrHeaderCol4 As String = "Header4"

    Private mobjIcon As Image

    ''' <summary>
    ''' After any Display this is True whenever mboolIsCollapsible is False, so a panel that cannot
    ''' collapse is shown expanded.
    ''' </summary>
    Private mboolIsExpanded As Boolean = True
    Private mboolIsCollapsible As Boolean = True

    Private mboolShowMaximize As Boolean = False
    Private mboolShowHelp As Boolean = False


    ''' <summary>
    ''' Logical header height in pixels; PanelHeader gets it multiplied by _RatioX, while a
    ''' collapsed panel is sized to this unscaled value.
    ''' </summary>
    Private mintHeaderHeight As Integer = 20

    ''' <summary>
    ''' Caption left offsets, read from the designer layout in the constructor and kept unscaled;
    ''' Display multiplies them by _RatioX each time, so repeated calls never compound the scaling.
    ''' </summary>
    Private mintMarginTitle As Integer

    Private mintMarginCol1 As Integer
    Private mintMarginCol2 As Integer
    Private mintMarginCol3 As Integer
    Private mintMarginCol4 As Integer

    ' Designer tops of the captions, kept unscaled like the margins.
    Private mintTopTitle As Integer
    Private mintTopCol1 As Integer
    Private mintTopCol2 As Integer
    Private mintTopCol3 As Integer
    Private mintTopCol4 As Integer


    Private _IsCalculatingDPIOffSet As Boolean = False
    ''' <summary>
    ''' Scale factors of screen DPI over 96, applied to the caption margins and tops in Display. At
    ''' 120 DPI the ratio is 1.25, and a margin of 10 becomes CInt(12.5) = 12, since CInt rounds
    ''' halves to even.
    ''' </summary>
    Private _RatioX As Single = 1
    Private _RatioY As Single = 1

    ''' <summary>
    ''' Couleur de fond principale de la barre titre
    ''' </summary>
    ''' <remarks></remarks>
    Private mobjHeaderBackColor1 As Color = GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.PANEL_HEADER_COLOR()

    ''' <summary>
    ''' Seconde couleur de fond de la barre titre
    ''' </summary>
    ''' <remarks></remarks>
    Private mobjHeaderBackColor2 As Color = SystemColors.Control

    ''' <summary>
    ''' Couleur de la police du titre
    ''' </summary>
    ''' <remarks></remarks>
    Private mobjHeaderForeColor As Color = Color.White


    ''' <summary>
    ''' Height to return to on expand; it starts as the designer height and is updated by
    ''' PanelHeight_Changed on outside resizes while the panel is expanded.
    ''' </summary>
    Private mintPanelHeight As Integer
    ''' <summary>
    ''' Set only around the part of Display that resizes the panel, so PanelHeight_Changed ignores
    ''' those size changes.
    ''' </summary>
    Private mboolIsExpandingOrCollapsing As Boolean = False
    ''' <summary>
    ''' Records whether AutoSize was turned on from outside Display; only then does Display switch
    ''' AutoSize off before setting the collapsed height and back on before restoring the full
    ''' height.
    ''' </summary>
    Private mboolIsInitialyAutoSizing As Boolean = False
    ''' <summary>
    ''' True for the whole of Display, so Control_AutoSizeChanged ignores the AutoSize switches that
    ''' Display makes itself.
    ''' </summary>
    Private mboolIsDisplaying As Boolean = False
    ' True while the collapsed size limits are applied.
    Private mboolIsCollapsedLayout As Boolean = False
    ' True while the pointer is over the header.
    Private mboolIsHeaderHovered As Boolean = False

    ''' <summary>
    ''' Minimum and maximum sizes saved when the panel collapses and restored on expand, because
    ''' collapsing overwrites both limits.
    ''' </summary>
    Private mobjMinSizeBuffer As Size
    Private mobjMaxSizeBuffer As Size

    ''' <summary>
    ''' Arrow images for the expand button; UpdateButtonColor replaces them with tinted copies
    ''' reloaded from resources, and Display assigns the one that matches the current state.
    ''' </summary>
    Private IMAGE_ARROW_EXPAND As Bitmap = My.Resources.ImagesIcone.white_arrow_expand
    Private IMAGE_ARROW_COLLAPSE As Bitmap = My.Resources.ImagesIcone.white_arrow_collapse
    ' Untinted button images, so each recolor starts from the original.
    Private mobjHelpImage As Image
    Private mobjFullScreenImage As Image

    '' Context menu
    Private mboolCanCopyImage As Boolean = True

    ''' <summary>
    ''' String resource ids passed to ResourcesUtil.GetString for the button tooltips.
    ''' </summary>
    Private Const STR_HELP As Integer = 566
    Private Const STR_COLLAPSE As Integer = 4300
    Private Const STR_MAXIMIZE As Integer = 4301

#End Region

#Region " Constructor "
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        InitializeEventHandler()

        ' Reads the field default, since CanCopyImage cannot have been set yet at this point.
        If mboolCanCopyImage Then
            InitializeContextMenu()
        End If

        Me.Font = GalviNor.Util.Constants.DEFAULT_FONT


        '- Calculate DPI offset
        If _IsCalculatingDPIOffSet Then
            With Me.CreateGraphics
                _RatioX = .DpiX / 96
                _RatioY = .DpiY / 96
            End With
        Else
            _RatioX = 1
            _RatioY = 1
        End If

        '- Set buttons Image
        cmdExpandCollapse.Image = IMAGE_ARROW_COLLAPSE
        ' Keeps the untinted designer images so that each UpdateButtonColor tints the originals
        ' rather than an image that is already tinted.
        Me.mobjHelpImage = cmdHelp.Image
        Me.mobjFullScreenImage = cmdFullScreen.Image

        ' All captures below must happen before the BorderColor assignment further down, whose
        ' setter runs Display; run earlier, Display would lay out with zero margins and tops and
        ' resize the panel to height 0.
        Me.mintPanelHeight = MyBase.Height  '- Get the original Height of this user control.
        Me.mobjIcon = lbHeaderIcon.Image
        Me.mintMarginTitle = lbHeaderTitle.Left
        Me.mintMarginCol1 = lbHeaderCol1.Left
        Me.mintMarginCol2 = lbHeaderCol2.Left
        Me.mintMarginCol3 = lbHeaderCol3.Left
        Me.mintMarginCol4 = lbHeaderCol4.Left
        Me.mintTopTitle = lbHeaderTitle.Top
        Me.mintTopCol1 = lbHeaderCol1.Top
        Me.mintTopCol2 = lbHeaderCol2.Top
        Me.mintTopCol3 = lbHeaderCol3.Top
        Me.mintTopCol4 = lbHeaderCol4.Top

        Me.PanelHeader.BackColor = GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.PANEL_HEADER_COLOR()
        ' Seeds the buffers with the designer limits; the first collapse overwrites them with
        ' whatever limits are current at that moment.
        Me.mobjMinSizeBuffer = New Size(MinimumSize)
        Me.mobjMaxSizeBuffer = New Size(MaximumSize)

        Me.BorderStyle = BorderStyle.FixedSingle
        ' Goes through this class's BorderColor setter, so Display runs here for the first time,
        ' with the panel expanded.
        Me.BorderColor = SystemColors.ControlDarkDark
        MyBase.BorderWidth = 1
        MyBase.GradientMode = CustomPanelControl.LinearGradientMode.Horizontal
        MyBase.CurveMode = CustomPanelControl.CornerCurveMode.BothAngle
        MyBase.Curvature = 10
        MyBase.BackColor = SystemColors.Control
        MyBase.BackColor2 = SystemColors.Control

    End Sub

    ''' <summary>
    ''' Assigns a new ContextMenu holding a single Copy item wired to MenuItem_Copy; after
    ''' construction CanCopyImage calls it only when its value turns True.
    ''' </summary>
    Private Sub InitializeContextMenu()

        Me.ContextMenu = New ContextMenu
        Dim popupMenu1Element1 As MenuItem = New MenuItem("Copy", New EventHandler(AddressOf MenuItem_Copy))

        Me.ContextMenu.MenuItems.Add(popupMenu1Element1)

    End Sub

    ''' <summary>
    ''' Expects a menu to exist, which the CanCopyImage setter ensures by calling this only on a
    ''' change from True to False.
    ''' </summary>
    Private Sub DestroyContextMenu()
        Me.ContextMenu.Dispose()
        Me.ContextMenu = Nothing
    End Sub

    ''' <summary>
    ''' Wires the header buttons, the hand cursor, the double-click toggle on the bar and on every
    ''' caption label, and the size tracking; the icon label gets no double-click handler.
    ''' </summary>
    Private Sub InitializeEventHandler()
        ' Click Event
        AddHandler cmdExpandCollapse.Click, AddressOf ExpandCollapse_Click
        AddHandler cmdFullScreen.Click, AddressOf FullScreenClick
        AddHandler cmdHelp.Click, AddressOf HelpClick

        ' Mouse event
        AddHandler cmdExpandCollapse.MouseEnter, AddressOf Icon_MouseEnter
        AddHandler cmdFullScreen.MouseEnter, AddressOf Icon_MouseEnter
        AddHandler cmdHelp.MouseEnter, AddressOf Icon_MouseEnter

        AddHandler cmdExpandCollapse.MouseLeave, AddressOf Icon_MouseLeave
        AddHandler cmdFullScreen.MouseLeave, AddressOf Icon_MouseLeave
        AddHandler cmdHelp.MouseLeave, AddressOf Icon_MouseLeave

        AddHandler PanelHeader.MouseEnter, AddressOf HeaderPanel_MouseOver
        ' Enter and leave both go to one handler, which tells them apart by toggling
        ' mboolIsHeaderHovered.
        AddHandler PanelHeader.MouseLeave, AddressOf HeaderPanel_MouseOver
        AddHandler PanelHeader.MouseDoubleClick, AddressOf Header_MouseDoubleClick

        AddHandler lbHeaderTitle.MouseDoubleClick, AddressOf Header_MouseDoubleClick
        AddHandler lbHeaderCol1.MouseDoubleClick, AddressOf Header_MouseDoubleClick
        AddHandler lbHeaderCol2.MouseDoubleClick, AddressOf Header_MouseDoubleClick
        AddHandler lbHeaderCol3.MouseDoubleClick, AddressOf Header_MouseDoubleClick
        AddHandler lbHeaderCol4.MouseDoubleClick, AddressOf Header_MouseDoubleClick

        ' Feeds PanelHeight_Changed, which keeps mintPanelHeight current for the next expand.
        AddHandler Me.SizeChanged, AddressOf PanelHeight_Changed
    End Sub

#End Region

#Region " Public Interface "

#Region " Properties "

    ''' <summary>
    ''' Every look-and-feel setter stores its value and calls Display at once, so setting several in
    ''' a row redraws the whole header once per assignment.
    ''' </summary>
    <System.ComponentModel.Description("Titre de la barre"), _
    System.ComponentModel.Category("Look and feel")> _
    Public Property HeaderTitle() As String
        Set(ByVal value As String)
            ' A text read from a string the tables lack (Nothing) shows as none, as a label's does.
            mstrHeaderTitle = If(value, "")
            Display()
        End Set
        Get
            Return mstrHeaderTitle
        End Get
    End Property

    <System.ComponentModel.Description("Titre de la première colonne"), _
    System.ComponentModel.Category("Look and feel")> _
    Public Property HeaderCol1() As String
        Set(ByVal value As String)
            mstrHeaderCol1 = If(value, "")
            Display()
        End Set
        Get
            Return mstrHeaderCol1
        End Get
    End Property

    <System.ComponentModel.Description("Titre de la deuxième colonne"), _
    System.ComponentModel.Category("Look and feel")> _
    Public Property HeaderCol2() As String
        Set(ByVal value As String)
            mstrHeaderCol2 = If(value, "")
            Display()
        End Set
        Get
            Return mstrHeaderCol2
        End Get
    End Property

    <System.ComponentModel.Description("Titre de la troisième colonne"), _
    System.ComponentModel.Category("Look and feel")> _
    Public Property HeaderCol3() As String
        Set(ByVal value As String)
            mstrHeaderCol3 = If(value, "")
            Display()
        End Set
        Get
            Return mstrHeaderCol3
        End Get
    End Property

    <System.ComponentModel.Description("Titre de la quatrième colonne"), _
    System.ComponentModel.Category("Look and feel")> _
    Public Property HeaderCol4() As String
        Set(ByVal value As String)
            mstrHeaderCol4 = If(value, "")
            Display()
        End Set
        Get
            Return mstrHeaderCol4
        End Get
    End Property

    <System.ComponentModel.Description("Icone de la barre"), _
    System.ComponentModel.Category("Look and feel")> _
    Public Property HeaderIcon() As Image
        Set(ByVal value As Image)
            mobjIcon = value
            Display()
        End Set
        Get
            Return mobjIcon
        End Get
    End Property

    <System.ComponentModel.Description("Couleur de fond principale de la barre titre"), _
    System.ComponentModel.Category("Look and feel")> _
    Public Property HeaderBackColor1() As Color
        Set(ByVal value As Color)
            mobjHeaderBackColor1 = value
            Display()
        End Set
        Get
            Return mobjHeaderBackColor1
        End Get
    End Property

    <System.ComponentModel.Description("Deuxième couleur de fond de la barre titre"), _
    System.ComponentModel.Category("Look and feel")> _
    Public Property HeaderBackColor2() As Color
        Set(ByVal value As Color)
            mobjHeaderBackColor2 = value
            Display()
        End Set
        Get
            Return mobjHeaderBackColor2
        End Get
    End Property

    <System.ComponentModel.Description("Couleur du titre"), _
    System.ComponentModel.Category("Look and feel")> _
    Public Property HeaderForeColor() As Color
        Set(ByVal value As Color)
            ' UpdateButtonColor must run before Display so that Display assigns the newly tinted
            ' arrow.
            mobjHeaderForeColor = value
            UpdateButtonColor()
            Display()
        End Set
        Get
            Return mobjHeaderForeColor
        End Get
    End Property

    <System.ComponentModel.Description("Couleur de la bordure"), _
    System.ComponentModel.Category("Look and feel")> _
    Public Overloads Property BorderColor() As Color
        Set(ByVal value As Color)
            MyBase.BorderColor = value
            Display()
        End Set
        Get
            Return MyBase.BorderColor
        End Get
    End Property


    ''' <summary>
    ''' Setting False collapses the panel to its header and True restores the remembered height;
    ''' when IsCollapisble is False, Display turns a False value back into True.
    ''' </summary>
    <System.ComponentModel.Description("Indique si le control est expanded"), _
     System.ComponentModel.Category("Look and feel")> _
    Public Overloads Property IsExpanded() As Boolean
        Set(ByVal value As Boolean)
            mboolIsExpanded = value
            Display()
        End Set
        Get
            Return mboolIsExpanded
        End Get
    End Property

    ''' <summary>
    ''' Turning this off forces the panel expanded, hides the expand button on the next Display and
    ''' disables the header hover effect.
    ''' </summary>
    <System.ComponentModel.Description("Indique si le control peut être collapsable ou non"), _
     System.ComponentModel.Category("Look and feel")> _
    Public Overloads Property IsCollapisble() As Boolean
        Set(ByVal value As Boolean)
            mboolIsCollapsible = value
            Display()
        End Set
        Get
            Return mboolIsCollapsible
        End Get
    End Property

    ''' <summary>
    ''' cmdFullScreen's visibility follows this value on each Display; the button only raises
    ''' FullScreen.
    ''' </summary>
    <System.ComponentModel.Description("Affiche ou non l'icône maximize"), _
    System.ComponentModel.Category("Look and feel")> _
   Public Overloads Property ShowMaximize() As Boolean
        Set(ByVal value As Boolean)
            mboolShowMaximize = value
            Display()
        End Set
        Get
            Return mboolShowMaximize
        End Get
    End Property

    <System.ComponentModel.Description("Affiche ou non l'icône help"), _
    System.ComponentModel.Category("Look and feel")> _
   Public Overloads Property ShowHelp() As Boolean
        Set(ByVal value As Boolean)
            mboolShowHelp = value
            Display()
        End Set
        Get
            Return mboolShowHelp
        End Get
    End Property


    ''' <summary>
    ''' The collapsed panel is sized to the raw value and then held to at least PanelHeader.Height
    ''' by the raised MinimumSize. Example: 20 at ratio 1.25 gives a 25-pixel bar, so the requested
    ''' collapsed height of 20 is clamped up to 25.
    ''' </summary>
    <System.ComponentModel.Description("Hauteur de la barre"), _
    System.ComponentModel.Category("Look and feel")> _
    Public Property HeaderHeight() As Integer
        Set(ByVal value As Integer)
            mintHeaderHeight = value
            Display()
        End Set
        Get
            Return mintHeaderHeight
        End Get
    End Property

    ''' <summary>
    ''' Unscaled offset from the panel's left edge; on the next Display the label's Left becomes
    ''' CInt(value * _RatioX).
    ''' </summary>
    <System.ComponentModel.Description("Distance entre le coin gauche et le titre"), _
    System.ComponentModel.Category("Look and feel")> _
    Public Property MarginTitle() As Integer
        Set(ByVal value As Integer)
            mintMarginTitle = value
            Display()
        End Set
        Get
            Return mintMarginTitle
        End Get
    End Property

    <System.ComponentModel.Description("Distance entre le coin gauche et la col1"), _
    System.ComponentModel.Category("Look and feel")> _
   Public Property MarginCol1() As Integer
        Set(ByVal value As Integer)
            mintMarginCol1 = value
            Display()
        End Set
        Get
            Return mintMarginCol1
        End Get
    End Property

    <System.ComponentModel.Description("Distance entre le coin gauche et la col2"), _
    System.ComponentModel.Category("Look and feel")> _
   Public Property MarginCol2() As Integer
        Set(ByVal value As Integer)
            mintMarginCol2 = value
            Display()
        End Set
        Get
            Return mintMarginCol2
        End Get
    End Property


    <System.ComponentModel.Description("Distance entre le coin gauche et la col3"), _
    System.ComponentModel.Category("Look and feel")> _
   Public Property MarginCol3() As Integer
        Set(ByVal value As Integer)
            mintMarginCol3 = value
            Display()
        End Set
        Get
            Return mintMarginCol3
        End Get
    End Property


    <System.ComponentModel.Description("Distance entre le coin gauche et la col4"), _
    System.ComponentModel.Category("Look and feel")> _
    Public Property MarginCol4() As Integer
        Set(ByVal value As Integer)
            mintMarginCol4 = value
            Display()
        End Set
        Get
            Return mintMarginCol4
        End Get
    End Property

    ''' <summary>
    ''' Acts only on a real change, so repeated True or False assignments never build a second menu
    ''' or dispose a missing one; it does not call Display.
    ''' </summary>
    <System.ComponentModel.Description("Ajoute un menu contextuel pour Copier coller l'image du panel"), _
    System.ComponentModel.Category("Interface")> _
    Public Property CanCopyImage() As Boolean
        Set(ByVal value As Boolean)
            If Not value.Equals(mboolCanCopyImage) Then
                If value Then
                    InitializeContextMenu()
                Else
                    DestroyContextMenu()
                End If
            End If
            mboolCanCopyImage = value

        End Set
        Get
            Return mboolCanCopyImage
        End Get
    End Property

#End Region

#Region " Methods "
    ''' <summary>
    ''' Setting True measures the screen DPI through a temporary Graphics, disposed by Using, and
    ''' stores DPI/96; setting False leaves the last ratios in place. Neither case calls Display, so
    ''' new ratios take effect at the next one.
    ''' </summary>
    Public Property CalculateDPIOffSet() As Boolean
        ' Detect if we need to calculate the DPI offSet or not
        Get
            Return _IsCalculatingDPIOffSet
        End Get
        Set(ByVal value As Boolean)
            _IsCalculatingDPIOffSet = value
            'If CalculateDPIOffSet=true calculate the Ratio of the Dpi in Screen
            If _IsCalculatingDPIOffSet Then
                Using objGraphics As Graphics = Me.CreateGraphics
                    _RatioX = objGraphics.DpiX / 96
                    _RatioY = objGraphics.DpiY / 96
                End Using
            End If
        End Set
    End Property
    ''' <summary>
    ''' Affichage de l'interface
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Display()

        '########################################################################
        '# Initialisation
        '########################################################################

        mboolIsDisplaying = True
        Dim tmpTitle As New Label
        Dim tmpLocation As New Point(0, 0)

        tmpTitle.AutoSize = True

        ' A panel that cannot collapse is drawn expanded whatever IsExpanded was set to.
        If Not mboolIsCollapsible Then mboolIsExpanded = True

        '########################################################################
        '# Affichage des couleurs
        '########################################################################

        Me.PanelHeader.BackColor = mobjHeaderBackColor1
        Me.PanelHeader.BackColor2 = mobjHeaderBackColor2
        Me.PanelHeader.BorderColor = Me.BorderColor

        ' All five captions share the header fore colour, which UpdateButtonColor also uses to
        ' tint the buttons.
        Me.lbHeaderTitle.ForeColor = mobjHeaderForeColor
        Me.lbHeaderCol1.ForeColor = mobjHeaderForeColor
        Me.lbHeaderCol2.ForeColor = mobjHeaderForeColor
        Me.lbHeaderCol3.ForeColor = mobjHeaderForeColor
        Me.lbHeaderCol4.ForeColor = mobjHeaderForeColor

        '########################################################################
        '# Affichage des labels des colonnes
        '########################################################################

        If Not mstrHeaderTitle.Equals(Me.lbHeaderTitle.Text) Then Me.lbHeaderTitle.Text = mstrHeaderTitle
        ' Each caption is written only when it differs, which skips redundant assignments because
        ' Display runs on every property change.
        If Not mstrHeaderCol1.Equals(Me.lbHeaderCol1.Text) Then Me.lbHeaderCol1.Text = mstrHeaderCol1
        If Not mstrHeaderCol2.Equals(Me.lbHeaderCol2.Text) Then Me.lbHeaderCol2.Text = mstrHeaderCol2
        If Not mstrHeaderCol3.Equals(Me.lbHeaderCol3.Text) Then Me.lbHeaderCol3.Text = mstrHeaderCol3
        If Not mstrHeaderCol4.Equals(Me.lbHeaderCol4.Text) Then Me.lbHeaderCol4.Text = mstrHeaderCol4
        Me.lbHeaderTitle.AutoSize = True
        Me.lbHeaderCol1.AutoSize = True
        Me.lbHeaderCol2.AutoSize = True
        Me.lbHeaderCol3.AutoSize = True
        Me.lbHeaderCol4.AutoSize = True

        ' Positions are computed from the unscaled designer values times the ratios, so any number
        ' of Display calls gives the same layout. Example: left 8 and top 3 at ratios of 1.25 give
        ' (10, CInt(3.75)) = (10, 4).
        Me.lbHeaderTitle.Location = New Point(CInt(mintMarginTitle * _RatioX), CInt(mintTopTitle * _RatioY))
        Me.lbHeaderCol1.Location = New Point(CInt(mintMarginCol1 * _RatioX), CInt(mintTopCol1 * _RatioY))
        Me.lbHeaderCol2.Location = New Point(CInt(mintMarginCol2 * _RatioX), CInt(mintTopCol2 * _RatioY))

        Me.lbHeaderCol3.Location = New Point(CInt(mintMarginCol3 * _RatioX), CInt(mintTopCol3 * _RatioY))

        Me.lbHeaderCol4.Location = New Point(CInt(mintMarginCol4 * _RatioX), CInt(mintTopCol4 * _RatioY))
        Me.PanelHeader.Height = CInt(mintHeaderHeight * _RatioX)
        '########################################################################
        '# Affichage de l'icône de la barre
        '########################################################################

        Me.lbHeaderIcon.Image = mobjIcon

        '########################################################################
        '# Affichage des fonctionalité
        '########################################################################

        'Boolean variable which indicate if i Expand or Collapse
        mboolIsExpandingOrCollapsing = True

        ' Expanded: restore AutoSize if the caller used it, restore the size limits saved at
        ' collapse, and set the remembered height while keeping the current width.
        If mboolIsExpanded Then
            If mboolIsInitialyAutoSizing Then MyBase.AutoSize = True 'Set the AutoSize to true if it's the first call of Expand
            ToolTip1.SetToolTip(cmdExpandCollapse, ResourcesUtil.GetString(STR_COLLAPSE))
            If Me.IsCollapisble Then
                cmdExpandCollapse.Image = IMAGE_ARROW_COLLAPSE
            Else
                Me.cmdExpandCollapse.Visible = False

            End If
            ' Both limits come from the values saved at the last collapse, restored once when
            ' leaving the collapsed layout. Copies are assigned so later edits do not share
            ' the buffers.
            If mboolIsCollapsedLayout Then
                Me.MinimumSize = New Size(mobjMinSizeBuffer)
                Me.MaximumSize = New Size(mobjMaxSizeBuffer)
                mboolIsCollapsedLayout = False
            End If
            'Set the size of the panel
            MyBase.Size = New Drawing.Size(MyBase.Width, mintPanelHeight)

        Else
            ' The width is read before anything changes in this branch and reused for the
            ' collapsed size, so only the height is asked to change.
            Dim boolLayout As Integer = MyBase.Width
            If mboolIsInitialyAutoSizing Then MyBase.AutoSize = False 'Set the AutoSize to False if it's the first call of collapse

            ToolTip1.SetToolTip(cmdExpandCollapse, ResourcesUtil.GetString(EXPAND_CAPTION))
            If IsCollapisble Then
                cmdExpandCollapse.Image = IMAGE_ARROW_EXPAND
            Else
                Me.cmdExpandCollapse.Visible = False
            End If
            ' The current limits are saved once per collapse for the next expand. A Size of (0, 0) means no
            ' maximum, and the minimum height is raised to at least the header height.
            If Not mboolIsCollapsedLayout Then
                mobjMinSizeBuffer = New Size(Me.MinimumSize)
                mobjMaxSizeBuffer = New Size(Me.MaximumSize)
                mboolIsCollapsedLayout = True
            End If
            ' Example: a MinimumSize of (100, 0) with a 20-pixel bar becomes (100, 20), while a
            ' minimum of (100, 50) is left as it is.
            If Me.MinimumSize.Height < PanelHeader.Height Then
                Me.MinimumSize = New Size(Me.MinimumSize.Width, PanelHeader.Height)
            End If
            Me.MaximumSize = New Size(0, 0)
            'Set the size of the panel
            MyBase.Size = New Drawing.Size(boolLayout, mintHeaderHeight)

        End If
        ' From here on, size changes count as outside resizes again for PanelHeight_Changed.
        mboolIsExpandingOrCollapsing = False
        ToolTip1.SetToolTip(cmdFullScreen, ResourcesUtil.GetString(STR_MAXIMIZE))
        If Not cmdFullScreen.Visible.Equals(mboolShowMaximize) Then cmdFullScreen.Visible = mboolShowMaximize

        ToolTip1.SetToolTip(cmdHelp, ResourcesUtil.GetString(STR_HELP))
        If Not cmdHelp.Visible.Equals(mboolShowHelp) Then cmdHelp.Visible = mboolShowHelp
        'Exit the Display method
        mboolIsDisplaying = False

        ' Invalidate(True) also repaints the child controls, so the header and its labels show the
        ' new colours and text.
        Invalidate(True)

    End Sub

    ''' <summary>
    ''' Met à jour la couleur pour les icones.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateButtonColor()
        ' Reload the image
        IMAGE_ARROW_EXPAND = My.Resources.ImagesIcone.white_arrow_expand
        ' Reloading from resources before each tint means a colour change starts from the untinted
        ' arrows instead of filtering an image that is already filtered.
        IMAGE_ARROW_COLLAPSE = My.Resources.ImagesIcone.white_arrow_collapse

        ' Set the intended color.
        IMAGE_ARROW_EXPAND = GalviNor.Util.Image.Image.AddColorFilter(IMAGE_ARROW_EXPAND, Me.mobjHeaderForeColor, 255.0F)
        IMAGE_ARROW_COLLAPSE = GalviNor.Util.Image.Image.AddColorFilter(IMAGE_ARROW_COLLAPSE, Me.mobjHeaderForeColor, 255.0F)

        ' Correct the buttons.
        Me.cmdHelp.Image = GalviNor.Util.Image.Image.AddColorFilter(mobjHelpImage, Me.mobjHeaderForeColor, 255.0F)
        ' The expand button itself is not touched here; Display assigns the tinted arrow that
        ' matches the current state.
        Me.cmdFullScreen.Image = GalviNor.Util.Image.Image.AddColorFilter(mobjFullScreenImage, Me.mobjHeaderForeColor, 255.0F)
    End Sub

    ''' <summary>
    ''' Change l'apparence du controle selon le thèmes
    ''' </summary>
    ''' <param name="ColorTheme"></param>
    ''' <remarks></remarks>
    Public Sub ChangeRender(ByVal ColorTheme As GalviNor.Util.Form.ColorThemeType) Implements GalviNor.Util.Form.IRenderControl.ChangeRender
        ' Change the color of the header
        mobjHeaderForeColor = GalviNor.Util.Form.ColorTheme.Heading2_ForeColor(ColorTheme)
        mobjHeaderBackColor1 = GalviNor.Util.Form.ColorTheme.Heading2_BackColor1(ColorTheme)
        mobjHeaderBackColor2 = GalviNor.Util.Form.ColorTheme.Heading2_BackColor2(ColorTheme)
        ' The colours above go straight to the fields so that their setters do not each run
        ' Display; this assignment uses the overriding setter, which runs Display once, and the
        ' final Display call applies the rest.
        Me.BorderColor = GalviNor.Util.Form.ColorTheme.Heading2_BorderColor(ColorTheme)

        ' Change the background of the panel that go behind the header.
        Me.BackColor = GalviNor.Util.Form.ColorTheme.WindowColor(ColorTheme)
        Me.BackColor2 = GalviNor.Util.Form.ColorTheme.WindowColor(ColorTheme)

        ' Change the color of the buttons.
        Call UpdateButtonColor()

        ' Apply the change
        Call Display()
    End Sub
#End Region

#End Region

#Region " Private Events "

    ''' <summary>
    ''' Takes focus, flips the state and leaves the resizing to Display; Header_MouseDoubleClick
    ''' does the same from the bar and the captions.
    ''' </summary>
    Private Sub ExpandCollapse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Focus()
        mboolIsExpanded = Not mboolIsExpanded
        Call Display()
    End Sub

    Private Sub FullScreenClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RaiseEvent FullScreen()
    End Sub

    Private Sub HelpClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RaiseEvent Show_Help(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' For a panel that cannot collapse, Display immediately turns a collapse from here back into
    ''' expanded.
    ''' </summary>
    Private Sub Header_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Focus()
        If mboolIsExpanded Then
            mboolIsExpanded = False
        Else
            mboolIsExpanded = True
        End If
        Call Display()

    End Sub

    Private Sub MenuItem_Copy(ByVal sender As Object, ByVal e As EventArgs)
        CopyImageToClipboard()
    End Sub

    ''' <summary>
    ''' The bitmap has the control's full size, the panel is drawn into its client rectangle, and
    ''' the Using block disposes the bitmap after the clipboard call.
    ''' </summary>
    Private Sub CopyImageToClipboard()
        Using objBitmap As New Bitmap(Width, Height)
            Me.DrawToBitmap(objBitmap, Me.ClientRectangle)
            Clipboard.SetImage(objBitmap)
        End Using
    End Sub
    ''' <summary>
    ''' Size changes made by Display itself are ignored, so the collapsed height never replaces the
    ''' remembered expanded height. Any other resize while the panel is expanded records the new
    ''' height, and the next expand restores it.
    ''' </summary>
    Private Sub PanelHeight_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Example: the panel is expanded at 200 and the user drags it to 260, so 260 is stored;
        ' the collapse to 20 happens under the guard, and the next expand restores 260.
        If mboolIsExpandingOrCollapsing OrElse mboolIsCollapsedLayout Then Exit Sub
        If sender.Equals(Me) Then mintPanelHeight = MyBase.Height

    End Sub

    ''' <summary>
    ''' Cursor.Current changes the pointer at once, and setting the button's own Cursor keeps the
    ''' hand while the pointer stays over it; Icon_MouseLeave undoes both.
    ''' </summary>
    Private Sub Icon_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Hand
        If TypeOf (sender) Is Control Then CType(sender, Control).Cursor = Cursors.Hand
    End Sub

    Private Sub Icon_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        If TypeOf (sender) Is Control Then CType(sender, Control).Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Only AutoSize changes made outside Display are recorded, so Display's own switching during
    ''' collapse and expand does not overwrite the caller's choice.
    ''' </summary>
    Private Sub Control_AutoSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.AutoSizeChanged
        If mboolIsDisplaying Then Exit Sub
        mboolIsInitialyAutoSizing = MyBase.AutoSize
    End Sub

    Private Overloads Sub ucCollapsiblePanel_FullScreen() Handles Me.FullScreen

    End Sub

    ''' <summary>
    ''' Mouse enter shows the two gradient colors swapped, and mouse leave restores the
    ''' original pair. Headers that cannot collapse get no hover effect.
    ''' </summary>
    Private Sub HeaderPanel_MouseOver(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The flag flips on every enter and leave, even when no effect is drawn, so it stays in
        ' step with the pointer if the panel becomes collapsible later.
        mboolIsHeaderHovered = Not mboolIsHeaderHovered
        If Not mboolIsCollapsible Then Exit Sub
        ' The handler is attached only to PanelHeader, so this cast targets the header panel.
        CType(sender, CustomPanelControl.CustomPanel).Cursor = Cursors.Hand
        With CType(sender, CustomPanelControl.CustomPanel)
            If mboolIsHeaderHovered Then
                .BackColor = mobjHeaderBackColor2
                .BackColor2 = mobjHeaderBackColor1
            Else
                .BackColor = mobjHeaderBackColor1
                .BackColor2 = mobjHeaderBackColor2
            End If
            .Invalidate()
        End With
    End Sub

#End Region

End Class
End Namespace
