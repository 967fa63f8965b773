Namespace Boiler_Room.Boilerroom_System
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBoilerResults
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
        Me.UcEquipmentBar1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar()
        Me.flpLines = New System.Windows.Forms.FlowLayoutPanel()
        Me.SuspendLayout()
        '
        'UcEquipmentBar1
        '
        Me.UcEquipmentBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UcEquipmentBar1.Location = New System.Drawing.Point(0, 0)
        Me.UcEquipmentBar1.Name = "UcEquipmentBar1"
        Me.UcEquipmentBar1.ShowCopyIcon = False
        Me.UcEquipmentBar1.ShowDeleteIcon = False
        Me.UcEquipmentBar1.Size = New System.Drawing.Size(876, 31)
        Me.UcEquipmentBar1.TabIndex = 0
        '
        'flpLines
        '
        Me.flpLines.AutoScroll = True
        Me.flpLines.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpLines.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpLines.Location = New System.Drawing.Point(0, 31)
        Me.flpLines.Name = "flpLines"
        Me.flpLines.Size = New System.Drawing.Size(876, 569)
        Me.flpLines.TabIndex = 1
        Me.flpLines.WrapContents = False
        '
        'frmBoilerResults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(876, 600)
        Me.Controls.Add(Me.flpLines)
        Me.Controls.Add(Me.UcEquipmentBar1)
        Me.Name = "frmBoilerResults"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcEquipmentBar1 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar
    Friend WithEvents flpLines As System.Windows.Forms.FlowLayoutPanel
End Class
End Namespace
