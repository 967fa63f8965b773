<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucUnitsSetting
    Inherits ATabOption

    'UserControl overrides dispose to clean up the component list.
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
        Me.gbUnitSelection = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblMassCostTime = New System.Windows.Forms.Label()
        Me.cboMassCostTime = New System.Windows.Forms.ComboBox()
        Me.lbDensity = New System.Windows.Forms.Label()
        Me.lbElectricPower = New System.Windows.Forms.Label()
        Me.lbVolumetricFlowGas = New System.Windows.Forms.Label()
        Me.lbTemperature = New System.Windows.Forms.Label()
        Me.lbVolumetricFlowLiquid = New System.Windows.Forms.Label()
        Me.lbPressureDrop = New System.Windows.Forms.Label()
        Me.lbMassFlow = New System.Windows.Forms.Label()
        Me.lbPressure = New System.Windows.Forms.Label()
        Me.cboTemperature = New System.Windows.Forms.ComboBox()
        Me.cboVolumetricFlowGas = New System.Windows.Forms.ComboBox()
        Me.cboSpecificConsumptionRefrigeration = New System.Windows.Forms.ComboBox()
        Me.cboSpecificHeat = New System.Windows.Forms.ComboBox()
        Me.cboSpecificConsumptionCompressedAir = New System.Windows.Forms.ComboBox()
        Me.cboMolecularWeight = New System.Windows.Forms.ComboBox()
        Me.cboHeatLoad = New System.Windows.Forms.ComboBox()
        Me.cboCoolingLoad = New System.Windows.Forms.ComboBox()
        Me.cboVolumetricFlowLiquid = New System.Windows.Forms.ComboBox()
        Me.lbSpecificConsumptionRefrigeration = New System.Windows.Forms.Label()
        Me.cboSteamProduction = New System.Windows.Forms.ComboBox()
        Me.lbSpecificConsumptionCompressedAir = New System.Windows.Forms.Label()
        Me.lbSpecificHeat = New System.Windows.Forms.Label()
        Me.cboPressureDrop = New System.Windows.Forms.ComboBox()
        Me.lbSteamProduction = New System.Windows.Forms.Label()
        Me.lbMolecularWeight = New System.Windows.Forms.Label()
        Me.lbHeatLoad = New System.Windows.Forms.Label()
        Me.lbCoolingLoad = New System.Windows.Forms.Label()
        Me.cboPressure = New System.Windows.Forms.ComboBox()
        Me.cboMassFlow = New System.Windows.Forms.ComboBox()
        Me.cboElectricPower = New System.Windows.Forms.ComboBox()
        Me.cboMassCost = New System.Windows.Forms.ComboBox()
        Me.lblMassCost = New System.Windows.Forms.Label()
        Me.cboDensity = New System.Windows.Forms.ComboBox()
        Me.gbSetting = New System.Windows.Forms.GroupBox()
        Me.cmdImperial = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton()
        Me.cmdSI = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton()
        Me.cmdDefaultSetting = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton()
        Me.gbUnitSelection.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.gbSetting.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbUnitSelection
        '
        Me.gbUnitSelection.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbUnitSelection.Controls.Add(Me.TableLayoutPanel2)
        Me.gbUnitSelection.Location = New System.Drawing.Point(3, 3)
        Me.gbUnitSelection.Name = "gbUnitSelection"
        Me.gbUnitSelection.Size = New System.Drawing.Size(646, 305)
        Me.gbUnitSelection.TabIndex = 6
        Me.gbUnitSelection.TabStop = False
        Me.gbUnitSelection.Text = "Units Selection"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 4
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 23.10127!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 23.10126!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.70253!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.09493!))
        Me.TableLayoutPanel2.Controls.Add(Me.lblMassCostTime, 0, 8)
        Me.TableLayoutPanel2.Controls.Add(Me.cboMassCostTime, 0, 8)
        Me.TableLayoutPanel2.Controls.Add(Me.lbDensity, 0, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.lbElectricPower, 0, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.lbVolumetricFlowGas, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.lbTemperature, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lbVolumetricFlowLiquid, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.lbPressureDrop, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lbMassFlow, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.lbPressure, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.cboTemperature, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cboVolumetricFlowGas, 1, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.cboSpecificConsumptionRefrigeration, 3, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.cboSpecificHeat, 3, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.cboSpecificConsumptionCompressedAir, 3, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.cboMolecularWeight, 3, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.cboHeatLoad, 3, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.cboCoolingLoad, 3, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.cboVolumetricFlowLiquid, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.lbSpecificConsumptionRefrigeration, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.cboSteamProduction, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lbSpecificConsumptionCompressedAir, 2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lbSpecificHeat, 2, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.cboPressureDrop, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lbSteamProduction, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lbMolecularWeight, 2, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.lbHeatLoad, 2, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.lbCoolingLoad, 2, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.cboPressure, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.cboMassFlow, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.cboElectricPower, 1, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.cboMassCost, 3, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.lblMassCost, 2, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.cboDensity, 1, 7)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(6, 19)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 9
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(633, 272)
        Me.TableLayoutPanel2.TabIndex = 40
        '
        'lblMassCostTime
        '
        Me.lblMassCostTime.AutoSize = True
        Me.lblMassCostTime.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblMassCostTime.Location = New System.Drawing.Point(0, 246)
        Me.lblMassCostTime.Margin = New System.Windows.Forms.Padding(0, 6, 0, 0)
        Me.lblMassCostTime.Name = "lblMassCostTime"
        Me.lblMassCostTime.Size = New System.Drawing.Size(77, 26)
        Me.lblMassCostTime.TabIndex = 42
        Me.lblMassCostTime.Text = "Mass cost time"
        '
        'cboMassCostTime
        '
        Me.cboMassCostTime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMassCostTime.FormattingEnabled = True
        Me.cboMassCostTime.Location = New System.Drawing.Point(149, 243)
        Me.cboMassCostTime.Name = "cboMassCostTime"
        Me.cboMassCostTime.Size = New System.Drawing.Size(121, 21)
        Me.cboMassCostTime.TabIndex = 41
        '
        'lbDensity
        '
        Me.lbDensity.AutoSize = True
        Me.lbDensity.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbDensity.Location = New System.Drawing.Point(0, 216)
        Me.lbDensity.Margin = New System.Windows.Forms.Padding(0, 6, 0, 0)
        Me.lbDensity.Name = "lbDensity"
        Me.lbDensity.Size = New System.Drawing.Size(42, 24)
        Me.lbDensity.TabIndex = 4
        Me.lbDensity.Text = "Density"
        '
        'lbElectricPower
        '
        Me.lbElectricPower.AutoSize = True
        Me.lbElectricPower.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbElectricPower.Location = New System.Drawing.Point(0, 186)
        Me.lbElectricPower.Margin = New System.Windows.Forms.Padding(0, 6, 0, 0)
        Me.lbElectricPower.Name = "lbElectricPower"
        Me.lbElectricPower.Size = New System.Drawing.Size(74, 24)
        Me.lbElectricPower.TabIndex = 5
        Me.lbElectricPower.Text = "Electric power"
        '
        'lbVolumetricFlowGas
        '
        Me.lbVolumetricFlowGas.AutoSize = True
        Me.lbVolumetricFlowGas.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbVolumetricFlowGas.Location = New System.Drawing.Point(0, 156)
        Me.lbVolumetricFlowGas.Margin = New System.Windows.Forms.Padding(0, 6, 0, 0)
        Me.lbVolumetricFlowGas.Name = "lbVolumetricFlowGas"
        Me.lbVolumetricFlowGas.Size = New System.Drawing.Size(104, 24)
        Me.lbVolumetricFlowGas.TabIndex = 37
        Me.lbVolumetricFlowGas.Text = "Volumetric flow (gas)"
        '
        'lbTemperature
        '
        Me.lbTemperature.AutoSize = True
        Me.lbTemperature.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbTemperature.Location = New System.Drawing.Point(0, 6)
        Me.lbTemperature.Margin = New System.Windows.Forms.Padding(0, 6, 0, 0)
        Me.lbTemperature.Name = "lbTemperature"
        Me.lbTemperature.Size = New System.Drawing.Size(67, 24)
        Me.lbTemperature.TabIndex = 0
        Me.lbTemperature.Text = "Temperature"
        '
        'lbVolumetricFlowLiquid
        '
        Me.lbVolumetricFlowLiquid.AutoSize = True
        Me.lbVolumetricFlowLiquid.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbVolumetricFlowLiquid.Location = New System.Drawing.Point(0, 126)
        Me.lbVolumetricFlowLiquid.Margin = New System.Windows.Forms.Padding(0, 6, 0, 0)
        Me.lbVolumetricFlowLiquid.Name = "lbVolumetricFlowLiquid"
        Me.lbVolumetricFlowLiquid.Size = New System.Drawing.Size(111, 24)
        Me.lbVolumetricFlowLiquid.TabIndex = 35
        Me.lbVolumetricFlowLiquid.Text = "Volumetric flow (liquid)"
        '
        'lbPressureDrop
        '
        Me.lbPressureDrop.AutoSize = True
        Me.lbPressureDrop.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbPressureDrop.Location = New System.Drawing.Point(0, 66)
        Me.lbPressureDrop.Margin = New System.Windows.Forms.Padding(0, 6, 0, 0)
        Me.lbPressureDrop.Name = "lbPressureDrop"
        Me.lbPressureDrop.Size = New System.Drawing.Size(72, 24)
        Me.lbPressureDrop.TabIndex = 31
        Me.lbPressureDrop.Text = "Pressure drop"
        '
        'lbMassFlow
        '
        Me.lbMassFlow.AutoSize = True
        Me.lbMassFlow.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbMassFlow.Location = New System.Drawing.Point(0, 96)
        Me.lbMassFlow.Margin = New System.Windows.Forms.Padding(0, 6, 0, 0)
        Me.lbMassFlow.Name = "lbMassFlow"
        Me.lbMassFlow.Size = New System.Drawing.Size(54, 24)
        Me.lbMassFlow.TabIndex = 12
        Me.lbMassFlow.Text = "Mass flow"
        '
        'lbPressure
        '
        Me.lbPressure.AutoSize = True
        Me.lbPressure.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbPressure.Location = New System.Drawing.Point(0, 36)
        Me.lbPressure.Margin = New System.Windows.Forms.Padding(0, 6, 0, 0)
        Me.lbPressure.Name = "lbPressure"
        Me.lbPressure.Size = New System.Drawing.Size(48, 24)
        Me.lbPressure.TabIndex = 1
        Me.lbPressure.Text = "Pressure"
        '
        'cboTemperature
        '
        Me.cboTemperature.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTemperature.FormattingEnabled = True
        Me.cboTemperature.Location = New System.Drawing.Point(149, 3)
        Me.cboTemperature.Name = "cboTemperature"
        Me.cboTemperature.Size = New System.Drawing.Size(121, 21)
        Me.cboTemperature.TabIndex = 2
        '
        'cboVolumetricFlowGas
        '
        Me.cboVolumetricFlowGas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVolumetricFlowGas.FormattingEnabled = True
        Me.cboVolumetricFlowGas.Location = New System.Drawing.Point(149, 153)
        Me.cboVolumetricFlowGas.Name = "cboVolumetricFlowGas"
        Me.cboVolumetricFlowGas.Size = New System.Drawing.Size(121, 21)
        Me.cboVolumetricFlowGas.TabIndex = 38
        '
        'cboSpecificConsumptionRefrigeration
        '
        Me.cboSpecificConsumptionRefrigeration.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSpecificConsumptionRefrigeration.FormattingEnabled = True
        Me.cboSpecificConsumptionRefrigeration.Location = New System.Drawing.Point(508, 33)
        Me.cboSpecificConsumptionRefrigeration.Name = "cboSpecificConsumptionRefrigeration"
        Me.cboSpecificConsumptionRefrigeration.Size = New System.Drawing.Size(121, 21)
        Me.cboSpecificConsumptionRefrigeration.TabIndex = 30
        '
        'cboSpecificHeat
        '
        Me.cboSpecificHeat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSpecificHeat.FormattingEnabled = True
        Me.cboSpecificHeat.Location = New System.Drawing.Point(508, 183)
        Me.cboSpecificHeat.Name = "cboSpecificHeat"
        Me.cboSpecificHeat.Size = New System.Drawing.Size(121, 21)
        Me.cboSpecificHeat.TabIndex = 23
        '
        'cboSpecificConsumptionCompressedAir
        '
        Me.cboSpecificConsumptionCompressedAir.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSpecificConsumptionCompressedAir.FormattingEnabled = True
        Me.cboSpecificConsumptionCompressedAir.Location = New System.Drawing.Point(508, 63)
        Me.cboSpecificConsumptionCompressedAir.Name = "cboSpecificConsumptionCompressedAir"
        Me.cboSpecificConsumptionCompressedAir.Size = New System.Drawing.Size(121, 21)
        Me.cboSpecificConsumptionCompressedAir.TabIndex = 26
        '
        'cboMolecularWeight
        '
        Me.cboMolecularWeight.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMolecularWeight.FormattingEnabled = True
        Me.cboMolecularWeight.Location = New System.Drawing.Point(508, 153)
        Me.cboMolecularWeight.Name = "cboMolecularWeight"
        Me.cboMolecularWeight.Size = New System.Drawing.Size(121, 21)
        Me.cboMolecularWeight.TabIndex = 18
        '
        'cboHeatLoad
        '
        Me.cboHeatLoad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHeatLoad.FormattingEnabled = True
        Me.cboHeatLoad.Location = New System.Drawing.Point(508, 93)
        Me.cboHeatLoad.Name = "cboHeatLoad"
        Me.cboHeatLoad.Size = New System.Drawing.Size(121, 21)
        Me.cboHeatLoad.TabIndex = 19
        '
        'cboCoolingLoad
        '
        Me.cboCoolingLoad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCoolingLoad.FormattingEnabled = True
        Me.cboCoolingLoad.Location = New System.Drawing.Point(508, 123)
        Me.cboCoolingLoad.Name = "cboCoolingLoad"
        Me.cboCoolingLoad.Size = New System.Drawing.Size(121, 21)
        Me.cboCoolingLoad.TabIndex = 11
        '
        'cboVolumetricFlowLiquid
        '
        Me.cboVolumetricFlowLiquid.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVolumetricFlowLiquid.FormattingEnabled = True
        Me.cboVolumetricFlowLiquid.Location = New System.Drawing.Point(149, 123)
        Me.cboVolumetricFlowLiquid.Name = "cboVolumetricFlowLiquid"
        Me.cboVolumetricFlowLiquid.Size = New System.Drawing.Size(121, 21)
        Me.cboVolumetricFlowLiquid.TabIndex = 36
        '
        'lbSpecificConsumptionRefrigeration
        '
        Me.lbSpecificConsumptionRefrigeration.AutoSize = True
        Me.lbSpecificConsumptionRefrigeration.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbSpecificConsumptionRefrigeration.Location = New System.Drawing.Point(292, 36)
        Me.lbSpecificConsumptionRefrigeration.Margin = New System.Windows.Forms.Padding(0, 6, 0, 0)
        Me.lbSpecificConsumptionRefrigeration.Name = "lbSpecificConsumptionRefrigeration"
        Me.lbSpecificConsumptionRefrigeration.Size = New System.Drawing.Size(177, 24)
        Me.lbSpecificConsumptionRefrigeration.TabIndex = 29
        Me.lbSpecificConsumptionRefrigeration.Text = "Specific consumption (Refrigeration)"
        '
        'cboSteamProduction
        '
        Me.cboSteamProduction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSteamProduction.FormattingEnabled = True
        Me.cboSteamProduction.Location = New System.Drawing.Point(508, 3)
        Me.cboSteamProduction.Name = "cboSteamProduction"
        Me.cboSteamProduction.Size = New System.Drawing.Size(121, 21)
        Me.cboSteamProduction.TabIndex = 27
        '
        'lbSpecificConsumptionCompressedAir
        '
        Me.lbSpecificConsumptionCompressedAir.AutoSize = True
        Me.lbSpecificConsumptionCompressedAir.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbSpecificConsumptionCompressedAir.Location = New System.Drawing.Point(292, 66)
        Me.lbSpecificConsumptionCompressedAir.Margin = New System.Windows.Forms.Padding(0, 6, 0, 0)
        Me.lbSpecificConsumptionCompressedAir.Name = "lbSpecificConsumptionCompressedAir"
        Me.lbSpecificConsumptionCompressedAir.Size = New System.Drawing.Size(189, 24)
        Me.lbSpecificConsumptionCompressedAir.TabIndex = 24
        Me.lbSpecificConsumptionCompressedAir.Text = "Specific consumption (Compressed air)"
        '
        'lbSpecificHeat
        '
        Me.lbSpecificHeat.AutoSize = True
        Me.lbSpecificHeat.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbSpecificHeat.Location = New System.Drawing.Point(292, 186)
        Me.lbSpecificHeat.Margin = New System.Windows.Forms.Padding(0, 6, 0, 0)
        Me.lbSpecificHeat.Name = "lbSpecificHeat"
        Me.lbSpecificHeat.Size = New System.Drawing.Size(69, 24)
        Me.lbSpecificHeat.TabIndex = 21
        Me.lbSpecificHeat.Text = "Specific heat"
        '
        'cboPressureDrop
        '
        Me.cboPressureDrop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPressureDrop.FormattingEnabled = True
        Me.cboPressureDrop.Location = New System.Drawing.Point(149, 63)
        Me.cboPressureDrop.Name = "cboPressureDrop"
        Me.cboPressureDrop.Size = New System.Drawing.Size(121, 21)
        Me.cboPressureDrop.TabIndex = 32
        '
        'lbSteamProduction
        '
        Me.lbSteamProduction.AutoSize = True
        Me.lbSteamProduction.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbSteamProduction.Location = New System.Drawing.Point(292, 6)
        Me.lbSteamProduction.Margin = New System.Windows.Forms.Padding(0, 6, 0, 0)
        Me.lbSteamProduction.Name = "lbSteamProduction"
        Me.lbSteamProduction.Size = New System.Drawing.Size(90, 24)
        Me.lbSteamProduction.TabIndex = 25
        Me.lbSteamProduction.Text = "Steam production"
        '
        'lbMolecularWeight
        '
        Me.lbMolecularWeight.AutoSize = True
        Me.lbMolecularWeight.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbMolecularWeight.Location = New System.Drawing.Point(292, 156)
        Me.lbMolecularWeight.Margin = New System.Windows.Forms.Padding(0, 6, 0, 0)
        Me.lbMolecularWeight.Name = "lbMolecularWeight"
        Me.lbMolecularWeight.Size = New System.Drawing.Size(87, 24)
        Me.lbMolecularWeight.TabIndex = 16
        Me.lbMolecularWeight.Text = "Molecular weight"
        '
        'lbHeatLoad
        '
        Me.lbHeatLoad.AutoSize = True
        Me.lbHeatLoad.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbHeatLoad.Location = New System.Drawing.Point(292, 96)
        Me.lbHeatLoad.Margin = New System.Windows.Forms.Padding(0, 6, 0, 0)
        Me.lbHeatLoad.Name = "lbHeatLoad"
        Me.lbHeatLoad.Size = New System.Drawing.Size(53, 24)
        Me.lbHeatLoad.TabIndex = 17
        Me.lbHeatLoad.Text = "Heat load"
        '
        'lbCoolingLoad
        '
        Me.lbCoolingLoad.AutoSize = True
        Me.lbCoolingLoad.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbCoolingLoad.Location = New System.Drawing.Point(292, 126)
        Me.lbCoolingLoad.Margin = New System.Windows.Forms.Padding(0, 6, 0, 0)
        Me.lbCoolingLoad.Name = "lbCoolingLoad"
        Me.lbCoolingLoad.Size = New System.Drawing.Size(65, 24)
        Me.lbCoolingLoad.TabIndex = 9
        Me.lbCoolingLoad.Text = "Cooling load"
        '
        'cboPressure
        '
        Me.cboPressure.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPressure.FormattingEnabled = True
        Me.cboPressure.Location = New System.Drawing.Point(149, 33)
        Me.cboPressure.Name = "cboPressure"
        Me.cboPressure.Size = New System.Drawing.Size(121, 21)
        Me.cboPressure.TabIndex = 3
        '
        'cboMassFlow
        '
        Me.cboMassFlow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMassFlow.FormattingEnabled = True
        Me.cboMassFlow.Location = New System.Drawing.Point(149, 93)
        Me.cboMassFlow.Name = "cboMassFlow"
        Me.cboMassFlow.Size = New System.Drawing.Size(121, 21)
        Me.cboMassFlow.TabIndex = 14
        '
        'cboElectricPower
        '
        Me.cboElectricPower.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboElectricPower.FormattingEnabled = True
        Me.cboElectricPower.Location = New System.Drawing.Point(149, 183)
        Me.cboElectricPower.Name = "cboElectricPower"
        Me.cboElectricPower.Size = New System.Drawing.Size(121, 21)
        Me.cboElectricPower.TabIndex = 7
        '
        'cboMassCost
        '
        Me.cboMassCost.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMassCost.FormattingEnabled = True
        Me.cboMassCost.Location = New System.Drawing.Point(508, 213)
        Me.cboMassCost.Name = "cboMassCost"
        Me.cboMassCost.Size = New System.Drawing.Size(120, 21)
        Me.cboMassCost.TabIndex = 39
        '
        'lblMassCost
        '
        Me.lblMassCost.AutoSize = True
        Me.lblMassCost.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblMassCost.Location = New System.Drawing.Point(292, 216)
        Me.lblMassCost.Margin = New System.Windows.Forms.Padding(0, 6, 0, 0)
        Me.lblMassCost.Name = "lblMassCost"
        Me.lblMassCost.Size = New System.Drawing.Size(55, 24)
        Me.lblMassCost.TabIndex = 40
        Me.lblMassCost.Text = "Mass cost"
        '
        'cboDensity
        '
        Me.cboDensity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDensity.FormattingEnabled = True
        Me.cboDensity.Location = New System.Drawing.Point(149, 213)
        Me.cboDensity.Name = "cboDensity"
        Me.cboDensity.Size = New System.Drawing.Size(121, 21)
        Me.cboDensity.TabIndex = 6
        '
        'gbSetting
        '
        Me.gbSetting.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbSetting.Controls.Add(Me.cmdImperial)
        Me.gbSetting.Controls.Add(Me.cmdSI)
        Me.gbSetting.Controls.Add(Me.cmdDefaultSetting)
        Me.gbSetting.Location = New System.Drawing.Point(3, 314)
        Me.gbSetting.Name = "gbSetting"
        Me.gbSetting.Size = New System.Drawing.Size(646, 67)
        Me.gbSetting.TabIndex = 7
        Me.gbSetting.TabStop = False
        Me.gbSetting.Text = "Predefined Setting"
        '
        'cmdImperial
        '
        Me.cmdImperial.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdImperial.ForeColor = System.Drawing.Color.Black
        Me.cmdImperial.Location = New System.Drawing.Point(284, 29)
        Me.cmdImperial.Name = "cmdImperial"
        Me.cmdImperial.Size = New System.Drawing.Size(96, 23)
        Me.cmdImperial.TabIndex = 40
        Me.cmdImperial.Text = "Imperial"
        '
        'cmdSI
        '
        Me.cmdSI.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdSI.ForeColor = System.Drawing.Color.Black
        Me.cmdSI.Location = New System.Drawing.Point(182, 29)
        Me.cmdSI.Name = "cmdSI"
        Me.cmdSI.Size = New System.Drawing.Size(96, 23)
        Me.cmdSI.TabIndex = 39
        Me.cmdSI.Text = "SI"
        '
        'cmdDefaultSetting
        '
        Me.cmdDefaultSetting.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdDefaultSetting.ForeColor = System.Drawing.Color.Black
        Me.cmdDefaultSetting.Location = New System.Drawing.Point(17, 29)
        Me.cmdDefaultSetting.Name = "cmdDefaultSetting"
        Me.cmdDefaultSetting.Size = New System.Drawing.Size(159, 23)
        Me.cmdDefaultSetting.TabIndex = 38
        Me.cmdDefaultSetting.Text = "Default setting"
        '
        'ucUnitsSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.gbUnitSelection)
        Me.Controls.Add(Me.gbSetting)
        Me.Name = "ucUnitsSetting"
        Me.Size = New System.Drawing.Size(652, 388)
        Me.gbUnitSelection.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.gbSetting.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbUnitSelection As System.Windows.Forms.GroupBox
    Friend WithEvents gbSetting As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbDensity As System.Windows.Forms.Label
    Friend WithEvents lbElectricPower As System.Windows.Forms.Label
    Friend WithEvents lbVolumetricFlowGas As System.Windows.Forms.Label
    Friend WithEvents lbTemperature As System.Windows.Forms.Label
    Friend WithEvents lbVolumetricFlowLiquid As System.Windows.Forms.Label
    Friend WithEvents lbPressureDrop As System.Windows.Forms.Label
    Friend WithEvents lbMassFlow As System.Windows.Forms.Label
    Friend WithEvents lbPressure As System.Windows.Forms.Label
    Friend WithEvents cboTemperature As System.Windows.Forms.ComboBox
    Friend WithEvents cboVolumetricFlowGas As System.Windows.Forms.ComboBox
    Friend WithEvents cboSpecificConsumptionRefrigeration As System.Windows.Forms.ComboBox
    Friend WithEvents cboSpecificHeat As System.Windows.Forms.ComboBox
    Friend WithEvents cboSpecificConsumptionCompressedAir As System.Windows.Forms.ComboBox
    Friend WithEvents cboMolecularWeight As System.Windows.Forms.ComboBox
    Friend WithEvents cboHeatLoad As System.Windows.Forms.ComboBox
    Friend WithEvents cboCoolingLoad As System.Windows.Forms.ComboBox
    Friend WithEvents cboVolumetricFlowLiquid As System.Windows.Forms.ComboBox
    Friend WithEvents lbSpecificConsumptionRefrigeration As System.Windows.Forms.Label
    Friend WithEvents cboSteamProduction As System.Windows.Forms.ComboBox
    Friend WithEvents lbSpecificConsumptionCompressedAir As System.Windows.Forms.Label
    Friend WithEvents lbSpecificHeat As System.Windows.Forms.Label
    Friend WithEvents cboPressureDrop As System.Windows.Forms.ComboBox
    Friend WithEvents lbSteamProduction As System.Windows.Forms.Label
    Friend WithEvents lbMolecularWeight As System.Windows.Forms.Label
    Friend WithEvents lbHeatLoad As System.Windows.Forms.Label
    Friend WithEvents lbCoolingLoad As System.Windows.Forms.Label
    Friend WithEvents cboPressure As System.Windows.Forms.ComboBox
    Friend WithEvents cboMassFlow As System.Windows.Forms.ComboBox
    Friend WithEvents cboElectricPower As System.Windows.Forms.ComboBox
    Friend WithEvents cboDensity As System.Windows.Forms.ComboBox
    Friend WithEvents cboMassCost As System.Windows.Forms.ComboBox
    Friend WithEvents lblMassCost As System.Windows.Forms.Label
    Friend WithEvents lblMassCostTime As Label
    Friend WithEvents cboMassCostTime As ComboBox
    Friend WithEvents cmdSI As BaseFramework.CustomControl.GradientButton
    Friend WithEvents cmdDefaultSetting As BaseFramework.CustomControl.GradientButton
    Friend WithEvents cmdImperial As BaseFramework.CustomControl.GradientButton
End Class
