Namespace BaseFramework.CustomControl
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucCollapsiblePanel
    Inherits CustomPanelControl.CustomPanel

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            If disposing Then
                ToolTip1.Dispose()
                FlowLayoutPanel1.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucCollapsiblePanel))
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.cmdExpandCollapse = New System.Windows.Forms.PictureBox()
        Me.cmdFullScreen = New System.Windows.Forms.PictureBox()
        Me.cmdHelp = New System.Windows.Forms.PictureBox()
        Me.lbHeaderIcon = New System.Windows.Forms.Label()
        Me.lbHeaderCol4 = New System.Windows.Forms.Label()
        Me.lbHeaderTitle = New System.Windows.Forms.Label()
        Me.lbHeaderCol3 = New System.Windows.Forms.Label()
        Me.lbHeaderCol2 = New System.Windows.Forms.Label()
        Me.lbHeaderCol1 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanelHeader = New CustomPanelControl.CustomPanel()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.cmdExpandCollapse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdFullScreen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdExpandCollapse)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdFullScreen)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdHelp)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(663, 6)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(43, 10)
        Me.FlowLayoutPanel1.TabIndex = 783
        Me.FlowLayoutPanel1.WrapContents = False
        '
        'cmdExpandCollapse
        '
        Me.cmdExpandCollapse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExpandCollapse.Image = CType(resources.GetObject("cmdExpandCollapse.Image"), System.Drawing.Image)
        Me.cmdExpandCollapse.Location = New System.Drawing.Point(5, 0)
        Me.cmdExpandCollapse.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmdExpandCollapse.Name = "cmdExpandCollapse"
        Me.cmdExpandCollapse.Size = New System.Drawing.Size(9, 9)
        Me.cmdExpandCollapse.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdExpandCollapse.TabIndex = 788
        Me.cmdExpandCollapse.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdExpandCollapse, "Expand")
        '
        'cmdFullScreen
        '
        Me.cmdFullScreen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFullScreen.Image = CType(resources.GetObject("cmdFullScreen.Image"), System.Drawing.Image)
        Me.cmdFullScreen.Location = New System.Drawing.Point(19, 0)
        Me.cmdFullScreen.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmdFullScreen.Name = "cmdFullScreen"
        Me.cmdFullScreen.Size = New System.Drawing.Size(9, 9)
        Me.cmdFullScreen.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdFullScreen.TabIndex = 788
        Me.cmdFullScreen.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdFullScreen, "Maximize")
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdHelp.Image = CType(resources.GetObject("cmdHelp.Image"), System.Drawing.Image)
        Me.cmdHelp.Location = New System.Drawing.Point(33, 0)
        Me.cmdHelp.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(10, 10)
        Me.cmdHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelp.TabIndex = 787
        Me.cmdHelp.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdHelp, "Help")
        '
        'lbHeaderIcon
        '
        Me.lbHeaderIcon.BackColor = System.Drawing.Color.Transparent
        Me.lbHeaderIcon.Image = CType(resources.GetObject("lbHeaderIcon.Image"), System.Drawing.Image)
        Me.lbHeaderIcon.Location = New System.Drawing.Point(4, 0)
        Me.lbHeaderIcon.Name = "lbHeaderIcon"
        Me.lbHeaderIcon.Size = New System.Drawing.Size(16, 20)
        Me.lbHeaderIcon.TabIndex = 785
        '
        'lbHeaderCol4
        '
        Me.lbHeaderCol4.AutoSize = True
        Me.lbHeaderCol4.BackColor = System.Drawing.Color.Transparent
        Me.lbHeaderCol4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbHeaderCol4.ForeColor = System.Drawing.Color.White
        Me.lbHeaderCol4.Location = New System.Drawing.Point(562, 1)
        Me.lbHeaderCol4.Name = "lbHeaderCol4"
        Me.lbHeaderCol4.Size = New System.Drawing.Size(48, 13)
        Me.lbHeaderCol4.TabIndex = 785
        Me.lbHeaderCol4.Text = "Header4"
        Me.lbHeaderCol4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbHeaderTitle
        '
        Me.lbHeaderTitle.AutoSize = True
        Me.lbHeaderTitle.BackColor = System.Drawing.Color.Transparent
        Me.lbHeaderTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbHeaderTitle.ForeColor = System.Drawing.Color.White
        Me.lbHeaderTitle.Location = New System.Drawing.Point(24, 1)
        Me.lbHeaderTitle.Name = "lbHeaderTitle"
        Me.lbHeaderTitle.Size = New System.Drawing.Size(32, 13)
        Me.lbHeaderTitle.TabIndex = 776
        Me.lbHeaderTitle.Text = "Title"
        Me.lbHeaderTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbHeaderCol3
        '
        Me.lbHeaderCol3.AutoSize = True
        Me.lbHeaderCol3.BackColor = System.Drawing.Color.Transparent
        Me.lbHeaderCol3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbHeaderCol3.ForeColor = System.Drawing.Color.White
        Me.lbHeaderCol3.Location = New System.Drawing.Point(474, 1)
        Me.lbHeaderCol3.Name = "lbHeaderCol3"
        Me.lbHeaderCol3.Size = New System.Drawing.Size(48, 13)
        Me.lbHeaderCol3.TabIndex = 771
        Me.lbHeaderCol3.Text = "Header3"
        Me.lbHeaderCol3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbHeaderCol2
        '
        Me.lbHeaderCol2.AutoSize = True
        Me.lbHeaderCol2.BackColor = System.Drawing.Color.Transparent
        Me.lbHeaderCol2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbHeaderCol2.ForeColor = System.Drawing.Color.White
        Me.lbHeaderCol2.Location = New System.Drawing.Point(379, 1)
        Me.lbHeaderCol2.Name = "lbHeaderCol2"
        Me.lbHeaderCol2.Size = New System.Drawing.Size(48, 13)
        Me.lbHeaderCol2.TabIndex = 770
        Me.lbHeaderCol2.Text = "Header2"
        Me.lbHeaderCol2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbHeaderCol1
        '
        Me.lbHeaderCol1.AutoSize = True
        Me.lbHeaderCol1.BackColor = System.Drawing.Color.Transparent
        Me.lbHeaderCol1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbHeaderCol1.ForeColor = System.Drawing.Color.White
        Me.lbHeaderCol1.Location = New System.Drawing.Point(280, 1)
        Me.lbHeaderCol1.Name = "lbHeaderCol1"
        Me.lbHeaderCol1.Size = New System.Drawing.Size(48, 13)
        Me.lbHeaderCol1.TabIndex = 832
        Me.lbHeaderCol1.Text = "Header1"
        Me.lbHeaderCol1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelHeader
        '
        Me.PanelHeader.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PanelHeader.BackColor2 = System.Drawing.SystemColors.Control
        Me.PanelHeader.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.PanelHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelHeader.Controls.Add(Me.FlowLayoutPanel1)
        Me.PanelHeader.Controls.Add(Me.lbHeaderIcon)
        Me.PanelHeader.Controls.Add(Me.lbHeaderCol4)
        Me.PanelHeader.Controls.Add(Me.lbHeaderTitle)
        Me.PanelHeader.Controls.Add(Me.lbHeaderCol3)
        Me.PanelHeader.Controls.Add(Me.lbHeaderCol1)
        Me.PanelHeader.Controls.Add(Me.lbHeaderCol2)
        Me.PanelHeader.Curvature = 10
        Me.PanelHeader.CurveMode = CustomPanelControl.CornerCurveMode.BothAngle
        Me.PanelHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHeader.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
        Me.PanelHeader.Location = New System.Drawing.Point(0, 0)
        Me.PanelHeader.Name = "PanelHeader"
        Me.PanelHeader.Size = New System.Drawing.Size(713, 21)
        Me.PanelHeader.TabIndex = 783
        '
        'ucCollapsiblePanel
        '
        Me.Controls.Add(Me.PanelHeader)
        Me.Name = "ucCollapsiblePanel"
        Me.Size = New System.Drawing.Size(713, 141)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        CType(Me.cmdExpandCollapse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdFullScreen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelHeader.ResumeLayout(False)
        Me.PanelHeader.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbHeaderCol3 As System.Windows.Forms.Label
    Friend WithEvents lbHeaderTitle As System.Windows.Forms.Label
    Friend WithEvents lbHeaderCol2 As System.Windows.Forms.Label
    Friend WithEvents lbHeaderCol1 As System.Windows.Forms.Label
    Friend WithEvents lbHeaderCol4 As System.Windows.Forms.Label
    Friend WithEvents lbHeaderIcon As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdHelp As System.Windows.Forms.PictureBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents cmdFullScreen As System.Windows.Forms.PictureBox
    Friend WithEvents cmdExpandCollapse As System.Windows.Forms.PictureBox
    Friend WithEvents PanelHeader As CustomPanelControl.CustomPanel
End Class
End Namespace
