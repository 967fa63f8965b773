Namespace BaseFramework.CustomControl
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucLineNode
    Inherits System.Windows.Forms.UserControl

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try


            For Each ctrl As Control In FlowLayoutPanel.Controls
                ctrl.Dispose()
            Next

            RemoveEventHandler()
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
        Me.cmdExpandCollapse = New System.Windows.Forms.Button
        Me.FlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel
        Me.lbTopic = New System.Windows.Forms.LinkLabel
        Me.lbBase = New System.Windows.Forms.LinkLabel
        Me.lbProposed = New System.Windows.Forms.LinkLabel
        Me.lbDifference = New System.Windows.Forms.LinkLabel
        Me.panelFirstLine = New System.Windows.Forms.Panel
        Me.UcCoolUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.panelFirstLine.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdExpandCollapse
        '
        Me.cmdExpandCollapse.FlatAppearance.BorderSize = 0
        Me.cmdExpandCollapse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExpandCollapse.Location = New System.Drawing.Point(3, 5)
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
        Me.FlowLayoutPanel.Location = New System.Drawing.Point(0, 23)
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
        Me.lbTopic.Location = New System.Drawing.Point(19, 4)
        Me.lbTopic.Name = "lbTopic"
        Me.lbTopic.Size = New System.Drawing.Size(59, 13)
        Me.lbTopic.TabIndex = 199
        Me.lbTopic.Text = "LinkLabel1"
        '
        'lbBase
        '
        Me.lbBase.AutoEllipsis = True
        Me.lbBase.BackColor = System.Drawing.Color.Transparent
        Me.lbBase.Location = New System.Drawing.Point(277, 0)
        Me.lbBase.Name = "lbBase"
        Me.lbBase.Size = New System.Drawing.Size(93, 20)
        Me.lbBase.TabIndex = 201
        Me.lbBase.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbProposed
        '
        Me.lbProposed.AutoEllipsis = True
        Me.lbProposed.BackColor = System.Drawing.Color.Transparent
        Me.lbProposed.Location = New System.Drawing.Point(376, 0)
        Me.lbProposed.Name = "lbProposed"
        Me.lbProposed.Size = New System.Drawing.Size(93, 20)
        Me.lbProposed.TabIndex = 202
        Me.lbProposed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbDifference
        '
        Me.lbDifference.AutoEllipsis = True
        Me.lbDifference.BackColor = System.Drawing.Color.Transparent
        Me.lbDifference.Location = New System.Drawing.Point(475, 0)
        Me.lbDifference.Name = "lbDifference"
        Me.lbDifference.Size = New System.Drawing.Size(93, 20)
        Me.lbDifference.TabIndex = 203
        Me.lbDifference.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'panelFirstLine
        '
        Me.panelFirstLine.AutoSize = True
        Me.panelFirstLine.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panelFirstLine.Controls.Add(Me.UcCoolUnit)
        Me.panelFirstLine.Controls.Add(Me.lbBase)
        Me.panelFirstLine.Controls.Add(Me.lbDifference)
        Me.panelFirstLine.Controls.Add(Me.cmdExpandCollapse)
        Me.panelFirstLine.Controls.Add(Me.lbProposed)
        Me.panelFirstLine.Controls.Add(Me.lbTopic)
        Me.panelFirstLine.Location = New System.Drawing.Point(0, 0)
        Me.panelFirstLine.Margin = New System.Windows.Forms.Padding(0)
        Me.panelFirstLine.Name = "panelFirstLine"
        Me.panelFirstLine.Size = New System.Drawing.Size(571, 24)
        Me.panelFirstLine.TabIndex = 204
        '
        'UcCoolUnit
        '
        Me.UcCoolUnit.AutoScroll = True
        Me.UcCoolUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Default
        Me.UcCoolUnit.ConserveDefaultValue = False
        Me.UcCoolUnit.DefaultValue = "kW"
        Me.UcCoolUnit.IgnoreComboBox = False
        Me.UcCoolUnit.Location = New System.Drawing.Point(211, 0)
        Me.UcCoolUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolUnit.MinimumSize = New System.Drawing.Size(20, 21)
        Me.UcCoolUnit.Name = "UcCoolUnit"
        Me.UcCoolUnit.ReadOnly = False
        Me.UcCoolUnit.Size = New System.Drawing.Size(55, 21)
        Me.UcCoolUnit.TabIndex = 204
        '
        'ucLineNode
        '
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.panelFirstLine)
        Me.Controls.Add(Me.FlowLayoutPanel)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ucLineNode"
        Me.Size = New System.Drawing.Size(571, 24)
        Me.panelFirstLine.ResumeLayout(False)
        Me.panelFirstLine.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdExpandCollapse As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lbTopic As System.Windows.Forms.LinkLabel
    Friend WithEvents lbBase As System.Windows.Forms.LinkLabel
    Friend WithEvents lbProposed As System.Windows.Forms.LinkLabel
    Friend WithEvents lbDifference As System.Windows.Forms.LinkLabel
    Friend WithEvents panelFirstLine As System.Windows.Forms.Panel
    Friend WithEvents UcCoolUnit As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox

End Class
End Namespace
