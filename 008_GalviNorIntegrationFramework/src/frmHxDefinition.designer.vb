<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHxDefinition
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
        Me.cboHxType = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.panelConcentricTube = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboFlowArrangement = New System.Windows.Forms.ComboBox()
        Me.panelShellAndTube = New System.Windows.Forms.GroupBox()
        Me.tbShellPasses = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.panelCrossFlow = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboMixedStream = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.panelConcentricTube.SuspendLayout()
        Me.panelShellAndTube.SuspendLayout()
        CType(Me.tbShellPasses, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelCrossFlow.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboHxType
        '
        Me.cboHxType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHxType.FormattingEnabled = True
        Me.cboHxType.Location = New System.Drawing.Point(137, 5)
        Me.cboHxType.Name = "cboHxType"
        Me.cboHxType.Size = New System.Drawing.Size(163, 21)
        Me.cboHxType.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(15, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 821
        Me.Label1.Text = "Hx type"
        '
        'panelConcentricTube
        '
        Me.panelConcentricTube.Controls.Add(Me.Label2)
        Me.panelConcentricTube.Controls.Add(Me.cboFlowArrangement)
        Me.panelConcentricTube.Location = New System.Drawing.Point(3, 38)
        Me.panelConcentricTube.Name = "panelConcentricTube"
        Me.panelConcentricTube.Size = New System.Drawing.Size(308, 52)
        Me.panelConcentricTube.TabIndex = 1
        Me.panelConcentricTube.TabStop = False
        Me.panelConcentricTube.Text = "Concentric Tube"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(15, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 13)
        Me.Label2.TabIndex = 823
        Me.Label2.Text = "Flow arrangement"
        '
        'cboFlowArrangement
        '
        Me.cboFlowArrangement.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFlowArrangement.FormattingEnabled = True
        Me.cboFlowArrangement.Location = New System.Drawing.Point(168, 19)
        Me.cboFlowArrangement.Name = "cboFlowArrangement"
        Me.cboFlowArrangement.Size = New System.Drawing.Size(132, 21)
        Me.cboFlowArrangement.TabIndex = 0
        '
        'panelShellAndTube
        '
        Me.panelShellAndTube.Controls.Add(Me.tbShellPasses)
        Me.panelShellAndTube.Controls.Add(Me.Label4)
        Me.panelShellAndTube.Location = New System.Drawing.Point(3, 96)
        Me.panelShellAndTube.Name = "panelShellAndTube"
        Me.panelShellAndTube.Size = New System.Drawing.Size(308, 52)
        Me.panelShellAndTube.TabIndex = 2
        Me.panelShellAndTube.TabStop = False
        Me.panelShellAndTube.Text = "Shell And Tube"
        '
        'tbShellPasses
        '
        Me.tbShellPasses.Location = New System.Drawing.Point(225, 19)
        Me.tbShellPasses.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.tbShellPasses.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.tbShellPasses.Name = "tbShellPasses"
        Me.tbShellPasses.Size = New System.Drawing.Size(75, 20)
        Me.tbShellPasses.TabIndex = 0
        Me.tbShellPasses.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(15, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(116, 13)
        Me.Label4.TabIndex = 824
        Me.Label4.Text = "Number of shell passes"
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.Location = New System.Drawing.Point(141, 10)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(75, 23)
        Me.cmdOk.TabIndex = 0
        Me.cmdOk.Text = "OK"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(222, 10)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'panelCrossFlow
        '
        Me.panelCrossFlow.Controls.Add(Me.Label6)
        Me.panelCrossFlow.Controls.Add(Me.cboMixedStream)
        Me.panelCrossFlow.Location = New System.Drawing.Point(3, 154)
        Me.panelCrossFlow.Name = "panelCrossFlow"
        Me.panelCrossFlow.Size = New System.Drawing.Size(308, 52)
        Me.panelCrossFlow.TabIndex = 3
        Me.panelCrossFlow.TabStop = False
        Me.panelCrossFlow.Text = "Cross Flow"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(15, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(69, 13)
        Me.Label6.TabIndex = 825
        Me.Label6.Text = "Mixed stream"
        '
        'cboMixedStream
        '
        Me.cboMixedStream.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMixedStream.FormattingEnabled = True
        Me.cboMixedStream.Location = New System.Drawing.Point(168, 19)
        Me.cboMixedStream.Name = "cboMixedStream"
        Me.cboMixedStream.Size = New System.Drawing.Size(132, 21)
        Me.cboMixedStream.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cboHxType)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(308, 29)
        Me.Panel1.TabIndex = 0
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel1)
        Me.FlowLayoutPanel1.Controls.Add(Me.panelConcentricTube)
        Me.FlowLayoutPanel1.Controls.Add(Me.panelShellAndTube)
        Me.FlowLayoutPanel1.Controls.Add(Me.panelCrossFlow)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel2)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(2, 12)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(314, 251)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cmdCancel)
        Me.Panel2.Controls.Add(Me.cmdOk)
        Me.Panel2.Location = New System.Drawing.Point(3, 212)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(300, 36)
        Me.Panel2.TabIndex = 4
        '
        'frmHxDefinition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(319, 320)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHxDefinition"
        Me.ShowIcon = False
        Me.Text = "Hx Definition"
        Me.panelConcentricTube.ResumeLayout(False)
        Me.panelConcentricTube.PerformLayout()
        Me.panelShellAndTube.ResumeLayout(False)
        Me.panelShellAndTube.PerformLayout()
        CType(Me.tbShellPasses, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelCrossFlow.ResumeLayout(False)
        Me.panelCrossFlow.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboHxType As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents panelConcentricTube As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboFlowArrangement As System.Windows.Forms.ComboBox
    Friend WithEvents panelShellAndTube As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tbShellPasses As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents panelCrossFlow As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboMixedStream As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
End Class
