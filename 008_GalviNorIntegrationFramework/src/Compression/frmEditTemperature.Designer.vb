Namespace Compression
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditTemperature
    Inherits GalviNor.Integration.Framework.BaseFramework.View.AForm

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
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditTemperature))
    Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
    Me.OK_Button = New System.Windows.Forms.Button()
    Me.Cancel_Button = New System.Windows.Forms.Button()
    Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Button20 = New System.Windows.Forms.Button()
    Me.Button1 = New System.Windows.Forms.Button()
    Me.tbTin = New System.Windows.Forms.TextBox()
    Me.tbTout = New System.Windows.Forms.TextBox()
    Me.tbFlowrate = New System.Windows.Forms.TextBox()
    Me.Button2 = New System.Windows.Forms.Button()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.TableLayoutPanel1.SuspendLayout()
    Me.SuspendLayout()
    '
    'TableLayoutPanel1
    '
    Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.TableLayoutPanel1.ColumnCount = 2
    Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
    Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
    Me.TableLayoutPanel1.Location = New System.Drawing.Point(307, 94)
    Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
    Me.TableLayoutPanel1.RowCount = 1
    Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
    Me.TableLayoutPanel1.TabIndex = 10
    '
    'OK_Button
    '
    Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
    Me.OK_Button.Location = New System.Drawing.Point(3, 3)
    Me.OK_Button.Name = "OK_Button"
    Me.OK_Button.Size = New System.Drawing.Size(67, 23)
    Me.OK_Button.TabIndex = 6
    Me.OK_Button.Text = "OK"
    '
    'Cancel_Button
    '
    Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
    Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Cancel_Button.ImageList = Me.ImageList1
    Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
    Me.Cancel_Button.Name = "Cancel_Button"
    Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
    Me.Cancel_Button.TabIndex = 7
    Me.Cancel_Button.Text = "Cancel"
    Me.Cancel_Button.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    '
    'ImageList1
    '
    Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
    Me.ImageList1.Images.SetKeyName(0, "error.png")
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(12, 9)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(104, 13)
    Me.Label1.TabIndex = 6
    Me.Label1.Text = "Tin cooling water/air"
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(12, 35)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(154, 13)
    Me.Label2.TabIndex = 7
    Me.Label2.Text = "Tout cooling water/air flow rate"
    '
    'Button20
    '
    Me.Button20.Location = New System.Drawing.Point(316, 5)
    Me.Button20.Name = "Button20"
    Me.Button20.Size = New System.Drawing.Size(53, 21)
    Me.Button20.TabIndex = 1
    Me.Button20.Text = "°C"
    Me.Button20.UseVisualStyleBackColor = True
    '
    'Button1
    '
    Me.Button1.Location = New System.Drawing.Point(316, 32)
    Me.Button1.Name = "Button1"
    Me.Button1.Size = New System.Drawing.Size(53, 21)
    Me.Button1.TabIndex = 3
    Me.Button1.Text = "°C"
    Me.Button1.UseVisualStyleBackColor = True
    '
    'tbTin
    '
    Me.tbTin.Location = New System.Drawing.Point(389, 6)
    Me.tbTin.Name = "tbTin"
    Me.tbTin.Size = New System.Drawing.Size(61, 20)
    Me.tbTin.TabIndex = 0
    Me.tbTin.Tag = "base"
    Me.tbTin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'tbTout
    '
    Me.tbTout.Location = New System.Drawing.Point(389, 32)
    Me.tbTout.Name = "tbTout"
    Me.tbTout.Size = New System.Drawing.Size(61, 20)
    Me.tbTout.TabIndex = 2
    Me.tbTout.Tag = "base"
    Me.tbTout.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'tbFlowrate
    '
    Me.tbFlowrate.Location = New System.Drawing.Point(389, 58)
    Me.tbFlowrate.Name = "tbFlowrate"
    Me.tbFlowrate.ReadOnly = True
    Me.tbFlowrate.Size = New System.Drawing.Size(61, 20)
    Me.tbFlowrate.TabIndex = 4
    Me.tbFlowrate.Tag = "base"
    Me.tbFlowrate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Button2
    '
    Me.Button2.Location = New System.Drawing.Point(316, 58)
    Me.Button2.Name = "Button2"
    Me.Button2.Size = New System.Drawing.Size(53, 21)
    Me.Button2.TabIndex = 5
    Me.Button2.Text = "kg/min"
    Me.Button2.UseVisualStyleBackColor = True
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Location = New System.Drawing.Point(12, 61)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(130, 13)
    Me.Label3.TabIndex = 8
    Me.Label3.Text = "Cooling water/air flow rate"
    '
    'frmEditTemperature
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(465, 135)
    Me.Controls.Add(Me.tbFlowrate)
    Me.Controls.Add(Me.Button2)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.tbTout)
    Me.Controls.Add(Me.tbTin)
    Me.Controls.Add(Me.Button1)
    Me.Controls.Add(Me.Button20)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.TableLayoutPanel1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmEditTemperature"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Edit temperature"
    Me.TableLayoutPanel1.ResumeLayout(False)
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents OK_Button As System.Windows.Forms.Button
  Friend WithEvents Cancel_Button As System.Windows.Forms.Button
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents Button20 As System.Windows.Forms.Button
  Friend WithEvents Button1 As System.Windows.Forms.Button
  Friend WithEvents tbTin As System.Windows.Forms.TextBox
  Friend WithEvents tbTout As System.Windows.Forms.TextBox
  Friend WithEvents tbFlowrate As System.Windows.Forms.TextBox
  Friend WithEvents Button2 As System.Windows.Forms.Button
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents ImageList1 As System.Windows.Forms.ImageList

End Class
End Namespace
