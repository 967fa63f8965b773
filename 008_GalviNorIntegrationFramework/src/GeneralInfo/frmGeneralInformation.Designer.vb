Namespace GeneralInfo
Partial Class frmGeneralInformation
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtMainActivity = New System.Windows.Forms.TextBox()
        Me.lblXMainActivity = New System.Windows.Forms.Label()
        Me.cboLocation = New System.Windows.Forms.ComboBox()
        Me.txtIndustrialSector = New System.Windows.Forms.TextBox()
        Me.txtPreparedFor = New System.Windows.Forms.TextBox()
        Me.txtPreparedBy = New System.Windows.Forms.TextBox()
        Me.txtProjectName = New System.Windows.Forms.TextBox()
        Me.lblXIndustrialSector = New System.Windows.Forms.Label()
        Me.lblXLocation = New System.Windows.Forms.Label()
        Me.lblXPreparedFor = New System.Windows.Forms.Label()
        Me.lblXPreparedBy = New System.Windows.Forms.Label()
        Me.lblXProjectName = New System.Windows.Forms.Label()
        Me.cboWaterUnit = New System.Windows.Forms.ComboBox()
        Me.FuelGroup = New System.Windows.Forms.GroupBox()
        Me.ucElectricityCostUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.cboLHVUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.cboHHVUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.cboElectricityCO2Unit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.txtElectricityCO2 = New System.Windows.Forms.TextBox()
        Me.lblXCo2Unit = New System.Windows.Forms.Label()
        Me.lblXCO2 = New System.Windows.Forms.Label()
        Me.lblCustomCO2 = New System.Windows.Forms.Label()
        Me.lblOil6LowSulphurCO2 = New System.Windows.Forms.Label()
        Me.lblOil2LowSulphurCO2 = New System.Windows.Forms.Label()
        Me.lblOil6CO2 = New System.Windows.Forms.Label()
        Me.lblOil2CO2 = New System.Windows.Forms.Label()
        Me.lblNaturalGasCO2 = New System.Windows.Forms.Label()
        Me.lblElectricityLHV = New System.Windows.Forms.Label()
        Me.lblCustomLHV = New System.Windows.Forms.Label()
        Me.lblOil6LowSulphurLHV = New System.Windows.Forms.Label()
        Me.lblOil6LHV = New System.Windows.Forms.Label()
        Me.lblOil2LowSulphurLHV = New System.Windows.Forms.Label()
        Me.lblOil2LHV = New System.Windows.Forms.Label()
        Me.lblNaturalGasLHV = New System.Windows.Forms.Label()
        Me.lblXLHV = New System.Windows.Forms.Label()
        Me.UcCoolComboboxFuel = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.ucOil6LowSulphurUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.ucOil6Unit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.ucOil2LowSulphurUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.ucOil2Unit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.ucNaturalGasUnit = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblElectricityHHV = New System.Windows.Forms.Label()
        Me.lblElectricityCost = New System.Windows.Forms.Label()
        Me.txtElectricityCost = New System.Windows.Forms.TextBox()
        Me.lblXFuelEnergyUnit = New System.Windows.Forms.Label()
        Me.lblXUnit = New System.Windows.Forms.Label()
        Me.lblCustomHHV = New System.Windows.Forms.Label()
        Me.lblOil6LowSulphurHHV = New System.Windows.Forms.Label()
        Me.lblOil6HHV = New System.Windows.Forms.Label()
        Me.lblOil2LowSulphurHHV = New System.Windows.Forms.Label()
        Me.lblOil2HHV = New System.Windows.Forms.Label()
        Me.lblNaturalGasHHV = New System.Windows.Forms.Label()
        Me.cmdCustom = New System.Windows.Forms.Button()
        Me.cmdDeleteCustom = New System.Windows.Forms.Button()
        Me.lblXEnergyCost = New System.Windows.Forms.Label()
        Me.lblXHHV = New System.Windows.Forms.Label()
        Me.lblCustomCost = New System.Windows.Forms.Label()
        Me.lblOil6LowSulphurCost = New System.Windows.Forms.Label()
        Me.lblOil2LowSulphurCost = New System.Windows.Forms.Label()
        Me.lblOil6Cost = New System.Windows.Forms.Label()
        Me.lblOil2Cost = New System.Windows.Forms.Label()
        Me.lblNaturalGasCost = New System.Windows.Forms.Label()
        Me.lblXCustomUnit = New System.Windows.Forms.Label()
        Me.txtCustomCost = New System.Windows.Forms.TextBox()
        Me.lblXCostPerUnit = New System.Windows.Forms.Label()
        Me.chkCustom = New System.Windows.Forms.CheckBox()
        Me.chkOil6LowSulphurCost = New System.Windows.Forms.CheckBox()
        Me.chkOil2LowSulphurCost = New System.Windows.Forms.CheckBox()
        Me.lblXUserDefinedFuels = New System.Windows.Forms.Label()
        Me.txtOil6LowSulphurCost = New System.Windows.Forms.TextBox()
        Me.chkOil6Cost = New System.Windows.Forms.CheckBox()
        Me.txtOil6Cost = New System.Windows.Forms.TextBox()
        Me.txtOil2LowSulphurCost = New System.Windows.Forms.TextBox()
        Me.chkOil2Cost = New System.Windows.Forms.CheckBox()
        Me.txtOil2Cost = New System.Windows.Forms.TextBox()
        Me.chkNaturalGasCost = New System.Windows.Forms.CheckBox()
        Me.txtNaturalGasCost = New System.Windows.Forms.TextBox()
        Me.txtWaterCost = New System.Windows.Forms.TextBox()
        Me.lblXWaterCost = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.ProjectInfo = New System.Windows.Forms.TabPage()
        Me.EnergyData = New System.Windows.Forms.TabPage()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.cmdOK = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton()
        Me.FuelGroup.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.ProjectInfo.SuspendLayout()
        Me.EnergyData.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtMainActivity
        '
        Me.txtMainActivity.Location = New System.Drawing.Point(128, 137)
        Me.txtMainActivity.Multiline = True
        Me.txtMainActivity.Name = "txtMainActivity"
        Me.txtMainActivity.Size = New System.Drawing.Size(356, 60)
        Me.txtMainActivity.TabIndex = 5
        '
        'lblXMainActivity
        '
        Me.lblXMainActivity.AutoSize = True
        Me.lblXMainActivity.Location = New System.Drawing.Point(6, 140)
        Me.lblXMainActivity.Name = "lblXMainActivity"
        Me.lblXMainActivity.Size = New System.Drawing.Size(66, 13)
        Me.lblXMainActivity.TabIndex = 11
        Me.lblXMainActivity.Text = "Main activity"
        '
        'cboLocation
        '
        Me.cboLocation.FormattingEnabled = True
        Me.cboLocation.Items.AddRange(New Object() {"Alma, QC", "Baie Comeau, QC", "Brandon, MB", "Calgary, AB", "Charlottetown, IPE", "Corner Brook, NFL", "Edmonton, AB", "Edmundston, NB", "Halifax, NS", "Kamloops, BC", "Lethbridge, AB", "Moncton, NB", "Montreal, QC", "Ottawa, ON", "Prince Albert, SK", "Prince George, BC", "Quebec, QC", "Regina, SK", "Saint John, NB", "Saint John's, NFL", "Saskatoon, SK", "Sault Ste Marie, ON", "Sudbury, ON", "Sherbrooke, QC", "The Pas, MB", "Thunder Bay, ON", "Toronto, ON", "Val d'Or, QC", "Vancouver, BC", "Victoria, BC", "Windsor, ON", "Winnipeg, MB", "Yarmouth, NS"})
        Me.cboLocation.Location = New System.Drawing.Point(128, 84)
        Me.cboLocation.Name = "cboLocation"
        Me.cboLocation.Size = New System.Drawing.Size(181, CBO_UNIT_HEIGHT)
        Me.cboLocation.TabIndex = 3
        '
        'txtIndustrialSector
        '
        Me.txtIndustrialSector.Location = New System.Drawing.Point(128, 111)
        Me.txtIndustrialSector.Name = "txtIndustrialSector"
        Me.txtIndustrialSector.Size = New System.Drawing.Size(181, 20)
        Me.txtIndustrialSector.TabIndex = 4
        '
        'txtPreparedFor
        '
        Me.txtPreparedFor.Location = New System.Drawing.Point(128, 58)
        Me.txtPreparedFor.Name = "txtPreparedFor"
        Me.txtPreparedFor.Size = New System.Drawing.Size(181, 20)
        Me.txtPreparedFor.TabIndex = 2
        '
        'txtPreparedBy
        '
        Me.txtPreparedBy.Location = New System.Drawing.Point(128, 32)
        Me.txtPreparedBy.Name = "txtPreparedBy"
        Me.txtPreparedBy.Size = New System.Drawing.Size(181, 20)
        Me.txtPreparedBy.TabIndex = 1
        '
        'txtProjectName
        '
        Me.txtProjectName.Location = New System.Drawing.Point(128, 6)
        Me.txtProjectName.Name = "txtProjectName"
        Me.txtProjectName.Size = New System.Drawing.Size(181, 20)
        Me.txtProjectName.TabIndex = 0
        '
        'lblXIndustrialSector
        '
        Me.lblXIndustrialSector.AutoSize = True
        Me.lblXIndustrialSector.Location = New System.Drawing.Point(6, 114)
        Me.lblXIndustrialSector.Name = "lblXIndustrialSector"
        Me.lblXIndustrialSector.Size = New System.Drawing.Size(81, 13)
        Me.lblXIndustrialSector.TabIndex = 9
        Me.lblXIndustrialSector.Text = "Industrial sector"
        '
        'lblXLocation
        '
        Me.lblXLocation.AutoSize = True
        Me.lblXLocation.Location = New System.Drawing.Point(6, 87)
        Me.lblXLocation.Name = "lblXLocation"
        Me.lblXLocation.Size = New System.Drawing.Size(71, 13)
        Me.lblXLocation.TabIndex = 7
        Me.lblXLocation.Text = "Plant location"
        '
        'lblXPreparedFor
        '
        Me.lblXPreparedFor.AutoSize = True
        Me.lblXPreparedFor.Location = New System.Drawing.Point(6, 61)
        Me.lblXPreparedFor.Name = "lblXPreparedFor"
        Me.lblXPreparedFor.Size = New System.Drawing.Size(65, 13)
        Me.lblXPreparedFor.TabIndex = 5
        Me.lblXPreparedFor.Text = "Prepared for"
        '
        'lblXPreparedBy
        '
        Me.lblXPreparedBy.AutoSize = True
        Me.lblXPreparedBy.Location = New System.Drawing.Point(6, 35)
        Me.lblXPreparedBy.Name = "lblXPreparedBy"
        Me.lblXPreparedBy.Size = New System.Drawing.Size(64, 13)
        Me.lblXPreparedBy.TabIndex = 3
        Me.lblXPreparedBy.Text = "Prepared by"
        '
        'lblXProjectName
        '
        Me.lblXProjectName.AutoSize = True
        Me.lblXProjectName.Location = New System.Drawing.Point(6, 9)
        Me.lblXProjectName.Name = "lblXProjectName"
        Me.lblXProjectName.Size = New System.Drawing.Size(72, 13)
        Me.lblXProjectName.TabIndex = 1
        Me.lblXProjectName.Text = "Project name "
        '
        'cboWaterUnit
        '
        Me.cboWaterUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWaterUnit.FormattingEnabled = True
        Me.cboWaterUnit.Location = New System.Drawing.Point(264, 6)
        Me.cboWaterUnit.Name = "cboWaterUnit"
        Me.cboWaterUnit.Size = New System.Drawing.Size(58, CBO_UNIT_HEIGHT)
        Me.cboWaterUnit.TabIndex = 73
        Me.cboWaterUnit.TabStop = False
        Me.cboWaterUnit.Visible = False
        '
        'FuelGroup
        '
        Me.FuelGroup.AutoSize = True
        Me.FuelGroup.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FuelGroup.Controls.Add(Me.ucElectricityCostUnit)
        Me.FuelGroup.Controls.Add(Me.cboLHVUnit)
        Me.FuelGroup.Controls.Add(Me.cboHHVUnit)
        Me.FuelGroup.Controls.Add(Me.cboElectricityCO2Unit)
        Me.FuelGroup.Controls.Add(Me.txtElectricityCO2)
        Me.FuelGroup.Controls.Add(Me.lblXCo2Unit)
        Me.FuelGroup.Controls.Add(Me.lblXCO2)
        Me.FuelGroup.Controls.Add(Me.lblCustomCO2)
        Me.FuelGroup.Controls.Add(Me.lblOil6LowSulphurCO2)
        Me.FuelGroup.Controls.Add(Me.lblOil2LowSulphurCO2)
        Me.FuelGroup.Controls.Add(Me.lblOil6CO2)
        Me.FuelGroup.Controls.Add(Me.lblOil2CO2)
        Me.FuelGroup.Controls.Add(Me.lblNaturalGasCO2)
        Me.FuelGroup.Controls.Add(Me.lblElectricityLHV)
        Me.FuelGroup.Controls.Add(Me.lblCustomLHV)
        Me.FuelGroup.Controls.Add(Me.lblOil6LowSulphurLHV)
        Me.FuelGroup.Controls.Add(Me.lblOil6LHV)
        Me.FuelGroup.Controls.Add(Me.lblOil2LowSulphurLHV)
        Me.FuelGroup.Controls.Add(Me.lblOil2LHV)
        Me.FuelGroup.Controls.Add(Me.lblNaturalGasLHV)
        Me.FuelGroup.Controls.Add(Me.lblXLHV)
        Me.FuelGroup.Controls.Add(Me.UcCoolComboboxFuel)
        Me.FuelGroup.Controls.Add(Me.ucOil6LowSulphurUnit)
        Me.FuelGroup.Controls.Add(Me.ucOil6Unit)
        Me.FuelGroup.Controls.Add(Me.ucOil2LowSulphurUnit)
        Me.FuelGroup.Controls.Add(Me.ucOil2Unit)
        Me.FuelGroup.Controls.Add(Me.ucNaturalGasUnit)
        Me.FuelGroup.Controls.Add(Me.Label3)
        Me.FuelGroup.Controls.Add(Me.lblElectricityHHV)
        Me.FuelGroup.Controls.Add(Me.lblElectricityCost)
        Me.FuelGroup.Controls.Add(Me.txtElectricityCost)
        Me.FuelGroup.Controls.Add(Me.lblXFuelEnergyUnit)
        Me.FuelGroup.Controls.Add(Me.lblXUnit)
        Me.FuelGroup.Controls.Add(Me.lblCustomHHV)
        Me.FuelGroup.Controls.Add(Me.lblOil6LowSulphurHHV)
        Me.FuelGroup.Controls.Add(Me.lblOil6HHV)
        Me.FuelGroup.Controls.Add(Me.lblOil2LowSulphurHHV)
        Me.FuelGroup.Controls.Add(Me.lblOil2HHV)
        Me.FuelGroup.Controls.Add(Me.lblNaturalGasHHV)
        Me.FuelGroup.Controls.Add(Me.cmdCustom)
        Me.FuelGroup.Controls.Add(Me.cmdDeleteCustom)
        Me.FuelGroup.Controls.Add(Me.lblXEnergyCost)
        Me.FuelGroup.Controls.Add(Me.lblXHHV)
        Me.FuelGroup.Controls.Add(Me.lblCustomCost)
        Me.FuelGroup.Controls.Add(Me.lblOil6LowSulphurCost)
        Me.FuelGroup.Controls.Add(Me.lblOil2LowSulphurCost)
        Me.FuelGroup.Controls.Add(Me.lblOil6Cost)
        Me.FuelGroup.Controls.Add(Me.lblOil2Cost)
        Me.FuelGroup.Controls.Add(Me.lblNaturalGasCost)
        Me.FuelGroup.Controls.Add(Me.lblXCustomUnit)
        Me.FuelGroup.Controls.Add(Me.txtCustomCost)
        Me.FuelGroup.Controls.Add(Me.lblXCostPerUnit)
        Me.FuelGroup.Controls.Add(Me.chkCustom)
        Me.FuelGroup.Controls.Add(Me.chkOil6LowSulphurCost)
        Me.FuelGroup.Controls.Add(Me.chkOil2LowSulphurCost)
        Me.FuelGroup.Controls.Add(Me.lblXUserDefinedFuels)
        Me.FuelGroup.Controls.Add(Me.txtOil6LowSulphurCost)
        Me.FuelGroup.Controls.Add(Me.chkOil6Cost)
        Me.FuelGroup.Controls.Add(Me.txtOil6Cost)
        Me.FuelGroup.Controls.Add(Me.txtOil2LowSulphurCost)
        Me.FuelGroup.Controls.Add(Me.chkOil2Cost)
        Me.FuelGroup.Controls.Add(Me.txtOil2Cost)
        Me.FuelGroup.Controls.Add(Me.chkNaturalGasCost)
        Me.FuelGroup.Controls.Add(Me.txtNaturalGasCost)
        Me.FuelGroup.Location = New System.Drawing.Point(6, 9)
        Me.FuelGroup.Name = "FuelGroup"
        Me.FuelGroup.Size = New System.Drawing.Size(913, 285)
        Me.FuelGroup.TabIndex = 0
        Me.FuelGroup.TabStop = False
        Me.FuelGroup.Text = "Energy sources"
        '
        'ucElectricityCostUnit
        '
        Me.ucElectricityCostUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.ucElectricityCostUnit.ConserveDefaultValue = False
        Me.ucElectricityCostUnit.DefaultValue = "kW"
        Me.ucElectricityCostUnit.IgnoreComboBox = False
        Me.ucElectricityCostUnit.Location = New System.Drawing.Point(LBLXCUSTOMCOSTPOSITION, 59)
        Me.ucElectricityCostUnit.MaximumSize = New System.Drawing.Size(0, CBO_UNIT_HEIGHT)
        Me.ucElectricityCostUnit.MinimumSize = New System.Drawing.Size(CBO_UNIT_WIDTH, CBO_UNIT_HEIGHT)
        Me.ucElectricityCostUnit.Name = "ucElectricityCostUnit"
        Me.ucElectricityCostUnit.ReadOnly = False
        Me.ucElectricityCostUnit.Size = New System.Drawing.Size(CBO_UNIT_WIDTH, CBO_UNIT_HEIGHT)
        Me.ucElectricityCostUnit.TabIndex = 115
        Me.ucElectricityCostUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboLHVUnit
        '
        Me.cboLHVUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.cboLHVUnit.ConserveDefaultValue = False
        Me.cboLHVUnit.DefaultValue = "kW"
        Me.cboLHVUnit.IgnoreComboBox = False
        Me.cboLHVUnit.Location = New System.Drawing.Point(537, 32)
        Me.cboLHVUnit.MaximumSize = New System.Drawing.Size(0, CBO_UNIT_HEIGHT)
        Me.cboLHVUnit.MinimumSize = New System.Drawing.Size(CBO_UNIT_WIDTH, CBO_UNIT_HEIGHT)
        Me.cboLHVUnit.Name = "cboLHVUnit"
        Me.cboLHVUnit.ReadOnly = False
        Me.cboLHVUnit.Size = New System.Drawing.Size(CBO_UNIT_WIDTH, CBO_UNIT_HEIGHT)
        Me.cboLHVUnit.TabIndex = 114
        Me.cboLHVUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboHHVUnit
        '
        Me.cboHHVUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.cboHHVUnit.ConserveDefaultValue = False
        Me.cboHHVUnit.DefaultValue = "kW"
        Me.cboHHVUnit.IgnoreComboBox = False
        Me.cboHHVUnit.Location = New System.Drawing.Point(393, 32)
        Me.cboHHVUnit.MaximumSize = New System.Drawing.Size(0, CBO_UNIT_HEIGHT)
        Me.cboHHVUnit.MinimumSize = New System.Drawing.Size(CBO_UNIT_WIDTH, CBO_UNIT_HEIGHT)
        Me.cboHHVUnit.Name = "cboHHVUnit"
        Me.cboHHVUnit.ReadOnly = False
        Me.cboHHVUnit.Size = New System.Drawing.Size(CBO_UNIT_WIDTH, CBO_UNIT_HEIGHT)
        Me.cboHHVUnit.TabIndex = 113
        Me.cboHHVUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboElectricityCO2Unit
        '
        Me.cboElectricityCO2Unit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.cboElectricityCO2Unit.ConserveDefaultValue = False
        Me.cboElectricityCO2Unit.DefaultValue = "g CO2/kWh"
        Me.cboElectricityCO2Unit.IgnoreComboBox = False
        Me.cboElectricityCO2Unit.Location = New System.Drawing.Point(825, 59)
        Me.cboElectricityCO2Unit.MaximumSize = New System.Drawing.Size(0, CBO_UNIT_HEIGHT)
        Me.cboElectricityCO2Unit.MinimumSize = New System.Drawing.Size(82, CBO_UNIT_HEIGHT)
        Me.cboElectricityCO2Unit.Name = "cboElectricityCO2Unit"
        Me.cboElectricityCO2Unit.ReadOnly = False
        Me.cboElectricityCO2Unit.Size = New System.Drawing.Size(82, CBO_UNIT_HEIGHT)
        Me.cboElectricityCO2Unit.TabIndex = 112
        Me.cboElectricityCO2Unit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtElectricityCO2
        '
        Me.txtElectricityCO2.Location = New System.Drawing.Point(760, 60)
        Me.txtElectricityCO2.Name = "txtElectricityCO2"
        Me.txtElectricityCO2.Size = New System.Drawing.Size(59, 20)
        Me.txtElectricityCO2.TabIndex = 111
        '
        'lblXCo2Unit
        '
        Me.lblXCo2Unit.AutoSize = True
        Me.lblXCo2Unit.Location = New System.Drawing.Point(LBLCUSTOMCO2POSITION, 35)
        Me.lblXCo2Unit.Name = "lblXCo2Unit"
        Me.lblXCo2Unit.Size = New System.Drawing.Size(67, 13)
        Me.lblXCo2Unit.TabIndex = 108
        Me.lblXCo2Unit.Text = "(kg CO2/GJ)"
        '
        'lblXCO2
        '
        Me.lblXCO2.AutoSize = True
        Me.lblXCO2.Location = New System.Drawing.Point(757, 16)
        Me.lblXCO2.Name = "lblXCO2"
        Me.lblXCO2.Size = New System.Drawing.Size(77, 13)
        Me.lblXCO2.TabIndex = 107
        Me.lblXCO2.Text = "Emissions CO2"
        '
        'lblCustomCO2
        '
        Me.lblCustomCO2.AutoSize = True
        Me.lblCustomCO2.Location = New System.Drawing.Point(LBLCUSTOMCO2POSITION, 248)
        Me.lblCustomCO2.Name = "lblCustomCO2"
        Me.lblCustomCO2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblCustomCO2.Size = New System.Drawing.Size(22, 13)
        Me.lblCustomCO2.TabIndex = 106
        Me.lblCustomCO2.Text = "0.0"
        Me.lblCustomCO2.Visible = False
        '
        'lblOil6LowSulphurCO2
        '
        Me.lblOil6LowSulphurCO2.AutoSize = True
        Me.lblOil6LowSulphurCO2.Location = New System.Drawing.Point(LBLCUSTOMCO2POSITION, 191)
        Me.lblOil6LowSulphurCO2.Name = "lblOil6LowSulphurCO2"
        Me.lblOil6LowSulphurCO2.Size = New System.Drawing.Size(22, 13)
        Me.lblOil6LowSulphurCO2.TabIndex = 105
        Me.lblOil6LowSulphurCO2.Text = "0.0"
        '
        'lblOil2LowSulphurCO2
        '
        Me.lblOil2LowSulphurCO2.AutoSize = True
        Me.lblOil2LowSulphurCO2.Location = New System.Drawing.Point(LBLCUSTOMCO2POSITION, 140)
        Me.lblOil2LowSulphurCO2.Name = "lblOil2LowSulphurCO2"
        Me.lblOil2LowSulphurCO2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblOil2LowSulphurCO2.Size = New System.Drawing.Size(22, 13)
        Me.lblOil2LowSulphurCO2.TabIndex = 104
        Me.lblOil2LowSulphurCO2.Text = "0.0"
        '
        'lblOil6CO2
        '
        Me.lblOil6CO2.AutoSize = True
        Me.lblOil6CO2.Location = New System.Drawing.Point(LBLCUSTOMCO2POSITION, 166)
        Me.lblOil6CO2.Name = "lblOil6CO2"
        Me.lblOil6CO2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblOil6CO2.Size = New System.Drawing.Size(22, 13)
        Me.lblOil6CO2.TabIndex = 103
        Me.lblOil6CO2.Text = "0.0"
        '
        'lblOil2CO2
        '
        Me.lblOil2CO2.AutoSize = True
        Me.lblOil2CO2.Location = New System.Drawing.Point(LBLCUSTOMCO2POSITION, 114)
        Me.lblOil2CO2.Name = "lblOil2CO2"
        Me.lblOil2CO2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblOil2CO2.Size = New System.Drawing.Size(22, 13)
        Me.lblOil2CO2.TabIndex = 102
        Me.lblOil2CO2.Text = "0.0"
        '
        'lblNaturalGasCO2
        '
        Me.lblNaturalGasCO2.AutoSize = True
        Me.lblNaturalGasCO2.Location = New System.Drawing.Point(LBLCUSTOMCO2POSITION, 88)
        Me.lblNaturalGasCO2.Name = "lblNaturalGasCO2"
        Me.lblNaturalGasCO2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblNaturalGasCO2.Size = New System.Drawing.Size(22, 13)
        Me.lblNaturalGasCO2.TabIndex = 101
        Me.lblNaturalGasCO2.Text = "0.0"
        '
        'lblElectricityLHV
        '
        Me.lblElectricityLHV.AutoSize = True
        Me.lblElectricityLHV.Location = New System.Drawing.Point(LBLCUSTOMLHVPOSITION, 63)
        Me.lblElectricityLHV.Name = "lblElectricityLHV"
        Me.lblElectricityLHV.Size = New System.Drawing.Size(22, 13)
        Me.lblElectricityLHV.TabIndex = 99
        Me.lblElectricityLHV.Text = "0.0"
        Me.lblElectricityLHV.Visible = False
        '
        'lblCustomLHV
        '
        Me.lblCustomLHV.AutoSize = True
        Me.lblCustomLHV.Location = New System.Drawing.Point(LBLCUSTOMLHVPOSITION, 249)
        Me.lblCustomLHV.Name = "lblCustomLHV"
        Me.lblCustomLHV.Size = New System.Drawing.Size(22, 13)
        Me.lblCustomLHV.TabIndex = 97
        Me.lblCustomLHV.Text = "0.0"
        Me.lblCustomLHV.Visible = False
        '
        'lblOil6LowSulphurLHV
        '
        Me.lblOil6LowSulphurLHV.AutoSize = True
        Me.lblOil6LowSulphurLHV.Location = New System.Drawing.Point(LBLCUSTOMLHVPOSITION, 193)
        Me.lblOil6LowSulphurLHV.Name = "lblOil6LowSulphurLHV"
        Me.lblOil6LowSulphurLHV.Size = New System.Drawing.Size(22, 13)
        Me.lblOil6LowSulphurLHV.TabIndex = 96
        Me.lblOil6LowSulphurLHV.Text = "0.0"
        '
        'lblOil6LHV
        '
        Me.lblOil6LHV.AutoSize = True
        Me.lblOil6LHV.Location = New System.Drawing.Point(LBLCUSTOMLHVPOSITION, 167)
        Me.lblOil6LHV.Name = "lblOil6LHV"
        Me.lblOil6LHV.Size = New System.Drawing.Size(22, 13)
        Me.lblOil6LHV.TabIndex = 95
        Me.lblOil6LHV.Text = "0.0"
        '
        'lblOil2LowSulphurLHV
        '
        Me.lblOil2LowSulphurLHV.AutoSize = True
        Me.lblOil2LowSulphurLHV.Location = New System.Drawing.Point(LBLCUSTOMLHVPOSITION, 141)
        Me.lblOil2LowSulphurLHV.Name = "lblOil2LowSulphurLHV"
        Me.lblOil2LowSulphurLHV.Size = New System.Drawing.Size(22, 13)
        Me.lblOil2LowSulphurLHV.TabIndex = 94
        Me.lblOil2LowSulphurLHV.Text = "0.0"
        '
        'lblOil2LHV
        '
        Me.lblOil2LHV.AutoSize = True
        Me.lblOil2LHV.Location = New System.Drawing.Point(LBLCUSTOMLHVPOSITION, 115)
        Me.lblOil2LHV.Name = "lblOil2LHV"
        Me.lblOil2LHV.Size = New System.Drawing.Size(22, 13)
        Me.lblOil2LHV.TabIndex = 93
        Me.lblOil2LHV.Text = "0.0"
        '
        'lblNaturalGasLHV
        '
        Me.lblNaturalGasLHV.AutoSize = True
        Me.lblNaturalGasLHV.Location = New System.Drawing.Point(LBLCUSTOMLHVPOSITION, 89)
        Me.lblNaturalGasLHV.Name = "lblNaturalGasLHV"
        Me.lblNaturalGasLHV.Size = New System.Drawing.Size(22, 13)
        Me.lblNaturalGasLHV.TabIndex = 92
        Me.lblNaturalGasLHV.Text = "0.0"
        '
        'lblXLHV
        '
        Me.lblXLHV.AutoSize = True
        Me.lblXLHV.Location = New System.Drawing.Point(531, 16)
        Me.lblXLHV.Name = "lblXLHV"
        Me.lblXLHV.Size = New System.Drawing.Size(103, 13)
        Me.lblXLHV.TabIndex = 91
        Me.lblXLHV.Text = "Lower heating value"
        '
        'UcCoolComboboxFuel
        '
        Me.UcCoolComboboxFuel.AutoSize = True
        Me.UcCoolComboboxFuel.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.UcCoolComboboxFuel.ConserveDefaultValue = False
        Me.UcCoolComboboxFuel.DefaultValue = "New fuel"
        Me.UcCoolComboboxFuel.IgnoreComboBox = True
        Me.UcCoolComboboxFuel.Location = New System.Drawing.Point(LBLXCUSTOMCOSTPOSITION, 218)
        Me.UcCoolComboboxFuel.MaximumSize = New System.Drawing.Size(0, CBO_UNIT_HEIGHT)
        Me.UcCoolComboboxFuel.MinimumSize = New System.Drawing.Size(157, CBO_UNIT_HEIGHT)
        Me.UcCoolComboboxFuel.Name = "UcCoolComboboxFuel"
        Me.UcCoolComboboxFuel.ReadOnly = False
        Me.UcCoolComboboxFuel.Size = New System.Drawing.Size(157, CBO_UNIT_HEIGHT)
        Me.UcCoolComboboxFuel.TabIndex = 16
        Me.UcCoolComboboxFuel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ucOil6LowSulphurUnit
        '
        Me.ucOil6LowSulphurUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.ucOil6LowSulphurUnit.ConserveDefaultValue = False
        Me.ucOil6LowSulphurUnit.DefaultValue = "kW"
        Me.ucOil6LowSulphurUnit.IgnoreComboBox = False
        Me.ucOil6LowSulphurUnit.Location = New System.Drawing.Point(LBLXCUSTOMCOSTPOSITION, 190)
        Me.ucOil6LowSulphurUnit.MaximumSize = New System.Drawing.Size(0, CBO_UNIT_HEIGHT)
        Me.ucOil6LowSulphurUnit.MinimumSize = New System.Drawing.Size(CBO_UNIT_WIDTH, CBO_UNIT_HEIGHT)
        Me.ucOil6LowSulphurUnit.Name = "ucOil6LowSulphurUnit"
        Me.ucOil6LowSulphurUnit.ReadOnly = False
        Me.ucOil6LowSulphurUnit.Size = New System.Drawing.Size(CBO_UNIT_WIDTH, CBO_UNIT_HEIGHT)
        Me.ucOil6LowSulphurUnit.TabIndex = 15
        Me.ucOil6LowSulphurUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ucOil6Unit
        '
        Me.ucOil6Unit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.ucOil6Unit.ConserveDefaultValue = False
        Me.ucOil6Unit.DefaultValue = "kW"
        Me.ucOil6Unit.IgnoreComboBox = False
        Me.ucOil6Unit.Location = New System.Drawing.Point(LBLXCUSTOMCOSTPOSITION, 164)
        Me.ucOil6Unit.MaximumSize = New System.Drawing.Size(0, CBO_UNIT_HEIGHT)
        Me.ucOil6Unit.MinimumSize = New System.Drawing.Size(CBO_UNIT_WIDTH, CBO_UNIT_HEIGHT)
        Me.ucOil6Unit.Name = "ucOil6Unit"
        Me.ucOil6Unit.ReadOnly = False
        Me.ucOil6Unit.Size = New System.Drawing.Size(CBO_UNIT_WIDTH, CBO_UNIT_HEIGHT)
        Me.ucOil6Unit.TabIndex = 12
        Me.ucOil6Unit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ucOil2LowSulphurUnit
        '
        Me.ucOil2LowSulphurUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.ucOil2LowSulphurUnit.ConserveDefaultValue = False
        Me.ucOil2LowSulphurUnit.DefaultValue = "kW"
        Me.ucOil2LowSulphurUnit.IgnoreComboBox = False
        Me.ucOil2LowSulphurUnit.Location = New System.Drawing.Point(LBLXCUSTOMCOSTPOSITION, 138)
        Me.ucOil2LowSulphurUnit.MaximumSize = New System.Drawing.Size(0, CBO_UNIT_HEIGHT)
        Me.ucOil2LowSulphurUnit.MinimumSize = New System.Drawing.Size(CBO_UNIT_WIDTH, CBO_UNIT_HEIGHT)
        Me.ucOil2LowSulphurUnit.Name = "ucOil2LowSulphurUnit"
        Me.ucOil2LowSulphurUnit.ReadOnly = False
        Me.ucOil2LowSulphurUnit.Size = New System.Drawing.Size(CBO_UNIT_WIDTH, CBO_UNIT_HEIGHT)
        Me.ucOil2LowSulphurUnit.TabIndex = 9
        Me.ucOil2LowSulphurUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ucOil2Unit
        '
        Me.ucOil2Unit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.ucOil2Unit.ConserveDefaultValue = False
        Me.ucOil2Unit.DefaultValue = "kW"
        Me.ucOil2Unit.IgnoreComboBox = False
        Me.ucOil2Unit.Location = New System.Drawing.Point(LBLXCUSTOMCOSTPOSITION, 112)
        Me.ucOil2Unit.MaximumSize = New System.Drawing.Size(0, CBO_UNIT_HEIGHT)
        Me.ucOil2Unit.MinimumSize = New System.Drawing.Size(CBO_UNIT_WIDTH, CBO_UNIT_HEIGHT)
        Me.ucOil2Unit.Name = "ucOil2Unit"
        Me.ucOil2Unit.ReadOnly = False
        Me.ucOil2Unit.Size = New System.Drawing.Size(CBO_UNIT_WIDTH, CBO_UNIT_HEIGHT)
        Me.ucOil2Unit.TabIndex = 6
        Me.ucOil2Unit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ucNaturalGasUnit
        '
        Me.ucNaturalGasUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Light
        Me.ucNaturalGasUnit.ConserveDefaultValue = False
        Me.ucNaturalGasUnit.DefaultValue = "kW"
        Me.ucNaturalGasUnit.IgnoreComboBox = False
        Me.ucNaturalGasUnit.Location = New System.Drawing.Point(LBLXCUSTOMCOSTPOSITION, 86)
        Me.ucNaturalGasUnit.MaximumSize = New System.Drawing.Size(0, CBO_UNIT_HEIGHT)
        Me.ucNaturalGasUnit.MinimumSize = New System.Drawing.Size(CBO_UNIT_WIDTH, CBO_UNIT_HEIGHT)
        Me.ucNaturalGasUnit.Name = "ucNaturalGasUnit"
        Me.ucNaturalGasUnit.ReadOnly = False
        Me.ucNaturalGasUnit.Size = New System.Drawing.Size(CBO_UNIT_WIDTH, CBO_UNIT_HEIGHT)
        Me.ucNaturalGasUnit.TabIndex = 3
        Me.ucNaturalGasUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(26, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 13)
        Me.Label3.TabIndex = 84
        Me.Label3.Text = "Electricity"
        '
        'lblElectricityHHV
        '
        Me.lblElectricityHHV.AutoSize = True
        Me.lblElectricityHHV.Location = New System.Drawing.Point(TXTCUSTOMHHVPOSITION, 63)
        Me.lblElectricityHHV.Name = "lblElectricityHHV"
        Me.lblElectricityHHV.Size = New System.Drawing.Size(22, 13)
        Me.lblElectricityHHV.TabIndex = 83
        Me.lblElectricityHHV.Text = "0.0"
        Me.lblElectricityHHV.Visible = False
        '
        'lblElectricityCost
        '
        Me.lblElectricityCost.AutoSize = True
        Me.lblElectricityCost.Location = New System.Drawing.Point(678, 63)
        Me.lblElectricityCost.Name = "lblElectricityCost"
        Me.lblElectricityCost.Size = New System.Drawing.Size(22, 13)
        Me.lblElectricityCost.TabIndex = 82
        Me.lblElectricityCost.Text = "0.0"
        '
        'txtElectricityCost
        '
        Me.txtElectricityCost.Location = New System.Drawing.Point(TXTCUSTOMCOSTPOSITION, 60)
        Me.txtElectricityCost.Name = "txtElectricityCost"
        Me.txtElectricityCost.Size = New System.Drawing.Size(59, 20)
        Me.txtElectricityCost.TabIndex = 0
        '
        'lblXFuelEnergyUnit
        '
        Me.lblXFuelEnergyUnit.AutoSize = True
        Me.lblXFuelEnergyUnit.Location = New System.Drawing.Point(LBLCUSTOMENERGYPOSITION, 35)
        Me.lblXFuelEnergyUnit.Name = "lblXFuelEnergyUnit"
        Me.lblXFuelEnergyUnit.Size = New System.Drawing.Size(37, 13)
        Me.lblXFuelEnergyUnit.TabIndex = 79
        Me.lblXFuelEnergyUnit.Text = "($/GJ)"
        '
        'lblXUnit
        '
        Me.lblXUnit.AutoSize = True
        Me.lblXUnit.Location = New System.Drawing.Point(247, 16)
        Me.lblXUnit.Name = "lblXUnit"
        Me.lblXUnit.Size = New System.Drawing.Size(26, 13)
        Me.lblXUnit.TabIndex = 77
        Me.lblXUnit.Text = "Unit"
        '
        'lblCustomHHV
        '
        Me.lblCustomHHV.AutoSize = True
        Me.lblCustomHHV.Location = New System.Drawing.Point(TXTCUSTOMHHVPOSITION, 249)
        Me.lblCustomHHV.Name = "lblCustomHHV"
        Me.lblCustomHHV.Size = New System.Drawing.Size(22, 13)
        Me.lblCustomHHV.TabIndex = 71
        Me.lblCustomHHV.Text = "0.0"
        Me.lblCustomHHV.Visible = False
        '
        'lblOil6LowSulphurHHV
        '
        Me.lblOil6LowSulphurHHV.AutoSize = True
        Me.lblOil6LowSulphurHHV.Location = New System.Drawing.Point(TXTCUSTOMHHVPOSITION, 193)
        Me.lblOil6LowSulphurHHV.Name = "lblOil6LowSulphurHHV"
        Me.lblOil6LowSulphurHHV.Size = New System.Drawing.Size(22, 13)
        Me.lblOil6LowSulphurHHV.TabIndex = 70
        Me.lblOil6LowSulphurHHV.Text = "0.0"
        '
        'lblOil6HHV
        '
        Me.lblOil6HHV.AutoSize = True
        Me.lblOil6HHV.Location = New System.Drawing.Point(TXTCUSTOMHHVPOSITION, 167)
        Me.lblOil6HHV.Name = "lblOil6HHV"
        Me.lblOil6HHV.Size = New System.Drawing.Size(22, 13)
        Me.lblOil6HHV.TabIndex = 69
        Me.lblOil6HHV.Text = "0.0"
        '
        'lblOil2LowSulphurHHV
        '
        Me.lblOil2LowSulphurHHV.AutoSize = True
        Me.lblOil2LowSulphurHHV.Location = New System.Drawing.Point(TXTCUSTOMHHVPOSITION, 141)
        Me.lblOil2LowSulphurHHV.Name = "lblOil2LowSulphurHHV"
        Me.lblOil2LowSulphurHHV.Size = New System.Drawing.Size(22, 13)
        Me.lblOil2LowSulphurHHV.TabIndex = 68
        Me.lblOil2LowSulphurHHV.Text = "0.0"
        '
        'lblOil2HHV
        '
        Me.lblOil2HHV.AutoSize = True
        Me.lblOil2HHV.Location = New System.Drawing.Point(TXTCUSTOMHHVPOSITION, 115)
        Me.lblOil2HHV.Name = "lblOil2HHV"
        Me.lblOil2HHV.Size = New System.Drawing.Size(22, 13)
        Me.lblOil2HHV.TabIndex = 67
        Me.lblOil2HHV.Text = "0.0"
        '
        'lblNaturalGasHHV
        '
        Me.lblNaturalGasHHV.AutoSize = True
        Me.lblNaturalGasHHV.Location = New System.Drawing.Point(TXTCUSTOMHHVPOSITION, 89)
        Me.lblNaturalGasHHV.Name = "lblNaturalGasHHV"
        Me.lblNaturalGasHHV.Size = New System.Drawing.Size(22, 13)
        Me.lblNaturalGasHHV.TabIndex = 66
        Me.lblNaturalGasHHV.Text = "0.0"
        '
        'cmdCustom
        '
        Me.cmdCustom.Location = New System.Drawing.Point(28, 244)
        Me.cmdCustom.Name = "cmdCustom"
        Me.cmdCustom.Size = New System.Drawing.Size(157, 20)
        Me.cmdCustom.TabIndex = 18
        Me.cmdCustom.Text = "Custom fuel"
        Me.cmdCustom.UseVisualStyleBackColor = True
        Me.cmdCustom.Visible = False
        '
        'cmdDeleteCustom
        '
        Me.cmdDeleteCustom.BackColor = System.Drawing.Color.Tomato
        Me.cmdDeleteCustom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeleteCustom.ForeColor = System.Drawing.Color.White
        Me.cmdDeleteCustom.Location = New System.Drawing.Point(CMDDELETECUSTOMPOSITION, 245)
        Me.cmdDeleteCustom.Name = "cmdDeleteCustom"
        Me.cmdDeleteCustom.Size = New System.Drawing.Size(24, 20)
        Me.cmdDeleteCustom.TabIndex = 19
        Me.cmdDeleteCustom.Text = " X"
        Me.cmdDeleteCustom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdDeleteCustom.UseCompatibleTextRendering = True
        Me.cmdDeleteCustom.UseVisualStyleBackColor = False
        Me.cmdDeleteCustom.Visible = False
        '
        'lblXEnergyCost
        '
        Me.lblXEnergyCost.AutoSize = True
        Me.lblXEnergyCost.Location = New System.Drawing.Point(671, 16)
        Me.lblXEnergyCost.Name = "lblXEnergyCost"
        Me.lblXEnergyCost.Size = New System.Drawing.Size(63, 13)
        Me.lblXEnergyCost.TabIndex = 61
        Me.lblXEnergyCost.Text = "Energy cost"
        '
        'lblXHHV
        '
        Me.lblXHHV.AutoSize = True
        Me.lblXHHV.Location = New System.Drawing.Point(387, 16)
        Me.lblXHHV.Name = "lblXHHV"
        Me.lblXHHV.Size = New System.Drawing.Size(105, 13)
        Me.lblXHHV.TabIndex = 60
        Me.lblXHHV.Text = "Higher heating value"
        '
        'lblCustomCost
        '
        Me.lblCustomCost.AutoSize = True
        Me.lblCustomCost.Location = New System.Drawing.Point(LBLCUSTOMENERGYPOSITION, 248)
        Me.lblCustomCost.Name = "lblCustomCost"
        Me.lblCustomCost.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblCustomCost.Size = New System.Drawing.Size(22, 13)
        Me.lblCustomCost.TabIndex = 59
        Me.lblCustomCost.Text = "0.0"
        Me.lblCustomCost.Visible = False
        '
        'lblOil6LowSulphurCost
        '
        Me.lblOil6LowSulphurCost.AutoSize = True
        Me.lblOil6LowSulphurCost.Location = New System.Drawing.Point(LBLCUSTOMENERGYPOSITION, 191)
        Me.lblOil6LowSulphurCost.Name = "lblOil6LowSulphurCost"
        Me.lblOil6LowSulphurCost.Size = New System.Drawing.Size(22, 13)
        Me.lblOil6LowSulphurCost.TabIndex = 57
        Me.lblOil6LowSulphurCost.Text = "0.0"
        '
        'lblOil2LowSulphurCost
        '
        Me.lblOil2LowSulphurCost.AutoSize = True
        Me.lblOil2LowSulphurCost.Location = New System.Drawing.Point(LBLCUSTOMENERGYPOSITION, 140)
        Me.lblOil2LowSulphurCost.Name = "lblOil2LowSulphurCost"
        Me.lblOil2LowSulphurCost.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblOil2LowSulphurCost.Size = New System.Drawing.Size(22, 13)
        Me.lblOil2LowSulphurCost.TabIndex = 56
        Me.lblOil2LowSulphurCost.Text = "0.0"
        '
        'lblOil6Cost
        '
        Me.lblOil6Cost.AutoSize = True
        Me.lblOil6Cost.Location = New System.Drawing.Point(LBLCUSTOMENERGYPOSITION, 166)
        Me.lblOil6Cost.Name = "lblOil6Cost"
        Me.lblOil6Cost.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblOil6Cost.Size = New System.Drawing.Size(22, 13)
        Me.lblOil6Cost.TabIndex = 55
        Me.lblOil6Cost.Text = "0.0"
        '
        'lblOil2Cost
        '
        Me.lblOil2Cost.AutoSize = True
        Me.lblOil2Cost.Location = New System.Drawing.Point(LBLCUSTOMENERGYPOSITION, 114)
        Me.lblOil2Cost.Name = "lblOil2Cost"
        Me.lblOil2Cost.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblOil2Cost.Size = New System.Drawing.Size(22, 13)
        Me.lblOil2Cost.TabIndex = 54
        Me.lblOil2Cost.Text = "0.0"
        '
        'lblNaturalGasCost
        '
        Me.lblNaturalGasCost.AutoSize = True
        Me.lblNaturalGasCost.Location = New System.Drawing.Point(LBLCUSTOMENERGYPOSITION, 88)
        Me.lblNaturalGasCost.Name = "lblNaturalGasCost"
        Me.lblNaturalGasCost.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblNaturalGasCost.Size = New System.Drawing.Size(22, 13)
        Me.lblNaturalGasCost.TabIndex = 53
        Me.lblNaturalGasCost.Text = "0.0"
        '
        'lblXCustomUnit
        '
        Me.lblXCustomUnit.AutoSize = True
        Me.lblXCustomUnit.Location = New System.Drawing.Point(STARTING_POSITION_Y, 249)
        Me.lblXCustomUnit.Name = "lblXCustomUnit"
        Me.lblXCustomUnit.Size = New System.Drawing.Size(24, 13)
        Me.lblXCustomUnit.TabIndex = 45
        Me.lblXCustomUnit.Text = "$/L"
        Me.lblXCustomUnit.Visible = False
        '
        'txtCustomCost
        '
        Me.txtCustomCost.Location = New System.Drawing.Point(TXTCUSTOMCOSTPOSITION, 246)
        Me.txtCustomCost.Name = "txtCustomCost"
        Me.txtCustomCost.Size = New System.Drawing.Size(59, 20)
        Me.txtCustomCost.TabIndex = 20
        Me.txtCustomCost.Visible = False
        '
        'lblXCostPerUnit
        '
        Me.lblXCostPerUnit.AutoSize = True
        Me.lblXCostPerUnit.Location = New System.Drawing.Point(322, 16)
        Me.lblXCostPerUnit.Name = "lblXCostPerUnit"
        Me.lblXCostPerUnit.Size = New System.Drawing.Size(28, 13)
        Me.lblXCostPerUnit.TabIndex = 43
        Me.lblXCostPerUnit.Text = "Cost"
        '
        'chkCustom
        '
        Me.chkCustom.AutoSize = True
        Me.chkCustom.Location = New System.Drawing.Point(CHKCUSTOMPOSITION, 248)
        Me.chkCustom.Name = "chkCustom"
        Me.chkCustom.Size = New System.Drawing.Size(15, 14)
        Me.chkCustom.TabIndex = 17
        Me.chkCustom.UseVisualStyleBackColor = True
        Me.chkCustom.Visible = False
        '
        'chkOil6LowSulphurCost
        '
        Me.chkOil6LowSulphurCost.AutoSize = True
        Me.chkOil6LowSulphurCost.Location = New System.Drawing.Point(CHKCUSTOMPOSITION, 191)
        Me.chkOil6LowSulphurCost.Name = "chkOil6LowSulphurCost"
        Me.chkOil6LowSulphurCost.Size = New System.Drawing.Size(148, 17)
        Me.chkOil6LowSulphurCost.TabIndex = 13
        Me.chkOil6LowSulphurCost.Text = "Heavy #6 oil (low sulphur)"
        Me.chkOil6LowSulphurCost.UseVisualStyleBackColor = True
        '
        'chkOil2LowSulphurCost
        '
        Me.chkOil2LowSulphurCost.AutoSize = True
        Me.chkOil2LowSulphurCost.Location = New System.Drawing.Point(CHKCUSTOMPOSITION, 140)
        Me.chkOil2LowSulphurCost.Name = "chkOil2LowSulphurCost"
        Me.chkOil2LowSulphurCost.Size = New System.Drawing.Size(140, 17)
        Me.chkOil2LowSulphurCost.TabIndex = 7
        Me.chkOil2LowSulphurCost.Text = "Light oil #2 (low sulphur)"
        Me.chkOil2LowSulphurCost.UseVisualStyleBackColor = True
        '
        'lblXUserDefinedFuels
        '
        Me.lblXUserDefinedFuels.AutoSize = True
        Me.lblXUserDefinedFuels.Location = New System.Drawing.Point(CHKCUSTOMPOSITION, 222)
        Me.lblXUserDefinedFuels.Name = "lblXUserDefinedFuels"
        Me.lblXUserDefinedFuels.Size = New System.Drawing.Size(92, 13)
        Me.lblXUserDefinedFuels.TabIndex = 16
        Me.lblXUserDefinedFuels.Text = "User-defined fuels"
        '
        'txtOil6LowSulphurCost
        '
        Me.txtOil6LowSulphurCost.Location = New System.Drawing.Point(TXTCUSTOMCOSTPOSITION, 190)
        Me.txtOil6LowSulphurCost.Name = "txtOil6LowSulphurCost"
        Me.txtOil6LowSulphurCost.Size = New System.Drawing.Size(59, 20)
        Me.txtOil6LowSulphurCost.TabIndex = 14
        '
        'chkOil6Cost
        '
        Me.chkOil6Cost.AutoSize = True
        Me.chkOil6Cost.Location = New System.Drawing.Point(CHKCUSTOMPOSITION, 166)
        Me.chkOil6Cost.Name = "chkOil6Cost"
        Me.chkOil6Cost.Size = New System.Drawing.Size(86, 17)
        Me.chkOil6Cost.TabIndex = 10
        Me.chkOil6Cost.Text = "Heavy #6 oil"
        Me.chkOil6Cost.UseVisualStyleBackColor = True
        '
        'txtOil6Cost
        '
        Me.txtOil6Cost.Location = New System.Drawing.Point(TXTCUSTOMCOSTPOSITION, 164)
        Me.txtOil6Cost.Name = "txtOil6Cost"
        Me.txtOil6Cost.Size = New System.Drawing.Size(59, 20)
        Me.txtOil6Cost.TabIndex = 11
        '
        'txtOil2LowSulphurCost
        '
        Me.txtOil2LowSulphurCost.Location = New System.Drawing.Point(TXTCUSTOMCOSTPOSITION, 138)
        Me.txtOil2LowSulphurCost.Name = "txtOil2LowSulphurCost"
        Me.txtOil2LowSulphurCost.Size = New System.Drawing.Size(59, 20)
        Me.txtOil2LowSulphurCost.TabIndex = 8
        '
        'chkOil2Cost
        '
        Me.chkOil2Cost.AutoSize = True
        Me.chkOil2Cost.Location = New System.Drawing.Point(CHKCUSTOMPOSITION, 114)
        Me.chkOil2Cost.Name = "chkOil2Cost"
        Me.chkOil2Cost.Size = New System.Drawing.Size(78, 17)
        Me.chkOil2Cost.TabIndex = 4
        Me.chkOil2Cost.Text = "Light oil #2"
        Me.chkOil2Cost.UseVisualStyleBackColor = True
        '
        'txtOil2Cost
        '
        Me.txtOil2Cost.Location = New System.Drawing.Point(TXTCUSTOMCOSTPOSITION, 112)
        Me.txtOil2Cost.Name = "txtOil2Cost"
        Me.txtOil2Cost.Size = New System.Drawing.Size(59, 20)
        Me.txtOil2Cost.TabIndex = 5
        '
        'chkNaturalGasCost
        '
        Me.chkNaturalGasCost.AutoSize = True
        Me.chkNaturalGasCost.Location = New System.Drawing.Point(CHKCUSTOMPOSITION, 88)
        Me.chkNaturalGasCost.Name = "chkNaturalGasCost"
        Me.chkNaturalGasCost.Size = New System.Drawing.Size(80, 17)
        Me.chkNaturalGasCost.TabIndex = 1
        Me.chkNaturalGasCost.Text = "Natural gas"
        Me.chkNaturalGasCost.UseVisualStyleBackColor = True
        '
        'txtNaturalGasCost
        '
        Me.txtNaturalGasCost.Location = New System.Drawing.Point(TXTCUSTOMCOSTPOSITION, 86)
        Me.txtNaturalGasCost.Name = "txtNaturalGasCost"
        Me.txtNaturalGasCost.Size = New System.Drawing.Size(59, 20)
        Me.txtNaturalGasCost.TabIndex = 2
        '
        'txtWaterCost
        '
        Me.txtWaterCost.Location = New System.Drawing.Point(199, 6)
        Me.txtWaterCost.Name = "txtWaterCost"
        Me.txtWaterCost.Size = New System.Drawing.Size(59, 20)
        Me.txtWaterCost.TabIndex = 13
        Me.txtWaterCost.TabStop = False
        Me.txtWaterCost.Visible = False
        '
        'lblXWaterCost
        '
        Me.lblXWaterCost.AutoSize = True
        Me.lblXWaterCost.Location = New System.Drawing.Point(10, 9)
        Me.lblXWaterCost.Name = "lblXWaterCost"
        Me.lblXWaterCost.Size = New System.Drawing.Size(59, 13)
        Me.lblXWaterCost.TabIndex = 12
        Me.lblXWaterCost.Text = "Water cost"
        Me.lblXWaterCost.Visible = False
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.ProjectInfo)
        Me.TabControl1.Controls.Add(Me.EnergyData)
        Me.TabControl1.Location = New System.Drawing.Point(3, 9)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(966, 343)
        Me.TabControl1.TabIndex = 0
        '
        'ProjectInfo
        '
        Me.ProjectInfo.Controls.Add(Me.txtMainActivity)
        Me.ProjectInfo.Controls.Add(Me.lblXProjectName)
        Me.ProjectInfo.Controls.Add(Me.lblXMainActivity)
        Me.ProjectInfo.Controls.Add(Me.lblXPreparedBy)
        Me.ProjectInfo.Controls.Add(Me.cboLocation)
        Me.ProjectInfo.Controls.Add(Me.lblXPreparedFor)
        Me.ProjectInfo.Controls.Add(Me.txtIndustrialSector)
        Me.ProjectInfo.Controls.Add(Me.lblXLocation)
        Me.ProjectInfo.Controls.Add(Me.txtPreparedFor)
        Me.ProjectInfo.Controls.Add(Me.lblXIndustrialSector)
        Me.ProjectInfo.Controls.Add(Me.txtPreparedBy)
        Me.ProjectInfo.Controls.Add(Me.txtProjectName)
        Me.ProjectInfo.Location = New System.Drawing.Point(4, 22)
        Me.ProjectInfo.Name = "ProjectInfo"
        Me.ProjectInfo.Padding = New System.Windows.Forms.Padding(3)
        Me.ProjectInfo.Size = New System.Drawing.Size(958, 317)
        Me.ProjectInfo.TabIndex = 0
        Me.ProjectInfo.Text = "Project information"
        Me.ProjectInfo.UseVisualStyleBackColor = True
        '
        'EnergyData
        '
        Me.EnergyData.AutoScroll = True
        Me.EnergyData.Controls.Add(Me.FuelGroup)
        Me.EnergyData.Controls.Add(Me.cboWaterUnit)
        Me.EnergyData.Controls.Add(Me.txtWaterCost)
        Me.EnergyData.Controls.Add(Me.lblXWaterCost)
        Me.EnergyData.Location = New System.Drawing.Point(4, 22)
        Me.EnergyData.Name = "EnergyData"
        Me.EnergyData.Padding = New System.Windows.Forms.Padding(3)
        Me.EnergyData.Size = New System.Drawing.Size(926, 317)
        Me.EnergyData.TabIndex = 1
        Me.EnergyData.Text = "Energy data"
        Me.EnergyData.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdOK.ForeColor = System.Drawing.Color.Black
        Me.cmdOK.Location = New System.Drawing.Point(890, 361)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 22)
        Me.cmdOK.TabIndex = 14
        Me.cmdOK.Text = "OK"
        '
        'frmGeneralInformation
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(972, 392)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.TabControl1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGeneralInformation"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Plant information"
        Me.FuelGroup.ResumeLayout(False)
        Me.FuelGroup.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.ProjectInfo.ResumeLayout(False)
        Me.ProjectInfo.PerformLayout()
        Me.EnergyData.ResumeLayout(False)
        Me.EnergyData.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
