<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmErrorLog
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
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmErrorLog))
        Me.lvErrorLog = New System.Windows.Forms.ListView
        Me.colHead1 = New System.Windows.Forms.ColumnHeader
        Me.colHead2 = New System.Windows.Forms.ColumnHeader
        Me.colHead3 = New System.Windows.Forms.ColumnHeader
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.CNetHelpProvider = New System.Windows.Forms.HelpProvider
        Me.SuspendLayout()
        '
        'lvErrorLog
        '
        Me.lvErrorLog.BackColor = System.Drawing.SystemColors.Window
        Me.lvErrorLog.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colHead1, Me.colHead2, Me.colHead3})
        Me.lvErrorLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvErrorLog.FullRowSelect = True
        Me.lvErrorLog.GridLines = True
        Me.CNetHelpProvider.SetHelpKeyword(Me.lvErrorLog, "ProcessStreams_Form_frmErrorLog.htm#frmErrorLog_lvErrorLog")
        Me.CNetHelpProvider.SetHelpNavigator(Me.lvErrorLog, System.Windows.Forms.HelpNavigator.Topic)
        Me.lvErrorLog.Location = New System.Drawing.Point(0, 0)
        Me.lvErrorLog.MultiSelect = False
        Me.lvErrorLog.Name = "lvErrorLog"
        Me.CNetHelpProvider.SetShowHelp(Me.lvErrorLog, True)
        Me.lvErrorLog.Size = New System.Drawing.Size(594, 348)
        Me.lvErrorLog.SmallImageList = Me.ImageList1
        Me.lvErrorLog.TabIndex = 2
        Me.lvErrorLog.UseCompatibleStateImageBehavior = False
        Me.lvErrorLog.View = System.Windows.Forms.View.Details
        '
        'colHead1
        '
        Me.colHead1.Text = ""
        Me.colHead1.Width = 25
        '
        'colHead2
        '
        Me.colHead2.Text = "Equipment"
        Me.colHead2.Width = 165
        '
        'colHead3
        '
        Me.colHead3.Text = "Comment"
        Me.colHead3.Width = 530
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "info.png")
        Me.ImageList1.Images.SetKeyName(1, "warning.png")
        Me.ImageList1.Images.SetKeyName(2, "error2.png")
        '
        'CNetHelpProvider
        '
        Me.CNetHelpProvider.HelpNamespace = "ProcessStreams.chm"
        '
        'frmErrorLog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(594, 348)
        Me.Controls.Add(Me.lvErrorLog)
        Me.CNetHelpProvider.SetHelpKeyword(Me, "ProcessStreams_Form_frmErrorLog.htm")
        Me.CNetHelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "frmErrorLog"
        Me.CNetHelpProvider.SetShowHelp(Me, True)
        Me.Text = "frmErrorLog"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvErrorLog As System.Windows.Forms.ListView
    Friend WithEvents colHead1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents colHead2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents colHead3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents CNetHelpProvider As System.Windows.Forms.HelpProvider
End Class
