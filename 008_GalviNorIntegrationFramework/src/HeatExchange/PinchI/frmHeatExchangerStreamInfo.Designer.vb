Namespace HeatExchange.PinchI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHeatExchangerStreamInfo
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
        Me.lblXExchangerName = New System.Windows.Forms.Label
        Me.txtExchangerName = New System.Windows.Forms.TextBox
        Me.txtHotStreamName = New System.Windows.Forms.TextBox
        Me.lblXHotStreamName = New System.Windows.Forms.Label
        Me.txtHotStreamInitialTemperature = New System.Windows.Forms.TextBox
        Me.lblXHotStreamInitialTemperature = New System.Windows.Forms.Label
        Me.txtHotStreamFinalTemperature = New System.Windows.Forms.TextBox
        Me.lblXHotStreamFinalTemperature = New System.Windows.Forms.Label
        Me.lblHotStreamType = New System.Windows.Forms.Label
        Me.cboHotStreamType = New System.Windows.Forms.ComboBox
        Me.cboColdStreamType = New System.Windows.Forms.ComboBox
        Me.lblColdStreamType = New System.Windows.Forms.Label
        Me.txtColdStreamFinalTemperature = New System.Windows.Forms.TextBox
        Me.lblXColdStreamFinalTemperature = New System.Windows.Forms.Label
        Me.txtColdStreamInitialTemperature = New System.Windows.Forms.TextBox
        Me.lblXColdStreamInitialTemperature = New System.Windows.Forms.Label
        Me.txtColdStreamName = New System.Windows.Forms.TextBox
        Me.lblXColdStreamName = New System.Windows.Forms.Label
        Me.txtComments = New System.Windows.Forms.TextBox
        Me.lblXComment = New System.Windows.Forms.Label
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblXExchangerName
        '
        Me.lblXExchangerName.AutoSize = True
        Me.lblXExchangerName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblXExchangerName.Location = New System.Drawing.Point(18, 18)
        Me.lblXExchangerName.Name = "lblXExchangerName"
        Me.lblXExchangerName.Size = New System.Drawing.Size(87, 13)
        Me.lblXExchangerName.TabIndex = 0
        Me.lblXExchangerName.Text = "Exchanger name"
        '
        'txtExchangerName
        '
        Me.txtExchangerName.Location = New System.Drawing.Point(174, 15)
        Me.txtExchangerName.Name = "txtExchangerName"
        Me.txtExchangerName.Size = New System.Drawing.Size(119, 20)
        Me.txtExchangerName.TabIndex = 0
        '
        'txtHotStreamName
        '
        Me.txtHotStreamName.Location = New System.Drawing.Point(174, 78)
        Me.txtHotStreamName.Name = "txtHotStreamName"
        Me.txtHotStreamName.Size = New System.Drawing.Size(119, 20)
        Me.txtHotStreamName.TabIndex = 2
        '
        'lblXHotStreamName
        '
        Me.lblXHotStreamName.AutoSize = True
        Me.lblXHotStreamName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblXHotStreamName.Location = New System.Drawing.Point(18, 81)
        Me.lblXHotStreamName.Name = "lblXHotStreamName"
        Me.lblXHotStreamName.Size = New System.Drawing.Size(87, 13)
        Me.lblXHotStreamName.TabIndex = 2
        Me.lblXHotStreamName.Text = "Hot stream name"
        '
        'txtHotStreamInitialTemperature
        '
        Me.txtHotStreamInitialTemperature.Location = New System.Drawing.Point(174, 104)
        Me.txtHotStreamInitialTemperature.Name = "txtHotStreamInitialTemperature"
        Me.txtHotStreamInitialTemperature.Size = New System.Drawing.Size(50, 20)
        Me.txtHotStreamInitialTemperature.TabIndex = 4
        '
        'lblXHotStreamInitialTemperature
        '
        Me.lblXHotStreamInitialTemperature.AutoSize = True
        Me.lblXHotStreamInitialTemperature.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblXHotStreamInitialTemperature.Location = New System.Drawing.Point(18, 107)
        Me.lblXHotStreamInitialTemperature.Name = "lblXHotStreamInitialTemperature"
        Me.lblXHotStreamInitialTemperature.Size = New System.Drawing.Size(143, 13)
        Me.lblXHotStreamInitialTemperature.TabIndex = 4
        Me.lblXHotStreamInitialTemperature.Text = "Hot stream initial temperature"
        '
        'txtHotStreamFinalTemperature
        '
        Me.txtHotStreamFinalTemperature.Location = New System.Drawing.Point(174, 130)
        Me.txtHotStreamFinalTemperature.Name = "txtHotStreamFinalTemperature"
        Me.txtHotStreamFinalTemperature.Size = New System.Drawing.Size(50, 20)
        Me.txtHotStreamFinalTemperature.TabIndex = 6
        '
        'lblXHotStreamFinalTemperature
        '
        Me.lblXHotStreamFinalTemperature.AutoSize = True
        Me.lblXHotStreamFinalTemperature.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblXHotStreamFinalTemperature.Location = New System.Drawing.Point(18, 133)
        Me.lblXHotStreamFinalTemperature.Name = "lblXHotStreamFinalTemperature"
        Me.lblXHotStreamFinalTemperature.Size = New System.Drawing.Size(139, 13)
        Me.lblXHotStreamFinalTemperature.TabIndex = 6
        Me.lblXHotStreamFinalTemperature.Text = "Hot stream final temperature"
        '
        'lblHotStreamType
        '
        Me.lblHotStreamType.AutoSize = True
        Me.lblHotStreamType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHotStreamType.Location = New System.Drawing.Point(18, 159)
        Me.lblHotStreamType.Name = "lblHotStreamType"
        Me.lblHotStreamType.Size = New System.Drawing.Size(81, 13)
        Me.lblHotStreamType.TabIndex = 8
        Me.lblHotStreamType.Text = "Hot stream type"
        '
        'cboHotStreamType
        '
        Me.cboHotStreamType.FormattingEnabled = True
        Me.cboHotStreamType.Location = New System.Drawing.Point(174, 156)
        Me.cboHotStreamType.Name = "cboHotStreamType"
        Me.cboHotStreamType.Size = New System.Drawing.Size(119, 21)
        Me.cboHotStreamType.TabIndex = 8
        '
        'cboColdStreamType
        '
        Me.cboColdStreamType.FormattingEnabled = True
        Me.cboColdStreamType.Location = New System.Drawing.Point(465, 156)
        Me.cboColdStreamType.Name = "cboColdStreamType"
        Me.cboColdStreamType.Size = New System.Drawing.Size(119, 21)
        Me.cboColdStreamType.TabIndex = 9
        '
        'lblColdStreamType
        '
        Me.lblColdStreamType.AutoSize = True
        Me.lblColdStreamType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblColdStreamType.Location = New System.Drawing.Point(309, 159)
        Me.lblColdStreamType.Name = "lblColdStreamType"
        Me.lblColdStreamType.Size = New System.Drawing.Size(85, 13)
        Me.lblColdStreamType.TabIndex = 16
        Me.lblColdStreamType.Text = "Cold stream type"
        '
        'txtColdStreamFinalTemperature
        '
        Me.txtColdStreamFinalTemperature.Location = New System.Drawing.Point(465, 130)
        Me.txtColdStreamFinalTemperature.Name = "txtColdStreamFinalTemperature"
        Me.txtColdStreamFinalTemperature.Size = New System.Drawing.Size(50, 20)
        Me.txtColdStreamFinalTemperature.TabIndex = 7
        '
        'lblXColdStreamFinalTemperature
        '
        Me.lblXColdStreamFinalTemperature.AutoSize = True
        Me.lblXColdStreamFinalTemperature.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblXColdStreamFinalTemperature.Location = New System.Drawing.Point(309, 133)
        Me.lblXColdStreamFinalTemperature.Name = "lblXColdStreamFinalTemperature"
        Me.lblXColdStreamFinalTemperature.Size = New System.Drawing.Size(143, 13)
        Me.lblXColdStreamFinalTemperature.TabIndex = 14
        Me.lblXColdStreamFinalTemperature.Text = "Cold stream final temperature"
        '
        'txtColdStreamInitialTemperature
        '
        Me.txtColdStreamInitialTemperature.Location = New System.Drawing.Point(465, 104)
        Me.txtColdStreamInitialTemperature.Name = "txtColdStreamInitialTemperature"
        Me.txtColdStreamInitialTemperature.Size = New System.Drawing.Size(50, 20)
        Me.txtColdStreamInitialTemperature.TabIndex = 5
        '
        'lblXColdStreamInitialTemperature
        '
        Me.lblXColdStreamInitialTemperature.AutoSize = True
        Me.lblXColdStreamInitialTemperature.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblXColdStreamInitialTemperature.Location = New System.Drawing.Point(309, 107)
        Me.lblXColdStreamInitialTemperature.Name = "lblXColdStreamInitialTemperature"
        Me.lblXColdStreamInitialTemperature.Size = New System.Drawing.Size(147, 13)
        Me.lblXColdStreamInitialTemperature.TabIndex = 12
        Me.lblXColdStreamInitialTemperature.Text = "Cold stream initial temperature"
        '
        'txtColdStreamName
        '
        Me.txtColdStreamName.Location = New System.Drawing.Point(465, 78)
        Me.txtColdStreamName.Name = "txtColdStreamName"
        Me.txtColdStreamName.Size = New System.Drawing.Size(119, 20)
        Me.txtColdStreamName.TabIndex = 3
        '
        'lblXColdStreamName
        '
        Me.lblXColdStreamName.AutoSize = True
        Me.lblXColdStreamName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblXColdStreamName.Location = New System.Drawing.Point(309, 81)
        Me.lblXColdStreamName.Name = "lblXColdStreamName"
        Me.lblXColdStreamName.Size = New System.Drawing.Size(91, 13)
        Me.lblXColdStreamName.TabIndex = 10
        Me.lblXColdStreamName.Text = "Cold stream name"
        '
        'txtComments
        '
        Me.txtComments.Location = New System.Drawing.Point(371, 15)
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(213, 47)
        Me.txtComments.TabIndex = 1
        '
        'lblXComment
        '
        Me.lblXComment.AutoSize = True
        Me.lblXComment.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblXComment.Location = New System.Drawing.Point(309, 18)
        Me.lblXComment.Name = "lblXComment"
        Me.lblXComment.Size = New System.Drawing.Size(56, 13)
        Me.lblXComment.TabIndex = 18
        Me.lblXComment.Text = "Comments"
        '
        'cmdOK
        '
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(434, 183)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(71, 21)
        Me.cmdOK.TabIndex = 10
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(513, 184)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(71, 20)
        Me.cmdCancel.TabIndex = 11
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmHeatExchangerStreamInfo
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(596, 212)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.txtComments)
        Me.Controls.Add(Me.lblXComment)
        Me.Controls.Add(Me.cboColdStreamType)
        Me.Controls.Add(Me.lblColdStreamType)
        Me.Controls.Add(Me.txtColdStreamFinalTemperature)
        Me.Controls.Add(Me.lblXColdStreamFinalTemperature)
        Me.Controls.Add(Me.txtColdStreamInitialTemperature)
        Me.Controls.Add(Me.lblXColdStreamInitialTemperature)
        Me.Controls.Add(Me.txtColdStreamName)
        Me.Controls.Add(Me.lblXColdStreamName)
        Me.Controls.Add(Me.cboHotStreamType)
        Me.Controls.Add(Me.lblHotStreamType)
        Me.Controls.Add(Me.txtHotStreamFinalTemperature)
        Me.Controls.Add(Me.lblXHotStreamFinalTemperature)
        Me.Controls.Add(Me.txtHotStreamInitialTemperature)
        Me.Controls.Add(Me.lblXHotStreamInitialTemperature)
        Me.Controls.Add(Me.txtHotStreamName)
        Me.Controls.Add(Me.lblXHotStreamName)
        Me.Controls.Add(Me.txtExchangerName)
        Me.Controls.Add(Me.lblXExchangerName)
        Me.ForeColor = System.Drawing.Color.Red
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmHeatExchangerStreamInfo"
        Me.Text = "Form1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblXExchangerName As System.Windows.Forms.Label
    Friend WithEvents txtExchangerName As System.Windows.Forms.TextBox
    Friend WithEvents txtHotStreamName As System.Windows.Forms.TextBox
    Friend WithEvents lblXHotStreamName As System.Windows.Forms.Label
    Friend WithEvents txtHotStreamInitialTemperature As System.Windows.Forms.TextBox
    Friend WithEvents lblXHotStreamInitialTemperature As System.Windows.Forms.Label
    Friend WithEvents txtHotStreamFinalTemperature As System.Windows.Forms.TextBox
    Friend WithEvents lblXHotStreamFinalTemperature As System.Windows.Forms.Label
    Friend WithEvents lblHotStreamType As System.Windows.Forms.Label
    Friend WithEvents cboHotStreamType As System.Windows.Forms.ComboBox
    Friend WithEvents cboColdStreamType As System.Windows.Forms.ComboBox
    Friend WithEvents lblColdStreamType As System.Windows.Forms.Label
    Friend WithEvents txtColdStreamFinalTemperature As System.Windows.Forms.TextBox
    Friend WithEvents lblXColdStreamFinalTemperature As System.Windows.Forms.Label
    Friend WithEvents txtColdStreamInitialTemperature As System.Windows.Forms.TextBox
    Friend WithEvents lblXColdStreamInitialTemperature As System.Windows.Forms.Label
    Friend WithEvents txtColdStreamName As System.Windows.Forms.TextBox
    Friend WithEvents lblXColdStreamName As System.Windows.Forms.Label
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents lblXComment As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
End Namespace
