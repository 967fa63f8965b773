<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAboutUs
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
    Friend WithEvents lbProductName As System.Windows.Forms.Label
    Friend WithEvents lbVersion As System.Windows.Forms.Label
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents lbCopyright As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAboutUs))
        Me.lbProductName = New System.Windows.Forms.Label
        Me.lbVersion = New System.Windows.Forms.Label
        Me.lbCopyright = New System.Windows.Forms.Label
        Me.OKButton = New System.Windows.Forms.Button
        Me.CNetHelpProvider = New System.Windows.Forms.HelpProvider
        Me.lbToolPurpose = New System.Windows.Forms.Label
        Me.lbDescription = New System.Windows.Forms.Label
        Me.lbURLZaldeza = New System.Windows.Forms.LinkLabel
        Me.lbLiscenceAgreement = New System.Windows.Forms.LinkLabel
        Me.lbSendComments = New System.Windows.Forms.Label
        Me.lbEmail = New System.Windows.Forms.LinkLabel
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.lbExpirationDate = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbProductName
        '
        Me.lbProductName.AutoSize = True
        Me.lbProductName.BackColor = System.Drawing.Color.Transparent
        Me.lbProductName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbProductName.ForeColor = System.Drawing.Color.White
        Me.CNetHelpProvider.SetHelpKeyword(Me.lbProductName, "ProcessStreams_Form_frmAboutUs.htm#frmAboutUs_LabelProductName")
        Me.CNetHelpProvider.SetHelpNavigator(Me.lbProductName, System.Windows.Forms.HelpNavigator.Topic)
        Me.lbProductName.Location = New System.Drawing.Point(16, 98)
        Me.lbProductName.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lbProductName.Name = "lbProductName"
        Me.CNetHelpProvider.SetShowHelp(Me.lbProductName, True)
        Me.lbProductName.Size = New System.Drawing.Size(52, 13)
        Me.lbProductName.TabIndex = 0
        Me.lbProductName.Text = "IHRTool"
        Me.lbProductName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbVersion
        '
        Me.lbVersion.AutoSize = True
        Me.lbVersion.BackColor = System.Drawing.Color.Transparent
        Me.lbVersion.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbVersion.ForeColor = System.Drawing.Color.White
        Me.CNetHelpProvider.SetHelpKeyword(Me.lbVersion, "ProcessStreams_Form_frmAboutUs.htm#frmAboutUs_LabelVersion")
        Me.CNetHelpProvider.SetHelpNavigator(Me.lbVersion, System.Windows.Forms.HelpNavigator.Topic)
        Me.lbVersion.Location = New System.Drawing.Point(16, 115)
        Me.lbVersion.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lbVersion.Name = "lbVersion"
        Me.CNetHelpProvider.SetShowHelp(Me.lbVersion, True)
        Me.lbVersion.Size = New System.Drawing.Size(99, 13)
        Me.lbVersion.TabIndex = 0
        Me.lbVersion.Text = "Version 0.5.0.2899"
        Me.lbVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbCopyright
        '
        Me.lbCopyright.AutoSize = True
        Me.lbCopyright.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbCopyright.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNetHelpProvider.SetHelpKeyword(Me.lbCopyright, "ProcessStreams_Form_frmAboutUs.htm#frmAboutUs_LabelCopyright")
        Me.CNetHelpProvider.SetHelpNavigator(Me.lbCopyright, System.Windows.Forms.HelpNavigator.Topic)
        Me.lbCopyright.Location = New System.Drawing.Point(3, 114)
        Me.lbCopyright.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lbCopyright.Name = "lbCopyright"
        Me.CNetHelpProvider.SetShowHelp(Me.lbCopyright, True)
        Me.lbCopyright.Size = New System.Drawing.Size(317, 13)
        Me.lbCopyright.TabIndex = 0
        Me.lbCopyright.Text = "Copyright © Example Agency 2009-2026"
        Me.lbCopyright.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CNetHelpProvider.SetHelpKeyword(Me.OKButton, "ProcessStreams_Form_frmAboutUs.htm#frmAboutUs_OKButton")
        Me.CNetHelpProvider.SetHelpNavigator(Me.OKButton, System.Windows.Forms.HelpNavigator.Topic)
        Me.OKButton.Location = New System.Drawing.Point(242, 256)
        Me.OKButton.Name = "OKButton"
        Me.CNetHelpProvider.SetShowHelp(Me.OKButton, True)
        Me.OKButton.Size = New System.Drawing.Size(75, 24)
        Me.OKButton.TabIndex = 0
        Me.OKButton.Text = "&OK"
        Me.CNetHelpProvider.HelpNamespace = "ProcessStreams.chm"
        '
        'lbToolPurpose
        '
        Me.lbToolPurpose.BackColor = System.Drawing.Color.Transparent
        Me.lbToolPurpose.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbToolPurpose.ForeColor = System.Drawing.Color.White
        Me.CNetHelpProvider.SetHelpKeyword(Me.lbToolPurpose, "ProcessStreams_Form_frmAboutUs.htm#frmAboutUs_LabelVersion")
        Me.CNetHelpProvider.SetHelpNavigator(Me.lbToolPurpose, System.Windows.Forms.HelpNavigator.Topic)
        Me.lbToolPurpose.Location = New System.Drawing.Point(0, 141)
        Me.lbToolPurpose.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lbToolPurpose.Name = "lbToolPurpose"
        Me.CNetHelpProvider.SetShowHelp(Me.lbToolPurpose, True)
        Me.lbToolPurpose.Size = New System.Drawing.Size(146, 136)
        Me.lbToolPurpose.TabIndex = 1
        Me.lbToolPurpose.Text = "IHRTool provides a systems approach using Process Integration principles to ident" & _
            "ify and asses heat recovery and operational projects in industries"
        Me.lbToolPurpose.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lbDescription
        '
        Me.lbDescription.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbDescription.Location = New System.Drawing.Point(3, 0)
        Me.lbDescription.Name = "lbDescription"
        Me.lbDescription.Size = New System.Drawing.Size(314, 73)
        Me.lbDescription.TabIndex = 1
        Me.lbDescription.Text = resources.GetString("lbDescription.Text")
        '
        'lbURLZaldeza
        '
        Me.lbURLZaldeza.AutoSize = True
        Me.lbURLZaldeza.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbURLZaldeza.Location = New System.Drawing.Point(3, 94)
        Me.lbURLZaldeza.Name = "lbURLZaldeza"
        Me.lbURLZaldeza.Size = New System.Drawing.Size(314, 13)
        Me.lbURLZaldeza.TabIndex = 2
        Me.lbURLZaldeza.TabStop = True
        Me.lbURLZaldeza.Text = "GalviNor Industrial Systems Optimization"
        Me.lbURLZaldeza.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbLiscenceAgreement
        '
        Me.lbLiscenceAgreement.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbLiscenceAgreement.Location = New System.Drawing.Point(3, 136)
        Me.lbLiscenceAgreement.Name = "lbLiscenceAgreement"
        Me.lbLiscenceAgreement.Size = New System.Drawing.Size(314, 17)
        Me.lbLiscenceAgreement.TabIndex = 3
        Me.lbLiscenceAgreement.TabStop = True
        Me.lbLiscenceAgreement.Text = "View the end-user licence agreement"
        '
        'lbSendComments
        '
        Me.lbSendComments.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbSendComments.Location = New System.Drawing.Point(3, 173)
        Me.lbSendComments.Name = "lbSendComments"
        Me.lbSendComments.Size = New System.Drawing.Size(314, 42)
        Me.lbSendComments.TabIndex = 4
        Me.lbSendComments.Text = "Please send any comments, suggestions for improvements, or descriptions of errors" & _
            " encountered to: "
        Me.lbSendComments.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lbEmail
        '
        Me.lbEmail.AutoSize = True
        Me.lbEmail.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbEmail.Location = New System.Drawing.Point(3, 153)
        Me.lbEmail.Name = "lbEmail"
        Me.lbEmail.Size = New System.Drawing.Size(314, 13)
        Me.lbEmail.TabIndex = 5
        Me.lbEmail.TabStop = True
        Me.lbEmail.Text = "feedback@contact.example"
        Me.lbEmail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lbDescription, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lbURLZaldeza, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lbCopyright, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lbLiscenceAgreement, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.OKButton, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.lbEmail, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lbSendComments, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lbExpirationDate, 0, 6)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(157, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 8
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 17.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 53.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(320, 283)
        Me.TableLayoutPanel1.TabIndex = 6
        '
        'lbExpirationDate
        '
        Me.lbExpirationDate.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbExpirationDate.Location = New System.Drawing.Point(3, 226)
        Me.lbExpirationDate.Name = "lbExpirationDate"
        Me.lbExpirationDate.Size = New System.Drawing.Size(314, 20)
        Me.lbExpirationDate.TabIndex = 6
        Me.lbExpirationDate.Text = "expiration date : YYYY-MM"
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Location = New System.Drawing.Point(12, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(480, 289)
        Me.Panel1.TabIndex = 7
        '
        'Panel2
        '
        Me.Panel2.BackgroundImage = My.Resources.Resources.About
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lbToolPurpose)
        Me.Panel2.Controls.Add(Me.lbProductName)
        Me.Panel2.Controls.Add(Me.lbVersion)
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(148, 279)
        Me.Panel2.TabIndex = 8
        '
        'frmAboutUs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.OKButton
        Me.ClientSize = New System.Drawing.Size(497, 307)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.CNetHelpProvider.SetHelpKeyword(Me, "ProcessStreams_Form_frmAboutUs.htm")
        Me.CNetHelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAboutUs"
        Me.Padding = New System.Windows.Forms.Padding(9)
        Me.CNetHelpProvider.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "AboutUs"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CNetHelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents lbDescription As System.Windows.Forms.Label
    Friend WithEvents lbURLZaldeza As System.Windows.Forms.LinkLabel
    Friend WithEvents lbLiscenceAgreement As System.Windows.Forms.LinkLabel
    Friend WithEvents lbSendComments As System.Windows.Forms.Label
    Friend WithEvents lbEmail As System.Windows.Forms.LinkLabel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lbToolPurpose As System.Windows.Forms.Label
    Friend WithEvents lbExpirationDate As System.Windows.Forms.Label

End Class
