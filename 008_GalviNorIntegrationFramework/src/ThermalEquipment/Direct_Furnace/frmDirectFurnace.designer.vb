Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.BaseFramework.Help
Imports GalviNor.Integration.Framework.BaseFramework.DataServices
Imports GalviNor.Util.Extention.Component

Namespace ThermalEquipment.Direct_Furnace
Partial Public Class frmDirectFurnace

    Inherits System.Windows.Forms.Form

    Implements IBoilerForm(Of DirectFurnace), IForm, IMultiLangualForm, IHelpForm

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDirectFurnace))
        Me.txtProposedSteamSuperheat.Name = "txtProposedSteamSuperheat"
        Me.txtProposedSteamSuperheat.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedSteamSuperheat.TabIndex = 1
        Me.txtProposedSteamSuperheat.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Panel59.Controls.Add(Me.lblXSteamPower)
        Me.Panel59.Location = New System.Drawing.Point(2, 91)
        Me.Panel59.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel59.Name = "Panel59"
        Me.Panel59.Size = New System.Drawing.Size(751, 20)
        Me.Panel59.TabIndex = 3
        Me.lblXSteamPower.AutoSize = True
        Me.lblXSteamPower.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblXSteamPower.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXSteamPower.Location = New System.Drawing.Point(23, 3)
        Me.lblXSteamPower.Name = "lblXSteamPower"
        Me.lblXSteamPower.Size = New System.Drawing.Size(82, 13)
        Me.lblXSteamPower.TabIndex = 57
        Me.lblXSteamPower.Text = "Steam power"
        Me.Panel60.Controls.Add(Me.cmdHelpSteamFlowRate)
        Me.Panel60.Controls.Add(Me.UcCoolSteamFlowrate)
        Me.Panel60.Controls.Add(Me.lblXSteamFlowrate)
        Me.Panel60.Controls.Add(Me.txtBaseSteamFlowrate)
        Me.Panel60.Controls.Add(Me.txtProposedSteamFlowrate)
        Me.Panel60.Location = New System.Drawing.Point(2, 114)
        Me.Panel60.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel60.Name = "Panel60"
        Me.Panel60.Size = New System.Drawing.Size(751, 20)
        Me.Panel60.TabIndex = 4
        Me.cmdHelpSteamFlowRate.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpSteamFlowRate.Image = CType(resources.GetObject("cmdHelpSteamFlowRate.Image"), System.Drawing.Image)
        Me.cmdHelpSteamFlowRate.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpSteamFlowRate.Name = "cmdHelpSteamFlowRate"
        Me.cmdHelpSteamFlowRate.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpSteamFlowRate.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpSteamFlowRate.TabIndex = 823
        Me.cmdHelpSteamFlowRate.TabStop = False
        Me.UcCoolSteamFlowrate.ColorTheme = GalviNor.Util.Form.ColorThemeType.Blue
        Me.UcCoolSteamFlowrate.ConserveDefaultValue = False
        Me.UcCoolSteamFlowrate.DefaultValue = "t/h"
        Me.UcCoolSteamFlowrate.IgnoreComboBox = False
        Me.UcCoolSteamFlowrate.Location = New System.Drawing.Point(324, 0)
        Me.UcCoolSteamFlowrate.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolSteamFlowrate.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolSteamFlowrate.Name = "UcCoolSteamFlowrate"
        Me.UcCoolSteamFlowrate.ReadOnly = False
        Me.UcCoolSteamFlowrate.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolSteamFlowrate.TabIndex = 2
        Me.UcCoolSteamFlowrate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblXSteamFlowrate.AutoSize = True
        Me.lblXSteamFlowrate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXSteamFlowrate.Location = New System.Drawing.Point(23, 3)
        Me.lblXSteamFlowrate.Name = "lblXSteamFlowrate"
        Me.lblXSteamFlowrate.Size = New System.Drawing.Size(83, 13)
        Me.lblXSteamFlowrate.TabIndex = 57
        Me.lblXSteamFlowrate.Text = "Steam flow rate"
        Me.txtBaseSteamFlowrate.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseSteamFlowrate.Name = "txtBaseSteamFlowrate"
        Me.txtBaseSteamFlowrate.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseSteamFlowrate.TabIndex = 0
        Me.txtBaseSteamFlowrate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtProposedSteamFlowrate.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedSteamFlowrate.Name = "txtProposedSteamFlowrate"
        Me.txtProposedSteamFlowrate.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedSteamFlowrate.TabIndex = 1
        Me.txtProposedSteamFlowrate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Panel61.Controls.Add(Me.cmdHelpSteamPressure)
        Me.Panel61.Controls.Add(Me.UcCoolSteamPressure)
        Me.Panel61.Controls.Add(Me.lblXSteamPressure)
        Me.Panel61.Controls.Add(Me.txtBaseSteamPressure)
        Me.Panel61.Controls.Add(Me.txtProposedSteamPressure)
        Me.Panel61.Location = New System.Drawing.Point(2, 137)
        Me.Panel61.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel61.Name = "Panel61"
        Me.Panel61.Size = New System.Drawing.Size(751, 20)
        Me.Panel61.TabIndex = 5
        Me.cmdHelpSteamPressure.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpSteamPressure.Image = CType(resources.GetObject("cmdHelpSteamPressure.Image"), System.Drawing.Image)
        Me.cmdHelpSteamPressure.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpSteamPressure.Name = "cmdHelpSteamPressure"
        Me.cmdHelpSteamPressure.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpSteamPressure.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpSteamPressure.TabIndex = 823
        Me.cmdHelpSteamPressure.TabStop = False
        Me.UcCoolSteamPressure.ColorTheme = GalviNor.Util.Form.ColorThemeType.Blue
        Me.UcCoolSteamPressure.ConserveDefaultValue = False
        Me.UcCoolSteamPressure.DefaultValue = "t/h"
        Me.UcCoolSteamPressure.IgnoreComboBox = False
        Me.UcCoolSteamPressure.Location = New System.Drawing.Point(324, 0)
        Me.UcCoolSteamPressure.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolSteamPressure.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolSteamPressure.Name = "UcCoolSteamPressure"
        Me.UcCoolSteamPressure.ReadOnly = False
        Me.UcCoolSteamPressure.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolSteamPressure.TabIndex = 2
        Me.UcCoolSteamPressure.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblXSteamPressure.AutoSize = True
        Me.lblXSteamPressure.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXSteamPressure.Location = New System.Drawing.Point(23, 3)
        Me.lblXSteamPressure.Name = "lblXSteamPressure"
        Me.lblXSteamPressure.Size = New System.Drawing.Size(82, 13)
        Me.lblXSteamPressure.TabIndex = 57
        Me.lblXSteamPressure.Text = "Steam pressure"
        Me.txtBaseSteamPressure.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseSteamPressure.Name = "txtBaseSteamPressure"
        Me.txtBaseSteamPressure.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseSteamPressure.TabIndex = 0
        Me.txtBaseSteamPressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtProposedSteamPressure.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedSteamPressure.Name = "txtProposedSteamPressure"
        Me.txtProposedSteamPressure.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedSteamPressure.TabIndex = 1
        Me.txtProposedSteamPressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Panel58.Controls.Add(Me.cmdHelpEnergyConsumed)
        Me.Panel58.Controls.Add(Me.UcCoolOtherEnergyUnit)
        Me.Panel58.Controls.Add(Me.lblXOtherEnergyConsumed)
        Me.Panel58.Controls.Add(Me.txtBaseOtherEnergy)
        Me.Panel58.Controls.Add(Me.txtProposedOtherEnergy)
        Me.Panel58.Location = New System.Drawing.Point(2, 224)
        Me.Panel58.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel58.Name = "Panel58"
        Me.Panel58.Size = New System.Drawing.Size(751, 20)
        Me.Panel58.TabIndex = 9
        Me.cmdHelpEnergyConsumed.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpEnergyConsumed.Image = CType(resources.GetObject("cmdHelpEnergyConsumed.Image"), System.Drawing.Image)
        Me.cmdHelpEnergyConsumed.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpEnergyConsumed.Name = "cmdHelpEnergyConsumed"
        Me.cmdHelpEnergyConsumed.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpEnergyConsumed.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpEnergyConsumed.TabIndex = 823
        Me.cmdHelpEnergyConsumed.TabStop = False
        Me.UcCoolOtherEnergyUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Blue
        Me.UcCoolOtherEnergyUnit.ConserveDefaultValue = False
        Me.UcCoolOtherEnergyUnit.DefaultValue = "t/h"
        Me.UcCoolOtherEnergyUnit.IgnoreComboBox = False
        Me.UcCoolOtherEnergyUnit.Location = New System.Drawing.Point(324, 0)
        Me.UcCoolOtherEnergyUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolOtherEnergyUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolOtherEnergyUnit.Name = "UcCoolOtherEnergyUnit"
        Me.UcCoolOtherEnergyUnit.ReadOnly = False
        Me.UcCoolOtherEnergyUnit.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolOtherEnergyUnit.TabIndex = 2
        Me.UcCoolOtherEnergyUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblXOtherEnergyConsumed.AutoSize = True
        Me.lblXOtherEnergyConsumed.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXOtherEnergyConsumed.Location = New System.Drawing.Point(23, 3)
        Me.lblXOtherEnergyConsumed.Name = "lblXOtherEnergyConsumed"
        Me.lblXOtherEnergyConsumed.Size = New System.Drawing.Size(92, 13)
        Me.lblXOtherEnergyConsumed.TabIndex = 57
        Me.lblXOtherEnergyConsumed.Text = "Energy consumed"
        Me.txtBaseOtherEnergy.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseOtherEnergy.Name = "txtBaseOtherEnergy"
        Me.txtBaseOtherEnergy.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseOtherEnergy.TabIndex = 0
        Me.txtBaseOtherEnergy.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtProposedOtherEnergy.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedOtherEnergy.Name = "txtProposedOtherEnergy"
        Me.txtProposedOtherEnergy.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedOtherEnergy.TabIndex = 1
        Me.txtProposedOtherEnergy.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Panel57.Controls.Add(Me.lblXOtherEnergy)
        Me.Panel57.Location = New System.Drawing.Point(2, 202)
        Me.Panel57.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel57.Name = "Panel57"
        Me.Panel57.Size = New System.Drawing.Size(751, 20)
        Me.Panel57.TabIndex = 8
        Me.lblXOtherEnergy.AutoSize = True
        Me.lblXOtherEnergy.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblXOtherEnergy.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXOtherEnergy.Location = New System.Drawing.Point(23, 3)
        Me.lblXOtherEnergy.Name = "lblXOtherEnergy"
        Me.lblXOtherEnergy.Size = New System.Drawing.Size(137, 13)
        Me.lblXOtherEnergy.TabIndex = 57
        Me.lblXOtherEnergy.Text = "Other source of energy"
        Me.Panel40.Controls.Add(Me.lblXElectricPower)
        Me.Panel40.Location = New System.Drawing.Point(2, 23)
        Me.Panel40.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel40.Name = "Panel40"
        Me.Panel40.Size = New System.Drawing.Size(751, 20)
        Me.Panel40.TabIndex = 0
        Me.lblXElectricPower.AutoSize = True
        Me.lblXElectricPower.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblXElectricPower.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXElectricPower.Location = New System.Drawing.Point(23, 3)
        Me.lblXElectricPower.Name = "lblXElectricPower"
        Me.lblXElectricPower.Size = New System.Drawing.Size(86, 13)
        Me.lblXElectricPower.TabIndex = 57
        Me.lblXElectricPower.Text = "Electric power"
        Me.Panel42.Controls.Add(Me.cmdHelpElectricRatedPower)
        Me.Panel42.Controls.Add(Me.ucCoolElectricRatedPowerUnit)
        Me.Panel42.Controls.Add(Me.lblXElectricRatedPower)
        Me.Panel42.Controls.Add(Me.txtBaseElectricRatedPower)
        Me.Panel42.Controls.Add(Me.txtProposedElectricRatedPower)
        Me.Panel42.Location = New System.Drawing.Point(2, 46)
        Me.Panel42.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel42.Name = "Panel42"
        Me.Panel42.Size = New System.Drawing.Size(751, 20)
        Me.Panel42.TabIndex = 1
        Me.cmdHelpElectricRatedPower.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpElectricRatedPower.Image = CType(resources.GetObject("cmdHelpElectricRatedPower.Image"), System.Drawing.Image)
        Me.cmdHelpElectricRatedPower.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpElectricRatedPower.Name = "cmdHelpElectricRatedPower"
        Me.cmdHelpElectricRatedPower.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpElectricRatedPower.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpElectricRatedPower.TabIndex = 823
        Me.cmdHelpElectricRatedPower.TabStop = False
        Me.ucCoolElectricRatedPowerUnit.ColorTheme = GalviNor.Util.Form.ColorThemeType.Blue
        Me.ucCoolElectricRatedPowerUnit.ConserveDefaultValue = False
        Me.ucCoolElectricRatedPowerUnit.DefaultValue = "t/h"
        Me.ucCoolElectricRatedPowerUnit.IgnoreComboBox = False
        Me.ucCoolElectricRatedPowerUnit.Location = New System.Drawing.Point(324, 0)
        Me.ucCoolElectricRatedPowerUnit.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolElectricRatedPowerUnit.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolElectricRatedPowerUnit.Name = "ucCoolElectricRatedPowerUnit"
        Me.ucCoolElectricRatedPowerUnit.ReadOnly = False
        Me.ucCoolElectricRatedPowerUnit.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolElectricRatedPowerUnit.TabIndex = 2
        Me.ucCoolElectricRatedPowerUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblXElectricRatedPower.AutoSize = True
        Me.lblXElectricRatedPower.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXElectricRatedPower.Location = New System.Drawing.Point(23, 3)
        Me.lblXElectricRatedPower.Name = "lblXElectricRatedPower"
        Me.lblXElectricRatedPower.Size = New System.Drawing.Size(111, 13)
        Me.lblXElectricRatedPower.TabIndex = 57
        Me.lblXElectricRatedPower.Text = "Rated power installed"
        Me.txtBaseElectricRatedPower.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseElectricRatedPower.Name = "txtBaseElectricRatedPower"
        Me.txtBaseElectricRatedPower.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseElectricRatedPower.TabIndex = 0
        Me.txtBaseElectricRatedPower.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtProposedElectricRatedPower.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedElectricRatedPower.Name = "txtProposedElectricRatedPower"
        Me.txtProposedElectricRatedPower.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedElectricRatedPower.TabIndex = 1
        Me.txtProposedElectricRatedPower.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Panel44.Controls.Add(Me.cmdHelpElectricRatedPowerPercentage)
        Me.Panel44.Controls.Add(Me.ucCoolElectricRatedPowerPercentage)
        Me.Panel44.Controls.Add(Me.lblXElectricRatedPowerPercentage)
        Me.Panel44.Controls.Add(Me.txtBaseElectricRatedPowerPercentage)
        Me.Panel44.Controls.Add(Me.txtProposedElectricRatedPowerPercentage)
        Me.Panel44.Location = New System.Drawing.Point(2, 69)
        Me.Panel44.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel44.Name = "Panel44"
        Me.Panel44.Size = New System.Drawing.Size(751, 20)
        Me.Panel44.TabIndex = 2
        Me.cmdHelpElectricRatedPowerPercentage.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpElectricRatedPowerPercentage.Image = CType(resources.GetObject("cmdHelpElectricRatedPowerPercentage.Image"), System.Drawing.Image)
        Me.cmdHelpElectricRatedPowerPercentage.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpElectricRatedPowerPercentage.Name = "cmdHelpElectricRatedPowerPercentage"
        Me.cmdHelpElectricRatedPowerPercentage.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpElectricRatedPowerPercentage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpElectricRatedPowerPercentage.TabIndex = 823
        Me.cmdHelpElectricRatedPowerPercentage.TabStop = False
        Me.ucCoolElectricRatedPowerPercentage.ColorTheme = GalviNor.Util.Form.ColorThemeType.Blue
        Me.ucCoolElectricRatedPowerPercentage.ConserveDefaultValue = False
        Me.ucCoolElectricRatedPowerPercentage.DefaultValue = "%"
        Me.ucCoolElectricRatedPowerPercentage.IgnoreComboBox = False
        Me.ucCoolElectricRatedPowerPercentage.Location = New System.Drawing.Point(324, 0)
        Me.ucCoolElectricRatedPowerPercentage.MaximumSize = New System.Drawing.Size(0, 21)
        Me.ucCoolElectricRatedPowerPercentage.MinimumSize = New System.Drawing.Size(60, 21)
        Me.ucCoolElectricRatedPowerPercentage.Name = "ucCoolElectricRatedPowerPercentage"
        Me.ucCoolElectricRatedPowerPercentage.ReadOnly = True
        Me.ucCoolElectricRatedPowerPercentage.Size = New System.Drawing.Size(60, 21)
        Me.ucCoolElectricRatedPowerPercentage.TabIndex = 2
        Me.ucCoolElectricRatedPowerPercentage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblXElectricRatedPowerPercentage.AutoSize = True
        Me.lblXElectricRatedPowerPercentage.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXElectricRatedPowerPercentage.Location = New System.Drawing.Point(23, 3)
        Me.lblXElectricRatedPowerPercentage.Name = "lblXElectricRatedPowerPercentage"
        Me.lblXElectricRatedPowerPercentage.Size = New System.Drawing.Size(127, 13)
        Me.lblXElectricRatedPowerPercentage.TabIndex = 57
        Me.lblXElectricRatedPowerPercentage.Text = "Rated power percentage"
        Me.txtBaseElectricRatedPowerPercentage.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseElectricRatedPowerPercentage.Name = "txtBaseElectricRatedPowerPercentage"
        Me.txtBaseElectricRatedPowerPercentage.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseElectricRatedPowerPercentage.TabIndex = 0
        Me.txtBaseElectricRatedPowerPercentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtProposedElectricRatedPowerPercentage.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedElectricRatedPowerPercentage.Name = "txtProposedElectricRatedPowerPercentage"
        Me.txtProposedElectricRatedPowerPercentage.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedElectricRatedPowerPercentage.TabIndex = 1
        Me.txtProposedElectricRatedPowerPercentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.UcCollapsiblePanelInjection.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelInjection.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelInjection.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanelInjection.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanelInjection.CalculateDPIOffSet = False
        Me.UcCollapsiblePanelInjection.CanCopyImage = True
        Me.UcCollapsiblePanelInjection.Controls.Add(Me.Panel43)
        Me.UcCollapsiblePanelInjection.Controls.Add(Me.Panel45)
        Me.UcCollapsiblePanelInjection.Controls.Add(Me.Panel48)
        Me.UcCollapsiblePanelInjection.Controls.Add(Me.Panel54)
        Me.UcCollapsiblePanelInjection.Controls.Add(Me.Panel55)
        Me.UcCollapsiblePanelInjection.Controls.Add(Me.Panel56)
        Me.UcCollapsiblePanelInjection.Controls.Add(Me.Panel51)
        Me.UcCollapsiblePanelInjection.Controls.Add(Me.Panel50)
        Me.UcCollapsiblePanelInjection.Controls.Add(Me.Panel47)
        Me.UcCollapsiblePanelInjection.Curvature = 10
        Me.UcCollapsiblePanelInjection.CurveMode = CustomPanelControl.CornerCurveMode.cuBottomLeft_Top
        Me.UcCollapsiblePanelInjection.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanelInjection.GradientMode = CustomPanelControl.LinearGradientMode.CenterToDOWN
        Me.UcCollapsiblePanelInjection.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanelInjection.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelInjection.HeaderCol1 = "Unit"
        Me.UcCollapsiblePanelInjection.HeaderCol2 = "Base Case"
        Me.UcCollapsiblePanelInjection.HeaderCol3 = "Proposed Case"
        Me.UcCollapsiblePanelInjection.HeaderCol4 = ""
        Me.UcCollapsiblePanelInjection.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanelInjection.HeaderHeight = 20
        Me.UcCollapsiblePanelInjection.HeaderIcon = My.Resources.ImagesEquipment.Four_16x16
        Me.UcCollapsiblePanelInjection.HeaderTitle = "Gas injection"
        Me.UcCollapsiblePanelInjection.IsCollapisble = True
        Me.UcCollapsiblePanelInjection.IsExpanded = True
        Me.UcCollapsiblePanelInjection.Location = New System.Drawing.Point(3, 1080)
        Me.UcCollapsiblePanelInjection.MarginCol1 = 343
        Me.UcCollapsiblePanelInjection.MarginCol2 = 472
        Me.UcCollapsiblePanelInjection.MarginCol3 = 621
        Me.UcCollapsiblePanelInjection.MarginCol4 = 700
        Me.UcCollapsiblePanelInjection.MarginTitle = 24
        Me.UcCollapsiblePanelInjection.Name = "UcCollapsiblePanelInjection"
        Me.UcCollapsiblePanelInjection.ShowHelp = False
        Me.UcCollapsiblePanelInjection.ShowMaximize = False
        Me.UcCollapsiblePanelInjection.Size = New System.Drawing.Size(756, 228)
        Me.UcCollapsiblePanelInjection.TabIndex = 6
        Me.Panel43.Controls.Add(Me.chkProposedIsO2Injected)
        Me.Panel43.Controls.Add(Me.chkBaseIsO2Injected)
        Me.Panel43.Controls.Add(Me.cmdHelpHasO2Injected)
        Me.Panel43.Controls.Add(Me.lblXIsO2Injected)
        Me.Panel43.Location = New System.Drawing.Point(2, 136)
        Me.Panel43.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel43.Name = "Panel43"
        Me.Panel43.Size = New System.Drawing.Size(751, 20)
        Me.Panel43.TabIndex = 785
        Me.chkProposedIsO2Injected.AutoSize = True
        Me.chkProposedIsO2Injected.Location = New System.Drawing.Point(648, 3)
        Me.chkProposedIsO2Injected.Name = "chkProposedIsO2Injected"
        Me.chkProposedIsO2Injected.Size = New System.Drawing.Size(15, 14)
        Me.chkProposedIsO2Injected.TabIndex = 1
        Me.chkProposedIsO2Injected.UseVisualStyleBackColor = True
        Me.chkBaseIsO2Injected.AutoSize = True
        Me.chkBaseIsO2Injected.Location = New System.Drawing.Point(490, 3)
        Me.chkBaseIsO2Injected.Name = "chkBaseIsO2Injected"
        Me.chkBaseIsO2Injected.Size = New System.Drawing.Size(15, 14)
        Me.chkBaseIsO2Injected.TabIndex = 0
        Me.chkBaseIsO2Injected.UseVisualStyleBackColor = True
        Me.cmdHelpHasO2Injected.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpHasO2Injected.Image = CType(resources.GetObject("cmdHelpHasO2Injected.Image"), System.Drawing.Image)
        Me.cmdHelpHasO2Injected.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpHasO2Injected.Name = "cmdHelpHasO2Injected"
        Me.cmdHelpHasO2Injected.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpHasO2Injected.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpHasO2Injected.TabIndex = 823
        Me.cmdHelpHasO2Injected.TabStop = False
        Me.lblXIsO2Injected.AutoSize = True
        Me.lblXIsO2Injected.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblXIsO2Injected.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXIsO2Injected.Location = New System.Drawing.Point(23, 3)
        Me.lblXIsO2Injected.Name = "lblXIsO2Injected"
        Me.lblXIsO2Injected.Size = New System.Drawing.Size(71, 13)
        Me.lblXIsO2Injected.TabIndex = 57
        Me.lblXIsO2Injected.Text = "O2 injected"
        Me.Panel45.Controls.Add(Me.chkProposedIsAirInjected)
        Me.Panel45.Controls.Add(Me.chkBaseIsAirInjected)
        Me.Panel45.Controls.Add(Me.cmdHelpHasAirInjected)
        Me.Panel45.Controls.Add(Me.lblXIsAirInjected)
        Me.Panel45.Location = New System.Drawing.Point(2, 23)
        Me.Panel45.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel45.Name = "Panel45"
        Me.Panel45.Size = New System.Drawing.Size(751, 20)
        Me.Panel45.TabIndex = 784
        Me.chkProposedIsAirInjected.AutoSize = True
        Me.chkProposedIsAirInjected.Location = New System.Drawing.Point(648, 3)
        Me.chkProposedIsAirInjected.Name = "chkProposedIsAirInjected"
        Me.chkProposedIsAirInjected.Size = New System.Drawing.Size(15, 14)
        Me.chkProposedIsAirInjected.TabIndex = 1
        Me.chkProposedIsAirInjected.UseVisualStyleBackColor = True
        Me.chkBaseIsAirInjected.AutoSize = True
        Me.chkBaseIsAirInjected.Location = New System.Drawing.Point(490, 3)
        Me.chkBaseIsAirInjected.Name = "chkBaseIsAirInjected"
        Me.chkBaseIsAirInjected.Size = New System.Drawing.Size(15, 14)
        Me.chkBaseIsAirInjected.TabIndex = 0
        Me.chkBaseIsAirInjected.UseVisualStyleBackColor = True
        Me.cmdHelpHasAirInjected.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpHasAirInjected.Image = CType(resources.GetObject("cmdHelpHasAirInjected.Image"), System.Drawing.Image)
        Me.cmdHelpHasAirInjected.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpHasAirInjected.Name = "cmdHelpHasAirInjected"
        Me.cmdHelpHasAirInjected.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpHasAirInjected.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpHasAirInjected.TabIndex = 823
        Me.cmdHelpHasAirInjected.TabStop = False
        Me.lblXIsAirInjected.AutoSize = True
        Me.lblXIsAirInjected.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblXIsAirInjected.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXIsAirInjected.Location = New System.Drawing.Point(23, 3)
        Me.lblXIsAirInjected.Name = "lblXIsAirInjected"
        Me.lblXIsAirInjected.Size = New System.Drawing.Size(72, 13)
        Me.lblXIsAirInjected.TabIndex = 57
        Me.lblXIsAirInjected.Text = "Air injected"
        Me.Panel48.Controls.Add(Me.cmdProposedOtherAirPreheating)
        Me.Panel48.Controls.Add(Me.cmdBaseOtherAirPreheating)
        Me.Panel48.Controls.Add(Me.cmdHelpAirInjectionPreheating)
        Me.Panel48.Controls.Add(Me.lblXAirInjectionPreheating)
        Me.Panel48.Location = New System.Drawing.Point(2, 68)
        Me.Panel48.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel48.Name = "Panel48"
        Me.Panel48.Size = New System.Drawing.Size(751, 23)
        Me.Panel48.TabIndex = 2
        Me.cmdProposedOtherAirPreheating.Location = New System.Drawing.Point(579, 0)
        Me.cmdProposedOtherAirPreheating.Name = "cmdProposedOtherAirPreheating"
        Me.cmdProposedOtherAirPreheating.Size = New System.Drawing.Size(152, 23)
        Me.cmdProposedOtherAirPreheating.TabIndex = 826
        Me.cmdProposedOtherAirPreheating.Text = "Other air preheating"
        Me.cmdProposedOtherAirPreheating.UseVisualStyleBackColor = True
        Me.cmdBaseOtherAirPreheating.Location = New System.Drawing.Point(421, 0)
        Me.cmdBaseOtherAirPreheating.Name = "cmdBaseOtherAirPreheating"
        Me.cmdBaseOtherAirPreheating.Size = New System.Drawing.Size(152, 23)
        Me.cmdBaseOtherAirPreheating.TabIndex = 825
        Me.cmdBaseOtherAirPreheating.Text = "Other air preheating"
        Me.cmdBaseOtherAirPreheating.UseVisualStyleBackColor = True
        Me.cmdHelpAirInjectionPreheating.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpAirInjectionPreheating.Image = CType(resources.GetObject("cmdHelpAirInjectionPreheating.Image"), System.Drawing.Image)
        Me.cmdHelpAirInjectionPreheating.Location = New System.Drawing.Point(736, 5)
        Me.cmdHelpAirInjectionPreheating.Name = "cmdHelpAirInjectionPreheating"
        Me.cmdHelpAirInjectionPreheating.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpAirInjectionPreheating.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpAirInjectionPreheating.TabIndex = 822
        Me.cmdHelpAirInjectionPreheating.TabStop = False
        Me.lblXAirInjectionPreheating.AutoSize = True
        Me.lblXAirInjectionPreheating.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXAirInjectionPreheating.Location = New System.Drawing.Point(23, 4)
        Me.lblXAirInjectionPreheating.Name = "lblXAirInjectionPreheating"
        Me.lblXAirInjectionPreheating.Size = New System.Drawing.Size(59, 13)
        Me.lblXAirInjectionPreheating.TabIndex = 55
        Me.lblXAirInjectionPreheating.Text = "Preheating"
        Me.Panel54.Controls.Add(Me.cmdHelpO2InjectionFlowRate)
        Me.Panel54.Controls.Add(Me.UcCoolO2InjectionFlowrate)
        Me.Panel54.Controls.Add(Me.lblXO2InjectionFlowrate)
        Me.Panel54.Controls.Add(Me.txtBaseO2InjectionFlowrate)
        Me.Panel54.Controls.Add(Me.txtProposedO2injectionFlowrate)
        Me.Panel54.Location = New System.Drawing.Point(2, 203)
        Me.Panel54.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel54.Name = "Panel54"
        Me.Panel54.Size = New System.Drawing.Size(751, 20)
        Me.Panel54.TabIndex = 10
        Me.cmdHelpO2InjectionFlowRate.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpO2InjectionFlowRate.Image = CType(resources.GetObject("cmdHelpO2InjectionFlowRate.Image"), System.Drawing.Image)
        Me.cmdHelpO2InjectionFlowRate.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpO2InjectionFlowRate.Name = "cmdHelpO2InjectionFlowRate"
        Me.cmdHelpO2InjectionFlowRate.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpO2InjectionFlowRate.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpO2InjectionFlowRate.TabIndex = 823
        Me.cmdHelpO2InjectionFlowRate.TabStop = False
        Me.UcCoolO2InjectionFlowrate.ColorTheme = GalviNor.Util.Form.ColorThemeType.Blue
        Me.UcCoolO2InjectionFlowrate.ConserveDefaultValue = False
        Me.UcCoolO2InjectionFlowrate.DefaultValue = "t/h"
        Me.UcCoolO2InjectionFlowrate.IgnoreComboBox = False
        Me.UcCoolO2InjectionFlowrate.Location = New System.Drawing.Point(324, 0)
        Me.UcCoolO2InjectionFlowrate.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolO2InjectionFlowrate.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolO2InjectionFlowrate.Name = "UcCoolO2InjectionFlowrate"
        Me.UcCoolO2InjectionFlowrate.ReadOnly = False
        Me.UcCoolO2InjectionFlowrate.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolO2InjectionFlowrate.TabIndex = 2
        Me.UcCoolO2InjectionFlowrate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblXO2InjectionFlowrate.AutoSize = True
        Me.lblXO2InjectionFlowrate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXO2InjectionFlowrate.Location = New System.Drawing.Point(23, 3)
        Me.lblXO2InjectionFlowrate.Name = "lblXO2InjectionFlowrate"
        Me.lblXO2InjectionFlowrate.Size = New System.Drawing.Size(52, 13)
        Me.lblXO2InjectionFlowrate.TabIndex = 57
        Me.lblXO2InjectionFlowrate.Text = "Flow rate"
        Me.txtBaseO2InjectionFlowrate.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseO2InjectionFlowrate.Name = "txtBaseO2InjectionFlowrate"
        Me.txtBaseO2InjectionFlowrate.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseO2InjectionFlowrate.TabIndex = 0
        Me.txtBaseO2InjectionFlowrate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtProposedO2injectionFlowrate.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedO2injectionFlowrate.Name = "txtProposedO2injectionFlowrate"
        Me.txtProposedO2injectionFlowrate.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedO2injectionFlowrate.TabIndex = 1
        Me.txtProposedO2injectionFlowrate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Panel55.Controls.Add(Me.cmdHelpO2InjectionPurity)
        Me.Panel55.Controls.Add(Me.UcCoolO2InjectionPurity)
        Me.Panel55.Controls.Add(Me.lblXO2InjectionPurity)
        Me.Panel55.Controls.Add(Me.txtBaseO2InjectionPurity)
        Me.Panel55.Controls.Add(Me.txtProposedO2injectionPurity)
        Me.Panel55.Location = New System.Drawing.Point(2, 158)
        Me.Panel55.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel55.Name = "Panel55"
        Me.Panel55.Size = New System.Drawing.Size(751, 20)
        Me.Panel55.TabIndex = 7
        Me.cmdHelpO2InjectionPurity.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpO2InjectionPurity.Image = CType(resources.GetObject("cmdHelpO2InjectionPurity.Image"), System.Drawing.Image)
        Me.cmdHelpO2InjectionPurity.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpO2InjectionPurity.Name = "cmdHelpO2InjectionPurity"
        Me.cmdHelpO2InjectionPurity.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpO2InjectionPurity.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpO2InjectionPurity.TabIndex = 823
        Me.cmdHelpO2InjectionPurity.TabStop = False
        Me.UcCoolO2InjectionPurity.ColorTheme = GalviNor.Util.Form.ColorThemeType.Blue
        Me.UcCoolO2InjectionPurity.ConserveDefaultValue = False
        Me.UcCoolO2InjectionPurity.DefaultValue = "%"
        Me.UcCoolO2InjectionPurity.IgnoreComboBox = False
        Me.UcCoolO2InjectionPurity.Location = New System.Drawing.Point(324, 0)
        Me.UcCoolO2InjectionPurity.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolO2InjectionPurity.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolO2InjectionPurity.Name = "UcCoolO2InjectionPurity"
        Me.UcCoolO2InjectionPurity.ReadOnly = True
        Me.UcCoolO2InjectionPurity.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolO2InjectionPurity.TabIndex = 2
        Me.UcCoolO2InjectionPurity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblXO2InjectionPurity.AutoSize = True
        Me.lblXO2InjectionPurity.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXO2InjectionPurity.Location = New System.Drawing.Point(23, 3)
        Me.lblXO2InjectionPurity.Name = "lblXO2InjectionPurity"
        Me.lblXO2InjectionPurity.Size = New System.Drawing.Size(35, 13)
        Me.lblXO2InjectionPurity.TabIndex = 57
        Me.lblXO2InjectionPurity.Text = "Purity"
        Me.txtBaseO2InjectionPurity.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseO2InjectionPurity.Name = "txtBaseO2InjectionPurity"
        Me.txtBaseO2InjectionPurity.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseO2InjectionPurity.TabIndex = 0
        Me.txtBaseO2InjectionPurity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtProposedO2injectionPurity.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedO2injectionPurity.Name = "txtProposedO2injectionPurity"
        Me.txtProposedO2injectionPurity.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedO2injectionPurity.TabIndex = 1
        Me.txtProposedO2injectionPurity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Panel56.Controls.Add(Me.cmdHelpO2InjectionTemperature)
        Me.Panel56.Controls.Add(Me.UcCoolO2InjectionTemperature)
        Me.Panel56.Controls.Add(Me.lblXO2InjectionTemperature)
        Me.Panel56.Controls.Add(Me.txtBaseO2InjectionTemperature)
        Me.Panel56.Controls.Add(Me.txtProposedO2injectionTemperature)
        Me.Panel56.Location = New System.Drawing.Point(2, 180)
        Me.Panel56.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel56.Name = "Panel56"
        Me.Panel56.Size = New System.Drawing.Size(751, 20)
        Me.Panel56.TabIndex = 8
        Me.cmdHelpO2InjectionTemperature.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpO2InjectionTemperature.Image = CType(resources.GetObject("cmdHelpO2InjectionTemperature.Image"), System.Drawing.Image)
        Me.cmdHelpO2InjectionTemperature.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpO2InjectionTemperature.Name = "cmdHelpO2InjectionTemperature"
        Me.cmdHelpO2InjectionTemperature.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpO2InjectionTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpO2InjectionTemperature.TabIndex = 823
        Me.cmdHelpO2InjectionTemperature.TabStop = False
        Me.UcCoolO2InjectionTemperature.ColorTheme = GalviNor.Util.Form.ColorThemeType.Blue
        Me.UcCoolO2InjectionTemperature.ConserveDefaultValue = False
        Me.UcCoolO2InjectionTemperature.DefaultValue = "t/h"
        Me.UcCoolO2InjectionTemperature.IgnoreComboBox = False
        Me.UcCoolO2InjectionTemperature.Location = New System.Drawing.Point(324, 0)
        Me.UcCoolO2InjectionTemperature.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolO2InjectionTemperature.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolO2InjectionTemperature.Name = "UcCoolO2InjectionTemperature"
        Me.UcCoolO2InjectionTemperature.ReadOnly = False
        Me.UcCoolO2InjectionTemperature.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolO2InjectionTemperature.TabIndex = 2
        Me.UcCoolO2InjectionTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblXO2InjectionTemperature.AutoSize = True
        Me.lblXO2InjectionTemperature.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXO2InjectionTemperature.Location = New System.Drawing.Point(22, 3)
        Me.lblXO2InjectionTemperature.Name = "lblXO2InjectionTemperature"
        Me.lblXO2InjectionTemperature.Size = New System.Drawing.Size(69, 13)
        Me.lblXO2InjectionTemperature.TabIndex = 57
        Me.lblXO2InjectionTemperature.Text = "Temperature"
        Me.txtBaseO2InjectionTemperature.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseO2InjectionTemperature.Name = "txtBaseO2InjectionTemperature"
        Me.txtBaseO2InjectionTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseO2InjectionTemperature.TabIndex = 0
        Me.txtBaseO2InjectionTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtProposedO2injectionTemperature.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedO2injectionTemperature.Name = "txtProposedO2injectionTemperature"
        Me.txtProposedO2injectionTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedO2injectionTemperature.TabIndex = 1
        Me.txtProposedO2injectionTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Panel51.Controls.Add(Me.cmdHelpAirInjectionFlowRate)
        Me.Panel51.Controls.Add(Me.UcCoolAirInjectionFlowrate)
        Me.Panel51.Controls.Add(Me.lblXAirInjectionFlowrate)
        Me.Panel51.Controls.Add(Me.txtBaseAirInjectionFlowrate)
        Me.Panel51.Controls.Add(Me.txtProposedAirInjectionFlowrate)
        Me.Panel51.Location = New System.Drawing.Point(2, 114)
        Me.Panel51.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel51.Name = "Panel51"
        Me.Panel51.Size = New System.Drawing.Size(751, 20)
        Me.Panel51.TabIndex = 5
        Me.cmdHelpAirInjectionFlowRate.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpAirInjectionFlowRate.Image = CType(resources.GetObject("cmdHelpAirInjectionFlowRate.Image"), System.Drawing.Image)
        Me.cmdHelpAirInjectionFlowRate.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpAirInjectionFlowRate.Name = "cmdHelpAirInjectionFlowRate"
        Me.cmdHelpAirInjectionFlowRate.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpAirInjectionFlowRate.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpAirInjectionFlowRate.TabIndex = 823
        Me.cmdHelpAirInjectionFlowRate.TabStop = False
        Me.UcCoolAirInjectionFlowrate.ColorTheme = GalviNor.Util.Form.ColorThemeType.Blue
        Me.UcCoolAirInjectionFlowrate.ConserveDefaultValue = False
        Me.UcCoolAirInjectionFlowrate.DefaultValue = "t/h"
        Me.UcCoolAirInjectionFlowrate.IgnoreComboBox = False
        Me.UcCoolAirInjectionFlowrate.Location = New System.Drawing.Point(324, 0)
        Me.UcCoolAirInjectionFlowrate.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolAirInjectionFlowrate.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolAirInjectionFlowrate.Name = "UcCoolAirInjectionFlowrate"
        Me.UcCoolAirInjectionFlowrate.ReadOnly = False
        Me.UcCoolAirInjectionFlowrate.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolAirInjectionFlowrate.TabIndex = 2
        Me.UcCoolAirInjectionFlowrate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblXAirInjectionFlowrate.AutoSize = True
        Me.lblXAirInjectionFlowrate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXAirInjectionFlowrate.Location = New System.Drawing.Point(23, 3)
        Me.lblXAirInjectionFlowrate.Name = "lblXAirInjectionFlowrate"
        Me.lblXAirInjectionFlowrate.Size = New System.Drawing.Size(52, 13)
        Me.lblXAirInjectionFlowrate.TabIndex = 57
        Me.lblXAirInjectionFlowrate.Text = "Flow rate"
        Me.txtBaseAirInjectionFlowrate.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseAirInjectionFlowrate.Name = "txtBaseAirInjectionFlowrate"
        Me.txtBaseAirInjectionFlowrate.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseAirInjectionFlowrate.TabIndex = 0
        Me.txtBaseAirInjectionFlowrate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtProposedAirInjectionFlowrate.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedAirInjectionFlowrate.Name = "txtProposedAirInjectionFlowrate"
        Me.txtProposedAirInjectionFlowrate.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedAirInjectionFlowrate.TabIndex = 1
        Me.txtProposedAirInjectionFlowrate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Panel50.Controls.Add(Me.lblXAirInjectionHumidity)
        Me.Panel50.Controls.Add(Me.cmdHelpAirInjectionAbsoluteHumidity)
        Me.Panel50.Controls.Add(Me.UcCoolAirInjectionAbsoluteHumidity)
        Me.Panel50.Controls.Add(Me.txtBaseAirInjectionAbsoluteHumidity)
        Me.Panel50.Controls.Add(Me.txtProposedAirInjectionAbsoluteHumidity)
        Me.Panel50.Location = New System.Drawing.Point(2, 92)
        Me.Panel50.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel50.Name = "Panel50"
        Me.Panel50.Size = New System.Drawing.Size(751, 21)
        Me.Panel50.TabIndex = 4
        Me.lblXAirInjectionHumidity.AutoSize = True
        Me.lblXAirInjectionHumidity.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXAirInjectionHumidity.Location = New System.Drawing.Point(23, 4)
        Me.lblXAirInjectionHumidity.Name = "lblXAirInjectionHumidity"
        Me.lblXAirInjectionHumidity.Size = New System.Drawing.Size(48, 13)
        Me.lblXAirInjectionHumidity.TabIndex = 824
        Me.lblXAirInjectionHumidity.Text = "Humidity"
        Me.cmdHelpAirInjectionAbsoluteHumidity.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpAirInjectionAbsoluteHumidity.Image = CType(resources.GetObject("cmdHelpAirInjectionAbsoluteHumidity.Image"), System.Drawing.Image)
        Me.cmdHelpAirInjectionAbsoluteHumidity.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpAirInjectionAbsoluteHumidity.Name = "cmdHelpAirInjectionAbsoluteHumidity"
        Me.cmdHelpAirInjectionAbsoluteHumidity.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpAirInjectionAbsoluteHumidity.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpAirInjectionAbsoluteHumidity.TabIndex = 823
        Me.cmdHelpAirInjectionAbsoluteHumidity.TabStop = False
        Me.UcCoolAirInjectionAbsoluteHumidity.ColorTheme = GalviNor.Util.Form.ColorThemeType.Blue
        Me.UcCoolAirInjectionAbsoluteHumidity.ConserveDefaultValue = False
        Me.UcCoolAirInjectionAbsoluteHumidity.DefaultValue = "%"
        Me.UcCoolAirInjectionAbsoluteHumidity.IgnoreComboBox = False
        Me.UcCoolAirInjectionAbsoluteHumidity.Location = New System.Drawing.Point(324, 0)
        Me.UcCoolAirInjectionAbsoluteHumidity.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolAirInjectionAbsoluteHumidity.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolAirInjectionAbsoluteHumidity.Name = "UcCoolAirInjectionAbsoluteHumidity"
        Me.UcCoolAirInjectionAbsoluteHumidity.ReadOnly = False
        Me.UcCoolAirInjectionAbsoluteHumidity.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolAirInjectionAbsoluteHumidity.TabIndex = 2
        Me.UcCoolAirInjectionAbsoluteHumidity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtBaseAirInjectionAbsoluteHumidity.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseAirInjectionAbsoluteHumidity.Name = "txtBaseAirInjectionAbsoluteHumidity"
        Me.txtBaseAirInjectionAbsoluteHumidity.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseAirInjectionAbsoluteHumidity.TabIndex = 0
        Me.txtBaseAirInjectionAbsoluteHumidity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtProposedAirInjectionAbsoluteHumidity.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedAirInjectionAbsoluteHumidity.Name = "txtProposedAirInjectionAbsoluteHumidity"
        Me.txtProposedAirInjectionAbsoluteHumidity.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedAirInjectionAbsoluteHumidity.TabIndex = 1
        Me.txtProposedAirInjectionAbsoluteHumidity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Panel47.Controls.Add(Me.cmdHelpAirInjectionTemperature)
        Me.Panel47.Controls.Add(Me.UcCoolAirInjectionTemperature)
        Me.Panel47.Controls.Add(Me.lblXAirInjectionTemperature)
        Me.Panel47.Controls.Add(Me.txtBaseAirInjectionTemperature)
        Me.Panel47.Controls.Add(Me.txtProposedAirInjectionTemperature)
        Me.Panel47.Location = New System.Drawing.Point(2, 46)
        Me.Panel47.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel47.Name = "Panel47"
        Me.Panel47.Size = New System.Drawing.Size(751, 20)
        Me.Panel47.TabIndex = 1
        Me.cmdHelpAirInjectionTemperature.BackColor = System.Drawing.Color.Transparent
        Me.cmdHelpAirInjectionTemperature.Image = CType(resources.GetObject("cmdHelpAirInjectionTemperature.Image"), System.Drawing.Image)
        Me.cmdHelpAirInjectionTemperature.Location = New System.Drawing.Point(736, 4)
        Me.cmdHelpAirInjectionTemperature.Name = "cmdHelpAirInjectionTemperature"
        Me.cmdHelpAirInjectionTemperature.Size = New System.Drawing.Size(12, 12)
        Me.cmdHelpAirInjectionTemperature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.cmdHelpAirInjectionTemperature.TabIndex = 823
        Me.cmdHelpAirInjectionTemperature.TabStop = False
        Me.UcCoolAirInjectionTemperature.ColorTheme = GalviNor.Util.Form.ColorThemeType.Blue
        Me.UcCoolAirInjectionTemperature.ConserveDefaultValue = False
        Me.UcCoolAirInjectionTemperature.DefaultValue = "t/h"
        Me.UcCoolAirInjectionTemperature.IgnoreComboBox = False
        Me.UcCoolAirInjectionTemperature.Location = New System.Drawing.Point(324, 0)
        Me.UcCoolAirInjectionTemperature.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolAirInjectionTemperature.MinimumSize = New System.Drawing.Size(60, 21)
        Me.UcCoolAirInjectionTemperature.Name = "UcCoolAirInjectionTemperature"
        Me.UcCoolAirInjectionTemperature.ReadOnly = False
        Me.UcCoolAirInjectionTemperature.Size = New System.Drawing.Size(60, 21)
        Me.UcCoolAirInjectionTemperature.TabIndex = 2
        Me.UcCoolAirInjectionTemperature.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblXAirInjectionTemperature.AutoSize = True
        Me.lblXAirInjectionTemperature.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXAirInjectionTemperature.Location = New System.Drawing.Point(23, 3)
        Me.lblXAirInjectionTemperature.Name = "lblXAirInjectionTemperature"
        Me.lblXAirInjectionTemperature.Size = New System.Drawing.Size(69, 13)
        Me.lblXAirInjectionTemperature.TabIndex = 57
        Me.lblXAirInjectionTemperature.Text = "Temperature"
        Me.txtBaseAirInjectionTemperature.Location = New System.Drawing.Point(421, 0)
        Me.txtBaseAirInjectionTemperature.Name = "txtBaseAirInjectionTemperature"
        Me.txtBaseAirInjectionTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtBaseAirInjectionTemperature.TabIndex = 0
        Me.txtBaseAirInjectionTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtProposedAirInjectionTemperature.Location = New System.Drawing.Point(579, 0)
        Me.txtProposedAirInjectionTemperature.Name = "txtProposedAirInjectionTemperature"
        Me.txtProposedAirInjectionTemperature.Size = New System.Drawing.Size(152, 20)
        Me.txtProposedAirInjectionTemperature.TabIndex = 1
        Me.txtProposedAirInjectionTemperature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.GeneralDescriptionFlowPanel.AutoSize = True
        Me.GeneralDescriptionFlowPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GeneralDescriptionFlowPanel.Controls.Add(Me.UcCollapsiblePanelGeneralDescription)
        Me.GeneralDescriptionFlowPanel.Controls.Add(Me.FlowLayoutPanel5)
        Me.GeneralDescriptionFlowPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.GeneralDescriptionFlowPanel.Location = New System.Drawing.Point(3, 3)
        Me.GeneralDescriptionFlowPanel.Name = "GeneralDescriptionFlowPanel"
        Me.GeneralDescriptionFlowPanel.Size = New System.Drawing.Size(762, 150)
        Me.GeneralDescriptionFlowPanel.TabIndex = 1
        Me.UcCollapsiblePanelGeneralDescription.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelGeneralDescription.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelGeneralDescription.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanelGeneralDescription.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanelGeneralDescription.CalculateDPIOffSet = False
        Me.UcCollapsiblePanelGeneralDescription.CanCopyImage = True
        Me.UcCollapsiblePanelGeneralDescription.Controls.Add(Me.Panel9)
        Me.UcCollapsiblePanelGeneralDescription.Controls.Add(Me.Panel15)
        Me.UcCollapsiblePanelGeneralDescription.Controls.Add(Me.Panel1)
        Me.UcCollapsiblePanelGeneralDescription.Controls.Add(Me.Panel3)
        Me.UcCollapsiblePanelGeneralDescription.Controls.Add(Me.Panel2)
        Me.UcCollapsiblePanelGeneralDescription.Curvature = 10
        Me.UcCollapsiblePanelGeneralDescription.CurveMode = CustomPanelControl.CornerCurveMode.cuBottomLeft_Top
        Me.UcCollapsiblePanelGeneralDescription.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanelGeneralDescription.GradientMode = CustomPanelControl.LinearGradientMode.CenterToDOWN
        Me.UcCollapsiblePanelGeneralDescription.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanelGeneralDescription.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanelGeneralDescription.HeaderCol1 = "Unit"
        Me.UcCollapsiblePanelGeneralDescription.HeaderCol2 = "Base Case"
        Me.UcCollapsiblePanelGeneralDescription.HeaderCol3 = "Proposed Case"
        Me.UcCollapsiblePanelGeneralDescription.HeaderCol4 = ""
        Me.UcCollapsiblePanelGeneralDescription.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanelGeneralDescription.HeaderHeight = 20
        Me.UcCollapsiblePanelGeneralDescription.HeaderIcon = My.Resources.ImagesEquipment.Four_16x16
        Me.UcCollapsiblePanelGeneralDescription.HeaderTitle = "General Description"
        Me.UcCollapsiblePanelGeneralDescription.IsCollapisble = True
        Me.UcCollapsiblePanelGeneralDescription.IsExpanded = True
        Me.UcCollapsiblePanelGeneralDescription.Location = New System.Drawing.Point(3, 3)
        Me.UcCollapsiblePanelGeneralDescription.MarginCol1 = 343
        Me.UcCollapsiblePanelGeneralDescription.MarginCol2 = 472
        Me.UcCollapsiblePanelGeneralDescription.MarginCol3 = 621
        Me.UcCollapsiblePanelGeneralDescription.MarginCol4 = 700
        Me.UcCollapsiblePanelGeneralDescription.MarginTitle = 24
        Me.UcCollapsiblePanelGeneralDescription.Name = "UcCollapsiblePanelGeneralDescription"
        Me.UcCollapsiblePanelGeneralDescription.ShowHelp = False
        Me.UcCollapsiblePanelGeneralDescription.ShowMaximize = False
        Me.UcCollapsiblePanelGeneralDescription.Size = New System.Drawing.Size(756, 138)
        Me.UcCollapsiblePanelGeneralDescription.TabIndex = 1
        Me.Panel9.Controls.Add(Me.chkProposedSameMainEnergySource)
        Me.Panel9.Controls.Add(Me.PictureBox1)
        Me.Panel9.Controls.Add(Me.lblXProposedCaseUsingBaseModel)
        Me.Panel9.Location = New System.Drawing.Point(2, 22)
        Me.Panel9.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(753, 20)
        Me.Panel9.TabIndex = 789
        Me.chkProposedSameMainEnergySource.AutoSize = True
        Me.chkProposedSameMainEnergySource.Location = New System.Drawing.Point(648, 3)
        Me.chkProposedSameMainEnergySource.Name = "chkProposedSameMainEnergySource"
        Me.chkProposedSameMainEnergySource.Size = New System.Drawing.Size(15, 14)
        Me.chkProposedSameMainEnergySource.TabIndex = 1
        Me.chkProposedSameMainEnergySource.UseVisualStyleBackColor = True
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(736, 4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(12, 12)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 823
        Me.PictureBox1.TabStop = False
        Me.lblXProposedCaseUsingBaseModel.AutoSize = True
        Me.lblXProposedCaseUsingBaseModel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblXProposedCaseUsingBaseModel.Location = New System.Drawing.Point(23, 3)
        Me.lblXProposedCaseUsingBaseModel.Name = "lblXProposedCaseUsingBaseModel"
        Me.lblXProposedCaseUsingBaseModel.Size = New System.Drawing.Size(283, 13)
        Me.lblXProposedCaseUsingBaseModel.TabIndex = 57
    End Sub
#End Region

End Class
End Namespace
