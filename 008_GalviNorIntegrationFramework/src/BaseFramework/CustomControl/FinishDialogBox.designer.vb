Imports GalviNor.Integration.LanguageResources


Namespace BaseFramework.CustomControl
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FinishDialogBox
  Inherits System.Windows.Forms.Form

  'Form remplace la méthode Dispose pour nettoyer la liste de composants.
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
    Me.Panel1 = New System.Windows.Forms.Panel()
    Me.cmdFinish = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton()
    Me.SuspendLayout()
    '
    'Panel1
    '
    Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Panel1.BackColor = System.Drawing.Color.Transparent
    Me.Panel1.Location = New System.Drawing.Point(0, 0)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(913, 688)
    Me.Panel1.TabIndex = 1
    '
    'cmdFinish
    '
    Me.cmdFinish.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdFinish.BackColor = System.Drawing.SystemColors.ButtonHighlight
    Me.cmdFinish.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.cmdFinish.ForeColor = System.Drawing.Color.Black
    Me.cmdFinish.Location = New System.Drawing.Point(793, 647)
    Me.cmdFinish.Name = "cmdFinish"
    Me.cmdFinish.Size = New System.Drawing.Size(108, 30)
    Me.cmdFinish.TabIndex = 7
    Me.cmdFinish.Text = "OK"
    '
    'FinishDialogBox
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.AutoScroll = True
    Me.ClientSize = New System.Drawing.Size(913, 689)
    Me.Controls.Add(Me.cmdFinish)
    Me.Controls.Add(Me.Panel1)
    Me.MinimizeBox = False
    Me.Name = "FinishDialogBox"
    Me.ShowIcon = False
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents cmdFinish As BaseFramework.CustomControl.GradientButton
  Const STR_OK As Int32 = 3604

End Class
End Namespace
