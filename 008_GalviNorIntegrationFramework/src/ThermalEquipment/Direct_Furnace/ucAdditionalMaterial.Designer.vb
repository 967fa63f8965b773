Namespace ThermalEquipment.Direct_Furnace

Partial Class ucAdditionalMaterial
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
	Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucAdditionalMaterial))
	Me.Panel98 = New System.Windows.Forms.Panel()
	Me.cmdHelpCOReleased = New System.Windows.Forms.PictureBox()
	Me.lblXCOReleased = New System.Windows.Forms.Label()
	Me.txtBaseCOReleased = New System.Windows.Forms.TextBox()
	Me.txtProposedCOReleased = New System.Windows.Forms.TextBox()
	Me.Panel99 = New System.Windows.Forms.Panel()
	Me.cmdHelpO2Released = New System.Windows.Forms.PictureBox()
	Me.lblXO2Released = New System.Windows.Forms.Label()
	Me.txtBaseO2Released = New System.Windows.Forms.TextBox()
	Me.txtProposedO2Released = New System.Windows.Forms.TextBox()
	Me.Panel100 = New System.Windows.Forms.Panel()
	Me.cmdHelpCO2Released = New System.Windows.Forms.PictureBox()
	Me.lblXCO2Released = New System.Windows.Forms.Label()
	Me.txtBaseCO2Released = New System.Windows.Forms.TextBox()
	Me.txtProposedCO2Released = New System.Windows.Forms.TextBox()
	Me.Panel95 = New System.Windows.Forms.Panel()
	Me.cmdHelpMaterialInEndProduct = New System.Windows.Forms.PictureBox()
	Me.lblXPercentageFoundInEndProduct = New System.Windows.Forms.Label()
	Me.txtBasePercentageFoundInEndProduct = New System.Windows.Forms.TextBox()
	Me.txtProposedPercentageFoundInEndProduct = New System.Windows.Forms.TextBox()
	Me.Panel96 = New System.Windows.Forms.Panel()
	Me.cmdHelpEnergyReleased = New System.Windows.Forms.PictureBox()
	Me.lblXEnergyReactingMaterial = New System.Windows.Forms.Label()
	Me.txtBaseEnergyReactingMaterial = New System.Windows.Forms.TextBox()
	Me.txtProposedEnergyReactingMaterial = New System.Windows.Forms.TextBox()
	Me.Panel97 = New System.Windows.Forms.Panel()
	Me.cmdHelpMaterialReacting = New System.Windows.Forms.PictureBox()
	Me.lblXMaterialReactingPercentage = New System.Windows.Forms.Label()
	Me.txtBaseMaterialReactingPercentage = New System.Windows.Forms.TextBox()
	Me.txtProposedMaterialReactingPercentage = New System.Windows.Forms.TextBox()
	Me.Panel94 = New System.Windows.Forms.Panel()
	Me.cmdHelpCPIn = New System.Windows.Forms.PictureBox()
	Me.lblXCp = New System.Windows.Forms.Label()
	Me.txtBaseCp = New System.Windows.Forms.TextBox()
	Me.txtProposedCp = New System.Windows.Forms.TextBox()
	Me.Panel93 = New System.Windows.Forms.Panel()
	Me.lblXHumidity = New System.Windows.Forms.Label()
	Me.cmdHelpHumidityIn = New System.Windows.Forms.PictureBox()
	Me.txtBaseHumidity = New System.Windows.Forms.TextBox()
	Me.txtProposedHumidity = New System.Windows.Forms.TextBox()
	Me.Panel92 = New System.Windows.Forms.Panel()
	Me.cmdHelpTemperatureIn = New System.Windows.Forms.PictureBox()
	Me.lblXTemperature = New System.Windows.Forms.Label()
	Me.txtBaseTemperature = New System.Windows.Forms.TextBox()
	Me.txtProposedTemperature = New System.Windows.Forms.TextBox()
	Me.Panel86 = New System.Windows.Forms.Panel()
	Me.cmdHelpMaterialType = New System.Windows.Forms.PictureBox()
	Me.lblXCategory = New System.Windows.Forms.Label()
	Me.cboBaseCategory = New System.Windows.Forms.ComboBox()
	Me.cboProposedCategory = New System.Windows.Forms.ComboBox()
	Me.Panel87 = New System.Windows.Forms.Panel()
	Me.cmdHelpFlowRateIn = New System.Windows.Forms.PictureBox()
	Me.lblXFlowrate = New System.Windows.Forms.Label()
	Me.txtBaseFlowrate = New System.Windows.Forms.TextBox()
	Me.txtProposedFlowrate = New System.Windows.Forms.TextBox()
	Me.Panel89 = New System.Windows.Forms.Panel()
	Me.chkProposedIsFusing = New System.Windows.Forms.CheckBox()
	Me.chkBaseIsFusing = New System.Windows.Forms.CheckBox()
	Me.cmdHelpIsFusing = New System.Windows.Forms.PictureBox()
	Me.lblXIsFusing = New System.Windows.Forms.Label()
	Me.Panel90 = New System.Windows.Forms.Panel()
	Me.cmdHelpFusingLatentHeat = New System.Windows.Forms.PictureBox()
	Me.lblXFusingLatentHeat = New System.Windows.Forms.Label()
	Me.txtBaseFusingLatentHeat = New System.Windows.Forms.TextBox()
	Me.txtProposedFusingLatentHeat = New System.Windows.Forms.TextBox()
	Me.Panel91 = New System.Windows.Forms.Panel()
	Me.lblXIndex = New System.Windows.Forms.Label()
	Me.cmdHelpDescription = New System.Windows.Forms.PictureBox()
	Me.txtBaseDescription = New System.Windows.Forms.TextBox()
	Me.txtProposedDescription = New System.Windows.Forms.TextBox()
	Me.Panel88 = New System.Windows.Forms.Panel()
	Me.cmdHelpFusingTemperature = New System.Windows.Forms.PictureBox()
	Me.lblXFusingTemperature = New System.Windows.Forms.Label()
	Me.txtBaseFusingTemperature = New System.Windows.Forms.TextBox()
	Me.txtProposedFusingTemperature = New System.Windows.Forms.TextBox()
	Me.UcCoolFusingTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
	Me.UcCoolCOReleased = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
	Me.UcCoolO2Released = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
	Me.UcCoolCO2Released = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
	Me.UcCoolPercentageFoundInEndProduct = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
	Me.UcCoolEnergyReactingMaterial = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
	Me.UcCoolMaterialReactingPercentage = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
	Me.UcCoolCp = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
	Me.UcCoolHumidity = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
	Me.UcCoolTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
	Me.UcCoolFlowrate = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
	Me.UcCoolFusingLatentHeat = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
	Me.Panel98.SuspendLayout
	CType(Me.cmdHelpCOReleased,System.ComponentModel.ISupportInitialize).BeginInit
	Me.Panel99.SuspendLayout
	CType(Me.cmdHelpO2Released,System.ComponentModel.ISupportInitialize).BeginInit
	Me.Panel100.SuspendLayout
	CType(Me.cmdHelpCO2Released,System.ComponentModel.ISupportInitialize).BeginInit
	Me.Panel95.SuspendLayout
	CType(Me.cmdHelpMaterialInEndProduct,System.ComponentModel.ISupportInitialize).BeginInit
	Me.Panel96.SuspendLayout
	CType(Me.cmdHelpEnergyReleased,System.ComponentModel.ISupportInitialize).BeginInit
	Me.Panel97.SuspendLayout
	CType(Me.cmdHelpMaterialReacting,System.ComponentModel.ISupportInitialize).BeginInit
	Me.Panel94.SuspendLayout
	CType(Me.cmdHelpCPIn,System.ComponentModel.ISupportInitialize).BeginInit
	Me.Panel93.SuspendLayout
	CType(Me.cmdHelpHumidityIn,System.ComponentModel.ISupportInitialize).BeginInit
	Me.Panel92.SuspendLayout
	CType(Me.cmdHelpTemperatureIn,System.ComponentModel.ISupportInitialize).BeginInit
	Me.Panel86.SuspendLayout
	CType(Me.cmdHelpMaterialType,System.ComponentModel.ISupportInitialize).BeginInit
	Me.Panel87.SuspendLayout
	CType(Me.cmdHelpFlowRateIn,System.ComponentModel.ISupportInitialize).BeginInit
	Me.Panel89.SuspendLayout
	CType(Me.cmdHelpIsFusing,System.ComponentModel.ISupportInitialize).BeginInit
	Me.Panel90.SuspendLayout
	CType(Me.cmdHelpFusingLatentHeat,System.ComponentModel.ISupportInitialize).BeginInit
	Me.Panel91.SuspendLayout
	CType(Me.cmdHelpDescription,System.ComponentModel.ISupportInitialize).BeginInit
	Me.Panel88.SuspendLayout
	CType(Me.cmdHelpFusingTemperature,System.ComponentModel.ISupportInitialize).BeginInit
	Me.SuspendLayout
	'
	'Panel98
	'
	Me.Panel98.Controls.Add(Me.cmdHelpCOReleased)
	Me.Panel98.Controls.Add(Me.UcCoolCOReleased)
	Me.Panel98.Controls.Add(Me.lblXCOReleased)
	Me.Panel98.Controls.Add(Me.txtBaseCOReleased)
	Me.Panel98.Controls.Add(Me.txtProposedCOReleased)
	Me.Panel98.Location = New System.Drawing.Point(0, 274)
	Me.Panel98.Margin = New System.Windows.Forms.Padding(0)
	Me.Panel98.Name = "Panel98"
	Me.Panel98.Size = New System.Drawing.Size(734, 20)
	Me.Panel98.TabIndex = 814
	'
	'cmdHelpCOReleased
	'
	Me.cmdHelpCOReleased.BackColor = System.Drawing.Color.Transparent
	Me.cmdHelpCOReleased.Image = CType(resources.GetObject("cmdHelpCOReleased.Image"),System.Drawing.Image)
	Me.cmdHelpCOReleased.Location = New System.Drawing.Point(719, 4)
	Me.cmdHelpCOReleased.Name = "cmdHelpCOReleased"
	Me.cmdHelpCOReleased.Size = New System.Drawing.Size(12, 12)
	Me.cmdHelpCOReleased.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
	Me.cmdHelpCOReleased.TabIndex = 823
	Me.cmdHelpCOReleased.TabStop = false
	'
	'lblXCOReleased
	'
	Me.lblXCOReleased.AutoSize = true
	Me.lblXCOReleased.ImeMode = System.Windows.Forms.ImeMode.NoControl
	Me.lblXCOReleased.Location = New System.Drawing.Point(5, 3)
	Me.lblXCOReleased.Name = "lblXCOReleased"
	Me.lblXCOReleased.Size = New System.Drawing.Size(65, 13)
	Me.lblXCOReleased.TabIndex = 57
	Me.lblXCOReleased.Text = "CO released"
	'
	'txtBaseCOReleased
	'
	Me.txtBaseCOReleased.Location = New System.Drawing.Point(404, 0)
	Me.txtBaseCOReleased.Name = "txtBaseCOReleased"
	Me.txtBaseCOReleased.Size = New System.Drawing.Size(152, 20)
	Me.txtBaseCOReleased.TabIndex = 0
	Me.txtBaseCOReleased.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
	'
	'txtProposedCOReleased
	'
	Me.txtProposedCOReleased.Location = New System.Drawing.Point(562, 0)
	Me.txtProposedCOReleased.Name = "txtProposedCOReleased"
	Me.txtProposedCOReleased.Size = New System.Drawing.Size(152, 20)
	Me.txtProposedCOReleased.TabIndex = 1
	Me.txtProposedCOReleased.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
	'
	'Panel99
	'
	Me.Panel99.Controls.Add(Me.cmdHelpO2Released)
	Me.Panel99.Controls.Add(Me.UcCoolO2Released)
	Me.Panel99.Controls.Add(Me.lblXO2Released)
	Me.Panel99.Controls.Add(Me.txtBaseO2Released)
	Me.Panel99.Controls.Add(Me.txtProposedO2Released)
	Me.Panel99.Location = New System.Drawing.Point(0, 318)
	Me.Panel99.Margin = New System.Windows.Forms.Padding(0)
	Me.Panel99.Name = "Panel99"
	Me.Panel99.Size = New System.Drawing.Size(734, 20)
	Me.Panel99.TabIndex = 816
	'
	'cmdHelpO2Released
	'
	Me.cmdHelpO2Released.BackColor = System.Drawing.Color.Transparent
	Me.cmdHelpO2Released.Image = CType(resources.GetObject("cmdHelpO2Released.Image"),System.Drawing.Image)
	Me.cmdHelpO2Released.Location = New System.Drawing.Point(719, 4)
	Me.cmdHelpO2Released.Name = "cmdHelpO2Released"
	Me.cmdHelpO2Released.Size = New System.Drawing.Size(12, 12)
	Me.cmdHelpO2Released.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
	Me.cmdHelpO2Released.TabIndex = 823
	Me.cmdHelpO2Released.TabStop = false
	'
	'lblXO2Released
	'
	Me.lblXO2Released.AutoSize = true
	Me.lblXO2Released.ImeMode = System.Windows.Forms.ImeMode.NoControl
	Me.lblXO2Released.Location = New System.Drawing.Point(5, 3)
	Me.lblXO2Released.Name = "lblXO2Released"
	Me.lblXO2Released.Size = New System.Drawing.Size(118, 13)
	Me.lblXO2Released.TabIndex = 57
	Me.lblXO2Released.Text = "O2 released/consumed"
	'
	'txtBaseO2Released
	'
	Me.txtBaseO2Released.Location = New System.Drawing.Point(404, 0)
	Me.txtBaseO2Released.Name = "txtBaseO2Released"
	Me.txtBaseO2Released.Size = New System.Drawing.Size(152, 20)
	Me.txtBaseO2Released.TabIndex = 0
	Me.txtBaseO2Released.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
	'
	'txtProposedO2Released
	'
	Me.txtProposedO2Released.Location = New System.Drawing.Point(562, 0)
	Me.txtProposedO2Released.Name = "txtProposedO2Released"
	Me.txtProposedO2Released.Size = New System.Drawing.Size(152, 20)
	Me.txtProposedO2Released.TabIndex = 1
	Me.txtProposedO2Released.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
	'
	'Panel100
	'
	Me.Panel100.Controls.Add(Me.cmdHelpCO2Released)
	Me.Panel100.Controls.Add(Me.UcCoolCO2Released)
	Me.Panel100.Controls.Add(Me.lblXCO2Released)
	Me.Panel100.Controls.Add(Me.txtBaseCO2Released)
	Me.Panel100.Controls.Add(Me.txtProposedCO2Released)
	Me.Panel100.Location = New System.Drawing.Point(0, 297)
	Me.Panel100.Margin = New System.Windows.Forms.Padding(0)
	Me.Panel100.Name = "Panel100"
	Me.Panel100.Size = New System.Drawing.Size(734, 20)
	Me.Panel100.TabIndex = 815
	'
	'cmdHelpCO2Released
	'
	Me.cmdHelpCO2Released.BackColor = System.Drawing.Color.Transparent
	Me.cmdHelpCO2Released.Image = CType(resources.GetObject("cmdHelpCO2Released.Image"),System.Drawing.Image)
	Me.cmdHelpCO2Released.Location = New System.Drawing.Point(719, 4)
	Me.cmdHelpCO2Released.Name = "cmdHelpCO2Released"
	Me.cmdHelpCO2Released.Size = New System.Drawing.Size(12, 12)
	Me.cmdHelpCO2Released.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
	Me.cmdHelpCO2Released.TabIndex = 823
	Me.cmdHelpCO2Released.TabStop = false
	'
	'lblXCO2Released
	'
	Me.lblXCO2Released.AutoSize = true
	Me.lblXCO2Released.ImeMode = System.Windows.Forms.ImeMode.NoControl
	Me.lblXCO2Released.Location = New System.Drawing.Point(5, 3)
	Me.lblXCO2Released.Name = "lblXCO2Released"
	Me.lblXCO2Released.Size = New System.Drawing.Size(71, 13)
	Me.lblXCO2Released.TabIndex = 57
	Me.lblXCO2Released.Text = "CO2 released"
	'
	'txtBaseCO2Released
	'
	Me.txtBaseCO2Released.Location = New System.Drawing.Point(404, 0)
	Me.txtBaseCO2Released.Name = "txtBaseCO2Released"
	Me.txtBaseCO2Released.Size = New System.Drawing.Size(152, 20)
	Me.txtBaseCO2Released.TabIndex = 0
	Me.txtBaseCO2Released.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
	'
	'txtProposedCO2Released
	'
	Me.txtProposedCO2Released.Location = New System.Drawing.Point(562, 0)
	Me.txtProposedCO2Released.Name = "txtProposedCO2Released"
	Me.txtProposedCO2Released.Size = New System.Drawing.Size(152, 20)
	Me.txtProposedCO2Released.TabIndex = 1
	Me.txtProposedCO2Released.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
	'
	'Panel95
	'
	Me.Panel95.Controls.Add(Me.cmdHelpMaterialInEndProduct)
	Me.Panel95.Controls.Add(Me.UcCoolPercentageFoundInEndProduct)
	Me.Panel95.Controls.Add(Me.lblXPercentageFoundInEndProduct)
	Me.Panel95.Controls.Add(Me.txtBasePercentageFoundInEndProduct)
	Me.Panel95.Controls.Add(Me.txtProposedPercentageFoundInEndProduct)
	Me.Panel95.Location = New System.Drawing.Point(0, 250)
	Me.Panel95.Margin = New System.Windows.Forms.Padding(0)
	Me.Panel95.Name = "Panel95"
	Me.Panel95.Size = New System.Drawing.Size(734, 20)
	Me.Panel95.TabIndex = 813
	'
	'cmdHelpMaterialInEndProduct
	'
	Me.cmdHelpMaterialInEndProduct.BackColor = System.Drawing.Color.Transparent
	Me.cmdHelpMaterialInEndProduct.Image = CType(resources.GetObject("cmdHelpMaterialInEndProduct.Image"),System.Drawing.Image)
	Me.cmdHelpMaterialInEndProduct.Location = New System.Drawing.Point(719, 4)
	Me.cmdHelpMaterialInEndProduct.Name = "cmdHelpMaterialInEndProduct"
	Me.cmdHelpMaterialInEndProduct.Size = New System.Drawing.Size(12, 12)
	Me.cmdHelpMaterialInEndProduct.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
	Me.cmdHelpMaterialInEndProduct.TabIndex = 823
	Me.cmdHelpMaterialInEndProduct.TabStop = false
	'
	'lblXPercentageFoundInEndProduct
	'
	Me.lblXPercentageFoundInEndProduct.AutoSize = true
	Me.lblXPercentageFoundInEndProduct.ImeMode = System.Windows.Forms.ImeMode.NoControl
	Me.lblXPercentageFoundInEndProduct.Location = New System.Drawing.Point(5, 3)
	Me.lblXPercentageFoundInEndProduct.Name = "lblXPercentageFoundInEndProduct"
	Me.lblXPercentageFoundInEndProduct.Size = New System.Drawing.Size(145, 13)
	Me.lblXPercentageFoundInEndProduct.TabIndex = 57
	Me.lblXPercentageFoundInEndProduct.Text = "Material found in end product"
	'
	'txtBasePercentageFoundInEndProduct
	'
	Me.txtBasePercentageFoundInEndProduct.Location = New System.Drawing.Point(404, 0)
	Me.txtBasePercentageFoundInEndProduct.Name = "txtBasePercentageFoundInEndProduct"
	Me.txtBasePercentageFoundInEndProduct.Size = New System.Drawing.Size(152, 20)
	Me.txtBasePercentageFoundInEndProduct.TabIndex = 0
	Me.txtBasePercentageFoundInEndProduct.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
	'
	'txtProposedPercentageFoundInEndProduct
	'
	Me.txtProposedPercentageFoundInEndProduct.Location = New System.Drawing.Point(562, 0)
	Me.txtProposedPercentageFoundInEndProduct.Name = "txtProposedPercentageFoundInEndProduct"
	Me.txtProposedPercentageFoundInEndProduct.Size = New System.Drawing.Size(152, 20)
	Me.txtProposedPercentageFoundInEndProduct.TabIndex = 1
	Me.txtProposedPercentageFoundInEndProduct.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
	'
	'Panel96
	'
	Me.Panel96.Controls.Add(Me.cmdHelpEnergyReleased)
	Me.Panel96.Controls.Add(Me.UcCoolEnergyReactingMaterial)
	Me.Panel96.Controls.Add(Me.lblXEnergyReactingMaterial)
	Me.Panel96.Controls.Add(Me.txtBaseEnergyReactingMaterial)
	Me.Panel96.Controls.Add(Me.txtProposedEnergyReactingMaterial)
	Me.Panel96.Location = New System.Drawing.Point(0, 227)
	Me.Panel96.Margin = New System.Windows.Forms.Padding(0)
	Me.Panel96.Name = "Panel96"
	Me.Panel96.Size = New System.Drawing.Size(734, 20)
	Me.Panel96.TabIndex = 812
	'
	'cmdHelpEnergyReleased
	'
	Me.cmdHelpEnergyReleased.BackColor = System.Drawing.Color.Transparent
	Me.cmdHelpEnergyReleased.Image = CType(resources.GetObject("cmdHelpEnergyReleased.Image"),System.Drawing.Image)
	Me.cmdHelpEnergyReleased.Location = New System.Drawing.Point(719, 4)
	Me.cmdHelpEnergyReleased.Name = "cmdHelpEnergyReleased"
	Me.cmdHelpEnergyReleased.Size = New System.Drawing.Size(12, 12)
	Me.cmdHelpEnergyReleased.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
	Me.cmdHelpEnergyReleased.TabIndex = 823
	Me.cmdHelpEnergyReleased.TabStop = false
	'
	'lblXEnergyReactingMaterial
	'
	Me.lblXEnergyReactingMaterial.AutoSize = true
	Me.lblXEnergyReactingMaterial.ImeMode = System.Windows.Forms.ImeMode.NoControl
	Me.lblXEnergyReactingMaterial.Location = New System.Drawing.Point(5, 3)
	Me.lblXEnergyReactingMaterial.Name = "lblXEnergyReactingMaterial"
	Me.lblXEnergyReactingMaterial.Size = New System.Drawing.Size(177, 13)
	Me.lblXEnergyReactingMaterial.TabIndex = 57
	Me.lblXEnergyReactingMaterial.Text = "Energy released by material reaction"
	'
	'txtBaseEnergyReactingMaterial
	'
	Me.txtBaseEnergyReactingMaterial.Location = New System.Drawing.Point(404, 0)
	Me.txtBaseEnergyReactingMaterial.Name = "txtBaseEnergyReactingMaterial"
	Me.txtBaseEnergyReactingMaterial.Size = New System.Drawing.Size(152, 20)
	Me.txtBaseEnergyReactingMaterial.TabIndex = 0
	Me.txtBaseEnergyReactingMaterial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
	'
	'txtProposedEnergyReactingMaterial
	'
	Me.txtProposedEnergyReactingMaterial.Location = New System.Drawing.Point(562, 0)
	Me.txtProposedEnergyReactingMaterial.Name = "txtProposedEnergyReactingMaterial"
	Me.txtProposedEnergyReactingMaterial.Size = New System.Drawing.Size(152, 20)
	Me.txtProposedEnergyReactingMaterial.TabIndex = 1
	Me.txtProposedEnergyReactingMaterial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
	'
	'Panel97
	'
	Me.Panel97.Controls.Add(Me.cmdHelpMaterialReacting)
	Me.Panel97.Controls.Add(Me.UcCoolMaterialReactingPercentage)
	Me.Panel97.Controls.Add(Me.lblXMaterialReactingPercentage)
	Me.Panel97.Controls.Add(Me.txtBaseMaterialReactingPercentage)
	Me.Panel97.Controls.Add(Me.txtProposedMaterialReactingPercentage)
	Me.Panel97.Location = New System.Drawing.Point(0, 206)
	Me.Panel97.Margin = New System.Windows.Forms.Padding(0)
	Me.Panel97.Name = "Panel97"
	Me.Panel97.Size = New System.Drawing.Size(734, 20)
	Me.Panel97.TabIndex = 811
	'
	'cmdHelpMaterialReacting
	'
	Me.cmdHelpMaterialReacting.BackColor = System.Drawing.Color.Transparent
	Me.cmdHelpMaterialReacting.Image = CType(resources.GetObject("cmdHelpMaterialReacting.Image"),System.Drawing.Image)
	Me.cmdHelpMaterialReacting.Location = New System.Drawing.Point(719, 4)
	Me.cmdHelpMaterialReacting.Name = "cmdHelpMaterialReacting"
	Me.cmdHelpMaterialReacting.Size = New System.Drawing.Size(12, 12)
	Me.cmdHelpMaterialReacting.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
	Me.cmdHelpMaterialReacting.TabIndex = 823
	Me.cmdHelpMaterialReacting.TabStop = false
	'
	'lblXMaterialReactingPercentage
	'
	Me.lblXMaterialReactingPercentage.AutoSize = true
	Me.lblXMaterialReactingPercentage.ImeMode = System.Windows.Forms.ImeMode.NoControl
	Me.lblXMaterialReactingPercentage.Location = New System.Drawing.Point(5, 3)
	Me.lblXMaterialReactingPercentage.Name = "lblXMaterialReactingPercentage"
	Me.lblXMaterialReactingPercentage.Size = New System.Drawing.Size(85, 13)
	Me.lblXMaterialReactingPercentage.TabIndex = 57
	Me.lblXMaterialReactingPercentage.Text = "Material reacting"
	'
	'txtBaseMaterialReactingPercentage
	'
	Me.txtBaseMaterialReactingPercentage.Location = New System.Drawing.Point(404, 0)
	Me.txtBaseMaterialReactingPercentage.Name = "txtBaseMaterialReactingPercentage"
	Me.txtBaseMaterialReactingPercentage.Size = New System.Drawing.Size(152, 20)
	Me.txtBaseMaterialReactingPercentage.TabIndex = 0
	Me.txtBaseMaterialReactingPercentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
	'
	'txtProposedMaterialReactingPercentage
	'
	Me.txtProposedMaterialReactingPercentage.Location = New System.Drawing.Point(562, 0)
	Me.txtProposedMaterialReactingPercentage.Name = "txtProposedMaterialReactingPercentage"
	Me.txtProposedMaterialReactingPercentage.Size = New System.Drawing.Size(152, 20)
	Me.txtProposedMaterialReactingPercentage.TabIndex = 1
	Me.txtProposedMaterialReactingPercentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
	'
	'Panel94
	'
	Me.Panel94.Controls.Add(Me.cmdHelpCPIn)
	Me.Panel94.Controls.Add(Me.UcCoolCp)
	Me.Panel94.Controls.Add(Me.lblXCp)
	Me.Panel94.Controls.Add(Me.txtBaseCp)
	Me.Panel94.Controls.Add(Me.txtProposedCp)
	Me.Panel94.Location = New System.Drawing.Point(0, 182)
	Me.Panel94.Margin = New System.Windows.Forms.Padding(0)
	Me.Panel94.Name = "Panel94"
	Me.Panel94.Size = New System.Drawing.Size(734, 20)
	Me.Panel94.TabIndex = 810
	'
	'cmdHelpCPIn
	'
	Me.cmdHelpCPIn.BackColor = System.Drawing.Color.Transparent
	Me.cmdHelpCPIn.Image = CType(resources.GetObject("cmdHelpCPIn.Image"),System.Drawing.Image)
	Me.cmdHelpCPIn.Location = New System.Drawing.Point(719, 4)
	Me.cmdHelpCPIn.Name = "cmdHelpCPIn"
	Me.cmdHelpCPIn.Size = New System.Drawing.Size(12, 12)
	Me.cmdHelpCPIn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
	Me.cmdHelpCPIn.TabIndex = 823
	Me.cmdHelpCPIn.TabStop = false
	'
	'lblXCp
	'
	Me.lblXCp.AutoSize = true
	Me.lblXCp.ImeMode = System.Windows.Forms.ImeMode.NoControl
	Me.lblXCp.Location = New System.Drawing.Point(5, 3)
	Me.lblXCp.Name = "lblXCp"
	Me.lblXCp.Size = New System.Drawing.Size(32, 13)
	Me.lblXCp.TabIndex = 57
	Me.lblXCp.Text = "CP in"
	'
	'txtBaseCp
	'
	Me.txtBaseCp.Location = New System.Drawing.Point(404, 0)
	Me.txtBaseCp.Name = "txtBaseCp"
	Me.txtBaseCp.Size = New System.Drawing.Size(152, 20)
	Me.txtBaseCp.TabIndex = 0
	Me.txtBaseCp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
	'
	'txtProposedCp
	'
	Me.txtProposedCp.Location = New System.Drawing.Point(562, 0)
	Me.txtProposedCp.Name = "txtProposedCp"
	Me.txtProposedCp.Size = New System.Drawing.Size(152, 20)
	Me.txtProposedCp.TabIndex = 1
	Me.txtProposedCp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
	'
	'Panel93
	'
	Me.Panel93.Controls.Add(Me.lblXHumidity)
	Me.Panel93.Controls.Add(Me.cmdHelpHumidityIn)
	Me.Panel93.Controls.Add(Me.UcCoolHumidity)
	Me.Panel93.Controls.Add(Me.txtBaseHumidity)
	Me.Panel93.Controls.Add(Me.txtProposedHumidity)
	Me.Panel93.Location = New System.Drawing.Point(0, 159)
	Me.Panel93.Margin = New System.Windows.Forms.Padding(0)
	Me.Panel93.Name = "Panel93"
	Me.Panel93.Size = New System.Drawing.Size(734, 21)
	Me.Panel93.TabIndex = 809
	'
	'lblXHumidity
	'
	Me.lblXHumidity.AutoSize = true
	Me.lblXHumidity.ImeMode = System.Windows.Forms.ImeMode.NoControl
	Me.lblXHumidity.Location = New System.Drawing.Point(5, 4)
	Me.lblXHumidity.Name = "lblXHumidity"
	Me.lblXHumidity.Size = New System.Drawing.Size(47, 13)
	Me.lblXHumidity.TabIndex = 824
	Me.lblXHumidity.Text = "Humidity"
	'
	'cmdHelpHumidityIn
	'
	Me.cmdHelpHumidityIn.BackColor = System.Drawing.Color.Transparent
	Me.cmdHelpHumidityIn.Image = CType(resources.GetObject("cmdHelpHumidityIn.Image"),System.Drawing.Image)
	Me.cmdHelpHumidityIn.Location = New System.Drawing.Point(719, 4)
	Me.cmdHelpHumidityIn.Name = "cmdHelpHumidityIn"
	Me.cmdHelpHumidityIn.Size = New System.Drawing.Size(12, 12)
	Me.cmdHelpHumidityIn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
	Me.cmdHelpHumidityIn.TabIndex = 823
	Me.cmdHelpHumidityIn.TabStop = false
	'
	'txtBaseHumidity
	'
	Me.txtBaseHumidity.Location = New System.Drawing.Point(404, 0)
	Me.txtBaseHumidity.Name = "txtBaseHumidity"
	Me.txtBaseHumidity.Size = New System.Drawing.Size(152, 20)
	Me.txtBaseHumidity.TabIndex = 0
	Me.txtBaseHumidity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
	'
	'txtProposedHumidity
	'
	Me.txtProposedHumidity.Location = New System.Drawing.Point(562, 0)
	Me.txtProposedHumidity.Name = "txtProposedHumidity"
	Me.txtProposedHumidity.Size = New System.Drawing.Size(152, 20)
	Me.txtProposedHumidity.TabIndex = 1
	Me.txtProposedHumidity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
	'
	'Panel92
	'
	Me.Panel92.Controls.Add(Me.cmdHelpTemperatureIn)
	Me.Panel92.Controls.Add(Me.UcCoolTemperature)
	Me.Panel92.Controls.Add(Me.lblXTemperature)
	Me.Panel92.Controls.Add(Me.txtBaseTemperature)
	Me.Panel92.Controls.Add(Me.txtProposedTemperature)
	Me.Panel92.Location = New System.Drawing.Point(0, 136)
	Me.Panel92.Margin = New System.Windows.Forms.Padding(0)
	Me.Panel92.Name = "Panel92"
	Me.Panel92.Size = New System.Drawing.Size(734, 20)
	Me.Panel92.TabIndex = 808
	'
	'cmdHelpTemperatureIn
	'
	Me.cmdHelpTemperatureIn.BackColor = System.Drawing.Color.Transparent
	Me.cmdHelpTemperatureIn.Image = CType(resources.GetObject("cmdHelpTemperatureIn.Image"),System.Drawing.Image)
	Me.cmdHelpTemperatureIn.Location = New System.Drawing.Point(719, 4)
	Me.cmdHelpTemperatureIn.Name = "cmdHelpTemperatureIn"
	Me.cmdHelpTemperatureIn.Size = New System.Drawing.Size(12, 12)
	Me.cmdHelpTemperatureIn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
	Me.cmdHelpTemperatureIn.TabIndex = 823
	Me.cmdHelpTemperatureIn.TabStop = false
	'
	'lblXTemperature
	'
	Me.lblXTemperature.AutoSize = true
	Me.lblXTemperature.ImeMode = System.Windows.Forms.ImeMode.NoControl
	Me.lblXTemperature.Location = New System.Drawing.Point(5, 3)
	Me.lblXTemperature.Name = "lblXTemperature"
	Me.lblXTemperature.Size = New System.Drawing.Size(78, 13)
	Me.lblXTemperature.TabIndex = 57
	Me.lblXTemperature.Text = "Temperature in"
	'
	'txtBaseTemperature
	'
	Me.txtBaseTemperature.Location = New System.Drawing.Point(404, 0)
	Me.txtBaseTemperature.Name = "txtBaseTemperature"
	Me.txtBaseTemperature.Size = New System.Drawing.Size(152, 20)
	Me.txtBaseTemperature.TabIndex = 0
	Me.txtBaseTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
	'
	'txtProposedTemperature
	'
	Me.txtProposedTemperature.Location = New System.Drawing.Point(562, 0)
	Me.txtProposedTemperature.Name = "txtProposedTemperature"
	Me.txtProposedTemperature.Size = New System.Drawing.Size(152, 20)
	Me.txtProposedTemperature.TabIndex = 1
	Me.txtProposedTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
	'
	'Panel86
	'
	Me.Panel86.Controls.Add(Me.cmdHelpMaterialType)
	Me.Panel86.Controls.Add(Me.lblXCategory)
	Me.Panel86.Controls.Add(Me.cboBaseCategory)
	Me.Panel86.Controls.Add(Me.cboProposedCategory)
	Me.Panel86.Location = New System.Drawing.Point(0, 24)
	Me.Panel86.Margin = New System.Windows.Forms.Padding(0)
	Me.Panel86.Name = "Panel86"
	Me.Panel86.Size = New System.Drawing.Size(734, 21)
	Me.Panel86.TabIndex = 803
	'
	'cmdHelpMaterialType
	'
	Me.cmdHelpMaterialType.BackColor = System.Drawing.Color.Transparent
	Me.cmdHelpMaterialType.Image = CType(resources.GetObject("cmdHelpMaterialType.Image"),System.Drawing.Image)
	Me.cmdHelpMaterialType.Location = New System.Drawing.Point(719, 5)
	Me.cmdHelpMaterialType.Name = "cmdHelpMaterialType"
	Me.cmdHelpMaterialType.Size = New System.Drawing.Size(12, 12)
	Me.cmdHelpMaterialType.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
	Me.cmdHelpMaterialType.TabIndex = 822
	Me.cmdHelpMaterialType.TabStop = false
	'
	'lblXCategory
	'
	Me.lblXCategory.AutoSize = true
	Me.lblXCategory.ImeMode = System.Windows.Forms.ImeMode.NoControl
	Me.lblXCategory.Location = New System.Drawing.Point(5, 4)
	Me.lblXCategory.Name = "lblXCategory"
	Me.lblXCategory.Size = New System.Drawing.Size(67, 13)
	Me.lblXCategory.TabIndex = 55
	Me.lblXCategory.Text = "Material type"
	'
	'cboBaseCategory
	'
	Me.cboBaseCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
	Me.cboBaseCategory.DropDownWidth = 152
	Me.cboBaseCategory.FormattingEnabled = true
	Me.cboBaseCategory.Location = New System.Drawing.Point(404, 0)
	Me.cboBaseCategory.Name = "cboBaseCategory"
	Me.cboBaseCategory.Size = New System.Drawing.Size(152, 21)
	Me.cboBaseCategory.TabIndex = 0
	'
	'cboProposedCategory
	'
	Me.cboProposedCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
	Me.cboProposedCategory.DropDownWidth = 152
	Me.cboProposedCategory.FormattingEnabled = true
	Me.cboProposedCategory.Location = New System.Drawing.Point(562, 0)
	Me.cboProposedCategory.Name = "cboProposedCategory"
	Me.cboProposedCategory.Size = New System.Drawing.Size(152, 21)
	Me.cboProposedCategory.TabIndex = 1
	'
	'Panel87
	'
	Me.Panel87.Controls.Add(Me.cmdHelpFlowRateIn)
	Me.Panel87.Controls.Add(Me.UcCoolFlowrate)
	Me.Panel87.Controls.Add(Me.lblXFlowrate)
	Me.Panel87.Controls.Add(Me.txtBaseFlowrate)
	Me.Panel87.Controls.Add(Me.txtProposedFlowrate)
	Me.Panel87.Location = New System.Drawing.Point(0, 113)
	Me.Panel87.Margin = New System.Windows.Forms.Padding(0)
	Me.Panel87.Name = "Panel87"
	Me.Panel87.Size = New System.Drawing.Size(734, 20)
	Me.Panel87.TabIndex = 807
	'
	'cmdHelpFlowRateIn
	'
	Me.cmdHelpFlowRateIn.BackColor = System.Drawing.Color.Transparent
	Me.cmdHelpFlowRateIn.Image = CType(resources.GetObject("cmdHelpFlowRateIn.Image"),System.Drawing.Image)
	Me.cmdHelpFlowRateIn.Location = New System.Drawing.Point(719, 4)
	Me.cmdHelpFlowRateIn.Name = "cmdHelpFlowRateIn"
	Me.cmdHelpFlowRateIn.Size = New System.Drawing.Size(12, 12)
	Me.cmdHelpFlowRateIn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
	Me.cmdHelpFlowRateIn.TabIndex = 823
	Me.cmdHelpFlowRateIn.TabStop = false
	'
	'lblXFlowrate
	'
	Me.lblXFlowrate.AutoSize = true
	Me.lblXFlowrate.ImeMode = System.Windows.Forms.ImeMode.NoControl
	Me.lblXFlowrate.Location = New System.Drawing.Point(5, 3)
	Me.lblXFlowrate.Name = "lblXFlowrate"
	Me.lblXFlowrate.Size = New System.Drawing.Size(61, 13)
	Me.lblXFlowrate.TabIndex = 57
	Me.lblXFlowrate.Text = "Flow rate in"
	'
	'txtBaseFlowrate
	'
	Me.txtBaseFlowrate.Location = New System.Drawing.Point(404, 0)
	Me.txtBaseFlowrate.Name = "txtBaseFlowrate"
	Me.txtBaseFlowrate.Size = New System.Drawing.Size(152, 20)
	Me.txtBaseFlowrate.TabIndex = 0
	Me.txtBaseFlowrate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
	'
	'txtProposedFlowrate
	'
	Me.txtProposedFlowrate.Location = New System.Drawing.Point(562, 0)
	Me.txtProposedFlowrate.Name = "txtProposedFlowrate"
	Me.txtProposedFlowrate.Size = New System.Drawing.Size(152, 20)
	Me.txtProposedFlowrate.TabIndex = 1
	Me.txtProposedFlowrate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
	'
	'Panel89
	'
	Me.Panel89.Controls.Add(Me.chkProposedIsFusing)
	Me.Panel89.Controls.Add(Me.chkBaseIsFusing)
	Me.Panel89.Controls.Add(Me.cmdHelpIsFusing)
	Me.Panel89.Controls.Add(Me.lblXIsFusing)
	Me.Panel89.Location = New System.Drawing.Point(0, 46)
	Me.Panel89.Margin = New System.Windows.Forms.Padding(0)
	Me.Panel89.Name = "Panel89"
	Me.Panel89.Size = New System.Drawing.Size(734, 20)
	Me.Panel89.TabIndex = 804
	'
	'chkProposedIsFusing
	'
	Me.chkProposedIsFusing.AutoSize = true
	Me.chkProposedIsFusing.Location = New System.Drawing.Point(631, 3)
	Me.chkProposedIsFusing.Name = "chkProposedIsFusing"
	Me.chkProposedIsFusing.Size = New System.Drawing.Size(15, 14)
	Me.chkProposedIsFusing.TabIndex = 1
	Me.chkProposedIsFusing.UseVisualStyleBackColor = true
	'
	'chkBaseIsFusing
	'
	Me.chkBaseIsFusing.AutoSize = true
	Me.chkBaseIsFusing.Location = New System.Drawing.Point(473, 3)
	Me.chkBaseIsFusing.Name = "chkBaseIsFusing"
	Me.chkBaseIsFusing.Size = New System.Drawing.Size(15, 14)
	Me.chkBaseIsFusing.TabIndex = 0
	Me.chkBaseIsFusing.UseVisualStyleBackColor = true
	'
	'cmdHelpIsFusing
	'
	Me.cmdHelpIsFusing.BackColor = System.Drawing.Color.Transparent
	Me.cmdHelpIsFusing.Image = CType(resources.GetObject("cmdHelpIsFusing.Image"),System.Drawing.Image)
	Me.cmdHelpIsFusing.Location = New System.Drawing.Point(719, 4)
	Me.cmdHelpIsFusing.Name = "cmdHelpIsFusing"
	Me.cmdHelpIsFusing.Size = New System.Drawing.Size(12, 12)
	Me.cmdHelpIsFusing.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
	Me.cmdHelpIsFusing.TabIndex = 823
	Me.cmdHelpIsFusing.TabStop = false
	'
	'lblXIsFusing
	'
	Me.lblXIsFusing.AutoSize = true
	Me.lblXIsFusing.ImeMode = System.Windows.Forms.ImeMode.NoControl
	Me.lblXIsFusing.Location = New System.Drawing.Point(5, 3)
	Me.lblXIsFusing.Name = "lblXIsFusing"
	Me.lblXIsFusing.Size = New System.Drawing.Size(38, 13)
	Me.lblXIsFusing.TabIndex = 57
	Me.lblXIsFusing.Text = "Fusing"
	'
	'Panel90
	'
	Me.Panel90.Controls.Add(Me.cmdHelpFusingLatentHeat)
	Me.Panel90.Controls.Add(Me.UcCoolFusingLatentHeat)
	Me.Panel90.Controls.Add(Me.lblXFusingLatentHeat)
	Me.Panel90.Controls.Add(Me.txtBaseFusingLatentHeat)
	Me.Panel90.Controls.Add(Me.txtProposedFusingLatentHeat)
	Me.Panel90.Location = New System.Drawing.Point(0, 91)
	Me.Panel90.Margin = New System.Windows.Forms.Padding(0)
	Me.Panel90.Name = "Panel90"
	Me.Panel90.Size = New System.Drawing.Size(734, 20)
	Me.Panel90.TabIndex = 805
	'
	'cmdHelpFusingLatentHeat
	'
	Me.cmdHelpFusingLatentHeat.BackColor = System.Drawing.Color.Transparent
	Me.cmdHelpFusingLatentHeat.Image = CType(resources.GetObject("cmdHelpFusingLatentHeat.Image"),System.Drawing.Image)
	Me.cmdHelpFusingLatentHeat.Location = New System.Drawing.Point(719, 4)
	Me.cmdHelpFusingLatentHeat.Name = "cmdHelpFusingLatentHeat"
	Me.cmdHelpFusingLatentHeat.Size = New System.Drawing.Size(12, 12)
	Me.cmdHelpFusingLatentHeat.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
	Me.cmdHelpFusingLatentHeat.TabIndex = 823
	Me.cmdHelpFusingLatentHeat.TabStop = false
	'
	'lblXFusingLatentHeat
	'
	Me.lblXFusingLatentHeat.AutoSize = true
	Me.lblXFusingLatentHeat.ImeMode = System.Windows.Forms.ImeMode.NoControl
	Me.lblXFusingLatentHeat.Location = New System.Drawing.Point(5, 3)
	Me.lblXFusingLatentHeat.Name = "lblXFusingLatentHeat"
	Me.lblXFusingLatentHeat.Size = New System.Drawing.Size(91, 13)
	Me.lblXFusingLatentHeat.TabIndex = 57
	Me.lblXFusingLatentHeat.Text = "Fusing latent heat"
	'
	'txtBaseFusingLatentHeat
	'
	Me.txtBaseFusingLatentHeat.Location = New System.Drawing.Point(404, 0)
	Me.txtBaseFusingLatentHeat.Name = "txtBaseFusingLatentHeat"
	Me.txtBaseFusingLatentHeat.Size = New System.Drawing.Size(152, 20)
	Me.txtBaseFusingLatentHeat.TabIndex = 0
	Me.txtBaseFusingLatentHeat.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
	'
	'txtProposedFusingLatentHeat
	'
	Me.txtProposedFusingLatentHeat.Location = New System.Drawing.Point(562, 0)
	Me.txtProposedFusingLatentHeat.Name = "txtProposedFusingLatentHeat"
	Me.txtProposedFusingLatentHeat.Size = New System.Drawing.Size(152, 20)
	Me.txtProposedFusingLatentHeat.TabIndex = 1
	Me.txtProposedFusingLatentHeat.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
	'
	'Panel91
	'
	Me.Panel91.Controls.Add(Me.lblXIndex)
	Me.Panel91.Controls.Add(Me.cmdHelpDescription)
	Me.Panel91.Controls.Add(Me.txtBaseDescription)
	Me.Panel91.Controls.Add(Me.txtProposedDescription)
	Me.Panel91.Location = New System.Drawing.Point(0, 2)
	Me.Panel91.Margin = New System.Windows.Forms.Padding(0)
	Me.Panel91.Name = "Panel91"
	Me.Panel91.Size = New System.Drawing.Size(734, 20)
	Me.Panel91.TabIndex = 802
	'
	'lblXIndex
	'
	Me.lblXIndex.AutoSize = true
	Me.lblXIndex.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
	Me.lblXIndex.Location = New System.Drawing.Point(4, 4)
	Me.lblXIndex.Name = "lblXIndex"
	Me.lblXIndex.Size = New System.Drawing.Size(123, 13)
	Me.lblXIndex.TabIndex = 824
	Me.lblXIndex.Text = "Additional material #"
	'
	'cmdHelpDescription
	'
	Me.cmdHelpDescription.BackColor = System.Drawing.Color.Transparent
	Me.cmdHelpDescription.Image = CType(resources.GetObject("cmdHelpDescription.Image"),System.Drawing.Image)
	Me.cmdHelpDescription.Location = New System.Drawing.Point(719, 4)
	Me.cmdHelpDescription.Name = "cmdHelpDescription"
	Me.cmdHelpDescription.Size = New System.Drawing.Size(12, 12)
	Me.cmdHelpDescription.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
	Me.cmdHelpDescription.TabIndex = 823
	Me.cmdHelpDescription.TabStop = false
	'
	'txtBaseDescription
	'
	Me.txtBaseDescription.Location = New System.Drawing.Point(404, 0)
	Me.txtBaseDescription.Name = "txtBaseDescription"
	Me.txtBaseDescription.Size = New System.Drawing.Size(152, 20)
	Me.txtBaseDescription.TabIndex = 0
	Me.txtBaseDescription.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
	'
	'txtProposedDescription
	'
	Me.txtProposedDescription.Location = New System.Drawing.Point(562, 0)
	Me.txtProposedDescription.Name = "txtProposedDescription"
	Me.txtProposedDescription.Size = New System.Drawing.Size(152, 20)
	Me.txtProposedDescription.TabIndex = 1
	Me.txtProposedDescription.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
	'
	'Panel88
	'
	Me.Panel88.Controls.Add(Me.cmdHelpFusingTemperature)
	Me.Panel88.Controls.Add(Me.UcCoolFusingTemperature)
	Me.Panel88.Controls.Add(Me.lblXFusingTemperature)
	Me.Panel88.Controls.Add(Me.txtBaseFusingTemperature)
	Me.Panel88.Controls.Add(Me.txtProposedFusingTemperature)
	Me.Panel88.Location = New System.Drawing.Point(0, 68)
	Me.Panel88.Margin = New System.Windows.Forms.Padding(0)
	Me.Panel88.Name = "Panel88"
	Me.Panel88.Size = New System.Drawing.Size(734, 20)
	Me.Panel88.TabIndex = 817
	'
	'cmdHelpFusingTemperature
	'
	Me.cmdHelpFusingTemperature.BackColor = System.Drawing.Color.Transparent
	Me.cmdHelpFusingTemperature.Image = CType(resources.GetObject("cmdHelpFusingTemperature.Image"),System.Drawing.Image)
	Me.cmdHelpFusingTemperature.Location = New System.Drawing.Point(719, 4)
	Me.cmdHelpFusingTemperature.Name = "cmdHelpFusingTemperature"
	Me.cmdHelpFusingTemperature.Size = New System.Drawing.Size(12, 12)
	Me.cmdHelpFusingTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
	Me.cmdHelpFusingTemperature.TabIndex = 823
	Me.cmdHelpFusingTemperature.TabStop = false
	'
	'lblXFusingTemperature
	'
	Me.lblXFusingTemperature.AutoSize = true
	Me.lblXFusingTemperature.ImeMode = System.Windows.Forms.ImeMode.NoControl
	Me.lblXFusingTemperature.Location = New System.Drawing.Point(5, 3)
	Me.lblXFusingTemperature.Name = "lblXFusingTemperature"
	Me.lblXFusingTemperature.Size = New System.Drawing.Size(97, 13)
	Me.lblXFusingTemperature.TabIndex = 57
	Me.lblXFusingTemperature.Text = "Fusing temperature"
	'
	'txtBaseFusingTemperature
	'
	Me.txtBaseFusingTemperature.Location = New System.Drawing.Point(404, 0)
	Me.txtBaseFusingTemperature.Name = "txtBaseFusingTemperature"
	Me.txtBaseFusingTemperature.Size = New System.Drawing.Size(152, 20)
	Me.txtBaseFusingTemperature.TabIndex = 0
	Me.txtBaseFusingTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
	'
	'txtProposedFusingTemperature
	'
	Me.txtProposedFusingTemperature.Location = New System.Drawing.Point(562, 0)
	Me.txtProposedFusingTemperature.Name = "txtProposedFusingTemperature"
	Me.txtProposedFusingTemperature.Size = New System.Drawing.Size(152, 20)
	Me.txtProposedFusingTemperature.TabIndex = 1
	Me.txtProposedFusingTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
	'
	'UcCoolFusingTemperature
	'
	Me.UcCoolFusingTemperature.ColorTheme = GalviNor.Util.Form.ColorThemeType.Standard
	Me.UcCoolFusingTemperature.ConserveDefaultValue = false
	Me.UcCoolFusingTemperature.DefaultValue = "C"
	Me.UcCoolFusingTemperature.IgnoreComboBox = false
	Me.UcCoolFusingTemperature.Location = New System.Drawing.Point(307, 0)
	Me.UcCoolFusingTemperature.MaximumSize = New System.Drawing.Size(0, 21)
	Me.UcCoolFusingTemperature.MinimumSize = New System.Drawing.Size(60, 21)
	Me.UcCoolFusingTemperature.Name = "UcCoolFusingTemperature"
	Me.UcCoolFusingTemperature.ReadOnly = false
	Me.UcCoolFusingTemperature.Size = New System.Drawing.Size(60, 21)
	Me.UcCoolFusingTemperature.TabIndex = 2
	Me.UcCoolFusingTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
	'
	'UcCoolCOReleased
	'
	Me.UcCoolCOReleased.ColorTheme = GalviNor.Util.Form.ColorThemeType.Standard
	Me.UcCoolCOReleased.ConserveDefaultValue = false
	Me.UcCoolCOReleased.DefaultValue = "kg/kg"
	Me.UcCoolCOReleased.IgnoreComboBox = false
	Me.UcCoolCOReleased.Location = New System.Drawing.Point(307, 0)
	Me.UcCoolCOReleased.MaximumSize = New System.Drawing.Size(0, 21)
	Me.UcCoolCOReleased.MinimumSize = New System.Drawing.Size(60, 21)
	Me.UcCoolCOReleased.Name = "UcCoolCOReleased"
	Me.UcCoolCOReleased.ReadOnly = true
	Me.UcCoolCOReleased.Size = New System.Drawing.Size(60, 21)
	Me.UcCoolCOReleased.TabIndex = 2
	Me.UcCoolCOReleased.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
	'
	'UcCoolO2Released
	'
	Me.UcCoolO2Released.ColorTheme = GalviNor.Util.Form.ColorThemeType.Standard
	Me.UcCoolO2Released.ConserveDefaultValue = false
	Me.UcCoolO2Released.DefaultValue = "kg/kg"
	Me.UcCoolO2Released.IgnoreComboBox = false
	Me.UcCoolO2Released.Location = New System.Drawing.Point(307, 0)
	Me.UcCoolO2Released.MaximumSize = New System.Drawing.Size(0, 21)
	Me.UcCoolO2Released.MinimumSize = New System.Drawing.Size(60, 21)
	Me.UcCoolO2Released.Name = "UcCoolO2Released"
	Me.UcCoolO2Released.ReadOnly = false
	Me.UcCoolO2Released.Size = New System.Drawing.Size(60, 21)
	Me.UcCoolO2Released.TabIndex = 2
	Me.UcCoolO2Released.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
	'
	'UcCoolCO2Released
	'
	Me.UcCoolCO2Released.ColorTheme = GalviNor.Util.Form.ColorThemeType.Standard
	Me.UcCoolCO2Released.ConserveDefaultValue = false
	Me.UcCoolCO2Released.DefaultValue = "kg/kg"
	Me.UcCoolCO2Released.IgnoreComboBox = false
	Me.UcCoolCO2Released.Location = New System.Drawing.Point(307, 0)
	Me.UcCoolCO2Released.MaximumSize = New System.Drawing.Size(0, 21)
	Me.UcCoolCO2Released.MinimumSize = New System.Drawing.Size(60, 21)
	Me.UcCoolCO2Released.Name = "UcCoolCO2Released"
	Me.UcCoolCO2Released.ReadOnly = false
	Me.UcCoolCO2Released.Size = New System.Drawing.Size(60, 21)
	Me.UcCoolCO2Released.TabIndex = 2
	Me.UcCoolCO2Released.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
	'
	'UcCoolPercentageFoundInEndProduct
	'
	Me.UcCoolPercentageFoundInEndProduct.ColorTheme = GalviNor.Util.Form.ColorThemeType.Standard
	Me.UcCoolPercentageFoundInEndProduct.ConserveDefaultValue = false
	Me.UcCoolPercentageFoundInEndProduct.DefaultValue = "%"
	Me.UcCoolPercentageFoundInEndProduct.IgnoreComboBox = false
	Me.UcCoolPercentageFoundInEndProduct.Location = New System.Drawing.Point(307, 0)
	Me.UcCoolPercentageFoundInEndProduct.MaximumSize = New System.Drawing.Size(0, 21)
	Me.UcCoolPercentageFoundInEndProduct.MinimumSize = New System.Drawing.Size(60, 21)
	Me.UcCoolPercentageFoundInEndProduct.Name = "UcCoolPercentageFoundInEndProduct"
	Me.UcCoolPercentageFoundInEndProduct.ReadOnly = true
	Me.UcCoolPercentageFoundInEndProduct.Size = New System.Drawing.Size(60, 21)
	Me.UcCoolPercentageFoundInEndProduct.TabIndex = 2
	Me.UcCoolPercentageFoundInEndProduct.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
	'
	'UcCoolEnergyReactingMaterial
	'
	Me.UcCoolEnergyReactingMaterial.ColorTheme = GalviNor.Util.Form.ColorThemeType.Standard
	Me.UcCoolEnergyReactingMaterial.ConserveDefaultValue = false
	Me.UcCoolEnergyReactingMaterial.DefaultValue = "kJ/kg"
	Me.UcCoolEnergyReactingMaterial.IgnoreComboBox = false
	Me.UcCoolEnergyReactingMaterial.Location = New System.Drawing.Point(307, 0)
	Me.UcCoolEnergyReactingMaterial.MaximumSize = New System.Drawing.Size(0, 21)
	Me.UcCoolEnergyReactingMaterial.MinimumSize = New System.Drawing.Size(60, 21)
	Me.UcCoolEnergyReactingMaterial.Name = "UcCoolEnergyReactingMaterial"
	Me.UcCoolEnergyReactingMaterial.ReadOnly = false
	Me.UcCoolEnergyReactingMaterial.Size = New System.Drawing.Size(60, 21)
	Me.UcCoolEnergyReactingMaterial.TabIndex = 2
	Me.UcCoolEnergyReactingMaterial.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
	'
	'UcCoolMaterialReactingPercentage
	'
	Me.UcCoolMaterialReactingPercentage.ColorTheme = GalviNor.Util.Form.ColorThemeType.Standard
	Me.UcCoolMaterialReactingPercentage.ConserveDefaultValue = false
	Me.UcCoolMaterialReactingPercentage.DefaultValue = "%"
	Me.UcCoolMaterialReactingPercentage.IgnoreComboBox = false
	Me.UcCoolMaterialReactingPercentage.Location = New System.Drawing.Point(307, 0)
	Me.UcCoolMaterialReactingPercentage.MaximumSize = New System.Drawing.Size(0, 21)
	Me.UcCoolMaterialReactingPercentage.MinimumSize = New System.Drawing.Size(60, 21)
	Me.UcCoolMaterialReactingPercentage.Name = "UcCoolMaterialReactingPercentage"
	Me.UcCoolMaterialReactingPercentage.ReadOnly = true
	Me.UcCoolMaterialReactingPercentage.Size = New System.Drawing.Size(60, 21)
	Me.UcCoolMaterialReactingPercentage.TabIndex = 2
	Me.UcCoolMaterialReactingPercentage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
	'
	'UcCoolCp
	'
	Me.UcCoolCp.ColorTheme = GalviNor.Util.Form.ColorThemeType.Standard
	Me.UcCoolCp.ConserveDefaultValue = false
	Me.UcCoolCp.DefaultValue = "%"
	Me.UcCoolCp.IgnoreComboBox = false
	Me.UcCoolCp.Location = New System.Drawing.Point(307, 0)
	Me.UcCoolCp.MaximumSize = New System.Drawing.Size(0, 21)
	Me.UcCoolCp.MinimumSize = New System.Drawing.Size(60, 21)
	Me.UcCoolCp.Name = "UcCoolCp"
	Me.UcCoolCp.ReadOnly = false
	Me.UcCoolCp.Size = New System.Drawing.Size(60, 21)
	Me.UcCoolCp.TabIndex = 2
	Me.UcCoolCp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
	'
	'UcCoolHumidity
	'
	Me.UcCoolHumidity.ColorTheme = GalviNor.Util.Form.ColorThemeType.Standard
	Me.UcCoolHumidity.ConserveDefaultValue = false
	Me.UcCoolHumidity.DefaultValue = "%"
	Me.UcCoolHumidity.IgnoreComboBox = false
	Me.UcCoolHumidity.Location = New System.Drawing.Point(307, 0)
	Me.UcCoolHumidity.MaximumSize = New System.Drawing.Size(0, 21)
	Me.UcCoolHumidity.MinimumSize = New System.Drawing.Size(60, 21)
	Me.UcCoolHumidity.Name = "UcCoolHumidity"
	Me.UcCoolHumidity.ReadOnly = false
	Me.UcCoolHumidity.Size = New System.Drawing.Size(60, 21)
	Me.UcCoolHumidity.TabIndex = 2
	Me.UcCoolHumidity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
	'
	'UcCoolTemperature
	'
	Me.UcCoolTemperature.ColorTheme = GalviNor.Util.Form.ColorThemeType.Standard
	Me.UcCoolTemperature.ConserveDefaultValue = false
	Me.UcCoolTemperature.DefaultValue = "C"
	Me.UcCoolTemperature.IgnoreComboBox = false
	Me.UcCoolTemperature.Location = New System.Drawing.Point(307, 0)
	Me.UcCoolTemperature.MaximumSize = New System.Drawing.Size(0, 21)
	Me.UcCoolTemperature.MinimumSize = New System.Drawing.Size(60, 21)
	Me.UcCoolTemperature.Name = "UcCoolTemperature"
	Me.UcCoolTemperature.ReadOnly = false
	Me.UcCoolTemperature.Size = New System.Drawing.Size(60, 21)
	Me.UcCoolTemperature.TabIndex = 2
	Me.UcCoolTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
	'
	'UcCoolFlowrate
	'
	Me.UcCoolFlowrate.ColorTheme = GalviNor.Util.Form.ColorThemeType.Standard
	Me.UcCoolFlowrate.ConserveDefaultValue = false
	Me.UcCoolFlowrate.DefaultValue = "kg/s"
	Me.UcCoolFlowrate.IgnoreComboBox = false
	Me.UcCoolFlowrate.Location = New System.Drawing.Point(307, 0)
	Me.UcCoolFlowrate.MaximumSize = New System.Drawing.Size(0, 21)
	Me.UcCoolFlowrate.MinimumSize = New System.Drawing.Size(60, 21)
	Me.UcCoolFlowrate.Name = "UcCoolFlowrate"
	Me.UcCoolFlowrate.ReadOnly = false
	Me.UcCoolFlowrate.Size = New System.Drawing.Size(60, 21)
	Me.UcCoolFlowrate.TabIndex = 2
	Me.UcCoolFlowrate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
	'
	'UcCoolFusingLatentHeat
	'
	Me.UcCoolFusingLatentHeat.ColorTheme = GalviNor.Util.Form.ColorThemeType.Standard
	Me.UcCoolFusingLatentHeat.ConserveDefaultValue = false
	Me.UcCoolFusingLatentHeat.DefaultValue = "kJ/kg"
	Me.UcCoolFusingLatentHeat.IgnoreComboBox = false
	Me.UcCoolFusingLatentHeat.Location = New System.Drawing.Point(307, 0)
	Me.UcCoolFusingLatentHeat.MaximumSize = New System.Drawing.Size(0, 21)
	Me.UcCoolFusingLatentHeat.MinimumSize = New System.Drawing.Size(60, 21)
	Me.UcCoolFusingLatentHeat.Name = "UcCoolFusingLatentHeat"
	Me.UcCoolFusingLatentHeat.ReadOnly = false
	Me.UcCoolFusingLatentHeat.Size = New System.Drawing.Size(60, 21)
	Me.UcCoolFusingLatentHeat.TabIndex = 2
	Me.UcCoolFusingLatentHeat.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
	'
	'ucAdditionalMaterial
	'
	Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
	Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
	Me.Controls.Add(Me.Panel88)
	Me.Controls.Add(Me.Panel98)
	Me.Controls.Add(Me.Panel99)
	Me.Controls.Add(Me.Panel100)
	Me.Controls.Add(Me.Panel95)
	Me.Controls.Add(Me.Panel96)
	Me.Controls.Add(Me.Panel97)
	Me.Controls.Add(Me.Panel94)
	Me.Controls.Add(Me.Panel93)
	Me.Controls.Add(Me.Panel92)
	Me.Controls.Add(Me.Panel86)
	Me.Controls.Add(Me.Panel87)
	Me.Controls.Add(Me.Panel89)
	Me.Controls.Add(Me.Panel90)
	Me.Controls.Add(Me.Panel91)
	Me.Name = "ucAdditionalMaterial"
	Me.Size = New System.Drawing.Size(735, 341)
	Me.Panel98.ResumeLayout(false)
	Me.Panel98.PerformLayout
	CType(Me.cmdHelpCOReleased,System.ComponentModel.ISupportInitialize).EndInit
	Me.Panel99.ResumeLayout(false)
	Me.Panel99.PerformLayout
	CType(Me.cmdHelpO2Released,System.ComponentModel.ISupportInitialize).EndInit
	Me.Panel100.ResumeLayout(false)
	Me.Panel100.PerformLayout
	CType(Me.cmdHelpCO2Released,System.ComponentModel.ISupportInitialize).EndInit
	Me.Panel95.ResumeLayout(false)
	Me.Panel95.PerformLayout
	CType(Me.cmdHelpMaterialInEndProduct,System.ComponentModel.ISupportInitialize).EndInit
	Me.Panel96.ResumeLayout(false)
	Me.Panel96.PerformLayout
	CType(Me.cmdHelpEnergyReleased,System.ComponentModel.ISupportInitialize).EndInit
	Me.Panel97.ResumeLayout(false)
	Me.Panel97.PerformLayout
	CType(Me.cmdHelpMaterialReacting,System.ComponentModel.ISupportInitialize).EndInit
	Me.Panel94.ResumeLayout(false)
	Me.Panel94.PerformLayout
	CType(Me.cmdHelpCPIn,System.ComponentModel.ISupportInitialize).EndInit
	Me.Panel93.ResumeLayout(false)
	Me.Panel93.PerformLayout
	CType(Me.cmdHelpHumidityIn,System.ComponentModel.ISupportInitialize).EndInit
	Me.Panel92.ResumeLayout(false)
	Me.Panel92.PerformLayout
	CType(Me.cmdHelpTemperatureIn,System.ComponentModel.ISupportInitialize).EndInit
	Me.Panel86.ResumeLayout(false)
	Me.Panel86.PerformLayout
	CType(Me.cmdHelpMaterialType,System.ComponentModel.ISupportInitialize).EndInit
	Me.Panel87.ResumeLayout(false)
	Me.Panel87.PerformLayout
	CType(Me.cmdHelpFlowRateIn,System.ComponentModel.ISupportInitialize).EndInit
	Me.Panel89.ResumeLayout(false)
	Me.Panel89.PerformLayout
	CType(Me.cmdHelpIsFusing,System.ComponentModel.ISupportInitialize).EndInit
	Me.Panel90.ResumeLayout(false)
	Me.Panel90.PerformLayout
	CType(Me.cmdHelpFusingLatentHeat,System.ComponentModel.ISupportInitialize).EndInit
	Me.Panel91.ResumeLayout(false)
	Me.Panel91.PerformLayout
	CType(Me.cmdHelpDescription,System.ComponentModel.ISupportInitialize).EndInit
	Me.Panel88.ResumeLayout(false)
	Me.Panel88.PerformLayout
	CType(Me.cmdHelpFusingTemperature,System.ComponentModel.ISupportInitialize).EndInit
	Me.ResumeLayout(false)

End Sub

End Class
End Namespace
