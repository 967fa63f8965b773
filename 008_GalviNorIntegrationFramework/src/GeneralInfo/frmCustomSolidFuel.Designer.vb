Namespace GeneralInfo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomSolidFuel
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
        Me.lblXName = New System.Windows.Forms.Label()
        Me.lblXSulphur = New System.Windows.Forms.Label()
        Me.lblXNitrogen = New System.Windows.Forms.Label()
        Me.lblXOxygen = New System.Windows.Forms.Label()
        Me.lblXHydrogen = New System.Windows.Forms.Label()
        Me.lblXCarbon = New System.Windows.Forms.Label()
        Me.lblXAsh = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.txtWater = New System.Windows.Forms.TextBox()
        Me.cboPrototype = New System.Windows.Forms.ComboBox()
        Me.txtDryAsh = New System.Windows.Forms.TextBox()
        Me.txtDrySulphur = New System.Windows.Forms.TextBox()
        Me.txtDryNitrogen = New System.Windows.Forms.TextBox()
        Me.txtDryOxygen = New System.Windows.Forms.TextBox()
        Me.txtDryHydrogen = New System.Windows.Forms.TextBox()
        Me.txtDryCarbon = New System.Windows.Forms.TextBox()
        Me.lblPrototype = New System.Windows.Forms.Label()
        Me.lblXTotal = New System.Windows.Forms.Label()
        Me.lblXWater = New System.Windows.Forms.Label()
        Me.lblXFuelHHV = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblTotalWet = New System.Windows.Forms.Label()
        Me.RadioHumide = New System.Windows.Forms.RadioButton()
        Me.RadioSec = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtWetCarbon = New System.Windows.Forms.TextBox()
        Me.txtWetHydrogen = New System.Windows.Forms.TextBox()
        Me.txtWetOxygen = New System.Windows.Forms.TextBox()
        Me.txtWetNitrogen = New System.Windows.Forms.TextBox()
        Me.txtWetSulphur = New System.Windows.Forms.TextBox()
        Me.txtWetAsh = New System.Windows.Forms.TextBox()
        Me.lblTotalDry = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cboDensity = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXDensity = New System.Windows.Forms.Label()
        Me.txtDensity = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cboCost = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXCost = New System.Windows.Forms.Label()
        Me.txtCost = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cboCO2Unit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.txtCO2 = New System.Windows.Forms.TextBox()
        Me.chkCO2CustomValue = New System.Windows.Forms.CheckBox()
        Me.lblXCarbonEmission = New System.Windows.Forms.Label()
        Me.lblCarbonEmission = New System.Windows.Forms.Label()
        Me.CheckBoxLHVCustomValue = New System.Windows.Forms.CheckBox()
        Me.CheckBoxHHVCustomValue = New System.Windows.Forms.CheckBox()
        Me.lblLHVCalculated = New System.Windows.Forms.Label()
        Me.lblXLHVCalculated = New System.Windows.Forms.Label()
        Me.cboLHVUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.txtLHV = New System.Windows.Forms.TextBox()
        Me.lblHHVCalculated = New System.Windows.Forms.Label()
        Me.cboHHVUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.txtHHV = New System.Windows.Forms.TextBox()
        Me.lblHHV = New System.Windows.Forms.Label()
        Me.lblLHV = New System.Windows.Forms.Label()
        Me.lblXFuelLHV = New System.Windows.Forms.Label()
        Me.cmdCancel = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton()
        Me.cmdOK = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton()
        Me.lblXCategory = New System.Windows.Forms.Label()
        Me.cboCategory = New System.Windows.Forms.ComboBox()
        Me.GroupBox1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblXName
        '
        Me.lblXName.AutoSize = True
        Me.lblXName.BackColor = System.Drawing.Color.Transparent
        Me.lblXName.Location = New System.Drawing.Point(18, 69)
        Me.lblXName.Name = "lblXName"
        Me.lblXName.Size = New System.Drawing.Size(35, 13)
        Me.lblXName.TabIndex = 4
        Me.lblXName.Text = "Name"
        '
        'lblXSulphur
        '
        Me.lblXSulphur.AutoSize = True
        Me.lblXSulphur.BackColor = System.Drawing.Color.Transparent
        Me.lblXSulphur.Location = New System.Drawing.Point(178, 71)
        Me.lblXSulphur.Name = "lblXSulphur"
        Me.lblXSulphur.Size = New System.Drawing.Size(59, 13)
        Me.lblXSulphur.TabIndex = 18
        Me.lblXSulphur.Text = "Sulphur (S)"
        '
        'lblXNitrogen
        '
        Me.lblXNitrogen.AutoSize = True
        Me.lblXNitrogen.BackColor = System.Drawing.Color.Transparent
        Me.lblXNitrogen.Location = New System.Drawing.Point(6, 149)
        Me.lblXNitrogen.Name = "lblXNitrogen"
        Me.lblXNitrogen.Size = New System.Drawing.Size(64, 13)
        Me.lblXNitrogen.TabIndex = 13
        Me.lblXNitrogen.Text = "Nitrogen (N)"
        '
        'lblXOxygen
        '
        Me.lblXOxygen.AutoSize = True
        Me.lblXOxygen.BackColor = System.Drawing.Color.Transparent
        Me.lblXOxygen.Location = New System.Drawing.Point(6, 123)
        Me.lblXOxygen.Name = "lblXOxygen"
        Me.lblXOxygen.Size = New System.Drawing.Size(60, 13)
        Me.lblXOxygen.TabIndex = 10
        Me.lblXOxygen.Text = "Oxygen (O)"
        '
        'lblXHydrogen
        '
        Me.lblXHydrogen.AutoSize = True
        Me.lblXHydrogen.BackColor = System.Drawing.Color.Transparent
        Me.lblXHydrogen.Location = New System.Drawing.Point(6, 97)
        Me.lblXHydrogen.Name = "lblXHydrogen"
        Me.lblXHydrogen.Size = New System.Drawing.Size(70, 13)
        Me.lblXHydrogen.TabIndex = 7
        Me.lblXHydrogen.Text = "Hydrogen (H)"
        '
        'lblXCarbon
        '
        Me.lblXCarbon.AutoSize = True
        Me.lblXCarbon.BackColor = System.Drawing.Color.Transparent
        Me.lblXCarbon.Location = New System.Drawing.Point(6, 71)
        Me.lblXCarbon.Name = "lblXCarbon"
        Me.lblXCarbon.Size = New System.Drawing.Size(57, 13)
        Me.lblXCarbon.TabIndex = 4
        Me.lblXCarbon.Text = "Carbon (C)"
        '
        'lblXAsh
        '
        Me.lblXAsh.AutoSize = True
        Me.lblXAsh.BackColor = System.Drawing.Color.Transparent
        Me.lblXAsh.Location = New System.Drawing.Point(178, 97)
        Me.lblXAsh.Name = "lblXAsh"
        Me.lblXAsh.Size = New System.Drawing.Size(25, 13)
        Me.lblXAsh.TabIndex = 21
        Me.lblXAsh.Text = "Ash"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(153, 66)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(171, 20)
        Me.txtName.TabIndex = 5
        '
        'txtWater
        '
        Me.txtWater.Location = New System.Drawing.Point(295, 120)
        Me.txtWater.Name = "txtWater"
        Me.txtWater.Size = New System.Drawing.Size(42, 20)
        Me.txtWater.TabIndex = 25
        '
        'cboPrototype
        '
        Me.cboPrototype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrototype.FormattingEnabled = True
        Me.cboPrototype.Location = New System.Drawing.Point(153, 39)
        Me.cboPrototype.Name = "cboPrototype"
        Me.cboPrototype.Size = New System.Drawing.Size(171, 21)
        Me.cboPrototype.TabIndex = 3
        '
        'txtDryAsh
        '
        Me.txtDryAsh.Location = New System.Drawing.Point(250, 94)
        Me.txtDryAsh.Name = "txtDryAsh"
        Me.txtDryAsh.Size = New System.Drawing.Size(42, 20)
        Me.txtDryAsh.TabIndex = 22
        '
        'txtDrySulphur
        '
        Me.txtDrySulphur.Location = New System.Drawing.Point(250, 68)
        Me.txtDrySulphur.Name = "txtDrySulphur"
        Me.txtDrySulphur.Size = New System.Drawing.Size(42, 20)
        Me.txtDrySulphur.TabIndex = 19
        '
        'txtDryNitrogen
        '
        Me.txtDryNitrogen.Location = New System.Drawing.Point(82, 146)
        Me.txtDryNitrogen.Name = "txtDryNitrogen"
        Me.txtDryNitrogen.Size = New System.Drawing.Size(42, 20)
        Me.txtDryNitrogen.TabIndex = 14
        '
        'txtDryOxygen
        '
        Me.txtDryOxygen.Location = New System.Drawing.Point(82, 120)
        Me.txtDryOxygen.Name = "txtDryOxygen"
        Me.txtDryOxygen.Size = New System.Drawing.Size(42, 20)
        Me.txtDryOxygen.TabIndex = 11
        '
        'txtDryHydrogen
        '
        Me.txtDryHydrogen.Location = New System.Drawing.Point(82, 94)
        Me.txtDryHydrogen.Name = "txtDryHydrogen"
        Me.txtDryHydrogen.Size = New System.Drawing.Size(42, 20)
        Me.txtDryHydrogen.TabIndex = 8
        '
        'txtDryCarbon
        '
        Me.txtDryCarbon.Location = New System.Drawing.Point(82, 68)
        Me.txtDryCarbon.Name = "txtDryCarbon"
        Me.txtDryCarbon.Size = New System.Drawing.Size(42, 20)
        Me.txtDryCarbon.TabIndex = 5
        '
        'lblPrototype
        '
        Me.lblPrototype.AutoSize = True
        Me.lblPrototype.BackColor = System.Drawing.Color.Transparent
        Me.lblPrototype.Location = New System.Drawing.Point(18, 42)
        Me.lblPrototype.Name = "lblPrototype"
        Me.lblPrototype.Size = New System.Drawing.Size(56, 13)
        Me.lblPrototype.TabIndex = 2
        Me.lblPrototype.Text = "Model fuel"
        '
        'lblXTotal
        '
        Me.lblXTotal.AutoSize = True
        Me.lblXTotal.BackColor = System.Drawing.Color.Transparent
        Me.lblXTotal.Location = New System.Drawing.Point(178, 146)
        Me.lblXTotal.Name = "lblXTotal"
        Me.lblXTotal.Size = New System.Drawing.Size(31, 13)
        Me.lblXTotal.TabIndex = 26
        Me.lblXTotal.Text = "Total"
        '
        'lblXWater
        '
        Me.lblXWater.AutoSize = True
        Me.lblXWater.BackColor = System.Drawing.Color.Transparent
        Me.lblXWater.Location = New System.Drawing.Point(178, 123)
        Me.lblXWater.Name = "lblXWater"
        Me.lblXWater.Size = New System.Drawing.Size(36, 13)
        Me.lblXWater.TabIndex = 24
        Me.lblXWater.Text = "Water"
        '
        'lblXFuelHHV
        '
        Me.lblXFuelHHV.AutoSize = True
        Me.lblXFuelHHV.BackColor = System.Drawing.Color.Transparent
        Me.lblXFuelHHV.Location = New System.Drawing.Point(6, 17)
        Me.lblXFuelHHV.Name = "lblXFuelHHV"
        Me.lblXFuelHHV.Size = New System.Drawing.Size(137, 13)
        Me.lblXFuelHHV.TabIndex = 0
        Me.lblXFuelHHV.Text = "Higher heating value (HHV)"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblTotalWet)
        Me.GroupBox1.Controls.Add(Me.RadioHumide)
        Me.GroupBox1.Controls.Add(Me.RadioSec)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtWetCarbon)
        Me.GroupBox1.Controls.Add(Me.txtWetHydrogen)
        Me.GroupBox1.Controls.Add(Me.txtWetOxygen)
        Me.GroupBox1.Controls.Add(Me.txtWetNitrogen)
        Me.GroupBox1.Controls.Add(Me.txtWetSulphur)
        Me.GroupBox1.Controls.Add(Me.txtWetAsh)
        Me.GroupBox1.Controls.Add(Me.lblTotalDry)
        Me.GroupBox1.Controls.Add(Me.lblXCarbon)
        Me.GroupBox1.Controls.Add(Me.lblXHydrogen)
        Me.GroupBox1.Controls.Add(Me.lblXWater)
        Me.GroupBox1.Controls.Add(Me.lblXOxygen)
        Me.GroupBox1.Controls.Add(Me.lblXNitrogen)
        Me.GroupBox1.Controls.Add(Me.lblXTotal)
        Me.GroupBox1.Controls.Add(Me.lblXSulphur)
        Me.GroupBox1.Controls.Add(Me.lblXAsh)
        Me.GroupBox1.Controls.Add(Me.txtDryCarbon)
        Me.GroupBox1.Controls.Add(Me.txtDryHydrogen)
        Me.GroupBox1.Controls.Add(Me.txtDryOxygen)
        Me.GroupBox1.Controls.Add(Me.txtDryNitrogen)
        Me.GroupBox1.Controls.Add(Me.txtDrySulphur)
        Me.GroupBox1.Controls.Add(Me.txtDryAsh)
        Me.GroupBox1.Controls.Add(Me.txtWater)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(348, 174)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Ultimate analysis (% by weight)"
        '
        'lblTotalWet
        '
        Me.lblTotalWet.AutoSize = True
        Me.lblTotalWet.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalWet.Location = New System.Drawing.Point(296, 146)
        Me.lblTotalWet.Name = "lblTotalWet"
        Me.lblTotalWet.Size = New System.Drawing.Size(0, 13)
        Me.lblTotalWet.TabIndex = 28
        '
        'RadioHumide
        '
        Me.RadioHumide.AutoSize = True
        Me.RadioHumide.Location = New System.Drawing.Point(186, 19)
        Me.RadioHumide.Name = "RadioHumide"
        Me.RadioHumide.Size = New System.Drawing.Size(70, 17)
        Me.RadioHumide.TabIndex = 1
        Me.RadioHumide.Text = "% humide"
        Me.RadioHumide.UseVisualStyleBackColor = True
        '
        'RadioSec
        '
        Me.RadioSec.AutoSize = True
        Me.RadioSec.Checked = True
        Me.RadioSec.Location = New System.Drawing.Point(114, 19)
        Me.RadioSec.Name = "RadioSec"
        Me.RadioSec.Size = New System.Drawing.Size(53, 17)
        Me.RadioSec.TabIndex = 0
        Me.RadioSec.TabStop = True
        Me.RadioSec.Text = "% sec"
        Me.RadioSec.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(83, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "% sec"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(124, 44)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "% humide"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(251, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "% sec"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(292, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "% humide"
        '
        'txtWetCarbon
        '
        Me.txtWetCarbon.Location = New System.Drawing.Point(127, 68)
        Me.txtWetCarbon.Name = "txtWetCarbon"
        Me.txtWetCarbon.Size = New System.Drawing.Size(42, 20)
        Me.txtWetCarbon.TabIndex = 6
        '
        'txtWetHydrogen
        '
        Me.txtWetHydrogen.Location = New System.Drawing.Point(127, 94)
        Me.txtWetHydrogen.Name = "txtWetHydrogen"
        Me.txtWetHydrogen.Size = New System.Drawing.Size(42, 20)
        Me.txtWetHydrogen.TabIndex = 9
        '
        'txtWetOxygen
        '
        Me.txtWetOxygen.Location = New System.Drawing.Point(127, 120)
        Me.txtWetOxygen.Name = "txtWetOxygen"
        Me.txtWetOxygen.Size = New System.Drawing.Size(42, 20)
        Me.txtWetOxygen.TabIndex = 12
        '
        'txtWetNitrogen
        '
        Me.txtWetNitrogen.Location = New System.Drawing.Point(127, 146)
        Me.txtWetNitrogen.Name = "txtWetNitrogen"
        Me.txtWetNitrogen.Size = New System.Drawing.Size(42, 20)
        Me.txtWetNitrogen.TabIndex = 15
        '
        'txtWetSulphur
        '
        Me.txtWetSulphur.Location = New System.Drawing.Point(295, 68)
        Me.txtWetSulphur.Name = "txtWetSulphur"
        Me.txtWetSulphur.Size = New System.Drawing.Size(42, 20)
        Me.txtWetSulphur.TabIndex = 20
        '
        'txtWetAsh
        '
        Me.txtWetAsh.Location = New System.Drawing.Point(295, 94)
        Me.txtWetAsh.Name = "txtWetAsh"
        Me.txtWetAsh.Size = New System.Drawing.Size(42, 20)
        Me.txtWetAsh.TabIndex = 23
        '
        'lblTotalDry
        '
        Me.lblTotalDry.AutoSize = True
        Me.lblTotalDry.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalDry.Location = New System.Drawing.Point(251, 146)
        Me.lblTotalDry.Name = "lblTotalDry"
        Me.lblTotalDry.Size = New System.Drawing.Size(0, 13)
        Me.lblTotalDry.TabIndex = 27
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox1)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel2)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel1)
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox2)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(7, 92)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(703, 267)
        Me.FlowLayoutPanel1.TabIndex = 6
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel2.Controls.Add(Me.cboDensity)
        Me.Panel2.Controls.Add(Me.lblXDensity)
        Me.Panel2.Controls.Add(Me.txtDensity)
        Me.Panel2.Location = New System.Drawing.Point(3, 183)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(272, 27)
        Me.Panel2.TabIndex = 1
        '
        'cboDensity
        '
        Me.cboDensity.ColorTheme = GalviNor.Util.Form.ColorThemeType.Standard
        Me.cboDensity.ConserveDefaultValue = False
        Me.cboDensity.DefaultValue = "kW"
        Me.cboDensity.IgnoreComboBox = False
        Me.cboDensity.Location = New System.Drawing.Point(119, 3)
        Me.cboDensity.MaximumSize = New System.Drawing.Size(0, 21)
        Me.cboDensity.MinimumSize = New System.Drawing.Size(61, 21)
        Me.cboDensity.Name = "cboDensity"
        Me.cboDensity.ReadOnly = False
        Me.cboDensity.Size = New System.Drawing.Size(61, 21)
        Me.cboDensity.TabIndex = 1
        Me.cboDensity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXDensity
        '
        Me.lblXDensity.AutoSize = True
        Me.lblXDensity.Location = New System.Drawing.Point(6, 7)
        Me.lblXDensity.Name = "lblXDensity"
        Me.lblXDensity.Size = New System.Drawing.Size(42, 13)
        Me.lblXDensity.TabIndex = 0
        Me.lblXDensity.Text = "Density"
        '
        'txtDensity
        '
        Me.txtDensity.Location = New System.Drawing.Point(193, 4)
        Me.txtDensity.Name = "txtDensity"
        Me.txtDensity.Size = New System.Drawing.Size(76, 20)
        Me.txtDensity.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel1.Controls.Add(Me.cboCost)
        Me.Panel1.Controls.Add(Me.lblXCost)
        Me.Panel1.Controls.Add(Me.txtCost)
        Me.Panel1.Location = New System.Drawing.Point(3, 216)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(272, 26)
        Me.Panel1.TabIndex = 2
        '
        'cboCost
        '
        Me.cboCost.ColorTheme = GalviNor.Util.Form.ColorThemeType.Standard
        Me.cboCost.ConserveDefaultValue = False
        Me.cboCost.DefaultValue = "kW"
        Me.cboCost.IgnoreComboBox = False
        Me.cboCost.Location = New System.Drawing.Point(119, 2)
        Me.cboCost.MaximumSize = New System.Drawing.Size(0, 21)
        Me.cboCost.MinimumSize = New System.Drawing.Size(61, 21)
        Me.cboCost.Name = "cboCost"
        Me.cboCost.ReadOnly = False
        Me.cboCost.Size = New System.Drawing.Size(61, 21)
        Me.cboCost.TabIndex = 1
        Me.cboCost.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXCost
        '
        Me.lblXCost.AutoSize = True
        Me.lblXCost.BackColor = System.Drawing.Color.Transparent
        Me.lblXCost.Location = New System.Drawing.Point(6, 6)
        Me.lblXCost.Name = "lblXCost"
        Me.lblXCost.Size = New System.Drawing.Size(28, 13)
        Me.lblXCost.TabIndex = 0
        Me.lblXCost.Text = "Cost"
        '
        'txtCost
        '
        Me.txtCost.Location = New System.Drawing.Point(193, 3)
        Me.txtCost.Name = "txtCost"
        Me.txtCost.Size = New System.Drawing.Size(76, 20)
        Me.txtCost.TabIndex = 2
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.cboCO2Unit)
        Me.GroupBox2.Controls.Add(Me.txtCO2)
        Me.GroupBox2.Controls.Add(Me.chkCO2CustomValue)
        Me.GroupBox2.Controls.Add(Me.lblXCarbonEmission)
        Me.GroupBox2.Controls.Add(Me.lblCarbonEmission)
        Me.GroupBox2.Controls.Add(Me.CheckBoxLHVCustomValue)
        Me.GroupBox2.Controls.Add(Me.CheckBoxHHVCustomValue)
        Me.GroupBox2.Controls.Add(Me.lblLHVCalculated)
        Me.GroupBox2.Controls.Add(Me.lblXLHVCalculated)
        Me.GroupBox2.Controls.Add(Me.cboLHVUnit)
        Me.GroupBox2.Controls.Add(Me.txtLHV)
        Me.GroupBox2.Controls.Add(Me.lblHHVCalculated)
        Me.GroupBox2.Controls.Add(Me.cboHHVUnit)
        Me.GroupBox2.Controls.Add(Me.txtHHV)
        Me.GroupBox2.Controls.Add(Me.lblHHV)
        Me.GroupBox2.Controls.Add(Me.lblLHV)
        Me.GroupBox2.Controls.Add(Me.lblXFuelHHV)
        Me.GroupBox2.Controls.Add(Me.lblXFuelLHV)
        Me.GroupBox2.Location = New System.Drawing.Point(357, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(341, 259)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Properties"
        '
        'cboCO2Unit
        '
        Me.cboCO2Unit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Standard
        Me.cboCO2Unit.ConserveDefaultValue = False
        Me.cboCO2Unit.DefaultValue = "kg CO2/kg"
        Me.cboCO2Unit.IgnoreComboBox = False
        Me.cboCO2Unit.Location = New System.Drawing.Point(9, 206)
        Me.cboCO2Unit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.cboCO2Unit.MinimumSize = New System.Drawing.Size(85, 21)
        Me.cboCO2Unit.Name = "cboCO2Unit"
        Me.cboCO2Unit.ReadOnly = False
        Me.cboCO2Unit.Size = New System.Drawing.Size(85, 21)
        Me.cboCO2Unit.TabIndex = 13
        Me.cboCO2Unit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtCO2
        '
        Me.txtCO2.Location = New System.Drawing.Point(231, 234)
        Me.txtCO2.Name = "txtCO2"
        Me.txtCO2.Size = New System.Drawing.Size(104, 20)
        Me.txtCO2.TabIndex = 16
        Me.txtCO2.Text = "0"
        '
        'chkCO2CustomValue
        '
        Me.chkCO2CustomValue.AutoSize = True
        Me.chkCO2CustomValue.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCO2CustomValue.Location = New System.Drawing.Point(9, 236)
        Me.chkCO2CustomValue.Name = "chkCO2CustomValue"
        Me.chkCO2CustomValue.Size = New System.Drawing.Size(111, 17)
        Me.chkCO2CustomValue.TabIndex = 15
        Me.chkCO2CustomValue.Text = "Use custom value"
        Me.chkCO2CustomValue.UseVisualStyleBackColor = True
        '
        'lblXCarbonEmission
        '
        Me.lblXCarbonEmission.AutoSize = True
        Me.lblXCarbonEmission.BackColor = System.Drawing.Color.Transparent
        Me.lblXCarbonEmission.Location = New System.Drawing.Point(6, 180)
        Me.lblXCarbonEmission.Name = "lblXCarbonEmission"
        Me.lblXCarbonEmission.Size = New System.Drawing.Size(120, 13)
        Me.lblXCarbonEmission.TabIndex = 12
        Me.lblXCarbonEmission.Text = "Carbon dioxide emission"
        '
        'lblCarbonEmission
        '
        Me.lblCarbonEmission.AutoSize = True
        Me.lblCarbonEmission.BackColor = System.Drawing.Color.Transparent
        Me.lblCarbonEmission.Location = New System.Drawing.Point(179, 206)
        Me.lblCarbonEmission.Name = "lblCarbonEmission"
        Me.lblCarbonEmission.Size = New System.Drawing.Size(13, 13)
        Me.lblCarbonEmission.TabIndex = 14
        Me.lblCarbonEmission.Text = "0"
        '
        'CheckBoxLHVCustomValue
        '
        Me.CheckBoxLHVCustomValue.AutoSize = True
        Me.CheckBoxLHVCustomValue.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBoxLHVCustomValue.Location = New System.Drawing.Point(5, 152)
        Me.CheckBoxLHVCustomValue.Name = "CheckBoxLHVCustomValue"
        Me.CheckBoxLHVCustomValue.Size = New System.Drawing.Size(111, 17)
        Me.CheckBoxLHVCustomValue.TabIndex = 10
        Me.CheckBoxLHVCustomValue.Text = "Use custom value"
        Me.CheckBoxLHVCustomValue.UseVisualStyleBackColor = True
        '
        'CheckBoxHHVCustomValue
        '
        Me.CheckBoxHHVCustomValue.AutoSize = True
        Me.CheckBoxHHVCustomValue.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBoxHHVCustomValue.Location = New System.Drawing.Point(5, 68)
        Me.CheckBoxHHVCustomValue.Name = "CheckBoxHHVCustomValue"
        Me.CheckBoxHHVCustomValue.Size = New System.Drawing.Size(111, 17)
        Me.CheckBoxHHVCustomValue.TabIndex = 3
        Me.CheckBoxHHVCustomValue.Text = "Use custom value"
        Me.CheckBoxHHVCustomValue.UseVisualStyleBackColor = True
        '
        'lblLHVCalculated
        '
        Me.lblLHVCalculated.Location = New System.Drawing.Point(179, 125)
        Me.lblLHVCalculated.Name = "lblLHVCalculated"
        Me.lblLHVCalculated.Size = New System.Drawing.Size(72, 15)
        Me.lblLHVCalculated.TabIndex = 9
        Me.lblLHVCalculated.Text = " 0"
        '
        'lblXLHVCalculated
        '
        Me.lblXLHVCalculated.Location = New System.Drawing.Point(6, 100)
        Me.lblXLHVCalculated.Name = "lblXLHVCalculated"
        Me.lblXLHVCalculated.Size = New System.Drawing.Size(223, 16)
        Me.lblXLHVCalculated.TabIndex = 6
        Me.lblXLHVCalculated.Text = "Lower heating value (LHV)"
        Me.lblXLHVCalculated.Visible = False
        '
        'cboLHVUnit
        '
        Me.cboLHVUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Standard
        Me.cboLHVUnit.ConserveDefaultValue = False
        Me.cboLHVUnit.DefaultValue = "kJ/kg"
        Me.cboLHVUnit.IgnoreComboBox = False
        Me.cboLHVUnit.Location = New System.Drawing.Point(9, 125)
        Me.cboLHVUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.cboLHVUnit.MinimumSize = New System.Drawing.Size(61, 21)
        Me.cboLHVUnit.Name = "cboLHVUnit"
        Me.cboLHVUnit.ReadOnly = False
        Me.cboLHVUnit.Size = New System.Drawing.Size(61, 21)
        Me.cboLHVUnit.TabIndex = 8
        Me.cboLHVUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtLHV
        '
        Me.txtLHV.Location = New System.Drawing.Point(231, 150)
        Me.txtLHV.Name = "txtLHV"
        Me.txtLHV.Size = New System.Drawing.Size(104, 20)
        Me.txtLHV.TabIndex = 11
        Me.txtLHV.Text = "0"
        '
        'lblHHVCalculated
        '
        Me.lblHHVCalculated.Location = New System.Drawing.Point(179, 39)
        Me.lblHHVCalculated.Name = "lblHHVCalculated"
        Me.lblHHVCalculated.Size = New System.Drawing.Size(72, 15)
        Me.lblHHVCalculated.TabIndex = 2
        Me.lblHHVCalculated.Text = " 0"
        '
        'cboHHVUnit
        '
        Me.cboHHVUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Standard
        Me.cboHHVUnit.ConserveDefaultValue = False
        Me.cboHHVUnit.DefaultValue = "kJ/kg"
        Me.cboHHVUnit.IgnoreComboBox = False
        Me.cboHHVUnit.Location = New System.Drawing.Point(9, 36)
        Me.cboHHVUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.cboHHVUnit.MinimumSize = New System.Drawing.Size(61, 21)
        Me.cboHHVUnit.Name = "cboHHVUnit"
        Me.cboHHVUnit.ReadOnly = False
        Me.cboHHVUnit.Size = New System.Drawing.Size(61, 21)
        Me.cboHHVUnit.TabIndex = 1
        Me.cboHHVUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHHV
        '
        Me.txtHHV.Location = New System.Drawing.Point(231, 66)
        Me.txtHHV.Name = "txtHHV"
        Me.txtHHV.Size = New System.Drawing.Size(104, 20)
        Me.txtHHV.TabIndex = 4
        Me.txtHHV.Text = "0"
        '
        'lblHHV
        '
        Me.lblHHV.AutoSize = True
        Me.lblHHV.BackColor = System.Drawing.Color.Transparent
        Me.lblHHV.Location = New System.Drawing.Point(261, 69)
        Me.lblHHV.Name = "lblHHV"
        Me.lblHHV.Size = New System.Drawing.Size(0, 13)
        Me.lblHHV.TabIndex = 5
        Me.lblHHV.Visible = False
        '
        'lblLHV
        '
        Me.lblLHV.AutoSize = True
        Me.lblLHV.BackColor = System.Drawing.Color.Transparent
        Me.lblLHV.Location = New System.Drawing.Point(264, 103)
        Me.lblLHV.Name = "lblLHV"
        Me.lblLHV.Size = New System.Drawing.Size(0, 13)
        Me.lblLHV.TabIndex = 7
        Me.lblLHV.Visible = False
        '
        'lblXFuelLHV
        '
        Me.lblXFuelLHV.AutoSize = True
        Me.lblXFuelLHV.BackColor = System.Drawing.Color.Transparent
        Me.lblXFuelLHV.Location = New System.Drawing.Point(3, 100)
        Me.lblXFuelLHV.Name = "lblXFuelLHV"
        Me.lblXFuelLHV.Size = New System.Drawing.Size(133, 13)
        Me.lblXFuelLHV.TabIndex = 81
        Me.lblXFuelLHV.Text = "Lower heating value (LHV)"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.Color.Black
        Me.cmdCancel.Location = New System.Drawing.Point(635, 365)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 22)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdOK.ForeColor = System.Drawing.Color.Black
        Me.cmdOK.Location = New System.Drawing.Point(554, 365)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 22)
        Me.cmdOK.TabIndex = 7
        Me.cmdOK.Text = "OK"
        '
        'lblXCategory
        '
        Me.lblXCategory.AutoSize = True
        Me.lblXCategory.BackColor = System.Drawing.Color.Transparent
        Me.lblXCategory.Location = New System.Drawing.Point(18, 15)
        Me.lblXCategory.Name = "lblXCategory"
        Me.lblXCategory.Size = New System.Drawing.Size(49, 13)
        Me.lblXCategory.TabIndex = 0
        Me.lblXCategory.Text = "Category"
        '
        'cboCategory
        '
        Me.cboCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCategory.FormattingEnabled = True
        Me.cboCategory.Location = New System.Drawing.Point(153, 12)
        Me.cboCategory.Name = "cboCategory"
        Me.cboCategory.Size = New System.Drawing.Size(171, 21)
        Me.cboCategory.TabIndex = 1
        '
        'frmCustomSolidFuel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(722, 393)
        Me.Controls.Add(Me.lblXCategory)
        Me.Controls.Add(Me.cboCategory)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.lblPrototype)
        Me.Controls.Add(Me.cboPrototype)
        Me.Controls.Add(Me.lblXName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCustomSolidFuel"
        Me.ShowIcon = False
        Me.Text = "Solid/Liquid Fuel editor"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblXName As System.Windows.Forms.Label
    Friend WithEvents lblXSulphur As System.Windows.Forms.Label
    Friend WithEvents lblXNitrogen As System.Windows.Forms.Label
    Friend WithEvents lblXOxygen As System.Windows.Forms.Label
    Friend WithEvents lblXHydrogen As System.Windows.Forms.Label
    Friend WithEvents lblXCarbon As System.Windows.Forms.Label
    Friend WithEvents lblXAsh As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents txtWater As System.Windows.Forms.TextBox
    Friend WithEvents cboPrototype As System.Windows.Forms.ComboBox
    Friend WithEvents txtDryAsh As System.Windows.Forms.TextBox
    Friend WithEvents txtDrySulphur As System.Windows.Forms.TextBox
    Friend WithEvents txtDryNitrogen As System.Windows.Forms.TextBox
    Friend WithEvents txtDryOxygen As System.Windows.Forms.TextBox
    Friend WithEvents txtDryHydrogen As System.Windows.Forms.TextBox
    Friend WithEvents txtDryCarbon As System.Windows.Forms.TextBox
    Friend WithEvents lblPrototype As System.Windows.Forms.Label
    Friend WithEvents lblXTotal As System.Windows.Forms.Label
    Friend WithEvents lblXWater As System.Windows.Forms.Label
    Friend WithEvents lblXFuelHHV As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblXCost As System.Windows.Forms.Label
    Friend WithEvents txtCost As System.Windows.Forms.TextBox
    Friend WithEvents cmdCancel As BaseFramework.CustomControl.GradientButton
    Friend WithEvents cmdOK As BaseFramework.CustomControl.GradientButton
    Friend WithEvents lblLHV As System.Windows.Forms.Label
    Friend WithEvents lblTotalDry As System.Windows.Forms.Label
    Friend WithEvents lblHHV As System.Windows.Forms.Label
    Friend WithEvents CheckBoxLHVCustomValue As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxHHVCustomValue As System.Windows.Forms.CheckBox
    Friend WithEvents lblLHVCalculated As System.Windows.Forms.Label
    Friend WithEvents lblXLHVCalculated As System.Windows.Forms.Label
    Friend WithEvents cboLHVUnit As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents txtLHV As System.Windows.Forms.TextBox
    Friend WithEvents lblHHVCalculated As System.Windows.Forms.Label
    Friend WithEvents cboHHVUnit As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents txtHHV As System.Windows.Forms.TextBox
    Friend WithEvents lblXFuelLHV As System.Windows.Forms.Label
    Friend WithEvents lblCarbonEmission As System.Windows.Forms.Label
    Friend WithEvents lblXCarbonEmission As System.Windows.Forms.Label
    Friend WithEvents txtCO2 As System.Windows.Forms.TextBox
    Friend WithEvents chkCO2CustomValue As System.Windows.Forms.CheckBox
    Friend WithEvents cboCO2Unit As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cboDensity As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXDensity As System.Windows.Forms.Label
    Friend WithEvents txtDensity As System.Windows.Forms.TextBox
    Friend WithEvents cboCost As BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtWetCarbon As System.Windows.Forms.TextBox
    Friend WithEvents txtWetHydrogen As System.Windows.Forms.TextBox
    Friend WithEvents txtWetOxygen As System.Windows.Forms.TextBox
    Friend WithEvents txtWetNitrogen As System.Windows.Forms.TextBox
    Friend WithEvents txtWetSulphur As System.Windows.Forms.TextBox
    Friend WithEvents txtWetAsh As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents RadioHumide As System.Windows.Forms.RadioButton
    Friend WithEvents RadioSec As System.Windows.Forms.RadioButton
    Friend WithEvents lblTotalWet As Windows.Forms.Label
    Friend WithEvents lblXCategory As Windows.Forms.Label
    Friend WithEvents cboCategory As Windows.Forms.ComboBox
End Class
End Namespace
