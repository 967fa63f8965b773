Namespace ThermalEquipment.Direct_Furnace
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFurnaceResults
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFurnaceResults))
        Me.UcCollapsiblePanel1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.LineProduction = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineEnergyConsumption = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineSpecificEnergyConsumption = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineEnergyConsumptionPerSource = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineEnergyRequiredForProcessing = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineEnergyUsageEfficiency = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineHeatRecovered = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineEnergyAvailable = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineWallsLosses = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineOpeningsLosses = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineCO2Emissions = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LinespecificCO2Emissions = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineEnergyAnnualCost = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineEnergyAnnualCostPerSource = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.UcCollapsiblePanel4 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.txtPreparedBy = New System.Windows.Forms.TextBox()
        Me.txtLocation = New System.Windows.Forms.TextBox()
        Me.txtScenario = New System.Windows.Forms.TextBox()
        Me.txtPreparedFor = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtProjectName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.UcEquipmentBar1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar()
        Me.UcCollapsiblePanel1.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.UcCollapsiblePanel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'UcCollapsiblePanel1
        '
        Me.UcCollapsiblePanel1.AutoSize = True
        Me.UcCollapsiblePanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcCollapsiblePanel1.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel1.Controls.Add(Me.FlowLayoutPanel3)
        Me.UcCollapsiblePanel1.Curvature = 10
        Me.UcCollapsiblePanel1.CurveMode = CType(3, CustomPanelControl.CornerCurveMode)
        Me.UcCollapsiblePanel1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel1.GradientMode = CType(2, CustomPanelControl.LinearGradientMode)
        Me.UcCollapsiblePanel1.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanel1.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.HeaderCol1 = "Unit"
        Me.UcCollapsiblePanel1.HeaderCol2 = "Base"
        Me.UcCollapsiblePanel1.HeaderCol3 = "Proposed"
        Me.UcCollapsiblePanel1.HeaderCol4 = "Difference"
        Me.UcCollapsiblePanel1.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanel1.HeaderHeight = 20
        Me.UcCollapsiblePanel1.HeaderIcon = CType(resources.GetObject("UcCollapsiblePanel1.HeaderIcon"), System.Drawing.Image)
        Me.UcCollapsiblePanel1.HeaderTitle = "Results"
        Me.UcCollapsiblePanel1.IsCollapisble = True
        Me.UcCollapsiblePanel1.IsExpanded = True
        Me.UcCollapsiblePanel1.Location = New System.Drawing.Point(3, 117)
        Me.UcCollapsiblePanel1.MarginCol1 = 348
        Me.UcCollapsiblePanel1.MarginCol2 = 452
        Me.UcCollapsiblePanel1.MarginCol3 = 552
        Me.UcCollapsiblePanel1.MarginCol4 = 659
        Me.UcCollapsiblePanel1.MarginTitle = 24
        Me.UcCollapsiblePanel1.Name = "UcCollapsiblePanel1"
        Me.UcCollapsiblePanel1.ShowHelp = True
        Me.HelpProvider1.SetShowHelp(Me.UcCollapsiblePanel1, True)
        Me.UcCollapsiblePanel1.ShowMaximize = False
        Me.UcCollapsiblePanel1.Size = New System.Drawing.Size(757, 371)
        Me.UcCollapsiblePanel1.TabIndex = 1
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.AutoSize = True
        Me.FlowLayoutPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel3.Controls.Add(Me.FlowLayoutPanel2)
        Me.FlowLayoutPanel3.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(3, 26)
        Me.FlowLayoutPanel3.MaximumSize = New System.Drawing.Size(751, 0)
        Me.FlowLayoutPanel3.MinimumSize = New System.Drawing.Size(751, 0)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(751, 342)
        Me.FlowLayoutPanel3.TabIndex = 0
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel2.Controls.Add(Me.LineProduction)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineEnergyConsumption)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineSpecificEnergyConsumption)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineEnergyConsumptionPerSource)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineEnergyRequiredForProcessing)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineEnergyUsageEfficiency)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineHeatRecovered)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineEnergyAvailable)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineWallsLosses)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineOpeningsLosses)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineCO2Emissions)
        Me.FlowLayoutPanel2.Controls.Add(Me.LinespecificCO2Emissions)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineEnergyAnnualCost)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineEnergyAnnualCostPerSource)
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(751, 336)
        Me.FlowLayoutPanel2.TabIndex = 201
        '
        'LineProduction
        '
        Me.LineProduction.AutoSize = True
        Me.LineProduction.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineProduction.BaseLeftMargin = 421
        Me.LineProduction.Location = New System.Drawing.Point(0, 0)
        Me.LineProduction.Margin = New System.Windows.Forms.Padding(0)
        Me.LineProduction.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineProduction.Name = "LineProduction"
        Me.LineProduction.Size = New System.Drawing.Size(751, 24)
        Me.LineProduction.SpaceBetweenTxtBox = 23
        Me.LineProduction.TabIndex = 0
        Me.LineProduction.TabStop = False
        Me.LineProduction.Topic = "Production"
        Me.LineProduction.TopicLeftMargin = 23
        Me.LineProduction.TxtBoxWidth = 88
        Me.LineProduction.UnitLeftMargin = 322
        Me.LineProduction.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineProduction.UnitWidth = 65
        '
        'LineEnergyConsumption
        '
        Me.LineEnergyConsumption.AutoSize = True
        Me.LineEnergyConsumption.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineEnergyConsumption.BaseLeftMargin = 421
        Me.LineEnergyConsumption.Location = New System.Drawing.Point(0, 24)
        Me.LineEnergyConsumption.Margin = New System.Windows.Forms.Padding(0)
        Me.LineEnergyConsumption.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineEnergyConsumption.Name = "LineEnergyConsumption"
        Me.LineEnergyConsumption.Size = New System.Drawing.Size(751, 24)
        Me.LineEnergyConsumption.SpaceBetweenTxtBox = 23
        Me.LineEnergyConsumption.TabIndex = 1
        Me.LineEnergyConsumption.TabStop = False
        Me.LineEnergyConsumption.Topic = "Energy consumption"
        Me.LineEnergyConsumption.TopicLeftMargin = 23
        Me.LineEnergyConsumption.TxtBoxWidth = 88
        Me.LineEnergyConsumption.UnitLeftMargin = 322
        Me.LineEnergyConsumption.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineEnergyConsumption.UnitWidth = 65
        '
        'LineSpecificEnergyConsumption
        '
        Me.LineSpecificEnergyConsumption.AutoSize = True
        Me.LineSpecificEnergyConsumption.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineSpecificEnergyConsumption.BaseLeftMargin = 421
        Me.LineSpecificEnergyConsumption.Location = New System.Drawing.Point(0, 48)
        Me.LineSpecificEnergyConsumption.Margin = New System.Windows.Forms.Padding(0)
        Me.LineSpecificEnergyConsumption.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineSpecificEnergyConsumption.Name = "LineSpecificEnergyConsumption"
        Me.LineSpecificEnergyConsumption.Size = New System.Drawing.Size(751, 24)
        Me.LineSpecificEnergyConsumption.SpaceBetweenTxtBox = 23
        Me.LineSpecificEnergyConsumption.TabIndex = 2
        Me.LineSpecificEnergyConsumption.TabStop = False
        Me.LineSpecificEnergyConsumption.Topic = "Specific Energy Consumption"
        Me.LineSpecificEnergyConsumption.TopicLeftMargin = 23
        Me.LineSpecificEnergyConsumption.TxtBoxWidth = 88
        Me.LineSpecificEnergyConsumption.UnitLeftMargin = 322
        Me.LineSpecificEnergyConsumption.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineSpecificEnergyConsumption.UnitWidth = 65
        '
        'LineEnergyConsumptionPerSource
        '
        Me.LineEnergyConsumptionPerSource.AutoSize = True
        Me.LineEnergyConsumptionPerSource.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineEnergyConsumptionPerSource.BaseLeftMargin = 421
        Me.LineEnergyConsumptionPerSource.Location = New System.Drawing.Point(0, 72)
        Me.LineEnergyConsumptionPerSource.Margin = New System.Windows.Forms.Padding(0)
        Me.LineEnergyConsumptionPerSource.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineEnergyConsumptionPerSource.Name = "LineEnergyConsumptionPerSource"
        Me.LineEnergyConsumptionPerSource.Size = New System.Drawing.Size(751, 24)
        Me.LineEnergyConsumptionPerSource.SpaceBetweenTxtBox = 23
        Me.LineEnergyConsumptionPerSource.TabIndex = 3
        Me.LineEnergyConsumptionPerSource.TabStop = False
        Me.LineEnergyConsumptionPerSource.Topic = "Energy consumption per source"
        Me.LineEnergyConsumptionPerSource.TopicLeftMargin = 23
        Me.LineEnergyConsumptionPerSource.TxtBoxWidth = 88
        Me.LineEnergyConsumptionPerSource.UnitLeftMargin = 322
        Me.LineEnergyConsumptionPerSource.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineEnergyConsumptionPerSource.UnitWidth = 65
        '
        'LineEnergyRequiredForProcessing
        '
        Me.LineEnergyRequiredForProcessing.AutoSize = True
        Me.LineEnergyRequiredForProcessing.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineEnergyRequiredForProcessing.BaseLeftMargin = 421
        Me.LineEnergyRequiredForProcessing.Location = New System.Drawing.Point(0, 96)
        Me.LineEnergyRequiredForProcessing.Margin = New System.Windows.Forms.Padding(0)
        Me.LineEnergyRequiredForProcessing.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineEnergyRequiredForProcessing.Name = "LineEnergyRequiredForProcessing"
        Me.LineEnergyRequiredForProcessing.Size = New System.Drawing.Size(751, 24)
        Me.LineEnergyRequiredForProcessing.SpaceBetweenTxtBox = 23
        Me.LineEnergyRequiredForProcessing.TabIndex = 4
        Me.LineEnergyRequiredForProcessing.TabStop = False
        Me.LineEnergyRequiredForProcessing.Topic = "Energy required for processing"
        Me.LineEnergyRequiredForProcessing.TopicLeftMargin = 23
        Me.LineEnergyRequiredForProcessing.TxtBoxWidth = 88
        Me.LineEnergyRequiredForProcessing.UnitLeftMargin = 322
        Me.LineEnergyRequiredForProcessing.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineEnergyRequiredForProcessing.UnitWidth = 65
        '
        'LineEnergyUsageEfficiency
        '
        Me.LineEnergyUsageEfficiency.AutoSize = True
        Me.LineEnergyUsageEfficiency.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineEnergyUsageEfficiency.BaseLeftMargin = 421
        Me.LineEnergyUsageEfficiency.Location = New System.Drawing.Point(0, 120)
        Me.LineEnergyUsageEfficiency.Margin = New System.Windows.Forms.Padding(0)
        Me.LineEnergyUsageEfficiency.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineEnergyUsageEfficiency.Name = "LineEnergyUsageEfficiency"
        Me.LineEnergyUsageEfficiency.Size = New System.Drawing.Size(751, 24)
        Me.LineEnergyUsageEfficiency.SpaceBetweenTxtBox = 23
        Me.LineEnergyUsageEfficiency.TabIndex = 5
        Me.LineEnergyUsageEfficiency.TabStop = False
        Me.LineEnergyUsageEfficiency.Topic = "Energy usage efficiency"
        Me.LineEnergyUsageEfficiency.TopicLeftMargin = 23
        Me.LineEnergyUsageEfficiency.TxtBoxWidth = 88
        Me.LineEnergyUsageEfficiency.UnitLeftMargin = 322
        Me.LineEnergyUsageEfficiency.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineEnergyUsageEfficiency.UnitWidth = 65
        '
        'LineHeatRecovered
        '
        Me.LineHeatRecovered.AutoSize = True
        Me.LineHeatRecovered.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineHeatRecovered.BaseLeftMargin = 421
        Me.LineHeatRecovered.Location = New System.Drawing.Point(0, 144)
        Me.LineHeatRecovered.Margin = New System.Windows.Forms.Padding(0)
        Me.LineHeatRecovered.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineHeatRecovered.Name = "LineHeatRecovered"
        Me.LineHeatRecovered.Size = New System.Drawing.Size(751, 24)
        Me.LineHeatRecovered.SpaceBetweenTxtBox = 23
        Me.LineHeatRecovered.TabIndex = 6
        Me.LineHeatRecovered.TabStop = False
        Me.LineHeatRecovered.Topic = "Heat recovered"
        Me.LineHeatRecovered.TopicLeftMargin = 23
        Me.LineHeatRecovered.TxtBoxWidth = 88
        Me.LineHeatRecovered.UnitLeftMargin = 322
        Me.LineHeatRecovered.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineHeatRecovered.UnitWidth = 65
        '
        'LineEnergyAvailable
        '
        Me.LineEnergyAvailable.AutoSize = True
        Me.LineEnergyAvailable.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineEnergyAvailable.BaseLeftMargin = 421
        Me.LineEnergyAvailable.Location = New System.Drawing.Point(0, 168)
        Me.LineEnergyAvailable.Margin = New System.Windows.Forms.Padding(0)
        Me.LineEnergyAvailable.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineEnergyAvailable.Name = "LineEnergyAvailable"
        Me.LineEnergyAvailable.Size = New System.Drawing.Size(751, 24)
        Me.LineEnergyAvailable.SpaceBetweenTxtBox = 23
        Me.LineEnergyAvailable.TabIndex = 7
        Me.LineEnergyAvailable.TabStop = False
        Me.LineEnergyAvailable.Topic = "Energy available"
        Me.LineEnergyAvailable.TopicLeftMargin = 23
        Me.LineEnergyAvailable.TxtBoxWidth = 88
        Me.LineEnergyAvailable.UnitLeftMargin = 322
        Me.LineEnergyAvailable.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineEnergyAvailable.UnitWidth = 65
        '
        'LineWallsLosses
        '
        Me.LineWallsLosses.AutoSize = True
        Me.LineWallsLosses.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineWallsLosses.BaseLeftMargin = 421
        Me.LineWallsLosses.Location = New System.Drawing.Point(0, 192)
        Me.LineWallsLosses.Margin = New System.Windows.Forms.Padding(0)
        Me.LineWallsLosses.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineWallsLosses.Name = "LineWallsLosses"
        Me.LineWallsLosses.Size = New System.Drawing.Size(751, 24)
        Me.LineWallsLosses.SpaceBetweenTxtBox = 23
        Me.LineWallsLosses.TabIndex = 8
        Me.LineWallsLosses.TabStop = False
        Me.LineWallsLosses.Topic = "Walls losses"
        Me.LineWallsLosses.TopicLeftMargin = 23
        Me.LineWallsLosses.TxtBoxWidth = 88
        Me.LineWallsLosses.UnitLeftMargin = 322
        Me.LineWallsLosses.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineWallsLosses.UnitWidth = 65
        '
        'LineOpeningsLosses
        '
        Me.LineOpeningsLosses.AutoSize = True
        Me.LineOpeningsLosses.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineOpeningsLosses.BaseLeftMargin = 421
        Me.LineOpeningsLosses.Location = New System.Drawing.Point(0, 216)
        Me.LineOpeningsLosses.Margin = New System.Windows.Forms.Padding(0)
        Me.LineOpeningsLosses.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineOpeningsLosses.Name = "LineOpeningsLosses"
        Me.LineOpeningsLosses.Size = New System.Drawing.Size(751, 24)
        Me.LineOpeningsLosses.SpaceBetweenTxtBox = 23
        Me.LineOpeningsLosses.TabIndex = 9
        Me.LineOpeningsLosses.TabStop = False
        Me.LineOpeningsLosses.Topic = "Openings losses"
        Me.LineOpeningsLosses.TopicLeftMargin = 23
        Me.LineOpeningsLosses.TxtBoxWidth = 88
        Me.LineOpeningsLosses.UnitLeftMargin = 322
        Me.LineOpeningsLosses.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineOpeningsLosses.UnitWidth = 65
        '
        'LineCO2Emissions
        '
        Me.LineCO2Emissions.AutoSize = True
        Me.LineCO2Emissions.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineCO2Emissions.BaseLeftMargin = 421
        Me.LineCO2Emissions.Location = New System.Drawing.Point(0, 240)
        Me.LineCO2Emissions.Margin = New System.Windows.Forms.Padding(0)
        Me.LineCO2Emissions.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineCO2Emissions.Name = "LineCO2Emissions"
        Me.LineCO2Emissions.Size = New System.Drawing.Size(751, 24)
        Me.LineCO2Emissions.SpaceBetweenTxtBox = 23
        Me.LineCO2Emissions.TabIndex = 10
        Me.LineCO2Emissions.TabStop = False
        Me.LineCO2Emissions.Topic = "CO2 emissions"
        Me.LineCO2Emissions.TopicLeftMargin = 23
        Me.LineCO2Emissions.TxtBoxWidth = 88
        Me.LineCO2Emissions.UnitLeftMargin = 322
        Me.LineCO2Emissions.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineCO2Emissions.UnitWidth = 65
        '
        'LinespecificCO2Emissions
        '
        Me.LinespecificCO2Emissions.AutoSize = True
        Me.LinespecificCO2Emissions.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LinespecificCO2Emissions.BaseLeftMargin = 421
        Me.LinespecificCO2Emissions.Location = New System.Drawing.Point(0, 264)
        Me.LinespecificCO2Emissions.Margin = New System.Windows.Forms.Padding(0)
        Me.LinespecificCO2Emissions.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LinespecificCO2Emissions.Name = "LinespecificCO2Emissions"
        Me.LinespecificCO2Emissions.Size = New System.Drawing.Size(751, 24)
        Me.LinespecificCO2Emissions.SpaceBetweenTxtBox = 23
        Me.LinespecificCO2Emissions.TabIndex = 12
        Me.LinespecificCO2Emissions.TabStop = False
        Me.LinespecificCO2Emissions.Topic = "Specific CO2 emissions"
        Me.LinespecificCO2Emissions.TopicLeftMargin = 23
        Me.LinespecificCO2Emissions.TxtBoxWidth = 88
        Me.LinespecificCO2Emissions.UnitLeftMargin = 322
        Me.LinespecificCO2Emissions.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LinespecificCO2Emissions.UnitWidth = 65
        '
        'LineEnergyAnnualCost
        '
        Me.LineEnergyAnnualCost.AutoSize = True
        Me.LineEnergyAnnualCost.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineEnergyAnnualCost.BaseLeftMargin = 421
        Me.LineEnergyAnnualCost.Location = New System.Drawing.Point(0, 288)
        Me.LineEnergyAnnualCost.Margin = New System.Windows.Forms.Padding(0)
        Me.LineEnergyAnnualCost.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineEnergyAnnualCost.Name = "LineEnergyAnnualCost"
        Me.LineEnergyAnnualCost.Size = New System.Drawing.Size(751, 24)
        Me.LineEnergyAnnualCost.SpaceBetweenTxtBox = 23
        Me.LineEnergyAnnualCost.TabIndex = 14
        Me.LineEnergyAnnualCost.TabStop = False
        Me.LineEnergyAnnualCost.Topic = "Energy annual cost"
        Me.LineEnergyAnnualCost.TopicLeftMargin = 23
        Me.LineEnergyAnnualCost.TxtBoxWidth = 88
        Me.LineEnergyAnnualCost.UnitLeftMargin = 322
        Me.LineEnergyAnnualCost.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineEnergyAnnualCost.UnitWidth = 65
        '
        'LineEnergyAnnualCostPerSource
        '
        Me.LineEnergyAnnualCostPerSource.AutoSize = True
        Me.LineEnergyAnnualCostPerSource.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineEnergyAnnualCostPerSource.BaseLeftMargin = 421
        Me.LineEnergyAnnualCostPerSource.Location = New System.Drawing.Point(0, 312)
        Me.LineEnergyAnnualCostPerSource.Margin = New System.Windows.Forms.Padding(0)
        Me.LineEnergyAnnualCostPerSource.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineEnergyAnnualCostPerSource.Name = "LineEnergyAnnualCostPerSource"
        Me.LineEnergyAnnualCostPerSource.Size = New System.Drawing.Size(751, 24)
        Me.LineEnergyAnnualCostPerSource.SpaceBetweenTxtBox = 23
        Me.LineEnergyAnnualCostPerSource.TabIndex = 15
        Me.LineEnergyAnnualCostPerSource.TabStop = False
        Me.LineEnergyAnnualCostPerSource.Topic = "Energy annual cost per source"
        Me.LineEnergyAnnualCostPerSource.TopicLeftMargin = 23
        Me.LineEnergyAnnualCostPerSource.TxtBoxWidth = 88
        Me.LineEnergyAnnualCostPerSource.UnitLeftMargin = 322
        Me.LineEnergyAnnualCostPerSource.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        Me.LineEnergyAnnualCostPerSource.UnitWidth = 65
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.UcCollapsiblePanel4)
        Me.FlowLayoutPanel1.Controls.Add(Me.UcCollapsiblePanel1)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(1, 29)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(763, 491)
        Me.FlowLayoutPanel1.TabIndex = 2
        '
        'UcCollapsiblePanel4
        '
        Me.UcCollapsiblePanel4.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel4.Controls.Add(Me.txtPreparedBy)
        Me.UcCollapsiblePanel4.Controls.Add(Me.txtLocation)
        Me.UcCollapsiblePanel4.Controls.Add(Me.txtScenario)
        Me.UcCollapsiblePanel4.Controls.Add(Me.txtPreparedFor)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Label1)
        Me.UcCollapsiblePanel4.Controls.Add(Me.txtProjectName)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Label2)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Label4)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Label5)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Label7)
        Me.UcCollapsiblePanel4.Curvature = 10
        Me.UcCollapsiblePanel4.CurveMode = CType(3, CustomPanelControl.CornerCurveMode)
        Me.UcCollapsiblePanel4.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel4.GradientMode = CType(2, CustomPanelControl.LinearGradientMode)
        Me.UcCollapsiblePanel4.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanel4.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.HeaderCol1 = ""
        Me.UcCollapsiblePanel4.HeaderCol2 = ""
        Me.UcCollapsiblePanel4.HeaderCol3 = ""
        Me.UcCollapsiblePanel4.HeaderCol4 = ""
        Me.UcCollapsiblePanel4.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanel4.HeaderHeight = 20
        Me.UcCollapsiblePanel4.HeaderIcon = CType(resources.GetObject("UcCollapsiblePanel4.HeaderIcon"), System.Drawing.Image)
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
        Me.HelpProvider1.SetShowHelp(Me.UcCollapsiblePanel4, False)
        Me.UcCollapsiblePanel4.ShowMaximize = False
        Me.UcCollapsiblePanel4.Size = New System.Drawing.Size(756, 108)
        Me.UcCollapsiblePanel4.TabIndex = 0
        Me.UcCollapsiblePanel4.Visible = False
        '
        'txtPreparedBy
        '
        Me.txtPreparedBy.Location = New System.Drawing.Point(542, 29)
        Me.txtPreparedBy.Name = "txtPreparedBy"
        Me.txtPreparedBy.Size = New System.Drawing.Size(181, 20)
        Me.txtPreparedBy.TabIndex = 1
        '
        'txtLocation
        '
        Me.txtLocation.Location = New System.Drawing.Point(542, 55)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.ReadOnly = True
        Me.txtLocation.Size = New System.Drawing.Size(181, 20)
        Me.txtLocation.TabIndex = 3
        '
        'txtScenario
        '
        Me.txtScenario.Location = New System.Drawing.Point(145, 81)
        Me.txtScenario.Name = "txtScenario"
        Me.txtScenario.Size = New System.Drawing.Size(181, 20)
        Me.txtScenario.TabIndex = 4
        '
        'txtPreparedFor
        '
        Me.txtPreparedFor.Location = New System.Drawing.Point(145, 55)
        Me.txtPreparedFor.Name = "txtPreparedFor"
        Me.txtPreparedFor.Size = New System.Drawing.Size(181, 20)
        Me.txtPreparedFor.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(27, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 13)
        Me.Label1.TabIndex = 138
        Me.Label1.Text = "Project name "
        '
        'txtProjectName
        '
        Me.txtProjectName.Location = New System.Drawing.Point(145, 29)
        Me.txtProjectName.Name = "txtProjectName"
        Me.txtProjectName.Size = New System.Drawing.Size(181, 20)
        Me.txtProjectName.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(406, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 140
        Me.Label2.Text = "Prepared by"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(27, 58)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 13)
        Me.Label4.TabIndex = 142
        Me.Label4.Text = "Prepared for"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(406, 58)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 13)
        Me.Label5.TabIndex = 144
        Me.Label5.Text = "Location"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(27, 84)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 13)
        Me.Label7.TabIndex = 146
        Me.Label7.Text = "Scenario"
        '
        'UcEquipmentBar1
        '
        Me.UcEquipmentBar1.BackColor1 = System.Drawing.Color.Empty
        Me.UcEquipmentBar1.BackColor2 = System.Drawing.Color.Empty
        Me.UcEquipmentBar1.BlockCopyBaseToProposed = False
        Me.UcEquipmentBar1.BlockCopyProposedToBase = False
        Me.UcEquipmentBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UcEquipmentBar1.Location = New System.Drawing.Point(0, 0)
        Me.UcEquipmentBar1.Name = "UcEquipmentBar1"
        Me.UcEquipmentBar1.ShowCopyIcon = False
        Me.UcEquipmentBar1.ShowDeleteIcon = False
        Me.UcEquipmentBar1.ShowSeparator = False
        Me.UcEquipmentBar1.Size = New System.Drawing.Size(876, 31)
        Me.UcEquipmentBar1.TabIndex = 3
        '
        'frmFurnaceResults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(876, 560)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.UcEquipmentBar1)
        Me.Name = "frmFurnaceResults"
        Me.Text = "frmFurnaceResults"
        Me.UcCollapsiblePanel1.ResumeLayout(False)
        Me.UcCollapsiblePanel1.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.UcCollapsiblePanel4.ResumeLayout(False)
        Me.UcCollapsiblePanel4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UcCollapsiblePanel1 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents LineProduction As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineEnergyConsumption As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineSpecificEnergyConsumption As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineEnergyConsumptionPerSource As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineEnergyRequiredForProcessing As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineEnergyUsageEfficiency As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineHeatRecovered As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineEnergyAvailable As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineWallsLosses As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineOpeningsLosses As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LinespecificCO2Emissions As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineEnergyAnnualCost As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineEnergyAnnualCostPerSource As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents UcCollapsiblePanel4 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents txtPreparedBy As System.Windows.Forms.TextBox
    Friend WithEvents txtLocation As System.Windows.Forms.TextBox
    Friend WithEvents txtScenario As System.Windows.Forms.TextBox
    Friend WithEvents txtPreparedFor As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtProjectName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents UcEquipmentBar1 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar
    Friend WithEvents LineCO2Emissions As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
End Class
End Namespace
