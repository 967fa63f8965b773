Namespace HeatExchange.PinchI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGroupUnmatched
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGroupUnmatched))
        Me.GroupEquipmentType = New System.Windows.Forms.GroupBox()
        Me.GroupBoiler = New System.Windows.Forms.GroupBox()
        Me.radioFlashCondenser = New System.Windows.Forms.RadioButton()
        Me.radioBlowdownLiquid = New System.Windows.Forms.RadioButton()
        Me.radioBoilerPreheater = New System.Windows.Forms.RadioButton()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.radioFluegasBelow = New System.Windows.Forms.RadioButton()
        Me.radioBlowdownFlash = New System.Windows.Forms.RadioButton()
        Me.radioFluegasAbove = New System.Windows.Forms.RadioButton()
        Me.GroupCompressedAir = New System.Windows.Forms.GroupBox()
        Me.radioCompressorOil = New System.Windows.Forms.RadioButton()
        Me.radioCompressorAir = New System.Windows.Forms.RadioButton()
        Me.GroupRefrigeration = New System.Windows.Forms.GroupBox()
        Me.radioCondensation = New System.Windows.Forms.RadioButton()
        Me.radioHotOil = New System.Windows.Forms.RadioButton()
        Me.radioSuperheater = New System.Windows.Forms.RadioButton()
        Me.radioRefrigeration = New System.Windows.Forms.RadioButton()
        Me.radioCompressedAir = New System.Windows.Forms.RadioButton()
        Me.radioBoiler = New System.Windows.Forms.RadioButton()
        Me.txtGroupName = New System.Windows.Forms.TextBox()
        Me.lblXGroupName = New System.Windows.Forms.Label()
        Me.cmdNOTCancel = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton()
        Me.cmdNOTOK = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton()
        Me.StreamGrid1 = New GalviNor.Integration.Framework.HeatExchange.PinchI.StreamGrid()
        Me.GroupEquipmentType.SuspendLayout()
        Me.GroupBoiler.SuspendLayout()
        Me.GroupCompressedAir.SuspendLayout()
        Me.GroupRefrigeration.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupEquipmentType
        '
        Me.GroupEquipmentType.Controls.Add(Me.GroupBoiler)
        Me.GroupEquipmentType.Controls.Add(Me.GroupCompressedAir)
        Me.GroupEquipmentType.Controls.Add(Me.GroupRefrigeration)
        Me.GroupEquipmentType.Controls.Add(Me.radioRefrigeration)
        Me.GroupEquipmentType.Controls.Add(Me.radioCompressedAir)
        Me.GroupEquipmentType.Controls.Add(Me.radioBoiler)
        Me.GroupEquipmentType.Location = New System.Drawing.Point(15, 32)
        Me.GroupEquipmentType.Name = "GroupEquipmentType"
        Me.GroupEquipmentType.Size = New System.Drawing.Size(645, 175)
        Me.GroupEquipmentType.TabIndex = 1
        Me.GroupEquipmentType.TabStop = False
        Me.GroupEquipmentType.Text = "s"
        '
        'GroupBoiler
        '
        Me.GroupBoiler.AutoSize = True
        Me.GroupBoiler.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBoiler.Controls.Add(Me.radioFlashCondenser)
        Me.GroupBoiler.Controls.Add(Me.radioBlowdownLiquid)
        Me.GroupBoiler.Controls.Add(Me.radioBoilerPreheater)
        Me.GroupBoiler.Controls.Add(Me.FlowLayoutPanel1)
        Me.GroupBoiler.Controls.Add(Me.radioFluegasBelow)
        Me.GroupBoiler.Controls.Add(Me.radioBlowdownFlash)
        Me.GroupBoiler.Controls.Add(Me.radioFluegasAbove)
        Me.GroupBoiler.Location = New System.Drawing.Point(128, 12)
        Me.GroupBoiler.MaximumSize = New System.Drawing.Size(0, 79)
        Me.GroupBoiler.MinimumSize = New System.Drawing.Size(50, 0)
        Me.GroupBoiler.Name = "GroupBoiler"
        Me.GroupBoiler.Size = New System.Drawing.Size(335, 79)
        Me.GroupBoiler.TabIndex = 1
        Me.GroupBoiler.TabStop = False
        '
        'radioFlashCondenser
        '
        Me.radioFlashCondenser.AutoSize = True
        Me.radioFlashCondenser.Enabled = False
        Me.radioFlashCondenser.Location = New System.Drawing.Point(226, 56)
        Me.radioFlashCondenser.Name = "radioFlashCondenser"
        Me.radioFlashCondenser.Size = New System.Drawing.Size(103, 17)
        Me.radioFlashCondenser.TabIndex = 6
        Me.radioFlashCondenser.Text = "Flash condenser"
        Me.radioFlashCondenser.UseVisualStyleBackColor = True
        '
        'radioBlowdownLiquid
        '
        Me.radioBlowdownLiquid.AutoSize = True
        Me.radioBlowdownLiquid.Enabled = False
        Me.radioBlowdownLiquid.Location = New System.Drawing.Point(226, 36)
        Me.radioBlowdownLiquid.Name = "radioBlowdownLiquid"
        Me.radioBlowdownLiquid.Size = New System.Drawing.Size(101, 17)
        Me.radioBlowdownLiquid.TabIndex = 3
        Me.radioBlowdownLiquid.Text = "Blowdown liquid"
        Me.radioBlowdownLiquid.UseVisualStyleBackColor = True
        '
        'radioBoilerPreheater
        '
        Me.radioBoilerPreheater.AutoSize = True
        Me.radioBoilerPreheater.Enabled = False
        Me.radioBoilerPreheater.Location = New System.Drawing.Point(9, 59)
        Me.radioBoilerPreheater.Name = "radioBoilerPreheater"
        Me.radioBoilerPreheater.Size = New System.Drawing.Size(99, 17)
        Me.radioBoilerPreheater.TabIndex = 4
        Me.radioBoilerPreheater.Text = "Boiler preheater"
        Me.radioBoilerPreheater.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(9, 7)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(0, 0)
        Me.FlowLayoutPanel1.TabIndex = 5
        '
        'radioFluegasBelow
        '
        Me.radioFluegasBelow.AutoSize = True
        Me.radioFluegasBelow.Enabled = False
        Me.radioFluegasBelow.Location = New System.Drawing.Point(226, 13)
        Me.radioFluegasBelow.Name = "radioFluegasBelow"
        Me.radioFluegasBelow.Size = New System.Drawing.Size(96, 17)
        Me.radioFluegasBelow.TabIndex = 1
        Me.radioFluegasBelow.Text = "Flue gas below"
        Me.radioFluegasBelow.UseVisualStyleBackColor = True
        '
        'radioBlowdownFlash
        '
        Me.radioBlowdownFlash.AutoSize = True
        Me.radioBlowdownFlash.Enabled = False
        Me.radioBlowdownFlash.Location = New System.Drawing.Point(9, 36)
        Me.radioBlowdownFlash.Name = "radioBlowdownFlash"
        Me.radioBlowdownFlash.Size = New System.Drawing.Size(99, 17)
        Me.radioBlowdownFlash.TabIndex = 2
        Me.radioBlowdownFlash.Text = "Blowdown flash"
        Me.radioBlowdownFlash.UseVisualStyleBackColor = True
        '
        'radioFluegasAbove
        '
        Me.radioFluegasAbove.AutoSize = True
        Me.radioFluegasAbove.Checked = True
        Me.radioFluegasAbove.Enabled = False
        Me.radioFluegasAbove.Location = New System.Drawing.Point(9, 13)
        Me.radioFluegasAbove.Name = "radioFluegasAbove"
        Me.radioFluegasAbove.Size = New System.Drawing.Size(98, 17)
        Me.radioFluegasAbove.TabIndex = 0
        Me.radioFluegasAbove.TabStop = True
        Me.radioFluegasAbove.Text = "Flue gas above"
        Me.radioFluegasAbove.UseVisualStyleBackColor = True
        '
        'GroupCompressedAir
        '
        Me.GroupCompressedAir.AutoSize = True
        Me.GroupCompressedAir.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupCompressedAir.Controls.Add(Me.radioCompressorOil)
        Me.GroupCompressedAir.Controls.Add(Me.radioCompressorAir)
        Me.GroupCompressedAir.Location = New System.Drawing.Point(128, 97)
        Me.GroupCompressedAir.MaximumSize = New System.Drawing.Size(0, 31)
        Me.GroupCompressedAir.MinimumSize = New System.Drawing.Size(150, 0)
        Me.GroupCompressedAir.Name = "GroupCompressedAir"
        Me.GroupCompressedAir.Size = New System.Drawing.Size(336, 31)
        Me.GroupCompressedAir.TabIndex = 3
        Me.GroupCompressedAir.TabStop = False
        '
        'radioCompressorOil
        '
        Me.radioCompressorOil.AutoSize = True
        Me.radioCompressorOil.Checked = True
        Me.radioCompressorOil.Enabled = False
        Me.radioCompressorOil.Location = New System.Drawing.Point(226, 10)
        Me.radioCompressorOil.Name = "radioCompressorOil"
        Me.radioCompressorOil.Size = New System.Drawing.Size(104, 17)
        Me.radioCompressorOil.TabIndex = 1
        Me.radioCompressorOil.TabStop = True
        Me.radioCompressorOil.Text = "Compressors (oil)"
        Me.radioCompressorOil.UseVisualStyleBackColor = True
        '
        'radioCompressorAir
        '
        Me.radioCompressorAir.AutoSize = True
        Me.radioCompressorAir.Checked = True
        Me.radioCompressorAir.Enabled = False
        Me.radioCompressorAir.Location = New System.Drawing.Point(9, 10)
        Me.radioCompressorAir.Name = "radioCompressorAir"
        Me.radioCompressorAir.Size = New System.Drawing.Size(105, 17)
        Me.radioCompressorAir.TabIndex = 0
        Me.radioCompressorAir.TabStop = True
        Me.radioCompressorAir.Text = "Compressors (air)"
        Me.radioCompressorAir.UseVisualStyleBackColor = True
        '
        'GroupRefrigeration
        '
        Me.GroupRefrigeration.AutoSize = True
        Me.GroupRefrigeration.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupRefrigeration.Controls.Add(Me.radioCondensation)
        Me.GroupRefrigeration.Controls.Add(Me.radioHotOil)
        Me.GroupRefrigeration.Controls.Add(Me.radioSuperheater)
        Me.GroupRefrigeration.Location = New System.Drawing.Point(128, 134)
        Me.GroupRefrigeration.MaximumSize = New System.Drawing.Size(0, 31)
        Me.GroupRefrigeration.MinimumSize = New System.Drawing.Size(150, 0)
        Me.GroupRefrigeration.Name = "GroupRefrigeration"
        Me.GroupRefrigeration.Size = New System.Drawing.Size(365, 31)
        Me.GroupRefrigeration.TabIndex = 5
        Me.GroupRefrigeration.TabStop = False
        '
        'radioCondensation
        '
        Me.radioCondensation.AutoSize = True
        Me.radioCondensation.Enabled = False
        Me.radioCondensation.Location = New System.Drawing.Point(269, 10)
        Me.radioCondensation.Name = "radioCondensation"
        Me.radioCondensation.Size = New System.Drawing.Size(90, 17)
        Me.radioCondensation.TabIndex = 2
        Me.radioCondensation.TabStop = True
        Me.radioCondensation.Text = "Condensation"
        Me.radioCondensation.UseVisualStyleBackColor = True
        '
        'radioHotOil
        '
        Me.radioHotOil.AutoSize = True
        Me.radioHotOil.Enabled = False
        Me.radioHotOil.Location = New System.Drawing.Point(148, 10)
        Me.radioHotOil.Name = "radioHotOil"
        Me.radioHotOil.Size = New System.Drawing.Size(55, 17)
        Me.radioHotOil.TabIndex = 1
        Me.radioHotOil.TabStop = True
        Me.radioHotOil.Text = "Hot oil"
        Me.radioHotOil.UseVisualStyleBackColor = True
        '
        'radioSuperheater
        '
        Me.radioSuperheater.AutoSize = True
        Me.radioSuperheater.Checked = True
        Me.radioSuperheater.Enabled = False
        Me.radioSuperheater.Location = New System.Drawing.Point(9, 10)
        Me.radioSuperheater.Name = "radioSuperheater"
        Me.radioSuperheater.Size = New System.Drawing.Size(86, 17)
        Me.radioSuperheater.TabIndex = 0
        Me.radioSuperheater.TabStop = True
        Me.radioSuperheater.Text = "Desuperheat"
        Me.radioSuperheater.UseVisualStyleBackColor = True
        '
        'radioRefrigeration
        '
        Me.radioRefrigeration.AutoSize = True
        Me.radioRefrigeration.Location = New System.Drawing.Point(6, 144)
        Me.radioRefrigeration.Name = "radioRefrigeration"
        Me.radioRefrigeration.Size = New System.Drawing.Size(85, 17)
        Me.radioRefrigeration.TabIndex = 4
        Me.radioRefrigeration.TabStop = True
        Me.radioRefrigeration.Text = "Refrigeration"
        Me.radioRefrigeration.UseVisualStyleBackColor = True
        '
        'radioCompressedAir
        '
        Me.radioCompressedAir.AutoSize = True
        Me.radioCompressedAir.Location = New System.Drawing.Point(6, 107)
        Me.radioCompressedAir.Name = "radioCompressedAir"
        Me.radioCompressedAir.Size = New System.Drawing.Size(97, 17)
        Me.radioCompressedAir.TabIndex = 2
        Me.radioCompressedAir.TabStop = True
        Me.radioCompressedAir.Text = "Compressed air"
        Me.radioCompressedAir.UseVisualStyleBackColor = True
        '
        'radioBoiler
        '
        Me.radioBoiler.AutoSize = True
        Me.radioBoiler.Location = New System.Drawing.Point(6, 34)
        Me.radioBoiler.Name = "radioBoiler"
        Me.radioBoiler.Size = New System.Drawing.Size(51, 17)
        Me.radioBoiler.TabIndex = 0
        Me.radioBoiler.TabStop = True
        Me.radioBoiler.Text = "Boiler"
        Me.radioBoiler.UseVisualStyleBackColor = True
        '
        'txtGroupName
        '
        Me.txtGroupName.Location = New System.Drawing.Point(95, 6)
        Me.txtGroupName.Name = "txtGroupName"
        Me.txtGroupName.Size = New System.Drawing.Size(142, 20)
        Me.txtGroupName.TabIndex = 0
        '
        'lblXGroupName
        '
        Me.lblXGroupName.AutoSize = True
        Me.lblXGroupName.Location = New System.Drawing.Point(12, 9)
        Me.lblXGroupName.Name = "lblXGroupName"
        Me.lblXGroupName.Size = New System.Drawing.Size(65, 13)
        Me.lblXGroupName.TabIndex = 4
        Me.lblXGroupName.Text = "Group name"
        '
        'cmdNOTCancel
        '
        Me.cmdNOTCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNOTCancel.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdNOTCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdNOTCancel.ForeColor = System.Drawing.Color.Black
        Me.cmdNOTCancel.Location = New System.Drawing.Point(589, 387)
        Me.cmdNOTCancel.Name = "cmdNOTCancel"
        Me.cmdNOTCancel.Size = New System.Drawing.Size(74, 21)
        Me.cmdNOTCancel.TabIndex = 112
        Me.cmdNOTCancel.Text = "&Cancel"
        Me.cmdNOTCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'cmdNOTOK
        '
        Me.cmdNOTOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNOTOK.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdNOTOK.ForeColor = System.Drawing.Color.Black
        Me.cmdNOTOK.Location = New System.Drawing.Point(509, 387)
        Me.cmdNOTOK.Name = "cmdNOTOK"
        Me.cmdNOTOK.Size = New System.Drawing.Size(74, 21)
        Me.cmdNOTOK.TabIndex = 111
        Me.cmdNOTOK.Text = "&OK"
        Me.cmdNOTOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'StreamGrid1
        '
        Me.StreamGrid1.AllStreams = CType(resources.GetObject("StreamGrid1.AllStreams"), System.Collections.Generic.List(Of String))
        Me.StreamGrid1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.StreamGrid1.BackColor = System.Drawing.Color.Transparent
        Me.StreamGrid1.ColdStreamCount = 0
        Me.StreamGrid1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.StreamGrid1.HeatExchangers = CType(resources.GetObject("StreamGrid1.HeatExchangers"), System.Collections.Generic.List(Of String))
        Me.StreamGrid1.HotStreamCount = 0
        Me.StreamGrid1.Location = New System.Drawing.Point(15, 214)
        Me.StreamGrid1.Mode = enumStreamGridMode.ExtractionMode
        Me.StreamGrid1.Name = "StreamGrid1"
        Me.StreamGrid1.Size = New System.Drawing.Size(645, 167)
        Me.StreamGrid1.TabIndex = 2
        Me.StreamGrid1.TabStop = False
        Me.StreamGrid1.UnselectedStreamCount = 0
        '
        'frmGroupUnmatched
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(675, 420)
        Me.Controls.Add(Me.cmdNOTCancel)
        Me.Controls.Add(Me.cmdNOTOK)
        Me.Controls.Add(Me.StreamGrid1)
        Me.Controls.Add(Me.lblXGroupName)
        Me.Controls.Add(Me.txtGroupName)
        Me.Controls.Add(Me.GroupEquipmentType)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmGroupUnmatched"
        Me.Text = "Grouping streams"
        Me.GroupEquipmentType.ResumeLayout(False)
        Me.GroupEquipmentType.PerformLayout()
        Me.GroupBoiler.ResumeLayout(False)
        Me.GroupBoiler.PerformLayout()
        Me.GroupCompressedAir.ResumeLayout(False)
        Me.GroupCompressedAir.PerformLayout()
        Me.GroupRefrigeration.ResumeLayout(False)
        Me.GroupRefrigeration.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupEquipmentType As System.Windows.Forms.GroupBox
    Friend WithEvents radioRefrigeration As System.Windows.Forms.RadioButton
    Friend WithEvents radioCompressedAir As System.Windows.Forms.RadioButton
    Friend WithEvents radioBoiler As System.Windows.Forms.RadioButton
    Friend WithEvents txtGroupName As System.Windows.Forms.TextBox
    Friend WithEvents lblXGroupName As System.Windows.Forms.Label
    Friend WithEvents StreamGrid1 As StreamGrid
    Friend WithEvents GroupBoiler As System.Windows.Forms.GroupBox
    Friend WithEvents radioBlowdownFlash As System.Windows.Forms.RadioButton
    Friend WithEvents radioFluegasAbove As System.Windows.Forms.RadioButton
    Friend WithEvents GroupCompressedAir As System.Windows.Forms.GroupBox
    Friend WithEvents radioCompressorAir As System.Windows.Forms.RadioButton
    Friend WithEvents GroupRefrigeration As System.Windows.Forms.GroupBox
    Friend WithEvents radioHotOil As System.Windows.Forms.RadioButton
    Friend WithEvents radioSuperheater As System.Windows.Forms.RadioButton
    Friend WithEvents radioFluegasBelow As System.Windows.Forms.RadioButton
    Friend WithEvents radioBlowdownLiquid As System.Windows.Forms.RadioButton
    Friend WithEvents radioCondensation As System.Windows.Forms.RadioButton
    Friend WithEvents radioCompressorOil As System.Windows.Forms.RadioButton
    Friend WithEvents radioBoilerPreheater As System.Windows.Forms.RadioButton
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents cmdNOTCancel As BaseFramework.CustomControl.GradientButton
    Friend WithEvents cmdNOTOK As BaseFramework.CustomControl.GradientButton
    Friend WithEvents radioFlashCondenser As RadioButton

End Class
End Namespace
