<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintManager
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
        Me.components = New System.ComponentModel.Container()
        Me.ModuleBar = New Guifreaks.NavigationBar.NaviBar(Me.components)
        Me.TestBand = New Guifreaks.NavigationBar.NaviBand(Me.components)
        CType(Me.ModuleBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ModuleBar.SuspendLayout()
        Me.TestBand.SuspendLayout()
        Me.SuspendLayout()
        '
        'ModuleBar
        '
        Me.ModuleBar.ActiveBand = Nothing
        Me.ModuleBar.Controls.Add(Me.TestBand)
        Me.ModuleBar.Dock = System.Windows.Forms.DockStyle.Left
        Me.ModuleBar.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.Office2003Blue
        Me.ModuleBar.Location = New System.Drawing.Point(0, 0)
        Me.ModuleBar.Name = "ModuleBar"
        Me.ModuleBar.ShowCollapseButton = False
        Me.ModuleBar.ShowMinimizeButton = False
        Me.ModuleBar.ShowMoreOptionsButton = False
        Me.ModuleBar.Size = New System.Drawing.Size(171, 382)
        Me.ModuleBar.TabIndex = 45
        Me.ModuleBar.Text = "Module selection"
        '
        'TestBand
        '
        '
        'TestBand.ClientArea
        '
        Me.TestBand.ClientArea.Location = New System.Drawing.Point(0, 0)
        Me.TestBand.ClientArea.Name = "ClientArea"
        Me.TestBand.ClientArea.Size = New System.Drawing.Size(169, 315)
        Me.TestBand.ClientArea.TabIndex = 0
        Me.TestBand.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.Office2003Blue
        Me.TestBand.Location = New System.Drawing.Point(1, 27)
        Me.TestBand.Name = "TestBand"
        Me.TestBand.Size = New System.Drawing.Size(169, 315)
        Me.TestBand.TabIndex = 0
        Me.TestBand.Text = "Test"
        '
        'frmPrintManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(881, 382)
        Me.Controls.Add(Me.ModuleBar)
        Me.Name = "frmPrintManager"
        Me.Text = "frmPrintManager"
        CType(Me.ModuleBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ModuleBar.ResumeLayout(False)
        Me.TestBand.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ModuleBar As Guifreaks.NavigationBar.NaviBar
    Friend WithEvents TestBand As Guifreaks.NavigationBar.NaviBand
End Class
