Namespace Compression
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCompressionResults
    Inherits Integration.Framework.BaseFramework.View.AResultsForm

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        RemoveEventHandlers()
        MyBase.Dispose(disposing)
    End Sub

    ' Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer


    Friend WithEvents tbLocation As System.Windows.Forms.TextBox
    Friend WithEvents tbScenario As System.Windows.Forms.TextBox
    Friend WithEvents tbPreparedFor As System.Windows.Forms.TextBox
    Friend WithEvents tbPreparedBy As System.Windows.Forms.TextBox
    Friend WithEvents tbProjectName As System.Windows.Forms.TextBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents UcCollapsiblePanel4 As Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents PanelResults As Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents LineAirDeliveryCFM As Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineAveragePowerUsage As Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineEnergyAvailableInAir As Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineEnergyAvailableInOil As Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineHeatRecovered As Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineRemainingEnergyAvailable As Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineElectricityCost As Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineElectricityCO2emissions As Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents UcEquipmentBar1 As Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.UcEquipmentBar1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar()
        Me.UcCollapsiblePanel4 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.tbLocation = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbScenario = New System.Windows.Forms.TextBox()
        Me.tbPreparedBy = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tbPreparedFor = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tbProjectName = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.PanelResults = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.LineAirDeliveryCFM = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineAveragePowerUsage = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineEnergyAvailableInAir = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineEnergyAvailableInOil = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineHeatRecovered = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineRemainingEnergyAvailable = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineElectricityCost = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
        Me.LineElectricityCO2emissions = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode()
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
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(763, 317)
        Me.FlowLayoutPanel2.TabIndex = 0
        '
        'UcEquipmentBar1
        '
        Me.UcEquipmentBar1.BackColor1 = System.Drawing.Color.Empty
        Me.UcEquipmentBar1.BackColor2 = System.Drawing.Color.Empty
        Me.UcEquipmentBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UcEquipmentBar1.Location = New System.Drawing.Point(0, 0)
        Me.UcEquipmentBar1.Name = "UcEquipmentBar1"
        Me.UcEquipmentBar1.ShowCopyIcon = False
        Me.UcEquipmentBar1.ShowDeleteIcon = False
        Me.UcEquipmentBar1.ShowSeparator = False
        Me.UcEquipmentBar1.Size = New System.Drawing.Size(782, 31)
        Me.UcEquipmentBar1.TabIndex = 5
        Me.UcEquipmentBar1.Title = "Compressed Air Results Summary"
        '
        'UcCollapsiblePanel4
        '
        Me.UcCollapsiblePanel4.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel4.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel4.Controls.Add(Me.tbLocation)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Label1)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Label2)
        Me.UcCollapsiblePanel4.Controls.Add(Me.tbScenario)
        Me.UcCollapsiblePanel4.Controls.Add(Me.tbPreparedBy)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Label4)
        Me.UcCollapsiblePanel4.Controls.Add(Me.tbPreparedFor)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Label5)
        Me.UcCollapsiblePanel4.Controls.Add(Me.tbProjectName)
        Me.UcCollapsiblePanel4.Controls.Add(Me.Label7)
        Me.UcCollapsiblePanel4.Curvature = 10
        Me.UcCollapsiblePanel4.CurveMode = CustomPanelControl.CornerCurveMode.TopLeftAndTopRight
        Me.UcCollapsiblePanel4.GradientMode = CustomPanelControl.LinearGradientMode.ForwardDiagonal
        Me.UcCollapsiblePanel4.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanel4.HeaderBackColor2 = System.Drawing.SystemColors.Control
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
        Me.HelpProvider1.SetShowHelp(Me.UcCollapsiblePanel4, False)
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
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(27, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 138
        Me.Label1.Text = "Project name "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(406, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 140
        Me.Label2.Text = "Prepared by"
        '
        'tbScenario
        '
        Me.tbScenario.Location = New System.Drawing.Point(145, 81)
        Me.tbScenario.Name = "tbScenario"
        Me.tbScenario.Size = New System.Drawing.Size(181, 20)
        Me.tbScenario.TabIndex = 4
        '
        'tbPreparedBy
        '
        Me.tbPreparedBy.Location = New System.Drawing.Point(542, 29)
        Me.tbPreparedBy.Name = "tbPreparedBy"
        Me.tbPreparedBy.Size = New System.Drawing.Size(181, 20)
        Me.tbPreparedBy.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(27, 58)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 13)
        Me.Label4.TabIndex = 142
        Me.Label4.Text = "Prepared for"
        '
        'tbPreparedFor
        '
        Me.tbPreparedFor.Location = New System.Drawing.Point(145, 55)
        Me.tbPreparedFor.Name = "tbPreparedFor"
        Me.tbPreparedFor.Size = New System.Drawing.Size(181, 20)
        Me.tbPreparedFor.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(406, 58)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 13)
        Me.Label5.TabIndex = 144
        Me.Label5.Text = "Location"
        '
        'tbProjectName
        '
        Me.tbProjectName.Location = New System.Drawing.Point(145, 29)
        Me.tbProjectName.Name = "tbProjectName"
        Me.tbProjectName.Size = New System.Drawing.Size(181, 20)
        Me.tbProjectName.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(27, 84)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(49, 13)
        Me.Label7.TabIndex = 146
        Me.Label7.Text = "Scenario"
        '
        'PanelResults
        '
        Me.PanelResults.AutoSize = True
        Me.PanelResults.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelResults.BackColor = System.Drawing.SystemColors.Control
        Me.PanelResults.BackColor2 = System.Drawing.SystemColors.Control
        Me.PanelResults.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.PanelResults.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelResults.Controls.Add(Me.FlowLayoutPanel1)
        Me.PanelResults.Curvature = 10
        Me.PanelResults.CurveMode = CustomPanelControl.CornerCurveMode.TopLeftAndTopRight
        Me.PanelResults.GradientMode = CustomPanelControl.LinearGradientMode.ForwardDiagonal
        Me.PanelResults.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.PanelResults.HeaderBackColor2 = System.Drawing.SystemColors.Control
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
        Me.PanelResults.Size = New System.Drawing.Size(757, 197)
        Me.PanelResults.TabIndex = 1
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.LineAirDeliveryCFM)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineAveragePowerUsage)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineEnergyAvailableInAir)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineEnergyAvailableInOil)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineHeatRecovered)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineRemainingEnergyAvailable)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineElectricityCO2emissions)
        Me.FlowLayoutPanel1.Controls.Add(Me.LineElectricityCost)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 26)
        Me.FlowLayoutPanel1.MaximumSize = New System.Drawing.Size(751, 0)
        Me.FlowLayoutPanel1.MinimumSize = New System.Drawing.Size(751, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(751, 0)
        Me.FlowLayoutPanel1.TabIndex = 51
        '
        'LineAirDeliveryCFM
        '
        Me.LineAirDeliveryCFM.AutoSize = True
        Me.LineAirDeliveryCFM.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineAirDeliveryCFM.BaseLeftMargin = 424
        Me.LineAirDeliveryCFM.Location = New System.Drawing.Point(0, 0)
        Me.LineAirDeliveryCFM.Margin = New System.Windows.Forms.Padding(0)
        Me.LineAirDeliveryCFM.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineAirDeliveryCFM.Name = "LineAirDeliveryCFM"
        Me.LineAirDeliveryCFM.Size = New System.Drawing.Size(751, 24)
        Me.LineAirDeliveryCFM.SpaceBetweenTxtBox = 23
        Me.LineAirDeliveryCFM.TabIndex = 5
        Me.LineAirDeliveryCFM.Topic = "Air delivery"
        Me.LineAirDeliveryCFM.TopicLeftMargin = 23
        Me.LineAirDeliveryCFM.TxtBoxWidth = 88
        Me.LineAirDeliveryCFM.UnitLeftMargin = 330
        Me.LineAirDeliveryCFM.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineAveragePowerUsage
        '
        Me.LineAveragePowerUsage.AutoSize = True
        Me.LineAveragePowerUsage.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineAveragePowerUsage.BaseLeftMargin = 424
        Me.LineAveragePowerUsage.Location = New System.Drawing.Point(0, 24)
        Me.LineAveragePowerUsage.Margin = New System.Windows.Forms.Padding(0)
        Me.LineAveragePowerUsage.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineAveragePowerUsage.Name = "LineAveragePowerUsage"
        Me.LineAveragePowerUsage.Size = New System.Drawing.Size(751, 24)
        Me.LineAveragePowerUsage.SpaceBetweenTxtBox = 23
        Me.LineAveragePowerUsage.TabIndex = 6
        Me.LineAveragePowerUsage.Topic = "Average power usage"
        Me.LineAveragePowerUsage.TopicLeftMargin = 23
        Me.LineAveragePowerUsage.TxtBoxWidth = 88
        Me.LineAveragePowerUsage.UnitLeftMargin = 330
        Me.LineAveragePowerUsage.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineEnergyAvailableInAir
        '
        Me.LineEnergyAvailableInAir.AutoSize = True
        Me.LineEnergyAvailableInAir.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineEnergyAvailableInAir.BaseLeftMargin = 424
        Me.LineEnergyAvailableInAir.Location = New System.Drawing.Point(0, 48)
        Me.LineEnergyAvailableInAir.Margin = New System.Windows.Forms.Padding(0)
        Me.LineEnergyAvailableInAir.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineEnergyAvailableInAir.Name = "LineEnergyAvailableInAir"
        Me.LineEnergyAvailableInAir.Size = New System.Drawing.Size(751, 24)
        Me.LineEnergyAvailableInAir.SpaceBetweenTxtBox = 23
        Me.LineEnergyAvailableInAir.TabIndex = 7
        Me.LineEnergyAvailableInAir.Topic = "Energy available in air"
        Me.LineEnergyAvailableInAir.TopicLeftMargin = 23
        Me.LineEnergyAvailableInAir.TxtBoxWidth = 88
        Me.LineEnergyAvailableInAir.UnitLeftMargin = 330
        Me.LineEnergyAvailableInAir.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineEnergyAvailableInOil
        '
        Me.LineEnergyAvailableInOil.AutoSize = True
        Me.LineEnergyAvailableInOil.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineEnergyAvailableInOil.BaseLeftMargin = 424
        Me.LineEnergyAvailableInOil.Location = New System.Drawing.Point(0, 72)
        Me.LineEnergyAvailableInOil.Margin = New System.Windows.Forms.Padding(0)
        Me.LineEnergyAvailableInOil.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineEnergyAvailableInOil.Name = "LineEnergyAvailableInOil"
        Me.LineEnergyAvailableInOil.Size = New System.Drawing.Size(751, 24)
        Me.LineEnergyAvailableInOil.SpaceBetweenTxtBox = 23
        Me.LineEnergyAvailableInOil.TabIndex = 8
        Me.LineEnergyAvailableInOil.Topic = "Energy available in oil"
        Me.LineEnergyAvailableInOil.TopicLeftMargin = 23
        Me.LineEnergyAvailableInOil.TxtBoxWidth = 88
        Me.LineEnergyAvailableInOil.UnitLeftMargin = 330
        Me.LineEnergyAvailableInOil.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineHeatRecovered
        '
        Me.LineHeatRecovered.AutoSize = True
        Me.LineHeatRecovered.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineHeatRecovered.BaseLeftMargin = 424
        Me.LineHeatRecovered.Location = New System.Drawing.Point(0, 96)
        Me.LineHeatRecovered.Margin = New System.Windows.Forms.Padding(0)
        Me.LineHeatRecovered.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineHeatRecovered.Name = "LineHeatRecovered"
        Me.LineHeatRecovered.Size = New System.Drawing.Size(751, 24)
        Me.LineHeatRecovered.SpaceBetweenTxtBox = 23
        Me.LineHeatRecovered.TabIndex = 9
        Me.LineHeatRecovered.Topic = "Heat recovered"
        Me.LineHeatRecovered.TopicLeftMargin = 23
        Me.LineHeatRecovered.TxtBoxWidth = 88
        Me.LineHeatRecovered.UnitLeftMargin = 330
        Me.LineHeatRecovered.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineRemainingEnergyAvailable
        '
        Me.LineRemainingEnergyAvailable.AutoSize = True
        Me.LineRemainingEnergyAvailable.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineRemainingEnergyAvailable.BaseLeftMargin = 424
        Me.LineRemainingEnergyAvailable.Location = New System.Drawing.Point(0, 120)
        Me.LineRemainingEnergyAvailable.Margin = New System.Windows.Forms.Padding(0)
        Me.LineRemainingEnergyAvailable.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineRemainingEnergyAvailable.Name = "LineRemainingEnergyAvailable"
        Me.LineRemainingEnergyAvailable.Size = New System.Drawing.Size(751, 24)
        Me.LineRemainingEnergyAvailable.SpaceBetweenTxtBox = 23
        Me.LineRemainingEnergyAvailable.TabIndex = 10
        Me.LineRemainingEnergyAvailable.Topic = "Remaining energy available"
        Me.LineRemainingEnergyAvailable.TopicLeftMargin = 23
        Me.LineRemainingEnergyAvailable.TxtBoxWidth = 88
        Me.LineRemainingEnergyAvailable.UnitLeftMargin = 330
        Me.LineRemainingEnergyAvailable.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineElectricityCost
        '
        Me.LineElectricityCost.AutoSize = True
        Me.LineElectricityCost.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineElectricityCost.BaseLeftMargin = 424
        Me.LineElectricityCost.Location = New System.Drawing.Point(0, 144)
        Me.LineElectricityCost.Margin = New System.Windows.Forms.Padding(0)
        Me.LineElectricityCost.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineElectricityCost.Name = "LineElectricityCost"
        Me.LineElectricityCost.Size = New System.Drawing.Size(751, 24)
        Me.LineElectricityCost.SpaceBetweenTxtBox = 23
        Me.LineElectricityCost.TabIndex = 11
        Me.LineElectricityCost.Topic = "Electricity cost"
        Me.LineElectricityCost.TopicLeftMargin = 23
        Me.LineElectricityCost.TxtBoxWidth = 88
        Me.LineElectricityCost.UnitLeftMargin = 330
        Me.LineElectricityCost.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineElectricityCO2emissions
        '
        Me.LineElectricityCO2emissions.AutoSize = True
        Me.LineElectricityCO2emissions.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineElectricityCO2emissions.BaseLeftMargin = 424
        Me.LineElectricityCO2emissions.Location = New System.Drawing.Point(0, 168)
        Me.LineElectricityCO2emissions.Margin = New System.Windows.Forms.Padding(0)
        Me.LineElectricityCO2emissions.MinimumSize = New System.Drawing.Size(751, 0)
        Me.LineElectricityCO2emissions.Name = "LineElectricity CO2 Emissions"
        Me.LineElectricityCO2emissions.Size = New System.Drawing.Size(751, 24)
        Me.LineElectricityCO2emissions.SpaceBetweenTxtBox = 23
        Me.LineElectricityCO2emissions.TabIndex = 11
        Me.LineElectricityCO2emissions.Topic = "Electricity CO2 Emissions"
        Me.LineElectricityCO2emissions.TopicLeftMargin = 23
        Me.LineElectricityCO2emissions.TxtBoxWidth = 88
        Me.LineElectricityCO2emissions.UnitLeftMargin = 330
        Me.LineElectricityCO2emissions.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'UcEquipmentBar1
        '
        Me.UcEquipmentBar1.BackColor1 = System.Drawing.Color.Empty
        Me.UcEquipmentBar1.BackColor2 = System.Drawing.Color.Empty
        Me.UcEquipmentBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UcEquipmentBar1.Location = New System.Drawing.Point(0, 0)
        Me.UcEquipmentBar1.Name = "UcEquipmentBar1"
        Me.UcEquipmentBar1.ShowCopyIcon = False
        Me.UcEquipmentBar1.ShowDeleteIcon = False
        Me.UcEquipmentBar1.ShowSeparator = False
        Me.UcEquipmentBar1.Size = New System.Drawing.Size(782, 31)
        Me.UcEquipmentBar1.TabIndex = 5
        Me.UcEquipmentBar1.Title = "Compressed Air Results Summary"
        '
        'frmCompressedAirResults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(782, 418)
        Me.Controls.Add(Me.UcEquipmentBar1)
        Me.Controls.Add(Me.FlowLayoutPanel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmCompressedAirResults"
        Me.Text = "Summary Results - Compressed Air System"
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

End Class
End Namespace
