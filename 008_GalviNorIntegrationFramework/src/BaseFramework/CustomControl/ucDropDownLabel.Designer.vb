Namespace BaseFramework.CustomControl
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDropDownLabel
  Inherits System.Windows.Forms.UserControl

  'UserControl remplace la méthode Dispose pour nettoyer la liste de composants.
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

  'Requise par le Concepteur Windows Form
  Private components As System.ComponentModel.IContainer

  'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
  'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
  'Ne la modifiez pas à l'aide de l'éditeur de code.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.lbTitle = New System.Windows.Forms.Label()
    Me.PanelTitle = New System.Windows.Forms.Panel()
    Me.DropDownList = New System.Windows.Forms.ListBox()
    Me.cmdExpand = New System.Windows.Forms.PictureBox()
    Me.PanelTitle.SuspendLayout()
    CType(Me.cmdExpand, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout
    '
    'lbTitle
    '
    Me.lbTitle.AutoSize = true
    Me.lbTitle.BackColor = System.Drawing.Color.Transparent
    Me.lbTitle.ForeColor = System.Drawing.Color.White
    Me.lbTitle.Location = New System.Drawing.Point(0, 0)
    Me.lbTitle.Margin = New System.Windows.Forms.Padding(0)
    Me.lbTitle.Name = "lbTitle"
    Me.lbTitle.Size = New System.Drawing.Size(45, 13)
    Me.lbTitle.TabIndex = 815
    Me.lbTitle.Text = "Unit (SI)"
    '
    'PanelTitle
    '
    Me.PanelTitle.AutoSize = true
    Me.PanelTitle.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.PanelTitle.BackColor = System.Drawing.Color.Transparent
    Me.PanelTitle.Controls.Add(Me.cmdExpand)
    Me.PanelTitle.Controls.Add(Me.lbTitle)
    Me.PanelTitle.Location = New System.Drawing.Point(0, 0)
    Me.PanelTitle.Margin = New System.Windows.Forms.Padding(0)
    Me.PanelTitle.Name = "PanelTitle"
    Me.PanelTitle.Size = New System.Drawing.Size(55, 13)
    Me.PanelTitle.TabIndex = 818
    '
    'DropDownList
    '
    Me.DropDownList.BackColor = System.Drawing.SystemColors.ControlDark
    Me.DropDownList.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.DropDownList.ForeColor = System.Drawing.Color.White
    Me.DropDownList.FormattingEnabled = true
    Me.DropDownList.Items.AddRange(New Object() {"SI", "Imp"})
    Me.DropDownList.Location = New System.Drawing.Point(0, 16)
    Me.DropDownList.Margin = New System.Windows.Forms.Padding(0)
    Me.DropDownList.Name = "DropDownList"
    Me.DropDownList.Size = New System.Drawing.Size(58, 26)
    Me.DropDownList.TabIndex = 819
    Me.DropDownList.Visible = false
    '
    'cmdExpand
    '
    Me.cmdExpand.BackColor = System.Drawing.Color.Transparent
    Me.cmdExpand.Image = My.Resources.ImagesIcone.ExpandIconWhite
    Me.cmdExpand.Location = New System.Drawing.Point(46, 4)
    Me.cmdExpand.Margin = New System.Windows.Forms.Padding(0)
    Me.cmdExpand.Name = "cmdExpand"
    Me.cmdExpand.Size = New System.Drawing.Size(9, 6)
    Me.cmdExpand.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
    Me.cmdExpand.TabIndex = 816
    Me.cmdExpand.TabStop = false
    '
    'ucCoolCombobox_v2
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.AutoSize = true
    Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.BackColor = System.Drawing.Color.Transparent
    Me.Controls.Add(Me.DropDownList)
    Me.Controls.Add(Me.PanelTitle)
    Me.Margin = New System.Windows.Forms.Padding(0)
    Me.Name = "ucCoolCombobox_v2"
    Me.Size = New System.Drawing.Size(58, 42)
    Me.PanelTitle.ResumeLayout(false)
    Me.PanelTitle.PerformLayout
    CType(Me.cmdExpand,System.ComponentModel.ISupportInitialize).EndInit
    Me.ResumeLayout(false)
    Me.PerformLayout

End Sub
  Friend WithEvents lbTitle As System.Windows.Forms.Label
  Friend WithEvents cmdExpand As System.Windows.Forms.PictureBox
  Friend WithEvents PanelTitle As System.Windows.Forms.Panel
  Friend WithEvents DropDownList As System.Windows.Forms.ListBox

End Class
End Namespace
