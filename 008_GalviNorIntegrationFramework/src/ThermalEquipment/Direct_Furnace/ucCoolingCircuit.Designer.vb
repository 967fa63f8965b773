Namespace ThermalEquipment.Direct_Furnace
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucCoolingCircuit
    Inherits System.Windows.Forms.UserControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucCoolingCircuit))
        Me.Panel179 = New System.Windows.Forms.Panel()
        Me.cmdHelpCoolingCircuit1TemperatureIn = New System.Windows.Forms.PictureBox()
        Me.UcCoolCoolingCircuit1TemperatureInUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXCoolingCircuit1TemperatureIn = New System.Windows.Forms.Label()
        Me.txtBaseCoolingCircuit1TemperatureIn = New System.Windows.Forms.TextBox()
        Me.txtProposedCoolingCircuit1TemperatureIn = New System.Windows.Forms.TextBox()
        Me.Panel185 = New System.Windows.Forms.Panel()
        Me.cmdHelpCoolingCircuit1TemperatureOut = New System.Windows.Forms.PictureBox()
        Me.UcCoolCoolingCircuit1TemperatureOutUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXCoolingCircuit1TemperatureOut = New System.Windows.Forms.Label()
        Me.txtBaseCoolingCircuit1TemperatureOut = New System.Windows.Forms.TextBox()
        Me.txtProposedCoolingCircuit1TemperatureOut = New System.Windows.Forms.TextBox()
        Me.Panel183 = New System.Windows.Forms.Panel()
        Me.cmdHelpCoolingCircuit1FlowRate = New System.Windows.Forms.PictureBox()
        Me.UcCoolCoolingCircuit1FlowrateUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXCoolingCircuit1Flowrate = New System.Windows.Forms.Label()
        Me.txtBaseCoolingCircuit1Flowrate = New System.Windows.Forms.TextBox()
        Me.txtProposedCoolingCircuit1Flowrate = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblXTitle = New System.Windows.Forms.Label()
        Me.Panel179.SuspendLayout()
        CType(Me.cmdHelpCoolingCircuit1TemperatureIn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel185.SuspendLayout()
        CType(Me.cmdHelpCoolingCircuit1TemperatureOut, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel183.SuspendLayout()
        CType(Me.cmdHelpCoolingCircuit1FlowRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel179
        '
        Me.Panel179.Controls.Add(Me.cmdHelpCoolingCircuit1TemperatureIn)
        Me.Panel179.Controls.Add(Me.UcCoolCoolingCircuit1TemperatureInUnit)
        Me.Panel179.Controls.Add(Me.lblXCoolingCircuit1TemperatureIn)
        Me.Panel179.Controls.Add(Me.txtBaseCoolingCircuit1TemperatureIn)
        Me.Panel179.Controls.Add(Me.txtProposedCoolingCircuit1TemperatureIn)
        Me.Panel179.Location = New System.Drawing.Point(0, 23)
        Me.Panel179.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel179.Name = "Panel179"
        Me.Panel179.Size = New System.Drawing.Size(744, 20)
        Me.Panel179.TabIndex = 2
        '
        'cmdHelpCoolingCircuit1TemperatureIn
        '
        Me.cmdHelpCoolingCircuit1TemperatureIn.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCoolingCircuit1TemperatureIn.Image = CType(resources.GetObject("cmdHelpCoolingCircuit1TemperatureIn.Image"), System.Drawing.Image)
        Me.cmdHelpCoolingCircuit1TemperatureIn.Location = New System.Drawing.Point(732, 4)
        Me.cmdHelpCoolingCircuit1TemperatureIn.Name = "cmdHelpCoolingCircuit1TemperatureIn"
        Me.cmdHelpCoolingCircuit1TemperatureIn.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCoolingCircuit1TemperatureIn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCoolingCircuit1TemperatureIn.TabIndex = 823
        Me.cmdHelpCoolingCircuit1TemperatureIn.TabStop = False
        '
        'UcCoolCoolingCircuit1TemperatureInUnit
        '
        Me.UcCoolCoolingCircuit1TemperatureInUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolCoolingCircuit1TemperatureInUnit.ConserveDefaultValue = False
        Me.UcCoolCoolingCircuit1TemperatureInUnit.DefaultValue = "C"
        Me.UcCoolCoolingCircuit1TemperatureInUnit.IgnoreComboBox = False
        Me.UcCoolCoolingCircuit1TemperatureInUnit.Location = New System.Drawing.Point(321, 0)
        Me.UcCoolCoolingCircuit1TemperatureInUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCoolingCircuit1TemperatureInUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolCoolingCircuit1TemperatureInUnit.Name = "UcCoolCoolingCircuit1TemperatureInUnit"
        Me.UcCoolCoolingCircuit1TemperatureInUnit.ReadOnly = False
        Me.UcCoolCoolingCircuit1TemperatureInUnit.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolCoolingCircuit1TemperatureInUnit.TabIndex = 3
        Me.UcCoolCoolingCircuit1TemperatureInUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXCoolingCircuit1TemperatureIn
        '
        Me.lblXCoolingCircuit1TemperatureIn.AutoSize = True
        Me.lblXCoolingCircuit1TemperatureIn.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXCoolingCircuit1TemperatureIn.Location = New System.Drawing.Point(4, 2)
        Me.lblXCoolingCircuit1TemperatureIn.Name = "lblXCoolingCircuit1TemperatureIn"
        Me.lblXCoolingCircuit1TemperatureIn.Size = New System.Drawing.Size(78, 13)
        Me.lblXCoolingCircuit1TemperatureIn.TabIndex = 0
        Me.lblXCoolingCircuit1TemperatureIn.Text = "Temperature in"
        '
        'txtBaseCoolingCircuit1TemperatureIn
        '
        Me.txtBaseCoolingCircuit1TemperatureIn.Location = New System.Drawing.Point(417, 0)
        Me.txtBaseCoolingCircuit1TemperatureIn.Name = "txtBaseCoolingCircuit1TemperatureIn"
        Me.txtBaseCoolingCircuit1TemperatureIn.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseCoolingCircuit1TemperatureIn.TabIndex = 1
        Me.txtBaseCoolingCircuit1TemperatureIn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedCoolingCircuit1TemperatureIn
        '
        Me.txtProposedCoolingCircuit1TemperatureIn.Location = New System.Drawing.Point(575, 0)
        Me.txtProposedCoolingCircuit1TemperatureIn.Name = "txtProposedCoolingCircuit1TemperatureIn"
        Me.txtProposedCoolingCircuit1TemperatureIn.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedCoolingCircuit1TemperatureIn.TabIndex = 2
        Me.txtProposedCoolingCircuit1TemperatureIn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel185
        '
        Me.Panel185.Controls.Add(Me.cmdHelpCoolingCircuit1TemperatureOut)
        Me.Panel185.Controls.Add(Me.UcCoolCoolingCircuit1TemperatureOutUnit)
        Me.Panel185.Controls.Add(Me.lblXCoolingCircuit1TemperatureOut)
        Me.Panel185.Controls.Add(Me.txtBaseCoolingCircuit1TemperatureOut)
        Me.Panel185.Controls.Add(Me.txtProposedCoolingCircuit1TemperatureOut)
        Me.Panel185.Location = New System.Drawing.Point(0, 46)
        Me.Panel185.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel185.Name = "Panel185"
        Me.Panel185.Size = New System.Drawing.Size(744, 20)
        Me.Panel185.TabIndex = 4
        '
        'cmdHelpCoolingCircuit1TemperatureOut
        '
        Me.cmdHelpCoolingCircuit1TemperatureOut.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCoolingCircuit1TemperatureOut.Image = CType(resources.GetObject("cmdHelpCoolingCircuit1TemperatureOut.Image"), System.Drawing.Image)
        Me.cmdHelpCoolingCircuit1TemperatureOut.Location = New System.Drawing.Point(732, 4)
        Me.cmdHelpCoolingCircuit1TemperatureOut.Name = "cmdHelpCoolingCircuit1TemperatureOut"
        Me.cmdHelpCoolingCircuit1TemperatureOut.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCoolingCircuit1TemperatureOut.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCoolingCircuit1TemperatureOut.TabIndex = 823
        Me.cmdHelpCoolingCircuit1TemperatureOut.TabStop = False
        '
        'UcCoolCoolingCircuit1TemperatureOutUnit
        '
        Me.UcCoolCoolingCircuit1TemperatureOutUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolCoolingCircuit1TemperatureOutUnit.ConserveDefaultValue = False
        Me.UcCoolCoolingCircuit1TemperatureOutUnit.DefaultValue = "C"
        Me.UcCoolCoolingCircuit1TemperatureOutUnit.IgnoreComboBox = False
        Me.UcCoolCoolingCircuit1TemperatureOutUnit.Location = New System.Drawing.Point(321, -1)
        Me.UcCoolCoolingCircuit1TemperatureOutUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCoolingCircuit1TemperatureOutUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolCoolingCircuit1TemperatureOutUnit.Name = "UcCoolCoolingCircuit1TemperatureOutUnit"
        Me.UcCoolCoolingCircuit1TemperatureOutUnit.ReadOnly = False
        Me.UcCoolCoolingCircuit1TemperatureOutUnit.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolCoolingCircuit1TemperatureOutUnit.TabIndex = 3
        Me.UcCoolCoolingCircuit1TemperatureOutUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXCoolingCircuit1TemperatureOut
        '
        Me.lblXCoolingCircuit1TemperatureOut.AutoSize = True
        Me.lblXCoolingCircuit1TemperatureOut.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXCoolingCircuit1TemperatureOut.Location = New System.Drawing.Point(3, 3)
        Me.lblXCoolingCircuit1TemperatureOut.Name = "lblXCoolingCircuit1TemperatureOut"
        Me.lblXCoolingCircuit1TemperatureOut.Size = New System.Drawing.Size(85, 13)
        Me.lblXCoolingCircuit1TemperatureOut.TabIndex = 0
        Me.lblXCoolingCircuit1TemperatureOut.Text = "Temperature out"
        '
        'txtBaseCoolingCircuit1TemperatureOut
        '
        Me.txtBaseCoolingCircuit1TemperatureOut.Location = New System.Drawing.Point(417, 0)
        Me.txtBaseCoolingCircuit1TemperatureOut.Name = "txtBaseCoolingCircuit1TemperatureOut"
        Me.txtBaseCoolingCircuit1TemperatureOut.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseCoolingCircuit1TemperatureOut.TabIndex = 1
        Me.txtBaseCoolingCircuit1TemperatureOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedCoolingCircuit1TemperatureOut
        '
        Me.txtProposedCoolingCircuit1TemperatureOut.Location = New System.Drawing.Point(575, 0)
        Me.txtProposedCoolingCircuit1TemperatureOut.Name = "txtProposedCoolingCircuit1TemperatureOut"
        Me.txtProposedCoolingCircuit1TemperatureOut.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedCoolingCircuit1TemperatureOut.TabIndex = 2
        Me.txtProposedCoolingCircuit1TemperatureOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel183
        '
        Me.Panel183.Controls.Add(Me.cmdHelpCoolingCircuit1FlowRate)
        Me.Panel183.Controls.Add(Me.UcCoolCoolingCircuit1FlowrateUnit)
        Me.Panel183.Controls.Add(Me.lblXCoolingCircuit1Flowrate)
        Me.Panel183.Controls.Add(Me.txtBaseCoolingCircuit1Flowrate)
        Me.Panel183.Controls.Add(Me.txtProposedCoolingCircuit1Flowrate)
        Me.Panel183.Location = New System.Drawing.Point(0, 69)
        Me.Panel183.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel183.Name = "Panel183"
        Me.Panel183.Size = New System.Drawing.Size(744, 20)
        Me.Panel183.TabIndex = 3
        '
        'cmdHelpCoolingCircuit1FlowRate
        '
        Me.cmdHelpCoolingCircuit1FlowRate.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpCoolingCircuit1FlowRate.Image = CType(resources.GetObject("cmdHelpCoolingCircuit1FlowRate.Image"), System.Drawing.Image)
        Me.cmdHelpCoolingCircuit1FlowRate.Location = New System.Drawing.Point(732, 4)
        Me.cmdHelpCoolingCircuit1FlowRate.Name = "cmdHelpCoolingCircuit1FlowRate"
        Me.cmdHelpCoolingCircuit1FlowRate.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpCoolingCircuit1FlowRate.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpCoolingCircuit1FlowRate.TabIndex = 823
        Me.cmdHelpCoolingCircuit1FlowRate.TabStop = False
        '
        'UcCoolCoolingCircuit1FlowrateUnit
        '
        Me.UcCoolCoolingCircuit1FlowrateUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolCoolingCircuit1FlowrateUnit.ConserveDefaultValue = False
        Me.UcCoolCoolingCircuit1FlowrateUnit.DefaultValue = "kg/s"
        Me.UcCoolCoolingCircuit1FlowrateUnit.IgnoreComboBox = False
        Me.UcCoolCoolingCircuit1FlowrateUnit.Location = New System.Drawing.Point(321, -1)
        Me.UcCoolCoolingCircuit1FlowrateUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolCoolingCircuit1FlowrateUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolCoolingCircuit1FlowrateUnit.Name = "UcCoolCoolingCircuit1FlowrateUnit"
        Me.UcCoolCoolingCircuit1FlowrateUnit.ReadOnly = False
        Me.UcCoolCoolingCircuit1FlowrateUnit.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolCoolingCircuit1FlowrateUnit.TabIndex = 3
        Me.UcCoolCoolingCircuit1FlowrateUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXCoolingCircuit1Flowrate
        '
        Me.lblXCoolingCircuit1Flowrate.AutoSize = True
        Me.lblXCoolingCircuit1Flowrate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXCoolingCircuit1Flowrate.Location = New System.Drawing.Point(4, 3)
        Me.lblXCoolingCircuit1Flowrate.Name = "lblXCoolingCircuit1Flowrate"
        Me.lblXCoolingCircuit1Flowrate.Size = New System.Drawing.Size(50, 13)
        Me.lblXCoolingCircuit1Flowrate.TabIndex = 0
        Me.lblXCoolingCircuit1Flowrate.Text = "Flow rate"
        '
        'txtBaseCoolingCircuit1Flowrate
        '
        Me.txtBaseCoolingCircuit1Flowrate.Location = New System.Drawing.Point(417, 0)
        Me.txtBaseCoolingCircuit1Flowrate.Name = "txtBaseCoolingCircuit1Flowrate"
        Me.txtBaseCoolingCircuit1Flowrate.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseCoolingCircuit1Flowrate.TabIndex = 1
        Me.txtBaseCoolingCircuit1Flowrate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedCoolingCircuit1Flowrate
        '
        Me.txtProposedCoolingCircuit1Flowrate.Location = New System.Drawing.Point(575, 0)
        Me.txtProposedCoolingCircuit1Flowrate.Name = "txtProposedCoolingCircuit1Flowrate"
        Me.txtProposedCoolingCircuit1Flowrate.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedCoolingCircuit1Flowrate.TabIndex = 2
        Me.txtProposedCoolingCircuit1Flowrate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblXTitle)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(744, 20)
        Me.Panel1.TabIndex = 0
        '
        'lblXTitle
        '
        Me.lblXTitle.AutoSize = True
        Me.lblXTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXTitle.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXTitle.Location = New System.Drawing.Point(4, 2)
        Me.lblXTitle.Name = "lblXTitle"
        Me.lblXTitle.Size = New System.Drawing.Size(88, 13)
        Me.lblXTitle.TabIndex = 0
        Me.lblXTitle.Text = "Cooling circuit"
        '
        'ucCoolingCircuit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel179)
        Me.Controls.Add(Me.Panel185)
        Me.Controls.Add(Me.Panel183)
        Me.Name = "ucCoolingCircuit"
        Me.Size = New System.Drawing.Size(746, 92)
        Me.Panel179.ResumeLayout(False)
        Me.Panel179.PerformLayout()
        CType(Me.cmdHelpCoolingCircuit1TemperatureIn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel185.ResumeLayout(False)
        Me.Panel185.PerformLayout()
        CType(Me.cmdHelpCoolingCircuit1TemperatureOut, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel183.ResumeLayout(False)
        Me.Panel183.PerformLayout()
        CType(Me.cmdHelpCoolingCircuit1FlowRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel179 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpCoolingCircuit1TemperatureIn As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolCoolingCircuit1TemperatureInUnit As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXCoolingCircuit1TemperatureIn As System.Windows.Forms.Label
    Friend WithEvents txtBaseCoolingCircuit1TemperatureIn As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedCoolingCircuit1TemperatureIn As System.Windows.Forms.TextBox
    Friend WithEvents Panel185 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpCoolingCircuit1TemperatureOut As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolCoolingCircuit1TemperatureOutUnit As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXCoolingCircuit1TemperatureOut As System.Windows.Forms.Label
    Friend WithEvents txtBaseCoolingCircuit1TemperatureOut As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedCoolingCircuit1TemperatureOut As System.Windows.Forms.TextBox
    Friend WithEvents Panel183 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpCoolingCircuit1FlowRate As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolCoolingCircuit1FlowrateUnit As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXCoolingCircuit1Flowrate As System.Windows.Forms.Label
    Friend WithEvents txtBaseCoolingCircuit1Flowrate As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedCoolingCircuit1Flowrate As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblXTitle As System.Windows.Forms.Label

End Class
End Namespace
