Namespace Compression
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCentralizedAftercooler
    Inherits System.Windows.Forms.Form

    Friend WithEvents flowPanelResults As FlowLayoutPanel
    Friend WithEvents panelTop As Panel
    Friend WithEvents bordureProposed As Panel
    Friend WithEvents bordureBase As Panel
    Friend WithEvents flpBaseGroup As FlowLayoutPanel
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCentralizedAftercooler))
        Me.flowPanelResults = New System.Windows.Forms.FlowLayoutPanel()
        Me.panelTop = New System.Windows.Forms.Panel()
        Me.bordureProposed = New System.Windows.Forms.Panel()
        Me.flpProposedGroup = New System.Windows.Forms.FlowLayoutPanel()
        Me.panelProposedToolButton = New System.Windows.Forms.Panel()
        Me.cmdProposedRename = New System.Windows.Forms.Button()
        Me.cmdProposedNew = New System.Windows.Forms.Button()
        Me.cmdProposedDelete = New System.Windows.Forms.Button()
        Me.bordureBase = New System.Windows.Forms.Panel()
        Me.panelBaseToolButton = New System.Windows.Forms.Panel()
        Me.cmdBaseRename = New System.Windows.Forms.Button()
        Me.cmdBaseNew = New System.Windows.Forms.Button()
        Me.cmdBaseDelete = New System.Windows.Forms.Button()
        Me.flpBaseGroup = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.flowPanelResults.SuspendLayout()
        Me.panelTop.SuspendLayout()
        Me.bordureProposed.SuspendLayout()
        Me.panelProposedToolButton.SuspendLayout()
        Me.bordureBase.SuspendLayout()
        Me.panelBaseToolButton.SuspendLayout()
        Me.SuspendLayout()
        '
        'flowPanelResults
        '
        Me.flowPanelResults.AutoSize = True
        Me.flowPanelResults.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flowPanelResults.Controls.Add(Me.panelTop)
        Me.flowPanelResults.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flowPanelResults.Location = New System.Drawing.Point(2, 2)
        Me.flowPanelResults.Name = "flowPanelResults"
        Me.flowPanelResults.Size = New System.Drawing.Size(598, 79)
        Me.flowPanelResults.TabIndex = 48
        '
        'panelTop
        '
        Me.panelTop.AutoSize = True
        Me.panelTop.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panelTop.Controls.Add(Me.Label57)
        Me.panelTop.Controls.Add(Me.Label35)
        Me.panelTop.Controls.Add(Me.bordureProposed)
        Me.panelTop.Controls.Add(Me.bordureBase)
        Me.panelTop.Location = New System.Drawing.Point(3, 3)
        Me.panelTop.Name = "panelTop"
        Me.panelTop.Size = New System.Drawing.Size(592, 73)
        Me.panelTop.TabIndex = 47
        '
        'bordureProposed
        '
        Me.bordureProposed.AutoSize = True
        Me.bordureProposed.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.bordureProposed.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.bordureProposed.Controls.Add(Me.flpProposedGroup)
        Me.bordureProposed.Controls.Add(Me.panelProposedToolButton)
        Me.bordureProposed.Location = New System.Drawing.Point(299, 29)
        Me.bordureProposed.MinimumSize = New System.Drawing.Size(290, 2)
        Me.bordureProposed.Name = "bordureProposed"
        Me.bordureProposed.Size = New System.Drawing.Size(290, 41)
        Me.bordureProposed.TabIndex = 42
        Me.bordureProposed.Tag = "proposed"
        '
        'flpProposedGroup
        '
        Me.flpProposedGroup.AutoSize = True
        Me.flpProposedGroup.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flpProposedGroup.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpProposedGroup.Location = New System.Drawing.Point(3, 35)
        Me.flpProposedGroup.Name = "flpProposedGroup"
        Me.flpProposedGroup.Size = New System.Drawing.Size(0, 0)
        Me.flpProposedGroup.TabIndex = 49
        '
        'panelProposedToolButton
        '
        Me.panelProposedToolButton.AutoSize = True
        Me.panelProposedToolButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panelProposedToolButton.Controls.Add(Me.cmdProposedRename)
        Me.panelProposedToolButton.Controls.Add(Me.cmdProposedNew)
        Me.panelProposedToolButton.Controls.Add(Me.cmdProposedDelete)
        Me.panelProposedToolButton.Location = New System.Drawing.Point(2, 3)
        Me.panelProposedToolButton.Name = "panelProposedToolButton"
        Me.panelProposedToolButton.Size = New System.Drawing.Size(279, 33)
        Me.panelProposedToolButton.TabIndex = 49
        '
        'cmdProposedRename
        '
        Me.cmdProposedRename.Location = New System.Drawing.Point(140, 3)
        Me.cmdProposedRename.Name = "cmdProposedRename"
        Me.cmdProposedRename.Size = New System.Drawing.Size(65, 27)
        Me.cmdProposedRename.TabIndex = 56
        Me.cmdProposedRename.Text = "Rename"
        Me.cmdProposedRename.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdProposedRename.UseVisualStyleBackColor = True
        '
        'cmdProposedNew
        '
        Me.cmdProposedNew.Image = CType(resources.GetObject("cmdProposedNew.Image"), System.Drawing.Image)
        Me.cmdProposedNew.Location = New System.Drawing.Point(13, 3)
        Me.cmdProposedNew.Name = "cmdProposedNew"
        Me.cmdProposedNew.Size = New System.Drawing.Size(65, 27)
        Me.cmdProposedNew.TabIndex = 54
        Me.cmdProposedNew.Text = "New"
        Me.cmdProposedNew.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdProposedNew.UseVisualStyleBackColor = True
        '
        'cmdProposedDelete
        '
        Me.cmdProposedDelete.Image = CType(resources.GetObject("cmdProposedDelete.Image"), System.Drawing.Image)
        Me.cmdProposedDelete.Location = New System.Drawing.Point(211, 2)
        Me.cmdProposedDelete.Name = "cmdProposedDelete"
        Me.cmdProposedDelete.Size = New System.Drawing.Size(65, 27)
        Me.cmdProposedDelete.TabIndex = 55
        Me.cmdProposedDelete.Text = "Delete"
        Me.cmdProposedDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdProposedDelete.UseVisualStyleBackColor = True
        '
        'bordureBase
        '
        Me.bordureBase.AutoSize = True
        Me.bordureBase.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.bordureBase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.bordureBase.Controls.Add(Me.panelBaseToolButton)
        Me.bordureBase.Controls.Add(Me.flpBaseGroup)
        Me.bordureBase.Location = New System.Drawing.Point(3, 29)
        Me.bordureBase.MinimumSize = New System.Drawing.Size(290, 2)
        Me.bordureBase.Name = "bordureBase"
        Me.bordureBase.Size = New System.Drawing.Size(290, 41)
        Me.bordureBase.TabIndex = 40
        Me.bordureBase.Tag = "base"
        '
        'panelBaseToolButton
        '
        Me.panelBaseToolButton.AutoSize = True
        Me.panelBaseToolButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panelBaseToolButton.Controls.Add(Me.cmdBaseRename)
        Me.panelBaseToolButton.Controls.Add(Me.cmdBaseNew)
        Me.panelBaseToolButton.Controls.Add(Me.cmdBaseDelete)
        Me.panelBaseToolButton.Location = New System.Drawing.Point(3, 3)
        Me.panelBaseToolButton.Name = "panelBaseToolButton"
        Me.panelBaseToolButton.Size = New System.Drawing.Size(279, 33)
        Me.panelBaseToolButton.TabIndex = 43
        '
        'cmdBaseRename
        '
        Me.cmdBaseRename.Location = New System.Drawing.Point(140, 3)
        Me.cmdBaseRename.Name = "cmdBaseRename"
        Me.cmdBaseRename.Size = New System.Drawing.Size(65, 27)
        Me.cmdBaseRename.TabIndex = 56
        Me.cmdBaseRename.Text = "Rename"
        Me.cmdBaseRename.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdBaseRename.UseVisualStyleBackColor = True
        '
        'cmdBaseNew
        '
        Me.cmdBaseNew.Image = CType(resources.GetObject("cmdBaseNew.Image"), System.Drawing.Image)
        Me.cmdBaseNew.Location = New System.Drawing.Point(13, 3)
        Me.cmdBaseNew.Name = "cmdBaseNew"
        Me.cmdBaseNew.Size = New System.Drawing.Size(65, 27)
        Me.cmdBaseNew.TabIndex = 54
        Me.cmdBaseNew.Text = "New"
        Me.cmdBaseNew.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdBaseNew.UseVisualStyleBackColor = True
        '
        'cmdBaseDelete
        '
        Me.cmdBaseDelete.Image = CType(resources.GetObject("cmdBaseDelete.Image"), System.Drawing.Image)
        Me.cmdBaseDelete.Location = New System.Drawing.Point(211, 3)
        Me.cmdBaseDelete.Name = "cmdBaseDelete"
        Me.cmdBaseDelete.Size = New System.Drawing.Size(65, 27)
        Me.cmdBaseDelete.TabIndex = 55
        Me.cmdBaseDelete.Text = "Delete"
        Me.cmdBaseDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdBaseDelete.UseVisualStyleBackColor = True
        '
        'flpBaseGroup
        '
        Me.flpBaseGroup.AutoSize = True
        Me.flpBaseGroup.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flpBaseGroup.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpBaseGroup.Location = New System.Drawing.Point(3, 35)
        Me.flpBaseGroup.Name = "flpBaseGroup"
        Me.flpBaseGroup.Size = New System.Drawing.Size(0, 0)
        Me.flpBaseGroup.TabIndex = 0
        '
        'Label35
        '
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(334, -3)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(221, 28)
        Me.Label35.TabIndex = 0
        Me.Label35.Text = "PROPOSED CASE"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label57
        '
        Me.Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.Location = New System.Drawing.Point(17, 2)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(225, 28)
        Me.Label57.TabIndex = 0
        Me.Label57.Text = "BASE CASE"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmCentralizedAftercooler
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(694, 274)
        Me.Controls.Add(Me.flowPanelResults)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmCentralizedAftercooler"
        Me.Text = "Centralized Aftercooler"
        Me.flowPanelResults.ResumeLayout(False)
        Me.flowPanelResults.PerformLayout()
        Me.panelTop.ResumeLayout(False)
        Me.panelTop.PerformLayout()
        Me.bordureProposed.ResumeLayout(False)
        Me.bordureProposed.PerformLayout()
        Me.panelProposedToolButton.ResumeLayout(False)
        Me.bordureBase.ResumeLayout(False)
        Me.bordureBase.PerformLayout()
        Me.panelBaseToolButton.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents UcCentralizedAftercooler1 As ucCentralizedAftercooler
    Friend WithEvents UcCentralizedAftercooler2 As ucCentralizedAftercooler
    Friend WithEvents cmdBaseNew As Button
    Friend WithEvents cmdBaseDelete As Button
    Friend WithEvents cmdBaseRename As Button
    Friend WithEvents panelProposedToolButton As Panel
    Friend WithEvents cmdProposedRename As Button
    Friend WithEvents cmdProposedNew As Button
    Friend WithEvents cmdProposedDelete As Button
    Friend WithEvents panelBaseToolButton As Panel
    Friend WithEvents flpProposedGroup As FlowLayoutPanel
    Friend WithEvents Label57 As Label
    Friend WithEvents Label35 As Label
End Class
End Namespace
