Namespace BaseFramework.CustomControl
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucEquipmentBar
Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucEquipmentBar))
    Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
    Me.cmdSeparator = New System.Windows.Forms.Panel()
    Me.lbTitle = New System.Windows.Forms.Label()
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.CustomPanel = New CustomPanelControl.CustomPanel()
    Me.UcCoolCombobox1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
    Me.cmdShowDiagram = New System.Windows.Forms.PictureBox()
    Me.cmdDelete = New System.Windows.Forms.PictureBox()
    Me.cmdPrint = New System.Windows.Forms.PictureBox()
    Me.cmdPDF = New System.Windows.Forms.PictureBox()
    Me.FlowLayoutPanel1.SuspendLayout()
    Me.CustomPanel.SuspendLayout()
    CType(Me.cmdShowDiagram, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cmdDelete, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cmdPrint, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cmdPDF, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'FlowLayoutPanel1
    '
    Me.FlowLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.FlowLayoutPanel1.AutoSize = True
    Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.FlowLayoutPanel1.Controls.Add(Me.cmdShowDiagram)
    Me.FlowLayoutPanel1.Controls.Add(Me.UcCoolCombobox1)
    Me.FlowLayoutPanel1.Controls.Add(Me.cmdDelete)
    Me.FlowLayoutPanel1.Controls.Add(Me.cmdSeparator)
    Me.FlowLayoutPanel1.Controls.Add(Me.cmdPrint)
    Me.FlowLayoutPanel1.Controls.Add(Me.cmdPDF)
    Me.FlowLayoutPanel1.Location = New System.Drawing.Point(559, 0)
    Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
    Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
    Me.FlowLayoutPanel1.Size = New System.Drawing.Size(207, 30)
    Me.FlowLayoutPanel1.TabIndex = 6
    '
    'cmdSeparator
    '
    Me.cmdSeparator.BackColor = System.Drawing.SystemColors.ButtonShadow
    Me.cmdSeparator.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.cmdSeparator.Location = New System.Drawing.Point(143, 3)
    Me.cmdSeparator.Name = "cmdSeparator"
    Me.cmdSeparator.Size = New System.Drawing.Size(1, 24)
    Me.cmdSeparator.TabIndex = 7
    '
    'lbTitle
    '
    Me.lbTitle.AutoSize = True
    Me.lbTitle.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbTitle.ForeColor = System.Drawing.Color.White
    Me.lbTitle.Location = New System.Drawing.Point(14, 5)
    Me.lbTitle.Name = "lbTitle"
    Me.lbTitle.Size = New System.Drawing.Size(117, 19)
    Me.lbTitle.TabIndex = 0
    Me.lbTitle.Text = "compressor 1"
    '
    'CustomPanel
    '
    Me.CustomPanel.BackColor = System.Drawing.SystemColors.ControlDark
    Me.CustomPanel.BackColor2 = System.Drawing.SystemColors.Control
    Me.CustomPanel.BorderColor = System.Drawing.SystemColors.ControlDarkDark
    Me.CustomPanel.Controls.Add(Me.lbTitle)
    Me.CustomPanel.Controls.Add(Me.FlowLayoutPanel1)
    Me.CustomPanel.CurveMode = CType(3, CustomPanelControl.CornerCurveMode)
    Me.CustomPanel.Dock = System.Windows.Forms.DockStyle.Fill
    Me.CustomPanel.GradientMode = CType(1, CustomPanelControl.LinearGradientMode)
    Me.CustomPanel.Location = New System.Drawing.Point(0, 0)
    Me.CustomPanel.Name = "CustomPanel"
    Me.CustomPanel.Size = New System.Drawing.Size(766, 35)
    Me.CustomPanel.TabIndex = 784
    '
    'UcCoolCombobox1
    '
    Me.UcCoolCombobox1.ColorTheme = GalviNor.Util.Form.ColorThemeType.cnmtBlue
    Me.UcCoolCombobox1.ConserveDefaultValue = True
    Me.UcCoolCombobox1.DefaultValue = "Copier..."
    Me.UcCoolCombobox1.IgnoreComboBox = False
    Me.UcCoolCombobox1.Location = New System.Drawing.Point(33, 3)
    Me.UcCoolCombobox1.MaximumSize = New System.Drawing.Size(0, 21)
    Me.UcCoolCombobox1.MinimumSize = New System.Drawing.Size(74, 21)
    Me.UcCoolCombobox1.Name = "UcCoolCombobox1"
    Me.UcCoolCombobox1.ReadOnly = False
    Me.UcCoolCombobox1.Size = New System.Drawing.Size(74, 21)
    Me.UcCoolCombobox1.TabIndex = 7
    Me.UcCoolCombobox1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'cmdShowDiagram
    '
    Me.cmdShowDiagram.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdShowDiagram.BackColor = System.Drawing.Color.Transparent
    Me.cmdShowDiagram.Image = My.Resources.ImagesEquipment.schema4
    Me.cmdShowDiagram.Location = New System.Drawing.Point(3, 3)
    Me.cmdShowDiagram.Name = "cmdShowDiagram"
    Me.cmdShowDiagram.Size = New System.Drawing.Size(24, 24)
    Me.cmdShowDiagram.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
    Me.cmdShowDiagram.TabIndex = 8
    Me.cmdShowDiagram.TabStop = False
    Me.ToolTip1.SetToolTip(Me.cmdShowDiagram, "Effacer")
    '
    'cmdDelete
    '
    Me.cmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdDelete.BackColor = System.Drawing.Color.Transparent
    Me.cmdDelete.Image = CType(resources.GetObject("cmdDelete.Image"), System.Drawing.Image)
    Me.cmdDelete.Location = New System.Drawing.Point(113, 3)
    Me.cmdDelete.Name = "cmdDelete"
    Me.cmdDelete.Size = New System.Drawing.Size(24, 24)
    Me.cmdDelete.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
    Me.cmdDelete.TabIndex = 7
    Me.cmdDelete.TabStop = False
    Me.ToolTip1.SetToolTip(Me.cmdDelete, "Effacer")
    '
    'cmdPrint
    '
    Me.cmdPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdPrint.BackColor = System.Drawing.Color.Transparent
    Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
    Me.cmdPrint.Location = New System.Drawing.Point(150, 3)
    Me.cmdPrint.Name = "cmdPrint"
    Me.cmdPrint.Size = New System.Drawing.Size(24, 24)
    Me.cmdPrint.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
    Me.cmdPrint.TabIndex = 4
    Me.cmdPrint.TabStop = False
    Me.ToolTip1.SetToolTip(Me.cmdPrint, "Imprimer")
    '
    'cmdPDF
    '
    Me.cmdPDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdPDF.Image = CType(resources.GetObject("cmdPDF.Image"), System.Drawing.Image)
    Me.cmdPDF.Location = New System.Drawing.Point(180, 3)
    Me.cmdPDF.Name = "cmdPDF"
    Me.cmdPDF.Size = New System.Drawing.Size(24, 24)
    Me.cmdPDF.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
    Me.cmdPDF.TabIndex = 5
    Me.cmdPDF.TabStop = False
    Me.ToolTip1.SetToolTip(Me.cmdPDF, "Afficher PDF")
    '
    'ucEquipmentBar
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Controls.Add(Me.CustomPanel)
    Me.Name = "ucEquipmentBar"
    Me.Size = New System.Drawing.Size(766, 35)
    Me.FlowLayoutPanel1.ResumeLayout(False)
    Me.FlowLayoutPanel1.PerformLayout()
    Me.CustomPanel.ResumeLayout(False)
    Me.CustomPanel.PerformLayout()
    CType(Me.cmdShowDiagram, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cmdDelete, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cmdPrint, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cmdPDF, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents cmdPDF As System.Windows.Forms.PictureBox
  Friend WithEvents lbTitle As System.Windows.Forms.Label
    Friend WithEvents cmdPrint As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
  Friend WithEvents cmdDelete As System.Windows.Forms.PictureBox
  Friend WithEvents cmdSeparator As System.Windows.Forms.Panel
  Friend WithEvents UcCoolCombobox1 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents CustomPanel As CustomPanelControl.CustomPanel
    Friend WithEvents cmdShowDiagram As System.Windows.Forms.PictureBox

End Class
End Namespace
