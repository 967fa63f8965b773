Namespace ThermalEquipment.Direct_Furnace
    Partial Public Class frmDirectFurnace
        Inherits System.Windows.Forms.Form

#Region "Methods"

        <Global.System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponentPart3()
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDirectFurnace))

            'lblXProposedCaseUsingBaseModel
            '
            lblXProposedCaseUsingBaseModel.Text = "Proposed case is for the same process heating equipment"

            'Panel15
            '
            Panel15.Controls.Add(txtProposedNbFossilFuel)
            Panel15.Controls.Add(txtBaseNbFossilFuel)
            Panel15.Controls.Add(cmdHelpNumberFossilFuel)
            Panel15.Controls.Add(lblXNbFossilFuels)
            Panel15.Location = New System.Drawing.Point(2, 113)
            Panel15.Margin = New System.Windows.Forms.Padding(0)
            Panel15.Name = "Panel15"
            Panel15.Size = New System.Drawing.Size(753, 21)
            Panel15.TabIndex = 785
            '
            'txtProposedNbFossilFuel
            '
            txtProposedNbFossilFuel.Location = New System.Drawing.Point(596, 1)
            txtProposedNbFossilFuel.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
            txtProposedNbFossilFuel.Name = "txtProposedNbFossilFuel"
            txtProposedNbFossilFuel.Size = New System.Drawing.Size(135, 20)
            txtProposedNbFossilFuel.TabIndex = 824
            txtProposedNbFossilFuel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'txtBaseNbFossilFuel
            '
            txtBaseNbFossilFuel.Location = New System.Drawing.Point(438, 1)
            txtBaseNbFossilFuel.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
            txtBaseNbFossilFuel.Name = "txtBaseNbFossilFuel"
            txtBaseNbFossilFuel.Size = New System.Drawing.Size(135, 20)
            txtBaseNbFossilFuel.TabIndex = 823
            txtBaseNbFossilFuel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'cmdHelpNumberFossilFuel
            '
            cmdHelpNumberFossilFuel.BackColor = System.Drawing.Color.Transparent
            cmdHelpNumberFossilFuel.Image = CType(resources.GetObject("cmdHelpNumberFossilFuel.Image"), System.Drawing.Image)
            cmdHelpNumberFossilFuel.Location = New System.Drawing.Point(736, 4)
            cmdHelpNumberFossilFuel.Name = "cmdHelpNumberFossilFuel"
            cmdHelpNumberFossilFuel.Size = New System.Drawing.Size(12, 12)
            cmdHelpNumberFossilFuel.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            cmdHelpNumberFossilFuel.TabIndex = 822
            cmdHelpNumberFossilFuel.TabStop = False
            '
            'lblXNbFossilFuels
            '
            lblXNbFossilFuels.AutoSize = True
            lblXNbFossilFuels.Font = New System.Drawing.Font("Tahoma", 8.0!)
            lblXNbFossilFuels.ImeMode = System.Windows.Forms.ImeMode.NoControl
            lblXNbFossilFuels.Location = New System.Drawing.Point(23, 4)
            lblXNbFossilFuels.Name = "lblXNbFossilFuels"
            lblXNbFossilFuels.Size = New System.Drawing.Size(131, 13)
            lblXNbFossilFuels.TabIndex = 55
            lblXNbFossilFuels.Text = "Number of fossil fuel used"
            '
            'Panel1
            '
            Panel1.Controls.Add(cmdHelpFurnaceTemperature)
            Panel1.Controls.Add(UcCoolFurnaceTemperature)
            Panel1.Controls.Add(lblXFurnaceTemperature)
            Panel1.Controls.Add(txtBaseFurnaceTemperature)
            Panel1.Controls.Add(txtProposedFurnaceTemperature)
            Panel1.Location = New System.Drawing.Point(2, 68)
            Panel1.Margin = New System.Windows.Forms.Padding(0)
            Panel1.Name = "Panel1"
            Panel1.Size = New System.Drawing.Size(751, 20)
            Panel1.TabIndex = 1
            '
            'cmdHelpFurnaceTemperature
            '
            cmdHelpFurnaceTemperature.BackColor = System.Drawing.Color.Transparent
            cmdHelpFurnaceTemperature.Image = CType(resources.GetObject("cmdHelpFurnaceTemperature.Image"), System.Drawing.Image)
            cmdHelpFurnaceTemperature.Location = New System.Drawing.Point(736, 4)
            cmdHelpFurnaceTemperature.Name = "cmdHelpFurnaceTemperature"
            cmdHelpFurnaceTemperature.Size = New System.Drawing.Size(12, 12)
            cmdHelpFurnaceTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            cmdHelpFurnaceTemperature.TabIndex = 823
            cmdHelpFurnaceTemperature.TabStop = False
            '
            'UcCoolFurnaceTemperature
            '
            UcCoolFurnaceTemperature.ColorTheme = Util.Form.ColorThemeType.Yellow
            UcCoolFurnaceTemperature.ConserveDefaultValue = False
            UcCoolFurnaceTemperature.DefaultValue = "C"
            UcCoolFurnaceTemperature.IgnoreComboBox = False
            UcCoolFurnaceTemperature.Location = New System.Drawing.Point(324, -1)
            UcCoolFurnaceTemperature.MaximumSize = New System.Drawing.Size(0, 21)
            UcCoolFurnaceTemperature.MinimumSize = New System.Drawing.Size(60, 21)
            UcCoolFurnaceTemperature.Name = "UcCoolFurnaceTemperature"
            UcCoolFurnaceTemperature.ReadOnly = False
            UcCoolFurnaceTemperature.Size = New System.Drawing.Size(60, 21)
            UcCoolFurnaceTemperature.TabIndex = 2
            UcCoolFurnaceTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblXFurnaceTemperature
            '
            lblXFurnaceTemperature.AutoSize = True
            lblXFurnaceTemperature.ImeMode = System.Windows.Forms.ImeMode.NoControl
            lblXFurnaceTemperature.Location = New System.Drawing.Point(23, 3)
            lblXFurnaceTemperature.Name = "lblXFurnaceTemperature"
            lblXFurnaceTemperature.Size = New System.Drawing.Size(109, 13)
            lblXFurnaceTemperature.TabIndex = 57
            lblXFurnaceTemperature.Text = "Furnace temperature"
            '
            'txtBaseFurnaceTemperature
            '
            txtBaseFurnaceTemperature.Location = New System.Drawing.Point(421, 0)
            txtBaseFurnaceTemperature.Name = "txtBaseFurnaceTemperature"
            txtBaseFurnaceTemperature.Size = New System.Drawing.Size(152, 20)
            txtBaseFurnaceTemperature.TabIndex = 0
            txtBaseFurnaceTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'txtProposedFurnaceTemperature
            '
            txtProposedFurnaceTemperature.Location = New System.Drawing.Point(579, 0)
            txtProposedFurnaceTemperature.Name = "txtProposedFurnaceTemperature"
            txtProposedFurnaceTemperature.Size = New System.Drawing.Size(152, 20)
            txtProposedFurnaceTemperature.TabIndex = 1
            txtProposedFurnaceTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'Panel3
            '
            Panel3.Controls.Add(cmdHelpDescription)
            Panel3.Controls.Add(lblXDescription)
            Panel3.Controls.Add(txtBaseDescription)
            Panel3.Controls.Add(txtProposedDescription)
            Panel3.Location = New System.Drawing.Point(2, 45)
            Panel3.Margin = New System.Windows.Forms.Padding(0)
            Panel3.Name = "Panel3"
            Panel3.Size = New System.Drawing.Size(751, 20)
            Panel3.TabIndex = 0
            '
            'cmdHelpDescription
            '
            cmdHelpDescription.BackColor = System.Drawing.Color.Transparent
            cmdHelpDescription.Image = CType(resources.GetObject("cmdHelpDescription.Image"), System.Drawing.Image)
            cmdHelpDescription.Location = New System.Drawing.Point(736, 4)
            cmdHelpDescription.Name = "cmdHelpDescription"
            cmdHelpDescription.Size = New System.Drawing.Size(12, 12)
            cmdHelpDescription.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            cmdHelpDescription.TabIndex = 823
            cmdHelpDescription.TabStop = False
            '
            'lblXDescription
            '
            lblXDescription.AutoSize = True
            lblXDescription.ImeMode = System.Windows.Forms.ImeMode.NoControl
            lblXDescription.Location = New System.Drawing.Point(23, 3)
            lblXDescription.Name = "lblXDescription"
            lblXDescription.Size = New System.Drawing.Size(60, 13)
            lblXDescription.TabIndex = 57
            lblXDescription.Text = STR_DESCRIPTION
            '
            'txtBaseDescription
            '
            txtBaseDescription.Location = New System.Drawing.Point(421, 0)
            txtBaseDescription.Name = "txtBaseDescription"
            txtBaseDescription.Size = New System.Drawing.Size(152, 20)
            txtBaseDescription.TabIndex = 0
            txtBaseDescription.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'txtProposedDescription
            '
            txtProposedDescription.Location = New System.Drawing.Point(579, 0)
            txtProposedDescription.Name = "txtProposedDescription"
            txtProposedDescription.Size = New System.Drawing.Size(152, 20)
            txtProposedDescription.TabIndex = 1
            txtProposedDescription.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'Panel2
            '
            Panel2.Controls.Add(cmdHelpOperatingHours)
            Panel2.Controls.Add(UcCoolOperatingHours)
            Panel2.Controls.Add(lblXOperatingHours)
            Panel2.Controls.Add(txtBaseOperatingHours)
            Panel2.Controls.Add(txtProposedOperatingHours)
            Panel2.Location = New System.Drawing.Point(2, 91)
            Panel2.Margin = New System.Windows.Forms.Padding(0)
            Panel2.Name = "Panel2"
            Panel2.Size = New System.Drawing.Size(751, 20)
            Panel2.TabIndex = 2
            '
            'cmdHelpOperatingHours
            '
            cmdHelpOperatingHours.BackColor = System.Drawing.Color.Transparent
            cmdHelpOperatingHours.Image = CType(resources.GetObject("cmdHelpOperatingHours.Image"), System.Drawing.Image)
            cmdHelpOperatingHours.Location = New System.Drawing.Point(736, 4)
            cmdHelpOperatingHours.Name = "cmdHelpOperatingHours"
            cmdHelpOperatingHours.Size = New System.Drawing.Size(12, 12)
            cmdHelpOperatingHours.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            cmdHelpOperatingHours.TabIndex = 823
            cmdHelpOperatingHours.TabStop = False
            '
            'UcCoolOperatingHours
            '
            UcCoolOperatingHours.ColorTheme = Util.Form.ColorThemeType.Yellow
            UcCoolOperatingHours.ConserveDefaultValue = False
            UcCoolOperatingHours.DefaultValue = "h"
            UcCoolOperatingHours.IgnoreComboBox = False
            UcCoolOperatingHours.Location = New System.Drawing.Point(324, -1)
            UcCoolOperatingHours.MaximumSize = New System.Drawing.Size(0, 21)
            UcCoolOperatingHours.MinimumSize = New System.Drawing.Size(60, 21)
            UcCoolOperatingHours.Name = "UcCoolOperatingHours"
            UcCoolOperatingHours.ReadOnly = True
            UcCoolOperatingHours.Size = New System.Drawing.Size(60, 21)
            UcCoolOperatingHours.TabIndex = 2
            UcCoolOperatingHours.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblXOperatingHours
            '
            lblXOperatingHours.AutoSize = True
            lblXOperatingHours.ImeMode = System.Windows.Forms.ImeMode.NoControl
            lblXOperatingHours.Location = New System.Drawing.Point(23, 3)
            lblXOperatingHours.Name = "lblXOperatingHours"
            lblXOperatingHours.Size = New System.Drawing.Size(85, 13)
            lblXOperatingHours.TabIndex = 57
            lblXOperatingHours.Text = "Operating hours"
            '
            'txtBaseOperatingHours
            '
            txtBaseOperatingHours.Location = New System.Drawing.Point(421, 0)
            txtBaseOperatingHours.Name = "txtBaseOperatingHours"
            txtBaseOperatingHours.Size = New System.Drawing.Size(152, 20)
            txtBaseOperatingHours.TabIndex = 0
            txtBaseOperatingHours.Text = "0"
            txtBaseOperatingHours.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'txtProposedOperatingHours
            '
            txtProposedOperatingHours.Location = New System.Drawing.Point(579, 0)
            txtProposedOperatingHours.Name = "txtProposedOperatingHours"
            txtProposedOperatingHours.Size = New System.Drawing.Size(152, 20)
            txtProposedOperatingHours.TabIndex = 1
            txtProposedOperatingHours.Text = "0"
            txtProposedOperatingHours.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'FlowLayoutPanel5
            '
            FlowLayoutPanel5.AutoSize = True
            FlowLayoutPanel5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            FlowLayoutPanel5.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
            FlowLayoutPanel5.Location = New System.Drawing.Point(3, 147)
            FlowLayoutPanel5.Name = "FlowLayoutPanel5"
            FlowLayoutPanel5.Size = New System.Drawing.Size(0, 0)
            FlowLayoutPanel5.TabIndex = 10
            '
            'Material
            '
            Material.AutoScroll = True
            Material.Controls.Add(UcCollapsibleMaterial)
            Material.Location = New System.Drawing.Point(4, 22)
            Material.Name = "Material"
            Material.Size = New System.Drawing.Size(792, 540)
            Material.TabIndex = 3
            Material.Text = "Material"
            Material.UseVisualStyleBackColor = True
            '
            'UcCollapsibleMaterial
            '
            UcCollapsibleMaterial.AutoSize = True
            UcCollapsibleMaterial.BackColor = System.Drawing.SystemColors.Control
            UcCollapsibleMaterial.BackColor2 = System.Drawing.SystemColors.Control
            UcCollapsibleMaterial.BorderColor = System.Drawing.SystemColors.ControlDarkDark
            UcCollapsibleMaterial.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            UcCollapsibleMaterial.CalculateDPIOffSet = False
            UcCollapsibleMaterial.CanCopyImage = True
            UcCollapsibleMaterial.Controls.Add(Panel66)
            UcCollapsibleMaterial.Controls.Add(Panel77)
            UcCollapsibleMaterial.Controls.Add(Panel65)
            UcCollapsibleMaterial.Controls.Add(Panel75)
            UcCollapsibleMaterial.Controls.Add(Panel70)
            UcCollapsibleMaterial.Controls.Add(Panel25)
            UcCollapsibleMaterial.Controls.Add(PanelViewHeatRecoverySequence)
            UcCollapsibleMaterial.Controls.Add(Panel82)
            UcCollapsibleMaterial.Controls.Add(Panel80)
            UcCollapsibleMaterial.Controls.Add(Panel83)
            UcCollapsibleMaterial.Controls.Add(Panel84)
            UcCollapsibleMaterial.Controls.Add(Panel81)
            UcCollapsibleMaterial.Controls.Add(Panel78)
            UcCollapsibleMaterial.Controls.Add(Panel76)
            UcCollapsibleMaterial.Controls.Add(Panel69)
            UcCollapsibleMaterial.Controls.Add(Panel64)
            UcCollapsibleMaterial.Controls.Add(Panel67)
            UcCollapsibleMaterial.Controls.Add(Panel68)
            UcCollapsibleMaterial.Controls.Add(Panel71)
            UcCollapsibleMaterial.Controls.Add(Panel72)
            UcCollapsibleMaterial.Controls.Add(Panel73)
            UcCollapsibleMaterial.Controls.Add(Panel74)
            UcCollapsibleMaterial.Curvature = 10
            UcCollapsibleMaterial.CurveMode = CustomPanelControl.CornerCurveMode.Large
            UcCollapsibleMaterial.Font = New System.Drawing.Font("Tahoma", 8.0!)
            UcCollapsibleMaterial.GradientMode = CustomPanelControl.LinearGradientMode.Vertical
            UcCollapsibleMaterial.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
            UcCollapsibleMaterial.HeaderBackColor2 = System.Drawing.SystemColors.Control
            UcCollapsibleMaterial.HeaderCol1 = "Unit"
            UcCollapsibleMaterial.HeaderCol2 = "Base Case"
            UcCollapsibleMaterial.HeaderCol3 = "Proposed Case"
            UcCollapsibleMaterial.HeaderCol4 = ""
            UcCollapsibleMaterial.HeaderForeColor = System.Drawing.Color.White
            UcCollapsibleMaterial.HeaderHeight = 20
            UcCollapsibleMaterial.HeaderIcon = My.Resources.ImagesEquipment.Four_16x16
            UcCollapsibleMaterial.HeaderTitle = "Material"
            UcCollapsibleMaterial.IsCollapisble = True
            UcCollapsibleMaterial.IsExpanded = True
            UcCollapsibleMaterial.Location = New System.Drawing.Point(5, 5)
            UcCollapsibleMaterial.MarginCol1 = 343
            UcCollapsibleMaterial.MarginCol2 = 472
            UcCollapsibleMaterial.MarginCol3 = 621
            UcCollapsibleMaterial.MarginCol4 = 700
            UcCollapsibleMaterial.MarginTitle = 24
            UcCollapsibleMaterial.Name = "UcCollapsibleMaterial"
            UcCollapsibleMaterial.ShowHelp = False
            UcCollapsibleMaterial.ShowMaximize = False
            UcCollapsibleMaterial.Size = New System.Drawing.Size(757, 531)
            UcCollapsibleMaterial.TabIndex = 0
            '
            'Panel66
            '
            Panel66.Controls.Add(cmdHelpFurnaceLoadTemperatureOut)
            Panel66.Controls.Add(UcCoolTemperatureOut)
            Panel66.Controls.Add(lblXTemperatureOut)
            Panel66.Controls.Add(txtBaseTemperatureOut)
            Panel66.Controls.Add(txtProposedTemperatureOut)
            Panel66.Location = New System.Drawing.Point(2, 295)
            Panel66.Margin = New System.Windows.Forms.Padding(0)
            Panel66.Name = "Panel66"
            Panel66.Size = New System.Drawing.Size(751, 20)
            Panel66.TabIndex = 796
            '
            'cmdHelpFurnaceLoadTemperatureOut
            '
            cmdHelpFurnaceLoadTemperatureOut.BackColor = System.Drawing.Color.Transparent
            cmdHelpFurnaceLoadTemperatureOut.Image = CType(resources.GetObject("cmdHelpFurnaceLoadTemperatureOut.Image"), System.Drawing.Image)
            cmdHelpFurnaceLoadTemperatureOut.Location = New System.Drawing.Point(736, 4)
            cmdHelpFurnaceLoadTemperatureOut.Name = "cmdHelpFurnaceLoadTemperatureOut"
            cmdHelpFurnaceLoadTemperatureOut.Size = New System.Drawing.Size(12, 12)
            cmdHelpFurnaceLoadTemperatureOut.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            cmdHelpFurnaceLoadTemperatureOut.TabIndex = 823
            cmdHelpFurnaceLoadTemperatureOut.TabStop = False
            '
            'UcCoolTemperatureOut
            '
            UcCoolTemperatureOut.ColorTheme = Util.Form.ColorThemeType.Yellow
            UcCoolTemperatureOut.ConserveDefaultValue = False
            UcCoolTemperatureOut.DefaultValue = "C"
            UcCoolTemperatureOut.IgnoreComboBox = False
            UcCoolTemperatureOut.Location = New System.Drawing.Point(324, 0)
            UcCoolTemperatureOut.MaximumSize = New System.Drawing.Size(0, 21)
            UcCoolTemperatureOut.MinimumSize = New System.Drawing.Size(60, 21)
            UcCoolTemperatureOut.Name = "UcCoolTemperatureOut"
            UcCoolTemperatureOut.ReadOnly = False
            UcCoolTemperatureOut.Size = New System.Drawing.Size(60, 21)
            UcCoolTemperatureOut.TabIndex = 2
            UcCoolTemperatureOut.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblXTemperatureOut
            '
            lblXTemperatureOut.AutoSize = True
            lblXTemperatureOut.ImeMode = System.Windows.Forms.ImeMode.NoControl
            lblXTemperatureOut.Location = New System.Drawing.Point(23, 3)
            lblXTemperatureOut.Name = "lblXTemperatureOut"
            lblXTemperatureOut.Size = New System.Drawing.Size(88, 13)
            lblXTemperatureOut.TabIndex = 57
            lblXTemperatureOut.Text = "Temperature out"
            '
            'txtBaseTemperatureOut
            '
            txtBaseTemperatureOut.Location = New System.Drawing.Point(421, 0)
            txtBaseTemperatureOut.Name = "txtBaseTemperatureOut"
            txtBaseTemperatureOut.Size = New System.Drawing.Size(152, 20)
            txtBaseTemperatureOut.TabIndex = 0
            txtBaseTemperatureOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'txtProposedTemperatureOut
            '
            txtProposedTemperatureOut.Location = New System.Drawing.Point(579, 0)
            txtProposedTemperatureOut.Name = "txtProposedTemperatureOut"
            txtProposedTemperatureOut.Size = New System.Drawing.Size(152, 20)
            txtProposedTemperatureOut.TabIndex = 1
            txtProposedTemperatureOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'Panel77
            '
            Panel77.Controls.Add(cmdHelpFurnaceLoadCPIn)
            Panel77.Controls.Add(UcCoolCpIn)
            Panel77.Controls.Add(lblXCpIn)
            Panel77.Controls.Add(txtBaseCpIn)
            Panel77.Controls.Add(txtProposedCpIn)
            Panel77.Location = New System.Drawing.Point(2, 223)
            Panel77.Margin = New System.Windows.Forms.Padding(0)
            Panel77.Name = "Panel77"
            Panel77.Size = New System.Drawing.Size(751, 20)
            Panel77.TabIndex = 795
            '
            'cmdHelpFurnaceLoadCPIn
            '
            cmdHelpFurnaceLoadCPIn.BackColor = System.Drawing.Color.Transparent
            cmdHelpFurnaceLoadCPIn.Image = CType(resources.GetObject("cmdHelpFurnaceLoadCPIn.Image"), System.Drawing.Image)
            cmdHelpFurnaceLoadCPIn.Location = New System.Drawing.Point(736, 4)
            cmdHelpFurnaceLoadCPIn.Name = "cmdHelpFurnaceLoadCPIn"
            cmdHelpFurnaceLoadCPIn.Size = New System.Drawing.Size(12, 12)
            cmdHelpFurnaceLoadCPIn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            cmdHelpFurnaceLoadCPIn.TabIndex = 823
            cmdHelpFurnaceLoadCPIn.TabStop = False
            '
            'UcCoolCpIn
            '
            UcCoolCpIn.ColorTheme = Util.Form.ColorThemeType.Yellow
            UcCoolCpIn.ConserveDefaultValue = False
            UcCoolCpIn.DefaultValue = "%"
            UcCoolCpIn.IgnoreComboBox = False
            UcCoolCpIn.Location = New System.Drawing.Point(324, 0)
            UcCoolCpIn.MaximumSize = New System.Drawing.Size(0, 21)
            UcCoolCpIn.MinimumSize = New System.Drawing.Size(60, 21)
            UcCoolCpIn.Name = "UcCoolCpIn"
            UcCoolCpIn.ReadOnly = False
            UcCoolCpIn.Size = New System.Drawing.Size(60, 21)
            UcCoolCpIn.TabIndex = 2
            UcCoolCpIn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblXCpIn
            '
            lblXCpIn.AutoSize = True
            lblXCpIn.ImeMode = System.Windows.Forms.ImeMode.NoControl
            lblXCpIn.Location = New System.Drawing.Point(23, 3)
            lblXCpIn.Name = "lblXCpIn"
            lblXCpIn.Size = New System.Drawing.Size(31, 13)
            lblXCpIn.TabIndex = 57
            lblXCpIn.Text = "CP in"
            '
            'txtBaseCpIn
            '
            txtBaseCpIn.Location = New System.Drawing.Point(421, 0)
            txtBaseCpIn.Name = "txtBaseCpIn"
            txtBaseCpIn.Size = New System.Drawing.Size(152, 20)
            txtBaseCpIn.TabIndex = 0
            txtBaseCpIn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'txtProposedCpIn
            '
            txtProposedCpIn.Location = New System.Drawing.Point(579, 0)
            txtProposedCpIn.Name = "txtProposedCpIn"
            txtProposedCpIn.Size = New System.Drawing.Size(152, 20)
            txtProposedCpIn.TabIndex = 1
            txtProposedCpIn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'Panel65
            '
            Panel65.Controls.Add(cmdHelpFurnaceLoadTemperatureIn)
            Panel65.Controls.Add(UcCoolTemperatureIn)
            Panel65.Controls.Add(lblXTemperatureIn)
            Panel65.Controls.Add(txtBaseTemperatureIn)
            Panel65.Controls.Add(txtProposedTemperatureIn)
            Panel65.Location = New System.Drawing.Point(2, 179)
            Panel65.Margin = New System.Windows.Forms.Padding(0)
            Panel65.Name = "Panel65"
            Panel65.Size = New System.Drawing.Size(751, 20)
            Panel65.TabIndex = 794
            '
            'cmdHelpFurnaceLoadTemperatureIn
            '
            cmdHelpFurnaceLoadTemperatureIn.BackColor = System.Drawing.Color.Transparent
            cmdHelpFurnaceLoadTemperatureIn.Image = CType(resources.GetObject("cmdHelpFurnaceLoadTemperatureIn.Image"), System.Drawing.Image)
            cmdHelpFurnaceLoadTemperatureIn.Location = New System.Drawing.Point(736, 4)
            cmdHelpFurnaceLoadTemperatureIn.Name = "cmdHelpFurnaceLoadTemperatureIn"
            cmdHelpFurnaceLoadTemperatureIn.Size = New System.Drawing.Size(12, 12)
            cmdHelpFurnaceLoadTemperatureIn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            cmdHelpFurnaceLoadTemperatureIn.TabIndex = 823
            cmdHelpFurnaceLoadTemperatureIn.TabStop = False
            '
            'UcCoolTemperatureIn
            '
            UcCoolTemperatureIn.ColorTheme = Util.Form.ColorThemeType.Yellow
            UcCoolTemperatureIn.ConserveDefaultValue = False
            UcCoolTemperatureIn.DefaultValue = "C"
            UcCoolTemperatureIn.IgnoreComboBox = False
            UcCoolTemperatureIn.Location = New System.Drawing.Point(324, 0)
            UcCoolTemperatureIn.MaximumSize = New System.Drawing.Size(0, 21)
            UcCoolTemperatureIn.MinimumSize = New System.Drawing.Size(60, 21)
            UcCoolTemperatureIn.Name = "UcCoolTemperatureIn"
            UcCoolTemperatureIn.ReadOnly = False
            UcCoolTemperatureIn.Size = New System.Drawing.Size(60, 21)
            UcCoolTemperatureIn.TabIndex = 2
            UcCoolTemperatureIn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblXTemperatureIn
            '
            lblXTemperatureIn.AutoSize = True
            lblXTemperatureIn.ImeMode = System.Windows.Forms.ImeMode.NoControl
            lblXTemperatureIn.Location = New System.Drawing.Point(23, 3)
            lblXTemperatureIn.Name = "lblXTemperatureIn"
            lblXTemperatureIn.Size = New System.Drawing.Size(80, 13)
            lblXTemperatureIn.TabIndex = 57
            lblXTemperatureIn.Text = "Temperature in"
            '
            'txtBaseTemperatureIn
            '
            txtBaseTemperatureIn.Location = New System.Drawing.Point(421, 0)
            txtBaseTemperatureIn.Name = "txtBaseTemperatureIn"
            txtBaseTemperatureIn.Size = New System.Drawing.Size(152, 20)
            txtBaseTemperatureIn.TabIndex = 0
            txtBaseTemperatureIn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'txtProposedTemperatureIn
            '
            txtProposedTemperatureIn.Location = New System.Drawing.Point(579, 0)
            txtProposedTemperatureIn.Name = "txtProposedTemperatureIn"
            txtProposedTemperatureIn.Size = New System.Drawing.Size(152, 20)
            txtProposedTemperatureIn.TabIndex = 1
            txtProposedTemperatureIn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'Panel75
            '
            Panel75.Controls.Add(cmdHelpFurnaceLoadHumidityIn)
            Panel75.Controls.Add(UcCoolHumidityIn)
            Panel75.Controls.Add(lblXHumidityIn)
            Panel75.Controls.Add(txtBaseHumidityIn)
            Panel75.Controls.Add(txtProposedHumidityIn)
            Panel75.Location = New System.Drawing.Point(2, 201)
            Panel75.Margin = New System.Windows.Forms.Padding(0)
            Panel75.Name = "Panel75"
            Panel75.Size = New System.Drawing.Size(751, 20)
            Panel75.TabIndex = 793
            '
            'cmdHelpFurnaceLoadHumidityIn
            '
            cmdHelpFurnaceLoadHumidityIn.BackColor = System.Drawing.Color.Transparent
            cmdHelpFurnaceLoadHumidityIn.Image = CType(resources.GetObject("cmdHelpFurnaceLoadHumidityIn.Image"), System.Drawing.Image)
            cmdHelpFurnaceLoadHumidityIn.Location = New System.Drawing.Point(736, 4)
            cmdHelpFurnaceLoadHumidityIn.Name = "cmdHelpFurnaceLoadHumidityIn"
            cmdHelpFurnaceLoadHumidityIn.Size = New System.Drawing.Size(12, 12)
            cmdHelpFurnaceLoadHumidityIn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            cmdHelpFurnaceLoadHumidityIn.TabIndex = 823
            cmdHelpFurnaceLoadHumidityIn.TabStop = False
            '
            'UcCoolHumidityIn
            '
            UcCoolHumidityIn.ColorTheme = Util.Form.ColorThemeType.Yellow
            UcCoolHumidityIn.ConserveDefaultValue = False
            UcCoolHumidityIn.DefaultValue = "%"
            UcCoolHumidityIn.IgnoreComboBox = False
            UcCoolHumidityIn.Location = New System.Drawing.Point(324, 0)
            UcCoolHumidityIn.MaximumSize = New System.Drawing.Size(0, 21)
            UcCoolHumidityIn.MinimumSize = New System.Drawing.Size(60, 21)
            UcCoolHumidityIn.Name = "UcCoolHumidityIn"
            UcCoolHumidityIn.ReadOnly = False
            UcCoolHumidityIn.Size = New System.Drawing.Size(60, 21)
            UcCoolHumidityIn.TabIndex = 2
            UcCoolHumidityIn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblXHumidityIn
            '
            lblXHumidityIn.AutoSize = True
            lblXHumidityIn.ImeMode = System.Windows.Forms.ImeMode.NoControl
            lblXHumidityIn.Location = New System.Drawing.Point(23, 3)
            lblXHumidityIn.Name = "lblXHumidityIn"
            lblXHumidityIn.Size = New System.Drawing.Size(99, 13)
            lblXHumidityIn.TabIndex = 57
            lblXHumidityIn.Text = "Moisture content in"
            '
            'txtBaseHumidityIn
            '
            txtBaseHumidityIn.Location = New System.Drawing.Point(421, 0)
            txtBaseHumidityIn.Name = "txtBaseHumidityIn"
            txtBaseHumidityIn.Size = New System.Drawing.Size(152, 20)
            txtBaseHumidityIn.TabIndex = 0
            txtBaseHumidityIn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'txtProposedHumidityIn
            '
            txtProposedHumidityIn.Location = New System.Drawing.Point(579, 0)
            txtProposedHumidityIn.Name = "txtProposedHumidityIn"
            txtProposedHumidityIn.Size = New System.Drawing.Size(152, 20)
            txtProposedHumidityIn.TabIndex = 1
            txtProposedHumidityIn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'Panel70
            '
            Panel70.Controls.Add(cmdHelpFurnaceLoadFusingTemperature)
            Panel70.Controls.Add(UcCoolFusingTemperature)
            Panel70.Controls.Add(lblXFusingTemperature)
            Panel70.Controls.Add(txtBaseFusingTemperature)
            Panel70.Controls.Add(txtProposedFusingTemperature)
            Panel70.Location = New System.Drawing.Point(2, 112)
            Panel70.Margin = New System.Windows.Forms.Padding(0)
            Panel70.Name = "Panel70"
            Panel70.Size = New System.Drawing.Size(751, 20)
            Panel70.TabIndex = 792
            '
            'cmdHelpFurnaceLoadFusingTemperature
            '
            cmdHelpFurnaceLoadFusingTemperature.BackColor = System.Drawing.Color.Transparent
            cmdHelpFurnaceLoadFusingTemperature.Image = CType(resources.GetObject("cmdHelpFurnaceLoadFusingTemperature.Image"), System.Drawing.Image)
            cmdHelpFurnaceLoadFusingTemperature.Location = New System.Drawing.Point(736, 4)
            cmdHelpFurnaceLoadFusingTemperature.Name = "cmdHelpFurnaceLoadFusingTemperature"
            cmdHelpFurnaceLoadFusingTemperature.Size = New System.Drawing.Size(12, 12)
            cmdHelpFurnaceLoadFusingTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            cmdHelpFurnaceLoadFusingTemperature.TabIndex = 823
            cmdHelpFurnaceLoadFusingTemperature.TabStop = False
            '
            'UcCoolFusingTemperature
            '
            UcCoolFusingTemperature.ColorTheme = Util.Form.ColorThemeType.Yellow
            UcCoolFusingTemperature.ConserveDefaultValue = False
            UcCoolFusingTemperature.DefaultValue = "C"
            UcCoolFusingTemperature.IgnoreComboBox = False
            UcCoolFusingTemperature.Location = New System.Drawing.Point(324, 0)
            UcCoolFusingTemperature.MaximumSize = New System.Drawing.Size(0, 21)
            UcCoolFusingTemperature.MinimumSize = New System.Drawing.Size(60, 21)
            UcCoolFusingTemperature.Name = "UcCoolFusingTemperature"
            UcCoolFusingTemperature.ReadOnly = False
            UcCoolFusingTemperature.Size = New System.Drawing.Size(60, 21)
            UcCoolFusingTemperature.TabIndex = 2
            UcCoolFusingTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblXFusingTemperature
            '
            lblXFusingTemperature.AutoSize = True
            lblXFusingTemperature.ImeMode = System.Windows.Forms.ImeMode.NoControl
            lblXFusingTemperature.Location = New System.Drawing.Point(23, 3)
            lblXFusingTemperature.Name = "lblXFusingTemperature"
            lblXFusingTemperature.Size = New System.Drawing.Size(68, 13)
            lblXFusingTemperature.TabIndex = 57
            lblXFusingTemperature.Text = "Melting point"
            '
            'txtBaseFusingTemperature
            '
            txtBaseFusingTemperature.Location = New System.Drawing.Point(421, 0)
            txtBaseFusingTemperature.Name = "txtBaseFusingTemperature"
            txtBaseFusingTemperature.Size = New System.Drawing.Size(152, 20)
            txtBaseFusingTemperature.TabIndex = 0
            txtBaseFusingTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'txtProposedFusingTemperature
            '
            txtProposedFusingTemperature.Location = New System.Drawing.Point(579, 0)
            txtProposedFusingTemperature.Name = "txtProposedFusingTemperature"
            txtProposedFusingTemperature.Size = New System.Drawing.Size(152, 20)
            txtProposedFusingTemperature.TabIndex = 1
            txtProposedFusingTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'Panel25
            '
            Panel25.Controls.Add(cmdHelpViewByProducts)
            Panel25.Controls.Add(cmdProposedByProducts)
            Panel25.Controls.Add(cmdBaseByProducts)
            Panel25.Location = New System.Drawing.Point(2, 504)
            Panel25.Margin = New System.Windows.Forms.Padding(0)
            Panel25.Name = "Panel25"
            Panel25.Size = New System.Drawing.Size(751, 27)
            Panel25.TabIndex = 791
            '
            'cmdHelpViewByProducts
            '
            cmdHelpViewByProducts.BackColor = System.Drawing.Color.Transparent
            cmdHelpViewByProducts.Image = CType(resources.GetObject("cmdHelpViewByProducts.Image"), System.Drawing.Image)
            cmdHelpViewByProducts.Location = New System.Drawing.Point(736, 8)
            cmdHelpViewByProducts.Name = "cmdHelpViewByProducts"
            cmdHelpViewByProducts.Size = New System.Drawing.Size(12, 12)
            cmdHelpViewByProducts.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            cmdHelpViewByProducts.TabIndex = 828
            cmdHelpViewByProducts.TabStop = False
            '
            'cmdProposedByProducts
            '
            cmdProposedByProducts.Location = New System.Drawing.Point(579, 1)
            cmdProposedByProducts.Name = "cmdProposedByProducts"
            cmdProposedByProducts.Size = New System.Drawing.Size(152, 24)
            cmdProposedByProducts.TabIndex = 1
            cmdProposedByProducts.Text = "Sous-Produits"
            cmdProposedByProducts.UseVisualStyleBackColor = True
            '
            'cmdBaseByProducts
            '
            cmdBaseByProducts.Location = New System.Drawing.Point(421, 0)
            cmdBaseByProducts.Name = "cmdBaseByProducts"
            cmdBaseByProducts.Size = New System.Drawing.Size(152, 25)
            cmdBaseByProducts.TabIndex = 0
            cmdBaseByProducts.Text = "By products"
            cmdBaseByProducts.UseVisualStyleBackColor = True
            '
            'PanelViewHeatRecoverySequence
            '
            PanelViewHeatRecoverySequence.Controls.Add(cmdHelpViewAdditionalMaterial)
            PanelViewHeatRecoverySequence.Controls.Add(cmdProposedAdditionalMaterial)
            PanelViewHeatRecoverySequence.Controls.Add(cmdBaseAdditionalMaterial)
            PanelViewHeatRecoverySequence.Location = New System.Drawing.Point(2, 476)
            PanelViewHeatRecoverySequence.Margin = New System.Windows.Forms.Padding(0)
            PanelViewHeatRecoverySequence.Name = "PanelViewHeatRecoverySequence"
            PanelViewHeatRecoverySequence.Size = New System.Drawing.Size(751, 27)
            PanelViewHeatRecoverySequence.TabIndex = 790
            '
            'cmdHelpViewAdditionalMaterial
            '
            cmdHelpViewAdditionalMaterial.BackColor = System.Drawing.Color.Transparent
            cmdHelpViewAdditionalMaterial.Image = CType(resources.GetObject("cmdHelpViewAdditionalMaterial.Image"), System.Drawing.Image)
            cmdHelpViewAdditionalMaterial.Location = New System.Drawing.Point(736, 8)
            cmdHelpViewAdditionalMaterial.Name = "cmdHelpViewAdditionalMaterial"
            cmdHelpViewAdditionalMaterial.Size = New System.Drawing.Size(12, 12)
            cmdHelpViewAdditionalMaterial.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            cmdHelpViewAdditionalMaterial.TabIndex = 828
            cmdHelpViewAdditionalMaterial.TabStop = False
            '
            'cmdProposedAdditionalMaterial
            '
            cmdProposedAdditionalMaterial.Location = New System.Drawing.Point(579, 1)
            cmdProposedAdditionalMaterial.Name = "cmdProposedAdditionalMaterial"
            cmdProposedAdditionalMaterial.Size = New System.Drawing.Size(152, 24)
            cmdProposedAdditionalMaterial.TabIndex = 1
            cmdProposedAdditionalMaterial.Text = "Matériel additionnel"
            cmdProposedAdditionalMaterial.UseVisualStyleBackColor = True
            '
            'cmdBaseAdditionalMaterial
            '
            cmdBaseAdditionalMaterial.Location = New System.Drawing.Point(421, 0)
            cmdBaseAdditionalMaterial.Name = "cmdBaseAdditionalMaterial"
            cmdBaseAdditionalMaterial.Size = New System.Drawing.Size(152, 25)
            cmdBaseAdditionalMaterial.TabIndex = 0
            cmdBaseAdditionalMaterial.Text = "Additional material"
            cmdBaseAdditionalMaterial.UseVisualStyleBackColor = True
            '
            'Panel82
            '
            Panel82.Controls.Add(cmdHelpFurnaceLoadCOReleased)
            Panel82.Controls.Add(UcCoolCOReleased)
            Panel82.Controls.Add(lblXCOReleased)
            Panel82.Controls.Add(txtBaseCOReleased)
            Panel82.Controls.Add(txtProposedCOReleased)
            Panel82.Location = New System.Drawing.Point(2, 409)
            Panel82.Margin = New System.Windows.Forms.Padding(0)
            Panel82.Name = "Panel82"
            Panel82.Size = New System.Drawing.Size(751, 20)
            Panel82.TabIndex = 17
            '
            'cmdHelpFurnaceLoadCOReleased
            '
            cmdHelpFurnaceLoadCOReleased.BackColor = System.Drawing.Color.Transparent
            cmdHelpFurnaceLoadCOReleased.Image = CType(resources.GetObject("cmdHelpFurnaceLoadCOReleased.Image"), System.Drawing.Image)
            cmdHelpFurnaceLoadCOReleased.Location = New System.Drawing.Point(736, 4)
            cmdHelpFurnaceLoadCOReleased.Name = "cmdHelpFurnaceLoadCOReleased"
            cmdHelpFurnaceLoadCOReleased.Size = New System.Drawing.Size(12, 12)
            cmdHelpFurnaceLoadCOReleased.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            cmdHelpFurnaceLoadCOReleased.TabIndex = 823
            cmdHelpFurnaceLoadCOReleased.TabStop = False
            '
            'UcCoolCOReleased
            '
            UcCoolCOReleased.ColorTheme = Util.Form.ColorThemeType.Yellow
            UcCoolCOReleased.ConserveDefaultValue = False
            UcCoolCOReleased.DefaultValue = "kg/kg"
            UcCoolCOReleased.IgnoreComboBox = False
            UcCoolCOReleased.Location = New System.Drawing.Point(324, 0)
            UcCoolCOReleased.MaximumSize = New System.Drawing.Size(0, 21)
            UcCoolCOReleased.MinimumSize = New System.Drawing.Size(60, 21)
            UcCoolCOReleased.Name = "UcCoolCOReleased"
            UcCoolCOReleased.ReadOnly = True
            UcCoolCOReleased.Size = New System.Drawing.Size(60, 21)
            UcCoolCOReleased.TabIndex = 2
            UcCoolCOReleased.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblXCOReleased
            '
            lblXCOReleased.AutoSize = True
            lblXCOReleased.ImeMode = System.Windows.Forms.ImeMode.NoControl
            lblXCOReleased.Location = New System.Drawing.Point(23, 3)
            lblXCOReleased.Name = "lblXCOReleased"
            lblXCOReleased.Size = New System.Drawing.Size(66, 13)
            lblXCOReleased.TabIndex = 57
            lblXCOReleased.Text = "CO released"
            '
            'txtBaseCOReleased
            '
            txtBaseCOReleased.Location = New System.Drawing.Point(421, 0)
            txtBaseCOReleased.Name = "txtBaseCOReleased"
            txtBaseCOReleased.Size = New System.Drawing.Size(152, 20)
            txtBaseCOReleased.TabIndex = 0
            txtBaseCOReleased.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'txtProposedCOReleased
            '
            txtProposedCOReleased.Location = New System.Drawing.Point(579, 0)
            txtProposedCOReleased.Name = "txtProposedCOReleased"
            txtProposedCOReleased.Size = New System.Drawing.Size(152, 20)
            txtProposedCOReleased.TabIndex = 1
            txtProposedCOReleased.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'Panel80
            '
            Panel80.Controls.Add(cmdHelpFurnaceLoadEnergyReleased)
            Panel80.Controls.Add(UcCoolMaterialEnergyReleased)
            Panel80.Controls.Add(lblXMaterialEnergyReleased)
            Panel80.Controls.Add(txtBaseMaterialEnergyReleased)
            Panel80.Controls.Add(txtProposedMaterialEnergyReleased)
            Panel80.Location = New System.Drawing.Point(2, 385)
            Panel80.Margin = New System.Windows.Forms.Padding(0)
            Panel80.Name = "Panel80"
            Panel80.Size = New System.Drawing.Size(751, 20)
            Panel80.TabIndex = 16
            '
            'cmdHelpFurnaceLoadEnergyReleased
            '
            cmdHelpFurnaceLoadEnergyReleased.BackColor = System.Drawing.Color.Transparent
            cmdHelpFurnaceLoadEnergyReleased.Image = CType(resources.GetObject("cmdHelpFurnaceLoadEnergyReleased.Image"), System.Drawing.Image)
            cmdHelpFurnaceLoadEnergyReleased.Location = New System.Drawing.Point(736, 4)
            cmdHelpFurnaceLoadEnergyReleased.Name = "cmdHelpFurnaceLoadEnergyReleased"
            cmdHelpFurnaceLoadEnergyReleased.Size = New System.Drawing.Size(12, 12)
            cmdHelpFurnaceLoadEnergyReleased.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            cmdHelpFurnaceLoadEnergyReleased.TabIndex = 823
            cmdHelpFurnaceLoadEnergyReleased.TabStop = False
            '
            'UcCoolMaterialEnergyReleased
            '
            UcCoolMaterialEnergyReleased.ColorTheme = Util.Form.ColorThemeType.Yellow
            UcCoolMaterialEnergyReleased.ConserveDefaultValue = False
            UcCoolMaterialEnergyReleased.DefaultValue = "kJ/kg"
            UcCoolMaterialEnergyReleased.IgnoreComboBox = False
            UcCoolMaterialEnergyReleased.Location = New System.Drawing.Point(324, 0)
            UcCoolMaterialEnergyReleased.MaximumSize = New System.Drawing.Size(0, 21)
            UcCoolMaterialEnergyReleased.MinimumSize = New System.Drawing.Size(60, 21)
            UcCoolMaterialEnergyReleased.Name = "UcCoolMaterialEnergyReleased"
            UcCoolMaterialEnergyReleased.ReadOnly = False
            UcCoolMaterialEnergyReleased.Size = New System.Drawing.Size(60, 21)
            UcCoolMaterialEnergyReleased.TabIndex = 2
            UcCoolMaterialEnergyReleased.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblXMaterialEnergyReleased
            '
            lblXMaterialEnergyReleased.AutoSize = True
            lblXMaterialEnergyReleased.ImeMode = System.Windows.Forms.ImeMode.NoControl
            lblXMaterialEnergyReleased.Location = New System.Drawing.Point(23, 3)
            lblXMaterialEnergyReleased.Name = "lblXMaterialEnergyReleased"
            lblXMaterialEnergyReleased.Size = New System.Drawing.Size(232, 13)
            lblXMaterialEnergyReleased.TabIndex = 57
            lblXMaterialEnergyReleased.Text = "Energy released/absorbed by material reaction"
            '
            'txtBaseMaterialEnergyReleased
            '
            txtBaseMaterialEnergyReleased.Location = New System.Drawing.Point(421, 0)
            txtBaseMaterialEnergyReleased.Name = "txtBaseMaterialEnergyReleased"
            txtBaseMaterialEnergyReleased.Size = New System.Drawing.Size(152, 20)
            txtBaseMaterialEnergyReleased.TabIndex = 0
            txtBaseMaterialEnergyReleased.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'txtProposedMaterialEnergyReleased
            '
            txtProposedMaterialEnergyReleased.Location = New System.Drawing.Point(579, 0)
            txtProposedMaterialEnergyReleased.Name = "txtProposedMaterialEnergyReleased"
            txtProposedMaterialEnergyReleased.Size = New System.Drawing.Size(152, 20)
            txtProposedMaterialEnergyReleased.TabIndex = 1
            txtProposedMaterialEnergyReleased.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'Panel83
            '
            Panel83.Controls.Add(cmdHelpFurnaceLoadO2Released)
            Panel83.Controls.Add(UcCoolO2Released)
            Panel83.Controls.Add(lblXO2Released)
            Panel83.Controls.Add(txtBaseO2Released)
            Panel83.Controls.Add(txtProposedO2Released)
            Panel83.Location = New System.Drawing.Point(2, 453)
            Panel83.Margin = New System.Windows.Forms.Padding(0)
            Panel83.Name = "Panel83"
            Panel83.Size = New System.Drawing.Size(751, 20)
            Panel83.TabIndex = 19
            '
            'cmdHelpFurnaceLoadO2Released
            '
            cmdHelpFurnaceLoadO2Released.BackColor = System.Drawing.Color.Transparent
            cmdHelpFurnaceLoadO2Released.Image = CType(resources.GetObject("cmdHelpFurnaceLoadO2Released.Image"), System.Drawing.Image)
            cmdHelpFurnaceLoadO2Released.Location = New System.Drawing.Point(736, 4)
            cmdHelpFurnaceLoadO2Released.Name = "cmdHelpFurnaceLoadO2Released"
            cmdHelpFurnaceLoadO2Released.Size = New System.Drawing.Size(12, 12)
            cmdHelpFurnaceLoadO2Released.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            cmdHelpFurnaceLoadO2Released.TabIndex = 823
            cmdHelpFurnaceLoadO2Released.TabStop = False
            '
            'UcCoolO2Released
            '
            UcCoolO2Released.ColorTheme = Util.Form.ColorThemeType.Yellow
            UcCoolO2Released.ConserveDefaultValue = False
            UcCoolO2Released.DefaultValue = "kg/kg"
            UcCoolO2Released.IgnoreComboBox = False
            UcCoolO2Released.Location = New System.Drawing.Point(324, 0)
            UcCoolO2Released.MaximumSize = New System.Drawing.Size(0, 21)
            UcCoolO2Released.MinimumSize = New System.Drawing.Size(60, 21)
            UcCoolO2Released.Name = "UcCoolO2Released"
            UcCoolO2Released.ReadOnly = False
            UcCoolO2Released.Size = New System.Drawing.Size(60, 21)
            UcCoolO2Released.TabIndex = 2
            UcCoolO2Released.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblXO2Released
            '
            lblXO2Released.AutoSize = True
            lblXO2Released.ImeMode = System.Windows.Forms.ImeMode.NoControl
            lblXO2Released.Location = New System.Drawing.Point(23, 3)
            lblXO2Released.Name = "lblXO2Released"
            lblXO2Released.Size = New System.Drawing.Size(65, 13)
            lblXO2Released.TabIndex = 57
            lblXO2Released.Text = "O2 released"
            '
            'txtBaseO2Released
            '
            txtBaseO2Released.Location = New System.Drawing.Point(421, 0)
            txtBaseO2Released.Name = "txtBaseO2Released"
            txtBaseO2Released.Size = New System.Drawing.Size(152, 20)
            txtBaseO2Released.TabIndex = 0
            txtBaseO2Released.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'txtProposedO2Released
            '
            txtProposedO2Released.Location = New System.Drawing.Point(579, 0)
            txtProposedO2Released.Name = "txtProposedO2Released"
            txtProposedO2Released.Size = New System.Drawing.Size(152, 20)
            txtProposedO2Released.TabIndex = 1
            txtProposedO2Released.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'Panel84
            '
            Panel84.Controls.Add(cmdHelpFurnaceLoadCO2Released)
            Panel84.Controls.Add(UcCoolCO2Released)
            Panel84.Controls.Add(lblXCO2Released)
            Panel84.Controls.Add(txtBaseCO2Released)
            Panel84.Controls.Add(txtProposedCO2Released)
            Panel84.Location = New System.Drawing.Point(2, 432)
            Panel84.Margin = New System.Windows.Forms.Padding(0)
            Panel84.Name = "Panel84"
            Panel84.Size = New System.Drawing.Size(751, 20)
            Panel84.TabIndex = 18
            '
            'cmdHelpFurnaceLoadCO2Released
            '
            cmdHelpFurnaceLoadCO2Released.BackColor = System.Drawing.Color.Transparent
            cmdHelpFurnaceLoadCO2Released.Image = CType(resources.GetObject("cmdHelpFurnaceLoadCO2Released.Image"), System.Drawing.Image)
            cmdHelpFurnaceLoadCO2Released.Location = New System.Drawing.Point(736, 4)
            cmdHelpFurnaceLoadCO2Released.Name = "cmdHelpFurnaceLoadCO2Released"
            cmdHelpFurnaceLoadCO2Released.Size = New System.Drawing.Size(12, 12)
            cmdHelpFurnaceLoadCO2Released.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            cmdHelpFurnaceLoadCO2Released.TabIndex = 823
            cmdHelpFurnaceLoadCO2Released.TabStop = False
            '
            'UcCoolCO2Released
            '
            UcCoolCO2Released.ColorTheme = Util.Form.ColorThemeType.Yellow
            UcCoolCO2Released.ConserveDefaultValue = False
            UcCoolCO2Released.DefaultValue = "kg/kg"
            UcCoolCO2Released.IgnoreComboBox = False
            UcCoolCO2Released.Location = New System.Drawing.Point(324, 0)
            UcCoolCO2Released.MaximumSize = New System.Drawing.Size(0, 21)
            UcCoolCO2Released.MinimumSize = New System.Drawing.Size(60, 21)
            UcCoolCO2Released.Name = "UcCoolCO2Released"
            UcCoolCO2Released.ReadOnly = False
            UcCoolCO2Released.Size = New System.Drawing.Size(60, 21)
            UcCoolCO2Released.TabIndex = 2
            UcCoolCO2Released.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblXCO2Released
            '
            lblXCO2Released.AutoSize = True
            lblXCO2Released.ImeMode = System.Windows.Forms.ImeMode.NoControl
            lblXCO2Released.Location = New System.Drawing.Point(23, 3)
            lblXCO2Released.Name = "lblXCO2Released"
            lblXCO2Released.Size = New System.Drawing.Size(72, 13)
            lblXCO2Released.TabIndex = 57
            lblXCO2Released.Text = "CO2 released"
            '
            'txtBaseCO2Released
            '
            txtBaseCO2Released.Location = New System.Drawing.Point(421, 0)
            txtBaseCO2Released.Name = "txtBaseCO2Released"
            txtBaseCO2Released.Size = New System.Drawing.Size(152, 20)
            txtBaseCO2Released.TabIndex = 0
            txtBaseCO2Released.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'txtProposedCO2Released
            '
            txtProposedCO2Released.Location = New System.Drawing.Point(579, 0)
            txtProposedCO2Released.Name = "txtProposedCO2Released"
            txtProposedCO2Released.Size = New System.Drawing.Size(152, 20)
            txtProposedCO2Released.TabIndex = 1
            txtProposedCO2Released.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'Panel81
            '
            Panel81.Controls.Add(cmdHelpFurnaceLoadMaterialReacting)
            Panel81.Controls.Add(UcCoolMaterialReactingPercentage)
            Panel81.Controls.Add(lblXMaterialReactingPercentage)
            Panel81.Controls.Add(txtBaseMaterialReactingPercentage)
            Panel81.Controls.Add(txtProposedMaterialReactingPercentage)
            Panel81.Location = New System.Drawing.Point(2, 364)
            Panel81.Margin = New System.Windows.Forms.Padding(0)
            Panel81.Name = "Panel81"
            Panel81.Size = New System.Drawing.Size(751, 20)
            Panel81.TabIndex = 15
            '
            'cmdHelpFurnaceLoadMaterialReacting
            '
            cmdHelpFurnaceLoadMaterialReacting.BackColor = System.Drawing.Color.Transparent
            cmdHelpFurnaceLoadMaterialReacting.Image = CType(resources.GetObject("cmdHelpFurnaceLoadMaterialReacting.Image"), System.Drawing.Image)
            cmdHelpFurnaceLoadMaterialReacting.Location = New System.Drawing.Point(736, 4)
            cmdHelpFurnaceLoadMaterialReacting.Name = "cmdHelpFurnaceLoadMaterialReacting"
            cmdHelpFurnaceLoadMaterialReacting.Size = New System.Drawing.Size(12, 12)
            cmdHelpFurnaceLoadMaterialReacting.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            cmdHelpFurnaceLoadMaterialReacting.TabIndex = 823
            cmdHelpFurnaceLoadMaterialReacting.TabStop = False
            '
            'UcCoolMaterialReactingPercentage
            '
            UcCoolMaterialReactingPercentage.ColorTheme = Util.Form.ColorThemeType.Yellow
            UcCoolMaterialReactingPercentage.ConserveDefaultValue = False
            UcCoolMaterialReactingPercentage.DefaultValue = "%"
            UcCoolMaterialReactingPercentage.IgnoreComboBox = False
            UcCoolMaterialReactingPercentage.Location = New System.Drawing.Point(324, 0)
            UcCoolMaterialReactingPercentage.MaximumSize = New System.Drawing.Size(0, 21)
            UcCoolMaterialReactingPercentage.MinimumSize = New System.Drawing.Size(60, 21)
            UcCoolMaterialReactingPercentage.Name = "UcCoolMaterialReactingPercentage"
            UcCoolMaterialReactingPercentage.ReadOnly = True
            UcCoolMaterialReactingPercentage.Size = New System.Drawing.Size(60, 21)
            UcCoolMaterialReactingPercentage.TabIndex = 2
            UcCoolMaterialReactingPercentage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblXMaterialReactingPercentage
            '
            lblXMaterialReactingPercentage.AutoSize = True
            lblXMaterialReactingPercentage.ImeMode = System.Windows.Forms.ImeMode.NoControl
            lblXMaterialReactingPercentage.Location = New System.Drawing.Point(23, 3)
            lblXMaterialReactingPercentage.Name = "lblXMaterialReactingPercentage"
            lblXMaterialReactingPercentage.Size = New System.Drawing.Size(87, 13)
            lblXMaterialReactingPercentage.TabIndex = 57
            lblXMaterialReactingPercentage.Text = "Material reacting"
            '
            'txtBaseMaterialReactingPercentage
            '
            txtBaseMaterialReactingPercentage.Location = New System.Drawing.Point(421, 0)
            txtBaseMaterialReactingPercentage.Name = "txtBaseMaterialReactingPercentage"
            txtBaseMaterialReactingPercentage.Size = New System.Drawing.Size(152, 20)
            txtBaseMaterialReactingPercentage.TabIndex = 0
            txtBaseMaterialReactingPercentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'txtProposedMaterialReactingPercentage
            '
            txtProposedMaterialReactingPercentage.Location = New System.Drawing.Point(579, 0)
            txtProposedMaterialReactingPercentage.Name = "txtProposedMaterialReactingPercentage"
            txtProposedMaterialReactingPercentage.Size = New System.Drawing.Size(152, 20)
            txtProposedMaterialReactingPercentage.TabIndex = 1
            txtProposedMaterialReactingPercentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'Panel78
            '
            Panel78.Controls.Add(cmdHelpFurnaceLoadCPOut)
            Panel78.Controls.Add(UcCoolCpOut)
            Panel78.Controls.Add(lblXCpOut)
            Panel78.Controls.Add(txtBaseCpOut)
            Panel78.Controls.Add(txtProposedCpOut)
            Panel78.Location = New System.Drawing.Point(2, 341)
            Panel78.Margin = New System.Windows.Forms.Padding(0)
            Panel78.Name = "Panel78"
            Panel78.Size = New System.Drawing.Size(751, 20)
            Panel78.TabIndex = 14
            '
            'cmdHelpFurnaceLoadCPOut
            '
            cmdHelpFurnaceLoadCPOut.BackColor = System.Drawing.Color.Transparent
            cmdHelpFurnaceLoadCPOut.Image = CType(resources.GetObject("cmdHelpFurnaceLoadCPOut.Image"), System.Drawing.Image)
            cmdHelpFurnaceLoadCPOut.Location = New System.Drawing.Point(736, 4)
            cmdHelpFurnaceLoadCPOut.Name = "cmdHelpFurnaceLoadCPOut"
            cmdHelpFurnaceLoadCPOut.Size = New System.Drawing.Size(12, 12)
            cmdHelpFurnaceLoadCPOut.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            cmdHelpFurnaceLoadCPOut.TabIndex = 823
            cmdHelpFurnaceLoadCPOut.TabStop = False
            '
            'UcCoolCpOut
            '
            UcCoolCpOut.ColorTheme = Util.Form.ColorThemeType.Yellow
            UcCoolCpOut.ConserveDefaultValue = False
            UcCoolCpOut.DefaultValue = "t/h"
            UcCoolCpOut.IgnoreComboBox = False
            UcCoolCpOut.Location = New System.Drawing.Point(324, 0)
            UcCoolCpOut.MaximumSize = New System.Drawing.Size(0, 21)
            UcCoolCpOut.MinimumSize = New System.Drawing.Size(60, 21)
            UcCoolCpOut.Name = "UcCoolCpOut"
            UcCoolCpOut.ReadOnly = False
            UcCoolCpOut.Size = New System.Drawing.Size(60, 21)
            UcCoolCpOut.TabIndex = 2
            UcCoolCpOut.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblXCpOut
            '
            lblXCpOut.AutoSize = True
            lblXCpOut.ImeMode = System.Windows.Forms.ImeMode.NoControl
            lblXCpOut.Location = New System.Drawing.Point(23, 3)
            lblXCpOut.Name = "lblXCpOut"
            lblXCpOut.Size = New System.Drawing.Size(39, 13)
            lblXCpOut.TabIndex = 57
            lblXCpOut.Text = "CP out"
            '
            'txtBaseCpOut
            '
            txtBaseCpOut.Location = New System.Drawing.Point(421, 0)
            txtBaseCpOut.Name = "txtBaseCpOut"
            txtBaseCpOut.Size = New System.Drawing.Size(152, 20)
            txtBaseCpOut.TabIndex = 0
            txtBaseCpOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'txtProposedCpOut
            '
            txtProposedCpOut.Location = New System.Drawing.Point(579, 0)
            txtProposedCpOut.Name = "txtProposedCpOut"
            txtProposedCpOut.Size = New System.Drawing.Size(152, 20)
            txtProposedCpOut.TabIndex = 1
            txtProposedCpOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'Panel76
            '
            Panel76.Controls.Add(cmdHelpFurnaceLoadHumidityOut)
            Panel76.Controls.Add(UcCoolHumidityOut)
            Panel76.Controls.Add(lblXHumidityOut)
            Panel76.Controls.Add(txtBaseHumidityOut)
            Panel76.Controls.Add(txtProposedHumidityOut)
            Panel76.Location = New System.Drawing.Point(2, 318)
            Panel76.Margin = New System.Windows.Forms.Padding(0)
            Panel76.Name = "Panel76"
            Panel76.Size = New System.Drawing.Size(751, 20)
            Panel76.TabIndex = 12
            '
            'cmdHelpFurnaceLoadHumidityOut
            '
            cmdHelpFurnaceLoadHumidityOut.BackColor = System.Drawing.Color.Transparent
        End Sub

#End Region

    End Class
End Namespace
