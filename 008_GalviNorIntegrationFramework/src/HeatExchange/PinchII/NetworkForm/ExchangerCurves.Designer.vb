Namespace HeatExchange.PinchII.NetworkForm
Partial Class ExchangerCurves
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExchangerCurves))
        Me.radioViewSelection = New System.Windows.Forms.RadioButton()
        Me.radioViewAll = New System.Windows.Forms.RadioButton()
        Me.lbSource = New System.Windows.Forms.Label()
        Me.lbDemand = New System.Windows.Forms.Label()
        Me.lstSource = New System.Windows.Forms.ListBox()
        Me.lstDemand = New System.Windows.Forms.ListBox()
        Me.lblXSteps = New System.Windows.Forms.Label()
        Me.tbDTSteps = New System.Windows.Forms.TextBox()
        Me.tbDTMaximum = New System.Windows.Forms.TextBox()
        Me.tbDTMinimum = New System.Windows.Forms.TextBox()
        Me.ToolTipDemand = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanelGraph = New System.Windows.Forms.Panel()
        Me.lbCurveNotAvailable = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboCurveType = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.panelHot = New System.Windows.Forms.Panel()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.panelCold = New System.Windows.Forms.Panel()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmdExport = New System.Windows.Forms.Button()
        Me.rbIncludeUnmatchedEffluent = New System.Windows.Forms.CheckBox()
        Me.PanelCaseAnalysed = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboCaseAnalysed = New System.Windows.Forms.ComboBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.PanelCurveType = New System.Windows.Forms.Panel()
        Me.PanelDTMin = New System.Windows.Forms.Panel()
        Me.UcCoolDTMin = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.tbDTMin = New System.Windows.Forms.TextBox()
        Me.lbDTMin = New System.Windows.Forms.Label()
        Me.PanelDomainInterval = New System.Windows.Forms.Panel()
        Me.cmdFullScreen2 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.panelLegend = New System.Windows.Forms.Panel()
        Me.cmdFullScreen1 = New System.Windows.Forms.PictureBox()
        Me.PanelSourceDemand = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TabSelector = New System.Windows.Forms.TabControl()
        Me.TabExchangers = New System.Windows.Forms.TabPage()
        Me.lstExchangers = New System.Windows.Forms.ListBox()
        Me.TabStreams = New System.Windows.Forms.TabPage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.ToolBar1 = New TD.SandBar.ToolBar()
        Me.cmdResetZoom = New TD.SandBar.ButtonItem()
        Me.cmdPrintPreview = New TD.SandBar.ButtonItem()
        Me.cboCursorLine = New TD.SandBar.ComboBoxItem()
        Me.SandBarManager1 = New TD.SandBar.SandBarManager(Me.components)
        Me.leftSandBarDock = New TD.SandBar.ToolBarContainer()
        Me.rightSandBarDock = New TD.SandBar.ToolBarContainer()
        Me.bottomSandBarDock = New TD.SandBar.ToolBarContainer()
        Me.topSandBarDock = New TD.SandBar.ToolBarContainer()
        Me.PanelGraph.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.PanelCaseAnalysed.SuspendLayout()
        Me.PanelCurveType.SuspendLayout()
        Me.PanelDTMin.SuspendLayout()
        Me.PanelDomainInterval.SuspendLayout()
        CType(Me.cmdFullScreen2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelLegend.SuspendLayout()
        CType(Me.cmdFullScreen1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSourceDemand.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabSelector.SuspendLayout()
        Me.TabExchangers.SuspendLayout()
        Me.TabStreams.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.topSandBarDock.SuspendLayout()
        Me.SuspendLayout()
        '
        'radioViewSelection
        '
        Me.radioViewSelection.AutoSize = True
        Me.radioViewSelection.Location = New System.Drawing.Point(38, 9)
        Me.radioViewSelection.Name = "radioViewSelection"
        Me.radioViewSelection.Size = New System.Drawing.Size(130, 17)
        Me.radioViewSelection.TabIndex = 0
        Me.radioViewSelection.TabStop = True
        Me.radioViewSelection.Text = "View selected streams"
        Me.radioViewSelection.UseVisualStyleBackColor = True
        '
        'radioViewAll
        '
        Me.radioViewAll.AutoSize = True
        Me.radioViewAll.Checked = True
        Me.radioViewAll.Location = New System.Drawing.Point(38, 32)
        Me.radioViewAll.Name = "radioViewAll"
        Me.radioViewAll.Size = New System.Drawing.Size(100, 17)
        Me.radioViewAll.TabIndex = 1
        Me.radioViewAll.TabStop = True
        Me.radioViewAll.Text = "View all streams"
        Me.radioViewAll.UseVisualStyleBackColor = True
        '
        'lbSource
        '
        Me.lbSource.AutoSize = True
        Me.lbSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSource.ForeColor = System.Drawing.Color.Crimson
        Me.lbSource.Location = New System.Drawing.Point(3, 1)
        Me.lbSource.Name = "lbSource"
        Me.lbSource.Size = New System.Drawing.Size(113, 13)
        Me.lbSource.TabIndex = 125
        Me.lbSource.Text = "Hot Streams (Sources)"
        '
        'lbDemand
        '
        Me.lbDemand.AutoSize = True
        Me.lbDemand.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDemand.ForeColor = System.Drawing.Color.Navy
        Me.lbDemand.Location = New System.Drawing.Point(3, 1)
        Me.lbDemand.Name = "lbDemand"
        Me.lbDemand.Size = New System.Drawing.Size(123, 13)
        Me.lbDemand.TabIndex = 124
        Me.lbDemand.Text = "Cold Streams (Demands)"
        '
        'lstSource
        '
        Me.lstSource.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstSource.ForeColor = System.Drawing.Color.Crimson
        Me.lstSource.FormattingEnabled = True
        Me.lstSource.Location = New System.Drawing.Point(6, 17)
        Me.lstSource.Name = "lstSource"
        Me.lstSource.Size = New System.Drawing.Size(194, 199)
        Me.lstSource.TabIndex = 3
        '
        'lstDemand
        '
        Me.lstDemand.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstDemand.ForeColor = System.Drawing.Color.Navy
        Me.lstDemand.FormattingEnabled = True
        Me.lstDemand.Location = New System.Drawing.Point(6, 17)
        Me.lstDemand.Name = "lstDemand"
        Me.lstDemand.Size = New System.Drawing.Size(194, 199)
        Me.lstDemand.TabIndex = 2
        '
        'lblXSteps
        '
        Me.lblXSteps.AutoSize = True
        Me.lblXSteps.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXSteps.Location = New System.Drawing.Point(3, 31)
        Me.lblXSteps.Name = "lblXSteps"
        Me.lblXSteps.Size = New System.Drawing.Size(66, 13)
        Me.lblXSteps.TabIndex = 115
        Me.lblXSteps.Text = "Step interval"
        '
        'tbDTSteps
        '
        Me.tbDTSteps.Location = New System.Drawing.Point(73, 28)
        Me.tbDTSteps.Name = "tbDTSteps"
        Me.tbDTSteps.Size = New System.Drawing.Size(30, 20)
        Me.tbDTSteps.TabIndex = 2
        Me.tbDTSteps.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbDTMaximum
        '
        Me.tbDTMaximum.Location = New System.Drawing.Point(121, 3)
        Me.tbDTMaximum.Name = "tbDTMaximum"
        Me.tbDTMaximum.Size = New System.Drawing.Size(30, 20)
        Me.tbDTMaximum.TabIndex = 1
        Me.tbDTMaximum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbDTMinimum
        '
        Me.tbDTMinimum.Location = New System.Drawing.Point(73, 3)
        Me.tbDTMinimum.Name = "tbDTMinimum"
        Me.tbDTMinimum.Size = New System.Drawing.Size(30, 20)
        Me.tbDTMinimum.TabIndex = 0
        Me.tbDTMinimum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ToolTipDemand
        '
        Me.ToolTipDemand.AutoPopDelay = 30000
        Me.ToolTipDemand.InitialDelay = 500
        Me.ToolTipDemand.ReshowDelay = 100
        '
        'PanelGraph
        '
        Me.PanelGraph.BackColor = System.Drawing.Color.Transparent
        Me.PanelGraph.Controls.Add(Me.lbCurveNotAvailable)
        Me.PanelGraph.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelGraph.Location = New System.Drawing.Point(0, 102)
        Me.PanelGraph.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelGraph.Name = "PanelGraph"
        Me.PanelGraph.Size = New System.Drawing.Size(891, 582)
        Me.PanelGraph.TabIndex = 1
        '
        'lbCurveNotAvailable
        '
        Me.lbCurveNotAvailable.AutoSize = True
        Me.lbCurveNotAvailable.Location = New System.Drawing.Point(288, 269)
        Me.lbCurveNotAvailable.Name = "lbCurveNotAvailable"
        Me.lbCurveNotAvailable.Size = New System.Drawing.Size(98, 13)
        Me.lbCurveNotAvailable.TabIndex = 827
        Me.lbCurveNotAvailable.Text = "Curve not available"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(4, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 811
        Me.Label1.Text = "Curve type"
        '
        'cboCurveType
        '
        Me.cboCurveType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCurveType.DropDownWidth = 158
        Me.cboCurveType.FormattingEnabled = True
        Me.cboCurveType.Items.AddRange(New Object() {"Composite", "Grand composite", "Supertarget hot", "Supertarget cold"})
        Me.cboCurveType.Location = New System.Drawing.Point(87, 0)
        Me.cboCurveType.Name = "cboCurveType"
        Me.cboCurveType.Size = New System.Drawing.Size(121, 21)
        Me.cboCurveType.TabIndex = 0
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Location = New System.Drawing.Point(25, 30)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(74, 13)
        Me.Label26.TabIndex = 821
        Me.Label26.Text = "Pinch location"
        '
        'panelHot
        '
        Me.panelHot.BackColor = System.Drawing.Color.Crimson
        Me.panelHot.Location = New System.Drawing.Point(14, 6)
        Me.panelHot.Name = "panelHot"
        Me.panelHot.Size = New System.Drawing.Size(10, 3)
        Me.panelHot.TabIndex = 816
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Location = New System.Drawing.Point(25, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(76, 13)
        Me.Label25.TabIndex = 818
        Me.Label25.Text = "Hot Composite"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(178, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.Location = New System.Drawing.Point(14, 36)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(10, 3)
        Me.Panel1.TabIndex = 820
        '
        'panelCold
        '
        Me.panelCold.BackColor = System.Drawing.Color.Navy
        Me.panelCold.Location = New System.Drawing.Point(14, 21)
        Me.panelCold.Name = "panelCold"
        Me.panelCold.Size = New System.Drawing.Size(10, 3)
        Me.panelCold.TabIndex = 817
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Location = New System.Drawing.Point(25, 15)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(80, 13)
        Me.Label24.TabIndex = 819
        Me.Label24.Text = "Cold Composite"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.cmdExport)
        Me.Panel2.Controls.Add(Me.rbIncludeUnmatchedEffluent)
        Me.Panel2.Controls.Add(Me.PanelCaseAnalysed)
        Me.Panel2.Controls.Add(Me.FlowLayoutPanel1)
        Me.Panel2.Controls.Add(Me.PanelCurveType)
        Me.Panel2.Controls.Add(Me.PanelDTMin)
        Me.Panel2.Controls.Add(Me.PanelDomainInterval)
        Me.Panel2.Controls.Add(Me.panelLegend)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 26)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1114, 76)
        Me.Panel2.TabIndex = 0
        '
        'cmdExport
        '
        Me.cmdExport.Location = New System.Drawing.Point(968, 5)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(77, 22)
        Me.cmdExport.TabIndex = 829
        Me.cmdExport.Text = "Export"
        Me.cmdExport.UseVisualStyleBackColor = True
        Me.cmdExport.Visible = False
        '
        'rbIncludeUnmatchedEffluent
        '
        Me.rbIncludeUnmatchedEffluent.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rbIncludeUnmatchedEffluent.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.rbIncludeUnmatchedEffluent.Location = New System.Drawing.Point(10, 54)
        Me.rbIncludeUnmatchedEffluent.Name = "rbIncludeUnmatchedEffluent"
        Me.rbIncludeUnmatchedEffluent.Size = New System.Drawing.Size(371, 21)
        Me.rbIncludeUnmatchedEffluent.TabIndex = 2
        Me.rbIncludeUnmatchedEffluent.Text = "Include utility waste heat / Effluent streams"
        Me.rbIncludeUnmatchedEffluent.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rbIncludeUnmatchedEffluent.UseVisualStyleBackColor = True
        '
        'PanelCaseAnalysed
        '
        Me.PanelCaseAnalysed.AutoSize = True
        Me.PanelCaseAnalysed.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelCaseAnalysed.Controls.Add(Me.Label3)
        Me.PanelCaseAnalysed.Controls.Add(Me.cboCaseAnalysed)
        Me.PanelCaseAnalysed.Location = New System.Drawing.Point(3, 3)
        Me.PanelCaseAnalysed.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelCaseAnalysed.Name = "PanelCaseAnalysed"
        Me.PanelCaseAnalysed.Size = New System.Drawing.Size(211, 24)
        Me.PanelCaseAnalysed.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 13)
        Me.Label3.TabIndex = 826
        Me.Label3.Text = "Case analysed"
        '
        'cboCaseAnalysed
        '
        Me.cboCaseAnalysed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCaseAnalysed.DropDownWidth = 158
        Me.cboCaseAnalysed.FormattingEnabled = True
        Me.cboCaseAnalysed.Items.AddRange(New Object() {"Base", "Remaining"})
        Me.cboCaseAnalysed.Location = New System.Drawing.Point(87, 0)
        Me.cboCaseAnalysed.Name = "cboCaseAnalysed"
        Me.cboCaseAnalysed.Size = New System.Drawing.Size(121, 21)
        Me.cboCaseAnalysed.TabIndex = 0
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(10, 3)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(0, 0)
        Me.FlowLayoutPanel1.TabIndex = 828
        '
        'PanelCurveType
        '
        Me.PanelCurveType.AutoSize = True
        Me.PanelCurveType.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelCurveType.Controls.Add(Me.cboCurveType)
        Me.PanelCurveType.Controls.Add(Me.Label1)
        Me.PanelCurveType.Location = New System.Drawing.Point(3, 27)
        Me.PanelCurveType.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelCurveType.Name = "PanelCurveType"
        Me.PanelCurveType.Size = New System.Drawing.Size(211, 24)
        Me.PanelCurveType.TabIndex = 1
        '
        'PanelDTMin
        '
        Me.PanelDTMin.Controls.Add(Me.UcCoolDTMin)
        Me.PanelDTMin.Controls.Add(Me.tbDTMin)
        Me.PanelDTMin.Controls.Add(Me.lbDTMin)
        Me.PanelDTMin.Location = New System.Drawing.Point(607, 0)
        Me.PanelDTMin.Name = "PanelDTMin"
        Me.PanelDTMin.Size = New System.Drawing.Size(318, 51)
        Me.PanelDTMin.TabIndex = 827
        '
        'UcCoolDTMin
        '
        Me.UcCoolDTMin.ColorTheme = GalviNor.Util.Form.ColorThemeType.[Default]
        Me.UcCoolDTMin.ConserveDefaultValue = False
        Me.UcCoolDTMin.DefaultValue = "°C"
        Me.UcCoolDTMin.IgnoreComboBox = False
        Me.UcCoolDTMin.Location = New System.Drawing.Point(211, 3)
        Me.UcCoolDTMin.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolDTMin.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolDTMin.Name = "UcCoolDTMin"
        Me.UcCoolDTMin.ReadOnly = True
        Me.UcCoolDTMin.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolDTMin.TabIndex = 812
        Me.UcCoolDTMin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbDTMin
        '
        Me.tbDTMin.Location = New System.Drawing.Point(268, 3)
        Me.tbDTMin.Name = "tbDTMin"
        Me.tbDTMin.Size = New System.Drawing.Size(47, 20)
        Me.tbDTMin.TabIndex = 0
        Me.tbDTMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbDTMin
        '
        Me.lbDTMin.BackColor = System.Drawing.Color.Transparent
        Me.lbDTMin.Location = New System.Drawing.Point(3, 6)
        Me.lbDTMin.Name = "lbDTMin"
        Me.lbDTMin.Size = New System.Drawing.Size(206, 38)
        Me.lbDTMin.TabIndex = 811
        Me.lbDTMin.Text = "Minimum temperature approach (ΔTmin)"
        '
        'PanelDomainInterval
        '
        Me.PanelDomainInterval.AutoSize = True
        Me.PanelDomainInterval.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelDomainInterval.Controls.Add(Me.cmdFullScreen2)
        Me.PanelDomainInterval.Controls.Add(Me.Label2)
        Me.PanelDomainInterval.Controls.Add(Me.Label4)
        Me.PanelDomainInterval.Controls.Add(Me.tbDTMinimum)
        Me.PanelDomainInterval.Controls.Add(Me.tbDTSteps)
        Me.PanelDomainInterval.Controls.Add(Me.tbDTMaximum)
        Me.PanelDomainInterval.Controls.Add(Me.lblXSteps)
        Me.PanelDomainInterval.Location = New System.Drawing.Point(417, 8)
        Me.PanelDomainInterval.Name = "PanelDomainInterval"
        Me.PanelDomainInterval.Size = New System.Drawing.Size(169, 51)
        Me.PanelDomainInterval.TabIndex = 2
        '
        'cmdFullScreen2
        '
        Me.cmdFullScreen2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFullScreen2.Image = CType(resources.GetObject("cmdFullScreen2.Image"), System.Drawing.Image)
        Me.cmdFullScreen2.Location = New System.Drawing.Point(156, 4)
        Me.cmdFullScreen2.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmdFullScreen2.Name = "cmdFullScreen2"
        Me.cmdFullScreen2.Size = New System.Drawing.Size(9, 9)
        Me.cmdFullScreen2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdFullScreen2.TabIndex = 854
        Me.cmdFullScreen2.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(3, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 852
        Me.Label2.Text = "ΔTmin range"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(105, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(16, 13)
        Me.Label4.TabIndex = 853
        Me.Label4.Text = "to"
        '
        'panelLegend
        '
        Me.panelLegend.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panelLegend.Controls.Add(Me.cmdFullScreen1)
        Me.panelLegend.Controls.Add(Me.Label24)
        Me.panelLegend.Controls.Add(Me.Label25)
        Me.panelLegend.Controls.Add(Me.Label26)
        Me.panelLegend.Controls.Add(Me.Panel1)
        Me.panelLegend.Controls.Add(Me.panelCold)
        Me.panelLegend.Controls.Add(Me.panelHot)
        Me.panelLegend.Location = New System.Drawing.Point(209, 0)
        Me.panelLegend.Name = "panelLegend"
        Me.panelLegend.Size = New System.Drawing.Size(169, 45)
        Me.panelLegend.TabIndex = 822
        '
        'cmdFullScreen1
        '
        Me.cmdFullScreen1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFullScreen1.Image = CType(resources.GetObject("cmdFullScreen1.Image"), System.Drawing.Image)
        Me.cmdFullScreen1.Location = New System.Drawing.Point(156, 4)
        Me.cmdFullScreen1.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmdFullScreen1.Name = "cmdFullScreen1"
        Me.cmdFullScreen1.Size = New System.Drawing.Size(9, 9)
        Me.cmdFullScreen1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdFullScreen1.TabIndex = 831
        Me.cmdFullScreen1.TabStop = False
        '
        'PanelSourceDemand
        '
        Me.PanelSourceDemand.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelSourceDemand.BackColor = System.Drawing.Color.Transparent
        Me.PanelSourceDemand.Controls.Add(Me.GroupBox1)
        Me.PanelSourceDemand.Controls.Add(Me.TabSelector)
        Me.PanelSourceDemand.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelSourceDemand.Location = New System.Drawing.Point(891, 102)
        Me.PanelSourceDemand.Name = "PanelSourceDemand"
        Me.PanelSourceDemand.Size = New System.Drawing.Size(223, 582)
        Me.PanelSourceDemand.TabIndex = 6
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.radioViewSelection)
        Me.GroupBox1.Controls.Add(Me.radioViewAll)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(220, 53)
        Me.GroupBox1.TabIndex = 127
        Me.GroupBox1.TabStop = False
        '
        'TabSelector
        '
        Me.TabSelector.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TabSelector.Controls.Add(Me.TabExchangers)
        Me.TabSelector.Controls.Add(Me.TabStreams)
        Me.TabSelector.Location = New System.Drawing.Point(0, 59)
        Me.TabSelector.Name = "TabSelector"
        Me.TabSelector.SelectedIndex = 0
        Me.TabSelector.Size = New System.Drawing.Size(220, 520)
        Me.TabSelector.TabIndex = 126
        '
        'TabExchangers
        '
        Me.TabExchangers.Controls.Add(Me.lstExchangers)
        Me.TabExchangers.Location = New System.Drawing.Point(4, 22)
        Me.TabExchangers.Name = "TabExchangers"
        Me.TabExchangers.Padding = New System.Windows.Forms.Padding(3)
        Me.TabExchangers.Size = New System.Drawing.Size(212, 494)
        Me.TabExchangers.TabIndex = 0
        Me.TabExchangers.Text = "Exchangers"
        Me.TabExchangers.UseVisualStyleBackColor = True
        '
        'lstExchangers
        '
        Me.lstExchangers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstExchangers.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lstExchangers.FormattingEnabled = True
        Me.lstExchangers.Location = New System.Drawing.Point(3, 3)
        Me.lstExchangers.Name = "lstExchangers"
        Me.lstExchangers.Size = New System.Drawing.Size(206, 488)
        Me.lstExchangers.TabIndex = 3
        '
        'TabStreams
        '
        Me.TabStreams.Controls.Add(Me.SplitContainer1)
        Me.TabStreams.Location = New System.Drawing.Point(4, 22)
        Me.TabStreams.Name = "TabStreams"
        Me.TabStreams.Padding = New System.Windows.Forms.Padding(3)
        Me.TabStreams.Size = New System.Drawing.Size(212, 494)
        Me.TabStreams.TabIndex = 1
        Me.TabStreams.Text = "Streams"
        Me.TabStreams.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Panel1.Controls.Add(Me.lstSource)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lbSource)
        Me.SplitContainer1.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Panel2.Controls.Add(Me.lstDemand)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lbDemand)
        Me.SplitContainer1.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SplitContainer1.Size = New System.Drawing.Size(206, 488)
        Me.SplitContainer1.SplitterDistance = 241
        Me.SplitContainer1.TabIndex = 7
        '
        'ToolBar1
        '
        Me.ToolBar1.Closable = False
        Me.ToolBar1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBar1.DrawActionsButton = False
        Me.ToolBar1.Guid = New System.Guid("24e1d14f-7914-4679-8698-5068a7390276")
        Me.ToolBar1.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.cmdResetZoom, Me.cmdPrintPreview, Me.cboCursorLine})
        Me.ToolBar1.Location = New System.Drawing.Point(2, 0)
        Me.ToolBar1.Movable = False
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.Size = New System.Drawing.Size(1112, 26)
        Me.ToolBar1.Stretch = True
        Me.ToolBar1.TabIndex = 7
        Me.ToolBar1.Text = "ToolBar1"
        '
        'cmdResetZoom
        '
        Me.cmdResetZoom.Text = "Reset zoom"
        '
        'cmdPrintPreview
        '
        Me.cmdPrintPreview.BeginGroup = True
        Me.cmdPrintPreview.Image = CType(resources.GetObject("cmdPrintPreview.Image"), System.Drawing.Image)
        '
        'cboCursorLine
        '
        Me.cboCursorLine.BeginGroup = True
        Me.cboCursorLine.ControlHeight = 21
        Me.cboCursorLine.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCursorLine.Items.AddRange(New Object() {"Horizontal", "Vertical", "None"})
        Me.cboCursorLine.MinimumControlWidth = 50
        Me.cboCursorLine.MinimumSize = 130
        Me.cboCursorLine.Text = "Cursor line:"
        '
        'SandBarManager1
        '
        Me.SandBarManager1.OwnerForm = Nothing
        '
        'leftSandBarDock
        '
        Me.leftSandBarDock.Dock = System.Windows.Forms.DockStyle.Left
        Me.leftSandBarDock.Guid = New System.Guid("e51b9e77-9493-4616-83b8-b8559892f066")
        Me.leftSandBarDock.Location = New System.Drawing.Point(0, 26)
        Me.leftSandBarDock.Manager = Me.SandBarManager1
        Me.leftSandBarDock.Name = "leftSandBarDock"
        Me.leftSandBarDock.Size = New System.Drawing.Size(0, 658)
        Me.leftSandBarDock.TabIndex = 8
        Me.leftSandBarDock.Visible = False
        '
        'rightSandBarDock
        '
        Me.rightSandBarDock.Dock = System.Windows.Forms.DockStyle.Right
        Me.rightSandBarDock.Guid = New System.Guid("7196ac89-792d-4b22-b8e7-3a28fd70ddf0")
        Me.rightSandBarDock.Location = New System.Drawing.Point(1114, 26)
        Me.rightSandBarDock.Manager = Me.SandBarManager1
        Me.rightSandBarDock.Name = "rightSandBarDock"
        Me.rightSandBarDock.Size = New System.Drawing.Size(0, 658)
        Me.rightSandBarDock.TabIndex = 9
        Me.rightSandBarDock.Visible = False
        '
        'bottomSandBarDock
        '
        Me.bottomSandBarDock.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.bottomSandBarDock.Guid = New System.Guid("992238ec-41a1-4999-a9fc-3a7af4f91f1f")
        Me.bottomSandBarDock.Location = New System.Drawing.Point(0, 684)
        Me.bottomSandBarDock.Manager = Me.SandBarManager1
        Me.bottomSandBarDock.Name = "bottomSandBarDock"
        Me.bottomSandBarDock.Size = New System.Drawing.Size(1114, 0)
        Me.bottomSandBarDock.TabIndex = 10
        Me.bottomSandBarDock.Visible = False
        '
        'topSandBarDock
        '
        Me.topSandBarDock.Controls.Add(Me.ToolBar1)
        Me.topSandBarDock.Dock = System.Windows.Forms.DockStyle.Top
        Me.topSandBarDock.Guid = New System.Guid("a85f927b-0efd-43a6-96cf-36f16df46c43")
        Me.topSandBarDock.Location = New System.Drawing.Point(0, 0)
        Me.topSandBarDock.Manager = Me.SandBarManager1
        Me.topSandBarDock.Name = "topSandBarDock"
        Me.topSandBarDock.Size = New System.Drawing.Size(1114, 26)
        Me.topSandBarDock.TabIndex = 11
        '
        'ExchangerCurves
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.PanelGraph)
        Me.Controls.Add(Me.PanelSourceDemand)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.leftSandBarDock)
        Me.Controls.Add(Me.rightSandBarDock)
        Me.Controls.Add(Me.bottomSandBarDock)
        Me.Controls.Add(Me.topSandBarDock)
        Me.Name = "ExchangerCurves"
        Me.Size = New System.Drawing.Size(1114, 684)
        Me.PanelGraph.ResumeLayout(False)
        Me.PanelGraph.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.PanelCaseAnalysed.ResumeLayout(False)
        Me.PanelCaseAnalysed.PerformLayout()
        Me.PanelCurveType.ResumeLayout(False)
        Me.PanelCurveType.PerformLayout()
        Me.PanelDTMin.ResumeLayout(False)
        Me.PanelDTMin.PerformLayout()
        Me.PanelDomainInterval.ResumeLayout(False)
        Me.PanelDomainInterval.PerformLayout()
        CType(Me.cmdFullScreen2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelLegend.ResumeLayout(False)
        Me.panelLegend.PerformLayout()
        CType(Me.cmdFullScreen1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSourceDemand.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabSelector.ResumeLayout(False)
        Me.TabExchangers.ResumeLayout(False)
        Me.TabStreams.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.topSandBarDock.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
