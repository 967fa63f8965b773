Namespace Compression
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucCompressorStage
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        RemoveEventHandlers()
        If disposing Then
            If Not components Is Nothing Then components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucCompressorStage))
        Me.ControlToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cboBaseCoolingType = New System.Windows.Forms.ComboBox()
        Me.lbStageName = New System.Windows.Forms.Label()
        Me.lbCoolingSystemName = New System.Windows.Forms.Label()
        Me.lbCoolingType = New System.Windows.Forms.Label()
        Me.cboBaseCoolingSystem = New System.Windows.Forms.ComboBox()
        Me.cmdBaseEdit = New System.Windows.Forms.Button()
        Me.cmdBaseShowCoolingSystem = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.cboProposedCoolingType = New System.Windows.Forms.ComboBox()
        Me.cmdProposedShowCoolingSystem = New System.Windows.Forms.Button()
        Me.cmdProposedEdit = New System.Windows.Forms.Button()
        Me.cboProposedCoolingSystem = New System.Windows.Forms.ComboBox()
        Me.cmdHelpOilCoolerAssociatedToCoolingSystem = New System.Windows.Forms.PictureBox()
        CType(Me.cmdHelpOilCoolerAssociatedToCoolingSystem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ControlToolTip
        '
        Me.ControlToolTip.AutomaticDelay = 300
        Me.ControlToolTip.AutoPopDelay = 3000
        Me.ControlToolTip.InitialDelay = 300
        Me.ControlToolTip.ReshowDelay = 0
        '
        'cboBaseCoolingType
        '
        Me.cboBaseCoolingType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseCoolingType.FormattingEnabled = True
        Me.cboBaseCoolingType.Location = New System.Drawing.Point(421, 21)
        Me.cboBaseCoolingType.Name = "cboBaseCoolingType"
        Me.cboBaseCoolingType.Size = New System.Drawing.Size(152, 21)
        Me.cboBaseCoolingType.TabIndex = 0
        Me.cboBaseCoolingType.Tag = "base"
        '
        'lbStageName
        '
        Me.lbStageName.AutoSize = True
        Me.lbStageName.BackColor = System.Drawing.Color.Transparent
        Me.lbStageName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbStageName.Location = New System.Drawing.Point(21, 0)
        Me.lbStageName.Name = "lbStageName"
        Me.lbStageName.Size = New System.Drawing.Size(64, 13)
        Me.lbStageName.TabIndex = 8
        Me.lbStageName.Text = "Stage name"
        '
        'lbCoolingSystemName
        '
        Me.lbCoolingSystemName.AutoSize = True
        Me.lbCoolingSystemName.BackColor = System.Drawing.Color.Transparent
        Me.lbCoolingSystemName.Location = New System.Drawing.Point(40, 51)
        Me.lbCoolingSystemName.Name = "lbCoolingSystemName"
        Me.lbCoolingSystemName.Size = New System.Drawing.Size(106, 13)
        Me.lbCoolingSystemName.TabIndex = 10
        Me.lbCoolingSystemName.Text = "Cooling system name"
        '
        'lbCoolingType
        '
        Me.lbCoolingType.AutoSize = True
        Me.lbCoolingType.BackColor = System.Drawing.Color.Transparent
        Me.lbCoolingType.Location = New System.Drawing.Point(40, 24)
        Me.lbCoolingType.Name = "lbCoolingType"
        Me.lbCoolingType.Size = New System.Drawing.Size(65, 13)
        Me.lbCoolingType.TabIndex = 9
        Me.lbCoolingType.Text = "Cooling type"
        '
        'cboBaseCoolingSystem
        '
        Me.cboBaseCoolingSystem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseCoolingSystem.FormattingEnabled = True
        Me.cboBaseCoolingSystem.Location = New System.Drawing.Point(421, 48)
        Me.cboBaseCoolingSystem.Name = "cboBaseCoolingSystem"
        Me.cboBaseCoolingSystem.Size = New System.Drawing.Size(96, 21)
        Me.cboBaseCoolingSystem.TabIndex = 2
        Me.cboBaseCoolingSystem.Tag = "base"
        '
        'cmdBaseEdit
        '
        Me.cmdBaseEdit.Location = New System.Drawing.Point(516, 48)
        Me.cmdBaseEdit.Name = "cmdBaseEdit"
        Me.cmdBaseEdit.Size = New System.Drawing.Size(57, 21)
        Me.cmdBaseEdit.TabIndex = 3
        Me.cmdBaseEdit.Tag = "base"
        Me.cmdBaseEdit.Text = "Edit.."
        Me.cmdBaseEdit.UseVisualStyleBackColor = True
        '
        'cmdBaseShowCoolingSystem
        '
        Me.cmdBaseShowCoolingSystem.ImageIndex = 0
        Me.cmdBaseShowCoolingSystem.ImageList = Me.ImageList1
        Me.cmdBaseShowCoolingSystem.Location = New System.Drawing.Point(550, 48)
        Me.cmdBaseShowCoolingSystem.Name = "cmdBaseShowCoolingSystem"
        Me.cmdBaseShowCoolingSystem.Size = New System.Drawing.Size(23, 21)
        Me.cmdBaseShowCoolingSystem.TabIndex = 4
        Me.cmdBaseShowCoolingSystem.Tag = "base"
        Me.cmdBaseShowCoolingSystem.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "ZoomHS.png")
        '
        'cboProposedCoolingType
        '
        Me.cboProposedCoolingType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProposedCoolingType.FormattingEnabled = True
        Me.cboProposedCoolingType.Location = New System.Drawing.Point(579, 21)
        Me.cboProposedCoolingType.Name = "cboProposedCoolingType"
        Me.cboProposedCoolingType.Size = New System.Drawing.Size(152, 21)
        Me.cboProposedCoolingType.TabIndex = 1
        Me.cboProposedCoolingType.Tag = "proposed"
        '
        'cmdProposedShowCoolingSystem
        '
        Me.cmdProposedShowCoolingSystem.ImageIndex = 0
        Me.cmdProposedShowCoolingSystem.ImageList = Me.ImageList1
        Me.cmdProposedShowCoolingSystem.Location = New System.Drawing.Point(708, 48)
        Me.cmdProposedShowCoolingSystem.Name = "cmdProposedShowCoolingSystem"
        Me.cmdProposedShowCoolingSystem.Size = New System.Drawing.Size(23, 21)
        Me.cmdProposedShowCoolingSystem.TabIndex = 7
        Me.cmdProposedShowCoolingSystem.Tag = "proposed"
        Me.cmdProposedShowCoolingSystem.UseVisualStyleBackColor = True
        '
        'cmdProposedEdit
        '
        Me.cmdProposedEdit.Location = New System.Drawing.Point(673, 48)
        Me.cmdProposedEdit.Name = "cmdProposedEdit"
        Me.cmdProposedEdit.Size = New System.Drawing.Size(58, 21)
        Me.cmdProposedEdit.TabIndex = 6
        Me.cmdProposedEdit.Tag = "proposed"
        Me.cmdProposedEdit.Text = "Edit.."
        Me.cmdProposedEdit.UseVisualStyleBackColor = True
        '
        'cboProposedCoolingSystem
        '
        Me.cboProposedCoolingSystem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProposedCoolingSystem.FormattingEnabled = True
        Me.cboProposedCoolingSystem.Location = New System.Drawing.Point(579, 48)
        Me.cboProposedCoolingSystem.Name = "cboProposedCoolingSystem"
        Me.cboProposedCoolingSystem.Size = New System.Drawing.Size(96, 21)
        Me.cboProposedCoolingSystem.TabIndex = 5
        Me.cboProposedCoolingSystem.Tag = "proposed"
        '
        'cmdHelpOilCoolerAssociatedToCoolingSystem
        '
        Me.cmdHelpOilCoolerAssociatedToCoolingSystem.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpOilCoolerAssociatedToCoolingSystem.Location = New System.Drawing.Point(737, 30)
        Me.cmdHelpOilCoolerAssociatedToCoolingSystem.Name = "cmdHelpOilCoolerAssociatedToCoolingSystem"
        Me.cmdHelpOilCoolerAssociatedToCoolingSystem.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpOilCoolerAssociatedToCoolingSystem.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpOilCoolerAssociatedToCoolingSystem.TabIndex = 828
        Me.cmdHelpOilCoolerAssociatedToCoolingSystem.TabStop = False
        '
        'ucCompressorStage
        '
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.cmdHelpOilCoolerAssociatedToCoolingSystem)
        Me.Controls.Add(Me.cmdProposedShowCoolingSystem)
        Me.Controls.Add(Me.cmdProposedEdit)
        Me.Controls.Add(Me.cboProposedCoolingSystem)
        Me.Controls.Add(Me.cboProposedCoolingType)
        Me.Controls.Add(Me.cmdBaseShowCoolingSystem)
        Me.Controls.Add(Me.cmdBaseEdit)
        Me.Controls.Add(Me.cboBaseCoolingSystem)
        Me.Controls.Add(Me.lbCoolingType)
        Me.Controls.Add(Me.lbCoolingSystemName)
        Me.Controls.Add(Me.cboBaseCoolingType)
        Me.Controls.Add(Me.lbStageName)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "ucCompressorStage"
        Me.Size = New System.Drawing.Size(755, 74)
        CType(Me.cmdHelpOilCoolerAssociatedToCoolingSystem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ControlToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents cboBaseCoolingType As System.Windows.Forms.ComboBox
    Friend WithEvents lbStageName As System.Windows.Forms.Label
    Friend WithEvents lbCoolingSystemName As System.Windows.Forms.Label
    Friend WithEvents lbCoolingType As System.Windows.Forms.Label
    Friend WithEvents cboBaseCoolingSystem As System.Windows.Forms.ComboBox
    Friend WithEvents cmdBaseEdit As System.Windows.Forms.Button
    Friend WithEvents cmdBaseShowCoolingSystem As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents cboProposedCoolingType As System.Windows.Forms.ComboBox
    Friend WithEvents cmdProposedShowCoolingSystem As System.Windows.Forms.Button
    Friend WithEvents cmdProposedEdit As System.Windows.Forms.Button
    Friend WithEvents cboProposedCoolingSystem As System.Windows.Forms.ComboBox
    Friend WithEvents cmdHelpOilCoolerAssociatedToCoolingSystem As System.Windows.Forms.PictureBox
End Class
End Namespace
