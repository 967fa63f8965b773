Namespace BaseFramework.CustomControl
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucUtilityLineNode
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Me.lblXPercentage = New System.Windows.Forms.Label()
        Me.txtEfficiency = New System.Windows.Forms.TextBox()
        Me.lblXEfficiency = New System.Windows.Forms.Label()
        Me.lblXFuel = New System.Windows.Forms.Label()
        Me.cboFuel = New System.Windows.Forms.ComboBox()
        Me.lblXTopic = New System.Windows.Forms.Label()
        Me.lblBase = New System.Windows.Forms.Label()
        Me.lblProposed = New System.Windows.Forms.Label()
        Me.lblDifference = New System.Windows.Forms.Label()
        Me.ucCoolComboUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.SuspendLayout()
        '
        'lblXPercentage
        '
        Me.lblXPercentage.AutoSize = True
        Me.lblXPercentage.Location = New System.Drawing.Point(386, 27)
        Me.lblXPercentage.Name = "lblXPercentage"
        Me.lblXPercentage.Size = New System.Drawing.Size(15, 13)
        Me.lblXPercentage.TabIndex = 218
        Me.lblXPercentage.Text = "%"
        '
        'txtEfficiency
        '
        Me.txtEfficiency.Location = New System.Drawing.Point(325, 23)
        Me.txtEfficiency.Name = "txtEfficiency"
        Me.txtEfficiency.Size = New System.Drawing.Size(55, 20)
        Me.txtEfficiency.TabIndex = 217
        '
        'lblXEfficiency
        '
        Me.lblXEfficiency.AutoSize = True
        Me.lblXEfficiency.Location = New System.Drawing.Point(266, 27)
        Me.lblXEfficiency.Name = "lblXEfficiency"
        Me.lblXEfficiency.Size = New System.Drawing.Size(53, 13)
        Me.lblXEfficiency.TabIndex = 216
        Me.lblXEfficiency.Text = "Efficiency"
        '
        'lblXFuel
        '
        Me.lblXFuel.AutoSize = True
        Me.lblXFuel.Location = New System.Drawing.Point(12, 27)
        Me.lblXFuel.Name = "lblXFuel"
        Me.lblXFuel.Size = New System.Drawing.Size(75, 13)
        Me.lblXFuel.TabIndex = 215
        Me.lblXFuel.Text = "Energy source"
        '
        'cboFuel
        '
        Me.cboFuel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFuel.FormattingEnabled = True
        Me.cboFuel.Location = New System.Drawing.Point(106, 24)
        Me.cboFuel.Name = "cboFuel"
        Me.cboFuel.Size = New System.Drawing.Size(136, 21)
        Me.cboFuel.TabIndex = 214
        '
        'lblXTopic
        '
        Me.lblXTopic.AutoSize = True
        Me.lblXTopic.Location = New System.Drawing.Point(13, 4)
        Me.lblXTopic.Name = "lblXTopic"
        Me.lblXTopic.Size = New System.Drawing.Size(34, 13)
        Me.lblXTopic.TabIndex = 219
        Me.lblXTopic.Text = "Topic"
        '
        'lblBase
        '
        Me.lblBase.Location = New System.Drawing.Point(361, 4)
        Me.lblBase.Name = "lblBase"
        Me.lblBase.Size = New System.Drawing.Size(75, 13)
        Me.lblBase.TabIndex = 220
        Me.lblBase.Text = "Base"
        Me.lblBase.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblProposed
        '
        Me.lblProposed.Location = New System.Drawing.Point(442, 4)
        Me.lblProposed.Name = "lblProposed"
        Me.lblProposed.Size = New System.Drawing.Size(75, 13)
        Me.lblProposed.TabIndex = 221
        Me.lblProposed.Text = "Proposed"
        Me.lblProposed.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblDifference
        '
        Me.lblDifference.Location = New System.Drawing.Point(532, 4)
        Me.lblDifference.Name = "lblDifference"
        Me.lblDifference.Size = New System.Drawing.Size(75, 13)
        Me.lblDifference.TabIndex = 222
        Me.lblDifference.Text = "Difference"
        Me.lblDifference.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ucCoolComboUnit
        '
        Me.ucCoolComboUnit.ConserveDefaultValue = False
        Me.ucCoolComboUnit.DefaultValue = "$/yr"
        Me.ucCoolComboUnit.IgnoreComboBox = False
        Me.ucCoolComboUnit.Location = New System.Drawing.Point(325, 0)
        Me.ucCoolComboUnit.MaximumSize = New System.Drawing.Size(65, 21)
        Me.ucCoolComboUnit.MinimumSize = New System.Drawing.Size(65, 21)
        Me.ucCoolComboUnit.Name = "ucCoolComboUnit"
        Me.ucCoolComboUnit.ReadOnly = False
        Me.ucCoolComboUnit.Size = New System.Drawing.Size(65, 21)
        Me.ucCoolComboUnit.TabIndex = 223
        '
        'ucUtilityLineNode
        '
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.ucCoolComboUnit)
        Me.Controls.Add(Me.lblDifference)
        Me.Controls.Add(Me.lblProposed)
        Me.Controls.Add(Me.lblBase)
        Me.Controls.Add(Me.lblXTopic)
        Me.Controls.Add(Me.lblXPercentage)
        Me.Controls.Add(Me.txtEfficiency)
        Me.Controls.Add(Me.lblXEfficiency)
        Me.Controls.Add(Me.lblXFuel)
        Me.Controls.Add(Me.cboFuel)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ucUtilityLineNode"
        Me.Size = New System.Drawing.Size(680, 47)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblXPercentage As Label
    Friend WithEvents txtEfficiency As TextBox
    Friend WithEvents lblXEfficiency As Label
    Friend WithEvents lblXFuel As Label
    Friend WithEvents cboFuel As ComboBox
    Friend WithEvents lblXTopic As Label
    Friend WithEvents lblBase As Label
    Friend WithEvents lblProposed As Label
    Friend WithEvents lblDifference As Label
    Friend WithEvents ucCoolComboUnit As ucCoolCombobox
End Class
End Namespace
