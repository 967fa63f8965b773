Namespace HeatExchange.PinchI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmModuleSelection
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmModuleSelection))
        Me.radioProposed = New System.Windows.Forms.RadioButton
        Me.radioBase = New System.Windows.Forms.RadioButton
        Me.chkBoiler = New System.Windows.Forms.CheckBox
        Me.chkCompressedAir = New System.Windows.Forms.CheckBox
        Me.chkRefrigeration = New System.Windows.Forms.CheckBox
        Me.chkHeatRecovery = New System.Windows.Forms.CheckBox
        Me.gbSelectModule = New System.Windows.Forms.GroupBox
        Me.cmdOK = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton
        Me.cmdCancel = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
        Me.gbSelectModule.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'radioProposed
        '
        Me.radioProposed.AutoSize = True
        Me.radioProposed.Location = New System.Drawing.Point(58, 3)
        Me.radioProposed.Name = "radioProposed"
        Me.radioProposed.Size = New System.Drawing.Size(70, 17)
        Me.radioProposed.TabIndex = 1
        Me.radioProposed.TabStop = True
        Me.radioProposed.Text = "Proposed"
        Me.radioProposed.UseVisualStyleBackColor = True
        '
        'radioBase
        '
        Me.radioBase.AutoSize = True
        Me.radioBase.Location = New System.Drawing.Point(3, 3)
        Me.radioBase.Name = "radioBase"
        Me.radioBase.Size = New System.Drawing.Size(49, 17)
        Me.radioBase.TabIndex = 0
        Me.radioBase.TabStop = True
        Me.radioBase.Text = "Base"
        Me.radioBase.UseVisualStyleBackColor = True
        '
        'chkBoiler
        '
        Me.chkBoiler.AutoSize = True
        Me.chkBoiler.Location = New System.Drawing.Point(15, 19)
        Me.chkBoiler.Name = "chkBoiler"
        Me.chkBoiler.Size = New System.Drawing.Size(52, 17)
        Me.chkBoiler.TabIndex = 2
        Me.chkBoiler.Text = "Boiler"
        Me.chkBoiler.UseVisualStyleBackColor = True
        '
        'chkCompressedAir
        '
        Me.chkCompressedAir.AutoSize = True
        Me.chkCompressedAir.Location = New System.Drawing.Point(15, 51)
        Me.chkCompressedAir.Name = "chkCompressedAir"
        Me.chkCompressedAir.Size = New System.Drawing.Size(98, 17)
        Me.chkCompressedAir.TabIndex = 3
        Me.chkCompressedAir.Text = "Compressed air"
        Me.chkCompressedAir.UseVisualStyleBackColor = True
        '
        'chkRefrigeration
        '
        Me.chkRefrigeration.AutoSize = True
        Me.chkRefrigeration.Location = New System.Drawing.Point(15, 83)
        Me.chkRefrigeration.Name = "chkRefrigeration"
        Me.chkRefrigeration.Size = New System.Drawing.Size(86, 17)
        Me.chkRefrigeration.TabIndex = 4
        Me.chkRefrigeration.Text = "Refrigeration"
        Me.chkRefrigeration.UseVisualStyleBackColor = True
        '
        'chkHeatRecovery
        '
        Me.chkHeatRecovery.AutoSize = True
        Me.chkHeatRecovery.Location = New System.Drawing.Point(15, 116)
        Me.chkHeatRecovery.Name = "chkHeatRecovery"
        Me.chkHeatRecovery.Size = New System.Drawing.Size(93, 17)
        Me.chkHeatRecovery.TabIndex = 5
        Me.chkHeatRecovery.Text = "Heat recovery"
        Me.chkHeatRecovery.UseVisualStyleBackColor = True
        '
        'gbSelectModule
        '
        Me.gbSelectModule.Controls.Add(Me.chkBoiler)
        Me.gbSelectModule.Controls.Add(Me.chkHeatRecovery)
        Me.gbSelectModule.Controls.Add(Me.chkRefrigeration)
        Me.gbSelectModule.Controls.Add(Me.chkCompressedAir)
        Me.gbSelectModule.Location = New System.Drawing.Point(12, 47)
        Me.gbSelectModule.Name = "gbSelectModule"
        Me.gbSelectModule.Size = New System.Drawing.Size(252, 144)
        Me.gbSelectModule.TabIndex = 35
        Me.gbSelectModule.TabStop = False
        Me.gbSelectModule.Text = "Select module for extraction"
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdOK.ForeColor = System.Drawing.Color.Black
        Me.cmdOK.Location = New System.Drawing.Point(103, 208)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(78, 21)
        Me.cmdOK.TabIndex = 107
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.Color.Black
        Me.cmdCancel.Location = New System.Drawing.Point(187, 208)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(78, 21)
        Me.cmdCancel.TabIndex = 108
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.radioBase)
        Me.FlowLayoutPanel1.Controls.Add(Me.radioProposed)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(12, 12)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(252, 25)
        Me.FlowLayoutPanel1.TabIndex = 109
        '
        'frmModuleSelection
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(277, 241)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.gbSelectModule)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(215, 257)
        Me.Name = "frmModuleSelection"
        Me.ShowIcon = False
        Me.Text = "Module selection"
        Me.gbSelectModule.ResumeLayout(False)
        Me.gbSelectModule.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkBoiler As System.Windows.Forms.CheckBox
    Friend WithEvents chkCompressedAir As System.Windows.Forms.CheckBox
    Friend WithEvents chkRefrigeration As System.Windows.Forms.CheckBox
    Friend WithEvents chkHeatRecovery As System.Windows.Forms.CheckBox
    Friend WithEvents radioProposed As System.Windows.Forms.RadioButton
    Friend WithEvents radioBase As System.Windows.Forms.RadioButton
    Friend WithEvents gbSelectModule As System.Windows.Forms.GroupBox
    Friend WithEvents cmdOK As GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton
    Friend WithEvents cmdCancel As GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
End Class
End Namespace
