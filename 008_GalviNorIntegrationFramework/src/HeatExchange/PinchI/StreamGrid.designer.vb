Namespace HeatExchange.PinchI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class StreamGrid
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lbUnselectedStream = New System.Windows.Forms.Label()
        Me.lbColdStream = New System.Windows.Forms.Label()
        Me.lbHotStream = New System.Windows.Forms.Label()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.panelHot = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.panelCold = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.StreamsGrid1 = New XPTable.Models.Table()
        Me.PanelStreamStats = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdRemove = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton()
        Me.cmdAdd = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton()
        Me.PanelTop.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.StreamsGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelStreamStats.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbUnselectedStream
        '
        Me.lbUnselectedStream.AutoSize = True
        Me.lbUnselectedStream.Location = New System.Drawing.Point(210, 3)
        Me.lbUnselectedStream.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbUnselectedStream.Name = "lbUnselectedStream"
        Me.lbUnselectedStream.Size = New System.Drawing.Size(107, 13)
        Me.lbUnselectedStream.TabIndex = 16
        Me.lbUnselectedStream.Text = "0 unselected streams"
        '
        'lbColdStream
        '
        Me.lbColdStream.AutoSize = True
        Me.lbColdStream.Location = New System.Drawing.Point(107, 3)
        Me.lbColdStream.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbColdStream.Name = "lbColdStream"
        Me.lbColdStream.Size = New System.Drawing.Size(75, 13)
        Me.lbColdStream.TabIndex = 15
        Me.lbColdStream.Text = "6 cold streams"
        '
        'lbHotStream
        '
        Me.lbHotStream.AutoSize = True
        Me.lbHotStream.Location = New System.Drawing.Point(3, 3)
        Me.lbHotStream.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbHotStream.Name = "lbHotStream"
        Me.lbHotStream.Size = New System.Drawing.Size(76, 13)
        Me.lbHotStream.TabIndex = 14
        Me.lbHotStream.Text = "14 hot streams"
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.PanelStreamStats)
        Me.PanelTop.Controls.Add(Me.cmdRemove)
        Me.PanelTop.Controls.Add(Me.cmdAdd)
        Me.PanelTop.Controls.Add(Me.Panel2)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(877, 28)
        Me.PanelTop.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.AutoSize = True
        Me.Panel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel2.Controls.Add(Me.panelHot)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.panelCold)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Location = New System.Drawing.Point(693, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(181, 17)
        Me.Panel2.TabIndex = 0
        '
        'panelHot
        '
        Me.panelHot.BackColor = System.Drawing.Color.Firebrick
        Me.panelHot.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelHot.Location = New System.Drawing.Point(3, 5)
        Me.panelHot.Name = "panelHot"
        Me.panelHot.Size = New System.Drawing.Size(9, 9)
        Me.panelHot.TabIndex = 790
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 792
        Me.Label1.Text = "Hot stream"
        '
        'panelCold
        '
        Me.panelCold.BackColor = System.Drawing.Color.CornflowerBlue
        Me.panelCold.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelCold.Location = New System.Drawing.Point(101, 5)
        Me.panelCold.Name = "panelCold"
        Me.panelCold.Size = New System.Drawing.Size(9, 9)
        Me.panelCold.TabIndex = 791
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(116, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 793
        Me.Label2.Text = "Cold stream"
        '
        'StreamsGrid1
        '
        Me.StreamsGrid1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StreamsGrid1.EnableToolTips = True
        Me.StreamsGrid1.FullRowSelect = True
        Me.StreamsGrid1.GridLines = XPTable.Models.GridLines.Both
        Me.StreamsGrid1.HideSelection = True
        Me.StreamsGrid1.Location = New System.Drawing.Point(3, 66)
        Me.StreamsGrid1.MultiSelect = True
        Me.StreamsGrid1.Name = "StreamsGrid1"
        Me.StreamsGrid1.NoItemsText = "There are no streams"
        Me.StreamsGrid1.ScrollBarHPosition = 0
        Me.StreamsGrid1.SelectionStyle = XPTable.Models.SelectionStyle.Grid
        Me.StreamsGrid1.Size = New System.Drawing.Size(871, 235)
        Me.StreamsGrid1.SortedColumnBackColor = System.Drawing.Color.Transparent
        Me.StreamsGrid1.TabIndex = 1
        Me.StreamsGrid1.Text = "Heat Exchangers"
        '
        'PanelStreamStats
        '
        Me.PanelStreamStats.AutoSize = True
        Me.PanelStreamStats.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelStreamStats.Controls.Add(Me.lbHotStream)
        Me.PanelStreamStats.Controls.Add(Me.Label3)
        Me.PanelStreamStats.Controls.Add(Me.lbColdStream)
        Me.PanelStreamStats.Controls.Add(Me.Label4)
        Me.PanelStreamStats.Controls.Add(Me.lbUnselectedStream)
        Me.PanelStreamStats.Location = New System.Drawing.Point(206, 2)
        Me.PanelStreamStats.Name = "PanelStreamStats"
        Me.PanelStreamStats.Size = New System.Drawing.Size(320, 16)
        Me.PanelStreamStats.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(85, 3)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(16, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = " - "
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(188, 3)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(16, 13)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = " - "
        '
        'cmdRemove
        '
        Me.cmdRemove.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdRemove.ForeColor = System.Drawing.Color.Black
        Me.cmdRemove.Location = New System.Drawing.Point(71, 2)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(62, 23)
        Me.cmdRemove.TabIndex = 801
        Me.cmdRemove.Text = "Remove"
        '
        'cmdAdd
        '
        Me.cmdAdd.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdAdd.ForeColor = System.Drawing.Color.Black
        Me.cmdAdd.Location = New System.Drawing.Point(3, 2)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(62, 23)
        Me.cmdAdd.TabIndex = 800
        Me.cmdAdd.Text = "Add"
        '
        'StreamGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.PanelTop)
        Me.Controls.Add(Me.StreamsGrid1)
        Me.Name = "StreamGrid"
        Me.Size = New System.Drawing.Size(877, 304)
        Me.PanelTop.ResumeLayout(False)
        Me.PanelTop.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.StreamsGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelStreamStats.ResumeLayout(False)
        Me.PanelStreamStats.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents StreamsGrid1 As XPTable.Models.Table

    Friend WithEvents lbUnselectedStream As System.Windows.Forms.Label
    Friend WithEvents lbColdStream As System.Windows.Forms.Label
    Friend WithEvents lbHotStream As System.Windows.Forms.Label
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents panelHot As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents panelCold As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdRemove As BaseFramework.CustomControl.GradientButton

    Friend WithEvents cmdAdd As BaseFramework.CustomControl.GradientButton
    Friend WithEvents PanelStreamStats As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label

End Class
End Namespace
