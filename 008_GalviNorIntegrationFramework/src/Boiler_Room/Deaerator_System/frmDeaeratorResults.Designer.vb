Namespace Boiler_Room.Deaerator_System
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDeaeratorResults
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblBase = New System.Windows.Forms.Label
        Me.lblProposed = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblBase
        '
        Me.lblBase.Location = New System.Drawing.Point(12, 12)
        Me.lblBase.Name = "lblBase"
        Me.lblBase.Size = New System.Drawing.Size(200, 80)
        Me.lblBase.TabIndex = 0
        '
        'lblProposed
        '
        Me.lblProposed.Location = New System.Drawing.Point(224, 12)
        Me.lblProposed.Name = "lblProposed"
        Me.lblProposed.Size = New System.Drawing.Size(200, 80)
        Me.lblProposed.TabIndex = 1
        '
        'frmDeaeratorResults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(436, 104)
        Me.Controls.Add(Me.lblBase)
        Me.Controls.Add(Me.lblProposed)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDeaeratorResults"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblBase As System.Windows.Forms.Label
    Friend WithEvents lblProposed As System.Windows.Forms.Label
End Class
End Namespace
