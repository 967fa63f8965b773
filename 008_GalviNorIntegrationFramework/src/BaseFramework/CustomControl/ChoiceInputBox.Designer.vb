Imports GalviNor.Util.Form
Namespace BaseFramework.CustomControl
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChoiceInputBox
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Cancel_Button = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton()
        Me.OK_Button = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.panelBaseProposed = New System.Windows.Forms.Panel()
        Me.rbBoth = New System.Windows.Forms.RadioButton()
        Me.rbProposedCase = New System.Windows.Forms.RadioButton()
        Me.rbBaseCase = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboChoices = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.panelBaseProposed.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 69.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(211, 158)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(145, 32)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'Cancel_Button
        '
        Me.Cancel_Button.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.ForeColor = System.Drawing.Color.Black
        Me.Cancel_Button.Location = New System.Drawing.Point(79, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(63, 23)
        Me.Cancel_Button.TabIndex = 102
        Me.Cancel_Button.Text = "Cancel"
        '
        'OK_Button
        '
        Me.OK_Button.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.OK_Button.ForeColor = System.Drawing.Color.Black
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 101
        Me.OK_Button.Text = "OK"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(14, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(342, 19)
        Me.Label1.TabIndex = 100
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(12, 31)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(342, 20)
        Me.TextBox1.TabIndex = 0
        '
        'panelBaseProposed
        '
        Me.panelBaseProposed.BackColor = System.Drawing.Color.Transparent
        Me.panelBaseProposed.Controls.Add(Me.rbBoth)
        Me.panelBaseProposed.Controls.Add(Me.rbProposedCase)
        Me.panelBaseProposed.Controls.Add(Me.rbBaseCase)
        Me.panelBaseProposed.Controls.Add(Me.Label2)
        Me.panelBaseProposed.Location = New System.Drawing.Point(12, 84)
        Me.panelBaseProposed.Name = "panelBaseProposed"
        Me.panelBaseProposed.Size = New System.Drawing.Size(270, 68)
        Me.panelBaseProposed.TabIndex = 1
        '
        'rbBoth
        '
        Me.rbBoth.AutoSize = True
        Me.rbBoth.Location = New System.Drawing.Point(76, 49)
        Me.rbBoth.Name = "rbBoth"
        Me.rbBoth.Size = New System.Drawing.Size(170, 17)
        Me.rbBoth.TabIndex = 2
        Me.rbBoth.TabStop = True
        Me.rbBoth.Text = "Base case and Proposed case"
        Me.rbBoth.UseVisualStyleBackColor = True
        '
        'rbProposedCase
        '
        Me.rbProposedCase.AutoSize = True
        Me.rbProposedCase.Location = New System.Drawing.Point(76, 26)
        Me.rbProposedCase.Name = "rbProposedCase"
        Me.rbProposedCase.Size = New System.Drawing.Size(118, 17)
        Me.rbProposedCase.TabIndex = 1
        Me.rbProposedCase.TabStop = True
        Me.rbProposedCase.Text = "Proposed case only"
        Me.rbProposedCase.UseVisualStyleBackColor = True
        '
        'rbBaseCase
        '
        Me.rbBaseCase.AutoSize = True
        Me.rbBaseCase.Location = New System.Drawing.Point(76, 3)
        Me.rbBaseCase.Name = "rbBaseCase"
        Me.rbBaseCase.Size = New System.Drawing.Size(97, 17)
        Me.rbBaseCase.TabIndex = 0
        Me.rbBaseCase.TabStop = True
        Me.rbBaseCase.Text = "Base case only"
        Me.rbBaseCase.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(2, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 13)
        Me.Label2.TabIndex = 100
        Me.Label2.Text = "Create in"
        '
        'cboChoices
        '
        Me.cboChoices.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChoices.FormattingEnabled = True
        Me.cboChoices.Location = New System.Drawing.Point(12, 57)
        Me.cboChoices.Name = "cboChoices"
        Me.cboChoices.Size = New System.Drawing.Size(171, 21)
        Me.cboChoices.TabIndex = 101
        '
        'ChoiceInputBox
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(379, 195)
        Me.Controls.Add(Me.cboChoices)
        Me.Controls.Add(Me.panelBaseProposed)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ChoiceInputBox"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.panelBaseProposed.ResumeLayout(False)
        Me.panelBaseProposed.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents panelBaseProposed As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rbBoth As System.Windows.Forms.RadioButton
    Friend WithEvents rbProposedCase As System.Windows.Forms.RadioButton
    Friend WithEvents rbBaseCase As System.Windows.Forms.RadioButton
    Friend WithEvents Cancel_Button As GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton
    Friend WithEvents OK_Button As GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton
    Friend WithEvents cboChoices As System.Windows.Forms.ComboBox

End Class
End Namespace
