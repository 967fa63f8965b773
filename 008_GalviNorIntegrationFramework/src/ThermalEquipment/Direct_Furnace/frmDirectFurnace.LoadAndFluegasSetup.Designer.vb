Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.BaseFramework.View

Namespace ThermalEquipment.Direct_Furnace
    Partial Public Class frmDirectFurnace
        Inherits System.Windows.Forms.Form
        Implements IBoilerForm(Of DirectFurnace)
        Implements IForm ' Implements the common functions for all form
        Implements IMultiLangualForm 'Implement multilangage support 
        Implements IHelpForm 'Implement help form

        <DebuggerStepThrough()>
        Private Sub InitializeComponentPart4()
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDirectFurnace))
            Me.cmdHelpFurnaceLoadHumidityOut.Image = CType(resources.GetObject("cmdHelpFurnaceLoadHumidityOut.Image"), System.Drawing.Image)
            Me.cmdHelpFurnaceLoadHumidityOut.Location = New System.Drawing.Point(736, 4)
            Me.cmdHelpFurnaceLoadHumidityOut.Name = "cmdHelpFurnaceLoadHumidityOut"
            Me.cmdHelpFurnaceLoadHumidityOut.Size = New System.Drawing.Size(12, 12)
            Me.cmdHelpFurnaceLoadHumidityOut.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            Me.cmdHelpFurnaceLoadHumidityOut.TabIndex = 823
            Me.cmdHelpFurnaceLoadHumidityOut.TabStop = False
            '
            'UcCoolHumidityOut
            '
            Me.UcCoolHumidityOut.ColorTheme = GalviNor.Util.Form.ColorThemeType.Blue
            Me.UcCoolHumidityOut.ConserveDefaultValue = False
            Me.UcCoolHumidityOut.DefaultValue = "%"
            Me.UcCoolHumidityOut.IgnoreComboBox = False
            Me.UcCoolHumidityOut.Location = New System.Drawing.Point(324, 0)
            Me.UcCoolHumidityOut.MaximumSize = New System.Drawing.Size(0, 21)
            Me.UcCoolHumidityOut.MinimumSize = New System.Drawing.Size(60, 21)
            Me.UcCoolHumidityOut.Name = "UcCoolHumidityOut"
            Me.UcCoolHumidityOut.ReadOnly = False
            Me.UcCoolHumidityOut.Size = New System.Drawing.Size(60, 21)
            Me.UcCoolHumidityOut.TabIndex = 2
            Me.UcCoolHumidityOut.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblXHumidityOut
            '
            Me.lblXHumidityOut.AutoSize = True
            Me.lblXHumidityOut.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.lblXHumidityOut.Location = New System.Drawing.Point(23, 3)
            Me.lblXHumidityOut.Name = "lblXHumidityOut"
            Me.lblXHumidityOut.Size = New System.Drawing.Size(107, 13)
            Me.lblXHumidityOut.TabIndex = 57
            Me.lblXHumidityOut.Text = "Moisture content out"
            '
            'txtBaseHumidityOut
            '
            Me.txtBaseHumidityOut.Location = New System.Drawing.Point(421, 0)
            Me.txtBaseHumidityOut.Name = "txtBaseHumidityOut"
            Me.txtBaseHumidityOut.Size = New System.Drawing.Size(152, 20)
            Me.txtBaseHumidityOut.TabIndex = 0
            Me.txtBaseHumidityOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'txtProposedHumidityOut
            '
            Me.txtProposedHumidityOut.Location = New System.Drawing.Point(579, 0)
            Me.txtProposedHumidityOut.Name = "txtProposedHumidityOut"
            Me.txtProposedHumidityOut.Size = New System.Drawing.Size(152, 20)
            Me.txtProposedHumidityOut.TabIndex = 1
            Me.txtProposedHumidityOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'Panel69
            '
            Me.Panel69.Controls.Add(Me.cmdProposedFurnaceLoadPreheating)
            Me.Panel69.Controls.Add(Me.cmdBaseFurnaceLoadPreheating)
            Me.Panel69.Controls.Add(Me.cmdHelpFurnaceLoadPreheating)
            Me.Panel69.Controls.Add(Me.lblXPreheating)
            Me.Panel69.Location = New System.Drawing.Point(2, 246)
            Me.Panel69.Margin = New System.Windows.Forms.Padding(0)
            Me.Panel69.Name = "Panel69"
            Me.Panel69.Size = New System.Drawing.Size(751, 23)
            Me.Panel69.TabIndex = 9
            '
            'cmdProposedFurnaceLoadPreheating
            '
            Me.cmdProposedFurnaceLoadPreheating.Location = New System.Drawing.Point(579, 0)
            Me.cmdProposedFurnaceLoadPreheating.Name = "cmdProposedFurnaceLoadPreheating"
            Me.cmdProposedFurnaceLoadPreheating.Size = New System.Drawing.Size(152, 23)
            Me.cmdProposedFurnaceLoadPreheating.TabIndex = 826
            Me.cmdProposedFurnaceLoadPreheating.Text = "Furnace load preheating"
            Me.cmdProposedFurnaceLoadPreheating.UseVisualStyleBackColor = True
            '
            'cmdBaseFurnaceLoadPreheating
            '
            Me.cmdBaseFurnaceLoadPreheating.Location = New System.Drawing.Point(421, 0)
            Me.cmdBaseFurnaceLoadPreheating.Name = "cmdBaseFurnaceLoadPreheating"
            Me.cmdBaseFurnaceLoadPreheating.Size = New System.Drawing.Size(152, 23)
            Me.cmdBaseFurnaceLoadPreheating.TabIndex = 825
            Me.cmdBaseFurnaceLoadPreheating.Text = "Furnace Load preheating"
            Me.cmdBaseFurnaceLoadPreheating.UseVisualStyleBackColor = True
            '
            'cmdHelpFurnaceLoadPreheating
            '
            Me.cmdHelpFurnaceLoadPreheating.BackColor = System.Drawing.Color.Transparent
            Me.cmdHelpFurnaceLoadPreheating.Image = CType(resources.GetObject("cmdHelpFurnaceLoadPreheating.Image"), System.Drawing.Image)
            Me.cmdHelpFurnaceLoadPreheating.Location = New System.Drawing.Point(736, 5)
            Me.cmdHelpFurnaceLoadPreheating.Name = "cmdHelpFurnaceLoadPreheating"
            Me.cmdHelpFurnaceLoadPreheating.Size = New System.Drawing.Size(12, 12)
            Me.cmdHelpFurnaceLoadPreheating.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            Me.cmdHelpFurnaceLoadPreheating.TabIndex = 822
            Me.cmdHelpFurnaceLoadPreheating.TabStop = False
            '
            'lblXPreheating
            '
            Me.lblXPreheating.AutoSize = True
            Me.lblXPreheating.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.lblXPreheating.Location = New System.Drawing.Point(23, 4)
            Me.lblXPreheating.Name = "lblXPreheating"
            Me.lblXPreheating.Size = New System.Drawing.Size(59, 13)
            Me.lblXPreheating.TabIndex = 55
            Me.lblXPreheating.Text = "Preheating"
            '
            'Panel64
            '
            Me.Panel64.Controls.Add(Me.cmdHelpFurnaceLoadMaterialType)
            Me.Panel64.Controls.Add(Me.lblXMaterialType)
            Me.Panel64.Controls.Add(Me.cboBaseMaterialType)
            Me.Panel64.Controls.Add(Me.cboProposedMaterialType)
            Me.Panel64.Location = New System.Drawing.Point(2, 68)
            Me.Panel64.Margin = New System.Windows.Forms.Padding(0)
            Me.Panel64.Name = "Panel64"
            Me.Panel64.Size = New System.Drawing.Size(751, 21)
            Me.Panel64.TabIndex = 2
            '
            'cmdHelpFurnaceLoadMaterialType
            '
            Me.cmdHelpFurnaceLoadMaterialType.BackColor = System.Drawing.Color.Transparent
            Me.cmdHelpFurnaceLoadMaterialType.Image = CType(resources.GetObject("cmdHelpFurnaceLoadMaterialType.Image"), System.Drawing.Image)
            Me.cmdHelpFurnaceLoadMaterialType.Location = New System.Drawing.Point(736, 5)
            Me.cmdHelpFurnaceLoadMaterialType.Name = "cmdHelpFurnaceLoadMaterialType"
            Me.cmdHelpFurnaceLoadMaterialType.Size = New System.Drawing.Size(12, 12)
            Me.cmdHelpFurnaceLoadMaterialType.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            Me.cmdHelpFurnaceLoadMaterialType.TabIndex = 822
            Me.cmdHelpFurnaceLoadMaterialType.TabStop = False
            '
            'lblXMaterialType
            '
            Me.lblXMaterialType.AutoSize = True
            Me.lblXMaterialType.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.lblXMaterialType.Location = New System.Drawing.Point(23, 4)
            Me.lblXMaterialType.Name = "lblXMaterialType"
            Me.lblXMaterialType.Size = New System.Drawing.Size(70, 13)
            Me.lblXMaterialType.TabIndex = 55
            Me.lblXMaterialType.Text = "Material type"
            '
            'cboBaseMaterialType
            '
            Me.cboBaseMaterialType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cboBaseMaterialType.DropDownWidth = 152
            Me.cboBaseMaterialType.FormattingEnabled = True
            Me.cboBaseMaterialType.Location = New System.Drawing.Point(421, 0)
            Me.cboBaseMaterialType.Name = "cboBaseMaterialType"
            Me.cboBaseMaterialType.Size = New System.Drawing.Size(151, 21)
            Me.cboBaseMaterialType.TabIndex = 0
            '
            'cboProposedMaterialType
            '
            Me.cboProposedMaterialType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cboProposedMaterialType.DropDownWidth = 152
            Me.cboProposedMaterialType.FormattingEnabled = True
            Me.cboProposedMaterialType.Location = New System.Drawing.Point(579, 0)
            Me.cboProposedMaterialType.Name = "cboProposedMaterialType"
            Me.cboProposedMaterialType.Size = New System.Drawing.Size(151, 21)
            Me.cboProposedMaterialType.TabIndex = 1
            '
            'Panel67
            '
            Me.Panel67.Controls.Add(Me.cmdHelpFurnaceLoadFlowIn)
            Me.Panel67.Controls.Add(Me.UcCoolLoadFlowrateIn)
            Me.Panel67.Controls.Add(Me.lblXLoadFlowrateIn)
            Me.Panel67.Controls.Add(Me.txtBaseLoadFlowIn)
            Me.Panel67.Controls.Add(Me.txtProposedLoadFlowIn)
            Me.Panel67.Location = New System.Drawing.Point(2, 157)
            Me.Panel67.Margin = New System.Windows.Forms.Padding(0)
            Me.Panel67.Name = "Panel67"
            Me.Panel67.Size = New System.Drawing.Size(751, 20)
            Me.Panel67.TabIndex = 6
            '
            'cmdHelpFurnaceLoadFlowIn
            '
            Me.cmdHelpFurnaceLoadFlowIn.BackColor = System.Drawing.Color.Transparent
            Me.cmdHelpFurnaceLoadFlowIn.Image = CType(resources.GetObject("cmdHelpFurnaceLoadFlowIn.Image"), System.Drawing.Image)
            Me.cmdHelpFurnaceLoadFlowIn.Location = New System.Drawing.Point(736, 4)
            Me.cmdHelpFurnaceLoadFlowIn.Name = "cmdHelpFurnaceLoadFlowIn"
            Me.cmdHelpFurnaceLoadFlowIn.Size = New System.Drawing.Size(12, 12)
            Me.cmdHelpFurnaceLoadFlowIn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            Me.cmdHelpFurnaceLoadFlowIn.TabIndex = 823
            Me.cmdHelpFurnaceLoadFlowIn.TabStop = False
            '
            'UcCoolLoadFlowrateIn
            '
            Me.UcCoolLoadFlowrateIn.ColorTheme = GalviNor.Util.Form.ColorThemeType.Blue
            Me.UcCoolLoadFlowrateIn.ConserveDefaultValue = False
            Me.UcCoolLoadFlowrateIn.DefaultValue = "kg/s"
            Me.UcCoolLoadFlowrateIn.IgnoreComboBox = False
            Me.UcCoolLoadFlowrateIn.Location = New System.Drawing.Point(324, 0)
            Me.UcCoolLoadFlowrateIn.MaximumSize = New System.Drawing.Size(0, 21)
            Me.UcCoolLoadFlowrateIn.MinimumSize = New System.Drawing.Size(60, 21)
            Me.UcCoolLoadFlowrateIn.Name = "UcCoolLoadFlowrateIn"
            Me.UcCoolLoadFlowrateIn.ReadOnly = False
            Me.UcCoolLoadFlowrateIn.Size = New System.Drawing.Size(60, 21)
            Me.UcCoolLoadFlowrateIn.TabIndex = 2
            Me.UcCoolLoadFlowrateIn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblXLoadFlowrateIn
            '
            Me.lblXLoadFlowrateIn.AutoSize = True
            Me.lblXLoadFlowrateIn.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.lblXLoadFlowrateIn.Location = New System.Drawing.Point(23, 3)
            Me.lblXLoadFlowrateIn.Name = "lblXLoadFlowrateIn"
            Me.lblXLoadFlowrateIn.Size = New System.Drawing.Size(87, 13)
            Me.lblXLoadFlowrateIn.TabIndex = 57
            Me.lblXLoadFlowrateIn.Text = "Load flow rate in"
            '
            'txtBaseLoadFlowIn
            '
            Me.txtBaseLoadFlowIn.Location = New System.Drawing.Point(421, 0)
            Me.txtBaseLoadFlowIn.Name = "txtBaseLoadFlowIn"
            Me.txtBaseLoadFlowIn.Size = New System.Drawing.Size(152, 20)
            Me.txtBaseLoadFlowIn.TabIndex = 0
            Me.txtBaseLoadFlowIn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'txtProposedLoadFlowIn
            '
            Me.txtProposedLoadFlowIn.Location = New System.Drawing.Point(579, 0)
            Me.txtProposedLoadFlowIn.Name = "txtProposedLoadFlowIn"
            Me.txtProposedLoadFlowIn.Size = New System.Drawing.Size(152, 20)
            Me.txtProposedLoadFlowIn.TabIndex = 1
            Me.txtProposedLoadFlowIn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'Panel68
            '
            Me.Panel68.Controls.Add(Me.cmdHelpFurnaceLoadFlowOut)
            Me.Panel68.Controls.Add(Me.UcCoolLoadFlowrateOut)
            Me.Panel68.Controls.Add(Me.lblXLoadFlowrateOut)
            Me.Panel68.Controls.Add(Me.txtBaseLoadFlowOut)
            Me.Panel68.Controls.Add(Me.txtProposedLoadFlowOut)
            Me.Panel68.Location = New System.Drawing.Point(2, 272)
            Me.Panel68.Margin = New System.Windows.Forms.Padding(0)
            Me.Panel68.Name = "Panel68"
            Me.Panel68.Size = New System.Drawing.Size(751, 20)
            Me.Panel68.TabIndex = 7
            '
            'cmdHelpFurnaceLoadFlowOut
            '
            Me.cmdHelpFurnaceLoadFlowOut.BackColor = System.Drawing.Color.Transparent
            Me.cmdHelpFurnaceLoadFlowOut.Image = CType(resources.GetObject("cmdHelpFurnaceLoadFlowOut.Image"), System.Drawing.Image)
            Me.cmdHelpFurnaceLoadFlowOut.Location = New System.Drawing.Point(736, 4)
            Me.cmdHelpFurnaceLoadFlowOut.Name = "cmdHelpFurnaceLoadFlowOut"
            Me.cmdHelpFurnaceLoadFlowOut.Size = New System.Drawing.Size(12, 12)
            Me.cmdHelpFurnaceLoadFlowOut.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            Me.cmdHelpFurnaceLoadFlowOut.TabIndex = 823
            Me.cmdHelpFurnaceLoadFlowOut.TabStop = False
            '
            'UcCoolLoadFlowrateOut
            '
            Me.UcCoolLoadFlowrateOut.ColorTheme = GalviNor.Util.Form.ColorThemeType.Blue
            Me.UcCoolLoadFlowrateOut.ConserveDefaultValue = False
            Me.UcCoolLoadFlowrateOut.DefaultValue = "kg/s"
            Me.UcCoolLoadFlowrateOut.IgnoreComboBox = False
            Me.UcCoolLoadFlowrateOut.Location = New System.Drawing.Point(324, 0)
            Me.UcCoolLoadFlowrateOut.MaximumSize = New System.Drawing.Size(0, 21)
            Me.UcCoolLoadFlowrateOut.MinimumSize = New System.Drawing.Size(60, 21)
            Me.UcCoolLoadFlowrateOut.Name = "UcCoolLoadFlowrateOut"
            Me.UcCoolLoadFlowrateOut.ReadOnly = False
            Me.UcCoolLoadFlowrateOut.Size = New System.Drawing.Size(60, 21)
            Me.UcCoolLoadFlowrateOut.TabIndex = 2
            Me.UcCoolLoadFlowrateOut.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblXLoadFlowrateOut
            '
            Me.lblXLoadFlowrateOut.AutoSize = True
            Me.lblXLoadFlowrateOut.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.lblXLoadFlowrateOut.Location = New System.Drawing.Point(23, 3)
            Me.lblXLoadFlowrateOut.Name = "lblXLoadFlowrateOut"
            Me.lblXLoadFlowrateOut.Size = New System.Drawing.Size(95, 13)
            Me.lblXLoadFlowrateOut.TabIndex = 57
            Me.lblXLoadFlowrateOut.Text = "Load flow rate out"
            '
            'txtBaseLoadFlowOut
            '
            Me.txtBaseLoadFlowOut.Location = New System.Drawing.Point(421, 0)
            Me.txtBaseLoadFlowOut.Name = "txtBaseLoadFlowOut"
            Me.txtBaseLoadFlowOut.Size = New System.Drawing.Size(152, 20)
            Me.txtBaseLoadFlowOut.TabIndex = 0
            Me.txtBaseLoadFlowOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'txtProposedLoadFlowOut
            '
            Me.txtProposedLoadFlowOut.Location = New System.Drawing.Point(579, 0)
            Me.txtProposedLoadFlowOut.Name = "txtProposedLoadFlowOut"
            Me.txtProposedLoadFlowOut.Size = New System.Drawing.Size(152, 20)
            Me.txtProposedLoadFlowOut.TabIndex = 1
            Me.txtProposedLoadFlowOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'Panel71
            '
            Me.Panel71.Controls.Add(Me.chkProposedIsFusing)
            Me.Panel71.Controls.Add(Me.chkBaseIsFusing)
            Me.Panel71.Controls.Add(Me.cmdHelpFurnaceLoadIsFusing)
            Me.Panel71.Controls.Add(Me.lblXIsFusing)
            Me.Panel71.Location = New System.Drawing.Point(2, 90)
            Me.Panel71.Margin = New System.Windows.Forms.Padding(0)
            Me.Panel71.Name = "Panel71"
            Me.Panel71.Size = New System.Drawing.Size(751, 20)
            Me.Panel71.TabIndex = 3
            '
            'chkProposedIsFusing
            '
            Me.chkProposedIsFusing.AutoSize = True
            Me.chkProposedIsFusing.Location = New System.Drawing.Point(648, 3)
            Me.chkProposedIsFusing.Name = "chkProposedIsFusing"
            Me.chkProposedIsFusing.Size = New System.Drawing.Size(15, 14)
            Me.chkProposedIsFusing.TabIndex = 1
            Me.chkProposedIsFusing.UseVisualStyleBackColor = True
            '
            'chkBaseIsFusing
            '
            Me.chkBaseIsFusing.AutoSize = True
            Me.chkBaseIsFusing.Location = New System.Drawing.Point(490, 3)
            Me.chkBaseIsFusing.Name = "chkBaseIsFusing"
            Me.chkBaseIsFusing.Size = New System.Drawing.Size(15, 14)
            Me.chkBaseIsFusing.TabIndex = 0
            Me.chkBaseIsFusing.UseVisualStyleBackColor = True
            '
            'cmdHelpFurnaceLoadIsFusing
            '
            Me.cmdHelpFurnaceLoadIsFusing.BackColor = System.Drawing.Color.Transparent
            Me.cmdHelpFurnaceLoadIsFusing.Image = CType(resources.GetObject("cmdHelpFurnaceLoadIsFusing.Image"), System.Drawing.Image)
            Me.cmdHelpFurnaceLoadIsFusing.Location = New System.Drawing.Point(736, 4)
            Me.cmdHelpFurnaceLoadIsFusing.Name = "cmdHelpFurnaceLoadIsFusing"
            Me.cmdHelpFurnaceLoadIsFusing.Size = New System.Drawing.Size(12, 12)
            Me.cmdHelpFurnaceLoadIsFusing.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            Me.cmdHelpFurnaceLoadIsFusing.TabIndex = 823
            Me.cmdHelpFurnaceLoadIsFusing.TabStop = False
            '
            'lblXIsFusing
            '
            Me.lblXIsFusing.AutoSize = True
            Me.lblXIsFusing.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.lblXIsFusing.Location = New System.Drawing.Point(23, 3)
            Me.lblXIsFusing.Name = "lblXIsFusing"
            Me.lblXIsFusing.Size = New System.Drawing.Size(38, 13)
            Me.lblXIsFusing.TabIndex = 57
            Me.lblXIsFusing.Text = "Fusing"
            '
            'Panel72
            '
            Me.Panel72.Controls.Add(Me.cmdHelpFurnaceLoadFusingLatentHeat)
            Me.Panel72.Controls.Add(Me.UcCoolFusingLatentHeat)
            Me.Panel72.Controls.Add(Me.lblXFusingLatentHeat)
            Me.Panel72.Controls.Add(Me.txtBaseFusingLatentHeat)
            Me.Panel72.Controls.Add(Me.txtProposedFusingLatentHeat)
            Me.Panel72.Location = New System.Drawing.Point(2, 134)
            Me.Panel72.Margin = New System.Windows.Forms.Padding(0)
            Me.Panel72.Name = "Panel72"
            Me.Panel72.Size = New System.Drawing.Size(751, 20)
            Me.Panel72.TabIndex = 4
            '
            'cmdHelpFurnaceLoadFusingLatentHeat
            '
            Me.cmdHelpFurnaceLoadFusingLatentHeat.BackColor = System.Drawing.Color.Transparent
            Me.cmdHelpFurnaceLoadFusingLatentHeat.Image = CType(resources.GetObject("cmdHelpFurnaceLoadFusingLatentHeat.Image"), System.Drawing.Image)
            Me.cmdHelpFurnaceLoadFusingLatentHeat.Location = New System.Drawing.Point(736, 4)
            Me.cmdHelpFurnaceLoadFusingLatentHeat.Name = "cmdHelpFurnaceLoadFusingLatentHeat"
            Me.cmdHelpFurnaceLoadFusingLatentHeat.Size = New System.Drawing.Size(12, 12)
            Me.cmdHelpFurnaceLoadFusingLatentHeat.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            Me.cmdHelpFurnaceLoadFusingLatentHeat.TabIndex = 823
            Me.cmdHelpFurnaceLoadFusingLatentHeat.TabStop = False
            '
            'UcCoolFusingLatentHeat
            '
            Me.UcCoolFusingLatentHeat.ColorTheme = GalviNor.Util.Form.ColorThemeType.Blue
            Me.UcCoolFusingLatentHeat.ConserveDefaultValue = False
            Me.UcCoolFusingLatentHeat.DefaultValue = "kJ/kg"
            Me.UcCoolFusingLatentHeat.IgnoreComboBox = False
            Me.UcCoolFusingLatentHeat.Location = New System.Drawing.Point(324, 0)
            Me.UcCoolFusingLatentHeat.MaximumSize = New System.Drawing.Size(0, 21)
            Me.UcCoolFusingLatentHeat.MinimumSize = New System.Drawing.Size(60, 21)
            Me.UcCoolFusingLatentHeat.Name = "UcCoolFusingLatentHeat"
            Me.UcCoolFusingLatentHeat.ReadOnly = False
            Me.UcCoolFusingLatentHeat.Size = New System.Drawing.Size(60, 21)
            Me.UcCoolFusingLatentHeat.TabIndex = 2
            Me.UcCoolFusingLatentHeat.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblXFusingLatentHeat
            '
            Me.lblXFusingLatentHeat.AutoSize = True
            Me.lblXFusingLatentHeat.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.lblXFusingLatentHeat.Location = New System.Drawing.Point(23, 3)
            Me.lblXFusingLatentHeat.Name = "lblXFusingLatentHeat"
            Me.lblXFusingLatentHeat.Size = New System.Drawing.Size(94, 13)
            Me.lblXFusingLatentHeat.TabIndex = 57
            Me.lblXFusingLatentHeat.Text = "Fusing latent heat"
            '
            'txtBaseFusingLatentHeat
            '
            Me.txtBaseFusingLatentHeat.Location = New System.Drawing.Point(421, 0)
            Me.txtBaseFusingLatentHeat.Name = "txtBaseFusingLatentHeat"
            Me.txtBaseFusingLatentHeat.Size = New System.Drawing.Size(152, 20)
            Me.txtBaseFusingLatentHeat.TabIndex = 0
            Me.txtBaseFusingLatentHeat.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'txtProposedFusingLatentHeat
            '
            Me.txtProposedFusingLatentHeat.Location = New System.Drawing.Point(579, 0)
            Me.txtProposedFusingLatentHeat.Name = "txtProposedFusingLatentHeat"
            Me.txtProposedFusingLatentHeat.Size = New System.Drawing.Size(152, 20)
            Me.txtProposedFusingLatentHeat.TabIndex = 1
            Me.txtProposedFusingLatentHeat.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'Panel73
            '
            Me.Panel73.Controls.Add(Me.lblXXMaterialDescription)
            Me.Panel73.Location = New System.Drawing.Point(2, 23)
            Me.Panel73.Margin = New System.Windows.Forms.Padding(0)
            Me.Panel73.Name = "Panel73"
            Me.Panel73.Size = New System.Drawing.Size(751, 20)
            Me.Panel73.TabIndex = 0
            '
            'lblXXMaterialDescription
            '
            Me.lblXXMaterialDescription.AutoSize = True
            Me.lblXXMaterialDescription.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
            Me.lblXXMaterialDescription.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.lblXXMaterialDescription.Location = New System.Drawing.Point(23, 3)
            Me.lblXXMaterialDescription.Name = "lblXXMaterialDescription"
            Me.lblXXMaterialDescription.Size = New System.Drawing.Size(120, 13)
            Me.lblXXMaterialDescription.TabIndex = 57
            Me.lblXXMaterialDescription.Text = "Material description"
            '
            'Panel74
            '
            Me.Panel74.Controls.Add(Me.cmdHelpFurnaceLoadMaterialDescription)
            Me.Panel74.Controls.Add(Me.lblXMaterialDescription)
            Me.Panel74.Controls.Add(Me.txtBaseMaterialDescription)
            Me.Panel74.Controls.Add(Me.txtProposedMaterialDescription)
            Me.Panel74.Location = New System.Drawing.Point(2, 46)
            Me.Panel74.Margin = New System.Windows.Forms.Padding(0)
            Me.Panel74.Name = "Panel74"
            Me.Panel74.Size = New System.Drawing.Size(751, 20)
            Me.Panel74.TabIndex = 1
            '
            'cmdHelpFurnaceLoadMaterialDescription
            '
            Me.cmdHelpFurnaceLoadMaterialDescription.BackColor = System.Drawing.Color.Transparent
            Me.cmdHelpFurnaceLoadMaterialDescription.Image = My.Resources.ImagesIcone.help_12x12px
            Me.cmdHelpFurnaceLoadMaterialDescription.Location = New System.Drawing.Point(736, 4)
            Me.cmdHelpFurnaceLoadMaterialDescription.Name = "cmdHelpFurnaceLoadMaterialDescription"
            Me.cmdHelpFurnaceLoadMaterialDescription.Size = New System.Drawing.Size(12, 12)
            Me.cmdHelpFurnaceLoadMaterialDescription.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            Me.cmdHelpFurnaceLoadMaterialDescription.TabIndex = 823
            Me.cmdHelpFurnaceLoadMaterialDescription.TabStop = False
            '
            'lblXMaterialDescription
            '
            Me.lblXMaterialDescription.AutoSize = True
            Me.lblXMaterialDescription.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.lblXMaterialDescription.Location = New System.Drawing.Point(23, 3)
            Me.lblXMaterialDescription.Name = "lblXMaterialDescription"
            Me.lblXMaterialDescription.Size = New System.Drawing.Size(100, 13)
            Me.lblXMaterialDescription.TabIndex = 57
            Me.lblXMaterialDescription.Text = "Material description"
            '
            'txtBaseMaterialDescription
            '
            Me.txtBaseMaterialDescription.Location = New System.Drawing.Point(421, 0)
            Me.txtBaseMaterialDescription.Name = "txtBaseMaterialDescription"
            Me.txtBaseMaterialDescription.Size = New System.Drawing.Size(152, 20)
            Me.txtBaseMaterialDescription.TabIndex = 0
            Me.txtBaseMaterialDescription.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'txtProposedMaterialDescription
            '
            Me.txtProposedMaterialDescription.Location = New System.Drawing.Point(579, 0)
            Me.txtProposedMaterialDescription.Name = "txtProposedMaterialDescription"
            Me.txtProposedMaterialDescription.Size = New System.Drawing.Size(152, 20)
            Me.txtProposedMaterialDescription.TabIndex = 1
            Me.txtProposedMaterialDescription.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'Losses
            '
            Me.Losses.AutoScroll = True
            Me.Losses.Controls.Add(Me.FlowLayoutPanelLosses)
            Me.Losses.Location = New System.Drawing.Point(4, 22)
            Me.Losses.Name = "Losses"
            Me.Losses.Size = New System.Drawing.Size(792, 540)
            Me.Losses.TabIndex = 17
            Me.Losses.Text = "Losses"
            Me.Losses.UseVisualStyleBackColor = True
            '
            'FlowLayoutPanelLosses
            '
            Me.FlowLayoutPanelLosses.AutoSize = True
            Me.FlowLayoutPanelLosses.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.FlowLayoutPanelLosses.Controls.Add(Me.UcCollapsiblePanelFluegas)
            Me.FlowLayoutPanelLosses.Controls.Add(Me.UcCollapsiblePanelWalls)
            Me.FlowLayoutPanelLosses.Controls.Add(Me.UcCollapsiblePanelCoolingCircuit)
            Me.FlowLayoutPanelLosses.Controls.Add(Me.UcCollapsiblePanelOpenings)
            Me.FlowLayoutPanelLosses.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
            Me.FlowLayoutPanelLosses.Location = New System.Drawing.Point(0, 3)
            Me.FlowLayoutPanelLosses.Name = "FlowLayoutPanelLosses"
            Me.FlowLayoutPanelLosses.Size = New System.Drawing.Size(773, 2982)
            Me.FlowLayoutPanelLosses.TabIndex = 5
            '
            'UcCollapsiblePanelFluegas
            '
            Me.UcCollapsiblePanelFluegas.BackColor = System.Drawing.SystemColors.Control
            Me.UcCollapsiblePanelFluegas.BackColor2 = System.Drawing.SystemColors.Control
            Me.UcCollapsiblePanelFluegas.BorderColor = System.Drawing.SystemColors.ControlDarkDark
            Me.UcCollapsiblePanelFluegas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.UcCollapsiblePanelFluegas.CalculateDPIOffSet = False
            Me.UcCollapsiblePanelFluegas.CanCopyImage = True
            Me.UcCollapsiblePanelFluegas.Controls.Add(Me.Panel8)
            Me.UcCollapsiblePanelFluegas.Controls.Add(Me.lblXLosses)
            Me.UcCollapsiblePanelFluegas.Controls.Add(Me.Panel7)
            Me.UcCollapsiblePanelFluegas.Controls.Add(Me.Panel4)
            Me.UcCollapsiblePanelFluegas.Controls.Add(Me.Panel5)
            Me.UcCollapsiblePanelFluegas.Controls.Add(Me.lblXFlueGasCompositionHeader)
            Me.UcCollapsiblePanelFluegas.Controls.Add(Me.Panel289)
            Me.UcCollapsiblePanelFluegas.Controls.Add(Me.Panel288)
            Me.UcCollapsiblePanelFluegas.Controls.Add(Me.Panel284)
            Me.UcCollapsiblePanelFluegas.Controls.Add(Me.Panel286)
            Me.UcCollapsiblePanelFluegas.Controls.Add(Me.Panel285)
            Me.UcCollapsiblePanelFluegas.Controls.Add(Me.Panel283)
            Me.UcCollapsiblePanelFluegas.Curvature = 10
            Me.UcCollapsiblePanelFluegas.CurveMode = CType(3, CustomPanelControl.CornerCurveMode)
            Me.UcCollapsiblePanelFluegas.Font = New System.Drawing.Font("Tahoma", 8.0!)
            Me.UcCollapsiblePanelFluegas.GradientMode = CustomPanelControl.LinearGradientMode.ForwardDiagonal
            Me.UcCollapsiblePanelFluegas.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
            Me.UcCollapsiblePanelFluegas.HeaderBackColor2 = System.Drawing.SystemColors.Control
            Me.UcCollapsiblePanelFluegas.HeaderCol1 = "Unit"
            Me.UcCollapsiblePanelFluegas.HeaderCol2 = "Base Case"
            Me.UcCollapsiblePanelFluegas.HeaderCol3 = "Proposed Case"
            Me.UcCollapsiblePanelFluegas.HeaderCol4 = ""
            Me.UcCollapsiblePanelFluegas.HeaderForeColor = System.Drawing.Color.White
            Me.UcCollapsiblePanelFluegas.HeaderHeight = 20
            Me.UcCollapsiblePanelFluegas.HeaderIcon = My.Resources.ImagesEquipment.Four_16x16
            Me.UcCollapsiblePanelFluegas.HeaderTitle = "Flue gas"
            Me.UcCollapsiblePanelFluegas.IsCollapisble = True
            Me.UcCollapsiblePanelFluegas.IsExpanded = True
            Me.UcCollapsiblePanelFluegas.Location = New System.Drawing.Point(3, 3)
            Me.UcCollapsiblePanelFluegas.MarginCol1 = 343
            Me.UcCollapsiblePanelFluegas.MarginCol2 = 472
            Me.UcCollapsiblePanelFluegas.MarginCol3 = 621
            Me.UcCollapsiblePanelFluegas.MarginCol4 = 700
            Me.UcCollapsiblePanelFluegas.MarginTitle = 24
            Me.UcCollapsiblePanelFluegas.Name = "UcCollapsiblePanelFluegas"
            Me.UcCollapsiblePanelFluegas.ShowHelp = False
            Me.UcCollapsiblePanelFluegas.ShowMaximize = False
            Me.UcCollapsiblePanelFluegas.Size = New System.Drawing.Size(767, 298)
            Me.UcCollapsiblePanelFluegas.TabIndex = 11
            '
            'Panel8
            '
            Me.Panel8.Controls.Add(Me.cmdHelpFluegasLosses)
            Me.Panel8.Controls.Add(Me.ucCoolFluegasesHeatLosses)
            Me.Panel8.Controls.Add(Me.lblXFluegasesHeatLosses)
            Me.Panel8.Controls.Add(Me.txtBaseFluegasesHeatLosses)
            Me.Panel8.Controls.Add(Me.txtProposedFluegasesHeatLosses)
            Me.Panel8.Location = New System.Drawing.Point(2, 226)
            Me.Panel8.Margin = New System.Windows.Forms.Padding(0)
            Me.Panel8.Name = "Panel8"
            Me.Panel8.Size = New System.Drawing.Size(751, 20)
            Me.Panel8.TabIndex = 801
            '
            'cmdHelpFluegasLosses
            '
            Me.cmdHelpFluegasLosses.BackColor = System.Drawing.Color.Transparent
            Me.cmdHelpFluegasLosses.Image = CType(resources.GetObject("cmdHelpFluegasLosses.Image"), System.Drawing.Image)
            Me.cmdHelpFluegasLosses.Location = New System.Drawing.Point(735, 4)
            Me.cmdHelpFluegasLosses.Name = "cmdHelpFluegasLosses"
            Me.cmdHelpFluegasLosses.Size = New System.Drawing.Size(12, 12)
            Me.cmdHelpFluegasLosses.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            Me.cmdHelpFluegasLosses.TabIndex = 823
            Me.cmdHelpFluegasLosses.TabStop = False
            '
            'ucCoolFluegasesHeatLosses
            '
            Me.ucCoolFluegasesHeatLosses.ColorTheme = GalviNor.Util.Form.ColorThemeType.Blue
            Me.ucCoolFluegasesHeatLosses.ConserveDefaultValue = False
            Me.ucCoolFluegasesHeatLosses.DefaultValue = "%"
            Me.ucCoolFluegasesHeatLosses.IgnoreComboBox = False
            Me.ucCoolFluegasesHeatLosses.Location = New System.Drawing.Point(324, 0)
            Me.ucCoolFluegasesHeatLosses.MaximumSize = New System.Drawing.Size(0, 21)
            Me.ucCoolFluegasesHeatLosses.MinimumSize = New System.Drawing.Size(60, 21)
            Me.ucCoolFluegasesHeatLosses.Name = "ucCoolFluegasesHeatLosses"
            Me.ucCoolFluegasesHeatLosses.ReadOnly = False
            Me.ucCoolFluegasesHeatLosses.Size = New System.Drawing.Size(60, 21)
            Me.ucCoolFluegasesHeatLosses.TabIndex = 2
            Me.ucCoolFluegasesHeatLosses.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblXFluegasesHeatLosses
            '
            Me.lblXFluegasesHeatLosses.AutoSize = True
            Me.lblXFluegasesHeatLosses.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.lblXFluegasesHeatLosses.Location = New System.Drawing.Point(23, 3)
            Me.lblXFluegasesHeatLosses.Name = "lblXFluegasesHeatLosses"
            Me.lblXFluegasesHeatLosses.Size = New System.Drawing.Size(62, 13)
            Me.lblXFluegasesHeatLosses.TabIndex = 57
            Me.lblXFluegasesHeatLosses.Text = "Heat losses"
            '
            'txtBaseFluegasesHeatLosses
            '
            Me.txtBaseFluegasesHeatLosses.Enabled = False
            Me.txtBaseFluegasesHeatLosses.Location = New System.Drawing.Point(421, 0)
            Me.txtBaseFluegasesHeatLosses.Name = "txtBaseFluegasesHeatLosses"
            Me.txtBaseFluegasesHeatLosses.Size = New System.Drawing.Size(152, 20)
            Me.txtBaseFluegasesHeatLosses.TabIndex = 0
            Me.txtBaseFluegasesHeatLosses.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'txtProposedFluegasesHeatLosses
            '
            Me.txtProposedFluegasesHeatLosses.Enabled = False
            Me.txtProposedFluegasesHeatLosses.Location = New System.Drawing.Point(579, 0)
            Me.txtProposedFluegasesHeatLosses.Name = "txtProposedFluegasesHeatLosses"
            Me.txtProposedFluegasesHeatLosses.Size = New System.Drawing.Size(152, 20)
            Me.txtProposedFluegasesHeatLosses.TabIndex = 1
            Me.txtProposedFluegasesHeatLosses.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'lblXLosses
            '
            Me.lblXLosses.AutoSize = True
            Me.lblXLosses.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblXLosses.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.lblXLosses.Location = New System.Drawing.Point(6, 185)
            Me.lblXLosses.Name = "lblXLosses"
            Me.lblXLosses.Size = New System.Drawing.Size(45, 13)
            Me.lblXLosses.TabIndex = 799
            Me.lblXLosses.Text = "Losses"
            '
            'Panel7
            '
            Me.Panel7.Controls.Add(Me.cmdHelpH2Losses)
            Me.Panel7.Controls.Add(Me.UcCoolFluegasesH2Losses)
            Me.Panel7.Controls.Add(Me.lblXLossesH2)
            Me.Panel7.Controls.Add(Me.txtBaseFluegasH2Losses)
            Me.Panel7.Controls.Add(Me.txtProposedFluegasH2Losses)
            Me.Panel7.Location = New System.Drawing.Point(2, 274)
            Me.Panel7.Margin = New System.Windows.Forms.Padding(0)
            Me.Panel7.Name = "Panel7"
            Me.Panel7.Size = New System.Drawing.Size(751, 20)
            Me.Panel7.TabIndex = 798
            '
            'cmdHelpH2Losses
            '
            Me.cmdHelpH2Losses.BackColor = System.Drawing.Color.Transparent
            Me.cmdHelpH2Losses.Image = CType(resources.GetObject("cmdHelpH2Losses.Image"), System.Drawing.Image)
            Me.cmdHelpH2Losses.Location = New System.Drawing.Point(735, 4)
            Me.cmdHelpH2Losses.Name = "cmdHelpH2Losses"
            Me.cmdHelpH2Losses.Size = New System.Drawing.Size(12, 12)
            Me.cmdHelpH2Losses.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            Me.cmdHelpH2Losses.TabIndex = 823
            Me.cmdHelpH2Losses.TabStop = False
            '
            'UcCoolFluegasesH2Losses
            '
            Me.UcCoolFluegasesH2Losses.ColorTheme = GalviNor.Util.Form.ColorThemeType.Blue
            Me.UcCoolFluegasesH2Losses.ConserveDefaultValue = False
            Me.UcCoolFluegasesH2Losses.DefaultValue = "%"
            Me.UcCoolFluegasesH2Losses.IgnoreComboBox = False
            Me.UcCoolFluegasesH2Losses.Location = New System.Drawing.Point(324, 0)
            Me.UcCoolFluegasesH2Losses.MaximumSize = New System.Drawing.Size(0, 21)
            Me.UcCoolFluegasesH2Losses.MinimumSize = New System.Drawing.Size(60, 21)
            Me.UcCoolFluegasesH2Losses.Name = "UcCoolFluegasesH2Losses"
            Me.UcCoolFluegasesH2Losses.ReadOnly = False
            Me.UcCoolFluegasesH2Losses.Size = New System.Drawing.Size(60, 21)
            Me.UcCoolFluegasesH2Losses.TabIndex = 2
            Me.UcCoolFluegasesH2Losses.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblXLossesH2
            '
            Me.lblXLossesH2.AutoSize = True
            Me.lblXLossesH2.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.lblXLossesH2.Location = New System.Drawing.Point(23, 3)
            Me.lblXLossesH2.Name = "lblXLossesH2"
            Me.lblXLossesH2.Size = New System.Drawing.Size(52, 13)
            Me.lblXLossesH2.TabIndex = 57
            Me.lblXLossesH2.Text = "H2 losses"
            '
            'txtBaseFluegasH2Losses
            '
            Me.txtBaseFluegasH2Losses.Enabled = False
            Me.txtBaseFluegasH2Losses.Location = New System.Drawing.Point(421, 0)
            Me.txtBaseFluegasH2Losses.Name = "txtBaseFluegasH2Losses"
            Me.txtBaseFluegasH2Losses.Size = New System.Drawing.Size(152, 20)
            Me.txtBaseFluegasH2Losses.TabIndex = 0
            Me.txtBaseFluegasH2Losses.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'txtProposedFluegasH2Losses
            '
            Me.txtProposedFluegasH2Losses.Enabled = False
            Me.txtProposedFluegasH2Losses.Location = New System.Drawing.Point(579, 0)
            Me.txtProposedFluegasH2Losses.Name = "txtProposedFluegasH2Losses"
            Me.txtProposedFluegasH2Losses.Size = New System.Drawing.Size(152, 20)
            Me.txtProposedFluegasH2Losses.TabIndex = 1
            Me.txtProposedFluegasH2Losses.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'Panel4
            '
            Me.Panel4.Controls.Add(Me.cmdHelpCOLosses)
            Me.Panel4.Controls.Add(Me.UcCoolFluegasesCOLosses)
            Me.Panel4.Controls.Add(Me.lblXLossesCO)
            Me.Panel4.Controls.Add(Me.txtBaseFluegasCOLosses)
            Me.Panel4.Controls.Add(Me.txtProposedFluegasCOLosses)
            Me.Panel4.Location = New System.Drawing.Point(2, 250)
            Me.Panel4.Margin = New System.Windows.Forms.Padding(0)
            Me.Panel4.Name = "Panel4"
            Me.Panel4.Size = New System.Drawing.Size(751, 20)
            Me.Panel4.TabIndex = 797
            '
            'cmdHelpCOLosses
            '
            Me.cmdHelpCOLosses.BackColor = System.Drawing.Color.Transparent
            Me.cmdHelpCOLosses.Image = CType(resources.GetObject("cmdHelpCOLosses.Image"), System.Drawing.Image)
            Me.cmdHelpCOLosses.Location = New System.Drawing.Point(735, 4)
            Me.cmdHelpCOLosses.Name = "cmdHelpCOLosses"
            Me.cmdHelpCOLosses.Size = New System.Drawing.Size(12, 12)
            Me.cmdHelpCOLosses.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            Me.cmdHelpCOLosses.TabIndex = 823
            Me.cmdHelpCOLosses.TabStop = False
            '
            'UcCoolFluegasesCOLosses
            '
            Me.UcCoolFluegasesCOLosses.ColorTheme = GalviNor.Util.Form.ColorThemeType.Blue
            Me.UcCoolFluegasesCOLosses.ConserveDefaultValue = False
            Me.UcCoolFluegasesCOLosses.DefaultValue = "%"
            Me.UcCoolFluegasesCOLosses.IgnoreComboBox = False
            Me.UcCoolFluegasesCOLosses.Location = New System.Drawing.Point(324, 0)
            Me.UcCoolFluegasesCOLosses.MaximumSize = New System.Drawing.Size(0, 21)
            Me.UcCoolFluegasesCOLosses.MinimumSize = New System.Drawing.Size(60, 21)
            Me.UcCoolFluegasesCOLosses.Name = "UcCoolFluegasesCOLosses"
            Me.UcCoolFluegasesCOLosses.ReadOnly = False
            Me.UcCoolFluegasesCOLosses.Size = New System.Drawing.Size(60, 21)
            Me.UcCoolFluegasesCOLosses.TabIndex = 2
            Me.UcCoolFluegasesCOLosses.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblXLossesCO
            '
            Me.lblXLossesCO.AutoSize = True
            Me.lblXLossesCO.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.lblXLossesCO.Location = New System.Drawing.Point(23, 3)
            Me.lblXLossesCO.Name = "lblXLossesCO"
            Me.lblXLossesCO.Size = New System.Drawing.Size(54, 13)
            Me.lblXLossesCO.TabIndex = 57
            Me.lblXLossesCO.Text = "CO losses"
            '
            'txtBaseFluegasCOLosses
            '
            Me.txtBaseFluegasCOLosses.Enabled = False
            Me.txtBaseFluegasCOLosses.Location = New System.Drawing.Point(421, 0)
            Me.txtBaseFluegasCOLosses.Name = "txtBaseFluegasCOLosses"
            Me.txtBaseFluegasCOLosses.Size = New System.Drawing.Size(152, 20)
            Me.txtBaseFluegasCOLosses.TabIndex = 0
            Me.txtBaseFluegasCOLosses.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'txtProposedFluegasCOLosses
            '
            Me.txtProposedFluegasCOLosses.Enabled = False
            Me.txtProposedFluegasCOLosses.Location = New System.Drawing.Point(579, 0)
            Me.txtProposedFluegasCOLosses.Name = "txtProposedFluegasCOLosses"
            Me.txtProposedFluegasCOLosses.Size = New System.Drawing.Size(152, 20)
            Me.txtProposedFluegasCOLosses.TabIndex = 1
            Me.txtProposedFluegasCOLosses.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'Panel5
            '
            Me.Panel5.Controls.Add(Me.cmdHelpTotalLosses)
            Me.Panel5.Controls.Add(Me.UcCoolFluegasesTotalLosses)
            Me.Panel5.Controls.Add(Me.lblXLossesTotal)
            Me.Panel5.Controls.Add(Me.txtBaseFluegasTotalLosses)
            Me.Panel5.Controls.Add(Me.txtProposedFluegasTotalLosses)
            Me.Panel5.Location = New System.Drawing.Point(2, 203)
            Me.Panel5.Margin = New System.Windows.Forms.Padding(0)
            Me.Panel5.Name = "Panel5"
            Me.Panel5.Size = New System.Drawing.Size(751, 20)
            Me.Panel5.TabIndex = 796
            '
            'cmdHelpTotalLosses
            '
            Me.cmdHelpTotalLosses.BackColor = System.Drawing.Color.Transparent
            Me.cmdHelpTotalLosses.Image = CType(resources.GetObject("cmdHelpTotalLosses.Image"), System.Drawing.Image)
            Me.cmdHelpTotalLosses.Location = New System.Drawing.Point(735, 4)
            Me.cmdHelpTotalLosses.Name = "cmdHelpTotalLosses"
            Me.cmdHelpTotalLosses.Size = New System.Drawing.Size(12, 12)
            Me.cmdHelpTotalLosses.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            Me.cmdHelpTotalLosses.TabIndex = 823
            Me.cmdHelpTotalLosses.TabStop = False
            '
            'UcCoolFluegasesTotalLosses
            '
            Me.UcCoolFluegasesTotalLosses.ColorTheme = GalviNor.Util.Form.ColorThemeType.Blue
            Me.UcCoolFluegasesTotalLosses.ConserveDefaultValue = False
            Me.UcCoolFluegasesTotalLosses.DefaultValue = "%"
            Me.UcCoolFluegasesTotalLosses.IgnoreComboBox = False
            Me.UcCoolFluegasesTotalLosses.Location = New System.Drawing.Point(324, 0)
            Me.UcCoolFluegasesTotalLosses.MaximumSize = New System.Drawing.Size(0, 21)
            Me.UcCoolFluegasesTotalLosses.MinimumSize = New System.Drawing.Size(60, 21)
            Me.UcCoolFluegasesTotalLosses.Name = "UcCoolFluegasesTotalLosses"
            Me.UcCoolFluegasesTotalLosses.ReadOnly = False
            Me.UcCoolFluegasesTotalLosses.Size = New System.Drawing.Size(60, 21)
            Me.UcCoolFluegasesTotalLosses.TabIndex = 2
            Me.UcCoolFluegasesTotalLosses.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblXLossesTotal
            '
            Me.lblXLossesTotal.AutoSize = True
            Me.lblXLossesTotal.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.lblXLossesTotal.Location = New System.Drawing.Point(23, 3)
            Me.lblXLossesTotal.Name = "lblXLossesTotal"
            Me.lblXLossesTotal.Size = New System.Drawing.Size(63, 13)
            Me.lblXLossesTotal.TabIndex = 57
            Me.lblXLossesTotal.Text = "Total losses"
            '
            'txtBaseFluegasTotalLosses
            '
            Me.txtBaseFluegasTotalLosses.Enabled = False
            Me.txtBaseFluegasTotalLosses.Location = New System.Drawing.Point(421, 0)
            Me.txtBaseFluegasTotalLosses.Name = "txtBaseFluegasTotalLosses"
            Me.txtBaseFluegasTotalLosses.Size = New System.Drawing.Size(152, 20)
            Me.txtBaseFluegasTotalLosses.TabIndex = 0
            Me.txtBaseFluegasTotalLosses.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'txtProposedFluegasTotalLosses
            '
            Me.txtProposedFluegasTotalLosses.Enabled = False
            Me.txtProposedFluegasTotalLosses.Location = New System.Drawing.Point(579, 0)
            Me.txtProposedFluegasTotalLosses.Name = "txtProposedFluegasTotalLosses"
            Me.txtProposedFluegasTotalLosses.Size = New System.Drawing.Size(152, 20)
            Me.txtProposedFluegasTotalLosses.TabIndex = 1
            Me.txtProposedFluegasTotalLosses.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'lblXFlueGasCompositionHeader
            '
            Me.lblXFlueGasCompositionHeader.AutoSize = True
            Me.lblXFlueGasCompositionHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblXFlueGasCompositionHeader.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.lblXFlueGasCompositionHeader.Location = New System.Drawing.Point(5, 51)
            Me.lblXFlueGasCompositionHeader.Name = "lblXFlueGasCompositionHeader"
            Me.lblXFlueGasCompositionHeader.Size = New System.Drawing.Size(77, 13)
            Me.lblXFlueGasCompositionHeader.TabIndex = 795
            Me.lblXFlueGasCompositionHeader.Text = "Composition"
            '
            'Panel289
            '
            Me.Panel289.Controls.Add(Me.cmdHelpFlueGasesTemperature)
            Me.Panel289.Controls.Add(Me.UcCoolFluegasTemperature)
            Me.Panel289.Controls.Add(Me.lblXFluegasTemperature)
            Me.Panel289.Controls.Add(Me.txtBaseFluegasTemperature)
            Me.Panel289.Controls.Add(Me.txtProposedFluegasTemperature)
            Me.Panel289.Location = New System.Drawing.Point(2, 26)
            Me.Panel289.Margin = New System.Windows.Forms.Padding(0)
            Me.Panel289.Name = "Panel289"
            Me.Panel289.Size = New System.Drawing.Size(751, 20)
            Me.Panel289.TabIndex = 0
            '
            'cmdHelpFlueGasesTemperature
            '
            Me.cmdHelpFlueGasesTemperature.BackColor = System.Drawing.Color.Transparent
            Me.cmdHelpFlueGasesTemperature.Image = CType(resources.GetObject("cmdHelpFlueGasesTemperature.Image"), System.Drawing.Image)
            Me.cmdHelpFlueGasesTemperature.Location = New System.Drawing.Point(735, 4)
            Me.cmdHelpFlueGasesTemperature.Name = "cmdHelpFlueGasesTemperature"
            Me.cmdHelpFlueGasesTemperature.Size = New System.Drawing.Size(12, 12)
            Me.cmdHelpFlueGasesTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            Me.cmdHelpFlueGasesTemperature.TabIndex = 823
            Me.cmdHelpFlueGasesTemperature.TabStop = False
            '
            'UcCoolFluegasTemperature
            '
            Me.UcCoolFluegasTemperature.ColorTheme = GalviNor.Util.Form.ColorThemeType.Blue
            Me.UcCoolFluegasTemperature.ConserveDefaultValue = False
            Me.UcCoolFluegasTemperature.DefaultValue = "t/h"
            Me.UcCoolFluegasTemperature.IgnoreComboBox = False
            Me.UcCoolFluegasTemperature.Location = New System.Drawing.Point(324, 0)
            Me.UcCoolFluegasTemperature.MaximumSize = New System.Drawing.Size(0, 21)
            Me.UcCoolFluegasTemperature.MinimumSize = New System.Drawing.Size(60, 21)
            Me.UcCoolFluegasTemperature.Name = "UcCoolFluegasTemperature"
            Me.UcCoolFluegasTemperature.ReadOnly = False
            Me.UcCoolFluegasTemperature.Size = New System.Drawing.Size(60, 21)
            Me.UcCoolFluegasTemperature.TabIndex = 2
            Me.UcCoolFluegasTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblXFluegasTemperature
            '
            Me.lblXFluegasTemperature.AutoSize = True
            Me.lblXFluegasTemperature.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.lblXFluegasTemperature.Location = New System.Drawing.Point(4, 3)
            Me.lblXFluegasTemperature.Name = "lblXFluegasTemperature"
            Me.lblXFluegasTemperature.Size = New System.Drawing.Size(69, 13)
            Me.lblXFluegasTemperature.TabIndex = 57
            Me.lblXFluegasTemperature.Text = "Temperature"
            '
            'txtBaseFluegasTemperature
            '
            Me.txtBaseFluegasTemperature.Location = New System.Drawing.Point(421, 0)
            Me.txtBaseFluegasTemperature.Name = "txtBaseFluegasTemperature"
            Me.txtBaseFluegasTemperature.Size = New System.Drawing.Size(152, 20)
            Me.txtBaseFluegasTemperature.TabIndex = 0
            Me.txtBaseFluegasTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'txtProposedFluegasTemperature
            '
            Me.txtProposedFluegasTemperature.Location = New System.Drawing.Point(579, 0)
            Me.txtProposedFluegasTemperature.Name = "txtProposedFluegasTemperature"
            Me.txtProposedFluegasTemperature.Size = New System.Drawing.Size(152, 20)
            Me.txtProposedFluegasTemperature.TabIndex = 1
            Me.txtProposedFluegasTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'Panel288
            '
            Me.Panel288.Controls.Add(Me.cmdHelpFlueGasesO2)
            Me.Panel288.Controls.Add(Me.UcCoolFluegasO2)
            Me.Panel288.Controls.Add(Me.lblXFluegasO2)
            Me.Panel288.Controls.Add(Me.txtBaseFluegasO2)
            Me.Panel288.Controls.Add(Me.txtProposedFluegasO2)
            Me.Panel288.Location = New System.Drawing.Point(2, 70)
            Me.Panel288.Margin = New System.Windows.Forms.Padding(0)
            Me.Panel288.Name = "Panel288"
            Me.Panel288.Size = New System.Drawing.Size(751, 20)
            Me.Panel288.TabIndex = 1
            '
            'cmdHelpFlueGasesO2
            '
            Me.cmdHelpFlueGasesO2.BackColor = System.Drawing.Color.Transparent
            Me.cmdHelpFlueGasesO2.Image = CType(resources.GetObject("cmdHelpFlueGasesO2.Image"), System.Drawing.Image)
            Me.cmdHelpFlueGasesO2.Location = New System.Drawing.Point(735, 4)
            Me.cmdHelpFlueGasesO2.Name = "cmdHelpFlueGasesO2"
            Me.cmdHelpFlueGasesO2.Size = New System.Drawing.Size(12, 12)
            Me.cmdHelpFlueGasesO2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            Me.cmdHelpFlueGasesO2.TabIndex = 823
            Me.cmdHelpFlueGasesO2.TabStop = False
            '
            'UcCoolFluegasO2
            '
            Me.UcCoolFluegasO2.ColorTheme = GalviNor.Util.Form.ColorThemeType.Blue
            Me.UcCoolFluegasO2.ConserveDefaultValue = False
            Me.UcCoolFluegasO2.DefaultValue = "%"
            Me.UcCoolFluegasO2.IgnoreComboBox = False
            Me.UcCoolFluegasO2.Location = New System.Drawing.Point(324, 0)
            Me.UcCoolFluegasO2.MaximumSize = New System.Drawing.Size(0, 21)
            Me.UcCoolFluegasO2.MinimumSize = New System.Drawing.Size(60, 21)
            Me.UcCoolFluegasO2.Name = "UcCoolFluegasO2"
            Me.UcCoolFluegasO2.ReadOnly = False
            Me.UcCoolFluegasO2.Size = New System.Drawing.Size(60, 21)
            Me.UcCoolFluegasO2.TabIndex = 2
            Me.UcCoolFluegasO2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblXFluegasO2
            '
            Me.lblXFluegasO2.AutoSize = True
            Me.lblXFluegasO2.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.lblXFluegasO2.Location = New System.Drawing.Point(23, 3)
            Me.lblXFluegasO2.Name = "lblXFluegasO2"
            Me.lblXFluegasO2.Size = New System.Drawing.Size(21, 13)
            Me.lblXFluegasO2.TabIndex = 57
            Me.lblXFluegasO2.Text = "O2"
            '
            'txtBaseFluegasO2
            '
            Me.txtBaseFluegasO2.Location = New System.Drawing.Point(421, 0)
            Me.txtBaseFluegasO2.Name = "txtBaseFluegasO2"
            Me.txtBaseFluegasO2.Size = New System.Drawing.Size(152, 20)
            Me.txtBaseFluegasO2.TabIndex = 0
            Me.txtBaseFluegasO2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'txtProposedFluegasO2
            '
            Me.txtProposedFluegasO2.Location = New System.Drawing.Point(579, 0)
            Me.txtProposedFluegasO2.Name = "txtProposedFluegasO2"
            Me.txtProposedFluegasO2.Size = New System.Drawing.Size(152, 20)
            Me.txtProposedFluegasO2.TabIndex = 1
            Me.txtProposedFluegasO2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'Panel284
            '
            Me.Panel284.Controls.Add(Me.cmdHelpFlueGasesH2O)
            Me.Panel284.Controls.Add(Me.UcCoolFluegasH2O)
            Me.Panel284.Controls.Add(Me.lblXFluegasH2O)
            Me.Panel284.Controls.Add(Me.txtBaseFluegasH2O)
            Me.Panel284.Controls.Add(Me.txtProposedFluegasH2O)
            Me.Panel284.Location = New System.Drawing.Point(2, 160)
            Me.Panel284.Margin = New System.Windows.Forms.Padding(0)
            Me.Panel284.Name = "Panel284"
            Me.Panel284.Size = New System.Drawing.Size(751, 20)
            Me.Panel284.TabIndex = 5
            '
            'cmdHelpFlueGasesH2O
            '
            Me.cmdHelpFlueGasesH2O.BackColor = System.Drawing.Color.Transparent
            Me.cmdHelpFlueGasesH2O.Image = CType(resources.GetObject("cmdHelpFlueGasesH2O.Image"), System.Drawing.Image)
            Me.cmdHelpFlueGasesH2O.Location = New System.Drawing.Point(735, 4)
            Me.cmdHelpFlueGasesH2O.Name = "cmdHelpFlueGasesH2O"
            Me.cmdHelpFlueGasesH2O.Size = New System.Drawing.Size(12, 12)
            Me.cmdHelpFlueGasesH2O.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            Me.cmdHelpFlueGasesH2O.TabIndex = 823
            Me.cmdHelpFlueGasesH2O.TabStop = False
            '
            'UcCoolFluegasH2O
            '
            Me.UcCoolFluegasH2O.ColorTheme = GalviNor.Util.Form.ColorThemeType.Blue
            Me.UcCoolFluegasH2O.ConserveDefaultValue = False
            Me.UcCoolFluegasH2O.DefaultValue = "%"
            Me.UcCoolFluegasH2O.IgnoreComboBox = False
            Me.UcCoolFluegasH2O.Location = New System.Drawing.Point(324, 0)
            Me.UcCoolFluegasH2O.MaximumSize = New System.Drawing.Size(0, 21)
            Me.UcCoolFluegasH2O.MinimumSize = New System.Drawing.Size(60, 21)
            Me.UcCoolFluegasH2O.Name = "UcCoolFluegasH2O"
            Me.UcCoolFluegasH2O.ReadOnly = False
            Me.UcCoolFluegasH2O.Size = New System.Drawing.Size(60, 21)
            Me.UcCoolFluegasH2O.TabIndex = 2
            Me.UcCoolFluegasH2O.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblXFluegasH2O
            '
            Me.lblXFluegasH2O.AutoSize = True
            Me.lblXFluegasH2O.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.lblXFluegasH2O.Location = New System.Drawing.Point(23, 3)
            Me.lblXFluegasH2O.Name = "lblXFluegasH2O"
            Me.lblXFluegasH2O.Size = New System.Drawing.Size(28, 13)
            Me.lblXFluegasH2O.TabIndex = 57
            Me.lblXFluegasH2O.Text = "H2O"
            '
            'txtBaseFluegasH2O
            '
            Me.txtBaseFluegasH2O.Enabled = False
            Me.txtBaseFluegasH2O.Location = New System.Drawing.Point(421, 0)
            Me.txtBaseFluegasH2O.Name = "txtBaseFluegasH2O"
            Me.txtBaseFluegasH2O.Size = New System.Drawing.Size(152, 20)
            Me.txtBaseFluegasH2O.TabIndex = 0
            Me.txtBaseFluegasH2O.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'txtProposedFluegasH2O
            '
            Me.txtProposedFluegasH2O.Enabled = False
            Me.txtProposedFluegasH2O.Location = New System.Drawing.Point(579, 0)
            Me.txtProposedFluegasH2O.Name = "txtProposedFluegasH2O"
            Me.txtProposedFluegasH2O.Size = New System.Drawing.Size(152, 20)
            Me.txtProposedFluegasH2O.TabIndex = 1
            Me.txtProposedFluegasH2O.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'Panel286
            '
            Me.Panel286.Controls.Add(Me.cmdHelpFlueGasesH2)
            Me.Panel286.Controls.Add(Me.UcCoolFluegasH2)
            Me.Panel286.Controls.Add(Me.lblXFluegasH2)
            Me.Panel286.Controls.Add(Me.txtBaseFluegasH2)
            Me.Panel286.Controls.Add(Me.txtProposedFluegasH2)
            Me.Panel286.Location = New System.Drawing.Point(2, 116)
            Me.Panel286.Margin = New System.Windows.Forms.Padding(0)
            Me.Panel286.Name = "Panel286"
            Me.Panel286.Size = New System.Drawing.Size(751, 20)
            Me.Panel286.TabIndex = 3
            '
            'cmdHelpFlueGasesH2
            '
            Me.cmdHelpFlueGasesH2.BackColor = System.Drawing.Color.Transparent
            Me.cmdHelpFlueGasesH2.Image = CType(resources.GetObject("cmdHelpFlueGasesH2.Image"), System.Drawing.Image)
            Me.cmdHelpFlueGasesH2.Location = New System.Drawing.Point(735, 4)
            Me.cmdHelpFlueGasesH2.Name = "cmdHelpFlueGasesH2"
            Me.cmdHelpFlueGasesH2.Size = New System.Drawing.Size(12, 12)
            Me.cmdHelpFlueGasesH2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            Me.cmdHelpFlueGasesH2.TabIndex = 823
            Me.cmdHelpFlueGasesH2.TabStop = False
            '
            'UcCoolFluegasH2
            '
            Me.UcCoolFluegasH2.ColorTheme = GalviNor.Util.Form.ColorThemeType.Blue
            Me.UcCoolFluegasH2.ConserveDefaultValue = False
            Me.UcCoolFluegasH2.DefaultValue = "%"
            Me.UcCoolFluegasH2.IgnoreComboBox = False
            Me.UcCoolFluegasH2.Location = New System.Drawing.Point(324, 0)
            Me.UcCoolFluegasH2.MaximumSize = New System.Drawing.Size(0, 21)
            Me.UcCoolFluegasH2.MinimumSize = New System.Drawing.Size(60, 21)
            Me.UcCoolFluegasH2.Name = "UcCoolFluegasH2"
            Me.UcCoolFluegasH2.ReadOnly = False
            Me.UcCoolFluegasH2.Size = New System.Drawing.Size(60, 21)
            Me.UcCoolFluegasH2.TabIndex = 2
            Me.UcCoolFluegasH2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblXFluegasH2
            '
            Me.lblXFluegasH2.AutoSize = True
            Me.lblXFluegasH2.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.lblXFluegasH2.Location = New System.Drawing.Point(23, 3)
            Me.lblXFluegasH2.Name = "lblXFluegasH2"
            Me.lblXFluegasH2.Size = New System.Drawing.Size(20, 13)
            Me.lblXFluegasH2.TabIndex = 57
            Me.lblXFluegasH2.Text = "H2"
            '
            'txtBaseFluegasH2
            '
            Me.txtBaseFluegasH2.Location = New System.Drawing.Point(421, 0)
            Me.txtBaseFluegasH2.Name = "txtBaseFluegasH2"
            Me.txtBaseFluegasH2.Size = New System.Drawing.Size(152, 20)
            Me.txtBaseFluegasH2.TabIndex = 0
            Me.txtBaseFluegasH2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'txtProposedFluegasH2
            '
            Me.txtProposedFluegasH2.Location = New System.Drawing.Point(579, 0)
            Me.txtProposedFluegasH2.Name = "txtProposedFluegasH2"
            Me.txtProposedFluegasH2.Size = New System.Drawing.Size(152, 20)
            Me.txtProposedFluegasH2.TabIndex = 1
            Me.txtProposedFluegasH2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            '
            'Panel285
            '
            Me.Panel285.Controls.Add(Me.cmdHelpFlueGasesCO)
            Me.Panel285.Controls.Add(Me.UcCoolFluegasCO)
            Me.Panel285.Controls.Add(Me.lblXFluegasCO)
            Me.Panel285.Controls.Add(Me.txtBaseFluegasCO)
            Me.Panel285.Controls.Add(Me.txtProposedFluegasCO)
            Me.Panel285.Location = New System.Drawing.Point(2, 93)
            Me.Panel285.Margin = New System.Windows.Forms.Padding(0)
            Me.Panel285.Name = "Panel285"
            Me.Panel285.Size = New System.Drawing.Size(751, 20)
            Me.Panel285.TabIndex = 2
            '
            'cmdHelpFlueGasesCO
            '
            Me.cmdHelpFlueGasesCO.BackColor = System.Drawing.Color.Transparent
            Me.cmdHelpFlueGasesCO.Image = CType(resources.GetObject("cmdHelpFlueGasesCO.Image"), System.Drawing.Image)
            Me.cmdHelpFlueGasesCO.Location = New System.Drawing.Point(735, 4)
            Me.cmdHelpFlueGasesCO.Name = "cmdHelpFlueGasesCO"
            Me.cmdHelpFlueGasesCO.Size = New System.Drawing.Size(12, 12)
            Me.cmdHelpFlueGasesCO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            Me.cmdHelpFlueGasesCO.TabIndex = 823
            Me.cmdHelpFlueGasesCO.TabStop = False
            '
            'UcCoolFluegasCO
            '
            Me.UcCoolFluegasCO.ColorTheme = GalviNor.Util.Form.ColorThemeType.Blue
            Me.UcCoolFluegasCO.ConserveDefaultValue = False
            Me.UcCoolFluegasCO.DefaultValue = "%"
            Me.UcCoolFluegasCO.IgnoreComboBox = False
            Me.UcCoolFluegasCO.Location = New System.Drawing.Point(324, 0)
            Me.UcCoolFluegasCO.MaximumSize = New System.Drawing.Size(0, 21)
            Me.UcCoolFluegasCO.MinimumSize = New System.Drawing.Size(60, 21)
            Me.UcCoolFluegasCO.Name = "UcCoolFluegasCO"
            Me.UcCoolFluegasCO.ReadOnly = False
            Me.UcCoolFluegasCO.Size = New System.Drawing.Size(60, 21)
            Me.UcCoolFluegasCO.TabIndex = 2
            Me.UcCoolFluegasCO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblXFluegasCO
            '
            Me.lblXFluegasCO.AutoSize = True
            Me.lblXFluegasCO.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.lblXFluegasCO.Location = New System.Drawing.Point(23, 3)
            Me.lblXFluegasCO.Name = "lblXFluegasCO"
            Me.lblXFluegasCO.Size = New System.Drawing.Size(22, 13)
            Me.lblXFluegasCO.TabIndex = 57
            Me.lblXFluegasCO.Text = "CO"
            '
            'txtBaseFluegasCO
            '
            Me.txtBaseFluegasCO.Location = New System.Drawing.Point(421, 0)
            Me.txtBaseFluegasCO.Name = "txtBaseFluegasCO"
            Me.txtBaseFluegasCO.Size = New System.Drawing.Size(152, 20)
            Me.txtBaseFluegasCO.TabIndex = 0
            Me.txtBaseFluegasCO.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        End Sub
    End Class
End Namespace
