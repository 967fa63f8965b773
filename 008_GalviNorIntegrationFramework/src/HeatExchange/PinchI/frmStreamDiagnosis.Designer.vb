Namespace HeatExchange.PinchI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStreamDiagnosis
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            RemoveEventHandlers()
            ExchangerGrid1 = Nothing
            ExchangerCurves1 = Nothing
            ExchangerCurves2 = Nothing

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStreamDiagnosis))
        Dim DTMin As GalviNor.Units.DeltaTemperature = New GalviNor.Units.DeltaTemperature
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cbIncludeEffluent = New System.Windows.Forms.CheckBox
        Me.PanelMinimumTemperatureApproach = New System.Windows.Forms.Panel
        Me.UcCoolDTMin = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.lbDTMin = New System.Windows.Forms.Label
        Me.txtDT = New System.Windows.Forms.TextBox
        Me.panelHeatExchangers = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
        Me.ExchangerGrid1 = New GalviNor.Integration.Framework.HeatExchange.PinchI.ExchangerGrid
        Me.PanelCurve1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
        Me.ExchangerCurves1 = New GalviNor.Integration.Framework.HeatExchange.PinchI.ExchangerCurves
        Me.PanelCurve2 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
        Me.ExchangerCurves2 = New GalviNor.Integration.Framework.HeatExchange.PinchI.ExchangerCurves
        Me.UcCollapsiblePanel1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel
        Me.LinePinchTemperature = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
        Me.LineMinimumUtilityConsumption = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
        Me.LineScopeIncludingEffluent = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
        Me.LineScopeExcludingEffluent = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
        Me.LineCurrentHeatRecovered = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
        Me.LineHotUtilityLoad = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
        Me.LineColdUtilityLoad = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
        Me.LineTotalHotStreamLoad = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
        Me.LineTotalColdStreamLoad = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.cmdOK = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton
        Me.UcEquipmentBar1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelMinimumTemperatureApproach.SuspendLayout()
        Me.panelHeatExchangers.SuspendLayout()
        Me.PanelCurve1.SuspendLayout()
        Me.PanelCurve2.SuspendLayout()
        Me.UcCollapsiblePanel1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel1)
        Me.FlowLayoutPanel1.Controls.Add(Me.PanelMinimumTemperatureApproach)
        Me.FlowLayoutPanel1.Controls.Add(Me.panelHeatExchangers)
        Me.FlowLayoutPanel1.Controls.Add(Me.PanelCurve1)
        Me.FlowLayoutPanel1.Controls.Add(Me.PanelCurve2)
        Me.FlowLayoutPanel1.Controls.Add(Me.UcCollapsiblePanel1)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel2)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(1, 37)
        Me.FlowLayoutPanel1.MaximumSize = New System.Drawing.Size(815, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(815, 949)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cbIncludeEffluent)
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(675, 28)
        Me.Panel1.TabIndex = 6
        '
        'cbIncludeEffluent
        '
        Me.cbIncludeEffluent.AutoSize = True
        Me.cbIncludeEffluent.Location = New System.Drawing.Point(6, 8)
        Me.cbIncludeEffluent.Name = "cbIncludeEffluent"
        Me.cbIncludeEffluent.Size = New System.Drawing.Size(296, 17)
        Me.cbIncludeEffluent.TabIndex = 0
        Me.cbIncludeEffluent.Text = "Inlcude unmatched utility waste heat and effluent streams"
        Me.cbIncludeEffluent.UseVisualStyleBackColor = True
        '
        'PanelMinimumTemperatureApproach
        '
        Me.PanelMinimumTemperatureApproach.Controls.Add(Me.UcCoolDTMin)
        Me.PanelMinimumTemperatureApproach.Controls.Add(Me.lbDTMin)
        Me.PanelMinimumTemperatureApproach.Controls.Add(Me.txtDT)
        Me.PanelMinimumTemperatureApproach.Location = New System.Drawing.Point(3, 37)
        Me.PanelMinimumTemperatureApproach.Name = "PanelMinimumTemperatureApproach"
        Me.PanelMinimumTemperatureApproach.Size = New System.Drawing.Size(675, 28)
        Me.PanelMinimumTemperatureApproach.TabIndex = 0
        '
        'UcCoolDTMin
        '
        Me.UcCoolDTMin.ColorTheme = GalviNor.Util.Form.ColorThemeType.Classic
        Me.UcCoolDTMin.ConserveDefaultValue = False
        Me.UcCoolDTMin.DefaultValue = "°C"
        Me.UcCoolDTMin.IgnoreComboBox = False
        Me.UcCoolDTMin.Location = New System.Drawing.Point(237, 3)
        Me.UcCoolDTMin.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolDTMin.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolDTMin.Name = "UcCoolDTMin"
        Me.UcCoolDTMin.ReadOnly = False
        Me.UcCoolDTMin.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolDTMin.TabIndex = 815
        Me.UcCoolDTMin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbDTMin
        '
        Me.lbDTMin.BackColor = System.Drawing.Color.Transparent
        Me.lbDTMin.Location = New System.Drawing.Point(3, 7)
        Me.lbDTMin.Name = "lbDTMin"
        Me.lbDTMin.Size = New System.Drawing.Size(240, 18)
        Me.lbDTMin.TabIndex = 814
        Me.lbDTMin.Text = "Minimum temperature approach (ΔTmin)"
        '
        'txtDT
        '
        Me.txtDT.Location = New System.Drawing.Point(294, 4)
        Me.txtDT.Name = "txtDT"
        Me.txtDT.Size = New System.Drawing.Size(47, 20)
        Me.txtDT.TabIndex = 0
        Me.txtDT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'panelHeatExchangers
        '
        Me.panelHeatExchangers.BackColor = System.Drawing.SystemColors.Control
        Me.panelHeatExchangers.BackColor2 = System.Drawing.SystemColors.Control
        Me.panelHeatExchangers.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.panelHeatExchangers.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelHeatExchangers.Controls.Add(Me.ExchangerGrid1)
        Me.panelHeatExchangers.Curvature = 10
        Me.panelHeatExchangers.CurveMode = CType(3, CustomPanelControl.CornerCurveMode)
        Me.panelHeatExchangers.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.panelHeatExchangers.GradientMode = CType(2, CustomPanelControl.LinearGradientMode)
        Me.panelHeatExchangers.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.panelHeatExchangers.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.panelHeatExchangers.HeaderCol1 = ""
        Me.panelHeatExchangers.HeaderCol2 = ""
        Me.panelHeatExchangers.HeaderCol3 = ""
        Me.panelHeatExchangers.HeaderCol4 = ""
        Me.panelHeatExchangers.HeaderForeColor = System.Drawing.Color.White
        Me.panelHeatExchangers.HeaderHeight = 20
        Me.panelHeatExchangers.HeaderIcon = CType(resources.GetObject("panelHeatExchangers.HeaderIcon"), System.Drawing.Image)
        Me.panelHeatExchangers.HeaderTitle = "Diagnosis of Existing Heat Exchangers"
        Me.panelHeatExchangers.IsCollapisble = True
        Me.panelHeatExchangers.IsExpanded = True
        Me.panelHeatExchangers.Location = New System.Drawing.Point(3, 71)
        Me.panelHeatExchangers.MarginCol1 = 343
        Me.panelHeatExchangers.MarginCol2 = 472
        Me.panelHeatExchangers.MarginCol3 = 621
        Me.panelHeatExchangers.MarginCol4 = 700
        Me.panelHeatExchangers.MarginTitle = 24
        Me.panelHeatExchangers.Name = "panelHeatExchangers"
        Me.panelHeatExchangers.ShowHelp = False
        Me.panelHeatExchangers.ShowMaximize = True
        Me.panelHeatExchangers.Size = New System.Drawing.Size(808, 281)
        Me.panelHeatExchangers.TabIndex = 1
        '
        'ExchangerGrid1
        '
        Me.ExchangerGrid1.AllStreams = CType(resources.GetObject("ExchangerGrid1.AllStreams"), System.Collections.Generic.List(Of String))
        Me.ExchangerGrid1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ExchangerGrid1.BackColor = System.Drawing.Color.Transparent
        DTMin.CurrentUnitDenotation = "Celsius"
        DTMin.CurrentUnitSymbol = "°C"
        DTMin.Value = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.ExchangerGrid1.DTMin = DTMin
        Me.ExchangerGrid1.FilterMode = GalviNor.Integration.Framework.BaseFramework.Parser.enumStreamDiagnosisFilter.All
        Me.ExchangerGrid1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.ExchangerGrid1.HeatExchangers = CType(resources.GetObject("ExchangerGrid1.HeatExchangers"), System.Collections.Generic.List(Of String))
        Me.ExchangerGrid1.Location = New System.Drawing.Point(3, 21)
        Me.ExchangerGrid1.MinimumSize = New System.Drawing.Size(360, 180)
        Me.ExchangerGrid1.Mode = GalviNor.Integration.Framework.HeatExchange.PinchI.enumExchangerGridMode.Analysis
        Me.ExchangerGrid1.Name = "ExchangerGrid1"
        Me.ExchangerGrid1.Size = New System.Drawing.Size(802, 257)
        Me.ExchangerGrid1.TabIndex = 0
        '
        'PanelCurve1
        '
        Me.PanelCurve1.BackColor = System.Drawing.SystemColors.Control
        Me.PanelCurve1.BackColor2 = System.Drawing.SystemColors.Control
        Me.PanelCurve1.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.PanelCurve1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelCurve1.Controls.Add(Me.ExchangerCurves1)
        Me.PanelCurve1.Curvature = 10
        Me.PanelCurve1.CurveMode = CType(3, CustomPanelControl.CornerCurveMode)
        Me.PanelCurve1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.PanelCurve1.GradientMode = CType(2, CustomPanelControl.LinearGradientMode)
        Me.PanelCurve1.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.PanelCurve1.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.PanelCurve1.HeaderCol1 = ""
        Me.PanelCurve1.HeaderCol2 = ""
        Me.PanelCurve1.HeaderCol3 = ""
        Me.PanelCurve1.HeaderCol4 = ""
        Me.PanelCurve1.HeaderForeColor = System.Drawing.Color.White
        Me.PanelCurve1.HeaderHeight = 20
        Me.PanelCurve1.HeaderIcon = CType(resources.GetObject("PanelCurve1.HeaderIcon"), System.Drawing.Image)
        Me.PanelCurve1.HeaderTitle = "Curves 1"
        Me.PanelCurve1.IsCollapisble = True
        Me.PanelCurve1.IsExpanded = True
        Me.PanelCurve1.Location = New System.Drawing.Point(3, 358)
        Me.PanelCurve1.MarginCol1 = 343
        Me.PanelCurve1.MarginCol2 = 472
        Me.PanelCurve1.MarginCol3 = 621
        Me.PanelCurve1.MarginCol4 = 700
        Me.PanelCurve1.MarginTitle = 24
        Me.PanelCurve1.Name = "PanelCurve1"
        Me.PanelCurve1.ShowHelp = False
        Me.PanelCurve1.ShowMaximize = True
        Me.PanelCurve1.Size = New System.Drawing.Size(401, 294)
        Me.PanelCurve1.TabIndex = 2
        '
        'ExchangerCurves1
        '
        Me.ExchangerCurves1.AutoScroll = True
        Me.ExchangerCurves1.BackColor = System.Drawing.Color.Transparent
        Me.ExchangerCurves1.CaseAnalysed = GalviNor.Integration.Framework.BaseFramework.Parser.enumCaseAnalysed.BaseCase
        Me.ExchangerCurves1.Controller = Nothing
        Me.ExchangerCurves1.Location = New System.Drawing.Point(3, 20)
        Me.ExchangerCurves1.Name = "ExchangerCurves1"
        Me.ExchangerCurves1.ScreenSize = GalviNor.Integration.Framework.BaseFramework.enumScreenSize.Normal
        Me.ExchangerCurves1.SelectedGraphic = GalviNor.Integration.Framework.BaseFramework.Parser.CurveType.Composite
        Me.ExchangerCurves1.Size = New System.Drawing.Size(395, 270)
        Me.ExchangerCurves1.Streams = Nothing
        Me.ExchangerCurves1.TabIndex = 7
        '
        'PanelCurve2
        '
        Me.PanelCurve2.BackColor = System.Drawing.SystemColors.Control
        Me.PanelCurve2.BackColor2 = System.Drawing.SystemColors.Control
        Me.PanelCurve2.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.PanelCurve2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelCurve2.Controls.Add(Me.ExchangerCurves2)
        Me.PanelCurve2.Curvature = 10
        Me.PanelCurve2.CurveMode = CType(3, CustomPanelControl.CornerCurveMode)
        Me.PanelCurve2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.PanelCurve2.GradientMode = CType(2, CustomPanelControl.LinearGradientMode)
        Me.PanelCurve2.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.PanelCurve2.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.PanelCurve2.HeaderCol1 = ""
        Me.PanelCurve2.HeaderCol2 = ""
        Me.PanelCurve2.HeaderCol3 = ""
        Me.PanelCurve2.HeaderCol4 = ""
        Me.PanelCurve2.HeaderForeColor = System.Drawing.Color.White
        Me.PanelCurve2.HeaderHeight = 20
        Me.PanelCurve2.HeaderIcon = CType(resources.GetObject("PanelCurve2.HeaderIcon"), System.Drawing.Image)
        Me.PanelCurve2.HeaderTitle = "Curves 2"
        Me.PanelCurve2.IsCollapisble = True
        Me.PanelCurve2.IsExpanded = True
        Me.PanelCurve2.Location = New System.Drawing.Point(410, 358)
        Me.PanelCurve2.MarginCol1 = 343
        Me.PanelCurve2.MarginCol2 = 472
        Me.PanelCurve2.MarginCol3 = 621
        Me.PanelCurve2.MarginCol4 = 700
        Me.PanelCurve2.MarginTitle = 24
        Me.PanelCurve2.Name = "PanelCurve2"
        Me.PanelCurve2.ShowHelp = False
        Me.PanelCurve2.ShowMaximize = True
        Me.PanelCurve2.Size = New System.Drawing.Size(401, 294)
        Me.PanelCurve2.TabIndex = 3
        '
        'ExchangerCurves2
        '
        Me.ExchangerCurves2.AutoScroll = True
        Me.ExchangerCurves2.BackColor = System.Drawing.Color.Transparent
        Me.ExchangerCurves2.CaseAnalysed = GalviNor.Integration.Framework.BaseFramework.Parser.enumCaseAnalysed.BaseCase
        Me.ExchangerCurves2.Controller = Nothing
        Me.ExchangerCurves2.Location = New System.Drawing.Point(3, 21)
        Me.ExchangerCurves2.Name = "ExchangerCurves2"
        Me.ExchangerCurves2.ScreenSize = GalviNor.Integration.Framework.BaseFramework.enumScreenSize.Normal
        Me.ExchangerCurves2.SelectedGraphic = GalviNor.Integration.Framework.BaseFramework.Parser.CurveType.Composite
        Me.ExchangerCurves2.Size = New System.Drawing.Size(395, 270)
        Me.ExchangerCurves2.Streams = Nothing
        Me.ExchangerCurves2.TabIndex = 784
        '
        'UcCollapsiblePanel1
        '
        Me.UcCollapsiblePanel1.AutoSize = True
        Me.UcCollapsiblePanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UcCollapsiblePanel1.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel1.Controls.Add(Me.FlowLayoutPanel2)
        Me.UcCollapsiblePanel1.Curvature = 10
        Me.UcCollapsiblePanel1.CurveMode = CType(3, CustomPanelControl.CornerCurveMode)
        Me.UcCollapsiblePanel1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel1.GradientMode = CType(2, CustomPanelControl.LinearGradientMode)
        Me.UcCollapsiblePanel1.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanel1.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.HeaderCol1 = "Unit"
        Me.UcCollapsiblePanel1.HeaderCol2 = "Base Case"
        Me.UcCollapsiblePanel1.HeaderCol3 = "Remaining Problem"
        Me.UcCollapsiblePanel1.HeaderCol4 = ""
        Me.UcCollapsiblePanel1.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanel1.HeaderHeight = 20
        Me.UcCollapsiblePanel1.HeaderIcon = CType(resources.GetObject("UcCollapsiblePanel1.HeaderIcon"), System.Drawing.Image)
        Me.UcCollapsiblePanel1.HeaderTitle = "Results"
        Me.UcCollapsiblePanel1.IsCollapisble = True
        Me.UcCollapsiblePanel1.IsExpanded = True
        Me.UcCollapsiblePanel1.Location = New System.Drawing.Point(3, 658)
        Me.UcCollapsiblePanel1.MarginCol1 = 346
        Me.UcCollapsiblePanel1.MarginCol2 = 470
        Me.UcCollapsiblePanel1.MarginCol3 = 610
        Me.UcCollapsiblePanel1.MarginCol4 = 800
        Me.UcCollapsiblePanel1.MarginTitle = 24
        Me.UcCollapsiblePanel1.Name = "UcCollapsiblePanel1"
        Me.UcCollapsiblePanel1.ShowHelp = False
        Me.UcCollapsiblePanel1.ShowMaximize = False
        Me.UcCollapsiblePanel1.Size = New System.Drawing.Size(809, 245)
        Me.UcCollapsiblePanel1.TabIndex = 4
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel2.Controls.Add(Me.LinePinchTemperature)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineMinimumUtilityConsumption)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineScopeIncludingEffluent)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineScopeExcludingEffluent)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineCurrentHeatRecovered)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineHotUtilityLoad)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineColdUtilityLoad)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineTotalHotStreamLoad)
        Me.FlowLayoutPanel2.Controls.Add(Me.LineTotalColdStreamLoad)
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(3, 26)
        Me.FlowLayoutPanel2.MaximumSize = New System.Drawing.Size(803, 0)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(803, 216)
        Me.FlowLayoutPanel2.TabIndex = 0
        '
        'LinePinchTemperature
        '
        Me.LinePinchTemperature.AutoSize = True
        Me.LinePinchTemperature.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LinePinchTemperature.BaseLeftMargin = 449
        Me.LinePinchTemperature.Location = New System.Drawing.Point(0, 0)
        Me.LinePinchTemperature.Margin = New System.Windows.Forms.Padding(0)
        Me.LinePinchTemperature.MaximumSize = New System.Drawing.Size(803, 0)
        Me.LinePinchTemperature.MinimumSize = New System.Drawing.Size(803, 0)
        Me.LinePinchTemperature.Name = "LinePinchTemperature"
        Me.LinePinchTemperature.Size = New System.Drawing.Size(803, 24)
        Me.LinePinchTemperature.SpaceBetweenTxtBox = 69
        Me.LinePinchTemperature.TabIndex = 6
        Me.LinePinchTemperature.Topic = "Pinch temperature"
        Me.LinePinchTemperature.TopicLeftMargin = 25
        Me.LinePinchTemperature.TxtBoxWidth = 88
        Me.LinePinchTemperature.UnitLeftMargin = 330
        Me.LinePinchTemperature.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineMinimumUtilityConsumption
        '
        Me.LineMinimumUtilityConsumption.AutoSize = True
        Me.LineMinimumUtilityConsumption.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineMinimumUtilityConsumption.BaseLeftMargin = 449
        Me.LineMinimumUtilityConsumption.Location = New System.Drawing.Point(0, 24)
        Me.LineMinimumUtilityConsumption.Margin = New System.Windows.Forms.Padding(0)
        Me.LineMinimumUtilityConsumption.MaximumSize = New System.Drawing.Size(803, 0)
        Me.LineMinimumUtilityConsumption.MinimumSize = New System.Drawing.Size(803, 0)
        Me.LineMinimumUtilityConsumption.Name = "LineMinimumUtilityConsumption"
        Me.LineMinimumUtilityConsumption.Size = New System.Drawing.Size(803, 24)
        Me.LineMinimumUtilityConsumption.SpaceBetweenTxtBox = 69
        Me.LineMinimumUtilityConsumption.TabIndex = 7
        Me.LineMinimumUtilityConsumption.Topic = "Minimum utility consumption"
        Me.LineMinimumUtilityConsumption.TopicLeftMargin = 25
        Me.LineMinimumUtilityConsumption.TxtBoxWidth = 88
        Me.LineMinimumUtilityConsumption.UnitLeftMargin = 330
        Me.LineMinimumUtilityConsumption.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineScopeIncludingEffluent
        '
        Me.LineScopeIncludingEffluent.AutoSize = True
        Me.LineScopeIncludingEffluent.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineScopeIncludingEffluent.BaseLeftMargin = 449
        Me.LineScopeIncludingEffluent.Location = New System.Drawing.Point(0, 48)
        Me.LineScopeIncludingEffluent.Margin = New System.Windows.Forms.Padding(0)
        Me.LineScopeIncludingEffluent.MaximumSize = New System.Drawing.Size(803, 0)
        Me.LineScopeIncludingEffluent.MinimumSize = New System.Drawing.Size(803, 0)
        Me.LineScopeIncludingEffluent.Name = "LineScopeIncludingEffluent"
        Me.LineScopeIncludingEffluent.Size = New System.Drawing.Size(803, 24)
        Me.LineScopeIncludingEffluent.SpaceBetweenTxtBox = 69
        Me.LineScopeIncludingEffluent.TabIndex = 8
        Me.LineScopeIncludingEffluent.Topic = "Scope (Including effluent) "
        Me.LineScopeIncludingEffluent.TopicLeftMargin = 25
        Me.LineScopeIncludingEffluent.TxtBoxWidth = 88
        Me.LineScopeIncludingEffluent.UnitLeftMargin = 330
        Me.LineScopeIncludingEffluent.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineScopeExcludingEffluent
        '
        Me.LineScopeExcludingEffluent.AutoSize = True
        Me.LineScopeExcludingEffluent.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineScopeExcludingEffluent.BaseLeftMargin = 449
        Me.LineScopeExcludingEffluent.Location = New System.Drawing.Point(0, 72)
        Me.LineScopeExcludingEffluent.Margin = New System.Windows.Forms.Padding(0)
        Me.LineScopeExcludingEffluent.MaximumSize = New System.Drawing.Size(803, 0)
        Me.LineScopeExcludingEffluent.MinimumSize = New System.Drawing.Size(803, 0)
        Me.LineScopeExcludingEffluent.Name = "LineScopeExcludingEffluent"
        Me.LineScopeExcludingEffluent.Size = New System.Drawing.Size(803, 24)
        Me.LineScopeExcludingEffluent.SpaceBetweenTxtBox = 69
        Me.LineScopeExcludingEffluent.TabIndex = 9
        Me.LineScopeExcludingEffluent.Topic = "Scope (Excluding effluent) "
        Me.LineScopeExcludingEffluent.TopicLeftMargin = 25
        Me.LineScopeExcludingEffluent.TxtBoxWidth = 88
        Me.LineScopeExcludingEffluent.UnitLeftMargin = 330
        Me.LineScopeExcludingEffluent.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineCurrentHeatRecovered
        '
        Me.LineCurrentHeatRecovered.AutoSize = True
        Me.LineCurrentHeatRecovered.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineCurrentHeatRecovered.BaseLeftMargin = 449
        Me.LineCurrentHeatRecovered.Location = New System.Drawing.Point(0, 96)
        Me.LineCurrentHeatRecovered.Margin = New System.Windows.Forms.Padding(0)
        Me.LineCurrentHeatRecovered.MaximumSize = New System.Drawing.Size(803, 0)
        Me.LineCurrentHeatRecovered.MinimumSize = New System.Drawing.Size(803, 0)
        Me.LineCurrentHeatRecovered.Name = "LineCurrentHeatRecovered"
        Me.LineCurrentHeatRecovered.Size = New System.Drawing.Size(803, 24)
        Me.LineCurrentHeatRecovered.SpaceBetweenTxtBox = 69
        Me.LineCurrentHeatRecovered.TabIndex = 10
        Me.LineCurrentHeatRecovered.Topic = "Current heat recovered"
        Me.LineCurrentHeatRecovered.TopicLeftMargin = 25
        Me.LineCurrentHeatRecovered.TxtBoxWidth = 88
        Me.LineCurrentHeatRecovered.UnitLeftMargin = 330
        Me.LineCurrentHeatRecovered.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineHotUtilityLoad
        '
        Me.LineHotUtilityLoad.AutoSize = True
        Me.LineHotUtilityLoad.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineHotUtilityLoad.BaseLeftMargin = 449
        Me.LineHotUtilityLoad.Location = New System.Drawing.Point(0, 120)
        Me.LineHotUtilityLoad.Margin = New System.Windows.Forms.Padding(0)
        Me.LineHotUtilityLoad.MaximumSize = New System.Drawing.Size(803, 0)
        Me.LineHotUtilityLoad.MinimumSize = New System.Drawing.Size(803, 0)
        Me.LineHotUtilityLoad.Name = "LineHotUtilityLoad"
        Me.LineHotUtilityLoad.Size = New System.Drawing.Size(803, 24)
        Me.LineHotUtilityLoad.SpaceBetweenTxtBox = 69
        Me.LineHotUtilityLoad.TabIndex = 11
        Me.LineHotUtilityLoad.Topic = "Hot utility load"
        Me.LineHotUtilityLoad.TopicLeftMargin = 25
        Me.LineHotUtilityLoad.TxtBoxWidth = 88
        Me.LineHotUtilityLoad.UnitLeftMargin = 330
        Me.LineHotUtilityLoad.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineColdUtilityLoad
        '
        Me.LineColdUtilityLoad.AutoSize = True
        Me.LineColdUtilityLoad.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineColdUtilityLoad.BaseLeftMargin = 449
        Me.LineColdUtilityLoad.Location = New System.Drawing.Point(0, 144)
        Me.LineColdUtilityLoad.Margin = New System.Windows.Forms.Padding(0)
        Me.LineColdUtilityLoad.MaximumSize = New System.Drawing.Size(803, 0)
        Me.LineColdUtilityLoad.MinimumSize = New System.Drawing.Size(803, 0)
        Me.LineColdUtilityLoad.Name = "LineColdUtilityLoad"
        Me.LineColdUtilityLoad.Size = New System.Drawing.Size(803, 24)
        Me.LineColdUtilityLoad.SpaceBetweenTxtBox = 69
        Me.LineColdUtilityLoad.TabIndex = 12
        Me.LineColdUtilityLoad.Topic = "Cold utility load"
        Me.LineColdUtilityLoad.TopicLeftMargin = 25
        Me.LineColdUtilityLoad.TxtBoxWidth = 88
        Me.LineColdUtilityLoad.UnitLeftMargin = 330
        Me.LineColdUtilityLoad.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineTotalHotStreamLoad
        '
        Me.LineTotalHotStreamLoad.AutoSize = True
        Me.LineTotalHotStreamLoad.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineTotalHotStreamLoad.BaseLeftMargin = 449
        Me.LineTotalHotStreamLoad.Location = New System.Drawing.Point(0, 168)
        Me.LineTotalHotStreamLoad.Margin = New System.Windows.Forms.Padding(0)
        Me.LineTotalHotStreamLoad.MaximumSize = New System.Drawing.Size(803, 0)
        Me.LineTotalHotStreamLoad.MinimumSize = New System.Drawing.Size(803, 0)
        Me.LineTotalHotStreamLoad.Name = "LineTotalHotStreamLoad"
        Me.LineTotalHotStreamLoad.Size = New System.Drawing.Size(803, 24)
        Me.LineTotalHotStreamLoad.SpaceBetweenTxtBox = 69
        Me.LineTotalHotStreamLoad.TabIndex = 13
        Me.LineTotalHotStreamLoad.Topic = "Total hot stream load"
        Me.LineTotalHotStreamLoad.TopicLeftMargin = 25
        Me.LineTotalHotStreamLoad.TxtBoxWidth = 88
        Me.LineTotalHotStreamLoad.UnitLeftMargin = 330
        Me.LineTotalHotStreamLoad.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'LineTotalColdStreamLoad
        '
        Me.LineTotalColdStreamLoad.AutoSize = True
        Me.LineTotalColdStreamLoad.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LineTotalColdStreamLoad.BaseLeftMargin = 449
        Me.LineTotalColdStreamLoad.Location = New System.Drawing.Point(0, 192)
        Me.LineTotalColdStreamLoad.Margin = New System.Windows.Forms.Padding(0)
        Me.LineTotalColdStreamLoad.MaximumSize = New System.Drawing.Size(803, 0)
        Me.LineTotalColdStreamLoad.MinimumSize = New System.Drawing.Size(803, 0)
        Me.LineTotalColdStreamLoad.Name = "LineTotalColdStreamLoad"
        Me.LineTotalColdStreamLoad.Size = New System.Drawing.Size(803, 24)
        Me.LineTotalColdStreamLoad.SpaceBetweenTxtBox = 69
        Me.LineTotalColdStreamLoad.TabIndex = 14
        Me.LineTotalColdStreamLoad.Topic = "Total cold stream load"
        Me.LineTotalColdStreamLoad.TopicLeftMargin = 25
        Me.LineTotalColdStreamLoad.TxtBoxWidth = 88
        Me.LineTotalColdStreamLoad.UnitLeftMargin = 330
        Me.LineTotalColdStreamLoad.UnitStyle = GalviNor.Integration.Framework.BaseFramework.CustomControl.UnitStyle.Button
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cmdOK)
        Me.Panel2.Location = New System.Drawing.Point(3, 909)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(809, 37)
        Me.Panel2.TabIndex = 5
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdOK.ForeColor = System.Drawing.Color.Black
        Me.cmdOK.Location = New System.Drawing.Point(698, 4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(108, 30)
        Me.cmdOK.TabIndex = 800
        Me.cmdOK.Text = "OK"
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
        Me.UcEquipmentBar1.Size = New System.Drawing.Size(1125, 31)
        Me.UcEquipmentBar1.TabIndex = 6
        Me.UcEquipmentBar1.Title = "Process Heating and Cooling"
        '
        'frmStreamDiagnosis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1142, 944)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.UcEquipmentBar1)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(845, 38)
        Me.Name = "frmStreamDiagnosis"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Process Heating and Cooling"
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanelMinimumTemperatureApproach.ResumeLayout(False)
        Me.PanelMinimumTemperatureApproach.PerformLayout()
        Me.panelHeatExchangers.ResumeLayout(False)
        Me.PanelCurve1.ResumeLayout(False)
        Me.PanelCurve2.ResumeLayout(False)
        Me.UcCollapsiblePanel1.ResumeLayout(False)
        Me.UcCollapsiblePanel1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents ExchangerGrid1 As ExchangerGrid
    Friend WithEvents panelHeatExchangers As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents UcCollapsiblePanel1 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents PanelCurve1 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents PanelCurve2 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents txtDT As System.Windows.Forms.TextBox
    Friend WithEvents lbDTMin As System.Windows.Forms.Label
    Friend WithEvents PanelMinimumTemperatureApproach As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents UcCoolDTMin As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cbIncludeEffluent As System.Windows.Forms.CheckBox
    Friend WithEvents LinePinchTemperature As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineMinimumUtilityConsumption As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineScopeIncludingEffluent As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineScopeExcludingEffluent As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineCurrentHeatRecovered As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineHotUtilityLoad As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineColdUtilityLoad As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineTotalHotStreamLoad As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents LineTotalColdStreamLoad As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucLineNode
    Friend WithEvents UcEquipmentBar1 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar
    Friend WithEvents cmdOK As GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton
    Friend WithEvents ExchangerCurves1 As ExchangerCurves
    Friend WithEvents ExchangerCurves2 As ExchangerCurves
End Class
End Namespace
