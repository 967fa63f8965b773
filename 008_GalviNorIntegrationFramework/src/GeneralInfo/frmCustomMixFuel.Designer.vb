Namespace GeneralInfo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomMixFuel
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
        Me.lblXMixType = New System.Windows.Forms.Label()
        Me.UcCoolMixType = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.cmdCancel = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton()
        Me.cmdOK = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.cboCategory = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.cboAvailableFuels = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.cmdAddFuel = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton()
        Me.GroupCustomFuels = New System.Windows.Forms.GroupBox()
        Me.UcCoolTotal = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.lblXTotal = New System.Windows.Forms.Label()
        Me.GroupResults = New System.Windows.Forms.GroupBox()
        Me.lblDensity = New System.Windows.Forms.Label()
        Me.chkHasCustomDensity = New System.Windows.Forms.CheckBox()
        Me.txtDensity = New System.Windows.Forms.TextBox()
        Me.UcCoolDensity = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXDensity = New System.Windows.Forms.Label()
        Me.chkHasCustomCost = New System.Windows.Forms.CheckBox()
        Me.txtCost = New System.Windows.Forms.TextBox()
        Me.UcCoolCost = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblCost = New System.Windows.Forms.Label()
        Me.lblXCost = New System.Windows.Forms.Label()
        Me.chkCustomCO2 = New System.Windows.Forms.CheckBox()
        Me.txtCustomCO2 = New System.Windows.Forms.TextBox()
        Me.UcCoolCo2 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblXCarbonEmission = New System.Windows.Forms.Label()
        Me.lblCarbonEmission = New System.Windows.Forms.Label()
        Me.CheckBoxHHVCustomValue = New System.Windows.Forms.CheckBox()
        Me.txtHHV = New System.Windows.Forms.TextBox()
        Me.CheckBoxLHVCustomValue = New System.Windows.Forms.CheckBox()
        Me.txtLHV = New System.Windows.Forms.TextBox()
        Me.UcCoolLHV = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.UcCoolHHV = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.lblLHV = New System.Windows.Forms.Label()
        Me.lblXLHV = New System.Windows.Forms.Label()
        Me.lbHHV = New System.Windows.Forms.Label()
        Me.lblXHHV = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.GroupCustomFuels.SuspendLayout()
        Me.GroupResults.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblXName
        '
        Me.lblXName.AutoSize = True
        Me.lblXName.Location = New System.Drawing.Point(18, 15)
        Me.lblXName.Name = "lblXName"
        Me.lblXName.Size = New System.Drawing.Size(35, 13)
        Me.lblXName.TabIndex = 0
        Me.lblXName.Text = "Name"
        '
        'lblXMixType
        '
        Me.lblXMixType.AutoSize = True
        Me.lblXMixType.Location = New System.Drawing.Point(196, 15)
        Me.lblXMixType.Name = "lblXMixType"
        Me.lblXMixType.Size = New System.Drawing.Size(82, 13)
        Me.lblXMixType.TabIndex = 2
        Me.lblXMixType.Text = "Mix composition"
        '
        'UcCoolMixType
        '
        Me.UcCoolMixType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcCoolMixType.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolMixType.ConserveDefaultValue = False
        Me.UcCoolMixType.DefaultValue = "Percentage by weight"
        Me.UcCoolMixType.IgnoreComboBox = False
        Me.UcCoolMixType.Location = New System.Drawing.Point(397, 12)
        Me.UcCoolMixType.MaximumSize = New System.Drawing.Size(150, 21)
        Me.UcCoolMixType.MinimumSize = New System.Drawing.Size(80, 21)
        Me.UcCoolMixType.Name = "UcCoolMixType"
        Me.UcCoolMixType.ReadOnly = False
        Me.UcCoolMixType.Size = New System.Drawing.Size(150, 21)
        Me.UcCoolMixType.TabIndex = 3
        Me.UcCoolMixType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.Color.Black
        Me.cmdCancel.Location = New System.Drawing.Point(472, 515)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 22)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdOK.ForeColor = System.Drawing.Color.Black
        Me.cmdOK.Location = New System.Drawing.Point(391, 515)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 22)
        Me.cmdOK.TabIndex = 4
        Me.cmdOK.Text = "OK"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(61, 11)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(119, 20)
        Me.txtName.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.FlowLayoutPanel1)
        Me.Panel1.Location = New System.Drawing.Point(0, 38)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(574, 471)
        Me.Panel1.TabIndex = 4
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.Controls.Add(Me.FlowLayoutPanel2)
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupCustomFuels)
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupResults)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(15, 1)
        Me.FlowLayoutPanel1.MinimumSize = New System.Drawing.Size(539, 467)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(541, 467)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Controls.Add(Me.cboCategory)
        Me.FlowLayoutPanel2.Controls.Add(Me.cboAvailableFuels)
        Me.FlowLayoutPanel2.Controls.Add(Me.cmdAddFuel)
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(239, 55)
        Me.FlowLayoutPanel2.TabIndex = 0
        '
        'cboCategory
        '
        Me.cboCategory.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.cboCategory.ConserveDefaultValue = False
        Me.cboCategory.DefaultValue = ""
        Me.cboCategory.IgnoreComboBox = False
        Me.cboCategory.Location = New System.Drawing.Point(3, 3)
        Me.cboCategory.MaximumSize = New System.Drawing.Size(165, 21)
        Me.cboCategory.MinimumSize = New System.Drawing.Size(80, 21)
        Me.cboCategory.Name = "cboCategory"
        Me.cboCategory.ReadOnly = False
        Me.cboCategory.Size = New System.Drawing.Size(165, 21)
        Me.cboCategory.TabIndex = 2
        Me.cboCategory.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboAvailableFuels
        '
        Me.cboAvailableFuels.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.cboAvailableFuels.ConserveDefaultValue = False
        Me.cboAvailableFuels.DefaultValue = ""
        Me.cboAvailableFuels.IgnoreComboBox = False
        Me.cboAvailableFuels.Location = New System.Drawing.Point(3, 30)
        Me.cboAvailableFuels.MaximumSize = New System.Drawing.Size(165, 21)
        Me.cboAvailableFuels.MinimumSize = New System.Drawing.Size(80, 21)
        Me.cboAvailableFuels.Name = "cboAvailableFuels"
        Me.cboAvailableFuels.ReadOnly = False
        Me.cboAvailableFuels.Size = New System.Drawing.Size(164, 21)
        Me.cboAvailableFuels.TabIndex = 3
        Me.cboAvailableFuels.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdAddFuel
        '
        Me.cmdAddFuel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAddFuel.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdAddFuel.ForeColor = System.Drawing.Color.Black
        Me.cmdAddFuel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAddFuel.Location = New System.Drawing.Point(173, 30)
        Me.cmdAddFuel.Name = "cmdAddFuel"
        Me.cmdAddFuel.Size = New System.Drawing.Size(56, 21)
        Me.cmdAddFuel.TabIndex = 4
        Me.cmdAddFuel.Text = "Ajouter"
        '
        'GroupCustomFuels
        '
        Me.GroupCustomFuels.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupCustomFuels.AutoSize = True
        Me.GroupCustomFuels.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupCustomFuels.Controls.Add(Me.UcCoolTotal)
        Me.GroupCustomFuels.Controls.Add(Me.lblTotal)
        Me.GroupCustomFuels.Controls.Add(Me.lblXTotal)
        Me.GroupCustomFuels.Location = New System.Drawing.Point(3, 64)
        Me.GroupCustomFuels.MinimumSize = New System.Drawing.Size(530, 237)
        Me.GroupCustomFuels.Name = "GroupCustomFuels"
        Me.GroupCustomFuels.Size = New System.Drawing.Size(530, 237)
        Me.GroupCustomFuels.TabIndex = 1
        Me.GroupCustomFuels.TabStop = False
        Me.GroupCustomFuels.Text = "User-defined fuels"
        '
        'UcCoolTotal
        '
        Me.UcCoolTotal.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolTotal.ConserveDefaultValue = False
        Me.UcCoolTotal.DefaultValue = "%"
        Me.UcCoolTotal.IgnoreComboBox = False
        Me.UcCoolTotal.Location = New System.Drawing.Point(346, 19)
        Me.UcCoolTotal.MaximumSize = New System.Drawing.Size(44, 21)
        Me.UcCoolTotal.MinimumSize = New System.Drawing.Size(44, 21)
        Me.UcCoolTotal.Name = "UcCoolTotal"
        Me.UcCoolTotal.ReadOnly = True
        Me.UcCoolTotal.Size = New System.Drawing.Size(44, 21)
        Me.UcCoolTotal.TabIndex = 4
        Me.UcCoolTotal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTotal
        '
        Me.lblTotal.AutoSize = True
        Me.lblTotal.Location = New System.Drawing.Point(397, 22)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(13, 13)
        Me.lblTotal.TabIndex = 5
        Me.lblTotal.Text = "0"
        '
        'lblXTotal
        '
        Me.lblXTotal.AutoSize = True
        Me.lblXTotal.Location = New System.Drawing.Point(309, 22)
        Me.lblXTotal.Name = "lblXTotal"
        Me.lblXTotal.Size = New System.Drawing.Size(31, 13)
        Me.lblXTotal.TabIndex = 3
        Me.lblXTotal.Text = "Total"
        '
        'GroupResults
        '
        Me.GroupResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupResults.Controls.Add(Me.lblDensity)
        Me.GroupResults.Controls.Add(Me.chkHasCustomDensity)
        Me.GroupResults.Controls.Add(Me.txtDensity)
        Me.GroupResults.Controls.Add(Me.UcCoolDensity)
        Me.GroupResults.Controls.Add(Me.lblXDensity)
        Me.GroupResults.Controls.Add(Me.chkHasCustomCost)
        Me.GroupResults.Controls.Add(Me.txtCost)
        Me.GroupResults.Controls.Add(Me.UcCoolCost)
        Me.GroupResults.Controls.Add(Me.lblCost)
        Me.GroupResults.Controls.Add(Me.lblXCost)
        Me.GroupResults.Controls.Add(Me.chkCustomCO2)
        Me.GroupResults.Controls.Add(Me.txtCustomCO2)
        Me.GroupResults.Controls.Add(Me.UcCoolCo2)
        Me.GroupResults.Controls.Add(Me.lblXCarbonEmission)
        Me.GroupResults.Controls.Add(Me.lblCarbonEmission)
        Me.GroupResults.Controls.Add(Me.CheckBoxHHVCustomValue)
        Me.GroupResults.Controls.Add(Me.txtHHV)
        Me.GroupResults.Controls.Add(Me.CheckBoxLHVCustomValue)
        Me.GroupResults.Controls.Add(Me.txtLHV)
        Me.GroupResults.Controls.Add(Me.UcCoolLHV)
        Me.GroupResults.Controls.Add(Me.UcCoolHHV)
        Me.GroupResults.Controls.Add(Me.lblLHV)
        Me.GroupResults.Controls.Add(Me.lblXLHV)
        Me.GroupResults.Controls.Add(Me.lbHHV)
        Me.GroupResults.Controls.Add(Me.lblXHHV)
        Me.GroupResults.Location = New System.Drawing.Point(3, 307)
        Me.GroupResults.MinimumSize = New System.Drawing.Size(530, 150)
        Me.GroupResults.Name = "GroupResults"
        Me.GroupResults.Size = New System.Drawing.Size(530, 150)
        Me.GroupResults.TabIndex = 2
        Me.GroupResults.TabStop = False
        Me.GroupResults.Text = "Informations"
        '
        'lblDensity
        '
        Me.lblDensity.AutoSize = True
        Me.lblDensity.Location = New System.Drawing.Point(282, 19)
        Me.lblDensity.Name = "lblDensity"
        Me.lblDensity.Size = New System.Drawing.Size(13, 13)
        Me.lblDensity.TabIndex = 24
        Me.lblDensity.Text = "0"
        '
        'chkHasCustomDensity
        '
        Me.chkHasCustomDensity.AutoSize = True
        Me.chkHasCustomDensity.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkHasCustomDensity.Location = New System.Drawing.Point(336, 18)
        Me.chkHasCustomDensity.Name = "chkHasCustomDensity"
        Me.chkHasCustomDensity.Size = New System.Drawing.Size(111, 17)
        Me.chkHasCustomDensity.TabIndex = 25
        Me.chkHasCustomDensity.Text = "Use custom value"
        Me.chkHasCustomDensity.UseVisualStyleBackColor = True
        '
        'txtDensity
        '
        Me.txtDensity.Location = New System.Drawing.Point(475, 16)
        Me.txtDensity.Name = "txtDensity"
        Me.txtDensity.Size = New System.Drawing.Size(46, 20)
        Me.txtDensity.TabIndex = 26
        Me.txtDensity.Text = "0"
        '
        'UcCoolDensity
        '
        Me.UcCoolDensity.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolDensity.ConserveDefaultValue = False
        Me.UcCoolDensity.DefaultValue = "kW"
        Me.UcCoolDensity.IgnoreComboBox = False
        Me.UcCoolDensity.Location = New System.Drawing.Point(188, 15)
        Me.UcCoolDensity.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolDensity.MinimumSize = New System.Drawing.Size(88, 21)
        Me.UcCoolDensity.Name = "UcCoolDensity"
        Me.UcCoolDensity.ReadOnly = False
        Me.UcCoolDensity.Size = New System.Drawing.Size(88, 21)
        Me.UcCoolDensity.TabIndex = 23
        Me.UcCoolDensity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXDensity
        '
        Me.lblXDensity.AutoSize = True
        Me.lblXDensity.Location = New System.Drawing.Point(6, 18)
        Me.lblXDensity.Name = "lblXDensity"
        Me.lblXDensity.Size = New System.Drawing.Size(42, 13)
        Me.lblXDensity.TabIndex = 22
        Me.lblXDensity.Text = "Density"
        '
        'chkHasCustomCost
        '
        Me.chkHasCustomCost.AutoSize = True
        Me.chkHasCustomCost.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkHasCustomCost.Location = New System.Drawing.Point(336, 45)
        Me.chkHasCustomCost.Name = "chkHasCustomCost"
        Me.chkHasCustomCost.Size = New System.Drawing.Size(111, 17)
        Me.chkHasCustomCost.TabIndex = 20
        Me.chkHasCustomCost.Text = "Use custom value"
        Me.chkHasCustomCost.UseVisualStyleBackColor = True
        '
        'txtCost
        '
        Me.txtCost.Enabled = False
        Me.txtCost.Location = New System.Drawing.Point(475, 43)
        Me.txtCost.Name = "txtCost"
        Me.txtCost.Size = New System.Drawing.Size(46, 20)
        Me.txtCost.TabIndex = 21
        Me.txtCost.Text = "0"
        '
        'UcCoolCost
        '
        Me.UcCoolCost.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolCost.ConserveDefaultValue = False
        Me.UcCoolCost.DefaultValue = "kJ/kg"
        Me.UcCoolCost.IgnoreComboBox = False
        Me.UcCoolCost.Location = New System.Drawing.Point(189, 42)
        Me.UcCoolCost.MaximumSize = New System.Drawing.Size(61, 21)
        Me.UcCoolCost.MinimumSize = New System.Drawing.Size(88, 21)
        Me.UcCoolCost.Name = "UcCoolCost"
        Me.UcCoolCost.ReadOnly = False
        Me.UcCoolCost.Size = New System.Drawing.Size(88, 21)
        Me.UcCoolCost.TabIndex = 18
        Me.UcCoolCost.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCost
        '
        Me.lblCost.AutoSize = True
        Me.lblCost.Location = New System.Drawing.Point(283, 46)
        Me.lblCost.Name = "lblCost"
        Me.lblCost.Size = New System.Drawing.Size(13, 13)
        Me.lblCost.TabIndex = 19
        Me.lblCost.Text = "0"
        '
        'lblXCost
        '
        Me.lblXCost.AutoSize = True
        Me.lblXCost.Location = New System.Drawing.Point(7, 44)
        Me.lblXCost.Name = "lblXCost"
        Me.lblXCost.Size = New System.Drawing.Size(28, 13)
        Me.lblXCost.TabIndex = 17
        Me.lblXCost.Text = "Cost"
        '
        'chkCustomCO2
        '
        Me.chkCustomCO2.AutoSize = True
        Me.chkCustomCO2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCustomCO2.Location = New System.Drawing.Point(336, 126)
        Me.chkCustomCO2.Name = "chkCustomCO2"
        Me.chkCustomCO2.Size = New System.Drawing.Size(111, 17)
        Me.chkCustomCO2.TabIndex = 5
        Me.chkCustomCO2.Text = "Use custom value"
        Me.chkCustomCO2.UseVisualStyleBackColor = True
        '
        'txtCustomCO2
        '
        Me.txtCustomCO2.Enabled = False
        Me.txtCustomCO2.Location = New System.Drawing.Point(475, 124)
        Me.txtCustomCO2.Name = "txtCustomCO2"
        Me.txtCustomCO2.Size = New System.Drawing.Size(46, 20)
        Me.txtCustomCO2.TabIndex = 6
        Me.txtCustomCO2.Text = "0"
        '
        'UcCoolCo2
        '
        Me.UcCoolCo2.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolCo2.ConserveDefaultValue = False
        Me.UcCoolCo2.DefaultValue = "kg/kg"
        Me.UcCoolCo2.IgnoreComboBox = False
        Me.UcCoolCo2.Location = New System.Drawing.Point(189, 123)
        Me.UcCoolCo2.MaximumSize = New System.Drawing.Size(88, 21)
        Me.UcCoolCo2.MinimumSize = New System.Drawing.Size(88, 21)
        Me.UcCoolCo2.Name = "UcCoolCo2"
        Me.UcCoolCo2.ReadOnly = False
        Me.UcCoolCo2.Size = New System.Drawing.Size(88, 21)
        Me.UcCoolCo2.TabIndex = 3
        Me.UcCoolCo2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblXCarbonEmission
        '
        Me.lblXCarbonEmission.AutoSize = True
        Me.lblXCarbonEmission.BackColor = System.Drawing.Color.Transparent
        Me.lblXCarbonEmission.Location = New System.Drawing.Point(7, 127)
        Me.lblXCarbonEmission.Name = "lblXCarbonEmission"
        Me.lblXCarbonEmission.Size = New System.Drawing.Size(120, 13)
        Me.lblXCarbonEmission.TabIndex = 2
        Me.lblXCarbonEmission.Text = "Carbon dioxide emission"
        '
        'lblCarbonEmission
        '
        Me.lblCarbonEmission.AutoSize = True
        Me.lblCarbonEmission.BackColor = System.Drawing.Color.Transparent
        Me.lblCarbonEmission.Location = New System.Drawing.Point(283, 127)
        Me.lblCarbonEmission.Name = "lblCarbonEmission"
        Me.lblCarbonEmission.Size = New System.Drawing.Size(13, 13)
        Me.lblCarbonEmission.TabIndex = 4
        Me.lblCarbonEmission.Text = "0"
        '
        'CheckBoxHHVCustomValue
        '
        Me.CheckBoxHHVCustomValue.AutoSize = True
        Me.CheckBoxHHVCustomValue.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBoxHHVCustomValue.Location = New System.Drawing.Point(336, 72)
        Me.CheckBoxHHVCustomValue.Name = "CheckBoxHHVCustomValue"
        Me.CheckBoxHHVCustomValue.Size = New System.Drawing.Size(111, 17)
        Me.CheckBoxHHVCustomValue.TabIndex = 10
        Me.CheckBoxHHVCustomValue.Text = "Use custom value"
        Me.CheckBoxHHVCustomValue.UseVisualStyleBackColor = True
        '
        'txtHHV
        '
        Me.txtHHV.Enabled = False
        Me.txtHHV.Location = New System.Drawing.Point(475, 70)
        Me.txtHHV.Name = "txtHHV"
        Me.txtHHV.Size = New System.Drawing.Size(46, 20)
        Me.txtHHV.TabIndex = 11
        Me.txtHHV.Text = "0"
        '
        'CheckBoxLHVCustomValue
        '
        Me.CheckBoxLHVCustomValue.AutoSize = True
        Me.CheckBoxLHVCustomValue.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBoxLHVCustomValue.Location = New System.Drawing.Point(336, 99)
        Me.CheckBoxLHVCustomValue.Name = "CheckBoxLHVCustomValue"
        Me.CheckBoxLHVCustomValue.Size = New System.Drawing.Size(111, 17)
        Me.CheckBoxLHVCustomValue.TabIndex = 15
        Me.CheckBoxLHVCustomValue.Text = "Use custom value"
        Me.CheckBoxLHVCustomValue.UseVisualStyleBackColor = True
        '
        'txtLHV
        '
        Me.txtLHV.Enabled = False
        Me.txtLHV.Location = New System.Drawing.Point(475, 97)
        Me.txtLHV.Name = "txtLHV"
        Me.txtLHV.Size = New System.Drawing.Size(46, 20)
        Me.txtLHV.TabIndex = 16
        Me.txtLHV.Text = "0"
        '
        'UcCoolLHV
        '
        Me.UcCoolLHV.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolLHV.ConserveDefaultValue = False
        Me.UcCoolLHV.DefaultValue = "kJ/kg"
        Me.UcCoolLHV.IgnoreComboBox = False
        Me.UcCoolLHV.Location = New System.Drawing.Point(188, 96)
        Me.UcCoolLHV.MaximumSize = New System.Drawing.Size(61, 21)
        Me.UcCoolLHV.MinimumSize = New System.Drawing.Size(88, 21)
        Me.UcCoolLHV.Name = "UcCoolLHV"
        Me.UcCoolLHV.ReadOnly = False
        Me.UcCoolLHV.Size = New System.Drawing.Size(88, 21)
        Me.UcCoolLHV.TabIndex = 13
        Me.UcCoolLHV.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UcCoolHHV
        '
        Me.UcCoolHHV.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolHHV.ConserveDefaultValue = False
        Me.UcCoolHHV.DefaultValue = "kJ/kg"
        Me.UcCoolHHV.IgnoreComboBox = False
        Me.UcCoolHHV.Location = New System.Drawing.Point(188, 69)
        Me.UcCoolHHV.MaximumSize = New System.Drawing.Size(61, 21)
        Me.UcCoolHHV.MinimumSize = New System.Drawing.Size(88, 21)
        Me.UcCoolHHV.Name = "UcCoolHHV"
        Me.UcCoolHHV.ReadOnly = False
        Me.UcCoolHHV.Size = New System.Drawing.Size(88, 21)
        Me.UcCoolHHV.TabIndex = 8
        Me.UcCoolHHV.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLHV
        '
        Me.lblLHV.AutoSize = True
        Me.lblLHV.Location = New System.Drawing.Point(283, 100)
        Me.lblLHV.Name = "lblLHV"
        Me.lblLHV.Size = New System.Drawing.Size(13, 13)
        Me.lblLHV.TabIndex = 14
        Me.lblLHV.Text = "0"
        '
        'lblXLHV
        '
        Me.lblXLHV.AutoSize = True
        Me.lblXLHV.Location = New System.Drawing.Point(6, 98)
        Me.lblXLHV.Name = "lblXLHV"
        Me.lblXLHV.Size = New System.Drawing.Size(28, 13)
        Me.lblXLHV.TabIndex = 12
        Me.lblXLHV.Text = "LHV"
        '
        'lbHHV
        '
        Me.lbHHV.AutoSize = True
        Me.lbHHV.Location = New System.Drawing.Point(282, 73)
        Me.lbHHV.Name = "lbHHV"
        Me.lbHHV.Size = New System.Drawing.Size(13, 13)
        Me.lbHHV.TabIndex = 9
        Me.lbHHV.Text = "0"
        '
        'lblXHHV
        '
        Me.lblXHHV.AutoSize = True
        Me.lblXHHV.Location = New System.Drawing.Point(7, 74)
        Me.lblXHHV.Name = "lblXHHV"
        Me.lblXHHV.Size = New System.Drawing.Size(170, 13)
        Me.lblXHHV.TabIndex = 7
        Me.lblXHHV.Text = "Pouvoir calorifique superieur (PCS)"
        '
        'frmCustomMixFuel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(574, 539)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblXMixType)
        Me.Controls.Add(Me.UcCoolMixType)
        Me.Controls.Add(Me.lblXName)
        Me.MaximumSize = New System.Drawing.Size(590, 1050)
        Me.MinimumSize = New System.Drawing.Size(590, 38)
        Me.Name = "frmCustomMixFuel"
        Me.ShowIcon = False
        Me.Text = "Mixed Fuel Definition"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.GroupCustomFuels.ResumeLayout(False)
        Me.GroupCustomFuels.PerformLayout()
        Me.GroupResults.ResumeLayout(False)
        Me.GroupResults.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblXName As System.Windows.Forms.Label
    Friend WithEvents UcCoolMixType As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXMixType As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton
    Friend WithEvents cmdOK As GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents GroupResults As System.Windows.Forms.GroupBox
    Friend WithEvents lblDensity As System.Windows.Forms.Label
    Friend WithEvents chkHasCustomDensity As System.Windows.Forms.CheckBox
    Friend WithEvents txtDensity As System.Windows.Forms.TextBox
    Friend WithEvents UcCoolDensity As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXDensity As System.Windows.Forms.Label
    Friend WithEvents chkHasCustomCost As System.Windows.Forms.CheckBox
    Friend WithEvents txtCost As System.Windows.Forms.TextBox
    Friend WithEvents UcCoolCost As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblCost As System.Windows.Forms.Label
    Friend WithEvents lblXCost As System.Windows.Forms.Label
    Friend WithEvents chkCustomCO2 As System.Windows.Forms.CheckBox
    Friend WithEvents txtCustomCO2 As System.Windows.Forms.TextBox
    Friend WithEvents UcCoolCo2 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblXCarbonEmission As System.Windows.Forms.Label
    Friend WithEvents lblCarbonEmission As System.Windows.Forms.Label
    Friend WithEvents CheckBoxHHVCustomValue As System.Windows.Forms.CheckBox
    Friend WithEvents txtHHV As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxLHVCustomValue As System.Windows.Forms.CheckBox
    Friend WithEvents txtLHV As System.Windows.Forms.TextBox
    Friend WithEvents UcCoolLHV As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcCoolHHV As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblLHV As System.Windows.Forms.Label
    Friend WithEvents lblXLHV As System.Windows.Forms.Label
    Friend WithEvents lbHHV As System.Windows.Forms.Label
    Friend WithEvents lblXHHV As System.Windows.Forms.Label
    Friend WithEvents GroupCustomFuels As System.Windows.Forms.GroupBox
    Friend WithEvents cboCategory As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents cboAvailableFuels As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents cmdAddFuel As GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton
    Friend WithEvents UcCoolTotal As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents lblXTotal As System.Windows.Forms.Label
End Class
End Namespace
