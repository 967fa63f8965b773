Namespace Refrigeration
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRefrigerationResults
    Inherits GalviNor.Integration.Framework.BaseFramework.View.AResultsForm


    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.UcEquipmentBar1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar()
        Me.UcCollapsiblePanel4 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.tbLocation = New System.Windows.Forms.TextBox()
        Me.tbProjectName = New System.Windows.Forms.TextBox()
        Me.lblXProjectName = New System.Windows.Forms.Label()
        Me.lblXPreparedBy = New System.Windows.Forms.Label()
        Me.tbScenario = New System.Windows.Forms.TextBox()
        Me.lblXPreparedFor = New System.Windows.Forms.Label()
        Me.tbPreparedFor = New System.Windows.Forms.TextBox()
        Me.lblXLocation = New System.Windows.Forms.Label()
        Me.tbPreparedBy = New System.Windows.Forms.TextBox()
        Me.lblXIndustrialSector = New System.Windows.Forms.Label()
        Me.PanelResults = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.LineCoolingLoad = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineCOP = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineMainCondenser = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LinePowerUsage = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LinePowerUsageAtCompShaft = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineHeatRecovered = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineRemainingEnergyAvailable = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineElectricityCost = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineElectricityCO2Emissions = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.UcCollapsiblePanel4.SuspendLayout()
        Me.PanelResults.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel2.Controls.Add(Me.UcCollapsiblePanel4)
        Me.FlowLayoutPanel2.Controls.Add(Me.PanelResults)
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(1, 37)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(763, 341)
        Me.FlowLayoutPanel2.TabIndex = 0
        '
        'UcEquipmentBar1
        '
        Me.UcEquipmentBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UcEquipmentBar1.Location = New System.Drawing.Point(0, 0)
        Me.UcEquipmentBar1.Name = "UcEquipmentBar1"
        Me.UcEquipmentBar1.ShowCopyIcon = False
        Me.UcEquipmentBar1.ShowDeleteIcon = False
        Me.UcEquipmentBar1.ShowSeparator = False
        Me.UcEquipmentBar1.Size = New System.Drawing.Size(780, 31)
        Me.UcEquipmentBar1.TabIndex = 5
        Me.UcEquipmentBar1.Title = "Refrigeration Results  Summary"
        '
        'UcCollapsiblePanel4
        '
        Me.UcCollapsiblePanel4.Controls.Add(Me.tbLocation)
        Me.UcCollapsiblePanel4.Controls.Add(Me.tbProjectName)
        Me.UcCollapsiblePanel4.Controls.Add(Me.lblXProjectName)
        Me.UcCollapsiblePanel4.Controls.Add(Me.lblXPreparedBy)
        Me.UcCollapsiblePanel4.Controls.Add(Me.tbScenario)
        Me.UcCollapsiblePanel4.Controls.Add(Me.lblXPreparedFor)
        Me.UcCollapsiblePanel4.Controls.Add(Me.tbPreparedFor)
        Me.UcCollapsiblePanel4.Controls.Add(Me.lblXLocation)
        Me.UcCollapsiblePanel4.Controls.Add(Me.tbPreparedBy)
        Me.UcCollapsiblePanel4.Controls.Add(Me.lblXIndustrialSector)
        Me.UcCollapsiblePanel4.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanel4.HeaderCol1 = ""
        Me.UcCollapsiblePanel4.HeaderCol2 = ""
        Me.UcCollapsiblePanel4.HeaderCol3 = ""
        Me.UcCollapsiblePanel4.HeaderCol4 = ""
        Me.UcCollapsiblePanel4.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanel4.HeaderHeight = 20
        Me.UcCollapsiblePanel4.HeaderIcon = My.Resources.ImagesEquipment.GeneralInformation_16x16px
        Me.UcCollapsiblePanel4.HeaderTitle = "General Informations"
        Me.UcCollapsiblePanel4.IsCollapisble = True
        Me.UcCollapsiblePanel4.IsExpanded = True
        Me.UcCollapsiblePanel4.Location = New System.Drawing.Point(3, 3)
        Me.UcCollapsiblePanel4.MarginCol1 = 343
        Me.UcCollapsiblePanel4.MarginCol2 = 472
        Me.UcCollapsiblePanel4.MarginCol3 = 621
        Me.UcCollapsiblePanel4.MarginCol4 = 700
        Me.UcCollapsiblePanel4.MarginTitle = 24
        Me.UcCollapsiblePanel4.Name = "UcCollapsiblePanel4"
        Me.UcCollapsiblePanel4.ShowHelp = False
        Me.UcCollapsiblePanel4.ShowMaximize = False
        Me.UcCollapsiblePanel4.Size = New System.Drawing.Size(756, 108)
        Me.UcCollapsiblePanel4.TabIndex = 0
        Me.UcCollapsiblePanel4.Visible = False
        '
        'tbLocation
        '
        Me.tbLocation.Location = New System.Drawing.Point(542, 55)
        Me.tbLocation.Name = "tbLocation"
        Me.tbLocation.ReadOnly = True
        Me.tbLocation.Size = New System.Drawing.Size(181, 20)
        Me.tbLocation.TabIndex = 3
        '
        'tbProjectName
        '
        Me.tbProjectName.Location = New System.Drawing.Point(145, 29)
        Me.tbProjectName.Name = "tbProjectName"
        Me.tbProjectName.Size = New System.Drawing.Size(181, 20)
        Me.tbProjectName.TabIndex = 0
        '
        'lblXProjectName
        '
        Me.lblXProjectName.AutoSize = True
        Me.lblXProjectName.Location = New System.Drawing.Point(27, 32)
        Me.lblXProjectName.Name = "lblXProjectName"
        Me.lblXProjectName.Size = New System.Drawing.Size(72, 13)
        Me.lblXProjectName.TabIndex = 138
        Me.lblXProjectName.Text = "Project name "
        '
        'lblXPreparedBy
        '
        Me.lblXPreparedBy.AutoSize = True
        Me.lblXPreparedBy.Location = New System.Drawing.Point(406, 32)
        Me.lblXPreparedBy.Name = "lblXPreparedBy"
        Me.lblXPreparedBy.Size = New System.Drawing.Size(64, 13)
        Me.lblXPreparedBy.TabIndex = 140
        Me.lblXPreparedBy.Text = "Prepared by"
        '
        'tbScenario
        '
        Me.tbScenario.Location = New System.Drawing.Point(145, 81)
        Me.tbScenario.Name = "tbScenario"
        Me.tbScenario.Size = New System.Drawing.Size(181, 20)
        Me.tbScenario.TabIndex = 4
        '
        'lblXPreparedFor
        '
        Me.lblXPreparedFor.AutoSize = True
        Me.lblXPreparedFor.Location = New System.Drawing.Point(27, 58)
        Me.lblXPreparedFor.Name = "lblXPreparedFor"
        Me.lblXPreparedFor.Size = New System.Drawing.Size(65, 13)
        Me.lblXPreparedFor.TabIndex = 142
        Me.lblXPreparedFor.Text = "Prepared for"
        '
        'tbPreparedFor
        '
        Me.tbPreparedFor.Location = New System.Drawing.Point(145, 55)
        Me.tbPreparedFor.Name = "tbPreparedFor"
        Me.tbPreparedFor.Size = New System.Drawing.Size(181, 20)
        Me.tbPreparedFor.TabIndex = 2
        '
        'lblXLocation
        '
        Me.lblXLocation.AutoSize = True
        Me.lblXLocation.Location = New System.Drawing.Point(406, 58)
        Me.lblXLocation.Name = "lblXLocation"
        Me.lblXLocation.Size = New System.Drawing.Size(48, 13)
        Me.lblXLocation.TabIndex = 144
        Me.lblXLocation.Text = "Location"
        '
        'tbPreparedBy
        '
        Me.tbPreparedBy.Location = New System.Drawing.Point(542, 29)
        Me.tbPreparedBy.Name = "tbPreparedBy"
        Me.tbPreparedBy.Size = New System.Drawing.Size(181, 20)
        Me.tbPreparedBy.TabIndex = 1
        '
        'lblXIndustrialSector
        '
        Me.lblXIndustrialSector.AutoSize = True
        Me.lblXIndustrialSector.Location = New System.Drawing.Point(27, 84)
        Me.lblXIndustrialSector.Name = "lblXIndustrialSector"
        Me.lblXIndustrialSector.Size = New System.Drawing.Size(49, 13)
        Me.lblXIndustrialSector.TabIndex = 146
        Me.lblXIndustrialSector.Text = "Scenario"
        '
        'PanelResults
        '
        Me.PanelResults.AutoSize = True
        Me.PanelResults.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelResults.Controls.Add(Me.FlowLayoutPanel1)
        Me.PanelResults.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.PanelResults.HeaderCol1 = "Unit"
        Me.PanelResults.HeaderCol2 = "Base"
        Me.PanelResults.HeaderCol3 = "Proposed"
        Me.PanelResults.HeaderCol4 = "Difference"
        Me.PanelResults.HeaderForeColor = System.Drawing.Color.White
        Me.PanelResults.HeaderHeight = 20
        Me.PanelResults.HeaderIcon = My.Resources.ImagesEquipment.Report_16x16px
        Me.PanelResults.HeaderTitle = "Results"
        Me.PanelResults.IsCollapisble = True
        Me.PanelResults.IsExpanded = True
        Me.PanelResults.Location = New System.Drawing.Point(3, 117)
        Me.PanelResults.MarginCol1 = 343
        Me.PanelResults.MarginCol2 = 452
        Me.PanelResults.MarginCol3 = 552
        Me.PanelResults.MarginCol4 = 659
        Me.PanelResults.MarginTitle = 24
        Me.PanelResults.Name = "PanelResults"
        Me.PanelResults.ShowHelp = True
        Me.PanelResults.ShowMaximize = False
        Me.PanelResults.Size = New System.Drawing.Size(757, 221)
        Me.PanelResults.TabIndex = 1
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.LineCoolingLoad)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineCOP)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineMainCondenser)
        Me.FlowLayoutPanel1.Controls.Add(Me.LinePowerUsage)
        Me.FlowLayoutPanel1.Controls.Add(Me.LinePowerUsageAtCompShaft)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineHeatRecovered)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineRemainingEnergyAvailable)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineElectricityCO2Emissions)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineElectricityCost)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 26)
        Me.FlowLayoutPanel1.MaximumSize = New System.Drawing.Size(751, 0)
        Me.FlowLayoutPanel1.MinimumSize = New System.Drawing.Size(751, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(751, 0)
        Me.FlowLayoutPanel1.TabIndex = 51
        '
        'LineCoolingLoad
        '
        Me.LineCoolingLoad.AutoSize = True
        Me.LineCoolingLoad.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineCoolingLoad.BaseLeftMargin = 421
        Me.LineCoolingLoad.Location = New System.Drawing.Point(0, 0)
        Me.LineCoolingLoad.Margin = New System.Windows.Forms.Padding(0)
        Me.LineCoolingLoad.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineCoolingLoad.Name = "LineCoolingLoad"
        Me.LineCoolingLoad.Size = New System.Drawing.Size(751, 24)
        Me.LineCoolingLoad.SpaceBetweenTxtBox = 23
        Me.LineCoolingLoad.TabIndex = 1
        Me.LineCoolingLoad.Topic = "Cooling load"
        Me.LineCoolingLoad.TopicLeftMargin = 23
        Me.LineCoolingLoad.TxtBoxWidth = 88
        Me.LineCoolingLoad.UnitLeftMargin = 322
        Me.LineCoolingLoad.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineCOP
        '
        Me.LineCOP.AutoSize = True
        Me.LineCOP.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineCOP.BaseLeftMargin = 421
        Me.LineCOP.Location = New System.Drawing.Point(0, 24)
        Me.LineCOP.Margin = New System.Windows.Forms.Padding(0)
        Me.LineCOP.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineCOP.Name = "LineCOP"
        Me.LineCOP.Size = New System.Drawing.Size(751, 24)
        Me.LineCOP.SpaceBetweenTxtBox = 23
        Me.LineCOP.TabIndex = 2
        Me.LineCOP.Topic = "COP"
        Me.LineCOP.TopicLeftMargin = 23
        Me.LineCOP.TxtBoxWidth = 88
        Me.LineCOP.UnitLeftMargin = 322
        Me.LineCOP.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineMainCondenser
        '
        Me.LineMainCondenser.AutoSize = True
        Me.LineMainCondenser.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineMainCondenser.BaseLeftMargin = 421
        Me.LineMainCondenser.Location = New System.Drawing.Point(0, 48)
        Me.LineMainCondenser.Margin = New System.Windows.Forms.Padding(0)
        Me.LineMainCondenser.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineMainCondenser.Name = "LineMainCondenser"
        Me.LineMainCondenser.Size = New System.Drawing.Size(751, 24)
        Me.LineMainCondenser.SpaceBetweenTxtBox = 23
        Me.LineMainCondenser.TabIndex = 2
        Me.LineMainCondenser.Topic = "Main condenser load"
        Me.LineMainCondenser.TopicLeftMargin = 23
        Me.LineMainCondenser.TxtBoxWidth = 88
        Me.LineMainCondenser.UnitLeftMargin = 322
        Me.LineMainCondenser.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LinePowerUsage
        '
        Me.LinePowerUsage.AutoSize = True
        Me.LinePowerUsage.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LinePowerUsage.BaseLeftMargin = 421
        Me.LinePowerUsage.Location = New System.Drawing.Point(0, 72)
        Me.LinePowerUsage.Margin = New System.Windows.Forms.Padding(0)
        Me.LinePowerUsage.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LinePowerUsage.Name = "LinePowerUsage"
        Me.LinePowerUsage.Size = New System.Drawing.Size(751, 24)
        Me.LinePowerUsage.SpaceBetweenTxtBox = 23
        Me.LinePowerUsage.TabIndex = 3
        Me.LinePowerUsage.Topic = "Power usage (Including motor losses)"
        Me.LinePowerUsage.TopicLeftMargin = 23
        Me.LinePowerUsage.TxtBoxWidth = 88
        Me.LinePowerUsage.UnitLeftMargin = 322
        Me.LinePowerUsage.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LinePowerUsageAtCompShaft
        '
        Me.LinePowerUsageAtCompShaft.AutoSize = True
        Me.LinePowerUsageAtCompShaft.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LinePowerUsageAtCompShaft.BaseLeftMargin = 421
        Me.LinePowerUsageAtCompShaft.Location = New System.Drawing.Point(0, 96)
        Me.LinePowerUsageAtCompShaft.Margin = New System.Windows.Forms.Padding(0)
        Me.LinePowerUsageAtCompShaft.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LinePowerUsageAtCompShaft.Name = "LinePowerUsageAtCompShaft"
        Me.LinePowerUsageAtCompShaft.Size = New System.Drawing.Size(751, 24)
        Me.LinePowerUsageAtCompShaft.SpaceBetweenTxtBox = 23
        Me.LinePowerUsageAtCompShaft.TabIndex = 3
        Me.LinePowerUsageAtCompShaft.Topic = "Power usage at compressor shaft"
        Me.LinePowerUsageAtCompShaft.TopicLeftMargin = 23
        Me.LinePowerUsageAtCompShaft.TxtBoxWidth = 88
        Me.LinePowerUsageAtCompShaft.UnitLeftMargin = 322
        Me.LinePowerUsageAtCompShaft.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineHeatRecovered
        '
        Me.LineHeatRecovered.AutoSize = True
        Me.LineHeatRecovered.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineHeatRecovered.BaseLeftMargin = 421
        Me.LineHeatRecovered.Location = New System.Drawing.Point(0, 120)
        Me.LineHeatRecovered.Margin = New System.Windows.Forms.Padding(0)
        Me.LineHeatRecovered.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineHeatRecovered.Name = "LineHeatRecovered"
        Me.LineHeatRecovered.Size = New System.Drawing.Size(751, 24)
        Me.LineHeatRecovered.SpaceBetweenTxtBox = 23
        Me.LineHeatRecovered.TabIndex = 3
        Me.LineHeatRecovered.Topic = "Heat recovered"
        Me.LineHeatRecovered.TopicLeftMargin = 23
        Me.LineHeatRecovered.TxtBoxWidth = 88
        Me.LineHeatRecovered.UnitLeftMargin = 322
        Me.LineHeatRecovered.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineRemainingEnergyAvailable
        '
        Me.LineRemainingEnergyAvailable.AutoSize = True
        Me.LineRemainingEnergyAvailable.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineRemainingEnergyAvailable.BaseLeftMargin = 421
        Me.LineRemainingEnergyAvailable.Location = New System.Drawing.Point(0, 144)
        Me.LineRemainingEnergyAvailable.Margin = New System.Windows.Forms.Padding(0)
        Me.LineRemainingEnergyAvailable.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineRemainingEnergyAvailable.Name = "LineRemainingEnergyAvailable"
        Me.LineRemainingEnergyAvailable.Size = New System.Drawing.Size(751, 24)
        Me.LineRemainingEnergyAvailable.SpaceBetweenTxtBox = 23
        Me.LineRemainingEnergyAvailable.TabIndex = 3
        Me.LineRemainingEnergyAvailable.Topic = "Remaining energy available"
        Me.LineRemainingEnergyAvailable.TopicLeftMargin = 23
        Me.LineRemainingEnergyAvailable.TxtBoxWidth = 88
        Me.LineRemainingEnergyAvailable.UnitLeftMargin = 322
        Me.LineRemainingEnergyAvailable.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineElectricityCost
        '
        Me.LineElectricityCost.AutoSize = True
        Me.LineElectricityCost.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineElectricityCost.BaseLeftMargin = 421
        Me.LineElectricityCost.Location = New System.Drawing.Point(0, 168)
        Me.LineElectricityCost.Margin = New System.Windows.Forms.Padding(0)
        Me.LineElectricityCost.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineElectricityCost.Name = "LineElectricityCost"
        Me.LineElectricityCost.Size = New System.Drawing.Size(751, 24)
        Me.LineElectricityCost.SpaceBetweenTxtBox = 23
        Me.LineElectricityCost.TabIndex = 3
        Me.LineElectricityCost.Topic = "Electricity cost"
        Me.LineElectricityCost.TopicLeftMargin = 23
        Me.LineElectricityCost.TxtBoxWidth = 88
        Me.LineElectricityCost.UnitLeftMargin = 322
        Me.LineElectricityCost.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineElectricityCO2Emissions
        '
        Me.LineElectricityCO2Emissions.AutoSize = True
        Me.LineElectricityCO2Emissions.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineElectricityCO2Emissions.BaseLeftMargin = 421
        Me.LineElectricityCO2Emissions.Location = New System.Drawing.Point(0, 192)
        Me.LineElectricityCO2Emissions.Margin = New System.Windows.Forms.Padding(0)
        Me.LineElectricityCO2Emissions.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineElectricityCO2Emissions.Name = "LineElectricityCO2Emissions"
        Me.LineElectricityCO2Emissions.Size = New System.Drawing.Size(751, 24)
        Me.LineElectricityCO2Emissions.SpaceBetweenTxtBox = 23
        Me.LineElectricityCO2Emissions.TabIndex = 3
        Me.LineElectricityCO2Emissions.Topic = "Electricity CO2 Emissions"
        Me.LineElectricityCO2Emissions.TopicLeftMargin = 23
        Me.LineElectricityCO2Emissions.TxtBoxWidth = 88
        Me.LineElectricityCO2Emissions.UnitLeftMargin = 322
        Me.LineElectricityCO2Emissions.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'frmRefrigerationResults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(780, 390)
        Me.Controls.Add(Me.UcEquipmentBar1)
        Me.Controls.Add(Me.FlowLayoutPanel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MinimumSize = New System.Drawing.Size(636, 34)
        Me.Name = "VueGlobalResults"
        Me.Text = "Summary"
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.UcCollapsiblePanel4.ResumeLayout(False)
        Me.UcCollapsiblePanel4.PerformLayout()
        Me.PanelResults.ResumeLayout(False)
        Me.PanelResults.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents tbScenario As System.Windows.Forms.TextBox
    Friend WithEvents tbPreparedFor As System.Windows.Forms.TextBox
    Friend WithEvents tbPreparedBy As System.Windows.Forms.TextBox
    Friend WithEvents tbProjectName As System.Windows.Forms.TextBox
    Friend WithEvents lblXIndustrialSector As System.Windows.Forms.Label
    Friend WithEvents lblXLocation As System.Windows.Forms.Label
    Friend WithEvents lblXPreparedFor As System.Windows.Forms.Label
    Friend WithEvents lblXPreparedBy As System.Windows.Forms.Label
    Friend WithEvents lblXProjectName As System.Windows.Forms.Label
    Friend WithEvents tbLocation As System.Windows.Forms.TextBox
    Friend WithEvents UcCollapsiblePanel4 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents PanelResults As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents LineCoolingLoad As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineCOP As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineMainCondenser As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LinePowerUsage As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LinePowerUsageAtCompShaft As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineHeatRecovered As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineRemainingEnergyAvailable As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineElectricityCost As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineElectricityCO2Emissions As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents UcEquipmentBar1 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar
End Class
End Namespace
