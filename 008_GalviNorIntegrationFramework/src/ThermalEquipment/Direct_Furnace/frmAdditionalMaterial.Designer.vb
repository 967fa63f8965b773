Namespace ThermalEquipment.Direct_Furnace
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdditionalMaterial
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdditionalMaterial))
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.UcCollapsiblePanelAdditionalMaterials = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.FlowLayoutPanel6 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Panel85 = New System.Windows.Forms.Panel()
        Me.txtProposedNbFossilFuel = New System.Windows.Forms.NumericUpDown()
        Me.txtBaseNbFossilFuel = New System.Windows.Forms.NumericUpDown()
        Me.cmdHelpNumberOfAdditionalMaterials = New System.Windows.Forms.PictureBox()
        Me.lblXNbAdditionalMaterials = New System.Windows.Forms.Label()
        Me.UcAdditionalMaterial1 = New GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace.ucAdditionalMaterial()
        Me.UcAdditionalMaterial2 = New GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace.ucAdditionalMaterial()
        Me.UcAdditionalMaterial3 = New GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace.ucAdditionalMaterial()
        Me.UcAdditionalMaterial4 = New GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace.ucAdditionalMaterial()
        Me.UcAdditionalMaterial5 = New GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace.ucAdditionalMaterial()
        Me.UcCollapsiblePanelAdditionalMaterials.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.FlowLayoutPanel6.SuspendLayout()
        Me.Panel85.SuspendLayout()
        CType(Me.txtProposedNbFossilFuel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBaseNbFossilFuel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdHelpNumberOfAdditionalMaterials, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Location = New System.Drawing.Point(611, 486)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(691, 486)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'UcCollapsiblePanelAdditionalMaterials
        '
        Me.UcCollapsiblePanelAdditionalMaterials.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelAdditionalMaterials.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelAdditionalMaterials.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanelAdditionalMaterials.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanelAdditionalMaterials.Controls.Add(Me.Panel1)
        Me.UcCollapsiblePanelAdditionalMaterials.Curvature = 10
        Me.UcCollapsiblePanelAdditionalMaterials.CurveMode = CType(3, CustomPanelControl.CornerCurveMode)
        Me.UcCollapsiblePanelAdditionalMaterials.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanelAdditionalMaterials.GradientMode = CType(2, CustomPanelControl.LinearGradientMode)
        Me.UcCollapsiblePanelAdditionalMaterials.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanelAdditionalMaterials.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelAdditionalMaterials.HeaderCol1 = "Unit"
        Me.UcCollapsiblePanelAdditionalMaterials.HeaderCol2 = "Base Case"
        Me.UcCollapsiblePanelAdditionalMaterials.HeaderCol3 = "Proposed Case"
        Me.UcCollapsiblePanelAdditionalMaterials.HeaderCol4 = ""
        Me.UcCollapsiblePanelAdditionalMaterials.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanelAdditionalMaterials.HeaderHeight = 20
        Me.UcCollapsiblePanelAdditionalMaterials.HeaderIcon = My.Resources.ImagesEquipment.Four_16x16
        Me.UcCollapsiblePanelAdditionalMaterials.HeaderTitle = "Additional materials"
        Me.UcCollapsiblePanelAdditionalMaterials.IsCollapisble = True
        Me.UcCollapsiblePanelAdditionalMaterials.IsExpanded = True
        Me.UcCollapsiblePanelAdditionalMaterials.Location = New System.Drawing.Point(-1, 4)
        Me.UcCollapsiblePanelAdditionalMaterials.MarginCol1 = 333
        Me.UcCollapsiblePanelAdditionalMaterials.MarginCol2 = 460
        Me.UcCollapsiblePanelAdditionalMaterials.MarginCol3 = 607
        Me.UcCollapsiblePanelAdditionalMaterials.MarginCol4 = 700
        Me.UcCollapsiblePanelAdditionalMaterials.MarginTitle = 24
        Me.UcCollapsiblePanelAdditionalMaterials.Name = "UcCollapsiblePanelAdditionalMaterials"
        Me.UcCollapsiblePanelAdditionalMaterials.ShowHelp = False
        Me.UcCollapsiblePanelAdditionalMaterials.ShowMaximize = False
        Me.UcCollapsiblePanelAdditionalMaterials.Size = New System.Drawing.Size(765, 476)
        Me.UcCollapsiblePanelAdditionalMaterials.TabIndex = 20
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.FlowLayoutPanel6)
        Me.Panel1.Location = New System.Drawing.Point(0, 22)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(764, 454)
        Me.Panel1.TabIndex = 784
        '
        'FlowLayoutPanel6
        '
        Me.FlowLayoutPanel6.AutoSize = True
        Me.FlowLayoutPanel6.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel6.Controls.Add(Me.Panel85)
        Me.FlowLayoutPanel6.Controls.Add(Me.UcAdditionalMaterial1)
        Me.FlowLayoutPanel6.Controls.Add(Me.UcAdditionalMaterial2)
        Me.FlowLayoutPanel6.Controls.Add(Me.UcAdditionalMaterial3)
        Me.FlowLayoutPanel6.Controls.Add(Me.UcAdditionalMaterial4)
        Me.FlowLayoutPanel6.Controls.Add(Me.UcAdditionalMaterial5)
        Me.FlowLayoutPanel6.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel6.Location = New System.Drawing.Point(3, 3)
        Me.FlowLayoutPanel6.Name = "FlowLayoutPanel6"
        Me.FlowLayoutPanel6.Size = New System.Drawing.Size(741, 1826)
        Me.FlowLayoutPanel6.TabIndex = 18
        '
        'Panel85
        '
        Me.Panel85.Controls.Add(Me.txtProposedNbFossilFuel)
        Me.Panel85.Controls.Add(Me.txtBaseNbFossilFuel)
        Me.Panel85.Controls.Add(Me.cmdHelpNumberOfAdditionalMaterials)
        Me.Panel85.Controls.Add(Me.lblXNbAdditionalMaterials)
        Me.Panel85.Location = New System.Drawing.Point(0, 0)
        Me.Panel85.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel85.Name = "Panel85"
        Me.Panel85.Size = New System.Drawing.Size(738, 21)
        Me.Panel85.TabIndex = 0
        '
        'txtProposedNbFossilFuel
        '
        Me.txtProposedNbFossilFuel.Location = New System.Drawing.Point(582, 1)
        Me.txtProposedNbFossilFuel.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.txtProposedNbFossilFuel.Name = "txtProposedNbFossilFuel"
        Me.txtProposedNbFossilFuel.Size = New System.Drawing.Size(135, 20)
        Me.txtProposedNbFossilFuel.TabIndex = 826
        Me.txtProposedNbFossilFuel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtBaseNbFossilFuel
        '
        Me.txtBaseNbFossilFuel.Location = New System.Drawing.Point(424, 1)
        Me.txtBaseNbFossilFuel.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.txtBaseNbFossilFuel.Name = "txtBaseNbFossilFuel"
        Me.txtBaseNbFossilFuel.Size = New System.Drawing.Size(135, 20)
        Me.txtBaseNbFossilFuel.TabIndex = 825
        Me.txtBaseNbFossilFuel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdHelpNumberOfAdditionalMaterials
        '
        Me.cmdHelpNumberOfAdditionalMaterials.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpNumberOfAdditionalMaterials.Image = CType(resources.GetObject("cmdHelpNumberOfAdditionalMaterials.Image"), System.Drawing.Image)
        Me.cmdHelpNumberOfAdditionalMaterials.Location = New System.Drawing.Point(722, 5)
        Me.cmdHelpNumberOfAdditionalMaterials.Name = "cmdHelpNumberOfAdditionalMaterials"
        Me.cmdHelpNumberOfAdditionalMaterials.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpNumberOfAdditionalMaterials.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpNumberOfAdditionalMaterials.TabIndex = 822
        Me.cmdHelpNumberOfAdditionalMaterials.TabStop = False
        '
        'lblXNbAdditionalMaterials
        '
        Me.lblXNbAdditionalMaterials.AutoSize = True
        Me.lblXNbAdditionalMaterials.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXNbAdditionalMaterials.Location = New System.Drawing.Point(7, 4)
        Me.lblXNbAdditionalMaterials.Name = "lblXNbAdditionalMaterials"
        Me.lblXNbAdditionalMaterials.Size = New System.Drawing.Size(276, 13)
        Me.lblXNbAdditionalMaterials.TabIndex = 55
        Me.lblXNbAdditionalMaterials.Text = "Number of additional materials introduced in the furnace"
        '
        'UcAdditionalMaterial1
        '
        Me.UcAdditionalMaterial1.Base = Nothing
        Me.UcAdditionalMaterial1.Controller = Nothing
        Me.UcAdditionalMaterial1.EnableBase = True
        Me.UcAdditionalMaterial1.EnableProposed = True
        Me.UcAdditionalMaterial1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcAdditionalMaterial1.Index = 0
        Me.UcAdditionalMaterial1.Location = New System.Drawing.Point(3, 24)
        Me.UcAdditionalMaterial1.Name = "UcAdditionalMaterial1"
        Me.UcAdditionalMaterial1.Proposed = Nothing
        Me.UcAdditionalMaterial1.Size = New System.Drawing.Size(735, 355)
        Me.UcAdditionalMaterial1.TabIndex = 20
        '
        'UcAdditionalMaterial2
        '
        Me.UcAdditionalMaterial2.Base = Nothing
        Me.UcAdditionalMaterial2.Controller = Nothing
        Me.UcAdditionalMaterial2.EnableBase = True
        Me.UcAdditionalMaterial2.EnableProposed = True
        Me.UcAdditionalMaterial2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcAdditionalMaterial2.Index = 1
        Me.UcAdditionalMaterial2.Location = New System.Drawing.Point(3, 385)
        Me.UcAdditionalMaterial2.Name = "UcAdditionalMaterial2"
        Me.UcAdditionalMaterial2.Proposed = Nothing
        Me.UcAdditionalMaterial2.Size = New System.Drawing.Size(735, 355)
        Me.UcAdditionalMaterial2.TabIndex = 21
        '
        'UcAdditionalMaterial3
        '
        Me.UcAdditionalMaterial3.Base = Nothing
        Me.UcAdditionalMaterial3.Controller = Nothing
        Me.UcAdditionalMaterial3.EnableBase = True
        Me.UcAdditionalMaterial3.EnableProposed = True
        Me.UcAdditionalMaterial3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcAdditionalMaterial3.Index = 2
        Me.UcAdditionalMaterial3.Location = New System.Drawing.Point(3, 746)
        Me.UcAdditionalMaterial3.Name = "UcAdditionalMaterial3"
        Me.UcAdditionalMaterial3.Proposed = Nothing
        Me.UcAdditionalMaterial3.Size = New System.Drawing.Size(735, 355)
        Me.UcAdditionalMaterial3.TabIndex = 22
        '
        'UcAdditionalMaterial4
        '
        Me.UcAdditionalMaterial4.Base = Nothing
        Me.UcAdditionalMaterial4.Controller = Nothing
        Me.UcAdditionalMaterial4.EnableBase = True
        Me.UcAdditionalMaterial4.EnableProposed = True
        Me.UcAdditionalMaterial4.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcAdditionalMaterial4.Index = 3
        Me.UcAdditionalMaterial4.Location = New System.Drawing.Point(3, 1107)
        Me.UcAdditionalMaterial4.Name = "UcAdditionalMaterial4"
        Me.UcAdditionalMaterial4.Proposed = Nothing
        Me.UcAdditionalMaterial4.Size = New System.Drawing.Size(735, 355)
        Me.UcAdditionalMaterial4.TabIndex = 23
        '
        'UcAdditionalMaterial5
        '
        Me.UcAdditionalMaterial5.Base = Nothing
        Me.UcAdditionalMaterial5.Controller = Nothing
        Me.UcAdditionalMaterial5.EnableBase = True
        Me.UcAdditionalMaterial5.EnableProposed = True
        Me.UcAdditionalMaterial5.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcAdditionalMaterial5.Index = 4
        Me.UcAdditionalMaterial5.Location = New System.Drawing.Point(3, 1468)
        Me.UcAdditionalMaterial5.Name = "UcAdditionalMaterial5"
        Me.UcAdditionalMaterial5.Proposed = Nothing
        Me.UcAdditionalMaterial5.Size = New System.Drawing.Size(735, 355)
        Me.UcAdditionalMaterial5.TabIndex = 24
        '
        'frmAdditionalMaterial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(772, 515)
        Me.Controls.Add(Me.UcCollapsiblePanelAdditionalMaterials)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdditionalMaterial"
        Me.Text = "Additional Material"
        Me.UcCollapsiblePanelAdditionalMaterials.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.FlowLayoutPanel6.ResumeLayout(False)
        Me.Panel85.ResumeLayout(False)
        Me.Panel85.PerformLayout()
        CType(Me.txtProposedNbFossilFuel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBaseNbFossilFuel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdHelpNumberOfAdditionalMaterials, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents UcCollapsiblePanelAdditionalMaterials As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents FlowLayoutPanel6 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Panel85 As System.Windows.Forms.Panel
    Friend WithEvents txtProposedNbFossilFuel As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtBaseNbFossilFuel As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmdHelpNumberOfAdditionalMaterials As System.Windows.Forms.PictureBox
    Friend WithEvents lblXNbAdditionalMaterials As System.Windows.Forms.Label
    Friend WithEvents UcAdditionalMaterial1 As GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace.ucAdditionalMaterial
    Friend WithEvents UcAdditionalMaterial2 As GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace.ucAdditionalMaterial
    Friend WithEvents UcAdditionalMaterial3 As GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace.ucAdditionalMaterial
    Friend WithEvents UcAdditionalMaterial4 As GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace.ucAdditionalMaterial
    Friend WithEvents UcAdditionalMaterial5 As GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace.ucAdditionalMaterial
End Class
End Namespace
