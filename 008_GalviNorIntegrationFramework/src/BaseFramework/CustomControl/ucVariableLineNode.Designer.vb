Namespace BaseFramework.CustomControl
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucVariableLineNode
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If Not Me._Disposed Then
            If disposing Then
                Try
                    Me.ClearResultFlowPanel()

                    Me.RemoveEventHandler()

                    If disposing AndAlso components IsNot Nothing Then
                        components.Dispose()
                    End If
                Finally
                    Me._Disposed = True
                    MyBase.Dispose(disposing)
                End Try
            End If
        End If
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdExpandCollapse = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.lbTopic = New System.Windows.Forms.LinkLabel()
        Me.panelFirstLine = New System.Windows.Forms.Panel()
        Me.ResultFlowPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.UcCoolUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.panelFirstLine.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdExpandCollapse
        '
        Me.cmdExpandCollapse.FlatAppearance.BorderSize = 0
        Me.cmdExpandCollapse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExpandCollapse.Location = New System.Drawing.Point(3, 9)
        Me.cmdExpandCollapse.Name = "cmdExpandCollapse"
        Me.cmdExpandCollapse.Size = New System.Drawing.Size(10, 10)
        Me.cmdExpandCollapse.TabIndex = 0
        Me.cmdExpandCollapse.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel
        '
        Me.FlowLayoutPanel.AutoSize = True
        Me.FlowLayoutPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel.Location = New System.Drawing.Point(0, 24)
        Me.FlowLayoutPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel.Name = "FlowLayoutPanel"
        Me.FlowLayoutPanel.Size = New System.Drawing.Size(0, 0)
        Me.FlowLayoutPanel.TabIndex = 198
        '
        'lbTopic
        '
        Me.lbTopic.AutoSize = True
        Me.lbTopic.BackColor = System.Drawing.Color.Transparent
        Me.lbTopic.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.lbTopic.Location = New System.Drawing.Point(19, 7)
        Me.lbTopic.Name = "lbTopic"
        Me.lbTopic.Size = New System.Drawing.Size(59, 13)
        Me.lbTopic.TabIndex = 199
        Me.lbTopic.Text = "LinkLabel1"
        '
        'panelFirstLine
        '
        Me.panelFirstLine.AutoSize = True
        Me.panelFirstLine.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panelFirstLine.Controls.Add(Me.ResultFlowPanel)
        Me.panelFirstLine.Controls.Add(Me.UcCoolUnit)
        Me.panelFirstLine.Controls.Add(Me.FlowLayoutPanel)
        Me.panelFirstLine.Controls.Add(Me.cmdExpandCollapse)
        Me.panelFirstLine.Controls.Add(Me.lbTopic)
        Me.panelFirstLine.Location = New System.Drawing.Point(0, 0)
        Me.panelFirstLine.Margin = New System.Windows.Forms.Padding(0)
        Me.panelFirstLine.Name = "panelFirstLine"
        Me.panelFirstLine.Size = New System.Drawing.Size(275, 27)
        Me.panelFirstLine.TabIndex = 204
        '
        'ResultFlowPanel
        '
        Me.ResultFlowPanel.AutoSize = True
        Me.ResultFlowPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ResultFlowPanel.Location = New System.Drawing.Point(272, 0)
        Me.ResultFlowPanel.Name = "ResultFlowPanel"
        Me.ResultFlowPanel.Size = New System.Drawing.Size(0, 0)
        Me.ResultFlowPanel.TabIndex = 205
        '
        'UcCoolUnit
        '
        Me.UcCoolUnit.AutoScroll = True
        Me.UcCoolUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.BLACK
        Me.UcCoolUnit.ConserveDefaultValue = False
        Me.UcCoolUnit.DefaultValue = "kW"
        Me.UcCoolUnit.IgnoreComboBox = False
        Me.UcCoolUnit.Location = New System.Drawing.Point(211, 3)
        Me.UcCoolUnit.MinimumSize = New System.Drawing.Size(20, 21)
        Me.UcCoolUnit.Name = "UcCoolUnit"
        Me.UcCoolUnit.ReadOnly = False
        Me.UcCoolUnit.Size = New System.Drawing.Size(55, 21)
        Me.UcCoolUnit.TabIndex = 204
        Me.UcCoolUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ucVariableLineNode
        '
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.panelFirstLine)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ucVariableLineNode"
        Me.Size = New System.Drawing.Size(275, 27)
        Me.panelFirstLine.ResumeLayout(False)
        Me.panelFirstLine.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdExpandCollapse As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lbTopic As System.Windows.Forms.LinkLabel
    Friend WithEvents panelFirstLine As System.Windows.Forms.Panel
    Friend WithEvents UcCoolUnit As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents ResultFlowPanel As System.Windows.Forms.FlowLayoutPanel
End Class
End Namespace
