Namespace BaseFramework.CustomControl
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucStreamLink
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucStreamLink))
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.picStream = New System.Windows.Forms.PictureBox()
        Me.cboStreams = New System.Windows.Forms.ComboBox()
        Me.lbStream = New System.Windows.Forms.Label()
        Me.cmdShowStream = New System.Windows.Forms.PictureBox()
        Me.Panel2.SuspendLayout()
        CType(Me.picStream, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdShowStream, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel2.Controls.Add(Me.cmdShowStream)
        Me.Panel2.Controls.Add(Me.picStream)
        Me.Panel2.Controls.Add(Me.cboStreams)
        Me.Panel2.Controls.Add(Me.lbStream)
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(230, 21)
        Me.Panel2.TabIndex = 1
        '
        'picStream
        '
        Me.picStream.BackColor = System.Drawing.Color.Transparent
        Me.picStream.Image = CType(resources.GetObject("picStream.Image"), System.Drawing.Image)
        Me.picStream.Location = New System.Drawing.Point(3, 2)
        Me.picStream.Margin = New System.Windows.Forms.Padding(0)
        Me.picStream.Name = "picStream"
        Me.picStream.Size = New System.Drawing.Size(17, 17)
        Me.picStream.TabIndex = 5
        Me.picStream.TabStop = False
        '
        'cboStreams
        '
        Me.cboStreams.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStreams.DropDownWidth = 150
        Me.cboStreams.FormattingEnabled = True
        Me.cboStreams.Location = New System.Drawing.Point(105, 0)
        Me.cboStreams.Margin = New System.Windows.Forms.Padding(0)
        Me.cboStreams.Name = "cboStreams"
        Me.cboStreams.Size = New System.Drawing.Size(107, 21)
        Me.cboStreams.TabIndex = 1
        '
        'lbStream
        '
        Me.lbStream.AutoSize = True
        Me.lbStream.BackColor = System.Drawing.Color.Transparent
        Me.lbStream.Location = New System.Drawing.Point(22, 3)
        Me.lbStream.Name = "lbStream"
        Me.lbStream.Size = New System.Drawing.Size(69, 13)
        Me.lbStream.TabIndex = 0
        Me.lbStream.Text = "Stream name"
        '
        'cmdShowStream
        '
        Me.cmdShowStream.BackColor = System.Drawing.Color.Transparent
        Me.cmdShowStream.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdShowStream.Image = My.Resources.ImagesIcone.loupe2_16x16px
        Me.cmdShowStream.Location = New System.Drawing.Point(214, 2)
        Me.cmdShowStream.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdShowStream.Name = "cmdShowStream"
        Me.cmdShowStream.Size = New System.Drawing.Size(16, 16)
        Me.cmdShowStream.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdShowStream.TabIndex = 6
        Me.cmdShowStream.TabStop = False
        '
        'ucStreamLink
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.Panel2)
        Me.Name = "ucStreamLink"
        Me.Size = New System.Drawing.Size(230, 21)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.picStream, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdShowStream, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cboStreams As System.Windows.Forms.ComboBox
    Friend WithEvents lbStream As System.Windows.Forms.Label
    Friend WithEvents picStream As System.Windows.Forms.PictureBox
    Friend WithEvents cmdShowStream As System.Windows.Forms.PictureBox
End Class
End Namespace
