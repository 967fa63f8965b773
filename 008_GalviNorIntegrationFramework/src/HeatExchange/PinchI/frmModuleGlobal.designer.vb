Namespace HeatExchange.PinchI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmModuleGlobal
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmModuleGlobal))
        Dim DeltaTemperature2 As GalviNor.Units.DeltaTemperature = New GalviNor.Units.DeltaTemperature
        Me.Button3 = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.cmdViewAllStreams = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton
        Me.cmdAnalysis = New GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton
        Me.UcCollapsiblePanel1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
        Me.lbDTMin = New System.Windows.Forms.Label
        Me.UcCoolDTMin = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        Me.txtDT = New System.Windows.Forms.TextBox
        Me.cboDTType = New System.Windows.Forms.ComboBox
        Me.lblXDTType = New System.Windows.Forms.Label
        Me.cboFilterType = New System.Windows.Forms.ComboBox
        Me.lblXFilterType = New System.Windows.Forms.Label
        Me.panelHeatExchangers = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
        Me.ExchangerGrid = New GalviNor.Integration.Framework.HeatExchange.PinchI.ExchangerGrid
        Me.panelStreams = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
        Me.UnmatchedGrid = New GalviNor.Integration.Framework.HeatExchange.PinchI.StreamGrid
        Me.UcEquipmentBar1 = New GalviNor.Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar
        Me.Panel3.SuspendLayout()
        Me.UcCollapsiblePanel1.SuspendLayout()
        Me.panelHeatExchangers.SuspendLayout()
        Me.panelStreams.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.Transparent
        Me.Button3.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.Button3.FlatAppearance.BorderSize = 0
        Me.Button3.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.Control
        Me.Button3.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.Button3.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(771, 21)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(32, 25)
        Me.Button3.TabIndex = 792
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Controls.Add(Me.cmdViewAllStreams)
        Me.Panel3.Controls.Add(Me.cmdAnalysis)
        Me.Panel3.Controls.Add(Me.UcCollapsiblePanel1)
        Me.Panel3.Controls.Add(Me.panelHeatExchangers)
        Me.Panel3.Controls.Add(Me.panelStreams)
        Me.Panel3.Location = New System.Drawing.Point(1, 37)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(974, 647)
        Me.Panel3.TabIndex = 1
        '
        'cmdViewAllStreams
        '
        Me.cmdViewAllStreams.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdViewAllStreams.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdViewAllStreams.ForeColor = System.Drawing.Color.Black
        Me.cmdViewAllStreams.Image = My.Resources.ImagesEquipment.stream_32x32px
        Me.cmdViewAllStreams.Location = New System.Drawing.Point(834, 13)
        Me.cmdViewAllStreams.Name = "cmdViewAllStreams"
        Me.cmdViewAllStreams.Size = New System.Drawing.Size(137, 50)
        Me.cmdViewAllStreams.TabIndex = 8
        Me.cmdViewAllStreams.Text = "View all streams..."
        Me.cmdViewAllStreams.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'cmdAnalysis
        '
        Me.cmdAnalysis.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAnalysis.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmdAnalysis.ForeColor = System.Drawing.Color.Black
        Me.cmdAnalysis.Image = CType(resources.GetObject("cmdAnalysis.Image"), System.Drawing.Image)
        Me.cmdAnalysis.Location = New System.Drawing.Point(729, 13)
        Me.cmdAnalysis.Name = "cmdAnalysis"
        Me.cmdAnalysis.Size = New System.Drawing.Size(99, 50)
        Me.cmdAnalysis.TabIndex = 7
        Me.cmdAnalysis.Text = "Analysis..."
        Me.cmdAnalysis.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'UcCollapsiblePanel1
        '
        Me.UcCollapsiblePanel1.BackColor = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.BackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UcCollapsiblePanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcCollapsiblePanel1.Controls.Add(Me.lbDTMin)
        Me.UcCollapsiblePanel1.Controls.Add(Me.UcCoolDTMin)
        Me.UcCollapsiblePanel1.Controls.Add(Me.txtDT)
        Me.UcCollapsiblePanel1.Controls.Add(Me.cboDTType)
        Me.UcCollapsiblePanel1.Controls.Add(Me.lblXDTType)
        Me.UcCollapsiblePanel1.Controls.Add(Me.cboFilterType)
        Me.UcCollapsiblePanel1.Controls.Add(Me.lblXFilterType)
        Me.UcCollapsiblePanel1.Curvature = 10
        Me.UcCollapsiblePanel1.CurveMode = Global.CustomPanelControl.CornerCurveMode.ALL
        Me.UcCollapsiblePanel1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UcCollapsiblePanel1.GradientMode = Global.CustomPanelControl.LinearGradientMode.VERTICAL
        Me.UcCollapsiblePanel1.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.UcCollapsiblePanel1.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.UcCollapsiblePanel1.HeaderCol1 = ""
        Me.UcCollapsiblePanel1.HeaderCol2 = ""
        Me.UcCollapsiblePanel1.HeaderCol3 = ""
        Me.UcCollapsiblePanel1.HeaderCol4 = ""
        Me.UcCollapsiblePanel1.HeaderForeColor = System.Drawing.Color.White
        Me.UcCollapsiblePanel1.HeaderHeight = 20
        Me.UcCollapsiblePanel1.HeaderIcon = My.Resources.ImagesIcone.GeneralInformation_16x16px
        Me.UcCollapsiblePanel1.HeaderTitle = "Process Heating and Cooling Informations"
        Me.UcCollapsiblePanel1.IsCollapisble = False
        Me.UcCollapsiblePanel1.IsExpanded = True
        Me.UcCollapsiblePanel1.Location = New System.Drawing.Point(6, 0)
        Me.UcCollapsiblePanel1.MarginCol1 = 343
        Me.UcCollapsiblePanel1.MarginCol2 = 472
        Me.UcCollapsiblePanel1.MarginCol3 = 621
        Me.UcCollapsiblePanel1.MarginCol4 = 700
        Me.UcCollapsiblePanel1.MarginTitle = 24
        Me.UcCollapsiblePanel1.Name = "UcCollapsiblePanel1"
        Me.UcCollapsiblePanel1.ShowHelp = False
        Me.UcCollapsiblePanel1.ShowMaximize = False
        Me.UcCollapsiblePanel1.Size = New System.Drawing.Size(361, 113)
        Me.UcCollapsiblePanel1.TabIndex = 0
        '
        'lbDTMin
        '
        Me.lbDTMin.BackColor = System.Drawing.Color.Transparent
        Me.lbDTMin.Location = New System.Drawing.Point(9, 57)
        Me.lbDTMin.Name = "lbDTMin"
        Me.lbDTMin.Size = New System.Drawing.Size(223, 17)
        Me.lbDTMin.TabIndex = 811
        Me.lbDTMin.Text = "Minimum temperature approach (ΔTmin)"
        '
        'UcCoolDTMin
        '
        Me.UcCoolDTMin.ColorTheme = GalviNor.Util.Form.ColorThemeType.Classic
        Me.UcCoolDTMin.ConserveDefaultValue = False
        Me.UcCoolDTMin.DefaultValue = "°C"
        Me.UcCoolDTMin.IgnoreComboBox = False
        Me.UcCoolDTMin.Location = New System.Drawing.Point(238, 53)
        Me.UcCoolDTMin.MaximumSize = New System.Drawing.Size(0, 21)
        Me.UcCoolDTMin.MinimumSize = New System.Drawing.Size(51, 21)
        Me.UcCoolDTMin.Name = "UcCoolDTMin"
        Me.UcCoolDTMin.ReadOnly = True
        Me.UcCoolDTMin.Size = New System.Drawing.Size(51, 21)
        Me.UcCoolDTMin.TabIndex = 813
        '
        'txtDT
        '
        Me.txtDT.Location = New System.Drawing.Point(294, 54)
        Me.txtDT.Name = "txtDT"
        Me.txtDT.Size = New System.Drawing.Size(47, 20)
        Me.txtDT.TabIndex = 1
        Me.txtDT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cboDTType
        '
        Me.cboDTType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDTType.FormattingEnabled = True
        Me.cboDTType.Location = New System.Drawing.Point(175, 27)
        Me.cboDTType.Name = "cboDTType"
        Me.cboDTType.Size = New System.Drawing.Size(166, 21)
        Me.cboDTType.TabIndex = 3
        '
        'lblXDTType
        '
        Me.lblXDTType.AutoSize = True
        Me.lblXDTType.BackColor = System.Drawing.Color.Transparent
        Me.lblXDTType.Location = New System.Drawing.Point(9, 32)
        Me.lblXDTType.Name = "lblXDTType"
        Me.lblXDTType.Size = New System.Drawing.Size(61, 13)
        Me.lblXDTType.TabIndex = 206
        Me.lblXDTType.Text = "ΔTmin type"
        '
        'cboFilterType
        '
        Me.cboFilterType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilterType.FormattingEnabled = True
        Me.cboFilterType.Location = New System.Drawing.Point(175, 80)
        Me.cboFilterType.Name = "cboFilterType"
        Me.cboFilterType.Size = New System.Drawing.Size(166, 21)
        Me.cboFilterType.TabIndex = 815
        '
        'lblXFilterType
        '
        Me.lblXFilterType.AutoSize = True
        Me.lblXFilterType.BackColor = System.Drawing.Color.Transparent
        Me.lblXFilterType.Location = New System.Drawing.Point(9, 83)
        Me.lblXFilterType.Name = "lblXFilterType"
        Me.lblXFilterType.Size = New System.Drawing.Size(71, 13)
        Me.lblXFilterType.TabIndex = 814
        Me.lblXFilterType.Text = "Type de filtre"
        '
        'panelHeatExchangers
        '
        Me.panelHeatExchangers.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelHeatExchangers.BackColor = System.Drawing.SystemColors.Control
        Me.panelHeatExchangers.BackColor2 = System.Drawing.SystemColors.Control
        Me.panelHeatExchangers.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.panelHeatExchangers.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelHeatExchangers.Controls.Add(Me.ExchangerGrid)
        Me.panelHeatExchangers.Curvature = 10
        Me.panelHeatExchangers.CurveMode = Global.CustomPanelControl.CornerCurveMode.ALL
        Me.panelHeatExchangers.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.panelHeatExchangers.GradientMode = Global.CustomPanelControl.LinearGradientMode.VERTICAL
        Me.panelHeatExchangers.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.panelHeatExchangers.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.panelHeatExchangers.HeaderCol1 = ""
        Me.panelHeatExchangers.HeaderCol2 = ""
        Me.panelHeatExchangers.HeaderCol3 = ""
        Me.panelHeatExchangers.HeaderCol4 = ""
        Me.panelHeatExchangers.HeaderForeColor = System.Drawing.Color.White
        Me.panelHeatExchangers.HeaderHeight = 20
        Me.panelHeatExchangers.HeaderIcon = CType(resources.GetObject("panelHeatExchangers.HeaderIcon"), System.Drawing.Image)
        Me.panelHeatExchangers.HeaderTitle = "Heat Exchangers"
        Me.panelHeatExchangers.IsCollapisble = True
        Me.panelHeatExchangers.IsExpanded = True
        Me.panelHeatExchangers.Location = New System.Drawing.Point(6, 119)
        Me.panelHeatExchangers.MarginCol1 = 343
        Me.panelHeatExchangers.MarginCol2 = 472
        Me.panelHeatExchangers.MarginCol3 = 621
        Me.panelHeatExchangers.MarginCol4 = 700
        Me.panelHeatExchangers.MarginTitle = 24
        Me.panelHeatExchangers.Name = "panelHeatExchangers"
        Me.panelHeatExchangers.ShowHelp = False
        Me.panelHeatExchangers.ShowMaximize = True
        Me.panelHeatExchangers.Size = New System.Drawing.Size(965, 528)
        Me.panelHeatExchangers.TabIndex = 1
        '
        'ExchangerGrid
        '
        Me.ExchangerGrid.AllStreams = CType(resources.GetObject("ExchangerGrid.AllStreams"), System.Collections.Generic.List(Of String))
        Me.ExchangerGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExchangerGrid.AutoScroll = True
        Me.ExchangerGrid.BackColor = System.Drawing.Color.Transparent
        DeltaTemperature2.CurrentUnitDenotation = "Celsius"
        DeltaTemperature2.Value = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.ExchangerGrid.DTMin = DeltaTemperature2
        Me.ExchangerGrid.FilterMode = GalviNor.Integration.Framework.BaseFramework.Parser.enumStreamDiagnosisFilter.All
        Me.ExchangerGrid.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.ExchangerGrid.HeatExchangers = CType(resources.GetObject("ExchangerGrid.HeatExchangers"), System.Collections.Generic.List(Of String))
        Me.ExchangerGrid.Location = New System.Drawing.Point(2, 21)
        Me.ExchangerGrid.MinimumSize = New System.Drawing.Size(360, 93)
        Me.ExchangerGrid.Mode = GalviNor.Integration.Framework.HeatExchange.PinchI.enumExchangerGridMode.Data_WithoutDTMin
        Me.ExchangerGrid.Name = "ExchangerGrid"
        Me.ExchangerGrid.Size = New System.Drawing.Size(960, 504)
        Me.ExchangerGrid.TabIndex = 0
        '
        'panelStreams
        '
        Me.panelStreams.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelStreams.BackColor = System.Drawing.SystemColors.Control
        Me.panelStreams.BackColor2 = System.Drawing.SystemColors.Control
        Me.panelStreams.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.panelStreams.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelStreams.Controls.Add(Me.UnmatchedGrid)
        Me.panelStreams.Curvature = 10
        Me.panelStreams.CurveMode = Global.CustomPanelControl.CornerCurveMode.ALL
        Me.panelStreams.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.panelStreams.GradientMode = Global.CustomPanelControl.LinearGradientMode.VERTICAL
        Me.panelStreams.HeaderBackColor1 = System.Drawing.SystemColors.ControlDark
        Me.panelStreams.HeaderBackColor2 = System.Drawing.SystemColors.Control
        Me.panelStreams.HeaderCol1 = ""
        Me.panelStreams.HeaderCol2 = ""
        Me.panelStreams.HeaderCol3 = ""
        Me.panelStreams.HeaderCol4 = ""
        Me.panelStreams.HeaderForeColor = System.Drawing.Color.White
        Me.panelStreams.HeaderHeight = 20
        Me.panelStreams.HeaderIcon = CType(resources.GetObject("panelStreams.HeaderIcon"), System.Drawing.Image)
        Me.panelStreams.HeaderTitle = "Unmatched Streams"
        Me.panelStreams.IsCollapisble = True
        Me.panelStreams.IsExpanded = True
        Me.panelStreams.Location = New System.Drawing.Point(6, 119)
        Me.panelStreams.MarginCol1 = 343
        Me.panelStreams.MarginCol2 = 472
        Me.panelStreams.MarginCol3 = 621
        Me.panelStreams.MarginCol4 = 700
        Me.panelStreams.MarginTitle = 24
        Me.panelStreams.Name = "panelStreams"
        Me.panelStreams.ShowHelp = False
        Me.panelStreams.ShowMaximize = True
        Me.panelStreams.Size = New System.Drawing.Size(965, 525)
        Me.panelStreams.TabIndex = 2
        Me.panelStreams.Visible = False
        '
        'UnmatchedGrid
        '
        Me.UnmatchedGrid.AllStreams = CType(resources.GetObject("UnmatchedGrid.AllStreams"), System.Collections.Generic.List(Of String))
        Me.UnmatchedGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UnmatchedGrid.AutoScroll = True
        Me.UnmatchedGrid.BackColor = System.Drawing.Color.Transparent
        Me.UnmatchedGrid.ColdStreamCount = 0
        Me.UnmatchedGrid.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.UnmatchedGrid.HeatExchangers = CType(resources.GetObject("UnmatchedGrid.HeatExchangers"), System.Collections.Generic.List(Of String))
        Me.UnmatchedGrid.HotStreamCount = 0
        Me.UnmatchedGrid.Location = New System.Drawing.Point(2, 21)
        Me.UnmatchedGrid.Mode = GalviNor.Integration.Framework.HeatExchange.PinchI.enumStreamGridMode.DataStreamMode_WithoutDTMin
        Me.UnmatchedGrid.Name = "UnmatchedGrid"
        Me.UnmatchedGrid.Size = New System.Drawing.Size(959, 504)
        Me.UnmatchedGrid.TabIndex = 2
        Me.UnmatchedGrid.UnselectedStreamCount = 0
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
        Me.UcEquipmentBar1.Size = New System.Drawing.Size(975, 31)
        Me.UcEquipmentBar1.TabIndex = 5
        Me.UcEquipmentBar1.Title = "Stream data"
        '
        'frmModuleGlobal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(975, 687)
        Me.Controls.Add(Me.UcEquipmentBar1)
        Me.Controls.Add(Me.Panel3)
        Me.HelpButton = True
        Me.KeyPreview = True
        Me.Name = "frmModuleGlobal"
        Me.Text = "Heat exchangers data"
        Me.Panel3.ResumeLayout(False)
        Me.UcCollapsiblePanel1.ResumeLayout(False)
        Me.UcCollapsiblePanel1.PerformLayout()
        Me.panelHeatExchangers.ResumeLayout(False)
        Me.panelStreams.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UnmatchedGrid As StreamGrid
    Friend WithEvents cboDTType As System.Windows.Forms.ComboBox
    Friend WithEvents lblXDTType As System.Windows.Forms.Label
    Friend WithEvents UcCollapsiblePanel1 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents panelStreams As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents panelHeatExchangers As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
    Friend WithEvents ExchangerGrid As ExchangerGrid
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents txtDT As System.Windows.Forms.TextBox
    Friend WithEvents lbDTMin As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents UcCoolDTMin As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
    Friend WithEvents UcEquipmentBar1 As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucEquipmentBar
    Friend WithEvents cmdAnalysis As GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton
    Friend WithEvents cmdViewAllStreams As GalviNor.Integration.Framework.BaseFramework.CustomControl.GradientButton
    Friend WithEvents cboFilterType As System.Windows.Forms.ComboBox
    Friend WithEvents lblXFilterType As System.Windows.Forms.Label
End Class
End Namespace
