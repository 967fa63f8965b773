<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucMainOption
    Inherits GalviNor.Integration.Framework.ToolsOptions.ATabOption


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
        Me.GroupLanguage = New System.Windows.Forms.GroupBox()
        Me.rbFrench = New System.Windows.Forms.RadioButton()
        Me.rbEnglish = New System.Windows.Forms.RadioButton()
        Me.GroupFileExtension = New System.Windows.Forms.GroupBox()
        Me.cmdAttributeHraExtension = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton()
        Me.GroupColorTheme = New System.Windows.Forms.GroupBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.MustRestartLabelNote = New System.Windows.Forms.Label()
        Me.MustRestartLabel = New System.Windows.Forms.Label()
        Me.GroupLanguage.SuspendLayout()
        Me.GroupFileExtension.SuspendLayout()
        Me.GroupColorTheme.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupLanguage
        '
        Me.GroupLanguage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupLanguage.BackColor = System.Drawing.Color.Transparent
        Me.GroupLanguage.Controls.Add(Me.rbFrench)
        Me.GroupLanguage.Controls.Add(Me.rbEnglish)
        Me.GroupLanguage.Controls.Add(Me.MustRestartLabelNote)
        Me.GroupLanguage.Controls.Add(Me.MustRestartLabel)
        Me.GroupLanguage.Location = New System.Drawing.Point(3, 3)
        Me.GroupLanguage.Name = "GroupLanguage"
        Me.GroupLanguage.Size = New System.Drawing.Size(628, 90)
        Me.GroupLanguage.TabIndex = 6
        Me.GroupLanguage.TabStop = False
        Me.GroupLanguage.Text = "Language"
        '
        'rbFrench
        '
        Me.rbFrench.AutoSize = True
        Me.rbFrench.Location = New System.Drawing.Point(136, 36)
        Me.rbFrench.Name = "rbFrench"
        Me.rbFrench.Size = New System.Drawing.Size(65, 17)
        Me.rbFrench.TabIndex = 1
        Me.rbFrench.Text = "Français"
        Me.rbFrench.UseVisualStyleBackColor = True
        '
        'rbEnglish
        '
        Me.rbEnglish.AutoSize = True
        Me.rbEnglish.Checked = True
        Me.rbEnglish.Location = New System.Drawing.Point(25, 36)
        Me.rbEnglish.Name = "rbEnglish"
        Me.rbEnglish.Size = New System.Drawing.Size(59, 17)
        Me.rbEnglish.TabIndex = 0
        Me.rbEnglish.TabStop = True
        Me.rbEnglish.Text = "English"
        Me.rbEnglish.UseVisualStyleBackColor = True
        '
        'MustRestartLabelNote
        '
        Me.MustRestartLabelNote.AutoSize = True
        Me.MustRestartLabelNote.Location = New System.Drawing.Point(23, 70)
        Me.MustRestartLabelNote.Name = "MustRestartLabelNote"
        Me.MustRestartLabelNote.Size = New System.Drawing.Size(30, 17)
        Me.MustRestartLabelNote.TabIndex = 2
        Me.MustRestartLabelNote.Text = "MustRestartLabelNote"
        Me.MustRestartLabelNote.ForeColor = System.Drawing.Color.Black
        Me.MustRestartLabelNote.Font = New System.Drawing.Font(System.Windows.Forms.Control.DefaultFont, System.Drawing.FontStyle.Bold)
        '
        'MustRestartLabel
        '
        Me.MustRestartLabel.AutoSize = True
        Me.MustRestartLabel.Location = New System.Drawing.Point(68, 70)
        Me.MustRestartLabel.Name = "MustRestartLabel"
        Me.MustRestartLabel.Size = New System.Drawing.Size(45, 17)
        Me.MustRestartLabel.TabIndex = 2
        Me.MustRestartLabel.Text = "MustRestartLabel"
        Me.MustRestartLabel.ForeColor = System.Drawing.Color.Black
        '
        'GroupFileExtension
        '
        Me.GroupFileExtension.BackColor = System.Drawing.Color.Transparent
        Me.GroupFileExtension.Controls.Add(Me.cmdAttributeHraExtension)
        Me.GroupFileExtension.Location = New System.Drawing.Point(3, 99)
        Me.GroupFileExtension.Name = "GroupFileExtension"
        Me.GroupFileExtension.Size = New System.Drawing.Size(309, 67)
        Me.GroupFileExtension.TabIndex = 7
        Me.GroupFileExtension.TabStop = False
        Me.GroupFileExtension.Text = "File Extension"
        '
        'cmdAttributeHraExtension
        '
        Me.cmdAttributeHraExtension.AutoSize = True
        Me.cmdAttributeHraExtension.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdAttributeHraExtension.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdAttributeHraExtension.ForeColor = System.Drawing.Color.Black
        Me.cmdAttributeHraExtension.Location = New System.Drawing.Point(25, 29)
        Me.cmdAttributeHraExtension.Name = "cmdAttributeHraExtension"
        Me.cmdAttributeHraExtension.Size = New System.Drawing.Size(180, 23)
        Me.cmdAttributeHraExtension.TabIndex = 15
        Me.cmdAttributeHraExtension.Text = "Attribute .hra extension to IHRTool"
        '
        'GroupColorTheme
        '
        Me.GroupColorTheme.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupColorTheme.BackColor = System.Drawing.Color.Transparent
        Me.GroupColorTheme.Controls.Add(Me.ComboBox1)
        Me.GroupColorTheme.Location = New System.Drawing.Point(318, 99)
        Me.GroupColorTheme.Name = "GroupColorTheme"
        Me.GroupColorTheme.Size = New System.Drawing.Size(313, 67)
        Me.GroupColorTheme.TabIndex = 8
        Me.GroupColorTheme.TabStop = False
        Me.GroupColorTheme.Text = "Color Theme"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"Blue 1", "Blue 2", "Gray 1", "Gray 2"})
        Me.ComboBox1.Location = New System.Drawing.Point(44, 31)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(207, 21)
        Me.ComboBox1.TabIndex = 0
        '
        'ucMainOption
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.GroupColorTheme)
        Me.Controls.Add(Me.GroupLanguage)
        Me.Controls.Add(Me.GroupFileExtension)
        Me.Name = "ucMainOption"
        Me.Size = New System.Drawing.Size(634, 170)
        Me.GroupLanguage.ResumeLayout(False)
        Me.GroupLanguage.PerformLayout()
        Me.GroupFileExtension.ResumeLayout(False)
        Me.GroupFileExtension.PerformLayout()
        Me.GroupColorTheme.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupLanguage As System.Windows.Forms.GroupBox
    Friend WithEvents MustRestartLabelNote As System.Windows.Forms.Label
    Friend WithEvents MustRestartLabel As System.Windows.Forms.Label
    Friend WithEvents rbFrench As System.Windows.Forms.RadioButton
    Friend WithEvents rbEnglish As System.Windows.Forms.RadioButton
    Friend WithEvents GroupFileExtension As System.Windows.Forms.GroupBox
    Friend WithEvents cmdAttributeHraExtension As GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton
    Friend WithEvents GroupColorTheme As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox

End Class
