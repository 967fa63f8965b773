Namespace HeatExchange.HeatRecovery
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHeatRecovery
    Inherits GalviNor.Integration.Framework.BaseFramework.View.AMVCForm

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.UcEquipmentBar1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar()
        Me.WpfHoster = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'UcEquipmentBar1
        '
        Me.UcEquipmentBar1.BackColor1 = System.Drawing.Color.Empty
        Me.UcEquipmentBar1.BackColor2 = System.Drawing.Color.Empty
        Me.UcEquipmentBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UcEquipmentBar1.Location = New System.Drawing.Point(0, 0)
        Me.UcEquipmentBar1.Name = "UcEquipmentBar1"
        Me.UcEquipmentBar1.Size = New System.Drawing.Size(693, 31)
        Me.UcEquipmentBar1.TabIndex = 6
        Me.UcEquipmentBar1.Title = "Stream1"
        '
        'WpfHoster
        '
        Me.WpfHoster.BackColor = System.Drawing.Color.Transparent
        Me.WpfHoster.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WpfHoster.Location = New System.Drawing.Point(0, 31)
        Me.WpfHoster.Name = "WpfHoster"
        Me.WpfHoster.Size = New System.Drawing.Size(693, 671)
        Me.WpfHoster.TabIndex = 7
        '
        'frmHeatRecovery
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(693, 702)
        Me.Controls.Add(Me.WpfHoster)
        Me.Controls.Add(Me.UcEquipmentBar1)
        Me.Name = "frmHeatRecovery"
        Me.Text = "frmHeatRecovery"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcEquipmentBar1 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar
    Friend WithEvents WpfHoster As System.Windows.Forms.Panel
End Class
End Namespace
