Imports System.ComponentModel
Imports GalviNor.Util.Form

Namespace ThermalEquipment.Direct_Furnace
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
<Global.System.CLSCompliant(True)> _
Partial Class ucEmissivity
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
    Private components As IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucEmissivity))
        Me.Panel200 = New System.Windows.Forms.Panel()
        Me.lblXWallsEmissivity = New System.Windows.Forms.Label()
        Me.cmdHelpWallEmissivity = New System.Windows.Forms.PictureBox()
        Me.txtBaseWallsEmissivity = New System.Windows.Forms.TextBox()
        Me.txtProposedWallsEmissivity = New System.Windows.Forms.TextBox()
        Me.Panel214 = New System.Windows.Forms.Panel()
        Me.cmdHelpWallConvectionCoefficient = New System.Windows.Forms.PictureBox()
        Me.UcCoolWallsConvectionCoefficientUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXWallsConvectionCoefficient = New System.Windows.Forms.Label()
        Me.txtBaseWallsConvectionCoefficient = New System.Windows.Forms.TextBox()
        Me.txtProposedWallsConvectionCoefficient = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblXWallsEmissivity2 = New System.Windows.Forms.Label()
        Me.cboProposedMaterial = New System.Windows.Forms.ComboBox()
        Me.cboBaseMaterial = New System.Windows.Forms.ComboBox()
        Me.cmdHelpWallEmissivityCbo = New System.Windows.Forms.PictureBox()
        Me.Panel200.SuspendLayout()
        CType(Me.cmdHelpWallEmissivity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel214.SuspendLayout()
        CType(Me.cmdHelpWallConvectionCoefficient, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.cmdHelpWallEmissivityCbo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel200
        '
        Me.Panel200.Controls.Add(Me.lblXWallsEmissivity)
        Me.Panel200.Controls.Add(Me.cmdHelpWallEmissivity)
        Me.Panel200.Controls.Add(Me.txtBaseWallsEmissivity)
        Me.Panel200.Controls.Add(Me.txtProposedWallsEmissivity)
        Me.Panel200.Location = New System.Drawing.Point(0, 3)
        Me.Panel200.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel200.Name = "Panel200"
        Me.Panel200.Size = New System.Drawing.Size(751, 20)
        Me.Panel200.TabIndex = 5
        '
        'lblXWallsEmissivity
        '
        Me.lblXWallsEmissivity.AutoSize = True
        Me.lblXWallsEmissivity.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXWallsEmissivity.Location = New System.Drawing.Point(6, 3)
        Me.lblXWallsEmissivity.Name = "lblXWallsEmissivity"
        Me.lblXWallsEmissivity.Size = New System.Drawing.Size(52, 13)
        Me.lblXWallsEmissivity.TabIndex = 827
        Me.lblXWallsEmissivity.Text = "Emissivity"
        '
        'cmdHelpWallEmissivity
        '
        Me.cmdHelpWallEmissivity.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpWallEmissivity.Image = CType(resources.GetObject("cmdHelpWallEmissivity.Image"), System.Drawing.Image)
        Me.cmdHelpWallEmissivity.Location = New System.Drawing.Point(735, 4)
        Me.cmdHelpWallEmissivity.Name = "cmdHelpWallEmissivity"
        Me.cmdHelpWallEmissivity.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpWallEmissivity.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpWallEmissivity.TabIndex = 823
        Me.cmdHelpWallEmissivity.TabStop = False
        '
        'txtBaseWallsEmissivity
        '
        Me.txtBaseWallsEmissivity.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseWallsEmissivity.Name = "txtBaseWallsEmissivity"
        Me.txtBaseWallsEmissivity.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseWallsEmissivity.TabIndex = 0
        Me.txtBaseWallsEmissivity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedWallsEmissivity
        '
        Me.txtProposedWallsEmissivity.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedWallsEmissivity.Name = "txtProposedWallsEmissivity"
        Me.txtProposedWallsEmissivity.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedWallsEmissivity.TabIndex = 1
        Me.txtProposedWallsEmissivity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel214
        '
        Me.Panel214.Controls.Add(Me.cmdHelpWallConvectionCoefficient)
        Me.Panel214.Controls.Add(Me.UcCoolWallsConvectionCoefficientUnit)
        Me.Panel214.Controls.Add(Me.lblXWallsConvectionCoefficient)
        Me.Panel214.Controls.Add(Me.txtBaseWallsConvectionCoefficient)
        Me.Panel214.Controls.Add(Me.txtProposedWallsConvectionCoefficient)
        Me.Panel214.Location = New System.Drawing.Point(0, 26)
        Me.Panel214.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel214.Name = "Panel214"
        Me.Panel214.Size = New System.Drawing.Size(751, 20)
        Me.Panel214.TabIndex = 6
        '
        'cmdHelpWallConvectionCoefficient
        '
        Me.cmdHelpWallConvectionCoefficient.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpWallConvectionCoefficient.Image = CType(resources.GetObject("cmdHelpWallConvectionCoefficient.Image"), System.Drawing.Image)
        Me.cmdHelpWallConvectionCoefficient.Location = New System.Drawing.Point(735, 4)
        Me.cmdHelpWallConvectionCoefficient.Name = "cmdHelpWallConvectionCoefficient"
        Me.cmdHelpWallConvectionCoefficient.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpWallConvectionCoefficient.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpWallConvectionCoefficient.TabIndex = 823
        Me.cmdHelpWallConvectionCoefficient.TabStop = False
        '
        'UcCoolWallsConvectionCoefficientUnit
        '
        Me.UcCoolWallsConvectionCoefficientUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.LightFlowers
        Me.UcCoolWallsConvectionCoefficientUnit.ConserveDefaultValue = False
        Me.UcCoolWallsConvectionCoefficientUnit.DefaultValue = "W/K m²"
        Me.UcCoolWallsConvectionCoefficientUnit.IgnoreComboBox = False
        Me.UcCoolWallsConvectionCoefficientUnit.Location = New System.Drawing.Point(324, 0)
        Me.UcCoolWallsConvectionCoefficientUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolWallsConvectionCoefficientUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolWallsConvectionCoefficientUnit.Name = "UcCoolWallsConvectionCoefficientUnit"
        Me.UcCoolWallsConvectionCoefficientUnit.ReadOnly = True
        Me.UcCoolWallsConvectionCoefficientUnit.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolWallsConvectionCoefficientUnit.TabIndex = 2
        Me.UcCoolWallsConvectionCoefficientUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXWallsConvectionCoefficient
        '
        Me.lblXWallsConvectionCoefficient.AutoSize = True
        Me.lblXWallsConvectionCoefficient.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXWallsConvectionCoefficient.Location = New System.Drawing.Point(5, 3)
        Me.lblXWallsConvectionCoefficient.Name = "lblXWallsConvectionCoefficient"
        Me.lblXWallsConvectionCoefficient.Size = New System.Drawing.Size(113, 13)
        Me.lblXWallsConvectionCoefficient.TabIndex = 57
        Me.lblXWallsConvectionCoefficient.Text = "Convection coefficient"
        '
        'txtBaseWallsConvectionCoefficient
        '
        Me.txtBaseWallsConvectionCoefficient.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseWallsConvectionCoefficient.Name = "txtBaseWallsConvectionCoefficient"
        Me.txtBaseWallsConvectionCoefficient.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseWallsConvectionCoefficient.TabIndex = 0
        Me.txtBaseWallsConvectionCoefficient.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedWallsConvectionCoefficient
        '
        Me.txtProposedWallsConvectionCoefficient.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedWallsConvectionCoefficient.Name = "txtProposedWallsConvectionCoefficient"
        Me.txtProposedWallsConvectionCoefficient.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedWallsConvectionCoefficient.TabIndex = 1
        Me.txtProposedWallsConvectionCoefficient.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblXWallsEmissivity2)
        Me.Panel1.Controls.Add(Me.cboProposedMaterial)
        Me.Panel1.Controls.Add(Me.cboBaseMaterial)
        Me.Panel1.Controls.Add(Me.cmdHelpWallEmissivityCbo)
        Me.Panel1.Location = New System.Drawing.Point(1, 49)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(751, 21)
        Me.Panel1.TabIndex = 8
        Me.Panel1.Visible = False
        '
        'lblXWallsEmissivity2
        '
        Me.lblXWallsEmissivity2.AutoSize = True
        Me.lblXWallsEmissivity2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXWallsEmissivity2.Location = New System.Drawing.Point(5, 4)
        Me.lblXWallsEmissivity2.Name = "lblXWallsEmissivity2"
        Me.lblXWallsEmissivity2.Size = New System.Drawing.Size(52, 13)
        Me.lblXWallsEmissivity2.TabIndex = 826
        Me.lblXWallsEmissivity2.Text = "Emissivity"
        '
        'cboProposedMaterial
        '
        Me.cboProposedMaterial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProposedMaterial.FormattingEnabled = True
        Me.cboProposedMaterial.Location = New System.Drawing.Point(579, 0)
        Me.cboProposedMaterial.Name = "cboProposedMaterial"
        Me.cboProposedMaterial.Size = New System.Drawing.Size(152, 21)
        Me.cboProposedMaterial.TabIndex = 825
        '
        'cboBaseMaterial
        '
        Me.cboBaseMaterial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseMaterial.FormattingEnabled = True
        Me.cboBaseMaterial.Location = New System.Drawing.Point(421, 0)
        Me.cboBaseMaterial.Name = "cboBaseMaterial"
        Me.cboBaseMaterial.Size = New System.Drawing.Size(152, 21)
        Me.cboBaseMaterial.TabIndex = 824
        '
        'cmdHelpWallEmissivityCbo
        '
        Me.cmdHelpWallEmissivityCbo.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpWallEmissivityCbo.Image = CType(resources.GetObject("cmdHelpWallEmissivityCbo.Image"), System.Drawing.Image)
        Me.cmdHelpWallEmissivityCbo.Location = New System.Drawing.Point(735, 4)
        Me.cmdHelpWallEmissivityCbo.Name = "cmdHelpWallEmissivityCbo"
        Me.cmdHelpWallEmissivityCbo.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpWallEmissivityCbo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpWallEmissivityCbo.TabIndex = 823
        Me.cmdHelpWallEmissivityCbo.TabStop = False
        '
        'ucEmissivity
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel200)
        Me.Controls.Add(Me.Panel214)
        Me.Name = "ucEmissivity"
        Me.Size = New System.Drawing.Size(753, 49)
        Me.Panel200.ResumeLayout(False)
        Me.Panel200.PerformLayout()
        CType(Me.cmdHelpWallEmissivity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel214.ResumeLayout(False)
        Me.Panel214.PerformLayout()
        CType(Me.cmdHelpWallConvectionCoefficient, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.cmdHelpWallEmissivityCbo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel200 As Panel
    Friend WithEvents cmdHelpWallEmissivity As PictureBox
    Friend WithEvents txtBaseWallsEmissivity As TextBox
    Friend WithEvents txtProposedWallsEmissivity As TextBox
    Friend WithEvents Panel214 As Panel
    Friend WithEvents cmdHelpWallConvectionCoefficient As PictureBox
    Friend WithEvents UcCoolWallsConvectionCoefficientUnit As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXWallsConvectionCoefficient As Label
    Friend WithEvents txtBaseWallsConvectionCoefficient As TextBox
    Friend WithEvents txtProposedWallsConvectionCoefficient As TextBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lblXWallsEmissivity2 As Label
    Friend WithEvents cboProposedMaterial As ComboBox
    Friend WithEvents cboBaseMaterial As ComboBox
    Friend WithEvents cmdHelpWallEmissivityCbo As PictureBox
    Friend WithEvents lblXWallsEmissivity As Label
End Class
End Namespace
