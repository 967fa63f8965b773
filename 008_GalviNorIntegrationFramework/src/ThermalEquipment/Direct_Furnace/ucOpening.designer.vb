Namespace ThermalEquipment.Direct_Furnace
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucOpening
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucOpening))
        Me.Panel223 = New System.Windows.Forms.Panel()
        Me.UcCoolOpening1PercentageTimeOpen = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.cmdHelpOpening1PercentageTimeOpen = New System.Windows.Forms.PictureBox()
        Me.lblXOpening1PercentageTimeOpen = New System.Windows.Forms.Label()
        Me.txtBaseOpening1PercentageTimeOpen = New System.Windows.Forms.TextBox()
        Me.txtProposedOpening1PercentageTimeOpen = New System.Windows.Forms.TextBox()
        Me.Panel222 = New System.Windows.Forms.Panel()
        Me.cmdHelpOpening1FormFactor = New System.Windows.Forms.PictureBox()
        Me.lblXOpening1FormFactor = New System.Windows.Forms.Label()
        Me.txtBaseOpening1FormFactor = New System.Windows.Forms.TextBox()
        Me.txtProposedOpening1FormFactor = New System.Windows.Forms.TextBox()
        Me.Panel219 = New System.Windows.Forms.Panel()
        Me.cmdHelpOpening1TemperatureInside = New System.Windows.Forms.PictureBox()
        Me.UcCoolOpening1TemperatureInside = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXOpening1TemperatureInside = New System.Windows.Forms.Label()
        Me.txtBaseOpening1TemperatureInside = New System.Windows.Forms.TextBox()
        Me.txtProposedOpening1TemperatureInside = New System.Windows.Forms.TextBox()
        Me.Panel221 = New System.Windows.Forms.Panel()
        Me.cmdHelpOpening1AmbientTemperature = New System.Windows.Forms.PictureBox()
        Me.UcCoolOpening1AmbientTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXOpening1AmbientTemperature = New System.Windows.Forms.Label()
        Me.txtBaseOpening1AmbientTemperature = New System.Windows.Forms.TextBox()
        Me.txtProposedOpening1AmbientTemperature = New System.Windows.Forms.TextBox()
        Me.Panel224 = New System.Windows.Forms.Panel()
        Me.cmdHelpOpening1Surface = New System.Windows.Forms.PictureBox()
        Me.UcCoolOpening1Surface = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXOpening1Surface = New System.Windows.Forms.Label()
        Me.txtBaseOpening1Surface = New System.Windows.Forms.TextBox()
        Me.txtProposedOpening1Surface = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblXTitle = New System.Windows.Forms.Label()
        Me.Panel223.SuspendLayout()
        CType(Me.cmdHelpOpening1PercentageTimeOpen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel222.SuspendLayout()
        CType(Me.cmdHelpOpening1FormFactor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel219.SuspendLayout()
        CType(Me.cmdHelpOpening1TemperatureInside, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel221.SuspendLayout()
        CType(Me.cmdHelpOpening1AmbientTemperature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel224.SuspendLayout()
        CType(Me.cmdHelpOpening1Surface, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel223
        '
        Me.Panel223.Controls.Add(Me.UcCoolOpening1PercentageTimeOpen)
        Me.Panel223.Controls.Add(Me.cmdHelpOpening1PercentageTimeOpen)
        Me.Panel223.Controls.Add(Me.lblXOpening1PercentageTimeOpen)
        Me.Panel223.Controls.Add(Me.txtBaseOpening1PercentageTimeOpen)
        Me.Panel223.Controls.Add(Me.txtProposedOpening1PercentageTimeOpen)
        Me.Panel223.Location = New System.Drawing.Point(1, 113)
        Me.Panel223.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel223.Name = "Panel223"
        Me.Panel223.Size = New System.Drawing.Size(745, 20)
        Me.Panel223.TabIndex = 11
        '
        'UcCoolOpening1PercentageTimeOpen
        '
        Me.UcCoolOpening1PercentageTimeOpen.ColorTheme = GalviNor.Util.Form.ColorThemeType.ControlPaintDark
        Me.UcCoolOpening1PercentageTimeOpen.ConserveDefaultValue = False
        Me.UcCoolOpening1PercentageTimeOpen.DefaultValue = "%"
        Me.UcCoolOpening1PercentageTimeOpen.IgnoreComboBox = False
        Me.UcCoolOpening1PercentageTimeOpen.Location = New System.Drawing.Point(322, -1)
        Me.UcCoolOpening1PercentageTimeOpen.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolOpening1PercentageTimeOpen.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolOpening1PercentageTimeOpen.Name = "UcCoolOpening1PercentageTimeOpen"
        Me.UcCoolOpening1PercentageTimeOpen.ReadOnly = True
        Me.UcCoolOpening1PercentageTimeOpen.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolOpening1PercentageTimeOpen.TabIndex = 2
        Me.UcCoolOpening1PercentageTimeOpen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdHelpOpening1PercentageTimeOpen
        '
        Me.cmdHelpOpening1PercentageTimeOpen.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpOpening1PercentageTimeOpen.Image = CType(resources.GetObject("cmdHelpOpening1PercentageTimeOpen.Image"), System.Drawing.Image)
        Me.cmdHelpOpening1PercentageTimeOpen.Location = New System.Drawing.Point(733, 4)
        Me.cmdHelpOpening1PercentageTimeOpen.Name = "cmdHelpOpening1PercentageTimeOpen"
        Me.cmdHelpOpening1PercentageTimeOpen.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpOpening1PercentageTimeOpen.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpOpening1PercentageTimeOpen.TabIndex = 823
        Me.cmdHelpOpening1PercentageTimeOpen.TabStop = False
        '
        'lblXOpening1PercentageTimeOpen
        '
        Me.lblXOpening1PercentageTimeOpen.AutoSize = True
        Me.lblXOpening1PercentageTimeOpen.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXOpening1PercentageTimeOpen.Location = New System.Drawing.Point(2, 3)
        Me.lblXOpening1PercentageTimeOpen.Name = "lblXOpening1PercentageTimeOpen"
        Me.lblXOpening1PercentageTimeOpen.Size = New System.Drawing.Size(76, 13)
        Me.lblXOpening1PercentageTimeOpen.TabIndex = 57
        Me.lblXOpening1PercentageTimeOpen.Text = "% of time open"
        '
        'txtBaseOpening1PercentageTimeOpen
        '
        Me.txtBaseOpening1PercentageTimeOpen.Location = New System.Drawing.Point(418, 0)
        Me.txtBaseOpening1PercentageTimeOpen.Name = "txtBaseOpening1PercentageTimeOpen"
        Me.txtBaseOpening1PercentageTimeOpen.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseOpening1PercentageTimeOpen.TabIndex = 0
        Me.txtBaseOpening1PercentageTimeOpen.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedOpening1PercentageTimeOpen
        '
        Me.txtProposedOpening1PercentageTimeOpen.Location = New System.Drawing.Point(576, 0)
        Me.txtProposedOpening1PercentageTimeOpen.Name = "txtProposedOpening1PercentageTimeOpen"
        Me.txtProposedOpening1PercentageTimeOpen.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedOpening1PercentageTimeOpen.TabIndex = 1
        Me.txtProposedOpening1PercentageTimeOpen.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel222
        '
        Me.Panel222.Controls.Add(Me.cmdHelpOpening1FormFactor)
        Me.Panel222.Controls.Add(Me.lblXOpening1FormFactor)
        Me.Panel222.Controls.Add(Me.txtBaseOpening1FormFactor)
        Me.Panel222.Controls.Add(Me.txtProposedOpening1FormFactor)
        Me.Panel222.Location = New System.Drawing.Point(1, 91)
        Me.Panel222.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel222.Name = "Panel222"
        Me.Panel222.Size = New System.Drawing.Size(745, 20)
        Me.Panel222.TabIndex = 10
        '
        'cmdHelpOpening1FormFactor
        '
        Me.cmdHelpOpening1FormFactor.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpOpening1FormFactor.Image = CType(resources.GetObject("cmdHelpOpening1FormFactor.Image"), System.Drawing.Image)
        Me.cmdHelpOpening1FormFactor.Location = New System.Drawing.Point(733, 4)
        Me.cmdHelpOpening1FormFactor.Name = "cmdHelpOpening1FormFactor"
        Me.cmdHelpOpening1FormFactor.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpOpening1FormFactor.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpOpening1FormFactor.TabIndex = 823
        Me.cmdHelpOpening1FormFactor.TabStop = False
        '
        'lblXOpening1FormFactor
        '
        Me.lblXOpening1FormFactor.AutoSize = True
        Me.lblXOpening1FormFactor.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXOpening1FormFactor.Location = New System.Drawing.Point(2, 3)
        Me.lblXOpening1FormFactor.Name = "lblXOpening1FormFactor"
        Me.lblXOpening1FormFactor.Size = New System.Drawing.Size(60, 13)
        Me.lblXOpening1FormFactor.TabIndex = 57
        Me.lblXOpening1FormFactor.Text = "Form factor"
        '
        'txtBaseOpening1FormFactor
        '
        Me.txtBaseOpening1FormFactor.Location = New System.Drawing.Point(418, 0)
        Me.txtBaseOpening1FormFactor.Name = "txtBaseOpening1FormFactor"
        Me.txtBaseOpening1FormFactor.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseOpening1FormFactor.TabIndex = 0
        Me.txtBaseOpening1FormFactor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedOpening1FormFactor
        '
        Me.txtProposedOpening1FormFactor.Location = New System.Drawing.Point(576, 0)
        Me.txtProposedOpening1FormFactor.Name = "txtProposedOpening1FormFactor"
        Me.txtProposedOpening1FormFactor.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedOpening1FormFactor.TabIndex = 1
        Me.txtProposedOpening1FormFactor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel219
        '
        Me.Panel219.Controls.Add(Me.cmdHelpOpening1TemperatureInside)
        Me.Panel219.Controls.Add(Me.UcCoolOpening1TemperatureInside)
        Me.Panel219.Controls.Add(Me.lblXOpening1TemperatureInside)
        Me.Panel219.Controls.Add(Me.txtBaseOpening1TemperatureInside)
        Me.Panel219.Controls.Add(Me.txtProposedOpening1TemperatureInside)
        Me.Panel219.Location = New System.Drawing.Point(1, 47)
        Me.Panel219.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel219.Name = "Panel219"
        Me.Panel219.Size = New System.Drawing.Size(745, 20)
        Me.Panel219.TabIndex = 7
        '
        'cmdHelpOpening1TemperatureInside
        '
        Me.cmdHelpOpening1TemperatureInside.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpOpening1TemperatureInside.Image = CType(resources.GetObject("cmdHelpOpening1TemperatureInside.Image"), System.Drawing.Image)
        Me.cmdHelpOpening1TemperatureInside.Location = New System.Drawing.Point(733, 4)
        Me.cmdHelpOpening1TemperatureInside.Name = "cmdHelpOpening1TemperatureInside"
        Me.cmdHelpOpening1TemperatureInside.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpOpening1TemperatureInside.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpOpening1TemperatureInside.TabIndex = 823
        Me.cmdHelpOpening1TemperatureInside.TabStop = False
        '
        'UcCoolOpening1TemperatureInside
        '
        Me.UcCoolOpening1TemperatureInside.ColorTheme = GalviNor.Util.Form.ColorThemeType.ControlPaintDark
        Me.UcCoolOpening1TemperatureInside.ConserveDefaultValue = False
        Me.UcCoolOpening1TemperatureInside.DefaultValue = "C"
        Me.UcCoolOpening1TemperatureInside.IgnoreComboBox = False
        Me.UcCoolOpening1TemperatureInside.Location = New System.Drawing.Point(322, -1)
        Me.UcCoolOpening1TemperatureInside.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolOpening1TemperatureInside.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolOpening1TemperatureInside.Name = "UcCoolOpening1TemperatureInside"
        Me.UcCoolOpening1TemperatureInside.ReadOnly = False
        Me.UcCoolOpening1TemperatureInside.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolOpening1TemperatureInside.TabIndex = 2
        Me.UcCoolOpening1TemperatureInside.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXOpening1TemperatureInside
        '
        Me.lblXOpening1TemperatureInside.AutoSize = True
        Me.lblXOpening1TemperatureInside.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXOpening1TemperatureInside.Location = New System.Drawing.Point(2, 3)
        Me.lblXOpening1TemperatureInside.Name = "lblXOpening1TemperatureInside"
        Me.lblXOpening1TemperatureInside.Size = New System.Drawing.Size(97, 13)
        Me.lblXOpening1TemperatureInside.TabIndex = 57
        Me.lblXOpening1TemperatureInside.Text = "Temperature inside"
        '
        'txtBaseOpening1TemperatureInside
        '
        Me.txtBaseOpening1TemperatureInside.Location = New System.Drawing.Point(418, 0)
        Me.txtBaseOpening1TemperatureInside.Name = "txtBaseOpening1TemperatureInside"
        Me.txtBaseOpening1TemperatureInside.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseOpening1TemperatureInside.TabIndex = 0
        Me.txtBaseOpening1TemperatureInside.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedOpening1TemperatureInside
        '
        Me.txtProposedOpening1TemperatureInside.Location = New System.Drawing.Point(576, 0)
        Me.txtProposedOpening1TemperatureInside.Name = "txtProposedOpening1TemperatureInside"
        Me.txtProposedOpening1TemperatureInside.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedOpening1TemperatureInside.TabIndex = 1
        Me.txtProposedOpening1TemperatureInside.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel221
        '
        Me.Panel221.Controls.Add(Me.cmdHelpOpening1AmbientTemperature)
        Me.Panel221.Controls.Add(Me.UcCoolOpening1AmbientTemperature)
        Me.Panel221.Controls.Add(Me.lblXOpening1AmbientTemperature)
        Me.Panel221.Controls.Add(Me.txtBaseOpening1AmbientTemperature)
        Me.Panel221.Controls.Add(Me.txtProposedOpening1AmbientTemperature)
        Me.Panel221.Location = New System.Drawing.Point(1, 69)
        Me.Panel221.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel221.Name = "Panel221"
        Me.Panel221.Size = New System.Drawing.Size(745, 20)
        Me.Panel221.TabIndex = 8
        '
        'cmdHelpOpening1AmbientTemperature
        '
        Me.cmdHelpOpening1AmbientTemperature.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpOpening1AmbientTemperature.Image = CType(resources.GetObject("cmdHelpOpening1AmbientTemperature.Image"), System.Drawing.Image)
        Me.cmdHelpOpening1AmbientTemperature.Location = New System.Drawing.Point(733, 4)
        Me.cmdHelpOpening1AmbientTemperature.Name = "cmdHelpOpening1AmbientTemperature"
        Me.cmdHelpOpening1AmbientTemperature.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpOpening1AmbientTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpOpening1AmbientTemperature.TabIndex = 823
        Me.cmdHelpOpening1AmbientTemperature.TabStop = False
        '
        'UcCoolOpening1AmbientTemperature
        '
        Me.UcCoolOpening1AmbientTemperature.ColorTheme = GalviNor.Util.Form.ColorThemeType.ControlPaintDark
        Me.UcCoolOpening1AmbientTemperature.ConserveDefaultValue = False
        Me.UcCoolOpening1AmbientTemperature.DefaultValue = "C"
        Me.UcCoolOpening1AmbientTemperature.IgnoreComboBox = False
        Me.UcCoolOpening1AmbientTemperature.Location = New System.Drawing.Point(322, -1)
        Me.UcCoolOpening1AmbientTemperature.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolOpening1AmbientTemperature.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolOpening1AmbientTemperature.Name = "UcCoolOpening1AmbientTemperature"
        Me.UcCoolOpening1AmbientTemperature.ReadOnly = False
        Me.UcCoolOpening1AmbientTemperature.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolOpening1AmbientTemperature.TabIndex = 2
        Me.UcCoolOpening1AmbientTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXOpening1AmbientTemperature
        '
        Me.lblXOpening1AmbientTemperature.AutoSize = True
        Me.lblXOpening1AmbientTemperature.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXOpening1AmbientTemperature.Location = New System.Drawing.Point(2, 3)
        Me.lblXOpening1AmbientTemperature.Name = "lblXOpening1AmbientTemperature"
        Me.lblXOpening1AmbientTemperature.Size = New System.Drawing.Size(104, 13)
        Me.lblXOpening1AmbientTemperature.TabIndex = 57
        Me.lblXOpening1AmbientTemperature.Text = "Ambient temperature"
        '
        'txtBaseOpening1AmbientTemperature
        '
        Me.txtBaseOpening1AmbientTemperature.Location = New System.Drawing.Point(418, 0)
        Me.txtBaseOpening1AmbientTemperature.Name = "txtBaseOpening1AmbientTemperature"
        Me.txtBaseOpening1AmbientTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseOpening1AmbientTemperature.TabIndex = 0
        Me.txtBaseOpening1AmbientTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedOpening1AmbientTemperature
        '
        Me.txtProposedOpening1AmbientTemperature.Location = New System.Drawing.Point(576, 0)
        Me.txtProposedOpening1AmbientTemperature.Name = "txtProposedOpening1AmbientTemperature"
        Me.txtProposedOpening1AmbientTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedOpening1AmbientTemperature.TabIndex = 1
        Me.txtProposedOpening1AmbientTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel224
        '
        Me.Panel224.Controls.Add(Me.cmdHelpOpening1Surface)
        Me.Panel224.Controls.Add(Me.UcCoolOpening1Surface)
        Me.Panel224.Controls.Add(Me.lblXOpening1Surface)
        Me.Panel224.Controls.Add(Me.txtBaseOpening1Surface)
        Me.Panel224.Controls.Add(Me.txtProposedOpening1Surface)
        Me.Panel224.Location = New System.Drawing.Point(1, 25)
        Me.Panel224.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel224.Name = "Panel224"
        Me.Panel224.Size = New System.Drawing.Size(745, 20)
        Me.Panel224.TabIndex = 6
        '
        'cmdHelpOpening1Surface
        '
        Me.cmdHelpOpening1Surface.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpOpening1Surface.Image = CType(resources.GetObject("cmdHelpOpening1Surface.Image"), System.Drawing.Image)
        Me.cmdHelpOpening1Surface.Location = New System.Drawing.Point(733, 4)
        Me.cmdHelpOpening1Surface.Name = "cmdHelpOpening1Surface"
        Me.cmdHelpOpening1Surface.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpOpening1Surface.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpOpening1Surface.TabIndex = 823
        Me.cmdHelpOpening1Surface.TabStop = False
        '
        'UcCoolOpening1Surface
        '
        Me.UcCoolOpening1Surface.ColorTheme = GalviNor.Util.Form.ColorThemeType.ControlPaintDark
        Me.UcCoolOpening1Surface.ConserveDefaultValue = False
        Me.UcCoolOpening1Surface.DefaultValue = "m2"
        Me.UcCoolOpening1Surface.IgnoreComboBox = False
        Me.UcCoolOpening1Surface.Location = New System.Drawing.Point(322, -1)
        Me.UcCoolOpening1Surface.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolOpening1Surface.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolOpening1Surface.Name = "UcCoolOpening1Surface"
        Me.UcCoolOpening1Surface.ReadOnly = False
        Me.UcCoolOpening1Surface.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolOpening1Surface.TabIndex = 2
        Me.UcCoolOpening1Surface.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXOpening1Surface
        '
        Me.lblXOpening1Surface.AutoSize = True
        Me.lblXOpening1Surface.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXOpening1Surface.Location = New System.Drawing.Point(3, 3)
        Me.lblXOpening1Surface.Name = "lblXOpening1Surface"
        Me.lblXOpening1Surface.Size = New System.Drawing.Size(44, 13)
        Me.lblXOpening1Surface.TabIndex = 57
        Me.lblXOpening1Surface.Text = "Surface"
        '
        'txtBaseOpening1Surface
        '
        Me.txtBaseOpening1Surface.Location = New System.Drawing.Point(418, 0)
        Me.txtBaseOpening1Surface.Name = "txtBaseOpening1Surface"
        Me.txtBaseOpening1Surface.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseOpening1Surface.TabIndex = 0
        Me.txtBaseOpening1Surface.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProposedOpening1Surface
        '
        Me.txtProposedOpening1Surface.Location = New System.Drawing.Point(576, 0)
        Me.txtProposedOpening1Surface.Name = "txtProposedOpening1Surface"
        Me.txtProposedOpening1Surface.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedOpening1Surface.TabIndex = 1
        Me.txtProposedOpening1Surface.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblXTitle)
        Me.Panel1.Location = New System.Drawing.Point(1, 3)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(744, 20)
        Me.Panel1.TabIndex = 12
        '
        'lblXTitle
        '
        Me.lblXTitle.AutoSize = True
        Me.lblXTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXTitle.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXTitle.Location = New System.Drawing.Point(3, 3)
        Me.lblXTitle.Name = "lblXTitle"
        Me.lblXTitle.Size = New System.Drawing.Size(73, 13)
        Me.lblXTitle.TabIndex = 57
        Me.lblXTitle.Text = "Opening #0"
        '
        'ucOpening
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel223)
        Me.Controls.Add(Me.Panel222)
        Me.Controls.Add(Me.Panel219)
        Me.Controls.Add(Me.Panel221)
        Me.Controls.Add(Me.Panel224)
        Me.Name = "ucOpening"
        Me.Size = New System.Drawing.Size(747, 136)
        Me.Panel223.ResumeLayout(False)
        Me.Panel223.PerformLayout()
        CType(Me.cmdHelpOpening1PercentageTimeOpen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel222.ResumeLayout(False)
        Me.Panel222.PerformLayout()
        CType(Me.cmdHelpOpening1FormFactor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel219.ResumeLayout(False)
        Me.Panel219.PerformLayout()
        CType(Me.cmdHelpOpening1TemperatureInside, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel221.ResumeLayout(False)
        Me.Panel221.PerformLayout()
        CType(Me.cmdHelpOpening1AmbientTemperature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel224.ResumeLayout(False)
        Me.Panel224.PerformLayout()
        CType(Me.cmdHelpOpening1Surface, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel223 As System.Windows.Forms.Panel
    Friend WithEvents UcCoolOpening1PercentageTimeOpen As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents cmdHelpOpening1PercentageTimeOpen As System.Windows.Forms.PictureBox
    Friend WithEvents lblXOpening1PercentageTimeOpen As System.Windows.Forms.Label
    Friend WithEvents txtBaseOpening1PercentageTimeOpen As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedOpening1PercentageTimeOpen As System.Windows.Forms.TextBox
    Friend WithEvents Panel222 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpOpening1FormFactor As System.Windows.Forms.PictureBox
    Friend WithEvents lblXOpening1FormFactor As System.Windows.Forms.Label
    Friend WithEvents txtBaseOpening1FormFactor As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedOpening1FormFactor As System.Windows.Forms.TextBox
    Friend WithEvents Panel219 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpOpening1TemperatureInside As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolOpening1TemperatureInside As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXOpening1TemperatureInside As System.Windows.Forms.Label
    Friend WithEvents txtBaseOpening1TemperatureInside As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedOpening1TemperatureInside As System.Windows.Forms.TextBox
    Friend WithEvents Panel221 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpOpening1AmbientTemperature As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolOpening1AmbientTemperature As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXOpening1AmbientTemperature As System.Windows.Forms.Label
    Friend WithEvents txtBaseOpening1AmbientTemperature As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedOpening1AmbientTemperature As System.Windows.Forms.TextBox
    Friend WithEvents Panel224 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelpOpening1Surface As System.Windows.Forms.PictureBox
    Friend WithEvents UcCoolOpening1Surface As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXOpening1Surface As System.Windows.Forms.Label
    Friend WithEvents txtBaseOpening1Surface As System.Windows.Forms.TextBox
    Friend WithEvents txtProposedOpening1Surface As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblXTitle As System.Windows.Forms.Label

End Class
End Namespace
